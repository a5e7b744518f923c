/*
 * Code-behind for a DevExpress window defined entirely by its XAML.
 */
using System.Windows;
using System.Windows.Controls;

namespace FenraTo.DraleVik
{
    /// <summary>
    /// Interaction logic for ContractEmailStatus.xaml
    /// </summary>
    public partial class ContractEmailStatus : DevExpress.Xpf.Core.DXWindow
    {
        public ContractEmailStatus()
        {
            // Builds the XAML-declared controls, which stay null until this runs.
            InitializeComponent();
        }
    }
}
