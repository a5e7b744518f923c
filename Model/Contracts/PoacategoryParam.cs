/*
 * Bundles client-range, report and category text with two raw image buffers into one serializable
 * parameter object; every member except the two byte arrays is a string.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PoacategoryParam
    {
        [DataMember]
        public string CENDCLIENTCODE { get; set; }

        /// <summary>
        /// The serializer writes byte arrays as base64 text, so each image grows the message by
        /// roughly a third of its size.
        /// </summary>
        [DataMember]
        public byte[] CMOBILEIMAGE { get; set; }

        [DataMember]
        public string CREPORTTYPE { get; set; }

        [DataMember]
        public string CSTARTCLIENTCODE { get; set; }

        [DataMember]
        public string OptionTyp { get; set; }

        [DataMember]
        public byte[] PREPORTIMAGE { get; set; }

        [DataMember]
        public string iccategorycode { get; set; }

        [DataMember]
        public string iccategoryname { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string inmaxpoabenefit { get; set; }
    }
}
