/*
 * Sets up an ageing report screen for debtors and creditors, laid out according to the option
 * string passed to the constructor. The constructor shows or hides labels, layout groups and grid
 * columns for each option. It starts asynchronous service calls for master details and the firm
 * list without waiting for them, defaults the date pickers to today, and binds the ageing bucket
 * limits in _GrdHeader to the main grid. When a Sebiblocknewpurchase call completes, the handler
 * asks for confirmation, lets the user pick a .sym file and writes the returned stream into it.
 * Progress is shown through IsLoading, which the handler and SaveFile clear again.
 */
using AppControls;
using DevExpress.Xpf.Core.ConditionalFormatting;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using FenraTo.Common;
using FenraTo.CustomControl;
using FenraTo.ServiceReference1;
using Model;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Reflection;
using System.Windows;
using System.Windows.Input;
using System.Windows.Media;

namespace FenraTo
{
    /// <summary>
    /// Interaction logic for Ageingacrossyear.xaml
    /// </summary>
    public partial class Ageingacrossyear : BaseControl, AppControls.IBaseControl
    {
        /// <summary>
        /// Holds a start date and an end date as plain properties, with no check that Sdate comes
        /// before Edate.
        /// </summary>
        public class modDates
        {
            DateTime _Sdate;
            DateTime _Edate;

            public DateTime Sdate
            {
                get { return _Sdate; }
                set { _Sdate = value; }
            }

            public DateTime Edate
            {
                get { return _Edate; }
                set { _Edate = value; }
            }
        }

        #region Declaration

        /// <summary>
        /// The only client created in the code shown is loWebSrv for MIS reports and loSrv for
        /// day-to-day data, so this proxy and loSvc1 stay null until something else assigns them.
        /// </summary>
        private MainReportProxy.MainReportsServiceClient _MainReportProxy = null;
        private bool isSaveSetting = false;
        private normalageingsetting _normalAgeing = new normalageingsetting();
        DayToDayProxy.DayToDayServiceClient loSrv = null;
        ServiceReference1.Service1Client loSvc1 = null;
        MISReportProxy.MISReportsServiceClient loWebSrv = null;
        /// <summary>
        /// The as cast yields null if the current application is not an App, and the first use of
        /// app.lcLicVal in the constructor would then throw, which the constructor's catch would
        /// log.
        /// </summary>
        public App app = (App.Current as App);
        CheckEdit nchkEntireExch = null;
        CheckEdit nchkEntireBr = null;
        CheckEdit nchkProd = null;
        /// <summary>
        /// These three flags start true, while the three CheckEdit fields above them start null.
        /// </summary>
        bool lbnchkEntireExch = true;
        bool lbnchkEntireBr = true;
        bool lbnchkProd = true;
        //used for sms send
        private LDSendSMS gcSMS = null;
        SaveFileDialog objSFD = null;
        private bool lRefreshedClicked = false;
        bool CallSMS = false;
        /// <summary>
        /// Becomes the DataContext of grdDebtCredtAnalysis once the constructor has set its twelve
        /// bucket limits.
        /// </summary>
        GrdHeader _GrdHeader = new GrdHeader();
        /// <summary>
        /// Field defaults of 7, 15, 45, then 60 to 180 in steps of 15; the constructor writes its
        /// own, different limits into _GrdHeader rather than copying these.
        /// </summary>
        short tnTotaldays1 = 7;
        short tnTotaldays2 = 15;
        short tnTotaldays3 = 45;
        int tnTotaldays4 = 60;
        int tnTotaldays5 = 75;
        int tnTotaldays6 = 90;
        int tnTotaldays7 = 105;
        int tnTotaldays8 = 120;
        int tnTotaldays9 = 135;
        int tnTotaldays10 = 150;
        int tnTotaldays11 = 165;
        int tnTotaldays12 = 180;
        string lcSpinHead1 = string.Empty;
        string lcSpinHead2 = string.Empty;
        string lcSpinHead3 = string.Empty;
        string lcSpinHead4 = string.Empty;
        string lcSpinHead5 = string.Empty;
        string lcSpinHead6 = string.Empty;
        string lcSpinHead7 = string.Empty;
        string lcSpinHead8 = string.Empty;
        string lcSpinHead9 = string.Empty;
        string lcSpinHead10 = string.Empty;
        string lcSpinHead11 = string.Empty;
        string lcSpinHead12 = string.Empty;
        string tcColHeader = string.Empty;
        string _BranchName = string.Empty;
        string tcBeneficiarydpid = string.Empty;
        string tcBeneficiarydpcode = string.Empty;
        string p_Error = string.Empty;
        string lcXmlFileName = string.Empty;
        string tcOption = string.Empty;
        string tcFirmFilter = string.Empty;
        string lcExchFilter = string.Empty;
        string lcBranchFilter = string.Empty;
        string lcExchangecode = string.Empty;
        string lcProdFilter = string.Empty;
        string tcDatacriteria = string.Empty;
        string tcDbfalias = string.Empty;
        string tcBackend = string.Empty;
        string tcMainString = string.Empty;
        string tcSubString = string.Empty;
        string lcString = string.Empty;
        string lcSQL = string.Empty;
        string lcFuturesbooktype = string.Empty;
        string lcFileName = string.Empty;
        string strReoprtHeader = string.Empty;
        string _ExchangeDetails = string.Empty;
        String lcStr = String.Empty;
        string tcProductcode = string.Empty;
        bool ChangeHeaderTL = false;
        bool nTplus2ageing = false;
        string tcMalphodoExpFile = string.Empty;

