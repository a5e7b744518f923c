/*
 * Supplies the institution BO setup form's title and default focus control, tears the container
 * down on Dispose, and handles the result of a client-master save call. Dispose detaches handlers
 * from the search window, service proxy, uploader, combo popups, MDI container, BO ID search edit
 * and ribbon buttons, then nulls child panels, state and controls. The save handler reads the
 * call's error and result, shows a message built from CurrCRUDState and, after the user confirms,
 * applies the Inserted, Updated or Deleted follow-up and commits the CRUD transaction. An error
 * reported for the call, or any exception, cancels the transaction instead.
 */
using AppControls;
using DevExpress.Xpf.Core;
using TalteTra;
using FenraTo.ClientMaster;
using FenraTo.ClientMaster.Helper;
using System;
using System.Windows;
using System.Windows.Controls;
using FenraTo.MasterProxy;
using Model;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Editors;
using FenraTo.CustomControl;
using System.IO.IsolatedStorage;
using System.Windows.Automation.Peers;


namespace FenraTo.ClientMasterInst
{
    /// <summary>
    /// Interaction logic for ClientContainer.xaml
    /// </summary>
    public partial class ClientContainer : BaseControl, IBaseControl
    {
        /// <summary>
        /// Returns a fixed title string for the hosted form.
        /// </summary>
        public string GetTitle()
        {
            return "Institution BO Setup";
        }

