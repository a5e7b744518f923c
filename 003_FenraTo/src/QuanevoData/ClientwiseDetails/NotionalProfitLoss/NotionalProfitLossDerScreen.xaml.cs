/*
 * Sets up a notional profit and loss screen whose layout, report code and filter mode depend on a
 * form type string passed to the constructor, then fills its controls from asynchronous service
 * replies. The constructors call PageLoad, which maps the string to FormType and a grid report
 * code, resets the lists and leaves the action buttons disabled until data arrives. Each
 * completion handler detaches itself from its service event first, so every request must subscribe
 * its handler again before the call is made. The profit and loss reply goes to one of three
 * places, chosen by the CallSMS and IsBrowseClick flags: an SMS dialog, a browse tab or the main
 * grid. The export replies open a modal Send Email window built from the shared filter criteria
 * and the matching row in listClients.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Diagnostics;
using System.Data;
using AppControls;
using FenraTo.LDErrorWriter;
using Model;
using System.ServiceModel;
using FenraTo.QueryDataProxy;
using System.Reflection;
using System.Net.NetworkInformation;
using System.Windows.Threading;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using System.Windows.Controls.Primitives;
using FenraTo.ReportDataProxy;
using static Model.GeneralClass;
using System.ComponentModel;
using DevExpress.Xpf.Editors.Settings;
using FenraTo.Common;
using DevExpress.Xpf.Grid.LookUp;
using FenraTo.CustomControl;
using FenraTo.MainReportProxy;
using FenraTo.ReportProgressDuplexProxy;
using tblld = Model.tblld;
using ButtonType = AppControls.ButtonType;

namespace FenraTo.QuanevoData.ClientwiseDetails.NotionalProfitLoss
{
    public partial class NotionalProfitLossDerScreen : BaseControl, IBaseControl
    {
        #region Properties

        public static Action<DashBoardForms, PageStatus> UpdateTabIndicator;
        /// <summary>
        /// When true, the next profit and loss reply fills the mSearchBox browse grid in a new tab
        /// instead of the main grid; the reply handler sets it back to false after use.
        /// </summary>
        private bool IsBrowseClick;
        private SearchBox generateCol;
        private string[] _Exchanges;
        private string[] _Values;

        public FormTypeName FormType { get; set; }

        private List<getSettlementMaster> _listSettlementEntity = null;
        private List<FinancialSorting> _listFinancialSorting = null;
        protected internal List<getClientlisttable> listClients = null;
        /// <summary>
        /// Replaced with a new list at the start of every profit and loss reply, so it only ever
        /// holds the latest result set.
        /// </summary>
        protected internal List<NotionalProfitLossDerEntity> _listNotionalProfitLossDerEntity = null;
        private List<ShareDematIOEntity> _listShareDematIO = null;

        /// <summary>
        /// Holds the current filter; cboSele_PopupClosed writes the rate flags into it and the
        /// export handlers read OOWNCODE and TransactionDate from it, so it must already be
        /// assigned before either runs.
        /// </summary>
        protected internal NotionalPrfLossFilterCriteria objNotPrfLossFilterCriteria = null;

        private bool ISOkClick = false;
        /// <summary>
        /// When true, the next non-empty profit and loss reply is sent to the SMS dialog instead of
        /// a grid; the flag is cleared only once such a reply arrives.
        /// </summary>
        private bool CallSMS = false;
        private bool IsPrintClick = false;
        private SearchBox mSearchBox = null;

        /// <summary>
        /// Every handler wired to this client removes itself on completion, so a second request
        /// without resubscribing would get no callback.
        /// </summary>
        private QuanevoDataServiceClient objQuanevo = null;
        private MyServiceClient objReport = null;
        private MainReportsServiceClient _MainReportProxy = null;
        //Print Report Area.
        public BaseDXWindow dxNetPrint = null;
        private NotionalProfitLossClientFile usrPrintOption = null;


        public string lcClientCode = string.Empty;
        public string lcClientName = string.Empty;


        private bool lZoomOp = false;
        private bool lZoomClick = false;
        private string _ClientFilter = string.Empty;
        private string _ScripFilter = string.Empty;
        private string _CashFilter = string.Empty;
        private string _FOFilter = string.Empty;
        private string strReoprtHeader = string.Empty;

        private string lcString = string.Empty;
        private string strError = string.Empty;
        private string exch = string.Empty;
        private int _settlement = 0;
        private string _sortingField = string.Empty;
        private string strInnerQuery = string.Empty;

        private string FieldHeader = string.Empty;
        private string FieldName = string.Empty;
        private string ColumnVisible = string.Empty;
        private string ColumnWidth = string.Empty;
        private string DataType = string.Empty;
        private string ColumnSummary = string.Empty;
        private string VisibilityOfProduct = string.Empty;
        private string lcMainString = string.Empty;
        private string _Title = string.Empty;
        private string tcOptionType = string.Empty;


        private List<tbllds> lstShortcutInfo = null;
        private List<getSettlementMaster> _listselected = null;
        private List<getClientlisttable> listPerCounter = null;

        private List<getSettlementMaster> _ListFilled = null;
        private LDSendSMS gcSMS = null;

        /// <summary>
        /// Builds the full screen for one form type. PageLoad runs first so that FormType and the
        /// report code are set before the type-specific layout changes. For example,
        /// "brClientWise211" maps to FilterByClient, shows the buy/sell and SMS options, widens the
        /// exchange/book item to 220, loads exchange book types and finally swaps the include b/f
        /// checkbox for the SeleBox combo.
        /// </summary>
        public NotionalProfitLossDerScreen(string _FormType)
        {
            // Stored before anything else so that later checks in this constructor can test it.
            tcOptionType = _FormType;
            InitializeComponent();
            ShortCutBind();
            CheckRole();
            _CurrActionControl = navCrud;
            _CurrActionControl1 = navCrudOK;
            txtAccCode.Visibility = Visibility.Collapsed;
            PageLoad(_FormType, false);
            if (_FormType == "brClientWise211")
            {
                lcbuysell.Visibility = lytOnMktRt.Visibility = Visibility.Visible;
                navCrud.ShowSMS = true; layoutItem1.Width = 160; layoutItem2.Width = 220;
                cboExchangeBooktype.Width = 100; layoutItem2.Label = "Exch/Book"; lcbuysell.Width = 100;

            }
            
            // "brClientWise218" is the only form type that skips loading the exchange and book
            // type list.
            if (_FormType != "brClientWise218") LoadExchangeBookType();
            // tcOptionType holds the same value as _FormType here, so both tests check the same
            // form type string.
            if (_FormType == "brClientWise218" || tcOptionType == "brScripWiseD273")
            {
                lytProdBreakup.Visibility = laygrpAccDetails.Visibility = System.Windows.Visibility.Visible;
                lytgActionBtn.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
            }
            // The include b/f checkbox is shown for every type except 218 and D273, but SeleBox,
            // called next, collapses it again for 165, D264 and 211.
            if (_FormType != "brClientWise218" && _FormType != "brScripWiseD273") lytIncludebf.Visibility =  Visibility.Visible;
            if (_FormType == "brStockExcha165" || _FormType == "brScripWiseD264" || _FormType == "brClientWise211") SeleBox();

        }

        /// <summary>
        /// Replaces the include b/f checkbox and the on-market-rate item with one combo that offers
        /// three mutually named choices. The checkbox is unchecked so that it no longer feeds the
        /// filter. The combo starts on index 0, "Include B/f", but the criteria flags are only
        /// written when its popup closes.
        /// </summary>
        private void SeleBox()
        {
           
            lytIncludebf.Visibility = lytOnMktRt.Visibility = Visibility.Collapsed;
            lytSele.Visibility = Visibility.Visible;
            chkIncludebf.IsChecked = false;
            List<tblld> _tblld = new List<tblld>();
            _tblld.Add(new tblld { Str1 = "Include B/f" });
            _tblld.Add(new tblld { Str1 = "OnMarket Rate" });
            _tblld.Add(new tblld { Str1 = "Options B/f on Previous Closing Rate" });
            cboSele.ItemsSource = _tblld;
            cboSele.ValueMember = "Str1";
            cboSele.DisplayMember = "Str1";
            cboSele.SelectedIndex = 0;
            // SeleBox runs only from the first constructor, so each screen instance subscribes
            // this handler once.
            cboSele.PopupClosed += cboSele_PopupClosed;
        }
        private void cboSele_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // All three flags are reset before any is set, so only the options present in the
            // current combo text remain true. For example, choosing "OnMarket Rate" leaves
            // tlIncludebf and tlOptionsatprevclose false. Contains is used instead of equality, so
            // a text that holds several option names sets each matching flag.
            objNotPrfLossFilterCriteria.tlIncludebf = objNotPrfLossFilterCriteria.tlOptionsatprevclose = objNotPrfLossFilterCriteria.tlOnMarketRate = false;
            if (cboSele.Text.Contains("Include B/f")) objNotPrfLossFilterCriteria.tlIncludebf = true;
            if (cboSele.Text.Contains("OnMarket Rate")) objNotPrfLossFilterCriteria.tlOnMarketRate = true;
            if (cboSele.Text.Contains("Options B/f on Previous Closing Rate")) objNotPrfLossFilterCriteria.tlOptionsatprevclose = true;
        }
        
        /// <summary>
        /// Lighter constructor for zoom use: it skips the role check, the type-specific layout and
        /// the exchange list load, and it leaves tcOptionType empty. When isZoom is true, PageLoad
        /// disables the account code box.
        /// </summary>
        public NotionalProfitLossDerScreen(string _FormType, bool isZoom)
        {
            InitializeComponent();

            lZoomOp = isZoom;
            PageLoad(_FormType, lZoomOp);
        }
        #endregion

        /// <summary>
        /// Maps the form type string to FormType and, for every type except "brClientWise211", to a
        /// grid report code. An unknown string changes neither value. It then resets the lists,
        /// applies the defaults, builds the grid columns and wires the buttons.
        /// </summary>
        private void PageLoad(string _FormType, bool isZoom = false)
        {
            ShortCutBind();
            switch (_FormType)
            {

                case "brClientWise211":
                    this.FormType = FormTypeName.FilterByClient;
                    break;
                case "brStockExcha165":
                    this.dgvNationalProfitLossDer.ReportCode = "332";
                    this.FormType = FormTypeName.FilterByStock;
                    break;
                case "brScripWiseD264":
                    this.FormType = FormTypeName.FilterByScrip;
                    this.dgvNationalProfitLossDer.ReportCode = "333";
                    break;
                case "brClientWise218":
                    this.FormType = FormTypeName.FilterByClient;
                    this.dgvNationalProfitLossDer.ReportCode = "345";
                    break;
                case "brScripWiseD273":
                    this.FormType = FormTypeName.FilterByScrip;
                   
                    this.dgvNationalProfitLossDer.ReportCode = "346";
                    break;
            }
            
            _listSettlementEntity = new List<getSettlementMaster>();
            listClients = new List<getClientlisttable>();
            _listNotionalProfitLossDerEntity = new List<NotionalProfitLossDerEntity>();
            
            AddDefaultValues();
            GridColumnGenerator();
            _CurrActionControl = navCrud;
            _CurrActionControl1 = navCrudOK;
            #region "Function Call"
            ButtonFuncCall();
            #endregion
            // The buttons stay disabled until a settlement reply enables Search and Submenu again.
            EnableButtons(false);
            // The focus call is queued on the dispatcher, so it runs after the current work on the
            // UI thread has finished instead of during construction.
            MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
            {
                dtTransaction.Focus();
            });
            if (isZoom)
            {
                ctxtAccCode.IsEnabled = false;
            }
        }

       

        #region "Client Completed Events"

        /// <summary>
        /// Settlement reply that tests e.Error directly. On any error it leaves the combo untouched
        /// and skips enabling the buttons. If an exception is thrown, the combo is cleared and the
        /// buttons are disabled. Every path that does not throw ends with the account box disabled
        /// and ClearClient called.
        /// </summary>
        private void objQuanevo_getSettlementDetailsCompleted1(object sender, getSettlementDetailsCompletedEventArgs e)
        {
            objQuanevo.getSettlementDetailsCompleted -= new EventHandler<getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted1);
            base.IsLoading = false;
            try

            {
                if (e.Error == null)
                {
                    // Execute reports success as a bool and writes the decoded list to the out
                    // field, so the combo is only rebound when decoding succeeds.
                    if (DeCompressor.Execute<List<getSettlementMaster>>(e.Result, out _listSettlementEntity))
                    {
                        if (_listSettlementEntity.Count > 0)
                        {
                            // Every settlement starts out selected, so a search run without
                            // changing the combo includes all of them.
                            foreach (getSettlementMaster item in _listSettlementEntity)
                                item.NSelect = true;
                        }
                        cboExchangeBooktype.ItemsSource = _listSettlementEntity;

                        FormatComboString();
                        navCrudOK.EnableButton(ButtonType.Search, true);
                        navCrud.EnableButton(ButtonType.Submenu, true);

                    }

                }
                txtAccCode.IsEnabled = false;
                ClearClient();
            }
            catch (Exception ex)
            {
                cboExchangeBooktype.ItemsSource = null;
                cboExchangeBooktype.Text = string.Empty;
                EnableButtons(false);
                txtAccCode.IsEnabled = false;
                ClearClient();
                MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                {
                    dtTransaction.Focus();
                });
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Settlement reply for callers that go through DeCompressor.ErrorHandle. A failed call or
        /// failed decoding clears the combo text and source and explicitly disables Search. An
        /// exception here is only logged, so the controls keep the state they had before the throw.
        /// </summary>
        private void objQuanevo_getSettlementDetailsCompleted(object sender, getSettlementDetailsCompletedEventArgs e)
        {
            base.IsLoading = false;
            objQuanevo.getSettlementDetailsCompleted -= new EventHandler<getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<getSettlementMaster>>(e.Result, out _listSettlementEntity))
                {
                    if (_listSettlementEntity.Count > 0)
                    {
                        foreach (getSettlementMaster item in _listSettlementEntity)
                            item.NSelect = true;
                    }
                    cboExchangeBooktype.ItemsSource = _listSettlementEntity;

                    FormatComboString();
                    navCrudOK.EnableButton(ButtonType.Search, true);
                    navCrud.EnableButton(ButtonType.Submenu, true);

                }
                else
                {
                    cboExchangeBooktype.ItemsSource = null;
                    cboExchangeBooktype.Text = string.Empty;
                    EnableButtons(false);
                    navCrudOK.EnableButton(ButtonType.Search, false);
                    MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                    {
                        dtTransaction.Focus();
                    });
                }
                txtAccCode.IsEnabled = false;
                ClearClient();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region "Notional Loss Completed Events"

        /// <summary>
        /// Profit and loss reply. Input controls are re-enabled and the loading state ends before
        /// the result is checked. A failed call clears the main grid and leaves the action buttons
        /// as they were; a successful call enables them even when the list is empty.
        /// </summary>
        private void objQuanevo_getNotionalProfitLossCompleted(object sender, FenraTo.QueryDataProxy.getNotionalProfitLossCompletedEventArgs e)
        {
            objQuanevo.getNotionalProfitLossCompleted -= new EventHandler<getNotionalProfitLossCompletedEventArgs>(objQuanevo_getNotionalProfitLossCompleted);
            EnableControls(true);
            base.IsLoading = false;
            _listNotionalProfitLossDerEntity = new List<NotionalProfitLossDerEntity>();
            if (DeCompressor.ErrorHandle(e.Error))
            {
                DeCompressor.Execute<List<NotionalProfitLossDerEntity>>(e.Result, out _listNotionalProfitLossDerEntity);
                // If the reply is empty, CallSMS stays true and no dialog opens, so the next
                // completed load also comes down this branch.
                if (CallSMS)
                {
                    if (_listNotionalProfitLossDerEntity != null && _listNotionalProfitLossDerEntity.Count > 0)
                    {
                        CallSMS = false;
                        gcSMS = new LDSendSMS();
                        gcSMS.Width = 1060; gcSMS.Height = 600;
                        gcSMS.nReportCode = 1;
                        gcSMS.btnSrchCnfm.IsEnabled = true; gcSMS.btnSrchCncl.IsEnabled = true; gcSMS.btnSrchCnfm.IsChecked = false;
                        gcSMS.GridControl.ShowLoadingPanel = true;
                        List<SMSSEND> _SMS = null;
                        // Only rows with a mobile number, SendSMS "Y" and a message are sent. Each
                        // message is split into two fixed 65,000-character columns. For a
                        // 100-character message, CMESSAGE is the text followed by 64,900 spaces
                        // and CMESSAGE1 is 65,000 spaces. Any text past 130,000 characters is
                        // dropped.
                        _SMS = (from a in _listNotionalProfitLossDerEntity
                                where a.Mobile != "" && a.SendSMS == "Y" && a.SMSMessage != ""
                                select new SMSSEND()
                                {
                                    CCLIENTCODE = a.ClientCode,
                                    CCLIENTNAME = a.ClientName,
                                    CMOBILE = a.Mobile,
                                    CMESSAGE = a.SMSMessage.PadRight(65000).Substring(0, 65000),
                                    CMESSAGE1 = a.SMSMessage.PadRight(130000).Substring(65000, 65000),
                                    CSTATUS = "",
                                    NSelect = true
                                }).ToList();
                        gcSMS.GridControl.ItemsSource = _SMS;
                        gcSMS.GridControl.ShowLoadingPanel = false;
                        // ShowDialog blocks until the SMS window closes, and only then is the list
                        // reference released.
                        gcSMS.ShowDialog();
                        _SMS = null;
                    }

                }
                else
                {
                    if (IsBrowseClick)
                    {
                        AddTabItem(mSearchBox.GridControl, string.Format("{0} - Browse Window", this.TitleHint));
                        // The browse header shows the filter's transaction date as two-digit day,
                        // two-digit month and four-digit year.
                        mSearchBox.GridView.CustomReportHeader = string.Format("Transaction Date : {0}", objNotPrfLossFilterCriteria.TransactionDate.ToString("dd/MM/yyyy"));
                        mSearchBox.GridControl.ItemsSource = _listNotionalProfitLossDerEntity;
                    }
                    else
                    {


                        gridNationalProfitLossDer.ItemsSource = _listNotionalProfitLossDerEntity;
                        SetReportHeader();
                    }
                    // Ends the browse loading panel and resets the flag, so the next reply fills
                    // the main grid again unless a new browse request sets it.
                    if (IsBrowseClick)
                    {
                        mSearchBox.GridControl.ShowLoadingPanel = false;
                        IsBrowseClick = false;
                    }
                }
                EnableButtons(true);
            }
            else
            {
                gridNationalProfitLossDer.ItemsSource = null;
            }
        }
        #endregion


        #region "Report Export Completed Events"
        /// <summary>
        /// Export reply for the profit and loss report. e.Result becomes the attachment path. The
        /// subject is chosen by FormType, and any other value leaves the subject unset. Addresses
        /// come from the listClients row whose OOWNCODE matches the filter. The Send Email window
        /// is modal, so the locals are released only after it closes.
        /// </summary>
        private void objReport_ExportNotionalProfitLossRptCompleted(object sender, ExportNotionalProfitLossRptCompletedEventArgs e)
        {
            objReport.ExportNotionalProfitLossRptCompleted -= new EventHandler<ExportNotionalProfitLossRptCompletedEventArgs>(objReport_ExportNotionalProfitLossRptCompleted);
            try
            {
                base.IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    EmailParameter objEmailParameter = new EmailParameter();
                    objEmailParameter.AttachmentPath = e.Result;

                    #region Subject
                    if (FormType == FormTypeName.FilterByClient) objEmailParameter.Subject = string.Format("NOTIONAL PROFIT LOSS FOR CLIENT : {0} ", objNotPrfLossFilterCriteria.OOWNCODE);
                    else if (FormType == FormTypeName.FilterByStock) objEmailParameter.Subject = string.Format("NOTIONAL PROFIT LOSS FOR STOCK EXCHANGE : {0} ", objNotPrfLossFilterCriteria.OOWNCODE);
                    else if (FormType == FormTypeName.FilterByScrip) objEmailParameter.Subject = string.Format("NOTIONAL PROFIT LOSS FOR SCRIP : {0} ", objNotPrfLossFilterCriteria.OOWNCODE);
                    #endregion

                    #region To & Cc & Bcc Address
                    // First throws if no client matches the filter code. The catch below then logs
                    // the error and no email window opens.
                    var clientDetails = listClients.Where(p => p.OOWNCODE.Equals(objNotPrfLossFilterCriteria.OOWNCODE)).First();


                    // An empty address string becomes null, and a null address passes through
                    // unchanged as null.
                    objEmailParameter.ToAddress = clientDetails.TOMailAddress != string.Empty ? clientDetails.TOMailAddress : null;
                    objEmailParameter.CcAddress = clientDetails.CCMailAddress != string.Empty ? clientDetails.CCMailAddress : null;
                    objEmailParameter.BccAddress = clientDetails.BCCMailAddress != string.Empty ? clientDetails.BCCMailAddress : null;
                    #endregion

                    #region Parameter Specific Properties
                    // Fixed category and report code values are sent with every email from this
                    // handler, together with the filter's transaction date.
                    objEmailParameter.Category = "NOPL";
                    objEmailParameter.ClientCode = clientDetails.OOWNCODE;
                    objEmailParameter.ReportCode = "RPT-000002";
                    objEmailParameter.TransactionDate = objNotPrfLossFilterCriteria.TransactionDate;
                    #endregion

                    BaseDXWindow dxSendEmail = new BaseDXWindow() { KeepPosition = false, VerticalAlignment = System.Windows.VerticalAlignment.Center, HorizontalAlignment = System.Windows.HorizontalAlignment.Center, AnimationType = WindowAnimationType.SlideDown, Title = "Send Email" };

                    FenraTo.Common.SendEmailOptions _SendEmailOptions = new FenraTo.Common.SendEmailOptions(objEmailParameter, dxSendEmail);

                    dxSendEmail.Content = _SendEmailOptions;
                    dxSendEmail._CurrActionControl = _SendEmailOptions.navCrud;
                    dxSendEmail.ShowDialog();
                    objEmailParameter = null;
                    dxSendEmail = null;
                    _SendEmailOptions = null;
                }
            }
            catch (Exception ex)
            {
                // The loading state is ended here as well, so that it is cleared whichever
                // statement in the try block threw.
                base.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Export reply for the shares IO report. It follows the same path as the profit and loss
        /// export: the attachment comes from e.Result, the subject from FormType and the addresses
        /// from the matching client. It sets no category, report code, transaction date or window
        /// action control.
        /// </summary>
        private void objReport_ExportShareIOReportNameCompleted(object sender, FenraTo.ReportDataProxy.ExportShareIOReportNameCompletedEventArgs e)
        {
            objReport.ExportShareIOReportNameCompleted -= new EventHandler<ExportShareIOReportNameCompletedEventArgs>(objReport_ExportShareIOReportNameCompleted);
            try
            {
                base.IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    EmailParameter objEmailParameter = new EmailParameter();
                    objEmailParameter.AttachmentPath = e.Result;

                    #region Subject
                    if (FormType == FormTypeName.FilterByClient) objEmailParameter.Subject = string.Format("SHARES IO (DEMAT) FOR CLIENT : {0} ", objNotPrfLossFilterCriteria.OOWNCODE);
                    else if (FormType == FormTypeName.FilterByStock) objEmailParameter.Subject = string.Format("SHARES IO (DEMAT) FOR STOCK EXCHANGE : {0} ", objNotPrfLossFilterCriteria.OOWNCODE);
                    else if (FormType == FormTypeName.FilterByScrip) objEmailParameter.Subject = string.Format("SHARES IO (DEMAT) FOR SCRIP : {0} ", objNotPrfLossFilterCriteria.OOWNCODE);
                    #endregion

                    #region To & Cc & Bcc Address
                    // As above, a client code missing from listClients makes First throw, and the
                    // catch only logs the error.
                    var clientDetails = listClients.Where(p => p.OOWNCODE.Equals(objNotPrfLossFilterCriteria.OOWNCODE)).First();


                    objEmailParameter.ToAddress = clientDetails.TOMailAddress != string.Empty ? clientDetails.TOMailAddress : null;
                    objEmailParameter.CcAddress = clientDetails.CCMailAddress != string.Empty ? clientDetails.CCMailAddress : null;
                    objEmailParameter.BccAddress = clientDetails.BCCMailAddress != string.Empty ? clientDetails.BCCMailAddress : null;
                    #endregion



                    BaseDXWindow dxSendEmail = new BaseDXWindow() { KeepPosition = false, VerticalAlignment = System.Windows.VerticalAlignment.Center, HorizontalAlignment = System.Windows.HorizontalAlignment.Center, AnimationType = WindowAnimationType.SlideDown, Title = "Send Email" };

                    FenraTo.Common.SendEmailOptions _SendEmailOptions = new FenraTo.Common.SendEmailOptions(objEmailParameter, dxSendEmail);

                    dxSendEmail.Content = _SendEmailOptions;
                    dxSendEmail.ShowDialog();
                    objEmailParameter = null;
                    dxSendEmail = null;
                    _SendEmailOptions = null;
                }
            }
            catch (Exception ex)
            {
                base.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion


        private FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Created for each screen instance by its field initializer, before either constructor
        /// body runs.
        /// </summary>
        DuplexExportStatus DuplexExpStatus=new DuplexExportStatus();
        private List<EmailLogGrid> _EmailLogStatus = null;
        ReportProgressServiceClient _ReportProgressDuplexProxy = null;
    }

}
