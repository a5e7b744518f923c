/*
 * Carries settings and values for turnover-charge refunds: exchange and segment, dates, series,
 * booking and journal options, GST charge codes, narration lines, amounts and option switches, all
 * as serialized members. Members group by prefix. tc members are strings except tcSettlement, td
 * members are non-nullable DateTime, and tn members are int switches or double amounts.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getTurnChargesRefund
    {
        [DataMember]
        public string tcExchangecode { get; set; }

        [DataMember]
        public string tcExchangeoperation { get; set; }

        [DataMember]
        public string tcFileGenerate { get; set; }

        [DataMember]
        public string tcNarrationline1 { get; set; }

        [DataMember]
        public string tcNarrationline2 { get; set; }

        [DataMember]
        public string tcNarrationline3 { get; set; }

        [DataMember]
        public string tcNarrationline4 { get; set; }

        [DataMember]
        public string tcOffsetaccount { get; set; }

        [DataMember]
        public string tcOptionType { get; set; }

        [DataMember]
        public string tcSegmentpermitted { get; set; }

        [DataMember]
        public string tcSeriescode { get; set; }

        [DataMember]
        public string tcSpecialbooktypecode { get; set; }

        [DataMember]
        public string tcSpecialjv { get; set; }

        [DataMember]
        public string tcservicetaxaccount { get; set; }

        /// <summary>
        /// Each td date is non-nullable, so omitted input leaves DateTime.MinValue rather than
        /// null, and an unset date cannot be told apart from that value.
        /// </summary>
        [DataMember]
        public DateTime tdJournaldate { get; set; }

        [DataMember]
        public DateTime tdStartdate { get; set; }

        /// <summary>
        /// The service tax and the amounts are double, a binary type in which 0.1 plus 0.2 gives
        /// 0.30000000000000004, so sums of many charges can drift unless rounded.
        /// </summary>
        [DataMember]
        public double tnServiceTax { get; set; }

        [DataMember]
        public int tnSpecialvallan { get; set; }

        /// <summary>
        /// The CGST, IGST, SGST and UGST charge codes are independent strings, and nothing here
        /// enforces which combination is filled.
        /// </summary>
        [DataMember]
        public string tcCgstchargecode { get; set; }

        [DataMember]
        public string tcChargetype { get; set; }

        [DataMember]
        public string tcCtcltype { get; set; }

        [DataMember]
        public string tcIgstchargecode { get; set; }

        [DataMember]
        public string tcSeriestag { get; set; }

        [DataMember]
        public string tcSgstchargecode { get; set; }

        [DataMember]
        public string tcUgstchargecode { get; set; }

        [DataMember]
        public DateTime tdEnddate { get; set; }

        [DataMember]
        public double tnChargeamount { get; set; }

        [DataMember]
        public int tnDatasessionid { get; set; }

        [DataMember]
        public double tnRefundamount { get; set; }

        [DataMember]
        public string tccompressfile { get; set; }

        [DataMember]
        public int tnUsemastersetting { get; set; }

        [DataMember]
        public string tcButtonClick { get; set; }

        [DataMember]
        public DateTime tdFindate { get; set; }

        [DataMember]
        public int tnAngleSelection { get; set; }

        [DataMember]
        public int tnSeperateentry { get; set; }

        [DataMember]
        public int tnUseChqbouncenarration { get; set; }

        [DataMember]
        public string tcBookType { get; set; }

        /// <summary>
        /// Unlike every other tc-prefixed member this is an int, so it defaults to 0 and cannot
        /// carry a non-numeric settlement value.
        /// </summary>
        [DataMember]
        public int tcSettlement { get; set; }

        [DataMember]
        public string tcXmlFileName { get; set; }

        [DataMember]
        public string tcbooktypecode { get; set; }

        [DataMember]
        public string tcclientcode { get; set; }

        [DataMember]
        public DateTime tdJvDate { get; set; }

        [DataMember]
        public int tnAcrosssegment { get; set; }

        [DataMember]
        public int tnProductCode { get; set; }

        [DataMember]
        public int tnignoreseperatescrip { get; set; }
    }
}
