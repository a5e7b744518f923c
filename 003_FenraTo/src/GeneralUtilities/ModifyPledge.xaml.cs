/*
 * Loads the pledge records for one scrip into a grid, lets the user tick rows and choose a new
 * pledge code for each from a drop-down, and sends the ticked rows back to be saved. The
 * constructor wires the navigator's refresh, info and save callbacks, builds the grid columns and
 * the shortcut list, and starts an asynchronous load of pledge codes for the drop-down. Refresh
 * sends the scrip code and binds the returned rows, kept in _MainList, to the grid. Save sends
 * only the ticked rows. The scrip code comes from typing, checked against the company master when
 * the box loses focus, or from a search dialog filtered by radio buttons. Each service call
 * attaches a completed handler, and the shared proxy fields are replaced on each call.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using DevExpress.Utils;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors.Validation.Native;
using DevExpress.Xpf.Grid;
using FenraTo.DayToDayProxy;
using FenraTo.GeneralUtilities;
using FenraTo.MasterProxy;
using Model;

namespace FenraTo.GeneralUtilities
{
    /// <summary>
    /// Interaction logic for ModifyPledge.xaml
    /// </summary>
    public partial class ModifyPledge : BaseControl, IBaseControl
    {
        #region variables
        /// <summary>
        /// A new client is created by each refresh, save and radio-button search, and the completed
        /// handlers detach themselves through this field, so they act on whichever client it holds
        /// when the response arrives.
        /// </summary>
        private MasterProxy.MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// Rebuilt by the radio-button search and by the scrip validation, and each of these
        /// attaches its own completed handler.
        /// </summary>
        private DayToDayProxy.DayToDayServiceClient dayProxy = null;
        private MISReportProxy.MISReportsServiceClient mclient = null;
        /// <summary>
        /// Filled by the company searches; only the first element's ListItem is decoded into
        /// company rows.
        /// </summary>
        private List<ListContainer> mListContainer = new List<ListContainer>();
        private List<GetCashCompanySearch> ListSearchComp = new List<GetCashCompanySearch>();
        /// <summary>
        /// Used in two ways: as the one-item request that carries the scrip code on refresh, and as
        /// the grid's current rows when saving.
        /// </summary>
        private List<modUnMkPledgeStk> mMainList = new List<modUnMkPledgeStk>(); 
        /// <summary>
        /// Rows returned by the last refresh; the grid is bound to this list and the select-all
        /// checkbox walks it.
        /// </summary>
        private List<modUnMkPledgeStk> _MainList = new List<modUnMkPledgeStk>(); 
        /// <summary>
        /// The ticked subset of the grid rows that is sent on save.
        /// </summary>
        private List<modUnMkPledgeStk> TempList = new List<modUnMkPledgeStk>(); 
        private List<PledgeUnpledgeSC> lstCode = null;
        private List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// One dialog instance is reused across opens, and its handlers are attached again on each
        /// open.
        /// </summary>
        LDSearchWindow mSearchBox = new LDSearchWindow();
        SearchBox gridColGenerate = new SearchBox();
        SearchBox mBrowseBox = new SearchBox();
        /// <summary>
        /// Pipe-separated column specs: the same position in each of the six strings describes one
        /// column, for example the fourth entries "Pledge Code", "cPledgeCode", "C", "100", "Y" and
        /// "N".
        /// </summary>
        private string lcFieldHeader = string.Empty;
        private string lcFieldName = string.Empty;
        private string lcDataType = string.Empty;
        private string lcColumnWidth = string.Empty;
        private string lcColumnVisible = string.Empty;
        private string lcColumnSummary = string.Empty;
        ComboBoxEditSettings ccboPledgeeCode = new ComboBoxEditSettings();
        #endregion
        /// <summary>
        /// GridcolGenerator clears and rebuilds the columns, so it has to run before the
        /// pledge-code response assigns the drop-down to the cPledgeCode column; FillPledgeCode is
        /// asynchronous and called last, so that column exists by then.
        /// </summary>
        public ModifyPledge()
        {
            InitializeComponent();
            CrudCall();
            GridcolGenerator();
            ShortcutBind();
            FillPledgeCode();
        }
        private void FillPledgeCode()
        {
            IsLoading = true;
            mclient = ServiceFactory.CreateMISReportsClient();
            mclient.getPledgeCodeCompleted += mclient_getPledgeCodeCompleted;
            mclient.getPledgeCodeAsync();
        }
        /// <summary>
        /// Clears the busy flag first, then builds the drop-down only when the call succeeded and
        /// returned at least one code; an empty or failed result leaves the pledge code column with
        /// its default editor.
        /// </summary>
        void mclient_getPledgeCodeCompleted(object sender, MISReportProxy.getPledgeCodeCompletedEventArgs e)
        {
            IsLoading = false;
            try
            {
                lstCode = new List<PledgeUnpledgeSC>();
                // Because of the short-circuit, Execute decodes the result only after ErrorHandle
                // accepts the error state.
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, e.Error, out lstCode))
                {
                    if (lstCode != null && lstCode.Count > 0)
                    {
                        ccboPledgeeCode = new ComboBoxEditSettings();
                        // Display and value are both the code, so choosing an entry writes the
                        // code text itself into the row's cPledgeCode.
                        ccboPledgeeCode.DisplayMember = "CPLEDGEECODE";
                        ccboPledgeeCode.ValueMember = "CPLEDGEECODE";
                        ccboPledgeeCode.ItemsSource = lstCode;
                        ccboPledgeeCode.AutoComplete = true;
                        ccboPledgeeCode.ImmediatePopup = true;
                        // The lookup key must match the field name given in GridcolGenerator.
                        grdUnMkPledgeStk.Columns["cPledgeCode"].EditSettings = ccboPledgeeCode;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        private void GridcolGenerator()
        {
            grdUnMkPledgeStk.Columns.Clear();
            gridColGenerate = new SearchBox();
            lcFieldHeader = "Select|Trans.No|Client Code|Pledge Code|Pledge Qty.";
            lcFieldName = "NSelect|nTransactionNo|cclientcode|cPledgeCode|nPledgeqty";
            lcDataType = "K|N|C|C|N2";
            lcColumnWidth = "70|100|100|100|100";
            lcColumnVisible = "Y|Y|Y|Y|Y";
            lcColumnSummary = "N|N|N|N|N";
            gridColGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, grdUnMkPledgeStk, string.Empty, false, string.Empty, string.Empty);
            // Only the Select column is made editable here; editing of the pledge code column is
            // switched on and off per row by the cell and focus handlers.
            grdUnMkPledgeStk.Columns["NSelect"].AllowEditing = DefaultBoolean.True;
            grdUnMkPledgeStk.Columns["NSelect"].HeaderTemplate = this.Resources["gridHeaderTemplate"] as DataTemplate;
        }
        private void CrudCall()
        {
            // Each callback returns true whether or not the action went ahead.
            navCrud.RefreshFunc = new System.Func<bool>(RefreshClick);
            navCrud.InfoFunc = new System.Func<bool>(InfoClick);
            navCrud.SaveFunc = new System.Func<bool>(Saveclick);
        }
        /// <summary>
        /// Reads the rows back from the grid's ItemsSource; if that source is not a List of
        /// modUnMkPledgeStk, the cast gives null and the no-data message is shown. Whole row
        /// objects are sent, so each row's cPledgeCode and the cEditFlag set by the cell handler
        /// travel with it.
        /// </summary>
        private bool Saveclick()
        {
            try
            {
                _MasterProxy = ServiceFactory.CreateMasterClient();
                mMainList = grdUnMkPledgeStk.ItemsSource as List<modUnMkPledgeStk>;
                TempList = new List<modUnMkPledgeStk>();
                if (mMainList != null && mMainList.Count > 0)
                {
                    // For example, with three loaded rows of which two are ticked, TempList holds
                    // those two and only they are sent.
                    TempList = mMainList.Where(item => item.NSelect == true).ToList();
                    if (TempList != null && TempList.Count > 0)
                    {
                        IsLoading = true;
                        // Attached on each save and detached again in the completed handler, so
                        // repeated saves do not stack handlers.
                        _MasterProxy.SaveModifyPledgeeCodeCompleted += _MasterProxy_SaveModifyPledgeeCodeCompleted;
                        _MasterProxy.SaveModifyPledgeeCodeAsync(TempList);
                    }
                    else
                        MessageHelper.Show("Please select at least one record", "Message");
                }
                else
                    MessageHelper.Show("No Data found for Save", "Message");
            }
            catch (Exception exc)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            return true;
        }
        /// <summary>
        /// When there is no error, the server's result is shown as a message. The grid is not
        /// reloaded, so the ticks and codes stay on screen.
        /// </summary>
        void _MasterProxy_SaveModifyPledgeeCodeCompleted(object sender, SaveModifyPledgeeCodeCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                _MasterProxy.SaveModifyPledgeeCodeCompleted -= _MasterProxy_SaveModifyPledgeeCodeCompleted;
                if (DeCompressor.ErrorHandle(e.Error, string.Empty))
                {
                    MessageHelper.Show(e.Result.ToString());
                }
            }
            catch (Exception exc)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        private bool InfoClick()
        {
            ShowShortcutKeyInfo = true;
            return true;
        }
        /// <summary>
        /// Supplies the rows for the shortcut info panel and marks the navigator as the current
        /// action control for this screen.
        /// </summary>
        private void ShortcutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
            _CurrActionControl = navCrud;
        }
        /// <summary>
        /// Needs a scrip code in leScrip. The request is a list holding one modUnMkPledgeStk with
        /// only cScripcode set; scrip "ABC" becomes [{cScripcode = "ABC"}].
        /// </summary>
        private bool RefreshClick()
        {
            try
            {
                if (string.IsNullOrWhiteSpace(leScrip.DisplayText))
                    MessageHelper.Show("Scrip code can not be left empty", "Message", leScrip);
                else
                {
                    IsLoading = true;
                    mMainList = new List<modUnMkPledgeStk>();
                    mMainList.Add(new modUnMkPledgeStk
                    {
                        cScripcode = leScrip.DisplayText
                    });
                    _MasterProxy = ServiceFactory.CreateMasterClient();
                    _MasterProxy.submodifyPledgeCompleted += _MasterProxy_submodifyPledgeCompleted;
                    _MasterProxy.submodifyPledgeAsync(mMainList);
                }
            }
            catch (Exception exc)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            return true;
        }
        /// <summary>
        /// The grid is emptied before decoding, so after a failed call it stays empty. _MainList is
        /// replaced by the new rows, so later select-all changes apply to them.
        /// </summary>
        void _MasterProxy_submodifyPledgeCompleted(object sender, submodifyPledgeCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                _MasterProxy.submodifyPledgeCompleted -= _MasterProxy_submodifyPledgeCompleted;
                grdUnMkPledgeStk.ItemsSource = null;
                _MainList = new List<modUnMkPledgeStk>();
                if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute(e.Result, e.Error, out _MainList))
                {
                    if (_MainList.Count > 0)
                    {
                        grdUnMkPledgeStk.ItemsSource = _MainList;
                    }
                    else
                        MessageHelper.Show("Details does not exist", "Message");
                }
            }
            catch (Exception exc)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Rebuilds the dialog's columns and clears its rows, so nothing is listed until a radio
        /// button is chosen. ShowDialog blocks until the dialog closes.
        /// </summary>
        private void btnUDS_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            ScripColumnGenerator();
            mSearchBox.ItemsSource = null;
            mSearchBox.Title = "Account Search";
            // Added on every click. The Closed and SearchDone handlers remove their own
            // subscriptions.
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.Closed += new System.EventHandler(mSearchBox_Closed);
            mSearchBox.RadioButtonChecked += new System.EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.ShowDialog();
        }


        /// <summary>
        /// Two columns; COMPANYCODE of the chosen row is what ends up in leScrip. The title set
        /// here is overwritten by btnUDS_Click on open.
        /// </summary>
        public void ScripColumnGenerator()
        {
            try
            {
                mSearchBox.Columns.Clear();
                mSearchBox.Title = "Range Search Window";
                string lcColumnHeaderName = "Company Code|Company Name";
                string lcColumnFieldName = "COMPANYCODE|TELNOFEN";
                string lcColumnVisible = "Y|Y";
                string lcColumnWidth = "100|250";
                string lcColumnDataType = "C|C";
                string lcColumnFixed = "N|N";
                mBrowseBox.Generate(lcColumnHeaderName, lcColumnFieldName, lcColumnVisible, lcColumnWidth, lcColumnDataType, lcColumnFixed, mSearchBox.GridControl, string.Empty, false, string.Empty, string.Empty);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The caption of the clicked radio button decides the filter fragment sent as the only
        /// argument. "Refresh" and "Confirm" send nothing. "All" sends an empty fragment. "0-9"
        /// matches fibsacct values whose first character is outside ASCII 65 to 90, the letters A
        /// to Z. Any other caption, such as "B", yields " and fibsacct like 'B%' ".
        /// </summary>
        private void mSearchBox_RadioButtonChecked(object sender, System.EventArgs e)
        {
            _MasterProxy = ServiceFactory.CreateMasterClient();
            dayProxy = ServiceFactory.CreateDayToDayClient();
            string lcAlphabet = string.Empty;
            mSearchBox.RadioButtonChecked += new System.EventHandler(mSearchBox_RadioButtonChecked);
            string rdo = ((ContentControl)sender).Content.ToString();
            if (rdo != "Refresh" && rdo != "Confirm")
            {
                if (rdo == "All")
                    lcAlphabet = string.Empty;
                else if (rdo == "0-9")
                    lcAlphabet = " and (ascii(Substr(fibsacct, 1,1)) < 65 or ascii(Substr(fibsacct, 1,1)) > 90)";
                else
                    lcAlphabet = " and fibsacct like '" + rdo + "%' ";

                // Stays on until the completed handler turns it off, which happens whether or not
                // the call succeeded.
                mSearchBox.GridControl.ShowLoadingPanel = true;
                dayProxy.SearchCashCompanyMasterCompleted += new System.EventHandler<FenraTo.DayToDayProxy.SearchCashCompanyMasterCompletedEventArgs>(dayProxy_SearchCashCompanyMasterCompleted);
                dayProxy.SearchCashCompanyMasterAsync(lcAlphabet);

                mSearchBox.RadioButtonChecked -= new System.EventHandler(mSearchBox_RadioButtonChecked);
            }
        }

        /// <summary>
        /// Runs only when focus leaves the box with non-blank text. The code is checked against
        /// Oowncode with single quotes doubled, so O'X is sent as O''X.
        /// </summary>
        private void leScrip_Validate(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == UpdateEditorSource.LostFocus && !string.IsNullOrWhiteSpace(leScrip.Text))
            {
                IsLoading = true;
                dayProxy = ServiceFactory.CreateDayToDayClient();
                dayProxy.SearchCashCompanyMasterCompleted += new System.EventHandler<FenraTo.DayToDayProxy.SearchCashCompanyMasterCompletedEventArgs>(dayProxy_SearchCashCompanyMasterCompleted1);
                dayProxy.SearchCashCompanyMasterAsync("and Company.Oowncode='" + leScrip.DisplayText.Replace("'", "''") + "'");
            }
        }

        /// <summary>
        /// When no company matches, it warns and clears the box, so a later refresh stops at the
        /// empty-scrip check.
        /// </summary>
        private void dayProxy_SearchCashCompanyMasterCompleted1(object sender, FenraTo.DayToDayProxy.SearchCashCompanyMasterCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute(e.Result, out mListContainer, true, string.Empty, string.Empty))
            {
                ListSearchComp = DeCompressor.Execute<List<GetCashCompanySearch>>(mListContainer[0].ListItem, string.Empty);
                if (ListSearchComp.Count == 0)
                {
                    MessageHelper.Show("Scrip Code does not exist", "Message", leScrip);
                    leScrip.Text = string.Empty;
                }
            }
        }

        /// <summary>
        /// Columns are regenerated before binding so the dialog grid shows the company code and
        /// name. An empty result clears the rows and reports that nothing was found.
        /// </summary>
        private void dayProxy_SearchCashCompanyMasterCompleted(object sender, FenraTo.DayToDayProxy.SearchCashCompanyMasterCompletedEventArgs e)
        {
            if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute(e.Result, out mListContainer, true, string.Empty, string.Empty))
            {
                ListSearchComp = DeCompressor.Execute<List<GetCashCompanySearch>>(mListContainer[0].ListItem, string.Empty);
                mSearchBox.Columns.Clear();
                ScripColumnGenerator();
                if (ListSearchComp.Count > 0)
                    mSearchBox.ItemsSource = ListSearchComp;
                else
                {
                    mSearchBox.ItemsSource = null;
                    MessageHelper.Show("No Data Found for Selection");
                }
            }
            // Outside the success check, so the loading panel is hidden even after an error.
            mSearchBox.GridControl.ShowLoadingPanel = false;
        }

        /// <summary>
        /// Hides the reused dialog and drops this open's radio and close subscriptions, so the next
        /// open starts from a fresh set.
        /// </summary>
        private void mSearchBox_Closed(object sender, System.EventArgs e)
        {
            mSearchBox.Hide();
            mSearchBox.RadioButtonChecked -= new System.EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.Closed -= new System.EventHandler(mSearchBox_Closed);
        }
        /// <summary>
        /// Acts only when the dialog reports completed work. It copies the selected row's company
        /// code into leScrip and then detaches the handlers attached on open.
        /// </summary>
        private void mSearchBox_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork == true)
                {
                    leScrip.Text = string.Empty;
                    GetCashCompanySearch drv = (mSearchBox.GridControl.SelectedItem as GetCashCompanySearch);
                    leScrip.Text = drv.COMPANYCODE;
                    mSearchBox.Hide();
                    completedWork = false;
                    mSearchBox.RadioButtonChecked -= new System.EventHandler(mSearchBox_RadioButtonChecked);
                    mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Ticking Select makes the pledge code column editable, moves to it and marks the row with
        /// cEditFlag "Y". Unticking sets "N" and locks the column. AllowEditing applies to the
        /// whole column, so the focus handler resets it for each row.
        /// </summary>
        private void gVUnMkPlStk_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            if (e.Column == null) return;
            var focusedrow = e.Row as modUnMkPledgeStk;
            if (focusedrow == null) return;
            if (grdUnMkPledgeStk.ItemsSource != null)
            {
                if (e.Column.FieldName == "NSelect")
                {
                    if (focusedrow.NSelect == true && grdUnMkPledgeStk.ItemsSource != null)
                    {
                        grdUnMkPledgeStk.Columns["cPledgeCode"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdUnMkPledgeStk.CurrentColumn = grdUnMkPledgeStk.Columns["cPledgeCode"];
                        // Deferred through the dispatcher so the pledge code editor opens after
                        // the current checkbox edit has finished.
                        this.Dispatcher.BeginInvoke(() =>
                        {
                            gVUnMkPlStk.ShowEditor("cPledgeCode");
                        });
                        focusedrow.cEditFlag = "Y";
                    }
                    else
                    {
                        focusedrow.cEditFlag = "N";
                        grdUnMkPledgeStk.Columns["cPledgeCode"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }
                }

                // Runs after a change in any column and pushes the edited value into the row
                // object.
                gVUnMkPlStk.CommitEditing();
            }
        }

        /// <summary>
        /// Matches the column-wide AllowEditing to the newly focused row: ticked rows can have
        /// their pledge code edited, unticked rows cannot.
        /// </summary>
        private void gVUnMkPlStk_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
            var focusedrow = e.NewRow as modUnMkPledgeStk;
            if (focusedrow == null) return;
            if (focusedrow.NSelect == true)
                grdUnMkPledgeStk.Columns["cPledgeCode"].AllowEditing = DefaultBoolean.True;
            else
                grdUnMkPledgeStk.Columns["cPledgeCode"].AllowEditing = DefaultBoolean.False;
        }

        /// <summary>
        /// Sets NSelect on every row of _MainList to match the header checkbox. Setting ItemsSource
        /// to null and then back to the list makes the grid read the changed values again.
        /// </summary>
        private void chkSelect_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue == true && grdUnMkPledgeStk.ItemsSource != null)
            {
                foreach (modUnMkPledgeStk modUnMkPledgeStk in _MainList)
                {
                    modUnMkPledgeStk item = modUnMkPledgeStk;
                    item.NSelect = true;
                }
            }
            else
            {
                foreach (modUnMkPledgeStk modUnMkPledgeStk in _MainList)
                {
                    modUnMkPledgeStk item = modUnMkPledgeStk;
                    item.NSelect = false;
                }
            }
            grdUnMkPledgeStk.ItemsSource = null;
            grdUnMkPledgeStk.ItemsSource = _MainList;
        }
        public string GetTitle()
        {
            return "Modify Pledge";
        }

        public Control DefaultFocusableControl
        {
            get { return null; }
        }

        /// <summary>
        /// Aborts each service client, detaches its completed handlers and drops the reference. It
        /// then unhooks the dialog and grid-view handlers and clears the lists, so the object
        /// cannot be used afterwards.
        /// </summary>
        public void Dispose()
        {
            if (_MasterProxy != null)
            {
                _MasterProxy.Abort();
                _MasterProxy.submodifyPledgeCompleted -= _MasterProxy_submodifyPledgeCompleted;
                _MasterProxy.SaveModifyPledgeeCodeCompleted -= _MasterProxy_SaveModifyPledgeeCodeCompleted;
                _MasterProxy = null;
            }
            if (dayProxy != null)
            {
                dayProxy.Abort();
                dayProxy.SearchCashCompanyMasterCompleted -= dayProxy_SearchCashCompanyMasterCompleted;
                dayProxy = null;
            }
            if (mclient != null)
            {
                mclient.Abort();
                mclient.getPledgeCodeCompleted -= mclient_getPledgeCodeCompleted;
                mclient = null;
            }

            if (mSearchBox != null)
            {
                mSearchBox.SearchDone -= mSearchBox_SearchDone;
                mSearchBox.Closed -= mSearchBox_Closed;
                mSearchBox.RadioButtonChecked -= mSearchBox_RadioButtonChecked;
                mSearchBox = null;
            }
            ccboPledgeeCode = null;
            // The grid-view handlers are removed before the view reference is cleared, because
            // they cannot be reached through it afterwards.
            gVUnMkPlStk.CellValueChanged -= gVUnMkPlStk_CellValueChanged;
            gVUnMkPlStk.FocusedRowChanged -= gVUnMkPlStk_FocusedRowChanged;
            gVUnMkPlStk = null;
            grdUnMkPledgeStk = null;
            lstCode = null;
            mSearchBox = null;
            mBrowseBox = null;
            mListContainer = null;
            ListSearchComp = null;
            mMainList = TempList = null;
            lstShortcutInfo = null;
            lcFieldHeader = lcFieldName = lcDataType = lcColumnWidth = lcColumnVisible = lcColumnSummary = string.Empty;
            gridColGenerate = null;
        }
    }
}
