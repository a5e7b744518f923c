/*
 * Serializable bundle of ageing-report options: scope switches for branch, exchange and product,
 * the selected branches, pay-in dates, thresholds, a long run of boolean filters and twelve
 * day-bucket boundaries. It only stores values, and whoever consumes it decides which options
 * combine and how the buckets apply. Unset bools read false, unset numbers read zero, and unset
 * strings and the branch list read null. A consumer should therefore treat a null branch list
 * separately from an empty one.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class normalageingsetting
    {
        [DataMember]
        public bool Entirebranch { get; set; }

        [DataMember]
        public bool lnEntireExchange { get; set; }

        [DataMember]
        public bool productselection { get; set; }

        [DataMember]
        public string lnExchange { get; set; }

        [DataMember]
        public string product { get; set; }

        [DataMember]
        public double amt { get; set; }

        [DataMember]
        public string beneficiary { get; set; }

        /// <summary>
        /// branch carries GetBranchMaster items, and that type must also be serializable for this
        /// contract to serialize.
        /// </summary>
        [DataMember]
        public List<GetBranchMaster> branch { get; set; }

        /// <summary>
        /// cashpayindate and fopayindate are strings, so date parsing and agreement on format rest
        /// with the two ends.
        /// </summary>
        [DataMember]
        public string cashpayindate { get; set; }

        [DataMember]
        public string datacriteria { get; set; }

        [DataMember]
        public string firmselection { get; set; }

        [DataMember]
        public string fopayindate { get; set; }

        /// <summary>
        /// markclientinactiveabove and amt are doubles, so exact comparisons on these values can be
        /// thrown off by binary rounding.
        /// </summary>
        [DataMember]
        public double markclientinactiveabove { get; set; }

        [DataMember]
        public string segmentselect { get; set; }

        [DataMember]
        public string DateSetting { get; set; }

        [DataMember]
        public bool DisableCtrl { get; set; }

        [DataMember]
        public bool createdate { get; set; }

        [DataMember]
        public bool defaultsqoff { get; set; }

        [DataMember]
        public bool drcr { get; set; }

        [DataMember]
        public bool excludeinstitution { get; set; }

        [DataMember]
        public bool ignoreCTClprovider { get; set; }

        [DataMember]
        public bool ignorebouncecheque { get; set; }

        [DataMember]
        public bool ignoreoffsetentries { get; set; }

        [DataMember]
        public bool ignorepreviousyear { get; set; }

        [DataMember]
        public bool ignorespan { get; set; }

        [DataMember]
        public bool includeBouncedCheques { get; set; }

        [DataMember]
        public bool includesetupacc { get; set; }

        [DataMember]
        public bool mergemargin { get; set; }

        [DataMember]
        public bool onlyreconciledentries { get; set; }

        [DataMember]
        public bool ontransdate { get; set; }

        [DataMember]
        public bool runningbalmethod { get; set; }

        [DataMember]
        public bool sebiageing { get; set; }

        [DataMember]
        public bool terminalcode { get; set; }

        /// <summary>
        /// tntotaldays1 to tntotaldays3 are short and capped at 32767, while tntotaldays4 to
        /// tntotaldays12 are int, so a value above 32767 fits only in the later ones.
        /// </summary>
        [DataMember]
        public short tntotaldays1 { get; set; }

        [DataMember]
        public int tntotaldays10 { get; set; }

        [DataMember]
        public int tntotaldays11 { get; set; }

        [DataMember]
        public int tntotaldays12 { get; set; }

        [DataMember]
        public short tntotaldays2 { get; set; }

        [DataMember]
        public short tntotaldays3 { get; set; }

        [DataMember]
        public int tntotaldays4 { get; set; }

        [DataMember]
        public int tntotaldays5 { get; set; }

        [DataMember]
        public int tntotaldays6 { get; set; }

        [DataMember]
        public int tntotaldays7 { get; set; }

        [DataMember]
        public int tntotaldays8 { get; set; }

        [DataMember]
        public int tntotaldays9 { get; set; }
    }
}
