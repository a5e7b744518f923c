/*
 * Serializable display/value pair carrying both an int and a string value member, so one class
 * serves either kind of key.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modFillComboBox
    {
        [DataMember]
        public string StringDisplayMember { get; set; }

        [DataMember]
        public int IntValueMember { get; set; }

        [DataMember]
        public string StringValueMember { get; set; }
    }
}
