/*
 * Shows either a disclaimer fetched from the system support service or an OTP entry panel, and
 * raises OkClickEvent when the user accepts or submits. In disclaimer mode, the constructor starts
 * an async fetch, and its completion handler puts the returned HTML into the rich editor. In OTP
 * mode, no service call is made.
 */
using AppControls;
using DevExpress.Xpf.RichEdit;
using Model;
using FenraTo.SystemSupportProxy;
using System;
using System.Windows;
using System.Windows.Controls;


namespace FenraTo.LoginWin
{
    /// <summary>
    /// Interaction logic for DisclaimerWindow.xaml
    /// </summary>
    public partial class DisclaimerWindow : UserControl
    {
        SystemSupportServiceClient mClient = null;
        /// <summary>
        /// Sender is chkunderst on accept and null on OTP submit.
        /// </summary>
        public event EventHandler OkClickEvent;
        public DisclaimerWindow(string OptionName = "")
        {
            InitializeComponent();
            // Only the exact string "OTP" selects the OTP panel; any other value loads the
            // disclaimer.
            if (OptionName == "OTP")
            {
                layDiscl.Visibility = Visibility.Collapsed;
                layOTP.Visibility = Visibility.Visible;
                btnSubmit.Click += new RoutedEventHandler(btnSubmit_Click);
            }
            else
                FillData();
        }

        void btnSubmit_Click(object sender, RoutedEventArgs e)
        {
            // Whitespace-only input is ignored silently, and the OTP text is not passed with the
            // event.
            if (!string.IsNullOrWhiteSpace(txtOTP.Text))
                OkClickEvent(null, new EventArgs());
        }
        private void FillData()
        {
            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.getDisclaimerCompleted += new EventHandler<getDisclaimerCompletedEventArgs>(mClient_getDisclaimerCompleted);
            mClient.getDisclaimerAsync();
            
        }

        void mClient_getDisclaimerCompleted(object sender, getDisclaimerCompletedEventArgs e)
        {
            try
            {
                if (e.Result != null)
                {
                    rtbTest.HtmlText = e.Result;
                }
            }
            catch (Exception Exp)
            {
                MessageHelper.Show("Error : " + Exp.Message);
            }
        }
        private void btnok_Click(object sender, RoutedEventArgs e)
        {
            // A null (indeterminate) check state falls through to the accept branch.
            if (chkunderst.IsChecked == false)
            {
                MessageBox.Show("Please Select Agree Check Box", "Select Agree");
            }
            else
            {
                OkClickEvent(chkunderst, new EventArgs());
            }

          
        }

        private void btncancel_Click(object sender, RoutedEventArgs e)
        {
            // Ends the whole process with exit code 0.
            Environment.Exit(0);
        }
    }
}
