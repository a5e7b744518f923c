using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModTurnoverSC
    {
        [DataMember]
        public int tnAngleselection { get; set; }

        [DataMember]
        public string tcClientFilter { get; set; }

        [DataMember]
        public string tcExchangecode { get; set; }

        [DataMember]
        public DateTime tdEnddate { get; set; }

        [DataMember]
        public DateTime tdStartdate { get; set; }

        [DataMember]
        public string tcBooktypecode { get; set; }

        [DataMember]
        public int tnEntirebooktype { get; set; }

        [DataMember]
        public int tnEntireexchange { get; set; }

        [DataMember]
        public int tnPageSkip { get; set; }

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
        public int tnIncludefobalance { get; set; }

        [DataMember]
        public int tnIgnorefirmnumber { get; set; }

        [DataMember]
        public int tnTransfermodeclearance { get; set; }

        [DataMember]
        public int tnTurnonStrike { get; set; }

        [DataMember]
        public string tcClientCode { get; set; }

        [DataMember]
        public string tcClientFilterString { get; set; }

        [DataMember]
        public string tcProductfilter { get; set; }

        [DataMember]
        public string tcProducttype { get; set; }

        [DataMember]
        public DateTime tdFoPayindate { get; set; }

        [DataMember]
        public DateTime tdFopayoutdate { get; set; }

        [DataMember]
        public DateTime tdFundedstockdate { get; set; }

        [DataMember]
        public DateTime tdSqoffdate { get; set; }

        [DataMember]
        public int tnClearbalance { get; set; }

        [DataMember]
        public int tnIgnoreelm { get; set; }

        [DataMember]
        public int tnIncludemarginaccount { get; set; }

        [DataMember]
        public double tnManualvalfactor { get; set; }

        [DataMember]
        public int tnProductcode { get; set; }

        [DataMember]
        public double tnRiskpercentage { get; set; }

        [DataMember]
        public int tnUseAgreementnumber { get; set; }

        [DataMember]
        public string OptionTyp { get; set; }

        [DataMember]
        public string cFiletyp { get; set; }

        [DataMember]
        public string tcBranchfilter { get; set; }

        [DataMember]
        public int tnEconfirmflag { get; set; }

        [DataMember]
        public int tnEndSettlement { get; set; }

        [DataMember]
        public int tnEntirebranch { get; set; }

        [DataMember]
        public int tnEntireproduct { get; set; }

        [DataMember]
        public int tnFundedstockatcost { get; set; }

        [DataMember]
        public int tnPrintonlyFailures { get; set; }

        [DataMember]
        public int tnPrintonlybounced { get; set; }

        [DataMember]
        public int tnStartsettlement { get; set; }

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
        public int tnAdjustrefund { get; set; }

        [DataMember]
        public string tnClientAngleselection { get; set; }

        [DataMember]
        public int tnDatasessionid { get; set; }

        [DataMember]
        public int tnEntireZone { get; set; }

        [DataMember]
        public int tnEntireregion { get; set; }

        [DataMember]
        public int tnIgnoreexchange { get; set; }

        [DataMember]
        public int tnSebiturnover { get; set; }

        [DataMember]
        public int tnTradePending { get; set; }
    }
}
