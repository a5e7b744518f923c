/*
 * Carries one client row with client and branch identity, exchange and book type, PDF, JPEG, zip
 * and invoice file paths, email subject and message text, password and security settings, and log
 * and count fields. Every member except NSelect is a string, including counts such as MailCount
 * and JPEGFileCount and flags such as PasswordRequired and IsPDFFilegeneratedOrNot. Callers must
 * therefore parse or compare all of these as text.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getContractClientMaster
    {
        /// <summary>
        /// CCLIENTCODE and cClientCode differ only in case, so they are separate members with
        /// separate serialized elements; filling one leaves the other null.
        /// </summary>
        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CBRANCHCODE { get; set; }

        [DataMember]
        public string PDFPath { get; set; }

        [DataMember]
        public string Settlement { get; set; }

        [DataMember]
        public string cClientCode { get; set; }

        [DataMember]
        public string Address { get; set; }

        [DataMember]
        public string AttachFileName { get; set; }

        [DataMember]
        public string BOOKTYPE { get; set; }

        /// <summary>
        /// BranchCode sits beside CBRANCHCODE as a separate member in the same way, and neither is
        /// copied from the other here.
        /// </summary>
        [DataMember]
        public string BranchCode { get; set; }

        [DataMember]
        public string BranchName { get; set; }

        [DataMember]
        public string ClientID { get; set; }

        [DataMember]
        public string ClientIDFinalPdf { get; set; }

        [DataMember]
        public string ClientPassword { get; set; }

        [DataMember]
        public string Dispatchmode { get; set; }

        [DataMember]
        public string EXCHCODE { get; set; }

        [DataMember]
        public string EmailCCMessage { get; set; }

        [DataMember]
        public string EmailID { get; set; }

        [DataMember]
        public string EmailMessage { get; set; }

        [DataMember]
        public string EmailSubject { get; set; }

        [DataMember]
        public string ExchangeName { get; set; }

        [DataMember]
        public string FIRMName { get; set; }

        [DataMember]
        public string FileName { get; set; }

        [DataMember]
        public string FirmNumber { get; set; }

        /// <summary>
        /// FooterImg, FooterImgPath and FooterImgUrl are three independent strings, and none is
        /// derived from another in this type.
        /// </summary>
        [DataMember]
        public string FooterImg { get; set; }

        [DataMember]
        public string FooterImgPath { get; set; }

        [DataMember]
        public string FooterImgUrl { get; set; }

        [DataMember]
        public string InvoiceFileName { get; set; }

        [DataMember]
        public string InvoiceHeaderImg { get; set; }

        /// <summary>
        /// IsPDFFilegeneratedOrNot is text, not a bool, so its values are whatever the producer
        /// writes.
        /// </summary>
        [DataMember]
        public string IsPDFFilegeneratedOrNot { get; set; }

        /// <summary>
        /// JPEGFileCount and MailCount are strings, so an absent count is null, not 0, and
        /// arithmetic needs a parse first.
        /// </summary>
        [DataMember]
        public string JPEGFileCount { get; set; }

        [DataMember]
        public string JPEGFileName { get; set; }

        [DataMember]
        public string JPEGPath { get; set; }

        [DataMember]
        public string LogId { get; set; }

        [DataMember]
        public string LogRequiredData { get; set; }

        [DataMember]
        public string MailCount { get; set; }

        /// <summary>
        /// NSelect is the only bool member and defaults to false.
        /// </summary>
        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string PDFForEmail { get; set; }

        [DataMember]
        public string PDFJPEGZipPath { get; set; }

        [DataMember]
        public string PDFPassword { get; set; }

        [DataMember]
        public string PDFZipPath { get; set; }

        [DataMember]
        public string PasswordDocument { get; set; }

        /// <summary>
        /// PasswordRequired and SoftECRequired are string flags placed beside PasswordDocument and
        /// SoftECDocument; this type does not enforce any link between each flag and its document.
        /// </summary>
        [DataMember]
        public string PasswordRequired { get; set; }

        [DataMember]
        public string PasswordValue { get; set; }

        [DataMember]
        public string PostingFlag { get; set; }

        [DataMember]
        public string RecipientType { get; set; }

        [DataMember]
        public string SecurityFlag { get; set; }

        [DataMember]
        public string SoftECDocument { get; set; }

        [DataMember]
        public string SoftECRequired { get; set; }

        [DataMember]
        public string SubjectMessage { get; set; }

        [DataMember]
        public string TextMessage { get; set; }

        [DataMember]
        public string TextMessageFilePath { get; set; }

        [DataMember]
        public string VersionNumber { get; set; }

        /// <summary>
        /// aiid, customercode and firstname keep lower-case names, and these become their
        /// serialized element names unchanged.
        /// </summary>
        [DataMember]
        public string aiid { get; set; }

        [DataMember]
        public string cClientPdf { get; set; }

        [DataMember]
        public string cEmail { get; set; }

        [DataMember]
        public string cOownCode { get; set; }

        [DataMember]
        public string cStartDate { get; set; }

        [DataMember]
        public string customercode { get; set; }

        [DataMember]
        public string firstname { get; set; }
    }
}
