/*
 * Code-behind for a control that plays storyboards from its resources: BeginAnimation restarts
 * MyAnimation1 and MyAnimation2 together, and when the splash animation completes those two stop
 * and MyAnimation4 starts.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;
using System.Windows.Threading;

namespace FenraTo
{
    public partial class Tanker : UserControl
    {
        public Tanker()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Stopping first makes every call restart both storyboards from their beginning.
        /// </summary>
        public void BeginAnimation()
        {
            ((Storyboard)this.TryFindResource("MyAnimation1")).Stop();
            ((Storyboard)this.TryFindResource("MyAnimation2")).Stop();

            ((Storyboard)this.TryFindResource("MyAnimation1")).Begin();
            ((Storyboard)this.TryFindResource("MyAnimation2")).Begin();
        }

        private void LayoutRoot_Loaded(object sender, RoutedEventArgs e)
        {
        }
        
        private void splashAnim_Completed(object sender, EventArgs e)
        {
            ((Storyboard)this.TryFindResource("MyAnimation1")).Stop();
            ((Storyboard)this.TryFindResource("MyAnimation2")).Stop();

            ((Storyboard)this.TryFindResource("MyAnimation4")).Begin();
        }
    }
}
