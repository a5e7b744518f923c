/*
 * Data contract holding the CCoraddressproofcode and CCoraddressproofdesc strings, laid out like
 * getKraAddressProofSC.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getKraCorAddressProofSC
    {
        [DataMember]
        public string CCoraddressproofcode { get; set; }

        [DataMember]
        public string CCoraddressproofdesc { get; set; }
    }
}
