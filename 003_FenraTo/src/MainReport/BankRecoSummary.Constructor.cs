/*
 * Builds the bank reconciliation summary screen and then reshapes it for the report option string
 * passed in. The constructor first sets every field to a starting value, then runs
 * InitializeComponent and the shared toolbar, shortcut and report-code setup. After that, one long
 * if/else-if chain keyed on tcOption shows, hides, relabels and locks layout items, grid columns
 * and toolbar buttons. Some options also create a service client and start an asynchronous load of
 * exchanges, firms or client details; the completed handlers then fill the screen after the
 * constructor returns. A few later if blocks apply extra settings to overlapping option sets, and
 * CheckRole runs last for a subset.
 */
using AppControls;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.Hierarchy;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.PdfViewer;
using Model;
using FenraTo.AddonProxy;
using FenraTo.DayToDayProxy;
using FenraTo.MainReportProxy;

using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using PdfViewer = DevExpress.Xpf.PdfViewer.PdfViewer;
using System.IO;
using System.Security.Cryptography;
using System.Security;
using TalteTra;
using Microsoft.Win32;
using Microsoft.VisualBasic;
using DevExpress.Xpf.Grid.TreeList;
using DevExpress.Xpf.Printing;
using System.Windows.Forms;
using Lang = System.Globalization;

namespace FenraTo.MainReport
{
    public partial class BankRecoSummary : BaseControl, IBaseControl
    {
        /// <summary>
        /// OptionName picks one of many report variants; an option string matched by none of the
        /// branches below keeps the default layout from InitializeComponent with only the common
        /// setup applied.
        /// </summary>
        public BankRecoSummary(string OptionName)
            : base()
        {
            // Fields get their starting values before InitializeComponent. The service clients
            // (mClient, loWebSrv, mOptionHistory) start as null and are created only by the option
            // branches that need them, so for other options they stay null.
            _MainReportProxy = null;
            loWebSrv = null;
            lcExportFile = string.Empty;
            lcfinalsegallocationFile = string.Empty;
            // The company financial-year bounds are parsed day-first with the en-GB culture, so
            // 05/04 of a year reads as 5 April, not 4 May; a string in any other layout makes
            // ParseExact throw and the control is not built.
            ldStartsysdate = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new Lang.CultureInfo("en-GB"));

            ldEndsysdate = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new Lang.CultureInfo("en-GB"));
            _BankSum = null;
            _Ledger = null;
            _SpanMar = null;
            _VarMar = null;
            _BankBal = null;
            _Debt = null;
            _benoperation = null;
            mClient = null;
            tcOption = string.Empty;
            mGridGenrater = new SearchBox();
            mMarGrid = new SearchBox();
            mVarGrid = new SearchBox();
            mRecoGrid = new SearchBox();
            mDeGrid = new SearchBox();
            mMinSpanGrid = new SearchBox();
            ischkselct = false;
            lczoomdata = false;
            isrefresh = false;
            mDetails = new SearchBox();
            loGrid = new GridControl();
            loGrdView = new EvraNex();
            tcSelect = string.Empty;
            _Ang = new List<int>();
            _ModParam = new Model.ModBankSumParamSC();
            mUtility = null;
            _CsvFileName = string.Empty;
            loSlipBookPrint = new BaseDXWindow();
            mOptionHistory = null;
            _lstFirm = null;
            lstselect = new List<Model.tblld>();
            lcZoomOpt = string.Empty;
            strReportHeader = string.Empty;
            _CalledHistory = null;
            _bankreco = new Model.BankRecoSummarysetting();
            listFinyear = null;
            objUploader = null;
            lOptionSelect = false;
            collexport = null;
            fundretained = null;
            deposit = null;
            fundreq = null;
            funavl = null;
            clactive = null;
            excoll = null;
            Finalall = null;
            Deallocation = null;
            listSegDash = null;
            // tcOption is set after InitializeComponent but before CrudNavigation, ShortCutBind
            // and GenerateReportCode, so those calls run with the chosen option already stored.
            InitializeComponent();
            tcOption = OptionName;
            _CurrActionControl = BtnBasic;
            CrudNavigation();
            ShortCutBind();
            GenerateReportCode();

