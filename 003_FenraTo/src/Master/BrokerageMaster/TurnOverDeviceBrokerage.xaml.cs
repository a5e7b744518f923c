/*
 * Edits turnover-based device brokerage schemes. Each scheme is a header record (code, device,
 * charges and turnover options) plus a grid of slabs, and each slab runs from a start value to an
 * end value with rates and "%"/"Rs." units. Records are fetched by pager position or by code
 * through the master service client, and the completion handlers unpack a three-part container
 * (headers, slab rows, allowed maximum rate) into the form. The crud bar's delegates route add,
 * edit, delete, save, search, browse, print and Excel to the click handlers here.
 * ValidateControls, registered as the crud validator, checks the slabs and flattens them into
 * lcBrokdetail, which Assign sends together with the state held in CurrCRUDState. Slab starts
 * cannot be typed: each following row starts 0.01 above the previous end, and a row ending at
 * MAXLIMITRS closes the chain.
 */
namespace FenraTo.Master.BrokerageMaster
{
    using System;
    using System.Collections.Generic;
    using System.Collections.ObjectModel;
    using System.Data;
    using System.Linq;
    using System.Reflection;
    using System.ServiceModel;
    using System.Text.RegularExpressions;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Documents;
    using System.Windows.Ink;
    using System.Windows.Input;
    using System.Windows.Markup;
    using System.Windows.Media.Animation;
    using FenraTo;
    using System.Windows.Threading;
    using DevExpress.Xpf.Editors.Settings;
    using DevExpress.Xpf.Printing;
    using TalteTra;
    using DevExpress.Xpf.Grid;
    using System.ComponentModel;
    using DevExpress.XtraReports.Parameters;
    using DevExpress.XtraReports.UI;
    using DevExpress.Xpf.Bars;
    using AppControls;
    using DevExpress.Xpf.Editors;
    using DevExpress.Mvvm.Native;
    using Model;
    using FenraTo.MasterProxy;
    using FenraTo.CustomControl;
    using FenraTo.ReportDataProxy;

    public partial class TurnOverDeviceBrokerage : BaseControl, IBaseControl
    {
        /// <summary>
        /// Hosts the print-options control while the report dialog is open. It is set in
        /// btnPrnt_Click and cleared by dxBillPrint_Closed, so it is null whenever no dialog is
        /// showing.
        /// </summary>
        BaseDXWindow dxWindow = null;

        /// <summary>
        /// Options object received as the sender of the dialog's OK event. Function_chkCriteria
        /// reads the output index, file name and number of copies from it.
        /// </summary>
        PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();

        /// <summary>
        /// Backing collection of the slab grid. Loads replace it with a new collection built from
        /// the server's slab rows. ClearControls, CreateRow and the row menu append to it in place,
        /// so the grid is rebound after each replacement.
        /// </summary>
        private ObservableCollection<GetTurnOverBrokerageDetails> loBrowse22 = new ObservableCollection<GetTurnOverBrokerageDetails>();

        /// <summary>
        /// Search box used both for the browse tab and for Excel export. btnBrws_Click and
        /// GenerateExcelFile each create a fresh one before use.
        /// </summary>
        SearchBox mSearchBox = new SearchBox();
        BillPrintOption usrReporTurnOverBrokerage = null;

        /// <summary>
        /// Highest end value a slab may carry. A slab ending exactly here is treated as the last
        /// one: no row is appended after it, rows below it are dropped, and ValidateControls
        /// demands that the last row reach it.
        /// </summary>
        double MAXLIMITRS = 9999999999999.99;
        /// <summary>
        /// Record position tracked alongside the pager. The pager event copies its new page into
        /// this field before fetching.
        /// </summary>
        int? ln_RecNo = 1;
        int? CurrentRecordNumber = 1;
        /// <summary>
        /// Total record count reported by the server as vCount. Normal loads use it to size the
        /// pager.
        /// </summary>
        int ln_MaxRecNo = 0;

        /// <summary>
        /// Firm and financial year are copied from CurrentCompany on Loaded, and Assign sends them
        /// with every update.
        /// </summary>
        string lcFirmumber = string.Empty;
        
        string lcFinancialYear = "";
        /// <summary>
        /// Slab rows flattened by ValidateControls into '~'-terminated fields, with '|' after each
        /// row. Assign sends whatever was last built here.
        /// </summary>
        string lcBrokdetail = string.Empty;
        /// <summary>
        /// Per-slab rate ceiling, taken from the third container of each view response. When it is
        /// 0, ValidateControls skips the zero-rate and ceiling checks.
        /// </summary>
        double lnMaxBrokAllowed;
        /// <summary>
        /// Set to 1 by btnFind_Click, so the next Search response only fills and focuses the
        /// lookup. Set to 2 after a code is picked from the lookup, so the next Search response
        /// also loads that code's slabs.
        /// </summary>
        int lnPopUpClosed = 1;

        string lcBrokCode = string.Empty;
        /// <summary>
        /// Set to true when CreateRow appends a slab.
        /// </summary>
        bool llNewRow = false;

        /// <summary>
        /// Header rows from the latest view response. The form binds to the first element.
        /// </summary>
        public List<Model.GetTurnOverBrokerage> loTurnOverBrok;

        List<Model.tblld> loSubscriptionInterval = new List<Model.tblld>();
        List<Model.tblld> loTurnOverCalculation = new List<Model.tblld>();
        List<Model.tblld> loTurnOverInterval = new List<Model.tblld>();
        /// <summary>
        /// Holds "Inserted", "Updated", "Deleted" or "Print" once a crud action has run, and is
        /// empty before that. It gates slab editing and picks the branch taken after an update
        /// reply. Its first letter becomes the user action sent by Assign.
        /// </summary>
        string CurrCRUDState = string.Empty;

        /// <summary>
        /// Each request replaces this with a new client from ServiceFactory. Dispose aborts
        /// whichever client is current.
        /// </summary>
        MasterServiceClient mClient = null;
        /// <summary>
        /// Report service client used for the printed or previewed report.
        /// </summary>
        FenraTo.ReportDataProxy.MyServiceClient mDos = null;

        /// <summary>
        /// Row context-menu items that are attached to the slab grid only while adding or editing.
        /// Cancel and successful saves remove them again.
        /// </summary>
        BarButtonItem addRowItem = new BarButtonItem() { Content = "Add Record", Name = "addRowItem" };
        BarButtonItem deleteRowItem = new BarButtonItem() { Content = "Delete", Name = "deleteRowItem" };

        /// <summary>
        /// Option type passed to every view, browse, update and report call in this class, except
        /// FetchingRecord, which passes "Fetching".
        /// </summary>
        string tcOptionType = "NORMALDEVICE";
        /// <summary>
        /// Role list from the latest view response. Helper.RoleButton reapplies it to the crud bar.
        /// </summary>
        List<string> RolesDet = new List<string>();

        /// <summary>
        /// Wires the crud control, fills the device choices and binds the shortcut help. PageLoad
        /// then builds the other combos, the blank form and the crud delegates. Finally the first
        /// page of records is requested as "Normal", with no specific code.
        /// </summary>
        public TurnOverDeviceBrokerage()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            _CurrCRUDControl = crud;
            crud.control = ctxtBrokCode;

            // The device is part of a scheme's identity together with the code. Lookups,
            // double-clicks and searches pass both, and editing locks both.
            var loDevice = new List<GetBrokDevice>();
            loDevice.Add(new GetBrokDevice { DEVICE = "Internet" });
            loDevice.Add(new GetBrokDevice { DEVICE = "Mobile" });
            this.cbDevice.ItemsSource = loDevice;
            this.cbDevice.ValueMember = "DEVICE";
            this.cbDevice.DisplayMember = "DEVICE";

            ShortCutBind();

            PageLoad();

            FillRecords("Normal", false, "", "");
        }

        /// <summary>
        /// Fills the fixed choice lists, resets the form and registers the crud delegates. Assign
        /// reads each combo's Text, so these strings are sent to the server exactly as written
        /// here.
        /// </summary>
        private void PageLoad()
        {
            var loSubscInterval = new List<GetSubscriptionInterval>();
            loSubscInterval.Add(new GetSubscriptionInterval { CHARGESINTERVAL = "Monthly" });
            loSubscInterval.Add(new GetSubscriptionInterval { CHARGESINTERVAL = "Quaterly" });
            loSubscInterval.Add(new GetSubscriptionInterval { CHARGESINTERVAL = "Half-Yearly" });
            loSubscInterval.Add(new GetSubscriptionInterval { CHARGESINTERVAL = "Yearly" });
            this.cbSubscriptionInterval.ItemsSource = loSubscInterval;
            this.cbSubscriptionInterval.ValueMember = "CHARGESINTERVAL";
            this.cbSubscriptionInterval.DisplayMember = "CHARGESINTERVAL";

            var loTurnCalc = new List<GetTurnOverCalculation>();
            loTurnCalc.Add(new GetTurnOverCalculation { TURNSCHEMETYPE = "Actual Turnover" });
            loTurnCalc.Add(new GetTurnOverCalculation { TURNSCHEMETYPE = "Incremental Turnover" });
            loTurnCalc.Add(new GetTurnOverCalculation { TURNSCHEMETYPE = "Value Based" });
            loTurnCalc.Add(new GetTurnOverCalculation { TURNSCHEMETYPE = "Plan Based" });
            loTurnCalc.Add(new GetTurnOverCalculation { TURNSCHEMETYPE = "Coupon Based" });
            this.cbTurnOverCalculation.ItemsSource = loTurnCalc;
            this.cbTurnOverCalculation.ValueMember = "TURNSCHEMETYPE";
            this.cbTurnOverCalculation.DisplayMember = "TURNSCHEMETYPE";

            var loTurnInt = new List<GetTurnOverInterval>();
            loTurnInt.Add(new GetTurnOverInterval { TURNINTERVAL = "Daily" });
            loTurnInt.Add(new GetTurnOverInterval { TURNINTERVAL = "Monthly" });
            loTurnInt.Add(new GetTurnOverInterval { TURNINTERVAL = "Quaterly" });
            loTurnInt.Add(new GetTurnOverInterval { TURNINTERVAL = "Half-Yearly" });
            loTurnInt.Add(new GetTurnOverInterval { TURNINTERVAL = "Yearly" });
            this.cbTurnOverInterval.ItemsSource = loTurnInt;
            this.cbTurnOverInterval.ValueMember = "TURNINTERVAL";
            this.cbTurnOverInterval.DisplayMember = "TURNINTERVAL";

            // ClearControls and btnAdd_Click select index 1, so "N" is the default for a new
            // scheme.
            var loMinBothSide = new List<GetMinimumOnBothSide>();
            loMinBothSide.Add(new GetMinimumOnBothSide { MINIMUMONBOTHSIDE = "Y" });
            loMinBothSide.Add(new GetMinimumOnBothSide { MINIMUMONBOTHSIDE = "N" });
            this.cbBothSide.ItemsSource = loMinBothSide;
            this.cbBothSide.ValueMember = "MINIMUMONBOTHSIDE";
            this.cbBothSide.DisplayMember = "MINIMUMONBOTHSIDE";

            // ClearControls needs the combo sources above to be in place. CrudAction runs last, so
            // the delegates act on a form that is already built.
            ClearControls();
            CrudAction();
        }

        /// <summary>
        /// Opens a single scheme. It loads the given code with SearchRecord set (record number 0,
        /// no device) and hides the pager, since only that code is shown. Unlike the default
        /// constructor, it does not bind the shortcut help.
        /// </summary>
        public TurnOverDeviceBrokerage(string SubBrokCode)
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            PageLoad();

            FillRecords("Normal", true, SubBrokCode, "");

