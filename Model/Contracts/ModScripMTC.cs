/*
 * Data contract describing one scrip's trading units: codes and names, units of measurement and
 * trading, an int MARK_LOT, and lot and numerator/denominator figures as doubles. EXPIRYDATE is
 * nullable, so a missing expiry stays null rather than becoming DateTime.MinValue. SCRIPCODE and
 * CSCRIPCODE are separate members.
 */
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
        public DateTime? EXPIRYDATE { get; set; }

        [DataMember]
        public int MARK_LOT { get; set; }

        [DataMember]
        public double NBASEUNIT { get; set; }

        [DataMember]
        public double NGENERALDENOMINATOR { get; set; }

        [DataMember]
        public double NGENERALNUMERATOR { get; set; }

        [DataMember]
        public double NTRADEABLELOT { get; set; }

        [DataMember]
        public string SCRIPCODE { get; set; }

        [DataMember]
        public string SCRIPNAME { get; set; }
    }
}
