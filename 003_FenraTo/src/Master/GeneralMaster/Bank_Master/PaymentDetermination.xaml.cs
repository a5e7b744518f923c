/*
 * Maintains pairs of a branch or head-office code, picked from a combo box, and a bank code
 * through an asynchronous master service. The toolbar's crud functions set CurrCRUDState and then
 * call the button handlers. Save and delete send both codes with that state to
 * SetPaymentDetermination, and the completion handler resets the form. FillRecords fetches all
 * records into _listfinal, which the pager walks by NROWNUMBER; a UserState tag of "Normal",
 * "Browse" or "Excel" decides whether the result is shown, listed in a browse tab or exported. A
 * separately loaded _listSearch drives the alphabetic search window and bank-code validation.
 * Printing sends the chosen output type as both action and UserState, and the DOS-file completion
 * handler uses it to pick a report preview or PrintFactory.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using DevExpress.Xpf.Grid;
using AppControls;
using TalteTra;
using FenraTo.MasterProxy;
using Model;
using DevExpress.Data;


namespace FenraTo.Master.GeneralMaster.Bank_Master
{
    /// <summary>
    /// Interaction logic for PaymentDetermination.xaml
    /// </summary>
    public partial class PaymentDetermination : BaseControl, IBaseControl
    {
        /// <summary>
        /// Holds the most recent service client only: every call site creates a new one and
        /// overwrites this field, and each completion handler unsubscribes itself from whatever
        /// client the field refers to at that moment.
        /// </summary>
        MasterServiceClient mclient = null;
        /// <summary>
        /// Grid host for browse and Excel output; browse creates it only when it is null, while
        /// Excel export always replaces it with a new instance.
        /// </summary>
        SearchBox browsebox = null;
        /// <summary>
        /// Created once in LoadData and reused for every search, with SearchDone and Closed
        /// attached there.
        /// </summary>
        LDSearchWindow frmSearch = null;
        /// <summary>
        /// Modal window built on each print request around the print properties view; the Window
        /// Preview completion hides it.
        /// </summary>
        public BaseDXWindow PmtDeterminePrint = null;
        SearchBox generateCol = new SearchBox();
        /// <summary>
        /// ln_RecNo is the pager position and matches a record's NROWNUMBER, starting at 1;
        /// CurrCRUDState is empty until a crud function sets it to "Inserted", "Updated" or
        /// "Deleted".
        /// </summary>
        int? ln_RecNo = 1; int searchcount = 0; int LastRecordNumber = 0; private string CurrCRUDState = null;
        /// <summary>
        /// Column settings for the search grid, each a pipe-separated list with one entry per
        /// column in the same order.
        /// </summary>
        string str = string.Empty; string FieldHeader = string.Empty; string FieldName = string.Empty; string ColumnVisible = string.Empty;
        string ColumnWidth = string.Empty; string DataType = string.Empty; string ColumnSummary = string.Empty; string sRepHdr = string.Empty; 
        string lcStr = string.Empty; string lcSql = string.Empty;
        /// <summary>
        /// _listSearch is the full list from getPaymentSearch and feeds both the search window and
        /// Validations; _listtemp is scratch space for those lookups.
        /// </summary>
        List<getPaymentDetermination> _listSearch = null; List<getPaymentDetermination> _listtemp = null;
        /// <summary>
        /// _listfinal holds the records from the latest GetPaymentDetermination call and is what
        /// the pager, browse grid and Excel export read; _list holds the filtered search rows.
        /// </summary>
        List<getPaymentDetermination> _listfinal = null; List<getPaymentDeterminationSearch> _list = null;
        List<tblld> _MainList = new List<tblld>();
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        List<getPaymentDetermination> _lstPayment = new List<getPaymentDetermination>();
        /// <summary>
        /// Decompressed service containers, where index 0 carries the records and index 1 the
        /// branch list.
        /// </summary>
        List<ListContainer> _listPay = new List<ListContainer>();
        /// <summary>
        /// Branch list bound to the branch combo, sorted by BRANCHCODE.
        /// </summary>
        List<GetBranchMaster> _listttched = null;

        /// <summary>
        /// InitializeComponent must run first because LoadData and ShortCutBind use the named
        /// controls; LoadData also starts the two initial service fetches.
        /// </summary>
        public PaymentDetermination()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            LoadData();
            ShortCutBind();
        }

        /// <summary>
        /// Only while adding a record: Space opens the branch drop-down and Return closes it. In
        /// any other state these keys are left alone.
        /// </summary>
        private void ccboBranchHOCode_KeyDown(object sender, KeyEventArgs e)
        {
            if (Convert.ToString(CurrCRUDState) == "Inserted")
            {
                if (e.Key == Key.Space) ccboBranchHOCode.ShowPopup();
                else if (e.Key == Key.Return) ccboBranchHOCode.ClosePopup();
            }
        }
        /// <summary>
        /// Forces the drop-down shut again whenever it opens on a read-only combo, so viewing and
        /// editing cannot change the branch.
        /// </summary>
        private void ccboBranchHOCode_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (ccboBranchHOCode.IsReadOnly) ccboBranchHOCode.IsPopupOpen = false;
            else ccboBranchHOCode.IsPopupOpen = true;
        }
        /// <summary>
        /// Focus is delayed so the output selector takes it after the print window has finished
        /// opening.
        /// </summary>
        private void wndPrintOption_Opened(object sender, EventArgs e)
        {
            this.DelayedExecute(() =>
            {
                cboSlctOtput.Focus();
            });
        }
        /// <summary>
        /// Queues focus back to the branch combo through the dispatcher, so it runs after the
        /// current focus change completes; leaving the bank code field therefore returns to the
        /// branch combo.
        /// </summary>
        private void ctxtBankode_PreviewLostKeyboardFocus(object sender, KeyboardFocusChangedEventArgs e)
        {
            ccboBranchHOCode.Dispatcher.BeginInvoke(() =>
            {
                ccboBranchHOCode.Focus();
            });
        }
        /// <summary>
        /// Called by crud.AddFunc after CurrCRUDState is set to "Inserted". It binds a fresh empty
        /// record and preselects the first branch.
        /// </summary>
        private void btnBasic_AddClick(object sender, BasicButtonArgs e)
        {
            EnableDisable(true);
            ReadOnly(false);
            LayoutRoot.DataContext = new getPaymentDetermination();
            ccboBranchHOCode.SelectedIndex = 0;
            ccboBranchHOCode.Dispatcher.BeginInvoke(() =>
            {
                ccboBranchHOCode.Focus();
            });
            // Disabling Next Previous Button
            crud.SetEnable(ButtonType.Search, true);
            myPager.IsEnabled = false;
        }
        /// <summary>
        /// Runs for both insert and update. The branch text, bank text and CurrCRUDState go to
        /// SetPaymentDeterminationAsync, and the outcome is handled in
        /// mClient_SetPaymentDeterminationCompleted.
        /// </summary>
        private void btnBasic_SaveClick(object sender, BasicButtonArgs e)
        {
            try
            {
                str = string.Empty;
                // Maps the state to a verb; any other state leaves str empty.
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
                    // Get the Client References
                    mclient = ServiceFactory.CreateMasterClient();
                    // Subscribe before the async call so the completion is not missed; the handler
                    // removes this subscription when it runs.
                    mclient.SetPaymentDeterminationCompleted += new EventHandler<SetPaymentDeterminationCompletedEventArgs>(mClient_SetPaymentDeterminationCompleted);
                    mclient.SetPaymentDeterminationAsync(ccboBranchHOCode.Text, ctxtBankode.Text, Convert.ToString(CurrCRUDState));
                }
                else
                {
                    // On failed validation the transaction is cancelled and the form state is put
                    // back to match the current operation: Inserted gives New, Updated gives Edit,
                    // and anything else gives Delete. This keeps the user in the same mode to
                    // correct the input.
                    crud.CancelTransaction();
                    if (CurrCRUDState == "Inserted") crud.CurrFormState = FormStates.New;
                    else if (CurrCRUDState == "Updated") crud.CurrFormState = FormStates.Edit;
                    else crud.CurrFormState = FormStates.Delete;
                }
            }
            catch (Exception ex)
            {
                // Exceptions are written to the error log and not rethrown, so the form stays
                // open.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Needs a record in the DataContext. The branch combo is made read-only and disabled, so
        /// only the bank code can change and the branch code sent on save is the one displayed.
        /// </summary>
        private void btnBasic_EditClick(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                ctxtBankode.Dispatcher.BeginInvoke(() =>
                {
                    ctxtBankode.Focus();
                });
                EnableDisable(true);
                ReadOnly(false);
                ccboBranchHOCode.IsReadOnly = true;
                ccboBranchHOCode.IsEnabled = false;

                //Disableing Next Previous Button
                crud.SetEnable(ButtonType.Search, true);
                myPager.IsEnabled = false;
            }
            else MessageHelper.Show("No record to Edit.");
        }
        /// <summary>
        /// Called by crud.DeleteFunc with CurrCRUDState "Deleted". It sends the displayed codes
        /// through the same service call as save, without running Validations.
        /// </summary>
        private void btnBasic_DeleteClick(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                myPager.IsEnabled = false;
                mclient = ServiceFactory.CreateMasterClient();
                mclient.SetPaymentDeterminationCompleted += new EventHandler<SetPaymentDeterminationCompletedEventArgs>(mClient_SetPaymentDeterminationCompleted);
                mclient.SetPaymentDeterminationAsync(ccboBranchHOCode.Text, ctxtBankode.Text, Convert.ToString(CurrCRUDState));
            }
            else MessageHelper.Show("Tables does not contain any record for Deletion.");
        }
        private void btnBasic_ExcelClick(object sender, BasicButtonArgs e)
        {
            GenerateExcelFile();
        }
        /// <summary>
        /// The pager's new index is used directly as the NROWNUMBER to display.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue;
            FetchRecords(ln_RecNo);
        }
        /// <summary>
        /// Only works when a record is shown. It clears the old grid filter, rebuilds the columns
        /// and attaches the letter-button handler before showing the window modally; the choice
        /// comes back through frmSearch_SearchDone.
        /// </summary>
        private void btnBasic_SearchClick(object sender, BasicButtonArgs e)
        {
            try
            {
                if (LayoutRoot.DataContext != null)
                {

                    frmSearch.GridControl.FilterString = string.Empty;
                    // Set the seacrh window headers
                    // Clear the old columns created
                    frmSearch.Title = "Account Search";
                    frmSearch.Columns.Clear();
                    CreateSearchWindow();     // Create the columns
                    frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
                    frmSearch.ShowDialog();
                }
                else
                {
                    MessageHelper.Show("No record found.");
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// When the search finishes, the selected row's codes are copied into the editors only;
        /// LayoutRoot.DataContext is left unchanged. A row with both codes empty counts as no
        /// selection.
        /// </summary>
        private void frmSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    getPaymentDeterminationSearch row = frmSearch.GridControl.SelectedItem as getPaymentDeterminationSearch;
                    if (row.BranchCode == "" && row.BankCode == "")
                    {
                        MessageHelper.Show("No record has been selected.");
                    }
                    else
                    {
                        DisplayText(row);
                    }
                    // The window is hidden and the letter-button subscription dropped once a row
                    // object was obtained.
                    if (row != null)
                    {
                        frmSearch.Hide();
                        frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// The clicked button's content is the filter text: a letter, "0-9" or "All". The handler
        /// adds itself again before calling SearchClick, and SearchClick removes one subscription
        /// when it ends, so the count is unchanged by each click.
        /// </summary>
        void frmSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                searchcount = 1;
                frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
                string searchFilter = ((ContentControl)sender).Content.ToString();
                SearchClick(searchFilter);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Rebuilds the search rows from _listSearch each time, so results always come from the
        /// last getPaymentSearch result. An empty filter only hides the loading panel.
        /// </summary>
        private void SearchClick(string searchFilter)    // Search the filter
        {
            if (searchFilter != string.Empty)
            {
                try
                {
                    // Create the Column for the Search
                    frmSearch.ItemsSource = string.Empty;
                    CreateSearchWindow();
                    frmSearch.GridControl.ShowLoadingPanel = true;

                    _list = new List<getPaymentDeterminationSearch>();
                    if (searchFilter != "")
                    {
                        // Copies only the branch code, bank name and bank code of each entry into
                        // a search row.
                        _listSearch.ForEach(item => _list.Add(new getPaymentDeterminationSearch { BranchCode = item.BranchCode, BankName = item.BankName, BankCode = item.BankCode }));
                        if (searchFilter == "0-9")
                        {
                            // "0-9" keeps names whose first character code lies outside 65 to 90,
                            // the uppercase A to Z range. For example "1st Bank" and "axis" are
                            // kept, and "Bank X" is dropped. An empty BankName would make
                            // Substring throw, and the exception is logged.
                            _list = _list.Select(p => new { p, i = p.BankName.Substring(0, 1).ToCharArray().First() })
                            .Where(a => (a.i < 65 || a.i > 90))
                            .OrderBy(a => a.p.BankName)
                            .Select(a => a.p).ToList();
                        }
                        else if (searchFilter != "All")
                        {
                            // A letter filter uses StartsWith, which is case-sensitive. For
                            // example "B" keeps "Bank X" but not "bank y".
                            _list = _list.Where(p => p.BankName.StartsWith(searchFilter)).ToList();
                        }
                        // Results are always shown ordered by bank name. When nothing matches, the
                        // grid is left empty and a message is shown.
                        frmSearch.ItemsSource = _list.OrderBy(p => p.BankName);
                        if (_list.Count == 0)
                        {
                            searchFilter = "";
                            MessageHelper.Show("No Data Found");
                        }
                    }
                    frmSearch.GridControl.ShowLoadingPanel = false;
                    // Index 2 is Branch Code, the third column in CreateSearchWindow's order. This
                    // line needs all three columns to exist.
                    frmSearch.GridControl.Columns[2].Width = 200;
                    frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                }
                catch (Exception ex)
                {
                    LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                }
            }
            else
                frmSearch.GridControl.ShowLoadingPanel = false;
        }
        /// <summary>
        /// Describes the three search columns through parallel pipe-separated strings, where
        /// position n of each string belongs to column n. A new generator is created for each call
        /// and clears the old columns first.
        /// </summary>
        private void CreateSearchWindow()
        {
            try
            {
                frmSearch.Columns.Clear();
                frmSearch.Title = "Account Search";
                FieldHeader = "Bank Name|Bank Code|Branch Code";
                FieldName = "BankName|BankCode|BranchCode";
                ColumnVisible = "Y|Y|Y";
                ColumnWidth = "200|100|100";
                DataType = "C|C|C";
                ColumnSummary = "N|N|N";
                generateCol = new SearchBox();
                generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, frmSearch.GridControl, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Removing SearchDone before adding it back leaves one subscription instead of adding
        /// another each time the window closes. The letter-button subscription is dropped until the
        /// next search opens.
        /// </summary>
        void frmSearch_Closed(object sender, EventArgs e)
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
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Opens the browse grid and starts a FillRecords("Browse") fetch. The completion handler
        /// fills the grid with _listfinal and adds it as a tab, so the grid is empty until that
        /// reply arrives.
        /// </summary>
        private void btnBasic_BrowseClick(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                if (browsebox == null) { browsebox = new SearchBox(); }
                browsebox.GridDoubleClickHandler += new SearchBox.GridRowSelected(browsebox_GridDoubleClickHandler);
                CreateBrowseWindow();     // Create the columns
                browsebox.Open(true);
                // Chained assignment sets the loading panel, KeepPosition and group panel all to
                // false.
                browsebox.GridControl.ShowLoadingPanel = browsebox.KeepPosition = browsebox.GridView.ShowGroupPanel = false;
                browsebox.HorizontalAlignment = HorizontalAlignment.Center;
                browsebox.VerticalAlignment = VerticalAlignment.Center;
                FillRecords("Browse");
            }
            else
            {
                MessageHelper.Show("No data found.");
            }

        }
        /// <summary>
        /// Jumps the main form to the double-clicked row. The incoming SelectedRecordNo is replaced
        /// by the row's NROWNUMBER, which becomes the pager position. The form then switches back
        /// to the first tab.
        /// </summary>
        private void browsebox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            try
            {
                if (browsebox.GridControl.ItemsSource != null)
                {
                    // A negative focused handle means no data row is focused, so nothing changes.
                    if (browsebox.GridControl.View.FocusedRowHandle >= 0)
                    {
                        getPaymentDetermination row = (getPaymentDetermination)browsebox.GridControl.GetFocusedRow();
                        SelectedRecordNo = row.NROWNUMBER;
                        myPager._CurrRec = SelectedRecordNo;
                        myPager.TxtTop.Text = Convert.ToString(row.NROWNUMBER);
                        ln_RecNo = myPager._CurrRec;
                        LayoutRoot.DataContext = row;
                        DisplayText(row);
                        TabControl.SelectedIndex = 0;
                    }
                }
                else
                {
                    MessageHelper.Show("Record does not exist.");
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Builds the print dialog, presets the output selector to index 2 and fixes the file name
        /// "BANKMASTER" as read-only. The dialog's OK goes through navcrud.OkFunc to
        /// BasicButtons_OkClick.
        /// </summary>
        private void btnBasic_PrintClick(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                PmtDeterminePrint = new BaseDXWindow();
                PmtDeterminePrint._CurrActionControl = navcrud;
                PmtDeterminePrint.Content = biPrintPropertiesView;
                PmtDeterminePrint.Title = base.Title + " Printing";
                cboSlctOtput.IsEnableFileName = true;
                cboSlctOtput.ComboSelectedIndex = 2;
                cboSlctOtput.ReadOnlyTextFile = true;
                cboSlctOtput.TextFileName = "BANKMASTER";
                PmtDeterminePrint.ShowDialog();
            }
            else
            {
                MessageHelper.Show("No Records found for Print.");
            }
        }
        /// <summary>
        /// Removes the "Screen" entry from the output choices. The cast requires the items source
        /// to be a List&lt;tblld&gt;.
        /// </summary>
        private void wndPrintOption_Loaded(object sender, RoutedEventArgs e)
        {
            if (((System.Collections.ICollection)cboSlctOtput.cboSelectOutput.ItemsSource).Count > 0)
            {
                _MainList = new List<tblld>();
                _MainList = (List<tblld>)cboSlctOtput.cboSelectOutput.ItemsSource;
                _MainList = _MainList.Where(obj => obj.Str1 != "Screen").ToList();
                cboSlctOtput.cboSelectOutput.ItemsSource = _MainList;
            }
        }
        /// <summary>
        /// Sets which inputs can be edited for each output. Printer allows copies but not the file
        /// name. Both previews fix copies at 1. File allows both.
        /// </summary>
        private void wndPrintOption_GotFocus(object sender, RoutedEventArgs e)
        {
            if (cboSlctOtput.SelectedItem.Equals("Printer"))
            {
                cboSlctOtput.IsEnableFileName = spnNosCopy.ReadOnlySpinNOCopies = false;
                cboSlctOtput.ReadOnlyTextFile = true;
            }
            else if (cboSlctOtput.SelectedItem.Equals("Dos Preview") || cboSlctOtput.SelectedItem.Equals("Window Preview"))
            {
                spnNosCopy.ReadOnlySpinNOCopies = cboSlctOtput.ReadOnlyTextFile = true;
                cboSlctOtput.IsEnableFileName = false;
                spnNosCopy.spnNoCpy.Text = "1";
            }
            else if (cboSlctOtput.SelectedItem.Equals("File"))
            {
                cboSlctOtput.IsEnableFileName = true;
                cboSlctOtput.ReadOnlyTextFile = spnNosCopy.ReadOnlySpinNOCopies = false;
            }
        }
        private void spnNosCopy_LostFocus(object sender, RoutedEventArgs e)
        {
            cboSlctOtput.Focus();
        }
        /// <summary>
        /// The selected output text is passed both as the action and as the async user state, which
        /// mclient_getPaymentDosFileCompleted uses to choose how to present the result.
        /// </summary>
        private void BasicButtons_OkClick(object sender, BasicButtonArgs e)
        {
            biPrintPropertiesView.IsBusy = true;
            getBank(cboSlctOtput.TextFileName.ToString(), Convert.ToInt32(spnNosCopy.SelectedValue), CurrentCompany.Telnofen.ToString(), cboSlctOtput.SelectedItem.ToString(), cboSlctOtput.SelectedItem.ToString());
        }
        /// <summary>
        /// An empty file name stops here with a message and clears the busy flag; otherwise the
        /// busy flag stays set until the completion handler runs.
        /// </summary>
        public void getBank(string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, string vUserState)
        {
            try
            {
                if (string.IsNullOrEmpty(cOutputFileName))
                {
                    MessageHelper.Show("File Name cannot be left empty.");
                    biPrintPropertiesView.IsBusy = false;
                }
                else
                {
                    mclient = ServiceFactory.CreateMasterClient();
                    // The file name is sent as name, "~", run date, "|", run time. For example
                    // "BANKMASTER" becomes "BANKMASTER~<run date>|<run time>".
                    string lcDateTime = Convert.ToString(CurrentCompany.CRUNDATE) + "|" + Convert.ToString(CurrentCompany.CRUNTIME);
                    mclient.getPaymentDosFileCompleted += new EventHandler<getPaymentDosFileCompletedEventArgs>(mclient_getPaymentDosFileCompleted);
                    mclient.getPaymentDosFileAsync(cOutputFileName + "~" + lcDateTime, tnNoOfCopies, tcCompnayName, tcAction, vUserState);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Always starts from a new SearchBox. When its ColumnWidth is null, columns are set up and
        /// FillRecords("Excel") is started, and the export then happens in the completion handler
        /// once data arrives. The other branch exports the grid at once.
        /// </summary>
        public void GenerateExcelFile()
        {
            try
            {
                if (LayoutRoot.DataContext != null)
                {
                    browsebox = new SearchBox();
                    if (browsebox.ColumnWidth == null)
                    {
                        CreateBrowseWindow();                             
                        browsebox.Open(true);
                        FillRecords("Excel");
                    }
                    else
                    {                          
                        sRepHdr = "Payment Determination Bank Branch Master Details for Financial Year : " + CurrentCompany.FinancialYear;
                        lcStr = ExportToExcel.ExportDataGrid(browsebox.GridControl, "BankBranch", "BankBranch",sRepHdr,CurrentCompany.Telnofen ,"","", AppResources.XLVersion, 0,null);
                        if (!string.IsNullOrWhiteSpace(lcStr))
                            MessageHelper.Show(lcStr, "Export Done", "");
                            
                    }
                }
                else
                {
                    MessageHelper.Show("No record found for Export to Excel.");
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// One-time setup. frmSearch and its handlers must exist before any search. The crud
        /// lambdas set CurrCRUDState before calling the button handlers, so Save and Delete read
        /// the operation chosen on the toolbar.
        /// </summary>
        private void LoadData()
        {
            _listSearch = new List<getPaymentDetermination>();
            CurrCRUDState = string.Empty;
            _CurrCRUDControl = crud;
            frmSearch = new LDSearchWindow();
            frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            frmSearch.Closed += new EventHandler(frmSearch_Closed);
            this.ReadOnly(true);
            this.EnableDisable(true);
            FillRecords("Normal");
            crud.SetEnable(ButtonType.Search, false);
            // The copies spinner accepts one or two digits with a minimum of 1, so from 1 to 99.
            spnNosCopy.spnNoCpy.Mask = @"\d{1,2}";
            spnNosCopy.spnNoCpy.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
            spnNosCopy.spnNoCpy.AllowRoundOutOfRangeValue = true;
            spnNosCopy.spnNoCpy.MinValue = 1;
            spnNosCopy.spnNoCpy.Text = "1";
            spnNosCopy.spnNoCpy.Increment = 1;
            cboSlctOtput.WidthComboSlctOutput = "120";
            _CurrCRUDControl = crud;
            // Each crud function returns true after running its handler.
            crud.AddFunc = () =>
            {
                CurrCRUDState = "Inserted";
                btnBasic_AddClick(null, null);
                return true;
            };
            crud.EditFunc = () =>
            {
                CurrCRUDState = "Updated";
                btnBasic_EditClick(null, null);
                return true;
            };
            crud.DeleteFunc = () =>
            {
                CurrCRUDState = "Deleted";
                btnBasic_DeleteClick(null, null);
                return true;
            };
            crud.ExcelFunc = () =>
            {
                btnBasic_ExcelClick(null, null);
                return true;
            };
            crud.PrintFunc = () =>
            {
                btnBasic_PrintClick(null, null);
                return true;
            };
            crud.SaveFunc = () =>
            {
                btnBasic_SaveClick(null, null);
                return true;
            };
            crud.SearchFunc = () =>
            {
                btnBasic_SearchClick(null, null);
                return true;
            };
            crud.BrowseFunc = () =>
            {
                btnBasic_BrowseClick(null, null);
                return true;
            };
            crud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            // Cancel returns to read-only viewing, reloads all records and resets the pager to
            // record 1. Search is switched off again.
            crud.CancelFunc = () =>
            {
                EnableDisable(true);
                ReadOnly(true);
                FillRecords("Normal");
                ln_RecNo = 1;
                myPager._CurrRec = 1;
                myPager.IsEnabled = true;
                ccboBranchHOCode.Dispatcher.BeginInvoke(() =>
                   {
                       ccboBranchHOCode.Focus();
                   });
                crud.SetEnable(ButtonType.Search, false);
                return true;
            };

            // The print dialog's OK button starts the DOS-file request.
            navcrud.OkFunc = () =>
            {
                BasicButtons_OkClick(null, null);
                return true;
            };

            // Get the list of Payment Search Code
            mclient = ServiceFactory.CreateMasterClient();
            mclient.getPaymentSearchCompleted += new EventHandler<getPaymentSearchCompletedEventArgs>(mclient_getPaymentSearchCompleted);
            // Fills _listSearch, which search and Validations depend on. Until it completes,
            // _listSearch is empty and every bank code fails validation.
            mclient.getPaymentSearchAsync(" ");
        }
        /// <summary>
        /// Shows the shortcut grid filled by ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Each row gives the action, key combination and description. Only Add, Edit and Delete
        /// also carry an STr4 code.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "PAYDETBANKMASTERADD" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "PAYDETBANKMASTEREDIT" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "PAYDETBANKMASTERDELETE" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }
        #region Function
        /// <summary>
        /// Defines three browse columns. NROWNUMBER is included but hidden, with width 0. Report
        /// code "500" is passed as given.
        /// </summary>
        public void CreateBrowseWindow()
        {
            try
            {
                browsebox.SearchTitle = "Browse Payment Determination Bank Master Data";
                browsebox.SetReportCode("500");             // Setting the Report Code for Browse
                browsebox.SetFieldHeader(new string[] { "Branch / H.O. Code|Bank Code|NROWNUMBER" });
                browsebox.SetDataType(new string[] { "C|C|N" });
                browsebox.SetFieldName(new string[] { "BranchCode|BankCode|NROWNUMBER" });
                browsebox.SetColumnVisible(new string[] { "Y|Y|N" });
                browsebox.SetColumnWidth(new string[] { "200|100|0" });
                browsebox.SetColumnSummary(new string[] { "N|N|N" });
                browsebox.ShowColumnChooser(false);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Both overloads only set the two editors' text and leave the DataContext as it is.
        /// </summary>
        public void DisplayText(getPaymentDetermination obj)
        {
            ccboBranchHOCode.Text = obj.BranchCode;
            ctxtBankode.Text = obj.BankCode;
        }
        public void DisplayText(getPaymentDeterminationSearch obj)
        {
            ccboBranchHOCode.Text = obj.BranchCode;
            ctxtBankode.Text = obj.BankCode;
        }
        /// <summary>
        /// Resets the branch combo to its first entry and empties the bank code.
        /// </summary>
        public void ClearText()
        {
            ccboBranchHOCode.SelectedIndex = 0;
            ctxtBankode.Text = string.Empty;
        }
        /// <summary>
        /// Applies to both editors at once.
        /// </summary>
        public void ReadOnly(Boolean Status)
        {
            ccboBranchHOCode.IsReadOnly = ctxtBankode.IsReadOnly = Status;
        }
        public void EnableDisable(Boolean status)
        {
            ccboBranchHOCode.IsEnabled = ctxtBankode.IsEnabled = status;
        }
        /// <summary>
        /// Always requests every record: the filter is null and isAll is true. cCalledFor is passed
        /// both as an argument and as the async user state, and the completion handler branches on
        /// it.
        /// </summary>
        public void FillRecords(string cCalledFor)   // Fill the records in the controls
        {
            try
            {
                // Cleared again in mclient_GetPaymentDeterminationCompleted.
                IsLoading = true;
                lcSql = string.Empty; bool isAll = true;
                mclient = ServiceFactory.CreateMasterClient();
                mclient.GetPaymentDeterminationCompleted += new EventHandler<GetPaymentDeterminationCompletedEventArgs>(mclient_GetPaymentDeterminationCompleted);
                mclient.GetPaymentDeterminationAsync(null, isAll, cCalledFor, cCalledFor);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Finds the record whose NROWNUMBER equals the requested number, for example page 3 gives
        /// the row numbered 3. If none matches, the display and pager stay as they were. If no
        /// fetch has completed yet, _listfinal is null and the exception is logged.
        /// </summary>
        public void FetchRecords(int? RecordNumber)
        {
            try
            {
                if (_listfinal.Count > 0)
                {
                    _lstPayment = new List<getPaymentDetermination>();
                    _lstPayment = _listfinal.Where(p => p.NROWNUMBER.Equals(RecordNumber)).ToList();
                    if (_lstPayment != null && _lstPayment.Count > 0)
                    {
                        DisplayText(_lstPayment[0]);
                        ln_RecNo = RecordNumber;
                        myPager._CurrRec = ln_RecNo.Value;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// A blank bank code is rejected. Otherwise the trimmed text must equal a trimmed BankCode
        /// in _listSearch, for example " 001 " matches "001". The comparison is case-sensitive.
        /// </summary>
        public bool Validations()
        {
        if (String.IsNullOrWhiteSpace(ctxtBankode.Text))
            {
                MessageHelper.Show("Bank Code cannot be left Empty.", "Bank Code Problem", ctxtBankode);
                return false;
            }
            _listtemp = new List<getPaymentDetermination>();
            _listtemp = _listSearch.Where(p => p.BankCode.Trim().Equals(ctxtBankode.Text.Trim())).ToList();
            if (_listtemp.Count == 0)
            {
                MessageHelper.Show("Bank Code does not exist in the Master.", "Bank Code Problem", ctxtBankode);
                return false;
            }
            return true;
        }
        #endregion

        #region MClient Event

        /// <summary>
        /// A null result counts as success. A non-null result produces no message and no state
        /// change here. After an insert the editors are cleared for the next entry. After an update
        /// the form returns to read-only and reloads. After a delete it reloads and goes back to
        /// record 1.
        /// </summary>
        private void mClient_SetPaymentDeterminationCompleted(object sender, SetPaymentDeterminationCompletedEventArgs e)
        {
            mclient.SetPaymentDeterminationCompleted -= new EventHandler<SetPaymentDeterminationCompletedEventArgs>(mClient_SetPaymentDeterminationCompleted);
            // A service error cancels the transaction and restores the form state the same way a
            // failed validation does.
            if (DeCompressor.ErrorHandle(e.Error, ""))
            {
                if (e.Result == null)
                {
                    MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully", "Message", ccboBranchHOCode);
                    if (CurrCRUDState.ToString() == "Inserted")
                    {
                        ClearText();
                        crud.CurrFormState = FormStates.New;
                        crud.CancelTransaction();
                        crud.SetEnable(ButtonType.Search, true);
                    }
                    else if (CurrCRUDState.ToString() == "Updated")
                    {
                        crud.CurrFormState = FormStates.Edit;
                        this.ReadOnly(true);
                        EnableDisable(true);
                        FillRecords("Normal");
                        myPager.IsEnabled = true;
                        crud.SetEnable(ButtonType.Search, false);
                        crud.CommitTransaction();
                    }
                    else if (CurrCRUDState.ToString() == "Deleted")
                    {
                        crud.CurrFormState = FormStates.Delete;
                        FillRecords("Normal");
                        ln_RecNo = 1;
                        myPager._CurrRec = 1;
                        myPager.IsEnabled = true;
                        crud.CancelTransaction();
                    }
                }
            }
            else
            {
                crud.CancelTransaction();
                if (CurrCRUDState == "Inserted") crud.CurrFormState = FormStates.New;
                else if (CurrCRUDState == "Updated") crud.CurrFormState = FormStates.Edit;
                else crud.CurrFormState = FormStates.Delete;
            }
        }
        /// <summary>
        /// _listSearch is replaced only when both the error check and decompression succeed;
        /// otherwise the previous list stays.
        /// </summary>
        public void mclient_getPaymentSearchCompleted(object sender, getPaymentSearchCompletedEventArgs e)
        {
            mclient.getPaymentSearchCompleted -= new EventHandler<getPaymentSearchCompletedEventArgs>(mclient_getPaymentSearchCompleted);
            _listtemp = new List<getPaymentDetermination>();
            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<getPaymentDetermination>>(e.Result, out _listtemp, false, ""))
                _listSearch = _listtemp;
        }        //For getting the Search Item to be searched

        /// <summary>
        /// Expects at least two containers: index 1 becomes the sorted branch list for the combo
        /// and index 0 the records in _listfinal. Role-based button rights from the reply are
        /// applied first.
        /// </summary>
        public void mclient_GetPaymentDeterminationCompleted(object sender, GetPaymentDeterminationCompletedEventArgs e)
        {
            IsLoading = false;
            Helper.RoleButton(crud, e.RoleButton);
            mclient.GetPaymentDeterminationCompleted -= new EventHandler<GetPaymentDeterminationCompletedEventArgs>(mclient_GetPaymentDeterminationCompleted);
            _listPay = new List<ListContainer>();
            _listfinal = new List<getPaymentDetermination>();
            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out _listPay, false, ""))
            {
                _listttched = DeCompressor.Execute<List<GetBranchMaster>>(_listPay[1].ListItem);
                if (_listttched != null)
                {
                    _listttched = _listttched.OrderBy(p => p.BRANCHCODE).ToList();
                    ccboBranchHOCode.ItemsSource = _listttched;
                }
                _listfinal = DeCompressor.Execute<List<getPaymentDetermination>>(_listPay[0].ListItem);
                if (_listfinal != null)
                {
                    // With no records the form is unbound and the combo cleared; after a delete
                    // the editors are cleared too.
                    if (_listfinal.Count == 0)
                    {
                        if (Convert.ToString(CurrCRUDState) == "Deleted")
                        {
                          ClearText();
                        }
                        LayoutRoot.DataContext = null;
                        ccboBranchHOCode.SelectedIndex = -1;
                    }
                    else
                    {
                        // e.count is the server's total and sets the pager's last page.
                        if (_listfinal.Count > 0) LastRecordNumber = e.count;
                        myPager.InitializePager(LastRecordNumber);
                        // "Browse" fills the grid and opens a tab, "Excel" fills and exports it,
                        // and any other tag such as "Normal" binds the first record to the form.
                        if (e.UserState.Equals("Browse"))
                        {
                            browsebox.GridControl.ItemsSource = _listfinal;
                            browsebox.GridView.ShowFilterPanelMode = ShowFilterPanelMode.Never;
                            AddTabItem(browsebox.GridControl, string.Format("{0}-Browse Window", TitleHint));
                        }
                        else if (e.UserState.Equals("Excel"))
                        {
                            browsebox.GridControl.ItemsSource = _listfinal;
                            browsebox.GridView.ShowFilterPanelMode = ShowFilterPanelMode.Never;                       
                            string repHdr = "Payment Determination Bank Branch Master Details for Financial Year : " + CurrentCompany.FinancialYear;
                            string exportResult = ExportToExcel.ExportDataGrid(browsebox.GridControl,"BankBranch","BankBranch",repHdr,CurrentCompany.Telnofen ,"","", AppResources.XLVersion,0, null);
                            if (!string.IsNullOrWhiteSpace(exportResult))
                                MessageHelper.Show(exportResult, "Export Done", "");
                        }
                        else
                        {
                            LayoutRoot.DataContext = _listfinal[0];
                            ccboBranchHOCode.Dispatcher.BeginInvoke(() =>
                           {
                               ccboBranchHOCode.Focus();
                           });
                        }
                    }
                }
            }
        }   //For getting the records from database

        /// <summary>
        /// The busy flag is cleared and the print window closed before the result is checked, so
        /// the dialog closes even on error.
        /// </summary>
        private void mclient_getPaymentDosFileCompleted(object sender, getPaymentDosFileCompletedEventArgs e1)
        {
            biPrintPropertiesView.IsBusy = false;
            wndPrintOption.Close();
            mclient.getPaymentDosFileCompleted -= new EventHandler<getPaymentDosFileCompletedEventArgs>(mclient_getPaymentDosFileCompleted);
            if (e1.UserState.Equals("Window Preview"))
            {
                PmtDeterminePrint.Hide();
                // Window Preview hides the print dialog even when the call failed, and then stops
                // if it did.
                if (!DeCompressor.ErrorHandle(e1.Error, "")) return;
                DeCompressor.UnZipFile(e1.Result, ".xml", false);
                FenraTo.Web.Reports.Master.GeneralMaster.BankMaster.PaymentDetermination report = new FenraTo.Web.Reports.Master.GeneralMaster.BankMaster.PaymentDetermination();
                report.Parameters["pTelnoFen"].Value = CurrentCompany.Telnofen;
                report.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                report.Parameters["RunDate"].Value = Convert.ToString(CurrentCompany.CRUNDATE);
                report.Parameters["RunTime"].Value = Convert.ToString(CurrentCompany.CRUNTIME);
                // The report reads the unzipped XML by name, which is the zip name without ".zip";
                // for example "x.zip" gives "x".
                report.Parameters["IMXMLFile"].Value = e1.Result.ZipName.Replace(".zip", "");
                new ReportModel(report, this, null);
            }
            else
            {
                // Any other output tag is ignored here.
                if (e1.UserState.Equals("Dos Preview") | e1.UserState.Equals("File") | e1.UserState.Equals("Printer"))
                {
                    if (DeCompressor.ErrorHandle(e1.Error, ""))
                    {
                        // File maps to print type 2, Printer to 1 and Dos Preview to 4.
                        int printType = e1.UserState.Equals("File") ? 2 : e1.UserState.Equals("Printer") ? 1 : 4;
                        PrintFactory.PrintData(e1.Result.ZipName, e1.Result.ZipStream, printType);
                    }
                }
            }
        }
        #endregion

        public string GetTitle()
        {
            return "Payment Determination Bank Branch Master";
        }
        /// <summary>
        /// Keyboard focus starts on the branch combo.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl { get { return ccboBranchHOCode; } }
        /// <summary>
        /// Aborts only the client currently held in mclient, detaches every handler this form
        /// attached, and nulls the fields and named controls. The control cannot be used
        /// afterwards. cboSlctOtput and spnNosCopy are disposed only when not null.
        /// </summary>
        public void Dispose()
        {
            if (mclient != null)
            {
                mclient.Abort();
                mclient.GetPaymentDeterminationCompleted -= new EventHandler<GetPaymentDeterminationCompletedEventArgs>(mclient_GetPaymentDeterminationCompleted);
                mclient.getPaymentDosFileCompleted -= new EventHandler<getPaymentDosFileCompletedEventArgs>(mclient_getPaymentDosFileCompleted);
                mclient.getPaymentSearchCompleted -= new EventHandler<getPaymentSearchCompletedEventArgs>(mclient_getPaymentSearchCompleted);
                mclient.SetPaymentDeterminationCompleted -= new EventHandler<SetPaymentDeterminationCompletedEventArgs>(mClient_SetPaymentDeterminationCompleted);
                mclient = null;
            }
            ccboBranchHOCode.KeyDown -= new KeyEventHandler(ccboBranchHOCode_KeyDown);
            ccboBranchHOCode.PopupOpened -= new RoutedEventHandler(ccboBranchHOCode_PopupOpened);
            frmSearch.Closed -= new EventHandler(frmSearch_Closed);
            frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            myPager.PagerIndexChanged -= new CustomControl.MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            spnNosCopy.LostFocus -= new RoutedEventHandler(spnNosCopy_LostFocus);
            wndPrintOption.GotFocus -= new RoutedEventHandler(wndPrintOption_GotFocus);
            wndPrintOption.Loaded -= new RoutedEventHandler(wndPrintOption_Loaded);
            wndPrintOption.Opened -= new EventHandler(wndPrintOption_Opened);
            ctxtBankode.PreviewLostKeyboardFocus -= new KeyboardFocusChangedEventHandler(ctxtBankode_PreviewLostKeyboardFocus);
            if (browsebox != null)
            {
                browsebox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(browsebox_GridDoubleClickHandler);
            }
            ln_RecNo = ln_RecNo = null; searchcount = 0; LastRecordNumber = 0; CurrCRUDState = null; str = null; FieldHeader = null; FieldName = null; ColumnVisible = null;
            ColumnWidth = null; DataType = null; ColumnSummary = null; sRepHdr = null; lcStr = null; lcSql = null; _listSearch = null;
            _listfinal = null; _list = null; _listtemp = null; _MainList = null;
            lstShortcutInfo = null; _lstPayment = null; _listPay = null; _listttched = null;

            frmSearch = null; browsebox = null; generateCol = null; DataContext = null;
            LayoutRoot = null; Content = null; crud = null; myPager = null;
            ccboBranchHOCode = null; ctxtBankode = null; wndPrintOption = null;
            biPrintPropertiesView = null; lytRepSlctn = null;
            if (cboSlctOtput != null) cboSlctOtput.Dispose(); cboSlctOtput = null;
            lytNosCopy = null;
            if (spnNosCopy != null) spnNosCopy.Dispose(); spnNosCopy = null;
            navcrud = null;
        }
    }
}
