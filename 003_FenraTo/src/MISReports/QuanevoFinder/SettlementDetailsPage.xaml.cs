/*
 * Hosts one SettlementDetails control as the page's only layout child and uses that control's
 * navCrud toolbar as the page's action control.
 */
#region Namespaces
using System.Windows;
using System.Windows.Controls;

using AppControls;
#endregion

namespace FenraTo.MISReports.QuanevoFinder
{
    public partial class SettlementDetailsPage : BaseControl, IBaseControl
    {
        #region Declaration

        /// <summary>
        /// Built with the parameterless constructor, so its toolbar delegates and shortcut list are
        /// wired.
        /// </summary>
        SettlementDetails loSettlementDtls = new SettlementDetails();
        #endregion

        #region Constructor
        public SettlementDetailsPage()
        {
            InitializeComponent();

            LayoutRoot.Children.Clear();
            LayoutRoot.Children.Add(loSettlementDtls);

            _CurrActionControl = loSettlementDtls.navCrud;
        }
        #endregion

        public string GetTitle() { return "Settlement Details"; }
        public Control DefaultFocusableControl { get { return null; } }
        /// <summary>
        /// Drops the inner control's reference and detaches it from the layout.
        /// </summary>
        public void Dispose()
        {
            loSettlementDtls = null;
            LayoutRoot.Children.Clear();
            _CurrActionControl = null; DataContext = null; Content = null;
        }
    }
}
