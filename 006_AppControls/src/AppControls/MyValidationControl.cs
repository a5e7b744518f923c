using System.Windows;
using System.Windows.Controls;

namespace AppControls
{
    /// <summary>
    /// The single-error hint BaseControl places under its input area. Written from its callers
    /// (BaseControl, MyValidationPanel, EvraNex); the original control is not in the source. While
    /// IsOpen is set (the validation panel is showing every error), ShowValidationControl only
    /// keeps the message and leaves the hint hidden.
    /// </summary>
    public class MyValidationControl : ContentControl
    {
        readonly TextBlock mMessage = new TextBlock();

        public MyValidationControl()
        {
            Content = mMessage;
        }

        public bool IsOpen { get; set; }

        public void ShowValidationControl(string vMessage)
        {
            mMessage.Text = vMessage;
            if (!IsOpen)
                Visibility = Visibility.Visible;
        }

        public void HideValidationControl()
        {
            Visibility = Visibility.Collapsed;
        }

        public void SetErrorMessage(string vMessage)
        {
            mMessage.Text = vMessage;
        }

        public void ClearAndSetMessage()
        {
            mMessage.Text = string.Empty;
        }
    }
}
