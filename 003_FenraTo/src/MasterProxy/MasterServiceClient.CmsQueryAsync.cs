/*
 * Runs master-data operations away from the caller's thread and reports each outcome back on the
 * WPF UI thread through the matching Completed event of MasterServiceClient. Each nested wrapper
 * holds the owning client plus the arguments of one call. Its Run method takes one of two paths.
 * When TwoTier is set, it calls an in-process business-layer object built from the client's
 * CurrentUserObj. Otherwise it creates a fresh service client through ServiceFactory and makes the
 * synchronous remote call. Any exception is caught and stored instead of thrown. The results, that
 * exception and the caller's userState are then packed into an event-args object inside a
 * Dispatcher.BeginInvoke action. Several wrappers also write the client's RoleButton and
 * RoleButtonArrey fields, so those fields are shared between the worker and the UI-thread handler.
 */
namespace FenraTo.MasterProxy {
    using System;
    
    
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
        
        private sealed partial class LDMain_MasterProxy_MasterServiceClient_GetExcelCmsBankCompletedWrapper {
            /// <summary>
            /// Owning client. Run reads its TwoTier flag and CurrentUserObj, writes its
            /// RoleButtonArrey and RoleButton fields, and raises its GetExcelCmsBankCompleted
            /// event.
            /// </summary>
            public MasterServiceClient aqrv;
            public string tcOptionType;
            /// <summary>
            /// Handed back unchanged as the last argument of the event args and not read anywhere
            /// else in this wrapper.
            /// </summary>
            public object userState;
            /// <summary>
            /// Nullable, so a null record number is forwarded as it is to either path; nothing here
            /// checks it or gives it a default.
            /// </summary>
            public System.Nullable<int> vRecordnumber;
            
