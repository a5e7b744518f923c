/*
 * Serializable row of twelve string members covering codes, names, prefixes and identifiers, each
 * one null unless set or received.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class JallaLorISC
    {
        [DataMember]
        public string cbackoffcode { get; set; }

        [DataMember]
        public string cterminalid { get; set; }

        [DataMember]
        public string cfirmnumber { get; set; }

        [DataMember]
        public string cbranchcode { get; set; }

        [DataMember]
        public string cbranchname { get; set; }

        /// <summary>
        /// cfamilyname and cfamily are separate members, so setting one does not fill the other.
        /// </summary>
        [DataMember]
        public string cfamilyname { get; set; }

        [DataMember]
        public string cgroupname { get; set; }

        /// <summary>
        /// Kept as plain text, so no prefix length or format is enforced.
        /// </summary>
        [DataMember]
        public string cclientprefix { get; set; }

        [DataMember]
        public string cbsewebx { get; set; }

        [DataMember]
        public string csubgroup { get; set; }

        [DataMember]
        public string cchqprintname { get; set; }

        [DataMember]
        public string cfamily { get; set; }
    }
}
