/*
 * A two-stage password recovery form whose stage is chosen by the header text. The "Forgot
 * Password" stage checks the user ID plus either the mobile number or the email, depending on the
 * delivery choice, and it clears the verification code. The other stage checks the entered code
 * against VerificationCode, which the host sets, and then checks the new password pair. Proceed
 * raises its event only after validation passes. Live validation of the code box enables the
 * password boxes once the code matches.
 */
using System;
using System.Windows;
using System.Windows.Controls;

namespace FenraTo
{
    public partial class ForgetPassword : UserControl, IDisposable
    {
        public delegate void ForgetPasswordProceedHandler(object sender, EventArgs e);
        public event EventHandler ForgetPasswordProceed_Click;

        public delegate void ForgetPasswordCancelHandler(object sender, EventArgs e);
        public event EventHandler ForgetPasswordCancel_Click;

        /// <summary>
        /// Holds the expected code that the host supplies. Live matching is skipped while it is
        /// blank.
        /// </summary>
        public string VerificationCode { get; set; }

        public ForgetPassword()
        {
            InitializeComponent();
        }

        private void btnProceed_Click(object sender, RoutedEventArgs e)
        {
            if (ValidateControls())
            {
                if (ForgetPasswordProceed_Click != null)
                    ForgetPasswordProceed_Click(this, e);
            }
            
        }

        /// <summary>
        /// Cancel raises its event without any validation.
        /// </summary>
        private void btnCancel_Click(object sender, RoutedEventArgs e)
        {
            if (ForgetPasswordCancel_Click != null)
                ForgetPasswordCancel_Click(this, e);
        }

        /// <summary>
        /// Runs while the text is being edited, not on commit, so the password boxes enable or
        /// disable as each character changes.
        /// </summary>
        private void txtOtp_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditValueChanging)
            {
                if (!string.IsNullOrWhiteSpace(txtOtp.Text) && !string.IsNullOrWhiteSpace(this.VerificationCode))
                {
                    if (txtOtp.Text == this.VerificationCode)
                    {
                        txtRePassword.IsEnabled = txtPassword.IsEnabled = true;
                        // Focus is queued on the dispatcher at Input priority, so it runs after
                        // the editor has finished handling the current edit.
                        this.Dispatcher.BeginInvoke(System.Windows.Threading.DispatcherPriority.Input, new Action(() =>
                            {
                                txtPassword.Focus();
                            }));
                    }
                    else
                    {
                        txtRePassword.IsEnabled = txtPassword.IsEnabled = false;
                        // The mismatch message waits until the typed code is at least as long as
                        // the expected one, so partial entries don't raise it.
                        if (txtOtp.Text.Length >= this.VerificationCode.Length)
                            AppControls.MyMessageHelper.ShowMessage("Verification Code not matching.", null);
                    }
                }
                else
                {
                    txtRePassword.IsEnabled = txtPassword.IsEnabled = false;
                }
            }
        }

        /// <summary>
        /// Each failed check appends a line, and all of them are shown together in one message. For
        /// example, a blank user ID with a blank mobile number under "OTP" shows two lines and
        /// returns false.
        /// </summary>
        private bool ValidateControls()
        {
            bool result = true;
            string messageText = string.Empty;
            if (string.IsNullOrWhiteSpace(txtUserID.Text))
                messageText = "User ID should not be blank." + Environment.NewLine;

            if (this.txtHeader.Text == "Forgot Password")
            {
                // Only the contact field that matches the selected delivery method ("OTP" or
                // "Email") is required.
                if (string.IsNullOrWhiteSpace(txtMobileNo.Text) && Convert.ToString(cboPswdSentBy.SelectedItemValue) == "OTP")
                    messageText += "Register Mobile Number should not be blank." + Environment.NewLine;
                if (string.IsNullOrWhiteSpace(txtEmailID.Text) && Convert.ToString(cboPswdSentBy.SelectedItemValue) == "Email")
                    messageText += "Register Email ID should not be blank." + Environment.NewLine;
                // Starting the first stage discards any earlier code and locks the password boxes,
                // even when validation then fails.
                this.VerificationCode = string.Empty;
                this.txtPassword.IsEnabled = this.txtRePassword.IsEnabled = false;
            }
            else
            {
                if (string.IsNullOrWhiteSpace(txtOtp.Text))
                    messageText += "Verification Code should not be blank." + Environment.NewLine;
                else if (txtOtp.Text != this.VerificationCode)
                    messageText += "Verification Code not matching." + Environment.NewLine;
                if (string.IsNullOrWhiteSpace(txtPassword.Text))
                    messageText += "New Password should not be blank." + Environment.NewLine;
                // Compares the two password boxes exactly, so a blank re-typed password also fails
                // if the first box has text.
                if (txtPassword.Text != txtRePassword.Text)
                    messageText += "New Password not matching with Re-Typed Password." + Environment.NewLine;
            }
            if (!string.IsNullOrWhiteSpace(messageText))
            {
                result = false;
                AppControls.MyMessageHelper.ShowMessage(messageText, null);
            }

            return result;
        }

        /// <summary>
        /// Detaches both click events, unbinds the delivery combo box and blanks the contact
        /// fields.
        /// </summary>
        public void Dispose()
        {
            if (this.ForgetPasswordProceed_Click != null)
                this.ForgetPasswordProceed_Click = null;
            if (this.ForgetPasswordCancel_Click != null)
                this.ForgetPasswordCancel_Click = null;
            if (this.cboPswdSentBy != null)
            {
                this.cboPswdSentBy.ItemsSource = null;
                this.cboPswdSentBy.ValueMember = this.cboPswdSentBy.DisplayMember = null;
                this.cboPswdSentBy.SelectedItem = null;
            }
            this.cboPswdSentBy = null;
            txtUserID.Text = null;
            txtEmailID.Text = null;
            txtMobileNo.Text = null;
        }
    }
}
