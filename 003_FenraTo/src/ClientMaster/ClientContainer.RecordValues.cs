/*
 * Routes record loading and add actions from the client container to whichever docked document
 * panel is currently selected, and supplies the DP detail list for the bank details section.
 * getRecValue reads the CRUD state, mirrors it into UserAction.CrudState, then either fetches a
 * record by back-office ID or forwards an add action to the selected panel.
 * AssignBankDpDetfaultValue later reads that mirrored state to decide whether to seed a default DP
 * row.
 */
using AppControls;
using System;
using System.Collections.Generic;
using Model;


namespace FenraTo.ClientMaster
{
    /// <summary>
    /// Interaction logic for ClientContainer.xaml
    /// </summary>
    public partial class ClientContainer : BaseControl, IBaseControl
    {
        /// <summary>
        /// Outside the Inserted and Updated states this loads a record, preferring the back-office
        /// ID typed in seClientBOID and falling back to ClientInformationContext.Backofficeid; in
        /// those two states it forwards an add action instead.
        /// </summary>
        private void getRecValue(int RowValue)
        {
            // Because te2 is dynamic, getRecord and AddClick are resolved at run time, so a panel
            // without a matching method signature throws only when the call is reached.
            dynamic te2 = ((DevExpress.Xpf.Docking.DocumentPanel)((DevExpress.Xpf.Docking.LayoutGroup)MDIContainer).SelectedItem).Content;
            _TabContainer.TabActive = ((DevExpress.Xpf.Docking.DocumentPanel)(((DevExpress.Xpf.Docking.LayoutGroup)MDIContainer).SelectedItem)).IsActive;
            // AssignBankDpDetfaultValue reads UserAction.CrudState, so it must be set here before
            // any bank details are requested.
            UserAction.CrudState = CurrCRUDState;
            if (ClientInformationContext != null)
            {
                Clientcode.ClientFullName = ClientInformationContext.Fullname;
            }
            if (CurrCRUDState != "Inserted" && CurrCRUDState != "Updated")
            {
                // Content.ToString() is matched against full type names; the ClientInformation
                // panel is loaded through GetCurrRecord on this container rather than through te2.
                if (((DevExpress.Xpf.Docking.DocumentPanel)((DevExpress.Xpf.Docking.LayoutGroup)MDIContainer).SelectedItem).Content.ToString() != "FenraTo.ClientMaster.ClientInformation")
                {
                    if (!string.IsNullOrWhiteSpace(seClientBOID.Text.ToString()))
                    {
                        te2.getRecord(0, seClientBOID.Text.ToString());
                    }
                    else
                    {
                        if (ClientInformationContext != null)
                        {
                            te2.getRecord(0, ClientInformationContext.Backofficeid);
                        }
                        // IndClientDet(0) runs whenever the ID text box is empty, even when
                        // ClientInformationContext is null.
                        IndClientDet(0);
                    }
                }
                else if (!string.IsNullOrWhiteSpace(seClientBOID.Text.ToString()))
                    GetCurrRecord(0, seClientBOID.Text.ToString());
                else if (ClientInformationContext != null)
                {
                    GetCurrRecord(0, ClientInformationContext.Backofficeid);
                }
            }
            else
            {
                // Grouping and remisser panels receive the branch code, the minor panel receives
                // the whole client context, and every other panel gets only the state.
                if (((DevExpress.Xpf.Docking.DocumentPanel)((DevExpress.Xpf.Docking.LayoutGroup)MDIContainer).SelectedItem).Content.ToString() == "FenraTo.ClientMaster.GroupingDetails")
                {
                    te2.AddClick(this.CurrCRUDState.ToString(), this.ClientInformationContext.Branchcode);
                }
                else if (((DevExpress.Xpf.Docking.DocumentPanel)((DevExpress.Xpf.Docking.LayoutGroup)MDIContainer).SelectedItem).Content.ToString() == "FenraTo.ClientMaster.RemisserDetails1")
                {
                    te2.AddClick(this.CurrCRUDState.ToString(), this.ClientInformationContext.Branchcode);
                }
                else if (((DevExpress.Xpf.Docking.DocumentPanel)((DevExpress.Xpf.Docking.LayoutGroup)MDIContainer).SelectedItem).Content.ToString() == "FenraTo.ClientMaster.MinorDetails")
                {
                    te2.AddClick(this.CurrCRUDState.ToString(), this.ClientInformationContext);
                }
                else
                {
                    te2.AddClick(this.CurrCRUDState.ToString());
                }
                // te2.ToString() hands validation the selected panel's identity string.
                this.validation(te2.ToString());
            }
        }


        /// <summary>
        /// Returns the bank details' DP list, adding one default row built from DefaultDpDetails
        /// with "N" flags only when inserting and the list is empty; with no _BankDetails it
        /// returns a fresh empty list attached to nothing.
        /// </summary>
        public List<DPDetailsSC> AssignBankDpDetfaultValue()
        {
            if (_BankDetails != null)
            {
                // Creating the list first keeps the Count check and callers from meeting null.
                if (_BankDetails.DpDetailContext == null)
                    _BankDetails.DpDetailContext = new List<DPDetailsSC>();
                if (Convert.ToString(UserAction.CrudState) == "Inserted" && _BankDetails.DpDetailContext.Count == 0)
                {
                    _BankDetails.DpDetailContext.Add(new DPDetailsSC()
                    {
                        Cdpcode = DefaultDpDetails.DpCode,
                        Cdpid = DefaultDpDetails.DpID,
                        Cexchangecode = DefaultDpDetails.Exchange,
                        Cbenaccount = "N",
                        Cpoagiven = "N",
                        Crestrict = "N",
                        Cdpproddesc = string.Empty,
                        Cmarginbenifit = "N",
                        Cdefault = "N",
                        Ndptransno = 0,
                        CDprecoveryflag = "N",
                    });
                }
            }
            return _BankDetails != null ? _BankDetails.DpDetailContext : new List<DPDetailsSC>();
        }
    }
}
