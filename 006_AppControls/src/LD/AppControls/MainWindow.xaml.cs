/*
 * Defines the application's main window, loaded from XAML, plus a small two-property test class.
 */
using System.Windows;
using System.Timers;

namespace LD.AppControls
{
    public partial class MainWindow : Window
    {


        public MainWindow()
        {
            InitializeComponent();
        }

    }

    public class test
    {
        public int t1 { get; set; }
        public string t2 { get; set; }
    }
}
