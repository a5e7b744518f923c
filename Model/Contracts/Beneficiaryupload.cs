/*
 * Declares a serializable record of one upload row with twelve string members: scrip, client, book
 * type, depository, exchange and ISIN identifiers, plus remark, restriction and temp-table text.
 * Each member is a [DataMember], so all of them are serialized by name, and any that are unset
 * stay null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class Beneficiaryupload
    {
        [DataMember]
        public string cScripcode { get; set; }

        [DataMember]
        public string cScripname { get; set; }

        [DataMember]
        public string cClientname { get; set; }

        [DataMember]
        public string cBookType { get; set; }

        [DataMember]
        public string cClientcode { get; set; }

        [DataMember]
        public string cDPCode { get; set; }

        [DataMember]
        public string cDpid { get; set; }

        [DataMember]
        public string cExchange { get; set; }

        [DataMember]
        public string cISIN { get; set; }

        [DataMember]
        public string cRemark { get; set; }

        [DataMember]
        public string cRestrict { get; set; }

        [DataMember]
        public string cTempTable { get; set; }
    }
}
