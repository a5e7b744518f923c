/*
 * Runs the data-service report, transfer and export calls off the UI thread, and every method here
 * follows the same steps. A call starts a new thread and returns at once. On that thread it either
 * runs the matching business-layer class in-process with CurrentUserObj, when TwoTier is set, or
 * creates a service client through ServiceFactory and calls the remote operation. Any exception is
 * caught and kept rather than rethrown. A delegate is then queued on the WPF application
 * dispatcher to raise the method's Completed event with the results in an object array, the caught
 * exception, a cancelled flag of false and the caller's userState.
 */
using System;
using System.Collections.Generic;
using System.Data.Common;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using BLL;
using DevExpress.Xpf.Core;
using Model;
using System.Security.Cryptography.X509Certificates;
namespace FenraTo.QueryDataProxy

{
    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<FenraTo.QueryDataProxy.QuanevoDataService>, FenraTo.QueryDataProxy.QuanevoDataService
    {
        /// <summary>
        /// The method returns before any work is done, and the file arrives later through
        /// getShareIODematDosFileCompleted. The filter criteria object is captured by reference, so
        /// the worker sees it as it is when the worker reads it, not as it was when this method was
        /// called.
        /// </summary>
        public void getShareIODematDosFileAsync(string Clientcodes, NotionalPrfLossFilterCriteria objNotionalPrfLossFilterCriteria, object userState = null)
        {
            // Each call gets its own thread, started at once. A Thread is a foreground thread by
            // default, so a call still running can keep the process alive while the application
            // shuts down.
            new System.Threading.Thread(((System.Threading.ThreadStart)(() =>
            {
                // Both locals start null. On success only _Result is set, and on failure only
                // _Exception is set. Both stay null if the operation returns null without
                // throwing.
                clsZipFile _Result = null;
                Exception _Exception = null;
                try
                {
                    // TwoTier chooses in-process execution against the business layer over a call
                    // through the service client. Both branches must produce the same clsZipFile
                    // type, because the completion event carries it unchanged.
                    if (TwoTier)
                    {
                        _Result = new bllNotionalProfitLossDer(CurrentUserObj).getShareIODematDosFile(Clientcodes, objNotionalPrfLossFilterCriteria);
                    }
                    else
                    {
                        // A fresh client is created for each call rather than shared, so
                        // concurrent wrapper calls on separate threads do not use the same proxy.
                        var proxy = ServiceFactory.CreateQuanevoDataClient();
                        _Result = proxy.getShareIODematDosFile(Clientcodes, objNotionalPrfLossFilterCriteria);
                    }
                }
                catch (Exception ex)
                {
                    // The exception is stored instead of rethrown, because an unhandled exception
                    // on a plain thread ends the process. Storing it also lets the subscriber
                    // receive it through the completion event args.
                    _Exception = ex;
                }
                // BeginInvoke queues the raise on the UI dispatcher and does not wait, so handlers
                // run where they may touch WPF controls. The null check happens when the queued
                // delegate runs, so a handler attached in the meantime still gets the result. The
                // array has one element, the clsZipFile.
                Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.getShareIODematDosFileCompleted != null) this.getShareIODematDosFileCompleted(this, new getShareIODematDosFileCompletedEventArgs(new object[] { _Result }, _Exception, false, userState)); }));
            }))).Start();
        }
        /// <summary>
        /// Follows the same steps as the wrapper above. It calls bllPoolDetails.getPoolDetails
        /// in-process and getPoolDetails remotely, and raises getPoolDetailsCompleted.
        /// </summary>
        public void getPoolDetailsAsync(Model.PoolDetailsparam param, object userState = null)
        {
            new System.Threading.Thread(((System.Threading.ThreadStart)(() =>
            {
                clsZipFile _Result = null;
                Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        _Result = new bllPoolDetails(CurrentUserObj).getPoolDetails(param);
                    }
                    else
                    {
                        // The remote branch forwards the same single parameter object that the
                        // in-process branch receives.
                        var proxy = ServiceFactory.CreateQuanevoDataClient();
                        _Result = proxy.getPoolDetails(param);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                // The results array has one element at index 0, the pool details file, or null
                // when the call failed.
                Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.getPoolDetailsCompleted != null) this.getPoolDetailsCompleted(this, new getPoolDetailsCompletedEventArgs(new object[] { _Result }, _Exception, false, userState)); }));
            }))).Start();
        }
        /// <summary>
        /// userState has no default here, unlike the other wrappers in this class, so callers must
        /// pass it explicitly, even if only null.
        /// </summary>
        public void getPoolDetailsDosfileAsync(Model.PoolDetailsparam param, object userState)
        {
            new System.Threading.Thread(((System.Threading.ThreadStart)(() =>
            {
                clsZipFile _Result = null;
                Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        // The in-process method is getPoolDetailsDosfile, while the remote
                        // operation called below is named DOSPoolDetails. Both branches serve this
                        // wrapper.
                        _Result = new bllPoolDetails(CurrentUserObj).getPoolDetailsDosfile(param);
                    }
                    else
                    {
                        var proxy = ServiceFactory.CreateQuanevoDataClient();
                        _Result = proxy.DOSPoolDetails(param);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                // Completion is raised on DOSPoolDetailsCompleted with
                // DOSPoolDetailsCompletedEventArgs, so subscribers must listen on that event
                // rather than on one named after this method.
                Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.DOSPoolDetailsCompleted != null) this.DOSPoolDetailsCompleted(this, new DOSPoolDetailsCompletedEventArgs(new object[] { _Result }, _Exception, false, userState)); }));
            }))).Start();
        }
        /// <summary>
        /// Forwards the cash/bank filter set unchanged, with thirteen arguments besides userState.
        /// In-process it calls bllCashBankRegi.getCBankSummary, and remotely it calls
        /// getCashBankRefresh.
        /// </summary>
        public void getCashBankRefreshAsync(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string PreFinancialYear, object userState = null)
        {
            new System.Threading.Thread(((System.Threading.ThreadStart)(() =>
            {
                clsZipFile _Result = null;
                Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        // The argument order is the same in both branches, so any new parameter
                        // must go at the same position in this call and in the proxy call.
                        _Result = new bllCashBankRegi(CurrentUserObj).getCBankSummary(tcCashbankcode,tdStartdate,tdEnddate, tnParticularexchange,tcExchangecode,tnEntirebranch,tcBranchcode,tnProductcode,tnEntireZone,tcZonefilter,tnEntireregion,tcRegionfilter, PreFinancialYear);
                    }
                    else
                    {
                        var proxy = ServiceFactory.CreateQuanevoDataClient();
                        _Result = proxy.getCashBankRefresh(tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, PreFinancialYear);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                // The single result is delivered at index 0 of the array, and the cancelled flag
                // is always false, since this wrapper has no way to cancel.
                Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.getCashBankRefreshCompleted != null) this.getCashBankRefreshCompleted(this, new getCashBankRefreshCompletedEventArgs(new object[] { _Result }, _Exception, false, userState)); }));
            }))).Start();
        }
        /// <summary>
        /// Passes twenty-four filter and output arguments by position to both branches in the same
        /// order. Many adjacent ones share a type (string or int), so two swapped arguments still
        /// compile.
        /// </summary>
        public void getCBankSummaryDosAsync(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, string tcBranchcode, int tnProductcode, string p_OutputType, string p_XmlFileName, string lcDosFileName, int tnCopies, string tcCashbankName, int tncopgReportoutput, int tnEntireexchange, int tnEntirebranch, string TelnoFen, int tnEntFirm, string Firmname, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string tcproductDisp, string tcPrOption, object userState = null)
        {
            new System.Threading.Thread(((System.Threading.ThreadStart)(() =>
            {
                clsZipFile _Result = null;
                Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        // The in-process call on bllCashBankRegi takes exactly the same argument
                        // list as the remote getCBankSummaryDos below.
                        _Result = new bllCashBankRegi(CurrentUserObj).getCBankSummaryDos(tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tcBranchcode, tnProductcode, p_OutputType, p_XmlFileName,lcDosFileName,tnCopies,tcCashbankName , tncopgReportoutput ,tnEntireexchange, tnEntirebranch,TelnoFen, tnEntFirm,Firmname, tnEntireZone, tcZonefilter, tnEntireregion,tcRegionfilter,tcproductDisp, tcPrOption);
                    }
                    else
                    {
                        var proxy = ServiceFactory.CreateQuanevoDataClient();
                        _Result = proxy.getCBankSummaryDos(tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tcBranchcode, tnProductcode, p_OutputType, p_XmlFileName, lcDosFileName, tnCopies, tcCashbankName, tncopgReportoutput, tnEntireexchange, tnEntirebranch, TelnoFen, tnEntFirm, Firmname, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tcproductDisp, tcPrOption);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.getCBankSummaryDosCompleted != null) this.getCBankSummaryDosCompleted(this, new getCBankSummaryDosCompletedEventArgs(new object[] { _Result }, _Exception, false, userState)); }));
            }))).Start();
        }

        /// <summary>
        /// Unlike the other cash/bank wrappers, this one also receives an output-type string from
        /// the operation and delivers it alongside the file.
        /// </summary>
        public void getCashBankSummarySCAsync(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcOption, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter,  int tnEntireexchange, string TelnoFen, string tcCashbankName, int tnEntFirm, string Firmname, string p_XmlFileName, int tnCopies, string tcproductDisp, int tncopgReportoutput,string PreFinancialYear, object userState = null)
        {
            new System.Threading.Thread(((System.Threading.ThreadStart)(() =>
            {
                clsZipFile _Result = null;
                Exception _Exception = null;
                // p_OutputType is declared outside the try so the completion delegate can capture
                // it. It starts empty and stays empty if the operation throws before assigning it.
                string p_OutputType = string.Empty;
                try
                {
                    if (TwoTier)
                    {
                        // tcCashbankcode is trimmed in both branches, so a null code throws a
                        // NullReferenceException here, which ends up in _Exception. The in-process
                        // call takes only a subset of the arguments, with tcOption placed after
                        // tnProductcode and the out parameter last.
                        _Result = new bllCashBankRegi(CurrentUserObj).getCashBankSummary(tcCashbankcode.Trim(), tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode,
                                                                 tnEntirebranch, tcBranchcode, tnProductcode, tcOption, tnEntireZone, tcZonefilter, tnEntireregion,tcRegionfilter,PreFinancialYear,
                                                                 out p_OutputType);
                    }
                    else
                    {
                        var proxy = ServiceFactory.CreateQuanevoDataClient();
                        // The remote proxy takes the out parameter first and receives the full
                        // argument list, including the exchange, firm, copy and display arguments
                        // that the in-process call does not take.
                        _Result = proxy.getCashBankSummarySC(out p_OutputType, tcCashbankcode.Trim(), tdStartdate, tdEnddate, tnParticularexchange, tcOption, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode
                                                  , tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntireexchange, TelnoFen, tcCashbankName, tnEntFirm, Firmname, p_XmlFileName, tnCopies, tcproductDisp, tncopgReportoutput,PreFinancialYear);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                // The results array has two entries: index 0 is the clsZipFile and index 1 is the
                // output-type string.
                Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.getCashBankSummarySCCompleted != null) this.getCashBankSummarySCCompleted(this, new getCashBankSummarySCCompletedEventArgs(new object[] { _Result, p_OutputType }, _Exception, false, userState)); }));
            }))).Start();
        }
        /// <summary>
        /// Returns a file plus a second string result, tcFiletoimport. ExportNotionalTransferAsync
        /// below takes a parameter of the same name.
        /// </summary>
        public void getNotionalTransferAsync(string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcRcbdlfile, System.DateTime tdTransactiondate, string tcBooktype, string tcDepository, string tcExchangeOperation, int tnDirectpayoutallocation, string tcNsdlbooktype, string tcCdslbooktype, System.DateTime tdExecutiondate, string tcFiletype, object userState = null)
        {
            new System.Threading.Thread(((System.Threading.ThreadStart)(() =>
            {
                clsZipFile _Result = null;
                // tcFiletoimport is declared before the try so the completion delegate can include
                // it. It remains empty if the operation fails before setting it.
                string tcFiletoimport = string.Empty;
                Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        // In the business-layer signature, the out parameter sits after
                        // tcExchangeOperation. The remote call below takes it as its first
                        // argument instead.
                        _Result = new bllNormalInterDepository(CurrentUserObj).getNotionalTransfer(tcExchangecode, tcBooktypecode, tnSettlement, tcRcbdlfile, tdTransactiondate, tcBooktype, tcDepository, tcExchangeOperation, out tcFiletoimport, tnDirectpayoutallocation, tcNsdlbooktype, tcCdslbooktype, tdExecutiondate, tcFiletype);
                    }
                    else
                    {
                        var proxy = ServiceFactory.CreateQuanevoDataClient();
                        _Result = proxy.getNotionalTransfer(out tcFiletoimport, tcExchangecode, tcBooktypecode, tnSettlement, tcRcbdlfile, tdTransactiondate, tcBooktype, tcDepository, tcExchangeOperation, tnDirectpayoutallocation, tcNsdlbooktype, tcCdslbooktype, tdExecutiondate, tcFiletype);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                // Index 0 holds the file and index 1 the tcFiletoimport string.
                Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.getNotionalTransferCompleted != null) this.getNotionalTransferCompleted(this, new getNotionalTransferCompletedEventArgs(new object[] { _Result, tcFiletoimport }, _Exception, false, userState)); }));
            }))).Start();
        }
        /// <summary>
        /// A single-result wrapper. All thirteen arguments pass through in the same order to
        /// bllNormalInterDepository and to the proxy.
        /// </summary>
        public void getNotionalTransferDosFileAsync(string tcDepository, string tcAddress, string tcDpId, string tcFileName, string tcExchange, string tcBookType, int tnSettlement, string tcCMBPID, System.DateTime tdExecutionDate, string tcOutputFileName, int tnNoOfCopies, int tnExtraBlankLine, string tcAction, object userState = null)
        {
            new System.Threading.Thread(((System.Threading.ThreadStart)(() =>
            {
                clsZipFile _Result = null;
                Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        _Result = new bllNormalInterDepository(CurrentUserObj).getNotionalTransferDosFile(tcDepository, tcAddress, tcDpId, tcFileName, tcExchange, tcBookType, tnSettlement, tcCMBPID, tdExecutionDate, tcOutputFileName, tnNoOfCopies, tnExtraBlankLine, tcAction);
                    }
                    else
                    {
                        var proxy = ServiceFactory.CreateQuanevoDataClient();
                        _Result = proxy.getNotionalTransferDosFile(tcDepository, tcAddress, tcDpId, tcFileName, tcExchange, tcBookType, tnSettlement, tcCMBPID, tdExecutionDate, tcOutputFileName, tnNoOfCopies, tnExtraBlankLine, tcAction);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.getNotionalTransferDosFileCompleted != null) this.getNotionalTransferDosFileCompleted(this, new getNotionalTransferDosFileCompletedEventArgs(new object[] { _Result }, _Exception, false, userState)); }));
            }))).Start();
        }
        /// <summary>
        /// Here the main result is a string, and the clsZipFile comes back through an out
        /// parameter. Both are delivered in the completion array.
        /// </summary>
        public void ExportNotionalTransferAsync(string tcXmlfile, System.DateTime tdExecutiondate, int tnDirectexport, int tnTransnet, int tnSettlementPocket, string tcDepository, string tcOperation, string tcExchangecode, int tnSettlement, string tcGroupCode, string tcDpCode, string tcFiletoimport, object userState = null)
        {
            new System.Threading.Thread(((System.Threading.ThreadStart)(() =>
            {
                string _Result = null;
                // vFileDetail stays null if the operation throws, so a subscriber can receive a
                // null file together with an exception.
                Model.clsZipFile vFileDetail = null;
                Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        // The in-process call puts the out parameter last, while the proxy call
                        // below takes it first. The remaining twelve arguments are in the same
                        // order in both branches.
                        _Result = new bllNormalInterDepository(CurrentUserObj).ExportNotionalTransfer(tcXmlfile, tdExecutiondate, tnDirectexport, tnTransnet, tnSettlementPocket, tcDepository, tcOperation, tcExchangecode, tnSettlement, tcGroupCode, tcDpCode, tcFiletoimport,out vFileDetail);
                    }
                    else
                    {
                        var proxy = ServiceFactory.CreateQuanevoDataClient();
                        _Result = proxy.ExportNotionalTransfer(out vFileDetail, tcXmlfile, tdExecutiondate, tnDirectexport, tnTransnet, tnSettlementPocket, tcDepository, tcOperation, tcExchangecode, tnSettlement, tcGroupCode, tcDpCode, tcFiletoimport);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                // The string result is at index 0 and the file detail at index 1.
                Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.ExportNotionalTransferCompleted != null) this.ExportNotionalTransferCompleted(this, new ExportNotionalTransferCompletedEventArgs(new object[] { _Result, vFileDetail }, _Exception, false, userState)); }));
            }))).Start();
        }
        /// <summary>
        /// Passes sixteen arguments in the same order to bllBeneficiaryHolding and to the proxy,
        /// and delivers one clsZipFile.
        /// </summary>
        public void getPOAtoNBFCExportAsync(string tcCertificatesubject, string tcDpcode, int tnDirectexport, string tcFilepath, string tcBentopoolXmlfile, System.DateTime tdExecutiondate, int tnEdpmversion, int tnSpeedeexport, int tnPrefixformat, string tcTransferreasoncode, string tcTransferreason, int tnPhysicaltransfer, string tcDepository, string tcTransfercriteria, string tcInstructiontype, int tnFreezerecords, object userState = null)
        {
            new System.Threading.Thread(((System.Threading.ThreadStart)(() =>
            {
                clsZipFile _Result = null;
                Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        _Result = new bllBeneficiaryHolding(CurrentUserObj).getPOAtoNBFCExport(tcCertificatesubject, tcDpcode, tnDirectexport, tcFilepath, tcBentopoolXmlfile, tdExecutiondate, tnEdpmversion, tnSpeedeexport, tnPrefixformat, tcTransferreasoncode, tcTransferreason, tnPhysicaltransfer, tcDepository, tcTransfercriteria, tcInstructiontype, tnFreezerecords);
                    }
                    else
                    {
                        var proxy = ServiceFactory.CreateQuanevoDataClient();
                        _Result = proxy.getPOAtoNBFCExport(tcCertificatesubject, tcDpcode, tnDirectexport, tcFilepath, tcBentopoolXmlfile, tdExecutiondate, tnEdpmversion, tnSpeedeexport, tnPrefixformat, tcTransferreasoncode, tcTransferreason, tnPhysicaltransfer, tcDepository, tcTransfercriteria, tcInstructiontype, tnFreezerecords);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.getPOAtoNBFCExportCompleted != null) this.getPOAtoNBFCExportCompleted(this, new getPOAtoNBFCExportCompletedEventArgs(new object[] { _Result }, _Exception, false, userState)); }));
            }))).Start();
        }
        /// <summary>
        /// The result is a list of clsZipFile rather than a single file, so index 0 of the
        /// completion array holds a List.
        /// </summary>
        public void ExportDeliveryPositionAsync(string tcXmlfile, string tcDpCode, int tnSpeedeformat, int tnDirectexport, System.DateTime tdExecutiondate, int tnNsdledpm, string tcDepository, int tnTransnet, string tcFiletoimport, System.DateTime tdTransDate, object userState = null)
        {
            new System.Threading.Thread(((System.Threading.ThreadStart)(() =>
            {
                List<Model.clsZipFile> _Result = null;
                Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        // The business-layer signature takes nine arguments and has no
                        // tcFiletoimport, which only the remote call passes. The order of the
                        // shared arguments is the same in both branches.
                        _Result = new bllBenificiaryToPool(CurrentUserObj).ExportDeliveryPosition(tcXmlfile, tcDpCode, tnSpeedeformat, tnDirectexport, tdExecutiondate, tnNsdledpm, tcDepository, tnTransnet, tdTransDate);
                    }
                    else
                    {
                        var proxy = ServiceFactory.CreateQuanevoDataClient();
                        _Result = proxy.ExportDeliveryPosition(tcXmlfile, tcDpCode, tnSpeedeformat, tnDirectexport, tdExecutiondate, tnNsdledpm, tcDepository, tnTransnet, tcFiletoimport, tdTransDate);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                // A null list arrives at index 0 when the operation threw.
                Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.ExportDeliveryPositionCompleted != null) this.ExportDeliveryPositionCompleted(this, new ExportDeliveryPositionCompletedEventArgs(new object[] { _Result }, _Exception, false, userState)); }));
            }))).Start();
        }
        /// <summary>
        /// Takes no inputs besides userState. In-process it calls getDepositoryForDelPos, and
        /// remotely it calls GetDpName, each producing a clsZipFile.
        /// </summary>
        public void GetDpNameAsync(object userState = null)
        {
            new System.Threading.Thread(((System.Threading.ThreadStart)(() =>
            {
                clsZipFile _Result = null;
                Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        bllBenificiaryToPool bllobj = new bllBenificiaryToPool(CurrentUserObj);
                        _Result = bllobj.getDepositoryForDelPos();
                    }
                    else
                    {
                        var proxy = ServiceFactory.CreateQuanevoDataClient();
                        _Result = proxy.GetDpName();
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.GetDpNameCompleted != null) this.GetDpNameCompleted(this, new GetDpNameCompletedEventArgs(new object[] { _Result }, _Exception, false, userState)); }));
            }))).Start();
        }
        /// <summary>
        /// Unlike the other wrappers, this one writes class fields. RoleButton, and RoleButtonArrey
        /// on the in-process path, are filled on the worker thread, and the completion event then
        /// reports RoleButton along with the string result.
        /// </summary>
        public void RoleCheckforDelPosAsync(string AddRole, string EditRole, string DeleteRole, object userState = null)
        {
            new System.Threading.Thread(((System.Threading.ThreadStart)(() =>
            {
                string _Result = null;
                Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        bllLDClassLibrary bllobj = new bllLDClassLibrary(CurrentUserObj);
                        // CommonRolesDetails receives RoleButtonArrey by ref and may fill or
                        // replace it. RoleButton is then built as a new List<string> copied from
                        // that array, so it does not share storage with the array. If the array is
                        // null, the List constructor throws, and the exception is caught below.
                        _Result = bllobj.CommonRolesDetails(AddRole, EditRole, DeleteRole, ref RoleButtonArrey);
                        RoleButton = new List<string>(RoleButtonArrey);
                    }
                    else
                    {
                        var proxy = ServiceFactory.CreateQuanevoDataClient();
                        // The remote operation returns the role list through an out parameter
                        // written directly into the RoleButton field.
                        _Result = proxy.RoleCheckforDelPos(out RoleButton, AddRole, EditRole, DeleteRole);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                // Index 0 is the string result and index 1 is RoleButton. The array is built
                // inside the queued delegate, so it holds whatever RoleButton refers to when the
                // dispatcher runs the delegate.
                Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.RoleCheckforDelPosCompleted != null) this.RoleCheckforDelPosCompleted(this, new RoleCheckforDelPosCompletedEventArgs(new object[] { _Result, RoleButton }, _Exception, false, userState)); }));
            }))).Start();
        }
        /// <summary>
        /// Nine arguments pass through unchanged and in the same order to
        /// bllBusinessIntel.GetPledgeDetails and to the remote operation of the same name.
        /// </summary>
        public void GetPledgeDetailsAsync(System.DateTime tdHoldingupto, System.DateTime tdMarketdate, string tcPledgefilter, int tnEntirebranch, string tcBranchfilter, int tnEntireregion, string tcRegionfilter, int tnEntirezone, string tcZonefilter, object userState = null)
        {
            new System.Threading.Thread(((System.Threading.ThreadStart)(() =>
            {
                Model.clsZipFile _Result = null;
                Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        _Result = new bllBusinessIntel(CurrentUserObj).GetPledgeDetails(tdHoldingupto, tdMarketdate, tcPledgefilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter);
                    }
                    else
                    {
                        var proxy = ServiceFactory.CreateQuanevoDataClient();
                        _Result = proxy.GetPledgeDetails(tdHoldingupto, tdMarketdate, tcPledgefilter, tnEntirebranch, tcBranchfilter, tnEntireregion, tcRegionfilter, tnEntirezone, tcZonefilter);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.GetPledgeDetailsCompleted != null) this.GetPledgeDetailsCompleted(this, new GetPledgeDetailsCompletedEventArgs(new object[] { _Result }, _Exception, false, userState)); }));
            }))).Start();
        }
        /// <summary>
        /// Takes twenty arguments plus userState and returns a list of files, like
        /// ExportDeliveryPositionAsync.
        /// </summary>
        public void ExportEarlyPayinAsync(string tcXmlfile, string tcDpCode, int tnSpeedeformat, int tnActualpayin, int tnDirectexport, System.DateTime tdExecutiondate, int tnNsdledpm, string tcDepository, int tnTransnet, string tcFiletoimport, System.DateTime tdPreviousexecutiondate, bool tlPrincipaltoearlypayin, string tcTransfercriteria, int tnPrefixformat, string tcTransferreasoncode, string tcTransferreason, int tnPhysicaltransfer, int tnEasiformat, int tnDailyscripmaster, System.DateTime tdTransactiondate, object userState = null)
        {
            new System.Threading.Thread(((System.Threading.ThreadStart)(() =>
            {
                List<clsZipFile> _Result = null;
                Exception _Exception = null;
                try
                {
                    if (TwoTier)
                    {
                        // The business-layer call takes nineteen arguments and has no
                        // tcFiletoimport. The proxy call below passes it after tnTransnet, and the
                        // remaining arguments keep the same order in both branches.
                        _Result = new bllEarlyPayIn(CurrentUserObj).ExportEarlyPayin(tcXmlfile, tcDpCode, tnSpeedeformat, tnActualpayin, tnDirectexport, tdExecutiondate, tnNsdledpm, tcDepository, tnTransnet, tdPreviousexecutiondate, tlPrincipaltoearlypayin, tcTransfercriteria, tnPrefixformat, tcTransferreasoncode, tcTransferreason, tnPhysicaltransfer, tnEasiformat, tnDailyscripmaster, tdTransactiondate);
                    }
                    else
                    {
                        var proxy = ServiceFactory.CreateQuanevoDataClient();
                        _Result = proxy.ExportEarlyPayin(tcXmlfile, tcDpCode, tnSpeedeformat, tnActualpayin, tnDirectexport, tdExecutiondate, tnNsdledpm, tcDepository, tnTransnet, tcFiletoimport, tdPreviousexecutiondate, tlPrincipaltoearlypayin, tcTransfercriteria, tnPrefixformat, tcTransferreasoncode, tcTransferreason, tnPhysicaltransfer, tnEasiformat, tnDailyscripmaster, tdTransactiondate);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                // Index 0 carries the list of files, or null if either branch threw.
                Application.Current.Dispatcher.BeginInvoke(new Action(() => { if (this.ExportEarlyPayinCompleted != null) this.ExportEarlyPayinCompleted(this, new ExportEarlyPayinCompletedEventArgs(new object[] { _Result }, _Exception, false, userState)); }));
            }))).Start();
        }
    }
}
