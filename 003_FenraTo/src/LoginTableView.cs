/*
 * Extends the DevExpress grid TableView so outside code can observe each key press through an
 * event before the view's own preview handling runs.
 */
using DevExpress.Xpf.Grid;
using System;
using System.Windows.Input;

namespace FenraTo
{
    public class PreviewKeyPressedArgs : EventArgs
    {
        public PreviewKeyPressedArgs(KeyEventArgs vKeyEventArgs)
        {
            this.KeyEventArgs = vKeyEventArgs;
        }

        public KeyEventArgs KeyEventArgs { get; set; }
    }

    public class LoginTableView : TableView
    {
        public event EventHandler<PreviewKeyPressedArgs> PreviewKeyPressed;

        protected override void OnPreviewKeyDown(KeyEventArgs e)
        {
            if (PreviewKeyPressed != null)
            {
                // Subscribers receive the same KeyEventArgs before base.OnPreviewKeyDown processes
                // it.
                this.PreviewKeyPressed(this, new PreviewKeyPressedArgs(e));
            }

            base.OnPreviewKeyDown(e);
        }
    }
}
