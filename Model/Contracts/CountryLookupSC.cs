/*
 * Data contract for one country lookup entry: a country code string and its description string.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CountryLookupSC
    {
        [DataMember]
        public string CCOUNTRYCODE { get; set; }

        [DataMember]
        public string CCOUNTRYDESC { get; set; }
    }
}
