/*
 * Holds one serializable book-type record: group code and name, book type and code, exchange
 * identifiers in several forms, and a few flag strings. NEXCHCD is the only int member, and it is
 * separate from the string _nexchcode.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class Booktype
    {
        [DataMember]
        public string GroupCode { get; set; }

        [DataMember]
        public string BookType { get; set; }

        [DataMember]
        public string Code { get; set; }

        [DataMember]
        public string CdslBook { get; set; }

        [DataMember]
        public string DEMPRINT { get; set; }

        [DataMember]
        public string GroupName { get; set; }

        [DataMember]
        public string _nexchcode { get; set; }

        [DataMember]
        public string CEXCHANGE { get; set; }

        [DataMember]
        public string CTCLCD { get; set; }

        [DataMember]
        public string EXCHANGE { get; set; }

        /// <summary>
        /// Differs from EXCHANGE only in case. C# and the serialized contract treat the two as
        /// distinct members, so setting one leaves the other null.
        /// </summary>
        [DataMember]
        public string Exchange { get; set; }

        [DataMember]
        public string EXCODE { get; set; }

        [DataMember]
        public int NEXCHCD { get; set; }

        [DataMember]
        public string BOOKTYPEBROK { get; set; }
    }
}
