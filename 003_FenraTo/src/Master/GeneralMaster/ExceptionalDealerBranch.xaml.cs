/*
 * A WPF master screen maintains exceptional dealer branch records, each a from-branch, a to-branch
 * and a validity date. The constructor requests the branch code list for both combo boxes, then
 * LoadData wires the CRUD toolbar and calls FillRecords, whose callback caches every record, sizes
 * the pager and shows the first row. Paging and the search window both pick a record by its
 * NROWNUMBER and bind it to LayoutRoot. Add, Edit and Delete set CurrCRUDState; SaveClick sends it
 * to the service, and the save callback reads it to decide how to reset the screen.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Linq;
using DevExpress.XtraReports.UI;
using System.Reflection;
using FenraTo.LDErrorWriter;
using System.Windows.Input;
using TalteTra;
using System.Windows.Controls;
using System.Windows;
using DevExpress.Xpf.Grid;
using AppControls;
using System.Windows.Threading;
using Xceed.Wpf.Toolkit;

namespace FenraTo.Master.GeneralMaster
{
    public partial class ExceptionalDealerBranch : BaseControl, IBaseControl
    {
        #region Class Variable

        /// <summary>
        /// Each service call assigns a new client here. Callbacks unsubscribe from whichever client
        /// this field holds when they run, and Dispose aborts only that one.
        /// </summary>
        MasterProxy.MasterServiceClient mclient = null;
        /// <summary>
        /// ln_RecNo is the record number shown by the pager and matched against NROWNUMBER; it
        /// starts at 1. LastRecordNumber is the total count from the service and is used to size
        /// the pager.
        /// </summary>
        int? ln_RecNo = 1; int LastRecordNumber = 0;
        /// <summary>
        /// searchcount is 1 after a filter is picked in the search window and 2 once results or the
        /// "No Data Found" message have been shown. CurrCRUDState holds "Inserted", "Updated",
        /// "Deleted" or empty.
        /// </summary>
        int searchcount = 0; string CurrCRUDState = null; string searchFilter = string.Empty;
        /// <summary>
        /// Pipe-separated column settings that CreateSearchWindow passes to SearchBox.Generate;
        /// entries line up by position across the strings.
        /// </summary>
        string FieldHeader = string.Empty; string FieldName = string.Empty; string ColumnVisible = string.Empty;
        string ColumnWidth = string.Empty; string DataType = string.Empty; string ColumnSummary = string.Empty;
        string str = string.Empty; string sRepHdr = string.Empty; string lcSql = string.Empty;
        SearchBox generateCol = null; LDSearchWindow frmsearch = null;
        DevExpress.Xpf.Grid.GridControl dGrid = null;
        SearchBox grdColumnGenerate = null;
        /// <summary>
        /// _listExceptional caches the full list from the last Normal or Excel fetch, and
        /// FetchRecords searches it by row number.
        /// </summary>
        List<Model.getPaymentDetermination> _listExceptional = null, _listBranchCode = null;
        /// <summary>
        /// Service replies arrive as containers, and only the ListItem of the first entry is
        /// unpacked into a record list.
        /// </summary>
        List<Model.ListContainer> _listcontainer = null, _listBranch = null;
        /// <summary>
        /// deriv holds the unfiltered search results before the radio-button filter is applied.
        /// </summary>
        List<Model.getPaymentDetermination> deriv = null;
        List<tbllds> lstShortcutInfo = null;
        List<Model.getPaymentDetermination> _list = null;

        #endregion

        #region Constructor

        /// <summary>
        /// The search window and its SearchDone and Closed handlers are set up before any data is
        /// requested. The branch-code request and LoadData's record request then run on separate
        /// client instances. Each completion handler sets IsLoading to false, so the flag clears as
        /// soon as the first of the two replies arrives.
        /// </summary>
        public ExceptionalDealerBranch()
        {
            AllowMultipleInstance = false; //Cannot allow multiple instances.
            InitializeComponent();
            frmsearch = new LDSearchWindow();
            frmsearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmsearch_SearchDone);
            frmsearch.Closed += new EventHandler(frmSearch_Closed);

            IsLoading = true;
            mclient=ServiceFactory.CreateMasterClient();
            mclient.getBranchCodesCompleted += new EventHandler<MasterProxy.getBranchCodesCompletedEventArgs>(mclient_getBranchCodesCompleted);
            mclient.getBranchCodesAsync(null);
            LoadData();
            ShortCutBind();
        }

        #endregion

        #region Button Events

        /// <summary>
        /// Shared by both combo boxes, as Dispose shows. The popup is forced shut while the control
        /// is read-only, so a record in view mode cannot change through the list.
        /// </summary>
        private void ccboFromBranch_PopupOpened(object sender, RoutedEventArgs e)
        {
            DevExpress.Xpf.Editors.ComboBoxEdit cbo = (DevExpress.Xpf.Editors.ComboBoxEdit)sender;
            if (cbo.IsReadOnly)
                cbo.IsPopupOpen = false;
            else
                cbo.IsPopupOpen = true;
        }
        /// <summary>
        /// Shared by both combo boxes. Space opens the list and Return closes it; other keys are
        /// left alone. The cast assumes the sender is a ComboBoxEdit.
        /// </summary>
        private void ccboBranchHOCode_KeyDown(object sender, KeyEventArgs e)
        {
            var ctrl = sender as Control;
            if (e.Key == Key.Space)
            { (ctrl as DevExpress.Xpf.Editors.ComboBoxEdit).IsPopupOpen = true; }
            else if (e.Key == Key.Return)
            { (ctrl as DevExpress.Xpf.Editors.ComboBoxEdit).IsPopupOpen = false; }
        }

        /// <summary>
        /// Also reached through crud.AddFunc with null arguments. A fresh model dated today
        /// replaces the bound record. The pager is disabled so that paging cannot swap the record
        /// out while it is being entered.
        /// </summary>
        void btnBasic_AddClick(object sender, BasicButtonArgs e)
        {
            EnableDisable(true);
            ReadOnly(false);
            LayoutRoot.DataContext = new Model.getPaymentDetermination() { ValidityDate = DateTime.Now.Date };
            ccboFromBranch.SelectedIndex = 0;
            // Queued on the dispatcher so the focus call runs after this handler returns, when the
            // combo is already enabled and editable.
            Dispatcher.BeginInvoke(() =>
            {
                ccboFromBranch.Focus();
            });
            myPager.IsEnabled = false;
        }

        /// <summary>
        /// SaveClick failures are only written to the error log; the user sees no message from this
        /// path.
        /// </summary>
        private void btnBasic_SaveClick(object sender, BasicButtonArgs e)
        {
            try
            {
                SaveClick();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Nothing happens without a bound record, apart from the message. Only To Branch stays
        /// editable, but SaveClick still sends all three values.
        /// </summary>
        void btnBasic_EditClick(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                Dispatcher.BeginInvoke(delegate()
                {
                    ccboToBranch.Focus();
                });
                EnableDisable(true);
                ReadOnly(false);
                // These lines must follow ReadOnly(false) and EnableDisable(true), which had just
                // unlocked all three controls.
                ccboFromBranch.IsReadOnly = dtValidaty.IsReadOnly = true;
                ccboFromBranch.IsEnabled = dtValidaty.IsEnabled = false;
                myPager.IsEnabled = false;
            }
            else
                MessageHelper.Show("No record to Edit.");
        }

        /// <summary>
        /// Delete uses the same path as Save with CurrCRUDState "Deleted". The service receives the
        /// displayed branch texts, and Validations still requires both to be non-empty.
        /// </summary>
        void btnBasic_DeleteClick(object sender, BasicButtonArgs e)
        {
           SaveClick();
        }

        /// <summary>
        /// The new pager value is used as a row number and looked up in the cached list. No service
        /// call is made.
        /// </summary>
        void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue;
            FetchRecords(ln_RecNo);
        }

        #endregion

        #region Search Events and Functions

        /// <summary>
        /// The radio button's content, such as "All", "0-9" or a letter, becomes the filter.
        /// Setting searchcount to 1 lets the search callback fill the grid. The handler is attached
        /// again after the request starts, which pairs with the removals in the search callback and
        /// in frmSearch_Closed.
        /// </summary>
        void frmsearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                searchcount = 1;
                searchFilter = ((System.Windows.Controls.ContentControl)(sender)).Content.ToString();
                SearchClick(searchFilter);
                frmsearch.RadioButtonChecked += new EventHandler(frmsearch_RadioButtonChecked);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Removing and then re-adding SearchDone leaves one subscription if one existed, and
        /// restores it if none did. Clearing the columns and filter lets the next open start with
        /// an empty grid.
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
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Runs only when the window reports completed work and a row is focused. The selected
        /// record is bound, and the pager is moved to its NROWNUMBER.
        /// </summary>
        private void frmsearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    if (frmsearch.GridControl.View.FocusedRowHandle >= 0)
                    {
                        Model.getPaymentDetermination _list = ((DevExpress.Xpf.Grid.DataControlBase)(frmsearch.GridControl)).SelectedItem as Model.getPaymentDetermination;
                        if (_list.FromBranch == "")
                            MessageHelper.Show("No record has been selected.");
                        else
                        {
                            // Both the pager's pointer and its text box take the chosen row
                            // number, so the next page move continues from this record.
                            myPager._CurrRec = _list.NROWNUMBER;
                            myPager.TxtTop.Text = Convert.ToString(_list.NROWNUMBER);
                            ln_RecNo = myPager._CurrRec;
                            LayoutRoot.DataContext = _list;
                            // The combo texts are set explicitly as well as the DataContext, the
                            // same as in the other binding paths.
                            ccboFromBranch.Text = _list.FromBranch;
                            ccboToBranch.Text = _list.ToBranch;
                        }
                        if (_list != null)
                            frmsearch.Hide();
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Opens the search window with columns and the radio handler in place. No data is
        /// requested here, so the grid stays empty until a radio button is chosen.
        /// </summary>
        void SearchClick()
        {
            try
            {
                CreateSearchWindow();
                frmsearch.Title = "Account Search";
                frmsearch.Columns.Clear();
                frmsearch.RadioButtonChecked += new EventHandler(frmsearch_RadioButtonChecked);
                frmsearch.GridControl.FilterString = string.Empty;
                frmsearch.ShowDialog();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Builds four columns. NROWNUMBER is hidden but carried in each row so that
        /// frmsearch_SearchDone can sync the pager.
        /// </summary>
        private void CreateSearchWindow()
        {
            try
            {
                frmsearch.Columns.Clear();
                frmsearch.Title = "Account Search";
                FieldHeader = "From Branch|To Branch|Validity Dtae|NrowNumber";
                FieldName = "FromBranch|ToBranch|ValidityDate|NROWNUMBER";
                ColumnVisible = "Y|Y|Y|N";
                ColumnWidth = "100|100|100|100";
                DataType = "C|C|DT|N";
                ColumnSummary = "N|N|N|N";
                generateCol = new SearchBox();
                generateCol.ShowColumnChooser(false);
                generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, frmsearch.GridControl);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// An empty filter only hides the loading panel. Any other filter fetches all records with
        /// the "Search" state and filters them on the client.
        /// </summary>
        void SearchClick(string searchFilter)//Calling at Radiobutton Check change
        {
            if (searchFilter != "")
            {
                CreateSearchWindow();
                frmsearch.GridControl.ShowLoadingPanel = true;
                 mclient=ServiceFactory.CreateMasterClient();
                // The lambda is attached to a newly created client, so each request gets its own
                // completion handler.
                mclient.GetExceptionalDealerBranchCompleted+=new EventHandler<MasterProxy.GetExceptionalDealerBranchCompletedEventArgs>((src,e)=> {
                    _listcontainer = new List<Model.ListContainer>();
                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _listcontainer))
                    {
                        // Results are applied only while searchcount is 1, that is for the first
                        // reply after a radio pick. Setting searchcount to 2 afterwards makes
                        // later replies ignored.
                        if (searchcount == 1)
                        {
                            deriv = DeCompressor.Execute<List<Model.getPaymentDetermination>>(_listcontainer[0].ListItem);
                            if (deriv.Count > 0)
                            {
                                frmsearch.Columns.Clear();
                                CreateSearchWindow();
                                if (deriv.Count > 0)
                                {
                                    if (searchFilter.Equals("All"))
                                        frmsearch.ItemsSource = deriv;
                                    else if (searchFilter.Equals("0-9"))
                                    {
                                        // Keeps records whose From Branch begins with a character
                                        // outside 'A'–'Z' (codes 65–90). For example, "1AB" (49)
                                        // and "d01" (100) are kept, but "D01" (68) is not. The
                                        // results are sorted by From Branch.
                                        var p1 = from p in deriv
                                                 let AsciNo = (int)p.FromBranch.Substring(0, 1).ToCharArray().First()
                                                 where (AsciNo < 65 || AsciNo > 90)
                                                 orderby p.FromBranch
                                                 select p;
                                        frmsearch.ItemsSource = p1.ToList();
                                    }
                                    else
                                    {
                                        // StartsWith here is case-sensitive, so "B" matches "B12"
                                        // but not "b12". The results are sorted by From Branch.
                                        var p1 = from p in deriv
                                                 where p.FromBranch.StartsWith(searchFilter)
                                                 orderby p.FromBranch
                                                 select p;
                                        frmsearch.ItemsSource = p1.ToList();
                                    }
                                    searchcount = 2;
                                }
                            }
                        }
                    }
                    else
                    {
                        // On an error or an empty reply, "No Data Found" is shown once per search.
                        // It is not shown when the window's refresh button triggered the call.
                        if (searchcount != 2)
                        {
                            if (!frmsearch.IsRefreshClick)
                            {
                                MessageHelper.Show("No Data Found");
                                searchcount = 2;
                            }
                        }
                    }
                    // Every completion, successful or not, removes one radio handler subscription
                    // and hides the loading panel.
                    frmsearch.RadioButtonChecked -= new EventHandler(frmsearch_RadioButtonChecked);
                    frmsearch.GridControl.ShowLoadingPanel = false;
                });                
                // Asks the service for the full list; the filter is applied only in the callback
                // above.
                mclient.GetExceptionalDealerBranchAsync(null, true, "Search", 0);
            }
            else
            {
                frmsearch.GridControl.ShowLoadingPanel = false;
            }
        }
        
        #endregion

        #region User Defined Function

        /// <summary>
        /// Sets the initial view state and loads the records, then maps each toolbar action to a
        /// delegate. Add, Edit and Delete record CurrCRUDState before acting, because SaveClick and
        /// the save callback branch on it. Every delegate returns true.
        /// </summary>
        void LoadData()
        {
            CurrCRUDState = string.Empty; dtValidaty.DateTime = DateTime.Now.Date;
            ReadOnly(true);
            EnableDisable(true);
            FillRecords("Normal");
            _CurrCRUDControl = crud;
            crud.AddFunc = (() =>
            {
                CurrCRUDState = "Inserted";
                btnBasic_AddClick(null, null);
                return true;
            });
            crud.EditFunc = (() =>
            {
                CurrCRUDState = "Updated";
                btnBasic_EditClick(null, null);
                return true;
            });
            crud.DeleteFunc = (() =>
            {
                CurrCRUDState = "Deleted";
                btnBasic_DeleteClick(null, null);
                return true;
            });
            crud.ExcelFunc = (() =>
            {
                ExcelClick();
                return true;
            });
            crud.SearchFunc = (() =>
            {
                SearchClick();
                return true;
            });
            crud.InfoFunc = (() =>
            {
                InfoClick();
                return true;
            });
            crud.SaveFunc = (() =>
            {
                btnBasic_SaveClick(null, null);
                return true;
            });
            // Cancel discards edits by reloading from the service. It locks the fields, resets the
            // pager to record 1 and re-enables it.
            crud.CancelFunc = (() =>
            {
                EnableDisable(true);
                ReadOnly(true);
                FillRecords("Normal");
                ln_RecNo = 1;
                myPager._CurrRec = 1;
                myPager.IsEnabled = true;
                Dispatcher.BeginInvoke(() =>
                {
                    ccboFromBranch.Focus();
                });
                return true;
            });
        }

        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// The service receives the combo texts, the date and CurrCRUDState as the action. If
        /// validation fails, the form state matching CurrCRUDState is restored and the transaction
        /// is cancelled. Any value other than "Inserted" or "Updated", including empty, maps to
        /// Delete.
        /// </summary>
        public void SaveClick()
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
                mclient=ServiceFactory.CreateMasterClient();
                mclient.SetExceptionalDealerBranchCompleted += new EventHandler<MasterProxy.SetExceptionalDealerBranchCompletedEventArgs>(mclient_SetExceptionalDealerBranchCompleted);
                // The displayed texts are sent, not the selected items, so the value shown in each
                // combo is what gets saved.
                mclient.SetExceptionalDealerBranchAsync(ccboFromBranch.Text,ccboToBranch.Text ,dtValidaty.DateTime, Convert.ToString(CurrCRUDState), null);  
            }
            else
            {
                if (CurrCRUDState == "Inserted")
                    crud.CurrFormState = FormStates.Add;
                else if (CurrCRUDState == "Updated")
                    crud.CurrFormState = FormStates.Edit;
                else
                    crud.CurrFormState = FormStates.Delete;
                crud.CancelTransaction();
            }
        }

        /// <summary>
        /// Each entry gives the action, its key chord and a description. Only Add, Edit and Delete
        /// carry a fourth value.
        /// </summary>
        void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "DEALEREXEPTIONALADD" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "DEALEREXEPTIONALEDIT" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "DEALEREXEPTIONALDELETE" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }

        /// <summary>
        /// Three visible columns for the export. ValidityDate is typed "C" here, whereas the search
        /// grid uses "DT".
        /// </summary>
        void GridExcelColumnGenerator()
        {
            try
            {
                grdColumnGenerate.GridControl.FilterString = null;
                grdColumnGenerate.SetFieldHeader(new string[] { "From Branch|To Branch|Validity Date" });
                grdColumnGenerate.SetDataType(new string[] { "C|C|C" });
                grdColumnGenerate.SetFieldName(new string[] { "FromBranch|ToBranch|ValidityDate" });
                grdColumnGenerate.SetColumnVisible(new string[] { "Y|Y|Y" });
                grdColumnGenerate.SetColumnWidth(new string[] { "100|150|150" });
                grdColumnGenerate.SetColumnSummary(new string[] { "N|N|N" });
                grdColumnGenerate.ShowColumnChooser(false);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
                
        /// <summary>
        /// Requires a bound record. The grid must be created and opened before
        /// FillRecords("Excel"), because the callback writes into grdColumnGenerate.
        /// </summary>
        void ExcelClick()
        {
            if (LayoutRoot.DataContext != null)
            {
                grdColumnGenerate = new SearchBox();
                GridExcelColumnGenerator();
                grdColumnGenerate.Open(true);
                FillRecords("Excel");
            }
            else
            {
                MessageHelper.Show("No record found for Export to Excel.");
            }
        }
        
        /// <summary>
        /// Covers all three input controls at once. Edit locks From Branch and the date again after
        /// calling this.
        /// </summary>
        public void ReadOnly(bool Status)
        {
            ccboFromBranch.IsReadOnly = dtValidaty.IsReadOnly = ccboToBranch.IsReadOnly= Status;
        }

        public void EnableDisable(bool status)
        {
            ccboFromBranch.IsEnabled= dtValidaty.IsEnabled =ccboToBranch.IsEnabled= status;
        }

        /// <summary>
        /// cCalledFor is passed both as an argument and as the user state, and the callback reads
        /// the user state to choose between Excel export and on-screen display. FreshEntry is
        /// always true here.
        /// </summary>
        public void FillRecords(string cCalledFor)
        {
            try
            {
                IsLoading = true;
                lcSql = string.Empty;
                bool FreshEntry = true;
                mclient=ServiceFactory.CreateMasterClient();
                mclient.GetExceptionalDealerBranchCompleted += new EventHandler<MasterProxy.GetExceptionalDealerBranchCompletedEventArgs>(mclient_GetExceptionalDealerBranchCompleted);
                mclient.GetExceptionalDealerBranchAsync(null, FreshEntry, cCalledFor, cCalledFor);
            }
            catch(Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Role buttons are applied first, even when the call failed. An empty list clears the
        /// DataContext, so Edit and Excel then show their "No record" messages. An Excel call fills
        /// and exports the grid. A Normal call sizes the pager to e.count and shows the first
        /// record.
        /// </summary>
        void mclient_GetExceptionalDealerBranchCompleted(object sender, MasterProxy.GetExceptionalDealerBranchCompletedEventArgs e)
        {
            Helper.RoleButton(crud, e.RoleButton);
            mclient.GetExceptionalDealerBranchCompleted -= new EventHandler<MasterProxy.GetExceptionalDealerBranchCompletedEventArgs>(mclient_GetExceptionalDealerBranchCompleted);
            _listBranch = new List<Model.ListContainer>();
            _listExceptional =new List<Model.getPaymentDetermination>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _listBranch))
            {
                _listExceptional = DeCompressor.Execute<List<Model.getPaymentDetermination>>(_listBranch[0].ListItem);
                if (_listExceptional.Count == 0)
                {
                    LayoutRoot.DataContext = null;
                }
                else
                {
                    if (e.UserState.Equals("Excel"))
                    {
                        grdColumnGenerate.GridControl.ItemsSource = _listExceptional;
                        string headertext = "Exceptional Dealer Branch for the Financial Year: " + CurrentCompany.FinancialYear + "|";
                        // A non-blank status returned by the export is shown to the user; a blank
                        // one shows nothing.
                        string status = TalteTra.ExportToExcel.ExportDataGrid(grdColumnGenerate.GridControl, "ExceptionalDealerBranch", "ExceptionalDealerBranch", headertext, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);
                        if (!string.IsNullOrWhiteSpace(status))
                            MessageHelper.Show(status, "Export Done");

                    }
                    else
                    {
                        if (_listExceptional.Count > 0)
                            LastRecordNumber = e.count;
                        myPager.InitializePager(LastRecordNumber);
                        myPager.IsEnabled = true;
                        // The whole list becomes the DataContext here, whereas FetchRecords and
                        // search bind a single record.
                        LayoutRoot.DataContext = _listExceptional;
                        ccboFromBranch.Text = _listExceptional[0].FromBranch;
                        ccboToBranch.Text = _listExceptional[0].ToBranch;
                    }
                }
            }
            IsLoading = false;
        }

        /// <summary>
        /// Finds the cached record whose NROWNUMBER equals the requested number. For example, page
        /// 3 binds the record numbered 3. If nothing matches, the screen is unchanged. Before the
        /// first load the list is null, and the resulting exception is only logged.
        /// </summary>
        public void FetchRecords(int? RecordNumber)
        {
            try
            {
                if (_listExceptional.Count > 0)
                {
                    _list = new List<Model.getPaymentDetermination>();
                    _list = _listExceptional.Where(p => p.NROWNUMBER.Equals(RecordNumber)).ToList();
                    if (_list.Count > 0)
                    {
                        ln_RecNo = RecordNumber;
                        myPager._CurrRec = (int)ln_RecNo;
                        LayoutRoot.DataContext =_list[0];
                        ccboFromBranch.Text = _list[0].FromBranch;
                        ccboToBranch.Text = _list[0].ToBranch;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Only the combo texts are checked, From Branch first, so the message points at the first
        /// empty field. The date is not checked, and the same branch in both fields passes.
        /// </summary>
        public bool Validations()
        {
            if (ccboFromBranch.Text == "")
            {
                MessageHelper.Show("From Branch Code cannot be left Empty.", "Message", ccboFromBranch); return false;
            }           
            else if (ccboToBranch.Text == "")
            {
                MessageHelper.Show("To Branch Code cannot be left Empty.", "Message", ccboToBranch); return false;
            }
            else
                return true;
        }
        #endregion

        #region WCF Call Back Events

        /// <summary>
        /// The same list feeds both combo boxes. If the call fails, all three inputs become
        /// read-only.
        /// </summary>
        private void mclient_getBranchCodesCompleted(object sender, MasterProxy.getBranchCodesCompletedEventArgs e)
        {
            mclient.getBranchCodesCompleted -= new EventHandler<MasterProxy.getBranchCodesCompletedEventArgs>(mclient_getBranchCodesCompleted);
            _listBranchCode = new List<Model.getPaymentDetermination>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.getPaymentDetermination>>(e.Result, out _listBranchCode))
            {
                ccboFromBranch.ItemsSource = ccboToBranch.ItemsSource= _listBranchCode;
                IsLoading = false;
            }
            else
            {
                IsLoading = false; ReadOnly(true);
            }
        
        }

        /// <summary>
        /// A null Result with no error counts as success. A non-null Result without an error shows
        /// nothing. After an insert the screen is cleared for the next entry. After an update the
        /// list is reloaded, and after a delete the pager returns to record 1 and the list is
        /// reloaded. On an error, the form state is restored so the action can be retried.
        /// </summary>
        void mclient_SetExceptionalDealerBranchCompleted(object sender, MasterProxy.SetExceptionalDealerBranchCompletedEventArgs e)
        {
            mclient.SetExceptionalDealerBranchCompleted -= new EventHandler<MasterProxy.SetExceptionalDealerBranchCompletedEventArgs>(mclient_SetExceptionalDealerBranchCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Result == null)
                {
                    MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully", "Record", ccboFromBranch);
                    if (CurrCRUDState.ToString() == "Inserted") //clear the screen for Insert 
                    {
                        crud.CurrFormState = FormStates.Add;
                        // This blank record uses DateTime.Now with the time of day, while the Add
                        // handler uses today's date only.
                        LayoutRoot.DataContext = new Model.getPaymentDetermination() {BranchCode ="",ValidityDate= DateTime.Now };
                        crud.CancelTransaction();
                    }
                    else if (CurrCRUDState.ToString() == "Updated")
                    {
                        ReadOnly(true);
                        EnableDisable(true);
                         FillRecords("Normal");
                    }
                    else if(CurrCRUDState.ToString()=="Deleted")
                    {
                         ln_RecNo = 1;
                         myPager._CurrRec = 1;
                         FillRecords("Normal");
                    }
                }
               
            }
            else
            {
                if (CurrCRUDState == "Inserted")
                    crud.CurrFormState = FormStates.Add;
                else if (CurrCRUDState == "Updated")
                    crud.CurrFormState = FormStates.Edit;
                else
                    crud.CurrFormState = FormStates.Delete;
            }
        }
        #endregion

        #region IBaseControl Members
        public string GetTitle()
        {
            return "Exceptional Branch Dealer";
        }

        public Control DefaultFocusableControl
        {
            get { return ccboFromBranch; }
        }

        /// <summary>
        /// Detaches the handlers, aborts the current client and nulls the cached data and controls.
        /// The handlers must be detached first, because the control fields are nulled at the end.
        /// The screen cannot be used after this runs.
        /// </summary>
        public void Dispose()
        {
            myPager.PagerIndexChanged -= new CustomControl.MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            ccboFromBranch.KeyDown -= new KeyEventHandler(ccboBranchHOCode_KeyDown);
            ccboFromBranch.PopupOpened -= new RoutedEventHandler(ccboFromBranch_PopupOpened);
            ccboToBranch.KeyDown -= new KeyEventHandler(ccboBranchHOCode_KeyDown);
            ccboToBranch.PopupOpened -= new RoutedEventHandler(ccboFromBranch_PopupOpened);

            // Search
            if (frmsearch != null)
            {
                frmsearch.Closed -= new EventHandler(frmSearch_Closed);
                frmsearch.RadioButtonChecked -= new EventHandler(frmsearch_RadioButtonChecked);
                frmsearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmsearch_SearchDone);

                frmsearch = null;
            }

            // mclient
            if (mclient != null)
            {
                // Only the client held at this moment is aborted; clients created by earlier calls
                // are not touched.
                mclient.Abort();
                mclient.getBranchCodesCompleted -= new EventHandler<MasterProxy.getBranchCodesCompletedEventArgs>(mclient_getBranchCodesCompleted);
                mclient.GetExceptionalDealerBranchCompleted -= new EventHandler<MasterProxy.GetExceptionalDealerBranchCompletedEventArgs>(mclient_GetExceptionalDealerBranchCompleted);
                mclient.SetExceptionalDealerBranchCompleted -= new EventHandler<MasterProxy.SetExceptionalDealerBranchCompletedEventArgs>(mclient_SetExceptionalDealerBranchCompleted);
                mclient = null;
            }
            _listExceptional = null;
            _listBranchCode = null;
            ccboFromBranch.ItemsSource = null;
            ccboToBranch.ItemsSource = null;
            _listcontainer = null;            
            deriv = null; lstShortcutInfo = null;  
            _list = null;
            _listBranch = null;
            ln_RecNo = null; LastRecordNumber = 0;
            searchcount = 0; ln_RecNo = null; CurrCRUDState = null; searchFilter = null;
            FieldHeader = null; FieldName = null; ColumnVisible = null;
            ColumnWidth = null; DataType = null; ColumnSummary = null;
            str = null; sRepHdr = null; lcSql = null;
            dGrid = null;

            LayoutRoot = null;
            DataContext = null;
            Content = null;
            LayoutRoot = null;
            crud = null; myPager = null; ccboFromBranch = null; ccboToBranch = null;
            dtValidaty = null;
        }
        #endregion
    }
}
