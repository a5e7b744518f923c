/*
 * Performs contract and bill setup saves, file transfers, lookups and exports, and reports each
 * outcome through a matching Completed event. Every worker method except the first picks its path
 * from TwoTier: it either calls a business-layer object built from CurrentUserObj in process, or
 * creates a fresh service client through ServiceFactory and calls an operation on it. Either call
 * blocks the thread running the method until it returns or throws. Any exception is caught and
 * carried in the event arguments instead of escaping. The event is then queued onto the WPF
 * application dispatcher, so handlers run on that thread after the worker method has already
 * returned.
 */
namespace FenraTo.UtilityServiceProxy {
    using System;
    using System.Collections.Generic;
    using Model;
    
    
    public partial class UtilityServiceClient : System.ServiceModel.ClientBase<UtilityService>, UtilityService {
        /// <summary>
        /// Unlike the other handlers here, this one does no work itself. It wraps an already
        /// computed result and exception into event arguments and raises
        /// SaveCommonContractSetupCompleted directly on the calling thread, with no dispatcher hop,
        /// so handlers finish before this method returns.
        /// </summary>
        private void OnSaveCommonContractSetupCompleted(string mResult, Exception _Exception, object state) {
            // With no subscriber the result and any exception are silently dropped; nothing is
            // thrown.
            if ((this.SaveCommonContractSetupCompleted != null)) {
                this.SaveCommonContractSetupCompleted(this,
                    new SaveCommonContractSetupCompletedEventArgs(
                        new object[] {
                            mResult}, 
                        _Exception, 
                        false, 
                        state));
            }
        }
        
