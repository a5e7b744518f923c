/*
 * Holds the CHARGECODE and INTERNALDESCRIPTION strings of the extra-details contracts plus a bool
 * NSelect that defaults to false.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetExtraCodeMaster
    {
        [DataMember]
        public string CHARGECODE { get; set; }

        [DataMember]
        public string INTERNALDESCRIPTION { get; set; }

        [DataMember]
        public bool NSelect { get; set; }
    }
}
