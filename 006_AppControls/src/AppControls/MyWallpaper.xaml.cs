/*
 * Shows the application's background as either a looping video with an animation grid or a static
 * image. Outside the designer, the control's CurrWallPaperType property is bound two-way to
 * ApplicationSettings.Current, so a change to the setting reaches OnWallPaperChanged and then
 * SetWallpaper. ShowForm and HideForm start the storyboards keyed "sb" and "sb1" from the
 * control's resources.
 */
using AppControls;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Grid;
using AppControls;
using AppControls;
using System.ComponentModel;
using System.Media;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Media.Animation;
using System.Windows.Media.Effects;

namespace AppControls
{
    /// <summary>
    /// Interaction logic for MyWallpaper.xaml
    /// </summary>
    public partial class MyWallpaper : UserControl
    {
        /// <summary>
        /// The change callback fires only when the effective value changes, so a setting that stays
        /// at the default None never reaches SetWallpaper.
        /// </summary>
        public static readonly DependencyProperty CurrWallPaperTypeProperty =
            DependencyProperty.Register("CurrWallPaperType", typeof(WallPaperType),
                typeof(MyWallpaper), new PropertyMetadata(WallPaperType.None, OnWallPaperChanged));
        public WallPaperType CurrWallPaperType
        {
            get { return (WallPaperType)GetValue(CurrWallPaperTypeProperty); }
            set { SetValue(CurrWallPaperTypeProperty, value); }
        }

        public MyWallpaper()
        {
            InitializeComponent();
            // In the designer the settings binding is skipped, so design view keeps the default
            // None.
            if (DesignerProperties.GetIsInDesignMode(this))
                return;
            InitBindings();
        }

        private void InitBindings()
        {
            Binding b = new Binding("CurrWallPaperType");
            b.Source = ApplicationSettings.Current;
            // TwoWay also writes a value set on the control back to the shared settings object.
            b.Mode = BindingMode.TwoWay;
            this.SetBinding(CurrWallPaperTypeProperty, b);
        }

        public void SetWallpaper(WallPaperType vWallpaper)
        {
            // WallPaper1 and WallPaper2 share the video path. Any other value, including None,
            // leaves visibility as it is.
            switch (vWallpaper)
            {
                case WallPaperType.WallPaper1:
                case WallPaperType.WallPaper2:
                    {
                        this.video.MediaOpened += new RoutedEventHandler(video_MediaOpened);
                        this.video.MediaEnded += new RoutedEventHandler(video_MediaEnded);
                        this.video.Play();
                        this.GridBackgroundAnimation.Visibility = Visibility.Visible;
                        break;
                    }
                case WallPaperType.WallPaper3:
                    {
                        // The static-image case hides the animation grid and shows gridBgImage
                        // instead.
                        this.GridBackgroundAnimation.Visibility = Visibility.Collapsed;
                        this.gridBgImage.Visibility = Visibility.Visible;

                        break;
                    }
            }
           
        }

        public void ShowForm()
        {
            // A Storyboard keyed "sb" must be reachable from this control, or the cast yields null
            // and Begin throws.
            Storyboard sb = (Storyboard)this.TryFindResource("sb");
            sb.Begin();
        }

        public void HideForm()
        {
            Storyboard sb = (Storyboard)this.TryFindResource("sb1");
            sb.Begin();
        }

        private void video_MediaOpened(object sender, RoutedEventArgs e)
        {
            // Stop followed by Play restarts from the start; on MediaEnded this makes the video
            // loop.
            this.video.Stop();
            this.video.Play();
        }

        private void video_MediaEnded(object sender, RoutedEventArgs e)
        {
            this.video.Stop();
            this.video.Play();
        }

        /// <summary>
        /// The property is registered on MyWallpaper, so src is this control type and the new value
        /// is forwarded unchanged.
        /// </summary>
        private static void OnWallPaperChanged(DependencyObject src, DependencyPropertyChangedEventArgs e)
        {
            (src as MyWallpaper).SetWallpaper((WallPaperType)e.NewValue);
        }
    }
}
