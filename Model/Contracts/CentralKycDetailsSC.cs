/*
 * Holds a flat set of serializable codes, names and dates as auto-properties, with no logic,
 * defaults or validation. Many members come in FH and SH variants, some also with an unsuffixed
 * form. Each variant is an independent property, so setting one never fills the others. Strings
 * left unset serialize as null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CentralKycDetailsSC
    {
        /// <summary>
        /// IsReadOnly is only carried as data. Nothing in this class reads it, so every setter
        /// stays writable whatever its value.
        /// </summary>
        [DataMember]
        public bool IsReadOnly { get; set; }

        [DataMember]
        public string CCoraddressproofcodeFH { get; set; }

        [DataMember]
        public string CCoraddressproofcodeSH { get; set; }

        [DataMember]
        public string CaddressproofcodeFH { get; set; }

        [DataMember]
        public string CaddressproofcodeSH { get; set; }

        [DataMember]
        public string CdocsubmissioncodeFH { get; set; }

        [DataMember]
        public string CdocsubmissioncodeSH { get; set; }

        [DataMember]
        public string CoccupationcodeFH { get; set; }

        [DataMember]
        public string CoccupationcodeSH { get; set; }

        [DataMember]
        public string CresdstatuscodeFH { get; set; }

        [DataMember]
        public string CresdstatuscodeSH { get; set; }

        /// <summary>
        /// CAccountTypeCode ends in Code, while its FH and SH variants end in code. Serialized
        /// names are case-sensitive, so each casing is a distinct wire name.
        /// </summary>
        [DataMember]
        public string CAccountTypeCode { get; set; }

        [DataMember]
        public string CAccountTypecodeFH { get; set; }

        [DataMember]
        public string CAccountTypecodeSH { get; set; }

        [DataMember]
        public string CActHolderTypeCode { get; set; }

        [DataMember]
        public string CActHolderTypeFlagCode { get; set; }

        [DataMember]
        public string CFatherSpousecodeFH { get; set; }

        [DataMember]
        public string CFatherSpousecodeSH { get; set; }

        [DataMember]
        public string CPreFixFH { get; set; }

        [DataMember]
        public string CPreFixSH { get; set; }

        [DataMember]
        public string cCorAddressTypeCode { get; set; }

        [DataMember]
        public string cCorAddressTypecodeFH { get; set; }

        [DataMember]
        public string cCorAddressTypecodeSH { get; set; }

        [DataMember]
        public string cCountryofIncorpCode { get; set; }

        [DataMember]
        public string cCountryofResiCode { get; set; }

        [DataMember]
        public string cIdentificationTypeCode { get; set; }

        [DataMember]
        public string cPerAddressTypeCode { get; set; }

        [DataMember]
        public string cPerAddressTypecodeFH { get; set; }

        [DataMember]
        public string cPerAddressTypecodeSH { get; set; }

        [DataMember]
        public string cRiskCategoryCode { get; set; }

        [DataMember]
        public string cTinIssuingCountryCode { get; set; }

        /// <summary>
        /// UidaadharFH and UidaadharSH are strings, so leading zeros and formatting survive
        /// serialization.
        /// </summary>
        [DataMember]
        public string UidaadharFH { get; set; }

        [DataMember]
        public string UidaadharSH { get; set; }

        /// <summary>
        /// dtdeclaration is a DateTime, so unset it holds DateTime.MinValue. Its FH and SH
        /// counterparts further down are strings, so their format is whatever the caller writes.
        /// </summary>
        [DataMember]
        public DateTime dtdeclaration { get; set; }

        [DataMember]
        public string CfatherhusbandnameFH { get; set; }

        [DataMember]
        public string CfatherhusbandnameSH { get; set; }

        [DataMember]
        public string IvporgnameFH { get; set; }

        [DataMember]
        public string IvporgnameSH { get; set; }

        [DataMember]
        public string IvppersondesigFH { get; set; }

        [DataMember]
        public string IvppersondesigSH { get; set; }

        [DataMember]
        public string PersonivpFH { get; set; }

        [DataMember]
        public string PersonivpSH { get; set; }

        [DataMember]
        public string cDeclarationPlace { get; set; }

        [DataMember]
        public string cDeclarationPlaceFH { get; set; }

        [DataMember]
        public string cDeclarationPlaceSH { get; set; }

        [DataMember]
        public string cIdentificationNumber { get; set; }

        [DataMember]
        public string cKycVerificationBranch { get; set; }

        [DataMember]
        public string cKycVerificationBranchFH { get; set; }

        [DataMember]
        public string cKycVerificationBranchSH { get; set; }

        [DataMember]
        public string cKycVerificationEmpCode { get; set; }

        [DataMember]
        public string cKycVerificationEmpCodeFH { get; set; }

        [DataMember]
        public string cKycVerificationEmpCodeSH { get; set; }

        [DataMember]
        public string cMothersMaidenName { get; set; }

        [DataMember]
        public string cMothersMaidenNameFH { get; set; }

        [DataMember]
        public string cMothersMaidenNameSH { get; set; }

        /// <summary>
        /// The IPV dates exist only as FH and SH strings, with no unsuffixed DateTime form; they
        /// are not parsed here.
        /// </summary>
        [DataMember]
        public string dtIpvDateFH { get; set; }

        [DataMember]
        public string dtIpvDateSH { get; set; }

        [DataMember]
        public string dtdeclarationFH { get; set; }

        [DataMember]
        public string dtdeclarationSH { get; set; }
    }
}
