/*
 * Maintains bank master records on a WPF screen. It loads every record from a master service,
 * shows one record at a time through a pager, and sends add, edit and delete requests through the
 * same SetBankMaster call, tagged with the current CRUD state. The toolbar callbacks wired in the
 * constructor set CurrCRUDState, and the shared completion handlers later branch on that value.
 * Service calls are asynchronous: the caller subscribes a completion handler on the client held in
 * mClient or mReport, and the handler detaches itself when it runs. A print dialog builds a filter
 * and ordering clause from range, UDS or whole-set choices and asks a report service for printer,
 * file or preview output. Browse and Excel export show the loaded list in a grid, while the search
 * windows fetch filtered rows with getBankSearch.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Data;
using System.Windows.Threading;
using AppControls;
using FenraTo;
using FenraTo.MasterProxy;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.DataPager;
using DevExpress.Xpf.Grid;
using TalteTra;
using FenraTo.CustomControl;
using FenraTo.ReportDataProxy;
using Model;
using System.Reflection;
using DevExpress.Xpf.Editors.Popups;
using System.Xml.Linq;
using FenraTo.LDErrorWriter;
using FenraTo.Web.Reports;
using ButtonType = AppControls.ButtonType;

namespace FenraTo.Master.GeneralMaster.Bank_Master
{
    /// <summary>
    /// Interaction logic for MainMaster.xaml
    /// </summary>
    public partial class MainMaster : AppControls.BaseControl, AppControls.IBaseControl
    {
        /// <summary>
        /// Master service client for the latest request. FillRecords, SaveClick and
        /// SearchClick(string) each replace it with a new client, and DeleteClick reuses whatever
        /// instance is here. Every completion handler detaches itself from the instance this field
        /// holds when the handler runs.
        /// </summary>
        private MasterServiceClient mClient = null;
        /// <summary>
        /// Report client that getBankMaster creates for each print request. Its completion handler
        /// detaches itself, and Dispose aborts it.
        /// </summary>
        private MyServiceClient mReport = null;
        /// <summary>
        /// Browse grid window. BrowseClick keeps and reuses it across calls, while
        /// GenerateExcelFile replaces it with a new SearchBox before loading data for export.
        /// </summary>
        private SearchBox browsebox = null;

        /// <summary>
        /// Selection window used by the print filter. PrintClick creates a new one each time the
        /// print dialog opens, and the UDS and range search handlers work on that instance.
        /// </summary>
        private LDSearchWindow UDSSelect = null;
        /// <summary>
        /// Record search window. Each SearchClick() recreates it, and
        /// mClient_getBankSearchCompleted fills it when CurrCRUDState is "Search".
        /// </summary>
        private LDSearchWindow frmSearch = null;
        /// <summary>
        /// Print dialog window. PrintClick creates it and the report completion handler hides it.
        /// </summary>
        BaseDXWindow loMainMasterPrint = null;

        /// <summary>
        /// Column generator that CreateSearchWindow and UdsSearchGridColumnGenerator replace with a
        /// fresh SearchBox before each Generate call.
        /// </summary>
        SearchBox generateCol = new SearchBox();

        /// <summary>
        /// NROWNUMBER of the record on screen. It starts at 1 and is kept equal to the pager's
        /// current record by FetchRecords, the search and browse pickers, Cancel and the Delete
        /// completion.
        /// </summary>
        int? ln_RecNo = 1;
        /// <summary>
        /// Search progress flag. It is 0 at start, 1 once a filter radio button is picked, and 2
        /// after results arrive or "No Data Found" is shown. The search completion handler fills a
        /// grid only while the flag is 1.
        /// </summary>
        int searchcount = 0;

        /// <summary>
        /// Set to 1 by chkEntAcc_Checked and to 0 by chkEntAcc_Unchecked. getBankMaster runs its
        /// code, name and UDS checks only when it is 0. UdsSearchBtn_Click, redUds_Checked and
        /// redRange_Checked also act only when it is 0.
        /// </summary>
        int nchkentAc = 1;
        /// <summary>
        /// Record count reported by the last load, passed to myPager.InitializePager.
        /// </summary>
        int LastRecordNumber = 0;

        /// <summary>
        /// Filter and ORDER BY text that getBankMaster builds and sends to the report service.
        /// </summary>
        string str = string.Empty;
        /// <summary>
        /// Holds "Inserted", "Updated", "Deleted", "Search" or "PrintSearch". SaveClick and
        /// DeleteClick send it as the action. The completion handlers branch on it; for example,
        /// "Search" routes search results to frmSearch and any other value routes them to
        /// UDSSelect.
        /// </summary>
        string CurrCRUDState = string.Empty;
        /// <summary>
        /// Pipe-delimited column settings shared by CreateSearchWindow and
        /// UdsSearchGridColumnGenerator. The header, name, visibility, width, type and summary
        /// strings line up by position, one entry per column.
        /// </summary>
        string FieldHeader = string.Empty;
        string FieldName = string.Empty;
        string ColumnVisible = string.Empty;
        string ColumnWidth = string.Empty;
        String DataType = string.Empty;
        string ColumnSummary = null;
        string lcSql = string.Empty;
        string lcFilter = string.Empty;

        /// <summary>
        /// Every record from the last GetBankMasterLoad, in service order. FetchRecords looks
        /// records up here by NROWNUMBER, and the browse and Excel grids bind to it.
        /// </summary>
        List<getBankmaster> _listfinal = null;
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Rows gathered from the UDS window's selected items, rebuilt on each UDS SearchDone.
        /// </summary>
        IList<getBankmaster> loSelectedList = new List<getBankmaster>();
        /// <summary>
        /// Result of the last FetchRecords lookup; only its first item is ever shown.
        /// </summary>
        List<getBankmaster> _list = null;

        /// <summary>
        /// Wires the CRUD and print toolbars, starts the fields read-only, and at once requests the
        /// first load so a record appears when the service answers.
        /// </summary>
        public MainMaster()
        {
            base.AllowMultipleInstance = false;
            InitializeComponent();
            _CurrCRUDControl = crud;
            _listfinal = new List<getBankmaster>();
            prgrBar.StyleSettings = new ProgressBarMarqueeStyleSettings();
            // The fields stay read-only until Add or Edit unlocks them.
            ReadOnly(true);

            // The Add, Edit, Delete and Search callbacks record their action in CurrCRUDState
            // before calling the handler. Save sets no state, so it sends whichever action Add or
            // Edit last recorded. Each callback returns true.
            crud.AddFunc = () =>
            {
                CurrCRUDState = "Inserted";
                AddClick();
                return true;
            };

            crud.EditFunc = () =>
            {
                CurrCRUDState = "Updated";
                EditClick();
                return true;
            };

            crud.DeleteFunc = () =>
            {
                CurrCRUDState = "Deleted";
                DeleteClick();
                return true;
            };

            crud.ExcelFunc = () =>
            {
                ExcelClick();
                return true;
            };


            crud.PrintFunc = () =>
            {
                PrintClick();
                return true;
            };

            crud.SaveFunc = () =>
            {
                SaveClick();
                return true;
            };

            crud.SearchFunc = () =>
            {
                CurrCRUDState = "Search";
                SearchClick();
                return true;
            };

            crud.BrowseFunc = () =>
            {
                BrowseClick();
                return true;
            };

            crud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };

            // Cancel leaves edit mode. The fields become enabled but read-only, the bank code
            // stops being required, and the list reloads with "Normal" so the first record
            // returns. The pager is reset to record 1 and re-enabled, and focus is queued through
            // the dispatcher instead of being set at once.
            crud.CancelFunc = () =>
            {
                EnableDisable(true);
                ReadOnly(true);
                MyControlManager.SetIsRequired(ctxtBankCode, false);
                ClearText();
                FillRecords("Normal");
                ln_RecNo = myPager._CurrRec = 1;
                myPager.IsEnabled = true;

                MyExtendedMethods.BeginInvoke(this.Dispatcher, () => { ctxtBankCode.Focus(); });

                return true;
            };

            // The print dialog's toolbar. OK starts the report request. Search sets CurrCRUDState
            // to "PrintSearch", so later search results go to UDSSelect and not to frmSearch.
            navcrud.OkFunc = () =>
            {
                btn_OkClick(null, null);
                return true;
            };

            navcrud.SearchFunc = () =>
            {
                CurrCRUDState = "PrintSearch";
                btn_SearchClick(null, null);
                return true;
            };


            // The load tagged "Normal" shows the first returned record when it completes.
            FillRecords("Normal");

            //Bind the Shortcut Key In the List
            ShortCutBind();
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Builds the shortcut help rows. STr1 holds the action, STr2 the key and STr3 the
        /// description; only Add, Edit and Delete carry an STr4 value. The list is passed to the
        /// ShortcutKeyInfo grid, and InfoClick only sets ShowShortcutKeyInfo.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "BANKMASTERADD" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "BANKMASTEREDIT" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "BANKMASTERDEL" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });





            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }

        /// <summary>
        /// Prepares an empty, editable form for a new record with the bank code required. The pager
        /// is disabled so paging cannot replace the form contents before Save or Cancel.
        /// </summary>
        private void AddClick()
        {
            MyControlManager.SetIsRequired(ctxtBankCode, true);
            EnableDisable(true);
            ReadOnly(false);
            ClearText();

            MyExtendedMethods.BeginInvoke(this.Dispatcher, () => { ctxtBankCode.Focus(); });

            myPager.IsEnabled = false; // temporarily reset Disabled the Pager
        }

        /// <summary>
        /// Sends the form to SetBankMaster with CurrCRUDState as the action. Empty text fields go
        /// as a single space, and an empty pincode or account length goes as 0. A non-numeric value
        /// makes Convert.ToInt32 throw a FormatException, which the catch logs. Check boxes go as 1
        /// when checked and 0 when unchecked or unset, because Convert.ToInt32 of a null boxed bool
        /// returns 0.
        /// </summary>
        private void SaveClick()
        {
            try
            {
                prgrBar.Visibility = System.Windows.Visibility.Visible;
                // When validation fails, the CRUD transaction is cancelled and the progress bar
                // shown just above is hidden again.
                if (Validations())
                {
                    mClient = ServiceFactory.CreateMasterClient();
                    // The completion handler detaches itself, so subscribing on a new client here
                    // leaves one handler per save.
                    mClient.SetBankMasterCompleted += new EventHandler<SetBankMasterCompletedEventArgs>(mClient_SetBankMasterCompleted);

                    // Arguments, in order: code, name, three address lines, city, pincode, account
                    // number length, RTGS bank name, payment mode text, action, CODINBANKCODE,
                    // CLIENCODE, the mapping, dual mapping and ATOM flags, catombankcode, and a
                    // null user state.
                    mClient.SetBankMasterAsync(String.IsNullOrEmpty(ctxtBankCode.Text) ? " " : ctxtBankCode.Text.Trim()
                                             , String.IsNullOrEmpty(ctxtBankName.Text) ? " " : ctxtBankName.Text.Trim()
                                             , String.IsNullOrEmpty(ctxtAddress1.Text) ? " " : ctxtAddress1.Text.Trim()
                                             , String.IsNullOrEmpty(ctxtAddress2.Text) ? " " : ctxtAddress2.Text.Trim()
                                             , String.IsNullOrEmpty(ctxtAddress3.Text) ? " " : ctxtAddress3.Text.Trim()
                                             , String.IsNullOrEmpty(ctxtCity.Text) ? " " : ctxtCity.Text.Trim()
                                             , String.IsNullOrEmpty(ctxtPincode.Text) ? 0 : Convert.ToInt32(ctxtPincode.Text)
                                             , String.IsNullOrEmpty(ctxtBankAcctLen.Text) ? 0 : Convert.ToInt32(ctxtBankAcctLen.Text)
                                             , String.IsNullOrEmpty(ctxtRTGSBankName.Text) ? " " : ctxtRTGSBankName.Text.Trim()
                                             , ccboPaymentMode.Text
                                             , Convert.ToString(CurrCRUDState)
                                             , String.IsNullOrEmpty(ctxtCODINBANKCODE.Text) ? " " : ctxtCODINBANKCODE.Text.Trim()
                                             , String.IsNullOrEmpty(ctxtCLIENCODE.Text) ? " " : ctxtCLIENCODE.Text.Trim()
                                             , Convert.ToInt32(chkMapping.IsChecked)
                                             , Convert.ToInt32(chkNDUALMAPPING.IsChecked)
                                             , Convert.ToInt32(chkNATOMBANK.IsChecked)
                                             , string.IsNullOrWhiteSpace(ctxtNATOMBANKCode.Text)?" ": ctxtNATOMBANKCode.Text.Trim()
                                            , null);
                }
                else
                {
                    crud.CancelTransaction();
                    prgrBar.Visibility = System.Windows.Visibility.Collapsed;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Lets the user edit the shown record except the bank code, which is made read-only and
        /// disabled so the key sent with "Updated" stays the loaded one. The pager is disabled at
        /// the same time. With no record loaded (DataContext null after an empty load), only a
        /// message appears.
        /// </summary>
        private void EditClick()
        {
            if (LayoutRoot.DataContext != null)
            {
                MyExtendedMethods.BeginInvoke(this.Dispatcher, () => { ctxtBankName.Focus(); });

                EnableDisable(true);
                ReadOnly(false);
                ctxtBankCode.IsReadOnly = true;
                ctxtBankCode.IsEnabled = myPager.IsEnabled = false;
            }
            else
            {
                MessageHelper.Show("No record to Edit.");
            }
        }

        /// <summary>
        /// Deletes the shown record by sending the same field set as SaveClick while CurrCRUDState
        /// is "Deleted", with no validation step. It uses the client already held in mClient, and
        /// the completion handler reloads the list from record 1.
        /// </summary>
        private void DeleteClick()
        {
            if (LayoutRoot.DataContext != null)
            {
                myPager.IsEnabled = false;
                prgrBar.Visibility = System.Windows.Visibility.Visible;

                mClient.SetBankMasterCompleted += new EventHandler<SetBankMasterCompletedEventArgs>(mClient_SetBankMasterCompleted);

                mClient.SetBankMasterAsync(String.IsNullOrEmpty(ctxtBankCode.Text) ? " " : ctxtBankCode.Text.Trim()
                                             , String.IsNullOrEmpty(ctxtBankName.Text) ? " " : ctxtBankName.Text.Trim()
                                             , String.IsNullOrEmpty(ctxtAddress1.Text) ? " " : ctxtAddress1.Text.Trim()
                                             , String.IsNullOrEmpty(ctxtAddress2.Text) ? " " : ctxtAddress2.Text.Trim()
                                             , String.IsNullOrEmpty(ctxtAddress3.Text) ? " " : ctxtAddress3.Text.Trim()
                                             , String.IsNullOrEmpty(ctxtCity.Text) ? " " : ctxtCity.Text.Trim()
                                             , String.IsNullOrEmpty(ctxtPincode.Text) ? 0 : Convert.ToInt32(ctxtPincode.Text)
                                             , String.IsNullOrEmpty(ctxtBankAcctLen.Text) ? 0 : Convert.ToInt32(ctxtBankAcctLen.Text)
                                             , String.IsNullOrEmpty(ctxtRTGSBankName.Text) ? " " : ctxtRTGSBankName.Text.Trim()
                                             , ccboPaymentMode.Text
                                             , Convert.ToString(CurrCRUDState)
                                             , String.IsNullOrEmpty(ctxtCODINBANKCODE.Text) ? " " : ctxtCODINBANKCODE.Text.Trim()
                                             , String.IsNullOrEmpty(ctxtCLIENCODE.Text) ? " " : ctxtCLIENCODE.Text.Trim()
                                             , Convert.ToInt32(chkMapping.IsChecked)
                                             , Convert.ToInt32(chkNDUALMAPPING.IsChecked)
                                             , Convert.ToInt32(chkNATOMBANK.IsChecked)
                                             , String.IsNullOrEmpty(ctxtNATOMBANKCode.Text)?" ": ctxtNATOMBANKCode.Text.Trim()
                                            , null);
            }
            else
            {
                MessageHelper.Show("Tables does not contain any record for Deletion.");
            }

        }


        /// <summary>
        /// Opens the record search window. This method binds no rows itself; rows come only after a
        /// filter radio button is picked, which frmSearch_RadioButtonChecked turns into a
        /// getBankSearch request. Nothing opens while no record is loaded.
        /// </summary>
        private void SearchClick()
        {
            if (LayoutRoot.DataContext != null)
            {
                try
                {
                    frmSearch = new LDSearchWindow();
                    frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                    frmSearch.Closed += new EventHandler(frmSearch_Closed);
                    frmSearch.GridControl.FilterString = string.Empty;

                    CreateSearchWindow();
                    frmSearch.Title = "Account Search";
                    frmSearch.Columns.Clear();
                    frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);

                    frmSearch.ShowDialog();
                }
                catch (Exception ex)
                {
                    LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                }
            }
            else
            {
                MessageHelper.Show("No record found.");
            }
        }

        /// <summary>
        /// Runs a bank search for the filter text taken from the chosen radio button. It works on
        /// the frmSearch instance created by SearchClick(). An empty filter only turns the loading
        /// panel off.
        /// </summary>
        private void SearchClick(string searchFilter)
        {
            if (!string.IsNullOrEmpty(searchFilter))
            {
                prgrBar.Visibility = System.Windows.Visibility.Visible;
                CreateSearchWindow();
                frmSearch.GridControl.ShowLoadingPanel = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getBankSearchCompleted += new EventHandler<FenraTo.MasterProxy.getBankSearchCompletedEventArgs>(mClient_getBankSearchCompleted);
                mClient.getBankSearchAsync(searchFilter, null);
            }
            else
                frmSearch.GridControl.ShowLoadingPanel = false;
        }

        /// <summary>
        /// Rebuilds frmSearch's three columns from the pipe-delimited settings: Bank Name from
        /// Fibsacct, Bank Code from Oowncode, and NROWNUMBER hidden at width 0. The hidden column
        /// lets a picked row still carry the record number used for paging.
        /// </summary>
        public void CreateSearchWindow()
        {
            try
            {
                frmSearch.Columns.Clear();
                frmSearch.Title = "Account Search";
                
                FieldHeader = "Bank Name|Bank Code|NROWNUMBER";
                FieldName = "Fibsacct|Oowncode|NROWNUMBER";
                ColumnVisible = "Y|Y|N";
                ColumnWidth = "250|100|0";
                DataType = "C|C|N";
                ColumnSummary = "N|N|N";
                generateCol = new SearchBox();
                generateCol.ShowColumnChooser(false);
                generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, frmSearch.GridControl, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Opens the browse grid and requests the whole list again, tagged "Browse". The load
        /// completion binds the list to this grid and opens it as a tab. The same browsebox object
        /// is kept across calls.
        /// </summary>
        private void BrowseClick()
        {
            if (LayoutRoot.DataContext != null)
            {
                if (browsebox == null)
                    browsebox = new SearchBox();
                browsebox.GridDoubleClickHandler += new SearchBox.GridRowSelected(browsebox_GridDoubleClickHandler);

                CreateBrowseWindow();
                browsebox.Open(true);
                browsebox.GridView.ShowGroupPanel = browsebox.GridControl.ShowLoadingPanel = browsebox.KeepPosition = false;
                browsebox.HorizontalAlignment = HorizontalAlignment.Center;
                browsebox.VerticalAlignment = VerticalAlignment.Center;
                browsebox.Height = 400;

                FillRecords("Browse");
            }
            else
                MessageHelper.Show("No data found.");
        }

        /// <summary>
        /// Shows the double-clicked row. The record number comes from the focused row's NROWNUMBER,
        /// not from the argument. The pager and ln_RecNo move to that number, the row becomes the
        /// form's data context, and tab 0 is selected through the dispatcher so the form is visible
        /// again. Negative row handles, where no data row is focused, are ignored.
        /// </summary>
        void browsebox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            getBankmaster obj;
            try
            {
                if (browsebox.GridControl.View.FocusedRowHandle >= 0)
                {
                    obj = (getBankmaster)browsebox.GridControl.GetFocusedRow();
                    SelectedRecordNo = obj.NROWNUMBER;

                    myPager._CurrRec = SelectedRecordNo;

                    myPager.TxtTop.Text = Convert.ToString(obj.NROWNUMBER);
                    ln_RecNo = myPager._CurrRec;
                    myPager.PagerIndexChanged += new MyPager.PageIndexhandler(myPager_PagerIndexChanged);
                    this.LayoutRoot.DataContext = obj;

                    this.Dispatcher.BeginInvoke(new Action(() => { this.SelectedTabIndex = 0; }));
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Opens the print dialog modally with a fresh UDS selection window. The dialog hosts
        /// biPrintPropertiesView and uses navcrud as its action toolbar. Output device index 2 is
        /// preselected, which is "Window Preview" in the list PrintWindow_Loaded builds.
        /// </summary>
        private void PrintClick()
        {
            if (LayoutRoot.DataContext != null)
            {
                if (LayoutRoot.DataContext != null)
                {
                    UDSSelect = new LDSearchWindow();
                    loMainMasterPrint = new BaseDXWindow();
                    loMainMasterPrint.Content = biPrintPropertiesView;
                    loMainMasterPrint._CurrActionControl = navcrud;
                    loMainMasterPrint.Title = this.Title + " Printing";
                    ccboOutputdevice.SelectedIndex = 2;
                    loMainMasterPrint.ShowDialog();

                    MyExtendedMethods.BeginInvoke(this.Dispatcher, () => { ccboOutputdevice.Focus(); });
                }
            }
            else
            {
                MessageHelper.Show("No Records found for Print.");
            }
        }

        private void ExcelClick()
        {
            GenerateExcelFile();
        }

        /// <summary>
        /// Rebuilds UDSSelect's columns for the active mode, provided chkAlphaSel is checked. The
        /// UDS radio gives a selectable NSelect column plus Bank Code and Bank Name, and the range
        /// radio gives Bank Code and Bank Name only. Any other combination leaves the grid with no
        /// columns after the Clear.
        /// </summary>
        public void UdsSearchGridColumnGenerator()
        {
            try
            {
                UDSSelect.Columns.Clear();
                UDSSelect.GridControl.FilterString = string.Empty;
                generateCol = new SearchBox();

                if (redUds.IsChecked == true && redRange.IsChecked == false && chkAlphaSel.IsChecked == true)
                {
                    UDSSelect.Title = "UDS Search Window";

                    FieldHeader = "Select|Bank Code|Bank Name";
                    FieldName = "NSelect|Oowncode|Fibsacct";
                    ColumnVisible = "Y|Y|Y";
                    ColumnWidth = "50|150|250";
                    DataType = "K|C|C";
                    ColumnSummary = "N|N|N";
                    generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, UDSSelect.GridControl, "", false, "", "");
                }
                else if (redRange.IsChecked == true && redUds.IsChecked == false && chkAlphaSel.IsChecked == true)
                {
                    UDSSelect.Title = "Range Search Window";

                    FieldHeader = "Bank Code|Bank Name";
                    FieldName = "Oowncode|Fibsacct";
                    ColumnVisible = "Y|Y";
                    ColumnWidth = "150|250";
                    DataType = "C|C";
                    ColumnSummary = "N|N";
                    generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, UDSSelect.GridControl, "", false, "", "");
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Applies the UDSSelect pick to the print filter, then hides the window and detaches its
        /// radio handler whether or not a pick was made. In range mode the first pick fills
        /// ctxtNameFrom and later picks fill ctxtNameTo, unless the pick sorts before the start.
        /// For example, with From "M" and a pick of "C", String.Compare returns a positive value,
        /// the message appears and To is cleared.
        /// </summary>
        private void UDSSelect_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    if (redRange.IsChecked == true)
                    {
                        getBankmaster obj;
                        obj = UDSSelect.GridControl.SelectedItem as getBankmaster;
                        int RecordNo = Convert.ToInt32(UDSSelect.GridControl.GetListIndexByRowHandle(((GridViewBase)UDSSelect.TableView).FocusedRowHandle));

                        if (RecordNo >= 0)
                        {
                            if (redRange.IsChecked == true)
                            {
                                if (ctxtNameFrom.Text == string.Empty)
                                    ctxtNameFrom.Text = obj.Fibsacct;
                                else if (ctxtNameFrom.Text != string.Empty)
                                {
                                    if (String.Compare(ctxtNameFrom.Text, obj.Fibsacct) > 0)
                                    {
                                        MessageHelper.Show("End Account Name Should be greater than Start Account Name");
                                        ctxtNameTo.Text = string.Empty;
                                    }
                                    else
                                        ctxtNameTo.Text = obj.Fibsacct;
                                }
                            }
                        }
                    }
                    // UDS mode flattens every list in molSelectedItems, keeps rows with NSelect
                    // true, and joins their Oowncode values with commas, dropping the trailing
                    // one. The result is appended to ctxtUdsSel with exactly one separating comma.
                    // For example, "A01" plus picks B02 and C03 gives "A01,B02,C03", and "A01,"
                    // gives the same result.
                    if (redUds.IsChecked == true)
                    {
                        string Udscode = string.Empty;

                        loSelectedList = new List<getBankmaster>();
                        for (short sLoop = 0; sLoop < UDSSelect.molSelectedItems.Count; sLoop++)
                        {
                            var x = UDSSelect.molSelectedItems.ElementAt(sLoop);
                            foreach (object listele in x.Value as IList<object>)
                            {
                                loSelectedList.Add(listele as getBankmaster);
                            }
                        }

                        foreach (getBankmaster obj in loSelectedList)
                        {
                            if (obj.NSelect == true)
                            {
                                Udscode = Udscode + obj.Oowncode + ",";
                            }
                        }

                        if (Udscode.Length > 0)
                        {
                            if (ctxtUdsSel.Text == string.Empty)
                                ctxtUdsSel.Text = Udscode.Substring(0, Udscode.Length - 1);
                            else
                            {
                                if (ctxtUdsSel.Text.EndsWith(","))
                                    ctxtUdsSel.Text = ctxtUdsSel.Text + Udscode.Substring(0, Udscode.Length - 1);
                                else
                                    ctxtUdsSel.Text = ctxtUdsSel.Text + "," + Udscode.Substring(0, Udscode.Length - 1);
                            }

                        }

                    }
                }
                UDSSelect.Hide();
                completedWork = false;
                UDSSelect.DataContext = null;
                UDSSelect.RadioButtonChecked -= new EventHandler(UDSSelect_RadioButtonChecked);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Doubles each single quote so the value can sit inside a quoted SQL literal; for example,
        /// O'Neil becomes O''Neil. A null value is returned unchanged.
        /// </summary>
        private static string EscapeSqlText(string value)
        {
            return value == null ? value : value.Replace("'", "''");
        }

        /// <summary>
        /// Validates the print options, builds the filter and ordering clause in str, and asks the
        /// report service for output. Each failed check shows a message, clears the busy flag set
        /// by btn_OkClick, and returns without a request. Index 1 is "File" in the output list, so
        /// a file name is required only for file output, and a name of "." is rejected for Printer
        /// or File.
        /// </summary>
        private void getBankMaster(string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, string vUserState)
        {
            if (ccboOutputdevice.SelectedIndex == 1 && string.IsNullOrEmpty(cOutputFileName))
            {
                MessageHelper.Show("File Name cannot be left empty.");
                biPrintPropertiesView.IsBusy = false;
                return;
            }

            if (ccboOutputdevice.SelectedIndex == 1 && string.IsNullOrWhiteSpace(ctxtFilename.Text))
            {
                MessageHelper.Show("File Name cannot be left empty", "Empty File Name");
                ccboOutputdevice.Focus();
                biPrintPropertiesView.IsBusy = false;
                return;
            }

            if ((ccboOutputdevice.SelectedIndex == 0 || ccboOutputdevice.SelectedIndex == 1) && ctxtFilename.Text == ".")
            {
                MessageHelper.Show(". and extension should not be given", "File Name Problem");
                ccboOutputdevice.Focus();
                biPrintPropertiesView.IsBusy = false;
                return;
            }

            // These checks apply only while nchkentAc is 0. With chkAlphaSel unchecked, both code
            // bounds are needed and the start must not sort after the end. With the range radio
            // on, both names are needed. With the UDS radio on, at least one code is needed.
            if (nchkentAc == 0 && chkAlphaSel.IsChecked == false && (string.IsNullOrEmpty(ctxtAlphaSelFrom.Text) || string.IsNullOrEmpty(ctxtAlphaSelTo.Text)))
            {
                MessageHelper.Show("Start Or End Codes cannot be Left Empty", "Code Problem");
                biPrintPropertiesView.IsBusy = false;
                return;
            }
            if (nchkentAc == 0 && chkAlphaSel.IsChecked == false && string.IsNullOrEmpty(ctxtAlphaSelFrom.Text) == false)
            {
                if (String.Compare(ctxtAlphaSelFrom.Text, ctxtAlphaSelTo.Text) > 0)
                {
                    MessageHelper.Show("End Code Should be greater than Start Code", "End Code Problem");
                    biPrintPropertiesView.IsBusy = false;
                    return;
                }
            }
            if (nchkentAc == 0 && chkAlphaSel.IsChecked == true && redRange.IsChecked == true && (string.IsNullOrEmpty(ctxtNameFrom.Text) || string.IsNullOrEmpty(ctxtNameTo.Text)))
            {
                MessageHelper.Show("Start or End Account Names cannot Left Empty", "Name Problem");
                biPrintPropertiesView.IsBusy = false;
                return;
            }
            if (nchkentAc == 0 && redUds.IsChecked == true && chkAlphaSel.IsChecked == true && string.IsNullOrEmpty(ctxtUdsSel.Text))
            {
                MessageHelper.Show("Uds Codes cannot be Left Empty", "Code Problem");
                biPrintPropertiesView.IsBusy = false;
                return;
            }

            str = string.Empty;

            // Comma-separated UDS codes become a quoted IN list. For example, "A01,B02" gives "
            // and bank.oowncode in ('A01','B02') ".
            if (ctxtUdsSel.Text.Trim() != string.Empty)
            {
                string str23 = string.Empty;
                List<string> items = ctxtUdsSel.Text.Split(',').ToList();
                var withQuotes = items.Select(x => string.Format("'{0}'", EscapeSqlText(x))).ToList();
                // Now make a string that delimits them with a comma.
                str23 = string.Join(",", withQuotes);
                str += " and bank.oowncode in (" + str23 + ") ";
            }

            // With both chkEntAcc and chkAlphaSel unchecked, rows are selected by bank code
            // between the two typed bounds, both bounds included as BETWEEN does.
            if (chkEntAcc.IsChecked == false && chkAlphaSel.IsChecked == false)
            {
                str += " and bank.OOWNCODE BETWEEN '" + EscapeSqlText(ctxtAlphaSelFrom.Text) + "' and '" + EscapeSqlText(ctxtAlphaSelTo.Text) + "' ";
            }


            // The name range applies only when chkAlphaSel and the range radio are on and
            // chkEntAcc is off. An empty name here shows a message and leaves the name clause out.
            if (chkAlphaSel.IsChecked == true && redRange.IsChecked == true && chkEntAcc.IsChecked == false)
            {
                if (ctxtNameFrom.Text == "")
                    MessageHelper.Show("Underlying Name From cannot be Empty.");

                else if (ctxtNameTo.Text == "")
                    MessageHelper.Show("Underlying Name To cannot be Empty.");

                else
                    str += " and bank.FIBSACCT BETWEEN '" + EscapeSqlText(ctxtNameFrom.Text) + "' and '" + EscapeSqlText(ctxtNameTo.Text) + "' ";
            }

            // redAlpha orders the report by FIBSACCT; any other choice orders it by OOWNCODE.
            if (redAlpha.IsChecked == true)
                str += " Order by bank.FIBSACCT ";
            else
                str += " Order by bank.OOWNCODE ";


            // The run date and time travel inside the file name argument as "name~date|time": they
            // are joined with "|" here and attached with "~" in the call below.
            string tcFilePath = Convert.ToString(CurrentCompany.CRUNDATE) + "|" + Convert.ToString(CurrentCompany.CRUNTIME);


            // The output device text is passed both as an argument and as the user state.
            // mReport_getBankDosFileCompleted compares the user state with "Window Preview",
            // "File" and "Printer" to choose the output path.
            mReport = ServiceFactory.CreateMyReportsClient();
            mReport.getBankDosFileCompleted += new EventHandler<getBankDosFileCompletedEventArgs>(mReport_getBankDosFileCompleted);
            mReport.getBankDosFileAsync(cOutputFileName.Trim() + "~" + tcFilePath, tnNoOfCopies, tcCompnayName, ccboOutputdevice.Text, str, ccboOutputdevice.Text);




        }
        /// <summary>
        /// Copies a record straight into the form controls. Numbers go through Convert.ToString,
        /// the 0/1 flags through Convert.ToBoolean, and the payment mode through EditValue instead
        /// of Text.
        /// </summary>
        public void DisplayText(getBankmaster obj)
        {
            ctxtBankCode.Text = obj.Oowncode;
            ctxtBankName.Text = obj.Fibsacct;
            ctxtAddress1.Text = obj.Address1;
            ctxtAddress2.Text = obj.Address2;
            ctxtAddress3.Text = obj.Address3;
            ctxtCity.Text = obj.City;
            ctxtPincode.Text = Convert.ToString(obj.PinCode);
            ctxtBankAcctLen.Text = Convert.ToString(obj.ACCOUNTNOLENGTH);
            ctxtRTGSBankName.Text = obj.RTGSBANKNAME;
            ccboPaymentMode.EditValue = obj.PaymentMode;
            ctxtCODINBANKCODE.Text = obj.CODINBANKCODE;
            ctxtCLIENCODE.Text = obj.CLIENCODE;
            chkMapping.IsChecked = Convert.ToBoolean(obj.NMAPPING);
            chkNDUALMAPPING.IsChecked = Convert.ToBoolean(obj.NDUALMAPPING);
            chkNATOMBANK.IsChecked = Convert.ToBoolean(obj.NATOMBANK);
            ctxtNATOMBANKCode.Text = obj.catombankcode;
        }

        /// <summary>
        /// Clears the form by giving LayoutRoot a new, empty getBankmaster as data context and
        /// selecting the first payment mode. Edit, Delete, Search, Browse, Print and Excel only
        /// test that data context for null, so they treat this empty object as a record being
        /// present.
        /// </summary>
        public void ClearText()
        {
            LayoutRoot.DataContext = new getBankmaster();
            ccboPaymentMode.SelectedIndex = 0;
        }

        /// <summary>
        /// Enables or disables all sixteen bank fields in one chained assignment; ReadOnly below
        /// covers the same sixteen controls.
        /// </summary>
        public void EnableDisable(bool status)
        {
            ctxtNATOMBANKCode.IsEnabled = chkNATOMBANK.IsEnabled = chkNDUALMAPPING.IsEnabled =chkMapping.IsEnabled=ctxtCLIENCODE.IsEnabled =ctxtCODINBANKCODE.IsEnabled = ccboPaymentMode.IsEnabled = ctxtRTGSBankName.IsEnabled = ctxtBankAcctLen.IsEnabled = ctxtPincode.IsEnabled = ctxtCity.IsEnabled = ctxtAddress3.IsEnabled = ctxtAddress2.IsEnabled = ctxtAddress1.IsEnabled = ctxtBankName.IsEnabled = ctxtBankCode.IsEnabled = status;
        }

        public void ReadOnly(bool status)
        {
            ctxtNATOMBANKCode.IsReadOnly = chkNATOMBANK.IsReadOnly = chkNDUALMAPPING.IsReadOnly = chkMapping.IsReadOnly = ctxtCLIENCODE.IsReadOnly = ctxtCODINBANKCODE.IsReadOnly = ccboPaymentMode.IsReadOnly = ctxtRTGSBankName.IsReadOnly = ctxtBankAcctLen.IsReadOnly = ctxtPincode.IsReadOnly = ctxtCity.IsReadOnly = ctxtAddress3.IsReadOnly = ctxtAddress2.IsReadOnly = ctxtAddress1.IsReadOnly = ctxtBankName.IsReadOnly = ctxtBankCode.IsReadOnly = status;
        }

        /// <summary>
        /// Exports the loaded records to Excel. A new SearchBox is created here. When its grid has
        /// no items, the browse layout is built, the list is loaded with the "Excel" tag, and the
        /// load completion performs the export. The else branch exports a grid that already has
        /// items.
        /// </summary>
        public void GenerateExcelFile()
        {
            try
            {
                if (LayoutRoot.DataContext != null)
                {
                    browsebox = new SearchBox();

                    if (browsebox.GridControl.ItemsSource == null)
                    {
                        CreateBrowseWindow();
                        browsebox.Open(true);
                        FillRecords("Excel");
                    }
                    else
                    {
                        browsebox.GridControl.FilterString = string.Empty;
                        string strHeader = "Bank Master Details for Financial Year : " + CurrentCompany.FinancialYear;

                        string chkmes = TalteTra.ExportToExcel.ExportDataGrid(browsebox.GridControl, "BankMaster", "BankMaster", strHeader, CurrentCompany.Telnofen, "", "",AppResources.XLVersion, 0, null);
                        if (!string.IsNullOrWhiteSpace(chkmes))
                            MessageHelper.Show(chkmes, "Export Done", "");

                    }
                }
                else
                    MessageHelper.Show("No record found for Export to Excel.");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Configures the browse grid with seventeen columns. All six pipe-delimited strings hold
        /// seventeen entries aligned by position, so adding a column means extending each string.
        /// The last column is NROWNUMBER, hidden at width 0.
        /// </summary>
        public void CreateBrowseWindow()
        {
            try
            {
                browsebox.GridControl.FilterString = string.Empty;
                browsebox.GridView.ShowGroupPanel = browsebox.KeepPosition = false;
                browsebox.SearchTitle = "Browse Bank Master Data";

                browsebox.SetFieldHeader("Bank Code|Bank Name|Address 1|Address 2|Address 3|City|Pincode|A/c # Length|RTGS Bank Name|Payment Mode|ODIN Bank Code|Lien Code|Mapping|Dual Mapping|ATOM Bank|ATOM Bank Code|NROWNUMBER");
                browsebox.SetDataType("C|C|C|C|C|C|N|N|C|C|C|C|N|N|N|C|N");
                browsebox.SetFieldName("Oowncode|Fibsacct|Address1|Address2|Address3|City|PinCode|ACCOUNTNOLENGTH|RTGSBANKNAME|PaymentMode|CODINBANKCODE|CLIENCODE|NMAPPING|NDUALMAPPING|NATOMBANK|catombankcode|NROWNUMBER");
                browsebox.SetColumnVisible("Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N");
                browsebox.SetColumnWidth("100|200|100|100|100|100|100|100|100|100|100|100|100|100|100|100|0");
                browsebox.SetColumnSummary("N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N");
                browsebox.ShowColumnChooser(false);
                browsebox.GridControl.ShowLoadingPanel = true;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Requests the whole bank list. The cCalledFor tag ("Normal", "Browse" or "Excel") is
        /// passed both as an argument and as the user state. mClient_GetBankMasterLoadCompleted
        /// uses the tag to decide whether to show the first record, fill the browse tab or export.
        /// includeHashingKey is always true here.
        /// </summary>
        public void FillRecords(string cCalledFor)
        {
            try
            {
                lcSql = string.Empty;
                bool includeHashingKey = true;
                prgrBar.Visibility = System.Windows.Visibility.Visible;

                mClient = ServiceFactory.CreateMasterClient();

                mClient.GetBankMasterLoadCompleted += new EventHandler<GetBankMasterLoadCompletedEventArgs>(mClient_GetBankMasterLoadCompleted);
                mClient.GetBankMasterLoadAsync(null, includeHashingKey, cCalledFor, cCalledFor);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Finds the loaded record whose NROWNUMBER equals the requested number and shows it.
        /// int.Equals receives the boxed int?, so null matches nothing and 3 matches NROWNUMBER 3.
        /// With no match or an empty list the form is left as it is, but the progress bar is hidden
        /// either way.
        /// </summary>
        public void FetchRecords(int? RecordNumber)
        {
            try
            {
                if (_listfinal.Count > 0)
                {
                    _list = _listfinal.Where(p => p.NROWNUMBER.Equals(RecordNumber)).ToList();
                    if (_list.Count > 0)
                    {
                        DisplayText(_list[0]);
                        ln_RecNo = _list[0].NROWNUMBER;
                        myPager._CurrRec = ln_RecNo.Value;
                        MyExtendedMethods.BeginInvoke(this.Dispatcher, () => { ctxtBankCode.Focus(); });
                    }
                }
                prgrBar.Visibility = System.Windows.Visibility.Collapsed;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Only the bank code is required; other fields may be empty and are sent as a space or 0.
        /// </summary>
        public bool Validations()
        {
            if (String.IsNullOrEmpty(ctxtBankCode.Text))
            {
                MessageHelper.Show("Bank Code cannot be left Empty.", "Message", ctxtBankCode);
                return false;
            }

            return true;
        }

        /// <summary>
        /// Shows the row picked in frmSearch. A row whose code and name are both empty gives a
        /// message instead. Otherwise the record number and pager move to the row and the fields
        /// are filled. The window is then hidden and its radio handler detached.
        /// </summary>
        private void frmSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    if (frmSearch.GridControl.View.FocusedRowHandle >= 0)
                    {
                        getBankmaster obj = frmSearch.GridControl.SelectedItem as getBankmaster;
                        if (string.IsNullOrEmpty(obj.Oowncode) && string.IsNullOrEmpty(obj.Fibsacct))
                            MessageHelper.Show("No record has been selected.");
                        else
                        {
                            ln_RecNo = obj.NROWNUMBER;
                            myPager._CurrRec = ln_RecNo.Value;
                            DisplayText(obj);
                        }
                        if (obj != null)
                        {
                            frmSearch.Hide();
                            frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// On close, the RadioButtonChecked handler is removed and SearchDone is removed and
        /// attached again, so one existing SearchDone subscription stays one. The columns are then
        /// cleared.
        /// </summary>
        private void frmSearch_Closed(object sender, EventArgs e)
        {
            try
            {
                frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                frmSearch.Columns.Clear();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Uses the checked radio button's caption as the search filter and runs
        /// SearchClick(string). searchcount goes to 1 so the completion fills the grid. The handler
        /// attaches itself again before searching, and the search completion removes one
        /// subscription.
        /// </summary>
        private void frmSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                searchcount = 1;

                frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);

                if (!String.IsNullOrWhiteSpace(Convert.ToString(((ContentControl)sender).Content)))
                {
                    string cFilter = ((ContentControl)sender).Content.ToString();
                    SearchClick(cFilter);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// When the payment mode combo is about to lose keyboard focus, focus returns to the bank
        /// code, queued on the dispatcher.
        /// </summary>
        private void ccboPaymentMode_PreviewLostKeyboardFocus(object sender, KeyboardFocusChangedEventArgs e)
        {
            MyExtendedMethods.BeginInvoke(this.Dispatcher, () => { ctxtBankCode.Focus(); });
        }

        /// <summary>
        /// Focuses the output device combo through DevExpress delayed execution once the print
        /// window opens.
        /// </summary>
        private void PrintWindow_Opened(object sender, EventArgs e)
        {
            DevExpress.Data.DelayedExecutionExtension.DelayedExecute(this, () => { ccboOutputdevice.Focus(); });
        }
        private void browsebox_Closed(object sender, EventArgs e)
        {
            try
            {
                this.Dispatcher.BeginInvoke(new Action(() =>
                                           {
                                               ctxtBankCode.Focus();
                                           }));
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The pager's new index is a record number, and FetchRecords shows the row with that
        /// NROWNUMBER.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue;
            FetchRecords(ln_RecNo);
        }

        /// <summary>
        /// Matches the file name and copy fields to the device. Printer allows copies but no file
        /// name. Both previews lock copies at "1" with no file name. File allows both.
        /// </summary>
        private void ccboOutputdevice_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (ccboOutputdevice.Text == "Printer")
            {
                ctxtFilename.IsEnabled = nspnTotcopies.IsReadOnly = false;
                ctxtFilename.IsReadOnly = true;
            }
            else if (ccboOutputdevice.Text == "Dos Preview" | ccboOutputdevice.Text == "Window Preview")
            {
                ctxtFilename.IsReadOnly = nspnTotcopies.IsReadOnly = true;
                ctxtFilename.IsEnabled = false;
                nspnTotcopies.Text = "1";
            }
            else if (ccboOutputdevice.Text == "File")
            {
                ctxtFilename.IsEnabled = true;
                ctxtFilename.IsReadOnly = nspnTotcopies.IsReadOnly = false;
            }
        }

        /// <summary>
        /// Turning off whole-set selection sets nchkentAc to 0, selects the range radio, and lets
        /// chkAlphaSel and both radios be changed again.
        /// </summary>
        private void chkEntAcc_Unchecked(object sender, RoutedEventArgs e)
        {
            redRange.IsChecked = true;
            redUds.IsChecked = false;
            navcrud.EnableButton(ButtonType.Search, true);
            chkAlphaSel.IsReadOnly = false;
            redRange.IsEnabled = redUds.IsEnabled = true;
            nchkentAc = 0;
        }

        /// <summary>
        /// Whole-set selection clears the name range and UDS codes and forces chkAlphaSel on and
        /// read-only. It also disables both radios and Search and sets nchkentAc to 1, so
        /// getBankMaster skips the range checks.
        /// </summary>
        private void chkEntAcc_Checked(object sender, RoutedEventArgs e)
        {
            ctxtUdsSel.Text = ctxtNameTo.Text = ctxtNameFrom.Text = string.Empty;
            chkAlphaSel.IsChecked = true;
            redRange.IsEnabled = redUds.IsEnabled = false;
            nchkentAc = 1;
            navcrud.EnableButton(ButtonType.Search, false);
            chkAlphaSel.IsReadOnly = true;
            ctxtUdsSel.IsEnabled = false;
        }

        /// <summary>
        /// When loaded, chkEntAcc starts checked, and chkAlphaSel starts checked and read-only.
        /// </summary>
        private void chkEntAcc_Loaded(object sender, RoutedEventArgs e)
        {
            CheckEdit loCheck = (CheckEdit)sender;
            loCheck.IsChecked = true;

            chkAlphaSel.IsChecked = chkAlphaSel.IsReadOnly = true;
        }

        /// <summary>
        /// With chkEntAcc off, unchecking chkAlphaSel switches to code-range selection. The code
        /// bounds open, the radios close, the name and UDS selections are cleared, and Search ends
        /// disabled.
        /// </summary>
        private void chkAlphaSel_Unchecked(object sender, RoutedEventArgs e)
        {
            if (chkEntAcc.IsChecked == true)
                chkEntAcc.IsChecked = true;
            else
            {
                navcrud.EnableButton(ButtonType.Search, true);
                ctxtAlphaSelFrom.IsEnabled = ctxtAlphaSelTo.IsEnabled = true;
                redRange.IsEnabled = redUds.IsEnabled = false;

                if (!String.IsNullOrEmpty(ctxtNameFrom.Text) || !String.IsNullOrEmpty(ctxtNameTo.Text) || !String.IsNullOrEmpty(ctxtUdsSel.Text))
                    ctxtUdsSel.Text = ctxtNameFrom.Text = ctxtNameTo.Text = string.Empty;

                ctxtUdsSel.IsEnabled = false;
                navcrud.EnableButton(ButtonType.Search, false);
            }
        }

        /// <summary>
        /// Checking chkAlphaSel switches from code range to name selection. The code bounds are
        /// cleared and disabled, the radios open, and Search is enabled only when the range radio
        /// is on.
        /// </summary>
        private void chkAlphaSel_Checked(object sender, RoutedEventArgs e)
        {
            redRange.IsEnabled = true;
            redUds.IsEnabled = true;
            navcrud.EnableButton(ButtonType.Search, false);
            ctxtAlphaSelFrom.IsEnabled = ctxtAlphaSelTo.IsEnabled = false;
            ctxtAlphaSelFrom.Text = ctxtAlphaSelTo.Text = string.Empty;
            ctxtNameFrom.Text = ctxtNameTo.Text = string.Empty;
            ctxtUdsSel.IsEnabled = false;

            if (redRange.IsChecked == true)
                navcrud.EnableButton(ButtonType.Search, true);
        }

        /// <summary>
        /// Opens UDSSelect in UDS mode with Oowncode as its unique column. This happens only when
        /// whole-set is off and both chkAlphaSel and the UDS radio are on. UDSSelect is the
        /// instance PrintClick created, and UDSSelect_SearchDone applies the picks.
        /// </summary>
        private void UdsSearchBtn_Click(object sender, RoutedEventArgs e)
        {

            try
            {
                if (nchkentAc == 0 && chkAlphaSel.IsChecked == true)
                {
                    if (redUds.IsChecked == true)
                    {
                        ctxtUdsSel.Focus();
                        CurrCRUDState = "PrintSearch";
                        UDSSelect.Closed += new EventHandler(UDSSelect_Closed);
                        UDSSelect.Columns.Clear();
                        UdsSearchGridColumnGenerator();
                        UDSSelect.msUniqueColumn = "Oowncode";
                        UDSSelect.Title = "UDS Search Window";
                        UDSSelect.RadioButtonChecked += new EventHandler(UDSSelect_RadioButtonChecked);
                        navcrud.EnableButton(ButtonType.Search, false);
                        UDSSelect.ShowDialog();
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Starts a bank search for UDSSelect, using the checked radio button's caption as the
        /// filter. A To name without a From name is cleared first. SearchDone is removed and added
        /// again so repeated radio picks do not stack it. The request runs on a client created
        /// here, and CurrCRUDState is not "Search", so the results land in UDSSelect.
        /// </summary>
        private void UDSSelect_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                MasterServiceClient mClient = ServiceFactory.CreateMasterClient();

                if (string.IsNullOrEmpty(ctxtNameFrom.Text) && !string.IsNullOrEmpty(ctxtNameTo.Text))
                {
                    ctxtNameFrom.Text = ctxtNameTo.Text = string.Empty;
                }

                UDSSelect.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(UDSSelect_SearchDone);
                UDSSelect.SearchDone += new LDSearchWindow.WorkDoneEventHandler(UDSSelect_SearchDone);
                UDSSelect.RadioButtonChecked += new EventHandler(UDSSelect_RadioButtonChecked);
                UdsSearchGridColumnGenerator();
                UDSSelect.Columns.Clear();
                UDSSelect.DataContext = null;
                lcFilter = ((ContentControl)sender).Content.ToString();
                searchcount = 1;
                mClient.getBankSearchCompleted += new EventHandler<FenraTo.MasterProxy.getBankSearchCompletedEventArgs>(mClient_getBankSearchCompleted);
                mClient.getBankSearchAsync(lcFilter,null);
                UDSSelect.GridControl.ShowLoadingPanel = true;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the print dialog's Search button. In name-range mode a completed range is
        /// cleared so a new one can be picked. With chkAlphaSel and the UDS radio both off, the
        /// code bounds are cleared instead. Either way the radio handler is attached once and
        /// UDSSelect opens.
        /// </summary>
        private void btn_SearchClick(object sender, BasicButtonArgs e)
        {
            try
            {
                if (nchkentAc == 0 && chkAlphaSel.IsChecked == true && redUds.IsChecked == false)
                {
                    if (redRange.IsChecked == true)
                    {
                        if (!String.IsNullOrEmpty(ctxtNameFrom.Text) && !String.IsNullOrEmpty(ctxtNameTo.Text))
                            ctxtNameFrom.Text = ctxtNameTo.Text = string.Empty;

                        UdsSearchGridColumnGenerator();
                        UDSSelect.RadioButtonChecked -= new EventHandler(UDSSelect_RadioButtonChecked);
                        UDSSelect.RadioButtonChecked += new EventHandler(UDSSelect_RadioButtonChecked);
                        UDSSelect.ShowDialog();
                    }
                }
                else
                {
                    if (chkAlphaSel.IsChecked == false && redUds.IsChecked == false)
                    {
                        if (!String.IsNullOrEmpty(ctxtAlphaSelFrom.Text) && !String.IsNullOrEmpty(ctxtAlphaSelTo.Text))
                            ctxtAlphaSelFrom.Text = ctxtAlphaSelTo.Text = string.Empty;

                        UdsSearchGridColumnGenerator();
                        UDSSelect.RadioButtonChecked -= new EventHandler(UDSSelect_RadioButtonChecked);
                        UDSSelect.RadioButtonChecked += new EventHandler(UDSSelect_RadioButtonChecked);
                        UDSSelect.ShowDialog();
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Marks the print view busy and starts the report request; getBankMaster or the report
        /// completion clears the flag. Copies come from the spinner only for Printer and File
        /// (indexes 0 and 1); any other device gets 1 copy.
        /// </summary>
        private void btn_OkClick(object sender, BasicButtonArgs e)
        {
            biPrintPropertiesView.IsBusy = true;
            int NoofCopy = (ccboOutputdevice.SelectedIndex == 0 || ccboOutputdevice.SelectedIndex == 1) ? Convert.ToInt32(nspnTotcopies.Value) : 1;
            getBankMaster(ctxtFilename.Text, NoofCopy, CurrentCompany.Telnofen.ToString(), ccboOutputdevice.SelectedItem.ToString(), ccboOutputdevice.SelectedItem.ToString());
        }

        /// <summary>
        /// Output device choices, shown through DisplayMember "oTypes". Their order fixes the
        /// indexes used elsewhere: Printer 0, File 1, Window Preview 2, Dos Preview 3.
        /// </summary>
        List<Export> OutTypes = new List<Export>();
        /// <summary>
        /// Fills the output device list and selects File. It disables the dialog's Search button
        /// and applies the same field rules as ccboOutputdevice_SelectedIndexChanged.
        /// </summary>
        private void PrintWindow_Loaded(object sender, RoutedEventArgs e)
        {
            ccboOutputdevice.Focus();
            OutTypes = new List<Export>();
            OutTypes.Add(new Export() { oTypes = "Printer" });
            OutTypes.Add(new Export() { oTypes = "File" });
            OutTypes.Add(new Export() { oTypes = "Window Preview" });
            OutTypes.Add(new Export() { oTypes = "Dos Preview" });
            ccboOutputdevice.ItemsSource = OutTypes;
            ccboOutputdevice.DisplayMember = "oTypes";
            ccboOutputdevice.SelectedIndex = 1;
            ccboOutputdevice.Items.Clear();
            ccboOutputdevice.Focus();
            navcrud.EnableButton(ButtonType.Search, false);
            if (ccboOutputdevice.Text == "Printer")
            {
                ctxtFilename.IsEnabled = nspnTotcopies.IsReadOnly = false;
                ctxtFilename.IsReadOnly = true;
            }
            else if (ccboOutputdevice.Text == "Dos Preview" | ccboOutputdevice.Text == "Window Preview")
            {
                ctxtFilename.IsReadOnly = nspnTotcopies.IsReadOnly = true;
                ctxtFilename.IsEnabled = false;
                nspnTotcopies.Text = "1";
            }
            else if (ccboOutputdevice.Text == "File")
            {
                ctxtFilename.IsEnabled = true;
                ctxtFilename.IsReadOnly = nspnTotcopies.IsReadOnly = false;
            }
        }
        /// <summary>
        /// UDS mode, only when nchkentAc is 0: clears the name range and any earlier codes, enables
        /// the codes box and disables Search.
        /// </summary>
        private void redUds_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                if (nchkentAc == 0)
                {
                    if (redUds.IsChecked == true)
                    {
                        navcrud.EnableButton(ButtonType.Search, false);
                        ctxtNameFrom.Text = string.Empty;
                        ctxtNameTo.Text = string.Empty;
                        ctxtUdsSel.Text = string.Empty;
                        ctxtUdsSel.IsEnabled = true;
                    }
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// On close, the radio handler is removed and SearchDone is removed and added again, so
        /// UDSSelect keeps one SearchDone subscription for its next use.
        /// </summary>
        private void UDSSelect_Closed(object sender, EventArgs e)
        {
            try
            {
                UDSSelect.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(UDSSelect_SearchDone);
                UDSSelect.RadioButtonChecked -= new EventHandler(UDSSelect_RadioButtonChecked);
                UDSSelect.SearchDone += new LDSearchWindow.WorkDoneEventHandler(UDSSelect_SearchDone);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Range mode, only when nchkentAc is 0: clears and disables the UDS codes box and enables
        /// Search.
        /// </summary>
        private void redRange_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                if (nchkentAc == 0)
                {
                    if (redRange.IsChecked == true)
                    {
                        ctxtUdsSel.Text = string.Empty;
                        ctxtUdsSel.IsEnabled = false;
                        navcrud.EnableButton(ButtonType.Search, true);
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Space opens the output device popup and Enter closes it.
        /// </summary>
        private void ccboOutputdevice_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ccboOutputdevice.ShowPopup();
            }
            if (e.Key == Key.Return)
            {
                ccboOutputdevice.ClosePopup();
            }
        }
        /// <summary>
        /// Gives the focused radio button a purple border; the LostFocus handler sets it back to
        /// transparent.
        /// </summary>
        private void redAlpha_GotFocus(object sender, RoutedEventArgs e)
        {
            RadioButton b = (RadioButton)sender;
            b.BorderBrush = new SolidColorBrush(Colors.Purple);
        }

        private void redAlpha_LostFocus(object sender, RoutedEventArgs e)
        {
            RadioButton b = (RadioButton)sender;
            b.BorderBrush = new SolidColorBrush(Colors.Transparent);
        }
        #region ServiceSide

        /// <summary>
        /// Handles the list load. The result decompresses to a list of containers: item 1 holds the
        /// payment modes for ccboPaymentMode and item 0 the bank records. An empty list sets
        /// LayoutRoot.DataContext to null, so Edit, Delete, Search, Browse, Print and Excel report
        /// that no records exist. Otherwise the pager gets e.count and the user state picks the
        /// target.
        /// </summary>
        void mClient_GetBankMasterLoadCompleted(object sender, GetBankMasterLoadCompletedEventArgs e)
        {
            prgrBar.Visibility = System.Windows.Visibility.Collapsed;
            Helper.RoleButton(crud, e.RoleButton);
            mClient.GetBankMasterLoadCompleted -= new EventHandler<GetBankMasterLoadCompletedEventArgs>(mClient_GetBankMasterLoadCompleted);
            
            List<ListContainer> loGetBytea = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out loGetBytea,true,"",""))
            {
                ccboPaymentMode.ItemsSource = DeCompressor.Execute<List<getBankmaster>>(loGetBytea[1].ListItem,"");
                _listfinal = DeCompressor.Execute<List<getBankmaster>>(loGetBytea[0].ListItem,"");
                if (_listfinal.Count == 0)
                {
                    if (Convert.ToString(CurrCRUDState) == "Deleted")
                        ClearText();

                    prgrBar.Visibility = System.Windows.Visibility.Collapsed;

                    LayoutRoot.DataContext = null;
                }
                else
                {
                    LastRecordNumber = e.count;
                    myPager.InitializePager(LastRecordNumber);
                    Helper.RoleButton(crud, e.RoleButton);

                    // "Browse" binds the grid and opens it as a tab titled from TitleHint. "Excel"
                    // binds the grid and exports it with the financial year in the header. Any
                    // other tag, such as "Normal", shows the first record.
                    if (e.UserState.Equals("Browse"))
                    {
                        browsebox.GridControl.ItemsSource = _listfinal;
                        browsebox.GridView.ShowFilterPanelMode = DevExpress.Xpf.Grid.ShowFilterPanelMode.Never;
                        AddTabItem(browsebox.GridControl, string.Format("{0}-Browse Window", TitleHint));
                    }
                    else if (e.UserState.Equals("Excel"))
                    {
                        browsebox.GridControl.ItemsSource = _listfinal;
                        browsebox.GridView.ShowFilterPanelMode = DevExpress.Xpf.Grid.ShowFilterPanelMode.Never;
                        string strHeader = "Bank Master Details for Financial Year : " + CurrentCompany.FinancialYear;

                        string chkmes = TalteTra.ExportToExcel.ExportDataGrid(browsebox.GridControl, "BankMaster", "BankMaster", strHeader, CurrentCompany.Telnofen,"","", AppResources.XLVersion , 0, null);

                        if (!string.IsNullOrWhiteSpace(chkmes))
                            MessageHelper.Show(chkmes, "Export Done", "");
                    }
                    else
                    {
                        // The first record is set as the data context and also written to the
                        // controls by DisplayText. Cancel and the Delete completion reset the
                        // pager to 1 before reloading, which matches this record.
                        this.LayoutRoot.DataContext = _listfinal[0];
                        DisplayText(_listfinal[0]);
                        MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                        {
                            ctxtBankCode.Focus();
                        });
                    }
                }
            }
        }

        /// <summary>
        /// Handles report output. For "Window Preview" the print window is closed, the zip is
        /// unpacked as XML, and a BankMasterReport receives the company, year, run date and time,
        /// and the file name without ".zip" ("bank01.zip" gives "bank01"). Other devices pass the
        /// zip to PrintFactory with option 2 for "File", 1 for "Printer" and 4 otherwise, such as
        /// "Dos Preview". A null result shows the no-details message.
        /// </summary>
        void mReport_getBankDosFileCompleted(object sender, getBankDosFileCompletedEventArgs e)
        {
            mReport.getBankDosFileCompleted -= new EventHandler<getBankDosFileCompletedEventArgs>(mReport_getBankDosFileCompleted);
            List<getBankmaster> _list = new List<getBankmaster>();
            biPrintPropertiesView.IsBusy = false;
            loMainMasterPrint.Hide();


            if (e.UserState.Equals("Window Preview"))
            {
                PrintWindow.Close();

                if (!DeCompressor.ErrorHandle(e.Error, "", null, ""))
                    return;

                DeCompressor.UnZipFile(e.Result, ".xml", false);

                BankMasterReport loBankMasterReport = new BankMasterReport();
                loBankMasterReport.Parameters["pTelnoFen"].Value = CurrentCompany.Telnofen;
                loBankMasterReport.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                loBankMasterReport.Parameters["RunDate"].Value = Convert.ToString(CurrentCompany.CRUNDATE);
                loBankMasterReport.Parameters["RunTime"].Value = Convert.ToString(CurrentCompany.CRUNTIME);
                loBankMasterReport.Parameters["FileName"].Value = e.Result.ZipName.Replace(".zip", "");

                ReportModel ReportView = new ReportModel(loBankMasterReport, this, null, true);
            }
            else
            {
                if (DeCompressor.ErrorHandle(e.Error,"",null,""))
                {
                    if (e.Result != null)
                    {
                        int printOption;
                        printOption = e.UserState.Equals("File") ? 2 : e.UserState.Equals("Printer") ? 1 : 4;
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, printOption, null, true);
                    }
                    else
                        MessageHelper.Show("Details does Not exist for Criteria Selected by You.");
                }
            }
        }

        /// <summary>
        /// Handles the save or delete answer; a null result with no error is success. The message
        /// is built from CurrCRUDState, for example "Record Inserted Successfully". Insert leaves
        /// an empty form for the next entry. Update reloads with "Normal", which shows the first
        /// record. Delete reloads from record 1. Both reloads also restore read-only fields and the
        /// pager.
        /// </summary>
        void mClient_SetBankMasterCompleted(object sender, SetBankMasterCompletedEventArgs e)
        {
            prgrBar.Visibility = System.Windows.Visibility.Collapsed;

            mClient.SetBankMasterCompleted -= new EventHandler<SetBankMasterCompletedEventArgs>(mClient_SetBankMasterCompleted);
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (e.Result == null)
                {
                    MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully", " Record", ctxtBankCode);

                    if (CurrCRUDState.ToString() == "Inserted")
                    {
                        crud.CancelTransaction();
                        this.LayoutRoot.DataContext = new getBankmaster();
                        ccboPaymentMode.SelectedIndex = 0;
                    }
                    else if (CurrCRUDState.ToString() == "Updated")
                    {

                        ReadOnly(true);
                        EnableDisable(true);
                        FillRecords("Normal");
                        myPager.IsEnabled = true;
                    }
                    else if (CurrCRUDState.ToString() == "Deleted")
                    {

                        ln_RecNo = myPager._CurrRec = 1;
                        FillRecords("Normal");
                        ReadOnly(true);
                        EnableDisable(true);
                        myPager.IsEnabled = true;
                    }
                }
            }
            else
            {
                // On error, the form state is set back to APPEND, EDIT or DELETE to match the
                // attempted action, and then the transaction is cancelled.
                if (CurrCRUDState == "Inserted")
                    crud.CurrFormState = AppControls.FormStates.APPEND;
                else if (CurrCRUDState == "Updated")
                    crud.CurrFormState = AppControls.FormStates.EDIT;
                else if (CurrCRUDState == "Deleted")
                    crud.CurrFormState = AppControls.FormStates.DELETE;

                crud.CancelTransaction();
            }
        }

        // for search
        void mClient_getBankSearchCompleted(object sender, FenraTo.MasterProxy.getBankSearchCompletedEventArgs e)
        {
            // Search results go to frmSearch when CurrCRUDState is "Search" and to UDSSelect
            // otherwise, but only while searchcount is 1; it becomes 2 once rows arrive. The radio
            // handler attached by the picking method is detached here. When ErrorHandle or Execute
            // fails, "No Data Found" is shown once per window, guarded by IsRefreshClick, and
            // searchcount goes to 2.
            mClient.getBankSearchCompleted -= new EventHandler<FenraTo.MasterProxy.getBankSearchCompletedEventArgs>(mClient_getBankSearchCompleted);
            List<getBankmaster> _list = new List<getBankmaster>();
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<getBankmaster>>(e.Result, out _list, false, "", ""))
            {
                if (Convert.ToString(CurrCRUDState) == "Search")
                {
                    if (searchcount == 1)
                    {
                        frmSearch.Columns.Clear();
                        CreateSearchWindow();
                        if (_list.Count > 0)
                        {
                            frmSearch.ItemsSource = _list;
                            searchcount = 2;
                        }
                        frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                        frmSearch.GridControl.ShowLoadingPanel = false;
                    }
                }
                else
                {
                    if (searchcount == 1)
                    {
                        UDSSelect.Columns.Clear();
                        UdsSearchGridColumnGenerator();
                        if (_list.Count > 0)
                        {
                            UDSSelect.ItemsSource = _list;
                            searchcount = 2;
                        }
                        UDSSelect.RadioButtonChecked -= new EventHandler(UDSSelect_RadioButtonChecked);
                        UDSSelect.GridControl.ShowLoadingPanel = false;
                    }
                }
            }
            else
            {
                if (Convert.ToString(CurrCRUDState) == "Search")
                {
                    if (frmSearch.IsRefreshClick == false) // checks whether refresh button is clicked or not, for Messagebox to appear once
                    {
                        MessageHelper.Show("No Data Found");
                        frmSearch.IsRefreshClick = true;
                        searchcount = 2;
                        frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                        frmSearch.GridControl.ShowLoadingPanel = false;
                    }
                }
                else
                {
                    if (UDSSelect.IsRefreshClick == false) // checks whether refresh button is clicked or not, for Messagebox to appear once
                    {
                        MessageHelper.Show("No Data Found");
                        UDSSelect.IsRefreshClick = true;
                        searchcount = 2;
                        UDSSelect.RadioButtonChecked -= new EventHandler(UDSSelect_RadioButtonChecked);
                        UDSSelect.GridControl.ShowLoadingPanel = false;
                    }
                }
            }
            prgrBar.Visibility = System.Windows.Visibility.Collapsed;
        }
        // for Uds
        void mClient_getBankSearchCompleted(object sender, getSearchMasterDetailCompletedEventArgs eE)
        {
            // This variant takes getSearchMasterDetailCompletedEventArgs. It rebuilds UDSSelect's
            // columns and binds any rows, or shows "No Data Found" for an empty result. The +=
            // subscriptions typed with getBankSearchCompletedEventArgs resolve by delegate type to
            // the other overload.
            mClient.getBankSearchCompleted -= new EventHandler<FenraTo.MasterProxy.getBankSearchCompletedEventArgs>(mClient_getBankSearchCompleted);
            List<getBankmaster> _list = new List<getBankmaster>();
            if (DeCompressor.ErrorHandle(eE.Error, "", null, "") && DeCompressor.Execute<List<getBankmaster>>(eE.Result,out _list,true,"",""))
            {
                UDSSelect.Columns.Clear();
                UdsSearchGridColumnGenerator();
                if (_list.Count > 0)
                    UDSSelect.ItemsSource = _list;
                else
                    MessageHelper.Show("No Data Found", "Data");

                UDSSelect.GridControl.ShowLoadingPanel = false;
            }
        }
        #endregion

        #region IBaseControl Members

        public string GetTitle()
        {
            return "Main Master";
        }

        /// <summary>
        /// The control focused by default is the bank code box, which is also the focus target
        /// after most actions here.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return ctxtBankCode;
            }
        }

        #endregion

        /// <summary>
        /// Item type for the output device combo; oTypes is its display text.
        /// </summary>
        public class Export 
        {
            private string tcr;
            public string oTypes { get { return tcr; } set { tcr = value; } }

        }

        #region IDisposable Members

        /// <summary>
        /// Releases the screen. It aborts both service clients, detaches their completion handlers
        /// and the control event handlers, then sets fields and named controls to null. Any method
        /// or handler that reaches these fields afterwards meets null, so this must be the last
        /// call on the instance.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetBankMasterLoadCompleted -= new EventHandler<GetBankMasterLoadCompletedEventArgs>(mClient_GetBankMasterLoadCompleted);
                mClient.getBankSearchCompleted -= new EventHandler<FenraTo.MasterProxy.getBankSearchCompletedEventArgs>(mClient_getBankSearchCompleted);
                mClient.SetBankMasterCompleted -= new EventHandler<SetBankMasterCompletedEventArgs>(mClient_SetBankMasterCompleted);
                mClient = null;
            }
            if (mReport != null)
            {
                mReport.Abort();
                mReport.getBankDosFileCompleted -= new EventHandler<getBankDosFileCompletedEventArgs>(mReport_getBankDosFileCompleted);
                mReport = null;
            }

            ccboOutputdevice.SelectedIndexChanged -= new RoutedEventHandler(ccboOutputdevice_SelectedIndexChanged);
            ccboOutputdevice.KeyDown -= new KeyEventHandler(ccboOutputdevice_KeyDown);
            chkEntAcc.Checked -= new RoutedEventHandler(chkEntAcc_Checked);
            chkEntAcc.Unchecked -= new RoutedEventHandler(chkEntAcc_Unchecked);
            chkEntAcc.Loaded -= new RoutedEventHandler(chkEntAcc_Loaded);
            chkAlphaSel.Unchecked -= new RoutedEventHandler(chkAlphaSel_Unchecked);
            chkAlphaSel.Checked -= new RoutedEventHandler(chkAlphaSel_Checked);
            ccboPaymentMode.PreviewLostKeyboardFocus -= new KeyboardFocusChangedEventHandler(ccboPaymentMode_PreviewLostKeyboardFocus);
            PrintWindow.Opened -= new EventHandler(PrintWindow_Opened);
            PrintWindow.Loaded -= new RoutedEventHandler(PrintWindow_Loaded);
            redAlpha.GotFocus -= new RoutedEventHandler(redAlpha_GotFocus);
            redAlpha.LostFocus -= new RoutedEventHandler(redAlpha_LostFocus);
            redRange.Checked -= new RoutedEventHandler(redRange_Checked);
            redUds.Checked -= new RoutedEventHandler(redUds_Checked);

            ln_RecNo = null;
            searchcount = 0;
            nchkentAc = 0;
            LastRecordNumber = 0;
            str = null;
            CurrCRUDState = null;
            FieldHeader = null;
            FieldName = null;

            ColumnVisible = null;
            ColumnWidth = null;
            DataType = null;
            ColumnSummary = null;
            lcSql = null;
            lcFilter = null;
            _listfinal = null;
            lstShortcutInfo = null;
            loSelectedList = null;
            _list = null;
            OutTypes = null;
            UDSSelect = null;
            frmSearch = null;
            browsebox = null;
            UDSSelect = null;
            this.DataContext = null;
            this.Content = null;
            LayoutRoot = null;
            crud = null;
            myPager = null;
            ctxtBankCode = null;
            prgrBar = null;
            ctxtBankName = null;
            ctxtAddress1 = null;
            ctxtAddress2 = null;
            ctxtAddress3 = null;
            ctxtCity = null;
            ctxtPincode = null;
            ctxtBankAcctLen = null;
            ctxtRTGSBankName = null;
            ctxtNATOMBANKCode = null;
            ccboPaymentMode = null;
            ctxtCODINBANKCODE = null;
            ctxtCLIENCODE = null;
            chkMapping = null;
            chkNDUALMAPPING = null;
            chkNATOMBANK = null;
            PrintWindow = null;
            biPrintPropertiesView = null;
            layoutItem1 = null;
            ccboOutputdevice = null;
            layoutItem2 = null;
            ctxtFilename = null;
            layoutItem3 = null;
            nspnTotcopies = null;
            layoutItem4 = null;
            layoutItem5 = null;
            redAlpha = null;
            redCodewise = null;
            chkEntAcc = null;
            layoutItem9 = null;
            chkAlphaSel = null;
            layoutItem10 = null;
            ctxtAlphaSelFrom = null;
            layoutItem11 = null;
            ctxtAlphaSelTo = null;
            layUnderlyingSelection = null;
            layoutItem12 = null;
            layoutItem13 = null;
            redRange = null;
            layoutItem14 = null;
            redUds = null;
            layoutItem18 = null;
            ctxtUdsSel = null;
            UdsSearchBtn = null;
            layoutItem15 = null;
            ctxtNameFrom = null;
            layoutItem16 = null;
            ctxtNameTo = null;
            layoutItem17 = null;
            navcrud = null;
        }

        #endregion
        

      
    }
}
