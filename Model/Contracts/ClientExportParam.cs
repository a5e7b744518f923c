/*
 * Gathers the options for a client export as a data contract. It holds many int members used as
 * switch or choice values, branch and client codes, a start and end date, a transaction date and
 * free-text criteria strings. Nothing here enforces that startDate precedes endDate or that any
 * int stays within a range. Each value reaches the receiver exactly as the caller set it.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientExportParam
    {
        /// <summary>
        /// The member names mix casing, and the wire names follow them exactly. For example,
        /// tnUserDefined and tnUserdefined1 are two separate members.
        /// </summary>
        [DataMember]
        public int FTApiDirectExp { get; set; }

        [DataMember]
        public int activeClient { get; set; }

        [DataMember]
        public int autoSurveillance { get; set; }

        [DataMember]
        public int globalOfflineClient { get; set; }

        [DataMember]
        public int globalOnlineClient { get; set; }

        [DataMember]
        public int internetClient { get; set; }

        [DataMember]
        public int optionSelected { get; set; }

        [DataMember]
        public int spanMargin { get; set; }

        [DataMember]
        public int surveillance { get; set; }

        [DataMember]
        public int tnClientvalidation { get; set; }

        [DataMember]
        public int tnConverttoonline { get; set; }

        [DataMember]
        public int tnMarginexportindicator { get; set; }

        [DataMember]
        public int uccConfirmation { get; set; }

        [DataMember]
        public string BranchCode { get; set; }

        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public int IgnoreFirmNumber { get; set; }

        /// <summary>
        /// A DateTime member that is never set serializes as DateTime.MinValue rather than as a
        /// missing value. A receiver therefore cannot tell an unset date from one set on purpose.
        /// </summary>
        [DataMember]
        public DateTime endDate { get; set; }

        [DataMember]
        public int entireBranches { get; set; }

        [DataMember]
        public int entireClient { get; set; }

        [DataMember]
        public string exportCriteria { get; set; }

        [DataMember]
        public string exportDataFor { get; set; }

        [DataMember]
        public string firmSelection { get; set; }

        [DataMember]
        public DateTime startDate { get; set; }

        [DataMember]
        public string tcOptionType { get; set; }

        [DataMember]
        public int timeSelection { get; set; }

        [DataMember]
        public int tnSecurityPOA { get; set; }

        [DataMember]
        public int tnUserDefined { get; set; }

        [DataMember]
        public int tnUserdefined1 { get; set; }

        [DataMember]
        public DateTime transactionDate { get; set; }

        [DataMember]
        public string versionControl { get; set; }
    }
}
