using System;

using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using DevExpress.Xpf.Grid;
using AppControls;
using System.Collections.Generic;
using System.ServiceModel;

using FenraTo;
using Model;
using FenraTo.LDErrorWriter;
using System.Windows.Threading;
using System.Linq;
using TalteTra;
using DevExpress.Xpf.Editors;
using System.Globalization;

namespace FenraTo.GeneralUtilities
{
    public partial class Globaloffset : BaseControl, IBaseControl
    {

        #region Global variable declaration

        /// <summary>
        /// Current service client; replaced on each request, and completion handlers read this
        /// field when they detach, so it refers to whichever client was created last.
        /// </summary>
        private FenraTo.AddonProxy.AddonServiceClient mClient = null;
        /// <summary>
        /// Separate client for the option-history calls sent on Excel and Browse clicks, so they do
        /// not replace the client in mClient.
        /// </summary>
        private FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Browse/Excel grid window, created anew by each BrowseClick or ExcelClick; FillRecords
        /// and the load handlers fill its grid, so it must exist before FillRecords runs with
        /// "Browse" or "Excel".
        /// </summary>
        private SearchBox mSearchBox = null;
        /// <summary>
        /// Column builder used only to lay out the account search grid in
        /// SearchGridColumnGenerator.
        /// </summary>
        private SearchBox generateCol = null;

        /// <summary>
        /// Combo whose popup AllLook_KeyDown opens and closes with the space key.
        /// </summary>
        ComboBoxEdit objLookup = new ComboBoxEdit();
        /// <summary>
        /// Client search window; btnUDS_Click replaces this instance on every click, and the
        /// client-list handler fills its grid.
        /// </summary>
        LDSearchWindow UdsSearch = new LDSearchWindow();
        SearchBox _SearchGrid = null;

        /// <summary>
        /// Exchange list from the lookup response; both exchange combos share it, so equal
        /// SelectedIndex values mean the same exchange.
        /// </summary>
        List<Model.getExchangemaster> Exchange;
        /// <summary>
        /// Narration rows from the lookup response; ccboNarrationcode_SelectedIndexChanged looks up
        /// the four lines here by CODE.
        /// </summary>
        List<Model.getNarrationmaster> _Narration;
        List<Model.SeriesmasterSC> Series;
        /// <summary>
        /// OrderPref, ExchMast and OffsetAc hold the three result lists of the validation response,
        /// in container order 0, 1 and 2.
        /// </summary>
        List<Model.GetValidData> OrderPref;
        List<Model.GetValidData> ExchMast;
        List<Model.GetValidData> OffsetAc;

        /// <summary>
        /// Offset-account search window; created only when the option is not "brHRTBlockDe2583", so
        /// it stays null in HRT mode.
        /// </summary>
        LDSearchWindow frmSearch = null;
        /// <summary>
        /// Accounts returned by getOffSetAccDetails; both the account search and the offset-account
        /// lost-focus check write into this list.
        /// </summary>
        List<Model.GetGlobalOffsetAc> listData = null;
        List<Model.GetGlobalOffsetAc> loOffsetList = null;
        /// <summary>
        /// Rows of the last full load from FillRecords or the HRT load handler; its first row is
        /// bound to the form on a normal load.
        /// </summary>
        List<Model.GlobaloffsetMaster> GlobalOffsetMasterList = null;

        /// <summary>
        /// Single-row result of FetchingRecord, used when the pager moves.
        /// </summary>
        List<Model.GlobaloffsetMaster> mGlobalOffset = null;
        Model.GetGlobalOffsetAc oSelectedClient = null;
        /// <summary>
        /// Parameter object last built by Assign and sent with insert, update or delete requests.
        /// </summary>
        Model.GlobalOffsetMasterParam GlobalOffsetParam;

        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Client rows returned by getClientlisttable, shown in the client search grid or copied
        /// into the client fields.
        /// </summary>
        List<Model.getClientlisttable> ListOffset = new List<Model.getClientlisttable>();
        /// <summary>
        /// Container list from the lookup and validation responses; handlers read its entries by
        /// fixed index, so the server's order matters.
        /// </summary>
        List<Model.ListContainer> mContainer = null;

        Model.getNarrationmaster mboj = null;

        private string CurrCRUDState = string.Empty;

        /// <summary>
        /// Pager position, one-based; nullable because the pager event and FetchingRecord pass an
        /// int?.
        /// </summary>
        private int? CurrentRecordNumber = 1;
        /// <summary>
        /// Total row count reported by the server; after an insert the pager is reset to this value
        /// plus one.
        /// </summary>
        private int MaxRecordNumber = 0;
        /// <summary>
        /// Past-tense word ("Inserted", "Updated", "Deleted") placed into the success message and
        /// sent with the update request.
        /// </summary>
        private string lcAction = string.Empty;
        private string FirmNumber = string.Empty;

        /// <summary>
        /// Set by the load handlers when the server returns no rows; Edit, Delete and Browse refuse
        /// to run while it is true.
        /// </summary>
        public bool IsNoDataFound { get; set; } = false;

        /// <summary>
        /// Operation word "Insert", "Update" or "Delete"; Assign and the update handlers choose
        /// their branch from it.
        /// </summary>
        private string str = string.Empty;

        private string lcOffSetAc = string.Empty;
        private string FieldHeader = string.Empty;
        private string FieldName = string.Empty;
        private string ColumnVisible = string.Empty;
        private string ColumnWidth = string.Empty;
        private string DataType = string.Empty;
        private string ColumnSummary = string.Empty;
        int lnOrderPreference = 0;
        /// <summary>
        /// Set when a validation check in mClient_GetDataValidationCompleted rejects the save, so
        /// the update request is not sent.
        /// </summary>
        private bool llErrorOccured = false;

        private string lcFirstExchange = string.Empty;
        private string lcSecondExchange = string.Empty;
        /// <summary>
        /// Caption of the radio button pressed in a search window; cleared before use in the client
        /// search, so its Refresh request passes an empty string.
        /// </summary>
        private string tcSubString = string.Empty;
        /// <summary>
        /// Option string passed to the constructor; every mode check compares against it.
        /// </summary>
        private string tcOption = string.Empty;
        string sRepHdr = string.Empty; string lcStr = string.Empty;
        private string lcFilter = string.Empty;
        /// <summary>
        /// Pipe-separated column specs for the client search grid, rebuilt by
        /// UDSGridColumnGenerator.
        /// </summary>
        private string lcFieldHeader = string.Empty; private string lcFieldName = string.Empty; private string lnColumnWidth = string.Empty; private string lcDataType = string.Empty; private string lcColumnVisible = string.Empty; private string lcColumnSummary = string.Empty;
        #endregion

        #region "Constructor (BaseControl)"

        #region constructor_globaloffset
        public Globaloffset(string tcOptionType)
        {
            // The named controls must exist before the rest of the constructor touches them, so
            // component setup runs first.
            InitializeComponent();
            // Stored before ShortCutBind and FillRecords because both branch on the option.
            tcOption = tcOptionType;

            ShortCutBind();//Please Dont Remove this
            // Starts loading the first page; its handler binds the first row and sets up the
            // pager.
            FillRecords("Normal");
            ButtonEvents();
            // HRT mode hides the series, exchange, offset-account and criteria groups and shows
            // the entry-date, account, product and narration groups.
            if (tcOption == "brHRTBlockDe2583")
            {
                // The chained assignment gives every listed element the same Collapsed value.
                lytSeriesDtls.Visibility = lytgExchDtls.Visibility = lblOffsetAc.Visibility = lytgOtherCriteria1.Visibility = lytgOtherCriteria2.Visibility = System.Windows.Visibility.Collapsed;
                lytgEntryDate.Visibility = lytgAccountDtls.Visibility = lytgProductDetails.Visibility = lytNarrationDtls.Visibility = Visibility.Visible;
                lytgNarration.Visibility = lblNarration2.Visibility = lblNarration3.Visibility = lblNarration4.Visibility = System.Windows.Visibility.Collapsed;
                // Search is hidden because frmSearch is only created in the other branch, and the
                // search button opens frmSearch.
                crud.ShowSearch = false;
            }
            else
            {
                // Offset mode keeps Excel off until an Add or Edit, or an account search
                // returning, turns it on.
                lblNarration.Width = 271; lblNarration1.Width = 256;
                crud.SetEnable(ButtonType.btnExcel, false);
                // One search window is kept for the screen's lifetime; its handlers are wired once
                // here.
                frmSearch = new LDSearchWindow();
                frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                frmSearch.Closed += new EventHandler(frmSearch_Closed);
            }            
            // Replaces the client FillRecords created; that earlier request still completes
            // through the handler attached to the earlier object.
            mClient = ServiceFactory.CreateAddonServiceClient();
            // Stays on until mClient_GetOffSetDrCrDetailsCompleted has filled the series,
            // exchange, product and narration combos.
            IsLoading = true;
            mClient.GetOffSetDrCrDetailsCompleted += new EventHandler<AddonProxy.GetOffSetDrCrDetailsCompletedEventArgs>(mClient_GetOffSetDrCrDetailsCompleted);
            mClient.GetOffSetDrCrDetailsAsync(null);
        }
        #endregion constructor_globaloffset

        #region btnBasic_SearchClick
        /// <summary>
        /// Opens the offset-account search; the CRUD bar calls this with null arguments. Results
        /// arrive only when a radio button in the window is pressed, which leads to SearchClick.
        /// </summary>
        private void btnBasic_SearchClick(object sender, BasicButtonArgs e)
        {
            try
            {                
                frmSearch.Title = "Account Search";
                // Each opening attaches the radio handler before the window is shown, so the first
                // letter press can reach SearchClick.
                frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
                frmSearch.ShowDialog();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                // Hides the loading panel so the window does not stay in a loading state after a
                // failure.
                frmSearch.GridControl.ShowLoadingPanel = false;
            }
        }
        #endregion btnBasic_SearchClick

