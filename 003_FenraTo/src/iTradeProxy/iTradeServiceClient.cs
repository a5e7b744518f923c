using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Threading.Tasks;
using System.Windows;
using System.Xml.Serialization;
using Model;

namespace FenraTo.iTradeProxy {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    public class iTradeServiceClient : System.ServiceModel.ClientBase<FenraTo.iTradeProxy.iTradeService>, FenraTo.iTradeProxy.iTradeService {
        
        private System.EventHandler<GetClScriptAddMarginCompletedEventArgs> _GetClScriptAddMarginCompleted;
        
        private System.EventHandler<GetClScriptAddMarginGridCompletedEventArgs> _GetClScriptAddMarginGridCompleted;
        
        private System.EventHandler<GetClientScriptMarginSearchCompletedEventArgs> _GetClientScriptMarginSearchCompleted;
        
        private System.EventHandler<GetEquateInstrumentIDCompletedEventArgs> _GetEquateInstrumentIDCompleted;
        
        private System.EventHandler<getclScAddiMarginSaveCompletedEventArgs> _getclScAddiMarginSaveCompleted;
        
        private System.EventHandler<getclientTermCodeCompletedEventArgs> _getclientTermCodeCompleted;
        
        private System.EventHandler<InsertEquateSpanfiledetailsCompletedEventArgs> _InsertEquateSpanfiledetailsCompleted;
        
        private System.EventHandler<getScheduledJobLogCompletedEventArgs> _getScheduledJobLogCompleted;

        private System.ComponentModel.BackgroundWorker _BackgroundWorker = null;

        private Exception _Exception = null;
      
        private System.EventHandler<InsertJobDetailsCompletedEventArgs> _InsertJobDetailsCompleted;
        
        private System.EventHandler<GetFinishJobDetailsCompletedEventArgs> _GetFinishJobDetailsCompleted;
        
        private System.EventHandler<getOnlineOfflineDataCompletedEventArgs> _getOnlineOfflineDataCompleted;
        
        private System.EventHandler<getjobsCompletedEventArgs> _getjobsCompleted;


        public iTradeServiceClient() {
        }
        
        public iTradeServiceClient(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }
        
        public iTradeServiceClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public iTradeServiceClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }

