/*
 * Defines a data contract pairing a dealer name and code as CurDealername and CurDealercode, both
 * strings with case-sensitive wire names.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getCurDealerMasterSC
    {
        [DataMember]
        public string CurDealername { get; set; }

        [DataMember]
        public string CurDealercode { get; set; }
    }
}
