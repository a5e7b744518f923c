/*
 * Collects subject, To, Cc and Bcc address strings, an attachment path, message text and the
 * category, client and report codes. TransactionDate is a non-nullable DateTime, so leaving it
 * unset yields DateTime.MinValue rather than null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class EmailParameter
    {
        [DataMember]
        public string Subject { get; set; }

        [DataMember]
        public string BccAddress { get; set; }

        [DataMember]
        public string CcAddress { get; set; }

        [DataMember]
        public string ToAddress { get; set; }

        [DataMember]
        public string AttachmentPath { get; set; }

        [DataMember]
        public string Category { get; set; }

        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string ReportCode { get; set; }

        [DataMember]
        public DateTime TransactionDate { get; set; }

        [DataMember]
        public string Message { get; set; }
    }
}
