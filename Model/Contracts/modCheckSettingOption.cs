/*
 * Reports one setting option by name, status and message, together with a DomainHost string. All
 * four members are strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modCheckSettingOption
    {
        [DataMember]
        public string cSettingOptionsName { get; set; }

        [DataMember]
        public string cSettingOptionsStatus { get; set; }

        [DataMember]
        public string cSettingOptionsMessage { get; set; }

        [DataMember]
        public string DomainHost { get; set; }
    }
}