            myPager.IsEnabled = false;
            myPager.Visibility = System.Windows.Visibility.Collapsed;
        }

        /// <summary>
        /// Maps each crud bar action to a handler. Add, edit, delete and print first record their
        /// state in CurrCRUDState, which later handlers and Assign read. Validation is delegated
        /// directly to ValidateControls.
        /// </summary>
        private void CrudAction()
        {
            _CurrCRUDControl = crud;
            crud.AddFunc = () =>
            {
                CurrCRUDState = "Inserted";
                btnAdd_Click(null, null);
                return true;
            };
            crud.EditFunc = () =>
            {
                CurrCRUDState = "Updated";
                btnEdit_Click(null, null);
                return true;
            };
            crud.DeleteFunc = () =>
            {
                CurrCRUDState = "Deleted";
                btnDelete_Click(null, null);
                return true;
            };
            crud.PrintFunc = () =>
            {
                CurrCRUDState = "Print";
                btnPrnt_Click(null, null);
                return true;
            };
            crud.ExcelFunc = () =>
            {
                btnExcel_Click(null, null);
                return true;
            };
            crud.SearchFunc = () =>
            {
                btnFind_Click(null, null);
                return true;
            };
            crud.BrowseFunc = () =>
            {
                btnBrws_Click(null, null);
                return true;
            };
            crud.ValidateFunc = ValidateControls;
            crud.SaveFunc = () =>
            {
                btnSave_Click(null, null);
                return true;
            };
            crud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            // Cancel drops the row menu items, reloads the first record read-only and puts the
            // pager back on record 1.
            crud.CancelFunc = () =>
            {
                grVwTOBrok.RowCellMenuCustomizations.Remove(addRowItem);
                grVwTOBrok.RowCellMenuCustomizations.Remove(deleteRowItem);
                FillRecords("Normal", false, "", "");
                EnableDisableControls(true);
                ln_RecNo = 1;
                myPager._CurrRec = 1;
                myPager.IsEnabled = true;
                // Focus is queued on the dispatcher so that it runs after the reload and the
                // layout changes already requested.
                MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() =>
                {
                    ctxtBrokCode.Focus();
                }));

                return true;
            };
        }

        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }

        private void LayoutRoot_KeyUp(object sender, KeyEventArgs e)
        {
        }

        /// <summary>
        /// Runs when a browse row is double-clicked. It reads that row's code and device and asks
        /// the service for the scheme with user state "Search". On reply it binds the header and
        /// the slab grid and moves the pager to the record's row number. Nothing is requested when
        /// the code cell is empty.
        /// </summary>
        void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            this.TabControl.SelectedIndex = 0;
            int SelectRecord = 0;
            string txtAccounts = Convert.ToString(mSearchBox.GridControl.GetCellValue(SelectedRecordNo, "BROKCODE"));
            string txtDevice = Convert.ToString(mSearchBox.GridControl.GetCellValue(SelectedRecordNo, "CDEVICE"));
            mClient = ServiceFactory.CreateMasterClient();
            // This lambda belongs to a new client and handles only the browse selection. The
            // container layout matches the shared handler: 0 holds headers, 1 slabs, 2 the allowed
            // maximum.
            mClient.GetTurnoverBrokerageViewCompleted += (src, ex) =>
            {
                List<ListContainer> loContainer = null;
                mSearchBox.GridControl.ShowLoadingPanel = false;

                if (DeCompressor.ErrorHandle(ex.Error, "", null, "") && DeCompressor.Execute(ex.Result, out loContainer, true, "", ""))
                {
                    var loOwnBrokMax = DeCompressor.Execute<List<GetTurnOverMaxBrokAllowed>>(loContainer[2].ListItem, "");


                    loTurnOverBrok = DeCompressor.Execute<List<GetTurnOverBrokerage>>(loContainer[0].ListItem, "");

                    if (ex.UserState.Equals("Search"))
                    {
                        // Only the first header row is used, since the request names one code and
                        // one device.
                        LayoutRoot.DataContext = loTurnOverBrok[0];

                        // The check box is set by hand from BROKDEFAULT, with "Y" meaning checked.
                        if (loTurnOverBrok[0].BROKDEFAULT == "Y")
                        {
                            chkSetDefault.IsChecked = true;
                        }
                        else
                        {
                            chkSetDefault.IsChecked = false;
                        }

                        // NROWNUMBER is the record's position in the paged list, so the pager
                        // follows the selection. For example, a scheme at row 7 leaves the pager
                        // on 7.
                        SelectRecord = loTurnOverBrok[0].NROWNUMBER;
                        CurrentRecordNumber = (loTurnOverBrok[0].NROWNUMBER);
                        myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                        myPager._CurrRec = (CurrentRecordNumber.Value);
                        List<GetTurnOverBrokerageDetails> loTurnOverBrokDetail = DeCompressor.Execute<List<GetTurnOverBrokerageDetails>>(loContainer[1].ListItem, "");

                        // A new collection replaces loBrowse22, so later row additions work on the
                        // loaded slabs.
                        ObservableCollection<GetTurnOverBrokerageDetails> _oc = new ObservableCollection<GetTurnOverBrokerageDetails>(loTurnOverBrokDetail);
                        loBrowse22 = _oc;

                        GrConTOBrok.ItemsSource = loBrowse22;

                        ln_RecNo = SelectRecord;
                        MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() =>
                        {
                            ctxtBrokCode.Focus();
                        }));
                    }
                }
                IsLoading = false;
                mSearchBox.GridControl.ShowLoadingPanel = false;
            };
            // An empty code cell sends no request, so the form keeps what it shows.
            if (txtAccounts != string.Empty)
            {
                mClient.GetTurnoverBrokerageViewAsync(0, false, true, txtAccounts, txtDevice, tcOptionType, "Search");
            }
        }

        /// <summary>
        /// Firm and year are cached here, not in the constructor. Assign therefore sends the
        /// company values that were current when the control loaded.
        /// </summary>
        private void UserControl_Loaded(object sender, RoutedEventArgs e)
        {
            lcFirmumber = CurrentCompany.Firmnumber;

            lcFinancialYear = CurrentCompany.FinancialYear;
        }

        #region "<------  Standard Methods  ------>"

        /// <summary>
        /// Resets every field to a blank new scheme: combos go to their first entry and both-side
        /// goes to "N". The slab grid gets one seed row starting at 0.01, with zero end and rates
        /// and "Rs." units. Errors are shown as a message with the method name rather than thrown.
        /// </summary>
        public void ClearControls()
        {
            try
            {
                ctxtBrokCode.Text = "";
                ctxtBrokDescription.Text = "";
                cbDevice.SelectedIndex = 0;
                chkSetDefault.IsChecked = false;
                ntxtSubscriptionCharges.Text = "";
                cbSubscriptionInterval.SelectedIndex = 0;
                ntxtFreeIntraDayTurnOver.Text = "";
                ntxtFreeDeliveryTurnOver.Text = "";
                cbTurnOverCalculation.SelectedIndex = 0;
                cbTurnOverInterval.SelectedIndex = 0;
                ntxtCrossBrokApply.Text = "";
                cbBothSide.SelectedIndex = 1;
                ntxtMinBrokerage.Text = "";
                // The grid is unbound while the collection is cleared and reseeded, then rebound
                // below.
                GrConTOBrok.ItemsSource = null;
                loBrowse22.Clear();
                loBrowse22.Add(new GetTurnOverBrokerageDetails { STARTS = 0.01, ENDRS = 0, BROKRATE = 0, BROKRS = "Rs.", DBROKRATE = 0, DBROKRS = "Rs.", JOBBINGSHAREPER = 0, JOBRSORPER = "Rs.", DELIVERYSHAREPER = 0, DELRSORPER = "Rs." });

                List<GetNormalBrokRs> loComboSourceSeg = new List<GetNormalBrokRs>();
                loComboSourceSeg.Add(new GetNormalBrokRs { STR1 = "%" });
                loComboSourceSeg.Add(new GetNormalBrokRs { STR1 = "Rs." });

                ComboBoxEditSettings loSegDetail = new ComboBoxEditSettings();
                loSegDetail.ItemsSource = loComboSourceSeg;
                loSegDetail.DisplayMember = "STR1";
                loSegDetail.ValueMember = "STR1";
                loSegDetail.ImmediatePopup = true;
                loSegDetail.AutoComplete = true;
                // Columns 3, 5, 7 and 9 hold the unit for the rate to their left. All four share
                // one editor settings object that offers "%" and "Rs.".
                GrConTOBrok.Columns[3].EditSettings = loSegDetail;
                GrConTOBrok.Columns[5].EditSettings = loSegDetail;
                GrConTOBrok.Columns[7].EditSettings = loSegDetail;
                GrConTOBrok.Columns[9].EditSettings = loSegDetail;

                GrConTOBrok.ItemsSource = loBrowse22;
                GrConTOBrok.CurrentColumn = GrConTOBrok.Columns["Endrs"];
            }
            catch (Exception exp)
            {
                MessageHelper.Show("01~Error Description : " + exp.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        /// <summary>
        /// Starts a new scheme. It shows the text box in place of the lookup, offers Add Record and
        /// Delete on the grid rows, blocks paging and leaves an editable blank form with one seed
        /// slab.
        /// </summary>
        private void btnAdd_Click(object sender, BasicButtonArgs e)
        {
            lkpBrokCode.Visibility = System.Windows.Visibility.Collapsed;
            ctxtBrokCode.Visibility = System.Windows.Visibility.Visible;

            // Removing before adding keeps a single subscription even when add or edit is chosen
            // repeatedly.
            addRowItem.ItemClick -= addRowItem_ItemClick;
            deleteRowItem.ItemClick -= deleteRowItem_ItemClick;
            addRowItem.ItemClick += addRowItem_ItemClick;
            deleteRowItem.ItemClick += deleteRowItem_ItemClick;

            grVwTOBrok.RowCellMenuCustomizations.Add(addRowItem);
            grVwTOBrok.RowCellMenuCustomizations.Add(deleteRowItem);
            myPager.IsEnabled = false;
            ClearControls();
            EnableDisableControls(false);
            cbBothSide.SelectedIndex = 1;
            ctxtBrokCode.Focus();
        }

        /// <summary>
        /// Starts editing the shown scheme and refuses with a message when nothing is bound. Code
        /// and device stay read-only, so the update targets the same scheme, and focus starts at
        /// the description.
        /// </summary>
        private void btnEdit_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result Msg = MessageHelper.Show("No Detail Found for Editing.", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtBrokCode.Focus();
                return;
            }

            lkpBrokCode.Visibility = System.Windows.Visibility.Collapsed;
            ctxtBrokCode.Visibility = System.Windows.Visibility.Visible;

            addRowItem.ItemClick -= addRowItem_ItemClick;
            deleteRowItem.ItemClick -= deleteRowItem_ItemClick;
            addRowItem.ItemClick += addRowItem_ItemClick;
            deleteRowItem.ItemClick += deleteRowItem_ItemClick;
            grVwTOBrok.RowCellMenuCustomizations.Add(addRowItem);
            grVwTOBrok.RowCellMenuCustomizations.Add(deleteRowItem);

            // Applies the same "%"/"Rs." unit editor as ClearControls to the four unit columns.
            List<GetTurnOverBrokRs> loComboSourceSeg = new List<GetTurnOverBrokRs>();
            loComboSourceSeg.Add(new GetTurnOverBrokRs { STR1 = "%" });
            loComboSourceSeg.Add(new GetTurnOverBrokRs { STR1 = "Rs." });

            ComboBoxEditSettings loSegDetail = new ComboBoxEditSettings();
            loSegDetail.ImmediatePopup = true;
            loSegDetail.AutoComplete = true;
            loSegDetail.ItemsSource = loComboSourceSeg;
            loSegDetail.DisplayMember = "STR1";
            loSegDetail.ValueMember = "STR1";
            GrConTOBrok.Columns[3].EditSettings = loSegDetail;
            GrConTOBrok.Columns[5].EditSettings = loSegDetail;
            GrConTOBrok.Columns[7].EditSettings = loSegDetail;
            GrConTOBrok.Columns[9].EditSettings = loSegDetail;


            myPager.IsEnabled = false;
            EnableDisableControls(false);
            ctxtBrokCode.IsReadOnly = true;
            cbDevice.IsReadOnly = true;
            ctxtBrokDescription.Focus();
        }

        /// <summary>
        /// Deletes the shown scheme by sending the form through Assign with CurrCRUDState
        /// "Deleted". The shared update completion handler then reloads the first record.
        /// </summary>
        private void btnDelete_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result Msg = MessageHelper.Show("No Detail Found for Deletion", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtBrokCode.Focus();
                return;
            }

            this.IsLoading = true;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetTurnOverBrokerageUpdateCompleted += mClient_GetTurnOverBrokerageUpdateCompleted;
            mClient.GetTurnOverBrokerageUpdateAsync(Assign(), Convert.ToString(CurrCRUDState), tcOptionType);
        }

        /// <summary>
        /// Switches the code box to the lookup, prefilled with the current code, and fills the
        /// lookup through a Search load. lnPopUpClosed is reset to 1, so that load only populates
        /// and focuses the lookup. Slabs load only after a pick in lkpTurnOvrBrokCode_PopupClosed.
        /// </summary>
        private void btnFind_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result Msg = MessageHelper.Show("No Detail Found", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtBrokCode.Focus();
                return;
            }

            lnPopUpClosed = 1;
            EnableDisableControls(true);

            ctxtBrokCode.Visibility = System.Windows.Visibility.Collapsed;
            lkpBrokCode.Visibility = System.Windows.Visibility.Visible;

            lkpBrokCode.Text = ctxtBrokCode.Text;
            FillRecords("Search", false, "", "");

        }

        /// <summary>
        /// Opens the browse tab with a new search box wired to mSearchBox_GridDoubleClickHandler
        /// and columns set for Browse. The loading panel stays shown until the BrowseRecords reply
        /// arrives.
        /// </summary>
        private void btnBrws_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result Msg = MessageHelper.Show("No Detail Found", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtBrokCode.Focus();
                return;
            }
            this.IsLoading = true;
            mSearchBox = new SearchBox();

            mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
            GenerateBrowseWindow("Browse");
            mSearchBox.Open(true);
            mSearchBox.GridControl.ShowLoadingPanel = true;
            BrowseRecords("Browse");
        }

        /// <summary>
        /// Reloads the first page, as at startup.
        /// </summary>
        private void btnRfrsh_Click(object sender, BasicButtonArgs e)
        {
            FillRecords("Normal", false, "", "");
        }

        /// <summary>
        /// Sends the form with the current CurrCRUDState. Assign uses lcBrokdetail as last built by
        /// ValidateControls, so the slab rows sent are those present when validation ran.
        /// </summary>
        private void btnSave_Click(object sender, BasicButtonArgs e)
        {
            mClient = ServiceFactory.CreateMasterClient();

            MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() =>
            {
                ctxtBrokCode.Focus();
            }));

            mClient.GetTurnOverBrokerageUpdateCompleted += mClient_GetTurnOverBrokerageUpdateCompleted;
            mClient.GetTurnOverBrokerageUpdateAsync(Assign(), Convert.ToString(CurrCRUDState), tcOptionType);

        }

        /// <summary>
        /// Shared completion for save and delete. It detaches itself first, so each request's
        /// subscription fires once. On error the transaction is cancelled and paging is restored.
        /// On success the outcome message is shown, and the form moves on by state only after the
        /// message returns Ok.
        /// </summary>
        void mClient_GetTurnOverBrokerageUpdateCompleted(object sender, GetTurnOverBrokerageUpdateCompletedEventArgs e)
        {
            mClient.GetTurnOverBrokerageUpdateCompleted -= mClient_GetTurnOverBrokerageUpdateCompleted;
            IsLoading = false;
            if (e.Error != null)
            {
                myPager.IsEnabled = true;
                MessageHelper.Show(e.Error);
                crud.CancelTransaction();
            }
            else
            {

                // The message embeds the state word, for example "Record Updated Successfully".
                ErrorWindow.Result Msg = MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully");
                if (Msg == AppControls.ErrorWindow.Result.Ok)
                {
                    grVwTOBrok.RowCellMenuCustomizations.Remove(addRowItem);
                    grVwTOBrok.RowCellMenuCustomizations.Remove(deleteRowItem);


                    // After a delete, the first record is reloaded and the role-based buttons are
                    // reapplied.
                    if (CurrCRUDState.ToString() == "Deleted")
                    {
                        FillRecords("Normal", false, "", "");
                        crud.CancelTransaction();

                        MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() =>
                        {
                            ctxtBrokCode.Focus();
                        }));

                        Helper.RoleButton(crud, RolesDet);
                    }
                    else if (CurrCRUDState.ToString() == "Inserted")
                    {
                        // The handlers are detached before being attached again, so each click
                        // handler stays attached once on addRowItem and deleteRowItem.
                        addRowItem.ItemClick -= addRowItem_ItemClick;
                        deleteRowItem.ItemClick -= deleteRowItem_ItemClick;
                        addRowItem.ItemClick += addRowItem_ItemClick;
                        deleteRowItem.ItemClick += deleteRowItem_ItemClick;

                        // After an insert, the form stays in add mode with a fresh blank scheme,
                        // the row menu restored and paging off, ready for the next entry.
                        grVwTOBrok.RowCellMenuCustomizations.Add(addRowItem);
                        grVwTOBrok.RowCellMenuCustomizations.Add(deleteRowItem);

                        ClearControls();
                        myPager.IsEnabled = false;
                        EnableDisableControls(false);
                        crud.CancelTransaction();
                        MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() =>
                        {
                            ctxtBrokCode.Focus();
                        }));
                    }
                    else
                    {
                        // Any other state, such as "Updated", returns to read-only viewing with
                        // paging enabled and commits the transaction.
                        myPager.IsEnabled = true;
                        EnableDisableControls(true);
                        crud.CommitTransaction();
                        MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() =>
                        {
                            ctxtBrokCode.Focus();
                        }));
                    }

                }
            }
        }

        /// <summary>
        /// Builds and shows the report options dialog. The From/To code combos are filled from a
        /// view fetch. The dialog is shown modally only after that fetch succeeds, so if it fails
        /// no dialog appears.
        /// </summary>
        private void btnPrnt_Click(object sender, BasicButtonArgs e)
        {
            bool llClientCodeWise = true;
            bool llClientGrp = false;

            usrReporTurnOverBrokerage = new BillPrintOption(" ");
            usrReporTurnOverBrokerage.Loaded += (Src, ex) =>
            {
                // When the control loads, the output choices exclude PDF export and e-mail.
                usrReporTurnOverBrokerage.ccboOutput.ItemsSource = (usrReporTurnOverBrokerage.Resources["ComboFill"] as PrintComboSC).PrintOutputSC.Select(Y => Y).Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString() && Z.CValueMember != PrintOutputSC.Email.ToString()).ToList();
            };
            usrReporTurnOverBrokerage.OkClickEvent += new EventHandler(usrReportTurnOverBrokerage_OkClickEvent);
            dxWindow = new BaseDXWindow()
            {
                Top = 0,
                Left = 0,
                KeepPosition = false,
                AnimationType = WindowAnimationType.Fade,
                Title = "TurnOver Device Brokerage Master Report",
                Content = usrReporTurnOverBrokerage,
                _CurrActionControl = usrReporTurnOverBrokerage.navPrintOk
            };
            dxWindow.Closed += new EventHandler(dxBillPrint_Closed);
            // Starts with the third listed output selected and the file name "TURNBROK".
            usrReporTurnOverBrokerage.ccboOutput.SelectedIndex = 2;
            usrReporTurnOverBrokerage.ctxtFilename.Text = "TURNBROK";

            // Only the client group, the entire-code option and the two brokerage code combos are
            // made visible. Every other selector group set below is hidden.
            usrReporTurnOverBrokerage.lytGrpClient.Visibility = System.Windows.Visibility.Visible;
            usrReporTurnOverBrokerage.lytGrpClient.View = DevExpress.Xpf.LayoutControl.LayoutGroupView.Group;

            usrReporTurnOverBrokerage.lytItemEntAcc.Visibility = Visibility.Visible;
            usrReporTurnOverBrokerage.lytItemEntAcc.Label = " Entire Brokerage Code";
            usrReporTurnOverBrokerage.lytitmBrokageA.Visibility = Visibility.Visible;
            usrReporTurnOverBrokerage.lytitmBrokageB.Visibility = Visibility.Visible;
            usrReporTurnOverBrokerage.cboBrokA.Visibility = Visibility.Visible;
            usrReporTurnOverBrokerage.cboBrokB.Visibility = Visibility.Visible;
            usrReporTurnOverBrokerage.lytItemClientAlpha.Visibility = Visibility.Collapsed;
            usrReporTurnOverBrokerage.lytAlphaFrom.Visibility = Visibility.Collapsed;
            usrReporTurnOverBrokerage.lytAlphaTo.Visibility = Visibility.Collapsed;
            usrReporTurnOverBrokerage.layoutItem12.Visibility = Visibility.Collapsed;
            usrReporTurnOverBrokerage.lytClientRange.Visibility = Visibility.Collapsed;
            usrReporTurnOverBrokerage.lytClientUds.Visibility = Visibility.Collapsed;
            usrReporTurnOverBrokerage.ctxtUdsSel.Visibility = Visibility.Collapsed;
            usrReporTurnOverBrokerage.lytAccountFrom.Visibility = Visibility.Collapsed;
            usrReporTurnOverBrokerage.lytAccountTo.Visibility = Visibility.Collapsed;
            usrReporTurnOverBrokerage.lytGrpCompany.Visibility = Visibility.Collapsed;

            mClient = ServiceFactory.CreateMasterClient();
            // Each combo gets its own deserialized copy of the header list, keyed and shown by
            // BROKCODE, starting on the first code.
            mClient.GetTurnoverBrokerageViewCompleted += new EventHandler<GetTurnoverBrokerageViewCompletedEventArgs>((src, ex) =>
            {
                List<ListContainer> loContainer;
                if (DeCompressor.ErrorHandle(ex.Error, "", null, "") && DeCompressor.Execute(ex.Result, out loContainer, true, "", ""))
                {
                    usrReporTurnOverBrokerage.cboBrokA.ItemsSource = DeCompressor.Execute<List<GetTurnOverBrokerage>>(loContainer[0].ListItem, "");
                    usrReporTurnOverBrokerage.cboBrokB.ItemsSource = DeCompressor.Execute<List<GetTurnOverBrokerage>>(loContainer[0].ListItem, "");

                    usrReporTurnOverBrokerage.cboBrokA.ValueMember = "BROKCODE";
                    usrReporTurnOverBrokerage.cboBrokA.DisplayMember = "BROKCODE";

                    usrReporTurnOverBrokerage.cboBrokB.ValueMember = "BROKCODE";
                    usrReporTurnOverBrokerage.cboBrokB.DisplayMember = "BROKCODE";

                    usrReporTurnOverBrokerage.cboBrokA.SelectedIndex = 0;
                    usrReporTurnOverBrokerage.cboBrokB.SelectedIndex = 0;

                    dxWindow.ShowDialog();
                }
            });
            mClient.GetTurnoverBrokerageViewAsync(null, llClientCodeWise, llClientGrp, "", "", tcOptionType);
        }

        /// <summary>
        /// Focuses the output combo through DevExpress delayed execution, so the focus is deferred
        /// rather than done immediately.
        /// </summary>
        private void dxBillPrint_Opened(object sender, EventArgs e)
        {
            DevExpress.Data.DelayedExecutionExtension.DelayedExecute(this, () =>
            {
                usrReporTurnOverBrokerage.ccboOutput.Focus();
            });
        }

        /// <summary>
        /// Clears the dialog reference once the dialog closes.
        /// </summary>
        private void dxBillPrint_Closed(object sender, EventArgs e)
        {
            dxWindow = null;
        }

        /// <summary>
        /// Runs on the dialog's OK. Unless the entire code range is chosen, both From and To must
        /// be filled. The dialog closes before the request. OutputIndex maps to the name that
        /// travels as the request's user state: 0 Printer, 1 File, 2 Window Preview, 3 Dos Preview,
        /// and any other value an empty string.
        /// </summary>
        private void usrReportTurnOverBrokerage_OkClickEvent(object sender, EventArgs e)
        {
            string lcFilterStr1 = string.Empty;
            string lcFilterStr2 = string.Empty;
            string lcFilterStr3 = string.Empty;

            // The sender is the options object, saved here for Function_chkCriteria.
            _PrintOptionsSC = (PrintOptionsSC)sender;

            // The | operator evaluates both sides, so either blank box blocks the report unless
            // the entire range is checked.
            if (usrReporTurnOverBrokerage.chkEntAcc.IsChecked == false && (usrReporTurnOverBrokerage.cboBrokA.Text.Trim() == string.Empty | usrReporTurnOverBrokerage.cboBrokB.Text.Trim() == string.Empty))
            {
                MessageHelper.Show("From/To Brokerage Code cannot be Empty.");
                return;
            }
            // Content is detached before closing, so the options control is released from the
            // window.
            dxWindow.Content = null;
            dxWindow.Close();
            _PrintOptionsSC.PrintOption = _PrintOptionsSC.OutputIndex == 0 ? "Printer" : _PrintOptionsSC.OutputIndex == 1 ? "File" : _PrintOptionsSC.OutputIndex == 2 ? "Window Preview" : _PrintOptionsSC.OutputIndex == 3 ? "Dos Preview" : "";

            if (_PrintOptionsSC.PrintOption != null)
            {
                Function_chkCriteria();
            }
            else
            {
                MessageHelper.Show("Output Type not Selected");
                return;
            }
        }

        /// <summary>
        /// Requests the report. With the entire range unchecked, the filter is "From|To": codes A1
        /// and B9 give "A1|B9". Otherwise the filter is empty. Copies come from the dialog only for
        /// Printer or File (index 0 or 1); every other output uses 1. The print option name goes
        /// last as user state, and the completion handler switches on it.
        /// </summary>
        public void Function_chkCriteria()
        {
            this.IsLoading = true;
            string sqlstr1 = string.Empty;
            if (usrReporTurnOverBrokerage.chkEntAcc.IsChecked == false && !(string.IsNullOrWhiteSpace(usrReporTurnOverBrokerage.cboBrokA.Text.Trim())) && !(string.IsNullOrWhiteSpace(usrReporTurnOverBrokerage.cboBrokA.Text.Trim())))
            {
                sqlstr1 = usrReporTurnOverBrokerage.cboBrokA.Text + "|" + usrReporTurnOverBrokerage.cboBrokB.Text;
            }
            int lnNoOfCopy = _PrintOptionsSC.OutputIndex == 0 || _PrintOptionsSC.OutputIndex == 1 ? Convert.ToInt32(_PrintOptionsSC.NoofCopies) : 1;
            string lcOrderby = usrReporTurnOverBrokerage.rdAlpha.IsChecked == true ? "Alphabetical" : "CodeWise";
            mDos = ServiceFactory.CreateMyReportsClient();
            mDos.GetDosTurnOverBrokerageCompleted += new EventHandler<ReportDataProxy.GetDosTurnOverBrokerageCompletedEventArgs>(mDos_GetDosTurnOverBrokerageCompleted);
            mDos.GetDosTurnOverBrokerageAsync(sqlstr1, _PrintOptionsSC.cFileName, lnNoOfCopy, _PrintOptionsSC.OutputIndex, lcOrderby, "", tcOptionType, _PrintOptionsSC.PrintOption);

        }

        /// <summary>
        /// Handles the report reply according to the output name sent as user state. Window Preview
        /// unzips the XML, builds the report with the range filter and order, and opens it through
        /// ReportModel. Printer, File and Dos Preview hand the zip to PrintFactory with type 1, 2
        /// and 4 respectively. DeCompressor.ErrorHandle stops either path when the reply carries an
        /// error.
        /// </summary>
        void mDos_GetDosTurnOverBrokerageCompleted(object sender, ReportDataProxy.GetDosTurnOverBrokerageCompletedEventArgs e)
        {
            this.IsLoading = false;
            mDos.GetDosTurnOverBrokerageCompleted -= mDos_GetDosTurnOverBrokerageCompleted;
            if (e.UserState.Equals("Window Preview"))
            {
                if (!DeCompressor.ErrorHandle(e.Error, "", null, ""))
                    return;
                string sqlstr1 = string.Empty;
                if (usrReporTurnOverBrokerage.chkEntAcc.IsChecked == false && usrReporTurnOverBrokerage.cboBrokA.Text.Trim() != string.Empty && usrReporTurnOverBrokerage.cboBrokB.Text.Trim() != string.Empty)
                {
                    sqlstr1 = usrReporTurnOverBrokerage.cboBrokA.Text + "|" + usrReporTurnOverBrokerage.cboBrokB.Text;
                }

                DeCompressor.UnZipFile(e.Result, ".xml", false);
                // Company phone, both address lines and the year are set as hidden parameters, so
                // they are not offered in the report's parameter panel.
                FenraTo.Web.Reports.TurnOverBrokerageReport SR = new FenraTo.Web.Reports.TurnOverBrokerageReport();
                SR.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                SR.Parameters["pcTelnoFen"].Visible = false;

                SR.Parameters["pcCompanyAdd"].Value = CurrentCompany.address1;
                SR.Parameters["pcCompanyAdd"].Visible = false;

                SR.Parameters["pcCompanyAdd1"].Value = CurrentCompany.address2;
                SR.Parameters["pcCompanyAdd1"].Visible = false;

                SR.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                SR.Parameters["lcFinancialYear"].Visible = false;

                SR.Parameters["lcFilterString"].Visible = false;
                SR.Parameters["lcFilterString"].Value = sqlstr1;
                SR.Parameters["pcOrderBy"].Value = usrReporTurnOverBrokerage.rdAlpha.IsChecked == true ? "Alphabetical" : "CodeWise";
                // The report reads its data from the unzipped file named after the zip; for
                // example, "abc.zip" becomes "abc".
                SR.Parameters["IMXMLFile"].Value = e.Result.ZipName.Replace(".zip", "");

                ReportModel Model = new ReportModel(SR, this, null, true);
            }
            else
            {
                if (e.UserState.Equals("Dos Preview") | e.UserState.Equals("File") | e.UserState.Equals("Printer"))
                {
                    int lnPrintType;
                    if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                    {
                        lnPrintType = e.UserState.Equals("File") ? 2 : e.UserState.Equals("Printer") ? 1 : 4;

                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, lnPrintType, null, true);
                    }
                }
            }
        }

        /// <summary>
        /// Renders a preview model into a new tab titled with the report name.
        /// </summary>
        private void PrintReport(ReportPreviewModel model)
        {
            DocumentPreview docViewer = new DocumentPreview();
            docViewer.Model = model;
            model.CreateDocument();
            this.AddTabItem(docViewer, string.Format("TurnOver Device Brokerage Master Report"));
        }

        /// <summary>
        /// Configures the search box's fifteen columns. Headers, widths, visibility and no-summary
        /// flags are the same for every caller. "Browse" differs from other callers in the type
        /// codes and in the default column's field: NBROKDEFAULT for Browse, BROKDEFAULT otherwise,
        /// with start and end typed "N2" outside Browse. The lists are positional, so all six calls
        /// must keep the same order and length.
        /// </summary>
        private void GenerateBrowseWindow(string lcBrExcel)
        {
            this.mSearchBox.SetTitle("Browse TurnOver Device Brokerage Master");
            mSearchBox.SetFieldHeader(  "Code",
                                        "Description",
                                        "Device",
                                        "Default",
                                        "M.Brokerage",
                                        "Start",
                                        "End",
                                        "Jobbing Brokerage",
                                        "Rs. / %",
                                        "Delivery Brokerage",
                                        "Rs. / %",
                                        "Jobbing-Futures Sharing",
                                        "Rs. / %",
                                        "Delivery-Options Sharinge",
                                        "Rs. / %");
            mSearchBox.SetColumnWidth(
                                        "80",
                                        "170",
                                        "60",
                                        "60",
                                        "120",
                                        "120",
                                        "120",
                                        "140",
                                        "70",
                                        "140",
                                        "70",
                                        "140",
                                        "70",
                                        "140",
                                        "70");

            if (lcBrExcel == "Browse")
            {
                mSearchBox.SetDataType(
                                            "C",
                                            "C",
                                            "C",
                                            "K",
                                            "N",
                                            "N",
                                            "N",
                                            "N4",
                                            "C",
                                            "N4",
                                            "C",
                                            "N4",
                                            "C",
                                            "N4",
                                            "C");

                mSearchBox.SetFieldName(
                                            "BROKCODE",
                                            "BROKNAME",
                                            "CDEVICE",
                                            "NBROKDEFAULT",
                                            "MINBROK",
                                            "STARTS",
                                            "ENDRS",
                                            "BROKRATE",
                                            "BROKRS",
                                            "DBROKRATE",
                                            "DBROKRS",
                                            "JOBBINGSHAREPER",
                                            "JOBRSORPER",
                                            "DELIVERYSHAREPER",
                                            "DELRSORPER");
            }
            else
            {
                mSearchBox.SetDataType(
                                            "C",
                                            "C",
                                            "C",
                                            "C",
                                            "N",
                                            "N2",
                                            "N2",
                                            "N4",
                                            "C",
                                            "N4",
                                            "C",
                                            "N4",
                                            "C",
                                            "N4",
                                            "C");

                mSearchBox.SetFieldName(
                                            "BROKCODE",
                                            "BROKNAME",
                                            "CDEVICE",
                                            "BROKDEFAULT",
                                            "MINBROK",
                                            "STARTS",
                                            "ENDRS",
                                            "BROKRATE",
                                            "BROKRS",
                                            "DBROKRATE",
                                            "DBROKRS",
                                            "JOBBINGSHAREPER",
                                            "JOBRSORPER",
                                            "DELIVERYSHAREPER",
                                            "DELRSORPER");
            }

            mSearchBox.SetColumnVisible(
                                        "Y",
                                        "Y",
                                        "Y",
                                        "Y",
                                        "Y",
                                        "Y",
                                        "Y",
                                        "Y",
                                        "Y",
                                        "Y",
                                        "Y",
                                        "Y",
                                        "Y",
                                        "Y",
                                        "Y");

            mSearchBox.SetColumnSummary(
                                        "N",
                                        "N",
                                        "N",
                                        "N",
                                        "N",
                                        "N",
                                        "N",
                                        "N",
                                        "N",
                                        "N",
                                        "N",
                                        "N",
                                        "N",
                                        "N",
                                        "N");
        }

        private void btnExcel_Click(object sender, BasicButtonArgs e)
        {
            GenerateExcelFile();
        }

        /// <summary>
        /// Opens a fresh search box with the export column settings and requests the rows with user
        /// state "Excel". The export itself runs in mClient_GetTurnOverBrokerageBrowseCompleted.
        /// Errors are written to the error log, not shown.
        /// </summary>
        public void GenerateExcelFile()
        {
            try
            {
                mSearchBox = new SearchBox();
                if (mSearchBox.GridControl.ItemsSource == null)
                {
                    GenerateBrowseWindow("Excel");
                    mSearchBox.Open(true);
                    BrowseRecords("Excel");
                }

            }
            catch (Exception loExp)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loExp.Message, loExp.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Requests browse rows. tcCalledFor is passed both as an argument and as the user state,
        /// which picks the Browse or Excel branch on return. Errors are logged.
        /// </summary>
        public void BrowseRecords(string tcCalledFor)
        {
            try
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetTurnOverBrokerageBrowseCompleted += mClient_GetTurnOverBrokerageBrowseCompleted;
                mClient.GetTurnOverBrokerageBrowseAsync("", "", tcOptionType, tcCalledFor, "", tcCalledFor);
            }
            catch (Exception e)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Fills the search box grid with the returned rows. Browse locks the third column and adds
        /// the grid as a tab only if no tab with that title is open. Excel exports the rows, and
        /// any non-empty text the exporter returns is shown.
        /// </summary>
        void mClient_GetTurnOverBrokerageBrowseCompleted(object sender, GetTurnOverBrokerageBrowseCompletedEventArgs e)
        {
            mClient.GetTurnOverBrokerageBrowseCompleted -= mClient_GetTurnOverBrokerageBrowseCompleted;
            List<ListContainer> loContainer = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out loContainer, true, "", ""))
            {
                List<GetTurnOverBrokerageBrowse> loTurnOverBrok = DeCompressor.Execute<List<GetTurnOverBrokerageBrowse>>(loContainer[0].ListItem, "");
                IsLoading = false;
                mSearchBox.GridControl.ShowLoadingPanel = false;

                mSearchBox.GridControl.ItemsSource = loTurnOverBrok;

                if (e.UserState.Equals("Browse"))
                {
                    mSearchBox.GridControl.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    mSearchBox.GridView.ReportCode = "742";
                    if (!this.ContainsTab(string.Format("{0}-Browse Window", this.TitleHint)))
                        this.AddTabItem(mSearchBox.GridControl, string.Format("{0}-Browse Window", this.TitleHint));

                }
                else if (e.UserState.Equals("Excel"))
                {
                    // An empty filter string makes the export cover every row. The title ends with
                    // the current financial year.
                    mSearchBox.GridControl.FilterString = string.Empty;
                    string lcTitle = "TurnOver Device Brokerage Accounts Master Details For F.Y." + (CurrentCompany.FinancialYear);
                    string lcFilterKey = "BROKNAME|BROKDEFAULT|";
                    string lcFilterKeyColor = "Cyan|Yellow|";

                    // BROKNAME and BROKDEFAULT are paired in order with Cyan and Yellow, and the
                    // Excel version comes from AppResources.
                    var lcResult = ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "TurnOverBrokerage", "TurnOverBrokerage", lcTitle, CurrentCompany.Telnofen, lcFilterKey, lcFilterKeyColor, AppResources.XLVersion, 0, null);
                    if (!string.IsNullOrWhiteSpace(lcResult))
                        MessageHelper.Show(lcResult, "Excel");

                    MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() =>
                    {
                        ctxtBrokCode.Focus();
                    }));
                }
            }
        }

        /// <summary>
        /// When the lookup's grid exists, its third column is shown and the popup is widened to
        /// 420.
        /// </summary>
        private void lkpBrokCode_PopupOpened(object sender, RoutedEventArgs e)
        {
            GridControl lkpBrokCodeGrid = (sender as MyLookUp).GetGridControl();
            if (lkpBrokCodeGrid != null)
            {
                lkpBrokCodeGrid.Columns[2].Visible = true;
                lkpBrokCode.PopupWidth = 420;
            }
        }

        /// <summary>
        /// Runs when a code is picked from the lookup. It copies the header fields from the chosen
        /// row, then requests that code and device with lnPopUpClosed set to 2, so the reply also
        /// loads the slab grid. The pager position comes from the row's NROWNUMBER. A closed popup
        /// with no selection does nothing, and errors are shown as a message.
        /// </summary>
        void lkpTurnOvrBrokCode_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                if (lkpBrokCode.SelectedItem == null) return;
                lnPopUpClosed = 2;
                string txtAccounts = (lkpBrokCode.SelectedItem as Model.GetTurnOverBrokerage).BROKCODE;
                string txtDevice = (lkpBrokCode.SelectedItem as Model.GetTurnOverBrokerage).CDEVICE;
                ctxtBrokCode.Text = (lkpBrokCode.SelectedItem as Model.GetTurnOverBrokerage).BROKCODE;
                cbDevice.Text = (lkpBrokCode.SelectedItem as Model.GetTurnOverBrokerage).CDEVICE;
                ctxtBrokDescription.Text = (lkpBrokCode.SelectedItem as Model.GetTurnOverBrokerage).BROKNAME;
                chkSetDefault.IsChecked = ((lkpBrokCode.SelectedItem as Model.GetTurnOverBrokerage).BROKDEFAULT == "Y" ? true : false);
                ntxtSubscriptionCharges.Text = (Convert.ToDouble((lkpBrokCode.SelectedItem as Model.GetTurnOverBrokerage).MONTHLYCHARGES)).ToString();
                ntxtFreeIntraDayTurnOver.Text = (Convert.ToDouble((lkpBrokCode.SelectedItem as Model.GetTurnOverBrokerage).FREEINTRADAYVOLUME)).ToString();
                ntxtCrossBrokApply.Text = (Convert.ToDouble((lkpBrokCode.SelectedItem as Model.GetTurnOverBrokerage).CROSSBROKAPPLY)).ToString();
                ntxtFreeDeliveryTurnOver.Text = (Convert.ToDouble((lkpBrokCode.SelectedItem as Model.GetTurnOverBrokerage).FREEDELIVERYVOLUME)).ToString();
                ntxtMinBrokerage.Text = (Convert.ToDouble((lkpBrokCode.SelectedItem as Model.GetTurnOverBrokerage).MINBROK)).ToString();

                FillRecords("Search", true, txtAccounts, txtDevice);
                lkpBrokCode.Visibility = System.Windows.Visibility.Collapsed;
                ctxtBrokCode.Visibility = System.Windows.Visibility.Visible;

                var index = lkpBrokCode.SelectedIndex;
                ln_RecNo = index;
                CurrentRecordNumber = (lkpBrokCode.SelectedItem as Model.GetTurnOverBrokerage).NROWNUMBER;
                myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                myPager._CurrRec = (CurrentRecordNumber.Value);
                ComboBoxEdit cboTurnOverIndex = new ComboBoxEdit();

                MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() =>
                {
                    ctxtBrokCode.Focus();
                }));
            }
            catch (Exception exp)
            {
                MessageHelper.Show(exp.Message);
            }
        }

        /// <summary>
        /// Handles keys in the slab grid while adding or editing, with no validation error pending.
        /// Tab on the last column of the last row appends a slab, unless that row already ends at
        /// MAXLIMITRS. Tab on an earlier row commits the end value. It then either drops every row
        /// below (the end equals MAXLIMITRS) or sets the next row's start to end + 0.01, rejecting
        /// an end below the start.
        /// </summary>
        private void GrConTOBrok_PreviewKeyDown(object sender, AppControls.PreviewKeyPressedArgs e)
        {

            var view = sender as TableView;
            var grid = view.Grid;
            // Read before any commit, so the old end can be put back if the new one is rejected.
            double endrate = (double)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "ENDRS");

            if (ShouldCreateNewRow(grid, view, e.KeyEventArgs) && view.ValidationError == null && (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated"))
            {
                double startrate = (double)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "STARTS");
                double endratex = (double)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "ENDRS");
                if (endratex != MAXLIMITRS)
                {
                    CreateRow();
                    view.MoveLastRow();
                    // Focus goes to the first column of the new last row.
                    grid.CurrentColumn = grid.Columns[0];
                }
            }
            else if (ShouldChangeNextRowStarts(grid, view, e.KeyEventArgs) && view.ValidationError == null && (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated"))
            {
                GrConTOBrok.View.CommitEditing();
                double startrate = (double)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "STARTS");
                double endratex = 0;
                if (e.KeyEventArgs.Key == Key.Return || e.KeyEventArgs.Key == Key.Tab)
                {
                    endratex = (double)(double.Parse(GrConTOBrok.GetFocusedRowCellValue("ENDRS").ToString()));
                    if (endratex == MAXLIMITRS)
                    {
                        GrConTOBrok.View.CommitEditing();
                        grVwTOBrok.MoveNextRow();
                        // Moving down first makes the focused handle the first row to drop. For
                        // example, with four rows and the end of row 1 set to MAXLIMITRS, handles
                        // 2 and 3 are collected and removed, leaving two rows.
                        ObservableCollection<GetTurnOverBrokerageDetails> _oc = new ObservableCollection<GetTurnOverBrokerageDetails>();
                        int count = GrConTOBrok.VisibleRowCount - 1;
                        for (int i = grVwTOBrok.FocusedRowHandle; i <= count; i++)
                        {
                            _oc.Add(GrConTOBrok.GetRow(i) as GetTurnOverBrokerageDetails);
                        }

                        foreach (GetTurnOverBrokerageDetails g in _oc)
                        {
                            bool e1 = loBrowse22.Remove(g);
                        }

                        // RefreshData, then MoveFirstRow, redraws the shortened list from the top.
                        GrConTOBrok.RefreshData();
                        grVwTOBrok.MoveFirstRow();
                    }
                    else
                    {
                        // For example, a start of 5000.01 with an end of 4000 is refused, and the
                        // cell reverts to the value read before editing.
                        if (endratex < startrate)
                        {
                            MessageHelper.Show("End Slab Rate cannot be Zero & and Should be Greater than Start Slab Rate", "Error", grVwTOBrok);
                            GrConTOBrok.SetCellValue(grVwTOBrok.FocusedRowHandle, "ENDRS", endrate);
                            return;
                        }
                        else
                        {
                            GrConTOBrok.View.CommitEditing();
                            grVwTOBrok.MoveNextRow();
                            // Keeps the slabs contiguous: an end of 10000 makes the next row start
                            // at 10000.01. Focus then returns to the edited row and moves on one
                            // cell.
                            GrConTOBrok.SetCellValue(grVwTOBrok.FocusedRowHandle, "STARTS", endratex + 0.01);
                            grVwTOBrok.MovePrevRow();
                            grVwTOBrok.MoveNextCell();
                            return;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// True for Tab on any visible column when the focused row is not the last one.
        /// </summary>
        bool ShouldChangeNextRowStarts(GridControl grid, TableView view, KeyEventArgs e)
        {
            return view.FocusedRowHandle != grid.VisibleRowCount - 1
                && grid.CurrentColumn.Visible
                && e.Key == Key.Tab;
        }

        /// <summary>
        /// True only for Tab on the last visible column of the last row, and false when no column
        /// is current.
        /// </summary>
        bool ShouldCreateNewRow(GridControl grid, TableView view, KeyEventArgs e)
        {
            if (grid.CurrentColumn == null)
            {
                return false;
            }
            return view.FocusedRowHandle == grid.VisibleRowCount - 1
                && grid.CurrentColumn.Visible
                && grid.CurrentColumn.VisibleIndex == view.VisibleColumns.Count - 1
                && e.Key == Key.Tab;
        }

        /// <summary>
        /// Appends a slab after the focused row while adding or editing. The focused row needs a
        /// non-zero end that is not below its start and not above MAXLIMITRS, plus non-zero
        /// BROKRATE and DBROKRATE. The first failing check shows its message and refocuses the
        /// grid. The new row copies the seed defaults, and its start becomes the previous end +
        /// 0.01, so 25000 gives 25000.01.
        /// </summary>
        void CreateRow()
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                double startrate = (double)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "STARTS");
                double endratex = (double)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "ENDRS");
                double brokdelrate = (double)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "BROKRATE");
                string brokdelrs = (string)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "BROKRS");
                double brokfuturate = (double)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "DBROKRATE");
                string brokfuturs = (string)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "DBROKRS");
                if (endratex == 0)
                {
                    ErrorWindow.Result Msg = MessageHelper.Show("End Slab Rate Cannot be Zero", "End Slab Rate Problem", MsgBoxBtnType.Ok);
                    MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() =>
                    {
                        GrConTOBrok.Focus();
                    }));
                    return;
                }
                else if (endratex < startrate)
                {
                    ErrorWindow.Result Msg = MessageHelper.Show("End Slab Rate Cannot be Less than Start Slab Rate", "End Slab Rate Problem", MsgBoxBtnType.Ok);
                    MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() =>
                    {
                        GrConTOBrok.Focus();
                    }));
                    return;
                }
                else if (endratex > MAXLIMITRS)
                {
                    ErrorWindow.Result Msg = MessageHelper.Show("End Slab Rate Cannot be Greater than 9999999999999.99", "End Slab Rate Problem", MsgBoxBtnType.Ok);
                    MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() =>
                    {
                        GrConTOBrok.Focus();
                    }));
                    return;
                }
                else if (brokdelrate == 0)
                {
                    ErrorWindow.Result Msg = MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero", "Brokerage Slab Rate Problem", MsgBoxBtnType.Ok);
                    MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() =>
                    {
                        GrConTOBrok.Focus();
                    }));
                    return;
                }
                else if (brokfuturate == 0)
                {
                    ErrorWindow.Result Msg = MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero", "Brokerage Slab Rate Problem", MsgBoxBtnType.Ok);
                    MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() =>
                    {
                        GrConTOBrok.Focus();
                    }));
                    return;
                }
                else
                {
                    llNewRow = true;
                    loBrowse22.Add(new GetTurnOverBrokerageDetails { STARTS = 0.01, ENDRS = 0, BROKRATE = 0, BROKRS = "Rs.", DBROKRATE = 0, DBROKRS = "Rs.", JOBBINGSHAREPER = 0, JOBRSORPER = "Rs.", DELIVERYSHAREPER = 0, DELRSORPER = "Rs." });

                    // Rebinding lets the grid show the appended row before focus moves to it.
                    GrConTOBrok.ItemsSource = loBrowse22;
                    GrConTOBrok.View.CommitEditing();

                    // After rebinding, the last row is the new one, so its seed start of 0.01 is
                    // overwritten and the end column becomes current.
                    grVwTOBrok.MoveLastRow();
                    GrConTOBrok.SetCellValue(grVwTOBrok.FocusedRowHandle, "STARTS", endratex + 0.01);
                    GrConTOBrok.CurrentColumn = GrConTOBrok.Columns["ENDRS"];
                }
            }
        }

        private void GridColumn_Validate(object sender, GridCellValidationEventArgs e)
        {
        }

        private void GridColumn_Validate1(object sender, GridCellValidationEventArgs e)
        {
        }

        /// <summary>
        /// Commits as soon as the end editor closes, so code that reads ENDRS afterwards sees the
        /// typed value.
        /// </summary>
        private void grVwTO_HiddenEditor(object sender, EditorEventArgs e)
        {
            if (e.Column.FieldName != "ENDRS")
                return;
            GrConTOBrok.View.CommitEditing();
        }

        /// <summary>
        /// Starts are derived from the previous end, so their editor is refused on data rows. Other
        /// columns and rows with negative handles are left alone.
        /// </summary>
        private void grVwTO_ShowingEditor(object sender, DevExpress.Xpf.Grid.ShowingEditorEventArgs e)
        {
            if (e.RowHandle < 0)
                return;
            if (e.Column.FieldName == "STARTS")
            {
                e.Cancel = true;
            }
        }

        /// <summary>
        /// Removes the focused slab while adding or editing. The first row, handle 0, cannot be
        /// removed.
        /// </summary>
        private void deleteRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                if (grVwTOBrok.FocusedRowHandle == 0)
                {
                    MessageHelper.Show("First Slab Details Cannot be Deleted");
                    return;
                }
                grVwTOBrok.DeleteRow(grVwTOBrok.FocusedRowHandle);
            }
        }

        /// <summary>
        /// Runs the same checks and new-row steps as CreateRow from the row context menu. Any
        /// failing check shows its message and appends nothing.
        /// </summary>
        private void addRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                double startrate = (double)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "STARTS");
                double endratex = (double)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "ENDRS");
                double brokdelrate = (double)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "BROKRATE");
                string brokdelrs = (string)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "BROKRS");
                double brokfuturate = (double)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "DBROKRATE");
                string brokfuturs = (string)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "DBROKRS");

                if (endratex == 0)
                {
                    MessageHelper.Show("End Slab Rate Cannot be Zero");
                    GrConTOBrok.CurrentColumn = GrConTOBrok.Columns["Endrs"];
                    return;
                }
                else if (endratex < startrate)
                {
                    MessageHelper.Show("End Slab Rate Cannot be Less than Start Slab Rate");
                    GrConTOBrok.CurrentColumn = GrConTOBrok.Columns["Endrs"];
                    return;
                }
                else if (endratex > MAXLIMITRS)
                {
                    MessageHelper.Show("End Slab Rate Cannot be Greater than 9999999999999.99");
                    GrConTOBrok.CurrentColumn = GrConTOBrok.Columns["Endrs"];
                    return;
                }
                else if (brokdelrate == 0)
                {
                    MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero");
                    GrConTOBrok.CurrentColumn = GrConTOBrok.Columns["Endrs"];
                    return;
                }
                else if (brokfuturate == 0)
                {
                    MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero");
                    GrConTOBrok.CurrentColumn = GrConTOBrok.Columns["Endrs"];
                    return;
                }
                else
                {
                    loBrowse22.Add(new GetTurnOverBrokerageDetails { STARTS = 0.01, ENDRS = 0, BROKRATE = 0, BROKRS = "Rs.", DBROKRATE = 0, DBROKRS = "Rs.", JOBBINGSHAREPER = 0, JOBRSORPER = "Rs.", DELIVERYSHAREPER = 0, DELRSORPER = "Rs." });
                    GrConTOBrok.ItemsSource = loBrowse22;
                    GrConTOBrok.View.CommitEditing();
                    grVwTOBrok.MoveLastRow();
                    GrConTOBrok.SetCellValue(grVwTOBrok.FocusedRowHandle, "STARTS", endratex + 0.01);
                    GrConTOBrok.CurrentColumn = GrConTOBrok.Columns["ENDRS"];
                }
            }
        }

        private void grVwTOBrok_FocusedColumnChanged(object sender, FocusedColumnChangedEventArgs e)
        {
        }

        /// <summary>
        /// During add or edit, a change in the column named "Opposrs" checks the focused row as
        /// CreateRow does, here using DSQUARE as the second rate. A slab is then appended unless
        /// the row already ends at MAXLIMITRS.
        /// </summary>
        private void grVwTO_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            string fieldName = e.Column.FieldName;
            if (fieldName == "Opposrs")
            {
                if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
                {
                    double startrate = (double)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "STARTS");
                    double endrate = (double)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "ENDRS");
                    double brokrate = (double)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "BROKRATE");
                    string brokrs = (string)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "BROKRS");
                    double brokfuturate = (double)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "DSQUARE");
                    string brokfuturs = (string)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "DSQRS");

                    if (endrate == 0)
                    {
                        MessageHelper.Show("End Slab Rate Cannot be Zero");
                        GrConTOBrok.CurrentColumn = GrConTOBrok.Columns["Endrs"];
                        return;
                    }
                    else if (endrate < startrate)
                    {
                        MessageHelper.Show("End Slab Rate Cannot be Less than Start Slab Rate");
                        GrConTOBrok.CurrentColumn = GrConTOBrok.Columns["Endrs"];
                        return;
                    }
                    else if (endrate > MAXLIMITRS)
                    {
                        MessageHelper.Show("End Slab Rate Cannot be Greater than 9999999999999.99");
                        GrConTOBrok.CurrentColumn = GrConTOBrok.Columns["Endrs"];
                        return;
                    }
                    else if (brokrate == 0)
                    {
                        MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero");
                        GrConTOBrok.CurrentColumn = GrConTOBrok.Columns["Brokrate"];
                        return;
                    }
                    else if (brokfuturate == 0)
                    {
                        MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero");
                        GrConTOBrok.CurrentColumn = GrConTOBrok.Columns["Brokrate"];
                        return;
                    }
                    else if (endrate != MAXLIMITRS)
                    {
                        loBrowse22.Add(new GetTurnOverBrokerageDetails { STARTS = 0.01, ENDRS = 0, BROKRATE = 0, BROKRS = "Rs.", DBROKRATE = 0, DBROKRS = "Rs.", JOBBINGSHAREPER = 0, JOBRSORPER = "Rs.", DELIVERYSHAREPER = 0, DELRSORPER = "Rs." });
                        GrConTOBrok.ItemsSource = loBrowse22;
                        GrConTOBrok.View.CommitEditing();

                        grVwTOBrok.MoveLastRow();
                        GrConTOBrok.SetCellValue(grVwTOBrok.FocusedRowHandle, "STARTS", endrate + 0.01);
                        GrConTOBrok.CurrentColumn = GrConTOBrok.Columns["ENDRS"];
                    }
                }
            }
        }

        /// <summary>
        /// Requests scheme data from the view service. cCalledFor travels as the user state and
        /// selects how mClient_GetTurnoverBrokerageViewCompleted applies the reply. The form is
        /// made read-only first, and errors are shown as a message.
        /// </summary>
        public void FillRecords(string cCalledFor, bool SearchRecord, string lcOowncode, string lcDevice)
        {
            try
            {
                string Search_value = string.Empty;
                bool ShowLoadingPanel = false;
                EnableDisableControls(true);
                // For Browse or Excel, an already loaded list of more than one header is shown
                // without a new request.
                if (cCalledFor == "Browse" || cCalledFor == "Excel")
                {
                    if (loTurnOverBrok.Count > 1)
                    {
                        IsLoading = false;
                        mSearchBox.GridControl.ShowLoadingPanel = false;
                        mSearchBox.GridControl.ItemsSource = loTurnOverBrok;
                        return;
                    }
                    else
                        mSearchBox.GridControl.ShowLoadingPanel = true;
                        ShowLoadingPanel = true;
                }
                else if (cCalledFor == "Search" || cCalledFor == "Browse" || cCalledFor == "Excel")
                {
                    ShowLoadingPanel = true;
                }

                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetTurnoverBrokerageViewCompleted += mClient_GetTurnoverBrokerageViewCompleted;
                // SearchRecord asks for the named code and device with record number 0; otherwise
                // the record number is null. FetchingRecord passes a pager position instead.
                if (SearchRecord)
                {
                    mClient.GetTurnoverBrokerageViewAsync(0, ShowLoadingPanel, SearchRecord, lcOowncode, lcDevice, tcOptionType, cCalledFor);
                }
                else
                {
                    mClient.GetTurnoverBrokerageViewAsync(null, ShowLoadingPanel, SearchRecord, lcOowncode, lcDevice, tcOptionType, cCalledFor);
                }

            }
            catch (Exception exp)
            {
                MessageHelper.Show("01~Error Description : " + exp.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Applies a view reply. It detaches from the client that raised the event, takes the roles
        /// and the rate ceiling, and stores the header list. Browse and Excel fill the search grid.
        /// Search fills the lookup and, after a pick, the slab grid. Any other state binds the
        /// first header with its slabs, or reports that nothing was found. The loading state is
        /// cleared after every reply.
        /// </summary>
        void mClient_GetTurnoverBrokerageViewCompleted(object sender, GetTurnoverBrokerageViewCompletedEventArgs e)
        {
            ((MasterServiceClient)sender).GetTurnoverBrokerageViewCompleted -= mClient_GetTurnoverBrokerageViewCompleted;
            List<ListContainer> loContainer = null;

            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out loContainer, true, "", ""))
            {
                // Crud buttons are enabled according to the returned roles on every successful
                // reply.
                RolesDet = e.RoleButton;
                Helper.RoleButton(crud, RolesDet);
                var loOwnBrokMax = DeCompressor.Execute<List<GetTurnOverMaxBrokAllowed>>(loContainer[2].ListItem, "");
                loTurnOverBrok = DeCompressor.Execute<List<GetTurnOverBrokerage>>(loContainer[0].ListItem, "");
                if (!e.UserState.Equals("Search"))
                {
                    // An empty list leaves the previous record count in place. Only "Normal"
                    // replies reset the pager.
                    if (loTurnOverBrok.Count > 0)
                        this.ln_MaxRecNo = e.vCount;
                    if (e.UserState.Equals("Normal"))
                        myPager.InitializePager(this.ln_MaxRecNo);
                }

                // The first row of the third container holds the rate ceiling that
                // ValidateControls uses.
                lnMaxBrokAllowed = Convert.ToDouble(loOwnBrokMax[0].MAXBROKALLOWED);
                if (e.UserState.Equals("Browse"))
                {
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    mSearchBox.GridControl.ItemsSource = loTurnOverBrok;
                }
                else if (e.UserState.Equals("Excel"))
                {
                    mSearchBox.GridControl.ItemsSource = loTurnOverBrok;
                }
                else if (e.UserState.Equals("Search"))
                {
                    // The lookup gets its own deserialized copy of the header list.
                    lkpBrokCode.ItemsSource = DeCompressor.Execute<List<GetTurnOverBrokerage>>(loContainer[0].ListItem, "");
                    lkpBrokCode.PopupWidth = 420;
                    lkpBrokCode.PopupHeight = 440;

                    // Only a lookup pick sets 2. After btnFind_Click the value is 1, and only the
                    // lookup is focused.
                    if (lnPopUpClosed == 2)
                    {
                            loBrowse22 = new ObservableCollection<GetTurnOverBrokerageDetails>(DeCompressor.Execute<List<GetTurnOverBrokerageDetails>>(loContainer[1].ListItem, ""));
                            GrConTOBrok.ItemsSource = loBrowse22;
                            ctxtBrokCode.Visibility = System.Windows.Visibility.Visible;
                            MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() =>
                            {
                                ctxtBrokCode.Focus();
                            }));
                    }
                    else
                    {
                        lkpBrokCode.Focus();
                    }
                }
                else
                {
                    // Binding the first header fills the header fields through the layout's data
                    // context. The default check box is set by hand from BROKDEFAULT.
                    if (loTurnOverBrok.Count > 0)
                    {
                        IsLoading = false;
                        LayoutRoot.DataContext = loTurnOverBrok[0];
                        // The code box and the three option combos are marked required through
                        // MyControlManager.
                        MyControlManager.SetIsRequired(this.ctxtBrokCode, true);
                        MyControlManager.SetIsRequired(this.cbSubscriptionInterval, true);
                        MyControlManager.SetIsRequired(this.cbTurnOverInterval, true);
                        MyControlManager.SetIsRequired(this.cbTurnOverCalculation, true);

                        if (loTurnOverBrok[0].BROKDEFAULT == "Y")
                        {
                            chkSetDefault.IsChecked = true;
                        }
                        else
                        {
                            chkSetDefault.IsChecked = false;
                        }

                        var loBrokDetail = DeCompressor.Execute<List<GetTurnOverBrokerageDetails>>(loContainer[1].ListItem, "");

                        ObservableCollection<GetTurnOverBrokerageDetails> _oc = new ObservableCollection<GetTurnOverBrokerageDetails>(loBrokDetail);
                        loBrowse22 = _oc;

                        GrConTOBrok.ItemsSource = loBrowse22;

                        MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() =>
                        {
                            ctxtBrokCode.Focus();
                        }));
                    }
                    else
                    {
                        MessageHelper.Show("No Detail Found.", "No Data", MsgBoxBtnType.Ok);
                    }
                }
            }
            // Cleared even when the reply carried an error or nothing matched.
            IsLoading = false;
            mSearchBox.GridControl.ShowLoadingPanel = false;
        }

        /// <summary>
        /// Loads the record at a pager position. It passes "Fetching" as both the option type and
        /// the user state, so the reply takes the binding branch of the shared handler and does not
        /// reset the pager.
        /// </summary>
        public void FetchingRecord(int? nRecordNo)
        {
            try
            {
                EnableDisableControls(true);
                base.IsLoading = true;

                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetTurnoverBrokerageViewCompleted += mClient_GetTurnoverBrokerageViewCompleted;
                mClient.GetTurnoverBrokerageViewAsync(nRecordNo, false, false, "", "", "Fetching", "Fetching");
            }
            catch (Exception exp)
            {
                MessageHelper.Show("01~Error Description : " + exp.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// true makes every header field read-only and locks grid columns 0 to 9. false unlocks
        /// columns 1 to 9 while column 0 stays locked. Always returns null.
        /// </summary>
        public object EnableDisableControls(bool tcEnable)
        {
            ctxtBrokCode.IsReadOnly = tcEnable;
            ctxtBrokDescription.IsReadOnly = tcEnable;
            cbDevice.IsReadOnly = tcEnable;
            chkSetDefault.IsReadOnly = tcEnable;
            ntxtSubscriptionCharges.IsReadOnly = tcEnable;
            cbSubscriptionInterval.IsReadOnly = tcEnable;
            ntxtFreeIntraDayTurnOver.IsReadOnly = tcEnable;
            ntxtCrossBrokApply.IsReadOnly = tcEnable;
            ntxtFreeDeliveryTurnOver.IsReadOnly = tcEnable;
            cbTurnOverCalculation.IsReadOnly = tcEnable;
            cbTurnOverInterval.IsReadOnly = tcEnable;
            cbTurnOverInterval.IsReadOnly = tcEnable;
            cbBothSide.IsReadOnly = tcEnable;
            ntxtMinBrokerage.IsReadOnly = tcEnable;
            if (tcEnable == true)
            {
                GrConTOBrok.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConTOBrok.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConTOBrok.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConTOBrok.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConTOBrok.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConTOBrok.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConTOBrok.Columns[6].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConTOBrok.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConTOBrok.Columns[8].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConTOBrok.Columns[9].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            }
            else
            {
                GrConTOBrok.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConTOBrok.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConTOBrok.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConTOBrok.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConTOBrok.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConTOBrok.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConTOBrok.Columns[6].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConTOBrok.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConTOBrok.Columns[8].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConTOBrok.Columns[9].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }
            return null;
        }

        /// <summary>
        /// Crud validation. It checks, in order: code, description, a non-negative minimum
        /// brokerage, and at least one slab row. It then runs per-row rate checks and checks the
        /// MAXLIMITRS end. Each failure cancels the crud transaction, shows a message on the
        /// offending control and returns false. On success it rebuilds lcBrokdetail from every
        /// visible row for Assign to send.
        /// </summary>
        public bool ValidateControls()
        {
            if (ctxtBrokCode.Text.Trim() == string.Empty)
            {
                crud.CancelTransaction();
                MessageHelper.Show("Brokerage Code Cannot be Left Empty", "Message", ctxtBrokCode);
                return false;
            }
            else if (ctxtBrokDescription.Text.Trim() == string.Empty)
            {
                crud.CancelTransaction();
                MessageHelper.Show("Brokerage Description Cannot be Left Empty", "Message", ctxtBrokDescription);
                return false;
            }
            else if (Convert.ToDouble(ntxtMinBrokerage.Text.ToString() == "" ? "0" : ntxtMinBrokerage.Text) < 0)
            {
                // Empty text was converted as "0" above, so only a negative entry reaches this
                // point.
                crud.CancelTransaction();
                MessageHelper.Show("Minimum Daily Brokerage cannot be Less than Zero", "Message", ntxtMinBrokerage);
                return false;
            }
            else if (GrConTOBrok.VisibleRowCount == 0)
            {
                crud.CancelTransaction();
                MessageHelper.Show("No Brokerage Slab Details Has been Added", "Message", grVwTOBrok);
                return false;
            }
            else
            {
                // A single row whose second column already equals MAXLIMITRS skips the per-row
                // checks.
                string lastendrate = GrConTOBrok.GetCellValue(0, GrConTOBrok.Columns[1]).ToString().Trim();
                if (GrConTOBrok.VisibleRowCount == 1 & Convert.ToDouble(lastendrate) == MAXLIMITRS)
                {
                    string val1 = GrConTOBrok.GetCellValue(0, GrConTOBrok.Columns[2]).ToString().Trim();
                    string val2 = GrConTOBrok.GetCellValue(0, GrConTOBrok.Columns[3]).ToString().Trim();
                }
                else
                {
                    int ln_Err = 0;
                    bool llcancel = false;
                    double startrate = 0;
                    // After the loop, startrate holds the last row's second column, which must
                    // equal MAXLIMITRS below.
                    for (int i = 0; i <= GrConTOBrok.VisibleRowCount - 1; i++)
                    {
                        startrate = (double)GrConTOBrok.GetCellValue(i, GrConTOBrok.Columns[1]);
                        double brokrates = (double)GrConTOBrok.GetCellValue(i, "BROKRATE");
                        string brokrss = (string)GrConTOBrok.GetCellValue(i, "BROKRS");
                        double brokdbrokrates = (double)GrConTOBrok.GetCellValue(i, "DBROKRATE");
                        string brokdbrokrss = (string)GrConTOBrok.GetCellValue(i, "DBROKRS");
                        double brokjobrates = (double)GrConTOBrok.GetCellValue(i, "JOBBINGSHAREPER");
                        string brokjobrss = (string)GrConTOBrok.GetCellValue(i, "JOBRSORPER");
                        double brokdelsrates = (double)GrConTOBrok.GetCellValue(i, "DELIVERYSHAREPER");
                        string brokdelrss = (string)GrConTOBrok.GetCellValue(i, "DELRSORPER");
                        // With a ceiling of 0, rows are not rate-checked. Otherwise code 1 means a
                        // zero rate and code 2 means a rate above the ceiling, such as 3 against a
                        // ceiling of 2.5. The first bad row stops the scan.
                        if (lnMaxBrokAllowed != 0)
                        {
                            if ((brokrates == 0 && (brokrss == "%" || brokrss == "Rs.")) || (brokdbrokrates == 0 && (brokrss == "%" || brokrss == "Rs.")))
                            {
                                ln_Err = 1;
                                llcancel = true;
                                break;
                            }
                            else if ((brokrates > lnMaxBrokAllowed && (brokrss == "%" || brokrss == "Rs.")) || (brokdbrokrates > lnMaxBrokAllowed && (brokrss == "%" || brokrss == "Rs.")))
                            {
                                ln_Err = 2;
                                llcancel = true;
                                break;
                            }
                        }

                    }

                    if (llcancel == true)
                    {
                        crud.CancelTransaction();
                        if (ln_Err == 1)
                        {
                            MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero", "Message", grVwTOBrok);
                        }
                        else if (ln_Err == 2)
                        {
                            MessageHelper.Show("Maximum Brokerage Allowable Exceeds Limit Specified in Software Behaviour Panel", "Message", grVwTOBrok);
                        }
                        return false;
                    }

                    // The chain must end at MAXLIMITRS, so a last row ending at 500000 is refused.
                    if (startrate != MAXLIMITRS)
                    {
                        crud.CancelTransaction();
                        MessageHelper.Show("End Slab Rate of Rs 9999999999999.99 not Entered", "Message", grVwTOBrok);
                        return false;
                    }
                }
                string lcUpdateStatus = string.Empty;

                lcBrokdetail = string.Empty;

                for (int i = 0; i <= GrConTOBrok.VisibleRowCount - 1; i++)
                {
                    string txtKey = string.Empty;
                    string txtFrom = string.Empty;
                    string txtTo = string.Empty;
                    string txtBrok = string.Empty;
                    string txtOppoBrok = string.Empty;
                    string txtFuture = string.Empty;
                    string txtOppoFuture = string.Empty;
                    string txtSharingFut = string.Empty;
                    string txtOppoSharingFut = string.Empty;
                    string txtSharingOpt = string.Empty;
                    string txtOppoSharingOpt = string.Empty;

                    // Cells are read by column position, so field order in lcBrokdetail follows
                    // the grid's column order.
                    txtKey = (GrConTOBrok.GetCellValue(i, GrConTOBrok.Columns[0])).ToString().Trim();
                    txtFrom = (GrConTOBrok.GetCellValue(i, GrConTOBrok.Columns[1])).ToString().Trim();
                    txtTo = (GrConTOBrok.GetCellValue(i, GrConTOBrok.Columns[2])).ToString().Trim();
                    txtBrok = (GrConTOBrok.GetCellValue(i, GrConTOBrok.Columns[3])).ToString().Trim();
                    txtOppoBrok = (GrConTOBrok.GetCellValue(i, GrConTOBrok.Columns[4])).ToString().Trim();
                    txtFuture = (GrConTOBrok.GetCellValue(i, GrConTOBrok.Columns[5])).ToString().Trim();
                    txtOppoFuture = (GrConTOBrok.GetCellValue(i, GrConTOBrok.Columns[6])).ToString().Trim();
                    txtSharingFut = (GrConTOBrok.GetCellValue(i, GrConTOBrok.Columns[7])).ToString().Trim();
                    txtOppoSharingFut = (GrConTOBrok.GetCellValue(i, GrConTOBrok.Columns[8])).ToString().Trim();
                    txtSharingOpt = (GrConTOBrok.GetCellValue(i, GrConTOBrok.Columns[9])).ToString().Trim();
                    // The eleventh field is read from column 10 only when the state text is
                    // exactly "Update"; otherwise it is empty.
                    if (CurrCRUDState.ToString() == "Update")
                    {
                        txtOppoSharingOpt = (GrConTOBrok.GetCellValue(i, GrConTOBrok.Columns[10])).ToString().Trim();
                    }
                    else
                    {
                        txtOppoSharingOpt = "";
                    }
                    // Each row becomes eleven fields, each followed by '~', and then a '|'. A row
                    // whose last field is empty therefore ends in "~~|".
                    lcBrokdetail = lcBrokdetail + txtKey + '~' + txtFrom + '~' + txtTo + '~' + txtBrok + '~' + txtOppoBrok + '~' + txtFuture + '~' + txtOppoFuture + '~' + txtSharingFut + '~' + txtOppoSharingFut + '~' + txtSharingOpt + '~' + txtOppoSharingOpt + '~' + '|';
                }

                return true;
            }
        }

        /// <summary>
        /// Packs the form into the update parameter. Blank numeric boxes count as 0, combos send
        /// their displayed text, and the default flag becomes "Y" or "N". The slab rows come from
        /// lcBrokdetail, not from the grid.
        /// </summary>
        private Model.TurnOverBrokerageMasterParam Assign()
        {
            string cbrokcode = ctxtBrokCode.Text;
            string cbrokname = ctxtBrokDescription.Text;
            string cdevice = cbDevice.Text;
            string cbrokdefault;
            cbrokdefault = chkSetDefault.IsChecked == true ? "Y" : "N";
            double minbrok = Convert.ToDouble(ntxtMinBrokerage.Text.Trim() == string.Empty ? "0" : ntxtMinBrokerage.Text);
            double minmonthcharge = Convert.ToDouble(ntxtSubscriptionCharges.Text.Trim() == string.Empty ? "0" : ntxtSubscriptionCharges.Text);
            string monthlycharge = cbSubscriptionInterval.Text;
            double nfreeintraday = Convert.ToDouble(ntxtFreeIntraDayTurnOver.Text.Trim() == string.Empty ? "0" : ntxtFreeIntraDayTurnOver.Text);
            double nfreedelivery = Convert.ToDouble(ntxtFreeDeliveryTurnOver.Text.Trim() == string.Empty ? "0" : ntxtFreeDeliveryTurnOver.Text);
            string lcTurnCalculation = cbTurnOverCalculation.Text;
            string lcTurnCalcInterval = cbTurnOverInterval.Text;
            string lcBothSide = cbBothSide.Text;
            double crossbrokrate = Convert.ToDouble(ntxtCrossBrokApply.Text.Trim() == string.Empty ? "0" : ntxtCrossBrokApply.Text);

            Model.TurnOverBrokerageMasterParam loTurnOverBrokParam = new Model.TurnOverBrokerageMasterParam();
            {

                loTurnOverBrokParam.icfirmnumber = lcFirmumber;
                loTurnOverBrokParam.icfinancialyear = lcFinancialYear;
                // The user action is the first letter of the state, so "Inserted", "Updated" and
                // "Deleted" send "I", "U" and "D".
                loTurnOverBrokParam.icuseraction = Convert.ToString(CurrCRUDState).Substring(0, 1);
                loTurnOverBrokParam.icbrokcode = cbrokcode;
                loTurnOverBrokParam.icbrokname = cbrokname;
                loTurnOverBrokParam.icdevice = cdevice;
                loTurnOverBrokParam.icbrokdefault = cbrokdefault;
                loTurnOverBrokParam.inmonthlycharges = minmonthcharge;
                loTurnOverBrokParam.icchargesinterval = monthlycharge;
                loTurnOverBrokParam.infreeintradayvolume = nfreeintraday;
                loTurnOverBrokParam.infreedeliveryvolume = nfreedelivery;

                // The minimum brokerage box travels as the contract brokerage value.
                loTurnOverBrokParam.incontractbrok = minbrok;

                loTurnOverBrokParam.icturnschemetype = lcTurnCalculation;
                loTurnOverBrokParam.icturninterval = lcTurnCalcInterval;
                loTurnOverBrokParam.icbrokdetail = lcBrokdetail;

                loTurnOverBrokParam.icminimumonbothside = lcBothSide;

                loTurnOverBrokParam.incrossbrokapply = crossbrokrate;
            }
            return loTurnOverBrokParam;
        }

        /// <summary>
        /// Space opens the combo's list; the other combos below handle Space the same way.
        /// </summary>
        private void cbSubscriptionInterval_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                (sender as ComboBoxEdit).ShowPopup();
            }
        }

        /// <summary>
        /// A combo marked read-only closes any popup that opens, so read-only mode shows no list.
        /// </summary>
        private void cbSubscriptionInterval_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (cbSubscriptionInterval.IsReadOnly) cbSubscriptionInterval.IsPopupOpen = false;
            else cbSubscriptionInterval.IsPopupOpen = true;
        }

        private void cbTurnOverCalculation_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                (sender as ComboBoxEdit).ShowPopup();
            }
        }

        private void cbTurnOverCalculation_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (cbTurnOverCalculation.IsReadOnly) cbTurnOverCalculation.IsPopupOpen = false;
            else cbTurnOverCalculation.IsPopupOpen = true;
        }

        private void cbTurnOverInterval_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                (sender as ComboBoxEdit).ShowPopup();
            }
        }

        private void cbTurnOverInterval_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (cbTurnOverCalculation.IsReadOnly) cbTurnOverInterval.IsPopupOpen = false;
            else cbTurnOverInterval.IsPopupOpen = true;
        }

        private void cbBothSide_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                (sender as ComboBoxEdit).ShowPopup();
            }
        }

        private void cbBothSide_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (cbBothSide.IsReadOnly) cbBothSide.IsPopupOpen = false;
            else cbBothSide.IsPopupOpen = true;
        }

        /// <summary>
        /// Each pager move loads the record at the new position through FetchingRecord.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue;
            FetchingRecord(ln_RecNo);
        }

        private void cbDevice_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                (sender as ComboBoxEdit).ShowPopup();
            }
        }

        private void cbDevice_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (cbDevice.IsReadOnly) cbDevice.IsPopupOpen = false;
            else cbDevice.IsPopupOpen = true;
        }

        /// <summary>
        /// Row type for the subscription interval combo. The small classes below play the same role
        /// for their combos, each exposing the one property named as its value and display member.
        /// </summary>
        public class GetSubscriptionInterval
        {
            public string CHARGESINTERVAL { get; set; }
        }

        public class GetTurnOverCalculation
        {
            public string TURNSCHEMETYPE { get; set; }
        }

        public class GetTurnOverInterval
        {
            public string TURNINTERVAL { get; set; }
        }

        public class GetMinimumOnBothSide
        {
            public string MINIMUMONBOTHSIDE { get; set; }
        }

        public class GetBrokDevice
        {
            public string DEVICE { get; set; }
        }

        #region <-- IBaseControl Members -->

        public string GetTitle()
        {
            return "Turnover Device Brokerage";
        }

        /// <summary>
        /// The code box is the control that receives default focus.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return ctxtBrokCode;
            }
        }

        #endregion

        #region <--Disposable-->

        /// <summary>
        /// Aborts the current service client, removes the handlers this control subscribed, and
        /// nulls its fields, data context and content.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetTurnOverBrokerageUpdateCompleted -= mClient_GetTurnOverBrokerageUpdateCompleted;
                mClient.GetTurnoverBrokerageViewCompleted -= mClient_GetTurnoverBrokerageViewCompleted;
                mClient.GetTurnOverBrokerageBrowseCompleted -= mClient_GetTurnOverBrokerageBrowseCompleted;
            }

            if (mSearchBox != null)
            {
                mSearchBox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
            }

            if (mClient != null)
            {
                mClient.GetTurnOverBrokerageUpdateCompleted -= mClient_GetTurnOverBrokerageUpdateCompleted;
            }

            if (usrReporTurnOverBrokerage != null)
            {
                usrReporTurnOverBrokerage.OkClickEvent -= new EventHandler(usrReportTurnOverBrokerage_OkClickEvent);
            }

            if (dxWindow != null)
            {
                dxWindow.Closed -= new EventHandler(dxBillPrint_Closed);
            }

            if (mDos != null)
                mDos.GetDosTurnOverBrokerageCompleted -= mDos_GetDosTurnOverBrokerageCompleted;

            addRowItem.ItemClick -= addRowItem_ItemClick;
            deleteRowItem.ItemClick -= deleteRowItem_ItemClick;
            myPager.PagerIndexChanged -= new FenraTo.CustomControl.MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            lkpBrokCode.PopupClosed -= lkpTurnOvrBrokCode_PopupClosed;
            cbSubscriptionInterval.KeyDown -= cbSubscriptionInterval_KeyDown;
            cbSubscriptionInterval.PopupOpened -= cbSubscriptionInterval_PopupOpened;
            cbBothSide.KeyDown -= cbBothSide_KeyDown;
            cbBothSide.PopupOpened -= cbBothSide_PopupOpened;
            cbTurnOverCalculation.KeyDown -= cbTurnOverCalculation_KeyDown;
            cbTurnOverCalculation.PopupOpened -= cbTurnOverCalculation_PopupOpened;
            cbTurnOverInterval.KeyDown -= cbTurnOverInterval_KeyDown;
            cbTurnOverInterval.PopupOpened -= cbTurnOverInterval_PopupOpened;
            grVwTOBrok.HiddenEditor -= grVwTO_HiddenEditor;
            grVwTOBrok.FocusedColumnChanged -= grVwTOBrok_FocusedColumnChanged;
            grVwTOBrok.ShowingEditor -= grVwTO_ShowingEditor;
            grVwTOBrok.CellValueChanged -= grVwTO_CellValueChanged;
            this.Loaded -= UserControl_Loaded;

            dxWindow = null;
            _PrintOptionsSC = null;
            loBrowse22 = null;
            mSearchBox = null;
            usrReporTurnOverBrokerage = null;
            MAXLIMITRS = 0;
            ln_RecNo = CurrentRecordNumber = ln_MaxRecNo = 0;
            lcFirmumber = lcFinancialYear = lcBrokdetail = null;
            lnMaxBrokAllowed = 0;
            lnPopUpClosed = 0;
            lcBrokCode = null;
            llNewRow = false;
            loTurnOverBrok = null;
            loSubscriptionInterval = null;
            loTurnOverCalculation = null;
            loTurnOverInterval = null;
            CurrCRUDState = null;
            mClient = null;
            mDos = null;
            addRowItem = null;
            deleteRowItem = null;
            _CurrCRUDControl = null;
            LayoutRoot = null;
            this.DataContext = null;
            this.Content = null;
        }

        #endregion

        /// <summary>
        /// Fills the shortcut help grid with nine entries, each giving an action, its key
        /// combination and a description.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> loShrtCutKey = new List<tbllds>();
            loShrtCutKey.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "TURNOVERADD" });
            loShrtCutKey.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "TURNEDIT" });
            loShrtCutKey.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "TURNDEL" });
            loShrtCutKey.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            loShrtCutKey.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            loShrtCutKey.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            loShrtCutKey.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            loShrtCutKey.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            loShrtCutKey.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            ShortcutKeyInfo.FillGrid(loShrtCutKey, true);
        }
    }
}
