using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BankRecoSummarysetting
    {
        [DataMember]
        public string DisableCtrl { get; set; }

        [DataMember]
        public string cboselection { get; set; }

        [DataMember]
        public string DateSetting { get; set; }

        [DataMember]
        public string cexch { get; set; }

        [DataMember]
        public string cmainexch { get; set; }

        [DataMember]
        public string firmselection { get; set; }

        [DataMember]
        public string nBentoPooldt { get; set; }

        [DataMember]
        public string nDaytodayPled { get; set; }

        [DataMember]
        public string nIncCash { get; set; }

        [DataMember]
        public string nIncClin { get; set; }

        [DataMember]
        public string nexcludecustodian { get; set; }

        [DataMember]
        public string nexcludeproclients { get; set; }

        [DataMember]
        public string nimportedbankbal { get; set; }

        [DataMember]
        public string nincludecashvarmargin { get; set; }

        [DataMember]
        public string nincludeexas { get; set; }

        [DataMember]
        public string nincludemarginacc { get; set; }

        [DataMember]
        public string nmg13var { get; set; }

        [DataMember]
        public string tcAllocationasperCCFile { get; set; }

        [DataMember]
        public string tcAutoPropFundAlloc { get; set; }

        [DataMember]
        public string tcBodallocation { get; set; }

        [DataMember]
        public string tcCashinclMarg { get; set; }

        [DataMember]
        public string tcIgSubbrok { get; set; }

        [DataMember]
        public string tcUseAgrNo { get; set; }

        [DataMember]
        public string tcViewOnlyAlloc { get; set; }
    }
}
