/*
 * Parameter object for a single run, serialized as one data contract. It holds a client code and
 * name range, many filter and type strings, integer print and selection switches, four dates and
 * two boolean flags. The class holds no logic, so the range ends, filters and dates are only as
 * consistent as the caller makes them.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class InitialMarginParam
    {
        /// <summary>
        /// Start and end codes are independent strings, and nothing checks that the start sorts at
        /// or before the end.
        /// </summary>
        [DataMember]
        public string tcEndclientcode { get; set; }

        [DataMember]
        public string tcStartclientcode { get; set; }

        [DataMember]
        public string UDSSelect { get; set; }

        [DataMember]
        public string tcClientfilter { get; set; }

        [DataMember]
        public string tcFosettlementfilter { get; set; }

        [DataMember]
        public string tcGlobalclientfilter { get; set; }

        [DataMember]
        public string tcEndclientname { get; set; }

        [DataMember]
        public string tcStartclientname { get; set; }

        /// <summary>
        /// The print switches are ints rather than bools, so any integer passes serialization and
        /// only the reader decides which values count as on.
        /// </summary>
        [DataMember]
        public int NPrintBullBear { get; set; }

        [DataMember]
        public int NPrintNetOSSumm { get; set; }

        [DataMember]
        public int NPrintSripSpan { get; set; }

        [DataMember]
        public int NPrintTrans { get; set; }

        [DataMember]
        public int tnOnlyApproved { get; set; }

        [DataMember]
        public int tnOnlyliquid { get; set; }

        [DataMember]
        public string tcBackend { get; set; }

        [DataMember]
        public string tcCashTransactiontype { get; set; }

        [DataMember]
        public string tcCashhavingfilter { get; set; }

        [DataMember]
        public string tcCashsettlementfilter { get; set; }

        [DataMember]
        public string tcExchangecode { get; set; }

        [DataMember]
        public string tcFoBillchargesfilter { get; set; }

        [DataMember]
        public string tcFoTransactiontype { get; set; }

        [DataMember]
        public string tcFocbillsettlementfilter { get; set; }

        [DataMember]
        public string tcFodbillsettlementfilter { get; set; }

        [DataMember]
        public string tcFohavingfilter { get; set; }

        /// <summary>
        /// tcMainstring and tcSubstring are plain text, passed through as given with no length or
        /// content check.
        /// </summary>
        [DataMember]
        public string tcMainstring { get; set; }

        [DataMember]
        public string tcNotionalfilter { get; set; }

        [DataMember]
        public string tcProductfilter { get; set; }

        [DataMember]
        public string tcScripfilter { get; set; }

        [DataMember]
        public string tcSubstring { get; set; }

        /// <summary>
        /// All four dates are non-nullable, so one left unset arrives as DateTime.MinValue, not
        /// null.
        /// </summary>
        [DataMember]
        public DateTime tdIlliquiddate { get; set; }

        [DataMember]
        public DateTime tdMarketdate { get; set; }

        [DataMember]
        public DateTime tdPreviousdate { get; set; }

        [DataMember]
        public DateTime tdTransactiondate { get; set; }

        /// <summary>
        /// Both bools default to false when unset or absent from incoming data.
        /// </summary>
        [DataMember]
        public bool tlGlobalos { get; set; }

        [DataMember]
        public int tnAngleselection { get; set; }

        [DataMember]
        public int tnMarkethistory { get; set; }

        [DataMember]
        public bool tlScreenOutput { get; set; }

        [DataMember]
        public int NPAGEBREAK { get; set; }

        [DataMember]
        public int tnOnlyfostocks { get; set; }
    }
}
