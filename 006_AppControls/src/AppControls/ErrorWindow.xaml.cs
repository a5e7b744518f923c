/*
 * Shows a modal, themed message dialog whose button set depends on a MsgBoxBtnType and reports the
 * user's choice through the public lcResult field. The constructor does all the work: it fills the
 * text, picks the visible buttons and calls ShowDialog, so it only returns after the window
 * closes. Each click handler stores a Result, sets DialogResult and closes. Focus handlers keep
 * each button's Tag in step with its focus.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using DevExpress.Xpf.Core;
using System.Diagnostics;

namespace AppControls
{
    /// <summary>
    /// Interaction logic for ErrorWindow.xaml
    /// </summary>
    public partial class ErrorWindow : Window
    {
        /// <summary>
        /// Aliases such as OK and btnOK share Ok's value, so comparing with any spelling matches; a
        /// switch cannot list two spellings of one value as separate cases.
        /// </summary>
        public enum Result
        {
            Yes,
            No,
            Cancel,
            Open,
            Ok,
            // results the screens test for that this window never gives
            Action0, BTN1, Btn1, Confirm, Continue, Custom, Download, Help, Left, MSG_FOLDER, None,
            OKandOpen, OkFocus, OpenFile, OpenFolder, Open_File, PositiveResult, RetBtn4, Right, Save,
            Success, TabEmail, UnZip, Yes1, YesAll, btnOpenFolder, btnSave, btnStartFile, All,
            // the screens' spellings of the results above
            BtnYes = Yes, MSG_YES = Yes, NO = No, NoBtn = No, OK = Ok, OKButton = Ok, YES = Yes,
            _Ok = Ok, btnOK = Ok, btnYes = Yes, mrYes = Yes, ok = Ok, yes = Yes
        }

        public delegate void ResultEventHandler(Result result);
        public event ResultEventHandler GetResult;

        /// <summary>
        /// Stays No if the window is closed without any button, for example from its title bar.
        /// </summary>
        public Result lcResult = Result.No;

        /// <summary>
        /// When both message and errorDetails are null or whitespace, nothing is shown and the
        /// constructor returns at once with lcResult still No.
        /// </summary>
        public ErrorWindow(string message, string wndTitle, MsgBoxBtnType vButtonType, string errorDetails)
        {
            this.InitializeComponent();

            if (!string.IsNullOrWhiteSpace(message) || !string.IsNullOrWhiteSpace(errorDetails))
            {
                // The resource key is built from the current theme name: theme "X" gives
                // "DialogVisualStyle_X". The cast throws if that resource is not a
                // SolidColorBrush.
                this.grid1.Background = (SolidColorBrush)Application.Current.Resources["DialogVisualStyle_" + ThemeManager.ApplicationThemeName];
                this.WindowStartupLocation = WindowStartupLocation.CenterScreen;
                this.SizeToContent = System.Windows.SizeToContent.WidthAndHeight;
                this.ResizeMode = System.Windows.ResizeMode.CanResize;

                // Needs more than three characters, so a message of exactly "G2W" is kept. Replace
                // removes every occurrence, not only the prefix: "G2WA G2W" becomes "A ".
                if (message != null && message.Length > 3 && message.Substring(0, 3) == "G2W")
                    message = message.Replace("G2W", "");
                if (message != null && message.Length > 3 && message.Substring(0, 3) == "R2W")
                    message = message.Replace("R2W", "");

                txtErrorMessage.Text = message;
                txtErrorWindowTitle.Text = wndTitle;
                errorDetailsTextBlock.Text = errorDetails;

                // All four are collapsed first, so each case below only reveals what its type
                // needs; a type not listed in the switch shows none of them.
                this.stpOk.Visibility = this.btnYesOk.Visibility =
                    this.stpYesDefault.Visibility = this.stpBottomClose.Visibility = Visibility.Collapsed;

                switch (vButtonType)
                {
                    case MsgBoxBtnType.Ok:
                        btnYesOkTextReplace.Text = "OK";
                        this.btnYesOk.Visibility = Visibility.Visible;
                        break;

                    case MsgBoxBtnType.OkOpen:
                        btnYesOkTextReplace.Text = "OK";
                        this.btnYesOk.Visibility = Visibility.Visible;
                        this.stpOk.Visibility = Visibility.Visible;
                        break;
                    
                    case MsgBoxBtnType.OkCancel:
                        btnYesOkTextReplace.Text = "OK";
                        this.btnYesOk.Visibility = Visibility.Visible;
                        this.stpBottomClose.Visibility = Visibility.Visible;
                        break;

                    // The label text is not set here, so the Yes variants keep whatever
                    // btnYesOkTextReplace already holds.
                    case MsgBoxBtnType.YesNo:
                        this.btnYesOk.Visibility = Visibility.Visible;
                        this.stpYesDefault.Visibility = Visibility.Visible;
                        break;

                    case MsgBoxBtnType.YesNoCancel:
                        this.btnYesOk.Visibility = Visibility.Visible;
                        this.stpYesDefault.Visibility = Visibility.Visible; 
                        this.stpBottomClose.Visibility = Visibility.Visible;
                        break;
                }
                ;

                // Focusing is queued on the dispatcher because the window is not shown yet; the
                // queued call runs once ShowDialog's message loop starts.
                Dispatcher.BeginInvoke((Action)(() =>
                {
                    // User can then press enter on keyboard rather then push the OK button
                    btnYesOk.Focus();
                }));

                // ShowDialog blocks here until a handler closes the window, so callers read
                // lcResult right after construction.
                this.Owner = Application.Current.MainWindow;
                bool? result = ShowDialog();
            }
        }

        /// <summary>
        /// Tag is true while the button has focus and false after it loses it; the same pattern
        /// repeats for Open, Cancel and No.
        /// </summary>
        private void OKButton_GotFocus(object sender, RoutedEventArgs e)
        {
            btnYesOk.Tag = true;
        }

        private void OKButton_LostFocus(object sender, RoutedEventArgs e)
        {
            btnYesOk.Tag = false;
        }

        private void OpenButton_GotFocus(object sender, RoutedEventArgs e)
        {
            btnOpen.Tag = true;
        }

        private void OpenButton_LostFocus(object sender, RoutedEventArgs e)
        {
            btnOpen.Tag = false;
        }

        private void CancelButton_GotFocus(object sender, RoutedEventArgs e)
        {
            btnCancel.Tag = true;
        }

        private void CancelButton_LostFocus(object sender, RoutedEventArgs e)
        {
            btnCancel.Tag = false;
        }

        private void btnNo_GotFocus(object sender, RoutedEventArgs e)
        {
            btnNo.Tag = true;
        }

        private void btnNo_LostFocus(object sender, RoutedEventArgs e)
        {
            btnNo.Tag = false;
        }

        /// <summary>
        /// DialogResult is false here as for No and Cancel, so only lcResult tells Open apart.
        /// Setting DialogResult on a modal window already ends ShowDialog.
        /// </summary>
        private void btnOpen_Click(object sender, RoutedEventArgs e)
        {
            lcResult = Result.Open;
            this.DialogResult = false;
            this.Close();
        }

        /// <summary>
        /// Records the same Cancel result as btnCancel_Click.
        /// </summary>
        private void CloseButton_Click(object sender, RoutedEventArgs e)
        {
            lcResult = Result.Cancel;
            this.DialogResult = false;
            this.Close();
        }

        static bool IsRunningUnderDebugOrLocalhost
        {
            get
            {
                bool isUnderDebug = false;
                bool isLocalHost = false;

                isUnderDebug = Debugger.IsAttached;

                string url = "";
                isLocalHost = (url.Contains("localhost") || url.Contains("uat-localhost") || url.Contains("localhost.example"));

                return ( isUnderDebug || isLocalHost);
            }
        }

        /// <summary>
        /// Returns only the exception's Message, without stack trace or inner exceptions.
        /// </summary>
        private static string LogException(Exception exception)
        {
            return exception.Message;
        }

        /// <summary>
        /// The only handler that gives DialogResult true. It records Yes even when the button reads
        /// "OK", never Ok.
        /// </summary>
        private void btnYesOk_Click(object sender, RoutedEventArgs e)
        {
            lcResult = Result.Yes;
            this.DialogResult = true;
            this.Close();
        }

        private void btnNo_Click(object sender, RoutedEventArgs e)
        {
            lcResult = Result.No;
            this.DialogResult = false;
            this.Close();
        }

        private void btnCancel_Click(object sender, RoutedEventArgs e)
        {
            lcResult = Result.Cancel;
            this.DialogResult = false;
            this.Close();
        }

        private void btnCopyError_Click(object sender, RoutedEventArgs e)
        {
            // Copies only the main message; errorDetails is not included.
            Clipboard.SetText(txtErrorMessage.Text);
        }
    }
}
