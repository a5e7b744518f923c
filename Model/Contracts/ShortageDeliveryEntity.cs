using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ShortageDeliveryEntity
    {
        [DataMember]
        public int AngleSelection { get; set; }

        [DataMember]
        public string OperatorCriteria { get; set; }

        [DataMember]
        public string ZipFileName { get; set; }

        [DataMember]
        public string BookType { get; set; }

        [DataMember]
        public string DematFilter { get; set; }

        [DataMember]
        public string ExchangeCode { get; set; }

        [DataMember]
        public string NodelFilter { get; set; }

        [DataMember]
        public string OptionType { get; set; }

        [DataMember]
        public string PhysicalFilter { get; set; }

        [DataMember]
        public decimal Settlement { get; set; }

        [DataMember]
        public string SettlementFilter { get; set; }

        [DataMember]
        public string TransactionType { get; set; }

        [DataMember]
        public bool FutureGroup { get; set; }

        [DataMember]
        public int MrgnStk { get; set; }

        [DataMember]
        public string MultipleExchange { get; set; }

        [DataMember]
        public short NoOfCopies { get; set; }

        [DataMember]
        public string OrderBy { get; set; }

        [DataMember]
        public string ReportType { get; set; }

        [DataMember]
        public int ShortageToFromExch { get; set; }

        [DataMember]
        public DateTime tdMarketdate { get; set; }

        [DataMember]
        public bool tlDeductrepledge { get; set; }

        [DataMember]
        public int tnAddbacktopoa { get; set; }

        [DataMember]
        public int tnAscendingOrder { get; set; }

        [DataMember]
        public int tnGrosslevelRRQ { get; set; }

        [DataMember]
        public int tnIncludeNonPoastocks { get; set; }

        [DataMember]
        public int tnMarketHoursPayin { get; set; }

        [DataMember]
        public int tnUseAgreementnumber { get; set; }

        [DataMember]
        public int Exportearlypayinfile { get; set; }

        [DataMember]
        public string MultipleGroup { get; set; }

        [DataMember]
        public string OperationName { get; set; }

        [DataMember]
        public DateTime? TransactionDate { get; set; }

        [DataMember]
        public string TransactionTypeName { get; set; }

        [DataMember]
        public string ZipFileName_1 { get; set; }

        [DataMember]
        public string ZipFileName_2 { get; set; }

        [DataMember]
        public string passCSVFile { get; set; }

        [DataMember]
        public string tcNbfcfirm { get; set; }

        [DataMember]
        public string tcPoatomarketpayinsettlementfilter { get; set; }

        [DataMember]
        public string tcProductfilter { get; set; }

        [DataMember]
        public string tccsvfilename { get; set; }

        [DataMember]
        public DateTime tdPrevtransactiondate { get; set; }

        [DataMember]
        public DateTime tdRepledgeexecutiondate { get; set; }

        [DataMember]
        public int tnEncyrption { get; set; }

        /// <summary>A copy of this entity, with the same values.</summary>
        public ShortageDeliveryEntity CreateCopy()
        {
            return (ShortageDeliveryEntity)MemberwiseClone();
        }
    }
}
