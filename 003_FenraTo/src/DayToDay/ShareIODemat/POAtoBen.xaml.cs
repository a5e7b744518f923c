using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Data;
using System.Linq;
using System.Reflection;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Windows.Shapes;

using Model;
using DevExpress.XtraReports;
using AppControls;

using DevExpress.Xpf.Printing;
using System.Text.RegularExpressions;
using System.IO;
using System.Windows.Interop;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Controls;

using FenraTo.DayToDayProxy;

using FenraTo.MainReportProxy;
using FenraTo.ReportDataProxy;
using DevExpress.Data;
using FenraTo.AddonProxy;
using DevExpress.Xpf.Printing.ReportHost.Native;
using DevExpress.Mvvm.Native;
using DevExpress.Xpf.LayoutControl;
using FenraTo.MISReportProxy;
namespace FenraTo.DayToDay.ShareIODemat
{
    public partial class POAtoBen : BaseControl, IBaseControl, IDisposable
    {
        #region Private Property
        /// <summary>
        /// Running application instance; CheckRole reads its Current_Url to point the roles client
        /// at the current endpoint.
        /// </summary>
        private App app = (App)Application.Current;
        
        /// <summary>
        /// Entity set as DataContext of layOutMain in PageLoad; it is a separate object from
        /// _POAtoBen, which carries the saved settings.
        /// </summary>
        private POAtoBenEntity _POAtoBenEntity = null;
        /// <summary>
        /// Print choices returned by the print dialog's OK event; its OutputIndex later picks both
        /// the service used and the print mode once the upload finishes.
        /// </summary>
        private PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        /// <summary>
        /// Backing list for the listOther multi-select; other methods find entries by exact
        /// DISPLAYMEMBER text or by VALUEMEMBER code, so changing either value changes which flag
        /// reaches the server.
        /// </summary>
        private List<MyData> _MyData = new List<MyData>();
        /// <summary>
        /// Full reason master from the details reply; leReasons is shown a subset of it filtered by
        /// depository, so this copy must stay unfiltered.
        /// </summary>
        private List<GetBeneficiaryToPool> _listReasons = null;
        /// <summary>
        /// Beneficiary master, shown in leBenDp whenever "Mark as Pledge" is not selected.
        /// </summary>
        private List<GetBenMasterSingle> _GetBenMaster = null;
        /// <summary>
        /// Pledge master, swapped into leBenDp while "Mark as Pledge" is selected.
        /// </summary>
        private List<GetBenMasterSingle> _GetPledgeMaster = null;

        /// <summary>
        /// Settings entity: CommandSaveSetting fills it from the controls, and the master-data and
        /// settlement replies replace it with the deserialized saved copy before Assignsetting
        /// runs.
        /// </summary>
        private POAtoBenEntity _POAtoBen = new POAtoBenEntity();
        /// <summary>
        /// Second date of the "~"-separated NextTrdDate reply; dtpLastPayout_LostFocus warns when a
        /// typed payout date is earlier than it.
        /// </summary>
        private DateTime LastTrdDate;
        /// <summary>
        /// Copy count passed to the print services; set in usrPrintOption_OkClickEvent from the
        /// chosen output index.
        /// </summary>
        private int lnCopies = 0;
        /// <summary>
        /// Name returned by the last refresh; the SMS, margin-shortfall and formula calls send it
        /// back, so before any refresh they send an empty string.
        /// </summary>
        private string XmlFileName = string.Empty;
        /// <summary>
        /// Set to "Save", "Export" or "Print" just before an upload starts and read by
        /// objUploader_FileUploadCompleted to choose the follow-up call; being one field, it
        /// describes only the most recent upload.
        /// </summary>
        private string Option = string.Empty;
        /// <summary>
        /// Non-empty lines of the last imported file, kept until Dispose clears it.
        /// </summary>
        private string[] mRowData = null;
        /// <summary>
        /// Print options window; dxBillPrint_Closed and the OK handler clear or close it.
        /// </summary>
        private BaseDXWindow dxBillPrint = null;
        private BillPrintOption usrPrintOption = null;
        /// <summary>
        /// Most recent uploader; handlers detach through this field, so a new upload replaces the
        /// reference the older one's handlers would use.
        /// </summary>
        private Uploader objUploader = null;
        private StreamReader streamReader = null;
        private LDSendSMS gcSMS = null;
        #endregion

        #region PROXY

        /// <summary>
        /// Day-to-day client; most commands create a fresh one here, and each completion handler
        /// detaches itself from whatever client this field holds when it runs.
        /// </summary>
        private DayToDayServiceClient _DayToDayProxy = null;
        private MainReportsServiceClient _MainReportProxy = null;
        private MyServiceClient _ReportDataProxy = null;
        private MISReportsServiceClient _MISReportProxy = null;
        private AddonServiceClient _AddonProxy = null;
        #endregion


        #region Constructor

        /// <summary>
        /// Order matters: InitializeComponent creates the XAML controls that ShortCutBind, PageLoad
        /// and CheckRole touch.
        /// </summary>
        public POAtoBen()
        {
            InitializeComponent();
            ShortCutBind();

            AllowMultipleInstance = false;
            PageLoad();
            // Save starts disabled; the role reply in _AddonProxy_GetRolesDetailsCompleted turns
            // it on only when the user has the right.
            crud.EnableButton(ButtonType.Save, false);
            CheckRole();
        }
        #endregion

        #region Function
       
        public string GetTitle()
        {
            return "POA to Margin A/c Transfer";
        }

        /// <summary>
        /// Control that receives focus first; the transaction date editor.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return dtpTran; }
        }
        
