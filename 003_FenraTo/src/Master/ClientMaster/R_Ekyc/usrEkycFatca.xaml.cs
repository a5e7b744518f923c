/*
 * Loads its markup and reports a fixed title; it names no default focus control and its dispose
 * method does nothing.
 */
namespace FenraTo.Master.ClientMaster.R_Ekyc
{
    using FenraTo.Common;
    using AppControls;
    using Model;
    using System.Windows.Controls;

    public partial class usrEkycFatca : BaseControl
    {
        public usrEkycFatca(REkycSC _EkycSC)
        {
            this.InitializeComponent();
        }

        public string GetTitle()
        {
            return "EKYC Basic Details";
        }

        public Control DefaultFocusableControl
        {
            get
            {
                return null;
            }
        }

        public void dispose()
        {
        }
    }
}
