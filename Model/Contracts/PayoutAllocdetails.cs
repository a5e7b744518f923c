/*
 * Carries one allocation row as a data contract of nine members: two nullable doubles, one plain
 * int, two strings and four nullable ints.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PayoutAllocdetails
    {
        [DataMember]
        public double? NBENTRANSFER { get; set; }

        [DataMember]
        public double? NPICKUP { get; set; }

        /// <summary>
        /// The only non-nullable number here, so Ugrowhandle reads 0 when unset while the nullable
        /// members stay null.
        /// </summary>
        [DataMember]
        public int Ugrowhandle { get; set; }

        [DataMember]
        public string CBENDPCODE { get; set; }

        [DataMember]
        public string CBENDPID { get; set; }

        [DataMember]
        public int? NDELQTY { get; set; }

        [DataMember]
        public int? NHOLD { get; set; }

        [DataMember]
        public int? NINTERRETENTION { get; set; }

        [DataMember]
        public int? NTOBEGIVEN { get; set; }
    }
}