        /// <summary>
        /// Apart from _tblld, these lists start null and stay null until some handler fills them.
        /// </summary>
        List<AgeingAcrossYearSC> _lstDebtCredtAgeing = null;
        List<AgeingAcrossYearSC> _lstSEBItAgeing = null;
        List<Model.tblld> _tblld = new List<Model.tblld>();
        List<GetBranchMaster> _listBranch = null;
        List<AppControls.tbllds> lstShortcutInfo = null;
        List<GetBranchMaster> _BranchCode = null;
        List<GetFirmMaster> cboFirmSc = null;
        List<SMSSEND> _lcSortedList = null;
        AgeingAcrossYearSC loRow = null;
        List<AgeingAcrossYearSC> AgeingAcrossYearlst = null;
        List<AgeingAcrossYearSC> AgeingAcrossYearTemp = null;
        List<object> loResult = null;
        List<ListContainer> mContainer = null;
        List<getExchangemaster> _listExchange = null;
        List<GetProductMaster> _listProduct = null;
        List<GetFirmMaster> _listFirm = null;
        List<GetFirmMaster> mFirmdetails = null;
        List<AgeingAcrossYearSC> loDebtCredtAnalysisData = null;
        private DownloadEngine DownloadEngine;
        List<AgeingAcrossYearSC> lsttSendEmail = null;
        List<ReportStatus> _ReportStatus = null;
        public DuplexExportStatus DuplexExpStatus = new DuplexExportStatus();
        ReportProgressDuplexProxy.ReportProgressServiceClient mDuplex;

        List<ListContainer> _listContainer = null;

        List<EmailLogGrid> lstEmailLogGrid = null;
        #endregion

        #region Constructor

