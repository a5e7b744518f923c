/*
 * Hosts a WPF form for keeping cheque book records (bank code, bank name, book number, start and
 * end cheque numbers), driven by a shared CRUD toolbar, a one-record-per-page pager, a bank search
 * window, a browse/Excel grid and a print dialog. At startup, LoadData wires the toolbar callbacks
 * and requests the bank list. Its completion stores the list and calls FillRecords, which loads
 * records and binds the first one. Every toolbar callback first sets CurrCRUDState, and the
 * asynchronous completion handlers later branch on that string. Saves and deletes send the
 * Assign() snapshot to one service call, and printing goes through getCheque to a separate report
 * client.
 */
using System;
using System.Security.Cryptography;
using System.Reflection;
using Microsoft.VisualBasic;
using System.Collections;

using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using AppControls;
using Model;

using RowStatus = DevExpress.Data.RowStatus;


using System.Windows.Threading;

using DevExpress.Xpf;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Data;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.ExpressionEditor;
using DevExpress.Xpf.Editors.Helpers;
using DevExpress.Xpf.Editors.ComboTree;
using DevExpress.Xpf.Editors.Filtering;
using DevExpress.Xpf.Editors.FilterControl;
using DevExpress.Xpf.Editors.Flyout;
using DevExpress.Xpf.Editors.LookUp;
using DevExpress.Xpf.Editors.Popups;
using DevExpress.Xpf.Editors.Services;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Editors.ValueEditAdapters;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.Native;
using DevExpress.Xpf.Internal;


using FenraTo.Master.GeneralMaster;
using TalteTra;
using System.Windows.Controls.Primitives;
using FenraTo.MasterProxy;
using System.Windows.Interactivity;
using FenraTo.ReportDataProxy;


namespace FenraTo.Master.GeneralMaster
{
    /// <summary>
    /// Interaction logic for ChequeBookMaster.xaml
    /// </summary>
    public partial class ChequeBookMaster : AppControls.BaseControl, AppControls.IBaseControl
    {

        #region Variables

        /// <summary>
        /// Master service client for the latest request; each service call creates a new client and
        /// attaches its completion handler, and each completion handler detaches itself from
        /// whatever client this field holds at that moment.
        /// </summary>
        MasterServiceClient mclient = null;
        /// <summary>
        /// Report service client, created anew by getCheque for each print request and aborted in
        /// Dispose.
        /// </summary>
        MyServiceClient objService = null;

        /// <summary>
        /// Cheque book rows from the latest load, filled by the single-record load or the
        /// whole-table fetch; FetchRecords looks up pager positions in it by NROWNUMBER.
        /// </summary>
        List<GetChequeBookMaster> _listCHQ = null;
        /// <summary>
        /// Bank list received at startup; the search window filters it, and the record loaders use
        /// it to fill BankName by matching BankCode.
        /// </summary>
        List<GetChequeBookMaster> listBankNames = null;

        /// <summary>
        /// Rows for the shortcut-key help grid, built by ShortCutBind.
        /// </summary>
        List<tbllds> lstShortcutInfo = new List<tbllds>(); 
        
        //For Key functionalit
        static int key1 = 0;
        /// <summary>
        /// Static, so shared by every instance of this form: key1 marks a Shift press and key2 a
        /// Tab press in the book number box, and once both are set ctxtBankCode_KeyDown resets both
        /// to 0 and moves focus back to the bank code.
        /// </summary>
        static int key2 = 0;
        /// <summary>
        /// Scratch lists reused by FetchRecords and the bank-name completion handler; each use
        /// replaces them with a new list.
        /// </summary>
        List<GetChequeBookMaster> _listtemp = new List<GetChequeBookMaster>();
        List<GetChequeBookMaster> _listBankName = new List<GetChequeBookMaster>();
        
        
        /// <summary>
        /// Bank list returned by the lookup that is fired from the bank code box.
        /// </summary>
        List<GetChequeBookMaster> listBankName = null;

        /// <summary>
        /// Names of banks whose code equals the typed bank code; the first match is copied into the
        /// bank name box.
        /// </summary>
        List<string> _bankname = null;
        /// <summary>
        /// Current 1-based record number shown by the pager; Cancel and a successful delete reset
        /// it to 1.
        /// </summary>
        int? ln_RecNo = 1;
        /// <summary>
        /// Total record count returned by the single-record load and passed to the pager as its
        /// page count.
        /// </summary>
        int LastRecordNumber = 0;
        /// <summary>
        /// Holds "Inserted", "Updated", "Deleted", "Excel" or "Browse". Assign sends its first
        /// letter as the action code, the success message embeds it, and completion handlers branch
        /// on it. For example, "Updated" gives the action code "U" and the message "Record Updated
        /// Successfully".
        /// </summary>
        string CurrCRUDState = string.Empty;
        //For Generate Search Parameter
        string FieldHeader = string.Empty;
        /// <summary>
        /// Column specs for the search grid: each string holds one pipe-separated entry per column,
        /// in the same column order.
        /// </summary>
        string FieldName = string.Empty;
        string ColumnVisible = string.Empty;
        string ColumnWidth = string.Empty;
        string DataType = string.Empty;
        string ColumnSummary = string.Empty;
        /// <summary>
        /// Set to "Update" or "Save" by SaveClick according to CurrCRUDState.
        /// </summary>
        string str = string.Empty;

        //For Report
        string sRepHdr = string.Empty;
        string lcStr = string.Empty;

        /// <summary>
        /// A single search window kept for the life of the form; it is hidden rather than closed
        /// after a pick so the same instance can be reopened.
        /// </summary>
        LDSearchWindow frmSearch = new LDSearchWindow();
        /// <summary>
        /// Grid box for Browse and Excel. Browse keeps reusing one instance, while Excel creates a
        /// new one on each export.
        /// </summary>
        SearchBox browsebox = null;

        /// <summary>
        /// Print-options dialog; the report completion handler closes it.
        /// </summary>
        public BaseDXWindow ChqBookMasterPrint = null;

        /// <summary>
        /// Helper that builds the search window's columns; CreateSearchWindow replaces it on each
        /// call.
        /// </summary>
        SearchBox generateCol = new SearchBox();

        #endregion Variables


        #region Constructor

