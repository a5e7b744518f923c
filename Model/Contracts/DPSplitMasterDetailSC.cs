/*
 * Data contract with DpName and DpCode strings, the same two members as DPMasterDetailSC.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DPSplitMasterDetailSC
    {
        [DataMember]
        public string DpName { get; set; }

        [DataMember]
        public string DpCode { get; set; }
    }
}
