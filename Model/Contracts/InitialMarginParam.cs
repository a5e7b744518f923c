using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class InitialMarginParam
    {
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

        [DataMember]
        public string NPrintBullBear { get; set; }

        [DataMember]
        public string NPrintNetOSSumm { get; set; }

        [DataMember]
        public string NPrintSripSpan { get; set; }

        [DataMember]
        public string NPrintTrans { get; set; }

        [DataMember]
        public string tnOnlyApproved { get; set; }

        [DataMember]
        public string tnOnlyliquid { get; set; }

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

        [DataMember]
        public string tdIlliquiddate { get; set; }

        [DataMember]
        public string tdMarketdate { get; set; }

        [DataMember]
        public string tdPreviousdate { get; set; }

        [DataMember]
        public string tdTransactiondate { get; set; }

        [DataMember]
        public string tlGlobalos { get; set; }

        [DataMember]
        public string tnAngleselection { get; set; }

        [DataMember]
        public string tnMarkethistory { get; set; }

        [DataMember]
        public string tlScreenOutput { get; set; }

        [DataMember]
        public string NPAGEBREAK { get; set; }

        [DataMember]
        public string tnOnlyfostocks { get; set; }
    }
}
