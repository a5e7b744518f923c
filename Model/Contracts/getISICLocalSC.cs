/*
 * Same shape as getISICGlobalSC: a single IsReadOnly member held as a string.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getISICLocalSC
    {
        [DataMember]
        public string IsReadOnly { get; set; }
    }
}
