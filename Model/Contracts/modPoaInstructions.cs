/*
 * Serializable record whose eleven members are all string auto-properties, including the D- and
 * N-prefixed ones, so any parsing or arithmetic on them happens wherever the record is consumed.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modPoaInstructions
    {
        [DataMember]
        public string CJVNUMBER { get; set; }

        [DataMember]
        public string DPRINTDATE { get; set; }

        [DataMember]
        public string NCGSTAMOUNT { get; set; }

        [DataMember]
        public string NIGSTAMOUNT { get; set; }

        [DataMember]
        public string NJVAMOUNT { get; set; }

        [DataMember]
        public string NNOOFCOPIES { get; set; }

        [DataMember]
        public string NSGSTAMOUNT { get; set; }

        [DataMember]
        public string NUGSTAMOUNT { get; set; }

        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public string REPORTNAME { get; set; }

        /// <summary>
        /// _NSEL keeps its leading underscore in its serialized name, because the attribute sets no
        /// Name.
        /// </summary>
        [DataMember]
        public string _NSEL { get; set; }
    }
}
