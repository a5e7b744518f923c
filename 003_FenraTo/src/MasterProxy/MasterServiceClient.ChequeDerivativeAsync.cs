/*
 * Sends requests for risk profiles, cheque books, bank lists, software behaviour settings and
 * derivative market records either to the business layer in the same process or to the remote
 * master service, and reports each outcome as an event. Every ...Async method follows one path. It
 * queues a callback on the WPF application dispatcher and makes the request there, through BLL
 * when TwoTier is true or through a new client from ServiceFactory.CreateMasterClient when it is
 * false. It catches any exception, then queues a second callback that raises the matching
 * ...Completed event with the results array, the exception and userState. GetbllChqBookLoadAsync
 * and CheckSwBehaviourRoleAsync also write the instance fields RoleButtonArrey and RoleButton.
 */
using System;
using System.Collections.Generic;

namespace FenraTo.MasterProxy {
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<FenraTo.MasterProxy.MasterService>, FenraTo.MasterProxy.MasterService {
        
        /// <remarks/>
        public void getRiskProfileDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
            #region MyRegion
            // BeginInvoke only queues this lambda and returns at once, so the method returns
            // before any request is made. The request later runs on the thread that owns the
            // application dispatcher, and callers learn the outcome only through
            // getRiskProfileDosFileCompleted.
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                // Both locals start null, so a request that throws still raises the event, with a
                // null result next to the caught exception.
                Exception _Exception = null; Model.clsZipFile mResult = null;
                try
                {
                    // TwoTier chooses the route. True builds the business object with
                    // CurrentUserObj and calls it directly, and false calls the same operation
                    // through a service client.
                    if (TwoTier)
                    {
                        // The business method takes tcAction second, while the service call below
                        // takes it last. The same four values go to both, only in a different
                        // order, so keep each list in its own order when editing.
                        mResult = new BLL.bllRiskProfileMaster(CurrentUserObj).getRiskProfileDosFile(tcOutputFileName, tcAction, tnNoOfCopies, tcCompnayName);
                    }
                    else
                    {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        mResult = client.getRiskProfileDosFile(tcOutputFileName, tnNoOfCopies , tcCompnayName, tcAction);
                    }
                }
                catch (Exception ex)
                {
                    // The exception is kept, not rethrown, so it reaches subscribers through the
                    // event args instead of escaping the dispatcher callback.
                    _Exception = ex;
                }
                // The event is raised from a second queued item, so handlers run after this
                // callback has finished, in their own dispatcher turn.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // With no subscriber the outcome is dropped. The results array holds only the
                    // zip file object, and the same false flag is passed by every method in this
                    // class.
                    if (this.getRiskProfileDosFileCompleted != null)
                        this.getRiskProfileDosFileCompleted(this, new getRiskProfileDosFileCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            }));
            #endregion
        }
        
        /// <remarks/>
        public void SetRiskProfileAsync(int RiskProfileCode, double BHairCutlevel1, double BHairCutlevel2, double BHairCutlevel3, double AHairCutlevel1, double AHairCutlevel2, double AHairCutlevel3, string UserAction, object userState = null) {
            #region MyRegion
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                // The result here is a string, not a zip file object. It stays null when the
                // request throws.
                Exception _Exception = null; string mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // The six haircut levels are all doubles and go in the same order on both
                        // routes. Swapping two of them would still compile and store the wrong
                        // level, so the order is kept by hand.
                        mResult = new BLL.bllRiskProfileMaster(CurrentUserObj).SetRiskProfile(RiskProfileCode,BHairCutlevel1,BHairCutlevel2,BHairCutlevel3,AHairCutlevel1,AHairCutlevel2,AHairCutlevel3,UserAction);
                    }
                    else
                    {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        mResult = client.SetRiskProfile(RiskProfileCode,BHairCutlevel1,BHairCutlevel2,BHairCutlevel3,AHairCutlevel1,AHairCutlevel2,AHairCutlevel3,UserAction);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // Subscribers get the string from the first slot of the results array, or null
                    // plus the exception on failure.
                    if (this.SetRiskProfileCompleted != null)
                        this.SetRiskProfileCompleted(this, new SetRiskProfileCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            }));
            #endregion
        }
        
        /// <remarks/>
        public void GetbllChqBookLoadAsync(System.Nullable<int> RecordNum, bool AllRecords, object userState = null) {
            #region MyRegion
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                // count starts at 0 and keeps that value if the request fails before setting it,
                // so a failure reports 0 rather than a stale count.
                Exception _Exception = null; Model.clsZipFile mResult = null; int count = 0;
                try
                {
                    if (TwoTier)
                    {
                        // The business layer returns the role buttons as an array in the instance
                        // field RoleButtonArrey through an out parameter. The count comes back the
                        // same way.
                        mResult = new BLL.bllChequeBookMaster(CurrentUserObj).GetbllChqBookLoad(RecordNum,AllRecords,out count,out RoleButtonArrey);
                        // Copies the array into a new list in RoleButton, so both routes leave
                        // their role buttons in that field. If RoleButtonArrey is null, this
                        // constructor throws ArgumentNullException, which the catch below records.
                        RoleButton = new List<string>(RoleButtonArrey);
                    }
                    else
                    {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        // The service client takes its out parameters first and the inputs after,
                        // the reverse of the business call, and writes count and RoleButton
                        // directly.
                        mResult = client.GetbllChqBookLoad(out count, out RoleButton, RecordNum, AllRecords);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // Three results go in the order result, count, RoleButton. RoleButton is read
                    // from the field when this second callback runs, not copied when the request
                    // finished.
                    if (this.GetbllChqBookLoadCompleted != null)
                        this.GetbllChqBookLoadCompleted(this, new GetbllChqBookLoadCompletedEventArgs(new object[] { mResult,count,RoleButton  }, _Exception, false, userState));
                }));
            }));
            #endregion
        }
        
        /// <remarks/>
        public void getBankNameAsync(object userState = null) {
            #region MyRegion
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                // Only a zip file result is expected, with no count or role buttons.
                Exception _Exception = null; Model.clsZipFile mResult = null; 
                try
                {
                    if (TwoTier)
                    {
                        // There is no input. The business object is still built with
                        // CurrentUserObj, as on every two-tier route here.
                        mResult = new BLL.bllChequeBookMaster(CurrentUserObj).getBankName();
                    }
                    else
                    {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        // Each call creates its own service client instead of reusing one held by
                        // this instance.
                        mResult = client.getBankName();
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // The event carries just the zip file object, or null with the exception when
                    // the lookup failed.
                    if (this.getBankNameCompleted != null)
                        this.getBankNameCompleted(this, new getBankNameCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            }));
            #endregion
        }
        
        /// <remarks/>
        public void GetChqBookDetailsAsync(Model.GetChequeBookMaster param, string UserAction, object userState = null) {
            #region MyRegion
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                // The result is a string, returned as the first and only slot of the results
                // array.
                Exception _Exception = null; string mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // param and UserAction are passed unchanged and in the same order on both
                        // routes. The model object is handed over as it is, with no checks here.
                        mResult = new BLL.bllChequeBookMaster(CurrentUserObj).GetChqBookDetails(param, UserAction);
                    }
                    else
                    {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        mResult = client.GetChqBookDetails(param, UserAction);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // Subscribers receive the string or, on failure, null together with the
                    // exception.
                    if (this.GetChqBookDetailsCompleted != null)
                        this.GetChqBookDetailsCompleted(this, new GetChqBookDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            }));
            #endregion
        }
        
        /// <remarks/>
        public void getWholeChequeBookAsync(string tcOptionType, object userState = null) {
            #region MyRegion
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                // mResult stays null unless one of the two calls below returns normally.
                Exception _Exception = null; Model.clsZipFile mResult = null; 
                try
                {
                    if (TwoTier)
                    {
                        // The business method name ends in "bll" and the service operation name
                        // does not. Both take only tcOptionType.
                        mResult = new BLL.bllChequeBookMaster(CurrentUserObj).getWholeChequeBookbll(tcOptionType);
                    }
                    else
                    {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        mResult = client.getWholeChequeBook(tcOptionType);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // As in the other methods, the event is raised only when at least one handler
                    // is attached.
                    if (this.getWholeChequeBookCompleted != null)
                        this.getWholeChequeBookCompleted(this, new getWholeChequeBookCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            }));
            #endregion
        }
        
        /// <remarks/>
        public void getBankListTableSearchAsync(string str2, object userState = null) {
            #region MyRegion
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                // The same result pattern applies: a zip file object, null on failure.
                Exception _Exception = null; Model.clsZipFile mResult = null; 
                try
                {
                    if (TwoTier)
                    {
                        // str2 is passed as it is, with no trimming or null check here, so an
                        // empty or null value reaches the business layer or the service unchanged.
                        // The business method is named getBankListSearch, not
                        // getBankListTableSearch.
                        mResult = new BLL.bllChequeBookMaster(CurrentUserObj).getBankListSearch(str2);
                    }
                    else
                    {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient(); 
                        // Over the service the operation keeps the name getBankListTableSearch.
                        mResult = client.getBankListTableSearch(str2);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // The results array has one entry, the zip file object from whichever route
                    // ran.
                    if (this.getBankListTableSearchCompleted != null)
                        this.getBankListTableSearchCompleted(this, new getBankListTableSearchCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            }));
            #endregion
        }
        
        /// <remarks/>
        public void getChequeDosFileAsync(string tcOutputFileName, string tcAction, int tnNoOfCopies, string tcCompnayName, object userState) {
            #region MyRegion
            // Unlike the other methods here, userState has no default value, so every caller must
            // pass it, even if only null.
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                Exception _Exception = null; Model.clsZipFile mResult = null; 
                try
                {
                    if (TwoTier)
                    {
                        // The business call takes the arguments in this method's own order: file
                        // name, action, copies, company.
                        mResult = new BLL.bllChequeBookMaster(CurrentUserObj).getChequeDosFile(tcOutputFileName, tcAction, tnNoOfCopies, tcCompnayName);
                    }
                    else
                    {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        // The service call moves tcAction to the end, as in
                        // getRiskProfileDosFileAsync. The values are the same, only the order
                        // differs.
                        mResult = client.getChequeDosFile(tcOutputFileName, tnNoOfCopies , tcCompnayName, tcAction);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    if (this.getChequeDosFileCompleted != null)
                        this.getChequeDosFileCompleted(this, new getChequeDosFileCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            }));
            #endregion
        }
        
        /// <remarks/>
        public void CheckSwBehaviourRoleAsync(object userState = null) {
            #region MyRegion
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                // The result is a string. The role buttons come back through the shared fields,
                // not through mResult.
                Exception _Exception = null; string mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // Writes the same RoleButtonArrey and RoleButton fields as
                        // GetbllChqBookLoadAsync. The fields hold whatever the most recent of
                        // those writes stored.
                        mResult = new BLL.bllSoftwareBehaviour(CurrentUserObj).CheckSwBehaviourRole(out RoleButtonArrey);
                        // Copies the array into a list the same way as in the cheque book load,
                        // with the same ArgumentNullException if the array is null.
                        RoleButton = new List<string>(RoleButtonArrey);
                    }
                    else
                    {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        // The service route fills RoleButton directly through its out parameter.
                        mResult = client.CheckSwBehaviourRole(out RoleButton);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // Two results in the order result, RoleButton. Handlers read them by that
                    // position.
                    if (this.CheckSwBehaviourRoleCompleted != null)
                        this.CheckSwBehaviourRoleCompleted(this, new CheckSwBehaviourRoleCompletedEventArgs(new object[] { mResult, RoleButton}, _Exception, false, userState));
                }));
            }));
            #endregion
        }
        
        /// <remarks/>
        public void GetSotwareBehaviourAsync(System.Nullable<int> RecordNum, bool AllRecords, object userState = null) {
            #region MyRegion
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                // count defaults to 0, so a failed request reports 0 records.
                Exception _Exception = null; Model.clsZipFile mResult = null; int count=0;
                try
                {
                    if (TwoTier)
                    {
                        // Unlike the cheque book load, no role buttons are requested. The business
                        // call takes count last.
                        mResult = new BLL.bllSoftwareBehaviour(CurrentUserObj).GetSotwareBehaviour(RecordNum,AllRecords,out count);
                    }
                    else
                    {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        // The service call puts out count first and then the same two inputs.
                        mResult = client.GetSotwareBehaviour(out count,RecordNum, AllRecords);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // The results array pairs the zip file object with the count, in that order.
                    if (this.GetSotwareBehaviourCompleted != null)
                        this.GetSotwareBehaviourCompleted(this, new GetSotwareBehaviourCompletedEventArgs(new object[] { mResult,count}, _Exception, false, userState));
                }));
            }));
            #endregion
        }
        
        /// <remarks/>
        public void SetSoftwareBehaviourAsync(int PanCompulsory, int ThirdPartyCheque, int CheckDuplicateReceiptCheque, int CurrencyMinimum, int DerivativesMinimum, double IncDecMarketRate, double IncDecBrokerage, double IncDecNetrate, int HtmlPassword, int TurnBrokMinimum, int UsePanAsPassword, int InstitutionRateUpdate, int DisAllowCashInstrate, int DisAllowFoInstrate, int FlashZeroBrokerage, int BseAutoCustodian, int RunTurnForInstitution, int ClientExternalInterface, int RestrictAcctAccess, int ChkMakerReceiptAtho, int ChkMakerPaymentAtho, int StateStampCharges, int GraceOnRunning, double MaxBrokAllowed, int CheckerAllowDelete, int DratLeastAvg, double ProMarkUp, int IncludeBF, int PanConfirmation, int InclGlobBrok, int FoAllowNegative, int GenerateClientCode, string FinanceDrColorIndicator, string FinanceCrColorIndicator, int PanCategoryWise, int PrintReceiptVoucher, int PrintPaymentVoucher, int PrintJournalVoucher, int ChkMakerJournalAtho, int ExchangeLogoOptional, int GenerateFamilyCode, string HostName, string LoginUser, string LoginPassword, int PortNumber, int SplitSpanMVM, int IgnorePostingOfCharges, int IgnoreFirmName, int KycNumberOfDays, int CCMCheckerMaker, int DaysBeforeValidity, int RunSepForMut, string SMTPServer, string SMTPLoginName, string SMTPLoginPassword, int SMTPPortNumber, double UnrealizedCredit, int ContractAutoSequenceNumber, int UseInLDFTPTransfer, double GlobalBenToPoolChg, double OFFMarketChg, double IntSettleChg, string PANVerifAddr, int GlobalProductCharge, int Jvsegment, int nAllowOtherIncomeinmis, string HostName1, string LoginUser1, string LoginPassword1, int PortNumber1, int nTplus2ageing, double nTdspercentage, System.DateTime dClientValidCutoffdate, int nCclposting, int nSPLCLICustodian, string Cqrcodeprovider, int nMultiDPOTP, int NMFSTTDISPLAY, int NGLOBALSUBPOSTING, int NRUNLOTFORINSTITUTION, object userState = null) {
            #region MyRegion
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                // The reply is a single string. The many settings go in and nothing but that
                // string comes back.
                Exception _Exception = null; string mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // The long list is passed by position in the declared order. Many
                        // neighbouring parameters share a type, such as int flags, doubles and
                        // strings, so a misplaced argument still compiles and stores a value under
                        // the wrong setting. A new setting must be added at the same position in
                        // this method's parameters, in this call and in the service call below.
                        mResult = new BLL.bllSoftwareBehaviour(CurrentUserObj).SetSoftwareBehaviour(PanCompulsory,  ThirdPartyCheque,  CheckDuplicateReceiptCheque,  CurrencyMinimum,  DerivativesMinimum,  IncDecMarketRate,  IncDecBrokerage,  IncDecNetrate,  HtmlPassword,  TurnBrokMinimum,  UsePanAsPassword,  InstitutionRateUpdate,  DisAllowCashInstrate,  DisAllowFoInstrate,  FlashZeroBrokerage,  BseAutoCustodian,  RunTurnForInstitution,  ClientExternalInterface,  RestrictAcctAccess,  ChkMakerReceiptAtho,  ChkMakerPaymentAtho,  StateStampCharges,  GraceOnRunning,  MaxBrokAllowed,  CheckerAllowDelete,  DratLeastAvg,  ProMarkUp,  IncludeBF,  PanConfirmation,  InclGlobBrok,  FoAllowNegative,  GenerateClientCode,  FinanceDrColorIndicator,  FinanceCrColorIndicator,  PanCategoryWise,  PrintReceiptVoucher,  PrintPaymentVoucher,  PrintJournalVoucher,  ChkMakerJournalAtho,  ExchangeLogoOptional,  GenerateFamilyCode,  HostName,  LoginUser,  LoginPassword,  PortNumber,  SplitSpanMVM,  IgnorePostingOfCharges,  IgnoreFirmName,  KycNumberOfDays,  CCMCheckerMaker,  DaysBeforeValidity,  RunSepForMut,  SMTPServer,  SMTPLoginName,  SMTPLoginPassword,  SMTPPortNumber,  UnrealizedCredit,  ContractAutoSequenceNumber,  UseInLDFTPTransfer,  GlobalBenToPoolChg,  OFFMarketChg,  IntSettleChg,  PANVerifAddr,  GlobalProductCharge,  Jvsegment,  nAllowOtherIncomeinmis,  HostName1,  LoginUser1,  LoginPassword1,  PortNumber1,  nTplus2ageing,  nTdspercentage,  dClientValidCutoffdate,  nCclposting,  nSPLCLICustodian,  Cqrcodeprovider,  nMultiDPOTP,  NMFSTTDISPLAY,  NGLOBALSUBPOSTING,  NRUNLOTFORINSTITUTION);
                    }
                    else
                    {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        // This mirrors the business call argument for argument, including
                        // dClientValidCutoffdate as a DateTime and the string host, login and SMTP
                        // values.
                        mResult = client.SetSoftwareBehaviour(PanCompulsory, ThirdPartyCheque, CheckDuplicateReceiptCheque, CurrencyMinimum, DerivativesMinimum, IncDecMarketRate, IncDecBrokerage, IncDecNetrate, HtmlPassword, TurnBrokMinimum, UsePanAsPassword, InstitutionRateUpdate, DisAllowCashInstrate, DisAllowFoInstrate, FlashZeroBrokerage, BseAutoCustodian, RunTurnForInstitution, ClientExternalInterface, RestrictAcctAccess, ChkMakerReceiptAtho, ChkMakerPaymentAtho, StateStampCharges, GraceOnRunning, MaxBrokAllowed, CheckerAllowDelete, DratLeastAvg, ProMarkUp, IncludeBF, PanConfirmation, InclGlobBrok, FoAllowNegative, GenerateClientCode, FinanceDrColorIndicator, FinanceCrColorIndicator, PanCategoryWise, PrintReceiptVoucher, PrintPaymentVoucher, PrintJournalVoucher, ChkMakerJournalAtho, ExchangeLogoOptional, GenerateFamilyCode, HostName, LoginUser, LoginPassword, PortNumber, SplitSpanMVM, IgnorePostingOfCharges, IgnoreFirmName, KycNumberOfDays, CCMCheckerMaker, DaysBeforeValidity, RunSepForMut, SMTPServer, SMTPLoginName, SMTPLoginPassword, SMTPPortNumber, UnrealizedCredit, ContractAutoSequenceNumber, UseInLDFTPTransfer, GlobalBenToPoolChg, OFFMarketChg, IntSettleChg, PANVerifAddr, GlobalProductCharge, Jvsegment, nAllowOtherIncomeinmis, HostName1, LoginUser1, LoginPassword1, PortNumber1, nTplus2ageing, nTdspercentage, dClientValidCutoffdate, nCclposting, nSPLCLICustodian, Cqrcodeprovider, nMultiDPOTP, NMFSTTDISPLAY , NGLOBALSUBPOSTING, NRUNLOTFORINSTITUTION);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // Only the string result is reported. None of the submitted values are echoed
                    // back in the event.
                    if (this.SetSoftwareBehaviourCompleted != null)
                        this.SetSoftwareBehaviourCompleted(this, new SetSoftwareBehaviourCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            }));
            #endregion
        }
        
        /// <remarks/>
        public void getExchangeSecurityCodeAsync(object userState = null) {
            #region MyRegion
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                // This is a read with no input, returning a zip file object.
                Exception _Exception = null; Model.clsZipFile mResult = null; 
                try
                {
                    if (TwoTier)
                    {
                        // The business object used here differs from the cheque book and software
                        // behaviour ones, but it is built with the same CurrentUserObj.
                        mResult = new BLL.bllDerivativesMarket(CurrentUserObj).getExchangeSecurityCode();
                    }
                    else
                    {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        mResult = client.getExchangeSecurityCode();
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // Subscribers get the zip file object in the first slot, or null with the
                    // exception.
                    if (this.getExchangeSecurityCodeCompleted != null)
                        this.getExchangeSecurityCodeCompleted(this, new getExchangeSecurityCodeCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            }));
            #endregion
        }
        
        /// <remarks/>
        public void SetDerivativeMarketOprAsync(string icinternalcode, string icscripname, string icscripcode, string icdemat, string icinstrutype, int inmultiplier, System.DateTime idexpirydate, int infoperiod, string iccashsearchcode, int inbaseunit, string icunitofmeasurement, string icunitoftrading, long intradeablelot, double inpricenumerator, double inpricedenominator, double inGeneralnumerator, double inGeneraldenominator, string icBloombergcode, string icCusipcode, string icSeedolcode, string icReuterscode, int inCommodityT2T, string icExcludeSTT, string icExchstockdetail, int inRssFee, int inagricommodity, string icnowcommoditygroup, int inphysical, string icshortscripname, string icexchangetoken, string icclearingcode, string UserAction, object userState = null) {
            #region MyRegion
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                // The result is a string, as for the other Set operations in this class.
                Exception _Exception = null; string mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // The same positional rule as SetSoftwareBehaviourAsync applies. Adjacent
                        // strings and ints can be swapped without a compile error, and
                        // intradeablelot is a long, not an int. UserAction is always the last
                        // argument, and the business method has the prefix Setbll.
                        mResult = new BLL.bllDerivativesMarket(CurrentUserObj).SetbllDerivativeMarketOpr(icinternalcode, icscripname, icscripcode, icdemat, icinstrutype, inmultiplier, idexpirydate, infoperiod, iccashsearchcode, inbaseunit, icunitofmeasurement, icunitoftrading, intradeablelot, inpricenumerator, inpricedenominator, inGeneralnumerator, inGeneraldenominator, icBloombergcode, icCusipcode, icSeedolcode, icReuterscode, inCommodityT2T, icExcludeSTT, icExchstockdetail, inRssFee, inagricommodity, icnowcommoditygroup, inphysical, icshortscripname, icexchangetoken, icclearingcode,UserAction);
                    }
                    else
                    {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        // This passes the arguments in exactly the same order as the business call
                        // above, ending with UserAction.
                        mResult = client.SetDerivativeMarketOpr(icinternalcode, icscripname, icscripcode, icdemat, icinstrutype, inmultiplier, idexpirydate, infoperiod, iccashsearchcode, inbaseunit, icunitofmeasurement, icunitoftrading, intradeablelot, inpricenumerator, inpricedenominator, inGeneralnumerator, inGeneraldenominator, icBloombergcode, icCusipcode, icSeedolcode, icReuterscode, inCommodityT2T, icExcludeSTT, icExchstockdetail, inRssFee, inagricommodity, icnowcommoditygroup, inphysical, icshortscripname, icexchangetoken, icclearingcode,UserAction);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // The event reports the string result, or null with the captured exception.
                    if (this.SetDerivativeMarketOprCompleted != null)
                        this.SetDerivativeMarketOprCompleted(this, new SetDerivativeMarketOprCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            }));
            #endregion
        }
        
        /// <remarks/>
        public void SearchDerivativeMarketAsync(string lcSearchstring, string lcSubString, object userState = null) {
            #region MyRegion
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                // A search returns a zip file object, null when the request throws.
                Exception _Exception = null; Model.clsZipFile mResult = null; 
                try
                {
                    if (TwoTier)
                    {
                        // The two search strings share a type and go in the same order on both
                        // routes, so swapping them would compile but change the search.
                        mResult = new BLL.bllDerivativesMarket(CurrentUserObj).SearchDerivativeMarket(lcSearchstring, lcSubString);
                    }
                    else
                    {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        mResult = client.SearchDerivativeMarket(lcSearchstring, lcSubString);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // The zip file object is the only result.
                    if (this.SearchDerivativeMarketCompleted != null)
                        this.SearchDerivativeMarketCompleted(this, new SearchDerivativeMarketCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            }));
            #endregion
        }
        
        /// <remarks/>
        public void GetBrowseExchangeDetailsAsync(string code, object userState = null) {
            #region MyRegion
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
            {
                // A lookup by a single code returns a zip file object.
                Exception _Exception = null; Model.clsZipFile mResult = null; 
                try
                {
                    if (TwoTier)
                    {
                        // The business layer names this operation FillBrowseDetailsExchanges,
                        // while the service calls it GetBrowseExchangeDetails. Both take only
                        // code.
                        mResult = new BLL.bllDerivativesMarket(CurrentUserObj).FillBrowseDetailsExchanges(code);
                    }
                    else
                    {
                        MasterServiceClient client = ServiceFactory.CreateMasterClient();
                        mResult = client.GetBrowseExchangeDetails(code);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    // As everywhere in this class, the event is raised from a second dispatcher
                    // item, and only when a handler is attached.
                    if (this.GetBrowseExchangeDetailsCompleted != null)
                        this.GetBrowseExchangeDetailsCompleted(this, new GetBrowseExchangeDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                }));
            }));
            #endregion
        }
    }
}
