/*
 * Handles edits in the cash/bank payment grid and its cheque field, checking each change according
 * to the column that changed. Account code edits start an asynchronous voucher validation, and
 * cheque edits start asynchronous duplicate checks whose completion handlers move the editor
 * focus. Debit/credit edits keep each row's amount on a single side and recompute the on-screen
 * totals through CalcSummary. The handlers share loBrowse22, whose rows are indexed by grid row
 * handle. They also share the IsLoading flag, which is raised when a service call starts and
 * cleared when its completion handler runs, and lcErrorOccured.
 */
using AppControls;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Editors.Validation.Native;
using DevExpress.Xpf.Grid;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.DayToDayProxy;
using FenraTo.LDErrorWriter;
using Model;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Diagnostics;
using System.ComponentModel;
using DevExpress.Xpf.Editors;
using System.ServiceModel;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.Editors.Settings;
using System.Windows.Media.Animation;
using System.Windows.Threading;

namespace FenraTo.DayToDay.CBPayment
{
    /// <summary>
    /// Interaction logic for CBPayManualEntry.xaml
    /// </summary>
    public partial class CBPayManualEntry : BaseControl, IBaseControl
    {
        /// <summary>
        /// Branches on e.Column.FieldName, so each edit runs at most one column-specific block. Any
        /// exception is written to the error log and not rethrown, so a failed edit leaves the grid
        /// as it was.
        /// </summary>
        private void grvwAutoCashBank_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            try
            {
                // While lShowDtls is set, every cell change is ignored, so values written into the
                // grid under that flag skip validation and total recalculation.
                if (lShowDtls)
                    return;

                // On the first row, while the series is still editable, JVDateCheck runs first. If
                // it reports no error and row 0 already has an account name, the series and branch
                // selectors are locked. If it reports an error, the edit stops here.
                if (e.RowHandle == 0 && leSeries.IsEnabled)
                {
                    JVDateCheck();
                    if (!lcErrorOccured && !string.IsNullOrWhiteSpace(loBrowse22[0].AcName))
                    {
                        leSeries.IsEnabled = leBranchMaster.IsEnabled = false;
                        // The branch selector is unlocked again only when lnCorrelate is 0, lcCode
                        // is non-blank and does not start with "In", and BranchEnable is set.
                        if (lnCorrelate == 0 && !string.IsNullOrWhiteSpace(lcCode) && lcCode.Substring(0, 2) != "In" && BranchEnable)
                            leBranchMaster.IsEnabled = true;
                    }
                    else if (lcErrorOccured)
                        return;
                }
                // lcBranchCode is assigned only in the account code block, which is the only block
                // that reads it.
                string lcBranchCode;
                if (e.Column.FieldName == "AcCode")
                {
                    if (!e.Value.Equals(string.Empty))
                    {
                        // An account code equal to the selected cash/bank account's OOWNCODE is
                        // rejected, after trimming both. The row's account name is cleared before
                        // the message is shown.
                        if (((getClientlisttable)leCashbank.SelectedItem).OOWNCODE.Trim() == e.Value.ToString().Trim())
                        {
                            grAutoCashBank.SetCellValue(e.RowHandle, colAcName, "");
                            loBrowse22[e.RowHandle].AcName = string.Empty;
                            MessageHelper.Show("Account Code and Bank code can not be same", "Message", true, grAutoCashBank, grAutoCashBank.Columns["AcCode"]);
                            return;
                        }
                        // A branch code is sent only when the grid has more than one row or
                        // lnCorrelate is 1. Otherwise the branch segment of the key stays empty.
                        lcBranchCode = loBrowse22.Count > 1 || lnCorrelate == 1 ? (leBranchMaster.SelectedItem as GetBranchMaster).BRANCHCODE.ToString() : string.Empty;

                        // Builds a pipe-separated key: upper-cased account, branch, trimmed series
                        // code, the fixed "PY", then the exchange code. For example, account
                        // "ab01" with no branch, series or exchange gives "AB01|||PY|".
                        string lcValidateAccCode = Convert.ToString(e.Value).ToUpper() + "|" + lcBranchCode +
                                "|" + ((leSeries.SelectedItem != null) ? Convert.ToString((leSeries.SelectedItem as getSeriesmaster).SERIESCODE).Trim() : "")
                                + "|" + "PY" + "|" + ((cboExchange.SelectedItem != null) ? (cboExchange.SelectedItem as getExchangemaster).CODE : "");

                        // A new client and handler are created on every account edit. The result
                        // arrives in loWebSrv_fnVoucherClientValidateCompleted, and the row handle
                        // is sent as text alongside the key.
                        loWebSrv = ServiceFactory.CreateDayToDayClient();
                        loWebSrv.fnVoucherClientValidateCompleted += new EventHandler<DayToDayProxy.fnVoucherClientValidateCompletedEventArgs>(loWebSrv_fnVoucherClientValidateCompleted);
                        loWebSrv.fnVoucherClientValidateAsync(lcValidateAccCode, e.RowHandle.ToString(), VouIncFirst, lcMode, 0, "");
                        IsLoading = true;

                        // The Dr/Cr column is rebuilt with exactly two choices, "Dr" and "Cr", and
                        // is locked. Credit amount is left as the only editable amount column
                        // until a side is chosen.
                        List<CashBankFillGrid> list = new List<CashBankFillGrid>();
                        list.Add(new CashBankFillGrid() { DrCr = "Dr" });
                        list.Add(new CashBankFillGrid() { DrCr = "Cr" });
                        ComboBoxEditSettings lookupDrCr = new ComboBoxEditSettings();
                        lookupDrCr.DisplayMember = "DrCr";
                        lookupDrCr.ValueMember = "DrCr";
                        lookupDrCr.ItemsSource = list;
                        lookupDrCr.AutoComplete = true;
                        lookupDrCr.IncrementalFiltering = true;
                        colDrCr.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        colDrCr.EditSettings = lookupDrCr;
                        colDrAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        colCrAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    }
                    else
                    {
                        // An empty account code sets lcErrorOccured and clears the row's name and
                        // both amounts. This means a row with no account never contributes to the
                        // totals.
                        lcErrorOccured = true;
                        MessageHelper.Show("Account Code can not be left Empty", "Message", true, grAutoCashBank, grAutoCashBank.Columns["AcCode"]);
                        colDrCr.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        colDrAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        colCrAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                        loBrowse22[e.RowHandle].AcName = string.Empty;
                        loBrowse22[e.RowHandle].DrAmount = 0;
                        loBrowse22[e.RowHandle].CrAmount = 0;
                        return;
                    }
                }
                else if (e.Column.FieldName == "DrCr")
                {
                    // Switching a row to "Dr" moves any existing credit amount to the debit side.
                    // For example, CrAmount 500 becomes DrAmount 500 and CrAmount 0, then the
                    // totals are recomputed. If the credit amount is 0, only the column locks
                    // change.
                    if ("Dr".Equals(e.Value))
                    {
                        colDrAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        colCrAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        double lnDrAmount = Convert.ToDouble(grAutoCashBank.GetCellValue(e.RowHandle, "CrAmount"));
                        if (lnDrAmount != 0)
                        {
                            loBrowse22[e.RowHandle].DrAmount = lnDrAmount;
                            loBrowse22[e.RowHandle].CrAmount = 0;
                            CalcSummary();
                            return;
                        }
                    }
                    else if ("Cr".Equals(e.Value))
                    {
                        // This mirrors the "Dr" case: a debit amount already entered is moved to
                        // the credit side, and the debit side is zeroed.
                        colDrAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        colCrAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        double lnCrAmount = Convert.ToDouble(grAutoCashBank.GetCellValue(e.RowHandle, "DrAmount"));
                        if (lnCrAmount != 0)
                        {
                            loBrowse22[e.RowHandle].CrAmount = lnCrAmount;
                            loBrowse22[e.RowHandle].DrAmount = 0;
                            CalcSummary();
                            return;
                        }
                    }
                }
                else if (e.Column.FieldName == "DrAmount")
                {
                    // A debit amount typed on a "Cr" row is discarded by resetting it to 0, and
                    // the totals are recomputed without it.
                    if (grAutoCashBank.GetCellValue(e.RowHandle, "DrCr").ToString() == "Cr")
                    {
                        loBrowse22[e.RowHandle].DrAmount = 0;
                        e.Column.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        CalcSummary();
                        return;
                    }
                    // If the row has no credit amount, the totals are recomputed. Otherwise the
                    // credit amount is zeroed so only the debit side remains, and CalcSummary is
                    // not called in that branch.
                    if (Convert.ToDouble(grAutoCashBank.GetCellValue(e.RowHandle, "CrAmount")) == 0)
                        CalcSummary();
                    else
                        loBrowse22[e.RowHandle].CrAmount = 0;
                }
                else if (e.Column.FieldName == "CrAmount")
                {
                    // This mirrors the debit case: a credit amount typed on a "Dr" row is reset to
                    // 0.
                    if (grAutoCashBank.GetCellValue(e.RowHandle, "DrCr").ToString() == "Dr")
                    {
                        loBrowse22[e.RowHandle].CrAmount = 0;
                        e.Column.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        CalcSummary();
                        return;
                    }
                    if (Convert.ToDouble(grAutoCashBank.GetCellValue(e.RowHandle, "DrAmount")) == 0)
                        CalcSummary();
                    else
                        loBrowse22[e.RowHandle].DrAmount = 0;
                }
                else if (e.Column.FieldName == "ValMember")
                {
                    // A bank is accepted when it belongs to the row's account code or when
                    // third-party cheques are allowed. Its code, name and account number are then
                    // copied into the row and shown in the account number column.
                    BankDetails bankcode = BankNameSC.Where(x => x.ValMember == Convert.ToString(e.Value)).FirstOrDefault();
                    if (bankcode != null && !string.IsNullOrWhiteSpace(loBrowse22[e.RowHandle].AcCode) && (bankcode.ClientCode == loBrowse22[e.RowHandle].AcCode.Trim() || ThirdpartychqAccept))
                    {
                        loBrowse22[e.RowHandle].Bankcode = bankcode.Bankcode;
                        loBrowse22[e.RowHandle].BankName = bankcode.BankName;
                        loBrowse22[e.RowHandle].Account = bankcode.Account;
                        grAutoCashBank.SetCellValue(e.RowHandle, colAcNo, bankcode.Account);
                        grAutoCashBank.RefreshRow(e.RowHandle);
                    }
                    else if (!ThirdpartychqAccept && bankcode != null)
                    {
                        MessageHelper.Show("Selected Bank not available for this client");
                        var Defaultbank = BankNameSC.Where(x => x.ClientCode.Trim() == loBrowse22[e.RowHandle].AcCode.Trim()).FirstOrDefault();
                        if (Defaultbank != null)
                        {
                            loBrowse22[e.RowHandle].ValMember = Defaultbank.ValMember;
                            loBrowse22[e.RowHandle].Bankcode = Defaultbank.Bankcode;
                            loBrowse22[e.RowHandle].BankName = Defaultbank.BankName;
                            loBrowse22[e.RowHandle].Account = Defaultbank.Account;
                            grAutoCashBank.SetCellValue(e.RowHandle, colAcNo, Defaultbank.Account);
                        }
                    }
                }
                else if (e.Column.FieldName == "Account" && !ThirdpartychqAccept && e.OldValue != e.Value && BankNameSC != null)
                {
                    // Account number edits are undone by restoring the first bank account listed
                    // for the row's client. First() throws when that client has no bank entry, and
                    // the outer catch then logs the exception.
                    BankDetails bankcode = BankNameSC.Where(x => x.ClientCode.Trim() == loBrowse22[e.RowHandle].AcCode.Trim()).First();
                    loBrowse22[e.RowHandle].Account = bankcode.Account;
                    grAutoCashBank.SetCellValue(e.RowHandle, colAcNo, bankcode.Account);
                    MessageHelper.Show("You cannot change the Bank Account Number");
                }
                else if (e.Column.FieldName == "Cheque" && !string.IsNullOrWhiteSpace(Convert.ToString(e.Value)))
                {
                    // The row handle is passed as the call's user state, so the completion handler
                    // can find which row's cheque to clear.
                    loWebAddonSrv = ServiceFactory.CreateAddonServiceClient();
                    IsLoading = true;
                    loWebAddonSrv.DuplClientChqNoCompleted += new EventHandler<AsyncCompletedEventArgs>(loWebAddonSrv_DuplClientChqNoCompleted);
                    loWebAddonSrv.DuplClientChqNoAsync(loBrowse22[e.RowHandle].Bankcode, Convert.ToString(e.Value), txtDoc.Text, e.RowHandle);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Completes the cheque duplicate check. It clears IsLoading and detaches itself so
        /// repeated cheque edits do not stack handlers. An error result is shown as a Yes/No
        /// prompt: Yes blanks that row's cheque and reopens its editor, No moves on to Narration. A
        /// clean result moves straight to Narration.
        /// </summary>
        void loWebAddonSrv_DuplClientChqNoCompleted(object sender, AsyncCompletedEventArgs e)
        {
            IsLoading = false;
            loWebAddonSrv.DuplClientChqNoCompleted -= loWebAddonSrv_DuplClientChqNoCompleted;
            if (e.Error != null)
            {
                var Result = MessageHelper.Show(e.Error.Message, "Cheque Duplication", MsgBoxBtnType.YesNo);
                if (Result == ErrorWindow.Result.Yes)
                {
                    loBrowse22[Convert.ToInt32(e.UserState)].Cheque = "";
                    grAutoCashBank.CurrentColumn = grAutoCashBank.Columns["Cheque"] as GridColumn;
                    grAutoCashBank.View.ShowEditor();
                }
                else
                {
                    grAutoCashBank.CurrentColumn = grAutoCashBank.Columns["Narration"] as GridColumn;
                    grAutoCashBank.View.ShowEditor();
                }
            }
            else
            {
                grAutoCashBank.CurrentColumn = colNarration as GridColumn;
                grAutoCashBank.View.ShowEditor();
            }
        }

        /// <summary>
        /// The lookup editor is stored in mLookUpEdit so that the popup handler can reach its
        /// drop-down grid. Nothing is attached when sender is null or the control is closing.
        /// </summary>
        private void leBankName_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            if (sender != null && !isClosing)
            {
                mLookUpEdit = sender as LookUpEdit;
                if (mLookUpEdit != null)
                    mLookUpEdit.PopupOpened += new RoutedEventHandler(mLookUpEdit_PopupOpened);
            }
        }

        /// <summary>
        /// Filters the drop-down's ClientCode column to the focused row's trimmed account code, so
        /// the list shows only that client's banks.
        /// </summary>
        void mLookUpEdit_PopupOpened(object sender, RoutedEventArgs e)
        {
            GridControl gridControl = mLookUpEdit.GetGridControl();
            gridControl.Columns["ClientCode"].AutoFilterValue = loBrowse22[grvwAutoCashBank.FocusedRowHandle].AcCode.Trim();
        }

        /// <summary>
        /// Computes the two summary labels. The left label is the sum of DrAmount over rows whose
        /// CBGCOLOR is "N". The right label is the header amount plus the CrAmount of those same
        /// rows. Nothing is computed when there are no rows or the header amount is blank.
        /// </summary>
        private void CalcSummary()
        {
            try
            {
                if (loBrowse22 != null && loBrowse22.Count > 0 && !string.IsNullOrWhiteSpace(txtAmount.Text))
                {
                    double left = loBrowse22.Where(y => y.CBGCOLOR == "N").Sum(x => x.DrAmount);
                    // For example, a header amount of 1000 with rows Dr 300 and Cr 200 gives left
                    // 300 and right 1200. A non-numeric header amount throws here and is logged.
                    double right = Convert.ToDouble(txtAmount.Text) + loBrowse22.Where(y => y.CBGCOLOR == "N").Sum(x => x.CrAmount);

                    // The invariant culture with "0,0.00" always uses comma grouping and two
                    // decimals, so 1200 is shown as "1,200.00".
                    txtPrchs.Content = left.ToString("0,0.00", System.Globalization.CultureInfo.InvariantCulture);
                    txtSale.Content = right.ToString("0,0.00", System.Globalization.CultureInfo.InvariantCulture);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void txtCheque_Validate(object sender, ValidationEventArgs e)
        {
            // The handler detaches itself while it runs and re-attaches at the end, so validation
            // raised during its own work does not re-enter it.
            txtCheque.Validate -= new ValidateEventHandler(txtCheque_Validate);
            int l = 0;
            // Non-numeric or non-positive input leaves l at 0. Only a positive value parsed as an
            // int reaches the duplicate check, and it is sent in parsed form, so "007" is checked
            // as "7".
            int.TryParse(Convert.ToString(e.Value), out l);
            if (e.UpdateSource == UpdateEditorSource.LostFocus && e.Value != null && !string.IsNullOrWhiteSpace(e.Value.ToString()) && l > 0)
            {
                IsLoading = true;
                loWebAddonSrv = ServiceFactory.CreateAddonServiceClient();
                loWebAddonSrv.DuplicateChequeNoCompleted += new EventHandler<AsyncCompletedEventArgs>(loWebAddonSrv_DuplicateChequeNoCompleted);
                // The duplicate check is scoped to the selected cash/bank account's OOWNCODE and
                // the current document number.
                loWebAddonSrv.DuplicateChequeNoAsync((leCashbank.SelectedItem as getClientlisttable).OOWNCODE, Convert.ToString(l), txtDoc.Text);
            }
            else if (e.UpdateSource == UpdateEditorSource.LostFocus)
            {
                // On leaving the field with a value that did not parse, such as "" or "12A", focus
                // jumps to the amount field.
                if (e.Value != null && l == 0)
                {
                    // The focus change is queued on the dispatcher so that it runs after the
                    // current validation finishes.
                    Dispatcher.BeginInvoke(() => { txtAmount.Focus(); });
                }
            }
            txtCheque.Validate += new ValidateEventHandler(txtCheque_Validate);
        }

        private void ButtonInfo_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // The narration picker opens only when at least one amount column is locked. Once
                // a row's side is chosen, one of the two always is.
                if (colCrAmount.AllowEditing == DevExpress.Utils.DefaultBoolean.False || colDrAmount.AllowEditing == DevExpress.Utils.DefaultBoolean.False)
                {
                    _NarrationMaster = new NarrationMaster();
                    _NarrationMaster.GridDoubleClickHandler += _NarrationMaster_GridDoubleClickHandler;
                    _NarrationMaster.ItemsSource = NarrationSC;
                    _NarrationMaster.Open();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        void grvwAutoCashBank_ShowGridMenu(object sender, GridMenuEventArgs e)
        {
            try
            {
                // Only column header menus are changed. The column chooser entry is removed from
                // them, so users cannot hide or restore grid columns.
                if (e.MenuType != GridMenuType.Column) return;
                e.Customizations.Add(new DevExpress.Xpf.Bars.RemoveBarItemAndLinkAction() { ItemName = DevExpress.Xpf.Grid.DefaultColumnMenuItemNames.ColumnChooser });
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // The series selector receives focus first, since the series is fixed once row 0 is
            // accepted.
            get { return leSeries; }
        }

        public string GetTitle()
        {
            return "Cash Bank Payment";
        }
    }
}