        private void frmSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                tcSubString = string.Empty;
                // The radio button's caption, such as a letter or "All", becomes the filter passed
                // to the account search.
                tcSubString = ((ContentControl)sender).Content.ToString();
                SearchClick(tcSubString);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #region SearchClick
        /// <summary>
        /// Requests accounts matching the radio caption. An empty filter only clears the loading
        /// panel; otherwise the grid is emptied, columns rebuilt and the request sent with an empty
        /// code and the filter, which is the opposite argument order from the lost-focus check.
        /// </summary>
        private void SearchClick(string lcSearchFilter)
        {
            try
            {                
                if (lcSearchFilter != string.Empty)
                {
                    // Columns are rebuilt before the request so the grid layout matches
                    // GetGlobalOffsetAc rows when they arrive.
                    SearchGridColumnGenerator();
                    frmSearch.ItemsSource = null;
                    frmSearch.GridControl.ShowLoadingPanel = true;

                    mClient = ServiceFactory.CreateAddonServiceClient();
                    mClient.getOffSetAccDetailsCompleted += new EventHandler<AddonProxy.getOffSetAccDetailsCompletedEventArgs>(mClient_getOffSetAccDetailsCompleted);
                    mClient.getOffSetAccDetailsAsync(string.Empty, lcSearchFilter);
                    // Excel stays off until mClient_getOffSetAccDetailsCompleted turns it back on.
                    crud.SetEnable(ButtonType.btnExcel, false);
                }
                else
                {
                    frmSearch.GridControl.ShowLoadingPanel = false;
                    crud.SetEnable(ButtonType.btnExcel, false);
                }
            }
            catch (Exception ex)
            {
                frmSearch.GridControl.ShowLoadingPanel = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion SearchClick

        #region frmSearch_SearchDone
        /// <summary>
        /// Takes the focused account from the search grid when the window reports completed work;
        /// with no valid focused row it only hides the window, and when completedWork is false
        /// nothing happens.
        /// </summary>
        void frmSearch_SearchDone(bool completedWork)
        {
            try
            {                
                if (completedWork)
                {
                    if (frmSearch.GridControl.IsValidRowHandle(frmSearch.TableView.FocusedRowHandle))
                    {
                        oSelectedClient = frmSearch.GridControl.SelectedItem as Model.GetGlobalOffsetAc;
                        frmSearch.Hide();                        
                        // Only the client code is copied; the offset-account field holds codes,
                        // and ctxtOffsetAc_LostFocus checks it when focus leaves.
                        ctxtOffsetAc.Text = oSelectedClient.CCLIENTCODE;
                    }
                    else
                        frmSearch.Hide();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion frmSearch_SearchDone

        #region frmSearch_Closed
        /// <summary>
        /// Removing then adding the same handler leaves SearchDone attached once where it was
        /// attached once, and attaches it where it had been lost.
        /// </summary>
        void frmSearch_Closed(object sender, EventArgs e)
        {
            try
            {
                frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion frmSearch_Closed

        #region navPager_PagerIndexChanged
        void navPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {            
            // The pager reports the new one-based position; FetchingRecord asks the server for
            // that single row.
            CurrentRecordNumber = e.NewValue;
            FetchingRecord(CurrentRecordNumber);
        }
        #endregion navPager_PagerIndexChanged

        #region nchkProductselection_EditValueChanged
        private void nchkProductselection_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            // A null IsChecked counts as unchecked, so the category combo is usable only when the
            // box is clearly ticked.
            if (nchkProductselection.IsChecked == true)
            {
                ccboProductcategory.IsEnabled = true;
            }
            else
            {
                ccboProductcategory.IsEnabled = false;
            }
        }
        #endregion nchkProductselection_EditValueChanged

        #region ccboNarrationcode_SelectedIndexChanged
        /// <summary>
        /// Copies the four narration lines of the chosen code into the editable narration boxes; a
        /// SelectedIndex of -1, as when the combo is cleared, is ignored.
        /// </summary>
        private void ccboNarrationcode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (ccboNarrationcode.SelectedIndex != -1)
            {                
                Model.getNarrationmaster ccbonarratonselecteditem = (Model.getNarrationmaster)ccboNarrationcode.SelectedItem;
                mboj = new Model.getNarrationmaster();                
                // The selected item is matched back into _Narration by CODE, so the lines shown
                // come from the lookup list.
                mboj = _Narration.Where(x => x.CODE == ccbonarratonselecteditem.CODE).FirstOrDefault();
                ctxtNarrat1.Text = mboj.NARRATION1;
                ctxtNarrat2.Text = mboj.NARRATION2;
                ctxtNarrat3.Text = mboj.NARRATION3;
                ctxtNarrat4.Text = mboj.NARRATION4;
            }
        }      
        #endregion ccboNarrationcode_SelectedIndexChanged

        #region OkButton_Click
        /// <summary>
        /// Rejects an empty offset account, then rejects equal exchange choices; because both
        /// exchange combos share the Exchange list, equal indexes mean the same exchange, for
        /// example both at 0.
        /// </summary>
        private void OkButton_Click(object sender, BasicButtonArgs e)
        {
            if (String.IsNullOrEmpty(ctxtOffsetAc.Text))
            {
                MessageHelper.Show("Offsetting A/c cannot be Left Empty", "Offsetting Dr-Cr");
                // Cancelling the CRUD transaction returns the bar to the state it had before the
                // attempt.
                crud.CancelTransaction();
            }

            else if (ccboExchange.SelectedIndex == ccboSecondexchange.SelectedIndex)
            {
                MessageHelper.Show("First and Second Exchange cannot be same", "Exchange Problem");
                crud.CancelTransaction();
            }

            else
            {
                Model.SeriesmasterSC mboj = (Model.SeriesmasterSC)(ccboSeries.SelectedItem);
            }
        }
        #endregion OkButton_Click

        #region ccboNarrationcode_KeyDown
        /// <summary>
        /// Space opens the narration popup when closed and closes it when open, so the list can be
        /// used without a mouse.
        /// </summary>
        private void ccboNarrationcode_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (ccboNarrationcode.IsPopupOpen)
                {
                    ccboNarrationcode.ClosePopup();
                }
                else
                {
                    ccboNarrationcode.ShowPopup();
                }
            }
        }
        #endregion ccboNarrationcode_KeyDown

        #region AllLook_KeyDown
        private void AllLook_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (objLookup.IsPopupOpen)
                {
                    objLookup.ClosePopup();
                }
                else
                {
                    objLookup.ShowPopup();
                }
            }
        }
        #endregion AllLook_KeyDown

        #region mSearchBox_GridDoubleClickHandler
        /// <summary>
        /// Shows the browse row that was double-clicked: switches to the first tab, takes the row's
        /// NROWNUMBER as the current record, syncs the pager and binds the row.
        /// </summary>
        void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            Model.GlobaloffsetMaster mboj = mSearchBox.GridControl.SelectedItem as Model.GlobaloffsetMaster;
            if (mboj != null)
            {
                TabControl.SelectedIndex = 0;

                CurrentRecordNumber = mboj.NROWNUMBER;
                // Both the pager's record field and its text box are set, since the pager is moved
                // here without its own event.
                navPager._CurrRec = CurrentRecordNumber.Value;
                navPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                LayoutRoot.DataContext = mboj;

                // The flags come back as strings; only exactly "N" clears a box, so "Y", null or
                // any other value ticks it. The same four flags are applied this way in
                // FetchingRecord and the HRT load handler.
                if (mboj.NIGNOREBILLTOBILL == "N")
                {
                    nchkBilltobillclient.IsChecked = false;
                }
                else
                {
                    nchkBilltobillclient.IsChecked = true;
                }

                if (mboj.NINCLUDEMARGIN == "N")
                {
                    nchkIncludemargineac.IsChecked = false;
                }
                else
                {
                    nchkIncludemargineac.IsChecked = true;
                }

                if (mboj.NONESIDECREDIT == "N")
                {
                    nchkOnesidedcr.IsChecked = false;
                }
                else
                {
                    nchkOnesidedcr.IsChecked = true;
                }

                if (mboj.NPRODUCTSELECTION == "N")
                {
                    nchkProductselection.IsChecked = false;
                }
                else
                {
                    nchkProductselection.IsChecked = true;
                }
            }
        }
        #endregion mSearchBox_GridDoubleClickHandler

