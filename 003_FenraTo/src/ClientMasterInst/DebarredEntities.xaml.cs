/*
 * A placeholder tab control that satisfies the IBaseControl contract: it reports the title
 * "Derivatives" and offers no default focus control, and its record loading, service callback,
 * disposal and CRUD setup do nothing.
 */
using System.Windows;
using System.Windows.Controls;
using AppControls;
using FenraTo.MasterProxy;
using FenraTo.ClientMaster.Helper;
using Model;

namespace FenraTo.ClientMasterInst
{
    public partial class Derivatives : BaseControl, IBaseControl
    {
        public Derivatives()
        {
            InitializeComponent();
        }

        public void getRecord(int RecordNo, string Clientcode)
        {
        }

        private void _MasterProxy_getKRADetailsICompleted(object sender, getKRADetailsICompletedEventArgs e)
        {
        }

        public string GetTitle()
        {
            return "Derivatives";
        }

        public Control DefaultFocusableControl
        {
            // Returning null means no control in this tab is named for initial focus.
            get { return null; }
        }

        public void Dispose()
        {
        }

        public void IntializeCRUD()
        {
        }
    }
}
