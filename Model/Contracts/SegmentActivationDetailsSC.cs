/*
 * Describes one row of segment activation data as a serializable contract, keyed by Cexchcode and
 * cSegmentCode, with flags, remarks and a set of Dt and d prefixed fields.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SegmentActivationDetailsSC
    {
        [DataMember]
        public string Cexchcode { get; set; }

        [DataMember]
        public string Csegmentactivation { get; set; }

        [DataMember]
        public string Creasonforactivation { get; set; }

        [DataMember]
        public string Cflag { get; set; }

        [DataMember]
        public string cOdindietflag { get; set; }

        /// <summary>
        /// Dtclosuredate is the only DateTime here, and the other Dt and d prefixed members are
        /// strings. So only this one defaults to DateTime.MinValue when unset, and only the strings
        /// can be null.
        /// </summary>
        [DataMember]
        public DateTime Dtclosuredate { get; set; }

        [DataMember]
        public string cPanstatus { get; set; }

        [DataMember]
        public string dPanValidationdate { get; set; }

        [DataMember]
        public string dUCCRegddate { get; set; }

        [DataMember]
        public string Cremarks { get; set; }

        [DataMember]
        public string Dtactivationdate { get; set; }

        [DataMember]
        public string Dtagreementdate { get; set; }

        [DataMember]
        public string Dtperiodfrom { get; set; }

        [DataMember]
        public string Dtperiodto { get; set; }

        [DataMember]
        public string cSegmentCode { get; set; }
    }
}
