/*
 * Maintains carry-forward brokerage masters: a header (code, description, default flag, minimum
 * brokerage) bound to LayoutRoot, and a grid of slab rows held in loBrowse22, where each slab runs
 * from a start to an end amount at a rate in "%" or "Rs.". Records come from the master service as
 * a list of containers (index 0 headers, 1 slab details, 2 maximum allowed brokerage) and are
 * unpacked in completion handlers that are attached before each asynchronous call. The crud
 * toolbar delegates drive add, edit, delete, save, search, browse, Excel and print, and
 * CurrCRUDState records the pending action for the grid handlers and for Assign. ValidateControls
 * builds lcBrokdetail, which Assign sends, so it has to run before a save. Printing collects a
 * brokerage code range in a dialog and hands the request to a report service.
 */
using AppControls;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Model;
using TalteTra;
using FenraTo.CustomControl;
using DevExpress.Utils;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Editors.DataPager;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Grid;
using FenraTo.MasterProxy;
using DevExpress.XtraReports.UI;
using FenraTo.ReportDataProxy;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Mvvm.POCO;
using FenraTo.Web.Reports;


namespace FenraTo.Master.BrokerageMaster
{
    public partial class CarryForwardBrokerage : BaseControl, IBaseControl
    {
        #region Variable Declaration and Class Objects

        /// <summary>
        /// Header rows from the latest view reply. Index 0 is bound to the form on Normal and
        /// Fetching loads, and FillRecords reuses the whole list for Browse or Excel when it holds
        /// more than one entry.
        /// </summary>
        public List<GetCarryForwardBrokerage> loCarryForwardBrok;
        BaseDXWindow dxWindow = null;
        PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        /// <summary>
        /// Amount that closes a slab schedule. ValidateControls requires the last slab to end
        /// exactly here, and the grid handlers reject any end above it and add no row after a slab
        /// that reaches it. Dispose sets it to 0.
        /// </summary>
        private double MAXLIMITRS = 99999.00;
        /// <summary>
        /// Upper limit for "%" slab rates, read from container index 2 of a view reply. While it is
        /// 0, ValidateControls skips the rate-limit check.
        /// </summary>
        double lnMaxBrokAllowed = 0.00;
        /// <summary>
        /// Position of the record in view. Set by the pager, by browse selection and by the lookup
        /// popup.
        /// </summary>
        int? ln_RecNo = 1;
        /// <summary>
        /// Row number shown in the pager box after a browse or lookup selection, so that paging
        /// continues from that record.
        /// </summary>
        int? CurrentRecordNumber = 1;
        /// <summary>
        /// Total record count taken from the view reply and used to size the pager on Normal loads.
        /// </summary>
        int ln_MaxRecNo = 0;
        private string lcFirmumber = string.Empty;
        private string lcFinancialYear = "";
        /// <summary>
        /// Slab rows serialised by ValidateControls and read by Assign. It keeps whatever the last
        /// validation produced.
        /// </summary>
        string lcBrokdetail = string.Empty;
        string lcBrokCode = string.Empty;
        /// <summary>
        /// Set by CreateRow so that the next focus move off ENDRS skips the empty-end check once,
        /// because the newly appended row starts with ENDRS 0. grVwCFBrok_FocusedColumnChanged
        /// resets it.
        /// </summary>
        private bool llNewRow = false;


        /// <summary>
        /// Collection bound to the slab grid. Each load and each selection replaces it with a new
        /// ObservableCollection, and the row add and trim code edits this field, so it must stay
        /// the grid's ItemsSource.
        /// </summary>
        ObservableCollection<GetCarryForwardBrokerageDetails> loBrowse22 = new ObservableCollection<GetCarryForwardBrokerageDetails>();
        /// <summary>
        /// Holds "Inserted", "Updated" or "Deleted", set by the crud delegates. The grid editing
        /// handlers act only for the first two, and Assign sends its first letter as the user
        /// action.
        /// </summary>
        string CurrCRUDState = string.Empty;
        /// <summary>
        /// Replaced with a new instance on each browse and each Excel export. The double-click
        /// handler is attached only on browse.
        /// </summary>
        SearchBox mSearchBox = new SearchBox();
        BillPrintOption usrReportCarryForwardBrokerage = null;
        /// <summary>
        /// Holds only the most recently created master client. Every call builds a new one into
        /// this field, and Dispose aborts whichever is current.
        /// </summary>
        MasterServiceClient mClient = null;
        MyServiceClient mDos = null;
        /// <summary>
        /// Role button list from the last view reply. It is reapplied to the crud toolbar after
        /// each save or delete reply.
        /// </summary>
        List<string> RolesDet = new List<string>();
        #endregion

