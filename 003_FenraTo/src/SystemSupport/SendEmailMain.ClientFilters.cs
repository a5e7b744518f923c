/*
 * Supplies small filter and builder objects for the SendEmailMain control that match client codes,
 * report codes and read-status rows, and that copy send results into email log rows. Each object
 * keeps its match state in public fields, such as a client code, an index into one of the owner's
 * lists, a string array or a ReportStatus, and the caller must set these before handing the
 * object's methods out as predicates or actions. Client and report codes are trimmed on both sides
 * before comparing, while report codes like "RPT-000005", option names and status text are
 * compared exactly. The builders add new rows marked "Pending" to a caller-supplied list, and
 * ReportStatusUpdater writes one status result into matching log grid rows and read-status rows.
 */
using AppControls;
using DevExpress.Xpf.Grid;
using Model;
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
namespace FenraTo.SystemSupport
{
    public partial class SendEmailMain : BaseControl, IBaseControl
    {
        #region Common

        /// <summary>
        /// Predicate holder that matches a client record against the one fixed code held in line;
        /// set line before calling IsMatch.
        /// </summary>
        private sealed class ClientLineFilter
        {
            public string line;
            /// <summary>
            /// Both sides are trimmed and compared with ordinal, case-sensitive equality, so " C01"
            /// matches "C01 " but "c01" does not; a null cClientCode makes Trim throw.
            /// </summary>
            public bool IsMatch(Model.SendEmailClientDetails x) => x.cClientCode.Trim() == System.Convert.ToString(line).Trim();
        }

        #endregion
        #region All type Email Logcalculation and transaction
        /// <summary>
        /// Matches client records against the client code of entry i in the owner's _EmailLogStatus
        /// list; the entry is read each time the predicate runs, not when the filter is made, so
        /// changing i later retargets it.
        /// </summary>
        private sealed class EmailLogStatusFilter
        {
            public int i;
            public SendEmailMain owner;
            /// <summary>
            /// i must be a valid index into _EmailLogStatus whenever this runs, and both client
            /// codes must be non-null for Trim to succeed.
            /// </summary>
            public bool MatchesClient(Model.SendEmailClientDetails x) => x.cClientCode.Trim() == owner._EmailLogStatus[i].CCLIENTCODE.Trim();
            /// <summary>
            /// Applies the same test as MatchesClient.
            /// </summary>
            public bool MatchesClientAgain(Model.SendEmailClientDetails x) => x.cClientCode.Trim() == owner._EmailLogStatus[i].CCLIENTCODE.Trim();
        }

        /// <summary>
        /// Same pattern as EmailLogStatusFilter, reading owner.mlist at index i at call time.
        /// </summary>
        private sealed class MailListFilter
        {
            public int i;
            public SendEmailMain owner;
            public bool MatchesClient(Model.SendEmailClientDetails x) => x.cClientCode.Trim() == owner.mlist[i].CCLIENTCODE.Trim();
            public bool MatchesClientAgain(Model.SendEmailClientDetails x) => x.cClientCode.Trim() == owner.mlist[i].CCLIENTCODE.Trim();
        }

        /// <summary>
        /// Matches read-status rows for the client whose code is in array[1], with one fixed report
        /// code per method; array must hold at least two elements.
        /// </summary>
        private sealed class ReadStatusFilter
        {
            public string[] array;
            /// <summary>
            /// Client codes are trimmed but RptCode is compared as stored, so a row whose code has
            /// surrounding spaces never matches. Example: ClCode " C01 ", RptCode "RPT-000004" and
            /// array[1] "C01" give true here and false in every other method.
            /// </summary>
            public bool MatchesRpt000004(Model.SendReadStatus x) => x.ClCode.Trim() == array[1].Trim() && x.RptCode == "RPT-000004";
            public bool MatchesRpt000005(Model.SendReadStatus x) => x.ClCode.Trim() == array[1].Trim() && x.RptCode == "RPT-000005";
            public bool MatchesRpt000006(Model.SendReadStatus x) => x.ClCode.Trim() == array[1].Trim() && x.RptCode == "RPT-000006";
            public bool MatchesRpt000008(Model.SendReadStatus x) => x.ClCode.Trim() == array[1].Trim() && x.RptCode == "RPT-000008";
            public bool MatchesRpt000014(Model.SendReadStatus x) => x.ClCode.Trim() == array[1].Trim() && x.RptCode == "RPT-000014";
            public bool MatchesRpt000022(Model.SendReadStatus x) => x.ClCode.Trim() == array[1].Trim() && x.RptCode == "RPT-000022";
            public bool MatchesRpt009998(Model.SendReadStatus x) => x.ClCode.Trim() == array[1].Trim() && x.RptCode == "RPT-009998";
            public bool MatchesRpt000002(Model.SendReadStatus x) => x.ClCode.Trim() == array[1].Trim() && x.RptCode == "RPT-000002";
            public bool MatchesRpt000001(Model.SendReadStatus x) => x.ClCode.Trim() == array[1].Trim() && x.RptCode == "RPT-000001";
        }

