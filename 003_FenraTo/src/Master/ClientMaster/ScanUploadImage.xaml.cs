/*
 * Screen for attaching scanned documents to a client. The user finds a client by typing a code or
 * through a search dialog, picks a document type and holder, uploads one file over HTTP, then
 * saves a record of it; saved scans can be listed, viewed or deleted. Each server call creates a
 * service client in a shared field and registers a Completed handler, which detaches itself,
 * clears the busy flag and updates the controls. The getClientListCrietria bound to LayoutRoot is
 * the shared state: selection handlers write DOCUMENTID and HolderType, upload completion writes
 * FILENAME, and save and refresh read it.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Validation;
using System.IO;
using DevExpress.Xpf.Controls;
using FenraTo;
using Model;
using AppControls;
using System.Reflection;
using DevExpress.Mvvm.UI.Interactivity;
using FenraTo.MasterProxy;
using DevExpress.Xpf.Charts;
using DevExpress.Xpf.PdfViewer;

using System.ServiceModel;
using FenraTo.AddonProxy;
using System.ComponentModel;

namespace FenraTo.Master.ClientMaster
{
    public partial class ScanUploadImage : BaseControl, IBaseControl
    {
        #region Variable

        /// <summary>
        /// The record edited on screen, kept as LayoutRoot's DataContext so XAML bindings read and
        /// write it directly; the getter throws InvalidCastException if the DataContext holds any
        /// other type.
        /// </summary>
        public getClientListCrietria ScanUploadDetailContext
        {
            get { return (getClientListCrietria)LayoutRoot.DataContext; }
            set { LayoutRoot.DataContext = value; }
        }

        /// <summary>
        /// Client search dialog, created once and reused; its SearchDone, Closed and
        /// RadioButtonChecked events route back into this control.
        /// </summary>
        LDSearchWindow gcSearch = new LDSearchWindow();
        /// <summary>
        /// Holds the file name returned by UploadFile, or null when UploadFile caught an exception.
        /// </summary>
        private String lcVarFile = string.Empty;

        /// <summary>
        /// Replaced by a new client for each request; each completion handler detaches itself from
        /// the client held here at the time it runs.
        /// </summary>
        private FenraTo.MasterProxy.MasterServiceClient _MasterProxy = null;

        /// <summary>
        /// Rows shown in gridScanDocumentDetail, filled by the scan-details completion handler.
        /// </summary>
        protected internal List<getClientListCrietria> listScanDetails = null;
        protected internal getClientListCrietria objClientListCriteria = null;

        #region Control Variable
        /// <summary>
        /// Upload control handed to UploadFile; its items are cleared and refilled for each upload.
        /// </summary>
        UploadControl UploadScan = new UploadControl();
        /// <summary>
        /// True while a typed client code is being looked up; completion handlers read it to choose
        /// between filling the account name and filling the search grid, then reset it to false.
        /// </summary>
        private Boolean lbClientCheck = false;
        /// <summary>
        /// Preview window; ShowImage and ShowPDF replace it with a fresh window each time.
        /// </summary>
        BaseDXWindow wndImageViewer = null;
        Microsoft.Win32.OpenFileDialog objDialog = null;

        /// <summary>
        /// Result container from the server; index 0 and index 1 hold separately encoded lists that
        /// are unpacked one by one.
        /// </summary>
        List<ListContainer> mListContainer = null;

        /// <summary>
        /// Client rows from the most recent search or lookup.
        /// </summary>
        List<getSearchData> lo = new List<getSearchData>();

        #region ClientSearch
        /// <summary>
        /// Options for the holder combo; the first character of each entry's text is parsed as the
        /// holder number.
        /// </summary>
        List<tblld> lcHolderType = new List<tblld>();

        /// <summary>
        /// Pipe-delimited column settings for the search grid, rebuilt by GridColumnGenerator.
        /// </summary>
        SearchBox grdColumnGenerate = null;
        string lcFieldHeader = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcFieldName = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;

        #endregion

        /// <summary>
        /// Rows shown in the shortcut-key help grid.
        /// </summary>
        List<tbllds> lstShortcutInfo = null;
        App app = (App)System.Windows.Application.Current;
        /// <summary>
        /// Created once by CheckRole and reused for later role checks.
        /// </summary>
        FenraTo.AddonProxy.AddonServiceClient _AddonProxy = null;
        #endregion

        #region Constructor

        /// <summary>
        /// Builds the screen; server work starts when role checking begins here and when the
        /// control is first loaded.
        /// </summary>
        public ScanUploadImage()
        {
            // Must run first so BtnBasic, ShortcutKeyInfo and LayoutRoot exist before the calls
            // below use them.
            InitializeComponent();
            CrudNavigation();

            // Fills the shortcut help grid once; InfoClick only toggles its visibility.
            ShortCutBind();

            ScanUploadDetailContext = new getClientListCrietria();
            // Search dialog events are attached once here and detached in Dispose.
            gcSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcSearch_SearchDone);
            gcSearch.Closed += new EventHandler(gcSearch_Closed);
            wndImageViewer = new BaseDXWindow();
            wndImageViewer.Closing += new System.ComponentModel.CancelEventHandler(wndImageViewer_Closing);
            // Master data is loaded on Loaded rather than here, and the handler removes itself so
            // it runs only on the first load.
            this.Loaded += new RoutedEventHandler(ScanUploadImage_Loaded);
            
            // Asks the server whether Save is allowed; Save is enabled or disabled when the answer
            // arrives.
            CheckRole();
            

        }

        #endregion

        #endregion


        #region Event handlers

        /// <summary>
        /// Picks a file and starts its upload after size checks that depend on the document type.
        /// </summary>
        private void btn_click(object sender, RoutedEventArgs e)
        {
            // A document type is required first because the size limits below depend on it.
            if (string.IsNullOrWhiteSpace(leDocumentType.Text))
            {
                MessageHelper.Show("Select Document Type");
                return;
            }
            // The busy flag stays on when an upload starts; the upload error or completion handler
            // turns it off, while every rejected or cancelled path turns it off here.
            IsLoading = true;
            objDialog = new Microsoft.Win32.OpenFileDialog();
            objDialog.Filter = "(*.*)|*.*";
            objDialog.Multiselect = false;
            // ShowDialog returns a nullable bool, so comparing with true treats both false and
            // null as cancel.
            if (objDialog.ShowDialog() == true)
            {
                // Size in bytes, compared against decimal thresholds (10000, not 10240).
                Int64 iSize = new System.IO.FileInfo(objDialog.FileName).Length;
                // Checked in order: Signature must be at most 10000 bytes; Photograph must be
                // strictly between 20000 and 50000 (20000 or 50000 exactly is rejected, 30000
                // passes); any other type must be under 350000. A 12000-byte Signature is rejected
                // by the first test, while a 9000-byte one skips all tests and is uploaded.
                if (leDocumentType.Text == "Signature" && iSize > 10000)
                {
                    MessageHelper.Show("Signature Image Size Should not be more than 10Kb");
                    IsLoading = false;
                }
                else if (leDocumentType.Text == "Photograph" && (iSize <= 20000 || iSize >= 50000))
                {
                    MessageHelper.Show("Photograph Size should be between 20kb to 50kb");
                    IsLoading = false;
                }
                else if (iSize >= 350000)
                {
                    MessageHelper.Show("File Size should not be greater than 350kb");
                    IsLoading = false;
                }
                else
                {
                    // The name is set on the upload control before each upload.
                    UploadScan.Name = "ScanUpload2567";
                    lcVarFile = UploadFile(new System.IO.FileInfo(objDialog.FileName), "test", UploadScan);
                }
            }
            else
            {
                // Dialog cancelled, so no upload will clear the busy flag.
                IsLoading = false;
            }
        }

        void ScanUploadImage_Loaded(object sender, RoutedEventArgs e)
        {
            // Detached before FillDetails so reloading the control into the visual tree does not
            // refetch master data.
            this.Loaded -= ScanUploadImage_Loaded;
            FillDetails();

        }
        //Upload Methods

        #region Upload File
        public String UploadFile(System.IO.FileInfo vFileInfo, String FileName, UploadControl UploadProgressBar)
        {
            // Starts an asynchronous upload and returns at once with the file's name; the result
            // arrives later through UploadError or FileUploadCompleted. The FileName argument is
            // not used in building the request.
            try
            {
                // Clearing first keeps the control to a single item, the file about to be sent.
                UploadProgressBar.Items.Clear();
                System.IO.Stream str = null;
                // The opened stream goes into the upload item, which reads it when the upload
                // runs; it is not closed here.
                str = (System.IO.Stream)vFileInfo.OpenRead();
                UploadProgressBar.Items.Add(new DevExpress.Xpf.Controls.ItemInfo(vFileInfo.Name, str));
                // The handler address comes from the app's service URL: ".../service1.svc" becomes
                // ".../Handler/ImportHairCut.ashx"; a URL without that segment is used unchanged.
                UploadProgressBar.WebHandlerUri = new System.Uri((System.Windows.Application.Current as App).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));
                UploadProgressBar.UploadError += new EventHandler<UploadErrorEventArgs>(UploadProgressBar_UploadError);
                UploadProgressBar.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);
                UploadProgressBar.Visibility = System.Windows.Visibility.Visible;
                // Upload runs in the background; this method does not wait for it.
                UploadProgressBar.StartUpload();

                // This name is returned even though the upload may still fail later.
                return vFileInfo.Name;
            }
            catch (Exception ex)
            {

                // The upload never started, so no event will clear the busy flag; it is cleared
                // here instead.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return null;
            }

        }
        /// <summary>
        /// UploadControl failed show error message method
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void UploadProgressBar_UploadError(object sender, UploadErrorEventArgs e)
        {
            IsLoading = false;
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// UploadControl page on finally upload success message
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void UploadProgressBar_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            try
            {
                // Busy flag is cleared before anything else, so it goes off even if updating the
                // context below throws.
                IsLoading = false;
                // FILENAME set here is what SaveClick checks, so saving is only possible after an
                // upload completes.
                if (!string.IsNullOrWhiteSpace(e.ItemInfo.Name))
                {
                    ScanUploadDetailContext.FILENAME = e.ItemInfo.Name ;
                    ctxtScanFile.Text = e.ItemInfo.Name;
                }
            }
            catch (Exception ex)
            {

                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            return;
        }

        #endregion Upload File
        /// <summary>
        /// Copies the selected document type's ID into the bound record as a string.
        /// </summary>
        private void leDocumentType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (leDocumentType != null)
            {
                // Assumes the selected item is a getScanDocumentSC; a null selection throws here.
                var Value = (leDocumentType.SelectedItem as getScanDocumentSC).cDocID.ToString();
                ScanUploadDetailContext.DOCUMENTID = Value;
            }
        }
        /// <summary>
        /// Requests the stored file for the grid's selected row so it can be previewed.
        /// </summary>
        private void Button_Click(object sender, RoutedEventArgs e)
        {
            IsLoading = true;
            _MasterProxy = ServiceFactory.CreateMasterClient();
            getClientListCrietria vScanUploadDtl = new getClientListCrietria();
            // No selected row means nothing to show, so the busy flag is cleared and no request is
            // sent.
            vScanUploadDtl = gridScanDocumentDetail.SelectedItem as getClientListCrietria;
            if (vScanUploadDtl == null)
            {
                IsLoading = false;
                return;
            }
            _MasterProxy.GetScanUploadImageCompleted += new EventHandler<GetScanUploadImageCompletedEventArgs>(_MasterProxy_GetScanUploadImageCompleted);
            // Sends the owner code, the document ID and a label joined from account and proof ID,
            // e.g. FIBSACCT "A1" and PROOFID "P2" give "A1 - P2".
            _MasterProxy.GetScanUploadImageAsync(vScanUploadDtl.OOWNCODE, vScanUploadDtl.DOCUMENTID, vScanUploadDtl.FIBSACCT + " - " + vScanUploadDtl.PROOFID);

        }
        void wndImageViewer_Closing(object sender, System.ComponentModel.CancelEventArgs e)
        {

        }

        /// <summary>
        /// Deletes the selected row on the server; the completion handler then reloads the grid.
        /// </summary>
        private void ButtonInfo1_Click(object sender, RoutedEventArgs e)
        {
            _MasterProxy = ServiceFactory.CreateMasterClient();
            getClientListCrietria vScanUploadDtl = new getClientListCrietria();
            vScanUploadDtl = gridScanDocumentDetail.SelectedItem as getClientListCrietria;
            // "D" is kept on the bound record so the shared completion handler can show the delete
            // message instead of the update message.
            ScanUploadDetailContext.UserAction = "D";
            _MasterProxy.UdateScanUploadCompleted += new EventHandler<UdateScanUploadCompletedEventArgs>(_MasterProxy_UdateScanUploadCompleted);
            // The selected row is sent, not the bound record, while the action code comes from the
            // bound record.
            _MasterProxy.UdateScanUploadAsync(vScanUploadDtl, ScanUploadDetailContext.UserAction);
        }
        /// <summary>
        /// Sets the holder number from the combo text.
        /// </summary>
        private void cbcHolder_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (string.IsNullOrEmpty(cbcHolder.Text))
                return;
            // Only the first character is parsed: "1st" gives 1. Text that does not start with a
            // digit makes Convert.ToInt16 throw FormatException.
            ScanUploadDetailContext.HolderType = Convert.ToInt16(cbcHolder.Text.Substring(0, 1));         
            
        }
        #region Client Module

        /// <summary>
        /// Opens the client search dialog with an empty grid so earlier results are not shown.
        /// </summary>
        private void leAccCode_SearchClicked(object sender, SimpleSearchEditArgs e)
        {
            // Assigning an empty string clears the rows because it is an empty character sequence.
            gcSearch.GridControl.ItemsSource = string.Empty;          
            searchMethod();
        }
        /// <summary>
        /// Only hides the dialog, so the same instance can be shown again by searchMethod.
        /// </summary>
        private void gcSearch_Closed(object sender, EventArgs e)
        {
            try
            {
                gcSearch.Hide();

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Turns the clicked radio button into a search key and asks the server for matching
        /// clients.
        /// </summary>
        private void gc_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {

                var ss = (sender as System.Windows.Controls.RadioButton).Content;
                var vcSearch = ss.ToString();
                // "All" becomes "Refresh", "0-9" is passed through, and any other label becomes a
                // prefix pattern, e.g. "K" gives "K%".
                switch (vcSearch)
                {
                    case "All":
                        vcSearch = "Refresh";
                        break;
                    case "0-9":
                        vcSearch = "0-9";
                        break;
                    default:
                        vcSearch = ss + "%";
                        break;
                }
                // The key goes in the first argument with the code empty; leAccCode_KeyDown does
                // the reverse.
                _MasterProxy = ServiceFactory.CreateMasterClient();
                gcSearch.GridControl.ShowLoadingPanel = true;
                _MasterProxy.getSearchClientCompleted += new EventHandler<getSearchClientCompletedEventArgs>(_MasterProxy_getSearchClientCompleted);
                // lbClientCheck is false for this path, so the completion handler fills the search
                // grid.
                _MasterProxy.getSearchClientAsync(vcSearch, string.Empty);
            }
            catch (Exception ex)
            {

                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Copies the chosen client into the account fields when the dialog reports a finished
        /// selection.
        /// </summary>
        private void gcSearch_SearchDone(bool completedWork)
        {
            try
            {
                // False means the dialog finished without a choice, so nothing is copied.
                if (completedWork)
                {
                    // If no row is selected the next line throws, and the catch only logs it.
                    getSearchData vItem1 = gcSearch.GridControl.SelectedItem as getSearchData;
                    leAccCode.Text = vItem1.CCLIENTCODE;
                    txtAccName.Text = vItem1.CCLIENTNAME;
                    gcSearch.Hide();
                    completedWork = false;
                }
                return;

            }
            catch (Exception ex)
            {

                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            return;
        }
        /// <summary>
        /// Runs when leAccCode validates; only text typed by the user triggers a lookup, so values
        /// set in code (such as from the search dialog) do not.
        /// </summary>
        private void leAccCode_LostFocus(object sender, ValidationEventArgs e)
        {
            // Other update sources are ignored so that programmatic changes do not cause repeated
            // lookups.
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.TextInput)
            {
                var vcClientCode = leAccCode.Text;
                if (!string.IsNullOrWhiteSpace(vcClientCode))
                {
                    // Flag makes the completion handler fill the account name and holder list
                    // instead of the search grid.
                    lbClientCheck = true;
                    IsLoading = true;
                    _MasterProxy = ServiceFactory.CreateMasterClient();
                    _MasterProxy.getSearchClientDtlsCompleted += new EventHandler<getSearchClientDtlsCompletedEventArgs>(_MasterProxy_getSearchClientDtlsCompleted);
                    // The same code is passed as both arguments.
                    _MasterProxy.getSearchClientDtlsAsync(vcClientCode, vcClientCode);
                }
                else
                {
                    // An empty code clears the name so it cannot stay paired with a removed code.
                    txtAccName.Text = string.Empty;
                }
            }
        }

        /// <summary>
        /// Enter in the code box runs the client lookup through the search service rather than the
        /// details service.
        /// </summary>
        private void leAccCode_KeyDown(object sender, KeyEventArgs e)
        {
            var vcClientCode = leAccCode.Text;
            // Only Return triggers the lookup; other keys just type.
            if (e.Key == Key.Return)
            {
                if (!string.IsNullOrWhiteSpace(vcClientCode))
                {
                    // Set before the call so the completion handler takes the name-filling branch.
                    lbClientCheck = true;
                    IsLoading = true;
                    _MasterProxy = ServiceFactory.CreateMasterClient();
                    _MasterProxy.getSearchClientCompleted += new EventHandler<getSearchClientCompletedEventArgs>(_MasterProxy_getSearchClientCompleted);
                    // Code goes in the second argument, leaving the search key empty.
                    _MasterProxy.getSearchClientAsync(string.Empty, vcClientCode);
                }
                else
                {
                    txtAccName.Text = string.Empty;
                }
            }
        }
        #endregion

        #endregion

        #region Methods

        /// <summary>
        /// role checking of the control based on the login id.
        /// </summary>
        private void CheckRole()
        {
            // The addon client is built once and pointed at the application's current service URL
            // instead of its configured address.
            if (_AddonProxy == null)
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                System.ServiceModel.EndpointAddress endPoint = new System.ServiceModel.EndpointAddress(app.Current_Url);
                _AddonProxy.Endpoint.Address = endPoint;
            }
            _AddonProxy.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            // "SCANIMAGEUPLOAD" is the role key; the same string is tagged on the Save shortcut
            // entry.
            _AddonProxy.GetRolesDetailsAsync("SCANIMAGEUPLOAD", "", "");
        }

        /// <summary>
        /// Links the toolbar's Info, Refresh and Save buttons to this screen; each function returns
        /// true after doing its work.
        /// </summary>
        private void CrudNavigation()
        {
            BtnBasic.InfoFunc = () => { InfoClick(); return true; };
            BtnBasic.RefreshFunc = () => { RefreshClick(); return true; };
            BtnBasic.SaveFunc = () => { SaveClick(); return true; };
        }

        #region DrillDown

        /// <summary>
        /// Shows an image in a new modal window titled with the header, or "Image Preview" when the
        /// header is blank.
        /// </summary>
        private void ShowImage(Image vImage, string vHeader)
        {
            // A fresh window each time, since a closed WPF window cannot be shown again.
            wndImageViewer = new BaseDXWindow();
            wndImageViewer.Content = null;
            wndImageViewer.Title = !string.IsNullOrWhiteSpace(vHeader) ? vHeader : "Image Preview";

            wndImageViewer.HorizontalAlignment = System.Windows.HorizontalAlignment.Center;
            wndImageViewer.VerticalAlignment = System.Windows.VerticalAlignment.Center;
            wndImageViewer.Content = vImage;
            // ShowDialog blocks until the preview is closed.
            wndImageViewer.ShowDialog();
        }

        /// <summary>
        /// Same as ShowImage but hosts a PDF viewer, with "PDF Preview" as the fallback title.
        /// </summary>
        private void ShowPDF(PdfViewerControl vPDF, string vHeader)
        {
            wndImageViewer = new BaseDXWindow();
            wndImageViewer.Content = null;
            wndImageViewer.Title = !string.IsNullOrWhiteSpace(vHeader) ? vHeader : "PDF Preview";
            wndImageViewer.HorizontalAlignment = System.Windows.HorizontalAlignment.Center;
            wndImageViewer.VerticalAlignment = System.Windows.VerticalAlignment.Center;
            wndImageViewer.Content = vPDF;
            wndImageViewer.ShowDialog();
        }
        #endregion

        #region CRUD Events

        /// <summary>
        /// Shows the shortcut help grid filled by ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Inserts a record for the uploaded file after checking that a file and holder are set.
        /// </summary>
        private void SaveClick()
        {
            // FILENAME is set only by a completed upload.
            if (string.IsNullOrWhiteSpace(ScanUploadDetailContext.FILENAME))
            {
                MessageHelper.Show("File Not Selected");
                return;
            }
            // Zero counts as no holder chosen; cbcHolder_SelectedIndexChanged sets it from the
            // combo.
            if (Convert.ToDouble(ScanUploadDetailContext.HolderType) == 0)
            {
                MessageHelper.Show("Holder Not Selected");
                return;
            }
            // "I" also makes the shared completion handler show the update message.
            ScanUploadDetailContext.UserAction = "I";
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.UdateScanUploadCompleted += new EventHandler<UdateScanUploadCompletedEventArgs>(_MasterProxy_UdateScanUploadCompleted);
            _MasterProxy.UdateScanUploadAsync(ScanUploadDetailContext, ScanUploadDetailContext.UserAction);
        }

        /// <summary>
        /// Reloads the grid of saved scans; also runs after each successful save or delete.
        /// </summary>
        private void RefreshClick()
        {
            _MasterProxy = ServiceFactory.CreateMasterClient();
            IsLoading = true;
            _MasterProxy.GetScanImageDetailsCompleted += new EventHandler<GetScanImageDetailsCompletedEventArgs>(_MasterProxy_GetScanImageDetailsCompleted);
            // The whole bound record is sent as the filter, so the current client and document
            // selections shape the result.
            _MasterProxy.GetScanImageDetailsAsync(ScanUploadDetailContext);
        }
        #endregion

        /// <summary>
        /// Loads document types and sets up the holder combo; called once from the first Loaded
        /// event.
        /// </summary>
        private void FillDetails()
        {
            try
            {
                _MasterProxy = ServiceFactory.CreateMasterClient();
                IsLoading = true;
                _MasterProxy.getScanUploadMasterDetailsCompleted += new EventHandler<getScanUploadMasterDetailsCompletedEventArgs>(_MasterProxy_getScanUploadMasterDetailsCompleted);
                // The completion handler reads the document types from index 0 of the returned
                // container.
                _MasterProxy.getScanUploadMasterDetailsAsync(1, string.Empty);

            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #region ClientSearch
        /// <summary>
        /// Sets up columns and radio handling, then shows the modal search dialog.
        /// </summary>
        private void searchMethod()
        {
            // Columns are rebuilt each time because GridColumnGenerator clears them first.
            GridColumnGenerator();
            gcSearch.IsRefreshClick = false;
            // Detached first, so one radio click sends one request however often search runs.
            gcSearch.RadioButtonChecked -= new EventHandler(gc_RadioButtonChecked);
            gcSearch.RadioButtonChecked += new EventHandler(gc_RadioButtonChecked);
            gcSearch.ShowDialog();
        }
        /// <summary>
        /// Builds the search grid's columns from six parallel pipe-delimited strings, each with
        /// eight entries.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                grdColumnGenerate = new SearchBox();
                lcFieldHeader = string.Empty;
                lnColumnWidth = string.Empty;
                lcDataType = string.Empty;
                lcFieldName = string.Empty;
                lcColumnVisible = string.Empty;
                lcColumnSummary = string.Empty;

                // Cleared first so repeated calls do not add duplicate columns.
                gcSearch.Columns.Clear();
                // Entry i of each string describes column i: the first column is header "Client
                // Code", field CCLIENTCODE, width 75, type "C", visible "Y", no summary. Adding a
                // column means adding one entry at the same position in all six strings.
                lcFieldHeader = "Client Code|Client Name|Client Branch|A/C Open Date|Client Terminal Detail|Client Pan Number|Client E-Mail|Client Mobile";

                lnColumnWidth = "75|250|65|80|90|95|300|150";
                lcDataType = "C|C|C|C|C|C|C|C";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CCOMMONBRANCHCODE|DACCOUNTOPENDON|CTERMINALID|CPANNUMBER|CEMAILADDRESS|CMOBILENUMBER";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N";

                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, gcSearch.GridControl);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region Shortcut Info
        /// <summary>
        /// Builds the rows of the shortcut help grid.
        /// </summary>
        private void ShortCutBind()
        {

            lstShortcutInfo = new List<tbllds>();

            lstShortcutInfo.Add(new tbllds
            {
                STr1 = "Refresh",
                STr2 = "Alt + R",
                STr3 = "Refresh Data",
            });
            // STr4 holds the same role key that CheckRole sends to the server.
            lstShortcutInfo.Add(new tbllds
            {
                STr1 = "Save",
                STr2 = "Alt + S",
                STr3 = "Save Data",
                STr4 = "SCANIMAGEUPLOAD"
            });
 
            
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }
        #endregion
        #endregion

        #region AsyncExecute

        /// <summary>
        /// Enables or disables Save from the role check result.
        /// </summary>
        private void _AddonProxy_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            // Detached first so later role checks do not call this handler twice.
            _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            // The first result element, converted to bool, decides Save; an empty or null result
            // leaves the button unchanged.
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
                BtnBasic.EnableButton(ButtonType.Save, System.Convert.ToBoolean(e.Result[0]));
        }

        /// <summary>
        /// Shows the fetched file as a PDF or an image, chosen by the extension of the grid row
        /// selected when the answer arrives.
        /// </summary>
        private void _MasterProxy_GetScanUploadImageCompleted(object sender, GetScanUploadImageCompletedEventArgs e)
        {
            _MasterProxy.GetScanUploadImageCompleted -= new EventHandler<GetScanUploadImageCompletedEventArgs>(_MasterProxy_GetScanUploadImageCompleted);
            IsLoading = false;
            // Show img viewer new window

            if (DeCompressor.ErrorHandle(e.Error))
            {
                // No file bytes means nothing to show, and no message is given.
                if (e.Result.ZipStream != null)
                {
                    getClientListCrietria vScanUploadDtl = new getClientListCrietria();
                    // The row is read again at completion time, so changing the selection during
                    // the request changes which FILENAME picks the viewer.
                    vScanUploadDtl = gridScanDocumentDetail.SelectedItem as getClientListCrietria;
                    // The extension is compared in upper case, so "scan.pdf" and "scan.PDF" both
                    // open the PDF viewer; "scan.pdf.jpg" gives ".JPG" and is shown as an image.
                    if (Path.GetExtension(vScanUploadDtl.FILENAME).ToUpper() == ".PDF")
                    {
                        // Generated name plus ".pdf"; the bytes are written to the download folder
                        // because the viewer is given a file URI.
                        string XlsFileName = bllBase.getFileName() + ".pdf";
                         var vPDFViewer = new PdfViewerControl()
                         {
                             Width = 900,
                             Height = 500
                         };
                         // Overwrites any file already at that path.
                         File.WriteAllBytes(bllBase.getDownloadPath() + XlsFileName, e.Result.ZipStream);
                         vPDFViewer.DocumentSource = new Uri(bllBase.getDownloadPath() + XlsFileName);
                         ShowPDF(vPDFViewer, "PDF Viewer");
                    }
                    else
                    {
                        // Any other extension is treated as an image and shown at 600 by 400.
                        Image img = new Image();
                        img.Width = 600;
                        img.Height = 400;
                        // The window opens only if the bytes produce an image; otherwise nothing
                        // happens. Its title is the request's user state as text.
                        img.Source = MenuPage.ConvertBytetoImage(e.Result.ZipStream);
                        if (img != null && img.Source != null)
                            ShowImage(img, Convert.ToString(e.UserState));
                    }
                }
            }
        }
        /// <summary>
        /// Shared by save and delete; reports success and reloads the grid.
        /// </summary>
        private void _MasterProxy_UdateScanUploadCompleted(object sender, UdateScanUploadCompletedEventArgs e)
        {
            _MasterProxy.UdateScanUploadCompleted -= new EventHandler<UdateScanUploadCompletedEventArgs>(_MasterProxy_UdateScanUploadCompleted);
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                // UserAction is read from the bound record, so it reflects the last save or delete
                // started.
                if(ScanUploadDetailContext.UserAction=="D")
                    MessageHelper.Show("Record Deleted Successfully");
                else
                    MessageHelper.Show("Record Updated Successfully");
                 // Reload uses the bound record as the filter, as RefreshClick always does.
                 RefreshClick();
            }
        }
        /// <summary>
        /// Handles client search results for both the search dialog and the Enter-key lookup, told
        /// apart by lbClientCheck.
        /// </summary>
        private void _MasterProxy_getSearchClientCompleted(object sender, getSearchClientCompletedEventArgs e)
        {
            _MasterProxy.getSearchClientCompleted -= new EventHandler<getSearchClientCompletedEventArgs>(_MasterProxy_getSearchClientCompleted);
            try
            {
                IsLoading = false;
                gcSearch.GridControl.ShowLoadingPanel = false;
                lo = new List<getSearchData>();
                // Flag false means the request came from a radio button in the search dialog, so
                // the results fill its grid.
                if (!lbClientCheck)
                {

                    if (DeCompressor.ErrorHandle(e.Error) &&
                        DeCompressor.Execute(e.Result, e.Error, out lo))
                    {
                        // With no rows, the grid is emptied and the columns are not rebuilt.
                        if (lo.Count == 0)
                        {
                            MessageHelper.Show("No Data Found for Selection");
                            gcSearch.GridControl.ShowLoadingPanel = false;
                            gcSearch.ItemsSource = string.Empty;
                            return;
                        }
                        // Columns are regenerated after rows are bound.
                        gcSearch.ItemsSource = lo;
                        GridColumnGenerator();
                    }

                }
                else
                {
                    // Reset before the result is checked, so later requests start from the dialog
                    // path.
                    lbClientCheck = false;
                    if (DeCompressor.ErrorHandle(e.Error) &&
                        DeCompressor.Execute(e.Result, e.Error, out lo))
                    {
                        if (lo.Count > 0)
                        {
                            txtAccName.Text = lo[0].CCLIENTNAME;
                            leDocumentType.Focus(); 
                        }
                        else
                        {
                            MessageHelper.Show("No Details exist for the Criteria Selected by you", "Validation", txtAccName);
                            txtAccName.Clear();
                        }
                    }
                    txtAccName.IsEnabled = true;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Handles the client-details lookup; index 0 of the container holds clients and index 1
        /// holds holder types.
        /// </summary>
        private void _MasterProxy_getSearchClientDtlsCompleted(object sender, getSearchClientDtlsCompletedEventArgs e)
        {
            _MasterProxy.getSearchClientDtlsCompleted -= new EventHandler<getSearchClientDtlsCompletedEventArgs>(_MasterProxy_getSearchClientDtlsCompleted);
            try
            {
                IsLoading = false;
                gcSearch.GridControl.ShowLoadingPanel = false;
                mListContainer = null;
                lo = new List<getSearchData>();
                // The leAccCode_LostFocus request sets the flag true, so this branch runs only if
                // the flag was cleared before the answer arrived.
                if (!lbClientCheck)
                {
                    if (DeCompressor.ErrorHandle(e.Error) &&
                        DeCompressor.Execute(e.Result, out mListContainer, true))
                    {
                        // Lists are unpacked per index; the count check below comes after
                        // unpacking index 0.
                        lo = DeCompressor.Execute<List<getSearchData>>(mListContainer[0].ListItem);
                        if (lo.Count == 0)
                        {
                            MessageHelper.Show("No Data Found for Selection");
                            gcSearch.GridControl.ShowLoadingPanel = false;
                            gcSearch.ItemsSource = string.Empty;
                            return;
                        }
                        gcSearch.ItemsSource = lo;
                        GridColumnGenerator();
                        
                        lcHolderType = new List<tblld>();
                        // Holder options are replaced by the client's own list from index 1.
                        lcHolderType = DeCompressor.Execute<List<tblld>>(mListContainer[1].ListItem);
                        cbcHolder.ItemsSource = lcHolderType;
                        cbcHolder.DisplayMember = "Str1";
                        cbcHolder.DisplayMember = "Str1";
                    }
                }
                else
                {
                    // Holder options are loaded only when the client exists; an unknown code keeps
                    // the earlier list.
                    lbClientCheck = false;
                    if (DeCompressor.ErrorHandle(e.Error) &&
                        DeCompressor.Execute(e.Result, out mListContainer, true))
                    {
                        lo = DeCompressor.Execute<List<getSearchData>>(mListContainer[0].ListItem);
                        if (lo.Count > 0)
                        {
                            txtAccName.Text = lo[0].CCLIENTNAME;
                            leDocumentType.Focus();
                            
                            lcHolderType = new List<tblld>();
                            lcHolderType = DeCompressor.Execute<List<tblld>>(mListContainer[1].ListItem);
                            cbcHolder.ItemsSource = lcHolderType;
                            cbcHolder.DisplayMember = "Str1";
                            cbcHolder.DisplayMember = "Str1";
                        }
                        else
                        {
                            MessageHelper.Show("No Details exist for the Criteria Selected by you", "Validation", txtAccName);
                            txtAccName.Clear();
                        }
                    }
                    txtAccName.IsEnabled = true;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Binds the saved scan rows returned for the current filter.
        /// </summary>
        private void _MasterProxy_GetScanImageDetailsCompleted(object sender, GetScanImageDetailsCompletedEventArgs e)
        {
            _MasterProxy.GetScanImageDetailsCompleted -= new EventHandler<GetScanImageDetailsCompletedEventArgs>(_MasterProxy_GetScanImageDetailsCompleted);
            IsLoading = false;
            listScanDetails = new List<getClientListCrietria>();
            // The list is replaced before the call, so a failed request leaves the grid's previous
            // source in place.
            if (DeCompressor.ErrorHandle(e.Error) &&
                DeCompressor.Execute(e.Result, out listScanDetails, false))
            {
                gridScanDocumentDetail.ItemsSource = listScanDetails;
            }
        }

        /// <summary>
        /// Fills the document type list and gives the holder combo a single "1st" entry until a
        /// client lookup replaces it.
        /// </summary>
        private void _MasterProxy_getScanUploadMasterDetailsCompleted(object sender, getScanUploadMasterDetailsCompletedEventArgs e)
        {
            _MasterProxy.getScanUploadMasterDetailsCompleted -= new EventHandler<getScanUploadMasterDetailsCompletedEventArgs>(_MasterProxy_getScanUploadMasterDetailsCompleted);
            mListContainer = null;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) &&
                 DeCompressor.Execute(e.Result, out mListContainer, true))
            {
                // Shows cDescription and stores cDocID; leDocumentType_SelectedIndexChanged copies
                // the ID into the bound record.
                leDocumentType.ItemsSource = DeCompressor.Execute<List<getScanDocumentSC>>(mListContainer[0].ListItem);
                leDocumentType.DisplayMember = "cDescription";
                leDocumentType.ValueMember = "cDocID";
                
                lcHolderType = new List<tblld>();
                // "1st" parses to holder number 1 in cbcHolder_SelectedIndexChanged.
                lcHolderType.Add(new tblld
                {
                    Str1 = "1st",
                    Str2 = "1st"
                });
                cbcHolder.ItemsSource = lcHolderType;
                cbcHolder.DisplayMember = "Str1";
                cbcHolder.DisplayMember = "Str1";

            }
            else
            {
                MessageHelper.Show("No record found for selected criteria.", "No Record", leAccCode);
            }
        }

        #endregion

        #region Interface

        /// <summary>
        /// Title shown for this screen by whatever hosts it.
        /// </summary>
        public string GetTitle()
        {
            return "Scan Image Upload Details";
        }

        /// <summary>
        /// Returns null, so no control is named for initial focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return null; }
        }

        #endregion

        #region IDisposable Members

        /// <summary>
        /// Detaches handlers, aborts any pending service calls and clears references.
        /// </summary>
        public void Dispose()
        {
            // Control handlers are detached before the controls are set to null below, while the
            // references still exist.
            leDocumentType.SelectedIndexChanged -= leDocumentType_SelectedIndexChanged;
            cbcHolder.SelectedIndexChanged -= cbcHolder_SelectedIndexChanged;
            leAccCode.SearchClicked -= leAccCode_SearchClicked;
            leAccCode.Validate -= leAccCode_LostFocus;
            leAccCode.KeyDown -= leAccCode_KeyDown;
            objClientListCriteria = null;
            listScanDetails = null;
            mListContainer = null;
            lo = null;
            lcHolderType = null;
            lstShortcutInfo = null;
            cbcHolder.ItemsSource = null;
            gridScanDocumentDetail.ItemsSource = null;
            leDocumentType.ItemsSource = null;

            // Abort ends any pending call on the current master client; its handlers are then
            // removed so no callback reaches this control.
            if (_MasterProxy != null)
            {
                _MasterProxy.Abort();
                _MasterProxy.GetScanUploadImageCompleted -= new EventHandler<GetScanUploadImageCompletedEventArgs>(_MasterProxy_GetScanUploadImageCompleted);
                _MasterProxy.UdateScanUploadCompleted -= new EventHandler<UdateScanUploadCompletedEventArgs>(_MasterProxy_UdateScanUploadCompleted);
                _MasterProxy.getSearchClientCompleted -= new EventHandler<getSearchClientCompletedEventArgs>(_MasterProxy_getSearchClientCompleted);
                _MasterProxy.getSearchClientDtlsCompleted -= new EventHandler<getSearchClientDtlsCompletedEventArgs>(_MasterProxy_getSearchClientDtlsCompleted);
                _MasterProxy.GetScanImageDetailsCompleted -= new EventHandler<GetScanImageDetailsCompletedEventArgs>(_MasterProxy_GetScanImageDetailsCompleted);
                _MasterProxy.getScanUploadMasterDetailsCompleted -= new EventHandler<getScanUploadMasterDetailsCompletedEventArgs>(_MasterProxy_getScanUploadMasterDetailsCompleted);
                _MasterProxy = null;
            }
            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
                _AddonProxy = null;
            }
            // The search dialog is kept for the control's lifetime, so its handlers are removed
            // here.
            if (gcSearch != null)
            {
                gcSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcSearch_SearchDone);
                gcSearch.Closed -= new EventHandler(gcSearch_Closed);
                gcSearch.RadioButtonChecked -= new EventHandler(gc_RadioButtonChecked);
                gcSearch.ItemsSource = null;
                gcSearch = null;
            }
            if (wndImageViewer != null)
            {
                wndImageViewer.Closing -= new System.ComponentModel.CancelEventHandler(wndImageViewer_Closing);
                wndImageViewer.Content = null;
                wndImageViewer = null;
            }
            UploadScan = null;

            ScanUploadDetailContext = null;
            objDialog = null;
            grdColumnGenerate = null;

            // Named XAML elements are set to null after all work that touches them is done.
            BtnBasic = null;
            BtnLayout = null;
            cbcHolder = null;
            ClientCode = null;
            ClientName = null;
            ctxtScanFile = null;
            DocumentID = null;
            FileName = null;
            gridScanDocumentDetail = null;
            grVWScanDocumentDetail = null;
            HolderType = null;
            labelAccCode = null;
            layoutGroup6 = null;
            LayoutRoot = null;
            lblHolder = null;
            lblHolder2 = null;
            leAccCode = null;
            leDocumentType = null;
            ProofId = null;
            txtAccName = null;
            lcFieldHeader = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcFieldName = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            lcColumnSummary = null;
            lcVarFile = null;
        }

        #endregion
    }
}
