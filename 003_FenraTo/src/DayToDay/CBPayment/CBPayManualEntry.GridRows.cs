/*
 * Drives the editable cash/bank entry grid, whose rows are the loBrowse22 list, through DevExpress
 * grid events and a row context menu. The key handler moves the cursor across the narration
 * columns, creates rows or jumps to the next row's AcCode, and switches which of the Dr and Cr
 * amount columns can be edited. ShowingEditor decides, check by check, whether a cell may open an
 * editor, and fills bank fields from BankNameSC for the AcNo column. The flags ZoomFlag, lcMode,
 * lShowDtls and ReconcileEntry, set elsewhere in the class, are shared by these handlers. Every
 * handler except the two menu clicks logs and swallows its exceptions.
 */
using System;
using System.Linq;
using System.Reflection;
using System.Windows.Controls;
using AppControls;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Grid;
using DevExpress.Data;
using System.Windows.Input;
using Model;
using DevExpress.Utils;
using System.Windows;
using DevExpress.Xpf.Core.DataSources;
using System.Windows.Threading;
using System.Data;
using DevExpress.Office.Utils;
using DevExpress.Xpf.Editors;
using System.Linq.Expressions;
using DevExpress.Xpf.Bars;
using FenraTo.DayToDay.CBPayment;


namespace FenraTo.DayToDay.CBPayment
{
    /// <summary>
    /// Interaction logic for CBPayManualEntry.xaml
    /// </summary>
    public partial class CBPayManualEntry : BaseControl, IBaseControl
    {
        #region GridControl

