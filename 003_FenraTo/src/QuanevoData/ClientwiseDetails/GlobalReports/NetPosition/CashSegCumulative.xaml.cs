using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Printing;
using Model;
using Microsoft.Win32;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Timers;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Threading;
using System.ServiceModel;
using DevExpress.Xpf.Grid;
using FenraTo.CustomControl;

using System.Security.Cryptography.X509Certificates;



namespace FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.NetPosition
{
    public partial class CashSegCumulative : AppControls.BaseControl, IBaseControl
    {
        /// <summary>
        /// Static, so one handler is shared by every instance of this control. It stays null until
        /// something assigns it, so callers must check for null before invoking it.
        /// </summary>
        public static Action<DashBoardForms, PageStatus> UpdateTabIndicator;

        #region Declaration

        /// <summary>
        /// The menu option this report runs for; SelectionCriteria, GridColumGenerator and the
        /// print paths branch on it. The dashboard sets it after construction.
        /// </summary>
        public string OptionType = string.Empty;
        public bool IsDashBoard = false;



        /// <summary>
        /// Null until it is loaded, so code must not enumerate it before then.
        /// </summary>
        List<Booktype> _BookType = null;

        Uploader objUploader = null;

        private string[] _Exchanges = null;
        private string[] _Values = null;

        // The selection criteria and the filters SelectionCriteria builds from the controls; the
        // dashboard and the print window (CashSegmentCumulativeFile) read them.
        public CashSegmentClientEntitySC objClientListCriteria = null;
        internal CashSegmentClientEntitySC lnCashSegmentClientEntitySC = new CashSegmentClientEntitySC();
        public string _ClientFilter = string.Empty;
        internal string tcExchangeCode = string.Empty, tcBookType = string.Empty, tcFirmFilter = string.Empty,
            tcProductfilter = string.Empty, tcScripFilter = string.Empty;
        internal int tnEntireExchange = 0, tnBookType = 0, tnIgnoreFirmnumber = 0, tnIgnoreexchange = 0, tnMarkethistory = 0;
        private int lnSettlementfrom = 0, lnSettlementto = 0;
        private string BookTypeName = string.Empty, BookTypeSelected = string.Empty, SelectedText = string.Empty,
            lcBooktypeSel = string.Empty, lcProductSel = string.Empty;
        private bool ClientFilterAlredyAssigned = false;
        private bool IsBrowseClick = false;
        private bool? PageSkip = false;

        // The column layout GridColumGenerator picks for the option, one pipe-separated entry per column.
        private string lcFieldHeader = string.Empty, lcFieldName = string.Empty, lcColumnVisible = string.Empty,
            lcColumnWidth = string.Empty, lcDataType = string.Empty, lcColumnSummary = string.Empty;
        private string lcReportHeading = string.Empty, lcReportName = string.Empty, lcXmlfile = string.Empty;

        internal List<getClientlisttable> listClients = null;
        private List<CashSegmentCumulativeSC> listNetFinalDel = null;
        private List<getArbitrageCashDerivative> listNetFinalDel1 = null;
        private List<CashTransactionSegSC> listTransFinalDel = null;
        private List<ModelValtetoScheduler> mScheduledList = new List<ModelValtetoScheduler>();
        private byte[] mResult = null;

        private SearchBox grdColumnGenerate = null, mBROWGenrater = null;
        private CashSegCumulative _frmZoom = null;
        internal FenraTo.CustomControl.DuplexExportStatus DuplexExpStatus = null;
        private FenraTo.QueryDataProxy.QuanevoDataServiceClient objClient = null;
        private FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;
        private FenraTo.iTradeProxy.iTradeServiceClient _proxyItrade = null;
        private App app = (App)Application.Current;
        private List<EmailLogGrid> _EmailLogStatus = null;
        private FenraTo.ReportProgressDuplexProxy.ReportProgressServiceClient _ReportProgressDuplexProxy = null;

        #endregion

        #region writing Progressbar

