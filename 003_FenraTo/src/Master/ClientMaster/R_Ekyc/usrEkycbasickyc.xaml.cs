/*
 * Basic KYC detail view that only loads its XAML layout. The REkycSC row passed in is not stored,
 * no control gets default focus, and dispose is empty.
 */
using Model;
using System.Windows;
using System.Windows.Controls;
using FenraTo.DayToDayProxy;
using AppControls;
using MasterProxy = FenraTo.MasterProxy;

namespace FenraTo.Master.ClientMaster.R_Ekyc
{
    public partial class usrEkycbasickyc : BaseControl
    {
        public usrEkycbasickyc(REkycSC _EkycSC)
        {
            InitializeComponent();
        }

        public string GetTitle()
        {
            return "Basic KYC Details";
        }
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }
        public void dispose()
        {
        }
    }
}
