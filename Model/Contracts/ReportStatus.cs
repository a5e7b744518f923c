/*
 * Carries one report job record as a wide serializable contract. It holds client identity, file
 * names and paths, mail and SMS fields, digital-sign results, dates and a nested table of strings.
 * Most members are strings; the exceptions are four DateTime values, one bool, one int and one
 * list of lists. Most counts and codes therefore travel as text, and string members absent from a
 * payload arrive as null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ReportStatus
    {
        /// <summary>
        /// ClientID, ClientId and ClientCode are three separate members. Data member names are case
        /// sensitive, so ClientID and ClientId serialize independently, and setting one leaves the
        /// others untouched.
        /// </summary>
        [DataMember]
        public string ClientID { get; set; }

        [DataMember]
        public string Status { get; set; }

        [DataMember]
        public string OptionName { get; set; }

        [DataMember]
        public string FileName { get; set; }

        [DataMember]
        public string ErrorDescription { get; set; }

        [DataMember]
        public string FileLocation { get; set; }

        [DataMember]
        public string FilePassword { get; set; }

        [DataMember]
        public string OperationType { get; set; }

        [DataMember]
        public string TRDATE { get; set; }

        /// <summary>
        /// The only bool member, so it is false when omitted. DigitalSignMessage is separate text,
        /// and nothing here ties it to this flag.
        /// </summary>
        [DataMember]
        public bool DigitalSignCompleted { get; set; }

        [DataMember]
        public string DigitalSignMessage { get; set; }

        /// <summary>
        /// A count held as text, unlike totalCount, which is an int.
        /// </summary>
        [DataMember]
        public string JPEGFileCount { get; set; }

        [DataMember]
        public string JPEGPath { get; set; }

        [DataMember]
        public string PDFJPEGZipPathPost { get; set; }

        [DataMember]
        public string PDFZipPath { get; set; }

        [DataMember]
        public string PostJpegPath { get; set; }

        [DataMember]
        public string PostingFlag { get; set; }

        [DataMember]
        public string WaterMkFile { get; set; }

        [DataMember]
        public string iverseoid { get; set; }

        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string CEMAILBCC { get; set; }

        [DataMember]
        public string AccountCode { get; set; }

        [DataMember]
        public string ClientName { get; set; }

        [DataMember]
        public string Email { get; set; }

        [DataMember]
        public string EmailStatus { get; set; }

        [DataMember]
        public string REFNO { get; set; }

        [DataMember]
        public string SMS { get; set; }

        [DataMember]
        public string VarDt { get; set; }

        [DataMember]
        public string fileStatus { get; set; }

        [DataMember]
        public string sentFrom { get; set; }

        /// <summary>
        /// CEMAIL, CEMAILCC and CEMAILBCC are independent strings. Any separator between several
        /// addresses inside one of them is left to the sender and receiver.
        /// </summary>
        [DataMember]
        public string CEMAIL { get; set; }

        [DataMember]
        public string CEMAILCC { get; set; }

        [DataMember]
        public string CLACCOUNT { get; set; }

        [DataMember]
        public string CONTRACT { get; set; }

        [DataMember]
        public string ClientId { get; set; }

        [DataMember]
        public string Content { get; set; }

        /// <summary>
        /// DtDate, TransDate, TransFrom and TransTo are non-nullable, so an omitted value reads as
        /// DateTime.MinValue rather than null.
        /// </summary>
        [DataMember]
        public DateTime DtDate { get; set; }

        [DataMember]
        public string EmailSubject { get; set; }

        [DataMember]
        public string Exchange { get; set; }

        [DataMember]
        public string Filename_pwd { get; set; }

        [DataMember]
        public string GroupCode { get; set; }

        [DataMember]
        public string Option1 { get; set; }

        [DataMember]
        public string ReportCode { get; set; }

        [DataMember]
        public string ReportProcType { get; set; }

        [DataMember]
        public string ResultData { get; set; }

        [DataMember]
        public string RptDataSource { get; set; }

        [DataMember]
        public string Segment { get; set; }

        [DataMember]
        public string SendMailLoginID { get; set; }

        [DataMember]
        public DateTime TransDate { get; set; }

        [DataMember]
        public DateTime TransFrom { get; set; }

        [DataMember]
        public DateTime TransTo { get; set; }

        [DataMember]
        public string UserName { get; set; }

        /// <summary>
        /// A list whose entries are themselves lists of strings. Inner lists may differ in length,
        /// and the whole member is null when omitted.
        /// </summary>
        [DataMember]
        public List<List<string>> lcList { get; set; }

        [DataMember]
        public string platformmobile { get; set; }

        [DataMember]
        public string reportFlag { get; set; }

        [DataMember]
        public string sGroupBy { get; set; }

        [DataMember]
        public string smsLoginID { get; set; }

        /// <summary>
        /// An int, so it is 0 when omitted. It is set independently of lcList.
        /// </summary>
        [DataMember]
        public int totalCount { get; set; }

        [DataMember]
        public string ConfirmationNumber { get; set; }
    }
}
