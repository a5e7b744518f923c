using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModScripMTC
    {
        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string CUNITOFMEASUREMENT { get; set; }

        [DataMember]
        public string CUNITOFTRADING { get; set; }

        [DataMember]
        public string EXPIRYDATE { get; set; }

        [DataMember]
        public string MARK_LOT { get; set; }

        [DataMember]
        public string NBASEUNIT { get; set; }

        [DataMember]
        public string NGENERALDENOMINATOR { get; set; }

        [DataMember]
        public string NGENERALNUMERATOR { get; set; }

        [DataMember]
        public string NTRADEABLELOT { get; set; }

        [DataMember]
        public string SCRIPCODE { get; set; }

        [DataMember]
        public string SCRIPNAME { get; set; }
    }
}
