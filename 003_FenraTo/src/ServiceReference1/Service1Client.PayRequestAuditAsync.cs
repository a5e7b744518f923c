/*
 * Runs each service operation on a thread-pool task and reports the outcome through a matching
 * Completed event, raised on the WPF application dispatcher. Inside the task, the TwoTier flag
 * picks the path. When true, a business-logic object is built from CurrentUserObj and called
 * in-process. When false, a fresh Service1Client comes from ServiceFactory and the synchronous
 * service method is called. The return value, any ref outputs, any caught exception and the
 * caller's userState are then packed into the event args. The returned Task finishes once the
 * event is queued, so results must be read in the Completed handler, not after awaiting the Task.
 */
namespace FenraTo.ServiceReference1 {
    
    
    public partial class Service1Client : System.ServiceModel.ClientBase<FenraTo.ServiceReference1.Service1>, FenraTo.ServiceReference1.Service1 {
        
        #region Asynchronous
        /// <summary>
        /// Runs LD_AutoPSGLInterface off the calling thread. p_Error arrives by value, so the
        /// caller's own string never changes. Its value after the call reaches the caller only as
        /// the second entry of the LD_AutoPSGLInterfaceCompleted results, after the clsZipFile
        /// result. userState defaults to null and is handed back untouched, so a handler can tell
        /// overlapping calls apart.
        /// </summary>
        public System.Threading.Tasks.Task LD_AutoPSGLInterfaceAsync(string p_Str, string tcFinancialyear, string srvSendEmailDet, string p_Error, object userState = null) {
            // The delegate captures the method's parameters, so the ref argument below writes into
            // the captured p_Error. The dispatcher callback later reads that same variable.
            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Stays null on success, so the event args then carry no error.
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    // TwoTier is read when the task runs, not when the Async method is called. A
                    // change made in between decides which path this call takes.
                    if (TwoTier) {
                        // A new business object is made per call, built from CurrentUserObj as it
                        // stands when the task runs.
                        BLL.bllService1 tmpBllObj = new BLL.bllService1(this.CurrentUserObj);
                        mResult = tmpBllObj.LD_AutoPSGLInterface(p_Str, tcFinancialyear, srvSendEmailDet, ref p_Error);
                    } else {
                        // Every call gets its own client from ServiceFactory, so concurrent calls
                        // here never share one client instance.
                        Service1Client tmpObj = ServiceFactory.CreateService1Client();
                        mResult = tmpObj.LD_AutoPSGLInterface(p_Str, tcFinancialyear, srvSendEmailDet, ref p_Error);
                    }
                } catch (System.Exception ex) {
                    // The exception is caught rather than left to fault the task. mResult then
                    // stays null unless the call had already returned, and p_Error keeps whatever
                    // value it held when the failure happened.
                    _Exception = ex;
                }
                // BeginInvoke only queues the callback and returns. The handler therefore runs on
                // the dispatcher thread, usually after the task itself has finished.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    // If no handler is attached when the callback runs, the result and any
                    // exception go nowhere.
                    if (this.LD_AutoPSGLInterfaceCompleted != null)
                        this.LD_AutoPSGLInterfaceCompleted(this, new LD_AutoPSGLInterfaceCompletedEventArgs(new object[] {
                                    mResult,
                                    p_Error
                                }, _Exception, false, userState));
                }));
            });
            // This Task completes once the callback is queued. Awaiting it gives no result and no
            // error, since both travel only through the event.
            return task;
        }
        
        /// <summary>
        /// Same pattern as above. Here the ref output is p_msg rather than p_Error, and it comes
        /// back beside the string result in AutoCashBankCompleted. Login details and credentials
        /// are forwarded unchanged on both paths.
        /// </summary>
        public System.Threading.Tasks.Task AutoCashBankAsync(string p_ComionStr, string p_LoginDet, string p_Str, string p_UserName, string p_Password, string lcDataString, string tcFirmnumber, string tcFinancialyear, string p_msg, object userState = null) {
            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (TwoTier) {
                        BLL.bllService1 tmpBllObj = new BLL.bllService1(this.CurrentUserObj);
                        // Nine string arguments come in a row before ref p_msg. A swapped pair
                        // such as tcFirmnumber and tcFinancialyear would still compile, so the
                        // order must match the callee exactly.
                        mResult = tmpBllObj.AutoCashBank(p_ComionStr, p_LoginDet, p_Str, p_UserName, p_Password, lcDataString, tcFirmnumber, tcFinancialyear, ref p_msg);
                    } else {
                        Service1Client tmpObj = ServiceFactory.CreateService1Client();
                        // The remote path passes the same arguments in the same order as the
                        // in-process branch above. Any change to one call must be mirrored here.
                        mResult = tmpObj.AutoCashBank(p_ComionStr, p_LoginDet, p_Str, p_UserName, p_Password, lcDataString, tcFirmnumber, tcFinancialyear, ref p_msg);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                // The results array holds the string return value at index 0 and p_msg at index 1,
                // whether or not the call succeeded.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if (this.AutoCashBankCompleted != null)
                        this.AutoCashBankCompleted(this, new AutoCashBankCompletedEventArgs(new object[] {
                                    mResult,
                                    p_msg}, _Exception, false, userState));
                }));
            });
            return task;
        }
        
        /// <summary>
        /// Saves a payment request through LD_PayrequestSave on either path. p_Error is the ref
        /// output and comes back second in LD_PayrequestSaveCompleted.
        /// </summary>
        public System.Threading.Tasks.Task LD_PayrequestSaveAsync(string p_ComionStr, string p_Str, string lcDataString, string tcUserid, string tcUserpass, string tcFirmnumber, string tcFinancialyear, string p_Error, object userState = null) {
            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (TwoTier) {
                        BLL.bllService1 tmpBllObj = new BLL.bllService1(this.CurrentUserObj);
                        // The in-process and remote calls share a name and argument list. Keeping
                        // them identical is what lets TwoTier switch paths with no other change.
                        mResult = tmpBllObj.LD_PayrequestSave(p_ComionStr, p_Str, lcDataString, tcUserid, tcUserpass, tcFirmnumber, tcFinancialyear, ref p_Error);
                    } else {
                        Service1Client tmpObj = ServiceFactory.CreateService1Client();
                        mResult = tmpObj.LD_PayrequestSave(p_ComionStr, p_Str, lcDataString, tcUserid, tcUserpass, tcFirmnumber, tcFinancialyear, ref p_Error);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                // The callback reads mResult and p_Error after the task body has set them. On
                // failure it sends their values at the moment of the exception.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if (this.LD_PayrequestSaveCompleted != null)
                        this.LD_PayrequestSaveCompleted(this, new LD_PayrequestSaveCompletedEventArgs(new object[] {
                                    mResult,
                                    p_Error}, _Exception, false, userState));
                }));
            });
            return task;
        }
        
        /// <summary>
        /// Unlike the methods above, the two paths call differently named operations:
        /// setPaymentRequestModi on bllPaymentRequest in-process, and LD_SavePayrequest remotely.
        /// ProductCode is an int passed as is. There is no ref output, so the completed results
        /// hold only the string.
        /// </summary>
        public System.Threading.Tasks.Task LD_SavePayrequestAsync(string lcuploadFileName, int ProductCode, string tcEntryDoneAt, string OptionCalled, object userState = null) {
            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (TwoTier) {
                        // This is the payment-request business object rather than bllService1,
                        // though it is still constructed from CurrentUserObj for each call.
                        BLL.bllPaymentRequest tmpBllObj = new BLL.bllPaymentRequest(this.CurrentUserObj);
                        mResult = tmpBllObj.setPaymentRequestModi(lcuploadFileName, ProductCode, tcEntryDoneAt, OptionCalled);
                    } else {
                        Service1Client tmpObj = ServiceFactory.CreateService1Client();
                        mResult = tmpObj.LD_SavePayrequest(lcuploadFileName, ProductCode, tcEntryDoneAt, OptionCalled);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    // A one-element array, because this operation returns only its string result
                    // and has no ref parameter.
                    if (this.LD_SavePayrequestCompleted != null)
                        this.LD_SavePayrequestCompleted(this, new LD_SavePayrequestCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }));
            });
            return task;
        }
        
        /// <summary>
        /// Takes only the upload file name. In-process this maps to Payupdate on bllPaymentRequest,
        /// and remotely to LD_Save_ProcessReq. The string result is the only value sent back.
        /// </summary>
        public System.Threading.Tasks.Task LD_Save_ProcessReqAsync(string lcuploadFileName, object userState = null) {
            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (TwoTier) {
                        BLL.bllPaymentRequest tmpBllObj = new BLL.bllPaymentRequest(this.CurrentUserObj);
                        // Payupdate and LD_Save_ProcessReq must take the file name the same way,
                        // since TwoTier alone decides which one runs.
                        mResult = tmpBllObj.Payupdate(lcuploadFileName);
                    } else {
                        Service1Client tmpObj = ServiceFactory.CreateService1Client();
                        mResult = tmpObj.LD_Save_ProcessReq(lcuploadFileName);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if (this.LD_Save_ProcessReqCompleted != null)
                        this.LD_Save_ProcessReqCompleted(this, new LD_Save_ProcessReqCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                }));
            });
            return task;
        }
        
        /// <summary>
        /// Exports position files with two ref outputs, p_Error and toGridVal. toGridVal is also an
        /// input: the caller's clsZipFile reference is passed in, and whatever the call leaves in
        /// it comes back as the third result. The long run of int, bool, double and DateTime
        /// settings is forwarded untouched.
        /// </summary>
        public System.Threading.Tasks.Task LD_PositionFileExportAsync(string tcDataString, string tcUserid, string tcUserpass, string tcDataCriteria, string tcFirmFilter, System.DateTime tdPOAdate, string tcStockfile, string tcPOAFile, string tcFilePath, string tcFirmnumber, string tcFinancialYear, string tcExportdatafor, int tnPoaSeperateFile, int tnTodelben, int tnPoaseperatefile, int tnIgnoresales, int tnVarmargin, double tnCreditforsalehaircut, string tcVersioncontrol, int tnBranchsort, int tnEntirestock, string tcStockOutputFilename, string tcPoaOutputFilename, int tnExternalpoa, int tnDeducttodayqty, int tnStocklogic, int tnCfshaircut, int tnIpaddress, string tcAppType, string p_Error, Model.clsZipFile toGridVal, int tnLoginFirm, int tnSoftwareprovider, int tnActiveclients, int tnNricfs, int tnHasindicator, int tnProductcontrol, string tcBookType, string tcClientFilter, string tcExchangeCode, int tnIgnoreprovider, string tcSelectedFirms, int tnIgnoreFirm, bool tlMarginacrosscompanies, bool tlPoastockacrosscompanies, bool tlIgnoreprodr, int tnNriclearstocks, int tnIgnorePoabenefitflag, int tnPersonalhaircut, int tnIncludemarginstock, int tnIscollateral, int tnProductenabled, int tnCostaverageprice, int tnIgnoreSebimtfmarginstock, int tnIncludeSebimtfmarginstock, int tnSeperateT1stock, int tnStockbifurcation, int tnGlobalaverageprice, int tnPortfolioprice, int tnPoabankseperatefile, double tnPoabankhaircut, int tnClearstocksfornonpoa, int tnAboveage, int tnVaratcfhaircut, int tnPledgeinvocation, System.DateTime tdTransactiondate, int tnIgnoreofferforbuy, System.DateTime tdTranminusdate, int tnPledgenosell, int tnIncludenonpoa, int tnIgnorecusastocks, int tnIgnoreSebimtf, int tnOnlydefaultproduct, int tnIgnorenriclients, double tnSarsforsalehaircut, System.DateTime tdEndTransactiondate, int tnIncludenonpoafreestocks, int tnProductbreakup, int tnGlobalnetaverage, int tnDeliveryAveragePrice, int tnOnlybencusaccount, int Tplus5stockenabled, int tnFastmethod, object userState = null) {
            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) {
                        BLL.bllService1 tmpBllObj = new BLL.bllService1(this.CurrentUserObj);
                        // Most arguments are int flags, so shifting one by a position still
                        // compiles and silently changes behaviour. The two ref arguments sit
                        // between tcAppType and tnLoginFirm. tnPoaSeperateFile and
                        // tnPoaseperatefile are separate parameters and stay in their own
                        // positions.
                        mResult = tmpBllObj.LD_PositionFileExport(tcDataString, tcUserid, tcUserpass, tcDataCriteria, tcFirmFilter, tdPOAdate, tcStockfile, tcPOAFile, tcFilePath, tcFirmnumber, tcFinancialYear, tcExportdatafor, tnPoaSeperateFile, tnTodelben, tnPoaseperatefile, tnIgnoresales, tnVarmargin, tnCreditforsalehaircut, tcVersioncontrol, tnBranchsort, tnEntirestock, tcStockOutputFilename, tcPoaOutputFilename, tnExternalpoa, tnDeducttodayqty, tnStocklogic, tnCfshaircut, tnIpaddress, tcAppType, ref p_Error, ref toGridVal, tnLoginFirm, tnSoftwareprovider, tnActiveclients, tnNricfs, tnHasindicator, tnProductcontrol, tcBookType, tcClientFilter, tcExchangeCode, tnIgnoreprovider, tcSelectedFirms, tnIgnoreFirm, tlMarginacrosscompanies, tlPoastockacrosscompanies, tlIgnoreprodr, tnNriclearstocks, tnIgnorePoabenefitflag, tnPersonalhaircut, tnIncludemarginstock, tnIscollateral, tnProductenabled, tnCostaverageprice, tnIgnoreSebimtfmarginstock, tnIncludeSebimtfmarginstock, tnSeperateT1stock, tnStockbifurcation, tnGlobalaverageprice, tnPortfolioprice, tnPoabankseperatefile, tnPoabankhaircut, tnClearstocksfornonpoa, tnAboveage, tnVaratcfhaircut, tnPledgeinvocation, tdTransactiondate, tnIgnoreofferforbuy, tdTranminusdate, tnPledgenosell, tnIncludenonpoa, tnIgnorecusastocks, tnIgnoreSebimtf, tnOnlydefaultproduct, tnIgnorenriclients, tnSarsforsalehaircut, tdEndTransactiondate, tnIncludenonpoafreestocks, tnProductbreakup, tnGlobalnetaverage, tnDeliveryAveragePrice, tnOnlybencusaccount, Tplus5stockenabled, tnFastmethod);
                    } else {
                        Service1Client tmpObj = ServiceFactory.CreateService1Client();
                        // The remote branch mirrors the in-process argument list one-for-one.
                        // Editing either list means editing both in the same order.
                        mResult = tmpObj.LD_PositionFileExport(tcDataString, tcUserid, tcUserpass, tcDataCriteria, tcFirmFilter, tdPOAdate, tcStockfile, tcPOAFile, tcFilePath, tcFirmnumber, tcFinancialYear, tcExportdatafor, tnPoaSeperateFile, tnTodelben, tnPoaseperatefile, tnIgnoresales, tnVarmargin, tnCreditforsalehaircut, tcVersioncontrol, tnBranchsort, tnEntirestock, tcStockOutputFilename, tcPoaOutputFilename, tnExternalpoa, tnDeducttodayqty, tnStocklogic, tnCfshaircut, tnIpaddress, tcAppType, ref p_Error, ref toGridVal, tnLoginFirm, tnSoftwareprovider, tnActiveclients, tnNricfs, tnHasindicator, tnProductcontrol, tcBookType, tcClientFilter, tcExchangeCode, tnIgnoreprovider, tcSelectedFirms, tnIgnoreFirm, tlMarginacrosscompanies, tlPoastockacrosscompanies, tlIgnoreprodr, tnNriclearstocks, tnIgnorePoabenefitflag, tnPersonalhaircut, tnIncludemarginstock, tnIscollateral, tnProductenabled, tnCostaverageprice, tnIgnoreSebimtfmarginstock, tnIncludeSebimtfmarginstock, tnSeperateT1stock, tnStockbifurcation, tnGlobalaverageprice, tnPortfolioprice, tnPoabankseperatefile, tnPoabankhaircut, tnClearstocksfornonpoa, tnAboveage, tnVaratcfhaircut, tnPledgeinvocation, tdTransactiondate, tnIgnoreofferforbuy, tdTranminusdate, tnPledgenosell, tnIncludenonpoa, tnIgnorecusastocks, tnIgnoreSebimtf, tnOnlydefaultproduct, tnIgnorenriclients, tnSarsforsalehaircut, tdEndTransactiondate, tnIncludenonpoafreestocks, tnProductbreakup, tnGlobalnetaverage, tnDeliveryAveragePrice, tnOnlybencusaccount, Tplus5stockenabled, tnFastmethod);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                // The results array is ordered: clsZipFile return value at index 0, p_Error at
                // index 1, toGridVal at index 2.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if (this.LD_PositionFileExportCompleted != null)
                        this.LD_PositionFileExportCompleted(this, new LD_PositionFileExportCompletedEventArgs(new object[] {
                                    mResult,
                                    p_Error,
                                    toGridVal}, _Exception, false, userState));
                }));
            });
            return task;
        }
        
        /// <summary>
        /// Runs the Auditmenu report over the date range tdStartdate to tdEnddate. It returns a
        /// clsZipFile plus the ref p_Error in AuditmenuCompleted.
        /// </summary>
        public System.Threading.Tasks.Task AuditmenuAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnSelectioncriteria, string tcOperator, string tcFirmnumber, string tcFinancialyear, string tcDatastring, string p_UserName, string p_Password, string p_Error, object userState = null) {
            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) {
                        BLL.bllService1 tmpBllObj = new BLL.bllService1(this.CurrentUserObj);
                        // tnSelectioncriteria comes third here, right after the two dates.
                        // AuditBranchMaster places it after tcDatastring, so argument lists cannot
                        // be copied between these methods unchanged.
                        mResult = tmpBllObj.Auditmenu(tdStartdate, tdEnddate, tnSelectioncriteria, tcOperator, tcFirmnumber, tcFinancialyear, tcDatastring, p_UserName, p_Password, ref p_Error);
                    } else {
                        Service1Client tmpObj = ServiceFactory.CreateService1Client();
                        mResult = tmpObj.Auditmenu(tdStartdate, tdEnddate, tnSelectioncriteria, tcOperator, tcFirmnumber, tcFinancialyear, tcDatastring, p_UserName, p_Password, ref p_Error);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if (this.AuditmenuCompleted != null)
                        this.AuditmenuCompleted(this, new AuditmenuCompletedEventArgs(new object[] {
                                    mResult,
                                    p_Error}, _Exception, false, userState));
                }));
            });
            return task;
        }
        
        /// <summary>
        /// Same audit pattern without a selection criterion. tcFirmnumber and tcFinancialyear come
        /// after the credentials here, not before tcDatastring as in Auditmenu.
        /// </summary>
        public System.Threading.Tasks.Task AuditdatabaseAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcOperator, string tcDatastring, string p_UserName, string p_Password, string tcFirmnumber, string tcFinancialyear, string p_Error, object userState = null) {
            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) {
                        BLL.bllService1 tmpBllObj = new BLL.bllService1(this.CurrentUserObj);
                        // ref p_Error is the last argument on both branches, matching its place in
                        // the results array after the clsZipFile.
                        mResult = tmpBllObj.Auditdatabase(tdStartdate, tdEnddate, tcOperator, tcDatastring, p_UserName, p_Password, tcFirmnumber, tcFinancialyear, ref p_Error);
                    } else {
                        Service1Client tmpObj = ServiceFactory.CreateService1Client();
                        mResult = tmpObj.Auditdatabase(tdStartdate, tdEnddate, tcOperator, tcDatastring, p_UserName, p_Password, tcFirmnumber, tcFinancialyear, ref p_Error);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if (this.AuditdatabaseCompleted != null)
                        this.AuditdatabaseCompleted(this, new AuditdatabaseCompletedEventArgs(new object[] {
                                    mResult,
                                    p_Error}, _Exception, false, userState));
                }));
            });
            return task;
        }
        
        /// <summary>
        /// Audits the branch master over a date range. This variant takes a selection criterion,
        /// and results come back as the clsZipFile and p_Error in AuditBranchMasterCompleted.
        /// </summary>
        public System.Threading.Tasks.Task AuditBranchMasterAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcOperator, string tcDatastring, int tnSelectioncriteria, string p_UserName, string p_Password, string tcFirmnumber, string tcFinancialyear, string p_Error, object userState = null) {
            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) {
                        BLL.bllService1 tmpBllObj = new BLL.bllService1(this.CurrentUserObj);
                        // The order here is dates, tcOperator, tcDatastring, then
                        // tnSelectioncriteria, then the credentials, firm and year, then ref
                        // p_Error.
                        mResult = tmpBllObj.AuditBranchMaster(tdStartdate, tdEnddate, tcOperator, tcDatastring, tnSelectioncriteria, p_UserName, p_Password, tcFirmnumber, tcFinancialyear, ref p_Error);
                    } else {
                        Service1Client tmpObj = ServiceFactory.CreateService1Client();
                        mResult = tmpObj.AuditBranchMaster(tdStartdate, tdEnddate, tcOperator, tcDatastring, tnSelectioncriteria, p_UserName, p_Password, tcFirmnumber, tcFinancialyear, ref p_Error);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if (this.AuditBranchMasterCompleted != null)
                        this.AuditBranchMasterCompleted(this, new AuditBranchMasterCompletedEventArgs(new object[] {
                                    mResult,
                                    p_Error}, _Exception, false, userState));
                }));
            });
            return task;
        }
        
        /// <summary>
        /// Produces the client-inactivity output. p_Error is returned second in
        /// LD_ClientinactiveCompleted, after the clsZipFile result.
        /// </summary>
        public System.Threading.Tasks.Task LD_ClientinactiveAsync(int tnEntiredate, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnEntirebranch, string tcBranchcode, string tcSegment, System.DateTime tdTodaydate, string tcDatastring, string tcUserid, string tcUserpass, string tcFirmnumber, string tcFinancialyear, string tcColCaption, string tcOperationType, string tcFilePath, string p_Error, int tnAcrosssegment, object userState = null) {
            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) {
                        BLL.bllService1 tmpBllObj = new BLL.bllService1(this.CurrentUserObj);
                        // ref p_Error is not last here: tnAcrosssegment follows it.
                        // LD_TradingStatistics places tnAcrosssegment before ref p_Error, so these
                        // two calls differ in order despite sharing most parameters.
                        mResult = tmpBllObj.LD_Clientinactive(tnEntiredate, tdStartdate, tdEnddate, tnEntirebranch, tcBranchcode, tcSegment, tdTodaydate, tcDatastring, tcUserid, tcUserpass, tcFirmnumber, tcFinancialyear, tcColCaption, tcOperationType, tcFilePath, ref p_Error, tnAcrosssegment);
                    } else {
                        Service1Client tmpObj = ServiceFactory.CreateService1Client();
                        mResult = tmpObj.LD_Clientinactive(tnEntiredate, tdStartdate, tdEnddate, tnEntirebranch, tcBranchcode, tcSegment, tdTodaydate, tcDatastring, tcUserid, tcUserpass, tcFirmnumber, tcFinancialyear, tcColCaption, tcOperationType, tcFilePath, ref p_Error, tnAcrosssegment);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                // The same dispatcher hand-off as the other methods. Handlers must check the
                // exception before trusting the clsZipFile, which is null if the call threw before
                // returning.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if (this.LD_ClientinactiveCompleted != null)
                        this.LD_ClientinactiveCompleted(this, new LD_ClientinactiveCompletedEventArgs(new object[] {
                                    mResult,
                                    p_Error}, _Exception, false, userState));
                }));
            });
            return task;
        }
        
        /// <summary>
        /// Builds trading statistics for a date range and segment. It returns a clsZipFile and
        /// p_Error through LD_TradingStatisticsCompleted.
        /// </summary>
        public System.Threading.Tasks.Task LD_TradingStatisticsAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnDatasessionid, string tcBackend, string tcSegment, string tcMainstring, string tcDatastring, string tcUserid, string tcUserpass, string tcFirmnumber, string tcFinancialyear, string tcColCaption, string tcOperationType, string tcFilePath, int tnAcrosssegment, string p_Error, object userState = null) {
            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) {
                        BLL.bllService1 tmpBllObj = new BLL.bllService1(this.CurrentUserObj);
                        // tnDatasessionid, an int, sits among string arguments. A misplaced string
                        // next to it would fail to compile, but misplaced neighbouring strings
                        // would not.
                        mResult = tmpBllObj.LD_TradingStatistics(tdStartdate, tdEnddate, tnDatasessionid, tcBackend, tcSegment, tcMainstring, tcDatastring, tcUserid, tcUserpass, tcFirmnumber, tcFinancialyear, tcColCaption, tcOperationType, tcFilePath, tnAcrosssegment, ref p_Error);
                    } else {
                        Service1Client tmpObj = ServiceFactory.CreateService1Client();
                        mResult = tmpObj.LD_TradingStatistics(tdStartdate, tdEnddate, tnDatasessionid, tcBackend, tcSegment, tcMainstring, tcDatastring, tcUserid, tcUserpass, tcFirmnumber, tcFinancialyear, tcColCaption, tcOperationType, tcFilePath, tnAcrosssegment, ref p_Error);
                    }
                } catch (System.Exception ex) {
                    _Exception = ex;
                }
                // Both values are read on the dispatcher thread after the background work ends.
                // The handler therefore sees the final p_Error written by the ref call.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate {
                    if (this.LD_TradingStatisticsCompleted != null)
                        this.LD_TradingStatisticsCompleted(this, new LD_TradingStatisticsCompletedEventArgs(new object[] {
                                    mResult,
                                    p_Error}, _Exception, false, userState));
                }));
            });
            // As with every method here, the Task reports only that the work and the queuing
            // finished, never the report result itself.
            return task;
        }
        
        #endregion
    }
}
