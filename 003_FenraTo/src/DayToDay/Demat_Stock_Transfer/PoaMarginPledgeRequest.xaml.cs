/*
 * Runs the screen that builds pledge requests from a chosen pledgee depository and sends them to
 * the day-to-day service; a second instance of the same class acts as the "Current Pledge Status"
 * tab. The main instance loads the pledgee list and the fixed transaction date at start-up.
 * Refresh makes two chained service calls: the "Refresh" reply fills the editable request grid,
 * then a "TabRefresh" call fills the status grid of the second instance. Save keeps rows with a
 * quantity above zero, serializes, compresses and uploads them, then passes the uploaded file name
 * to the update call. Import uploads a user file under a fresh GUID name and runs the same refresh
 * with that name.
 */
using AppControls;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.DayToDayProxy;
using FenraTo.LDErrorWriter;
using FenraTo.MasterProxy;
using Microsoft.Win32;
using Model;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.IO;
using System.Linq;
using System.Reflection;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace FenraTo.DayToDay.Demat_Stock_Transfer
{
    public partial class PoaMarginPledgeRequest : BaseControl, IBaseControl
    {
        /// <summary>
        /// Kept as a field so the upload-completed handler can detach itself from the same uploader
        /// that Save created.
        /// </summary>
        private Uploader objUploader;
        /// <summary>
        /// Reads and writes the DataContext of LayoutRoot; the getter gives null when that context
        /// is not a PoaMarginPledgeRequestSC.
        /// </summary>
        public PoaMarginPledgeRequestSC PoaMarginPledgeRequestContext
        {
            get { return LayoutRoot.DataContext as PoaMarginPledgeRequestSC; }
            set { LayoutRoot.DataContext = value; }
        }
        /// <summary>
        /// These two fields are used only by the scrip (company) search; the client search declares
        /// locals of the same names, so it never touches these fields.
        /// </summary>
        private string tcSubString = string.Empty;
        private string lcFilter = string.Empty;
        private string Userstate = string.Empty;
        private List<ListContainer> mListContainer = new List<ListContainer>();
        private List<ListContainer> mContainer = new List<ListContainer>();
        private List<getClientlisttable> lstClientlist = new List<getClientlisttable>();
        private List<GetCashCompanySearch> ListSearchComp = new List<GetCashCompanySearch>();
        /// <summary>
        /// Pledgee depository rows from the master call; they are the item source of the pledgee
        /// lookup, whose selected row supplies the DP code and DP id for refresh and update.
        /// </summary>
        private List<PledgeeDetails> _listPledgeeDetails = new List<PledgeeDetails>();
        /// <summary>
        /// Rows bound to the request grid; after a "TabRefresh" reply the same field also points at
        /// the status rows given to the second instance's grid.
        /// </summary>
        ObservableCollection<PoaMarginPledgeRequestSC> _listPoaMarginPledgeRequest = new ObservableCollection<PoaMarginPledgeRequestSC>();
        /// <summary>
        /// The second instance that shows current pledge status; createtab builds it, and the main
        /// instance writes straight into its gridCurrentPledgeStatus.
        /// </summary>
        private PoaMarginPledgeRequest _PoaMarginPledgeRequest = null;
        App app = (App)Application.Current;
        private AddonServiceClient _proxyaddon = null;
        private AddonServiceClient _AddonProxy = null;
        private AddonServiceClient mclient2 = null;
        private MasterServiceClient mClient = null;
        /// <summary>
        /// Holds the day-to-day client of the latest call; every call that uses this field first
        /// assigns a new client to it, and each completion handler detaches through this field.
        /// </summary>
        private DayToDayServiceClient loData = null;
        LDSearchWindow mSearchBox = new LDSearchWindow();
        SearchBox mBrowseBox = new SearchBox();
        DateTime tdPoadate = DateTime.Today;
        string tcScripfilter = string.Empty;
        string tcClientfilter = string.Empty;
        DateTime tdMarketdate = DateTime.Today;
        string tcPledgeedpcode = string.Empty;
        string tcPledgeedpid = string.Empty;
        /// <summary>
        /// Sent to getPoatoMarginPledge: 2 for the chained "TabRefresh" call once createtab has set
        /// isPoaMarginPledgeRequest, otherwise 1.
        /// </summary>
        int tnAngleselection = 0;
        /// <summary>
        /// In the main instance createtab sets this to true; the bool constructor only reads its
        /// parameter of the same name, so in the second instance this field stays false.
        /// </summary>
        private bool isPoaMarginPledgeRequest = false;
        string tcOptiontype = string.Empty;
        /// <summary>
        /// Set to true only when the role check succeeds; Save refuses while it is false, and the
        /// Edit button is enabled from its value after a refresh.
        /// </summary>
        private bool RoleButton = false;
        /// <summary>
        /// GUID-based name of the last imported file, kept until the import upload finishes so the
        /// refresh can pass it to the service, then cleared.
        /// </summary>
        string lcImpFile = "";
        LDSearchWindow frmSearch = null;
        /// <summary>
        /// Full set-up for the main tab. Toolbar functions are wired first, then the master and
        /// transaction-date calls start, and createtab adds the status tab. The role check runs
        /// asynchronously, so Save stays refused until its reply sets RoleButton.
        /// </summary>
        public PoaMarginPledgeRequest()
        {
            InitializeComponent();
            // Must run before any CRUD.SetEnable call below, since those buttons act through the
            // delegates registered here.
            IntializeCRUD();
            this.colbrnchcode.ShowInColumnChooser = true;
            this.coltermcode.ShowInColumnChooser = true;
            this.colTransdate.ShowInColumnChooser = true;
            // The branch, terminal and transaction-date columns start hidden, but
            // ShowInColumnChooser above lets the user bring them back.
            this.colbrnchcode.Visible = false;
            this.coltermcode.Visible = false;
            this.colTransdate.Visible = false;
            CRUD.SetEnable(ButtonType.Edit, false);
            CRUD.SetEnable(ButtonType.Save, true);
            CRUD.SetEnable(ButtonType.SampleFile, true);
            // Gives only the quantity-to-pledge column the custom header template kept in this
            // control's resources.
            this.colqtytopledge.HeaderTemplate = this.Resources["gridHeaderTemplate"] as DataTemplate;
            // FillMaster and FillTransactiondt each assign a new client to loData; their replies
            // come back later and fill the pledgee lookup and the transaction date.
            FillMaster();
            FillTransactiondt();
            ShortCutBind();
            // Builds the second instance, so _PoaMarginPledgeRequest is not null from here on;
            // RefreshCommand and the refresh replies depend on that.
            createtab();
            this.CheckRole();
            // The tab header is set through the dispatcher, so the assignment runs after
            // construction has returned.
            this.Dispatcher.BeginInvoke(() =>
            {
                this.TabHeader = "Poa Margin Pledge Request";
            });
            // Hooked after FillMaster has started, so selecting the first pledgee in the master
            // reply also updates the search group header.
            lePledgeedpid.SelectedIndexChanged += new RoutedEventHandler(lePledgeedpid_SelectedIndexChanged);

        }
        /// <summary>
        /// Shows the chosen pledgee as "DP id - DP code - pledgee name" in the search group header;
        /// when nothing is selected (index -1) the header is left unchanged.
        /// </summary>
        private void lePledgeedpid_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (lePledgeedpid.SelectedIndex >= 0)
                lySearch.Header = "Search Criteria - " + (lePledgeedpid.SelectedItem as PledgeeDetails).CDPID + " - " + (lePledgeedpid.SelectedItem as PledgeeDetails).CDPCODE + "  -  " + (lePledgeedpid.SelectedItem as PledgeeDetails).CPLEDGEENAME;
        }
        private void chkSelectAll_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                // Asks for confirmation first; on No the grid is left untouched.
                string message = "Would you like to Replace Net Free Quantity to Quantity to Pledge ";
                AppControls.ErrorWindow.Result state = MessageHelper.Show(message, "Alert", AppControls.MsgBoxBtnType.YesNo);
                if (state == AppControls.ErrorWindow.Result.Yes)
                {
                    // Copies each visible row's net free quantity (NALLOWABLE) into its quantity
                    // to pledge, e.g. a row allowing 250 gets 250. Rows hidden by a grid filter
                    // are not changed. The value column is not recalculated here the way the
                    // cell-change handler does it.
                    for (int RowCount = 0; RowCount < this.gridPOARequest.VisibleRowCount; RowCount++)
                    {
                        PoaMarginPledgeRequestSC mPoaMarginPledgeRequest = this.gridPOARequest.GetRow(RowCount) as PoaMarginPledgeRequestSC;
                        mPoaMarginPledgeRequest.NENTEREDQUANTITY = mPoaMarginPledgeRequest.NALLOWABLE;
                    }
                    this.gridPOARequest.RefreshData();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }
        /// <summary>
        /// Lighter constructor used only for the status tab. It skips CRUD wiring, master loading
        /// and the role check, hides the two request layout groups, shows the third, and builds the
        /// status grid's columns. Its data comes from the main instance.
        /// </summary>
        public PoaMarginPledgeRequest(bool isPoaMarginPledgeRequest)
        {
            InitializeComponent();
            this.TabHeader = "Current Pledge Satus";
            if (isPoaMarginPledgeRequest)
            {
                // This option type stays in the second instance; the main instance, which makes
                // the service calls, keeps an empty tcOptiontype.
                tcOptiontype = "PoaMarginPledgeRequesttab";
                lytGrp1.Visibility = System.Windows.Visibility.Collapsed;
                lytGrp2.Visibility = System.Windows.Visibility.Collapsed;
                lytGrp3.Visibility = System.Windows.Visibility.Visible;
                Generategridcolumns();
            }
        }
        /// <summary>
        /// Asks the addon service whether the current user may use the "POAMARGINPLEDGEREQUEST"
        /// option. The client is created once and pointed at the application's current URL.
        /// </summary>
        private void CheckRole()
        {

            if (_AddonProxy == null)
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                EndpointAddress endpoint = new EndpointAddress(app.Current_Url);
                _AddonProxy.Endpoint.Address = endpoint;
            }
            // The handler removes itself in the reply, so each call to CheckRole adds one
            // subscription and its reply removes it.
            _AddonProxy.GetRolesDetailsCompleted += _AddonProxy_GetRolesDetailsCompleted;
            _AddonProxy.GetRolesDetailsAsync("POAMARGINPLEDGEREQUEST", "", "", null);
        }
        /// <summary>
        /// Reads the first result as a boolean right. False shows a message and turns off Save,
        /// Import and Refresh; true sets RoleButton. On an error or an empty result only the error,
        /// if any, is shown and RoleButton stays false.
        /// </summary>
        void _AddonProxy_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            _AddonProxy.GetRolesDetailsCompleted -= _AddonProxy_GetRolesDetailsCompleted;
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
            {
                if (!Convert.ToBoolean(e.Result[0]))
                {
                    MessageHelper.Show("You do not have rights to access this option");
                    CRUD.SetEnable(ButtonType.Save, false);
                    CRUD.SetEnable(ButtonType.Import, false);
                    CRUD.SetEnable(ButtonType.Refresh, false);
                }
                else
                    RoleButton = Convert.ToBoolean(e.Result[0]);
            }
        }
        /// <summary>
        /// Fills the Master Details
        /// </summary>
        private void FillMaster()
        {
            // Loads the master lists for "Poamargin"; the reply fills the pledgee lookup.
            // Market-rate date starts at today and the transaction date cannot go below today.
            IsLoading = true;
            loData = ServiceFactory.CreateDayToDayClient();
            loData.GetmasterCompleted += new EventHandler<GetmasterCompletedEventArgs>(loData_GetmasterCompleted);
            loData.GetmasterAsync("Poamargin", "", null);
            this.dtpMarketRateDate.EditValue = DateTime.Today;
            this.dtpTransactionDate.MinValue = DateTime.Today;
        }
        /// <summary>
        /// fill the transaction date
        /// </summary>
        private void FillTransactiondt()
        {
            // Asks the service for the pledge execution date, which becomes the fixed transaction
            // date.
            IsLoading = true;
            loData = ServiceFactory.CreateDayToDayClient();
            loData.getPledgeExecutiondtCompleted += new EventHandler<getPledgeExecutiondtCompletedEventArgs>(loData_getPledgeExecutiondtCompleted);
            loData.getPledgeExecutiondtAsync(null);
        }
        /// <summary>
        /// after  getting transaction date filled  in text box
        /// </summary>
        void loData_getPledgeExecutiondtCompleted(object sender, getPledgeExecutiondtCompletedEventArgs e)
        {
            // The server sends the date as text in "dd/MM/yyyy", parsed with en-GB culture;
            // ParseExact throws on any other format. The picker is then made read-only, so the
            // user cannot move the transaction date.
            loData.getPledgeExecutiondtCompleted -= new EventHandler<getPledgeExecutiondtCompletedEventArgs>(loData_getPledgeExecutiondtCompleted);
            if (DeCompressor.ErrorHandle(e.Error, "", null))
            {
                this.dtpTransactionDate.EditValue = DateTime.ParseExact(e.Result, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                this.dtpTransactionDate.IsReadOnly = true;

            }
        }
        /// <summary>
        /// Init Commands for Various operation as per MPP
        /// </summary>
        public void IntializeCRUD()
        {
            // Connects the toolbar buttons to this control's handlers; each returns a bool to the
            // toolbar.
            CRUD.RefreshFunc = new Func<bool>(RefreshCommand);
            CRUD.ImportFunc = new Func<bool>(ImportCommand);
            CRUD.SaveFunc = new Func<bool>(SaveCommand);
            CRUD.EditFunc = new Func<bool>(EditCommand);
            CRUD.CancelFunc = new Func<bool>(CommandCancel);
            CRUD.InfoFunc = new Func<bool>(InfoClick);
            CRUD.SampleFileFunc = new Func<bool>(CommandSampleFile);
        }


        /// <summary>
        /// Logs the click in the option history, then asks the addon service for the pipe-delimited
        /// sample file of this option and passes this control as the last-but-one argument.
        /// </summary>
        private bool CommandSampleFile()
        {
            _AddonProxy = ServiceFactory.CreateAddonServiceClient();
            _AddonProxy.OptionHistoryAsync("Day-To-Day", "Demat Stock Transfer - POA Margin Pledge Request - Sample File Click", 2883, null);
            string PoaMarginPledgeRequest = "POA Margin Pledge Request";
            string FilePipe = "Pipe Delimited";
            this._proxyaddon = ServiceFactory.CreateAddonServiceClient();
            _proxyaddon.getSampleFilesAsync(PoaMarginPledgeRequest, FilePipe, this, null);
            return true;
        }

        /// <summary>
        /// Only sets the flag; the base control shows the shortcut list that ShortCutBind filled.
        /// </summary>
        private bool InfoClick()
        {
            ShowShortcutKeyInfo = true;
            return true;
        }
        /// <summary>
        /// To set Shortcut key text
        /// </summary>
        private void ShortCutBind()
        {
            // Rows for the shortcut help grid: action, key and description. Only the Save row
            // carries the option code in STr4.
            List<tbllds> list = new List<tbllds>();
            list.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Existing Data" });
            list.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "POAMARGINPLEDGEREQUEST" });
            list.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Work" });
            list.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            list.Add(new tbllds() { STr1 = "Grid Menu Options", STr2 = "Right Click", STr3 = "Grid Header Menu Options" });
            ShortcutKeyInfo.FillGrid(list, true);

        }

        /// <summary>
        /// To manage all pending object reference when the object had been close
        /// </summary>
        public void Dispose()
        {
            // Releases references when the tab is closed. It detaches the lookup and role
            // handlers, aborts the addon client, clears both lists and grids, and sets control
            // fields to null. Nothing on this instance may run after it, because later handlers
            // would find null controls.
            lePledgeedpid.SelectedIndexChanged -= lePledgeedpid_SelectedIndexChanged;

            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                _AddonProxy.GetRolesDetailsCompleted -= _AddonProxy_GetRolesDetailsCompleted;
                _AddonProxy = null;
            }
            if (_listPledgeeDetails != null)
                _listPledgeeDetails.Clear();
            _listPledgeeDetails = null;

            if (_listPoaMarginPledgeRequest != null)
                _listPoaMarginPledgeRequest.Clear();
            _listPoaMarginPledgeRequest = null;
            if (this.gridPOARequest != null)
            {
                this.gridPOARequest.DataContext = null;

                // Summaries, item source and columns are cleared before the field is set to null.
                this.gridPOARequest.TotalSummary.Clear();
                this.gridPOARequest.GroupSummary.Clear();
                this.gridPOARequest.ItemsSource = null;
                this.gridPOARequest.Columns.Clear();
            }

            this.dgvPOARequest = null;
            this.gridPOARequest = null;
            if (this.gridCurrentPledgeStatus != null)
            {
                this.gridCurrentPledgeStatus.DataContext = null;
                this.gridCurrentPledgeStatus.TotalSummary.Clear();
                this.gridCurrentPledgeStatus.GroupSummary.Clear();
                this.gridCurrentPledgeStatus.ItemsSource = null;
                this.gridCurrentPledgeStatus.Columns.Clear();
            }

            this.dgvCurrentPledgeStatus = null;
            this.gridCurrentPledgeStatus = null;
            // The lookup's popup grid columns are cleared only when the lookup and its grid both
            // still exist.
            if (this.lePledgeedpid != null && this.lePledgeedpid.GetGridControl() != null)
            {
                this.lePledgeedpid.ItemsSource = null;
                lePledgeedpid.PopupContentTemplate = null;
                this.lePledgeedpid.GetGridControl().Columns.Clear();
            }
            this.lePledgeedpid = null;
            // The three layout groups are cleared with no null check, so they must still exist
            // when Dispose runs.
            this.lytGrp1.Children.Clear();
            this.lytGrp1.Header = null;
            this.lytGrp1 = null;

            this.lytGrp2.Children.Clear();
            this.lytGrp2.Header = null;
            this.lytGrp2 = null;

            this.lytGrp3.Children.Clear();
            this.lytGrp3.Header = null;
            this.lytGrp3 = null;

            tcPledgeedpid = string.Empty;
            tcPledgeedpcode = string.Empty;
            

            
            this.dtpTransactionDate = null;
            this.dtpMarketRateDate = null;
          


            this.txtClientName.Text = null;
            this.txtClientName.Mask = null;
            this.txtClientName.EditValue = null;
            this.txtClientName = null;


            this.txtScripName.Text = null;
            this.txtScripName.Mask = null;
            this.txtScripName.EditValue = null;
            this.txtScripName = null;



        }
        /// <summary>
        /// calls the function for Save COmmand 
        /// </summary>
        /// <returns> returns true unless an error occurred</returns>
        private bool SaveCommand()
        {
            // Sends the entered quantities. It refuses without the right, and does nothing when
            // the grid has no source. Rows with quantity 0 are dropped: rows entered as 0, 50 and
            // 20 leave two rows to upload. With no rows left, "No Data Found." is shown, status
            // stays false and nothing is uploaded. It returns false only for a missing right or an
            // exception.
            try
            {
                bool status = false;
                if (!RoleButton)
                {
                    MessageHelper.Show("You do not have rights to access this option");
                    return false;
                }
                if (gridPOARequest.ItemsSource != null)
                {
                    _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                    // Records the Save click in the option history before any validation.
                    _AddonProxy.OptionHistoryAsync("Day-To-Day", "Demat Stock Transfer - POA Margin Pledge Request - Save Click", 2883, null);
                    _listPoaMarginPledgeRequest = null;
                    // Reads the rows back from the grid so edits made in the cells are included.
                    _listPoaMarginPledgeRequest = gridPOARequest.ItemsSource as ObservableCollection<PoaMarginPledgeRequestSC>;

                    List<PoaMarginPledgeRequestSC> listPoaMarginPledgeRequest = new List<PoaMarginPledgeRequestSC>();
                    if (_listPoaMarginPledgeRequest != null && _listPoaMarginPledgeRequest.Count > 0)
                    {
                        listPoaMarginPledgeRequest = _listPoaMarginPledgeRequest.Where(x => x.NENTEREDQUANTITY > 0).ToList();
                    }
                    if (listPoaMarginPledgeRequest == null || listPoaMarginPledgeRequest.Count == 0)
                    {
                        MessageHelper.Show(("No Data Found."), ("Transfer Problem"), gridPOARequest);
                    }
                    // Ends with status set from the last row checked; the rows kept above all have
                    // a quantity above zero, so a non-empty list gives true.
                    foreach (PoaMarginPledgeRequestSC item in listPoaMarginPledgeRequest)
                    {
                        if (item.NENTEREDQUANTITY < 0)
                        {
                            MessageHelper.Show(("Quantity cannot be less than Zero"), "Error", gridPOARequest);
                            status = false;
                        }
                        else
                            status = true;
                    }
                    if (status)
                    {
                        IsLoading = true;
                        // The rows are serialized and compressed into one byte array, then
                        // uploaded as a .txt file; the update call starts only when the upload
                        // completes.
                        byte[] tcData = ServerSerialization.Client.Serialize(listPoaMarginPledgeRequest);
                        byte[] tcCompressedData = DeCompressor.GetCompressedByteArray(tcData);
                        string lcFileName = "PoaMarginPledgeRequest_" + bllBase.getFileName() + ".txt";
                        objUploader = new Uploader(lcFileName, tcCompressedData);
                        objUploader.StartUpload();
                        // The completion handler reads the selected pledgee and sends the uploaded
                        // file's name to UpdatePoatoMarginPledge.
                        objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);

                        tcData = null;
                        tcCompressedData = null;
                        lcFileName = null;

                    }
                    listPoaMarginPledgeRequest = null;
                }
                return true;
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
                return false;
            }
        }
        /// <summary>
        /// Cancel Command
        /// </summary>
        /// <returns></returns>
        private bool CommandCancel()
        {
            // Cancel resets the screen to an empty grid through Initialize; no service call is
            // made.
            Initialize();
            return true;
        }
        /// <summary>
        /// Enable orDisable Controls while editing
        /// </summary>
        /// <returns></returns>
        private bool EditCommand()
        {
            // Lets the user type quantities: the grid is enabled, the quantity column becomes
            // editable and gets focus. The transaction date stays read-only, and Import is turned
            // off until the cycle ends.
            dgvPOARequest.IsEnabled = true;
            setGridFocus();
            colqtytopledge.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            // EnableControls writes its argument straight into IsReadOnly, so false leaves the
            // filter editors editable.
            EnableControls(false);
            this.dtpTransactionDate.IsReadOnly = true;
            this.CRUD.SetEnable(ButtonType.Import, false);
            CRUD.SetEnable(ButtonType.Save, true);
            CRUD.SetEnable(ButtonType.Cancel, true);
            return true;
        }
        /// <summary>
        /// Uploads the chosen file to the import handler under the given name and returns the name
        /// of the file on disk, not the upload name. The handler address comes from the application
        /// URL, with "/service1.svc" replaced by "/Handler/ImportHairCut.ashx"; Replace matches
        /// case, so a URL in other case is left unchanged.
        /// </summary>
        public string UploadFile(FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar)
        {
            UploadProgressBar.Items.Clear();
            // The read stream goes to the upload item; this method does not close it.
            Stream FileHolder = null;
            FileHolder = vFileInfo.OpenRead();
            UploadProgressBar.Items.Add(new DevExpress.Xpf.Controls.ItemInfo(FileName, FileHolder, null));
            UploadProgressBar.WebHandlerUri = new Uri(((App)Application.Current).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));
            UploadProgressBar.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(UploadProgressBar_UploadError);
            UploadProgressBar.StartUpload();
            UploadProgressBar.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);
            return vFileInfo.Name;
        }
        /// <summary>
        /// After an import upload, refreshes with the uploaded file's name so the server builds the
        /// rows from that file, then clears the name. The chained "TabRefresh" call that follows
        /// passes no file.
        /// </summary>
        void UploadProgressBar_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            getPoaMarginPledgeRequestData("Refresh", lcImpFile);
            lcImpFile = "";
        }

        /// <summary>
        /// Clears the busy indicator that ImportCommand set and shows the upload error text.
        /// </summary>
        private void UploadProgressBar_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            IsLoading = false;
            AppControls.MessageHelper.Show((e.Message));
        }
        /// <summary>
        /// This function is opening the file using OFD
        /// </summary>
        /// <returns></returns>
        private bool ImportCommand()
        {
            // Logs the click, then lets the user pick one file of any type. The upload name is a
            // new GUID plus ".txt", whatever the chosen file is called. If the dialog is cancelled
            // nothing is uploaded and it still returns true.
            _AddonProxy = ServiceFactory.CreateAddonServiceClient();
            _AddonProxy.OptionHistoryAsync("Day-To-Day", "Demat Stock Transfer - POA Margin Pledge Request - Import Click", 2883, null);
            OpenFileDialog ofd = new OpenFileDialog();
            ofd.Multiselect = false;
            ofd.Filter = "All files (*.*)|*.*";
               UploadControl UploadProgressBar;
               if (ofd.ShowDialog() == true)
               {
                   UploadProgressBar = new UploadControl();
                   lcImpFile = Convert.ToString(System.Guid.NewGuid()) + ".txt";
                   IsLoading = true;
                   UploadFile(new FileInfo(ofd.FileName), lcImpFile, UploadProgressBar);
                   
               }

            return true;
        }
        /// <summary>
        /// This function is to refresh the grid based on filter condition
        /// </summary>
        /// <returns></returns>
        private bool RefreshCommand()
        {

            // Locks the quantity column and empties both grids before requesting fresh data. It
            // depends on createtab having built _PoaMarginPledgeRequest.
            colqtytopledge.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            gridPOARequest.ItemsSource = null;
            _PoaMarginPledgeRequest.gridCurrentPledgeStatus.ItemsSource = null;
            getPoaMarginPledgeRequestData("Refresh");
            return true;
        }
        /// <summary>
        /// This function will be executed for Refresh Command and will fill all the control and result will be shown on the grid
        /// </summary>
        private void getPoaMarginPledgeRequestData(string Userstate, string tcXmlFile = "")
        {
            // Checks the filters and starts getPoatoMarginPledge. Order of checks: a pledgee must
            // be chosen, then the transaction date and then the market-rate date must not pass the
            // company's global end date. Each failure clears the busy flag and focuses the field.
            // Blank scrip or client text is sent as "". The Userstate parameter hides the field of
            // that name and is passed as the call's user state, which the reply uses to choose its
            // branch.
            IsLoading = true;
            this.dtpTransactionDate.IsReadOnly = true;
            tdPoadate = this.dtpTransactionDate.DateTime;
            if (string.IsNullOrWhiteSpace(leScrip.Text))
                tcScripfilter = "";
            else
                tcScripfilter = this.leScrip.Text;
            if (string.IsNullOrWhiteSpace(cboClientCode.Text))
                tcClientfilter = "";
            else
                tcClientfilter = this.cboClientCode.Text;
            if (string.IsNullOrWhiteSpace(lePledgeedpid.Text))
            {
                IsLoading = false;
                MessageHelper.Show("Please Select Pledgee Dp Id");
                lePledgeedpid.Focus();
            }
            else if (this.dtpTransactionDate.DateTime > Convert.ToDateTime(CurrentCompany.GlobalEnddate))

            {
                IsLoading = false;
                AppControls.MessageHelper.Show(("Transaction date does not fall within the dates specified in Setup Parameters"), ("Transaction Problem"), this.dtpTransactionDate);
                this.dtpTransactionDate.Focus();
                return;
            }
            else if (this.dtpMarketRateDate.DateTime > Convert.ToDateTime(CurrentCompany.GlobalEnddate))
            {
                IsLoading = false;
                AppControls.MessageHelper.Show(("Market rate date does not fall within the dates specified in Setup Parameters"), ("Transaction Problem"), this.dtpMarketRateDate);
                this.dtpMarketRateDate.Focus();
                return;
            }
            else
            {
                tdMarketdate = this.dtpMarketRateDate.DateTime;
                // The check above uses the lookup's text, but code and id come from its selected
                // row.
                tcPledgeedpcode = (lePledgeedpid.SelectedItem as PledgeeDetails).CDPCODE;
                tcPledgeedpid = (lePledgeedpid.SelectedItem as PledgeeDetails).CDPID;
                // Worked case: the main instance after createtab calling with "TabRefresh" sends
                // 2; a plain "Refresh" sends 1.
                if (isPoaMarginPledgeRequest && Userstate == "TabRefresh")
                    tnAngleselection = 2;
                else
                    tnAngleselection = 1;
                loData = ServiceFactory.CreateDayToDayClient();
                loData.getPoatoMarginPledgeCompleted += new EventHandler<getPoatoMarginPledgeCompletedEventArgs>(loData_getPoatoMarginPledgeCompleted);
                loData.getPoatoMarginPledgeAsync(tdPoadate, this.tcScripfilter, this.tcClientfilter, tdMarketdate, tcPledgeedpcode, tcPledgeedpid, tnAngleselection, tcOptiontype, tcXmlFile, Userstate);
            }

        }
        /// <summary>
        /// This Subroutine will enable or disable the controls based on operation
        /// </summary>
        /// <param name="isEnable">boolean value for enable or disable operation</param>
        private void EnableControls(bool isEnable)
        {
            // Sets the read-only state of all filter editors from one value, so true locks them
            // and false unlocks them.
            dtpMarketRateDate.IsReadOnly = lePledgeedpid.IsReadOnly = leScrip.IsReadOnly = dtpTransactionDate.IsReadOnly = dtpTransactionDate.IsReadOnly = cboClientCode.IsReadOnly = isEnable;
        }

       
        public void createtab()
        {
            // Walks from the last tab down to index 1 and removes every tab whose text is not "Poa
            // Margin Pledge Request". Going backwards keeps the indexes of tabs not yet visited
            // valid; tab 0 is never removed.
            if (TabControl != null)
            {
                if (TabControl.Items.Count > 1)
                {
                    int itemCount = TabControl.Items.Count;
                    for (int iCnt = itemCount - 1; iCnt > 0; iCnt--)
                    {
                        DevExpress.Xpf.Core.DXTabItem tab = TabControl.Items[iCnt] as DevExpress.Xpf.Core.DXTabItem;
                        if (Convert.ToString(tab) != ("Poa Margin Pledge Request"))
                            TabControl.Items.RemoveAt(iCnt);
                    }
                }

            }

          
            // Set before the second instance is built, so later "TabRefresh" calls from this
            // instance send angle selection 2.
            isPoaMarginPledgeRequest = true;


            _PoaMarginPledgeRequest = new PoaMarginPledgeRequest(isPoaMarginPledgeRequest);
            AddTabItem(_PoaMarginPledgeRequest, "Current Pledge Status");
            _PoaMarginPledgeRequest.TabHeader = "Current Pledge Status";
            // Moves back to the first tab once the added status tab has been handled by the
            // dispatcher.
            this.Dispatcher.BeginInvoke(new Action(() =>
           {
               if (this != null)
                   SelectedTabIndex = 0;
           }));

        }
        /// <summary>
        /// Builds the status grid's columns from parallel pipe-separated lists: header, field, edit
        /// flag, width, value type and total flag, 23 entries each, one per column. Only the PRF
        /// Number column is marked "N" for editing, and no column asks for a total.
        /// </summary>
        private void Generategridcolumns()
        {
            SearchBox mBrowseBox = new SearchBox();

            string ColHeader = string.Empty, ColFieldNames = string.Empty, ColWidth = string.Empty,
                   ColValueType = string.Empty, ColAllowEdit = string.Empty, ColTotalRequired = string.Empty;
            ColHeader = "Req Date|Client Code|Client Name|Scrip Code|Scrip Name|Pledgee DP ID|Pledgee DP Code|Pledgee DP ID|"
                      + "Pledgor DP ID|Trans Date|Requested Qty|Accepted Qty|Returned Qty|PRF Number|Entry Done Date|Closure Date|"
                      + "Segment Type|Error Code|Error Message|Status|Entry Done at|User Name|Machine IP";

            ColFieldNames = "DREQUESTDATE|CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|cDpid|cDpcode|cPledgeedpid|"
                          + "cPledgordpcode|DTRANSACTIONDATE|NREQUESTEDQTY|NACCEPETEDQTY|nReturnedqty|CPRFNUMBER|"
                          + "DENTRYDONEDATE|DCLOSUREDATE|CSEGMENTTYPE|NERRORCODE|CERRORMESSAGE|CSTATUS|"
                          + "CENTRYDONEAT|CUSERNAME|CMACHINEIP";

            ColWidth = "100|80|150|90|220|80|80|80|80|90|90|100|100|100|150|90|90|90|90|100|100|90|100";

            ColValueType = "D|C|C|C|C|C|C|C|C|D|N2|N2|N2|C|C|D|C|N|C|C|C|C|C";
            ColAllowEdit = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            ColTotalRequired = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

            // The helper lives only for this call; the local mBrowseBox above is not used.
            using (SearchBox objSearchBox = new SearchBox())
            {
                objSearchBox.Generate(ColHeader, ColFieldNames, ColAllowEdit, ColWidth, ColValueType, ColTotalRequired, gridCurrentPledgeStatus, "", false, "", "");
            }
        }
        private void setGridFocus()
        {
            // Queued on the dispatcher so the editor opens on the quantity column after the grid
            // has been enabled.
            this.Dispatcher.BeginInvoke(() =>
            {
                gridPOARequest.CurrentColumn = colqtytopledge;
                dgvPOARequest.ShowEditor();
            });
        }

        /// <summary>
        /// Returns the screen to its start state: market-rate date set to now, an empty collection
        /// bound to the grid, Edit off, Import on, filters editable and the pledgee lookup enabled
        /// again.
        /// </summary>
        private void Initialize()
        {
            dtpMarketRateDate.DateTime = DateTime.Now;
            _listPoaMarginPledgeRequest = new ObservableCollection<PoaMarginPledgeRequestSC>();
            gridPOARequest.ItemsSource = _listPoaMarginPledgeRequest;

            CRUD.SetEnable(ButtonType.Edit, false);
            CRUD.SetEnable(ButtonType.Import, true);

            EnableControls(false);
            this.lePledgeedpid.IsEnabled = true;
        }
        /// <summary>
        /// on completion of this event based on selection we bind the pledgee detils
        /// </summary>
        void loData_GetmasterCompleted(object sender, GetmasterCompletedEventArgs e)
        {
            // Takes the pledgee list from the seventh container of the master reply (index 6). For
            // branch users (CurrentUser.OleClass) only pledgees whose NEXCHANGEMARGIN and
            // NFUNDEDSTOCK are both 0 are kept. The list becomes the lookup's source and the first
            // entry is selected, which also sets the search header.
            loData.GetmasterCompleted -= new EventHandler<GetmasterCompletedEventArgs>(loData_GetmasterCompleted);
            IsLoading = false;

            try
            {
                List<ListContainer> mlistContainer = new List<ListContainer>();
                if (DeCompressor.ErrorHandle(e.Error, "", null))
                {
                    if (DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out mlistContainer))
                    {
                        if (mlistContainer != null && mlistContainer.Count > 0)
                            _listPledgeeDetails = DeCompressor.Execute<List<PledgeeDetails>>(mlistContainer[6].ListItem);
                        if (_listPledgeeDetails != null && CurrentUser.OleClass)
                            _listPledgeeDetails = _listPledgeeDetails.Where(x => x.NEXCHANGEMARGIN == 0 && x.NFUNDEDSTOCK == 0).ToList();
                        if (lePledgeedpid != null)
                        {
                            this.lePledgeedpid.ItemsSource = _listPledgeeDetails;
                            if (_listPledgeeDetails != null && _listPledgeeDetails.Count > 0)
                                this.lePledgeedpid.SelectedIndex = 0; ;
                        }
                    }
                }
            }

            catch (Exception ex)
            {
                // A failed read of the reply is only logged; the lookup keeps whatever source it
                // had.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        void loData_getPoatoMarginPledgeCompleted(object sender, getPoatoMarginPledgeCompletedEventArgs e)
        {
            // Handles both replies of the refresh chain. "Refresh" fills the request grid from
            // container 0, enables Edit from RoleButton, locks the pledgee lookup when rows came
            // back, and then always starts the "TabRefresh" call. Any other state fills the status
            // tab's grid from container 1. Edit stays off when the user has no right.
            loData.getPoatoMarginPledgeCompleted -= new EventHandler<getPoatoMarginPledgeCompletedEventArgs>(loData_getPoatoMarginPledgeCompleted);
            IsLoading = false;
            List<ListContainer> listContainer = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null))
            {
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, out listContainer, true))
                {
                    string Userstate = e.UserState.ToString();
                    if (Userstate == "Refresh")
                    {
                        if (listContainer[0] != null)
                        {
                            // The returned list is wrapped in an ObservableCollection, so the grid
                            // and _listPoaMarginPledgeRequest share one collection that edits
                            // write into.
                            gridPOARequest.ItemsSource = _listPoaMarginPledgeRequest = DeCompressor.Execute<List<PoaMarginPledgeRequestSC>>(listContainer[0].ListItem).ToObservableCollection<PoaMarginPledgeRequestSC>();
                            CRUD.SetEnable(ButtonType.Edit, RoleButton);
                            if (_listPoaMarginPledgeRequest.Count > 0)
                                lePledgeedpid.IsEnabled = false;
                        }
                        else
                        {
                            gridPOARequest.ItemsSource = null;
                        }
                        // Starts the second call only after the first reply, so the two grids are
                        // filled in order and loData never carries two refresh calls at once.
                        getPoaMarginPledgeRequestData("TabRefresh");
                    }
                    else
                    {
                        if (listContainer[1] != null)
                        {
                            _PoaMarginPledgeRequest.gridCurrentPledgeStatus.ItemsSource = _listPoaMarginPledgeRequest = DeCompressor.Execute<List<PoaMarginPledgeRequestSC>>(listContainer[1].ListItem).ToObservableCollection<PoaMarginPledgeRequestSC>();
                        }
                        else
                        {
                            _PoaMarginPledgeRequest.gridCurrentPledgeStatus.ItemsSource = null;
                        }
                    }

                }
            }
        }
        void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            // Runs when Save's upload finishes. It sends the trimmed pledgee code and id, the
            // uploaded file's name, the user's IP address, "Branch" or "H.O." from
            // CurrentUser.OleClass, and the transaction date to UpdatePoatoMarginPledge.
            objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);

            tcPledgeedpcode = Convert.ToString((lePledgeedpid.SelectedItem as PledgeeDetails).CDPCODE).Trim();
            tcPledgeedpid = Convert.ToString((lePledgeedpid.SelectedItem as PledgeeDetails).CDPID).Trim();
            string lcIPAddress = CurrentUser.MyIpAddress;
            string userLogin = CurrentUser.OleClass ? "Branch" : "H.O.";
            loData = ServiceFactory.CreateDayToDayClient();
            IsLoading = true;
            loData.UpdatePoatoMarginPledgeCompleted += new EventHandler<UpdatePoatoMarginPledgeCompletedEventArgs>(mClient_UpdatePoatoMarginPledgeCompleted);
            loData.UpdatePoatoMarginPledgeAsync(tcPledgeedpcode, tcPledgeedpid, e.ItemInfo.Name, lcIPAddress, userLogin, dtpTransactionDate.DateTime, null);

        }
        void mClient_UpdatePoatoMarginPledgeCompleted(object sender, FenraTo.DayToDayProxy.UpdatePoatoMarginPledgeCompletedEventArgs e)
        {
            // Only the exact result "99~" counts as success: it shows the success message and
            // turns Cancel and Edit off. Whatever the result, including errors, Refresh is turned
            // on, the filters are made editable and both grids are emptied.
            loData.UpdatePoatoMarginPledgeCompleted -= new EventHandler<UpdatePoatoMarginPledgeCompletedEventArgs>(mClient_UpdatePoatoMarginPledgeCompleted);
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null))
            {
                if (e.Result != null)
                {
                    if (e.Result.ToString() == "99~")
                    {
                        MessageHelper.Show(("Transfer Details updated to Sql Server"), ("Success"), gridPOARequest);
                        CRUD.SetEnable(ButtonType.Cancel, false);
                        CRUD.SetEnable(ButtonType.Edit, false);
                        lePledgeedpid.IsEnabled = true;
                        gridPOARequest.ItemsSource = null;
                    }
                }
            }
            CRUD.SetEnable(ButtonType.Refresh, true);
            EnableControls(false);
            gridPOARequest.ItemsSource = null;
            _PoaMarginPledgeRequest.gridCurrentPledgeStatus.ItemsSource = null;
        }
        /// <summary>
        /// on clicking this button a search window will be open for client code search
        /// </summary>
        private void ClientCodeLoad_Click(object sender, RoutedEventArgs e)
        {
            LoadSearchWin();
        }
        private void LoadSearchWin()
        {
            // A new search window is made on each open, and its radio, done and closed handlers
            // are hooked before it is shown. The selection dictionary is set after Show.
            frmSearch = new LDSearchWindow();
            frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            frmSearch.Closed += new EventHandler(frmSearch_Closed);
            GridSearchColumnGenerator();
            frmSearch.Show();
            frmSearch.molSelectedItems = new Dictionary<string, object>();
        }
        /// <summary>
        /// Populate the client search window based on alphabet selection
        /// </summary>
        private void frmSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            // Builds a SQL condition from the label of the clicked radio button. "Refresh" and
            // "Confirm" do nothing; "All" means no condition; "0-9" keeps accounts whose first
            // character is outside ASCII 65–90 (A–Z); any other label is a prefix, e.g. "B" gives
            // " And fibsacct like 'B%' ". The reply is tagged "ClientCall".
            mclient2 = ServiceFactory.CreateAddonServiceClient();
            string tcFilter = "";
            string lcFilter = "";
            lcFilter = ((System.Windows.Controls.ContentControl)sender).Content.ToString();
            string tcSubString = string.Empty;
            if (lcFilter != "Refresh" && lcFilter != "Confirm")
            {
                if (lcFilter == "All")
                    tcSubString = "";
                else if (lcFilter == "0-9")
                    tcSubString = " And (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90) ";
                else
                    tcSubString = tcSubString + " And fibsacct like '" + lcFilter + "%' ";
                frmSearch.GridControl.ShowLoadingPanel = true;
                mclient2.getClientlisttableCompleted += new EventHandler<FenraTo.AddonProxy.getClientlisttableCompletedEventArgs>(mclient2_getClientlisttableCompleted);
                mclient2.getClientlisttableAsync(17, 0, "Ldfibs", "Fibsacct1", tcSubString, "", "Oracle", "ClientCall");
            }
        }


        /// <summary>
        /// After getting the result from service will bind to the grid
        /// </summary>
        private void mclient2_getClientlisttableCompleted(object sender, FenraTo.AddonProxy.getClientlisttableCompletedEventArgs e)
        {
            // Accepts only replies tagged "ClientCall". An empty list shows a message and clears
            // the window; otherwise the rows are shown sorted by FIBSACCT, the column the search
            // window labels Client Name.
            IsLoading = false;
            mclient2.getClientlisttableCompleted -= new EventHandler<FenraTo.AddonProxy.getClientlisttableCompletedEventArgs>(mclient2_getClientlisttableCompleted);
            List<ListContainer> lstContainer = new List<ListContainer>();
            frmSearch.GridControl.ShowLoadingPanel = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null))
            {
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, out lstContainer, true))
                {
                    if (lstContainer != null)
                    {
                        if (Convert.ToString(e.UserState) == "ClientCall")
                        {
                            lstClientlist = DeCompressor.Execute<List<getClientlisttable>>(lstContainer[0].ListItem);
                            if (lstClientlist.Count == 0)
                            {
                                MessageHelper.Show("No data found for selection");
                                frmSearch.ItemsSource = null;
                                return;
                            }
                            frmSearch.ItemsSource = lstClientlist.OrderBy(x => x.FIBSACCT);
                        }
                    }
                }
            }
        }
        /// <summary>
        /// once after double clicking the cell of the grid we bind the selected value
        /// </summary>
        private void frmSearch_SearchDone(bool completedWork)
        {
            // Joins the OOWNCODE of every row with NSelect set into a comma list for the client
            // filter, e.g. A1 and B2 give "A1,B2". An unselected row clears the text as it is met,
            // but any selected row wins at the end; with no rows the text is left as it was.
            try
            {
                if (completedWork)
                {
                    IList<getClientlisttable> SearchItems = new List<getClientlisttable>();
                    string s = "";

                    for (short i = 0; i < frmSearch.molSelectedItems.Count; i++)
                    {

                        KeyValuePair<string, object> kvp = frmSearch.molSelectedItems.ElementAt(i);
                        foreach (var item in kvp.Value as IList<object>)
                            SearchItems.Add(item as getClientlisttable);
                    }
                    foreach (getClientlisttable lolist in SearchItems)
                    {
                        if (lolist.NSelect)
                            s = s + lolist.OOWNCODE + ",";
                        else
                            cboClientCode.Text = "";
                    }
                    // Removes the trailing comma added after the last code.
                    if(s.Length>0)
                        cboClientCode.Text = s.Substring(0, s.Length - 1); 

                    frmSearch.Hide();
                    completedWork = false;
                    frmSearch.DataContext = null;
                    frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// on close button of the dailog a free form textbox will be on focus
        /// </summary>
        private void frmSearch_Closed(object sender, EventArgs e)
        {
            // Detaches the radio and Closed handlers and queues focus to the client code box, so
            // the focus is set after the window has finished closing.
            frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            frmSearch.Closed -= new EventHandler(frmSearch_Closed);
            this.Dispatcher.BeginInvoke(() =>
           {
               this.cboClientCode.Focus();
           });
        }
        /// <summary>
        /// to form grid column and set tital to the dailog box
        /// </summary>
        private void GridSearchColumnGenerator()
        {

            // Sets the client search window's title and its 11 columns from parallel
            // pipe-separated lists. The Select column binds NSelect, which SearchDone reads to
            // pick rows; Client Code binds OOWNCODE, the value copied to the filter.
            string ColHeader = string.Empty, ColFieldNames = string.Empty, ColWidth = string.Empty,
                 ColValueType = string.Empty, ColAllowEdit = string.Empty, ColTotalRequired = string.Empty;
            SearchBox objSearchBox = new SearchBox();
            frmSearch.Columns.Clear();
            frmSearch.Title = "Branch Transaction Transfer";
            ColHeader = "Select|Client Code|Client Name|Branch Code|Terminal Code|Family Code|Remissier|Sub Family|Active|Print Contract|E-Confirmation";
            ColFieldNames = "NSelect|OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|FAMILY|SUBCODE|SUBFAMILY|CACTIVE|CATHOPRINTCONTRACT|CECONFIRMATION";
            ColWidth = "110|90|300|100|100|100|100|100|90|100|100";
            ColValueType = "K|C|C|C|C|C|C|C|C|C|C";
            ColAllowEdit = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            ColTotalRequired = "N|N|N|N|N|N|N|N|N|N|N";
            objSearchBox.Generate(ColHeader, ColFieldNames, ColAllowEdit, ColWidth, ColValueType, ColTotalRequired, frmSearch.GridControl, "", false, "", "");
        }
        /// <summary>
        /// open the UDS SEARCH WINDOW FOR SCRIP SEARCH
        /// </summary>
        private void btnUDS_Click(object sender, RoutedEventArgs e)
        {
            // Opens the scrip (company) search whose picks go into leScrip.
            ScripUDS();
        }
        private void ScripUDS()
        {
            // Columns are built before the window is shown; ShowDialog is used here, unlike the
            // client search which uses Show.
            mSearchBox = new LDSearchWindow();
            ScripColumnGenerator();
            mSearchBox.ItemsSource = null;
            mSearchBox.Title = "Account Search";
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.Closed += new EventHandler(UdsSearch_Closed);
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.ShowDialog();
            mSearchBox.molSelectedItems = new Dictionary<string, object>();
        }
        /// <summary>
        /// Populate the search window based on alphabet selection
        /// </summary>
        private void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            // Same filter rules as the client search, but on Company.Fibsacct, stored in the class
            // fields tcSubString and lcFilter. "Refresh" and "Confirm" make no call. The handler
            // adds itself before reading the label and removes itself after a call is made.
            mClient = ServiceFactory.CreateMasterClient();
            tcSubString = string.Empty;
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            this.lcFilter = ((System.Windows.Controls.ContentControl)sender).Content.ToString();

            if (lcFilter != "Refresh" && lcFilter != "Confirm")
            {
                if (lcFilter == "All") tcSubString = "";
                else if (lcFilter == "0-9")
                    tcSubString = " and (ascii(Substr(Company.Fibsacct, 1,1)) < 65 or ascii(Substr(Company.Fibsacct, 1,1)) > 90)";
                else
                    tcSubString = " and Company.Fibsacct like '" + lcFilter + "%' ";
                mSearchBox.GridControl.ShowLoadingPanel = true;
                mClient.SearchCashCompanyMasterCompleted += new EventHandler<FenraTo.MasterProxy.SearchCashCompanyMasterCompletedEventArgs>(mClient_SearchCashCompanyMasterCompleted);
                mClient.SearchCashCompanyMasterAsync("", tcSubString, "Button");
                mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
            }

        }
        /// <summary>
        /// after getting the data from service will bind it to grid
        /// </summary>
        private void mClient_SearchCashCompanyMasterCompleted(object sender, FenraTo.MasterProxy.SearchCashCompanyMasterCompletedEventArgs e)
        {
            // Fills the window with the companies from container 0, sorted by TELNOFEN, the column
            // labelled Company Name; an empty list clears the window and shows a message. The
            // loading panel is turned off whatever the outcome.
            mClient.SearchCashCompanyMasterCompleted -= new EventHandler<FenraTo.MasterProxy.SearchCashCompanyMasterCompletedEventArgs>(mClient_SearchCashCompanyMasterCompleted);
            if (DeCompressor.ErrorHandle(e.Error, "", null))
            {
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, out mListContainer, true))
                {
                    ListSearchComp = DeCompressor.Execute<List<GetCashCompanySearch>>(mListContainer[0].ListItem);
                    if (ListSearchComp.Count > 0)
                        mSearchBox.ItemsSource = ListSearchComp.OrderBy(f => f.TELNOFEN);
                    else
                    {
                        mSearchBox.ItemsSource = null;
                        AppControls.MessageHelper.Show(("No Data Found for Selection"));
                    }
                }
            }
            mSearchBox.GridControl.ShowLoadingPanel = false;
        }
        /// <summary>
        /// to form grid column and set tital to the search window
        /// </summary>
        public void ScripColumnGenerator()
        {
            // Builds the three columns of the company search from parallel lists; NSelect drives
            // selection and COMPANYCODE is the value later copied into leScrip. Errors here are
            // only logged.
            try
            {
                SearchBox mBrowseBox = new SearchBox();
                mSearchBox.Columns.Clear();
                mSearchBox.Title = "Range Search Window";
                string ColHeader = "Select|Company Code|Company Name";
                string ColFieldNames = "NSelect|COMPANYCODE|TELNOFEN";
                string ColAllowEdit = "Y|Y|Y";
                string ColWidth = "110|110|250";
                string ColValueType = "K|C|C";
                string ColTotalRequired = "N|N|N";
                this.mBrowseBox.Generate(ColHeader, ColFieldNames, ColAllowEdit, ColWidth, ColValueType, ColTotalRequired, mSearchBox.GridControl, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// once after double click the cell of the grid we get the selected value from grid will be binded to the texbox
        /// </summary>
        private void mSearchBox_SearchDone(bool completedWork)
        {
            // Joins the COMPANYCODE of every selected row with commas into leScrip, e.g. two
            // selected companies give "C1,C2" with the trailing comma removed. With no selection
            // the text ends up empty if any unselected row was met.
            try
            {
                if (completedWork)
                {
                    IList<GetCashCompanySearch> SearchItems = new List<GetCashCompanySearch>();
                    string s = "";

                    for (short i = 0; i < mSearchBox.molSelectedItems.Count; i++)
                    {

                        KeyValuePair<string, object> kvp = mSearchBox.molSelectedItems.ElementAt(i);
                        foreach (var item in kvp.Value as IList<object>)
                            SearchItems.Add(item as GetCashCompanySearch);
                    }
                    foreach (GetCashCompanySearch lolist in SearchItems)
                    {
                        if (lolist.NSelect)
                            s = s + lolist.COMPANYCODE + ",";
                        else
                            this.leScrip.Text = "";
                    }
                    if (s.Length > 0)
                        this.leScrip.Text = s.Substring(0, s.Length - 1);

                    mSearchBox.Hide();
                    completedWork = false;
                    mSearchBox.DataContext = null;
                    mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// on close button the focus shuld be on the txtscripname
        /// </summary>
        private void UdsSearch_Closed(object sender, EventArgs e)
        {
            // Hides the window, detaches its radio and Closed handlers, and queues focus to
            // leScrip so it lands after the close.
            mSearchBox.Hide();
            mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.Closed -= new EventHandler(UdsSearch_Closed);
            this.Dispatcher.BeginInvoke(() =>
           {
               this.leScrip.Focus();
           });
        }

        /// <summary>
        /// Title reported to the hosting shell for this screen.
        /// </summary>
        public string GetTitle()
        {
            return "Poa Margin Pledge Request";
        }
       /// <summary>
       /// During a new entry focus goes to the request grid view; in any other state, or without
       /// CRUD, to the client code box.
       /// </summary>
       public Control DefaultFocusableControl
        {
            get
            {
                if (CRUD != null && CRUD.CurrFormState == FormStates.New)
                    return dgvPOARequest;
                else
                    return cboClientCode;
            }
        }
        private void Form_Keydown(object sender, KeyEventArgs e)
        { 
        }
        /// <summary>
        /// when the space key is pressed on the client code box the search dailog box will be open
        /// </summary>
        private void ClientCodeLoad_KeyDown(object sender, KeyEventArgs e)
        {
            // Space in the client code box opens the same search window as its button.
            if (e.Key == Key.Space)
            {
                LoadSearchWin();
            }
        }
        private void dgvPOARequest_CellValueChanging(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {


        }
        /// <summary>
        /// validates the quantity to pledge and recalculates the value to pledge
        /// </summary>
        private void dgvPOARequest_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            // Commits the pending edit before reading the row and remembers the focused row so it
            // can be refocused after an error message. Only the quantity-to-pledge column is
            // checked. Above the net free quantity (e.g. 150 against 100) or below 0, the quantity
            // is reset to 0. Otherwise the value is quantity × valuation factor × market rate,
            // e.g. 40 × 0.5 × 200 = 4000, written to the value column.
            dgvPOARequest.CommitEditing();
            int rowHandle = dgvPOARequest.FocusedRowHandle;
            PoaMarginPledgeRequestSC PoaMarginPledgeRequestSC = gridPOARequest.CurrentItem as PoaMarginPledgeRequestSC;
            if (e.Column == colqtytopledge)
            {
                if (Convert.ToDouble(e.Value) > PoaMarginPledgeRequestSC.NALLOWABLE)
                {
                    MessageHelper.Show("Quantity to Pledge should not be greater than Net free quantity", "Error", gridPOARequest);
                    gridPOARequest.CurrentColumn = gridPOARequest.Columns["colqtytopledge"];
                    dgvPOARequest.FocusedRowHandle = rowHandle;
                    PoaMarginPledgeRequestSC.NENTEREDQUANTITY = 0;
                }
                else if (Convert.ToDouble(e.Value) < 0)
                {
                    MessageHelper.Show("Quantity should be greater than zero", "Error", gridPOARequest);
                    gridPOARequest.CurrentColumn = gridPOARequest.Columns["colqtytopledge"];
                    dgvPOARequest.FocusedRowHandle = rowHandle;
                    PoaMarginPledgeRequestSC.NENTEREDQUANTITY = 0;
                }
                else
                {
                    // A blank entry first sets the value to 0, then the next line recomputes it
                    // from the row's quantity anyway.
                    if (string.IsNullOrWhiteSpace(Convert.ToString(e.Value)))
                        PoaMarginPledgeRequestSC.NNEWENTEREDVALUE = 0;
                    PoaMarginPledgeRequestSC.NNEWENTEREDVALUE = Convert.ToDouble(PoaMarginPledgeRequestSC.NENTEREDQUANTITY) * Convert.ToDouble(PoaMarginPledgeRequestSC.NVALFACTOR) * Convert.ToDouble(PoaMarginPledgeRequestSC.NMARKETRATE);
                    gridPOARequest.SetCellValue(dgvPOARequest.FocusedRowHandle, "colqtytopledge", e.Value);
                    gridPOARequest.SetCellValue(dgvPOARequest.FocusedRowHandle, "colvaluepledge", PoaMarginPledgeRequestSC.NNEWENTEREDVALUE);
                    gridPOARequest.RefreshData();
                }
            }
        }
        /// <summary>
        /// When the space key is pressed on the pledgee id lookup its popup will be opened
        /// </summary>
        private void lePledgee_Keydown(object sender, KeyEventArgs e)
        {
            // Space opens the pledgee lookup's popup, in the same way as the search boxes.
            if (e.Key == Key.Space)
                (sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit).ShowPopup();
        }
        /// <summary>
        /// it will be invoke when focus  leave the control
        /// </summary>
        private void leScrip_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            // Reacts only when validation came from losing focus. A scrip filter hides the scrip
            // code and name columns, since every row is then one of the chosen scrips; blank text
            // shows them again and clears the filter.
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditorLostFocus)
            {
                if (string.IsNullOrEmpty(leScrip.Text))
                {
                    colscripcode.Visible = true;
                    colscripname.Visible = true;
                    tcScripfilter = "";
                }
                else
                {
                    colscripcode.Visible = false;
                    colscripname.Visible = false;
                    tcScripfilter = leScrip.Text;
                }
            }
        }
        /// <summary>
        /// it will be invoke when focus  leave the control
        /// </summary>
        private void leClient_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            // Same rule for the client filter: with text the client code and name columns are
            // hidden and the text becomes the filter; blank text shows both again.
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditorLostFocus)
            {
                if (string.IsNullOrEmpty(cboClientCode.Text))
                {
                    colclientcode.Visible = true;
                    colclientname.Visible = true;
                    tcClientfilter = "";
                }
                else
                {
                    colclientcode.Visible = false;
                    tcClientfilter = cboClientCode.Text;
                    colclientname.Visible = false;
                }
            }
        }

    }
}
