using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// Serializable row with book type, exchange, a margin date, and margin set and segment
    /// numbers, all held as strings, so any numeric or date use needs parsing.
    /// </summary>
    [DataContract]
    public class tblFocloseTbl1SC
    {
        [DataMember]
        public string BookType { get; set; }

        [DataMember]
        public string DMARGINDATE { get; set; }

        [DataMember]
        public string Exchange { get; set; }

        [DataMember]
        public string NMARGINSETNO { get; set; }

        [DataMember]
        public string NSEGMENTNO { get; set; }
    }
}
