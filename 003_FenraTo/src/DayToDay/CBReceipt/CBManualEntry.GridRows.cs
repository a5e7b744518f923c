/*
 * Runs the row-level behaviour of the receipt grid: adding and deleting rows from the context
 * menu, deciding per cell whether an editor may open, switching which amount column is editable,
 * and sending account codes to the service for validation. Each grid row is read from loBrowse22
 * using its row handle as the index, so handle and list position are expected to match.
 * ShowingEditor and CellValueChanging both set the shared Dr and Cr amount column flags, so those
 * flags follow the row being edited last. Leaving the AcCode column triggers CallfnVoucherClient,
 * which starts an asynchronous validation and resets the DrCr column editor. Behaviour depends on
 * shared form state such as lcMode, ZoomFlag, lShowDtls, ReconcileEntry, nImportFrom and
 * CellValChanged.
 */
namespace FenraTo.DayToDay.CBReceipt
{
    using AppControls;
    using Model;
    using System;
    using System.Collections.Generic;
    using System.Collections.ObjectModel;
    using System.Data;
    using System.Linq;
    using System.Reflection;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Interop;
    using FenraTo.LDErrorWriter;
    using DevExpress.Xpf.Grid;
    using DevExpress.Xpf.Editors.Settings;
    using DevExpress.Xpf.Editors;
    using DevExpress.Xpf.Bars;
    using FenraTo.DayToDayProxy;


    public partial class CBManualEntry : AppControls.BaseControl
    {
        #region AddRowItem_ItemClick
        private void addRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            // The menu info names the row that was right-clicked, and focusing it makes CreateRow
            // act on that row. Without a row in the menu info, the current focus is kept.
            GridCellMenuInfo info = grvwAutoCashBank.GridMenu.MenuInfo as GridCellMenuInfo;
            if (info != null && info.Row != null)
                grvwAutoCashBank.FocusedRowHandle = info.Row.RowHandle.Value;
            // While ZoomFlag is set, no row is added.
            if (!ZoomFlag)
                CreateRow();
        }
        #endregion

