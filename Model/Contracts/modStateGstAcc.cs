/*
 * Serializable record of seven string auto-properties and one int, nAccType. nAccType sits
 * alongside the string cAccType as a separate member, and nothing here keeps the two in agreement.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modStateGstAcc
    {
        [DataMember]
        public string CCOMMODITYITEM { get; set; }

        [DataMember]
        public string CEXCHANGECODE { get; set; }

        [DataMember]
        public string cAccCode { get; set; }

        [DataMember]
        public string cAccType { get; set; }

        [DataMember]
        public string cUserAction { get; set; }

        [DataMember]
        public string cState { get; set; }

        [DataMember]
        public int nAccType { get; set; }

        [DataMember]
        public string tcOptionName { get; set; }
    }
}
