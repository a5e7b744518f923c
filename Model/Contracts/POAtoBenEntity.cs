/*
 * Gathers one set of inputs as a data contract of seventeen members: one bool, two ints and
 * fourteen strings, all serialized.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class POAtoBenEntity
    {
        [DataMember]
        public bool DisableCtrl { get; set; }

        [DataMember]
        public string ExchBookType { get; set; }

        [DataMember]
        public string cBenSelection { get; set; }

        [DataMember]
        public string cCertSub { get; set; }

        [DataMember]
        public string cChque { get; set; }

        [DataMember]
        public string cPOAcode { get; set; }

        [DataMember]
        public string cPOAdpid { get; set; }

        [DataMember]
        public string cPOAid { get; set; }

        [DataMember]
        public string cReason { get; set; }

        [DataMember]
        public string cReasonForTrans { get; set; }

        [DataMember]
        public string cSelectionCriteriaFinal { get; set; }

        [DataMember]
        public string cSeries { get; set; }

        [DataMember]
        public string cTransferReason { get; set; }

        /// <summary>
        /// Held as a string rather than a DateTime, so its format is whatever the producer writes
        /// and no date parsing happens here.
        /// </summary>
        [DataMember]
        public string DateSetting { get; set; }

        /// <summary>
        /// lnHairCut and lnIgnoreAmt are plain ints, so they cannot carry fractions, and an unset
        /// value reads as 0.
        /// </summary>
        [DataMember]
        public int lnHairCut { get; set; }

        [DataMember]
        public int lnIgnoreAmt { get; set; }

        [DataMember]
        public string cSelectionCriteriaValMemb { get; set; }
    }
}
