/*
 * Carries a row state string and an integer error value, which is 0 when omitted.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class Reversepayment
    {
        [DataMember]
        public string RowState { get; set; }

        [DataMember]
        public int nError { get; set; }
    }
}
