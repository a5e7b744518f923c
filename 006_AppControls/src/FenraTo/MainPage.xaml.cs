using System;

using System.Windows;
using System.Windows.Media.Effects;

using System.Windows.Media.Animation;
using System.Windows.Controls;




namespace FenraTo
{
    /// <summary>
    /// Interaction logic for MainPage.xaml
    /// </summary>
    public partial class MainPage : UserControl
    {
        int _progress;
        int _maximum;
        bool _isloading;

        Storyboard driveOutAnim = null;

        public MainPage()
        {
            InitializeComponent();
            // This is the initial tanker position. ProgressPercentage later overwrites the Y
            // value.
            boxTanker.startPos.X = 0;
            boxTanker.startPos.Y = 100;
        }

        public void TruckExit()
        {
            // Stopping first makes Begin restart the drive-in storyboard from its start.
            if ((this.TryFindResource("DriveInAnim") as Storyboard) != null)
                (this.TryFindResource("DriveInAnim") as Storyboard).Stop();
            (this.TryFindResource("DriveInAnim") as Storyboard).Begin();
        }

        public void Reset()
        {
            if (this.TryFindResource("ResetTransform") != null)
                (this.TryFindResource("ResetTransform") as Storyboard).Stop();
            (this.TryFindResource("ResetTransform") as Storyboard).Begin();
        }

        public string Label
        {
            set
            {
            }
        }

        public int Maximum
        {
            set { _maximum = value; }
            get { return _maximum; }
        }

        public int ProgressPercentage
        {
            get { return _progress; }
            set
            {
                _progress = value;
                // The progress value is used directly as the tanker's Y position.
                boxTanker.startPos.Y = value;
            }
        }

        /// <summary>
        /// The report server's progress of the document being made (ProgressValue of the preview
        /// model); the tanker moves as ReportModel moves it, by the part still to go.
        /// </summary>
        public int CreateDocumentProgress
        {
            set { ProgressPercentage = Maximum - value; }
        }

        public bool IsLoading
        {
            get { return _isloading; }
            set
            {
                _isloading = value;
                // Shows the overlay and runs the reset storyboard before starting the tanker
                // animation.
                if (_isloading)
                {
                    this.Visibility = Visibility.Visible;
                    Reset();
                    boxTanker.BeginAnimation();
                }
                else
                {
                    TruckExit();
                    // Hiding waits for the storyboard to finish and is skipped if loading has
                    // started again by then. The handler detaches itself each time it runs.
                    driveOutAnim = (this.TryFindResource("DriveInAnim") as Storyboard);
                    driveOutAnim.Completed += new EventHandler(driveOutAnim_Completed);
                }
            }
        }

        void driveOutAnim_Completed(object sender, EventArgs e)
        {
            if (!_isloading)
                this.Visibility = Visibility.Hidden;
            driveOutAnim.Completed -= new EventHandler(driveOutAnim_Completed);
        }

    }
}
