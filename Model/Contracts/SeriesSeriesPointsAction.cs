/*
 * Carries an int percentage and two bool switches; nothing here limits the int to the range 0 to
 * 100.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SeriesSeriesPointsAction
    {
        [DataMember]
        public int DelayPercentage { get; set; }

        [DataMember]
        public bool EqualSpeed { get; set; }

        [DataMember]
        public bool Sequential { get; set; }
    }
}
