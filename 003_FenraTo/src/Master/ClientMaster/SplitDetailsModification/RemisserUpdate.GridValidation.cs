/*
 * Fills, resets and bulk-copies cell values in two DevExpress WPF grids: grdRemiexch with its view
 * grvwRemiExch, and grdSubBrok with its view grvwSubbrok. Every write follows one pattern: set the
 * view's FocusedRowHandle to a row, write with SetFocusedRowCellValue, then CommitEditing. Because
 * of this, the focused row is shared state that each method moves and that later code may find
 * changed. SetGridDataZero and UpdateFirstGridData take a short code string and walk all visible
 * rows. The two validation handlers ask the user whether to copy an edited value from the focused
 * row down to the last visible row. The cell-changed handler passes non-blank volume brokerage
 * codes to CheckVolBrokCode.
 */
using AppControls;
using System;
using System.Windows;
using System.Windows.Controls;
using Model;

namespace FenraTo.Master.ClientMaster.SplitDetailsModification
{
    /// <summary>
    /// Interaction logic for RemisserUpdate.xaml
    /// </summary>
    public partial class RemisserUpdate : BaseControl
    {

        #region UpdateGridData

        /// <summary>
        /// Resets one sub-broker slot, chosen by tcSubBroker "1" to "4", on every visible row of
        /// grdSubBrok: the four rate fields become 0, the four type fields become "%", and cvolbrok
        /// becomes a single space. The Csubrok field of the slot is not touched. Any other code
        /// writes nothing, but the loop still moves focus and commits on each row.
        /// </summary>
        private void SetGridDataZero(string tcSubBroker)
        {
            // The loop index is used directly as the row handle, so handles 0 to VisibleRowCount -
            // 1 are visited. With no visible rows the body never runs.
            for (int i = 0; i <= grdSubBrok.VisibleRowCount - 1; i++)
            {
                // SetFocusedRowCellValue writes only to the focused row, so focus has to move
                // before the writes. After the loop, focus stays on the last visible row.
                grvwSubbrok.FocusedRowHandle = i;
                if (tcSubBroker == "1")
                {
                    grdSubBrok.SetFocusedRowCellValue("Jobbingrate1", 0);
                    grdSubBrok.SetFocusedRowCellValue("Jobbingtype1", "%");
                    grdSubBrok.SetFocusedRowCellValue("Deliveryrate1", 0);
                    grdSubBrok.SetFocusedRowCellValue("Deltype1", "%");
                    grdSubBrok.SetFocusedRowCellValue("Futuresrate1", 0);
                    grdSubBrok.SetFocusedRowCellValue("Futtype1", "%");
                    grdSubBrok.SetFocusedRowCellValue("Optionrate1", 0);
                    grdSubBrok.SetFocusedRowCellValue("Opttype1", "%");
                    grdSubBrok.SetFocusedRowCellValue("cvolbrok1", " ");
                }
                else if (tcSubBroker == "2")
                {
                    grdSubBrok.SetFocusedRowCellValue("Jobbingrate2", 0);
                    grdSubBrok.SetFocusedRowCellValue("Jobbingtype2", "%");
                    grdSubBrok.SetFocusedRowCellValue("Deliveryrate2", 0);
                    grdSubBrok.SetFocusedRowCellValue("Deltype2", "%");
                    grdSubBrok.SetFocusedRowCellValue("Futuresrate2", 0);
                    grdSubBrok.SetFocusedRowCellValue("Futtype2", "%");
                    grdSubBrok.SetFocusedRowCellValue("Optionrate2", 0);
                    grdSubBrok.SetFocusedRowCellValue("Opttype2", "%");
                    grdSubBrok.SetFocusedRowCellValue("cvolbrok2", " ");
                }
                else if (tcSubBroker == "3")
                {
                    grdSubBrok.SetFocusedRowCellValue("Jobbingrate3", 0);
                    grdSubBrok.SetFocusedRowCellValue("Jobbingtype3", "%");
                    grdSubBrok.SetFocusedRowCellValue("Deliveryrate3", 0);
                    grdSubBrok.SetFocusedRowCellValue("Deltype3", "%");
                    grdSubBrok.SetFocusedRowCellValue("Futuresrate3", 0);
                    grdSubBrok.SetFocusedRowCellValue("Futtype3", "%");
                    grdSubBrok.SetFocusedRowCellValue("Optionrate3", 0);
                    grdSubBrok.SetFocusedRowCellValue("Opttype3", "%");
                    grdSubBrok.SetFocusedRowCellValue("cvolbrok3", " ");
                }
                else if (tcSubBroker == "4")
                {
                    grdSubBrok.SetFocusedRowCellValue("Jobbingrate4", 0);
                    grdSubBrok.SetFocusedRowCellValue("Jobbingtype4", "%");
                    grdSubBrok.SetFocusedRowCellValue("Deliveryrate4", 0);
                    grdSubBrok.SetFocusedRowCellValue("Deltype4", "%");
                    grdSubBrok.SetFocusedRowCellValue("Futuresrate4", 0);
                    grdSubBrok.SetFocusedRowCellValue("Futtype4", "%");
                    grdSubBrok.SetFocusedRowCellValue("Optionrate4", 0);
                    grdSubBrok.SetFocusedRowCellValue("Opttype4", "%");
                    grdSubBrok.SetFocusedRowCellValue("cvolbrok4", " ");
                }

                // Commits this row's edits before focus moves to the next row, so each row's
                // values are kept as the loop advances.
                grdSubBrok.View.CommitEditing();
            }
        }
        #endregion
       
