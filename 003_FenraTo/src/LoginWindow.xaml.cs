/*
 * Signs a user in against the add-on service, lists the firms the server returns for that user by
 * financial year, and when a firm is chosen copies its settings into App and the CurrentCompany
 * and CurrentUser holders before putting a new MenuPage in its place. Control runs Login, then
 * GetFirmDetailsAsync, then the completion handler that fills the year combo, then the disclaimer
 * (skipped on relogin), LoginBox.Login_Click, LogonComplete showing the firm grid, and finally
 * CompanySelected. mFirms is the table shared by the year combo, the grid filter and logout.
 * mClient is held only while a firm-details call runs, so Dispose can abort it. Forgot-password
 * works in two steps on one flyout, switched by its header text.
 */
using System;
using System.Data;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using FenraTo.AddonProxy;
using FenraTo.LoginWin;

namespace FenraTo
{
    /// <summary>
    /// The login view: LoginBox takes the user name and password, the server's firm details
    /// (AddonService GetFirmDetails, which reads the user from the Identity header) bring the
    /// report-server address and the list of firms the user may open, the disclaimer must be
    /// accepted, and the chosen firm's row sets the firm, financial year, data string, database id
    /// and licence code and date. Then the menu page replaces this view (or the menu page that
    /// hosts it, for a firm change or a new login after a session time-out).
    /// </summary>
    public partial class LoginWindow : UserControl, IDisposable
    {
        /// <summary>
        /// The running App; its gc* fields are written in step with the CurrentCompany and
        /// CurrentUser values, so both copies agree after a login.
        /// </summary>
        App app = (App)Application.Current;
        /// <summary>
        /// Menu page this view was opened from. It is null for the first login, and then
        /// OpenMenuPage removes this control itself instead.
        /// </summary>
        MenuPage mMenuPage = null;
        /// <summary>
        /// When true, the Log Out button returns at once, so a view opened from the menu cannot end
        /// the session from here.
        /// </summary>
        bool mIsFromMenu = false;
        /// <summary>
        /// When true, a successful firm-details reply goes straight to Login_Click and no
        /// disclaimer is shown.
        /// </summary>
        bool mIsRelogin = false;
        /// <summary>
        /// Client of the firm-details call in flight. Login sets it and the completion handler
        /// clears it, so a non-null value at Dispose means a call is still running and must be
        /// aborted.
        /// </summary>
        AddonServiceClient mClient = null;
        /// <summary>
        /// Every firm row the server returned for the user. It stays null until a firm-details call
        /// succeeds and is null again after logout; the year handler does nothing while it is null.
        /// </summary>
        DataTable mFirms = null;

        public LoginWindow()
        {
            InitializeComponent();
            // Each subscription here has a matching removal in Dispose; keep the two lists in step
            // when adding a handler.
            LoginBox.btn_Login.Click += btn_Login_Click;
            LoginBox.Txt_Password.KeyDown += Txt_Password_KeyDown;
            LoginBox.btn_LogOut.Click += btn_LogOut_Click;
            LoginBox.LogonComplete += LoginBox_LogonComplete;
            LoginBox.LogoutComplete += LoginBox_LogoutComplete;
            LoginBox.Cbo_FinYear.EditValueChanged += Cbo_FinYear_EditValueChanged;
            LoginBox.frgtPswd.ForgetPasswordProceed_Click += frgtPswd_ForgetPasswordProceed_Click;
            LoginBox.frgtPswd.ForgetPasswordCancel_Click += frgtPswd_ForgetPasswordCancel_Click;
            WelcomeBox.CompanySelected += WelcomeBox_CompanySelected;
            WelcomeBox.DgvCompanyListView.RowDoubleClick += DgvCompanyListView_RowDoubleClick;
            WelcomeBox.DgvCompanyListView.PreviewKeyPressed += DgvCompanyListView_PreviewKeyPressed;
        }

        /// <summary>
        /// Login view hosted by a menu page (firm change, or a new login after the session
        /// ended); the chosen firm opens a new menu page in place of vMenuPage.
        /// </summary>
        public LoginWindow(MenuPage vMenuPage, bool vIsFromMenu, bool vIsRelogin)
            : this()
        {
            mMenuPage = vMenuPage;
            mIsFromMenu = vIsFromMenu;
            mIsRelogin = vIsRelogin;
            // Fills the user name from the session, so a relogin or firm change needs only the
            // password.
            LoginBox.Txt_UserName.Text = app.gcUserid;
        }

        void Txt_Password_KeyDown(object sender, KeyEventArgs e)
        {
            // Enter in the password box submits, the same as the Login button.
            if (e.Key == Key.Return)
                Login();
        }

