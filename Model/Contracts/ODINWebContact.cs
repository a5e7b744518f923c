/*
 * Carries terminal and group codes with email and mobile contact strings. DDATEOFBIRTH is also a
 * string, so no date parsing or validation happens here.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ODINWebContact
    {
        [DataMember]
        public string CTERMINALCODE { get; set; }

        [DataMember]
        public string DDATEOFBIRTH { get; set; }

        [DataMember]
        public string Email { get; set; }

        [DataMember]
        public string Groupcode { get; set; }

        [DataMember]
        public string Mobile { get; set; }
    }
}
