/*
 * Holds 130 data members in one flat row. All but three are strings: SentType is an int,
 * DTSENDDATETIME a DateTime and IsSelectedRows a bool. DataContractSerializer compares member
 * names case-sensitively, so names that differ only in case are separate members with separate
 * values, and setting one leaves the others untouched. No Order is given, so members are written
 * alphabetically rather than in the order shown here.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class EmailLogGrid
    {
        /// <summary>
        /// One of four client-code members that differ only in case, alongside CLIENTCODE,
        /// ClientCode and clientCode. Each is set and read on its own, so a consumer must use the
        /// spelling the producer filled.
        /// </summary>
        [DataMember]
        public string CCLIENTCODE { get; set; }

        /// <summary>
        /// A text status, independent of Status, status, EmailStatus and SMSStatus; nothing in this
        /// type keeps them consistent.
        /// </summary>
        [DataMember]
        public string CSENDSTATUS { get; set; }

        [DataMember]
        public string FILELOCATION { get; set; }

        /// <summary>
        /// Distinct from FileName further down despite the same letters; each keeps its exact case
        /// as its element name.
        /// </summary>
        [DataMember]
        public string FILENAME { get; set; }

        [DataMember]
        public string ErrorDescription { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        /// <summary>
        /// Differs from ClientId only in the case of the last letter, so both serialize as separate
        /// members; ClientIDFinalPdf is a third, unrelated string.
        /// </summary>
        [DataMember]
        public string ClientID { get; set; }

        [DataMember]
        public string OptionName { get; set; }

        [DataMember]
        public string TRDATE { get; set; }

        [DataMember]
        public string CBRANCHCODE { get; set; }

        [DataMember]
        public string OperationType { get; set; }

        [DataMember]
        public string COWNCODE { get; set; }

        [DataMember]
        public string FileName { get; set; }

        [DataMember]
        public string Remarks { get; set; }

        /// <summary>
        /// Stored as text, so a count of 12 arrives as the string "12" and needs parsing before any
        /// arithmetic. MailCount, TotalCount, AgeingDays and the three N counts below are held the
        /// same way.
        /// </summary>
        [DataMember]
        public string JPEGFileCount { get; set; }

        [DataMember]
        public string JPEGPath { get; set; }

        [DataMember]
        public string PDFZipPath { get; set; }

        [DataMember]
        public string PostingFlag { get; set; }

        [DataMember]
        public string SoftECDocument { get; set; }

        [DataMember]
        public string SoftECRequired { get; set; }

        /// <summary>
        /// A plain string, unlike EmailLogStatus.Status, which uses the EmailSendingStatus enum;
        /// converting between them needs explicit mapping.
        /// </summary>
        [DataMember]
        public string Status { get; set; }

        [DataMember]
        public string VersionNumber { get; set; }

        [DataMember]
        public string CLIENTCODE { get; set; }

        [DataMember]
        public string FileCreatedMessage { get; set; }

        [DataMember]
        public string FilePassword { get; set; }

        [DataMember]
        public string PDFJPEGZipPathPost { get; set; }

        [DataMember]
        public string PostJpegPath { get; set; }

        [DataMember]
        public string BOOKTYPE { get; set; }

        [DataMember]
        public string EXCHCODE { get; set; }

        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string CEMAIL { get; set; }

        [DataMember]
        public string CEMAILBCC { get; set; }

        [DataMember]
        public string CEMAILCC { get; set; }

        [DataMember]
        public string Email { get; set; }

        [DataMember]
        public string EmailStatus { get; set; }

        [DataMember]
        public string FileType { get; set; }

        [DataMember]
        public string SentTo { get; set; }

        /// <summary>
        /// One of only three non-string members; as an int, it reads 0 when the sender leaves it
        /// out.
        /// </summary>
        [DataMember]
        public int SentType { get; set; }

        [DataMember]
        public string BranchCode { get; set; }

        [DataMember]
        public string CancelledStatus { get; set; }

        [DataMember]
        public string FILEPATH { get; set; }

        /// <summary>
        /// A bool that defaults to false, so any row the sender does not mark arrives unselected.
        /// </summary>
        [DataMember]
        public bool IsSelectedRows { get; set; }

        /// <summary>
        /// EmailLogStatus declares NACTUALCNT, NDIFF and NZIPFILECNT with the same names and string
        /// type, so their values match by name without conversion.
        /// </summary>
        [DataMember]
        public string NACTUALCNT { get; set; }

        [DataMember]
        public string NDIFF { get; set; }

        [DataMember]
        public string NZIPFILECNT { get; set; }

        [DataMember]
        public string PDFPath { get; set; }

        [DataMember]
        public string Settlement { get; set; }

        [DataMember]
        public string aiid { get; set; }

        [DataMember]
        public string sentFrom { get; set; }

        /// <summary>
        /// The lowercase twin of Status; the two hold independent values.
        /// </summary>
        [DataMember]
        public string status { get; set; }

        [DataMember]
        public string AccountNumber { get; set; }

        [DataMember]
        public string Address { get; set; }

        [DataMember]
        public string AgeingDays { get; set; }

        [DataMember]
        public string AttachFileName { get; set; }

        [DataMember]
        public string BRCATEGORYCD { get; set; }

        [DataMember]
        public string BranchName { get; set; }

        [DataMember]
        public string CALTATRA { get; set; }

        [DataMember]
        public string CallTrace { get; set; }

        [DataMember]
        public string ClientIDFinalPdf { get; set; }

        [DataMember]
        public string ClientId { get; set; }

        [DataMember]
        public string ClientName { get; set; }

        [DataMember]
        public string ClientPassword { get; set; }

        [DataMember]
        public string CustodialParticipant { get; set; }

        [DataMember]
        public string DPId { get; set; }

        /// <summary>
        /// A date held as text, while DTSENDDATETIME just below is a real DateTime that reads
        /// DateTime.MinValue when unset. TRDATE, TransDate and REPDATE are strings too.
        /// </summary>
        [DataMember]
        public string DTRANSACTIONDATE { get; set; }

        [DataMember]
        public DateTime DTSENDDATETIME { get; set; }

        [DataMember]
        public string Dispatchmode { get; set; }

        [DataMember]
        public string Distance { get; set; }

        [DataMember]
        public string EmailCCMessage { get; set; }

        [DataMember]
        public string EmailID { get; set; }

        [DataMember]
        public string EmailMessage { get; set; }

        [DataMember]
        public string EmailSubject { get; set; }

        [DataMember]
        public string EndTime { get; set; }

        [DataMember]
        public string ExchangeName { get; set; }

        [DataMember]
        public string FILEEXTENSION { get; set; }

        /// <summary>
        /// Separate from FirmNumber further down, which differs only in case.
        /// </summary>
        [DataMember]
        public string FIRMNUMBER { get; set; }

        [DataMember]
        public string FIRMName { get; set; }

        [DataMember]
        public string FirmNumber { get; set; }

        [DataMember]
        public string FooterImg { get; set; }

        [DataMember]
        public string FooterImgPath { get; set; }

        [DataMember]
        public string FooterImgUrl { get; set; }

        [DataMember]
        public string GroupCode { get; set; }

        [DataMember]
        public string GroupName { get; set; }

        [DataMember]
        public string InvoiceFileName { get; set; }

        [DataMember]
        public string InvoiceHeaderImg { get; set; }

        [DataMember]
        public string IsPDFFilegeneratedOrNot { get; set; }

        [DataMember]
        public string JPEGFileName { get; set; }

        [DataMember]
        public string LogId { get; set; }

        [DataMember]
        public string LogRequiredData { get; set; }

        [DataMember]
        public string MAILADDRESS { get; set; }

        [DataMember]
        public string MailCount { get; set; }

        /// <summary>
        /// NCDX through NSX are independent strings, each serialized under its own name, with no
        /// relation enforced among them here.
        /// </summary>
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
        public string PANGIR { get; set; }

        [DataMember]
        public string PDFForEmail { get; set; }

        [DataMember]
        public string PDFJPEGZipPath { get; set; }

        [DataMember]
        public string PDFPassword { get; set; }

        [DataMember]
        public string Participant { get; set; }

        [DataMember]
        public string PasswordDocument { get; set; }

        [DataMember]
        public string PasswordRequired { get; set; }

        [DataMember]
        public string PasswordValue { get; set; }

        [DataMember]
        public string REPDATE { get; set; }

        [DataMember]
        public string RecipientType { get; set; }

        [DataMember]
        public string SMS { get; set; }

        [DataMember]
        public string SMSStatus { get; set; }

        [DataMember]
        public string STRMAINSEGMENTCODE { get; set; }

        [DataMember]
        public string STRSUBSEGMENTCODE { get; set; }

        [DataMember]
        public string SecurityFlag { get; set; }

        /// <summary>
        /// StartTime, EndTime, TimeCompleted and TimeTaken are all text, so no duration is computed
        /// or checked in this type.
        /// </summary>
        [DataMember]
        public string StartTime { get; set; }

        [DataMember]
        public string SubBroker { get; set; }

        [DataMember]
        public string SubjectMessage { get; set; }

        [DataMember]
        public string TextMessage { get; set; }

        [DataMember]
        public string TextMessageFilePath { get; set; }

        [DataMember]
        public string TimeCompleted { get; set; }

        [DataMember]
        public string TimeTaken { get; set; }

        [DataMember]
        public string TotalCount { get; set; }

        [DataMember]
        public string Trader { get; set; }

        [DataMember]
        public string TransDate { get; set; }

        [DataMember]
        public string TransFrom { get; set; }

        [DataMember]
        public string TransTo { get; set; }

        [DataMember]
        public string cBillnoWithFile { get; set; }

        /// <summary>
        /// The fourth casing of the client-code member; customercode is yet another separate
        /// string.
        /// </summary>
        [DataMember]
        public string clientCode { get; set; }

        [DataMember]
        public string customercode { get; set; }

        [DataMember]
        public string firstname { get; set; }

        [DataMember]
        public string picode { get; set; }
    }
}
