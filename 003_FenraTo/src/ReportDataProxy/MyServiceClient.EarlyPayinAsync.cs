/*
 * Runs report and file-generation requests off the UI thread and reports each outcome through a
 * matching Completed event. Each XxxAsync method starts a task with Task.Factory.StartNew. When
 * the instance's TwoTier flag is set, that task calls a SolvoRa.Report.ReportService.MyService
 * built in-process; otherwise it calls the same-named method on a fresh client from
 * ServiceFactory.CreateMyReportsClient. Any exception from either path is caught and kept rather
 * than thrown. The outcome is then posted through Application.Current.Dispatcher.BeginInvoke,
 * where the event, if attached, receives an object array of results, the error, a cancelled flag
 * of false and the caller's userState. The methods share only TwoTier, CurrentUserObj and the
 * event fields, and need no calling order.
 */
using System;
using System.Collections.Generic;
using System.Windows;

namespace FenraTo.ReportDataProxy
{
    public partial class MyServiceClient
    {


        /// <summary>
        /// Returns at once, and the export outcome arrives later in getExportdematCompleted.
        /// tnEconfirmFlag defaults to 0, so a caller that omits it sends 0 on both paths. userState
        /// is handed back unchanged in the event args, which lets a caller with several exports in
        /// flight tell their results apart.
        /// </summary>
        public void getExportdematAsync(string tcDatacriteria, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIncludebeneficiary, int tnEntireexchange, string tcExchangecode, int tnConfirmationStment, int tnFileType, int tncopies, string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, int tnEconfirmFlag = 0, object userState = null) {
            // The work runs on a task-pool thread, so the service call never blocks the caller.
            // The returned Task is neither kept nor awaited, so the Completed event is the only
            // place the outcome can be seen.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Error stays null on success. When it is set, Result is still null because the
                // assignment from the throwing call never completed.
                Exception Error = null;
                Model.clsZipFile Result = null;
                List<string> OutputType = null;
                // Unlike the portfolio call, OutputType here is a list and starts as null. A
                // failed call, or one that never assigns it, delivers null to handlers.
                try
                {
                    // TwoTier picks the path. When it is true, the report service runs in this
                    // process under CurrentUserObj; when it is false, the call goes through a
                    // remote client. The flag is read once per request, on the task thread, so a
                    // change made while a request is running affects only later requests.
                    if (this.TwoTier)
                    {
                        // A new service instance is built for this request alone, so no instance
                        // is shared between concurrent requests.
                        Result = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getExportdemat(tcDatacriteria, tdStartdate, tdEnddate, tnIncludebeneficiary, tnEntireexchange, tcExchangecode, tnConfirmationStment, tnFileType, tncopies, tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, ref OutputType, tnEconfirmFlag);
                    }
                    else
                    {
                        // Creating the client sits inside the try, so a failure to build it is
                        // reported through Error in the same way as a failed call.
                        MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                        // The out list leads the remote argument list, while on the in-process
                        // path it is a ref just before tnEconfirmFlag. The two orders differ, so
                        // change them together.
                        Result = proxy.getExportdemat(out OutputType, tcDatacriteria, tdStartdate, tdEnddate, tnIncludebeneficiary, tnEntireexchange, tcExchangecode, tnConfirmationStment, tnFileType, tncopies, tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, tnEconfirmFlag);
                    }
                }
                catch (Exception ex)
                {
                    // Catching Exception keeps every failure from escaping the task, where nothing
                    // would observe it because the task is not kept. The handler receives it as
                    // Error instead.
                    Error = ex;
                }
                // BeginInvoke queues the raise on the UI dispatcher and returns, so the task ends
                // without waiting for handlers. Result, OutputType and Error are captured by the
                // lambda and read when it runs, after the task has finished writing them. An
                // exception thrown by a handler is outside this try and surfaces on the UI thread.
                Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Handler is read at raise time on the UI thread, so a handler attached or
                    // removed before then is the one honoured.
                    if (this.getExportdematCompleted != null)
                        this.getExportdematCompleted(this, new getExportdematCompletedEventArgs(new object[] { Result, OutputType }, Error, false, userState));
                }));
            });
        }


        /// <summary>
        /// Sends no request data; only userState travels through. The outcome arrives in
        /// GetEarlyDpDetailsCompleted as a single clsZipFile at index 0 of the results array.
        /// </summary>
        public void GetEarlyDpDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception Error = null;
                Model.clsZipFile Result = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // Both paths take no arguments, so they differ only in where the work runs
                        // and which service instance does it.
                        Result = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetEarlyDpDetails();
                    }
                    else
                    {
                        MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                        // The remote client is created per call, so each request gets its own
                        // proxy instance.
                        Result = proxy.GetEarlyDpDetails();
                    }
                }
                catch (Exception ex)
                {
                    // A failure leaves Result null and sets Error, and the event still fires with
                    // both.
                    Error = ex;
                }
                // Two requests started back to back run on separate tasks, so their events can
                // arrive in either order. userState is the value that ties an event to its
                // request.
                Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Results array holds only Result.
                    if (this.GetEarlyDpDetailsCompleted != null)
                        this.GetEarlyDpDetailsCompleted(this, new GetEarlyDpDetailsCompletedEventArgs(new object[] { Result }, Error, false, userState));
                }));
            });
        }


        /// <summary>
        /// Eighteen request values go through in the same order on both paths. Neither call has ref
        /// or out outputs, so the two argument lists are identical.
        /// </summary>
        public void GetEarlypayInAsync(int tnLastserialno, string tcDpid, string tcDepository, int tnOptionselected, string tcExchangecode, System.DateTime tdExecutiondate, int tnEntireserialno, int tnStartserial, int tnEndserial, string tcCashsettlementfilter, string tcExcashsettlementfilter, string tcOperation, int tnReinitialize, int tnClubisin, string tcOrderby, string tcDematsettlementfilter, bool tlPrincipaltoearlypayin, System.DateTime tdTransactiondate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception Error = null;
                Model.clsZipFile Result = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // Several neighbouring parameters share a type. tnStartserial and
                        // tnEndserial are both int, and tcCashsettlementfilter and
                        // tcExcashsettlementfilter are both strings, so a swapped pair here would
                        // still compile and send the values to the wrong parameters.
                        Result = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetEarlypayIn(tnLastserialno, tcDpid, tcDepository, tnOptionselected, tcExchangecode, tdExecutiondate, tnEntireserialno, tnStartserial, tnEndserial, tcCashsettlementfilter, tcExcashsettlementfilter, tcOperation, tnReinitialize, tnClubisin, tcOrderby, tcDematsettlementfilter, tlPrincipaltoearlypayin, tdTransactiondate);
                    }
                    else
                    {
                        MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                        // The remote argument list mirrors the in-process one exactly, so a change
                        // to either list has to be copied to the other.
                        Result = proxy.GetEarlypayIn(tnLastserialno, tcDpid, tcDepository, tnOptionselected, tcExchangecode, tdExecutiondate, tnEntireserialno, tnStartserial, tnEndserial, tcCashsettlementfilter, tcExcashsettlementfilter, tcOperation, tnReinitialize, tnClubisin, tcOrderby, tcDematsettlementfilter, tlPrincipaltoearlypayin, tdTransactiondate);
                    }
                }
                catch (Exception ex)
                {
                    // Result stays null after a failure, and the handler sees it together with
                    // Error.
                    Error = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Results array holds only Result. A null handler drops the outcome.
                    if (this.GetEarlypayInCompleted != null)
                        this.GetEarlypayInCompleted(this, new GetEarlypayInCompletedEventArgs(new object[] { Result }, Error, false, userState));
                }));
            });
        }


        /// <summary>
        /// lstEarlypayin goes to the service as given, and a second list, lstNotional, comes back
        /// beside the file. tnActualDeliveries is the last input on both paths, ahead of the output
        /// list on the in-process side.
        /// </summary>
        public void getEarlypayinDosFileAsync(string DpName, string tcAction, string Address, string DpId, string MarketType, string Vallan, System.DateTime Executiondate, string SerialNo, int tnNoOfCopies, int lnExtraBlankLine, string tcFilenName, System.Collections.Generic.List<Model.EarlyPayinSC> lstEarlypayin, int tnActualDeliveries, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception Error = null;
                Model.clsZipFile Result = null;
                List<Model.EarlyPayinSC> lstNotional = null;
                // lstNotional is filled through ref (in-process) or out (remote). It stays null if
                // the call throws before assigning it.
                try
                {
                    if (this.TwoTier)
                    {
                        // lstNotional is passed by ref while still null, so whatever list the
                        // in-process service assigns is what the handler receives. If the service
                        // returns without assigning it, the handler gets null even though the call
                        // succeeded.
                        Result = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getEarlypayinDosFile(DpName, tcAction, Address, DpId, MarketType, Vallan, Executiondate, SerialNo, tnNoOfCopies, lnExtraBlankLine, tcFilenName, lstEarlypayin, tnActualDeliveries, ref lstNotional);
                    }
                    else
                    {
                        // A fresh remote client is built inside the try, so a failure to construct
                        // it also lands in Error with both outputs null.
                        MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                        // The out list comes first on the remote path but last (as ref) on the
                        // in-process path.
                        Result = proxy.getEarlypayinDosFile(out lstNotional, DpName, tcAction, Address, DpId, MarketType, Vallan, Executiondate, SerialNo, tnNoOfCopies, lnExtraBlankLine, tcFilenName, lstEarlypayin, tnActualDeliveries);
                    }
                }
                catch (Exception ex)
                {
                    // After a failure, Result is null. lstNotional is null unless the in-process
                    // call had already assigned it through the ref before throwing.
                    Error = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Results array is (Result, lstNotional). Handlers must read them in that
                    // order.
                    if (this.getEarlypayinDosFileCompleted != null)
                        this.getEarlypayinDosFileCompleted(this, new getEarlypayinDosFileCompletedEventArgs(new object[] { Result, lstNotional }, Error, false, userState));
                }));
            });
        }


        /// <summary>
        /// Sixteen inputs go through in the same order on both paths. tnPwdLength, tnLowercaseChar,
        /// tnNumericChar, tnUppercaseChar and tnSpecialChar are five adjacent ints, so their order
        /// is held only by position. SendPDFforPWDAsync and getPasswordDetailsAsync take the same
        /// sixteen values, so the three lists are best kept in step.
        /// </summary>
        public void GenerateCliPwdAsync(int tnEntireclient, string tcStartclient, string tcEndclient, int tnTimeselection, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnResetPwd, int tnCliCodeasPwd, string tcCliCodeSelection, int tnPwdLength, int tnLowercaseChar, int tnNumericChar, int tnUppercaseChar, int tnSpecialChar, string tcClientcodefilter, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception Error = null;
                Model.clsZipFile Result = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // No value is checked before the call. tdStartDate and tdEndDate go
                        // through as given, even when the start is later than the end, and the
                        // counts are forwarded unchanged.
                        Result = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GenerateCliPwd(tnEntireclient, tcStartclient, tcEndclient, tnTimeselection, tdStartDate, tdEndDate, tnResetPwd, tnCliCodeasPwd, tcCliCodeSelection, tnPwdLength, tnLowercaseChar, tnNumericChar, tnUppercaseChar, tnSpecialChar, tcClientcodefilter, OptionName);
                    }
                    else
                    {
                        MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                        // The remote list matches the in-process list name for name, and the
                        // result type is a clsZipFile on both paths.
                        Result = proxy.GenerateCliPwd(tnEntireclient, tcStartclient, tcEndclient, tnTimeselection, tdStartDate, tdEndDate, tnResetPwd, tnCliCodeasPwd, tcCliCodeSelection, tnPwdLength, tnLowercaseChar, tnNumericChar, tnUppercaseChar, tnSpecialChar, tcClientcodefilter, OptionName);
                    }
                }
                catch (Exception ex)
                {
                    Error = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Results array holds only the generated file. Errors arrive in Error with
                    // Result possibly null.
                    if (this.GenerateCliPwdCompleted != null)
                        this.GenerateCliPwdCompleted(this, new GenerateCliPwdCompletedEventArgs(new object[] { Result }, Error, false, userState));
                }));
            });
        }


        /// <summary>
        /// RunDate and RunTime are strings, not DateTime, so they reach the service exactly as the
        /// caller formatted them. tnNoOfCopies is the only int among the eight inputs.
        /// </summary>
        public void GetgeneratePwdDosFileAsync(string FileName, string tcOutputFileName, int tnNoOfCopies, string tcOutput, string tcCompnayName, string RunDate, string RunTime, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception Error = null;
                Model.clsZipFile Result = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // Seven of the eight inputs are strings, so the compiler cannot catch a
                        // swapped pair. The in-process and remote lists must match position for
                        // position.
                        Result = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetgeneratePwdDosFile(FileName, tcOutputFileName, tnNoOfCopies, tcOutput, tcCompnayName, RunDate, RunTime, OptionName);
                    }
                    else
                    {
                        MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                        Result = proxy.GetgeneratePwdDosFile(FileName, tcOutputFileName, tnNoOfCopies, tcOutput, tcCompnayName, RunDate, RunTime, OptionName);
                    }
                }
                catch (Exception ex)
                {
                    // The exception is kept for the handler, and Result remains null.
                    Error = ex;
                }
                // Posted after the try/catch so that both success and failure reach the UI thread.
                Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The results array holds only Result, so a handler reading index 0 gets null
                    // after a failure and should check Error first.
                    if (this.GetgeneratePwdDosFileCompleted != null)
                        this.GetgeneratePwdDosFileCompleted(this, new GetgeneratePwdDosFileCompletedEventArgs(new object[] { Result }, Error, false, userState));
                }));
            });
        }


        /// <summary>
        /// Takes the same sixteen values as GenerateCliPwdAsync plus txtmsg, and returns a
        /// clsZipFile through SendPDFforPWDCompleted.
        /// </summary>
        public void SendPDFforPWDAsync(int tnEntireclient, string tcStartclient, string tcEndclient, int tnTimeselection, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnResetPwd, int tnCliCodeasPwd, string tcCliCodeSelection, int tnPwdLength, int tnLowercaseChar, int tnNumericChar, int tnUppercaseChar, int tnSpecialChar, string tcClientcodefilter, string txtmsg, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception Error = null;
                Model.clsZipFile Result = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // txtmsg sits between tcClientcodefilter and OptionName, both strings, so
                        // misplacing it would still compile.
                        Result = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).SendPDFforPWD(tnEntireclient, tcStartclient, tcEndclient, tnTimeselection, tdStartDate, tdEndDate, tnResetPwd, tnCliCodeasPwd, tcCliCodeSelection, tnPwdLength, tnLowercaseChar, tnNumericChar, tnUppercaseChar, tnSpecialChar, tcClientcodefilter, txtmsg, OptionName);
                    }
                    else
                    {
                        MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                        // The remote list keeps txtmsg in the same slot, between
                        // tcClientcodefilter and OptionName, as the in-process call.
                        Result = proxy.SendPDFforPWD(tnEntireclient, tcStartclient, tcEndclient, tnTimeselection, tdStartDate, tdEndDate, tnResetPwd, tnCliCodeasPwd, tcCliCodeSelection, tnPwdLength, tnLowercaseChar, tnNumericChar, tnUppercaseChar, tnSpecialChar, tcClientcodefilter, txtmsg, OptionName);
                    }
                }
                catch (Exception ex)
                {
                    // Result stays null, and the failure travels to the handler as Error.
                    Error = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Results array holds only Result.
                    if (this.SendPDFforPWDCompleted != null)
                        this.SendPDFforPWDCompleted(this, new SendPDFforPWDCompletedEventArgs(new object[] { Result }, Error, false, userState));
                }));
            });
        }


        /// <summary>
        /// Takes the same sixteen inputs as GenerateCliPwdAsync, but the result is a string rather
        /// than a clsZipFile. Handlers of getPasswordDetailsCompleted therefore read a string at
        /// index 0.
        /// </summary>
        public void getPasswordDetailsAsync(int tnEntireclient, string tcStartclient, string tcEndclient, int tnTimeselection, System.DateTime tdStartDate, System.DateTime tdEndDate, int tnResetPwd, int tnCliCodeasPwd, string tcCliCodeSelection, int tnPwdLength, int tnLowercaseChar, int tnNumericChar, int tnUppercaseChar, int tnSpecialChar, string tcClientcodefilter, string OptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception Error = null;
                // Result starts as null and stays null on failure. An empty string returned by the
                // service is distinct from that case, because Error is only set when the call
                // throws.
                string Result = null;
                try
                {
                    if (this.TwoTier)
                    {
                        Result = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getPasswordDetails(tnEntireclient, tcStartclient, tcEndclient, tnTimeselection, tdStartDate, tdEndDate, tnResetPwd, tnCliCodeasPwd, tcCliCodeSelection, tnPwdLength, tnLowercaseChar, tnNumericChar, tnUppercaseChar, tnSpecialChar, tcClientcodefilter, OptionName);
                    }
                    else
                    {
                        MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                        Result = proxy.getPasswordDetails(tnEntireclient, tcStartclient, tcEndclient, tnTimeselection, tdStartDate, tdEndDate, tnResetPwd, tnCliCodeasPwd, tcCliCodeSelection, tnPwdLength, tnLowercaseChar, tnNumericChar, tnUppercaseChar, tnSpecialChar, tcClientcodefilter, OptionName);
                    }
                }
                catch (Exception ex)
                {
                    Error = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Results array holds only the string Result.
                    if (this.getPasswordDetailsCompleted != null)
                        this.getPasswordDetailsCompleted(this, new getPasswordDetailsCompletedEventArgs(new object[] { Result }, Error, false, userState));
                }));
            });
        }


        /// <summary>
        /// Ten filter inputs go in, and a string comes back. tcStartclientname and tcEndclientname
        /// sit near the front, while tcStartclientcode and tcEndclientcode sit at the end. All four
        /// are strings, so putting a name pair in the slots of the code pair would still compile.
        /// </summary>
        public void GetCollStatmentRptAsync(int tnAngleselection, string tcClientfilter, string tcStartclientname, string tcEndclientname, System.DateTime tdStartTransactiondate, System.DateTime tdEndTransactiondate, string tcStatus, string tcExchangecode, string tcStartclientcode, string tcEndclientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception Error = null;
                string Result = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // The in-process and remote calls take the ten inputs in the same order
                        // and have no ref or out outputs.
                        Result = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetCollStatmentRpt(tnAngleselection, tcClientfilter, tcStartclientname, tcEndclientname, tdStartTransactiondate, tdEndTransactiondate, tcStatus, tcExchangecode, tcStartclientcode, tcEndclientcode);
                    }
                    else
                    {
                        MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                        // The remote client returns the same string type as the in-process
                        // service, so handlers see one result shape whichever path ran.
                        Result = proxy.GetCollStatmentRpt(tnAngleselection, tcClientfilter, tcStartclientname, tcEndclientname, tdStartTransactiondate, tdEndTransactiondate, tcStatus, tcExchangecode, tcStartclientcode, tcEndclientcode);
                    }
                }
                catch (Exception ex)
                {
                    // A failure leaves Result null and sets Error before the event is posted.
                    Error = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Results array holds only the string Result.
                    if (this.GetCollStatmentRptCompleted != null)
                        this.GetCollStatmentRptCompleted(this, new GetCollStatmentRptCompletedEventArgs(new object[] { Result }, Error, false, userState));
                }));
            });
        }


        /// <summary>
        /// Returns the file as Result and a second string, tcOutput, that the service produces.
        /// tcReportOutput is an input and tcOutput an output, and the two are separate values.
        /// </summary>
        public void getITTurnoverSummAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string tcOptionType, string tcReportOutput, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception Error = null;
                Model.clsZipFile Result = null;
                string tcOutput = string.Empty;
                // tcOutput starts empty so it can be passed by ref. An error leaves the empty
                // string in the event.
                try
                {
                    if (this.TwoTier)
                    {
                        // tcOutput is passed by ref, so any value the in-process service writes to
                        // it replaces string.Empty and reaches the handler at index 1.
                        Result = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getITTurnoverSumm(tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, tcOptionType, tcReportOutput, ref tcOutput);
                    }
                    else
                    {
                        MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                        // The remote path returns tcOutput as a leading out parameter. The
                        // in-process path takes it as the trailing ref.
                        Result = proxy.getITTurnoverSumm(out tcOutput, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, tcOptionType, tcReportOutput);
                    }
                }
                catch (Exception ex)
                {
                    // The exception goes to the handler as Error, with Result null.
                    Error = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Results array is (Result, tcOutput) in that order.
                    if (this.getITTurnoverSummCompleted != null)
                        this.getITTurnoverSummCompleted(this, new getITTurnoverSummCompletedEventArgs(new object[] { Result, tcOutput }, Error, false, userState));
                }));
            });
        }


        /// <summary>
        /// Seventeen inputs go in, including the two long bounds tnStartinvoicenumber and
        /// tnEndinvoicenumber and the bool lDebitNote. A file and three extra outputs come back.
        /// </summary>
        public void getInvoicenumberAsync(int tnAngleselection, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, long tnStartinvoicenumber, long tnEndinvoicenumber, int tnParticularbranch, string tcBranchfilter, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string tcServicestate, string tcDigProvider, string tcFilePath, bool lDebitNote, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception Error = null;
                Model.clsZipFile Result = null;
                string tcXMLFileName = string.Empty;
                string tcXMLClientFileName = string.Empty;
                // tcDigFileName is a clsZipFile despite its string-like prefix. Handlers therefore
                // read index 3 as a clsZipFile, and indexes 1 and 2 as strings.
                Model.clsZipFile tcDigFileName = null;
                // The two XML names start empty and the digital file starts null. On an error, the
                // event carries these initial values.
                try
                {
                    if (this.TwoTier)
                    {
                        // Three ref outputs trail the in-process call in the order tcXMLFileName,
                        // tcXMLClientFileName, tcDigFileName. The remote call takes the same three
                        // as leading outs in the same order.
                        Result = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getInvoicenumber(tnAngleselection, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tnStartinvoicenumber, tnEndinvoicenumber, tnParticularbranch, tcBranchfilter, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tcServicestate, tcDigProvider, tcFilePath, lDebitNote, ref tcXMLFileName, ref tcXMLClientFileName, ref tcDigFileName);
                    }
                    else
                    {
                        MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                        // Five values come back in all: the returned Result and three outs, which
                        // the event bundles into a four-entry array.
                        Result = proxy.getInvoicenumber(out tcXMLFileName, out tcXMLClientFileName, out tcDigFileName, tnAngleselection, tcMainstring, tcSubstring, tdStartdate, tdEnddate, tnStartinvoicenumber, tnEndinvoicenumber, tnParticularbranch, tcBranchfilter, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tcServicestate, tcDigProvider, tcFilePath, lDebitNote);
                    }
                }
                catch (Exception ex)
                {
                    // After a failure, the handler receives null Result, the initial empty names
                    // and a null tcDigFileName, unless the in-process call had already written
                    // some of the refs.
                    Error = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Results array order is Result, tcXMLFileName, tcXMLClientFileName,
                    // tcDigFileName. It must match the event-args class.
                    if (this.getInvoicenumberCompleted != null)
                        this.getInvoicenumberCompleted(this, new getInvoicenumberCompletedEventArgs(new object[] { Result, tcXMLFileName, tcXMLClientFileName, tcDigFileName }, Error, false, userState));
                }));
            });
        }


        /// <summary>
        /// _param bundles the whole request into one object that both paths receive unchanged. None
        /// of its fields are read here.
        /// </summary>
        public void GetSpanLatepayPDFAsync(Model.ModBreakupParamSC _param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception Error = null;
                Model.clsZipFile Result = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // The in-process and remote calls take the same single argument, so this
                        // path has no ordering risk.
                        Result = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetSpanLatepayPDF(_param);
                    }
                    else
                    {
                        MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                        // The remote call takes the same single object, and the result arrives as
                        // index 0 of the results array.
                        Result = proxy.GetSpanLatepayPDF(_param);
                    }
                }
                catch (Exception ex)
                {
                    // Result stays null and the failure is delivered as Error.
                    Error = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Results array holds only Result.
                    if (this.GetSpanLatepayPDFCompleted != null)
                        this.GetSpanLatepayPDFCompleted(this, new GetSpanLatepayPDFCompletedEventArgs(new object[] { Result }, Error, false, userState));
                }));
            });
        }


        /// <summary>
        /// Eight inputs, with tnNoOfCopies the only int, go through in the same order on both
        /// paths, and the list comes last.
        /// </summary>
        public void getPoaToNbfcBenDosFileAsync(string tcDpId, string tcDepository, string tcAction, System.DateTime tdExecutiondate, string tcSerialNo, int tnNoOfCopies, string tcFileName, System.Collections.Generic.List<Model.getPOAtoNBFCBeneficiary> lstPoaToNbfcBen, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception Error = null;
                Model.clsZipFile Result = null;
                try
                {
                    if (this.TwoTier)
                    {
                        // Here the in-process service is constructed without the current user
                        // object, unlike the other calls.
                        Result = new SolvoRa.Report.ReportService.MyService().getPoaToNbfcBenDosFile(tcDpId, tcDepository, tcAction, tdExecutiondate, tcSerialNo, tnNoOfCopies, tcFileName, lstPoaToNbfcBen);
                    }
                    else
                    {
                        MyServiceClient proxy = ServiceFactory.CreateMyReportsClient();
                        // The remote call takes the same eight values as the in-process one, with
                        // no user object in the argument list.
                        Result = proxy.getPoaToNbfcBenDosFile(tcDpId, tcDepository, tcAction, tdExecutiondate, tcSerialNo, tnNoOfCopies, tcFileName, lstPoaToNbfcBen);
                    }
                }
                catch (Exception ex)
                {
                    // The failure reaches the handler as Error, while index 1 still holds the
                    // caller's list and index 0 holds null.
                    Error = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The second result is the request's own input list (lstPoaToNbfcBen),
                    // not a value returned by the service. Handlers get back the same list
                    // reference that was sent.
                    if (this.getPoaToNbfcBenDosFileCompleted != null)
                        this.getPoaToNbfcBenDosFileCompleted(this, new getPoaToNbfcBenDosFileCompletedEventArgs(new object[] { Result, lstPoaToNbfcBen }, Error, false, userState));
                }));
            });
        }

    }
}