        #region EnhancedBizControl
        /// <summary>
        /// Copies the text of one of three text boxes into the matching grdRemiexch column: "1"
        /// uses the cash segment box, "2" the futures box and "3" the options box. Only cells that
        /// are null, empty or whitespace are filled, so existing values are kept. For example, with
        /// lcColumn "2" and Futuresbusiness values "", "A", null, the rows become the futures text,
        /// "A", the futures text.
        /// </summary>
        private void UpdateFirstGridData(String lcColumn)
        {
            // Each pair of nested ifs returns only when the code matches and its text box is
            // blank, so there is nothing to copy. A code other than "1" to "3" passes all three
            // checks. The loop then runs, moving focus and committing on each row without writing
            // anything.
            if (lcColumn == "1")
                if (String.IsNullOrWhiteSpace(ctxtcashsegment.Text))
                    return;
            if (lcColumn == "2")
                if (String.IsNullOrWhiteSpace(ctxtfuturetrades.Text))
                    return; 
            if (lcColumn == "3")
                if (String.IsNullOrWhiteSpace(ctxtoptiontrades.Text))
                    return;
            for (int i = 0; i <= grdRemiexch.VisibleRowCount - 1; i++)
            {
                string lcValue = "";
                // The current value is read by row handle through GetCellValue, but the write goes
                // to the focused row, so focus is set to the same handle first.
                grvwRemiExch.FocusedRowHandle = i;
                if (lcColumn == "1")
                {
                    // Convert.ToString turns a null cell into an empty string, so null cells count
                    // as blank and get filled.
                    lcValue = Convert.ToString(grdRemiexch.GetCellValue(i, "Ccashsegmentbusiness"));
                    if (string.IsNullOrWhiteSpace(lcValue))
                        grdRemiexch.SetFocusedRowCellValue("Ccashsegmentbusiness", ctxtcashsegment.Text);
                }
                else if (lcColumn == "2")
                {
                    lcValue = Convert.ToString(grdRemiexch.GetCellValue(i, "Futuresbusiness"));
                    if (string.IsNullOrWhiteSpace(lcValue))
                        grdRemiexch.SetFocusedRowCellValue("Futuresbusiness", ctxtfuturetrades.Text);
                }
                else if (lcColumn == "3")
                {
                    lcValue = Convert.ToString(grdRemiexch.GetCellValue(i, "Optionbusiness"));
                    if (string.IsNullOrWhiteSpace(lcValue))
                        grdRemiexch.SetFocusedRowCellValue("Optionbusiness", ctxtoptiontrades.Text);
                }
                grdRemiexch.View.CommitEditing();
            }
            // Returns focus to row handle 0 after the walk. SetGridDataZero leaves focus on the
            // last row instead.
            grvwRemiExch.FocusedRowHandle = 0;
        }
        #endregion
        #region FirstGridDataValidate

        private void Grid1_EditValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
        }

