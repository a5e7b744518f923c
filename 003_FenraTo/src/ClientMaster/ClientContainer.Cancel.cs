/*
 * Handles cancel in the client container by looking at the document panel selected in the MDI
 * layout group. If that panel's content has the string form of one of seven listed brokerage,
 * charges, account-setup or report screens, the panel is closed. Otherwise the layout returns to
 * its first tab and the client form is reset.
 */
#pragma warning disable 1591

namespace FenraTo.ClientMaster
{
    public partial class ClientContainer : AppControls.BaseControl, AppControls.IBaseControl, System.Windows.Markup.IComponentConnector
    {
        #region Private Methods

        private void Cancelclick() 
        {
            // The heading is reset before the branch, so it changes in both cases.
            lytgrpheading.Header = "Client Details - ";
            var splitcontainer = ((DevExpress.Xpf.Docking.LayoutGroup)MDIContainer).SelectedItem as DevExpress.Xpf.Docking.DocumentPanel;
            dynamic cc = splitcontainer.Content;
            // The content is dynamic, so its ToString result is compared against fully qualified
            // names rather than checked by type.
            if (cc.ToString() != "FenraTo.Master.BrokerageMaster.NormalBrokerage"
                && cc.ToString() != "FenraTo.Master.BrokerageMaster.DeliveryBrokerage"
                && cc.ToString() != "FenraTo.Master.ExtraChargesMaster.GlobalCharges"
                && cc.ToString() != "FenraTo.Master.BrokerageMaster.TurnOverBrokerage"
                && cc.ToString() != "FenraTo.Master.BrokerageMaster.CarryForwardBrokerage"
                && cc.ToString() != "FenraTo.Master.SetupAccounts"
                && cc.ToString() != "FenraTo.MISReports.ClientBrokerageSlabDetail")
            {
                ((DevExpress.Xpf.Docking.LayoutGroup)MDIContainer).SelectedTabIndex = 0;
                // From here the stored client code, context, CRUD state and entry fields are
                // cleared, and the BOID lookups are enabled for a new entry.
                _CheckCancel._CancelFlag = true;
                _OldClientCode = string.Empty;
                ClientInformationContext = null;
                CurrCRUDState = null;
                seClientBOID.IsEnabled = true;
                seClientBOID.IsReadOnly = false;
                seTerminalBOID.IsReadOnly = false;
                seTerminalBOID.IsEnabled = true;
                seDummyClient.IsEnabled = false;
                ctxtclientname.IsEnabled = true;
                seClientBOID.Text = string.Empty;
                seTerminalBOID.Text = string.Empty;
                FiredFrom = string.Empty;
                ctxtpancardno.Text = string.Empty;
                UserAction.CrudState = string.Empty;
                _ClientInformation.txtBackofficid.IsReadOnly = true;
                _ClientInformation.leBranchCode.IsReadOnly = true;
                // Pages are re-initialised and data contexts nulled before the transaction is
                // cancelled and the controls are made read-only.
                InitAllPages();
                NullDataContext();
                CRUD.CancelTransaction();
                ReadOnlyTrue();
                segmentdetailsGoldReceipt.cSegmentBSEexchangeactivate = "N";
                // Both fields are left empty, so their required markers are cleared too.
                AppControls.MyControlManager.SetIsRequired(_ClientInformation.txtBackofficid, false);
                AppControls.MyControlManager.SetIsRequired(_ClientInformation.txtFirstName, false);
            }
            else
            {
                ((DevExpress.Xpf.Docking.LayoutGroup)MDIContainer).Items.Remove(splitcontainer);
            }
        }
        #endregion
    }
}
#pragma warning restore 1591
