using System.Windows;
using System.Windows.Controls;

namespace AppControls
{
    /// <summary>
    /// Interaction logic for Splitter.xaml
    /// </summary>
    public partial class Splitter : UserControl
    {
        /// <summary>
        /// The control has no content; its XAML declares an empty body.
        /// </summary>
        public Splitter()
        {
            InitializeComponent();
        }
    }
}
