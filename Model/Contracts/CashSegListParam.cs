using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CashSegListParam
    {
        [DataMember]
        public string tcClientfilter { get; set; }

        [DataMember]
        public string tnAngleselection { get; set; }

        [DataMember]
        public string tcScripFilter { get; set; }

        [DataMember]
        public string tdEnddate { get; set; }

        [DataMember]
        public string tdStartdate { get; set; }

        [DataMember]
        public string tcCashTransactiontype { get; set; }

        [DataMember]
        public string tnEntireExchange { get; set; }

        [DataMember]
        public string tnEntirebooktype { get; set; }

        [DataMember]
        public string tcBooktypeCode { get; set; }

        [DataMember]
        public string tcEXchangeCode { get; set; }

        [DataMember]
        public string tcFirmFilter { get; set; }

        [DataMember]
        public string tcFoTransactiontype { get; set; }

        [DataMember]
        public string tcMainstring { get; set; }

        [DataMember]
        public string tcProductfilter { get; set; }

        [DataMember]
        public string tcSubstring { get; set; }

        [DataMember]
        public string tdMarketDate { get; set; }

        [DataMember]
        public string tnIgnorefirmnumber { get; set; }

        [DataMember]
        public string tnMarkethistory { get; set; }

        [DataMember]
        public string tnEndsettlement { get; set; }

        [DataMember]
        public string tnStartsettlement { get; set; }

        [DataMember]
        public string OptType { get; set; }

        [DataMember]
        public string tcSpecialMessage { get; set; }

        [DataMember]
        public string tchavingfilter { get; set; }

        [DataMember]
        public string tlIgnorebroughtforward { get; set; }

        [DataMember]
        public string tnDatasessionid { get; set; }

        [DataMember]
        public string tnIgnoreExtra { get; set; }

        [DataMember]
        public string tnIgnoreexchange { get; set; }

        [DataMember]
        public string tcBackend { get; set; }

        [DataMember]
        public string tnShowPendingTrades { get; set; }
    }
}
