/*
 * Data contract for a client entry with a code, a name and an associated file-name string.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getPOAtoNBFCBeneficiary
    {
        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string CFILENAME { get; set; }
    }
}
