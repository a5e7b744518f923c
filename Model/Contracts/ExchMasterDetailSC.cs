/*
 * Serializable contract holding a single string, Exchcode, and nothing else.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ExchMasterDetailSC
    {
        [DataMember]
        public string Exchcode { get; set; }
    }
}
