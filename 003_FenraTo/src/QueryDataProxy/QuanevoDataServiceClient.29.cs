#pragma warning disable 1591

namespace FenraTo.QueryDataProxy {
    using System;
    using System.ServiceModel;
    
    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<QuanevoDataService>, QuanevoDataService {
        
        public System.Threading.Tasks.Task<Model.clsZipFile> NbfcctrlAsync(int tnClearbalance, int tnClearstocks, string tcFirmFilter, System.DateTime tdPoadate, System.DateTime tdFinancedate, System.DateTime tdMarketdate, int tnTransfermodeclearance, string tcClientcode) {
            if (this.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
            QuanevoDataService QuanevoDataClient = ServiceFactory.CreateQuanevoDataClient();
            return QuanevoDataClient.NbfcctrlAsync(tnClearbalance, tnClearstocks, tcFirmFilter, tdPoadate, tdFinancedate, tdMarketdate, tnTransfermodeclearance, tcClientcode);
        }

        public void NbfcctrlAsync(int tnClearbalance, int tnClearstocks, string tcFirmFilter, System.DateTime tdPoadate, System.DateTime tdFinancedate, System.DateTime tdMarketdate, int tnTransfermodeclearance, string tcClientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate { 
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var QuanevoDataClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = QuanevoDataClient.Nbfcctrl(tnClearbalance, tnClearstocks, tcFirmFilter, tdPoadate, tdFinancedate, tdMarketdate, tnTransfermodeclearance, tcClientcode);
                     }                   
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { 
                if((this.NbfcctrlCompleted != null)) {
                        this.NbfcctrlCompleted(this, new NbfcctrlCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));                  
            });
        }
        
        public System.Threading.Tasks.Task<Model.clsZipFile> IVRLogDetailsAsync(System.DateTime tdStartDate, System.DateTime tdEndDate, string LDClientCode, string CDSLCode, string NSDLCode) {
            if (this.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
            QuanevoDataService QuanevoDataClient = ServiceFactory.CreateQuanevoDataClient();
            return QuanevoDataClient.IVRLogDetailsAsync(tdStartDate, tdEndDate, LDClientCode, CDSLCode, NSDLCode);
        }
        
        public void IVRLogDetailsAsync(System.DateTime tdStartDate, System.DateTime tdEndDate, string LDClientCode, string CDSLCode, string NSDLCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate { 
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var QuanevoDataClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = QuanevoDataClient.IVRLogDetails(tdStartDate, tdEndDate, LDClientCode, CDSLCode, NSDLCode);
                     }                   
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { 
                if((this.IVRLogDetailsCompleted != null)) {
                        this.IVRLogDetailsCompleted(this, new IVRLogDetailsCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));                  
            });
        }
        
        public System.Threading.Tasks.Task<System.Collections.Generic.List<string>> GetRolesDetailsAsync(string AddRole, string EditRole, string DeleteRole) {
            if (this.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
            QuanevoDataService QuanevoDataClient = ServiceFactory.CreateQuanevoDataClient();
            return QuanevoDataClient.GetRolesDetailsAsync(AddRole, EditRole, DeleteRole);
        }
        
        public void GetRolesDetailsAsync(string AddRole, string EditRole, string DeleteRole, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate { 
                System.Exception _Exception = null;
                System.Collections.Generic.List<string> mResult = new System.Collections.Generic.List<string>();
                try {
                    if (this.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var QuanevoDataClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = QuanevoDataClient.GetRolesDetails(AddRole, EditRole, DeleteRole);
                     }                   
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { 
                if((this.GetRolesDetailsCompleted != null)) {
                        this.GetRolesDetailsCompleted(this, new GetRolesDetailsCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));                  
            });
        }
        
        public System.Threading.Tasks.Task<Model.clsZipFile> getProbableBreakAsync(Model.ShortageDeliveryEntity param) {
            if (this.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
            QuanevoDataService QuanevoDataClient = ServiceFactory.CreateQuanevoDataClient();
            return QuanevoDataClient.getProbableBreakAsync(param);
        }
        
        public void getProbableBreakAsync(Model.ShortageDeliveryEntity param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate { 
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var QuanevoDataClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = QuanevoDataClient.getProbableBreak(param);
                     }                   
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { 
                if((this.getProbableBreakCompleted != null)) {
                        this.getProbableBreakCompleted(this, new getProbableBreakCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));                  
            });
        }
        
        public System.Threading.Tasks.Task<Model.clsZipFile> getExchProbableBreakAsync(Model.ShortageDeliveryEntity param) {
            if (this.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
            QuanevoDataService QuanevoDataClient = ServiceFactory.CreateQuanevoDataClient();
            return QuanevoDataClient.getExchProbableBreakAsync(param);
        }
        
        public void getExchProbableBreakAsync(Model.ShortageDeliveryEntity param, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate { 
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (this.TwoTier) { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {
                        var QuanevoDataClient = ServiceFactory.CreateQuanevoDataClient();
                        mResult = QuanevoDataClient.getExchProbableBreak(param);
                     }                   
                }
                catch (System.Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => { 
                if((this.getExchProbableBreakCompleted != null)) {
                        this.getExchProbableBreakCompleted(this, new getExchProbableBreakCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));                  
            });
        }
    }
    }

#pragma warning restore 1591
