/*
 * Configures the shared transaction-book screen for one report, chosen by the OptionType string.
 * Common setup runs first: toolbar bindings, default button states, the default transaction date
 * and the date LostFocus check. Then the browse grid is generated for most reports. A single
 * else-if chain then shows or hides layout groups, fills combos with fixed choices, sets toolbar
 * buttons and usually stores a ReportCode on tblTrnBook. Some branches start asynchronous service
 * calls whose Completed handlers fill the screen later. Finally Loaded is hooked to focus the
 * exchange/booktype combo, and Excel headers are set up.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using DevExpress.XtraPdfViewer;
using System.Runtime.CompilerServices;
using System.Globalization;
using System.Windows.Media.Animation;
using DevExpress.Xpf.Core;
using DevExpress.XtraReports.Extensions;
using System.IO;
using System.Data.SqlClient;
using DevExpress.XtraPrinting.Native;
using DevExpress.Xpf.LayoutControl;
using AppControls;

namespace FenraTo.MainReport.TransactionBook
{
    /// <summary>
    /// Interaction logic for TransactionBook.xaml
    /// </summary>
    public partial class TransactionBook : BaseControl, IBaseControl
    {
        #region Event Handler

        /// <summary>
        /// Reads OptionType, the BillGen flags and CurrentCompany, so these must hold their values
        /// before it runs. It appends to shared lists and adds event handlers, so a second call on
        /// the same control would add every list item and handler again.
        /// </summary>
        private void AfterInitailization()
        {  
            _CurrActionControl = BtnBasic;
            CrudNavigation();
            ShortCutBind();
            // MemoPad starts disabled for every report except brMISReports791. Only the
            // brShareRegis1581 branch turns it back on, and the brVallanWise294 branch disables it
            // again. For brMISReports791~ it stays off, because the tilde makes the name differ.
            if (OptionType != "brMISReports791")
                BtnBasic.EnableButton(ButtonType.MemoPad, false);
            // DeleteRec and NarrationBook start disabled for all reports. Of the branches below,
            // only brCorporateB2678 enables DeleteRec again.
            BtnBasic.EnableButton(ButtonType.DeleteRec, false);
            BtnBasic.EnableButton(ButtonType.NarrationBook, false);
            // The if has no braces, so it guards only the next line. When any BillGen flag is set,
            // dtTransaction keeps whatever value it already had.
            if (!BillGenSttVer && !BillGenStampVer && !BillGenClientVer)
            dtTransaction.DateTime = DateTime.Now;
            // The LostFocus handler is attached for every report except these five. Several
            // branches below detach it again. For brSEBIInspec2871 it was never attached, so its
            // later -= does nothing.
            if (OptionType != "brBrokerageD2788" && OptionType != "brSEBIInspec2871" && OptionType != "brSystemSupp2922" && OptionType != "brSystemSupp2933" && OptionType != "brSystemSupp2934")
                dtTransaction.LostFocus += new RoutedEventHandler(dtTransaction_LostFocus);
            // brMISReports583 is configured in two places. This block shows the Selection combo
            // and fills it with Consolidated and Scripwise. Its branch in the chain below adds the
            // flip layout and ReportCode 404 without touching this combo. lstEcode is replaced
            // here, not appended to.
            if (OptionType == "brMISReports583")
            {
                lytSelection.Visibility = Visibility.Visible;
                lstEcode = new List<Model.tblld>();
                lstEcode.Add(new Model.tblld() { Str1 = "Consolidated" });
                lstEcode.Add(new Model.tblld() { Str1 = "Scripwise" });
                cboSelection.ValueMember = "Str1";
                cboSelection.DisplayMember = "Str1";
                cboSelection.SelectedIndex = 0;
                cboSelection.ItemsSource = lstEcode;
            }
            // brMISReports2648 has no branch in the chain below, so this block is its whole setup.
            // The exception is when a BillGen flag is set, in which case the BillGen branch runs
            // as well. The start and end editors take the company's start and end dates, and most
            // layout groups, Save and Print are hidden.
            if (OptionType == "brMISReports2648")
            {
                objNotPrfLossFilterCriteria = new Model.NotionalPrfLossFilterCriteria();
                lbldtStart.Visibility = Visibility.Visible;
                lbldtEnd.Visibility = Visibility.Visible;
                // The company dates must be in dd/MM/yyyy format, day first, or ParseExact throws
                // FormatException. The en-GB culture affects only how the date separator is read.
                dtStart.DateTime = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                dtEnd.DateTime = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                lblExchangeBooktype.Visibility = Visibility.Collapsed;
                layoutTrTyp.Visibility = Visibility.Collapsed;
                layoutchk.Visibility = Visibility.Collapsed;
                lytSelection.Visibility = Visibility.Collapsed;
                BtnBasic.ShowSave = false;
                BtnBasic.ShowPrint = false;
                lblTransDate.Visibility = Visibility.Collapsed;
                layoutgroup3.Visibility = Visibility.Collapsed;
                tblTrnBook.ReportCode = "774";
            }
            // These nested tests skip GenerateBrowseWindow for the circular, research,
            // trading-call and 2871 screens. It runs before the per-report branch below, so any
            // Clear or ItemsSource set in a branch comes after it.
            if (!OptionType.Equals("brSEBIInspec2871"))
                if (!OptionType.Equals("brSystemSupp2922"))
                    if (!OptionType.Equals("brSystemSupp2933"))
                        if (!OptionType.Equals("brSystemSupp2934"))
                            GenerateBrowseWindow();

            // This is a single else-if chain, so only the first matching branch runs. The BillGen
            // flags are tested inside a later branch, which means they take effect only when
            // OptionType matches none of the branches above that one.
            if (OptionType == "brShareRegis1441")
            {
                cboTransType.Clear();
                layoutTrTyp.Visibility = Visibility.Visible;
                layoutchk.Visibility = Visibility.Visible;
                lbldtStart.Visibility = Visibility.Visible;
                lbldtEnd.Visibility = Visibility.Visible;
                dtStart.DateTime = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                dtEnd.DateTime = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                lblExchangeBooktype.Width = 320;
                layoutTrTyp.Width = 220;
                // Ecode is appended to, not replaced, and several branches use it. Only one branch
                // of the chain runs per call, so here it holds these fifteen entries plus anything
                // it held before this method.
                Ecode.Add(new Model.GetTransactionType { TrType = "All" });
                Ecode.Add(new Model.GetTransactionType { TrType = "Speed.nsdl.com" });
                Ecode.Add(new Model.GetTransactionType { TrType = "DP 89" });
                Ecode.Add(new Model.GetTransactionType { TrType = "DP 75" });
                Ecode.Add(new Model.GetTransactionType { TrType = "Speed.cdsl.com" });
                Ecode.Add(new Model.GetTransactionType { TrType = "Direct Payout" });
                Ecode.Add(new Model.GetTransactionType { TrType = "DPD4" });
                Ecode.Add(new Model.GetTransactionType { TrType = "Ben. to Client" });
                Ecode.Add(new Model.GetTransactionType { TrType = "DPC9" });
                Ecode.Add(new Model.GetTransactionType { TrType = "Gismo" });
                Ecode.Add(new Model.GetTransactionType { TrType = "Manual" });
                Ecode.Add(new Model.GetTransactionType { TrType = "Speede.nsdl.com" });
                Ecode.Add(new Model.GetTransactionType { TrType = "Bonus Shares" });
                Ecode.Add(new Model.GetTransactionType { TrType = "Rights Shares" });
                Ecode.Add(new Model.GetTransactionType { TrType = "Split Shares" });
                cboTransType.DisplayMember = "TrType";
                cboTransType.ValueMember = "TrType";
                // The list is sorted before Distinct, and OrderBy keeps "All" at index 0 because
                // it is the only entry starting with "A". If an entry is renamed so it sorts ahead
                // of "All", SelectedIndex 0 will no longer pick "All".
                cboTransType.ItemsSource = Ecode.OrderBy(x => x.TrType).Distinct().ToList();
                cboTransType.SelectedIndex = 0;
                // Only the brBrokerageD344 and brBrokerageD2788 branches set vertical sizing of
                // grdTrnBook to true. Every other branch that touches it sets false.
                grdTrnBook.SetValue(LayoutControl.AllowVerticalSizingProperty, false);
                BtnBasic.ShowSave = false;
                tblTrnBook.ReportCode = "399";
            }
            else if (OptionType == "brBrokerageD344")
            {                 
                cboTransType.Clear();
                // The grid is added to layoutgroup3 at run time. An element that already has a
                // parent cannot be added again, so this must run only once per control.
                layoutgroup3.Children.Add(MultiGridBrokForm);
                // brBrokerageD344 lists Normal first, so SelectedIndex 0 picks Normal from a fresh
                // Ecode. brMainReport485 and brMISReports576 add All first instead.
                layoutTrTyp.Visibility = Visibility.Visible;
                layoutchk.Visibility = Visibility.Collapsed;
                Ecode.Add(new Model.GetTransactionType { TrType = "Normal" });
                Ecode.Add(new Model.GetTransactionType { TrType = "Custodian" });
                Ecode.Add(new Model.GetTransactionType { TrType = "All" });
                cboTransType.DisplayMember = "TrType";
                cboTransType.ValueMember = "TrType";
                cboTransType.ItemsSource = Ecode;
                cboTransType.SelectedIndex = 0;
                grdTrnBook.SetValue(LayoutControl.AllowVerticalSizingProperty, true);
                BtnBasic.ShowSave = false;
                tblTrnBook.ReportCode = "749";
                // The category combo layout is shown only here and in brBrokerageD2788, and both
                // branches also set explicit widths on the transaction-type layout.
                layCatType.Visibility = Visibility.Visible;
                layoutTrTyp.Width = 160;
            }
            else if (OptionType == "brBrokerageD2788")
            {
                cboTransType.Clear();
                layoutTrTyp.Visibility = Visibility.Visible;
                // The end date defaults to now. The start date, held in dtTransaction, was already
                // set to now at the top unless a BillGen flag is set. This report is left out of
                // the LostFocus hookup.
                dtEntrydate.DateTime = DateTime.Now;
                // The chained assignment collapses both the transaction group and the checkbox
                // row.
                lytGrpTrans.Visibility=layoutchk.Visibility = Visibility.Collapsed;
                lblExchangeBooktype.Visibility = Visibility.Collapsed;
                // The existing date editors are relabelled, so dtTransaction holds the start and
                // dtEntrydate holds the end of the range.
                lblTransDate.Label = "Start Date";
                lblentrydt.Label = "End Date";
                lytSebiBrok.Visibility = lblentrydt.Visibility = Visibility.Visible;
                Ecode.Add(new Model.GetTransactionType { TrType = "Normal" });
                Ecode.Add(new Model.GetTransactionType { TrType = "Custodian" });
                Ecode.Add(new Model.GetTransactionType { TrType = "All" });
                cboTransType.DisplayMember = "TrType";
                cboTransType.ValueMember = "TrType";
                cboTransType.ItemsSource = Ecode;
                cboTransType.SelectedIndex = 0;
                grdTrnBook.SetValue(LayoutControl.AllowVerticalSizingProperty, true);
                BtnBasic.ShowSave = false;
                tblTrnBook.ReportCode = "994";
                layCatType.Visibility = Visibility.Visible;
                layoutTrTyp.Width = 200; layCatType.Width = 280;
                // RemoveAt throws if the combo has no items. After the removal, index 0 selects
                // what used to be the second category.
                cboCatType.Items.RemoveAt(0);
                cboCatType.RefreshData();
                cboCatType.SelectedIndex = 0;
                // The segment layout is shown only for this report, with its first item selected.
                layoutSegment.Visibility = Visibility.Visible;
                cboSegment.SelectedIndex = 0;
            }
            else if (OptionType == "brMainReport485")
            {
                cboTransType.Clear();
                layoutTrTyp.Visibility = Visibility.Visible;
                layoutchk.Visibility = Visibility.Collapsed;
                Ecode.Add(new Model.GetTransactionType { TrType = "All" });
                Ecode.Add(new Model.GetTransactionType { TrType = "Normal" });
                Ecode.Add(new Model.GetTransactionType { TrType = "B/F" });
                Ecode.Add(new Model.GetTransactionType { TrType = "EX" });
                Ecode.Add(new Model.GetTransactionType { TrType = "AS" });
                Ecode.Add(new Model.GetTransactionType { TrType = "Custodian" });
                cboTransType.DisplayMember = "TrType";
                cboTransType.ValueMember = "TrType";
                // ToList binds a copy of Ecode, so anything added to Ecode afterwards does not
                // appear in this combo. The 344 and 2788 branches bind Ecode itself instead.
                cboTransType.ItemsSource = Ecode.ToList();
                cboTransType.SelectedIndex = 0;
                grdTrnBook.SetValue(LayoutControl.AllowVerticalSizingProperty, false);
                BtnBasic.ShowSave = false;
                tblTrnBook.ReportCode = "401";
            }
            else if (OptionType == "brMarginPled2937" || OptionType == "brclistats2952")
            {
                // Export is hidden for both reports. brclistats2952 only collapses the
                // exchange/booktype layout and shows Export to Excel. All the service,
                // search-window and status setup in the else branch applies to brMarginPled2937
                // alone.
                BtnBasic.ShowExport = false;
                if (OptionType == "brclistats2952")
                {  lblExchangeBooktype.Visibility  = Visibility.Collapsed;
                    BtnBasic.ShowExportToExcel = true;
                }
                else
                {
                    // Charges and products come back asynchronously. The results reach the screen
                    // only through the Completed handlers, after this method has returned.
                    _DayToDay = ServiceFactory.CreateDayToDayClient();
                    _DayToDay.FillBeneficaryChargesCompleted += new EventHandler<FenraTo.DayToDayProxy.FillBeneficaryChargesCompletedEventArgs>(loWebSrv_FillBeneficaryChargesCompleted);
                    _DayToDay.FillBeneficaryChargesAsync("HoldingTra1629");
                    SysSupportSrv = ServiceFactory.CreateSystemSupportClient();
                    SysSupportSrv.getProductMasterAsync();
                    SysSupportSrv.getProductMasterCompleted += new EventHandler<FenraTo.SystemSupportProxy.getProductMasterCompletedEventArgs>(SysSupportSrv_getProductMasterCompleted);
                    // Closing the square-off exchange popup stops running this handler, if it was
                    // attached. The -= works with a fresh delegate because delegates compare equal
                    // by target and method.
                    cboSquareOffExch.PopupClosed -= new ClosePopupEventHandler(cboExchangeBooktype2_PopupClosed);
                    lytCrAc.Visibility = lyJV.Visibility = Visibility.Visible;
                    // A new client search window is created each time this branch runs, with its
                    // Closed and SearchDone events wired to this control's handlers.
                    mClientSearch = new LDSearchWindow();
                    mClientSearch.Closed += new EventHandler(mClientSearch_Closed);
                    mClientSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mClientSearch_SearchDone);
                    lblExchBooktype.Label = "Main Exch/Booktype"; lblSquareOffExch.Label = "Sq. Off Exch/Booktype";
                    lblIgnoreOp.Visibility = lblTransactionDt.Visibility = Visibility.Visible;
                    lblTransactionDt.Label = "Sq. off Date";
                    lblExchBooktype.Visibility = Visibility.Collapsed;
                    lytgProduct.Visibility = lytgSqOffSettlement.Visibility = lblSquareOffExch.Visibility = Visibility.Visible;
                    // Save is turned on only for the pledge screen. The shared lines below hide
                    // Print for both reports, and hide Save for 2952.
                    BtnBasic.ShowSave = true;
                    BtnBasic.ShowExportToExcel = false;
                    lblstatus.Visibility = Visibility.Visible;
                    // The status combo offers REJECTED, IN-PROCESS and BOTH. dt is a fresh list,
                    // so no other combo shares these items.
                    List<Model.tblld> dt = new List<Model.tblld>();
                    dt.Add(new Model.tblld() { Str1 = "REJECTED" });
                    dt.Add(new Model.tblld() { Str1 = "IN-PROCESS" });
                    dt.Add(new Model.tblld() { Str1 = "BOTH" });
                    cbstatus.ValueMember = "Str1";
                    cbstatus.DisplayMember = "Str1";
                    cbstatus.SelectedIndex = 0;
                    cbstatus.ItemsSource = dt;
                }
                // Both reports reach these lines. Each gets the transaction-type combo cleared and
                // hidden and the checkbox row hidden.
                cboTransType.Clear();
                layoutTrTyp.Visibility = Visibility.Collapsed;
                layoutchk.Visibility = Visibility.Collapsed;
                grdTrnBook.SetValue(LayoutControl.AllowVerticalSizingProperty, false);
                if (OptionType == "brMarginPled2937")
                    BtnBasic.ShowPrint = false;
                else
                    BtnBasic.ShowPrint = BtnBasic.ShowSave = false;
                // Both reports share ReportCode 401 with brMainReport485.
                tblTrnBook.ReportCode = "401";
            }
            else if (OptionType == "brShareRegis1581" || OptionType == "brShareRegis2198")
            {
                // 1581 and 2198 share a start/end date pair with the end on now, and a
                // Datewise/Companywise ordering combo bound to a copy of Ecode.
                BtnBasic.ShowSave = false;
                lblTransDate.Label = "Start Date";
                lblEndDate.Visibility = Visibility.Visible;
                layoutchk.Visibility = Visibility.Collapsed;
                dtEndDate.DateTime = DateTime.Now;
                lblExchangeBooktype.Visibility = Visibility.Collapsed;
                ccboOrderDataBy.Clear();
                lblOrderDataBy.Visibility = Visibility.Visible;
                Ecode.Add(new Model.GetTransactionType { TrType = "Datewise" });
                Ecode.Add(new Model.GetTransactionType { TrType = "Companywise" });
                ccboOrderDataBy.DisplayMember = "TrType";
                ccboOrderDataBy.ValueMember = "TrType";
                ccboOrderDataBy.ItemsSource = Ecode.ToList();
                ccboOrderDataBy.SelectedIndex = 0;
                grdTrnBook.SetValue(LayoutControl.AllowVerticalSizingProperty, false);
                // 2198 adds token range fields and two status combos built from the same EStatus
                // items. StatusCombo gets five of them, leaving out PENDING - IN PROCESS, and
                // ccboStatus gets all six. Neither combo is given a SelectedIndex here.
                if (OptionType == "brShareRegis2198")
                {
                    lytTokenFrom.Visibility = Visibility.Visible;
                    lytTokenTo.Visibility = Visibility.Visible;
                    layoutchk.Visibility = Visibility.Collapsed;
                    EStatus.Add(new Model.tblYear { Year = "ACCEPTED" });
                    EStatus.Add(new Model.tblYear { Year = "PARTIAL" });
                    EStatus.Add(new Model.tblYear { Year = "PENDING" });
                    EStatus.Add(new Model.tblYear { Year = "REJECTED" });
                    EStatus.Add(new Model.tblYear { Year = "IN PROCESS" });
                    EStatus.Add(new Model.tblYear { Year = "PENDING - IN PROCESS" });
                    StatusCombo.DisplayMember = "Year";
                    StatusCombo.ValueMember = "Year";
                    StatusCombo.ItemsSource = EStatus.Where(x=>x.Year != "PENDING - IN PROCESS").ToList();
                    StatusCombo.AutoComplete = true;
                    StatusCombo.ImmediatePopup = true;
                    lytStatus.Visibility = Visibility.Visible;
                    ccboStatus.DisplayMember = "Year";
                    ccboStatus.ValueMember = "Year";
                    ccboStatus.ItemsSource = EStatus.ToList();
                    tblTrnBook.ReportCode = "402";
                }
                else
                {
                    // 1581 turns MemoPad back on after the top of the method disabled it.
                    BtnBasic.EnableButton(ButtonType.MemoPad, true);
                    tblTrnBook.ReportCode = "403";
                }
            }
            else if (OptionType == "brMISReports583")
            {
                // Only the filter-criteria object, the flip layout and a non-typing
                // exchange/booktype combo are set here. The Selection combo comes from the block
                // before the browse grid.
                objNotPrfLossFilterCriteria = new Model.NotionalPrfLossFilterCriteria();
                layoutFlip.Visibility = Visibility.Visible;
                layoutTrTyp.Visibility = Visibility.Collapsed;
                layoutchk.Visibility = Visibility.Collapsed;
                cboExchangeBooktype.IsTextEditable = false;
                BtnBasic.ShowSave = false;
                grdTrnBook.SetValue(LayoutControl.AllowVerticalSizingProperty, false);
                BtnBasic.ShowSave = false;
                tblTrnBook.ReportCode = "404";
            }
            else if (OptionType == "brMISReports791" || OptionType=="brMISReports791~")
            {
                grdTrnBook.SetValue(LayoutControl.AllowVerticalSizingProperty, false);
                BtnBasic.ShowSave = false;
                // The tilde variant shares every setting but stores 406 instead of 405. It also
                // keeps MemoPad disabled from the top, while brMISReports791 keeps it enabled.
                if (OptionType == "brMISReports791")
                    tblTrnBook.ReportCode = "405";
                else
                    tblTrnBook.ReportCode = "406";

            }
            else if (OptionType == "brSystemSupp2922")
            {
               
                // The circular screen swaps lyGrid1 for lyGridCircular, hides the date and
                // exchange inputs, and sets a title but no ReportCode. Together with the
                // exclusions at the top, it has no browse window and no date LostFocus check.
                grdTrnBook.SetValue(LayoutControl.AllowVerticalSizingProperty, false);
                lblTransDate.Visibility = Visibility.Collapsed;
                lblEndDate.Visibility = Visibility.Collapsed;
                lblExchangeBooktype.Visibility = Visibility.Collapsed;
                lyGridCircular.Visibility = Visibility.Visible;
                lyGrid1.Visibility = Visibility.Collapsed;
                BtnBasic.ShowSave = false;
                BtnBasic.ShowPrint = false;
                BtnBasic.ShowExportToExcel = false;
                _Title = "Get Circular Details";
            }
            else if (OptionType == "brSystemSupp2933" || OptionType == "brSystemSupp2934")
            {
                // 2933 and 2934 share the research grid and hide the same inputs and buttons. They
                // differ only in the title and in the column changes below.
                grdTrnBook.SetValue(LayoutControl.AllowVerticalSizingProperty, false);
                lblTransDate.Visibility = Visibility.Collapsed;
                lblEndDate.Visibility = Visibility.Collapsed;
                lblExchangeBooktype.Visibility = Visibility.Collapsed;
                lyGridCircular.Visibility = Visibility.Collapsed;
                lyGrid1.Visibility = Visibility.Collapsed;
                lyGridResearch.Visibility = Visibility.Visible;
                BtnBasic.ShowExportToExcel = false;
                BtnBasic.ShowSave = false;
                BtnBasic.ShowPrint = false;
                if (OptionType == "brSystemSupp2933")
                {
                    _Title = "Get Research Details";
                    // These lines address columns by position, so they depend on the column order
                    // set up for grdResearch. A grid with fewer than ten columns throws
                    // ArgumentOutOfRangeException.
                    grdResearch.Columns[5].Visible = false;
                    grdResearch.Columns[8].Visible = false;
                    grdResearch.Columns[9].Visible = false;
                }
                else
                {
                    _Title = "Get Trading Call Details";
                    // Column 0 is rebound to a different field for trading calls instead of being
                    // hidden, so it keeps its place in the layout.
                    grdResearch.Columns[0].FieldName = "CCALLTYPE";
                    grdResearch.Columns[0].Header = "CALL TYPE";
                }
            }
            else if (OptionType == "brMISReports559" || OptionType == "brSpanMargin1154" || OptionType == "brSpanMargin1156" || OptionType == "brSystemSupp2402" || OptionType == "brSystemSupp2403"
                     || OptionType == "brSystemSupp2427" || OptionType == "brMainReport2317" || OptionType == "brSystemSupp2859" || BillGenSttVer || BillGenStampVer || BillGenClientVer)
            {
                // Reports here get a Start/End date pair with no exchange/booktype input and no
                // Save button.
                grdTrnBook.SetValue(LayoutControl.AllowVerticalSizingProperty, false);
                lblTransDate.Label = "Start Date";
                lblEndDate.Visibility = Visibility.Visible;
                // With a BillGen flag set, the end date is not overwritten with now, matching the
                // rule for dtTransaction at the top. Both editors keep whatever dates they already
                // hold.
                if (!BillGenSttVer && !BillGenStampVer && !BillGenClientVer)
                dtEndDate.DateTime = DateTime.Now;
                lblExchangeBooktype.Visibility = Visibility.Collapsed;
                BtnBasic.ShowSave = false;
                if (OptionType == "brMainReport2317")
                {
                    // The negative top margin lifts the checkbox up beside the date editors. The
                    // 320 left offset clears the editors to its left.
                    layoutchk.Visibility = Visibility.Visible; layoutchk.Margin = new Thickness(320, -30, 0, 0);
                    chkIncomplete.Content = "Ignore Batch No";
                }
                // Of the three BillGen flags, only BillGenSttVer hides Print here. The stamp and
                // client variants keep the Print button.
                if (OptionType == "brSystemSupp2402" || OptionType == "brSystemSupp2403" || OptionType == "brSystemSupp2427" || OptionType == "brSystemSupp2859" || BillGenSttVer)
                    BtnBasic.ShowPrint = false;
                
                // brMainReport2317 hides layoutgroup3 and shows the transaction group with a grid
                // 200 high, plus the stock and finance release tabs. It shows Export instead of
                // Print and disables EmailRelease before the three flush-out grids are built.
                if (OptionType == "brMainReport2317")
                {
                    layoutgroup3.Visibility = Visibility.Collapsed;
                    lytGrpTransaction.Visibility = Visibility.Visible; grdTrnBook.Height = 200;
                    BtnBasic.ShowPrint = false; BtnBasic.ShowExport = true;
                    BtnBasic.EnableButton(ButtonType.EmailRelease, false);
                    tbiStockRelease.Visibility = Visibility.Visible;
                    tbiFinanceRelease.Visibility = Visibility.Visible;
                    GenerateFlushOutClient();
                    GenerateFlushOutClientStock();
                    GenerateFlushOutClientFinanceRpt();
                }
                // The switch covers seven reports. brSystemSupp2859, and any report that reaches
                // this branch only through a BillGen flag, match no case. Those keep whatever
                // ReportCode tblTrnBook already holds.
                switch (OptionType)
                {
                    case "brMISReports559":
                        tblTrnBook.ReportCode = "388";
                        break;
                    case "brSpanMargin1154":
                        tblTrnBook.ReportCode = "389";
                        break;
                    case "brSpanMargin1156":
                        tblTrnBook.ReportCode = "390";
                        break;
                    case "brSystemSupp2402":
                        tblTrnBook.ReportCode = "391";
                        break;
                    case "brSystemSupp2403":
                        tblTrnBook.ReportCode = "392";
                        break;
                    case "brSystemSupp2427":
                        tblTrnBook.ReportCode = "393";
                        break;
                    case "brMainReport2317":
                        tblTrnBook.ReportCode = "394";
                        break;
                }
            }
            else if (OptionType == "brShareRegis1443" || OptionType == "brShareRegis1488")
            {
                // 1443 keeps Save and 1488 hides it. Both start with their start and end dates on
                // the current time rather than the company dates.
                if (OptionType == "brShareRegis1488")
                    BtnBasic.ShowSave = false;
                lbldtStart.Visibility = Visibility.Visible;
                lbldtEnd.Visibility = Visibility.Visible;
                dtStart.DateTime = DateTime.Now;
                dtEnd.DateTime = DateTime.Now;
                grdTrnBook.SetValue(LayoutControl.AllowVerticalSizingProperty, false);
                if(OptionType == "brShareRegis1443")
                tblTrnBook.ReportCode = "395";
                else
                    tblTrnBook.ReportCode = "396";

            }
            else if (OptionType == "brMISReports1489")
            {
                // brMISReports1489 only hides the exchange/booktype layout and Print, and sets its
                // ReportCode.
                lblExchangeBooktype.Visibility = Visibility.Collapsed;
                BtnBasic.ShowPrint = false;
                tblTrnBook.ReportCode = "397";
            }
            else if (OptionType.Equals("brAddonUtili1304") || OptionType.Equals("brAddonUtili1415"))
            {
                grdTrnBook.SetValue(LayoutControl.AllowVerticalSizingProperty, false);
                BtnBasic.ShowPrint = false;
                layoutTrTyp.Visibility = Visibility.Visible;
                layoutTrTyp.Label = "Depository";
                // EStatus is appended to, and within one call only this branch adds to it. With
                // EStatus empty beforehand, the combo shows the two depository choices and index 0
                // is the first one.
                EStatus.Add(new Model.tblYear { Year = "CDSL" });
                EStatus.Add(new Model.tblYear { Year = "NSDL" });
                // EStatus is bound directly rather than copied, so any item added to it later also
                // shows in this combo.
                cboTransType.ItemsSource = EStatus;
                cboTransType.DisplayMember = "Year";
                cboTransType.ValueMember = "Year";
                cboTransType.SelectedIndex = 0;
                if (OptionType.Equals("brAddonUtili1415"))
                    tblTrnBook.ReportCode = "899";
                else
                    tblTrnBook.ReportCode = "398";
                CheckRole();


            }
            else if (OptionType.Equals("brDematStock822"))
            {
                // brDematStock822 takes the company start and end dates, as brShareRegis1441 does,
                // and hides Print.
                lbldtStart.Visibility = Visibility.Visible;
                lbldtEnd.Visibility = Visibility.Visible;
                BtnBasic.ShowPrint = false;
                dtStart.DateTime = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                dtEnd.DateTime = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                tblTrnBook.ReportCode = "900";
            }
            else if (OptionType.Equals("brDematStock829") || OptionType.Equals("brVallanWise294"))
            {
                // 829 and brVallanWise294 share the Start Date and Execution Date labels, a
                // two-entry Depository combo and a Selection list in cboMark. 294 offers two
                // criteria and 829 offers seven. SelCri is rebuilt here, not appended to.
                lblTransDate.Label = "Start Date";
                lbldtStart.Label = "Execution Date";
                if (OptionType.Equals("brVallanWise294"))
                {
                    // The Vallan screen also hides Print and Save and disables DeleteRec and
                    // MemoPad. Margins are used to place the selection and execution-date fields.
                    lblEndDate.Visibility = lbldtStart.Visibility = layoutTrTyp.Visibility = lytMarkSettle.Visibility = Visibility.Visible;
                    lytMarkSettle.Margin = new Thickness(200, 0, 0, 0);
                    // The negative left margin pulls the execution-date editor back beside the
                    // start date, offsetting the space taken by lytMarkSettle.
                    lbldtStart.Margin = new Thickness(-450, 0, 0, 0);
                    BtnBasic.ShowPrint = BtnBasic.ShowSave = false;
                    BtnBasic.EnableButton(ButtonType.DeleteRec, false);
                    BtnBasic.EnableButton(ButtonType.MemoPad, false);
                    tblTrnBook.ReportCode = "522";
                    lytMarkSettle.Label = "Selection";
                    SelCri = new List<Model.GetBeneficiaryToPool>();
                    SelCri.Add(new Model.GetBeneficiaryToPool { Criteria = "Ignore Clients with Auto-Release Status" });
                    SelCri.Add(new Model.GetBeneficiaryToPool { Criteria = "Transfer Across Exchange" });
                    cboMark.ItemsSource = SelCri;
                    layoutTrTyp.Label = "Depository";
                    layoutTrTyp.Width = 150;
                    EStatus.Add(new Model.tblYear { Year = "CDSL" });
                    EStatus.Add(new Model.tblYear { Year = "NSDL" });
                    cboTransType.ItemsSource = EStatus;
                    cboTransType.DisplayMember = "Year";
                    cboTransType.ValueMember = "Year";
                    cboTransType.SelectedIndex = 0;
                    cboTransType.Width = 75;
                }
                else
                {
                    // 829 adds the Settings button and hides Print, but keeps Save.
                    BtnBasic.ShowSettings = true;
                    layoutTrTyp.Visibility = lblEndDate.Visibility = lytMarkSettle.Visibility = lbldtStart.Visibility = Visibility.Visible;
                    SelCri = new List<Model.GetBeneficiaryToPool>();
                    SelCri.Add(new Model.GetBeneficiaryToPool { Criteria = "Mark All 1st Settle as Zero" });
                    SelCri.Add(new Model.GetBeneficiaryToPool { Criteria = "Mark All 2nd Settle as Zero" });
                    SelCri.Add(new Model.GetBeneficiaryToPool { Criteria = "Mark All 3rd Settle as Zero" });
                    SelCri.Add(new Model.GetBeneficiaryToPool { Criteria = "Ignore Clients with Auto-Release Status" });
                    SelCri.Add(new Model.GetBeneficiaryToPool { Criteria = "Transfer all Hold shares to Beneficiary A/c" });
                    SelCri.Add(new Model.GetBeneficiaryToPool { Criteria = "Transfer Across Exchange" });
                    SelCri.Add(new Model.GetBeneficiaryToPool { Criteria = "Ignore Auction Booktype" });
                    cboMark.ItemsSource = SelCri;
                    BtnBasic.ShowPrint = false;
                    layoutTrTyp.Label = "Depository";
                    layoutTrTyp.Width = 150;
                    EStatus.Add(new Model.tblYear { Year = "CDSL" });
                    EStatus.Add(new Model.tblYear { Year = "NSDL" });
                    cboTransType.ItemsSource = EStatus;
                    cboTransType.DisplayMember = "Year";
                    cboTransType.ValueMember = "Year";
                    cboTransType.SelectedIndex = 0;
                    cboTransType.Width = 75;
                    tblTrnBook.ReportCode = "901";
                }
                lblExchangeBooktype.Visibility = Visibility.Collapsed;
                // Both reports set the transaction, end and start dates to now. For dtTransaction
                // this overrides the BillGen rule at the top.
                dtTransaction.DateTime = DateTime.Now;
                dtEndDate.DateTime = DateTime.Now;
                dtStart.DateTime = DateTime.Now;
                // Only 829 asks the server for beneficiary-to-client details. dtStart was set to
                // now just above, so the request carries the current date and time. Its Completed
                // handler is attached before the call.
                if (OptionType == "brDematStock829")
                {

                    _DayToDay = ServiceFactory.CreateDayToDayClient();
                    _DayToDay.bentoclientDetailsCompleted += new EventHandler<FenraTo.DayToDayProxy.bentoclientDetailsCompletedEventArgs>(_DayToDay_bentoclientDetailsCompleted);
                    _DayToDay.bentoclientDetailsAsync(dtStart.DateTime, "DematStock829");
                }
            }
            else if (OptionType.Equals("brDematStock824"))
            {
                // brDematStock824 reuses the two transaction tabs as Summary and Breakup and hides
                // the main layout and grid. It shows the auto-allocation, transfer, execution and
                // payout date inputs.
                lblEndDate.Label = "Transfer Date";
                lbldtStart.Label = "Do Exec. Date";
                lytGrpTrans.Visibility = grdFlushOutClient.Visibility = layoutgroup3.Visibility = tabTrn.Visibility = Visibility.Collapsed;
                tbiStockRelease.Header = "Summary";
                tbiFinanceRelease.Header = "Breakup";
                lytAutoalo.Visibility = lblEndDate.Visibility = lbldtStart.Visibility = lblPayoutExdt.Visibility = lytGrpTransaction.Visibility = tbiStockRelease.Visibility = tbiFinanceRelease.Visibility = Visibility.Visible;
                // The chained assignment gives all four editors the same instant, so they start on
                // one identical date.
                dtTransaction.DateTime = dtEndDate.DateTime = dtStart.DateTime = dtpayout.DateTime =  DateTime.Now;
                SelCri = new List<Model.GetBeneficiaryToPool>();
                SelCri.Add(new Model.GetBeneficiaryToPool { Criteria = "CDSL Gross Payin" });
                SelCri.Add(new Model.GetBeneficiaryToPool { Criteria = "NSDL Gross Payin" });
                SelCri.Add(new Model.GetBeneficiaryToPool { Criteria = "Beneficiary Transfer" });
                SelCri.Add(new Model.GetBeneficiaryToPool { Criteria = "POA Transfer" });
                cboAutoall.ItemsSource = SelCri;
                BtnBasic.ShowPrint = false;
                grdTrnBook.SetValue(LayoutControl.AllowVerticalSizingProperty, false);
                lytGrpTransaction.SetValue(LayoutControl.AllowVerticalSizingProperty, false);
                GenerateFlushOutClientStock();
                GenerateFlushOutClientFinanceRpt();
                // Opens the second tab, index 1, on the first display.
                MainTabCtrl.SelectedIndex = 1;
                tblTrnBook.ReportCode = "903";
            }
            else if (OptionType.Equals("brGeneralDed1746"))
            {
                // brGeneralDed1746 switches the exchange/booktype lookup to the GENDED template
                // and shows the file input. It offers Confirmed, Non-Confirmed and All Details,
                // with index 0 selected. Print and Save are hidden.
                cboExchangeBooktype.ShowTemplate = MyLookUp.TemplateList.GENDED;
                layoutTrTyp.Visibility = lytfile.Visibility = Visibility.Visible;
                layoutTrTyp.Label = "Confirmation Status";
                EStatus.Add(new Model.tblYear { Year = "Confirmed" });
                EStatus.Add(new Model.tblYear { Year = "Non-Confirmed" });
                EStatus.Add(new Model.tblYear { Year = "All Details" });
                cboTransType.ItemsSource = EStatus;
                cboTransType.DisplayMember = "Year";
                cboTransType.ValueMember = "Year";
                cboTransType.SelectedIndex = 0;
                BtnBasic.ShowPrint = BtnBasic.ShowSave = false;
                tblTrnBook.ReportCode = "902";
            }
            else if (OptionType == "brShareRegisDemat")
            {
                // brShareRegisDemat gets the token range, a status combo starting on ALL and the
                // Datewise/Companywise ordering. No ReportCode is set in this branch.
                lytTokenFrom.Visibility = Visibility.Visible;
                lytTokenTo.Visibility = Visibility.Visible;
                lytStatus.Visibility = lblOrderDataBy.Visibility = Visibility.Visible;
                lblTransDate.Label = "Start Date";
                lblEndDate.Visibility = Visibility.Visible;
                dtEndDate.DateTime = DateTime.Now;
                lblExchangeBooktype.Visibility = Visibility.Collapsed;
                ccboOrderDataBy.Clear();
                Ecode.Add(new Model.GetTransactionType { TrType = "Datewise" });
                Ecode.Add(new Model.GetTransactionType { TrType = "Companywise" });
                ccboOrderDataBy.DisplayMember = "TrType";
                ccboOrderDataBy.ValueMember = "TrType";
                ccboOrderDataBy.ItemsSource = Ecode.ToList();
                ccboOrderDataBy.SelectedIndex = 0;
                // "ALL" is added first, so SelectedIndex 0 preselects it.
                Status.Add(new Model.GetTransactionType { TrType = "ALL" });
                Status.Add(new Model.GetTransactionType { TrType = "PARTIAL" });
                Status.Add(new Model.GetTransactionType { TrType = "PENDING" });
                Status.Add(new Model.GetTransactionType { TrType = "ACCEPTED" });
                Status.Add(new Model.GetTransactionType { TrType = "REJECTED" });
                Status.Add(new Model.GetTransactionType { TrType = "IN PROCESS" });
                ccboStatus.DisplayMember = "TrType";
                ccboStatus.ValueMember = "TrType";
                ccboStatus.ItemsSource = Status.ToList();
                ccboStatus.SelectedIndex = 0;
                grdTrnBook.SetValue(LayoutControl.AllowVerticalSizingProperty, false);
                BtnBasic.ShowExportToExcel = false;
            }
            else if (OptionType.Equals("brsubcharge2591") || OptionType.Equals("brSEBIInspec2620") || OptionType.Equals("brFirmIncorp2651") || OptionType.Equals("brFirmIncorp2652") )
            {
                // The two FirmIncorp reports also hide the transaction date and run CheckRole.
                // brSEBIInspec2620 runs CheckRole after the ReportCode is set, and brsubcharge2591
                // does not run it.
                if (OptionType.Equals("brFirmIncorp2651") || OptionType.Equals("brFirmIncorp2652"))
                {
                    lblTransDate.Visibility = Visibility.Collapsed;
                    CheckRole();
                }
                // These four reports were hooked at the top, so this removal is what ends the date
                // LostFocus check for them. The same holds for brSEBIInspec2621 and
                // brCorporateB2678 below.
                dtTransaction.LostFocus -= new RoutedEventHandler(dtTransaction_LostFocus);
                lblExchangeBooktype.Visibility = Visibility.Collapsed;
                BtnBasic.ShowPrint = false;
                // Save is hidden only for brsubcharge2591. The other three reports keep it.
                BtnBasic.ShowSave = OptionType.Equals("brsubcharge2591") ? false : true;
                // brFirmIncorp2651 and brFirmIncorp2652 get no ReportCode here, so they keep
                // whatever the table already holds.
                if ((OptionType.Equals("brsubcharge2591")))
                    tblTrnBook.ReportCode = "904";
                else if (OptionType.Equals("brSEBIInspec2620"))
                    tblTrnBook.ReportCode = "905";
                if (OptionType == "brSEBIInspec2620")
                    CheckRole();
            }
            else if (OptionType.Equals("brSEBIInspec2621"))
            {
                dtTransaction.LostFocus -= new RoutedEventHandler(dtTransaction_LostFocus);
                lblTransDate.Visibility = lblExchangeBooktype.Visibility = Visibility.Collapsed;
                // 2621 shows the slide and delete checkboxes and offers Import, while Save, Export
                // to Excel and Print are hidden.
                lytChkSlide.Visibility = lytChkDel.Visibility = Visibility.Visible;
                BtnBasic.ShowSave = BtnBasic.ShowExportToExcel  = BtnBasic.ShowPrint = false;
                BtnBasic.ShowImport = true;
                tblTrnBook.ReportCode = "906";
                CheckRole();
            }
            else if (OptionType.Equals("brSEBIInspec2871"))
            {
                dtTransaction.LostFocus -= new RoutedEventHandler(dtTransaction_LostFocus);
                // Cell edits in the flush-out grid stop reaching
                // tblFlushOutClient_CellValueChanging for this report.
                tblFlushOutClient.CellValueChanging -= tblFlushOutClient_CellValueChanging;
                lytGrossDrCr.Visibility = lytInclFdrEpn.Visibility = lblTransDate.Visibility = lytNewFormat.Visibility = lytGrpTransaction.Visibility = lytSumm.Visibility = lblFirmnumber.Visibility = Visibility.Visible;
                lblToTransDate.Visibility = lytExclPro.Visibility = lytOnly.Visibility = Visibility.Visible; lblExchangeBooktype.Visibility = Visibility.Collapsed; lytGrpTrans.Visibility = Visibility.Collapsed;
                // Both ends of the range start on the same day, so the first request covers a
                // single transaction date.
                dtToTransaction.DateTime = dtTransaction.DateTime;
                ccboFirmnumber.Width = 100;
                lytCustodian.Visibility = lytChkDel.Visibility  = Visibility.Visible;
                lblFirmnumber.Label = "Comm. Firm"; lytChkDel.Label = "Incl. Margin A/c";lytCustodian.Label ="Incl. Custodian";
                lblTransDate.Label = "Tran. Dt";
                lblExchOp.Visibility = Visibility.Visible;
                lblExchOpApi.Visibility = Visibility.Visible;
                // chkNewFormat_EditValueChanged is attached only in this branch, so format changes
                // are handled only on the 2871 screen.
                chkNewFormat.EditValueChanged += chkNewFormat_EditValueChanged;
                // The summary file checkbox stays disabled. The empty Content values leave those
                // checkboxes to rely on their layout labels for text.
                chkSummFile.IsEnabled = false; chkDel.Content = ""; chkIncCustodian.Content = "";
                // Apart from Export, Refresh and the Link button set below, the toolbar's save,
                // print, Excel and import actions are hidden, and EmailRelease is disabled.
                BtnBasic.ShowSave = BtnBasic.ShowPrint = BtnBasic.ShowExportToExcel = BtnBasic.ShowImport = false;
                BtnBasic.ShowExport = BtnBasic.ShowRefresh = true;
                BtnBasic.EnableButton(ButtonType.EmailRelease, false);
                GridColGen_2871(grdFlushOutClient, 0);
                // The flush-out table reuses ReportCode 906, the same code brSEBIInspec2621 sets
                // on tblTrnBook.
                tblFlushOutClient.ReportCode = "906";
                # region CtclCleanUp

                // The exchange-operation combo gets three one-letter values and no SelectedIndex
                // here.
                List<Model.tblld> msg = new List<Model.tblld>();
                msg.Add(new Model.tblld() { Str1 = "M" });
                msg.Add(new Model.tblld() { Str1 = "X" });
                msg.Add(new Model.tblld() { Str1 = "E" });
                ccboExchOp.ValueMember = "Str1";
                ccboExchOp.DisplayMember = "Str1";
                ccboExchOp.ItemsSource = msg;
                #endregion
                BtnBasic.ShowLink = true;
                // objService is a new data client. The date sent is read back from the editor's
                // display text after Helper.year4Dig. If that text is not in dd/MM/yyyy form,
                // ParseExact throws FormatException. With no try here, the exception leaves this
                // method before the request and before the Loaded and Excel steps at the end.
                objService = ServiceFactory.CreateQuanevoDataClient();
                DateTime dtResult = DateTime.ParseExact(Helper.year4Dig(dtTransaction.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                // The Completed handler is attached before the async call, so the response always
                // has a handler to receive it.
                objService.GetExchangeDetailsCompleted += new EventHandler<FenraTo.QueryDataProxy.GetExchangeDetailsCompletedEventArgs>(objService_GetExchangeDetailsCompleted);
                objService.GetExchangeDetailsAsync(dtResult, OptionType);
            }

            else if (OptionType.Equals("brCorporateB2678"))
            {
                // brCorporateB2678 shows the sample-file button, a D.P. selection with its first
                // entry selected, a file input and the market-rate field. It turns on Refresh,
                // Save, DeleteRec and Export to Excel, and dtEntrydate starts on now.
                BtnBasic.ShowSampleFile = true;
                dtTransaction.LostFocus -= new RoutedEventHandler(dtTransaction_LostFocus);
                layoutTrTyp.Visibility = lbldp28file.Visibility = Visibility.Visible;
                layoutTrTyp.Width = 150;
                layoutTrTyp.Label = "D.P. Selection";
                List<Model.GetTransactionType> pch = new List<Model.GetTransactionType>();
                pch.Add(new Model.GetTransactionType { TrType = "NSDL" });
                pch.Add(new Model.GetTransactionType { TrType = "CDSL" });
                cboTransType.DisplayMember = "TrType";
                cboTransType.ValueMember = "TrType";
                cboTransType.ItemsSource = pch;
                cboTransType.SelectedIndex = 0;
                cboExchangeBooktype.ShowTemplate = MyLookUp.TemplateList.GENDED;
                lblTransDate.Visibility = lblentrydt.Visibility = lblExchangeBooktype.Visibility = Visibility.Visible;
                BtnBasic.ShowRefresh = true;
                lblExchangeBooktype.Label = "Exch./Book Type";
                lblExchangeBooktype.Width = 200;
                BtnBasic.ShowSave = true; BtnBasic.EnableButton(ButtonType.DeleteRec, true);
                BtnBasic.ShowExportToExcel = true;
                dtEntrydate.DateTime = DateTime.Now;
                lytfile.Visibility = Visibility.Visible; lytfile.Label = "File Selection";
                ctxtFile.IsEnabled = true;
                lymarketrate.Visibility = Visibility.Visible;
                // Closing the exchange/booktype popup no longer runs
                // cboExchangeBooktype_PopupClosed for this report. Date entry is checked through
                // the Validate handler attached on the next line instead.
                cboExchangeBooktype.PopupClosed -= new ClosePopupEventHandler(cboExchangeBooktype_PopupClosed);
                dtTransaction.Validate += new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(dtTransaction_Validate);
                grdTrnBook.SetValue(LayoutControl.AllowVerticalSizingProperty, false);
                cboExchangeBooktype.IsTextEditable = false;
            }
            else if (OptionType == "brMISReports576")
            {
                // brMISReports576 appends the same six choices as brMainReport485 and binds a copy
                // of Ecode. It shows the cash layout and the transaction-type layout, hides Save
                // and Print, and sets no ReportCode.
                Ecode.Add(new Model.GetTransactionType { TrType = "All" });
                Ecode.Add(new Model.GetTransactionType { TrType = "Normal" });
                Ecode.Add(new Model.GetTransactionType { TrType = "B/F" });
                Ecode.Add(new Model.GetTransactionType { TrType = "EX" });
                Ecode.Add(new Model.GetTransactionType { TrType = "AS" });
                Ecode.Add(new Model.GetTransactionType { TrType = "Custodian" });
                cboTransType.DisplayMember = "TrType";
                cboTransType.ValueMember = "TrType";
                cboTransType.ItemsSource = Ecode.ToList();
                cboTransType.SelectedIndex = 0;

                layoutchk.Visibility = Visibility.Collapsed;
                lytGrpTrans.Visibility = Visibility.Collapsed;
                grdTrnBook.SetValue(LayoutControl.AllowVerticalSizingProperty, false);

                BtnBasic.ShowSave = BtnBasic.ShowPrint = false;
                lytCashTrp.Visibility = Visibility.Visible;
                layoutTrTyp.Visibility = Visibility.Visible;
            }
            else if (OptionType == "braddon32808")
            {
                // braddon32808 uses a From/To date pair, both set to now. It hides the
                // exchange/booktype layout, Save, Print and Export to Excel, and sets no
                // ReportCode.
                lblExchangeBooktype.Visibility = Visibility.Collapsed;
                lblToTransDate.Visibility = Visibility.Visible;
                lblTransDate.Label = "From Date";
                BtnBasic.ShowExportToExcel = false;
                BtnBasic.ShowSave = BtnBasic.ShowPrint = false;
                dtTransaction.DateTime = DateTime.Now;
                dtToTransaction.DateTime = DateTime.Now;
            }
            // Loaded can fire again whenever the control is re-added to the visual tree, so focus
            // is moved each time that happens. BeginInvoke delays the Focus call until the control
            // can accept focus.
            this.Loaded += (src, e) =>
            {
                // Every report except brCorporateB2678 moves focus to the exchange/booktype combo
                // after each Loaded.
                if (!OptionType.Equals("brCorporateB2678"))
                    this.Dispatcher.BeginInvoke(() =>
                  {
                      cboExchangeBooktype.Focus();
                  });
            };
            // The 2871 screen builds its own grid columns through GridColGen_2871, so the shared
            // Excel header setup is skipped for it.
            if (OptionType != "brSEBIInspec2871")
                ExcelHeaderFunc();
        }
        #endregion
    }
}
