/*
 * Data contract for one row of seven members, each serialized under its own property name: two
 * bool flags (Active, MarkDel), one int count and four strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SCDelChk
    {
        [DataMember]
        public bool Active { get; set; }

        [DataMember]
        public string CDELIVERY { get; set; }

        [DataMember]
        public bool MarkDel { get; set; }

        /// <summary>
        /// Plain int, so an absent element leaves it at 0 rather than null.
        /// </summary>
        [DataMember]
        public int NMISMATCHQTY { get; set; }

        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public string CLIENTNAME { get; set; }

        [DataMember]
        public string CClifomarac { get; set; }
    }
}
