/*
 * Runs each request on a background task and hands the outcome back on the WPF dispatcher through
 * that request's own Completed event. Every method follows the same path. When TwoTier is true, it
 * builds a BLL object with CurrentUserObj and calls it directly in this process. Otherwise it
 * calls the matching synchronous operation on a client from
 * ServiceFactory.CreateMainReportsClient. Exceptions from that call are caught and passed on, not
 * thrown. The results, the exception, a cancelled flag of false and the caller's userState go into
 * the event args. The methods return nothing, so callers must subscribe to the Completed event
 * before the result can reach them.
 */
namespace FenraTo.MainReportProxy {
    using System;
    using System.Diagnostics;
    using System.Collections.Generic;

    
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService {
        
        /// <summary>
        /// Returns as soon as the task is queued, and the outcome arrives only through
        /// getDailyTransactionDosCompleted. The two paths take the output type differently. The BLL
        /// method fills it through a ref argument placed after tcfilename and OptionType. The
        /// service client returns it through an out argument placed first. When either signature
        /// changes, the inputs must be realigned on both paths.
        /// </summary>
        public void getDailyTransactionDosAsync(int tnAngleselection, string tcCashsettlementfilter, string tcFosettlementfilter, System.DateTime tdTransactiondate, string tcExchBooktyp, string tcTrnsactionType, int tnFileType, int tncopies, string tcfilename, string OptionType, System.DateTime DtStartDate, System.DateTime DtEndDate, object userState = null) {
            // The work is queued with Task.Factory.StartNew, so the blocking BLL or service call
            // does not run on the caller's thread.
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                MainReportsServiceClient client;
                System.Exception _Exception = null;
                // This stays null if the call throws, so handlers must check the exception before
                // they use the result.
                Model.clsZipFile mResult = null;
                // This starts as string.Empty and is filled by whichever path runs. The dispatched
                // lambda captures it and sends it as the second result.
                string p_OutputType = string.Empty;
                try {
                    // TwoTier picks the path. True runs the BLL code here with the current user
                    // object, and false goes through the service client; the inputs are the same
                    // either way.
                    if (this.TwoTier) {
                        mResult = new BLL.bllTransactionBook(this.CurrentUserObj).getDosDailyTransaction(tnAngleselection, tcCashsettlementfilter, tcFosettlementfilter, tdTransactiondate, tcExchBooktyp, tcTrnsactionType, tnFileType, tncopies, tcfilename, OptionType, ref p_OutputType, DtStartDate, DtEndDate);
                    } else {
                        // A client is requested from ServiceFactory.CreateMainReportsClient each
                        // time this path runs, and it is held in a variable local to the task.
                        client = ServiceFactory.CreateMainReportsClient();
                        mResult = client.getDailyTransactionDos(out p_OutputType, tnAngleselection, tcCashsettlementfilter, tcFosettlementfilter, tdTransactiondate, tcExchBooktyp, tcTrnsactionType, tnFileType, tncopies, tcfilename, OptionType, DtStartDate, DtEndDate);
                    }
                } catch (System.Exception ex) {
                    // Catching every exception keeps a failure from ending the task silently. The
                    // exception is handed to the handlers through the event args instead.
                    _Exception = ex;
                }
                // BeginInvoke queues the handler call on the application dispatcher, so handlers
                // may touch UI objects. This call sits outside the try, so it relies on
                // System.Windows.Application.Current being set. A failure here is not reported
                // through the event.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The event field is read when the dispatched action runs, not when the
                    // request starts. A handler subscribed in between still receives this result,
                    // and with no subscribers the result is dropped.
                    if ((this.getDailyTransactionDosCompleted != null)) {
                        // The results array holds the result first and the output type second. The
                        // cancelled flag is always false, and userState comes back unchanged so a
                        // caller can match overlapping requests to their results.
                        this.getDailyTransactionDosCompleted(this, new getDailyTransactionDosCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Takes no inputs besides userState and yields one string. That string comes from
        /// SavePendingtoInProcess on the two-tier path or from LDSave_DematPenToInProc on the
        /// service path. Overlapping calls can be told apart only by giving each a distinct
        /// userState.
        /// </summary>
        public void LDSave_DematPenToInProcAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                MainReportsServiceClient client;
                System.Exception _Exception = null;
                // This starts as string.Empty, not null, so on failure the handlers receive an
                // empty string next to the exception.
                string mResult = string.Empty;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllTransactionBook(this.CurrentUserObj).SavePendingtoInProcess();
                    } else {
                        client = ServiceFactory.CreateMainReportsClient();
                        mResult = client.LDSave_DematPenToInProc();
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.LDSave_DematPenToInProcCompleted != null)) {
                        // The array has a single element, the string result, with no output type.
                        this.LDSave_DematPenToInProcCompleted(this, new LDSave_DematPenToInProcCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Passes PreFinancialYear unchanged to both paths and reports one Model.clsZipFile result,
        /// with no output type.
        /// </summary>
        public void getCashBankStatDetailAsync(string PreFinancialYear, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                MainReportsServiceClient client;
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        // A new bllCashBankStatement is built with CurrentUserObj on every
                        // two-tier call, so no instance is shared between requests.
                        mResult = new BLL.bllCashBankStatement(this.CurrentUserObj).getCashBankStatDetail(PreFinancialYear);
                    } else {
                        client = ServiceFactory.CreateMainReportsClient();
                        mResult = client.getCashBankStatDetail(PreFinancialYear);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getCashBankStatDetailCompleted != null)) {
                        this.getCashBankStatDetailCompleted(this, new getCashBankStatDetailCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// This has the same shape as getCashBankStatDetailAsync but adds a bank code, a date range
        /// and an opening balance. Both paths take the inputs in the same order, so a signature
        /// change must be made to the BLL and service methods together.
        /// </summary>
        public void getCashBankStatRefreshAsync(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, double tnOpeningbalance, string OptionTyp, string PreFinancialYear, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                MainReportsServiceClient client;
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllCashBankStatement(this.CurrentUserObj).getCashBankStatRefresh(tcCashbankcode, tdStartdate, tdEnddate, tnOpeningbalance, OptionTyp, PreFinancialYear);
                    } else {
                        client = ServiceFactory.CreateMainReportsClient();
                        mResult = client.getCashBankStatRefresh(tcCashbankcode, tdStartdate, tdEnddate, tnOpeningbalance, OptionTyp, PreFinancialYear);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getCashBankStatRefreshCompleted != null)) {
                        this.getCashBankStatRefreshCompleted(this, new getCashBankStatRefreshCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Reports a result and an output type. On the BLL path the output type is the last
        /// argument, taken by ref after PreFinancialYear. On the service path it is the first
        /// argument, taken by out. Apart from that one argument, both calls list the same eleven
        /// inputs in the same order.
        /// </summary>
        public void getDosCBankStatementAsync(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, double tnOpeningbalance, string tcBankName, string OptionTyp, int tnFileType, int tncopies, string tcFirmname, string tcfilename, string PreFinancialYear, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                MainReportsServiceClient client;
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // If the call throws before filling it, handlers get string.Empty here beside the
                // exception.
                string p_OutputType = string.Empty;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllCashBankStatement(this.CurrentUserObj).getDosCBankStatement(tcCashbankcode, tdStartdate, tdEnddate, tnOpeningbalance, tcBankName, OptionTyp, tnFileType, tncopies, tcFirmname, tcfilename, PreFinancialYear, ref p_OutputType);
                    } else {
                        client = ServiceFactory.CreateMainReportsClient();
                        mResult = client.getDosCBankStatement(out p_OutputType, tcCashbankcode, tdStartdate, tdEnddate, tnOpeningbalance, tcBankName, OptionTyp, tnFileType, tncopies, tcFirmname, tcfilename, PreFinancialYear);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getDosCBankStatementCompleted != null)) {
                        this.getDosCBankStatementCompleted(this, new getDosCBankStatementCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Passes only PreFinancialYear, and the result comes back through
        /// getBankRecoClientCompleted as a single Model.clsZipFile.
        /// </summary>
        public void getBankRecoClientAsync(string PreFinancialYear, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                MainReportsServiceClient client;
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllBankRecoStatement(this.CurrentUserObj).getBankRecoClient(PreFinancialYear);
                    } else {
                        client = ServiceFactory.CreateMainReportsClient();
                        mResult = client.getBankRecoClient(PreFinancialYear);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getBankRecoClientCompleted != null)) {
                        this.getBankRecoClientCompleted(this, new getBankRecoClientCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// tnRecomade and tnUsevaluedate are passed through as plain ints, and nothing in this
        /// method checks their range. The two paths take the five inputs in the same order.
        /// </summary>
        public void getBankrecoAsync(string tcBankcode, System.DateTime tdOpendate, int tnRecomade, string PreFinancialYear, int tnUsevaluedate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                MainReportsServiceClient client;
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllBankRecoStatement(this.CurrentUserObj).getBankreco(tcBankcode, tdOpendate, tnRecomade, PreFinancialYear, tnUsevaluedate);
                    } else {
                        client = ServiceFactory.CreateMainReportsClient();
                        mResult = client.getBankreco(tcBankcode, tdOpendate, tnRecomade, PreFinancialYear, tnUsevaluedate);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getBankrecoCompleted != null)) {
                        this.getBankrecoCompleted(this, new getBankrecoCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The BLL path takes p_OutputType by ref as its last argument, and the service path takes
        /// it by out as its first. gcSetupDate and gcSetupTime pass through unchanged as bools on
        /// both paths.
        /// </summary>
        public void getDosBankrecoAsync(string tcBankcode, string tcBankName, System.DateTime tdOpendate, int tnRecomade, string tcfilename, int tncopies, int tnFileType, string tcFirmname, bool gcSetupDate, bool gcSetupTime, string PreFinancialYear, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                MainReportsServiceClient client;
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string p_OutputType = string.Empty;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllBankRecoStatement(this.CurrentUserObj).getDosBankreco(tcBankcode, tcBankName, tdOpendate, tnRecomade, tcfilename, tncopies, tnFileType, tcFirmname, gcSetupDate, gcSetupTime, PreFinancialYear, ref p_OutputType);
                    } else {
                        client = ServiceFactory.CreateMainReportsClient();
                        mResult = client.getDosBankreco(out p_OutputType, tcBankcode, tcBankName, tdOpendate, tnRecomade, tcfilename, tncopies, tnFileType, tcFirmname, gcSetupDate, gcSetupTime, PreFinancialYear);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getDosBankrecoCompleted != null)) {
                        // The output type filled by either path is sent as the second element,
                        // after the Model.clsZipFile result.
                        this.getDosBankrecoCompleted(this, new getDosBankrecoCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Builds a bllCashBankRegi for the two-tier path. UpdateProcessGridAsync,
        /// getcashbankdetailsAsync and getcashbankDosAsync also build that class, but each call
        /// here constructs its own instance.
        /// </summary>
        public void getCashBankRegiAsync(int tnClientAngleselection, string OptionName, string PreFinancialYear, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                MainReportsServiceClient client;
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllCashBankRegi(this.CurrentUserObj).getCashBankRegi(tnClientAngleselection, OptionName, PreFinancialYear);
                    } else {
                        client = ServiceFactory.CreateMainReportsClient();
                        mResult = client.getCashBankRegi(tnClientAngleselection, OptionName, PreFinancialYear);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getCashBankRegiCompleted != null)) {
                        this.getCashBankRegiCompleted(this, new getCashBankRegiCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The BLL method takes p_OutputType by ref in the middle of its list, after tcRegionfilter
        /// and before p_XmlFileName. The service client takes it first, by out. The other eighteen
        /// inputs keep the same order on both paths, so inserting a parameter means placing it
        /// consistently around that shifted argument.
        /// </summary>
        public void getcashbankdetailsAsync(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string p_XmlFileName, string lcDosFileName, int tnCopies, string ctxtFileName, int tncopgReportoutput, string PreFinancialYear, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                MainReportsServiceClient client;
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // This is filled by the call, unlike the p_XmlFileName input, which is only passed
                // along.
                string p_OutputType = string.Empty;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllCashBankRegi(this.CurrentUserObj).getcashbankdetails(tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, ref p_OutputType, p_XmlFileName, lcDosFileName, tnCopies, ctxtFileName, tncopgReportoutput, PreFinancialYear);
                    } else {
                        client = ServiceFactory.CreateMainReportsClient();
                        mResult = client.getcashbankdetails(out p_OutputType, tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, p_XmlFileName, lcDosFileName, tnCopies, ctxtFileName, tncopgReportoutput, PreFinancialYear);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getcashbankdetailsCompleted != null)) {
                        this.getcashbankdetailsCompleted(this, new getcashbankdetailsCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Unlike the other Dos methods in this class, this one receives p_OutputType as an input
        /// passed by value to both paths, and it reports only the Model.clsZipFile result. Both
        /// calls take all twenty-four inputs in the same order.
        /// </summary>
        public void getcashbankDosAsync(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, string tcBranchcode, int tnProductcode, string p_OutputType, string p_XmlFileName, string lcDosFileName, int tnCopies, string tcCashbankName, int tncopgReportoutput, int tnEntireexchange, int tnEntirebranch, string TelnoFen, int tnEntFirm, string Firmname, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string tcproductDisp, string PreFinancialYear, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                MainReportsServiceClient client;
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllCashBankRegi(this.CurrentUserObj).getcashbankDos(tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tcBranchcode, tnProductcode, p_OutputType, p_XmlFileName, lcDosFileName, tnCopies, tcCashbankName, tncopgReportoutput, tnEntireexchange, tnEntirebranch, TelnoFen, tnEntFirm, Firmname, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tcproductDisp, PreFinancialYear);
                    } else {
                        client = ServiceFactory.CreateMainReportsClient();
                        mResult = client.getcashbankDos(tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tcBranchcode, tnProductcode, p_OutputType, p_XmlFileName, lcDosFileName, tnCopies, tcCashbankName, tncopgReportoutput, tnEntireexchange, tnEntirebranch, TelnoFen, tnEntFirm, Firmname, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tcproductDisp, PreFinancialYear);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getcashbankDosCompleted != null)) {
                        // No output type is sent back, because this method takes p_OutputType as
                        // an input rather than filling it.
                        this.getcashbankDosCompleted(this, new getcashbankDosCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends the selected rows and the series list along with narration and option values, and
        /// reports a string result plus a file path. The task reads both lists later on another
        /// thread, so the caller should leave them unchanged until UpdateProcessGridCompleted
        /// fires.
        /// </summary>
        public void UpdateProcessGridAsync(System.Collections.Generic.List<Model.GetCashBankDetail> selectItem, int BancrecoYN, int nchkEntNarr, string ccboCbcode, string loNarration1, string loNarration2, string loNarration3, string loNarration4, string NPRODUCTCODE, bool RevDtEntDt, System.Collections.Generic.List<Model.getSeriesmaster> PickupSearies, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                MainReportsServiceClient client;
                System.Exception _Exception = null;
                // This starts as null, unlike the string.Empty start in
                // LDSave_DematPenToInProcAsync, so a failed call delivers null as the first
                // result.
                string mResult = null;
                // This is filled through ref on the BLL path and through out on the service path,
                // and it travels as the second element of the results array.
                string LcFileNamePath = string.Empty;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllCashBankRegi(this.CurrentUserObj).UpdateProcessGrid(selectItem, BancrecoYN, nchkEntNarr, ccboCbcode, loNarration1, loNarration2, loNarration3, loNarration4, NPRODUCTCODE, RevDtEntDt, PickupSearies, ref LcFileNamePath);
                    } else {
                        client = ServiceFactory.CreateMainReportsClient();
                        mResult = client.UpdateProcessGrid(out LcFileNamePath, selectItem, BancrecoYN, nchkEntNarr, ccboCbcode, loNarration1, loNarration2, loNarration3, loNarration4, NPRODUCTCODE, RevDtEntDt, PickupSearies);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.UpdateProcessGridCompleted != null)) {
                        this.UpdateProcessGridCompleted(this, new UpdateProcessGridCompletedEventArgs(new object[] { mResult, LcFileNamePath }, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The BLL method takes p_OutputType by ref right after tcfilename, while the service
        /// client takes it first by out. Both calls end with PreFinancialYear and tnMg13varfile in
        /// that order.
        /// </summary>
        public void getDosBankrecoSummaryAsync(System.DateTime tdRecouptodate, int tnRecomade, int tnFileType, int tncopies, string tcFirmname, string tcfilename, int tnDaytodaypledge, string tcCommodityfirmnumber, string PreFinancialYear, int tnMg13varfile, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                MainReportsServiceClient client;
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string p_OutputType = string.Empty;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllBankRecoSummary(this.CurrentUserObj).getDosBankrecoSummary(tdRecouptodate, tnRecomade, tnFileType, tncopies, tcFirmname, tcfilename, ref p_OutputType, tnDaytodaypledge, tcCommodityfirmnumber, PreFinancialYear, tnMg13varfile);
                    } else {
                        client = ServiceFactory.CreateMainReportsClient();
                        mResult = client.getDosBankrecoSummary(out p_OutputType, tdRecouptodate, tnRecomade, tnFileType, tncopies, tcFirmname, tcfilename, tnDaytodaypledge, tcCommodityfirmnumber, PreFinancialYear, tnMg13varfile);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getDosBankrecoSummaryCompleted != null)) {
                        this.getDosBankrecoSummaryCompleted(this, new getDosBankrecoSummaryCompletedEventArgs(new object[] { mResult, p_OutputType }, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Takes every input in one Model.ModBankSumParamSC object and returns a result plus two
        /// strings. The BLL passes cFileName1 and cFilefinalsegregationalloc by ref after the
        /// parameter object. The service passes them by out before it, and both put cFileName1
        /// first.
        /// </summary>
        public void getBankrecoSummaryDetailsAsync(Model.ModBankSumParamSC _Param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                MainReportsServiceClient client;
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Both strings start empty and stay empty if the call throws before filling them.
                string cFileName1 = string.Empty;
                string cFilefinalsegregationalloc = string.Empty;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllBankRecoSummary(this.CurrentUserObj).getBankrecoSummaryDetails(_Param, ref cFileName1, ref cFilefinalsegregationalloc);
                    } else {
                        client = ServiceFactory.CreateMainReportsClient();
                        mResult = client.getBankrecoSummaryDetails(out cFileName1, out cFilefinalsegregationalloc, _Param);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getBankrecoSummaryDetailsCompleted != null)) {
                        // The array order is result, cFileName1, then cFilefinalsegregationalloc,
                        // matching the order in which both calls fill them.
                        this.getBankrecoSummaryDetailsCompleted(this, new getBankrecoSummaryDetailsCompletedEventArgs(new object[] { mResult, cFileName1, cFilefinalsegregationalloc }, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Takes no inputs beyond userState. The BLL and service paths call methods of the same
        /// name, and both return a Model.clsZipFile.
        /// </summary>
        public void getCashBankLOGRegiDeatilsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                MainReportsServiceClient client;
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllCashBankLOGreg(this.CurrentUserObj).getCashBankLOGRegiDeatils();
                    } else {
                        client = ServiceFactory.CreateMainReportsClient();
                        mResult = client.getCashBankLOGRegiDeatils();
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getCashBankLOGRegiDeatilsCompleted != null)) {
                        this.getCashBankLOGRegiDeatilsCompleted(this, new getCashBankLOGRegiDeatilsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The BLL call receives one extra argument, a trailing false, which the service call does
        /// not take. That flag is fixed to false on the two-tier path. The fourteen shared inputs
        /// are in the same order on both paths, ending with tnAngleselection and PreFinancialYear.
        /// </summary>
        public void getCashCankLOGregRefreshAsync(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnAngleselection, string PreFinancialYear, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                MainReportsServiceClient client;
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllCashBankLOGreg(this.CurrentUserObj).getCashCankLOGregRefresh(tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnAngleselection, PreFinancialYear, false);
                    } else {
                        client = ServiceFactory.CreateMainReportsClient();
                        mResult = client.getCashCankLOGregRefresh(tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnAngleselection, PreFinancialYear);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if ((this.getCashCankLOGregRefreshCompleted != null)) {
                        // This single-element array holds the Model.clsZipFile result, or null if
                        // the call failed before returning.
                        this.getCashCankLOGregRefreshCompleted(this, new getCashCankLOGregRefreshCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
