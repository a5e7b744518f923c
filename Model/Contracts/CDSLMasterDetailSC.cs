/*
 * Data contract with two serializable strings, Csdpid and Csdpcode, named exactly as the
 * properties.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CDSLMasterDetailSC
    {
        [DataMember]
        public string Csdpid { get; set; }

        [DataMember]
        public string Csdpcode { get; set; }
    }
}