        /// <summary>
        /// The client BO ID search edit is the control that receives focus by default.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return this.seClientBOID;
            }
        }

        /// <summary>
        /// Each handler is detached before the field that holds its source is set to null, because
        /// detaching through a null field would throw a NullReferenceException.
        /// </summary>
        public void Dispose()
        {
            this.gcSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcSearch_SearchDone);
            this.gcSearch.Closed -= new EventHandler(gcSearch_Closed);
            this.gcSearch.RadioButtonChecked -= new EventHandler(gc_RadioButtonChecked);

            // The proxy is aborted and its four completion handlers removed, so a call that
            // finishes later no longer reaches this control.
            if (this._ClientProxy != null)
            {
                this._ClientProxy.Abort();
                this._ClientProxy.ClientMasterInfoCompleted -= new EventHandler<FenraTo.MasterProxy.ClientMasterInfoCompletedEventArgs>(this._ClientProxy_ClientMasterInfoCompleted);
                this._ClientProxy.getSearchClientCompleted -= new EventHandler<FenraTo.MasterProxy.getSearchClientCompletedEventArgs>(this._ClientProxy_getSearchClientCompleted);
                this._ClientProxy.ClientMasterUpdateCompleted -= new EventHandler<FenraTo.MasterProxy.ClientMasterUpdateCompletedEventArgs>(this._ClientProxy_ClientMasterUpdateCompleted);
                this._ClientProxy.getIndClientDetCompleted -= new EventHandler<FenraTo.MasterProxy.getIndClientDetCompletedEventArgs>(this._ClientProxy_getIndClientDetCompleted);
                _ClientProxy = null;
            }

            this.gcSearch.RadioButtonChecked -= new EventHandler(gc_RadioButtonChecked);

            // The uploader's error and completion handlers are removed before the reference is
            // dropped.
            if (this.objUploader != null)
            {
                this.objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(this.objUploader_UploadError);
                this.objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(this.objUploader_FileUploadCompleted);
                objUploader = null;
            }

            this._FormCollection = null;
            this._PartailHelper = null;
            this.Manager = null;
            // gcSearch is nulled only here, after its handlers were removed above.
            this.gcSearch = null;
            this.cbcBranchCode.PopupClosed -= new ClosePopupEventHandler(this.cbcBranchCode_PopupClosed);
            this.cbcFamily.PopupClosed -= new ClosePopupEventHandler(this.cbcFamily_PopupClosed);
            this.MDIContainer.SelectedItemChanged -= new DevExpress.Xpf.Docking.Base.SelectedItemChangedEventHandler(this.MDIContainer_SelectedItemChanged);
            this.seClientBOID.SearchClicked -= new EventHandler<SimpleSearchEditArgs>(this.seClientBOID_SearchClicked);
            this.seClientBOID.GotFocus -= new System.Windows.RoutedEventHandler(this.seClientBOID_GotFocus);
            this.seClientBOID.LostFocus -= new System.Windows.RoutedEventHandler(this.seClientBOID_LostFocus);
            this.bbBrokerage.ItemClick -= new DevExpress.Xpf.Bars.ItemClickEventHandler(this.bbBrokerageI_ItemClick);
            this.bbBrokerageI.ItemClick -= new DevExpress.Xpf.Bars.ItemClickEventHandler(this.bbBrokerageI_ItemClick);
            this.bbSegmentDetails.ItemClick -= new DevExpress.Xpf.Bars.ItemClickEventHandler(this.bbSegmentDetails_ItemClick);
            this.bbInstitutional.ItemClick -= new DevExpress.Xpf.Bars.ItemClickEventHandler(this.bbInstitutional_ItemClick);
            this.biFileNew.ItemClick -= new DevExpress.Xpf.Bars.ItemClickEventHandler(this.biFileNew_ItemClick);
            // From here on, only references and flags are cleared; no further handlers are
            // touched.
            _ClientInformation = null;
            _KRADetails1 = null;
            _KRADetailsII = null;
            _BankDetails = null;
            _InstParameter = null;
            _MinorDetails = null;
            _BrokerageI = null;
            _BrokerageII = null;
            _BrokerageIII = null;
            _SmsUserDefine = null;
            _OtherDetails = null;
            _BillDetails = null;
            _RemissierDetails = null;
            _RemissierDetails1 = null;
            _ProductDetails = null;
            _ExtraDetails = null;
            _GroupingDetails = null;
            _HeadingDetails = null;
            _Shift = false;
            _flagtrue = false;
            CurrCRUDState = null;
            ClientContainerContext = null;
            this.DataContext = null;
            bbBankDetails = null;
            bbBillingDetails = null;
            bbBrokerage = null;
            bbBrokerageI = null;
            bbBrokerageII = null;
            bbExtraDetails = null;
            bbGroupingDetails = null;
            bbKRAI = null;
            bbKRAII = null;
            bbNominee = null;
            bbOtherDetails = null;
            bbRemissiserDetails = null;
            bbRemissiserDetails1 = null;
            bbSegmentDetails = null;
            bbSMS = null;
            bbFATCA = null;
            bbFATCAI = null;
            bbInstitutional = null;
            barButtonItem4 = null;
            barManager1 = null;
            biFileNew = null;
            cbcBranchCode = null;
            cbcFamily = null;
            cnvsLgndBtn = null;
            cnvsLgndBtn1 = null;
            CRUD = null;
            ctxtclientname = null;
            ctxtpancardno = null;
            dockManager = null;
            seClientBOID = null;
            seTerminalBOID = null;
            _JointHolders = null;
            _static = null;
            myPager = null;
            txtBranchCode = null;
            txtBranchName = null;
            txtClientCode = null;
            txtFullName = null;
            txtSubGroupName = null;
            txtTerminalid = null;
            pageFile = null;
            ribbonControl1 = null;
            ribbonPage1 = null;
            ribbonPage2 = null;
            ribbonPage3 = null;
            ribbonPageGroup1 = null;
            ribbonPageGroup7 = null;
            MDIContainer = null;
            lytgrpheading = null;
            bbJointHolder = null;
            cbcSubGroup = null;
            GridCenter = null;
            grpFileCommon = null;
            info = null;
            layoutItem1 = null;
            txtFamilyName = null;
            lyDummy = null;
            ribbonPage5 = null;
            ribbonPageGroup8 = null;
            seDummyClient = null;
        }

        /// <summary>
        /// Runs when the client-master update call returns. It clears the loading state, then
        /// either cancels the transaction or, on success, resets the form for the next action and
        /// commits.
        /// </summary>
        void _ClientProxy_ClientMasterUpdateCompleted(object sender, FenraTo.MasterProxy.ClientMasterUpdateCompletedEventArgs e)
        {
            try
            {
                // Loading is cleared first, so the busy state ends whatever the outcome.
                IsLoading = false;
                // A false return from DeCompressor.ErrorHandle on the call's error ends the
                // handler: the transaction is cancelled and the form is left as it is.
                if (!DeCompressor.ErrorHandle(e.Error))
                {
                    CRUD.CancelTransaction();
                    return;
                }

                // Only an empty or whitespace result counts as success. A non-empty result shows
                // nothing and neither commits nor cancels the transaction.
                if (string.IsNullOrWhiteSpace(e.Result))
                {
                    // The required markers on the back-office ID and first name are cleared, so an
                    // empty form does not show them as missing.
                    AppControls.MyControlManager.SetIsRequired(this._ClientInformation.txtBackofficid, false);
                    AppControls.MyControlManager.SetIsRequired(this._ClientInformation.txtFirstName, false);

                    seClientBOID.IsEnabled = true;
                    // The message uses the current state, e.g. "Record Updated Successfully" when
                    // CurrCRUDState holds "Updated".
                    var wind = MessageHelper.Show("Record " + CurrCRUDState + " Successfully");

                    // The follow-up steps run only when the user answers Ok. Any other answer
                    // leaves the transaction uncommitted.
                    if (wind == AppControls.ErrorWindow.Result.Ok)
                    {
                        // The BO ID editor becomes editable again only when it is empty.
                        if (string.IsNullOrWhiteSpace(seClientBOID.Text))
                            seClientBOID.IsReadOnly = false;

                        seTerminalBOID.IsReadOnly = false;
                        seDummyClient.IsEnabled = false;
                        seDummyClient.Text = string.Empty;

                        // A null CurrCRUDState makes ToString throw here, and the catch below
                        // cancels the transaction.
                        if (CurrCRUDState.ToString() == "Inserted")
                        {
                            MDIContainer.SelectedTabIndex = 0;
                            var panel = MDIContainer.SelectedItem as DevExpress.Xpf.Docking.DocumentPanel;
                            // The content is dynamic. The client information panel is locked
                            // through its context property, and any other panel gets a runtime
                            // call to an IsReadOnly method. A missing method throws a binder
                            // exception, and the catch cancels the transaction.
                            dynamic content = panel.Content;
                            if (content.ToString() == "FenraTo.ClientMasterInst.ClientInformation")
                                ClientInformationContext.IsReadOnly = true;
                            else
                                content.IsReadOnly();

                            // The state is cleared before committing, so a later message does not
                            // reuse it.
                            CurrCRUDState = string.Empty;
                            CRUD.CommitTransaction();
                        }
                        else if (CurrCRUDState.ToString() == "Updated")
                        {
                            // The Updated branch locks the same first tab as the Inserted branch.
                            // It also locks the BO ID and branch code fields and calls
                            // ReadOnlyTrue.
                            MDIContainer.SelectedTabIndex = 0;
                            var panel = MDIContainer.SelectedItem as DevExpress.Xpf.Docking.DocumentPanel;
                            dynamic content = panel.Content;
                            if (content.ToString() == "FenraTo.ClientMasterInst.ClientInformation")
                                ClientInformationContext.IsReadOnly = true;
                            else
                                content.IsReadOnly();

                            CurrCRUDState = string.Empty;
                            _ClientInformation.txtBackofficid.IsReadOnly = true;
                            _ClientInformation.leBranchCode.IsReadOnly = true;
                            _CtrlPressed = true;
                            ReadOnlyTrue();
                            // The first tab is selected again after ReadOnlyTrue runs.
                            MDIContainer.SelectedTabIndex = 0;
                            CRUD.CommitTransaction();
                        }
                        else if (CurrCRUDState.ToString() == "Deleted")
                        {
                            // After a delete, the save flag is cleared, the client information
                            // context is dropped and the header fields are emptied, without
                            // switching tabs.
                            UserAction.SaveFlag = false;
                            CurrCRUDState = string.Empty;
                            _ClientInformation.txtBackofficid.IsReadOnly = true;
                            _ClientInformation.leBranchCode.IsReadOnly = true;
                            _ClientInformation.ClientInformationContext = null;
                            // The chained assignment sets all five header text boxes to the empty
                            // string.
                            txtClientCode.Text = txtFullName.Text = txtTerminalid.Text = txtBranchCode.Text = txtIvrCode.Text = string.Empty;
                            _CtrlPressed = true;
                            CRUD.CommitTransaction();
                        }

                        // Controls are disabled after any branch. If the state matched none of the
                        // three values, this is the only step taken and nothing is committed.
                        EnableControls(false);
                    }
                }
            }
            catch (Exception ex)
            {
                // Any exception cancels the transaction and logs the message, the stack trace and
                // this handler's method name.
                CRUD.CancelTransaction();
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
    }
}
