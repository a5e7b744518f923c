/*
 * Carries one parameter set of strings and three doubles. NFROMTURNOVER and NTOTURNOVER are
 * independent values, and nothing here checks how the first relates to the second.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SqOffCtclTerminalParam
    {
        [DataMember]
        public string icterminalid { get; set; }

        [DataMember]
        public string CBANKACCOUNTNUMBER { get; set; }

        [DataMember]
        public string CBANKCODE { get; set; }

        [DataMember]
        public string CCHARGECODE { get; set; }

        [DataMember]
        public string CGROUPCODE { get; set; }

        [DataMember]
        public string CINTERNALBOOKTYPECODE { get; set; }

        [DataMember]
        public string CNARRATION { get; set; }

        [DataMember]
        public string CREFERENCE { get; set; }

        [DataMember]
        public double NFROMTURNOVER { get; set; }

        /// <summary>
        /// NPERCENTAGE is a plain double; this class does not fix whether 5 or 0.05 is the expected
        /// scale.
        /// </summary>
        [DataMember]
        public double NPERCENTAGE { get; set; }

        [DataMember]
        public double NTOTURNOVER { get; set; }

        /// <summary>
        /// icterminalid and icNewTerminalid are separate strings, so two terminal ids can travel in
        /// one object.
        /// </summary>
        [DataMember]
        public string icNewTerminalid { get; set; }

        [DataMember]
        public string icexchange { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icuact { get; set; }
    }
}
