/*
 * Serializable client row of code, name and branch code plus four Csubrok and Subrok strings, all
 * null when omitted.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientDetailSC
    {
        [DataMember]
        public string Clientcode { get; set; }

        [DataMember]
        public string Clientname { get; set; }

        [DataMember]
        public string Branchcode { get; set; }

        [DataMember]
        public string Csubrok11 { get; set; }

        [DataMember]
        public string Csubrok12 { get; set; }

        /// <summary>
        /// IsReadOnly is a string here, unlike the bool of the same name on ClientAccessPasswordSC,
        /// so it holds free text and arrives null, not false, when omitted.
        /// </summary>
        [DataMember]
        public string IsReadOnly { get; set; }

        [DataMember]
        public string Subrok13 { get; set; }

        [DataMember]
        public string Subrok14 { get; set; }
    }
}
