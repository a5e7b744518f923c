/*
 * Records returned cheques. The screen loads cheque-return rows from the addon service, either by
 * a date range or by one chosen field filter, and shows them in a grid ordered by CBOXNO
 * descending; the user then fills in return status, reason and remarks. The toolbar's Add and Edit
 * actions narrow the grid to a subset of the loaded list and unlock the detail editors. Save then
 * sends the visited, complete rows of that subset through the same save call that Delete uses.
 * CurrCRUDState is set by each toolbar action before it runs, and it decides which subset Save
 * sends and what the completion message says. Each awaited service call creates a fresh client in
 * _proxy and finishes in a completion handler that detaches itself and clears IsLoading.
 */
#region Using Directives

using System;
using System.Windows;
using DevExpress.Xpf.Grid;
using System.Windows.Controls;
using DevExpress.Xpf.Editors;
using System.Collections.Generic;
using FenraTo.AddonProxy;
using TalteTra;
using AppControls;
using DevExpress.Xpf.LayoutControl;
using Model;
using System.Linq;
using System.Windows.Threading;
using System.Windows.Input;
using System.Xml.Linq;

#endregion

namespace FenraTo.PersonalAddonII
{
    public partial class ChequeReturnDetails : BaseControl, IBaseControl
    {
        #region Constructor
        public ChequeReturnDetails()
        {
            InitializeComponent();
            // The filter parameters live in LayoutRoot.DataContext through the param property, so
            // bindings on the filter panel read and write this object. Both dates start at today.
            param = new modChqRetDetailsparam() { FromDate = DateTime.Now, ToDate = DateTime.Now };
            // Starts the asynchronous load of the status and reason lookups. Its completion also
            // applies role permissions to btnBasic.
            getStatusMemoDetails();
            _CurrCRUDControl = btnBasic;
            FillCombo();
            CrudNavigation();
            ShortCutBind();
        }
        #endregion

        #region  Variables
        /// <summary>
        /// Replaced by a new client on every service call. Completion handlers detach from
        /// whichever client this field holds at that moment.
        /// </summary>
        private AddonServiceClient _proxy = null;
        #region ItemSource variables
        /// <summary>
        /// Full list from the last load. AddClick and EditClick derive their subsets from it, and
        /// Save works on those subsets.
        /// </summary>
        List<modChqRetDetails> listchq = new List<modChqRetDetails>();
        /// <summary>
        /// Rows with no box number, no cheque date and at least one blank message, shown in the
        /// grid during Add.
        /// </summary>
        List<modChqRetDetails> addlistchq = new List<modChqRetDetails>();
        /// <summary>
        /// Rows with a box number, a cheque date and at least one message, shown in the grid during
        /// Edit.
        /// </summary>
        List<modChqRetDetails> editlistchq = new List<modChqRetDetails>();
        /// <summary>
        /// Holds only the grid's current row, replaced on every row change; this is what
        /// DeleteClick sends.
        /// </summary>
        List<modChqRetDetails> deletelistchq = new List<modChqRetDetails>();
        /// <summary>
        /// Rows actually sent by Save, taken from the add or the edit list according to
        /// CurrCRUDState.
        /// </summary>
        List<modChqRetDetails> passlist = new List<modChqRetDetails>();
        List<ModChequeStatusSC> listChequeStatus = new List<ModChequeStatusSC>();
        List<ComboBoxData> listreason = new List<ComboBoxData>();
        #endregion

        /// <summary>
        /// The grid's current row. The detail and filter layouts are bound to it, and the status
        /// combos write CFINALMESSAGE into it.
        /// </summary>
        Model.modChqRetDetails mmodChqRetDetails = new modChqRetDetails();
        private modChqRetDetails SelectedChqRetRow = new modChqRetDetails();
        /// <summary>
        /// "Inserted", "Updated" or "Deleted" while a toolbar action is pending, empty otherwise.
        /// Save and the save completion message read it.
        /// </summary>
        private string CurrCRUDState = string.Empty;
        private modChqRetDetailsparam param
        {
            get { return this.LayoutRoot.DataContext as modChqRetDetailsparam; }
            set { this.LayoutRoot.DataContext = value; }
        }
        #endregion

        #region Events

