/*
 * Holds client, report, sender and status strings together with two DateTime values as plain
 * auto-properties.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SendReadStatus
    {
        [DataMember]
        public string ClCode { get; set; }

        [DataMember]
        public string RptCode { get; set; }

        [DataMember]
        public string Status { get; set; }

        [DataMember]
        public string OperationType { get; set; }

        [DataMember]
        public string ClName { get; set; }

        /// <summary>
        /// Emaildt and Transdt are non-nullable DateTime, so when a sender leaves them unset they
        /// arrive as DateTime.MinValue rather than as missing.
        /// </summary>
        [DataMember]
        public DateTime Emaildt { get; set; }

        [DataMember]
        public string RptName { get; set; }

        [DataMember]
        public string Sender { get; set; }

        [DataMember]
        public DateTime Transdt { get; set; }

        /// <summary>
        /// Several members overlap in name (ClCode, cClientCode, ClientCode, ClientID; Status,
        /// cStatus, EmailStatus, MailStatus). They are independent fields, and nothing here copies
        /// one into another.
        /// </summary>
        [DataMember]
        public string cBranchCode { get; set; }

        [DataMember]
        public string cClientCode { get; set; }

        [DataMember]
        public string cStatus { get; set; }

        [DataMember]
        public string ReportId { get; set; }

        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string EmailStatus { get; set; }

        [DataMember]
        public string MailStatus { get; set; }

        [DataMember]
        public string ClientID { get; set; }

        [DataMember]
        public string SendOption { get; set; }
    }
}
