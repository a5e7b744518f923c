using System.Windows.Controls;
using TalteTra;
using LDClient;
using LDCommon;
using LDInterface;
using AppControls;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid.LookUp;
using System.Linq.Expressions;
using LDModel;
using DevExpress.Xpf.Grid;
using LDMain.LDAddonStartup.MyUserManual;
using Model;


namespace FenraTo.Master.ClientMaster.SplitDetailsModification
{
    public partial class cliUccDetails : BaseControl, IBaseControl
    {
        /// <summary>
        /// Editor references for the screen, grouped by tab in declaration order. They are
        /// internal, so other types in this assembly can read and change these controls directly.
        /// </summary>
        internal LayoutControl LayoutRoot;
        /// <summary>
        /// Shared CRUD control for the screen.
        /// </summary>
        internal Operations crud;
        internal FenraTo.CustomControl.MyPager myPager;
        internal TextEdit txtClientcode;
        internal MyButtonEdit navCrudOK;
        internal LayoutGroup lytBtns;
        internal TextEdit txtcode;
        internal TextEdit txtclname;
        internal TextEdit txtterminal;
        internal TextEdit txtpanno;
        internal ComboBoxEdit cboClientCat;
        internal MyTabControl tabControl;
        internal sdkTabItem TabSelection;
        internal LayoutControl lyoutCtrl1;
        /// <summary>
        /// Identity and address document numbers, places and dates. Most documents pair a number
        /// field with a place or issuer field and one or two DateEdit fields.
        /// </summary>
        internal TextEdit txtpassportno;
        internal TextEdit txtpassportplace;
        internal DateEdit dttxtpassport;
        internal DateEdit dttxtxp;
        internal TextEdit txtvoterid;
        internal TextEdit txtvoter;
        internal DateEdit dttxtvoter;
        internal TextEdit txtSociety;
        internal TextEdit txtsocietyname;
        internal DateEdit dttxtscobill;
        internal TextEdit txtLease;
        internal TextEdit txtleaseplace;
        internal DateEdit dttxtlease;
        internal TextEdit txtresi;
        internal TextEdit txtresiplace;
        internal DateEdit dttxtresi;
        internal TextEdit txtgasprovider;
        internal TextEdit txtgasbill;
        internal DateEdit dttxtgasbill;
        internal TextEdit txtdrvno;
        internal TextEdit txtdrivingplace;
        internal DateEdit dttxtdrv;
        internal DateEdit dttxtdrvxp;
        internal TextEdit txtrationno;
        internal TextEdit txtration;
        internal DateEdit dttxtration;
        internal TextEdit txtfname;
        internal TextEdit txtmname;
        internal TextEdit txtlname;
        internal TextEdit txtinsurance;
        internal TextEdit txtinspolicy;
        internal DateEdit dttxtinsdate;
        internal TextEdit txttelprovider;
        internal TextEdit txttelbill;
        internal DateEdit dttxttel;
        internal TextEdit txtelecprovider;
        internal TextEdit txtelecbill;
        internal DateEdit dttxtelec;
        internal TextEdit txtuccname;
        internal DateEdit dttxtuccagree;
        internal TextEdit txtuccperson;
        internal DateEdit dttxtuccdob;
        internal TextEdit txtregno;
        internal TextEdit txtregplace;
        internal DateEdit dttxtreg;
        internal TextEdit txtregauth;
        /// <summary>
        /// KRA details. Most editors are paired with the LayoutItem that labels them, so the item
        /// and the editor can be shown or hidden together.
        /// </summary>
        internal sdkTabItem tbiLDKRADet;
        internal LayoutGroup lyoutCtrl3;
        internal LayoutItem lblEntity;
        internal TextEdit txtEntity;
        internal LayoutItem lblbusinessdt;
        internal DateEdit dtpbusinessdt;
        internal LayoutItem lblAppNo;
        internal TextEdit txtpAppNo;
        internal LayoutItem lblAppDate;
        internal DateEdit dtpAppDate;
        internal LayoutItem lblEnclPanCy;
        internal ComboBoxEdit cbopPanCopyAttch;
        internal LayoutItem lblID;
        internal LookUpEdit cbopIDProof;
        internal LayoutItem lblPanExempted;
        internal ComboBoxEdit cbopPanExempted;
        internal LayoutItem lblPanCategory;
        internal LookUpEdit cbopPanExemptCategory;
        internal LayoutItem lblPCompanyStatus;
        internal LookUpEdit cbopCompanyStatus;
        internal LayoutItem lblmarital;
        internal ComboBoxEdit txtMarital;
        internal LayoutItem lblPOther;
        internal TextEdit txtpComOtherDetail;
        internal LayoutItem lblNationality;
        internal LookUpEdit cbopNationality;
        internal LayoutItem lblOther;
        internal LookUpEdit cbopOtherNationality;
        internal LayoutItem lblPISD;
        internal LookUpEdit cbopResiStatus;
        internal LayoutItem lblPResiProof;
        internal LookUpEdit cbopResiProof;
        internal LayoutItem lblMainAddressProof;
        internal LookUpEdit cbomainaddproof;
        internal LayoutItem lblmainaddproofdt;
        internal DateEdit dtpmainaddproofdt;
        internal LayoutItem lblmainproofid;
        internal TextEdit txtmainaddproofid;
        internal LayoutItem lblCorrAddressProof;
        internal LookUpEdit cboCorraddproof;
        internal LayoutItem lblcorraddproofdt;
        internal DateEdit dtpcorraddproofdt;
        internal LayoutItem lblcorrproofid;
        internal TextEdit txtcorraddproofid;
        internal ComboBoxEdit cbcFatherSpouse;
        internal ComboBoxEdit cbcPreFix;
        internal TextEdit txtFatherName;
        internal LayoutItem lblBankCommDate;
        internal DateEdit dtpbankDate;
        internal LayoutItem lblPDocumentSubmitted;
        internal ComboBoxEdit cbopDocumentSubmitted;
        internal LayoutItem lblOccupation;
        internal LookUpEdit cbopOccupation;
        internal LayoutItem lblOccupDet;
        internal TextEdit txtpOccuOther;
        internal LayoutItem lblincorplace;
        internal TextEdit txtincorplace;
        internal LayoutItem lblotherinform;
        internal TextEdit txtanyother;
        internal LayoutItem lblamlcategory;
        internal ComboBoxEdit cboamlcategory;
        internal LayoutItem lbluccservice;
        internal ComboBoxEdit cbouccrequired;
        internal LayoutItem lblcorpcin;
        internal TextEdit txtcorcin;
        internal LayoutItem lblcorflag;
        internal ComboBoxEdit cbocorflag;
        internal LayoutItem lblnameofpersonIPV;
        internal TextEdit txtPersonIPV;
        internal LayoutItem lblipvdesign;
        internal TextEdit txtDesigIpv;
        internal LayoutItem lblipvorg;
        internal TextEdit txtorgname;
        internal LayoutItem lblmastpanclientcd;
        internal TextEdit txtpanclientcode;
        internal LayoutItem lblpanrelation;
        internal MyLookUpEdit lePanRelation;
        internal LayoutItem lblnameasperpan;
        internal TextEdit txtnameasperpan;
        /// <summary>
        /// First-holder FATCA/CRS declaration. There are four numbered ID-proof, tax-residency and
        /// taxpayer-ID slots, and each slot uses its own three editors.
        /// </summary>
        internal sdkTabItem tbiLDFatca;
        internal LayoutControl LayoutRootFatca;
        internal ComboBoxEdit cbcDataSource;
        internal ComboBoxEdit cbcListedExch;
        internal ComboBoxEdit cbcFatcaCategory;
        internal ComboBoxEdit cbcAddressType;
        internal LookUpEdit cbcCountryBirth;
        internal TextEdit txtPlaceofBirth;
        internal LookUpEdit leIDProof1;
        internal LookUpEdit cbcTaxResi1;
        internal TextEdit txtTaxPayId1;
        internal LookUpEdit leIDProof2;
        internal LookUpEdit cbcTaxResi2;
        internal TextEdit txtTaxPayID2;
        internal LookUpEdit leIDProof3;
        internal LookUpEdit cbcTaxResi3;
        internal TextEdit txtTaxPayID3;
        internal LookUpEdit leIDProof4;
        internal LookUpEdit cbcTaxResi4;
        internal TextEdit txtTaxPayID4;
        internal LookUpEdit leSourceWealth;
        internal ComboBoxEdit cbcCorpService;
        internal LookUpEdit leTaxExmptCode;
        internal ComboBoxEdit cbcFIIFlag;
        internal ComboBoxEdit cbcGIINno;
        internal ComboBoxEdit cbcNatureBusiness;
        internal TextEdit ctxtForeignadd1;
        internal TextEdit ctxtForeignadd2;
        internal TextEdit ctxtForeignadd3;
        internal ComboBoxEdit cbcForeignCountry;
        /// <summary>
        /// The foreign state and city each have both a combo editor and a text editor in their own
        /// layout items, so either form can be shown for the same value.
        /// </summary>
        internal LayoutItem lytForeignStatecmb;
        internal ComboBoxEdit cbcForeignState;
        internal LayoutItem lytForeignStatetxt;
        internal TextEdit txtForeignState;
        internal LayoutItem lytForeignCitycmb;
        internal ComboBoxEdit cbcForeignCity;
        internal LayoutItem lytCitytxt;
        internal TextEdit txtForeignCity;
        internal TextEdit nForeignpincode;
        internal TextEdit nForeigntel1;
        internal TextEdit nForeignfaxno;
        internal TextEdit nForeignmobile;
        /// <summary>
        /// Per-holder birth and nationality fields carry the suffixes FH, SE, Th and Gur. The four
        /// tax-pay-reason lookups each pair with a free-text box of the same number.
        /// </summary>
        internal sdkTabItem tbiLDFatca1;
        internal LayoutControl LayoutRootFatca1;
        internal TextEdit txtCountryCodeFH;
        internal TextEdit txtCityofBirthFH;
        internal ComboBoxEdit cbcNationalityse;
        internal LookUpEdit cbcCountryBirthse;
        internal TextEdit txtCountryCodeSE;
        internal TextEdit txtCityofBirthSE;
        internal ComboBoxEdit cbcNationalityth;
        internal LookUpEdit cbcCountryBirthth;
        internal TextEdit txtCountryCodeTh;
        internal TextEdit txtCityofBirthTh;
        internal ComboBoxEdit cbcNationalityGur;
        internal LookUpEdit cbcCountryBirthGur;
        internal TextEdit txtCountryCodeGur;
        internal TextEdit txtCityofBirthGur;
        internal CheckEdit chkInUsResident;
        internal CheckEdit chkInPerResident;
        internal CheckEdit chkInUsCitizen;
        internal LookUpEdit leTaxPayReason1;
        internal TextEdit txtTaxPayReason1;
        internal LookUpEdit leTaxPayReason2;
        internal TextEdit txtTaxPayReason2;
        internal LookUpEdit leTaxPayReason3;
        internal TextEdit txtTaxPayReason3;
        internal LookUpEdit leTaxPayReason4;
        internal TextEdit txtTaxPayReason4;
        internal DateEdit dtcrsdeclartion;
        /// <summary>
        /// The second-holder tab repeats the first-holder FATCA set with an SH prefix. The GIIN
        /// here is a TextEdit, where the first-holder tab uses a ComboBoxEdit.
        /// </summary>
        internal sdkTabItem tbiSHLDFatca;
        internal LayoutControl LayoutRootShFatca;
        internal ComboBoxEdit cbcSHDataSource;
        internal ComboBoxEdit cbcSHListedExch;
        internal ComboBoxEdit cbcSHFatcaCategory;
        internal ComboBoxEdit cbcSHAddressType;
        internal TextEdit txtSHPlaceofBirth;
        internal ComboBoxEdit cbcSHNatureBusiness;
        internal LookUpEdit leSHIDProof1;
        internal LookUpEdit cbcSHTaxResi1;
        internal TextEdit txtSHTaxPayId1;
        internal LookUpEdit leSHIDProof2;
        internal LookUpEdit cbcSHTaxResi2;
        internal TextEdit txtSHTaxPayID2;
        internal LookUpEdit leSHIDProof3;
        internal LookUpEdit cbcSHTaxResi3;
        internal TextEdit txtSHTaxPayID3;
        internal LookUpEdit leSHIDProof4;
        internal LookUpEdit cbcSHTaxResi4;
        internal TextEdit txtSHTaxPayID4;
        internal LookUpEdit leSHSourceWealth;
        internal ComboBoxEdit cbcSHCorpService;
        internal LookUpEdit leSHTaxExmptCode;
        internal ComboBoxEdit cbcSHFIIFlag;
        internal TextEdit txtSHGIINno;
        internal CheckEdit chkSHUSResident;
        internal CheckEdit chkSHPerResident;
        internal CheckEdit chkSHUSCitizen;
        internal LookUpEdit leSHTaxPayReason1;
        internal TextEdit txtSHTaxPayReason1;
        internal LookUpEdit leSHTaxPayReason2;
        internal TextEdit txtSHTaxPayReason2;
        internal LookUpEdit leSHTaxPayReason3;
        internal TextEdit txtSHTaxPayReason3;
        internal LookUpEdit leSHTaxPayReason4;
        internal TextEdit txtSHTaxPayReason4;
        internal DateEdit dtcrsdeclarationSH;
        /// <summary>
        /// The third-holder tab repeats the same set with a TH prefix. Keep any field added to one
        /// holder tab consistent across the SH and TH tabs.
        /// </summary>
        internal sdkTabItem tbiTHLDFatca;
        internal LayoutControl LayoutRootThFatca;
        internal ComboBoxEdit cbcTHDataSource;
        internal ComboBoxEdit cbcTHListedExch;
        internal ComboBoxEdit cbcTHFatcaCategory;
        internal ComboBoxEdit cbcTHAddressType;
        internal TextEdit txtTHPlaceofBirth;
        internal ComboBoxEdit cbcTHNatureBusiness;
        internal LookUpEdit leTHIDProof1;
        internal LookUpEdit cbcTHTaxResi1;
        internal TextEdit txtTHTaxPayId1;
        internal LookUpEdit leTHIDProof2;
        internal LookUpEdit cbcTHTaxResi2;
        internal TextEdit txtTHTaxPayID2;
        internal LookUpEdit leTHIDProof3;
        internal LookUpEdit cbcTHTaxResi3;
        internal TextEdit txtTHTaxPayID3;
        internal LookUpEdit leTHIDProof4;
        internal LookUpEdit cbcTHTaxResi4;
        internal TextEdit txtTHTaxPayID4;
        internal LookUpEdit leTHSourceWealth;
        internal ComboBoxEdit cbcTHCorpService;
        internal LookUpEdit leTHTaxExmptCode;
        internal ComboBoxEdit cbcTHFIIFlag;
        internal TextEdit txtTHGIINno;
        internal CheckEdit chkTHUSResident;
        internal CheckEdit chkTHPerResident;
        internal CheckEdit chkTHUSCitizen;
        internal LookUpEdit leTHTaxPayReason1;
        internal TextEdit txtTHTaxPayReason1;
        internal LookUpEdit leTHTaxPayReason2;
        internal TextEdit txtTHTaxPayReason2;
        internal LookUpEdit leTHTaxPayReason3;
        internal TextEdit txtTHTaxPayReason3;
        internal LookUpEdit leTHTaxPayReason4;
        internal TextEdit txtTHTaxPayReason4;
        internal DateEdit dtcrsdeclarationTH;
        /// <summary>
        /// Entity-level FATCA fields for non-individual clients, kept on their own layout root.
        /// </summary>
        internal sdkTabItem tbiNonIndividualFatcah;
        internal LayoutControl LayoutRootNonIndividual;
        internal ComboBoxEdit cbcFatcaStatus;
        internal ComboBoxEdit cbcNonIndFIIFlag;
        internal ComboBoxEdit cbcNonIndFIICategory;
        internal ComboBoxEdit cbcNonIndEntityType;
        internal ComboBoxEdit cbcNonIndEntCategory;
        internal ComboBoxEdit cbcNonIndISICLocalCode;
        internal ComboBoxEdit cbcNonIndISICGlobalCode;
        internal LookUpEdit cbcCoutryofRegistration;
        internal TextEdit txtNonIndGIINNo;
        internal CheckEdit chkSubUSOwner;
        internal CheckEdit chkW8BEN;
        /// <summary>
        /// Central KYC details. Fields with no suffix belong to the account, while the FH and SH
        /// suffixes hold the matching first- and second-holder values.
        /// </summary>
        internal sdkTabItem tbiCentralKycDetail;
        internal LayoutControl LayoutRootCentralKycDetail;
        internal MyComboBoxEdit cbcAccountTypeFlag;
        internal MyLookUpEdit leAccountHolderType;
        internal MyComboBoxEdit cbcAccountType;
        internal TextEdit txtMothersMaidenName;
        internal MyLookUpEdit leCountryIncorp;
        internal MyLookUpEdit leCountryResidence;
        internal MyComboBoxEdit cbcCorAddressType;
        internal MyComboBoxEdit cbcPerAddressType;
        internal MyComboBoxEdit cbcIdentificationType;
        internal TextEdit txtIdentificationNumber;
        internal MyLookUpEdit leTinIssuingCountry;
        internal MyComboBoxEdit cbcRiskCategory;
        internal TextEdit txtKycVerificationBranch;
        internal TextEdit txtKycVerificationEmpCode;
        internal DateEdit dtdeclaration;
        internal TextEdit txtDeclarationPlace;
        internal MyLookUpEdit leResiStatusFH;
        internal MyLookUpEdit leOccupationFH;
        internal MyComboBoxEdit cbcAccountTypeFH;
        internal MyLookUpEdit leDocSubmissionFH;
        internal MyComboBoxEdit cbcFatherSpouseFH;
        internal MyComboBoxEdit cbcPreFixFH;
        internal TextEdit txtfathernameFH;
        internal TextEdit txtMothersMaidenNameFH;
        internal TextEdit txtpersonivpFH;
        internal TextEdit txtivppersondesigFH;
        internal TextEdit txtivporgnameFH;
        internal MyDateEdit dtIPVDateFH;
        internal TextEdit txtKycVerificationBranchFH;
        internal TextEdit txtKycVerificationEmpCodeFH;
        internal MyDateEdit dtdeclarationFH;
        internal TextEdit txtDeclarationPlaceFH;
        internal MyComboBoxEdit cbcCorAddressTypeFH;
        internal MyComboBoxEdit cbcPerAddressTypeFH;
        internal MyLookUpEdit leCorrAddressProofFH;
        internal MyLookUpEdit leAddressProofFH;
        internal TextEdit txtUidAadharFH;
        internal MyLookUpEdit leResiStatusSH;
        internal MyLookUpEdit leOccupationSH;
        internal MyComboBoxEdit cbcAccountTypeSH;
        internal MyLookUpEdit leDocSubmissionSH;
        internal MyComboBoxEdit cbcFatherSpouseSH;
        internal MyComboBoxEdit cbcPreFixSH;
        internal TextEdit txtfathernameSH;
        internal TextEdit txtMothersMaidenNameSH;
        internal TextEdit txtpersonivpSH;
        internal TextEdit txtivppersondesigSH;
        internal TextEdit txtivporgnameSH;
        internal MyDateEdit dtIPVDateSH;
        internal TextEdit txtKycVerificationBranchSH;
        internal TextEdit txtKycVerificationEmpCodeSH;
        internal MyDateEdit dtdeclarationSH;
        internal TextEdit txtDeclarationPlaceSH;
        internal MyComboBoxEdit cbcPerAddressTypeSH;
        internal MyComboBoxEdit cbcCorAddressTypeSH;
        internal MyLookUpEdit leCorrAddressProofSH;
        internal MyLookUpEdit leAddressProofSH;
        internal TextEdit txtUidAadharSH;

