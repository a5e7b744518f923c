/*
 * Lets the user review and send an email described by an EmailParameter, inside a DXWindow that
 * closes once sending succeeds. The constructor binds the parameter object to the layout. For two
 * license values it also locks the fields and fills a fixed message body, and it wires the
 * navigation OK action to OkClick. On first load it asks the data service for the client's
 * addresses when ClientCode is set; OkClick then validates, trims trailing separators and sends
 * asynchronously through the same lazily created service client. Each async call attaches its
 * completion handler just before the call and detaches it in that handler.
 */
using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using System;
using System.ComponentModel;
using System.Linq;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using Model;

namespace FenraTo.Common
{
    public partial class SendEmailOptions : UserControl, IDisposable
    {
        /// <summary>
        /// Shared with the layout as its DataContext, so bindings and the address lookup both write
        /// into this same instance.
        /// </summary>
        private EmailParameter _EmailParam;
        private DXWindow _OpenedWindow;
        private FenraTo.App app = (FenraTo.App)Application.Current;

        /// <summary>
        /// Must be set after construction but before the control loads, because the address lookup
        /// reads it from the Loaded handler; a blank value skips the lookup.
        /// </summary>
        public string ClientCode { get; set; }
        public SendEmailOptions(EmailParameter EmailParam, DXWindow Window)
        {
            InitializeComponent();
            this._EmailParam = EmailParam;
            this.LayoutRoot.DataContext = this._EmailParam;
            this._OpenedWindow = Window;
            // Runs before the first load, so a fixed body set here stays in place when the later
            // address lookup overwrites only the address fields.
            DisableCol();
            this.Loaded += SendEmailOptions_Loaded;
            // The OK action reports true both when validation fails and when a send is merely
            // started; success is shown later by the completion handler closing the window.
            navCrud.OkFunc = () =>
                {
                    OkClick();
                    return true;
                };
        }
        private void DisableCol()
        {
            // For these two license values the editors are disabled and the body is replaced with
            // fixed text. Any other value leaves the fields editable and the message as passed in.
            if (app.lcLicVal == "WELTEZA-000001")
            {
                txtTo.IsEnabled = txtCc.IsEnabled = txtBcc.IsEnabled = txtSubject.IsEnabled = txtAttachment.IsEnabled = memoMsg.IsEnabled = false;
                string Messages;
                Messages = "Dear Sir/Madam," +  Environment.NewLine;
                Messages += "Greetings from Northwind Broking!" + Environment.NewLine;
                Messages += "Please find the requested report for your reference." + Environment.NewLine;
                Messages += "Thank you for reaching out to Northwind Broking Stocks and Securities. Have a nice day." + Environment.NewLine;
                Messages += "You can now get your trading Account related information on WhatsApp instantly. Our Business WhatsApp number is +91 00000 00000." + Environment.NewLine;
                Messages += "If you have any further queries, please write to us at care@northwindbroking.example or call us on our Toll Free Number 1800-000-0000 (India Free). " + Environment.NewLine;
                Messages += "For Call and Trade you can reach us on 1800-000-0001." + Environment.NewLine;
                Messages += "Assuring you of our best services at all times, " + Environment.NewLine;
                Messages += " " + Environment.NewLine;
                Messages += "Regards," + Environment.NewLine;
                Messages += "Northwind Broking –Stocks & Securities." + Environment.NewLine;
                this._EmailParam.Message = Messages;
            }
            if (app.lcLicVal == "CSL-000001")
            {
                txtTo.IsEnabled = txtCc.IsEnabled = txtBcc.IsEnabled = txtSubject.IsEnabled = txtAttachment.IsEnabled = memoMsg.IsEnabled = false;
                string Messages;
                Messages = "Dear Sir/ Madam," + Environment.NewLine + Environment.NewLine;
                Messages += "Greetings from Contoso Advisory!!!! " + Environment.NewLine + Environment.NewLine;
                Messages += "Please find the enclosed statements for your reference." + Environment.NewLine + Environment.NewLine;
                Messages += "For any further queries / clarifications, we request you to kindly call us on our " + Environment.NewLine ;
                Messages += "Toll Free 1800 - 000 – 0000 (Weekdays: 9.00 am to 6 .30 pm), or e-mail to us on care@contosoadvisory.example." + Environment.NewLine + Environment.NewLine;
                Messages += "Assuring you of our best services always, " + Environment.NewLine + Environment.NewLine;
                Messages += "Yours Truly,  " +  Environment.NewLine + Environment.NewLine;
                Messages += " Customer Care Cell" + Environment.NewLine + Environment.NewLine;
                Messages += "Contoso Advisory Limited. " + Environment.NewLine;
                Messages += "Regd : Office Address: Sample House,  " + Environment.NewLine;
                Messages += "No. 1, Sample Road, Sample City 000 000" + Environment.NewLine;
                Messages += "www.contosoadvisory.example" + Environment.NewLine;
                Messages += "SEBI Reg. No. INZ000000000" + Environment.NewLine;
                Messages += "Compliance Officer: A. SAMPLE " + Environment.NewLine;
                Messages += "Email: care@contosoadvisory.example." + Environment.NewLine;
                Messages += " " + Environment.NewLine;
                Messages += " " + Environment.NewLine;
                Messages += "Regards," + Environment.NewLine;
                Messages += " " + Environment.NewLine;
                this._EmailParam.Message = Messages;
            }
        }

