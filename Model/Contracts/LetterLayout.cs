/*
 * Carries a layout name, report code, raw layout bytes, and string default and status flags as one
 * data contract; all six members also appear on LayoutSC.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class LetterLayout
    {
        [DataMember]
        public string IsDefault { get; set; }

        [DataMember]
        public string LayoutName { get; set; }

        [DataMember]
        public int NReportCode { get; set; }

        [DataMember]
        public string LCDefault { get; set; }

        [DataMember]
        public byte[] LayoutStream { get; set; }

        [DataMember]
        public string Status { get; set; }
    }
}
