/*
 * Data contract for a dealer entry: a group code, a current dealer code, a dealer code and an
 * integer row number.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModCorporateCTCLDealer
    {
        [DataMember]
        public string CTCLGroupCode { get; set; }

        [DataMember]
        public string CTCLCurrDealerCode { get; set; }

        [DataMember]
        public string CTCLDealerCode { get; set; }

        [DataMember]
        public int NROWNUMBER { get; set; }
    }
}
