/*
 * Wraps a single string, CPANEXEMPTDESC, as a serializable data contract.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PanExpmptCategorySC
    {
        [DataMember]
        public string CPANEXEMPTDESC { get; set; }
    }
}
