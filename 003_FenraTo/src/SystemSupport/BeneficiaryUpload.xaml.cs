// The source of this screen is missing: only the menu names it (Menupage-Process.cs, brImpindfile2329),
// and its layout and code are nowhere in the repository (service operations or data contracts of the same name
// in the proxies and Model show no screen). It is written as the plainest screen of the
// kind its neighbours are (a BaseControl); the menu item opens it empty and does not work.
using System.Windows.Controls;
using AppControls;

namespace FenraTo.SystemSupport
{
    public partial class BeneficiaryUpload : BaseControl, IBaseControl
    {
        public BeneficiaryUpload()
        {
            InitializeComponent();
        }

        public string GetTitle() { return "Beneficiary Upload"; }

        public Control DefaultFocusableControl { get { return null; } }

        public void Dispose()
        {
        }
    }
}
