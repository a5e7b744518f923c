/*
 * Data contract holding a DpName and a DpCode string; DPSplitMasterDetailSC has the same shape.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DPMasterDetailSC
    {
        [DataMember]
        public string DpName { get; set; }

        [DataMember]
        public string DpCode { get; set; }
    }
}