        #region ctxtOffsetAc_LostFocus
        /// <summary>
        /// Checks the typed offset account on the server when focus leaves; blank or whitespace
        /// input skips the check.
        /// </summary>
        private void ctxtOffsetAc_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                
                if (!String.IsNullOrWhiteSpace(ctxtOffsetAc.Text))
                {
                    IsLoading = true;
                    lcOffSetAc = ctxtOffsetAc.Text;

                    mClient = ServiceFactory.CreateAddonServiceClient();
                    mClient.getOffSetAccDetailsCompleted += (src, e1) =>
                    {
                        IsLoading = false;
                        // Success needs both a clean error check and a readable result; anything
                        // else shows the "does not exist or not Current Liability" message.
                        if (DeCompressor.ErrorHandle(e1.Error) && DeCompressor.Execute(e1.Result, out loOffsetList))
                        {
                        }
                        else
                        {
                            MessageHelper.Show("Account Code does not exist or does not belong to Current Liability", "Invalid Account", ctxtOffsetAc);
                        }
                    };
                    // The code goes as the first argument with an empty filter, the reverse of
                    // SearchClick, so the server looks up one account.
                    mClient.getOffSetAccDetailsAsync(lcOffSetAc, string.Empty);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion ctxtOffsetAc_LostFocus

        #region cboClientCode_LostFocus
        /// <summary>
        /// Looks up the typed client code on the server and, through the "LostFocus" user state,
        /// lets the completion handler fill the client name.
        /// </summary>
        private void cboClientCode_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                if (!String.IsNullOrEmpty(cboClientCode.Text))
                {
                    IsLoading = true;
                    // Single quotes in the code are doubled inside the quoted literal, so O'NEIL
                    // becomes 'O''NEIL' in the condition text.
                    string lcSubQuery = " and Ldfibs.Oowncode ='" + cboClientCode.Text.Replace("'", "''") + "' ";
                    mClient = ServiceFactory.CreateAddonServiceClient();
                    mClient.getClientlisttableCompleted += new EventHandler<AddonProxy.getClientlisttableCompletedEventArgs>(mClient_getClientlisttableCompleted);
                    mClient.getClientlisttableAsync(58, 0, "Ldfibs", "Fibsacct1", lcSubQuery, "","Oracle", "LostFocus");
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion cboClientCode_LostFocus

        #region btnUDS_Click
        private void btnUDS_Click(object sender, System.Windows.RoutedEventArgs e)
        {            
            // A new window is made on every click, so handlers attached to an earlier window do
            // not carry over.
            UdsSearch = new LDSearchWindow();
            UdsSearch.ShowDialog();
            UdsSearch.Title = "Client Search window";
            UdsSearch.molSelectedItems.Clear();
            UdsSearch.RadioButtonChecked += new EventHandler(UdsSearch_RadioButtonChecked);
            UdsSearch.Closed += new EventHandler(UdsSearch_Closed);
            UdsSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            // Columns are built after the handlers are wired; the grid stays empty until a radio
            // button triggers a request.
            UDSGridColumnGenerator();
        }
        #endregion btnUDS_Click

        #region UdsSearch_SearchDone
        /// <summary>
        /// Copies the focused client's name and code into the form after the client search window
        /// closes; with no valid focused row the fields keep their values.
        /// </summary>
        void UdsSearch_SearchDone(bool completedWork)
        {
            Model.getClientlisttable mbojclient;
            try
            {
                UdsSearch.Hide();
                completedWork = false;
                UdsSearch.DataContext = null;
                // Detaching the radio handler here keeps a later window from also triggering
                // requests through this one.
                UdsSearch.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
                if (UdsSearch.GridControl.IsValidRowHandle(UdsSearch.TableView.FocusedRowHandle))
                {
                    mbojclient = UdsSearch.GridControl.SelectedItem as Model.getClientlisttable;
                    txtClientName.Text = mbojclient.FIBSACCT;
                    cboClientCode.Text = mbojclient.OOWNCODE;
                }
                // Focus moves to the CRUD bar through the dispatcher so it happens after the
                // window has been hidden.
                Dispatcher.BeginInvoke(() => { crud.Focus(); });
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion UdsSearch_SearchDone

        #region UDS_closed
        /// <summary>
        /// Restores SearchDone to a single subscription, drops the radio handler and clears the
        /// grid so the next opening starts empty.
        /// </summary>
        void UdsSearch_Closed(object sender, EventArgs e)
        {
            UdsSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            UdsSearch.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
            UdsSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            UdsSearch.ItemsSource = string.Empty;
        }
        #endregion UDS_closed

        #region USD_RadioButtonChecked
        /// <summary>
        /// Turns the pressed caption into an extra condition for the client list: "All" adds none,
        /// "0-9" keeps names whose first character is outside ASCII 65–90, and any other caption,
        /// such as "K", keeps names starting with it. "Refresh" sends a request with the cleared
        /// tcSubString as its condition, and "Confirm" sends nothing.
        /// </summary>
        void UdsSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                mClient = ServiceFactory.CreateAddonServiceClient();
                tcSubString = string.Empty;
                lcFilter = string.Empty;
                lcFilter = ((ContentControl)sender).Content.ToString();
                string lcSubQuery = string.Empty;
                if (lcFilter != "Refresh" && lcFilter != "Confirm")
                {
                    if (lcFilter == "All")
                        lcSubQuery = "";
                    else if (lcFilter == "0-9")
                        lcSubQuery = " And (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90) ";
                    else
                        lcSubQuery = lcSubQuery + " And fibsacct like \'" + lcFilter.Replace("'", "''") + "%\' ";                    
                    mClient.getClientlisttableCompleted += new EventHandler<AddonProxy.getClientlisttableCompletedEventArgs>(mClient_getClientlisttableCompleted);
                    mClient.getClientlisttableAsync(58, 0, "Ldfibs", "Fibsacct1", lcSubQuery, "","Oracle", "Button");
                    // The loading panel goes on after the request is sent;
                    // mClient_getClientlisttableCompleted turns it off.
                    UdsSearch.GridControl.ShowLoadingPanel = true;
                }
                if (lcFilter == "Refresh")
                {
                    lcSubQuery = string.Empty;
                    mClient.getClientlisttableCompleted += new EventHandler<AddonProxy.getClientlisttableCompletedEventArgs>(mClient_getClientlisttableCompleted);
                    mClient.getClientlisttableAsync(17, 0, "Ldfibs", "Fibsacct1", tcSubString, "","Oracle", "Button");
                    UdsSearch.GridControl.ShowLoadingPanel = true;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion UDS_RadioButtonChecked
       
        #region EnabledControls
        /// <summary>
        /// Locks (true) or unlocks (false) every editable field in one place; callers pass true
        /// after loads and cancels and false when adding or editing.
        /// </summary>
        private void EnabledControls(bool cStatus, string vControlName = "MyControl")
        {
            try
            {
                ctxtSeries.IsReadOnly = cStatus;
                ntxtOrferPreference.IsReadOnly = cStatus;
                ctxtFirstExchange.IsReadOnly = cStatus;
                ctxtSecondExchange.IsReadOnly = cStatus;
                ctxtOffsetAc.IsReadOnly = cStatus;
                ctxtNarrationcode.IsReadOnly = cStatus;
                ctxtNarration1.IsReadOnly = cStatus;
                ctxtNarration2.IsReadOnly = cStatus;
                ctxtNarration3.IsReadOnly = cStatus;
                ctxtNarration4.IsReadOnly = cStatus;
                ctxtNarrat1.IsReadOnly = cStatus;
                ctxtNarrat2.IsReadOnly = cStatus;
                ctxtNarrat3.IsReadOnly = cStatus;
                ctxtNarrat4.IsReadOnly = cStatus;
                nchkOnesidedcr.IsReadOnly = cStatus;
                nchkBilltobillclient.IsReadOnly = cStatus;
                nchkIncludemargineac.IsReadOnly = cStatus;
                nchkProductselection.IsReadOnly = cStatus;
                ctxtProduct.IsReadOnly = cStatus;
                ctxtProductDesc.IsReadOnly = cStatus;
                dtxtEntryDate.IsReadOnly = cStatus;
                cboClientCode.IsReadOnly = cStatus;
                ntxtBlockedAmount.IsReadOnly = cStatus;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion EnabledControls

        #region ButtonEvents
        private void ButtonEvents()
        {
            _CurrCRUDControl = crud;
            // Add unlocks the fields before AddClick clears them; every function returns true to
            // the CRUD bar.
            crud.AddFunc = () =>{ EnabledControls(false, "MyControl"); AddClick(); return true; };
            crud.DeleteFunc = () => { DeleteClick(); return true; };
            crud.EditFunc = () => { EditClick(); return true; };
            crud.CancelFunc = () => { CancelClick(); return true; };
            crud.ExcelFunc = () => { ExcelClick(); return true; };
            crud.BrowseFunc = () => { BrowseClick(); return true; };
            crud.SaveFunc = () => { SaveClick(); return true; };
            crud.InfoFunc = () => { InfoClick(); return true; };
            // Search reuses the button handler with null arguments, which it does not read.
            crud.SearchFunc = () => { btnBasic_SearchClick(null, null); return true; };
        }
        #endregion ButtonEvents
       
        #region InfoClick
        private void InfoClick()
        {
            // Shows the shortcut grid that ShortCutBind filled.
            this.ShowShortcutKeyInfo = true;
        }
        #endregion InfoClick

        #region ShortCutBind
        /// <summary>
        /// Builds the shortcut list shown by the Info button; only the Add, Edit and Delete entries
        /// differ between modes, by their fourth value.
        /// </summary>
        private void ShortCutBind()
        {            
            lstShortcutInfo = new List<tbllds>();
            if (tcOption == "brHRTBlockDe2583")
            {
                lstShortcutInfo.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add Data", STr4 = "HRTENTRYDTLS" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Data", STr4 = "HRTENTRYDTLS" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "HRTENTRYDTLS" });
            }
            else
            {
                lstShortcutInfo.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add Data", STr4 = "OFFSETPREFADD" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Data", STr4 = "OFFSETPREFEDIT" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "OFFSETPREFDELETE" });
            }
            lstShortcutInfo.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }
        #endregion ShortCutBind

        #region ContentOfControlsClear
        /// <summary>
        /// Resets the editable fields to empty or defaults before an Add; the combos that may not
        /// be loaded yet are reset only when they have items.
        /// </summary>
        private void ContentOfControlsClear()
        {
            try
            {
                ntxtOrferPreference.Text = string.Empty;
                nchkOnesidedcr.IsChecked = false;
                nchkBilltobillclient.IsChecked = false;
                nchkIncludemargineac.IsChecked = false;
                nchkProductselection.IsChecked = false;
                ccboNarrationcode.SelectedIndex = 0;
                ctxtNarrat1.Text = string.Empty;
                ctxtNarrat2.Text = string.Empty;
                ctxtNarrat3.Text = string.Empty;
                ctxtNarrat4.Text = string.Empty;
                ctxtNarration1.Text = string.Empty;
                ctxtNarration2.Text = string.Empty;
                ctxtNarration3.Text = string.Empty;
                ctxtNarration4.Text = string.Empty;
                // Sets the entry date to today by formatting and reparsing it in the en-GB
                // dd/MM/yyyy pattern, which drops the time part.
                dtxtEntryDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                cboClientCode.Text = string.Empty;
                ntxtBlockedAmount.Text = string.Empty;
                ctxtNarrationDtls.Text = string.Empty;
                txtClientName.Text = string.Empty;
                // Product combo selection is reset only once mClient_GetOffSetDrCrDetailsCompleted
                // has given it items.
                if (ccboProduct.ItemsSource != null)
                    ccboProduct.SelectedIndex = 0;
            }
            catch(Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion ContentOfControlsClear

        #region CancelClick
        /// <summary>
        /// Returns the form to view state: read-only text boxes visible and selection combos
        /// collapsed, then reloads the first page, locks the fields and re-enables the pager.
        /// </summary>
        private void CancelClick()
        {
            ccboSeries.Visibility = System.Windows.Visibility.Collapsed;
            ctxtSeries.Visibility = System.Windows.Visibility.Visible;
            ctxtSeries.IsEnabled = true;

            ntxtOrferPreference.Visibility = System.Windows.Visibility.Visible;
            ntxtOrferPreference.IsEnabled = true;

            ccboExchange.Visibility = System.Windows.Visibility.Collapsed;
            ccboExchange.IsEnabled = true;
                
            ctxtFirstExchange.Visibility = System.Windows.Visibility.Visible;
            ctxtFirstExchange.IsEnabled = true;

            ccboSecondexchange.Visibility = System.Windows.Visibility.Collapsed;
            ccboSecondexchange.IsEnabled = true;
            ctxtSecondExchange.IsEnabled = true;
            ctxtSecondExchange.Visibility = System.Windows.Visibility.Visible;

            ctxtOffsetAc.Visibility = System.Windows.Visibility.Visible;

            nchkOnesidedcr.Visibility = System.Windows.Visibility.Visible;

            nchkBilltobillclient.Visibility = System.Windows.Visibility.Visible;

            nchkIncludemargineac.Visibility = System.Windows.Visibility.Visible;

            nchkProductselection.Visibility = System.Windows.Visibility.Visible;

            // HRT mode swaps only the product controls and unlocks the client code that EditClick
            // disabled; offset mode also swaps the narration boxes back.
            if (tcOption == "brHRTBlockDe2583")
            {
                ctxtProductDesc.Visibility = System.Windows.Visibility.Visible;
                ccboProduct.Visibility = System.Windows.Visibility.Collapsed;
                cboClientCode.IsEnabled = true;
            }
            else
            {
                ctxtProduct.Visibility = System.Windows.Visibility.Visible;
                ccboProductcategory.Visibility = System.Windows.Visibility.Collapsed;
                ccboNarrationcode.Visibility = System.Windows.Visibility.Collapsed;
                ctxtNarrationcode.Visibility = System.Windows.Visibility.Visible;
                ctxtNarration1.Visibility = System.Windows.Visibility.Visible;
                ctxtNarration2.Visibility = System.Windows.Visibility.Visible;
                ctxtNarration3.Visibility = System.Windows.Visibility.Visible;
                ctxtNarration4.Visibility = System.Windows.Visibility.Visible;
                ctxtNarrat1.Visibility = System.Windows.Visibility.Collapsed;
                ctxtNarrat2.Visibility = System.Windows.Visibility.Collapsed;
                ctxtNarrat3.Visibility = System.Windows.Visibility.Collapsed;
                ctxtNarrat4.Visibility = System.Windows.Visibility.Collapsed;
            }
            // Reloading rebinds the first row so edits that were not saved are dropped from the
            // form.
            FillRecords("Normal");
            EnabledControls(true, "MyControl");
            Dispatcher.BeginInvoke(() =>
            {
                ccboSeries.Focus();
            });
            navPager.IsEnabled = true;
        }
        #endregion CancelClick

        #region SaveClick
        /// <summary>
        /// Sets str and lcAction from the CRUD state, then either saves an HRT entry directly or,
        /// in offset mode, checks the required fields and sends a validation request whose handler
        /// performs the save.
        /// </summary>
        private void SaveClick()
        {
            if (crud.CurrFormState == FormStates.Adding)
            {
                str = "Insert";
                lcAction = "Inserted";
            }
            if (crud.CurrFormState == FormStates.Editing)
            {
                str = "Update";
                lcAction = "Updated";
            }
            // HRT saves need only a client code; the update goes straight to the server with the
            // parameter Assign builds.
            if (tcOption == "brHRTBlockDe2583")
            {
                if (String.IsNullOrEmpty(cboClientCode.Text))
                {
                    MessageHelper.Show("Account Code can not be left Empty", "Account Code", cboClientCode);
                    crud.CancelTransaction();
                }
                else
                {
                    IsLoading = true;
                    mClient = ServiceFactory.CreateAddonServiceClient();
                    mClient.UpdateHRTEntryDetailsCompleted += new EventHandler<AddonProxy.UpdateHRTEntryDetailsCompletedEventArgs>(mClient_UpdateHRTEntryDetailsCompleted);
                    mClient.UpdateHRTEntryDetailsAsync(Assign(str), lcAction);
                }
            }
                
            #region others
            else
            {
                string lcWhere = string.Empty;
                if (String.IsNullOrEmpty(ctxtOffsetAc.Text))
                {
                    MessageHelper.Show("Offsetting A/c cannot be Left Empty", "Offsetting Dr-Cr");
                    crud.CancelTransaction();
                }
                else
                {
                    if (String.IsNullOrEmpty(ntxtOrferPreference.Text))
                    {
                        MessageHelper.Show("Order Preference cannot be Left Empty", "Offsetting Dr-Cr");
                        crud.CancelTransaction();
                    }
                    else
                    {
                        // Only the literal text "0" is rejected here; other values go through
                        // Convert.ToInt32 below.
                        if (ntxtOrferPreference.Text == "0")
                        {
                            MessageHelper.Show("Order Preference cannot be Zero", "Offsetting Dr-Cr");
                            crud.CancelTransaction();
                        }
                        else
                        {
                            int lnOrderPref = Convert.ToInt32(ntxtOrferPreference.Text);
                            // The exchange codes come from the combos even when editing, where the
                            // combos are hidden but keep their selection.
                            lcFirstExchange = ((Model.getExchangemaster)(ccboExchange.SelectedItem)).CODE;
                            lcSecondExchange = ((Model.getExchangemaster)(ccboSecondexchange.SelectedItem)).CODE;
                            mClient = ServiceFactory.CreateAddonServiceClient();
                            mClient.GetDataValidationCompleted +=new EventHandler<AddonProxy.GetDataValidationCompletedEventArgs>(mClient_GetDataValidationCompleted);
                            // Validation replies with three lists that
                            // mClient_GetDataValidationCompleted checks before it sends the actual
                            // update.
                            mClient.GetDataValidationAsync(lnOrderPref, lcFirstExchange, lcSecondExchange, ctxtOffsetAc.Text);
                        }
                    }
                }
            }
            #endregion
        }
        #endregion SaveClick

        #region SearchGridColumnGenerator
        /// <summary>
        /// Lays out the account search grid from parallel pipe-separated strings: position i in
        /// each string describes column i, so the second column is "Client Name", bound to
        /// CCLIENTNAME, visible, width 250, character type.
        /// </summary>
        private void SearchGridColumnGenerator()
        {
            try
            {                
                frmSearch.Columns.Clear();
                frmSearch.Title = "Account Search";
                FieldHeader = "Client Code|Client Name|Branch Code|Client Type";
                FieldName = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CCLIENTTYPE";
                ColumnVisible = "Y|Y|Y|Y";
                ColumnWidth = "100|250|100|120";
                DataType = "C|C|C|C";
                ColumnSummary = "N|N|N|N";
                generateCol = new SearchBox();
                generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, frmSearch.GridControl);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion SearchGridColumnGenerator

        #region AddClick
        /// <summary>
        /// Prepares a new record: clears the fields, then swaps the read-only text boxes for
        /// selection combos (series, exchanges, product, narration code) so values are chosen from
        /// the lookup lists.
        /// </summary>
        private void AddClick()
        {
            ContentOfControlsClear();
            
            if (tcOption != "brHRTBlockDe2583")
            {
                // Offset mode turns Excel on during the add; the update handlers turn it off
                // again.
                crud.SetEnable(ButtonType.btnExcel, true);
            }
           
            ccboSeries.Visibility = System.Windows.Visibility.Visible;
            ctxtSeries.Visibility = System.Windows.Visibility.Collapsed;

            ntxtOrferPreference.Visibility = System.Windows.Visibility.Visible;
            ntxtOrferPreference.IsEnabled = true;

            ccboExchange.Visibility = System.Windows.Visibility.Visible;
            ccboExchange.IsEnabled = true;

            ctxtFirstExchange.Visibility = System.Windows.Visibility.Collapsed;            

            ccboSecondexchange.Visibility = System.Windows.Visibility.Visible;
            ccboSecondexchange.IsEnabled = true;

            ctxtSecondExchange.Visibility = System.Windows.Visibility.Collapsed;

            ctxtOffsetAc.Visibility = System.Windows.Visibility.Visible;
            ctxtOffsetAc.Text = String.Empty;

            nchkOnesidedcr.Visibility = System.Windows.Visibility.Visible;

            nchkBilltobillclient.Visibility = System.Windows.Visibility.Visible;

            nchkIncludemargineac.Visibility = System.Windows.Visibility.Visible;

            nchkProductselection.Visibility = System.Windows.Visibility.Visible;

            if (tcOption == "brHRTBlockDe2583")
            {
                ccboProduct.Visibility = System.Windows.Visibility.Visible;
                ctxtProductDesc.Visibility = System.Windows.Visibility.Collapsed;
            }
            else
            {
                ccboProductcategory.Visibility = System.Windows.Visibility.Visible;
                ctxtProduct.Visibility = System.Windows.Visibility.Collapsed;

                ccboNarrationcode.Visibility = System.Windows.Visibility.Visible;
                ctxtNarrationcode.Visibility = System.Windows.Visibility.Collapsed;
                ctxtNarration1.Visibility = System.Windows.Visibility.Collapsed;
                ctxtNarration2.Visibility = System.Windows.Visibility.Collapsed;
                ctxtNarration3.Visibility = System.Windows.Visibility.Collapsed;
                ctxtNarration4.Visibility = System.Windows.Visibility.Collapsed;
                ctxtNarrat1.Visibility = System.Windows.Visibility.Visible;
                ctxtNarrat2.Visibility = System.Windows.Visibility.Visible;
                ctxtNarrat3.Visibility = System.Windows.Visibility.Visible;
                ctxtNarrat4.Visibility = System.Windows.Visibility.Visible; 
            }
            
            // The pager is disabled so moving to another row cannot replace the form's content
            // while adding.
            navPager.IsEnabled = false;
            // Focus is deferred through the dispatcher so it applies after the visibility changes
            // take effect.
            Dispatcher.BeginInvoke(() =>
            {
                ccboSeries.Focus();
            });
        }
        #endregion AddClick

        #region EditClick
        /// <summary>
        /// Opens the bound record for editing when data exists; the key fields (series, order
        /// preference, both exchanges) are shown as disabled text boxes so they cannot change, and
        /// Assign reads those text boxes for any non-Insert operation.
        /// </summary>
        private void EditClick()
        {
            if (!IsNoDataFound)
            {
                EnabledControls(false, "MyControl");
                if (tcOption != "brHRTBlockDe2583")
                {
                    crud.SetEnable(ButtonType.btnExcel, true);
                }
                
                ccboSeries.Visibility = System.Windows.Visibility.Collapsed;
                ctxtSeries.Visibility = System.Windows.Visibility.Visible;
                ctxtSeries.IsEnabled = false;

                ntxtOrferPreference.Visibility = System.Windows.Visibility.Visible;                
                ntxtOrferPreference.IsEnabled = false;

                ccboExchange.Visibility = System.Windows.Visibility.Collapsed;
                ccboExchange.IsEnabled = false;

                ctxtFirstExchange.Visibility = System.Windows.Visibility.Visible;                
                ctxtFirstExchange.IsEnabled = false;

                ccboSecondexchange.Visibility = System.Windows.Visibility.Collapsed;
                ccboSecondexchange.IsEnabled = false;

                ctxtSecondExchange.Visibility = System.Windows.Visibility.Visible;                
                ctxtSecondExchange.IsEnabled = false;
                
                ctxtOffsetAc.Visibility = System.Windows.Visibility.Visible;
                
                nchkOnesidedcr.Visibility = System.Windows.Visibility.Visible;

                nchkBilltobillclient.Visibility = System.Windows.Visibility.Visible;

                nchkIncludemargineac.Visibility = System.Windows.Visibility.Visible;
                
                nchkProductselection.Visibility = System.Windows.Visibility.Visible;

                if (tcOption == "brHRTBlockDe2583")
                {
                    ccboProduct.Visibility = System.Windows.Visibility.Visible;
                    ctxtProductDesc.Visibility = System.Windows.Visibility.Collapsed;
                    // In HRT mode the client code is locked during edit; CancelClick unlocks it.
                    cboClientCode.IsEnabled = false;
                }
                else
                {
                    ccboProductcategory.Visibility = System.Windows.Visibility.Visible;
                    ctxtProduct.Visibility = System.Windows.Visibility.Collapsed;
                    
                    ccboNarrationcode.Visibility = System.Windows.Visibility.Visible;
                    // The narration combo text is set to the stored code so the combo shows the
                    // record's code.
                    ccboNarrationcode.Text = ctxtNarrationcode.Text;
                    ctxtNarrationcode.Visibility = System.Windows.Visibility.Collapsed;
                    ctxtNarration1.Visibility = System.Windows.Visibility.Collapsed;
                    ctxtNarration2.Visibility = System.Windows.Visibility.Collapsed;
                    ctxtNarration3.Visibility = System.Windows.Visibility.Collapsed;
                    ctxtNarration4.Visibility = System.Windows.Visibility.Collapsed;
                    ctxtNarrat1.Visibility = System.Windows.Visibility.Visible;
                    // The stored narration lines are copied into the editable boxes because Assign
                    // reads ctxtNarrat1–4, not the display boxes.
                    ctxtNarrat1.Text = ctxtNarration1.Text;
                    ctxtNarrat2.Visibility = System.Windows.Visibility.Visible;
                    ctxtNarrat2.Text = ctxtNarration2.Text;
                    ctxtNarrat3.Visibility = System.Windows.Visibility.Visible;
                    ctxtNarrat3.Text = ctxtNarration3.Text;
                    ctxtNarrat4.Visibility = System.Windows.Visibility.Visible;
                    ctxtNarrat4.Text = ctxtNarration4.Text;
                }
                
                navPager.IsEnabled = false;
                Dispatcher.BeginInvoke(() =>
                {
                    // Focus goes to the offset account, the first field in offset mode that can
                    // still be changed.
                    ctxtOffsetAc.Focus();
                });
            }
            else
            {
                MessageHelper.Show("No Detail Found for Editing.", "No Data");
            }
        }
        #endregion EditClick

        #region DeleteClick

        /// <summary>
        /// Sends a delete for the bound record with no confirmation step; Assign runs with
        /// "Delete", so it reads the text boxes, and the mode-specific completion handler reloads
        /// the data.
        /// </summary>
        private void DeleteClick()
        {
            if (!IsNoDataFound)
            {
                #region others

                try
                {
                    lcAction = "Deleted";
                    str = "Delete";

                    mClient = ServiceFactory.CreateAddonServiceClient();
                    if (tcOption == "brHRTBlockDe2583")
                    {
                        mClient.UpdateHRTEntryDetailsCompleted += new EventHandler<AddonProxy.UpdateHRTEntryDetailsCompletedEventArgs>(mClient_UpdateHRTEntryDetailsCompleted);
                        mClient.UpdateHRTEntryDetailsAsync(Assign(str), lcAction);
                    }
                    else
                    {
                        mClient.UpdateGlobalOffsetMasterCompleted += new EventHandler<AddonProxy.UpdateGlobalOffsetMasterCompletedEventArgs>(mClient_UpdateGlobalOffsetMasterCompleted);
                        mClient.UpdateGlobalOffsetMasterAsync(Assign(str), lcAction);
                    }
                    #endregion
                }
                catch (Exception ex)
                {
                    LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                }
            }
            else
            {
                // Shown when the last load found no rows, since there is no record to send.
                MessageHelper.Show("Tables does not contain any record for Deletion.");
            }            
        }
        #endregion DeleteClick

        #region ExcelClick
        /// <summary>
        /// Opens a browse grid and fills it with the full row set through FillRecords("Excel"); the
        /// export to Excel runs in the load handler once rows arrive.
        /// </summary>
        private void ExcelClick()
        {
            mSearchBox = new SearchBox();
            CreateBrowseWindow();
            // The window must be open before FillRecords, which writes to mSearchBox.GridControl
            // straight away.
            mSearchBox.Open(true);
  
            FillRecords("Excel");
            if (tcOption == "brHRTBlockDe2583")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("PersonalAddon II", "HRT Report - HRT Entry Details Master - Excel Click", 2583);
            }
            if (tcOption == "brPersonalAd2094")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // Only this option attaches the completion handler, which detaches itself when the
                // call returns.
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("PersonalAddonII", "Global Offsetting Dr Cr - Excel Click", 2094);
            }
        }
        #endregion ExcelClick

        #region "BrowseClick()"
        /// <summary>
        /// Opens the browse window with all rows when data exists; double-clicking a row brings it
        /// back to the form through mSearchBox_GridDoubleClickHandler.
        /// </summary>
        private void BrowseClick()
        {
            if (!IsNoDataFound)
            {
                if (tcOption == "brPersonalAd2094")
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryAsync("PersonalAddon II", "Global Offsetting Dr Cr - Browse Click", 2094);
                }
                if (tcOption == "brHRTBlockDe2583")
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryAsync("PersonalAddon II", "HRT Report - HRT Entry Details Master - Browse Click", 2583);
                }
                mSearchBox = new SearchBox();
                mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
                CreateBrowseWindow();
                mSearchBox.Open(true);
                mSearchBox.GridControl.ShowLoadingPanel = true;
                FillRecords("Browse");
            }
            else
                MessageHelper.Show("No Detail Found.", "No Data");
        }
        #endregion "BrowseClick()"

        #region Save operation Transaction
        /// <summary>
        /// Builds the save parameter from the form. In brPersonalAd2094 mode an Insert reads codes
        /// from the combos and other operations read the read-only text boxes; every other option
        /// builds the HRT form parameter.
        /// </summary>
        private Model.GlobalOffsetMasterParam Assign(string lcStatus)
        {
            if (tcOption == "brPersonalAd2094")
            {
                GlobalOffsetParam = new Model.GlobalOffsetMasterParam()
                {
                    CFIRMNUMBER = CurrentCompany.Firmnumber,
                    CFIRSTEXCHANGE = lcStatus != "Insert" ? ctxtFirstExchange.Text : ((Model.getExchangemaster)(ccboExchange.SelectedItem)).CODE,
                    CSECONDEXCHANGE = lcStatus != "Insert" ? ctxtSecondExchange.Text : ((Model.getExchangemaster)(ccboSecondexchange.SelectedItem)).CODE,
                    NORDERPREFERENCE = Convert.ToInt32(ntxtOrferPreference.Text),
                    CSERIES = lcStatus != "Insert" ? ctxtSeries.Text : ((Model.SeriesmasterSC)(ccboSeries.SelectedItem)).SERIESCODE,
                    NONESIDECREDIT = (nchkOnesidedcr.IsChecked == true) ? 1 : 0,
                    NIGNOREBILLTOBILL = (nchkBilltobillclient.IsChecked == true) ? 1 : 0,
                    NINCLUDEMARGIN = (nchkIncludemargineac.IsChecked == true) ? 1 : 0,
                    COFFSETACCOUNT = ctxtOffsetAc.Text,
                    CNARRATIONLINE1 = ctxtNarrat1.Text.Trim() != string.Empty ? ctxtNarrat1.Text.Trim() : " ",
                    CNARRATIONLINE2 = ctxtNarrat2.Text.Trim() != string.Empty ? ctxtNarrat2.Text.Trim() : " ",
                    CNARRATIONLINE3 = ctxtNarrat3.Text.Trim() != string.Empty ? ctxtNarrat3.Text.Trim() : " ",
                    CNARRATIONLINE4 = ctxtNarrat4.Text.Trim() != string.Empty ? ctxtNarrat4.Text.Trim() : " ",
                    NPRODUCTSELECTION = (nchkProductselection.IsChecked == true) ? 1 : 0,
                    NPRODUCTCODE = ((Model.GetProductMaster)(ccboProductcategory.SelectedItem)).NPRODUCTCODE,                    
                    inignoreinactiveclient = (nchkIgInactCl.IsChecked == true) ? 1 : 0
                };
            }
            else
            {
                GlobalOffsetParam = new Model.GlobalOffsetMasterParam()
                {
                    CFIRMNUMBER = CurrentCompany.Firmnumber,
                    DTRANSACTIONDATE = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtxtEntryDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB")),
                    ClientCode = string.IsNullOrWhiteSpace(cboClientCode.Text) ? string.Empty : cboClientCode.Text,
                    NPRODUCTCODE = lcStatus != "Insert" ? Convert.ToInt32(ntxtProdcode.Text) : ((Model.GetProductMaster)(ccboProduct.SelectedItem)).NPRODUCTCODE,
                    NBLOCKAMOUNT = string.IsNullOrWhiteSpace(ntxtBlockedAmount.Text) ? 0 : Convert.ToDouble(ntxtBlockedAmount.Text),
                    CNARRATIONLINE1 = ctxtNarrationDtls.Text.Trim() != string.Empty ? ctxtNarrationDtls.Text.Trim() : " "
                };
            }
            return GlobalOffsetParam;
        }
        #endregion Save operation Transaction

        #region CreateBrowseWindow
        /// <summary>
        /// Sets the browse grid columns for the current mode from parallel pipe-separated lists;
        /// HRT mode has 7 columns and offset mode 16, and in both the last column, NROWNUMBER, is
        /// hidden with width 0 but still present for the double-click handler to read.
        /// </summary>
        private void CreateBrowseWindow()
        {
            if (tcOption == "brHRTBlockDe2583")
            {
                FieldHeader = "Client Code|Transaction Date|Product Code|Product Description|Block Amount" + "|Narration|NROWNUMBER";
                FieldName = "ClientCode|DTRANSACTIONDATE|NPRODUCTCODE|CPRODUCTDESCRIPTION|NBLOCKAMOUNT" + "|CNARRATIONLINE1" + "|NROWNUMBER";
                DataType = "C|D|N|C|N2" + "|C" + "|N";
                ColumnVisible = "Y|Y|Y|Y|Y" + "|Y" + "|N";
                ColumnSummary = "N|N|N|N|N" + "|N" + "|N";
                ColumnWidth = "100|100|100|120|100" + "|250" + "|0";
                mSearchBox.SearchTitle = "Browse Global Offset Dr-Cr Parameter Data";
                // The six setters take split arrays, so each list must have the same number of
                // entries or columns mismatch.
                mSearchBox.SetFieldName(FieldName.Split('|'));
                mSearchBox.SetFieldHeader(FieldHeader.Split('|'));
                mSearchBox.SetDataType(DataType.Split('|'));
                mSearchBox.SetColumnVisible(ColumnVisible.Split('|'));
                mSearchBox.SetColumnSummary(ColumnSummary.Split('|'));
                mSearchBox.SetColumnWidth(ColumnWidth.Split('|'));
            }
            else
            {
                FieldHeader = "First Exchange|Second Exchange|Order Preference|Voucher Series|One Sided Credit|Ignore Bill to Bill|Include Margin" +
                            "|Offset Account|Narration 1|Narration 2|Narration 3|Narration 4|Product Selection|Product Code|Product Description" + "|NROWNUMBER";
                FieldName = "CFIRSTEXCHANGE|CSECONDEXCHANGE|NORDERPREFERENCE|CSERIES|NONESIDECREDIT|NIGNOREBILLTOBILL|NINCLUDEMARGIN" +
                            "|COFFSETACCOUNT|CNARRATIONLINE1|CNARRATIONLINE2|CNARRATIONLINE3|CNARRATIONLINE4|NPRODUCTSELECTION|NPRODUCTCODE|CPRODUCTDESCRIPTION" + "|NROWNUMBER";
                DataType = "C|C|C|N|C|C|C" +
                            "|C|C|C|C|C|C|C|N" + "|C";
                ColumnVisible = "Y|Y|Y|Y|Y|Y|Y" +
                            "|Y|Y|Y|Y|Y|Y|Y|Y" + "|N";
                ColumnSummary = "N|N|N|N|N|N|N" +
                            "|N|N|N|N|N|N|N|N" + "|N";
                ColumnWidth = "120|120|120|120|120|120|100" +
                            "|100|250|250|250|250|110|100|110" + "|0";
                mSearchBox.SearchTitle = "Browse Global Offset Dr-Cr Parameter Data";
                mSearchBox.SetFieldName(FieldName.Split('|'));
                mSearchBox.SetFieldHeader(FieldHeader.Split('|'));
                mSearchBox.SetDataType(DataType.Split('|'));
                mSearchBox.SetColumnVisible(ColumnVisible.Split('|'));
                mSearchBox.SetColumnSummary(ColumnSummary.Split('|'));
                mSearchBox.SetColumnWidth(ColumnWidth.Split('|'));
            }            
            mSearchBox.ShowColumnChooser(false);
        }
        #endregion CreateBrowseWindow

        #region FillRecords
        /// <summary>
        /// Loads records for the mode. cCalledFor is "Normal", "Browse", "Excel" or "Search"; any
        /// value other than "Normal" sends true as the second argument, and the value is also
        /// passed as user state so the completion handler can route the result.
        /// </summary>
        public void FillRecords(string cCalledFor)
        {
            bool lbForOLSRecords;
            try
            {
                lbForOLSRecords = false;
                // Fields are locked while loading so the user cannot edit a form that is about to
                // be rebound.
                EnabledControls(true, "MyControl");
                #region "Browse request"
                if (cCalledFor == "Browse" || cCalledFor == "Excel")
                {
                    // Browse and Excel calls need mSearchBox already created, as BrowseClick and
                    // ExcelClick do before calling here.
                    mSearchBox.GridControl.ShowLoadingPanel = true;
                    lbForOLSRecords = true;                    
                }
                if (cCalledFor == "Search")
                { lbForOLSRecords = true; }
                #endregion "Browse request"

                IsLoading = true;
                mClient = ServiceFactory.CreateAddonServiceClient();
                if (tcOption == "brHRTBlockDe2583")
                {
                    mClient.getHRTEntryDetailsCompleted += new EventHandler<AddonProxy.getHRTEntryDetailsCompletedEventArgs>(mClient_getHRTEntryDetailsCompleted);
                    mClient.getHRTEntryDetailsAsync(null, lbForOLSRecords, cCalledFor);
                }
                else
                {
                    // Offset-mode completion: sets the CRUD buttons from the returned role, then
                    // shows rows in the browse grid, exports them, or binds the first row to the
                    // form, depending on the request type.
                    mClient.GetGlobalOffsetMasterCompleted += (src, e) =>
                    {
                        Helper.RoleButton(this.crud, e.RoleButton);
                        if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out GlobalOffsetMasterList))
                        {
                            IsLoading = false;
                            if (GlobalOffsetMasterList.Count > 0)
                            {
                                // The server's total count drives the pager, not the number of
                                // rows received.
                                MaxRecordNumber = e.vCount;
                                navPager.InitializePager(MaxRecordNumber);
                                // cCalledFor is also checked because the lambda captured it, so an
                                // Excel request is routed even if the user state were to differ.
                                if (e.UserState.Equals("Browse") || e.UserState.Equals("Excel") || cCalledFor.Equals("Excel"))
                                {
                                    if (e.UserState.Equals("Browse"))
                                    {
                                        // Only Browse opens a tab; Excel fills the same grid
                                        // without showing a tab, then exports it.
                                        AddTabItem(mSearchBox.GridControl, string.Format("{0} - Browse Window", TitleHint));
                                    }
                                    mSearchBox.GridControl.ItemsSource = GlobalOffsetMasterList;
                                    mSearchBox.GridView.ShowFilterPanelMode = ShowFilterPanelMode.Never;
                                    mSearchBox.GridControl.ShowLoadingPanel = false;
                                    // The export needs brPersonalAd2094 as well as Excel, so any
                                    // other option fills the grid without exporting.
                                    if (cCalledFor == "Excel" && tcOption == "brPersonalAd2094")
                                    {
                                        sRepHdr = "Global Offset Dr-Cr Parameter Master Details for Year : " + CurrentCompany.FinancialYear;
                                        lcStr = ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "GlobalOffset", "GlobalOffset", sRepHdr,
                                                                                CurrentCompany.Telnofen, "FirstExchange|OrderPreference", "Cyan|Yellow", AppResources.XLVersion, 0, null);
                                        if (!string.IsNullOrWhiteSpace(lcStr))
                                            MessageHelper.Show(lcStr, "Export Done");
                                    }
                                }
                                else
                                {
                                    // A normal load always starts at row 1 and binds the first
                                    // row.
                                    CurrentRecordNumber = 1;
                                    navPager._CurrRec = CurrentRecordNumber.Value;
                                    if (GlobalOffsetMasterList.Count > 0)
                                    {
                                        LayoutRoot.DataContext = GlobalOffsetMasterList[0];
                                    }
                                }
                                IsNoDataFound = false;
                            }
                            else
                            {
                                IsNoDataFound = true;
                                // An empty list is bound so the field bindings show nothing
                                // instead of an old record.
                                LayoutRoot.DataContext = new List<Model.GlobalOffsetMasterParam>();
                                MessageHelper.Show("No Detail Found.", "No Data");
                            }
                        }
                        else
                        {
                            IsLoading = false;
                            IsNoDataFound = true;
                            LayoutRoot.DataContext = new List<Model.GlobalOffsetMasterParam>();
                            MessageHelper.Show("No Detail Found.", "No Data");
                        }
                    };
                    mClient.GetGlobalOffsetMasterAsync(null, lbForOLSRecords, cCalledFor);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion FillRecords

        #region FetchingRecord
        /// <summary>
        /// Fetches one record by its one-based number for the pager. brPersonalAd2094 mode binds it
        /// and sets the four flag boxes; every other option only binds it.
        /// </summary>
        public void FetchingRecord(int? nRecordNo)
        {
            try
            {
                EnabledControls(true, "MyControl");
                mClient = ServiceFactory.CreateAddonServiceClient();                
                if (tcOption == "brPersonalAd2094")
                {
                    mClient.GetGlobalOffsetMasterCompleted += (src, e) =>
                    {
                        if (DeCompressor.Execute(e.Result, e.Error, out mGlobalOffset))
                        {
                            if (mGlobalOffset.Count > 0)
                            {
                                LayoutRoot.DataContext = mGlobalOffset[0];

                                if (mGlobalOffset[0].NIGNOREBILLTOBILL == "N")
                                {
                                    nchkBilltobillclient.IsChecked = false;
                                }
                                else
                                {
                                    nchkBilltobillclient.IsChecked = true;
                                }

                                if (mGlobalOffset[0].NINCLUDEMARGIN == "N")
                                {
                                    nchkIncludemargineac.IsChecked = false;
                                }
                                else
                                {
                                    nchkIncludemargineac.IsChecked = true;
                                }

                                if (mGlobalOffset[0].NONESIDECREDIT == "N")
                                {
                                    nchkOnesidedcr.IsChecked = false;
                                }
                                else
                                {
                                    nchkOnesidedcr.IsChecked = true;
                                }

                                if (mGlobalOffset[0].NPRODUCTSELECTION == "N")
                                {
                                    nchkProductselection.IsChecked = false;
                                }
                                else
                                {
                                    nchkProductselection.IsChecked = true;
                                }
                            }
                        }
                    };
                    // Passing false with a record number requests only that row; the handler binds
                    // the first element of the result.
                    mClient.GetGlobalOffsetMasterAsync(nRecordNo, false);
                }
                else
                {
                    mClient.getHRTEntryDetailsCompleted += (src, e) =>
                    {
                        if (DeCompressor.Execute(e.Result, e.Error, out mGlobalOffset))
                        {
                            if (mGlobalOffset.Count > 0)
                            {
                                LayoutRoot.DataContext = mGlobalOffset[0];
                            }
                        }
                    };
                    mClient.getHRTEntryDetailsAsync(nRecordNo, false);
                }
                // The position is updated at once, before the reply arrives.
                CurrentRecordNumber = nRecordNo;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion FetchingRecord

        #region UDSGridColumnGenerator
        /// <summary>
        /// Lays out the client search grid with ten columns from parallel pipe lists; the filter is
        /// cleared first so a filter from an earlier search does not hide new rows.
        /// </summary>
        public void UDSGridColumnGenerator()
        {
            try
            {
                lcFieldHeader = lcFieldName = lnColumnWidth = lcDataType = lcColumnVisible = lcColumnSummary = string.Empty;
                _SearchGrid = new SearchBox();
                UdsSearch.Columns.Clear();
                UdsSearch.GridControl.FilterString = string.Empty;
                UdsSearch.Title = "Client Uds Window";
                _SearchGrid.GridView.ShowGroupPanel = false;
                lcFieldHeader = "Client Code|Client Name|Branch Code|Terminal Code|Family Code|Remissier|Sub Family|Active|Print Contract|E-Confirmation";
                lnColumnWidth = "90|300|100|100|100|100|100|90|100|100";
                lcFieldName = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|FAMILY|SUBCODE|SUBFAMILY|CACTIVE|CATHOPRINTCONTRACT|CECONFIRMATION";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N";
                lcDataType = "C|C|C|C|C|C|C|C|C|C";
                _SearchGrid.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, UdsSearch.GridControl);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion UDSGridColumnGenerator
        #region mOptionHistory_OptionHistoryCompleted
        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            // Detaches itself so this handler does not run again on the same client object.
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }
        #endregion mOptionHistory_OptionHistoryCompleted

        #region - Operation Service Events "getHRTEntryDetailsCompleted"-
        /// <summary>
        /// HRT-mode load completion: mirrors the offset-mode lambda in FillRecords, routing rows to
        /// the browse grid, to the Excel export, or to the form, and setting IsNoDataFound. Unlike
        /// the offset path it shows no message when there are no rows.
        /// </summary>
        void mClient_getHRTEntryDetailsCompleted(object sender, AddonProxy.getHRTEntryDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            // Detaching from mClient keeps a later load on the same client from running this
            // handler twice.
            mClient.getHRTEntryDetailsCompleted -= new EventHandler<AddonProxy.getHRTEntryDetailsCompletedEventArgs>(mClient_getHRTEntryDetailsCompleted);
            Helper.RoleButton(this.crud, e.RoleButton);
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out GlobalOffsetMasterList))
            {
                if (GlobalOffsetMasterList.Count > 0)
                {
                    MaxRecordNumber = e.vCount;
                    navPager.InitializePager(MaxRecordNumber);
                    if (e.UserState.Equals("Browse") || e.UserState.Equals("Excel"))
                    {
                        if (e.UserState.Equals("Browse"))
                        {
                            AddTabItem(mSearchBox.GridControl, string.Format("{0} - Browse Window", TitleHint));
                        }
                        mSearchBox.GridControl.ItemsSource = GlobalOffsetMasterList;
                        mSearchBox.GridView.ShowFilterPanelMode = ShowFilterPanelMode.Never;
                        mSearchBox.GridControl.ShowLoadingPanel = false;
                        // The HRT export runs for any Excel request; there is no option check
                        // here.
                        if (e.UserState.Equals("Excel"))
                        {
                            sRepHdr = "HRT Entry Master Details for Year : " + CurrentCompany.FinancialYear;
                            lcStr = ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "HRTEntryDtls", "HRTEntryDtls", sRepHdr,
                                                                    CurrentCompany.Telnofen, "ClientCode|nBlockedAmount", "Cyan|Yellow", AppResources.XLVersion, 0, null);
                            if (!string.IsNullOrWhiteSpace(lcStr))
                                MessageHelper.Show(lcStr, "Export Done");
                        }
                    }
                    else
                    {
                        // A normal load resets to the first record and binds it with its flags.
                        CurrentRecordNumber = 1;
                        navPager._CurrRec = CurrentRecordNumber.Value;
                        if (GlobalOffsetMasterList.Count > 0)
                        {
                            LayoutRoot.DataContext = GlobalOffsetMasterList[0];

                            if (GlobalOffsetMasterList[0].NIGNOREBILLTOBILL == "N")
                            {
                                nchkBilltobillclient.IsChecked = false;
                            }
                            else
                            {
                                nchkBilltobillclient.IsChecked = true;
                            }

                            if (GlobalOffsetMasterList[0].NINCLUDEMARGIN == "N")
                            {
                                nchkIncludemargineac.IsChecked = false;
                            }
                            else
                            {
                                nchkIncludemargineac.IsChecked = true;
                            }

                            if (GlobalOffsetMasterList[0].NONESIDECREDIT == "N")
                            {
                                nchkOnesidedcr.IsChecked = false;
                            }
                            else
                            {
                                nchkOnesidedcr.IsChecked = true;
                            }

                            if (GlobalOffsetMasterList[0].NPRODUCTSELECTION == "N")
                            {
                                nchkProductselection.IsChecked = false;
                            }
                            else
                            {
                                nchkProductselection.IsChecked = true;
                            }
                        }
                    }
                    IsNoDataFound = false;
                }
                else
                {
                    IsNoDataFound = true;
                    LayoutRoot.DataContext = new List<Model.GlobalOffsetMasterParam>();
                }
            }
            else
            {
                IsLoading = false;
                IsNoDataFound = true;
                LayoutRoot.DataContext = new List<Model.GlobalOffsetMasterParam>();
            }
        }
        #endregion - Operation Service Events -

        #region mClient_getClientlisttableCompleted
        /// <summary>
        /// Handles client-list replies for both the client lost-focus check and the client search
        /// window; the list is the first entry of the returned container, and the user state
        /// chooses where it goes.
        /// </summary>
        void mClient_getClientlisttableCompleted(object sender, AddonProxy.getClientlisttableCompletedEventArgs e)
        {
            try
            {
                mClient.getClientlisttableCompleted -= new EventHandler<AddonProxy.getClientlisttableCompletedEventArgs>(mClient_getClientlisttableCompleted);
                IsLoading = false;
                List<Model.ListContainer> mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer, true))
                {
                    ListOffset = DeCompressor.Execute<List<Model.getClientlisttable>>(mContainer[0].ListItem);
                    if (ListOffset.Count > 0)
                    {
                        // For "LostFocus" the first row's name and code fill the form and focus
                        // moves to the product combo; for "Button" the rows fill the search grid.
                        if (e.UserState.Equals("LostFocus"))
                        {
                            txtClientName.Text = ListOffset[0].FIBSACCT;
                            cboClientCode.Text = ListOffset[0].OOWNCODE;
                            Dispatcher.BeginInvoke(() =>
                            {
                                ccboProduct.Focus();
                            });
                        }
                        else
                        {
                            UdsSearch.ItemsSource = ListOffset;
                        }
                    }
                    else
                    {
                        // An empty result clears the search grid and shows a message, for both
                        // lost-focus and button requests.
                        UdsSearch.ItemsSource = ListOffset;
                        MessageHelper.Show("No data found", "Data");
                    }
                    // The loading panel is hidden only after a readable reply.
                    UdsSearch.GridControl.ShowLoadingPanel = false;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion mClient_getClientlisttableCompleted       
        
        #region - Operation Service Events "getOffSetAccDetailsCompleted"-
        /// <summary>
        /// Fills the account search grid from the reply. A readable empty list leaves the grid
        /// empty, since SearchClick cleared it; a failed reply shows "No Data Found" only when
        /// IsRefreshClick is false, then sets it so the message is not repeated.
        /// </summary>
        void mClient_getOffSetAccDetailsCompleted(object sender, AddonProxy.getOffSetAccDetailsCompletedEventArgs e)
        {
            mClient.getOffSetAccDetailsCompleted -= new EventHandler<AddonProxy.getOffSetAccDetailsCompletedEventArgs>(mClient_getOffSetAccDetailsCompleted);            
            // Excel is turned back on once the search has answered.
            crud.SetEnable(ButtonType.btnExcel, true);
            if (frmSearch != null)
            {
                frmSearch.GridControl.ShowLoadingPanel = false;
            }
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out loOffsetList))
            {
                // Columns are cleared and rebuilt before the rows are attached so the layout
                // matches GetGlobalOffsetAc.
                frmSearch.Columns.Clear();
                SearchGridColumnGenerator();
                if (loOffsetList.Count > 0)
                {
                    frmSearch.ItemsSource = loOffsetList;
                }
            }
            else
            {
                frmSearch.ItemsSource = null;
                if (!frmSearch.IsRefreshClick)
                {
                    MessageHelper.Show("No Data Found");
                    frmSearch.IsRefreshClick = true;
                }
            }
        }
        #endregion - Operation Service Events -