        /// <summary>
        /// Runs on each previewed key in the grid view; its steps are independent if-blocks, so one
        /// key press can trigger several of them in order.
        /// </summary>
        private void grvwAutoCashBank_PreviewKeyPressed(object sender, AppControls.PreviewKeyPressedArgs e)
        {
            try
            {
                TableView tv = sender as TableView;
                GridControl grid = tv.Grid;
                // F2 on the first narration column calls the same handler as the info button, with
                // null arguments.
                if (e.KeyEventArgs.Key == Key.F2 && grid.CurrentColumn.FieldName == "Narration")
                    ButtonInfo_Click(null, null);
                // When CurrentNarration reaches exactly 45 characters on a narration column, it is
                // cleared and the cursor moves to the next narration column (Narration to Narrat2
                // to Narrat3 to Narrat4), then the editor is opened there; on Narrat4 nothing
                // moves, but the editor is still shown.
                if ((grid.CurrentColumn.FieldName.Contains("Narration") || grid.CurrentColumn.FieldName.Contains("Narrat")) && CurrentNarration.Length == 45)
                {
                    CurrentNarration = string.Empty;
                    if (grid.CurrentColumn.FieldName == "Narration")
                        grid.CurrentColumn = colNarrat2;
                    else if (grid.CurrentColumn.FieldName == "Narrat2")
                        grid.CurrentColumn = colNarrat3;
                    else if (grid.CurrentColumn.FieldName == "Narrat3")
                        grid.CurrentColumn = colNarrat4;
                    grid.View.ShowEditor();
                }
                // A new row is added only outside zoom mode, when ShouldCreateNewRow agrees, no
                // validation error is pending and the contents of txtPrchs and txtSale differ; the
                // cursor then goes to the first column of the last row.
                if (!ZoomFlag && ShouldCreateNewRow(grid, tv, e.KeyEventArgs) && tv.ValidationError == null && !object.Equals(txtPrchs.Content, txtSale.Content))
                {
                    CreateRow();
                    tv.MoveLastRow();
                    grid.CurrentColumn = grid.Columns[0];
                }
                else
                {
                    // Otherwise, if ShouldChangeNextRowStarts agrees, the pending edit is
                    // committed before moving, so the value typed in the current cell is kept when
                    // focus leaves the row.
                    if (ShouldChangeNextRowStarts(grid, tv, e.KeyEventArgs) && tv.ValidationError == null)
                    {
                        grAutoCashBank.View.CommitEditing();
                        // Return and Tab both move to the next row and put the cursor on AcCode.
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
                }
                // On the DrCr column, the focused row's current Dr or Cr value makes the opposite
                // amount column editable; any other value leaves editability as it was.
                if (grid.CurrentColumn.FieldName == "DrCr")
                {
                    if (grAutoCashBank.GetCellValue(tv.FocusedRowHandle, "DrCr").ToString() == "Dr")
                    {
                        colDrAmount.AllowEditing = DefaultBoolean.False;
                        colCrAmount.AllowEditing = DefaultBoolean.True;
                    }
                    else if (grAutoCashBank.GetCellValue(tv.FocusedRowHandle, "DrCr").ToString() == "Cr")
                    {
                        colDrAmount.AllowEditing = DefaultBoolean.True;
                        colCrAmount.AllowEditing = DefaultBoolean.False;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Focuses the row under the context menu before acting, so the row operation applies to
        /// the clicked row rather than the previously focused one; nothing happens in zoom mode.
        /// </summary>
        private void addRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            var row = grvwAutoCashBank.GridMenu.MenuInfo as GridCellMenuInfo;
            if (row != null && row.Row != null)
                grvwAutoCashBank.FocusedRowHandle = row.Row.RowHandle.Value;
            if (!ZoomFlag)
                CreateRow();
        }
        
        /// <summary>
        /// Same focusing rule as adding, then DeleteRow, which has its own confirmation and mode
        /// checks.
        /// </summary>
        private void deleteRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            var row = grvwAutoCashBank.GridMenu.MenuInfo as GridCellMenuInfo;
            if (row != null && row.Row != null)
                grvwAutoCashBank.FocusedRowHandle = row.Row.RowHandle.Value;
            if (!ZoomFlag)
                DeleteRow();
        }

        /// <summary>
        /// Deletes or marks the focused row after a Yes/No prompt, then recalculates the summary;
        /// in DEL mode it does nothing.
        /// </summary>
        private void DeleteRow() 
        {
                try
                {
                    if (lcMode == "DEL")
                        return;

                                ErrorWindow.Result loResult = MessageHelper.Show("Would you like to Delete this Row ?", "Delete Row", MsgBoxBtnType.btnYesNo);
                                // Only a result equal to 0 continues with deletion.
                                if (loResult == 0)
                                {
                                    // The single remaining row cannot be deleted: with one visible
                                    // row at handle 0, a message is shown on the AcCode column
                                    // instead.
                                    if (grvwAutoCashBank.FocusedRowHandle == 0 & grAutoCashBank.VisibleRowCount == 1)
                                    {
                                        MessageHelper.Show("You can’t Delete the First Entry in the Grid Control", "Message", true, grAutoCashBank, grAutoCashBank.Columns["AcCode"]);
                                        return;
                                    }
                                    // In ADD mode the row is removed from the grid; in other modes
                                    // the selected item stays in loBrowse22 and is marked with
                                    // CBGCOLOR "A", which ShowingEditor later treats as read-only.
                                    if (lcMode == "ADD")
                                        grvwAutoCashBank.DeleteRow(grvwAutoCashBank.FocusedRowHandle);
                                    else
                                    {
                                        ((grAutoCashBank.SelectedItem) as CashBankFillGrid).CBGCOLOR = "A";
                                        // Clearing and resetting ItemsSource rebinds the grid so
                                        // the changed mark on the item is shown.
                                        grAutoCashBank.ItemsSource = null;
                                        grAutoCashBank.ItemsSource = loBrowse22;
                                        grAutoCashBank.RefreshData();
                                    }
                                    CalcSummary();
                                }
                            
                }
                catch (Exception ex)
                {
                    LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                }
        }

        /// <summary>
        /// Returns the trimmed text, or an empty string for null or whitespace, so for example "
        /// 1234 " gives "1234" and null gives "".
        /// </summary>
        private string TrimFunc(string _val)
        {
            if (!string.IsNullOrWhiteSpace(_val))
                return _val.Trim();
            else
                return "";
        }

        /// <summary>
        /// Each check below may set e.Cancel to true and none sets it back, so any one refusal
        /// blocks the editor; only the SaveCheck branch stops the remaining checks.
        /// </summary>
        private void grvwAutoCashBank_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            try
            {
              
                // Negative row handles do not correspond to items in loBrowse22, so they are
                // ignored before any indexing.
                if (e.RowHandle < 0)
                    return;

                // Detail view blocks all editing; reconcile entry allows only narration, bank
                // name, account number, cheque and AcCode columns.
                if (lShowDtls || (ReconcileEntry && !e.Column.Name.Contains("colNarrat")
                    && e.Column.Name != "colBankName" && e.Column.Name != "colAcNo" && e.Column.Name != "colCheque" && e.Column.Name != "colAcCode"))
                    e.Cancel = true;

                // Rows marked "A" by DeleteRow cannot be edited.
                if (loBrowse22[e.RowHandle].CBGCOLOR == "A")
                    e.Cancel = true;

                // An empty payment amount blocks every cell; focus is moved to txtAmount through
                // BeginInvoke so it happens after the grid finishes handling the current event.
                if (string.IsNullOrWhiteSpace(txtAmount.Text))
                {
                    MessageHelper.Show("Payment Amount cannot be left empty");
                    Dispatcher.BeginInvoke(
                      (Action)(() =>
                      {
                          txtAmount.Focus();
                      }));
                    e.Cancel = true;
                }
                // Opening AcCode on the first row runs SaveCheck. If it returns true, the
                // editor is cancelled and the remaining checks for this cell are skipped.
                if (e.RowHandle == 0 && e.Column.Name == "colAcCode")
                {
                    if (SaveCheck())
                    {
                        e.Cancel = true;
                        return;
                    }
                }
                // Once the row has an account name, its DrCr value sets tab stop, focus and
                // editing so that only the matching amount column takes input.
                if (!string.IsNullOrWhiteSpace(loBrowse22[e.RowHandle].AcName))
                {
                    if (!string.IsNullOrWhiteSpace(loBrowse22[e.RowHandle].DrCr) && loBrowse22[e.RowHandle].DrCr == "Dr")
                    {
                        colDrAmount.TabStop = true;
                        colDrAmount.AllowFocus = true;
                        colCrAmount.TabStop = false;
                        colCrAmount.AllowFocus = false;
                        colDrAmount.AllowEditing = DefaultBoolean.True;
                        colCrAmount.AllowEditing = DefaultBoolean.False;
                    }
                    else if (!string.IsNullOrWhiteSpace(loBrowse22[e.RowHandle].DrCr) && loBrowse22[e.RowHandle].DrCr == "Cr")
                    {
                        colDrAmount.TabStop = false;
                        colDrAmount.AllowFocus = false;
                        colCrAmount.TabStop = true;
                        colCrAmount.AllowFocus = true;
                        colDrAmount.AllowEditing = DefaultBoolean.False;
                        colCrAmount.AllowEditing = DefaultBoolean.True;
                    }
                }

              

                // Refuses the amount column that contradicts the row's DrCr, even if the
                // column-level flags above were not updated.
                if (e.Column.Name == "colDrAmount" && loBrowse22[e.RowHandle].DrCr == "Cr")
                {
                    e.Cancel = true;
                }
                if (e.Column.Name == "colCrAmount" && loBrowse22[e.RowHandle].DrCr == "Dr")
                {
                    e.Cancel = true;
                }

                // Looks up the bank entry whose Account equals the trimmed editor text, and copies
                // its account, bank code and bank name into the row when the match has a non-blank
                // account.
                if (e.Column.Name == "colAcNo")
                {
                    BankDetails oGrpMas = BankNameSC.Where(p => p.Account == TrimFunc(((DevExpress.Xpf.Editors.TextEditCore)(e.Editor)).Text)).FirstOrDefault();
                    
                    if (oGrpMas != null && !string.IsNullOrWhiteSpace(oGrpMas.Account))
                    {
                        loBrowse22[e.RowHandle].Account = oGrpMas.Account;
                        loBrowse22[e.RowHandle].Bankcode = oGrpMas.Bankcode;
                        loBrowse22[e.RowHandle].BankName = oGrpMas.BankName;
                    }
                    // The third-party prompt needs a match whose Account is blank while the row
                    // already holds an account.
                    if (ThirdpartychqAccept && oGrpMas != null && string.IsNullOrWhiteSpace(oGrpMas.Account) && !string.IsNullOrWhiteSpace(loBrowse22[e.RowHandle].Account))
                    {
                        var resulto = MessageHelper.Show("Third Party Cheque Do You wish to Accept", "Bank Problem", MsgBoxBtnType.btnYesNo);
                        if (resulto == ErrorWindow.Result.Yes)
                        {
                            // First cannot fail here, because oGrpMas itself has a blank Account
                            // and so satisfies the filter.
                            var sc = BankNameSC.Where(p => string.IsNullOrWhiteSpace(p.Account)).First();
                            loBrowse22[e.RowHandle].Account = sc.Account;
                            loBrowse22[e.RowHandle].Bankcode = sc.Bankcode;
                            loBrowse22[e.RowHandle].BankName = sc.BankName;
                             // Accepting fills the row from the blank-account entry and keeps the
                             // account cell closed.
                             e.Cancel =true;
                        }
                        else
                        {
                            // Declining clears the row's account and reopens the editor on the
                            // AcNo column.
                            loBrowse22[e.RowHandle].Account = "";
                            grAutoCashBank.CurrentColumn = colAcNo;
                            grAutoCashBank.View.ShowEditor();
                        }
                    }
                    else if (!ThirdpartychqAccept && oGrpMas != null && !string.IsNullOrWhiteSpace(oGrpMas.Bankcode))
                    {
                        loBrowse22[e.RowHandle].Bankcode = oGrpMas.Bankcode;
                        loBrowse22[e.RowHandle].BankName = oGrpMas.BankName;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Reacts while a DrCr cell value is changing, before ShowingEditor runs for the amount
        /// cells, so the amount column that matches the new Dr or Cr is focusable at once; it is
        /// skipped in detail view and for a null column or value.
        /// </summary>
        private void grvwAutoCashBank_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            try
            {
                if (lShowDtls)
                    return;
                if (e.Column == null || e.Value == null)
                    return;
                
                // The value is compared as an object, so only a value equal to the string "Dr" or
                // "Cr" matches.
                if (e.Column.Name == "colDrCr" && ((object)e.Value).Equals("Dr"))
                {
                    colDrAmount.TabStop = true;
                    colDrAmount.AllowFocus = true;
                    colCrAmount.AllowFocus = false;
                    colDrAmount.AllowEditing = DefaultBoolean.True;
                    colCrAmount.AllowEditing = DefaultBoolean.False;
                }
                if (e.Column.Name == "colDrCr" && ((object)e.Value).Equals("Cr"))
                {
                    colDrAmount.TabStop = false;
                    colCrAmount.TabStop = true;
                    colCrAmount.AllowFocus = true;
                    colDrAmount.AllowEditing = DefaultBoolean.False;
                    colCrAmount.AllowEditing = DefaultBoolean.True;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

    }
}