        /// <summary>
        /// Builds the XAML controls first because LoadData, CreateSearchWindow and ShortCutBind all
        /// use them; LoadData also starts the asynchronous bank-name request that leads to the
        /// first record being shown.
        /// </summary>
        public ChequeBookMaster()
        {
            AllowMultipleInstance = false;
            this.InitializeComponent();
            _CurrCRUDControl = crud;
            LoadData();
            CreateSearchWindow();
            ShortCutBind();
        }

        private void btnBasic_AddClick(object sender, BasicButtonArgs e)//Add
        {
            // Binds a fresh empty record so all bound fields clear, and disables the pager so page
            // changes cannot replace the record being entered.
            LayoutRoot.DataContext = new GetChequeBookMaster();
            EnableDisable(true);
            ReadOnly(false);
            ctxtBankCode.Focus();
            myPager.IsEnabled = false;
        }

        private void btnBasic_SaveClick(object sender, BasicButtonArgs e)//Save
        {
            SaveClick();
        }


        private void btnClientCode_Click(object sender, RoutedEventArgs e)
        {
            // The lookup button does nothing while the bank code is read-only, which
            // ReadOnly(true) sets outside of Add.
            if (ctxtBankCode.IsReadOnly) return;
            btnBasic_SearchClick(null, null);
        }
        private void ctxtEndChq_PreviewLostKeyboardFocus(object sender, System.Windows.Input.KeyboardFocusChangedEventArgs e)
        {
            // When no CRUD action has been chosen yet, leaving the end cheque box sends focus back
            // to the bank code. BeginInvoke delays the Focus call until the current focus change
            // has finished.
            if (Convert.ToString(CurrCRUDState) == string.Empty)
                this.Dispatcher.BeginInvoke(new Action(() => ctxtBankCode.Focus()));
        }
        private void btnBasic_EditClick(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                // Only the start and end cheque numbers are made writable here; the other fields
                // keep the read-only state they already had, and the pager is disabled while
                // editing.
                ctxtBookNum.IsEnabled = ctxtBankName.IsEnabled = ctxtBankCode.IsEnabled= ctxtEndChq.IsEnabled = ctxtStartChq.IsEnabled = true;
                ctxtStartChq.IsReadOnly = ctxtEndChq.IsReadOnly = false;
                this.Dispatcher.BeginInvoke(new Action(() => ctxtStartChq.Focus()));
                myPager.IsEnabled = false;
            }
            else
                MessageHelper.Show("No record to Edit.");
        }

