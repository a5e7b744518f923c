/*
 * Maintains ISIN master records on one form. A pager steps through the list loaded from the master
 * service, and the shared CRUD button bar drives add, edit, delete and save through a single
 * service call. The constructor wires the button bar's delegates, fills the shortcut grid and
 * starts the asynchronous "All" load; that load's completion handler fills _listISIN, sizes the
 * pager and shows the first record. AddEditBtn (0 view, 1 add, 2 edit) and CurrCRUDState are
 * shared state: they decide which lookup the search dialog shows, which list FetchingRecord reads
 * and what Assign sends. Each service call creates a fresh client and attaches a completion
 * handler, which that handler removes again; browse, Excel export and printing reuse the loaded
 * list or ask the report services for a zipped result.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.Reflection;
using AppControls;
using Model;
using DevExpress.Xpf.Grid;
using DevExpress.Printing;
using TalteTra;
using FenraTo.CustomControl;
using DevExpress.Xpf.Editors.DataPager;
using DevExpress.Xpf.Editors;
using FenraTo.AddonProxy;
using FenraTo.MasterProxy;
using FenraTo.ReportDataProxy;
using FenraTo.Web.Reports;

namespace FenraTo.Master.GeneralMaster
{
    /// <summary>
    /// Interaction logic for ISINMaster.xaml
    /// </summary>
    public partial class ISINMaster : BaseControl, IBaseControl
    {
        /// <summary>
        /// Records paged on the form. FetchingRecord indexes it by zero-based position, and the
        /// insert duplicate checks search it.
        /// </summary>
        List<GetListISINMaster> _listISIN = new List<GetListISINMaster>();
        /// <summary>
        /// Filled only by the search dialog's "SearchWindow" load and used as that dialog's source,
        /// so filtering inside the dialog never replaces the paged list.
        /// </summary>
        List<GetListISINMaster> _listISINSearch = new List<GetListISINMaster>();
        /// <summary>
        /// Firm rows arrive as the second container of every ISIN details load. The company lookups
        /// pick the row whose CUSERFIRMCODE matches the current firm number to choose the company
        /// list type.
        /// </summary>
        List<GetFirmMaster> _Firmname = new List<GetFirmMaster>();
        /// <summary>
        /// Company rows from the company list service. In add mode FetchingRecord reads code and
        /// name from this list instead of _listISIN, using the index picked in the search dialog.
        /// </summary>
        List<GetCompanyListTbl> _Companylist = new List<GetCompanyListTbl>();
        List<tbllds> lstShortcutInfo = new List<tbllds>();


        /// <summary>
        /// Rebuilt from scratch by every Assign call, so no value carries over from an earlier save
        /// or delete.
        /// </summary>
        ISINMasterParam ISINParam = new ISINMasterParam();
        /// <summary>
        /// Decompressed containers from the latest service result. Index 0 holds the main rows, and
        /// for ISIN details index 1 holds the firm rows.
        /// </summary>
        List<ListContainer> mContainer = null;
        /// <summary>
        /// Browse grid host, and also the helper whose Generate call builds the search dialog's
        /// columns; Browse replaces the instance each time.
        /// </summary>
        SearchBox mSearchBox = new SearchBox();
        /// <summary>
        /// One search dialog kept for the control's lifetime. Its Closed and SearchDone handlers
        /// are attached once in the constructor, and search_Closed keeps SearchDone at a single
        /// subscription.
        /// </summary>
        LDSearchWindow search = new LDSearchWindow();
        BaseDXWindow dxWindow = null;
        PrintOptionsSC _PrintOptionsSC = null;
        ReportISINMaster _ISINReport = null;
        GetListISINMaster oSelected = null;
        /// <summary>
        /// Set true when the view-mode search dialog reloads data. FetchingRecord consumes it and
        /// resets it to false.
        /// </summary>
        bool SearchBind;
        /// <summary>
        /// Mirrors the default checkbox as 1 or 0; Assign turns 1 into "Y" and anything else into
        /// "N".
        /// </summary>
        int nchkdefault = 0;
        /// <summary>
        /// ln_RecNo is the zero-based index into _listISIN that the pager shows, displayed to the
        /// user as ln_RecNo + 1. ln_MaxRecNo is the record count used to size the pager.
        /// </summary>
        int ln_RecNo = 1, ln_MaxRecNo = 0;
        /// <summary>
        /// Form mode: 0 view, 1 add, 2 edit. Every ISIN details completion resets it to 0.
        /// </summary>
        int AddEditBtn = 0;
        public string SecurityName;
        /// <summary>
        /// ISIN code on screen when Edit began. Assign sends it as the existing key so an edit can
        /// change the ISIN code itself.
        /// </summary>
        string EditIsinCode = string.Empty;
        /// <summary>
        /// Holds "Inserted", "Updated", "Deleted" or empty. Its first letter becomes the user
        /// action code, and the full word is sent with the save call and shown in the success
        /// message.
        /// </summary>
        string CurrCRUDState = string.Empty;
        string sRepHdr = string.Empty;
        string lcFieldname = string.Empty, lcColorStyle = string.Empty, lcStr = string.Empty;
        string lcFieldHeader = string.Empty, lcFieldName = string.Empty, lnColumnWidth = string.Empty, lcDataType = string.Empty, lcColumnVisible = string.Empty, lcColumnSummary = string.Empty;
        /// <summary>
        /// tcMainstring is a filter clause built from the search dialog's radio label and passed to
        /// the list services. lcFilter holds that label.
        /// </summary>
        string tcMainstring = string.Empty, lcFilter = string.Empty;

        /// <summary>
        /// Each client field is replaced by a new client on every call that uses it. Dispose aborts
        /// whichever instance is current.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        MasterServiceClient mClient = null;
        MyServiceClient mWindow = null;

        /// <summary>
        /// InitializeComponent must run before btnBasic and the pager are touched. FillViewData
        /// only starts the load, so the fields stay empty until its completion handler runs.
        /// </summary>
        public ISINMaster()
        {
            AllowMultipleInstance = false;
            this.InitializeComponent();
            _CurrCRUDControl = btnBasic;
            CrudNavigation();
            ShortCutBind();
            FillViewData();
            // These subscriptions are made once. RadioButtonChecked is instead attached per dialog
            // opening and detached in search_Closed.
            search.Closed += new EventHandler(search_Closed);

            search.SearchDone += new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
        }
        #region Methods

        #region CRUD, Shortcut
        /// <summary>
        /// Connects the button bar's delegates to this form. Add, edit and delete set CurrCRUDState
        /// before calling their handler because Assign and SaveClick read it. Save leaves the state
        /// alone, so it keeps the mode chosen by the earlier Add or Edit.
        /// </summary>
        void CrudNavigation()
        {
            btnBasic.AddFunc = () => { CurrCRUDState = "Inserted"; btnBasic_AddClick(null, null); return true; };
            btnBasic.EditFunc = () => { CurrCRUDState = "Updated"; btnBasic_EditClick(null, null); return true; };
            btnBasic.DeleteFunc = () => { CurrCRUDState = "Deleted"; btnBasic_DeleteClick(null, null); return true; };
            btnBasic.SaveFunc = () => { btnBasic_SaveClick(null, null); return true; };
            btnBasic.ExcelFunc = () => { btnBasic_ExcelClick(null, null); return true; };
            btnBasic.BrowseFunc = () => { btnBasic_BrowseClick(null, null); return true; };
            // Search and Print clear the state, so the browse double-click check no longer sees an
            // add or edit mode.
            btnBasic.SearchFunc = () => { CurrCRUDState = string.Empty; btnBasic_SearchClick(null, null); return true; };
            btnBasic.PrintFunc = () => { CurrCRUDState = string.Empty; btnBasic_PrintClick(null, null); return true; };
            // Cancel reloads everything. The reload's completion resets AddEditBtn to 0, locks the
            // inputs and shows the first record again.
            btnBasic.CancelFunc = () => { FillViewData(); return true; };
            btnBasic.InfoFunc = () => { InfoClick(); return true; };
            // The button bar calls Validate itself; a false result comes with the validation error
            // shown.
            btnBasic.ValidateFunc = Validate;
        }

        /// <summary>
        /// Checks the whole control as one element and reports failures through ShowValidationError
        /// before returning false.
        /// </summary>
        bool Validate()
        {
            if (!MyValidationHelper.IsValid(this, new FrameworkElement[] { this }))
            {
                ShowValidationError();
                return false;
            }
            return true;
        }

        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        #endregion

        /// <summary>
        /// Each row holds the action name, its key chord and a description. Only add, edit and
        /// delete carry a fourth code. The list is handed to the shortcut grid at once.
        /// </summary>
        void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "ISINDETAILADD" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "ISINDETAILEDIT" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "ISINDETAILDEL" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }

        #region View Data

        #region FillData
        /// <summary>
        /// Clears the CRUD state and requests every ISIN row with an empty filter. The "All" user
        /// state tells the completion handler to replace _listISIN and reset the pager, instead of
        /// feeding the search dialog.
        /// </summary>
        void FillViewData()
        {
            CurrCRUDState = string.Empty;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetISINMasterDetailsCompleted += new EventHandler<FenraTo.MasterProxy.GetISINMasterDetailsCompletedEventArgs>(mClient_GetISINMasterDetailsCompleted);
            string isinfilter = string.Empty;
            mClient.GetISINMasterDetailsAsync(isinfilter, "All");
            IsLoading = true;
        }
        #endregion

        #region Assign


        /// <summary>
        /// Builds the save or delete parameters from the current fields. The action code is the
        /// first letter of CurrCRUDState, so "Inserted" gives "I", "Updated" gives "U" and
        /// "Deleted" gives "D". The state must be non-empty here, because Substring(0, 1) on an
        /// empty string throws.
        /// </summary>
        ISINMasterParam Assign()
        {
            ISINParam = new ISINMasterParam();
            ISINParam.icfirmnumber = CurrentCompany.Firmnumber;
            ISINParam.icuseraction = Convert.ToString(CurrCRUDState).Substring(0, 1);
            ISINParam.icscripcode = ctxtSecuritycode.Text;

            // On update the old code goes in icisincode and the new one in icnewisincode. For
            // example, editing ABC1 to ABC2 sends icisincode "ABC1" and icnewisincode "ABC2".
            if (Convert.ToString(CurrCRUDState) == "Updated")
            {
                ISINParam.icnewisincode = this.ctxtIsincode.Text.Trim();
                ISINParam.icisincode = EditIsinCode.Trim();
            }
            else
            {
                ISINParam.icisincode = this.ctxtIsincode.Text.Trim();
            }

            // An empty ISIN type is sent as a single space, not as an empty string.
            ISINParam.icisintype = (ctxtIsintype.Text == string.Empty) ? " " : ctxtIsintype.Text;
            ISINParam.icisindefault = Convert.ToString((nchkdefault == 1) ? "Y" : "N");
            return ISINParam;
        }
        #endregion

        #region TextBoxEn
        /// <summary>
        /// Locks every input. Runs after each full reload, so the form returns to read-only view
        /// mode.
        /// </summary>
        void TextBoxEn()
        {
            this.ctxtSecuritycode.IsEnabled = false;
            this.ctxtSecurityname.IsReadOnly = true;
            this.ctxtIsincode.IsReadOnly = true;
            this.ctxtIsintype.IsReadOnly = true;
            lchkIsindefault.IsEnabled = false;
        }
        #endregion

        #region AddFunction

        /// <summary>
        /// Enters add mode. The pager is disabled so paging cannot overwrite the fields being
        /// typed. Also runs after a successful insert to give a blank form for the next entry.
        /// </summary>
        void AddFunction()
        {
            myPager.IsEnabled = false;
            AddEditBtn = 1;
            ctxtSecuritycode.IsEnabled = true;
            // Focus is deferred through the dispatcher so it applies after the current input
            // handling finishes.
            Dispatcher.BeginInvoke(() => { ctxtSecuritycode.Focus(); });
            ctxtSecurityname.IsReadOnly = true;
            ctxtIsincode.IsReadOnly = false;
            ctxtIsintype.IsReadOnly = false;
            lchkIsindefault.IsEnabled = true;

            ctxtSecuritycode.Text = string.Empty;
            ctxtSecurityname.Text = string.Empty;
            ctxtIsincode.Text = string.Empty;
            ctxtIsintype.Text = string.Empty;
            lchkIsindefault.IsChecked = false;
            // Reset to match the unchecked box, since setting IsChecked here is not relied on to
            // update the flag.
            nchkdefault = 0;
        }
        #endregion

        #region FetchingRecord
        /// <summary>
        /// Copies one record into the fields by zero-based index. Add mode reads _Companylist and
        /// fills only code and name. View mode reads _listISIN when the index is in range. Edit
        /// mode (2), or an out-of-range index, leaves the fields untouched.
        /// </summary>
        void FetchingRecord(int nRecordNo)
        {
            // In add mode the index comes from the search grid's list index, so it must point into
            // the _Companylist that was shown there.
            if (AddEditBtn == 1)
            {
                ctxtSecuritycode.Text = _Companylist[nRecordNo].OOWNCODE;
                ctxtSecurityname.Text = _Companylist[nRecordNo].FIBSACCT;
            }
            else if (nRecordNo < _listISIN.Count && AddEditBtn == 0 && SearchBind == false)
            {
                ctxtSecuritycode.Text = _listISIN[nRecordNo].OOWNCODE;
                ctxtSecurityname.Text = _listISIN[nRecordNo].FIBSACCT;
                ctxtIsincode.Text = _listISIN[nRecordNo].ISINCODE;
                ctxtIsintype.Text = _listISIN[nRecordNo].ISINTYPE;
                // Default flags come from the service as Y/N, True/False or 1/0. A value in none
                // of these forms leaves the checkbox and nchkdefault as they were.
                if (_listISIN[nRecordNo].ISINDEFAULT == "Y" || _listISIN[nRecordNo].ISINDEFAULT == "True" || _listISIN[nRecordNo].ISINDEFAULT == "1")
                {
                    nchkdefault = 1;
                    lchkIsindefault.IsChecked = true;
                }

                if (_listISIN[nRecordNo].ISINDEFAULT == "N" || _listISIN[nRecordNo].ISINDEFAULT == "False" || _listISIN[nRecordNo].ISINDEFAULT == "0")
                {
                    nchkdefault = 0;
                    lchkIsindefault.IsChecked = false;
                }

            }
            else if (nRecordNo < _listISIN.Count && AddEditBtn == 0 && SearchBind == true)
            {
                // Same copy as the view branch above. This branch runs when the record was picked
                // from a search-dialog reload, and it clears SearchBind afterwards.
                ctxtSecuritycode.Text = _listISIN[nRecordNo].OOWNCODE;
                ctxtSecurityname.Text = _listISIN[nRecordNo].FIBSACCT;
                ctxtIsincode.Text = _listISIN[nRecordNo].ISINCODE;
                ctxtIsintype.Text = _listISIN[nRecordNo].ISINTYPE;
                if (_listISIN[nRecordNo].ISINDEFAULT == "Y" || _listISIN[nRecordNo].ISINDEFAULT == "True" || _listISIN[nRecordNo].ISINDEFAULT == "1")
                {
                    nchkdefault = 1;
                    lchkIsindefault.IsChecked = true;
                }

                if (_listISIN[nRecordNo].ISINDEFAULT == "N" || _listISIN[nRecordNo].ISINDEFAULT == "False" || _listISIN[nRecordNo].ISINDEFAULT == "0")
                {
                    nchkdefault = 0;
                    lchkIsindefault.IsChecked = false;
                }
                // Cleared so that later pager moves take the plain view branch.
                SearchBind = false;
            }
        }
        #endregion

        #region GenerateBrowseWindow

        /// <summary>
        /// Sets up the browse box's five columns. The header, width, type, name, visibility and
        /// summary arrays are matched by position, so they must stay the same length and order.
        /// </summary>
        void GenerateBrowseWindow()
        {
            // Drops any filter left over from an earlier browse or export.
            mSearchBox.GridControl.FilterString = string.Empty;
            mSearchBox.Width = 950;
            mSearchBox.SetReportCode("516");
            mSearchBox.SearchTitle = "Browse ISIN Master Data";
            mSearchBox.SetTitle("Browse ISIN Master Data");
            mSearchBox.SetFieldHeader(new string[] { "Scrip Code", "Security Name", "ISIN Code", "ISIN Type", "Default ISIN" });
            mSearchBox.SetColumnWidth(new string[] { "80", "130", "105", "60", "50" });
            mSearchBox.SetDataType(new string[] { "C", "C", "C", "C", "C" });
            mSearchBox.SetFieldName(new string[] { "OOWNCODE", "FIBSACCT", "ISINCODE", "ISINTYPE", "ISINDEFAULT" });
            mSearchBox.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y", "Y" });
            mSearchBox.SetColumnSummary(new string[] { "N", "N", "N", "N", "N" });
        }
        #endregion

        #region SearchGridColumnGenerator

        /// <summary>
        /// Builds pipe-separated column definitions for the search dialog from the mode. Add mode
        /// gets two company columns and view mode gets five ISIN columns. Edit mode builds none,
        /// and ClientBtn_Click never opens the dialog then.
        /// </summary>
        void SearchGridColumnGenerator()
        {
            search.Columns.Clear();
            search.GridControl.FilterString = string.Empty;
            lcFieldHeader = string.Empty;
            lcFieldName = string.Empty;
            lnColumnWidth = string.Empty;
            lcDataType = string.Empty;
            lcColumnVisible = string.Empty;
            lcColumnSummary = string.Empty;
            search.Title = "Account Search";
            // Company lookup for add mode; these field names must match the GetCompanyListTbl rows
            // that the company list completion loads.
            if (AddEditBtn == 1)
            {
                lcFieldHeader = "Scrip Code| Security Name";
                lcFieldName = "OOWNCODE|FIBSACCT";
                lcColumnVisible = "Y|Y";
                lnColumnWidth = "150|500";
                lcDataType = "C|C";
                lcColumnSummary = "N|N";
                mSearchBox.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, search.GridControl, "");
            }
            // ISIN search for view mode; these field names must match GetListISINMaster, which the
            // "SearchWindow" load supplies.
            if (AddEditBtn == 0)
            {
                lcFieldHeader = "Scrip Code| Security Name| ISIN Code| ISIN Type|Default ISIN";
                lcFieldName = "OOWNCODE|FIBSACCT|ISINCODE|ISINTYPE|ISINDEFAULT";
                lcColumnVisible = "Y|Y|Y|Y|Y";
                lnColumnWidth = "120|300|150|150|70";
                lcDataType = "C|C|C|C|C";
                lcColumnSummary = "N|N|N|N|N";
                mSearchBox.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, search.GridControl, "");

            }

        }
        #endregion


        #endregion

        #endregion
        #region UIFunctions

        #region btnBasic

        /// <summary>
        /// Logs the action, attaches the radio handler and opens the dialog modally. No rows load
        /// until a radio button is chosen. search_Closed detaches the radio handler, so repeated
        /// openings do not stack it.
        /// </summary>
        private void btnBasic_SearchClick(object sender, BasicButtonArgs e)
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
            mOptionHistory.OptionHistoryAsync("Master - General Master I", "ISIN Master - Search Click", 53, null);

            search.RadioButtonChecked += new EventHandler(search_RadioButtonChecked);
            SearchGridColumnGenerator();
            search.ShowDialog();
        }

        /// <summary>
        /// Exports the loaded list sorted by security name. The browse box is opened only to host a
        /// grid the exporter can read, and it is closed again whatever the result.
        /// </summary>
        private void btnBasic_ExcelClick(object sender, BasicButtonArgs e)
        {
            SearchBind = false;
            if (_listISIN != null && _listISIN.Count > 0)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Master - General Master I", "ISIN Master - Excel Click", 53, null);
                GenerateBrowseWindow();
                mSearchBox.Open(true);
                // The sorted copy is what the exporter sees; _listISIN itself keeps its order.
                mSearchBox.GridControl.ItemsSource = _listISIN.OrderBy(x => x.FIBSACCT).ToList();
                // VisibleRowCount is read right after binding to confirm that the grid actually
                // holds rows before exporting.
                if (mSearchBox.GridControl.VisibleRowCount > 0)
                {
                    Cursor = System.Windows.Input.Cursors.Wait;
                    sRepHdr = "ISIN Master Details For F.Y." + CurrentCompany.FinancialYear;
                    // Pipe-terminated lists that pair field names with colour styles by position;
                    // here only FIBSACCT is styled, in Cyan.
                    lcFieldname = "FIBSACCT" + "|";
                    lcColorStyle = "Cyan" + "|";
                    lcStr = ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "ISINMaster", "ISINMaster", sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion);
                    // A non-empty string returned by the exporter is shown to the user.
                    if (!string.IsNullOrWhiteSpace(lcStr))
                        MessageHelper.Show(lcStr, "Excel");
                    Cursor = System.Windows.Input.Cursors.Arrow;
                }
                else
                {
                    MessageHelper.Show("No records found for Export to Excel");
                }
                mSearchBox.Close();
            }
            else
            {
                MessageHelper.Show("No records found for Export to Excel", "Excel");
            }
        }

        /// <summary>
        /// Opens the print options popup only when records are loaded. The OK button continues in
        /// _ISINReport_OkClickEvent.
        /// </summary>
        private void btnBasic_PrintClick(object sender, BasicButtonArgs e)
        {

            if (_listISIN != null && _listISIN.Count > 0)
            {
                _ISINReport = new ReportISINMaster();
                _ISINReport.OkClickEvent += new EventHandler(_ISINReport_OkClickEvent);


                dxWindow = new BaseDXWindow()
                {
                    _CurrActionControl = _ISINReport.BaicBtn,
                    Width = 610,
                    Top = 0,
                    Left = 0,
                    KeepPosition = false,
                    AnimationType = WindowAnimationType.DropUp,
                    Title = "ISIN Master Printing",
                    Content = _ISINReport
                };

                dxWindow.Closed += new EventHandler(dxWindow_Closed);
                dxWindow.Show();
            }
            else
            {
                MessageHelper.Show("No records found for Print", "Print");
            }
        }

        /// <summary>
        /// Clears the reference so a later print creates a fresh window.
        /// </summary>
        void dxWindow_Closed(object sender, EventArgs e)
        {
            dxWindow = null;
        }

        /// <summary>
        /// Receives the chosen print options as the sender. Output index 2 goes to the report data
        /// service and is rendered locally as ISINReport. Every other index goes to the master
        /// service and is printed by PrintFactory.
        /// </summary>
        void _ISINReport_OkClickEvent(object sender, EventArgs e)
        {
            _PrintOptionsSC = (PrintOptionsSC)sender;
            dxWindow.Content = null;//For closing user control in popup this is required
            dxWindow.Close();

            if (_PrintOptionsSC.OutputIndex != 2)
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetDosISINMasterCompleted += new EventHandler<FenraTo.MasterProxy.GetDosISINMasterCompletedEventArgs>(mClient_GetDosISINMasterCompleted);
                // The boolean options are sent as 1 or 0. The current Telnofen value goes last, as
                // in the report-data branch.
                mClient.GetDosISINMasterAsync(_PrintOptionsSC.cFileName, _PrintOptionsSC.AlphaSelFrom, _PrintOptionsSC.AlphaSelTo,
                _PrintOptionsSC.CompNameFrom, _PrintOptionsSC.CompNameTo, _PrintOptionsSC.UdsSelTxt, _PrintOptionsSC.NoofCopies, _PrintOptionsSC.OutputIndex,
                _PrintOptionsSC.IsReportOrderAlpha == true ? 1 : 0, _PrintOptionsSC.IsRangeSelected == true ? 1 : 0, _PrintOptionsSC.IsCompanyEntire == true ? 1 : 0,
                _PrintOptionsSC.IsClientEntire == true ? 1 : 0, _PrintOptionsSC.IsAlphabeticalSelected == true ? 1 : 0, CurrentCompany.Telnofen);
            }
            else
            {
                mWindow = ServiceFactory.CreateMyReportsClient();
                mWindow.GetDosISINMasterCompleted += new EventHandler<FenraTo.ReportDataProxy.GetDosISINMasterCompletedEventArgs>(mWindow_GetDosISINMasterCompleted);
                mWindow.GetDosISINMasterAsync(_PrintOptionsSC.cFileName, _PrintOptionsSC.AlphaSelFrom, _PrintOptionsSC.AlphaSelTo,
                _PrintOptionsSC.CompNameFrom, _PrintOptionsSC.CompNameTo, _PrintOptionsSC.UdsSelTxt, _PrintOptionsSC.NoofCopies, _PrintOptionsSC.OutputIndex,
                _PrintOptionsSC.IsReportOrderAlpha == true ? 1 : 0, _PrintOptionsSC.IsRangeSelected == true ? 1 : 0, _PrintOptionsSC.IsCompanyEntire == true ? 1 : 0,
                _PrintOptionsSC.IsClientEntire == true ? 1 : 0, _PrintOptionsSC.IsAlphabeticalSelected == true ? 1 : 0, CurrentCompany.Telnofen);
            }
            // Cleared by whichever completion handler receives the reply.
            IsLoading = true;

        }

        /// <summary>
        /// For an insert, rejects ISIN codes already in the loaded list. A match on both scrip and
        /// ISIN shows "Duplicate ISIN Code". The second check is reached only when no such pair
        /// exists, so a match there means the ISIN belongs to another scrip. Updates and deletes
        /// skip both checks.
        /// </summary>
        private void btnBasic_SaveClick(object sender, BasicButtonArgs e)
        {

            if (Convert.ToString(CurrCRUDState) == "Inserted")
            {
                // Both sides are trimmed, and the comparison is case-sensitive.
                if (_listISIN.Any(x => x.OOWNCODE.Trim() == ctxtSecuritycode.Text.Trim() && x.ISINCODE.Trim() == ctxtIsincode.Text.Trim()))
                {
                    // A rejected insert cancels the button bar's transaction and returns before
                    // any service call is made.
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Duplicate ISIN Code", "ISIN Details", ctxtIsincode);
                    return;
                }
                //An ISIN code already used for a different security code is not allowed

                if (_listISIN.Any(x => x.ISINCODE.Trim() == ctxtIsincode.Text.Trim()))
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Isin Code already exist for other Scrip in the Master", "Duplicate ISIN Account Names", ctxtIsincode);

                    return;
                }
            }

            // Nothing is sent unless both the scrip code and the ISIN code are non-empty; no
            // message is shown in that case.
            if (!string.IsNullOrEmpty(ctxtSecuritycode.Text) && !string.IsNullOrEmpty(ctxtIsincode.Text))
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetExProcISINMastCompleted += new EventHandler<FenraTo.MasterProxy.GetExProcISINMastCompletedEventArgs>(mClient_GetExProcISINMastCompleted);
                // Assign runs at call time, so it reads the fields as they stand when Save is
                // pressed.
                mClient.GetExProcISINMastAsync(Assign(), Convert.ToString(CurrCRUDState));
                IsLoading = true;
            }
        }

        /// <summary>
        /// Each browse creates a new SearchBox in its own tab. Double-clicking a row sends the user
        /// back to the form through mSearchBox_GridDoubleClickHandler.
        /// </summary>
        private void btnBasic_BrowseClick(object sender, BasicButtonArgs e)
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
            mOptionHistory.OptionHistoryAsync("Master - General Master I", "ISIN Master - Browse Click", 53, null);
            IsLoading = true;
            mSearchBox = new SearchBox();
            mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
            // The grid is added as a tab titled from TitleHint before it is known whether there is
            // data to show.
            AddTabItem(mSearchBox.GridControl, string.Format("{0}-Browse Window", TitleHint));
            SearchBind = false;
            if (_listISIN != null && _listISIN.Count > 0)
            {
                GenerateBrowseWindow();
                mSearchBox.Open(true);
                // Rows are shown sorted by security name, and the loading panel is hidden because
                // the data is already local.
                mSearchBox.GridControl.ItemsSource = _listISIN.OrderBy(x => x.FIBSACCT).ToList();
                mSearchBox.GridControl.ShowLoadingPanel = false;
                IsLoading = false;
            }
            else
            {
                IsLoading = false;
                MessageHelper.Show("No Data For Browse", "No Data");
            }

        }

        private void btnBasic_AddClick(object sender, BasicButtonArgs e)
        {
            AddFunction();
        }

        /// <summary>
        /// Enters edit mode (2). The scrip code stays locked, and the ISIN code on screen is kept
        /// in EditIsinCode so Assign can send it as the existing key.
        /// </summary>
        private void btnBasic_EditClick(object sender, BasicButtonArgs e)
        {
            if (_listISIN != null && _listISIN.Count > 0)
            {
                myPager.IsEnabled = false;
                AddEditBtn = 2;
                EditIsinCode = ctxtIsincode.Text;
                ctxtSecuritycode.IsEnabled = false;
                ctxtSecurityname.IsReadOnly = true;
                ctxtIsincode.IsReadOnly = false;
                ctxtIsintype.IsReadOnly = false;
                lchkIsindefault.IsEnabled = true;

                ctxtIsincode.Focus();
            }
            else
            {
                MessageHelper.Show("No record to edit", "No Record");
            }
        }

        /// <summary>
        /// Sends the delete at once with the fields on screen. Assign uses the "Deleted" state,
        /// which the button bar's delegate set.
        /// </summary>
        private void btnBasic_DeleteClick(object sender, BasicButtonArgs e)
        {
            if (_listISIN != null && _listISIN.Count > 0)
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetExProcISINMastCompleted += new EventHandler<FenraTo.MasterProxy.GetExProcISINMastCompletedEventArgs>(mClient_GetExProcISINMastCompleted);
                mClient.GetExProcISINMastAsync(Assign(), Convert.ToString(CurrCRUDState));
                IsLoading = true;
            }
            else
            {
                MessageHelper.Show("Table does not contain any records for deletion", "Delete Problem");
            }
        }


        #endregion

        #region Search

        /// <summary>
        /// Removing and re-adding SearchDone leaves exactly one subscription however many times it
        /// was added. The radio handler is dropped so the next opening attaches it once. The grid
        /// source is cleared for that next opening.
        /// </summary>
        void search_Closed(object sender, EventArgs e)
        {
            search.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            search.RadioButtonChecked -= new EventHandler(search_RadioButtonChecked);
            search.SearchDone += new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            search.ItemsSource = string.Empty;
        }

        /// <summary>
        /// In add mode, takes the focused row's list index into _Companylist. In view mode, finds
        /// the selected item's position in _listISIN by ISIN and scrip code and moves the pager
        /// there. If no match is found, ln_RecNo keeps its old value and the current record is
        /// shown again.
        /// </summary>
        void search_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork == true)
                {
                    if (AddEditBtn == 1)
                    {
                        int result = Convert.ToInt32(search.GridControl.GetListIndexByRowHandle(search.TableView.FocusedRowHandle));
                        if (result >= 0)
                        {
                            FetchingRecord(result);
                        }
                    }
                    else
                    {
                        oSelected = search.GridControl.SelectedItem as GetListISINMaster;
                        if (oSelected == null) return;
                        // Pairs each record with its zero-based position so the match below can
                        // return the index directly.
                        var itemWithIndex = _listISIN.Select((value, index) => new { value, index });
                        var RecordPosition = itemWithIndex.Where(k => k.value.ISINCODE == oSelected.ISINCODE && k.value.OOWNCODE == oSelected.OOWNCODE).FirstOrDefault();
                        if (RecordPosition != null)
                            ln_RecNo = RecordPosition.index;

                        FetchingRecord(ln_RecNo);

                        // The pager's text box is one-based, so index 4 shows as 5.
                        myPager._CurrRec = ln_RecNo;
                        myPager.TxtTop.Text = Convert.ToString(ln_RecNo + 1);

                    }
                }
                // The dialog is hidden and unbound whether or not a row was chosen. Any exception
                // is only logged.
                search.Hide();
                search.DataContext = null;
                completedWork = false;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The label of the chosen radio button is the filter: "All", "0-9", a name prefix,
        /// "Refresh" or "Confirm". Add mode queries the company list and view mode queries ISIN
        /// details, both with the "SearchWindow" user state. "Confirm" sends no request.
        /// </summary>
        void search_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                search.DataContext = null;
                search.ItemsSource = null;
                tcMainstring = string.Empty;
                // tcMainstring was just emptied, so each choice starts from an empty filter.
                lcFilter = ((ContentControl)sender).Content.ToString();
                if (AddEditBtn == 1)
                {
                    mClient = ServiceFactory.CreateMasterClient();
                    if (lcFilter != "Refresh" && lcFilter != "Confirm")
                    {
                        // A prefix such as A becomes " And fibsacct like 'A%' ", with any single
                        // quote doubled inside the literal. "0-9" keeps names whose first
                        // character's ASCII code is outside 65–90, that is not an uppercase A–Z.
                        if (lcFilter == "All") tcMainstring = string.Empty;
                        else if (lcFilter == "0-9") tcMainstring = " And (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90) ";
                        else tcMainstring = " And fibsacct like '" + lcFilter.Replace("'", "''") + "%' ";
                        mClient.GetcompanylisttblCompleted += new EventHandler<FenraTo.MasterProxy.GetcompanylisttblCompletedEventArgs>(mClient_GetcompanylisttblCompleted);
                        // If no firm matches the current firm number, FirstOrDefault returns null
                        // and the resulting exception is shown by the catch block below.
                        var lcFirmname = _Firmname.Where(lcFirmname1 => lcFirmname1.CUSERFIRMCODE == CurrentCompany.Firmnumber).ToList();
                        int Type;
                        // A firm name containing "COMMO" selects list type 8; any other name
                        // selects type 2.
                        if (lcFirmname.FirstOrDefault().CFIRMNAME.Contains("COMMO"))
                        {
                            Type = 8;
                        }
                        else
                        {
                            Type = 2;
                        }
                        mClient.GetcompanylisttblAsync(Type, tcMainstring, "SearchWindow");
                        search.GridControl.ShowLoadingPanel = true;
                    }
                    // Refresh sends the filter emptied at the top of this handler, so it reloads
                    // the unfiltered list.
                    if (lcFilter == "Refresh")
                    {
                        if (lcFilter == "All") tcMainstring = string.Empty;
                        mClient.GetcompanylisttblCompleted += new EventHandler<FenraTo.MasterProxy.GetcompanylisttblCompletedEventArgs>(mClient_GetcompanylisttblCompleted);
                        var lcFirmname = _Firmname.Where(lcFirmname1 => lcFirmname1.CUSERFIRMCODE == CurrentCompany.Firmnumber).ToList();
                        int Type;
                        if (lcFirmname.FirstOrDefault().CFIRMNAME.Contains("COMM"))
                        {
                            Type = 8;
                        }
                        else
                        {
                            Type = 2;
                        }
                        mClient.GetcompanylisttblAsync(Type, tcMainstring, "SearchWindow");
                        search.GridControl.ShowLoadingPanel = true;
                    }
                }
                // SearchBind tells FetchingRecord that the pick came from a search-dialog reload.
                if (AddEditBtn == 0)
                {
                    SearchBind = true;
                    if (lcFilter != "Refresh" && lcFilter != "Confirm")
                    {
                        if (lcFilter == "All") tcMainstring = string.Empty;
                        else if (lcFilter == "0-9") tcMainstring = " And (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90)";
                        else tcMainstring += "And fibsacct like '" + lcFilter.Replace("'", "''") + "%' ";
                        // The "SearchWindow" user state sends the reply to the dialog and into
                        // _listISINSearch, leaving _listISIN as it is.
                        mClient = ServiceFactory.CreateMasterClient();
                        mClient.GetISINMasterDetailsCompleted += new EventHandler<FenraTo.MasterProxy.GetISINMasterDetailsCompletedEventArgs>(mClient_GetISINMasterDetailsCompleted);
                        mClient.GetISINMasterDetailsAsync(tcMainstring, "SearchWindow");
                        search.GridControl.ShowLoadingPanel = true;
                    }
                    if (lcFilter == "Refresh")
                    {
                        if (lcFilter == "All") tcMainstring = string.Empty;
                        mClient = ServiceFactory.CreateMasterClient();
                        mClient.GetISINMasterDetailsCompleted += new EventHandler<FenraTo.MasterProxy.GetISINMasterDetailsCompletedEventArgs>(mClient_GetISINMasterDetailsCompleted);
                        mClient.GetISINMasterDetailsAsync(tcMainstring, "SearchWindow");
                        search.GridControl.ShowLoadingPanel = true;
                    }
                }
            }
            catch (Exception str)
            {
                MessageHelper.Show(str.Message);
            }
        }


        #endregion

        #region myPager

        /// <summary>
        /// The pager reports one-based page numbers; page 3 becomes index 2 in _listISIN.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue - 1;
            FetchingRecord(ln_RecNo);
        }

        #endregion
        #region mSearchBox

        /// <summary>
        /// Ignored with a message while adding or editing. Otherwise it switches back to the first
        /// tab and shows the double-clicked record, keeping the pager in step.
        /// </summary>
        void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                MessageHelper.Show("Add Or Edit Mode On", "Mode On");
            }
            else
            {
                // The tab change is queued on the dispatcher so it runs after the grid's own
                // double-click handling.
                Dispatcher.BeginInvoke(new Action(() => { this.TabControl.SelectedIndex = 0; }));
                if (SelectedRecordNo > -1)
                {
                    // The focused row handle is turned into a list index before FetchingRecord
                    // reads _listISIN at that position.
                    int result = Convert.ToInt32(mSearchBox.GridControl.GetListIndexByRowHandle(mSearchBox.GridView.FocusedRowHandle));
                    FetchingRecord(result);
                    ln_RecNo = result;
                    myPager._CurrRec = ln_RecNo;
                    myPager.TxtTop.Text = Convert.ToString(ln_RecNo + 1);
                }
            }
        }
        #endregion
        #region lchkIsindefault

        /// <summary>
        /// Keeps nchkdefault in step when the user toggles the box; FetchingRecord also sets it
        /// directly when it loads a record.
        /// </summary>
        private void lchkIsindefault_Checked(object sender, RoutedEventArgs e)
        {
            nchkdefault = 1;
        }

        private void lchkIsindefault_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkdefault = 0;
        }

        #endregion



        #region ctxtSecuritycode

        /// <summary>
        /// In add mode, a non-empty scrip code starts a full company list load with the "LostF"
        /// user state. That completion checks the typed code and fills in the security name.
        /// </summary>
        private void ctxtSecuritycode_LostFocus(object sender, RoutedEventArgs e)
        {
            if (AddEditBtn == 1)
            {

                if (!string.IsNullOrEmpty(ctxtSecuritycode.Text))
                {
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.GetcompanylisttblCompleted += new EventHandler<FenraTo.MasterProxy.GetcompanylisttblCompletedEventArgs>(mClient_GetcompanylisttblCompleted);
                    int Type;
                    var lcFirmname = _Firmname.Where(lcFirmname1 => lcFirmname1.CUSERFIRMCODE == CurrentCompany.Firmnumber).ToList();
                    // This lookup checks for a matching firm before reading its name; with no
                    // match it falls back to type 2.
                    if (lcFirmname != null && lcFirmname.Count > 0 && lcFirmname.FirstOrDefault().CFIRMNAME.Contains("COMM"))
                    {
                        Type = 8;
                    }
                    else
                    {
                        Type = 2;
                    }


                    // An empty filter means the whole company list is fetched and the typed code
                    // is matched on the client.
                    tcMainstring = string.Empty;
                    mClient.GetcompanylisttblAsync(Type, tcMainstring, "LostF");
                }
            }
        }

        /// <summary>
        /// Enter in the scrip code box opens the same company lookup as the button.
        /// </summary>
        private void ctxtSecuritycode_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Return)
            {
                ClientBtn_Click(null, null);
            }
        }

        /// <summary>
        /// The code and name are cleared before the mode check, so in view or edit mode this
        /// empties them and opens nothing.
        /// </summary>
        private void ClientBtn_Click(object sender, RoutedEventArgs e)
        {
            ctxtSecuritycode.Text = string.Empty;
            ctxtSecurityname.Text = string.Empty;
            if (AddEditBtn == 0 || AddEditBtn == 2) return;
            search.ItemsSource = null;
            search.RadioButtonChecked += new EventHandler(search_RadioButtonChecked);
            SearchGridColumnGenerator();
            search.ShowDialog();
        }

        #endregion

        /// <summary>
        /// Handles the report-data reply for output index 2. The zipped result is unpacked as XML
        /// and passed to ISINReport, together with hidden parameters for the file name and the
        /// company details.
        /// </summary>
        void mWindow_GetDosISINMasterCompleted(object sender, FenraTo.ReportDataProxy.GetDosISINMasterCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                mWindow.GetDosISINMasterCompleted -= new EventHandler<FenraTo.ReportDataProxy.GetDosISINMasterCompletedEventArgs>(mWindow_GetDosISINMasterCompleted);
                if (e.Result != null)
                {
                    // Processing goes on only when ErrorHandle accepts the reply's error value; it
                    // is checked after the null result check.
                    if (DeCompressor.ErrorHandle(e.Error))
                    {
                        DeCompressor.UnZipFile(e.Result, ".xml", false);

                        var rpt = new ISINReport();
                        // The report gets the zip name without its extension, for example
                        // "isin.zip" becomes "isin".
                        rpt.Parameters["ISINFile"].Value = e.Result.ZipName.Replace(".zip", "");
                        rpt.Parameters["ISINFile"].Visible = false;

                        rpt.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        rpt.Parameters["pcTelnoFen"].Visible = false;
                        rpt.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                        rpt.Parameters["lcFinancialYear"].Visible = false;
                        rpt.Parameters["pcAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                        rpt.Parameters["pcAddress"].Visible = false;

                        // Building the ReportModel with this control as owner is the last step
                        // here; nothing else is done with the report afterwards.
                        ReportModel reportModel = new ReportModel(rpt, this, null, true);
                    }
                }
                else
                {
                    MessageHelper.Show("No Data Found", "No Data");
                    return;
                }

            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the master-service print reply. Output indexes 0, 1 and 3 are passed to
        /// PrintFactory as modes 1, 2 and 4; index 2 is routed to the report data service and so
        /// never arrives here.
        /// </summary>
        void mClient_GetDosISINMasterCompleted(object sender, FenraTo.MasterProxy.GetDosISINMasterCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                mClient.GetDosISINMasterCompleted -= new EventHandler<FenraTo.MasterProxy.GetDosISINMasterCompletedEventArgs>(mClient_GetDosISINMasterCompleted);
                if (e.Result != null)
                {
                    if (DeCompressor.ErrorHandle(e.Error))
                    {
                        if (_PrintOptionsSC.OutputIndex == 0)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1, null, true);
                        }
                        else if (_PrintOptionsSC.OutputIndex == 1)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 2, null, true);
                        }
                        else if (_PrintOptionsSC.OutputIndex == 3)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4, null, true);
                        }

                    }
                }
                else
                {
                    MessageHelper.Show("No Data Found", "No Data");
                    return;
                }

            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Option-history replies need no handling beyond detaching the handler from the current
        /// client.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        /// <summary>
        /// Routes the company list by user state. "SearchWindow" feeds the search dialog, and
        /// "LostF" checks the typed scrip code. A code with no company name shows an error, clears
        /// the name and ISIN fields and returns focus to the code box.
        /// </summary>
        void mClient_GetcompanylisttblCompleted(object sender, FenraTo.MasterProxy.GetcompanylisttblCompletedEventArgs e)
        {
            try
            {
                // Detached from the current client so the next request's new client does not end
                // up with duplicate handlers.
                mClient.GetcompanylisttblCompleted -= new EventHandler<FenraTo.MasterProxy.GetcompanylisttblCompletedEventArgs>(mClient_GetcompanylisttblCompleted);
                mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mContainer, true))
                {
                    _Companylist = DeCompressor.Execute<List<GetCompanyListTbl>>(mContainer[0].ListItem);
                    if (e.UserState.ToString() == "SearchWindow")
                    {
                        search.GridControl.ShowLoadingPanel = false;
                        if (_Companylist.Count > 0)
                        {
                            search.ItemsSource = _Companylist;

                        }
                        else
                        {
                            search.ItemsSource = _Companylist;
                            MessageHelper.Show("No data found", "Data");
                        }
                    }
                    if (e.UserState.ToString() == "LostF")
                    {
                        // Only the stored code is trimmed before comparing, so the typed text must
                        // match it exactly.
                        SecurityName = _Companylist.Where(x => x.OOWNCODE.Trim() == ctxtSecuritycode.Text).Select(x => x.FIBSACCT).FirstOrDefault();
                        ctxtSecurityname.Text = SecurityName;
                        if (string.IsNullOrEmpty(SecurityName))
                        {
                            MessageHelper.Show("Company Code does not exist in the Company Master", "Security Code Problem");
                            ctxtIsincode.Text = string.Empty;
                            ctxtSecurityname.Text = string.Empty;
                            Dispatcher.BeginInvoke(() => { ctxtSecuritycode.Focus(); });
                            return;
                        }
                    }
                    // Reached only when the reply succeeded and the "LostF" check did not return
                    // early.
                    ln_RecNo = 1;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #region MasterClientEventHandling

        /// <summary>
        /// Handles every ISIN details reply. It resets the mode to view, applies the role buttons
        /// and reloads the firm list from container 1. The user state decides whether the rows feed
        /// the search dialog or replace the paged list.
        /// </summary>
        void mClient_GetISINMasterDetailsCompleted(object sender, FenraTo.MasterProxy.GetISINMasterDetailsCompletedEventArgs e)
        {
            try
            {
                mClient.GetISINMasterDetailsCompleted -= new EventHandler<FenraTo.MasterProxy.GetISINMasterDetailsCompletedEventArgs>(mClient_GetISINMasterDetailsCompleted);
                IsLoading = false;
                AddEditBtn = 0;
                mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mContainer, true))
                {
                    FenraTo.Helper.RoleButton(btnBasic, e.RoleButton);
                    _Firmname = DeCompressor.Execute<List<GetFirmMaster>>(mContainer[1].ListItem);

                    if (Convert.ToString(e.UserState) == "SearchWindow")
                    {
                        _listISINSearch = DeCompressor.Execute<List<GetListISINMaster>>(mContainer[0].ListItem);
                        if (_listISINSearch != null && _listISINSearch.Count > 0)
                        {
                            // Only the first row is inspected. When it uses "True"/"False", every
                            // row is converted, "True" to "Y" and anything else to "N".
                            if (_listISINSearch.FirstOrDefault().ISINDEFAULT == "True" || _listISINSearch.FirstOrDefault().ISINDEFAULT == "False")
                            {
                                foreach (var item in _listISINSearch)
                                {
                                    // The row is found again by scrip and ISIN code. A duplicate
                                    // pair makes SingleOrDefault throw, and the catch block logs
                                    // it.
                                    _listISINSearch.SingleOrDefault(itm => itm.OOWNCODE == item.OOWNCODE && itm.ISINCODE == item.ISINCODE).ISINDEFAULT = (item.ISINDEFAULT == "True" ? "Y" : "N");
                                }
                            }
                            search.ItemsSource = _listISINSearch;
                        }
                        else
                        {
                            search.ItemsSource = _listISINSearch;
                            MessageHelper.Show("No data found", "Data");
                        }
                        search.GridControl.ShowLoadingPanel = false;
                    }
                    if (Convert.ToString(e.UserState) == "All")
                    {
                        myPager.IsEnabled = true;
                        // The full reload replaces _listISIN and sizes the pager to its count.
                        // TextBoxEn then returns the form to read-only view.
                        _listISIN = DeCompressor.Execute<List<GetListISINMaster>>(mContainer[0].ListItem);
                        ln_RecNo = 1;
                        ln_MaxRecNo = _listISIN.Count;
                        myPager.InitializePager(ln_MaxRecNo);
                        SearchBind = false;
                        TextBoxEn();
                        // The first record is written directly instead of through FetchingRecord.
                        if (_listISIN != null && _listISIN.Count > 0)
                        {
                            // Bug #6399
                            ctxtSecuritycode.Text = _listISIN.FirstOrDefault().OOWNCODE;
                            ctxtSecurityname.Text = _listISIN.FirstOrDefault().FIBSACCT;
                            ctxtIsincode.Text = _listISIN.FirstOrDefault().ISINCODE;
                            ctxtIsintype.Text = _listISIN.FirstOrDefault().ISINTYPE;

                            if (_listISIN.FirstOrDefault().ISINDEFAULT == "Y" || _listISIN.FirstOrDefault().ISINDEFAULT == "1" || _listISIN.FirstOrDefault().ISINDEFAULT == "True")
                            {
                                lchkIsindefault.IsChecked = true;
                            }
                            else if (_listISIN.FirstOrDefault().ISINDEFAULT == "N" || _listISIN.FirstOrDefault().ISINDEFAULT == "0" || _listISIN.FirstOrDefault().ISINDEFAULT == "False")
                            {
                                lchkIsindefault.IsChecked = false;
                            }
                        }
                        else
                        {
                            ctxtSecuritycode.Text = string.Empty;
                            ctxtSecurityname.Text = string.Empty;
                            ctxtIsincode.Text = string.Empty;
                            ctxtIsintype.Text = string.Empty;
                            lchkIsindefault.IsChecked = false;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the save or delete reply. The message is built from the state, for example
        /// "Updated Successfully.". Updates and deletes commit the button bar's transaction and
        /// reload all data. An insert cancels the transaction and reopens a blank add form, leaving
        /// _listISIN as it was until the next full load.
        /// </summary>
        void mClient_GetExProcISINMastCompleted(object sender, FenraTo.MasterProxy.GetExProcISINMastCompletedEventArgs e)
        {
            try
            {
                mClient.GetExProcISINMastCompleted -= new EventHandler<FenraTo.MasterProxy.GetExProcISINMastCompletedEventArgs>(mClient_GetExProcISINMastCompleted);
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    ErrorWindow.Result mResult = MessageHelper.Show(CurrCRUDState + " Successfully.", "ISIN Master");
                    Dispatcher.BeginInvoke(() => { ctxtSecuritycode.Focus(); });
                    if (Convert.ToString(CurrCRUDState) != "Inserted")
                    {
                        btnBasic.CommitTransaction();
                        FillViewData();
                    }
                    else
                    {
                        btnBasic.CancelTransaction();
                        AddFunction();
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #endregion

        #region IBaseControl Members
        /// <summary>
        /// Title text that the hosting shell reads through IBaseControl.
        /// </summary>
        public string GetTitle()
        {
            return "ISIN Master Data";
        }
        #endregion

        #region IBaseControl Members
        /// <summary>
        /// Returns null, so this control names no default focus target.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }
        #endregion
        #region IDisposable Members

        /// <summary>
        /// Aborts each live client before detaching its handlers, so no pending reply reaches this
        /// control. It then detaches the dialog, popup and element handlers and clears every list,
        /// string and window reference.
        /// </summary>
        public void Dispose()
        {
            if (mWindow != null)
            {
                mWindow.Abort();
                mWindow.GetDosISINMasterCompleted -= new EventHandler<FenraTo.ReportDataProxy.GetDosISINMasterCompletedEventArgs>(mWindow_GetDosISINMasterCompleted);
                mWindow = null;
            }
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetcompanylisttblCompleted -= new EventHandler<FenraTo.MasterProxy.GetcompanylisttblCompletedEventArgs>(mClient_GetcompanylisttblCompleted);
                mClient.GetDosISINMasterCompleted -= new EventHandler<FenraTo.MasterProxy.GetDosISINMasterCompletedEventArgs>(mClient_GetDosISINMasterCompleted);
                mClient.GetExProcISINMastCompleted -= new EventHandler<FenraTo.MasterProxy.GetExProcISINMastCompletedEventArgs>(mClient_GetExProcISINMastCompleted);
                mClient.GetISINMasterDetailsCompleted -= new EventHandler<FenraTo.MasterProxy.GetISINMasterDetailsCompletedEventArgs>(mClient_GetISINMasterDetailsCompleted);
                mClient = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }
            if (mSearchBox != null)
            {
                mSearchBox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
                mSearchBox = null;
            }
            if (search != null)
            { 
                search.Closed -= new EventHandler(search_Closed);
                search.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
                search.RadioButtonChecked -= new EventHandler(search_RadioButtonChecked);
            }
            if(_ISINReport != null)
            {
                _ISINReport.OkClickEvent -= new EventHandler(_ISINReport_OkClickEvent);
            }
            // These element handlers are detached here alongside the ones attached in code.
            ctxtSecuritycode.LostFocus -= ctxtSecuritycode_LostFocus;
            ctxtSecuritycode.KeyDown -= ctxtSecuritycode_KeyDown;
            lchkIsindefault.Checked -= lchkIsindefault_Checked;
            lchkIsindefault.Unchecked -= lchkIsindefault_Unchecked;
            myPager.PagerIndexChanged -= myPager_PagerIndexChanged;
            // After this point the fields are null; the control is not expected to be used again.
            _Companylist = null;
            _Firmname = null;
            _listISIN = null;
            _listISINSearch = null;
            lstShortcutInfo = null;
            ISINParam = null;
            mContainer = null;
            EditIsinCode = null;
            CurrCRUDState = null;
            sRepHdr = null;
            lcFieldname = null;
            lcColorStyle = null;
            lcStr = null;
            lcFieldHeader = null;
            lcFieldName = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            tcMainstring = null;
            lcFilter = null;
            search = null;
            _ISINReport = null;
            _PrintOptionsSC = null;
            dxWindow = null;
            oSelected = null;
        }

        #endregion

      
    }
}
