using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetSpecialTermsSubBrokers
    {
        [DataMember]
        public string FUTYPE2 { get; set; }

        [DataMember]
        public string SCODE { get; set; }

        [DataMember]
        public string SCODE1 { get; set; }

        [DataMember]
        public string SCODE2 { get; set; }

        [DataMember]
        public string SCODE3 { get; set; }

        [DataMember]
        public string DSTYPE { get; set; }

        [DataMember]
        public string DSTYPE1 { get; set; }

        [DataMember]
        public string DSTYPE2 { get; set; }

        [DataMember]
        public string DSTYPE3 { get; set; }

        [DataMember]
        public string FUTYPE { get; set; }

        [DataMember]
        public string FUTYPE1 { get; set; }

        [DataMember]
        public string OPTYPE { get; set; }

        [DataMember]
        public string OPTYPE1 { get; set; }

        [DataMember]
        public string OPTYPE2 { get; set; }

        [DataMember]
        public string OPTYPE3 { get; set; }

        [DataMember]
        public string RATETYPE { get; set; }

        [DataMember]
        public string RATETYPE1 { get; set; }

        [DataMember]
        public string RATETYPE2 { get; set; }

        [DataMember]
        public string RATETYPE3 { get; set; }

        [DataMember]
        public string SNAME { get; set; }

        [DataMember]
        public string SNAME1 { get; set; }

        [DataMember]
        public string SNAME2 { get; set; }

        [DataMember]
        public string SNAME3 { get; set; }
    }
}