        #region - Operation Service Events -
        /// <summary>
        /// Fills every lookup combo from the container, by fixed position: 0 series, 1 exchanges, 2
        /// products, 3 narrations. A service error is shown and the combos are left unset.
        /// </summary>
        void mClient_GetOffSetDrCrDetailsCompleted(object sender, AddonProxy.GetOffSetDrCrDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.GetOffSetDrCrDetailsCompleted -= new EventHandler<AddonProxy.GetOffSetDrCrDetailsCompletedEventArgs>(mClient_GetOffSetDrCrDetailsCompleted);

            try
            {
                if (e.Error == null)
                {
                    if (DeCompressor.Execute(e.Result, e.Error, out mContainer))
                    {
                        Series = DeCompressor.Execute<List<Model.SeriesmasterSC>>(mContainer[0].ListItem);
                        ccboSeries.ItemsSource = null;
                        ccboSeries.ItemsSource = Series;
                        // The first series is preselected so a new record has a series by default.
                        ccboSeries.SelectedIndex = 0;

                        Exchange = DeCompressor.Execute<List<Model.getExchangemaster>>(mContainer[1].ListItem);
                        // Both exchange combos share one list, which is what makes comparing their
                        // SelectedIndex values a test for equal exchanges.
                        ccboExchange.ItemsSource = Exchange;
                        ccboSecondexchange.ItemsSource = Exchange;

                        ccboProductcategory.ItemsSource = DeCompressor.Execute<List<Model.GetProductMaster>>(mContainer[2].ListItem);
                        // The product list is deserialized a second time so each product combo
                        // gets its own list object.
                        ccboProduct.ItemsSource = DeCompressor.Execute<List<Model.GetProductMaster>>(mContainer[2].ListItem);
                        _Narration = DeCompressor.Execute<List<Model.getNarrationmaster>>(mContainer[3].ListItem);
                        ccboNarrationcode.ItemsSource = _Narration;


                    }
                    // These selections run even when the container could not be read, setting each
                    // combo to its first item if it has one.
                    ccboExchange.SelectedIndex = 0;
                    ccboSecondexchange.SelectedIndex = 0;
                    // CODE serves as both value and display, so the narration combo shows the code
                    // that EditClick writes into its Text.
                    ccboNarrationcode.ValueMember = "CODE";
                    ccboNarrationcode.DisplayMember = "CODE";
                    ccboNarrationcode.SelectedIndex = 0;
                    ccboProductcategory.SelectedIndex = 0;
                    ccboProduct.SelectedIndex = 0;
                }
                else
                {
                    MessageHelper.Show(e.Error);
                    return;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion - Operation Service Events -

        #region - Operation Service Events "UpdateHRTEntryDetailsCompleted"-
        /// <summary>
        /// Finishes an HRT insert, update or delete. After the user acknowledges success: an update
        /// returns to view state; a delete reloads, resets to record 1 and returns to view; an
        /// insert grows the pager by one and opens a fresh Add at once so several entries can be
        /// made in a row.
        /// </summary>
        void mClient_UpdateHRTEntryDetailsCompleted(object sender, AddonProxy.UpdateHRTEntryDetailsCompletedEventArgs e)
        {
            navPager.IsEnabled = true;
            IsLoading = false;
            mClient.UpdateHRTEntryDetailsCompleted -= new EventHandler<AddonProxy.UpdateHRTEntryDetailsCompletedEventArgs>(mClient_UpdateHRTEntryDetailsCompleted);
            crud.SetEnable(ButtonType.btnExcel, false);
            // When ErrorHandle fails the transaction is cancelled; when it passes but e.Error is
            // set, only the error text is shown.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Error != null)
                {
                    MessageHelper.Show(e.Error.Message);
                }
                else
                {
                    ErrorWindow.Result lvResult = MessageHelper.Show("Record " + lcAction + " Successfully.", "HRT Entry Details");
                    if (lvResult == ErrorWindow.Result.Ok)
                    {
                        // str is compared in upper case, so "Update" and "Delete" from SaveClick
                        // and DeleteClick match; anything else, such as "Insert", takes the last
                        // branch.
                        if (str.ToUpperInvariant() == "UPDATE")
                        {
                            EnabledControls(true, "MyControl");
                            CancelClick();
                        }
                        else if (str.ToUpperInvariant() == "DELETE")
                        {
                            this.FillRecords("Normal");
                            EnabledControls(true, "MyControl");
                            CurrentRecordNumber = 1;
                            CancelClick();
                        }
                        else
                        {
                            // The pager total grows by one, for example from 10 to 11, so the new
                            // row can be reached without another load.
                            navPager.InitializePager(MaxRecordNumber + 1);
                            crud.CancelTransaction();
                            AddClick();
                        }
                    }
                }
            }
            else
            {
                crud.CancelTransaction();
            }            
        }
        #endregion - Operation Service Events -

        #region - Operation Service Events -
        /// <summary>
        /// Finishes a global offset insert, update or delete with the same steps as the HRT
        /// handler: update returns to view, delete reloads at record 1, insert grows the pager by
        /// one and starts another Add.
        /// </summary>
        void mClient_UpdateGlobalOffsetMasterCompleted(object sender, AddonProxy.UpdateGlobalOffsetMasterCompletedEventArgs e)
        {
            navPager.IsEnabled = true;
            mClient.UpdateGlobalOffsetMasterCompleted -= new EventHandler<AddonProxy.UpdateGlobalOffsetMasterCompletedEventArgs>(mClient_UpdateGlobalOffsetMasterCompleted);
            crud.SetEnable(ButtonType.btnExcel, false);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Error != null)
                {
                    MessageHelper.Show(e.Error.Message);
                }
                else
                {
                    ErrorWindow.Result lvResult = MessageHelper.Show("Record " + lcAction + " Successfully.", "Global Offset Dr-Cr Parameters");
                    if (lvResult == ErrorWindow.Result.Ok)
                    {
                        if (str.ToUpperInvariant() == "UPDATE")
                        {
                            EnabledControls(true, "MyControl");
                            CancelClick();
                        }
                        else if (str.ToUpperInvariant() == "DELETE")
                        {
                            this.FillRecords("Normal");
                            EnabledControls(true, "MyControl");
                            CurrentRecordNumber = 1;
                            CancelClick();
                        }
                        else
                        {
                            navPager.InitializePager(MaxRecordNumber + 1);
                            crud.CancelTransaction();
                            AddClick();
                        }
                    }
                }
            }
            else
            {
                crud.CancelTransaction();
            }            
        }
        #endregion - Operation Service Events -

