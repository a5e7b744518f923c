/*
 * Serializable record holding client code and name, display labels, mobile and message text, and
 * several integer amounts and flags. Each member is an auto-property, so values are only stored,
 * never derived or checked.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientControl
    {
        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string ClientName { get; set; }

        [DataMember]
        public int OtherDrCr { get; set; }

        [DataMember]
        public bool GridExpand { get; set; }

        [DataMember]
        public string BrCode { get; set; }

        [DataMember]
        public string CMOBILE { get; set; }

        [DataMember]
        public string CSMSMESSAGE { get; set; }

        /// <summary>
        /// BenAmount and CollateralsAmount are int, so they cannot carry fractions, and values
        /// above 2,147,483,647 will not fit.
        /// </summary>
        [DataMember]
        public int BenAmount { get; set; }

        [DataMember]
        public string CSENDSMS { get; set; }

        [DataMember]
        public int CollateralsAmount { get; set; }

        /// <summary>
        /// The six Lbl*DrCr strings are set independently; none is derived from OtherDrCr or from
        /// any other member here.
        /// </summary>
        [DataMember]
        public string LblFifthDrCr { get; set; }

        [DataMember]
        public string LblFirstDrCr { get; set; }

        [DataMember]
        public string LblFourthDrCr { get; set; }

        [DataMember]
        public string LblSecondDrCr { get; set; }

        [DataMember]
        public string LblSixthDrCr { get; set; }

        [DataMember]
        public string LblThirdDrCr { get; set; }

        [DataMember]
        public int NPRODUCTCODE { get; set; }

        [DataMember]
        public int PoaValue { get; set; }

        [DataMember]
        public int SpanReq { get; set; }
    }
}
