/*
 * Carries twenty string fields as a data contract. PaymentDetailsSC holds all of them, but there
 * NSTATE, NCHEQUEFROM, NCHEQUETO and NPHYCHEQUENO are ints and DSTARTDATE and DENDDATE are
 * DateTimes, while here every one is a string.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PaymentBatchReInit
    {
        [DataMember]
        public string CACCEPTEDMODE { get; set; }

        [DataMember]
        public string CCHEQUENO { get; set; }

        [DataMember]
        public string CEXPORTCRITERIA { get; set; }

        [DataMember]
        public string CPRINTOUTLAYOUT { get; set; }

        [DataMember]
        public string CRTGSFORMAT { get; set; }

        [DataMember]
        public string CSTATUS { get; set; }

        [DataMember]
        public string CTERMINAL { get; set; }

        /// <summary>
        /// Held as text, so nothing here checks its format or that DSTARTDATE comes before it.
        /// </summary>
        [DataMember]
        public string DENDDATE { get; set; }

        [DataMember]
        public string DSTARTDATE { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }

        /// <summary>
        /// The L-prefixed members are strings, not bools, so any text can be sent in them.
        /// </summary>
        [DataMember]
        public string LDOMAINEXP { get; set; }

        [DataMember]
        public string LENCRYPTION { get; set; }

        [DataMember]
        public string LPAUSE { get; set; }

        [DataMember]
        public string LPLAINCHEQUE { get; set; }

        [DataMember]
        public string LPRINTCLINAMENO { get; set; }

        /// <summary>
        /// NCHEQUEFROM and NCHEQUETO are strings, so a range such as 100 to 150 travels as text and
        /// is not compared here.
        /// </summary>
        [DataMember]
        public string NCHEQUEFROM { get; set; }

        [DataMember]
        public string NCHEQUETO { get; set; }

        [DataMember]
        public string NPHYCHEQUENO { get; set; }

        [DataMember]
        public string NSTATE { get; set; }

        [DataMember]
        public string OOWNCODE { get; set; }
    }
}
