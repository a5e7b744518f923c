using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ScripValuationGrid
    {
        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string rowhandle { get; set; }

        [DataMember]
        public string ChangedStatus { get; set; }

        [DataMember]
        public string CSCRIPNAME { get; set; }

        [DataMember]
        public string DVALIDITYDATE { get; set; }

        [DataMember]
        public string NDELRECORD { get; set; }

        [DataMember]
        public string NDPNORMALHAIRCUT { get; set; }

        [DataMember]
        public string NDPSHORTHAIRCUT { get; set; }

        [DataMember]
        public string NHAIRCUT { get; set; }

        [DataMember]
        public string RowState { get; set; }
    }
}
