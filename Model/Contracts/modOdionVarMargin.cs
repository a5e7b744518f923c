/*
 * Carries one row with a group code, row number and margin, all held as strings, so any numeric
 * parsing is left to the reader.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modOdionVarMargin
    {
        [DataMember]
        public string CGROUPCODE { get; set; }

        [DataMember]
        public string NROWNUMBER { get; set; }

        [DataMember]
        public string NVARMARGIN { get; set; }
    }
}
