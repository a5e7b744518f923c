/*
 * Carries a set of options as one WCF data contract: a few string selections followed by a run of
 * bool switches, each an auto-property marked for serialization. The class holds no logic, so
 * whatever reads it decides what each switch means.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// Every property is a [DataMember] without an explicit Name, so the property name is the wire
    /// name, and renaming one breaks callers that send or read the old name.
    /// </summary>
    [DataContract]
    public class BankRecoSummarysetting
    {
        [DataMember]
        public bool DisableCtrl { get; set; }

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

        /// <summary>
        /// A bool left out of an incoming message keeps its default of false, so an omitted switch
        /// reads the same as one sent as off.
        /// </summary>
        [DataMember]
        public bool nBentoPooldt { get; set; }

        [DataMember]
        public bool nDaytodayPled { get; set; }

        [DataMember]
        public bool nIncCash { get; set; }

        [DataMember]
        public bool nIncClin { get; set; }

        [DataMember]
        public bool nexcludecustodian { get; set; }

        [DataMember]
        public bool nexcludeproclients { get; set; }

        [DataMember]
        public bool nimportedbankbal { get; set; }

        [DataMember]
        public bool nincludecashvarmargin { get; set; }

        [DataMember]
        public bool nincludeexas { get; set; }

        [DataMember]
        public bool nincludemarginacc { get; set; }

        [DataMember]
        public bool nmg13var { get; set; }

        [DataMember]
        public bool tcAllocationasperCCFile { get; set; }

        [DataMember]
        public bool tcAutoPropFundAlloc { get; set; }

        [DataMember]
        public bool tcBodallocation { get; set; }

        [DataMember]
        public bool tcCashinclMarg { get; set; }

        [DataMember]
        public bool tcIgSubbrok { get; set; }

        [DataMember]
        public bool tcUseAgrNo { get; set; }

        [DataMember]
        public bool tcViewOnlyAlloc { get; set; }
    }
}
