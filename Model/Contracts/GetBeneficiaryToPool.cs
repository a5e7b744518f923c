/*
 * Gathers selection criteria, depository details, slip and book numbering and address lines for
 * one request as a data contract; every member is an independent auto-property serialized under
 * its exact name, so members differing only by a prefix or by case count as distinct.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetBeneficiaryToPool
    {
        [DataMember]
        public string Criteria { get; set; }

        [DataMember]
        public string CDepository { get; set; }

        [DataMember]
        public string NReasonCode { get; set; }

        /// <summary>
        /// _CBOOKTYPECODE and CBOOKTYPECODE are two separate members; the underscore is part of the
        /// serialized name, and setting one does not set the other.
        /// </summary>
        [DataMember]
        public string _CBOOKTYPECODE { get; set; }

        [DataMember]
        public string DPCode { get; set; }

        [DataMember]
        public string cSelectionCriteriaFinal { get; set; }

        [DataMember]
        public string DepositoryName { get; set; }

        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string CBOOKTYPECODE { get; set; }

        [DataMember]
        public int UsedPages { get; set; }

        [DataMember]
        public string cCertSub { get; set; }

        [DataMember]
        public string cClientCategory { get; set; }

        [DataMember]
        public string cDpDesc { get; set; }

        [DataMember]
        public string cReason { get; set; }

        [DataMember]
        public string cSendOutputto { get; set; }

        [DataMember]
        public string cTransferTo { get; set; }

        /// <summary>
        /// lnDpCode, DPCode and CDPCODE are three distinct strings, and the serializer matches
        /// names case-sensitively, so incoming data must use the exact spelling of each.
        /// </summary>
        [DataMember]
        public string lnDpCode { get; set; }

        [DataMember]
        public string CDSLBOOK { get; set; }

        [DataMember]
        public string DateSetting { get; set; }

        [DataMember]
        public string EXCHCODE { get; set; }

        [DataMember]
        public int NSTKPICKUP { get; set; }

        /// <summary>
        /// StartSlipNumber and EndSlipNumber are plain ints with no range check, so an end below
        /// the start is stored as given.
        /// </summary>
        [DataMember]
        public int StartSlipNumber { get; set; }

        [DataMember]
        public string cTransferReason { get; set; }

        [DataMember]
        public string Address1 { get; set; }

        [DataMember]
        public string Address2 { get; set; }

        [DataMember]
        public string Address3 { get; set; }

        [DataMember]
        public int BookNumber { get; set; }

        [DataMember]
        public string CITY { get; set; }

        /// <summary>
        /// DisableCtrl and NSelect are bools and default to false when absent from the data.
        /// </summary>
        [DataMember]
        public bool DisableCtrl { get; set; }

        [DataMember]
        public int EndSlipNumber { get; set; }

        [DataMember]
        public int MaxEntries { get; set; }

        [DataMember]
        public int NPICKUPQTY { get; set; }

        [DataMember]
        public string PINCODE { get; set; }

        [DataMember]
        public string STATE { get; set; }

        [DataMember]
        public int StartSerial { get; set; }

        [DataMember]
        public string CDPCODE { get; set; }

        [DataMember]
        public string CDPID { get; set; }

        [DataMember]
        public string CPREFIX { get; set; }
    }
}