        /// <summary>
        /// Creates the add-on client once, points it at the application URL and asks for the role
        /// details of the option key; the answer arrives in _AddonProxy_GetRolesDetailsCompleted.
        /// </summary>
        void CheckRole()
        {
            if (_AddonProxy == null)
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                EndpointAddress endpoint = new EndpointAddress(app.Current_Url);
                _AddonProxy.Endpoint.Address = endpoint;
            }
            // The handler removes itself when it runs, so each CheckRole call leaves at most one
            // subscription behind after completion.
            _AddonProxy.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            _AddonProxy.GetRolesDetailsAsync("POATOMARGINACTRANSFER", "", "", null);
        }
        /// <summary>
        /// Switches the controls tagged "IsEnableData" together, and gives options 9, 10 and 11 the
        /// opposite state of all other options; for example Value true disables those three and
        /// enables the rest.
        /// </summary>
        void IsActive(bool Value)
        {
            MyControlManager.IsEnabled(this, "IsEnableData", Value);

            foreach (MyData item in (List<MyData>)(listOther.ItemsSource))
            {
                if (item.VALUEMEMBER == 9 || item.VALUEMEMBER == 10 || item.VALUEMEMBER == 11)
                {
                    item.ENABLE = !Value;
                }
                else
                {
                    item.ENABLE = Value;
                }
            }

        }
        /// <summary>
        /// One-time setup run from the constructor: binds toolbar actions, builds grid columns,
        /// starts the master-data request, wires events and fills the option list; any exception is
        /// logged and the screen stays as far as it got.
        /// </summary>
        void PageLoad()
        {
            try
            {
                // Toolbar functions must be bound before ButtonEnable inside CrudAction can set
                // their initial states.
                CrudAction();
                GridColumnGenerator();
                _POAtoBenEntity = new POAtoBenEntity();
                layOutMain.DataContext = _POAtoBenEntity;
                leBenDp.SelectedIndexChanged += new RoutedEventHandler(leBenDp_SelectedIndexChanged);
                _DayToDayProxy = ServiceFactory.CreateDayToDayClient();
                _DayToDayProxy.poatobendetailsCompleted += new EventHandler<poatobendetailsCompletedEventArgs>(_DayToDayProxy_poatobendetailsCompleted);
                // Master-data request; its reply fills the lookups, the firm combo and, when
                // present, restores saved settings.
                _DayToDayProxy.poatobendetailsAsync(null);
                // Watches quantity edits so a typed NSTKPICKUP cannot exceed the row's POA stock.
                grVwPOAtoBen.CellValueChanged += new CellValueChangedEventHandler(grVwPOAtoBen_CellValueChanged);
                listOther.PopupClosed += new ClosePopupEventHandler(listOther_PopupClosed);
                // Leaving the POA DP id box asks the server for its depository, which enables
                // option 7 and filters the reasons.
                txtPOADPID.LostFocus += new RoutedEventHandler(txtPOADPID_LostFocus);

                // The order of these Add calls fixes list indexes used below; options 9, 16 and 10
                // start disabled and red, and setAutoTrans allows only one of them at a time.
                _MyData.Add(new MyData { DISPLAYMEMBER = "Peak Shortfall Movement", VALUEMEMBER = 21, ENABLE = true });
                _MyData.Add(new MyData { DISPLAYMEMBER = "Margin Shortfall", VALUEMEMBER = 9, ENABLE = false, ISFOREGROUND = new SolidColorBrush(Color.FromArgb(255, 255, 0, 0)) });
                _MyData.Add(new MyData { DISPLAYMEMBER = "SEBI MTF Margin Shortfall", VALUEMEMBER = 16, ENABLE = false, ISFOREGROUND = new SolidColorBrush(Color.FromArgb(255, 255, 0, 0)) });
                _MyData.Add(new MyData { DISPLAYMEMBER = "Auto-Transfer Shares to Beneficiary AC", VALUEMEMBER = 10, ENABLE = false, ISFOREGROUND = new SolidColorBrush(Color.FromArgb(255, 255, 0, 0)) });
                _MyData.Add(new MyData { DISPLAYMEMBER = "Mark ZERO for Ben Quantity", VALUEMEMBER = 11, ENABLE = true });
                
                _MyData.Add(new MyData { DISPLAYMEMBER = "Beneficiary Approved Scrips", VALUEMEMBER = 0, ENABLE = true });
                _MyData.Add(new MyData { DISPLAYMEMBER = "Ignore Illiquid Scrips", VALUEMEMBER = 1, ENABLE = true });
                _MyData.Add(new MyData { DISPLAYMEMBER = "Clear Balance", VALUEMEMBER = 2, ENABLE = true });
                _MyData.Add(new MyData { DISPLAYMEMBER = "Include F & O Balance", VALUEMEMBER = 3, ENABLE = true });
                _MyData.Add(new MyData { DISPLAYMEMBER = "Include Margin", VALUEMEMBER = 4, ENABLE = true });
                _MyData.Add(new MyData { DISPLAYMEMBER = "Prefix Format", VALUEMEMBER = 5, ENABLE = true });
                _MyData.Add(new MyData { DISPLAYMEMBER = "Physical Batch Transfer", VALUEMEMBER = 6, ENABLE = true });
                // Option 7 starts disabled; _DayToDayProxy_getDepositoryCompleted enables it only
                // for the one depository value tested there, and CommandClear disables it again.
                _MyData.Add(new MyData { DISPLAYMEMBER = "Spice POA", VALUEMEMBER = 7, ENABLE = false });
                _MyData.Add(new MyData { DISPLAYMEMBER = "Direct Export", VALUEMEMBER = 8, ENABLE = true });
                _MyData.Add(new MyData { DISPLAYMEMBER = "NSDL E-DPM", VALUEMEMBER = 12, ENABLE = true });
                _MyData.Add(new MyData { DISPLAYMEMBER = "CDSL Settlement Pocket Enabled", VALUEMEMBER = 13, ENABLE = true });
                _MyData.Add(new MyData { DISPLAYMEMBER = "SEBI MTF Approved Scrip", VALUEMEMBER = 14, ENABLE = true });
                _MyData.Add(new MyData { DISPLAYMEMBER = "Transfer Mode Clearance", VALUEMEMBER = 15, ENABLE = true });
                _MyData.Add(new MyData { DISPLAYMEMBER = "Only SEBI MTF Clients", VALUEMEMBER = 17, ENABLE = true });
                _MyData.Add(new MyData { DISPLAYMEMBER = "Ignore SEBI MTF", VALUEMEMBER = 18, ENABLE = true });
                _MyData.Add(new MyData { DISPLAYMEMBER = "Only Approved Scrips", VALUEMEMBER = 19, ENABLE = true });
                _MyData.Add(new MyData { DISPLAYMEMBER = "Mark as Pledge", VALUEMEMBER = 20, ENABLE = true });
                _MyData.Add(new MyData { DISPLAYMEMBER = "Peak Shortage", VALUEMEMBER = 22, ENABLE = true });

                // Items are bound by reference, so later changes to an item's ENABLE flag act on
                // the same objects the list shows.
                listOther.ItemsSource = _MyData;
                // Preselects by index, not by code: index 12 is "Spice POA" (value 7) and index 13
                // is "Direct Export" (value 8); inserting an option above them shifts which ones
                // start selected.
                listOther.SelectedItems.Add(_MyData[12]);
                listOther.SelectedItems.Add(_MyData[13]);
                // Free-text reason stays disabled until reason code 99 is picked in leReasons.
                txtReason99.IsEnabled = false;
                crud.ShowSettings = true;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Sends only rows with a positive NSTKPICKUP; the rows are compressed and uploaded, and
        /// the save call itself happens in objUploader_FileUploadCompleted because Option is set to
        /// "Save" first. Returns false only when there is nothing to save.
        /// </summary>
        bool CommandSave()
        {
            try
            {
                this.Option = "Save";
                // Filter is strictly greater than zero, whereas Export and Print keep every
                // non-zero row, so a negative quantity is exported or printed but not saved.
                List<POAtoBenGrid> lstPOAtoBenGrid = (grPOAtoBen.ItemsSource as List<POAtoBenGrid>).Where(x => x.NSTKPICKUP > 0).ToList();
                if (lstPOAtoBenGrid == null || lstPOAtoBenGrid.Count == 0)
                {

                    MessageHelper.Show("No details exist for saving");
                    return false;

                }
                byte[] data = DeCompressor.ExecuteCompressInByte(lstPOAtoBenGrid);
                // The "PoatoBen_" prefix does not contain "PoatoBenImp_", so the completion
                // handler treats this upload as a save and not as an import.
                string FileName = "PoatoBen_" + Guid.NewGuid().ToString() + ".txt";
                objUploader = new Uploader(FileName, data);
                objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                LoadingText = "Data Uploading Started";
                // Upload progress and failure arrive later through the two handlers attached just
                // above; this method returns before the upload ends.
                objUploader.StartUpload();

                this.IsLoading = true;
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            return true;
        }
        void leExchBookType_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            string pSegment = string.Empty;
            string ExchBook = string.Empty;
            int Salevalue = 0;
            string IsFOEnable = Helper.ExchBookSettle(leExchBookType, out pSegment, out ExchBook, out Salevalue,"");
        }
        /// <summary>
        /// Returns 1 when any selected option's DISPLAYMEMBER equals the given text exactly,
        /// otherwise 0; callers pass the result straight to services as an integer flag. The match
        /// is whole and case-sensitive, so "Margin Shortfall" does not match "SEBI MTF Margin
        /// Shortfall".
        /// </summary>
        int ListBoxSelectedItem(ComboBoxEdit _ComboBoxEdit, string _selected)
        {
            try
            {
                ObservableCollection<object> collSelectedItems = _ComboBoxEdit.SelectedItems;
                foreach (object item in _ComboBoxEdit.SelectedItems)
                {
                    // Selected items are cast to MyData; a non-MyData item throws, the catch logs
                    // it and the method returns 0.
                    if ((MyData)item != null && ((MyData)item).DISPLAYMEMBER == _selected)
                        return 1;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

            return 0;

        }
        /// <summary>
        /// Gathers the filter values from the screen and asks the server for the instruction rows;
        /// the reply fills the grid in _DayToDayProxy_poatobeninstructionCompleted. Also runs
        /// automatically after an import upload.
        /// </summary>
        bool CommandRefresh()
        {

            try
            {
                // Fixed values for this call: no export flag, no non-listed clients, empty
                // depository string and the "Oracle" database type.
                int iExportNSDL = 0;
                DateTime dtPOAHoldingDate = dtpPOAHolding.DateTime;
                string sPOADPId = txtPOADPID.Text;
                int iIncludeNonSEBI = 0;
                string strDepository = string.Empty;
                string sDatabaseType = "Oracle";

                DateTime dtExecDate = dtpExec.DateTime;
                int iRestrictToBenApproved = ListBoxSelectedItem(listOther, "Beneficiary Approved Scrips");
                int iIgnorIlliquidScrips = ListBoxSelectedItem(listOther, "Ignore Illiquid Scrips");
                int iSEBIMTFClients = ListBoxSelectedItem(listOther, "Only SEBI MTF Clients");
                string strBenID = string.Empty;
                string strBenCode = string.Empty;
                // With no beneficiary selected the id and code stay empty strings.
                if (leBenDp.SelectedItem != null)
                {

                    strBenID = ((GetBenMasterSingle)(leBenDp.SelectedItem)).CBENDPID;
                    strBenCode = ((GetBenMasterSingle)(leBenDp.SelectedItem)).CBENDPCODE;
                }
                // Depository label comes from the first two characters of the beneficiary DP id:
                // an id starting "IN" gives the first label, anything else the second. An id
                // shorter than two characters makes Substring throw, the catch logs it and no
                // request is sent.
                string strBenDeposotry = strBenID.Substring(0, 2) == "IN" ? "NSDL" : "CDSL";

                DateTime dtMkt_Date = dtpMkt.DateTime;
                DateTime dtIllDate = dtpIlldate.DateTime;
                int iApprovedFO = ListBoxSelectedItem(listOther, "Only Approved Scrips");


                string SPICEAPP = "";
                string SETTLEMENT = "";
                int SETTYPE = 0;
                // Helper.ExchBookSettle returns a book string and fills the two out values sent
                // below as SPICEAPP and SETTLEMENT.
                string sExchBookType = Helper.ExchBookSettle(leExchBookType, out SPICEAPP, out SETTLEMENT, out SETTYPE,"");
                string strExchBookhold;
                string strExchBookShrin;
                string strExchBookDemat;
                // Three variants are derived from one string by text replacement; for example a
                // value containing "Sauda.Exchcode" becomes "Shrinout.Exchcode" in the second and
                // "Demat.Exchcode" in the third, while a value without "Sauda" passes through
                // unchanged.
                if (sExchBookType != "")
                {
                    strExchBookhold = sExchBookType;
                    strExchBookShrin = sExchBookType.Replace("Sauda", "Shrinout");                   
                    strExchBookDemat = sExchBookType.Replace("Sauda.", "Demat.");
                }
                else
                {
                    strExchBookhold = "";
                    strExchBookShrin = "";
                    strExchBookDemat = "";
                }
                // Loading is shown before the remaining flags are read; if anything below throws,
                // the catch hides it again.
                this.IsLoading = true;

                int iSEBIMTFApprScrips = ListBoxSelectedItem(listOther, "SEBI MTF Approved Scrip");
                // These two flags use 2 for selected and 1 for not selected, unlike the 0/1 flags
                // above; for example a checked "Mark as Pledge" sends 2.
                int enablePledge = ListBoxSelectedItem(listOther, "Mark as Pledge") == 1 ? 2 : 1;
                int iPickBal = ListBoxSelectedItem(listOther, "Peak Shortage") == 1 ? 2 : 1;

                // The timer runs until the completion handler stops it.
                myFlipper.StartTimer();
                _DayToDayProxy = ServiceFactory.CreateDayToDayClient();
                _DayToDayProxy.poatobeninstructionCompleted += new EventHandler<poatobeninstructionCompletedEventArgs>(_DayToDayProxy_poatobeninstructionCompleted);
                // ImportfileName is non-empty only right after an import upload, which is how the
                // server receives the imported rows with this refresh.
                _DayToDayProxy.poatobeninstructionAsync(iExportNSDL, dtPOAHoldingDate, sPOADPId, iIncludeNonSEBI,
                    strBenDeposotry, strDepository, sDatabaseType, dtExecDate, iRestrictToBenApproved, iIgnorIlliquidScrips,
                    strBenID, strBenCode, dtMkt_Date, dtIllDate, SPICEAPP, SETTLEMENT, iSEBIMTFApprScrips, iSEBIMTFClients, iApprovedFO,
                    enablePledge, ImportfileName, strExchBookhold, strExchBookShrin, strExchBookDemat, iPickBal);

            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

            return true;
        }

        /// <summary>
        /// Uploads every row with a non-zero quantity and leaves the export call to the
        /// upload-completed handler, which reads Option "Export"; with no such row it only shows a
        /// message.
        /// </summary>
        bool CommandExport()
        {
            try
            {
                this.Option = "Export";
                List<POAtoBenGrid> lstPOAtoBenGridValue = (grPOAtoBen.ItemsSource as List<POAtoBenGrid>);
                List<POAtoBenGrid> lstPOAtoBenGrid = lstPOAtoBenGridValue.Where(x => x.NSTKPICKUP != 0).ToList();
                if (lstPOAtoBenGrid.Count > 0)
                {
                    byte[] data = DeCompressor.ExecuteCompressInByte(lstPOAtoBenGrid);
                    // An empty file name is passed; the completion handler forwards whatever name
                    // e.ItemInfo.Name reports as the POA XML argument.
                    objUploader = new Uploader(string.Empty, data);
                    objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                    objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                    objUploader.StartUpload();
                    this.IsLoading = true;
                    myFlipper.StartTimer();
                }
                else
                {
                    MessageHelper.Show("Quantity cannot be zero", "Quntity", dtpExec);
                }

            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

            return true;
        }
        /// <summary>
        /// Binds a non-empty row list to the main grid and makes only the NSTKPICKUP column
        /// editable with a numeric three-decimal editor; an empty list leaves the rows already
        /// shown untouched, and a null list throws into the catch.
        /// </summary>
        void FillGridData(List<POAtoBenGrid> _lo)
        {
            try
            {
                if (_lo.Count > 0)
                {
                    grPOAtoBen.ItemsSource = _lo;
                    // Column lookups by field name depend on the names listed in
                    // GridColumnGenerator.
                    grPOAtoBen.Columns["NSTKPICKUP"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    #region To set Grid Column Format
                    DevExpress.Xpf.Editors.Settings.TextEditSettings textedor = new DevExpress.Xpf.Editors.Settings.TextEditSettings();
                    textedor.MaskType = DevExpress.Xpf.Editors.MaskType.Numeric;
                    textedor.Mask = "#,##,##,##,##0.000;";
                    textedor.DisplayFormat = "n3";
                    grPOAtoBen.Columns["NSTKPICKUP"].EditSettings = textedor;
                    #endregion
                }
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Sends the XmlFileName from the last refresh to the SMS service; the reply refills the
        /// grid and opens the SMS dialog.
        /// </summary>
        public bool CommandSMS()
        {
            try
            {
                this.IsLoading = true;
                _DayToDayProxy = ServiceFactory.CreateDayToDayClient();
                _DayToDayProxy.poatobenSmsCompleted += new EventHandler<poatobenSmsCompletedEventArgs>(_DayToDayProxy_poatobenSmsCompleted);
                _DayToDayProxy.poatobenSmsAsync(XmlFileName);
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

            return true;
        }

        /// <summary>
        /// Exports the grid to an Excel file with a pipe-separated heading of financial year, run
        /// date, transaction date and POA date; without bound data it asks the user to refresh
        /// first.
        /// </summary>
        bool CommandExcel()
        {
            try
            {
                if (grPOAtoBen.ItemsSource != null)
                {
                    _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                    // Records the click in option history under code 1855, the same code used by
                    // the sample-file and print handlers.
                    _AddonProxy.OptionHistoryAsync("Day-To-Day", "Demat Stock Transfer - POA to Margin A/c - Excel Click", 1855, null);
                    // In the "dd/MM/yyyy" pattern the "/" is the culture's date separator, so the
                    // heading follows the current culture's separator.
                    String Positions = "POA To Ben Details for the Financial Year: " + CurrentCompany.FinancialYear + "|Run Date : " + DateTime.Today.ToString("dd/MM/yyyy") + "|Transaction Date :" + dtpTran.DateTime.ToString("dd/MM/yyyy") + "|POA Date :" + dtpPOAHolding.DateTime.ToString("dd/MM/yyyy") + "|";
                    string ClientName = "CCLIENTNAME";
                    string BGColor = "Cyan";
                    string selectedFile = TalteTra.ExportToExcel.ExportDataGrid(grPOAtoBen, "POAtoBenDetails.xml", "FONOPL", Positions, CurrentCompany.Telnofen, ClientName, BGColor, AppResources.XLVersion);
                    if (!string.IsNullOrWhiteSpace(selectedFile))
                    {
                        MessageHelper.Show(selectedFile, "Excel");
                    }
                }
                else
                {
                    MessageHelper.Show("Data has not been Downloaded. Please click on Refresh Button");
                }

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            return true;
        }
        /// <summary>
        /// Argument order is Save, Refresh, Export, Excel, SMS, Print, Import; the frequent call
        /// ButtonEnable(false, true, false, false, false, false, false) leaves only Refresh
        /// enabled.
        /// </summary>
        void ButtonEnable(bool Save, bool Refresh, bool Export, bool Excel, bool SMS, bool Print, bool Import)
        {
            crud.EnableButton(ButtonType.Save, Save);
            crud.EnableButton(ButtonType.Import, Import);
            crud.EnableButton(ButtonType.Refresh, Refresh);
            crud.EnableButton(ButtonType.Excel, Excel);
            crud.EnableButton(ButtonType.SMS, SMS);
            crud.EnableButton(ButtonType.Export, Export);
            crud.EnableButton(ButtonType.Print, Print);
        }
        void DisableControl(bool Flag)
        {

        }
        /// <summary>
        /// Builds the columns of both grids from pipe-separated lists passed to SearchBox.Generate;
        /// list a holds captions and list b field names such as NSTKPICKUP and NPOASTOCKS, which
        /// FillGridData and the cell-change handler look up by name, so renaming an entry in b
        /// breaks those lookups.
        /// </summary>
        void GridColumnGenerator()
        {
            try
            {
                string a = string.Empty;
                string b = string.Empty;
                string c = string.Empty;
                string d = string.Empty;
                string f = string.Empty;
                string g = string.Empty;

                // Clearing first means a repeated call rebuilds the columns instead of adding a
                // second set.
                grPOAtoBen.Columns.Clear();
                SearchBox _Search = new SearchBox();
                a = "Scrip Code|Security Name|ISIN Code|Client Code|Client Name|Branch Code|Family Code|Sub Group|Term Code|Sub Family|Dealer Code|Teamleader|Introducer Code|Relationship Code|Product Code|POA Stock|Ben Qty|NSDL CMBP Id|Dp Code|Dp Id|POA Name|Ben Dp Id|Ben Dp  Code|ISIN Eligible|POA Dp Id|POA Dp Code|Market Rate|SMS Flag|Indicator|Net Value|Mobile No|SMS Message|Ben Factor|Market Value|Market Value After H.Cut|Exch Id|Clearing code|DP Market Type|CDSL Booktype|NSDL Booktype|NSDL Clearing ID";
                b = "CSCRIPCODE|CSCRIPNAME|CISINCODE|CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILYCODE|CSUBGROUP|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|NPRODUCTCODE|NPOASTOCKS|NSTKPICKUP|CNSDLCMBPID|CDPCODE|CDPID|CPOADPNAME|CBENDPID|CBENDPCODE|CISINELIGIBLE|CPOADPID|CPOADPCODE|NMARKETRATE|CSENDSMS|CINDICATOR|NVALUE|CMOBILE|CSMSMESSAGE|NBENFACTOR|NMARKETVALUE|NMARKETAFTERVALUE|CEXCHANGEID|CCLEARINGCODE|CDPMARKETTYPE|CCDSLBOOKTYPECODE|CNSDLBOOKTYPECODE|CNSDLCLEARINGID";
                c = "90|200|100|90|200|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|60|60|60|80|80|80";
                d = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|N3|N3|N|C|C|C|C|C|C|C|C|N2|C|C|N2|C|C|N2|N2|N2|C|C|C|C|C|C";
                f = "Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|N|N|N|N|N";
                g = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|N|N|N|N|N";
                _Search.Generate(a, b, f, c, d, g, grPOAtoBen, "", false, "", "");


                // Second grid shows per-client formula results, filled only by the auto-transfer
                // reply in _DayToDayProxy_PoabenformulaCompleted.
                grPOAtoBenFormula.Columns.Clear();
                a = "Client Code|Client Name|Termcode|Family|Branch Code|Sub Family|Dealer Code|Teamleader|Introducer Code|Relationship Code|Eff. Balance|Final Balance|Stock Value|Stock Value With H-C|N1 Value|N2 Value|Margin Eff. Balance|Margin Final Amount|POA Stock|Total Margin|Coll. Cash|Transfer Amount|Payout Status";
                b = "CCLIENTCODE|CCLIENTNAME|CTERMCODE|CFAMILY|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|NEFFBALANCE|NFINBALANCE|NSTOCKVALUE|NSTOCKVALUEWITHHC|N1VLOSVAL|N2VLOSVAL|NEFFBALANCEMAR|FINAMTMAR|NPOASTOCK|NTOTALMARGIN|NCOLLCASH|NRELEASEAMOUNT|CPAYOUTSTATUSQUO";
                c = "80|150|80|80|60|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|50";
                d = "C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C";
                f = "Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                g = "N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N";
                _Search.Generate(a, b, f, c, d, g, grPOAtoBenFormula, "", false, "", "");
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Checks that the transaction date lies inside the company's start and end dates and, if
        /// so, loads the settlement list for that date; the reply is handled in
        /// _MainReportProxy_getSettlementmasterCompleted.
        /// </summary>
        void CallSettlement()
        {

            try
            {
                // The date is turned into text with the current culture and its first ten
                // characters are parsed as "dd/MM/yyyy"; under a culture whose short date has
                // another layout, ParseExact throws and the catch logs it before any request.
                DateTime dtEffDate = DateTime.ParseExact(Convert.ToString(dtpTran.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                if (dtEffDate < Convert.ToDateTime(CurrentCompany.Startdate) || dtEffDate > Convert.ToDateTime(CurrentCompany.Enddate))
                {
                    MessageHelper.Show("Transaction Date should fall between the Dates Specified in Setup Parameter", "Transaction Date Problem", dtpTran);
                    return;
                }
                this.IsLoading = true;
                
                _MainReportProxy = ServiceFactory.CreateMainReportsClient();
                _MainReportProxy.getSettlementmasterCompleted += new EventHandler<FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs>(_MainReportProxy_getSettlementmasterCompleted);
                // Fixed arguments 9, "POAtoBen", "" and 0 go with the chosen transaction date.
                _MainReportProxy.getSettlementmasterAsync(9,"POAtoBen","",0, dtpTran.DateTime);
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            
        }
        /// <summary>
        /// Marks every settlement row selected and shows only rows whose SEGMENTPERMITTED is "C" in
        /// the exchange-book lookup; a null or empty list leaves the lookup as it was.
        /// </summary>
        void getSettlement(List<getSettlementMaster> lstStlemntMstr)
        {
            try
            {
                if (lstStlemntMstr != null && lstStlemntMstr.Count > 0)
                {
                    lstStlemntMstr.ForEach(x => x.NSelect = true);
                    leExchBookType.ItemsSource = lstStlemntMstr.Where(a => a.SEGMENTPERMITTED == "C").ToList();
                    leExchBookType.Focus();
                }
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        
        #endregion




        #region BIN

        /// <summary>
        /// Asks whether to save: Yes copies control values into _POAtoBen, serializes and uploads
        /// it as layout "POAtoBen" and returns true; No deletes the saved default for "POAtoBen";
        /// any other answer changes nothing. Both No and other answers return false.
        /// </summary>
        bool CommandSaveSetting()
        {
            var _Result = MessageHelper.Show("Do you want to Save ?", "", MsgBoxBtnType.SaveClose);
            if (_Result == ErrorWindow.Result.Yes)
            {

                // Each field is copied only when the control is non-blank, so a blank control
                // keeps whatever value the entity already held.
                if (!string.IsNullOrWhiteSpace(txtCheque.Text))
                    _POAtoBen.cChque = txtCheque.Text;

                if (!string.IsNullOrWhiteSpace(txtSeries.Text))
                    _POAtoBen.cSeries = txtSeries.Text;

                ObservableCollection<object> collSelectedItems = listOther.SelectedItems;
                // Selected options become a comma list with a trailing comma, for example "Spice
                // POA,Direct Export,"; Assignsetting splits it back on commas.
                _POAtoBen.cSelectionCriteriaFinal = string.Empty;
                foreach (MyData item in listOther.SelectedItems)
                {
                    _POAtoBen.cSelectionCriteriaFinal += item.DISPLAYMEMBER.ToString() + ",";
                }

                if (!string.IsNullOrWhiteSpace(leBenDp.Text))
                    _POAtoBen.cBenSelection = leBenDp.Text;


                if (!string.IsNullOrWhiteSpace(txtPOADPID.Text))
                    _POAtoBen.cPOAdpid = txtPOADPID.Text;

                if (!string.IsNullOrWhiteSpace(txtCerSub.Text))
                    _POAtoBen.cCertSub = txtCerSub.Text;

                if (!string.IsNullOrWhiteSpace(txtReason.Text))
                    _POAtoBen.cReasonForTrans = txtReason.Text;

                if (!string.IsNullOrWhiteSpace(leReasons.Text))
                    _POAtoBen.cTransferReason = leReasons.Text;
                // Parsed as double, then Convert.ToInt32 rounds to the nearest integer with ties
                // to even: "12.7" becomes 13 and "12.5" becomes 12. Non-numeric text throws
                // FormatException.
                if (!string.IsNullOrWhiteSpace(txtHairCut.Text))
                    _POAtoBen.lnHairCut = Convert.ToInt32(Convert.ToDouble(txtHairCut.Text));

                if (!string.IsNullOrWhiteSpace(txtIgAmt.Text))
                    _POAtoBen.lnIgnoreAmt = Convert.ToInt32(Convert.ToDouble(txtIgAmt.Text));

                if (!string.IsNullOrWhiteSpace(txtReason99.Text))
                    _POAtoBen.cReason = txtReason99.Text;

                if (!string.IsNullOrWhiteSpace(txtPOAID.Text))
                    _POAtoBen.cPOAid = txtPOAID.Text;

                if (!string.IsNullOrWhiteSpace(txtPOACode.Text))
                    _POAtoBen.cPOAcode = txtPOACode.Text;

                if (!string.IsNullOrWhiteSpace(leExchBookType.Text))
                    _POAtoBen.ExchBookType = leExchBookType.Text;

                // Nine dates in fixed order: transaction, POA holding, execution, last payout,
                // market, effective ledger balance, final Dr/Cr, illiquid and span; Assignsetting
                // reads them back by these positions.
                _POAtoBen.DateSetting = string.Format("{0}|{1}|{2}|{3}|{4}|{5}|{6}|{7}|{8}", Helper.DateFormat(dtpTran), Helper.DateFormat(dtpPOAHolding),
                  Helper.DateFormat(dtpExec), Helper.DateFormat(dtpLastPayout), Helper.DateFormat(dtpMkt), Helper.DateFormat(dtpEffLedBal),
                  Helper.DateFormat(dtpFinDrCr), Helper.DateFormat(dtpIlldate), Helper.DateFormat(dtpSpanDate));


                // Wraps the serialized settings in a layout record with software type "AS", the
                // user id, report code 1 and status "S".
                LayoutSC _LayoutSC = new LayoutSC();
                _LayoutSC.cSoftwaretype = "AS";
                _LayoutSC.gcUserName = ((App)Application.Current).gcUserid;
                _LayoutSC.NReportCode = 1;
                _LayoutSC.LayoutName = "POAtoBen";
                _LayoutSC.Status = "S";
                _LayoutSC.LayoutStream = ServerSerialization.Client.Serialize(_POAtoBen);
                byte[] LayoutStream = ServerSerialization.Client.Serialize(_LayoutSC);
                // The record is serialized, compressed, then uploaded; the layout save call
                // happens in objUploader_FileUploadCompleted_1 once the upload finishes.
                byte[] CompressStream = DeCompressor.GetCompressedByteArray(LayoutStream);

                Random _Random = new Random();
                // Name is a random number from 1 to 999999 followed by the UTC time of day with
                // ":" and "." removed; for example 4821 at 10:15:30.1234567 gives
                // "48211015301234567.txt".
                string FileName = string.Format("{0}{1}", _Random.Next(1, 1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";
                objUploader = new Uploader(FileName, CompressStream);
                objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted_1);
                objUploader.StartUpload();

                return true;
            }
            else if (_Result == ErrorWindow.Result.No)
            {
                new CommonAsyncMethods().DeleteeDefSetting("POAtoBen");
            }
            return false;

        }

        /// <summary>
        /// Writes saved settings from _POAtoBen back into the controls, skipping null text fields;
        /// hair cut and ignore amount are written even when zero.
        /// </summary>
        void Assignsetting()
        {
            if (_POAtoBen != null)
            {
                if (_POAtoBen.cChque != null)
                    txtCheque.Text = _POAtoBen.cChque;

                if (_POAtoBen.cSeries != null)
                    txtSeries.Text = _POAtoBen.cSeries;

                if (_POAtoBen.ExchBookType != null)
                {
                    leExchBookType.Text = _POAtoBen.ExchBookType;
                }


                // Each comma piece is trimmed and matched to an option by display text; the empty
                // piece after the trailing comma matches nothing. Matches are added to the current
                // selection without clearing it, so the options preselected in PageLoad stay
                // selected.
                if (!string.IsNullOrWhiteSpace(_POAtoBen.cSelectionCriteriaFinal))
                {
                    _POAtoBen.cSelectionCriteriaValMemb = "";
                    string[] str = _POAtoBen.cSelectionCriteriaFinal.Split(',');
                    for (int i = 0; i < str.Length; i++)
                    {
                        MyData data = _MyData.Where(x => x.DISPLAYMEMBER.Trim() == str[i].Trim()).FirstOrDefault();
                        if (data != null)
                        {
                            listOther.SelectedItems.Add(data);
                        }
                    }
                }

                if (_POAtoBen.cBenSelection != null)
                    leBenDp.Text = _POAtoBen.cBenSelection;


                if (_POAtoBen.cPOAdpid != null)
                    txtPOADPID.Text = _POAtoBen.cPOAdpid;

                if (_POAtoBen.cCertSub != null)
                    txtCerSub.Text = _POAtoBen.cCertSub;

                if (_POAtoBen.cReasonForTrans != null)
                    txtReason.Text = _POAtoBen.cReasonForTrans;

                if (_POAtoBen.cTransferReason != null)
                    leReasons.Text = _POAtoBen.cTransferReason;

                txtHairCut.Text = Convert.ToString(_POAtoBen.lnHairCut);

                txtIgAmt.Text = Convert.ToString(_POAtoBen.lnIgnoreAmt);

                if (_POAtoBen.cReason != null)
                    txtReason99.Text = _POAtoBen.cReason;

                if (_POAtoBen.cPOAid != null)
                    txtPOAID.Text = _POAtoBen.cPOAid;

                if (_POAtoBen.cPOAcode != null)
                    txtPOACode.Text = _POAtoBen.cPOAcode;

                // Dates are restored from position 1 onward; position 0, the transaction date, is
                // not written back.
                string[] _DateSetting = _POAtoBen.DateSetting.Split('|');
                if (_DateSetting.Count() >= 8)
                {
                    Helper.DateAssign(dtpPOAHolding, (_DateSetting[1]));
                    Helper.DateAssign(dtpExec, _DateSetting[2]);
                    Helper.DateAssign(dtpLastPayout, (_DateSetting[3]));
                    Helper.DateAssign(dtpMkt, (_DateSetting[4]));
                    Helper.DateAssign(dtpEffLedBal, (_DateSetting[5]));
                    Helper.DateAssign(dtpFinDrCr, (_DateSetting[6]));
                    Helper.DateAssign(dtpIlldate, (_DateSetting[7]));
                    Helper.DateAssign(dtpSpanDate, (_DateSetting[8]));
                }
                issavesetting = true;

                // After this call the editors named in the following lines end up enabled whenever
                // DisableCtrl is true, whatever the call did to them.
                BaseControl.DisableCtrl(this, _POAtoBen.DisableCtrl, "brDematStock1855", "dtpTran,leBenDp,lstchkbox,listOther");
                if (_POAtoBen.DisableCtrl)
                {
                    dtpTran.IsEnabled = leBenDp.IsEnabled = _POAtoBen.DisableCtrl;
                    leExchBookType.IsEnabled = dtpPOAHolding.IsEnabled = dtpExec.IsEnabled = dtpMkt.IsEnabled = txtCheque.IsEnabled = txtSeries.IsEnabled = listOther.IsEnabled = true;
                }
            }
        }

        #endregion
        #region EVENTS


        /// <summary>
        /// Reads a pipe-delimited text file, turns each line into a grid row, compresses and
        /// uploads it under a "PoatoBenImp_" name; when the upload finishes, the completed handler
        /// runs CommandRefresh, which sends that name to the server.
        /// </summary>
        private bool CommandImport()
        {
            bool result = true;

            // Reset first so a refresh after a cancelled dialog or a failed import does not reuse
            // an older import name.
            ImportfileName = string.Empty;
            List<POAtoBenGrid> GridImportValues = new List<POAtoBenGrid>();
            try
            {
                Microsoft.Win32.OpenFileDialog _Open = new Microsoft.Win32.OpenFileDialog() { Filter = "(*.*)|*.*", Multiselect = false };
                if (_Open.ShowDialog() == true)
                {
                    streamReader = new StreamReader(_Open.OpenFile());
                    // Splitting on the newline characters separately with RemoveEmptyEntries
                    // accepts both CR LF and bare LF endings and drops blank lines.
                    mRowData = streamReader.ReadToEnd().Split(Environment.NewLine.ToArray(), StringSplitOptions.RemoveEmptyEntries);
                    streamReader.Close();

                    for (int i = 0; i < mRowData.Count(); i++)
                    {
                        // Each line needs exactly four fields: scrip code, ISIN, client code and
                        // quantity. For example "ABC|X1|c001|25" gives CSCRIPCODE "ABC", CISINCODE
                        // "X1", CCLIENTCODE "C001" and NSTKPICKUP 25.
                        if (mRowData[i].Split('|').Count() == 4)
                        {
                            string[] _SplitData = mRowData[i].Split('|');
                            GridImportValues.Add(new POAtoBenGrid
                                {
                                    CSCRIPCODE = _SplitData[0] == "" ? "" : Convert.ToString(_SplitData[0].Trim()),
                                    CISINCODE = _SplitData[1] == "" ? "" : Convert.ToString(_SplitData[1].Trim()),
                                    CCLIENTCODE = _SplitData[2] == "" ? "" : Convert.ToString(_SplitData[2].Trim().ToUpperInvariant()),
                                    NSTKPICKUP = Convert.ToDouble(_SplitData[3])
                            });
                        }
                        else
                        {
                            // The first line with another field count stops the loop and the whole
                            // file is rejected with "Invalid File Format".
                            result = false; break;
                        }

                    }
                    if (!result)
                    {
                        MessageHelper.Show("Invalid File Format");
                        return false;
                    }

                    if (GridImportValues != null && GridImportValues.Count > 0)
                    {
                        byte[] data = DeCompressor.ExecuteCompressInByte(GridImportValues);
                        ImportfileName = "PoatoBenImp_" + Guid.NewGuid().ToString() + ".txt";
                        objUploader = new Uploader(ImportfileName, data);
                        objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                        objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                        LoadingText = "Data Uploading Started";
                        objUploader.StartUpload();
                    }
                }
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }


            // A non-numeric quantity throws into the catch, which logs it and still returns true,
            // with nothing uploaded.
            return result;
        }

        /// <summary>
        /// Returns the toolbar to the refresh-only state and disables option 7, as at start-up.
        /// </summary>
        private bool CommandClear()
        {
            ButtonEnable(false, true, false, false, false, false, false);
           (_MyData.Where(x => x.VALUEMEMBER == 7).FirstOrDefault()).ENABLE = false;
            return true;
        }

        /// <summary>
        /// Logs the click on the existing add-on client, then asks a new client for the "Pipe
        /// Delimited" sample file of this file type, passing this control as user state.
        /// </summary>
        bool CommandSampleFile()
        {
            _AddonProxy.OptionHistoryAsync("Day-To-Day", "Demat Stock Transfer - POA to Margin A/c - SampleFile Click", 1855, null);
            string FileType = "POA to Margin A/c";
            string FileFormat = "Pipe Delimited";
            _AddonProxy = ServiceFactory.CreateAddonServiceClient();
            _AddonProxy.getSampleFilesAsync(FileType, FileFormat, this, null);
            return true;
        }

        /// <summary>
        /// Opens the print options dialog modally with PDF and e-mail outputs removed, most option
        /// groups hidden, default file name "POAPRN" and the PDF-zip item relabelled " Extra Line";
        /// printing itself starts from usrPrintOption_OkClickEvent.
        /// </summary>
        void CommandPrint()
        {
            dxBillPrint = new BaseDXWindow();
            dxBillPrint.Title = "Power of Attorny Report";
            usrPrintOption = new BillPrintOption(" ");
            usrPrintOption.Loaded += new RoutedEventHandler((Src, e) =>
            {
                // The output list is filtered when the control loads because its item source comes
                // from the control's own "ComboFill" resource.
                usrPrintOption.ccboOutput.ItemsSource = ((usrPrintOption.Resources["ComboFill"] as PrintComboSC).PrintOutputSC).Select(Y => Y).
                                                    Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString() && Z.CValueMember != PrintOutputSC.Email.ToString()).ToList();
                usrPrintOption.ccboOutput.Focus();
            });
            usrPrintOption.lytGrpClient.Visibility = Visibility.Collapsed;
            usrPrintOption.lytItemEntAcc.Visibility = Visibility.Collapsed;
            usrPrintOption.lytitmBrokageA.Visibility = Visibility.Collapsed;
            usrPrintOption.lytitmBrokageB.Visibility = Visibility.Collapsed;
            usrPrintOption.lytGrpCompany.Visibility = Visibility.Collapsed;
            usrPrintOption.lytGrpSubClient.Visibility = Visibility.Collapsed;
            usrPrintOption.lytGrpReportOutput.Visibility = Visibility.Collapsed;
            usrPrintOption.ctxtFilename.Text = "POAPRN";
            usrPrintOption.lytPDFZIP.Visibility = Visibility.Visible;
            usrPrintOption.lyitemExchFormat.Visibility = Visibility.Collapsed;
            usrPrintOption.lyitempdfZipAllClient.Label = " Extra Line";
            usrPrintOption.chkEntComp.IsChecked = false;

            usrPrintOption.OkClickEvent += new EventHandler(usrPrintOption_OkClickEvent);
            dxBillPrint.Closed += new EventHandler(dxBillPrint_Closed);
            dxBillPrint.Content = usrPrintOption;
            // ShowDialog blocks until the window closes, which the OK handler does itself.
            dxBillPrint.ShowDialog();
        }

        void dxBillPrint_Opened(object sender, EventArgs e)
        {
            // Focus is queued through DelayedExecute so it is applied after the window content has
            // been shown.
            this.DelayedExecute(() =>
            {
                usrPrintOption.ccboOutput.Focus();
            });
        }
        void dxBillPrint_Closed(object sender, EventArgs e)
        {
            dxBillPrint = null;
        }
        /// <summary>
        /// Takes the chosen print options from the sender, closes the dialog and uploads every row
        /// with a non-zero quantity under Option "Print"; with no such rows it only warns. The
        /// print call follows in the upload-completed handler.
        /// </summary>
        void usrPrintOption_OkClickEvent(object sender, EventArgs e)
        {
            _AddonProxy = ServiceFactory.CreateAddonServiceClient();
            _AddonProxy.OptionHistoryAsync("Day-To-Day", "Demat Stock Transfer - POA to _Margin A/c - Print Click", 1855);
            _PrintOptionsSC = (PrintOptionsSC)sender;
            usrPrintOption = null;
            dxBillPrint.Content = null;
            dxBillPrint.Close();
            // Copies equal the output index when it is 0 or 1, otherwise 1: index 0 gives 0, index
            // 1 gives 1, indexes 2 and 3 give 1.
            lnCopies = ((_PrintOptionsSC.OutputIndex == 0 || _PrintOptionsSC.OutputIndex == 1) ? Convert.ToInt32(_PrintOptionsSC.OutputIndex) : 1);
            Option = "Print";
            List<POAtoBenGrid> lstPOAtoBenGridValue = (grPOAtoBen.ItemsSource as List<POAtoBenGrid>);
            List<POAtoBenGrid> lstPOAtoBenGrid = lstPOAtoBenGridValue.Where(x => x.NSTKPICKUP != 0).ToList();
            if (lstPOAtoBenGrid.Count > 0)
            {
                byte[] data = DeCompressor.ExecuteCompressInByte(lstPOAtoBenGrid);
                objUploader = new Uploader(string.Empty, data);
                objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.StartUpload();
            }
            else
            {               
                MessageHelper.Show("Quantity cannot be zero", "Quantity", dtpExec);
                return;
            }
            this.IsLoading = true;
            myFlipper.StartTimer();
        }


        /// <summary>
        /// Only warns about a negative amount; the value stays in the box. Non-numeric text throws
        /// into the catch.
        /// </summary>
        void txtIgAmt_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                if (!string.IsNullOrWhiteSpace(txtIgAmt.Text) && Convert.ToDouble(txtIgAmt.Text) < 0)
                    MessageHelper.Show("Ignore Amount cannot be less than 0", "Error", txtIgAmt);
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        void txtPOACode_LostFocus(object sender, RoutedEventArgs e)
        {
            dtpPOAHolding.Focus();
        }

        bool issavesetting = false;
        /// <summary>
        /// Holds the role result; the refresh reply passes it as the Save and Export states, so
        /// without the right those two stay disabled after a refresh.
        /// </summary>
        bool lOptionEnable = false;
        /// <summary>
        /// Reads the first result element as a boolean: false shows a no-rights message and leaves
        /// Save disabled; true enables Save and Import and records the right in lOptionEnable. An
        /// error is shown instead.
        /// </summary>
        void _AddonProxy_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {

            _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
            {
                if (!Convert.ToBoolean(e.Result[0]))
                {
                    MessageHelper.Show("You do not have rights to access this option");
                }
                else
                {
                    lOptionEnable = Convert.ToBoolean(e.Result[0]);
                    crud.EnableButton(ButtonType.Save, Convert.ToBoolean(e.Result[0]));
                    crud.EnableButton(ButtonType.Import, Convert.ToBoolean(e.Result[0]));
                }
            }
        }

        /// <summary>
        /// Name of the last import upload; CommandRefresh sends it to the server and CommandImport
        /// resets it.
        /// </summary>
        private string ImportfileName = string.Empty;
        /// <summary>
        /// Unpacks the master-data container by position: 0 beneficiary master, 1 firm master, 2
        /// reasons, 3 saved settings, 4 pledge master. Fills the lookups, dates and firm selection,
        /// then restores settings when position 3 carries data.
        /// </summary>
        void _DayToDayProxy_poatobendetailsCompleted(object sender, poatobendetailsCompletedEventArgs e)
        {
            List<ListContainer> listcntd = null;
            _listReasons = new List<GetBeneficiaryToPool>();
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out listcntd))
                {
                    // Reasons are loaded before the beneficiary index is set because that
                    // selection change filters _listReasons.
                    _listReasons = DeCompressor.Execute<List<GetBeneficiaryToPool>>(listcntd[2].ListItem);
                    leReasons.ItemsSource = _listReasons;
                    leReasons.ValueMember = "NReasonCode";
                    leReasons.DisplayMember = "CReasonName";

                    _GetBenMaster = DeCompressor.Execute<List<GetBenMasterSingle>>(listcntd[0].ListItem);
                    _GetPledgeMaster = DeCompressor.Execute<List<GetBenMasterSingle>>(listcntd[4].ListItem);
                    leBenDp.ItemsSource = _GetBenMaster;
                    leBenDp.ValueMember = "VALUEMEMBER";
                    leBenDp.DisplayMember = "CBENDPCODE";
                    // Setting index 0 raises leBenDp_SelectedIndexChanged, which copies the DP id
                    // into txtPOADPID and filters the reasons.
                    leBenDp.SelectedIndex = 0;
                    string[] dateSplit;
                    if (!string.IsNullOrWhiteSpace(e.NextTrdDate))
                    {
                        // NextTrdDate is two "dd/MM/yyyy" dates joined by "~": the first goes to
                        // dtpFinDrCr, the second to LastTrdDate.
                        dateSplit = e.NextTrdDate.Split(new string[] { "~" }, StringSplitOptions.None);
                        dtpFinDrCr.DateTime = DateTime.ParseExact(dateSplit[0], "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        LastTrdDate = DateTime.ParseExact(dateSplit[1], "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    }
                    ccboFirm.ItemsSource = DeCompressor.Execute<List<GetFirmMaster>>(listcntd[1].ListItem);
                    ccboFirm.DisplayMember = "CUSERFIRMCODE";
                    ccboFirm.ValueMember = "CUSERFIRMCODE";
                    var _value = (List<GetFirmMaster>)ccboFirm.ItemsSource;
                    int _fcount = ccboFirm.Items.Count;
                    // Selects the firm whose code equals the company's firm number; with
                    // duplicates the last match stays selected, and with none the selection is
                    // left as it was.
                    for (int i = 0; i <= _value.Count - 1; i++)
                    {
                        if (_value[i].CUSERFIRMCODE.ToString () == CurrentCompany.Firmnumber)
                        {
                            ccboFirm.SelectedIndex = i;
                        }
                    }

                    #region Assign Setting
                    if (listcntd[3].ListItem != null && listcntd[3].ListItem.Length > 0)
                    {
                        _POAtoBen = ServerSerialization.Client.Deserialize(listcntd[3].ListItem) as POAtoBenEntity;
                        Assignsetting();
                    }
                    #endregion
                }
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        /// <summary>
        /// Single continuation for Save, Export, Print and Import uploads: it detaches itself, acts
        /// only when the state text is "Uploaded", sends import uploads to CommandRefresh and
        /// otherwise starts the service call chosen by Option.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            try
            {
                if (Convert.ToString(e.ItemInfo.State) == "Uploaded")
                {
                    // Import names are recognised by their prefix and handled before Option is
                    // read, so an import never reaches the Save, Print or Export branches.
                    if (e.ItemInfo.Name.Contains("PoatoBenImp_"))
                    {
                        CommandRefresh();
                        return;
                    }
                    if (Option == "Save")
                    {
                        LoadingText = "Data Processing Started";
                        string DmatDp = "";
                        string DmatDpId = "";
                        string POACode = "";
                        string _IpAddress = CurrentUser.MyIpAddress;
                        // User type sent to the save call is "Branch" when CurrentUser.OleClass is
                        // true, "H.O." otherwise.
                        string UserType = CurrentUser.OleClass ? "Branch" : "H.O.";
                        // DP code and id are sent only when "Mark as Pledge" is selected and the
                        // chosen entry has a non-blank DP id; otherwise empty strings go, as does
                        // POACode in every case.
                        if (ListBoxSelectedItem(listOther, "Mark as Pledge") == 1 && !string.IsNullOrWhiteSpace(((GetBenMasterSingle)(leBenDp.SelectedItem)).CBENDPID))
                        {
                            DmatDp = ((GetBenMasterSingle)(leBenDp.SelectedItem)).CBENDPCODE;
                            DmatDpId = ((GetBenMasterSingle)(leBenDp.SelectedItem)).CBENDPID;
                        }
                        _DayToDayProxy = ServiceFactory.CreateDayToDayClient();
                        _DayToDayProxy.PoatoBenSaveCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_DayToDayProxy_PoatoBenSaveCompleted);
                        _DayToDayProxy.PoatoBenSaveAsync(e.ItemInfo.Name, dtpPOAHolding.DateTime, DmatDp, DmatDpId, POACode, _IpAddress, UserType, dtpExec.DateTime);
                    }
                    else if (Option == "Print")
                    {
                        // Same "IN"-prefix rule as CommandRefresh, applied to the selected
                        // beneficiary's DP id.
                        string Deposotory = ((GetBenMasterSingle)(leBenDp.SelectedItem)).CBENDPID.Substring(0, 2) == "IN" ? "NSDL" : "CDSL";
                        // Output index 2 goes to the report-data service and is shown as a report
                        // preview; other indexes go to the day-to-day service, which returns a zip
                        // handed to PrintFactory.
                        if (_PrintOptionsSC.OutputIndex == 2)
                        {
                            _ReportDataProxy = ServiceFactory.CreateMyReportsClient();
                            _ReportDataProxy.getDospoatobeninstructionCompleted += new EventHandler<FenraTo.ReportDataProxy.getDospoatobeninstructionCompletedEventArgs>(_ReportDataProxy_getDospoatobeninstructionCompleted);
                            _ReportDataProxy.getDospoatobeninstructionAsync(e.ItemInfo.Name, dtpPOAHolding.DateTime, txtPOADPID.Text, Deposotory, dtpExec.DateTime,
                                                                    ((GetBenMasterSingle)(leBenDp.SelectedItem)).CBENDPCODE,
                                                                     _PrintOptionsSC.OutputIndex,
                                                                    lnCopies, _PrintOptionsSC.cFileName, ((_PrintOptionsSC.IsCompanyEntire) ? 1 : 0));
                        }
                        else
                        {
                            _DayToDayProxy = ServiceFactory.CreateDayToDayClient();
                            _DayToDayProxy.getDospoatobeninstructionCompleted += new EventHandler<FenraTo.DayToDayProxy.getDospoatobeninstructionCompletedEventArgs>(_DayToDayProxy_getDospoatobeninstructionCompleted);
                            // File name sent is the dialog name plus "_~" plus series and cheque;
                            // for example "POAPRN", series "A" and cheque "100" give
                            // "POAPRN_~A100".
                            _DayToDayProxy.getDospoatobeninstructionAsync(e.ItemInfo.Name, dtpPOAHolding.DateTime, txtPOADPID.Text, Deposotory, dtpExec.DateTime,
                                                                    ((GetBenMasterSingle)(leBenDp.SelectedItem)).CBENDPCODE,
                                                                     _PrintOptionsSC.OutputIndex,
                                                                    lnCopies, _PrintOptionsSC.cFileName + "_~" + txtSeries.Text + txtCheque.Text, ((_PrintOptionsSC.IsCompanyEntire) ? 1 : 0));
                        }
                        this.IsLoading = true;
                    }
                    else if (Option == "Export")
                    {
                        string _sSpice = string.Empty;
                        string DmatDp = txtPOADPID.Text;


                        // Two depository labels: one from the beneficiary DP id and one from the
                        // POA DP id typed in txtPOADPID, both by the "IN" prefix.
                        string Deposotory = ((GetBenMasterSingle)(leBenDp.SelectedItem)).CBENDPID.Substring(0, 2) == "IN" ? "NSDL" : "CDSL";
                        string DmatDep = txtPOADPID.Text.Substring(0, 2) == "IN" ? "NSDL" : "CDSL";
                        string POAXML = e.ItemInfo.Name;
                        DateTime Execdt = dtpExec.DateTime;
                        // Exchange code, group and vallan come from the selected settlement row;
                        // with no row selected the member access throws and the catch stops the
                        // timer and hides loading.
                        string EXCHCODE = ((getSettlementMaster)(leExchBookType.SelectedItem)).EXCHCODE;
                        string GROUPNAME = ((getSettlementMaster)(leExchBookType.SelectedItem)).GROUPNAME;
                        string GROUPCODE = ((getSettlementMaster)(leExchBookType.SelectedItem)).GROUPCODE;
                        int VALLAN = ((getSettlementMaster)(leExchBookType.SelectedItem)).VALLAN;
                        string OPERATION = ((getSettlementMaster)(leExchBookType.SelectedItem)).OPERATION;
                        int iExportNSDL = ListBoxSelectedItem(listOther, "Spice POA");
                        // Blank cheque sends 0; otherwise the text must parse as a 64-bit integer.
                        long Cheque = string.IsNullOrWhiteSpace(txtCheque.Text) ? 0 : Convert.ToInt64(txtCheque.Text);
                        string POAID = txtPOAID.Text;
                        int iDirectExp = ListBoxSelectedItem(listOther, "Direct Export");
                        int iExportNSDLPRM = ListBoxSelectedItem(listOther, "NSDL E-DPM");
                        string DmatDpId = ((GetBenMasterSingle)(leBenDp.SelectedItem)).CBENDPCODE;
                        int iExportCDSLConSett = ListBoxSelectedItem(listOther, "CDSL Settlement Pocket Enabled");
                        string sAtleastOne = string.Empty;
                        _DayToDayProxy = ServiceFactory.CreateDayToDayClient();
                        string Reasonid = (leReasons.SelectedItem != null) ? Convert.ToString((leReasons.SelectedItem as GetBeneficiaryToPool).NReasonCode) : "";
                        // Reason text is sent only when the reason code is 99, otherwise an empty
                        // string.
                        string Reasoncde = (leReasons.SelectedItem != null) ? Convert.ToString((leReasons.SelectedItem as GetBeneficiaryToPool).NReasonCode) == "99" ? txtReason99.Text : "" : "";
                        int Physicalbatch = ListBoxSelectedItem(listOther, "Physical Batch Transfer");
                        int enablPrefix = ListBoxSelectedItem(listOther, "Prefix Format");
                        String Serise = txtSeries.Text;
                        String POAcode = txtPOACode.Text;
                        // Code 99 with blank text, or no reason at all, stops here with a message
                        // before the export call is made.
                        if (Reasonid == "99" && string.IsNullOrWhiteSpace(Reasoncde))
                        {
                            MessageHelper.Show("Reason Description can not be left blank for Reason code 99", "Validation", txtReason99);
                            this.IsLoading = false;
                            return;
                        }
                        else if (string.IsNullOrWhiteSpace(Reasonid))
                        {
                            MessageHelper.Show("Reason code can not be left blank", "Validation", txtReason99);
                            this.IsLoading = false;
                            return;
                        }
                        // The reply is handled in _DayToDayProxy_PoatobenexportCompleted, which
                        // offers the returned zip for download.
                        _DayToDayProxy.PoatobenexportCompleted += new EventHandler<PoatobenexportCompletedEventArgs>(_DayToDayProxy_PoatobenexportCompleted);
                        _DayToDayProxy.PoatobenexportAsync(_sSpice, DmatDp, Deposotory, DmatDep, POAXML, Execdt,
                                                            EXCHCODE, GROUPNAME, GROUPCODE, VALLAN, OPERATION,
                                                            iExportNSDL, Cheque, POAID, iDirectExp, iExportNSDLPRM,
                                                            DmatDpId, iExportCDSLConSett, sAtleastOne, Reasonid, Reasoncde,
                                                            Physicalbatch, enablPrefix, Serise, POAcode);
                    }
                }
                
            }

            catch (Exception ex)
            {
                this.IsLoading = false; 
                myFlipper.StopTimer();
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Continuation for the settings upload: once the state text is "Uploaded" it passes the
        /// uploaded file name to SaveLayoutGrid.
        /// </summary>
        void objUploader_FileUploadCompleted_1(object sender, UploadItemEventArgs e)
        {
            if (Convert.ToString(e.ItemInfo.State) == "Uploaded")
            {
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                _MISReportProxy = ServiceFactory.CreateMISReportsClient();
                _MISReportProxy.SaveLayoutGridCompleted += new EventHandler<SaveLayoutGridCompletedEventArgs>(_MISReportProxy_SaveLayoutGridCompleted);
                _MISReportProxy.SaveLayoutGridAsync(Convert.ToString(e.ItemInfo.Name));
            }
        }

        /// <summary>
        /// Detaches itself and shows the server's text reply when there is no error.
        /// </summary>
        void _MISReportProxy_SaveLayoutGridCompleted(object sender, SaveLayoutGridCompletedEventArgs e)
        {
            _MISReportProxy.SaveLayoutGridCompleted -= new EventHandler<SaveLayoutGridCompletedEventArgs>(_MISReportProxy_SaveLayoutGridCompleted);
            if (DeCompressor.ErrorHandle(e.Error, ""))
            {
                MessageHelper.Show(e.Result, "Layout Window");
            }
        }

        /// <summary>
        /// Builds a preview of the server report "FenraTo.Web.Reports.POAtoBenRpt" from the reply's
        /// output type and the current screen values; dates go as "dd/MM/yyyy", Series is series
        /// plus cheque, and ExtraLine is "1" or "0" from IsCompanyEntire.
        /// </summary>
        void _ReportDataProxy_getDospoatobeninstructionCompleted(object sender, FenraTo.ReportDataProxy.getDospoatobeninstructionCompletedEventArgs e)
        {
            _ReportDataProxy.getDospoatobeninstructionCompleted -= new EventHandler<FenraTo.ReportDataProxy.getDospoatobeninstructionCompletedEventArgs>(_ReportDataProxy_getDospoatobeninstructionCompleted);

            this.IsLoading = false;
            myFlipper.StopTimer();
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    if (e.Result != null)
                    {
                        String _OutputType = e.p_OutputType;

                        ReportPreviewModel _ReportPreviewModel = new ReportPreviewModel();

                        _ReportPreviewModel.ReportName = "FenraTo.Web.Reports.POAtoBenRpt";
                        _ReportPreviewModel.ServiceClientFactory = ReportServiceFactory.Instance;
                        _ReportPreviewModel.Parameters["XMLPOABIN"].Value = _OutputType;
                        _ReportPreviewModel.Parameters["CLIENTID"].Value = leBenDp.Text;
                        _ReportPreviewModel.Parameters["DPID"].Value = txtPOADPID.Text;
                        _ReportPreviewModel.Parameters["ExcDt"].Value = dtpExec.DateTime.ToString("dd/MM/yyyy");
                        _ReportPreviewModel.Parameters["MarktDt"].Value = dtpMkt.DateTime.ToString("dd/MM/yyyy");
                        _ReportPreviewModel.Parameters["Series"].Value = txtSeries.Text + txtCheque.Text;
                        _ReportPreviewModel.Parameters["Heading"].Value = "POA TO BENEFICIARY INSTRUCTION";
                        _ReportPreviewModel.Parameters["ExtraLine"].Value = ((_PrintOptionsSC.IsCompanyEntire) ? "1" : "0");
                        ReportProgressBar.ShowReport(_ReportPreviewModel, this);
                    }
                    else
                        MessageHelper.Show("No Data Exist", "No Data", dtpExec);
                }
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Maps the output index to a PrintFactory mode: 0 to 1, 1 to 2 and 3 to 4; this client is
        /// only called for indexes other than 2, so any other index prints nothing.
        /// </summary>
        void _DayToDayProxy_getDospoatobeninstructionCompleted(object sender, FenraTo.DayToDayProxy.getDospoatobeninstructionCompletedEventArgs e)
        {
            this.IsLoading = false;
            myFlipper.StopTimer();
            _DayToDayProxy.getDospoatobeninstructionCompleted -= new EventHandler<FenraTo.DayToDayProxy.getDospoatobeninstructionCompletedEventArgs>(_DayToDayProxy_getDospoatobeninstructionCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    if (e.Result != null) 
                    {
                        if (_PrintOptionsSC.OutputIndex == 0)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1);
                        }
                        else if (_PrintOptionsSC.OutputIndex == 1)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 2);
                        }
                        else if (_PrintOptionsSC.OutputIndex == 3)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4);
                        }
                    }
                    else
                        MessageHelper.Show("No Data Exist", "No Data", dtpExec);
                }
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Shows any server warning, then either passes the result to Verysign when txtCerSub has
        /// text, or offers to save the returned zip and opens it after the user confirms the save.
        /// </summary>
        void _DayToDayProxy_PoatobenexportCompleted(object sender, PoatobenexportCompletedEventArgs e)
        {
            _DayToDayProxy.PoatobenexportCompleted -= new EventHandler<PoatobenexportCompletedEventArgs>(_DayToDayProxy_PoatobenexportCompleted);

            this.IsLoading = false;
            try
            {
                myFlipper.StopTimer();
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    if (!string.IsNullOrWhiteSpace(e.WarningMsg))
                        MessageHelper.Show(e.WarningMsg);
                   
                    if (!string.IsNullOrWhiteSpace(txtCerSub.Text))
                    {
                          Verysign verysign = new Verysign();
                            verysign.VerysignFiles(e.Result);                        
                    }
                    else
                    {
                        byte[] BytePoutput = e.Result.ZipStream;
                        ErrorWindow.Result sResult = MessageHelper.Show("Would you like to Download File ?", "File Download", MsgBoxBtnType.YesNo);
                        if (sResult == ErrorWindow.Result.Yes)
                        {
                            SaveFileDialog _Save = new SaveFileDialog();
                            _Save.DefaultExt = "*.zip";
                            _Save.Filter = "All files (*.Zip)|*.Zip";
                            _Save.DefaultFileName = e.Result.ZipName;

                            _Save.FilterIndex = 1;
                            if (_Save.ShowDialog() == true)
                            {
                                BinaryWriter Bw;

                                // The writer wraps the stream from the save dialog; Close flushes
                                // the bytes and closes that stream.
                                Bw = new BinaryWriter(_Save.OpenFile());


                                Bw.Write(BytePoutput);

                                Bw.Close();
                                ErrorWindow.Result ShowError = MessageHelper.Show("File Saved Successfully", "File Saved", MsgBoxBtnType.Ok);
                                if (ShowError == ErrorWindow.Result.Ok)
                                    DeCompressor.UnZipFileOpen(_Save.FileName);
                            }
                        }
                    }
                   
                }
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Unpacks the zipped reply with the "Protobuf" option, fills the grid, stores the returned
        /// XmlFileName for later SMS and shortfall calls and enables the toolbar, with Save and
        /// Export tied to the role.
        /// </summary>
        void _DayToDayProxy_poatobeninstructionCompleted(object sender, poatobeninstructionCompletedEventArgs e)
        {
            _DayToDayProxy.poatobeninstructionCompleted -= new EventHandler<poatobeninstructionCompletedEventArgs>(_DayToDayProxy_poatobeninstructionCompleted);

            this.IsLoading = false;
            try
            {
                myFlipper.StopTimer();
                List<POAtoBenGrid> _listPoa = null;
                List<clsZipFile> _listcntd = null;
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<clsZipFile>>(e.Result, out _listcntd))
                {
                    _listPoa = DeCompressor.DeSerializeLarge<POAtoBenGrid>(_listcntd, true, "Protobuf");
                    FillGridData(_listPoa);
                    _listPoa = null;
                    XmlFileName = e.XmlFileName;
                    ButtonEnable(lOptionEnable, true, lOptionEnable, true, true, true, true);
                    
                }
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

           
        }

        /// <summary>
        /// After a successful save the grid is emptied and only Refresh stays enabled, so a new
        /// refresh is needed before another save.
        /// </summary>
        void _DayToDayProxy_PoatoBenSaveCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            this.IsLoading = false;
            myFlipper.StopTimer();
            _DayToDayProxy.PoatoBenSaveCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_DayToDayProxy_PoatoBenSaveCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    MessageHelper.Show("POA to ben saved Successfully", "Save", dtpTran);
                    grPOAtoBen.ItemsSource = null;
                    ButtonEnable(false, true, false, false, false, false, false);
                }
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Refills the grid from the SMS reply and, when rows are visible, opens a modal SMS dialog
        /// listing visible rows that have a mobile number, CSENDSMS "Y" and a message, sorted by
        /// client name.
        /// </summary>
        void _DayToDayProxy_poatobenSmsCompleted(object sender, poatobenSmsCompletedEventArgs e)
        {
            _DayToDayProxy.poatobenSmsCompleted -= new EventHandler<poatobenSmsCompletedEventArgs>(_DayToDayProxy_poatobenSmsCompleted);

            this.IsLoading = false;
            try
            {
                List<POAtoBenGrid> _listPoa = null;
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    if (DeCompressor.Execute<List<POAtoBenGrid>>(e.Result, out _listPoa))
                    {
                        FillGridData(_listPoa);
                        if (grPOAtoBen.ItemsSource != null)
                        {
                            // VisibleItems follows the grid's current filter, so filtered-out
                            // clients get no SMS entry.
                            if (grPOAtoBen.VisibleItems.Count > 0)
                            {
                                gcSMS = new LDSendSMS();
                                gcSMS.grdSMSDetails.Width = 1060;
                                gcSMS.grdSMSDetails.Height = 600;
                                gcSMS.nReportCode = 1;
                                gcSMS.IsSizable = true;
                                gcSMS.btnSrchCnfm.IsEnabled = true;
                                gcSMS.btnSrchCncl.IsEnabled = true;
                                gcSMS.btnSrchCnfm.IsChecked = false;
                                gcSMS.GridControl.ShowLoadingPanel = true;
                                List<SMSSEND> _lstSms = new List<SMSSEND>();
                                foreach (POAtoBenGrid item in grPOAtoBen.VisibleItems)
                                {
                                    if (!string.IsNullOrWhiteSpace(item.CMOBILE) && item.CSENDSMS == "Y" && !string.IsNullOrWhiteSpace(item.CSMSMESSAGE))
                                        _lstSms.Add(new SMSSEND { CCLIENTCODE = item.CCLIENTCODE, CCLIENTNAME = item.CCLIENTNAME, CMOBILE = item.CMOBILE, CMESSAGE = item.CSMSMESSAGE, CSTATUS = "", NSelect = true });
                                }
                                gcSMS.GridControl.ItemsSource = _lstSms.OrderBy(a => a.CCLIENTNAME).ToList();
                                gcSMS.GridControl.ShowLoadingPanel = false;
                                gcSMS.ShowDialog();
                            }
                        }
                        else
                        {
                            MessageHelper.Show("Data has not been Downloaded.Please Click Refresh Button to Download the Data");
                        }
                        
                    }
                }
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Position 0 of the reply holds settlement rows for the exchange-book lookup and position
        /// 1 optional saved settings, which are restored again through Assignsetting.
        /// </summary>
        void _MainReportProxy_getSettlementmasterCompleted(object sender, FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs e)
        {
            _MainReportProxy.getSettlementmasterCompleted-=new EventHandler<FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs>(_MainReportProxy_getSettlementmasterCompleted);
            this.IsLoading = false;
            try
            {
                List<getSettlementMaster> lstStlemntMstr = new List<getSettlementMaster>();
                List<ListContainer> listcntr = null;
                if (DeCompressor.ErrorHandle(e.Error, "Settlement",dtpTran) && DeCompressor.Execute<List<ListContainer>>(e.Result, out listcntr))
                {
                    lstStlemntMstr = DeCompressor.Execute<List<getSettlementMaster>>(listcntr[0].ListItem);
                    getSettlement(lstStlemntMstr);
                    if (listcntr[1].ListItem != null && listcntr[1].ListItem.Length > 0)
                    {
                        _POAtoBen = ServerSerialization.Client.Deserialize(listcntr[1].ListItem) as POAtoBenEntity;
                        Assignsetting();
                    }
                }
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Auto-transfer reply: position 0 holds per-client formula rows for the second grid and
        /// position 1 the recalculated transfer rows for the main grid.
        /// </summary>
        void _DayToDayProxy_PoabenformulaCompleted(object sender, PoabenformulaCompletedEventArgs e)
        {
            _DayToDayProxy.PoabenformulaCompleted-=new EventHandler<PoabenformulaCompletedEventArgs>(_DayToDayProxy_PoabenformulaCompleted);
            this.IsLoading = false;
            try
            {
                LoadingText = "Loading.. Please wait";
                List<ListContainer> listcntd = null;
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out listcntd))
                {
                    grPOAtoBenFormula.ItemsSource = DeCompressor.Execute<List<POAtoBenFormula>>(listcntd[0].ListItem);
                    FillGridData(DeCompressor.Execute<List<POAtoBenGrid>>(listcntd[1].ListItem));
                }
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Margin-shortfall reply replaces the grid rows through FillGridData, so an empty reply
        /// keeps the old rows.
        /// </summary>
        void _DayToDayProxy_poatobenmarginshortfallCompleted(object sender, poatobenmarginshortfallCompletedEventArgs e)
        {
            _DayToDayProxy.poatobenmarginshortfallCompleted -= new EventHandler<poatobenmarginshortfallCompletedEventArgs>(_DayToDayProxy_poatobenmarginshortfallCompleted);
            this.IsLoading = false;
            try
            {
                LoadingText = "Loading.. Please wait";
                List<POAtoBenGrid> _listPoaSortFall = null;
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<POAtoBenGrid>>(e.Result, out _listPoaSortFall))
                {
                    FillGridData(_listPoaSortFall);
                }
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Gives the option list the height above 450 pixels: an ActualHeight of 700 gives 250; at
        /// 450 or below the height is left unchanged.
        /// </summary>
        void POAtoBen_SizeChanged(object sender, SizeChangedEventArgs e)
        {
            if (this.ActualHeight > 450)
                listOther.Height = this.ActualHeight - 450;
        }

        /// <summary>
        /// Binds each toolbar action to its Command method; the settings action discards
        /// CommandSaveSetting's result and reports true.
        /// </summary>
        void CrudAction()
        {
            _CurrActionControl = crud;
            crud.SaveFunc = () => { return CommandSave(); };
            crud.RefreshFunc = () => { return CommandRefresh(); };
            crud.ExportFunc = () => { return CommandExport(); };
            crud.ExportToExcelFunc = () => { return CommandExcel(); };
            crud.SMSFunc = () => { return CommandSMS(); };
            crud.ClearDataFunc = () => { return CommandClear(); };
            crud.ImportFunc = () => {return CommandImport(); };
            crud.PrintFunc = () => { CommandPrint(); return true; };
            crud.InfoFunc = () => { InfoClick(); return true; };
            crud.SettingsFunc = () => { CommandSaveSetting(); return true; };
            ButtonEnable(false, true, false, false, false, false, false);
            crud.SampleFileFunc = CommandSampleFile;
        }

        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Fills the shortcut help grid; the "POATOMARGINACTRANSFER" key is the same string
        /// CheckRole sends for the role query.
        /// </summary>
        void ShortCutBind()
        {
            List<tbllds> _ShortcutKeys = new List<tbllds>();
            _ShortcutKeys.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "POATOMARGINACTRANSFER" });
            _ShortcutKeys.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            _ShortcutKeys.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            _ShortcutKeys.Add(new tbllds { STr1 = "Export", STr2 = "Alt + U", STr3 = "Export to Database" });
            _ShortcutKeys.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data" });
            _ShortcutKeys.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            _ShortcutKeys.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            _ShortcutKeys.Add(new tbllds { STr1 = "SMS", STr2 = "Alt + M", STr3 = "Send SMS", STr4 = "SENDSMS" });
            ShortcutKeyInfo.FillGrid(_ShortcutKeys, true);
        }


        #region Event
        void txtCerSub_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                txtCerSub.ShowPopup();
            }
        }
        void txtReason_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                txtReason.ShowPopup();
            }
        }
        /// <summary>
        /// Clears the extra reason text and enables and focuses txtReason99 only for reason code
        /// 99; export later requires that text for code 99.
        /// </summary>
        void leReasons_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                txtReason99.Text = string.Empty;
                if (((GetBeneficiaryToPool)leReasons.SelectedItem).NReasonCode.Equals(99))
                {
                    txtReason99.IsEnabled = true;
                    txtReason99.Focus();
                }
                else
                    txtReason99.IsEnabled = false;
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        void txtReason99_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                txtReason99.ShowPopup();
            }
        }

        /// <summary>
        /// Uses the current day-to-day client instead of creating a new one, so the request goes
        /// through whichever client the last command created.
        /// </summary>
        void txtPOADPID_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                if (!string.IsNullOrWhiteSpace(txtPOADPID.Text))
                {
                    this.IsLoading = true;
                    _DayToDayProxy.getDepositoryCompleted += new EventHandler<getDepositoryCompletedEventArgs>(_DayToDayProxy_getDepositoryCompleted);
                    _DayToDayProxy.getDepositoryAsync(txtPOADPID.Text);
                }
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
       
        void _DayToDayProxy_getDepositoryCompleted(object sender, getDepositoryCompletedEventArgs e)
        {
            this.IsLoading = false;
            _DayToDayProxy.getDepositoryCompleted -= new EventHandler<getDepositoryCompletedEventArgs>(_DayToDayProxy_getDepositoryCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    // Option 7 is enabled only when the returned depository equals the value
                    // tested here; any other result, including blank, disables it.
                    if (!string.IsNullOrWhiteSpace(e.Result) && e.Result == "NSDL")
                        (((List<MyData>)listOther.ItemsSource).Where(x => x.VALUEMEMBER == 7).FirstOrDefault()).ENABLE = true;
                    else
                        (((List<MyData>)listOther.ItemsSource).Where(x => x.VALUEMEMBER == 7).FirstOrDefault()).ENABLE = false;
                    // Reasons are narrowed to those whose CDepository equals the returned
                    // depository.
                    if (_listReasons != null && _listReasons.Count > 0)
                        leReasons.ItemsSource = _listReasons.Where(x => x.CDepository == e.Result).ToList();
                }
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region EVENT

        /// <summary>
        /// Checks only typed input: a payout date earlier than LastTrdDate shows a warning but
        /// keeps the entered date.
        /// </summary>
        void dtpLastPayout_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            try
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.TextInput)
                    if (DateTime.Compare(dtpLastPayout.DateTime, LastTrdDate) < 0)
                    {
                        MessageHelper.Show("Payout date cannot be less than 3 days of login date", "Date Check", dtpLastPayout);
                    }
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// When the option popup closes: swaps leBenDp between pledge and beneficiary masters,
        /// offers to zero quantities when "Mark ZERO for Ben Quantity" is selected and rows are
        /// loaded, then runs setAutoTrans.
        /// </summary>
        void listOther_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                // The label text records which master is shown, so the source is reassigned only
                // when the pledge choice actually changed.
                if (ListBoxSelectedItem(listOther, "Mark as Pledge") == 1 && lblBenDp.Label != "Pledge Selection")
                {
                    lblBenDp.Label = "Pledge Selection";
                    leBenDp.ShowTemplate = MyLookUp.TemplateList.PledgeDpCode;
                    leBenDp.ItemsSource = _GetPledgeMaster;
                }
                else if (lblBenDp.Label != "Beneficiary selection" &&  ListBoxSelectedItem(listOther, "Mark as Pledge") == 0)
                    {
                        lblBenDp.Label = "Beneficiary selection";
                        leBenDp.ShowTemplate = MyLookUp.TemplateList.DpCode;
                        leBenDp.ItemsSource = _GetBenMaster;
                    }
                // Without loaded rows the method returns here, so setAutoTrans is not reached.
                if (grPOAtoBen.ItemsSource == null)
                    return;
                if (this.listOther.Text.Contains("Mark ZERO for Ben Quantity"))
                {
                    ErrorWindow.Result sResult = MessageHelper.Show("Would you like to Mark Zero for All Ben Quantity ?", "Alert", MsgBoxBtnType.YesNo);
                    if (sResult == ErrorWindow.Result.Yes)
                    {
                        List<POAtoBenGrid> data;
                        // With no grid filter every row's quantity is zeroed; with a filter only
                        // the visible rows are.
                        if (grPOAtoBen.FilterString == null || string.IsNullOrWhiteSpace(grPOAtoBen.FilterString))
                        {
                            data = (List<POAtoBenGrid>)grPOAtoBen.ItemsSource;
                            if (data != null && data.Count > 0)
                            {
                                data.ForEach(x => x.NSTKPICKUP = 0);
                                grPOAtoBen.RefreshData();
                            }
                        }
                        else
                        {
                            data = new List<POAtoBenGrid>();
                            foreach (POAtoBenGrid value in grPOAtoBen.VisibleItems)
                            {
                                data.Add(value);
                                data.ForEach(x => x.NSTKPICKUP = 0);
                            }
                            grPOAtoBen.RefreshData();
                        }
                    }
                }
                setAutoTrans();
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Repeats the pledge/beneficiary swap on every selection change and, with rows loaded,
        /// offers zeroing only when the selection grew and its last value reads "11", the
        /// VALUEMEMBER given to the Mark ZERO option in PageLoad.
        /// </summary>
        void listOther_EditValueChanged_1(object sender, EditValueChangedEventArgs e)
        {
            try
            {
                if (ListBoxSelectedItem(listOther, "Mark as Pledge") == 1 && lblBenDp.Label != "Pledge Selection")
                {
                    lblBenDp.Label = "Pledge Selection";
                    leBenDp.ShowTemplate = MyLookUp.TemplateList.PledgeDpCode;
                    leBenDp.ItemsSource = _GetPledgeMaster;
                }
                else if (lblBenDp.Label != "Beneficiary selection" && ListBoxSelectedItem(listOther, "Mark as Pledge") == 0)
                {
                    lblBenDp.Label = "Beneficiary selection";
                    leBenDp.ShowTemplate = MyLookUp.TemplateList.DpCode;
                    leBenDp.ItemsSource = _GetBenMaster;
                }
                List<object> OldValues = new List<object>();
                List<object> NewValues = new List<object>();
                if (e.NewValue != null)
                    NewValues = (List<object>)e.NewValue;
                if (grPOAtoBen.ItemsSource != null)
                {
                    if ((List<object>)e.OldValue != null)
                        OldValues = (List<object>)e.OldValue;
                    if (NewValues != null && NewValues.Count > OldValues.Count && NewValues[NewValues.Count - 1].ToString() == "11")
                    {
                        ErrorWindow.Result sResult = MessageHelper.Show("Would you like to Mark Zero for All Ben Quantity ?", "Alert", MsgBoxBtnType.YesNo);
                        int iMarkZero = ListBoxSelectedItem(listOther, "Mark ZERO for Ben Quantity");
                        if (sResult == ErrorWindow.Result.Yes)
                        {
                            List<POAtoBenGrid> data;
                            if (grPOAtoBen.FilterString == null || string.IsNullOrWhiteSpace(grPOAtoBen.FilterString))
                            {
                                data = (List<POAtoBenGrid>)grPOAtoBen.ItemsSource;
                                if (data != null && data.Count > 0)
                                {
                                    data.ForEach(x => x.NSTKPICKUP = 0);
                                    grPOAtoBen.RefreshData();
                                }
                            }
                            else
                            {
                                data = new List<POAtoBenGrid>();
                                foreach (POAtoBenGrid value in grPOAtoBen.VisibleItems)
                                {
                                    data.Add(value);
                                    data.ForEach(x => x.NSTKPICKUP = 0);
                                }
                                grPOAtoBen.RefreshData();
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Copies the chosen entry's DP id into txtPOADPID and narrows the reasons to the entry's
        /// depository; setting the text in code does not raise the LostFocus depository lookup.
        /// </summary>
        void leBenDp_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                if (leBenDp.SelectedIndex >=0)
                {
                    txtPOADPID.Text = ((GetBenMasterSingle)(leBenDp.SelectedItem)).CBENDPID;
                    leReasons.ItemsSource = _listReasons.Where(x => x.CDepository == ((GetBenMasterSingle)(leBenDp.SelectedItem)).CDEPOSITORY).ToList();
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
       


        /// <summary>
        /// On typed input: an empty date becomes now, the date is range-checked, and the settlement
        /// list is reloaded when it is empty or has no row for that date with group code "NM", "NN"
        /// or "RN".
        /// </summary>
        void dtpTranDate_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            try
            {
                if (dtpTran != null && e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.TextInput)
                {
                    DateEdit dt = (sender as DateEdit);
                    if (dt.EditValue == null)
                        dt.DateTime = DateTime.Now;
                    if (Helper.DateCheck(dtpTran, CurrentCompany.Startdate, CurrentCompany.Enddate, null))
                    {

                        if (leExchBookType.ItemsSource == null)
                            CallSettlement();
                        else
                        {
                            List<getSettlementMaster> data = (List<getSettlementMaster>)leExchBookType.ItemsSource;
                            int iCount = data.Where(x => x.OP_DATE.Equals(dtpTran.DateTime.Date) && (x.GROUPCODE == "NM" || x.GROUPCODE == "NN" || x.GROUPCODE == "RN")).Count();
                            if (iCount == 0)
                                CallSettlement();
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Starts server recalculations for the selected special options: shortfall rows for
        /// options 21, 9 or 16, and the auto-transfer formula for option 10. Only one of options 9,
        /// 10 and 16 may be selected; any two stop the method with a message before any call.
        /// </summary>
        void setAutoTrans()
        {
            try
            {
                bool Ok = false, oo = false, oM = false;
                foreach (object item in listOther.SelectedItems)
                {
                    if ((MyData)item != null && ((MyData)item).VALUEMEMBER == 9)
                        Ok = true;
                    if ((MyData)item != null && ((MyData)item).VALUEMEMBER == 10)
                        oM = true;
                    if ((MyData)item != null && ((MyData)item).VALUEMEMBER == 16)
                        oo = true;
                    // The pair check runs inside the loop, so the method returns as soon as the
                    // second conflicting option is seen.
                    if ((Ok && oM) || (Ok && oo) || (oM && oo))
                    {
                        MessageHelper.Show("You can click any one of the following Margin Shortfall or SEBI MTF Margin Shortfall or Auto-Transfer Shares to Beneficiary AC");
                        return;
                    }
                }

                // Text matching is by substring, so "Margin Shortfall" is also found inside "SEBI
                // MTF Margin Shortfall"; option 21 together with option 10 passes the exclusion
                // check and starts both requests.
                if (listOther.Text.Contains("Margin Shortfall") || listOther.Text.Contains("SEBI MTF Margin Shortfall") || listOther.Text.Contains("Peak Shortfall Movement"))
                {
                    this.IsLoading = true;
                    LoadingText = "Margin Shortfall Processing...";
                    int iMshare, iPeakshare;
                    // Share flag is 0 when the option 16 text is present and 1 otherwise; the peak
                    // flag is 1 only when option 21 is selected.
                    iMshare = listOther.Text.Contains("SEBI MTF Margin Shortfall") ? 0 : 1;
                    iPeakshare = ListBoxSelectedItem(listOther, "Peak Shortfall Movement");
                    _DayToDayProxy = ServiceFactory.CreateDayToDayClient();
                    _DayToDayProxy.poatobenmarginshortfallCompleted += new EventHandler<poatobenmarginshortfallCompletedEventArgs>(_DayToDayProxy_poatobenmarginshortfallCompleted);
                    _DayToDayProxy.poatobenmarginshortfallAsync(XmlFileName, dtpPOAHolding.DateTime, iMshare, iPeakshare);
                }
                if (listOther.Text.Contains("Auto-Transfer Shares to Beneficiary AC"))
                {
                    this.IsLoading = true;
                        LoadingText = "Auto-Transfer Processing...";
                        int iFlag = 0;
                        int pTrdReceiptCheck = 1;
                        System.DateTime dtpMfsettdt = dtpTran.DateTime;
                        System.DateTime dtpEffLedBalDt =dtpEffLedBal.DateTime;
                        System.DateTime dtpFinDrCrDt = dtpFinDrCr.DateTime;
                        int iIgnoreValue = Helper.ConverInt(txtIgAmt.Text);
                         // Filter fragment built from the selected settlement row; for example
                         // EXCHCODE "X", GROUPCODE "NM" and VALLAN 12 give " and
                         // Demat.Exchcode='X' and Demat.Egroup='NM' and Demat.Vallan=12 ". With no
                         // row selected the cast member access throws into the catch.
                         string _ExchBookType = " and Demat.Exchcode='" + ((getSettlementMaster)(leExchBookType.SelectedItem)).EXCHCODE + "' and Demat.Egroup='" + ((getSettlementMaster)(leExchBookType.SelectedItem)).GROUPCODE + "' and Demat.Vallan=" + ((getSettlementMaster)(leExchBookType.SelectedItem)).VALLAN + " ";
                        string sDatabaseType="Oracle";
                        short iOption = 1;
                        short iClearBal = (short)ListBoxSelectedItem(listOther, "Clear Balance");
                        short iIgnoreFirmCheck  = (short)ListBoxSelectedItem(listOther, "Ignore Firm Number");
                        String UserName="";
                        short includeFO = (short)ListBoxSelectedItem(listOther, "Include F & O Balance");
                        String MSignitory="";
                        String BecSignitory="";
                        short iIncludeMargin = (short)ListBoxSelectedItem(listOther, "Include Margin");
                        // Same fragment with the "Sauda" prefix, sent as the ledger filter.
                        string _Ledgerading = " and Sauda.Exchcode='" + ((getSettlementMaster)(leExchBookType.SelectedItem)).EXCHCODE + "' and Sauda.Egroup='" + ((getSettlementMaster)(leExchBookType.SelectedItem)).GROUPCODE + "' and Sauda.Vallan=" + ((getSettlementMaster)(leExchBookType.SelectedItem)).VALLAN + " ";
                        double Hair_Cut = Helper.ConverInt(txtHairCut.Text);
                        double pPscCutAmt = 0.00;
                        String XMLPOA = XmlFileName;
                        int iTransferMode = ListBoxSelectedItem(listOther, "Transfer Mode Clearance");
                        int iIgnoreSEBIMTF = ListBoxSelectedItem(listOther, "Ignore SEBI MTF");
                        System.DateTime POAHoldingDt=dtpPOAHolding.DateTime; 
                        System.DateTime SpanDt=dtpSpanDate.DateTime;
                        _DayToDayProxy = ServiceFactory.CreateDayToDayClient();
                        _DayToDayProxy.PoabenformulaCompleted += new EventHandler<PoabenformulaCompletedEventArgs>(_DayToDayProxy_PoabenformulaCompleted);
                        _DayToDayProxy.PoabenformulaAsync(iFlag, pTrdReceiptCheck, dtpMfsettdt, dtpEffLedBalDt, dtpFinDrCrDt,
                            iIgnoreValue, _ExchBookType, sDatabaseType, iOption, iClearBal, iIgnoreFirmCheck,
                            UserName, includeFO, MSignitory, BecSignitory, iIncludeMargin, _Ledgerading,
                            Hair_Cut, pPscCutAmt, XMLPOA, POAHoldingDt, iTransferMode, SpanDt, 
                            iIgnoreSEBIMTF);
                }
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Limits a typed NSTKPICKUP to the row's NPOASTOCKS: the sign is removed for the check, so
        /// with a POA stock of 100 both 150 and -150 are reset to 100, while -50 stays -50.
        /// </summary>
        void grVwPOAtoBen_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            try
            {


                // The single "&" evaluates both sides for every column, so a null old or new value
                // throws even outside the quantity column; the catch logs it.
                if (e.Column.FieldName == "NSTKPICKUP" & e.OldValue.ToString() != e.Value.ToString())
                {
                    double Qty = bllBase.Double(grPOAtoBen.GetCellValue(e.RowHandle, grPOAtoBen.Columns["NPOASTOCKS"]));
                    // Formatting a string argument with "{0:0.00}" leaves it unchanged, so the
                    // compared value is not rounded.
                    double GridValue = Convert.ToDouble(string.Format("{0:0.00}", e.Value.ToString().Replace("-", "")));
                    if (GridValue > Qty)
                    {
                        grPOAtoBen.SetCellValue(e.RowHandle, grPOAtoBen.Columns["NSTKPICKUP"], Qty);
                        ErrorWindow.Result sResult = MessageHelper.Show("Total Retention Quantity exceeds Limit Permitted");
                        if (sResult == ErrorWindow.Result.Yes)
                        {
                            // Refocus is queued on the dispatcher so it runs after the message box
                            // and current edit have finished.
                            this.Dispatcher.BeginInvoke(() =>
                                {
                                    grPOAtoBen.Focus();
                                    grVwPOAtoBen.FocusedRowHandle = e.RowHandle;
                                    grPOAtoBen.CurrentColumn = grPOAtoBen.Columns["NSTKPICKUP"];
                                });
                        }
                    }

                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        /// <summary>
        /// Any upload failure hides loading, stops the timer, detaches this handler and shows the
        /// uploader's message.
        /// </summary>
        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            this.IsLoading = false;
            myFlipper.StopTimer();
            objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            MessageHelper.Show(e.Message);
        }


        /// <summary>
        /// Aborts each open service client, detaches the handlers this control attached and drops
        /// references to data, dialogs and controls; removing a handler that is not attached does
        /// nothing, so the repeated txtPOADPID removal has no effect.
        /// </summary>
        public void Dispose()
        {
            txtPOADPID.LostFocus -= new RoutedEventHandler(txtPOADPID_LostFocus);
            _POAtoBenEntity = null;
            if (_DayToDayProxy != null)
            {
                _DayToDayProxy.Abort();
                _DayToDayProxy.poatobendetailsCompleted -= new EventHandler<poatobendetailsCompletedEventArgs>(_DayToDayProxy_poatobendetailsCompleted);
                _DayToDayProxy.poatobeninstructionCompleted -= new EventHandler<poatobeninstructionCompletedEventArgs>(_DayToDayProxy_poatobeninstructionCompleted);
                _DayToDayProxy.PoatobenexportCompleted -= new EventHandler<PoatobenexportCompletedEventArgs>(_DayToDayProxy_PoatobenexportCompleted);
                _DayToDayProxy.poatobenSmsCompleted -= new EventHandler<poatobenSmsCompletedEventArgs>(_DayToDayProxy_poatobenSmsCompleted);
                _DayToDayProxy.PoabenformulaCompleted -= new EventHandler<PoabenformulaCompletedEventArgs>(_DayToDayProxy_PoabenformulaCompleted);
                _DayToDayProxy.poatobenmarginshortfallCompleted -= new EventHandler<poatobenmarginshortfallCompletedEventArgs>(_DayToDayProxy_poatobenmarginshortfallCompleted);
                _DayToDayProxy.PoatoBenSaveCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_DayToDayProxy_PoatoBenSaveCompleted);
                _DayToDayProxy.getDepositoryCompleted -= new EventHandler<getDepositoryCompletedEventArgs>(_DayToDayProxy_getDepositoryCompleted);
                _DayToDayProxy.getDospoatobeninstructionCompleted -=new EventHandler<FenraTo.DayToDayProxy.getDospoatobeninstructionCompletedEventArgs>(_DayToDayProxy_getDospoatobeninstructionCompleted);
                _DayToDayProxy = null;
            }
            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
                _AddonProxy = null;
            }
            if (_MainReportProxy != null)
            {
                _MainReportProxy.Abort();
                _MainReportProxy.getSettlementmasterCompleted -= new EventHandler<FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs>(_MainReportProxy_getSettlementmasterCompleted);
                _MainReportProxy = null;
            }
            if (_ReportDataProxy != null)
            {
                _ReportDataProxy.Abort();
                _ReportDataProxy.getDospoatobeninstructionCompleted -= new EventHandler<FenraTo.ReportDataProxy.getDospoatobeninstructionCompletedEventArgs>(_ReportDataProxy_getDospoatobeninstructionCompleted);
                _ReportDataProxy = null;
            }
            gcSMS = null;

            grPOAtoBen = null;
            this.SizeChanged -= new SizeChangedEventHandler(POAtoBen_SizeChanged);
            leBenDp.SelectedIndexChanged -= new RoutedEventHandler(leBenDp_SelectedIndexChanged);
            grVwPOAtoBen.CellValueChanged -= new CellValueChangedEventHandler(grVwPOAtoBen_CellValueChanged);
            leExchBookType.PopupClosed -= new ClosePopupEventHandler(leExchBookType_PopupClosed);
            txtPOADPID.LostFocus -= new RoutedEventHandler(txtPOADPID_LostFocus);
            if (objUploader != null)
            {
                objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            }
            if (usrPrintOption != null)
                usrPrintOption.OkClickEvent -= new EventHandler(usrPrintOption_OkClickEvent);
            if (dxBillPrint != null)
                dxBillPrint.Closed -= new EventHandler(dxBillPrint_Closed);
            _POAtoBenEntity = null;
            _GetPledgeMaster = null;
            _GetBenMaster = null;
            XmlFileName = string.Empty;
            dxBillPrint = null;
            usrPrintOption = null;
            _PrintOptionsSC = null;
            objUploader = null;
            _MyData = null;

            Option = string.Empty;
            gcSMS = null;
            streamReader = null;
            mRowData = null;
            _listReasons = null;
            myFlipper = null;
            dtpPOAHolding = dtpTran = dtpExec = dtpLastPayout = dtpMkt = dtpEffLedBal = dtpFinDrCr = null;
            txtCheque = txtHairCut = txtIgAmt = txtSeries = txtPOADPID
            = txtPOACode = null;
            ccboFirm = null;
            listOther = null;
            leExchBookType = leBenDp = null;
            txtReason99 = txtReason = txtCerSub = null;
            leReasons = null;
            crud = null;
            tabControl = null;
            TabSelection = null;
            grPOAtoBen = null;
            grVwPOAtoBen = null;
            TabSelection1 = null;
            grPOAtoBenFormula = null;
            grVwPOAtoBenFormula = null;
        }
    }

}