        void btn_Login_Click(object sender, RoutedEventArgs e)
        {
            Login();
        }

        private void Login()
        {
            // Both fields must hold non-blank text, or a message is shown and nothing is sent.
            if (string.IsNullOrWhiteSpace(LoginBox.Txt_UserName.Text) || string.IsNullOrWhiteSpace(LoginBox.Txt_Password.Password))
            {
                MyMessageHelper.ShowMessage("Enter User Name and Password.", null);
                return;
            }
            // The Identity header of every request carries these.
            app.gcUserid = CurrentUser.Userid = LoginBox.Txt_UserName.Text.Trim();
            app.gcUserPass = CurrentUser.UserPassword = LoginBox.Txt_Password.Password;
            // The Loading state lasts until the completion handler moves to Error or Logout, or
            // continues the login.
            LoginBox.LoginWindowState(LoginControl.LoginState.Loading);

            // A new client for each attempt. Its handler is removed in the callback, so a later
            // attempt gets no stale callback from this one.
            mClient = ServiceFactory.CreateAddonServiceClient();
            mClient.GetFirmDetailsCompleted += mClient_GetFirmDetailsCompleted;
            mClient.GetFirmDetailsAsync();
        }

        void mClient_GetFirmDetailsCompleted(object sender, GetFirmDetailsCompletedEventArgs e)
        {
            // Unhooking and nulling first means Dispose will not try to abort a call that has
            // already finished.
            mClient.GetFirmDetailsCompleted -= mClient_GetFirmDetailsCompleted;
            mClient = null;
            // A transport error in e.Error wins over an error string returned in p_Error. The
            // short message is shown, and the full text goes in Tag (for an exception, its
            // ToString with the stack).
            if (e.Error != null || !string.IsNullOrEmpty(e.p_Error))
            {
                string lcError = e.Error != null ? e.Error.Message : e.p_Error;
                LoginBox.TxtErrTxt.Text = lcError;
                LoginBox.TxtErrTxt.Tag = e.Error != null ? e.Error.ToString() : e.p_Error;
                LoginBox.LoginWindowState(LoginControl.LoginState.Error);
                return;
            }
            // When DeCompressor.Execute reports failure or gives no table, the box goes back to
            // Logout with no message.
            if (!DeCompressor.Execute<DataTable>(e.Result, e.Error, out mFirms) || mFirms == null)
            {
                LoginBox.LoginWindowState(LoginControl.LoginState.Logout);
                return;
            }
            // These values come from the same reply and hold for every firm, so they are set
            // before any firm is chosen.
            app.gcDllVersion = e.p_DllVersion;
            app.gcChatUri = CurrentCompany.ChatURI = e.ChatURI;
            CurrentCompany.ReportURI = e.ReportURI;
            CurrentCompany.NetTCPPort = e.NetTCPPort;
            CurrentCompany.address1 = e.RegAdd1;
            CurrentCompany.address2 = e.RegAdd2;
            CurrentCompany.CorrAddress1 = e.CorrAdd1;
            CurrentCompany.CorrAddress2 = e.CorrAdd2;
            CurrentUser.DuplexEnable = e.DuplexEnable;

            LoginBox.TextUserName.Text = app.gcUserid;
            // One entry per financial year of the firms, the latest first.
            DataTable loYears = new DataView(mFirms, string.Empty, "FinancialYear DESC", DataViewRowState.CurrentRows).ToTable(true, "FinancialYear");
            // The year column is both shown and used as the value, so EditValue is the year string
            // that the grid filter compares against.
            LoginBox.Cbo_FinYear.DisplayMember = LoginBox.Cbo_FinYear.ValueMember = "FinancialYear";
            LoginBox.Cbo_FinYear.ItemsSource = loYears.DefaultView;
            // Index 0 is the latest year because the "YYYY-YYYY" strings sort by start year. For
            // rows 2011-2012, 2012-2013 and 2012-2013 the list is 2012-2013 then 2011-2012, and
            // 2012-2013 is selected.
            LoginBox.Cbo_FinYear.SelectedIndex = 0;

            // A relogin skips the disclaimer, so only a fresh login must accept it.
            if (mIsRelogin)
                LoginBox.Login_Click();
            else
                ShowDisclaimer();
        }

        private void ShowDisclaimer()
        {
            // A new disclaimer is built each time. Login_Click runs only from its OK handler,
            // which also clears and hides it.
            DisclaimerWindow loDisclaimer = new DisclaimerWindow();
            loDisclaimer.OkClickEvent += (s, e1) =>
            {
                cntDisclaimer.Content = null;
                layDisclaimer.Visibility = Visibility.Collapsed;
                LoginBox.Login_Click();
            };
            cntDisclaimer.Content = loDisclaimer;
            layDisclaimer.Visibility = Visibility.Visible;
        }

