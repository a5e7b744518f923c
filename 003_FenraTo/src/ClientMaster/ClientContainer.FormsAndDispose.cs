/*
 * Hosts child forms as tabbed document panels inside MDIContainer, switches every client section
 * to view mode, exposes a fixed title and a default focus control, releases the container on
 * Dispose, and sets up the columns of the client search grid. GenerateForm is the route by which a
 * section form reaches the screen: it checks the current insert/update state, picks one of two
 * panel setups depending on checkForm, and passes the container's own DataContext to the form so
 * all sections edit the same client data. Dispose works in three phases: set grid dispose flags,
 * detach event handlers, then null references, so every field it touches must still be set when it
 * runs.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using System.ServiceModel;
using System.Windows.Threading;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Printing;
using System.Windows.Input;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Controls;
using FenraTo.MasterProxy;
using TalteTra;
using DevExpress.XtraEditors.DXErrorProvider;
namespace FenraTo.ClientMaster
{
    /// <summary>
    /// Interaction logic for ClientContainer.xaml
    /// </summary>
    public partial class ClientContainer : BaseControl, IBaseControl
    {
        /// <summary>
        /// Opens vForm in a DocumentPanel tab that shares this container's DataContext. A bare
        /// panel is used when checkForm returns true; otherwise a fully configured panel is
        /// registered with AddCollection. GenerateNewForm records which of the two paths ran.
        /// </summary>
        public void GenerateForm(FormName formName, BaseControl vForm)
        {
            try
            {
                // While a record is being inserted or updated, no form other than ClientMaster can
                // open until a first name is entered.
                if ((CurrCRUDState == "Inserted") || (CurrCRUDState == "Updated"))
                {
                    if (string.IsNullOrWhiteSpace(ClientInformationContext.Firstname) && formName != FormName.ClientMaster)
                    {
                        // The focus call is queued on the dispatcher rather than run directly, and
                        // the method returns without adding any panel.
                        Dispatcher.BeginInvoke(() => { this._ClientInformation.txtFirstName.Focus(); });
                        return;
                    }
                }
                DocumentPanel dpDocumentPanel = new DocumentPanel();
                // This path adds only a caption and the content, and it never calls AddCollection.
                if (this.checkForm(formName))
                {
                    vForm.DataContext = this.DataContext;
                    dpDocumentPanel.Content = vForm;
                    dpDocumentPanel.Caption = vForm.Title;
                    // Tabs are matched by caption text alone. If any open tab's caption equals
                    // vForm.Title, the method returns and the new panel is discarded, so two forms
                    // with the same title share one tab.
                    for(int i = 0; i<= MDIContainer.Items.Count-1; i++)
                    {
                        string s = MDIContainer.Items[i].Caption.ToString();
                        if(s == vForm.Title)
                        {
                            return;
                        }

                    }
                    MDIContainer.Items.Add(dpDocumentPanel);
                    GenerateNewForm = false;

                    return;
                }

                // Otherwise the panel is fully configured: it is removed from the layout as soon
                // as it is closed, it floats on double-click, and it shows every window button and
                // a border.
                vForm.DataContext = this.DataContext;
                dpDocumentPanel.CustomizationCaption = vForm.Title;
                dpDocumentPanel.Caption = vForm.Title;
                dpDocumentPanel.Content = vForm;
                dpDocumentPanel.ClosingBehavior = ClosingBehavior.ImmediatelyRemove;
                dpDocumentPanel.FloatOnDoubleClick = true;
                dpDocumentPanel.ShowPinButton = true;
                dpDocumentPanel.ShowCloseButton = true;
                dpDocumentPanel.ShowRestoreButton = true;
                dpDocumentPanel.ShowMinimizeButton = true;
                dpDocumentPanel.ShowMaximizeButton = true;
                dpDocumentPanel.ShowRestoreButton = true;
                dpDocumentPanel.ShowBorder = true;
                GenerateNewForm = true;
                // Failures in this block are reported, along with the inner exception's message if
                // there is one, and then execution goes on to select the last tab.
                try
                {
                    ribbonControl1.IsMinimized = true;
                    MDIContainer.Items.Add(dpDocumentPanel);
                    // AddCollection runs only after the panel is in MDIContainer, so it is skipped
                    // if Add throws.
                    AddCollection(formName, vForm);
                }
                catch (Exception ex)
                {
                    MessageBox.Show("Error While Adding New Form", Convert.ToString(ex), MessageBoxButton.OK);
                    if (ex.InnerException != null)
                        MessageBox.Show(ex.InnerException.Message);
                }
                // This selects the last tab, which is the new panel when Add succeeded. It also
                // runs after the inner catch has handled an error.
                MDIContainer.SelectedTabIndex = MDIContainer.Items.Count - 1;
            }
            catch (Exception Ex)
            {
                // Errors from the state check, the checkForm path or the caption scan are shown as
                // the message text only.
                MessageBox.Show(Ex.Message);
            }
        }
        /// <summary>
        /// biFileNew_ItemClick :: BarButton New Button
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void biFileNew_ItemClick(object sender, ItemClickEventArgs e)
        {
            // The ribbon New button passes all of its work to AddDefaultControl.
            AddDefaultControl();
        }
        /// <summary>
        /// Puts the whole client record into view mode. The shared context's IsReadOnly flag is set
        /// only if a context exists, but each section's IsReadOnly method is called with no null
        /// check, so every listed section must exist before this runs.
        /// </summary>
        private void ReadOnlyTrue()
        {
            if (this.ClientInformationContext != null)
                this.ClientInformationContext.IsReadOnly = true;

            this._BankDetails.IsReadOnly();
            this._BillDetails.IsReadOnly();
            this._BrokerageI.IsReadOnly();
            this._BrokerageII.IsReadOnly();
            this._BrokerageIII.IsReadOnly();
            this._ExtraDetails.IsReadOnly();
            this._GroupingDetails.IsReadOnly();
            this._InstParameter.IsReadOnly();
            this._KRADetails1.IsReadOnly();
            this._KRADetailsII.IsReadOnly();
            this._MinorDetails.IsReadOnly();
            this._OtherDetails.IsReadOnly();
            this._ProductDetails.IsReadOnly();
            this._RemissierDetails1.IsReadOnly();
            this._RemissierDetails.IsReadOnly();
            this._SmsUserDefine.IsReadOnly();
            this._JointHolders.IsReadOnly();
            this._FatcaDetails.IsReadOnly();
            this._FatcaDetails1.IsReadOnly();
            this._ShFatcaDetails.IsReadOnly();
            this._ThFatcaDetails.IsReadOnly();
            this._NonIndFatcaDetails.IsReadOnly();
            this._CentralKycDetails.IsReadOnly();
        }
        /// <summary>
        /// Title
        /// <returns>BO Setup</returns>
        /// </summary>
        public string GetTitle()
        {
            // Returns a constant caption whatever the record or form state.
            return "BO Setup";
        }
        /// <summary>
        /// Initial keyboard focus goes to the client BOID search editor. After Dispose this returns
        /// null, because seClientBOID is cleared there.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return this.seClientBOID; }
        }
        /// <summary>
        /// Releases the container in a fixed order: handlers are detached while the controls and
        /// proxy are still referenced, and only then are the fields nulled. Running the nulling
        /// first would make the handler removals throw on null fields.
        /// </summary>
        public void Dispose()
        {
            //Removing Event Handler
            _BankDetails.grVWDpDetail.DisposReq = _BankDetails.grVWBankDetail.DisposReq = _GroupingDetails.grVWRefMaster.DisposReq = true;
            // The search control's handlers are removed here, before gcSearch itself is nulled
            // further down.
            gcSearch.SearchDone -= gcSearch_SearchDone;
            gcSearch.Closed -= gcSearch_Closed;
            gcSearch.RadioButtonChecked -= gc_RadioButtonChecked;
            // The service proxy's channel is aborted and its completion handlers are detached.
            // This only happens when a proxy was created.
            if (_ClientProxy != null)
            {
                _ClientProxy.Abort();
                _ClientProxy.ClientMasterInfoCompleted -= _ClientProxy_ClientMasterInfoCompleted;
                _ClientProxy.getSearchClientCompleted -= _ClientProxy_getSearchClientCompleted;
                _ClientProxy.ClientMasterUpdateCompleted -= _ClientProxy_ClientMasterUpdateCompleted;
                _ClientProxy.getIndClientDetCompleted -= _ClientProxy_getIndClientDetCompleted;
                _ClientProxy.getClientCodeTermcodeCompleted -= _ClientProxy_getClientCodeTermcodeCompleted;
                _ClientProxy.IgnorePanVerificationCompleted -= _ClientProxy_IgnorePanVerificationCompleted;
                _ClientProxy = null;
            }
            gcSearch.RadioButtonChecked -= gc_RadioButtonChecked;
            // Upload handlers are detached only if an uploader was created.
            if (objUploader != null)
            {
                objUploader.UploadError -= objUploader_UploadError;
                objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;
                objUploader = null;

            }
            _FormCollection = null;
            _PartailHelper = null;
            Manager = null;
            gcSearch = null;
            // _ClientInformation is null-checked here, unlike the section calls in ReadOnlyTrue.
            if(_ClientInformation != null)          
             _ClientInformation.PanNoVerified -= _ClientInformation_PanNoVerified;

            cbcBranchCode.PopupClosed -= cbcBranchCode_PopupClosed;
            cbcFamily.PopupClosed -= cbcFamily_PopupClosed;
            MDIContainer.SelectedItemChanged -= MDIContainer_SelectedItemChanged;

            seClientBOID.SearchClicked -= seClientBOID_SearchClicked;
            // Removing a freshly built delegate still detaches the original handler, because
            // delegate equality compares the target and the method.
            seClientBOID.GotFocus -=  new RoutedEventHandler(seClientBOID_GotFocus);
            seClientBOID.Validate -= new ValidateEventHandler(seClientBOID_LostFocus);
            this.seClientBOID.KeyDown -= new KeyEventHandler(seClientBOID_KeyDown);
            seTerminalBOID.SearchClicked -= seTerminalBOID_SearchClicked;
            seTerminalBOID.Validate -= new ValidateEventHandler(seTerminalBOID_LostFocus);
            seDummyClient.SearchClicked -= seDummyClient_SearchClicked;
            seDummyClient.Validate -= new ValidateEventHandler(seDummyClient_LostFocus);


            bbBankDetails.ItemClick -= bbBankDetails_ItemClick;
            bbBillingDetails.ItemClick -= bbBillingDetails_ItemClick;
            bbBrokerage.ItemClick -= bbBrokerage_ItemClick;
            bbBrokerageI.ItemClick -= bbBrokerageI_ItemClick;
            bbBrokerageII.ItemClick -= bbBrokerageII_ItemClick;
            bbExtraDetails.ItemClick -= bbExtraDetails_ItemClick;
            bbGroupingDetails.ItemClick -= bbGroupingDetails_ItemClick;
            bbKRAI.ItemClick -= bbKRAI_ItemClick;
            bbKRAII.ItemClick -= bbKRAII_ItemClick;
            bbNominee.ItemClick -= bbNominee_ItemClick;
            bbOtherDetails.ItemClick -= bbOtherDetails_ItemClick;
            bbRemissiserDetails.ItemClick -= bbRemissiserDetails_ItemClick;
            bbRemissiserDetails1.ItemClick -= bbRemissiserDetails1_ItemClick;
            bbSegmentDetails.ItemClick -= bbSegmentDetails_ItemClick;
            bbSMS.ItemClick -= bbSMS_ItemClick;
            bbInstitutional.ItemClick -= bbInstitutional_ItemClick;
            cnvsLgndBtn1.MouseLeftButtonDown -= new MouseButtonEventHandler(cnvsLgndBtn1_MouseLeftButtonDown);
            this.ClientContainerContext = null;
            this.DataContext = null;
            // A single chained assignment clears Glyph, and the next one clears Content, on the
            // New button and every section button before each field is nulled.
            this.biFileNew.Glyph = this.bbBankDetails.Glyph = this.bbBillingDetails.Glyph = this.bbBrokerage.Glyph = this.bbBrokerageI.Glyph = this.bbBrokerageII.Glyph = this.bbExtraDetails.Glyph = this.bbGroupingDetails.Glyph = this.bbKRAI.Glyph = this.bbKRAII.Glyph = this.bbNominee.Glyph = this.bbOtherDetails.Glyph = this.bbRemissiserDetails.Glyph = this.bbRemissiserDetails1.Glyph = this.bbSegmentDetails.Glyph = this.bbSMS.Glyph = this.bbInstitutional.Glyph = null;
            this.biFileNew.Content = this.bbBankDetails.Content = this.bbBillingDetails.Content = this.bbBrokerage.Content = this.bbBrokerageI.Content = this.bbBrokerageII.Content = this.bbExtraDetails.Content = this.bbGroupingDetails.Content = this.bbKRAI.Content = this.bbKRAII.Content = this.bbNominee.Content = this.bbOtherDetails.Content = this.bbRemissiserDetails.Content = this.bbRemissiserDetails1.Content = this.bbSegmentDetails.Content = this.bbSMS.Content = this.bbInstitutional.Content = null;
            this.biFileNew = null;
            this.bbBankDetails = null;
            this.bbBillingDetails = null;
            this.bbBrokerage = null;
            this.bbBrokerageI = null;
            this.bbBrokerageII = null;
            this.bbExtraDetails = null;
            this.bbGroupingDetails = null;
            this.bbKRAI = null;
            this.bbKRAII = null;
            this.bbNominee = null;
            this.bbOtherDetails = null;
            this.bbRemissiserDetails = null;
            this.bbRemissiserDetails1 = null;
            this.bbSegmentDetails = null;
            this.bbSMS = null;
            this.bbInstitutional = null;
            this.barButtonItem4 = null;
            // The bar manager's item list is emptied before the manager field is dropped.
            this.barManager1.Items.Clear();
            this.barManager1 = null;
            // Each lookup combo that still exists has its DataContext, ItemsSource and member
            // names cleared before its field is released.
            if (cbcBranchCode != null)
            {
                this.cbcBranchCode.DataContext = null;
                this.cbcBranchCode.ItemsSource = null;
                this.cbcBranchCode.DisplayMember = null;
                this.cbcBranchCode.ValueMember = null;
                this.cbcBranchCode = null;
            }
            if (cbcFamily != null)
            {
                this.cbcFamily.DataContext = null;
                this.cbcFamily.ItemsSource = null;
                this.cbcFamily.DisplayMember = null;
                this.cbcFamily.ValueMember = null;
                this.cbcFamily = null;
            }
            if (cbcSubGroup != null)
            {
                this.cbcSubGroup.DataContext = null;
                this.cbcSubGroup.ItemsSource = null;
                this.cbcSubGroup.DisplayMember = null;
                this.cbcSubGroup.ValueMember = null;
                this.cbcSubGroup = null;
            }
            // These text and search editors are not null-checked, so they must still exist here.
            // Text is cleared first, then Mask, then the field.
            this.ctxtclientname.Text = ctxtpancardno.Text = txtBranchName.Text = txtSubGroupName.Text = txtClientCode.Text = txtFullName.Text = txtTerminalid.Text = txtBranchCode.Text = txtIvrCode.Text = txtFamilyName.Text = null;
            seDummyClient.Mask = seTerminalBOID.Mask = seClientBOID.Mask = null;
            txtFamilyName.Mask = txtIvrCode.Mask = txtBranchCode.Mask = txtTerminalid.Mask = txtFullName.Mask = txtClientCode.Mask = txtSubGroupName.Mask = txtBranchName.Mask = ctxtpancardno.Mask = ctxtclientname.Mask = null;
            txtFamilyName = null;
            txtIvrCode = null;
            txtBranchCode = null;
            txtTerminalid = null;
            txtFullName = null;
            txtClientCode = null;
            txtSubGroupName = null;
            txtBranchName = null;
            ctxtpancardno = null;
            ctxtclientname = null;
            seDummyClient = null;
            seTerminalBOID = null;
            seClientBOID = null;
            // Each section that exists has its DataContext cleared, so it no longer holds the
            // shared client data.
            if (_ClientInformation != null)
                this._ClientInformation.DataContext = null;
            if (_KRADetails1 != null)
                this._KRADetails1.DataContext = null;
            if (_KRADetailsII != null)
                this._KRADetailsII.DataContext = null;
            if(_BankDetails != null)
                this._BankDetails.DataContext = null;
            if (_InstParameter != null)
                this._InstParameter.DataContext = null;
            if(_MinorDetails != null)
                this._MinorDetails.DataContext = null;
            if(_BrokerageI != null)
                this._BrokerageI.DataContext = null;
            if(_BrokerageII != null)
                this._BrokerageII.DataContext = null;
            if(_BrokerageIII != null)
                this._BrokerageIII.DataContext = null;
            if (_SmsUserDefine != null)
                this._SmsUserDefine.DataContext = null;
            if (_OtherDetails != null)
                this._OtherDetails.DataContext = null;
            if (_BillDetails != null)
                this._BillDetails.DataContext = null;
            if (_RemissierDetails != null)
                this._RemissierDetails.DataContext = null;
            if (_RemissierDetails1 != null)
                this._RemissierDetails1.DataContext = null;
            if (_ProductDetails != null)
                this._ProductDetails.DataContext = null;
            if (_ExtraDetails != null)
                this._ExtraDetails.DataContext = null;
            if (_GroupingDetails != null)
                this._GroupingDetails.DataContext = null;
          
            // Internal flags, the CRUD state and the remaining layout and ribbon fields are reset.
            // MDIContainer is among them, so GenerateForm cannot run after Dispose.
            _HeadingDetails = null;
            _Shift = false;
            _flagtrue = false;
            CurrCRUDState = null;
            // The ToolTip is cleared before the field is nulled; the mouse handler was already
            // removed above.
            cnvsLgndBtn1.ToolTip = null;
            cnvsLgndBtn = null;
            cnvsLgndBtn1 = null;
            CRUD = null;
            dockManager = null;
            _JointHolders = null;
            _static = null;
            myPager = null;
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
            GridCenter = null;
            grpFileCommon = null;
            info = null;
            layoutItem1 = null;
            lyDummy = null;
            bbFATCA = null;
            bbFATCAI = null;
            ribbonPage5 = null;
            ribbonPageGroup8 = null;
            navExpDetails = null;
            NavControl = null;
        }
        /// <summary>
        /// Describes the eight search-grid columns as parallel pipe-delimited strings, where the
        /// nth entry of every string belongs to the same column. For example, the first column has
        /// header "Client Code", width 150, alignment "C", visibility "Y", data field CCLIENTCODE
        /// and operator "N". Adding a column means appending one entry at the same position in all
        /// six strings.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                SearchBox sb = new SearchBox();
                string strHeaderName = string.Empty;
                string strHeaderWidth = string.Empty;
                string strHeaderAlignment = string.Empty;
                string strHeaderVisibility = string.Empty;
                string strFilterColumns = string.Empty;
                string strFilterOperators = string.Empty;
                strHeaderName = "Client Code|Client Name|Client Branch|A/C Open Date|Client Terminal Detail|Client Pan Number|Client E-Mail|Client Mobile";

                strHeaderWidth = "150|250|120|120|100|100|180|150";
                strHeaderAlignment = "C|C|C|C|C|C|C|C";
                strFilterColumns = "CCLIENTCODE|CCLIENTNAME|CCOMMONBRANCHCODE|DACCOUNTOPENDON|CTERMINALID|CPANNUMBER|CEMAILADDRESS|CMOBILENUMBER";
                strHeaderVisibility = "Y|Y|Y|Y|Y|Y|Y|Y";
                strFilterOperators = "N|N|N|N|N|N|N|N";
                // SearchBox.Generate applies the six strings to gcSearch's grid; the remaining
                // arguments are empty strings and false.
                sb.Generate(strHeaderName, strFilterColumns, strHeaderVisibility, strHeaderWidth, strHeaderAlignment, strFilterOperators, gcSearch.GridControl, "", false, "", "");
            }
            catch (Exception ex)
            {
                // Failures are only written to the error log under this method's name: no message
                // is shown, and the grid may be left without its columns.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }


    }
}
