// The source of this screen is missing: only the menu names it (Menupage-Process.cs, brparaset2048, brFirmIncorp8),
// and its layout and code are nowhere in the repository (service operations or data contracts of the same name
// in the proxies and Model show no screen). It is written as the plainest screen of the
// kind its neighbours are (a BaseControl); the menu item opens it empty and does not work.
using System.Windows.Controls;
using AppControls;

namespace FenraTo
{
    public partial class ExchangeParameter : BaseControl, IBaseControl
    {
        // The menu id the screen was opened with.
        private string tcOption = null;

        public ExchangeParameter(string Option)
        {
            InitializeComponent();
            tcOption = Option;
        }

        public string GetTitle() { return "Exchange Wise Setup Parameter"; }

        public Control DefaultFocusableControl { get { return null; } }

        public void Dispose()
        {
        }
    }
}
