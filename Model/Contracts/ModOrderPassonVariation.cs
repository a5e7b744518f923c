/*
 * Data contract for one grid row: a RowState string, a client code, four sub-broker strings and
 * four order-passon values. As in ModOrderPassonUpload, NORDERPASSON1 is an int and NORDERPASSON2
 * to 4 are strings. RowState accepts any text here.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModOrderPassonVariation
    {
        [DataMember]
        public string RowState { get; set; }

        [DataMember]
        public string CSUBBROKER1 { get; set; }

        [DataMember]
        public int NORDERPASSON1 { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CSUBBROKER2 { get; set; }

        [DataMember]
        public string CSUBBROKER3 { get; set; }

        [DataMember]
        public string CSUBBROKER4 { get; set; }

        [DataMember]
        public string NORDERPASSON2 { get; set; }

        [DataMember]
        public string NORDERPASSON3 { get; set; }

        [DataMember]
        public string NORDERPASSON4 { get; set; }
    }
}
