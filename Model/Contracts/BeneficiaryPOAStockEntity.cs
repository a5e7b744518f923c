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
        public string EntireExchange { get; set; }

        [DataMember]
        public string EntireDP { get; set; }

        [DataMember]
        public string EntireClients { get; set; }

        [DataMember]
        public string DPCode { get; set; }

        [DataMember]
        public string EndCode { get; set; }

        [DataMember]
        public string EntireDate { get; set; }

        [DataMember]
        public string StartCode { get; set; }

        [DataMember]
        public string DPID { get; set; }

        [DataMember]
        public string EntireCompanies { get; set; }

        [DataMember]
        public string ExchangeName { get; set; }

        [DataMember]
        public string IlliquidDate { get; set; }

        [DataMember]
        public string MarketRateDate { get; set; }

        [DataMember]
        public string POADate { get; set; }

        [DataMember]
        public string ProductSelected { get; set; }

        [DataMember]
        public string tcEndscripcode { get; set; }

        [DataMember]
        public string tcStartscripcode { get; set; }

        [DataMember]
        public string EndDate { get; set; }

        [DataMember]
        public string IlliquidCriteria { get; set; }

        [DataMember]
        public string LASClients { get; set; }

        [DataMember]
        public string LASValuations { get; set; }

        [DataMember]
        public string StartDate { get; set; }

        [DataMember]
        public string tnEntirescrips { get; set; }

        [DataMember]
        public string tnSebimtfclients { get; set; }

        [DataMember]
        public string SendOptionTo { get; set; }

        [DataMember]
        public string CompanySelected { get; set; }

        [DataMember]
        public string OrderBy { get; set; }

        [DataMember]
        public string ProductCode { get; set; }

        [DataMember]
        public string ProductName { get; set; }

        [DataMember]
        public string OrderData { get; set; }
    }
}
