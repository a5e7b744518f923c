/*
 * Runs master-data work for setup parameters, bank pledges, beneficiaries and CTCL terminals off
 * the calling thread, and reports each outcome through a matching Completed event. Each Async
 * method captures its arguments in a delegate and starts a background thread. When TwoTier is
 * true, that thread calls a business-layer class in-process under CurrentUserObj. Otherwise it
 * calls the same-named synchronous method on a fresh service client. The result, any out values
 * and any caught exception go into an object array and event args, which are raised on the WPF
 * user-interface thread. The role-list loaders share the RoleButtonArrey and RoleButton fields.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Threading;

namespace FenraTo.MasterProxy {
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
        /// <summary>
        /// Saves the whole set of setup parameters in one call and hands the string result to
        /// SetSetupParametersCompleted at index 0 of the results array. Nothing is validated or
        /// converted here: strings, ints, longs, the double and the DateTime values all pass
        /// straight through. userState plays no part in the work. It only travels into the
        /// completion args, so a caller that starts several saves can match each completion to its
        /// request.
        /// </summary>
        public void SetSetupParametersAsync(string CBackupDrive, string CRunDate, string CRunTime, string CHelpOn, string CCity, string CJurisdiction, string CContractBillHeader, string CTradeTimePrint, DateTime DFinancialStartDate, DateTime DFinancialEndDate, string CPrt80132, DateTime DLDStartDate, DateTime DLDEndDate, string CDosPrintout, string CFaYear, string CPangir, string CLastPage, string CFinStatement1, string CFinStatement2, string CFinStatement3, string CFinStatement4, string CFinStatement5, string CSpecial, string CASPEmail, string CNewVersion, string CFinStatement6, string CFinStatement7, string CFinStatement8, string CDMarkSame, string CRoundOffNetAmount, string CTurnOverBrokJV, string CExcludeAuction, string CContractGenerationAttend, string CHDFCepay, string CIgnoreProDR, string CMarginAcrossCompanies, string CHyperThreadedMode, string CWebsite, string CAllowSpecialJV, string CPoaStockAcrossCompanies, string CPartnerShipFirm, string CLDCdslBackOffice, string CLDNsdlBackOffice, string CBillAbove10000, string CDemStatement1, string CDemStatement2, string CDemStatement3, string CDemStatement4, string CProductSeperateBrokerage, long NNbfcNetWorth, int NNbfcClientLimit, long NNbfcMinimumBalance, long NNbfcBreakupValue, string CNFDStartTime, string CNFDEndTime, DateTime DGlobalStartDate, DateTime DGlobalEndDate, string CAsianSegmentAccount, string CChangeMasterAcctPosting, string CMaintainScripwiseCharges, string CEmailId, string CInstitutionBrokerCode, string CSTPPathForFT, string CSTPPathForNsdl, string CStpPathForNseIT, string CCountryNname, int NAllowMultiLogin, int NAllowSingleSession, int NAllowSingleSignOn, int NSMSProvider, string CAsianFOSegmentAccount, string CAsianCurSegmentAccount, string CKraCompanyCode, string CMarStatement1, string CMarStatement2, string CMarStatement3, string CMarStatement4, string CMarStatement5, string COmgeoBrokerAcronym, string CSTPPathForDerFT, string CSTPPathForDerNsdl, string CSTPPathForDerNseIT, string CSTPPathForOmgeoCash, string CSTPPathForOmgeoDer, string COmgeoMachineID, string CNsdlKRACompanyCode, string CDotExKRACompanyCode, string CPathForCams, string Description, string Ccinnumber, string CDelRequestEndTime, string CChequePath, string CNeftPath, string CTransferPath, string cFicode, string cRegioncode, string cBranchcode, string cIpvorgcode, string cEmpCode, System.Double NSEBIMTFNETWORTH, int naspuniqueid, string CIGNOREPANVERIFICATION, string strPledgeRequestTime, string strPledgeReqendTime, int NALTERNETSMSPROVIDER, DateTime DITRSTARTCASHDATE, DateTime DITRENDCASHDATE, DateTime DITRSTARTFODATE, DateTime DITRENDFODATE, DateTime DITRCASHMARKETDATE, DateTime DITRFOMARKETDATE, string strUccregdcutoffTime, string CLDCCMBACKOFFICE, object userState = null) {
                    // Each call gets its own dedicated thread rather than a pool thread. The
                    // lambda captures every argument, so the caller can return at once, and the
                    // values seen by the call are the ones passed at this moment.
                    Thread thread = new Thread(delegate() {
                                    // This stays null on success, so the handler's error is null
                                    // exactly when the chosen branch returned without throwing.
                                    System.Exception _Exception = null;
                                    // This is assigned only when the chosen branch returns. If
                                    // anything throws first, the handler receives null at index 0
                                    // together with the exception.
                                    string mResult =null;
                                    // The try wraps the construction of the business object or
                                    // client as well as the call itself. A failure to build either
                                    // one is therefore reported the same way as a failed call.
                                    try
                                    {
                                        // When TwoTier is true, the business layer runs in this
                                        // process under CurrentUserObj. Otherwise a fresh service
                                        // client is created for this one call. Both branches must
                                        // receive the same arguments in the same order so the two
                                        // modes behave alike.
                                        if ((this.TwoTier == true)) {
                                        // TwoTier and CurrentUserObj are read through this on the
                                        // worker thread. Their values when the thread runs, not
                                        // when the Async method was called, decide the branch and
                                        // the user. A new business object is built for every call.
                                        BLL.bllSetupParameters lSetupParameters = new BLL.bllSetupParameters(this.CurrentUserObj);
                                        // This argument list is positional and very long.
                                        // Inserting or reordering a parameter here without doing
                                        // the same in the service call below would silently shift
                                        // values between same-typed fields, since most of them are
                                        // strings.
                                        mResult = lSetupParameters.SetSetupParameters(CBackupDrive, CRunDate, CRunTime, CHelpOn, CCity, CJurisdiction, CContractBillHeader, CTradeTimePrint, DFinancialStartDate, DFinancialEndDate, CPrt80132, DLDStartDate, DLDEndDate, CDosPrintout, CFaYear, CPangir, CLastPage, CFinStatement1, CFinStatement2, CFinStatement3, CFinStatement4, CFinStatement5, CSpecial, CASPEmail, CNewVersion, CFinStatement6, CFinStatement7, CFinStatement8, CDMarkSame, CRoundOffNetAmount, CTurnOverBrokJV, CExcludeAuction, CContractGenerationAttend, CHDFCepay, CIgnoreProDR, CMarginAcrossCompanies, CHyperThreadedMode, CWebsite, CAllowSpecialJV, CPoaStockAcrossCompanies, CPartnerShipFirm, CLDCdslBackOffice, CLDNsdlBackOffice, CBillAbove10000, CDemStatement1, CDemStatement2, CDemStatement3, CDemStatement4,CProductSeperateBrokerage, NNbfcNetWorth,NNbfcClientLimit,NNbfcMinimumBalance, NNbfcBreakupValue,CNFDStartTime,CNFDEndTime,DGlobalStartDate,DGlobalEndDate,CAsianSegmentAccount,CChangeMasterAcctPosting,CMaintainScripwiseCharges,CEmailId,CInstitutionBrokerCode,CSTPPathForFT,CSTPPathForNsdl,CStpPathForNseIT, CCountryNname,NAllowMultiLogin,NAllowSingleSession,NAllowSingleSignOn,NSMSProvider, CAsianFOSegmentAccount,CAsianCurSegmentAccount,CKraCompanyCode,CMarStatement1,CMarStatement2,CMarStatement3,CMarStatement4,CMarStatement5,COmgeoBrokerAcronym,CSTPPathForDerFT,CSTPPathForDerNsdl,CSTPPathForDerNseIT,CSTPPathForOmgeoCash,CSTPPathForOmgeoDer,COmgeoMachineID,CNsdlKRACompanyCode,CDotExKRACompanyCode,CPathForCams,Description,Ccinnumber,CDelRequestEndTime,CChequePath,CNeftPath,CTransferPath,cFicode,cRegioncode,cBranchcode,cIpvorgcode,cEmpCode,NSEBIMTFNETWORTH,naspuniqueid,CIGNOREPANVERIFICATION,strPledgeRequestTime,strPledgeReqendTime,NALTERNETSMSPROVIDER,DITRSTARTCASHDATE,DITRENDCASHDATE,DITRSTARTFODATE,DITRENDFODATE,DITRCASHMARKETDATE,DITRFOMARKETDATE,strUccregdcutoffTime,CLDCCMBACKOFFICE);
                                        }
                                        else
                                        {
                                        // The call is a synchronous one on a separate
                                        // MasterServiceClient, not on this instance, and it holds
                                        // the worker thread until it returns or throws.
                                        // Communication or service faults land in the catch below
                                        // like any other exception.
                                        MasterServiceClient l_Service = ServiceFactory.CreateMasterClient();
                                        // A new client is created on every call and is not reused
                                        // between calls.
                                        mResult = l_Service.SetSetupParameters(CBackupDrive, CRunDate, CRunTime, CHelpOn, CCity, CJurisdiction, CContractBillHeader, CTradeTimePrint, DFinancialStartDate, DFinancialEndDate, CPrt80132, DLDStartDate, DLDEndDate, CDosPrintout, CFaYear, CPangir, CLastPage, CFinStatement1, CFinStatement2, CFinStatement3, CFinStatement4, CFinStatement5, CSpecial, CASPEmail, CNewVersion, CFinStatement6, CFinStatement7, CFinStatement8, CDMarkSame, CRoundOffNetAmount, CTurnOverBrokJV, CExcludeAuction, CContractGenerationAttend, CHDFCepay, CIgnoreProDR, CMarginAcrossCompanies, CHyperThreadedMode, CWebsite, CAllowSpecialJV, CPoaStockAcrossCompanies, CPartnerShipFirm, CLDCdslBackOffice, CLDNsdlBackOffice, CBillAbove10000, CDemStatement1, CDemStatement2, CDemStatement3, CDemStatement4,CProductSeperateBrokerage, NNbfcNetWorth,NNbfcClientLimit,NNbfcMinimumBalance, NNbfcBreakupValue,CNFDStartTime,CNFDEndTime,DGlobalStartDate,DGlobalEndDate,CAsianSegmentAccount,CChangeMasterAcctPosting,CMaintainScripwiseCharges,CEmailId,CInstitutionBrokerCode,CSTPPathForFT,CSTPPathForNsdl,CStpPathForNseIT, CCountryNname,NAllowMultiLogin,NAllowSingleSession,NAllowSingleSignOn,NSMSProvider, CAsianFOSegmentAccount,CAsianCurSegmentAccount,CKraCompanyCode,CMarStatement1,CMarStatement2,CMarStatement3,CMarStatement4,CMarStatement5,COmgeoBrokerAcronym,CSTPPathForDerFT,CSTPPathForDerNsdl,CSTPPathForDerNseIT,CSTPPathForOmgeoCash,CSTPPathForOmgeoDer,COmgeoMachineID,CNsdlKRACompanyCode,CDotExKRACompanyCode,CPathForCams,Description,Ccinnumber,CDelRequestEndTime,CChequePath,CNeftPath,CTransferPath,cFicode,cRegioncode,cBranchcode,cIpvorgcode,cEmpCode,NSEBIMTFNETWORTH,naspuniqueid,CIGNOREPANVERIFICATION,strPledgeRequestTime,strPledgeReqendTime,NALTERNETSMSPROVIDER,DITRSTARTCASHDATE,DITRENDCASHDATE,DITRSTARTFODATE,DITRENDFODATE,DITRCASHMARKETDATE,DITRFOMARKETDATE,strUccregdcutoffTime,CLDCCMBACKOFFICE);
                                        }
                                    }
                                    catch (Exception ex){
                                        // Every failure, from either branch, is captured rather
                                        // than rethrown. An exception escaping a raw Thread would
                                        // end the process, so it is instead carried to the handler
                                        // through the event args. mResult then stays null.
                                        _Exception = ex;
                                    }
                                    // Completion is posted to the WPF dispatcher so handlers run
                                    // on the user-interface thread and can touch controls
                                    // directly. This needs a running WPF Application: if
                                    // Application.Current is null, this line throws on the worker
                                    // thread, outside the try block, and no completion is raised.
                                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate()
                                    {
                                        // The subscriber list is read when the dispatcher runs
                                        // this delegate, not when the call was started. A handler
                                        // added after the call began still receives the result,
                                        // and one removed before then does not.
                                        if ((this.SetSetupParametersCompleted != null))
                                            this.SetSetupParametersCompleted(this, new SetSetupParametersCompletedEventArgs(new object[1] { mResult }, _Exception, false, userState));
                                    }));
                                });
                    // A background thread does not keep the process alive. If the application
                    // shuts down mid-call, the work is abandoned and no completion is raised.
                    thread.IsBackground = true;
                    // The method returns as soon as the thread starts. No handle to the thread is
                    // kept, so the call cannot be joined or cancelled from here. The completion
                    // event is how this code reports that the work finished.
                    thread.Start();
            }

        /// <summary>
        /// vRecordnumber is nullable and is passed through unchanged. AllRecords, SearchRecord and
        /// lcPledgeCode are forwarded as given, so their combined meaning is decided by the
        /// business layer.
        /// </summary>
        public void getBankPledgeMasterAsync(int? vRecordnumber, bool AllRecords, bool SearchRecord, string lcPledgeCode, object userState = null) {
                    // Loads bank pledge master records on a worker thread and reports three values
                    // in order: the zipped result, the record count and the role list.
                    Thread thread = new Thread(delegate() {
                                    System.Exception _Exception = null;
                                    // Here the result is a Model.clsZipFile rather than a string.
                                    // It stays null whenever the call fails.
                                    Model.clsZipFile mResult =null;
                                    // vCount starts at 0, so a failed call still boxes a valid int
                                    // into results[1]. A null there would make the vCount getter's
                                    // unboxing cast throw once RaiseExceptionIfNecessary passed.
                                    int vCount = 0;
                                    try
                                    {
                                    // The same TwoTier switch as the setup save. For the
                                    // completion to report a full result, each branch has to leave
                                    // mResult, vCount and RoleButton set.
                                    if ((this.TwoTier == true)) {
                                    // A business object is created per call with the current user,
                                    // so no state carries over from one load to the next inside
                                    // the business layer.
                                    BLL.bllBankPledgeMaster lclsBankPledgeMaster = new BLL.bllBankPledgeMaster(this.CurrentUserObj);
                                    // In-process mode returns the role list through
                                    // RoleButtonArrey and copies it into a new List. The remote
                                    // call below writes straight into the RoleButton field
                                    // instead. Either way, the field is what the completion reads.
                                    mResult = lclsBankPledgeMaster.getBankPledgeMaster(vRecordnumber, AllRecords, out vCount, SearchRecord, lcPledgeCode, out RoleButtonArrey);
                                    // RoleButtonArrey is a field, since an out argument cannot be
                                    // a property or an undeclared name. If the business layer
                                    // hands back a null array, the List constructor throws
                                    // ArgumentNullException. That exception is recorded by the
                                    // catch below, and RoleButton keeps whatever it held before.
                                    this.RoleButton = new List<string>(RoleButtonArrey);
                                    }
                                    else
                                    {
                                    // This is a fresh client, as in the setup save. It fills
                                    // vCount and the RoleButton field through its out parameters
                                    // before mResult is assigned from its return value.
                                    MasterServiceClient l_Service = ServiceFactory.CreateMasterClient();
                                    // The service contract puts the out parameters first, ahead of
                                    // the inputs, while the business-layer method puts them after.
                                    // Keep each call's argument order matched to its own
                                    // signature.
                                    mResult = l_Service.getBankPledgeMaster(out vCount, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcPledgeCode);
                                    }
                                    }
                                    catch (Exception ex){
                                        // The completion is still posted after a failure. For
                                        // example, if the call threw before writing its out
                                        // values, the handler gets {null, 0, earlier RoleButton}
                                        // with this exception as the error.
                                        _Exception = ex;
                                    }
                                    // BeginInvoke only queues the delegate and returns, so the
                                    // worker thread ends right after posting and never waits for
                                    // handlers. An exception thrown by a handler surfaces on the
                                    // user-interface thread, because nothing around this delegate
                                    // catches it.
                                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate()
                                    {
                                        // this.RoleButton is read when the dispatcher runs this
                                        // delegate, not copied at the end of the worker. Any write
                                        // to the field in between changes what the handler sees.
                                        // On success with 25 records, the array is {zip result,
                                        // 25, role list}, and its order must match the getters of
                                        // the args class.
                                        if ((this.getBankPledgeMasterCompleted != null))
                                            this.getBankPledgeMasterCompleted(this, new getBankPledgeMasterCompletedEventArgs(new object[3] { mResult, vCount, this.RoleButton }, _Exception, false, userState));
                                    }));
                                });
                    thread.IsBackground = true;
                    thread.Start();
            }
        
        
        /// <summary>
        /// Both strings are forwarded untouched. Any handling of empty or null search text happens
        /// in the business layer or the service.
        /// </summary>
        public void SearchBankPledgeMasterAsync(string lcSearchstring, string lcSubString, object userState = null) {
                    // Unlike the loader, this search touches neither a count nor the role fields.
                    // RoleButton keeps whatever an earlier load left in it.
                    Thread thread = new Thread(delegate() {
                                    System.Exception _Exception = null;
                                    Model.clsZipFile mResult =null;
                                    try
                                    {
                                    if ((this.TwoTier == true)) {
                                    BLL.bllBankPledgeMaster lclsBankPledgeMaster = new BLL.bllBankPledgeMaster(this.CurrentUserObj);
                                    // Both strings go to the business layer in the same order as
                                    // to the service below. Swapping them here would not be caught
                                    // by the compiler, since both are strings.
                                    mResult = lclsBankPledgeMaster.SearchBankPledgeMaster(lcSearchstring, lcSubString);
                                    }
                                    else
                                    {
                                    MasterServiceClient l_Service = ServiceFactory.CreateMasterClient();
                                    mResult = l_Service.SearchBankPledgeMaster(lcSearchstring, lcSubString);
                                    }
                                    }
                                    catch (Exception ex){
                                        _Exception = ex;
                                    }
                                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate()
                                    {
                                        // The result array has a single element, so the handler
                                        // finds the zipped search result at index 0 and nothing
                                        // else.
                                        if ((this.SearchBankPledgeMasterCompleted != null))
                                            this.SearchBankPledgeMasterCompleted(this, new SearchBankPledgeMasterCompletedEventArgs(new object[1] { mResult }, _Exception, false, userState));
                                    }));
                                });
                    thread.IsBackground = true;
                    thread.Start();
            }

        /// <summary>
        /// tcOptionType is passed through as is, and the business layer decides from it whether the
        /// call updates or deletes. The string result is handed to the handler without being
        /// interpreted here.
        /// </summary>
        public void BankPledgeUpdateDeleteAsync(string tcOptionType, string tcPledgeCode, string tcPledgeName, double tnFunding, string tcAgreementNo, DateTime tdClosureDt, string tcDpCode, string tcDpId, int tnPreference, int tnExchange, object userState = null) {
                    // Runs the update or delete on a worker thread and reports only the string the
                    // business layer or the service returns.
                    Thread thread = new Thread(delegate() {
                                    System.Exception _Exception = null;
                                    string mResult =null;
                                    try
                                    {
                                    if ((this.TwoTier == true)) {
                                    BLL.bllBankPledgeMaster lclsBankPledgeMaster = new BLL.bllBankPledgeMaster(this.CurrentUserObj);
                                    // tnFunding, tdClosureDt, tnPreference and tnExchange are
                                    // value types. They are fixed when the delegate captures them,
                                    // so the caller cannot alter them once the method returns.
                                    mResult = lclsBankPledgeMaster.BankPledgeUpdateDelete(tcOptionType, tcPledgeCode, tcPledgeName, tnFunding, tcAgreementNo, tdClosureDt, tcDpCode, tcDpId, tnPreference, tnExchange);
                                    }
                                    else
                                    {
                                    MasterServiceClient l_Service = ServiceFactory.CreateMasterClient();
                                    // The argument order matches the business-layer call above.
                                    // Adjacent strings such as tcDpCode and tcDpId would swap
                                    // silently if reordered in only one branch.
                                    mResult = l_Service.BankPledgeUpdateDelete(tcOptionType, tcPledgeCode, tcPledgeName, tnFunding, tcAgreementNo, tdClosureDt, tcDpCode, tcDpId, tnPreference, tnExchange);
                                    }
                                    }
                                    catch (Exception ex){
                                        _Exception = ex;
                                    }
                                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate()
                                    {
                                        // The handler gets the returned string at index 0. Because
                                        // the result is not interpreted here, a non-exception
                                        // failure reported inside that string still arrives with a
                                        // null error.
                                        if ((this.BankPledgeUpdateDeleteCompleted != null))
                                            this.BankPledgeUpdateDeleteCompleted(this, new BankPledgeUpdateDeleteCompletedEventArgs(new object[1] { mResult }, _Exception, false, userState));
                                    }));
                                });
                    thread.IsBackground = true;
                    thread.Start();
            }

        
        /// <summary>
        /// tnExchPledge is forwarded as an int code. Its allowed values are defined by the business
        /// layer.
        /// </summary>
        public void getBankPledgeScripAsync(string tcPledgeeCode, int tnExchPledge, object userState = null) {
                    // Fetches the scrip list for one pledgee and exchange code on a worker thread
                    // and reports the zipped result alone.
                    Thread thread = new Thread(delegate() {
                                    System.Exception _Exception = null;
                                    Model.clsZipFile mResult =null;
                                    try
                                    {
                                    if ((this.TwoTier == true)) {
                                    BLL.bllBankPledgeMaster lclsBankPledgeMaster = new BLL.bllBankPledgeMaster(this.CurrentUserObj);
                                    // The pledgee code and exchange code are passed in the same
                                    // order to both branches. No other state is read or written.
                                    mResult = lclsBankPledgeMaster.getBankPledgeScrip(tcPledgeeCode, tnExchPledge);
                                    }
                                    else
                                    {
                                    MasterServiceClient l_Service = ServiceFactory.CreateMasterClient();
                                    mResult = l_Service.getBankPledgeScrip(tcPledgeeCode, tnExchPledge);
                                    }
                                    }
                                    catch (Exception ex){
                                        _Exception = ex;
                                    }
                                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate()
                                    {
                                        if ((this.getBankPledgeScripCompleted != null))
                                            this.getBankPledgeScripCompleted(this, new getBankPledgeScripCompletedEventArgs(new object[1] { mResult }, _Exception, false, userState));
                                    }));
                                });
                    thread.IsBackground = true;
                    thread.Start();
            }

         /// <summary>
         /// tcXmlFile is passed through as a string to both branches. It is neither parsed nor
         /// validated on the client.
         /// </summary>
         public void BankPledgeScripSaveAsync(string tcXmlFile, string tcPledgeeCode, string tcPledgeeName, int tnExchPledge, object userState = null) {
                    // Saves the scrip list for a pledgee on a worker thread and reports the string
                    // result at index 0.
                    Thread thread = new Thread(delegate() {
                                    System.Exception _Exception = null;
                                    string mResult =null;
                                    try
                                    {
                                    if ((this.TwoTier == true)) {
                                    // tcXmlFile is handed over as one string in both modes. Its
                                    // size is limited only by what the business layer or the
                                    // service accepts.
                                    BLL.bllBankPledgeMaster lclsBankPledgeMaster =new BLL.bllBankPledgeMaster(this.CurrentUserObj);
                                    mResult = lclsBankPledgeMaster.BankPledgeScripSave(tcXmlFile, tcPledgeeCode, tcPledgeeName, tnExchPledge);
                                    }
                                    else
                                    {
                                    MasterServiceClient l_Service = ServiceFactory.CreateMasterClient();
                                    mResult = l_Service.BankPledgeScripSave(tcXmlFile, tcPledgeeCode, tcPledgeeName, tnExchPledge);
                                    }
                                    }
                                    catch (Exception ex){
                                        _Exception = ex;
                                    }
                                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate()
                                    {
                                        // Only the returned string and any caught exception reach
                                        // the handler. The XML itself is not echoed back in the
                                        // results array.
                                        if ((this.BankPledgeScripSaveCompleted != null))
                                            this.BankPledgeScripSaveCompleted(this, new BankPledgeScripSaveCompletedEventArgs(new object[1] { mResult }, _Exception, false, userState));
                                    }));
                                });
                    thread.IsBackground = true;
                    thread.Start();
            }

        
        /// <summary>
        /// Same pattern as the bank pledge loader. The count and the role list come back through
        /// out parameters, and the remote call again lists its out parameters first.
        /// </summary>
        public void GetBeneficiaryMasterAsync(int? vRecordnumber, bool AllRecords, bool SearchRecord, string lcBendpid, string lcBendpcode, string tcOptionType, object userState = null) {
                    // Loads beneficiary master records and returns the same three-part result as
                    // the bank pledge loader: zipped data, count and role list.
                    Thread thread = new Thread(delegate() {
                                    System.Exception _Exception = null;
                                    Model.clsZipFile mResult =null;
                                    // The count is reported at index 1. It stays 0 when the call
                                    // fails before writing it.
                                    int vCount = 0;
                                    try
                                    {
                                    if ((this.TwoTier == true)) {
                                    BLL.bllBeneficiaryMaster lBeneficiaryMaster = new BLL.bllBeneficiaryMaster(this.CurrentUserObj);
                                    // The role array is copied into a new List for the field. The
                                    // business-layer array itself is not kept.
                                    mResult = lBeneficiaryMaster.GetBeneficiaryMaster(vRecordnumber, AllRecords, out vCount, SearchRecord, lcBendpid, lcBendpcode, tcOptionType, out RoleButtonArrey);
                                    // This branch writes both RoleButtonArrey and RoleButton. The
                                    // remote branch below writes only RoleButton, so after a
                                    // remote call RoleButtonArrey may still hold an array from an
                                    // earlier in-process load.
                                    this.RoleButton = new List<string>(RoleButtonArrey);
                                    }
                                    else
                                    {
                                    MasterServiceClient l_Service = ServiceFactory.CreateMasterClient();
                                    // The remote branch assigns the RoleButton field directly
                                    // through an out argument.
                                    mResult = l_Service.GetBeneficiaryMaster(out vCount, out RoleButton, vRecordnumber, AllRecords, SearchRecord, lcBendpid, lcBendpcode, tcOptionType);
                                    }
                                    }
                                    catch (Exception ex){
                                        _Exception = ex;
                                    }
                                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate()
                                    {
                                        // The array order {mResult, vCount, this.RoleButton}
                                        // matches the bank pledge loader. The role list is again
                                        // read from the field when the dispatcher runs.
                                        if ((this.GetBeneficiaryMasterCompleted != null))
                                            this.GetBeneficiaryMasterCompleted(this, new GetBeneficiaryMasterCompletedEventArgs(new object[3] { mResult, vCount, this.RoleButton }, _Exception, false, userState));
                                    }));
                                });
                    thread.IsBackground = true;
                    thread.Start();
            }

        
        /// <summary>
        /// There are no inputs. Only userState is carried through to the completion.
        /// </summary>
        public void BeneficiaryMasterDetailsAsync(object userState = null) {
                    // Fetches beneficiary master details with no inputs on a worker thread and
                    // reports the zipped result alone.
                    Thread thread = new Thread(delegate() {
                                    System.Exception _Exception = null;
                                    Model.clsZipFile mResult =null;
                                    try
                                    {
                                    if ((this.TwoTier == true)) {
                                    BLL.bllBeneficiaryMaster lBeneficiaryMaster = new BLL.bllBeneficiaryMaster(this.CurrentUserObj);
                                    // The business object takes only the current user, so the
                                    // result depends on CurrentUserObj at the time the worker
                                    // runs.
                                    mResult = lBeneficiaryMaster.BeneficiaryMasterDetails();
                                    }
                                    else
                                    {
                                    MasterServiceClient l_Service = ServiceFactory.CreateMasterClient();
                                    // The remote call carries no arguments. Only the client's own
                                    // configuration, set up through ServiceFactory, shapes the
                                    // request.
                                    mResult = l_Service.BeneficiaryMasterDetails();
                                    }
                                    }
                                    catch (Exception ex){
                                        _Exception = ex;
                                    }
                                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate()
                                    {
                                        if ((this.BeneficiaryMasterDetailsCompleted != null))
                                            this.BeneficiaryMasterDetailsCompleted(this, new BeneficiaryMasterDetailsCompletedEventArgs(new object[1] { mResult }, _Exception, false, userState));
                                    }));
                                });
                    thread.IsBackground = true;
                    thread.Start();
            }

        
        /// <summary>
        /// The parameter object is captured by reference. Changing it on the caller's side before
        /// the worker runs would change what gets sent.
        /// </summary>
        public void GetBeneficiaryDetailsAsync(Model.BeneficiaryMasterParam vBeneficiaryMasterParam, string UserAction, object userState = null) {
                    // Sends a beneficiary parameter object and an action string on a worker thread
                    // and reports the returned string.
                    Thread thread = new Thread(delegate() {
                                    System.Exception _Exception = null;
                                    string mResult =null;
                                    try
                                    {
                                    if ((this.TwoTier == true)) {
                                    BLL.bllBeneficiaryMaster lclsBeneficiaryMaster = new BLL.bllBeneficiaryMaster(this.CurrentUserObj);
                                    // The same parameter instance goes to the business layer or
                                    // the service. Any changes the business layer makes to it
                                    // in-process are visible to the caller, who holds the same
                                    // reference.
                                    mResult = lclsBeneficiaryMaster.GetBeneficiaryDetails(vBeneficiaryMasterParam, UserAction);
                                    }
                                    else
                                    {
                                    MasterServiceClient l_Service = ServiceFactory.CreateMasterClient();
                                    // The remote branch sends the object as it stands when this
                                    // line runs, so edits the caller makes before then are
                                    // included.
                                    mResult = l_Service.GetBeneficiaryDetails(vBeneficiaryMasterParam, UserAction);
                                    }
                                    }
                                    catch (Exception ex){
                                        _Exception = ex;
                                    }
                                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate()
                                    {
                                        if ((this.GetBeneficiaryDetailsCompleted != null))
                                            this.GetBeneficiaryDetailsCompleted(this, new GetBeneficiaryDetailsCompletedEventArgs(new object[1] { mResult }, _Exception, false, userState));
                                    }));
                                });
                    thread.IsBackground = true;
                    thread.Start();
            }

        
        /// <summary>
        /// Searches beneficiary master records by a search string and a substring and reports the
        /// zipped result at index 0. Like the bank pledge search, it leaves the count and role
        /// fields untouched.
        /// </summary>
        public void SearchBeneficiaryMasterAsync(string lcSearchstring, string lcSubString, object userState = null) {
                    Thread thread = new Thread(delegate() {
                                    System.Exception _Exception = null;
                                    Model.clsZipFile mResult =null;
                                    try
                                    {
                                    if ((this.TwoTier == true)) {
                                    BLL.bllBeneficiaryMaster lclsBeneficiaryMaster = new BLL.bllBeneficiaryMaster(this.CurrentUserObj);
                                    // Both strings are passed unchanged and in the same order to
                                    // the business layer and to the service.
                                    mResult = lclsBeneficiaryMaster.SearchBeneficiaryMaster(lcSearchstring, lcSubString);
                                    }
                                    else
                                    {
                                    MasterServiceClient l_Service = ServiceFactory.CreateMasterClient();
                                    mResult = l_Service.SearchBeneficiaryMaster(lcSearchstring, lcSubString);
                                    }
                                    }
                                    catch (Exception ex){
                                        _Exception = ex;
                                    }
                                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate()
                                    {
                                        // The completion carries a one-element array, so the
                                        // search result sits at index 0 with no count or role
                                        // list.
                                        if ((this.SearchBeneficiaryMasterCompleted != null))
                                            this.SearchBeneficiaryMasterCompleted(this, new SearchBeneficiaryMasterCompletedEventArgs(new object[1] { mResult }, _Exception, false, userState));
                                    }));
                                });
                    thread.IsBackground = true;
                    thread.Start();
            }

        
        /// <summary>
        /// The remote method is named getCTCLterminalDetails, while the in-process one is
        /// getCTCLterminal. Both fill the role list that is returned at index 1.
        /// </summary>
        public void getCTCLterminalDetailsAsync(object userState = null) {
                    // Loads CTCL terminal details and reports a two-element array: the zipped
                    // result and the role list. No count is returned.
                    Thread thread = new Thread(delegate() {
                                    System.Exception _Exception = null;
                                    Model.clsZipFile mResult =null;
                                    try
                                    {
                                    if ((this.TwoTier == true)) {
                                    BLL.bllCTCLterminal lclsCTCLterminal = new BLL.bllCTCLterminal(this.CurrentUserObj);
                                    // The in-process method takes no inputs besides the current
                                    // user and fills RoleButtonArrey through its only out
                                    // parameter.
                                    mResult = lclsCTCLterminal.getCTCLterminal(out RoleButtonArrey);
                                    // The role array is copied into a fresh List, so the field
                                    // never shares the business layer's array.
                                    this.RoleButton = new List<string>(RoleButtonArrey);
                                    }
                                    else
                                    {
                                    MasterServiceClient l_Service = ServiceFactory.CreateMasterClient();
                                    // The remote call writes RoleButton directly. If it throws
                                    // before assigning it, the field keeps its earlier list, and
                                    // that earlier list is what the completion sends.
                                    mResult = l_Service.getCTCLterminalDetails(out RoleButton);
                                    }
                                    }
                                    catch (Exception ex){
                                        _Exception = ex;
                                    }
                                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate()
                                    {
                                        // The handler finds the role list at index 1, read from
                                        // the field at dispatch time. On success the array is {zip
                                        // result, role list}.
                                        if ((this.getCTCLterminalDetailsCompleted != null))
                                            this.getCTCLterminalDetailsCompleted(this, new getCTCLterminalDetailsCompletedEventArgs(new object[2] { mResult, this.RoleButton }, _Exception, false, userState));
                                    }));
                                });
                    thread.IsBackground = true;
                    thread.Start();
            }

        
        /// <summary>
        /// UserAction is forwarded unchanged alongside the parameter object. The action is chosen
        /// from it by the business layer.
        /// </summary>
        public void ExProcCTCLterminalAsync(Model.CTCLterminalParam vGetProcCTCLtermParam, string UserAction, object userState = null) {
                    // Runs a CTCL terminal operation with a parameter object and an action string
                    // on a worker thread and reports the string result.
                    Thread thread = new Thread(delegate() {
                                    System.Exception _Exception = null;
                                    string mResult =null;
                                    try
                                    {
                                    if ((this.TwoTier == true)) {
                                    BLL.bllCTCLterminal lclsCTCLterminal = new BLL.bllCTCLterminal(this.CurrentUserObj);
                                    // The parameter object is captured by reference, as in the
                                    // beneficiary details call, so changes the caller makes before
                                    // this line runs are sent.
                                    mResult = lclsCTCLterminal.ExProcCTCLterminal(vGetProcCTCLtermParam, UserAction);
                                    }
                                    else
                                    {
                                    MasterServiceClient l_Service = ServiceFactory.CreateMasterClient();
                                    mResult = l_Service.ExProcCTCLterminal(vGetProcCTCLtermParam, UserAction);
                                    }
                                    }
                                    catch (Exception ex){
                                        _Exception = ex;
                                    }
                                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate()
                                    {
                                        // The returned string and any exception are the only
                                        // things handed back. The parameter object is not included
                                        // in the results array.
                                        if ((this.ExProcCTCLterminalCompleted != null))
                                            this.ExProcCTCLterminalCompleted(this, new ExProcCTCLterminalCompletedEventArgs(new object[1] { mResult }, _Exception, false, userState));
                                    }));
                                });
                    thread.IsBackground = true;
                    thread.Start();
            }

        
        /// <summary>
        /// tncopies and tnFileType are forwarded as given. No range check is done on the client.
        /// </summary>
        public void GetDosCTCLTerminalAsync(string tcfilename, int tncopies, int tnFileType, string tcFirmname, object userState = null) {
                    // Builds a CTCL terminal output file on a worker thread and reports the zipped
                    // result together with an output type string.
                    Thread thread = new Thread(delegate() {
                                    System.Exception _Exception = null;
                                    Model.clsZipFile mResult =null;
                                    // p_OutputType starts as an empty string, so on failure the
                                    // handler's array holds an empty string at index 1 rather than
                                    // null.
                                    string p_OutputType = string.Empty;
                                    try
                                    {
                                    if ((this.TwoTier == true)) {
                                    BLL.bllCTCLterminal lclsCTCLterminal = new BLL.bllCTCLterminal(this.CurrentUserObj);
                                    // The business layer takes the output type as its last
                                    // argument, and it is written into p_OutputType for the
                                    // completion.
                                    mResult = lclsCTCLterminal.GetDosCTCLTerminal(tcfilename, tncopies, tnFileType, tcFirmname, out p_OutputType);
                                    }
                                    else
                                    {
                                    MasterServiceClient l_Service = ServiceFactory.CreateMasterClient();
                                    // Here too the out parameter comes first in the service
                                    // signature and last in the business-layer one.
                                    mResult = l_Service.GetDosCTCLTerminal(out p_OutputType, tcfilename, tncopies, tnFileType, tcFirmname);
                                    }
                                    }
                                    catch (Exception ex){
                                        // On failure the array becomes {null, ""} unless the call
                                        // wrote p_OutputType before throwing, in which case that
                                        // written value is sent.
                                        _Exception = ex;
                                    }
                                    System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate()
                                    {
                                        // The output type sits at index 1 after the zipped result
                                        // at index 0. Unlike the role lists, it is a local, so
                                        // later calls on this client cannot change it.
                                        if ((this.GetDosCTCLTerminalCompleted != null))
                                            this.GetDosCTCLTerminalCompleted(this, new GetDosCTCLTerminalCompletedEventArgs(new object[2] { mResult, p_OutputType }, _Exception, false, userState));
                                    }));
                                });
                    thread.IsBackground = true;
                    thread.Start();
            }

    }
}
