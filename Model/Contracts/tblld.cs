using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// Serializable general-purpose row with a short value, eight untyped string slots, a code
    /// type, permitted segments, an operation, a depository and a method.
    /// </summary>
    [DataContract]
    public class tblld
    {
        /// <summary>
        /// NINT16 is short, so its value must fit between -32768 and 32767.
        /// </summary>
        [DataMember]
        public short NINT16 { get; set; }

        /// <summary>
        /// Str1 to Str8 carry no fixed meaning in this contract, so each caller decides what to put
        /// in each slot.
        /// </summary>
        [DataMember]
        public string Str1 { get; set; }

        [DataMember]
        public string Str2 { get; set; }

        [DataMember]
        public string Str3 { get; set; }

        [DataMember]
        public string Str4 { get; set; }

        [DataMember]
        public string CODETYPE { get; set; }

        [DataMember]
        public string CSEGMENTPERMITTED { get; set; }

        [DataMember]
        public string OPERATION { get; set; }

        [DataMember]
        public string Str5 { get; set; }

        [DataMember]
        public string Str6 { get; set; }

        [DataMember]
        public string Str7 { get; set; }

        [DataMember]
        public string Str8 { get; set; }

        [DataMember]
        public string tcDepository { get; set; }

        [DataMember]
        public string tcMethod { get; set; }
    }
}
