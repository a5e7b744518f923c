/*
 * Runs each bonus allocation, liquid bees, ISIN check, master detail, bank account, image and
 * cash-equivalent request on a thread-pool task and reports the outcome through an event. When
 * TwoTier is true, a business-logic object built with CurrentUserObj does the work in process.
 * Otherwise a new client from ServiceFactory.CreateDayToDayClient makes the matching synchronous
 * service call. Either way, the result or the caught exception is posted to the WPF application
 * dispatcher and passed to the method's Completed event along with the caller's userState. Every
 * method returns at once, so callers get results only through those events.
 */
namespace FenraTo.DayToDayProxy {
  public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {
    /// <summary>
    /// Starts the export bonus allocation and returns before any work runs. The result arrives as
    /// the single element of the getExportBonusallocCompleted result array. All twenty-eight
    /// arguments go unchanged and in the same order to whichever path runs. userState is only
    /// echoed back to the event.
    /// </summary>
    public void getExportBonusallocAsync (string tcXmlfile, string tcExchcode, string tcBooktypecode, int tnSettlement, System.DateTime tdUpdate, string tcScripcode, string tcTranBooktypecode, System.DateTime tdTransactiondate, System.DateTime tdDematdate, string tcNewScripcode, string tcNewScripname, string tcNewIsincode, string strOption, double tnBonusRate, bool tblAllocatebyqty, bool tlPOAstock, bool tlOnlyPOA, string tcPOABooktypecode, System.DateTime tdEntrydate, int tnStartratio, int tnEndratio, int tnAvoidfraction, int tnOpenSettlement, System.DateTime tdPOADate, int tnFundedstock, string tcFundedstockExch, string tcFundedstockBooktype, int tnFundedstockVallan, object userState = null) {
      {
        // The delegate captures the parameters and runs later on a pool thread, through the
        // StartNew call at the end. None of its body runs on the caller's thread.
        System.Action mAsynInvoke = delegate() {
          try {
            // TwoTier is read when the task runs, not when the method is called, so a change in
            // between decides which path is taken.
            if (TwoTier) {
              // A new business object is built for every call from whatever CurrentUserObj holds
              // when the task runs.
              BLL.bllBonusallocation mObjBll = new BLL.bllBonusallocation (CurrentUserObj);
              // The in-process work goes to genBonusallocatesaved, while the service path calls
              // getExportBonusalloc. Both receive the same argument list.
              System.Object mResult = mObjBll.genBonusallocatesaved (tcXmlfile, tcExchcode, tcBooktypecode, tnSettlement, tdUpdate, 
                  tcScripcode, tcTranBooktypecode, tdTransactiondate, tdDematdate, tcNewScripcode, 
                  tcNewScripname, tcNewIsincode, strOption, tnBonusRate, tblAllocatebyqty, tlPOAstock, 
                  tlOnlyPOA, tcPOABooktypecode, tdEntrydate, tnStartratio, tnEndratio, tnAvoidfraction, 
                  tnOpenSettlement, tdPOADate, tnFundedstock, tcFundedstockExch, tcFundedstockBooktype, 
                  tnFundedstockVallan);
              // A null error tells handlers the call succeeded. The cancelled flag passed next is
              // always false, because no path here can cancel.
              System.Exception _Exception = null;
              ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                      // The handler check runs on the dispatcher thread when the posted action
                      // executes. A handler added after the call but before that moment still
                      // receives the result. With no handler, the result is dropped.
                      if ((this.getExportBonusallocCompleted != null)) {
                        this.getExportBonusallocCompleted(this, new getExportBonusallocCompletedEventArgs (new object[] {
                          mResult
                        }, _Exception, false, userState));
                      }
              }));
            }
            else {
              // A new client is made for every call on this path and used synchronously, so the
              // pool thread blocks until the service replies.
              DayToDayServiceClient mObject = ServiceFactory.CreateDayToDayClient();
              // The service method takes the same twenty-eight arguments in the same order as the
              // in-process one, so an edit to one call must be matched in the other.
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
              // This catch receives any exception from building the business object or client,
              // from the call itself, or from posting to the dispatcher. Exceptions thrown later
              // by event handlers run on the dispatcher and are not caught here.
              System.Exception _Exception = mException;
          // BeginInvoke posts rather than waits, so the pool thread finishes without waiting for
          // handlers. The handler then runs on the UI thread and may touch controls.
          System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                  if ((this.getExportBonusallocCompleted != null)) {
                    // On failure the result array is null, so handlers should check the error
                    // before using any result, since no result values exist in this case.
                    this.getExportBonusallocCompleted(this, new getExportBonusallocCompletedEventArgs(((object[])(null)), _Exception, false, userState));
                  }
          }));
            }
          };
          // The task is neither kept nor returned, so callers cannot wait on it and learn of
          // completion only through the event.
          System.Threading.Tasks.Task.Factory.StartNew(mAsynInvoke);
      }
    }
    
    /// <summary>
    /// Gathers bonus allocation details for the given lists and criteria, and returns the
    /// clsZipFile result as the single element of the getdetforBonusallocCompleted result array.
    /// Both lists are read on the pool thread after this method returns, so the caller should leave
    /// them unchanged until the event fires.
    /// </summary>
    public void getdetforBonusallocAsync (System.Collections.Generic.List<Model.BonusallocationSC> mList, string tcExchange, string tcBooktypecode, int tnSettlement, string tcscripcode, int tnStartratio, int tnEndration, System.DateTime tdUptodt, int tnAvoidfraction, string strOption, bool tlAllocatebyqty, bool tlPoastock, int tnPoolaccount, System.DateTime tdStartdate, System.DateTime tdEnddate, System.Collections.Generic.List<Model.ScripDataSC> mScriplist, bool tbOnlyPOA, int tnAngleselection, bool tlOnlyPool, object userState = null) {
      {
        System.Action mAsynInvoke = delegate() {
          try {
            if (TwoTier) {
              BLL.bllBonusallocation mObjBll = new BLL.bllBonusallocation (CurrentUserObj);
              // The in-process call is getBonusallcdet and the service call is
              // getdetforBonusalloc. All nineteen arguments go to each in the same order.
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
              DayToDayServiceClient mObject = ServiceFactory.CreateDayToDayClient();
              // Like the in-process branch, this branch declares its own mResult and _Exception,
              // and the posted lambda captures those locals.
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
          System.Threading.Tasks.Task.Factory.StartNew(mAsynInvoke);
      }
    }
    
    /// <summary>
    /// Fetches liquid bees data for one exchange, book type, settlement and scrip, up to tdUptodt.
    /// Both paths call a method named getLiquidbees, and the clsZipFile result comes back as
    /// element 0 of the getLiquidbeesCompleted results.
    /// </summary>
    public void getLiquidbeesAsync (string tcXmlfilename, string tcExchange, string tcBooktypecode, int tnSettlement, string tcScripcode, System.DateTime tdUptodt, object userState = null) {
      {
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
              DayToDayServiceClient mObject = ServiceFactory.CreateDayToDayClient();
              // The service call takes the same six arguments as the in-process getLiquidbees, in
              // the same order.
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
          System.Threading.Tasks.Task.Factory.StartNew(mAsynInvoke);
      }
    }
    
    /// <summary>
    /// Saves liquid bees data. Unlike most methods here, userState has no default and must be
    /// passed. Completion is raised through saveliquidbeesallocCompleted, not through an event
    /// named after this method.
    /// </summary>
    public void saveLiquidbeesAsync (string tcXmlfile, string tcExchcode, string tcBooktypecode, int tnSettlement, System.DateTime tdUpdate, string tcScripcode, string tcTranBooktypecode, object userState) {
      {
        System.Action mAsynInvoke = delegate() {
          try {
            if (TwoTier) {
              BLL.bllBonusallocation mObjBll = new BLL.bllBonusallocation (CurrentUserObj);
              // The in-process call is saveLiquidbees and the service call is saveliquidbeesalloc,
              // each with the same seven arguments. The result is kept as an untyped object.
              System.Object mResult = mObjBll.saveLiquidbees (tcXmlfile, tcExchcode, tcBooktypecode, tnSettlement, tdUpdate, 
                  tcScripcode, tcTranBooktypecode);
              System.Exception _Exception = null;
              ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                      if ((this.saveliquidbeesallocCompleted != null)) {
                        this.saveliquidbeesallocCompleted(this, new saveliquidbeesallocCompletedEventArgs (new object[] {
                          mResult
                        }, _Exception, false, userState));
                      }
              }));
            }
            else {
              DayToDayServiceClient mObject = ServiceFactory.CreateDayToDayClient();
              System.Object mResult = mObject.saveliquidbeesalloc (tcXmlfile, tcExchcode, tcBooktypecode, tnSettlement, tdUpdate, 
                  tcScripcode, tcTranBooktypecode);
            System.Exception _Exception = null;
            ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                    if ((this.saveliquidbeesallocCompleted != null)) {
                      this.saveliquidbeesallocCompleted(this, new saveliquidbeesallocCompletedEventArgs (new object[] {
                        mResult
                      }, _Exception, false, userState));
                    }
            }));
              }
            }
            catch (System.Exception mException) {
              System.Exception _Exception = mException;
          System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                  if ((this.saveliquidbeesallocCompleted != null)) {
                    this.saveliquidbeesallocCompleted(this, new saveliquidbeesallocCompletedEventArgs(((object[])(null)), _Exception, false, userState));
                  }
          }));
            }
          };
          System.Threading.Tasks.Task.Factory.StartNew(mAsynInvoke);
      }
    }
    
    /// <summary>
    /// Runs an ISIN check for the given ISIN, client code and scrip code. The result reaches
    /// checkisinCompleted as an untyped object, so handlers must cast it to the type the business
    /// layer or service actually returned.
    /// </summary>
    public void checkisinAsync (string tcisincode, string tcClientcode, string tcScripcode, object userState = null) {
      {
        System.Action mAsynInvoke = delegate() {
          try {
            if (TwoTier) {
              BLL.bllBonusallocation mObjBll = new BLL.bllBonusallocation (CurrentUserObj);
              // The in-process method is checkisincode and the service method is checkisin. The
              // argument order is the same for both.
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
              DayToDayServiceClient mObject = ServiceFactory.CreateDayToDayClient();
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
          System.Threading.Tasks.Task.Factory.StartNew(mAsynInvoke);
      }
    }
    
    /// <summary>
    /// Loads master details for bonus allocation and takes no inputs. userState is required here.
    /// Completion is raised through getMasterdetforBonusallocCompleted, whose name starts in lower
    /// case, unlike this method's.
    /// </summary>
    public void GetMasterdetforBonusallocAsync (object userState) {
      {
        System.Action mAsynInvoke = delegate() {
          try {
            if (TwoTier) {
              BLL.bllBonusallocation mObjBll = new BLL.bllBonusallocation (CurrentUserObj);
              // In process this calls GetMasterdetforBonus, and on the service it calls
              // getMasterdetforBonusalloc. Both yield a clsZipFile that becomes element 0 of the
              // event's results.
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
              DayToDayServiceClient mObject = ServiceFactory.CreateDayToDayClient();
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
          System.Threading.Tasks.Task.Factory.StartNew(mAsynInvoke);
      }
    }
    
    /// <summary>
    /// Looks up bank account data for a client code through the receipt request business object, or
    /// through the service. Besides the clsZipFile, three out strings come back.
    /// </summary>
    public void GetBankAccountAsync (string ClientCode, object userState = null) {
      {
        System.Action mAsynInvoke = delegate() {
          try {
            if (TwoTier) {
              BLL.bllReceiptRequest mObjBll = new BLL.bllReceiptRequest (CurrentUserObj);
              string ClientName;
              string PanNo;
              string Branchcode;
              // The business method takes the client code first and the three out values after it.
              Model.clsZipFile mResult = mObjBll.GetBankAccount (ClientCode, out ClientName, out PanNo, out Branchcode);
              System.Exception _Exception = null;
              ((System.Windows.Application.Current.Dispatcher)).BeginInvoke(new System.Action(() => {
                      if ((this.GetBankAccountCompleted != null)) {
                        // The result array has a fixed order: the clsZipFile at index 0, then
                        // ClientName, PanNo and Branchcode at indexes 1 to 3. Handlers that read
                        // by index depend on this order, and the service branch builds the same
                        // order.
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
              DayToDayServiceClient mObject = ServiceFactory.CreateDayToDayClient();
              string ClientName;
              string PanNo;
              string Branchcode;
              // The service method puts the three out values first and the client code last, the
              // reverse of the in-process call, so the two signatures must not be mixed up when
              // editing.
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
                    // On failure the array is null, so none of the four values reach the handler.
                    this.GetBankAccountCompleted(this, new GetBankAccountCompletedEventArgs(((object[])(null)), _Exception, false, userState));
                  }
          }));
            }
          };
          System.Threading.Tasks.Task.Factory.StartNew(mAsynInvoke);
      }
    }
    
    /// <summary>
    /// Fetches an image for a client code and an integer token, through the receipt request
    /// business object or the service. Both paths take the same two arguments, and the clsZipFile
    /// result is element 0 of the getImageCompleted results.
    /// </summary>
    public void getImageAsync (string ClientCode, int token, object userState = null) {
      {
        System.Action mAsynInvoke = delegate() {
          try {
            if (TwoTier) {
              BLL.bllReceiptRequest mObjBll = new BLL.bllReceiptRequest (CurrentUserObj);
              // The receipt request business object is created fresh from CurrentUserObj, the same
              // way as in GetBankAccountAsync.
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
              DayToDayServiceClient mObject = ServiceFactory.CreateDayToDayClient();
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
          System.Threading.Tasks.Task.Factory.StartNew(mAsynInvoke);
      }
    }
    
    /// <summary>
    /// Loads cash equivalent details with no inputs, using the cash equivalents business object in
    /// process. Both paths call getColCashEquilanDetails, and the result is element 0 of the
    /// getColCashEquilanDetailsCompleted results.
    /// </summary>
    public void getColCashEquilanDetailsAsync (object userState = null) {
      {
        System.Action mAsynInvoke = delegate() {
          try {
            if (TwoTier) {
              BLL.bllCashEquivalents mObjBll = new BLL.bllCashEquivalents (CurrentUserObj);
              // Only this method uses bllCashEquivalents. The others use the bonus allocation or
              // receipt request business objects.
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
              DayToDayServiceClient mObject = ServiceFactory.CreateDayToDayClient();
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
          // As with the other methods, this starts the task on the thread pool and returns
          // immediately. Several requests can therefore be in flight at once, and their events are
          // raised in whatever order the tasks finish.
          System.Threading.Tasks.Task.Factory.StartNew(mAsynInvoke);
      }
    }
  }
}
