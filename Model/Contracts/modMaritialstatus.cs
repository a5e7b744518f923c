/*
 * Holds a single ReadOnly value, typed as a string rather than a bool.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modMaritialstatus
    {
        [DataMember]
        public string ReadOnly { get; set; }
    }
}
