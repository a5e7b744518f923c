/*
 * Handles the delete, edit, print and search commands of a cash and bank receipt entry form, along
 * with the editor and grid events that follow from them. The fields lcMode ("ADD", "EDIT" or
 * "DEL"), ZoomFlag, lShowDtls, tcSubString, lSearch and the row list loBrowse22 are shared across
 * these handlers. CommandDelete and CommandEdit set lcMode and reopen the header so the user can
 * pick a series and voucher number; the voucher validation then builds the number and loads the
 * voucher through JVEdit. The account search dialog gcUds filters accounts by first letter, writes
 * the chosen account into the focused grid row, and returns focus to the AcCode column when it
 * closes. The grid key handler decides whether a key press appends a new detail row or moves to
 * the next row, and it switches which amount column can be edited.
 */
#region Using
#region .NetNameSpaces

using System;
using System.Collections.Generic;
using System.Globalization;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

#endregion .NetNameSpaces

#region DevExpressNameSpaces

using DevExpress.Utils;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Validation.Native;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Printing.Native;
using DevExpress.XtraPrinting;

using TalteTra;
#endregion DevExpressNameSpaces

#region AppSpecificNameSpaces

using AppControls;

using Model;

#region webref

using FenraTo.DayToDayProxy;

#endregion webref

#endregion AppSpecificNameSpaces

#endregion Using