        #region gridChqRet_CurrentItemChanged
        private void gridChqRet_CurrentItemChanged(object sender, CurrentItemChangedEventArgs e)
        {
            if (e.NewItem != null)
            {
                // NFlagStatus 1 marks the row as visited. Save only sends rows carrying that mark,
                // so a complete row the user never made current is not saved.
                mmodChqRetDetails = gridChqRet.CurrentItem as modChqRetDetails;
                mmodChqRetDetails.NFlagStatus = 1;

                // Delete works on exactly one row: the one last made current.
                deletelistchq.Clear();
                deletelistchq.Add(mmodChqRetDetails);

                //to bind do not remove first two statements
                lytfilter.DataContext = mmodChqRetDetails;
                lytdetails.DataContext = mmodChqRetDetails;

                // Each combo is only overwritten when the row has that message. For a row with a
                // blank message, the combo keeps the text shown for the previous row.
                if (!string.IsNullOrWhiteSpace(mmodChqRetDetails.txtFIRSTMESSAGE))
                    cmbStatusI.Text = mmodChqRetDetails.txtFIRSTMESSAGE;
                if (!string.IsNullOrWhiteSpace(mmodChqRetDetails.txtSECONDMESSAGE))
                    cmbStatusII.Text = mmodChqRetDetails.txtSECONDMESSAGE;
                if (!string.IsNullOrWhiteSpace(mmodChqRetDetails.txtTHIRDMESSAGE))
                    cmbStatusIII.Text = mmodChqRetDetails.txtTHIRDMESSAGE;
                if (!string.IsNullOrWhiteSpace(mmodChqRetDetails.txtFINALMESSAGE))
                    cmbFinalStatus.Text = mmodChqRetDetails.txtFINALMESSAGE;
            }
        }
        #endregion

