/*
 * A serializable pair of a code string and a name string, with no other state.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BankrecolookupSC
    {
        [DataMember]
        public string CBANKCode { get; set; }

        [DataMember]
        public string CBANKNAME { get; set; }
    }
}
