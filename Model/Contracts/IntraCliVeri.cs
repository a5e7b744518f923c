/*
 * Serializable row with a selection flag, status and approval strings, processing details, a
 * client code and a requested amount held as a double that defaults to 0.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class IntraCliVeri
    {
        /// <summary>
        /// False unless it is set or sent.
        /// </summary>
        [DataMember]
        public bool NSELECT { get; set; }

        [DataMember]
        public string cProcessedApprovedBy { get; set; }

        [DataMember]
        public string APPROVEDREJECTED { get; set; }

        [DataMember]
        public string CSTATUS { get; set; }

        [DataMember]
        public string cProcessedAcceptedMode { get; set; }

        [DataMember]
        public string cProcessedFirmBank { get; set; }

        [DataMember]
        public string cProcessedVoucherNo { get; set; }

        [DataMember]
        public string CLIENTCODE { get; set; }

        [DataMember]
        public double NAMOUNTREQ { get; set; }
    }
}