namespace FenraTo.DayToDay.CBReceipt
{
    public partial class CBManualEntry
    {
        private void CommandDelete()
        {
            try
            {
                // The mode is set before the zoom check, so CommandSave is entered with "DEL" and
                // the later voucher validation also reads "DEL".
                lcMode = "DEL";
                // When a voucher is already zoomed, the delete goes straight to CommandSave.
                // Otherwise the voucher box is cleared and the user must choose a series and
                // voucher, whose validation then calls JVEdit("DEL").
                if (ZoomFlag)
                {
                    CommandSave();
                    return;
                }
                ZoomFlag = false;
                txtvoucher.Text = string.Empty;
                DisableHead(false);
                leSeries.IsEnabled = true;
                txtvoucher.IsEnabled = true;
                BtnEnableDissable(false, false, false, false, false);
                leSeries.Focus();
                lypdf.Visibility = lyImage.Visibility = Visibility.Visible;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void CommandEdit()
        {
            try
            {
                // "EDIT" is what txtvoucher_LostFocus and gcUds_SearchDone check for. In edit mode
                // the search handler refuses to swap a contra account for a normal account.
                lcMode = "EDIT";
                if (txtAmount != null)
                    txtAmount.IsEnabled = true;
                ZoomFlag = false;
                BranchEnable = true;
                // Sorting is turned off during an edit. Handlers in this file index loBrowse22 by
                // the grid's focused row handle.
                grvwAutoCashBank.AllowSorting = false;
                DisableHead(true);
                leBranchMaster.IsEnabled = false;
                BtnEnableDissable(false, false, false, false, false);
                // If lShowDtls is set, a voucher is already on screen and is opened for editing at
                // once, and the flag is cleared. Otherwise the user selects a series and voucher,
                // and validating the voucher calls JVEdit("EDIT").
                if (lShowDtls)
                {
                    lShowDtls = false;
                    JVEdit("");
                }
                else
                {
                    txtvoucher.Text = string.Empty;
                    leSeries.Focus();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Raises OpenPrintWindow only when a handler is attached, and returns true either way.
        /// </summary>
        private Boolean CommandPrint()
        {
            if (OpenPrintWindow != null)
                OpenPrintWindow(this, new EventArgs());
            return true;
        }

        private void CommandSearch()
        {
            GridColumnGenerator();
            // When the grid already holds results, the search runs again with the last stored
            // filter by calling the handler with a null sender, before the dialog is shown.
            gcUds.RadioButtonChecked += gcUds_RadioButtonChecked;
            if (gcUds.GridControl.ItemsSource != null)
                gcUds_RadioButtonChecked(null, null);
            gcUds.ShowDialog();
        }

        private void gcUds_RadioButtonChecked(Object sender, EventArgs e)
        {
            try
            {
                // A null sender means "repeat the last search with tcSubString as stored". A real
                // radio button sets a new filter first. The "Refresh" and "Confirm" buttons are
                // ignored here.
                if (sender != null)
                {
                    string RadioBtnContent = ((ContentControl)(sender)).Content.ToString();
                    if (RadioBtnContent != "Refresh" & RadioBtnContent != "Confirm")
                    {
                        // The filter is an SQL fragment appended to the account query. "All"
                        // clears it. "0-9" keeps accounts whose first character falls outside
                        // ASCII 65 to 90 (A to Z). Any other caption, such as "B", gives "And
                        // Ldfibs.Fibsacct like 'B%' ", with each apostrophe doubled.
                        if (RadioBtnContent == "All")
                            tcSubString = string.Empty;
                        else if (RadioBtnContent == "0-9")
                            tcSubString = "And (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90)";
                        else
                            tcSubString = "And Ldfibs.Fibsacct like '" + RadioBtnContent.Replace("'", "''") + "%' ";
                        SearchClick(tcSubString);
                    }
                }
                else
                    SearchClick(tcSubString);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void btnSrchCnfm_Click(System.Object sender, System.Windows.RoutedEventArgs e)
        {
            // Copies the Str1 value of the focused search row into the AcCode cell of the focused
            // entry row.
            grAutoCashBank.SetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["AcCode"], gcUds.GridControl.GetCellValue(gcUds.GridControl.View.FocusedRowHandle, gcUds.Columns["Str1"]));
        }

        /// <summary>
        /// Called with the row number double-clicked in the narration picker. It copies that row's
        /// four narration columns into the focused entry row, then puts the cursor back in the
        /// Narration editor.
        /// </summary>
        private void _NarrationMaster_GridDoubleClickHandler(Int32 SelectedRecordNo)
        {
            try
            {
                // ToString throws on a null first narration cell. The exception is logged and no
                // narration is copied.
                string Narration1 = (_NarrationMaster.GridControl).GetCellValue(SelectedRecordNo, "NARRATION1").ToString();
                // Convert.ToString turns a null cell into an empty string, so only the first
                // narration must be present.
                string Narration2 = Convert.ToString((_NarrationMaster.GridControl).GetCellValue(SelectedRecordNo, "NARRATION2"));
                string Narration3 = Convert.ToString((_NarrationMaster.GridControl).GetCellValue(SelectedRecordNo, "NARRATION3"));
                string Narration4 = Convert.ToString((_NarrationMaster.GridControl).GetCellValue(SelectedRecordNo, "NARRATION4"));
                grAutoCashBank.SetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["Narration"], Narration1);
                grAutoCashBank.SetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["Narrat2"], Narration2);
                grAutoCashBank.SetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["Narrat3"], Narration3);
                grAutoCashBank.SetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["Narrat4"], Narration4);
                // Edits are committed before the current column changes, so the copied values stay
                // in the row.
                grAutoCashBank.View.CommitEditing();
                grAutoCashBank.CurrentColumn = colNarration;
                grAutoCashBank.View.ShowEditor();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void txtvoucher_Validateion(System.Object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            // Passing false means this path acts only when the editor's update source is
            // LostFocus.
            txtvoucher_LostFocus(sender, e,false);
        }

        private void txtvoucher_LostFocus(System.Object sender, DevExpress.Xpf.Editors.ValidationEventArgs e, Boolean LostFocs = false)
        {
            try
            {
                // && binds tighter than ||, so LostFocs set to true forces the check even while
                // FormDispose is set. Otherwise the check needs a LostFocus update on a form that
                // is not being disposed.
                if (LostFocs || e.UpdateSource == UpdateEditorSource.LostFocus && !FormDispose)
                {
                    if (string.IsNullOrWhiteSpace(txtvoucher.Text) || Convert.ToDouble(txtvoucher.Text) <= 0)
                        MessageHelper.Show("Voucher Number should be Greater than Zero", "Message", txtvoucher);
                    else if (lcMode == "ADD")
                        BuildVoucherNo();
                    else if (lcMode == "EDIT" | lcMode == "DEL")
                    {
                        BuildVoucherNo();
                        JVEdit(lcMode);
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void leSeries_SelectedIndexChanged(object sender, System.Windows.RoutedEventArgs e)
        {
            SeriesTagSetting();
        }

        private void dtpVchrDt_LostFocus(System.Object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            try
            {
                if (dtpVchrDt != null && e.UpdateSource == UpdateEditorSource.LostFocus)
                {
                    // The DateTime's string form must begin with a dd/MM/yyyy date in its first 10
                    // characters. Any other layout makes ParseExact throw, and the exception is
                    // logged.
                    DateTime tempvchrDt = DateTime.ParseExact(Convert.ToString(dtpVchrDt.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    // Both financial-year bounds are inclusive. A date outside them shows a
                    // message, and JVDateCheck is skipped.
                    if (tempvchrDt < Convert.ToDateTime(CurrentCompany.FinStartdate) || tempvchrDt > Convert.ToDateTime(CurrentCompany.FinEnddate))
                    {
                        MessageHelper.Show("Voucher Date should fall between the Dates Specified in Setup Parameter", "Transaction Date Problem", dtpVchrDt);
                        return;
                    }
                    if (!string.IsNullOrWhiteSpace(dtpVchrDt.DisplayText) && CommonMethod.IsDate(dtpVchrDt.DisplayText))
                        JVDateCheck();
                    else
                        MessageHelper.Show("Please Enter the valid Date", "Message", dtpVchrDt);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void txtAmount_LostFocus(object sender, System.Windows.RoutedEventArgs e)
        {
            try
            {
                // Only a positive amount is applied. Empty or zero leaves everything as it was,
                // and text that is not a number throws and is logged. For example, 1234.5 is shown
                // as "1,234.50" under a culture that groups with commas.
                if (!string.IsNullOrWhiteSpace(txtAmount.Text) && Convert.ToDouble(txtAmount.Text) > 0)
                {
                    txtPrchs.Content = (Convert.ToDouble(txtAmount.Text)).ToString("n2");
                    // Account codes can be edited after a valid amount, but not for a reconcile
                    // entry.
                    if (!ReconcileEntry)
                        colAcCode.AllowEditing = DefaultBoolean.True;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void gcUds_SearchDone(bool completedWork)
        {
            try
            {
                // Acts only when the dialog reports finished work and a Search item is selected.
                // The dialog is hidden before any checks run.
                if (completedWork)
                {
                    var Data = gcUds.GridControl.SelectedItem as Search;
                    if (Data != null)
                    {
                        completedWork = false;
                        gcUds.Hide();
                        // In edit mode, a contra voucher (lcCode "BANKACCTS" or "CASH") may only
                        // take an account whose trimmed group code matches lcCode. Otherwise the
                        // row's AcCode is set back to OldAcCode and no cell is written.
                        if ((lcCode == "BANKACCTS" && lcMode == "EDIT" && Data.Groupcode.Trim() != "BANKACCTS") || (lcCode == "CASH" && lcMode == "EDIT" && Data.Groupcode.Trim() != "CASH"))
                        {
                            loBrowse22[grAutoCashBank.View.FocusedRowHandle].AcCode = loBrowse22[grAutoCashBank.View.FocusedRowHandle].OldAcCode;
                            MessageHelper.Show("You cannot edit Contra Account to Normal Account");
                            return;
                        }
                        grAutoCashBank.SetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["AcCode"], Data.AccountCode);
                        // lSearch tells gcUds_Closed that an account was picked and focus should
                        // return to the grid.
                        lSearch = true;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void gcUds_Closed(System.Object sender, System.EventArgs e)
        {
            // Focus goes back to AcCode only after a successful pick. The flag is then cleared, so
            // closing without a pick leaves focus where it is.
            if (lSearch)
            {
                grAutoCashBank.Focus();
                grAutoCashBank.CurrentColumn = colAcCode;
                lSearch = false;
            }
        }

        private void leCashbank_SelectedIndexChanged(System.Object sender, System.Windows.RoutedEventArgs e)
        {
            try
            {
                if (leCashbank.ItemsSource != null)
                {
                    // ItemsSource must be a List<getClientlisttable>. If nothing is selected,
                    // SelectedIndex is -1 and the lookup throws, and the exception is logged.
                    List<getClientlisttable> _Temprow = (List<getClientlisttable>)leCashbank.ItemsSource;
                    // Each selection creates a new client, attaches the handler and asks for that
                    // owner code's balance asynchronously. The header shows the owner code and
                    // account straight away.
                    loWebSrv = ServiceFactory.CreateDayToDayClient();
                    lyoutTop.Header = "Selection Criteria - " + _Temprow[leCashbank.SelectedIndex].OOWNCODE + " - " + _Temprow[leCashbank.SelectedIndex].FIBSACCT;
                    loWebSrv.showcashCompleted += loWebSrv_showcashCompleted;
                    loWebSrv.showcashAsync(_Temprow[leCashbank.SelectedIndex].OOWNCODE, null);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void loWebSrv_showcashCompleted(object sender, showcashCompletedEventArgs e)
        {
            // The result goes to NetValueSetting only when DeCompressor.ErrorHandle returns true
            // for the call's error.
            if (DeCompressor.ErrorHandle(e.Error, "Bank Balance", cboProduct, ""))
            {
                NetValueSetting(e.Result.ToString());
            }
        }

        private void ButtonInfo_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            // The picker opens only when one of the amount columns is editable, which the DrCr
            // handling in the key handler controls. Each call builds a new NarrationMaster bound
            // to _Narration.
            if ((colCrAmount.AllowEditing == DefaultBoolean.True) || (colDrAmount.AllowEditing == DefaultBoolean.True))
            {
                _NarrationMaster = new NarrationMaster();
                _NarrationMaster.GridDoubleClickHandler += _NarrationMaster_GridDoubleClickHandler;
                _NarrationMaster.GridControl.ItemsSource = _Narration;
                _NarrationMaster.Open();
            }
        }

        private void grvwAutoCashBank_ShowGridMenu(object sender, GridMenuEventArgs e)
        {
            // For column header menus, the Column Chooser item is removed. Other menu types are
            // left unchanged.
            if (e.MenuType != GridMenuType.Column)
                return;
            BarManagerActionCollection items = e.Customizations;
            RemoveBarItemAndLinkAction act = new RemoveBarItemAndLinkAction();
            act.ItemName = DefaultColumnMenuItemNames.ColumnChooser;
            items.Add(act);
        }

        /// <summary>
        /// With Tab, this returns true only on the last visible row and last visible column. With
        /// Return on the last row, the selected row must be a CashBankFillGrid whose InCode is
        /// longer than 2 characters. Rows not starting with "In", or any row when third-party
        /// cheques are accepted, qualify from any column. An "In" row without third-party
        /// acceptance qualifies only from the last four visible columns. With 10 visible columns,
        /// that means visible indexes 6 to 9.
        /// </summary>
        private Boolean ShouldCreateNewRow(GridControl grid, TableView view, KeyEventArgs e)
        {
            if (e.Key == Key.Tab)
                return view.FocusedRowHandle == grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible && grid.CurrentColumn.VisibleIndex == view.VisibleColumns.Count - 1;
            else if (e.Key == Key.Return && grid != null && view.FocusedRowHandle == grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible && grAutoCashBank.SelectedItem != null)
            {
                var data = grAutoCashBank.SelectedItem as CashBankFillGrid;
                if (data != null)
                {
                    if (data.InCode.Length > 2)
                        return (data.InCode.Substring(0, 2) != "In" || ThirdpartychqAccept) || (!ThirdpartychqAccept && data.InCode.Substring(0, 2) == "In" && !(grid.CurrentColumn.VisibleIndex < view.VisibleColumns.Count - 4));
                }
            }
            return false;
        }

        /// <summary>
        /// The focused row's cells are read first, and nothing happens in DEL mode. The checks run
        /// in order, and the first failure shows a message and focuses its cell: empty account,
        /// zero debit, zero credit, contra voucher, and missing client bank details on an incoming
        /// row. Only when all pass is a new row appended.
        /// </summary>
        private void CreateRow()
        {
            string lsAccount = (string)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "AcCode");
            string name = (string)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "AcName");
            string drcr = (string)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "DrCr");
            double dramount = (double)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "DrAmount");
            double cramount = (double)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "CrAmount");
            string Narration = (string)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "Narration");
            string valmember = (string)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "ValMember");
            string account = (string)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "Account");
            string lscheque = (string)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "Cheque");
            if (lcMode == "DEL")
                return;
            if (string.IsNullOrWhiteSpace(lsAccount))
                MessageHelper.Show("Account Code Cannot be Empty", "Message", true, grAutoCashBank, grAutoCashBank.Columns["AcCode"]);
            else if (drcr == "Dr" && dramount == 0)
                MessageHelper.Show("Receipt Debit amount should be greater than Zero", "Message", true, grAutoCashBank, grAutoCashBank.Columns["DrAmount"]);
            else if (drcr == "Cr" && cramount == 0)
                MessageHelper.Show("Receipt Credit amount should be greater than Zero", "Message", true, grAutoCashBank, grAutoCashBank.Columns["CrAmount"]);
            else if (lcCode == "BANKACCTS" || lcCode == "CASH")
                MessageHelper.Show("Contra Entry cannot contain multiple Voucher Details", "Message", true, grAutoCashBank, grAutoCashBank.Columns["AcCode"]);
            else if (!ThirdpartychqAccept && loBrowse22[grvwAutoCashBank.FocusedRowHandle].InCode.Substring(0, 2) == "In" &&
                     loBrowse22[grvwAutoCashBank.FocusedRowHandle].ClientBankDet && (string.IsNullOrWhiteSpace(valmember) || string.IsNullOrWhiteSpace(account) || string.IsNullOrWhiteSpace(lscheque)))
                MessageHelper.Show("Client Bank/Cheque No details does not leave empty", "Message", true, grAutoCashBank, grAutoCashBank.Columns["ValMember"]);
            else
            {
                var data = grAutoCashBank.SelectedItem as CashBankFillGrid;
                // Return on a filled ValMember cell stops here, so the user moves on to the
                // account and cheque cells instead of getting a new row.
                if (grAutoCashBank.CurrentColumn.FieldName == "ValMember" && !string.IsNullOrWhiteSpace(data.ValMember))
                    return;
                // An incoming row that has a bank but no account or cheque number returns without
                // a message, so the user can finish those cells.
                if (!ThirdpartychqAccept && data != null && data.InCode.Substring(0, 2) == "In" && !string.IsNullOrWhiteSpace(valmember) && (string.IsNullOrWhiteSpace(account) || string.IsNullOrWhiteSpace(lscheque)))
                    return;
                grAutoCashBank.View.CommitEditing();
                // The new row defaults to credit with zero amounts and single-space text. It
                // carries over the focused row's four narrations, so consecutive detail lines
                // start with the same narration.
                loBrowse22.Add(new CashBankFillGrid
                {
                    AcCode = " ",
                    AcName = " ",
                    DrCr = "Cr",
                    DrAmount = 0,
                    CrAmount = 0,
                    BankName = " ",
                    Account = " ",
                    Cheque = " ",
                    Narration = (string)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "Narration"),
                    Narrat2 = (string)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "Narrat2"),
                    Narrat3 = (string)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "Narrat3"),
                    Narrat4 = (string)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "Narrat4"),
                    Temp = " ",
                    Bankcode = " "
                });
                grAutoCashBank.ItemsSource = loBrowse22;
                grAutoCashBank.View.CommitEditing();
                // After the list is rebound, the cursor lands on the new last row's AcCode cell.
                grvwAutoCashBank.MoveLastRow();
                grAutoCashBank.CurrentColumn = grAutoCashBank.Columns["AcCode"];
            }
        }

        private Boolean ShouldChangeNextRowStarts(GridControl grid, TableView view, KeyEventArgs e)
        {
            // Returns true only for Tab on the last visible column of a row that is not the last
            // row. The last row is left to ShouldCreateNewRow.
            return view.FocusedRowHandle != grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible && grid.CurrentColumn.VisibleIndex == view.VisibleColumns.Count - 1 && e.Key == Key.Tab;
        }

        private void PART_Editor_KeyUp(object sender, System.Windows.Input.KeyEventArgs e)
        {
            // Keeps the narration editor's text for the 45-character auto-advance in the grid key
            // handler.
            CurrentNarration = ((ButtonEdit)sender).Text;
        }

        /// <summary>
        /// The handler works in this order: Escape moves focus to the series box, and F2 on
        /// Narration opens the narration picker. A narration of 45 characters moves to the next
        /// narration column. After that come row creation or a move to the next row, and last the
        /// DrCr column switch.
        /// </summary>
        private void grvwAutoCashBank_PreviewKeyPressed(System.Object sender, AppControls.PreviewKeyPressedArgs e)
        {
            if (e.KeyEventArgs.Key == Key.Escape)
                leSeries.Focus();
            EvraNex loTableView = sender as EvraNex;
            DevExpress.Xpf.Grid.GridControl grcon = loTableView.Grid;
            if ((e.KeyEventArgs.Key == Key.F2) && (grcon.CurrentColumn.FieldName == "Narration"))
                ButtonInfo_Click(null, null);
            // The check is for exactly 45 characters. Resetting CurrentNarration right away means
            // one advance per filled column: Narration to Narrat2, then Narrat3, then Narrat4. At
            // Narrat4 the column stays and only the editor is reopened.
            if ((grcon.CurrentColumn.FieldName.Contains("Narration") || grcon.CurrentColumn.FieldName.Contains("Narrat"))
                && CurrentNarration.Length == 45)
            {
                CurrentNarration = string.Empty;
                if (grcon.CurrentColumn.FieldName == "Narration")
                    grcon.CurrentColumn = colNarrat2;
                else if (grcon.CurrentColumn.FieldName == "Narrat2")
                    grcon.CurrentColumn = colNarrat3;
                else if (grcon.CurrentColumn.FieldName == "Narrat3")
                    grcon.CurrentColumn = colNarrat4;
                grcon.View.ShowEditor();
            }
            // Rows are added only while not zoomed and with no validation error. The check on the
            // totals holds only while the two labels show different text.
            if (!ZoomFlag && ShouldCreateNewRow(grcon, loTableView, e.KeyEventArgs) && !(loTableView.ValidationError != null)
                && Convert.ToString(txtPrchs.Content) != Convert.ToString(txtSale.Content))
            {
                CreateRow();
            }
            else if (ShouldChangeNextRowStarts(grcon, loTableView, e.KeyEventArgs) && !(loTableView.ValidationError != null))
            {
                // Edits are committed before the focused row changes, so the row being left keeps
                // its values.
                grAutoCashBank.View.CommitEditing();
                if (e.KeyEventArgs.Key == Key.Return)
                {
                    grvwAutoCashBank.MoveNextRow();
                    grAutoCashBank.CurrentColumn = grAutoCashBank.Columns["AcCode"];
                }
                else if (e.KeyEventArgs.Key == Key.Tab)
                {
                    grvwAutoCashBank.MoveNextRow();
                    grAutoCashBank.CurrentColumn = grAutoCashBank.Columns["AcCode"];
                }
            }
            // "Dr" makes only DrAmount editable and "Cr" makes only CrAmount editable. Any other
            // value leaves both flags unchanged. These flags also decide whether ButtonInfo_Click
            // opens the narration picker.
            if (grcon.CurrentColumn.FieldName == "DrCr")
            {
                if (Convert.ToString(grAutoCashBank.GetCellValue(loTableView.FocusedRowHandle, "DrCr")) == "Dr")
                {
                    colDrAmount.AllowEditing = DefaultBoolean.True;
                    colCrAmount.AllowEditing = DefaultBoolean.False;
                }
                else if (Convert.ToString(grAutoCashBank.GetCellValue(loTableView.FocusedRowHandle, "DrCr")) == "Cr")
                {
                    colDrAmount.AllowEditing = DefaultBoolean.False;
                    colCrAmount.AllowEditing = DefaultBoolean.True;
                }
            }
        }
    }
}
