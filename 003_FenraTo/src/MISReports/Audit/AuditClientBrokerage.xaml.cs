// The source of this screen is missing: only the menu names it (Menupage-Process.cs, brAuditUserC591),
// and its layout and code are nowhere in the repository (service operations or data contracts of the same name
// in the proxies and Model show no screen). It is written as the plainest screen of the
// kind its neighbours are (a BaseControl); the menu item opens it empty and does not work.
using System.Windows.Controls;
using AppControls;

namespace FenraTo.MISReports.Audit
{
    public partial class AuditClientBrokerage : BaseControl, IBaseControl
    {
        public AuditClientBrokerage()
        {
            InitializeComponent();
        }

        public string GetTitle() { return "Audit Client Brokerage"; }

        public Control DefaultFocusableControl { get { return null; } }

        public void Dispose()
        {
        }
    }
}
