/*
 * A flat, serializable bag of grid filter settings that is sent as one object. It mixes strings,
 * int options, two DateTimes, two string lists and two bools. Only members marked [DataMember]
 * travel, each under its property name, so renaming a property changes the serialized element
 * name. When a member is absent from incoming data it keeps its type default: null for strings and
 * lists, 0 for ints, false for bools and DateTime.MinValue for dates. Options such as
 * IgnoreFirmNumber and OnlyClient are typed int, while ShowPageNumber and IsDashBoad are bool, so
 * the former serialize as numbers and the latter as true/false.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class FinancialGridFilter
    {
        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public string strSub { get; set; }

        /// <summary>
        /// Non-nullable DateTime, so an omitted EndDate reads as DateTime.MinValue rather than
        /// null; the same holds for StartDate.
        /// </summary>
        [DataMember]
        public DateTime EndDate { get; set; }

        [DataMember]
        public DateTime StartDate { get; set; }

        [DataMember]
        public int AngleSelection { get; set; }

        [DataMember]
        public string PreFinancialYear { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }

        [DataMember]
        public int IgnoreFirmNumber { get; set; }

        [DataMember]
        public string FirmCodes { get; set; }

        [DataMember]
        public string ExchangeName { get; set; }

        [DataMember]
        public int IgnoreExchange { get; set; }

        [DataMember]
        public int PerticularBranch { get; set; }

        [DataMember]
        public string strBackEnd { get; set; }

        [DataMember]
        public string strDbFalias { get; set; }

        [DataMember]
        public string strMain { get; set; }

        [DataMember]
        public int OnlyClient { get; set; }

        [DataMember]
        public int PerticularExchange { get; set; }

        [DataMember]
        public string SortingBy { get; set; }

        [DataMember]
        public string BranchCode { get; set; }

        [DataMember]
        public int tnOnlyactiveclients { get; set; }

        [DataMember]
        public int DataSessionID { get; set; }

        [DataMember]
        public int IgnoreStartDate { get; set; }

        [DataMember]
        public int tnEconfirmFlag { get; set; }

        [DataMember]
        public bool ShowPageNumber { get; set; }

        [DataMember]
        public string tcCDSL_Software { get; set; }

        [DataMember]
        public string tcNSDL_Software { get; set; }

        [DataMember]
        public int tnIncldeDPBalance { get; set; }

        /// <summary>
        /// Unlike the int members tnEconfirmFlag and tnIncldeDPBalance, this member and
        /// tnAuthSignEveryPage are strings, so their values travel as text.
        /// </summary>
        [DataMember]
        public string tnSkipPage { get; set; }

        [DataMember]
        public string OptionType { get; set; }

        /// <summary>
        /// An empty list and a missing one come back differently: an empty element gives an empty
        /// list, while an absent member leaves null.
        /// </summary>
        [DataMember]
        public List<string> lstList { get; set; }

        [DataMember]
        public List<string> lstpOutPutLst { get; set; }

        [DataMember]
        public string tnAuthSignEveryPage { get; set; }

        [DataMember]
        public string OptionName { get; set; }

        [DataMember]
        public string SendOuput { get; set; }

        [DataMember]
        public int tnFinanceDematDos { get; set; }
    

        [DataMember]
        public bool IsDashBoad { get; set; }
    }
}
