/*
 * Event data that carries a Canvas standing for the button that raised the event. The property has
 * a public setter, so a handler can read the Canvas or replace it after construction.
 */
using System;
using System.Windows.Controls;

namespace AppControls
{
    public class BasicButtonArgs : EventArgs
    {
        

        private Canvas _OriginalButton;

        //CONST...............................................
        public BasicButtonArgs(Canvas vOriginalButton)
        {
            OriginalButton = vOriginalButton;
        }
        //PROP...............................................

        public Canvas OriginalButton
        {
            get
            {
                return _OriginalButton;
            }
            set
            {
                _OriginalButton = value;
            }
        }
       
    }
}
