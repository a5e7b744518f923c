/*
 * A custom modal message box with a static API. Every Show overload funnels into the four-argument
 * Show, which builds a new window, keeps it in a static field, sets its buttons and icon, and
 * blocks in ShowDialog. The clicked button's handler writes the answer into a static result field
 * and closes the window, and Show then returns that field. Because the window and the result live
 * in static fields, one box is expected to be open at a time.
 */
using System;
using System.Windows.Media.Imaging;
using System.Windows;


namespace AppControls
{
    public partial class WpfMessageBox : Window
    {
        /// <summary>
        /// Points to the box currently being built or shown, so the static helpers can reach its
        /// controls; it is cleared after a button click.
        /// </summary>
        static WpfMessageBox _messageBox;

        public WpfMessageBox()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Stays No when the window is closed without a button, for example through its title bar.
        /// </summary>
        static MessageBoxResult _result = MessageBoxResult.No; // Default Close button operation

        /// <summary>
        /// Maps each MessageBoxType to a button set and an icon. Any other value returns No without
        /// showing a window.
        /// </summary>
        public static MessageBoxResult Show(string caption, string msg, MessageBoxType type)
        {
            switch (type)
            {
                case MessageBoxType.ConfirmationWithYesNo:
                    return Show(caption, msg, MessageBoxButton.YesNo, MessageBoxImage.Question);
                case MessageBoxType.ConfirmationWithYesNoCancel:
                    return Show(caption, msg, MessageBoxButton.YesNoCancel, MessageBoxImage.Question);
                case MessageBoxType.Information:
                    return Show(caption, msg, MessageBoxButton.OK, MessageBoxImage.Information);
                case MessageBoxType.Error:
                    return Show(caption, msg, MessageBoxButton.OK, MessageBoxImage.Error);
                 case MessageBoxType.Warning:
                    return Show(caption, msg, MessageBoxButton.OK, MessageBoxImage.Warning);
                default:
                    return MessageBoxResult.No;
            }
        }

        public static MessageBoxResult Show(string msg, MessageBoxType type)
        {
            return Show(string.Empty, msg, type);
        }

        public static MessageBoxResult Show(string msg)
        {
            return Show(string.Empty, msg, MessageBoxButton.OK, MessageBoxImage.None);
        }

        public static MessageBoxResult Show(string caption, string text)
        {
            return Show(caption, text, MessageBoxButton.OK, MessageBoxImage.None);
        }


        public static MessageBoxResult Show(string caption, string text, MessageBoxButton button)
        {
            return Show(caption, text, button, MessageBoxImage.None);
        }

        public static MessageBoxResult Show(string caption, string text, MessageBoxButton button, MessageBoxImage image)
        {
            // A fresh window each call, because a WPF window cannot be shown again after it has
            // been closed.
            _messageBox = new WpfMessageBox();
            _messageBox.txtMessageText.Text = text;
            _messageBox._caption.Text = caption;

            // Configures button operation based on the specified value to display the button.

            SetButtonState(button);


            // Configures image based on the specified value to display image on messageBox.

            SetImage(image);

            // Resets the result, because the static field still holds the previous box's answer.
            _result = MessageBoxResult.No;

            // Blocks until the window closes, so the value returned next reflects the user's
            // choice.
            _messageBox.ShowDialog();

            // Will return the result of the MessageBox. i.e.,the button user clicked.

            return _result;

        }


        /// <summary>
        /// Collapses the buttons that are not in the requested set and focuses the safest one: OK
        /// alone gets OK, OKCancel and YesNoCancel get Cancel, and YesNo gets No. Any other value
        /// leaves all four buttons visible.
        /// </summary>
        private static void SetButtonState(MessageBoxButton messageBoxButtons)
        {
            switch (messageBoxButtons)
            {
                case MessageBoxButton.OK:
                    _messageBox._cancel.Visibility = Visibility.Collapsed;
                    _messageBox._no.Visibility = Visibility.Collapsed;
                    _messageBox._yes.Visibility = Visibility.Collapsed;
                    _messageBox._ok.Focus();
                    break;
                case MessageBoxButton.OKCancel:
                    _messageBox._no.Visibility = Visibility.Collapsed;
                    _messageBox._yes.Visibility = Visibility.Collapsed;
                    _messageBox._cancel.Focus();
                    break;
                case MessageBoxButton.YesNo:
                    _messageBox._ok.Visibility = Visibility.Collapsed;
                    _messageBox._cancel.Visibility = Visibility.Collapsed;
                    _messageBox._no.Focus();
                    break;
                case MessageBoxButton.YesNoCancel:
                    _messageBox._ok.Visibility = Visibility.Collapsed;
                    _messageBox._cancel.Focus();
                    break;
            }
        }


        /// <summary>
        /// Each known icon loads a PNG by name. None, or any other value, collapses the image area
        /// instead.
        /// </summary>
        private static void SetImage(MessageBoxImage messageBoxImage)
        {
            switch (messageBoxImage)
            {
                case MessageBoxImage.Warning:
                    _messageBox.SetImageUri("Warning");
                    break;
                case MessageBoxImage.Question:
                    _messageBox.SetImageUri("Questioning");
                    break;
                case MessageBoxImage.Information:
                    _messageBox.SetImageUri("Information");
                    break;
                case MessageBoxImage.Error:
                    _messageBox.SetImageUri("Error");
                    break;
                default:
                    _messageBox._msgBoxImage.Visibility = Visibility.Collapsed;
                    break;
            }

        }




        /// <summary>
        /// Shared click handler for all four buttons; the result is picked by comparing the sender
        /// with each button.
        /// </summary>
        private void Button_Click(object sender, RoutedEventArgs e)
        {
            if(sender == _ok)
                _result = MessageBoxResult.OK;
            else if (sender == _yes)
                _result = MessageBoxResult.Yes;
            else if (sender == _no)
                _result = MessageBoxResult.No;
            else if (sender == _cancel)
                _result = MessageBoxResult.Cancel;
            else
                _result = MessageBoxResult.None;
            

            // The static reference and this handler's window are the same instance, because Show
            // sets it just before ShowDialog.
            _messageBox.Close();
            _messageBox = null;
        }



        private void SetImageUri(string type)
        {
            // "Warning" becomes "/AppControls;component/Images/Warning.png". Question uses the file name
            // "Questioning".
            var uriString = string.Format(@"/AppControls;component/Images/" + @"{0}.png", type);

            // RelativeOrAbsolute accepts this leading-slash resource path without requiring a full
            // pack URI.
            var iconUri = new Uri(uriString, UriKind.RelativeOrAbsolute);

            _msgBoxImage.Source = new BitmapImage(iconUri);

        }
    }
}
