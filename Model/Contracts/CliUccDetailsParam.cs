/*
 * Carries a large flat set of client detail values as a serializable data contract, with no logic
 * beyond storage. Every value is a string or a DateTime held in a private m_ field. Each public
 * property returns its field directly and writes through the inherited SetValue, passing the field
 * by reference and its own name as a string literal. Many members form parallel families that
 * differ only by suffixes such as FH and SH, SH and TH, or gur, se, th and fh, or by numbered
 * slots 1 to 4. No code links the members of a family, so keeping them consistent is left to
 * callers.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// Because no Name or Namespace is set, the contract name is the class name and its namespace
    /// comes from the CLR namespace Model, so renaming either changes what both ends of an exchange
    /// must agree on. Only members marked DataMember are serialized, and the private m_ fields
    /// carry no attribute, so all data moves through the properties. ModelBase is given this class
    /// itself as its type argument.
    /// </summary>
    [DataContract]
    public class CliUccDetailsParam : ModelBase<CliUccDetailsParam>
    {
        /// <summary>
        /// This is the only storage behind CAccountTypeCode. The class has no constructor and no
        /// field initializers, so every string field starts as null and every DateTime field starts
        /// as DateTime.MinValue until a setter runs.
        /// </summary>
        private string m_CAccountTypeCode;

        /// <summary>
        /// A bare DataMember leaves IsRequired false and EmitDefaultValue true. A null value is
        /// therefore still written out rather than omitted, and input that lacks the member leaves
        /// the field at its default instead of failing. No Name is given, so the wire name is
        /// exactly the property name, and the serializer writes members in ordinal name order, not
        /// in declaration order.
        /// </summary>
        [DataMember]
        public string CAccountTypeCode
        {
            // The getter hands back the field as stored and never turns null into an empty string,
            // so any reader of a string member here has to cope with null.
            get { return m_CAccountTypeCode; }
            // The literal passed to SetValue repeats the property name by hand, without nameof.
            // Renaming the property without also editing the literal leaves the two out of step.
            // Assigning m_CAccountTypeCode directly skips SetValue entirely, so changes should go
            // through the property.
            set { SetValue(ref m_CAccountTypeCode, value, "CAccountTypeCode"); }
        }

        /// <summary>
        /// CAccountTypecodeFH writes "code" in lower case, while CAccountTypeCode above uses
        /// "Code". Member names are matched case-sensitively, so each one's exact casing must be
        /// kept for the other side to recognise it.
        /// </summary>
        private string m_CAccountTypecodeFH;

        /// <summary>
        /// A data-contract serializer fills DataMember properties through their setters, so values
        /// arriving on input also pass through SetValue, not only assignments made by application
        /// code.
        /// </summary>
        [DataMember]
        public string CAccountTypecodeFH
        {
            get { return m_CAccountTypecodeFH; }
            // The FH and SH setters pass their own literals, which end in the same suffix as the
            // property; a literal copied from a sibling without changing the suffix would name the
            // wrong member.
            set { SetValue(ref m_CAccountTypecodeFH, value, "CAccountTypecodeFH"); }
        }

        /// <summary>
        /// CAccountTypecodeSH completes the account-type trio. Nothing copies or defaults it from
        /// the plain or FH variant, so each of the three is filled independently.
        /// </summary>
        private string m_CAccountTypecodeSH;

        [DataMember]
        public string CAccountTypecodeSH
        {
            get { return m_CAccountTypecodeSH; }
            set { SetValue(ref m_CAccountTypecodeSH, value, "CAccountTypecodeSH"); }
        }

        /// <summary>
        /// CActHolderTypeCode and CActHolderTypeFlagCode below are two separate strings with no FH
        /// or SH counterparts, and neither property reads the other.
        /// </summary>
        private string m_CActHolderTypeCode;

        [DataMember]
        public string CActHolderTypeCode
        {
            get { return m_CActHolderTypeCode; }
            set { SetValue(ref m_CActHolderTypeCode, value, "CActHolderTypeCode"); }
        }

        private string m_CActHolderTypeFlagCode;

        [DataMember]
        public string CActHolderTypeFlagCode
        {
            get { return m_CActHolderTypeFlagCode; }
            set { SetValue(ref m_CActHolderTypeFlagCode, value, "CActHolderTypeFlagCode"); }
        }

        /// <summary>
        /// Ordinal comparison decides where this member is written. CCoraddressproofcodeFH comes
        /// before CFatherSpouseCode because at the second character 'C' (0x43) is below 'F' (0x46).
        /// Moving the declaration elsewhere would not change that position.
        /// </summary>
        private string m_CCoraddressproofcodeFH;

        [DataMember]
        public string CCoraddressproofcodeFH
        {
            get { return m_CCoraddressproofcodeFH; }
            set { SetValue(ref m_CCoraddressproofcodeFH, value, "CCoraddressproofcodeFH"); }
        }

        private string m_CCoraddressproofcodeSH;

        [DataMember]
        public string CCoraddressproofcodeSH
        {
            get { return m_CCoraddressproofcodeSH; }
            set { SetValue(ref m_CCoraddressproofcodeSH, value, "CCoraddressproofcodeSH"); }
        }

        /// <summary>
        /// CFatherSpouseCode has plain, FH and SH variants. CfatherhusbandnameFH,
        /// CfatherhusbandnameSH and icFatherhusbandname are separately named members, so setting
        /// one of these codes leaves those names untouched.
        /// </summary>
        private string m_CFatherSpouseCode;

        [DataMember]
        public string CFatherSpouseCode
        {
            get { return m_CFatherSpouseCode; }
            set { SetValue(ref m_CFatherSpouseCode, value, "CFatherSpouseCode"); }
        }

        private string m_CFatherSpousecodeFH;

        [DataMember]
        public string CFatherSpousecodeFH
        {
            get { return m_CFatherSpousecodeFH; }
            set { SetValue(ref m_CFatherSpousecodeFH, value, "CFatherSpousecodeFH"); }
        }

        private string m_CFatherSpousecodeSH;

        [DataMember]
        public string CFatherSpousecodeSH
        {
            get { return m_CFatherSpousecodeSH; }
            set { SetValue(ref m_CFatherSpousecodeSH, value, "CFatherSpousecodeSH"); }
        }

        /// <summary>
        /// CPreFixFH and CPreFixSH capitalise the F, while CPrefix below does not, and the sort
        /// order follows from that. "CPreFixFH" sorts before "CPrefix" because 'F' (0x46) is below
        /// 'f' (0x66), and "CPrefix" sorts before "CaddressproofcodeFH" because 'P' (0x50) is below
        /// 'a' (0x61).
        /// </summary>
        private string m_CPreFixFH;

        [DataMember]
        public string CPreFixFH
        {
            get { return m_CPreFixFH; }
            set { SetValue(ref m_CPreFixFH, value, "CPreFixFH"); }
        }

        private string m_CPreFixSH;

        [DataMember]
        public string CPreFixSH
        {
            get { return m_CPreFixSH; }
            set { SetValue(ref m_CPreFixSH, value, "CPreFixSH"); }
        }

        /// <summary>
        /// CPrefix is the only plain member of its trio. Its FH and SH variants differ in casing,
        /// so a name built by appending "FH" to "CPrefix" does not match either of them.
        /// </summary>
        private string m_CPrefix;

        [DataMember]
        public string CPrefix
        {
            get { return m_CPrefix; }
            set { SetValue(ref m_CPrefix, value, "CPrefix"); }
        }

        /// <summary>
        /// CaddressproofcodeFH and CaddressproofcodeSH have no plain variant in the class. The
        /// icAddressproof and icAddressproofrefcode members are named separately, and nothing ties
        /// them to these two.
        /// </summary>
        private string m_CaddressproofcodeFH;

        [DataMember]
        public string CaddressproofcodeFH
        {
            get { return m_CaddressproofcodeFH; }
            set { SetValue(ref m_CaddressproofcodeFH, value, "CaddressproofcodeFH"); }
        }

        private string m_CaddressproofcodeSH;

        [DataMember]
        public string CaddressproofcodeSH
        {
            get { return m_CaddressproofcodeSH; }
            set { SetValue(ref m_CaddressproofcodeSH, value, "CaddressproofcodeSH"); }
        }

        /// <summary>
        /// CdocsubmissioncodeFH and CdocsubmissioncodeSH are independent of icDocsubmissioncode
        /// further down; each of the three is set on its own.
        /// </summary>
        private string m_CdocsubmissioncodeFH;

        [DataMember]
        public string CdocsubmissioncodeFH
        {
            get { return m_CdocsubmissioncodeFH; }
            set { SetValue(ref m_CdocsubmissioncodeFH, value, "CdocsubmissioncodeFH"); }
        }

        private string m_CdocsubmissioncodeSH;

        [DataMember]
        public string CdocsubmissioncodeSH
        {
            get { return m_CdocsubmissioncodeSH; }
            set { SetValue(ref m_CdocsubmissioncodeSH, value, "CdocsubmissioncodeSH"); }
        }

        /// <summary>
        /// CfatherhusbandnameFH and CfatherhusbandnameSH store free text. The property places no
        /// limit on length or content, and an empty string is kept as empty rather than treated as
        /// null.
        /// </summary>
        private string m_CfatherhusbandnameFH;

        [DataMember]
        public string CfatherhusbandnameFH
        {
            get { return m_CfatherhusbandnameFH; }
            set { SetValue(ref m_CfatherhusbandnameFH, value, "CfatherhusbandnameFH"); }
        }

        private string m_CfatherhusbandnameSH;

        [DataMember]
        public string CfatherhusbandnameSH
        {
            get { return m_CfatherhusbandnameSH; }
            set { SetValue(ref m_CfatherhusbandnameSH, value, "CfatherhusbandnameSH"); }
        }

        /// <summary>
        /// Cnationalitycodegur, Cnationalitycodese and Cnationalitycodeth pair by suffix with the
        /// Cnationalitydesc members below. A code and its description are independent strings:
        /// setting one neither looks up nor clears the other.
        /// </summary>
        private string m_Cnationalitycodegur;

        [DataMember]
        public string Cnationalitycodegur
        {
            get { return m_Cnationalitycodegur; }
            set { SetValue(ref m_Cnationalitycodegur, value, "Cnationalitycodegur"); }
        }

        private string m_Cnationalitycodese;

        [DataMember]
        public string Cnationalitycodese
        {
            get { return m_Cnationalitycodese; }
            set { SetValue(ref m_Cnationalitycodese, value, "Cnationalitycodese"); }
        }

        private string m_Cnationalitycodeth;

        [DataMember]
        public string Cnationalitycodeth
        {
            get { return m_Cnationalitycodeth; }
            set { SetValue(ref m_Cnationalitycodeth, value, "Cnationalitycodeth"); }
        }

        /// <summary>
        /// The gur, se and th suffixes sort as 'g' (0x67) &lt; 's' (0x73) &lt; 't' (0x74), which is
        /// why the desc trio follows the code trio in that order.
        /// </summary>
        private string m_Cnationalitydescgur;

        [DataMember]
        public string Cnationalitydescgur
        {
            get { return m_Cnationalitydescgur; }
            set { SetValue(ref m_Cnationalitydescgur, value, "Cnationalitydescgur"); }
        }

        private string m_Cnationalitydescse;

        [DataMember]
        public string Cnationalitydescse
        {
            get { return m_Cnationalitydescse; }
            set { SetValue(ref m_Cnationalitydescse, value, "Cnationalitydescse"); }
        }

        private string m_Cnationalitydescth;

        [DataMember]
        public string Cnationalitydescth
        {
            get { return m_Cnationalitydescth; }
            set { SetValue(ref m_Cnationalitydescth, value, "Cnationalitydescth"); }
        }

        /// <summary>
        /// CoccupationcodeFH and CoccupationcodeSH stand apart from icOccupationcode and
        /// icOtheroccupation, and no member derives from another.
        /// </summary>
        private string m_CoccupationcodeFH;

        [DataMember]
        public string CoccupationcodeFH
        {
            get { return m_CoccupationcodeFH; }
            set { SetValue(ref m_CoccupationcodeFH, value, "CoccupationcodeFH"); }
        }

        private string m_CoccupationcodeSH;

        [DataMember]
        public string CoccupationcodeSH
        {
            get { return m_CoccupationcodeSH; }
            set { SetValue(ref m_CoccupationcodeSH, value, "CoccupationcodeSH"); }
        }

        /// <summary>
        /// CresdstatuscodeFH and CresdstatuscodeSH are spelled differently from
        /// icResidentstatuscode, so code that matches names by pattern will not find them as a
        /// family.
        /// </summary>
        private string m_CresdstatuscodeFH;

        [DataMember]
        public string CresdstatuscodeFH
        {
            get { return m_CresdstatuscodeFH; }
            set { SetValue(ref m_CresdstatuscodeFH, value, "CresdstatuscodeFH"); }
        }

        private string m_CresdstatuscodeSH;

        [DataMember]
        public string CresdstatuscodeSH
        {
            get { return m_CresdstatuscodeSH; }
            set { SetValue(ref m_CresdstatuscodeSH, value, "CresdstatuscodeSH"); }
        }

        /// <summary>
        /// ForeignAdd1 through ForeignAdd3 are three fixed slots rather than a collection. A fourth
        /// line would need a new field, a new property and agreement from the other side of the
        /// contract.
        /// </summary>
        private string m_ForeignAdd1;

        [DataMember]
        public string ForeignAdd1
        {
            get { return m_ForeignAdd1; }
            set { SetValue(ref m_ForeignAdd1, value, "ForeignAdd1"); }
        }

        private string m_ForeignAdd2;

        [DataMember]
        public string ForeignAdd2
        {
            get { return m_ForeignAdd2; }
            set { SetValue(ref m_ForeignAdd2, value, "ForeignAdd2"); }
        }

        private string m_ForeignAdd3;

        [DataMember]
        public string ForeignAdd3
        {
            get { return m_ForeignAdd3; }
            set { SetValue(ref m_ForeignAdd3, value, "ForeignAdd3"); }
        }

        /// <summary>
        /// ForeignCity, ForeignState and ForeignCountry are plain text. Nothing checks them against
        /// each other or against the cCountry code members.
        /// </summary>
        private string m_ForeignCity;

        [DataMember]
        public string ForeignCity
        {
            get { return m_ForeignCity; }
            set { SetValue(ref m_ForeignCity, value, "ForeignCity"); }
        }

        private string m_ForeignCountry;

        [DataMember]
        public string ForeignCountry
        {
            get { return m_ForeignCountry; }
            set { SetValue(ref m_ForeignCountry, value, "ForeignCountry"); }
        }

        private string m_ForeignFaxno;

        [DataMember]
        public string ForeignFaxno
        {
            get { return m_ForeignFaxno; }
            set { SetValue(ref m_ForeignFaxno, value, "ForeignFaxno"); }
        }

        private string m_ForeignMobileno;

        [DataMember]
        public string ForeignMobileno
        {
            get { return m_ForeignMobileno; }
            set { SetValue(ref m_ForeignMobileno, value, "ForeignMobileno"); }
        }

        /// <summary>
        /// ForeignPincode, like ForeignTelphone, ForeignMobileno and ForeignFaxno, is a string, so
        /// leading zeros, '+' signs and spaces are kept exactly as given. The property checks
        /// neither format nor length.
        /// </summary>
        private string m_ForeignPincode;

        [DataMember]
        public string ForeignPincode
        {
            get { return m_ForeignPincode; }
            set { SetValue(ref m_ForeignPincode, value, "ForeignPincode"); }
        }

        private string m_ForeignState;

        [DataMember]
        public string ForeignState
        {
            get { return m_ForeignState; }
            set { SetValue(ref m_ForeignState, value, "ForeignState"); }
        }

        /// <summary>
        /// The wire name is exactly ForeignTelphone, so this spelling must stay as it is for both
        /// ends to match.
        /// </summary>
        private string m_ForeignTelphone;

        [DataMember]
        public string ForeignTelphone
        {
            get { return m_ForeignTelphone; }
            set { SetValue(ref m_ForeignTelphone, value, "ForeignTelphone"); }
        }

        /// <summary>
        /// InPerResident and the other In members are strings, not bools, so the property accepts
        /// any text, including null or empty, and gives no meaning to particular values.
        /// </summary>
        private string m_InPerResident;

        [DataMember]
        public string InPerResident
        {
            get { return m_InPerResident; }
            set { SetValue(ref m_InPerResident, value, "InPerResident"); }
        }

        private string m_InSHPerResident;

        [DataMember]
        public string InSHPerResident
        {
            get { return m_InSHPerResident; }
            set { SetValue(ref m_InSHPerResident, value, "InSHPerResident"); }
        }

        /// <summary>
        /// Ordinal order places the In members as InPerResident, InSHPerResident, InSHUSCitizen,
        /// InSHUSResident, InTHPerResident, InTHUSCitizen, InTHUSResident, InUSCitizen,
        /// InUSResident. After "In", the next characters sort as 'P' (0x50) &lt; 'S' (0x53) &lt;
        /// 'T' (0x54) &lt; 'U' (0x55).
        /// </summary>
        private string m_InSHUSCitizen;

        [DataMember]
        public string InSHUSCitizen
        {
            get { return m_InSHUSCitizen; }
            set { SetValue(ref m_InSHUSCitizen, value, "InSHUSCitizen"); }
        }

        private string m_InSHUSResident;

        [DataMember]
        public string InSHUSResident
        {
            get { return m_InSHUSResident; }
            set { SetValue(ref m_InSHUSResident, value, "InSHUSResident"); }
        }

        private string m_InTHPerResident;

        [DataMember]
        public string InTHPerResident
        {
            get { return m_InTHPerResident; }
            set { SetValue(ref m_InTHPerResident, value, "InTHPerResident"); }
        }

        private string m_InTHUSCitizen;

        [DataMember]
        public string InTHUSCitizen
        {
            get { return m_InTHUSCitizen; }
            set { SetValue(ref m_InTHUSCitizen, value, "InTHUSCitizen"); }
        }

        private string m_InTHUSResident;

        [DataMember]
        public string InTHUSResident
        {
            get { return m_InTHUSResident; }
            set { SetValue(ref m_InTHUSResident, value, "InTHUSResident"); }
        }

        /// <summary>
        /// InUSCitizen and InUSResident are set independently, and nothing keeps them consistent
        /// with each other or with their SH and TH variants.
        /// </summary>
        private string m_InUSCitizen;

        [DataMember]
        public string InUSCitizen
        {
            get { return m_InUSCitizen; }
            set { SetValue(ref m_InUSCitizen, value, "InUSCitizen"); }
        }

        private string m_InUSResident;

        [DataMember]
        public string InUSResident
        {
            get { return m_InUSResident; }
            set { SetValue(ref m_InUSResident, value, "InUSResident"); }
        }

        /// <summary>
        /// The Ivp, ipv and ivp spellings differ across IvporgnameFH, Orgpersonipv, PersonivpFH and
        /// icNameofpersondoingipv. Each exact spelling is a wire name, and pattern matching over
        /// them would miss members.
        /// </summary>
        private string m_IvporgnameFH;

        [DataMember]
        public string IvporgnameFH
        {
            get { return m_IvporgnameFH; }
            set { SetValue(ref m_IvporgnameFH, value, "IvporgnameFH"); }
        }

        private string m_IvporgnameSH;

        [DataMember]
        public string IvporgnameSH
        {
            get { return m_IvporgnameSH; }
            set { SetValue(ref m_IvporgnameSH, value, "IvporgnameSH"); }
        }

        private string m_IvppersondesigFH;

        [DataMember]
        public string IvppersondesigFH
        {
            get { return m_IvppersondesigFH; }
            set { SetValue(ref m_IvppersondesigFH, value, "IvppersondesigFH"); }
        }

        private string m_IvppersondesigSH;

        [DataMember]
        public string IvppersondesigSH
        {
            get { return m_IvppersondesigSH; }
            set { SetValue(ref m_IvppersondesigSH, value, "IvppersondesigSH"); }
        }

        /// <summary>
        /// Orgpersonipv has no FH or SH variant. It sorts after IvppersondesigSH because 'O' (0x4F)
        /// is above 'I' (0x49).
        /// </summary>
        private string m_Orgpersonipv;

        [DataMember]
        public string Orgpersonipv
        {
            get { return m_Orgpersonipv; }
            set { SetValue(ref m_Orgpersonipv, value, "Orgpersonipv"); }
        }

        private string m_PersonivpFH;

        [DataMember]
        public string PersonivpFH
        {
            get { return m_PersonivpFH; }
            set { SetValue(ref m_PersonivpFH, value, "PersonivpFH"); }
        }

        private string m_PersonivpSH;

        [DataMember]
        public string PersonivpSH
        {
            get { return m_PersonivpSH; }
            set { SetValue(ref m_PersonivpSH, value, "PersonivpSH"); }
        }

        /// <summary>
        /// SubUSOwnerPassive is a single string, written between the Personivp members and the
        /// TaxPayReason members because 'P' (0x50) &lt; 'S' (0x53) &lt; 'T' (0x54).
        /// </summary>
        private string m_SubUSOwnerPassive;

        [DataMember]
        public string SubUSOwnerPassive
        {
            get { return m_SubUSOwnerPassive; }
            set { SetValue(ref m_SubUSOwnerPassive, value, "SubUSOwnerPassive"); }
        }

        /// <summary>
        /// TaxPayReason1 opens four numbered slots with six members each: the reason, its Desc, and
        /// SH and TH variants of both. Within a slot, a name that is a prefix of another sorts
        /// first, and 'D' (0x44) &lt; 'S' (0x53) &lt; 'T' (0x54). That gives the order reason,
        /// Desc, SH, SHDesc, TH, THDesc.
        /// </summary>
        private string m_TaxPayReason1;

        [DataMember]
        public string TaxPayReason1
        {
            get { return m_TaxPayReason1; }
            set { SetValue(ref m_TaxPayReason1, value, "TaxPayReason1"); }
        }

        /// <summary>
        /// A Desc member is stored independently of its reason, so setting TaxPayReason1 leaves
        /// TaxPayReason1Desc as it was, null if never set.
        /// </summary>
        private string m_TaxPayReason1Desc;

        [DataMember]
        public string TaxPayReason1Desc
        {
            get { return m_TaxPayReason1Desc; }
            set { SetValue(ref m_TaxPayReason1Desc, value, "TaxPayReason1Desc"); }
        }

        private string m_TaxPayReason1SH;

        [DataMember]
        public string TaxPayReason1SH
        {
            get { return m_TaxPayReason1SH; }
            set { SetValue(ref m_TaxPayReason1SH, value, "TaxPayReason1SH"); }
        }

        private string m_TaxPayReason1SHDesc;

        [DataMember]
        public string TaxPayReason1SHDesc
        {
            get { return m_TaxPayReason1SHDesc; }
            set { SetValue(ref m_TaxPayReason1SHDesc, value, "TaxPayReason1SHDesc"); }
        }

        private string m_TaxPayReason1TH;

        [DataMember]
        public string TaxPayReason1TH
        {
            get { return m_TaxPayReason1TH; }
            set { SetValue(ref m_TaxPayReason1TH, value, "TaxPayReason1TH"); }
        }

        private string m_TaxPayReason1THDesc;

        [DataMember]
        public string TaxPayReason1THDesc
        {
            get { return m_TaxPayReason1THDesc; }
            set { SetValue(ref m_TaxPayReason1THDesc, value, "TaxPayReason1THDesc"); }
        }

        /// <summary>
        /// Slot 2 mirrors slot 1 member for member, and all slot 1 names sort before it because '1'
        /// (0x31) &lt; '2' (0x32).
        /// </summary>
        private string m_TaxPayReason2;

        [DataMember]
        public string TaxPayReason2
        {
            get { return m_TaxPayReason2; }
            set { SetValue(ref m_TaxPayReason2, value, "TaxPayReason2"); }
        }

        private string m_TaxPayReason2Desc;

        [DataMember]
        public string TaxPayReason2Desc
        {
            get { return m_TaxPayReason2Desc; }
            set { SetValue(ref m_TaxPayReason2Desc, value, "TaxPayReason2Desc"); }
        }

        private string m_TaxPayReason2SH;

        [DataMember]
        public string TaxPayReason2SH
        {
            get { return m_TaxPayReason2SH; }
            set { SetValue(ref m_TaxPayReason2SH, value, "TaxPayReason2SH"); }
        }

        private string m_TaxPayReason2SHDesc;

        [DataMember]
        public string TaxPayReason2SHDesc
        {
            get { return m_TaxPayReason2SHDesc; }
            set { SetValue(ref m_TaxPayReason2SHDesc, value, "TaxPayReason2SHDesc"); }
        }

        private string m_TaxPayReason2TH;

        [DataMember]
        public string TaxPayReason2TH
        {
            get { return m_TaxPayReason2TH; }
            set { SetValue(ref m_TaxPayReason2TH, value, "TaxPayReason2TH"); }
        }

        private string m_TaxPayReason2THDesc;

        [DataMember]
        public string TaxPayReason2THDesc
        {
            get { return m_TaxPayReason2THDesc; }
            set { SetValue(ref m_TaxPayReason2THDesc, value, "TaxPayReason2THDesc"); }
        }

        /// <summary>
        /// Slot 3 follows the same six-member layout. Nothing requires earlier slots to be filled
        /// before later ones, so slot 3 may hold values while slot 2 is null.
        /// </summary>
        private string m_TaxPayReason3;

        [DataMember]
        public string TaxPayReason3
        {
            get { return m_TaxPayReason3; }
            set { SetValue(ref m_TaxPayReason3, value, "TaxPayReason3"); }
        }

        private string m_TaxPayReason3Desc;

        [DataMember]
        public string TaxPayReason3Desc
        {
            get { return m_TaxPayReason3Desc; }
            set { SetValue(ref m_TaxPayReason3Desc, value, "TaxPayReason3Desc"); }
        }

        private string m_TaxPayReason3SH;

        [DataMember]
        public string TaxPayReason3SH
        {
            get { return m_TaxPayReason3SH; }
            set { SetValue(ref m_TaxPayReason3SH, value, "TaxPayReason3SH"); }
        }

        private string m_TaxPayReason3SHDesc;

        [DataMember]
        public string TaxPayReason3SHDesc
        {
            get { return m_TaxPayReason3SHDesc; }
            set { SetValue(ref m_TaxPayReason3SHDesc, value, "TaxPayReason3SHDesc"); }
        }

        private string m_TaxPayReason3TH;

        [DataMember]
        public string TaxPayReason3TH
        {
            get { return m_TaxPayReason3TH; }
            set { SetValue(ref m_TaxPayReason3TH, value, "TaxPayReason3TH"); }
        }

        private string m_TaxPayReason3THDesc;

        [DataMember]
        public string TaxPayReason3THDesc
        {
            get { return m_TaxPayReason3THDesc; }
            set { SetValue(ref m_TaxPayReason3THDesc, value, "TaxPayReason3THDesc"); }
        }

        /// <summary>
        /// Slot 4 is the last. A fifth reason slot would need six more fields and properties, and
        /// the other side would have to know the new names.
        /// </summary>
        private string m_TaxPayReason4;

        [DataMember]
        public string TaxPayReason4
        {
            get { return m_TaxPayReason4; }
            set { SetValue(ref m_TaxPayReason4, value, "TaxPayReason4"); }
        }

        private string m_TaxPayReason4Desc;

        [DataMember]
        public string TaxPayReason4Desc
        {
            get { return m_TaxPayReason4Desc; }
            set { SetValue(ref m_TaxPayReason4Desc, value, "TaxPayReason4Desc"); }
        }

        private string m_TaxPayReason4SH;

        [DataMember]
        public string TaxPayReason4SH
        {
            get { return m_TaxPayReason4SH; }
            set { SetValue(ref m_TaxPayReason4SH, value, "TaxPayReason4SH"); }
        }

        private string m_TaxPayReason4SHDesc;

        [DataMember]
        public string TaxPayReason4SHDesc
        {
            get { return m_TaxPayReason4SHDesc; }
            set { SetValue(ref m_TaxPayReason4SHDesc, value, "TaxPayReason4SHDesc"); }
        }

        private string m_TaxPayReason4TH;

        [DataMember]
        public string TaxPayReason4TH
        {
            get { return m_TaxPayReason4TH; }
            set { SetValue(ref m_TaxPayReason4TH, value, "TaxPayReason4TH"); }
        }

        private string m_TaxPayReason4THDesc;

        [DataMember]
        public string TaxPayReason4THDesc
        {
            get { return m_TaxPayReason4THDesc; }
            set { SetValue(ref m_TaxPayReason4THDesc, value, "TaxPayReason4THDesc"); }
        }

        /// <summary>
        /// UidaadharFH and UidaadharSH have no plain variant and are stored as text, so no digit or
        /// length check happens here.
        /// </summary>
        private string m_UidaadharFH;

        [DataMember]
        public string UidaadharFH
        {
            get { return m_UidaadharFH; }
            set { SetValue(ref m_UidaadharFH, value, "UidaadharFH"); }
        }

        private string m_UidaadharSH;

        [DataMember]
        public string UidaadharSH
        {
            get { return m_UidaadharSH; }
            set { SetValue(ref m_UidaadharSH, value, "UidaadharSH"); }
        }

        /// <summary>
        /// W8BenE is the last name that starts with an upper-case letter. Every lower-case-led
        /// member is written after it because 'W' (0x57) is below 'c' (0x63), 'd' (0x64) and 'i'
        /// (0x69).
        /// </summary>
        private string m_W8BenE;

        [DataMember]
        public string W8BenE
        {
            get { return m_W8BenE; }
            set { SetValue(ref m_W8BenE, value, "W8BenE"); }
        }

        /// <summary>
        /// cCityofbirthfh ends in lower-case "fh", unlike the upper-case FH suffixes elsewhere.
        /// Because names are case-sensitive, it is distinct from any FH name. Its siblings end in
        /// gur, se and th.
        /// </summary>
        private string m_cCityofbirthfh;

        [DataMember]
        public string cCityofbirthfh
        {
            get { return m_cCityofbirthfh; }
            set { SetValue(ref m_cCityofbirthfh, value, "cCityofbirthfh"); }
        }

        private string m_cCityofbirthgur;

        [DataMember]
        public string cCityofbirthgur
        {
            get { return m_cCityofbirthgur; }
            set { SetValue(ref m_cCityofbirthgur, value, "cCityofbirthgur"); }
        }

        private string m_cCityofbirthse;

        [DataMember]
        public string cCityofbirthse
        {
            get { return m_cCityofbirthse; }
            set { SetValue(ref m_cCityofbirthse, value, "cCityofbirthse"); }
        }

        private string m_cCityofbirthth;

        [DataMember]
        public string cCityofbirthth
        {
            get { return m_cCityofbirthth; }
            set { SetValue(ref m_cCityofbirthth, value, "cCityofbirthth"); }
        }

        /// <summary>
        /// cCorAddressTypeCode uses "Code", while its FH and SH variants use "code"; each casing is
        /// a separate wire name.
        /// </summary>
        private string m_cCorAddressTypeCode;

        [DataMember]
        public string cCorAddressTypeCode
        {
            get { return m_cCorAddressTypeCode; }
            set { SetValue(ref m_cCorAddressTypeCode, value, "cCorAddressTypeCode"); }
        }

        private string m_cCorAddressTypecodeFH;

        [DataMember]
        public string cCorAddressTypecodeFH
        {
            get { return m_cCorAddressTypecodeFH; }
            set { SetValue(ref m_cCorAddressTypecodeFH, value, "cCorAddressTypecodeFH"); }
        }

        private string m_cCorAddressTypecodeSH;

        [DataMember]
        public string cCorAddressTypecodeSH
        {
            get { return m_cCorAddressTypecodeSH; }
            set { SetValue(ref m_cCorAddressTypecodeSH, value, "cCorAddressTypecodeSH"); }
        }

        /// <summary>
        /// The cCountryCode family has four variants, fh, gur, se and th, ordered by 'f' (0x66)
        /// &lt; 'g' (0x67) &lt; 's' (0x73) &lt; 't' (0x74).
        /// </summary>
        private string m_cCountryCodefh;

        [DataMember]
        public string cCountryCodefh
        {
            get { return m_cCountryCodefh; }
            set { SetValue(ref m_cCountryCodefh, value, "cCountryCodefh"); }
        }

        private string m_cCountryCodegur;

        [DataMember]
        public string cCountryCodegur
        {
            get { return m_cCountryCodegur; }
            set { SetValue(ref m_cCountryCodegur, value, "cCountryCodegur"); }
        }

        private string m_cCountryCodese;

        [DataMember]
        public string cCountryCodese
        {
            get { return m_cCountryCodese; }
            set { SetValue(ref m_cCountryCodese, value, "cCountryCodese"); }
        }

        private string m_cCountryCodeth;

        [DataMember]
        public string cCountryCodeth
        {
            get { return m_cCountryCodeth; }
            set { SetValue(ref m_cCountryCodeth, value, "cCountryCodeth"); }
        }

        /// <summary>
        /// cCountryofIncorpCode and cCountryofResiCode come before cCountryofbirthgur because 'I'
        /// (0x49) and 'R' (0x52) are below 'b' (0x62).
        /// </summary>
        private string m_cCountryofIncorpCode;

        [DataMember]
        public string cCountryofIncorpCode
        {
            get { return m_cCountryofIncorpCode; }
            set { SetValue(ref m_cCountryofIncorpCode, value, "cCountryofIncorpCode"); }
        }

        private string m_cCountryofResiCode;

        [DataMember]
        public string cCountryofResiCode
        {
            get { return m_cCountryofResiCode; }
            set { SetValue(ref m_cCountryofResiCode, value, "cCountryofResiCode"); }
        }

        /// <summary>
        /// cCountryofbirth has only the gur, se and th variants. icCountryBirth is a separately
        /// named member, and nothing keeps them in agreement.
        /// </summary>
        private string m_cCountryofbirthgur;

        [DataMember]
        public string cCountryofbirthgur
        {
            get { return m_cCountryofbirthgur; }
            set { SetValue(ref m_cCountryofbirthgur, value, "cCountryofbirthgur"); }
        }

        private string m_cCountryofbirthse;

        [DataMember]
        public string cCountryofbirthse
        {
            get { return m_cCountryofbirthse; }
            set { SetValue(ref m_cCountryofbirthse, value, "cCountryofbirthse"); }
        }

        private string m_cCountryofbirthth;

        [DataMember]
        public string cCountryofbirthth
        {
            get { return m_cCountryofbirthth; }
            set { SetValue(ref m_cCountryofbirthth, value, "cCountryofbirthth"); }
        }

        /// <summary>
        /// The serialized name is exactly cCoutryofRegistration. It sorts after cCountryofbirthth
        /// because at the fifth character 'n' (0x6E) is below 't' (0x74).
        /// </summary>
        private string m_cCoutryofRegistration;

        [DataMember]
        public string cCoutryofRegistration
        {
            get { return m_cCoutryofRegistration; }
            set { SetValue(ref m_cCoutryofRegistration, value, "cCoutryofRegistration"); }
        }

        /// <summary>
        /// cDeclarationPlace has plain, FH and SH variants, matched by name with dtdeclaration,
        /// dtdeclarationFH and dtdeclarationSH, but no code links a place to its date.
        /// </summary>
        private string m_cDeclarationPlace;

        [DataMember]
        public string cDeclarationPlace
        {
            get { return m_cDeclarationPlace; }
            set { SetValue(ref m_cDeclarationPlace, value, "cDeclarationPlace"); }
        }

        private string m_cDeclarationPlaceFH;

        [DataMember]
        public string cDeclarationPlaceFH
        {
            get { return m_cDeclarationPlaceFH; }
            set { SetValue(ref m_cDeclarationPlaceFH, value, "cDeclarationPlaceFH"); }
        }

        private string m_cDeclarationPlaceSH;

        [DataMember]
        public string cDeclarationPlaceSH
        {
            get { return m_cDeclarationPlaceSH; }
            set { SetValue(ref m_cDeclarationPlaceSH, value, "cDeclarationPlaceSH"); }
        }

        /// <summary>
        /// cFatcaStatus is independent of icFatcaCategory, icSHFatcaCategory and icTHFatcaCategory.
        /// </summary>
        private string m_cFatcaStatus;

        [DataMember]
        public string cFatcaStatus
        {
            get { return m_cFatcaStatus; }
            set { SetValue(ref m_cFatcaStatus, value, "cFatcaStatus"); }
        }

        /// <summary>
        /// cIdentificationNumber and cIdentificationTypeCode are two independent strings. A number
        /// can be set without a type and the reverse, and the property does nothing to prevent it.
        /// </summary>
        private string m_cIdentificationNumber;

        [DataMember]
        public string cIdentificationNumber
        {
            get { return m_cIdentificationNumber; }
            set { SetValue(ref m_cIdentificationNumber, value, "cIdentificationNumber"); }
        }

        private string m_cIdentificationTypeCode;

        [DataMember]
        public string cIdentificationTypeCode
        {
            get { return m_cIdentificationTypeCode; }
            set { SetValue(ref m_cIdentificationTypeCode, value, "cIdentificationTypeCode"); }
        }

        /// <summary>
        /// cKycVerificationBranch and cKycVerificationEmpCode each come in plain, FH and SH forms,
        /// six members in all, and none is derived from another.
        /// </summary>
        private string m_cKycVerificationBranch;

        [DataMember]
        public string cKycVerificationBranch
        {
            get { return m_cKycVerificationBranch; }
            set { SetValue(ref m_cKycVerificationBranch, value, "cKycVerificationBranch"); }
        }

        private string m_cKycVerificationBranchFH;

        [DataMember]
        public string cKycVerificationBranchFH
        {
            get { return m_cKycVerificationBranchFH; }
            set { SetValue(ref m_cKycVerificationBranchFH, value, "cKycVerificationBranchFH"); }
        }

        private string m_cKycVerificationBranchSH;

        [DataMember]
        public string cKycVerificationBranchSH
        {
            get { return m_cKycVerificationBranchSH; }
            set { SetValue(ref m_cKycVerificationBranchSH, value, "cKycVerificationBranchSH"); }
        }

        private string m_cKycVerificationEmpCode;

        [DataMember]
        public string cKycVerificationEmpCode
        {
            get { return m_cKycVerificationEmpCode; }
            set { SetValue(ref m_cKycVerificationEmpCode, value, "cKycVerificationEmpCode"); }
        }

        private string m_cKycVerificationEmpCodeFH;

        [DataMember]
        public string cKycVerificationEmpCodeFH
        {
            get { return m_cKycVerificationEmpCodeFH; }
            set { SetValue(ref m_cKycVerificationEmpCodeFH, value, "cKycVerificationEmpCodeFH"); }
        }

        private string m_cKycVerificationEmpCodeSH;

        [DataMember]
        public string cKycVerificationEmpCodeSH
        {
            get { return m_cKycVerificationEmpCodeSH; }
            set { SetValue(ref m_cKycVerificationEmpCodeSH, value, "cKycVerificationEmpCodeSH"); }
        }

        /// <summary>
        /// cMothersMaidenName has plain, FH and SH variants, each holding free text with no length
        /// limit in the property.
        /// </summary>
        private string m_cMothersMaidenName;

        [DataMember]
        public string cMothersMaidenName
        {
            get { return m_cMothersMaidenName; }
            set { SetValue(ref m_cMothersMaidenName, value, "cMothersMaidenName"); }
        }

        private string m_cMothersMaidenNameFH;

        [DataMember]
        public string cMothersMaidenNameFH
        {
            get { return m_cMothersMaidenNameFH; }
            set { SetValue(ref m_cMothersMaidenNameFH, value, "cMothersMaidenNameFH"); }
        }

        private string m_cMothersMaidenNameSH;

        [DataMember]
        public string cMothersMaidenNameSH
        {
            get { return m_cMothersMaidenNameSH; }
            set { SetValue(ref m_cMothersMaidenNameSH, value, "cMothersMaidenNameSH"); }
        }

        /// <summary>
        /// The seven cNonInd members are independent strings. cNonIndGIINNo is spelled differently
        /// from icGIINo, icSHGIINo and icTHGIINo, so each must be addressed by its own exact name.
        /// </summary>
        private string m_cNonIndEntityCat;

        [DataMember]
        public string cNonIndEntityCat
        {
            get { return m_cNonIndEntityCat; }
            set { SetValue(ref m_cNonIndEntityCat, value, "cNonIndEntityCat"); }
        }

        private string m_cNonIndEntityType;

        [DataMember]
        public string cNonIndEntityType
        {
            get { return m_cNonIndEntityType; }
            set { SetValue(ref m_cNonIndEntityType, value, "cNonIndEntityType"); }
        }

        private string m_cNonIndFFIflag;

        [DataMember]
        public string cNonIndFFIflag
        {
            get { return m_cNonIndFFIflag; }
            set { SetValue(ref m_cNonIndFFIflag, value, "cNonIndFFIflag"); }
        }

        private string m_cNonIndFIICategory;

        [DataMember]
        public string cNonIndFIICategory
        {
            get { return m_cNonIndFIICategory; }
            set { SetValue(ref m_cNonIndFIICategory, value, "cNonIndFIICategory"); }
        }

        private string m_cNonIndGIINNo;

        [DataMember]
        public string cNonIndGIINNo
        {
            get { return m_cNonIndGIINNo; }
            set { SetValue(ref m_cNonIndGIINNo, value, "cNonIndGIINNo"); }
        }

        private string m_cNonIndGlobalISICCode;

        [DataMember]
        public string cNonIndGlobalISICCode
        {
            get { return m_cNonIndGlobalISICCode; }
            set { SetValue(ref m_cNonIndGlobalISICCode, value, "cNonIndGlobalISICCode"); }
        }

        private string m_cNonIndLocalISICCode;

        [DataMember]
        public string cNonIndLocalISICCode
        {
            get { return m_cNonIndLocalISICCode; }
            set { SetValue(ref m_cNonIndLocalISICCode, value, "cNonIndLocalISICCode"); }
        }

        /// <summary>
        /// cPerAddressTypeCode, cCorAddressTypeCode and icAddressTypeCode are three separate
        /// members, as are their FH, SH, icSH and icTH variants.
        /// </summary>
        private string m_cPerAddressTypeCode;

        [DataMember]
        public string cPerAddressTypeCode
        {
            get { return m_cPerAddressTypeCode; }
            set { SetValue(ref m_cPerAddressTypeCode, value, "cPerAddressTypeCode"); }
        }

        private string m_cPerAddressTypecodeFH;

        [DataMember]
        public string cPerAddressTypecodeFH
        {
            get { return m_cPerAddressTypecodeFH; }
            set { SetValue(ref m_cPerAddressTypecodeFH, value, "cPerAddressTypecodeFH"); }
        }

        private string m_cPerAddressTypecodeSH;

        [DataMember]
        public string cPerAddressTypecodeSH
        {
            get { return m_cPerAddressTypecodeSH; }
            set { SetValue(ref m_cPerAddressTypecodeSH, value, "cPerAddressTypecodeSH"); }
        }

        /// <summary>
        /// cRiskCategoryCode and icAmlcategory are separate strings, and neither is computed from
        /// the other.
        /// </summary>
        private string m_cRiskCategoryCode;

        [DataMember]
        public string cRiskCategoryCode
        {
            get { return m_cRiskCategoryCode; }
            set { SetValue(ref m_cRiskCategoryCode, value, "cRiskCategoryCode"); }
        }

        /// <summary>
        /// cTinIssuingCountryCode holds a single value, unlike the numbered icTaxResi1 to
        /// icTaxResi4 slots.
        /// </summary>
        private string m_cTinIssuingCountryCode;

        [DataMember]
        public string cTinIssuingCountryCode
        {
            get { return m_cTinIssuingCountryCode; }
            set { SetValue(ref m_cTinIssuingCountryCode, value, "cTinIssuingCountryCode"); }
        }

        /// <summary>
        /// This is the first DateTime field. DateTime is a value type and cannot be null, so an
        /// unset date reads back as DateTime.MinValue, with zero ticks. Because EmitDefaultValue is
        /// true, that value is written out like any real date. Code that must tell "not given"
        /// apart has to compare against DateTime.MinValue.
        /// </summary>
        private DateTime m_dtIpvDateFH;

        [DataMember]
        public DateTime dtIpvDateFH
        {
            get { return m_dtIpvDateFH; }
            // Here SetValue receives a ref DateTime, while the string setters pass a ref string,
            // so the inherited SetValue is called with both field types. The property itself does
            // not adjust Kind or strip the time part before handing the value on.
            set { SetValue(ref m_dtIpvDateFH, value, "dtIpvDateFH"); }
        }

        private DateTime m_dtIpvDateSH;

        [DataMember]
        public DateTime dtIpvDateSH
        {
            get { return m_dtIpvDateSH; }
            set { SetValue(ref m_dtIpvDateSH, value, "dtIpvDateSH"); }
        }

        /// <summary>
        /// dtSHcrsdeclaration and dtTHcrsdeclaration put the suffix letters before "crs", unlike
        /// dtdeclarationFH and dtdeclarationSH, which put them last. The order follows 'S' (0x53)
        /// &lt; 'T' (0x54) &lt; 'c' (0x63), so dtcrsdeclaration comes after both.
        /// </summary>
        private DateTime m_dtSHcrsdeclaration;

        [DataMember]
        public DateTime dtSHcrsdeclaration
        {
            get { return m_dtSHcrsdeclaration; }
            set { SetValue(ref m_dtSHcrsdeclaration, value, "dtSHcrsdeclaration"); }
        }

        private DateTime m_dtTHcrsdeclaration;

        [DataMember]
        public DateTime dtTHcrsdeclaration
        {
            get { return m_dtTHcrsdeclaration; }
            set { SetValue(ref m_dtTHcrsdeclaration, value, "dtTHcrsdeclaration"); }
        }

        private DateTime m_dtcrsdeclaration;

        [DataMember]
        public DateTime dtcrsdeclaration
        {
            get { return m_dtcrsdeclaration; }
            set { SetValue(ref m_dtcrsdeclaration, value, "dtcrsdeclaration"); }
        }

        /// <summary>
        /// dtdeclaration and its FH and SH variants accept any DateTime. No range check rejects a
        /// future date or one earlier than another member's date.
        /// </summary>
        private DateTime m_dtdeclaration;

        [DataMember]
        public DateTime dtdeclaration
        {
            get { return m_dtdeclaration; }
            set { SetValue(ref m_dtdeclaration, value, "dtdeclaration"); }
        }

        private DateTime m_dtdeclarationFH;

        [DataMember]
        public DateTime dtdeclarationFH
        {
            get { return m_dtdeclarationFH; }
            set { SetValue(ref m_dtdeclarationFH, value, "dtdeclarationFH"); }
        }

        private DateTime m_dtdeclarationSH;

        [DataMember]
        public DateTime dtdeclarationSH
        {
            get { return m_dtdeclarationSH; }
            set { SetValue(ref m_dtdeclarationSH, value, "dtdeclarationSH"); }
        }

        /// <summary>
        /// The ic members begin here and are written after every dt member because 'i' (0x69) is
        /// above 'd' (0x64).
        /// </summary>
        private string m_icAddressTypeCode;

        [DataMember]
        public string icAddressTypeCode
        {
            get { return m_icAddressTypeCode; }
            set { SetValue(ref m_icAddressTypeCode, value, "icAddressTypeCode"); }
        }

        private string m_icAddressproof;

        [DataMember]
        public string icAddressproof
        {
            get { return m_icAddressproof; }
            set { SetValue(ref m_icAddressproof, value, "icAddressproof"); }
        }

        /// <summary>
        /// icAddressproofdate is a DateTime beside two strings, icAddressproof and
        /// icAddressproofrefcode. All three are independent, so the date stays at DateTime.MinValue
        /// even when the proof text is filled.
        /// </summary>
        private DateTime m_icAddressproofdate;

        [DataMember]
        public DateTime icAddressproofdate
        {
            get { return m_icAddressproofdate; }
            set { SetValue(ref m_icAddressproofdate, value, "icAddressproofdate"); }
        }

        private string m_icAddressproofrefcode;

        [DataMember]
        public string icAddressproofrefcode
        {
            get { return m_icAddressproofrefcode; }
            set { SetValue(ref m_icAddressproofrefcode, value, "icAddressproofrefcode"); }
        }

        /// <summary>
        /// icAmlcategory and icAnyotherinformation accept any text. The property enforces no
        /// length, so any limit the receiving side has is not applied here.
        /// </summary>
        private string m_icAmlcategory;

        [DataMember]
        public string icAmlcategory
        {
            get { return m_icAmlcategory; }
            set { SetValue(ref m_icAmlcategory, value, "icAmlcategory"); }
        }

        private string m_icAnyotherinformation;

        [DataMember]
        public string icAnyotherinformation
        {
            get { return m_icAnyotherinformation; }
            set { SetValue(ref m_icAnyotherinformation, value, "icAnyotherinformation"); }
        }

        /// <summary>
        /// icApplicationdate and icApplicationnumber are set separately. The number is a string, so
        /// leading zeros survive.
        /// </summary>
        private DateTime m_icApplicationdate;

        [DataMember]
        public DateTime icApplicationdate
        {
            get { return m_icApplicationdate; }
            set { SetValue(ref m_icApplicationdate, value, "icApplicationdate"); }
        }

        private string m_icApplicationnumber;

        [DataMember]
        public string icApplicationnumber
        {
            get { return m_icApplicationnumber; }
            set { SetValue(ref m_icApplicationnumber, value, "icApplicationnumber"); }
        }

        /// <summary>
        /// icBankstatementdate and icBusinessdate are dates with no companion string, and both
        /// default to DateTime.MinValue.
        /// </summary>
        private DateTime m_icBankstatementdate;

        [DataMember]
        public DateTime icBankstatementdate
        {
            get { return m_icBankstatementdate; }
            set { SetValue(ref m_icBankstatementdate, value, "icBankstatementdate"); }
        }

        private DateTime m_icBusinessdate;

        [DataMember]
        public DateTime icBusinessdate
        {
            get { return m_icBusinessdate; }
            set { SetValue(ref m_icBusinessdate, value, "icBusinessdate"); }
        }

        /// <summary>
        /// icCompanycode and icCompanyothers are independent strings; choosing a code does not
        /// clear or require the other.
        /// </summary>
        private string m_icCompanycode;

        [DataMember]
        public string icCompanycode
        {
            get { return m_icCompanycode; }
            set { SetValue(ref m_icCompanycode, value, "icCompanycode"); }
        }

        private string m_icCompanyothers;

        [DataMember]
        public string icCompanyothers
        {
            get { return m_icCompanyothers; }
            set { SetValue(ref m_icCompanyothers, value, "icCompanyothers"); }
        }

        private string m_icCorpService;

        [DataMember]
        public string icCorpService
        {
            get { return m_icCorpService; }
            set { SetValue(ref m_icCorpService, value, "icCorpService"); }
        }

        /// <summary>
        /// icCorporatecin and icCorporatehascinflag are independent. The flag is not checked
        /// against whether a value is present, so the two can disagree.
        /// </summary>
        private string m_icCorporatecin;

        [DataMember]
        public string icCorporatecin
        {
            get { return m_icCorporatecin; }
            set { SetValue(ref m_icCorporatecin, value, "icCorporatecin"); }
        }

        private string m_icCorporatehascinflag;

        [DataMember]
        public string icCorporatehascinflag
        {
            get { return m_icCorporatehascinflag; }
            set { SetValue(ref m_icCorporatehascinflag, value, "icCorporatehascinflag"); }
        }

        /// <summary>
        /// icCorrAddressproof, icCorrAddressproofdate and icCorrAddressproofrefcode mirror the
        /// icAddressproof trio. Nothing copies one trio into the other.
        /// </summary>
        private string m_icCorrAddressproof;

        [DataMember]
        public string icCorrAddressproof
        {
            get { return m_icCorrAddressproof; }
            set { SetValue(ref m_icCorrAddressproof, value, "icCorrAddressproof"); }
        }

        private DateTime m_icCorrAddressproofdate;

        [DataMember]
        public DateTime icCorrAddressproofdate
        {
            get { return m_icCorrAddressproofdate; }
            set { SetValue(ref m_icCorrAddressproofdate, value, "icCorrAddressproofdate"); }
        }

        private string m_icCorrAddressproofrefcode;

        [DataMember]
        public string icCorrAddressproofrefcode
        {
            get { return m_icCorrAddressproofrefcode; }
            set { SetValue(ref m_icCorrAddressproofrefcode, value, "icCorrAddressproofrefcode"); }
        }

        private string m_icCountryBirth;

        [DataMember]
        public string icCountryBirth
        {
            get { return m_icCountryBirth; }
            set { SetValue(ref m_icCountryBirth, value, "icCountryBirth"); }
        }

        /// <summary>
        /// icDataSource has SH and TH twins, icSHDataSource and icTHDataSource, each stored on its
        /// own.
        /// </summary>
        private string m_icDataSource;

        [DataMember]
        public string icDataSource
        {
            get { return m_icDataSource; }
            set { SetValue(ref m_icDataSource, value, "icDataSource"); }
        }

        /// <summary>
        /// icDesignofpersondoingipv and icNameofpersondoingipv are separate from IvppersondesigFH
        /// and IvporgnameFH despite the similar roles their names suggest.
        /// </summary>
        private string m_icDesignofpersondoingipv;

        [DataMember]
        public string icDesignofpersondoingipv
        {
            get { return m_icDesignofpersondoingipv; }
            set { SetValue(ref m_icDesignofpersondoingipv, value, "icDesignofpersondoingipv"); }
        }

        private string m_icDocsubmissioncode;

        [DataMember]
        public string icDocsubmissioncode
        {
            get { return m_icDocsubmissioncode; }
            set { SetValue(ref m_icDocsubmissioncode, value, "icDocsubmissioncode"); }
        }

        private string m_icEntitycode;

        [DataMember]
        public string icEntitycode
        {
            get { return m_icEntitycode; }
            set { SetValue(ref m_icEntitycode, value, "icEntitycode"); }
        }

        /// <summary>
        /// icExchList is typed as a single string, not a collection, so the property holds exactly
        /// whatever text is assigned.
        /// </summary>
        private string m_icExchList;

        [DataMember]
        public string icExchList
        {
            get { return m_icExchList; }
            set { SetValue(ref m_icExchList, value, "icExchList"); }
        }

        private string m_icFatcaCategory;

        [DataMember]
        public string icFatcaCategory
        {
            get { return m_icFatcaCategory; }
            set { SetValue(ref m_icFatcaCategory, value, "icFatcaCategory"); }
        }

        private string m_icFatherhusbandname;

        [DataMember]
        public string icFatherhusbandname
        {
            get { return m_icFatherhusbandname; }
            set { SetValue(ref m_icFatherhusbandname, value, "icFatherhusbandname"); }
        }

        /// <summary>
        /// icGIIFlag and icGIINo are independent; a number can be present whatever the flag holds.
        /// </summary>
        private string m_icGIIFlag;

        [DataMember]
        public string icGIIFlag
        {
            get { return m_icGIIFlag; }
            set { SetValue(ref m_icGIIFlag, value, "icGIIFlag"); }
        }

        private string m_icGIINo;

        [DataMember]
        public string icGIINo
        {
            get { return m_icGIINo; }
            set { SetValue(ref m_icGIINo, value, "icGIINo"); }
        }

        /// <summary>
        /// icIdType1 to icIdType4 are numbered slots. icPayIDNo1 to icPayIDNo4 and icTaxResi1 to
        /// icTaxResi4 use the same numbering, but no code matches slot n of one set to slot n of
        /// another.
        /// </summary>
        private string m_icIdType1;

        [DataMember]
        public string icIdType1
        {
            get { return m_icIdType1; }
            set { SetValue(ref m_icIdType1, value, "icIdType1"); }
        }

        private string m_icIdType2;

        [DataMember]
        public string icIdType2
        {
            get { return m_icIdType2; }
            set { SetValue(ref m_icIdType2, value, "icIdType2"); }
        }

        private string m_icIdType3;

        [DataMember]
        public string icIdType3
        {
            get { return m_icIdType3; }
            set { SetValue(ref m_icIdType3, value, "icIdType3"); }
        }

        private string m_icIdType4;

        [DataMember]
        public string icIdType4
        {
            get { return m_icIdType4; }
            set { SetValue(ref m_icIdType4, value, "icIdType4"); }
        }

        private string m_icMaritalstatus;

        [DataMember]
        public string icMaritalstatus
        {
            get { return m_icMaritalstatus; }
            set { SetValue(ref m_icMaritalstatus, value, "icMaritalstatus"); }
        }

        /// <summary>
        /// icMasterPancode capitalises "Pan", while icMasterpanrelationship does not. Both sort
        /// after icMaritalstatus because 's' (0x73) is above 'r' (0x72) at the sixth character.
        /// </summary>
        private string m_icMasterPancode;

        [DataMember]
        public string icMasterPancode
        {
            get { return m_icMasterPancode; }
            set { SetValue(ref m_icMasterPancode, value, "icMasterPancode"); }
        }

        private string m_icMasterpanrelationship;

        [DataMember]
        public string icMasterpanrelationship
        {
            get { return m_icMasterpanrelationship; }
            set { SetValue(ref m_icMasterpanrelationship, value, "icMasterpanrelationship"); }
        }

        private string m_icNRIproofcode;

        [DataMember]
        public string icNRIproofcode
        {
            get { return m_icNRIproofcode; }
            set { SetValue(ref m_icNRIproofcode, value, "icNRIproofcode"); }
        }

        private string m_icNameofpersondoingipv;

        [DataMember]
        public string icNameofpersondoingipv
        {
            get { return m_icNameofpersondoingipv; }
            set { SetValue(ref m_icNameofpersondoingipv, value, "icNameofpersondoingipv"); }
        }

        /// <summary>
        /// icNationalitycode is separate from the Cnationalitycode members with gur, se and th
        /// suffixes.
        /// </summary>
        private string m_icNationalitycode;

        [DataMember]
        public string icNationalitycode
        {
            get { return m_icNationalitycode; }
            set { SetValue(ref m_icNationalitycode, value, "icNationalitycode"); }
        }

        /// <summary>
        /// The wire name is exactly icNatureBusines, and its SH and TH twins use the same spelling.
        /// </summary>
        private string m_icNatureBusines;

        [DataMember]
        public string icNatureBusines
        {
            get { return m_icNatureBusines; }
            set { SetValue(ref m_icNatureBusines, value, "icNatureBusines"); }
        }

        private string m_icOccupationcode;

        [DataMember]
        public string icOccupationcode
        {
            get { return m_icOccupationcode; }
            set { SetValue(ref m_icOccupationcode, value, "icOccupationcode"); }
        }

        private string m_icOthercountrycode;

        [DataMember]
        public string icOthercountrycode
        {
            get { return m_icOthercountrycode; }
            set { SetValue(ref m_icOthercountrycode, value, "icOthercountrycode"); }
        }

        private string m_icOtheroccupation;

        [DataMember]
        public string icOtheroccupation
        {
            get { return m_icOtheroccupation; }
            set { SetValue(ref m_icOtheroccupation, value, "icOtheroccupation"); }
        }

        /// <summary>
        /// The icPan members sort as icPanExemptidProof, icPancopyenclosed, icPanexemptcode,
        /// icPanexempted, because 'E' (0x45) &lt; 'c' (0x63) &lt; 'e' (0x65), and "icPanexemptc"
        /// precedes "icPanexempte" since 'c' &lt; 'e'.
        /// </summary>
        private string m_icPanExemptidProof;

        [DataMember]
        public string icPanExemptidProof
        {
            get { return m_icPanExemptidProof; }
            set { SetValue(ref m_icPanExemptidProof, value, "icPanExemptidProof"); }
        }

        private string m_icPancopyenclosed;

        [DataMember]
        public string icPancopyenclosed
        {
            get { return m_icPancopyenclosed; }
            set { SetValue(ref m_icPancopyenclosed, value, "icPancopyenclosed"); }
        }

        private string m_icPanexemptcode;

        [DataMember]
        public string icPanexemptcode
        {
            get { return m_icPanexemptcode; }
            set { SetValue(ref m_icPanexemptcode, value, "icPanexemptcode"); }
        }

        private string m_icPanexempted;

        [DataMember]
        public string icPanexempted
        {
            get { return m_icPanexempted; }
            set { SetValue(ref m_icPanexempted, value, "icPanexempted"); }
        }

        /// <summary>
        /// icPayIDNo1 is a string, so identifier formats with letters or leading zeros are kept as
        /// entered.
        /// </summary>
        private string m_icPayIDNo1;

        [DataMember]
        public string icPayIDNo1
        {
            get { return m_icPayIDNo1; }
            set { SetValue(ref m_icPayIDNo1, value, "icPayIDNo1"); }
        }

        private string m_icPayIDNo2;

        [DataMember]
        public string icPayIDNo2
        {
            get { return m_icPayIDNo2; }
            set { SetValue(ref m_icPayIDNo2, value, "icPayIDNo2"); }
        }

        private string m_icPayIDNo3;

        [DataMember]
        public string icPayIDNo3
        {
            get { return m_icPayIDNo3; }
            set { SetValue(ref m_icPayIDNo3, value, "icPayIDNo3"); }
        }

        private string m_icPayIDNo4;

        [DataMember]
        public string icPayIDNo4
        {
            get { return m_icPayIDNo4; }
            set { SetValue(ref m_icPayIDNo4, value, "icPayIDNo4"); }
        }

        /// <summary>
        /// icPlaceofBirth precedes icPlaceofincorporation because 'B' (0x42) is below 'i' (0x69).
        /// </summary>
        private string m_icPlaceofBirth;

        [DataMember]
        public string icPlaceofBirth
        {
            get { return m_icPlaceofBirth; }
            set { SetValue(ref m_icPlaceofBirth, value, "icPlaceofBirth"); }
        }

        private string m_icPlaceofincorporation;

        [DataMember]
        public string icPlaceofincorporation
        {
            get { return m_icPlaceofincorporation; }
            set { SetValue(ref m_icPlaceofincorporation, value, "icPlaceofincorporation"); }
        }

        /// <summary>
        /// icResidentstatuscode is a plain string with no link to the InPerResident or InUSResident
        /// members.
        /// </summary>
        private string m_icResidentstatuscode;

        [DataMember]
        public string icResidentstatuscode
        {
            get { return m_icResidentstatuscode; }
            set { SetValue(ref m_icResidentstatuscode, value, "icResidentstatuscode"); }
        }

        /// <summary>
        /// Every icSH name has an icTH twin further down and a plain ic twin, each stored
        /// separately. Filling the plain member fills neither suffixed variant.
        /// </summary>
        private string m_icSHAddressTypeCode;

        [DataMember]
        public string icSHAddressTypeCode
        {
            get { return m_icSHAddressTypeCode; }
            set { SetValue(ref m_icSHAddressTypeCode, value, "icSHAddressTypeCode"); }
        }

        private string m_icSHCorpService;

        [DataMember]
        public string icSHCorpService
        {
            get { return m_icSHCorpService; }
            set { SetValue(ref m_icSHCorpService, value, "icSHCorpService"); }
        }

        private string m_icSHDataSource;

        [DataMember]
        public string icSHDataSource
        {
            get { return m_icSHDataSource; }
            set { SetValue(ref m_icSHDataSource, value, "icSHDataSource"); }
        }

        private string m_icSHExchList;

        [DataMember]
        public string icSHExchList
        {
            get { return m_icSHExchList; }
            set { SetValue(ref m_icSHExchList, value, "icSHExchList"); }
        }

        private string m_icSHFatcaCategory;

        [DataMember]
        public string icSHFatcaCategory
        {
            get { return m_icSHFatcaCategory; }
            set { SetValue(ref m_icSHFatcaCategory, value, "icSHFatcaCategory"); }
        }

        private string m_icSHGIIFlag;

        [DataMember]
        public string icSHGIIFlag
        {
            get { return m_icSHGIIFlag; }
            set { SetValue(ref m_icSHGIIFlag, value, "icSHGIIFlag"); }
        }

        private string m_icSHGIINo;

        [DataMember]
        public string icSHGIINo
        {
            get { return m_icSHGIINo; }
            set { SetValue(ref m_icSHGIINo, value, "icSHGIINo"); }
        }

        /// <summary>
        /// icSHIdType1 to icSHIdType4 mirror icIdType1 to icIdType4; an empty icSH slot does not
        /// fall back to the plain one.
        /// </summary>
        private string m_icSHIdType1;

        [DataMember]
        public string icSHIdType1
        {
            get { return m_icSHIdType1; }
            set { SetValue(ref m_icSHIdType1, value, "icSHIdType1"); }
        }

        private string m_icSHIdType2;

        [DataMember]
        public string icSHIdType2
        {
            get { return m_icSHIdType2; }
            set { SetValue(ref m_icSHIdType2, value, "icSHIdType2"); }
        }

        private string m_icSHIdType3;

        [DataMember]
        public string icSHIdType3
        {
            get { return m_icSHIdType3; }
            set { SetValue(ref m_icSHIdType3, value, "icSHIdType3"); }
        }

        private string m_icSHIdType4;

        [DataMember]
        public string icSHIdType4
        {
            get { return m_icSHIdType4; }
            set { SetValue(ref m_icSHIdType4, value, "icSHIdType4"); }
        }

        private string m_icSHNatureBusines;

        [DataMember]
        public string icSHNatureBusines
        {
            get { return m_icSHNatureBusines; }
            set { SetValue(ref m_icSHNatureBusines, value, "icSHNatureBusines"); }
        }

        /// <summary>
        /// icSHPayIDNo1 to icSHPayIDNo4 follow the same four-slot layout as the plain set.
        /// </summary>
        private string m_icSHPayIDNo1;

        [DataMember]
        public string icSHPayIDNo1
        {
            get { return m_icSHPayIDNo1; }
            set { SetValue(ref m_icSHPayIDNo1, value, "icSHPayIDNo1"); }
        }

        private string m_icSHPayIDNo2;

        [DataMember]
        public string icSHPayIDNo2
        {
            get { return m_icSHPayIDNo2; }
            set { SetValue(ref m_icSHPayIDNo2, value, "icSHPayIDNo2"); }
        }

        private string m_icSHPayIDNo3;

        [DataMember]
        public string icSHPayIDNo3
        {
            get { return m_icSHPayIDNo3; }
            set { SetValue(ref m_icSHPayIDNo3, value, "icSHPayIDNo3"); }
        }

        private string m_icSHPayIDNo4;

        [DataMember]
        public string icSHPayIDNo4
        {
            get { return m_icSHPayIDNo4; }
            set { SetValue(ref m_icSHPayIDNo4, value, "icSHPayIDNo4"); }
        }

        private string m_icSHPlaceofBirth;

        [DataMember]
        public string icSHPlaceofBirth
        {
            get { return m_icSHPlaceofBirth; }
            set { SetValue(ref m_icSHPlaceofBirth, value, "icSHPlaceofBirth"); }
        }

        /// <summary>
        /// icSHSourceWealth and icSHTaxExempCode are free text with no link to icSourceWealth or
        /// icTaxExempCode.
        /// </summary>
        private string m_icSHSourceWealth;

        [DataMember]
        public string icSHSourceWealth
        {
            get { return m_icSHSourceWealth; }
            set { SetValue(ref m_icSHSourceWealth, value, "icSHSourceWealth"); }
        }

        private string m_icSHTaxExempCode;

        [DataMember]
        public string icSHTaxExempCode
        {
            get { return m_icSHTaxExempCode; }
            set { SetValue(ref m_icSHTaxExempCode, value, "icSHTaxExempCode"); }
        }

        /// <summary>
        /// icSHTaxResi1 to icSHTaxResi4 are independent of the TaxPayReason1SH to TaxPayReason4SH
        /// members, and nothing pairs them by number.
        /// </summary>
        private string m_icSHTaxResi1;

        [DataMember]
        public string icSHTaxResi1
        {
            get { return m_icSHTaxResi1; }
            set { SetValue(ref m_icSHTaxResi1, value, "icSHTaxResi1"); }
        }

        private string m_icSHTaxResi2;

        [DataMember]
        public string icSHTaxResi2
        {
            get { return m_icSHTaxResi2; }
            set { SetValue(ref m_icSHTaxResi2, value, "icSHTaxResi2"); }
        }

        private string m_icSHTaxResi3;

        [DataMember]
        public string icSHTaxResi3
        {
            get { return m_icSHTaxResi3; }
            set { SetValue(ref m_icSHTaxResi3, value, "icSHTaxResi3"); }
        }

        private string m_icSHTaxResi4;

        [DataMember]
        public string icSHTaxResi4
        {
            get { return m_icSHTaxResi4; }
            set { SetValue(ref m_icSHTaxResi4, value, "icSHTaxResi4"); }
        }

        private string m_icSourceWealth;

        [DataMember]
        public string icSourceWealth
        {
            get { return m_icSourceWealth; }
            set { SetValue(ref m_icSourceWealth, value, "icSourceWealth"); }
        }

        /// <summary>
        /// The icTH group sorts after icSH because 'T' (0x54) is above 'S' (0x53), and before
        /// icTaxExempCode because 'H' (0x48) is below 'a' (0x61).
        /// </summary>
        private string m_icTHAddressTypeCode;

        [DataMember]
        public string icTHAddressTypeCode
        {
            get { return m_icTHAddressTypeCode; }
            set { SetValue(ref m_icTHAddressTypeCode, value, "icTHAddressTypeCode"); }
        }

        private string m_icTHCorpService;

        [DataMember]
        public string icTHCorpService
        {
            get { return m_icTHCorpService; }
            set { SetValue(ref m_icTHCorpService, value, "icTHCorpService"); }
        }

        private string m_icTHDataSource;

        [DataMember]
        public string icTHDataSource
        {
            get { return m_icTHDataSource; }
            set { SetValue(ref m_icTHDataSource, value, "icTHDataSource"); }
        }

        private string m_icTHExchList;

        [DataMember]
        public string icTHExchList
        {
            get { return m_icTHExchList; }
            set { SetValue(ref m_icTHExchList, value, "icTHExchList"); }
        }

        private string m_icTHFatcaCategory;

        [DataMember]
        public string icTHFatcaCategory
        {
            get { return m_icTHFatcaCategory; }
            set { SetValue(ref m_icTHFatcaCategory, value, "icTHFatcaCategory"); }
        }

        private string m_icTHGIIFlag;

        [DataMember]
        public string icTHGIIFlag
        {
            get { return m_icTHGIIFlag; }
            set { SetValue(ref m_icTHGIIFlag, value, "icTHGIIFlag"); }
        }

        private string m_icTHGIINo;

        [DataMember]
        public string icTHGIINo
        {
            get { return m_icTHGIINo; }
            set { SetValue(ref m_icTHGIINo, value, "icTHGIINo"); }
        }

        /// <summary>
        /// icTHIdType1 to icTHIdType4 mirror the plain and icSH slots.
        /// </summary>
        private string m_icTHIdType1;

        [DataMember]
        public string icTHIdType1
        {
            get { return m_icTHIdType1; }
            set { SetValue(ref m_icTHIdType1, value, "icTHIdType1"); }
        }

        private string m_icTHIdType2;

        [DataMember]
        public string icTHIdType2
        {
            get { return m_icTHIdType2; }
            set { SetValue(ref m_icTHIdType2, value, "icTHIdType2"); }
        }

        private string m_icTHIdType3;

        [DataMember]
        public string icTHIdType3
        {
            get { return m_icTHIdType3; }
            set { SetValue(ref m_icTHIdType3, value, "icTHIdType3"); }
        }

        private string m_icTHIdType4;

        [DataMember]
        public string icTHIdType4
        {
            get { return m_icTHIdType4; }
            set { SetValue(ref m_icTHIdType4, value, "icTHIdType4"); }
        }

        private string m_icTHNatureBusines;

        [DataMember]
        public string icTHNatureBusines
        {
            get { return m_icTHNatureBusines; }
            set { SetValue(ref m_icTHNatureBusines, value, "icTHNatureBusines"); }
        }

        /// <summary>
        /// icTHPayIDNo1 to icTHPayIDNo4 complete the third set of payment identifier slots.
        /// </summary>
        private string m_icTHPayIDNo1;

        [DataMember]
        public string icTHPayIDNo1
        {
            get { return m_icTHPayIDNo1; }
            set { SetValue(ref m_icTHPayIDNo1, value, "icTHPayIDNo1"); }
        }

        private string m_icTHPayIDNo2;

        [DataMember]
        public string icTHPayIDNo2
        {
            get { return m_icTHPayIDNo2; }
            set { SetValue(ref m_icTHPayIDNo2, value, "icTHPayIDNo2"); }
        }

        private string m_icTHPayIDNo3;

        [DataMember]
        public string icTHPayIDNo3
        {
            get { return m_icTHPayIDNo3; }
            set { SetValue(ref m_icTHPayIDNo3, value, "icTHPayIDNo3"); }
        }

        private string m_icTHPayIDNo4;

        [DataMember]
        public string icTHPayIDNo4
        {
            get { return m_icTHPayIDNo4; }
            set { SetValue(ref m_icTHPayIDNo4, value, "icTHPayIDNo4"); }
        }

        private string m_icTHPlaceofBirth;

        [DataMember]
        public string icTHPlaceofBirth
        {
            get { return m_icTHPlaceofBirth; }
            set { SetValue(ref m_icTHPlaceofBirth, value, "icTHPlaceofBirth"); }
        }

        private string m_icTHSourceWealth;

        [DataMember]
        public string icTHSourceWealth
        {
            get { return m_icTHSourceWealth; }
            set { SetValue(ref m_icTHSourceWealth, value, "icTHSourceWealth"); }
        }

        private string m_icTHTaxExempCode;

        [DataMember]
        public string icTHTaxExempCode
        {
            get { return m_icTHTaxExempCode; }
            set { SetValue(ref m_icTHTaxExempCode, value, "icTHTaxExempCode"); }
        }

        /// <summary>
        /// icTHTaxResi1 to icTHTaxResi4 are the last numbered ic slots.
        /// </summary>
        private string m_icTHTaxResi1;

        [DataMember]
        public string icTHTaxResi1
        {
            get { return m_icTHTaxResi1; }
            set { SetValue(ref m_icTHTaxResi1, value, "icTHTaxResi1"); }
        }

        private string m_icTHTaxResi2;

        [DataMember]
        public string icTHTaxResi2
        {
            get { return m_icTHTaxResi2; }
            set { SetValue(ref m_icTHTaxResi2, value, "icTHTaxResi2"); }
        }

        private string m_icTHTaxResi3;

        [DataMember]
        public string icTHTaxResi3
        {
            get { return m_icTHTaxResi3; }
            set { SetValue(ref m_icTHTaxResi3, value, "icTHTaxResi3"); }
        }

        private string m_icTHTaxResi4;

        [DataMember]
        public string icTHTaxResi4
        {
            get { return m_icTHTaxResi4; }
            set { SetValue(ref m_icTHTaxResi4, value, "icTHTaxResi4"); }
        }

        /// <summary>
        /// icTaxExempCode and icTaxResi1 to icTaxResi4 are the plain members that the icSH and icTH
        /// groups mirror.
        /// </summary>
        private string m_icTaxExempCode;

        [DataMember]
        public string icTaxExempCode
        {
            get { return m_icTaxExempCode; }
            set { SetValue(ref m_icTaxExempCode, value, "icTaxExempCode"); }
        }

        private string m_icTaxResi1;

        [DataMember]
        public string icTaxResi1
        {
            get { return m_icTaxResi1; }
            set { SetValue(ref m_icTaxResi1, value, "icTaxResi1"); }
        }

        private string m_icTaxResi2;

        [DataMember]
        public string icTaxResi2
        {
            get { return m_icTaxResi2; }
            set { SetValue(ref m_icTaxResi2, value, "icTaxResi2"); }
        }

        private string m_icTaxResi3;

        [DataMember]
        public string icTaxResi3
        {
            get { return m_icTaxResi3; }
            set { SetValue(ref m_icTaxResi3, value, "icTaxResi3"); }
        }

        private string m_icTaxResi4;

        [DataMember]
        public string icTaxResi4
        {
            get { return m_icTaxResi4; }
            set { SetValue(ref m_icTaxResi4, value, "icTaxResi4"); }
        }

        /// <summary>
        /// icUCCservicerequired precedes icclientcode because 'U' (0x55) is below 'c' (0x63). The
        /// icucc members later in the class are distinct names, since matching is case-sensitive.
        /// </summary>
        private string m_icUCCservicerequired;

        [DataMember]
        public string icUCCservicerequired
        {
            get { return m_icUCCservicerequired; }
            set { SetValue(ref m_icUCCservicerequired, value, "icUCCservicerequired"); }
        }

        /// <summary>
        /// icclientcode, icclientname and icuccclientname are three separate strings; none is
        /// filled from another.
        /// </summary>
        private string m_icclientcode;

        [DataMember]
        public string icclientcode
        {
            get { return m_icclientcode; }
            set { SetValue(ref m_icclientcode, value, "icclientcode"); }
        }

        private string m_icclientname;

        [DataMember]
        public string icclientname
        {
            get { return m_icclientname; }
            set { SetValue(ref m_icclientname, value, "icclientname"); }
        }

        /// <summary>
        /// iccterminal sorts after icclientname because at the fourth character 'l' (0x6C) is below
        /// 't' (0x74).
        /// </summary>
        private string m_iccterminal;

        [DataMember]
        public string iccterminal
        {
            get { return m_iccterminal; }
            set { SetValue(ref m_iccterminal, value, "iccterminal"); }
        }

        /// <summary>
        /// icdocipvcode and icdocipvdate are separate from dtIpvDateFH and dtIpvDateSH; each date
        /// defaults to DateTime.MinValue on its own.
        /// </summary>
        private string m_icdocipvcode;

        [DataMember]
        public string icdocipvcode
        {
            get { return m_icdocipvcode; }
            set { SetValue(ref m_icdocipvcode, value, "icdocipvcode"); }
        }

        private DateTime m_icdocipvdate;

        [DataMember]
        public DateTime icdocipvdate
        {
            get { return m_icdocipvdate; }
            set { SetValue(ref m_icdocipvdate, value, "icdocipvdate"); }
        }

        /// <summary>
        /// icelecbill, icelecbilldt and icelecprovider form one bill trio, as do the gas and tel
        /// members. Each part is set independently, so a bill number may arrive with an unset date.
        /// </summary>
        private string m_icelecbill;

        [DataMember]
        public string icelecbill
        {
            get { return m_icelecbill; }
            set { SetValue(ref m_icelecbill, value, "icelecbill"); }
        }

        private DateTime m_icelecbilldt;

        [DataMember]
        public DateTime icelecbilldt
        {
            get { return m_icelecbilldt; }
            set { SetValue(ref m_icelecbilldt, value, "icelecbilldt"); }
        }

        private string m_icelecprovider;

        [DataMember]
        public string icelecprovider
        {
            get { return m_icelecprovider; }
            set { SetValue(ref m_icelecprovider, value, "icelecprovider"); }
        }

        private string m_icfirmnumber;

        [DataMember]
        public string icfirmnumber
        {
            get { return m_icfirmnumber; }
            set { SetValue(ref m_icfirmnumber, value, "icfirmnumber"); }
        }

        /// <summary>
        /// icfname, icmname and iclname are stored separately. Nothing combines them into
        /// icclientname, icnameasperpan or icuccclientname.
        /// </summary>
        private string m_icfname;

        [DataMember]
        public string icfname
        {
            get { return m_icfname; }
            set { SetValue(ref m_icfname, value, "icfname"); }
        }

        private string m_icgasbill;

        [DataMember]
        public string icgasbill
        {
            get { return m_icgasbill; }
            set { SetValue(ref m_icgasbill, value, "icgasbill"); }
        }

        private DateTime m_icgasbilldt;

        [DataMember]
        public DateTime icgasbilldt
        {
            get { return m_icgasbilldt; }
            set { SetValue(ref m_icgasbilldt, value, "icgasbilldt"); }
        }

        private string m_icgasprovider;

        [DataMember]
        public string icgasprovider
        {
            get { return m_icgasprovider; }
            set { SetValue(ref m_icgasprovider, value, "icgasprovider"); }
        }

        /// <summary>
        /// icinscname, icinspolicy and icinspolicydt are independent; the policy date defaults to
        /// DateTime.MinValue.
        /// </summary>
        private string m_icinscname;

        [DataMember]
        public string icinscname
        {
            get { return m_icinscname; }
            set { SetValue(ref m_icinscname, value, "icinscname"); }
        }

        private string m_icinspolicy;

        [DataMember]
        public string icinspolicy
        {
            get { return m_icinspolicy; }
            set { SetValue(ref m_icinspolicy, value, "icinspolicy"); }
        }

        private DateTime m_icinspolicydt;

        [DataMember]
        public DateTime icinspolicydt
        {
            get { return m_icinspolicydt; }
            set { SetValue(ref m_icinspolicydt, value, "icinspolicydt"); }
        }

        /// <summary>
        /// icleasedate ends in "date", while the other groups use "dt". Ordinal order gives
        /// icleasedate, icleaseno, icleaseplace, since 'd' (0x64) &lt; 'n' (0x6E) &lt; 'p' (0x70).
        /// </summary>
        private DateTime m_icleasedate;

        [DataMember]
        public DateTime icleasedate
        {
            get { return m_icleasedate; }
            set { SetValue(ref m_icleasedate, value, "icleasedate"); }
        }

        private string m_icleaseno;

        [DataMember]
        public string icleaseno
        {
            get { return m_icleaseno; }
            set { SetValue(ref m_icleaseno, value, "icleaseno"); }
        }

        private string m_icleaseplace;

        [DataMember]
        public string icleaseplace
        {
            get { return m_icleaseplace; }
            set { SetValue(ref m_icleaseplace, value, "icleaseplace"); }
        }

        /// <summary>
        /// iclicensedt and iclicenseexpdt are two unrelated dates. No check keeps the expiry after
        /// the issue date, so any pair is accepted.
        /// </summary>
        private DateTime m_iclicensedt;

        [DataMember]
        public DateTime iclicensedt
        {
            get { return m_iclicensedt; }
            set { SetValue(ref m_iclicensedt, value, "iclicensedt"); }
        }

        private DateTime m_iclicenseexpdt;

        [DataMember]
        public DateTime iclicenseexpdt
        {
            get { return m_iclicenseexpdt; }
            set { SetValue(ref m_iclicenseexpdt, value, "iclicenseexpdt"); }
        }

        private string m_iclicenseno;

        [DataMember]
        public string iclicenseno
        {
            get { return m_iclicenseno; }
            set { SetValue(ref m_iclicenseno, value, "iclicenseno"); }
        }

        private string m_iclicenseplace;

        [DataMember]
        public string iclicenseplace
        {
            get { return m_iclicenseplace; }
            set { SetValue(ref m_iclicenseplace, value, "iclicenseplace"); }
        }

        private string m_iclname;

        [DataMember]
        public string iclname
        {
            get { return m_iclname; }
            set { SetValue(ref m_iclname, value, "iclname"); }
        }

        private string m_icmname;

        [DataMember]
        public string icmname
        {
            get { return m_icmname; }
            set { SetValue(ref m_icmname, value, "icmname"); }
        }

        /// <summary>
        /// icnameasperpan and icpancardno are free text; no format is applied to the card number
        /// here.
        /// </summary>
        private string m_icnameasperpan;

        [DataMember]
        public string icnameasperpan
        {
            get { return m_icnameasperpan; }
            set { SetValue(ref m_icnameasperpan, value, "icnameasperpan"); }
        }

        private string m_icpancardno;

        [DataMember]
        public string icpancardno
        {
            get { return m_icpancardno; }
            set { SetValue(ref m_icpancardno, value, "icpancardno"); }
        }

        /// <summary>
        /// icpassportdt and icpassportexpdt, like the licence dates, have no ordering check between
        /// them.
        /// </summary>
        private DateTime m_icpassportdt;

        [DataMember]
        public DateTime icpassportdt
        {
            get { return m_icpassportdt; }
            set { SetValue(ref m_icpassportdt, value, "icpassportdt"); }
        }

        private DateTime m_icpassportexpdt;

        [DataMember]
        public DateTime icpassportexpdt
        {
            get { return m_icpassportexpdt; }
            set { SetValue(ref m_icpassportexpdt, value, "icpassportexpdt"); }
        }

        private string m_icpassportno;

        [DataMember]
        public string icpassportno
        {
            get { return m_icpassportno; }
            set { SetValue(ref m_icpassportno, value, "icpassportno"); }
        }

        private string m_icpassportplace;

        [DataMember]
        public string icpassportplace
        {
            get { return m_icpassportplace; }
            set { SetValue(ref m_icpassportplace, value, "icpassportplace"); }
        }

        /// <summary>
        /// icrationcardno, icrationdt and icrationplace form a trio set piece by piece.
        /// </summary>
        private string m_icrationcardno;

        [DataMember]
        public string icrationcardno
        {
            get { return m_icrationcardno; }
            set { SetValue(ref m_icrationcardno, value, "icrationcardno"); }
        }

        private DateTime m_icrationdt;

        [DataMember]
        public DateTime icrationdt
        {
            get { return m_icrationdt; }
            set { SetValue(ref m_icrationdt, value, "icrationdt"); }
        }

        private string m_icrationplace;

        [DataMember]
        public string icrationplace
        {
            get { return m_icrationplace; }
            set { SetValue(ref m_icrationplace, value, "icrationplace"); }
        }

        /// <summary>
        /// icregauth, icregdt, icregno and icregplace are four independent members, written in
        /// ordinal order a, d, n, p.
        /// </summary>
        private string m_icregauth;

        [DataMember]
        public string icregauth
        {
            get { return m_icregauth; }
            set { SetValue(ref m_icregauth, value, "icregauth"); }
        }

        private DateTime m_icregdt;

        [DataMember]
        public DateTime icregdt
        {
            get { return m_icregdt; }
            set { SetValue(ref m_icregdt, value, "icregdt"); }
        }

        private string m_icregno;

        [DataMember]
        public string icregno
        {
            get { return m_icregno; }
            set { SetValue(ref m_icregno, value, "icregno"); }
        }

        private string m_icregplace;

        [DataMember]
        public string icregplace
        {
            get { return m_icregplace; }
            set { SetValue(ref m_icregplace, value, "icregplace"); }
        }

        /// <summary>
        /// icresiagdt, icresiagplace and icresiagreement share the "icresiag" prefix, and
        /// "icresiagdt" sorts first since 'd' (0x64) is below 'p' (0x70) and 'r' (0x72).
        /// </summary>
        private DateTime m_icresiagdt;

        [DataMember]
        public DateTime icresiagdt
        {
            get { return m_icresiagdt; }
            set { SetValue(ref m_icresiagdt, value, "icresiagdt"); }
        }

        private string m_icresiagplace;

        [DataMember]
        public string icresiagplace
        {
            get { return m_icresiagplace; }
            set { SetValue(ref m_icresiagplace, value, "icresiagplace"); }
        }

        private string m_icresiagreement;

        [DataMember]
        public string icresiagreement
        {
            get { return m_icresiagreement; }
            set { SetValue(ref m_icresiagreement, value, "icresiagreement"); }
        }

        /// <summary>
        /// icsocbilldt, icsocbillmaint and icsocname form a group written in that order.
        /// </summary>
        private DateTime m_icsocbilldt;

        [DataMember]
        public DateTime icsocbilldt
        {
            get { return m_icsocbilldt; }
            set { SetValue(ref m_icsocbilldt, value, "icsocbilldt"); }
        }

        private string m_icsocbillmaint;

        [DataMember]
        public string icsocbillmaint
        {
            get { return m_icsocbillmaint; }
            set { SetValue(ref m_icsocbillmaint, value, "icsocbillmaint"); }
        }

        private string m_icsocname;

        [DataMember]
        public string icsocname
        {
            get { return m_icsocname; }
            set { SetValue(ref m_icsocname, value, "icsocname"); }
        }

        /// <summary>
        /// ictelbill, ictelbilldt and ictelprovider follow the same trio pattern as the elec and
        /// gas bills.
        /// </summary>
        private string m_ictelbill;

        [DataMember]
        public string ictelbill
        {
            get { return m_ictelbill; }
            set { SetValue(ref m_ictelbill, value, "ictelbill"); }
        }

        private DateTime m_ictelbilldt;

        [DataMember]
        public DateTime ictelbilldt
        {
            get { return m_ictelbilldt; }
            set { SetValue(ref m_ictelbilldt, value, "ictelbilldt"); }
        }

        private string m_ictelprovider;

        [DataMember]
        public string ictelprovider
        {
            get { return m_ictelprovider; }
            set { SetValue(ref m_ictelprovider, value, "ictelprovider"); }
        }

        /// <summary>
        /// The icucc members sort after ictelprovider because 'u' (0x75) is above 't' (0x74).
        /// </summary>
        private string m_icucccategory;

        [DataMember]
        public string icucccategory
        {
            get { return m_icucccategory; }
            set { SetValue(ref m_icucccategory, value, "icucccategory"); }
        }

        private string m_icuccclientname;

        [DataMember]
        public string icuccclientname
        {
            get { return m_icuccclientname; }
            set { SetValue(ref m_icuccclientname, value, "icuccclientname"); }
        }

        private string m_icucccontactperson;

        [DataMember]
        public string icucccontactperson
        {
            get { return m_icucccontactperson; }
            set { SetValue(ref m_icucccontactperson, value, "icucccontactperson"); }
        }

        private DateTime m_icuccdtagreement;

        [DataMember]
        public DateTime icuccdtagreement
        {
            get { return m_icuccdtagreement; }
            set { SetValue(ref m_icuccdtagreement, value, "icuccdtagreement"); }
        }

        /// <summary>
        /// icuccdtdob and icuccdtagreement are DateTime values, so an unset birth or agreement date
        /// is DateTime.MinValue, never null.
        /// </summary>
        private DateTime m_icuccdtdob;

        [DataMember]
        public DateTime icuccdtdob
        {
            get { return m_icuccdtdob; }
            set { SetValue(ref m_icuccdtdob, value, "icuccdtdob"); }
        }

        /// <summary>
        /// icuseraction accepts any text; the property neither limits it to particular values nor
        /// acts on it.
        /// </summary>
        private string m_icuseraction;

        [DataMember]
        public string icuseraction
        {
            get { return m_icuseraction; }
            set { SetValue(ref m_icuseraction, value, "icuseraction"); }
        }

        /// <summary>
        /// The icvoter members are last in ordinal order because 'v' (0x76) is the highest leading
        /// letter after "ic".
        /// </summary>
        private DateTime m_icvoterdt;

        [DataMember]
        public DateTime icvoterdt
        {
            get { return m_icvoterdt; }
            set { SetValue(ref m_icvoterdt, value, "icvoterdt"); }
        }

        private string m_icvoterid;

        [DataMember]
        public string icvoterid
        {
            get { return m_icvoterid; }
            set { SetValue(ref m_icvoterid, value, "icvoterid"); }
        }

        private string m_icvoterplace;

        [DataMember]
        public string icvoterplace
        {
            get { return m_icvoterplace; }
            // A new member needs a private field, a property whose SetValue literal matches its
            // name exactly, and a DataMember attribute. Its place on the wire follows ordinal name
            // order, not where it is declared.
            set { SetValue(ref m_icvoterplace, value, "icvoterplace"); }
        }
    }
}