        private void btnBasic_DeleteClick(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                try
                {
                    myPager.IsEnabled = false;

                    // Sends the current form values with state "Deleted", so Assign gives the
                    // action code "D". mClient_GetChqBookDetailsCompleted reloads from the first
                    // record on success. Conversion errors from Assign on empty numeric boxes are
                    // caught and logged here.
                    mclient = ServiceFactory.CreateMasterClient();
                    mclient.GetChqBookDetailsCompleted += new EventHandler<GetChqBookDetailsCompletedEventArgs>(mClient_GetChqBookDetailsCompleted);
                    mclient.GetChqBookDetailsAsync(Assign(),System.Convert.ToString(CurrCRUDState), null);
                }
                catch (Exception u)
                {
                    LDErrorWriter.LDErrorWriter.WriteToErrorLog(u.Message, u.StackTrace, MethodBase.GetCurrentMethod().Name);
                }
            }
            else
                MessageHelper.Show("Tables does not contain any record for Deletion.");
        }

        private void btnBasic_BrowseClick(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                // Creates the browse box on the first click and reuses it after that.
                if (browsebox == null)
                    browsebox = new SearchBox();
                browsebox.GridDoubleClickHandler += new SearchBox.GridRowSelected(browsebox_GridDoubleClickHandler);
                CreateBrowseWindow();
                browsebox.Open(true);
                // These settings are applied after Open so they act on the opened box's grid and
                // view.
                browsebox.GridControl.ShowLoadingPanel = browsebox.KeepPosition = browsebox.GridView.ShowGroupPanel = false;
                browsebox.HorizontalAlignment = System.Windows.HorizontalAlignment.Center;
                browsebox.VerticalAlignment = System.Windows.VerticalAlignment.Center;
                browsebox.Height = 400;
                // The reply goes to mclient_getWholeChequeBookCompleted. Because CurrCRUDState is
                // "Browse" rather than "Excel", the rows are shown in a new tab.
                FillWholeRecords("Browse");
            }
            else
                MessageHelper.Show("No data found.");
        }

        private void btnBasic_ExcelClick(object sender, BasicButtonArgs e)
        {
            try
            {
                if (LayoutRoot.DataContext != null)
                {
                    // Makes a new box for each export; its grid only serves as the data source
                    // that the export reads.
                    browsebox = new SearchBox();
                    CreateBrowseWindow();
                    browsebox.Open(true);
                    FillWholeRecords("Excel");
                }
                else
                    MessageHelper.Show("No record found for Export to Excel.");


            }
            catch (Exception r)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(r.Message, r.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void btnBasic_SearchClick(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                try
                {
                    // Clears any filter left from an earlier search so the reopened window starts
                    // unfiltered.
                    frmSearch.GridControl.FilterString = string.Empty;
                    CreateSearchWindow();
                    frmSearch.Title = "Account Search";
                    // Picking a letter button in the search window calls
                    // frmSearch_RadioButtonChecked, which filters the bank list.
                    frmSearch.RadioButtonChecked += frmSearch_RadioButtonChecked;
                    frmSearch.ShowDialog();
                }
                catch (Exception ry)
                {
                    LDErrorWriter.LDErrorWriter.WriteToErrorLog(ry.Message, ry.StackTrace, MethodBase.GetCurrentMethod().Name);
                }
            }
            else
                MessageHelper.Show("No record found for Export to Excel.");
        }

        private void frmSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                frmSearch.RadioButtonChecked += frmSearch_RadioButtonChecked;
                // The button's content text is the filter key: a letter, "0-9" or "All".
                string search = ((System.Windows.Controls.ContentControl)(sender)).Content.ToString();
                SearchClick(search);
            }
            catch (Exception r)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(r.Message, r.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        private void frmSearch_Closed(object sender, EventArgs e)
        {
            try
            {
                // Removes SearchDone before adding it again so exactly one subscription stays
                // after each close. The radio handler is detached and the columns are cleared; the
                // next search rebuilds them with CreateSearchWindow.
                frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                frmSearch.RadioButtonChecked -= frmSearch_RadioButtonChecked;
                frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                frmSearch.Columns.Clear();
            }
            catch (Exception r)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(r.Message, r.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            // The pager shows one record per page, so the new page index is used directly as the
            // record number.
            ln_RecNo = e.NewValue;
            FetchRecords(ln_RecNo);

        }


        private void frmSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    // Row picked in the search grid.
                    GetChequeBookMaster selmt = frmSearch.GridControl.SelectedItem as GetChequeBookMaster;

                    if (selmt.BankCode == "" && selmt.BankName == "")
                        MessageHelper.Show("No record has been selected.");
                    else
                    {
                        // Copies only the code and name of the picked bank into the text boxes.
                        ctxtBankCode.Text = selmt.BankCode;
                        ctxtBankName.Text = selmt.BankName;

                    }
                    if (selmt != null)
                    {
                        // Hides the window instead of closing it so the same instance can be
                        // reopened.
                        frmSearch.Hide();
                        frmSearch.RadioButtonChecked -= frmSearch_RadioButtonChecked;
                    }
                }
            }
            catch (Exception r)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(r.Message, r.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }


        private void SearchClick(string searchFilter)
        {
            List<GetChequeBookMaster> filterTable;
            // An empty filter only turns off the loading panel; the column width below is still
            // applied.
            if (searchFilter != "")
            {
                try
                {
                    frmSearch.ItemsSource = "";
                    CreateSearchWindow();
                    frmSearch.GridControl.ShowLoadingPanel = true;

                    if (searchFilter != "")
                    {
                        // Starts with every bank, which is what "All" keeps.
                        filterTable = listBankNames.Select(p => p).ToList();
                        if (searchFilter == "0-9")
                        {
                            // "0-9" keeps names whose first character is outside 'A' (65) to 'Z'
                            // (90), sorted by name. "9 Star Bank" starts with '9' (57) and stays;
                            // "zeta" starts with 'z' (122) and also stays; "Zeta" starts with 'Z'
                            // (90) and is dropped. A name that is an empty string makes Substring
                            // throw, and the catch below logs it.
                            filterTable = listBankNames.Select(p => new
                            { p, i = p.BankName.Substring(0, 1).ToCharArray().First() })
                                        .Where(a => (a.i < 65 || a.i > 90)).OrderBy(a => a.p.BankName)
                                        .Select(a => a.p).ToList();
                        }
                        else if (searchFilter != "All")
                            filterTable = listBankNames.Where(p => p.BankName.StartsWith(searchFilter)).ToList();
                        // Whatever the filter, the grid receives the result sorted by bank name.
                        frmSearch.ItemsSource = filterTable.OrderBy(p => p.BankName);
                        if (filterTable.Count == 0)
                        {
                            searchFilter = "";
                            MessageHelper.Show("No Data Found");
                        }
                    }
                    frmSearch.GridControl.ShowLoadingPanel = false;
                    frmSearch.RadioButtonChecked -= frmSearch_RadioButtonChecked;
                }
                catch (Exception re)
                {
                    LDErrorWriter.LDErrorWriter.WriteToErrorLog(re.Message, re.StackTrace, MethodBase.GetCurrentMethod().Name);
                }
            }
            else
                frmSearch.GridControl.ShowLoadingPanel = false;

            // Column 1 is Bank Name, the second entry in CreateSearchWindow's specs, and is
            // widened to 300.
            frmSearch.GridControl.Columns[1].Width = new GridColumnWidth(300);
        }

        private void CreateSearchWindow()
        {
            try
            {
                // Rebuilds two visible character columns, bank code (100 wide) and bank name (300
                // wide), on the search grid.
                frmSearch.Columns.Clear();
                frmSearch.Title = "Account Search";
                FieldHeader = "Bank Code|Bank Name";
                FieldName = "BankCode|BankName";
                ColumnVisible = "Y|Y";
                ColumnWidth = "100|300";
                DataType = "C|C";
                ColumnSummary = "N|N";

                generateCol = new SearchBox();
                generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, frmSearch.GridControl, "", false, "", "");

            }
            catch (Exception r)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(r.Message, r.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        void browsebox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            try
            {
                // A negative focused row handle means no data row is focused, so the double-click
                // is ignored.
                if (!(browsebox.GridControl.View.FocusedRowHandle < 0))
                {
                    GetChequeBookMaster bccy = (GetChequeBookMaster)browsebox.GridControl.GetFocusedRow();
                    // Takes the record number from the row, not from the argument, and syncs the
                    // pager's current record and text so the next page move continues from this
                    // record.
                    SelectedRecordNo = bccy.NROWNUMBER;
                    myPager._CurrRec = SelectedRecordNo;
                    myPager.TxtTop.Text = Convert.ToString(bccy.NROWNUMBER);
                    ln_RecNo = myPager._CurrRec;
                    // Binds the browsed row directly to the form and switches to the first tab.
                    LayoutRoot.DataContext = bccy;
                    SelectedTabIndex = 0;
                }
            }
            catch (Exception ry)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ry.Message, ry.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        public void CreateBrowseWindow()
        {
            try
            {
                browsebox.GridControl.FilterString = null;
                // Six columns; NROWNUMBER is hidden with width 0 but stays in the rows because the
                // double-click handler reads it.
                browsebox.SetReportCode("504");
                browsebox.SearchTitle = "Browse Cheque Book Master Data";
                browsebox.SetFieldHeader(new string[] { "Bank Code|Bank Name|Book Number|Start Cheque #|End Cheque #|NROWNUMBER" });
                browsebox.SetDataType(new string[] { "C|C|N|N|N|N" });
                browsebox.SetFieldName(new string[] { "BankCode|BankName|BookNumber|StartNum|EndNum|NROWNUMBER" });
                browsebox.SetColumnVisible(new string[] { "Y|Y|Y|Y|Y|N" });
                browsebox.SetColumnWidth(new string[] { "100|200|110|110|110|0" });
                browsebox.SetColumnSummary(new string[] { "N|N|N|N|N|N" });

                browsebox.ShowColumnChooser(false);
            }
            catch (Exception r)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(r.Message, r.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Save runs only after Add or Edit, because it relies on the CurrCRUDState those actions
        /// set. If validation fails, the toolbar transaction is cancelled and no request is sent.
        /// </summary>
        public void SaveClick()//Add/Edit
        {
            str = string.Empty;
            switch (Convert.ToString(CurrCRUDState))
            {
                case "Updated":
                    str = "Update";
                    break;
                case "Inserted":
                    str = "Save";
                    break;
            }
            if (Validations())
            {
                mclient = ServiceFactory.CreateMasterClient();
                mclient.GetChqBookDetailsCompleted += new EventHandler<GetChqBookDetailsCompletedEventArgs>(mClient_GetChqBookDetailsCompleted);
                // State "Inserted" or "Updated" gives the action code "I" or "U"; the completion
                // handler decides what happens to the form afterwards.
                mclient.GetChqBookDetailsAsync(Assign(), Convert.ToString(CurrCRUDState), null);
                // Focus goes back to the bank code right away, without waiting for the save
                // result.
                this.Dispatcher.BeginInvoke(new Action(() => ctxtBankCode.Focus()));
            }
            else
                crud.CancelTransaction();
        }

        private GetChequeBookMaster Assign()
        {
            GetChequeBookMaster objmaster = new GetChequeBookMaster()
            {
                BankCode = ctxtBankCode.Text,
                BankName = ctxtBankName.Text,
                BookNumber = Convert.ToDouble(ctxtBookNum.Text),
                StartNum = Convert.ToDouble(ctxtStartChq.Text),
                EndNum = Convert.ToDouble(ctxtEndChq.Text),
                icuact = Convert.ToString(CurrCRUDState).Substring(0, 1)
            };
            return objmaster;
        }
        #endregion Constructor


        #region Methods

        private void LoadData()
        {
            // Save and Cancel stay disabled until the toolbar starts an Add or Edit.
            crud.SetEnable(ButtonType.SaveandCancel, false);
            listBankNames = new List<GetChequeBookMaster>();
            prgrBar.StyleSettings = new ProgressBarMarqueeStyleSettings();
            // These window events are subscribed once here; frmSearch_Closed only re-adds
            // SearchDone after removing it, so the count stays at one.
            frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            frmSearch.Closed += new EventHandler(frmSearch_Closed);
            ReadOnly(true);

            // Number of copies: a numeric field limited to two digits by the mask, with a minimum
            // and default of 1.
            spnNosCopy.spnNoCpy.Mask = "##";
            spnNosCopy.spnNoCpy.MaskType = DevExpress.Xpf.Editors.MaskType.Numeric;
            spnNosCopy.spnNoCpy.AllowRoundOutOfRangeValue = true;
            spnNosCopy.spnNoCpy.MinValue = 1;
            spnNosCopy.spnNoCpy.Text = "1";
            spnNosCopy.spnNoCpy.Increment = 1;

            cboSlctOtput.WidthComboSlctOutput = "120";
            
            // Marks the three numeric fields as required in the form.
            MyControlManager.SetIsRequired(ctxtBookNum, true);
            MyControlManager.SetIsRequired(ctxtStartChq, true);
            MyControlManager.SetIsRequired(ctxtEndChq, true); 
            
            _CurrCRUDControl = crud;
            
            // Each toolbar callback sets CurrCRUDState before calling its handler, so the handler
            // and the later service completion both see the right action; each returns true to the
            // toolbar.
            crud.AddFunc =
            delegate()
            {
                CurrCRUDState = "Inserted";
                btnBasic_AddClick(null, null);
                return true;
            };
            crud.EditFunc =
                delegate()
                {
                    CurrCRUDState = "Updated";
                    btnBasic_EditClick(null, null);
                    return true;
                };
            crud.DeleteFunc =
                delegate()
                {
                    CurrCRUDState = "Deleted";
                    btnBasic_DeleteClick(null, null);
                    return true;
                };

            crud.ExcelFunc =
                delegate()
                {
                    CurrCRUDState = "Excel";
                    btnBasic_ExcelClick(null, null);
                    return true;
                };

            // Print and Save leave CurrCRUDState unchanged; Save uses the value set earlier by Add
            // or Edit.
            crud.PrintFunc =
            delegate()
            {
                btnBasic_PrintClick(null, null);
                return true;
            };
            crud.SaveFunc =
            delegate()
            {
                btnBasic_SaveClick(null, null);
                return true;
            };
            crud.BrowseFunc =
            delegate()
            {
                CurrCRUDState = "Browse";
                btnBasic_BrowseClick(null, null);
                return true;
            };
            crud.InfoFunc =
                 delegate()
                 {
                     InfoClick();
                     return true;
                 };
            // Cancel locks the fields, reloads the first record from the service and resets the
            // pager to record 1.
            crud.CancelFunc =
                     delegate()
                     {
                         EnableDisable(false);
                         ReadOnly(true);

                         FillRecords("Normal");
                         ln_RecNo = 1;
                         myPager._CurrRec = 1;
                         this.Dispatcher.BeginInvoke(new Action(() => ctxtBankCode.Focus()));
                         myPager.IsEnabled = true;
                         return true;
                     };
            // The OK button of the print dialog's toolbar starts the report request.
            navcrud.OkFunc = delegate()
            {
                BasicButtons_OkClick(null, null);
                return true;
            };

            // Startup chain: the bank list must arrive before FillRecords runs, because the record
            // loaders fill BankName from it; mclient_getBankNameCompleted calls FillRecords once
            // the list is stored.
            mclient = ServiceFactory.CreateMasterClient();
            mclient.getBankNameCompleted += new EventHandler<getBankNameCompletedEventArgs>(mclient_getBankNameCompleted);
            mclient.getBankNameAsync(null);
        }



        private void InfoClick()
        {
            // Setting the base-class flag shows the shortcut grid that ShortCutBind filled.
            ShowShortcutKeyInfo = true;
        }

        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            // Only Add, Edit and Delete carry a fourth value; the other rows leave STr4 unset.
            lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "CHEQUEBOOKMASTERADD" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "CHEQUEBOOKMASTEREDIT" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "CHEQUEBOOKMASTERDEL" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }
        public void ReadOnly(bool status)
        {
            // Bank name is not part of this switch; the lookup button is enabled only when the
            // fields are writable.
            ctxtStartChq.IsReadOnly = ctxtEndChq.IsReadOnly = ctxtBookNum.IsReadOnly = ctxtBankCode.IsReadOnly = status;
            btnClientCode.IsEnabled = !status;

        }

        public void EnableDisable(bool status)
        {
            // Enables or disables all five fields and the lookup button together.
            ctxtStartChq.IsEnabled = ctxtEndChq.IsEnabled = ctxtBookNum.IsEnabled = ctxtBankName.IsEnabled = btnClientCode.IsEnabled
                =ctxtBankCode.IsEnabled = status;

        }

        /// <summary>
        /// Checks run in this order and stop at the first failure, which shows a message for that
        /// field: bank code, book number present and above zero, start cheque present and above
        /// zero, end cheque present and above zero, then end not below start. For example, start
        /// 100 with end 50 fails, while start 100 with end 100 passes, since only a strictly
        /// smaller end is rejected.
        /// </summary>
        public bool Validations()
        {
            if (string.IsNullOrWhiteSpace(ctxtBankCode.Text))
            {
                MessageHelper.Show("Bank Code cannot be empty.", "Message", ctxtBankCode); return false;
            }
            else
                if (string.IsNullOrWhiteSpace(ctxtBookNum.Text))
                {
                    MessageHelper.Show("Book Number cannot be empty.", "Message", ctxtBookNum); return false;
                }
            if (!string.IsNullOrWhiteSpace(ctxtBookNum.Text))
            {
                // Book number is parsed as Int32, while the cheque numbers below are parsed as
                // Int64; Assign later sends all three as doubles.
                if (!(Convert.ToInt32(ctxtBookNum.Text) > 0))
                {
                    MessageHelper.Show("Book Number has to be greater than Zero.", "Message", ctxtBookNum); return false;
                }
            }
            if (string.IsNullOrWhiteSpace(ctxtStartChq.Text))
            {
                MessageHelper.Show("Start Cheque Number cannot be empty.", "Message", ctxtStartChq); return false;
            }
            else
                if (!string.IsNullOrWhiteSpace(ctxtStartChq.Text))
                {
                    if (!(Convert.ToInt64(ctxtStartChq.Text) > 0))
                    {
                        MessageHelper.Show("Start Cheque Number has to be greater than Zero.", "Message", ctxtStartChq); return false;
                    }
                }

            if (string.IsNullOrWhiteSpace(ctxtEndChq.Text))
            {
                MessageHelper.Show("End Cheque Number cannot be empty.", "Message", ctxtEndChq); return false;
            }
            else
                if (!string.IsNullOrWhiteSpace(ctxtEndChq.Text))
                {
                    if (!(Convert.ToInt64(ctxtEndChq.Text) > 0))
                    {
                        MessageHelper.Show("End Cheque Number has to be greater than Zero.", "Message", ctxtEndChq); return false;
                    }
                }


            if (!string.IsNullOrWhiteSpace(ctxtEndChq.Text))
            {
                if (Convert.ToInt64(ctxtEndChq.Text) < Convert.ToInt64(ctxtStartChq.Text))
                {
                    MessageHelper.Show("End Cheque Number has to be greater than Start Cheque Number.", "Message", ctxtEndChq); return false;
                }
            }
            return true;
        }

        public void FillRecords(string cCalledFor)
        {
            try
            {
                // Passes true as the service's just-one-record flag; the completion handler uses
                // e.count, not the list length, as the pager total.
                bool bGetJustOneRec = true;

                prgrBar.Visibility = System.Windows.Visibility.Visible;

                mclient = ServiceFactory.CreateMasterClient();
                mclient.GetbllChqBookLoadCompleted += new EventHandler<GetbllChqBookLoadCompletedEventArgs>(mclient_GetbllChqBookLoadCompleted);
                // The reply goes to mclient_GetbllChqBookLoadCompleted, which also applies the
                // user's role to the toolbar buttons.
                mclient.GetbllChqBookLoadAsync(null, bGetJustOneRec, null);
            }
            catch (Exception r)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(r.Message, r.StackTrace, MethodBase.GetCurrentMethod().Name);

            }

        }

        public void ClearsText()
        {

            // Binding a new empty record clears every bound field.
            LayoutRoot.DataContext = new GetChequeBookMaster();
        }

        public void FillWholeRecords(string cCalledFor)
        {
            try
            {
                prgrBar.Visibility = System.Windows.Visibility.Visible;
                mclient = ServiceFactory.CreateMasterClient();
                mclient.getWholeChequeBookCompleted += new EventHandler<getWholeChequeBookCompletedEventArgs>(mclient_getWholeChequeBookCompleted);
                // The call-type text goes to the service; the completion handler chooses between
                // browse and Excel from CurrCRUDState, not from this argument.
                mclient.getWholeChequeBookAsync(cCalledFor, null);
            }
            catch (Exception r)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(r.Message, r.StackTrace, MethodBase.GetCurrentMethod().Name);

            }

        }
        public void FetchRecords(int? RecordNumber)
        {
            try
            {
                prgrBar.Visibility = System.Windows.Visibility.Visible;
                // Picks the row whose NROWNUMBER equals the requested number (page 3 gives the row
                // with NROWNUMBER 3), fills its bank name from the bank list by BankCode, binds
                // it, and syncs ln_RecNo and the pager. When either list is empty, the form is
                // left as it is.
                if (_listCHQ.Count > 0)
                {
                    if (listBankNames.Count > 0)
                    {
                        _listtemp = new List<GetChequeBookMaster>();
                        _listtemp = _listCHQ.Where(q => q.NROWNUMBER.Equals(RecordNumber)).ToList();
                        _listBankName = new List<GetChequeBookMaster>();
                        _listBankName = listBankNames.Where(p => p.BankCode.Equals(_listtemp[0].BankCode)).ToList();
                        _listtemp[0].BankName = _listBankName[0].BankName;

                        LayoutRoot.DataContext = _listtemp[0];
                        ln_RecNo = RecordNumber;
                        myPager._CurrRec = ln_RecNo.Value;


                    }
                }
                prgrBar.Visibility = System.Windows.Visibility.Collapsed;
            }
            catch (Exception r)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(r.Message, r.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        void objService_getChequeDosFileCompleted(object sender, ReportDataProxy.getChequeDosFileCompletedEventArgs e1)
        {
            // Closes the print dialog and clears its busy indicator before handling the result, so
            // both happen even when the service reports an error.
            ChqBookMasterPrint.Close();
            biPrintPropertiesView.IsBusy = false;
            objService.getChequeDosFileCompleted -= new EventHandler<ReportDataProxy.getChequeDosFileCompletedEventArgs>(objService_getChequeDosFileCompleted);

            // UserState is the output choice that getCheque passed as vUserState, that is, the
            // text of the selected output item.
            if (e1.UserState.Equals("Window Preview"))
            {
                if (!DeCompressor.ErrorHandle(e1.Error)) return;
                // Window Preview unzips the XML data and builds the report with the company's
                // phone, financial year, and run date and time. The XML name given to the report
                // is the zip name without ".zip".
                DeCompressor.UnZipFile(e1.Result, ".xml", false);
                FenraTo.Web.Reports.ChequeBookReport objRep = new Web.Reports.ChequeBookReport();
                objRep.Parameters["pTelnoFen"].Value = CurrentCompany.Telnofen;
                objRep.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                objRep.Parameters["RunDate"].Value = Convert.ToString(CurrentCompany.CRUNDATE);
                objRep.Parameters["RunTime"].Value = Convert.ToString(CurrentCompany.CRUNTIME);
                objRep.Parameters["IMXMLFile"].Value = e1.Result.ZipName.Replace(".zip", "");
                new ReportModel(objRep, this, null, true);
            }
            else if (e1.UserState.Equals("Dos Preview") | e1.UserState.Equals("File") | e1.UserState.Equals("Printer"))
            {
                if (DeCompressor.ErrorHandle(e1.Error))
                {
                    // Output mode passed to PrintData: File gives 2, Printer gives 1, and anything
                    // else reaching here (Dos Preview) gives 4.
                    int lnPreview = e1.UserState.Equals("File") ? 2 : e1.UserState.Equals("Printer") ? 1 : 4;
                    PrintFactory.PrintData(e1.Result.ZipName, e1.Result.ZipStream, lnPreview, null, true);
                }
            }
        }

        #endregion Methods


        #region Events

        /// <summary>
        /// Handles the lookup fired by Enter or Tab in the bank code box. It copies the first bank
        /// whose code equals the typed code into the name box. It warns only when the service
        /// returns no banks at all; if banks come back but none matches, the name box is left
        /// unchanged.
        /// </summary>
        private void mclient_getBankNameCompleted1(object sender, getBankNameCompletedEventArgs e1)
        {
            mclient.getBankNameCompleted -= new EventHandler<getBankNameCompletedEventArgs>(mclient_getBankNameCompleted);
            listBankName = null;
            if (DeCompressor.ErrorHandle(e1.Error) && DeCompressor.Execute<List<GetChequeBookMaster>>(e1.Result, out listBankName))
            {
                if (listBankName.Count > 0)
                {
                    _bankname = listBankName.Where(p => p.BankCode.Equals(ctxtBankCode.Text)).Select(p => p.BankName).ToList();
                    if (_bankname.Count > 0) ctxtBankName.Text = _bankname[0];
                }
                else
                    MessageHelper.Show("Bank Code does not exist in Bank Master.", "Message", ctxtBankCode);
            }
        }


        #endregion Events

        /// <summary>
        /// Handles the full-table fetch. An empty result clears the form binding (first clearing
        /// the text for a delete) and reports no data. Otherwise the rows are exported to Excel or
        /// shown in a browse tab, depending on CurrCRUDState.
        /// </summary>
        private void mclient_getWholeChequeBookCompleted(object sender, getWholeChequeBookCompletedEventArgs e)
        {
            prgrBar.Visibility = System.Windows.Visibility.Collapsed;
            mclient.getWholeChequeBookCompleted -= new EventHandler<getWholeChequeBookCompletedEventArgs>(mclient_getWholeChequeBookCompleted);
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<GetChequeBookMaster>>(e.Result, out _listCHQ))
            {
                if (_listCHQ.Count == 0)
                {
                    if (Convert.ToString(CurrCRUDState) == "Deleted")
                        ClearsText();
                    LayoutRoot.DataContext = null;
                    MessageHelper.Show("No Data Found");
                }
                else
                {
                    if (_listCHQ.Count > 0)
                    {
                        if (Convert.ToString(CurrCRUDState).Equals("Excel"))
                        {
                            browsebox.GridControl.ItemsSource = _listCHQ;
                            browsebox.GridView.ShowFilterPanelMode = ShowFilterPanelMode.Never;
                            sRepHdr = "Cheque Book Master Details for Financial Year : " + CurrentCompany.FinancialYear;
                            // ExportDataGrid returns a message string, which is shown only when it
                            // is not blank.
                            lcStr = TalteTra.ExportToExcel.ExportDataGrid(browsebox.GridControl, "ChequeBookMaster", "ChequeBookMaster", sRepHdr, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);
                            if (!string.IsNullOrWhiteSpace(lcStr))
                                MessageHelper.Show(lcStr, "Export Done", "");
                        }
                        else
                        {
                            browsebox.GridControl.ItemsSource = _listCHQ;
                            browsebox.GridView.ShowFilterPanelMode = ShowFilterPanelMode.Never;
                            // Adds the grid as a new tab titled with the form's title hint plus "
                            // - Browse Window".
                            this.AddTabItem(browsebox.GridControl, (TitleHint + " - Browse Window"));
                        }

                    }
                }
            }
        }

        /// <summary>
        /// Handles the single-record load. It applies the user's role to the toolbar buttons, then
        /// binds the first returned row and sizes the pager from e.count. This happens only when
        /// that row's bank code is found in the bank list; an unknown code shows a message and
        /// leaves the form as it was.
        /// </summary>
        private void mclient_GetbllChqBookLoadCompleted(object sender, GetbllChqBookLoadCompletedEventArgs e)
        {
            if (DeCompressor.ErrorHandle(e.Error))
                Helper.RoleButton(crud, e.RoleButton);


            prgrBar.Visibility = System.Windows.Visibility.Collapsed;
            mclient.GetbllChqBookLoadCompleted -= new EventHandler<GetbllChqBookLoadCompletedEventArgs>(mclient_GetbllChqBookLoadCompleted);
            _listCHQ = new List<GetChequeBookMaster>();

            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<GetChequeBookMaster>>(e.Result, out _listCHQ))
            {
                if (_listCHQ.Count == 0)
                {
                    if (Convert.ToString(CurrCRUDState) == "Deleted")
                        ClearsText();
                    LayoutRoot.DataContext = null;
                }
                else
                {
                    if (_listCHQ.Count > 0)
                    {
                        if (listBankNames.Count > 0)
                        {
                            _listBankName = new List<GetChequeBookMaster>();
                            _listBankName = listBankNames.Where(p => p.BankCode.Equals(_listCHQ[0].BankCode)).ToList();
                            if (_listBankName.Count > 0)
                            {
                                // The pager is sized with the server's total count, not with the
                                // number of rows just received.
                                LastRecordNumber = e.count;
                                myPager.InitializePager(LastRecordNumber);
                                _listCHQ[0].BankName = _listBankName[0].BankName;

                                LayoutRoot.DataContext = _listCHQ[0];
                                this.Dispatcher.BeginInvoke(new Action(() => ctxtBankCode.Focus()));
                                EnableDisable(true);
                            }
                            else
                                MessageHelper.Show("Code does not Exist.");
                        }

                    }
                }

            }
        }




        /// <summary>
        /// Completion of the startup bank request; the list is stored before FillRecords so the
        /// first record can get its bank name.
        /// </summary>
        private void mclient_getBankNameCompleted(object sender, getBankNameCompletedEventArgs e1)
        {
            mclient.getBankNameCompleted -= new EventHandler<getBankNameCompletedEventArgs>(mclient_getBankNameCompleted);
            _listtemp = new List<GetChequeBookMaster>();
            if (DeCompressor.ErrorHandle(e1.Error) && DeCompressor.Execute<List<GetChequeBookMaster>>(e1.Result, out _listtemp))
            {
                listBankNames = _listtemp;
                FillRecords("Normal");
            }
        }

        /// <summary>
        /// Completion of insert, update and delete. A null result counts as success: an insert
        /// cancels the toolbar transaction and clears the form, an update locks the fields and
        /// re-enables the pager, and a delete reloads from record 1. A non-null result only
        /// refocuses the bank code. A service error also cancels the transaction.
        /// </summary>
        private void mClient_GetChqBookDetailsCompleted(object sender, GetChqBookDetailsCompletedEventArgs e)
        {
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Result == null)
                {
                    MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully", "Record", ctxtBankCode);
                    if (CurrCRUDState.ToString() == "Inserted")
                    {
                        crud.CancelTransaction();
                        ClearsText();
                    }
                    else
                        if (CurrCRUDState.ToString() == "Updated")
                        {
                            ReadOnly(true);
                            EnableDisable(false);
                            myPager.IsEnabled = true;
                        }
                        else
                            if (CurrCRUDState.ToString() == "Deleted")
                            {
                                FillRecords("Normal");
                                ln_RecNo = 1;
                                myPager._CurrRec = 1;
                                myPager.IsEnabled = true;
                            }
                }
                else
                {

                    this.Dispatcher.BeginInvoke(new Action(() => ctxtBankCode.Focus()));
                }
            }
            else
            {
                this.Dispatcher.BeginInvoke(new Action(() => ctxtBankCode.Focus()));
                crud.CancelTransaction();
            }
        }


        /// <summary>
        /// One handler serves both the bank code box and the book number box, told apart by the
        /// sender's name. In the book number box, pressing Shift and then Tab (or Tab and then
        /// Shift) sets key1 and key2, and the second press sends focus back to the bank code.
        /// </summary>
        private void ctxtBankCode_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            Control cntrl = (Control)sender;

            if (cntrl.Name == "ctxtBookNum")
            {
                if (e.Key == Key.LeftShift || e.Key == Key.RightShift)
                {
                    key1 = 1;

                    if (key1 == 1 && key2 == 1)
                    {
                        key1 = key2 = 0;
                        this.Dispatcher.BeginInvoke(new Action(() => ctxtBankCode.Focus()));
                    }
                }
                else if (e.Key == Key.Tab)
                {
                    key2 = 1;

                    if (key1 == 1 && key2 == 1)
                    {
                        key1 = key2 = 0;
                        this.Dispatcher.BeginInvoke(new Action(() => ctxtBankCode.Focus()));
                    }
                }
            }
            else
            {
                if (ctxtBankCode.Text != null)
                {
                    // In the bank code box, Enter or Tab starts the bank-name lookup, Tab also
                    // moves focus to the book number, and F2 opens the bank search.
                    if (e.Key == Key.Return || e.Key == Key.Tab)
                    {
                        mclient = ServiceFactory.CreateMasterClient();
                        mclient.getBankNameCompleted += new EventHandler<getBankNameCompletedEventArgs>(mclient_getBankNameCompleted1);
                        mclient.getBankNameAsync(null);
                    }
                }

                if (e.Key == Key.Tab)
                {
                    this.Dispatcher.BeginInvoke(new Action(() => ctxtBookNum.Focus()));
                }

                if (e.Key == Key.F2)
                    btnBasic_SearchClick(null, null);

            }

        }

        /// <summary>
        /// ShowDialog blocks until the print dialog closes, so the output settings below take
        /// effect after that point.
        /// </summary>
        private void btnBasic_PrintClick(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                ChqBookMasterPrint = new BaseDXWindow();
                ChqBookMasterPrint._CurrActionControl = navcrud;
                ChqBookMasterPrint.Content = this.biPrintPropertiesView;
                ChqBookMasterPrint.Title = base.Title + " Printing";
                ChqBookMasterPrint.ShowDialog();
                cboSlctOtput.IsEnableFileName = true;
                cboSlctOtput.ComboSelectedIndex = 1;
                cboSlctOtput.ReadOnlyTextFile = true;
                cboSlctOtput.TextFileName = "CHEQUEBOOK";

            }
            else
                MessageHelper.Show("No Records found for Print.");
        }

        /// <summary>
        /// Removes the "Screen" entry from the output list each time the print window loads.
        /// </summary>
        private void wndPrintOption_Loaded(object sender, RoutedEventArgs e)
        {
            if (((System.Collections.IList)cboSlctOtput.cboSelectOutput.ItemsSource).Count > 0)
            {
                List<tblld> lstSelectOutput = new System.Collections.Generic.List<tblld>();
                lstSelectOutput = (List<tblld>)cboSlctOtput.cboSelectOutput.ItemsSource;
                lstSelectOutput = lstSelectOutput.Where(obj => obj.Str1 != "Screen").ToList<tblld>();
                cboSlctOtput.cboSelectOutput.ItemsSource = lstSelectOutput;
            }
        }

        private void BasicButtons_OkClick(object sender, BasicButtonArgs e)
        {
            biPrintPropertiesView.IsBusy = true;
            // A blank file name is replaced by a single space so it passes getCheque's empty
            // check. The selected output text is passed both as the action and as the user state
            // that comes back in the completion handler.
            getCheque(string.IsNullOrWhiteSpace(cboSlctOtput.TextFileName.ToString()) ? " " : cboSlctOtput.TextFileName.ToString(),
                Convert.ToInt32(spnNosCopy.SelectedValue), CurrentCompany.Telnofen.ToString(), cboSlctOtput.SelectedItem.ToString(), cboSlctOtput.SelectedItem.ToString());
        }

        /// <summary>
        /// The first argument combines the file name with "~" and the company run date and time
        /// joined by "|", e.g. "CHEQUEBOOK~&lt;run date&gt;|&lt;run time&gt;". An empty file name
        /// stops the request and clears the busy indicator.
        /// </summary>
        public void getCheque(string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, string vUserState)
        {
            if (string.IsNullOrEmpty(cOutputFileName))
            {
                MessageHelper.Show("File Name cannot be left empty.");
                biPrintPropertiesView.IsBusy = false;
                return;
            }
            else
            {
                try
                {
                    var str = Convert.ToString(CurrentCompany.CRUNDATE) + "|" + Convert.ToString(CurrentCompany.CRUNTIME);
                    objService = ServiceFactory.CreateMyReportsClient();
                    objService.getChequeDosFileCompleted += new EventHandler<ReportDataProxy.getChequeDosFileCompletedEventArgs>(objService_getChequeDosFileCompleted);
                    objService.getChequeDosFileAsync(cOutputFileName + "~" + str, tnNoOfCopies, tcCompnayName, tcAction, vUserState);
                }
                catch (Exception ex)
                {
                    LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                }
            }
        }

        private void wndPrintOption_GotFocus(object sender, RoutedEventArgs e)
        {
            // Printer allows setting the copy count but not the file name. The two previews fix
            // copies at 1 and lock the file name. File unlocks both the file name and the copy
            // count.
            if (cboSlctOtput.SelectedItem.Equals("Printer"))
            {
                cboSlctOtput.IsEnableFileName = spnNosCopy.ReadOnlySpinNOCopies = false;
                cboSlctOtput.ReadOnlyTextFile = true;
            }
            else if (cboSlctOtput.SelectedItem.Equals("Dos Preview") | cboSlctOtput.SelectedItem.Equals("Window Preview"))
            {
                spnNosCopy.ReadOnlySpinNOCopies = true;
                cboSlctOtput.ReadOnlyTextFile = true;
                cboSlctOtput.IsEnableFileName = false;
                spnNosCopy.spnNoCpy.Text = "1";
            }
            else if (cboSlctOtput.SelectedItem.Equals("File"))
            {
                cboSlctOtput.IsEnableFileName = true;
                cboSlctOtput.ReadOnlyTextFile = false;
                spnNosCopy.ReadOnlySpinNOCopies = false;
            }
        }

        private void wndPrintOption_Opened(object sender, EventArgs e)
        {
            // Focus moves to the output combo after a delay, once the opened window can take it.
            DevExpress.Data.DelayedExecutionExtension.DelayedExecute(this, new Action(() => cboSlctOtput.Focus()));
        }
        #region IBaseControl Members

        public string GetTitle()
        {
            return "Cheque Book Master";
        }
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                // Returns null, so this form names no default control to focus.
                return null;
            }
        }

        #endregion





        #region IDisposable Members

        /// <summary>
        /// Aborts any pending service calls and detaches every handler this form attached, so late
        /// replies or events cannot reach it. Then it drops references to lists, strings and
        /// controls and disposes the two print-option controls it owns.
        /// </summary>
        public void Dispose()
        {
            if (mclient != null)
            {
                mclient.Abort();
                mclient.getBankNameCompleted -= new EventHandler<getBankNameCompletedEventArgs>(mclient_getBankNameCompleted);
                mclient.getBankNameCompleted -= new EventHandler<getBankNameCompletedEventArgs>(mclient_getBankNameCompleted1);
                mclient.GetbllChqBookLoadCompleted -= new EventHandler<GetbllChqBookLoadCompletedEventArgs>(mclient_GetbllChqBookLoadCompleted);
                mclient.GetChqBookDetailsCompleted -= new EventHandler<GetChqBookDetailsCompletedEventArgs>(mClient_GetChqBookDetailsCompleted);
                mclient.getWholeChequeBookCompleted -= new EventHandler<getWholeChequeBookCompletedEventArgs>(mclient_getWholeChequeBookCompleted);
            }
            mclient = null;
            if (objService != null)
            {
                objService.Abort();
                objService.getChequeDosFileCompleted -= new EventHandler<ReportDataProxy.getChequeDosFileCompletedEventArgs>(objService_getChequeDosFileCompleted);
            }
            objService = null;
            ctxtBankCode.KeyDown -= new KeyEventHandler(ctxtBankCode_KeyDown);
            if(frmSearch !=null ){
            frmSearch.Closed -= new EventHandler(frmSearch_Closed);
            frmSearch.RadioButtonChecked -= frmSearch_RadioButtonChecked;
            frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            }
            myPager.PagerIndexChanged -= new FenraTo.CustomControl.MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            wndPrintOption.GotFocus -= new RoutedEventHandler(wndPrintOption_GotFocus);
            wndPrintOption.Loaded -= new RoutedEventHandler(wndPrintOption_Loaded);
            wndPrintOption.Opened -= new EventHandler(wndPrintOption_Opened);
            ctxtEndChq.PreviewLostKeyboardFocus -= new System.Windows.Input.KeyboardFocusChangedEventHandler(ctxtEndChq_PreviewLostKeyboardFocus);

            if (browsebox != null)
            {
                browsebox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(browsebox_GridDoubleClickHandler);
            }
            browsebox = null;
            _listCHQ = null; listBankNames = null; lstShortcutInfo = null; _listtemp = null; _listBankName = null; 
            listBankName = null; _bankname = null;
            ln_RecNo = null; LastRecordNumber = 0; CurrCRUDState = null; FieldHeader = null; FieldName = null; ColumnVisible = null;
            ColumnWidth = null; DataType = null; ColumnSummary = null; str = null; sRepHdr = null; lcStr = null;  
            frmSearch=null;
            this.LayoutRoot = null;
            this.DataContext = null;
            this.Content = null;
            crud = null;
            myPager = null;
            ctxtBankCode = null;
            btnClientCode = null;
            prgrBar = null;
            ctxtBankName = null;
            ctxtBookNum = null;
            ctxtStartChq = null;
            ctxtEndChq = null;
            wndPrintOption = null;
            biPrintPropertiesView = null;
            lytRepSlctn = null;
            if (cboSlctOtput != null)
                cboSlctOtput.Dispose();
            cboSlctOtput = null;
            lytNosCopy = null;
            if (spnNosCopy != null)
                spnNosCopy.Dispose();
            spnNosCopy = null;
            navcrud = null;
        }

        #endregion






    }

}