        public delegate void WritingProgressHandler();
        /// <summary>
        /// Null while nothing is subscribed, so raise it only after a null check.
        /// </summary>
        public event WritingProgressHandler WritingProgress;

        internal FenraTo.CustomControl.PrintLoader _PrintTruckLoader;


        /// <summary>
        /// An auto-property that starts at zero for each new instance.
        /// </summary>
        private int _Counter
        {
            get;
            set;
        }

        #endregion writing Progressbar

        public CashSegCumulative(bool tlDashBoard) : this(string.Empty, tlDashBoard)
        {
        }

        public CashSegCumulative(string tcOptionType, bool tlDashBoard)
        {
            InitializeComponent();
            IsDashBoard = tlDashBoard;
            OptionType = tcOptionType;
            if (!string.IsNullOrEmpty(OptionType))
                GridColumGenerator();
        }

        /// <summary>
        /// All filter inputs of the screen are switched together, as EnableZoomControls does on the
        /// zoom form.
        /// </summary>
        void EnableControls(bool llStatus1)
        {
            cbcExchange.IsEnabled = llStatus1;
            cbcBookType.IsEnabled = llStatus1;
            spnSettlement.IsEnabled = llStatus1;
            spnSettleTo.IsEnabled = llStatus1;
            cbcFirm.IsEnabled = llStatus1;
            cboProduct.IsEnabled = llStatus1;
            ddpFromDate.IsEnabled = llStatus1;
            ddpToDate.IsEnabled = llStatus1;
            ddpMktDate.IsEnabled = llStatus1;
            leAccCode.IsEnabled = llStatus1;
            txtAccName.IsEnabled = llStatus1;
        }

        /// <summary>
        /// Shows the chosen client's code and name, as the dashboard fills them.
        /// </summary>
        private void SetClientcode(getClientlisttable _Client, bool tlFocus)
        {
            leAccCode.EditValue = _Client.OOWNCODE;
            txtAccName.EditValue = _Client.FIBSACCT;
            if (tlFocus) leAccCode.Focus();
        }

        /// <summary>
        /// The client list GetClientList asked for fills the account lookup.
        /// </summary>
        void objClient_getCashSegClientListCompleted(object sender, FenraTo.QueryDataProxy.getCashSegClientListCompletedEventArgs e)
        {
            objClient.getCashSegClientListCompleted -= new EventHandler<FenraTo.QueryDataProxy.getCashSegClientListCompletedEventArgs>(objClient_getCashSegClientListCompleted);
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<getClientlisttable>>(e.Result, out listClients, false, "", ""))
            {
                leAccCode.ItemsSource = listClients;
                leAccCode.IsEnabled = true;
            }
        }

