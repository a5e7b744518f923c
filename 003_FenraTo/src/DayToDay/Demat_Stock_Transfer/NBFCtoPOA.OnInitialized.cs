/*
 * Hooks the screen's lookup, combo, date and button events to their handlers when the control
 * initializes, so that selections, popup closes and date checks each run their own handler.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using System;

namespace FenraTo.DayToDay.Demat_Stock_Transfer
{
    public partial class NBFCtoPOA : BaseControl, IBaseControl
    {
        protected override void OnInitialized(EventArgs e)
        {
            base.OnInitialized(e);

            leDpdetails.PopupClosed += leDpdetails_popupclosed;
            // leDpdetails and leDpdetails1 share one close handler, so closing either one runs the
            // same logic.
            leDpdetails1.PopupClosed += leDpdetails_popupclosed;
            btntransdt.Click += DateSearchClick_Click;
            ((LookUpEditBase)leExchBookType).SelectedIndexChanged += leExchBookType_SelectedIndexChanged;
            cmbmultislctn.SelectedIndexChanged += cmbmultislctn_SelectedIndexChanged;
            leFirm.SelectedIndexChanged += leFirm_SelectedIndexChanged;
            leBenSelctndetails.PopupClosed += leBenSelctndetails_PopupClosed;
            dtend.Validate += End_Validate;
            btnenddt.Click += btnenddt_Click;
            ((PopupBaseEdit)leExchBookType2).PopupClosed += leExchBookType2_PopupClosed;
            lebrdetails.PopupClosed += lebrdetails_popupclosed;
            // lebrdetails handles both the opening and the closing of its popup.
            lebrdetails.PopupOpened += lebrdetails_PopupOpened;
        }
    }
}
