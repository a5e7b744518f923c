/*
 * Holds six strings, a bool NSelect and an int NNBFCFIRM, each an opt-in auto-property serialized
 * under its own name.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetFirmMaster
    {
        [DataMember]
        public string CUSERFIRMCODE { get; set; }

        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string CFIRMNAME { get; set; }

        [DataMember]
        public string cFirmnumber { get; set; }

        [DataMember]
        public string NCOMMODITY { get; set; }

        [DataMember]
        public string Firm_Code { get; set; }

        /// <summary>
        /// NNBFCFIRM is int, so an absent value reads as zero, the same as an explicit zero.
        /// </summary>
        [DataMember]
        public int NNBFCFIRM { get; set; }

        [DataMember]
        public string CSHORTNAME { get; set; }
    }
}