        /// <summary>
        /// Runs when a grdRemiexch cell is validated and asks "Mark All". On Yes, the value being
        /// validated is copied into the same field on the focused row and every later visible row,
        /// but only for the six fields listed below. For any other field the loop moves focus and
        /// writes nothing. On No the method changes nothing.
        /// </summary>
        private void FirstGrid_Validate(object sender, DevExpress.Xpf.Grid.GridCellValidationEventArgs e)
        {
            // The starting row is saved before the loop moves focus. It is both the first row
            // written and the row focus returns to at the end.
            int lifocus = grvwRemiExch.FocusedRowHandle;
            #region FirstGrid_Validate
            string lcColumn = grdRemiexch.CurrentColumn.FieldName;
            // e.Value is the value under validation, converted to a string. A null becomes "", and
            // numeric columns receive the string form.
            string lcValue  = Convert.ToString(e.Value);
           
            MsgBoxBtnType m = MsgBoxBtnType.YesNo;

            // The prompt appears on every validation, including edits to fields that have no
            // branch in the loop.
            ErrorWindow.Result result = MessageHelper.Show("Do you want to Mark All ?", "Mark All Rest", m);
            if (result == ErrorWindow.Result.Yes)
            {
                // Rows above the edited one are never changed. For example, with lifocus 2 and
                // VisibleRowCount 5, rows 2, 3 and 4 get the value and rows 0 and 1 keep theirs.
                for (int i = lifocus; i <= grdRemiexch.VisibleRowCount - 1; i++)
                {
                    grvwRemiExch.FocusedRowHandle = i;
                    if (lcColumn == "Ccashsegmentbusiness")
                    {

                        grdRemiexch.SetFocusedRowCellValue("Ccashsegmentbusiness", lcValue);
                        grdRemiexch.View.CommitEditing();
                    }
                    else if (lcColumn == "Futuresbusiness")
                    {

                        grdRemiexch.SetFocusedRowCellValue("Futuresbusiness", lcValue);
                        grdRemiexch.View.CommitEditing();
                    }
                    else if (lcColumn == "Optionbusiness")
                    {

                        grdRemiexch.SetFocusedRowCellValue("Optionbusiness", lcValue);
                        grdRemiexch.View.CommitEditing();
                    }
                    else if (lcColumn == "csdoNiftybaseorfloor")
                    {

                        grdRemiexch.SetFocusedRowCellValue("csdoNiftybaseorfloor", lcValue);
                        grdRemiexch.View.CommitEditing();
                    }
                    else if (lcColumn == "csdoBankbaseorfloor")
                    {

                        grdRemiexch.SetFocusedRowCellValue("csdoBankbaseorfloor", lcValue);
                        grdRemiexch.View.CommitEditing();
                    }
                    else if (lcColumn == "csdoStockBaseorfloor")
                    {

                        grdRemiexch.SetFocusedRowCellValue("csdoStockBaseorfloor", lcValue);
                        grdRemiexch.View.CommitEditing();
                    }
                }
                // After the per-row commits, a final commit and RefreshData make the grid show all
                // the written values together.
                grdRemiexch.View.CommitEditing();
                grdRemiexch.RefreshData();
                
                // Focus moves to the last row, then the first row, then back to the saved row. The
                // user ends on the row they edited.
                grvwRemiExch.MoveLastRow();
                grvwRemiExch.MoveFirstRow();
                grvwRemiExch.FocusedRowHandle = lifocus;
             }
            #endregion
        }
        #endregion FirstGridDataValidate
        #region SecondGridDataValidate

