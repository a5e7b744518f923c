/*
 * Serializable data contract of fourteen members, eleven strings and three doubles, with no
 * behaviour.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetSaveSEBI_MTFPosTransfer
    {
        [DataMember]
        public string ccboProduct { get; set; }

        [DataMember]
        public string ccboSelectionCriteria { get; set; }

        [DataMember]
        public string cleClAccount { get; set; }

        [DataMember]
        public string cleExchBookType { get; set; }

        /// <summary>
        /// cleExchBookType1 is serialized separately from cleExchBookType, and nothing here keeps
        /// them consistent.
        /// </summary>
        [DataMember]
        public string cleExchBookType1 { get; set; }

        [DataMember]
        public string cleNarration { get; set; }

        [DataMember]
        public string cleSeries { get; set; }

        [DataMember]
        public string ctxtBankPre { get; set; }

        [DataMember]
        public string ctxtDoc { get; set; }

        /// <summary>
        /// ctxtPreDate and DateSetting are strings, so this type enforces no date format.
        /// </summary>
        [DataMember]
        public string ctxtPreDate { get; set; }

        [DataMember]
        public string DateSetting { get; set; }

        [DataMember]
        public double nntxtBuffPer { get; set; }

        [DataMember]
        public double nntxtIgAmt { get; set; }

        /// <summary>
        /// A double, so whole numbers up to 2^53 (9,007,199,254,740,992) round-trip exactly; larger
        /// values lose precision.
        /// </summary>
        [DataMember]
        public double ntxtvoucher { get; set; }
    }
}
