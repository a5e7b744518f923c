/*
 * Declares two data contracts in one file: a sixteen-member row type and a two-member type whose
 * name differs only in letter case. C# is case-sensitive, so POAtoNBFCSC and POAToNBFCSC are
 * distinct classes, and any reference must match the casing exactly.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class POAtoNBFCSC
    {
        [DataMember]
        public int NSTKPICKUP { get; set; }

        [DataMember]
        public int NTOBEHOLD { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string CDPCODE { get; set; }

        [DataMember]
        public string CDPID { get; set; }

        [DataMember]
        public string CEXCHCODE { get; set; }

        [DataMember]
        public string CGROUPCODE { get; set; }

        [DataMember]
        public string CGROUPNAME { get; set; }

        [DataMember]
        public string CSCRIPNAME { get; set; }

        [DataMember]
        public string CVALLAN { get; set; }

        [DataMember]
        public int NCURRENTSTOCK { get; set; }

        [DataMember]
        public int NPOAQTY { get; set; }

        /// <summary>
        /// OP_DATE and PAYOUT_DATE_S are DateTime values, while CL_DATE is a string, so the three
        /// dates do not share one type.
        /// </summary>
        [DataMember]
        public DateTime OP_DATE { get; set; }

        [DataMember]
        public string CISINELIGIBLE { get; set; }

        [DataMember]
        public string CL_DATE { get; set; }

        [DataMember]
        public DateTime PAYOUT_DATE_S { get; set; }
    }
}

namespace Model
{
    /// <summary>
    /// Carries only CSCRIPNAME and DTRANSFERDATE, and holds the latter as text rather than as a
    /// DateTime.
    /// </summary>
    [DataContract]
    public class POAToNBFCSC
    {
        [DataMember]
        public string CSCRIPNAME { get; set; }

        [DataMember]
        public string DTRANSFERDATE { get; set; }
    }
}