        /// <summary>
        /// The same "Mark All" copy as FirstGrid_Validate, applied to grdSubBrok. It covers the ten
        /// fields of each sub-broker slot 1 to 4, plus three base-or-floor fields. Fields with no
        /// branch cause no writes, and on No nothing changes.
        /// </summary>
        private void SecGrid_Validate(object sender, DevExpress.Xpf.Grid.GridCellValidationEventArgs e)
        {
            // The starting row is saved before the loop moves focus; it is the first row written
            // and is restored at the end.
            int lifocus = grvwSubbrok.FocusedRowHandle;
            // The field name is read once at the start, while the edited cell is still current,
            // and is reused for every row.
            string lcColumn = grdSubBrok.CurrentColumn.FieldName;
            string lcValue  = Convert.ToString(e.Value);
            MsgBoxBtnType m = MsgBoxBtnType.YesNo;

            ErrorWindow.Result result = MessageHelper.Show("Do you want to Mark All ?", "Mark All Rest", m);
            if (result == ErrorWindow.Result.Yes)
            {
                // Only the saved row and later visible rows are written. For example, with lifocus
                // 1 and VisibleRowCount 3, rows 1 and 2 change and row 0 does not.
                for (int i = lifocus; i <= grdSubBrok.VisibleRowCount - 1; i++)
                {
                    grvwSubbrok.FocusedRowHandle = i;

                    // Each slot has its own if/else chain, and all field names differ. As a
                    // result, at most one branch across the four chains matches, and each row gets
                    // at most one write.
                    if (lcColumn == "Csubrok1")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Csubrok1", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "Jobbingrate1")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Jobbingrate1", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "Jobbingtype1")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Jobbingtype1", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "Deliveryrate1")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Deliveryrate1", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "Deltype1")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Deltype1", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "Futuresrate1")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Futuresrate1", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "Futtype1")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Futtype1", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "Optionrate1")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Optionrate1", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "Opttype1")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Opttype1", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "cvolbrok1")
                    {
                        grdSubBrok.SetFocusedRowCellValue("cvolbrok1", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }

                    // Slot 2 chain; it starts with a plain if, so it is tested even after a slot 1
                    // branch has run, but it cannot match the same field name.
                    if (lcColumn == "Csubrok2")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Csubrok2", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "Jobbingrate2")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Jobbingrate2", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "Jobbingtype2")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Jobbingtype2", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "Deliveryrate2")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Deliveryrate2", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "Deltype2")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Deltype2", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "Futuresrate2")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Futuresrate2", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "Futtype2")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Futtype2", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "Optionrate2")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Optionrate2", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "Opttype2")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Opttype2", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "cvolbrok2")
                    {
                        grdSubBrok.SetFocusedRowCellValue("cvolbrok2", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }

                    // Slot 3 chain; like the other slot chains, it is tested on every row whatever
                    // the earlier chains matched.
                    if (lcColumn == "Csubrok3")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Csubrok3", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "Jobbingrate3")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Jobbingrate3", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "Jobbingtype3")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Jobbingtype3", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "Deliveryrate3")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Deliveryrate3", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "Deltype3")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Deltype3", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "Futuresrate3")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Futuresrate3", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "Futtype3")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Futtype3", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "Optionrate3")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Optionrate3", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "Opttype3")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Opttype3", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "cvolbrok3")
                    {
                        grdSubBrok.SetFocusedRowCellValue("cvolbrok3", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }

                    // Slot 4 chain. The three base-or-floor fields are appended to it and are
                    // tested only after all slot 4 names fail to match.
                    if (lcColumn == "Csubrok4")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Csubrok4", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "Jobbingrate4")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Jobbingrate4", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "Jobbingtype4")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Jobbingtype4", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "Deliveryrate4")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Deliveryrate4", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "Deltype4")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Deltype4", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "Futuresrate4")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Futuresrate4", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "Futtype4")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Futtype4", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "Optionrate4")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Optionrate4", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "Opttype4")
                    {
                        grdSubBrok.SetFocusedRowCellValue("Opttype4", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "cvolbrok4")
                    {
                        grdSubBrok.SetFocusedRowCellValue("cvolbrok4", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "csdoNiftybaseorfloor")
                    {

                        // The base-or-floor fields are copied in the same way as the slot fields.
                        grdSubBrok.SetFocusedRowCellValue("csdoNiftybaseorfloor", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "csdoBankbaseorfloor")
                    {

                        grdSubBrok.SetFocusedRowCellValue("csdoBankbaseorfloor", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                    else if (lcColumn == "csdoStockBaseorfloor")
                    {

                        grdSubBrok.SetFocusedRowCellValue("csdoStockBaseorfloor", lcValue);
                        grdSubBrok.View.CommitEditing();
                    }
                }
                // A final commit and refresh make all rows show the copied value before focus is
                // restored.
                grdSubBrok.View.CommitEditing();
                grdSubBrok.RefreshData();
                
                // Focus moves to the last row, then the first row, then back to the saved row, so
                // the user is returned to the edited row.
                grvwSubbrok.MoveLastRow();
                grvwSubbrok.MoveFirstRow();
                grvwSubbrok.FocusedRowHandle = lifocus;
            }
        } 
       #endregion
       #region ValidateVolBrok

        /// <summary>
        /// Runs after a grdSubBrok cell value changes. It commits the pending edit, and for the
        /// four volume brokerage columns it checks the new code through CheckVolBrokCode.
        /// </summary>
        private void grvwSubbrok_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            // The edit is committed before anything else runs, so the row data holds the new value
            // before the check.
            grvwSubbrok.CommitEditing();
            int liCurrFocus = grvwSubbrok.FocusedRowHandle;
            Model.RemissierDetailSC SubBrok = grdSubBrok.CurrentItem as Model.RemissierDetailSC;
            // The test compares column objects, not field names, so only these four column
            // instances lead to a check.
            if (e.Column == colvolbrok1 || e.Column == colvolbrok2 || e.Column == colvolbrok3 || e.Column == colvolbrok4)
            {
                // A null value from a cleared cell, or a single space, as
                // written by SetGridDataZero, is treated as blank and is not checked.
                if (!String.IsNullOrWhiteSpace(Convert.ToString(e.Value)))
                {
                    // The column's Name is passed, not its FieldName, so CheckVolBrokCode receives
                    // the column's own name along with the entered code.
                    CheckVolBrokCode((e.Value).ToString(), e.Column.Name.ToString());
                }
            }
        }

        #endregion ValidateVolBrok
    }
}
