/*
 * Maintains brokerage slab masters as a WPF user control: a header form plus an editable grid of
 * slabs. Each slab runs from a start amount to an end amount and carries four rate/unit pairs.
 * Loading, searching, browsing, exporting and saving each go through an asynchronous call on a
 * freshly created master service client. The completion handlers route on the call's user-state
 * string and fill the form, pager, lookup or browse window. The CRUD toolbar's delegates set
 * CurrCRUDState before calling the button handlers, and ValidateControls and Assign read that
 * state and the grid when saving. Printing goes through an options dialog and a separate reports
 * client.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using FenraTo.MasterProxy;
using System.Windows.Input;
using System.Linq;
using FenraTo.ReportDataProxy;
using System.Data;
using System.Collections.ObjectModel;
using FenraTo.CustomControl;
using TalteTra;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Grid;
using FenraTo.Web.Reports;
namespace FenraTo.Master.BrokerageMaster
{
    public partial class NormalBrokerage : BaseControl, IBaseControl
    {
        /// <summary>
        /// Dialog hosting the print options control. It is created in btnPrnt_Click, shown only
        /// after the brokerage code list arrives, and set back to null when it closes.
        /// </summary>
        private BaseDXWindow dxWindow = null;
        /// <summary>
        /// Print settings chosen in the options dialog; replaced by the sender object of
        /// OkClickEvent before the report request is built.
        /// </summary>
        private Model.PrintOptionsSC _PrintOptionsSC = new Model.PrintOptionsSC();
        /// <summary>
        /// Collection bound to the slab grid, so rows added to or removed from it show up in the
        /// grid. ClearControls seeds it with one default row, and each record load replaces it with
        /// a new collection built from the server's slab list.
        /// </summary>
        private ObservableCollection<Model.GetNormalBrokerageDetails> loBrowse22 = new ObservableCollection<Model.GetNormalBrokerageDetails>();
        /// <summary>
        /// Browse window shared by the Browse and Excel paths; each of those paths creates a new
        /// instance before configuring columns and requesting rows.
        /// </summary>
        private MyBrowseWindow mSearchBox = new MyBrowseWindow();
        /// <summary>
        /// Print options control hosted inside dxWindow; its OkClickEvent drives the report
        /// request.
        /// </summary>
        private BillPrintOption usrReportNormalBrokerage = null;
        /// <summary>
        /// Context-menu entry attached to the slab grid's row cell menu only while adding or
        /// editing; removed on cancel and after a successful save.
        /// </summary>
        private BarButtonItem addRowItem = new BarButtonItem() { Content = "Add Record", Name = "addRowItem" };
        /// <summary>
        /// Context-menu entry that deletes the focused slab row; attached and detached together
        /// with addRowItem.
        /// </summary>
        private BarButtonItem deleteRowItem = new BarButtonItem() { Content = "Delete", Name = "deleteRowItem" };
        private DocumentPreview documentPreview = new DocumentPreview();
        /// <summary>
        /// Combo settings for the unit columns. Only this one is filled with the "%" and "Rs."
        /// choices, and it is shared by grid columns 3, 5, 7 and 9.
        /// </summary>
        private ComboBoxEditSettings loBrs = new ComboBoxEditSettings();
        private ComboBoxEditSettings loDrs = new ComboBoxEditSettings();
        private ComboBoxEditSettings loSrs = new ComboBoxEditSettings();
        private ComboBoxEditSettings loOrs = new ComboBoxEditSettings();
        /// <summary>
        /// Upper bound of the slab table. The last slab must end exactly at this value, and no end
        /// may exceed it. Each new slab starts at the previous end plus 0.0001.
        /// </summary>
        private double MAXLIMITRS = 9999999.9999;
        /// <summary>
        /// Record number last requested through the pager or a search; reset to 1 on cancel.
        /// </summary>
        private int? ln_RecNo = 1;
        /// <summary>
        /// Row number of the record shown, taken from NROWNUMBER and written into the pager's text
        /// box.
        /// </summary>
        private int? CurrentRecordNumber = 1;
        /// <summary>
        /// Total record count reported by the view call (vCount); used to initialize the pager on
        /// "Normal" loads.
        /// </summary>
        private int ln_MaxRecNo = 0;
        private string lcFirmumber = string.Empty;
        private string lcFinancialYear = string.Empty;
        /// <summary>
        /// Set once CreateRow has appended a slab row.
        /// </summary>
        private bool llNewRow = false;
        /// <summary>
        /// Serialized slab rows built by ValidateControls and sent by Assign as icbrokdetail, so
        /// validation has to run before Assign on a save.
        /// </summary>
        private string lcBrokdetail = string.Empty;
        /// <summary>
        /// Percentage cap from the view call's vMaxBrok. Zero turns the cap check in
        /// ValidateControls off.
        /// </summary>
        private double lnMaxBrokAllowed;
        private string lcBrokCode = string.Empty;
        /// <summary>
        /// Screen mode, "NORMAL" or "NORMALDEVICE". It is passed on every service call and chooses
        /// browse columns, report codes, titles and whether the device field is sent.
        /// </summary>
        private string lcOptionType = string.Empty;
        /// <summary>
        /// Current toolbar action: "Inserted", "Updated", "Deleted" or "Print". Its first letter is
        /// sent as the user action, and the slab-editing handlers act only while it is "Inserted"
        /// or "Updated".
        /// </summary>
        private string CurrCRUDState = string.Empty;
        private bool Search = true;
        private string lcBrokcode = string.Empty;
        private string lcBrokname = string.Empty;
        private string lcBrokdefault = string.Empty;
        private string lcMinbothside = string.Empty;
        private string lcSql = string.Empty;
        private string lcOowncode = string.Empty;
        private string lcDevice = string.Empty;
        private string lcMainString = string.Empty;
        private string lcOrderBy = string.Empty;
        private string lcUDS_String = string.Empty;
        private string lcFilterCriteria = string.Empty;
        private string lo_MsgStr = string.Empty;
        /// <summary>
        /// Per-row scratch strings filled inside the serialization loop of ValidateControls, one
        /// per grid column.
        /// </summary>
        private string lcStartrs = string.Empty;
        private string lcEndrs = string.Empty;
        private string lcBrokrate = string.Empty;
        private string lcBrokrs = string.Empty;
        private string lcDailysquareoff = string.Empty;
        private string lcDailysquarers = string.Empty;
        private string lcSettlesquareoff = string.Empty;
        private string lcSettlesquarers = string.Empty;
        private string lcOpenposition = string.Empty;
        private string lcOpenpositionrs = string.Empty;
        private string lcRowid = string.Empty;
        /// <summary>
        /// Master service client. A new one is created for each request, and the field always
        /// points to the most recent one.
        /// </summary>
        private MasterServiceClient mClient = null;
        /// <summary>
        /// Reports service client used for print output.
        /// </summary>
        private MyServiceClient mDos = null;
        private List<string> RolesDet = new List<string>();
        /// <summary>
        /// Header rows from the last view call. FillRecords reuses them for Browse or Excel when
        /// more than one row is cached.
        /// </summary>
        public List<Model.GetNormalBrokerage> loNormalBrok;
        private List<GetMinApplicability> loMinApp = null;
        private List<GetBrokDevice> loDevice = null;
        private List<Model.ListContainer> mListContainer = null;
        /// <summary>
        /// Slab rows from the last load, before they are wrapped in an ObservableCollection.
        /// </summary>
        private List<Model.GetNormalBrokerageDetails> loBrowseData = null;
        private List<Model.GetNormalBrokRs> lcList = new List<Model.GetNormalBrokRs>();
        private List<Model.GetNormalBrokerageBrowse> loNormalBrowse = null;

        /// <summary>
        /// The parameterless path sets no option type, so lcOptionType stays empty for service
        /// calls and GetTitle falls back to the plain title.
        /// </summary>
        public NormalBrokerage()
        {
            base.AllowMultipleInstance = false;
            // Required to initialize variables
            InitializeComponent();
            // Registers the toolbar as the current CRUD control; CrudAction repeats this
            // assignment.
            _CurrCRUDControl = crud;
            PageLoad();
            ShortCutBind();
            // Loads the first record with "Normal" as the user state, which also initializes the
            // pager from the returned count.
            FillRecords("Normal", false, "", "");
        }
        /// <summary>
        /// SubBroker Code
        /// </summary>
        public NormalBrokerage(string SubrokCode)
        {
            base.AllowMultipleInstance = false;
            lcOptionType = SubrokCode;
            // The tab header is set before InitializeComponent because it depends only on the
            // argument.
            if (lcOptionType == "NORMAL")
                base.TabHeader = "Normal Brokerage - Main Window";
            else if (lcOptionType == "NORMALDEVICE")
            {
                base.TabHeader = "Normal Device Brokerage - Main Window";
            }
            // Required to initialize variables
            InitializeComponent();
            // Controls such as lkpDevice exist only after InitializeComponent, so the visibility
            // changes come after it.
            if (lcOptionType == "NORMAL")
            {
                _CurrCRUDControl = crud;
                lkpDevice.Visibility = Visibility.Collapsed;
                PageLoad();
                ShortCutBind();
                FillRecords("Normal", false, "", "");
            }
            else if (lcOptionType == "NORMALDEVICE")
            {
                // This branch does not assign _CurrCRUDControl itself; PageLoad calls CrudAction,
                // which assigns it.
                lytGrp1.Header = "Normal Device Brokerage";
                lkpDevice.Visibility = Visibility.Visible;
                PageLoad();
                ShortCutBind();
                FillRecords("Normal", false, "", "");
            }
            else
            {
                // Single-code view: the mode becomes NORMAL so that service calls and titles use
                // the plain master, and the description box is widened to fill the space left by
                // the hidden device box.
                lcOptionType = "NORMAL";
                base.TabHeader = "Normal Brokerage - Main Window";
                cbDevice.Visibility = Visibility.Collapsed;
                ctxtBrokDescription.Width = 440;
                PageLoad();
                // The pager is disabled and hidden because only the one requested code is loaded.
                myPager.IsEnabled = false;
                myPager.Visibility = Visibility.Collapsed;
                // SearchRecord true makes FillRecords send record number 0 together with the code.
                // ShortCutBind is not called on this path.
                FillRecords("Normal", true, SubrokCode, "");
            }
        }
        /// <summary>
        /// Fills the fixed choice lists, seeds the slab grid and wires the toolbar. It touches
        /// named controls, so it must run after InitializeComponent.
        /// </summary>
        private void PageLoad()
        {
            loMinApp = new List<GetMinApplicability>();
            // Minimum-applicability choices are limited to these two values, and index 0 makes "B"
            // the default.
            loMinApp.Add(new GetMinApplicability() { APPLICABILITY = "B" });
            loMinApp.Add(new GetMinApplicability() { APPLICABILITY = "O" });
            cbMiniApplicability.ItemsSource = loMinApp;
            cbMiniApplicability.ValueMember = "APPLICABILITY";
            cbMiniApplicability.DisplayMember = "APPLICABILITY";
            cbMiniApplicability.SelectedIndex = 0;
            loDevice = new List<GetBrokDevice>();
            // Device choices for NORMALDEVICE mode; btnAdd_Click selects index 0 and btnEdit_Click
            // index 1 in NORMAL mode.
            loDevice.Add(new GetBrokDevice() { DEVICE = "Internet" });
            loDevice.Add(new GetBrokDevice() { DEVICE = "Mobile" });
            cbDevice.ItemsSource = loDevice;
            cbDevice.ValueMember = "DEVICE";
            cbDevice.DisplayMember = "DEVICE";
            // Clearing before wiring the toolbar leaves one default slab row in the grid before
            // any record arrives.
            ClearControls();
            CrudAction();
        }
        /// <summary>
        /// Each delegate returns true whatever the handler does. Add, Edit, Delete and Print record
        /// CurrCRUDState first, so Assign and the grid handlers see the action. Save leaves the
        /// state as Add or Edit set it.
        /// </summary>
        private void CrudAction()
        {
            _CurrCRUDControl = crud;
            crud.AddFunc = delegate { CurrCRUDState = "Inserted"; btnAdd_Click(null, null); return true; };
            crud.EditFunc = delegate { CurrCRUDState = "Updated"; btnEdit_Click(null, null); return true; };
            crud.DeleteFunc = delegate { CurrCRUDState = "Deleted"; btnDelete_Click(null, null); return true; };
            // The toolbar calls Validate before saving; a false result stops the save.
            crud.ValidateFunc = Validate;
            crud.SaveFunc = delegate { btnSave_Click(null, null); return true; };
            crud.PrintFunc = delegate { CurrCRUDState = "Print"; btnPrnt_Click(null, null); return true; };
            crud.ExcelFunc = delegate { btnExcel_Click(null, null); return true; };
            crud.SearchFunc = delegate { btnFind_Click(null, null); return true; };
            crud.BrowseFunc = delegate { btnBrws_Click(null, null); return true; };           
            crud.InfoFunc = delegate { InfoClick(); return true; };
            // Cancel detaches the row menu, makes the form read-only, reloads the first record and
            // puts the pager back on record 1.
            crud.CancelFunc = delegate
            {
                grVwNormalBrok.RowCellMenuCustomizations.Remove(addRowItem);
                grVwNormalBrok.RowCellMenuCustomizations.Remove(deleteRowItem);
                EnableDisableControls(true);
                FillRecords("Normal", false, "", "");
                ln_RecNo = 1;
                myPager._CurrRec = 1;
                myPager.IsEnabled = true;
                // Focus is queued through the dispatcher so it runs after the pending reload and
                // layout work.
                Dispatcher.BeginInvoke(new System.Action(() => { ctxtBrokCode.Focus(); }));
                return true;
            };
        }
        /// <summary>
        /// Runs the shared validation helper over this control. On failure it shows the base error
        /// display and returns false so the toolbar does not proceed.
        /// </summary>
        private bool Validate()
        {
            if (!MyValidationHelper.IsValid(this, this))
            {
                // Show error.
                base.ShowValidationError();
                return false;
            }
            return true;
        }
        private void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }
        #region GetParameterValues
        private Model.NormalBrokerageParam Assign()
        {
            lcBrokcode = ctxtBrokCode.Text;
            lcBrokname = ctxtBrokDescription.Text;
            // ntxtMinBrokerage feeds inmintotalbrok, while ntxtMinTotalBrokerage feeds
            // incontractbrok further down; keep this pairing when editing the mapping.
            double lnMintotalbrok = Convert.ToDouble(ntxtMinBrokerage.Text.Trim() == string.Empty ? "0" : ntxtMinBrokerage.Text);
            double lnMaxorderbrok = Convert.ToDouble(ntxtMaxOrderBrokerage.Text.Trim() == string.Empty ? "0" : ntxtMaxOrderBrokerage.Text);
            lcBrokdefault = (chkSetDefault.IsChecked == true ? "Y" : "N");
            double lnContractbrok = Convert.ToDouble(ntxtMinTotalBrokerage.Text.Trim() == string.Empty ? "0" : ntxtMinTotalBrokerage.Text);
            double lfarcontractbrok = Convert.ToDouble(ntxtFARContractBrokerage.Text.Trim() == string.Empty ? "0" : ntxtFARContractBrokerage.Text);
            double lnofpercentage = Convert.ToDouble(ntxtMinimumorderpercentage.Text.Trim() == string.Empty ? "0" : ntxtMinimumorderpercentage.Text);
            double lnofmaxbrok = Convert.ToDouble(ntxtFomaxbrok.Text.Trim() == string.Empty ? "0" : ntxtFomaxbrok.Text);
            double lnTotalContractbrok = Convert.ToDouble(ntxtTotalContractbrok.Text.Trim() == string.Empty ? "0" : ntxtTotalContractbrok.Text);
            lcMinbothside = cbMiniApplicability.Text;
            // The device defaults to a single space and is read from cbDevice only in NORMALDEVICE
            // mode, where a blank selection also becomes a space.
            lcDevice = " ";
            if (lcOptionType == "NORMALDEVICE")
                lcDevice = string.IsNullOrWhiteSpace(cbDevice.Text) ? " " : cbDevice.Text;
            // icuseraction is the first letter of CurrCRUDState: "Inserted" gives "I", "Updated"
            // gives "U" and "Deleted" gives "D". Substring(0, 1) needs a non-empty state.
            Model.NormalBrokerageParam loPara = new Model.NormalBrokerageParam()
            {
                icfirmnumber = lcFirmumber,
                icfinancialyear = lcFinancialYear,
                icuseraction = Convert.ToString(CurrCRUDState).Substring(0, 1),
                icbrokcode = lcBrokcode,
                icdevicename = lcDevice,
                icbrokname = lcBrokname,
                inmintotalbrok = lnMintotalbrok,
                icbrokdefault = lcBrokdefault,
                incontractbrok = lnContractbrok,
                icminbothside = lcMinbothside,
                icbrokdetail = lcBrokdetail,
                inmaxorderbrok = lnMaxorderbrok,
                infarcontractbrok = lfarcontractbrok,
                inminimumorderpercentage = lnofpercentage,
                infomaxbrok = lnofmaxbrok,
                inTotalContractbrok = lnTotalContractbrok
            };
            return loPara;
        }
        #endregion
        /// <summary>
        /// Requests the browse list on a new client. tcCalledFor ("Browse" or "Excel") is passed as
        /// an argument and as the user state, and mClient_GetNormalBrokerageBrowseCompleted
        /// branches on it.
        /// </summary>
        public void BrowseRecords(string tcCalledFor)
        {
            try
            {
                // The loading flag is cleared by the completion handler.
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetNormalBrokerageBrowseCompleted += new EventHandler<GetNormalBrokerageBrowseCompletedEventArgs>(mClient_GetNormalBrokerageBrowseCompleted);
                mClient.GetNormalBrokerageBrowseAsync(1, "", "", lcOptionType, tcCalledFor, "", tcCalledFor);
            }
            catch (Exception ex) { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }
        public void getRecord(int RecordNo, String Clientcode)
        {
        }
        /// <summary>
        /// Builds the document before adding the preview tab, so the tab opens with content already
        /// generated.
        /// </summary>
        void PrintReport(ReportPreviewModel model)
        {
            documentPreview = new DocumentPreview();
            documentPreview.Model = model;

            model.CreateDocument();

            AddTabItem(documentPreview, String.Format("Normal Brokerage Master Report"));
        }
        /// <summary>
        /// Configures the browse grid's headers, widths, data types, field names, visibility and
        /// summaries. NORMALDEVICE adds CDEVICE as the third column, giving 18 entries per array
        /// instead of 17. Every array for a mode must have the same length and order.
        /// </summary>
        private void GenerateBrowseWindow(string lcBrExcel)
        {
            mSearchBox = new MyBrowseWindow();
            // Row handlers are attached to the new window instance, so every window created here
            // sends selections back to mSearchBox_GridDoubleClickHandler.
            mSearchBox.GridRowDoubleClicked += mSearchBox_GridDoubleClickHandler;
            mSearchBox.GridEnterClicked += mSearchBox_GridEnterClicked;
            if (lcOptionType == "NORMAL")
            {
                mSearchBox.SetTitle("Browse Normal Brokerage Master");
                mSearchBox.SetFieldHeader("Code", "Description", "Min. Daily", "Default", "Applicability", "M. Brokerage", "Max Brokerage", "Start", "End",
                                          "Brokerage", "Rs. / %", "D Square Off", "Rs. / %", "V Square Off", "Rs. / %", "Open Position", "Rs. / %");
                mSearchBox.SetColumnWidth("90", "180", "90", "70", "95", "100", "110", "90", "90", "85", "70", "95", "70", "95", "70", "120", "70");
            }
            else
            {
                mSearchBox.SetTitle("Browse Normal Device Brokerage Master");
                mSearchBox.SetFieldHeader("Code", "Description", "Device", "Min. Daily", "Default", "Applicability", "M. Brokerage", "Max Brokerage", "Start", "End",
                            "Brokerage", "Rs. / %", "D Square Off", "Rs. / %", "V Square Off", "Rs. / %", "Open Position", "Rs. / %");
                mSearchBox.SetColumnWidth("90", "180", "120", "90", "70", "95", "100", "110", "90", "90", "85", "70", "95", "70", "95", "70", "120", "70");
            }

            // Browse and Excel use different data-type codes, and the default column reads
            // NBROKDEFAULT for Browse but BROKDEFAULT for Excel.
            if (lcBrExcel == "Browse")
            {
                if (lcOptionType == "NORMAL")
                {                    
                    mSearchBox.SetDataType("C", "C", "N", "K", "C", "N", "N", "N", "N", "N", "C", "N", "C", "N", "C", "N", "C");
                    mSearchBox.SetFieldName("BROKCODE", "BROKNAME", "MINTOTALBROK", "NBROKDEFAULT", "APPLICABILITY", "MINBROK", "MAXORDERBROK", "STARTS", "ENDRS", "BROKRATE",
                                        "BROKRS", "DSQUARE", "DSQRS", "VSQUARE", "VSQAURERS", "OPENPOS", "OPPOSRS");                    
                }
                else {                    
                    mSearchBox.SetDataType("C", "C", "C", "N", "K", "C", "N", "N", "N", "N", "N", "C", "N", "C", "N", "C", "N", "C");
                    mSearchBox.SetFieldName("BROKCODE", "BROKNAME", "CDEVICE", "MINTOTALBROK", "NBROKDEFAULT", "APPLICABILITY", "MINBROK", "MAXORDERBROK", "STARTS", "ENDRS", "BROKRATE",
                                        "BROKRS", "DSQUARE", "DSQRS", "VSQUARE", "VSQAURERS", "OPENPOS", "OPPOSRS");
                }
            }
            else
            {
                if (lcOptionType == "NORMAL")
                {                    
                    mSearchBox.SetDataType("C", "C", "N2", "C", "C", "N4", "N2", "N4", "N4", "N2", "C", "N6", "C", "N6", "C", "N6", "C");
                    mSearchBox.SetFieldName("BROKCODE", "BROKNAME", "MINTOTALBROK", "BROKDEFAULT", "APPLICABILITY", "MINBROK", "MAXORDERBROK", "STARTS", "ENDRS", "BROKRATE",
                                        "BROKRS", "DSQUARE", "DSQRS", "VSQUARE", "VSQAURERS", "OPENPOS", "OPPOSRS");                    
                }
                else {                    
                    mSearchBox.SetDataType("C", "C", "C", "N2", "C", "C", "N4", "N2", "N4", "N4", "N2", "C", "N6", "C", "N6", "C", "N6", "C");
                    mSearchBox.SetFieldName("BROKCODE", "BROKNAME", "CDEVICE", "MINTOTALBROK", "BROKDEFAULT", "APPLICABILITY", "MINBROK", "MAXORDERBROK", "STARTS", "ENDRS", "BROKRATE",
                                        "BROKRS", "DSQUARE", "DSQRS", "VSQUARE", "VSQAURERS", "OPENPOS", "OPPOSRS");
                }
            }
            // Every column is visible and summarized in both modes; only the count differs.
            if (lcOptionType == "NORMAL")
            {               
                mSearchBox.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y");
                mSearchBox.SetColumnSummary("Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y");
            }
            else {               
                mSearchBox.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y");
                mSearchBox.SetColumnSummary("Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y");
            }
        }
        /// <summary>
        /// Prepares a fresh browse window for export and requests rows with the "Excel" state. The
        /// export itself happens in mClient_GetNormalBrokerageBrowseCompleted once the rows arrive.
        /// </summary>
        public void GenerateExcelFile()
        {
            try
            {
                mSearchBox = new MyBrowseWindow();
                if (mSearchBox.GridControl.ItemsSource == null)
                {
                    GenerateBrowseWindow("Excel");
                    mSearchBox.GenerateGridColumns();
                    BrowseRecords("Excel");
                }
            }
            catch (Exception ex) { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }
        /// <summary>
        /// Loads header and slab data through the view call. cCalledFor ("Normal", "Search",
        /// "Browse", "Excel") is both an argument and the user state. SearchRecord true sends
        /// record number 0 with the code and device; false sends null.
        /// </summary>
        public void FillRecords(string cCalledFor, bool SearchRecord, string lcOowncode, string lcDevice)
        {
            try
            {
                // bisShowLoadingPanel is sent to the service as the second argument.
                lcSql = string.Empty; bool bisShowLoadingPanel = false;
                IsLoading = true;
                // The form is read-only while data loads.
                EnableDisableControls(true);
                if (cCalledFor == "Browse" || cCalledFor == "Excel")
                {
                    // For Browse or Excel this relies on loNormalBrok from an earlier view call.
                    // With more than one cached row it binds them to the browse grid and returns
                    // without calling the service.
                    if (loNormalBrok.Count > 1)
                    {
                        IsLoading = false;
                        mSearchBox.GridControl.ShowLoadingPanel = false;
                        mSearchBox.GridControl.ItemsSource = loNormalBrok;
                        return;
                    }
                    else
                    {
                        mSearchBox.GridControl.ShowLoadingPanel = true;
                        bisShowLoadingPanel = true;
                    }
                }

                else if (cCalledFor == "Search" || cCalledFor == "Browse" || cCalledFor == "Excel")
                {
                    bisShowLoadingPanel = true;
                }
                // Each request gets its own client. The completion handler detaches itself from
                // the client that raised it.
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetNormalBrokerageViewCompleted += new EventHandler<GetNormalBrokerageViewCompletedEventArgs>(mClient_GetNormalBrokerageViewCompleted);
                if (SearchRecord)
                {
                    mClient.GetNormalBrokerageViewAsync(0, bisShowLoadingPanel, SearchRecord, lcOowncode, lcDevice, lcOptionType, cCalledFor, cCalledFor);
                }
                else
                {
                    mClient.GetNormalBrokerageViewAsync(null, bisShowLoadingPanel, SearchRecord, lcOowncode, lcDevice, lcOptionType, cCalledFor, cCalledFor);
                }
            }
            catch (Exception ex) { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }
        /// <summary>
        /// Loads one record by number with the "Fetching" state. The completion falls into the
        /// general branch that fills the form and slab grid; the pager keeps its count, because
        /// only "Normal" re-initializes it.
        /// </summary>
        public void FetchingRecord(int? nRecordNo)
        {
            try
            {
                EnableDisableControls(true);
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetNormalBrokerageViewCompleted += new EventHandler<GetNormalBrokerageViewCompletedEventArgs>(mClient_GetNormalBrokerageViewCompleted);
                mClient.GetNormalBrokerageViewAsync(nRecordNo, false, false, "", "", lcOptionType, "Fetching", "Fetching");
            }
            catch (Exception ex) { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }
        /// <summary>
        /// The pager's new index is used as the record number to fetch.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue;
            FetchingRecord(ln_RecNo);
        }
        #region Keydown
        /// <summary>
        /// Space opens the applicability drop-down from the keyboard.
        /// </summary>
        private void cbMiniApplicability_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                (sender as ComboBoxEdit).ShowPopup();
            }
        }	                                                                                     
        /// <summary>
        /// A read-only combo keeps its popup closed, so the value cannot be changed through the
        /// list while viewing.
        /// </summary>
        private void cbMiniApplicability_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (cbMiniApplicability.IsReadOnly)
            {
                cbMiniApplicability.IsPopupOpen = false;
            }
            else
            {
                cbMiniApplicability.IsPopupOpen = true;
            }
        }
        /// <summary>
        /// Space opens the device drop-down from the keyboard.
        /// </summary>
        private void cbDevice_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                (sender as ComboBoxEdit).ShowPopup();
            }
        }
        /// <summary>
        /// Same read-only rule as the applicability combo.
        /// </summary>
        private void cbDevice_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (cbDevice.IsReadOnly)
            {
                cbDevice.IsPopupOpen = false;
            }
            else
            {
                cbDevice.IsPopupOpen = true;
            }
        }
        #endregion
        #region Parameter and Function
        /// <summary>
        /// In device mode the lookup popup is widened to 420 to fit the extra column; the Search
        /// completion sets it to 360 when it fills the list.
        /// </summary>
        private void lkpNrmlBrokCode_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (lcOptionType == "NORMALDEVICE")
            {
                GridControl lookUpEditGridControl = (sender as MyLookUp).GetGridControl();
                if (lookUpEditGridControl != null)
                {
                    lkpNrmlBrokCode.PopupWidth = 420;
                }
            }
        }
        /// <summary>
        /// Closes the popup if selected.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void lkpNrmlBrokCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                if (lkpNrmlBrokCode.SelectedItem == null) return;
                // Resetting the cached headers to an empty list makes a later Browse or Excel
                // fetch fresh rows, since the Count > 1 shortcut in FillRecords no longer applies.
                loNormalBrok = new List<Model.GetNormalBrokerage>();
                lcBrokCode = (lkpNrmlBrokCode.SelectedItem as Model.GetNormalBrokerage).BROKCODE;
                lcDevice = (lkpNrmlBrokCode.SelectedItem as Model.GetNormalBrokerage).CDEVICE;
                FillRecords("Search", true, lcBrokCode, lcDevice);
                lkpNrmlBrokCode.Visibility = Visibility.Collapsed;
                ctxtBrokCode.Visibility = Visibility.Visible;
                int ln_RecordNumber = lkpNrmlBrokCode.SelectedIndex;
                ln_RecNo = ln_RecordNumber;
                CurrentRecordNumber = (lkpNrmlBrokCode.SelectedItem as Model.GetNormalBrokerage).NROWNUMBER;
                // Pager text and _CurrRec both take NROWNUMBER so that paging continues from the
                // chosen record.
                myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                myPager._CurrRec = CurrentRecordNumber.Value;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Mouse Double Click evening Handler code
        /// </summary>                
        void mSearchBox_GridDoubleClickHandler(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
        {
            mSearchBox_GridDoubleClickHandler(0, (Model.GetNormalBrokerageBrowse)mSearchBox.GridControl.CurrentItem);
        }
        /// <summary>
        /// Enter Key Handler Code
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void mSearchBox_GridEnterClicked(object sender, KeyEventArgs e)
        {
            mSearchBox_GridDoubleClickHandler(0, (Model.GetNormalBrokerageBrowse)mSearchBox.GridControl.CurrentItem);
        }
        /// <summary>
        /// Selected Row handler
        /// </summary>                
        void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo, Model.GetNormalBrokerageBrowse CurrentSelectedItem = null)
        {
            // Switching to the first tab brings the edit form forward over the browse tab.
            TabControl.SelectedIndex = 0;
            int SelectRecord = 0;
            lcOowncode = string.Empty;
            lcDevice = string.Empty;
            if (CurrentSelectedItem != null)
            {
                lcOowncode = Convert.ToString(CurrentSelectedItem.OOWNCODE);
                lcDevice = Convert.ToString(CurrentSelectedItem.CDEVICE);
            }
            else
            {
                lcOowncode = Convert.ToString(mSearchBox.GridControl.GetCellValue(SelectedRecordNo, "OOWNCODE"));
                lcDevice = Convert.ToString(mSearchBox.GridControl.GetCellValue(SelectedRecordNo, "CDEVICE"));
            }
            mClient = ServiceFactory.CreateMasterClient();
            // An inline handler is attached to this call's new client; it fills the form directly
            // and does not reinitialize the pager.
            mClient.GetNormalBrokerageViewCompleted += delegate(object src, GetNormalBrokerageViewCompletedEventArgs e)
            {
                mListContainer = null;
                mSearchBox.GridControl.ShowLoadingPanel = false;
                // ErrorHandle checks the service error and Execute unpacks the result. List 0
                // holds header rows and list 1 the slab rows.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mListContainer))
                {
                    loNormalBrok = DeCompressor.Execute<List<Model.GetNormalBrokerage>>(mListContainer[0].ListItem);
                    if (e.UserState.Equals("Search"))
                    {
                        LayoutRoot.DataContext = loNormalBrok[0];
                        ctxtBrokCode.Text = loNormalBrok[0].BROKCODE;
                        // The default checkbox mirrors BROKDEFAULT: "Y" ticks it and any other
                        // value clears it.
                        if (loNormalBrok[0].BROKDEFAULT == "Y")
                        {
                            chkSetDefault.IsChecked = true;
                        }
                        else
                        {
                            chkSetDefault.IsChecked = false;
                        }
                        SelectRecord = loNormalBrok[0].NROWNUMBER;
                        CurrentRecordNumber = loNormalBrok[0].NROWNUMBER;
                        myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                        GrConNormalBrok.ItemsSource = DeCompressor.Execute<List<Model.GetNormalBrokerageDetails>>(mListContainer[1].ListItem);

                        loBrowseData = DeCompressor.Execute<List<Model.GetNormalBrokerageDetails>>(mListContainer[1].ListItem);
                        // The slabs are wrapped in an ObservableCollection and rebound, so rows
                        // later added to or removed from loBrowse22 appear in the grid.
                        ObservableCollection<Model.GetNormalBrokerageDetails> loBrowse = new ObservableCollection<Model.GetNormalBrokerageDetails>(loBrowseData);
                        loBrowse22 = loBrowse;
                        GrConNormalBrok.ItemsSource = loBrowse22;

                        ln_RecNo = SelectRecord;
                    }
                }
                IsLoading = false;
                mSearchBox.GridControl.ShowLoadingPanel = false;
            };
            mClient.GetNormalBrokerageViewAsync(0, false, true, lcOowncode, lcDevice, lcOptionType, "Search", "Search");            
        }
        /// <summary>
        /// Button Enable and Dissable
        /// </summary>
        /// <param name="Add"></param>
        /// <param name="Edit"></param>
        /// <param name="Delete"></param>
        /// <param name="Search"></param>
        /// <param name="Save"></param>
        private void BtnEnableDissable(bool Add, bool Edit, bool Delete, bool Search, bool Save)
        {
            crud.SetEnable(AppControls.ButtonType.Add, Add);
            crud.SetEnable(AppControls.ButtonType.Edit, Edit);
            crud.SetEnable(AppControls.ButtonType.Delete, Delete);
            crud.SetEnable(AppControls.ButtonType.Search, Search);
            crud.SetEnable(AppControls.ButtonType.Save, Save);
        }
        #region Buttons Click
        /// <summary>
        /// Firm and financial year are captured on load; Assign sends them with every save or
        /// delete.
        /// </summary>
        private void UserControl_Loaded(object sender, RoutedEventArgs e)
        {
            lcFirmumber = CurrentCompany.Firmnumber;
            lcFinancialYear = CurrentCompany.FinancialYear;
        }
        /// <summary>
        /// Enters add mode. The -= before += keeps each menu handler attached once when Add is
        /// pressed repeatedly. The form is cleared and made editable, the numeric fields are
        /// zeroed, and code and description become required.
        /// </summary>
        private void btnAdd_Click(object sender, BasicButtonArgs e)
        {
            addRowItem.ItemClick -= new ItemClickEventHandler(addRowItem_ItemClick);
            deleteRowItem.ItemClick -= new ItemClickEventHandler(deleteRowItem_ItemClick);
            addRowItem.ItemClick += new ItemClickEventHandler(addRowItem_ItemClick);
            deleteRowItem.ItemClick += new ItemClickEventHandler(deleteRowItem_ItemClick);
            grVwNormalBrok.RowCellMenuCustomizations.Add(addRowItem);
            grVwNormalBrok.RowCellMenuCustomizations.Add(deleteRowItem);
            myPager.IsEnabled = false;
            ClearControls();
            EnableDisableControls(false);
            ntxtMinTotalBrokerage.Text = "0";
            chkSetDefault.IsChecked = false;
            ntxtMinBrokerage.Text = "0";
            ntxtMaxOrderBrokerage.Text = "0";
            ntxtFARContractBrokerage.Text = "0";
            ntxtMinimumorderpercentage.Text = "0";
            ntxtFomaxbrok.Text = "0";
            ntxtTotalContractbrok.Text = "0";
            // Index 0 selects the first device entry, "Internet".
            cbDevice.SelectedIndex = 0;
            MyControlManager.SetIsRequired(ctxtBrokCode, true);
            MyControlManager.SetIsRequired(ctxtBrokDescription, true);
            ctxtBrokCode.Text = string.Empty;
            ctxtBrokCode.Focus();
        }
        /// <summary>
        /// Enters edit mode if a record is shown. The row menu is attached, and the unit columns 3,
        /// 5, 7 and 9 get fresh "%" / "Rs." combo settings. The code becomes read-only because it
        /// identifies the record being updated.
        /// </summary>
        private void btnEdit_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                // With nothing loaded, the message is shown and CommitTransaction closes the
                // toolbar action that was started.
                MessageHelper.Show("No Detail Found for Editing.", "No Data");
                crud.CommitTransaction();
                ctxtBrokCode.Focus();
            }
            else
            {
                addRowItem.ItemClick -= new ItemClickEventHandler(addRowItem_ItemClick);
                deleteRowItem.ItemClick -= new ItemClickEventHandler(deleteRowItem_ItemClick);
                addRowItem.ItemClick += new ItemClickEventHandler(addRowItem_ItemClick);
                deleteRowItem.ItemClick += new ItemClickEventHandler(deleteRowItem_ItemClick);
                grVwNormalBrok.RowCellMenuCustomizations.Add(addRowItem);
                grVwNormalBrok.RowCellMenuCustomizations.Add(deleteRowItem);
                loBrs = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings();
                loDrs = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings();
                loSrs = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings();
                loOrs = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings();
                lcList = new List<Model.GetNormalBrokRs>();
                lcList.Add(new Model.GetNormalBrokRs() { STR1 = "%" });
                lcList.Add(new Model.GetNormalBrokRs() { STR1 = "Rs." });
                loBrs.ImmediatePopup = true;
                loBrs.AutoComplete = true;
                loBrs.ItemsSource = lcList;
                loBrs.DisplayMember = "STR1";
                loBrs.ValueMember = "STR1";
                GrConNormalBrok.Columns[3].EditSettings = loBrs;
                GrConNormalBrok.Columns[5].EditSettings = loBrs;
                GrConNormalBrok.Columns[7].EditSettings = loBrs;
                GrConNormalBrok.Columns[9].EditSettings = loBrs;
                // In NORMAL mode the device box is set to its second entry.
                if (lcOptionType == "NORMAL")
                    cbDevice.SelectedIndex = 1;
                myPager.IsEnabled = false;
                EnableDisableControls(false);
                ctxtBrokCode.IsReadOnly = true;
                MyControlManager.SetIsRequired(ctxtBrokDescription, true);
                MyControlManager.SetIsRequired(cbDevice, true);
                ctxtBrokDescription.Focus();
                ctxtBrokDescription.SelectAll();
            }
        }
        /// <summary>
        /// Deletion uses the same update call as saving; Assign sends "D" as the user action from
        /// the "Deleted" state.
        /// </summary>
        private void btnDelete_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                MessageHelper.Show("No Detail Found for Deletion", "No Data");
                crud.CommitTransaction();
                ctxtBrokCode.Focus();
            }
            else
            {
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetNormalBrokerageUpdateCompleted += new EventHandler<GetNormalBrokerageUpdateCompletedEventArgs>(mClient_GetNormalBrokerageUpdateCompleted);
                mClient.GetNormalBrokerageUpdateAsync(Assign(), Convert.ToString(CurrCRUDState), lcOptionType);
            }
        }
        /// <summary>
        /// Switches the code box for the lookup, prefilled with the current code, and loads
        /// matching headers with the "Search" state. Picking an entry then runs
        /// lkpNrmlBrokCode_PopupClosed.
        /// </summary>
        private void btnFind_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                MessageHelper.Show("No Detail Found", "No Data");
                crud.CommitTransaction();
                ctxtBrokCode.Focus();
            }
            else
            {
                EnableDisableControls(true);
                ctxtBrokCode.Visibility = System.Windows.Visibility.Collapsed;
                lkpNrmlBrokCode.Visibility = System.Windows.Visibility.Visible;
                lkpNrmlBrokCode.Text = ctxtBrokCode.Text;
                FillRecords("Search", false, ctxtBrokCode.Text, cbDevice.Text);
            }
        }
        /// <summary>
        /// Opens the browse tab. Columns are generated before the request so the rows bind to a
        /// configured grid. Report code "155" is replaced by "363" or "364" when the rows arrive.
        /// </summary>
        private void btnBrws_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                MessageHelper.Show("No Detail Found", "No Data");
                crud.CommitTransaction();
                ctxtBrokCode.Focus();
            }
            else
            {
                IsLoading = true;
                mSearchBox = new MyBrowseWindow();
                mSearchBox.SetReportCode("155");
                mSearchBox.GridRowDoubleClicked += mSearchBox_GridDoubleClickHandler;
                mSearchBox.GridEnterClicked += mSearchBox_GridEnterClicked;
                GenerateBrowseWindow("Browse");
                mSearchBox.GenerateGridColumns();
                mSearchBox.GridControl.ShowLoadingPanel = true;

                BrowseRecords("Browse");
            }
        }
        /// <summary>
        /// Reloads the first record and resets the pager through the "Normal" load.
        /// </summary>
        private void btnRfrsh_Click(object sender, BasicButtonArgs e)
        {
            FillRecords("Normal", false, "", "");
        }
        /// <summary>
        /// Saves after ValidateControls has passed and built lcBrokdetail. If a row follows the
        /// focused one, its start becomes the focused end plus 0.0001; an end of 5000 gives a next
        /// start of 5000.0001. The update call then sends Assign's parameters.
        /// </summary>
        private void btnSave_Click(object sender, BasicButtonArgs e)
        {
            if (ValidateControls())
            {
                int focesedIndes = GrConNormalBrok.View.FocusedRowHandle;
                double tmpENDRS = (double)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "ENDRS");
                // MoveNextRow leaves the handle unchanged on the last row, so the handle
                // comparison below skips the write when there is no next row.
                GrConNormalBrok.View.MoveNextRow();

                int tmpRowIndes = GrConNormalBrok.View.FocusedRowHandle;
                if (tmpRowIndes > focesedIndes)
                {
                    GrConNormalBrok.SetCellValue(GrConNormalBrok.View.FocusedRowHandle, "STARTS", tmpENDRS + 0.0001);
                    GrConNormalBrok.View.CommitEditing();
                }



                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetNormalBrokerageUpdateCompleted += new EventHandler<GetNormalBrokerageUpdateCompletedEventArgs>(mClient_GetNormalBrokerageUpdateCompleted);
                mClient.GetNormalBrokerageUpdateAsync(Assign(), Convert.ToString(CurrCRUDState), lcOptionType);
            }
        }
        /// <summary>
        /// Builds the print options dialog for a brokerage-code range. PDF and Email outputs are
        /// filtered out, the third remaining output is preselected, and unrelated filter groups are
        /// hidden. The dialog opens only after the code list arrives from a "Print" view call.
        /// </summary>
        private void btnPrnt_Click(object sender, BasicButtonArgs e)
        {
            bool bBrowseFilter = true;
            bool bisFilterString = false;
            this.usrReportNormalBrokerage = new BillPrintOption(" ");
            this.usrReportNormalBrokerage.Loaded += (Src, e1) =>
            {

                // Output choices are the dialog's PrintOutputSC list minus the PDF export and
                // Email entries.
                this.usrReportNormalBrokerage.ccboOutput.ItemsSource = (this.usrReportNormalBrokerage.Resources["ComboFill"] as PrintComboSC).PrintOutputSC.Select(Y => Y).Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString() && Z.CValueMember != PrintOutputSC.Email.ToString()).ToList();
                // Selection and focus are delayed until after the control finishes loading so they
                // apply to the filtered list.
                DevExpress.Data.DelayedExecutionExtension.DelayedExecute(this, () =>
                {
                    this.usrReportNormalBrokerage.ccboOutput.SelectedIndex = 2;
                    this.usrReportNormalBrokerage.ccboOutput.Focus();
                });
            };
            this.usrReportNormalBrokerage.OkClickEvent += usrReportNormalBrokerage_OkClickEvent;
            
            dxWindow = new BaseDXWindow()
            {
                Top = 0,
                Left = 0,
                KeepPosition = false,
                AnimationType = WindowAnimationType.Fade,
                Title = "Normal Brokerage Master Report",
                Content = this.usrReportNormalBrokerage,
                _CurrActionControl = this.usrReportNormalBrokerage.navPrintOk
            };
            dxWindow.Closed += dxBillPrint_Closed;
            usrReportNormalBrokerage.ccboOutput.SelectedIndex = 2;
            // Default output file name shown in the dialog.
            usrReportNormalBrokerage.ctxtFilename.Text = "JOBBING";
            
            // Entire Brokerage Code
            usrReportNormalBrokerage.lytGrpClient.Visibility = Visibility.Visible;
            usrReportNormalBrokerage.lytGrpClient.View = DevExpress.Xpf.LayoutControl.LayoutGroupView.Group;
            usrReportNormalBrokerage.lytItemEntAcc.Visibility = Visibility.Visible;
            usrReportNormalBrokerage.lytItemEntAcc.Label = " Entire Brokerage Code";
            usrReportNormalBrokerage.lytitmBrokageA.Visibility = Visibility.Visible;
            usrReportNormalBrokerage.lytitmBrokageB.Visibility = Visibility.Visible;
            usrReportNormalBrokerage.cboBrokA.Visibility = Visibility.Visible;
            usrReportNormalBrokerage.cboBrokB.Visibility = Visibility.Visible;
            // Client A/c Alphabetical
            usrReportNormalBrokerage.lytItemClientAlpha.Visibility = Visibility.Collapsed;
            usrReportNormalBrokerage.lytAlphaFrom.Visibility = Visibility.Collapsed;
            usrReportNormalBrokerage.lytAlphaTo.Visibility = Visibility.Collapsed;
            usrReportNormalBrokerage.layoutItem12.Visibility = Visibility.Collapsed;
            usrReportNormalBrokerage.lytClientRange.Visibility = Visibility.Collapsed;
            usrReportNormalBrokerage.lytClientUds.Visibility = Visibility.Collapsed;
            usrReportNormalBrokerage.ctxtUdsSel.Visibility = Visibility.Collapsed;
            usrReportNormalBrokerage.lytAccountFrom.Visibility = Visibility.Collapsed;
            usrReportNormalBrokerage.lytAccountTo.Visibility = Visibility.Collapsed;
            usrReportNormalBrokerage.lytGrpDateSelection.Visibility = Visibility.Collapsed;
            usrReportNormalBrokerage.lytGrpCompany.Visibility = Visibility.Collapsed;
            mClient = ServiceFactory.CreateMasterClient();
            // Both range combos get the same header list, keyed and displayed by BROKCODE, with
            // the first code selected.
            mClient.GetNormalBrokerageViewCompleted += delegate (object src, GetNormalBrokerageViewCompletedEventArgs ex)
            {
                mListContainer = null;
                if (DeCompressor.ErrorHandle(ex.Error) && DeCompressor.Execute(ex.Result, out mListContainer))
                {
                    usrReportNormalBrokerage.cboBrokA.ItemsSource = DeCompressor.Execute<List<Model.GetNormalBrokerage>>(mListContainer[0].ListItem);
                    usrReportNormalBrokerage.cboBrokB.ItemsSource = DeCompressor.Execute<List<Model.GetNormalBrokerage>>(mListContainer[0].ListItem);
                    usrReportNormalBrokerage.cboBrokA.ValueMember = "BROKCODE";
                    usrReportNormalBrokerage.cboBrokA.DisplayMember = "BROKCODE";
                    usrReportNormalBrokerage.cboBrokB.ValueMember = "BROKCODE";
                    usrReportNormalBrokerage.cboBrokB.DisplayMember = "BROKCODE";
                    usrReportNormalBrokerage.cboBrokA.SelectedIndex = 0;
                    usrReportNormalBrokerage.cboBrokB.SelectedIndex = 0;
                    
                    // The dialog is shown only if it has not been closed while the list was
                    // loading; dxBillPrint_Closed clears dxWindow.
                    if (dxWindow != null) dxWindow.ShowDialog();
                }
            };
            // Argument order matches FillRecords' request: loading-panel flag true, search flag
            // false, no code or device.
            mClient.GetNormalBrokerageViewAsync(null, bBrowseFilter, bisFilterString, "", "", lcOptionType, "Print", "Print");
        }
        /// <summary>
        /// Defers focusing the output combo until the dialog's content is ready.
        /// </summary>
        void dxBillPrint_Opened(object sender, EventArgs e)
        {
            DevExpress.Data.DelayedExecutionExtension.DelayedExecute(this, () =>
            {
                this.usrReportNormalBrokerage.ccboOutput.Focus();
            });
        }

        /// <summary>
        /// Clearing dxWindow stops the pending code-list callback from reopening a closed dialog.
        /// </summary>
        void dxBillPrint_Closed(object sender, EventArgs e)
        {
            dxWindow = null;
        }
        /// <summary>
        /// Checks the range unless "entire" is ticked; a blank From or To code keeps the dialog
        /// open with a message. On success the dialog is closed and the output index is mapped: 0
        /// is "Printer", 1 "File", 2 "Window Preview", 3 "Dos Preview", and anything else an empty
        /// string.
        /// </summary>
        void usrReportNormalBrokerage_OkClickEvent(object sender, EventArgs e)
        {
            lcMainString = string.Empty;
            lcOrderBy = string.Empty;
            lcUDS_String = string.Empty;
            if (usrReportNormalBrokerage.chkEntAcc.IsChecked == false && ((usrReportNormalBrokerage.cboBrokA.Text.ToString().Trim() == string.Empty) || (usrReportNormalBrokerage.cboBrokB.Text.ToString().Trim() == string.Empty)))
            {
                MessageHelper.Show("From Brokerage Code & To Brokerage Code Cannot be Left Empty");
            }
            else
            {
                // The event's sender is the dialog's options object, so the cast depends on the
                // dialog raising the event with it.
                _PrintOptionsSC = (Model.PrintOptionsSC)sender;
                (dxWindow).Content = null;
                dxWindow.Close();
                _PrintOptionsSC.PrintOption = _PrintOptionsSC.OutputIndex == 0 ? "Printer" : _PrintOptionsSC.OutputIndex == 1 ? "File" : _PrintOptionsSC.OutputIndex == 2 ? "Window Preview" : _PrintOptionsSC.OutputIndex == 3 ? "Dos Preview" : "";
                if (_PrintOptionsSC.PrintOption != null)
                {
                    Function_chkCriteria();
                }
                else
                    MessageHelper.Show("Output Type not Selected");
            }
        }
        /// <summary>
        /// Sends the report request. When the order is not alphabetical and both bounds are filled,
        /// the filter is "from|to", for example "A|M". Copies are honored only for Printer and
        /// File; other outputs use 1. PrintOption is the user state that
        /// mDos_GetDosNormalBrokerageCompleted routes on.
        /// </summary>
        public void Function_chkCriteria()
        {
            IsLoading = true;
            lcFilterCriteria = "";
            // The non-short-circuit & evaluates every operand, so AlphaSelFrom and AlphaSelTo must
            // be non-null even when IsReportOrderAlpha is true.
            if (!_PrintOptionsSC.IsReportOrderAlpha & (!string.IsNullOrWhiteSpace(_PrintOptionsSC.AlphaSelFrom.Trim())) & (!string.IsNullOrWhiteSpace(_PrintOptionsSC.AlphaSelTo.Trim())))
            {
                lcFilterCriteria = _PrintOptionsSC.AlphaSelFrom + "|" + _PrintOptionsSC.AlphaSelTo;
            }
            int tmpNoOfCopies = _PrintOptionsSC.OutputIndex == 0 || _PrintOptionsSC.OutputIndex == 1 ? Convert.ToInt32(_PrintOptionsSC.NoofCopies) : 1;
            mDos = ServiceFactory.CreateMyReportsClient();
            mDos.GetDosNormalBrokerageCompleted += new EventHandler<ReportDataProxy.GetDosNormalBrokerageCompletedEventArgs>(mDos_GetDosNormalBrokerageCompleted);
            mDos.GetDosNormalBrokerageAsync(lcFilterCriteria, _PrintOptionsSC.cFileName, tmpNoOfCopies, _PrintOptionsSC.OutputIndex, "", "", lcOptionType, _PrintOptionsSC.PrintOption);
        }
        private void btnExcel_Click(object sender, BasicButtonArgs e)
        {
            GenerateExcelFile();
        }
        /// <summary>
        /// True makes every header field read-only and locks slab columns 0 to 9. False unlocks
        /// columns 1 to 9 and keeps column 0 locked. The return value is always null.
        /// </summary>
        public object EnableDisableControls(bool tcEnable)
        {
            ctxtBrokCode.IsReadOnly = tcEnable;
            ctxtBrokDescription.IsReadOnly = tcEnable;
            ntxtMinTotalBrokerage.IsReadOnly = tcEnable;
            ntxtFARContractBrokerage.IsReadOnly = tcEnable;
            ntxtMinimumorderpercentage.IsReadOnly = tcEnable;
            ntxtFomaxbrok.IsReadOnly = tcEnable;
            cbMiniApplicability.IsReadOnly = tcEnable;
            cbDevice.IsReadOnly = tcEnable;
            chkSetDefault.IsReadOnly = tcEnable;
            ntxtMinBrokerage.IsReadOnly = tcEnable;
            ntxtMaxOrderBrokerage.IsReadOnly = tcEnable;
            ntxtTotalContractbrok.IsReadOnly = tcEnable;
            if (tcEnable)
            {
                GrConNormalBrok.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConNormalBrok.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConNormalBrok.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConNormalBrok.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConNormalBrok.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConNormalBrok.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConNormalBrok.Columns[6].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConNormalBrok.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConNormalBrok.Columns[8].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConNormalBrok.Columns[9].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            }
            else
            {
                GrConNormalBrok.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConNormalBrok.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConNormalBrok.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConNormalBrok.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConNormalBrok.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConNormalBrok.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConNormalBrok.Columns[6].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConNormalBrok.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConNormalBrok.Columns[8].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConNormalBrok.Columns[9].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }
            return null;
        }
        /// <summary>
        /// Resets the form to an empty record: an empty data context, and one slab row from 0.0001
        /// with end 0 and all units "Rs.". The unit columns get the "%" / "Rs." combo, and the
        /// current column is set ready for the first end value.
        /// </summary>
        public void ClearControls()
        {
            try
            {
                // An empty list is used as the data context, so bindings resolve against no record
                // rather than a null context.
                LayoutRoot.DataContext = new List<Model.GetNormalBrokerage>();
                GrConNormalBrok.ItemsSource = null;
                // Clearing and re-adding in place keeps the same collection instance that the row
                // handlers later append to.
                loBrowse22.Clear();
                loBrowse22.Add(new Model.GetNormalBrokerageDetails()
                {
                    STARTS = 0.0001,
                    ENDRS = 0,
                    BROKRATE = 0,
                    BROKRS = "Rs.",
                    DSQUARE = 0,
                    DSQRS = "Rs.",
                    VSQUARE = 0,
                    VSQAURERS = "Rs.",
                    OPENPOS = 0,
                    OPPOSRS = "Rs.",
                });
                lcList = new List<Model.GetNormalBrokRs>();
                lcList.Add(new Model.GetNormalBrokRs() { STR1 = "%" });
                lcList.Add(new Model.GetNormalBrokRs() { STR1 = "Rs." });
                loBrs = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings();
                loBrs.ItemsSource = lcList;
                loBrs.DisplayMember = "STR1";
                loBrs.ValueMember = "STR1";
                loBrs.ImmediatePopup = true;
                loBrs.AutoComplete = true;
                GrConNormalBrok.Columns[3].EditSettings = loBrs;
                GrConNormalBrok.Columns[5].EditSettings = loBrs;
                GrConNormalBrok.Columns[7].EditSettings = loBrs;
                GrConNormalBrok.Columns[9].EditSettings = loBrs;
                GrConNormalBrok.ItemsSource = loBrowse22;
                GrConNormalBrok.CurrentColumn = GrConNormalBrok.Columns["Endrs"];
            }
            catch (Exception ex){ FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }
        /// <summary>
        /// Checks run in order, and the first failure cancels the toolbar transaction, shows a
        /// message, queues a refocus and returns false. After the header checks the slabs are
        /// checked against the percentage cap and the final end, then serialized into lcBrokdetail.
        /// </summary>
        public bool ValidateControls()
        {
            bool LoRetStat = false;
            lo_MsgStr = string.Empty;
            LoRetStat = true;
            if (string.IsNullOrWhiteSpace(ctxtBrokCode.Text))
            {
                crud.CancelTransaction();
                MessageHelper.Show("Brokerage Code Cannot be Left Empty", "Brokerage Code Problem");
                Dispatcher.BeginInvoke((() => { ctxtBrokCode.Focus(); }));
                return false;
            }
            else if (ctxtBrokCode.Text.Trim() == "")
            {
                crud.CancelTransaction();
                MessageHelper.Show("Brokerage Code Cannot be Left Empty", "Brokerage Code Problem");
                Dispatcher.BeginInvoke((() => { ctxtBrokCode.Focus(); }));
                return false;
            }
            else if (string.IsNullOrWhiteSpace(ctxtBrokDescription.Text))
            {
                crud.CancelTransaction();
                MessageHelper.Show("Brokerage Description Cannot be Left Empty", "Brokerage Description Problem");
                Dispatcher.BeginInvoke((() => { ctxtBrokCode.Focus(); }));
                return false;
            }
            else if (Convert.ToDouble(ntxtMinTotalBrokerage.Text.Trim() == string.Empty ? "0" : ntxtMinTotalBrokerage.Text) < 0)
            {
                crud.CancelTransaction();
                MessageHelper.Show("Minimum Daily Brokerage Contract cannot be Less than Zero", "Minimum Daily Brokerage Problem");
                Dispatcher.BeginInvoke((() => { ctxtBrokCode.Focus(); }));
                return false;
            }
            else if (Convert.ToDouble(ntxtMaxOrderBrokerage.Text.Trim() == string.Empty ? "0" : ntxtMaxOrderBrokerage.Text) < 0)
            {
                crud.CancelTransaction();
                MessageHelper.Show("Minimum Daily Brokerage Contract cannot be Less than Zero", "Minimum Daily Brokerage Problem");
                Dispatcher.BeginInvoke((() => { ctxtBrokCode.Focus(); }));
                return false;
            }
            else if (GrConNormalBrok.VisibleRowCount == 0)
            {
                crud.CancelTransaction();
                MessageHelper.Show("No Brokerage Slab Details Has been Added", "Brokerage Slab Problem");
                Dispatcher.BeginInvoke((() => { ctxtBrokCode.Focus(); }));
                return false;
            }
            else
            {
                // After the loop, Tmp_Start holds the second column (index 1) of the last row
                // checked. That column is the end value in the serialization loop below.
                bool llchk = false; double Tmp_Start = 0; double lntotstart;
                int tmpRow;
                for (tmpRow = 0; tmpRow <= GrConNormalBrok.VisibleRowCount - 1; tmpRow++)
                {

                    Tmp_Start = (double)GrConNormalBrok.GetCellValue(tmpRow, GrConNormalBrok.Columns[1]);
                    double tmp_brokrate = (double)GrConNormalBrok.GetCellValue(tmpRow, "BROKRATE");
                    string tmp_brokRs = (string)GrConNormalBrok.GetCellValue(tmpRow, "BROKRS");
                    double tmp_daysquare = (double)GrConNormalBrok.GetCellValue(tmpRow, "DSQUARE");
                    string tmp_daysquarers = (string)GrConNormalBrok.GetCellValue(tmpRow, "DSQRS");
                    double tmp_Vsquare = (double)GrConNormalBrok.GetCellValue(tmpRow, "VSQUARE");
                    string tmp_Vsquarers = (string)GrConNormalBrok.GetCellValue(tmpRow, "VSQAURERS");
                    double tmp_openpos = (double)GrConNormalBrok.GetCellValue(tmpRow, "OPENPOS");
                    string tmp_openposrs = (string)GrConNormalBrok.GetCellValue(tmpRow, "OPPOSRS");
                    // The cap applies only to values whose unit is "%". With lnMaxBrokAllowed 2.5,
                    // a BROKRATE of 3 with "%" fails, while 3 with "Rs." passes.
                    if (lnMaxBrokAllowed != 0)
                    {
                        if ((tmp_brokrate > lnMaxBrokAllowed && tmp_brokRs == "%") || (tmp_daysquare  > lnMaxBrokAllowed && tmp_daysquarers  == "%")
                            || (tmp_Vsquare  > lnMaxBrokAllowed && tmp_Vsquarers  == "%") || (tmp_openpos > lnMaxBrokAllowed && tmp_openposrs == "%"))
                        {
                            llchk = true;
                            break;
                        }
                    }
                }
                if (llchk == true)
                {
                    crud.CancelTransaction();
                    MessageHelper.Show("Maximum Brokerage Allowable Exceeds Limit Specified in Software Behaviour Panel", "Brokerage Problem");
                    Dispatcher.BeginInvoke((() => { grVwNormalBrok.Focus(); }));
                    return false;
                }
                else if (Tmp_Start != MAXLIMITRS)
                {
                    crud.CancelTransaction();
                    MessageHelper.Show("End Slab Rate of Rs 9999999.9999 not entered", "End Slab Rate Problem");
                    Dispatcher.BeginInvoke((() => { grVwNormalBrok.Focus(); }));
                    return false;
                }
                else
                {
                    // Serializes every slab row in grid order for Assign.
                    lcBrokdetail = string.Empty;
                    lcRowid = string.Empty;
                    int i;
                    for (i = 0; i <= GrConNormalBrok.VisibleRowCount - 1; i++)
                    {

                        lcStartrs = string.Empty;
                        lcEndrs = string.Empty;
                        lcBrokrate = string.Empty;
                        lcBrokrs = string.Empty;
                        lcDailysquareoff = string.Empty;
                        lcDailysquarers = string.Empty;
                        lcSettlesquareoff = string.Empty;
                        lcSettlesquarers = string.Empty;
                        lcOpenposition = string.Empty;
                        lcOpenpositionrs = string.Empty;
                        lcStartrs = (GrConNormalBrok.GetCellValue(i, GrConNormalBrok.Columns[0])).ToString().Trim();
                        lcEndrs = (GrConNormalBrok.GetCellValue(i, GrConNormalBrok.Columns[1])).ToString().Trim();
                        lcBrokrate = (GrConNormalBrok.GetCellValue(i, GrConNormalBrok.Columns[2])).ToString().Trim();
                        lcBrokrs = (GrConNormalBrok.GetCellValue(i, GrConNormalBrok.Columns[3])).ToString().Trim();
                        lcDailysquareoff = (GrConNormalBrok.GetCellValue(i, GrConNormalBrok.Columns[4])).ToString().Trim();
                        lcDailysquarers = (GrConNormalBrok.GetCellValue(i, GrConNormalBrok.Columns[5])).ToString().Trim();
                        lcSettlesquareoff = (GrConNormalBrok.GetCellValue(i, GrConNormalBrok.Columns[6])).ToString().Trim();
                        lcSettlesquarers = (GrConNormalBrok.GetCellValue(i, GrConNormalBrok.Columns[7])).ToString().Trim();
                        lcOpenposition = (GrConNormalBrok.GetCellValue(i, GrConNormalBrok.Columns[8])).ToString().Trim();
                        lcOpenpositionrs = (GrConNormalBrok.GetCellValue(i, GrConNormalBrok.Columns[9])).ToString().Trim();
                        if (CurrCRUDState.ToString() == "Update")
                        {
                            lcRowid = (GrConNormalBrok.GetCellValue(i, GrConNormalBrok.Columns[10])).ToString().Trim();
                        }
                        else
                        {
                            lcRowid = "";
                        }
                        // Each row becomes eleven values, each followed by "~", with "|" closing
                        // the row. For example: "0.0001~1000~0.05~%~0~Rs.~0~Rs.~0~Rs.~~|".
                        lcBrokdetail = lcBrokdetail + lcStartrs + "~" + lcEndrs + "~" + lcBrokrate + "~" + lcBrokrs + "~" + lcDailysquareoff + "~" + lcDailysquarers + "~" + lcSettlesquareoff + "~" + lcSettlesquarers + "~" + lcOpenposition + "~" + lcOpenpositionrs + "~" + lcRowid + "~" + "|";
                    }

                    if (lo_MsgStr != "")
                    {
                        crud.CancelTransaction();
                        MessageHelper.Show(lo_MsgStr); LoRetStat = false;
                    }
                    else
                    {
                        LoRetStat = true;
                    }
                    // Focus returns to the code box once the validation result is handed back.
                    Dispatcher.BeginInvoke((() => { ctxtBrokCode.Focus(); }));
                    return LoRetStat;
                }
            }
        }
        #endregion buttonClicks
        #endregion Parameter and Function
        #region Grid View Setting
        /// <summary>
        /// Commits an edited end value as soon as its editor closes, so later GetCellValue calls
        /// read the new end.
        /// </summary>
        private void grVwNormalBrok_HiddenEditor(object sender, DevExpress.Xpf.Grid.EditorEventArgs e)
        {
            if (e.Column.FieldName != "ENDRS") return;
            GrConNormalBrok.View.CommitEditing();
        }

        /// <summary>
        /// Start values are derived from the previous slab's end, so their editor is cancelled.
        /// Negative handles are not data rows and are ignored.
        /// </summary>
        private void grVwNormalBrok_ShowingEditor(object sender, DevExpress.Xpf.Grid.ShowingEditorEventArgs e)
        {
            if (e.RowHandle < 0) return;
            if (e.Column.FieldName == "STARTS")
            {
                e.Cancel = true;
            }
        }


        /// <summary>
        /// Works only in add or edit mode. Row handle 0 is protected because it holds the first
        /// slab from 0.0001.
        /// </summary>
        private void deleteRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                if (grVwNormalBrok.FocusedRowHandle == 0)
                {
                    MessageHelper.Show("First Slab Details Cannot be Deleted", "Error");
                }
                else
                {
                    grVwNormalBrok.DeleteRow(grVwNormalBrok.FocusedRowHandle);
                }
            }
        }

        /// <summary>
        /// Checks the focused slab before appending another. The end must be non-zero, not below
        /// its start and not above MAXLIMITRS, and the rate must not be negative. The new row
        /// starts at that end plus 0.0001, so an end of 1000 gives a start of 1000.0001.
        /// </summary>
        private void addRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                double tmpSTARTS = (double)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "STARTS");
                double tmpENDRS = (double)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "ENDRS");
                double tmpBROKRATE = (double)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "BROKRATE");
                string tmpBROKRS = (string)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "BROKRS");
                double tmpDSQUARE = (double)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "DSQUARE");
                string tmpDSQRS = (string)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "DSQRS");
                double tmpVSQUARE = (double)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "VSQUARE");
                string tmpVSQAURERS = (string)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "VSQAURERS");
                double tmpOPENPOS = (double)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "OPENPOS");
                string tmpOPPOSRS = (string)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "OPPOSRS");
                if (tmpENDRS == 0)
                {
                    MessageHelper.Show("End Slab Rate Cannot be Zero", "Error");
                    GrConNormalBrok.CurrentColumn = GrConNormalBrok.Columns["Endrs"];
                }
                else if (tmpENDRS < tmpSTARTS)
                {
                    MessageHelper.Show("End Slab Rate Cannot be Less than Start Slab Rate", "Error");
                    GrConNormalBrok.CurrentColumn = GrConNormalBrok.Columns["Endrs"];
                }
                else if (tmpENDRS > MAXLIMITRS)
                {
                    MessageHelper.Show("End Slab Rate Cannot be Greater than 9999999.9999", "Error");
                    GrConNormalBrok.CurrentColumn = GrConNormalBrok.Columns["Endrs"];
                }
                else if (tmpBROKRATE < 0)
                {
                    MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero", "Error");
                    GrConNormalBrok.CurrentColumn = GrConNormalBrok.Columns["Endrs"];
                }
                else
                {
                    loBrowse22.Add(new Model.GetNormalBrokerageDetails()
                    {
                        STARTS = 0.0001,
                        ENDRS = 0,
                        BROKRATE = 0,
                        BROKRS = "Rs.",
                        DSQUARE = 0,
                        DSQRS = "Rs.",
                        VSQUARE = 0,
                        VSQAURERS = "Rs.",
                        OPENPOS = 0,
                        OPPOSRS = "Rs.",
                    });

                    // Rebinding and committing before moving to the last row ensures the new row
                    // exists when its start is written.
                    GrConNormalBrok.ItemsSource = loBrowse22;
                    GrConNormalBrok.View.CommitEditing();
                    grVwNormalBrok.MoveLastRow();
                    GrConNormalBrok.SetCellValue(GrConNormalBrok.View.FocusedRowHandle, "STARTS", tmpENDRS + 0.0001);
                    GrConNormalBrok.CurrentColumn = GrConNormalBrok.Columns["ENDRS"];
                }
            }
        }
        /// <summary>
        /// Runs when the field named "Opposrs" changes in add or edit mode. It applies the row
        /// checks with a rate above zero. If the row ends below MAXLIMITRS, it appends the next
        /// slab starting at end plus 0.0001.
        /// </summary>
        private void grVwNormalBrok_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            string tmpField = e.Column.FieldName;
            if (tmpField == "Opposrs")
            {
                if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
                {
                    double tmpSTARTS = (double)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "STARTS");
                    double tmpENDRS = (double)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "ENDRS");
                    double tmpBROKRATE = (double)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "BROKRATE");
                    string tmpBROKRS = (string)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "BROKRS");
                    double tmpDSQUARE = (double)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "DSQUARE");
                    string tmpDSQRS = (string)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "DSQRS");
                    double tmpVSQUARE = (double)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "VSQUARE");
                    string tmpVSQAURERS = (string)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "VSQAURERS");
                    double tmpOPENPOS = (double)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "OPENPOS");
                    string tmpOPPOSRS = (string)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "OPPOSRS");
                    if (tmpENDRS == 0)
                    {
                        MessageHelper.Show("End Slab Rate Cannot be Zero", "Error");
                        GrConNormalBrok.CurrentColumn = GrConNormalBrok.Columns["Endrs"];
                        return;
                    }
                    if (tmpENDRS < tmpSTARTS)
                    {
                        MessageHelper.Show("End Slab Rate Cannot be Less than Start Slab Rate", "Error");
                        GrConNormalBrok.CurrentColumn = GrConNormalBrok.Columns["Endrs"];
                        return;
                    }
                    if (tmpENDRS > MAXLIMITRS)
                    {
                        MessageHelper.Show("End Slab Rate Cannot be Greater than 9999999.9999", "Error");
                        GrConNormalBrok.CurrentColumn = GrConNormalBrok.Columns["Endrs"];
                        return;
                    }
                    if (tmpBROKRATE <= 0)
                    {
                        MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero", "Error");
                        GrConNormalBrok.CurrentColumn = GrConNormalBrok.Columns["Brokrate"];
                        return;
                    }
                    // A row ending at the limit is the final slab, so no further row is added.
                    if (tmpENDRS != MAXLIMITRS)
                    {
                        loBrowse22.Add(new Model.GetNormalBrokerageDetails()
                        {
                            STARTS = 0.0001,
                            ENDRS = 0,
                            BROKRATE = 0,
                            BROKRS = "Rs.",
                            DSQUARE = 0,
                            DSQRS = "Rs.",
                            VSQUARE = 0,
                            VSQAURERS = "Rs.",
                            OPENPOS = 0,
                            OPPOSRS = "Rs.",
                        });

                        GrConNormalBrok.ItemsSource = loBrowse22;
                        GrConNormalBrok.View.CommitEditing();
                        grVwNormalBrok.MoveLastRow();
                        GrConNormalBrok.SetCellValue(GrConNormalBrok.View.FocusedRowHandle, "STARTS", tmpENDRS + 0.0001);
                        GrConNormalBrok.CurrentColumn = GrConNormalBrok.Columns["ENDRS"];
                    }
                }
            }
        }
        /// <summary>
        /// Appends a slab after the focused row when it passes the checks (non-zero end, end not
        /// below start, end within MAXLIMITRS, rate above zero). It then writes the saved end back
        /// into the previous row and sets the new row's start to that end plus 0.0001.
        /// </summary>
        private void CreateRow()
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                double tmpSTARTS = (double)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "STARTS");
                double tmpENDRS = (double)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "ENDRS");
                double tmpBROKRATE = (double)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "BROKRATE");
                string tmpBROKRS = (string)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "BROKRS");
                double tmpDSQUARE = (double)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "DSQUARE");
                string tmpDSQRS = (string)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "DSQRS");
                double tmpVSQUARE = (double)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "VSQUARE");
                string tmpVSQAURERS = (string)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "VSQAURERS");
                double tmpOPENPOS = (double)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "OPENPOS");
                string tmpOPPOSRS = (string)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "OPPOSRS");
                if (tmpENDRS == 0)
                {
                    MessageHelper.Show("End Slab Rate Cannot be Zero", "Error");
                    GrConNormalBrok.CurrentColumn = GrConNormalBrok.Columns["Endrs"];
                }
                else if (tmpENDRS < tmpSTARTS)
                {
                    MessageHelper.Show("End Slab Rate Cannot be Less than Start Slab Rate", "Error");
                    GrConNormalBrok.CurrentColumn = GrConNormalBrok.Columns["Endrs"];
                }
                else if (tmpENDRS > MAXLIMITRS)
                {
                    MessageHelper.Show("End Slab Rate Cannot be Greater than 9999999.9999", "Error");
                    GrConNormalBrok.CurrentColumn = GrConNormalBrok.Columns["Endrs"];
                }
                else if (tmpBROKRATE <= 0)
                {
                    MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero", "Error");
                    GrConNormalBrok.CurrentColumn = GrConNormalBrok.Columns["Endrs"];
                }
                else
                {
                    GrConNormalBrok.View.CommitEditing();
                    llNewRow = true;
                    loBrowse22.Add(new Model.GetNormalBrokerageDetails()
                    {
                        STARTS = 0.0001,
                        ENDRS = 0,
                        BROKRATE = 0,
                        BROKRS = "Rs.",
                        DSQUARE = 0,
                        DSQRS = "Rs.",
                        VSQUARE = 0,
                        VSQAURERS = "Rs.",
                        OPENPOS = 0,
                        OPPOSRS = "Rs.",
                    });
                GrConNormalBrok.View.CommitEditing();                   
                    
                GrConNormalBrok.ItemsSource = loBrowse22;
                    GrConNormalBrok.View.CommitEditing();
                    grVwNormalBrok.MoveLastRow();
                    // Moving back one row reaches the row that was validated, so its end is
                    // rewritten with the value read before the append.
                    grVwNormalBrok.MovePrevRow();
                    GrConNormalBrok.SetCellValue(GrConNormalBrok.View.FocusedRowHandle, "ENDRS", tmpENDRS);
                    grVwNormalBrok.MoveLastRow();
                    GrConNormalBrok.SetCellValue(GrConNormalBrok.View.FocusedRowHandle, "STARTS", tmpENDRS + 0.0001);
                    GrConNormalBrok.CurrentColumn = GrConNormalBrok.Columns["ENDRS"];
                }
            }
        }
        /// <summary>
        /// Handles Tab and Enter in the slab grid. At the last cell of the last row a new slab is
        /// created unless that row already ends at MAXLIMITRS. Tab elsewhere above the last row
        /// commits the edit and carries the end forward to the next row's start. Nothing happens
        /// while the view has a validation error.
        /// </summary>
        private void grVwNormalBrok_PreviewKeyPressed(object sender, AppControls.PreviewKeyPressedArgs e)
        {
            var view = sender as TableView;
            var grid = view.Grid;
            if (ShouldCreateNewRow(grid, view, e.KeyEventArgs) && view.ValidationError == null)
            {
                if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
                {
                    double tmpSTARTS = (double)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "STARTS");
                    double tmpENDRS = (double)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "ENDRS");
                    // A row ending at the limit closes the table, so no new row is added.
                    if (tmpENDRS != MAXLIMITRS)
                    {
                        CreateRow();
                        view.MoveLastRow();
                        grid.CurrentColumn = grid.Columns[0];
                    }
                }
            }
            else if (ShouldChangeNextRowStarts(grid, view, e.KeyEventArgs) && view.ValidationError == null)
            {
                if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
                {
                    GrConNormalBrok.View.CommitEditing();
                    double tmpSTARTS = (double)GrConNormalBrok.GetCellValue(GrConNormalBrok.View.FocusedRowHandle, "STARTS");
                    double tmpENDRS = 0;
                    if (e.KeyEventArgs.Key == Key.Return || e.KeyEventArgs.Key == Key.Tab)
                    {
                        tmpENDRS = (double)(double.Parse((GrConNormalBrok.GetFocusedRowCellValue("ENDRS")).ToString()));
                        // When the edited end reaches the limit, the following rows are removed
                        // from the bound collection and focus returns to the first row.
                        if (tmpENDRS == MAXLIMITRS)
                        {
                            GrConNormalBrok.View.CommitEditing();
                            grVwNormalBrok.MoveNextRow();
                            ObservableCollection<Model.GetNormalBrokerageDetails> loBrowse = new ObservableCollection<Model.GetNormalBrokerageDetails>();
                            int tmpVisibleRows = GrConNormalBrok.VisibleRowCount;
                            int tmpIndex = grVwNormalBrok.FocusedRowHandle;
                            // On each pass the row at the focused handle is removed from
                            // loBrowse22.
                            for (int i = tmpIndex; i <= tmpVisibleRows; i++)
                            {
                                loBrowse22.Remove(GrConNormalBrok.GetRow(tmpIndex) as Model.GetNormalBrokerageDetails);
                            }
                            GrConNormalBrok.RefreshData();
                            grVwNormalBrok.MoveFirstRow();
                        }
                        else
                        {
                            GrConNormalBrok.View.CommitEditing();
                            grVwNormalBrok.MoveNextRow();
                            // The next row's start becomes this end plus 0.0001; focus then
                            // returns to the edited row and advances one cell.
                            GrConNormalBrok.SetCellValue(GrConNormalBrok.View.FocusedRowHandle, "STARTS", tmpENDRS + 0.0001);
                            grVwNormalBrok.MovePrevRow();
                            grVwNormalBrok.MoveNextCell();
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Should Change Start of Next Row Or Not
        /// </summary>
        /// <param name="grid"></param>
        /// <param name="view"></param>
        /// <param name="e"></param>
        /// <returns></returns>
        private bool ShouldChangeNextRowStarts(GridControl grid, TableView view, KeyEventArgs e)
        {
            return view.FocusedRowHandle != grid.VisibleRowCount - 1
                   && grid.CurrentColumn.Visible
                   && e.Key == System.Windows.Input.Key.Tab;
        }
        /// <summary>
        /// Should Create New Row Or Not
        /// </summary>
        /// <param name="grid"></param>
        /// <param name="view"></param>
        /// <param name="e"></param>
        /// <returns></returns>
        private bool ShouldCreateNewRow(GridControl grid, TableView view, KeyEventArgs e)
        {
            if (grid.CurrentColumn == null)
            {
                return false;
            }
            return view.FocusedRowHandle == grid.VisibleRowCount - 1
                    && grid.CurrentColumn.Visible
                    && grid.CurrentColumn.VisibleIndex == view.VisibleColumns.Count - 1
                    && (e.Key == System.Windows.Input.Key.Tab || e.Key == System.Windows.Input.Key.Return);
        }
        #endregion
        #region Events
        /// <summary>
        /// Handles report output by user state. A window preview builds the report from the
        /// unzipped XML, with the code range "A|B" as a hidden filter unless "entire" is ticked.
        /// Printer, File and Dos Preview hand the zip to PrintFactory with mode 1, 2 and 4
        /// respectively.
        /// </summary>
        private void mDos_GetDosNormalBrokerageCompleted(object sender, ReportDataProxy.GetDosNormalBrokerageCompletedEventArgs e)
        {
            // Detaching first keeps a later request on the same client from running this handler
            // twice.
            mDos.GetDosNormalBrokerageCompleted -= mDos_GetDosNormalBrokerageCompleted;
            IsLoading = false;
            if (e.UserState.Equals("Window Preview"))
            {
                String tWhere = string.Empty;
                if (usrReportNormalBrokerage.chkEntAcc.IsChecked == false )
                {
                    tWhere = usrReportNormalBrokerage.cboBrokA.Text + "|" + usrReportNormalBrokerage.cboBrokB.Text;
                }
                if (!DeCompressor.ErrorHandle(e.Error)) return;
                DeCompressor.UnZipFile(e.Result, ".xml", false);
                NormalBrokerageReport report = new NormalBrokerageReport();
                report.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                report.Parameters["pcTelnoFen"].Visible = false;
                report.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                report.Parameters["lcFinancialYear"].Visible = false;
                report.Parameters["lcFilterString"].Visible = false;
                report.Parameters["lcFilterString"].Value = tWhere;
                report.Parameters["lcOptionType"].Value = lcOptionType; 
                // The XML parameter is the zip name with ".zip" removed, so "data.zip" becomes
                // "data".
                report.Parameters["IMXMLFile"].Value = e.Result.ZipName.Replace(".zip", "");
                new ReportModel(report, this);
            }
            else if (e.UserState.Equals("Dos Preview") | e.UserState.Equals("File") | e.UserState.Equals("Printer"))
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    int tmpi = e.UserState.Equals("File") ? 2 : (e.UserState.Equals("Printer") ? 1 : 4);
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, tmpi, null, true);
                }
            }
        }
        /// <summary>
        /// Binds browse rows to the browse window. For "Browse" it sets the report code by mode and
        /// adds the browse tab only if none with that title exists. For "Excel" it clears any
        /// filter and exports the whole grid.
        /// </summary>
        void mClient_GetNormalBrokerageBrowseCompleted(object sender, GetNormalBrokerageBrowseCompletedEventArgs e)
        {
            mClient.GetNormalBrokerageBrowseCompleted -= mClient_GetNormalBrokerageBrowseCompleted;
            mListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mListContainer))
            {
                loNormalBrowse = DeCompressor.Execute<List<Model.GetNormalBrokerageBrowse>>(mListContainer[0].ListItem);
                IsLoading = false;
                mSearchBox.GridControl.ShowLoadingPanel = false;
                mSearchBox.GridControl.ItemsSource = loNormalBrowse;
                mSearchBox.ItemsSource = loNormalBrowse;
                if (e.UserState.Equals("Browse"))
                {
                    mSearchBox.GridControl.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    // Report code "363" is used for NORMAL and "364" for device mode.
                    mSearchBox.SetReportCode(lcOptionType == "NORMAL" ? "363" : "364");
                    if (!ContainsTab(string.Format("{0}-Browse Window", TitleHint)))
                    {
                        AddTabItem(mSearchBox, String.Format("{0}-Browse Window", TitleHint));
                        mSearchBox.GridControl.Focus();
                    }                    
                }
                else if (e.UserState.Equals("Excel"))
                {
                    mSearchBox.GridControl.FilterString = string.Empty;
                    string filename = "Normal Brokerage Accounts Master Details For F.Y." + CurrentCompany.FinancialYear;
                    // Column names and colors are pipe-separated and paired by position: BROKNAME
                    // is Cyan and BROKDEFAULT is Yellow.
                    string Exceptionalcolvalue = "BROKNAME|BROKDEFAULT|";
                    string ExceptionalcolColor = "Cyan|Yellow|";
                    string returnValue = TalteTra.ExportToExcel.ExportDataGrid(mSearchBox.GridControl,
                                                            lcOptionType == "NORMAL" ? "NormalBrokerage" : "NormalDeviceBrokerage",
                                                            lcOptionType == "NORMAL" ? "NormalBrokerage" : "NormalDeviceBrokerage",
                                                            filename, CurrentCompany.Telnofen, Exceptionalcolvalue, ExceptionalcolColor,
                                                            AppResources.XLVersion);
                    // A non-empty return from the export is shown to the user.
                    if (!string.IsNullOrWhiteSpace(returnValue))
                        MessageHelper.Show(returnValue, "Excel");
                }
            }
        }
        /// <summary>
        /// Handles every view call attached through FillRecords or FetchingRecord. It applies
        /// role-based toolbar buttons and the percentage cap, then routes on the user state. Browse
        /// and Excel fill the browse grid, Search fills the lookup and slab grid, and Normal and
        /// Fetching fill the form and slabs.
        /// </summary>
        void mClient_GetNormalBrokerageViewCompleted(object sender, GetNormalBrokerageViewCompletedEventArgs e)
        {
            ((MasterServiceClient)sender).GetNormalBrokerageViewCompleted -= mClient_GetNormalBrokerageViewCompleted;
            // The loading panel is hidden up front and again at the end, whatever the outcome.
            mListContainer = null;
            mSearchBox.GridControl.ShowLoadingPanel = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mListContainer))
            {
                string tmpCalledFor = e.UserState.ToString();
                RolesDet = e.RoleButton;
                Helper.RoleButton(crud, RolesDet);
                loNormalBrok = DeCompressor.Execute<List<Model.GetNormalBrokerage>>(mListContainer[0].ListItem);
                if (tmpCalledFor != "Search")
                {
                    // The record count is updated only when rows came back, so an empty result
                    // keeps the previous count. Only "Normal" loads rebuild the pager.
                    if (loNormalBrok.Count > 0)
                        ln_MaxRecNo = e.vCount;
                    if (tmpCalledFor == "Normal")
                    {
                        myPager.InitializePager(ln_MaxRecNo);
                    }
                }
                // The cap returned with each load replaces the value ValidateControls checks
                // against.
                lnMaxBrokAllowed = Convert.ToDouble(e.vMaxBrok);
                if (e.UserState.Equals("Browse"))
                {
                    mSearchBox.GridControl.ItemsSource = loNormalBrok;
                }
                else if (e.UserState.Equals("Excel"))
                {
                    mSearchBox.GridControl.ItemsSource = loNormalBrok;
                }
                else if (e.UserState.Equals("Search"))
                {
                    lkpNrmlBrokCode.ItemsSource = DeCompressor.Execute<List<Model.GetNormalBrokerage>>(mListContainer[0].ListItem);
                    lkpNrmlBrokCode.PopupWidth = 360;
                    lkpNrmlBrokCode.PopupHeight = 440;

                    loBrowseData = (DeCompressor.Execute<List<Model.GetNormalBrokerageDetails>>(mListContainer[1].ListItem));
                    ObservableCollection<Model.GetNormalBrokerageDetails> loBrowse = new ObservableCollection<Model.GetNormalBrokerageDetails>(loBrowseData);
                    loBrowse22 = loBrowse;
                    GrConNormalBrok.ItemsSource = loBrowse22;

                    if (loNormalBrok.Count > 0)
                    {
                        this.LayoutRoot.DataContext = loNormalBrok[0];
                        ctxtBrokCode.Text = loNormalBrok[0].BROKCODE;
                    }
                    Dispatcher.BeginInvoke((() => { lkpNrmlBrokCode.Focus(); }));

                }
                else
                {
                    if (loNormalBrok.Count > 0)
                    {
                        this.LayoutRoot.DataContext = loNormalBrok[0];
                        ctxtBrokCode.Text = loNormalBrok[0].BROKCODE;
                        // The default checkbox mirrors BROKDEFAULT: "Y" ticks it and any other
                        // value clears it.
                        if (loNormalBrok[0].BROKDEFAULT == "Y")
                        {
                            chkSetDefault.IsChecked = true;
                        }
                        else
                        {
                            chkSetDefault.IsChecked = false;
                        }
                        if (lcOptionType == "NORMAL")
                            cbDevice.SelectedIndex = 1;
                    }
                    // Slab rows are read only when the container holds a second list.
                    if (mListContainer.Count() > 1)
                    {
                        IsLoading = false;
                        loBrowseData = (DeCompressor.Execute<List<Model.GetNormalBrokerageDetails>>(mListContainer[1].ListItem));
                        ObservableCollection<Model.GetNormalBrokerageDetails> loBrowse = new ObservableCollection<Model.GetNormalBrokerageDetails>(loBrowseData);
                        loBrowse22 = loBrowse;
                        GrConNormalBrok.ItemsSource = loBrowse22;
                    }
                }
            }
            IsLoading = false;
            mSearchBox.GridControl.ShowLoadingPanel = false;
        }
        /// <summary>
        /// Handles save and delete results. An error re-enables the pager and cancels the
        /// transaction. On success, after the user confirms, the row menu is removed and the next
        /// step depends on the action: a delete reloads, an insert stays in add mode with a cleared
        /// form, and an update returns to view mode.
        /// </summary>
        void mClient_GetNormalBrokerageUpdateCompleted(object sender, GetNormalBrokerageUpdateCompletedEventArgs e)
        {
            mClient.GetNormalBrokerageUpdateCompleted -= mClient_GetNormalBrokerageUpdateCompleted;
            IsLoading = false;
            if (e.Error != null)
            {
                MessageHelper.Show(e.Error);
                myPager.IsEnabled = true;
                crud.CancelTransaction();
            }
            else
            {

                // The message uses the stored state, for example "Record Inserted Successfully".
                AppControls.ErrorWindow.Result result = MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully");
                if (result == AppControls.ErrorWindow.Result.Ok)
                {
                    grVwNormalBrok.RowCellMenuCustomizations.Remove(addRowItem);
                    grVwNormalBrok.RowCellMenuCustomizations.Remove(deleteRowItem);
                    if (CurrCRUDState.ToString() == "Deleted")
                    {
                        FillRecords("Normal", false, "", "");
                        myPager.IsEnabled = true;
                        Helper.RoleButton(crud, RolesDet);
                        crud.CommitTransaction();
                    }
                    else if (CurrCRUDState.ToString() == "Inserted")
                    {
                        // After an insert the menu items are attached again, right after their
                        // removal above, so the next record can be entered straight away.
                        addRowItem.ItemClick -= new ItemClickEventHandler(addRowItem_ItemClick);
                        deleteRowItem.ItemClick -= new ItemClickEventHandler(deleteRowItem_ItemClick);
                        addRowItem.ItemClick += new ItemClickEventHandler(addRowItem_ItemClick);
                        deleteRowItem.ItemClick += new ItemClickEventHandler(deleteRowItem_ItemClick);
                        grVwNormalBrok.RowCellMenuCustomizations.Add(addRowItem);
                        grVwNormalBrok.RowCellMenuCustomizations.Add(deleteRowItem);
                        
                        ClearControls();
                        EnableDisableControls(false);
                        crud.CancelTransaction();
                        ntxtMinTotalBrokerage.Text = "0";
                        ntxtMinBrokerage.Text = "0";
                        ntxtMaxOrderBrokerage.Text = "0";
                        ntxtFARContractBrokerage.Text = "0";
                        ntxtMinimumorderpercentage.Text = "0";
                        ntxtFomaxbrok.Text = "0";
                        ntxtTotalContractbrok.Text = "0";
                        ctxtBrokCode.Text = "";
                        Dispatcher.BeginInvoke(new System.Action(() => { ctxtBrokCode.Focus(); }));
                    }
                    else
                    {
                        // After an update the form becomes read-only, the pager comes back and the
                        // transaction is committed.
                        EnableDisableControls(true);
                        myPager.IsEnabled = true;
                        crud.CommitTransaction();
                    }
                }
            }
        }
        #endregion Events
        /// <summary>
        /// Any mode other than "NORMALDEVICE", including an empty one, gives the plain title.
        /// </summary>
        public string GetTitle()
        {
            return lcOptionType == "NORMAL" ? "Normal Brokerage" : lcOptionType == "NORMALDEVICE" ? "Normal Device Brokerage" : "Normal Brokerage";
        }
        /// <summary>
        /// Control focused by default when the screen opens.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return this.ctxtBrokCode;
            }
        }
        /// <summary>
        /// Aborts any open service clients and detaches their handlers, then unwires control events
        /// and releases references. It leaves the control unusable, so it belongs at the end of the
        /// screen's life.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                // Aborting before detaching drops any request still in flight on the current
                // client.
                mClient.Abort();
                mClient.GetNormalBrokerageUpdateCompleted -= mClient_GetNormalBrokerageUpdateCompleted;
                mClient.GetNormalBrokerageViewCompleted -= mClient_GetNormalBrokerageViewCompleted;
                mClient.GetNormalBrokerageBrowseCompleted -= mClient_GetNormalBrokerageBrowseCompleted;
                mClient = null;
            }
            if (mDos != null)
            {
                mDos.Abort();
                mDos.GetDosNormalBrokerageCompleted -= mDos_GetDosNormalBrokerageCompleted;
                mDos = null;
            }

            

            #region Events Unwire
            addRowItem.ItemClick -= new ItemClickEventHandler(addRowItem_ItemClick);
            deleteRowItem.ItemClick -= new ItemClickEventHandler(deleteRowItem_ItemClick);
            myPager.PagerIndexChanged -= new MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            lkpNrmlBrokCode.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(lkpNrmlBrokCode_PopupClosed);
            cbMiniApplicability.KeyDown -= new KeyEventHandler(cbMiniApplicability_KeyDown);
            cbMiniApplicability.PopupOpened -= new RoutedEventHandler(cbMiniApplicability_PopupOpened);
            cbDevice.KeyDown -= new KeyEventHandler(cbDevice_KeyDown);
            cbDevice.PopupOpened -= new RoutedEventHandler(cbDevice_PopupOpened);
            grVwNormalBrok.HiddenEditor -= new DevExpress.Xpf.Grid.EditorEventHandler(grVwNormalBrok_HiddenEditor);
            grVwNormalBrok.ShowingEditor -= new DevExpress.Xpf.Grid.ShowingEditorEventHandler(grVwNormalBrok_ShowingEditor);
            grVwNormalBrok.CellValueChanged -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grVwNormalBrok_CellValueChanged);
            this.Loaded -= new RoutedEventHandler(UserControl_Loaded);
            #endregion Events Unwire

            #region Variables Null
            loMinApp = null;
            loDevice = null;
            mListContainer = null;
            loBrowseData = null;
            lcList = null;
            loNormalBrowse = null;
            loNormalBrok = null;            
            // Numeric state is zeroed, including MAXLIMITRS, since the instance is not reused
            // after disposal.
            MAXLIMITRS = lnMaxBrokAllowed = 0;
            ln_RecNo = CurrentRecordNumber = ln_MaxRecNo = 0;
            lcBrokCode = lcFinancialYear = lcFirmumber = CurrCRUDState = lcBrokdetail = null;
            llNewRow = Search = false;
            lcBrokcode = lcBrokname = lcBrokdefault = lcMinbothside = lcSql = lcOowncode = lcDevice = lcMainString = lcOrderBy = lcUDS_String = lcFilterCriteria = null;
            lo_MsgStr = lcStartrs = lcEndrs = lcBrokrate = lcBrokrs = lcDailysquareoff = lcDailysquarers = lcSettlesquareoff = lcSettlesquarers = lcOpenposition = lcOpenpositionrs = lcRowid = null;
            #endregion
            #region Report Events
            if (mSearchBox != null)
            {
                mSearchBox.GridRowDoubleClicked -= mSearchBox_GridDoubleClickHandler;
                mSearchBox.GridEnterClicked -= mSearchBox_GridEnterClicked;
            }
            if (this.usrReportNormalBrokerage != null)
            {
                this.usrReportNormalBrokerage.OkClickEvent -= usrReportNormalBrokerage_OkClickEvent;
            }
            if (dxWindow != null)
            {
                dxWindow.Closed -= new EventHandler(dxBillPrint_Closed);
            }
            #endregion
            dxWindow = null;
            _PrintOptionsSC = null;
            loBrowse22 = null;
            mSearchBox = null;
            usrReportNormalBrokerage = null;
            addRowItem = null;
            deleteRowItem = null;
            _CurrCRUDControl = null;
            documentPreview = null;
            loBrs = null;
            loDrs = null;
            loSrs = null;
            loOrs = null;
            LayoutRoot = null;
            this.DataContext = null;
            this.Content = null;
        }
        /// <summary>
        /// Fills the shortcut-key help grid with the toolbar's key bindings. Only Add, Edit and
        /// Delete carry an STr4 code.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> tbl = new List<tbllds>();
            tbl.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "JOBBINGADD" });
            tbl.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "JOBBINGEDIT" });
            tbl.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "JOBBINGDEL" });
            tbl.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            tbl.Add(new tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            tbl.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            tbl.Add(new tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            tbl.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            tbl.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            ShortcutKeyInfo.FillGrid(tbl);
        }
        /// <summary>
        /// Row type for the minimum-applicability combo, holding one of the values set in PageLoad.
        /// </summary>
        public class GetMinApplicability
        {
            public string APPLICABILITY { get; set; }
        }
        /// <summary>
        /// Row type for the device combo, holding one of the names set in PageLoad.
        /// </summary>
        public class GetBrokDevice
        {
            public string DEVICE { get; set; }
        }
    }
}
