/*
 * Serves either as a change-password form (parameterless constructor) or as a host for a
 * spreadsheet window (string constructor), with the password group collapsed in the second mode.
 * In password mode the system support service is asked whether strength rules apply. Ok_Click then
 * checks the old password against the logged-in password, optionally checks strength, checks the
 * confirmation, and sends the Base64-encoded new password with user and company values joined by
 * '~'. On success the form may raise OkEvent for the login flow, and it resets itself by repeating
 * the strength-flag request.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using FenraTo.SystemSupportProxy;
using Model.Login;
using FenraTo.CustomControl;
using AppControls;

namespace FenraTo.SelveRa
{
    public partial class ExpiredLoginWindow : BaseControl, IBaseControl
    {
        SystemSupportServiceClient mClient = null;
        App app = (App)Application.Current;
        /// <summary>
        /// When true, a successful save raises OkEvent with the new password as sender; it is set
        /// back to false after each successful save.
        /// </summary>
        public bool CallForLogin = false;
        /// <summary>
        /// Set by the constructor to "ChangePassword" or "SpreadSheet" and returned by GetTitle.
        /// </summary>
        string _title = string.Empty;
        public ExpiredLoginWindow()
        {
            InitializeComponent();
            _title = "ChangePassword";
            EmptyPassBox();
            // For these two firm numbers the three password boxes accept up to 30 characters.
            if ((app.gcFirmnumber.Equals("CUB-000001"))
                || app.gcFirmnumber.Equals("IRS-000001"))
            {
                ctxtOlpassw.MaxLength = ctxtNewPass.MaxLength = ctxtConfPass.MaxLength = 30;
            }
        }

        /// <summary>
        /// Spreadsheet mode: the password group is hidden and a new SpreedSheetWindow is added to
        /// the spreadsheet group. No service client is created here, so Dispose finds mClient null.
        /// </summary>
        public ExpiredLoginWindow(string Spred)
        {
            InitializeComponent();
            _title = "SpreadSheet";
            lgPassword.Visibility = Visibility.Collapsed;
            lgSpreadsheet.Visibility = Visibility.Visible;
            IsLoading = true;
            objSpread = new SpreedSheetWindow();
            IsLoading = false;
            lgSpreadsheet.Children.Add(objSpread);
        }
        public event EventHandler OkEvent;
        void EmptyPassBox()
        {
            // Each call creates a new client and keeps the loading indicator on until the strength
            // flag arrives.
            IsLoading = true;
            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.GetStronPassCompleted += mClient_GetStronPassCompleted;
            mClient.GetStronPassAsync();
        }
        /// <summary>
        /// Strength flag from the service; an empty value or "1" makes Ok_Click run
        /// HasSpecialCharacters, and any other value skips that check.
        /// </summary>
        string StrongPass = string.Empty;
        void mClient_GetStronPassCompleted(object sender, GetStronPassCompletedEventArgs e)
        {
            // A failed or cancelled call keeps the previous value, which is empty on first load
            // and so leaves the strength check on.
            if (e.Error == null && !e.Cancelled && e.Result != null)
                StrongPass = e.Result;
            IsLoading = false;
            // The boxes are null after Dispose, so a late completion stops here.
            if (ctxtOlpassw == null)
                return;
            ctxtOlpassw.Text = ctxtNewPass.Text = ctxtConfPass.Text = string.Empty;
            ctxtOlpassw.Focus();
        }

        /// <summary>
        /// Returns an empty string when the password passes every check, else the failed reasons
        /// joined together. For "abc" it returns " Password length is less than 8" followed by the
        /// number, lower/upper case and special character reasons, each starting with ", ".
        /// </summary>
        public static string HasSpecialCharacters(string lcPassward)
        {

            string lcHasString = string.Empty;
            // The optional decimal part never changes whether this matches, so any digit anywhere
            // satisfies it.
            var lcHasNumber = @"[0-9]+(\.[0-9][0-9]?)?";
            // The lookaheads require at least one lowercase and one uppercase ASCII letter
            // anywhere in the password.
            var lcHasUpperChar = "^(?=.*[a-z])(?=.*[A-Z]).+$";
            var lcHasSpecialChar = @"[!,#,$,%,^,*,?,_,~,-,£,(,)]";


            if (lcPassward.Length < 8)
                lcHasString += " Password length is less than 8";
            if (!System.Text.RegularExpressions.Regex.IsMatch(lcPassward, lcHasNumber, System.Text.RegularExpressions.RegexOptions.ECMAScript))
                lcHasString += ", should contain at least One Number";
            if (!System.Text.RegularExpressions.Regex.IsMatch(lcPassward, lcHasUpperChar, System.Text.RegularExpressions.RegexOptions.ECMAScript))
                lcHasString += ", should contain At least One lower and One upper case";
            // A password containing @ or & always yields a non-empty result, even when the other
            // checks pass.
            if (lcPassward.Contains("@") || lcPassward.Contains("&"))
                lcHasString += ", contain @ & are not allowed";
            if (!System.Text.RegularExpressions.Regex.IsMatch(lcPassward, lcHasSpecialChar, System.Text.RegularExpressions.RegexOptions.ECMAScript))
                lcHasString += ", Should contain at least One Special character but '@''&' are not allowed";


            return lcHasString;
        }
        FenraTo.CustomControl.SpreedSheetWindow objSpread = null;

        private void Ok_Click()
        {
            // Checks run in a fixed order and stop at the first failure, focusing the box
            // concerned; the old password must equal app.gcUserPass after trimming both, ignoring
            // case.
            if (string.IsNullOrEmpty(ctxtOlpassw.Text))
            {
                MessageHelper.Show("Old Password cannot be Left Empty", "Old Password Problem", ctxtOlpassw);
            }
            else if (app.gcUserPass.Trim().ToUpper() != ctxtOlpassw.Text.Trim().ToUpper())
            {
                MessageHelper.Show("Old Password Not Match", "Old Password Problem", ctxtNewPass);
            }
            else if (string.IsNullOrEmpty(ctxtNewPass.Text))
            {
                MessageHelper.Show("New Password cannot be Left Empty", "New Password Problem", ctxtNewPass);
            }
            else
            {
                string cMsg = string.Empty;
                // Runs the strength check only when the flag is empty or "1"; otherwise cMsg stays
                // empty and only the confirmation checks remain.
                if (StrongPass == string.Empty || StrongPass == ("1"))
                    cMsg = HasSpecialCharacters(Convert.ToString(ctxtNewPass.Text));
                if (!string.IsNullOrEmpty(cMsg))
                {
                    MessageHelper.Show("Passward is weak." + cMsg, " Password Problem", ctxtNewPass);
                }
                else if (string.IsNullOrEmpty(ctxtConfPass.Text))
                {
                    MessageHelper.Show("Confirm Password cannot be Left Empty", "Confirm Password Problem", ctxtConfPass);
                }
                else if (ctxtNewPass.Text != ctxtConfPass.Text)
                {
                    MessageHelper.Show("New Password and Confirm Password Not Match", "Password Problem", ctxtConfPass);
                }
                else
                {
                    // A new client is created per submit. The payload is the Base64 of the
                    // confirmed password, then the data string, user id, firm number, financial
                    // year and branch id, separated by '~'.
                    mClient = ServiceFactory.CreateSystemSupportClient();
                    IsLoading = true;
                    mClient.UpdatePasswordExpiredCompleted += mClient_UpdatePasswordExpiredCompleted;
                    mClient.UpdatePasswordExpiredAsync(EncodePasswordToBase64(ctxtConfPass.Text) + "~" + app.gcDataString + "~" + app.gcUserid + "~" + app.gcFirmnumber + "~" + app.gcFinancialYear + "~" + CurrentCompany.BranchId);
                }
            }
        }

        /// <summary>
        /// UTF-8 bytes to Base64: "Ab1!" becomes "QWIxIQ==". A null password fails on Length and is
        /// rethrown as a plain Exception whose message starts with "Error in base64Encode".
        /// </summary>
        public static string EncodePasswordToBase64(string password)
        {
            try
            {
                byte[] encData_byte = new byte[password.Length];
                encData_byte = System.Text.Encoding.UTF8.GetBytes(password);
                string encodedData = Convert.ToBase64String(encData_byte);
                return encodedData;
            }
            catch (Exception ex)
            {

                {
                    throw new Exception("Error in base64Encode" + ex.Message);
                }
            }
        }

        private void Button_Click(object sender, RoutedEventArgs e)
        {
            Ok_Click();
        }
        void mClient_UpdatePasswordExpiredCompleted(object sender, UpdatePasswordExpiredCompletedEventArgs e)
        {
            // Loading ends and the handler detaches before the result is checked, so a failed save
            // leaves the entered values in place.
            IsLoading = false;
            mClient.UpdatePasswordExpiredCompleted -= mClient_UpdatePasswordExpiredCompleted;
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                MessageHelper.Show("Password Save successfully.", "Password Save", ctxtOlpassw);
                // OkEvent is raised without a null check, so whoever sets CallForLogin must
                // subscribe to it first; the sender is the new password text.
                if (CallForLogin.Equals(true))
                {
                    OkEvent(ctxtConfPass.Text, new EventArgs());
                }
                // Clears the boxes through a fresh strength-flag request rather than directly.
                EmptyPassBox();
                CallForLogin = false;
            }
        }
        /// <summary>
        /// Returns _title as set by whichever constructor was used.
        /// </summary>
        public  string GetTitle()
        {
            string title = string.Empty;
            if (_title == "Change Password")
                title = "Change Password";
            else 
                title =  "Spread Sheet";
            return _title;
        }
        /// <summary>
        /// The old password box, even in spreadsheet mode.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return ctxtOlpassw; }
        }

        public  void Dispose()
        {
            // Aborts any pending request and drops the references held by this control.
            if (mClient != null)
            {
                mClient.Abort();
                mClient.UpdatePasswordExpiredCompleted -= mClient_UpdatePasswordExpiredCompleted;
                mClient = null;
            }
            objSpread = null;
            _title = null;
            app = null;
            this.ctxtOlpassw = this.ctxtNewPass = this.ctxtConfPass = null;
            lgPassword = lgSpreadsheet = null;
            StrongPass = null;
        }
    
    }
}
