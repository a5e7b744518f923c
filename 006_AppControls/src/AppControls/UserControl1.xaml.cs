/*
 * Code-behind for a user control whose constructor loads its XAML, then calls
 * TimeFlipper.StartTimer.
 */
using System.Windows;
using System.Windows.Controls;

namespace AppControls
{
    /// <summary>
    /// Interaction logic for UserControl1.xaml
    /// </summary>
    public partial class UserControl1 : UserControl
    {
        public UserControl1()
        {
            InitializeComponent();
            TimeFlipper.StartTimer();
        }
    }
}
