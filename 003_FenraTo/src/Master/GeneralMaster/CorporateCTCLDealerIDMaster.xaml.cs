/*
 * Runs a single-record maintenance screen for corporate CTCL dealer mappings. Each mapping is a
 * group code, a dealer code and a current dealer code. On construction it asks the master service
 * for the drop-down lists, loads every mapping, and binds the shared CRUD toolbar to local
 * handlers. The pager then steps through the loaded list in memory. Add, edit and delete all go
 * through SaveClick, which sends the pending state held in CurrCRUDState, and the save completion
 * reloads or resets the screen for that state. A modal search window and an Excel export reuse the
 * same service call, each with its own grid columns.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.DataPager;
using DevExpress.Xpf.Editors.Filtering;
using DevExpress.Xpf.Grid;
using TalteTra;
using Model;
using FenraTo.MasterProxy;

namespace FenraTo.Master.GeneralMaster
{
    public partial class CorporateCTCLDealerIDMaster : BaseControl, IBaseControl
    {
        #region Variable Declaration
        /// <summary>
        /// Service proxy for the current call; FillRecords, SaveClick and SearchClick each replace
        /// it with a fresh client before issuing their request, so it always refers to the latest
        /// one.
        /// </summary>
        private MasterServiceClient mClient = null;

        /// <summary>
        /// Row number of the record on screen, matched against NROWNUMBER in the loaded list; reset
        /// to 1 on cancel and after a delete.
        /// </summary>
        private int? ln_RecNo = 1;
        /// <summary>
        /// Total record count reported by the last normal load; the pager is initialised with it,
        /// and FetchRecords falls back to it when nothing has been loaded.
        /// </summary>
        private int LastRecordNumber = 0;
        /// <summary>
        /// Search progress flag: 1 is set when a letter filter is chosen in the search window, and
        /// 2 once results or a "No Data Found" message have been shown, so the message is not
        /// repeated.
        /// </summary>
        private int searchcount = 0;
        /// <summary>
        /// Pending operation text, "Inserted", "Updated" or "Deleted", set by the CRUD toolbar
        /// delegates; it is sent to the service on save and also appears in the success message.
        /// </summary>
        private string CurrCRUDState = null;
        private string sRepHdr = null;
        private string lcStr = null;
        private string searchFilter = null;
        private string FieldHeader = null, FieldName = null, ColumnVisible = null, ColumnWidth = null, DataType = null, ColumnSummary = null;
        private string str = null;
        private string lcSql = null;

        private SearchBox generateCol = null;
        private LDSearchWindow frmsearch = null;
        private GridControl dGrid = null;
        private SearchBox grdColumnGenerate = null;

        /// <summary>
        /// Rows from the last normal or Excel load; the pager and FetchRecords read from this list.
        /// </summary>
        private List<ModCorporateCTCLDealer> listCorporate = null;
        /// <summary>
        /// Rows returned for the search window before the letter filter is applied.
        /// </summary>
        private List<ModCorporateCTCLDealer> deriv = null;
        private List<ModCorporateCTCLDealer> _listTemp = null;
        /// <summary>
        /// Containers returned by getBranchDealerCode; index 1 feeds the group code list and index
        /// 0 feeds both dealer code lists.
        /// </summary>
        private List<ListContainer> listcon = null;
        #endregion

        public CorporateCTCLDealerIDMaster()
        {
            // One instance only, so the screen's state and the shared search window are never
            // split between two copies.
            AllowMultipleInstance = false;

            InitializeComponent();
            CurrCRUDState = string.Empty;

            // A single search window is created here and reused for every search; frmSearch_Closed
            // resets it for the next opening.
            frmsearch = new LDSearchWindow();
            frmsearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmsearch_SearchDone);
            frmsearch.Closed += new EventHandler(frmSearch_Closed);

            // Fills the combo item sources in the background while LoadData requests the records,
            // so the two calls run in parallel.
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getBranchDealerCodeCompleted  += new EventHandler<getBranchDealerCodeCompletedEventArgs>(mClient_getBranchDealerCodeCompleted);
            mClient.getBranchDealerCodeAsync(null);


            LoadData();
            ShortCutBind();
        }

        /// <summary>
        /// Shared key handler for all three combos: Space opens the drop-down and Return closes it,
        /// so a value can be picked with the keyboard alone.
        /// </summary>
        private void ccboGroupCode_KeyDown(object sender, KeyEventArgs e)
        {
            Control control = (Control)sender;
            if (e.Key == Key.Space)
            {
                if (control is ComboBoxEdit)
                {
                    ComboBoxEdit cbo = (ComboBoxEdit)control;
                    cbo.IsPopupOpen = true;
                }
            }
            else if (e.Key == Key.Return)
            {
                if (control is ComboBoxEdit)
                {
                    ComboBoxEdit cbo = (ComboBoxEdit)control;
                    cbo.IsPopupOpen = false;
                }
            }
        }

        /// <summary>
        /// Closes the drop-down again as soon as it opens on a read-only combo, so a value cannot
        /// be picked while the screen is only navigating.
        /// </summary>
        private void ccboGroupCode_PopupOpened(object sender, RoutedEventArgs e)
        {
            var control = (ComboBoxEdit)sender;

            if (control.IsReadOnly) control.IsPopupOpen = false; else control.IsPopupOpen = true;
        }


        /// <summary>
        /// Queues a focus request back to the group code combo whenever it is about to lose
        /// keyboard focus. The request goes through the dispatcher so it runs after the current
        /// focus change has finished.
        /// </summary>
        private void ccboGroupCode_PreviewLostKeyboardFocus(object sender, KeyboardFocusChangedEventArgs e)
        {
            Dispatcher.BeginInvoke(new Action(() => ccboGroupCode.Focus()));
        }

        /// <summary>
        /// Starts an insert. It binds an empty model, selects the first item in every combo and
        /// unlocks the inputs. The pager is turned off so paging cannot replace the record being
        /// entered.
        /// </summary>
        private void BasicButtons_AddClick(object sender, BasicButtonArgs e)
        {

            LayoutRoot.DataContext = new ModCorporateCTCLDealer();
            Dispatcher.BeginInvoke(new Action(() => ccboGroupCode.Focus()));

            ccboGroupCode.SelectedIndex = ccboCTCLDealerCode.SelectedIndex = ccboCTCLCurrDealerCode.SelectedIndex = 0;

            EnableDisable(true);
            ReadOnly(false);
            myPager.IsEnabled = false;
                
        }

        /// <summary>
        /// Errors raised while saving are logged, not shown; SaveClick itself reports validation
        /// failures to the user.
        /// </summary>
        private void BasicButtons_SaveClick(object sender, BasicButtonArgs e)
        {
            try
            {
                this.SaveClick();
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Starts an edit of the shown record. All inputs unlock except the group code, which stays
        /// fixed, so only the two dealer codes can change.
        /// </summary>
        private void BasicButtons_EditClick(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                EnableDisable(true);
                ReadOnly(false);
                this.ccboGroupCode.IsEnabled = false;
                this.ccboGroupCode.IsReadOnly = true;
                Dispatcher.BeginInvoke(new Action(() => ccboCTCLDealerCode.Focus()));
                myPager.IsEnabled = false;
            }
            else
                MessageHelper.Show("No record to Edit.");
        }

        /// <summary>
        /// Delete has no separate path. The toolbar has already set CurrCRUDState to "Deleted", and
        /// SaveClick sends the three combo values with that state.
        /// </summary>
        private void BasicButtons_DeleteClick(object sender, BasicButtonArgs e)
        {
            this.SaveClick();   
        }


        /// <summary>
        /// Paging never calls the service; FetchRecords looks up the new row number in the list
        /// that is already loaded.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue;
            FetchRecords(ln_RecNo);
        }

        /// <summary>
        /// Runs when a letter filter is picked in the search window. It marks a search as pending
        /// (searchcount 1) and uses the button's caption as the filter, for example "All", "0-9" or
        /// "B".
        /// </summary>
        private void frmsearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                searchcount = 1;
                searchFilter = ((ContentControl)sender).Content.ToString();
                SearchClick(searchFilter);
                frmsearch.RadioButtonChecked += new EventHandler(frmsearch_RadioButtonChecked);
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }
        /// <summary>
        /// Resets the shared search window after it closes. SearchDone is removed and added back,
        /// RadioButtonChecked is dropped until SearchClick adds it again, and columns and filter
        /// are cleared so the next opening starts clean.
        /// </summary>
        private void frmSearch_Closed(object sender, EventArgs e)
        {
            try
            {
                frmsearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmsearch_SearchDone);
                frmsearch.RadioButtonChecked -= new EventHandler(frmsearch_RadioButtonChecked);
                frmsearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmsearch_SearchDone);
                frmsearch.Columns.Clear();
                frmsearch.GridControl.FilterString = string.Empty;
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }
        /// <summary>
        /// Moves the screen to the row picked in the search window. The hidden NROWNUMBER column
        /// sets the pager position and ln_RecNo, the combo texts are copied from the row, and then
        /// the window is hidden.
        /// </summary>
        private void frmsearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    // A negative handle means no data row is focused, for example an empty grid,
                    // so nothing happens.
                    if (frmsearch.GridControl.View.FocusedRowHandle >= 0)
                    {
                        ModCorporateCTCLDealer row = frmsearch.GridControl.SelectedItem as ModCorporateCTCLDealer;
                        if (row.CTCLGroupCode == "")
                            MessageHelper.Show("No record has been selected.");
                        else
                        {
                            myPager._CurrRec = row.NROWNUMBER;
                            myPager.TxtTop.Text = Convert.ToString(row.NROWNUMBER);
                            ln_RecNo = myPager._CurrRec;

                            this.ccboGroupCode.Text = row.CTCLGroupCode;
                            this.ccboCTCLDealerCode.Text = row.CTCLDealerCode;
                            this.ccboCTCLCurrDealerCode.Text = row.CTCLCurrDealerCode;
                        }
                        if (row != null)
                            frmsearch.Hide();
                    }
                }
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }
        /// <summary>
        /// Builds the search grid's columns from pipe-delimited strings that are read position by
        /// position. Each string must have four entries. The fourth column, NROWNUMBER, is hidden
        /// and numeric, and SearchDone reads it to position the pager.
        /// </summary>
        private void CreateSearchWindow()
        {
            try
            {
                frmsearch.Columns.Clear();
                frmsearch.Title = "Account Search";
                FieldHeader = "CTCL Group Code|CTCL Dealer Code|CTCL Curr Dealer Code|NrowNumber";
                FieldName = "CTCLGroupCode|CTCLDealerCode|CTCLCurrDealerCode|NROWNUMBER";
                ColumnVisible = "Y|Y|Y|N";
                ColumnWidth = "100|100|110|100";
                DataType = "C|C|C|N";
                ColumnSummary = "N|N|N|N";
                generateCol = new SearchBox();
                generateCol.ShowColumnChooser(false);
                generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, frmsearch.GridControl, "", false, "", "");
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }
        /// <summary>
        /// Fetches all mappings for the search window and filters them by the chosen caption inside
        /// the completion handler. An empty filter only hides the loading panel.
        /// </summary>
        private void SearchClick(string searchFilter)  
        {
            if (searchFilter != "")
            {
                CreateSearchWindow();
                frmsearch.GridControl.ShowLoadingPanel = true; 
                // A new client gets this inline handler, so each search request has exactly one
                // callback.
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetCorporateCTCLDealerCompleted += (src, e) =>
                {
                    deriv = new List<ModCorporateCTCLDealer>();
                    if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out deriv, false, "", ""))
                    {
                        // Results are shown only while a filter choice is pending; setting
                        // searchcount to 2 afterwards marks the search as handled.
                        if (searchcount == 1)
                        {
                            frmsearch.Columns.Clear();
                            CreateSearchWindow();
                            if (deriv.Count > 0)
                            {
                                if (searchFilter.Equals("All"))
                                    frmsearch.ItemsSource = deriv;
                                else if (searchFilter.Equals("0-9"))
                                {
                                    // For "0-9", each row is kept when the character code of the
                                    // first letter of its group code falls outside 'A' to 'Z'. An
                                    // empty code counts as 0 and is kept. For example, "1ABC"
                                    // gives 49, which is below 65, so it is kept, while "BX" gives
                                    // 66 and is dropped. Lowercase first letters are above 'Z', so
                                    // they are kept too.
                                    var obje = from x in deriv.Select(p => new { p, Code = string.IsNullOrEmpty(p.CTCLGroupCode) ? 0 : (int)p.CTCLGroupCode.Substring(0, 1).ToCharArray().First() }) where x.Code < (int)'A' || x.Code > (int)'Z' orderby x.p.CTCLGroupCode select x.p;
                                    frmsearch.ItemsSource = obje.ToList();
                                }
                                else
                                {
                                    // Any other caption is used as a case-sensitive prefix, so "B"
                                    // keeps group codes that start with an uppercase B, sorted by
                                    // group code.
                                    var obje = from p in deriv where p.CTCLGroupCode.StartsWith(searchFilter) orderby p.CTCLGroupCode select p;
                                    frmsearch.ItemsSource = obje.ToList();
                                }
                                searchcount = 2;
                            }
                        }
                    }
                    else
                    {

                        // The message appears only if this search has not been handled yet and the
                        // user did not press refresh in the search window.
                        if (searchcount != 2)
                        {
                            if (!frmsearch.IsRefreshClick)
                            {
                                MessageHelper.Show("No Data Found");
                                searchcount = 2;
                            }
                        }
                    }
                    // Detaches the filter handler after each result, so SearchClick() has to add
                    // it again before the next search.
                    frmsearch.RadioButtonChecked -= new EventHandler(frmsearch_RadioButtonChecked);
                    frmsearch.GridControl.ShowLoadingPanel = false;
                };
                mClient.GetCorporateCTCLDealerAsync(null, true, "Search", 0);
            }
            else
            {
                frmsearch.GridControl.ShowLoadingPanel = false;  
            }
        }

        /// <summary>
        /// Opens the search window as a modal dialog with empty columns. Data is loaded only after
        /// a filter button raises RadioButtonChecked.
        /// </summary>
        private void SearchClick()
        {
            try
            {
                CreateSearchWindow();
                frmsearch.Title = "Account Search";
                frmsearch.Columns.Clear();
                frmsearch.RadioButtonChecked += new EventHandler(frmsearch_RadioButtonChecked);
                frmsearch.ShowDialog();
                frmsearch.GridControl.FilterString = string.Empty;
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Sends insert, update and delete to the service as the three combo texts plus
        /// CurrCRUDState. The result comes back in mClient_SetCorporateCTCLDealerCompleted. If
        /// validation fails, the toolbar transaction is cancelled and the busy flag is cleared
        /// without any call.
        /// </summary>
        public void SaveClick()
        {
            str = string.Empty;
            IsLoading = true;

            if (Validations())
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.SetCorporateCTCLDealerCompleted += new EventHandler<SetCorporateCTCLDealerCompletedEventArgs>(mClient_SetCorporateCTCLDealerCompleted);
                mClient.SetCorporateCTCLDealerAsync(this.ccboGroupCode.Text, this.ccboCTCLDealerCode.Text,this.ccboCTCLCurrDealerCode.Text,CurrCRUDState,null);
                // Inputs stay editable until the completion handler decides what to show for the
                // saved state.
                this.ReadOnly(false);
                EnableDisable(true);
            }
            else
            {
                crud.CancelTransaction();
                IsLoading = false; 
            }
        }

        /// <summary>
        /// Exports only when a record is bound. It sets up a three-column grid and then reloads all
        /// rows with the "Excel" tag, so the completion handler sends them to the export instead of
        /// the form.
        /// </summary>
        private void ExcelClick()
        {
            if (LayoutRoot.DataContext != null)
            {
                grdColumnGenerate = new SearchBox();
                CreateBrowseWindow();
                grdColumnGenerate.Open(true);
                FillRecords("Excel");
            }
            else
            {
                AppControls.MessageHelper.Show("No record found for Export to Excel.");
            }
        }

        /// <summary>
        /// Sets the export grid's columns. Each setter takes a one-element array holding a
        /// pipe-delimited string, and every string must list the same three columns in the same
        /// order.
        /// </summary>
        public void CreateBrowseWindow()
        {
            try
            {
                grdColumnGenerate.GridControl.FilterString = null;
                grdColumnGenerate.SetFieldHeader(new string[] { "CTCL Group ID|CTCL Dealer Code|CTCL Current Dealer ID" });
                grdColumnGenerate.SetDataType(new string[] { "C|C|C" });
                grdColumnGenerate.SetFieldName(new string[] { "CTCLGroupCode|CTCLDealerCode|CTCLCurrDealerCode" });
                grdColumnGenerate.SetColumnVisible(new string[] { "Y|Y|Y" });
                grdColumnGenerate.SetColumnWidth(new string[] { "100|150|150" });
                grdColumnGenerate.SetColumnSummary(new string[] { "N|N|N" });
                grdColumnGenerate.ShowColumnChooser(false);
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Starts read-only, loads the records, and binds every toolbar action. Add, edit and
        /// delete set CurrCRUDState before they delegate, because SaveClick sends that state.
        /// </summary>
        private void LoadData()
        {
            ReadOnly(true);
            FillRecords("Normal");
            _CurrCRUDControl = crud;
            crud.AddFunc = () => { CurrCRUDState = "Inserted"; BasicButtons_AddClick(null, null); return true; };

            crud.EditFunc = () => { CurrCRUDState = "Updated"; BasicButtons_EditClick(null, null); return true; };

            crud.DeleteFunc = () => { CurrCRUDState = "Deleted"; BasicButtons_DeleteClick(null, null); return true; };

            crud.SaveFunc = () => { BasicButtons_SaveClick(null, null); return true; };

            crud.ExcelFunc = () => { ExcelClick(); return true; };

            crud.SearchFunc = () => { SearchClick(); return true; };

            crud.InfoFunc = () => { InfoClick(); return true; };

            // Cancel throws away any pending entry. It locks the inputs, returns to record 1 and
            // reloads from the service, so edits that were not saved disappear.
            crud.CancelFunc = () =>
            {
                myPager.IsEnabled = true;
                EnableDisable(false);
                ReadOnly(true);
                ln_RecNo = 1;
                myPager._CurrRec = 1;
                myPager.IsEnabled = true;
                FillRecords("Normal");
                
                return true;
            };
        }

        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Fills the shortcut help grid shown by InfoClick with the key bindings for each toolbar
        /// action.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> lsttbllds = new List<tbllds>();
            lsttbllds.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "CORPORATECTCLIDADD" });
            lsttbllds.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "CORPORATECTCLIDEDIT" });
            lsttbllds.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "CORPORATECTCLIDDELETE" });
            lsttbllds.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lsttbllds.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lsttbllds.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lsttbllds.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            ShortcutKeyInfo.FillGrid(lsttbllds, false);
        }

        /// <summary>
        /// Turns the three combos on or off together; ReadOnly below controls editing separately,
        /// and the CRUD paths set both.
        /// </summary>
        public void EnableDisable(bool status)
        {
            this.ccboGroupCode.IsEnabled = ccboCTCLDealerCode.IsEnabled  = ccboCTCLCurrDealerCode.IsEnabled = status;
        }
        public void ReadOnly(Boolean cStatus)
        {
            this.ccboGroupCode.IsReadOnly=    ccboCTCLDealerCode.IsReadOnly =  ccboCTCLCurrDealerCode.IsReadOnly = cStatus;
        }

        /// <summary>
        /// Only the CTCL dealer code must contain non-blank text; the group code and the current
        /// dealer code are not checked here.
        /// </summary>
        public Boolean Validations()
        {
            if (string.IsNullOrWhiteSpace(ccboCTCLDealerCode.Text))
            {
                MessageHelper.Show("CTCL Dealer Code cannot be left Empty.", "Message", ccboCTCLDealerCode);
                return false;
            }
            return true;
        }


        /// <summary>
        /// Requests every mapping and passes cCalledFor as the user state. The completion handler
        /// checks it for "Excel" to choose between the export and the form. isFirstTime is always
        /// true here.
        /// </summary>
        public void FillRecords(string cCalledFor)
        {

            try
            {
                lcSql = string.Empty;
                bool isFirstTime = true;

                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetCorporateCTCLDealerCompleted += new EventHandler<GetCorporateCTCLDealerCompletedEventArgs>(mClient_GetCorporateCTCLDealerCompleted);
                mClient.GetCorporateCTCLDealerAsync(null, isFirstTime, cCalledFor, cCalledFor);
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }

        }

        /// <summary>
        /// Looks up the row whose NROWNUMBER equals RecordNumber and shows it. For example, paging
        /// to 3 binds the row numbered 3. If no row matches, the [0] index throws and the catch
        /// logs the error.
        /// </summary>
        public void FetchRecords(int? RecordNumber) //Fetch a record from the already filled list .
        {
            try
            {
                IsLoading = true;
                if (listCorporate == null)
                {
                    // Nothing is loaded yet, so the pager is held at the last known total.
                    myPager._CurrRec = LastRecordNumber;
                }
                else if (listCorporate.Count > 0)
                {
                    _listTemp = new List<ModCorporateCTCLDealer>();
                    _listTemp = listCorporate.Where(p => p.NROWNUMBER.Equals(RecordNumber)).ToList();
                    LayoutRoot.DataContext = _listTemp[0];
                    this.ccboGroupCode.Text = _listTemp[0].CTCLGroupCode;
                    this.ccboCTCLDealerCode.Text = _listTemp[0].CTCLDealerCode;
                    this.ccboCTCLCurrDealerCode.Text = _listTemp[0].CTCLCurrDealerCode;
                    ln_RecNo = RecordNumber;
                    myPager._CurrRec = (int)ln_RecNo;
                }
                IsLoading = false;
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Handles the save reply. A null Result with no error counts as success and shows "Record
        /// &lt;state&gt; Successfully". After OK the screen resets by state: an insert clears the
        /// combos and returns to navigation, an update reloads the data, and a delete returns to
        /// record 1 and reloads. A service error cancels the toolbar transaction.
        /// </summary>
        private void mClient_SetCorporateCTCLDealerCompleted(object sender, SetCorporateCTCLDealerCompletedEventArgs e)
        {
            IsLoading = false;
            // Detaching here keeps one handler per request, because each save subscribes again on
            // its new client.
            mClient.SetCorporateCTCLDealerCompleted -= new EventHandler<SetCorporateCTCLDealerCompletedEventArgs>(mClient_SetCorporateCTCLDealerCompleted);
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (e.Result == null)
                {
                    ErrorWindow.Result res = AppControls.MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully", "Record", "");
                    if (res == ErrorWindow.Result.Ok)
                    {
                        Dispatcher.BeginInvoke(new Action(() => ccboGroupCode.Focus()));

                        if (CurrCRUDState.ToString() == "Inserted")
                        {
                            this.ccboGroupCode.SelectedIndex = ccboCTCLDealerCode.SelectedIndex = ccboCTCLCurrDealerCode.SelectedIndex = 0;
                            crud.CurrFormState = FormStates.Navigate;
                            crud.CancelTransaction();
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
                            ln_RecNo = 1;
                            myPager._CurrRec = 1;
                            FillRecords("Normal");
                            myPager.IsEnabled = true;
                        }
                    }
                }

            }
            else
                crud.CancelTransaction();
        }

        /// <summary>
        /// Handles every full load. If no rows come back, an empty model is bound. If the tag is
        /// "Excel", the rows go to the export. Otherwise the pager is sized from the server's count
        /// and the first row is shown.
        /// </summary>
        private void mClient_GetCorporateCTCLDealerCompleted(object sender, GetCorporateCTCLDealerCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.GetCorporateCTCLDealerCompleted -= new EventHandler<GetCorporateCTCLDealerCompletedEventArgs>(mClient_GetCorporateCTCLDealerCompleted);
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                // Role-based button rights are reapplied on every successful load.
                Helper.RoleButton(crud, e.RoleButton);
                if (DeCompressor.Execute(e.Result, out listCorporate, true, "", ""))
                {
                    if (listCorporate.Count == 0)
                    {
                        LayoutRoot.DataContext = new ModCorporateCTCLDealer();
                        MessageHelper.Show("No Data Found");
                    }
                    else
                    {
                        if (e.UserState.Equals("Excel"))
                        {
                            grdColumnGenerate.GridControl.ItemsSource = listCorporate;
                            string repXML = "Corporate CTCL ID Dealer Master for the Financial Year: " + CurrentCompany.FinancialYear + "|";
                            // Sends the filled export grid to Excel with a header line that
                            // includes the company's financial year; a non-blank result is the
                            // saved file's path and is shown to the user.
                            string filename = TalteTra.ExportToExcel.ExportDataGrid(grdColumnGenerate.GridControl, "ExceptionalDealerBranch", "ExceptionalDealerBranch", repXML, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0, null);
                            if (!string.IsNullOrWhiteSpace(filename))
                                MessageHelper.Show(filename, "Export Done", "");
                        }
                        else
                        {

                            if (listCorporate.Count > 0)
                                LastRecordNumber = e.count;
                            myPager.InitializePager(LastRecordNumber);
                            LayoutRoot.DataContext = listCorporate[0];
                            this.ccboGroupCode.Text = listCorporate[0].CTCLGroupCode;
                            this.ccboCTCLDealerCode.Text = listCorporate[0].CTCLDealerCode;
                            this.ccboCTCLCurrDealerCode.Text = listCorporate[0].CTCLCurrDealerCode;
                        }
                    }
                }
            }

        }

        /// <summary>
        /// Fills the drop-downs from the two lists the service returns. Index 1 becomes the group
        /// code items, and index 0 is shared by both dealer code combos.
        /// </summary>
        private void mClient_getBranchDealerCodeCompleted(object sender, getBranchDealerCodeCompletedEventArgs e)
        {
            listcon = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (DeCompressor.Execute(e.Result, out listcon, true, "", ""))
                {
                    this.ccboGroupCode.ItemsSource = DeCompressor.Execute<List<ModCorporateCTCLDealer>>(listcon[1].ListItem, "");
                    this.ccboCTCLDealerCode.ItemsSource = this.ccboCTCLCurrDealerCode.ItemsSource = DeCompressor.Execute<List<ModCorporateCTCLDealer>>(listcon[0].ListItem, "");
                }
            }
        }

        #region IBaseControl Members
        public string GetTitle()
        {
            return "Corporate CTCL Dealer ID Master";
        }

        public Control DefaultFocusableControl { get { return ccboGroupCode; } }
        #endregion

        /// <summary>
        /// Tears down the screen. It detaches every event handler it attached, aborts the service
        /// client, and clears the lists and control references so the form, search window and
        /// client are no longer linked. After this the instance cannot be used again.
        /// </summary>
        public void Dispose()
        {
            myPager.PagerIndexChanged -= new FenraTo.CustomControl.MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            ccboGroupCode.KeyDown -= new KeyEventHandler(ccboGroupCode_KeyDown);
            ccboGroupCode.PopupOpened -= new RoutedEventHandler(ccboGroupCode_PopupOpened);
            ccboGroupCode.PreviewLostKeyboardFocus -= new KeyboardFocusChangedEventHandler(ccboGroupCode_PreviewLostKeyboardFocus);

            ccboCTCLDealerCode.KeyDown -= new KeyEventHandler(ccboGroupCode_KeyDown);
            ccboCTCLDealerCode.PopupOpened -= new RoutedEventHandler(ccboGroupCode_PopupOpened);
            
            ccboCTCLCurrDealerCode.KeyDown -= new KeyEventHandler(ccboGroupCode_KeyDown);
            ccboCTCLCurrDealerCode.PopupOpened -= new RoutedEventHandler(ccboGroupCode_PopupOpened);


            if (frmsearch != null)
            {
                frmsearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmsearch_SearchDone);
                frmsearch.Closed -= new EventHandler(frmSearch_Closed);
                frmsearch.RadioButtonChecked -= new EventHandler(frmsearch_RadioButtonChecked);
                frmsearch = null;
            }

            if (mClient != null)
            {
                // Abort drops any call still in progress, so a late reply does not reach the
                // cleared fields.
                mClient.Abort();
                mClient.getBranchDealerCodeCompleted -= new EventHandler<getBranchDealerCodeCompletedEventArgs>(mClient_getBranchDealerCodeCompleted);
                mClient.GetCorporateCTCLDealerCompleted -= new EventHandler<GetCorporateCTCLDealerCompletedEventArgs>(mClient_GetCorporateCTCLDealerCompleted);
                mClient.SetCorporateCTCLDealerCompleted -= new EventHandler<SetCorporateCTCLDealerCompletedEventArgs>(mClient_SetCorporateCTCLDealerCompleted);
                mClient = null;
            }


            CurrCRUDState = null;
            ln_RecNo = null;
            LastRecordNumber = 0;
            searchcount = 0;
            ln_RecNo = null;
            listCorporate = null;
            deriv = null;
            _listTemp = null;
            listcon = null;
            generateCol = null;
            grdColumnGenerate = null;
            dGrid = null;
            LayoutRoot = null;
            this.DataContext = null;
            this.Content = null;
            LayoutRoot = null;
            crud = null;
            myPager = null;
            ccboGroupCode = null;
            ccboCTCLDealerCode = null;
            ccboCTCLCurrDealerCode = null;
        }

    }
}