        public iTradeServiceClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) :
            base(binding, remoteAddress) {
        }

        public Model.clsZipFile GetClScriptAddMargin(out int vCount, Nullable<int> vRecordnumber, bool AllRecords) {
            return base.Channel.GetClScriptAddMargin(out vCount, vRecordnumber, AllRecords);
        }
        
        public Model.clsZipFile GetClScriptAddMarginGrid(string ClientCode, string FirmDetails) {
            return base.Channel.GetClScriptAddMarginGrid(ClientCode, FirmDetails);
        }
        
        public Model.clsZipFile GetClientScriptMarginSearch(out int vCount, Nullable<int> vRecordnumber, string tcSubString, string ViewState) {
            return base.Channel.GetClientScriptMarginSearch(out vCount, vRecordnumber, tcSubString, ViewState);
        }
        
        public Model.clsZipFile GetEquateInstrumentID() {
            return base.Channel.GetEquateInstrumentID();
        }
        
        public string getclScAddiMarginSave(string lcFileUploadName, string cUserState) {
            return base.Channel.getclScAddiMarginSave(lcFileUploadName, cUserState);
        }
        
        public bool getclientTermCode(string tcTermcode) {
            return base.Channel.getclientTermCode(tcTermcode);
        }

        public string InsertEquateSpanfiledetails(string credential, System.Collections.Generic.List<string> fileName, string ExchangeCode) {
            return base.Channel.InsertEquateSpanfiledetails(credential, fileName, ExchangeCode);
        }
        
        public Model.clsZipFile ValtetoScheduler(string tcDataString, string tcUserid, string tcUserpass, string branchID, string tcDataCriteria, string tcFirmFilter, System.DateTime tdPOAdate, string tcStockfile, string tcPOAFile, string tcFilePath, string tcFirmnumber, string tcFinancialYear, string tcExportdatafor, int tnPoaSeperateFile, int tnTodelben, int tnPoaseperatefile1, int tnIgnoresales, int tnVarmargin, double tnCreditforsalehaircut, string tcVersioncontrol, int tnBranchsort, int tnEntirestock, string tcStockOutputFilename, string tcPoaOutputFilename, int tnExternalpoa, int tnDeducttodayqty, int tnStocklogic, int tnCfshaircut, string tcAppType, int tnModified, System.DateTime tdStartdate, System.DateTime tdEnddate, Model.FTPositionExportParam vParam, ref string p_Error, ref Model.clsZipFile toGridVal, ref Model.ValtetoFinishJobLog finishJobParam) {

            return base.Channel.ValtetoScheduler(tcDataString, tcUserid, tcUserpass, branchID, tcDataCriteria, tcFirmFilter, tdPOAdate, tcStockfile, tcPOAFile, tcFilePath, tcFirmnumber, tcFinancialYear, tcExportdatafor, tnPoaSeperateFile, tnTodelben, tnPoaseperatefile1, tnIgnoresales, tnVarmargin, tnCreditforsalehaircut, tcVersioncontrol, tnBranchsort, tnEntirestock, tcStockOutputFilename, tcPoaOutputFilename, tnExternalpoa, tnDeducttodayqty, tnStocklogic, tnCfshaircut, tcAppType, tnModified, tdStartdate, tdEnddate, vParam, ref p_Error, ref toGridVal, ref finishJobParam);
        }
        
        public Model.clsZipFile getScheduledJobLog() {
            return base.Channel.getScheduledJobLog();
        }
        
        public Model.clsZipFile InsertJobDetails(string fileName, bool isDelete, int naspuniqueid) {
            return base.Channel.InsertJobDetails(fileName, isDelete, naspuniqueid);
        }
        
        public Model.clsZipFile GetFinishJobDetails(int jobFor) {
            return base.Channel.GetFinishJobDetails(jobFor);
        }
        
        public Model.clsZipFile getOnlineOfflineData() {
            return base.Channel.getOnlineOfflineData();
        }

        public Model.clsZipFile getjobs(int jobFor) {
            return base.Channel.getjobs(jobFor);
        }

        private List<string> RoleButton = new List<string>();

        private string[] RoleButtonArrey = null;
        
        private bool TwoTier = ((App)Application.Current).TwoTier;

        private Model.modUser CurrentUserObj = new Model.modUser() { UserName = ((App)Application.Current).gcUserid,
                                                                     DataString = ((App)Application.Current).gcDataString,
                                                                     Password = ((App)Application.Current).gcUserPass,
                                                                     FirmNumber = ((App)Application.Current).gcFirmnumber,
                                                                     FinancialYear = ((App)Application.Current).gcFinancialYear,
                                                                     CINNumber = CurrentCompany.CiNumber, BranchID = CurrentCompany.BranchId,
                                                                     CompanyAddress1 = CurrentCompany.address1, 
                                                                     CompanyAddress2 = CurrentCompany.address2, 
                                                                     TelnoFen = CurrentCompany.Telnofen, 
                                                                     FromEmailAddress = "", 
                                                                     FromEmailDisplayName = "", OleClass = CurrentUser.OleClass
        };
        public event System.EventHandler<GetClScriptAddMarginCompletedEventArgs> GetClScriptAddMarginCompleted {
            add {
                System.EventHandler<GetClScriptAddMarginCompletedEventArgs> current;
                current = this._GetClScriptAddMarginCompleted;
                System.EventHandler<GetClScriptAddMarginCompletedEventArgs> previous;
                do {
                    previous = current;
                    System.EventHandler<GetClScriptAddMarginCompletedEventArgs> updated = ((System.EventHandler<GetClScriptAddMarginCompletedEventArgs>)(System.Delegate.Combine(previous, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this._GetClScriptAddMarginCompleted, updated, previous);
                }
                while (!object.ReferenceEquals(current, previous));
            }
            remove {
                System.EventHandler<GetClScriptAddMarginCompletedEventArgs> current;
                current = this._GetClScriptAddMarginCompleted;
                System.EventHandler<GetClScriptAddMarginCompletedEventArgs> previous;
                do {
                    previous = current;
                    System.EventHandler<GetClScriptAddMarginCompletedEventArgs> updated = ((System.EventHandler<GetClScriptAddMarginCompletedEventArgs>)(System.Delegate.Remove(previous, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this._GetClScriptAddMarginCompleted, updated, previous);
                }
                while (!object.ReferenceEquals(current, previous));
            }
        }
        
        public event System.EventHandler<GetClScriptAddMarginGridCompletedEventArgs> GetClScriptAddMarginGridCompleted {
            add {
                System.EventHandler<GetClScriptAddMarginGridCompletedEventArgs> current;
                current = this._GetClScriptAddMarginGridCompleted;
                System.EventHandler<GetClScriptAddMarginGridCompletedEventArgs> previous;
                do {
                    previous = current;
                    System.EventHandler<GetClScriptAddMarginGridCompletedEventArgs> updated = ((System.EventHandler<GetClScriptAddMarginGridCompletedEventArgs>)(System.Delegate.Combine(previous, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this._GetClScriptAddMarginGridCompleted, updated, previous);
                }
                while (!object.ReferenceEquals(current, previous));
            }
            remove {
                System.EventHandler<GetClScriptAddMarginGridCompletedEventArgs> current;
                current = this._GetClScriptAddMarginGridCompleted;
                System.EventHandler<GetClScriptAddMarginGridCompletedEventArgs> previous;
                do {
                    previous = current;
                    System.EventHandler<GetClScriptAddMarginGridCompletedEventArgs> updated = ((System.EventHandler<GetClScriptAddMarginGridCompletedEventArgs>)(System.Delegate.Remove(previous, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this._GetClScriptAddMarginGridCompleted, updated, previous);
                }
                while (!object.ReferenceEquals(current, previous));
            }
        }
        
        public event System.EventHandler<GetClientScriptMarginSearchCompletedEventArgs> GetClientScriptMarginSearchCompleted {
            add {
                System.EventHandler<GetClientScriptMarginSearchCompletedEventArgs> current;
                current = this._GetClientScriptMarginSearchCompleted;
                System.EventHandler<GetClientScriptMarginSearchCompletedEventArgs> previous;
                do {
                    previous = current;
                    System.EventHandler<GetClientScriptMarginSearchCompletedEventArgs> updated = ((System.EventHandler<GetClientScriptMarginSearchCompletedEventArgs>)(System.Delegate.Combine(previous, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this._GetClientScriptMarginSearchCompleted, updated, previous);
                }
                while (!object.ReferenceEquals(current, previous));
            }
            remove {
                System.EventHandler<GetClientScriptMarginSearchCompletedEventArgs> current;
                current = this._GetClientScriptMarginSearchCompleted;
                System.EventHandler<GetClientScriptMarginSearchCompletedEventArgs> previous;
                do {
                    previous = current;
                    System.EventHandler<GetClientScriptMarginSearchCompletedEventArgs> updated = ((System.EventHandler<GetClientScriptMarginSearchCompletedEventArgs>)(System.Delegate.Remove(previous, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this._GetClientScriptMarginSearchCompleted, updated, previous);
                }
                while (!object.ReferenceEquals(current, previous));
            }
        }
        
        public event System.EventHandler<GetEquateInstrumentIDCompletedEventArgs> GetEquateInstrumentIDCompleted {
            add {
                System.EventHandler<GetEquateInstrumentIDCompletedEventArgs> current;
                current = this._GetEquateInstrumentIDCompleted;
                System.EventHandler<GetEquateInstrumentIDCompletedEventArgs> previous;
                do {
                    previous = current;
                    System.EventHandler<GetEquateInstrumentIDCompletedEventArgs> updated = ((System.EventHandler<GetEquateInstrumentIDCompletedEventArgs>)(System.Delegate.Combine(previous, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this._GetEquateInstrumentIDCompleted, updated, previous);
                }
                while (!object.ReferenceEquals(current, previous));
            }
            remove {
                System.EventHandler<GetEquateInstrumentIDCompletedEventArgs> current;
                current = this._GetEquateInstrumentIDCompleted;
                System.EventHandler<GetEquateInstrumentIDCompletedEventArgs> previous;
                do {
                    previous = current;
                    System.EventHandler<GetEquateInstrumentIDCompletedEventArgs> updated = ((System.EventHandler<GetEquateInstrumentIDCompletedEventArgs>)(System.Delegate.Remove(previous, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this._GetEquateInstrumentIDCompleted, updated, previous);
                }
                while (!object.ReferenceEquals(current, previous));
            }
        }
        
        public event System.EventHandler<getclScAddiMarginSaveCompletedEventArgs> getclScAddiMarginSaveCompleted {
            add {
                System.EventHandler<getclScAddiMarginSaveCompletedEventArgs> current;
                current = this._getclScAddiMarginSaveCompleted;
                System.EventHandler<getclScAddiMarginSaveCompletedEventArgs> previous;
                do {
                    previous = current;
                    System.EventHandler<getclScAddiMarginSaveCompletedEventArgs> updated = ((System.EventHandler<getclScAddiMarginSaveCompletedEventArgs>)(System.Delegate.Combine(previous, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this._getclScAddiMarginSaveCompleted, updated, previous);
                }
                while (!object.ReferenceEquals(current, previous));
            }
            remove {
                System.EventHandler<getclScAddiMarginSaveCompletedEventArgs> current;
                current = this._getclScAddiMarginSaveCompleted;
                System.EventHandler<getclScAddiMarginSaveCompletedEventArgs> previous;
                do {
                    previous = current;
                    System.EventHandler<getclScAddiMarginSaveCompletedEventArgs> updated = ((System.EventHandler<getclScAddiMarginSaveCompletedEventArgs>)(System.Delegate.Remove(previous, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this._getclScAddiMarginSaveCompleted, updated, previous);
                }
                while (!object.ReferenceEquals(current, previous));
            }
        }
        
        public event System.EventHandler<getclientTermCodeCompletedEventArgs> getclientTermCodeCompleted {
            add {
                System.EventHandler<getclientTermCodeCompletedEventArgs> current;
                current = this._getclientTermCodeCompleted;
                System.EventHandler<getclientTermCodeCompletedEventArgs> previous;
                do {
                    previous = current;
                    System.EventHandler<getclientTermCodeCompletedEventArgs> updated = ((System.EventHandler<getclientTermCodeCompletedEventArgs>)(System.Delegate.Combine(previous, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this._getclientTermCodeCompleted, updated, previous);
                }
                while (!object.ReferenceEquals(current, previous));
            }
            remove {
                System.EventHandler<getclientTermCodeCompletedEventArgs> current;
                current = this._getclientTermCodeCompleted;
                System.EventHandler<getclientTermCodeCompletedEventArgs> previous;
                do {
                    previous = current;
                    System.EventHandler<getclientTermCodeCompletedEventArgs> updated = ((System.EventHandler<getclientTermCodeCompletedEventArgs>)(System.Delegate.Remove(previous, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this._getclientTermCodeCompleted, updated, previous);
                }
                while (!object.ReferenceEquals(current, previous));
            }
        }
        
        public event System.EventHandler<InsertEquateSpanfiledetailsCompletedEventArgs> InsertEquateSpanfiledetailsCompleted {
            add {
                System.EventHandler<InsertEquateSpanfiledetailsCompletedEventArgs> current;
                current = this._InsertEquateSpanfiledetailsCompleted;
                System.EventHandler<InsertEquateSpanfiledetailsCompletedEventArgs> previous;
                do {
                    previous = current;
                    System.EventHandler<InsertEquateSpanfiledetailsCompletedEventArgs> updated = ((System.EventHandler<InsertEquateSpanfiledetailsCompletedEventArgs>)(System.Delegate.Combine(previous, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this._InsertEquateSpanfiledetailsCompleted, updated, previous);
                }
                while (!object.ReferenceEquals(current, previous));
            }
            remove {
                System.EventHandler<InsertEquateSpanfiledetailsCompletedEventArgs> current;
                current = this._InsertEquateSpanfiledetailsCompleted;
                System.EventHandler<InsertEquateSpanfiledetailsCompletedEventArgs> previous;
                do {
                    previous = current;
                    System.EventHandler<InsertEquateSpanfiledetailsCompletedEventArgs> updated = ((System.EventHandler<InsertEquateSpanfiledetailsCompletedEventArgs>)(System.Delegate.Remove(previous, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this._InsertEquateSpanfiledetailsCompleted, updated, previous);
                }
                while (!object.ReferenceEquals(current, previous));
            }
        }
        
        public event System.EventHandler<getScheduledJobLogCompletedEventArgs> getScheduledJobLogCompleted {
            add {
                System.EventHandler<getScheduledJobLogCompletedEventArgs> current;
                current = this._getScheduledJobLogCompleted;
                System.EventHandler<getScheduledJobLogCompletedEventArgs> previous;
                do {
                    previous = current;
                    System.EventHandler<getScheduledJobLogCompletedEventArgs> updated = ((System.EventHandler<getScheduledJobLogCompletedEventArgs>)(System.Delegate.Combine(previous, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this._getScheduledJobLogCompleted, updated, previous);
                }
                while (!object.ReferenceEquals(current, previous));
            }
            remove {
                System.EventHandler<getScheduledJobLogCompletedEventArgs> current;
                current = this._getScheduledJobLogCompleted;
                System.EventHandler<getScheduledJobLogCompletedEventArgs> previous;
                do {
                    previous = current;
                    System.EventHandler<getScheduledJobLogCompletedEventArgs> updated = ((System.EventHandler<getScheduledJobLogCompletedEventArgs>)(System.Delegate.Remove(previous, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this._getScheduledJobLogCompleted, updated, previous);
                }
                while (!object.ReferenceEquals(current, previous));
            }
        }
        
        public event System.EventHandler<InsertJobDetailsCompletedEventArgs> InsertJobDetailsCompleted {
            add {
                System.EventHandler<InsertJobDetailsCompletedEventArgs> current;
                current = this._InsertJobDetailsCompleted;
                System.EventHandler<InsertJobDetailsCompletedEventArgs> previous;
                do {
                    previous = current;
                    System.EventHandler<InsertJobDetailsCompletedEventArgs> updated = ((System.EventHandler<InsertJobDetailsCompletedEventArgs>)(System.Delegate.Combine(previous, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this._InsertJobDetailsCompleted, updated, previous);
                }
                while (!object.ReferenceEquals(current, previous));
            }
            remove {
                System.EventHandler<InsertJobDetailsCompletedEventArgs> current;
                current = this._InsertJobDetailsCompleted;
                System.EventHandler<InsertJobDetailsCompletedEventArgs> previous;
                do {
                    previous = current;
                    System.EventHandler<InsertJobDetailsCompletedEventArgs> updated = ((System.EventHandler<InsertJobDetailsCompletedEventArgs>)(System.Delegate.Remove(previous, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this._InsertJobDetailsCompleted, updated, previous);
                }
                while (!object.ReferenceEquals(current, previous));
            }
        }
        
        public event System.EventHandler<GetFinishJobDetailsCompletedEventArgs> GetFinishJobDetailsCompleted {
            add {
                System.EventHandler<GetFinishJobDetailsCompletedEventArgs> current;
                current = this._GetFinishJobDetailsCompleted;
                System.EventHandler<GetFinishJobDetailsCompletedEventArgs> previous;
                do {
                    previous = current;
                    System.EventHandler<GetFinishJobDetailsCompletedEventArgs> updated = ((System.EventHandler<GetFinishJobDetailsCompletedEventArgs>)(System.Delegate.Combine(previous, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this._GetFinishJobDetailsCompleted, updated, previous);
                }
                while (!object.ReferenceEquals(current, previous));
            }
            remove {
                System.EventHandler<GetFinishJobDetailsCompletedEventArgs> current;
                current = this._GetFinishJobDetailsCompleted;
                System.EventHandler<GetFinishJobDetailsCompletedEventArgs> previous;
                do {
                    previous = current;
                    System.EventHandler<GetFinishJobDetailsCompletedEventArgs> updated = ((System.EventHandler<GetFinishJobDetailsCompletedEventArgs>)(System.Delegate.Remove(previous, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this._GetFinishJobDetailsCompleted, updated, previous);
                }
                while (!object.ReferenceEquals(current, previous));
            }
        }
        
        public event System.EventHandler<getOnlineOfflineDataCompletedEventArgs> getOnlineOfflineDataCompleted {
            add {
                System.EventHandler<getOnlineOfflineDataCompletedEventArgs> current;
                current = this._getOnlineOfflineDataCompleted;
                System.EventHandler<getOnlineOfflineDataCompletedEventArgs> previous;
                do {
                    previous = current;
                    System.EventHandler<getOnlineOfflineDataCompletedEventArgs> updated = ((System.EventHandler<getOnlineOfflineDataCompletedEventArgs>)(System.Delegate.Combine(previous, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this._getOnlineOfflineDataCompleted, updated, previous);
                }
                while (!object.ReferenceEquals(current, previous));
            }
            remove {
                System.EventHandler<getOnlineOfflineDataCompletedEventArgs> current;
                current = this._getOnlineOfflineDataCompleted;
                System.EventHandler<getOnlineOfflineDataCompletedEventArgs> previous;
                do {
                    previous = current;
                    System.EventHandler<getOnlineOfflineDataCompletedEventArgs> updated = ((System.EventHandler<getOnlineOfflineDataCompletedEventArgs>)(System.Delegate.Remove(previous, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this._getOnlineOfflineDataCompleted, updated, previous);
                }
                while (!object.ReferenceEquals(current, previous));
            }
        }
        
        public event System.EventHandler<getjobsCompletedEventArgs> getjobsCompleted {
            add {
                System.EventHandler<getjobsCompletedEventArgs> current;
                current = this._getjobsCompleted;
                System.EventHandler<getjobsCompletedEventArgs> previous;
                do {
                    previous = current;
                    System.EventHandler<getjobsCompletedEventArgs> updated = ((System.EventHandler<getjobsCompletedEventArgs>)(System.Delegate.Combine(previous, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this._getjobsCompleted, updated, previous);
                }
                while (!object.ReferenceEquals(current, previous));
            }
            remove {
                System.EventHandler<getjobsCompletedEventArgs> current;
                current = this._getjobsCompleted;
                System.EventHandler<getjobsCompletedEventArgs> previous;
                do {
                    previous = current;
                    System.EventHandler<getjobsCompletedEventArgs> updated = ((System.EventHandler<getjobsCompletedEventArgs>)(System.Delegate.Remove(previous, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref this._getjobsCompleted, updated, previous);
                }
                while (!object.ReferenceEquals(current, previous));
            }
        }
        
        public void GetClScriptAddMarginAsync(Nullable<int> vRecordnumber, bool AllRecords, object userState = null) {
            Task.Factory.StartNew(() => {
                Exception _Exception = null;
                Model.clsZipFile toGridValNew = null;
                int vCount = 0;

                if (!TwoTier)
                {
                    try
                    {
                        iTradeServiceClient proxy = ServiceFactory.CreateiTradeServiceClient();
                        toGridValNew = proxy.GetClScriptAddMargin(out vCount, vRecordnumber, AllRecords);
                    }
                    catch (Exception _ex)
                    {
                        _Exception = _ex;
                    }
                }
                else
                {
                    try
                    {
                        toGridValNew = new BLL.bllClientScripAdditionalMargin(CurrentUserObj).getbllClientAddMarView(vRecordnumber, AllRecords, out vCount);
                    }
                    catch (Exception _ex)
                    {
                        _Exception = _ex;
                    }
                }

                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this._GetClScriptAddMarginCompleted != null))
                    {
                        this._GetClScriptAddMarginCompleted(this, new GetClScriptAddMarginCompletedEventArgs(new object[] { toGridValNew, vCount }, _Exception, false, userState));
                    }
                }));
            });
        }
        
        public void GetClScriptAddMarginGridAsync(string ClientCode, string FirmDetails, object userState = null) {
            Task.Factory.StartNew(() => {
                Exception _Exception = null;
                Model.clsZipFile toGridValNew = null;

                if (!TwoTier)
                {
                    try
                    {
                        iTradeServiceClient proxy = ServiceFactory.CreateiTradeServiceClient();
                        toGridValNew = proxy.GetClScriptAddMarginGrid(ClientCode, FirmDetails);
                    }
                    catch (Exception _ex)
                    {
                        _Exception = _ex;
                    }
                }
                else
                {
                    try
                    {
                        toGridValNew = new BLL.bllClientScripAdditionalMargin(CurrentUserObj).getClientAddMarGrid(ClientCode, FirmDetails);
                    }
                    catch (Exception _ex)
                    {
                        _Exception = _ex;
                    }
                }

                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this._GetClScriptAddMarginGridCompleted != null))
                    {
                        this._GetClScriptAddMarginGridCompleted(this, new GetClScriptAddMarginGridCompletedEventArgs(new object[] { toGridValNew }, _Exception, false, userState));
                    }
                }));
            });
        }
        
        public void GetClientScriptMarginSearchAsync(Nullable<int> vRecordnumber, string tcSubString, string ViewState, object userState = null) {
            Task.Factory.StartNew(() => {
                Exception _Exception = null;
                Model.clsZipFile toGridValNew = null;
                int vCount = 0;

                if (!TwoTier)
                {
                    try
                    {
                        iTradeServiceClient proxy = ServiceFactory.CreateiTradeServiceClient();
                        toGridValNew = proxy.GetClientScriptMarginSearch(out vCount, vRecordnumber, tcSubString, ViewState);
                    }
                    catch (Exception _ex)
                    {
                        _Exception = _ex;
                    }
                }
                else
                {
                    try
                    {
                        toGridValNew = new BLL.bllClientScripAdditionalMargin(CurrentUserObj).getbllClientAddMarginSearch(vRecordnumber, tcSubString, ViewState, out vCount);
                    }
                    catch (Exception _ex)
                    {
                        _Exception = _ex;
                    }
                }

                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this._GetClientScriptMarginSearchCompleted != null))
                    {
                        this._GetClientScriptMarginSearchCompleted(this, new GetClientScriptMarginSearchCompletedEventArgs(new object[] { toGridValNew, vCount }, _Exception, false, userState));
                    }
                }));
            });
        }
        
        public void GetEquateInstrumentIDAsync(object userState = null) {

            Task.Factory.StartNew(() => {
                Exception _Exception = null;
                Model.clsZipFile toGridValNew = null;

                if (!TwoTier)
                {
                    try
                    {
                        iTradeServiceClient proxy = ServiceFactory.CreateiTradeServiceClient();
                        toGridValNew = proxy.GetEquateInstrumentID();
                    }
                    catch (Exception _ex)
                    {
                        _Exception = _ex;
                    }
                }
                else
                {
                    try
                    {
                        toGridValNew = new BLL.bllClientScripAdditionalMargin(CurrentUserObj).getbllEquateInstrumentCode();
                    }
                    catch (Exception _ex)
                    {
                        _Exception = _ex;
                    }
                }

                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this._GetEquateInstrumentIDCompleted != null))
                    {
                        this._GetEquateInstrumentIDCompleted(this, new GetEquateInstrumentIDCompletedEventArgs(new object[] { toGridValNew }, _Exception, false, userState));
                    }
                }));
            });
        }
        
        public void getclScAddiMarginSaveAsync(string lcFileUploadName, string cUserState, object userState = null) {
            Task.Factory.StartNew(() => {
                Exception _Exception = null;
                string toGridValNew = null;

                if (!TwoTier)
                {
                    try
                    {
                        iTradeServiceClient proxy = ServiceFactory.CreateiTradeServiceClient();
                        toGridValNew = proxy.getclScAddiMarginSave(lcFileUploadName, cUserState);
                    }
                    catch (Exception _ex)
                    {
                        _Exception = _ex;
                    }
                }
                else
                {
                    try
                    {
                        toGridValNew = new BLL.bllClientScripAdditionalMargin(CurrentUserObj).clScAdditionalMarginSave(lcFileUploadName, cUserState);
                    }
                    catch (Exception _ex)
                    {
                        _Exception = _ex;
                    }
                }

                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this._getclScAddiMarginSaveCompleted != null))
                    {
                        this._getclScAddiMarginSaveCompleted(this, new getclScAddiMarginSaveCompletedEventArgs(new object[] { toGridValNew }, _Exception, false, userState));
                    }
                }));
            });
        }
        
        public void getclientTermCodeAsync(string tcTermcode, object userState = null) {
            Task.Factory.StartNew(() => {
                Exception _Exception = null;
                bool toGridValNew = false;


                
                if (!TwoTier)
                {
                    try
                    {
                        iTradeServiceClient proxy = ServiceFactory.CreateiTradeServiceClient();
                        toGridValNew = proxy.getclientTermCode(tcTermcode);
                    }
                    catch (Exception _ex)
                    {
                        _Exception = _ex;
                    }
                }
                else
                {
                    try
                    {
                        toGridValNew = new BLL.bllClientScripAdditionalMargin(CurrentUserObj).getClientCheck(tcTermcode);
                    }
                    catch (Exception _ex)
                    {
                        _Exception = _ex;
                    }
                }
                
                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this._getclientTermCodeCompleted != null))
                    {
                        this._getclientTermCodeCompleted(this, new getclientTermCodeCompletedEventArgs(new object[] { toGridValNew }, _Exception, false, userState));
                    }
                }));
            });
        }
        
        public void InsertEquateSpanfiledetailsAsync(string credential, string[] fileName, string ExchangeCode, object userState = null) {
            Task.Factory.StartNew(() => {
                Exception _Exception = null;
                string toGridValNew = string.Empty;


                if (!TwoTier)
                {
                    try
                    {
                        iTradeServiceClient proxy = ServiceFactory.CreateiTradeServiceClient();
                        toGridValNew = proxy.InsertEquateSpanfiledetails(credential, new List<string>(fileName), ExchangeCode);
                    }
                    catch (Exception _ex)
                    {
                        _Exception = _ex;
                    }
                }
                else
                {
                    try
                    {
                        toGridValNew = new BLL.BLLValtetoScheduler().InsertEquateSpanfiledetails(fileName, ExchangeCode);
                    }
                    catch (Exception _ex)
                    {
                        _Exception = _ex;
                    }
                }

                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this._InsertEquateSpanfiledetailsCompleted != null))
                    {
                        this._InsertEquateSpanfiledetailsCompleted(this, new InsertEquateSpanfiledetailsCompletedEventArgs(new object[] { toGridValNew }, _Exception, false, userState));
                    }
                }));
            });
        }
             
        public void getScheduledJobLogAsync(object userState = null) {
            Task.Factory.StartNew(() => {
                Exception _Exception = null;
                Model.clsZipFile toGridValNew = null;


                if (!TwoTier)
                {
                    try
                    {
                        iTradeServiceClient proxy = ServiceFactory.CreateiTradeServiceClient();
                        toGridValNew = proxy.getScheduledJobLog();
                    }
                    catch (Exception _ex)
                    {
                        _Exception = _ex;
                    }
                }
                else
                {
                    try
                    {
                        toGridValNew = new BLL.BLLValtetoScheduler(CurrentUserObj).getScheduledJobLog();
                    }
                    catch (Exception _ex)
                    {
                        _Exception = _ex;
                    }
                }

                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this._getScheduledJobLogCompleted != null))
                    {
                        this._getScheduledJobLogCompleted(this, new getScheduledJobLogCompletedEventArgs(new object[] { toGridValNew }, _Exception, false, userState));
                    }
                }));
            });
        }

        public void InsertJobDetailsAsync(string fileName, bool isDelete, int naspuniqueid, object userState = null) {
            Task.Factory.StartNew(() => {
                Exception _Exception = null;
                Model.clsZipFile toGridValNew = null;


                if (!TwoTier)
                {
                    try
                    {
                        iTradeServiceClient proxy = ServiceFactory.CreateiTradeServiceClient();
                        toGridValNew = proxy.InsertJobDetails(fileName, isDelete, naspuniqueid);
                    }
                    catch (Exception _ex)
                    {
                        _Exception = _ex;
                    }
                }
                else
                {
                    try
                    {
                        toGridValNew = new BLL.BLLValtetoScheduler(CurrentUserObj).InsertJobDetails(fileName, isDelete, naspuniqueid);
                    }
                    catch (Exception _ex)
                    {
                        _Exception = _ex;
                    }
                }

                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this._InsertJobDetailsCompleted != null))
                    {
                        this._InsertJobDetailsCompleted(this, new InsertJobDetailsCompletedEventArgs(new object[] { toGridValNew }, _Exception, false, userState));
                    }
                }));
            });
        }

        public void GetFinishJobDetailsAsync(int jobFor, object userState = null) {
            Task.Factory.StartNew(() => {
                Exception _Exception = null;
                Model.clsZipFile toGridValNew = null;


                if (!TwoTier)
                {
                    try
                    {
                        iTradeServiceClient proxy = ServiceFactory.CreateiTradeServiceClient();
                        toGridValNew = proxy.GetFinishJobDetails(jobFor);
                    }
                    catch (Exception _ex)
                    {
                        _Exception = _ex;
                    }
                }
                else
                {
                    try
                    {
                        toGridValNew = new BLL.BLLValtetoScheduler(CurrentUserObj).GetFinishJobDetails(jobFor);
                    }
                    catch (Exception _ex)
                    {
                        _Exception = _ex;
                    }
                }

                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this._GetFinishJobDetailsCompleted != null))
                    {
                        this._GetFinishJobDetailsCompleted(this, new GetFinishJobDetailsCompletedEventArgs(new object[] { toGridValNew }, _Exception, false, userState));
                    }
                }));
            });
        }
        
        public void getOnlineOfflineDataAsync(object userState = null) {
            Task.Factory.StartNew(() => {
                Exception _Exception = null;
                Model.clsZipFile toGridValNew = null;


                if (!TwoTier)
                {
                    try
                    {
                        iTradeServiceClient proxy = ServiceFactory.CreateiTradeServiceClient();
                        toGridValNew = proxy.getOnlineOfflineData();
                    }
                    catch (Exception _ex)
                    {
                        _Exception = _ex;
                    }
                }
                else
                {
                    try
                    {
                        toGridValNew = new BLL.BLLValtetoScheduler(CurrentUserObj).getOnlineOfflineData();
                    }
                    catch (Exception _ex)
                    {
                        _Exception = _ex;
                    }
                }

                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this._getOnlineOfflineDataCompleted != null))
                    {
                        this._getOnlineOfflineDataCompleted(this, new getOnlineOfflineDataCompletedEventArgs(new object[] { toGridValNew }, _Exception, false, userState));
                    }
                }));
            });
        }
        
        public void getjobsAsync(int jobFor, object userState = null) {
            Task.Factory.StartNew(() => {
                Exception _Exception = null;
                Model.clsZipFile toGridValNew = null;


                if (!TwoTier)
                {
                    try
                    {
                        iTradeServiceClient proxy = ServiceFactory.CreateiTradeServiceClient();
                        toGridValNew = proxy.getjobs(jobFor);
                    }
                    catch (Exception _ex)
                    {
                        _Exception = _ex;
                    }
                }
                else
                {
                    try
                    {
                        toGridValNew = new BLL.BLLValtetoScheduler(CurrentUserObj).getjobs(jobFor);
                    }
                    catch (Exception _ex)
                    {
                        _Exception = _ex;
                    }
                }

                Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this._getjobsCompleted != null))
                    {
                        this._getjobsCompleted(this, new getjobsCompletedEventArgs(new object[] { toGridValNew }, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
