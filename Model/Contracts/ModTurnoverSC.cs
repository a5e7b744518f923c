/*
 * Large parameter object of options: date ranges, a settlement range, client, branch, zone, region
 * and product filters, many int switches and two doubles. Each property writes its private field
 * through the inherited SetValue, passing the field by reference and its own name as a literal.
 * DataMember sits on the properties, so DataContractSerializer also deserializes through those
 * setters. A member missing from incoming data keeps its default: 0 for numbers, null for strings,
 * DateTime.MinValue for dates. On the wire the members are in alphabetical order, not in
 * declaration order.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// ModelBase is closed over this class itself; a subclass would still pass ModTurnoverSC as the
    /// type argument.
    /// </summary>
    [DataContract]
    public class ModTurnoverSC : ModelBase<ModTurnoverSC>
    {
        /// <summary>
        /// Int selector with no range check here; any int is stored as given.
        /// </summary>
        private int m_tnAngleselection;

        [DataMember]
        public int tnAngleselection
        {
            get { return m_tnAngleselection; }
            // The name is passed as a literal, so a rename must change the property and this
            // string together.
            set { SetValue(ref m_tnAngleselection, value, "tnAngleselection"); }
        }

        /// <summary>
        /// tcClientFilter differs from tcClientfilter further down only in letter case. Data
        /// contract member names are case-sensitive, so the two serialize as separate elements and
        /// setting one never changes the other.
        /// </summary>
        private string m_tcClientFilter;

        [DataMember]
        public string tcClientFilter
        {
            get { return m_tcClientFilter; }
            set { SetValue(ref m_tcClientFilter, value, "tcClientFilter"); }
        }

        /// <summary>
        /// Exchange code text; tnEntireexchange and tnIgnoreexchange are separate ints next to it.
        /// </summary>
        private string m_tcExchangecode;

        [DataMember]
        public string tcExchangecode
        {
            get { return m_tcExchangecode; }
            set { SetValue(ref m_tcExchangecode, value, "tcExchangecode"); }
        }

        /// <summary>
        /// tdEnddate and tdStartdate are independent; nothing here requires the start to be on or
        /// before the end, so callers must enforce that order.
        /// </summary>
        private DateTime m_tdEnddate;

        [DataMember]
        public DateTime tdEnddate
        {
            get { return m_tdEnddate; }
            set { SetValue(ref m_tdEnddate, value, "tdEnddate"); }
        }

        private DateTime m_tdStartdate;

        [DataMember]
        public DateTime tdStartdate
        {
            get { return m_tdStartdate; }
            set { SetValue(ref m_tdStartdate, value, "tdStartdate"); }
        }

        /// <summary>
        /// Book-type code string; tnEntirebooktype is a separate int, and nothing in this class
        /// ties the two together.
        /// </summary>
        private string m_tcBooktypecode;

        [DataMember]
        public string tcBooktypecode
        {
            get { return m_tcBooktypecode; }
            set { SetValue(ref m_tcBooktypecode, value, "tcBooktypecode"); }
        }

        /// <summary>
        /// tnEntirebooktype, tnEntireexchange and the other tnEntire* members are ints, not bools,
        /// so values other than 0 and 1 are accepted.
        /// </summary>
        private int m_tnEntirebooktype;

        [DataMember]
        public int tnEntirebooktype
        {
            get { return m_tnEntirebooktype; }
            set { SetValue(ref m_tnEntirebooktype, value, "tnEntirebooktype"); }
        }

        private int m_tnEntireexchange;

        [DataMember]
        public int tnEntireexchange
        {
            get { return m_tnEntireexchange; }
            set { SetValue(ref m_tnEntireexchange, value, "tnEntireexchange"); }
        }

        /// <summary>
        /// tnPageSkip is a plain int; a negative value is not rejected here.
        /// </summary>
        private int m_tnPageSkip;

        [DataMember]
        public int tnPageSkip
        {
            get { return m_tnPageSkip; }
            set { SetValue(ref m_tnPageSkip, value, "tnPageSkip"); }
        }

        private string m_tcFirmFilter;

        [DataMember]
        public string tcFirmFilter
        {
            get { return m_tcFirmFilter; }
            set { SetValue(ref m_tcFirmFilter, value, "tcFirmFilter"); }
        }

        /// <summary>
        /// The start and end client code and name fields form two independent pairs; as with the
        /// dates, nothing orders start before end.
        /// </summary>
        private string m_tcEndclientcode;

        [DataMember]
        public string tcEndclientcode
        {
            get { return m_tcEndclientcode; }
            set { SetValue(ref m_tcEndclientcode, value, "tcEndclientcode"); }
        }

        private string m_tcEndclientname;

        [DataMember]
        public string tcEndclientname
        {
            get { return m_tcEndclientname; }
            set { SetValue(ref m_tcEndclientname, value, "tcEndclientname"); }
        }

        private string m_tcStartclientcode;

        [DataMember]
        public string tcStartclientcode
        {
            get { return m_tcStartclientcode; }
            set { SetValue(ref m_tcStartclientcode, value, "tcStartclientcode"); }
        }

        private string m_tcStartclientname;

        [DataMember]
        public string tcStartclientname
        {
            get { return m_tcStartclientname; }
            set { SetValue(ref m_tcStartclientname, value, "tcStartclientname"); }
        }

        /// <summary>
        /// tnIncludefobalance, tnIgnorefirmnumber, tnTransfermodeclearance and tnTurnonStrike are
        /// int switches; each keeps its own casing in the SetValue literal, which must stay equal
        /// to the property name.
        /// </summary>
        private int m_tnIncludefobalance;

        [DataMember]
        public int tnIncludefobalance
        {
            get { return m_tnIncludefobalance; }
            set { SetValue(ref m_tnIncludefobalance, value, "tnIncludefobalance"); }
        }

        private int m_tnIgnorefirmnumber;

        [DataMember]
        public int tnIgnorefirmnumber
        {
            get { return m_tnIgnorefirmnumber; }
            set { SetValue(ref m_tnIgnorefirmnumber, value, "tnIgnorefirmnumber"); }
        }

        private int m_tnTransfermodeclearance;

        [DataMember]
        public int tnTransfermodeclearance
        {
            get { return m_tnTransfermodeclearance; }
            set { SetValue(ref m_tnTransfermodeclearance, value, "tnTransfermodeclearance"); }
        }

        private int m_tnTurnonStrike;

        [DataMember]
        public int tnTurnonStrike
        {
            get { return m_tnTurnonStrike; }
            set { SetValue(ref m_tnTurnonStrike, value, "tnTurnonStrike"); }
        }

        private string m_tcClientCode;

        [DataMember]
        public string tcClientCode
        {
            get { return m_tcClientCode; }
            set { SetValue(ref m_tcClientCode, value, "tcClientCode"); }
        }

        /// <summary>
        /// tcClientFilterString is a third client-filter member, distinct from both tcClientFilter
        /// and tcClientfilter.
        /// </summary>
        private string m_tcClientFilterString;

        [DataMember]
        public string tcClientFilterString
        {
            get { return m_tcClientFilterString; }
            set { SetValue(ref m_tcClientFilterString, value, "tcClientFilterString"); }
        }

        /// <summary>
        /// tcProductfilter and tcProducttype are strings while tnProductcode is an int, so
        /// comparing the code with text needs a conversion.
        /// </summary>
        private string m_tcProductfilter;

        [DataMember]
        public string tcProductfilter
        {
            get { return m_tcProductfilter; }
            set { SetValue(ref m_tcProductfilter, value, "tcProductfilter"); }
        }

        private string m_tcProducttype;

        [DataMember]
        public string tcProducttype
        {
            get { return m_tcProducttype; }
            set { SetValue(ref m_tcProducttype, value, "tcProducttype"); }
        }

        /// <summary>
        /// tdFoPayindate, tdFopayoutdate, tdFundedstockdate and tdSqoffdate are all
        /// DateTime.MinValue when not set, and this class does not tell that apart from a chosen
        /// date.
        /// </summary>
        private DateTime m_tdFoPayindate;

        [DataMember]
        public DateTime tdFoPayindate
        {
            get { return m_tdFoPayindate; }
            set { SetValue(ref m_tdFoPayindate, value, "tdFoPayindate"); }
        }

        private DateTime m_tdFopayoutdate;

        [DataMember]
        public DateTime tdFopayoutdate
        {
            get { return m_tdFopayoutdate; }
            set { SetValue(ref m_tdFopayoutdate, value, "tdFopayoutdate"); }
        }

        private DateTime m_tdFundedstockdate;

        [DataMember]
        public DateTime tdFundedstockdate
        {
            get { return m_tdFundedstockdate; }
            set { SetValue(ref m_tdFundedstockdate, value, "tdFundedstockdate"); }
        }

        private DateTime m_tdSqoffdate;

        [DataMember]
        public DateTime tdSqoffdate
        {
            get { return m_tdSqoffdate; }
            set { SetValue(ref m_tdSqoffdate, value, "tdSqoffdate"); }
        }

        /// <summary>
        /// tnClearbalance, tnIgnoreelm and tnIncludemarginaccount are ints and accept any value.
        /// </summary>
        private int m_tnClearbalance;

        [DataMember]
        public int tnClearbalance
        {
            get { return m_tnClearbalance; }
            set { SetValue(ref m_tnClearbalance, value, "tnClearbalance"); }
        }

        private int m_tnIgnoreelm;

        [DataMember]
        public int tnIgnoreelm
        {
            get { return m_tnIgnoreelm; }
            set { SetValue(ref m_tnIgnoreelm, value, "tnIgnoreelm"); }
        }

        private int m_tnIncludemarginaccount;

        [DataMember]
        public int tnIncludemarginaccount
        {
            get { return m_tnIncludemarginaccount; }
            set { SetValue(ref m_tnIncludemarginaccount, value, "tnIncludemarginaccount"); }
        }

        /// <summary>
        /// tnManualvalfactor is a double despite its tn prefix, so it carries fractions; for
        /// example, 0.5 survives a round trip where an int member would not.
        /// </summary>
        private double m_tnManualvalfactor;

        [DataMember]
        public double tnManualvalfactor
        {
            get { return m_tnManualvalfactor; }
            set { SetValue(ref m_tnManualvalfactor, value, "tnManualvalfactor"); }
        }

        private int m_tnProductcode;

        [DataMember]
        public int tnProductcode
        {
            get { return m_tnProductcode; }
            set { SetValue(ref m_tnProductcode, value, "tnProductcode"); }
        }

        /// <summary>
        /// tnRiskpercentage is also a double with no range check, so values above 100 or below 0
        /// are stored unchanged.
        /// </summary>
        private double m_tnRiskpercentage;

        [DataMember]
        public double tnRiskpercentage
        {
            get { return m_tnRiskpercentage; }
            set { SetValue(ref m_tnRiskpercentage, value, "tnRiskpercentage"); }
        }

        private int m_tnUseAgreementnumber;

        [DataMember]
        public int tnUseAgreementnumber
        {
            get { return m_tnUseAgreementnumber; }
            set { SetValue(ref m_tnUseAgreementnumber, value, "tnUseAgreementnumber"); }
        }

        /// <summary>
        /// OptionTyp and cFiletyp keep these spellings in both the property and the SetValue
        /// literal; renaming either one changes its serialized member name.
        /// </summary>
        private string m_OptionTyp;

        [DataMember]
        public string OptionTyp
        {
            get { return m_OptionTyp; }
            set { SetValue(ref m_OptionTyp, value, "OptionTyp"); }
        }

        private string m_cFiletyp;

        [DataMember]
        public string cFiletyp
        {
            get { return m_cFiletyp; }
            set { SetValue(ref m_cFiletyp, value, "cFiletyp"); }
        }

        /// <summary>
        /// Branch, region and zone each have a string filter and a separate tnEntire* int, and
        /// nothing in this class links them.
        /// </summary>
        private string m_tcBranchfilter;

        [DataMember]
        public string tcBranchfilter
        {
            get { return m_tcBranchfilter; }
            set { SetValue(ref m_tcBranchfilter, value, "tcBranchfilter"); }
        }

        private int m_tnEconfirmflag;

        [DataMember]
        public int tnEconfirmflag
        {
            get { return m_tnEconfirmflag; }
            set { SetValue(ref m_tnEconfirmflag, value, "tnEconfirmflag"); }
        }

        /// <summary>
        /// tnEndSettlement and tnStartsettlement bound a settlement range as ints; their casing
        /// differs, and nothing here keeps start at or below end.
        /// </summary>
        private int m_tnEndSettlement;

        [DataMember]
        public int tnEndSettlement
        {
            get { return m_tnEndSettlement; }
            set { SetValue(ref m_tnEndSettlement, value, "tnEndSettlement"); }
        }

        private int m_tnEntirebranch;

        [DataMember]
        public int tnEntirebranch
        {
            get { return m_tnEntirebranch; }
            set { SetValue(ref m_tnEntirebranch, value, "tnEntirebranch"); }
        }

        private int m_tnEntireproduct;

        [DataMember]
        public int tnEntireproduct
        {
            get { return m_tnEntireproduct; }
            set { SetValue(ref m_tnEntireproduct, value, "tnEntireproduct"); }
        }

        private int m_tnFundedstockatcost;

        [DataMember]
        public int tnFundedstockatcost
        {
            get { return m_tnFundedstockatcost; }
            set { SetValue(ref m_tnFundedstockatcost, value, "tnFundedstockatcost"); }
        }

        /// <summary>
        /// tnPrintonlyFailures and tnPrintonlybounced are separate int switches, and both may be
        /// set at once.
        /// </summary>
        private int m_tnPrintonlyFailures;

        [DataMember]
        public int tnPrintonlyFailures
        {
            get { return m_tnPrintonlyFailures; }
            set { SetValue(ref m_tnPrintonlyFailures, value, "tnPrintonlyFailures"); }
        }

        private int m_tnPrintonlybounced;

        [DataMember]
        public int tnPrintonlybounced
        {
            get { return m_tnPrintonlybounced; }
            set { SetValue(ref m_tnPrintonlybounced, value, "tnPrintonlybounced"); }
        }

        private int m_tnStartsettlement;

        [DataMember]
        public int tnStartsettlement
        {
            get { return m_tnStartsettlement; }
            set { SetValue(ref m_tnStartsettlement, value, "tnStartsettlement"); }
        }

        /// <summary>
        /// tcClientfilter, with a lower-case f, is the second member of the case-distinct pair; its
        /// backing field m_tcClientfilter is likewise distinct from m_tcClientFilter.
        /// </summary>
        private string m_tcClientfilter;

        [DataMember]
        public string tcClientfilter
        {
            get { return m_tcClientfilter; }
            set { SetValue(ref m_tcClientfilter, value, "tcClientfilter"); }
        }

        private string m_tcClientnamefilter;

        [DataMember]
        public string tcClientnamefilter
        {
            get { return m_tcClientnamefilter; }
            set { SetValue(ref m_tcClientnamefilter, value, "tcClientnamefilter"); }
        }

        /// <summary>
        /// tcMainstring and tcSubstring are free text; no format is imposed on them here.
        /// </summary>
        private string m_tcMainstring;

        [DataMember]
        public string tcMainstring
        {
            get { return m_tcMainstring; }
            set { SetValue(ref m_tcMainstring, value, "tcMainstring"); }
        }

        private string m_tcRegionfilter;

        [DataMember]
        public string tcRegionfilter
        {
            get { return m_tcRegionfilter; }
            set { SetValue(ref m_tcRegionfilter, value, "tcRegionfilter"); }
        }

        private string m_tcSubstring;

        [DataMember]
        public string tcSubstring
        {
            get { return m_tcSubstring; }
            set { SetValue(ref m_tcSubstring, value, "tcSubstring"); }
        }

        private string m_tcZonefilter;

        [DataMember]
        public string tcZonefilter
        {
            get { return m_tcZonefilter; }
            set { SetValue(ref m_tcZonefilter, value, "tcZonefilter"); }
        }

        /// <summary>
        /// A single transaction date, separate from the tdStartdate to tdEnddate range.
        /// </summary>
        private DateTime m_tdTransactiondate;

        [DataMember]
        public DateTime tdTransactiondate
        {
            get { return m_tdTransactiondate; }
            set { SetValue(ref m_tdTransactiondate, value, "tdTransactiondate"); }
        }

        /// <summary>
        /// tnAdjustrefund and tnClientAngleselection are ints; tnClientAngleselection is separate
        /// from tnAngleselection above.
        /// </summary>
        private int m_tnAdjustrefund;

        [DataMember]
        public int tnAdjustrefund
        {
            get { return m_tnAdjustrefund; }
            set { SetValue(ref m_tnAdjustrefund, value, "tnAdjustrefund"); }
        }

        private int m_tnClientAngleselection;

        [DataMember]
        public int tnClientAngleselection
        {
            get { return m_tnClientAngleselection; }
            set { SetValue(ref m_tnClientAngleselection, value, "tnClientAngleselection"); }
        }

        /// <summary>
        /// tnDatasessionid is an int and is 0 whenever incoming data leaves it out.
        /// </summary>
        private int m_tnDatasessionid;

        [DataMember]
        public int tnDatasessionid
        {
            get { return m_tnDatasessionid; }
            set { SetValue(ref m_tnDatasessionid, value, "tnDatasessionid"); }
        }

        /// <summary>
        /// tnEntireZone has a capital Z while tnEntireregion does not; each spelling is its own
        /// serialized name.
        /// </summary>
        private int m_tnEntireZone;

        [DataMember]
        public int tnEntireZone
        {
            get { return m_tnEntireZone; }
            set { SetValue(ref m_tnEntireZone, value, "tnEntireZone"); }
        }

        private int m_tnEntireregion;

        [DataMember]
        public int tnEntireregion
        {
            get { return m_tnEntireregion; }
            set { SetValue(ref m_tnEntireregion, value, "tnEntireregion"); }
        }

        private int m_tnIgnoreexchange;

        [DataMember]
        public int tnIgnoreexchange
        {
            get { return m_tnIgnoreexchange; }
            set { SetValue(ref m_tnIgnoreexchange, value, "tnIgnoreexchange"); }
        }

        /// <summary>
        /// tnSebiturnover is an int like the other switches and defaults to 0.
        /// </summary>
        private int m_tnSebiturnover;

        [DataMember]
        public int tnSebiturnover
        {
            get { return m_tnSebiturnover; }
            set { SetValue(ref m_tnSebiturnover, value, "tnSebiturnover"); }
        }

        /// <summary>
        /// Members without an explicit order serialize alphabetically, so adding a new member
        /// anywhere in the class does not change the order of the existing ones relative to each
        /// other.
        /// </summary>
        private int m_tnTradePending;

        [DataMember]
        public int tnTradePending
        {
            get { return m_tnTradePending; }
            set { SetValue(ref m_tnTradePending, value, "tnTradePending"); }
        }
    }
}
