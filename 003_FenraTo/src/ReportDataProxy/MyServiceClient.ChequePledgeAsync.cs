/*
 * Starts report requests on the thread pool and reports each result back through a completion
 * event raised on the WPF dispatcher thread. Each method queues a delegate that branches on
 * TwoTier: it either builds an in-process report service from CurrentUserObj or creates a remote
 * reports client through ServiceFactory, then calls the matching operation with the caller's
 * arguments. Any exception from that step is caught and kept instead of thrown. The delegate then
 * posts a second delegate to Application.Current.Dispatcher, which packs the result values into an
 * object array and raises the method's Completed event with the saved exception and the caller's
 * userState. The only state the methods share is TwoTier, CurrentUserObj and the event fields, so
 * calls can overlap and their events can arrive in any order.
 */
namespace FenraTo.ReportDataProxy
{
    using Model;
    using System;
    using System.CodeDom.Compiler;
    using System.Collections.Generic;
    using System.Diagnostics;
    using System.ServiceModel;
    using System.Windows;

    public partial class MyServiceClient : ClientBase<MyService>, MyService
    {

        /// <summary>
        /// Runs getDailyTransactionDos and raises getDailyTransactionDosCompleted with two values,
        /// the result and the output type. The method returns as soon as the work is queued, so the
        /// caller learns of success or failure only through the event. userState comes back
        /// unchanged, which lets overlapping calls be told apart.
        /// </summary>
        public void getDailyTransactionDosAsync(int tnAngleselection, string tcCashsettlementfilter, string tcFosettlementfilter, System.DateTime tdTransactiondate, string tcExchBooktyp, string tcTrnsactionType, int tnFileType, int tncopies, string tcfilename, string OptionType, System.DateTime DtStartDate, System.DateTime DtEndDate, object userState = null) {
            // StartNew queues the delegate and the returned Task is not kept. The caller cannot
            // await it, and failures surface only through the event's exception.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Stays null unless the service step throws. It is handed to the event arguments
                // so handlers can tell a failure from an empty result.
                Exception _Exception = null;
                clsZipFile mResult = null;
                // Starts as string.Empty because the in-process call takes it by ref and needs a
                // definitely assigned value. If the call throws, handlers get whatever it holds at
                // that moment, which is this empty string unless the callee already wrote to it.
                string p_OutputType = string.Empty;
                MyServiceClient client;
                try
                {
                    // TwoTier chooses the path. True runs the report service in this process under
                    // CurrentUserObj, and false goes through a remote client. Both paths assign
                    // the same result type, so the code after the branch does not depend on which
                    // one ran.
                    if (this.TwoTier)
                    {
                        // The in-process signature takes the output type as a ref argument between
                        // OptionType and the two dates, while the remote call below puts it first
                        // as out. The two argument lists differ in position and must both be
                        // updated when the operation changes.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getDailyTransactionDos(tnAngleselection, tcCashsettlementfilter, tcFosettlementfilter, tdTransactiondate, tcExchBooktyp, tcTrnsactionType, tnFileType, tncopies, tcfilename, OptionType, ref p_OutputType, DtStartDate, DtEndDate);
                    }
                    else
                    {
                        // A new client is created on each call instead of reusing this instance.
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.getDailyTransactionDos(out p_OutputType, tnAngleselection, tcCashsettlementfilter, tcFosettlementfilter, tdTransactiondate, tcExchBooktyp, tcTrnsactionType, tnFileType, tncopies, tcfilename, OptionType, DtStartDate, DtEndDate);
                    }
                }
                catch (Exception ex)
                {
                    // Catching every exception, including any from building the service or client,
                    // stops the failure from being lost on the pool thread. It is carried to the
                    // UI thread instead.
                    _Exception = ex;
                }
                // BeginInvoke queues the event raise on the UI thread and returns at once, so the
                // pool thread does not wait for handlers. It runs after the try/catch, so mResult,
                // p_OutputType and _Exception already hold their final values when the inner
                // lambda reads them.
                Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The subscription check runs on the UI thread when the queued work executes.
                    // If no handler is attached at that moment, the result is dropped without
                    // notice.
                    if (this.getDailyTransactionDosCompleted != null)
                    {
                        // The array holds mResult and then p_OutputType, in that order. false is
                        // passed on every path because nothing in this method cancels a request.
                        this.getDailyTransactionDosCompleted(this, new getDailyTransactionDosCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, (object) userState));
                    }
                }));
            });
        }


        /// <summary>
        /// Same flow as getDailyTransactionDosAsync for the getDosMargin operation. It takes a date
        /// range, file type, copy count, file name and option type, and raises
        /// getDosMarginCompleted.
        /// </summary>
        public void getDosMarginAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception _Exception = null;
                clsZipFile mResult = null;
                string p_OutputType = string.Empty;
                MyServiceClient client;
                try
                {
                    if (this.TwoTier)
                    {
                        // Here the ref output type is the last argument of the in-process call,
                        // while the remote call takes it first as out.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getDosMargin(tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType, ref p_OutputType);
                    }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.getDosMargin(out p_OutputType, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getDosMarginCompleted != null)
                    {
                        // A failed request still raises the event, with mResult null and the
                        // exception set. Handlers must check the exception before using the
                        // result.
                        this.getDosMarginCompleted(this, new getDosMarginCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, (object) userState));
                    }
                }));
            });
        }


        /// <summary>
        /// Calls GetChequeDishonourDet with a date range and a client code. This operation has no
        /// output-type value, so the event gets a one-element array holding only mResult.
        /// </summary>
        public void GetChequeDishonourDetAsync(System.DateTime ldStartDate, System.DateTime ldEndDate, string tcClientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception _Exception = null;
                clsZipFile mResult = null;
                MyServiceClient client;
                try
                {
                    if (this.TwoTier)
                    {
                        // The date range is forwarded as given. Nothing here checks that
                        // ldStartDate is not after ldEndDate.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetChequeDishonourDet(ldStartDate, ldEndDate, tcClientcode);
                    }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.GetChequeDishonourDet(ldStartDate, ldEndDate, tcClientcode);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetChequeDishonourDetCompleted != null)
                    {
                        this.GetChequeDishonourDetCompleted(this, new GetChequeDishonourDetCompletedEventArgs(new object[] { mResult }, _Exception, false, (object) userState));
                    }
                }));
            });
        }


        /// <summary>
        /// Passes the date range, run time text, copy count, file names and option name to
        /// getChequeDishonourDosFile, then raises getChequeDishonourDosFileCompleted with a
        /// one-element result array.
        /// </summary>
        public void getChequeDishonourDosFileAsync(System.DateTime ldStartDate, System.DateTime ldEndDate, string RunDateTime, int tnNoofCopies, string Telnofen, string tcOutputFileName, string FileName, string paramuserState, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception _Exception = null;
                clsZipFile mResult = null;
                MyServiceClient client;
                try
                {
                    if (this.TwoTier)
                    {
                    }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        // RunDateTime is a string, so its format is whatever the caller supplies.
                        // paramuserState is a separate string argument sent to the service and has
                        // no link to the userState object returned in the event.
                        mResult = client.getChequeDishonourDosFile(ldStartDate, ldEndDate, RunDateTime, tnNoofCopies, Telnofen, tcOutputFileName, FileName, paramuserState, OptionName);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getChequeDishonourDosFileCompleted != null)
                    {
                        this.getChequeDishonourDosFileCompleted(this, new getChequeDishonourDosFileCompletedEventArgs(new object[] { mResult }, _Exception, false, (object) userState));
                    }
                }));
            });
        }


        /// <summary>
        /// Same shape as GetChequeDishonourDetAsync. It calls GetVarMarginDetails and raises
        /// GetVarMarginDetailsCompleted with only the result.
        /// </summary>
        public void GetVarMarginDetailsAsync(System.DateTime ldStartDate, System.DateTime ldEndDate, string tcClientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception _Exception = null;
                clsZipFile mResult = null;
                MyServiceClient client;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetVarMarginDetails(ldStartDate, ldEndDate, tcClientcode);
                    }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.GetVarMarginDetails(ldStartDate, ldEndDate, tcClientcode);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetVarMarginDetailsCompleted != null)
                    {
                        // userState is captured by both closures and given back unchanged. A
                        // caller that starts several of these requests can use it to match each
                        // event to its request.
                        this.GetVarMarginDetailsCompleted(this, new GetVarMarginDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, (object) userState));
                    }
                }));
            });
        }


        /// <summary>
        /// Calls getClientPledgeReport, which returns two values besides the main result: an export
        /// file name and a second zip file object. Both go to getClientPledgeReportCompleted after
        /// mResult.
        /// </summary>
        public void getClientPledgeReportAsync(System.DateTime tdTransactiondate, int tnIncludemarginaccount, int tnReconciledbalanceonly, int tnIncludebenmarginaccount, System.DateTime tdMarketdate, string tcClientfilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcOutput, System.DateTime tdSpanDate, int tnRecomade, int tnEntireClientDetails, int tnSegmentactivation, string tcOperation, System.DateTime tdHoldingdate, int tnIncludebentopoolstk, System.DateTime tdBentopoolstartdate, System.DateTime tdBentopoolenddate, int tnFutureflag, System.DateTime tdFuturedate, int tnIgnoreeconfirm, int tnAngleselection, int tnExcludesebiexceptional, int tnDaytodaypledge, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception _Exception = null;
                clsZipFile mResult = null;
                // tcExportfile and tczipfile are given starting values here because the in-process
                // path passes them by ref. On the remote path they are out arguments and get
                // overwritten.
                string tcExportfile = string.Empty;
                clsZipFile tczipfile = null;
                MyServiceClient client;
                try
                {
                    if (this.TwoTier)
                    {
                        // In this call the two ref outputs sit in the middle, after tcOperation,
                        // whereas the remote call takes them first as out parameters. The other
                        // twenty-six arguments keep the same order on both paths.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getClientPledgeReport(tdTransactiondate, tnIncludemarginaccount, tnReconciledbalanceonly, tnIncludebenmarginaccount, tdMarketdate, tcClientfilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcOutput, tdSpanDate, tnRecomade, tnEntireClientDetails, tnSegmentactivation, tcOperation, ref tcExportfile, ref tczipfile, tdHoldingdate, tnIncludebentopoolstk, tdBentopoolstartdate, tdBentopoolenddate, tnFutureflag, tdFuturedate, tnIgnoreeconfirm, tnAngleselection, tnExcludesebiexceptional, tnDaytodaypledge);
                    }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.getClientPledgeReport(out tcExportfile, out tczipfile, tdTransactiondate, tnIncludemarginaccount, tnReconciledbalanceonly, tnIncludebenmarginaccount, tdMarketdate, tcClientfilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcOutput, tdSpanDate, tnRecomade, tnEntireClientDetails, tnSegmentactivation, tcOperation, tdHoldingdate, tnIncludebentopoolstk, tdBentopoolstartdate, tdBentopoolenddate, tnFutureflag, tdFuturedate, tnIgnoreeconfirm, tnAngleselection, tnExcludesebiexceptional, tnDaytodaypledge);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getClientPledgeReportCompleted != null)
                    {
                        // Handlers get three values in this order: mResult, tcExportfile,
                        // tczipfile. If the request failed, the two extra outputs may still hold
                        // their starting values, an empty string and null.
                        this.getClientPledgeReportCompleted(this, new getClientPledgeReportCompletedEventArgs(new object[] { mResult, tcExportfile, tczipfile }, _Exception, false, (object) userState));
                    }
                }));
            });
        }


        /// <summary>
        /// Works like getClientPledgeReportAsync and adds tnNoofCopies before tcOutput and
        /// tcOutputFile after it. Otherwise it passes the same filters and returns the same three
        /// values to its own event.
        /// </summary>
        public void getClientPledgeDosFileAsync(System.DateTime tdTransactiondate, int tnIncludemarginaccount, int tnReconciledbalanceonly, int tnIncludebenmarginaccount, System.DateTime tdMarketdate, string tcClientfilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, int tnNoofCopies, string tcOutput, string tcOutputFile, System.DateTime tdSpanDate, int tnRecomade, int tnEntireClientDetails, int tnSegmentactivation, string tcOperation, System.DateTime tdHoldingdate, int tnIncludebentopoolstk, System.DateTime tdBentopoolstartdate, System.DateTime tdBentopoolenddate, int tnFutureflag, System.DateTime tdFuturedate, int tnIgnoreeconfirm, int tnAngleselection, int tnExcludesebiexceptional, int tnDaytodaypledge, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception _Exception = null;
                clsZipFile mResult = null;
                string tcExportfile = string.Empty;
                clsZipFile tczipfile = null;
                MyServiceClient client;
                try
                {
                    if (this.TwoTier)
                    {
                        // Takes twenty-eight inputs, many beside others of the same type, such as
                        // tdBentopoolstartdate and tdBentopoolenddate or the run of int flags. A
                        // swap between them compiles and shows up only in the output.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getClientPledgeDosFile(tdTransactiondate, tnIncludemarginaccount, tnReconciledbalanceonly, tnIncludebenmarginaccount, tdMarketdate, tcClientfilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tnNoofCopies, tcOutput, tcOutputFile, tdSpanDate, tnRecomade, tnEntireClientDetails, tnSegmentactivation, tcOperation, ref tcExportfile, ref tczipfile, tdHoldingdate, tnIncludebentopoolstk, tdBentopoolstartdate, tdBentopoolenddate, tnFutureflag, tdFuturedate, tnIgnoreeconfirm, tnAngleselection, tnExcludesebiexceptional, tnDaytodaypledge);
                    }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.getClientPledgeDosFile(out tcExportfile, out tczipfile, tdTransactiondate, tnIncludemarginaccount, tnReconciledbalanceonly, tnIncludebenmarginaccount, tdMarketdate, tcClientfilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tnNoofCopies, tcOutput, tcOutputFile, tdSpanDate, tnRecomade, tnEntireClientDetails, tnSegmentactivation, tcOperation, tdHoldingdate, tnIncludebentopoolstk, tdBentopoolstartdate, tdBentopoolenddate, tnFutureflag, tdFuturedate, tnIgnoreeconfirm, tnAngleselection, tnExcludesebiexceptional, tnDaytodaypledge);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getClientPledgeDosFileCompleted != null)
                    {
                        this.getClientPledgeDosFileCompleted(this, new getClientPledgeDosFileCompletedEventArgs(new object[] { mResult, tcExportfile, tczipfile }, _Exception, false, (object) userState));
                    }
                }));
            });
        }


        /// <summary>
        /// Calls getDospoatomarketinstruction and returns its result with the output type.
        /// tcFilename and tcfilename differ only in case. They are separate values in separate
        /// argument positions and must not be mixed up.
        /// </summary>
        public void getDospoatomarketinstructionAsync(string tcFilename, System.DateTime tdPoadate, string tcDpid, string tcTransfercritieria, System.DateTime tdExecutiondate, string CheqSeries, int tnFileType, int tncopies, string tcfilename, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception _Exception = null;
                clsZipFile mResult = null;
                string p_OutputType = string.Empty;
                MyServiceClient client;
                try
                {
                    if (this.TwoTier)
                    {
                        // tcFilename is the first argument and tcfilename comes just before the
                        // ref output type. The remote call below keeps that order after its out
                        // parameter.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getDospoatomarketinstruction(tcFilename, tdPoadate, tcDpid, tcTransfercritieria, tdExecutiondate, CheqSeries, tnFileType, tncopies, tcfilename, ref p_OutputType);
                    }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.getDospoatomarketinstruction(out p_OutputType, tcFilename, tdPoadate, tcDpid, tcTransfercritieria, tdExecutiondate, CheqSeries, tnFileType, tncopies, tcfilename);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getDospoatomarketinstructionCompleted != null)
                    {
                        this.getDospoatomarketinstructionCompleted(this, new getDospoatomarketinstructionCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, (object) userState));
                    }
                }));
            });
        }


        /// <summary>
        /// Same flow for getDospoatobeninstruction. tcdwFilename and tcfilename are distinct file
        /// name arguments, and tnExtraLine is the last input before the output type.
        /// </summary>
        public void getDospoatobeninstructionAsync(string tcdwFilename, System.DateTime tdPoadate, string tcDpid, string tcDepository, System.DateTime tdExecutiondate, string tcBendpcode, int tnFileType, int tncopies, string tcfilename, int tnExtraLine, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception _Exception = null;
                clsZipFile mResult = null;
                string p_OutputType = string.Empty;
                MyServiceClient client;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getDospoatobeninstruction(tcdwFilename, tdPoadate, tcDpid, tcDepository, tdExecutiondate, tcBendpcode, tnFileType, tncopies, tcfilename, tnExtraLine, ref p_OutputType);
                    }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.getDospoatobeninstruction(out p_OutputType, tcdwFilename, tdPoadate, tcDpid, tcDepository, tdExecutiondate, tcBendpcode, tnFileType, tncopies, tcfilename, tnExtraLine);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getDospoatobeninstructionCompleted != null)
                    {
                        this.getDospoatobeninstructionCompleted(this, new getDospoatobeninstructionCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, (object) userState));
                    }
                }));
            });
        }


        /// <summary>
        /// All filters arrive in one parameter object, which the delegate captures by reference.
        /// Changes the caller makes to it before the pool thread runs can reach the request.
        /// </summary>
        public void SMSDetailsReportAsync(Model.modSMSDetailReportparam vmodSMSDetailReportparam, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception _Exception = null;
                clsZipFile mResult = null;
                string p_OutputType = string.Empty;
                MyServiceClient client;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).SMSDetailsReport(vmodSMSDetailReportparam, ref p_OutputType);
                    }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        // The remote call takes the output type first as out and then the
                        // parameter object. The in-process call above takes them in the opposite
                        // order.
                        mResult = client.SMSDetailsReport(out p_OutputType, vmodSMSDetailReportparam);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.SMSDetailsReportCompleted != null)
                    {
                        this.SMSDetailsReportCompleted(this, new SMSDetailsReportCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, (object) userState));
                    }
                }));
            });
        }


        /// <summary>
        /// Sends the slab parameter object to getclientbrokslabdtl and raises
        /// getclientbrokslabdtlCompleted with the single result. No output type comes back for this
        /// operation.
        /// </summary>
        public void getclientbrokslabdtlAsync(Model.ClientBrokerageSlabDetailParamSC mClientBrokerageParam, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception _Exception = null;
                clsZipFile mResult = null;
                MyServiceClient client;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getclientbrokslabdtl(mClientBrokerageParam);
                    }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.getclientbrokslabdtl(mClientBrokerageParam);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getclientbrokslabdtlCompleted != null)
                    {
                        this.getclientbrokslabdtlCompleted(this, new getclientbrokslabdtlCompletedEventArgs(new object[] { mResult }, _Exception, false, (object) userState));
                    }
                }));
            });
        }


        /// <summary>
        /// Unlike most methods here, the result is a string rather than a zip file object, so
        /// handlers find a string in the first array slot. It is null if the request failed.
        /// </summary>
        public void GetDelSharesDematNameAsync(Model.DelSharesDematCriteria objDelSharesDematCriteria, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception _Exception = null;
                string mResult = null;
                MyServiceClient client;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetDelSharesDematName(objDelSharesDematCriteria);
                    }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.GetDelSharesDematName(objDelSharesDematCriteria);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetDelSharesDematNameCompleted != null)
                    {
                        this.GetDelSharesDematNameCompleted(this, new GetDelSharesDematNameCompletedEventArgs(new object[] { mResult }, _Exception, false, (object) userState));
                    }
                }));
            });
        }


        /// <summary>
        /// Uses the same criteria type and string result as GetDelSharesDematNameAsync but calls
        /// ExportDelSharesRpt and raises its own event. A handler on one never sees the other's
        /// completion.
        /// </summary>
        public void ExportDelSharesRptAsync(Model.DelSharesDematCriteria objDelSharesDematCriteria, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception _Exception = null;
                string mResult = null;
                MyServiceClient client;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).ExportDelSharesRpt(objDelSharesDematCriteria);
                    }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.ExportDelSharesRpt(objDelSharesDematCriteria);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.ExportDelSharesRptCompleted != null)
                    {
                        this.ExportDelSharesRptCompleted(this, new ExportDelSharesRptCompletedEventArgs(new object[] { mResult }, _Exception, false, (object) userState));
                    }
                }));
            });
        }


        /// <summary>
        /// Returns a list of zip file objects rather than one, so the first slot handed to
        /// getDosClientTurnplusbrokCompleted holds a List of clsZipFile. The output type follows in
        /// the second slot.
        /// </summary>
        public void getDosClientTurnplusbrokAsync(Model.ModTurnoverSC _Turnover, string tcfilename, int tncopies, int tnFileType, string OptionTyp, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception _Exception = null;
                List<clsZipFile> mResult = null;
                string p_OutputType = string.Empty;
                MyServiceClient client;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getDosClientTurnplusbrok(_Turnover, tcfilename, tncopies, tnFileType, OptionTyp, ref p_OutputType);
                    }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.getDosClientTurnplusbrok(out p_OutputType, _Turnover, tcfilename, tncopies, tnFileType, OptionTyp);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getDosClientTurnplusbrokCompleted != null)
                    {
                        this.getDosClientTurnplusbrokCompleted(this, new getDosClientTurnplusbrokCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, (object) userState));
                    }
                }));
            });
        }


        /// <summary>
        /// Takes two date ranges, tdStartdate to tdEnddate and tdPrevstartdate to tdPrevenddate.
        /// These are four DateTime values in a row, so a slip in their order compiles yet mixes up
        /// the periods.
        /// </summary>
        public void getdosbrokdatecompareAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdPrevstartdate, System.DateTime tdPrevenddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcMainstring, string tcSubstring, string tcSaudatype, string tcMethodofdisplay, int tnDeductSubbrokerage, int tnPreviousyear, string tcFirmFilter, int tnFileType, int tncopies, string tcfilename, int OrderBy, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception _Exception = null;
                clsZipFile mResult = null;
                string p_OutputType = string.Empty;
                MyServiceClient client;
                try
                {
                    if (this.TwoTier)
                    {
                        // Passes twenty-five inputs with the ref output type at the end. The
                        // remote call below repeats them in the same order after its leading out
                        // parameter.
                        mResult = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getdosbrokdatecompare(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tdPrevstartdate, tdPrevenddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcDbfalias, tcMainstring, tcSubstring, tcSaudatype, tcMethodofdisplay, tnDeductSubbrokerage, tnPreviousyear, tcFirmFilter, tnFileType, tncopies, tcfilename, OrderBy, ref p_OutputType);
                    }
                    else
                    {
                        client = ServiceFactory.CreateMyReportsClient();
                        mResult = client.getdosbrokdatecompare(out p_OutputType, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tdPrevstartdate, tdPrevenddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcDbfalias, tcMainstring, tcSubstring, tcSaudatype, tcMethodofdisplay, tnDeductSubbrokerage, tnPreviousyear, tcFirmFilter, tnFileType, tncopies, tcfilename, OrderBy);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getdosbrokdatecompareCompleted != null)
                    {
                        // Raises getdosbrokdatecompareCompleted with the result and the output
                        // type, the same two-value shape as the other methods that return an
                        // output type.
                        this.getdosbrokdatecompareCompleted(this, new getdosbrokdatecompareCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, (object) userState));
                    }
                }));
            });
        }

    }
}
