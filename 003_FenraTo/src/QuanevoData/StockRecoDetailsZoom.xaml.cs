/*
 * WPF code-behind that loads its XAML layout and satisfies the base control interface with an
 * empty title, no default focus target and no-op disposal.
 */
using System.Windows;

namespace FenraTo.QuanevoData
{
    public partial class StockRecoDetailsZoom : AppControls.BaseControl, AppControls.IBaseControl
    {
        public StockRecoDetailsZoom()
        {
            InitializeComponent();
        }

        public string GetTitle()
        {
            return "";
        }

        public System.Windows.Controls.Control DefaultFocusableControl { get { return null; } }

        public void Dispose() { }
    }
}
