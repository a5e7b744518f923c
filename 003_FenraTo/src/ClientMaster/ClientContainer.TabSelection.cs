/*
 * Handles a tab switch in the MDI docking container. When the selected item is a document panel,
 * its hosted content is matched by its ToString text: most screens trigger getRecValue(0), while
 * the SMS-and-directors screen also has its user-defined fields locked or unlocked to follow the
 * current CRUD state.
 */
using AppControls;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Charts;
using DevExpress.XtraCharts;
using DevExpress.Xpf.Printing;
using DevExpress.XtraReports.Parameters;
using DevExpress.Data.Controls;

namespace FenraTo.ClientMaster
{
    /// <summary>
    /// Interaction logic for ClientContainer.xaml
    /// </summary>

    public partial class ClientContainer : BaseControl
    {

        void MDIContainer_SelectedItemChanged(object sender, DevExpress.Xpf.Docking.Base.SelectedItemChangedEventArgs e)
        {
            // Other item types are ignored, and this check keeps the cast below from failing.
            if (MDIContainer.SelectedItem is DevExpress.Xpf.Docking.DocumentPanel)
            {
                dynamic DocPanel = ((DevExpress.Xpf.Docking.DocumentPanel)(MDIContainer.SelectedItem)).Content;

                // Seven listed screens skip the record reload; every other screen, including
                // SMSandDirectors, runs it.
                if (DocPanel.ToString() != "FenraTo.Master.BrokerageMaster.NormalBrokerage"
                    && DocPanel.ToString() != "FenraTo.Master.BrokerageMaster.DeliveryBrokerage"
                    && DocPanel.ToString() != "FenraTo.Master.ExtraChargesMaster.GlobalCharges"
                    && DocPanel.ToString() != "FenraTo.Master.BrokerageMaster.TurnOverBrokerage"
                    && DocPanel.ToString() != "FenraTo.Master.BrokerageMaster.CarryForwardBrokerage"
                    && DocPanel.ToString() != "FenraTo.Master.SetupAccounts"
                    && DocPanel.ToString() != "FenraTo.MISReports.ClientBrokerageSlabDetail")
                {
                    getRecValue(0);
                }


                if (DocPanel.ToString() == "FenraTo.ClientMaster.SMSandDirectors")
                {
                    // Fields are editable only in the "Inserted" or "Updated" state; any other
                    // value, null included, makes them read-only.
                    if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
                        _SmsUserDefine.UserDefineReadOnly(false);
                    else
                        _SmsUserDefine.UserDefineReadOnly(true);
                }
            }
        }
    }
}