        /// <summary>
        /// Checks the validation reply before saving. On Insert it rejects equal exchanges, an
        /// order preference already in use (list 0 not empty) and an exchange pair already stored
        /// (list 1 not empty); for any save it rejects an account not found as Current Liability
        /// (list 2 empty). When every check passes it sends the update built by Assign.
        /// </summary>
        void mClient_GetDataValidationCompleted(object sender, AddonProxy.GetDataValidationCompletedEventArgs e)
        {
            llErrorOccured = false;
            mClient.GetDataValidationCompleted -= new EventHandler<AddonProxy.GetDataValidationCompletedEventArgs>(mClient_GetDataValidationCompleted);
            if (e.Error == null)
            {
                if (DeCompressor.Execute(e.Result, e.Error, out mContainer))
                {
                    if (str == "Insert")
                    {
                        // Repeats the exchange test here because SaveClick does not check it
                        // before sending validation.
                        if (ccboExchange.SelectedIndex == ccboSecondexchange.SelectedIndex)
                        {
                            MessageHelper.Show("First and Second Exchange cannot be same");
                            crud.CancelTransaction();
                            llErrorOccured = true;
                            return;
                        }
                        
                        OrderPref = DeCompressor.Execute<List<Model.GetValidData>>(mContainer[0].ListItem);
                        // Any returned row means the value is taken; for example an Insert with
                        // order preference 3 already stored returns one row and stops the save.
                        if (OrderPref.Count > 0)
                        {
                            MessageHelper.Show("Order Preference already Exist in the Database");
                            crud.CancelTransaction();
                            llErrorOccured = true;
                            return;
                        }

                        ExchMast = DeCompressor.Execute<List<Model.GetValidData>>(mContainer[1].ListItem);
                        if (ExchMast.Count > 0)
                        {
                            MessageHelper.Show("First Exchange and Second Exchange already Exist in the Database");
                            crud.CancelTransaction();
                            llErrorOccured = true;
                            return;
                        }
                    }

                    OffsetAc = DeCompressor.Execute<List<Model.GetValidData>>(mContainer[2].ListItem);
                    // Here the test is reversed: zero rows means the account did not qualify.
                    if (OffsetAc.Count==0)
                    {
                        MessageHelper.Show("Account Selected is not Current Liability");
                        crud.CancelTransaction();
                        llErrorOccured = true;
                        return;
                    }
                }
                // If the container could not be read, no check ran and the flag is still false, so
                // the update is still sent.
                if (!llErrorOccured)
                {                    
                    mClient = ServiceFactory.CreateAddonServiceClient();
                    mClient.UpdateGlobalOffsetMasterCompleted += new EventHandler<AddonProxy.UpdateGlobalOffsetMasterCompletedEventArgs>(mClient_UpdateGlobalOffsetMasterCompleted);
                    mClient.UpdateGlobalOffsetMasterAsync(Assign(str), lcAction);
                }
            }
            else
            {
                MessageHelper.Show(e.Error);
            }
        }          
        #region GetTilte
        /// <summary>
        /// Returns the screen title for the two known options and also writes it into the first
        /// tab's header; any other option returns an empty string and leaves the header alone.
        /// </summary>
        public string GetTitle()
        {
            string columnHeader = string.Empty;
            if (tcOption == "brPersonalAd2094")
            {
                columnHeader = "Global Offsetting Dr-Cr";
                (TabControl.Items[0] as DevExpress.Xpf.Core.DXTabItem).Header = "Global Offsetting Dr-Cr";
            }
            else if (tcOption == "brHRTBlockDe2583")
            {
                columnHeader = "HRT Entry Details Master";
                (TabControl.Items[0] as DevExpress.Xpf.Core.DXTabItem).Header = "HRT Entry Details Master";
            }
            return columnHeader;
        }
        #endregion

