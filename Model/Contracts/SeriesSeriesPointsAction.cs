using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SeriesSeriesPointsAction
    {
        [DataMember]
        public string DelayPercentage { get; set; }

        [DataMember]
        public string EqualSpeed { get; set; }

        [DataMember]
        public string Sequential { get; set; }
    }
}