        /// <summary>
        /// Option picks the report variant, and every layout branch below compares against it, so
        /// it is stored in tcOption before any of those checks run.
        /// </summary>
        public Ageingacrossyear(string Option)
        {
            try
            {
                // Set before InitializeComponent, so the control is already marked single-instance
                // when its visual tree is built.
                AllowMultipleInstance = false;
                this.InitializeComponent();
                // Only when the licence value equals this exact literal does the
                // include-previous-year box start unchecked; otherwise it keeps its XAML state.
                if (app.lcLicVal == "GSS-000001") nchkInclPrvYear.IsChecked = false;
                ShortCutBind();
                _CurrActionControl = navCrud;
                tcOption = Option;
                GridColumnGenerator();
                // Formatting today as dd/MM/yyyy and parsing it back with en-GB yields today's
                // date at midnight, the same value as DateTime.Today, for all three pickers.
                dtxtFinDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                dtxtMarketDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                dtxtPOADate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                #region Inserted 
                // The KeyDown handlers for the exchange, branch and product boxes are attached in
                // code rather than in XAML.
                ccboExchange.KeyDown += new KeyEventHandler(ccboExchange_KeyDown);
                leBranch.KeyDown += new KeyEventHandler(leBranch_KeyDown);
                ccboProdCat.KeyDown += new KeyEventHandler(ccboProdCat_KeyDown);
                // Checking the SEBI ageing box runs its own handler, and unchecking it only
                // empties grdSEBI.
                nchkSebiAge.Checked += nchkSebiAge_Checked;
                nchkSebiAge.Unchecked += nchkSebiAge_Unchecked;
                #endregion
                // The call only starts here; its result arrives later in
                // loWebSrv_getMasterDetailsCompleted, so nothing after this line can rely on
                // master details being loaded.
                loWebSrv = ServiceFactory.CreateMISReportsClient();
                loWebSrv.getMasterDetailsCompleted += new EventHandler<FenraTo.MISReportProxy.getMasterDetailsCompletedEventArgs>(loWebSrv_getMasterDetailsCompleted);
                loWebSrv.getMasterDetailsAsync(tcOption);

                // The firm list is fetched the same way, and FillCompany runs right after the
                // request starts without waiting for loSrv_GetFirmMasterCompleted.
                loSrv = ServiceFactory.CreateDayToDayClient();
                loSrv.GetFirmMasterCompleted += new EventHandler<FenraTo.DayToDayProxy.GetFirmMasterCompletedEventArgs>(loSrv_GetFirmMasterCompleted);
                loSrv.GetFirmMasterAsync();
                FillCompany();
                // Triples the current size; a Width or Height still on automatic (NaN) stays NaN.
                Width = Width * 3;
                Height = Height * 3;

                // Three mutually exclusive layouts follow: this option, the two options of the
                // next branch, and every other option, which falls through to the else.
                if (tcOption == "brDebtorsCre1837")
                {
                    navCrud.ShowSettings = true;
                    navCrud.ShowSave = false;
                    navCrud.ShowExport = true;
                    lblSebiAgeing.Visibility = lblExclInst.Visibility = lblRecEntr.Visibility = lblIgCTCT.Visibility = Visibility.Collapsed;
                }
                else if (tcOption == "brNOWFrontEn2573" || tcOption == "brclistats2968")
                {
                    // Both options of this branch hide the SEBI, exclusion, receipt and status
                    // labels, and they take the family, dealer and hierarchy code and name columns
                    // out of the column chooser.
                    navCrud.ShowSave = false;
                    lblSebiAgeing.Visibility = lblExclInst.Visibility = lblRecEntr.Visibility = lblIgCTCT.Visibility = lblActiveClients.Visibility = lblIgBouncedChq.Visibility = Visibility.Collapsed;
                    lblActiveClients.Visibility = lblIgBouncedChq.Visibility = Visibility.Collapsed;
                    // Locks the data criteria box so it cannot be changed for these two options.
                    ccboDataCriteria.IsEnabled = false;
                    grdDebtCredtAnalysis.Columns["Cfamilyname"].ShowInColumnChooser = grdDebtCredtAnalysis.Columns["Csubfamilyname"].ShowInColumnChooser = grdDebtCredtAnalysis.Columns["Cdealername"].ShowInColumnChooser = false;
                    grdDebtCredtAnalysis.Columns["Cteamleadername"].ShowInColumnChooser = grdDebtCredtAnalysis.Columns["Cintroducername"].ShowInColumnChooser = grdDebtCredtAnalysis.Columns["Crelationshipname"].ShowInColumnChooser = false;
                    grdDebtCredtAnalysis.Columns["Cnationalheadcode"].ShowInColumnChooser = grdDebtCredtAnalysis.Columns["Cnationalheadname"].ShowInColumnChooser = grdDebtCredtAnalysis.Columns["Cregionalheadcode"].ShowInColumnChooser = false;
                    grdDebtCredtAnalysis.Columns["Cregionalheadname"].ShowInColumnChooser = grdDebtCredtAnalysis.Columns["Cregionalmanagercode"].ShowInColumnChooser = grdDebtCredtAnalysis.Columns["Cregionalmanagername"].ShowInColumnChooser = false;
                    grdDebtCredtAnalysis.Columns["Careamanagercode"].ShowInColumnChooser = grdDebtCredtAnalysis.Columns["Careamanagername"].ShowInColumnChooser = grdDebtCredtAnalysis.Columns["Cbranchmanagercode"].ShowInColumnChooser = false;
                    grdDebtCredtAnalysis.Columns["Cbranchmanagername"].ShowInColumnChooser = grdDebtCredtAnalysis.Columns["Cclusterheadcode"].ShowInColumnChooser = grdDebtCredtAnalysis.Columns["Cclusterheadname"].ShowInColumnChooser = false;
                    grdDebtCredtAnalysis.Columns["Cteammanagercode"].ShowInColumnChooser = grdDebtCredtAnalysis.Columns["Cteammanagername"].ShowInColumnChooser = false;
                    // The second of the two options turns the screen into a fund-release view: it
                    // retitles the tab, hides the exchange, branch and product selectors, and
                    // hides the bucket columns.
                    if (tcOption == "brclistats2968")
                    {
                        tbItmAge.Header = "Fund Release";
                        layClrStk.Visibility = Visibility.Visible;
                        lblSelectionCriteria.Visibility = Visibility.Visible;
                        lgclearbalance.Orientation = System.Windows.Controls.Orientation.Horizontal;
                        lgclearbalance.VerticalAlignment = System.Windows.VerticalAlignment.Center;
                        lblFinPosition.Label = "Transaction Date";
                        lytgExchange.Visibility = lytBranch.Visibility = lytProduct.Visibility = lgamountname.Visibility = layoutFlip.Visibility =
                        lay_1.Visibility = System.Windows.Visibility.Collapsed;
                        colInactive.Visible = false;
                        Col13.Visible = false;
                        Col14.Visible = false;
                        Col15.Visible = false;
                        Col16.Visible = false;
                        Col17.Visible = false;
                        Col12.Visible = false;
                        Col18.ShowInColumnChooser = false;
                        Col18.Visible = false;
                        Col19.Visible = false;
                        Col20.Visible = false;
                        Col21.Visible = false;
                        Col22.Visible = false;
                        Col23.Visible = false;
                        ColIDBI19.Visible = false;
                        ColIDBI20.Visible = false;
                        ColIDBI21.Visible = false;
                        ColIDBI22.Visible = false;
                        ColIDBI23.Visible = false;
                        ColIDBI24.Visible = false;
                        // The five T columns, the authorisation type column and the three date
                        // columns are made visible instead of the bucket columns.
                        ColT1.Visible = true;
                        ColT2.Visible = true;
                        ColT3.Visible = true;
                        ColT4.Visible = true;
                        ColT5.Visible = true;
                        Authorizationtype.Visible = true;
                        Maxdate.Visible = true;
                        Lastsettledate.Visible = true;
                        Lastreceiptdate.Visible = true;
                        // Fixes the column order from index 5 to 15: the three date columns first,
                        // then Col4 to Col6, then ColT1 to ColT5.
                        Maxdate.VisibleIndex = 5;
                        Lastsettledate.VisibleIndex = 6;
                        Lastreceiptdate.VisibleIndex = 7;
                        Col4.VisibleIndex = 8;
                        Col5.VisibleIndex = 9;
                        Col6.VisibleIndex = 10;
                        ColT1.VisibleIndex = 11;
                        ColT2.VisibleIndex = 12;
                        ColT3.VisibleIndex = 13;
                        ColT4.VisibleIndex = 14;
                        ColT5.VisibleIndex = 15;
                        navCrud.ShowExport = navCrud.ShowSMS = true;
                    }
                }
                else
                {
                    // Every option not matched above, including brDebtorsCre1834, gets export and
                    // SMS buttons and the running-balance and square-off labels.
                    navCrud.ShowExport = navCrud.ShowSMS = true;
                    lblRunningBalMethod.Visibility = System.Windows.Visibility.Visible;
                    lblSqOff.Visibility = System.Windows.Visibility.Visible;
                }


                // brDebtorsCre1834 also gets settings, split and send-mail buttons and has the
                // Design button disabled.
                if (tcOption == "brDebtorsCre1834")
                {
                    navCrud.ShowSettings = true;
                    navCrud.ShowSplit = navCrud.ShowSendMail = true;
                    navCrud.EnableButton(AppControls.ButtonType.Design, false);
                }

                // Further set-up for brDebtorsCre1834: two extra columns at indexes 23 and 24,
                // labels for the mall, square-off dates and setup tabs, and row highlighting.
                if(tcOption == "brDebtorsCre1834")
                {
                    Col20_new.Visible = true;
                    Col20_new1.Visible = true;
                    Col20_new.VisibleIndex = 23;
                    Col20_new1.VisibleIndex = 24;
                    lblBenId.Visibility = tbItmMall.Visibility = lblCretDt.Visibility = lblTermCd.Visibility = lblCashPaydt.Visibility = lblFoPaydt.Visibility = lblSetupAcc.Visibility = lblTplus.Visibility = lblTrnDt.Visibility = tbSqrDates.Visibility = lbl1.Visibility = lbTraModClea.Visibility = Visibility.Visible;
                    // Paints the whole row in vwSqrDates yellow whenever that row's NRECNO field
                    // equals 7.
                    var FormatCondition = new FormatCondition();
                    FormatCondition.FieldName = "NRECNO";
                    FormatCondition.Expression = "[NRECNO] = 7 ";
                    FormatCondition.Format = new Format { Background = Brushes.Yellow };
                    FormatCondition.ApplyToRow = true;
                    vwSqrDates.FormatConditions.Add(FormatCondition);
                }

                ButtonFuncCall();

                // Called after ButtonFuncCall, so this button state is the one left in place once
                // construction finishes.
                BtnEnableDissable(true, false, false, false);
                // Bucket limits for the grid: 7, 15 and 30 days, then steps of 15 up to 165 (45,
                // 60, … 165), twelve in all.
                _GrdHeader.tnTotaldays1 = 7;
                _GrdHeader.tnTotaldays2 = 15;
                _GrdHeader.tnTotaldays3 = 30;
                _GrdHeader.tnTotaldays4 = 45;
                _GrdHeader.tnTotaldays5 = 60;
                _GrdHeader.tnTotaldays6 = 75;
                _GrdHeader.tnTotaldays7 = 90;
                _GrdHeader.tnTotaldays8 = 105;
                _GrdHeader.tnTotaldays9 = 120;
                _GrdHeader.tnTotaldays10 = 135;
                _GrdHeader.tnTotaldays11 = 150;
                _GrdHeader.tnTotaldays12 = 165;
                grdDebtCredtAnalysis.DataContext = _GrdHeader;
            }
            catch (Exception exec)
            {
                // Any failure in the steps above is only logged under the constructor's name; the
                // control is still created with whatever set-up ran before the exception.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exec.Message, exec.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
           
        }

        void nchkSebiAge_Unchecked(object sender, RoutedEventArgs e)
        {
            grdSEBI.ItemsSource = null;
        }

        /// <summary>
        /// The event argument carries the service result that SaveFile writes once the user
        /// confirms and picks a file.
        /// </summary>
        void loSvc1_SebiblocknewpurchaseCompleted(object sender, ServiceReference1.SebiblocknewpurchaseCompletedEventArgs e)
        {
            IsLoading = false;
            // Detaches the handler so a later subscription before the next call does not run it
            // twice.
            loSvc1.SebiblocknewpurchaseCompleted -= new EventHandler<SebiblocknewpurchaseCompletedEventArgs>(loSvc1_SebiblocknewpurchaseCompleted);
            // The export prompt appears only when DeCompressor.ErrorHandle returns true for the
            // call's error; otherwise the method ends with loading already cleared.
            if (DeCompressor.ErrorHandle(e.Error, ""))
            {
                ConfirmationWindow loConfWindow = new ConfirmationWindow("Export the Ageing File", "Confirmation Window");
                // The delegate captures e, so the completed result stays available until the user
                // answers the confirmation window.
                loConfWindow.WorkDone += delegate
                {
                    IsLoading = false;
                    loSvc1.SebiblocknewpurchaseCompleted -= new EventHandler<SebiblocknewpurchaseCompletedEventArgs>(loSvc1_SebiblocknewpurchaseCompleted);
                    objSFD = new SaveFileDialog();
                    // Offers "Data" as the default name and lists only .sym files.
                    objSFD.FileName = "Data"; // Default file name
                    objSFD.Filter = "Sym Format (*.sym)|*.sym"; // Filter files by extension
                    if (objSFD.ShowDialog() == true)
                    {
                        // The indicator is turned on just before writing; SaveFile turns it off
                        // again in its finally block.
                        ShowProgressIndicator(true);
                        SaveFile(e);
                    }
                    else
                    {
                        // Cancelling the dialog only clears loading; nothing is written.
                        IsLoading = false;
                    }
                };
                loConfWindow.Show();
            }
        }

        /// <summary>
        /// Written from its caller above (not in the source): the loading state stands for
        /// the progress indicator.
        /// </summary>
        private void ShowProgressIndicator(bool show)
        {
            // Shown or hidden only through the control's IsLoading flag.
            IsLoading = show;
        }

        /// <summary>
        /// Written from its caller above (not in the source): writes the bytes the server sent
        /// unchanged into the file chosen in objSFD, as the other screens save a clsZipFile.
        /// </summary>
        private void SaveFile(SebiblocknewpurchaseCompletedEventArgs e)
        {
            // When the result or its ZipStream is null, no file is opened or written and only the
            // indicator is cleared.
            try
            {
                if (e.Result != null && e.Result.ZipStream != null)
                {
                    // OpenFile is called only once a save location has been chosen, and the stream
                    // is written through a BinaryWriter.
                    System.IO.BinaryWriter sw = new System.IO.BinaryWriter(objSFD.OpenFile());
                    sw.Write(e.Result.ZipStream);
                    // Closing the writer flushes it and closes the stream returned by OpenFile.
                    sw.Close();
                }
            }
            finally
            {
                // Runs even when the write throws, so the indicator never stays on; the exception
                // itself is not caught here and reaches the confirmation delegate.
                ShowProgressIndicator(false);
            }
        }
        #endregion
    }
}
