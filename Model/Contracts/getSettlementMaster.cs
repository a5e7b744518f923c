/*
 * Carries settlement setup and selection data for an exchange and segment: group, series,
 * settlement numbers, pay-in, pay-out, open, close and trade dates, booking types, B-prefixed file
 * and posting strings, and an error flag. Every member is serialized under its property name.
 * Eight DateTime members are non-nullable and read as DateTime.MinValue when absent. Only
 * SELECTOPDATE is DateTime?, so it alone can hold no date at all.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getSettlementMaster
    {
        [DataMember]
        public string GROUPCODE { get; set; }

        /// <summary>
        /// A bool, so it reads as false whenever the incoming data leaves it out.
        /// </summary>
        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string EXCHCODE { get; set; }

        /// <summary>
        /// The vallan value appears in three types: VALLAN as an int, Clearvallan as a string and
        /// SETTLEVALLAN as a decimal. Copying between them needs conversion, and a SETTLEVALLAN of
        /// 12.5, for example, has no exact int form.
        /// </summary>
        [DataMember]
        public int VALLAN { get; set; }

        [DataMember]
        public string OPERATION { get; set; }

        [DataMember]
        public string GROUPNAME { get; set; }

        [DataMember]
        public DateTime OP_DATE { get; set; }

        [DataMember]
        public string SEGMENTPERMITTED { get; set; }

        [DataMember]
        public DateTime PAYOUT_DATE_S { get; set; }

        [DataMember]
        public string REDMFILE { get; set; }

        [DataMember]
        public string EXCHGRPVal { get; set; }

        [DataMember]
        public string MUTFILE { get; set; }

        [DataMember]
        public string WAPOPERATION { get; set; }

        [DataMember]
        public DateTime CL_DATE { get; set; }

        [DataMember]
        public string EXCHGRPValSelectedDetails { get; set; }

        [DataMember]
        public string ClearingExchange { get; set; }

        [DataMember]
        public string ClearingBooktypecode { get; set; }

        [DataMember]
        public DateTime PAYIN_DATE_F { get; set; }

        [DataMember]
        public string SERIES { get; set; }

        [DataMember]
        public string ClearingBooktype { get; set; }

        [DataMember]
        public string Clearvallan { get; set; }

        [DataMember]
        public string DELTAADD { get; set; }

        [DataMember]
        public string DELTASUB { get; set; }

        [DataMember]
        public string LONG { get; set; }

        /// <summary>
        /// NSEGMENT is an int while SEGMENT and tcsegcode are strings, and nothing in this contract
        /// keeps them consistent with each other.
        /// </summary>
        [DataMember]
        public int NSEGMENT { get; set; }

        [DataMember]
        public DateTime PAYIN_DATE_S { get; set; }

        [DataMember]
        public DateTime PAYOUT_DATE_F { get; set; }

        [DataMember]
        public DateTime SELECTCLDATE { get; set; }

        [DataMember]
        public DateTime? SELECTOPDATE { get; set; }

        [DataMember]
        public string SETASDEFAULT { get; set; }

        [DataMember]
        public decimal SETTLEVALLAN { get; set; }

        [DataMember]
        public string SHORT { get; set; }

        [DataMember]
        public string ErrorFlag { get; set; }

        /// <summary>
        /// _EXCHGRPVal differs from EXCHGRPVal only by the underscore, yet it is a separate member
        /// with its own element name, so setting one leaves the other unchanged.
        /// </summary>
        [DataMember]
        public string _EXCHGRPVal { get; set; }

        [DataMember]
        public string tcexcode { get; set; }

        [DataMember]
        public string tcsegcode { get; set; }

        /// <summary>
        /// The B-prefixed members are strings, not bools, so any text is accepted and their meaning
        /// is left to the code that reads them.
        /// </summary>
        [DataMember]
        public string BBILLFILE { get; set; }

        [DataMember]
        public string BDAILYMARGINFILE { get; set; }

        [DataMember]
        public string BDEMATIOFILE { get; set; }

        [DataMember]
        public string BFINANCIALPOSTING { get; set; }

        [DataMember]
        public string BHAVALAFILE { get; set; }

        [DataMember]
        public string BNODELIVERYFILE { get; set; }

        [DataMember]
        public string BOOKTYPE { get; set; }

        [DataMember]
        public string BSAUDAFILE { get; set; }

        [DataMember]
        public string BSHAREIOFILE { get; set; }

        [DataMember]
        public string BVOLATILITYFILE { get; set; }

        [DataMember]
        public string EXCHANGE { get; set; }

        [DataMember]
        public string SEGMENT { get; set; }

        [DataMember]
        public string SETTLEMENT_NO { get; set; }

        [DataMember]
        public string SETTLEMENT_NO_NEXT { get; set; }

        [DataMember]
        public string CTCLID { get; set; }

        [DataMember]
        public DateTime TRADEDATE { get; set; }

        [DataMember]
        public string cSEGSETTACCT { get; set; }
    }
}
