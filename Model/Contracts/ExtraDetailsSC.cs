using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ExtraDetailsSC
    {
        [DataMember]
        public string IsReadOnly { get; set; }

        [DataMember]
        public string Dpoadatefunds { get; set; }

        [DataMember]
        public string Dpoadatesecs { get; set; }

        [DataMember]
        public string cChargeCode { get; set; }

        [DataMember]
        public string Cdomicile { get; set; }

        [DataMember]
        public string IsEnable { get; set; }

        [DataMember]
        public string Spanintereston { get; set; }

        [DataMember]
        public string ActiveClient { get; set; }
    }
}
