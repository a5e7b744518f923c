/*
 * Plays storyboard resources on this control: BeginAnimation restarts splashAnim and waveAnim
 * together, and when splashAnim completes, both are stopped and waterStop begins as the closing
 * phase.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;

namespace FenraTo
{
    public partial class Tanker : System.Windows.Controls.UserControl
    {
        public Tanker()
        {
            this.InitializeComponent();
        }

        /// <summary>
        /// Each storyboard is stopped before it begins, so a repeated call starts both again from
        /// their beginning together.
        /// </summary>
        public void BeginAnimation()
        {
            ((Storyboard)this.TryFindResource("splashAnim")).Stop();
            ((Storyboard)this.TryFindResource("waveAnim")).Stop();
            ((Storyboard)this.TryFindResource("splashAnim")).Begin();
            ((Storyboard)this.TryFindResource("waveAnim")).Begin();
        }

        private void LayoutRoot_Loaded(object sender, RoutedEventArgs e)
        {
        }

        internal void Reset()
        {
        }

        /// <summary>
        /// Stopping splash and wave first removes the values they were holding, so only waterStop
        /// animates afterward.
        /// </summary>
        private void splashAnim_Completed(object sender, EventArgs e)
        {
            ((Storyboard)this.TryFindResource("splashAnim")).Stop();
            ((Storyboard)this.TryFindResource("waveAnim")).Stop();
            ((Storyboard)this.TryFindResource("waterStop")).Begin();
        }
    }
}