        #region DeleteRowItem_ItemClick
        private void deleteRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            // Focuses the right-clicked row first, so DeleteRow acts on that row rather than on
            // the one focused before.
            GridCellMenuInfo info = grvwAutoCashBank.GridMenu.MenuInfo as GridCellMenuInfo;
            if (info != null && info.Row != null)
                grvwAutoCashBank.FocusedRowHandle = info.Row.RowHandle.Value;
            if (!ZoomFlag)
                DeleteRow();
        }

        #endregion

        #region DeleteRow
        private void DeleteRow()
        {

            // Rows cannot be removed in DEL mode.
            if (lcMode == "DEL")
                return;


            ErrorWindow.Result lResult;
            lResult = MessageHelper.Show("Would you like to Delete this Row ?", "Delete Row", MsgBoxBtnType.OkCancel);

            if (lResult == ErrorWindow.Result.OK)
            {

                // The non-short-circuit & evaluates both sides. Deletion is blocked only when the
                // focused row is row 0 and it is the only visible row. For example, with two rows
                // and focus on row 0, the row is deleted.
                if (grvwAutoCashBank.FocusedRowHandle == 0 & grAutoCashBank.VisibleRowCount == 1)
                {
                    MessageHelper.Show("You can’t Delete the First Entry in the Grid Control", "Message", true, grAutoCashBank, grAutoCashBank.Columns["AcCode"]);
                }
                else
                {
                    // In ADD mode the row is removed from the grid. In other modes it stays and is
                    // marked with CBGCOLOR "A", which ShowingEditor then uses to refuse editing on
                    // it.
                    if (lcMode == "ADD")
                    {
                        grvwAutoCashBank.DeleteRow(grvwAutoCashBank.FocusedRowHandle);
                    }
                    else
                    {
                        (grAutoCashBank.SelectedItem as CashBankFillGrid).CBGCOLOR = "A";
                        // Setting ItemsSource to null and back to loBrowse22 makes the grid bind
                        // to the list again, so the marked row is shown afresh.
                        grAutoCashBank.ItemsSource = null;
                        grAutoCashBank.ItemsSource = loBrowse22;
                        grAutoCashBank.RefreshData();
                    }

                    // Totals are recalculated after a row is removed or marked.
                    CalcSummary();
                }
            }

        }
        #endregion

        #region To trim The Values
        /// <summary>
        /// Null, empty or whitespace input becomes "", so callers never receive null. For example,
        /// "  ABC " becomes "ABC".
        /// </summary>
        private string TrimFunc(string _val)
        {
            if (!string.IsNullOrWhiteSpace(_val))
                return _val.Trim();
            else
                return "";

        }
        #endregion

        #region ShowingEditor
        private void grvwAutoCashBank_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            // A negative handle belongs to no data row and could not index loBrowse22.
            if (e.RowHandle < 0)
                return;

            // When an imported entry is edited, only the cheque column stays editable.
            if (lcMode == "EDIT" && nImportFrom == 1 && (e.Column.Name != "colCheque")) e.Cancel = true;

            // View-details mode blocks every cell. Reconcile mode allows only narration, bank
            // name, account number, cheque and account code columns.
            if (lShowDtls || ((ReconcileEntry) && !e.Column.Name.Contains("colNarrat") && e.Column.Name != "colBankName" && e.Column.Name != "colAcNo" && e.Column.Name != "colCheque" && e.Column.Name != "colAcCode"))
                e.Cancel = true;
            // Rows marked "A" by DeleteRow cannot be edited.
            if (loBrowse22[e.RowHandle].CBGCOLOR == "A")
                e.Cancel = true;

            // The header amount must be positive before any cell is edited. There is no return
            // here, so the checks below still run and may change row values.
            if (string.IsNullOrWhiteSpace(txtAmount.Text) || Convert.ToDouble(txtAmount.Text) <= 0)
            {
                MessageHelper.Show("Receipt Amount cannot be left empty", "Message", txtAmount);
                e.Cancel = true;
            }

            // If SaveCheck returns true, editing the first row's account code is cancelled.
            if (e.RowHandle == 0 && e.Column.Name == "colAcCode")
            {
                if (SaveCheck())
                {
                    e.Cancel = true;
                    return;
                }
            }

            // Once the row has an account name, its Dr or Cr side decides which amount column
            // takes focus, tab stops and editing. These are column-wide settings, not per-row
            // ones.
            if (!string.IsNullOrWhiteSpace(loBrowse22[e.RowHandle].AcName))
            {
                if (!string.IsNullOrWhiteSpace(loBrowse22[e.RowHandle].DrCr) && loBrowse22[e.RowHandle].DrCr == "Dr")
                {
                    colDrAmount.TabStop = true;
                    colDrAmount.AllowFocus = true;
                    colCrAmount.TabStop = false;
                    colCrAmount.AllowFocus = false;
                    colDrAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    colCrAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
                else if (!string.IsNullOrWhiteSpace(loBrowse22[e.RowHandle].DrCr) && loBrowse22[e.RowHandle].DrCr == "Cr")
                {
                    colDrAmount.TabStop = false;
                    colDrAmount.AllowFocus = false;
                    colCrAmount.TabStop = true;
                    colCrAmount.AllowFocus = true;
                    colDrAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    colCrAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                }
            }

            // This per-row guard applies even when the column flags would allow editing.
            if (e.Column.Name == "colDrAmount" && loBrowse22[e.RowHandle].DrCr == "Cr")
            {
                e.Cancel = true;
            }

            if (e.Column.Name == "colCrAmount" && loBrowse22[e.RowHandle].DrCr == "Dr")
            {
                e.Cancel = true;
            }

            // When the account-number cell opens, the row's trimmed bank name is looked up in
            // BankNameSC. A match that has an account copies the account, code and name into the
            // row.
            if (e.Column.Name == "colAcNo")
            {
                var detail = BankNameSC.Where(x => x.BankName == TrimFunc(loBrowse22[e.RowHandle].BankName)).FirstOrDefault();
                if (detail != null && !string.IsNullOrWhiteSpace(detail.Account))
                {
                    loBrowse22[e.RowHandle].Account = detail.Account;
                    loBrowse22[e.RowHandle].Bankcode = detail.Bankcode;
                    loBrowse22[e.RowHandle].BankName = detail.BankName;
                }
                // A third-party cheque is a matched bank entry with no account while the row
                // itself has one. Cancel resets the row to the first BankNameSC entry with a blank
                // account and closes the editor. OK clears the account and reopens the editor on
                // the account-number column.
                if (ThirdpartychqAccept && detail != null && string.IsNullOrWhiteSpace(detail.Account) && !string.IsNullOrWhiteSpace(loBrowse22[e.RowHandle].Account))
                {
                    ErrorWindow.Result lResult = MessageHelper.Show("Third Party Cheque Do You wish to Accept", "Bank Problem", MsgBoxBtnType.OkCancel);
                    if (lResult == ErrorWindow.Result.Cancel)
                    {
                        BankDetails bd = BankNameSC.Where(p => string.IsNullOrWhiteSpace(p.Account)).First();
                        loBrowse22[e.RowHandle].Account = bd.Account;
                        loBrowse22[e.RowHandle].Bankcode = bd.Bankcode;
                        loBrowse22[e.RowHandle].BankName = bd.BankName;
                        e.Cancel = true;

                    }
                    else
                    {
                        loBrowse22[e.RowHandle].Account = "";
                        grAutoCashBank.CurrentColumn = colAcNo;
                        grAutoCashBank.View.ShowEditor();
                    }

                }
                else if (!ThirdpartychqAccept && detail != null && !string.IsNullOrWhiteSpace(detail.Bankcode))
                {
                    // When third-party cheques are not accepted, only the bank code and name are
                    // copied, and the row's account is left unchanged.
                    loBrowse22[e.RowHandle].Bankcode = detail.Bankcode;
                    loBrowse22[e.RowHandle].BankName = detail.BankName;
                }

            }
        }
        #endregion

        #region CellValueChanged
        /// <summary>
        /// Applies the same Dr/Cr column switching as ShowingEditor, but at the moment the DrCr
        /// value is picked rather than when the next editor opens.
        /// </summary>
        private void grvwAutoCashBank_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            if (lShowDtls)
                return;

            if (e.Column == null)
                return;

            // The literal is compared against the new value, which may be null.
            if (e.Column.Name == "colDrCr" && "Dr".Equals(e.Value))
            {
                colDrAmount.TabStop = true;
                colDrAmount.AllowFocus = true;
                colCrAmount.AllowFocus = false;
                colDrAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                colCrAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.False;

            }

            // Choosing Cr moves the tab stop and editing to the Cr amount column.
            if (e.Column.Name == "colDrCr" && "Cr".Equals(e.Value))
            {
                colDrAmount.TabStop = false;
                colCrAmount.TabStop = true;
                colCrAmount.AllowFocus = true;
                colDrAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                colCrAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.True;

            }
        }
        #endregion

        #region CurrentColumnChanged
        private void grAutoCashBank_CurrentColumnChanged(object sender, CurrentColumnChangedEventArgs e)
        {
            // In DEL mode, moving between columns triggers nothing.
            if (lcMode != "DEL")
            {
                if (grvwAutoCashBank.FocusedRowHandle < 0)
                    return;

                // An account code is sent for validation only when focus leaves the AcCode column
                // with a non-empty value. Imported, reconcile, view-only and in-progress changes
                // are skipped. A null value from GetCellValue counts as empty.
                if (nImportFrom == 0 && !ReconcileEntry && !lShowDtls && !CellValChanged && (e.OldColumn != null && e.OldColumn.FieldName == "AcCode" && !String.IsNullOrWhiteSpace(Convert.ToString(grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "AcCode")))))
                {
                    // The focused row handle is sent as a string together with the account code.
                    CallfnVoucherClient(grvwAutoCashBank.FocusedRowHandle, grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "AcCode").ToString());
                }
            }

        }
        #endregion

        /// <summary>
        /// Builds the request string, subscribes the completion handler, starts the asynchronous
        /// validation, and then resets the DrCr column editor.
        /// </summary>
        private void CallfnVoucherClient(int RowId, string Clientcode)
        {
            try
            {

                string seriesCode = string.Empty;
                string ExCode = string.Empty;
                // The branch code is included only when there is more than one row or lnCorrelate
                // is 1. For example, one row with lnCorrelate 0 gives "", while two rows give the
                // selected branch's code.
                string BranCode = !(loBrowse22.Count <= 1 && lnCorrelate != 1) ? (leBranchMaster.SelectedItem as GetBranchMaster).BRANCHCODE.ToString() : string.Empty;

                // With auto voucher checked, the branch code is always left empty.
                if (chkAutoVoucher != null && chkAutoVoucher.IsChecked == true)
                    BranCode = "";
                if (leSeries != null && leSeries.SelectedItem != null)
                    seriesCode = Convert.ToString((leSeries.SelectedItem as getSeriesmaster).SERIESCODE).Trim();
                if (cboExchange != null && cboExchange.SelectedItem != null)
                    ExCode = (cboExchange.SelectedItem as getExchangemaster).CODE;


                // Segments are joined with "|", and the fixed "RE" is the fourth segment. For
                // example, code "ab12", branch "01", series "S1" and exchange "X" give
                // "AB12|01|S1|RE|X". Empty parts leave empty segments, as in "AB12|||RE|".
                string Pcstr = Clientcode.ToUpper() + "|" + BranCode + "|" + seriesCode + "|RE|" + ExCode;
                // A new client is created on each call, and the handler is attached to that
                // instance.
                loWebSrv = ServiceFactory.CreateDayToDayClient();
                // IsLoading is set before the request is started.
                IsLoading = true;
                loWebSrv.fnVoucherClientValidateCompleted += new EventHandler<fnVoucherClientValidateCompletedEventArgs>(loWebSrv_fnVoucherClientValidateCompleted);
                // The call returns at once. Its result arrives in
                // loWebSrv_fnVoucherClientValidateCompleted, so the column setup below runs before
                // the response.
                loWebSrv.fnVoucherClientValidateAsync(Pcstr, RowId.ToString(), VouIncFirst, lcMode, 0, "", null);

                // This two-item list supplies the combo's only choices, Dr and Cr. DrCr serves as
                // both display and value member.
                List<CashBankFillGrid> lo22DrCr = new List<CashBankFillGrid>();
                lo22DrCr.Add(new CashBankFillGrid() { DrCr = "Dr" });
                lo22DrCr.Add(new CashBankFillGrid() { DrCr = "Cr" });

                ComboBoxEditSettings drcrSetttings = new ComboBoxEditSettings();
                drcrSetttings.DisplayMember = drcrSetttings.ValueMember = "DrCr";
                drcrSetttings.ItemsSource = lo22DrCr;
                drcrSetttings.AutoComplete = drcrSetttings.ImmediatePopup = true;
                // After validation is requested, DrCr is editable and the Dr amount column is the
                // editable default until Cr is chosen.
                colDrCr.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                colDrCr.EditSettings = drcrSetttings;
                colDrAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                colCrAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                
            }
            catch (Exception ex)
            {
                // Resetting CellValChanged to false re-opens the CurrentColumnChanged condition,
                // which needs it to be false before sending another validation.
                CellValChanged = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
    }
}
