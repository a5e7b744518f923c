using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Printing;
using Model;
using Microsoft.Win32;
using System;
using System.Collections.Generic;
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
