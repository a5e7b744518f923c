/*
 * Carries four category strings as serializable auto-properties; none is required or checked, so
 * any may be null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CategoryMasterSC
    {
        [DataMember]
        public string CCATEGORYCODE { get; set; }

        [DataMember]
        public string CCATEGORYDESCRIPTION { get; set; }

        [DataMember]
        public string CSCHEME { get; set; }

        [DataMember]
        public string CSUBCATEGORYCODE { get; set; }
    }
}
