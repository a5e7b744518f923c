/*
 * Defines a dealer name and code pair as CDealername and CDealercode; the names differ from
 * getCurDealerMasterSC's, so neither contract reads the other's elements.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getDealerMasterSC
    {
        [DataMember]
        public string CDealername { get; set; }

        [DataMember]
        public string CDealercode { get; set; }
    }
}
