/*
 * Edits a client's "other details" record and its grid of income rows, using DevExpress editors
 * and a grid in a WPF control. FillDetails fills the combo boxes from a StaticCollection and a
 * fixed list. It then asks the master service for lookup lists; its completion handler fills the
 * risk profile combo, the span charge code combo and the editor for grid column 3. getRecord loads
 * one record and its income rows, and calls FillDetails when the CRUD state is "Updated". AddClick
 * and IsReadOnly turn editing on and off. The event handlers keep check boxes exclusive and enable
 * fields based on other values, acting only while the state is "Inserted" or "Updated".
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using FenraTo.ClientMaster.Helper;
using FenraTo.MasterProxy;
using AppControls;
using Model;

namespace FenraTo.ClientMasterInst
{
    /// <summary>
    /// Interaction logic for OtherDetails.xaml
    /// </summary>
    public partial class OtherDetails : BaseControl, IBaseControl
    {
        /// <summary>
        /// The income rows are read from and written to the grid's ItemsSource directly, so the
        /// getter returns null when no source is set.
        /// </summary>
        public List<Model.OtherIncomeDetailsSC> OtherIncomeDetailContext
        {
            get { return (List<OtherIncomeDetailsSC>)grdIncomeDetails.ItemsSource; }
            set { grdIncomeDetails.ItemsSource = value; }
        }

        /// <summary>
        /// The details object is LayoutRoot's DataContext, so WPF bindings under LayoutRoot resolve
        /// against whatever object is set here, including null.
        /// </summary>
        public OtherDetailsSC OtherDetailContext
        {
            get { return (OtherDetailsSC)LayoutRoot.DataContext; }
            set { LayoutRoot.DataContext = value; }
        }

        App app = (App)System.Windows.Application.Current;
        /// <summary>
        /// A new client is created on every FillDetails and getRecord call, so Dispose can reach
        /// only the most recent one.
        /// </summary>
        MasterServiceClient _MasterProxy = null;
        StaticCollection _static = new StaticCollection();
        /// <summary>
        /// Editor settings for grid column 3, rebuilt each time the master lists arrive.
        /// </summary>
        ComboBoxEditSettings locmbflag = new ComboBoxEditSettings();
        /// <summary>
        /// A list shared by CreateRow and addRowItem_ItemClick, which each append a blank row to it
        /// and make it the grid's ItemsSource.
        /// </summary>
        private List<Model.OtherIncomeDetailsSC> loclientdp = null;

        /// <summary>
        /// Both contexts start as empty objects, so FillDetails and AddClick can read
        /// OtherDetailContext before any record has been loaded.
        /// </summary>
        public OtherDetails()
        {
            InitializeComponent();
            OtherIncomeDetailContext = new List<Model.OtherIncomeDetailsSC>();
            OtherDetailContext = new OtherDetailsSC();
        }

        /// <summary>
        /// The combo boxes filled here are ready at once. The risk profile combo, the span charge
        /// codes and the column 3 editor stay empty until the service reply is handled in
        /// _MasterProxy_getOtherDetailsMasterCompleted.
        /// </summary>
        public void FillDetails()
        {
            cbcFinancialPickup.ItemsSource = _static.FinancialPickup;
            cbcFinancialPickup.DisplayMember = "DisplayMember";
            cbcFinancialPickup.ValueMember = "CValueMember";

            cbcClientPay.ItemsSource = _static.ClientPayCategory;
            cbcClientPay.DisplayMember = "DisplayMember";
            cbcClientPay.ValueMember = "CValueMember";
            
            // When the context has no client pay category, the first one is chosen by default, and
            // its display text is copied into the context so a new record has a value.
            if (string.IsNullOrEmpty(OtherDetailContext.Cclientpaycategory))
            {
                cbcClientPay.SelectedIndex = 0;
                OtherDetailContext.Cclientpaycategory = cbcClientPay.Text;
            }

            // Twelve fixed records numbered 1 to 12. Both DisplayMember and ValueMember are
            // CTCLNo, so the combo shows and stores the number, not the software text.
            IList<GridColumnRecord> grid = new List<GridColumnRecord>();
            grid.Add(new GridColumnRecord { CTCLNo = 1, CTCLSoftware = "Asian CERC" });
            grid.Add(new GridColumnRecord { CTCLNo = 2, CTCLSoftware = "FT" });
            grid.Add(new GridColumnRecord { CTCLNo = 3, CTCLSoftware = "Reliable Software" });
            grid.Add(new GridColumnRecord { CTCLNo = 4, CTCLSoftware = "Exchange Next" });
            grid.Add(new GridColumnRecord { CTCLNo = 5, CTCLSoftware = "Omnesys" });
            grid.Add(new GridColumnRecord { CTCLNo = 6, CTCLSoftware = "Fastrade" });
            grid.Add(new GridColumnRecord { CTCLNo = 7, CTCLSoftware = "Now" });
            grid.Add(new GridColumnRecord { CTCLNo = 8, CTCLSoftware = "Orion" });
            grid.Add(new GridColumnRecord { CTCLNo = 9, CTCLSoftware = "LD-eQuate" });
            grid.Add(new GridColumnRecord { CTCLNo = 10, CTCLSoftware = "Money Maker" });
            grid.Add(new GridColumnRecord { CTCLNo = 11, CTCLSoftware = "Bolt on WEB" });
            grid.Add(new GridColumnRecord { CTCLNo = 12, CTCLSoftware = "Intellect" });
            cbcCTCLSoftware.ItemsSource = grid;
            cbcCTCLSoftware.DisplayMember = "CTCLNo";
            cbcCTCLSoftware.ValueMember = "CTCLNo";

            // Each call starts a new request. AddClick treats a null cbcRiskProfile.ItemsSource as
            // a sign that these lists have not been filled yet.
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getOtherDetailsMasterAsync();
            _MasterProxy.getOtherDetailsMasterCompleted += new EventHandler<getOtherDetailsMasterCompletedEventArgs>(_MasterProxy_getOtherDetailsMasterCompleted);
        }

        /// <summary>
        /// The first letter of UserAction chooses the mode: "Inserted" takes the 'I' branch and
        /// "Updated" the 'U' branch. Substring(0, 1) needs a string of at least one character. The
        /// lists are filled here only when the risk profile combo has no source and the action is
        /// exactly "Inserted" or "Updated".
        /// </summary>
        public void AddClick(string UserAction)
        {
            if (this.cbcRiskProfile.ItemsSource == null && UserAction != null)
                if (UserAction == "Inserted" || UserAction == "Updated")
                    this.FillDetails();

            if (this._static == null)
                this._static = new StaticCollection();

            if (UserAction.Substring(0, 1) == "I")
            {
                // Missing contexts are replaced with new objects only when the tab is not active.
                if (!_TabContainer.TabActive)
                {
                    if (OtherIncomeDetailContext == null)
                        OtherIncomeDetailContext = new List<Model.OtherIncomeDetailsSC>();
                    if (OtherDetailContext == null)
                        OtherDetailContext = new OtherDetailsSC();
                }

                grvwincome.AllowEditing = true;
                // The loop stops at Count - 1, so the editing flag of the last column is left as
                // it was.
                for (int i = 0; i < grdIncomeDetails.Columns.Count - 1; i++)
                    grdIncomeDetails.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                OtherDetailContext.IsReadOnly = false;
            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                OtherDetailContext.IsReadOnly = false;
                // When the financial pickup is "Ledger Balance", the limit funding box is disabled
                // and its value is reset to 0. cbcFinancialPickup_SelectedIndexChanged applies the
                // same rule when the combo changes.
                if (OtherDetailContext.Cnbfcfinancialpickup != "Ledger Balance")
                {
                    txtLimitFunding.IsEnabled = true;
                }
                else
                {
                    txtLimitFunding.IsEnabled = false;
                    OtherDetailContext.Nlimitpendingperscrip = 0;
                }

                // The cash ratio box is enabled only when the flag is exactly true; any other
                // value disables it.
                if (OtherDetailContext.Cenableexchmarginrules == true)
                    txtCashPerRatio.IsEnabled = true;
                else
                    txtCashPerRatio.IsEnabled = false;

                grvwincome.AllowEditing = true;
                for (int i = 0; i < grdIncomeDetails.Columns.Count - 1; i++)
                    grdIncomeDetails.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }            
        }

        /// <summary>
        /// The reply is a list of containers read by position. Index 0 holds the risk profiles, 1
        /// the default income rows, 2 the choices for column 3, and 3 the details records that
        /// supply span charge codes. Nothing changes unless both ErrorHandle and the unpacking
        /// succeed.
        /// </summary>
        void _MasterProxy_getOtherDetailsMasterCompleted(object sender, getOtherDetailsMasterCompletedEventArgs e)
        {
            List<Model.ListContainer> LC = null;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out LC))
                {
                    List<Model.getRiskProfileMaster> riskprofile = DeCompressor.Execute<List<Model.getRiskProfileMaster>>(LC[0].ListItem);
                    cbcRiskProfile.ItemsSource = riskprofile;
                    cbcRiskProfile.DisplayMember = "RiskProfileCode";
                    cbcRiskProfile.ValueMember = "RiskProfileCode";

                    List<Model.OtherIncomeDetailsSC> OtherIncomeDetailsDef = new List<Model.OtherIncomeDetailsSC>();
                    // When the grid shows no rows, CreateRow adds a blank row to loclientdp. The
                    // next line then replaces the ItemsSource with the default rows from container
                    // 1, so the grid shows those rows and loclientdp keeps its blank row.
                    if (grdIncomeDetails.VisibleRowCount == 0)
                    {
                        this.CreateRow();
                        grdIncomeDetails.ItemsSource = DeCompressor.Execute<List<Model.OtherIncomeDetailsSC>>(LC[1].ListItem);
                    }

                    List<Model.OtherIncomeDetailsSC> lst = DeCompressor.Execute<List<Model.OtherIncomeDetailsSC>>(LC[2].ListItem);
                    locmbflag = new ComboBoxEditSettings();
                    locmbflag.DisplayMember = "Namlprofile";
                    locmbflag.ValueMember = "Namlprofile";
                    locmbflag.ItemsSource = lst;
                    locmbflag.AutoComplete = true;
                    locmbflag.ImmediatePopup = true;
                    // Column 3 edits through a combo built from container 2, which both shows and
                    // stores Namlprofile and opens its list while typing.
                    grdIncomeDetails.Columns[3].EditSettings = locmbflag;
                    grdIncomeDetails.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                    List<Model.OtherDetailsSC> ListOtherMaster = DeCompressor.Execute<List<Model.OtherDetailsSC>>(LC[3].ListItem);
                    // The span charge codes are sorted by Cspanchargecode. The sorted LINQ
                    // sequence itself becomes the ItemsSource.
                    cbcSpanChargeCode.ItemsSource = ListOtherMaster.OrderBy(i => i.Cspanchargecode);
                    cbcSpanChargeCode.DisplayMember = "Cspanchargecode";
                    cbcSpanChargeCode.ValueMember = "Cspanchargecode";
                }
            }
        }

        void addRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            loclientdp = OtherIncomeDetailContext;
            if (loclientdp == null)
                loclientdp = new List<Model.OtherIncomeDetailsSC>();
            loclientdp.Add(new Model.OtherIncomeDetailsSC());
            // loclientdp is added to and set again as ItemsSource, so the new blank row shows up.
            // loclientdp is taken from the grid's current source, so rows already shown are kept.
            grdIncomeDetails.ItemsSource = loclientdp;

            // MoveNextRow moves focus one row down from the current row, which is not necessarily
            // the row just added.
            grvwincome.MoveNextRow();
        }

        /// <summary>
        /// Deletion needs a valid focused row and a Yes answer. Row handle 0 is refused even after
        /// Yes, so the first grid entry cannot be removed here.
        /// </summary>
        void deleteRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            if (grdIncomeDetails.IsValidRowHandle(grvwincome.FocusedRowHandle))
            {
                ErrorWindow.Result result = AppControls.MessageHelper.Show("Would you like to Delete this Row", "Delete Row", AppControls.MsgBoxBtnType.YesNo);
                if (result == ErrorWindow.Result.Yes)
                {
                    if (grvwincome.FocusedRowHandle == 0)
                    {
                        AppControls.MessageHelper.Show("You can’t Delete the First Entry in the Grid Control");
                        return;
                    }
                    OtherIncomeDetailsSC row = (OtherIncomeDetailsSC)grdIncomeDetails.SelectedItem;
                    grvwincome.DeleteRow(grvwincome.FocusedRowHandle);
                }
            }
        }

        /// <summary>
        /// Unlike addRowItem_ItemClick, this appends to loclientdp as it stands rather than to the
        /// grid's current list. It then focuses the last row.
        /// </summary>
        private void CreateRow()
        {
            grvwincome.AllowEditing = true;
            if (loclientdp == null)
                loclientdp = new List<Model.OtherIncomeDetailsSC>();
            loclientdp.Add(new Model.OtherIncomeDetailsSC());
            grdIncomeDetails.ItemsSource = loclientdp;
            grvwincome.MoveLastRow();
        }

        /// <summary>
        /// IsLoading is set only when the tab is not active, and
        /// _MasterProxy_getOtherDetailsCompleted clears it. Each call creates a new client and
        /// attaches a new handler.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
            if (!_TabContainer.TabActive)
                IsLoading = true;

            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getOtherDetailsAsync(RecordNo, Clientcode);
            _MasterProxy.getOtherDetailsCompleted += new EventHandler<getOtherDetailsCompletedEventArgs>(_MasterProxy_getOtherDetailsCompleted);
        }

        /// <summary>
        /// Both contexts and IsLoading are cleared before the error check. When the call or the
        /// unpacking fails, the form is left with null contexts. On success the first record in
        /// container 0 becomes the details object and container 1 becomes the income rows. In the
        /// "Updated" state, FillDetails then runs and requests the master lists again.
        /// </summary>
        void _MasterProxy_getOtherDetailsCompleted(object sender, getOtherDetailsCompletedEventArgs e)
        {
            List<Model.ListContainer> LC = null;
            OtherDetailContext = null;
            OtherIncomeDetailContext = null;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out LC))
                {
                    List<Model.OtherDetailsSC> Execute = DeCompressor.Execute<List<Model.OtherDetailsSC>>(LC[0].ListItem);
                    OtherDetailContext = Execute[0];

                    List<Model.OtherIncomeDetailsSC> lstincomedetails = DeCompressor.Execute<List<Model.OtherIncomeDetailsSC>>(LC[1].ListItem);
                    OtherIncomeDetailContext = lstincomedetails;

                    if (UserAction.CrudState == "Updated")
                    {
                        OtherDetailContext.IsReadOnly = false;
                        this.FillDetails();
                    }
                }
            }
        }

        /// <summary>
        /// Passes the popup event to StaticCollection.PopupOpened.
        /// </summary>
        void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            _static.PopupOpened(sender, e);
        }
        
        /// <summary>
        /// Undoes the editing that AddClick enables, using the same Count - 1 column loop.
        /// </summary>
        public void IsReadOnly()
        {
            OtherDetailContext.IsReadOnly = true;
            grvwincome.AllowEditing = false;
            for (int i = 0; i < grdIncomeDetails.Columns.Count - 1; i++)
                grdIncomeDetails.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
        }

        public string GetTitle()
        {
            return "Other Details";
        }

        /// <summary>
        /// txtpaymentratio is the control that receives focus by default.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return txtpaymentratio;
            }
        }

        /// <summary>
        /// Aborts the current client, detaches its master-list handler and drops the fields.
        /// AddClick recreates _static if it is null afterwards.
        /// </summary>
        public void Dispose()
        {
            if (_MasterProxy != null)
            {
                _MasterProxy.Abort();
                _MasterProxy.getOtherDetailsMasterCompleted -= _MasterProxy_getOtherDetailsMasterCompleted;
                _MasterProxy = null;
            }
            _static = null;
            locmbflag = null;
            loclientdp = null;

        }

        public void IntializeCRUD()
        {

        }

        #region Event Handler

        /// <summary>
        /// The four check boxes behave as a single choice, told apart by their Name. Checking one
        /// clears the other three; for example, checking chkFIIClient clears chkOwnTrading,
        /// chkInstitutionalClient and chkWarehousingClient. Unchecking a box changes nothing here.
        /// </summary>
        private void CheckedEvent(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState == "Inserted" || UserAction.CrudState == "Updated")
                {
                    CheckEdit ck = (CheckEdit)sender;
                    if (ck.Name == "chkOwnTrading" && ck.IsChecked == true)
                    {
                        chkInstitutionalClient.IsChecked = false;
                        chkFIIClient.IsChecked = false;
                        chkWarehousingClient.IsChecked = false;
                    }
                    else if (ck.Name == "chkInstitutionalClient" && ck.IsChecked == true)
                    {
                        chkOwnTrading.IsChecked = false;
                        chkFIIClient.IsChecked = false;
                        chkWarehousingClient.IsChecked = false;
                    }
                    else if (ck.Name == "chkFIIClient" && ck.IsChecked == true)
                    {
                        chkInstitutionalClient.IsChecked = false;
                        chkOwnTrading.IsChecked = false;
                        chkWarehousingClient.IsChecked = false;
                    }
                    else if (ck.Name == "chkWarehousingClient" && ck.IsChecked == true)
                    {
                        chkInstitutionalClient.IsChecked = false;
                        chkOwnTrading.IsChecked = false;
                        chkFIIClient.IsChecked = false;
                    }
                }
            }
        }

        /// <summary>
        /// The text must parse as a number under the current culture. For example, "100" passes
        /// silently, while "100.5" shows a message tied to txtpaymentratio. The validation
        /// arguments are not changed here.
        /// </summary>
        private void txtpaymentratio_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState == "Inserted" || UserAction.CrudState == "Updated")
                {
                    if (!string.IsNullOrWhiteSpace(txtpaymentratio.Text))
                    {
                        if (Convert.ToDouble(txtpaymentratio.Text) > 100)
                            AppControls.MessageHelper.Show("NBFC Payment ration can not Greater than 100 %", "Message", txtpaymentratio);
                    }
                }
            }
        }

        /// <summary>
        /// The same "Ledger Balance" rule as AddClick's update branch, but it is read from the
        /// combo's text instead of the context.
        /// </summary>
        private void cbcFinancialPickup_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState == "Inserted" || UserAction.CrudState == "Updated")
                {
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
        }

        /// <summary>
        /// Only a non-blank value is written to Cspanchargecode. Closing the popup with nothing
        /// chosen keeps the previous code.
        /// </summary>
        private void cbcSpanChargeCode_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState == "Inserted" || UserAction.CrudState == "Updated")
                {
                    if (e.EditValue != null)
                    {
                        if (!string.IsNullOrWhiteSpace(e.EditValue.ToString()))
                            OtherDetailContext.Cspanchargecode = e.EditValue.ToString();
                    }
                }
            }
        }

        /// <summary>
        /// Enables the cash ratio box; chkEnableExchMargin_Unchecked disables it again.
        /// </summary>
        private void chkEnableExchMargin_Checked(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState == "Inserted" || UserAction.CrudState == "Updated")
                {
                    if (chkEnableExchMargin.IsChecked == true)
                        txtCashPerRatio.IsEnabled = true;
                }
            }
        }

        private void chkEnableExchMargin_Unchecked(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState == "Inserted" || UserAction.CrudState == "Updated")
                {
                    if (chkEnableExchMargin.IsChecked == false)
                        txtCashPerRatio.IsEnabled = false;
                }
            }
        }
        #endregion

        #region Grid Column Record
        /// <summary>
        /// Row type for the CTCL combo. The constructor sets the numbers to 0 and the text to
        /// empty, and FillDetails never sets NInternetsoftware, so it stays 0.
        /// </summary>
        public class GridColumnRecord
        {
            private int ni;
            private int nj;
            private string cK;
            public GridColumnRecord()
            {
                this.CTCLNo = 0;
                this.NInternetsoftware = 0;
                this.CTCLSoftware = string.Empty;                
            }
            public int NInternetsoftware
            {
                get { return ni; }
                set { ni = value; }
            }
            public int CTCLNo
            {
                get { return nj; }
                set { nj = value; }
            }
            public string CTCLSoftware
            {
                get { return cK; }
                set { cK = value; }
            }            
        }
        #endregion
    }
}
