/*
 * Parameter data contract of list filters: string filters, date bounds, settlement numbers and int
 * members with tn prefixes, plus one bool, tlIgnorebroughtforward. Each member serializes under
 * its property name.
 */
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
        public int tnAngleselection { get; set; }

        [DataMember]
        public string tcScripFilter { get; set; }

        /// <summary>
        /// tdStartdate and tdEnddate are independent DateTimes; nothing here requires the start to
        /// precede the end, and unset values are DateTime.MinValue.
        /// </summary>
        [DataMember]
        public DateTime tdEnddate { get; set; }

        [DataMember]
        public DateTime tdStartdate { get; set; }

        [DataMember]
        public string tcCashTransactiontype { get; set; }

        /// <summary>
        /// Members such as tnEntireExchange and tnEntirebooktype are ints, so any integer is
        /// accepted, not only 0 and 1.
        /// </summary>
        [DataMember]
        public int tnEntireExchange { get; set; }

        [DataMember]
        public int tnEntirebooktype { get; set; }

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
        public DateTime tdMarketDate { get; set; }

        [DataMember]
        public int tnIgnorefirmnumber { get; set; }

        [DataMember]
        public int tnMarkethistory { get; set; }

        /// <summary>
        /// tnStartsettlement and tnEndsettlement are ints that default to 0, and this type enforces
        /// no ordering between them.
        /// </summary>
        [DataMember]
        public int tnEndsettlement { get; set; }

        [DataMember]
        public int tnStartsettlement { get; set; }

        [DataMember]
        public string OptType { get; set; }

        [DataMember]
        public string tcSpecialMessage { get; set; }

        [DataMember]
        public string tchavingfilter { get; set; }

        /// <summary>
        /// tlIgnorebroughtforward is the only bool member, unlike the int tn members, and defaults
        /// to false.
        /// </summary>
        [DataMember]
        public bool tlIgnorebroughtforward { get; set; }

        [DataMember]
        public int tnDatasessionid { get; set; }

        [DataMember]
        public int tnIgnoreExtra { get; set; }

        [DataMember]
        public int tnIgnoreexchange { get; set; }

        [DataMember]
        public string tcBackend { get; set; }

        [DataMember]
        public int tnShowPendingTrades { get; set; }
    }
}
