/*
 * Carries only a row number, an int that defaults to 0 when omitted.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getRiskProfileMaster
    {
        [DataMember]
        public int NROWNUMBER { get; set; }
    }
}