        void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
            IsLoading = false;
            MessageHelper.Show(e.Message, "Error");
        }

        /// <summary>
        /// The browse window shows the columns GridColumGenerator chose for the option.
        /// </summary>
        private void GridBrowseWindow()
        {
            mBROWGenrater.SearchTitle = GetTitle() + " - Browse Window";
            mBROWGenrater.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, mBROWGenrater.GridControl, "", false, "", "");
        }

        /// <summary>
        /// Closes every tab but the screen's own, as the dashboard's other tabs do.
        /// </summary>
        public void ClearZoomWindows()
        {
            if (TabControl.Items.Count > 1)
            {
                int count = TabControl.Items.Count;
                for (int i = 1; i < count; i++)
                {
                    DXTabItem tab = (DXTabItem)TabControl.Items[i];
                    if (tab != null)
                    {
                        var child = tab.Content as BaseControl;
                        if (child != null && child.GetType().Name != "CashSegCumulative")
                        {
                            child.Dispose();
                            tab.Content = null;
                        }
                    }
                }
                for (int i = count - 1; i > 0; i--)
                    TabControl.Items.RemoveAt(i);
            }
        }

        /// <summary>
        /// The print window hands over the downloaded report data; Generatereport builds the report.
        /// </summary>
        public void ShowReport(CashSegListParam _listParam, CashSegmentClientEntitySC _objCashSegmentFilterCriteria, ModTurnoverSC _objSpecParam, string FileExt, bool? tlPageSkip, string tcClientFilter)
        {
            PageSkip = tlPageSkip;
            Generatereport(_listParam, _objCashSegmentFilterCriteria, _objSpecParam, FileExt, tcClientFilter);
        }

        void CashSegCumulative_WritingProgress()
        {
            _PrintTruckLoader.ProgressValue++;
        }

        #region Commands (the action controls' functions)

        /// <summary>
        /// Checks the filters as the other cumulative screens do, then loads the grid.
        /// </summary>
        private void OkClick()
        {
            EnableControls(false);
            string lModuleName = string.Empty;
            Control lControl = null;
            if (string.IsNullOrWhiteSpace(cbcFirm.Text))
            { lModuleName = "Firm"; lControl = cbcFirm; }
            else if (string.IsNullOrWhiteSpace(cbcExchange.Text))
            { lModuleName = "Exchange"; lControl = cbcExchange; }
            else if (string.IsNullOrWhiteSpace(cboProduct.Text))
            { lModuleName = "Product"; lControl = cboProduct; }
            else if (string.IsNullOrWhiteSpace(cbcBookType.Text))
            { lModuleName = "Booktype"; lControl = cbcBookType; }

            if (lModuleName != "")
            {
                MessageHelper.Show(lModuleName + " cannot be left empty", "Message", lControl);
                grConCashSegCul.ItemsSource = null;
                EnableControls(true);
            }
            else if (Int32.Parse(spnSettlement.Text) > Int32.Parse(spnSettleTo.Text))
            {
                MessageHelper.Show("Settlement From No. cannot be greater than End No.", "Message", cbcFirm);
                grConCashSegCul.ItemsSource = null;
                EnableControls(true);
            }
            else if (!Helper.DateCheck(ddpFromDate, ddpToDate, CurrentCompany.Startdate, CurrentCompany.Enddate, ddpFromDate))
            {
                grConCashSegCul.ItemsSource = null;
                EnableControls(true);
            }
            else
                FinalCashSegmentCumul(OptionType, false);
        }

        private void RefreshClick()
        {
            FinalCashSegmentCumul(OptionType, false);
        }

        /// <summary>
        /// Print and mail go through the print window, which offers the outputs.
        /// </summary>
        private void PrintClick(bool tlZoom)
        {
            CashSegmentCumulativeFile _PrintWindow = new CashSegmentCumulativeFile(OptionType, this, cbcFirm.Text, cbcExchange.Text, cbcBookType.Text,
                cboProduct.Text, spnSettlement.Text, spnSettleTo.Text, ddpFromDate.DateTime, ddpToDate.DateTime, tcBookType, _ClientFilter);
            _PrintWindow.ShowDialog();
        }

        private void EmailClick(bool tlZoom)
        {
            PrintClick(tlZoom);
        }

        private void ExcelClick(bool tlZoom)
        {
            GridControl lGrid = tlZoom && _frmZoom != null ? _frmZoom.grConCashSegCul : grConCashSegCul;
            string fileName = TalteTra.ExportToExcel.ExportDataGrid(lGrid, "GlobalReport", "GlobalReport", GetTitle(), CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0);
            if (!string.IsNullOrWhiteSpace(fileName)) MessageHelper.Show(fileName, "Export Done");
        }

        private void InfoClick(bool tlZoom)
        {
            if (tlZoom && _frmZoom != null) _frmZoom.ShowShortcutKeyInfo = true;
            else ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Sets the screen up for OptionType (labels, default dates, a new criteria object) before
        /// the dashboard fills the filters.
        /// </summary>
        public void GetMethodtype()
        {
            SetDefaultValues();
        }

        /// <summary>
        /// Builds the criteria from the filters (SelectionCriteria) and asks for the rows, with the
        /// parameters the print window sends for the same option.
        /// </summary>
        public void FinalCashSegmentCumul(string tcOptionType, bool tlDashBoard, string tcClientCode = "")
        {
            try
            {
                if (!IsLoading) IsLoading = true;
                if (objClientListCriteria == null) objClientListCriteria = new CashSegmentClientEntitySC();
                if (!string.IsNullOrWhiteSpace(tcClientCode)) objClientListCriteria.OOWNCODE = tcClientCode;
                SelectionCriteria(tcOptionType);
                EnableControls(false);
                System.Globalization.CultureInfo lCulture = new System.Globalization.CultureInfo("en-GB");
                DateTime ldtFrom = DateTime.ParseExact(Helper.year4Dig(ddpFromDate.DisplayText), "dd/MM/yyyy", lCulture);
                DateTime ldtTo = DateTime.ParseExact(Helper.year4Dig(ddpToDate.DisplayText), "dd/MM/yyyy", lCulture);
                DateTime ldtMarket = DateTime.ParseExact(Helper.year4Dig(ddpMktDate.DisplayText), "dd/MM/yyyy", lCulture);
                grConCashSegCul.ItemsSource = null;
                objClient = ServiceFactory.CreateQuanevoDataClient();
                objClient.getCashSegmentDetailsCompleted += new EventHandler<FenraTo.QueryDataProxy.getCashSegmentDetailsCompletedEventArgs>(objClient_getCashSegmentDetailsCompleted);
                objClient.getCashSegmentDetailsAsync(tnEntireExchange, tnEntireExchange == 0 ? cbcExchange.Text : "", tnBookType, tnBookType == 0 ? tcBookType : "",
                    lnSettlementfrom, lnSettlementto, ldtFrom, ldtTo, tnIgnoreFirmnumber, objClientListCriteria.AngleSelection, 0, CurrentCompany.BackEnd,
                    string.Empty, string.Empty, tnIgnoreexchange, string.Empty, string.Empty, false, _ClientFilter, 0, tnMarkethistory, ldtMarket,
                    tcFirmFilter, tcProductfilter, tcScripFilter, tcOptionType, objClientListCriteria.EntireAccounts, string.Empty,
                    chkinclude.IsChecked.GetValueOrDefault(), chkpickup.IsChecked.GetValueOrDefault() ? 1 : 0);
            }
            catch (Exception e)
            {
                IsLoading = false;
                EnableControls(true);
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        void objClient_getCashSegmentDetailsCompleted(object sender, FenraTo.QueryDataProxy.getCashSegmentDetailsCompletedEventArgs e)
        {
            objClient.getCashSegmentDetailsCompleted -= new EventHandler<FenraTo.QueryDataProxy.getCashSegmentDetailsCompletedEventArgs>(objClient_getCashSegmentDetailsCompleted);
            IsLoading = false;
            EnableControls(true);
            if (!DeCompressor.ErrorHandle(e.Error, string.Empty)) return;
            if (OptionType == "ArbitrageO1672")
            {
                if (DeCompressor.Execute<List<getArbitrageCashDerivative>>(e.Result, out listNetFinalDel1))
                    grConCashSegCul.ItemsSource = listNetFinalDel1;
            }
            else if (DeCompressor.Execute<List<CashSegmentCumulativeSC>>(e.Result, out listNetFinalDel))
                grConCashSegCul.ItemsSource = listNetFinalDel;
        }

        void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
            IsLoading = false;
        }

        /// <summary>
        /// Per-client PDFs for the clients the print window listed: the report server writes them
        /// through the progress service, and the status tab follows each client.
        /// </summary>
        public void GenIndividualPDF(ModTurnoverSC _objSpecParam, List<EmailLogGrid> _objPDFClient, clsZipFile _ClientDet, string tcClFileName, string tcOptionType,
            CashSegListParam _listParam, int _EntireAccount, string tnReportOutput, bool _ShowDebitSSI, int _ShowPickup)
        {
            if (DuplexExpStatus == null) DuplexExpStatus = new FenraTo.CustomControl.DuplexExportStatus();
            AddTabItem(DuplexExpStatus, "Export Status");
            DuplexExpStatus.myFlipper.StartTimer();
            _EmailLogStatus = _objPDFClient;
            DuplexExpStatus.IntializeGrid(_objPDFClient);

            _ReportProgressDuplexProxy = ServiceFactory.CreateReportProgressServiceClient();
            _ReportProgressDuplexProxy.getCashSegmentDetailsPDFCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_ReportProgressDuplexProxy_getCashSegmentDetailsPDFCompleted);
            _ReportProgressDuplexProxy.getCashSegmentDetailsPDFAsync(tcClFileName, _listParam.tnEntireExchange, _listParam.tcEXchangeCode, _listParam.tnEntirebooktype,
                _listParam.tcBooktypeCode, _listParam.tnStartsettlement, _listParam.tnEndsettlement, _listParam.tdStartdate, _listParam.tdEnddate,
                _listParam.tnIgnorefirmnumber, _listParam.tnAngleselection, _listParam.tnDatasessionid, _listParam.tcBackend, _listParam.tcMainstring,
                _listParam.tcSubstring, _listParam.tnIgnoreexchange, _listParam.tchavingfilter, _listParam.tcCashTransactiontype, _listParam.tlIgnorebroughtforward,
                _listParam.tcClientfilter, _listParam.tnIgnoreExtra, _listParam.tnMarkethistory, _listParam.tdMarketDate, _listParam.tcFirmFilter,
                _listParam.tcProductfilter, _listParam.tcScripFilter, tcOptionType, _EntireAccount, tnReportOutput, _ShowDebitSSI, _ShowPickup,
                _listParam.tcSpecialMessage);

            ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(_ReportProgressDuplexProxy_PdfGeneratedCountReceived);
            DuplexExpStatus.PDFCompleted += (s1, e1) =>
            {
                ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(_ReportProgressDuplexProxy_PdfGeneratedCountReceived);
            };
        }

        void _ReportProgressDuplexProxy_getCashSegmentDetailsPDFCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            IsLoading = false;
            DuplexExpStatus.myFlipper.StopTimer();
        }

        void _ReportProgressDuplexProxy_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {
            ReportStatusByre _ReportStatus = e.ReportStatusn;
            var _ReportSt = (List<ReportStatus>)Serialization.Server.Deserialize(_ReportStatus.ClientDetails);
            foreach (ReportStatus item in _ReportSt)
            {
                _EmailLogStatus.Where(X => X.CCLIENTCODE.Trim() == item.ClientID.Trim()).ToList().ForEach(Z =>
                {
                    Z.CSENDSTATUS = item.Status;
                    Z.ErrorDescription = item.ErrorDescription;
                    Z.FILENAME = item.FileName;
                    Z.FILELOCATION = item.FileLocation;
                });
                DuplexExpStatus.StatusUpdate(_EmailLogStatus, item.Status, "PDF File Generation Completed");
            }
        }

        /// <summary>
        /// The job parameters the scheduler appends to its AutoScheduler query when this window
        /// closes, "~"-separated in the order SttAnnexurePrintout.WinClose gives them: entire-exchange
        /// flag, exchange, entire-booktype flag, book type, settlement from and to, the two dates,
        /// then a 0 and five single spaces.
        /// </summary>
        public string WinClose()
        {
            if (objClientListCriteria == null) objClientListCriteria = new CashSegmentClientEntitySC();
            SelectionCriteria(OptionType);
            return tnEntireExchange + "~" + (tnEntireExchange == 1 ? "" : cbcExchange.Text) + "~" + tnBookType + "~" + tcBookType + "~"
                + lnSettlementfrom + "~" + lnSettlementto + "~" + Helper.year4Dig(ddpFromDate.DisplayText) + "~" + Helper.year4Dig(ddpToDate.DisplayText)
                + "~" + 0 + "~" + " " + "~" + " " + "~" + " " + "~" + " " + "~" + " ";
        }

        #endregion

        public string GetTitle()
        {
            return "Global Report";
        }

        public Control DefaultFocusableControl
        {
            get { return leAccCode; }
        }
    }
}
