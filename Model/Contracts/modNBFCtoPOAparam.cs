/*
 * Gathers the inputs of an NBFC-to-POA request into one data contract: selection lists, a
 * beneficiary and a settlement item, several dates, string filters, DP and pledgee codes, and many
 * int switches and markups. Each property stores into its private m_ field through ModelBase's
 * SetValue, passing the field by reference and the property name as a literal. The compiler does
 * not tie that literal to the property, so a rename must edit both. With no Name or Order given,
 * each wire name is the property name, and DataContractSerializer writes the members in
 * alphabetical order, not declaration order.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modNBFCtoPOAparam : ModelBase<modNBFCtoPOAparam>
    {
        /// <summary>
        /// The lists have no initializer, and DataContractSerializer does not run constructors, so
        /// each list stays null until a caller or the incoming message sets it. Check for null
        /// before enumerating.
        /// </summary>
        private List<ComboBoxData> m_SelectedCriteria;

        [DataMember]
        public List<ComboBoxData> SelectedCriteria
        {
            get { return m_SelectedCriteria; }
            set { SetValue(ref m_SelectedCriteria, value, "SelectedCriteria"); }
        }

        /// <summary>
        /// Null and an empty list are distinct here. A member missing from the message stays null,
        /// while an empty list deserializes as an empty list.
        /// </summary>
        private List<BranchHoldDetails> m_SelectedBranch;

        [DataMember]
        public List<BranchHoldDetails> SelectedBranch
        {
            get { return m_SelectedBranch; }
            set { SetValue(ref m_SelectedBranch, value, "SelectedBranch"); }
        }

        /// <summary>
        /// SelectedDp and SelectedBeneficiary share the GetBenMaster type, one as a list and one as
        /// a single item. Nothing in this class requires the single item to be in the list.
        /// </summary>
        private List<GetBenMaster> m_SelectedDp;

        [DataMember]
        public List<GetBenMaster> SelectedDp
        {
            get { return m_SelectedDp; }
            set { SetValue(ref m_SelectedDp, value, "SelectedDp"); }
        }

        private GetBenMaster m_SelectedBeneficiary;

        [DataMember]
        public GetBenMaster SelectedBeneficiary
        {
            get { return m_SelectedBeneficiary; }
            set { SetValue(ref m_SelectedBeneficiary, value, "SelectedBeneficiary"); }
        }

        /// <summary>
        /// DateSetting is free text. The shown code does not limit it to particular values, so any
        /// validation falls to the code that reads it.
        /// </summary>
        private string m_DateSetting;

        [DataMember]
        public string DateSetting
        {
            get { return m_DateSetting; }
            set { SetValue(ref m_DateSetting, value, "DateSetting"); }
        }

        /// <summary>
        /// Non-nullable dates such as Execdt default to DateTime.MinValue when never set, so an
        /// unset value cannot be told apart from a deliberate minimum date.
        /// </summary>
        private DateTime m_Execdt;

        [DataMember]
        public DateTime Execdt
        {
            get { return m_Execdt; }
            set { SetValue(ref m_Execdt, value, "Execdt"); }
        }

        private DateTime m_PoaHldgdt;

        [DataMember]
        public DateTime PoaHldgdt
        {
            get { return m_PoaHldgdt; }
            set { SetValue(ref m_PoaHldgdt, value, "PoaHldgdt"); }
        }

        private DateTime m_Poadate;

        [DataMember]
        public DateTime Poadate
        {
            get { return m_Poadate; }
            set { SetValue(ref m_Poadate, value, "Poadate"); }
        }

        /// <summary>
        /// Transferdt is nullable, unlike Trasdt below, so null can mark a missing date; readers
        /// must handle the case where HasValue is false.
        /// </summary>
        private DateTime? m_Transferdt;

        [DataMember]
        public DateTime? Transferdt
        {
            get { return m_Transferdt; }
            set { SetValue(ref m_Transferdt, value, "Transferdt"); }
        }

        private DateTime m_Trasdt;

        [DataMember]
        public DateTime Trasdt
        {
            get { return m_Trasdt; }
            set { SetValue(ref m_Trasdt, value, "Trasdt"); }
        }

        /// <summary>
        /// This is the only floating-point input. The markups and haircut further down are ints and
        /// cannot hold fractions: 2.5 fits here, but would have to be rounded to go into
        /// tnSpanmarkup.
        /// </summary>
        private double m_tnAdditionalpercentage;

        [DataMember]
        public double tnAdditionalpercentage
        {
            get { return m_tnAdditionalpercentage; }
            set { SetValue(ref m_tnAdditionalpercentage, value, "tnAdditionalpercentage"); }
        }

        /// <summary>
        /// DisableCtrl is the only bool in this class and is serialized with the rest of the
        /// request; the other switches are ints.
        /// </summary>
        private bool m_DisableCtrl;

        [DataMember]
        public bool DisableCtrl
        {
            get { return m_DisableCtrl; }
            set { SetValue(ref m_DisableCtrl, value, "DisableCtrl"); }
        }

        /// <summary>
        /// Startdt and Enddt are nullable, while tdStartdate and tdEnddate are not. Nothing here
        /// checks that a start comes before its end, so a start later than its end is accepted as
        /// it is.
        /// </summary>
        private DateTime? m_Enddt;

        [DataMember]
        public DateTime? Enddt
        {
            get { return m_Enddt; }
            set { SetValue(ref m_Enddt, value, "Enddt"); }
        }

        private DateTime m_Marketdt;

        [DataMember]
        public DateTime Marketdt
        {
            get { return m_Marketdt; }
            set { SetValue(ref m_Marketdt, value, "Marketdt"); }
        }

        private DateTime? m_Startdt;

        [DataMember]
        public DateTime? Startdt
        {
            get { return m_Startdt; }
            set { SetValue(ref m_Startdt, value, "Startdt"); }
        }

        private DateTime m_Vardt;

        [DataMember]
        public DateTime Vardt
        {
            get { return m_Vardt; }
            set { SetValue(ref m_Vardt, value, "Vardt"); }
        }

        /// <summary>
        /// creason and the string filters further down accept null or empty text, and the shown
        /// code applies no validation or trimming.
        /// </summary>
        private string m_creason;

        [DataMember]
        public string creason
        {
            get { return m_creason; }
            set { SetValue(ref m_creason, value, "creason"); }
        }

        private string m_tcStatusfilter;

        [DataMember]
        public string tcStatusfilter
        {
            get { return m_tcStatusfilter; }
            set { SetValue(ref m_tcStatusfilter, value, "tcStatusfilter"); }
        }

        /// <summary>
        /// tdFinupto, tdPledgedate, tdSpandate and tdTranplus2date are non-nullable. Each is always
        /// written to the message, as DateTime.MinValue if it was never set.
        /// </summary>
        private DateTime m_tdFinupto;

        [DataMember]
        public DateTime tdFinupto
        {
            get { return m_tdFinupto; }
            set { SetValue(ref m_tdFinupto, value, "tdFinupto"); }
        }

        private DateTime m_tdPledgedate;

        [DataMember]
        public DateTime tdPledgedate
        {
            get { return m_tdPledgedate; }
            set { SetValue(ref m_tdPledgedate, value, "tdPledgedate"); }
        }

        private DateTime m_tdSpandate;

        [DataMember]
        public DateTime tdSpandate
        {
            get { return m_tdSpandate; }
            set { SetValue(ref m_tdSpandate, value, "tdSpandate"); }
        }

        private DateTime m_tdTranplus2date;

        [DataMember]
        public DateTime tdTranplus2date
        {
            get { return m_tdTranplus2date; }
            set { SetValue(ref m_tdTranplus2date, value, "tdTranplus2date"); }
        }

        /// <summary>
        /// FirmCode is text. Formula is an int whose values have no meaning defined in the shown
        /// code.
        /// </summary>
        private string m_FirmCode;

        [DataMember]
        public string FirmCode
        {
            get { return m_FirmCode; }
            set { SetValue(ref m_FirmCode, value, "FirmCode"); }
        }

        private int m_Formula;

        [DataMember]
        public int Formula
        {
            get { return m_Formula; }
            set { SetValue(ref m_Formula, value, "Formula"); }
        }

        /// <summary>
        /// Holds a single getSettlementMaster item rather than a list, so only one settlement entry
        /// travels with the request through this member.
        /// </summary>
        private getSettlementMaster m_SelectedBseEXchItem;

        [DataMember]
        public getSettlementMaster SelectedBseEXchItem
        {
            get { return m_SelectedBseEXchItem; }
            set { SetValue(ref m_SelectedBseEXchItem, value, "SelectedBseEXchItem"); }
        }

        /// <summary>
        /// multicombo and settle2 are plain strings, and no format is enforced on them here.
        /// </summary>
        private string m_multicombo;

        [DataMember]
        public string multicombo
        {
            get { return m_multicombo; }
            set { SetValue(ref m_multicombo, value, "multicombo"); }
        }

        private string m_settle2;

        [DataMember]
        public string settle2
        {
            get { return m_settle2; }
            set { SetValue(ref m_settle2, value, "settle2"); }
        }

        private string m_tcBeneficiaryfilter;

        [DataMember]
        public string tcBeneficiaryfilter
        {
            get { return m_tcBeneficiaryfilter; }
            set { SetValue(ref m_tcBeneficiaryfilter, value, "tcBeneficiaryfilter"); }
        }

        private string m_tcBentransfertofilter;

        [DataMember]
        public string tcBentransfertofilter
        {
            get { return m_tcBentransfertofilter; }
            set { SetValue(ref m_tcBentransfertofilter, value, "tcBentransfertofilter"); }
        }

        private string m_tcDematfilter;

        [DataMember]
        public string tcDematfilter
        {
            get { return m_tcDematfilter; }
            set { SetValue(ref m_tcDematfilter, value, "tcDematfilter"); }
        }

        private string m_tcEntryDoneAt;

        [DataMember]
        public string tcEntryDoneAt
        {
            get { return m_tcEntryDoneAt; }
            set { SetValue(ref m_tcEntryDoneAt, value, "tcEntryDoneAt"); }
        }

        /// <summary>
        /// The from-DP code and id, and the pledgee DP code and id further down, are set
        /// separately. No code in this class keeps each pair consistent.
        /// </summary>
        private string m_tcFromdpcode;

        [DataMember]
        public string tcFromdpcode
        {
            get { return m_tcFromdpcode; }
            set { SetValue(ref m_tcFromdpcode, value, "tcFromdpcode"); }
        }

        private string m_tcFromdpid;

        [DataMember]
        public string tcFromdpid
        {
            get { return m_tcFromdpid; }
            set { SetValue(ref m_tcFromdpid, value, "tcFromdpid"); }
        }

        private string m_tcIncludesebimtf;

        [DataMember]
        public string tcIncludesebimtf
        {
            get { return m_tcIncludesebimtf; }
            set { SetValue(ref m_tcIncludesebimtf, value, "tcIncludesebimtf"); }
        }

        /// <summary>
        /// tcMachinIP is a plain string, and no address format is checked.
        /// </summary>
        private string m_tcMachinIP;

        [DataMember]
        public string tcMachinIP
        {
            get { return m_tcMachinIP; }
            set { SetValue(ref m_tcMachinIP, value, "tcMachinIP"); }
        }

        private string m_tcNodelfilter;

        [DataMember]
        public string tcNodelfilter
        {
            get { return m_tcNodelfilter; }
            set { SetValue(ref m_tcNodelfilter, value, "tcNodelfilter"); }
        }

        private string m_tcPhysicalfilter;

        [DataMember]
        public string tcPhysicalfilter
        {
            get { return m_tcPhysicalfilter; }
            set { SetValue(ref m_tcPhysicalfilter, value, "tcPhysicalfilter"); }
        }

        private string m_tcPledgeecode;

        [DataMember]
        public string tcPledgeecode
        {
            get { return m_tcPledgeecode; }
            set { SetValue(ref m_tcPledgeecode, value, "tcPledgeecode"); }
        }

        private string m_tcSettlementfilter;

        [DataMember]
        public string tcSettlementfilter
        {
            get { return m_tcSettlementfilter; }
            set { SetValue(ref m_tcSettlementfilter, value, "tcSettlementfilter"); }
        }

        private string m_tcToPledgeedpcode;

        [DataMember]
        public string tcToPledgeedpcode
        {
            get { return m_tcToPledgeedpcode; }
            set { SetValue(ref m_tcToPledgeedpcode, value, "tcToPledgeedpcode"); }
        }

        private string m_tcToPledgeedpid;

        [DataMember]
        public string tcToPledgeedpid
        {
            get { return m_tcToPledgeedpid; }
            set { SetValue(ref m_tcToPledgeedpid, value, "tcToPledgeedpid"); }
        }

        /// <summary>
        /// tcXmlfile holds text, not bytes. Its whole content is serialized inline with the rest of
        /// the request, so its size adds directly to the message.
        /// </summary>
        private string m_tcXmlfile;

        [DataMember]
        public string tcXmlfile
        {
            get { return m_tcXmlfile; }
            set { SetValue(ref m_tcXmlfile, value, "tcXmlfile"); }
        }

        /// <summary>
        /// tcoption is a free string option with no fixed set of values defined here.
        /// </summary>
        private string m_tcoption;

        [DataMember]
        public string tcoption
        {
            get { return m_tcoption; }
            set { SetValue(ref m_tcoption, value, "tcoption"); }
        }

        /// <summary>
        /// A second non-nullable start and end pair sits around tdPayoutdate. Unlike Startdt and
        /// Enddt, these cannot be null and default to DateTime.MinValue.
        /// </summary>
        private DateTime m_tdEnddate;

        [DataMember]
        public DateTime tdEnddate
        {
            get { return m_tdEnddate; }
            set { SetValue(ref m_tdEnddate, value, "tdEnddate"); }
        }

        private DateTime m_tdPayoutdate;

        [DataMember]
        public DateTime tdPayoutdate
        {
            get { return m_tdPayoutdate; }
            set { SetValue(ref m_tdPayoutdate, value, "tdPayoutdate"); }
        }

        private DateTime m_tdStartdate;

        [DataMember]
        public DateTime tdStartdate
        {
            get { return m_tdStartdate; }
            set { SetValue(ref m_tdStartdate, value, "tdStartdate"); }
        }

        /// <summary>
        /// The int switches from here on default to 0 when unset and accept any int. The shown code
        /// does not restrict them to 0 and 1.
        /// </summary>
        private int m_nIncludeExpectpayout;

        [DataMember]
        public int nIncludeExpectpayout
        {
            get { return m_nIncludeExpectpayout; }
            set { SetValue(ref m_nIncludeExpectpayout, value, "nIncludeExpectpayout"); }
        }

        private int m_nPoawithnbfc;

        [DataMember]
        public int nPoawithnbfc
        {
            get { return m_nPoawithnbfc; }
            set { SetValue(ref m_nPoawithnbfc, value, "nPoawithnbfc"); }
        }

        private int m_tnApplyelmrate;

        [DataMember]
        public int tnApplyelmrate
        {
            get { return m_tnApplyelmrate; }
            set { SetValue(ref m_tnApplyelmrate, value, "tnApplyelmrate"); }
        }

        private int m_tnClearbalance;

        [DataMember]
        public int tnClearbalance
        {
            get { return m_tnClearbalance; }
            set { SetValue(ref m_tnClearbalance, value, "tnClearbalance"); }
        }

        /// <summary>
        /// tnCompanyhaircut and the markup values are whole numbers only; a fractional rate cannot
        /// be stored in them without rounding.
        /// </summary>
        private int m_tnCompanyhaircut;

        [DataMember]
        public int tnCompanyhaircut
        {
            get { return m_tnCompanyhaircut; }
            set { SetValue(ref m_tnCompanyhaircut, value, "tnCompanyhaircut"); }
        }

        private int m_tnDonotSquareoff;

        [DataMember]
        public int tnDonotSquareoff
        {
            get { return m_tnDonotSquareoff; }
            set { SetValue(ref m_tnDonotSquareoff, value, "tnDonotSquareoff"); }
        }

        private int m_tnExchangepledge;

        [DataMember]
        public int tnExchangepledge
        {
            get { return m_tnExchangepledge; }
            set { SetValue(ref m_tnExchangepledge, value, "tnExchangepledge"); }
        }

        private int m_tnExcluderepledge;

        [DataMember]
        public int tnExcluderepledge
        {
            get { return m_tnExcluderepledge; }
            set { SetValue(ref m_tnExcluderepledge, value, "tnExcluderepledge"); }
        }

        private int m_tnIgnoreelm;

        [DataMember]
        public int tnIgnoreelm
        {
            get { return m_tnIgnoreelm; }
            set { SetValue(ref m_tnIgnoreelm, value, "tnIgnoreelm"); }
        }

        private int m_tnIgnoresebimtfclient;

        [DataMember]
        public int tnIgnoresebimtfclient
        {
            get { return m_tnIgnoresebimtfclient; }
            set { SetValue(ref m_tnIgnoresebimtfclient, value, "tnIgnoresebimtfclient"); }
        }

        private int m_tnIncludebenmargin;

        [DataMember]
        public int tnIncludebenmargin
        {
            get { return m_tnIncludebenmargin; }
            set { SetValue(ref m_tnIncludebenmargin, value, "tnIncludebenmargin"); }
        }

        private int m_tnIncludecashvar;

        [DataMember]
        public int tnIncludecashvar
        {
            get { return m_tnIncludecashvar; }
            set { SetValue(ref m_tnIncludecashvar, value, "tnIncludecashvar"); }
        }

        private int m_tnIncludemargin;

        [DataMember]
        public int tnIncludemargin
        {
            get { return m_tnIncludemargin; }
            set { SetValue(ref m_tnIncludemargin, value, "tnIncludemargin"); }
        }

        private int m_tnNbfceligiblescrips;

        [DataMember]
        public int tnNbfceligiblescrips
        {
            get { return m_tnNbfceligiblescrips; }
            set { SetValue(ref m_tnNbfceligiblescrips, value, "tnNbfceligiblescrips"); }
        }

        /// <summary>
        /// tnNormalTransfer and tnReverseTransfer are separate ints, so both may be set at once;
        /// nothing here makes them mutually exclusive.
        /// </summary>
        private int m_tnNormalTransfer;

        [DataMember]
        public int tnNormalTransfer
        {
            get { return m_tnNormalTransfer; }
            set { SetValue(ref m_tnNormalTransfer, value, "tnNormalTransfer"); }
        }

        private int m_tnOnlyunpledge;

        [DataMember]
        public int tnOnlyunpledge
        {
            get { return m_tnOnlyunpledge; }
            set { SetValue(ref m_tnOnlyunpledge, value, "tnOnlyunpledge"); }
        }

        private int m_tnProductshortage;

        [DataMember]
        public int tnProductshortage
        {
            get { return m_tnProductshortage; }
            set { SetValue(ref m_tnProductshortage, value, "tnProductshortage"); }
        }

        private int m_tnReverseTransfer;

        [DataMember]
        public int tnReverseTransfer
        {
            get { return m_tnReverseTransfer; }
            set { SetValue(ref m_tnReverseTransfer, value, "tnReverseTransfer"); }
        }

        private int m_tnReversemarkup;

        [DataMember]
        public int tnReversemarkup
        {
            get { return m_tnReversemarkup; }
            set { SetValue(ref m_tnReversemarkup, value, "tnReversemarkup"); }
        }

        /// <summary>
        /// The Sebimtf values are independent ints, and this class applies no cross-checks between
        /// them.
        /// </summary>
        private int m_tnSebimtfcredit;

        [DataMember]
        public int tnSebimtfcredit
        {
            get { return m_tnSebimtfcredit; }
            set { SetValue(ref m_tnSebimtfcredit, value, "tnSebimtfcredit"); }
        }

        private int m_tnSebimtfdisapprovedscrips;

        [DataMember]
        public int tnSebimtfdisapprovedscrips
        {
            get { return m_tnSebimtfdisapprovedscrips; }
            set { SetValue(ref m_tnSebimtfdisapprovedscrips, value, "tnSebimtfdisapprovedscrips"); }
        }

        private int m_tnSebimtfmarkup;

        [DataMember]
        public int tnSebimtfmarkup
        {
            get { return m_tnSebimtfmarkup; }
            set { SetValue(ref m_tnSebimtfmarkup, value, "tnSebimtfmarkup"); }
        }

        private int m_tnSebimtfshortage;

        [DataMember]
        public int tnSebimtfshortage
        {
            get { return m_tnSebimtfshortage; }
            set { SetValue(ref m_tnSebimtfshortage, value, "tnSebimtfshortage"); }
        }

        private int m_tnSebimtfshortageMovement;

        [DataMember]
        public int tnSebimtfshortageMovement
        {
            get { return m_tnSebimtfshortageMovement; }
            set { SetValue(ref m_tnSebimtfshortageMovement, value, "tnSebimtfshortageMovement"); }
        }

        /// <summary>
        /// tnSegmentid and tnToSegmentid form a from and to pair. Equal values are not rejected
        /// here.
        /// </summary>
        private int m_tnSegmentid;

        [DataMember]
        public int tnSegmentid
        {
            get { return m_tnSegmentid; }
            set { SetValue(ref m_tnSegmentid, value, "tnSegmentid"); }
        }

        private int m_tnSpanmarkup;

        [DataMember]
        public int tnSpanmarkup
        {
            get { return m_tnSpanmarkup; }
            set { SetValue(ref m_tnSpanmarkup, value, "tnSpanmarkup"); }
        }

        private int m_tnToSegmentid;

        [DataMember]
        public int tnToSegmentid
        {
            get { return m_tnToSegmentid; }
            set { SetValue(ref m_tnToSegmentid, value, "tnToSegmentid"); }
        }

        private int m_tnTurnovermarkup;

        [DataMember]
        public int tnTurnovermarkup
        {
            get { return m_tnTurnovermarkup; }
            set { SetValue(ref m_tnTurnovermarkup, value, "tnTurnovermarkup"); }
        }
    }
}
