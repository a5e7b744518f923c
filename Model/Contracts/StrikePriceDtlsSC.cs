/*
 * Carries NNEWSTRIKEPRICE and NOLDSTRIKEPRICE as strings, so callers parse them before any numeric
 * comparison.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class StrikePriceDtlsSC
    {
        [DataMember]
        public string NNEWSTRIKEPRICE { get; set; }

        [DataMember]
        public string NOLDSTRIKEPRICE { get; set; }
    }
}
