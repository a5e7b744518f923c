/*
 * Overlay loading indicator whose IsOpen property starts or stops the SpinStoryboard animation and
 * shows or collapses the control. LoadingText sets the displayed message, falling back to a
 * built-in default when the value is blank.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;
using Xceed.Wpf.Toolkit;

namespace AppControls
{
    /// <summary>
    /// MyLoadingPanel.xaml에 대한 상호 작용 논리
    /// </summary>
    public partial class MyLoadingPanel : UserControl
    {
        public MyLoadingPanel()
        {
            InitializeComponent();
        }

        public bool IsOpen
        {
            // Openness is read straight from Visibility, so the control counts as open only while
            // Visible, not when Hidden or Collapsed.
            get { return this.Visibility == Visibility.Visible; }
            set
            {
                if (value)
                {
                    try
                    {
                        // Picks white text on dark themes and black text otherwise, so the message
                        // stays readable over the theme background.
                        if (DevExpress.Xpf.Editors.Helpers.ThemeHelper.IsBlackTheme(this))
                        {
                            Loading_Text.Foreground = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.White);
                        }
                        else
                        {
                            Loading_Text.Foreground = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Black);
                        }
                    }
                    catch (System.Exception)
                    {
                        throw;
                    }

                    // The SpinStoryboard resource must resolve; if it does not, s is null and
                    // Begin throws.
                    Storyboard s = TryFindResource("SpinStoryboard") as Storyboard;

                    s.Begin();
                    this.Visibility = System.Windows.Visibility.Visible;
                }
                else
                {
                    Storyboard s = TryFindResource("SpinStoryboard") as Storyboard;
                    s.Stop();
                    this.Visibility = System.Windows.Visibility.Collapsed;
                }
            }
        }

        public string LoadingText
        {
            get { return ""; }
            set {
                // Null, empty or whitespace-only values show the default message instead of a
                // blank label.
                if (string.IsNullOrWhiteSpace(value))
                {
                    Loading_Text.Text = "불러오고 있습니다.";
                }
                else
                {
                    Loading_Text.Text = value;
                }
            }
        }
    }

}
