using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModTurnoverSC
    {
        [DataMember]
        public string tnAngleselection { get; set; }

        [DataMember]
        public string tcClientFilter { get; set; }

        [DataMember]
        public string tcExchangecode { get; set; }

        [DataMember]
        public string tdEnddate { get; set; }

        [DataMember]
        public string tdStartdate { get; set; }

        [DataMember]
        public string tcBooktypecode { get; set; }

        [DataMember]
        public string tnEntirebooktype { get; set; }

        [DataMember]
        public string tnEntireexchange { get; set; }

        [DataMember]
        public string tnPageSkip { get; set; }

        [DataMember]
        public string tcFirmFilter { get; set; }

        [DataMember]
        public string tcEndclientcode { get; set; }

        [DataMember]
        public string tcEndclientname { get; set; }

        [DataMember]
        public string tcStartclientcode { get; set; }

        [DataMember]
        public string tcStartclientname { get; set; }

        [DataMember]
        public string tnIncludefobalance { get; set; }

        [DataMember]
        public string tnIgnorefirmnumber { get; set; }

        [DataMember]
        public string tnTransfermodeclearance { get; set; }

        [DataMember]
        public string tnTurnonStrike { get; set; }

        [DataMember]
        public string tcClientCode { get; set; }

        [DataMember]
        public string tcClientFilterString { get; set; }

        [DataMember]
        public string tcProductfilter { get; set; }

        [DataMember]
        public string tcProducttype { get; set; }

        [DataMember]
        public string tdFoPayindate { get; set; }

        [DataMember]
        public string tdFopayoutdate { get; set; }

        [DataMember]
        public string tdFundedstockdate { get; set; }

        [DataMember]
        public string tdSqoffdate { get; set; }

        [DataMember]
        public string tnClearbalance { get; set; }

        [DataMember]
        public string tnIgnoreelm { get; set; }

        [DataMember]
        public string tnIncludemarginaccount { get; set; }

        [DataMember]
        public string tnManualvalfactor { get; set; }

        [DataMember]
        public string tnProductcode { get; set; }

        [DataMember]
        public string tnRiskpercentage { get; set; }

        [DataMember]
        public string tnUseAgreementnumber { get; set; }

        [DataMember]
        public string OptionTyp { get; set; }

        [DataMember]
        public string cFiletyp { get; set; }

        [DataMember]
        public string tcBranchfilter { get; set; }

        [DataMember]
        public string tnEconfirmflag { get; set; }

        [DataMember]
        public string tnEndSettlement { get; set; }

        [DataMember]
        public string tnEntirebranch { get; set; }

        [DataMember]
        public string tnEntireproduct { get; set; }

        [DataMember]
        public string tnFundedstockatcost { get; set; }

        [DataMember]
        public string tnPrintonlyFailures { get; set; }

        [DataMember]
        public string tnPrintonlybounced { get; set; }

        [DataMember]
        public string tnStartsettlement { get; set; }

        [DataMember]
        public string tcClientfilter { get; set; }

        [DataMember]
        public string tcClientnamefilter { get; set; }

        [DataMember]
        public string tcMainstring { get; set; }

        [DataMember]
        public string tcRegionfilter { get; set; }

        [DataMember]
        public string tcSubstring { get; set; }

        [DataMember]
        public string tcZonefilter { get; set; }

        [DataMember]
        public string tdTransactiondate { get; set; }

        [DataMember]
        public string tnAdjustrefund { get; set; }

        [DataMember]
        public string tnClientAngleselection { get; set; }

        [DataMember]
        public string tnDatasessionid { get; set; }

        [DataMember]
        public string tnEntireZone { get; set; }

        [DataMember]
        public string tnEntireregion { get; set; }

        [DataMember]
        public string tnIgnoreexchange { get; set; }

        [DataMember]
        public string tnSebiturnover { get; set; }

        [DataMember]
        public string tnTradePending { get; set; }
    }
}