        void Cbo_FinYear_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            // Guards calls made before any firms are loaded or after logout.
            if (mFirms == null)
                return;
            DataView loView = new DataView(mFirms);
            // Single quotes in the year are doubled so the filter expression stays valid;
            // 2012-2013 gives FinancialYear = '2012-2013'. A null EditValue becomes an empty
            // string and matches only rows with an empty year.
            loView.RowFilter = "FinancialYear = '" + Convert.ToString(LoginBox.Cbo_FinYear.EditValue).Replace("'", "''") + "'";
            WelcomeBox.DgvCompanyList.ItemsSource = loView;
        }

        void LoginBox_LogonComplete(object sender, EventArgs e)
        {
            // Reuses the year handler with null arguments, which it never reads, so the grid
            // matches the chosen year before it is shown.
            Cbo_FinYear_EditValueChanged(null, null);
            WelcomeBox.Visibility = Visibility.Visible;
            WelcomeBox.DgvCompanyList.Focus();
        }

        void DgvCompanyListView_RowDoubleClick(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
        {
            // Double-click and Enter only start WelcomeBox.Exit; the chosen row is read later, in
            // WelcomeBox_CompanySelected.
            WelcomeBox.Exit.Begin();
        }

        void DgvCompanyListView_PreviewKeyPressed(object sender, PreviewKeyPressedArgs e)
        {
            // Enter acts only when a row is current, so an empty grid ignores it.
            if (e.KeyEventArgs.Key == Key.Return && WelcomeBox.DgvCompanyList.CurrentItem != null)
                WelcomeBox.Exit.Begin();
        }

        /// <summary>
        /// The firm row sets what every screen and every request reads; a firm without a licence
        /// row value leaves lcLicVal empty, which opens no licensed menu.
        /// </summary>
        void WelcomeBox_CompanySelected(object sender, EventArgs e)
        {
            // With no current row nothing is changed and no menu page opens.
            DataRowView loRow = WelcomeBox.DgvCompanyList.CurrentItem as DataRowView;
            if (loRow == null)
                return;
            app.gcFirmnumber = CurrentCompany.Firmnumber = Convert.ToString(loRow["FirmNumber"]);
            app.gcTelnofen = CurrentCompany.Telnofen = Convert.ToString(loRow["TelnoFen"]);
            app.gcFinancialYear = CurrentCompany.FinancialYear = Convert.ToString(loRow["FinancialYear"]);
            // The year reads "2011-2012"; its dates are written day first, as the screens parse them.
            app.gcStartdate = app.gcGlobalStartdate = CurrentCompany.Startdate = CurrentCompany.GlobalStartdate = "01/04/" + CurrentCompany.FinancialYear.Substring(0, 4);
            // From 2011-2012 the start takes 2011 and the end takes characters 5 to 8, which are
            // 2012. A year string shorter than nine characters throws ArgumentOutOfRangeException
            // here. The working and Global copies get the same values.
            app.gcEnddate = app.gcGlobalEnddate = CurrentCompany.Enddate = CurrentCompany.GlobalEnddate = "31/03/" + CurrentCompany.FinancialYear.Substring(5, 4);
            app.gcDataString = CurrentUser.DataString = Convert.ToString(loRow["DataString"]);
            app.DBId = Convert.ToString(loRow["DBId"]);
            app.lcLicVal = Convert.ToString(loRow["lcLicVal"]);
            CurrentCompany.dLicencedt = Convert.ToString(loRow["dLicencedt"]);

            // The loading banner is shown before the view is swapped out.
            WelcomeBox.Stk_LoadingApplication.Visibility = Visibility.Visible;
            OpenMenuPage();
        }

        private void OpenMenuPage()
        {
            // Swaps out the hosting menu page when there is one, and otherwise this control. The
            // parent must be a Panel or the cast throws. The new MenuPage is added at the end of
            // Children after the old element is removed.
            FrameworkElement loOld = mMenuPage != null ? (FrameworkElement)mMenuPage : this;
            Panel loHost = (Panel)loOld.Parent;
            loHost.Children.Remove(loOld);
            loHost.Children.Add(new MenuPage());
        }

        /// <summary>
        /// Log out from the logged-in panel: the server is told and the login fields come back.
        /// </summary>
        void btn_LogOut_Click(object sender, RoutedEventArgs e)
        {
            // From a menu, logout is ignored completely.
            if (mIsFromMenu)
                return;
            AddonServiceClient loClient = ServiceFactory.CreateAddonServiceClient();
            // No completion handler is attached, so the screen resets at once whatever the server
            // answers.
            loClient.LogoutAsync(app.gcUserid);
            WelcomeBox.Visibility = Visibility.Collapsed;
            WelcomeBox.DgvCompanyList.ItemsSource = null;
            // Clearing mFirms makes the year handler do nothing until the next successful login.
            mFirms = null;
            LoginBox.LoginWindowState(LoginControl.LoginState.Logout);
        }

        void LoginBox_LogoutComplete(object sender, EventArgs e)
        {
            WelcomeBox.Visibility = Visibility.Collapsed;
            // The password is cleared so the next login starts empty.
            LoginBox.Txt_Password.Password = string.Empty;
        }

        void frgtPswd_ForgetPasswordProceed_Click(object sender, EventArgs e)
        {
            ForgetPassword loForget = LoginBox.frgtPswd;
            AddonServiceClient loClient = ServiceFactory.CreateAddonServiceClient();
            // The header text chooses the step: "Forgot Password" requests a verification code,
            // and any other header resets the password using the stored code.
            if (loForget.txtHeader.Text == "Forgot Password")
            {
                // The handlers are attached to a client made for this click, so each one answers
                // only its own request.
                loClient.SendForgetPasswordCompleted += (s, e1) =>
                {
                    if (DeCompressor.ErrorHandle(e1.Error))
                    {
                        // Keeps the code returned by the service and switches the header, so the
                        // next Proceed takes the reset branch.
                        loForget.VerificationCode = e1.vVerificationCode;
                        loForget.txtHeader.Text = "Reset Password";
                        MyMessageHelper.ShowMessage(e1.Result, null);
                    }
                };
                // The user ID text fills the first two arguments and an empty string the third.
                // The delivery channel is the combo's selected value, converted to text.
                loClient.SendForgetPasswordAsync(loForget.txtUserID.Text, loForget.txtUserID.Text, string.Empty, loForget.txtEmailID.Text, loForget.txtMobileNo.Text, Convert.ToString(loForget.cboPswdSentBy.SelectedItemValue));
            }
            else
            {
                loClient.SetUserPasswordCompleted += (s, e1) =>
                {
                    if (DeCompressor.ErrorHandle(e1.Error))
                    {
                        MyMessageHelper.ShowMessage(e1.Result, null);
                        // The flyout closes only when DeCompressor.ErrorHandle returns true;
                        // otherwise it stays open with its fields as they were.
                        LoginBox.flyForgetPassword.IsOpen = false;
                    }
                };
                loClient.SetUserPasswordAsync(loForget.txtUserID.Text, loForget.txtUserID.Text, string.Empty, loForget.txtPassword.Text, loForget.VerificationCode);
            }
        }

        void frgtPswd_ForgetPasswordCancel_Click(object sender, EventArgs e)
        {
            // Cancel only closes the flyout. Its header and stored verification code are left as
            // they are, so reopening it can resume at the reset step.
            LoginBox.flyForgetPassword.IsOpen = false;
        }

        public void Dispose()
        {
            LoginBox.btn_Login.Click -= btn_Login_Click;
            LoginBox.Txt_Password.KeyDown -= Txt_Password_KeyDown;
            LoginBox.btn_LogOut.Click -= btn_LogOut_Click;
            LoginBox.LogonComplete -= LoginBox_LogonComplete;
            LoginBox.LogoutComplete -= LoginBox_LogoutComplete;
            LoginBox.Cbo_FinYear.EditValueChanged -= Cbo_FinYear_EditValueChanged;
            LoginBox.frgtPswd.ForgetPasswordProceed_Click -= frgtPswd_ForgetPasswordProceed_Click;
            LoginBox.frgtPswd.ForgetPasswordCancel_Click -= frgtPswd_ForgetPasswordCancel_Click;
            WelcomeBox.CompanySelected -= WelcomeBox_CompanySelected;
            WelcomeBox.DgvCompanyListView.RowDoubleClick -= DgvCompanyListView_RowDoubleClick;
            WelcomeBox.DgvCompanyListView.PreviewKeyPressed -= DgvCompanyListView_PreviewKeyPressed;
            // A firm-details call still running is unhooked and aborted, so its reply is not
            // handled by a view that has been disposed.
            if (mClient != null)
            {
                mClient.GetFirmDetailsCompleted -= mClient_GetFirmDetailsCompleted;
                mClient.Abort();
                mClient = null;
            }
            // The child controls are disposed after their events have been unhooked above.
            WelcomeBox.Dispose();
            LoginBox.Dispose();
            mFirms = null;
            mMenuPage = null;
        }
    }
}