        /// <summary>
        /// Saves three lists of PrePrintedCommonContractNCDEXSC rows together with the merge flag,
        /// passing them unchanged to either the business layer or the service. The returned string
        /// is reported through SaveCommonContractNSDEXSetupCompleted.
        /// </summary>
        private void OnSaveCommonContractNSDEXSetupCompleted(List<Model.PrePrintedCommonContractNCDEXSC> lst, List<Model.PrePrintedCommonContractNCDEXSC> lstExch, List<Model.PrePrintedCommonContractNCDEXSC> lstBranch, bool isMergeContractSetting, object state) {
            // Both outputs start null so that after a failure subscribers receive a null result
            // alongside the exception, and after a success a result with a null exception.
            string mResult = null;
            Exception _Exception = null;
            try {
                // The business object is created for this one call and not kept. Its method is
                // named SaveContractNSDXSetup, while the service operation on the remote path is
                // SaveCommonContractNSDEXSetup, so a rename on one side must be matched by hand on
                // the other.
                if (this.TwoTier) {
                    mResult = new BLL.bllPrePrintedCommonContract(this.CurrentUserObj).SaveContractNSDXSetup(lst, lstExch, lstBranch, isMergeContractSetting);
                }
                else
                {
                    // A new client is created per call, and the call blocks until the service
                    // replies or fails.
                    UtilityServiceClient _IUtilityServiceChannel = ServiceFactory.CreateUtilityServiceClient();
                    mResult = _IUtilityServiceChannel.SaveCommonContractNSDEXSetup(lst, lstExch, lstBranch, isMergeContractSetting);
                }
            }
            catch (Exception e) {
                // The exception is kept rather than rethrown so it can reach subscribers through
                // the event arguments; mResult stays null in that case.
                _Exception = e;
            }
            // BeginInvoke queues the delegate and returns at once, so the handler runs later on
            // the dispatcher thread, where UI objects can be touched. This line sits outside the
            // try block and needs Application.Current to be set; without it the failure surfaces
            // here on the calling thread instead of through the event.
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                // The subscription is checked when the queued delegate runs, not when the work
                // finished, so a handler removed in between is never called.
                if ((this.SaveCommonContractNSDEXSetupCompleted != null)) {
                    // The results array has a single slot holding the returned string; the
                    // caller's state object is passed through unchanged so the handler can match
                    // the reply to its request.
                    this.SaveCommonContractNSDEXSetupCompleted(this,
                        new SaveCommonContractNSDEXSetupCompletedEventArgs(
                            new object[] {
                                mResult}, 
                            _Exception, 
                            false, 
                            state));
                }
            })); 
        }
        
        /// <summary>
        /// Same local-or-remote pattern as the NCDEX save, applied to the CALTATRA contract setup lists.
        /// Its result is delivered through SaveCommonContractCALTATRACompleted.
        /// </summary>
        private void OnSaveCommonContractCALTATRACompleted(List<Model.PrePrintedCommonContractMCXSC> lst, List<Model.PrePrintedCommonContractMCXSC> lstExch, List<Model.PrePrintedCommonContractMCXSC> lstBranch, bool isMergeContractSetting, object state) {
            // A failed call leaves this null, so handlers must check the exception before using
            // the result.
            string mResult = null;
            Exception _Exception = null;
            try {
                // The lists here hold PrePrintedCommonContractMCXSC rows. Locally they go to
                // SaveContractCALTATRASetup, but remotely to SaveCommonContractCALTATRA, so the
                // two paths reach differently named operations.
                if (this.TwoTier) {
                    mResult = new BLL.bllPrePrintedCommonContract(this.CurrentUserObj).SaveContractCALTATRASetup(lst, lstExch, lstBranch, isMergeContractSetting);
                }
                else
                {
                    UtilityServiceClient _IUtilityServiceChannel = ServiceFactory.CreateUtilityServiceClient();
                    mResult = _IUtilityServiceChannel.SaveCommonContractCALTATRA(lst, lstExch, lstBranch, isMergeContractSetting);
                }
            }
            catch (Exception e) {
                _Exception = e;
            }
            // The lambda captures mResult and _Exception, which are not changed after the try
            // block, so the handler sees exactly the outcome of the call.
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if ((this.SaveCommonContractCALTATRACompleted != null)) {
                    this.SaveCommonContractCALTATRACompleted(this,
                        new SaveCommonContractCALTATRACompletedEventArgs(
                            new object[] {
                                mResult}, 
                            _Exception, 
                            false, 
                            state));
                }
            })); 
        }
        
        /// <summary>
        /// Fetches branch codes as a clsZipFile. The local path calls getBranchCode on
        /// bllPrePrintedCommonContract, while the remote path calls the service operation
        /// getBranchCodeNSDX.
        /// </summary>
        private void OngetBranchCodeNSDXCompleted(object state) {
            Model.clsZipFile mResult = null;
            Exception _Exception = null;
            try {
                if (this.TwoTier) {
                    mResult = new BLL.bllPrePrintedCommonContract(this.CurrentUserObj).getBranchCode();
                }
                else
                {
                    UtilityServiceClient _IUtilityServiceChannel = ServiceFactory.CreateUtilityServiceClient();
                    mResult = _IUtilityServiceChannel.getBranchCodeNSDX();
                }
            }
            catch (Exception e) {
                _Exception = e;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if ((this.getBranchCodeNSDXCompleted != null)) {
                    this.getBranchCodeNSDXCompleted(this,
                        new getBranchCodeNSDXCompletedEventArgs(
                            new object[] {
                                mResult}, 
                            _Exception, 
                            false, 
                            state));
                }
            })); 
        }
        
        /// <summary>
        /// Same flow as OngetBranchCodeNSDXCompleted, but the local getBranchCode comes from
        /// bllPrePrintedBillSetup rather than bllPrePrintedCommonContract. The two lookups
        /// therefore run through separate business classes, and changing one does not affect the
        /// other.
        /// </summary>
        private void OngetBranchCodeCompleted(object state) {
            Model.clsZipFile mResult = null;
            Exception _Exception = null;
            try {
                if (this.TwoTier) {
                    mResult = new BLL.bllPrePrintedBillSetup(this.CurrentUserObj).getBranchCode();
                }
                else
                {
                    UtilityServiceClient _IUtilityServiceChannel = ServiceFactory.CreateUtilityServiceClient();
                    mResult = _IUtilityServiceChannel.getBranchCode();
                }
            }
            catch (Exception e) {
                _Exception = e;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if ((this.getBranchCodeCompleted != null)) {
                    this.getBranchCodeCompleted(this,
                        new getBranchCodeCompletedEventArgs(
                            new object[] {
                                mResult}, 
                            _Exception, 
                            false, 
                            state));
                }
            })); 
        }
        
        /// <summary>
        /// Cash counterpart of the bill setup branch lookup. It takes no input besides state and
        /// reports a clsZipFile, or null together with the exception on failure.
        /// </summary>
        private void OngetBranchCodeCashCompleted(object state) {
            Model.clsZipFile mResult = null;
            Exception _Exception = null;
            try {
                if (this.TwoTier) {
                    mResult = new BLL.bllPrePrintedBillSetup(this.CurrentUserObj).getBranchCodeCash();
                }
                else
                {
                    UtilityServiceClient _IUtilityServiceChannel = ServiceFactory.CreateUtilityServiceClient();
                    mResult = _IUtilityServiceChannel.getBranchCodeCash();
                }
            }
            catch (Exception e) {
                _Exception = e;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if ((this.getBranchCodeCashCompleted != null)) {
                    this.getBranchCodeCashCompleted(this,
                        new getBranchCodeCashCompletedEventArgs(
                            new object[] {
                                mResult}, 
                            _Exception, 
                            false, 
                            state));
                }
            })); 
        }
        
        /// <summary>
        /// Loads the bill setup for one exchange code, branch code and option type. The three
        /// strings are passed in the same order on both paths without any check, so empty or null
        /// values reach getBillSetup as given.
        /// </summary>
        private void OngetBillSetupCompleted(string tcExchCode, string tcBranchCode, string OptionType, object state) {
            Model.clsZipFile mResult = null;
            Exception _Exception = null;
            try {
                if (this.TwoTier) {
                    mResult = new BLL.bllPrePrintedBillSetup(this.CurrentUserObj).getBillSetup(tcExchCode, tcBranchCode, OptionType);
                }
                else
                {
                    UtilityServiceClient _IUtilityServiceChannel = ServiceFactory.CreateUtilityServiceClient();
                    mResult = _IUtilityServiceChannel.getBillSetup(tcExchCode, tcBranchCode, OptionType);
                }
            }
            catch (Exception e) {
                _Exception = e;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if ((this.getBillSetupCompleted != null)) {
                    this.getBillSetupCompleted(this,
                        new getBillSetupCompletedEventArgs(
                            new object[] {
                                mResult}, 
                            _Exception, 
                            false, 
                            state));
                }
            })); 
        }
        
        /// <summary>
        /// Saves three lists of PrePrintedBillSetupSC rows plus isGlobalSetting and delivers the
        /// returned string through SaveBillSetupCompleted. Empty or null lists are passed on
        /// unchecked.
        /// </summary>
        private void OnSaveBillSetupCompleted(List<Model.PrePrintedBillSetupSC> lst, List<Model.PrePrintedBillSetupSC> lstExch, List<Model.PrePrintedBillSetupSC> lstBranch, bool isGlobalSetting, object state) {
            string mResult = null;
            Exception _Exception = null;
            try {
                if (this.TwoTier) {
                    mResult = new BLL.bllPrePrintedBillSetup(this.CurrentUserObj).SaveBillSetup(lst, lstExch, lstBranch, isGlobalSetting);
                }
                else
                {
                    UtilityServiceClient _IUtilityServiceChannel = ServiceFactory.CreateUtilityServiceClient();
                    mResult = _IUtilityServiceChannel.SaveBillSetup(lst, lstExch, lstBranch, isGlobalSetting);
                }
            }
            catch (Exception e) {
                _Exception = e;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if ((this.SaveBillSetupCompleted != null)) {
                    this.SaveBillSetupCompleted(this,
                        new SaveBillSetupCompletedEventArgs(
                            new object[] {
                                mResult}, 
                            _Exception, 
                            false, 
                            state));
                }
            })); 
        }
        
        /// <summary>
        /// Cash counterpart of OnSaveBillSetupCompleted: the same flow, typed on
        /// PrePrintedBillSetupCashSC and ending in SaveBillSetupCashCompleted.
        /// </summary>
        private void OnSaveBillSetupCashCompleted(List<Model.PrePrintedBillSetupCashSC> lst, List<Model.PrePrintedBillSetupCashSC> lstExch, List<Model.PrePrintedBillSetupCashSC> lstBranch, bool isGlobalSetting, object state) {
            string mResult = null;
            Exception _Exception = null;
            try {
                if (this.TwoTier) {
                    mResult = new BLL.bllPrePrintedBillSetup(this.CurrentUserObj).SaveBillSetupCash(lst, lstExch, lstBranch, isGlobalSetting);
                }
                else
                {
                    UtilityServiceClient _IUtilityServiceChannel = ServiceFactory.CreateUtilityServiceClient();
                    mResult = _IUtilityServiceChannel.SaveBillSetupCash(lst, lstExch, lstBranch, isGlobalSetting);
                }
            }
            catch (Exception e) {
                _Exception = e;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if ((this.SaveBillSetupCashCompleted != null)) {
                    this.SaveBillSetupCashCompleted(this,
                        new SaveBillSetupCashCompletedEventArgs(
                            new object[] {
                                mResult}, 
                            _Exception, 
                            false, 
                            state));
                }
            })); 
        }
        
        /// <summary>
        /// Transfers a book-type file and yields two outputs: the status string and a list of
        /// BookTypeTransfer rows filled by the callee.
        /// </summary>
        private void OnTransferNseBooktypeCompleted(string tcFilename, string tcExch, string tcExchOperation, int tnCorporateaction, string OptionName, string tcBooktype, DateTime dtTrans, string tcSegment, object state) {
            // The list starts null and is filled by ref on the local path and by out on the remote
            // path. If the call throws, mResult stays null and the list holds whatever the callee
            // assigned before the failure, which may be nothing.
            List<Model.BookTypeTransfer> lstBSEScripDet = null;
            string mResult = null;
            Exception _Exception = null;
            try {
                if (this.TwoTier) {
                    mResult = new BLL.bllNSEBooktypetransfer(this.CurrentUserObj).TransferNSEbooktype(tcFilename, tcExch, tcExchOperation, tnCorporateaction, OptionName, tcBooktype, dtTrans, ref lstBSEScripDet, tcSegment);
                }
                else
                {
                    UtilityServiceClient _IUtilityServiceChannel = ServiceFactory.CreateUtilityServiceClient();
                    // The remote signature takes the out list first, whereas the local one takes
                    // it just before tcSegment; all other arguments keep the same order on both
                    // calls.
                    mResult = _IUtilityServiceChannel.TransferNseBooktype(out lstBSEScripDet, tcFilename, tcExch, tcExchOperation, tnCorporateaction, OptionName, tcBooktype, dtTrans, tcSegment);
                }
                
            }
            catch (Exception e) {
                _Exception = e;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if ((this.TransferNseBooktypeCompleted != null)) {
                    // Two items travel in the results array: the status string first and the
                    // BookTypeTransfer list second.
                    this.TransferNseBooktypeCompleted(this,
                        new TransferNseBooktypeCompletedEventArgs(
                            new object[] {
                                mResult, lstBSEScripDet}, 
                            _Exception, 
                            false, 
                            state));
                }
            })); 
        }
        
        /// <summary>
        /// Builds scrip data from tcBSEFilename and tcNSEfilename for one transaction date,
        /// together with tcBseNsecombinefile and the option name. The result is a clsZipFile, or
        /// null on failure.
        /// </summary>
        private void OnBSENseScripcreationCompleted(string tcBSEFilename, string tcNSEfilename, string OptionName, DateTime dtTransDate, string tcBseNsecombinefile, object state) {
            Model.clsZipFile mResult = null;
            Exception _Exception = null;
            try {
                if (this.TwoTier) {
                    mResult = new BLL.bllNSEBooktypetransfer(this.CurrentUserObj).BseNseScripcreation(tcBSEFilename, tcNSEfilename, OptionName, dtTransDate, tcBseNsecombinefile);
                }
                else
                {
                    UtilityServiceClient _IUtilityServiceChannel = ServiceFactory.CreateUtilityServiceClient();
                    mResult = _IUtilityServiceChannel.BSENseScripcreation(tcBSEFilename, tcNSEfilename, OptionName, dtTransDate, tcBseNsecombinefile);
                }
            }
            catch (Exception e) {
                _Exception = e;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if ((this.BSENseScripcreationCompleted != null)) {
                    this.BSENseScripcreationCompleted(this,
                        new BSENseScripcreationCompletedEventArgs(
                            new object[] {
                                mResult}, 
                            _Exception, 
                            false, 
                            state));
                }
            })); 
        }
        
        /// <summary>
        /// Reads lock details between tdFrom and tdTo for the given option. Nothing here checks
        /// that tdFrom comes before tdTo, so an inverted range reaches the business layer or
        /// service unchanged.
        /// </summary>
        private void OngetLockDetailCompleted(DateTime tdFrom, DateTime tdTo, string Optionname, object state) {
            Model.clsZipFile mResult = null;
            Exception _Exception = null;
            try {
                if (this.TwoTier) {
                    mResult = new BLL.bllDeleteDematDetail(this.CurrentUserObj).getLockDetail(tdFrom, tdTo, Optionname);
                }
                else
                {
                    UtilityServiceClient _IUtilityServiceChannel = ServiceFactory.CreateUtilityServiceClient();
                    mResult = _IUtilityServiceChannel.getLockDetail(tdFrom, tdTo, Optionname);
                }
            }
            catch (Exception e) {
                _Exception = e;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if ((this.getLockDetailCompleted != null)) {
                    this.getLockDetailCompleted(this,
                        new getLockDetailCompletedEventArgs(
                            new object[] {
                                mResult}, 
                            _Exception, 
                            false, 
                            state));
                }
            })); 
        }
        
        /// <summary>
        /// Applies the lock/unlock file named by tcLockUnlockfile, with the integer flag chkDinCrit
        /// and three dates, and reports a status string. None of the arguments are checked or
        /// converted here.
        /// </summary>
        private void OnupdateLockUnlockCompleted(string tcLockUnlockfile, int chkDinCrit, DateTime dtCBRec, DateTime dtCBPay, DateTime DtJouEntry, object state) {
            string mResult = null;
            Exception _Exception = null;
            try {
                if (this.TwoTier) {
                    mResult = new BLL.bllDeleteDematDetail(this.CurrentUserObj).updateLockUnlock(tcLockUnlockfile, chkDinCrit, dtCBRec, dtCBPay, DtJouEntry);
                }
                else
                {
                    UtilityServiceClient _IUtilityServiceChannel = ServiceFactory.CreateUtilityServiceClient();
                    mResult = _IUtilityServiceChannel.updateLockUnlock(tcLockUnlockfile, chkDinCrit, dtCBRec, dtCBPay, DtJouEntry);
                }
            }
            catch (Exception e) {
                _Exception = e;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if ((this.updateLockUnlockCompleted != null)) {
                    this.updateLockUnlockCompleted(this,
                        new updateLockUnlockCompletedEventArgs(
                            new object[] {
                                mResult}, 
                            _Exception, 
                            false, 
                            state));
                }
            })); 
        }
        
        /// <summary>
        /// p_Error is a by-value parameter of this method, so the ref calls below update only this
        /// method's copy. The caller's variable never changes, and the updated text reaches
        /// subscribers only as the second results item.
        /// </summary>
        private void OngetMemberShipCodeCompleted(string tcExchange, string p_Error, object state) {
            Model.clsZipFile mResult = null;
            Exception _Exception = null;
            try {
                if (this.TwoTier) {
                    // Because p_Error is passed by ref, the value placed in the event arguments is
                    // whatever the callee left in it, not the text passed in.
                    mResult = new BLL.bllImportHairCut(this.CurrentUserObj).getMemberShipCode(tcExchange, ref p_Error);
                }
                else
                {
                    UtilityServiceClient _IUtilityServiceChannel = ServiceFactory.CreateUtilityServiceClient();
                    mResult = _IUtilityServiceChannel.getMemberShipCode(tcExchange, ref p_Error);
                }
            }
            catch (Exception e) {
                _Exception = e;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if ((this.getMemberShipCodeCompleted != null)) {
                    // Results order is the clsZipFile first and the possibly updated p_Error
                    // second.
                    this.getMemberShipCodeCompleted(this,
                        new getMemberShipCodeCompletedEventArgs(
                            new object[] {
                                mResult, p_Error}, 
                            _Exception, 
                            false, 
                            state));
                }
            })); 
        }
        
        /// <summary>
        /// Lists portfolio products as a clsZipFile and needs no input besides state.
        /// </summary>
        private void OngetPortfolioProductCompleted(object state) {
            Model.clsZipFile mResult = null;
            Exception _Exception = null;
            try {
                if (this.TwoTier) {
                    mResult = new BLL.bllMilesSoftwareExport(this.CurrentUserObj).getPortfolioProduct();
                }
                else
                {
                    UtilityServiceClient _IUtilityServiceChannel = ServiceFactory.CreateUtilityServiceClient();
                    mResult = _IUtilityServiceChannel.getPortfolioProduct();
                }
            }
            catch (Exception e) {
                _Exception = e;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if ((this.getPortfolioProductCompleted != null)) {
                    this.getPortfolioProductCompleted(this,
                        new getPortfolioProductCompletedEventArgs(
                            new object[] {
                                mResult}, 
                            _Exception, 
                            false, 
                            state));
                }
            })); 
        }
        
        /// <summary>
        /// Runs the portfolio export with twelve filter inputs and yields two clsZipFile values,
        /// mResult and _FileExport. The integer flags and the ShowDataGrid switch are forwarded as
        /// given.
        /// </summary>
        private void OngetPortfolioexportCompleted(DateTime tdStartDate, DateTime tdEndDate, string tcClientFilter, string tcSegment, int tnAngleSelection, bool ShowDataGrid, int tnEntireProduct, string tcProduct, int tnTerminalExport, int tnOnlynbfc, int tnEntirebranch, string tcBranchfilter, object state) {
            Model.clsZipFile mResult = null;
            // _FileExport starts null and is filled by ref on the local path or by out on the
            // remote path. Locally it sits between tnTerminalExport and tnOnlynbfc, while remotely
            // it is the first argument, so edits to either signature must respect that shift.
            Model.clsZipFile _FileExport = null;
            Exception _Exception = null;
            try {
                if (this.TwoTier) {
                    mResult = new BLL.bllMilesSoftwareExport(this.CurrentUserObj).getPortfolioexport(tdStartDate, tdEndDate, tcClientFilter, tcSegment, tnAngleSelection, ShowDataGrid, tnEntireProduct, tcProduct, tnTerminalExport, ref _FileExport, tnOnlynbfc, tnEntirebranch, tcBranchfilter);
                }
                else
                {
                    UtilityServiceClient _IUtilityServiceChannel = ServiceFactory.CreateUtilityServiceClient();
                    mResult = _IUtilityServiceChannel.getPortfolioexport(out _FileExport, tdStartDate, tdEndDate, tcClientFilter, tcSegment, tnAngleSelection, ShowDataGrid, tnEntireProduct, tcProduct, tnTerminalExport, tnOnlynbfc, tnEntirebranch, tcBranchfilter);
                }
            }
            catch (Exception e) {
                _Exception = e;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if ((this.getPortfolioexportCompleted != null)) {
                    // mResult goes first and _FileExport second; after a failure both may be null.
                    this.getPortfolioexportCompleted(this,
                        new getPortfolioexportCompletedEventArgs(
                            new object[] {
                                mResult, _FileExport}, 
                            _Exception, 
                            false, 
                            state));
                }
            })); 
        }
        
        /// <summary>
        /// Fetches a client list table. The local path calls getClientListTable, while the remote
        /// path calls getMilesClientListTable, with the same five arguments in the same order.
        /// </summary>
        private void OngetMilesClientListTableCompleted(int _Angleselection, string _Ordercriteria, string _MainString, string _tcFirmFilter, int tnOnlynbfc, object state) {
            Model.clsZipFile mResult = null;
            Exception _Exception = null;
            try {
                if (this.TwoTier) {
                    mResult = new BLL.bllMilesSoftwareExport(this.CurrentUserObj).getClientListTable(_Angleselection, _Ordercriteria, _MainString, _tcFirmFilter, tnOnlynbfc);
                }
                else
                {
                    UtilityServiceClient _IUtilityServiceChannel = ServiceFactory.CreateUtilityServiceClient();
                    mResult = _IUtilityServiceChannel.getMilesClientListTable(_Angleselection, _Ordercriteria, _MainString, _tcFirmFilter, tnOnlynbfc);
                }
            }
            catch (Exception e) {
                _Exception = e;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if ((this.getMilesClientListTableCompleted != null)) {
                    this.getMilesClientListTableCompleted(this,
                        new getMilesClientListTableCompletedEventArgs(
                            new object[] {
                                mResult}, 
                            _Exception, 
                            false, 
                            state));
                }
            })); 
        }
        
        /// <summary>
        /// Transfers maximum position limits from the file tcFileName for the firm tcFirm and
        /// reports a status string.
        /// </summary>
        private void OnTransferMaxPosLmtCompleted(string tcFileName, string tcFirm, object state) {
            string mResult = null;
            Exception _Exception = null;
            try {
                if (this.TwoTier) {
                    mResult = new BLL.bllMaxPosLmt(this.CurrentUserObj).TransferMaxPosLmt(tcFileName, tcFirm);
                }
                else
                {
                    UtilityServiceClient _IUtilityServiceChannel = ServiceFactory.CreateUtilityServiceClient();
                    mResult = _IUtilityServiceChannel.TransferMaxPosLmt(tcFileName, tcFirm);
                }
            }
            catch (Exception e) {
                _Exception = e;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if ((this.TransferMaxPosLmtCompleted != null)) {
                    this.TransferMaxPosLmtCompleted(this,
                        new TransferMaxPosLmtCompletedEventArgs(
                            new object[] {
                                mResult}, 
                            _Exception, 
                            false, 
                            state));
                }
            })); 
        }
        
        /// <summary>
        /// Fetches the firm list for maximum positions. Locally this uses
        /// BLLOutSourceStatic.GetFirm, a class other than the bllMaxPosLmt used by the transfer,
        /// while remotely it calls GetFirmListForMaxPos.
        /// </summary>
        private void OnGetFirmListForMaxPosCompleted(object state) {
            Model.clsZipFile mResult = null;
            Exception _Exception = null;
            try {
                if (this.TwoTier) {
                    mResult = new BLL.BLLOutSourceStatic(this.CurrentUserObj).GetFirm();
                }
                else
                {
                    UtilityServiceClient _IUtilityServiceChannel = ServiceFactory.CreateUtilityServiceClient();
                    mResult = _IUtilityServiceChannel.GetFirmListForMaxPos();
                }
            }
            catch (Exception e) {
                _Exception = e;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if ((this.GetFirmListForMaxPosCompleted != null)) {
                    this.GetFirmListForMaxPosCompleted(this,
                        new GetFirmListForMaxPosCompletedEventArgs(
                            new object[] {
                                mResult}, 
                            _Exception, 
                            false, 
                            state));
                }
            })); 
        }
        
        /// <summary>
        /// Inserts the single DelSebiPayout object listSeb and reports a status string; a null
        /// listSeb is passed on unchecked.
        /// </summary>
        private void OnInsertSebipayoutCompleted(Model.DelSebiPayout listSeb, object state) {
            string mResult = null;
            Exception _Exception = null;
            try {
                if (this.TwoTier) {
                    mResult = new BLL.bllDelSebiPayout(this.CurrentUserObj).InsertSebiPayout(listSeb);
                }
                else
                {
                    UtilityServiceClient _IUtilityServiceChannel = ServiceFactory.CreateUtilityServiceClient();
                    mResult = _IUtilityServiceChannel.InsertSebipayout(listSeb);
                }
            }
            catch (Exception e) {
                _Exception = e;
            }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if ((this.InsertSebipayoutCompleted != null)) {
                    this.InsertSebipayoutCompleted(this,
                        new InsertSebipayoutCompletedEventArgs(
                            new object[] {
                                mResult}, 
                            _Exception, 
                            false, 
                            state));
                }
            })); 
        }
        
        /// <summary>
        /// Updates interest rates from the file tcFilename. Like the other handlers, a success
        /// yields the returned string with a null exception, and a failure yields a null result
        /// with the exception.
        /// </summary>
        private void OnUpdateInterestRateCompleted(string tcFilename, object state) {
            string mResult = null;
            Exception _Exception = null;
            try {
                if (this.TwoTier) {
                            mResult = new BLL.bllInterestRate(this.CurrentUserObj).UpdateInterestRate(tcFilename);
                }
                else
                {
                    UtilityServiceClient _IUtilityServiceChannel = ServiceFactory.CreateUtilityServiceClient();
                    mResult = _IUtilityServiceChannel.UpdateInterestRate(tcFilename);
                }
            }
            catch (Exception e) {
                _Exception = e;
            }
            // The event is queued on the dispatcher like the others, so this method returns before
            // any handler sees the outcome.
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                if ((this.UpdateInterestRateCompleted != null)) {
                    this.UpdateInterestRateCompleted(this,
                        new UpdateInterestRateCompletedEventArgs(
                            new object[] {
                                mResult}, 
                            _Exception, 
                            false, 
                            state));
                }
            }));
        }
    }
}
