/*
 * Code-behind for a billing details editor: it loads one client's billing record from the master
 * service, binds it to the layout, and switches checkboxes, the POA category lookup and the upload
 * button between read-only and editable. FillDetails fetches the lookup lists and getRecord
 * fetches the record. Both answers arrive in async completion handlers that unpack results with
 * DeCompressor and update BillDetailsContext, which is the layout root's DataContext. The host
 * drives the mode through AddClick and IsReadOnly, and UserAction.CrudState gates the selection
 * and button handlers. A chosen file goes up through the UploadVar control, and its name ends up
 * in CFileName.
 */
using DevExpress.Printing.Core;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Printing;
using FenraTo.MasterProxy;
using FenraTo.Master;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using Model;
using FenraTo.ClientMaster.Helper;
namespace FenraTo.ClientMaster

{
    /// <summary>
    /// Interaction logic for BillingDetails.xaml
    /// </summary>
    public partial class BillingDetails : AppControls.BaseControl, AppControls.IBaseControl
    {
        
        /// <summary>
        /// Raised by btnSetupAccount_Click, with this control as sender, when the setup button is
        /// pressed in insert or update mode.
        /// </summary>
        public event EventHandler SetupAccountForm;
        /// <summary>
        /// Re-raised from the upload control's per-file completion, passing that control as sender
        /// and its event args unchanged.
        /// </summary>
        public event EventHandler<UploadItemEventArgs> UploadedSuccessfully;

        /// <summary>
        /// Reads and writes LayoutRoot.DataContext directly, so assigning a new BillDetailsSC
        /// rebinds every field in the layout to that object.
        /// </summary>
        public BillDetailsSC BillDetailsContext
        {
            get { return (BillDetailsSC)LayoutRoot.DataContext; }
            set { LayoutRoot.DataContext = value; }
        }
        /// <summary>
        /// Its Current_Url is the base from which UploadFile derives the upload handler address.
        /// </summary>
        App app = (App)Application.Current;
        /// <summary>
        /// Replaced by a fresh client on each FillDetails or getRecord call; Dispose aborts and
        /// detaches only the one stored here at that moment.
        /// </summary>
        private MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// Supplies the BillDelivery option list for both delivery combos and the shared
        /// PopupOpened behaviour.
        /// </summary>
        private FenraTo.ClientMaster.Helper.StaticCollection _static = new StaticCollection();
        /// <summary>
        /// Holds the file name returned by the last upload attempt, or null when UploadFile caught
        /// an exception.
        /// </summary>
        string lcVarFile = string.Empty;
        public BillingDetails()
        {
            InitializeComponent();
            // Gives the bindings an empty target before any record or lookup data has loaded.
            BillDetailsContext = new BillDetailsSC();
        }
        public void FillDetails()
        {
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getGroupMasterDetailCompleted += new EventHandler<getGroupMasterDetailCompletedEventArgs>(_MasterProxy_getGroupMasterDetailCompleted);
            // The call is asynchronous; the POA list and delivery combos are filled only when
            // _MasterProxy_getGroupMasterDetailCompleted runs.
            _MasterProxy.getGroupMasterDetailAsync(null, "POA", null);
        }
        
