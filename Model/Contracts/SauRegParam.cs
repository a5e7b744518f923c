/*
 * Data contract of eleven parameters: one DateTime, nine strings (exchange code, four narration
 * lines, offset account, series code and tag) and two ints.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SauRegParam
    {
        /// <summary>
        /// Non-nullable DateTime; an absent element deserializes as DateTime.MinValue.
        /// </summary>
        [DataMember]
        public DateTime dSqOffDate { get; set; }

        [DataMember]
        public string tcExchcode { get; set; }

        [DataMember]
        public string tcNarrationline1 { get; set; }

        [DataMember]
        public string tcNarrationline2 { get; set; }

        [DataMember]
        public string tcNarrationline3 { get; set; }

        [DataMember]
        public string tcNarrationline4 { get; set; }

        [DataMember]
        public string tcOffsetaccount { get; set; }

        [DataMember]
        public string tcSeriescode { get; set; }

        [DataMember]
        public string tcSeriestag { get; set; }

        /// <summary>
        /// An int rather than a bool, so values other than 0 and 1 are representable.
        /// </summary>
        [DataMember]
        public int tnIgnoreOpening { get; set; }

        [DataMember]
        public int tnProductcode { get; set; }
    }
}
