/*
 * Lets a user upload a file to the server and then has the system-support service import it, in
 * one of two modes picked by the option name passed to the constructor. In "brImpindfile2344" mode
 * the addon service is asked for a file path, and if that file exists it is uploaded without a
 * dialog. In "brImpindfile2343" mode the user picks a date that must lie in the company's
 * financial year, and after an import the stored rows for that date are loaded into the grid. The
 * order is: the file is uploaded first, which sets tcFileName, then OK sends that name to
 * ImportAdhocFileAsync. The OK button is enabled or disabled by a role lookup started in the
 * constructor.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;

using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using Microsoft.Win32;

using TalteTra;
using FenraTo.SystemSupportProxy;
using AppControls;
using FenraTo.AddonProxy;
using FenraTo;

namespace FenraTo.SystemSupport.ImportDataFile
{
    public partial class AdhocAmtImp : BaseControl, IBaseControl
    {
        private SystemSupportServiceClient mClient = null;
        /// <summary>
        /// One addon client serves the role lookup, the file-path lookup and sample-file requests,
        /// so each completion handler detaches itself after it runs.
        /// </summary>
        private AddonServiceClient mOptionHistory = null;
        private List<Model.LienFundSC> lstAdhocDetails = null;
        /// <summary>
        /// Server-side upload name: the upload day as ddMMyyyy digits followed by the picked file's
        /// name, so adhoc.txt becomes those eight digits plus "adhoc.txt". Ok_Click sends it to the
        /// import call.
        /// </summary>
        private string tcFileName = string.Empty;
        /// <summary>
        /// Full local path of the picked file, passed to the import call alongside tcFileName.
        /// </summary>
        private string lcmainfilename = string.Empty;
        private string lcFile = string.Empty;
        private string OptionName = string.Empty;
        private List<tbllds> lstShortcutInfo = null;
        private UploadControl UploadVar1 = null;
        Microsoft.Win32.OpenFileDialog objDialog = null;
        App app = (App)Application.Current;
        /// <summary>
        /// Path returned by getExchfilename. While it names an existing file, the file button uses
        /// it instead of showing the dialog.
        /// </summary>
        private string lcFilePathName = string.Empty;
        
        public AdhocAmtImp(string OptName)
        {
            OptionName = OptName;
            InitializeComponent();
            // The mode decides which columns and controls are shown. Any other option name changes
            // none of them.
            if (OptionName == "brImpindfile2344")
            {
                deDate.DateTime = System.DateTime.Now;
                lblDate.Visibility = Visibility.Hidden;
                gcPayStop.Visible = false;
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.getExchfilenameCompleted += new EventHandler<FenraTo.AddonProxy.getExchfilenameCompletedEventArgs>(mOptionHistory_getExchfilenameCompleted);
                // Asks for a file path for "Adhoc Amount" and today's date. The result is handled
                // in mOptionHistory_getExchfilenameCompleted, which may start the upload by
                // itself.
                mOptionHistory.getExchfilenameAsync("",System.DateTime.Now,"Adhoc Amount","","","",0);
            }
            else if (OptionName == "brImpindfile2343")
            {
                lblDate.Visibility = Visibility.Visible;
                gcPISAmt.Visible = false;
                gcReqAmt.Visible = false;
                gcTrDate.Visible = false;
            }
            // The action control is recorded before ActionControl wires its OK, info and
            // sample-file delegates onto it.
            this._CurrActionControl = ActControl;
            ActionControl();
            ShortCutBind();
            CheckRole();
            deDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
        }

        private void CheckRole()
        {
            // In "brImpindfile2344" mode the client already exists from the constructor and keeps
            // the factory's endpoint. Otherwise a new client is pointed at app.Current_Url.
            if (mOptionHistory == null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                var endpointAddress1 = new System.ServiceModel.EndpointAddress(app.Current_Url);
                mOptionHistory.Endpoint.Address = endpointAddress1;
            }
            mOptionHistory.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            // The role key depends on the mode: "PAYMENTSTOP" for "brImpindfile2343",
            // "ADHOCAMTIMPORT" otherwise.
            mOptionHistory.GetRolesDetailsAsync(OptionName == "brImpindfile2343" ? "PAYMENTSTOP" : "ADHOCAMTIMPORT", "", "");
        }

        void mOptionHistory_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else
            {
                // Only the first result item is read and converted to a bool to enable or disable
                // OK. A null or empty result leaves the button as it was.
                if (e.Result != null && e.Result.Count > 0)
                    ActControl.EnableButton(ButtonType.Ok, Convert.ToBoolean(e.Result[0]));
            }
        }

        void mOptionHistory_getExchfilenameCompleted(object sender, FenraTo.AddonProxy.getExchfilenameCompletedEventArgs e)
        {
            mOptionHistory.getExchfilenameCompleted -= new EventHandler<FenraTo.AddonProxy.getExchfilenameCompletedEventArgs>(mOptionHistory_getExchfilenameCompleted);
            // If the lookup fails, nothing is shown and the user must pick a file by hand.
            if (e.Error == null)
            {
                lcFilePathName = e.Result;
                if (!string.IsNullOrWhiteSpace(lcFilePathName) && System.IO.File.Exists(lcFilePathName))
                {
                    // Calls the file-button handler with null arguments. Because lcFilePathName
                    // now names an existing file, that handler skips the dialog and uploads this
                    // file.
                    ctxtFile_DefaultButtonClick(null,null);
                }
            }
        }

        public void ActionControl()
        {
            ActControl.OkFunc = Ok_Click;
            ActControl.InfoFunc = Info_Click;
            ActControl.SampleFileFunc = CommandSampleFile;
        }

        private bool CommandSampleFile()
        {
            string tcFileType = OptionName == "brImpindfile2343" ? "Payment Stop" : "ADHOC Amount";
            string tcFileFormat = "Pipe Delimited";
            // Makes a new addon client and assigns it to mOptionHistory. The form is passed as the
            // async user state and no completion handler is attached here.
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.getSampleFilesAsync(tcFileType, tcFileFormat, this, null);

            return true;
        }

        private bool Ok_Click()
        {
            // Only the payment-stop mode checks the date. A date outside FinStartdate to
            // FinEnddate stops the import and returns false.
            if (OptionName == "brImpindfile2343")
            {
                DateTime date = System.DateTime.ParseExact(Helper.year4Dig(deDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                if (date < Convert.ToDateTime(CurrentCompany.FinStartdate) || date > Convert.ToDateTime(CurrentCompany.FinEnddate))
                {
                    MessageHelper.Show("Data Download Date should fall between the Dates Specified in Setup Parameter", "Transaction Date Problem", deDate);
                    return false;
                }
            }
            // An empty file box shows a message but still returns true.
            if (string.IsNullOrWhiteSpace(ctxtFile.Text))
            {
                MessageHelper.Show("Please Select File", "Error", ctxtFile);
            }
            else
            {
                IsLoading = true;
                grConAdhocAmt.ItemsSource = null;
                mClient = ServiceFactory.CreateSystemSupportClient();
                mClient.ImportAdhocFileCompleted += new EventHandler<ImportAdhocFileCompletedEventArgs>(mClient_ImportAdhocFileCompleted);
                // The last argument is true only when app.lcLicVal equals "SSL-000001". Completion
                // is handled in mClient_ImportAdhocFileCompleted.
                mClient.ImportAdhocFileAsync(tcFileName, OptionName, lcmainfilename, app.lcLicVal == "SSL-000001" ? true : false);
            }
            return true;
        }

        private bool Info_Click()
        {
            this.ShowShortcutKeyInfo = true;
            return true;
        }

        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Ok",
                STr2 = "Alt + O",
                STr3 = "Retrieve Data",
                STr4 = OptionName == "brImpindfile2343" ? "PAYMENTSTOP" : "ADHOCAMTIMPORT"
            });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
            // After the grid is filled, the form keeps no reference to the list.
            lstShortcutInfo = null;
        }

        private void mClient_getAdhocDetailsCompleted(object sender, getAdhocDetailsCompletedEventArgs e)
        {
            // The loading state is cleared before the results are checked, so it also ends when
            // the call fails.
            IsLoading = false;
            mClient.getAdhocDetailsCompleted -= new EventHandler<getAdhocDetailsCompletedEventArgs>(mClient_getAdhocDetailsCompleted);
            lstAdhocDetails = new List<Model.LienFundSC>();
            // Grid rows are shown only when both the error check and the unpacking of e.Result
            // succeed. If either returns false, nothing more happens here.
            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<Model.LienFundSC>>(e.Result, out lstAdhocDetails))
            {
                if (lstAdhocDetails != null)
                {
                    if (lstAdhocDetails.Count > 0)
                    {
                        grConAdhocAmt.ItemsSource = lstAdhocDetails;
                    }
                    else MessageHelper.Show("No Details Exist", "No Data Found", grConAdhocAmt);
                }
                else MessageHelper.Show("No Details Exist", "No Data Found", grConAdhocAmt);
            }
        }

        private void mClient_ImportAdhocFileCompleted(object sender, ImportAdhocFileCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.ImportAdhocFileCompleted -= new EventHandler<ImportAdhocFileCompletedEventArgs>(mClient_ImportAdhocFileCompleted);
            if(DeCompressor.ErrorHandle(e.Error,"Error",deDate))
            {
                // Only the result "99" produces the mode-specific "added" message. Any other
                // result shows nothing.
                if (e.Result == "99")
                {
                    if (OptionName == "brImpindfile2343")
                        MessageHelper.Show("Payment Stop Details Added to the Oracle Database", "Payment Request", deDate);
                    else MessageHelper.Show("Adhoc Details Added to the Oracle Database", "Payment Request", deDate);
                    // Only the payment-stop mode reloads data: a new client fetches the rows
                    // stored for the chosen date into the grid.
                    if (OptionName == "brImpindfile2343")
                    {
                        IsLoading = true;
                        mClient = ServiceFactory.CreateSystemSupportClient();
                        mClient.getAdhocDetailsCompleted += new EventHandler<getAdhocDetailsCompletedEventArgs>(mClient_getAdhocDetailsCompleted);
                        // Takes the first ten characters of the date picker's value as a string
                        // and parses them as dd/MM/yyyy.
                        DateTime date = System.DateTime.ParseExact(Convert.ToString(deDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        mClient.getAdhocDetailsAsync(OptionName, date);
                    }
                }
            }
        }
        /// <summary>
        /// Aborts both service clients and detaches the handlers listed here, then nulls the fields
        /// and controls so the form no longer holds them.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.getAdhocDetailsCompleted -= new EventHandler<getAdhocDetailsCompletedEventArgs>(mClient_getAdhocDetailsCompleted);
                mClient.ImportAdhocFileCompleted -= new EventHandler<ImportAdhocFileCompletedEventArgs>(mClient_ImportAdhocFileCompleted);
                mClient = null;
            }

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
                mOptionHistory = null;
            }

            lstShortcutInfo = null;
            lstAdhocDetails = null;
            ActControl = null;
            ctxtFile = null;
            deDate = null;
            gcClientCode = gcClientName = gcPayStop = gcPISAmt = gcReqAmt = gcTrDate = null;
            grConAdhocAmt = null;
            grVwAdhocAmt = null;
            lblDate = null;
            lcFile = lcmainfilename = tcFileName = OptionName = null;
            MainLayout = null;
            UploadVar1 = null;
            objDialog = null;
        }

        public string GetTitle()
        {
            // Any option name other than the two modes gives an empty title.
            if (OptionName == "brImpindfile2344") return "Adhoc Amount Import";
            else if (OptionName == "brImpindfile2343") return "Payment Request Import";
            else return "";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                // The file box gets focus in "brImpindfile2344" mode. Every other option gets the
                // date picker.
                if (OptionName == "brImpindfile2344") return ctxtFile;
                else return deDate;
            }
        }

        private void ctxtFile_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            try
            {
                objDialog = new Microsoft.Win32.OpenFileDialog();
                UploadVar1 = new UploadControl();
                objDialog.Filter = "(*.*)|*.*";
                objDialog.Multiselect = false;

                // && binds tighter than ||, so while lcFilePathName names an existing file the
                // dialog is never shown. Otherwise the upload runs only when the user confirms the
                // dialog.
                if (!string.IsNullOrWhiteSpace(lcFilePathName) && System.IO.File.Exists(lcFilePathName) || objDialog.ShowDialog() == true)
                {
                    if (!string.IsNullOrWhiteSpace(lcFilePathName) && System.IO.File.Exists(lcFilePathName))
                        objDialog.FileName = lcFilePathName;
                    // lcmainfilename keeps the full local path, and tcFileName gets the
                    // date-prefixed name the upload sends.
                    lcmainfilename = objDialog.FileName;
                    tcFileName = System.DateTime.Now.ToString("ddMMyyyy") + System.IO.Path.GetFileName(objDialog.FileName);
                    // The loading state set here is cleared by the upload's completion or error
                    // handler, or by the catch block below.
                    IsLoading = true;
                    lcFile = UploadFile(new FileInfo(objDialog.FileName), tcFileName, UploadVar1, "btnPath1");
                    ctxtFile.Focus();
                }
            }
            catch (Exception ex)
            {
                // Failures while picking or uploading the file are written to the error log and
                // shown to the user.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                System.Reflection.MethodBase.GetCurrentMethod().Name);
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Opens the file for reading and queues it on the upload control under FileName. It starts
        /// the upload without waiting and returns only the file-name part of the local path.
        /// </summary>
        public string UploadFile(FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar, string tcButton)
        {
            UploadProgressBar.Items.Clear();
            System.IO.Stream streamToUpload = null;
            string lcFilename = string.Empty;
            lcFilename = vFileInfo.FullName;
            streamToUpload = vFileInfo.OpenRead();
            UploadControl UploadProgressBar_ = UploadProgressBar;
            UploadProgressBar_.Items.Add(new ItemInfo(FileName, streamToUpload, null));
            // The handler address is the service URL with "/service1.svc" replaced by
            // "/Handler/ImportHairCut.ashx". The replace is case-sensitive, and a URL without that
            // segment is used unchanged.
            UploadProgressBar_.WebHandlerUri = new Uri(((App)Application.Current).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));
            UploadProgressBar_.UploadError += new EventHandler<UploadErrorEventArgs>(UploadProgressBar_UploadError);
            // The file box shows only the short file name. Ok_Click checks this text to decide
            // whether a file was chosen.
            ctxtFile.Text = vFileInfo.Name;
            UploadProgressBar_.Visibility = System.Windows.Visibility.Visible;
            UploadProgressBar_.StartUpload();
            UploadProgressBar_.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);

            return System.IO.Path.GetFileName(lcFilename);
        }

        /// <summary>
        /// Ends the loading state started before the upload. The grid is not changed.
        /// </summary>
        void UploadProgressBar_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            IsLoading = false;
        }

        void UploadProgressBar_UploadError(object sender, UploadErrorEventArgs e)
        {
            // Ends the loading state and shows the upload control's error message to the user.
            IsLoading = false;
            MessageHelper.Show(e.Message);
        }
    }
}