        #region Combobox SelectionChanged
        private void cmbStatusI_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // EditValue is the selected item's CCHQRETCODE (the ValueMember set on load), so the
            // code, not the display text, becomes the row's final message. Whichever of the three
            // combos changed last decides it, and the final-status combo mirrors its text.
            mmodChqRetDetails.CFINALMESSAGE = Convert.ToString(cmbStatusI.EditValue);
            cmbFinalStatus.Text = cmbStatusI.Text;
        }
        private void cmbStatusII_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            mmodChqRetDetails.CFINALMESSAGE = Convert.ToString(cmbStatusII.EditValue);
            cmbFinalStatus.Text = cmbStatusII.Text;
        }
        private void cmbStatusIII_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            mmodChqRetDetails.CFINALMESSAGE = Convert.ToString(cmbStatusIII.EditValue);
            cmbFinalStatus.Text = cmbStatusIII.Text;
        }
        #endregion

        /// <summary>
        /// Checked selects date-range mode. The field filter is locked, and CheckedValue tells
        /// Refresh to require both dates instead of a filter value.
        /// </summary>
        private void CheckEdit_Checked(object sender, RoutedEventArgs e)
        {
            cmbfilter.IsReadOnly = txtfilter.IsReadOnly = param.CheckedValue = true;
        }

        private void CheckEdit_Unchecked(object sender, RoutedEventArgs e)
        {
            // Unchecked selects field-filter mode. Resetting to the first option, "Voucher No",
            // puts the filter back on a known field.
            cmbfilter.IsReadOnly = txtfilter.IsReadOnly = param.CheckedValue = false;
            cmbfilter.SelectedIndex = 0;
        }

        private void cmbfilter_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // A new field invalidates the typed value, so it is cleared and Refresh will demand a
            // fresh one.
            param.AllFilter = null;
            // Indexes follow the order in FillCombo: 3 is Token Number and 6 is Voucher Amount,
            // which take numbers with two decimals. Every other field takes free text.
            if (cmbfilter.SelectedIndex == 3 || cmbfilter.SelectedIndex == 6)
            {
                txtfilter.Mask = "f2";
                txtfilter.MaskType = MaskType.Numeric;
            }
            else
            {
                txtfilter.MaskType = MaskType.None;
            }
            // The service receives the chosen field only as this index, so reordering FillCombo's
            // options changes which field is searched.
            param.IndexSlcd = cmbfilter.SelectedIndex;
        }
        #endregion

        #region Methods
        private void FillCombo()
        {
            // The order here defines the indexes tested in cmbfilter_SelectedIndexChanged and sent
            // as IndexSlcd.
            ComboBoxSource _optionsSource = new ComboBoxSource
            {
                new ComboBoxData() { DisplayMember = "Voucher No" },
                new ComboBoxData() { DisplayMember = "Client Code" },
                new ComboBoxData() { DisplayMember = "Cheque Number" },
                new ComboBoxData() { DisplayMember = "Token Number" },
                new ComboBoxData() { DisplayMember = "Bank Code" },
                new ComboBoxData() { DisplayMember = "Branch Code" },
                new ComboBoxData() { DisplayMember = "Voucher Amount" },
                new ComboBoxData() { DisplayMember = "Box No" }
            };
            cmbfilter.ItemsSource = _optionsSource;
        }
        //Cancel
        private void CancelFullData()
        {
            // Clearing the state ends Add, Edit or Delete mode. Refresh then reloads the full list
            // in place of the add or edit subset, but only if something was loaded before.
            this.CurrCRUDState = string.Empty;
            if (gridChqRet.ItemsSource != null)
                Refresh();
            // The final-status combo is locked here but never unlocked by AddFunction, so it
            // changes only through the three status combos.
            txtRecoverStat.IsReadOnly = true;
            dtChequedate.IsReadOnly = true;
            cmbReason.IsReadOnly = true;
            cmbStatusI.IsReadOnly = true;
            cmbStatusII.IsReadOnly = true;
            cmbStatusIII.IsReadOnly = true;
            cmbFinalStatus.IsReadOnly = true;
            txtremark1.IsReadOnly = true;
            txtremark2.IsReadOnly = true;
        }
        //CRUD button click assigning
        private void CrudNavigation()
        {
            // Each CRUD action records its state before running, so Save and the save completion
            // know which operation is pending. Refresh, Save, Excel, Cancel and Info leave the
            // state unchanged. Every delegate returns true; the methods themselves call
            // CommitTransaction or CancelTransaction on btnBasic.
            btnBasic.AddFunc = () => { CurrCRUDState = "Inserted"; AddClick(); return true; };
            btnBasic.EditFunc = () => { CurrCRUDState = "Updated"; EditClick(); return true; };
            btnBasic.DeleteFunc = () => { CurrCRUDState = "Deleted"; DeleteClick(); return true; };
            btnBasic.RefreshFunc = () => { Refresh(); return true; };
            btnBasic.SaveFunc = () => { Save(); return true; };
            btnBasic.ExcelFunc = () => { Excel(); return true; };
            btnBasic.CancelFunc = () => { CancelFullData(); return true; };
            btnBasic.InfoFunc = () => { InfoClick(); return true; };
        }

        //Add functionality
        private void AddFunction()
        {
            txtRecoverStat.IsReadOnly = false;
            dtChequedate.IsReadOnly = false;
            cmbReason.IsReadOnly = false;
            cmbStatusI.IsReadOnly = false;
            cmbStatusII.IsReadOnly = false;
            cmbStatusIII.IsReadOnly = false;
            txtremark1.IsReadOnly = false;
            txtremark2.IsReadOnly = false;
            // Focus is queued on the dispatcher, so it is applied after the current handler and
            // the grid source change have finished.
            this.Dispatcher.BeginInvoke(() => { txtSerialNo.Focus(); });
        }
        //For inserting the record
        private void AddClick()
        {
            // Add needs a loaded list. With nothing loaded, the screen returns to its idle,
            // read-only state.
            if (gridChqRet.ItemsSource != null && listchq.Count > 0)
            {
                int inx = viewchqret.FocusedRowHandle;
                // A row counts as new when it has no box number and no cheque date and at least
                // one of the four messages is still blank. A row with a box number but no cheque
                // date lands in neither the add nor the edit list.
                addlistchq = listchq.Where(x => string.IsNullOrWhiteSpace(x.CBOXNO) && (string.IsNullOrWhiteSpace(x.txtFIRSTMESSAGE)
                          || string.IsNullOrWhiteSpace(x.txtSECONDMESSAGE) || string.IsNullOrWhiteSpace(x.txtTHIRDMESSAGE) || string.IsNullOrWhiteSpace(x.txtFINALMESSAGE)) && !x.DCHEQUEDATE.HasValue).OrderByDescending(X => X.CBOXNO).ToList();
                // Here the edit list is built only for its count, which shifts the focused row
                // below.
                editlistchq = listchq.Where(x => !string.IsNullOrWhiteSpace(x.CBOXNO) && x.DCHEQUEDATE.HasValue && 
                                (!(string.IsNullOrWhiteSpace(x.txtFIRSTMESSAGE) && string.IsNullOrWhiteSpace(x.txtSECONDMESSAGE) && string.IsNullOrWhiteSpace(x.txtTHIRDMESSAGE) && string.IsNullOrWhiteSpace(x.txtFINALMESSAGE)))).OrderByDescending(X => X.CBOXNO).ToList();
                if (addlistchq != null && addlistchq.Count > 0)
                {
                    gridChqRet.ItemsSource = addlistchq;
                    AddFunction();
                    // The service returns the next serial and a default first status. Its handler
                    // fills txtSerialNo and cmbStatusI.
                    _proxy = ServiceFactory.CreateAddonServiceClient();
                    _proxy.getLastRowCboxCompleted += new EventHandler<getLastRowCboxCompletedEventArgs>(_proxy_getLastRowCboxCompleted);
                    _proxy.getLastRowCboxAsync();
                    IsLoading = true;
                    // The full grid is sorted by CBOXNO descending, so rows with a box number come
                    // ahead of rows without one. Subtracting the edit-row count moves the focus
                    // from its position in the full list into the add list; for example, focused
                    // row 5 with 3 editable rows becomes row 2.
                    viewchqret.FocusedRowHandle = inx - editlistchq.Count;
                    gridChqRet.SelectedItem = inx - editlistchq.Count;
                    // int.MinValue is the grid's invalid row handle, so the first row is focused
                    // instead.
                    if (viewchqret.FocusedRowHandle == int.MinValue)
                        viewchqret.FocusedRowHandle = 0;
                    // A new entry's cheque date defaults to today.
                    dtChequedate.EditValue = DateTime.Now;
                }
                else
                {
                    MessageHelper.Show("No new record to Add", "Add Data Problem", dtFromDate);
                    btnBasic.CommitTransaction();
                }
            }
            else
            {
                btnBasic.CommitTransaction();
                MessageHelper.Show("No record to Add", "Add Data Problem", dtFromDate);
                CancelFullData();
            }
        }
        //For editing the record
        private void EditClick()
        {
            if (gridChqRet.ItemsSource != null && listchq.Count > 0)
            {
                // Editable rows sort first in the full grid, so the focused position is reused
                // unchanged.
                int inx = viewchqret.FocusedRowHandle;
                editlistchq = listchq.Where(x => !string.IsNullOrWhiteSpace(x.CBOXNO) && x.DCHEQUEDATE.HasValue && 
                                (!(string.IsNullOrWhiteSpace(x.txtFIRSTMESSAGE) && string.IsNullOrWhiteSpace(x.txtSECONDMESSAGE) && string.IsNullOrWhiteSpace(x.txtTHIRDMESSAGE) && string.IsNullOrWhiteSpace(x.txtFINALMESSAGE)))).OrderByDescending(X => X.CBOXNO).ToList();
                if (editlistchq != null && editlistchq.Count > 0)
                {
                    gridChqRet.ItemsSource = editlistchq;
                    AddFunction();
                    viewchqret.FocusedRowHandle = inx;
                    gridChqRet.SelectedItem = inx;
                }
                else
                {
                    MessageHelper.Show("No record inserted to Edit, Kindly first insert the record ", "Edit Data Problem", dtFromDate);
                    btnBasic.CommitTransaction();
                }
            }
            else
            {
                MessageHelper.Show("No record to Edit", "Edit Data Problem", dtFromDate);
                btnBasic.CommitTransaction();
                CancelFullData();
            }
        }
        //For deleting the record
        private void DeleteClick()
        {
                // Delete goes through the same save call as Save. The service tells them apart by
                // UserState "Deleted".
                param.UserState = CurrCRUDState;
                _proxy = ServiceFactory.CreateAddonServiceClient();
                // Once any row has become current, this list holds it, so the else branch only
                // runs before the first row change.
                if (deletelistchq.Count > 0)
                {
                    _proxy.SaveChqRetDetailsCompleted += new EventHandler<SaveChqRetDetailsCompletedEventArgs>(_proxy_SaveChqRetDetailsCompleted);
                    _proxy.SaveChqRetDetailsAsync(deletelistchq, param);
                    IsLoading = true;
                }
                else
                {
                    btnBasic.CommitTransaction();
                    MessageHelper.Show("No Data Selected to delete", "Delete Problem", gridChqRet);
                }
        }
        //Refresh
        private void Refresh()
        {
            // In date mode, an empty date stops the refresh with a message only; the toolbar
            // transaction is not ended here.
            if (param.CheckedValue)
            {
                if (string.IsNullOrWhiteSpace(dtFromDate.Text))
                {
                    MessageHelper.Show("From Date cannot be Left Empty", "From Date Problem", dtFromDate);
                    return;
                }
                else if (string.IsNullOrWhiteSpace(dtToDate.Text))
                {
                    MessageHelper.Show("To Date cannot be Left Empty", "To Date Problem", dtToDate);
                    return;
                }
            }
            // In filter mode a value is required, and the prompt names the chosen field, e.g.
            // "Kindly Enter Box No".
            if (!param.CheckedValue && string.IsNullOrWhiteSpace(param.AllFilter))
            {
                MessageHelper.Show(string.Format("Kindly Enter {0} ", cmbfilter.Text), "Select Status Problem", txtfilter);
                btnBasic.CommitTransaction();
            }
            else
            {
                IsLoading = true;
                _proxy = ServiceFactory.CreateAddonServiceClient();
                _proxy.getChqRetDetailsCompleted += new EventHandler<getChqRetDetailsCompletedEventArgs>(_proxy_getChqRetDetailsCompleted);
                // The grid is filled in _proxy_getChqRetDetailsCompleted, and IsLoading stays set
                // until then.
                _proxy.getChqRetDetailsAsync(param);
            }
        }

        //Export to Excel
        private void Excel()
        {
            if (gridChqRet.ItemsSource != null)
            {
                _proxy = ServiceFactory.CreateAddonServiceClient();
                // Records the export in the option history. The call's result is not awaited.
                _proxy.OptionHistoryAsync("Personal Addon I", "Dalvezo Receipt Request - Cheque Return Details - Excel Click", 2271);
                this.Cursor = Cursors.Wait;
                // cloned is the same GridControl instance, not a copy, so every column made
                // visible here stays visible on screen after the export.
                GridControl cloned = gridChqRet;
                for (int i = 0; i < cloned.Columns.Count; i++)
                    cloned.Columns[i].Visible = true;

                // The title carries the financial year and the date range as displayed in the date
                // editors.
                string title = "Cheque Return Details for the Financial Year : " + CurrentCompany.FinancialYear +
                        "|From Date :" + dtFromDate.DisplayText + " To:" + dtToDate.DisplayText;

                string datetype = string.Empty;
                string dategridname = string.Empty;
                string result = TalteTra.ExportToExcel.ExportDataGrid(cloned, "ChequeReturnDetails", "ChequeReturnDetails",
                                                      title, CurrentCompany.Telnofen, datetype, dategridname, AppResources.XLVersion, 0);

                if (!string.IsNullOrWhiteSpace(result))
                    MessageHelper.Show(result, "Excel");
                this.Cursor = Cursors.Arrow;
            }
            else
            {
                MessageHelper.Show("No Record to Export", "No Record Found");
            }
        }

        //When the Save Button Clicked 
        private void Save()
        {
            // The message appears only when there is neither a grid source nor any loaded row.
            if (gridChqRet.ItemsSource == null && listchq.Count == 0)
            {
                MessageHelper.Show("No Data Found", "Save Data Problem", gridChqRet);
            }
            else
            {
                // to take the inserted or edited row on based on CurrCRUDState variable
                param.UserState = CurrCRUDState;
                if (CurrCRUDState == "Inserted")
                {
                    // Only rows with a box number, a cheque date and NFlagStatus 1 are sent.
                    // NFlagStatus is set when a row becomes current in the grid.
                    passlist = addlistchq.Where(x => !string.IsNullOrWhiteSpace(x.CBOXNO) && x.DCHEQUEDATE.HasValue && x.NFlagStatus == 1).ToList();
                }
                else if (CurrCRUDState == "Updated")
                {
                    passlist = editlistchq.Where(x => !string.IsNullOrWhiteSpace(x.CBOXNO) && x.DCHEQUEDATE.HasValue && x.NFlagStatus == 1).ToList();
                }
                if (passlist.Count == 0)
                {
                    MessageHelper.Show("Not all neccessary fields are fill, Kindly fill them and Save", "Save Data Problem", txtSerialNo);
                    btnBasic.CancelTransaction();
                    return;
                }
                else
                {
                    // The flags record which status levels are filled: FirstSelected is 1 or 0,
                    // SecondSelected 2 or 0, ThirdSelected 3 or 0, and FinalSelected the highest
                    // filled level. For example, first and third filled gives 1, 0, 3 with
                    // FinalSelected 3; with none filled, FinalSelected keeps its previous value.
                    foreach (var item in passlist)
                    {
                        if (!string.IsNullOrWhiteSpace(item.CFIRSTMESSAGE))
                        {
                            item.FinalSelected = 1;
                            item.FirstSelected = 1;
                        }
                        else
                            item.FirstSelected = 0;

                        if (!string.IsNullOrWhiteSpace(item.CSECONDMESSAGE))
                        {
                            item.FinalSelected = 2;
                            item.SecondSelected = 2;
                        }
                        else item.SecondSelected = 0;

                        if (!string.IsNullOrWhiteSpace(item.CTHIRDMESSAGE))
                        {
                            item.FinalSelected = 3;
                            item.ThirdSelected = 3;
                        }
                        else item.ThirdSelected = 0;
                    }
                    // The save is refused only when every row has all four messages blank. A row
                    // with only CFINALMESSAGE set, as the status combos produce, passes.
                    bool statuscheck = Convert.ToBoolean(passlist.All(x => string.IsNullOrWhiteSpace(x.CFIRSTMESSAGE) && string.IsNullOrWhiteSpace(x.CSECONDMESSAGE) && string.IsNullOrWhiteSpace(x.CTHIRDMESSAGE) && string.IsNullOrWhiteSpace(x.CFINALMESSAGE)));
                    if (statuscheck)
                    {
                        MessageHelper.Show("Atleast select one Status", "Select Status Problem", cmbStatusI);
                        btnBasic.CancelTransaction();
                        return;
                    }
                    // These run in the order first, second, third, so the highest filled level
                    // ends up as the final message, matching FinalSelected. A row with none of the
                    // three keeps its own CFINALMESSAGE.
                    passlist.Where(x => !string.IsNullOrWhiteSpace(x.CFIRSTMESSAGE)).ToList().ForEach(s => s.CFINALMESSAGE = s.CFIRSTMESSAGE);
                    passlist.Where(x => !string.IsNullOrWhiteSpace(x.CSECONDMESSAGE)).ToList().ForEach(s => s.CFINALMESSAGE = s.CSECONDMESSAGE);
                    passlist.Where(x => !string.IsNullOrWhiteSpace(x.CTHIRDMESSAGE)).ToList().ForEach(s => s.CFINALMESSAGE = s.CTHIRDMESSAGE);

                    _proxy = ServiceFactory.CreateAddonServiceClient();
                    _proxy.SaveChqRetDetailsCompleted += new EventHandler<SaveChqRetDetailsCompletedEventArgs>(_proxy_SaveChqRetDetailsCompleted);
                    // Completion is handled by _proxy_SaveChqRetDetailsCompleted, which
                    // DeleteClick shares.
                    _proxy.SaveChqRetDetailsAsync(passlist, param);
                    IsLoading = true;
                }
            }
        }
        //Shortcut key information
        private void InfoClick()
        {
            // Shows the shortcut grid filled by ShortCutBind.
            ShowShortcutKeyInfo = true;
        }

        //Binding the data to Shortcutkey information window
        private void ShortCutBind()
        {
            List<tbllds> ShortCutValues = new List<tbllds>();
            // STr4 is set only on the Add, Edit and Delete entries.
            ShortCutValues.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "CHQRETURNDETAILSADD" });
            ShortCutValues.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "CHQRETURNDETAILSEDIT" });
            ShortCutValues.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "CHQRETURNDETAILSDEL" });
            ShortCutValues.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            ShortCutValues.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            ShortCutValues.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            ShortCutValues.Add(new tbllds { STr1 = "Copy ", STr2 = "Alt + C", STr3 = "Copy Multiple Rows" });
            ShortCutValues.Add(new tbllds { STr1 = "Capture Text ", STr2 = "Shift + C", STr3 = "Capture Text on Grid" });
            ShortCutValues.Add(new tbllds { STr1 = "Paste ", STr2 = "Alt + V", STr3 = "Paste on Clipboard" });
            ShortcutKeyInfo.FillGrid(ShortCutValues);
        }

        /// <summary>
        /// Loads the status and reason lookups and the role buttons. It is called once, from the
        /// constructor.
        /// </summary>
        private void getStatusMemoDetails()
        {
            IsLoading = true;
            _proxy = ServiceFactory.CreateAddonServiceClient();
            _proxy.getStatusMemoDetailsCompleted += new EventHandler<getStatusMemoDetailsCompletedEventArgs>(_proxy_getStatusMemoDetailsCompleted);
            _proxy.getStatusMemoDetailsAsync();
        }
        #endregion

        #region Service Events
        private void _proxy_getStatusMemoDetailsCompleted(object sender, getStatusMemoDetailsCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                _proxy.getStatusMemoDetailsCompleted -= new EventHandler<getStatusMemoDetailsCompletedEventArgs>(_proxy_getStatusMemoDetailsCompleted);
                List<ListContainer> lst = null;
                // ErrorHandle is checked first, so Execute only runs when the call succeeded. The
                // result unpacks into a list whose index 0 holds cheque statuses and index 1 the
                // reasons.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lst))
                {
                    listChequeStatus = DeCompressor.Execute<List<ModChequeStatusSC>>(lst[0].ListItem);
                    listreason = DeCompressor.Execute<List<ComboBoxData>>(lst[1].ListItem);

                    // Applies the role permissions returned with the lookups to the toolbar
                    // buttons.
                    Helper.RoleButton(btnBasic, e.RoleButton);

                    //Reason
                    cmbReason.ItemsSource = listreason.OrderBy(x => x.DisplayMember).ToList();
                    // Reasons are listed alphabetically by display text.
                    cmbReason.DisplayMember = "DisplayMember";

                    //Bind StatusI
                    cmbStatusI.ItemsSource = listChequeStatus.ToList();
                    // All three status combos get their own copy of the same status rows. Each
                    // shows a different status column, but all return CCHQRETCODE as value, which
                    // the SelectedIndexChanged handlers copy into CFINALMESSAGE.
                    cmbStatusI.DisplayMember = "CFIRSTSTATUS";
                    cmbStatusI.ValueMember = "CCHQRETCODE";

                    //Bind StatusII
                    cmbStatusII.ItemsSource = listChequeStatus.ToList();
                    cmbStatusII.DisplayMember = "CSECONDSTATUS";
                    cmbStatusII.ValueMember = "CCHQRETCODE";

                    //Bind StatusIII
                    cmbStatusIII.ItemsSource = listChequeStatus.ToList();
                    cmbStatusIII.DisplayMember = "CTHIRDSTATUS";
                    cmbStatusIII.ValueMember = "CCHQRETCODE";
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        private void _proxy_getChqRetDetailsCompleted(object sender, getChqRetDetailsCompletedEventArgs e)
        {
            // Cleared before anything else, so a failed load leaves an empty grid rather than
            // stale rows.
            gridChqRet.ItemsSource = null;
            try
            {
                IsLoading = false;
                _proxy.getChqRetDetailsCompleted -= new EventHandler<getChqRetDetailsCompletedEventArgs>(_proxy_getChqRetDetailsCompleted);
                // On success the out parameter replaces listchq, the source for later add and edit
                // subsets.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out listchq))
                {
                    // Every row is stamped with the current user's IP address before it can be
                    // saved.
                    listchq.ForEach(x => x.CMACHINEIP = CurrentUser.MyIpAddress);
                    // AddClick and EditClick rely on this descending box-number order when they
                    // place the focused row.
                    gridChqRet.ItemsSource = listchq.OrderByDescending(x => x.CBOXNO);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
                gridChqRet.ItemsSource = null;
            }
        }

        private void _proxy_SaveChqRetDetailsCompleted(object sender, SaveChqRetDetailsCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                this._proxy.SaveChqRetDetailsCompleted -= new EventHandler<SaveChqRetDetailsCompletedEventArgs>(_proxy_SaveChqRetDetailsCompleted);
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    // CurrCRUDState gives "Record Inserted Successfully.", "Record Updated
                    // Successfully." or "Record Deleted Successfully.". The message must come
                    // before CancelFullData, which clears the state and reloads the list.
                    MessageHelper.Show("Record " + CurrCRUDState + " Successfully.", "Cheque Master", dtFromDate);
                    CancelFullData();
                    btnBasic.CommitTransaction();
                }
                else btnBasic.CancelTransaction();
                // In both outcomes, focus returns to the grid after the current handler finishes.
                this.Dispatcher.BeginInvoke(() => { this.gridChqRet.Focus(); });
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        void _proxy_getLastRowCboxCompleted(object sender, getLastRowCboxCompletedEventArgs e)
        {
            try
            {
                _proxy.getLastRowCboxCompleted -= new EventHandler<getLastRowCboxCompletedEventArgs>(_proxy_getLastRowCboxCompleted);
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    // Result[1] is the default first status text and Result[0] the serial number,
                    // trimmed.
                    cmbStatusI.Text = e.Result[1];
                    txtSerialNo.Text = e.Result[0].Trim();
                }
                else
                    btnBasic.CommitTransaction();
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
                gridChqRet.ItemsSource = null;
            }
        }
        #endregion

        #region IBaseControl Members

        public string GetTitle()
        {
            return "Cheque Return Details";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return dtFromDate; }
        }

        public void Dispose()
        {
            if (_proxy != null)
            {
                _proxy.getStatusMemoDetailsCompleted -= new EventHandler<getStatusMemoDetailsCompletedEventArgs>(_proxy_getStatusMemoDetailsCompleted);
                _proxy.getChqRetDetailsCompleted -= new EventHandler<getChqRetDetailsCompletedEventArgs>(_proxy_getChqRetDetailsCompleted);
                _proxy.SaveChqRetDetailsCompleted -= new EventHandler<SaveChqRetDetailsCompletedEventArgs>(_proxy_SaveChqRetDetailsCompleted);
                _proxy.getLastRowCboxCompleted -= new EventHandler<getLastRowCboxCompletedEventArgs>(_proxy_getLastRowCboxCompleted);
                _proxy.Abort();
                _proxy = null;
            }
            gridChqRet.CurrentItemChanged -= new CurrentItemChangedEventHandler(gridChqRet_CurrentItemChanged);
            gridChqRet.ItemsSource = null;
            gridChqRet = null;
            btnBasic = null;
            chkPrvsYr.EditValueChanged -= chkPrvsYr_EditValueChanged;
            chkPrvsYr = null;
            cmbStatusI.SelectedIndexChanged -= cmbStatusI_SelectedIndexChanged;
            cmbStatusII.SelectedIndexChanged -= cmbStatusII_SelectedIndexChanged;
            cmbStatusIII.SelectedIndexChanged -= cmbStatusIII_SelectedIndexChanged;
            cmbfilter.SelectedIndexChanged -= cmbfilter_SelectedIndexChanged;
            cmbfilter.DisplayMember = cmbFinalStatus.DisplayMember = cmbReason.DisplayMember = cmbStatusI.DisplayMember = cmbStatusII.DisplayMember = cmbStatusIII.DisplayMember = null;
            cmbfilter.ValueMember = cmbFinalStatus.ValueMember = cmbStatusI.ValueMember = cmbStatusII.ValueMember = cmbStatusIII.ValueMember = null;
            cmbfilter.ItemsSource = cmbFinalStatus.ItemsSource = cmbReason.ItemsSource = cmbStatusI.ItemsSource = cmbStatusII.ItemsSource = cmbStatusIII.ItemsSource = null;
            cmbFinalStatus = cmbReason = cmbStatusI = cmbStatusII = cmbStatusIII = cmbfilter = null;
            dtChequedate = dtFromDate = dtToDate = null;
            listChequeStatus = null;
            listreason = null;
            lytdetails.DataContext = lytfilter.DataContext = null;
            lytdetails = lytfilter = null;
            SelectedChqRetRow = null;
            txtfilter = txtRecoverStat = txtremark1 = txtremark2 = txtSerialNo = null;
            listchq = addlistchq = editlistchq = deletelistchq = passlist = null;
            mmodChqRetDetails = null;
            viewchqret.Resources = null;
            viewchqret.DataContext = null;
            viewchqret = null;
            CurrCRUDState = null;
            // LayoutRoot must still exist when param is set to null, because the param setter
            // writes LayoutRoot.DataContext. Nulling LayoutRoot first would throw a
            // NullReferenceException.
            LayoutRoot.DataContext = null;
            param = null;
            LayoutRoot = null;
            this.DataContext = null;
            this.Content = null;
        }

        private void chkPrvsYr_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // Convert.ToBoolean turns a null value into false, so a cleared check box also sends
            // 0.
            if (Convert.ToBoolean(e.NewValue) == true)
            {
                param.tnPreviousyear = 1;
            }
            else
            {
                param.tnPreviousyear = 0;
            }
        }

        #endregion
    }
}
