/*
 * Defines a wide data contract for exchange master rows that puts exchange identity, segment,
 * scrip, ordering and file-directory fields in one type. Members that are not sent stay at their
 * defaults: null for strings, 0 for the five ints and false for NSelect. No member sets a Name, so
 * renaming any property changes its wire element.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getExchangemaster
    {
        [DataMember]
        public string CODE { get; set; }

        [DataMember]
        public string OPERATION { get; set; }

        [DataMember]
        public string CSEGMENTPERMITTED { get; set; }

        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string SEBINO { get; set; }

        [DataMember]
        public string EXCHANGE { get; set; }

        [DataMember]
        public string FileDirectry { get; set; }

        /// <summary>
        /// NPREFERENCE is a string here but a double in getExchangeMast, so values don't move
        /// between the two types without a conversion.
        /// </summary>
        [DataMember]
        public string NPREFERENCE { get; set; }

        [DataMember]
        public string SegmentType { get; set; }

        [DataMember]
        public string WAPOPERATION { get; set; }

        [DataMember]
        public string CEXCHANGE { get; set; }

        [DataMember]
        public string CEXCHANGECODE { get; set; }

        [DataMember]
        public string CTCLCD { get; set; }

        [DataMember]
        public string EXCDES { get; set; }

        [DataMember]
        public string EXCHCODE { get; set; }

        [DataMember]
        public int NEXCHCD { get; set; }

        [DataMember]
        public string _nexchcode { get; set; }

        [DataMember]
        public string COOWNCODE { get; set; }

        [DataMember]
        public string CORDERBY { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string CSCRIPNAME { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }

        [DataMember]
        public int NDIRECTCDSLNSDL { get; set; }

        [DataMember]
        public int NENTIRESERIES { get; set; }

        [DataMember]
        public int NNSDLEDPM { get; set; }

        [DataMember]
        public int NREASONCODE { get; set; }

        [DataMember]
        public string EXCHBROK { get; set; }

        /// <summary>
        /// ExchCode and Exchange differ from EXCHCODE and EXCHANGE only by case. Data contract
        /// names are case-sensitive, so each pair is two separate wire elements, and each is filled
        /// only by data using that exact spelling.
        /// </summary>
        [DataMember]
        public string ExchCode { get; set; }

        [DataMember]
        public string Exchange { get; set; }

        [DataMember]
        public string tcExchangecode { get; set; }
    }
}
