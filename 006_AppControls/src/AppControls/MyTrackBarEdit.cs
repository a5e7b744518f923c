using DevExpress.Xpf.Editors;
using System.Windows;
using System.Windows.Input;

namespace AppControls
{
    /// <summary>
    /// TrackBarEdit whose value cannot be changed by keyboard or mouse wheel.
    /// </summary>
    public class MyTrackBarEdit : TrackBarEdit
    {

        public MyTrackBarEdit() : base()
        {

        }

        /// <summary>
        ///   Swallows the arrow keys so they do not change the value.
        /// </summary>
        /// <param name="e">The System.Windows.Input.KeyEventArgs that contains the event data.</param>
        protected override void OnPreviewKeyDown(KeyEventArgs e)
        {
            // Arrow keys are marked handled at the preview stage, so the bubbling key handling
            // never sees them.
            if (e.Key == Key.Left || e.Key == Key.Right || e.Key == Key.Up || e.Key == Key.Down)
            {
                e.Handled =  true;
            }
        }

        /// <summary>
        ///   Called before the PreviewMouseWheel event occurs. 
        /// </summary>
        /// <param name="e">
        ///   An System.Windows.Input.MouseWheelEventArgs
        ///   that contains the event data.
        /// </param>
        protected override void OnPreviewMouseWheel(MouseWheelEventArgs e)
        {
        }

        /// <summary>
        /// Empty overrides skip base handling for key-down and keyboard-focus events.
        /// </summary>
        protected override void OnKeyDown(KeyEventArgs e)
        {
        }

        protected override void OnGotKeyboardFocus(KeyboardFocusChangedEventArgs e)
        {
            
        }
    }
}
