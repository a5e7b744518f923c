using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BeneficiaryPOAStockEntity
    {
        [DataMember]
        public string PerPOAString { get; set; }

        [DataMember]
        public string DematString { get; set; }

        [DataMember]
        public string POAString { get; set; }

        [DataMember]
        public int EntireExchange { get; set; }

        [DataMember]
        public int EntireDP { get; set; }

        [DataMember]
        public int EntireClients { get; set; }

        [DataMember]
        public string DPCode { get; set; }

        [DataMember]
        public string EndCode { get; set; }

        [DataMember]
        public int EntireDate { get; set; }

        [DataMember]
        public string StartCode { get; set; }

        [DataMember]
        public string DPID { get; set; }

        [DataMember]
        public int EntireCompanies { get; set; }

        [DataMember]
        public string ExchangeName { get; set; }

        [DataMember]
        public DateTime IlliquidDate { get; set; }

        [DataMember]
        public DateTime MarketRateDate { get; set; }

        [DataMember]
        public DateTime POADate { get; set; }

        [DataMember]
        public int ProductSelected { get; set; }

        [DataMember]
        public string tcEndscripcode { get; set; }

        [DataMember]
        public string tcStartscripcode { get; set; }

        [DataMember]
        public DateTime EndDate { get; set; }

        [DataMember]
        public int IlliquidCriteria { get; set; }

        [DataMember]
        public int LASClients { get; set; }

        [DataMember]
        public int LASValuations { get; set; }

        [DataMember]
        public DateTime StartDate { get; set; }

        [DataMember]
        public int tnEntirescrips { get; set; }

        [DataMember]
        public int tnSebimtfclients { get; set; }

        [DataMember]
        public string SendOptionTo { get; set; }

        [DataMember]
        public string CompanySelected { get; set; }

        [DataMember]
        public string OrderBy { get; set; }

        [DataMember]
        public string ProductCode { get; set; }

        [DataMember]
        public int ProductName { get; set; }

        [DataMember]
        public int OrderData { get; set; }
    }
}