        /// <summary>
        /// Adds one "Pending" log row per contract client to lstEmailLogGrid, which must be
        /// assigned before AddPendingContract is called.
        /// </summary>
        private sealed class ContractLogBuilder
        {
            public System.Collections.Generic.List<Model.EmailLogGrid> lstEmailLogGrid;
            /// <summary>
            /// The signature fits Action&lt;getContractClientMaster&gt;, so the method can be
            /// passed to List.ForEach; each call appends exactly one row.
            /// </summary>
            public void AddPendingContract(getContractClientMaster X)
            {
                // A new row is built and X is only read; code, name and branch are copied, status
                // is fixed to "Pending" and OptionName to "Contract", and every other field is
                // left unassigned.
                lstEmailLogGrid.Add(new EmailLogGrid()
                {
                    CCLIENTCODE = X.CCLIENTCODE,
                    CCLIENTNAME = X.CCLIENTNAME,
                    CSENDSTATUS = "Pending",
                    CBRANCHCODE = X.CBRANCHCODE,
                    OptionName = "Contract"
                });
            }
        }

        /// <summary>
        /// Same tests as ReadStatusFilter but with seven methods, covering RPT-000004, 000005,
        /// 000006, 000008, 000014, 000022 and 009998.
        /// </summary>
        private sealed class ReadStatusCheckFilter
        {
            public string[] array;
            public bool MatchesRpt000004(Model.SendReadStatus x) => x.ClCode.Trim() == array[1].Trim() && x.RptCode == "RPT-000004";
            public bool MatchesRpt000005(Model.SendReadStatus x) => x.ClCode.Trim() == array[1].Trim() && x.RptCode == "RPT-000005";
            public bool MatchesRpt000006(Model.SendReadStatus x) => x.ClCode.Trim() == array[1].Trim() && x.RptCode == "RPT-000006";
            public bool MatchesRpt000008(Model.SendReadStatus x) => x.ClCode.Trim() == array[1].Trim() && x.RptCode == "RPT-000008";
            public bool MatchesRpt000014(Model.SendReadStatus x) => x.ClCode.Trim() == array[1].Trim() && x.RptCode == "RPT-000014";
            public bool MatchesRpt000022(Model.SendReadStatus x) => x.ClCode.Trim() == array[1].Trim() && x.RptCode == "RPT-000022";
            public bool MatchesRpt009998(Model.SendReadStatus x) => x.ClCode.Trim() == array[1].Trim() && x.RptCode == "RPT-009998";
        }

        #endregion

        #region Demat
        /// <summary>
        /// Reads owner.Dematlist[i] at call time; i must be in range whenever the predicate runs.
        /// </summary>
        private sealed class DematListFilter
        {
            public int i;
            public SendEmailMain owner;
            public bool MatchesClient(Model.SendEmailClientDetails x) => x.cClientCode.Trim() == owner.Dematlist[i].CCLIENTCODE.Trim();
            public bool MatchesClientAgain(Model.SendEmailClientDetails x) => x.cClientCode.Trim() == owner.Dematlist[i].CCLIENTCODE.Trim();
        }

        /// <summary>
        /// Demat counterpart of ContractLogBuilder; the list must be assigned first and each call
        /// appends one row.
        /// </summary>
        private sealed class DematLogBuilder
        {
            public System.Collections.Generic.List<Model.EmailLogGrid> lstEmailLogGrid;
            public void AddPendingDemat(Model.EmailLogGrid X)
            {
                // Copies code, name, branch, EXCHCODE and BOOKTYPE from the source row into a new
                // "Pending" row; OptionName is left unassigned here, unlike in the contract
                // builder.
                lstEmailLogGrid.Add(new EmailLogGrid()
                {
                    CCLIENTCODE = X.CCLIENTCODE,
                    CCLIENTNAME = X.CCLIENTNAME,
                    CSENDSTATUS = "Pending",
                    CBRANCHCODE = X.CBRANCHCODE,
                    EXCHCODE = X.EXCHCODE,
                    BOOKTYPE = X.BOOKTYPE
                });
            }
        }

