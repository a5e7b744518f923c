/*
 * Carries a named layout and its raw bytes as a data contract, together with a report code, user
 * name, grid name, software type and string flags.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class LayoutSC
    {
        [DataMember]
        public string LayoutName { get; set; }

        /// <summary>
        /// A byte array, which DataContractSerializer writes as base64; it is null when no layout
        /// is attached.
        /// </summary>
        [DataMember]
        public byte[] LayoutStream { get; set; }

        [DataMember]
        public string cSoftwaretype { get; set; }

        [DataMember]
        public int NReportCode { get; set; }

        [DataMember]
        public string Status { get; set; }

        [DataMember]
        public string gcUserName { get; set; }

        /// <summary>
        /// IsDefault and LCDefault are strings, not bools, so their accepted values are not fixed
        /// here.
        /// </summary>
        [DataMember]
        public string IsDefault { get; set; }

        [DataMember]
        public string Gridname { get; set; }

        [DataMember]
        public string LCDefault { get; set; }
    }
}
