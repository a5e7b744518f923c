/*
 * A wide record that mixes several groups of values. An idea block holds the scrip, buy or sell,
 * entry range, target, strike, option type, return percent and dates. A document block holds the
 * path, raw bytes, extension, description, date and image flag. Client and plan data follow, then
 * bank, journal narration and GST offset account strings. No member depends on another in code, so
 * callers fill each one independently.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modCMSBank
    {
        /// <summary>
        /// Every DateTime member here is non-nullable, so any left unset serializes as
        /// DateTime.MinValue.
        /// </summary>
        [DataMember]
        public DateTime DIDEARECOMMENDDATE { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public DateTime DIDEAVALIDUPTODATE { get; set; }

        [DataMember]
        public string CBUYSELL { get; set; }

        [DataMember]
        public string CREMARK { get; set; }

        /// <summary>
        /// Prices and percentages are doubles, so they default to zero and are subject to binary
        /// rounding.
        /// </summary>
        [DataMember]
        public double NENDENTRYPRICE { get; set; }

        [DataMember]
        public double NRETURNPER { get; set; }

        [DataMember]
        public double NSTARTENTRYPRICE { get; set; }

        [DataMember]
        public double NTARGETPRICE { get; set; }

        [DataMember]
        public string CDOCUMENTPATH { get; set; }

        [DataMember]
        public string CIDEATYPE { get; set; }

        [DataMember]
        public string COPTIONTYPE { get; set; }

        [DataMember]
        public double NSTRIKEPRICE { get; set; }

        [DataMember]
        public string cClientcode { get; set; }

        [DataMember]
        public DateTime dPlanStart { get; set; }

        [DataMember]
        public string CCALLTYPE { get; set; }

        [DataMember]
        public string CCIRCULARID { get; set; }

        [DataMember]
        public string CDOCUMENTDESCRIPTION { get; set; }

        [DataMember]
        public DateTime DDOCUMENTDT { get; set; }

        /// <summary>
        /// IsImage is a separate bool, and nothing here derives it from CFILEEXTENTION or
        /// BDOCUMENT.
        /// </summary>
        [DataMember]
        public bool IsImage { get; set; }

        [DataMember]
        public string cClientState { get; set; }

        [DataMember]
        public string cServiceState { get; set; }

        [DataMember]
        public DateTime dExpiry { get; set; }

        [DataMember]
        public DateTime dPlanEnd { get; set; }

        [DataMember]
        public double nUpfrontBrok { get; set; }

        [DataMember]
        public string CDOCFOR { get; set; }

        [DataMember]
        public string CRESEARCHID { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }

        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public string cbanktype { get; set; }

        [DataMember]
        public string ccmsbankcode { get; set; }

        [DataMember]
        public string ncmstype { get; set; }

        /// <summary>
        /// Raw document bytes, which the data contract serializer writes as base64 text.
        /// </summary>
        [DataMember]
        public byte[] BDOCUMENT { get; set; }

        [DataMember]
        public string CFILEEXTENTION { get; set; }

        /// <summary>
        /// nRownumber is a string here, unlike the integer row numbers in other contracts.
        /// </summary>
        [DataMember]
        public string nRownumber { get; set; }

        [DataMember]
        public string BranchCode { get; set; }

        [DataMember]
        public string CRESEARCHFILE { get; set; }

        [DataMember]
        public string IncomeAc { get; set; }

        /// <summary>
        /// The four narration lines, the series and the four offset accounts below are all plain
        /// strings.
        /// </summary>
        [DataMember]
        public string JVNarr1 { get; set; }

        [DataMember]
        public string JVNarr2 { get; set; }

        [DataMember]
        public string JVNarr3 { get; set; }

        [DataMember]
        public string JVNarr4 { get; set; }

        [DataMember]
        public string JVSearies { get; set; }

        [DataMember]
        public string cClientname { get; set; }

        [DataMember]
        public string tcCgstoffsetaccount { get; set; }

        [DataMember]
        public string tcIgstoffsetaccount { get; set; }

        [DataMember]
        public string tcSgstoffsetaccount { get; set; }

        [DataMember]
        public string tcUgstoffsetaccount { get; set; }
    }
}