        #endregion

        #region Contract
        /// <summary>
        /// Each of these index filters reads its own owner list at index i when called:
        /// ClientBillexportlist here, then mlistDematHoldings, InitialMrginexportlist,
        /// mlistForm10DB, NotionalPLexportlist and Transactionexportlist below.
        /// </summary>
        private sealed class ClientBillFilter
        {
            public int i;
            public SendEmailMain owner;
            public bool MatchesClient(Model.SendEmailClientDetails x) => x.cClientCode.Trim() == owner.ClientBillexportlist[i].CCLIENTCODE.Trim();
            public bool MatchesClientAgain(Model.SendEmailClientDetails x) => x.cClientCode.Trim() == owner.ClientBillexportlist[i].CCLIENTCODE.Trim();
        }

        private sealed class DematHoldingsFilter
        {
            public int i;
            public SendEmailMain owner;
            public bool MatchesClient(Model.SendEmailClientDetails x) => x.cClientCode.Trim() == owner.mlistDematHoldings[i].CCLIENTCODE.Trim();
            public bool MatchesClientAgain(Model.SendEmailClientDetails x) => x.cClientCode.Trim() == owner.mlistDematHoldings[i].CCLIENTCODE.Trim();
        }

        private sealed class InitialMarginFilter
        {
            public int i;
            public SendEmailMain owner;
            public bool MatchesClient(Model.SendEmailClientDetails x) => x.cClientCode.Trim() == owner.InitialMrginexportlist[i].CCLIENTCODE.Trim();
            public bool MatchesClientAgain(Model.SendEmailClientDetails x) => x.cClientCode.Trim() == owner.InitialMrginexportlist[i].CCLIENTCODE.Trim();
        }

        /// <summary>
        /// Holds one log row and ties it to the RPT-009998 read-status rows of the same client.
        /// </summary>
        private sealed class NotionalReadStatusUpdater
        {
            public Model.EmailLogGrid item;
            /// <summary>
            /// Overwrites the read-status row's OperationType with the log row's; the log row
            /// itself is left unchanged.
            /// </summary>
            public void CopyOperationType(Model.SendReadStatus Z)
            {
                Z.OperationType = item.OperationType;
            }
            /// <summary>
            /// Selects by trimmed client code and exact report code only; OperationType is not part
            /// of this test.
            /// </summary>
            public bool MatchesNotionalReport(Model.SendReadStatus X) => X.ClCode.Trim() == item.CCLIENTCODE.Trim() && X.RptCode == "RPT-009998";
        }

        private sealed class Form10DBFilter
        {
            public int i;
            public SendEmailMain owner;
            public bool MatchesClient(Model.SendEmailClientDetails x) => x.cClientCode.Trim() == owner.mlistForm10DB[i].CCLIENTCODE.Trim();
            public bool MatchesClientAgain(Model.SendEmailClientDetails x) => x.cClientCode.Trim() == owner.mlistForm10DB[i].CCLIENTCODE.Trim();
        }

        private sealed class NotionalPLFilter
        {
            public int i;
            public SendEmailMain owner;
            public bool MatchesClient(Model.SendEmailClientDetails x) => x.cClientCode.Trim() == owner.NotionalPLexportlist[i].CCLIENTCODE.Trim();
            public bool MatchesClientAgain(Model.SendEmailClientDetails x) => x.cClientCode.Trim() == owner.NotionalPLexportlist[i].CCLIENTCODE.Trim();
        }

        private sealed class TransactionFilter
        {
            public int i;
            public SendEmailMain owner;
            public bool MatchesClient(Model.SendEmailClientDetails x) => x.cClientCode.Trim() == owner.Transactionexportlist[i].CCLIENTCODE.Trim();
            public bool MatchesClientAgain(Model.SendEmailClientDetails x) => x.cClientCode.Trim() == owner.Transactionexportlist[i].CCLIENTCODE.Trim();
        }

