/*
 * Pairs CRealFamilyname with CRealFamilycode, two serializable strings that stay null when not
 * supplied.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getRealFamilyMasterSC
    {
        [DataMember]
        public string CRealFamilyname { get; set; }

        [DataMember]
        public string CRealFamilycode { get; set; }
    }
}
