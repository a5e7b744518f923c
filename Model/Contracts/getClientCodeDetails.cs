/*
 * Pairs a client code with CTERMCODE and a row number NNROWNO that is kept as a string.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getClientCodeDetails
    {
        [DataMember]
        public string CTERMCODE { get; set; }

        [DataMember]
        public string NNROWNO { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }
    }
}
