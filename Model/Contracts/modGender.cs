/*
 * Serializable contract whose only member is a string named ReadOnly.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modGender
    {
        [DataMember]
        public string ReadOnly { get; set; }
    }
}
