namespace FenraTo.MasterProxy {
    using System;
    
    
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterProxy.MasterService>, MasterProxy.MasterService {
        
        /// <summary>
        /// Each method here only starts the remote call on a task from Task.Factory.StartNew and
        /// returns at once. The method returns void and the task is not kept, so the caller never
        /// sees the service's reply or when the call ends. The userState argument is accepted but
        /// never passed on.
        /// </summary>
        public void getProspClientDetailsAsync(object userState = null) {
            // base.Channel is read inside the lambda, so the channel is fetched when the task
            // runs, not when this method is called. Any exception from the channel or the service
            // stays on the discarded task and never reaches the caller.
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.getProspClientDetails()));
        }

        /// <summary>
        /// The parameter object is captured by reference in the lambda. Changes the caller makes
        /// after this returns, but before the task runs, are sent to the service.
        /// </summary>
        public void ExProcProsClientMastAsync(Model.ProspClientMastParam vGetProcPrClientParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.ExProcProsClientMast(vGetProcPrClientParam, UserAction)));
        }

        /// <summary>
        /// Calls started one after another are not ordered. A save and the read that follows it may
        /// reach the service in either order.
        /// </summary>
        public void getCategoryDetailsAsync(string Option, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.getCategoryDetails(Option)));
        }

        public void getDirectClientMasterDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.getDirectClientMasterDetails()));
        }

        /// <summary>
        /// DPMainString is forwarded without change. An empty or null string reaches the service as
        /// is.
        /// </summary>
        public void GetDiectDPmasterAsync(string DPMainString, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.GetDiectDPmaster(DPMainString)));
        }

        public void GetMainClientAsync(string ClientMainString, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.GetMainClient(ClientMainString)));
        }

        public void GetInstitutionalClientAsync(string ClientMainString, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.GetInstitutionalClient(ClientMainString)));
        }

        public void ExProcDirectClientMastAsync(Model.DirectClientMParam vGetProcsDirectclientParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.ExProcDirectClientMast(vGetProcsDirectclientParam, UserAction)));
        }

        /// <summary>
        /// This uses the same selection arguments as getEmailFaxAutomateGridAsync but without
        /// tcMainstring and DosReport. The order still has to match this operation's own contract.
        /// </summary>
        public void GetDosDirectClientMasterAsync(string tcfilename, string ctxtAlphaSelFrom, string ctxtAlphaSelTo, string ctxtCompNamFrom, string ctxtCompNamTo, string UDSstr, int tncopies, int tnFileType, int redAlpha, int redRange, int redUds, int chkEntAcc, int chkAlphaSel, string tcFirmname, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.GetDosDirectClientMaster(tcfilename, ctxtAlphaSelFrom, ctxtAlphaSelTo, ctxtCompNamFrom, ctxtCompNamTo, UDSstr, tncopies, tnFileType, redAlpha, redRange, redUds, chkEntAcc, chkAlphaSel, tcFirmname)));
        }

        /// <summary>
        /// vRecordnumber may be null and is passed straight through with the flags.
        /// </summary>
        public void GetCommodityTurnOverViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.GetCommodityTurnOverView(vRecordnumber, AllRecords, SearchRecord, lcOownCode, tcOptionType)));
        }

        /// <summary>
        /// p_Error is sent to the service as an input string. Any value the service produces for it
        /// is not returned to the caller here.
        /// </summary>
        public void GetCommodityTurnOverBrowseAsync(string tcMainstring, string tcSubstring, string tcOptionType, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.GetCommodityTurnOverBrowse(tcMainstring, tcSubstring, tcOptionType, p_Error)));
        }

        public void GetCommodityTurnOverExtraDetailAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.GetCommodityTurnOverExtraDetail()));
        }

        /// <summary>
        /// Despite the Get prefix, this sends UserAction with the parameter object, the same
        /// pattern as the ExProc methods. As elsewhere, no result comes back.
        /// </summary>
        public void GetCommodityTurnOverUpdateAsync(Model.CommodityTurnOverParam vCommodityTurnOverParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.GetCommodityTurnOverUpdate(vCommodityTurnOverParam, UserAction)));
        }

        public void GetCommoditySpecificViewAsync(System.Nullable<int> vRecordnumber, bool AllRecords, bool SearchRecord, string lcOownCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(new System.Action(() => base.Channel.GetCommoditySpecificView(vRecordnumber, AllRecords, SearchRecord, lcOownCode)));
        }
    }
}
