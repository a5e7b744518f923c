/*
 * Main window code-behind; its constructor loads the window's XAML markup.
 */
using System.Windows;

namespace Silverlight.Controls.HotKeys
{
    public partial class MainWindow : Window
    {
        public MainWindow()
        {
            InitializeComponent();
        }
    }
}
