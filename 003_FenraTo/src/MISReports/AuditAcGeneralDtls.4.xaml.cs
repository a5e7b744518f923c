using AppControls;
using Model;
using FenraTo.AddonProxy;
using System;
using System.Windows;
using System.Windows.Controls;

namespace FenraTo.MISReports
{
    /// <summary>
    /// Interaction logic for AuditAcGeneralDtls.xaml
    /// </summary>
    public partial class AuditAcGeneralDtls : BaseControl, IBaseControl
    {
        AddonServiceClient AddonProxy;

        void AddonProxy_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            // Unsubscribing here means the handler runs once per request; the next request must
            // attach it again, and a new delegate instance still detaches because delegate
            // equality compares target and method.
            AddonProxy.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(AddonProxy_OptionHistoryCompleted);
        }
    }
}
