/*
 * Runs system-support operations on a background task, for groups, menu roles, users, approvals,
 * profiles, UCC registration and exchange security codes, and reports them through the class's
 * Completed events. Every wrapper checks TwoTier. When it is set, the wrapper calls a BLL business
 * object in-process with CurrentUserObj. Otherwise it creates a fresh service client through
 * ServiceFactory and makes the blocking call. The wrappers then post the outcome, meaning the
 * result or the caught exception, to the WPF dispatcher so that handlers run on the UI thread.
 * Methods with a role-button list share the instance fields RoleButton and RoleButtonArrey. The
 * started task is never returned, so callers learn of completion only through the events.
 */
namespace FenraTo.SystemSupportProxy {
    using System;
    
    
    public partial class SystemSupportServiceClient : System.ServiceModel.ClientBase<SystemSupportService>, SystemSupportService {
        
        /// <summary>
        /// Starts getGroupDetails and returns at once. The reply arrives later through
        /// getGroupDetailsCompleted. The second result is not kept in a local. It is the RoleButton
        /// member, so the completion reads whatever RoleButton holds when the dispatcher runs it.
        /// </summary>
        public void getGroupDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // These closure locals carry the outcome to the dispatcher delegate. On failure
                // mResult stays null, and the exception travels inside the event args instead of
                // escaping the task.
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    // TwoTier chooses the path. If it is true, the business layer runs in this
                    // process. If it is false, the same operation goes over the service.
                    if (TwoTier) {
                        // ref needs a variable, so RoleButtonArrey is a field of the class, and
                        // the business layer fills it through the reference.
                        mResult = new BLL.bllGroupMenuRoleUser(this.CurrentUserObj).getGroupDetails(ref RoleButtonArrey);
                        // Copies the array into a new list. If the business layer leaves
                        // RoleButtonArrey null, the List constructor throws ArgumentNullException.
                        // The catch below then reports that exception as the call's error.
                        RoleButton = new System.Collections.Generic.List<string>(RoleButtonArrey);
                    } else {

                        // A new client is created for this one call. The blocking request runs on
                        // it rather than on this instance's own base.Channel.
                        SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient();
                        // out needs a variable, so RoleButton is a field of the class, and the
                        // reply's list is written straight into it.
                        mResult = client.getGroupDetails(out RoleButton);
                    }
                } catch (Exception ex) {
                    // Failures in either branch land here, including errors raised while the
                    // client is created. Subscribers then receive them through the event args
                    // rather than from the task.
                    _Exception = ex;
                }
                // BeginInvoke queues the delegate on the application's dispatcher and returns
                // without waiting. The Completed event is therefore raised on the UI thread, where
                // handlers may update controls.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                delegate {
                    // If nothing is subscribed when the delegate runs, the result and any captured
                    // exception are dropped without notice.
                    if ((this.getGroupDetailsCompleted != null)) {
                        // Results go in by position, with mResult at index 0 and RoleButton at
                        // index 1. The false marks the call as not cancelled. userState is handed
                        // back unchanged so a caller can match each reply to its request.
                        this.getGroupDetailsCompleted(this, new getGroupDetailsCompletedEventArgs(new object[] {
                            mResult,
                            RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Same flow with a single result. tcGroupID is captured by the closure and passed
        /// unchanged to whichever tier runs.
        /// </summary>
        public void getMenuRoleDetailsAsync(string tcGroupID, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) {
                        // A new business object is built for every call, with CurrentUserObj as it
                        // reads on the worker thread when the task runs.
                        mResult = new BLL.bllGroupMenuRoleUser(this.CurrentUserObj).getMenuRoleDetails(tcGroupID);
                    }
                    else {
                        SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient();
                        mResult = client.getMenuRoleDetails(tcGroupID);
                    }
                } catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                delegate {
                    if ((this.getMenuRoleDetailsCompleted != null)) {
                        this.getMenuRoleDetailsCompleted(this, new getMenuRoleDetailsCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Both tiers return a string here. All six inputs are strings passed by position, so
        /// swapping two of them still compiles but sends the wrong values.
        /// </summary>
        public void UpdateInsertGroupAsync(string GroupMenuRole, string lcGroupID, string lcGroupName, string lcProfile, string lcSoftwareType, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception _Exception = null;
                string mResult = null;
                try {
                    if (TwoTier) {
                        mResult = new BLL.bllGroupMenuRoleUser(this.CurrentUserObj).UpdateInsertGroup(GroupMenuRole, lcGroupID, lcGroupName, lcProfile, lcSoftwareType, UserAction);
                    }
                    else {
                        SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient();
                        mResult = client.UpdateInsertGroup(GroupMenuRole, lcGroupID, lcGroupName, lcProfile, lcSoftwareType, UserAction);
                    }
                } catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                delegate {
                    if ((this.UpdateInsertGroupCompleted != null)) {
                        this.UpdateInsertGroupCompleted(this, new UpdateInsertGroupCompletedEventArgs(new object[] {
                            mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Same two-result shape as getGroupDetailsAsync. It writes the same RoleButton and
        /// RoleButtonArrey members, so both completions read RoleButton from shared instance state.
        /// </summary>
        public void getUserGroupRoleDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {

                    if (TwoTier) {
                        mResult = new BLL.bllGroupMenuRoleUser(this.CurrentUserObj).getUserGroupRoleDetails(ref RoleButtonArrey);
                        RoleButton = new System.Collections.Generic.List<string>(RoleButtonArrey);
                    } else {

                        SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient();
                        mResult = client.getUserGroupRoleDetails(out RoleButton);
                    }
                 } catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                delegate {
                    if ((this.getUserGroupRoleDetailsCompleted != null)) {
                        this.getUserGroupRoleDetailsCompleted(this, new getUserGroupRoleDetailsCompletedEventArgs(new object[] {
                            mResult,
                            RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Forwards twenty values in a fixed order. The dates arrive as strings and the mobile
        /// number as a double, and none of them is parsed or checked here, so each goes to the
        /// chosen tier exactly as given.
        /// </summary>
        public void UserDetailsUpdateAsync(string lcUserID, string lcUserName, string lcDepartment, string lcPassExpired, string lcPassword, string lcGroupID, string lcLock, string lcBranch, string lcPSID, string lcEmailID, string lcLoginStatus, string lcUserIDStatus, string ldFromDate, string ldToDate, string lcProfileName, string UserAction, string lcFirm, double lnMobile, string lcDormant,string ldDormantdate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception _Exception = null;
                string mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        // The argument list matches the remote call below one for one. An added or
                        // reordered parameter must change in both branches.
                        mResult = new BLL.bllGroupMenuRoleUser(this.CurrentUserObj).UserDetailsUpdate(lcUserID, lcUserName, lcDepartment, lcPassExpired, lcPassword, lcGroupID, lcLock, lcBranch, lcPSID, lcEmailID, lcLoginStatus, lcUserIDStatus, ldFromDate, ldToDate, lcProfileName, UserAction, lcFirm, lnMobile, lcDormant, ldDormantdate);
                    }
                    else
                    {
                        SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient();
                        mResult = client.UserDetailsUpdate(lcUserID, lcUserName, lcDepartment, lcPassExpired, lcPassword, lcGroupID, lcLock, lcBranch, lcPSID, lcEmailID, lcLoginStatus, lcUserIDStatus, ldFromDate, ldToDate, lcProfileName, UserAction, lcFirm, lnMobile, lcDormant, ldDormantdate);
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                delegate {
                    if ((this.UserDetailsUpdateCompleted != null)) {
                        this.UserDetailsUpdateCompleted(this, new UserDetailsUpdateCompletedEventArgs(new object[] {
                            mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Takes no input besides userState, so the TwoTier flag alone decides which side produces
        /// the data.
        /// </summary>
        public void getUserAprrovDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) {
                        mResult = new BLL.bllGroupMenuRoleUser(this.CurrentUserObj).getUserAprrovDetails();
                    }
                    else {
                        SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient();
                        mResult = client.getUserAprrovDetails();
                    }
                } catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                delegate {
                    if ((this.getUserAprrovDetailsCompleted != null)) {
                        this.getUserAprrovDetailsCompleted(this, new getUserAprrovDetailsCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The two strings go to either tier in this order. The string reply is reported through
        /// UpdateUserApprovalCompleted.
        /// </summary>
        public void UpdateUserApprovalAsync(string UserlvlAppro, string tcOptionName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception _Exception = null;
                string mResult = null;
                try {
                    if (TwoTier) {
                        mResult = new BLL.bllGroupMenuRoleUser(this.CurrentUserObj).UpdateUserApproval(UserlvlAppro, tcOptionName);
                    }
                    else {
                        SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient();
                        mResult = client.UpdateUserApproval(UserlvlAppro, tcOptionName);
                    }
                } catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                delegate {
                    if ((this.UpdateUserApprovalCompleted != null)) {
                        this.UpdateUserApprovalCompleted(this, new UpdateUserApprovalCompletedEventArgs(new object[] {
                            mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Same single-result flow as getUserAprrovDetailsAsync, reported through
        /// getGroupApprovDetailsCompleted.
        /// </summary>
        public void getGroupApprovDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) {
                        mResult = new BLL.bllGroupMenuRoleUser(this.CurrentUserObj).getGroupApprovDetails();
                    }
                    else {
                        SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient();
                        mResult = client.getGroupApprovDetails();
                    }
                } catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                delegate {
                    if ((this.getGroupApprovDetailsCompleted != null)) {
                        this.getGroupApprovDetailsCompleted(this, new getGroupApprovDetailsCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// userState has no default here, so callers must pass it, even as null. Completion is
        /// raised on GetSearchClientforUccCompleted, not on an event named after this method.
        /// </summary>
        public void GetSearchClientAsync(string tcfirmfilter, string tcFiletrcond, string tcBranchFilter, string tcSubmainstring, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) {
                        // In-process the call is the UCC registration object's GetSearchClient,
                        // while over the service it is GetSearchClientforUcc. The four filter
                        // strings keep the same order on both paths.
                        mResult = new BLL.bllUccRegistration(this.CurrentUserObj).GetSearchClient(tcfirmfilter, tcFiletrcond, tcBranchFilter, tcSubmainstring);
                    }
                    else {
                        SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient();
                        mResult = client.GetSearchClientforUcc(tcfirmfilter, tcFiletrcond, tcBranchFilter, tcSubmainstring);
                    }
                } catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                delegate {
                    if ((this.GetSearchClientforUccCompleted != null)) {
                        this.GetSearchClientforUccCompleted(this, new GetSearchClientforUccCompletedEventArgs(new object[] {
                            mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The operation is GetFirm in-process and GetfirmDet over the service. Both paths report
        /// through GetfirmDetCompleted.
        /// </summary>
        public void GetfirmDetAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {

                    if (TwoTier) {
                        mResult = new BLL.bllUccRegistration(this.CurrentUserObj).GetFirm();
                    } else {
                        SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient();
                        mResult = client.GetfirmDet();
                    }
                } catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                delegate {
                    if ((this.GetfirmDetCompleted != null)) {
                        this.GetfirmDetCompleted(this, new GetfirmDetCompletedEventArgs(new object[] {
                            mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Branch list with no inputs. GetBranch is called on the business object or on a fresh
        /// client, and the result goes to GetBranchCompleted.
        /// </summary>
        public void GetBranchAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
         
                    if (TwoTier) {
                        mResult = new BLL.bllUccRegistration(this.CurrentUserObj).GetBranch();
                    } else {
                        SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient();
                        mResult = client.GetBranch();
                    }
                } catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                delegate {
                    if ((this.GetBranchCompleted != null)) {
                        this.GetBranchCompleted(this, new GetBranchCompletedEventArgs(new object[] {
                            mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Another RoleButton producer. GetExchange fills RoleButtonArrey in-process and
        /// GetExchforUCC fills RoleButton remotely, and either way the list is sent at results
        /// index 1.
        /// </summary>
        public void GetExchforUCCAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) {
                        mResult = new BLL.bllUccRegistration(this.CurrentUserObj).GetExchange(ref RoleButtonArrey);
                        RoleButton = new System.Collections.Generic.List<string>(RoleButtonArrey);
                    } else {

                        SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient();
                        mResult = client.GetExchforUCC(out RoleButton);
                    }
                } catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                delegate {
                    if ((this.GetExchforUCCCompleted != null)) {
                        this.GetExchforUCCCompleted(this, new GetExchforUCCCompletedEventArgs(new object[] {
                            mResult,
                            RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The three strings and tlKraucc are forwarded unchanged, to ExecuteUccResponce in-process
        /// or to UpdateUccresponce over the service. The string reply is the only result.
        /// </summary>
        public void UpdateUccresponceAsync(string tcFirmnumber, string tcExchOperation, string tcResponcefile, bool tlKraucc, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception _Exception = null;
                string mResult = null;
                try {
                    if (TwoTier) {
                        mResult = new BLL.bllUccRegistration(this.CurrentUserObj).ExecuteUccResponce(tcFirmnumber, tcExchOperation, tcResponcefile, tlKraucc);
                    } else {
                        SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient();
                        mResult = client.UpdateUccresponce(tcFirmnumber, tcExchOperation, tcResponcefile, tlKraucc);
                    }
                } catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                delegate {
                    if ((this.UpdateUccresponceCompleted != null)) {
                        this.UpdateUccresponceCompleted(this, new UpdateUccresponceCompletedEventArgs(new object[] {
                            mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Twenty-three inputs, with many ints and bools next to each other, are forwarded by
        /// position to GetUCCClientlist or getUccClient. A reorder in either call compiles but
        /// sends different filters.
        /// </summary>
        public void getUccClientAsync(string tcExchcode, int tnCompulsoryBank, int tnOnlyUnexportedClients, int tnIgnoreInActiveclient, int tnExportOnlyPan, int tnEntireclient, string tcStartClient, string tcEndclient, int tnentirebranch, string tcStartBranch, string tcOpeningDatecriteria, bool tlEntiredate, bool tlModifiedDate, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcfirmnumber, string tcExchOperation, bool tlCashsegment, bool tlKraucc, int tnBulkemailmobile, int tnCommodityItemsTradingstatus, int tnBulkIncome, int tnAccountclosure, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {
                    if (TwoTier) {
                        mResult = new BLL.bllUccRegistration(this.CurrentUserObj).GetUCCClientlist(tcExchcode, tnCompulsoryBank, tnOnlyUnexportedClients, tnIgnoreInActiveclient, tnExportOnlyPan, tnEntireclient, tcStartClient, tcEndclient, tnentirebranch, tcStartBranch, tcOpeningDatecriteria, tlEntiredate, tlModifiedDate, tdStartdate, tdEnddate, tcfirmnumber, tcExchOperation, tlCashsegment, tlKraucc, tnBulkemailmobile, tnCommodityItemsTradingstatus, tnBulkIncome, tnAccountclosure);
                    }
                    else {
                        SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient();
                        mResult = client.getUccClient(tcExchcode, tnCompulsoryBank, tnOnlyUnexportedClients, tnIgnoreInActiveclient, tnExportOnlyPan, tnEntireclient, tcStartClient, tcEndclient, tnentirebranch, tcStartBranch, tcOpeningDatecriteria, tlEntiredate, tlModifiedDate, tdStartdate, tdEnddate, tcfirmnumber, tcExchOperation, tlCashsegment, tlKraucc, tnBulkemailmobile, tnCommodityItemsTradingstatus, tnBulkIncome, tnAccountclosure);
                    }
                } catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                delegate {
                    if ((this.getUccClientCompleted != null)) {
                        this.getUccClientCompleted(this, new getUccClientCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// The result is a list of clsZipFile rather than a single one. _mlist is used by reference
        /// when the task runs, so the caller should leave that list unchanged until
        /// ExcecuteprocCompleted fires.
        /// </summary>
        public void ExcecuteprocAsync(string tcXmlfile, int tnSelectiveclient, int tnOnlyUnexported, int tnOnlyPAN, int tnEntireBranch, string tcBranchcode, string tcStartClient, string tcEndClient, int tnBatchnumber, int tnIgnoreInactivecl, int tnCompulsorybank, int tnBulkModification, int tnClearExportedcl, int tncashorderivative, int tnonlyModified, int tnBankBranch, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnBulkEmailmobilemodification, int tnUIDUpdation, int tnCommodityItemsTradingstatus, bool tbAPIlink, System.Collections.Generic.List<Model.tblld> _mlist, int tnBulkIncome, int tnAccountclosure, int tnBseCustodian, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception _Exception = null;
                // Null on failure. On success it holds whatever list the chosen tier returned,
                // which handlers should still check for being empty.
                System.Collections.Generic.List<Model.clsZipFile> mResult = null;
                try {
                    if (TwoTier) {
                        // The local operation is CreateUCCFile and the remote one is Excecuteproc.
                        // Both take the same twenty-six arguments in the same order.
                        mResult = new BLL.bllUccRegistration(this.CurrentUserObj).CreateUCCFile(tcXmlfile, tnSelectiveclient, tnOnlyUnexported, tnOnlyPAN, tnEntireBranch, tcBranchcode, tcStartClient, tcEndClient, tnBatchnumber, tnIgnoreInactivecl, tnCompulsorybank, tnBulkModification, tnClearExportedcl, tncashorderivative, tnonlyModified, tnBankBranch, tdStartdate, tdEnddate, tnBulkEmailmobilemodification, tnUIDUpdation, tnCommodityItemsTradingstatus, tbAPIlink, _mlist, tnBulkIncome, tnAccountclosure, tnBseCustodian);
                    }
                    else {
                        SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient();
                        mResult = client.Excecuteproc(tcXmlfile, tnSelectiveclient, tnOnlyUnexported, tnOnlyPAN, tnEntireBranch, tcBranchcode, tcStartClient, tcEndClient, tnBatchnumber, tnIgnoreInactivecl, tnCompulsorybank, tnBulkModification, tnClearExportedcl, tncashorderivative, tnonlyModified, tnBankBranch, tdStartdate, tdEnddate, tnBulkEmailmobilemodification, tnUIDUpdation, tnCommodityItemsTradingstatus, tbAPIlink, _mlist, tnBulkIncome, tnAccountclosure, tnBseCustodian);
                    }
                } catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                delegate {
                    if ((this.ExcecuteprocCompleted != null)) {
                        this.ExcecuteprocCompleted(this, new ExcecuteprocCompletedEventArgs(new object[] {
                            mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Appru goes in as the input and also comes back as the third result, after mResult and
        /// RoleButton, so the handler can tell which request produced the reply.
        /// </summary>
        public void getProfileDetailsAsync(string Appru, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try {

                    if (TwoTier) {
                        mResult = new BLL.bllGroupMenuRoleUser(this.CurrentUserObj).getProfileDetails(Appru, ref RoleButtonArrey);
                        RoleButton = new System.Collections.Generic.List<string>(RoleButtonArrey);
                    } else {

                        SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient();
                        // The remote signature puts the out list first and Appru second, while the
                        // local call takes Appru first and the array by ref.
                        mResult = client.getProfileDetails(out RoleButton, Appru);
                    }
                } catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                delegate {
                    if ((this.getProfileDetailsCompleted != null)) {
                        this.getProfileDetailsCompleted(this, new getProfileDetailsCompletedEventArgs(new object[] {
                            mResult,
                            RoleButton,
                            Appru}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Only lnminpswlength is numeric. The other limits travel as strings, unparsed here, to
        /// the chosen tier with the same argument order.
        /// </summary>
        public void ProfileDetailsUpdateAsync(string lcprofileid, string lcfaillogattempt, string lcpwdlifetime, string lcpwdreusetime, string lcpwdreusemax, string lcpwdlocktime, string lcpwdgracetime, string lcapproved, int lnminpswlength, string lcconcurrentsession, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception _Exception = null;
                string mResult = null;
                try {

                    if (TwoTier) {
                        mResult = new BLL.bllGroupMenuRoleUser(this.CurrentUserObj).ProfileDetailsUpdate(lcprofileid, lcfaillogattempt, lcpwdlifetime, lcpwdreusetime, lcpwdreusemax, lcpwdlocktime, lcpwdgracetime, lcapproved, lnminpswlength, lcconcurrentsession, UserAction);
                    }
                    else {
                        SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient();
                        mResult = client.ProfileDetailsUpdate(lcprofileid, lcfaillogattempt, lcpwdlifetime, lcpwdreusetime, lcpwdreusemax, lcpwdlocktime, lcpwdgracetime, lcapproved, lnminpswlength, lcconcurrentsession, UserAction);
                    }
                 } catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                delegate {
                    if ((this.ProfileDetailsUpdateCompleted != null)) {
                        this.ProfileDetailsUpdateCompleted(this, new ProfileDetailsUpdateCompletedEventArgs(new object[] {
                            mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// userState has no default. The portfolio-position object's getExchangeCode is used
        /// in-process, and getExchangeSecurityCode on a fresh client otherwise.
        /// </summary>
        public void GetExchangeSecurityCodeAsync(object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllPortfolioPosition(this.CurrentUserObj).getExchangeCode();
                    }
                    else
                    {
                        SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient();
                        mResult = client.getExchangeSecurityCode();
                    }
                }
                catch (Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                delegate {
                }));
            });
        }
    }
}
