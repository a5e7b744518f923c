/*
 * Wraps a single string code, COLDNEWBROKCODE, as a data contract.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class OnlyCode
    {
        [DataMember]
        public string COLDNEWBROKCODE { get; set; }
    }
}
