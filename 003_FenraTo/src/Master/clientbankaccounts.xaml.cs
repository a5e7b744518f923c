/*
 * Maintains one client's bank accounts in a form and an editable grid, loading, editing,
 * validating and saving them through asynchronous calls on a master service client. Loading is
 * two-stage: a client lookup (getClients) runs first, and its completion handler starts a
 * bank-details request (getClientBankDetails) tagged with the same user-state string ("OkClick",
 * "Search" or "FetchingRecords"), which decides how each completion handler reacts. Row 0 of
 * _listClientBankDetails is the default account: the form fields bind to it, while the grid shows
 * the whole list. Saving either builds a "~"/"|" delimited parameter string for all kept and
 * deleted rows, or, once the account number has been cleared, sends every loaded row flagged for
 * deletion. Most state lives in shared fields (the row lists, the IsEnableEditing,
 * IsWhileLoadNoDetails and IsDeleted flags, and objMaster, which most requests reassign), so the
 * order of handler calls matters.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using FenraTo.LDErrorWriter;
using Model;
using FenraTo.MasterProxy;
using System.Windows.Input;
using System.Collections.ObjectModel;

namespace FenraTo.Master
{
    using LDErrorWriter = FenraTo.LDErrorWriter.LDErrorWriter;

    public partial class ClientBankAccounts : BaseControl, IBaseControl
    {
        #region ClassLevel
        /// <summary>
        /// Set by the "FetchingRecords" client lookup: true when it returned no clients, false when
        /// it found one. EditClick refuses to enter edit mode while it is true.
        /// </summary>
        public bool IsNoDataFound { get; set; }
        #endregion

        #region Private Variables

        List<ProductMaster> _listProductMaster = null;
        List<BankNameDetalis> _listBankNames = null;
        LDSearchWindow frmSearch = null;
        List<ClientDetailsForSearch> _listSearchWindow = null;
        ObservableCollection<Model.ClientBankDetails> loBrowse22 = new ObservableCollection<Model.ClientBankDetails>();
        /// <summary>
        /// Rows shown in the grid. Index 0 is the default bank account and is also the form's
        /// DataContext, so many methods write straight into element 0 and expect the list to be
        /// non-empty. Loading adds a placeholder row when the service returns no accounts.
        /// </summary>
        List<ClientBankDetails> _listClientBankDetails = null;
        /// <summary>
        /// Copy of the row list taken when the account number is cleared. It shares the row
        /// objects, so row 0 is already blanked. SaveClick's delete path sends these rows with the
        /// delete flag set.
        /// </summary>
        List<ClientBankDetails> _listDuplicateClientBankDetails = null;
        /// <summary>
        /// Rows removed from the grid with the context-menu delete. InsertRecords appends them with
        /// RowDelete set, so the service receives them flagged "Y".
        /// </summary>
        List<ClientBankDetails> _listDeletedClientBankDetails = null;
        /// <summary>
        /// Rows actually sent on an insert/update: the current grid rows plus the deleted rows. It
        /// is rebuilt on each save.
        /// </summary>
        List<ClientBankDetails> _listUpdatedRecords = null;
        List<ClientBankDetails> _listBankNameNull = null;
        List<BankNameDetalis> _listParticularBank = null;
        List<ClientDetailsForSearch> sortedList = null;
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Shared scratch list from the empty-row checks in CreateRow and the grid's Enter
        /// handling. ValidateEmptyRows and ValidateEmptyRowsForUpdate use a local of the same name
        /// instead.
        /// </summary>
        List<ClientBankDetails> listEmptyRecords=null;
        int CurrentRecordNumber = 1;
        int MaxRecordNumber = 0;
        /// <summary>
        /// True when the loaded client has real bank rows, or once the first bank-name change in
        /// edit mode has unlocked the controls. It decides whether EditClick unlocks every editor
        /// or only the bank-name lookup.
        /// </summary>
        bool IsEnableEditing = false;
        /// <summary>
        /// True when the loaded client has no bank rows and the list holds only the placeholder
        /// row. SaveClick and CancelClick check it to handle that single-row case separately.
        /// </summary>
        bool IsWhileLoadNoDetails = false;
        /// <summary>
        /// Set when the account number is cleared in edit mode, and reset by EditClick. While it is
        /// true, SaveClick sends a delete request for the saved rows instead of an insert/update.
        /// </summary>
        public bool IsDeleted = false;
        /// <summary>
        /// Service client shared by every master request. Most request paths replace it with a new
        /// client before subscribing, and each completion handler detaches from whatever client
        /// this field holds when it runs.
        /// </summary>
        MasterServiceClient objMaster = null;
        AppControls.SearchBox generateCol = null;
        string tcSubString = string.Empty;
        string lcFilter = string.Empty;
        string strParam = string.Empty;
        string strValid = string.Empty;
        string FieldHeader = string.Empty;
        string FieldName = string.Empty;
        string ColumnVisible = string.Empty;
        string ColumnWidth = string.Empty;
        string DataType = string.Empty;
        string ColumnSummary = string.Empty;
        string strError = string.Empty;
        int lnRowNumber = 0;
        /// <summary>
        /// Transaction number of the default bank row as loaded by an "OkClick" lookup.
        /// InsertRecords stamps it onto whichever row is the default at save time. The OK click
        /// resets it to 0.
        /// </summary>
        int lnBrokTrans = 0;

        /// <summary>
        /// Add-on service client used only to log Edit and Search clicks as option history. Its
        /// completion handler just detaches itself.
        /// </summary>
        FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;
        #endregion

        #region Constructor
        /// <summary>
        /// Starts the product-master and bank-master loads before any client is chosen, so the
        /// lookups are ready for editing. The form starts read-only, with Search disabled until a
        /// client has been loaded.
        /// </summary>
        public ClientBankAccounts()
        {
            this.AllowMultipleInstance = false; 
            InitializeComponent();
            ShortCutBind();
            FillComboBox();
            FillBankNames();
            // One search dialog is created and reused for the life of the control. SearchClick
            // only shows it again, so handlers attached here persist across searches.
            frmSearch = new LDSearchWindow() { Title = "Account Search" };
            frmSearch.Closed += new EventHandler(frmSearch_Closed);
            frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            // Search stays disabled until a client lookup by OK click or search succeeds, because
            // the getClientsCompleted branches are what enable it.
            crudBut.SetEnable(ButtonType.Search, false);
            _listDeletedClientBankDetails = new List<ClientBankDetails>();
            _listUpdatedRecords = new List<ClientBankDetails>();
            // Connects the toolbar's Edit, Save, Search, Cancel and Info actions to this control's
            // methods. This must run before the toolbar is used.
            ButtonEvents();
            // With false, every editor is read-only and grid editing is off.
            ReadOnlyControls(false);
        }
        #endregion

        #region Events
        //Event for SearchDone
        private void frmSearch_SearchDone(bool completedWork)
        {
            try
            {
                // completedWork is false when the dialog ended without a confirmed selection. In
                // that case nothing is loaded.
                if (completedWork)
                {
                    ClientDetailsForSearch objCDFS = frmSearch.GridControl.SelectedItem as ClientDetailsForSearch;
                    if (objCDFS != null)
                    {
                        // The dialog is hidden, not closed, so it can be shown again. The selected
                        // client's code then starts the "Search" chain: getClients, then
                        // getClientBankDetails, both handled with the "Search" user state.
                        frmSearch.Hide();
                        objMaster = ServiceFactory.CreateMasterClient(); objMaster.getClientsCompleted += new EventHandler<getClientsCompletedEventArgs>(objMaster_getClientsCompleted);
                        objMaster.getClientsAsync(0, objCDFS.ClientCode, "Search"); 
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        //Event for Closed
        void frmSearch_Closed(object sender, EventArgs e)
        {
            try
            {
                // Removing and then re-adding the same handler keeps SearchDone attached after the
                // dialog closes. If exactly one subscription existed, the count stays at one.
                frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        //Event for Space
        private void ComboBox_KeyDown(object sender, KeyEventArgs e)
        {
            // In the grid and form dropdowns, Space closes an open popup. leBankGrid_KeyDown uses
            // Space to open the bank popup instead.
            var lcControl = (DevExpress.Xpf.Editors.ComboBoxEdit)sender;
            if (e.Key == Key.Space)
                if (lcControl.IsPopupOpen) lcControl.ClosePopup();
        }

        //Event for RadioButtonChecked
        void frmSearch_RadioButtonChecked(object sender, System.EventArgs e)
        {
            try
            {
                // The five search columns are rebuilt before each filtered search, because
                // GridColumnGenerator clears the dialog's columns first.
                GridColumnGenerator();
                tcSubString = string.Empty;
                lcFilter = ((System.Windows.Controls.ContentControl)sender).Content.ToString();

                // "Refresh" and "Confirm" are radio-button captions that start no query. Any other
                // caption is a filter value.
                if (lcFilter != "Refresh" & lcFilter != "Confirm")
                {
                    // Single quotes are doubled because both values are concatenated into a query
                    // fragment inside single-quoted literals.
                    string lcFirmNumber = (Convert.ToString(CurrentCompany.Firmnumber) ?? string.Empty).Replace("'", "''");
                    string lcSafeFilter = lcFilter.Replace("'", "''");

                    // Builds the WHERE fragment. "All" filters only by firm. "0-9" keeps accounts
                    // whose first character has an ASCII code below 65 or above 90, so it matches
                    // anything outside uppercase A–Z. Any other caption becomes a prefix match:
                    // caption "B" gives " AND Ldfibs.FIBSACCT like 'B%' AND Ldfibs.FIRMNUMBER =
                    // '<firm>'".
                    if (lcFilter == "All")
                        tcSubString = " AND Ldfibs.FIRMNUMBER ='" + lcFirmNumber + "'";

                    else if (lcFilter == "0-9")
                        tcSubString = " AND (ascii(substr(Ldfibs.FIBSACCT, 1,1)) < 65 or ascii(substr(Ldfibs.FIBSACCT, 1,1)) > 90) AND Ldfibs.FIRMNUMBER = '" + lcFirmNumber + "'";

                    else
                        tcSubString = " AND Ldfibs.FIBSACCT like '" + lcSafeFilter + "%' AND Ldfibs.FIRMNUMBER = '" + lcFirmNumber + "'";

                    // Sends the fragment to getClientDataForSearch. Results arrive in
                    // objMaster_getClientDataForSearchCompleted.
                    SearchClick(tcSubString);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        //Event for CurrentItemchange
        private void gridBankAccountDetails_CurrentItemChanged(object sender, DevExpress.Xpf.Grid.CurrentItemChangedEventArgs e)
        {
            try
            {
                // Negative handles (group or new-item rows) are skipped, so the editability rules
                // below only apply to data rows.
                if (dgvBankAccounts.FocusedRowHandle < 0) return;
                if (gridBankAccountDetails.IsValidRowHandle(dgvBankAccounts.FocusedRowHandle))
                {
                    // Row 0 is the default account, whose bank data is edited through the form
                    // fields. Its grid columns are therefore locked, and only the RTGS cheque name
                    // and IFSC code stay editable, and only in Edit state.
                    if (dgvBankAccounts.FocusedRowHandle == 0)
                    {
                        EnableGridColumns(DevExpress.Utils.DefaultBoolean.False);
                        gcRTGSChqName.AllowEditing = gcIFSCCode.AllowEditing = crudBut.CurrFormState == FormStates.Edit ? DevExpress.Utils.DefaultBoolean.True : DevExpress.Utils.DefaultBoolean.False;
                    }
                    else
                    {
                        // Other rows are fully editable in Edit state. Outside Edit state only the
                        // cheque-name and IFSC columns are locked explicitly; the rest keep
                        // whatever AllowEditing they had.
                        if (crudBut.CurrFormState == FormStates.Edit)
                        {
                            EnableGridColumns(DevExpress.Utils.DefaultBoolean.True);
                            gcRTGSChqName.AllowEditing = gcIFSCCode.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        }
                        else
                        {
                            gcRTGSChqName.AllowEditing = gcIFSCCode.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        }
                    }
                    // On a valid row the dropdown editors show no clear button. Otherwise the
                    // clear button sits in the popup.
                    SetClearButtonOnEditors(DevExpress.Xpf.Editors.EditorPlacement.None);
                }
                else
                {
                    SetClearButtonOnEditors(DevExpress.Xpf.Editors.EditorPlacement.Popup);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);

            }
        }

        //Event for NullValuebuttonclear
        private void SetClearButtonOnEditors(DevExpress.Xpf.Editors.EditorPlacement objClearOption)
        {
            // Changes only the null-value clear-button placement of the five grid dropdown
            // editors. It does not change their values.
            leBankGrid.NullValueButtonPlacement = objClearOption;
            leProduct.NullValueButtonPlacement = objClearOption;
            cboGridMode.NullValueButtonPlacement = objClearOption;
            cboPOAGrid.NullValueButtonPlacement = objClearOption;
            cboAccounttypeGrid.NullValueButtonPlacement = objClearOption;
        }

        //Event for Space
        private void leBankGrid_KeyDown(object sender, KeyEventArgs e)
        {
            // Space opens the bank dropdown and selects the typed text, so the next keystrokes
            // replace it as a filter.
            if (e.Key == Key.Space)
            {
                var lcControl = (DevExpress.Xpf.Editors.ComboBoxEdit)sender;
                lcControl.ShowPopup();
                lcControl.SelectAll();
            }
        }

        //PreviewKeyDown Event for Grid
        private void gridBankAccountDetails_PreviewKeyDown(object sender, KeyEventArgs e)
        {
            try
            {
                if (dgvBankAccounts.FocusedRowHandle < 0) return;
                // Enter only adds rows in Edit state and on a valid data row. In any other state,
                // Enter keeps the grid's default behaviour.
                if (crudBut.CurrFormState == FormStates.Edit)
                {
                    if (gridBankAccountDetails.IsValidRowHandle(dgvBankAccounts.FocusedRowHandle))
                    {
                        if (e.Key == Key.Return)
                        {
                            // The dropdown columns (account type, POA, product, default mode, bank
                            // name) are excluded, so Enter there commits a popup choice and does
                            // not create a row.
                            if (gridBankAccountDetails.CurrentColumn.Name != "gcBankACType" && gridBankAccountDetails.CurrentColumn.Name != "gcPOA" && gridBankAccountDetails.CurrentColumn.Name != "gcProdDesc" && gridBankAccountDetails.CurrentColumn.Name != "gcDefaultMode" && gridBankAccountDetails.CurrentColumn.Name != "colBankName")
                            {
                                // The active editor is closed first, so the value just typed is in
                                // the row object before the empty-row check reads it.
                                dgvBankAccounts.CloseEditor();
                                Model.ClientBankDetails _objModel = (Model.ClientBankDetails)gridBankAccountDetails.GetFocusedRow();
                                // A row counts as empty when its account number is null or blank,
                                // or its bank code is null or blank. For example, rows {B1,"123"}
                                // and {B1," "} give one empty row, which blocks the new row.
                                listEmptyRecords = _listClientBankDetails.Where(p => (p.BankACNo == null || p.BankCode == null || p.BankCode.Trim().Equals(string.Empty)) || p.BankACNo.Trim().Equals(string.Empty)).ToList();
                                if (listEmptyRecords.Count == 0)
                                {
                                    // The new row copies the focused row's account type and bank
                                    // code and takes row 0's mode. POA starts as "N"; the account
                                    // number is left for the user to enter.
                                    _listClientBankDetails.Add(new ClientBankDetails
                                    {
                                        AccountType = _objModel.AccountType,
                                        POA = "N",
                                        BankCode = _objModel.BankCode,
                                        Mode = _listClientBankDetails[0].Mode
                                    });
                                    gridBankAccountDetails.ItemsSource = _listClientBankDetails;
                                    dgvBankAccounts.CommitEditing();
                                    gridBankAccountDetails.RefreshData();
                                    // Focus moves to the new last row, first column, so the user
                                    // can start typing the account number at once.
                                    dgvBankAccounts.FocusedRowHandle = _listClientBankDetails.Count - 1;
                                    gridBankAccountDetails.CurrentColumn = gridBankAccountDetails.Columns[0];
                                    dgvBankAccounts.IsHitTestVisible = true;
                                }
                                else
                                {
                                    // When an empty row exists, focus moves to the last row's
                                    // second column. The empty row may be elsewhere, since this
                                    // only reports that at least one exists.
                                    AppControls.ErrorWindow.Result objResult = MessageHelper.Show("Bank Account Details cannot be left Empty.", "Required Data", MsgBoxBtnType.Ok);
                                    dgvBankAccounts.FocusedRowHandle = _listClientBankDetails.Count - 1;
                                    gridBankAccountDetails.CurrentColumn = gridBankAccountDetails.Columns[1];
                                    dgvBankAccounts.Focus();
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        //EditvalueChangedEvent for Bank Name
        private void leBankNAme_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            try
            {
                // The first bank-name change in Edit state unlocks the remaining editors once.
                // IsEnableEditing blocks repeat calls until it is reset.
                if (!IsEnableEditing && crudBut.CurrFormState == FormStates.Edit)
                {
                    IsEnableEditing = true;
                    ReadOnlyControls(true);
                }
                if (crudBut.CurrFormState == FormStates.Edit)
                {
                    if (leBankNAme.EditValue != null)
                    {
                        // The chosen code and its display text go into row 0 directly, because the
                        // form's bank lookup edits the default account. The cheque-name and IFSC
                        // columns then become editable.
                        _listClientBankDetails[0].BankCode = Convert.ToString(leBankNAme.EditValue);
                        _listClientBankDetails[0].BankName = Convert.ToString(leBankNAme.DisplayText);
                        gcRTGSChqName.AllowEditing = gcIFSCCode.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        //EditvalueChangedEvent for Bank AC No
        private void txtBankACNo_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            try
            {
                if (crudBut.CurrFormState == FormStates.Edit)
                    if (string.IsNullOrWhiteSpace(txtBankACNo.Text))
                    {
                        // Clearing the account number in Edit state is taken as deleting the
                        // client's whole bank set. The handler needs at least row 0 to exist.
                        if (_listClientBankDetails != null && _listClientBankDetails.Count > 0)
                        {
                            IsDeleted = true;
                            // Row 0 is blanked with single spaces and marked "D", then reset to a
                            // "Current", POA "N" shell for display.
                            ClearFields("D");
                            _listClientBankDetails[0].AccountType = "Current";
                            _listClientBankDetails[0].POA = "N";
                            //Modified the backup list based on updated Bank A/c Nos
                            _listDuplicateClientBankDetails = _listClientBankDetails.ToList();
                            // Only row 0 is kept. For example, 3 loaded rows become 1 shown row,
                            // while the snapshot keeps all 3.
                            _listClientBankDetails.RemoveRange(1, _listClientBankDetails.Count - 1);
                            LayoutRoot.DataContext = _listClientBankDetails[0];
                            gridBankAccountDetails.ItemsSource = _listClientBankDetails;
                            gridBankAccountDetails.RefreshData();
                            leBankNAme.IsEnabled = true;
                            IsEnableEditing = false;
                            // Focus is queued on the dispatcher, so it lands after the data
                            // rebinding above has been processed.
                            leBankNAme.Dispatcher.BeginInvoke(() => leBankNAme.Focus());
                        }
                    }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        //DeleteItemClick Event
        private void deleteRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            try
            {
                // Only rows after the default row can be removed. Handle 0 gets a message instead,
                // because the default account cannot be deleted here.
                if (gridBankAccountDetails.IsValidRowHandle(dgvBankAccounts.FocusedRowHandle))
                    if (dgvBankAccounts.FocusedRowHandle > 0)
                    {
                        Model.ClientBankDetails gridBank = (Model.ClientBankDetails)gridBankAccountDetails.SelectedItem;
                        gridBank.UserAction = "D";
                        // The row object is kept with UserAction "D" before it leaves the grid, so
                        // InsertRecords can still send it flagged for deletion.
                        _listDeletedClientBankDetails.Add(gridBank);
                        dgvBankAccounts.DeleteRow(dgvBankAccounts.FocusedRowHandle);
                        leBankNAme.Focus();
                    }
                    else
                    {
                        MessageHelper.Show("Default Bank A/c cannot be Deleted.", "Required Data", leBankNAme);
                    }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        //AddRowItem Event
        private void addRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            CreateRow();
        }

        //pager PagerIndex Changed
        private void pager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {

        }

        //LostFocus Event for ClientCode 
        private void txtClcode_lostfocus(object sender, System.Windows.RoutedEventArgs e)
        {
            // Entering a client code and leaving the box moves focus to the OK button, ready to
            // load the client.
            if (string.IsNullOrWhiteSpace(txtClcode.Text)) return;
            navCrudOK.Focus();
        }

        //Click Eevnt for OK Button 
        private void navCrudOK_Click(object sender, System.Windows.Input.MouseButtonEventArgs e)
        {
            if (string.IsNullOrWhiteSpace(txtClcode.Text))
                MessageHelper.Show("Please Enter Client Code", "Message Box", txtClcode);
            else
            {
                // The transaction number from any earlier client is cleared before the new
                // "OkClick" chain begins. The "OkClick" branch of
                // objMaster_getClientBankDetailsCompleted then sets it again when the client has
                // bank rows.
                lnBrokTrans = 0;
                objMaster = ServiceFactory.CreateMasterClient();
                objMaster.getClientsCompleted += new EventHandler<getClientsCompletedEventArgs>(objMaster_getClientsCompleted);
                objMaster.getClientsAsync(0, txtClcode.Text, "OkClick");
            }
        }
        #endregion

        #region Completed Events

        //Completed Event for GetClientBankDetails
        void objMaster_getClientBankDetailsCompleted(object sender, getClientBankDetailsCompletedEventArgs e)
        {
            // The handler detaches first because the "Search" and "OkClick" paths reuse the same
            // client for this request, and a leftover subscription would run again on the next
            // completion.
            objMaster.getClientBankDetailsCompleted -= new EventHandler<getClientBankDetailsCompletedEventArgs>(objMaster_getClientBankDetailsCompleted);
            if (e.UserState.Equals("OkClick"))
            {
                _listClientBankDetails = new List<ClientBankDetails>();
                // Data is accepted only when the error check passes and the result decompresses
                // into the list. Both conditions are needed before the list is read.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.ClientBankDetails>>(e.Result, out  _listClientBankDetails, false))
                {
                    if (_listClientBankDetails.Count == 0)
                    {
                        // For a client with no accounts, a placeholder row ("Current", POA "N") is
                        // added, so row 0 exists for the form. IsWhileLoadNoDetails marks it as a
                        // placeholder.
                        IsWhileLoadNoDetails = true;
                        IsEnableEditing = false;
                        _listClientBankDetails.Add(new ClientBankDetails { POA = "N", AccountType = "Current" });
                    }
                    else
                    {
                        // When accounts exist, row 0 is made both the current and the previous
                        // default bank. InsertRecords later compares these two flags to move the
                        // transaction number. The UPID and default-bank columns stay locked until
                        // EditClick.
                        gcUPID.AllowEditing = DevExpress.Utils.DefaultBoolean.False; 
                        colDefaultBank.AllowEditing = DevExpress.Utils.DefaultBoolean.False;       
                        _listClientBankDetails[0].DEFAULTBANK = 1;
                        _listClientBankDetails[0].PREVIOUSDEFAULTBANK = 1;
                        lnBrokTrans = _listClientBankDetails[0].BrokTransNo;
                        IsEnableEditing = true;
                        IsWhileLoadNoDetails = false;
                    }
                    // Copies the looked-up client's code, name and terminal onto row 0 and binds
                    // the form and grid.
                    SetDataSource(_listSearchWindow);
                    this.IsLoading = false;
                    leBankNAme.Dispatcher.BeginInvoke(() => leBankNAme.Focus());
                }
                else
                {
                    this.IsLoading = false;
                    // This fallback is used when there was no service error but the result could
                    // not be read into a list. It then shows an empty placeholder record. Any
                    // other failure only clears the loading state.
                    if (e.Error == null & _listClientBankDetails == null)
                    {
                        IsWhileLoadNoDetails = true;
                        IsEnableEditing = false;
                        _listClientBankDetails = new List<ClientBankDetails>();
                        _listClientBankDetails.Add(new ClientBankDetails { POA = "N", AccountType = "Current" });
                        SetDataSource(_listSearchWindow);
                        this.IsLoading = false;
                        leBankNAme.Dispatcher.BeginInvoke(() => leBankNAme.Focus());
                    }
                }

            }
            else if (e.UserState.Equals("FetchingRecords"))
            {
                // In this path decompression is tried even when its result is not checked. A null
                // list is then handled below like an empty one.
                _listClientBankDetails = new List<ClientBankDetails>();

                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    DeCompressor.Execute<List<Model.ClientBankDetails>>(e.Result, out  _listClientBankDetails, false);
                    // The null check is needed because a failed decompression can leave the out
                    // parameter null.
                    if (_listClientBankDetails != null)
                        if (_listClientBankDetails.Count == 0)
                        {
                            IsWhileLoadNoDetails = true;
                            IsEnableEditing = false;
                            _listClientBankDetails.Add(new ClientBankDetails { POA = "N", AccountType = "Current" });
                        }
                        else
                        {
                            IsEnableEditing = true;
                            IsWhileLoadNoDetails = false;
                        }
                    else
                    {
                        IsWhileLoadNoDetails = true;
                        IsEnableEditing = false;
                        _listClientBankDetails = new List<ClientBankDetails>();
                        _listClientBankDetails.Add(new ClientBankDetails { POA = "N", AccountType = "Current" });
                    }
                    SetDataSource(_listSearchWindow);
                    this.IsLoading = false;
                }
                else
                {
                    this.IsLoading = false;
                }
            }
            else if (e.UserState.Equals("Search"))
            {
                // For the "Search" user state, loading ends before the result is checked, so a
                // failure does not leave the busy indicator showing.
                this.IsLoading = false;
                _listClientBankDetails = new List<ClientBankDetails>();
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.ClientBankDetails>>(e.Result, out  _listClientBankDetails, false))
                {
                    if (_listClientBankDetails.Count == 0)
                    {
                        // When the searched client has no accounts, the client-code box is cleared
                        // along with the placeholder row.
                        txtClcode.Text = "";
                        IsWhileLoadNoDetails = true;
                        IsEnableEditing = false;
                        _listClientBankDetails.Add(new ClientBankDetails { POA = "N", AccountType = "Current" });
                    }
                    else
                    {
                        IsEnableEditing = true;
                        IsWhileLoadNoDetails = false;
                    }
                    SetDataSource(_listSearchWindow);

                    if ((_listClientBankDetails != null && _listClientBankDetails.Count > 0))
                    {
                        // The code box shows the code from the first client-lookup result.
                        txtClcode.Text = _listSearchWindow[0].ClientCode;
                    }

                    leBankNAme.Dispatcher.BeginInvoke(() => leBankNAme.Focus());

                }
                else
                {
                    // This is the same no-error, unreadable-result fallback as in the "OkClick"
                    // branch: it shows a placeholder record.
                    if (e.Error == null & _listClientBankDetails == null)
                    {
                        IsWhileLoadNoDetails = true;
                        IsEnableEditing = false;
                        _listClientBankDetails = new List<ClientBankDetails>();
                        _listClientBankDetails.Add(new ClientBankDetails { POA = "N", AccountType = "Current" });
                        SetDataSource(_listSearchWindow);
                        leBankNAme.Dispatcher.BeginInvoke(() => leBankNAme.Focus());
                    }
                }
            }
        }

        //Completed Event for GetClients
        void objMaster_getClientsCompleted(object sender, getClientsCompletedEventArgs e)
        {
            // The handler detaches before any branch runs. The "Search" and "OkClick" branches
            // reuse the same objMaster for the follow-up bank-details request.
            objMaster.getClientsCompleted -= new EventHandler<getClientsCompletedEventArgs>(objMaster_getClientsCompleted);
            if (e.UserState.Equals("FetchingRecords"))
            {
                // Only the "FetchingRecords" lookup applies the returned role permissions to the
                // toolbar buttons.
                Helper.RoleButton(crudBut, e.RoleButton);
                _listSearchWindow = new List<ClientDetailsForSearch>();
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.ClientDetailsForSearch>>(e.Result, out  _listSearchWindow, false))
                {
                    // The bank details of the first returned client are then loaded. This branch
                    // creates a fresh client for the follow-up request.
                    if (_listSearchWindow.Count > 0)
                    {
                      IsNoDataFound = false;
                      this.IsLoading = true;
                      objMaster = ServiceFactory.CreateMasterClient(); objMaster.getClientBankDetailsCompleted += new EventHandler<getClientBankDetailsCompletedEventArgs>(objMaster_getClientBankDetailsCompleted);
                      objMaster.getClientBankDetailsAsync(_listSearchWindow[0].ClientCode, "FetchingRecords");
                     }
                    else
                        IsNoDataFound = true;
                }
            }
            else if (e.UserState.Equals("Search"))
            {
                _listSearchWindow = new List<ClientDetailsForSearch>();
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.ClientDetailsForSearch>>(e.Result, out  _listSearchWindow, false))
                {
                    if (_listSearchWindow.Count > 0)
                    {
                        // A client was found, so Search is enabled. The bank-details request goes
                        // out on the same objMaster, tagged "Search".
                        this.IsLoading = true;
                        crudBut.SetEnable(ButtonType.Search, true);
                        objMaster.getClientBankDetailsCompleted += new EventHandler<getClientBankDetailsCompletedEventArgs>(objMaster_getClientBankDetailsCompleted);
                        objMaster.getClientBankDetailsAsync(_listSearchWindow[0].ClientCode, "Search");
                    }
                }
            }
            else if (e.UserState.Equals("OkClick"))
            {

                _listSearchWindow = new List<ClientDetailsForSearch>();
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.ClientDetailsForSearch>>(e.Result, out  _listSearchWindow, false))
                {
                    if (_listSearchWindow.Count > 0)
                    {
                        this.IsLoading = true;
                        crudBut.SetEnable(ButtonType.Search, true);
                        objMaster.getClientBankDetailsCompleted += new EventHandler<getClientBankDetailsCompletedEventArgs>(objMaster_getClientBankDetailsCompleted);
                        objMaster.getClientBankDetailsAsync(_listSearchWindow[0].ClientCode, "OkClick");
                    }
                    else
                    {
                        // If no client matches the typed code, or the lookup fails, Search is
                        // disabled again and a message returns focus to the code box.
                        crudBut.SetEnable(ButtonType.Search, false);
                        MessageHelper.Show("Data does not exist for Account selected", "Account Problem", txtClcode);
                    }
                }
                else
                {
                    crudBut.SetEnable(ButtonType.Search, false);
                    MessageHelper.Show("Data does not exist for Account selected", "Account Problem", txtClcode);
                }
            }
        }

        //Completed Event for GetClientDataforSearch
        private void objMaster_getClientDataForSearchCompleted(object sender, getClientDataForSearchCompletedEventArgs e)
        {
            objMaster.getClientDataForSearchCompleted -= new EventHandler<getClientDataForSearchCompletedEventArgs>(objMaster_getClientDataForSearchCompleted);
            // The loading panel is hidden before the result check, so it also clears after a
            // failed request.
            frmSearch.GridControl.ShowLoadingPanel = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.ClientDetailsForSearch>>(e.Result, out  _listSearchWindow, false))
            {
                if (_listSearchWindow.Count > 0)
                {
                    // The grid receives the results in service order. The dialog's own ItemsSource
                    // receives them sorted by client name. Both are copies made with ToList.
                    sortedList = _listSearchWindow.OrderBy(p => p.ClientName).ToList();
                    frmSearch.GridControl.ItemsSource = _listSearchWindow.ToList();
                    frmSearch.ItemsSource = sortedList.ToList();
                }
                else
                {
                    frmSearch.GridControl.ItemsSource = _listSearchWindow;
                    MessageHelper.Show("No Detail Found.", "No Data", txtClcode);
                }
            }
        }

        //Complted Event for UpdateClientBankDetails
        private void objMaster_UpdateClientBankDetailsCompleted(object sender, UpdateClientBankDetailsCompletedEventArgs e)
        {
            // Save and delete both complete here. The user state ("Insert" or "Delete") decides
            // the follow-up action.
            objMaster.UpdateClientBankDetailsCompleted -= new EventHandler<UpdateClientBankDetailsCompletedEventArgs>(objMaster_UpdateClientBankDetailsCompleted);
            AppControls.ErrorWindow.Result objResult;
            try
            {
                if (e.UserState.Equals("Insert"))
                {
                    if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                    {
                        objResult = MessageHelper.Show("Record Updated Successfully.", "Client Bank Details", MsgBoxBtnType.Ok);
                        // After a successful save and OK on the message, the form is reset to
                        // empty: a fresh record with ProductCode -1, an empty grid, read-only
                        // editors, the transaction committed, and client-code entry enabled again.
                        if (objResult == ErrorWindow.Result.Yes)
                        {
                            LayoutRoot.DataContext = new Model.ClientBankDetails() { ProductCode = -1 };
                            txtClcode.Text = string.Empty;
                            gridBankAccountDetails.ItemsSource = new List<ClientDetailsForSearch>();
                            ClearFields("U");
                            ReadOnlyControls(false);
                            IsWhileLoadNoDetails = false;
                            EnableGridColumns(DevExpress.Utils.DefaultBoolean.False);
                            crudBut.CommitTransaction();
                            txtClcode.IsEnabled = true;
                            navCrudOK.IsEnabled = true;
                            crudBut.SetEnable(ButtonType.Search, false);
                        }
                    }
                }
                else if (e.UserState.Equals("Delete"))
                {
                    if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                    {
                        objResult = MessageHelper.Show("Record Deleted Successfully.", "Client Bank Details", MsgBoxBtnType.Ok);
                        if (objResult == ErrorWindow.Result.Yes)
                        {
                            // After a delete, the records are fetched again through the
                            // "FetchingRecords" chain and the controls are locked.
                            FetchingRecords(CurrentRecordNumber, txtClientCode.Text);
                            DisableAllControls();
                            IsWhileLoadNoDetails = false;
                            leBankNAme.Dispatcher.BeginInvoke(() => leBankNAme.Focus());
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        //Complted Event for GetProductMaster
        private void objMaster_getProductMasterCompleted(object sender, getProductMasterCompletedEventArgs e)
        {
            objMaster.getProductMasterCompleted -= new EventHandler<getProductMasterCompletedEventArgs>(objMaster_getProductMasterCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.ProductMaster>>(e.Result, out  _listProductMaster, false))
                {
                    // The same product list feeds the form lookup and the grid's ProductCode
                    // column editor.
                    leProduct.ItemsSource = _listProductMaster;
                    ((DevExpress.Xpf.Editors.Settings.LookUpEditSettingsBase)((DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings)gridBankAccountDetails.Columns["ProductCode"].EditSettings)).ItemsSource = _listProductMaster;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        //Completed Event for GetBankMaster
        private void objMaster_getBankMasterCompleted(object sender, getBankMasterCompletedEventArgs e)
        {
            objMaster.getBankMasterCompleted -= new EventHandler<getBankMasterCompletedEventArgs>(objMaster_getBankMasterCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<BankNameDetalis>>(e.Result, out  _listBankNames, false))
                {
                    // The bank-name list feeds both the form lookup and the grid's bank column.
                    // CreateProcedureParameters and AssignBankNames also look names up in
                    // _listBankNames, so they need this load to have completed.
                    leBankNAme.ItemsSource = _listBankNames;
                    ((DevExpress.Xpf.Editors.Settings.LookUpEditSettingsBase)colBankName.EditSettings).ItemsSource = _listBankNames;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Common User Defined Methods

       /// <summary>
       /// Appends a blank account row when no row is empty. This is the context-menu counterpart of
       /// pressing Enter in the grid, but it shows no message when blocked. A focused row is
       /// needed, because its type and bank code are copied.
       /// </summary>
       void CreateRow()
        {
            Model.ClientBankDetails _objModel = (Model.ClientBankDetails)gridBankAccountDetails.GetFocusedRow();
            listEmptyRecords = _listClientBankDetails.Where(p => (p.BankACNo == null || p.BankCode == null || p.BankCode.Trim().Equals(string.Empty)) || p.BankACNo.Trim().Equals(string.Empty)).ToList();
            if (listEmptyRecords.Count == 0)
            {
                _listClientBankDetails.Add(new ClientBankDetails
                {
                    AccountType = _objModel.AccountType,
                    POA = "N",
                    BankCode = _objModel.BankCode,
                    Mode = _listClientBankDetails[0].Mode
                });
                // The list is reassigned and refreshed, so the grid shows the appended row. Focus
                // then moves to the new row's first column.
                gridBankAccountDetails.ItemsSource = _listClientBankDetails;
                dgvBankAccounts.CommitEditing();
                gridBankAccountDetails.RefreshData();
                dgvBankAccounts.FocusedRowHandle = _listClientBankDetails.Count - 1;
                gridBankAccountDetails.CurrentColumn = gridBankAccountDetails.Columns[0];
                dgvBankAccounts.IsHitTestVisible = true;
            }
        }

        //Common Method for Search
        private void SearchClick(string p_Filter)
        {
            try
            {
                // The loading panel stays on until objMaster_getClientDataForSearchCompleted turns
                // it off.
                frmSearch.GridControl.ShowLoadingPanel = true;
                objMaster = ServiceFactory.CreateMasterClient();
                objMaster.getClientDataForSearchCompleted += new EventHandler<getClientDataForSearchCompletedEventArgs>(objMaster_getClientDataForSearchCompleted);
                objMaster.getClientDataForSearchAsync(p_Filter, false);
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        //EditClick Event
        private void EditClick()
        {
            try
            {
                // Edit mode needs a client to have been entered or loaded. Otherwise the toolbar
                // transaction is committed straight away, so the toolbar leaves edit state.
                if (!IsNoDataFound && !string.IsNullOrWhiteSpace(txtClcode.Text))
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                    // Logs the click as option history. The reply is ignored apart from detaching
                    // the handler.
                    mOptionHistory.OptionHistoryAsync("Master", "Master - Client Master - Split Details Modification - Client Bank Details - Edit Click", 1387, null);

                    IsDeleted = false;
                    // Client code entry is locked during editing, so a different client cannot be
                    // loaded over unsaved changes.
                    txtClcode.IsEnabled = false;
                    navCrudOK.IsEnabled = false;
                    // A client with accounts gets every editor unlocked. For a placeholder record
                    // only the bank-name lookup is unlocked, and choosing a bank unlocks the rest
                    // through leBankNAme_EditValueChanged.
                    if (IsEnableEditing)
                        ReadOnlyControls(true);
                    else
                    {
                        leBankNAme.IsReadOnly = false;
                        leBankNAme.IsEnabled = true;
                        leBankNAme.ShowEditorButtons = true;
                    }
                    // The UPID, RTGS cheque name, IFSC and default-bank columns open only when
                    // real rows were loaded.
                    if (!IsWhileLoadNoDetails)
                    {
                        gcUPID.AllowEditing = gcRTGSChqName.AllowEditing = gcIFSCCode.AllowEditing = colDefaultBank.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    }

                    // Editing starts on the default row, with focus on the bank-name lookup.
                    dgvBankAccounts.FocusedRowHandle = 0;
                    leBankNAme.Focus();
                }
                else
                {
                    MessageHelper.Show("No Detail Found for Editing.", "No Data", MsgBoxBtnType.Ok);
                    crudBut.CommitTransaction();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Only detaches itself, so repeated Edit or Search clicks do not pile handlers on the
        /// add-on client.
        /// </summary>
        private void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        //Common Method for Search
        private void SearchClick()
        {
            try
            {
                // Each Search click logs option history and subscribes RadioButtonChecked before
                // showing the shared dialog modally.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Master", "Master - Client Master - Split Details Modification - Client Bank Details - Search Click", 1387, null);
                frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
                frmSearch.ShowDialog();
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        //Common Method for Operations Controls
        private void ButtonEvents()
        {
            _CurrCRUDControl = crudBut;
            // Every toolbar function returns true whatever its method did. Validation failures are
            // reported inside the methods themselves.
            crudBut.EditFunc = new Func<bool>(() => { EditClick(); return true; });
            crudBut.SaveFunc = new Func<bool>(() => { SaveClick(); return true; });
            crudBut.SearchFunc = new Func<bool>(() => { SearchClick(); return true; });
            crudBut.CancelFunc = new Func<bool>(() => { CancelClick(); return true; });
            crudBut.InfoFunc = new Func<bool>(() => { InfoClick(); return true; });
        }

        //Common Method for Show Control
        private void InfoClick()
        {
            // Shows the shortcut help grid that ShortCutBind filled.
            this.ShowShortcutKeyInfo = true;
        }

        //Common Method for FillShortcut Controls
        private void ShortCutBind()
        {
            // Four shortcut rows for the help grid: action, key combination, description. Only the
            // Edit row has a fourth value.
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "CLBANKDETAILSEDIT" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        //Method for Clear Controls Fields
        private void ClearFields(string UAct = "D")
        {
            // Blanks row 0 with single spaces, not nulls. CreateProcedureParameters replaces only
            // nulls, so these spaces are sent as they are. UAct becomes the row's UserAction; the
            // default is "D".
            try
            {
                _listClientBankDetails[0].AccountType = " ";
                _listClientBankDetails[0].BankACNo = " ";
                _listClientBankDetails[0].BankCode = " ";
                _listClientBankDetails[0].BankName = " ";
                _listClientBankDetails[0].BranchCode = " ";
                _listClientBankDetails[0].ChequeName = " ";
                _listClientBankDetails[0].IFSCCode = " ";
                _listClientBankDetails[0].MICR = " ";
                _listClientBankDetails[0].Mode = " ";
                _listClientBankDetails[0].POA = " ";
                _listClientBankDetails[0].ProductCode = 0;
                _listClientBankDetails[0].UserAction = UAct;
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        //Method for Clear Controls Fields
        private void SetFieldsToNull()
        {
            try
            {
                // Resets row 0's fields to null and marks it "U". CancelClick uses this to empty
                // the placeholder record before refetching.
                _listClientBankDetails[0].AccountType = null;
                _listClientBankDetails[0].BankACNo = null;
                _listClientBankDetails[0].BankCode = null;
                _listClientBankDetails[0].BankName = null;
                _listClientBankDetails[0].BranchCode = null;
                _listClientBankDetails[0].ChequeName = null;
                _listClientBankDetails[0].IFSCCode = null;
                _listClientBankDetails[0].MICR = null;
                _listClientBankDetails[0].Mode = null;
                _listClientBankDetails[0].POA = null;
                _listClientBankDetails[0].ProductCode = 0;
                _listClientBankDetails[0].UserAction = "U";
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        //Method for Insert Records
        private void InsertRecords()
        {
            try
            {
                // Collects the rows that are the default bank now and those that were the default
                // when loaded. These are computed before the loop changes any transaction numbers.
                List<ClientBankDetails> lstclients = _listClientBankDetails.Where(p => p.DEFAULTBANK == 1).ToList();

                List<ClientBankDetails> lstPrevclients = _listClientBankDetails.Where(p => p.PREVIOUSDEFAULTBANK == 1).ToList();

                // i ends as the index of the last row marked default, or 0 if none is. That row is
                // sent as the header record.
                int i = 0;
                for (int m = 0; m < _listClientBankDetails.Count; m++)
                {
                    // The current default row takes the loaded transaction number and the client
                    // code of the previous default.
                    if (_listClientBankDetails[m].DEFAULTBANK == 1)
                    {
                        _listClientBankDetails[m].BrokTransNo = lnBrokTrans;
                        if (lstPrevclients.Count() > 0)
                            _listClientBankDetails[m].ClientCode = lstPrevclients[0].ClientCode;
                        i = m;
                    }
                    // The previous default row takes the current default's transaction number as
                    // it stands at that point in the loop. For example, if default moves from row
                    // 0 to row 2 (row 2 holding 7, lnBrokTrans 5): at m=0, row 0 gets 7; at m=2,
                    // row 2 gets 5. If no row is default, the previous default gets 0.
                    if (_listClientBankDetails[m].PREVIOUSDEFAULTBANK == 1 && lstclients.Count > 0)
                        _listClientBankDetails[m].BrokTransNo = lstclients[0].BrokTransNo;
                    if (_listClientBankDetails[m].PREVIOUSDEFAULTBANK == 1 && (lstclients == null || lstclients.Count == 0))
                        _listClientBankDetails[m].BrokTransNo = 0;

                    // A row with no bank code takes the code chosen in the form's bank lookup.
                    if (_listClientBankDetails[m].BankCode == null)
                        _listClientBankDetails[m].BankCode = Convert.ToString(leBankNAme.EditValue);

                    // An unset financial year is filled from the first four characters of the
                    // company's financial year, parsed as an integer.
                    if (_listClientBankDetails[m].FinancialYear == 0)
                        _listClientBankDetails[m].FinancialYear = Convert.ToInt32(CurrentCompany.FinancialYear.Substring(0, 4));
                    // An empty or null mode becomes a single space, matching the blank value the
                    // parameter string uses.
                    if (string.IsNullOrEmpty(_listClientBankDetails[m].Mode))
                        _listClientBankDetails[m].Mode = " ";
                    // Every kept row is marked "U" before the rows are sent.
                    _listClientBankDetails[m].UserAction = "U";
                }

                // Deleted rows are appended with RowDelete set. The parameter string then marks
                // them "Y", and the duplicate check skips them.
                _listUpdatedRecords = _listClientBankDetails.ToList();
                if (_listDeletedClientBankDetails.Count > 0)
                {
                    for (int k = 0; k < _listDeletedClientBankDetails.Count; k++)
                    {
                        _listDeletedClientBankDetails[k].RowDelete = true;
                        _listUpdatedRecords.Add(_listDeletedClientBankDetails[k]);
                    }
                }
                // The request goes out only when no kept rows share an account number and bank
                // code.
                if (!CheckDuplicateEntry(_listUpdatedRecords))
                {
                    objMaster = ServiceFactory.CreateMasterClient();
                    objMaster.UpdateClientBankDetailsCompleted += new EventHandler<UpdateClientBankDetailsCompletedEventArgs>(objMaster_UpdateClientBankDetailsCompleted);
                    // Sends the header row plus all kept and deleted rows as one delimited string,
                    // tagged "Insert", so objMaster_UpdateClientBankDetailsCompleted resets the
                    // form.
                    objMaster.UpdateClientBankDetailsAsync(_listClientBankDetails[i], CreateProcedureParameters(_listUpdatedRecords), "Insert");
                }
                else
                {
                    MessageHelper.Show("Duplicate Records can not be inserted.", "Invalid Data", leBankNAme);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        //Method for Create ParametersString
        private string CreateProcedureParameters(List<Model.ClientBankDetails> _list, bool IsDelete = false)
        {
            // The string is rebuilt on each call. It uses the strParam field as its buffer.
            strParam = string.Empty;
            try
            {
                // Each row becomes 16 "~"-separated values ending with "|": bank code, account
                // number, account type, transaction number, bank name, branch, MICR, POA, cheque
                // name, IFSC, product code, delete flag, mode, "N", a space, CUPID. For example,
                // {B1,"123",type null,5} begins "B1~123~Savings~5~…".
                for (int i = 0; i < _list.Count; i++)
                {
                    // A null bank code falls back to the form's selected bank.
                    strParam += _list[i].BankCode == null ? Convert.ToString(leBankNAme.EditValue) : _list[i].BankCode;
                    strParam += "~";

                    strParam += _list[i].BankACNo == null ? " " : _list[i].BankACNo;
                    strParam += "~";

                    // A null account type is sent as "Savings". Other null text fields become a
                    // single space.
                    strParam += _list[i].AccountType != null ? _list[i].AccountType : "Savings";
                    strParam += "~";

                    strParam += _list[i].BrokTransNo;
                    strParam += "~";

                    // The bank name sent is the master-list name for the row's trimmed bank code,
                    // not the row's own text. It is a space when the row has no name or the code
                    // has no match.
                    strParam += _list[i].BankName != null ? (_listBankNames.Where(x => x.BankCode.Trim() == _list[i].BankCode.Trim()).Select(x => x.BankName).FirstOrDefault() ?? " ") : " ";
                    strParam += "~";

                    strParam += _list[i].BranchCode != null ? _list[i].BranchCode : " ";
                    strParam += "~";

                    strParam += _list[i].MICR != null ? _list[i].MICR : " ";
                    strParam += "~";

                    strParam += _list[i].POA != null ? _list[i].POA : " ";
                    strParam += "~";

                    strParam += _list[i].ChequeName != null ? _list[i].ChequeName : " ";
                    strParam += "~";

                    strParam += _list[i].IFSCCode != null ? _list[i].IFSCCode : " ";
                    strParam += "~";

                    strParam += _list[i].ProductCode;
                    strParam += "~";

                    
                    // The delete flag is "Y" for every row when IsDelete is set (the delete-all
                    // path), and otherwise only for rows marked RowDelete.
                    if (IsDelete) strParam += "Y"; else { if (_list[i].RowDelete) strParam += "Y";  else strParam += " ";  }
                    strParam += "~";
                    strParam += _list[i].Mode != null ? _list[i].Mode : " ";
                    // The two fixed values after the mode are always "N" and a space.
                    strParam += "~N~ ~";
                    strParam += _list[i].CUPID;
                    strParam += "|";
                }
            }
            catch (Exception ex)
            {
                // A failure is logged and rethrown, so the caller's catch also sees it and the
                // service call after this method does not happen.
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                throw;
            }
            return strParam;
        }

        //Method for Validate Emoty Rows
        private string ValidateEmptyRows()
        {
            // Any row with a null or blank account number or bank name fails validation, and the
            // toolbar transaction is cancelled. AssignBankNames runs first, so rows that have a
            // bank code are not rejected for a missing name.
            strValid = string.Empty;
            List<ClientBankDetails> listEmptyRecords;
            try
            {
                listEmptyRecords = _listClientBankDetails.Where(p => (p.BankACNo == null || p.BankName == null || p.BankName.Trim().Equals(string.Empty)) || p.BankACNo.Trim().Equals(string.Empty)).ToList();
                if (listEmptyRecords.Count > 0)
                {
                    strValid = "Bank Account Details cannot be left Empty.";
                    crudBut.CancelTransaction();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
            return strValid;
        }

        //Method for Validate Emoty Rows
        private string ValidateEmptyRowsForUpdate()
        {
            strValid = string.Empty;
            List<ClientBankDetails> listEmptyRecords;
            try
            {
                // This looser check fails only rows where both the account number and the bank
                // name are null.
                listEmptyRecords = _listClientBankDetails.Where(p => p.BankACNo == null && p.BankName == null).ToList();
                if (listEmptyRecords.Count > 0) strValid = "Bank Account Details cannot be left Empty.";
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
            return strValid;
        }
        /// <summary>
        /// Sets editability for eight grid columns. The RTGS cheque name, IFSC, UPID and
        /// default-bank columns are handled separately by the callers.
        /// </summary>
        private void EnableGridColumns(DevExpress.Utils.DefaultBoolean isTrue)
        {
            try
            {
                colBankName.AllowEditing = isTrue;
                gcBankACNo.AllowEditing = isTrue;
                gcBankACType.AllowEditing = isTrue;
                gcBankBranch.AllowEditing = isTrue;
                gcMICRCode.AllowEditing = isTrue;
                gcPOA.AllowEditing = isTrue;
                gcProdDesc.AllowEditing = isTrue;
                gcDefaultMode.AllowEditing = isTrue;
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        //Method for set ReadOnly true and false
        private void ReadOnlyControls(bool isTrue)
        {
            try
            {
                // isTrue means editable, so each editor's IsReadOnly is its negation.
                leBankNAme.IsReadOnly = !isTrue;
                txtBankACNo.IsReadOnly = !isTrue;
                cboPOA.IsReadOnly = !isTrue;
                leProduct.IsReadOnly = !isTrue;
                cboMode.IsReadOnly = !isTrue;

                cboType.IsReadOnly = !isTrue;
                txtBrCd.IsReadOnly = !isTrue;
                txtMICR.IsReadOnly = !isTrue;
                txtClientName.IsReadOnly = !isTrue;
                txtClientCode.IsReadOnly = !isTrue;
                txtTerminal.IsReadOnly = !isTrue;

                // Row editing and the row context menu (add and delete rows) follow the same flag.
                dgvBankAccounts.AllowEditing = isTrue;
                dgvBankAccounts.IsRowCellMenuEnabled = isTrue;

                leBankNAme.ShowEditorButtons = isTrue;
                leProduct.ShowEditorButtons = isTrue;
                cboPOA.ShowEditorButtons = isTrue;
                cboMode.ShowEditorButtons = isTrue;
                cboType.ShowEditorButtons = isTrue;

                // The eight grid columns are enabled whatever isTrue is. Callers that want them
                // locked call EnableGridColumns(False) afterwards, as DisableAllControls does.
                EnableGridColumns(DevExpress.Utils.DefaultBoolean.True);
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        //Method for FetchingRecords for Client Details and Bank Details
        private void FetchingRecords(int intRowNumber, string cclientcode)
        {
            try
            {
                // The controls are locked, then a client lookup with an empty code starts the
                // "FetchingRecords" chain. That chain applies role buttons and loads the first
                // returned client's bank details.
                DisableAllControls();
                objMaster = ServiceFactory.CreateMasterClient(); objMaster.getClientsCompleted += new EventHandler<getClientsCompletedEventArgs>(objMaster_getClientsCompleted);
                objMaster.getClientsAsync(0, string.Empty, "FetchingRecords"); 
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        //Method for Set RecordNumber
        private void SetRecordNumber(int intMaxRecordCount)
        {
            try
            {
                // Stores the record count. Nothing else here reads MaxRecordNumber.
                MaxRecordNumber = intMaxRecordCount;
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        //Method for Set DataSource to Controls
        private void SetDataSource(List<Model.ClientDetailsForSearch> _listSearchWindow)
        {
            try
            {
                // The first client-lookup result supplies the code, name and terminal shown on row
                // 0, so that list must be non-empty whenever bank rows exist. A shortfall throws,
                // and the catch logs it.
                if (_listClientBankDetails != null && _listClientBankDetails.Count > 0)
                {
                    _listClientBankDetails[0].ClientCode = _listSearchWindow[0].ClientCode;
                    _listClientBankDetails[0].ClientName = _listSearchWindow[0].ClientName;
                    _listClientBankDetails[0].TermCode = _listSearchWindow[0].TermCode;
                    LayoutRoot.DataContext = _listClientBankDetails[0];
                }
                // The grid is bound even when the list is null or empty; the form is bound only
                // when there is a row 0.
                gridBankAccountDetails.ItemsSource = _listClientBankDetails;

            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        //Method for FilledComboboxItems
        private void FillComboBox()
        {
            try
            {

                // The fixed lists for type, mode and POA are filled at once, while the product
                // list arrives later through objMaster_getProductMasterCompleted.
                cboType.ItemsSource = new BankAccountTypeList();
                cboMode.ItemsSource = new DefaultModeList();
                cboPOA.ItemsSource = new PowerOfAttornyList();
                objMaster = ServiceFactory.CreateMasterClient(); objMaster.getProductMasterCompleted += new EventHandler<getProductMasterCompletedEventArgs>(objMaster_getProductMasterCompleted);
                objMaster.getProductMasterAsync("", false); 
                ((DevExpress.Xpf.Editors.Settings.LookUpEditSettingsBase)((DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings)gridBankAccountDetails.Columns["POA"].EditSettings)).ItemsSource = new PowerOfAttornyList();
                ((DevExpress.Xpf.Editors.Settings.LookUpEditSettingsBase)((DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings)gridBankAccountDetails.Columns["AccountType"].EditSettings)).ItemsSource = new BankAccountTypeList();
                ((DevExpress.Xpf.Editors.Settings.LookUpEditSettingsBase)((DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings)gridBankAccountDetails.Columns["Mode"].EditSettings)).ItemsSource = new DefaultModeList();


            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        //Method for FillBankNames
        private void FillBankNames()
        {
            try
            {
                // Loads the bank master; objMaster_getBankMasterCompleted fills both bank lookups.
                objMaster = ServiceFactory.CreateMasterClient(); objMaster.getBankMasterCompleted += new EventHandler<getBankMasterCompletedEventArgs>(objMaster_getBankMasterCompleted);
                objMaster.getBankMasterAsync(false); 
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        //Method for Disabled Controls
        void DisableAllControls()
        {
            // Order matters here: ReadOnlyControls enables the grid columns, so they are locked
            // again afterwards.
            ReadOnlyControls(false);
            EnableGridColumns(DevExpress.Utils.DefaultBoolean.False);

        }

        //Method for Generating Columns for Search
        void GridColumnGenerator()
        {
            try
            {
                // The five columns are described by parallel "|"-separated strings, where position
                // k in each string belongs to column k. For example, the second column has header
                // "Client Name", field ClientName, visibility "Y" and width 250.
                frmSearch.Columns.Clear();
                FieldHeader = "Client Code|Client Name|Branch Code|Terminal Code|Family";
                FieldName = "ClientCode|ClientName|BranchCode|TermCode|Family";
                ColumnVisible = "Y|Y|Y|Y|Y";
                ColumnWidth = "100|250|100|100|90";
                DataType = "C|C|C|C|C";
                ColumnSummary = "N|N|N|N|N";
                generateCol = new SearchBox();
                generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, frmSearch.GridControl);
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        //Method for AssignBankNames;
        private void AssignBankNames()
        {
            try
            {
                // Fills a missing bank name from the master list by exact, untrimmed code match.
                // This is why ValidateEmptyRows can accept rows that have only a code.
                _listBankNameNull = _listClientBankDetails.Where(p => p.BankName == null).ToList();
                if (_listBankNameNull.Count > 0)
                {
                    for (int i = 0; i < _listBankNameNull.Count; i++)
                    {
                        _listParticularBank = _listBankNames.Where(m => m.BankCode.Equals(_listBankNameNull[i].BankCode)).ToList();
                        _listBankNameNull[i].BankName = _listParticularBank[0].BankName;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        //Save Click Event
        private void SaveClick()
        {
            try
            {
                // The grid editor is closed first, so the last cell edit is in the row objects
                // before validation.
                dgvBankAccounts.CloseEditor();
                leBankNAme.Dispatcher.BeginInvoke(() => leBankNAme.Focus());
                // A placeholder record whose account number and bank name are both still null has
                // nothing to save. The message is shown, the records are fetched again and the
                // form returns to client entry, without a service call.
                if (IsWhileLoadNoDetails)
                {
                    if (_listClientBankDetails.Count == 1)
                    {
                        if (ValidateEmptyRowsForUpdate().Length > 0)
                        {
                            MessageHelper.Show("Record Updated Successfully.", "Client Bank Details", MsgBoxBtnType.Ok);
                            FetchingRecords(CurrentRecordNumber, null);
                            DisableAllControls();
                            txtClcode.IsEnabled = true;
                            navCrudOK.IsEnabled = true;
                            txtClcode.Dispatcher.BeginInvoke(() => txtClcode.Focus());
                            return;
                        }
                    }
                }
                // In delete mode row 0 is blanked again, and the snapshot of every loaded row is
                // sent with the delete flag forced to "Y", tagged "Delete".
                if (IsDeleted)
                {
                    ClearFields("D");
                    objMaster = ServiceFactory.CreateMasterClient();
                    objMaster.UpdateClientBankDetailsCompleted += new EventHandler<UpdateClientBankDetailsCompletedEventArgs>(objMaster_UpdateClientBankDetailsCompleted);
                    objMaster.UpdateClientBankDetailsAsync(_listClientBankDetails[0], CreateProcedureParameters(_listDuplicateClientBankDetails, true), "Delete");
                }
                else
                {

                    // Names are filled from codes before validation. InsertRecords runs only when
                    // no row is empty.
                    AssignBankNames();
                    strError = ValidateEmptyRows();
                    if (strError == string.Empty)
                    {
                        if (_listClientBankDetails.Count > 0)
                            if (!IsDeleted) InsertRecords();
                    }
                    else
                    {
                        MessageHelper.Show(strError, "Invalid Data", leBankNAme);
                    }
                }
                leBankNAme.Dispatcher.BeginInvoke(() => leBankNAme.Focus());
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        //Cancuel Click Event
        private void CancelClick()
        {
            // For a placeholder record the single row is nulled and the records are fetched again.
            // The form is also rebound right away, so it shows the empty row until the fetch
            // completes.
            if (IsWhileLoadNoDetails) //This condition to fetch back deleted records
            {
                if (_listClientBankDetails.Count == 1)
                {
                    SetFieldsToNull();
                    FetchingRecords(CurrentRecordNumber, "Normal");
                    LayoutRoot.DataContext = _listClientBankDetails[0];
                    gridBankAccountDetails.ItemsSource = _listClientBankDetails;
                    gridBankAccountDetails.RefreshData();
                    IsEnableEditing = false;
                }
            }
            else
                FetchingRecords(CurrentRecordNumber, "Normal");
            // Every cancel ends back at client-code entry, with the editors locked and Search
            // disabled.
            DisableAllControls();
            txtClcode.IsEnabled = true;
            navCrudOK.IsEnabled = true;
            crudBut.SetEnable(ButtonType.Search, false);
            txtClcode.Dispatcher.BeginInvoke(() => txtClcode.Focus());
        }

        //Method for CheckDuplicateEntry
        bool CheckDuplicateEntry(List<Model.ClientBankDetails> listClientBank)
        {
            // Kept rows are grouped by account number and bank code, using exact string equality.
            // Two kept rows {B1,"123"} give true, while a kept row and a deleted row with the same
            // values give false.
            bool isRecExist = false;
            var DuplicateList = listClientBank.Where(p => p.RowDelete.Equals(false)).GroupBy(p => new { p.BankACNo, p.BankCode }).Where(grp => grp.Count() > 1).Select(grp => grp.Key);
            if (DuplicateList.Count() > 0) isRecExist = true;
            return isRecExist;
        }

        //CellValueChanging Event
        void TableView_CellValueChanging(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            try
            {
                // Keeps exactly one default bank. The focused row is set to 1 and all others to 0,
                // with the focused row handle used as the list index. For example, with 3 rows and
                // row 2 focused the flags become 0, 0, 1.
                if (e.Column.FieldName == "DEFAULTBANK")
                {
                    gridBankAccountDetails.View.CommitEditing();
                    double value = Convert.ToDouble(e.Value);
                    double focusedrow = dgvBankAccounts.FocusedRowHandle;
                    for (int i = 0; i <= _listClientBankDetails.Count - 1; i++)
                    {
                        if (i == focusedrow)
                            _listClientBankDetails[i].DEFAULTBANK = 1;
                        else
                            _listClientBankDetails[i].DEFAULTBANK = 0;
                    }
                    gridBankAccountDetails.View.CommitEditing();
                    gridBankAccountDetails.ItemsSource = _listClientBankDetails;
                    gridBankAccountDetails.RefreshData();
                    gridBankAccountDetails.View.CommitEditing();
                    // Focus returns to the edited row after the rebinding and refresh.
                    dgvBankAccounts.FocusedRowHandle = Convert.ToInt32(focusedrow);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        //FocusedRowchanged Event
        void grVwExchangeSegment_FocusedRowchanged(object sender, DevExpress.Xpf.Grid.FocusedRowChangedEventArgs e)
        {
            try
            {
                if (dgvBankAccounts.FocusedRowHandle < 0) return;
                ClientBankDetails _objResult = (e.NewRow as ClientBankDetails);

            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        //RowUpdated Event
        void grVwExchangeSegment_RowUpdated(object sender, DevExpress.Xpf.Grid.RowEventArgs e)
        {
            try
            {
                if (dgvBankAccounts.FocusedRowHandle < 0) return;
                RenbevexFrontEndPrefSC _objResult = (e.Row as RenbevexFrontEndPrefSC);
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        void DefaultBank_Validate(object sender, DevExpress.Xpf.Grid.GridCellValidationEventArgs e)
        {
        }
        #endregion

        #region Inherited Methods

        //GetTitle
        public string GetTitle()
        {
            // Title shown for this screen.
            return "Client Bank Details";
        }

        //DefaultFocusable Control
        public Control DefaultFocusableControl
        {
            // The client code box gets focus first, since loading a client is the first step.
            get { return this.txtClcode; }
        }

        //Dispose method
        public void Dispose()
        {
            // The search dialog's data and handlers are released first, so the reused dialog keeps
            // no references to this control.
            if (frmSearch != null)
            {
                frmSearch.GridControl.ItemsSource = null;
                frmSearch.ItemsSource = null;
                frmSearch.Closed -= new EventHandler(frmSearch_Closed);
                frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                frmSearch = null;
            }
            generateCol = null;
           _listProductMaster=null;
           _listBankNames=null;
           _listSearchWindow = null;
           _listClientBankDetails = null;
           _listDuplicateClientBankDetails = null;
           _listDeletedClientBankDetails = null;
           _listUpdatedRecords = null;
           _listBankNameNull = null;
           _listParticularBank = null;
           listEmptyRecords = null;
           sortedList = null;
           lstShortcutInfo = null;
            // Detaches the handlers connected to the XAML controls before the controls themselves
            // are released.
            gridBankAccountDetails.CurrentItemChanged -= new DevExpress.Xpf.Grid.CurrentItemChangedEventHandler(gridBankAccountDetails_CurrentItemChanged);
            leBankGrid.KeyDown -= new KeyEventHandler(leBankGrid_KeyDown);
            gridBankAccountDetails.PreviewKeyDown -= new KeyEventHandler(gridBankAccountDetails_PreviewKeyDown);
            leBankNAme.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(leBankNAme_EditValueChanged);
            txtBankACNo.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(txtBankACNo_EditValueChanged);
            pager.PagerIndexChanged -= new FenraTo.CustomControl.MyPager.PageIndexhandler(pager_PagerIndexChanged);
            cboGridMode.KeyDown -= new KeyEventHandler(ComboBox_KeyDown);
            cboAccounttypeGrid.KeyDown -= new KeyEventHandler(ComboBox_KeyDown);
            cboPOAGrid.KeyDown -= new KeyEventHandler(ComboBox_KeyDown);
            cboProductCodeGrid.KeyDown -= new KeyEventHandler(ComboBox_KeyDown);
            txtClcode.LostFocus -= new System.Windows.RoutedEventHandler(txtClcode_lostfocus);
            navCrudOK.Click -= new MouseButtonEventHandler(navCrudOK_Click);
            leProduct.KeyDown -= new KeyEventHandler(ComboBox_KeyDown);
            cboType.KeyDown -= new KeyEventHandler(ComboBox_KeyDown);
            cboMode.KeyDown -= new KeyEventHandler(ComboBox_KeyDown);
            leBankNAme.KeyDown -= new KeyEventHandler(ComboBox_KeyDown);
            cboPOA.KeyDown -= new KeyEventHandler(ComboBox_KeyDown);
            if (AddRowItem != null) AddRowItem.ItemClick -= new DevExpress.Xpf.Bars.ItemClickEventHandler(addRowItem_ItemClick);
            if (deleteRowItem != null) deleteRowItem.ItemClick -= new DevExpress.Xpf.Bars.ItemClickEventHandler(deleteRowItem_ItemClick);
            // Any pending request on the shared service client is aborted and all its completion
            // handlers are detached, so a late reply cannot reach a disposed control.
            if (objMaster != null)
            {
                objMaster.Abort();
                objMaster.getClientsCompleted -= new EventHandler<getClientsCompletedEventArgs>(objMaster_getClientsCompleted);
                objMaster.getClientDataForSearchCompleted -= new EventHandler<getClientDataForSearchCompletedEventArgs>(objMaster_getClientDataForSearchCompleted);
                objMaster.UpdateClientBankDetailsCompleted -= new EventHandler<UpdateClientBankDetailsCompletedEventArgs>(objMaster_UpdateClientBankDetailsCompleted);
                objMaster.getProductMasterCompleted -= new EventHandler<getProductMasterCompletedEventArgs>(objMaster_getProductMasterCompleted);
                objMaster.getBankMasterCompleted -= new EventHandler<getBankMasterCompletedEventArgs>(objMaster_getBankMasterCompleted);
                objMaster.getClientBankDetailsCompleted -= new EventHandler<getClientBankDetailsCompletedEventArgs>(objMaster_getClientBankDetailsCompleted);
                objMaster = null;
            }
            // The option-history client is released in the same way.
            if (mOptionHistory != null)
            {
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
             tcSubString=null;
             lcFilter=null;
             strParam=null;
             strValid=null;
             FieldHeader=null;
             FieldName=null;
             ColumnVisible=null;
             ColumnWidth=null;
             DataType=null;
             ColumnSummary=null;
             strError=null;
             gridBankAccountDetails.ItemsSource=null;
            cboType.ItemsSource = null;
            cboMode.ItemsSource = null;
            cboPOA.ItemsSource = null;
            // The content and the named controls are dropped after their handlers have been
            // removed.
            this.Content = null;
            lgAccountBankDetails = null;
            layoutItem1 = null;
            txtClientName = null;
            layoutItem4 = null;
            leBankNAme = null;
            layoutItem5 = null;
            txtBankACNo = null;
            layoutItem9 = null;
            cboPOA = null;
            layoutItem2 = null;
            txtClientCode = null;
            txtClcode = null;
            navCrudOK = null;
            layoutItem10 = null;
            leProduct = null;
            layoutItem6 = null;
            cboType = null;
            layoutItem11 = null;
            cboMode = null;
            layoutItem3 = null;
            txtTerminal = null;
            layoutItem7 = null;
            txtBrCd = null;
            layoutItem8 = null;
            txtMICR = null;
            layoutGroup1 = null;
            crudBut = null;
            pager = null;
            gridBankAccountDetails = null;
            colBankName = null;
            leBankGrid = null;
            gcBankACNo = null;
            txtAccNoGrid = null;
            gcBankACType = null;
            cboAccounttypeGrid = null;
            gcBankBranch = null;
            gcMICRCode = null;
            gcPOA = null;
            cboPOAGrid = null;
            gcRTGSChqName = null;
            gcIFSCCode = null;
            txtIFSCCodeGrid = null;
            gcProdDesc = null;
            cboProductCodeGrid = null;
            gcDefaultMode = null;
            cboGridMode = null;
            dgvBankAccounts = null;
            deleteRowItem = null;
            AddRowItem = null;
            LayoutRoot.DataContext = null;
            LayoutRoot = null;

        }
        #endregion

    }
}
