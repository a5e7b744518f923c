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

        [DataMember]
        public string tdJournaldate { get; set; }

        [DataMember]
        public string tdStartdate { get; set; }

        [DataMember]
        public string tnServiceTax { get; set; }

        [DataMember]
        public string tnSpecialvallan { get; set; }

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
        public string tdEnddate { get; set; }

        [DataMember]
        public string tnChargeamount { get; set; }

        [DataMember]
        public string tnDatasessionid { get; set; }

        [DataMember]
        public string tnRefundamount { get; set; }

        [DataMember]
        public string tccompressfile { get; set; }

        [DataMember]
        public string tnUsemastersetting { get; set; }

        [DataMember]
        public string tcButtonClick { get; set; }

        [DataMember]
        public string tdFindate { get; set; }

        [DataMember]
        public string tnAngleSelection { get; set; }

        [DataMember]
        public string tnSeperateentry { get; set; }

        [DataMember]
        public string tnUseChqbouncenarration { get; set; }

        [DataMember]
        public string tcBookType { get; set; }

        [DataMember]
        public string tcSettlement { get; set; }

        [DataMember]
        public string tcXmlFileName { get; set; }

        [DataMember]
        public string tcbooktypecode { get; set; }

        [DataMember]
        public string tcclientcode { get; set; }

        [DataMember]
        public string tdJvDate { get; set; }

        [DataMember]
        public string tnAcrosssegment { get; set; }

        [DataMember]
        public string tnProductCode { get; set; }

        [DataMember]
        public string tnignoreseperatescrip { get; set; }
    }
}
