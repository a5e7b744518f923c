/*
 * Screen that lets a user pick a file, uploads its bytes through an Uploader, and then asks the
 * utility service to apply bulk interest rates using the stored file name. The constructor wires
 * the button bar's Import, Info and sample-file actions, fills the shortcut grid and asks the
 * addon service whether the current role may use BULKINTRESTRATE. That answer is kept in
 * lOptionEnable and reused every time the Import button is turned back on. Import only goes ahead
 * once btnPath_Click has set lcIntersetRatefile, and the update result arrives later in
 * lodata_UpdateInterestRateCompleted. Dispose aborts both service clients, unhooks their handlers
 * and nulls the controls.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using DevExpress.Xpf.Controls;
using FenraTo.AddonProxy;
using Microsoft.Win32;
using FenraTo.LDErrorWriter;
using FenraTo.UtilityServiceProxy;
using DevExpress.Xpf.Editors;
using System.IO;
using System.Collections.Generic;
using System.Reflection;



namespace FenraTo.GeneralUtilities.AddonUtilities_I
{
    public partial class BulkInterestRate : BaseControl, IBaseControl
    {
        /// <summary>
        /// Path of the file chosen in UploadFile. It stays empty until a file is picked, and
        /// ImportClick checks it before calling the service.
        /// </summary>
        private string lcIntersetRatefile = string.Empty;
        private UtilityServiceClient lodata = null;
        private AddonServiceClient mAddonProxy = null;
        private Microsoft.Win32.OpenFileDialog objDialog = new Microsoft.Win32.OpenFileDialog();
        private Uploader UploadVar = null;
        App app = ((App)(Application.Current));
        /// <summary>
        /// Role permission from GetRolesDetails. It stays false until that reply arrives, so any
        /// re-enable of Import before then leaves the button disabled.
        /// </summary>
        private bool lOptionEnable = false;
        public event EventHandler<UploadItemEventArgs> UploadedSuccessfully;
        
        public BulkInterestRate()
        {
            InitializeComponent();
            Actionfunction();
            ShortCutBind();
            btnbasic.ShowSampleFile = true;
            _CurrActionControl = btnbasic;
            CheckRole();      
        }
        private void CheckRole()
        {
            // The client is created once and pointed at the application's current URL, so a later
            // role request reuses that endpoint.
            if (mAddonProxy == null)
            {
                mAddonProxy = ServiceFactory.CreateAddonServiceClient();
                System.ServiceModel.EndpointAddress address = new System.ServiceModel.EndpointAddress(app.Current_Url);
                mAddonProxy.Endpoint.Address = address;
            }
            // The handler is attached just before the call and removed in the completion handler,
            // so each CheckRole call gets one callback.
            mAddonProxy.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(mAddonProxy_GetRolesDetailsCompleted);
            mAddonProxy.GetRolesDetailsAsync("BULKINTRESTRATE", "", "");
        }

        void mAddonProxy_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            // Unsubscribing first stops a reused client from running this handler again on a later
            // role request.
            mAddonProxy.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(mAddonProxy_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);

            else if (e.Result != null && e.Result.Count > 0)
            {
                // Only the first entry is read. A first entry of "True" sets lOptionEnable and
                // enables Import; "False" disables Import and shows the no-rights message. A null
                // or empty list leaves everything as it was.
                lOptionEnable = System.Convert.ToBoolean(e.Result[0]);
                btnbasic.EnableButton(ButtonType.Import, System.Convert.ToBoolean(e.Result[0]));
                if (!System.Convert.ToBoolean(e.Result[0]))
                {
                    MessageHelper.Show("You do not have rights to access this option");
                }
            }
        }
        private void Actionfunction()
        {
          
            // The button bar expects Func<bool> delegates, so each lambda runs the action and
            // returns true.
            btnbasic.ImportFunc = () => { basicButton_ImportClick(); return true; };
            btnbasic.InfoFunc = () => { InfoClick(); return true; };
            btnbasic.SampleFileFunc = CommandSampleFile; 
                
          
            
        }
        #region InfoClick
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        #region ShortCutBind
        /// <summary>
        /// ShortCutBind
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> listsht = new List<tbllds>();
            listsht.Add(new tbllds() { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = "BULKINTRESTRATE" });
            ShortcutKeyInfo.FillGrid(listsht,false);
        }
        #endregion
        #endregion

        private bool CommandSampleFile()
        {
            // A new addon client is created for each request and replaces the one used for the
            // role check. This control is passed as the call's third argument.
            mAddonProxy = ServiceFactory.CreateAddonServiceClient();
            mAddonProxy.getSampleFilesAsync("BulkInterestRate", "Pipe Delimited", this);
            return true;
        }

        private void basicButton_ImportClick()
        {
            ImportClick();
        }

        private void ImportClick()
        {
            try
            {
                // No file has been picked yet. The user is told, Import goes back to its
                // role-based state, and no service call is made.
                if (string.IsNullOrWhiteSpace(lcIntersetRatefile))
                {
                    MessageHelper.Show("Please Select file to Import");
                    btnbasic.EnableButton(ButtonType.Import, lOptionEnable);
                    return;
                }
                // The loading panel starts before the service call. It ends through IsLoading =
                // false, either in the completion handler or in the catch block.
                StartLoadingPanel("Updating Data");
                EnableDisable(false);
                string fileContents = string.Empty;
                lodata = ServiceFactory.CreateUtilityServiceClient();
                // The value sent to UpdateInterestRateAsync is the chosen file's path string. The
                // bytes were already handed to the Uploader when the file was picked.
                fileContents = lcIntersetRatefile;

                if (fileContents != string.Empty)
                {
                    // A new utility client is created on each import, so this handler is attached
                    // once to that client.
                    lodata.UpdateInterestRateCompleted += new EventHandler<UpdateInterestRateCompletedEventArgs>(lodata_UpdateInterestRateCompleted);
                    lodata.UpdateInterestRateAsync(fileContents);
                }
            }
            catch (Exception lex_Error)
            {
                // On failure the screen is restored: Import follows the role flag, the progress
                // bar is hidden and loading stops. The error is then logged under this method's
                // name.
                EnableDisable(true);
                btnbasic.EnableButton(ButtonType.Import, lOptionEnable);
                prgrBar.Visibility = Visibility.Collapsed;
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(lex_Error.Message, lex_Error.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void EnableDisable(bool p_Opt)
        {

        }

        private void btnPath_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // UploadFile returns an empty string if the dialog is cancelled. That clears the
                // text box and makes ImportClick refuse to run.
                lcIntersetRatefile = this.UploadFile();
                txtFileName.Text = lcIntersetRatefile;
            }
            catch (Exception lex_Upload)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(lex_Upload.Message, lex_Upload.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void UploadProgressBar_TotalUploadCompleted(object sender, EventArgs e)
        {
            try
            {
                // Once all uploads finish, Import returns to the role-based state and the browse
                // button is enabled again.
                btnbasic.EnableButton(ButtonType.Import, lOptionEnable);
                btnPath.IsEnabled = true;
            }
            catch (Exception lex_Upload)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(lex_Upload.Message, lex_Upload.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        public string UploadFile()
        {
            string filename = string.Empty;
            string snap = string.Empty;
            // Any file type may be chosen, one file at a time.
            objDialog.Filter = "(*.*)|*.*";
            objDialog.Multiselect = false;
            byte[] ConvertedBytes;
            if (objDialog.ShowDialog() == true)
            {
                filename = objDialog.FileName;
                snap = objDialog.FileName;
                // The whole file is read into memory before the upload starts. A read failure
                // throws back to btnPath_Click, which logs it.
                ConvertedBytes = System.IO.File.ReadAllBytes(filename);
                // Uploader gets the full path as its name plus the bytes. The error and completion
                // handlers are attached before StartUpload is called.
                UploadVar = new Uploader(snap, ConvertedBytes);
                UploadVar.UploadError += new EventHandler<UploadErrorEventArgs>(UploadVar_UploadError);
                UploadVar.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(UploadVar_FileUploadCompleted);
                UploadVar.StartUpload();
            }
            return snap;
        }
        private void UploadVar_UploadError(object sender, UploadErrorEventArgs e)
        {
            // The handler removes itself after the first error it reports.
            UploadVar.UploadError -= new EventHandler<UploadErrorEventArgs>(UploadVar_UploadError);
            MyMessageHelper.ShowError(e.Message);
        }

        private void UploadVar_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            // The buttons come back only when the item's state string reads "Uploaded"; any other
            // state leaves them as they are.
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                btnbasic.EnableButton(ButtonType.Import, lOptionEnable);
                btnPath.IsEnabled = true;
            }
        }
        private void lodata_UpdateInterestRateCompleted(object sender, UpdateInterestRateCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                // The result is shown with the "Update" caption only when ErrorHandle returns true
                // for the call's error.
                if (FenraTo.DeCompressor.ErrorHandle(e.Error,string.Empty,null,string.Empty))
                {
                    MessageHelper.Show(e.UserState + e.Result.ToString(), "Update");
                }
            }
            catch (Exception lex_Error)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(lex_Error.Message, lex_Error.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        

        #region IBaseControl Members

        public string GetTitle()
        {
            return "Bulk Interest Rate";
        }

        public Control DefaultFocusableControl
        {
            get { return btnPath; }
        }

        #endregion

        #region IBaseControl Members

        public void Dispose()
        {
            // Each client is aborted and its handler removed before the reference is dropped.
            if (lodata != null)
            {
                lodata.Abort();
                lodata.UpdateInterestRateCompleted -= new EventHandler<UpdateInterestRateCompletedEventArgs>(lodata_UpdateInterestRateCompleted);
                lodata = null;
            }
            if (mAddonProxy != null)
            {
                mAddonProxy.Abort();
                mAddonProxy.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(mAddonProxy_GetRolesDetailsCompleted);
                mAddonProxy = null;
            }
          
            // Fields and controls are nulled after the clients, so any later call such as
            // ImportClick would reach null controls.
            lcIntersetRatefile = null;
            UploadedSuccessfully = null;
            _CurrActionControl = null;
            this.DataContext = null;
            this.Content = null;
            layoutItems = null;
            lyoutTop = null;
            lblTrf = null;
            UploadVar = null;
            btnPath = null;
            btnbasic = null;
            prgrBar = null;
            objDialog = null;
            txtFileName = null;
            
        }
        #endregion
    }   
}
