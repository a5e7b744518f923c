/*
 * Code-behind for a XAML risk-monitor screen built on BaseControl. The constructor sets the date
 * editors to today, fills the form and configures the navCrud toolbar from the option string it is
 * given. Service results come back through completion handlers. Each handler detaches itself,
 * checks the error code and the ZipName prefix, then unpacks the zipped payload. The data-table
 * handler turns XML rows into tblld items for the firm combo or the pay-in date fields. The margin
 * handler binds ModelMarRiskMonitor rows to the grid or passes export files to CallShowDialog, and
 * the download handler saves a zip through a save dialog.
 */
using System;
using System.IO;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using TalteTra;
using SolvoRa;
using AppControls;
using Model;
using System.Xml.Linq;
using System.Globalization;
using FenraTo.ServiceReference1;
using FenraTo.QueryDataProxy;
using FenraTo.AddonProxy;
using System.ServiceModel;
using DevExpress.Xpf.Editors;

namespace FenraTo
{
    public partial class MarRiskMonitor : BaseControl
    {

        #region Variables

        /// <summary>
        /// Service clients start as null; the completion handlers below use loSvc1 and _AddonProxy
        /// to detach themselves.
        /// </summary>
        Service1Client loSvc1 = null;
        QuanevoDataServiceClient objService = null;
        AddonServiceClient _AddonProxy = null;
        public App app = (App)Application.Current;
        CheckEdit nchkEntireExchange = null;
        CheckEdit nchkEntireFirmnumber = null;
        CheckEdit nchkAccruedInterest = null;
        /// <summary>
        /// Default checkbox states: entire exchange and entire firm number are on, accrued interest
        /// is off.
        /// </summary>
        bool lbchkEntireExchange = true;
        bool lbchkEntireFirmnumber = true;
        bool lbchkAccruedInterest = false;
        LDSendSMS gcSMS = null;
        SearchBox grdColumnGenerate = new AppControls.SearchBox();
        Uploader oUpload = null;
        MarZoom loMarZoom = null;
        MemoryStream lcStream = null;
        StreamReader lcStreamReader = null;
        SaveFileDialog objSFD = null;
        string p_Error = string.Empty;
        string lcXmlFileName = string.Empty;
        string lcExpXmlFileName = String.Empty;
        /// <summary>
        /// Cleared whenever a margin risk-factor call completes, whether it succeeded or failed.
        /// </summary>
        bool lRefreshedClicked = false;
        /// <summary>
        /// Formats today as "dd/MM/yyyy" and parses it back under en-GB, so a day such as 5 March
        /// gives "05/03/2024" and returns to that date at midnight.
        /// </summary>
        DateTime tdTransactiondate = DateTime.ParseExact(System.DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
        #region Properties
        string tcClientcode = string.Empty, tcClientname = string.Empty;
        string tcBranchcode = string.Empty;
        /// <summary>
        /// Holds the rows from the last margin call; it becomes an empty list when unpacking fails,
        /// so the grid is never bound to null after a successful reply.
        /// </summary>
        List<ModelMarRiskMonitor> loMarRiskMonitorData = null;
        List<Model.tblDates> loDates = null;
        System.Collections.IList IlstCboFirm = null;
        GetFirmMaster lotblldCboFirm = null;
        riskfactorsSetting _riskdefaultset = new riskfactorsSetting();
        ExchangeMaster lotblldCboFirm1 = null;
        List<GetMarRiskMonitor> SelCri = new List<GetMarRiskMonitor>();
        /// <summary>
        /// Rebuilt from scratch on every data-table completion and shared by both its branches.
        /// </summary>
        List<tblld> pics1 = null;
        string lcTotalNetValue = String.Empty;
        string lcFinancialPos = String.Empty;
        string lcTaxes = String.Empty;
        string lcTotalOSSettlement = string.Empty;
        string lcTotalPCSpanTotal = string.Empty;
        string lcExcelFile = string.Empty;
        string lcFirmstring = string.Empty;
        string tcFormulatype = string.Empty;
        string lcIudsstring = string.Empty;
        int tnProductgroup = 0;
        string tcOption = string.Empty;
        string lcFileName = string.Empty;
        string lcFieldHeader = string.Empty;
        string lcFieldName = string.Empty, lcDataType = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        string lcWord = string.Empty;
        string lcExchangecode = string.Empty;
        string lcFirmcode = string.Empty;
        string tcDatacriteria = string.Empty;
        string tcDbfalias = string.Empty;
        string tcBackend = string.Empty;
        string tcExchangeFilter = string.Empty;
        string lcCudsstring = string.Empty;
        string tcOptionType = string.Empty;
        string sRepHdr = string.Empty;
        string lcStr = string.Empty;
        #endregion
        List<object> loResult = null;
        List<ListContainer> mContainer = null;
        List<tblNetstock> loNetStock = null;
        List<tblOssettle> loOsSettle = null;
        List<tblOssettle> loTaxes = null;
        List<tblOssettle> loPCSpanTotal = null;
        List<tblOssettle> loOsSettlement = null;
        List<tblfinance> loFinance = null;
        List<tblMarfinance> loMarfinance = null;
        List<tblMfnotional> loMfnotional = null;
        List<tblFoposition> loFoposition = null;
        List<tblExspantotal> loExSpantotal = null;
        List<tblSpanbreakup> loSpanbreakup = null;
        List<tblCollateral> loCollateral = null;
        List<tblScripcollateral> loScripcollateral = null;
        List<SMSSEND> _lcSortedList = null;
        List<tbllds> lstShortcutInfo = null;
        List<ModelMarRiskMonitorExport> loExp = null;
        FenraTo.ReportProgressDuplexProxy.ReportProgressServiceClient mDuplex = null;
        List<ModelMarRiskMonitor> lsttSendEmail = null;
        List<ReportStatus> _ReportStatus = null;
        public CustomControl.DuplexExportStatus DuplexExpStatus = new CustomControl.DuplexExportStatus();
        #endregion

        #region Constructor
        /// <summary>
        /// Builds the screen for one option string, which changes the tab header, the toolbar
        /// buttons and the spin limit; any exception is logged and not rethrown, so a failure
        /// partway leaves the later steps undone.
        /// </summary>
        public MarRiskMonitor(string OptionTyp)
        {
            try
            {
                AllowMultipleInstance = false;
                // The tab header is set before InitializeComponent, so it is in place before the
                // XAML-defined parts are created.
                if (OptionTyp.Equals("brMultiFirmC453"))
                {
                    TabHeader = "Risk Factor";
                }
                // Named controls such as navCrud and the date editors exist only after this call,
                // so every step below must follow it.
                InitializeComponent();
                // tcOption is stored after InitializeComponent but before ShortCutBind and
                // FillDetails run.
                tcOption = OptionTyp;
                ShortCutBind();
                _CurrActionControl = navCrud;
                // The transaction, span, POA, start and end date editors all begin at the same
                // value, today's date.
                dtxtTransactiondate.EditValue = tdTransactiondate;
                dtxtSapn.EditValue = tdTransactiondate;
                dtxtPOADt.EditValue = tdTransactiondate;
                FillDetails();
                dtxtStartDate.EditValue = tdTransactiondate;
                dtxtEndDate.EditValue = tdTransactiondate;
                ButtonFuncCall();
                // Export begins disabled; the margin handler turns buttons on through
                // EnableDisableButtons(true) once rows are bound.
                navCrud.EnableButton(ButtonType.Export, false);
                // Only "brMultiFirmC1134" shows Send Mail and disables the Upload File button.
                if (OptionTyp.Equals("brMultiFirmC1134"))
                {
                    navCrud.ShowSendMail = true;
                    navCrud.EnableButton(ButtonType.UploadFile, false);
                }
                // Only "brMultiFirmC453" raises the spin editor's limit to 150.
                if (OptionTyp.Equals("brMultiFirmC453"))
                {
                    spinage.MaxValue = 150;
                }
                this.navCrud.ShowSettings = true;
                // Width and height are multiplied by three, so a 400 by 300 control becomes 1200
                // by 900.
                this.Width = this.Width * 3;
                this.Height = this.Height * 3;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the zip returned by the add-on service: the user confirms, picks a path, and the
        /// bytes are written there.
        /// </summary>
        void _AddonProxy_DownloadFileCompleted(object sender, DownloadFileCompletedEventArgs e)
        {
            // The handler detaches itself, so it runs once per subscription; another download
            // needs a fresh subscription.
            _AddonProxy.DownloadFileCompleted -= new EventHandler<DownloadFileCompletedEventArgs>(_AddonProxy_DownloadFileCompleted);
            base.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
            {
                var loRes = MessageHelper.Show("Would you Wish To Download the Csv file ?", "Confirmation Window", AppControls.MsgBoxBtnType.YesNoCancel);
                // Only Yes with a non-null result continues; No, Cancel or a null result ends the
                // handler silently.
                if (loRes == ErrorWindow.Result.Yes && e.Result != null)
                {
                    objSFD = new SaveFileDialog();
                    objSFD.DefaultExt = "*.Zip";
                    objSFD.Filter = "All files (*.Zip)|*.Zip";
                    lcFileName = e.Result.ZipName;
                    // The suggested name swaps ".csv" for ".zip", so "risk.csv" is offered as
                    // "risk.zip".
                    lcFileName = lcFileName.Replace(".csv", ".zip");
                    objSFD.DefaultFileName = lcFileName;
                    if (objSFD.ShowDialog() == true)
                    {
                        // ZipStream is written unchanged into the stream that the dialog opens,
                        // and the writer is then closed.
                        System.IO.BinaryWriter writer = new BinaryWriter(objSFD.OpenFile());
                        writer.Write(e.Result.ZipStream);
                        writer.Close();
                        var loRes1 = MessageHelper.Show("Csv file Downloaded Successfully", "Download Completed", AppControls.MsgBoxBtnType.YesNo);
                        // Answering No here, not Yes, passes the saved file to
                        // DeCompressor.UnZipFileOpen.
                        if (loRes1 == ErrorWindow.Result.No)
                            DeCompressor.UnZipFileOpen(objSFD.FileName);
                    }
                }
            }
        }

        /// <summary>
        /// Does nothing except detach itself from OptionHistoryCompleted.
        /// </summary>
        void _AddonProxy_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            _AddonProxy.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(_AddonProxy_OptionHistoryCompleted);
        }
        /// <summary>
        /// Unpacks an XML table from a zipped reply; UserState picks the target, either the firm
        /// combo or the two pay-in date fields.
        /// </summary>
        void loSvc1_LD_DatatableCompleted(object sender, LD_DatatableCompletedEventArgs e)
        {
            try
            {
                loSvc1.LD_DatatableCompleted -= new EventHandler<LD_DatatableCompletedEventArgs>(loSvc1_LD_DatatableCompleted);
                // loResult is replaced with an empty list on every completion, before any checks
                // run.
                loResult = new List<object>();
                // Only a p_Error beginning with "99" leads on to the result; any other value is
                // shown to the user as it stands.
                if (e.p_Error.Substring(0, 2) == "99")
                {
                    if (e.Result != null)
                    {
                        lcFileName = e.Result.ZipName;
                        // A ZipName starting with "01~" is shown as a message and nothing is
                        // unpacked.
                        if (lcFileName.Substring(0, 3) == "01~")
                        {
                            MessageHelper.Show(lcFileName);
                            return;
                        }
                        lcStream = new MemoryStream(DeCompressor.UnZip(e.Result, true, ".xml", string.Empty, false));
                        lcStreamReader = new StreamReader(lcStream);
                        pics1 = null;
                        // Each Ldtbl element becomes one tblld; a missing STR1 or STR2 becomes a
                        // single space, so Str1 and Str2 are never null.
                        pics1 = (from xmldata in XDocument.Load(lcStreamReader).Root.Descendants("Ldtbl")
                                     select new tblld()
                                     {
                                         Str1 = (string)xmldata.Element("STR1") ?? " ",
                                         Str2 = (string)xmldata.Element("STR2") ?? " "
                                     }).ToList<tblld>();
                        if (e.UserState.Equals("FirmSelection"))
                        {
                            ccboFirmnumber.ItemsSource = pics1;
                            ccboFirmnumber.DisplayMember = "Str1";
                            ccboFirmnumber.ValueMember = "Str2";
                            // The first "|"-separated field of the login detail is compared with
                            // each firm's display text.
                            string[] loClientCode = app.Current_LoginDtl.Split(new string[] { "|" }, StringSplitOptions.None);
                            List<tblld> tblldCods = (List<tblld>)ccboFirmnumber.ItemsSource;
                            // All firms are selected first; then each row whose Str1 matches the
                            // login field sets SelectedIndex, so when several rows match, the last
                            // one wins.
                            ccboFirmnumber.SelectAllItems();

                            for (int lnI = 0; lnI <= pics1.Count - 1; lnI++)
                            {
                                if (tblldCods[lnI].Str1.ToString() == loClientCode[0].ToString())
                                {
                                    ccboFirmnumber.SelectedIndex = lnI;
                                }
                            }
                        }
                        else
                        {
                            // Any other UserState reads only the first row: Str2 goes to the cash
                            // pay-in date and Str1 to the F&O pay-in date.
                            dtxtCashPayindate.Text = pics1[0].Str2;
                            dtxtFOPayindate.Text = pics1[0].Str1;
                        }
                    }
                }
                else
                {
                    MessageHelper.Show(e.p_Error);
                    return;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Completes a margin risk-factor request; UserState "Screen", "Export" or "Excel" decides
        /// whether rows fill the grid, a file is offered, or both.
        /// </summary>
        void loSvc1_LD_MarginFundingriskfactorCompleted(object sender, LD_MarginFundingriskfactorCompletedEventArgs e)
        {
            try
            {
                loSvc1.LD_MarginFundingriskfactorCompleted -= new EventHandler<LD_MarginFundingriskfactorCompletedEventArgs>(loSvc1_LD_MarginFundingriskfactorCompleted);
                // Both flippers stop and loading is cleared before any checks, so they end on
                // success, on error and on exception alike.
                myFlipper.StopTimer();
                myFlipper1.StopTimer();
                base.IsLoading = false;
                lRefreshedClicked = false;
                // Processing needs both ErrorHandle to accept e.Error and p_Error to start with
                // "99"; any other outcome goes to the error branch below.
                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && e.p_Error.Substring(0, 2) == "99")
                {
                    if (e.Result != null)
                    {
                        lcFileName = e.Result.ZipName;
                        // The zip name is kept in lcXmlFileName even when it turns out to be an
                        // "01~" message.
                        lcXmlFileName = lcFileName;
                        if (lcFileName.Substring(0, 3) == "01~")
                        {
                            MessageHelper.Show(lcFileName);
                            return;
                        }

                        // An Export while the grid is still empty takes this path, so the grid is
                        // filled before the export file is offered.
                        if (e.UserState.Equals("Screen") || (e.UserState.Equals("Export") && grdMarRiskMonitor.ItemsSource == null))
                        {
                            // The fourth character of p_Error decides whether rows exist: "99~1"
                            // binds rows, while "99~0" or a three-character code reports that no
                            // data exists.
                            if (e.p_Error.Length > 3 && e.p_Error.Substring(3, 1) != "0")
                            {
                                    // When DeCompressor.Execute returns false, an empty list is
                                    // bound instead of leaving older rows in the grid.
                                    if (!DeCompressor.Execute(e.Result, out loMarRiskMonitorData, true, "", ""))
                                        loMarRiskMonitorData = new List<ModelMarRiskMonitor>();
                                    grdMarRiskMonitor.ItemsSource = loMarRiskMonitorData;
                                    base.IsLoading = false;
                                    EnableDisableButtons(true);
                                    EnableDisable(true);
                                    lyoutTop.IsCollapsed = true;
                                // This export path offers ExpFileDet, while the path for a filled
                                // grid below offers e.Result.
                                if (e.UserState.Equals("Export"))
                                {
                                    CallShowDialog(e.ExpFileDet.ZipName, e.ExpFileDet.ZipStream, e.UserState.ToString());
                                }

                            }
                            else
                            {
                                // When no rows come back, the other buttons are disabled but Send
                                // Mail is left enabled and the inputs become usable again.
                                MessageHelper.Show("Data does not Exist for Criteria Specified");
                                EnableDisableButtons(false);
                                navCrud.EnableButton(AppControls.ButtonType.SendMail, true);
                                base.IsLoading = false;
                                EnableDisable(true);
                            }
                        }
                        else if (e.UserState.Equals("Excel") || e.UserState.Equals("Export"))
                        {
                            // Here the grid already holds rows, so only the returned file is
                            // offered and the grid stays as it is.
                            CallShowDialog(e.Result.ZipName, e.Result.ZipStream, e.UserState.ToString());
                        }
                    }
                }
                else
                {
                    // Failure resets the controls the same way as the no-data case, then shows
                    // p_Error.
                    EnableDisableButtons(false);
                    navCrud.EnableButton(AppControls.ButtonType.SendMail, true);
                    MessageHelper.Show(e.p_Error);
                    base.IsLoading = false;
                    EnableDisable(true);
                }
            }
            catch (Exception ex)
            {
                // An exception resets the controls the same way as a failure, then is logged and
                // not rethrown.
                EnableDisableButtons(false);
                navCrud.EnableButton(AppControls.ButtonType.SendMail, true);
                base.IsLoading = false;
                EnableDisable(true);
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
    }
}
