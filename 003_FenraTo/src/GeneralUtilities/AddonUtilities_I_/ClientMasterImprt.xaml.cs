/*
 * A screen that imports client master records from a pipe-delimited file picked by the user. The
 * constructor wires the Import and Info buttons, starts an asynchronous load of the beneficiary DP
 * list into the lookup, binds the shortcut grid and runs an asynchronous rights check that decides
 * whether Import is enabled. Browsing for a file uploads it through an UploadControl to a handler
 * URL built from the app's service URL, and reads the expected record count from the file's first
 * line into iTotalRecords. Import checks the file name, DP code, DP ID and delimiter, then sends
 * them to the addon service. The reply is shown in a grid, and its row count is set against
 * iTotalRecords to show success figures, so a file must be browsed before Import can succeed.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using FenraTo.GeneralUtilities.AddonUtilities_I_;
using MessageBox = System.Windows.MessageBox;
using AppControls;
using System.Windows.Threading;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Editors;
using FenraTo.LDErrorWriter;
using FenraTo.SystemSupportProxy;
using DevExpress.Xpf.Editors.Popups;
using System.ServiceModel;
using FenraTo.AddonProxy;
using System.Reflection;
using DevExpress.Xpf.Grid;

namespace FenraTo.GeneralUtilities.AddonUtilities_I_
{
    public partial class ClientMasterImprt : BaseControl, IBaseControl
    {
        /// <summary>
        /// Client for the beneficiary DP list request; Dispose aborts it and detaches its handler.
        /// </summary>
        SystemSupportServiceClient lobentocl = null;
        /// <summary>
        /// Shared by the rights check and the import call; each call replaces it with a new client,
        /// and each completion handler detaches itself from whatever client the field holds at that
        /// moment.
        /// </summary>
        AddonServiceClient loClient = null;
        UploadControl UploadVar = null;
        System.IO.Stream mStream = null;
        Microsoft.Win32.OpenFileDialog objDialog = null;
        List<Model.GetBenMaster> _listBenDpid = null;
        List<tbllds> lstShortcutInfo = null;
        List<Model.ListContainer> _listContainer = null;
        List<Model.ListContainer> mContainer = null;
        List<Model.ClientMasterImportList> lstClientMasterImport = null;
        /// <summary>
        /// Record count taken from the text after the first pipe on the file's first line; the
        /// import completion handler uses it as the total for the success count.
        /// </summary>
        int iTotalRecords = 0;


        /// <summary>
        /// Holds only the file name returned by UploadFile, not the full path, and is passed as the
        /// file argument of the import call; it stays empty or null until a browse succeeds.
        /// </summary>
        string lcmaxPosTranferfile = string.Empty;
        string strDPCode = string.Empty, lcFileName = string.Empty;
        string iDPID = string.Empty, strDelimiter = string.Empty;
        string lcExch = string.Empty, _Error = string.Empty;
        string strFind = string.Empty;
        

        public ClientMasterImprt()
        {
            // Runs before InitializeComponent so the tab header text is set before the XAML
            // content loads.
            getTabHeading("PageHeader");
            InitializeComponent();
            IsLoading = true;
            _CurrActionControl = btnbasic;
            this.prgrBar.StyleSettings = new ProgressBarMarqueeStyleSettings();

            // Callbacks are attached before the asynchronous calls start, so the buttons respond
            // as soon as the screen appears.
            Actionfunction();
            Pageload();
            ShortCutBind();
            CheckRole();
        }
        void CheckRole()
        {
            // The option code sent here matches the code recorded against the Import shortcut in
            // ShortCutBind.
            loClient = ServiceFactory.CreateAddonServiceClient();
            loClient.GetRolesDetailsCompleted += loClient_GetRolesDetailsCompleted;
            loClient.GetRolesDetailsAsync("IMPINTTRADECLIENT", "", "",null);
        }

        void loClient_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            loClient.GetRolesDetailsCompleted -= loClient_GetRolesDetailsCompleted;
            if (!DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
            {
                return;
            }
            // The first element of the result decides whether Import is enabled; if the error
            // check fails, the handler returns and leaves the button as it was.
            btnbasic.EnableButton(ButtonType.Import, Convert.ToBoolean(e.Result[0]));

            if (!(Convert.ToBoolean(e.Result[0])))
            {
                MessageHelper.Show("You do not have rights to access this option");
            }
        }
        void Pageload()
        {
            _listBenDpid = new List<Model.GetBenMaster>();
            // Both boxes are read-only, so the DP ID can only come from the lookup's selection
            // handler and the file name only from the browse button.
            txtFileName.IsReadOnly = ctxtBenDPID.IsReadOnly = true;
            FillDetails();
        }

        void getTabHeading(string OptionCalled)
        {
            switch (OptionCalled)
            {
                case "PageHeader":
                    TabHeader = "Client Master Import";
                    break;
                default:
                    break;
            }
        }

        void Actionfunction()
        {
            btnbasic.ImportFunc = () =>
            {
                basicButton_ImportClick();
                return true;
            };
            btnbasic.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
        }

        void ImportClick()
        {
            try
            {
                int status = 0;
                int iRowIndId = 0;
                decimal iTotalAmt = 0;
                lcFileName = string.Empty;

                // Also catches a failed upload, because UploadFile returns null when it throws.
                if (string.IsNullOrWhiteSpace(lcmaxPosTranferfile))
                {
                    MessageHelper.Show("Please Select file to Import");
                    btnbasic.EnableButton(ButtonType.Import, true);
                    return;
                }
                lcFileName = lcmaxPosTranferfile;

                if (leDpDetails.SelectedItem != null)
                {
                    // The DP code comes from the selected GetBenMaster item, while the DP ID comes
                    // from the text box that the selection handler filled.
                    strDPCode = ((Model.GetBenMaster)leDpDetails.SelectedItem).CBENDPCODE.ToString();
                }
                else
                {
                    MessageHelper.Show("Beneficiary Code cannot be Left Empty", "Beneficiary Problem");
                    return;
                }

                if (!string.IsNullOrEmpty(ctxtBenDPID.Text))
                {

                    iDPID = Convert.ToString(ctxtBenDPID.Text.Trim());
                }
                else
                {
                    MessageHelper.Show("Beneficiary ID cannot be Left Empty", "Beneficiary Problem");
                    return;
                }

                strDelimiter = ctxtFileDelimiter.Text;
                // Only a single pipe character is accepted; any other text, including an empty
                // box, stops the import here.
                if(strDelimiter != "|")
                {
                    MessageHelper.Show("Delimiter has to be either | ", "Delimiter Problem");
                    return;
                }
                // Both the code and the ID are checked again just before the lookup and the button
                // are disabled.
                if (strDPCode == string.Empty || string.IsNullOrEmpty(ctxtBenDPID.Text))
                {
                    MessageHelper.Show("Beneficiary ID cannot be Left Empty", "Beneficiary Problem");
                    return;
                }

                EnableDisable(false);
                lcExch = string.Empty;
                _Error = string.Empty;

                btnbasic.EnableButton(ButtonType.Import, false);
                // The checkbox state goes to the service as an int flag, 1 when checked and 0
                // otherwise.
                int iEmailSelected = 0;
                if (nchkAutoEmailSelection.IsChecked.Value)
                {
                    iEmailSelected = 1;
                }
                else
                {
                    iEmailSelected = 0;
                }

                IsLoading = true;
                leDpDetails.IsEnabled = false;

                loClient = ServiceFactory.CreateAddonServiceClient();
                loClient.getImportClientMasterCompleted += new EventHandler<getImportClientMasterCompletedEventArgs>(loClient_getImportClientMasterCompleted);
                // status, row index and total amount are always sent as zero from this screen.
                loClient.getImportClientMasterAsync(lcFileName, iEmailSelected, strDPCode, iDPID, status, iRowIndId, iTotalAmt, null);

            }
            catch (Exception loEx)
            {
                // Within this method, only this catch block turns the lookup and Import back on if
                // the request cannot be started.
                EnableDisable(true);
                leDpDetails.IsEnabled = true;
                btnbasic.EnableButton(ButtonType.Import, true);
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #region FillDetails
        public void FillDetails()
        {
            try
            {
                lobentocl = FenraTo.ServiceFactory.CreateSystemSupportClient();
                lobentocl.GetBenDPlistCompleted += new EventHandler<GetBenDPlistCompletedEventArgs>(lobentocl_GetBenDPlistCompleted);
                lobentocl.GetBenDPlistAsync(null);
                // IsLoading is cleared as soon as the request is sent, not when the DP list
                // arrives.
                IsLoading = false;
            }
            catch (Exception loEX)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEX.Message, loEX.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                IsLoading = false;

            }
        }
        #endregion 

        /// <summary>
        /// Only the DP lookup is switched on and off here; the file name and delimiter boxes are
        /// left alone.
        /// </summary>
        void EnableDisable(bool p_Opt)
        {
            leDpDetails.IsEnabled = p_Opt;
        }

        #region InfoClickstart
        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }


        void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            // STr1 to STr4 hold the action name, key combination, description and option code
            // shown in the shortcut grid.
            lstShortcutInfo.Add(new tbllds() { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = "IMPINTTRADECLIENT" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
        #endregion

        #region BUTTONCLICKS
        void basicButton_ImportClick()
        {
            ImportClick();
        }
        #endregion

        #region fileupload
        string UploadFile(FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar)
        {
            try
            {
                // Items from any earlier upload are removed before the new file is added.
                UploadProgressBar.Items.Clear();

                // Import and Browse stay disabled until TotalUploadCompleted turns them back on.
                btnbasic.EnableButton(ButtonType.Import, false);
                btnPath.IsEnabled = false;
                mStream = null;
                // The open stream is kept in mStream and handed to the upload item, so it has to
                // stay open while the upload runs.
                mStream = vFileInfo.OpenRead();

                UploadProgressBar.Items.Add(new ItemInfo(vFileInfo.Name, mStream, null));
                // The handler address is built by replacing "/service1.svc" in the current service
                // URL with the handler path, so the upload goes to the same host as the service
                // calls.
                UploadProgressBar.WebHandlerUri = new System.Uri(((App)Application.Current).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));

                // Handlers are attached to the control passed in; btnPath_Click creates a new
                // UploadControl for each browse, so handlers do not pile up on one instance.
                UploadProgressBar.UploadError += new EventHandler<UploadErrorEventArgs>(UploadProgressBar_UploadError);
                UploadProgressBar.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);
                UploadProgressBar.TotalUploadCompleted += UploadProgressBar_TotalUploadCompleted;
                UploadProgressBar.Visibility = Visibility.Visible;
                UploadProgressBar.StartUpload();

                // Returns just the name part of the file, which becomes the value the import call
                // sends.
                return vFileInfo.Name;
            }
            catch (Exception loEx)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }
        #endregion
        #region WCF CallBack
        void loData_GetBenidCompleted(object sender, FenraTo.QueryDataProxy.GetBenidCompletedEventArgs e)
        {
            IsLoading = false;
            _listContainer = new List<Model.ListContainer>();
            // The result is first checked for a service error, then unpacked into containers; only
            // the first container's items are bound.
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out _listContainer, true, string.Empty, string.Empty))
            {

                var _RetVal = DeCompressor.Execute<List<Model.ClientMasterImportData>>(_listContainer[0].ListItem, string.Empty);
                if (_RetVal.Count > 0)
                {
                    leDpDetails.ItemsSource = _RetVal;
                    // The lookup displays the DP code and uses the DP ID as its value.
                    leDpDetails.DisplayMember = "CBENDPCODE ";
                    leDpDetails.ValueMember = "CBENDPID";
                    leDpDetails.SelectedIndex = 0;
                }
                else
                {
                    MessageHelper.Show("Beneficiary DpCode not found");
                }
            }
        }

        #region lobentocl_GetBenDPlistCompleted
        public void lobentocl_GetBenDPlistCompleted(object sender, FenraTo.SystemSupportProxy.GetBenDPlistCompletedEventArgs e)
        {
            try
            {
                // The handler detaches first, so a later FillDetails call is not handled twice by
                // the same client.
                lobentocl.GetBenDPlistCompleted -= lobentocl_GetBenDPlistCompleted;
                mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, e.Error, out mContainer))
                {
                    // Only the first container is read; its items become the lookup source.
                    _listBenDpid = DeCompressor.Execute<List<Model.GetBenMaster>>(mContainer[0].ListItem, string.Empty);

                    leDpDetails.ItemsSource = _listBenDpid;
                    // Selecting the first row raises the selection handler, which copies that
                    // row's DP ID into the read-only ID box.
                    leDpDetails.SelectedIndex = 0;
                }
            }
            catch (Exception loEx)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }


        #endregion

        #region loClient_getImportClientMasterCompleted
        void loClient_getImportClientMasterCompleted(object sender, getImportClientMasterCompletedEventArgs e)
        {
            loClient.getImportClientMasterCompleted -= loClient_getImportClientMasterCompleted;
            // The grid stays hidden until a reply has been unpacked.
            grClientMasterImport.Visibility = Visibility.Collapsed;
            IsLoading = false;
            mContainer = null;

            // Starts empty so the counts below still work when the call returns nothing;
            // every record is then counted as a success.
            lstClientMasterImport = new List<Model.ClientMasterImportList>();
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, e.Error, out mContainer))
            {
                // Each container replaces the list and the grid source, so with several containers
                // only the last one is shown and counted.
                for (int iIndex = 0; iIndex <= mContainer.Count - 1; iIndex++)
                {
                    lstClientMasterImport = DeCompressor.Execute<List<Model.ClientMasterImportList>>(mContainer[iIndex].ListItem, string.Empty);
                    grClientMasterImport.ItemsSource = null;
                    grVwClientMasterImport.Visibility = Visibility.Visible;
                    grClientMasterImport.ItemsSource = lstClientMasterImport;
                    grClientMasterImport.Visibility = Visibility.Visible;
                }
            }
            else
            {
                // On a service error or a reply that cannot be unpacked, the success labels keep
                // their earlier values.
                return;
            }

            int iSuccessTot = lstClientMasterImport.Count;
            decimal dSuccessPerc = 0;
            // The returned rows are subtracted from the file's total. For example, a header count
            // of 250 with 10 rows returned gives 240 successes.
            iSuccessTot = iTotalRecords - lstClientMasterImport.Count;
            // Math.Abs shows only the size of the number, so 5 returned rows against a header
            // count of 3 shows 2.
            ntxtSuccessRec.Content = Convert.ToString(Math.Abs(iSuccessTot));
            // The multiplication and division use ints before the result goes into the decimal, so
            // 5 successes out of 7 give 500 / 7 = 71, with the fraction dropped. A zero total
            // gives 0 and avoids dividing by zero.
            dSuccessPerc = iTotalRecords != 0 ? iSuccessTot * 100 / iTotalRecords : 0;
            ntxtSuccessPerc.Content = Convert.ToString(Math.Abs(dSuccessPerc));
        }
        #endregion

      

        #endregion

        private void leDpDetails_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Keeps ctxtBenDPID in step with the selected beneficiary row; ImportClick reads the
            // ID from this box.
            ctxtBenDPID.Text = ((Model.GetBenMaster)leDpDetails.SelectedItem).CBENDPID.ToString();
        }

        private void btnPath_Click(object sender, RoutedEventArgs e)
        {
                try
                {

                    // A new UploadControl per browse keeps the upload events of different files
                    // apart.
                    UploadVar = new UploadControl();
                    objDialog = new Microsoft.Win32.OpenFileDialog();
                    objDialog.Filter = "(*.*)|*.*";
                    objDialog.Multiselect = false;

                    if (objDialog.ShowDialog() == true)
                    {
                        // The upload starts before the header is parsed, so it runs even if the
                        // count on the first line cannot be read.
                        lcmaxPosTranferfile = UploadFile(new FileInfo(objDialog.FileName), "test", UploadVar);
                        FileStream objOrigDetails = (FileStream)objDialog.OpenFile();
                        using (StreamReader srDupDetails = new StreamReader(objOrigDetails))
                        {
                            strFind = srDupDetails.ReadLine();
                            // The count is the text after the first pipe. For "HDR|250" the pipe
                            // is at index 3, so RecNo becomes 4 and "250" is converted to 250.
                            // With no pipe, IndexOf gives -1, RecNo becomes 0 and the whole line
                            // is converted.
                            int RecNo = strFind.IndexOf("|", 0, strFind.Length);
                            RecNo = RecNo + 1;
                            strFind = strFind.Substring(RecNo, (strFind.Length - RecNo));
                            // A non-numeric count or an empty file throws here, and the catch
                            // block below only logs it, so the total label is not updated.
                            iTotalRecords = Convert.ToInt32(strFind);
                        }
                        objOrigDetails.Close();

                        FileStream loDetails = (FileStream)objDialog.OpenFile();
                        Byte[] lcBuffer = new byte[loDetails.Length];
                        loDetails.Read(lcBuffer, 0, lcBuffer.Length);

                        ntxtTotalRec.Content = iTotalRecords;
                        loDetails.Close();
                        txtFileName.Text = lcmaxPosTranferfile;
                        // The lookup is enabled again because a completed browse is the point at
                        // which an import can be prepared.
                        leDpDetails.IsEnabled = true;
                        objDialog = null;
                    }
                }
                catch (Exception ex)
                {
                    LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                }
            }

        #region Uploading
        private void UploadProgressBar_UploadError(object sender, UploadErrorEventArgs e)
        {
            // Upload errors are only shown to the user; the buttons stay as UploadFile left them
            // until the total-completed event fires.
            MessageHelper.Show(e.Message);
        }

        #region firefilelload

        private void UploadProgressBar_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            try
            {
                // Forwards each finished file to subscribers of UploadedSuccessfully; with no
                // subscribers nothing happens.
                if (UploadedSuccessfully != null)
                {
                    UploadedSuccessfully(sender, e);
                }
            }
            catch (Exception loEx)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        private void UploadProgressBar_TotalUploadCompleted(object sender, EventArgs e)
        {
            try
            {
                // Undoes the disabling done in UploadFile once every queued item has finished.
                btnbasic.EnableButton(ButtonType.Import, true);
                btnPath.IsEnabled = true;
            }
            catch (Exception loEx)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Raised once for each uploaded item, with the arguments the upload control gave.
        /// </summary>
        public event EventHandler<UploadItemEventArgs> UploadedSuccessfully;
        #endregion

        #region IDisposable Members

        public string GetTitle()
        {
            // Returns the same text that getTabHeading sets as the tab header.
            return "Client Master Import";
        }

        public Control DefaultFocusableControl
        {
            // The file name box gets the default focus, even though it is read-only.
            get { return this.txtFileName; }
        }

        public void Dispose()
        {
            if (loClient != null)
            {
                // Clients are aborted before their handlers are detached, so no pending reply is
                // handled after disposal.
                loClient.Abort();
                loClient.getImportClientMasterCompleted -= new EventHandler<getImportClientMasterCompletedEventArgs>(loClient_getImportClientMasterCompleted);
                loClient.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(loClient_GetRolesDetailsCompleted);
                loClient = null;
            }
            if (lobentocl != null)
            {
                lobentocl.Abort();
                lobentocl.GetBenDPlistCompleted -= new EventHandler<GetBenDPlistCompletedEventArgs>(lobentocl_GetBenDPlistCompleted);
                lobentocl = null;
            }
            _listBenDpid = null;
            lstShortcutInfo = null;
            _listContainer = null;
            mContainer = null;
            lstClientMasterImport = null;
            // Detaches the handlers that are wired outside this file's code, so the released
            // lookup and button no longer point back to this control.
            leDpDetails.SelectedIndexChanged -= new RoutedEventHandler(leDpDetails_SelectedIndexChanged);
            leDpDetails.ItemsSource = null;
            lcmaxPosTranferfile = null;
            strDPCode = null;
            lcFileName = null;
            iDPID = null;
            strDelimiter = null;
            lcExch = null;
            _Error = null;
            strFind = null;
            btnPath.Click -= new RoutedEventHandler(btnPath_Click);
            UploadedSuccessfully = null;
            UploadVar = null;
            mStream = null;
            objDialog = null;
            // Named XAML elements, content and data context are set to null so the control keeps
            // no references to its visual tree after disposal.
            layoutRoot = null;
            GrpSelectCriteria = null;
            lblNSETrf = null;
            txtFileName = null;
            btnPath = null;
            leDpDetails = null;
            ctxtBenDPID = null;
            ctxtFileDelimiter = null;
            nchkAutoEmailSelection = null;
            btnbasic = null;
            _CurrActionControl = null;
            prgrBar = null;
            lyGrpTiles = null;
            ntxtTotalRec = null;
            ntxtSuccessRec = null;
            ntxtSuccessPerc = null;
            grClientMasterImport = null;
            grVwClientMasterImport = null;
            gceClientCode = null;
            gceClientName = null;
            gceResult = null;
            gceReason = null;
            gceTableName = null;
            Content = null;
            DataContext = null;
        }

        #endregion
    }
}
