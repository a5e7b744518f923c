/*
 * Declares a key-down handler delegate taking a sender and WPF key event arguments.
 */
using System;
using System.Windows.Input;

namespace AppControls
{
    public delegate void PreviewKeyDownEventHandlerView(Object sender, KeyEventArgs e);
}
