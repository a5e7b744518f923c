/*
 * Describes one file entry as a data contract. It holds original, main and new file names, type,
 * operation, exchange, book type and settlement strings, the bool NSelect and IsFileExists flags,
 * a response message and a DTRANDATE DateTime.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModClMktBkpTyp
    {
        [DataMember]
        public string CFILENAME { get; set; }

        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string CFILETYPE { get; set; }

        [DataMember]
        public string COPERATION { get; set; }

        [DataMember]
        public string CEXCHANGE { get; set; }

        /// <summary>
        /// DTRANDATE is non-nullable and reads as DateTime.MinValue when absent, while DENDDATE is
        /// a string that is never parsed.
        /// </summary>
        [DataMember]
        public DateTime DTRANDATE { get; set; }

        [DataMember]
        public string CBOOKTYPE { get; set; }

        [DataMember]
        public string CNEWFILENAME { get; set; }

        [DataMember]
        public string CRESPONSEMSG { get; set; }

        [DataMember]
        public string CBOOKTYPECODE { get; set; }

        [DataMember]
        public bool IsFileExists { get; set; }

        [DataMember]
        public string NSettlement { get; set; }

        [DataMember]
        public string CSEGMENTPERMITTED { get; set; }

        [DataMember]
        public string tcMainFilename { get; set; }

        [DataMember]
        public string CORIGINALFileName { get; set; }

        [DataMember]
        public string DENDDATE { get; set; }

        /// <summary>
        /// NADDHAVALA and NADDOBLIG are strings despite the N prefix, so a receiver must parse them
        /// before any arithmetic.
        /// </summary>
        [DataMember]
        public string NADDHAVALA { get; set; }

        [DataMember]
        public string NADDOBLIG { get; set; }
    }
}
