/*
 * Gives the partial AddonServiceClient event-based asynchronous wrappers for template, offset,
 * SMS, write-off and client-list operations. Each wrapper starts a task that checks the instance's
 * TwoTier flag. When it is set, the wrapper calls a BLL class directly with CurrentUserObj.
 * Otherwise it calls the matching synchronous operation on the client returned by
 * ServiceFactory.CreateAddonServiceClient. Any exception is caught and kept rather than thrown,
 * and the outcome is queued to the application dispatcher, which raises the matching Completed
 * event with a positional results array, the kept exception and the caller's userState. Some
 * wrappers also rewrite the shared RoleButton and RoleButtonArrey fields of this instance.
 */
namespace FenraTo.AddonProxy {
    using System;
    using System.Collections.Generic;
    using Model;
    using System.ServiceModel;
    using System.ServiceModel.Description;
    using System.ServiceModel.Dispatcher;
    using System.ServiceModel.Channels;
    public partial class AddonServiceClient : System.ServiceModel.ClientBase<AddonService>, AddonService {
        /// <summary>
        /// Returns as soon as the task is queued. The zip payload arrives later through
        /// DownloadFileCompleted, and it is null if the call failed. userState is handed back
        /// untouched, so a caller that issues several downloads can tell the completions apart.
        /// </summary>
        public void DownloadFileAsync(string FileName, object userState = null) {
            // OBJ refers to the same instance as this. The lambdas read TwoTier through OBJ and
            // everything else through this, and both routes reach the same object.
            AddonServiceClient OBJ = this;
            // Task.Factory.StartNew uses the current task scheduler, which is normally the thread
            // pool, so the try block should not touch UI objects. Only the dispatcher callback
            // further down is meant for the UI thread.
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                Model.clsZipFile _result = null;
                System.Exception _Exception = null;
                try {
                    // TwoTier chooses the path. When true, the business-layer class runs in this
                    // process with CurrentUserObj; when false, the request goes through a service
                    // client. Both branches must yield the same type, because the completion code
                    // does not know which branch ran.
                    if (OBJ.TwoTier) {
                        _result = new BLL.bllLDClassLibrary(this.CurrentUserObj).DownloadFileBll(FileName);
                    }
                    else {
                        // The synchronous call is made on the client that ServiceFactory returns,
                        // not on this instance. This instance only holds TwoTier and
                        // CurrentUserObj and raises the event.
                        AddonServiceClient client = ServiceFactory.CreateAddonServiceClient();
                        _result = client.DownloadFile(FileName);
                    }
                }
                catch (Exception ex) {
                    // The exception is stored, not rethrown, and _result stays null. Without this
                    // catch, a failure would end the task before the dispatcher step, and no
                    // Completed event would be raised at all.
                    _Exception = ex;
                }
                // BeginInvoke queues the callback and returns, so the task ends without waiting
                // for handlers. Because the callback is queued, a caller on the UI thread that
                // subscribes just after calling this method still receives it.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate() {
                    // With no subscriber, the result and any caught exception are dropped without
                    // notice. The subscriber check happens when the queued callback runs, not when
                    // the request was started.
                    if ((this.DownloadFileCompleted != null)) {
                        // The results array has one element, the payload, and the event-args type
                        // reads values by position, so the order and count must match it. The
                        // remaining arguments are the error (null on success), false for
                        // cancelled, and the caller's userState.
                        this.DownloadFileCompleted(this, new DownloadFileCompletedEventArgs(new object[] {
                                                        _result}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Sends vRecordnumber, AllRecords and tcCalledFor to the template master query. Besides
        /// the zip payload, the call yields the vCount integer and a list of role button strings,
        /// and all three are delivered as positional results.
        /// </summary>
        public void GetCTCLTemplateMasterRecordsAsync(System.Nullable<int> vRecordnumber, bool AllRecords, string tcCalledFor, object userState = null) {
            AddonServiceClient OBJ = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                Model.clsZipFile _result = null;
                int vCount = 0;
                System.Exception _Exception = null;
                try {
                    if (OBJ.TwoTier) {
                        // The two-tier call fills vCount and the instance field RoleButtonArrey by
                        // reference, so that field is overwritten as a side effect of this
                        // request.
                        _result = new BLL.bllCTCLTemplateMaster(this.CurrentUserObj).getCTCLTemplateMasterView(vRecordnumber, AllRecords, tcCalledFor, ref vCount, ref this.RoleButtonArrey);
                        // The array is copied into a new list, so RoleButton ends up as a
                        // List<string> just as on the service path. If RoleButtonArrey is null,
                        // this constructor throws ArgumentNullException, which the catch turns
                        // into the event's error.
                        this.RoleButton = new List<string>(RoleButtonArrey);
                    }
                    else {
                        AddonServiceClient client = ServiceFactory.CreateAddonServiceClient();
                        // The service path writes this.RoleButton directly as an out argument and
                        // leaves RoleButtonArrey untouched, so the array keeps whatever an earlier
                        // two-tier call stored.
                        _result = client.GetCTCLTemplateMasterRecords(out vCount, out this.RoleButton, vRecordnumber, AllRecords, tcCalledFor);
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate() {
                    if ((this.GetCTCLTemplateMasterRecordsCompleted != null)) {
                        // Results are ordered payload, vCount, RoleButton. RoleButton here is the
                        // instance field as it stands when this callback runs. vCount starts at 0
                        // and keeps any value assigned before an exception.
                        this.GetCTCLTemplateMasterRecordsCompleted(this, new GetCTCLTemplateMasterRecordsCompletedEventArgs(new object[] {
                                                        _result,vCount,RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Unlike most wrappers here, userState has no default, so callers must always pass it.
        /// TwoTier and CurrentUserObj are read through an implicit this rather than through an OBJ
        /// alias.
        /// </summary>
        public void getCTCLTemplateMasterGridAsync(System.Nullable<int> InstTempID,string InstTempCode, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // This local shadows the RoleButton field, so this method does not change the
                // shared field. Both branches assign the local through out, and it stays null if
                // the call throws before assigning it.
                System.Collections.Generic.List<string> RoleButton = default(System.Collections.Generic.List<string>);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    if (TwoTier)
                        mResult = new BLL.bllCTCLTemplateMaster(CurrentUserObj).GetCTCLTemplateMasterGrid(out RoleButton, InstTempID, InstTempCode);
                    else
                        mResult = ServiceFactory.CreateAddonServiceClient().GetCTCLTemplateMasterGrid(out RoleButton, InstTempID, InstTempCode);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.GetCTCLTemplateMasterGridCompleted != null) {
                        // Results are the grid payload first and then the local RoleButton list.
                        // mResult is null whenever an exception was caught.
                        this.GetCTCLTemplateMasterGridCompleted(this, new GetCTCLTemplateMasterGridCompletedEventArgs(new object[] {
                                mResult, RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Takes nothing but userState, which must be passed. The single result goes to
        /// getCTCLTemplateInstrumentDetailCompleted, whose name ends in Detail rather than
        /// Detailed, as does the service operation.
        /// </summary>
        public void getCTCLTemplateInstrumentDetailedAsync(object userState) {
            AddonServiceClient OBJ = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                Model.clsZipFile _result = null;
                System.Exception _Exception = null;
                try {
                    if (OBJ.TwoTier) {
                        _result = new BLL.bllCTCLTemplateMaster(this.CurrentUserObj).getCTCLTemplateInstrumentDet();
                    }
                    else {
                        AddonServiceClient client = ServiceFactory.CreateAddonServiceClient();
                        _result = client.getCTCLTemplateInstrumentDetail();
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate() {
                    if ((this.getCTCLTemplateInstrumentDetailCompleted != null)) {
                        this.getCTCLTemplateInstrumentDetailCompleted(this, new getCTCLTemplateInstrumentDetailCompletedEventArgs(new object[] {
                                                        _result}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Sends the master grid string, the master data string and UserAction to the save routine.
        /// The returned string is passed on as-is as the single result, and it is null on failure;
        /// interpreting it is left to the event handler.
        /// </summary>
        public void getCTCLTemplateMasterSaveAsync(string vMasterGrid, string vMasterData, string UserAction, object userState = null) {
            AddonServiceClient OBJ = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                string _result = null;
                System.Exception _Exception = null;
                try {
                    if (OBJ.TwoTier) {
                        _result = new BLL.bllCTCLTemplateMaster(this.CurrentUserObj).getCTCLTempMasterSaveData(vMasterGrid, vMasterData, UserAction);
                    }
                    else {
                        AddonServiceClient client = ServiceFactory.CreateAddonServiceClient();
                        _result = client.getCTCLTemplateMasterSave(vMasterGrid, vMasterData, UserAction);
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate() {
                    if ((this.getCTCLTemplateMasterSaveCompleted != null)) {
                        this.getCTCLTemplateMasterSaveCompleted(this, new getCTCLTemplateMasterSaveCompletedEventArgs(new object[] {
                                                        _result}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Both paths receive all ten filter values unchanged and in the same order.
        /// StrikePriceFrom and StrikePriceTo are plain ints, so a caller cannot express either
        /// bound as null.
        /// </summary>
        public void LoadEquateDataAsync(string Segment,string Code,  string Symbol, string Series, string InstrumntName, string ExpiryDate, string OptionType, int StrikePriceFrom, int StrikePriceTo, bool DateChange, object userState = null) {
            AddonServiceClient OBJ = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                Model.clsZipFile _result = null;
                System.Exception _Exception = null;
                try {
                    if (OBJ.TwoTier) {
                        _result = new BLL.bllCTCLTemplateMaster(this.CurrentUserObj).LoadEquateData(Segment,Code, Symbol, Series, InstrumntName, ExpiryDate, OptionType, StrikePriceFrom, StrikePriceTo, DateChange);
                    }
                    else {
                        AddonServiceClient client = ServiceFactory.CreateAddonServiceClient();
                        _result = client.LoadEquateData(Segment, Code, Symbol, Series, InstrumntName, ExpiryDate, OptionType, StrikePriceFrom, StrikePriceTo, DateChange);
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate() {
                    if ((this.LoadEquateDataCompleted != null)) {
                        this.LoadEquateDataCompleted(this, new LoadEquateDataCompletedEventArgs(new object[] {
                                                        _result}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Segmnet is passed unchanged to LoadExpiryDate on both paths. The payload reaches
        /// LoadExpiryDateCompleted as its only result.
        /// </summary>
        public void LoadExpiryDateAsync(string Segmnet, object userState = null) {
            AddonServiceClient OBJ = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                Model.clsZipFile _result = null;
                System.Exception _Exception = null;
                try {
                    if (OBJ.TwoTier) {
                        _result = new BLL.bllCTCLTemplateMaster(this.CurrentUserObj).LoadExpiryDate(Segmnet);
                    }
                    else {
                        AddonServiceClient client = ServiceFactory.CreateAddonServiceClient();
                        _result = client.LoadExpiryDate(Segmnet);
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate() {
                    if ((this.LoadExpiryDateCompleted != null)) {
                        this.LoadExpiryDateCompleted(this, new LoadExpiryDateCompletedEventArgs(new object[] {
                                                        _result}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Requests the fillBuySell payload from bllCTCLTemplateMaster or from the service. Only
        /// userState is carried through to fillBuySellCompleted.
        /// </summary>
        public void fillBuySellAsync(object userState = null) {
            AddonServiceClient OBJ = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                Model.clsZipFile _result = null;
                System.Exception _Exception = null;
                try {
                    if (OBJ.TwoTier) {
                        _result = new BLL.bllCTCLTemplateMaster(this.CurrentUserObj).fillBuySell();
                    }
                    else {
                        AddonServiceClient client = ServiceFactory.CreateAddonServiceClient();
                        _result = client.fillBuySell();
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate() {
                    if ((this.fillBuySellCompleted != null)) {
                        this.fillBuySellCompleted(this, new fillBuySellCompletedEventArgs(new object[] {
                                                        _result}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Sends a single InstruTempDetailsParams object to the update routine. Its string reply is
        /// the only result, and it is null if an exception was caught.
        /// </summary>
        public void UpdateInstruTempDetailsAsync(Model.InstruTempDetailsParams objInstruTempDetParams, object userState = null) {
            AddonServiceClient OBJ = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                string _result = null;
                System.Exception _Exception = null;
                try {
                    if (OBJ.TwoTier) {
                        _result = new BLL.bllCTCLTemplateMaster(this.CurrentUserObj).UpdateInstruTempDetails(objInstruTempDetParams);
                    }
                    else {
                        AddonServiceClient client = ServiceFactory.CreateAddonServiceClient();
                        _result = client.UpdateInstruTempDetails(objInstruTempDetParams);
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate() {
                    if ((this.UpdateInstruTempDetailsCompleted != null)) {
                        this.UpdateInstruTempDetailsCompleted(this, new UpdateInstruTempDetailsCompletedEventArgs(new object[] {
                                                        _result}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Passes the order preference, the two exchange codes and the offset account, in that
        /// order, to GetDataValidtion on BLLGlobaloffset or to GetDataValidation on the service.
        /// </summary>
        public void GetDataValidationAsync(int lnOrderPreference, string lcFirstExchange, string lcSecondExchange, string lcOffsetAc, object userState = null) {
            AddonServiceClient OBJ = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                Model.clsZipFile _result = null;
                System.Exception _Exception = null;
                try {
                    if (OBJ.TwoTier) {
                        _result = new BLL.BLLGlobaloffset(this.CurrentUserObj).GetDataValidtion(lnOrderPreference,lcFirstExchange, lcSecondExchange, lcOffsetAc);
                    }
                    else {
                        AddonServiceClient client = ServiceFactory.CreateAddonServiceClient();
                        _result = client.GetDataValidation(lnOrderPreference,lcFirstExchange, lcSecondExchange, lcOffsetAc);
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate() {
                    if ((this.GetDataValidationCompleted != null)) {
                        this.GetDataValidationCompleted(this, new GetDataValidationCompletedEventArgs(new object[] {
                                                        _result}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Follows the same shape as GetCTCLTemplateMasterRecordsAsync but uses BLLGlobaloffset. A
        /// payload, vCount and the role button list come back as three results, and the shared
        /// RoleButtonArrey and RoleButton fields are rewritten.
        /// </summary>
        public void GetGlobalOffsetMasterAsync(System.Nullable<int> vRecordnumber, bool AllRecords, object userState = null) {
            AddonServiceClient OBJ = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                Model.clsZipFile _result = null;
                int vCount = 0;
                System.Exception _Exception = null;
                try {
                    if (OBJ.TwoTier) {
                        // Passing ref this.RoleButtonArrey lets the BLL replace the instance
                        // array. The next line copies that array into RoleButton, so both paths
                        // leave the list in the same field.
                        _result = new BLL.BLLGlobaloffset(this.CurrentUserObj).GetGlobaloffset(vRecordnumber, AllRecords, ref vCount, ref this.RoleButtonArrey);
                        this.RoleButton = new List<string>(RoleButtonArrey);
                    }
                    else {
                        AddonServiceClient client = ServiceFactory.CreateAddonServiceClient();
                        _result = client.GetGlobalOffsetMaster(out vCount, out this.RoleButton, vRecordnumber, AllRecords);
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate() {
                    if ((this.GetGlobalOffsetMasterCompleted != null)) {
                        this.GetGlobalOffsetMasterCompleted(this, new GetGlobalOffsetMasterCompletedEventArgs(new object[] {
                                                        _result,vCount,RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Passes the offset master parameter object together with the useraction string to the
        /// update routine. The returned string is the single result of
        /// UpdateGlobalOffsetMasterCompleted.
        /// </summary>
        public void UpdateGlobalOffsetMasterAsync(Model.GlobalOffsetMasterParam vGlobalOffsetMaster, string useraction, object userState = null) {
            AddonServiceClient OBJ = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                string _result = null;
                System.Exception _Exception = null;
                try {
                    if (OBJ.TwoTier) {
                        _result = new BLL.BLLGlobaloffset(this.CurrentUserObj).UpdateGlobaloffsetMaster(vGlobalOffsetMaster, useraction);
                    }
                    else {
                        AddonServiceClient client = ServiceFactory.CreateAddonServiceClient();
                        _result = client.UpdateGlobalOffsetMaster(vGlobalOffsetMaster, useraction);
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate() {
                    if ((this.UpdateGlobalOffsetMasterCompleted != null)) {
                        this.UpdateGlobalOffsetMasterCompleted(this, new UpdateGlobalOffsetMasterCompletedEventArgs(new object[] {
                                                        _result}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// searchCriteria is handed through unchanged on both paths, and the resulting payload is
        /// the only result.
        /// </summary>
        public void getGlobalOffsetAccCriteriaAsync(string searchCriteria, object userState = null) {
            AddonServiceClient OBJ = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                Model.clsZipFile _result = null;
                System.Exception _Exception = null;
                try {
                    if (OBJ.TwoTier) {
                        _result = new BLL.BLLGlobaloffset(this.CurrentUserObj).GetGlobalOffsetAccCriteria(searchCriteria);
                    }
                    else {
                        AddonServiceClient client = ServiceFactory.CreateAddonServiceClient();
                        _result = client.getGlobalOffsetAccCriteria(searchCriteria);
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate() {
                    if ((this.getGlobalOffsetAccCriteriaCompleted != null)) {
                        this.getGlobalOffsetAccCriteriaCompleted(this, new getGlobalOffsetAccCriteriaCompletedEventArgs(new object[] {
                                                        _result}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// lcOffsetac and lcSubString are passed to getOffSetAccDetails in that order on both
        /// paths.
        /// </summary>
        public void getOffSetAccDetailsAsync(string lcOffsetac,string lcSubString, object userState = null) {
            AddonServiceClient OBJ = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                Model.clsZipFile _result = null;
                System.Exception _Exception = null;
                try {
                    if (OBJ.TwoTier) {
                        _result = new BLL.BLLGlobaloffset(this.CurrentUserObj).getOffSetAccDetails(lcOffsetac, lcSubString);
                    }
                    else {
                        AddonServiceClient client = ServiceFactory.CreateAddonServiceClient();
                        _result = client.getOffSetAccDetails(lcOffsetac, lcSubString);
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate() {
                    if ((this.getOffSetAccDetailsCompleted != null)) {
                        this.getOffSetAccDetailsCompleted(this, new getOffSetAccDetailsCompletedEventArgs(new object[] {
                                                        _result}, _Exception, false, userState));
                    }
                }));
            });
        }


        /// <summary>
        /// This overload takes no inputs, uses BLLGlobaloffset.getOffsetDrCr and raises
        /// GetOffSetDrCrDetailsCompleted. Because userState is optional here, a call with one
        /// string argument binds to this overload and treats the string as userState. The
        /// OptionName overload below needs two arguments.
        /// </summary>
        public void GetOffSetDrCrDetailsAsync(object userState = null) {
            AddonServiceClient OBJ = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                Model.clsZipFile _result = null;
                System.Exception _Exception = null;
                try {
                    if (OBJ.TwoTier) {
                        _result = new BLL.BLLGlobaloffset(this.CurrentUserObj).getOffsetDrCr();
                    }
                    else {
                        AddonServiceClient client = ServiceFactory.CreateAddonServiceClient();
                        _result = client.GetOffSetDrCrDetails();
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate() {
                    if ((this.GetOffSetDrCrDetailsCompleted != null)) {
                        this.GetOffSetDrCrDetailsCompleted(this, new GetOffSetDrCrDetailsCompletedEventArgs(new object[] {
                                                        _result}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Sends ReportCode and FileName. Besides the string reply, the call yields an UpdateList
        /// of SMSSEND records and an error-list string, delivered as three results in that order.
        /// </summary>
        public void SendSMSAsync(int ReportCode, string FileName, object userState = null) {
            AddonServiceClient OBJ = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                string _result = null;
                // Errorlist starts as an empty string and UpdateList starts as null. If a failure
                // happens before either is set, the handler receives those starting values.
                string Errorlist = String.Empty;
                List<Model.SMSSEND> UpdateList = null;
                System.Exception _Exception = null;
                try {
                    if (OBJ.TwoTier) {
                        // The two-tier call passes both lists by ref, followed by a trailing null
                        // argument. The service call returns them as out parameters placed in
                        // front of the inputs.
                        _result = new BLL.bllSMS(this.CurrentUserObj).bllSMSSENDZIP(ReportCode, FileName,ref UpdateList, ref Errorlist, null);
                    }
                    else {
                        AddonServiceClient client = ServiceFactory.CreateAddonServiceClient();
                        _result = client.SendSMS(out UpdateList, out Errorlist, ReportCode, FileName);
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate() {
                    if ((this.SendSMSCompleted != null)) {
                        this.SendSMSCompleted(this, new SendSMSCompletedEventArgs(new object[] {
                                _result,UpdateList,Errorlist}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Requests the getWritoffBal payload with no inputs, and bllWriteOffBal serves the
        /// two-tier path. userState alone is carried through to getWritoffBalCompleted.
        /// </summary>
        public void getWritoffBalAsync(object userState = null) {
            AddonServiceClient OBJ = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                Model.clsZipFile _result = null;
                System.Exception _Exception = null;
                try {
                    if (OBJ.TwoTier) {
                        _result = new BLL.bllWriteOffBal(this.CurrentUserObj).getWritoffBal();
                    }
                    else {
                        AddonServiceClient client = ServiceFactory.CreateAddonServiceClient();
                        _result = client.getWritoffBal();
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate() {
                    if ((this.getWritoffBalCompleted != null)) {
                        this.getWritoffBalCompleted(this, new getWritoffBalCompletedEventArgs(new object[] {
                                                        _result}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Runs the write-off procedure with its parameter object, a directory path, the
        /// nchkFilegen int and a file name. A second zip payload comes back alongside the main one.
        /// </summary>
        public void ExProcWriteOffAsync(Model.WriteOffExProcParam vGetWriteOffExProcExeParm, string icfiledirectoryPath, int nchkFilegen, string FileName, object userState = null) {
            AddonServiceClient OBJ = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                Model.clsZipFile _result = null;
                // OutputDatFile is filled by ref on the two-tier path and by out on the service
                // path. It stays null if the call throws before setting it.
                Model.clsZipFile OutputDatFile = null;
                System.Exception _Exception = null;
                try {
                    if (OBJ.TwoTier) {
                        _result = new BLL.bllWriteOffBal(this.CurrentUserObj).ExProcWriteOff(vGetWriteOffExProcExeParm, icfiledirectoryPath, nchkFilegen, FileName, ref OutputDatFile);
                    }
                    else {
                        AddonServiceClient client = ServiceFactory.CreateAddonServiceClient();
                        _result = client.ExProcWriteOff(out OutputDatFile, vGetWriteOffExProcExeParm, icfiledirectoryPath, nchkFilegen, FileName);
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate() {
                    if ((this.ExProcWriteOffCompleted != null)) {
                        // Results are the main payload first and OutputDatFile second, and the
                        // event-args type reads them in that order.
                        this.ExProcWriteOffCompleted(this, new ExProcWriteOffCompletedEventArgs(new object[] {
                                                        _result,OutputDatFile}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// The seven selection values reach getClientlisttable unchanged and in the same order on
        /// both paths. The two-tier side uses bllLDClassLibrary, the same class that
        /// DownloadFileAsync uses.
        /// </summary>
        public void getClientlisttableAsync(int tnAngleselection, int tnDatasessionid, string tcDbfalias, string tcOrdercriteria, string tcMainstring, string tcSubstring, string tcBackend, object userState = null) {
            AddonServiceClient OBJ = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                Model.clsZipFile _result = null;
                System.Exception _Exception = null;
                try {
                    if (OBJ.TwoTier) {
                        _result = new BLL.bllLDClassLibrary(this.CurrentUserObj).getClientlisttable(tnAngleselection, tnDatasessionid, tcDbfalias, tcOrdercriteria, tcMainstring, tcSubstring, tcBackend);
                    }
                    else {
                        AddonServiceClient client = ServiceFactory.CreateAddonServiceClient();
                        _result = client.getClientlisttable(tnAngleselection, tnDatasessionid, tcDbfalias, tcOrdercriteria, tcMainstring, tcSubstring, tcBackend);
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate() {
                    if ((this.getClientlisttableCompleted != null)) {
                        this.getClientlisttableCompleted(this, new getClientlisttableCompletedEventArgs(new object[] {
                                                        _result}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// This overload calls bllOffsetDrCr.getOffsetDrCrDetails or the service's GetOffSetDetails
        /// and raises GetOffSetDetailsCompleted, so handlers attached to
        /// GetOffSetDrCrDetailsCompleted do not see its result. userState has no default here, so
        /// both arguments are required.
        /// </summary>
        public void GetOffSetDrCrDetailsAsync(string OptionName, object userState) {
            AddonServiceClient OBJ = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate() {
                Model.clsZipFile _result = null;
                System.Exception _Exception = null;
                try {
                    if (OBJ.TwoTier) {
                        _result = new BLL.bllOffsetDrCr(this.CurrentUserObj).getOffsetDrCrDetails(OptionName);
                    }
                    else {
                        AddonServiceClient client = ServiceFactory.CreateAddonServiceClient();
                        _result = client.GetOffSetDetails(OptionName);
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(delegate() {
                    if ((this.GetOffSetDetailsCompleted != null)) {
                        this.GetOffSetDetailsCompleted(this, new GetOffSetDetailsCompletedEventArgs(new object[] {
                                                        _result}, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
