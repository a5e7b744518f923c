/*
 * Backs the billing-details tab of the client master form. It loads the POA category list and the
 * bill/shares delivery choices from the master service, loads a client's billing record into
 * BillDetailsContext, and switches checkboxes and combos between editable and read-only according
 * to the CRUD state. It can also upload one chosen file through the upload control and record that
 * file's name on the context. State shared across methods: the current _MasterProxy client, the
 * bound BillDetailsContext, and the lookup list that FillDetails places in
 * lePoacategory.ItemsSource, which the POA selection handlers search. Dispose aborts the current
 * client and unhooks its handlers.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Controls;
using FenraTo.ClientMaster.Helper;
using FenraTo.LDErrorWriter;
using FenraTo.MasterProxy;
using Model;
using System.Windows;
using AppControls;
using System.IO;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Editors;
using FenraTo;



namespace FenraTo.ClientMasterInst
{
    public partial class BillingDetails : BaseControl,IBaseControl
    {
        #region  Declaration
        /// <summary>
        /// Raised by btnSetupAccount_Click, only in Inserted or Updated state, so the host can open
        /// the account setup form.
        /// </summary>
        public event EventHandler SetupAccountForm;
        /// <summary>
        /// Forwards the upload control's FileUploadCompleted with the same sender and arguments,
        /// before the file name is stored on the context.
        /// </summary>
        public event EventHandler<UploadItemEventArgs> UploadedSuccessfully;
        App app = (App)Application.Current;
        /// <summary>
        /// Replaced by a new client on every FillDetails or getRecord call; Dispose aborts
        /// whichever client is current at that time.
        /// </summary>
        MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// Supplies the bill delivery list and the shared popup-opened handling. Dispose sets it to
        /// null.
        /// </summary>
        StaticCollection _static = new StaticCollection();
        /// <summary>
        /// Holds the name returned by UploadFile, or null when starting the upload threw.
        /// </summary>
        private string lcVarFile = string.Empty;


        #endregion

        #region Constructor
        public BillingDetails()
        {
            InitializeComponent();
            // Starts with an empty context so the bindings and handlers have an object before any
            // record is loaded.
            BillDetailsContext = new BillDetailsSC();
        }
        #endregion
        /// <summary>
        /// Stored directly as LayoutRoot's DataContext, so assigning a new object rebinds every
        /// field. The getter returns null when the DataContext is null.
        /// </summary>
        public Model.BillDetailsSC BillDetailsContext
        {
            get { return ((Model.BillDetailsSC)LayoutRoot.DataContext); }
            set { LayoutRoot.DataContext = value; }
        }
        public void FillDetails()
        {
            // Requests the group master lists for "POA". The completed handler takes its lists out
            // of the result by position.
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getGroupMasterDetailAsync(null, "POA", null);
            _MasterProxy.getGroupMasterDetailCompleted += _MasterProxy_getGroupMasterDetailCompleted;
        }

        public void AddClick(string UserAction)
        {
            // Requests the lookup lists only while the POA list is still empty and the action is
            // Inserted or Updated, so later calls do not request them again.
            if (lePoacategory.ItemsSource == null)
                if (UserAction != null)
                    if (UserAction == "Inserted" || UserAction == "Updated")
                        FillDetails();

            // Only the first letter is compared. Any value starting with "I" takes the insert
            // branch and any value starting with "U" takes the update branch; other values change
            // nothing.
            if (UserAction.Substring(0, 1) == "I")
            {

                btnPath.IsEnabled = true;
                // Outside an active tab, an empty context is created if none is bound, so the
                // flags below have an object to set.
                if (!_TabContainer.TabActive)
                {
                    if (BillDetailsContext == null)
                        BillDetailsContext = new BillDetailsSC();
                    
                }
                   
                BillDetailsContext.IsReadOnly = false;
                lePoacategory.IsReadOnly = false;
                ChkPrintBill.IsReadOnly = false;
                lePoacategory.IsEnabled = true;
                // Chained assignment unlocks both family relation combos at once.
                cboFamilymobilereln.IsReadOnly = cboFamilyEmailreln.IsReadOnly = false;
                cboFamilymobilereln.IsEnabled = cboFamilyEmailreln.IsEnabled = true;

            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                btnPath.IsEnabled = true;
                BillDetailsContext.IsReadOnly = false;
                ChkPrintBill.IsReadOnly = false;
                lePoacategory.IsReadOnly = false;
                lePoacategory.IsEnabled = true;
                cboFamilymobilereln.IsReadOnly = cboFamilyEmailreln.IsReadOnly = false;
                cboFamilymobilereln.IsEnabled = cboFamilyEmailreln.IsEnabled = true;
            }

        }

        void _MasterProxy_getGroupMasterDetailCompleted(object sender, getGroupMasterDetailCompletedEventArgs e)
        {
            // Clears the busy flag before the result is checked, so the indicator also stops on
            // failure.
            IsLoading = false;

            List<Model.ListContainer> objContainer = null;
            // Both the error check and the decompression must succeed; otherwise neither the POA
            // list nor the delivery combos are filled.
            if (DeCompressor.ErrorHandle(e.Error))
                if (DeCompressor.Execute(e.Result, out objContainer))
                {
                    // Element 6 of the container list holds the POA categories. The selection
                    // handlers cast ItemsSource back to List<getPOACategorySC>, so the type set
                    // here must stay the same.
                    lePoacategory.ItemsSource = DeCompressor.Execute<List<Model.getPOACategorySC>>((objContainer[6]).ListItem,"");
                    lePoacategory.DisplayMember = "CPoacategoryname";
                    lePoacategory.ValueMember = "CPoacategorycode";

                    // Both delivery combos use the same static list and preselect its first entry.
                    // The selected display text, not the value member, is copied into the context
                    // so a new record has a default.
                    cbcbilldelivery.ItemsSource = _static.BillDelivery;
                    cbcbilldelivery.DisplayMember = "DisplayMember";
                    cbcbilldelivery.ValueMember = "CValueMember";
                    cbcbilldelivery.SelectedIndex = 0;
                    BillDetailsContext.Cbilldelivery = cbcbilldelivery.Text;
                   
                    cbcsharesdelivery.ItemsSource = _static.BillDelivery;
                    cbcsharesdelivery.DisplayMember = "DisplayMember";
                    cbcsharesdelivery.ValueMember = "CValueMember";
                    cbcsharesdelivery.SelectedIndex = 0;
                    BillDetailsContext.Csharesdelivery = cbcsharesdelivery.Text;
                   
                }
        }

        #region GetRecord
        /// <summary>
        /// Requests the billing details of the given record and client.
        /// </summary>
        /// <param name="RecordNo"></param>
        /// <param name="Clientcode"></param>
        public void getRecord(int RecordNo, string Clientcode)
        {
            // The busy indicator is shown only when the tab is not active.
            if (!_TabContainer.TabActive)
                IsLoading = true;
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getBillingDetailsAsync(RecordNo, Clientcode, null);
            _MasterProxy.getBillingDetailsCompleted += _MasterProxy_getBillingDetailsCompleted;
        }

        void _MasterProxy_getBillingDetailsCompleted(object sender, getBillingDetailsCompletedEventArgs e)
        {
            List<Model.BillDetailsSC> objBillDetails = null;
            // The context is cleared first and then replaced in every branch below, so the earlier
            // record never stays bound.
            BillDetailsContext = null;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out objBillDetails))
            {
                      // In Updated state the record loads editable. In any other state it loads
                      // read-only, but the family relation combos stay editable in both cases.
                      if (UserAction.CrudState == "Updated")
                      {
                          // Only the first returned row is bound.
                          BillDetailsContext = objBillDetails[0];
                          BillDetailsContext.IsReadOnly = false;
                          lePoacategory.IsReadOnly = false;
                          lePoacategory.IsEnabled = true;
                          ChkPrintBill.IsReadOnly = false;
                          cboFamilymobilereln.IsReadOnly = cboFamilyEmailreln.IsReadOnly = false;
                          cboFamilymobilereln.IsEnabled = cboFamilyEmailreln.IsEnabled = true;

                      }
                      else
                      {
                          BillDetailsContext = objBillDetails[0];
                          BillDetailsContext.IsReadOnly = true;
                          ChkPrintBill.IsReadOnly = true;
                          ChkScripBill.IsReadOnly = true;
                          ChkChargeVolaBill.IsReadOnly = true;
                          ChkChargecfBill.IsReadOnly = true;
                          ChkChargeDailyBill.IsReadOnly = true;

                          ChkConsBill.IsReadOnly = true;
                          ChkConsDelBill.IsReadOnly = true;
                          ChkInterExchBill.IsReadOnly = true;
                          ChkShowBadlaBill.IsReadOnly = true;
                          ChkShowMarginBill.IsReadOnly = true;
                          lePoacategory.IsReadOnly = true;
                          lePoacategory.IsEnabled = false;
                          cboFamilymobilereln.IsReadOnly = cboFamilyEmailreln.IsReadOnly = false;
                          cboFamilymobilereln.IsEnabled = cboFamilyEmailreln.IsEnabled = true;
                      }
            }
            else
            {
                // On a service error or failed decompression, an empty read-only context is shown.
                // Unlike the success paths, the family relation combos are also locked here.
                BillDetailsContext = new BillDetailsSC();
                BillDetailsContext.IsReadOnly = true;
                ChkPrintBill.IsReadOnly = true;
                ChkScripBill.IsReadOnly = true;
                ChkChargeVolaBill.IsReadOnly = true;
                ChkChargecfBill.IsReadOnly = true;
                ChkChargeDailyBill.IsReadOnly = true;

                ChkConsBill.IsReadOnly = true;
                ChkConsDelBill.IsReadOnly = true;
                ChkInterExchBill.IsReadOnly = true;
                ChkShowBadlaBill.IsReadOnly = true;
                ChkShowMarginBill.IsReadOnly = true;
                lePoacategory.IsReadOnly = true;
                lePoacategory.IsEnabled = false;
                cboFamilymobilereln.IsReadOnly = cboFamilyEmailreln.IsReadOnly = true;
                cboFamilymobilereln.IsEnabled = cboFamilyEmailreln.IsEnabled = false;
            }
        }
        #endregion
        private void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            // Delegated to StaticCollection, so every popup in the form shares one behaviour.
            _static.PopupOpened(sender, e);
        }



        private void btnPath_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // A file can be chosen only while inserting or updating.
                if (UserAction.CrudState == "Inserted" || UserAction.CrudState == "Updated")
                {

                    OpenFileDialog VarOfd = new OpenFileDialog();
                    // Any file type is accepted, and only a single file can be picked.
                    VarOfd.Filter = "(*.*)|*.*";
                    VarOfd.Multiselect = false;
                    
                    if (VarOfd.ShowDialog() == true)
                    {
                        // UploadFile returns as soon as the upload has started. Success or failure
                        // arrives later through the upload control's events.
                        lcVarFile = UploadFile(VarOfd.File, "test", UploadVar);

                    }
                }

            }
            catch (Exception ex)
            {
                // Failures are written to the error log and are not shown to the user.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        #region FileUploadCode
        /// <summary>
        /// Clears the control, disables the browse button, adds the opened file, points the control
        /// at the import handler, wires its events and starts the upload. The button is enabled
        /// again by TotalUploadCompleted, or right away if an exception is thrown here.
        /// </summary>
        public string UploadFile(FileInfo vFileInfo, string FileName,UploadControl UploadProgressBar)
        {
            try
            {
                UploadProgressBar.Items.Clear();
                btnPath.IsEnabled = false;

                Stream stream = null;
                stream = vFileInfo.OpenRead();
                UploadProgressBar.Items.Add(new ItemInfo(vFileInfo.Name, stream));

                // The handler URL comes from the app's service URL. A URL ending in
                // "/service1.svc" becomes one ending in "/Handler/ImportHairCut.ashx". Replace is
                // case-sensitive, so a URL without that exact text passes through unchanged.
                UploadProgressBar.WebHandlerUri = new Uri(((App)Application.Current).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));

                // These handlers are added on every upload, after any earlier attachment is
                // removed, so each event fires once.
                UploadProgressBar.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(UploadProgressBar_UploadError);
                UploadProgressBar.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);
                UploadProgressBar.TotalUploadCompleted -= new EventHandler(UploadProgressBar_TotalUploadCompleted);
                UploadProgressBar.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(UploadProgressBar_UploadError);

                UploadProgressBar.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);
                UploadProgressBar.TotalUploadCompleted += new EventHandler(UploadProgressBar_TotalUploadCompleted);

                // The progress control is shown only once an upload starts.
                UploadProgressBar.Visibility = System.Windows.Visibility.Visible;

                UploadProgressBar.StartUpload();
                return vFileInfo.Name;
            }
            catch (Exception x)
            {
                // Restores the browse button, because TotalUploadCompleted will not run for an
                // upload that never started, and returns null to the caller.
                btnPath.IsEnabled = true;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(x.Message, x.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
                
                return null;
            }
        }

        #region UploadProgressBarEvents


        private void UploadProgressBar_UploadError(object sender, UploadErrorEventArgs e)
        {
            // Only shows the error text. The browse button comes back only through
            // TotalUploadCompleted.
            MessageHelper.Show(e.Message);
        }

        private void UploadProgressBar_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            try
            {
                if (UploadedSuccessfully != null)
                {
                    UploadedSuccessfully(sender, e);
                }
                // The uploaded file's name is kept on the context, so it is saved with the billing
                // record.
                BillDetailsContext.CFileName = e.ItemInfo.Name;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);               
            }
        }

        private void UploadProgressBar_TotalUploadCompleted(object sender, EventArgs e)
        {
            try
            {
                // Re-enables browsing only while UploadVar still holds items, reading that control
                // directly rather than the sender.
                if (UploadVar.Items.Count > 0)
                {
                    btnPath.IsEnabled = true;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #endregion
        #region IBaseControl Members

        public void IsReadOnly()
        {
            // Locks the record, every billing checkbox, the POA category and the browse button.
            // The family relation combos are left as they are.
            BillDetailsContext.IsReadOnly = true;
            ChkPrintBill.IsReadOnly = true;
            ChkScripBill.IsReadOnly = true;
            ChkChargeVolaBill.IsReadOnly = true;
            ChkChargecfBill.IsReadOnly = true;
            ChkChargeDailyBill.IsReadOnly = true;

            ChkConsBill.IsReadOnly = true;
            ChkConsDelBill.IsReadOnly = true;
            ChkInterExchBill.IsReadOnly = true;
            ChkShowBadlaBill.IsReadOnly = true;
            ChkShowMarginBill.IsReadOnly = true;
            lePoacategory.IsReadOnly = true;
            lePoacategory.IsEnabled = false;

            btnPath.IsEnabled = false;

        }

        public string GetTitle()
        {
            // Fixed tab caption used by the host.
            return "Billing Details";
        }

        /// <summary>
        /// Represents the control that will get the initial focus when data is loaded in this control.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return cbcContractDel; }
        }

        #endregion

        public void Dispose()
        {
            if (_MasterProxy != null)
            {
                // The client is aborted before its completed handlers are detached, so a pending
                // reply is not delivered to this disposed control.
                _MasterProxy.Abort();
                _MasterProxy.getGroupMasterDetailCompleted -= _MasterProxy_getGroupMasterDetailCompleted;
                _MasterProxy.getBillingDetailsCompleted -= _MasterProxy_getBillingDetailsCompleted;
                _MasterProxy = null;

            }
            // Detaches the POA popup handler. _static is then released, along with its delivery
            // list.
            lePoacategory.PopupClosed -= lePoacategory_PopupClosed;
            _static = null;
        }

        private void lePoacategory_PopupClosed(object sender, ClosePopupEventArgs e)
        {
           
            if (UserAction.CrudState == "Inserted" || UserAction.CrudState == "Updated")
            {
                // Stores the popup's edit value as the category code. A blank value becomes an
                // empty string.
                BillDetailsContext.CPoacategorycode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                
                if (lePoacategory != null)
                {
                    // Looks up the chosen code in the list set by the group master handler and
                    // puts the matching name into the editor text. For example, code "X" shows the
                    // name of the first item whose code is "X".
                    var lastQuery = from j in (lePoacategory.ItemsSource as List<getPOACategorySC>) where j.CPoacategorycode == e.EditValue.ToString() select j;
                    lePoacategory.Text = lastQuery.FirstOrDefault().CPoacategoryname;
                    BillDetailsContext.CPoacategorycode = BillDetailsContext.CPoacategorycode;
                }
            }
          
        }
                
        private void lePoacategory_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Selection changes are applied to the record only while inserting or updating.
            if (UserAction.CrudState == "Inserted" || UserAction.CrudState == "Updated") 
            {
                if (lePoacategory != null && lePoacategory.SelectedItem != null)
                {

                    // The code is taken from the selected item itself; the lookup below only
                    // refreshes the displayed name.
                    string _GetPoaCode = ((getPOACategorySC)lePoacategory.SelectedItem).CPoacategorycode.ToString();
                    BillDetailsContext.CPoacategorycode = _GetPoaCode ;

                   
                    var lastQuery = from j in (lePoacategory.ItemsSource as List<getPOACategorySC>) where j.CPoacategorycode == _GetPoaCode select j;
                    lePoacategory.Text = lastQuery.FirstOrDefault().CPoacategoryname;

                    BillDetailsContext.CPoacategorycode = BillDetailsContext.CPoacategorycode;
                }
            }
        }

        private void ChkPrintBill_Checked(object sender, RoutedEventArgs e)
        {
            // A null IsChecked, the indeterminate state, falls through both branches and leaves
            // the dependent boxes unchanged.
            if (ChkPrintBill.IsChecked == true)
            {
                this.ChkScripBill.IsReadOnly = false;
                this.ChkConsBill.IsReadOnly = false;
                this.ChkConsDelBill.IsReadOnly = false;
                this.ChkInterExchBill.IsReadOnly = false;
                this.ChkShowBadlaBill.IsReadOnly = false;
                this.ChkShowMarginBill.IsReadOnly = false;

            }
            else if (ChkPrintBill.IsChecked == false)
            {
                // Unchecking locks six dependent boxes and clears four of them. ChkConsDelBill and
                // ChkInterExchBill are locked but keep their checked state.
                this.ChkScripBill.IsReadOnly = true;
                this.ChkConsBill.IsReadOnly = true;
                this.ChkConsDelBill.IsReadOnly = true;
                this.ChkInterExchBill.IsReadOnly = true;
                this.ChkShowBadlaBill.IsReadOnly = true;
                this.ChkShowMarginBill.IsReadOnly = true;
                this.ChkScripBill.IsChecked = false;
                this.ChkConsBill.IsChecked = false;
                this.ChkShowBadlaBill.IsChecked = false;
                this.ChkShowMarginBill.IsChecked = false;

                
            }
        }
        private void ChkPrintBill_Unchecked(object sender, RoutedEventArgs e)
        {
        }
       

        private void btnSetupAccount_Click(object sender, System.Windows.Input.MouseButtonEventArgs e)
        {
            try
            {
                // Uses the non-short-circuit |, so both comparisons run. The result is the same as
                // with ||.
                if (UserAction.CrudState == "Updated" | UserAction.CrudState == "Inserted")
                {
                    this.btnSetupAccount.IsReadOnly = false;
                    // Lets the host open the account setup form for the current record.
                    this.SetupAccountForm(this, new EventArgs());
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }

        }
        private void cboFamilymobilereln_selectedindexchanged(object sender, RoutedEventArgs e)
        {
            try
            {
                // Acts only while inserting or updating and when the email relation combo has
                // text. The mobile AOP box becomes editable only when both the stored mobile
                // relation and this combo's text equal "AOP/CP", ignoring case and surrounding
                // spaces. Every other case locks it.
                if ((UserAction.CrudState == "Inserted" || UserAction.CrudState == "Updated") && !string.IsNullOrEmpty(this.cboFamilyEmailreln.Text))
                {
                    if (!string.IsNullOrWhiteSpace(BillDetailsContext.cMobileFamilyrelan) && BillDetailsContext.cMobileFamilyrelan.Trim().ToUpper() == "AOP/CP")
                    {
                        if (this.cboFamilymobilereln.Text.Trim().ToUpper() == "AOP/CP")
                        {
                            this.ctxtMobileAOP.IsReadOnly = false;
                        }
                        else
                        {
                            this.ctxtMobileAOP.IsReadOnly = true;
                        }
                    }
                    else
                    {
                        this.ctxtMobileAOP.IsReadOnly = true;
                    }
                }

            }
            catch (Exception ex)
            {
                // Errors are only logged, so the AOP box keeps its previous state.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        private void cboFamilyEmailreln_selectedindexchanged(object sender, RoutedEventArgs e)
        {
            try
            {
                // The email AOP box is editable only when the email relation text is "AOP/CP",
                // ignoring case and spaces. Outside Inserted or Updated, or with an empty text,
                // nothing changes.
                if ((UserAction.CrudState == "Inserted" || UserAction.CrudState == "Updated") && !string.IsNullOrEmpty(this.cboFamilyEmailreln.Text))
                {
                    if (this.cboFamilyEmailreln.Text.Trim().ToUpper() == "AOP/CP")
                    {
                        this.ctxtEmailAOP.IsReadOnly = false;
                    }
                    else
                    {
                        this.ctxtEmailAOP.IsReadOnly = true;
                    }
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

    }
}
