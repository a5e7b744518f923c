using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PledgeReqDetails
    {
        [DataMember]
        public string NQUANTITYPASSED { get; set; }

        [DataMember]
        public string NBALANCEQTY { get; set; }

        [DataMember]
        public string Indexvalue { get; set; }

        [DataMember]
        public string NDOCKETNUMBER { get; set; }

        [DataMember]
        public string ROWSTATE { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string NCARRYFRWDQTY { get; set; }

        [DataMember]
        public string NPERMISSIBLEQTY { get; set; }

        [DataMember]
        public string NTOTALQUANTITY { get; set; }
    }
}