        /// <summary>
        /// Inside this method UserAction is the string parameter, not the UserAction.CrudState used
        /// elsewhere, and only its first letter selects the branch: "I" for insert, "U" for update.
        /// </summary>
        public void AddClick(string UserAction)
        {
            // Loads the lookup lists lazily, the first time the form enters insert or update mode.
            if (lePoacategory.ItemsSource == null && UserAction != null && (UserAction == "Inserted" || UserAction == "Updated"))
                FillDetails();
            if (UserAction.Substring(0, 1) == "I")
            {
                btnPath.IsEnabled = true;
                // A new empty context is created only for an insert while the tab is inactive and
                // no context exists; otherwise the current object is reused.
                if (!_TabContainer.TabActive)
                {
                    if (BillDetailsContext == null)
                        BillDetailsContext = new BillDetailsSC();
                }
                // Only ChkPrintBill and ChkChargecfBill are unlocked here; the boxes that depend
                // on ChkPrintBill stay locked until ChkPrintBill_Checked opens them.
                BillDetailsContext.IsReadOnly = false;

                lePoacategory.IsReadOnly = false;
                ChkPrintBill.IsReadOnly = false;
                lePoacategory.IsEnabled = true;
                ChkChargecfBill.IsReadOnly = false;


            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                // Update mode unlocks the same controls as insert but never swaps the context, so
                // the loaded record stays bound.
                btnPath.IsEnabled = true;
                BillDetailsContext.IsReadOnly = false;
                ChkPrintBill.IsReadOnly = false;
                lePoacategory.IsReadOnly = false;
                lePoacategory.IsEnabled = true;
                ChkChargecfBill.IsReadOnly = false;
                
            }
            

        }
        void _MasterProxy_getGroupMasterDetailCompleted(object sender, getGroupMasterDetailCompletedEventArgs e)
        {
            List<Model.ListContainer> Lst = null;
            // The loading indicator is cleared before the result is checked, so it goes off on
            // failure too.
            IsLoading = false;
            // Both steps must succeed: ErrorHandle checks the service error, and Execute unpacks
            // the compressed payload into a list of containers.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out Lst, false, "", ""))
            {
                // Element 6 of the container list carries the POA category rows, deserialized as
                // getPOACategorySC; the lookup both shows and stores CPoacategorycode.
                lePoacategory.ItemsSource = DeCompressor.Execute<List<getPOACategorySC>>(Lst[6].ListItem, "");

                
                lePoacategory.DisplayMember = "CPoacategorycode";
                lePoacategory.ValueMember = "CPoacategorycode";

                // Bill delivery and shares delivery share the same option list, showing
                // DisplayMember and storing CValueMember.
                cbcbilldelivery.ItemsSource = _static.BillDelivery;
                cbcbilldelivery.DisplayMember = "DisplayMember";
                cbcbilldelivery.ValueMember = "CValueMember";
                // The context takes whatever text the combo shows once its item source is set, so
                // the bound record starts with a value matching the display.
                BillDetailsContext.Cbilldelivery = cbcbilldelivery.Text;

                
                cbcsharesdelivery.ItemsSource = _static.BillDelivery;
                cbcsharesdelivery.DisplayMember = "DisplayMember";
                cbcsharesdelivery.ValueMember = "CValueMember";
                BillDetailsContext.Csharesdelivery = cbcsharesdelivery.Text;
            }

        }
        /// <summary>
        /// An empty or null client code does nothing; otherwise the bound record is cleared before
        /// the request goes out, so stale data isn't shown while it loads.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
            if (!string.IsNullOrEmpty(Clientcode))
            {
                // The loading indicator is raised only when the tab is not active.
                if (!_TabContainer.TabActive)
                    IsLoading = true;
               
                BillDetailsContext = new BillDetailsSC();
               
                _MasterProxy = ServiceFactory.CreateMasterClient();
                _MasterProxy.getBillingDetailsCompleted += new EventHandler<getBillingDetailsCompletedEventArgs>(_MasterProxy_getBillingDetailsCompleted);
                _MasterProxy.getBillingDetailsAsync(RecordNo, Clientcode, null);
            }
        }