        /// <summary>
        /// Matches report detail records whose trimmed cReportCode equals that of
        /// owner.listRptBody[i], read at call time.
        /// </summary>
        private sealed class ReportBodyFilter
        {
            public int i;
            public SendEmailMain owner;
            public bool MatchesReport(Model.ReportDetailsEmailSend x) => x.cReportCode.Trim() == owner.listRptBody[i].cReportCode.Trim();
            public bool MatchesReportAgain(Model.ReportDetailsEmailSend x) => x.cReportCode.Trim() == owner.listRptBody[i].cReportCode.Trim();
        }

        /// <summary>
        /// Same test as ReportBodyFilter, against the same owner.listRptBody entry.
        /// </summary>
        private sealed class ReportBodyCheckFilter
        {
            public int i;
            public SendEmailMain owner;
            public bool MatchesReport(Model.ReportDetailsEmailSend x) => x.cReportCode.Trim() == owner.listRptBody[i].cReportCode.Trim();
            public bool MatchesReportAgain(Model.ReportDetailsEmailSend x) => x.cReportCode.Trim() == owner.listRptBody[i].cReportCode.Trim();
        }

        #region Email Log Grid

        /// <summary>
        /// Carries one send result in item and provides, per report kind, an action that writes it
        /// into log grid rows, an action that writes it into read-status rows, and predicates that
        /// pick those rows.
        /// </summary>
        private sealed class ReportStatusUpdater
        {
            /// <summary>
            /// Must be set before any method runs; every method dereferences it, and ClientID must
            /// be non-null for Trim.
            /// </summary>
            public Model.ReportStatus item;

            /// <summary>
            /// Copies status, error text, file name and location onto the log row, plus TRDATE; the
            /// Apply methods below copy the same four fields but not TRDATE.
            /// </summary>
            public void ApplyLogWithDate(EmailLogGrid Z)
            {
                Z.CSENDSTATUS = item.Status;
                Z.ErrorDescription = item.ErrorDescription;
                Z.FILENAME = item.FileName;
                Z.FILELOCATION = item.FileLocation;
                Z.TRDATE = item.TRDATE;
            }

            /// <summary>
            /// Client codes are trimmed but OptionName is compared exactly. Example: item ClientID
            /// "C01" with OptionName "Contract" matches a row with CCLIENTCODE "C01 " and
            /// OptionName "Contract", but not one with "contract".
            /// </summary>
            public bool MatchesLog(Model.EmailLogGrid X) => X.CCLIENTCODE.Trim() == item.ClientID.Trim() && X.OptionName == item.OptionName;

            #region bill
            /// <summary>
            /// Only Status is copied onto the read-status row; error and file details stay on the
            /// log row alone.
            /// </summary>
            public void SetBillStatus(SendReadStatus Z)
            {

                Z.Status = item.Status;
            }
            /// <summary>
            /// Within each region the report code ties that region's results to its read-status
            /// rows: RPT-000005 here for bill.
            /// </summary>
            public bool MatchesBillStatus(Model.SendReadStatus X) => X.ClCode.Trim() == item.ClientID.Trim() && X.RptCode == "RPT-000005";
            /// <summary>
            /// Picks rows of other clients under the same report code whose status is still exactly
            /// "Pending". Example: with item.ClientID "C01", rows (C01, Pending), (C02, Pending)
            /// and (C03, Sent) under RPT-000005 give true only for C02, while MatchesBillStatus
            /// gives true only for C01.
            /// </summary>
            public bool IsOtherPendingBill(Model.SendReadStatus X) => X.ClCode.Trim() != item.ClientID.Trim() && X.RptCode == "RPT-000005" && X.Status == "Pending";
            #endregion

            #region DP
            /// <summary>
            /// Same four fields as the other Apply methods; no TRDATE.
            /// </summary>
            public void ApplyDpLog(EmailLogGrid Z)
            {
                Z.CSENDSTATUS = item.Status;
                Z.ErrorDescription = item.ErrorDescription;
                Z.FILENAME = item.FileName;
                Z.FILELOCATION = item.FileLocation;
            }

