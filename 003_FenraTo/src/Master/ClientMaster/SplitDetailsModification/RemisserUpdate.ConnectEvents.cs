/*
 * Connects the form's editors, buttons and two grids to their handlers in one pass. Four numbered
 * rows of sub-code, jobbing, delivery, futures and option editors are wired the same way. Each
 * rate editor and its type combo share one change handler, and every rate editor shares
 * Text_Validate. Grid columns get per-column validation, except the four volume brokerage columns
 * of the second grid, which are skipped.
 */
using AppControls;
using DevExpress.Mvvm.Native;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using System.Windows;

namespace FenraTo.Master.ClientMaster.SplitDetailsModification
{
    /// <summary>
    /// Interaction logic for RemisserUpdate.xaml
    /// </summary>
    public partial class RemisserUpdate : AppControls.BaseControl, IBaseControl
    {
        /// <summary>
        /// Call this only after every field refers to its control, or the first subscription
        /// throws a NullReferenceException. Each call adds every handler again, so calling it twice
        /// makes each event run its handler twice.
        /// </summary>
        private void ConnectLayoutEvents()
        {
            // The client code is handled on focus loss, not on each keystroke, so its handler runs
            // once the user leaves the field.
            txtClientcode.LostFocus += txtClientcode_LostFocus;
            navCrudOK.Click += navCrudOK_Click;

            // Each of the six check buttons gets its own Click handler, so none of them depends on
            // working out which sender raised the event.
            btnCashCheck.Click += btnCashCheck_Click;
            btnFutCheck.Click += btnFutCheck_Click;
            btnOptCheck.Click += btnOptCheck_Click;
            btnNiftyCheck.Click += btnNiftyCheck_Click;
            btnBankCheck.Click += btnBankCheck_Click;
            btnStockCheck.Click += btnStockCheck_Click;

            // The first sub-code editor listens to three events, so a single pick may reach more
            // than one of its handlers.
            ctxtsubcode1.PopupClosed += ctxtsubcode1_PopupClosed;
            ctxtsubcode1.EditValueChanged += ctxtsubcode1_EditValueChanged;
            ctxtsubcode1.SelectedIndexChanged += ctxtsubcode1_SelectedIndexChanged;
            ctxtjobbingrate1.Validate += Text_Validate;
            ctxtjobbingrate1.EditValueChanged += ctxtjobbingrate1_EditValueChanged;
            ctxtjobbingrate1.LostFocus += ctxtjobbingrate1_LostFocus;
            // In this row the jobbing type combo reuses the rate editor's LostFocus handler, while
            // rows 2 to 4 attach their type combo to the rate's EditValueChanged handler. A change
            // to either handler therefore affects the rows differently.
            cbcjobbingtype1.LostFocus += ctxtjobbingrate1_LostFocus;
            ctxtdelgrate1.Validate += Text_Validate;
            ctxtdelgrate1.EditValueChanged += ctxtdelgrate1_EditValueChanged;
            // The delivery type combo shares the delivery rate's change handler, so changing
            // either the type or the rate reruns the same code.
            cbcdeliverytype1.EditValueChanged += ctxtdelgrate1_EditValueChanged;
            ctxtfutrate1.Validate += Text_Validate;
            ctxtfutrate1.EditValueChanged += ctxtfutrate1_EditValueChanged;
            cbcfuttype1.EditValueChanged += ctxtfutrate1_EditValueChanged;
            ctxtoptionrate1.Validate += Text_Validate;
            ctxtoptionrate1.EditValueChanged += ctxtoptionrate1_EditValueChanged;
            cbcoptiontype1.EditValueChanged += ctxtoptionrate1_EditValueChanged;
            // The volume brokerage editor's Validate event goes to a handler named for LostFocus.
            // It runs during validation, so its signature must match the Validate event.
            ctxtVolbrok1.Validate += Volbrok_LostFocus;

            // Rows 2 to 4 repeat row 1's wiring with their own numbered handlers. The one
            // difference is that each type combo uses EditValueChanged.
            ctxtsubcode2.PopupClosed += ctxtsubcode2_PopupClosed;
            ctxtsubcode2.EditValueChanged += ctxtsubcode2_EditValueChanged;
            ctxtsubcode2.SelectedIndexChanged += ctxtsubcode2_SelectedIndexChanged;
            ctxtjobbingrate2.Validate += Text_Validate;
            ctxtjobbingrate2.LostFocus += ctxtjobbingrate2_LostFocus;
            ctxtjobbingrate2.EditValueChanged += ctxtjobbingrate2_EditValueChanged;
            cbcjobbingtype2.EditValueChanged += ctxtjobbingrate2_EditValueChanged;
            ctxtdelgrate2.Validate += Text_Validate;
            ctxtdelgrate2.EditValueChanged += ctxtdelgrate2_EditValueChanged;
            cbcdeliverytype2.EditValueChanged += ctxtdelgrate2_EditValueChanged;
            ctxtfutrate2.Validate += Text_Validate;
            ctxtfutrate2.EditValueChanged += ctxtfutrate2_EditValueChanged;
            cbcfuttype2.EditValueChanged += ctxtfutrate2_EditValueChanged;
            ctxtoptionrate2.Validate += Text_Validate;
            ctxtoptionrate2.EditValueChanged += ctxtoptionrate2_EditValueChanged;
            cbcoptiontype2.EditValueChanged += ctxtoptionrate2_EditValueChanged;
            ctxtVolbrok2.Validate += Volbrok_LostFocus;

            ctxtsubcode3.PopupClosed += ctxtsubcode3_PopupClosed;
            ctxtsubcode3.EditValueChanged += ctxtsubcode3_EditValueChanged;
            ctxtsubcode3.SelectedIndexChanged += ctxtsubcode3_SelectedIndexChanged;
            ctxtjobbingrate3.Validate += Text_Validate;
            ctxtjobbingrate3.LostFocus += ctxtjobbingrate3_LostFocus;
            ctxtjobbingrate3.EditValueChanged += ctxtjobbingrate3_EditValueChanged;
            cbcjobbingtype3.EditValueChanged += ctxtjobbingrate3_EditValueChanged;
            ctxtdelgrate3.Validate += Text_Validate;
            ctxtdelgrate3.EditValueChanged += ctxtdelgrate3_EditValueChanged;
            cbcdeliverytype3.EditValueChanged += ctxtdelgrate3_EditValueChanged;
            ctxtfutrate3.Validate += Text_Validate;
            ctxtfutrate3.EditValueChanged += ctxtfutrate3_EditValueChanged;
            cbcfuttype3.EditValueChanged += ctxtfutrate3_EditValueChanged;
            ctxtoptionrate3.Validate += Text_Validate;
            ctxtoptionrate3.EditValueChanged += ctxtoptionrate3_EditValueChanged;
            cbcoptiontype3.EditValueChanged += ctxtoptionrate3_EditValueChanged;
            ctxtVolbrok3.Validate += Volbrok_LostFocus;

            ctxtsubcode4.PopupClosed += ctxtsubcode4_PopupClosed;
            ctxtsubcode4.EditValueChanged += ctxtsubcode4_EditValueChanged;
            ctxtsubcode4.SelectedIndexChanged += ctxtsubcode4_SelectedIndexChanged;
            ctxtjobbingrate4.Validate += Text_Validate;
            ctxtjobbingrate4.LostFocus += ctxtjobbingrate4_LostFocus;
            ctxtjobbingrate4.EditValueChanged += ctxtjobbingrate4_EditValueChanged;
            cbcjobbingtype4.EditValueChanged += ctxtjobbingrate4_EditValueChanged;
            ctxtdelgrate4.Validate += Text_Validate;
            ctxtdelgrate4.EditValueChanged += ctxtdelgrate4_EditValueChanged;
            cbcdeliverytype4.EditValueChanged += ctxtdelgrate4_EditValueChanged;
            ctxtfutrate4.Validate += Text_Validate;
            ctxtfutrate4.EditValueChanged += ctxtfutrate4_EditValueChanged;
            cbcfuttype4.EditValueChanged += ctxtfutrate4_EditValueChanged;
            ctxtoptionrate4.Validate += Text_Validate;
            ctxtoptionrate4.EditValueChanged += ctxtoptionrate4_EditValueChanged;
            cbcoptiontype4.EditValueChanged += ctxtoptionrate4_EditValueChanged;
            ctxtVolbrok4.Validate += Volbrok_LostFocus;

            // Client notes react only when their popup closes, not on every edit.
            CtxtClientnotes.PopupClosed += CtxtClientnotes_PopupClosed;

            // This walks the columns that exist at the time of the call. A column added to
            // grdRemiexch later gets no FirstGrid_Validate handler.
            foreach (GridColumn column in grdRemiexch.Columns)
            {
                column.Validate += FirstGrid_Validate;
            }
            // The view's RowDoubleClick and CellValueChanged are subscribed once each, apart from
            // the per-column validation above.
            grvwRemiExch.RowDoubleClick += grvwRemiExch_RowDoubleClick;
            grvwRemiExch.CellValueChanged += Grid1_EditValueChanged;

            // Every column of grdSubBrok except the four volume brokerage columns is validated by
            // SecGrid_Validate.
            foreach (GridColumn column in grdSubBrok.Columns)
            {
                // The columns are compared by reference, so only these four column objects are
                // skipped. A copy or a renamed column would still be validated.
                if (column == colvolbrok1 || column == colvolbrok2 || column == colvolbrok3 || column == colvolbrok4)
                    continue;
                column.Validate += SecGrid_Validate;
            }
            // Changes to cell values in the second grid go to a handler of their own, separate
            // from its column validation.
            grvwSubbrok.CellValueChanged += grvwSubbrok_CellValueChanged;
        }
    }
}
