/*
 * Mails contract notes to clients and uploads generated report files to a server, tracking each
 * finished call against the list it came from. InitialiseChartGrid turns contract clients into
 * mlist rows and hands them to the PDF export grid. When that export reports completion, the email
 * option fetches the contract mail body and the other option calls SendFTP. MailContractMethod and
 * SendFTP start one asynchronous call per row, each tagged with a "Type~ClientCode" state. The two
 * completion handlers split that state to pick the report id, mark the matching SendStatus rows
 * and raise that type's counter, clearing IsLoading when the counter reaches its list's Count or
 * when an error occurs. DematFinacial checks the date range, builds the demat financial filters
 * from the selected clients and requests client email information.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Threading;
using AppControls;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Dialogs;
using FenraTo.MainReportProxy;
using FenraTo.QueryDataProxy;
using FenraTo.SystemSupportProxy;
using FenraTo.LDErrorWriter;
using Model;
using DevExpress.Xpf.Printing;

namespace FenraTo.SystemSupport
{
    public partial class SendEmailMain : BaseControl
    {
        #region private Method
        /// <summary>
        /// Sends one contract-note mail per mlist row whose status is "Success" and whose client
        /// code is found in listClients. Rows that fail either test are skipped without any
        /// message. The message argument is the mail body chosen by the report-body handler, which
        /// falls back to the first combo entry's body when none is saved.
        /// </summary>
        private void MailContractMethod(string message)
        {
            int index;
            EmailParameter objParam;
            for (int i = 0; i < mlist.Count; i++)
            {

                // Rows built by InitialiseChartGrid are all marked "Success", so for those rows
                // only the client lookup can skip a row.
                if (listClients.Any(x => x.cClientCode == mlist[i].CCLIENTCODE) && mlist[i].CSENDSTATUS == "Success")
                {
                    // The Any test above guarantees a match, so IndexOf never returns -1 here. If
                    // a client code appears twice in listClients, the first entry's addresses are
                    // used.
                    index = listClients.IndexOf(listClients.FirstOrDefault(x => x.cClientCode == mlist[i].CCLIENTCODE));
                    objParam = new EmailParameter();
                    // Blank or whitespace-only addresses are sent as null rather than as empty
                    // strings, for To, CC and BCC alike.
                    objParam.ToAddress = string.IsNullOrWhiteSpace(listClients[index].Email) ? null : listClients[index].Email;
                    objParam.CcAddress = string.IsNullOrWhiteSpace(listClients[index].EmailCC) ? null : listClients[index].EmailCC;
                    objParam.BccAddress = string.IsNullOrWhiteSpace(listClients[index].EmailBCC) ? null : listClients[index].EmailBCC;
                    // The attachment is the row's FILELOCATION, which InitialiseChartGrid fills
                    // from the client's cClientPdf value.
                    objParam.AttachmentPath = mlist[i].FILELOCATION;
                    // For client "A100" the subject is "Daily Contract Note for Client : A100 ",
                    // including the trailing space.
                    objParam.Subject = string.Format("Daily Contract Note for Client : {0} ", listClients[index].cClientCode);
                    objParam.Message = message;
                    objParam.Category = "Contract";
                    objParam.ClientCode = listClients[index].cClientCode;
                    objParam.ReportCode = "RPT-000005";
                    objParam.TransactionDate = dttrasdate.DateTime;
                    // The counter is set to zero before each request. The completion handler
                    // raises it once per finished mail and compares it with mlist.Count.
                    ContractCount = 0;
                    IsLoading = true;
                    // Every mail gets a fresh service client with its own handler attached. The
                    // field ends up referring to the client created last.
                    _proxyQueryData = ServiceFactory.CreateQuanevoDataClient();
                    _proxyQueryData.SendEmailCompleted += _proxyQueryData_SendEmailCompleted;
                    // The state "ContractCall~A100" is split on '~' by the completion handler:
                    // "ContractCall" picks the case and "A100" selects the SendStatus rows to
                    // mark.
                    _proxyQueryData.SendEmailAsync(objParam, string.Format("ContractCall~{0}", listClients[index].cClientCode));
                }
            }
        }
        
        #endregion

        #region Async Methods

        #region Contract Note
        /// <summary>
        /// Runs when the export grid reports that its PDFs are finished. The handler detaches
        /// itself first, so a later export does not run it again unless it is attached anew.
        /// </summary>
        void DuplexExpStatus_PDFCompleted(object sender, EventArgs e)
        {
            IsLoading = false;
            DuplexExpStatus.PDFCompleted -= DuplexExpStatus_PDFCompleted;
            // Only the exact value "Email" fetches the contract mail body; any other OptionType
            // uploads the files instead. "ContractRptCall" is the state the report-body handler
            // routes to MailContractMethod.
            if (OptionType == "Email")
                getRptBody("RPT-000005", "ContractRptCall");
            else
                SendFTP("FTPContract");
        }

         /// <summary>
         /// ReportType chooses which row list to upload and which counter to reset. Each row gets
         /// its own service client and one upload call, tagged "ReportType~ClientCode" for the
         /// completion handler. An unknown type does nothing. With an empty list no call is made,
         /// so the counter stays at zero and no "FTP Sent" message appears.
         /// </summary>
         void SendFTP(string ReportType)
        {
            switch (ReportType)
            {
                case "FTPFinRpt":
                    // Here the counter is reset once before the loop, and each completion raises
                    // it by one.
                    FTPFinRpt = 0;
                    foreach (var item in _EmailLogStatus)
                    {

                        // A new client is created for every row, so after the loop _proxysystem
                        // refers only to the last one.
                        _proxysystem = ServiceFactory.CreateSystemSupportClient();

                        _proxysystem.ServerfileuploadCompleted += _proxysystem_ServerfileuploadCompleted;
                        // Each upload passes the row's file path and file name along with the
                        // shared param object.
                        _proxysystem.ServerfileuploadAsync(item.FILELOCATION, item.FILENAME, param, string.Format("FTPFinRpt~{0}", item.CCLIENTCODE));

                    }
                    break;
                case "FTPContract":
                    // Contract uploads use mlist, the same rows MailContractMethod mails and the
                    // ones InitialiseChartGrid builds.
                    FTPContract = 0;
                    foreach (var item in mlist)
                    {

                        _proxysystem = ServiceFactory.CreateSystemSupportClient();

                        _proxysystem.ServerfileuploadCompleted += _proxysystem_ServerfileuploadCompleted;
                        _proxysystem.ServerfileuploadAsync(item.FILELOCATION, item.FILENAME, param, string.Format("FTPContract~{0}", item.CCLIENTCODE));

                    }
                    break;
                case "FTPBill":
                    FTPBill = 0;
                    foreach (var item in ClientBillexportlist)
                    {

                        _proxysystem = ServiceFactory.CreateSystemSupportClient();

                        _proxysystem.ServerfileuploadCompleted += _proxysystem_ServerfileuploadCompleted;
                        _proxysystem.ServerfileuploadAsync(item.FILELOCATION, item.FILENAME, param, string.Format("FTPBill~{0}", item.CCLIENTCODE));

                    }
                    break;
                case "FTPDematHlgs":
                    FTPDematHlgs = 0;
                    foreach (var item in mlistDematHoldings)
                    {
                        _proxysystem = ServiceFactory.CreateSystemSupportClient();

                        _proxysystem.ServerfileuploadCompleted += _proxysystem_ServerfileuploadCompleted;
                        _proxysystem.ServerfileuploadAsync(item.FILELOCATION, item.FILENAME, param, string.Format("FTPDematHlgs~{0}", item.CCLIENTCODE));

                    }
                    break;
                case "FTPInitMrgn":
                    FTPInitMrgn = 0;
                    foreach (var item in InitialMrginexportlist)
                    {
                        _proxysystem = ServiceFactory.CreateSystemSupportClient();

                        _proxysystem.ServerfileuploadCompleted += _proxysystem_ServerfileuploadCompleted;
                        _proxysystem.ServerfileuploadAsync(item.FILELOCATION, item.FILENAME, param, string.Format("FTPInitMrgn~{0}", item.CCLIENTCODE));

                    }
                    break;
                case "FTPDematFin":
                    FTPDematFin = 0;
                    foreach (var item in Dematlist)
                    {
                        _proxysystem = ServiceFactory.CreateSystemSupportClient();

                        _proxysystem.ServerfileuploadCompleted += _proxysystem_ServerfileuploadCompleted;
                        _proxysystem.ServerfileuploadAsync(item.FILELOCATION, item.FILENAME, param, string.Format("FTPDematFin~{0}", item.CCLIENTCODE));

                    }
                    break;
                case "FTPFormDb":
                    FTPFormDb = 0;
                    foreach (var item in mlistForm10DB)
                    {
                        _proxysystem = ServiceFactory.CreateSystemSupportClient();

                        _proxysystem.ServerfileuploadCompleted += _proxysystem_ServerfileuploadCompleted;
                        _proxysystem.ServerfileuploadAsync(item.FILELOCATION, item.FILENAME, param, string.Format("FTPFormDb~{0}", item.CCLIENTCODE));

                    }
                    break;

                default: break;
            }
        }

        

        #region Financial Report
        /// <summary>
        /// Handles completion of every mail type. The UserState prefix picks the report id whose
        /// SendStatus rows move from "Sent" to "Mail Sent". That type's counter is then raised, and
        /// IsLoading is cleared once the counter equals its list's Count. For example, with three
        /// mlist rows the third "ContractCall" completion brings ContractCount to 3 and clears
        /// loading. A failed call clears loading at once.
        /// </summary>
        void _proxyQueryData_SendEmailCompleted(object sender, AsyncCompletedEventArgs e)
        {
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
                {
                    // A null UserState becomes an empty string. Its single element then matches no
                    // case, so array[1] is never read for it.
                    var array = Convert.ToString(e.UserState).Split('~');

                    switch (array[0])
                    {
                        case "FinCall":
                            // Only rows for this report and client that already show EmailStatus
                            // "Sent" are changed. Rows in other states keep their MailStatus.
                            SendStatus.Where(x => x.ReportId == "RPT-000013" && x.ClientCode == array[1] && x.EmailStatus == "Sent").ToList().ForEach(x => x.MailStatus = "Mail Sent");
                            FinCount += 1;

                            if (FinCount == _EmailLogStatus.Count)
                            {
                                IsLoading = false;
                            }
                            break;
                        case "ContractCall":
                            SendStatus.Where(x => x.ReportId == "RPT-000005" && x.ClientCode == array[1] && x.EmailStatus == "Sent").ToList().ForEach(x => x.MailStatus = "Mail Sent");
                            ContractCount += 1;

                            if (ContractCount == mlist.Count)
                            {
                                IsLoading = false;
                            }
                            break;
                        case "BillCall":
                            SendStatus.Where(x => x.ReportId == "RPT-000010" && x.ClientCode == array[1] && x.EmailStatus == "Sent").ToList().ForEach(x => x.MailStatus = "Mail Sent");
                            BillCount += 1;

                            if (BillCount == ClientBillexportlist.Count)
                            {
                                IsLoading = false;
                            }
                            break;
                        case "DematCall":
                            SendStatus.Where(x => x.ReportId == "RPT-000025" && x.ClientCode == array[1] && x.EmailStatus == "Sent").ToList().ForEach(x => x.MailStatus = "Mail Sent");
                            DematCount += 1;

                            if (DematCount == mlistDematHoldings.Count)
                            {
                                IsLoading = false;
                            }
                            break;
                        case "InitialCall":
                            SendStatus.Where(x => x.ReportId == "RPT-000006" && x.ClientCode == array[1] && x.EmailStatus == "Sent").ToList().ForEach(x => x.MailStatus = "Mail Sent");
                            InitialCount += 1;

                            if (InitialCount == InitialMrginexportlist.Count)
                            {
                                IsLoading = false;
                            }
                            break;
                        case "DematFinCall":
                            SendStatus.Where(x => x.ReportId == "RPT-000014" && x.ClientCode == array[1] && x.EmailStatus == "Sent").ToList().ForEach(x => x.MailStatus = "Mail Sent");
                            DematFinCount += 1;

                            if (DematFinCount == Dematlist.Count)
                            {
                                IsLoading = false;
                            }
                            break;
                        case "FormDBCall":
                            SendStatus.Where(x => x.ReportId == "RPT-000016" && x.ClientCode == array[1] && x.EmailStatus == "Sent").ToList().ForEach(x => x.MailStatus = "Mail Sent");
                            FormdDBCount += 1;

                            if (FormdDBCount == mlistForm10DB.Count)
                            {
                                IsLoading = false;
                            }
                            break;
                        case "NotionalPL":
                            SendStatus.Where(x => x.ReportId == "RPT-000003" && x.ClientCode == array[1] && x.EmailStatus == "Sent").ToList().ForEach(x => x.MailStatus = "Mail Sent");
                            NotinalCount += 1;

                            // Only this case checks its list for null before comparing the count.
                            if (NotionalPLexportlist != null && NotinalCount == NotionalPLexportlist.Count)
                            {
                                IsLoading = false;
                            }
                            break;

                        case "Transaction":
                            SendStatus.Where(x => x.ReportId == "RPT-000009" && x.ClientCode == array[1] && x.EmailStatus == "Sent").ToList().ForEach(x => x.MailStatus = "Mail Sent");
                            TransCount += 1;

                            if (TransCount == Transactionexportlist.Count)
                            {
                                IsLoading = false;
                            }
                            break;
                    }

                }
                else
                    IsLoading = false;
            }
            catch (Exception ex)
            {
                // Any exception also clears loading and is logged under this method's name.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }        
        #endregion

        /// <summary>
        /// Builds one EmailLogGrid row per contract client. Every row is marked "Success" with
        /// segment "N"/"CM", firm "0101" and a pdf extension. The file name is "CN", then the
        /// client code, an underscore and today's date as ddMMyyyy, so client A100 gets "CNA100_"
        /// followed by eight digits and ".pdf".
        /// </summary>
        public void InitialiseChartGrid(List<getContractClientMaster> loCntrctLst)
        {
            var lstEmailLogGrid = new List<EmailLogGrid>();

            loCntrctLst.ForEach(
                _OCntrList =>
                {
                    lstEmailLogGrid.Add(new EmailLogGrid()
                    {
                        CCLIENTCODE = _OCntrList.cClientCode,
                        COWNCODE = _OCntrList.cOownCode,
                        CSENDSTATUS = "Success",
                        MAILADDRESS = _OCntrList.cEmail,
                        STRMAINSEGMENTCODE = "N",
                        STRSUBSEGMENTCODE = "CM",
                        FILEEXTENSION = "pdf",
                        FILENAME = string.Format("{0}{1}_{2}.pdf", "CN", _OCntrList.cClientCode, DateTime.Now.ToString("ddMMyyyy")),
                        FILELOCATION = _OCntrList.cClientPdf,
                        FIRMNUMBER = "0101",
                        REPDATE = _OCntrList.cStartDate,
                        DTSENDDATETIME = System.DateTime.Now,
                        

                    });
                });


            // mlist is replaced as a whole. MailContractMethod, the FTPContract upload and both
            // contract counters all work from this list.
            this.mlist = lstEmailLogGrid;

            #region 
            // The same rows are handed to the export grid, whose PDFCompleted event leads to
            // mailing or uploading.
            DuplexExpStatus.IntializeGrid(lstEmailLogGrid);
            #endregion

        }
        #region 
        /// <summary>
        /// Handles every upload completion. Loading is cleared on each completion, even while other
        /// uploads of the batch are still pending. The detach acts on whichever client _proxysystem
        /// refers to at this moment. Each case marks matching "Sent" rows as "FTP Sent" using the
        /// same report ids as the mail handler. Once all rows of a type are counted it shows "FTP
        /// Sent" a single time; for example, the second completion for a two-row Dematlist brings
        /// FTPDematFin to 2 and shows the message.
        /// </summary>
        void _proxysystem_ServerfileuploadCompleted(object sender, ServerfileuploadCompletedEventArgs e)
        {
            IsLoading = false;
            _proxysystem.ServerfileuploadCompleted -= _proxysystem_ServerfileuploadCompleted;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
                {
                    var array = Convert.ToString(e.UserState).Split('~');

                    switch (array[0])
                    {
                        case "FTPFinRpt":
                            SendStatus.Where(x => x.ReportId == "RPT-000013" && x.ClientCode == array[1] && x.EmailStatus == "Sent").ToList().ForEach(x => x.MailStatus = "FTP Sent");
                            FTPFinRpt += 1;

                            if (FTPFinRpt == _EmailLogStatus.Count)
                            {
                                IsLoading = false;

                                MessageHelper.Show("FTP Sent");
                            }
                            break;

                        case "FTPContract":
                            SendStatus.Where(x => x.ReportId == "RPT-000005" && x.ClientCode == array[1] && x.EmailStatus == "Sent").ToList().ForEach(x => x.MailStatus = "FTP Sent");
                            FTPContract += 1;

                            if (FTPContract == mlist.Count)
                            {
                                IsLoading = false;
                                MessageHelper.Show("FTP Sent");
                            }
                            break;

                        case "FTPBill":
                            SendStatus.Where(x => x.ReportId == "RPT-000010" && x.ClientCode == array[1] && x.EmailStatus == "Sent").ToList().ForEach(x => x.MailStatus = "FTP Sent");
                            FTPBill += 1;

                            if (FTPBill == ClientBillexportlist.Count)
                            {
                                IsLoading = false;

                                MessageHelper.Show("FTP Sent");
                            }
                            break;

                        case "FTPDematHlgs":
                            SendStatus.Where(x => x.ReportId == "RPT-000025" && x.ClientCode == array[1] && x.EmailStatus == "Sent").ToList().ForEach(x => x.MailStatus = "FTP Sent");
                            FTPDematHlgs += 1;

                            if (FTPDematHlgs == mlistDematHoldings.Count)
                            {
                                IsLoading = false;

                                MessageHelper.Show("FTP Sent");
                            }
                            break;

                        case "FTPInitMrgn":
                            SendStatus.Where(x => x.ReportId == "RPT-000006" && x.ClientCode == array[1] && x.EmailStatus == "Sent").ToList().ForEach(x => x.MailStatus = "FTP Sent");
                            FTPInitMrgn += 1;

                            if (FTPInitMrgn == InitialMrginexportlist.Count)
                            {
                                IsLoading = false;

                                MessageHelper.Show("FTP Sent");
                            }
                            break;

                        case "FTPDematFin":
                            SendStatus.Where(x => x.ReportId == "RPT-000014" && x.ClientCode == array[1] && x.EmailStatus == "Sent").ToList().ForEach(x => x.MailStatus = "FTP Sent");
                            FTPDematFin += 1;

                            if (FTPDematFin == Dematlist.Count)
                            {
                                IsLoading = false;

                                MessageHelper.Show("FTP Sent");
                            }
                            break;

                        case "FTPFormDb":
                            SendStatus.Where(x => x.ReportId == "RPT-000016" && x.ClientCode == array[1] && x.EmailStatus == "Sent").ToList().ForEach(x => x.MailStatus = "FTP Sent");
                            FTPFormDb += 1;

                            if (FTPFormDb == mlistForm10DB.Count)
                            {
                                IsLoading = false;

                                MessageHelper.Show("FTP Sent");
                            }
                            break;

                    }

                }
                else
                    IsLoading = false;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        /// <summary>
        /// Clears loading and passes any error to the shared error handler. The result itself is
        /// not read.
        /// </summary>
        void proxy_GeneratePdfCompleted(object sender, AsyncCompletedEventArgs e)
        {
            IsLoading = false;
            DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty);
        }
        #endregion
        #endregion

        #region Demait
        /// <summary>
        /// Rows for the demat financial report. Its Count is the target for both DematFinCount and
        /// FTPDematFin.
        /// </summary>
        private List<EmailLogGrid> Dematlist { get; set; }

        /// <summary>
        /// Takes the start and end dates from param and stops with a message if the end date is
        /// before the start date. Otherwise it builds the grid filter and the report filter from
        /// the selected clients and requests client email information. That reply is handled by
        /// loWebSrv_getClientEmailInformationCompleted.
        /// </summary>
        private void DematFinacial()
        {

            DematStartdt = param.StrFindate;

            DematEnddt = param.EndFindate;

            // Equal start and end dates pass this check.
            if (param.EndFindate < param.StrFindate)
            {
                MessageHelper.Show("End Date cannot be Less than Start Date");

            }
            else
            {
                IsLoading = true;

                objFinFilterCriteria = new FinanceFilterCriteria();
                objFinancialGridFilter = new FinancialGridFilter();

                objFinancialGridFilter.AngleSelection = 23;
                objFinancialGridFilter.BranchCode = " ";
                objFinancialGridFilter.DataSessionID = 0;
                objFinancialGridFilter.StartDate = DematStartdt;
                objFinancialGridFilter.EndDate = DematEnddt;
                objFinancialGridFilter.IgnoreFirmNumber = 0;
                objFinancialGridFilter.IgnoreStartDate = 0;
                objFinancialGridFilter.IgnoreExchange = 0;
                objFinancialGridFilter.ExchangeName = "";
                objFinancialGridFilter.PerticularBranch = 0;
                objFinancialGridFilter.PerticularExchange = 0;
                objFinancialGridFilter.FIBSACCT = "";
                objFinancialGridFilter.FirmCodes = CurrentCompany.Firmnumber;
                objFinancialGridFilter.OnlyClient = 0;
                objFinancialGridFilter.OOWNCODE = "";
                objFinancialGridFilter.SortingBy = null;
                objFinancialGridFilter.strBackEnd = "Oracle";
                objFinancialGridFilter.strDbFalias = " ";
                objFinancialGridFilter.strMain = "";
                objFinancialGridFilter.strSub = "";
                objFinancialGridFilter.SendOuput = "PDF";

                string lcstrPoolingEnabled = string.Empty;
               // Codes of clients marked "Y" are joined with commas, for example "A1,B2". The
               // result is an empty string when none are marked.
               Contractclientcode = string.Join(",", listClients.Where(x => x.cStatus == "Y").Select(y => y.cClientCode));


                    // With no client marked, strSub and lcstrPoolingEnabled both stay empty, so
                    // the request carries no client condition.
                    if (Contractclientcode != string.Empty)
                    {
                        string[] lcSplitClientCodes = Contractclientcode.Split(new string[] { "," }, StringSplitOptions.None);


                        for (int w = 0; w < lcSplitClientCodes.Length; w++)
                        {
                            // Each code is trimmed and its single quotes are doubled before it is
                            // added as " Ldfibs.Oowncode='X' Or". strSub starts from the empty
                            // string set above.
                            objFinancialGridFilter.strSub += string.Format(" Ldfibs.Oowncode='{0}' Or", Convert.ToString(lcSplitClientCodes[w]).Trim().Replace("'", "''"));
                            lcstrPoolingEnabled += string.Format(" Ldfibs.Oowncode='{0}' Or", Convert.ToString(lcSplitClientCodes[w]).Trim().Replace("'", "''"));
                            
                        }
                        // Removing the last two characters drops the final "Or". For A1 and B2 the
                        // result is "and ( Ldfibs.Oowncode='A1' Or Ldfibs.Oowncode='B2' )", and
                        // the same text is built for lcstrPoolingEnabled.
                        objFinancialGridFilter.strSub = "and (" + objFinancialGridFilter.strSub.Remove(objFinancialGridFilter.strSub.Length - 2, 2) + ")";
                        lcstrPoolingEnabled = "and (" + lcstrPoolingEnabled.Remove(lcstrPoolingEnabled.Length - 2, 2) + ")";
                    }


                #region Filter Demat
                objFinFilterCriteria.AngleSelectionClient = 2;
                objFinFilterCriteria.BranchCode = null;
                objFinFilterCriteria.Criteria = null;
                objFinFilterCriteria.EnableBranch = true;
                objFinFilterCriteria.EnableClient = true;
                objFinFilterCriteria.EnableExchange = false;
                objFinFilterCriteria.EnableGroup = false;
                objFinFilterCriteria.EnableOperation = false;
                objFinFilterCriteria.EnableProduct = false;
                objFinFilterCriteria.EnableSegment = false;
                objFinFilterCriteria.EndCode = null;
                objFinFilterCriteria.StartDate = DematStartdt;
                objFinFilterCriteria.EndDate = DematEnddt;
                objFinFilterCriteria.EntireAccounts = 0;
                objFinFilterCriteria.EntireAlphabeticalSelect = 1;
                objFinFilterCriteria.EntireBranch = 0;
                objFinFilterCriteria.EntireExchange = 0;
                objFinFilterCriteria.ExchangeName = "";
                objFinFilterCriteria.EntireOperation = 1;
                objFinFilterCriteria.EntireRange = 0;
                

                
                    objFinFilterCriteria.EntireSegment = 1;
               
                objFinFilterCriteria.ExcludeEConfirmation = 0;
                objFinFilterCriteria.FamilySelection = 0;
                // The checkbox stores DematFinConfirmation as 1 or 0, and the same value is used
                // for ConfirmStatement below.
                objFinFilterCriteria.FinConfirmation = Convert.ToInt32(param.DematFinConfirmation);
                objFinFilterCriteria.FirmCodes = CurrentCompany.Firmnumber;
                objFinFilterCriteria.GroupName = null;
                objFinFilterCriteria.GroupSelection = 0;
                objFinFilterCriteria.IgnoreFirmNumber = 0;
                objFinFilterCriteria.IncludeMargin = 0;
                objFinFilterCriteria.OnlyClient = 0;
                objFinFilterCriteria.OperationName = "A";
                objFinFilterCriteria.OrderBy = 1;
                objFinFilterCriteria.PrintWithoutTxn = 0;
                objFinFilterCriteria.ProductCode = 0;
                objFinFilterCriteria.ProductName = null;
                objFinFilterCriteria.ProductSelection = 0;
                objFinFilterCriteria.QueryFilterCriteria = 0;
                objFinFilterCriteria.SebiNumber = null;
                objFinFilterCriteria.SegmentName = "Cash";
                objFinFilterCriteria.SingleLineNarr = 0;
                objFinFilterCriteria.PrintWithoutTxn = 0;
                objFinFilterCriteria.SortingBy = "Client Name";
                objFinFilterCriteria.SplMsg = null;
                objFinFilterCriteria.StartCode = null;
                // The data criteria come straight from the text shown in the demat criteria combo.
                objFinFilterCriteria.DataCriteria = Convert.ToString(cmbDemtCriteria.Text);
                objFinFilterCriteria.IncludeBeneficiary = 1;
                objFinFilterCriteria.FDEntireExchange = 0;
                objFinFilterCriteria.FDExchange = "";
                objFinFilterCriteria.ConfirmStatement = Convert.ToInt32(param.DematFinConfirmation);
                objFinFilterCriteria.FileType = 0;
                objFinFilterCriteria.NoOfCopies = 1;
                objFinFilterCriteria.FileName = "FDCONF";
                objFinFilterCriteria.FromName = "";
                objFinFilterCriteria.ToName = "";
                objFinFilterCriteria.ClientNameFrom = "";
                objFinFilterCriteria.ClientNameTo = "";
                // The comma list becomes a quoted list, so "A1,B2" turns into "'A1','B2'". With no
                // client marked the result is "''".
                objFinFilterCriteria.UDSString = "'" + Contractclientcode.Replace("'", "''").Replace(",", "','") + "'";
                objFinFilterCriteria.redAlpha = 1;
                objFinFilterCriteria.RangeSelected = 0;
                objFinFilterCriteria.UDSSelected = 1;
                objFinFilterCriteria.EntAcc = 0;
                objFinFilterCriteria.AlphaSel = 1;
                objFinFilterCriteria.PdfOnly = false;
                objFinFilterCriteria.NamingConvention = "Ft";
                objFinFilterCriteria.DatFilePath = "FDCONF";
                objFinFilterCriteria.SendOutPutTo = "PDF";
                // FileType was set to 0 earlier in this block. This later assignment makes 2 the
                // value carried by the filter.
                objFinFilterCriteria.FileType = 2;
                #endregion
                // A new reports client is created for this request, and its completion handler is
                // attached before the call starts.
                _proxymain = ServiceFactory.CreateMainReportsClient();

                _proxymain.getClientEmailInformationCompleted += loWebSrv_getClientEmailInformationCompleted;
                // The client condition, the date range, PrintWithoutTxn (set to 0 above) and the
                // grid filter's e-confirm and active-client flags are passed to the service.
                _proxymain.getClientEmailInformationAsync(lcstrPoolingEnabled, 1, DematStartdt, DematEnddt, 0 ,2 , 0
                    , "", objFinFilterCriteria.PrintWithoutTxn, objFinancialGridFilter.tnEconfirmFlag, objFinancialGridFilter.tnOnlyactiveclients, null);
            }
        }
        #endregion
    }
}
