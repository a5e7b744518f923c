namespace FenraTo.DayToDayProxy {
  [System.CodeDom.Compiler.GeneratedCodeAttribute ("System.ServiceModel", "4.0.0.0")]
  [System.Diagnostics.DebuggerStepThroughAttribute()]
  public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {
    public void getExportBonusallocAsync (string tcXmlfile, string tcExchcode, string tcBooktypecode, int tnSettlement, System.DateTime tdUpdate, string tcScripcode, string tcTranBooktypecode, System.DateTime tdTransactiondate, System.DateTime tdDematdate, string tcNewScripcode, string tcNewScripname, string tcNewIsincode, string strOption, double tnBonusRate, bool tblAllocatebyqty, bool tlPOAstock, bool tlOnlyPOA, string tcPOABooktypecode, System.DateTime tdEntrydate, int tnStartratio, int tnEndratio, int tnAvoidfraction, int tnOpenSettlement, System.DateTime tdPOADate, int tnFundedstock, string tcFundedstockExch, string tcFundedstockBooktype, int tnFundedstockVallan, object userState) {
      if ((this.onBegingetExportBonusalloc == null)) {
        this.onBegingetExportBonusalloc = new System.Threading.SendOrPostCallback(this.OngetExportBonusallocCompleted);
      }
      if (Database.bllDatabase.isLocalMachine) {
        System.Action mAsynInvoke = delegate() {
          try {
            if (TwoTier) {
              BLL.bllBonusallocation mObjBll = new BLL.bllBonusallocation (CurrentUserObj);
              System.Object mResult = mObjBll.genBonusallocatesaved (tcXmlfile, tcExchcode, tcBooktypecode, tnSettlement, tdUpdate, 
                  tcScripcode, tcTranBooktypecode, tdTransactiondate, tdDematdate, tcNewScripcode, 
                  tcNewScripname, tcNewIsincode, strOption, tnBonusRate, tblAllocatebyqty, tlPOAstock, 
                  tlOnlyPOA, tcPOABooktypecode, tdEntrydate, tnStartratio, tnEndratio, tnAvoidfraction, 
                  tnOpenSettlement, tdPOADate, tnFundedstock, tcFundedstockExch, tcFundedstockBooktype, 
                  tnFundedstockVallan);
              System.Exception _Exception = null;
              ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                      if ((this.getExportBonusallocCompleted != null)) {
                        this.getExportBonusallocCompleted(this, new getExportBonusallocCompletedEventArgs (new object[] {
                          mResult
                        }, _Exception, false, userState));
                      }
              }));
            }
            else {
              DayToDayServiceClient mObject = Logics.ServiceFactory.CreateDayToDayClient();
              System.Object mResult = mObject.getExportBonusalloc (tcXmlfile, tcExchcode, tcBooktypecode, tnSettlement, tdUpdate, 
                  tcScripcode, tcTranBooktypecode, tdTransactiondate, tdDematdate, tcNewScripcode, 
                  tcNewScripname, tcNewIsincode, strOption, tnBonusRate, tblAllocatebyqty, tlPOAstock, 
                  tlOnlyPOA, tcPOABooktypecode, tdEntrydate, tnStartratio, tnEndratio, tnAvoidfraction, 
                  tnOpenSettlement, tdPOADate, tnFundedstock, tcFundedstockExch, tcFundedstockBooktype, 
                  tnFundedstockVallan);
            System.Exception _Exception = null;
            ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                    if ((this.getExportBonusallocCompleted != null)) {
                      this.getExportBonusallocCompleted(this, new getExportBonusallocCompletedEventArgs (new object[] {
                        mResult
                      }, _Exception, false, userState));
                    }
            }));
              }
            }
            catch (System.Exception mException) {
              System.Exception _Exception = mException;
          System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                  if ((this.getExportBonusallocCompleted != null)) {
                    this.getExportBonusallocCompleted(this, new getExportBonusallocCompletedEventArgs(((object[])(null)), _Exception, false, userState));
                  }
          }));
            }
          };
          ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(mAsynInvoke);
        return;
      }
      base.Channel.getExportBonusallocAsync(tcXmlfile, tcExchcode, tcBooktypecode, tnSettlement, tdUpdate, tcScripcode, tcTranBooktypecode, tdTransactiondate, tdDematdate, tcNewScripcode, tcNewScripname, tcNewIsincode, strOption, tnBonusRate, tblAllocatebyqty, tlPOAstock, tlOnlyPOA, tcPOABooktypecode, tdEntrydate, tnStartratio, tnEndratio, tnAvoidfraction, tnOpenSettlement, tdPOADate, tnFundedstock, tcFundedstockExch, tcFundedstockBooktype, tnFundedstockVallan, userState);
    }
    
    public void getdetforBonusallocAsync (System.Collections.Generic.List<Model.BonusallocationSC> mList, string tcExchange, string tcBooktypecode, int tnSettlement, string tcscripcode, int tnStartratio, int tnEndration, System.DateTime tdUptodt, int tnAvoidfraction, string strOption, bool tlAllocatebyqty, bool tlPoastock, int tnPoolaccount, System.DateTime tdStartdate, System.DateTime tdEnddate, System.Collections.Generic.List<Model.ScripDataSC> mScriplist, bool tbOnlyPOA, int tnAngleselection, bool tlOnlyPool, object userState) {
      if ((this.ongetdetforBonusalloc == null)) {
        this.ongetdetforBonusalloc = new System.Threading.SendOrPostCallback(this.OngetdetforBonusallocCompleted);
      }
      if (Database.bllDatabase.isLocalMachine) {
        System.Action mAsynInvoke = delegate() {
          try {
            if (TwoTier) {
              BLL.bllBonusallocation mObjBll = new BLL.bllBonusallocation (CurrentUserObj);
              Model.clsZipFile mResult = mObjBll.getBonusallcdet (mList, tcExchange, tcBooktypecode, tnSettlement, tcscripcode, tnStartratio, 
                  tnEndration, tdUptodt, tnAvoidfraction, strOption, tlAllocatebyqty, tlPoastock, tnPoolaccount, 
                  tdStartdate, tdEnddate, mScriplist, tbOnlyPOA, tnAngleselection, tlOnlyPool);
              System.Exception _Exception = null;
              ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                      if ((this.getdetforBonusallocCompleted != null)) {
                        this.getdetforBonusallocCompleted(this, new getdetforBonusallocCompletedEventArgs (new object[] {
                          mResult
                        }, _Exception, false, userState));
                      }
              }));
            }
            else {
              DayToDayServiceClient mObject = Logics.ServiceFactory.CreateDayToDayClient();
              Model.clsZipFile mResult = mObject.getdetforBonusalloc (mList, tcExchange, tcBooktypecode, tnSettlement, tcscripcode, tnStartratio, 
                  tnEndration, tdUptodt, tnAvoidfraction, strOption, tlAllocatebyqty, tlPoastock, tnPoolaccount, 
                  tdStartdate, tdEnddate, mScriplist, tbOnlyPOA, tnAngleselection, tlOnlyPool);
            System.Exception _Exception = null;
            ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                    if ((this.getdetforBonusallocCompleted != null)) {
                      this.getdetforBonusallocCompleted(this, new getdetforBonusallocCompletedEventArgs (new object[] {
                        mResult
                      }, _Exception, false, userState));
                    }
            }));
              }
            }
            catch (System.Exception mException) {
              System.Exception _Exception = mException;
          System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                  if ((this.getdetforBonusallocCompleted != null)) {
                    this.getdetforBonusallocCompleted(this, new getdetforBonusallocCompletedEventArgs(((object[])(null)), _Exception, false, userState));
                  }
          }));
            }
          };
          ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(mAsynInvoke);
        return;
      }
      base.Channel.getdetforBonusallocAsync (mList, tcExchange, tcBooktypecode, tnSettlement, tcscripcode, tnStartratio, tnEndration, tdUptodt, tnAvoidfraction, strOption, tlAllocatebyqty, tlPoastock, tnPoolaccount, tdStartdate, tdEnddate, mScriplist, tbOnlyPOA, tnAngleselection, tlOnlyPool, userState);
    }
    
    public void getLiquidbeesAsync (string tcXmlfilename, string tcExchange, string tcBooktypecode, int tnSettlement, string tcScripcode, System.DateTime tdUptodt, object userState) {
      if ((this.ongetLiquidbees == null)) {
        this.ongetLiquidbees = new System.Threading.SendOrPostCallback(this.OngetLiquidbeesCompleted);
      }
      if (Database.bllDatabase.isLocalMachine) {
        System.Action mAsynInvoke = delegate() {
          try {
            if (TwoTier) {
              BLL.bllBonusallocation mObjBll = new BLL.bllBonusallocation (CurrentUserObj);
              Model.clsZipFile mResult = mObjBll.getLiquidbees (tcXmlfilename, tcExchange, tcBooktypecode, tnSettlement, tcScripcode, 
                  tdUptodt);
              System.Exception _Exception = null;
              ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                      if ((this.getLiquidbeesCompleted != null)) {
                        this.getLiquidbeesCompleted(this, new getLiquidbeesCompletedEventArgs (new object[] {
                          mResult
                        }, _Exception, false, userState));
                      }
              }));
            }
            else {
              DayToDayServiceClient mObject = Logics.ServiceFactory.CreateDayToDayClient();
              Model.clsZipFile mResult = mObject.getLiquidbees (tcXmlfilename, tcExchange, tcBooktypecode, tnSettlement, tcScripcode, 
                  tdUptodt);
            System.Exception _Exception = null;
            ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                    if ((this.getLiquidbeesCompleted != null)) {
                      this.getLiquidbeesCompleted(this, new getLiquidbeesCompletedEventArgs (new object[] {
                        mResult
                      }, _Exception, false, userState));
                    }
            }));
              }
            }
            catch (System.Exception mException) {
              System.Exception _Exception = mException;
          System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                  if ((this.getLiquidbeesCompleted != null)) {
                    this.getLiquidbeesCompleted(this, new getLiquidbeesCompletedEventArgs(((object[])(null)), _Exception, false, userState));
                  }
          }));
            }
          };
          ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(mAsynInvoke);
        return;
      }
      base.Channel.getLiquidbeesAsync (tcXmlfilename, tcExchange, tcBooktypecode, tnSettlement, tcScripcode, tdUptodt, userState);
    }
    
    public void saveLiquidbeesAsync (string tcXmlfile, string tcExchcode, string tcBooktypecode, int tnSettlement, System.DateTime tdUpdate, string tcScripcode, string tcTranBooktypecode, object userState) {
      if ((this.onBeginsaveLiquidbeesalloc == null)) {
        this.onBeginsaveLiquidbeesalloc = new System.Threading.SendOrPostCallback(this.OnsaveLiquidbeesallocCompleted);
      }
      if (Database.bllDatabase.isLocalMachine) {
        System.Action mAsynInvoke = delegate() {
          try {
            if (TwoTier) {
              BLL.bllBonusallocation mObjBll = new BLL.bllBonusallocation (CurrentUserObj);
              System.Object mResult = mObjBll.saveLiquidbees (tcXmlfile, tcExchcode, tcBooktypecode, tnSettlement, tdUpdate, 
                  tcScripcode, tcTranBooktypecode);
              System.Exception _Exception = null;
              ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                      if ((this.saveLiquidbeesallocCompleted != null)) {
                        this.saveLiquidbeesallocCompleted(this, new saveliquidbeesallocCompletedEventArgs (new object[] {
                          mResult
                        }, _Exception, false, userState));
                      }
              }));
            }
            else {
              DayToDayServiceClient mObject = Logics.ServiceFactory.CreateDayToDayClient();
              System.Object mResult = mObject.saveliquidbeesalloc (tcXmlfile, tcExchcode, tcBooktypecode, tnSettlement, tdUpdate, 
                  tcScripcode, tcTranBooktypecode);
            System.Exception _Exception = null;
            ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                    if ((this.saveLiquidbeesallocCompleted != null)) {
                      this.saveLiquidbeesallocCompleted(this, new saveliquidbeesallocCompletedEventArgs (new object[] {
                        mResult
                      }, _Exception, false, userState));
                    }
            }));
              }
            }
            catch (System.Exception mException) {
              System.Exception _Exception = mException;
          System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                  if ((this.saveLiquidbeesallocCompleted != null)) {
                    this.saveLiquidbeesallocCompleted(this, new saveliquidbeesallocCompletedEventArgs(((object[])(null)), _Exception, false, userState));
                  }
          }));
            }
          };
          ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(mAsynInvoke);
        return;
      }
      base.Channel.saveLiquidbeesAsync (tcXmlfile, tcExchcode, tcBooktypecode, tnSettlement, tdUpdate, tcScripcode, tcTranBooktypecode, userState);
    }
    
    public void checkisinAsync (string tcisincode, string tcClientcode, string tcScripcode, object userState) {
      if ((this.oncheckisin == null)) {
        this.oncheckisin = new System.Threading.SendOrPostCallback(this.OncheckisinCompleted);
      }
      if (Database.bllDatabase.isLocalMachine) {
        System.Action mAsynInvoke = delegate() {
          try {
            if (TwoTier) {
              BLL.bllBonusallocation mObjBll = new BLL.bllBonusallocation (CurrentUserObj);
              System.Object mResult = mObjBll.checkisincode (tcisincode, tcClientcode, tcScripcode);
              System.Exception _Exception = null;
              ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                      if ((this.checkisinCompleted != null)) {
                        this.checkisinCompleted(this, new checkisinCompletedEventArgs (new object[] {
                          mResult
                        }, _Exception, false, userState));
                      }
              }));
            }
            else {
              DayToDayServiceClient mObject = Logics.ServiceFactory.CreateDayToDayClient();
              System.Object mResult = mObject.checkisin (tcisincode, tcClientcode, tcScripcode);
            System.Exception _Exception = null;
            ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                    if ((this.checkisinCompleted != null)) {
                      this.checkisinCompleted(this, new checkisinCompletedEventArgs (new object[] {
                        mResult
                      }, _Exception, false, userState));
                    }
            }));
              }
            }
            catch (System.Exception mException) {
              System.Exception _Exception = mException;
          System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                  if ((this.checkisinCompleted != null)) {
                    this.checkisinCompleted(this, new checkisinCompletedEventArgs(((object[])(null)), _Exception, false, userState));
                  }
          }));
            }
          };
          ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(mAsynInvoke);
        return;
      }
      base.Channel.checkisinAsync (tcisincode, tcClientcode, tcScripcode, userState);
    }
    
    public void GetMasterdetforBonusallocAsync (object userState) {
      if ((this.onGetMasterdetforBonusalloc == null)) {
        this.onGetMasterdetforBonusalloc = new System.Threading.SendOrPostCallback(this.OnGetMasterdetforBonusallocCompleted);
      }
      if (Database.bllDatabase.isLocalMachine) {
        System.Action mAsynInvoke = delegate() {
          try {
            if (TwoTier) {
              BLL.bllBonusallocation mObjBll = new BLL.bllBonusallocation (CurrentUserObj);
              Model.clsZipFile mResult = mObjBll.GetMasterdetforBonus ();
              System.Exception _Exception = null;
              ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                      if ((this.getMasterdetforBonusallocCompleted != null)) {
                        this.getMasterdetforBonusallocCompleted(this, new getMasterdetforBonusallocCompletedEventArgs (new object[] {
                          mResult
                        }, _Exception, false, userState));
                      }
              }));
            }
            else {
              DayToDayServiceClient mObject = Logics.ServiceFactory.CreateDayToDayClient();
              Model.clsZipFile mResult = mObject.getMasterdetforBonusalloc ();
            System.Exception _Exception = null;
            ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                    if ((this.getMasterdetforBonusallocCompleted != null)) {
                      this.getMasterdetforBonusallocCompleted(this, new getMasterdetforBonusallocCompletedEventArgs (new object[] {
                        mResult
                      }, _Exception, false, userState));
                    }
            }));
              }
            }
            catch (System.Exception mException) {
              System.Exception _Exception = mException;
          System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                  if ((this.getMasterdetforBonusallocCompleted != null)) {
                    this.getMasterdetforBonusallocCompleted(this, new getMasterdetforBonusallocCompletedEventArgs(((object[])(null)), _Exception, false, userState));
                  }
          }));
            }
          };
          ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(mAsynInvoke);
        return;
      }
      base.Channel.GetMasterdetforBonusallocAsync (userState);
    }
    
    public void GetBankAccountAsync (string ClientCode, object userState) {
      if ((this.onGetBankAccount == null)) {
        this.onGetBankAccount = new System.Threading.SendOrPostCallback(this.OnGetBankAccountCompleted);
      }
      if (Database.bllDatabase.isLocalMachine) {
        System.Action mAsynInvoke = delegate() {
          try {
            if (TwoTier) {
              BLL.bllReceiptRequest mObjBll = new BLL.bllReceiptRequest (CurrentUserObj);
              string ClientName;
              string PanNo;
              string Branchcode;
              Model.clsZipFile mResult = mObjBll.GetBankAccount (ClientCode, out ClientName, out PanNo, out Branchcode);
              System.Exception _Exception = null;
              ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                      if ((this.GetBankAccountCompleted != null)) {
                        this.GetBankAccountCompleted(this, new GetBankAccountCompletedEventArgs (new object[] {
                          mResult,
                          ClientName,
                          PanNo,
                          Branchcode
                        }, _Exception, false, userState));
                      }
              }));
            }
            else {
              DayToDayServiceClient mObject = Logics.ServiceFactory.CreateDayToDayClient();
              string ClientName;
              string PanNo;
              string Branchcode;
              Model.clsZipFile mResult = mObject.GetBankAccount (out ClientName, out PanNo, out Branchcode, ClientCode);
            System.Exception _Exception = null;
            ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                    if ((this.GetBankAccountCompleted != null)) {
                      this.GetBankAccountCompleted(this, new GetBankAccountCompletedEventArgs (new object[] {
                        mResult,
                        ClientName,
                        PanNo,
                        Branchcode
                      }, _Exception, false, userState));
                    }
            }));
              }
            }
            catch (System.Exception mException) {
              System.Exception _Exception = mException;
          System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                  if ((this.GetBankAccountCompleted != null)) {
                    this.GetBankAccountCompleted(this, new GetBankAccountCompletedEventArgs(((object[])(null)), _Exception, false, userState));
                  }
          }));
            }
          };
          ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(mAsynInvoke);
        return;
      }
      base.Channel.GetBankAccountAsync (ClientCode, userState);
    }
    
    public void GetReceiptRequestAsync (System.DateTime fromdate, System.DateTime todate, string tcReceiptstatus, string OptionType, string NoofRec, string tcMainString, string ExcelFileName, int tnEntirerefno, string tcReferencenumber, int nUniqAspID, object userState) {
      if ((this.onGetReceiptRequest == null)) {
        this.onGetReceiptRequest = new System.Threading.SendOrPostCallback(this.OnGetReceiptRequestCompleted);
      }
      if (Database.bllDatabase.isLocalMachine) {
        System.Action mAsynInvoke = delegate() {
          try {
            if (TwoTier) {
              BLL.bllReceiptRequest mObjBll = new BLL.bllReceiptRequest (CurrentUserObj);
              Model.clsZipFile mResult = mObjBll.GetReceiptRequest (fromdate, todate, tcReceiptstatus, OptionType, NoofRec, 
                  tcMainString, ExcelFileName, tnEntirerefno, tcReferencenumber, nUniqAspID);
              System.Exception _Exception = null;
              ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                      if ((this.getReceiptRequestCompleted != null)) {
                        this.getReceiptRequestCompleted(this, new GetReceiptRequestCompletedEventArgs (new object[] {
                          mResult
                        }, _Exception, false, userState));
                      }
              }));
            }
            else {
              DayToDayServiceClient mObject = Logics.ServiceFactory.CreateDayToDayClient();
              Model.clsZipFile mResult = mObject.GetReceiptRequest (fromdate, todate, tcReceiptstatus, OptionType, NoofRec, 
                  tcMainString, ExcelFileName, tnEntirerefno, tcReferencenumber, nUniqAspID);
            System.Exception _Exception = null;
            ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                    if ((this.getReceiptRequestCompleted != null)) {
                      this.getReceiptRequestCompleted(this, new GetReceiptRequestCompletedEventArgs (new object[] {
                        mResult
                      }, _Exception, false, userState));
                    }
            }));
              }
            }
            catch (System.Exception mException) {
              System.Exception _Exception = mException;
          System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                  if ((this.getReceiptRequestCompleted != null)) {
                    this.getReceiptRequestCompleted(this, new GetReceiptRequestCompletedEventArgs(((object[])(null)), _Exception, false, userState));
                  }
          }));
            }
          };
          ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(mAsynInvoke);
        return;
      }
      base.Channel.GetReceiptRequestAsync (fromdate, todate, tcReceiptstatus, OptionType, NoofRec, tcMainString, ExcelFileName, tnEntirerefno, tcReferencenumber, nUniqAspID, userState);
    }
    
    public void GetClientReceiptRequestDetailsAsync (string ClientCode, int token, object userState) {
      if ((this.onGetClientReceiptRequestDetails == null)) {
        this.onGetClientReceiptRequestDetails = new System.Threading.SendOrPostCallback(this.OnGetClientReceiptRequestDetailsCompleted);
      }
      if (Database.bllDatabase.isLocalMachine) {
        System.Action mAsynInvoke = delegate() {
          try {
            if (TwoTier) {
              BLL.bllReceiptRequest mObjBll = new BLL.bllReceiptRequest (CurrentUserObj);
              Model.clsZipFile mResult = mObjBll.GetClientReceiptRequestDetails (ClientCode, token);
              System.Exception _Exception = null;
              ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                      if ((this.getClientReceiptRequestDetailsCompleted != null)) {
                        this.getClientReceiptRequestDetailsCompleted(this, new GetClientReceiptRequestDetailsCompletedEventArgs (new object[] {
                          mResult
                        }, _Exception, false, userState));
                      }
              }));
            }
            else {
              DayToDayServiceClient mObject = Logics.ServiceFactory.CreateDayToDayClient();
              Model.clsZipFile mResult = mObject.GetClientReceiptRequestDetails (ClientCode, token);
            System.Exception _Exception = null;
            ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                    if ((this.getClientReceiptRequestDetailsCompleted != null)) {
                      this.getClientReceiptRequestDetailsCompleted(this, new GetClientReceiptRequestDetailsCompletedEventArgs (new object[] {
                        mResult
                      }, _Exception, false, userState));
                    }
            }));
              }
            }
            catch (System.Exception mException) {
              System.Exception _Exception = mException;
          System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                  if ((this.getClientReceiptRequestDetailsCompleted != null)) {
                    this.getClientReceiptRequestDetailsCompleted(this, new GetClientReceiptRequestDetailsCompletedEventArgs(((object[])(null)), _Exception, false, userState));
                  }
          }));
            }
          };
          ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(mAsynInvoke);
        return;
      }
      base.Channel.GetClientReceiptRequestDetailsAsync (ClientCode, token, userState);
    }
    
    public void GetReceiptRequestInitialDataAsync (System.DateTime From, System.DateTime To, string tcReceiptstatus, object userState) {
      if ((this.onGetReceiptRequestInitialData == null)) {
        this.onGetReceiptRequestInitialData = new System.Threading.SendOrPostCallback(this.OnGetReceiptRequestInitialDataCompleted);
      }
      if (Database.bllDatabase.isLocalMachine) {
        System.Action mAsynInvoke = delegate() {
          try {
            if (TwoTier) {
              BLL.bllReceiptRequest mObjBll = new BLL.bllReceiptRequest (CurrentUserObj);
              Model.clsZipFile mResult = mObjBll.GetReceiptRequestInitialData (From, To, tcReceiptstatus, "");
              System.Exception _Exception = null;
              ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                      if ((this.getReceiptRequestInitialDataCompleted != null)) {
                        this.getReceiptRequestInitialDataCompleted(this, new GetReceiptRequestInitialDataCompletedEventArgs (new object[] {
                          mResult
                        }, _Exception, false, userState));
                      }
              }));
            }
            else {
              DayToDayServiceClient mObject = Logics.ServiceFactory.CreateDayToDayClient();
              Model.clsZipFile mResult = mObject.GetReceiptRequestInitialData (From, To, tcReceiptstatus);
            System.Exception _Exception = null;
            ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                    if ((this.getReceiptRequestInitialDataCompleted != null)) {
                      this.getReceiptRequestInitialDataCompleted(this, new GetReceiptRequestInitialDataCompletedEventArgs (new object[] {
                        mResult
                      }, _Exception, false, userState));
                    }
            }));
              }
            }
            catch (System.Exception mException) {
              System.Exception _Exception = mException;
          System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                  if ((this.getReceiptRequestInitialDataCompleted != null)) {
                    this.getReceiptRequestInitialDataCompleted(this, new GetReceiptRequestInitialDataCompletedEventArgs(((object[])(null)), _Exception, false, userState));
                  }
          }));
            }
          };
          ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(mAsynInvoke);
        return;
      }
      base.Channel.GetReceiptRequestInitialDataAsync (From, To, tcReceiptstatus, userState);
    }
    
    public void SetReceiptRequestAsync (string FileName, object userState) {
      if ((this.onSetReceiptRequest == null)) {
        this.onSetReceiptRequest = new System.Threading.SendOrPostCallback(this.OnSetReceiptRequestCompleted);
      }
      if (Database.bllDatabase.isLocalMachine) {
        System.Action mAsynInvoke = delegate() {
          try {
            if (TwoTier) {
              BLL.bllReceiptRequest mObjBll = new BLL.bllReceiptRequest (CurrentUserObj);
              int mResult = mObjBll.SetReceiptRequest (FileName);
              System.Exception _Exception = null;
              ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                      if ((this.setReceiptRequestCompleted != null)) {
                        this.setReceiptRequestCompleted(this, new SetReceiptRequestCompletedEventArgs (new object[] {
                          mResult
                        }, _Exception, false, userState));
                      }
              }));
            }
            else {
              DayToDayServiceClient mObject = Logics.ServiceFactory.CreateDayToDayClient();
              int mResult = mObject.SetReceiptRequest (FileName);
            System.Exception _Exception = null;
            ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                    if ((this.setReceiptRequestCompleted != null)) {
                      this.setReceiptRequestCompleted(this, new SetReceiptRequestCompletedEventArgs (new object[] {
                        mResult
                      }, _Exception, false, userState));
                    }
            }));
              }
            }
            catch (System.Exception mException) {
              System.Exception _Exception = mException;
          System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                  if ((this.setReceiptRequestCompleted != null)) {
                    this.setReceiptRequestCompleted(this, new SetReceiptRequestCompletedEventArgs(((object[])(null)), _Exception, false, userState));
                  }
          }));
            }
          };
          ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(mAsynInvoke);
        return;
      }
      base.Channel.SetReceiptRequestAsync (FileName, userState);
    }
    
    public void BulkUpdateAsync (string StatusCond, string StatusUpdate, System.DateTime FrmDate, System.DateTime ToDate, int nUniqAspID, System.Collections.Generic.List<Model.ReceiptRequestEntity> _RecReq, object userState) {
      if ((this.onBulkUpdate == null)) {
        this.onBulkUpdate = new System.Threading.SendOrPostCallback(this.OnBulkUpdateCompleted);
      }
      if (Database.bllDatabase.isLocalMachine) {
        System.Action mAsynInvoke = delegate() {
          try {
            if (TwoTier) {
              BLL.bllReceiptRequest mObjBll = new BLL.bllReceiptRequest (CurrentUserObj);
              mObjBll.BulkUpdate (StatusCond, StatusUpdate, FrmDate, ToDate, nUniqAspID, _RecReq);
              System.Exception _Exception = null;
              ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                      if ((this.bulkUpdateCompleted != null)) {
                        this.bulkUpdateCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs (_Exception, false, userState));
                      }
              }));
            }
            else {
              DayToDayServiceClient mObject = Logics.ServiceFactory.CreateDayToDayClient();
              mObject.BulkUpdate (StatusCond, StatusUpdate, FrmDate, ToDate, nUniqAspID, _RecReq);
            System.Exception _Exception = null;
            ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                    if ((this.bulkUpdateCompleted != null)) {
                      this.bulkUpdateCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs (_Exception, false, userState));
                    }
            }));
              }
            }
            catch (System.Exception mException) {
              System.Exception _Exception = mException;
          System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                  if ((this.bulkUpdateCompleted != null)) {
                    this.bulkUpdateCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(_Exception, false, userState));
                  }
          }));
            }
          };
          ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(mAsynInvoke);
        return;
      }
      base.Channel.BulkUpdateAsync (StatusCond, StatusUpdate, FrmDate, ToDate, nUniqAspID, _RecReq, userState);
    }
    
    public void OTPNonConfSqOffsaveAsync (string tcSebimtfxmlfile, string tcProducttype, System.DateTime tdTransactiondate, int tnProductcode, string tcSqExchangecode, string tcSqBooktype, string tcSqBooktypecode, int tnSqSettlement, string tcSqExchangeOperation, object userState) {
      if ((this.onBeginOTPNonConfSqOffsave == null)) {
        this.onBeginOTPNonConfSqOffsave = new System.Threading.SendOrPostCallback(this.OnOTPNonConfSqOffsaveCompleted);
      }
      if (Database.bllDatabase.isLocalMachine) {
        System.Action mAsynInvoke = delegate() {
          try {
            if (TwoTier) {
              BLL.bllPoaMarginPledgeRequest mObjBll = new BLL.bllPoaMarginPledgeRequest (CurrentUserObj);
              System.Object mResult = mObjBll.OTPNonConfSqOffsave (tcSebimtfxmlfile, tcProducttype, tdTransactiondate, tnProductcode, 
                  tcSqExchangecode, tcSqBooktype, tcSqBooktypecode, tnSqSettlement, tcSqExchangeOperation);
              System.Exception _Exception = null;
              ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                      if ((this.oTPNonConfSqOffsaveCompleted != null)) {
                        this.oTPNonConfSqOffsaveCompleted(this, new OTPNonConfSqOffsaveCompletedEventArgs (new object[] {
                          mResult
                        }, _Exception, false, userState));
                      }
              }));
            }
            else {
              DayToDayServiceClient mObject = Logics.ServiceFactory.CreateDayToDayClient();
              System.Object mResult = mObject.OTPNonConfSqOffsave (tcSebimtfxmlfile, tcProducttype, tdTransactiondate, tnProductcode, 
                  tcSqExchangecode, tcSqBooktype, tcSqBooktypecode, tnSqSettlement, tcSqExchangeOperation);
            System.Exception _Exception = null;
            ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                    if ((this.oTPNonConfSqOffsaveCompleted != null)) {
                      this.oTPNonConfSqOffsaveCompleted(this, new OTPNonConfSqOffsaveCompletedEventArgs (new object[] {
                        mResult
                      }, _Exception, false, userState));
                    }
            }));
              }
            }
            catch (System.Exception mException) {
              System.Exception _Exception = mException;
          System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                  if ((this.oTPNonConfSqOffsaveCompleted != null)) {
                    this.oTPNonConfSqOffsaveCompleted(this, new OTPNonConfSqOffsaveCompletedEventArgs(((object[])(null)), _Exception, false, userState));
                  }
          }));
            }
          };
          ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(mAsynInvoke);
        return;
      }
      base.Channel.OTPNonConfSqOffsaveAsync (tcSebimtfxmlfile, tcProducttype, tdTransactiondate, tnProductcode, tcSqExchangecode, tcSqBooktype, tcSqBooktypecode, tnSqSettlement, tcSqExchangeOperation, userState);
    }
    
    public void BulkEditSaveAsync (string tcXmlFile, System.DateTime FrmDate, System.DateTime ToDate, int nUniqAspID, object userState) {
      if ((this.onBulkEditSave == null)) {
        this.onBulkEditSave = new System.Threading.SendOrPostCallback(this.OnBulkEditSaveCompleted);
      }
      if (Database.bllDatabase.isLocalMachine) {
        System.Action mAsynInvoke = delegate() {
          try {
            if (TwoTier) {
              BLL.bllReceiptRequest mObjBll = new BLL.bllReceiptRequest (CurrentUserObj);
              mObjBll.BulkEditSave (tcXmlFile, FrmDate, ToDate, nUniqAspID);
              System.Exception _Exception = null;
              ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                      if ((this.bulkEditSaveCompleted != null)) {
                        this.bulkEditSaveCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs (_Exception, false, userState));
                      }
              }));
            }
            else {
              DayToDayServiceClient mObject = Logics.ServiceFactory.CreateDayToDayClient();
              mObject.BulkEditSave (tcXmlFile, FrmDate, ToDate, nUniqAspID);
            System.Exception _Exception = null;
            ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                    if ((this.bulkEditSaveCompleted != null)) {
                      this.bulkEditSaveCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs (_Exception, false, userState));
                    }
            }));
              }
            }
            catch (System.Exception mException) {
              System.Exception _Exception = mException;
          System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                  if ((this.bulkEditSaveCompleted != null)) {
                    this.bulkEditSaveCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(_Exception, false, userState));
                  }
          }));
            }
          };
          ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(mAsynInvoke);
        return;
      }
      base.Channel.BulkEditSaveAsync (tcXmlFile, FrmDate, ToDate, nUniqAspID, userState);
    }
    
    public void getImageAsync (string ClientCode, int token, object userState) {
      if ((this.onGetImage == null)) {
        this.onGetImage = new System.Threading.SendOrPostCallback(this.OnGetImageCompleted);
      }
      if (Database.bllDatabase.isLocalMachine) {
        System.Action mAsynInvoke = delegate() {
          try {
            if (TwoTier) {
              BLL.bllReceiptRequest mObjBll = new BLL.bllReceiptRequest (CurrentUserObj);
              Model.clsZipFile mResult = mObjBll.getImage (ClientCode, token);
              System.Exception _Exception = null;
              ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                      if ((this.getImageCompleted != null)) {
                        this.getImageCompleted(this, new getImageCompletedEventArgs (new object[] {
                          mResult
                        }, _Exception, false, userState));
                      }
              }));
            }
            else {
              DayToDayServiceClient mObject = Logics.ServiceFactory.CreateDayToDayClient();
              Model.clsZipFile mResult = mObject.getImage (ClientCode, token);
            System.Exception _Exception = null;
            ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                    if ((this.getImageCompleted != null)) {
                      this.getImageCompleted(this, new getImageCompletedEventArgs (new object[] {
                        mResult
                      }, _Exception, false, userState));
                    }
            }));
              }
            }
            catch (System.Exception mException) {
              System.Exception _Exception = mException;
          System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                  if ((this.getImageCompleted != null)) {
                    this.getImageCompleted(this, new getImageCompletedEventArgs(((object[])(null)), _Exception, false, userState));
                  }
          }));
            }
          };
          ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(mAsynInvoke);
        return;
      }
      base.Channel.getImageAsync (ClientCode, token, userState);
    }
    
    public void ImportUpdateAsync (string FileName, object userState) {
      if ((this.onImportUpdate == null)) {
        this.onImportUpdate = new System.Threading.SendOrPostCallback(this.OnImportUpdateCompleted);
      }
      if (Database.bllDatabase.isLocalMachine) {
        System.Action mAsynInvoke = delegate() {
          try {
            if (TwoTier) {
              BLL.bllReceiptRequest mObjBll = new BLL.bllReceiptRequest (CurrentUserObj);
              Model.clsZipFile mResult = mObjBll.ImportUpdate (FileName);
              System.Exception _Exception = null;
              ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                      if ((this.importUpdateCompleted != null)) {
                        this.importUpdateCompleted(this, new ImportUpdateCompletedEventArgs (new object[] {
                          mResult
                        }, _Exception, false, userState));
                      }
              }));
            }
            else {
              DayToDayServiceClient mObject = Logics.ServiceFactory.CreateDayToDayClient();
              Model.clsZipFile mResult = mObject.ImportUpdate (FileName);
            System.Exception _Exception = null;
            ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                    if ((this.importUpdateCompleted != null)) {
                      this.importUpdateCompleted(this, new ImportUpdateCompletedEventArgs (new object[] {
                        mResult
                      }, _Exception, false, userState));
                    }
            }));
              }
            }
            catch (System.Exception mException) {
              System.Exception _Exception = mException;
          System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                  if ((this.importUpdateCompleted != null)) {
                    this.importUpdateCompleted(this, new ImportUpdateCompletedEventArgs(((object[])(null)), _Exception, false, userState));
                  }
          }));
            }
          };
          ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(mAsynInvoke);
        return;
      }
      base.Channel.ImportUpdateAsync (FileName, userState);
    }
    
    public void getColCashEquilanDetailsAsync (object userState) {
      if ((this.onGetColCashEquilanDetails == null)) {
        this.onGetColCashEquilanDetails = new System.Threading.SendOrPostCallback(this.OnGetColCashEquilanDetailsCompleted);
      }
      if (Database.bllDatabase.isLocalMachine) {
        System.Action mAsynInvoke = delegate() {
          try {
            if (TwoTier) {
              BLL.bllCashEquivalents mObjBll = new BLL.bllCashEquivalents (CurrentUserObj);
              Model.clsZipFile mResult = mObjBll.getColCashEquilanDetails ();
              System.Exception _Exception = null;
              ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                      if ((this.getColCashEquilanDetailsCompleted != null)) {
                        this.getColCashEquilanDetailsCompleted(this, new getColCashEquilanDetailsCompletedEventArgs (new object[] {
                          mResult
                        }, _Exception, false, userState));
                      }
              }));
            }
            else {
              DayToDayServiceClient mObject = Logics.ServiceFactory.CreateDayToDayClient();
              Model.clsZipFile mResult = mObject.getColCashEquilanDetails ();
            System.Exception _Exception = null;
            ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                    if ((this.getColCashEquilanDetailsCompleted != null)) {
                      this.getColCashEquilanDetailsCompleted(this, new getColCashEquilanDetailsCompletedEventArgs (new object[] {
                        mResult
                      }, _Exception, false, userState));
                    }
            }));
              }
            }
            catch (System.Exception mException) {
              System.Exception _Exception = mException;
          System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                  if ((this.getColCashEquilanDetailsCompleted != null)) {
                    this.getColCashEquilanDetailsCompleted(this, new getColCashEquilanDetailsCompletedEventArgs(((object[])(null)), _Exception, false, userState));
                  }
          }));
            }
          };
          ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(mAsynInvoke);
        return;
      }
      base.Channel.getColCashEquilanDetailsAsync (userState);
    }
    
    public void ColCashEquilanGridDetailsAsync (string lcClienCode, string lcExchCode, string lcGroupCode, int lnProductCode, string OptionName, object userState) {
      if ((this.onColCashEquilanGridDetails == null)) {
        this.onColCashEquilanGridDetails = new System.Threading.SendOrPostCallback(this.OnColCashEquilanGridDetailsCompleted);
      }
      if (Database.bllDatabase.isLocalMachine) {
        System.Action mAsynInvoke = delegate() {
          try {
            if (TwoTier) {
              BLL.bllCashEquivalents mObjBll = new BLL.bllCashEquivalents (CurrentUserObj);
              Model.clsZipFile mResult = mObjBll.ColCashEquilanGridDetails (lcClienCode, lcExchCode, lcGroupCode, lnProductCode, 
                  OptionName);
              System.Exception _Exception = null;
              ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                      if ((this.colCashEquilanGridDetailsCompleted != null)) {
                        this.colCashEquilanGridDetailsCompleted(this, new ColCashEquilanGridDetailsCompletedEventArgs (new object[] {
                          mResult
                        }, _Exception, false, userState));
                      }
              }));
            }
            else {
              DayToDayServiceClient mObject = Logics.ServiceFactory.CreateDayToDayClient();
              Model.clsZipFile mResult = mObject.ColCashEquilanGridDetails (lcClienCode, lcExchCode, lcGroupCode, lnProductCode, 
                  OptionName);
            System.Exception _Exception = null;
            ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                    if ((this.colCashEquilanGridDetailsCompleted != null)) {
                      this.colCashEquilanGridDetailsCompleted(this, new ColCashEquilanGridDetailsCompletedEventArgs (new object[] {
                        mResult
                      }, _Exception, false, userState));
                    }
            }));
              }
            }
            catch (System.Exception mException) {
              System.Exception _Exception = mException;
          System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                  if ((this.colCashEquilanGridDetailsCompleted != null)) {
                    this.colCashEquilanGridDetailsCompleted(this, new ColCashEquilanGridDetailsCompletedEventArgs(((object[])(null)), _Exception, false, userState));
                  }
          }));
            }
          };
          ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(mAsynInvoke);
        return;
      }
      base.Channel.ColCashEquilanGridDetailsAsync (lcClienCode, lcExchCode, lcGroupCode, lnProductCode, OptionName, userState);
    }
    
    public void UpdCashEquApprlAsync (string CashEqulFile, string OptionName, object userState) {
      if ((this.onUpdCashEquApprl == null)) {
        this.onUpdCashEquApprl = new System.Threading.SendOrPostCallback(this.OnUpdCashEquApprlCompleted);
      }
      if (Database.bllDatabase.isLocalMachine) {
        System.Action mAsynInvoke = delegate() {
          try {
            if (TwoTier) {
              BLL.bllCashEquivalents mObjBll = new BLL.bllCashEquivalents (CurrentUserObj);
              string mResult = mObjBll.UpdCashEquApprl (CashEqulFile, OptionName);
              System.Exception _Exception = null;
              ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                      if ((this.updCashEquApprlCompleted != null)) {
                        this.updCashEquApprlCompleted(this, new UpdCashEquApprlCompletedEventArgs (new object[] {
                          mResult
                        }, _Exception, false, userState));
                      }
              }));
            }
            else {
              DayToDayServiceClient mObject = Logics.ServiceFactory.CreateDayToDayClient();
              string mResult = mObject.UpdCashEquApprl (CashEqulFile, OptionName);
            System.Exception _Exception = null;
            ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                    if ((this.updCashEquApprlCompleted != null)) {
                      this.updCashEquApprlCompleted(this, new UpdCashEquApprlCompletedEventArgs (new object[] {
                        mResult
                      }, _Exception, false, userState));
                    }
            }));
              }
            }
            catch (System.Exception mException) {
              System.Exception _Exception = mException;
          System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                  if ((this.updCashEquApprlCompleted != null)) {
                    this.updCashEquApprlCompleted(this, new UpdCashEquApprlCompletedEventArgs(((object[])(null)), _Exception, false, userState));
                  }
          }));
            }
          };
          ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(mAsynInvoke);
        return;
      }
      base.Channel.UpdCashEquApprlAsync (CashEqulFile, OptionName, userState);
    }
  }
}