        void SendEmailOptions_Loaded(object sender, RoutedEventArgs e)
        {
            // Detaches itself so the address lookup runs only on the first Loaded, not each time
            // the control is loaded again.
            this.Loaded -= SendEmailOptions_Loaded;
            GetClientEmailDetails();
        }

        private void layoutControl1_Loaded(object sender, RoutedEventArgs e)
        {
            txtTo.Focus();
        }

        void objService_SendEmailCompleted(object sender, AsyncCompletedEventArgs e)
        {
            try
            {
                // Detached first so the next send, which attaches again, gets exactly one handler.
                objService.SendEmailCompleted -= objService_SendEmailCompleted;
                biPrintPropertiesView.IsBusy = false;
                EnableControls(true);
                // The confirmation and window close happen only when ErrorHandle returns true for
                // the completed call's error.
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    MessageHelper.Show("Email Sent");
                    _OpenedWindow.Close();
                }
            }
            catch (Exception ex)
            {
                biPrintPropertiesView.IsBusy = false;
                EnableControls(true);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #region  QuanevoDataProxy.SendEmail

        /// <summary>
        /// Created on first use by either OkClick or GetClientEmailDetails, then reused for both
        /// calls until Dispose aborts it.
        /// </summary>
        private QueryDataProxy.QuanevoDataServiceClient objService = null;

        private void OkClick()
        {
            try
            {
                // Rereads the DataContext so the field refers to whatever object the layout is
                // bound to at the moment OK is pressed.
                this._EmailParam = (EmailParameter)this.LayoutRoot.DataContext;
                // A null body becomes an empty string, so the send carries an empty message
                // instead of null.
                if (this._EmailParam.Message == null) this._EmailParam.Message = "";
                // An empty string from ValidateControls means both checks passed.
                string ValidateMsg = ValidateControls();
                if (ValidateMsg.Length == 0)
                {
                    // Only one trailing semicolon is removed: "a@x;b@x;" becomes "a@x;b@x".
                    if (this._EmailParam.ToAddress.EndsWith(";")) this._EmailParam.ToAddress = this._EmailParam.ToAddress.Substring(0, (this._EmailParam.ToAddress.Length - 1));
                    if (this._EmailParam.CcAddress != null)
                    {
                        if (this._EmailParam.CcAddress.EndsWith(";")) this._EmailParam.CcAddress = this._EmailParam.CcAddress.Substring(0, (this._EmailParam.CcAddress.Length - 1));
                        // A Cc of just ";" trims to an empty string and is then sent as null.
                        if (String.IsNullOrWhiteSpace(this._EmailParam.CcAddress)) this._EmailParam.CcAddress = null;
                    }
                    if (this._EmailParam.BccAddress != null)
                    {
                        if (this._EmailParam.BccAddress.EndsWith(";")) this._EmailParam.BccAddress = this._EmailParam.BccAddress.Substring(0, (this._EmailParam.BccAddress.Length - 1));
                        if (String.IsNullOrWhiteSpace(this._EmailParam.BccAddress)) this._EmailParam.BccAddress = null;
                    }
                    biPrintPropertiesView.IsBusy = true;
                    biPrintPropertiesView.BusyContent = "Sending Mail ...";
                    // The editors stay disabled until the completion handler or the catch block
                    // re-enables them.
                    EnableControls(false);
                    if (objService == null) objService = ServiceFactory.CreateQuanevoDataClient();
                    objService.SendEmailCompleted += objService_SendEmailCompleted;
                    objService.SendEmailAsync(this._EmailParam);
                }
                else
                {
                    // Focus returns to the To field once the error dialog is acknowledged with OK.
                    ErrorWindow.Result MsgResult = MessageHelper.Show(ValidateMsg, "Error", MsgBoxBtnType.OK);
                    if (MsgResult == ErrorWindow.Result.OK)
                        txtTo.Focus();
                }
            }
            catch (Exception ex)
            {
                biPrintPropertiesView.IsBusy = false;
                EnableControls(true);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private string ValidateControls()
        {
            // Collects every failing check, one per line; with both To and Subject blank, the
            // result holds two lines.
            string Message = string.Empty;
            if (this._EmailParam.ToAddress == null) Message = "To: Email Address field cannot be blank." + Environment.NewLine;
            else if (this._EmailParam.ToAddress.Trim() == string.Empty) Message = "To: Email Address field cannot be blank." + Environment.NewLine;
            if (this._EmailParam.Subject == null) Message += "Subject field cannot be blank." + Environment.NewLine;
            else if (this._EmailParam.Subject.Trim() == string.Empty) Message += "Subject field cannot be blank." + Environment.NewLine;
            return Message;
        }

        /// <summary>
        /// Covers the To, Cc, Bcc, Subject and message editors; the attachment box is not touched
        /// here.
        /// </summary>
        private void EnableControls(bool IsTrue)
        {
            txtTo.IsEnabled = IsTrue;
            txtCc.IsEnabled = IsTrue;
            txtBcc.IsEnabled = IsTrue;
            txtSubject.IsEnabled = IsTrue;
            memoMsg.IsEnabled = IsTrue;
        }

        #endregion

        #region " Get Client Email Details "
        private void GetClientEmailDetails()
        {
            // Without a client code no lookup is made, and the addresses stay as given in the
            // parameter.
            if (!string.IsNullOrWhiteSpace(this.ClientCode))
            {
                if (objService == null) objService = ServiceFactory.CreateQuanevoDataClient();
                biPrintPropertiesView.IsBusy = true;
                biPrintPropertiesView.BusyContent = "Getting Email details...";
                objService.GetClientEmailDetailsCompleted += objService_GetClientEmailDetailsCompleted;
                objService.GetClientEmailDetailsAsync(this.ClientCode);
            }
        }

        void objService_GetClientEmailDetailsCompleted(object sender, QueryDataProxy.GetClientEmailDetailsCompletedEventArgs e)
        {
            // Busy state is cleared and the handler detached before the result is checked, so a
            // failed lookup still unlocks the view.
            biPrintPropertiesView.IsBusy = false;
            biPrintPropertiesView.BusyContent = "";
            objService.GetClientEmailDetailsCompleted -= objService_GetClientEmailDetailsCompleted;
            if (e.Error == null)
            {
                if (e.Result != null)
                {
                    // Only the three address fields are overwritten, and subject, message and
                    // attachment keep their values; a null field in the result clears that
                    // address.
                    this._EmailParam.ToAddress = e.Result.ToAddress;
                    this._EmailParam.CcAddress = e.Result.CcAddress;
                    this._EmailParam.BccAddress = e.Result.BccAddress;
                    // Clearing and then restoring the DataContext makes every binding re-read the
                    // same object, so the new addresses appear in the editors.
                    this.LayoutRoot.DataContext = null;
                    this.LayoutRoot.DataContext = this._EmailParam;
                }
            }
            else MyMessageHelper.ShowError(e.Error);
        }
        #endregion

        public void Dispose()
        {
            // Abort closes the proxy without waiting, and both handlers are removed so a call
            // still in flight cannot reach them after disposal.
            if (objService != null)
            {
                objService.Abort();
                objService.SendEmailCompleted -= objService_SendEmailCompleted;
                objService.GetClientEmailDetailsCompleted -= objService_GetClientEmailDetailsCompleted;
            }
            _EmailParam = null;
            // The window's content is cleared so it no longer holds this control.
            _OpenedWindow.Content = null;
            _OpenedWindow = null;
            ClientCode = null;
        }
    }
}
