/*
 * Drives an animated login panel through a few visual states. Callers pass a LoginState to
 * LoginWindowState, which toggles the visibility, opacity and margins of named panels and
 * rectangles and starts storyboards taken from the control's resources. Logging out raises
 * LogoutComplete, and once LoggedOutAnimation finishes it rebuilds the login layout and replays
 * LoadingAnimation. Logging in runs LoggedInAnimation, whose completion handler reshapes the
 * layout and raises LogonComplete. Validation handlers require a non-blank user name and password,
 * and Dispose detaches handlers and nulls the named elements, so it must be the last call made on
 * the control.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;
using DevExpress.Xpf.Editors;
using System.Windows.Input;
using AppControls;

namespace FenraTo
{
    public partial class LoginControl : UserControl, IDisposable
    {
        public LoginControl()
        {
            InitializeComponent();
            Txt_UserName.Focus();

            Loaded += UserControl1_Loaded;
        }

        /// <summary>
        /// Login Window States
        /// </summary>
        public enum LoginState
        {
            Loading = 0,
            Login = 1,
            LoggedIn = 2,
            /// <summary>
            /// UnAuthenticated has no branch in LoginWindowState, so passing it leaves the view
            /// unchanged.
            /// </summary>
            UnAuthenticated = 3,
            Logout = 4,
            Error = 5
        }

        #region Event Handler

        /// <summary>
        /// Login Complete Delegate
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public delegate void LogonHandler(object sender, EventArgs e);

        /// <summary>
        /// Login Complete Event
        /// </summary>
        public event EventHandler LogonComplete;

        /// <summary>
        /// Logout Complete Delegate
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public delegate void LogoutHandler(object sender, EventArgs e);

        /// <summary>
        /// Logout Complete Event
        /// </summary>
        public event EventHandler LogoutComplete;

        #endregion

        void UserControl1_Loaded(object sender, RoutedEventArgs e)
        {
            
        }
        /// <summary>
        /// Login Window State
        /// </summary>
        /// <param name="vLoginState"></param>
        public void LoginWindowState(LoginState vLoginState)
        {
            // Only one branch runs per call; Loading collapses the login panel and rectangles so
            // that only the progress bar shows.
            if (vLoginState == LoginState.Loading) // Loading the Login Window
            {
                Stk_Main.VerticalAlignment = VerticalAlignment.Center;
                Stk_Login.Visibility = Visibility.Collapsed;
                Rec_hori2.Visibility = Visibility.Collapsed;
                Rec_hori1.Visibility = Visibility.Collapsed;
                Rec_verticle.Visibility = Visibility.Collapsed;
                Stk_ProgressBar.Visibility = Visibility.Visible;
            }
            else if (vLoginState == LoginState.Login) // Start The Login Window Animation
            {
                // Every storyboard lookup here relies on its resource key existing; a missing key,
                // or one nulled by Dispose, gives null and Begin then throws.
                Storyboard btn_Storyboard = (Storyboard)TryFindResource("LoadingAnimation");
                btn_Storyboard.Begin();
            }
            else if (vLoginState == LoginState.Logout) // Start The Logout Window Animation
            {
                // The whole logout sequence, animation included, is skipped when nothing
                // subscribes to LogoutComplete.
                if (LogoutComplete != null)
                {
                    RoutedEventArgs args = new RoutedEventArgs();
                    // Listeners receive the boxed LoginState.Logout value as sender and an empty
                    // RoutedEventArgs, not this control.
                    LogoutComplete(LoginState.Logout, args);

                    Storyboard li_Storyboard = (Storyboard)TryFindResource("LoggedOutAnimation");

                    // The completion handler is attached before Begin so the end of the animation
                    // cannot be missed.
                    li_Storyboard.Completed += LoggedOutAnimation_Completed;

                    li_Storyboard.Begin();
                }
            }
            else if (vLoginState == LoginState.LoggedIn) // Login Window Animation Completed, Show Login Detail and start the Company List Animation
            {
                // These elements are zeroed before they are made visible, so they start hidden
                // when shown instead of appearing at full opacity before the animation runs.
                Rec_verticle.Opacity = 0;
                Rec_hori2.Opacity = 0;
                Stk_LoggedIn.Opacity = 0;

                Stk_ProgressBar.Visibility = Visibility.Collapsed;
                Rec_verticle.Visibility = Visibility.Visible;
                Rec_hori2.Visibility = Visibility.Visible;
                Stk_LoggedIn.Visibility = Visibility.Visible;

                // Dispose detaches LoggedInAnimation_Completed_1 from this storyboard, and that
                // handler calls LogonComplete without a null check.
                Storyboard li_Storyboard = (Storyboard)TryFindResource("LoggedInAnimation");

                li_Storyboard.Begin();

            }
            else if (vLoginState == LoginState.Error) // Show Error Message
            {
                Stk_ProgressBar.Visibility = Visibility.Collapsed;
                Storyboard li_Storyboard = (Storyboard)TryFindResource("ShowErrorAnimation");
                li_Storyboard.Begin();
            }
        }

        /// <summary>
        /// Start the Main Window Animation after Logout Complete Animation Over
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void LoggedOutAnimation_Completed(object sender, EventArgs e)
        {
            // The handler removes itself to match the += in the Logout branch, so repeated logouts
            // don't pile up extra runs of this method.
            Storyboard li_Storyboard = (Storyboard)TryFindResource("LoggedOutAnimation");
            li_Storyboard.Completed -= LoggedOutAnimation_Completed;

            Stk_Main.VerticalAlignment = VerticalAlignment.Bottom;
            Stk_ProgressBar.Visibility = Visibility.Collapsed;
            Stk_Login.Visibility = Visibility.Visible;
            Rec_hori2.Visibility = Visibility.Visible;
            Rec_hori1.Visibility = Visibility.Visible;
            Rec_hori0.Visibility = Visibility.Visible;
            Rec_verticle.Visibility = Visibility.Visible;

            Stk_Password.Opacity = 0;
            Stk_UserName.Opacity = 0;
            Grid_Operations.Opacity = 0;
            Rec_hori2.Opacity = 0;
            Rec_hori1.Opacity = 0;
            Rec_verticle.Opacity = 0;

            // This undoes the layout set by LoggedInAnimation_Completed_1: for example,
            // Rec_verticle goes from a -110 top margin and height 107 back to -140 and 140.
            Stk_Main.Margin = new Thickness(0, 0, 0, 0);
            Rec_verticle.Margin = new Thickness(0, -140, 0, 0);
            Rec_verticle.Height = 140;
            Rec_hori0.Margin = new Thickness(-190, 62, 0, 0);
            Rec_hori2.Margin = new Thickness(-190, 135, 0, 0);

            // Replaying LoadingAnimation brings the login fields back after they were zeroed
            // above.
            Storyboard btn_Storyboard = (Storyboard)TryFindResource("LoadingAnimation");
            btn_Storyboard.Begin();
        }

        #region Validation
        private void Txt_UserName_Validate(object sender, ValidationEventArgs e)
        {
            // Convert.ToString(null) gives an empty string, so null, "" and "   " all fail this
            // check.
            if (String.IsNullOrWhiteSpace(Convert.ToString(e.Value)))
            {
                e.IsValid = false;
                e.ErrorContent = "Username is Required";
            }
            else
            {
                e.IsValid = true;
                // Clearing ErrorContent removes a message left by an earlier failed check.
                e.ErrorContent = null;
            }
        }
        private void Txt_Password_Validate(object sender, ValidationEventArgs e)
        {
            if (String.IsNullOrWhiteSpace(Convert.ToString(e.Value)))
            {
                e.IsValid = false;
                e.ErrorContent = "Password is Required";
            }
            else
            {
                e.IsValid = true;
                e.ErrorContent = null;
            }
        }
        #endregion

        #region Events

        private void Border_MouseLeftButtonUp(object sender, MouseButtonEventArgs e)
        {
            // Dismissing the error also runs the Logout state, so the login layout is rebuilt only
            // when LogoutComplete has subscribers.
            Storyboard li_Storyboard = (Storyboard)TryFindResource("HideErrorAnimation");
            li_Storyboard.Begin();

            LoginWindowState(LoginState.Logout);

            Txt_UserName.Focus();
        }
        private void TxtErrTxt_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            // A null Tag becomes an empty string, giving a blank message box.
            MessageBox.Show(Convert.ToString(TxtErrTxt.Tag));
        }
        private void btn_LoginOut_Click(object sender, RoutedEventArgs e)
        {
            LoginWindowState(LoginState.Logout);
        }
        public void Login_Click()
        {
            // This guard is needed because the LoggedIn path ends in
            // LoggedInAnimation_Completed_1, which invokes LogonComplete without checking for
            // subscribers.
            if (LogonComplete != null)
            {
                LoginWindowState(LoginState.LoggedIn);

            }
        }
        private void Txt_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            // The length cap applies unless the key is Return while LogonComplete has a
            // subscriber; for example, with 31 characters already typed, any other key is marked
            // handled.
            if (e.Key != Key.Return || LogonComplete == null)
            {
                TextEdit Txt = sender as TextEdit;
                if (Txt != null)
                {
                    if (!string.IsNullOrWhiteSpace(Txt.Text))
                    {
                        if (Txt.Text.Length > 30)
                        {
                            e.Handled = true;
                        }
                    }
                }
            }
        }
        void LoggedInAnimation_Completed_1(object sender, EventArgs e)
        {
            Stk_Main.VerticalAlignment = VerticalAlignment.Center;
            // This moves the stack to a compact, centered post-login position, with a 5 left
            // margin and a -20 top margin.
            Stk_Main.Margin = new Thickness(5, -20, 0, 0);
            Stk_Login.Visibility = Visibility.Collapsed;
            Rec_hori0.Visibility = Visibility.Collapsed;
            Rec_hori2.Visibility = Visibility.Collapsed;
            
            Rec_hori1.Visibility = Visibility.Visible;
            Rec_verticle.Visibility = Visibility.Visible;

            Rec_verticle.Margin = new Thickness(0, -110, 0, 0);
            Rec_verticle.Height = 107;

            // Sender and args are both null, and this throws NullReferenceException if
            // LogonComplete has no subscribers.
            LogonComplete(null, null);
        }

        #endregion

        private void btn_Forgot_Click(object sender, RoutedEventArgs e)
        {
            // The flyout opens only when a user name is typed, because that name is copied into
            // the forgot-password control's txtUserID.
            if (!string.IsNullOrWhiteSpace(Txt_UserName.Text))
            {
                flyForgetPassword.VerticalOffset = 80;
                frgtPswd.txtUserID.Text = Txt_UserName.Text;
                flyForgetPassword.StaysOpen = true;
                flyForgetPassword.IsOpen = true;
            }
            else
            {
                MyMessageHelper.ShowMessage("Enter User ID to Start Forget Password process.", null);
            }
        }

        /// <summary>
        /// After this runs, the named element fields and animation resources are null, so any later
        /// LoginWindowState call or event handler would throw.
        /// </summary>
        public void Dispose()
        {
            Txt_UserName.KeyDown -= Txt_KeyDown;
            Txt_UserName.Validate -= Txt_UserName_Validate;
            btn_LoginOut.Click -= btn_LoginOut_Click;
            Txt_Password.KeyDown -= Txt_KeyDown;
            Txt_Password.Validate -= Txt_Password_Validate;
            TxtErrTxt.MouseLeftButtonUp -= TxtErrTxt_MouseLeftButtonDown;
            brdrError.MouseLeftButtonUp -= Border_MouseLeftButtonUp;
            // The storyboards are fetched here because the Resources entries are set to null
            // further down, after which lookups would fail.
            Storyboard li_StoryboardOut = (Storyboard)TryFindResource("LoggedOutAnimation");
            li_StoryboardOut.Completed -= LoggedOutAnimation_Completed;

            Storyboard li_StoryboardIn = (Storyboard)TryFindResource("LoggedInAnimation");
            li_StoryboardIn.Completed -= LoggedInAnimation_Completed_1;

            Rec_verticle = Rec_hori1 = Rec_hori0 = Rec_hori2 = null;
            TextWelcome.Text = TextUserName.Text = null; TextWelcome = TextUserName = null;

            if (Cbo_FinYear != null)
            {
                Cbo_FinYear.ItemTemplate = null;
                Cbo_FinYear.DataContext = null;
                Cbo_FinYear.ItemsSource = null;
                Cbo_FinYear.DisplayMember = null;
                Cbo_FinYear.ValueMember = null;
                Cbo_FinYear.SelectedItem = null;
                Cbo_FinYear = null;
            }
           
            LabelBackground.Data = null; LabelBackground = null;
            Txt_UserName.Text = null; Txt_UserName = null;
            FinYearBackground.Data = null; FinYearBackground = null;
            PasswordBackground.Data = null; PasswordBackground = null;
            Txt_Password = null; TxtErrTxt = null;
            btn_Login.Style = btn_LogOut.Style = null;
            btn_Login = btn_LogOut = null;
            brdrError = null;
            textBox1.Text = null; textBox1 = null;
            Stk_ProgText.Text = null; Stk_ProgText = null;
            Stk_ProgressBar.Children.Clear(); Stk_ProgressBar = null;
            Stk_UserName.Children.Clear(); Stk_UserName = null;
            // Overwriting the entries with null drops the control's references to the storyboards.
            Resources["LoadingAnimation"] = null; Resources["LoggedInAnimation"] = null; Resources["LoggedOutAnimation"] = null;
            Resources["ShowErrorAnimation"] = null; Resources["HideErrorAnimation"] = null;

            Stk_Main.Children.Clear(); Stk_Main = null;
            LayoutRoot.Children.Clear(); LayoutRoot = null;
        }
    }
}
