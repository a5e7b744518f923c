/*
 * Runs a splash storyboard and a wave storyboard together, and when the splash finishes, hands
 * over to a waterStop storyboard.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;

namespace FenraTo.CustomControl
{
    /// <summary>
    /// Interaction logic for WaterFall.xaml
    /// </summary>
    public partial class WaterFall : UserControl
    {
        /// <summary>
        /// Each field starts as an empty Storyboard. BeginAnimation and splashAnim_Completed act on
        /// whatever instance the fields hold.
        /// </summary>
        public Storyboard splashAnim= new Storyboard();
        public Storyboard waveAnim = new Storyboard();
        public Storyboard waterStop = new Storyboard();
        #region Constractor
        public WaterFall()
        {
            this.InitializeComponent();
        }
        #endregion

        #region PublicMethods
        public void BeginAnimation() {
            // Stopping both first makes repeated calls restart them together from the beginning.
            this.splashAnim.Stop();
            this.waveAnim.Stop();

            this.splashAnim.Begin();
            this.waveAnim.Begin();
        }

        #endregion

        #region Event Handler

        private void LayoutRoot_Loaded(object sender, RoutedEventArgs e)
        {
            
        }
        #endregion

        internal void Reset()
        {
        }

        private void splashAnim_Completed(object sender, EventArgs e)
        {
            // Both loops halt before waterStop begins, so only the stopping animation plays.
            this.splashAnim.Stop();
            this.waveAnim.Stop();

            this.waterStop.Begin();
        }

    }
}
