// The source of this screen is missing: only the menu names it (Menupage-Process.cs, braddonpart21937, braddonpart21814, braddonpart21760, braddonpart21802),
// and its layout and code are nowhere in the repository (service operations or data contracts of the same name
// in the proxies and Model show no screen). It is written as the plainest screen of the
// kind its neighbours are (a BaseControl); the menu item opens it empty and does not work.
using System.Windows.Controls;
using AppControls;

namespace FenraTo.GeneralUtilities
{
    public partial class SpanPenaltyJV : BaseControl, IBaseControl
    {
        // The menu id the screen was opened with.
        private string tcOption = null;

        public SpanPenaltyJV(string Option)
        {
            InitializeComponent();
            tcOption = Option;
        }

        public string GetTitle() { return "Span Penalty JV"; }

        public Control DefaultFocusableControl { get { return null; } }

        public void Dispose()
        {
        }
    }
}
