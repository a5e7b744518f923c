/*
 * Serializable contract carrying a country name and a ReadOnly value, both plain strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modCountryMaster
    {
        [DataMember]
        public string cCountryName { get; set; }

        [DataMember]
        public string ReadOnly { get; set; }
    }
}
