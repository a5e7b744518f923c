/*
 * Holds ten auto-properties that mix int, double and string members; the numeric ones default to
 * zero and the strings to null when the payload omits them.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetClientScripDetails
    {
        [DataMember]
        public int BROKRATE { get; set; }

        [DataMember]
        public string BROKRS { get; set; }

        [DataMember]
        public int DBROKRATE { get; set; }

        [DataMember]
        public string DBROKRS { get; set; }

        [DataMember]
        public int ENDRS { get; set; }

        [DataMember]
        public int OPENPOS { get; set; }

        [DataMember]
        public string OPPOSRS { get; set; }

        /// <summary>
        /// STARTS is the only double here, so it can hold fractions, while ENDRS, an int, cannot.
        /// </summary>
        [DataMember]
        public double STARTS { get; set; }

        [DataMember]
        public string VSQAURERS { get; set; }

        [DataMember]
        public int VSQUARE { get; set; }
    }
}
