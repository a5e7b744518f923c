/*
 * Animates a truck graphic as a loading indicator. Setting IsLoading to true shows the control,
 * resets the WaterTruck fill and starts its animation. Setting it to false plays the driveOutAnim
 * exit storyboard and collapses the control when it finishes. ProgressPercentage moves the fill
 * directly, while Maximum is only stored.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;

namespace FenraTo.CustomControl
{
    /// <summary>
    /// Interaction logic for ReportProgressBar.xaml
    /// </summary>
    public partial class ReportProgressBar : UserControl
    {
        public Storyboard driveOutAnim = new Storyboard();
        #region Constractor
        public ReportProgressBar()
        {
            this.InitializeComponent();
            // Replaces the initial empty Storyboard with the resource of that key. PrintLoader
            // subscribes to this same instance's Completed event.
            driveOutAnim = this.FindResource("driveOutAnim") as Storyboard;
        }
        #endregion

        #region PublicMethods
        public void TruckExit() {

            // Stopping first makes Begin restart the exit from its start, even if it is already
            // running.
            driveOutAnim.Stop();
            driveOutAnim.Begin();
        }

        public void Reset() {
            // Puts Fill.Y at 100.0, on the same scale that ProgressPercentage writes to.
            this.WaterTruck.Fill.Y = 100.0;
        }
        #endregion

        #region PublicProperties
        private int _ProgressPercentage;
        private int _Maximum;
        public int Maximum
        {
            get { return _Maximum; }
            set { _Maximum = value; }
        }
        public int ProgressPercentage
        {
            get { return _ProgressPercentage; }
            set 
            {
                _ProgressPercentage = value;
                // The value goes straight into Fill.Y, with no scaling against Maximum.
                this.WaterTruck.Fill.Y = (double)value;
            }
        }

        private bool _IsLoading;
        public bool IsLoading
        {
            get { return _IsLoading; }
            set 
            {
                _IsLoading = value;
                if (_IsLoading)
                {
                    this.Visibility = Visibility.Visible;
                    this.Reset();
                    this.WaterTruck.BeginAnimation();
                }
                else 
                {
                    TruckExit();
                    // The handler removes itself, so each exit collapses the control at most once,
                    // and not if loading has started again.
                    driveOutAnim.Completed += driveOutAnim_Completed;
                }
            }
        }

        private void driveOutAnim_Completed(object sender, EventArgs e)
        {
            if (!_IsLoading)
                this.Visibility = Visibility.Collapsed;
            driveOutAnim.Completed -= driveOutAnim_Completed;
        }
        #endregion
    }
}
