/*
 * Runs each master-data operation on a thread-pool thread and reports back through a matching
 * Completed event raised on the WPF UI dispatcher. When its work item runs, each method reads
 * TwoTier. If it is true, the method builds a local BLL object with CurrentUserObj and calls it
 * directly. Otherwise it gets a channel from ServiceFactory.CreateMasterClient and calls the
 * remote service. Any exception is caught and handed on with the event instead of being thrown,
 * together with whatever start values the outputs still hold. Two methods also read and update the
 * shared RoleButtonArrey and RoleButton members, so overlapping calls to them affect each other's
 * stored values.
 */
namespace FenraTo.MasterProxy { 
    /// <summary>
    /// This class implements a strongly-typed proxy for calling a service remotely.
    /// </summary>
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
        
        /// <summary>
        /// Saves an introducer record, and the completion gets the result string and the message
        /// text. The method returns as soon as the work is queued. Callers must subscribe to
        /// SetIntroducerMasterCompleted and can use userState to tell overlapping calls apart,
        /// since they finish in no fixed order.
        /// </summary>
        public void SetIntroducerMasterAsync(Model.FullIntroducerMaster vIntroducerParam, string UserAction, object userState = null) {
            // Captures the instance for the worker lambda, which reads TwoTier and CurrentUserObj
            // through it when the work item runs, not when this method is called.
            MasterServiceClient client = this;
            
            // The queued lambda does not rethrow. Any failure inside the try ends up in
            // _Exception, and the completion is posted after the try whether or not the call
            // succeeded.
            System.Threading.ThreadPool.QueueUserWorkItem(e => {
                // _Exception stays null on success. A handler should check it before trusting the
                // outputs, which keep their start values when the call failed.
                System.Exception _Exception = null;
                // Starts as string.Empty, while the other Set methods here start with null, so a
                // failed introducer save completes with an empty result string rather than null.
                string mResult = string.Empty;
                // The local layer fills gMessage by ref and the remote contract by out, so it can
                // still be empty if the call throws before writing it.
                string gMessage = string.Empty;
                try {
                    // TwoTier chooses in-process BLL calls over the remote service. Both paths
                    // take the same values but in a different order: the output comes last as ref
                    // locally and first as out remotely.
                    if (client.TwoTier)
                    {
                        mResult = new BLL.bllIntroducerMaster(client.CurrentUserObj).SetIntroducerMaster(vIntroducerParam, UserAction, ref gMessage);
                    }
                    else
                    {
                        // Every call asks ServiceFactory for its own channel, and nothing in this
                        // file keeps it between calls.
                        var channel = ServiceFactory.CreateMasterClient();
                        mResult = channel.SetIntroducerMaster(out gMessage, vIntroducerParam, UserAction);
                    }
                }
                catch (System.Exception ex) { _Exception = ex; }
                // The event is read on the UI thread when the posted delegate runs, so a handler
                // added after this method returned but before the work finished still fires. The
                // outputs are packed as [result, message]. Application.Current must exist at this
                // point, and this call sits outside the try.
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => { if (this.SetIntroducerMasterCompleted != null) this.SetIntroducerMasterCompleted(this, new SetIntroducerMasterCompletedEventArgs(new object[] { mResult, gMessage }, _Exception, false, userState)); }));
            });
        }
        
        /// <summary>
        /// Fetches team leader records. vRecordnumber, AllRecords, vCourierCode and tcOptionType go
        /// to either tier unchanged, and the completion gets the Model.clsZipFile result and a
        /// record count.
        /// </summary>
        public void GetTeamLeaderMasterAsync(System.Nullable<int> vRecordnumber, bool AllRecords, string vCourierCode, string tcOptionType, object userState = null) {
            MasterServiceClient client = this;
            
            System.Threading.ThreadPool.QueueUserWorkItem(e => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Starts at 0 and is filled by the called layer, so a call that throws before
                // writing it completes with a count of 0.
                int vCount = 0;
                try {
                    if (client.TwoTier)
                    {
                        // Local tier: a new bllTeamLeaderMaster is built for each call with the
                        // current user object and fills vCount through ref.
                        mResult = new BLL.bllTeamLeaderMaster(client.CurrentUserObj).GetTeamLeaderMaster(vRecordnumber, AllRecords, vCourierCode, tcOptionType, ref vCount);
                    }
                    else
                    {
                        var channel = ServiceFactory.CreateMasterClient();
                        mResult = channel.GetTeamLeaderMaster(out vCount, vRecordnumber, AllRecords, vCourierCode, tcOptionType);
                    }
                }
                catch (System.Exception ex) { _Exception = ex; }
                // Packs [result, count]. On failure the result is null and the count is whatever
                // was written before the throw.
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => { if (this.GetTeamLeaderMasterCompleted != null) this.GetTeamLeaderMasterCompleted(this, new GetTeamLeaderMasterCompletedEventArgs(new object[] { mResult, vCount }, _Exception, false, userState)); }));
            });
        }
        
        /// <summary>
        /// Saves a team leader record in the same way as SetIntroducerMasterAsync, except that a
        /// failed call completes with a null result instead of an empty string.
        /// </summary>
        public void SetTeamLeaderMasterAsync(Model.FullTeamLederMaster vTeamLeaderMasterParam, string UserAction, object userState = null) {
            MasterServiceClient client = this;
            
            System.Threading.ThreadPool.QueueUserWorkItem(e => {
                System.Exception _Exception = null;
                string mResult = null;
                string gMessage = string.Empty;
                try {
                    if (client.TwoTier)
                    {
                        mResult = new BLL.bllTeamLeaderMaster(client.CurrentUserObj).SetTeamLeaderMaster(vTeamLeaderMasterParam, UserAction, ref gMessage);
                    }
                    else
                    {
                        var channel = ServiceFactory.CreateMasterClient();
                        mResult = channel.SetTeamLeaderMaster(out gMessage, vTeamLeaderMasterParam, UserAction);
                    }
                }
                catch (System.Exception ex) { _Exception = ex; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => { if (this.SetTeamLeaderMasterCompleted != null) this.SetTeamLeaderMasterCompleted(this, new SetTeamLeaderMasterCompletedEventArgs(new object[] { mResult, gMessage }, _Exception, false, userState)); }));
            });
        }

        /// <summary>
        /// Fetches reference master records and also refreshes the shared role-button state, and
        /// the completion gets [result, count, role list]. This is one of two methods here that
        /// write RoleButton. When calls overlap, the one that finishes last leaves its values in
        /// the shared members.
        /// </summary>
        public void GetReferenceMasterAsync(System.Nullable<int> vRecordnumber, bool AllRecords, string vCourierCode, object userState = null) {
            MasterServiceClient client = this;
            
            System.Threading.ThreadPool.QueueUserWorkItem(e => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                int vCount = 0;
                // Snapshots the shared members into per-call locals when the work runs. The local
                // tier then passes roleButtonArrey by ref, so the BLL writes into this call's
                // variable, not the shared member.
                var roleButtonArrey = client.RoleButtonArrey;
                // Both tiers replace this starting value on success. It only reaches the
                // completion when the call throws first, so a failed call reports the role list
                // that was already stored.
                var roleButton = client.RoleButton;
                try {
                    if (client.TwoTier)
                    {
                        // The local layer fills this call's copy of RoleButtonArrey by reference,
                        // and the next line builds RoleButton from it. Completion handlers only ever
                        // read RoleButton, so both tiers must end with that value set.
                        mResult = new BLL.bllReferenceMaster(client.CurrentUserObj).GetReferenceMaster(vRecordnumber, AllRecords, vCourierCode, ref vCount, ref roleButtonArrey);
                        // The List constructor throws ArgumentNullException if the BLL leaves
                        // roleButtonArrey null. That exception lands in _Exception and skips both
                        // stores that follow.
                        roleButton = new System.Collections.Generic.List<string>(roleButtonArrey);
                        // Written back only in the local tier, so the next call's snapshot starts
                        // from the array this call received. The remote tier leaves
                        // RoleButtonArrey as it was.
                        client.RoleButtonArrey = roleButtonArrey;
                    }
                    else
                    {
                        var channel = ServiceFactory.CreateMasterClient();
                        // In the remote tier the out parameter writes into this call's own copy,
                        // which is then stored in the RoleButton field.
                        mResult = channel.GetReferenceMaster(out vCount, out roleButton, vRecordnumber, AllRecords, vCourierCode);
                    }
                    // Runs after either branch but inside the try, so the shared RoleButton
                    // changes only when the call, and locally the list copy, succeeded.
                    client.RoleButton = roleButton;
                }
                catch (System.Exception ex) { _Exception = ex; }
                // The role list passed on is this call's own copy, captured by the delegate.
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => { if (this.GetReferenceMasterCompleted != null) this.GetReferenceMasterCompleted(this, new GetReferenceMasterCompletedEventArgs(new object[] { mResult, vCount, roleButton }, _Exception, false, userState)); }));
            });
        }
        
        /// <summary>
        /// Fetches a state list through GenerateStateList on bllReferenceMaster locally or
        /// GenerateRefStateList remotely. The names differ, but both results go out as a
        /// single-item array, null on failure.
        /// </summary>
        public void GenerateRefStateListAsync(object userState = null) {
            MasterServiceClient client = this;
            
            System.Threading.ThreadPool.QueueUserWorkItem(e => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (client.TwoTier)
                    { 
                        mResult = new BLL.bllReferenceMaster(client.CurrentUserObj).GenerateStateList(); 
                    }
                    else
                    {
                        var channel = ServiceFactory.CreateMasterClient();
                        mResult = channel.GenerateRefStateList();
                    }
                }
                catch (System.Exception ex) { _Exception = ex; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => { if (this.GenerateRefStateListCompleted != null) this.GenerateRefStateListCompleted(this, new GenerateRefStateListCompletedEventArgs(new object[] { mResult }, _Exception, false, userState)); }));
            });
        }
        
        /// <summary>
        /// Saves a reference master record. The completion gets [result, message], with a null
        /// result if the call throws.
        /// </summary>
        public void SetReferenceMasterAsync(Model.getReferenceMaster vReferenceMasterParam, string UserAction, object userState = null) {
            MasterServiceClient client = this;
            
            System.Threading.ThreadPool.QueueUserWorkItem(e => {
                System.Exception _Exception = null;
                string mResult = null;
                string gMessage = string.Empty;
                try {
                    if (client.TwoTier)
                    {
                        mResult = new BLL.bllReferenceMaster(client.CurrentUserObj).SetReferenceMaster(vReferenceMasterParam, UserAction, ref gMessage);
                    }
                    else
                    {
                        var channel = ServiceFactory.CreateMasterClient();
                        mResult = channel.SetReferenceMaster(out gMessage, vReferenceMasterParam, UserAction);
                    }
                }
                catch (System.Exception ex) { _Exception = ex; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => { if (this.SetReferenceMasterCompleted != null) this.SetReferenceMasterCompleted(this, new SetReferenceMasterCompletedEventArgs(new object[] { mResult, gMessage }, _Exception, false, userState)); }));
            });
        }        
        
        /// <summary>
        /// GetOccupationAsync, GetDesignationAsync, GetAddProofAsync and GetFatcaMastersAsync share
        /// one shape: no arguments, a new bllReferenceMaster per call locally or a no-argument
        /// channel call remotely, and a single-item result array that holds null on failure.
        /// </summary>
        public void GetOccupationAsync(object userState = null) {
            MasterServiceClient client = this;
            
            System.Threading.ThreadPool.QueueUserWorkItem(e => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (client.TwoTier)
                    { 
                        mResult = new BLL.bllReferenceMaster(client.CurrentUserObj).GetOccupation(); 
                    }
                    else
                    {
                        var channel = ServiceFactory.CreateMasterClient();
                        mResult = channel.GetOccupation();
                    }
                }
                catch (System.Exception ex) { _Exception = ex; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => { if (this.GetOccupationCompleted != null) this.GetOccupationCompleted(this, new GetOccupationCompletedEventArgs(new object[] { mResult }, _Exception, false, userState)); }));
            });
        }
        
        /// <summary>
        /// Same pattern as GetOccupationAsync, calling GetDesignation in both tiers and raising
        /// GetDesignationCompleted.
        /// </summary>
        public void GetDesignationAsync(object userState = null) {
            MasterServiceClient client = this;
            
            System.Threading.ThreadPool.QueueUserWorkItem(e => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (client.TwoTier)
                    { 
                        mResult = new BLL.bllReferenceMaster(client.CurrentUserObj).GetDesignation(); 
                    }
                    else
                    {
                        var channel = ServiceFactory.CreateMasterClient();
                        mResult = channel.GetDesignation();
                    }
                }
                catch (System.Exception ex) { _Exception = ex; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => { if (this.GetDesignationCompleted != null) this.GetDesignationCompleted(this, new GetDesignationCompletedEventArgs(new object[] { mResult }, _Exception, false, userState)); }));
            });
        }
        
        /// <summary>
        /// Same pattern as GetOccupationAsync, calling GetAddProof in both tiers.
        /// </summary>
        public void GetAddProofAsync(object userState = null) {
            MasterServiceClient client = this;
            
            System.Threading.ThreadPool.QueueUserWorkItem(e => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (client.TwoTier)
                    { 
                        mResult = new BLL.bllReferenceMaster(client.CurrentUserObj).GetAddProof(); 
                    }
                    else
                    {
                        var channel = ServiceFactory.CreateMasterClient();
                        mResult = channel.GetAddProof();
                    }
                }
                catch (System.Exception ex) { _Exception = ex; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => { if (this.GetAddProofCompleted != null) this.GetAddProofCompleted(this, new GetAddProofCompletedEventArgs(new object[] { mResult }, _Exception, false, userState)); }));
            });
        }
        
        /// <summary>
        /// Same pattern as GetOccupationAsync, calling GetFatcaMasters in both tiers.
        /// </summary>
        public void GetFatcaMastersAsync(object userState = null) {
            MasterServiceClient client = this;
            
            System.Threading.ThreadPool.QueueUserWorkItem(e => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (client.TwoTier)
                    { 
                        mResult = new BLL.bllReferenceMaster(client.CurrentUserObj).GetFatcaMasters(); 
                    }
                    else
                    {
                        var channel = ServiceFactory.CreateMasterClient();
                        mResult = channel.GetFatcaMasters();
                    }
                }
                catch (System.Exception ex) { _Exception = ex; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => { if (this.GetFatcaMastersCompleted != null) this.GetFatcaMastersCompleted(this, new GetFatcaMastersCompletedEventArgs(new object[] { mResult }, _Exception, false, userState)); }));
            });
        }
        
        /// <summary>
        /// Fetches relationship master records through bllRelationshipMaster locally. It takes the
        /// same four filters and gives the same [result, count] completion as
        /// GetTeamLeaderMasterAsync.
        /// </summary>
        public void GetRelationshipMasterAsync(System.Nullable<int> vRecordnumber, bool AllRecords, string vCourierCode, string tcOptionType, object userState = null) {
            MasterServiceClient client = this;
            
            System.Threading.ThreadPool.QueueUserWorkItem(e => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                int vCount = 0;
                try {
                    if (client.TwoTier)
                    {
                        mResult = new BLL.bllRelationshipMaster(client.CurrentUserObj).GetRelationshipMaster(vRecordnumber, AllRecords, vCourierCode, tcOptionType, ref vCount);
                    }
                    else
                    {
                        var channel = ServiceFactory.CreateMasterClient();
                        mResult = channel.GetRelationshipMaster(out vCount, vRecordnumber, AllRecords, vCourierCode, tcOptionType);
                    }
                }
                catch (System.Exception ex) { _Exception = ex; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => { if (this.GetRelationshipMasterCompleted != null) this.GetRelationshipMasterCompleted(this, new GetRelationshipMasterCompletedEventArgs(new object[] { mResult, vCount }, _Exception, false, userState)); }));
            });
        }
        
        /// <summary>
        /// Saves a relationship master record. gMessage starts empty, and a failure completes with
        /// a null result.
        /// </summary>
        public void SetRelationshipMasterAsync(Model.GetRelationshipMaster vRelationshipMasterParam, string UserAction, object userState = null) {
            MasterServiceClient client = this;
            
            System.Threading.ThreadPool.QueueUserWorkItem(e => {
                System.Exception _Exception = null;
                string mResult = null;
                string gMessage = string.Empty;
                try {
                    if (client.TwoTier)
                    {
                        mResult = new BLL.bllRelationshipMaster(client.CurrentUserObj).SetRelationshipMaster(vRelationshipMasterParam, UserAction, ref gMessage);
                    }
                    else
                    {
                        var channel = ServiceFactory.CreateMasterClient();
                        mResult = channel.SetRelationshipMaster(out gMessage, vRelationshipMasterParam, UserAction);
                    }
                }
                catch (System.Exception ex) { _Exception = ex; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => { if (this.SetRelationshipMasterCompleted != null) this.SetRelationshipMasterCompleted(this, new SetRelationshipMasterCompletedEventArgs(new object[] { mResult, gMessage }, _Exception, false, userState)); }));
            });
        }

        
        /// <summary>
        /// Fetches product master records filtered by vProductCode where the other Get methods take
        /// a courier code. The completion gets [result, count], and the count stays 0 if the call
        /// fails first.
        /// </summary>
        public void GetFullProductMasterAsync(System.Nullable<int> vRecordnumber, bool AllRecords, string vProductCode, string tcOptionType, object userState = null) {
            MasterServiceClient client = this;
            
            System.Threading.ThreadPool.QueueUserWorkItem(e => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                int vCount = 0;
                try {
                    if (client.TwoTier)
                    {
                        mResult = new BLL.bllProductMaster(client.CurrentUserObj).GetFullProductMaster(vRecordnumber, AllRecords, vProductCode, tcOptionType, ref vCount);
                    }
                    else
                    {
                        var channel = ServiceFactory.CreateMasterClient();
                        mResult = channel.GetFullProductMaster(out vCount, vRecordnumber, AllRecords, vProductCode, tcOptionType);
                    }
                }
                catch (System.Exception ex) { _Exception = ex; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => { if (this.GetFullProductMasterCompleted != null) this.GetFullProductMasterCompleted(this, new GetFullProductMasterCompletedEventArgs(new object[] { mResult, vCount }, _Exception, false, userState)); }));
            });
        }
        
        /// <summary>
        /// Saves a product master record with the same [result, message] completion and
        /// null-on-failure result as the other Set methods.
        /// </summary>
        public void SetProductMasterAsync(Model.GetProductMaster vProductParam, string UserAction, object userState = null) {
            MasterServiceClient client = this;
            
            System.Threading.ThreadPool.QueueUserWorkItem(e => {
                System.Exception _Exception = null;
                string mResult = null;
                string gMessage = string.Empty;
                try {
                    if (client.TwoTier)
                    {
                        mResult = new BLL.bllProductMaster(client.CurrentUserObj).SetProductMaster(vProductParam, UserAction, ref gMessage);
                    }
                    else
                    {
                        var channel = ServiceFactory.CreateMasterClient();
                        mResult = channel.SetProductMaster(out gMessage, vProductParam, UserAction);
                    }
                }
                catch (System.Exception ex) { _Exception = ex; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => { if (this.SetProductMasterCompleted != null) this.SetProductMasterCompleted(this, new SetProductMasterCompletedEventArgs(new object[] { mResult, gMessage }, _Exception, false, userState)); }));
            });
        }

        /// <summary>
        /// Calls Remissierorderpasson on bllOrderPassonVariation locally and
        /// GetRemissierorderpasson remotely. The names differ, but both give one result packed for
        /// the completion.
        /// </summary>
        public void GetRemissierorderpassonAsync(object userState = null) {
            MasterServiceClient client = this;
            
            System.Threading.ThreadPool.QueueUserWorkItem(e => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (client.TwoTier)
                    { 
                        mResult = new BLL.bllOrderPassonVariation(client.CurrentUserObj).Remissierorderpasson(); 
                    }
                    else
                    {
                        var channel = ServiceFactory.CreateMasterClient();
                        mResult = channel.GetRemissierorderpasson();
                    }
                }
                catch (System.Exception ex) { _Exception = ex; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => { if (this.GetRemissierorderpassonCompleted != null) this.GetRemissierorderpassonCompleted(this, new GetRemissierorderpassonCompletedEventArgs(new object[] { mResult }, _Exception, false, userState)); }));
            });
        }
        
        /// <summary>
        /// Passes both file-name strings unchanged to RemissierOrderUpload locally or
        /// RemiserFileUpload remotely. The string result stays null if the call fails.
        /// </summary>
        public void RemiserFileUploadAsync(string lcFileName, string tcmainfilename, object userState = null) {
            MasterServiceClient client = this;
            
            System.Threading.ThreadPool.QueueUserWorkItem(e => {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (client.TwoTier)
                    { 
                        mResult = new BLL.bllOrderPassonVariation(client.CurrentUserObj).RemissierOrderUpload(lcFileName, tcmainfilename); 
                    }
                    else
                    {
                        var channel = ServiceFactory.CreateMasterClient();
                        mResult = channel.RemiserFileUpload(lcFileName, tcmainfilename);
                    }
                }
                catch (System.Exception ex) { _Exception = ex; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => { if (this.RemiserFileUploadCompleted != null) this.RemiserFileUploadCompleted(this, new RemiserFileUploadCompletedEventArgs(new object[] { mResult }, _Exception, false, userState)); }));
            });
        }
        
        /// <summary>
        /// Same shape as RemiserFileUploadAsync, calling BulkRemiOrdUpload in both tiers with both
        /// file names unchanged.
        /// </summary>
        public void BulkRemiOrdUploadAsync(string lcFileName, string tcmainfilename, object userState = null) {
            MasterServiceClient client = this;
            
            System.Threading.ThreadPool.QueueUserWorkItem(e => {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (client.TwoTier)
                    { 
                        mResult = new BLL.bllOrderPassonVariation(client.CurrentUserObj).BulkRemiOrdUpload(lcFileName, tcmainfilename); 
                    }
                    else
                    {
                        var channel = ServiceFactory.CreateMasterClient();
                        mResult = channel.BulkRemiOrdUpload(lcFileName, tcmainfilename);
                    }
                }
                catch (System.Exception ex) { _Exception = ex; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => { if (this.BulkRemiOrdUploadCompleted != null) this.BulkRemiOrdUploadCompleted(this, new BulkRemiOrdUploadCompletedEventArgs(new object[] { mResult }, _Exception, false, userState)); }));
            });
        }
        
        /// <summary>
        /// Fetches margin view data through bllOdinVarMargin. It takes no code filter, only
        /// RecordNum, AllRecords and tcOptionType, and completes with [result, count].
        /// </summary>
        public void OdinMarginDataViewAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType, object userState = null) {
            MasterServiceClient client = this;
            
            System.Threading.ThreadPool.QueueUserWorkItem(e => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                int vCount = 0;
                try {
                    if (client.TwoTier)
                    {
                        mResult = new BLL.bllOdinVarMargin(client.CurrentUserObj).OdinMarginDataView(RecordNum, AllRecords, tcOptionType, ref vCount);
                    }
                    else
                    {
                        var channel = ServiceFactory.CreateMasterClient();
                        mResult = channel.OdinMarginDataView(out vCount, RecordNum, AllRecords, tcOptionType);
                    }
                }
                catch (System.Exception ex) { _Exception = ex; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => { if (this.OdinMarginDataViewCompleted != null) this.OdinMarginDataViewCompleted(this, new OdinMarginDataViewCompletedEventArgs(new object[] { mResult, vCount }, _Exception, false, userState)); }));
            });
        }
        
        /// <summary>
        /// Saves margin parameters through odinMarginSave locally or OdinMarginSave remotely.
        /// Modvarmarginparam and cCalledFor pass unchanged to either tier, and the single result is
        /// null on failure.
        /// </summary>
        public void OdinMarginSaveAsync(Model.modOdionVarMarginParam Modvarmarginparam, string cCalledFor, object userState = null) {
            MasterServiceClient client = this;
            
            System.Threading.ThreadPool.QueueUserWorkItem(e => {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    if (client.TwoTier)
                    { 
                        mResult = new BLL.bllOdinVarMargin(client.CurrentUserObj).odinMarginSave(Modvarmarginparam, cCalledFor); 
                    }
                    else
                    {
                        var channel = ServiceFactory.CreateMasterClient();
                        mResult = channel.OdinMarginSave(Modvarmarginparam, cCalledFor);
                    }
                }
                catch (System.Exception ex) { _Exception = ex; }
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => { if (this.OdinMarginSaveCompleted != null) this.OdinMarginSaveCompleted(this, new OdinMarginSaveCompletedEventArgs(new object[] { mResult }, _Exception, false, userState)); }));
            });
        }
        
        /// <summary>
        /// Fetches records through GetCMSBank locally or GetCmsBank remotely. It refreshes
        /// RoleButton and RoleButtonArrey the same way GetReferenceMasterAsync does and completes
        /// with [result, count, role list].
        /// </summary>
        public void GetCmsBankAsync(System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptionName, object userState = null) {
            MasterServiceClient client = this;
            
            System.Threading.ThreadPool.QueueUserWorkItem(e => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                int vCount = 0;
                // Per-call snapshots of the shared members. As in GetReferenceMasterAsync, they
                // are what the completion reports if the call fails before replacing them.
                var roleButtonArrey = client.RoleButtonArrey;
                var roleButton = client.RoleButton;
                try {
                    if (client.TwoTier)
                    {
                        // Fills vCount and roleButtonArrey by ref, and the next line copies the
                        // array into a new list for RoleButton.
                        mResult = new BLL.bllCmsBank(client.CurrentUserObj).GetCMSBank(vRecordnumber, AllRecords, tcOptionName, ref vCount, ref roleButtonArrey);
                        roleButton = new System.Collections.Generic.List<string>(roleButtonArrey);
                        // Stored back only in the local tier, so later snapshots start from this
                        // array.
                        client.RoleButtonArrey = roleButtonArrey;
                    }
                    else
                    {
                        var channel = ServiceFactory.CreateMasterClient();
                        // The out argument writes into this call's own copy, which is then stored
                        // in the RoleButton field.
                        mResult = channel.GetCmsBank(out vCount, out roleButton, vRecordnumber, AllRecords, tcOptionName);
                    }
                    // Inside the try after both branches, so a failed call leaves the shared
                    // RoleButton unchanged.
                    client.RoleButton = roleButton;
                }
                catch (System.Exception ex) { _Exception = ex; }
                // The completion gets this call's own roleButton local, not the shared field, so a
                // later overlapping call that writes RoleButton does not change what this handler
                // receives.
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action)(() => { if (this.GetCmsBankCompleted != null) this.GetCmsBankCompleted(this, new GetCmsBankCompletedEventArgs(new object[] { mResult, vCount, roleButton }, _Exception, false, userState)); }));
            });
        }

    }
}
