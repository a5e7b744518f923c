using DevExpress.Xpf.Core;
using DevExpress.Xpf.LayoutControl;
using System.Windows;

namespace FenraTo 
{
    /// <summary>
    /// This class is used to Show WindowD
    /// Always use this static method to show Windows.
    /// </summary>
    public static class ShowDXWindow
    {
        /// <summary>
        /// Resets Top and Left to 0 before centring so that a popup opened more than once always
        /// starts from the same origin. The LayoutControl argument is not read here, and may be left out.
        /// </summary>
        public static void Show(DXWindow dxWindow, LayoutControl layOutMain = null)
        {
            //Fix for Resizable DevExpress Popup Windows Value>=0 <=Affix
            dxWindow.Top = 0;
            dxWindow.Left = 0;
            dxWindow.HorizontalAlignment = HorizontalAlignment.Center;
            dxWindow.VerticalAlignment = VerticalAlignment.Center;
            // The window is shown modeless; this returns at once, without waiting for it to close.
            dxWindow.Show();

        }
    }
}
