/*
 * Data contract with country and description strings, two nationality strings and an IsReadOnly
 * flag held as a string.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getKraCityStateLookupSC
    {
        [DataMember]
        public string Ccountry { get; set; }

        [DataMember]
        public string Cdescription { get; set; }

        [DataMember]
        public string CSeHolNationality { get; set; }

        [DataMember]
        public string CThirdHolNationality { get; set; }

        /// <summary>
        /// Because this flag is text, not a bool, "true" and "True" count as different values
        /// unless the reader normalizes them.
        /// </summary>
        [DataMember]
        public string IsReadOnly { get; set; }
    }
}
