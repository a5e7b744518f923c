/*
 * Serializable row of quantity figures and string codes, such as client, scrip, depository and
 * status values, with no logic of its own.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BenToClientSC
    {
        /// <summary>
        /// PERMITQTY and PERMITQTYORIG are both doubles, and nothing here keeps the second
        /// unchanged once it is set, so preserving it is up to the code that fills the row.
        /// </summary>
        [DataMember]
        public double PERMITQTY { get; set; }

        [DataMember]
        public double PERMITQTYORIG { get; set; }

        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public string CGIVDEPOSITORY { get; set; }

        [DataMember]
        public string CBENDPCODE { get; set; }

        [DataMember]
        public string CBENDPID { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string COMPCODE { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }

        /// <summary>
        /// Quantities use mixed types: NNETQTY is an int, while QUANTITY and NSTOCKHELD are
        /// doubles, so moving a value into NNETQTY needs an explicit cast that drops any fraction,
        /// turning 15.6 into 15.
        /// </summary>
        [DataMember]
        public int NNETQTY { get; set; }

        [DataMember]
        public double QUANTITY { get; set; }

        [DataMember]
        public string BRCODE { get; set; }

        [DataMember]
        public string CGIVENDPID { get; set; }

        [DataMember]
        public string CPAYOUTSTATUSQUO1 { get; set; }

        [DataMember]
        public string CTRFALLOWED { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }

        /// <summary>
        /// NBLOCKPERCENTAGE, NBUYBACKRATE, NTOKENNUMBER and NTRANNUM are strings, so any arithmetic
        /// on them needs parsing first, and that parsing has to handle null or empty text.
        /// </summary>
        [DataMember]
        public string NBLOCKPERCENTAGE { get; set; }

        [DataMember]
        public string NBUYBACKRATE { get; set; }

        [DataMember]
        public int NSETTLEMENT { get; set; }

        [DataMember]
        public double NSTOCKHELD { get; set; }

        [DataMember]
        public string NTOKENNUMBER { get; set; }

        [DataMember]
        public string NTRANNUM { get; set; }

        [DataMember]
        public string OEXCHBOOKTYPECODE { get; set; }
    }
}
