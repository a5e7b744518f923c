/*
 * Holds one serializable row of three code and address strings plus an int row number that
 * defaults to 0.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BranchGrpMasterSC
    {
        [DataMember]
        public string CtclBrCode { get; set; }

        [DataMember]
        public int NROWNUMBER { get; set; }

        [DataMember]
        public string cCtclIpAddress { get; set; }

        [DataMember]
        public string AdminGrpCode { get; set; }
    }
}