            // Every date box starts at the current date; individual branches below overwrite some
            // of them.
            dtxtRecon.DateTime = DateTime.Now;
            dtxtMkt.DateTime = DateTime.Now;
            dtxtEPNdt.DateTime = DateTime.Now;
            dtxtEnd.DateTime = DateTime.Now;
            dtxtEPI.DateTime = DateTime.Now;
            // Regenerate starts disabled for every option.
            BtnBasic.EnableButton(ButtonType.Regenerate, false);
            // tcOption was just assigned from OptionName, so mixing tcOption and OptionName in
            // these tests compares the same string. This first group covers the SEBI inspection
            // variants, which hide the standard bank summary grid and its debit/credit totals.
            if (tcOption.Equals("brSEBIInspec2623") || tcOption.Equals("brSEBIInspec2624") || tcOption.Equals("brSEBIInspec2627") || tcOption.Equals("brSEBIInspec2632") || tcOption.Equals("brSEBIInspec2633")
                || tcOption.Equals("brSEBIInspec2634") || tcOption.Equals("brSEBIInspec2665") || OptionName.Equals("brSEBIInspec2692") || OptionName.Equals("brInspection2970"))
            {
                BtnBasic.ShowPrint = false;
                layoutItem1.Label = "Transaction Date";

                layoutItemDRCR.Visibility = layoutItem2.Visibility = layoutItem3.Visibility = GrpgrdBankSumm.Visibility = System.Windows.Visibility.Collapsed;

                // Option 2623 shows the gross debit/credit and own-purpose group, relabels two
                // shared check boxes, and defaults Use Value Date to checked.
                if (tcOption.Equals("brSEBIInspec2623"))
                {
                    lyGrossDrCr.Visibility = lytGrpChk.Visibility = lytChkExclCUST.Visibility = lytChkIncBen.Visibility = GrpOwnPurp.Visibility = lytChkIncExAs.Visibility = System.Windows.Visibility.Visible;
                    lytChkIncBen.Label = "Imported Bank Balance";
                    lytChkIncExAs.Label = "Exclude Pro Clients";

                    lytChkRecoBal.Visibility = lytChkIncMarg.Visibility = System.Windows.Visibility.Collapsed;
                    lyUsevaluedate.Visibility = System.Windows.Visibility.Visible;
                    lyUsevaluedate.Label = "Use Value Date";
                    chkUsevaluedate.IsChecked = true;
                }
                else if (tcOption.Equals("brSEBIInspec2627") || tcOption.Equals("brSEBIInspec2632") || tcOption.Equals("brSEBIInspec2633" ) || tcOption.Equals("brSEBIInspec2665") || OptionName.Equals("brSEBIInspec2692") || OptionName.Equals("brInspection2970"))
                {
                    lytGrpChk.Visibility = System.Windows.Visibility.Visible;
                    GrpGripDynamic.Visibility = System.Windows.Visibility.Visible;
                    // Options 2632 and 2970 share the settings button, the extra check boxes and a
                    // checked Use Value Date. Only 2970 then turns the date into a start date with
                    // a visible end date.
                    if (tcOption.Equals("brSEBIInspec2632") || OptionName.Equals("brInspection2970"))
                    {
                        BtnBasic.ShowSettings = true;
                        lyGrossDrCr.Visibility = lytChkIncBen.Visibility = lytChkExclCUST.Visibility = lytmg13var.Visibility = lytChkIncExAs.Visibility = lytChkExclPro.Visibility = lytselect.Visibility = lyUsevaluedate.Visibility = System.Windows.Visibility.Visible;
                        chkUsevaluedate.IsChecked = true;
                        lytChkIncBen.Label = "Include Cash Var Margin";
                        lytChkRecoBal.Label = "Imported Bank Balance";
                         if (OptionName.Equals("brInspection2970"))
                        {
                            layoutItem1.Label = "Start Date";
                            layEndDt.Visibility = System.Windows.Visibility.Visible;
                            // For 2970 the reconciliation box is moved from today back to the
                            // financial-year start, parsed with the same dd/MM/yyyy rule as in the
                            // field setup.
                            dtxtRecon.DateTime = Convert.ToDateTime(System.DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new Lang.CultureInfo("en-GB")));
                        }
                        FillDetail();

                        // Option 2632 forces the cash var margin and Mg13 var margin boxes on and
                        // disables their layout items, so the user cannot clear them.
                        if (tcOption.Equals("brSEBIInspec2632"))
                        {
                            lytChkIncBen.IsEnabled = lytmg13var.IsEnabled = false;
                            chkInclBen.IsChecked = true;
                            chkmg13var.IsChecked = true;
                            lyCCRePldStk.Visibility = System.Windows.Visibility.Visible;
                        }
                    }
                    else if (tcOption.Equals("brSEBIInspec2633"))
                    {
                        BtnBasic.ShowSettings = true;
                        dtxtRecon.Width = dtxtMkt.Width = 95;
                        lytGrpPrious.Visibility = System.Windows.Visibility.Visible;
                        layStartDt.Visibility = layTranDt.Visibility = layRevDt.Visibility = lytEntFirm.Visibility = System.Windows.Visibility.Collapsed;
                        cbcFirm.IsEnabled = true;
                        GrpGripDynamic.Visibility = System.Windows.Visibility.Collapsed;
                        GrpBento.Visibility = lytChkIncExAs.Visibility = lytExchCode.Visibility = GrpBseFund.Visibility = lytChkIncBen.Visibility = layMktDt.Visibility = lytExch.Visibility = System.Windows.Visibility.Visible;
                        lytChkIncExAs.Label = "Check Seg. Act.";
                        dtFrom.DateTime = dtEnd.DateTime = System.DateTime.Now;
                        mClient = ServiceFactory.CreateMainReportsClient();
                        mClient.GetExchangeCompleted += new EventHandler<GetExchangeCompletedEventArgs>(mClient_GetExchangeCompleted);
                        mClient.GetExchangeAsync("");
                      
                        getCommodity();
                    }
                    else if (tcOption.Equals("brSEBIInspec2665"))
                    {
                        tblBseFund.ReportCode = "1064";
                        BtnBasic.ShowExport = true;
                        layoutItem1.Label = "Trans. Date";
                        lytChkIncMarg.Label = "Incl. Margin Acc.";
                        lytChkRecoBal.Label = "Recon. Bal. Only";
                        lytChkIncBen.Label = "Incl. Ben Margin Acc.";

                        dtFrom.DateTime = dtEnd.DateTime = System.DateTime.Now;
                        cboExch.Width = cboExchange.Width = 75;
                        dtxtRecon.Width = dtxtMkt.Width = 95;
                        // Taken together, these two lines make visible the UCC,
                        // customer-exclusion, Bento, exchange-code and BSE fund items along with
                        // the market date; several items are set in both lines.
                        lytOnlyUccReg.Visibility = lytChkExclCUST.Visibility = lytChkIncExAs.Visibility = GrpBseFund.Visibility = lytChkIncBen.Visibility = layMktDt.Visibility = lytExchCodeChk.Visibility = System.Windows.Visibility.Visible; 
                        GrpBento.Visibility = lytChkIncExAs.Visibility = lytExchCode.Visibility = GrpBseFund.Visibility = lytChkIncBen.Visibility = layMktDt.Visibility = lytExchCodeChk.Visibility = System.Windows.Visibility.Visible; 
                        GrpGripDynamic.Visibility = System.Windows.Visibility.Collapsed;
                        lytChkIncExAs.Label = "Check Seg. Act.";


                        // Same exchange request as in the 2633 branch; the completed handler is
                        // attached just after the call is issued.
                        mClient = ServiceFactory.CreateMainReportsClient();
                        mClient.GetExchangeAsync("");
                        mClient.GetExchangeCompleted += new EventHandler<GetExchangeCompletedEventArgs>(mClient_GetExchangeCompleted);
                      
                        getCommodity();
                        // Email and mobile columns are hidden and the remaining bands and
                        // commodity columns get explicit positions: fund balance 3, end of day 4,
                        // pledge 5, page 6, settlement date 7, commodity totals 9 to 11.
                        GCBandMail.Visible = gcEmail.Visible = false;
                        gcMobile.Visible = false;
                        GRBandFundBal.VisibleIndex = 3;
                        GRBandEndDay.VisibleIndex = 4;
                        GRBPlg.VisibleIndex = 5;
                        GCBandPage.Visible = true;
                        GCBandPage.VisibleIndex = 6;
                        GCTotComm.Visible = GCTotCommPlg.Visible = GCTotCommRais.Visible = true;
                        GCTotComm.VisibleIndex = 9;
                        GCTotCommPlg.VisibleIndex = 10;
                        GCTotCommRais.VisibleIndex = 11;
                        GRBSetDate.VisibleIndex = 7;
                        // IsLoading is set right after the asynchronous request has been started,
                        // as in the firm-master branches below.
                        IsLoading = true;
                    }
                    else if (OptionName.Equals("brSEBIInspec2692")){
                        tblDynamic.ReportCode = "609";
                        lytChkRecoBal.Label = "Exclude Bill";
                    }
                    GenerateBrowseWindow(0, null, null);
                }
                else if (tcOption.Equals("brSEBIInspec2624"))
                {
                    lyCCRePldStk.Visibility = lyGrossDrCr.Visibility = lytGrpChk.Visibility = lytChkExclCUST.Visibility = lytChkExclPro.Visibility = lytChkIncBen.Visibility = GrpMargPurp.Visibility = lytChkIncExAs.Visibility = System.Windows.Visibility.Visible;
                    lytChkIncBen.Label = "Include Cash Var Margin";
                    lytChkRecoBal.Label = "Imported Bank Balance";
                    lytChkIncMarg.Label = "Include Ex-As Value";
                    lytChkIncExAs.Label = "Exclude Pro Clients";
                    lytChkExclPro.Label = "Mg13 Var Margin";

                    lytChkIncBen.IsEnabled = lytChkExclPro.IsEnabled = false;
                    chkInclBen.IsChecked = chkExclPro.IsChecked = true;
                }
                else if (tcOption.Equals("brSEBIInspec2634"))
                {
                    lytGrpChk.Visibility = lytChkExclCUST.Visibility = lytChkExclPro.Visibility = lytChkIncBen.Visibility = GrpFundForPropPur.Visibility = lytChkIncExAs.Visibility = System.Windows.Visibility.Visible;
                    lytChkIncBen.Label = "Imported Bank Balance";
                    lytChkIncExAs.Label = "Exclude Pro Clients";
                    lytChkIncMarg.Label = "Include Cash Var Margin";
                    lytChkExclPro.Label = "Mg13 Var Margin";
                    lytChkRecoBal.Visibility = System.Windows.Visibility.Collapsed;
                }
            }
            else if (tcOption.Equals("brfamcomp2724") || tcOption.Equals("brBranchHOBr2722"))
            {
                // Only the branch/HO option swaps in its own report codes for the four day-wise
                // and month-wise grids.
                if (tcOption.Equals("brBranchHOBr2722"))
                {
                    tblDayeWise.ReportCode = "777";
                    tblDayeWise2.ReportCode = "778";
                    tblMonthWise.ReportCode = "779";
                    tblMonthWise2.ReportCode = "780";
                }
                SelectCriteriaTop.IsCollapsible = true;
                layoutItem1.Visibility = GrpgrdBankSumm.Visibility = layoutItem2.Visibility = layoutItemDRCR.Visibility = layoutItem3.Visibility = System.Windows.Visibility.Collapsed;
                lytGrpPrious.Visibility = GrpUniqClient.Visibility = System.Windows.Visibility.Visible;
                dtxtTrans.DateTime = dtxtRev.DateTime = System.DateTime.Now;
                BtnBasic.ShowPrint = false;
                mOptionHistory = new AddonServiceClient();
                mOptionHistory.GetFirmMasterCompleted += new EventHandler<FenraTo.AddonProxy.GetFirmMasterCompletedEventArgs>(mOptionHistory_GetFirmMasterCompleted);
                mOptionHistory.GetFirmMasterAsync("");
                IsLoading = true;
            }
            else if (tcOption.Equals("brFirmBroker2729") || tcOption.Equals("brSEBIInspec2753") || tcOption.Equals("brBranchHOBr2734"))
            {
                if (tcOption.Equals("brBranchHOBr2734"))
                {
                    lytReport.Visibility = Visibility.Visible;
                    // The report-type combo is read once here, during construction, to decide
                    // whether the segment and daily-exchange columns are shown; when they are
                    // hidden they are also removed from the column chooser.
                    if (cboRepoTyp.Text.Equals("Exchange Level"))
                    {
                        ColSeg.Visible = ColDailyExch.Visible = true;
                    }
                    else
                    {
                        ColSeg.Visible = ColDailyExch.Visible = false;
                        ColSeg.ShowInColumnChooser = ColDailyExch.ShowInColumnChooser = false;
                    }
                    ColRegCod.ShowInColumnChooser = ColRegName.ShowInColumnChooser = ColZonCod.ShowInColumnChooser = ColZonName.ShowInColumnChooser = true;
                    ColBrCod.Visible = ColBrName.Visible = true;
                    tblDailyAny.ReportCode = "776";
                }
                SelectCriteriaTop.IsCollapsible = true;
                layoutItem1.Visibility = GrpgrdBankSumm.Visibility = layoutItem2.Visibility = layoutItemDRCR.Visibility = layoutItem3.Visibility = System.Windows.Visibility.Collapsed;

                lytGrpPrious.Visibility = lytOpPrim.Visibility = layStartDt.Visibility = GrpDailyAnyl.Visibility = System.Windows.Visibility.Visible;
                
                
                // Option 2753 detaches dtxtTran_Validate from the end-date box, hides the
                // daily-analysis items and shows the STPI grid and charge fields; double-clicking
                // an STPI row goes to the same handler as the summary grid.
                if (tcOption.Equals("brSEBIInspec2753"))
                {
                    dtxtTrans.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(dtxtTran_Validate);
                    dtFrom.DateTime = dtEnd.DateTime = System.DateTime.Now;
                    layRevDt.Visibility = dtxtRev.Visibility = lytOpPrim.Visibility = chkOpPrm.Visibility = GrpDailyAnyl.Visibility = System.Windows.Visibility.Collapsed;
                    GrpSTPI.Visibility = layExch.Visibility = layOther.Visibility = layClear.Visibility = layTurn.Visibility = System.Windows.Visibility.Visible;
                    tblSTPI.RowDoubleClick += new RowDoubleClickEventHandler(dgvBankRecoSummary_RowDoubleClick);
                    layOther.Label = "SEBI Chg.";
                    layClear.Label = "Clearing Chg.";
                    layTurn.Label = "Turnover Chg.";
                }
                
                layTranDt.Label = "End Date";

                // The end date defaults to today and the start date to the first day of the same
                // month; on the 17th of a month, the start is the 1st of that month and year.
                dtxtTrans.DateTime = dtxtStart.DateTime = dtxtRev.DateTime = System.DateTime.Now;
                DateTime loDate = dtxtTrans.DateTime;
                DateTime startDate = new DateTime(loDate.Year, loDate.Month, 1);
                dtxtStart.DateTime = startDate;
                BtnBasic.ShowPrint = false;
                mOptionHistory = new AddonServiceClient();
                mOptionHistory.GetFirmMasterCompleted += new EventHandler<FenraTo.AddonProxy.GetFirmMasterCompletedEventArgs>(mOptionHistory_GetFirmMasterCompleted);
                // The firm-master request is filtered with "Scrip" for 2753 and with an empty
                // string for the other two options.
                mOptionHistory.GetFirmMasterAsync(tcOption.Equals("brSEBIInspec2753") ? "Scrip" : "");
                IsLoading = true;
            }
            else if (tcOption.Equals("brbankreco1675"))
            {
                cboSlctOtput.SelectedIndexChangedHandler += new AppControls.ComboSelectOutput.SlctOutputComboSelected(cboSlctOtput_SelectedIndexChangedHandler);
                layoutItemfinyear.Visibility = layusevaluedate.Visibility = System.Windows.Visibility.Visible;
                cboFinyear.Visibility = Visibility.Visible;
                layoutItem2.Width = layoutItem3.Width = 270;
                FillViewData();
            }
            else if (tcOption.Equals("brSEBIInspec2870"))
            {
                BtnBasic.ShowPrint = false;
                BtnBasic.ShowExportToExcel = false;
                BtnBasic.ShowLink = BtnBasic.ShowExport = true;
                GrpgrdBankBal.Visibility = lblExchOpApi.Visibility = Visibility.Visible;
                grdBankRecoSum.Visibility = System.Windows.Visibility.Collapsed;
                ctxtDebitTot.Visibility = ctxtDRCR.Visibility = txtNet.Visibility = System.Windows.Visibility.Collapsed;
            }
            else if (tcOption.Equals("brSegregatio2978") || tcOption.Equals("CollExportZoom") || tcOption.Equals("EarlyPayInZoom") || tcOption.Equals("StockRetainedWithTMZoom") || tcOption.Equals("brSegregatio2991"))
            {
                BtnBasic.ShowPrint =  BtnBasic.ShowExportToExcel = false;
                lyCorpVal.Visibility = Visibility.Visible;
                BtnBasic.ShowExport = true;
                // Only 2978 shows the early pay-in date and the MTF collateral option.
                if (tcOption.Equals("brSegregatio2978"))
                {
                    layEpnDt.Visibility = System.Windows.Visibility.Visible;
                     lyInclMTFColl.Visibility = System.Windows.Visibility.Visible;
                }
                layoutItem1.Label = "Tran. Dt.";
                if (tcOption.Equals("CollExportZoom") || tcOption.Equals("EarlyPayInZoom") || tcOption.Equals("StockRetainedWithTMZoom"))
                {
                    GenerateBrowseWindow(0, grdCollZoom, null);
                    GrpGridCollZoom.Visibility = Visibility.Visible;
                }
                else if (tcOption.Equals("FundsRetainBRKZoom"))
                {
                    TabHeader = "Funds Retained BreakUp - Zoom";
                    GenerateBrowseWindow(0, grdCollZoom, null);
                    GrpGridCollZoom.Visibility = Visibility.Visible;
                    GrpGripDynamic.Visibility = GrpgrdBankSumm.Visibility = GrpgrdBankBal.Visibility = Visibility.Collapsed;
                }
                else
                {
                    GenerateBrowseWindow(0, grdDynamic, null);
                    GrpGripDynamic.Visibility = Visibility.Visible;
                }
                // Whatever grid was chosen above, the standard summary and bank balance grids and
                // the debit/credit totals are collapsed for this group.
                GrpgrdBankSumm.Visibility = GrpgrdBankBal.Visibility = layoutItem2.Visibility = layoutItemDRCR.Visibility = layoutItem3.Visibility = Visibility.Collapsed;
                lyIgSubBrok.Visibility = lyCashColl.Visibility = Visibility.Visible;
                lyUseAgrNo.Visibility = Visibility.Visible;
                lySeg.Visibility = Visibility.Collapsed;
                lyFin.Visibility = Visibility.Collapsed;
                // The chained ifs form one combined condition: the exchange list is requested only
                // when the option is none of the listed zoom names, which in this group means 2978
                // and 2991, and the request always passes "brSegregatio2974".
                if (!tcOption.Equals("CollExportZoom"))
                if (!tcOption.Equals("FundsRetainBRKZoom"))
                if (!tcOption.Equals("EarlyPayInZoom"))
                if (!tcOption.Equals("StockRetainedWithTMZoom"))
                {
                    mClient = ServiceFactory.CreateMainReportsClient(); mClient.GetExchangeCompleted += new EventHandler<GetExchangeCompletedEventArgs>(mClient_GetExchangeCompleted);
                    mClient.GetExchangeAsync("brSegregatio2974");
                }
            }
            else if (tcOption.Equals("brSegregatio2974") || tcOption.Equals("brSegregatio2975") || tcOption.Equals("brSegregatio2976") || tcOption.Equals("brSegregatio2977") || tcOption.Equals("brSegregatio2980") || tcOption.Equals("FundsRetainBRKZoom")
                || tcOption.Equals("brSegregatio2981") || tcOption.Equals("brSegregatio2996"))
            {
                // Print and Excel export are hidden except for 2996, which sets its own button set
                // later.
                if (!tcOption.Equals("brSegregatio2996"))
                {
                    BtnBasic.ShowPrint = BtnBasic.ShowExportToExcel = false;
                }
                BtnBasic.ShowSave = true;
                layoutItem6.Margin = new System.Windows.Thickness(17, 0, 0, 0);
                lyCrocine1.Margin = lyCrocine2.Margin = new System.Windows.Thickness(85, 0, 0, 0);

                lyCrocine1.HorizontalAlignment = lyCrocine2.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
                // Every option in this group except 2980 drops the row double-click handler from
                // the dynamic grid, so only 2980 can drill down from a row.
                if (!tcOption.Equals("brSegregatio2980"))
                {
                    this.tblDynamic.RowDoubleClick -= new RowDoubleClickEventHandler(dgvBankRecoSummary_RowDoubleClick);
                }
                if (tcOption.Equals("brSegregatio2980"))
                {
                    lyCorpVal.Visibility = Visibility.Visible;
                }
                if (tcOption.Equals("brSegregatio2975") || tcOption.Equals("brSegregatio2977")) lyFin.Label = "Withdraw Amt.";

                // Cell edits in the dynamic grid are handled only for 2974 to 2977 and 2980.
                if (tcOption.Equals("brSegregatio2974") || tcOption.Equals("brSegregatio2975") || tcOption.Equals("brSegregatio2976") || tcOption.Equals("brSegregatio2977") || tcOption.Equals("brSegregatio2980"))
                    tblDynamic.CellValueChanged += new CellValueChangedEventHandler(tblDynamic_CellValueChanged);

                // Option 2976 adds issue and expiry dates and an instrument combo filled with
                // three fixed collateral types. The value and display members both read EXCHCODE,
                // and the first entry is preselected.
                if (tcOption.Equals("brSegregatio2976"))
                {
                    dtxtIssueDt.DateTime = System.DateTime.Now;
                    dtxtExpDt.DateTime = System.DateTime.Now;
                    lyColl1.Visibility = System.Windows.Visibility.Visible;
                    lyCrocine1.Margin = lyCrocine2.Margin = new System.Windows.Thickness(135, 0, 0, 0);
                    ctxtCroc_9.Margin = new System.Windows.Thickness(0, 0, 0, -50);

                    List<Model.ExchSpanMarginSC> listcollsource = new List<Model.ExchSpanMarginSC>();
                    listcollsource.Add(new Model.ExchSpanMarginSC() { EXCHCODE = "Bank Guarantee" });
                    listcollsource.Add(new Model.ExchSpanMarginSC() { EXCHCODE = "Other Collateral" });
                    listcollsource.Add(new Model.ExchSpanMarginSC() { EXCHCODE = "Fixed Deposit Receipts" });
                   
                    ccboInst.ItemsSource = listcollsource;
                    ccboInst.ValueMember = "EXCHCODE";
                    ccboInst.DisplayMember = "EXCHCODE";
                    ccboInst.SelectedIndex = 0;
                }
                // Browse stays disabled for this whole group, and 2996 skips the single dynamic
                // grid because it builds its own grids further down.
                BtnBasic.EnableButton(ButtonType.Browse, false);
                if (!tcOption.Equals("brSegregatio2996"))
                {
                    GenerateBrowseWindow(0, grdDynamic, null);
                }
                layoutItem1.Label = "Tran. Dt.";

                dtxtRecon.Focus();
                layEndDt.Label = "Span Dt.";
                GrpgrdBankSumm.Visibility = GrpgrdBankBal.Visibility = layoutItem2.Visibility = layoutItemDRCR.Visibility = layoutItem3.Visibility = Visibility.Collapsed;
                layEndDt.Visibility = lyCroc_9.Visibility = lyCrocine1.Visibility = lyCrocine2.Visibility = GrpGripDynamic.Visibility = lyCashColl.Visibility = Visibility.Visible;
                // A reports client is created for every option in this group. The exchange
                // request, again keyed "brSegregatio2974", is sent for all except 2981 and 2996,
                // so for those two the client exists but no reply arrives through it here.
                mClient = ServiceFactory.CreateMainReportsClient(); mClient.GetExchangeCompleted += new EventHandler<GetExchangeCompletedEventArgs>(mClient_GetExchangeCompleted);
                if (!tcOption.Equals("brSegregatio2981") && !tcOption.Equals("brSegregatio2996"))
                {
                    mClient.GetExchangeAsync("brSegregatio2974");
                }
                // These four options hide the code, segment, finance and the extra rows of input
                // boxes shown for the other segregation reports.
                if (tcOption.Equals("brSegregatio2980") || tcOption.Equals("FundsRetainBRKZoom") || tcOption.Equals("brSegregatio2981") || tcOption.Equals("brSegregatio2996"))
                {
                    lytcCode.Visibility = lySeg.Visibility = lyCrocine1.Visibility = lyCrocine2.Visibility = lyCroc_9.Visibility = lyFin.Visibility = Visibility.Collapsed;
                }
                // The left margin of the extra input rows depends on the option: 300 for 2974, 250
                // for 2976, 200 for 2975 and 135 otherwise for 2976 before this override.
                if (tcOption.Equals("brSegregatio2974") || tcOption.Equals("brSegregatio2976"))
                {
                    lyIgSubBrok.Visibility = Visibility.Visible;
                    if (tcOption.Equals("brSegregatio2974"))
                    {
                        lyInclMar.Label = "Incl. Marg A/c";
                        lyUseAgrNo.Visibility = System.Windows.Visibility.Visible;
                        lyUseAgrNo.Label = "Ignore Marg Check";
                        lyIgSubBrok.Label = "Ignore Subbrok.";
                        lyCrocine1.Margin = lyCrocine2.Margin = new System.Windows.Thickness(300, 0, 0, 0);
                    }
                    if (tcOption.Equals("brSegregatio2976"))
                    {
                        lyCrocine1.Margin = lyCrocine2.Margin = new System.Windows.Thickness(250, 0, 0, 0);
                    }
                }
                // The fund-transfer and withdraw columns take custom header templates from the
                // control's resources; the as cast gives a null template if the resource is not a
                // DataTemplate.
                if (tcOption.Equals("brSegregatio2974") || tcOption.Equals("brSegregatio2976")) grdDynamic.Columns["NFUNDTOTRF"].HeaderTemplate = this.Resources["gridHeaderTemplate"] as DataTemplate;
                if (tcOption.Equals("brSegregatio2975"))
                {
                    lyUseAgrNo.Visibility = System.Windows.Visibility.Visible;
                    lyUseAgrNo.Label = "Only Debit Bal";
                    lyCrocine1.Margin = lyCrocine2.Margin = new System.Windows.Thickness(200, 0, 0, 0);
                    grdDynamic.Columns["NFUNDTOWITHDRAW"].HeaderTemplate = this.Resources["gridHeaderTemplate1"] as DataTemplate;
                }
                if (tcOption.Equals("brSegregatio2977")) grdDynamic.Columns["NFUNSTOWITHDRAW"].HeaderTemplate = this.Resources["gridHeaderTemplate1"] as DataTemplate;
            }
            // This block runs after the chain above, not as part of it, so it adds settings on top
            // of the branch each option already took: 2978, 2991, 2980, the funds-retained zoom
            // and the three zoom views.
            if (tcOption == "brSegregatio2978" || tcOption == "CollExportZoom" || tcOption == "EarlyPayInZoom" || tcOption == "StockRetainedWithTMZoom" || tcOption == "brSegregatio2980" || tcOption == "FundsRetainBRKZoom" || tcOption.Equals("brSegregatio2991"))
            {
                // The three zoom views make their criteria read-only, so they always show the
                // values passed in by the screen that opened them.
                if (tcOption == "CollExportZoom" || tcOption == "EarlyPayInZoom" || tcOption == "StockRetainedWithTMZoom")
                {
                    dtxtRecon.IsReadOnly = ccboCode.IsReadOnly = chkCashinclMarg.IsReadOnly = chkUseAgrNo.IsReadOnly = chkIgSubbrok.IsReadOnly = dtxtMkt.IsReadOnly = chkCorpVal.IsReadOnly = true;
                }
                else if (tcOption == "FundsRetainBRKZoom")
                {
                    // The funds-retained zoom detaches the exchange handler added with its client
                    // above; the exchange request it already sent will therefore not fill the
                    // screen. It also swaps the dynamic grid for the collection zoom grid.
                    mClient.GetExchangeCompleted -= new EventHandler<GetExchangeCompletedEventArgs>(mClient_GetExchangeCompleted);
                    dtxtRecon.IsReadOnly = dtxtEnd.IsReadOnly = chkCashinclMarg.IsReadOnly = dtxtMkt.IsReadOnly = true;

                    GrpGripDynamic.Visibility = System.Windows.Visibility.Collapsed;
                    GrpGridCollZoom.Visibility = System.Windows.Visibility.Visible;
                }
                    // For every option in this block, the market date and check-box group are
                    // shown while the margin and reconciliation-balance boxes are hidden.
                    layMktDt.Visibility = lytGrpChk.Visibility = Visibility.Visible;
                lytChkIncMarg.Visibility = Visibility.Collapsed;
                lytChkRecoBal.Visibility = Visibility.Collapsed;
            }
            // Options 2981 and 2996 hide the span date and the margin and balance boxes. Only 2996
            // then shows it again as the market date.
            if (tcOption.Equals("brSegregatio2981") || tcOption.Equals("brSegregatio2996"))
            {
                layEndDt.Visibility = System.Windows.Visibility.Collapsed;
                lytChkIncMarg.Visibility = Visibility.Collapsed;
                lytChkRecoBal.Visibility = Visibility.Collapsed;
                // Option 2996 uses a tab control of its own grids instead of the dynamic grid.
                // Each grid is prepared by Gridcommonseggregation under a key, and the toolbar
                // gets export, Excel export, save and settings while print is hidden.
                if (tcOption.Equals("brSegregatio2996"))
                {
                    BtnBasic.ShowLink = true;
                    lyInclMTFColl.Visibility = System.Windows.Visibility.Collapsed;
                    GrpGripDynamic.Visibility = System.Windows.Visibility.Collapsed;

                    lyAutopropAlloc.Visibility = lyViewOnlyAlloc.Visibility = lyBODAllo.Visibility = myTabControl.Visibility = layEndDt.Visibility = layEPIDt.Visibility = lyUseAgrNo.Visibility = lyCorpVal.Visibility = Visibility.Visible;
                    layAddMAr.Visibility = Visibility.Visible;
                    layEndDt.Label = "Market Date";
                    
                    lyIgSubBrok.Label = "Include Margin Acc";
                    lyCorpVal.Label = "Allocation as per CC File";
                    lyInclMar.Label = "Ignore Remisser";
                    Gridcommonseggregation("Finalall", gridFinall);
                    Gridcommonseggregation("exchangecoll", gridexcoll);
                    Gridcommonseggregation("clfundactivate", gridclientsegactivate);
                    Gridcommonseggregation("clavailablefund", gridclientfundavl);
                    Gridcommonseggregation("clfundrequirement", gridclfundreq);
                    Gridcommonseggregation("totalcashandFDBG", gridtotalcashandFDBG);
                    Gridcommonseggregation("clientfundretained", gridclfundretained);
                    Gridcommonseggregation("collex", gridcollexport);
                    Gridcommonseggregation("SegAlloDash", gridFinallDash);
                    Gridcommonseggregation("Deallocation", gridDeallocation);

                    BtnBasic.ShowExport = true;
                    BtnBasic.ShowPrint = false;
                    BtnBasic.ShowSave = true;
                    BtnBasic.ShowExportToExcel = true;
                    BtnBasic.ShowSettings = true;
                     

                    // The client-details request sends the reconciliation date, still today at
                    // this point, and the option minus its first two characters, so
                    // "brSegregatio2996" becomes "Segregatio2996".
                    loWebSrv = ServiceFactory.CreateDayToDayClient();
                    loWebSrv.bentoclientDetailsCompleted += new EventHandler<bentoclientDetailsCompletedEventArgs>(loWebSrv_bentoclientDetailsCompleted);
                    loWebSrv.bentoclientDetailsAsync(dtxtRecon.DateTime, tcOption.Substring(2));
                }
                else
                BtnBasic.ShowSave = false;
                lyIgSubBrok.Visibility = Visibility.Visible;
            }
            // CheckRole runs last, after all layout changes, and only for 2974 to 2977, 2980 and
            // 2996.
            if (tcOption.Equals("brSegregatio2974") || tcOption.Equals("brSegregatio2975") || tcOption.Equals("brSegregatio2976") || tcOption.Equals("brSegregatio2977")|| tcOption.Equals("brSegregatio2980")|| tcOption.Equals("brSegregatio2996"))
                CheckRole();
        }
    }
}
