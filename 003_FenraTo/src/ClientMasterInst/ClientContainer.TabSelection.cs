/*
 * When the selected item in MDIContainer changes and is a DocumentPanel, the text of its content's
 * ToString() is checked against a fixed list of screen names, and a match calls getRecValue(0).
 */
using AppControls;
using System.Windows;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Docking.Base;

namespace FenraTo.ClientMasterInst
{
    /// <summary>
    /// Interaction logic for ClientContainer.xaml
    /// </summary>

    public partial class ClientContainer : AppControls.BaseControl, IBaseControl
    {
        private void MDIContainer_SelectedItemChanged(object sender, SelectedItemChangedEventArgs e)
        {
            // The as cast gives null when nothing is selected or the selection is not a
            // DocumentPanel, so those cases do nothing.
            DocumentPanel _docPanel = MDIContainer.SelectedItem as DocumentPanel;
            if (_docPanel != null)
            {
                dynamic Control = _docPanel.Content;
                // This is an exact, case-sensitive string match, so a renamed or moved class stops
                // matching.
                if (Control.ToString() == "FenraTo.Master.BrokerageMaster.NormalBrokerage" || Control.ToString() == "FenraTo.Master.BrokerageMaster.DeliveryBrokerage" || Control.ToString() == "FenraTo.Master.ExtraChargesMaster.GlobalCharges" || Control.ToString() == "FenraTo.Master.BrokerageMaster.TurnOverBrokerage" || Control.ToString() == "FenraTo.Master.BrokerageMaster.CarryForwardBrokerage" || Control.ToString() == "FenraTo.Master.SetupAccounts" || Control.ToString() == "FenraTo.MISReports.ClientBrokerageSlabDetail")
                {
                    getRecValue(0);
                }
            }
        }
    }
}
