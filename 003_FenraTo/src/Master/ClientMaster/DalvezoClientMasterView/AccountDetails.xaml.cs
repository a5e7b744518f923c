/*
 * Loads its markup and nothing more; it reports an empty title, names no control for first focus,
 * and its Dispose method does nothing.
 */
namespace FenraTo.Master.ClientMaster.DalvezoClientMasterView
{
    using FenraTo.Common;
    using Model;
    using System.Windows.Controls;

    public partial class AccountDetails : UserControl
    {
        public AccountDetails()
        {
            this.InitializeComponent();
        }

        public string GetTitle()
        {
            return "";
        }
        public Control DefaultFocusableControl
        {
            get
            {
                return null;
            }
        }

        public void Dispose()
        {
        }
    }
}