        /// <summary>
        /// Builds the screen in browsing mode. It fills the shortcut table, wires the crud
        /// delegates, resets the form, and requests the first record with "Normal". That reply
        /// binds the header, binds the slabs and initialises the pager.
        /// </summary>
        public CarryForwardBrokerage()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            _CurrCRUDControl = crud;
            ShortCutBind();
            PageLoad();
            FillRecords("Normal", false, "");
        }
        /// <summary>
        /// ClearControls runs before CrudAction, so the grid shows one blank slab row until the
        /// first asynchronous load replaces it.
        /// </summary>
        private void PageLoad()
        {
            ClearControls();
            CrudAction();
        }
        /// <summary>
        /// Opens on a single brokerage code with the pager hidden and disabled. SearchRecord true
        /// makes FillRecords send record number 0 together with the code, and the "Normal" reply
        /// binds that header and its slabs.
        /// </summary>
        public CarryForwardBrokerage(string SubBrokCode)
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            PageLoad();
            myPager.IsEnabled = false;
            myPager.Visibility = System.Windows.Visibility.Collapsed;
            FillRecords("Normal", true, SubBrokCode);
        }

        /// <summary>
        /// Each delegate sets CurrCRUDState before calling its handler, because the handlers,
        /// ValidateControls and Assign all read it. The save delegate leaves the state alone, so a
        /// save reuses the state set by the preceding add or edit.
        /// </summary>
        private void CrudAction()
        {
            _CurrCRUDControl = crud;
            crud.control = ctxtBrokCode;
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
            // ValidateControls checks the form and also rebuilds lcBrokdetail, so the slab text
            // sent by Assign comes from the most recent validation run.
            crud.ValidateFunc = () => { return ValidateControls(); };
            crud.SaveFunc = () =>
            {
                btnSave_Click(null, null);
                return true;
            };
            crud.ExcelFunc = () =>
            {
                btnExcel_Click(null, null);
                return true;
            };
            crud.PrintFunc = () =>
            {
                btnPrnt_Click(null, null);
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
            crud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            // Cancel discards the edit by reloading the first record in Normal mode. It then locks
            // the inputs, shows the code text box in place of the lookup, and puts the pager back
            // on record 1.
            crud.CancelFunc = () =>
            {
                FillRecords("Normal", false, "");
                EnableDisableControls(true);
                lkpBrokCode.Visibility = System.Windows.Visibility.Collapsed;
                ctxtBrokCode.Visibility = System.Windows.Visibility.Visible;
                ln_RecNo = 1;
                myPager._CurrRec = 1;
                myPager.IsEnabled = true;
                return true;
            };
        }
        private void LayoutRoot_KeyUp(object sender, KeyEventArgs e)
        {
        }
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Handles a row chosen in the browse grid. It reads that row's BROKCODE and requests the
        /// record with "Search" as the user state. The reply binds the header, the default flag,
        /// the pager position and the slab rows, and switches to the first tab.
        /// </summary>
        void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            string lcOowncode;
            TabControl.SelectedIndex = 0;
            int SelectRecord = 0;
            lcOowncode = Convert.ToString(mSearchBox.GridControl.GetCellValue(SelectedRecordNo, "BROKCODE"));

            // A new client with its own inline handler. Only this request's reply reaches the
            // handler below.
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetCarryForwardBrokerageViewCompleted += (src, ex) =>
            {
                List<ListContainer> loList = null;
                mSearchBox.GridControl.ShowLoadingPanel = false;
                if (DeCompressor.ErrorHandle(ex.Error) && DeCompressor.Execute(ex.Result, out loList))
                {
                    List<GetCarryForwardMaxBrokAllowed> loMaxBrokAllowed = DeCompressor.Execute<List<GetCarryForwardMaxBrokAllowed>>(loList[2].ListItem);
                    loCarryForwardBrok = DeCompressor.Execute<List<GetCarryForwardBrokerage>>(loList[0].ListItem);

                    // Only the "Search" reply is handled here. The request below always passes
                    // "Search" as its user state.
                    if (ex.UserState.Equals("Search"))
                    {
                        LayoutRoot.DataContext = loCarryForwardBrok[0];
                        // BROKDEFAULT is stored as "Y" or another value, and only "Y" checks the
                        // box.
                        if (loCarryForwardBrok[0].BROKDEFAULT == "Y")
                        { chkSetDefault.IsChecked = true; }
                        else
                        { chkSetDefault.IsChecked = false; }
                        SelectRecord = loCarryForwardBrok[0].NROWNUMBER;

                        // NROWNUMBER is the record's position in the full list. Copying it into
                        // the pager keeps later page moves relative to the chosen record.
                        CurrentRecordNumber = (loCarryForwardBrok[0] as GetCarryForwardBrokerage).NROWNUMBER;
                        myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                        myPager._CurrRec = CurrentRecordNumber.Value;
                        myPager.IsEnabled = true;

                        GrConCFBrok.ItemsSource = DeCompressor.Execute<List<GetCarryForwardBrokerageDetails>>(loList[1].ListItem);

                        // The slabs are rebuilt as an ObservableCollection and stored in
                        // loBrowse22, so that CreateRow and the row-trim loop edit the collection
                        // the grid shows.
                        List<GetCarryForwardBrokerageDetails> lodataMdcx = DeCompressor.Execute<List<GetCarryForwardBrokerageDetails>>(loList[1].ListItem);
                        ObservableCollection<GetCarryForwardBrokerageDetails> loBroke2 = new ObservableCollection<GetCarryForwardBrokerageDetails>(lodataMdcx);
                        loBrowse22 = loBroke2;
                        GrConCFBrok.ItemsSource = loBrowse22;
                        ln_RecNo = SelectRecord;

                    }
                }
                this.IsLoading = false;
                mSearchBox.GridControl.ShowLoadingPanel = false;
            };

            // A blank code sends no request.
            if (lcOowncode != string.Empty)
                mClient.GetCarryForwardBrokerageViewAsync(0, false, true, lcOowncode, "Search", "Search");
        }

        /// <summary>
        /// The firm number and financial year are captured here and sent by Assign, so a save
        /// before Loaded would send empty values.
        /// </summary>
        private void UserControl_Loaded(object sender, RoutedEventArgs e)
        {
            lcFirmumber = CurrentCompany.Firmnumber;
            lcFinancialYear = CurrentCompany.FinancialYear;
        }
        /// <summary>
        /// Resets the form for a new entry. It unbinds the header, replaces the slabs with one row
        /// (start 1, end 0, rate 0, type "Rs."), and gives grid column 3 a "%"/"Rs." combo. Errors
        /// are shown together with the method name.
        /// </summary>
        public void ClearControls()
        {
            try
            {
                LayoutRoot.DataContext = null;
                GrConCFBrok.ItemsSource = null;
                this.loBrowse22.Clear();
                // The first slab always starts at 1. Each later row starts at the previous end +
                // 1, which ValidateControls checks.
                loBrowse22.Add(new GetCarryForwardBrokerageDetails { STARTS = 1.00, ENDRS = 0.00, BROKRATE = 0.00, BROKRS = "Rs." });

                List<GetNormalBrokRs> lodata = new List<GetNormalBrokRs>();

                lodata.Add(new GetNormalBrokRs { STR1 = "%" });
                lodata.Add(new GetNormalBrokRs { STR1 = "Rs." });


                // Column 3 is the column ValidateControls reads as the rate type. The combo stores
                // the same "%" or "Rs." text it displays.
                ComboBoxEditSettings loedtARS = new ComboBoxEditSettings();
                loedtARS.ItemsSource = lodata;
                loedtARS.DisplayMember = "STR1";
                loedtARS.ValueMember = "STR1";
                loedtARS.ImmediatePopup = true;
                loedtARS.AutoComplete = true;
                GrConCFBrok.Columns[3].EditSettings = loedtARS;


                GrConCFBrok.ItemsSource = loBrowse22;
                // Focus goes to the end column because the start of this first row is fixed at 1.
                this.GrConCFBrok.CurrentColumn = this.GrConCFBrok.Columns["Endrs"];
            }
            catch (Exception e)
            {
                MessageHelper.Show("01~Error Description : " + e.Message + "Method : " + MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// The pager is disabled so that paging cannot replace the record being entered. The code
        /// box becomes editable and required.
        /// </summary>
        private void btnAdd_Click(object sender, BasicButtonArgs e)
        {

            myPager.IsEnabled = false;
            ClearControls();
            EnableDisableControls(false);
            lkpBrokCode.Visibility = System.Windows.Visibility.Collapsed;
            ctxtBrokCode.Visibility = System.Windows.Visibility.Visible;
            MyControlManager.SetIsRequired(ctxtBrokCode, true);
            ctxtBrokCode.Focus();

        }
        /// <summary>
        /// With no record bound, it shows a message and calls crud.CommitTransaction instead of
        /// entering edit mode.
        /// </summary>
        private void btnEdit_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result loRes = MessageHelper.Show("No Detail Found for Editing.", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtBrokCode.Focus();
            }
            else
            {
                myPager.IsEnabled = false;
                // The type combo is rebuilt here because a loaded record does not pass through
                // ClearControls.
                ComboBoxEditSettings loedtARS = new ComboBoxEditSettings();
                List<GetCarryForwardBrokRs> lodata = new List<GetCarryForwardBrokRs>();

                lodata.Add(new GetCarryForwardBrokRs { STR1 = "%" });
                lodata.Add(new GetCarryForwardBrokRs { STR1 = "Rs." });

                loedtARS.ImmediatePopup = true;
                loedtARS.AutoComplete = true;
                loedtARS.ItemsSource = lodata;
                loedtARS.DisplayMember = "STR1";
                loedtARS.ValueMember = "STR1";
                GrConCFBrok.Columns[3].EditSettings = loedtARS;

                myPager.IsEnabled = false;
                EnableDisableControls(false);
                lkpBrokCode.Visibility = System.Windows.Visibility.Collapsed;
                ctxtBrokCode.Visibility = System.Windows.Visibility.Visible;
                // EnableDisableControls(false) just made the code editable, so it is locked again
                // to keep the key unchanged during an edit. Focus starts at the description.
                ctxtBrokCode.IsReadOnly = true;
                ctxtBrokDescription.Focus();
            }

        }
        /// <summary>
        /// Delete sends the same update request as save, with CurrCRUDState "Deleted", so Assign
        /// sends the action letter "D". The slab text sent is whatever the last validation
        /// produced.
        /// </summary>
        private void btnDelete_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result loRes = MessageHelper.Show("No Detail Found for Deletion", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtBrokCode.Focus();
            }
            else
            {
                this.IsLoading = true;

                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetCarryForwardBrokerageUpdateCompleted += new EventHandler<GetCarryForwardBrokerageUpdateCompletedEventArgs>(mClient_GetCarryForwardBrokerageUpdateCompleted);
                mClient.GetCarryForwardBrokerageUpdateAsync(Assign(), Convert.ToString(CurrCRUDState));

            }
        }
        /// <summary>
        /// Swaps the code text box for the lookup, seeds the lookup with the current code, and
        /// loads with "Search". That reply fills the lookup list and the slab grid, and the chosen
        /// item is applied in lkpCFBrokCode_PopupClosed.
        /// </summary>
        private void btnFind_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result loRes = MessageHelper.Show("No Detail Found", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtBrokCode.Focus();
            }
            else
            {
                EnableDisableControls(true);
                
                myPager.IsEnabled = false;

                ctxtBrokCode.Visibility = Visibility.Collapsed;
                lkpBrokCode.Visibility = System.Windows.Visibility.Visible;



                lkpBrokCode.Text = ctxtBrokCode.Text;
                FillRecords("Search", false, "");
        }
            
        }



        /// <summary>
        /// Each browse builds a new search box, attaches the double-click handler, lays out its
        /// columns, opens it with its loading panel on, and then requests the browse rows.
        /// </summary>
        private void btnBrws_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result loRes = MessageHelper.Show("No Detail Found", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtBrokCode.Focus();
            }
            else
            {
                this.IsLoading = true;
                mSearchBox = new SearchBox();
                mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
                GenerateBrowseWindow("Browse");
                mSearchBox.Open(true);
                this.mSearchBox.GridControl.ShowLoadingPanel = true;
                BrowseRecords("Browse");
            }
        }
        /// <summary>
        /// Refresh reloads the first record in Normal mode.
        /// </summary>
        private void btnRfrsh_Click(object sender, BasicButtonArgs e)
        {
            FillRecords("Normal", false, "");
        }
        /// <summary>
        /// Sends the form built by Assign with the pending action. The reply arrives in
        /// mClient_GetCarryForwardBrokerageUpdateCompleted.
        /// </summary>
        private void btnSave_Click(object sender, BasicButtonArgs e)
        {
            this.IsLoading = true;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetCarryForwardBrokerageUpdateCompleted += new EventHandler<GetCarryForwardBrokerageUpdateCompletedEventArgs>(mClient_GetCarryForwardBrokerageUpdateCompleted);
            mClient.GetCarryForwardBrokerageUpdateAsync(Assign(), Convert.ToString(CurrCRUDState));
        }
        /// <summary>
        /// Handles the replies to both save and delete. On error it shows the error, re-enables the
        /// pager and cancels the crud transaction. On success the action decides the next state:
        /// after a delete the first record reloads, after an insert the form is cleared and left
        /// editable for another entry, and after an update the form is locked, the transaction
        /// committed and the pager re-enabled. Role buttons are reapplied afterwards.
        /// </summary>
        private void mClient_GetCarryForwardBrokerageUpdateCompleted(object sender, GetCarryForwardBrokerageUpdateCompletedEventArgs e)
        {
            // The handler detaches from the client in mClient first, so the next save does not run
            // it twice.
            mClient.GetCarryForwardBrokerageUpdateCompleted -= mClient_GetCarryForwardBrokerageUpdateCompleted;

            if (e.Error != null)
            {
                this.IsLoading = false;
                MessageHelper.Show(e.Error);
                myPager.IsEnabled = true;
                crud.CancelTransaction();
            }
            else
            {
                this.IsLoading = false;
                // The message is built from the state, e.g. "Record Updated Successfully".
                MessageHelper.Show("Record " + CurrCRUDState + " Successfully", CurrCRUDState + " Successfully", MsgBoxBtnType.Ok);
                if (CurrCRUDState.ToString() == "Deleted")
                {
                    FillRecords("Normal", false, "");
                    crud.CancelTransaction();
                }
                else if (CurrCRUDState.ToString() == "Inserted")
                {
                    ClearControls();
                    EnableDisableControls(false);
                    crud.CancelTransaction();
                }
                else
                {
                    EnableDisableControls(true);
                    crud.CommitTransaction();
                    myPager.IsEnabled = true;
                }
                Helper.RoleButton(crud, RolesDet);
            }
        }
        private void btnPrnt_Click(object sender, BasicButtonArgs e)
        {
            bool clientSearch = true;
            bool rangeSearch = false;

            // A new print dialog on each print. Its output list is trimmed once the dialog has
            // loaded, because the list's source is a resource of that dialog.
            usrReportCarryForwardBrokerage = new BillPrintOption(" ");

            usrReportCarryForwardBrokerage.Loaded += (Src, ex) =>
            {
                // Removes the PDF and Email outputs from the output choices and keeps all other
                // entries.
                usrReportCarryForwardBrokerage.ccboOutput.ItemsSource = (usrReportCarryForwardBrokerage.Resources["ComboFill"] as PrintComboSC)
                    .PrintOutputSC.Select(Y => Y)
                       .Where(Z => ((Z.CValueMember != PrintOutputSC.ExportToPDF.ToString()) && (Z.CValueMember != PrintOutputSC.Email.ToString()))).ToList();

            };

            usrReportCarryForwardBrokerage.OkClickEvent += new EventHandler(usrReportCarryForwardBrokerage_OkClickEvent);

            dxWindow = new BaseDXWindow { Top = 0, Left = 0, KeepPosition = false, AnimationType = WindowAnimationType.FromTop, Title = "Derivatives CarryForward Brokerage Master Report", Content = usrReportCarryForwardBrokerage, _CurrActionControl = usrReportCarryForwardBrokerage.navPrintOk };
            dxWindow.Closed += dxBillPrint_Closed;

            #region Filling Property and Value
            // Preselects the third entry of the output list and the default file name.
            usrReportCarryForwardBrokerage.ccboOutput.SelectedIndex = 2;
            usrReportCarryForwardBrokerage.ctxtFilename.Text = "DERBROK";
            usrReportCarryForwardBrokerage.lytGrpClient.Visibility = Visibility.Visible;
            usrReportCarryForwardBrokerage.lytGrpClient.View = LayoutGroupView.Group;
            usrReportCarryForwardBrokerage.lytItemEntAcc.Visibility = Visibility.Visible;
            usrReportCarryForwardBrokerage.lytItemEntAcc.Label = " Entire Brokerage Code";
            usrReportCarryForwardBrokerage.lytitmBrokageA.Visibility = Visibility.Visible;
            usrReportCarryForwardBrokerage.lytitmBrokageB.Visibility = Visibility.Visible;
            usrReportCarryForwardBrokerage.cboBrokA.Visibility = Visibility.Visible;
            usrReportCarryForwardBrokerage.cboBrokB.Visibility = Visibility.Visible;
            // Hides the client, alphabet, account, user-defined and company selectors of the
            // shared dialog, leaving only the brokerage code range and the entire-code option.
            usrReportCarryForwardBrokerage.lytItemClientAlpha.Visibility = Visibility.Collapsed;
            usrReportCarryForwardBrokerage.lytAlphaFrom.Visibility = Visibility.Collapsed;
            usrReportCarryForwardBrokerage.lytAlphaTo.Visibility = Visibility.Collapsed;
            usrReportCarryForwardBrokerage.layoutItem12.Visibility = Visibility.Collapsed;
            usrReportCarryForwardBrokerage.lytClientRange.Visibility = Visibility.Collapsed;
            usrReportCarryForwardBrokerage.lytClientUds.Visibility = Visibility.Collapsed;
            usrReportCarryForwardBrokerage.ctxtUdsSel.Visibility = Visibility.Collapsed;
            usrReportCarryForwardBrokerage.lytAccountFrom.Visibility = Visibility.Collapsed;
            usrReportCarryForwardBrokerage.lytAccountTo.Visibility = Visibility.Collapsed;
            usrReportCarryForwardBrokerage.lytGrpCompany.Visibility = Visibility.Collapsed;
            #endregion
            mClient = ServiceFactory.CreateMasterClient();
            // The dialog opens only after the code list arrives. If decompression or the call
            // fails, it never opens.
            mClient.GetCarryForwardBrokerageViewCompleted += (src, ex) =>
            {
                List<ListContainer> loList = null;
                if (DeCompressor.ErrorHandle(ex.Error) && DeCompressor.Execute(ex.Result, out loList))
                {
                    // Both range combos are filled from the header list at index 0, use BROKCODE
                    // as value and display, and start on the first code.
                    usrReportCarryForwardBrokerage.cboBrokA.ItemsSource = DeCompressor.Execute<List<GetCarryForwardBrokerage>>(loList[0].ListItem);
                    usrReportCarryForwardBrokerage.cboBrokB.ItemsSource = DeCompressor.Execute<List<GetCarryForwardBrokerage>>(loList[0].ListItem);
                    usrReportCarryForwardBrokerage.cboBrokA.ValueMember = "BROKCODE";
                    usrReportCarryForwardBrokerage.cboBrokA.DisplayMember = "BROKCODE";
                    usrReportCarryForwardBrokerage.cboBrokB.ValueMember = "BROKCODE";
                    usrReportCarryForwardBrokerage.cboBrokB.DisplayMember = "BROKCODE";
                    usrReportCarryForwardBrokerage.cboBrokA.SelectedIndex = 0;
                    usrReportCarryForwardBrokerage.cboBrokB.SelectedIndex = 0;
                    dxWindow.ShowDialog();
                }
            };
            // Passes record number null with clientSearch true and rangeSearch false to request
            // the full code list, tagged "Print".
            mClient.GetCarryForwardBrokerageViewAsync(null, clientSearch, rangeSearch, "", "Print", null);
        }


        private void dxBillPrint_Opened(object sender, EventArgs e)
        {
            // DelayedExecute defers the focus call until after the current layout pass, so the
            // output combo exists when it receives focus.
            DevExpress.Data.DelayedExecutionExtension.DelayedExecute(this, () =>
            {
                usrReportCarryForwardBrokerage.ccboOutput.Focus();
            });
        }

        /// <summary>
        /// Clearing the field on close lets Dispose skip a window that is already gone.
        /// </summary>
        private void dxBillPrint_Closed(object sender, EventArgs e)
        {
            dxWindow = null;
        }



        /// <summary>
        /// Handles OK in the print dialog, whose sender is the PrintOptionsSC. Unless the
        /// entire-code box is checked, both the from and to codes must be filled. The output index
        /// becomes the text used as the report request's user state: 0 Printer, 1 File, 2 Window
        /// Preview, 3 Dos Preview, anything else "".
        /// </summary>
        private void usrReportCarryForwardBrokerage_OkClickEvent(object sender, EventArgs e)
        {
            _PrintOptionsSC = (PrintOptionsSC)sender;

            if (usrReportCarryForwardBrokerage.chkEntAcc.IsChecked == false && (usrReportCarryForwardBrokerage.cboBrokA.Text.Trim() == string.Empty || usrReportCarryForwardBrokerage.cboBrokB.Text.Trim() == string.Empty))
            {
                MessageHelper.Show("From/To Brokerage Code cannot be Empty.");
            }

            else
            {
                // The content is detached before closing so the dialog control is released from
                // the window. Closing raises dxBillPrint_Closed, which clears dxWindow.
                dxWindow.Content = null;
                dxWindow.Close();
                _PrintOptionsSC.PrintOption = _PrintOptionsSC.OutputIndex == 0 ? "Printer" :
                                              _PrintOptionsSC.OutputIndex == 1 ? "File" :
                                              _PrintOptionsSC.OutputIndex == 2 ? "Window Preview" :
                                              _PrintOptionsSC.OutputIndex == 3 ? "Dos Preview" : "";
                if (_PrintOptionsSC.PrintOption != null)
                {
                    this.Function_chkCriteria();
                }
                else MessageHelper.Show("Output Type not Selected");
            }
        }
        /// <summary>
        /// Sends the report request. The filter is "from|to" (codes A and C give "A|C"), or "" when
        /// the entire-code box is checked. Copies come from NoofCopies only for Printer or File
        /// output (indexes 0 and 1) and are 1 otherwise. The print option text is passed as the
        /// last argument and comes back as UserState.
        /// </summary>
        public void Function_chkCriteria()
        {
            this.IsLoading = true;
            string pcBrokCode = string.Empty;
            int ActCopies;
            if (usrReportCarryForwardBrokerage.chkEntAcc.IsChecked == false) 
            {
				pcBrokCode = (usrReportCarryForwardBrokerage.cboBrokA.Text) + "|" + (usrReportCarryForwardBrokerage.cboBrokB.Text);
            }

            ActCopies=(_PrintOptionsSC.OutputIndex == 0 || _PrintOptionsSC.OutputIndex == 1 )? Convert.ToInt32(_PrintOptionsSC.NoofCopies) : 1;
            mDos = ServiceFactory.CreateMyReportsClient();
            mDos.GetDosCarryForwardBrokerageCompleted += new EventHandler<ReportDataProxy.GetDosCarryForwardBrokerageCompletedEventArgs>(mDos_GetDosCarryForwardBrokerageCompleted);
            mDos.GetDosCarryForwardBrokerageAsync(pcBrokCode, _PrintOptionsSC.cFileName, ActCopies, _PrintOptionsSC.OutputIndex, "", "", _PrintOptionsSC.PrintOption);
        }

        /// <summary>
        /// Routes the report reply by UserState. Window Preview unzips the XML and opens the report
        /// with its parameters. Dos Preview, File and Printer pass the zip to PrintFactory with
        /// status 4, 2 or 1.
        /// </summary>
        private void mDos_GetDosCarryForwardBrokerageCompleted(object sender, ReportDataProxy.GetDosCarryForwardBrokerageCompletedEventArgs e)
        {
            this.IsLoading = false;
            mDos.GetDosCarryForwardBrokerageCompleted -= new EventHandler<ReportDataProxy.GetDosCarryForwardBrokerageCompletedEventArgs>(mDos_GetDosCarryForwardBrokerageCompleted);
            string lcBrok = string.Empty;
            // The filter string is rebuilt from the dialog so that the preview can show the range
            // that was requested.
            if (usrReportCarryForwardBrokerage.chkEntAcc.IsChecked == false)
            {
                lcBrok = (usrReportCarryForwardBrokerage.cboBrokA.Text) + "|" + (usrReportCarryForwardBrokerage.cboBrokB.Text);
            }

       
            if (e.UserState.Equals("Window Preview") && DeCompressor.ErrorHandle(e.Error))
            {
                DeCompressor.UnZipFile(e.Result, ".xml");
                CarryForwardBrokerageReport xtraReport = new CarryForwardBrokerageReport();
                xtraReport.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                xtraReport.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                xtraReport.Parameters["pcTelnoFen"].Visible = false;
                xtraReport.Parameters["lcFilterString"].Value = lcBrok;
                // The report reads the unzipped XML by the zip name with ".zip" removed, e.g.
                // "X.zip" gives "X".
                xtraReport.Parameters["IMXMLFile"].Value = e.Result.ZipName.Replace(".zip", "");
                new ReportModel(xtraReport, this, null, true);

            }
            else if (e.UserState.Equals("Dos Preview") || e.UserState.Equals("File") || e.UserState.Equals("Printer"))
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    // Maps File to 2 and Printer to 1, and every other output reaching this branch
                    // (Dos Preview) to 4.
                    int tnStatus = e.UserState.Equals("File") ? 2 : e.UserState.Equals("Printer") ? 1 : 4;
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, tnStatus);
                }
            }

        }

        /// <summary>
        /// Creates the document from the given preview model and shows it in a new tab.
        /// </summary>
        private void PrintReport(ReportPreviewModel model)
        {
            DocumentPreview dpReport = new DocumentPreview();
            dpReport.Model = model;
            model.CreateDocument();
            AddTabItem(dpReport, String.Format("Carry Forward Brokerage Report"));
        }




        /// <summary>
        /// Sets up the search box's eight columns through parallel lists. Header, width, data type,
        /// field name, visibility and summary are matched by position, so a change to one list must
        /// be made at the same position in all of them.
        /// </summary>
        private void GenerateBrowseWindow(string lcBrExcel)
        {

            mSearchBox.SetTitle("Browse Carry Forward Brokerage Master");

            mSearchBox.SetFieldHeader("Code", "Description", "Default", "M.Brokerage", "Start", "End", "Brokerage", "Rs. / %");
            mSearchBox.SetColumnWidth("80", "150", "60", "110", "110", "110", "110", "60");
            if (lcBrExcel == "Browse")
            {
                mSearchBox.SetDataType("C", "C", "K", "N4", "N", "N", "N4", "C");
                mSearchBox.SetFieldName("BROKCODE", "BROKNAME", "BROKDEFAULT", "MINBROK", "STARTS", "ENDRS", "BROKRATE", "BROKRS");

            }
            else
            {
                mSearchBox.SetDataType("C", "C", "K", "N4", "N", "N", "N4", "C");
                mSearchBox.SetFieldName("BROKCODE", "BROKNAME", "BROKDEFAULT", "MINBROK", "STARTS", "ENDRS", "BROKRATE", "BROKRS");

            }
            mSearchBox.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y");
            mSearchBox.SetColumnSummary("N", "N", "N", "N", "N", "N", "N", "N");

        }

        /// <summary>
        /// Excel runs through the same browse request, tagged "Excel", and the export itself
        /// happens in the browse reply.
        /// </summary>
        private void btnExcel_Click(object sender, BasicButtonArgs e)
        {
            GenerateExcelFile();
        }

        /// <summary>
        /// To browse records for Excel export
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
            catch (Exception e)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// tcCalledFor is sent as a parameter and also as the user state, so the reply handler can
        /// tell a browse from an Excel export.
        /// </summary>
        public void BrowseRecords(string tcCalledFor)
        {
            try
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetCarryForwardBrokerageBrowseCompleted += new EventHandler<GetCarryForwardBrokerageBrowseCompletedEventArgs>(mClient_GetCarryForwardBrokerageBrowseCompleted);
                mClient.GetCarryForwardBrokerageBrowseAsync("", "", tcCalledFor, "", tcCalledFor);
            }
            catch (Exception e)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Binds the browse rows to the search grid, then branches on the user state. Browse makes
        /// the Default column read-only and adds the grid as a tab once. Excel clears any filter
        /// and exports the grid with a header that includes the financial year.
        /// </summary>
        private void mClient_GetCarryForwardBrokerageBrowseCompleted(object sender, GetCarryForwardBrokerageBrowseCompletedEventArgs e)
        {
            // Detaches from the current client so that repeated browses do not run this handler
            // more than once.
            mClient.GetCarryForwardBrokerageBrowseCompleted -= new EventHandler<GetCarryForwardBrokerageBrowseCompletedEventArgs>(mClient_GetCarryForwardBrokerageBrowseCompleted);

            List<ListContainer> loList = null;

            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out loList))
            {
                List<GetCarryForwardBrokerageBrowse> lodata = DeCompressor.Execute<List<GetCarryForwardBrokerageBrowse>>(loList[0].ListItem);
                this.IsLoading = false;
                this.mSearchBox.GridControl.ShowLoadingPanel = false;
                this.mSearchBox.GridControl.ItemsSource = lodata;

                if (e.UserState.Equals("Browse"))
                {
                    // Column 2 holds BROKDEFAULT in the browse layout.
                    this.mSearchBox.GridControl.Columns[2].AllowEditing = DefaultBoolean.False;

                    // The tab title is checked first, so repeated browses reuse the existing
                    // browse tab.
                    if (!this.ContainsTab(string.Format("{0}-Browse Window", this.TitleHint)))
                        this.AddTabItem(this.mSearchBox.GridControl, string.Format("{0}-Browse Window", this.TitleHint));

                }
                else if (e.UserState.Equals("Excel"))
                {
                    mSearchBox.GridControl.FilterString = string.Empty;
                    string tcHeader = "Carry Forward Brokerage Accounts Master Details For F.Y." + CurrentCompany.FinancialYear;
                    // Both strings are pipe-separated with a trailing separator and list two
                    // entries each, in the same order.
                    string tcReportTotalColumn = "BROKNAME|BROKDEFAULT|";
                    string tcReportBackColorColumn = "Cyan|Yellow|";
                    string retval = ExportToExcel.ExportDataGrid(this.mSearchBox.GridControl, "CarryForwardBrokerage", "CarryForwardlBrokerage", tcHeader, CurrentCompany.Telnofen, tcReportTotalColumn, tcReportBackColorColumn, AppResources.XLVersion, 0);
                    // A non-blank return from the export is shown to the user as a message.
                    if (!string.IsNullOrWhiteSpace(retval))
                        MessageHelper.Show(retval, "Excel");
                }
            }
        }


        /// <summary>
        /// Applies the lookup selection. It copies the chosen header's code, name, default flag and
        /// minimum brokerage into the inputs, then loads that code's slabs with a "Search" request.
        /// After that it swaps back to the text box and moves the pager to the record's NROWNUMBER.
        /// </summary>
        private void lkpCFBrokCode_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                // A popup closed without a choice leaves the form as it is.
                if (lkpBrokCode.SelectedItem == null)
                    return;
                string loBrokCode = (lkpBrokCode.SelectedItem as GetCarryForwardBrokerage).BROKCODE;
                ctxtBrokCode.Text = (lkpBrokCode.SelectedItem as GetCarryForwardBrokerage).BROKCODE;

                ctxtBrokDescription.Text = (lkpBrokCode.SelectedItem as GetCarryForwardBrokerage).BROKNAME;
                chkSetDefault.IsChecked = ((lkpBrokCode.SelectedItem as GetCarryForwardBrokerage).BROKDEFAULT == "Y") ? true : false;
                ntxtMinBrokerage.Text = Convert.ToString((double)(lkpBrokCode.SelectedItem as GetCarryForwardBrokerage).MINBROK);

                // SearchRecord true sends record number 0 with the code. The "Search" reply
                // refills the lookup list and replaces the slab grid, without rebinding the
                // header.
                FillRecords("Search", true, loBrokCode);

                lkpBrokCode.Visibility = System.Windows.Visibility.Collapsed;
                ctxtBrokCode.Visibility = System.Windows.Visibility.Visible;
                // ln_RecNo takes the position within the lookup list, while the pager takes
                // NROWNUMBER.
                int llRecno = lkpBrokCode.SelectedIndex;
                ln_RecNo = llRecno;

                CurrentRecordNumber = (lkpBrokCode.SelectedItem as GetCarryForwardBrokerage).NROWNUMBER;
                myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                myPager._CurrRec = CurrentRecordNumber.Value;


                myPager.IsEnabled = true;
            }
            catch (Exception f)
            {
              MessageHelper.Show  (f.Message);

            }

        }

        /// <summary>
        /// Keyboard editing of slabs, only while inserting or updating and with no validation error
        /// in the view. Tab on the last cell of the last row appends a row unless that row already
        /// ends at the limit. Tab, Up or Down on any other row commits the edit. With Tab, that key
        /// then either trims the rows after a closing slab or sets the next row's start to this end
        /// + 1.
        /// </summary>
        private void GrConCFBrok_PreviewKeyDown(object sender, AppControls.PreviewKeyPressedArgs e)
        {
            TableView view = sender as TableView;
            GridControl grid = view.Grid;
            double dblclkStarts=0.00;
            double dblclkEnds=0.00;
            
            
            if (ShouldCreateNewRow(grid, view, e.KeyEventArgs) && view.ValidationError == null && (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated"))
            {
                // The start and end cells are read as doubles from the focused row.
                dblclkStarts = (Double)GrConCFBrok.GetCellValue(grVwCFBrok.FocusedRowHandle, "STARTS");
                dblclkEnds = (Double)GrConCFBrok.GetCellValue(grVwCFBrok.FocusedRowHandle, "ENDRS");

                // A row ending at 99999 is the closing slab, so no row is appended after it.
                if (dblclkEnds != MAXLIMITRS)
                {
                    CreateRow();
                    view.MoveLastRow();
                    grid.CurrentColumn = grid.Columns[0];
                }

            }//end if
            else if (ShouldChangeNextRowStarts(grid, view, e.KeyEventArgs) && view.ValidationError == null && (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated"))
            {
                GrConCFBrok.View.CommitEditing();
                dblclkStarts = (Double)GrConCFBrok.GetCellValue(grVwCFBrok.FocusedRowHandle, "STARTS");
                dblclkEnds = 0.00;
                // ShouldChangeNextRowStarts accepts only Tab, Up and Down, so this inner block
                // runs only for Tab. Up and Down just commit the edit.
                if (e.KeyEventArgs.Key == Key.Enter || e.KeyEventArgs.Key == Key.Tab)
                {

                    // The end is read through its text, so it reflects the value just committed.
                    // An end of 500 makes the next row start at 501.
                    dblclkEnds = (double)double.Parse(GrConCFBrok.GetFocusedRowCellValue("ENDRS").ToString());

                    if (dblclkEnds == MAXLIMITRS)
                    {
                        GrConCFBrok.View.CommitEditing();
                        grVwCFBrok.MoveNextRow();

                        // When a middle row is set to 99999, the loop repeatedly removes the row
                        // at the position after it, dropping the following slabs, and then
                        // refreshes and returns to the first row.
                        int vrscnt = GrConCFBrok.VisibleRowCount;
                        int swrhadd = grVwCFBrok.FocusedRowHandle;
                        for (int i = swrhadd; i <= vrscnt; ++i)
                        {
                            loBrowse22.Remove(GrConCFBrok.GetRow(swrhadd) as GetCarryForwardBrokerageDetails);
                        }
                        GrConCFBrok.RefreshData();
                        grVwCFBrok.MoveFirstRow();
                    }
                    else
                    {
                        GrConCFBrok.View.CommitEditing();
                        grVwCFBrok.MoveNextRow();
                        // Writes end + 1 into the next row's start, e.g. end 1000 sets start 1001,
                        // then steps back and moves on by one cell as Tab would.
                        GrConCFBrok.SetCellValue(grVwCFBrok.FocusedRowHandle, "STARTS", dblclkEnds + 1);
                        grVwCFBrok.MovePrevRow();
                        grVwCFBrok.MoveNextCell();
                    }
                }
            }
        }


        /// <summary>
        /// True when the focused row is not the last visible row, the current column is visible,
        /// and the key is Tab, Up or Down.
        /// </summary>
        private bool ShouldChangeNextRowStarts(GridControl grid, TableView view, KeyEventArgs e)
        {
            return (view.FocusedRowHandle != grid.VisibleRowCount - 1
                && ((grid.CurrentColumn.Visible && e.Key == Key.Tab) ||
                    (grid.CurrentColumn.Visible && e.Key == Key.Up) ||
                (grid.CurrentColumn.Visible && e.Key == Key.Down)));
        }
        /// <summary>
        /// True only for Tab on the last visible column of the last visible row. With no current
        /// column it returns false.
        /// </summary>
        private bool ShouldCreateNewRow(GridControl grid, TableView view, KeyEventArgs e)
        {
            if (grid.CurrentColumn == null)
            {
                return false;
            }
            return (view.FocusedRowHandle == grid.VisibleRowCount - 1
                && grid.CurrentColumn.Visible
                && grid.CurrentColumn.VisibleIndex == view.VisibleColumns.Count - 1
                && e.Key == Key.Tab);
        }

        /// <summary>
        /// Checks the focused row before appending one. The checks run in this order: end is zero,
        /// end is below start, end is above 99999, rate is zero or less. The first failure shows
        /// its message and focuses the end column. If all pass, a row starting at end + 1 is added,
        /// e.g. a 1..1000 row at 0.05 adds a row starting at 1001 with end 0.
        /// </summary>
        private void CreateRow()
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                double dblclkStarts = (Double)GrConCFBrok.GetCellValue(grVwCFBrok.FocusedRowHandle, "STARTS");
                double dblclkEnds = (Double)GrConCFBrok.GetCellValue(grVwCFBrok.FocusedRowHandle, "ENDRS");
                double dblclkBrokRate = (Double)GrConCFBrok.GetCellValue(grVwCFBrok.FocusedRowHandle, "BROKRATE");
                string dblclkBrokRs = (string)GrConCFBrok.GetCellValue(grVwCFBrok.FocusedRowHandle, "BROKRS");
                // Order matters: a row with start 1 and end 0 reports the zero end, not end below
                // start.
                if (dblclkEnds == 0)
                {
                    MessageHelper.Show("End Slab Rate Cannot be Zero");
                    this.GrConCFBrok.CurrentColumn = this.GrConCFBrok.Columns["Endrs"];
                    return;
                }
                else if (dblclkEnds < dblclkStarts)
                {
                    MessageHelper.Show("End Slab Rate Cannot be Less than Start Slab Rate");
                    this.GrConCFBrok.CurrentColumn = this.GrConCFBrok.Columns["Endrs"];
                    return;
                }
                else if (dblclkEnds > MAXLIMITRS)
                {
                    MessageHelper.Show("End Slab Rate Cannot be Greater than 99999");
                    this.GrConCFBrok.CurrentColumn = this.GrConCFBrok.Columns["Endrs"];
                    return;
                }
                else if (dblclkBrokRate <= 0.00)
                {
                    MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero");
                    this.GrConCFBrok.CurrentColumn = this.GrConCFBrok.Columns["Endrs"];
                    return;
                }
                else
                {
                    // Set before the add so that moving focus off ENDRS into the new row, whose
                    // end is 0, does not raise the empty-end message.
                    llNewRow = true;
                    loBrowse22.Add(new GetCarryForwardBrokerageDetails { STARTS = (dblclkEnds + 1.00), ENDRS = 0.00, BROKRATE = 0.00, BROKRS = "Rs." });
                    GrConCFBrok.View.CommitEditing();
                    GrConCFBrok.ItemsSource = loBrowse22;
                    GrConCFBrok.View.CommitEditing();
                    grVwCFBrok.MoveLastRow();
                    this.GrConCFBrok.CurrentColumn = this.GrConCFBrok.Columns["ENDRS"];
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
        /// Committing as soon as the ENDRS editor closes makes the typed end visible to
        /// GetCellValue in the key handler and in CreateRow.
        /// </summary>
        private void grVwCFBrok_HiddenEditor(object sender, EditorEventArgs e)
        {
            if (e.Column.FieldName != "ENDRS") return;
            GrConCFBrok.View.CommitEditing();
        }

        /// <summary>
        /// A slab's start is never edited by hand, because it is derived from the previous row's
        /// end. The new-item row (negative handle) is left alone.
        /// </summary>
        private void grVwCFBrok_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            if (e.RowHandle < 0)
                return;
            if (e.Column.FieldName == "STARTS")
            {
                e.Cancel = true;
                return;
            }
        }

        /// <summary>
        /// Only while inserting or updating. The first slab anchors start 1 and cannot be deleted.
        /// Any other focused row is removed without renumbering the next start, so if a middle row
        /// is removed, the continuity check in ValidateControls fails.
        /// </summary>
        private void deleteRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {

            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                if (grVwCFBrok.FocusedRowHandle == 0)
                {
                    MessageHelper.Show("First Slab Details Cannot be Deleted");
                }
                else
                {
                    grVwCFBrok.DeleteRow(grVwCFBrok.FocusedRowHandle);
                }
            }
        }
        /// <summary>
        /// Context-menu add, with the same checks in the same order as CreateRow on the focused
        /// row. The new row is always appended last: it is added with start 1, and once it has
        /// focus its start is overwritten with the focused row's end + 1 (end 2000 gives 2001).
        /// </summary>
        private void addRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                double dblclkStarts = (double)GrConCFBrok.GetCellValue(grVwCFBrok.FocusedRowHandle, "STARTS");
                double dblclkEnds = (double)GrConCFBrok.GetCellValue(grVwCFBrok.FocusedRowHandle, "ENDRS");
                double dblclkBrokRate = (double)GrConCFBrok.GetCellValue(grVwCFBrok.FocusedRowHandle, "BROKRATE");
                string dblclkBrokRs = (string)GrConCFBrok.GetCellValue(grVwCFBrok.FocusedRowHandle, "BROKRS");
                if (dblclkEnds == 0)
                {
                    MessageHelper.Show("End Slab Rate Cannot be Zero");
                    this.GrConCFBrok.CurrentColumn = this.GrConCFBrok.Columns["Endrs"];
                    return;
                }
                else if (dblclkEnds < dblclkStarts)
                {
                    MessageHelper.Show("End Slab Rate Cannot be Less than Start Slab Rate");
                    this.GrConCFBrok.CurrentColumn = this.GrConCFBrok.Columns["Endrs"];
                    return;
                }
                else if (dblclkEnds > MAXLIMITRS)
                {
                    MessageHelper.Show("End Slab Rate Cannot be Greater than 99999");
                    this.GrConCFBrok.CurrentColumn = this.GrConCFBrok.Columns["Endrs"];
                    return;
                }
                else if (dblclkBrokRate <= 0.00)
                {
                    MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero");
                    this.GrConCFBrok.CurrentColumn = this.GrConCFBrok.Columns["Endrs"];
                    return;
                }
                else
                {
                    loBrowse22.Add(new GetCarryForwardBrokerageDetails { STARTS = 1.00, ENDRS = 0.00, BROKRATE = 0.00, BROKRS = "Rs." });
                    GrConCFBrok.ItemsSource = loBrowse22;
                    GrConCFBrok.View.CommitEditing();
                    grVwCFBrok.MoveLastRow();
                    GrConCFBrok.SetCellValue(grVwCFBrok.FocusedRowHandle, "STARTS", dblclkEnds + 1);
                    this.GrConCFBrok.CurrentColumn = this.GrConCFBrok.Columns["ENDRS"];
                }
            }
        }

        /// <summary>
        /// While inserting or updating, leaving the ENDRS column with an end of zero or less sends
        /// focus back with a message. The first move after CreateRow is exempt, and that exemption
        /// is used up here.
        /// </summary>
        private void grVwCFBrok_FocusedColumnChanged(object sender, FocusedColumnChangedEventArgs e)
        {
            if ((CurrCRUDState == "Inserted") | (CurrCRUDState == "Updated"))
            {
                if (e.OldColumn != null)
                {
                    if (e.OldColumn.FieldName == "ENDRS")
                    {
                        if (!llNewRow)
                        {
                            if ((double)GrConCFBrok.GetCellValue(grVwCFBrok.FocusedRowHandle, "ENDRS") <= 0.00)
                            {
                                this.GrConCFBrok.CurrentColumn = this.GrConCFBrok.Columns["ENDRS"];
                                MessageHelper.Show("End Rate Cannot be Left Empty");
                            }
                        }
                        llNewRow = false;
                    }
                }
            }
        }
        /// <summary>
        /// Acts only on a column whose field name is "Opposrs", and only while inserting or
        /// updating. It runs the same end and rate checks as CreateRow and, unless the end is
        /// 99999, appends a row starting at end + 1. A bad rate focuses the "Brokrate" column.
        /// </summary>
        private void grVwCFBrok_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            string columnName = e.Column.FieldName;
            if (columnName == "Opposrs")
            {
                if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
                {
                    double dblclkStarts = (double)GrConCFBrok.GetCellValue(grVwCFBrok.FocusedRowHandle, "STARTS");
                    double dblclkEnds = (double)GrConCFBrok.GetCellValue(grVwCFBrok.FocusedRowHandle, "ENDRS");
                    double dblclkBrokRate = (double)GrConCFBrok.GetCellValue(grVwCFBrok.FocusedRowHandle, "BROKRATE");
                    string dblclkBrokRs = (string)GrConCFBrok.GetCellValue(grVwCFBrok.FocusedRowHandle, "BROKRS");
                    if (dblclkEnds == 0)
                    {
                        MessageHelper.Show("End Slab Rate Cannot be Zero");
                        this.GrConCFBrok.CurrentColumn = this.GrConCFBrok.Columns["Endrs"];
                        return;
                    }
                    else if (dblclkEnds < dblclkStarts)
                    {
                        MessageHelper.Show("End Slab Rate Cannot be Less than Start Slab Rate");
                        this.GrConCFBrok.CurrentColumn = this.GrConCFBrok.Columns["Endrs"];
                        return;
                    }
                    else if (dblclkEnds > MAXLIMITRS)
                    {
                        MessageHelper.Show("End Slab Rate Cannot be Greater than 99999");
                        this.GrConCFBrok.CurrentColumn = this.GrConCFBrok.Columns["Endrs"];
                        return;
                    }
                    else if (dblclkBrokRate <= 0.00)
                    {
                        MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero");
                        this.GrConCFBrok.CurrentColumn = this.GrConCFBrok.Columns["Brokrate"];
                        return;
                    }
                    else if (dblclkEnds != MAXLIMITRS)
                    {
                        loBrowse22.Add(new GetCarryForwardBrokerageDetails { STARTS = 1.00, ENDRS = 0.00, BROKRATE = 0.00, BROKRS = "Rs." });
                        GrConCFBrok.ItemsSource = loBrowse22;
                        GrConCFBrok.View.CommitEditing();
                        grVwCFBrok.MoveLastRow();
                        GrConCFBrok.SetCellValue(grVwCFBrok.FocusedRowHandle, "STARTS", dblclkEnds + 1);
                        this.GrConCFBrok.CurrentColumn = this.GrConCFBrok.Columns["ENDRS"];
                    }
                }
            }
        }
        #region Function FillRecords: To Get records based on Search,Browse
        /// <summary>
        /// Starts a view request whose user state is cCalledFor. For Browse or Excel, when more
        /// than one header is already cached, the cache is bound to the search grid and no call is
        /// made. SearchRecord true sends record number 0 and false sends null, with lcOowncode
        /// passed in both cases. Errors are shown together with the method name.
        /// </summary>
        public void FillRecords(string cCalledFor, bool SearchRecord, string lcOowncode)
        {
            try
            {
                bool llLoading = false;
                // Every load first locks the inputs and grid, so a reload during an edit leaves
                // the form read-only.
                EnableDisableControls(true);

                if (cCalledFor == "Browse" || cCalledFor == "Excel")
                {
                    // A cached list of one header or fewer causes a fresh request with the loading
                    // panel shown.
                    if (loCarryForwardBrok.Count > 1)
                    {
                        this.IsLoading = false;
                        this.mSearchBox.GridControl.ShowLoadingPanel = false;
                        this.mSearchBox.GridControl.ItemsSource = loCarryForwardBrok;
                        return;
                    }
                    this.mSearchBox.GridControl.ShowLoadingPanel = true;
                    llLoading = true;
                }
                else if (cCalledFor == "Search" || cCalledFor == "Browse" || cCalledFor == "Excel")
                {
                    llLoading = true;
                }

                // The reply is handled by mClient_GetCarryForwardBrokerageViewCompleted.
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetCarryForwardBrokerageViewCompleted += new EventHandler<GetCarryForwardBrokerageViewCompletedEventArgs>(mClient_GetCarryForwardBrokerageViewCompleted);
                if (SearchRecord == true)
                {
                    mClient.GetCarryForwardBrokerageViewAsync(0, llLoading, SearchRecord, lcOowncode, cCalledFor, cCalledFor);
                }
                else
                {
                    mClient.GetCarryForwardBrokerageViewAsync(null, llLoading, SearchRecord, lcOowncode, cCalledFor, cCalledFor);
                }

            }
            catch (Exception e)
            {
                MessageHelper.Show("01~Error Description : " + e.Message + "Method : " + MethodInfo.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Handles replies from both FillRecords and FetchingRecord. It detaches through sender, so
        /// it leaves the client that raised it even if mClient has since been replaced. It applies
        /// roles, the rate limit and the header list, then binds by user state. Browse and Excel go
        /// to the search grid. Search fills the lookup and the slabs but not the header. Any other
        /// state binds the first header and its slabs, or shows "No Detail Found.".
        /// </summary>
        private void mClient_GetCarryForwardBrokerageViewCompleted(object sender, GetCarryForwardBrokerageViewCompletedEventArgs e)
        {
            ((MasterServiceClient)sender).GetCarryForwardBrokerageViewCompleted -= mClient_GetCarryForwardBrokerageViewCompleted;

            List<ListContainer> loList = null;

            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out loList))
            {
                RolesDet = e.RoleButton;
                Helper.RoleButton(crud, RolesDet);
                List<GetCarryForwardMaxBrokAllowed> loMaxBrokAllowed = DeCompressor.Execute<List<GetCarryForwardMaxBrokAllowed>>(loList[2].ListItem);

                loCarryForwardBrok = DeCompressor.Execute<List<GetCarryForwardBrokerage>>(loList[0].ListItem);

                if (!e.UserState.Equals("Search"))
                {
                    // Outside Search, a non-empty reply sets the record count from vCount (25
                    // sizes the pager for 25 records). Only "Normal" reinitialises the pager, so
                    // Fetching keeps the current page. An empty reply keeps the previous count.
                    if (loCarryForwardBrok.Count > 0) ln_MaxRecNo = e.vCount;
                    if (e.UserState.Equals("Normal")) myPager.InitializePager(ln_MaxRecNo);
                }

                // Only the first entry's MAXBROKALLOWED is used. An empty list keeps the previous
                // limit.
                if (loMaxBrokAllowed != null && loMaxBrokAllowed.Count > 0) lnMaxBrokAllowed = Convert.ToDouble(loMaxBrokAllowed[0].MAXBROKALLOWED);

                if (e.UserState.Equals("Browse"))
                {
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    mSearchBox.GridControl.ItemsSource = loCarryForwardBrok;
                }
                else if (e.UserState.Equals("Excel"))
                {
                    mSearchBox.GridControl.ItemsSource = loCarryForwardBrok;
                }
                else
                {

                    if (e.UserState.Equals("Search"))
                    {
                        lkpBrokCode.ItemsSource = DeCompressor.Execute<List<GetCarryForwardBrokerage>>(loList[0].ListItem);
                        lkpBrokCode.PopupWidth = 360;
                        lkpBrokCode.PopupHeight = 440;
                       
                        List<GetCarryForwardBrokerageDetails> lodataMdcx = DeCompressor.Execute<List<GetCarryForwardBrokerageDetails>>(loList[1].ListItem);
                        ObservableCollection<GetCarryForwardBrokerageDetails> loBroke2 = new ObservableCollection<GetCarryForwardBrokerageDetails>(lodataMdcx);
                        loBrowse22 = loBroke2;
                        GrConCFBrok.ItemsSource = loBrowse22;
                        lkpBrokCode.Focus();
                    }
                    else
                    {
                        if (loCarryForwardBrok.Count() > 0)
                        {
                            LayoutRoot.DataContext = loCarryForwardBrok[0];


                            if (loCarryForwardBrok[0].BROKDEFAULT == "Y")
                            { chkSetDefault.IsChecked = true; }
                            else
                            { chkSetDefault.IsChecked = false; }

                            List<GetCarryForwardBrokerageDetails> lodataMdcx = DeCompressor.Execute<List<GetCarryForwardBrokerageDetails>>(loList[1].ListItem);
                            ObservableCollection<GetCarryForwardBrokerageDetails> loBroke2 = new ObservableCollection<GetCarryForwardBrokerageDetails>(lodataMdcx);
                            loBrowse22 = loBroke2;
                            GrConCFBrok.ItemsSource = loBrowse22;
                        }
                        else
                        {

                            MessageHelper.Show("No Detail Found.", "No Data", MsgBoxBtnType.Ok);
                        }
                    }
                }


            }
            // The loading states are cleared on failure too, so a failed load does not leave the
            // busy indicator on.
            this.IsLoading = false;
            this.mSearchBox.GridControl.ShowLoadingPanel = false;
        }
        #endregion

        #region Function FetchingRecord = To Get Single records
        /// <summary>
        /// Loads the record at nRecordNo with an empty code and the user state "Fetching". The
        /// shared reply handler binds the header and slabs without resetting the pager.
        /// </summary>
        public void FetchingRecord(int? nRecordNo)
        {
            try
            {

                EnableDisableControls(true);
                this.IsLoading = true;
                string lcBrokCode = string.Empty;

                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetCarryForwardBrokerageViewCompleted += new EventHandler<GetCarryForwardBrokerageViewCompletedEventArgs>(mClient_GetCarryForwardBrokerageViewCompleted);
                mClient.GetCarryForwardBrokerageViewAsync(nRecordNo, false, false, lcBrokCode, "View", "Fetching");
            }
            catch (Exception e)
            {
                MessageHelper.Show("01~Error Description : " + e.Message + "Method : " + MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Function: EnableDisableControls TO enable/Diable Controls based on CRUD operation
        /// <summary>
        /// true locks the inputs and all four grid columns. false unlocks them and grid columns 1
        /// to 3. Column 0, the slab start, is never editable because it is derived from the
        /// previous end. Always returns null.
        /// </summary>
        public object EnableDisableControls(bool tcEnable)
        {
            ctxtBrokCode.IsReadOnly = tcEnable;
            ctxtBrokDescription.IsReadOnly = tcEnable;
            chkSetDefault.IsReadOnly = tcEnable;
            ntxtMinBrokerage.IsReadOnly = tcEnable;

            if (tcEnable == true)
            {
                GrConCFBrok.Columns[0].AllowEditing = DefaultBoolean.False;
                GrConCFBrok.Columns[1].AllowEditing = DefaultBoolean.False;
                GrConCFBrok.Columns[2].AllowEditing = DefaultBoolean.False;
                GrConCFBrok.Columns[3].AllowEditing = DefaultBoolean.False;
            }
            else
            {
                GrConCFBrok.Columns[0].AllowEditing = DefaultBoolean.False;
                GrConCFBrok.Columns[1].AllowEditing = DefaultBoolean.True;
                GrConCFBrok.Columns[2].AllowEditing = DefaultBoolean.True;
                GrConCFBrok.Columns[3].AllowEditing = DefaultBoolean.True;
            }


            return null;



        }
        #endregion

        #region Function: ValidateControls to validate Controls Before Save
        /// <summary>
        /// Collects every message into one text, then checks the slab chain, serialises the slabs
        /// into lcBrokdetail, and on any message cancels the crud transaction, shows the text and
        /// returns false. The serialisation runs even when validation fails.
        /// </summary>
        public bool ValidateControls()
        {
            bool llValidate = false;
            string lcMsg = "";
            llValidate = true;

            if (ctxtBrokCode.Text.Trim() == string.Empty)
            {
                lcMsg = "Brokerage Code Cannot be Left Empty" + Environment.NewLine;
            }
            if (string.IsNullOrWhiteSpace(ctxtBrokDescription.Text))
            {
                lcMsg = lcMsg + "Brokerage Description Cannot be Left Empty" + Environment.NewLine;
            }
            // A blank minimum brokerage is accepted. Only a parsed value below zero is reported.
            if (!string.IsNullOrWhiteSpace(ntxtMinBrokerage.Text) && Convert.ToDouble((ntxtMinBrokerage.Text.ToString() == "" ? "0" : ntxtMinBrokerage.Text)) < 0.00)
            {
                lcMsg = lcMsg + "Minimum Daily Brokerage cannot be Less than Zero" + Environment.NewLine;
            }

            if (GrConCFBrok.VisibleRowCount == 0)
            {
                lcMsg = lcMsg + "No Brokerage Slab Details Has been Added" + Environment.NewLine;
            }
            // Commits the cell being edited so its value is read in the checks below.
            GrConCFBrok.View.CommitEditing();
            bool gotoerror = false;
            double dblclkEndRs = 0.00;
            // Each row's end + 1 must equal the next row's start, e.g. 1..1000 then 1001..99999
            // passes, while 1..1000 then 1002.. stops the loop. A broken chain and an over-limit
            // "%" rate both stop the loop and produce the same maximum-brokerage message.
            for (int i = 0; i <= GrConCFBrok.VisibleRowCount - 1; i++)
            {
                dblclkEndRs = (Double)GrConCFBrok.GetCellValue(i, GrConCFBrok.Columns[1]);
                if (i + 1 <= GrConCFBrok.VisibleRowCount - 1)
                {
                    if ((double)GrConCFBrok.GetCellValue(i + 1, GrConCFBrok.Columns[0]) != dblclkEndRs + 1.00)
                    {
                        gotoerror = true;
                        break;
                    }
                }

                double dblclkBrokRate = (Double)GrConCFBrok.GetCellValue(i, "BROKRATE");
                string dblclkBrokRs = (string)GrConCFBrok.GetCellValue(i, "BROKRS");
                // Only "%" rows are compared with the limit. "Rs." rows and a zero limit are not
                // checked.
                if (lnMaxBrokAllowed != 0)
                {
                    if (dblclkBrokRate > lnMaxBrokAllowed && dblclkBrokRs == "%")
                    {
                        gotoerror = true;
                        break;
                    }
                }

            }
            if (gotoerror)
            {
                lcMsg = lcMsg + "Maximum Brokerage Allowable Exceeds Limit Specified in Software Behaviour Panel" + Environment.NewLine;
            }
            else
            {
                // After a loop that ran to the end, dblclkEndRs holds the last row's end, so a
                // schedule ending at 50000 adds the missing-99999 message. With no rows it stays 0
                // and the message is added too.
                if (!(dblclkEndRs == MAXLIMITRS)) { lcMsg = lcMsg + "End Slab Rate of Rs 99999 not entered" + Environment.NewLine; }

            }

            string pnAutoSrNo = string.Empty;
            lcBrokdetail = string.Empty;

            // Each row becomes "start~end~rate~type~serial~|", e.g. "1~1000~0.05~%~~|" for an
            // inserted row, and the rows are joined in grid order.
            for (int i = 0; i <= GrConCFBrok.VisibleRowCount - 1; i++)
            {
                string StarRs;
                string endrs;
                string opbrokrs;
                string brokrs;
                string opbrokrsType;
                string brokrsType;
                StarRs = string.Empty;
                endrs = string.Empty;
                opbrokrs = string.Empty;
                brokrs = string.Empty;
                opbrokrsType = string.Empty;
                brokrsType = string.Empty;
                StarRs = GrConCFBrok.GetCellValue(i, GrConCFBrok.Columns[0]).ToString().Trim();
                endrs = GrConCFBrok.GetCellValue(i, GrConCFBrok.Columns[1]).ToString().Trim();
                opbrokrs = GrConCFBrok.GetCellValue(i, GrConCFBrok.Columns[2]).ToString().Trim();
                brokrsType = GrConCFBrok.GetCellValue(i, GrConCFBrok.Columns[3]).ToString().Trim();

                // Only updates send the serial number from column 4 (blank when empty). Inserts
                // always send an empty serial.
                if (CurrCRUDState.ToString() == "Updated")
                {
                    if (GrConCFBrok.GetCellValue(i, GrConCFBrok.Columns[4]) == null)
                    {
                        pnAutoSrNo = "";

                    }
                    else
                    {
                        pnAutoSrNo = GrConCFBrok.GetCellValue(i, GrConCFBrok.Columns[4]).ToString().Trim();
                    }
                }
                else
                {
                    pnAutoSrNo = "";
                }

                lcBrokdetail = lcBrokdetail + StarRs + "~" + endrs + "~" + opbrokrs + "~" + brokrsType + "~" + pnAutoSrNo + "~" + "|";


            }


            // Any message makes the save fail. The crud transaction is cancelled before the
            // messages are shown.
            if (lcMsg != "")
            {
                crud.CancelTransaction();
                MessageHelper.Show(lcMsg);
                llValidate = false;
            }
            else
            {
                llValidate = true;
            }

            return llValidate;
        }

        #endregion


        #region Function Assign : Create and Assign data to class
        /// <summary>
        /// Builds the request from the inputs and the captured firm and year. The user action is
        /// the first letter of CurrCRUDState ("Inserted" gives "I", "Updated" "U", "Deleted" "D"),
        /// so the state must be set before this runs, because an empty state makes Substring throw.
        /// The slab detail is lcBrokdetail from the last validation.
        /// </summary>
        private CarryForwardBrokerageParam Assign()
        {
            string lcbrokcode = ctxtBrokCode.Text;
            string lcbrokname = ctxtBrokDescription.Text;
            string lcbrokdefault;
            lcbrokdefault = chkSetDefault.IsChecked == true ? "Y" : "N";
            double lnContBrok = 0.00;
            if (!string.IsNullOrWhiteSpace(ntxtMinBrokerage.Text)) lnContBrok = Convert.ToDouble(ntxtMinBrokerage.Text.ToString());
            CarryForwardBrokerageParam loContrlParam;
            loContrlParam = new CarryForwardBrokerageParam
            {
                icfirmnumber = lcFirmumber,
                icfinancialyear = lcFinancialYear,
                icuseraction = Convert.ToString(CurrCRUDState).Substring(0, 1),
                icbrokcode = lcbrokcode,
                icbrokname = lcbrokname,
                icbrokdefault = lcbrokdefault,
                incontractbrok = lnContBrok,
                icbrokdetail = lcBrokdetail,


            };
            return loContrlParam;
        }
        #endregion
        #region myPager_PagerIndexChanged: Fetch Record based on current record no.
        /// <summary>
        /// Each pager move stores the new position and fetches that record.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DataPagerPageIndexChangedEventArgs e)
        {

            ln_RecNo = e.NewValue;
            FetchingRecord(ln_RecNo);

        }
        #endregion

        public string GetTitle()
        {
            return "Carry Forward Brokerage";
        }
       
        public Control DefaultFocusableControl
        {
            get { return ctxtBrokCode; }
        }

        /// <summary>
        /// Aborts both service clients, detaches the handlers this control attached, and nulls its
        /// fields, grid, layout and content. The control cannot be used again afterwards.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetCarryForwardBrokerageViewCompleted -= new EventHandler<GetCarryForwardBrokerageViewCompletedEventArgs>(mClient_GetCarryForwardBrokerageViewCompleted);
                mClient.GetCarryForwardBrokerageUpdateCompleted -= new EventHandler<GetCarryForwardBrokerageUpdateCompletedEventArgs>(mClient_GetCarryForwardBrokerageUpdateCompleted);
                mClient.GetCarryForwardBrokerageBrowseCompleted -= new EventHandler<GetCarryForwardBrokerageBrowseCompletedEventArgs>(mClient_GetCarryForwardBrokerageBrowseCompleted);
            }
            if (mDos != null)
            {
                mDos.Abort();
                mDos.GetDosCarryForwardBrokerageCompleted -= new EventHandler<ReportDataProxy.GetDosCarryForwardBrokerageCompletedEventArgs>(mDos_GetDosCarryForwardBrokerageCompleted);
            }
            if (mSearchBox != null)
            {
                mSearchBox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
            }
            if (dxWindow != null)
            {
                dxWindow.Closed -= new EventHandler(dxBillPrint_Closed);
            }
            this.Loaded -= new RoutedEventHandler(UserControl_Loaded);
            myPager.PagerIndexChanged -= new MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            lkpBrokCode.PopupClosed -= new ClosePopupEventHandler(lkpCFBrokCode_PopupClosed);
            grVwCFBrok.HiddenEditor -= new EditorEventHandler(grVwCFBrok_HiddenEditor);
            grVwCFBrok.FocusedColumnChanged -= new FocusedColumnChangedEventHandler(grVwCFBrok_FocusedColumnChanged);
            grVwCFBrok.ShowingEditor -= new DevExpress.Xpf.Grid.ShowingEditorEventHandler(grVwCFBrok_ShowingEditor);
            grVwCFBrok.CellValueChanged -= grVwCFBrok_CellValueChanged;

            grVwCFBrok = null;
            GrConCFBrok.ItemsSource = null;
            GrConCFBrok = null;
            dxWindow = null;
            _PrintOptionsSC = null;
            loBrowse22 = null; mSearchBox = null;
            usrReportCarryForwardBrokerage = null;
            // The chained assignment zeroes ln_RecNo, CurrentRecordNumber and ln_MaxRecNo.
            MAXLIMITRS = lnMaxBrokAllowed = 0; ln_MaxRecNo = (int)(CurrentRecordNumber = ln_RecNo = 0);
            lcBrokCode = lcBrokdetail = lcFinancialYear = lcFirmumber = null;
            llNewRow = false;
            loCarryForwardBrok = null;
            CurrCRUDState = null;
            mClient = null; mDos = null; RolesDet = null;
            _CurrCRUDControl = null; LayoutRoot = null; DataContext = null; Content = null;

        }

        /// <summary>
        /// Fills the shortcut help table with each action's name, key and description. Only the
        /// Add, Edit and Delete entries carry a fourth value.
        /// </summary>
        private void ShortCutBind()
        {

            List<AppControls.tbllds> loObject = new List<AppControls.tbllds>();
            loObject.Add(new AppControls.tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "CARRYBROKADD" });
            loObject.Add(new AppControls.tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "CARRYBROKEDIT" });
            loObject.Add(new AppControls.tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "CARRYBROKDEL" });
            loObject.Add(new AppControls.tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            loObject.Add(new AppControls.tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            loObject.Add(new AppControls.tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            loObject.Add(new AppControls.tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            loObject.Add(new AppControls.tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            loObject.Add(new AppControls.tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            ShortcutKeyInfo.FillGrid(loObject,true);
        }

    }
}