            /// <summary>
            /// Blocks on the data call, then queues the completion on the UI dispatcher and returns
            /// without waiting for any handler to run.
            /// </summary>
            public void Run() {
                // Stays null unless the call throws; it becomes the error argument of the event
                // args, next to whatever mResult holds at that point.
                System.Exception _Exception = default(System.Exception);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                try {
                    // In-process branch. The business layer fills RoleButtonArrey by ref, and the
                    // array is then copied into the RoleButton list, so both branches leave the
                    // list field set for the handler.
                    if(aqrv.TwoTier) {
                        mResult = new BLL.bllCmsBank(aqrv.CurrentUserObj).GetCMSBankExcel(vRecordnumber, tcOptionType, ref aqrv.RoleButtonArrey);
                        // A three-element array becomes a three-element list in the same order. If
                        // the array is still null here, the List constructor throws
                        // ArgumentNullException, which the catch below turns into the reported
                        // error.
                        aqrv.RoleButton = new System.Collections.Generic.List<string>(aqrv.RoleButtonArrey);
                    }
                    else {
                        // A new client is created for this call, so the owning client's own
                        // channel is not used. The out argument writes the role list straight into
                        // the owning client's RoleButton field.
                        MasterServiceClient channelSelector = ServiceFactory.CreateMasterClient();
                        mResult = channelSelector.GetExcelCmsBank(out aqrv.RoleButton, vRecordnumber, tcOptionType);
                    }
                }
                catch (Exception ex) {
                    // Catching here keeps the failure off the worker thread. It still reaches the
                    // UI through the event's error argument, with mResult left at null.
                    _Exception = ex;
                }
                // BeginInvoke runs the lambda later on the UI thread, where handlers may touch WPF
                // controls. The lambda reads aqrv.RoleButton when it runs, not when Run reached
                // this line.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    // With no subscribers, the outcome, including any exception, is dropped
                    // without a trace.
                    if ((aqrv.GetExcelCmsBankCompleted != null)) {
                        // Results are packed by position: mResult at index 0 and the role list at
                        // index 1. Reordering the array changes what a handler finds at each
                        // index. The false argument marks the operation as not cancelled.
                        aqrv.GetExcelCmsBankCompleted( aqrv, new GetExcelCmsBankCompletedEventArgs(new object[] {
                                mResult, aqrv.RoleButton}, _Exception, false, userState));
                    }
                }));
            }
        }
        
        /// <summary>
        /// Holds the arguments for a CMS bank read that returns both a zip descriptor and a record
        /// count.
        /// </summary>
        private sealed class LDMain_MasterProxy_MasterServiceClient_CMSBankCompletedWrapper {
            
            public FenraTo.MasterProxy.MasterServiceClient @__this;

            public System.Nullable<int> vRecordnumber;

            /// <summary>
            /// Forwarded unchanged to both paths together with vRecordnumber; this wrapper gives it
            /// no meaning of its own.
            /// </summary>
            public bool AllRecords;

            public string tcOptionName;

            public object userState;
            
            public void Run() {
                System.Exception _Exception = default(System.Exception);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                // Starts at 0. The in-process branch fills it through ref, the remote branch
                // through out. After a failure the handler sees 0, unless the callee assigned it
                // before throwing.
                int vCount = 0;
                try {
                    if(@__this.TwoTier) {
                        // The parameter order differs between the paths. The business method takes
                        // the count as a trailing ref parameter, while the service proxy takes it
                        // as the leading out parameter.
                        mResult = new BLL.bllCmsBank(@__this.CurrentUserObj).CMSBankData(vRecordnumber, AllRecords, tcOptionName, ref vCount);
                    }
                    else {
                        MasterServiceClient channelSelector = ServiceFactory.CreateMasterClient();
                        mResult = channelSelector.CMSBank(out vCount, vRecordnumber, AllRecords, tcOptionName);
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                // The count is boxed into slot 1 as an int. For example, a count of 25 reaches the
                // handler at index 1 and the zip descriptor at index 0.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((@__this.CMSBankCompleted != null)) {
                        @__this.CMSBankCompleted( @__this, new CMSBankCompletedEventArgs(new object[] {
                                mResult, vCount}, _Exception, false, userState));
                    }
                }));
            }
        }
        
        /// <summary>
        /// Holds a modCMSBank record, an action string and an option name for a modification call
        /// whose reply is a string.
        /// </summary>
        private sealed class LDMain_MasterProxy_MasterServiceClient_ModifyDataOperationCompletedWrapper {
            
            public FenraTo.MasterProxy.MasterServiceClient @__this;

            public Model.modCMSBank mParams;

            public string UserAction;

            public string tcOptionName;

            public object userState;
            
            public void Run() {
                System.Exception _Exception = default(System.Exception);
                // A string reply; if the call throws, the handler receives null in slot 0 together
                // with the exception.
                string mResult = default(string);
                try {
                    if(@__this.TwoTier) {
                        // UserAction and tcOptionName pass through without any checks, so the
                        // callee alone decides what the modification does with them.
                        mResult = new BLL.bllCmsBank(@__this.CurrentUserObj).DataModifyOperation(mParams, UserAction, tcOptionName);
                    }
                    else {
                        MasterServiceClient channelSelector = ServiceFactory.CreateMasterClient();
                        mResult = channelSelector.ModifyDataOperation(mParams, UserAction, tcOptionName);
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((@__this.ModifyDataOperationCompleted != null)) {
                        @__this.ModifyDataOperationCompleted( @__this, new ModifyDataOperationCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            }
        }
        
        /// <summary>
        /// A read without parameters: only the owning client and userState are captured.
        /// </summary>
        private sealed class LDMain_MasterProxy_MasterServiceClient_getBankCodeDetailsCompletedWrapper {
            
            public FenraTo.MasterProxy.MasterServiceClient @__this;

            public object userState;
            
            public void Run() {
                System.Exception _Exception = default(System.Exception);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                try {
                    if(@__this.TwoTier) {
                        // A new bllCmsBank bound to the current user object is built for each
                        // call; no business object instance is reused between calls.
                        mResult = new BLL.bllCmsBank(@__this.CurrentUserObj).getBankCodeDetails();
                    }
                    else {
                        MasterServiceClient channelSelector = ServiceFactory.CreateMasterClient();
                        mResult = channelSelector.getBankCodeDetails();
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((@__this.getBankCodeDetailsCompleted != null)) {
                        @__this.getBankCodeDetailsCompleted( @__this, new getBankCodeDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            }
        }
        
        /// <summary>
        /// Holds a selection number for the masters lookup; the completion carries a single zip
        /// descriptor.
        /// </summary>
        private sealed class LDMain_MasterProxy_MasterServiceClient_getMastersCompletedWrapper {
            
            public FenraTo.MasterProxy.MasterServiceClient @__this;

            public int tnClientAngleselection;

            public object userState;
            
            public void Run() {
                System.Exception _Exception = default(System.Exception);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                try {
                    if(@__this.TwoTier) {
                        // The in-process branch uses bllClientInformation rather than bllCmsBank.
                        mResult = new BLL.bllClientInformation(@__this.CurrentUserObj).getMasterDetails(0, "");
                    }
                    else {
                        MasterServiceClient channelSelector = ServiceFactory.CreateMasterClient();
                        mResult = channelSelector.getMasters(tnClientAngleselection);
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((@__this.getMastersCompleted != null)) {
                        @__this.getMastersCompleted( @__this, new getMastersCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            }
        }
        
        /// <summary>
        /// Holds an introducer master record and an action string for a call that replies with a
        /// string.
        /// </summary>
        private sealed class LDMain_MasterProxy_MasterServiceClient_GetCmsBankDetailsCompletedWrapper {
            
            public FenraTo.MasterProxy.MasterServiceClient @__this;

            public Model.FullIntroducerMaster vExchParam;

            public string UserAction;

            public object userState;
            
            public void Run() {
                System.Exception _Exception = default(System.Exception);
                string mResult = default(string);
                try {
                    if(@__this.TwoTier) {
                        // Both branches take the same two arguments in the same order; only the
                        // target differs.
                        mResult = new BLL.bllCmsBank(@__this.CurrentUserObj).GetCmsBankDetails(vExchParam, UserAction);
                    }
                    else {
                        MasterServiceClient channelSelector = ServiceFactory.CreateMasterClient();
                        mResult = channelSelector.GetCmsBankDetails(vExchParam, UserAction);
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((@__this.GetCmsBankDetailsCompleted != null)) {
                        @__this.GetCmsBankDetailsCompleted( @__this, new GetCmsBankDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            }
        }
        
        /// <summary>
        /// Same shape as the CMS bank read, but against bllInstrumentCharges. It returns a zip
        /// descriptor plus a count through ref or out.
        /// </summary>
        private sealed class LDMain_MasterProxy_MasterServiceClient_GetInstruChargeCompletedWrapper {
            
            public FenraTo.MasterProxy.MasterServiceClient @__this;

            public System.Nullable<int> vRecordnumber;

            public bool AllRecords;

            public string tcOptionType;

            public object userState;
            
            public void Run() {
                System.Exception _Exception = default(System.Exception);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                // Starts at 0 and is overwritten by the callee in either branch; it is boxed into
                // slot 1 of the results.
                int vCount = 0;
                try {
                    if(@__this.TwoTier) {
                        mResult = new BLL.bllInstrumentCharges(@__this.CurrentUserObj).GetIntruCharge(vRecordnumber, AllRecords, tcOptionType, ref vCount);
                    }
                    else {
                        MasterServiceClient channelSelector = ServiceFactory.CreateMasterClient();
                        mResult = channelSelector.GetInstruCharge(out vCount, vRecordnumber, AllRecords, tcOptionType);
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((@__this.GetInstruChargeCompleted != null)) {
                        @__this.GetInstruChargeCompleted( @__this, new GetInstruChargeCompletedEventArgs(new object[] {
                                mResult, vCount}, _Exception, false, userState));
                    }
                }));
            }
        }
        
        /// <summary>
        /// Holds an instrument-charge parameter object and an action string for a save whose reply
        /// is a string.
        /// </summary>
        private sealed class LDMain_MasterProxy_MasterServiceClient_SaveInstruChargeCompletedWrapper {
            
            public FenraTo.MasterProxy.MasterServiceClient @__this;

            public Model.modInstruChargesParam modInstruCharge;

            public string UserAction;

            public object userState;
            
            public void Run() {
                System.Exception _Exception = default(System.Exception);
                // Null reaches the handler when the save throws; otherwise it carries the callee's
                // reply.
                string mResult = default(string);
                try {
                    if(@__this.TwoTier) {
                        mResult = new BLL.bllInstrumentCharges(@__this.CurrentUserObj).SaveInstrumentDetails(modInstruCharge, UserAction);
                    }
                    else {
                        MasterServiceClient channelSelector = ServiceFactory.CreateMasterClient();
                        mResult = channelSelector.SaveInstruCharge(modInstruCharge, UserAction);
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((@__this.SaveInstruChargeCompleted != null)) {
                        @__this.SaveInstruChargeCompleted( @__this, new SaveInstruChargeCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            }
        }
        
        /// <summary>
        /// A read without parameters. In-process it maps to LoadExchInstru, remotely to
        /// GetExchInstrAdd.
        /// </summary>
        private sealed class LDMain_MasterProxy_MasterServiceClient_GetExchInstrAddCompletedWrapper {
            
            public FenraTo.MasterProxy.MasterServiceClient @__this;

            public object userState;
            
            public void Run() {
                System.Exception _Exception = default(System.Exception);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                try {
                    if(@__this.TwoTier) {
                        mResult = new BLL.bllInstrumentCharges(@__this.CurrentUserObj).LoadExchInstru();
                    }
                    else {
                        MasterServiceClient channelSelector = ServiceFactory.CreateMasterClient();
                        mResult = channelSelector.GetExchInstrAdd();
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((@__this.GetExchInstrAddCompleted != null)) {
                        @__this.GetExchInstrAddCompleted( @__this, new GetExchInstrAddCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            }
        }
        
        /// <summary>
        /// Holds only a file name. The operation returns nothing, so the completion carries no
        /// result values.
        /// </summary>
        private sealed class LDMain_MasterProxy_MasterServiceClient_ClientQuerySaveCompletedWrapper {
            
            public FenraTo.MasterProxy.MasterServiceClient @__this;

            public string lcFileName;

            public object userState;
            
            public void Run() {
                System.Exception _Exception = default(System.Exception);
                try {
                    if(@__this.TwoTier) {
                        // The call's return, if any, is not kept; success shows only as the
                        // absence of an exception.
                        new BLL.bllClientQuery(@__this.CurrentUserObj).ClientQuerySave(lcFileName);
                    }
                    else {
                        MasterServiceClient channelSelector = ServiceFactory.CreateMasterClient();
                        channelSelector.ClientQuerySave(lcFileName);
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((@__this.ClientQuerySaveCompleted != null)) {
                        // An empty results array, because there is no value to report. Handlers
                        // tell success from failure only by whether the error is null.
                        @__this.ClientQuerySaveCompleted( @__this, new ClientQuerySaveCompletedEventArgs(new object[0], _Exception, false, userState));
                    }
                }));
            }
        }

        /// <summary>
        /// Holds a country name that is forwarded unchanged; the completion carries one zip
        /// descriptor.
        /// </summary>
        private sealed class LDMain_MasterProxy_MasterServiceClient_getClientQueryDetailsCompletedWrapper {
            
            public FenraTo.MasterProxy.MasterServiceClient @__this;

            public string countryname;

            public object userState;
            
            public void Run() {
                System.Exception _Exception = default(System.Exception);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                try {
                    if(@__this.TwoTier) {
                        mResult = new BLL.bllClientQuery(@__this.CurrentUserObj).getClientQueryDetails(countryname);
                    }
                    else {
                        MasterServiceClient channelSelector = ServiceFactory.CreateMasterClient();
                        mResult = channelSelector.getClientQueryDetails(countryname);
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((@__this.getClientQueryDetailsCompleted != null)) {
                        @__this.getClientQueryDetailsCompleted( @__this, new getClientQueryDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            }
        }
        
        /// <summary>
        /// Holds an option name that is forwarded unchanged; the completion carries one zip
        /// descriptor.
        /// </summary>
        private sealed class LDMain_MasterProxy_MasterServiceClient_getClientQryIndDetCompletedWrapper {
            
            public FenraTo.MasterProxy.MasterServiceClient @__this;

            public string OptName;

            public object userState;
            
            public void Run() {
                System.Exception _Exception = default(System.Exception);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                try {
                    if(@__this.TwoTier) {
                        mResult = new BLL.bllClientQuery(@__this.CurrentUserObj).getClientQryIndDet(OptName);
                    }
                    else {
                        MasterServiceClient channelSelector = ServiceFactory.CreateMasterClient();
                        mResult = channelSelector.getClientQryIndDet(OptName);
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((@__this.getClientQryIndDetCompleted != null)) {
                        @__this.getClientQryIndDetCompleted( @__this, new getClientQryIndDetCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            }
        }
        
        /// <summary>
        /// Holds the full set of query filters. The two branches return data in different forms,
        /// and Run turns both into a DataTable plus a file-name list for the handler.
        /// </summary>
        private sealed class LDMain_MasterProxy_MasterServiceClient_getQueryDetailsCompletedWrapper {
            
            public FenraTo.MasterProxy.MasterServiceClient @__this;

            /// <summary>
            /// A raw byte array passed unchanged as the first argument to both paths.
            /// </summary>
            public byte[] listObj;

            public int nchkbranch;

            public string tcBranchcode;

            public int nchkclientcode;

            public string ctxtFromClient;

            public string ctxtToClient;

            public string cFirmnumber;

            public int tnEntireZone;

            public string tcZonefilter;

            public int tnEntireregion;

            public string tcRegionfilter;

            public string tcImportclientlist;

            public int tnEntireDate;

            /// <summary>
            /// DateTime is a value type, so both range ends are copied into the call. If left unset
            /// they go out as DateTime.MinValue, with no defaulting here.
            /// </summary>
            public System.DateTime lcStartDate;

            public System.DateTime lcEndDate;

            public string Option;

            public int tnEntirefamily;

            public string tcStartfamilycode;

            public string tcEndFamilycode;

            public object userState;
            
            /// <summary>
            /// Sets up non-null defaults, runs the chosen branch, then reports three values: the
            /// zip descriptor, the file list and the table.
            /// </summary>
            public void Run() {
                string[] FileList;
                System.Exception _Exception = default(System.Exception);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Data.DataTable dt = default(System.Data.DataTable);
                FileList = null;
                // The table starts empty, so the handler gets an empty table, not null, when the
                // remote call returns null or a step fails before any table is read.
                dt = new System.Data.DataTable();
                _Exception = null;
                mResult = null;
                // Empty list default, for the same reason: if the in-process call throws before
                // the list is replaced, the handler still gets a list.
                System.Collections.Generic.List<string> lstFileList = new System.Collections.Generic.List<string>();
                try {
                    if(@__this.TwoTier) {
                        // The in-process branch returns the table directly and the file names
                        // through the ref array. mResult stays null here, so slot 0 of the results
                        // is null in two-tier mode.
                        dt = new BLL.bllClientQuery(@__this.CurrentUserObj).getQueryDetailstbl(listObj, nchkbranch, tcBranchcode, nchkclientcode, ctxtFromClient, ctxtToClient, cFirmnumber, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tcImportclientlist, tnEntireDate, lcStartDate, lcEndDate, Option, ref FileList, tnEntirefamily, tcStartfamilycode, tcEndFamilycode);
                        // If FileList is still null after the call, this constructor throws
                        // ArgumentNullException. The table just returned is then reported together
                        // with that error.
                        lstFileList = new System.Collections.Generic.List<string>(FileList);
                    }
                    else {
                        MasterServiceClient channelSelector = ServiceFactory.CreateMasterClient();
                        // The remote branch returns a zip descriptor and fills lstFileList
                        // directly through out; the table still has to be built from the
                        // downloaded file.
                        mResult = channelSelector.getQueryDetails(out lstFileList, listObj, nchkbranch, tcBranchcode, nchkclientcode, ctxtFromClient, ctxtToClient, cFirmnumber, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tcImportclientlist, tnEntireDate, lcStartDate, lcEndDate, Option, tnEntirefamily, tcStartfamilycode, tcEndFamilycode);
                        // A null descriptor skips unpacking and reading, leaving dt as the empty
                        // table created above.
                        if(mResult != null) {
                            // Has to come before the read below, which opens an .xml file in the
                            // download path named after the zip.
                            DeCompressor.UnZip(mResult, true, ".xml", "", false);
                            System.Xml.XmlReaderSettings xmlSettings = new System.Xml.XmlReaderSettings();
                            // With Prohibit, the reader throws on any DTD in the file instead of
                            // processing it. A null resolver means no external resources are
                            // fetched while reading.
                            xmlSettings.DtdProcessing = System.Xml.DtdProcessing.Prohibit;
                            xmlSettings.XmlResolver = null;
                            // The path is the download path plus the zip name with ".zip" swapped
                            // for ".xml". For example, "a.zip" becomes "a.xml". Replace swaps
                            // every occurrence, so "a.zip.zip" becomes "a.xml.xml", and a name
                            // without ".zip" is used unchanged. The using block closes the file
                            // after the load.
                            using (System.Xml.XmlReader xmlReader = System.Xml.XmlReader.Create(bllBase.getDownloadPath() + mResult.ZipName.Replace(".zip", ".xml"), xmlSettings)) {
                                // DataTable.ReadXml does not infer a schema, so the file must
                                // carry one inline. Otherwise it throws, and the error is reported
                                // with dt as it then stands.
                                dt.ReadXml(xmlReader);
                            }
                        }
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((@__this.getQueryDetailsCompleted != null)) {
                        // Three slots: the zip descriptor (null in two-tier mode), the file-name
                        // list and the table.
                        @__this.getQueryDetailsCompleted( @__this, new getQueryDetailsCompletedEventArgs(new object[] {
                                mResult,
                                lstFileList,
                                dt}, _Exception, false, userState));
                    }
                }));
            }
        }
        
        /// <summary>
        /// A read without parameters, with the same two-path dispatch; the completion carries one
        /// zip descriptor.
        /// </summary>
        private sealed class LDMain_MasterProxy_MasterServiceClient_getQueryDetailsTestCompletedWrapper {
            
            public FenraTo.MasterProxy.MasterServiceClient @__this;

            public object userState;
            
            public void Run() {
                System.Exception _Exception = default(System.Exception);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                try {
                    if(@__this.TwoTier) {
                        mResult = new BLL.bllClientQuery(@__this.CurrentUserObj).getQueryDetailsTest();
                    }
                    else {
                        MasterServiceClient channelSelector = ServiceFactory.CreateMasterClient();
                        mResult = channelSelector.getQueryDetailsTest();
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((@__this.getQueryDetailsTestCompleted != null)) {
                        @__this.getQueryDetailsTestCompleted( @__this, new getQueryDetailsTestCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            }
        }
        
        /// <summary>
        /// Holds paging arguments and a client code. The completion carries a zip descriptor, a
        /// count and the role list.
        /// </summary>
        private sealed class LDMain_MasterProxy_MasterServiceClient_GetClientMastDPIDCompletedWrapper {
            
            public FenraTo.MasterProxy.MasterServiceClient @__this;

            public System.Nullable<int> vRecordnumber;

            public bool AllRecords;

            public string cclientcode;

            public object userState;
            
            public void Run() {
                System.Exception _Exception = default(System.Exception);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                int vCount = 0;
                try {
                    if(@__this.TwoTier) {
                        // Two ref parameters: the count goes into the local, the roles into the
                        // owning client's array. The roles are then copied into the RoleButton
                        // list, as in the Excel wrapper.
                        mResult = new BLL.bllClientdpidmaster(@__this.CurrentUserObj).GetClientDPDetails(vRecordnumber, AllRecords, cclientcode, ref vCount, ref @__this.RoleButtonArrey);
                        @__this.RoleButton = new System.Collections.Generic.List<string>(@__this.RoleButtonArrey);
                    }
                    else {
                        MasterServiceClient channelSelector = ServiceFactory.CreateMasterClient();
                        // Both out parameters write to shared storage: vCount is local, but
                        // RoleButton is a field on the owning client that other wrappers also
                        // write.
                        mResult = channelSelector.GetClientMastDPID(out vCount, out @__this.RoleButton, vRecordnumber, AllRecords, cclientcode);
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((@__this.GetClientMastDPIDCompleted != null)) {
                        // RoleButton is read on the UI thread when this lambda runs. If another
                        // wrapper on the same client writes the field before then, the handler
                        // receives that later list.
                        @__this.GetClientMastDPIDCompleted( @__this, new GetClientMastDPIDCompletedEventArgs(new object[] {
                                mResult,
                                vCount,
                                @__this.RoleButton}, _Exception, false, userState));
                    }
                }));
            }
        }
        
        /// <summary>
        /// Same shape as the DP ID wrapper, but backed by bllClientCommItemModification in-process
        /// and GetClientCommID remotely.
        /// </summary>
        private sealed class LDMain_MasterProxy_MasterServiceClient_GetClientMastClientCommompletedWrapper {
            
            public FenraTo.MasterProxy.MasterServiceClient @__this;

            public System.Nullable<int> vRecordnumber;

            public bool AllRecords;

            public string cclientcode;

            public object userState;
            
            public void Run() {
                System.Exception _Exception = default(System.Exception);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                int vCount = 0;
                try {
                    if(@__this.TwoTier) {
                        // Fills the count and the role array by ref; the array is then copied into
                        // the RoleButton list so the handler sees roles from either branch.
                        mResult = new BLL.bllClientCommItemModification(@__this.CurrentUserObj).GetClientCommId(vRecordnumber, AllRecords, cclientcode, ref vCount, ref @__this.RoleButtonArrey);
                        @__this.RoleButton = new System.Collections.Generic.List<string>(@__this.RoleButtonArrey);
                    }
                    else {
                        MasterServiceClient channelSelector = ServiceFactory.CreateMasterClient();
                        mResult = channelSelector.GetClientCommID(out vCount, out @__this.RoleButton, vRecordnumber, AllRecords, cclientcode);
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((@__this.GetClientMastClientCommompleted != null)) {
                        // Slots are the zip descriptor, the count and the owning client's
                        // RoleButton, read when the dispatched action runs.
                        @__this.GetClientMastClientCommompleted( @__this, new GetClientMastClientCommompletedEventArgs(new object[] {
                                mResult,
                                vCount,
                                @__this.RoleButton}, _Exception, false, userState));
                    }
                }));
            }
        }
        
        /// <summary>
        /// Holds a DP id string. In-process it maps to GetClientDMaster, remotely to
        /// GetSplitDPMaster.
        /// </summary>
        private sealed class LDMain_MasterProxy_MasterServiceClient_GetSplitDPMasterCompletedWrapper {
            
            public FenraTo.MasterProxy.MasterServiceClient @__this;

            public string dpid;

            public object userState;
            
            public void Run() {
                System.Exception _Exception = default(System.Exception);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                try {
                    if(@__this.TwoTier) {
                        mResult = new BLL.bllClientdpidmaster(@__this.CurrentUserObj).GetClientDMaster(dpid);
                    }
                    else {
                        MasterServiceClient channelSelector = ServiceFactory.CreateMasterClient();
                        mResult = channelSelector.GetSplitDPMaster(dpid);
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((@__this.GetSplitDPMasterCompleted != null)) {
                        @__this.GetSplitDPMasterCompleted( @__this, new GetSplitDPMasterCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            }
        }
        
        /// <summary>
        /// Holds a selection number and filter text, both forwarded unchanged to either path.
        /// </summary>
        private sealed class LDMain_MasterProxy_MasterServiceClient_getdpSearchMasterCompletedWrapper {
            
            public FenraTo.MasterProxy.MasterServiceClient @__this;

            public int tnAngleselection;

            public string lcFilter;

            public object userState;
            
            public void Run() {
                System.Exception _Exception = default(System.Exception);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                try {
                    if(@__this.TwoTier) {
                        mResult = new BLL.bllClientdpidmaster(@__this.CurrentUserObj).getdpSearchMaster(tnAngleselection, lcFilter);
                    }
                    else {
                        MasterServiceClient channelSelector = ServiceFactory.CreateMasterClient();
                        mResult = channelSelector.getdpSearchMaster(tnAngleselection, lcFilter);
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((@__this.getdpSearchMasterCompleted != null)) {
                        @__this.getdpSearchMasterCompleted( @__this, new getdpSearchMasterCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            }
        }
        
        /// <summary>
        /// Holds a split DP id record and an action string for a call that replies with a string.
        /// </summary>
        private sealed class LDMain_MasterProxy_MasterServiceClient_GetdpidDetailsCompletedWrapper {
            
            public FenraTo.MasterProxy.MasterServiceClient @__this;

            public Model.ClientmasterSplitdpid vAddressParam;

            public string UserAction;

            public object userState;
            
            public void Run() {
                System.Exception _Exception = default(System.Exception);
                // Null reaches the handler if the call throws; otherwise it carries the callee's
                // reply.
                string mResult = default(string);
                try {
                    if(@__this.TwoTier) {
                        mResult = new BLL.bllClientdpidmaster(@__this.CurrentUserObj).GetdpidDetails(vAddressParam, UserAction);
                    }
                    else {
                        MasterServiceClient channelSelector = ServiceFactory.CreateMasterClient();
                        mResult = channelSelector.GetdpidDetails(vAddressParam, UserAction);
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((@__this.GetdpidDetailsCompleted != null)) {
                        @__this.GetdpidDetailsCompleted( @__this, new GetdpidDetailsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            }
        }
        
        /// <summary>
        /// Holds a client code. In-process it maps to getDematDetails, remotely to
        /// DematDetailsCheck; the completion carries one zip descriptor.
        /// </summary>
        private sealed class LDMain_MasterProxy_MasterServiceClient_DematDetailsCheckCompletedWrapper {
            
            public FenraTo.MasterProxy.MasterServiceClient @__this;

            public string lcClientcode;

            public object userState;
            
            public void Run() {
                System.Exception _Exception = default(System.Exception);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                try {
                    if(@__this.TwoTier) {
                        mResult = new BLL.bllClientdpidmaster(@__this.CurrentUserObj).getDematDetails(lcClientcode);
                    }
                    else {
                        MasterServiceClient channelSelector = ServiceFactory.CreateMasterClient();
                        mResult = channelSelector.DematDetailsCheck(lcClientcode);
                    }
                }
                catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((@__this.DematDetailsCheckCompleted != null)) {
                        @__this.DematDetailsCheckCompleted( @__this, new DematDetailsCheckCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            }
        }
        
        private sealed partial class LDMain_MasterProxy_MasterServiceClient_getClientmasteridnoCallback {
            
            /// <summary>
            /// Client instance that this callback state belongs to.
            /// </summary>
            public FenraTo.MasterProxy.MasterServiceClient @__this;

            /// <summary>
            /// Selection number and filter text, with the same names as the arguments of the dp
            /// search wrapper above.
            /// </summary>
            public int tnAngleselection;

            public string lcFilter;

            /// <summary>
            /// Option number and substring text, stored as given with no defaulting.
            /// </summary>
            public int tnOptionNo;

            public string tcsubstring;

            /// <summary>
            /// Caller token, kept so that it can be handed back unchanged with a completion.
            /// </summary>
            public object userState;
        }
    }
}
