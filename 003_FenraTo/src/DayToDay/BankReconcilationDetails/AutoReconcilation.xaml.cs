/*
 * Lets a user match bank statement lines in the left grid (AutoBankStatement) against ledger
 * entries in the right grid (AutoBankReconcilation) for one bank code, then save the links to the
 * server. The constructor asks for bank codes and for saved screen settings; the two replies can
 * arrive in either order, and lbSettingsLoaded lets whichever arrives last apply the settings.
 * Refresh loads both lists. The full ledger list is kept in _BankReco, and the right grid shows
 * only the subset that getFilterBankReco picks for the focused statement line. Ticking rows runs
 * ReconcileRecord or UnReconcileFromBankStatment, which link both sides through a shared
 * nEntrynumber and a yyyyMMdd nBankreco and set rowData to "M" or "V" and rowStatus to "U". Saving
 * compresses the changed rows, uploads them with Uploader and then calls InsertReconcileRecords
 * with the uploaded name; saving settings follows the same upload path but ends in SaveLayoutGrid.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Linq;
using System.Reflection;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Editors.Validation.Native;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;
using Model;
using FenraTo.DayToDayProxy;
using FenraTo.LDErrorWriter;
using FenraTo.MISReportProxy;
using TalteTra;
using System.ComponentModel;

namespace FenraTo.DayToDay.BankReconcilationDetails
{
    public partial class AutoReconcilation : BaseControl, IBaseControl
    {
        /// <summary>
        /// Full ledger list from the last refresh. Every right-grid subset is built from it, and
        /// SaveRecord compares it against the old reco numbers to find changed rows.
        /// </summary>
        [SuppressMessage("Microsoft.Performance", "CA1805:DoNotInitializeUnnecessarily", Justification = "Not Required")]
        private List<AutoBankReconcilation> _BankReco = new List<AutoBankReconcilation>();
        /// <summary>
        /// Shared day-to-day service client. setData and the upload-completed handler replace it
        /// with a new instance, and Dispose aborts whichever instance it holds at that time.
        /// </summary>
        DayToDayServiceClient webSrv = null;
        private MISReportsServiceClient _MISReportProxy = null;
        [SuppressMessage("Microsoft.Performance", "CA1805:DoNotInitializeUnnecessarily", Justification = "Not Required")]
        double summary = 0;
        /// <summary>
        /// Running credit total for the same footer, kept apart from the debit total so the two
        /// columns do not mix.
        /// </summary>
        double summaryCredit = 0;
        /// <summary>
        /// Current uploader. Both the record save and the settings save use it, each attaching its
        /// own completion handler.
        /// </summary>
        Uploader oUpload = null;
        /// <summary>
        /// Set to "reconcile" or "unreconcile" by the link and unlink helpers.
        /// </summary>
        private string mode = "";
        private bool lbfortest = false;
        /// <summary>
        /// Becomes true once saved settings have arrived. The bank-code reply then reapplies them
        /// after it replaces the DataContext.
        /// </summary>
        private bool lbSettingsLoaded = false;
        /// <summary>
        /// Screen settings (output format, selection list, relation). Loaded from the server and
        /// written back by savesetting.
        /// </summary>
        private benoperation _benoperation = new benoperation();
        /// <summary>
        /// Add-on client used to log Excel and save-settings clicks to option history.
        /// </summary>
        private FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;

        /// <summary>
        /// setData runs before the settings request, so the bank-code request goes out first; the
        /// replies can still come back in either order. The Settings button is shown on the
        /// toolbar.
        /// </summary>
        public AutoReconcilation()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            setData();
            ShortCutBind();
            PageEvent();
            crud.ShowSettings = true;
            webSrv = ServiceFactory.CreateDayToDayClient();
            webSrv.bentoclientDetailsCompleted += webSrv_bentoclientDetailsCompleted;
            // Settings are requested under the layout name "AutoReconcilation", together with the
            // current end date.
            webSrv.bentoclientDetailsAsync(dteEndDate.DateTime, "AutoReconcilation");
        }

        /// <summary>
        /// Saved settings sit in the fifth container (index 4). An empty or missing payload leaves
        /// the default settings object untouched. If the bank-code reply has not yet set an
        /// AutoBankRecoParam DataContext, AssignSetting skips the selection flags, and the
        /// bank-code handler applies them later.
        /// </summary>
        void webSrv_bentoclientDetailsCompleted(object sender, bentoclientDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            webSrv.bentoclientDetailsCompleted -= webSrv_bentoclientDetailsCompleted;
            List<ListContainer> lcListData = null;
            // A service error or a payload that cannot be unpacked ends the handler without
            // changing any state.
            if (!DeCompressor.ErrorHandle(e.Error) || !DeCompressor.Execute(e.Result, out lcListData))
                return;
            if (lcListData[4].ListItem != null && lcListData[4].ListItem.Length > 0)
            {
                _benoperation = ServerSerialization.Client.Deserialize(lcListData[4].ListItem) as benoperation;
                lbSettingsLoaded = true;
                AssignSetting();
            }
        }
        /// <summary>
        /// Wires the selection combo, Tab switching between the two grids and the editor guards for
        /// both grids.
        /// </summary>
        private void PageEvent()
        {
            cboSelection.PopupContentSelectionChanged += new
            System.Windows.Controls.SelectionChangedEventHandler(cboSelection_PopupContentSelectionChanged);
            grviewBankStatement.PreviewKeyPressed += grviewBankStatement_PreviewKeyPressed;
            grViewBankReco.PreviewKeyPressed += grViewBankReco_PreviewKeyPressed;
            grViewBankReco.ShowingEditor += grViewBankReco_ShowingEditor;
            grviewBankStatement.ShowingEditor += grviewBankStatement_ShowingEditor;
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Fills the shortcut-help grid shown by the Info button with the Alt-key bindings of the
        /// toolbar actions.
        /// </summary>
        private void ShortCutBind()
        {
            var lcDataList = new List<tbllds>();
            lcDataList.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lcDataList.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "AUTOBANKRECO" });
            lcDataList.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lcDataList.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            ShortcutKeyInfo.FillGrid(lcDataList, true);
        }
        /// <summary>
        /// Resets the screen for a new load. It creates a fresh client, sets the end date to today,
        /// binds the toolbar and asks for the bank codes. IsLoading stays true until the bank-code
        /// reply clears it.
        /// </summary>
        private void setData()
        {
            webSrv = ServiceFactory.CreateDayToDayClient();
            // Formatting and then reparsing with en-GB drops the time of day, leaving today at
            // midnight.
            dteEndDate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            CrudAction();
            // The alternate column templates are applied only when the application's licence value
            // equals this exact code.
            if (((App)Application.Current).lcLicVal == "NSB-000001")
                SetGridBgcolor();
            webSrv.getBankCodeDetailsCompleted += new EventHandler<getBankCodeDetailsCompletedEventArgs>(webSrv_getBankCodeDetailsCompleted);
            webSrv.getBankCodeDetailsAsync(string.Empty);
            IsLoading = true;
        }

        /// <summary>
        /// Assigns templates by column position. The statement grid needs at least 9 columns and
        /// the ledger grid at least 10; column 0 of each grid keeps its own template.
        /// </summary>
        private void SetGridBgcolor()
        {
            gridBankStatement.Columns[1].DisplayTemplate = Resources["OpnTypColumnTemplate1"] as ControlTemplate;
            gridBankStatement.Columns[2].DisplayTemplate = Resources["OpnTypColumnTemplate1"] as ControlTemplate;
            gridBankStatement.Columns[3].DisplayTemplate = Resources["OpnTypColumnTemplate1"] as ControlTemplate;
            gridBankStatement.Columns[4].DisplayTemplate = Resources["OpnTypColumnTemplate1"] as ControlTemplate;
            gridBankStatement.Columns[5].DisplayTemplate = Resources["OpnTypColumnTemplate1"] as ControlTemplate;
            gridBankStatement.Columns[6].DisplayTemplate = Resources["OpnTypColumnTemplate1"] as ControlTemplate;
            gridBankStatement.Columns[7].DisplayTemplate = Resources["OpnTypColumnTemplate"] as ControlTemplate;
            gridBankStatement.Columns[8].DisplayTemplate = Resources["OpnTypColumnTemplate"] as ControlTemplate;
            gridBankReco.Columns[1].DisplayTemplate = Resources["OpnTypColumnTemplate1"] as ControlTemplate;
            gridBankReco.Columns[2].DisplayTemplate = Resources["OpnTypColumnTemplate1"] as ControlTemplate;
            gridBankReco.Columns[3].DisplayTemplate = Resources["OpnTypColumnTemplate1"] as ControlTemplate;
            gridBankReco.Columns[4].DisplayTemplate = Resources["OpnTypColumnTemplate1"] as ControlTemplate;
            gridBankReco.Columns[5].DisplayTemplate = Resources["OpnTypColumnTemplate1"] as ControlTemplate;
            gridBankReco.Columns[6].DisplayTemplate = Resources["OpnTypColumnTemplate1"] as ControlTemplate;
            gridBankReco.Columns[7].DisplayTemplate = Resources["OpnTypColumnTemplate"] as ControlTemplate;
            gridBankReco.Columns[8].DisplayTemplate = Resources["OpnTypColumnTemplate"] as ControlTemplate;
            gridBankReco.Columns[9].DisplayTemplate = Resources["OpnTypColumnTemplate1"] as ControlTemplate;
        }

        /// <summary>
        /// Reloads both grids for the current parameters. When data is already shown, the user must
        /// confirm, because unsaved ticks are lost; answering No changes nothing. The call needs
        /// the AutoBankRecoParam DataContext that the bank-code reply creates, and it returns true
        /// on every path.
        /// </summary>
        private bool refreshData()
        {
            if (gridBankStatement.ItemsSource != null)
            {
                ErrorWindow.Result result = MessageHelper.Show("Do you want to refresh? Your changes will be discarded.", "Are you sure", MsgBoxBtnType.YesNo);
                if (result.Equals(ErrorWindow.Result.No))
                {
                }
                else
                {
                    IsLoading = true;
                    // The local client hides the webSrv field for this request only.
                    DayToDayServiceClient webSrv = ServiceFactory.CreateDayToDayClient();
                    AutoBankRecoParam lcmodel = (layoutRoot.DataContext) as AutoBankRecoParam;
                    // The bank name typed or shown in the text box is copied into the request
                    // model before sending.
                    lcmodel.BankName = txtBankName.Text;
                    webSrv.GetBankRecoDetailsCompleted += new EventHandler<GetBankRecoDetailsCompletedEventArgs>(webSrv_GetBankRecoDetailsCompleted);
                    webSrv.GetBankRecoDetailsAsync(lcmodel, "");
                }
            }
            else
            {
                IsLoading = true;
                DayToDayServiceClient webSrv = ServiceFactory.CreateDayToDayClient();
                AutoBankRecoParam lcmodel = (layoutRoot.DataContext) as AutoBankRecoParam;
                lcmodel.BankName = txtBankName.Text;
                webSrv.GetBankRecoDetailsCompleted += new EventHandler<GetBankRecoDetailsCompletedEventArgs>(webSrv_GetBankRecoDetailsCompleted);
                webSrv.GetBankRecoDetailsAsync(lcmodel, "");
            }
            return true;
        }

        /// <summary>
        /// Drops both lists, re-enables Undo and reruns setData, which reloads the bank codes,
        /// replaces the DataContext and reapplies any loaded settings. It then unlocks the filter
        /// inputs.
        /// </summary>
        private bool CancelClick()
        {
            gridBankStatement.ItemsSource = null;
            gridBankReco.ItemsSource = null;
            crud.SetEnable(ButtonType.Undo, true);
            setData();
            isread(false);
            return true;
        }


        /// <summary>
        /// Sends every changed row to the server. A row counts as changed when its nBankreco
        /// differs from nOldBankreco or it is flagged RecordModified. With no statement data
        /// loaded, it only shows a message.
        /// </summary>
        private bool SaveRecord()
        {
            if (gridBankStatement.ItemsSource != null)
            {
                StartLoadingPanel("Updating Record");
                List<AutoBankReconcilation> lcModifiedBankReco = new List<AutoBankReconcilation>();
                List<AutoBankStatement> lcModifiedBankStatement = new List<AutoBankStatement>();
                // The ledger list is taken before the loop below runs, so it holds the rows that
                // were changed up to this point.
                lcModifiedBankReco = _BankReco.Where(x => x.nBankreco != x.nOldBankreco || x.RecordModified == true).ToList();
                lcModifiedBankStatement = (gridBankStatement.ItemsSource as List<AutoBankStatement>).Where(x => x.nBankreco != x.nOldBankreco || x.RecordModified == true).ToList();
                // A statement line that is unticked but still carries a reco number is unlinked
                // here first, which also clears the ledger rows tied to its entry number.
                foreach (var item in lcModifiedBankStatement)
                {
                    if (item.isSelected == false && item.nBankreco != 0)
                        UnReconcileFromBankStatment(item);
                }

                ListContainerObj laListContainer = new ListContainerObj();
                // Statement rows go into the container first and ledger rows second.
                laListContainer.AddCollection(lcModifiedBankStatement, lcModifiedBankReco);
                byte[] lcList = DeCompressor.ExecuteCompressInByte(laListContainer);
                // The upload has no file name. oUpload_FileUploadCompleted passes the name the
                // uploader reports on to InsertReconcileRecords.
                oUpload = new Uploader(string.Empty, lcList);
                oUpload.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(_Upload_UploadError);
                oUpload.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(oUpload_FileUploadCompleted);
                oUpload.StartUpload();
                return true;
            }
            else
            {
                MessageHelper.Show("No Data found to insert", "Data Not Found");
                return true;
            }
        }
        /// <summary>
        /// Exports both grids into one workbook, with a header line built from the financial year,
        /// bank code and bank name. The click is also logged to option history.
        /// </summary>
        private bool ExportExcel()
        {
            if (gridBankStatement.ItemsSource != null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Day to Day", "Day to Day - Bank Reconciliation Details - Auto Reconciliation - Excel Click for Bank Code " + Convert.ToString(mylookupBankCode.EditValue).Trim(), 1185);
                List<GridControl> gridCollection = new List<GridControl> { gridBankStatement, gridBankReco };
                // The right grid is pointed at the full ledger list so the export covers every
                // ledger row, not just the subset for the focused line. The grid keeps showing the
                // full list afterwards.
                gridCollection[1].ItemsSource = _BankReco;
                List<string> gridHeader = new List<string> { "Bank Statement", "Bank Reconciliation" };
                // The custom header is split into parts by "|": one for the financial year, one
                // for the bank code and one for the bank name.
                string customHeader = "Bank Reconciliation Statement For F.Y. " + CurrentCompany.FinancialYear + "|";
                customHeader += "Bank Code:" + mylookupBankCode.Text + "|";
                customHeader += "Bank Name:" + txtBankName.Text;

                ExportToExcel.ExportDataGrids(gridCollection, "AutoBankReco", gridHeader, customHeader, CurrentCompany.Telnofen, string.Empty, string.Empty, string.Empty, 0);
            }
            else
            {
                MessageHelper.Show("No Data found to export", "Data Not Found");
            }
            return true;
        }
        /// <summary>
        /// Only detaches itself, so the next Excel click attaches a single handler.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }
        /// <summary>
        /// Locks the bank, filter, selection, value-date and end-date inputs while loaded data is
        /// shown, so the criteria stay in line with the grids; false unlocks them.
        /// </summary>
        public void isread(bool val)
        {
            mylookupBankCode.IsReadOnly = val;
            cboFilter.IsReadOnly = val;
            cboSelection.IsReadOnly = val;
            chkValueDate.IsReadOnly = val;
            dteEndDate.IsReadOnly = val;
        }

        /// <summary>
        /// Guards editing on the statement grid. Negative row handles are not data rows and are
        /// left alone.
        /// </summary>
        private void grviewBankStatement_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            if (e.RowHandle < 0) return;
            AutoBankStatement focusedRow = e.Row as AutoBankStatement;
            // In One-to-One mode (relation index 0), a line already linked to several ledger rows,
            // shown by the "*Multiple*" voucher marker, cannot be edited.
            if (cboRelation.SelectedIndex == 0 && focusedRow.cVouchernumber.Contains("*Multiple*"))
            {
                MessageHelper.Show("Bank Statement Voucher contains Multiple Entries. Relationship is incorrect");
                e.Cancel = true;
            }
            // Selects the row being edited. The edit is cancelled only when neither that row nor a
            // focused ledger row is available.
            gridBankStatement.SelectedItem = e.Row;
            AutoBankReconcilation lcBankReco = grViewBankReco.FocusedRowData.Row as AutoBankReconcilation;
            if (lcBankReco != null || focusedRow != null) { }
            else
            {
                e.Cancel = true;
            }
        }

        /// <summary>
        /// Guards editing on the ledger grid. A statement line must be focused, otherwise the edit
        /// is cancelled and a mismatch message is shown.
        /// </summary>
        void grViewBankReco_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            if (e.RowHandle < 0) return;
            AutoBankStatement focusedRow = grviewBankStatement.FocusedRowData.Row as AutoBankStatement;
            AutoBankReconcilation lcBankReco = e.Row as AutoBankReconcilation;
            if (focusedRow != null)
            {
                // With the date check on, a ledger row dated after the focused statement line
                // cannot be edited. For example, a line dated the 10th blocks a ledger row dated
                // the 12th.
                if ((layoutRoot.DataContext as AutoBankRecoParam).includeDateChk && lcBankReco.transactionDate > focusedRow.transactionDate)
                    e.Cancel = true;
            }
            else
            {
                e.Cancel = true;
                MessageHelper.Show("Bank Statement and Entry Details does not match");
            }
        }

        /// <summary>
        /// Tab on the ledger grid moves focus to the statement grid; the handler below does the
        /// reverse, so Tab switches between the two grids.
        /// </summary>
        void grViewBankReco_PreviewKeyPressed(object sender, AppControls.PreviewKeyPressedArgs e)
        {
            if (e.KeyEventArgs.Key == Key.Tab)
            {
                grviewBankStatement.Focus();
            }
        }
        void grviewBankStatement_PreviewKeyPressed(object sender, AppControls.PreviewKeyPressedArgs e)
        {
            if (e.KeyEventArgs.Key == Key.Tab)
            {
                grViewBankReco.Focus();
            }
        }
        /// <summary>
        /// Re-enables the line that lost focus, then rebuilds the right grid from getFilterBankReco
        /// for the newly focused line. The Select button stays off until the first line is focused.
        /// </summary>
        private void grviewBankStatement_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
            AutoBankStatement previousRow = e.OldRow as AutoBankStatement;

            if (previousRow != null)
            {
                previousRow.isEnabled = true;
            }

            if (e.NewRow == null) return;

            AutoBankStatement currentRowHandle = e.NewRow as AutoBankStatement;
            gridBankReco.ItemsSource = null;
            gridBankReco.ItemsSource = getFilterBankReco(currentRowHandle);
            crud.SetEnable(ButtonType.Select, true);
        }
        /// <summary>
        /// Handles a change to the statement tick box. Ticking a line directly is refused: the
        /// value is forced back to false and the edit cancelled, so lines are ticked only by
        /// ticking a ledger row.
        /// </summary>
        private void grviewBankStatement_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            if (gridBankStatement.CurrentItem != null)
            {
                if (e.Column.FieldName == "isSelected")
                {
                    if (e.Row == null) return;
                    AutoBankStatement bankStatementRow = e.Row as AutoBankStatement;
                    var lcUserData = (gridBankReco.ItemsSource as List<AutoBankReconcilation>);
                    if (Convert.ToBoolean(e.Value))
                    {
                        bankStatementRow.isSelected = false;
                        grviewBankStatement.CancelRowEdit();
                        e.Handled = true;
                        return;
                    }

                    // Unticking a line first looks for a ledger row marked "M" in the current
                    // subset. Without one nothing changes; with one, every ledger row tied to this
                    // entry is unlinked.
                    if (lcUserData != null)
                    {
                        AutoBankReconcilation userRow = lcUserData.Where(x => x.rowData == "M").FirstOrDefault();
                        if (userRow == null) return;
                        userRow.isSelected = false;
                        UnReconcileFromBankStatment(bankStatementRow);
                    }
                }
            }
        }

        /// <summary>
        /// Records that a ledger-grid value has changed.
        /// </summary>
        private void grViewBankReco_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            lbfortest = true;
        }

        /// <summary>
        /// Handles a change to a ledger tick box. The focused row handle is saved first because
        /// ReconcileRecord rebinds the grid, and the handle is restored afterwards.
        /// </summary>
        private void grViewBankReco_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            if (grViewBankReco.FocusedRowHandle >= 0)
            {
                int hndl = grViewBankReco.FocusedRowHandle;
                if (e.Column.FieldName == "isSelected" && e.Value != null && e.Row != null)
                {
                    AutoBankStatement grd = grviewBankStatement.FocusedRowData.Row as AutoBankStatement;
                    AutoBankReconcilation grd2 = e.Row as AutoBankReconcilation;
                    if (grd != null)
                    {
                        // Ticking links the ledger row to the focused statement line and flags it
                        // modified. In One-to-One mode, focus then jumps back to the statement
                        // grid's tick column for the next line.
                        if (Convert.ToBoolean(e.Value))
                        {
                            grd.isSelected = true;
                            ReconcileRecord(grd, grd2);
                            grd2.RecordModified = true;
                            grViewBankReco.FocusedRowHandle = hndl;

                            if (cboRelation.SelectedIndex == 0)
                            {
                                grviewBankStatement.Focus();
                                gridBankStatement.CurrentColumn = gridBankStatement.Columns["isSelected"];
                            }
                        }
                        else
                        {
                            grd2.isSelected = true;
                            grViewBankReco.CancelRowEdit();
                        }
                    }
                    else
                    {
                        MessageHelper.Show("Bank Statement and Entry Details does not match");
                    }
                }
            }
        }

        /// <summary>
        /// Links one ledger row to a statement line. It first sums the credit and debit of the
        /// ledger rows already tied to the line's entry number, and returns false without changes
        /// only when both sums are above the line's credit and debit amounts.
        /// </summary>
        private bool ReconcileRecord( AutoBankStatement bankStatement, AutoBankReconcilation userRecord)
        {
            List<AutoBankReconcilation> lcBankRecordCollection = new List<AutoBankReconcilation>();
            lcBankRecordCollection = _BankReco.Where(x => x.nEntrynumber == bankStatement.nEntrynumber).ToList();
            var totRecAmt = lcBankRecordCollection.Sum(x => x.nCreditamt);
            var totPayAmt = lcBankRecordCollection.Sum(x => x.nDebitamt);
            if (totRecAmt > bankStatement.nCreditamount && totPayAmt > bankStatement.nDebitamount)
                return false;

            userRecord.rowData = "M";
            userRecord.rowStatus = "U";
            userRecord.nEntrynumber = bankStatement.nEntrynumber;
            // nBankreco stores the line's date as the number yyyyMMdd; for example, month 3 and
            // day 5 end in 0305. Both sides get the same value.
            userRecord.nBankreco = Convert.ToDouble(bankStatement.transactionDate.ToString("yyyyMMdd").Replace("/", ""));
            bankStatement.nBankreco = Convert.ToDouble(bankStatement.transactionDate.ToString("yyyyMMdd").Replace("/", ""));
            // The first link copies the ledger voucher onto the line. Once the line has a voucher,
            // any further link turns it into "*Multiple*".
            if (bankStatement.cVouchernumber != string.Empty)
                bankStatement.cVouchernumber = "*Multiple*";
            else
                bankStatement.cVouchernumber = userRecord.cVouchernumber;
            bankStatement.rowStatus = "U";
            bankStatement.rowData = "M";
            // The right grid is rebuilt so the new M/V marks and enabled states show, and the
            // linked row is reselected.
            gridBankReco.ItemsSource = null;
            gridBankReco.ItemsSource = getFilterBankReco(bankStatement);
            gridBankReco.SelectedItem = userRecord;
            mode = "reconcile";
            return true;

        }

        /// <summary>
        /// Unlinks one ledger row. Its entry number is cleared before the remaining links are
        /// counted, so it is not counted itself. One remaining link restores that row's voucher,
        /// several give "*Multiple*", and none unticks the line and clears its voucher.
        /// </summary>
        private void UnReconcileFromBankReco(AutoBankStatement bankStatement, AutoBankReconcilation userRecord)
        {
            userRecord.rowData = "V";
            userRecord.nEntrynumber = 0;
            userRecord.rowStatus = "U";
            bankStatement.rowStatus = "U";
            bankStatement.nBankreco = 0;
            userRecord.nBankreco = 0;
            var lcLoanNoCollection = _BankReco.Where(x => x.nEntrynumber == bankStatement.nEntrynumber).ToList();
            if (lcLoanNoCollection.Count == 1)
                bankStatement.cVouchernumber = lcLoanNoCollection[0].cVouchernumber;
            else if (lcLoanNoCollection.Count > 1)
            {
                bankStatement.cVouchernumber = "*Multiple*";
            }
            else
            {
                bankStatement.isSelected = false;
                bankStatement.cVouchernumber = string.Empty;
            }
            gridBankReco.ItemsSource = null;
            gridBankReco.ItemsSource = getFilterBankReco(bankStatement);
            mode = "unreconcile";
        }

        /// <summary>
        /// Unlinks every ledger row tied to the line's entry number and resets the line itself.
        /// Only the line is flagged RecordModified; the ledger rows are changed through nBankreco.
        /// </summary>
        private void UnReconcileFromBankStatment(AutoBankStatement bankStatement)
        {

            List<AutoBankReconcilation> lcLoanNoCollection = new List<AutoBankReconcilation>();
            lcLoanNoCollection = _BankReco.Where(x => x.nEntrynumber == bankStatement.nEntrynumber).ToList();
            if (lcLoanNoCollection == null && lcLoanNoCollection.Count == 0)
                return;
            bankStatement.cVouchernumber = string.Empty;
            bankStatement.nBankreco = 0;
            bankStatement.rowStatus = "U";
            bankStatement.rowData = "V";
            bankStatement.RecordModified = true;
            lcLoanNoCollection.ForEach(x =>
                                           {
                                               x.rowData = "V";
                                               x.rowStatus = "U";
                                               x.nEntrynumber = 0;
                                               x.isSelected = false;
                                               x.nBankreco = 0;
                                           });
            gridBankReco.ItemsSource = null;
            gridBankReco.ItemsSource = getFilterBankReco(bankStatement);
            mode = "unreconcile";
        }


        /// <summary>
        /// Builds the right-grid subset for one statement line and sets each row's rowData and
        /// isEnabled. The relation combo picks the mode: index 0 is One-to-One, any other index
        /// allows several ledger rows per line.
        /// </summary>
        private List<AutoBankReconcilation> getFilterBankReco(AutoBankStatement selectedBankStatement)
        {
            List<AutoBankReconcilation> filterr;
            filterr = new List<AutoBankReconcilation>();
            if (cboRelation.SelectedIndex == 0) //One to One
            {
                // Because && binds tighter than ||, a row matches when its credit equals the
                // line's credit with zero debit, or its debit equals the line's debit with zero
                // credit, or it is already tied to this entry.
                filterr = _BankReco.Where(x => (x.nCreditamt == selectedBankStatement.nCreditamount &&
                                                x.nDebitamt == 0  || x.nDebitamt == selectedBankStatement.nDebitamount &&
                                                x.nCreditamt == 0) || x.nEntrynumber == selectedBankStatement.nEntrynumber).ToList();
                // For a ticked line, only its own linked rows stay enabled and marked "M", so in
                // this mode no second row can be added. For an unticked line, every row is "V" and
                // stays enabled unless it is ticked against another line.
                if (selectedBankStatement.isSelected)
                {
                    filterr.ForEach(x =>
                                        {
                                            if (x.nEntrynumber == selectedBankStatement.nEntrynumber)
                                            {
                                                x.rowData = "M";
                                                x.isEnabled = true;
                                            }
                                            else
                                            {
                                                x.rowData = "V";
                                                x.isEnabled = false;
                                            }
                                        });
                }
                else
                {
                    filterr.ForEach(x =>
                                        {
                                            x.rowData = "V"; x.isEnabled = !x.isSelected;
                                        });
                }
            }
            else
            {
                // Keeps the rows on the same side as the line whose amount fits within it. For a
                // receipt line of credit 1000 and debit 0, rows with debit 0 and credit up to 1000
                // stay.
                filterr = _BankReco.Where(x => (selectedBankStatement.nCreditamount == 0 && x.nCreditamt == 0 && x.nDebitamt <= selectedBankStatement.nDebitamount) ||
                                                (selectedBankStatement.nDebitamount == 0 && x.nDebitamt == 0 && selectedBankStatement.nCreditamount >= x.nCreditamt)).ToList();
                if (selectedBankStatement.isSelected)
                {
                    // Sums what is already linked to this entry on each side, rounded to two
                    // decimals by formatting and reparsing, so that floating-point drift does not
                    // upset the equality tests below.
                    var sumRecieptAmount = Convert.ToDouble(String.Format(System.Globalization.CultureInfo.InvariantCulture, "{0:00.00}", filterr.Where(x => x.nEntrynumber == selectedBankStatement.nEntrynumber).Sum(x => x.nCreditamt)));
                    var sumPaymentAmount = Convert.ToDouble(String.Format(System.Globalization.CultureInfo.InvariantCulture, "{0:00.00}", filterr.Where(x => x.nEntrynumber == selectedBankStatement.nEntrynumber).Sum(x => x.nDebitamt)));

                    // Rows are kept only if they still fit in the remaining balance, or already
                    // belong to this entry. For a line of 1000 with 700 matched, a 250 row stays
                    // and a 400 row drops out; a row must fit on both sides to be kept.
                    filterr = filterr.Where(x => x.nCreditamt <= selectedBankStatement.nCreditamount - sumRecieptAmount &&
                                                                 Convert.ToDecimal(x.nDebitamt) <= Convert.ToDecimal(selectedBankStatement.nDebitamount) - Convert.ToDecimal(sumPaymentAmount) ||
                                                                 x.nEntrynumber == selectedBankStatement.nEntrynumber).ToList();
                    // The line's own rows are "M" and enabled. Other unticked rows stay enabled
                    // only while the linked totals differ from the line's amounts on at least one
                    // side; with 1000 linked against a 1000 credit line and debits 0 against 0,
                    // all other rows are disabled.
                    filterr.ForEach(x =>
                                        {
                                            if (object.Equals(x.nEntrynumber, selectedBankStatement.nEntrynumber))
                                            {
                                                x.rowData = "M";
                                                x.isEnabled = true;
                                            }
                                            else
                                            {
                                                x.rowData = "V";
                                                x.isEnabled = (sumRecieptAmount != selectedBankStatement.nCreditamount ||
                                                               Convert.ToDecimal(sumPaymentAmount) != selectedBankStatement.nDebitamount) && !x.isSelected;
                                            }
                                        });
                }
                else
                {
                    filterr.ForEach(x =>
                                        {
                                            x.rowData = "V";
                                            x.isEnabled = !x.isSelected;
                                        });
                }
            }
            return filterr;
        }
        /// <summary>
        /// Runs on the end date's Validate event but acts only when the update comes from losing
        /// focus. The date must fall within the company's financial year start and end dates.
        /// </summary>
        private void dteEndDate_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            try
            {
                if (dteEndDate != null && e.UpdateSource.Equals(UpdateEditorSource.LostFocus))
                {

                    // The date is turned into text and its first ten characters are reparsed as
                    // dd/MM/yyyy, which drops the time of day.
                    DateTime dtLog = DateTime.ParseExact(Convert.ToString((object)dteEndDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    if (dtLog < Convert.ToDateTime(CurrentCompany.FinStartdate) || dtLog > Convert.ToDateTime(CurrentCompany.FinEnddate))
                    {
                        // Only a warning is shown; the event's validity is not changed, so the
                        // entered date stays.
                        MessageHelper.Show("Voucher Date should fall between the Dates Specified in Setup Parameter", "Transaction Date Problem", dteEndDate);
                        return;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// "Include Reference check" can be chosen only while both "Cheque Receipt Check" and
        /// "Ignore Same Receipt Cheque+Amount" are selected. Otherwise it is cleared and disabled.
        /// </summary>
        private void cboSelection_PopupContentSelectionChanged(object sender, System.Windows.Controls.SelectionChangedEventArgs e)
        {
            if (cboSelection.SelectedItem != null)
            {
                ComboBoxEditItem lcItems = cboSelection.GetItemByKeyValue("Include Reference check") as ComboBoxEditItem;

                if ((cboSelection.GetItemByKeyValue("Cheque Receipt Check") as ComboBoxEditItem).IsSelected
                    && (cboSelection.GetItemByKeyValue("Ignore Same Receipt Cheque+Amount") as ComboBoxEditItem).IsSelected)
                {
                    lcItems.IsEnabled = true;
                }
                else
                {
                    lcItems.IsSelected = false;
                    lcItems.IsEnabled = false;
                }
            }
        }

        /// <summary>
        /// Second step of SaveRecord. After a successful upload, the insert call gets the uploaded
        /// name, the selected bank's OOWNCODE and a flag that is 1 when "Cheque Receipt Check" is
        /// selected. On any upload state the inputs are unlocked and Undo enabled.
        /// </summary>
        void oUpload_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            oUpload.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(oUpload_FileUploadCompleted);
            if (e.ItemInfo.State.Equals(DevExpress.Xpf.Controls.UploadDataState.Uploaded))
            {
                int tbisameaschq = 0;
                if ((cboSelection.GetItemByKeyValue("Cheque Receipt Check") as ComboBoxEditItem).IsSelected)
                    tbisameaschq = 1;
                webSrv = ServiceFactory.CreateDayToDayClient();
                webSrv.InsertReconcileRecordsCompleted += webSrv_InsertReconcileRecordsCompleted;
                webSrv.InsertReconcileRecordsAsync(e.ItemInfo.Name, (mylookupBankCode.SelectedItem as getClientlisttable).OOWNCODE, string.Empty, tbisameaschq, 0);
            }
            isread(false);
            crud.SetEnable(ButtonType.Undo, true);
        }

        /// <summary>
        /// Shows the upload error text and detaches itself.
        /// </summary>
        void _Upload_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            oUpload.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(_Upload_UploadError);
            MessageHelper.Show(e.Message);
        }
        #region getBankCode

        /// <summary>
        /// Shows the FIBSACCT value of the chosen bank in the name box. With no selection, the box
        /// is left as it is.
        /// </summary>
        private void mylookupBankCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            getClientlisttable selectedBank = mylookupBankCode.SelectedItem as getClientlisttable;

            if (selectedBank != null)
                txtBankName.EditValue = selectedBank.FIBSACCT;
        }

        /// <summary>
        /// Custom footer totals for the ledger grid's debit and credit columns. Other summary items
        /// return at once, and each column is reset at Start before rows are added.
        /// </summary>
        void gridBankReco_CustomSummary(object sender, DevExpress.Data.CustomSummaryEventArgs e)
        {

            if (((GridSummaryItem)e.Item).FieldName != "nDebitamt" && ((GridSummaryItem)e.Item).FieldName != "nCreditamt") return;
            if (e.SummaryProcess == DevExpress.Data.CustomSummaryProcess.Start)
            {
                if (((GridSummaryItem)e.Item).FieldName == "nDebitamt")
                    summary = 0;
                else
                    summaryCredit = 0;
            }
            if (e.SummaryProcess == DevExpress.Data.CustomSummaryProcess.Calculate)
            {
                // The footer totals include only rows that are both ticked and enabled, which on a
                // matched line means its own matched rows. Each column keeps its own accumulator,
                // reset at Start.
                if (Convert.ToBoolean(e.GetValue("isSelected")) && Convert.ToBoolean(e.GetValue("isEnabled")))
                {
                    if (((GridSummaryItem)e.Item).FieldName == "nDebitamt")
                        summary += Convert.ToDouble(e.GetValue("nDebitamt"));
                    else
                        summaryCredit += Convert.ToDouble(e.GetValue("nCreditamt"));
                }
            }
            // Finalize hands each column its own total: debit from summary, credit from
            // summaryCredit.
            if (e.SummaryProcess == DevExpress.Data.CustomSummaryProcess.Finalize)
            {
                e.TotalValue = ((GridSummaryItem)e.Item).FieldName == "nDebitamt" ? summary : summaryCredit;
            }
        }

        void grviewBankStatement_ValidateRow(object sender, GridRowValidationEventArgs e)
        {
        }

        private void gridBankReco_CurrentItemChanged(object sender, DevExpress.Xpf.Grid.CurrentItemChangedEventArgs e)
        {
        }

        /// <summary>
        /// Normalises a cheque number for comparison by parsing it as a long, so leading zeros
        /// drop: "000123" becomes "123". Text that does not parse, and values of zero or less, are
        /// returned unchanged, for example "0" or "A12".
        /// </summary>
        private string NumToChar(string Value)
        {
            long lnValue = 0;
            long.TryParse(Value, out lnValue);

            if (lnValue > 0)
                return Convert.ToString(lnValue);
            else
                return Value;
        }
        /// <summary>
        /// Imports links for the focused statement line from a text file of "|"-separated lines.
        /// Each line needs a numeric first field and a second field. Returns false for an empty
        /// file or when no line is focused.
        /// </summary>
        private bool CommandImport()
        {
            Microsoft.Win32.OpenFileDialog fileDialog = new Microsoft.Win32.OpenFileDialog();
            fileDialog.Multiselect = false;
            fileDialog.Filter = "All files (*.*)|*.*";
            if (fileDialog.ShowDialog() == true)
            {
                System.IO.Stream fs = fileDialog.OpenFile();
                System.IO.StreamReader myreader = new System.IO.StreamReader(fs);

                var storereadline = myreader.ReadLine();

                if (storereadline == null)
                {
                    return false;
                }
                AutoBankStatement focusedRow = grviewBankStatement.FocusedRowData.Row as AutoBankStatement;
                if (focusedRow == null)
                {
                    myreader.Close();
                    return false;
                }
                do
                {
                    var lcStr = storereadline.Split(new string[] { "|" }, StringSplitOptions.None);
                    // A line applies only when its first field equals the focused line's entry
                    // number. For example, with entry 42, "42|V001" links every ledger row whose
                    // voucher is V001, and each link goes through ReconcileRecord.
                    if (lcStr.Length > 0 && (focusedRow.nEntrynumber == Convert.ToDouble(lcStr[0])))
                    {
                        var filterr = _BankReco.Where(x => (x.cVouchernumber == Convert.ToString(lcStr[1]))).ToList();
                        foreach (var item in filterr)
                        {
                            focusedRow.isSelected = item.isSelected = true;
                            ReconcileRecord(focusedRow, item);
                            item.RecordModified = true;
                        }
                    }
                    storereadline = myreader.ReadLine();
                } while (storereadline != null && !string.IsNullOrWhiteSpace(storereadline));
                myreader.Close();
                myreader = null;
            }
            return true;
        }

        /// <summary>
        /// Auto-matches each unticked statement line to the first ledger row that is not ticked, by
        /// amount on the right side and, depending on the flags, by date and cheque number.
        /// </summary>
        private void AutoMark()
        {
            AutoBankRecoParam lcReconcilationParam = layoutRoot.DataContext as AutoBankRecoParam;
            ComboBoxEditItem lcDateItems = cboSelection.GetItemByKeyValue("Date Check") as ComboBoxEditItem;
            ComboBoxEditItem lcChequeItems = cboSelection.GetItemByKeyValue("Cheque Receipt Check") as ComboBoxEditItem;

            var gridAutoFilter = (gridBankStatement.ItemsSource as List<AutoBankStatement>).Where(x => !x.isSelected).ToList();
            foreach (var item in gridAutoFilter)
            {
                AutoBankReconcilation matchedBankRecord = null;

                // Each enabled flag block below searches again and replaces the match, so the last
                // enabled block decides the result. With both flags on, the cheque-only search in
                // the third block wins.
                if (lcReconcilationParam.includeDateChk && lcReconcilationParam.recChkFlag)
                {
                    matchedBankRecord = _BankReco.Where(x => x.transactionDate <= item.transactionDate && ((x.nCreditamt == item.nCreditamount && x.nDebitamt == 0) || (x.nDebitamt == item.nDebitamount && x.nCreditamt == 0)) &&
                        (x.transactionDate <= item.transactionDate && NumToChar(x.chequeNumber) == NumToChar(item.cChequeno)) && !x.isSelected).FirstOrDefault();
                }

                // Date rule: the ledger row must not be dated after the statement line.
                if (lcReconcilationParam.includeDateChk)
                {
                    matchedBankRecord = _BankReco.Where(x => ((x.nCreditamt == item.nCreditamount && x.nDebitamt == 0) || (x.nDebitamt == item.nDebitamount && x.nCreditamt == 0))
                        && x.transactionDate <= item.transactionDate && !x.isSelected).FirstOrDefault();
                }

                // Cheque rule: both cheque numbers must be present and equal after NumToChar, so
                // "0123" matches "123".
                if (lcReconcilationParam.recChkFlag)
                {
                    matchedBankRecord = _BankReco.Where(x => ((x.nCreditamt == item.nCreditamount && x.nDebitamt == 0) || (x.nDebitamt == item.nDebitamount && x.nCreditamt == 0)) &&
                        ((!string.IsNullOrWhiteSpace(x.chequeNumber) && !string.IsNullOrWhiteSpace(item.cChequeno) && NumToChar(x.chequeNumber) == NumToChar(item.cChequeno)) && !x.isSelected)).FirstOrDefault();
                }

                if (matchedBankRecord != null)
                {
                    // A match is linked only in One-to-One mode and only when its date is not
                    // after the line. Both sides get the entry number, status "U" and the yyyyMMdd
                    // reco number; a changed nBankreco is what SaveRecord uses to find them.
                    if (cboRelation.SelectedIndex == 0 && matchedBankRecord.transactionDate <= item.transactionDate)
                    {
                        matchedBankRecord.isSelected = item.isSelected = true;
                        matchedBankRecord.nEntrynumber = item.nEntrynumber;
                        item.cVouchernumber = matchedBankRecord.cVouchernumber;
                        matchedBankRecord.rowStatus = item.rowStatus = "U";
                        matchedBankRecord.nBankreco = item.nBankreco = Convert.ToDouble(item.transactionDate.ToString("yyyyMMdd").Replace("/", ""));
                    }

                }

            }
        }

        /// <summary>
        /// Rebuilds both grids from the refresh reply. Container 0 holds the ledger list, which
        /// becomes _BankReco and the full right grid until a line is focused. Container 1 holds the
        /// statement lines, sorted by date.
        /// </summary>
        void webSrv_GetBankRecoDetailsCompleted(object sender, GetBankRecoDetailsCompletedEventArgs e)
        {
            List<ListContainer> lccontainer = new List<ListContainer>();
            webSrv.GetBankRecoDetailsCompleted -= webSrv_GetBankRecoDetailsCompleted;
            gridBankStatement.ItemsSource = null;
            gridBankReco.ItemsSource = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lccontainer))
            {
                gridBankReco.ItemsSource = _BankReco = DeCompressor.Execute<List<AutoBankReconcilation>>(lccontainer[0].ListItem);
                var lcAutoBankStatement = DeCompressor.Execute<List<AutoBankStatement>>(lccontainer[1].ListItem);
                if (lcAutoBankStatement != null)
                    gridBankStatement.ItemsSource = lcAutoBankStatement.OrderBy(x => x.transactionDate).ToList();
            }
            // The filters are locked and Undo disabled even when the reply had an error, leaving
            // empty grids.
            IsLoading = false;
            isread(true);
            crud.SetEnable(ButtonType.Undo, false);
        }

        /// <summary>
        /// Fills the bank lookup and defaults to the first bank: its name goes into the text box,
        /// and a new AutoBankRecoParam is built with its code and today's date. With no banks, the
        /// DataContext stays null.
        /// </summary>
        void webSrv_getBankCodeDetailsCompleted(object sender, getBankCodeDetailsCompletedEventArgs e)
        {
            List<ListContainer> lccontainer = new List<ListContainer>();
            webSrv.getBankCodeDetailsCompleted -= webSrv_getBankCodeDetailsCompleted;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lccontainer))
            {
                var lcBankCode = DeCompressor.Execute<List<getClientlisttable>>(lccontainer[0].ListItem);
                mylookupBankCode.ItemsSource = lcBankCode;
                if (lcBankCode != null && lcBankCode.Count > 0)
                    txtBankName.EditValue = lcBankCode.FirstOrDefault().FIBSACCT;
                (layoutRoot.DataContext) = null;
                if (lcBankCode != null && lcBankCode.Count > 0)
                    (layoutRoot.DataContext) = new AutoBankRecoParam { cashBankCode = lcBankCode.FirstOrDefault().OOWNCODE, bankRecoDate = DateTime.Now.Date };
                if (lbSettingsLoaded)
                    AssignSetting();
            }

        }

        /// <summary>
        /// Last step of a save. It commits the toolbar transaction, shows the server's message and
        /// clears both grids, so the saved state is seen only after a refresh.
        /// </summary>
        void webSrv_InsertReconcileRecordsCompleted(object sender, InsertReconcileRecordsCompletedEventArgs e)
        {
            webSrv.InsertReconcileRecordsCompleted -= webSrv_InsertReconcileRecordsCompleted;
            IsLoading = false;
            crud.CommitTransaction();
            if (DeCompressor.ErrorHandle(e.Error))
            {
                MessageHelper.Show(e.Result);
                gridBankReco.ItemsSource = null;
                gridBankStatement.ItemsSource = null;
            }
        }

        #endregion

        /// <summary>
        /// Binds the toolbar buttons to this screen's methods. Select stays disabled until a
        /// statement line is focused.
        /// </summary>
        private void CrudAction()
        {
            _CurrCRUDControl = crud;
            crud.RefreshFunc = new Func<bool>(refreshData);
            crud.SaveFunc = new Func<bool>(SaveRecord);
            crud.ExcelFunc = new Func<bool>(ExportExcel);
            crud.InfoFunc = new Func<bool>(() => { InfoClick(); return true; });
            crud.CancelFunc = new Func<bool>(CancelClick);
            crud.ShowImport = true;
            crud.SetEnable(ButtonType.Select, false);
            crud.ImportFunc = new Func<bool>(CommandImport);
            crud.SettingsFunc = new Func<bool>(savesetting);
        }
        /// <summary>
        /// Applies saved settings to the controls and to the parameter model. Selection flags are
        /// matched by substring in the saved text. Only recChkFlag is set both ways; the other
        /// flags are only switched on, so flags missing from the text keep their current values.
        /// </summary>
        private void AssignSetting()
        {
            if (_benoperation != null)
            {
                cboFilter.Text = _benoperation.ccboOutputFormat;
                if (!string.IsNullOrWhiteSpace(_benoperation.listselection) && layoutRoot.DataContext is AutoBankRecoParam)
                {
                    string lcselection = _benoperation.listselection;
                    if (lcselection.Contains("Date Check"))
                    {
                        (layoutRoot.DataContext as AutoBankRecoParam).includeDateChk = true;
                    }
                    if (!lcselection.Contains("Cheque Receipt Check"))
                        (layoutRoot.DataContext as AutoBankRecoParam).recChkFlag = false;

                    if (lcselection.Contains("Cheque Receipt Check"))
                        (layoutRoot.DataContext as AutoBankRecoParam).recChkFlag = true;
                    if (lcselection.Contains("Ignore Check"))
                        (layoutRoot.DataContext as AutoBankRecoParam).IgnoreCheck = true;
                    if (lcselection.Contains("Ignore Same Receipt Cheque+Amount"))
                        (layoutRoot.DataContext as AutoBankRecoParam).tnIgnorechqplusrecamount = 1;
                    if (lcselection.Contains("Include Reference check"))
                        (layoutRoot.DataContext as AutoBankRecoParam).IncludeReferenceCheck = 1;
                    cboSelection.Text = _benoperation.listselection;
                }
                cboRelation.Text = _benoperation.tcAgeingLimit;
            }
        }

        /// <summary>
        /// Saves the screen settings as a layout record for the current user. Yes serializes,
        /// compresses and uploads them; Cancel deletes the stored default setting; both Cancel and
        /// any other answer return false and clear loading.
        /// </summary>
        private bool savesetting()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryAsync("Day-To-Day", "Bank Reconcilation - Auto Reconcilation - Save Settings Click", 1185);
            IsLoading = true;
            ErrorWindow.Result result = MessageHelper.Show("Do you want to Save ?", "", MsgBoxBtnType.SaveCanclDel, "");
            if (result == ErrorWindow.Result.Yes)
            {
                _benoperation.ccboOutputFormat = (!string.IsNullOrWhiteSpace(cboFilter.Text) ? cboFilter.Text : "");
                // The saved selection text is replaced only when at least one item is selected, so
                // an empty selection keeps the previous value.
                if (cboSelection.SelectedItems.Count > 0)
                {
                    _benoperation.listselection = cboSelection.Text;
                }
                _benoperation.tcAgeingLimit = !string.IsNullOrWhiteSpace(cboRelation.Text) ? cboRelation.Text : "";
                LayoutSC lothis = new LayoutSC();
                lothis.cSoftwaretype = "AS";
                lothis.gcUserName = ((App)Application.Current).gcUserid;
                lothis.NReportCode = 1;
                lothis.LayoutName = "AutoReconcilation";
                lothis.Status = "S";
                lothis.LayoutStream = ServerSerialization.Client.Serialize(_benoperation);
                byte[] buffer = ServerSerialization.Client.Serialize(lothis);
                byte[] lcList = DeCompressor.GetCompressedByteArray(buffer);
                Random gen = new Random();
                // Upload name: a random number from 1 to 999999 followed by the UTC time of day
                // with ":" and "." removed, plus ".txt". For example, 4821 at 10:15:30.1234567
                // gives 48211015301234567.txt.
                string str = string.Format("{0}{1}", gen.Next(1, 1000000), (Convert.ToString(DateTime.UtcNow.TimeOfDay)).Replace(":", "").Replace(".", "")) + ".txt";
                oUpload = new Uploader(str, lcList);
                oUpload.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(_Upload_UploadError);
                oUpload.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(oUpload_FileUploadCompleted_1);
                oUpload.StartUpload();
                return true;
            }
            else
            {
                if (result == ErrorWindow.Result.Cancel) new CommonAsyncMethods().DeleteeDefSetting("AutoReconcilation");
                IsLoading = false;
                return false;
            }
        }
        /// <summary>
        /// Second step of savesetting. Once the upload reports Uploaded, the uploaded name goes to
        /// SaveLayoutGrid; on other states nothing happens, and loading is not cleared.
        /// </summary>
        void oUpload_FileUploadCompleted_1(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {

            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                IsLoading = false;
                oUpload.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(oUpload_FileUploadCompleted);
                _MISReportProxy = ServiceFactory.CreateMISReportsClient();
                _MISReportProxy.SaveLayoutGridCompleted += new EventHandler<SaveLayoutGridCompletedEventArgs>(_MISReportProxy_SaveLayoutGridCompleted);
                _MISReportProxy.SaveLayoutGridAsync(e.ItemInfo.Name.ToString());
            }
        }
        /// <summary>
        /// Shows the layout service's reply when there was no error, and detaches itself.
        /// </summary>
        private void _MISReportProxy_SaveLayoutGridCompleted(object sender, SaveLayoutGridCompletedEventArgs e)
        {
            _MISReportProxy.SaveLayoutGridCompleted -= new EventHandler<SaveLayoutGridCompletedEventArgs>(_MISReportProxy_SaveLayoutGridCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                MessageHelper.Show(e.Result, "Layout Window");
            }
        }
        public string GetTitle()
        {
            return "Bank Auto Reconcilation";
        }

        /// <summary>
        /// The bank lookup gets focus first when the screen opens.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return mylookupBankCode; }
        }

        /// <summary>
        /// Tears the screen down. It aborts the service clients, detaches every handler while the
        /// controls still exist, then clears the grids, combos and layout references. The control
        /// cannot be used after this.
        /// </summary>
        public void Dispose()
        {
            if (webSrv != null)
            {
                webSrv.Abort();
                webSrv.GetBankRecoDetailsCompleted -= webSrv_GetBankRecoDetailsCompleted;
                webSrv.getBankCodeDetailsCompleted -= webSrv_getBankCodeDetailsCompleted;
                webSrv.InsertReconcileRecordsCompleted -= webSrv_InsertReconcileRecordsCompleted;
            }
            webSrv = null;
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
            }
            mOptionHistory = null;

            if (oUpload != null)
            {
                oUpload.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(oUpload_FileUploadCompleted);
                oUpload.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(_Upload_UploadError);
                oUpload.Dispose();
                oUpload = null;
            }
            _BankReco = null;
            oUpload = null;
            mode = null;
            cboSelection.PopupContentSelectionChanged -= new System.Windows.Controls.SelectionChangedEventHandler(cboSelection_PopupContentSelectionChanged);
            mylookupBankCode.SelectedIndexChanged -= mylookupBankCode_SelectedIndexChanged;
            grviewBankStatement.FocusedRowChanged -= grviewBankStatement_FocusedRowChanged;
            grviewBankStatement.ValidateRow -= grviewBankStatement_ValidateRow;
            grviewBankStatement.CellValueChanging -= grviewBankStatement_CellValueChanging;
            gridBankReco.CustomSummary -= gridBankReco_CustomSummary;
            grViewBankReco.CellValueChanging -= grViewBankReco_CellValueChanging;
            grViewBankReco.CellValueChanged -= grViewBankReco_CellValueChanged;
            gridBankReco.CurrentItemChanged -= gridBankReco_CurrentItemChanged;
            dteEndDate.Validate -= new ValidateEventHandler(dteEndDate_LostFocus);

            navExpDetails.Content = null;
            NavControl = null;
            MasterDetails = null;
            // The lookup's inner grid columns are cleared before the lookup reference is dropped.
            if (mylookupBankCode != null && mylookupBankCode.GetGridControl() != null)
            {
                mylookupBankCode.ItemsSource = null;
                mylookupBankCode.GetGridControl().Columns.Clear();
                mylookupBankCode = null;
            }
            txtBankName.Text = null;
            txtBankName = null;

            cboFilter.ItemsSource = null;
            cboFilter.DisplayMember = null;
            cboFilter.ValueMember = null;
            cboFilter = null;
            cboSelection.ItemsSource = null;
            cboSelection.DisplayMember = null;
            cboSelection.ValueMember = null;
            cboSelection = null;
            cboRelation.ItemsSource = null;
            cboRelation.DisplayMember = null;
            cboRelation.ValueMember = null;
            cboRelation = null;
            chkValueDate = null;
            dteEndDate = null;
            // Each grid's summaries, items and columns are cleared before both the grid and its
            // view references are released.
            if (gridBankStatement != null)
            {
                gridBankStatement.TotalSummary.Clear();
                gridBankStatement.ItemsSource = null;
                gridBankStatement.Columns.Clear();
                gridBankStatement = null;
                grviewBankStatement = null;
            }
            if (gridBankReco != null)
            {
                gridBankReco.TotalSummary.Clear();
                gridBankReco.ItemsSource = null;
                gridBankReco.Columns.Clear();
                gridBankReco = null;
                grViewBankReco = null;
            }

            crud = null;
            navExpDetails = null;
            MasterDetails = null;
            NavControl = null;
            GridCenter = null;
            layoutRoot = null;
        }
    }
}
