/*
 * Holds a code with four separate narration strings as one serializable row.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BeneDivNarration
    {
        /// <summary>
        /// Each narration line is its own member, so a line absent from the message deserializes as
        /// null rather than as an empty string.
        /// </summary>
        [DataMember]
        public string CODE { get; set; }

        [DataMember]
        public string NARRATION1 { get; set; }

        [DataMember]
        public string NARRATION2 { get; set; }

        [DataMember]
        public string NARRATION3 { get; set; }

        [DataMember]
        public string NARRATION4 { get; set; }
    }
}