        /// <summary>
        /// The context is reset first, so every outcome leaves either the fetched first row or an
        /// empty record bound.
        /// </summary>
        void _MasterProxy_getBillingDetailsCompleted(object sender, getBillingDetailsCompletedEventArgs e)
        {
            List<BillDetailsSC> lst = (List<BillDetailsSC>)null;
            List<ListContainer> LstGrp = null;
            BillDetailsContext = new BillDetailsSC(); IsLoading = false;


            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out LstGrp, false, "", ""))
            {

                // Only the first container holds billing rows, and only the first row is used; an
                // empty result leaves the blank record bound.
                lst = DeCompressor.Execute<List<BillDetailsSC>>(LstGrp[0].ListItem, "");
                if (lst != null && lst.Count > 0)
                {
                    BillDetailsContext = lst[0];
                    BillDetailsContext.IsReadOnly = false;
                    // The delivery combos' text is copied from the row explicitly, alongside the
                    // bound context.
                    cbcbilldelivery.Text = lst[0].Cbilldelivery;
                    cbcContractDel.Text = lst[0].Ccontractdelivery;
                    cbcsharesdelivery.Text = lst[0].Csharesdelivery;
                }
                // Update mode unlocks the lookup and the two top-level checkboxes; any other
                // state, view included, locks the lookup and the print-bill group.
                if (UserAction.CrudState == "Updated")
                {
                    lePoacategory.IsReadOnly = false;
                    lePoacategory.IsEnabled = true;
                    ChkPrintBill.IsReadOnly = false;
                    ChkChargecfBill.IsReadOnly = false;
                } 
                else 
                {
                    ChkPrintBill.IsReadOnly = true;
                    ChkScripBill.IsReadOnly = true;
                    ChkChargeVolaBill.IsReadOnly = true;
                    ChkChargeDailyBill.IsReadOnly = true;
                    ChkConsBill.IsReadOnly=true;
                    ChkConsDelBill.IsReadOnly=true;
                    ChkInterExchBill.IsReadOnly=true;
                    ChkShowBadlaBill.IsReadOnly = true; 
                    ChkShowMarginBill.IsReadOnly=true;

                    lePoacategory.IsReadOnly = true;
                    lePoacategory.IsEnabled = false;
                }
            }
            else
            {
                // On a service error or unpack failure the form shows an empty, fully locked
                // record.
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
            }
        }
        void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            _static.PopupOpened(sender, e);
        }

        /// <summary>
        /// The file picker opens only in insert or update mode. It allows one file with no type
        /// restriction and passes "test" and UploadVar to UploadFile.
        /// </summary>
        private void btnPath_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if (UserAction.CrudState == "Inserted" || UserAction.CrudState == "Updated")
                {
                    Microsoft.Win32.OpenFileDialog dialog = new Microsoft.Win32.OpenFileDialog();
                    dialog.Filter = "(*.*)|*.*";
                    dialog.Multiselect = false;
                    if (dialog.ShowDialog() == true)
                    {

                        lcVarFile = UploadFile(new System.IO.FileInfo(dialog.FileName), "test", UploadVar);

                    }
                }

            }
            catch (Exception ex)
            {
                // Exceptions are logged rather than rethrown, so a failed pick or upload leaves
                // the form usable.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Function to Upload File.
        /// </summary>
        public string UploadFile(System.IO.FileInfo vFileInfo, string FileName, AppControls.UploadControl UploadProgressBar)
        {

            try
            {
                // Clearing the items first means each upload sends exactly the one file added
                // below.
                UploadProgressBar.Items.Clear();

                // Disabled here and re-enabled by UploadProgressBar_TotalUploadCompleted, or by
                // the catch block if setup throws.
                btnPath.IsEnabled = false;

                System.IO.Stream vLocalFileStream = null;

                vLocalFileStream = vFileInfo.OpenRead();
                // add info about the file to our items source
                UploadProgressBar.Items.Add(new ItemInfo(vFileInfo.Name, vLocalFileStream));
                // Replaces the service endpoint segment in the app URL, so ".../service1.svc"
                // becomes ".../Handler/ImportHairCut.ashx" on the same base.
                UploadProgressBar.WebHandlerUri = new System.Uri(app.Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));
                // These handlers are attached on every call to this method, after any earlier
                // attachment is removed.
                UploadProgressBar.UploadError -= new EventHandler<UploadErrorEventArgs>(UploadProgressBar_UploadError);
                UploadProgressBar.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);
                UploadProgressBar.TotalUploadCompleted -= new EventHandler(UploadProgressBar_TotalUploadCompleted);
                // Removing with a new delegate works because delegates for the same instance and
                // method compare equal, and removing an unattached one is a no-op.
                UploadProgressBar.UploadError += new EventHandler<UploadErrorEventArgs>(UploadProgressBar_UploadError);
                UploadProgressBar.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);
                UploadProgressBar.TotalUploadCompleted += new EventHandler(UploadProgressBar_TotalUploadCompleted);
                UploadProgressBar.Visibility = Visibility.Visible;

                UploadProgressBar.StartUpload();

                // Returns the local file name once StartUpload has been called; the outcome is
                // reported through the handlers attached above.
                return vFileInfo.Name;
            }
            catch (Exception ex)
            {
                btnPath.IsEnabled = true;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }
        void UploadProgressBar_UploadError(object sender, UploadErrorEventArgs e)
        {
            // Shows the upload control's error message to the user; the button is not re-enabled
            // here.
            AppControls.MessageHelper.Show(e.Message);
        }
        void UploadProgressBar_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            try
            {
                
                // Subscribers are notified before the record is updated; the null check skips the
                // raise when nobody listens.
                if (UploadedSuccessfully != null)
                {
                    UploadedSuccessfully(sender, e);
                }
                // Stores the uploaded item's name in the bound record, so a later save carries the
                // file reference.
                BillDetailsContext.CFileName = e.ItemInfo.Name;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        void UploadProgressBar_TotalUploadCompleted(object sender, EventArgs e)
        {
            try
            {
                // UploadFile leaves one item in the list, so the button normally comes back once
                // the whole upload finishes.
                if (UploadVar.Items.Count > 0)
                {
                    btnPath.IsEnabled = true; 
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// The full lock used for view mode: everything getRecord's failure path locks, plus the
        /// upload button.
        /// </summary>
        public void IsReadOnly()
        {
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

        private void lePoacategory_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            // A null edit value leaves the record untouched, and nothing changes outside insert or
            // update mode.
            if (e.EditValue != null)
            {
                if (UserAction.CrudState == "Inserted" || UserAction.CrudState == "Updated")
                {
                    BillDetailsContext.CPoacategorycode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                    if (lePoacategory != null)
                    {
                        // Looks up the first item in the lookup list whose code equals the chosen
                        // value and stores that item's code in place of the raw edit value.
                        var mstList = (from o in (lePoacategory.ItemsSource as List<getPOACategorySC>) where o.CPoacategorycode == e.EditValue.ToString() select o);
                        BillDetailsContext.CPoacategorycode = mstList.FirstOrDefault().CPoacategorycode;
                    }
                }
            }
        }
        private void lePoacategory_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Outside insert or update mode a selection change is ignored, so loading a record
            // into the lookup doesn't rewrite the context.
            if (UserAction.CrudState == "Inserted" || UserAction.CrudState == "Updated")
            {
                if (lePoacategory != null && lePoacategory.SelectedItem != null)
                {
                    string Department = ((getPOACategorySC)lePoacategory.SelectedItem).CPoacategorycode.ToString();
                    BillDetailsContext.CPoacategorycode = Department;
                }
            }
        }


        
        private void ChkPrintBill_Checked(object sender, RoutedEventArgs e)
        {
            
            // Checked unlocks all six dependent print options; false locks them and clears four of
            // them, while ChkConsDelBill and ChkInterExchBill keep their check state. A null state
            // changes nothing.
            if (ChkPrintBill.IsChecked == true)
            {
                ChkScripBill.IsReadOnly = false;
                ChkConsBill.IsReadOnly = false;
                ChkConsDelBill.IsReadOnly = false;
                ChkInterExchBill.IsReadOnly = false;
                ChkShowBadlaBill.IsReadOnly = false;
                ChkShowMarginBill.IsReadOnly = false;

            }
            else if (ChkPrintBill.IsChecked == false)
            {
                ChkScripBill.IsReadOnly = true;
                ChkConsBill.IsReadOnly = true;
                ChkConsDelBill.IsReadOnly = true;
                ChkInterExchBill.IsReadOnly = true;
                ChkShowBadlaBill.IsReadOnly = true;
                ChkShowMarginBill.IsReadOnly = true;
                ChkScripBill.IsChecked = false;                      
                ChkConsBill.IsChecked=false;
                ChkShowBadlaBill.IsChecked = false;              
                ChkShowMarginBill.IsChecked = false;
            }
        }
        private void ChkPrintBill_Unchecked(object sender, RoutedEventArgs e)
        {}
        

        private void btnSetupAccount_Click(object sender, MouseButtonEventArgs e)
        {
            try
            {
                // The non-short-circuit | evaluates both comparisons, which gives the same result
                // as || here.
                if (UserAction.CrudState == "Updated" | UserAction.CrudState == "Inserted")
                {
                    btnSetupAccount.IsReadOnly = false;
                    // Passes this control and empty args to the host's setup handler.
                    SetupAccountForm(this, new EventArgs());
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

            }
        }

        private void cboFamilymobilereln_selectedindexchanged(object sender, RoutedEventArgs e)
        {
            try
            {
                // Runs only in insert or update mode and only while the email relation box has
                // text; the mobile relation text then decides the mobile box's state.
                if ((UserAction.CrudState == "Inserted" || UserAction.CrudState == "Updated") && !string.IsNullOrEmpty(cboFamilyEmailreln.Text))
                {
                    if (!string.IsNullOrEmpty(cboFamilymobilereln.Text))
                    {
                        // "Self", after trimming, makes the mobile field read-only; any other
                        // value, or an empty mobile relation, makes it editable and enabled.
                        if (cboFamilymobilereln.Text.Trim() == "Self")
                        {
                            ctxtMobileAOP.IsReadOnly = true;
                            
                        }
                        else
                        {
                            ctxtMobileAOP.IsReadOnly = false;
                            ctxtMobileAOP.IsEnabled = true;
                        }
                    }
                    else
                    {
                        ctxtMobileAOP.IsReadOnly = false;
                        ctxtMobileAOP.IsEnabled = true;
                    }
                }
                
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

            }
        }

        private void cboFamilyEmailreln_selectedindexchanged(object sender, RoutedEventArgs e)
        {
            try
            {
                // An empty email relation leaves the email field as it is; "Self", after trimming,
                // locks it, and any other value unlocks and enables it.
                if ((UserAction.CrudState == "Inserted" || UserAction.CrudState == "Updated") && !string.IsNullOrEmpty(cboFamilyEmailreln.Text))
                {
                    if (cboFamilyEmailreln.Text.Trim() == "Self")
                    {
                        ctxtEmailAOP.IsReadOnly = true;
                    }
                    else
                    {
                        ctxtEmailAOP.IsReadOnly = false;
                        ctxtEmailAOP.IsEnabled = true;
                    }
                }

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

            }
        }

        public string GetTitle()
        {
            return "Billing Details";
        }

        /// <summary>
        /// Receives focus by default when the host asks, and is the contract delivery combo.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return cbcContractDel as System.Windows.Controls.Control; }
        }

        /// <summary>
        /// Must be the last call on the instance: it nulls the generated control fields, _static
        /// and LayoutRoot, which the other methods and BillDetailsContext rely on.
        /// </summary>
        public void Dispose()
        {

            if (_MasterProxy != null)
            {
                // Aborting before detaching stops any pending completion handler from firing into
                // a control that is being torn down.
                _MasterProxy.Abort();
                _MasterProxy.getGroupMasterDetailCompleted -= new EventHandler<getGroupMasterDetailCompletedEventArgs>(_MasterProxy_getGroupMasterDetailCompleted);
                _MasterProxy.getBillingDetailsCompleted -= new EventHandler<getBillingDetailsCompletedEventArgs>(_MasterProxy_getBillingDetailsCompleted);
                _MasterProxy = null;
            }

            // Handlers are removed with new delegates, which match the attached ones by instance
            // and method.
            cbcContractDel.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            cbcbilldelivery.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            cbcsharesdelivery.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            ChkPrintBill.Unchecked -= new RoutedEventHandler(ChkPrintBill_Unchecked);
            ChkPrintBill.Checked -= new RoutedEventHandler(ChkPrintBill_Checked);
                        
            
            btnSetupAccount.Click -= new System.Windows.Input.MouseButtonEventHandler(btnSetupAccount_Click);
            btnSetupAccount.Foreground = null;

            cboFamilymobilereln.SelectedIndexChanged -= new RoutedEventHandler(cboFamilymobilereln_selectedindexchanged);
            cboFamilymobilereln.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            cboFamilyEmailreln.SelectedIndexChanged -= new RoutedEventHandler(cboFamilyEmailreln_selectedindexchanged);
            cboFamilyEmailreln.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            lePoacategory.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(lePoacategory_PopupClosed);
            lePoacategory.SelectedIndexChanged -= new RoutedEventHandler(lePoacategory_SelectedIndexChanged);

            btnPath.Click -= new System.Windows.RoutedEventHandler(btnPath_Click);
            // Tooltips, masks, texts, item sources and data contexts are cleared before the field
            // references are nulled, releasing what the controls hold.
            cbcContractDel.ToolTip = cbcbilldelivery.ToolTip = cbcsharesdelivery.ToolTip = txtCashMargin.ToolTip =
             ntxtvarpercentage.ToolTip = ctxtMobileAOP.ToolTip = ctxtEmailAOP.ToolTip = Ntxtturnoverlimit.ToolTip =
             Ntxtturnovertimes.ToolTip = Ntxtturnovermargin.ToolTip = Ntxtmarktomarket.ToolTip = Ntxtnetexposure.ToolTip =
             Ntxtnetworth.ToolTip = Ntxtnetmargin.ToolTip = ctxtfinancialmargin.ToolTip = null;


            ctxtMobileAOP.Mask =
             ctxtEmailAOP.Mask = Ntxtturnoverlimit.Mask = Ntxtturnovertimes.Mask = Ntxtturnovermargin.Mask = Ntxtmarktomarket.Mask = Ntxtnetexposure.Mask =
             Ntxtnetworth.Mask = Ntxtnetmargin.Mask = ctxtfinancialmargin.Mask = txtCashMargin.Mask = ntxtvarpercentage.Mask = null;

            ctxtMobileAOP.Text =
             ctxtEmailAOP.Text = Ntxtturnoverlimit.Text = Ntxtturnovertimes.Text = Ntxtturnovermargin.Text = Ntxtmarktomarket.Text = Ntxtnetexposure.Text =
             Ntxtnetworth.Text = Ntxtnetmargin.Text = ctxtfinancialmargin.Text = txtCashMargin.Text = ntxtvarpercentage.Text =null;

            txtCashMargin = ntxtvarpercentage = ctxtMobileAOP = ctxtEmailAOP = Ntxtturnoverlimit = Ntxtturnovertimes =
            Ntxtturnovermargin = Ntxtmarktomarket = Ntxtnetexposure = Ntxtnetworth = Ntxtnetmargin = ctxtfinancialmargin = null;

            cbcContractDel.DataContext = cbcbilldelivery.DataContext = cbcsharesdelivery.DataContext = cboFamilymobilereln.DataContext = Cbcauthorizationtype.DataContext = lePoacategory.DataContext = null;

            cbcContractDel.DisplayMember = cbcbilldelivery.DisplayMember = cbcsharesdelivery.DisplayMember = cboFamilymobilereln.DisplayMember 
                = Cbcauthorizationtype.DisplayMember = lePoacategory.DisplayMember = null;

            cbcContractDel.ValueMember = cbcbilldelivery.ValueMember = cbcsharesdelivery.ValueMember = cboFamilymobilereln.ValueMember 
                = Cbcauthorizationtype.ValueMember = lePoacategory.ValueMember = null;

            cbcContractDel.ItemsSource = cbcbilldelivery.ItemsSource = cbcsharesdelivery.ItemsSource = cboFamilymobilereln.ItemsSource 
                = Cbcauthorizationtype.ItemsSource = lePoacategory.ItemsSource = null;

            cbcContractDel = cbcbilldelivery = cbcsharesdelivery = cboFamilymobilereln = null;

            ChkPrintBill = ChkScripBill = ChkConsBill = ChkConsDelBill = ChkInterExchBill = ChkChargeVolaBill= ChkShowBadlaBill =
                 ChkChargecfBill = ChkChargeDailyBill = ChkShowMarginBill = null;

            lygrpDelstatus = lygrpSharestatus = lygrpBilling = lygrpConsBilling = lygrpShowmarg = lygrpInterExch = lygrpFinacc =
                lygrpVarmarg = grpEmailmobilereln = lygrpFamReln = lygrpExpMarg = lygrpExpMarg1 = lygrpTurnover = lygrpTurnmar =
                lygrpnetMarg = lygrpclStatus = lyoutTop = null;

            // Dropping the event's subscribers releases the host's reference to this control.
            SetupAccountForm = null;
            lcVarFile = null;
            btnSetupAccount =null;
            lblPathofVarFile =null;
            _static =null;
            // Detaching the content last removes the whole visual tree from this control.
            this.Content = null;
            LayoutRoot = null;

        }
    }
}
