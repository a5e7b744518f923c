/*
 * Serializable row of codes, a quantity, token and transaction number strings, and a _SEL bool. It
 * also holds the CCHECKEDBY, CCHECKEDMACKINEIP and DCHECKEDON fields.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modDematdelReq
    {
        [DataMember]
        public string CBENDPCODE { get; set; }

        [DataMember]
        public string CBENDPID { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public double NQUANTITYGIVEN { get; set; }

        [DataMember]
        public string NTOKENNUMBER { get; set; }

        [DataMember]
        public string NTRANNUM { get; set; }

        [DataMember]
        public bool _SEL { get; set; }

        [DataMember]
        public string CCHECKEDBY { get; set; }

        [DataMember]
        public string CCHECKEDMACKINEIP { get; set; }

        /// <summary>
        /// Not nullable, so an unset value reads as DateTime.MinValue rather than null.
        /// </summary>
        [DataMember]
        public DateTime DCHECKEDON { get; set; }
    }
}
