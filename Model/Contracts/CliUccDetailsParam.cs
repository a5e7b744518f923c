using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CliUccDetailsParam
    {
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
        public string CCoraddressproofcodeFH { get; set; }

        [DataMember]
        public string CCoraddressproofcodeSH { get; set; }

        [DataMember]
        public string CFatherSpouseCode { get; set; }

        [DataMember]
        public string CFatherSpousecodeFH { get; set; }

        [DataMember]
        public string CFatherSpousecodeSH { get; set; }

        [DataMember]
        public string CPreFixFH { get; set; }

        [DataMember]
        public string CPreFixSH { get; set; }

        [DataMember]
        public string CPrefix { get; set; }

        [DataMember]
        public string CaddressproofcodeFH { get; set; }

        [DataMember]
        public string CaddressproofcodeSH { get; set; }

        [DataMember]
        public string CdocsubmissioncodeFH { get; set; }

        [DataMember]
        public string CdocsubmissioncodeSH { get; set; }

        [DataMember]
        public string CfatherhusbandnameFH { get; set; }

        [DataMember]
        public string CfatherhusbandnameSH { get; set; }

        [DataMember]
        public string Cnationalitycodegur { get; set; }

        [DataMember]
        public string Cnationalitycodese { get; set; }

        [DataMember]
        public string Cnationalitycodeth { get; set; }

        [DataMember]
        public string Cnationalitydescgur { get; set; }

        [DataMember]
        public string Cnationalitydescse { get; set; }

        [DataMember]
        public string Cnationalitydescth { get; set; }

        [DataMember]
        public string CoccupationcodeFH { get; set; }

        [DataMember]
        public string CoccupationcodeSH { get; set; }

        [DataMember]
        public string CresdstatuscodeFH { get; set; }

        [DataMember]
        public string CresdstatuscodeSH { get; set; }

        [DataMember]
        public string ForeignAdd1 { get; set; }

        [DataMember]
        public string ForeignAdd2 { get; set; }

        [DataMember]
        public string ForeignAdd3 { get; set; }

        [DataMember]
        public string ForeignCity { get; set; }

        [DataMember]
        public string ForeignCountry { get; set; }

        [DataMember]
        public string ForeignFaxno { get; set; }

        [DataMember]
        public string ForeignMobileno { get; set; }

        [DataMember]
        public string ForeignPincode { get; set; }

        [DataMember]
        public string ForeignState { get; set; }

        [DataMember]
        public string ForeignTelphone { get; set; }

        [DataMember]
        public string InPerResident { get; set; }

        [DataMember]
        public string InSHPerResident { get; set; }

        [DataMember]
        public string InSHUSCitizen { get; set; }

        [DataMember]
        public string InSHUSResident { get; set; }

        [DataMember]
        public string InTHPerResident { get; set; }

        [DataMember]
        public string InTHUSCitizen { get; set; }

        [DataMember]
        public string InTHUSResident { get; set; }

        [DataMember]
        public string InUSCitizen { get; set; }

        [DataMember]
        public string InUSResident { get; set; }

        [DataMember]
        public string IvporgnameFH { get; set; }

        [DataMember]
        public string IvporgnameSH { get; set; }

        [DataMember]
        public string IvppersondesigFH { get; set; }

        [DataMember]
        public string IvppersondesigSH { get; set; }

        [DataMember]
        public string Orgpersonipv { get; set; }

        [DataMember]
        public string PersonivpFH { get; set; }

        [DataMember]
        public string PersonivpSH { get; set; }

        [DataMember]
        public string SubUSOwnerPassive { get; set; }

        [DataMember]
        public string TaxPayReason1 { get; set; }

        [DataMember]
        public string TaxPayReason1Desc { get; set; }

        [DataMember]
        public string TaxPayReason1SH { get; set; }

        [DataMember]
        public string TaxPayReason1SHDesc { get; set; }

        [DataMember]
        public string TaxPayReason1TH { get; set; }

        [DataMember]
        public string TaxPayReason1THDesc { get; set; }

        [DataMember]
        public string TaxPayReason2 { get; set; }

        [DataMember]
        public string TaxPayReason2Desc { get; set; }

        [DataMember]
        public string TaxPayReason2SH { get; set; }

        [DataMember]
        public string TaxPayReason2SHDesc { get; set; }

        [DataMember]
        public string TaxPayReason2TH { get; set; }

        [DataMember]
        public string TaxPayReason2THDesc { get; set; }

        [DataMember]
        public string TaxPayReason3 { get; set; }

        [DataMember]
        public string TaxPayReason3Desc { get; set; }

        [DataMember]
        public string TaxPayReason3SH { get; set; }

        [DataMember]
        public string TaxPayReason3SHDesc { get; set; }

        [DataMember]
        public string TaxPayReason3TH { get; set; }

        [DataMember]
        public string TaxPayReason3THDesc { get; set; }

        [DataMember]
        public string TaxPayReason4 { get; set; }

        [DataMember]
        public string TaxPayReason4Desc { get; set; }

        [DataMember]
        public string TaxPayReason4SH { get; set; }

        [DataMember]
        public string TaxPayReason4SHDesc { get; set; }

        [DataMember]
        public string TaxPayReason4TH { get; set; }

        [DataMember]
        public string TaxPayReason4THDesc { get; set; }

        [DataMember]
        public string UidaadharFH { get; set; }

        [DataMember]
        public string UidaadharSH { get; set; }

        [DataMember]
        public string W8BenE { get; set; }

        [DataMember]
        public string cCityofbirthfh { get; set; }

        [DataMember]
        public string cCityofbirthgur { get; set; }

        [DataMember]
        public string cCityofbirthse { get; set; }

        [DataMember]
        public string cCityofbirthth { get; set; }

        [DataMember]
        public string cCorAddressTypeCode { get; set; }

        [DataMember]
        public string cCorAddressTypecodeFH { get; set; }

        [DataMember]
        public string cCorAddressTypecodeSH { get; set; }

        [DataMember]
        public string cCountryCodefh { get; set; }

        [DataMember]
        public string cCountryCodegur { get; set; }

        [DataMember]
        public string cCountryCodese { get; set; }

        [DataMember]
        public string cCountryCodeth { get; set; }

        [DataMember]
        public string cCountryofIncorpCode { get; set; }

        [DataMember]
        public string cCountryofResiCode { get; set; }

        [DataMember]
        public string cCountryofbirthgur { get; set; }

        [DataMember]
        public string cCountryofbirthse { get; set; }

        [DataMember]
        public string cCountryofbirthth { get; set; }

        [DataMember]
        public string cCoutryofRegistration { get; set; }

        [DataMember]
        public string cDeclarationPlace { get; set; }

        [DataMember]
        public string cDeclarationPlaceFH { get; set; }

        [DataMember]
        public string cDeclarationPlaceSH { get; set; }

        [DataMember]
        public string cFatcaStatus { get; set; }

        [DataMember]
        public string cIdentificationNumber { get; set; }

        [DataMember]
        public string cIdentificationTypeCode { get; set; }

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

        [DataMember]
        public string cNonIndEntityCat { get; set; }

        [DataMember]
        public string cNonIndEntityType { get; set; }

        [DataMember]
        public string cNonIndFFIflag { get; set; }

        [DataMember]
        public string cNonIndFIICategory { get; set; }

        [DataMember]
        public string cNonIndGIINNo { get; set; }

        [DataMember]
        public string cNonIndGlobalISICCode { get; set; }

        [DataMember]
        public string cNonIndLocalISICCode { get; set; }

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

        [DataMember]
        public string dtIpvDateFH { get; set; }

        [DataMember]
        public string dtIpvDateSH { get; set; }

        [DataMember]
        public string dtSHcrsdeclaration { get; set; }

        [DataMember]
        public string dtTHcrsdeclaration { get; set; }

        [DataMember]
        public string dtcrsdeclaration { get; set; }

        [DataMember]
        public string dtdeclaration { get; set; }

        [DataMember]
        public string dtdeclarationFH { get; set; }

        [DataMember]
        public string dtdeclarationSH { get; set; }

        [DataMember]
        public string icAddressTypeCode { get; set; }

        [DataMember]
        public string icAddressproof { get; set; }

        [DataMember]
        public string icAddressproofdate { get; set; }

        [DataMember]
        public string icAddressproofrefcode { get; set; }

        [DataMember]
        public string icAmlcategory { get; set; }

        [DataMember]
        public string icAnyotherinformation { get; set; }

        [DataMember]
        public string icApplicationdate { get; set; }

        [DataMember]
        public string icApplicationnumber { get; set; }

        [DataMember]
        public string icBankstatementdate { get; set; }

        [DataMember]
        public string icBusinessdate { get; set; }

        [DataMember]
        public string icCompanycode { get; set; }

        [DataMember]
        public string icCompanyothers { get; set; }

        [DataMember]
        public string icCorpService { get; set; }

        [DataMember]
        public string icCorporatecin { get; set; }

        [DataMember]
        public string icCorporatehascinflag { get; set; }

        [DataMember]
        public string icCorrAddressproof { get; set; }

        [DataMember]
        public string icCorrAddressproofdate { get; set; }

        [DataMember]
        public string icCorrAddressproofrefcode { get; set; }

        [DataMember]
        public string icCountryBirth { get; set; }

        [DataMember]
        public string icDataSource { get; set; }

        [DataMember]
        public string icDesignofpersondoingipv { get; set; }

        [DataMember]
        public string icDocsubmissioncode { get; set; }

        [DataMember]
        public string icEntitycode { get; set; }

        [DataMember]
        public string icExchList { get; set; }

        [DataMember]
        public string icFatcaCategory { get; set; }

        [DataMember]
        public string icFatherhusbandname { get; set; }

        [DataMember]
        public string icGIIFlag { get; set; }

        [DataMember]
        public string icGIINo { get; set; }

        [DataMember]
        public string icIdType1 { get; set; }

        [DataMember]
        public string icIdType2 { get; set; }

        [DataMember]
        public string icIdType3 { get; set; }

        [DataMember]
        public string icIdType4 { get; set; }

        [DataMember]
        public string icMaritalstatus { get; set; }

        [DataMember]
        public string icMasterPancode { get; set; }

        [DataMember]
        public string icMasterpanrelationship { get; set; }

        [DataMember]
        public string icNRIproofcode { get; set; }

        [DataMember]
        public string icNameofpersondoingipv { get; set; }

        [DataMember]
        public string icNationalitycode { get; set; }

        [DataMember]
        public string icNatureBusines { get; set; }

        [DataMember]
        public string icOccupationcode { get; set; }

        [DataMember]
        public string icOthercountrycode { get; set; }

        [DataMember]
        public string icOtheroccupation { get; set; }

        [DataMember]
        public string icPanExemptidProof { get; set; }

        [DataMember]
        public string icPancopyenclosed { get; set; }

        [DataMember]
        public string icPanexemptcode { get; set; }

        [DataMember]
        public string icPanexempted { get; set; }

        [DataMember]
        public string icPayIDNo1 { get; set; }

        [DataMember]
        public string icPayIDNo2 { get; set; }

        [DataMember]
        public string icPayIDNo3 { get; set; }

        [DataMember]
        public string icPayIDNo4 { get; set; }

        [DataMember]
        public string icPlaceofBirth { get; set; }

        [DataMember]
        public string icPlaceofincorporation { get; set; }

        [DataMember]
        public string icResidentstatuscode { get; set; }

        [DataMember]
        public string icSHAddressTypeCode { get; set; }

        [DataMember]
        public string icSHCorpService { get; set; }

        [DataMember]
        public string icSHDataSource { get; set; }

        [DataMember]
        public string icSHExchList { get; set; }

        [DataMember]
        public string icSHFatcaCategory { get; set; }

        [DataMember]
        public string icSHGIIFlag { get; set; }

        [DataMember]
        public string icSHGIINo { get; set; }

        [DataMember]
        public string icSHIdType1 { get; set; }

        [DataMember]
        public string icSHIdType2 { get; set; }

        [DataMember]
        public string icSHIdType3 { get; set; }

        [DataMember]
        public string icSHIdType4 { get; set; }

        [DataMember]
        public string icSHNatureBusines { get; set; }

        [DataMember]
        public string icSHPayIDNo1 { get; set; }

        [DataMember]
        public string icSHPayIDNo2 { get; set; }

        [DataMember]
        public string icSHPayIDNo3 { get; set; }

        [DataMember]
        public string icSHPayIDNo4 { get; set; }

        [DataMember]
        public string icSHPlaceofBirth { get; set; }

        [DataMember]
        public string icSHSourceWealth { get; set; }

        [DataMember]
        public string icSHTaxExempCode { get; set; }

        [DataMember]
        public string icSHTaxResi1 { get; set; }

        [DataMember]
        public string icSHTaxResi2 { get; set; }

        [DataMember]
        public string icSHTaxResi3 { get; set; }

        [DataMember]
        public string icSHTaxResi4 { get; set; }

        [DataMember]
        public string icSourceWealth { get; set; }

        [DataMember]
        public string icTHAddressTypeCode { get; set; }

        [DataMember]
        public string icTHCorpService { get; set; }

        [DataMember]
        public string icTHDataSource { get; set; }

        [DataMember]
        public string icTHExchList { get; set; }

        [DataMember]
        public string icTHFatcaCategory { get; set; }

        [DataMember]
        public string icTHGIIFlag { get; set; }

        [DataMember]
        public string icTHGIINo { get; set; }

        [DataMember]
        public string icTHIdType1 { get; set; }

        [DataMember]
        public string icTHIdType2 { get; set; }

        [DataMember]
        public string icTHIdType3 { get; set; }

        [DataMember]
        public string icTHIdType4 { get; set; }

        [DataMember]
        public string icTHNatureBusines { get; set; }

        [DataMember]
        public string icTHPayIDNo1 { get; set; }

        [DataMember]
        public string icTHPayIDNo2 { get; set; }

        [DataMember]
        public string icTHPayIDNo3 { get; set; }

        [DataMember]
        public string icTHPayIDNo4 { get; set; }

        [DataMember]
        public string icTHPlaceofBirth { get; set; }

        [DataMember]
        public string icTHSourceWealth { get; set; }

        [DataMember]
        public string icTHTaxExempCode { get; set; }

        [DataMember]
        public string icTHTaxResi1 { get; set; }

        [DataMember]
        public string icTHTaxResi2 { get; set; }

        [DataMember]
        public string icTHTaxResi3 { get; set; }

        [DataMember]
        public string icTHTaxResi4 { get; set; }

        [DataMember]
        public string icTaxExempCode { get; set; }

        [DataMember]
        public string icTaxResi1 { get; set; }

        [DataMember]
        public string icTaxResi2 { get; set; }

        [DataMember]
        public string icTaxResi3 { get; set; }

        [DataMember]
        public string icTaxResi4 { get; set; }

        [DataMember]
        public string icUCCservicerequired { get; set; }

        [DataMember]
        public string icclientcode { get; set; }

        [DataMember]
        public string icclientname { get; set; }

        [DataMember]
        public string iccterminal { get; set; }

        [DataMember]
        public string icdocipvcode { get; set; }

        [DataMember]
        public string icdocipvdate { get; set; }

        [DataMember]
        public string icelecbill { get; set; }

        [DataMember]
        public string icelecbilldt { get; set; }

        [DataMember]
        public string icelecprovider { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icfname { get; set; }

        [DataMember]
        public string icgasbill { get; set; }

        [DataMember]
        public string icgasbilldt { get; set; }

        [DataMember]
        public string icgasprovider { get; set; }

        [DataMember]
        public string icinscname { get; set; }

        [DataMember]
        public string icinspolicy { get; set; }

        [DataMember]
        public string icinspolicydt { get; set; }

        [DataMember]
        public string icleasedate { get; set; }

        [DataMember]
        public string icleaseno { get; set; }

        [DataMember]
        public string icleaseplace { get; set; }

        [DataMember]
        public string iclicensedt { get; set; }

        [DataMember]
        public string iclicenseexpdt { get; set; }

        [DataMember]
        public string iclicenseno { get; set; }

        [DataMember]
        public string iclicenseplace { get; set; }

        [DataMember]
        public string iclname { get; set; }

        [DataMember]
        public string icmname { get; set; }

        [DataMember]
        public string icnameasperpan { get; set; }

        [DataMember]
        public string icpancardno { get; set; }

        [DataMember]
        public string icpassportdt { get; set; }

        [DataMember]
        public string icpassportexpdt { get; set; }

        [DataMember]
        public string icpassportno { get; set; }

        [DataMember]
        public string icpassportplace { get; set; }

        [DataMember]
        public string icrationcardno { get; set; }

        [DataMember]
        public string icrationdt { get; set; }

        [DataMember]
        public string icrationplace { get; set; }

        [DataMember]
        public string icregauth { get; set; }

        [DataMember]
        public string icregdt { get; set; }

        [DataMember]
        public string icregno { get; set; }

        [DataMember]
        public string icregplace { get; set; }

        [DataMember]
        public string icresiagdt { get; set; }

        [DataMember]
        public string icresiagplace { get; set; }

        [DataMember]
        public string icresiagreement { get; set; }

        [DataMember]
        public string icsocbilldt { get; set; }

        [DataMember]
        public string icsocbillmaint { get; set; }

        [DataMember]
        public string icsocname { get; set; }

        [DataMember]
        public string ictelbill { get; set; }

        [DataMember]
        public string ictelbilldt { get; set; }

        [DataMember]
        public string ictelprovider { get; set; }

        [DataMember]
        public string icucccategory { get; set; }

        [DataMember]
        public string icuccclientname { get; set; }

        [DataMember]
        public string icucccontactperson { get; set; }

        [DataMember]
        public string icuccdtagreement { get; set; }

        [DataMember]
        public string icuccdtdob { get; set; }

        [DataMember]
        public string icuseraction { get; set; }

        [DataMember]
        public string icvoterdt { get; set; }

        [DataMember]
        public string icvoterid { get; set; }

        [DataMember]
        public string icvoterplace { get; set; }
    }
}
