/*
 * Holds one code string and an int row number that defaults to 0.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class HirerchyMasterExcelSC
    {
        [DataMember]
        public string CNATIONALHEADCODE { get; set; }

        [DataMember]
        public int NROWNUMBER { get; set; }
    }
}