            /// <summary>
            /// DP rows are matched on exchange code and book type instead of OptionName: EXCHCODE
            /// against item.OptionName and BOOKTYPE against item.OperationType, all trimmed, so
            /// none of these may be null.
            /// </summary>
            public bool MatchesDpLog(Model.EmailLogGrid X) => X.CCLIENTCODE.Trim() == item.ClientID.Trim() && X.EXCHCODE.Trim() == item.OptionName.Trim() && X.BOOKTYPE.Trim() == item.OperationType.Trim();
            public void SetDpStatus(SendReadStatus Z)
            {
                Z.Status = item.Status;
            }
            /// <summary>
            /// DP read-status rows use RPT-000006 and are matched on client code only, without
            /// exchange or book type, so one DP result reaches every RPT-000006 row of that client.
            /// </summary>
            public bool MatchesDpStatus(Model.SendReadStatus X) => X.ClCode.Trim() == item.ClientID.Trim() && X.RptCode == "RPT-000006";
            public bool IsOtherPendingDp(Model.SendReadStatus X) => X.ClCode.Trim() != item.ClientID.Trim() && X.RptCode == "RPT-000006" && X.Status == "Pending";
            #endregion

            #region Margin
            public void ApplyMarginLog(EmailLogGrid Z)
            {
                Z.CSENDSTATUS = item.Status;
                Z.ErrorDescription = item.ErrorDescription;
                Z.FILENAME = item.FileName;
                Z.FILELOCATION = item.FileLocation;
            }

            public bool MatchesMarginLog(Model.EmailLogGrid X) => X.CCLIENTCODE.Trim() == item.ClientID.Trim() && X.OptionName == item.OptionName;
            public void SetMarginStatus(SendReadStatus Z)
            {
                Z.Status = item.Status;
            }
            /// <summary>
            /// Margin read-status rows use RPT-000004.
            /// </summary>
            public bool MatchesMarginStatus(Model.SendReadStatus X) => X.ClCode.Trim() == item.ClientID.Trim() && X.RptCode == "RPT-000004";
            public bool IsOtherPendingMargin(Model.SendReadStatus X) => X.ClCode.Trim() != item.ClientID.Trim() && X.RptCode == "RPT-000004" && X.Status == "Pending";
            #endregion

            #region Banking
            public void ApplyBankingLog(EmailLogGrid Z)
            {
                Z.CSENDSTATUS = item.Status;
                Z.ErrorDescription = item.ErrorDescription;
                Z.FILENAME = item.FileName;
                Z.FILELOCATION = item.FileLocation;
            }

            public bool MatchesBankingLog(Model.EmailLogGrid X) => X.CCLIENTCODE.Trim() == item.ClientID.Trim() && X.OptionName == item.OptionName;
            public void SetBankingStatus(SendReadStatus Z)
            {
                Z.Status = item.Status;
            }
            /// <summary>
            /// Banking read-status rows use RPT-000022.
            /// </summary>
            public bool MatchesBankingStatus(Model.SendReadStatus X) => X.ClCode.Trim() == item.ClientID.Trim() && X.RptCode == "RPT-000022";
            public bool IsOtherPendingBanking(Model.SendReadStatus X) => X.ClCode.Trim() != item.ClientID.Trim() && X.RptCode == "RPT-000022" && X.Status == "Pending";
            #endregion

            #region Contract
            public void ApplyContractLog(EmailLogGrid Z)
            {
                Z.CSENDSTATUS = item.Status;
                Z.ErrorDescription = item.ErrorDescription;
                Z.FILENAME = item.FileName;
                Z.FILELOCATION = item.FileLocation;
            }

            public bool MatchesContractLog(Model.EmailLogGrid X) => X.CCLIENTCODE.Trim() == item.ClientID.Trim() && X.OptionName == item.OptionName;
            public void SetContractStatus(SendReadStatus Z)
            {
                Z.Status = item.Status;
            }
            /// <summary>
            /// Contract read-status rows use RPT-000008.
            /// </summary>
            public bool MatchesContractStatus(Model.SendReadStatus X) => X.ClCode.Trim() == item.ClientID.Trim() && X.RptCode == "RPT-000008";
            public bool IsOtherPendingContract(Model.SendReadStatus X) => X.ClCode.Trim() != item.ClientID.Trim() && X.RptCode == "RPT-000008" && X.Status == "Pending";
            #endregion

            #region Bill Details
            public void ApplyBillDetailsLog(EmailLogGrid Z)
            {
                Z.CSENDSTATUS = item.Status;
                Z.ErrorDescription = item.ErrorDescription;
                Z.FILENAME = item.FileName;
                Z.FILELOCATION = item.FileLocation;
            }