        /// <summary>
        /// Typed access to the first-holder FATCA layout's data context. The property stores
        /// nothing itself; the layout's DataContext is the only storage.
        /// </summary>
        public FatcaDetailsSC FatcaDetailsContext
        {
            // The getter is a direct cast, so it returns null while nothing has been assigned, and
            // throws InvalidCastException if any other object has been placed on
            // LayoutRootFatca.DataContext. Callers that read this before a record is loaded must
            // allow for null.
            get { return (FatcaDetailsSC)LayoutRootFatca.DataContext; }
            // Assigning here replaces the data context of the whole first-holder FATCA layout.
            // Through WPF data-context inheritance, every editor inside LayoutRootFatca rebinds to
            // the new object unless it sets its own DataContext, so edits made before the swap are
            // not carried over.
            set { LayoutRootFatca.DataContext = value; }
        }
        /// <summary>
        /// Typed access to the data context of the second first-holder FATCA layout, which holds
        /// the per-holder birth, nationality and tax-residency fields.
        /// </summary>
        public FatcaDetailsISC FatcaDetailsIContext
        {
            // Same cast rule as FatcaDetailsContext: null before assignment, and an exception if
            // LayoutRootFatca1 holds a type other than FatcaDetailsISC.
            get { return (FatcaDetailsISC)LayoutRootFatca1.DataContext; }
            // This layout is separate from LayoutRootFatca, so the two first-holder contexts can
            // be assigned independently. Setting one never touches the other.
            set { LayoutRootFatca1.DataContext = value; }
        }
        /// <summary>
        /// Typed access to the second-holder FATCA layout's data context.
        /// </summary>
        public SecondHolderFatcaDetailsSC SHFatcaDetailsContext
        {
            // Returns null until assigned, and throws if LayoutRootShFatca carries anything but a
            // SecondHolderFatcaDetailsSC.
            get { return (SecondHolderFatcaDetailsSC)LayoutRootShFatca.DataContext; }
            // Replacing the context rebinds every editor on the second-holder FATCA tab at once.
            set { LayoutRootShFatca.DataContext = value; }
        }

        /// <summary>
        /// Typed access to the third-holder FATCA layout's data context.
        /// </summary>
        public ThirdHolderFatcaDetailsSC THFatcaDetailsContext
        {
            // Returns null until assigned, and throws if LayoutRootThFatca carries anything but a
            // ThirdHolderFatcaDetailsSC.
            get { return (ThirdHolderFatcaDetailsSC)LayoutRootThFatca.DataContext; }
            // Replacing the context rebinds every editor on the third-holder FATCA tab at once.
            // The four holder contexts live on four different layout roots, so assigning one
            // leaves the other three unchanged.
            set { LayoutRootThFatca.DataContext = value; }
        }

    }
}
