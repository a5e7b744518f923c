/*
 * Serializable holder for one string, TABLENAME, with no other state.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ExchFutObligation
    {
        [DataMember]
        public string TABLENAME { get; set; }
    }
}
