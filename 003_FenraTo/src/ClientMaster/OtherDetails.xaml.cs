/*
 * Backs a client-master form for other details and income, holding a single record object bound to
 * the whole layout and an income-row list bound to a grid. FillDetails fills the fixed combos and
 * starts an asynchronous master-list request, whose completion handler fills the risk profile,
 * span charge, subcategory and name-flag editors and seeds the grid. getRecord fetches one
 * client's saved values, and on update its completion handler calls FillDetails in turn. AddClick
 * and IsReadOnly switch the form between editing and locked states, while the checkbox, combo and
 * validation handlers act only when the shared CrudState reads Inserted or Updated. Dispose
 * unhooks the handlers and drops the control references.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using FenraTo.MasterProxy;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using FenraTo.ClientMaster.Helper;
using Model;
using AppControls;
using DevExpress.Xpf.Grid;

namespace FenraTo.ClientMaster
{
    public partial class OtherDetails : BaseControl, IBaseControl
    {
        App app = (App)Application.Current;
        /// <summary>
        /// Holds the most recently created service client only, since FillDetails and getRecord
        /// each replace it; Dispose aborts that one and detaches both completion handlers from it.
        /// </summary>
        MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// Supplies the financial pickup and client pay lists and the popup-open handling; Dispose
        /// sets it to null and AddClick recreates it if it finds it null.
        /// </summary>
        StaticCollection _static = new StaticCollection();
        /// <summary>
        /// Editor settings for income-grid column 3, built again from fresh options on every
        /// master-list load.
        /// </summary>
        DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings locmbflag = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings();
        /// <summary>
        /// Row type for the CTCL software combo; the constructor starts with number 0 and an empty
        /// name, and FillDetails never sets NInternetsoftware.
        /// </summary>
        public class GridColumnRecord
        {
            public GridColumnRecord()
            {
                CTCLNo = 0;
                NInternetsoftware = 0;
                CTCLSoftware = string.Empty;
            }
            public int NInternetsoftware { get; set; }
            public int CTCLNo { get; set; }
            public string CTCLSoftware { get; set; }
        }
        /// <summary>
        /// Backing list that CreateRow and the add-row button append to before rebinding it to the
        /// grid.
        /// </summary>
        List<OtherIncomeDetailsSC> loclientdp = null;
        /// <summary>
        /// The getter returns null when nothing is bound, and the explicit cast throws if the grid
        /// source holds some other collection type.
        /// </summary>
        public List<OtherIncomeDetailsSC> OtherIncomeDetailContext
        {
            get
            {
                return (List<OtherIncomeDetailsSC>)grdIncomeDetails.ItemsSource;
            }
            set
            {
                grdIncomeDetails.ItemsSource = value;
            }
        }
        /// <summary>
        /// Every binding in the layout reads this object, so assigning a new one rebinds the whole
        /// form at once.
        /// </summary>
        public OtherDetailsSC OtherDetailContext
        {
            get
            {
                return (OtherDetailsSC)LayoutRoot.DataContext;
            }
            set
            {
                LayoutRoot.DataContext = value;
            }
        }
        string lcUseraction = string.Empty;
        /// <summary>
        /// Seeds both contexts with empty objects so handlers and AddClick find non-null values
        /// straight after construction.
        /// </summary>
        public OtherDetails()
        {
            InitializeComponent();
            OtherIncomeDetailContext = new List<OtherIncomeDetailsSC>();
            OtherDetailContext = new OtherDetailsSC();
        }
        public void FillDetails()
        {
            cbcFinancialPickup.ItemsSource = _static.FinancialPickup;
            cbcFinancialPickup.DisplayMember = "DisplayMember";
            cbcFinancialPickup.ValueMember = "CValueMember";
            cbcClientPay.ItemsSource = _static.ClientPayCategory;
            cbcClientPay.DisplayMember = "DisplayMember";
            cbcClientPay.ValueMember = "CValueMember";
            // Copies whatever text the client pay combo shows right after its source is set,
            // before the user has picked anything.
            OtherDetailContext.Cclientpaycategory = cbcClientPay.Text;
            // Fixed list numbered 0 to 14, where number 0 has a blank name and serves as the empty
            // choice.
            IList<GridColumnRecord> srclst = new List<GridColumnRecord>();
            srclst.Add(new GridColumnRecord() { CTCLNo = 0, CTCLSoftware = @" " });
            srclst.Add(new GridColumnRecord() { CTCLNo = 1, CTCLSoftware = @"Asian CERC" });
            srclst.Add(new GridColumnRecord() { CTCLNo = 2, CTCLSoftware = @"FT" });
            srclst.Add(new GridColumnRecord() { CTCLNo = 3, CTCLSoftware = @"Reliable Software" });
            srclst.Add(new GridColumnRecord() { CTCLNo = 4, CTCLSoftware = @"Exchange Next" });
            srclst.Add(new GridColumnRecord() { CTCLNo = 5, CTCLSoftware = @"Omnesys" });
            srclst.Add(new GridColumnRecord() { CTCLNo = 6, CTCLSoftware = @"Fastrade" });
            srclst.Add(new GridColumnRecord() { CTCLNo = 7, CTCLSoftware = @"Now" });
            srclst.Add(new GridColumnRecord() { CTCLNo = 8, CTCLSoftware = @"Orion" });
            srclst.Add(new GridColumnRecord() { CTCLNo = 9, CTCLSoftware = @"LD-eQuate" });
            srclst.Add(new GridColumnRecord() { CTCLNo = 10, CTCLSoftware = @"Money Maker" });
            srclst.Add(new GridColumnRecord() { CTCLNo = 11, CTCLSoftware = @"Bolt on WEB" });
            srclst.Add(new GridColumnRecord() { CTCLNo = 12, CTCLSoftware = @"Intellect" });
            srclst.Add(new GridColumnRecord() { CTCLNo = 13, CTCLSoftware = @"Flip" });
            srclst.Add(new GridColumnRecord() { CTCLNo = 14, CTCLSoftware = @"Rupee Seed" });
            cbcCTCLSoftware.ItemsSource = srclst;
            // Display and value both use CTCLNo, so the combo shows and stores the number, for
            // example 3, and the name is not displayed.
            cbcCTCLSoftware.DisplayMember = "CTCLNo";
            cbcCTCLSoftware.ValueMember = "CTCLNo";
            // A new client is created on each call and this handler is attached to it; the null
            // argument is the user state.
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getOtherDetailsMasterCompleted += new EventHandler<getOtherDetailsMasterCompletedEventArgs>(_MasterProxy_getOtherDetailsMasterCompleted);
            _MasterProxy.getOtherDetailsMasterAsync(null);
        }

        public void AddClick(string UserAction)
        {
            lcUseraction = UserAction;
            if (cbcRiskProfile.ItemsSource == null && UserAction != null && (UserAction == "Inserted" || UserAction == "Updated"))
                FillDetails();
            if (_static == null) _static = new StaticCollection();
            if (UserAction.Substring(0, 1) == "I")
            {
                chkInternetTrading.IsChecked = false;
                // Only while the tab is inactive, and only when a context is null, is it replaced
                // with an empty object, so an existing record survives an insert started from an
                // active tab.
                if (!_TabContainer.TabActive)
                {
                    if (OtherIncomeDetailContext == null)
                        OtherIncomeDetailContext = new List<OtherIncomeDetailsSC>();
                    if (OtherDetailContext == null)
                        OtherDetailContext = new OtherDetailsSC();
                }
                grvwincome.AllowEditing = true;
                // The loop stops at Count - 1, so the last column keeps its own AllowEditing
                // setting; with five columns, columns 0 to 3 become editable.
                for (int i = 0; i < grdIncomeDetails.Columns.Count - 1; i++)
                    grdIncomeDetails.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                // The receipt flag is first enabled and cleared, and the segment check below may
                // then disable it again.
                chkElectronilgoldreceipt.IsEnabled = true;
                OtherDetailContext.NElectronilgoldreceipt = false;
                // The gold receipt flag can be set on insert only after the segment grid was
                // changed with the ZALVITRO exchange activated. Otherwise it is disabled and
                // forced to false.
                if (segmentdetailsGoldReceipt.cSegmentBSEexchangeactivate == "Y" && segmentdetailsGoldReceipt.cstate == "Gridchanged")
                {
                    chkElectronilgoldreceipt.IsEnabled = true;
                }
                else
                {
                    chkElectronilgoldreceipt.IsEnabled = false;
                    OtherDetailContext.NElectronilgoldreceipt = false;
                    chkElectronilgoldreceipt.IsChecked = false;
                }
                OtherDetailContext.IsReadOnly = false;
            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                OtherDetailContext.IsReadOnly = false;
                // Mirrors cbcFinancialPickup_SelectedIndexChanged but reads the saved context
                // value, so a loaded Ledger Balance record opens with limit funding disabled and
                // its per-scrip limit zeroed.
                if (OtherDetailContext.Cnbfcfinancialpickup != "Ledger Balance")
                {
                    txtLimitFunding.IsEnabled = true;
                }
                else
                {
                    txtLimitFunding.IsEnabled = false;
                    OtherDetailContext.Nlimitpendingperscrip = 0;
                }
                // Sets the starting state from the saved flag; the exchange-margin check handlers
                // keep it in step after that.
                if (OtherDetailContext.Cenableexchmarginrules == true)
                    txtCashPerRatio.IsEnabled = true;
                else
                    txtCashPerRatio.IsEnabled = false;
                grvwincome.AllowEditing = true;
                for (int i = 0; i < grdIncomeDetails.Columns.Count - 1; i++)
                    grdIncomeDetails.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                OtherDetailContext.IsReadOnly = false;
                // On update the saved client ZALVITRO flag decides while the segment grid is
                // untouched. Once the grid changed, the segment's flag decides instead.
                if (OtherDetailContext.cClientBSEexchangeactivate == "Y" && segmentdetailsGoldReceipt.cstate != "Gridchanged")
                {
                    chkElectronilgoldreceipt.IsEnabled = true;
                }
                else if (segmentdetailsGoldReceipt.cSegmentBSEexchangeactivate == "Y" && segmentdetailsGoldReceipt.cstate == "Gridchanged")
                {
                    chkElectronilgoldreceipt.IsEnabled = true;
                }
                else
                {
                    chkElectronilgoldreceipt.IsEnabled = false;
                    OtherDetailContext.NElectronilgoldreceipt = false;
                    chkElectronilgoldreceipt.IsChecked = false;
                }
            }
        }
        /// <summary>
        /// Continues only when ErrorHandle returns true and the result unpacks into containers.
        /// Positions 0 to 4 hold, in order, risk profiles, income rows, name-flag options, span
        /// charge codes and subcategory entries, so the handler depends on that server order.
        /// </summary>
        void _MasterProxy_getOtherDetailsMasterCompleted(object sender, getOtherDetailsMasterCompletedEventArgs e)
        {
            if (DeCompressor.ErrorHandle(e.Error, "", null))
            {
                List<ListContainer> lstContainer;
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, out lstContainer))
                {
                    List<getRiskProfileMaster> cboObject = DeCompressor.Execute<List<getRiskProfileMaster>>(lstContainer[0].ListItem);
                    cbcRiskProfile.ItemsSource = cboObject;
                    cbcRiskProfile.DisplayMember = "RiskProfileCode";
                    cbcRiskProfile.ValueMember = "RiskProfileCode";
                    List<OtherIncomeDetailsSC> Objignoreoffline = new List<OtherIncomeDetailsSC>();
                    // Only an empty grid is seeded: CreateRow appends a blank row to loclientdp,
                    // then the grid is rebound to the server's income list, so the server rows are
                    // what the grid shows.
                    if (grdIncomeDetails.VisibleRowCount == 0)
                    {
                        CreateRow();
                        Objignoreoffline = DeCompressor.Execute<List<OtherIncomeDetailsSC>>(lstContainer[1].ListItem);
                        grdIncomeDetails.ItemsSource = Objignoreoffline;
                    }
                    List<OtherIncomeDetailsSC> Objnameflag = DeCompressor.Execute<List<OtherIncomeDetailsSC>>(lstContainer[2].ListItem);
                    locmbflag = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings();
                    locmbflag.DisplayMember = "Namlprofile";
                    locmbflag.ValueMember = "Namlprofile";
                    locmbflag.ItemsSource = Objnameflag;
                    locmbflag.AutoComplete = true;
                    locmbflag.ImmediatePopup = true;
                    // Column index 3 gets the name-flag combo, so this depends on the column order
                    // declared in the layout.
                    grdIncomeDetails.Columns[3].EditSettings = locmbflag;
                    grdIncomeDetails.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    List<OtherDetailsSC> Objspan = DeCompressor.Execute<List<OtherDetailsSC>>(lstContainer[3].ListItem);
                    // Bound to the ordered sequence itself, so codes appear in ascending
                    // Cspanchargecode order.
                    cbcSpanChargeCode.ItemsSource = Objspan.OrderBy(i => i.Cspanchargecode);
                    cbcSpanChargeCode.DisplayMember = "Cspanchargecode";
                    cbcSpanChargeCode.ValueMember = "Cspanchargecode";
                    List<tblld> Subcategorycmd = DeCompressor.Execute<List<tblld>>(lstContainer[4].ListItem);
                    // Shows Str2 but stores Str1, the same pairing
                    // _MasterProxy_getOtherDetailsCompleted uses for its single-entry list.
                    cbcSubCategoryComm.DisplayMember = "Str2";
                    cbcSubCategoryComm.ValueMember = "Str1";
                    cbcSubCategoryComm.ItemsSource = Subcategorycmd;
                    // On insert the subcategory defaults to the first entry's Str1; on update the
                    // loaded record's value is kept.
                    if (Subcategorycmd != null && Subcategorycmd.Count > 0)
                        if (UserAction.CrudState == "Inserted")
                        {
                            cbcSubCategoryComm.EditValue = Subcategorycmd[0].Str1;
                        }
                }
            }
        }
        /// <summary>
        /// Appends a blank row to the list currently bound to the grid, falling back to loclientdp,
        /// and makes that list the grid source.
        /// </summary>
        void addRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            if (grdIncomeDetails.ItemsSource is List<OtherIncomeDetailsSC>)
                loclientdp = (List<OtherIncomeDetailsSC>)grdIncomeDetails.ItemsSource;
            if (loclientdp == null)
                loclientdp = new List<OtherIncomeDetailsSC>();
            loclientdp.Add(new OtherIncomeDetailsSC());
            grdIncomeDetails.ItemsSource = loclientdp;
            // Focus moves forward one row from the currently focused row.
            grvwincome.MoveNextRow();
        }

        /// <summary>
        /// Confirmation comes first and the first-row check second, so choosing Yes on row handle 0
        /// still deletes nothing and the grid keeps its first entry.
        /// </summary>
        void deleteRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            if (grdIncomeDetails.IsValidRowHandle(grvwincome.FocusedRowHandle))
            {
                ErrorWindow.Result result = MessageHelper.Show("Would you like to Delete this Row", "Delete Row", MsgBoxBtnType.YesNo);
                if (result == ErrorWindow.Result.Yes)
                {
                    if (grvwincome.FocusedRowHandle == 0)
                    {
                        MessageHelper.Show("You can’t Delete the First Entry in the Grid Control");
                        return;
                    }
                    OtherIncomeDetailsSC loc = (OtherIncomeDetailsSC)grdIncomeDetails.SelectedItem;
                    grvwincome.DeleteRow(grvwincome.FocusedRowHandle);
                }
            }
        }

        /// <summary>
        /// Unlike the add-row button, it does not pick up the list currently bound to the grid and
        /// appends only to loclientdp; MoveLastRow then focuses the new row.
        /// </summary>
        void CreateRow()
        {
            grvwincome.AllowEditing = true;
            if (loclientdp == null)
                loclientdp = new List<OtherIncomeDetailsSC>();
            loclientdp.Add(new OtherIncomeDetailsSC());
            grdIncomeDetails.ItemsSource = loclientdp;
            grvwincome.MoveLastRow();
        }
        /// <summary>
        /// A null or empty client code does nothing. IsLoading is raised only when the tab is
        /// inactive, yet the completion handler always clears it. Both contexts are reset first so
        /// the form shows blank values until the reply arrives.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
            if (!(string.IsNullOrEmpty(Clientcode)))
            {
                if (!_TabContainer.TabActive)
                    IsLoading = true;
                OtherIncomeDetailContext = new List<OtherIncomeDetailsSC>();
                OtherDetailContext = new OtherDetailsSC();
                _MasterProxy = ServiceFactory.CreateMasterClient();
                _MasterProxy.getOtherDetailsCompleted += new EventHandler<getOtherDetailsCompletedEventArgs>(_MasterProxy_getOtherDetailsCompleted);
                _MasterProxy.getOtherDetailsAsync(RecordNo, Clientcode, null);
            }

        }

        /// <summary>
        /// IsLoading is cleared before the error check, so a failed call still ends the loading
        /// state, and the contexts are reset again so a failed reply leaves an empty form.
        /// </summary>
        void _MasterProxy_getOtherDetailsCompleted(object sender, getOtherDetailsCompletedEventArgs e)
        {
            OtherDetailContext = new OtherDetailsSC();
            OtherIncomeDetailContext = new List<OtherIncomeDetailsSC>();
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null))
            {
                List<ListContainer> lstContainer;
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, out lstContainer))
                {
                    List<OtherDetailsSC> Obj = DeCompressor.Execute<List<OtherDetailsSC>>(lstContainer[0].ListItem);
                    if (Obj != null && Obj.Count > 0)
                    {
                        // A single-entry source built from the record lets the saved subcategory
                        // display before the full list is loaded; on update FillDetails later
                        // replaces it with the master list.
                        List<tblld> LdSubCategoryCommodity = new List<tblld>();
                        LdSubCategoryCommodity.Add(new tblld() { Str1 = Obj[0].cSubCategoryCommodity, Str2 = Obj[0].ccategorydesc });
                        cbcSubCategoryComm.ItemsSource = LdSubCategoryCommodity;
                        OtherDetailContext = Obj[0];
                        txtremark.Text = Obj[0].Cclientstatusremark;
                    }
                    List<OtherIncomeDetailsSC> OtherIncomeContext = DeCompressor.Execute<List<OtherIncomeDetailsSC>>(lstContainer[1].ListItem);
                    // An empty or null income reply keeps the empty list assigned at the top of
                    // this handler.
                    if (OtherIncomeContext != null && OtherIncomeContext.Count > 0)
                        OtherIncomeDetailContext = OtherIncomeContext;
                    // On update FillDetails starts a second request, whose completion fills the
                    // combos and only seeds the income grid when it has no visible rows.
                    if (UserAction.CrudState == "Updated")
                    {
                        OtherDetailContext.IsReadOnly = false;
                        FillDetails();
                    }
                }
            }
        }

        void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            _static.PopupOpened(sender, e);
        }
        /// <summary>
        /// Locks the record and the grid; like AddClick, the loop leaves the last column's setting
        /// unchanged.
        /// </summary>
        public void IsReadOnly()
        {
            OtherDetailContext.IsReadOnly = true;
            grvwincome.AllowEditing = false;
            for (int i = 0; i < grdIncomeDetails.Columns.Count - 1; i++)
                grdIncomeDetails.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
        }

        /// <summary>
        /// Keeps own trading, institutional, FII and warehousing mutually exclusive while editing;
        /// checking FII, for example, clears the other three. Clearing a box raises Unchecked
        /// rather than Checked, so this handler does not run again for those boxes, and unchecking
        /// one leaves the others as they are.
        /// </summary>
        private void CheckedEvent(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null && (UserAction.CrudState == "Inserted" || UserAction.CrudState == "Updated"))
            {
                DevExpress.Xpf.Editors.CheckEdit chkEdt = (DevExpress.Xpf.Editors.CheckEdit)sender;
                if (chkEdt.Name == "chkOwnTrading" && chkOwnTrading.IsChecked == true)
                {
                    chkInstitutionalClient.IsChecked = false;
                    chkFIIClient.IsChecked = false;
                    chkWarehousingClient.IsChecked = false;
                }
                else if (chkEdt.Name == "chkInstitutionalClient" && chkInstitutionalClient.IsChecked == true)
                {
                    chkOwnTrading.IsChecked = false;
                    chkFIIClient.IsChecked = false;
                    chkWarehousingClient.IsChecked = false;
                }
                else if (chkEdt.Name == "chkFIIClient" && chkFIIClient.IsChecked == true)
                {
                    chkInstitutionalClient.IsChecked = false;
                    chkOwnTrading.IsChecked = false;
                    chkWarehousingClient.IsChecked = false;
                }
                else if (chkEdt.Name == "chkWarehousingClient" && chkWarehousingClient.IsChecked == true)
                {
                    chkInstitutionalClient.IsChecked = false;
                    chkOwnTrading.IsChecked = false;
                    chkFIIClient.IsChecked = false;
                }
            }
        }

        private void txtpaymentratio_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null && (UserAction.CrudState == "Inserted" || UserAction.CrudState == "Updated"))
            {
                if (!string.IsNullOrWhiteSpace(txtpaymentratio.Text))
                {

                    if (Convert.ToDouble(txtpaymentratio.Text) > 100)
                        MessageHelper.Show("NBFC Payment ration can not Greater than 100 %", "Message", txtpaymentratio);
                }
            }
        }

        private void cbcFinancialPickup_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null && (UserAction.CrudState == "Inserted" || UserAction.CrudState == "Updated"))
            {
                // Any choice other than Ledger Balance enables limit funding; Ledger Balance
                // disables it and zeros the per-scrip limit stored in the context.
                if (cbcFinancialPickup.Text != "Ledger Balance")
                {
                    txtLimitFunding.IsEnabled = true;
                }
                else
                {
                    txtLimitFunding.IsEnabled = false;
                    OtherDetailContext.Nlimitpendingperscrip = 0;
                }
            }
        }

        private void cbcSpanChargeCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null && (UserAction.CrudState == "Inserted" || UserAction.CrudState == "Updated"))
            {
                // A null or blank popup value leaves the previously stored span charge code in
                // place.
                if (e.EditValue != null)
                {
                    if (!string.IsNullOrWhiteSpace(e.EditValue.ToString()))
                        OtherDetailContext.Cspanchargecode = e.EditValue.ToString();
                }
            }
        }

        /// <summary>
        /// Together with the Unchecked handler below, keeps the cash ratio box enabled only while
        /// exchange margin rules are on.
        /// </summary>
        private void chkEnableExchMargin_Checked(object sender, RoutedEventArgs e)
        {
            if ((UserAction.CrudState != null) && (UserAction.CrudState == "Inserted" || UserAction.CrudState == "Updated"))
            {
                if (chkEnableExchMargin.IsChecked == true)
                    txtCashPerRatio.IsEnabled = true;
            }
        }

        private void chkEnableExchMargin_Unchecked(object sender, RoutedEventArgs e)
        {
            if ((UserAction.CrudState != null) && (UserAction.CrudState == "Inserted" || UserAction.CrudState == "Updated"))
            {
                if (chkEnableExchMargin.IsChecked == false)
                    txtCashPerRatio.IsEnabled = false;
            }
        }

        /// <summary>
        /// Unchecking the flag makes the entity id read-only and resets NEntityIdNo to 0; checking
        /// it makes the id editable again.
        /// </summary>
        private void chkEFEFlag_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if ((UserAction.CrudState != null && UserAction.CrudState == "Inserted") || (UserAction.CrudState != null && UserAction.CrudState == "Updated"))
            {
                if (chkEFEFlag.IsChecked == true)
                    txtEntityIdNo.IsReadOnly = false;
                else
                {
                    txtEntityIdNo.IsReadOnly = true;
                    OtherDetailContext.NEntityIdNo = 0;
                }
            }
           
        }

        #region IBaseControl Members

        public string GetTitle()
        {
            return "Other Details";
        }

        /// <summary>
        /// The payment ratio box is the control handed out for initial focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return txtpaymentratio;
            }
        }

        /// <summary>
        /// Aborts the active client before detaching its handlers, then releases the control
        /// references and the layout. Afterwards most control fields are null, so no other member
        /// of this control should be called after Dispose.
        /// </summary>
        public void Dispose()
        {
            if (_MasterProxy != null)
            {
                _MasterProxy.Abort();
                _MasterProxy.getOtherDetailsMasterCompleted -= new EventHandler<getOtherDetailsMasterCompletedEventArgs>(_MasterProxy_getOtherDetailsMasterCompleted);
                _MasterProxy.getOtherDetailsCompleted -= new EventHandler<getOtherDetailsCompletedEventArgs>(_MasterProxy_getOtherDetailsCompleted);
                _MasterProxy = null;
            }
            txtpaymentratio.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtpaymentratio_Validate);
            cbcFinancialPickup.SelectedIndexChanged -= new RoutedEventHandler(cbcFinancialPickup_SelectedIndexChanged);
            chkOwnTrading.Checked -= new RoutedEventHandler(CheckedEvent);
            chkInstitutionalClient.Checked -= new RoutedEventHandler(CheckedEvent);
            chkFIIClient.Checked -= new RoutedEventHandler(CheckedEvent);
            chkWarehousingClient.Checked -= new RoutedEventHandler(CheckedEvent);
            chkEnableExchMargin.Checked -= new RoutedEventHandler(chkEnableExchMargin_Checked);
            chkEnableExchMargin.Unchecked -= new RoutedEventHandler(chkEnableExchMargin_Unchecked);
            chkEFEFlag.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkEFEFlag_EditValueChanged);
            cbcFinancialPickup.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            cbcFinancialPickup.ToolTip = txtpaymentratio.ToolTip = txtLimitFunding.ToolTip = txtCashPerRatio.ToolTip = txtEntityIdNo = null;
            txtpaymentratio.Mask = txtLimitFunding.Mask = txtCashPerRatio.Mask = null;
            txtpaymentratio.Text = txtLimitFunding.Text = txtCashPerRatio.Text = null;
            txtpaymentratio = txtLimitFunding = txtCashPerRatio = null;
            cbcFinancialPickup.DataContext = null;
            cbcFinancialPickup.DisplayMember = null;
            cbcFinancialPickup.ValueMember = null;
            cbcFinancialPickup.ItemsSource = null;
            cbcFinancialPickup = null;
            if (cbcSubCategoryComm != null)
            {
                cbcSubCategoryComm.DataContext = null;
                cbcSubCategoryComm.DisplayMember = null;
                cbcSubCategoryComm.ValueMember = null;
                cbcSubCategoryComm.ItemsSource = null;
            }
            chkEFEFlag = chkwavetablet = chkwavemobile = chkEnableExchMargin = chkPostSpanMargin = chkTradingMember = chkStoreNetRate = chkChargeMTM = chkCarryFwdBrok = chkExtraSpanMargin = chkWarehousingClient = chkFIIClient = chkInstitutionalClient = chkOwnTrading = chkPrintBill = chkPrintCont = chkPrintBill = null;
            cbcSubCategoryComm = null;
            _static = null;
            locmbflag = null;
            loclientdp = null;
            lytclientcategory1 = null;
            lyEfeflag = lyEntityIdno = null;
            lgEfeflagEnIdNo = null;
            // InitializeComponent returns early while _contentLoaded is true, so resetting it lets
            // the layout be loaded again.
            _contentLoaded = false;
            _CurrActionControl = null;
            _CurrActionControl1 = null;
            _CurrCRUDControl = null;
            LayoutRoot.DataContext = null;
            LayoutRoot = null;
        }

        /// <summary>
        /// Left empty; the form needs no extra CRUD setup through this interface.
        /// </summary>
        public void IntializeCRUD()
        {
        }
        #endregion
    }
}
