/*
 * Turns a piece of text into an encrypted string and lets the user copy it. Two radio buttons
 * choose between a plain text box and a password box, and the shared Checked handler shows only
 * the matching input layout. The encrypt button reads whichever input is selected and writes the
 * AES-based result into an output box. The copy button places that output on the clipboard.
 * Dispose detaches the four handlers and clears the input and output values before dropping the
 * element references.
 */
namespace FenraTo.SystemSupport
{
    /// <summary>
    /// Interaction logic for EncryptionUtility.xaml
    /// </summary>
    public partial class EncryptionUtility : AppControls.BaseControl, AppControls.IBaseControl
    {
        #region Constructor
        public EncryptionUtility()
        {
            this.InitializeComponent();
        }
        #endregion

        #region Events

        /// <summary>
        /// Both radio buttons share this handler. Everything is collapsed first, then only one
        /// layout is shown. A Tag of "Normal" shows the plain text layout, and any other Tag shows
        /// the password layout. The null check skips the work while either layout item is still
        /// unset.
        /// </summary>
        private void rdText_Checked(object sender, System.Windows.RoutedEventArgs e)
        {
            if (lytItmPassword != null && lytItemNormal != null)
            {
                lytItemNormal.Visibility = lytItmPassword.Visibility = System.Windows.Visibility.Collapsed;
                System.Windows.Controls.RadioButton selectedRadioBtn = (System.Windows.Controls.RadioButton)sender;
                if (System.Convert.ToString(selectedRadioBtn.Tag) == "Normal")
                    lytItemNormal.Visibility = System.Windows.Visibility.Visible;
                else
                    lytItmPassword.Visibility = System.Windows.Visibility.Visible;
            }
        }

        /// <summary>
        /// If neither radio button is checked, or the chosen input is empty or only whitespace, the
        /// previous encrypted output is left as it is.
        /// </summary>
        private void btnEncrypt_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            string strEncryptValue = string.Empty;
            if (rdoNormalText.IsChecked == true)
                strEncryptValue = txtOpenValue.Text;
            else if (rdoPassword.IsChecked == true)
                strEncryptValue = txtPassword.Password;
            if (!string.IsNullOrWhiteSpace(strEncryptValue))
            {
                // The AesManaged type argument selects the symmetric algorithm used by the shared
                // encryption helper.
                txtEncryptedValue.Text = Model.Encryption.EncryptionAlgorithm.Encrypt<System.Security.Cryptography.AesManaged>(strEncryptValue);
            }
        }

        /// <summary>
        /// Copies only when there is a non-blank encrypted value, so a blank output never
        /// overwrites the clipboard.
        /// </summary>
        private void ButtonInfo_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(txtEncryptedValue.Text))
            {
                System.Windows.Clipboard.SetText(txtEncryptedValue.Text);
                AppControls.MyMessageHelper.ShowMessage("Encrypted value copied to Clippboard", null);
            }
        }
        #endregion

        #region Memory and Clean-up
        public string GetTitle()
        {
            return "Encryption Utility";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }

        public void Dispose()
        {
            this.rdoNormalText.Checked -= new System.Windows.RoutedEventHandler(this.rdText_Checked);
            this.rdoPassword.Checked -= new System.Windows.RoutedEventHandler(this.rdText_Checked);
            this.btnCopyText.Click -= new System.Windows.RoutedEventHandler(this.ButtonInfo_Click);
            this.btnEncrypt.Click -= new System.Windows.RoutedEventHandler(this.btnEncrypt_Click);
            grpControls.Children.Clear(); grpControls = null;
            grpMain.Children.Clear(); grpMain = null;
            // The input and output texts are blanked before the references are dropped, so the
            // entered secret does not stay in the boxes.
            txtOpenValue.Text = ""; txtOpenValue = null;
            txtPassword.Text = ""; txtPassword = null;
            txtEncryptedValue.Text = ""; txtEncryptedValue = null;
            LayoutRoot.Children.Clear(); LayoutRoot = null;
            DataContext = null;
            Content = null;
        }
        #endregion
    }
}
