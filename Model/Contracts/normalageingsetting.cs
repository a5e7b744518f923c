using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class normalageingsetting
    {
        [DataMember]
        public string Entirebranch { get; set; }

        [DataMember]
        public string lnEntireExchange { get; set; }

        [DataMember]
        public string productselection { get; set; }

        [DataMember]
        public string lnExchange { get; set; }

        [DataMember]
        public string product { get; set; }

        [DataMember]
        public string amt { get; set; }

        [DataMember]
        public string beneficiary { get; set; }

        [DataMember]
        public string branch { get; set; }

        [DataMember]
        public string cashpayindate { get; set; }

        [DataMember]
        public string datacriteria { get; set; }

        [DataMember]
        public string firmselection { get; set; }

        [DataMember]
        public string fopayindate { get; set; }

        [DataMember]
        public string markclientinactiveabove { get; set; }

        [DataMember]
        public string segmentselect { get; set; }

        [DataMember]
        public string DateSetting { get; set; }

        [DataMember]
        public string DisableCtrl { get; set; }

        [DataMember]
        public string createdate { get; set; }

        [DataMember]
        public string defaultsqoff { get; set; }

        [DataMember]
        public string drcr { get; set; }

        [DataMember]
        public string excludeinstitution { get; set; }

        [DataMember]
        public string ignoreCTClprovider { get; set; }

        [DataMember]
        public string ignorebouncecheque { get; set; }

        [DataMember]
        public string ignoreoffsetentries { get; set; }

        [DataMember]
        public string ignorepreviousyear { get; set; }

        [DataMember]
        public string ignorespan { get; set; }

        [DataMember]
        public string includeBouncedCheques { get; set; }

        [DataMember]
        public string includesetupacc { get; set; }

        [DataMember]
        public string mergemargin { get; set; }

        [DataMember]
        public string onlyreconciledentries { get; set; }

        [DataMember]
        public string ontransdate { get; set; }

        [DataMember]
        public string runningbalmethod { get; set; }

        [DataMember]
        public string sebiageing { get; set; }

        [DataMember]
        public string terminalcode { get; set; }

        [DataMember]
        public string tntotaldays1 { get; set; }

        [DataMember]
        public string tntotaldays10 { get; set; }

        [DataMember]
        public string tntotaldays11 { get; set; }

        [DataMember]
        public string tntotaldays12 { get; set; }

        [DataMember]
        public string tntotaldays2 { get; set; }

        [DataMember]
        public string tntotaldays3 { get; set; }

        [DataMember]
        public string tntotaldays4 { get; set; }

        [DataMember]
        public string tntotaldays5 { get; set; }

        [DataMember]
        public string tntotaldays6 { get; set; }

        [DataMember]
        public string tntotaldays7 { get; set; }

        [DataMember]
        public string tntotaldays8 { get; set; }

        [DataMember]
        public string tntotaldays9 { get; set; }
    }
}