            public bool MatchesBillDetailsLog(Model.EmailLogGrid X) => X.CCLIENTCODE.Trim() == item.ClientID.Trim() && X.OptionName == item.OptionName;
            public void SetBillDetailsStatus(SendReadStatus Z)
            {
                Z.Status = item.Status;
            }
            /// <summary>
            /// Bill details read-status rows use RPT-000014.
            /// </summary>
            public bool MatchesBillDetailsStatus(Model.SendReadStatus X) => X.ClCode.Trim() == item.ClientID.Trim() && X.RptCode == "RPT-000014";
            public bool IsOtherPendingBillDetails(Model.SendReadStatus X) => X.ClCode.Trim() != item.ClientID.Trim() && X.RptCode == "RPT-000014" && X.Status == "Pending";
            #endregion                

            #region NotionalPL
            public void ApplyNotionalPLLog(EmailLogGrid Z)
            {
                Z.CSENDSTATUS = item.Status;
                Z.ErrorDescription = item.ErrorDescription;
                Z.FILENAME = item.FileName;
                Z.FILELOCATION = item.FileLocation;
            }

            /// <summary>
            /// Adds OperationType, trimmed on both sides, to the client and OptionName test, so
            /// rows of one client with different operation types are told apart.
            /// </summary>
            public bool MatchesNotionalPLLog(Model.EmailLogGrid X) => X.CCLIENTCODE.Trim() == item.ClientID.Trim() && X.OperationType.Trim() == item.OperationType.Trim() && X.OptionName == item.OptionName;
            public void SetNotionalPLStatus(SendReadStatus Z)
            {
                Z.Status = item.Status;
            }
            /// <summary>
            /// Only item.OperationType is trimmed; X.OperationType is compared as stored, so a
            /// value with surrounding spaces does not match, and a null one gives false rather than
            /// an exception.
            /// </summary>
            public bool MatchesNotionalPLStatus(Model.SendReadStatus X) => X.ClCode.Trim() == item.ClientID.Trim() && X.OperationType == item.OperationType.Trim() && X.RptCode == "RPT-009998";
            /// <summary>
            /// Same operation-type rule as above, limited to other clients' rows still "Pending"
            /// under RPT-009998.
            /// </summary>
            public bool IsOtherPendingNotionalPL(Model.SendReadStatus X) => X.ClCode.Trim() != item.ClientID.Trim() && X.OperationType == item.OperationType.Trim() && X.RptCode == "RPT-009998" && X.Status == "Pending";

            
            #endregion

            #region Form10DB
            public void ApplyForm10DBLog(EmailLogGrid Z)
            {
                Z.CSENDSTATUS = item.Status;
                Z.ErrorDescription = item.ErrorDescription;
                Z.FILENAME = item.FileName;
                Z.FILELOCATION = item.FileLocation;
            }

            public bool MatchesForm10DBLog(Model.EmailLogGrid X) => X.CCLIENTCODE.Trim() == item.ClientID.Trim() && X.OptionName == item.OptionName;
            public void SetForm10DBStatus(SendReadStatus Z)
            {
                Z.Status = item.Status;
            }
            /// <summary>
            /// Form10DB read-status rows use RPT-000002.
            /// </summary>
            public bool MatchesForm10DBStatus(Model.SendReadStatus X) => X.ClCode.Trim() == item.ClientID.Trim() && X.RptCode == "RPT-000002";
            public bool IsOtherPendingForm10DB(Model.SendReadStatus X) => X.ClCode.Trim() != item.ClientID.Trim() && X.RptCode == "RPT-000002" && X.Status == "Pending";
            #endregion

            #region Transaction
            public void ApplyTransactionLog(EmailLogGrid Z)
            {
                Z.CSENDSTATUS = item.Status;
                Z.ErrorDescription = item.ErrorDescription;
                Z.FILENAME = item.FileName;
                Z.FILELOCATION = item.FileLocation;
            }

            public bool MatchesTransactionLog(Model.EmailLogGrid X) => X.CCLIENTCODE.Trim() == item.ClientID.Trim() && X.OptionName == item.OptionName;
            public void SetTransactionStatus(SendReadStatus Z)
            {
                Z.Status = item.Status;
            }
            /// <summary>
            /// Transaction read-status rows use RPT-000001.
            /// </summary>
            public bool MatchesTransactionStatus(Model.SendReadStatus X) => X.ClCode.Trim() == item.ClientID.Trim() && X.RptCode == "RPT-000001";
            public bool IsOtherPendingTransaction(Model.SendReadStatus X) => X.ClCode.Trim() != item.ClientID.Trim() && X.RptCode == "RPT-000001" && X.Status == "Pending";
            #endregion

        }

        #endregion
        #endregion
    }
}
