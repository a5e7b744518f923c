/*
 * Runs add-on operations as request objects and reports each outcome through an event on the UI
 * thread. The caller fills a nested call object's public fields with the arguments, the owning
 * client and a userState, then calls Run, which does the work synchronously. Run picks its path
 * from the client's TwoTier flag: when set, it builds a business-layer object from CurrentUserObj
 * and calls it in process; otherwise it gets a proxy from ServiceFactory and calls the matching
 * service method. The result, any ref or out values and any caught exception go into a Completion,
 * whose Raise is queued on the application dispatcher and fires the client's matching Completed
 * event. The role-details calls share the client's RoleButtonArrey and RoleButton fields, and
 * their events read RoleButton when Raise runs.
 */
namespace FenraTo.AddonProxy {
    public partial class AddonServiceClient : System.ServiceModel.ClientBase<AddonService>, AddonService {

        private sealed partial class ClientDatatableCall {
            /// <summary>
            /// Second argument to ClientDatatable, after ctxtOffsetac, so the field order here is
            /// not the call order.
            /// </summary>
            public string SubString;
            /// <summary>
            /// The owning client: its TwoTier flag and CurrentUserObj choose the path, and its
            /// ClientDatatableCompleted event receives the outcome. This class names it albb where
            /// the other call classes name it Client.
            /// </summary>
            public AddonServiceClient albb;
            public string ctxtOffsetac;
            /// <summary>
            /// Handed back unchanged as the event args' UserState, so a caller with several
            /// requests in flight can match each completion to the request that started it.
            /// </summary>
            public object userState;
            /// <summary>
            /// The operation itself is synchronous, so this method blocks its calling thread until
            /// the business layer or the service returns; only the event is moved to the UI thread.
            /// </summary>
            public void Run() {
                Completion completion = new Completion();
                completion.Owner = this;
                // Result and exception both start as null, so a failed call reports a null result
                // with its exception and a successful one reports a null exception.
                completion._Exception = null;
                completion.mResult = null;
                try {
                    // Example: with TwoTier true the request stays in process and a new
                    // bllOffsetDrCr built from CurrentUserObj does the work; with TwoTier false it
                    // goes through a service proxy instead.
                    if (this.albb.TwoTier) {
                        completion.mResult = new BLL.bllOffsetDrCr(this.albb.CurrentUserObj).ClientDatatable(this.ctxtOffsetac, this.SubString);
                    } else {
                        // The proxy comes from ServiceFactory rather than from albb itself, so the
                        // work runs on that proxy while the outcome is still reported on albb's
                        // event.
                        AddonServiceClient service = ServiceFactory.CreateAddonServiceClient();
                        completion.mResult = service.ClientDatatable(this.ctxtOffsetac, this.SubString);
                    }
                } catch (System.Exception ex) {
                    // The exception is stored, not rethrown, so it reaches the handler as the
                    // event's Error and Run returns normally after a failed call.
                    completion._Exception = ex;
                }
                // BeginInvoke queues Raise on the application's dispatcher and returns at once, so
                // handlers run on the UI thread after Run has finished. This line sits outside the
                // try block, so an exception thrown here, for example when Application.Current is
                // null, leaves Run and no event is raised.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            /// <summary>
            /// Carries one call's outcome across the thread switch; Owner links back to the client,
            /// the arguments and the userState.
            /// </summary>
            internal sealed class Completion {
                public ClientDatatableCall Owner;
                public System.Exception _Exception;
                /// <summary>
                /// The clsZipFile from ClientDatatable, or null when the call threw.
                /// </summary>
                public Model.clsZipFile mResult;

                /// <summary>
                /// Runs on the dispatcher thread. When no handler is attached to the event, the
                /// outcome, including any stored exception, is dropped without notice.
                /// </summary>
                public void Raise() {
                    AddonServiceClient client = this.Owner.albb;
                    if (client.ClientDatatableCompleted != null) {
                        // The results array holds one entry, the clsZipFile; cancelled is passed
                        // as false because nothing in this flow cancels a call.
                        client.ClientDatatableCompleted(client, new ClientDatatableCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Sends a list of OffDeCrExeParm through Offsetdrcrexepr and reports the list that comes
        /// back.
        /// </summary>
        private sealed class OffsetdrcrexeprCall {
            public AddonServiceClient Client;
            /// <summary>
            /// The argument list; Run reads it only when it executes, so its contents at that
            /// moment are what the operation receives.
            /// </summary>
            public System.Collections.Generic.List<Model.OffDeCrExeParm> vGetOffDeCrExeParm;
            public object userState;

            /// <summary>
            /// All state arrives through the public fields after construction, and Run reads them
            /// directly, so every field must be set before Run is called.
            /// </summary>
            public OffsetdrcrexeprCall() {
            }

            public void Run() {
                Completion completion = new Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    // Same path choice as ClientDatatableCall; the in-process work again goes to
                    // bllOffsetDrCr, here through Offsetdrcrexepr.
                    if (this.Client.TwoTier) {
                        completion.mResult = new BLL.bllOffsetDrCr(this.Client.CurrentUserObj).Offsetdrcrexepr(this.vGetOffDeCrExeParm);
                    } else {
                        AddonServiceClient service = ServiceFactory.CreateAddonServiceClient();
                        completion.mResult = service.Offsetdrcrexepr(this.vGetOffDeCrExeParm);
                    }
                } catch (System.Exception ex) {
                    // Stored for the event; mResult stays null on this path because the assignment
                    // never completed.
                    completion._Exception = ex;
                }
                // Queued like the other calls, so OffsetdrcrexeprCompleted handlers run on the UI
                // thread.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public OffsetdrcrexeprCall Owner;
                public System.Exception _Exception;
                /// <summary>
                /// The list returned by Offsetdrcrexepr, or null if it threw.
                /// </summary>
                public System.Collections.Generic.List<Model.OffDeCrExeParm> mResult;

                public void Raise() {
                    AddonServiceClient client = this.Owner.Client;
                    if (client.OffsetdrcrexeprCompleted != null) {
                        // The returned list is the only entry in the results array.
                        client.OffsetdrcrexeprCompleted(client, new OffsetdrcrexeprCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Saves a modUserConfig and reports only whether the save succeeded.
        /// </summary>
        private sealed class UserConfigCall {
            public AddonServiceClient Client;
            /// <summary>
            /// The configuration object handed to UserConfig on whichever path runs.
            /// </summary>
            public Model.Login.modUserConfig UserConfig;
            public object userState;

            public UserConfigCall() {
            }

            public void Run() {
                Completion completion = new Completion();
                completion.Owner = this;
                completion._Exception = null;
                // No result is kept because UserConfig returns nothing; the event's Error is the
                // only sign of success or failure.
                try {
                    if (this.Client.TwoTier) {
                        // The business object here is bllUserConfig, which also serves the three
                        // read calls and the template update below.
                        new BLL.bllUserConfig(this.Client.CurrentUserObj).UserConfig(this.UserConfig);
                    } else {
                        AddonServiceClient service = ServiceFactory.CreateAddonServiceClient();
                        service.UserConfig(this.UserConfig);
                    }
                } catch (System.Exception ex) {
                    // A null _Exception after this block means the save completed without
                    // throwing.
                    completion._Exception = ex;
                }
                // Raise is queued even after a failure, so the handler always learns the outcome
                // when the dispatcher runs it.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public UserConfigCall Owner;
                public System.Exception _Exception;

                public void Raise() {
                    AddonServiceClient client = this.Owner.Client;
                    if (client.UserConfigCompleted != null) {
                        // Plain AsyncCompletedEventArgs is used since there is no result to carry;
                        // handlers read Error and UserState from it.
                        client.UserConfigCompleted(client, new System.ComponentModel.AsyncCompletedEventArgs(this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Fetches user configuration details with no arguments and reports them as raw bytes.
        /// </summary>
        private sealed class GetUserConfigDetailsCall {
            public AddonServiceClient Client;
            public object userState;

            public GetUserConfigDetailsCall() {
            }

            public void Run() {
                Completion completion = new Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.Client.TwoTier) {
                        // A new bllUserConfig built from CurrentUserObj answers the two-tier
                        // request.
                        completion.mResult = new BLL.bllUserConfig(this.Client.CurrentUserObj).getUserConfigDetails();
                    } else {
                        AddonServiceClient service = ServiceFactory.CreateAddonServiceClient();
                        // The remote path calls getUserConfigDetails on a fresh proxy and keeps
                        // its byte array.
                        completion.mResult = service.getUserConfigDetails();
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public GetUserConfigDetailsCall Owner;
                public System.Exception _Exception;
                /// <summary>
                /// The byte array from getUserConfigDetails; null when the call threw, so handlers
                /// should check Error before using it.
                /// </summary>
                public byte[] mResult;

                public void Raise() {
                    AddonServiceClient client = this.Owner.Client;
                    if (client.getUserConfigDetailsCompleted != null) {
                        // The byte array is passed as the single element of the results array.
                        client.getUserConfigDetailsCompleted(client, new getUserConfigDetailsCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Fetches company master details with no arguments and reports a clsZipFile.
        /// </summary>
        private sealed class GetCompanyMastertDetailsCall {
            public AddonServiceClient Client;
            public object userState;

            public GetCompanyMastertDetailsCall() {
            }

            public void Run() {
                Completion completion = new Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.Client.TwoTier) {
                        // Served in process by bllUserConfig, the same business class used for
                        // user configuration.
                        completion.mResult = new BLL.bllUserConfig(this.Client.CurrentUserObj).GetCompanyMastertDetails();
                    } else {
                        AddonServiceClient service = ServiceFactory.CreateAddonServiceClient();
                        // The remote path takes the result from GetCompanyMastertDetails on a
                        // proxy from ServiceFactory.
                        completion.mResult = service.GetCompanyMastertDetails();
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public GetCompanyMastertDetailsCall Owner;
                public System.Exception _Exception;
                /// <summary>
                /// The clsZipFile from GetCompanyMastertDetails, or null after an exception.
                /// </summary>
                public Model.clsZipFile mResult;

                public void Raise() {
                    AddonServiceClient client = this.Owner.Client;
                    if (client.GetCompanyMastertDetailsCompleted != null) {
                        // Reported through GetCompanyMastertDetailsCompleted with the clsZipFile
                        // as its only result.
                        client.GetCompanyMastertDetailsCompleted(client, new GetCompanyMastertDetailsCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Fetches report settings with no arguments and reports a clsZipFile.
        /// </summary>
        private sealed class GetReportSettingsCall {
            public AddonServiceClient Client;
            public object userState;

            public GetReportSettingsCall() {
            }

            public void Run() {
                Completion completion = new Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.Client.TwoTier) {
                        // In process, bllUserConfig.GetReportSettings provides the result.
                        completion.mResult = new BLL.bllUserConfig(this.Client.CurrentUserObj).GetReportSettings();
                    } else {
                        AddonServiceClient service = ServiceFactory.CreateAddonServiceClient();
                        // Out of process, the same operation runs through a ServiceFactory proxy.
                        completion.mResult = service.GetReportSettings();
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public GetReportSettingsCall Owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void Raise() {
                    AddonServiceClient client = this.Owner.Client;
                    if (client.GetReportSettingsCompleted != null) {
                        // One-element results array holding the clsZipFile, or null when Error is
                        // set.
                        client.GetReportSettingsCompleted(client, new GetReportSettingsCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Sends a template ID and an lcAction string to UpdateSelectedTemplate and reports only
        /// success or failure.
        /// </summary>
        private sealed class UpdateSelectedTemplateCall {
            public AddonServiceClient Client;
            /// <summary>
            /// Passed first to UpdateSelectedTemplate, with lcAction second; both paths use this
            /// order.
            /// </summary>
            public int ID;
            public string lcAction;
            public object userState;

            public UpdateSelectedTemplateCall() {
            }

            public void Run() {
                Completion completion = new Completion();
                completion.Owner = this;
                completion._Exception = null;
                try {
                    if (this.Client.TwoTier) {
                        // The call returns nothing, so Completion has no result field and only the
                        // exception is tracked.
                        new BLL.bllUserConfig(this.Client.CurrentUserObj).UpdateSelectedTemplate(this.ID, this.lcAction);
                    } else {
                        AddonServiceClient service = ServiceFactory.CreateAddonServiceClient();
                        // The remote path keeps the same argument order as the business layer call
                        // above.
                        service.UpdateSelectedTemplate(this.ID, this.lcAction);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public UpdateSelectedTemplateCall Owner;
                public System.Exception _Exception;

                public void Raise() {
                    AddonServiceClient client = this.Owner.Client;
                    if (client.UpdateSelectedTemplateCompleted != null) {
                        // Like UserConfig, a void operation reported with plain
                        // AsyncCompletedEventArgs.
                        client.UpdateSelectedTemplateCompleted(client, new System.ComponentModel.AsyncCompletedEventArgs(this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Fetches all templates with no arguments and reports a clsZipFile.
        /// </summary>
        private sealed class GetAllTemplatesCall {
            public AddonServiceClient Client;
            public object userState;

            public GetAllTemplatesCall() {
            }

            public void Run() {
                Completion completion = new Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.Client.TwoTier) {
                        // In process, bllUserConfig.GetAllTemplates supplies the templates.
                        completion.mResult = new BLL.bllUserConfig(this.Client.CurrentUserObj).GetAllTemplates();
                    } else {
                        AddonServiceClient service = ServiceFactory.CreateAddonServiceClient();
                        // Out of process, a ServiceFactory proxy runs GetAllTemplates.
                        completion.mResult = service.GetAllTemplates();
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public GetAllTemplatesCall Owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void Raise() {
                    AddonServiceClient client = this.Owner.Client;
                    if (client.GetAllTemplatesCompleted != null) {
                        // The clsZipFile is the sole result entry.
                        client.GetAllTemplatesCompleted(client, new GetAllTemplatesCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Runs LD_GetNorkomMast with date, branch and region filters and reports two values: a
        /// clsZipFile and an XML file name.
        /// </summary>
        private sealed class GetNorkomMastCall {
            public AddonServiceClient Client;
            /// <summary>
            /// tnEntireDate, tnEntireModified, tnEntireBranch and tnEntireRegion are passed as ints
            /// exactly as set here; they sit beside the dates, tcBrcode and tcRegCode they
            /// accompany in the call.
            /// </summary>
            public int tnEntireDate;
            public int tnEntireModified;
            public System.DateTime tdFromDate;
            public System.DateTime tdToDate;
            public int tnEntireBranch;
            public string tcBrcode;
            public int tnEntireRegion;
            public string tcRegCode;
            /// <summary>
            /// Passed by ref on both paths, so after Run this field holds whatever the callee left
            /// in it.
            /// </summary>
            public string p_Error;
            public object userState;

            public GetNorkomMastCall() {
            }

            public void Run() {
                Completion completion = new Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                // Starts as string.Empty rather than null: if the callee leaves the ref argument
                // untouched, or either call throws before writing it, the event reports an empty
                // name instead of null.
                completion.tcXmlFileName = string.Empty;
                try {
                    if (this.Client.TwoTier) {
                        // The file name is written straight into completion.tcXmlFileName by ref,
                        // so no copy step is needed before Raise.
                        completion.mResult = new BLL.bllgetNorkomMast(this.Client.CurrentUserObj).LD_GetNorkomMast(this.tnEntireDate, this.tnEntireModified, this.tdFromDate, this.tdToDate, this.tnEntireBranch, this.tcBrcode, this.tnEntireRegion, this.tcRegCode, ref this.p_Error, ref completion.tcXmlFileName);
                    } else {
                        AddonServiceClient service = ServiceFactory.CreateAddonServiceClient();
                        // The proxy declares the file name as out while the business layer takes
                        // it by ref; either way the value lands in the same completion field.
                        completion.mResult = service.LD_GetNorkomMast(this.tnEntireDate, this.tnEntireModified, this.tdFromDate, this.tdToDate, this.tnEntireBranch, this.tcBrcode, this.tnEntireRegion, this.tcRegCode, ref this.p_Error, out completion.tcXmlFileName);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public GetNorkomMastCall Owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                /// <summary>
                /// Second output of LD_GetNorkomMast, filled during Run and read in Raise.
                /// </summary>
                public string tcXmlFileName;

                public void Raise() {
                    AddonServiceClient client = this.Owner.Client;
                    if (client.LD_GetNorkomMastCompleted != null) {
                        // Array order matters: index 0 is the clsZipFile and index 1 the XML file
                        // name.
                        client.LD_GetNorkomMastCompleted(client, new LD_GetNorkomMastCompletedEventArgs(new object[] { this.mResult, this.tcXmlFileName }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Loads NorkomMaster details together with the role-button list and reports both.
        /// </summary>
        private sealed class GetNorkomMasterDetailsCall {
            public AddonServiceClient Client;
            public object userState;

            public GetNorkomMasterDetailsCall() {
            }

            public void Run() {
                Completion completion = new Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.Client.TwoTier) {
                        // The two-tier path fills RoleButtonArrey by ref, and Raise reports
                        // client.RoleButton. As in CommonRolesDetailsCall, the array is copied
                        // into RoleButton after the business layer call.
                        completion.mResult = new BLL.bllgetNorkomMast(this.Client.CurrentUserObj).getNorkomMasterDetails(ref this.Client.RoleButtonArrey);
                        // If RoleButtonArrey is null after the call, the List<string> constructor
                        // throws ArgumentNullException, which the catch below reports as the
                        // event's Error.
                        this.Client.RoleButton = new System.Collections.Generic.List<string>(this.Client.RoleButtonArrey);
                    } else {
                        AddonServiceClient service = ServiceFactory.CreateAddonServiceClient();
                        // The remote path writes the list straight into the client's RoleButton
                        // through out, and RoleButtonArrey keeps its earlier contents.
                        completion.mResult = service.getNorkomMasterDetails(out this.Client.RoleButton);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public GetNorkomMasterDetailsCall Owner;
                public System.Exception _Exception;
                /// <summary>
                /// The clsZipFile from getNorkomMasterDetails; the role list travels through the
                /// client, not through this object.
                /// </summary>
                public Model.clsZipFile mResult;

                public void Raise() {
                    AddonServiceClient client = this.Owner.Client;
                    if (client.getNorkomMasterDetailsCompleted != null) {
                        // RoleButton is read from the client when Raise runs, not copied in Run,
                        // so index 1 holds whatever that shared field contains at dispatch time.
                        client.getNorkomMasterDetailsCompleted(client, new getNorkomMasterDetailsCompletedEventArgs(new object[] { this.mResult, client.RoleButton }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Loads master details and the role-button list through bllAutoCshBnk and reports both.
        /// </summary>
        private sealed class GetMasterDetailsCall {
            public AddonServiceClient Client;
            public object userState;

            public GetMasterDetailsCall() {
            }

            public void Run() {
                Completion completion = new Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.Client.TwoTier) {
                        // As with getNorkomMasterDetails, the two-tier path fills RoleButtonArrey,
                        // which is then copied into RoleButton that the event reports.
                        completion.mResult = new BLL.bllAutoCshBnk(this.Client.CurrentUserObj).getMasterDetails(ref this.Client.RoleButtonArrey);
                        // The new List copies the array's elements, so later changes to
                        // RoleButtonArrey do not alter the RoleButton list built here.
                        this.Client.RoleButton = new System.Collections.Generic.List<string>(this.Client.RoleButtonArrey);
                    } else {
                        AddonServiceClient service = ServiceFactory.CreateAddonServiceClient();
                        // Out of process, getMasterDetails fills the client's RoleButton directly,
                        // without touching RoleButtonArrey.
                        completion.mResult = service.getMasterDetails(out this.Client.RoleButton);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public GetMasterDetailsCall Owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void Raise() {
                    AddonServiceClient client = this.Owner.Client;
                    if (client.getMasterDetailsCompleted != null) {
                        // Same two-entry layout as getNorkomMasterDetails: the clsZipFile first,
                        // then the client's current RoleButton.
                        client.getMasterDetailsCompleted(client, new getMasterDetailsCompletedEventArgs(new object[] { this.mResult, client.RoleButton }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Validates p_str through fnClientValidate and reports the string it returns.
        /// </summary>
        private sealed class FnClientValidateCall {
            public AddonServiceClient Client;
            public string p_str;
            /// <summary>
            /// Passed by value on both paths, unlike the ref p_Error of the other calls, so Run
            /// never changes this field.
            /// </summary>
            public string p_Error;
            public object userState;

            public FnClientValidateCall() {
            }

            public void Run() {
                Completion completion = new Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.Client.TwoTier) {
                        // bllAutoCshBnk handles this validation in process, as it does the client,
                        // cheque and cash/bank calls below.
                        completion.mResult = new BLL.bllAutoCshBnk(this.Client.CurrentUserObj).fnClientValidate(this.p_str, this.p_Error);
                    } else {
                        AddonServiceClient service = ServiceFactory.CreateAddonServiceClient();
                        completion.mResult = service.fnClientValidate(this.p_str, this.p_Error);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public FnClientValidateCall Owner;
                public System.Exception _Exception;
                /// <summary>
                /// The string returned by fnClientValidate, or null when an exception was caught.
                /// </summary>
                public string mResult;

                public void Raise() {
                    AddonServiceClient client = this.Owner.Client;
                    if (client.fnClientValidateCompleted != null) {
                        // The returned string is the only result entry.
                        client.fnClientValidateCompleted(client, new fnClientValidateCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Loads client details for a row handle and client code and reports the clsZipFile
        /// together with the error text.
        /// </summary>
        private sealed class GetClientDetailsCall {
            public AddonServiceClient Client;
            public int tnRowHandle;
            public string tcClientCode;
            /// <summary>
            /// Sent by ref; the value the callee leaves here is reported as the event's second
            /// result.
            /// </summary>
            public string p_Error;
            public object userState;

            public GetClientDetailsCall() {
            }

            public void Run() {
                Completion completion = new Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.Client.TwoTier) {
                        // tnRowHandle and tcClientCode go in that order ahead of the ref p_Error
                        // on both paths.
                        completion.mResult = new BLL.bllAutoCshBnk(this.Client.CurrentUserObj).getClientDetails(this.tnRowHandle, this.tcClientCode, ref this.p_Error);
                    } else {
                        AddonServiceClient service = ServiceFactory.CreateAddonServiceClient();
                        completion.mResult = service.getClientDetails(this.tnRowHandle, this.tcClientCode, ref this.p_Error);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public GetClientDetailsCall Owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void Raise() {
                    AddonServiceClient client = this.Owner.Client;
                    if (client.getClientDetailsCompleted != null) {
                        // Owner.p_Error is read in Raise, after Run has finished writing it, so
                        // index 1 carries the callee's final text rather than the value set before
                        // Run.
                        client.getClientDetailsCompleted(client, new getClientDetailsCompletedEventArgs(new object[] { this.mResult, this.Owner.p_Error }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Loads cheque details for an account code and cheque string and reports a clsZipFile.
        /// </summary>
        private sealed class GetChequeDetailsCall {
            public AddonServiceClient Client;
            public string tcAcCode;
            public string tcCheque;
            /// <summary>
            /// Passed by ref on both paths, so the callee may replace this field's value during
            /// Run.
            /// </summary>
            public string p_Error;
            public object userState;

            public GetChequeDetailsCall() {
            }

            public void Run() {
                Completion completion = new Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.Client.TwoTier) {
                        // tcAcCode comes before tcCheque in both calls.
                        completion.mResult = new BLL.bllAutoCshBnk(this.Client.CurrentUserObj).getChequeDetails(this.tcAcCode, this.tcCheque, ref this.p_Error);
                    } else {
                        AddonServiceClient service = ServiceFactory.CreateAddonServiceClient();
                        completion.mResult = service.getChequeDetails(this.tcAcCode, this.tcCheque, ref this.p_Error);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public GetChequeDetailsCall Owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void Raise() {
                    AddonServiceClient client = this.Owner.Client;
                    if (client.getChequeDetailsCompleted != null) {
                        // Only the clsZipFile goes into the results array.
                        client.getChequeDetailsCompleted(client, new getChequeDetailsCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Runs a client search with a correlation int, a series branch code and a search filter
        /// and reports a clsZipFile.
        /// </summary>
        private sealed class GetClientFilterCall {
            public AddonServiceClient Client;
            public int tnCorrelate;
            public string tcSeriesBrCode;
            public string tcSearchFilter;
            public string p_Error;
            public object userState;

            public GetClientFilterCall() {
            }

            public void Run() {
                Completion completion = new Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.Client.TwoTier) {
                        // The three inputs keep the order tnCorrelate, tcSeriesBrCode,
                        // tcSearchFilter, followed by the ref p_Error, on both paths.
                        completion.mResult = new BLL.bllAutoCshBnk(this.Client.CurrentUserObj).getClientFilter(this.tnCorrelate, this.tcSeriesBrCode, this.tcSearchFilter, ref this.p_Error);
                    } else {
                        AddonServiceClient service = ServiceFactory.CreateAddonServiceClient();
                        completion.mResult = service.getClientFilter(this.tnCorrelate, this.tcSeriesBrCode, this.tcSearchFilter, ref this.p_Error);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public GetClientFilterCall Owner;
                public System.Exception _Exception;
                /// <summary>
                /// The filtered result, or null when Error is set.
                /// </summary>
                public Model.clsZipFile mResult;

                public void Raise() {
                    AddonServiceClient client = this.Owner.Client;
                    if (client.getClientFilterCompleted != null) {
                        // Reported with a single result entry.
                        client.getClientFilterCompleted(client, new getClientFilterCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Submits an auto cash/bank update built from three strings and reports both the returned
        /// string and the ref message.
        /// </summary>
        private sealed class UpdateAutoCashBankCall {
            public AddonServiceClient Client;
            public string p_ComionStr;
            public string p_LoginDet;
            public string p_Str;
            /// <summary>
            /// Passed by ref on both paths; whatever the callee leaves here becomes the event's
            /// second result.
            /// </summary>
            public string p_msg;
            public object userState;

            public UpdateAutoCashBankCall() {
            }

            public void Run() {
                Completion completion = new Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.Client.TwoTier) {
                        // Argument order is p_ComionStr, p_LoginDet, p_Str, then the ref p_msg,
                        // identical on the remote path.
                        completion.mResult = new BLL.bllAutoCshBnk(this.Client.CurrentUserObj).UpdateAutoCashBank(this.p_ComionStr, this.p_LoginDet, this.p_Str, ref this.p_msg);
                    } else {
                        AddonServiceClient service = ServiceFactory.CreateAddonServiceClient();
                        completion.mResult = service.UpdateAutoCashBank(this.p_ComionStr, this.p_LoginDet, this.p_Str, ref this.p_msg);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public UpdateAutoCashBankCall Owner;
                public System.Exception _Exception;
                /// <summary>
                /// The string returned by UpdateAutoCashBank, or null when the call threw.
                /// </summary>
                public string mResult;

                public void Raise() {
                    AddonServiceClient client = this.Owner.Client;
                    if (client.UpdateAutoCashBankCompleted != null) {
                        // Index 0 is the returned string and index 1 the message read from
                        // Owner.p_msg after Run wrote it.
                        client.UpdateAutoCashBankCompleted(client, new UpdateAutoCashBankCompletedEventArgs(new object[] { this.mResult, this.Owner.p_msg }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Fetches digital contracts for a client code over a date range and reports a clsZipFile.
        /// </summary>
        private sealed class GetDigitalContractCall {
            public AddonServiceClient Client;
            public string Clientcode;
            public System.DateTime StartDate;
            public System.DateTime EndDate;
            public object userState;

            public GetDigitalContractCall() {
            }

            public void Run() {
                Completion completion = new Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.Client.TwoTier) {
                        // This call takes the client code first and the two dates after it;
                        // GetDigitalContractClientCall uses the reverse layout.
                        completion.mResult = new BLL.bllDigitalContract(this.Client.CurrentUserObj).getDigitalContract(this.Clientcode, this.StartDate, this.EndDate);
                    } else {
                        AddonServiceClient service = ServiceFactory.CreateAddonServiceClient();
                        completion.mResult = service.getDigitalContract(this.Clientcode, this.StartDate, this.EndDate);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public GetDigitalContractCall Owner;
                public System.Exception _Exception;
                /// <summary>
                /// The clsZipFile from getDigitalContract, or null after an exception.
                /// </summary>
                public Model.clsZipFile mResult;

                public void Raise() {
                    AddonServiceClient client = this.Owner.Client;
                    if (client.getDigitalContractCompleted != null) {
                        // One result entry, the clsZipFile.
                        client.getDigitalContractCompleted(client, new getDigitalContractCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Fetches digital contract clients over a date range for tcClientCode and reports a
        /// clsZipFile.
        /// </summary>
        private sealed class GetDigitalContractClientCall {
            public AddonServiceClient Client;
            public System.DateTime StartDate;
            public System.DateTime EndDate;
            public string tcClientCode;
            public object userState;

            public GetDigitalContractClientCall() {
            }

            public void Run() {
                Completion completion = new Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.Client.TwoTier) {
                        // Dates come first and the client code last here, so the field values must
                        // be matched to this order when changing the call.
                        completion.mResult = new BLL.bllDigitalContract(this.Client.CurrentUserObj).getDigitalContractClient(this.StartDate, this.EndDate, this.tcClientCode);
                    } else {
                        AddonServiceClient service = ServiceFactory.CreateAddonServiceClient();
                        completion.mResult = service.getDigitalContractClient(this.StartDate, this.EndDate, this.tcClientCode);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public GetDigitalContractClientCall Owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void Raise() {
                    AddonServiceClient client = this.Owner.Client;
                    if (client.getDigitalContractClientCompleted != null) {
                        // Reported through getDigitalContractClientCompleted with the clsZipFile
                        // alone.
                        client.getDigitalContractClientCompleted(client, new getDigitalContractClientCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Passes a list of DigitalContract to DigtalContract and reports the clsZipFile it
        /// returns.
        /// </summary>
        private sealed class DigtalContractCall {
            public AddonServiceClient Client;
            /// <summary>
            /// The list given to the operation, read when Run executes.
            /// </summary>
            public System.Collections.Generic.List<Model.DigitalContract> _DigCont;
            public object userState;

            public DigtalContractCall() {
            }

            public void Run() {
                Completion completion = new Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.Client.TwoTier) {
                        // bllDigitalContract serves this request in process, as it does the two
                        // digital contract reads above.
                        completion.mResult = new BLL.bllDigitalContract(this.Client.CurrentUserObj).DigtalContract(this._DigCont);
                    } else {
                        AddonServiceClient service = ServiceFactory.CreateAddonServiceClient();
                        completion.mResult = service.DigtalContract(this._DigCont);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public DigtalContractCall Owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void Raise() {
                    AddonServiceClient client = this.Owner.Client;
                    if (client.DigtalContractCompleted != null) {
                        // The clsZipFile is the only result entry.
                        client.DigtalContractCompleted(client, new DigtalContractCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Passes a list of DigitalContract to DigtalContractSave and reports the clsZipFile it
        /// returns.
        /// </summary>
        private sealed class DigtalContractSaveCall {
            public AddonServiceClient Client;
            public System.Collections.Generic.List<Model.DigitalContract> _DigCont;
            public object userState;

            public DigtalContractSaveCall() {
            }

            public void Run() {
                Completion completion = new Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.Client.TwoTier) {
                        // Same business class and list argument as DigtalContractCall, but through
                        // DigtalContractSave.
                        completion.mResult = new BLL.bllDigitalContract(this.Client.CurrentUserObj).DigtalContractSave(this._DigCont);
                    } else {
                        AddonServiceClient service = ServiceFactory.CreateAddonServiceClient();
                        completion.mResult = service.DigtalContractSave(this._DigCont);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public DigtalContractSaveCall Owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void Raise() {
                    AddonServiceClient client = this.Owner.Client;
                    if (client.DigtalContractSaveCompleted != null) {
                        // Reported through DigtalContractSaveCompleted, kept apart from
                        // DigtalContractCompleted so each handler sees only its own operation.
                        client.DigtalContractSaveCompleted(client, new DigtalContractSaveCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Resolves role details from three role strings and reports a string together with the
        /// client's role-button list.
        /// </summary>
        private sealed class CommonRolesDetailsCall {
            public AddonServiceClient Client;
            public string AddRole;
            public string EditRole;
            public string DeleteRole;
            public object userState;

            public CommonRolesDetailsCall() {
            }

            public void Run() {
                Completion completion = new Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.Client.TwoTier) {
                        // The business layer takes the role array by ref as its last argument and
                        // fills the client's shared RoleButtonArrey.
                        completion.mResult = new BLL.bllLDClassLibrary(this.Client.CurrentUserObj).CommonRolesDetails(this.AddRole, this.EditRole, this.DeleteRole, ref this.Client.RoleButtonArrey);
                        // Builds RoleButton from the array filled above so both paths leave the
                        // list in the same client field.
                        this.Client.RoleButton = new System.Collections.Generic.List<string>(this.Client.RoleButtonArrey);
                    } else {
                        AddonServiceClient service = ServiceFactory.CreateAddonServiceClient();
                        // The proxy takes the role list as its first argument, through out, ahead
                        // of the three role strings, unlike the business layer call.
                        completion.mResult = service.CommonRolesDetails(out this.Client.RoleButton, this.AddRole, this.EditRole, this.DeleteRole);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public CommonRolesDetailsCall Owner;
                public System.Exception _Exception;
                /// <summary>
                /// The string returned by CommonRolesDetails.
                /// </summary>
                public string mResult;

                public void Raise() {
                    AddonServiceClient client = this.Owner.Client;
                    if (client.CommonRolesDetailsCompleted != null) {
                        // As with the other role calls, client.RoleButton is read at dispatch time
                        // and placed at index 1 after the returned string.
                        client.CommonRolesDetailsCompleted(client, new CommonRolesDetailsCompletedEventArgs(new object[] { this.mResult, client.RoleButton }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Runs SPBulkVouchDel with a start value, an end value and an Option string and reports
        /// the string it returns.
        /// </summary>
        private sealed class SPBulkVouchDelCall {
            public AddonServiceClient Client;
            /// <summary>
            /// tcStarVou and tcEndVou are passed in that order, with Option last, on both paths.
            /// </summary>
            public string tcStarVou;
            public string tcEndVou;
            public string Option;
            public object userState;

            public SPBulkVouchDelCall() {
            }

            public void Run() {
                Completion completion = new Completion();
                completion.Owner = this;
                completion._Exception = null;
                completion.mResult = null;
                try {
                    if (this.Client.TwoTier) {
                        // bllOffsetDrCr handles this in process, the same business class used by
                        // ClientDatatable and Offsetdrcrexepr.
                        completion.mResult = new BLL.bllOffsetDrCr(this.Client.CurrentUserObj).SPBulkVouchDel(this.tcStarVou, this.tcEndVou, this.Option);
                    } else {
                        AddonServiceClient service = ServiceFactory.CreateAddonServiceClient();
                        completion.mResult = service.SPBulkVouchDel(this.tcStarVou, this.tcEndVou, this.Option);
                    }
                } catch (System.Exception ex) {
                    completion._Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(completion.Raise));
            }

            internal sealed class Completion {
                public SPBulkVouchDelCall Owner;
                public System.Exception _Exception;
                /// <summary>
                /// The string from SPBulkVouchDel, or null when an exception was caught.
                /// </summary>
                public string mResult;

                public void Raise() {
                    AddonServiceClient client = this.Owner.Client;
                    if (client.SPBulkVouchDelCompleted != null) {
                        // Reported through SPBulkVouchDelCompleted with the returned string as its
                        // only result.
                        client.SPBulkVouchDelCompleted(client, new SPBulkVouchDelCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        private sealed partial class MainStringCall {
            /// <summary>
            /// Holds the owning client, the tcMainstring argument and the userState in the same
            /// field layout the other call classes use.
            /// </summary>
            public AddonServiceClient Client;
            public string tcMainstring;
            public object userState;

            public MainStringCall() {
            }
        }
    }
}
