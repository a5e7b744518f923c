/*
 * Carries six string settings for synchronising master details, one per client-detail area named
 * by each property. All six are serialized as data members with no conversion or checks.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modMastDetSynch
    {
        [DataMember]
        public string cCLientcontrOption { get; set; }

        [DataMember]
        public string cClientEmailDet { get; set; }

        [DataMember]
        public string cClientRemissierDet { get; set; }

        [DataMember]
        public string cClientUccDet { get; set; }

        [DataMember]
        public string cClientaddDet { get; set; }

        [DataMember]
        public string cUserdefField { get; set; }
    }
}
