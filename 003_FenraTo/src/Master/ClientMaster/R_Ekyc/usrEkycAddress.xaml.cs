/*
 * Detail view titled for e-KYC address details. The constructor accepts a REkycSC row but only
 * loads the XAML layout, no control gets default focus, and Dispose does nothing.
 */
using Model;
using DevExpress.Xpf.Grid;
using System.Windows;
using System.Windows.Controls;

using AppControls;
using FenraTo.DayToDayProxy;
using DevExpress.Xpf.Editors;

using MasterProxy = FenraTo.MasterProxy;
using DevExpress.Xpf.Editors.DataPager;
using DLG = System.Windows.MessageBoxResult;

namespace FenraTo.Master.ClientMaster.R_Ekyc
{
    public partial class usrEkycAddress : BaseControl
    {
        public usrEkycAddress(REkycSC _EkycSC)
        {
            InitializeComponent();
        }

        public string GetTitle()
        {
            return "EKYC Addresss Details";
        }
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }
        public void Dispose()
        {



        }
        
    }
}
