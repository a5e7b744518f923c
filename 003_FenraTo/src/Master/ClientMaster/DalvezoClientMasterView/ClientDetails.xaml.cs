/*
 * Loads its markup and nothing more; its title is an empty string, it names no control to focus
 * first, and its Dispose method does nothing.
 */
namespace FenraTo.Master.ClientMaster.DalvezoClientMasterView
{
    using FenraTo.Common;
    using Model;
    using System.Windows.Controls;
    using System.Windows;

    public partial class ClientDetails : UserControl
    {
        public ClientDetails()
        {
            this.InitializeComponent();
        }

        public string GetTitle()
        {
            return string.Empty;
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
