/*
 * Uploads a file the user chooses, then asks the import service to load MICR bank details from it.
 * The path button opens a file dialog and pushes the file through the shared UploadControl to a
 * web handler. Import then sends the uploaded file name to ImportBankMICRAsync and reports success
 * when the reply carries no error. Import and the path button are disabled while an upload or
 * import runs. The upload completion events, the service reply or a caught exception turn them
 * back on.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.IO;

using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Controls;
using AppControls;
using FenraTo.ImportProxy;
using DevExpress.Xpf.Ribbon;
using Microsoft.Win32;
using System.IO.IsolatedStorage;
using System.Data.OleDb;

namespace FenraTo.Import
{
    /// <summary>
    /// Interaction logic for "ImportBankMICR.xaml"
    /// </summary>
    public partial class ImportBankMICR : BaseControl, IBaseControl
    {

        #region Variables

        /// <summary>
        /// Created anew on each Import and released in Dispose.
        /// </summary>
        private ImportServiceClient loWebSrv = null;
        /// <summary>
        /// One control serves the whole life of the screen, and each upload clears its items before
        /// adding the new file.
        /// </summary>
        private UploadControl UploadVar = new UploadControl();
        /// <summary>
        /// Raised by this screen itself from FileUploadCompleted; UploadFile subscribes
        /// ImportBankMICR_UploadedSuccessfully to it.
        /// </summary>
        public event EventHandler<UploadItemEventArgs> UploadedSuccessfully;
        private Microsoft.Win32.OpenFileDialog objDialog = null;

        /// <summary>
        /// variables
        /// </summary> 
        string lcVarFile = string.Empty;
        /// <summary>
        /// Copied from CurrentCompany in the constructor.
        /// </summary>
        string tcFirmnumber = string.Empty;
        string tcFinancialyear = string.Empty;
        /// <summary>
        /// Set from lcVarFile when Import starts and sent to the service.
        /// </summary>
        string tcFilename = string.Empty;
        #endregion Variables
        /// <summary>
        /// Rows shown in the shortcut key help grid.
        /// </summary>
        private List<tbllds> lstShortcutInfo = null;

        #region Constructor
        public ImportBankMICR()
        {
            InitializeComponent();
            //Shortcuts Bind
            ShortCutBind();
            //Action / Crud control 
            _CurrActionControl = navCrud;
            //Progress and window bind
            prgrBar.StyleSettings = new ProgressBarMarqueeStyleSettings();
            //common variable bind
            tcFirmnumber = CurrentCompany.Firmnumber;
            tcFinancialyear = CurrentCompany.FinancialYear;
            // Sizes the control at three times its layout size in both directions.
            this.Width = 3 * this.Width;
            this.Height = 3 * this.Height;
            // Shortcut key binding
            ButtonFuncCall();
        }       
        private void basicButtons1_ImportClick(object sender, AppControls.BasicButtonArgs e)
        {
            ImportClick();
        }
        #endregion Constructor
        #region Webservice Reply
        private void loWebSrv_ImportBankMICRCompleted(object sender, ImportBankMICRCompletedEventArgs e)
        {
            try
            {
                // Whatever the outcome, the handler detaches itself, re-enables Import and the
                // path button, and hides the progress bar before it checks the result.
                loWebSrv.ImportBankMICRCompleted -= new EventHandler<ImportBankMICRCompletedEventArgs>(loWebSrv_ImportBankMICRCompleted);
                navCrud.EnableButton(ButtonType.Import, true); // Import 
                btnPath.IsEnabled = true;
                prgrBar.Visibility = Visibility.Collapsed;
            
                // The success message appears only when ErrorHandle accepts e.Error.
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    MessageHelper.Show("MICR Bank Details Uploaded Successfully", "Import", btnPath);
                }

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region Button Action
        private void btnPath_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                objDialog = new Microsoft.Win32.OpenFileDialog();

                objDialog.Filter = "(*.*)|*.*";
                objDialog.Multiselect = false;

                bool? returnResult = objDialog.ShowDialog();
                if (returnResult == true)
                {
                    // UploadFile names the upload item after the file's own Name and returns that
                    // name, or null on failure. The returned name is kept for Import and shown in
                    // the path box.
                    lcVarFile = UploadFile(new FileInfo(objDialog.FileName), "test", UploadVar);
                    txtPathofFile.Text = lcVarFile;
                }
            }
            catch (Exception ex)
            {

                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion Button Action

        #region Import
        private void ImportClick()
        {
            try
            {
                // Import needs a prior upload. With an empty name it warns and leaves Import
                // enabled.
                if (lcVarFile.Trim() == string.Empty)
                {
                    MessageHelper.Show("File Name cannot be Left Empty", "File Problem", btnPath);
                    navCrud.EnableButton(ButtonType.Import, true);
                    return;
                }
              
                // Shows progress and locks both buttons until loWebSrv_ImportBankMICRCompleted or
                // the catch below releases them.
                prgrBar.Visibility = Visibility.Visible;
                btnPath.IsEnabled = false;
                navCrud.EnableButton(ButtonType.Import, false);
                DateTime tdVchrDt = DateTime.Today;
                tcFilename = lcVarFile;
                // Each Import uses a new client, and its handler detaches itself on reply.
                loWebSrv = ServiceFactory.CreateImportClient();
                loWebSrv.ImportBankMICRCompleted += new EventHandler<ImportBankMICRCompletedEventArgs>(loWebSrv_ImportBankMICRCompleted);
                loWebSrv.ImportBankMICRAsync(tcFilename, null);
            }
            catch (Exception ex)
            {
                navCrud.EnableButton(ButtonType.Import, true);
                // After a failure the path button and Import are both enabled again.
                btnPath.IsEnabled = true;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        private void ButtonFuncCall() //-- To call Button Function
        {
            // Both navigation bar actions report success to the bar after running.
            navCrud.ImportFunc = () => { ImportClick(); return true; };
            navCrud.InfoFunc = () => { InfoClick(); return true; };
        }

        #region Info
        private void InfoClick()
        {
            // Shows the shortcut grid filled in ShortCutBind.
            ShowShortcutKeyInfo = true;
        }
        #endregion Info
        #endregion Import


        #region Bind Shortcuts
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();            
            // Adds one help row: the Import action, the keys Alt + I, its description and a fourth
            // value.
            lstShortcutInfo.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = "Importbankdetails" }); 
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }
        #endregion
        #region Upload
        public string UploadFile(FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar)
        {
            try
            {
                UploadProgressBar.Items.Clear();
                // Import and the path button stay disabled from the start of the upload until a
                // completion event or an error here turns them back on.
                navCrud.EnableButton(ButtonType.Import, false);
                btnPath.IsEnabled = false;
                Stream fs = null;
                fs = vFileInfo.OpenRead();
                UploadProgressBar.Items.Add(new ItemInfo(vFileInfo.Name, fs));
                
                // The handler address is the service URL with /service1.svc replaced by the
                // handler path.
                UploadProgressBar.WebHandlerUri = new Uri((Application.Current as App).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));
              
                UploadProgressBar.UploadError += new EventHandler<UploadErrorEventArgs>(UploadProgressBar_UploadError);
                UploadProgressBar.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);
                UploadProgressBar.TotalUploadCompleted += new EventHandler(UploadProgressBar_TotalUploadCompleted);
                // Wires the screen's own UploadedSuccessfully event so the buttons come back once
                // the file has arrived.
                UploadedSuccessfully += new EventHandler<UploadItemEventArgs>(ImportBankMICR_UploadedSuccessfully);
                UploadProgressBar.Visibility = System.Windows.Visibility.Visible;
                UploadProgressBar.StartUpload();
                return vFileInfo.Name;
            }
            catch (Exception ex)
            {
                // If opening the file or starting the upload throws, the buttons come back at once
                // and null is returned.
                navCrud.EnableButton(ButtonType.Import, true);
                btnPath.IsEnabled = true;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }
        /// <summary>
        /// Reached through UploadedSuccessfully. It checks the screen's UploadVar for items, not
        /// the sender.
        /// </summary>
        void ImportBankMICR_UploadedSuccessfully(object sender, UploadItemEventArgs e)
        {
            if (UploadVar.Items.Count > 0)
            {
                navCrud.EnableButton(ButtonType.Import, true);
                btnPath.IsEnabled = true;
            }
        }
        /// <summary>
        /// Only shows the upload error; the buttons stay as they are.
        /// </summary>
        private void UploadProgressBar_UploadError(object sender, UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
        }
        private void UploadProgressBar_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            try
            {
                // The event is raised only when a subscriber exists. Exceptions from subscribers
                // are logged.
                if (UploadedSuccessfully != null)
                {
                    UploadedSuccessfully(sender, e);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// A second path to the same re-enable that UploadedSuccessfully performs, reached once all
        /// items have uploaded.
        /// </summary>
        private void UploadProgressBar_TotalUploadCompleted(object sender, EventArgs e)
        {
            try
            {
                if (UploadVar.Items.Count > 0)
                {
                    navCrud.EnableButton(ButtonType.Import, true);
                    btnPath.IsEnabled = true;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region IBaseControl Members     
        public string GetTitle()
        {
            return "Import Bank MICR Details (CD10)";
        }
        #endregion

        public Control DefaultFocusableControl
        {
            get
            {
                return btnPath;
            }
        }

        #region IDisposable Members

        public void Dispose()
        {
            // Aborts any running import and detaches its handler before dropping the client.
            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.ImportBankMICRCompleted -= new EventHandler<ImportBankMICRCompletedEventArgs>(loWebSrv_ImportBankMICRCompleted);
                loWebSrv = null;
            }

            lstShortcutInfo = null;

            lcVarFile = null;
            tcFirmnumber = null;
            tcFinancialyear = null;
            tcFilename = null;

            UploadedSuccessfully = null;
            UploadVar = null;
            objDialog = null;            


            // Named XAML elements are dropped too, so the control must not be used after Dispose.
            layoutItems = null;
            lyoutTop = null;
            lblPathofFile = null;
            txtPathofFile = null;
            btnPath = null;

            navCrud = null;

            _CurrActionControl = null;
            
            prgrBar = null;
        }
        
        #endregion

        /// <summary>
        /// Plain holder of three string properties and one int property, each backed by its own
        /// private field.
        /// </summary>
        public class tblld
        {

            private string mcStr1;

            private string mcStr2;

            private string mcStr3;

            private int mcStr4;


            public string Str1
            {
                get
                {
                    return this.mcStr1;
                }
                set
                {
                    this.mcStr1 = value;
                }
            }

            public string Str2
            {
                get
                {
                    return this.mcStr2;
                }
                set
                {
                    this.mcStr2 = value;
                }
            }

            public string Str3
            {
                get
                {
                    return this.mcStr3;
                }
                set
                {
                    this.mcStr3 = value;
                }
            }

            public int Str4
            {
                get
                {
                    return this.mcStr4;
                }
                set
                {
                    this.mcStr4 = value;
                }
            }
        }
        /// <summary>
        /// Plain holder of one string, exposed as CExchange.
        /// </summary>
        public class ExchangeDtl
        {
            #region Variable
            /// <summary>
            /// Control for Variables
            /// </summary>
            private string Exch;
            #endregion
            #region Properity
            public string CExchange
            {
                set { Exch = value; }
                get { return Exch; }
            }
            #endregion
        }
    }
}