        #region DefaultFocusableControl
        /// <summary>
        /// Initial focus goes to the series box in brPersonalAd2094 mode and to the entry date in
        /// any other mode.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                if(tcOption =="brPersonalAd2094")
                    return ctxtSeries;
                else
                    return dtxtEntryDate;
            }
        }
        #endregion

        #region Dispose
        /// <summary>
        /// Releases the screen: aborts both service clients, detaches handlers from them and from
        /// the controls, empties the combos and then drops every list, string and control
        /// reference. Nothing on the control may be used afterwards, since the named controls and
        /// Content become null.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                // Aborting stops any pending request before its handlers are detached.
                mClient.Abort();
                mClient.getOffSetAccDetailsCompleted -= new EventHandler<AddonProxy.getOffSetAccDetailsCompletedEventArgs>(mClient_getOffSetAccDetailsCompleted);
                mClient.GetOffSetDrCrDetailsCompleted -= new EventHandler<AddonProxy.GetOffSetDrCrDetailsCompletedEventArgs>(mClient_GetOffSetDrCrDetailsCompleted);
                mClient.UpdateGlobalOffsetMasterCompleted -= new EventHandler<AddonProxy.UpdateGlobalOffsetMasterCompletedEventArgs>(mClient_UpdateGlobalOffsetMasterCompleted);
                mClient.GetDataValidationCompleted -= new EventHandler<AddonProxy.GetDataValidationCompletedEventArgs>(mClient_GetDataValidationCompleted);
                mClient.getClientlisttableCompleted -= new EventHandler<AddonProxy.getClientlisttableCompletedEventArgs>(mClient_getClientlisttableCompleted);
                mClient.getHRTEntryDetailsCompleted -= new EventHandler<AddonProxy.getHRTEntryDetailsCompletedEventArgs>(mClient_getHRTEntryDetailsCompleted);
                mClient.UpdateHRTEntryDetailsCompleted -= new EventHandler<AddonProxy.UpdateHRTEntryDetailsCompletedEventArgs>(mClient_UpdateHRTEntryDetailsCompleted);
                mClient.getOffSetAccDetailsCompleted -= (src, e1) => {};
                mClient.GetGlobalOffsetMasterCompleted -= (src, e) => {};
                mClient.getHRTEntryDetailsCompleted -= (src, e) => { };
                mClient = null;
            }

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }

            // Control events are detached here, while the controls are still set, because they are
            // nulled further down.
            navPager.PagerIndexChanged -= new FenraTo.CustomControl.MyPager.PageIndexhandler(navPager_PagerIndexChanged);
            nchkProductselection.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(nchkProductselection_EditValueChanged);
            ccboNarrationcode.SelectedIndexChanged -= new RoutedEventHandler(ccboNarrationcode_SelectedIndexChanged);
            ccboNarrationcode.KeyDown -= new KeyEventHandler(ccboNarrationcode_KeyDown);            

            if (mSearchBox != null)
            {
                mSearchBox.SearchTitle = null;
                mSearchBox.GridControl.ItemsSource = null;
                mSearchBox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
                mSearchBox = null;
            }            
            ctxtOffsetAc.LostFocus -= new RoutedEventHandler(ctxtOffsetAc_LostFocus);            
            cboClientCode.LostFocus -= new RoutedEventHandler(cboClientCode_LostFocus);            
            Exchange = null;
            _Narration = null;
            Series = null;
            OrderPref = null;
            ExchMast = null;
            OffsetAc = null;
            loOffsetList = null;
            GlobalOffsetMasterList = null;
            mGlobalOffset = null;
            mContainer = null;
            listData = null;
            oSelectedClient = null;
            lstShortcutInfo = null;
            ListOffset = null;
            mboj = null;
            // Combo sources are cleared before the combos themselves are nulled below.
            ccboSeries.ItemsSource = null;
            ccboExchange.ItemsSource = null;
            ccboSecondexchange.ItemsSource = null;
            ccboNarrationcode.ItemsSource = null;
            ccboProductcategory.ItemsSource = null;
            ccboProduct.ItemsSource = null;
            
            CurrCRUDState = null;
            CurrentRecordNumber = 0;
            MaxRecordNumber = 0;
            lcAction = null;
            FirmNumber = null;
            IsNoDataFound = false;
            
            str = null;
            llErrorOccured = false;
            
            lcOffSetAc = null;            
            lcOffSetAc = null;
            FieldHeader = null;
            FieldName = null;
            ColumnVisible = null;
            ColumnWidth = null;
            DataType = null;
            ColumnSummary = null;
            lnOrderPreference = 0;
                        
            lcFirstExchange = null;
            lcSecondExchange = null;
            tcSubString = null;
            tcOption = null;
            sRepHdr = null; lcStr = null;
            lcFilter = null;
            lcFieldHeader = lcFieldName = lnColumnWidth = lcDataType = lcColumnVisible = lcColumnSummary = null;
            frmSearch = null; generateCol = null; objLookup = null; UdsSearch = null; _SearchGrid = null;

            // Nulls each named control field so the control tree can be released; this must stay
            // last because earlier steps still use these fields.
            LayoutRoot = null; lyoutTop = null; lytBtns = null; crud = null; navPager = null; prgrBar = null; lytSeriesDtls = null; lblVoucherSeries = null;
            ccboSeries = null; ctxtSeries = null; lblOrderPreference = null; lytgExchDtls = null; lblFirstExchange = null; ctxtFirstExchange = null;
            lblSecondExchange = null; ccboSecondexchange = null; ctxtSecondExchange = null; lblOffsetAc = null; ctxtOffsetAc = null; ccboExchange = null; lytgEntryDate = null;
            dtxtEntryDate = null; lytgAccountDtls = null; cboClientCode = null; lytClientName = null; txtClientName = null; lytgProductDetails = null; lytProduct = null; ccboProduct = null;
            ntxtProdcode = null; ctxtProductDesc = null; lblBlockedAmount = null; ntxtBlockedAmount = null; lytNarrationDtls = null;
            ccboNarrationcode = null; ctxtNarrationcode = null; lblNarrationDtls = null; lytgNarration = null; lblNarration1 = null; ctxtNarration1 = null; ctxtNarrat1 = null; 
            lblNarration2 = null; ctxtNarration2 = null; ctxtNarrat2 = null; lblNarration3 = null; ctxtNarration3 = null; ctxtNarrat3 = null; lblNarration4 = null; ctxtNarration4 = null; ctxtNarrat4 = null;
            lytgOtherCriteria1 = null; lblOneSidedCredit = null; lblIgnoreBilltoBill = null; lblIncludeMarginAc = null;
            lytgOtherCriteria2 = null; lbligInActCl = null; nchkIgInactCl = null; lblProductSelection = null; nchkProductselection = null; lblProduct = null; ccboProductcategory = null;
            ctxtProduct = null; this._CurrCRUDControl = null;
            this.DataContext = null;
            this.Content = null;
        }
        #endregion

        #endregion
    }
}
