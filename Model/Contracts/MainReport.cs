/*
 * Holds one report row as a data contract in which every member is a string: client, branch, group
 * and sub-broker identity, contact details with their statuses, a set of upper-case columns,
 * transfer dates and a count.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class MainReport
    {
        /// <summary>
        /// Numeric-looking members such as AgeingDays, Distance and TotalCount are strings, so
        /// summing them needs parsing, and sorting them as text puts "10" before "9".
        /// </summary>
        [DataMember]
        public string AgeingDays { get; set; }

        [DataMember]
        public string BranchCode { get; set; }

        /// <summary>
        /// CallTrace and CALTATRA are separate members with separate serialized names, and nothing
        /// here relates them.
        /// </summary>
        [DataMember]
        public string CallTrace { get; set; }

        [DataMember]
        public string CALTATRA { get; set; }

        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string ClientName { get; set; }

        [DataMember]
        public string CustodialParticipant { get; set; }

        [DataMember]
        public string Distance { get; set; }

        [DataMember]
        public string Email { get; set; }

        [DataMember]
        public string Emailstatus { get; set; }

        [DataMember]
        public string GroupCode { get; set; }

        [DataMember]
        public string GroupName { get; set; }

        [DataMember]
        public string NCDX { get; set; }

        [DataMember]
        public string NCHX { get; set; }

        [DataMember]
        public string NMCE { get; set; }

        [DataMember]
        public string NMCECD { get; set; }

        [DataMember]
        public string NSE { get; set; }

        [DataMember]
        public string NSECD { get; set; }

        [DataMember]
        public string NSX { get; set; }

        [DataMember]
        public string Pangir { get; set; }

        [DataMember]
        public string Participant { get; set; }

        [DataMember]
        public string Remarks { get; set; }

        [DataMember]
        public string SMS { get; set; }

        [DataMember]
        public string SMSstatus { get; set; }

        [DataMember]
        public string SubBroker { get; set; }

        [DataMember]
        public string TotalCount { get; set; }

        [DataMember]
        public string Trader { get; set; }

        /// <summary>
        /// TransDate, TransFrom and TransTo are strings too, so nothing checks their format or that
        /// TransFrom comes before TransTo.
        /// </summary>
        [DataMember]
        public string TransDate { get; set; }

        [DataMember]
        public string TransFrom { get; set; }

        [DataMember]
        public string TransTo { get; set; }
    }
}
