/*
 * Drives the control statement screen's filters, its print-option window and the drill-downs
 * opened from the client control grid. The region and firm checkboxes set IsEntireRegion and
 * IsEntireCompany and disable the matching pickers, and the property-change handlers copy each
 * changed item's NSelect back into the _Regioncode and _Branchcode lists. In the print-option
 * window, OK passes the chosen output entry's Str1 to DataCall, and WindowPreview packs the report
 * parameters into one pipe-delimited string for a report service. Double-clicking a row in
 * grConClientControl first stores the client's code and name in AccountCode and AccountName. It
 * then opens a financial statement, span margin or delivery status tab, or requests a stock
 * breakup whose asynchronous result fills the three grids that GridColumnGenerator lays out.
 */
#region ImportDirectives
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Input;
using Microsoft.CSharp.RuntimeBinder;
using DevExpress.Printing.Core;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.Native;
using DevExpress.Xpf.Reports.UserDesigner;
using FenraTo.QueryDataProxy;
using FenraTo.QuanevoData.ClientwiseDetails;
using FenraTo.QuanevoData.ClientwiseDetails.GlobalReports;
using FenraTo.MainReports;
using Model;
using AppControls;
using FenraTo.AddonProxy;
using FenraTo.MainReportProxy;
using System.Collections;
#endregion

namespace FenraTo.QueryData.ClientwiseDetails
{
    /// <summary>
    /// Interaction logic for ControlStatement.xaml
    /// </summary>
    #region ClassDeclaration
    public partial class ControlStatement : BaseControl
    {
        #region Methods
        /// <summary>
        /// Entire-region mode disables the region picker and rebuilds the branch list from every
        /// region in leRegion's ItemsSource. Each region has its NSelect flag cleared, and the
        /// _Branchcode entries whose CRegionCode matches are appended to one growing list. For
        /// example, with region A having 2 branches and region B 3, leBranch ends up with all 5 and
        /// shows A's first branch code. Any exception, such as a null ItemsSource, is logged
        /// instead of being raised.
        /// </summary>
        private void chkRegion_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                leRegion.IsEnabled = false;
                IsEntireRegion = true;
                var ollist = leRegion.ItemsSource;
                if (!string.IsNullOrWhiteSpace(ollist.ToString()))
                {
                    List<GetBranchMaster> BranchMaster = new List<GetBranchMaster>();
                    foreach (var tt in (ollist as IEnumerable<GetRegionMaster>))
                    {
                        tt.NSelect = false;
                        // AddRange accumulates across iterations, so once any earlier region has
                        // contributed branches the count check stays true and leBranch is
                        // reassigned on every later pass.
                        BranchMaster.AddRange(_Branchcode.Where(variable => variable.CRegionCode == tt.CREGIONCODE).ToList());
                        if (BranchMaster.Count() > 0)
                        {
                            leBranch.ItemsSource = BranchMaster;
                            leBranch.Text = BranchMaster.First().BRANCHCODE;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Unchecking only re-enables the region picker and clears the flag. The branch list built
        /// while the box was checked stays in leBranch.
        /// </summary>
        private void chkRegion_Unchecked(object sender, RoutedEventArgs e)
        {
            leRegion.IsEnabled = true;
            IsEntireRegion = false;
        }
        /// <summary>
        /// The firm picker is disabled, not cleared, so its current selection is still there when
        /// the box is unchecked again.
        /// </summary>
        private void chkFirm_Checked(object sender, RoutedEventArgs e)
        {

            cbcFirm.IsEnabled = false;
            IsEntireCompany = true;

        }
        private void chkFirm_Unchecked(object sender, RoutedEventArgs e)
        {
            cbcFirm.IsEnabled = true;
            IsEntireCompany = false;
        }
        /// <summary>
        /// Mirrors a region item's NSelect into the _Regioncode entry with the same CREGIONCODE.
        /// SingleOrDefault throws when two entries share the code and returns null when none
        /// matches, which makes the assignment throw. In either case the exception is logged and
        /// the flag is not copied.
        /// </summary>
        private void RegionMaster_PropertyChanged(object sender, System.ComponentModel.PropertyChangedEventArgs e)
        {
            try
            {
                _Regioncode.SingleOrDefault(variable => variable.CREGIONCODE == ((GetRegionMaster)sender).CREGIONCODE).NSelect = ((GetRegionMaster)sender).NSelect;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Mirrors a branch item's NSelect into the _Branchcode entry with the same CBranchCode.
        /// Duplicate or missing codes end in a logged exception, the same way as the region
        /// handler.
        /// </summary>
        private void _Branchcode_PropertyChanged(object sender, System.ComponentModel.PropertyChangedEventArgs e)
        {
            try
            {
                _Branchcode.SingleOrDefault(variable => variable.CBranchCode == ((GetBranchMaster)sender).CBranchCode).NSelect = ((GetBranchMaster)sender).NSelect;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Records the print action through the addon service together with the displayed start and
        /// end dates, without waiting for that asynchronous call. It then hosts lytctrl in a new
        /// fixed-size modal window that sizes to its content. CenterScreen decides the window's
        /// initial position, taking precedence over Top and Left. ShowDialog blocks this method
        /// until the window is closed.
        /// </summary>
        private void btnBasic_PrintClick()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryAsync("Quanevo Data", "Client Wise Details - Control Statement - Print Click, Start Date: " + ddpStartDate.DisplayText + " End Date: " + ddpEndDate.DisplayText + "", 1256, null);
            wndPrintOption1 = new DXWindow();
            wndPrintOption1.Title = this.Title + " Print Window";
            wndPrintOption1.Top = 0;
            wndPrintOption1.Left = 0;
            wndPrintOption1.WindowStartupLocation = System.Windows.WindowStartupLocation.CenterScreen;
            wndPrintOption1.ResizeMode = System.Windows.ResizeMode.NoResize;
            wndPrintOption1.SizeToContent = SizeToContent.WidthAndHeight;
            wndPrintOption1.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
            wndPrintOption1.VerticalAlignment = System.Windows.VerticalAlignment.Center;
            wndPrintOption1.Content = this.lytctrl;
            wndPrintOption._CurrActionControl = this.navPrntCrud;
            wndPrintOption1.ShowDialog();
        }
        /// <summary>
        /// Opens a report window for the control statement report service, passing the parameters
        /// as one pipe-delimited string. Meaning is carried by position: report file, Telnofen,
        /// financial year, four exchanges, start, end, POA and SPAN dates, three Y/N selection
        /// flags, sort column, sort flag, client scope and zero-amount flag. Inserting or
        /// reordering a field therefore shifts every later one.
        /// </summary>
        private void WindowPreview()
        {
            string lcFilter = "";
            string pcServiceName = "../ReportService/ControlStatementReportService.svc";
            // Each flag is Y when the selection-criteria text contains the option's caption as a
            // substring, so the captions must match exactly as written. For example, if only
            // 'Ignore Sub-Broker A/c' is ticked, the flags read Y|N|N and the tail reads
            // CCLIENTNAME|1|All Clients|Y.
            string lcIgnoreSubBrkgAc = cboSelectionCriteria.Text.Contains("Ignore Sub-Broker A/c") ? "Y" : "N";
            string lcApplyCreditMargAc = cboSelectionCriteria.Text.Contains("Apply Credit in Margin A/c") ? "Y" : "N";
            string lcIgnoreLogicalStock = cboSelectionCriteria.Text.Contains("Include Logical Stocks") ? "Y" : "N";
            string lcSortSeqBy = "CCLIENTNAME";
            double nSortFlag = 1;
            string nClient = "All Clients";
            string lcZeroAmt = "Y";

            lcFilter = string.Format("{0}", lcReportFile) + "|"; // Report Name
            lcFilter = lcFilter + CurrentCompany.Telnofen + "|" + CurrentCompany.FinancialYear + "|"; // Company Name + FinancialYear
            lcFilter = lcFilter + lcFirstexchange + "|" + lcSecondexchange + "|" + lcThirdexchange + "|" + lcFourthexchange + "|";
            // The EditValues are concatenated through their own ToString, which can differ from
            // the DisplayText format shown in the date editors.
            lcFilter = lcFilter + ddpStartDate.EditValue + "|" + ddpEndDate.EditValue + "|" + ddpPOADate.EditValue + "|" + ddpSPANDate.EditValue + "|";
            lcFilter = lcFilter + lcIgnoreSubBrkgAc + "|" + lcApplyCreditMargAc + "|" + lcIgnoreLogicalStock + "|" + lcSortSeqBy + "|" + nSortFlag
                + "|" + nClient + "|" + lcZeroAmt;
            ReportModel model = new ReportModel(lcFilter, pcServiceName, true);
            PrintFactory.ShowReportWindow(model);
        }
        /// <summary>
        /// The space key toggles the firm dropdown, so it can be opened and closed from the
        /// keyboard. Other keys are ignored here.
        /// </summary>
        private void cbcFirm_KeyDown(object sender, KeyEventArgs e)
        {
            try
            {
                if (e.Key == Key.Space)
                {
                    if (cbcFirm.IsPopupOpen)
                    {
                        cbcFirm.ClosePopup();
                    }
                    else
                    {
                        cbcFirm.ShowPopup();

                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// The space key toggles the sub-query criteria dropdown, in the same way as the firm
        /// picker.
        /// </summary>
        private void cboSubQueryCriteria_KeyDown(object sender, KeyEventArgs e)
        {
            try
            {
                if (e.Key == Key.Space)
                {
                    if (cboSubQueryCriteria.IsPopupOpen)
                    {
                        cboSubQueryCriteria.ClosePopup();
                    }
                    else
                    {
                        cboSubQueryCriteria.ShowPopup();
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// If no output entry is selected, the click does nothing. Otherwise the progress bar is
        /// shown and the selected tblld's Str1 is handed to DataCall.
        /// </summary>
        private void BasicButtons_OkClick()
        {
            if (cboSlctOtput.cboSelectOutput.SelectedItem != null)
            {
                prgrBar.Visibility = System.Windows.Visibility.Visible;
                tblld _tblLd = cboSlctOtput.cboSelectOutput.SelectedItem as tblld;
                DataCall(_tblLd.Str1);
            }
        }
        /// <summary>
        /// Hide keeps the print-option window alive, so it can be shown again with its editors as
        /// the user left them.
        /// </summary>
        private void BasicButtons_CancelClick()
        {
            wndPrintOption.Hide();
        }
        /// <summary>
        /// Each time the window gets focus, the editors are set to match the chosen output. Printer
        /// allows copies but no file name. Both preview modes force a single read-only copy. File
        /// enables both the file name and copies. Any other selection leaves the editors unchanged.
        /// </summary>
        private void wndPrintOption_GotFocus(object sender, RoutedEventArgs e)
        {
            if (cboSlctOtput.SelectedItem == "Printer")
            {
                cboSlctOtput.IsEnableFileName = false;
                cboSlctOtput.ReadOnlyTextFile = true;
                spnCopies.IsReadOnly = false;
            }
            else if (cboSlctOtput.SelectedItem == "Dos Preview" | cboSlctOtput.SelectedItem == "Window Preview")
            {
                spnCopies.IsReadOnly = true;
                cboSlctOtput.ReadOnlyTextFile = true;
                cboSlctOtput.IsEnableFileName = false;
                spnCopies.Text = "1";
            }
            else if (cboSlctOtput.SelectedItem == "File")
            {
                cboSlctOtput.IsEnableFileName = true;
                cboSlctOtput.ReadOnlyTextFile = false;
                spnCopies.IsReadOnly = false;
            }
        }
        /// <summary>
        /// When the window loads with a non-empty output list, every entry whose Str1 is Screen is
        /// removed. A new filtered list is then assigned as ItemsSource, so on-screen output cannot
        /// be chosen from the print window.
        /// </summary>
        private void wndPrintOption_Loaded(object sender, RoutedEventArgs e)
        {
            if (((IList)this.cboSlctOtput.cboSelectOutput.ItemsSource).Count > 0)
            {
                List<tblld> myselecteditems = new List<tblld>();
                myselecteditems = (List<tblld>)this.cboSlctOtput.cboSelectOutput.ItemsSource;
                List<tblld> LDtblLdPrint = this.cboSlctOtput.cboSelectOutput.ItemsSource as List<tblld>;
                LDtblLdPrint = myselecteditems.Where(obj => obj.Str1 != "Screen").ToList();
                this.cboSlctOtput.cboSelectOutput.ItemsSource = LDtblLdPrint;
            }
        }
        /// <summary>
        /// Opens the drill-down tab that matches the clicked column. The financial statement filter
        /// reads the AccountCode and AccountName fields, so these must be set before the call, as
        /// the row double-click handler does. SpanReq and the three delivery-value columns open
        /// their tabs only when the selected row's value is nonzero. Any failure is logged, and no
        /// tab is opened.
        /// </summary>
        private void FinancialScreenClick(string AcctCode, string AcctName, string cFieldName)
        {
            try
            {
                int IgnoreFirmNumber = 0;
                string lcRepFirmNumber = CurrentCompany.Firmnumber;
                int IgnoreExchange = 1;
                string ExchangeName = string.Empty;
                // In entire-branch mode BranchCode is empty; otherwise it takes the branch
                // picker's text.
                string BranchCode = IsEntireBranch ? "" : leBranch.Text;
                int PerticularExchange = 0, IgnoreStartDate = 0;
                string strMain = string.Empty;
                string strDbFalias = "FinancialS1203";
                string strSub = string.Empty;
                int lAngleSelection = 1, dataSessionid = 0;
                // Both dates come from the displayed text, passed through Helper.year4Dig and then
                // parsed strictly as dd/MM/yyyy under en-GB. Text in any other shape throws
                // FormatException, which the catch logs.
                DateTime startDate = DateTime.ParseExact(Helper.year4Dig(this.ddpStartDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                DateTime endDate = DateTime.ParseExact(Helper.year4Dig(this.ddpEndDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                // Each per-exchange column maps to its exchange field with PerticularExchange 1,
                // while FinalAmount uses the literal name FinalAmount with 0. For example,
                // FirstDrCr yields lcFirstexchange and 1. Any other field name leaves ExchangeName
                // empty and the flag at 0.
                switch (cFieldName)
                {
                    case "FirstDrCr":
                        ExchangeName = lcFirstexchange;
                        PerticularExchange = 1;
                        break;
                    case "SecondDrCr":
                        ExchangeName = lcSecondexchange;
                        PerticularExchange = 1;
                        break;
                    case "ThirdDrCr":
                        ExchangeName = lcThirdexchange;
                        PerticularExchange = 1;
                        break;
                    case "FourthDrCr":
                        ExchangeName = lcFourthexchange;
                        PerticularExchange = 1;
                        break;
                    case "FifthDrCr":
                        ExchangeName = lcFifthexchange;
                        PerticularExchange = 1;
                        break;
                    case "SixDrCr":
                        ExchangeName = lcSixthexchange;
                        PerticularExchange = 1;
                        break;
                    case "OtherDrCr":
                        ExchangeName = lcOtherexchange;
                        PerticularExchange = 1;
                        break;
                    case "FinalAmount":
                        ExchangeName = "FinalAmount";
                        PerticularExchange = 0;
                        break;
                }


                if (cFieldName == "FirstDrCr" || cFieldName == "SecondDrCr" || cFieldName == "ThirdDrCr" || cFieldName == "FourthDrCr" || cFieldName == "FifthDrCr" || cFieldName == "SixDrCr" || cFieldName == "OtherDrCr" || cFieldName == "FinalAmount")
                {
                    // A new FinanceScreen is built on each click. Its filter, dates and account
                    // display are filled in before FillGridData runs, and the screen is added as a
                    // tab only after the load has been requested.
                    sRepWndFinScr = new FinanceScreen(true, (List<GetSetupParameters>)null);

                    #region Filter Instantiation
                    FinancialGridFilter objSubLedgerSummaryFilter
                       = new FinancialGridFilter
                       {
                           OOWNCODE = AccountCode,
                           FIBSACCT = AccountName,
                           StartDate = startDate,
                           EndDate = endDate,
                           IgnoreFirmNumber = IgnoreFirmNumber,
                           AngleSelection = lAngleSelection,
                           DataSessionID = dataSessionid,
                           strBackEnd = CurrentCompany.BackEnd,
                           strDbFalias = strDbFalias,
                           strMain = strMain,
                           strSub = string.Empty,
                           ExchangeName = ExchangeName,
                           BranchCode = BranchCode,
                           FirmCodes = lcRepFirmNumber,
                           IgnoreStartDate = IgnoreStartDate,
                           IgnoreExchange = IgnoreExchange,
                           PerticularExchange = PerticularExchange,
                           PerticularBranch = lnEntireBranch,
                           OnlyClient = 1,
                           SortingBy = "FIBSACCT"
                       };

                    #endregion

                    sRepWndFinScr.objFilterOfGrid = objSubLedgerSummaryFilter;

                    sRepWndFinScr.dtFrom.Text = startDate.ToString("dd/MM/yyyy");
                    sRepWndFinScr.laySelectCri.Visibility = System.Windows.Visibility.Collapsed;
                    sRepWndFinScr.txtAccCode.IsReadOnly = true;
                    sRepWndFinScr.layoutItem10.Visibility = System.Windows.Visibility.Collapsed;
                    sRepWndFinScr.dtTo.Text = endDate.ToString("dd/MM/yyyy");
                    sRepWndFinScr.layAccDetails.DataContext = objSubLedgerSummaryFilter;
                    // This chained assignment collapses both the financial-year item and the plain
                    // account code box, so the read-only zoom box shows the code instead.
                    sRepWndFinScr.layoutItemfinyear.Visibility =
                    sRepWndFinScr.txtAccCode.Visibility = System.Windows.Visibility.Collapsed;
                    sRepWndFinScr.txtAccCodeZoom.Visibility = System.Windows.Visibility.Visible;
                    sRepWndFinScr.txtAccCodeZoom.Text = AccountCode;
                    sRepWndFinScr.txtAccCodeZoom.IsReadOnly = true;
                    sRepWndFinScr.FillGridData();
                    AddTabItem(sRepWndFinScr, "Financial Statement Details");

                }
                else if ((cFieldName == "SpanReq") & (((ClientControl)grConClientControl.SelectedItem).SpanReq != 0))
                {

                    // Reached only for SpanReq with a nonzero value on the selected row. The
                    // breakup opens for the SPAN date and that row's client.
                    DateTime spandt = this.ddpSPANDate.DateTime;
                    string ccode = ((ClientControl)grConClientControl.SelectedItem).ClientCode;
                    string cname = ((ClientControl)grConClientControl.SelectedItem).ClientName;
                    ClientSpanMargin csm = new ClientSpanMargin(FormTypeName.QuanevoData, spandt, ccode, cname);
                    AddTabItem(csm, "Span Margin Breakup");

                }

                else if (((cFieldName == "CollateralsAmount") & (((ClientControl)grConClientControl.SelectedItem).CollateralsAmount != 0)) | ((cFieldName == "BenAmount") && (((ClientControl)grConClientControl.SelectedItem).BenAmount != 0)) | ((cFieldName == "PoaValue") && (((ClientControl)grConClientControl.SelectedItem).PoaValue != 0)))
                {

                    // Reached when a collateral, beneficiary or POA value column is nonzero. The
                    // delivery status opens as of the POA date, and the firm filter is passed with
                    // its commas turned into semicolons, so 'A,B' becomes 'A;B'.
                    DateTime poadt = this.ddpPOADate.DateTime;
                    string ccode = ((ClientControl)grConClientControl.SelectedItem).ClientCode;
                    string cname = ((ClientControl)grConClientControl.SelectedItem).ClientName;
                    string pbranch = ((ClientControl)grConClientControl.SelectedItem).BrCode;
                    UltimateDeliveryStatus uds = new UltimateDeliveryStatus(FormTypeName.QuanevoData, lcFirmFilter.Replace(",", ";"), poadt, ccode, cname, pbranch, " ");
                    AddTabItem(uds, "Ultimate Delivery Status (Client Wise)");
                }
                else if ((cFieldName != "CollateralsAmount") && (cFieldName != "BenAmount") && (cFieldName != "PoaValue"))
                {
                    // Reached by any column other than the three delivery columns, including
                    // ClientCode, ClientName and a SpanReq cell whose value is zero. A delivery
                    // column with a zero value matches no branch, so nothing opens.
                    GridExpander();
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Dispatches a double-click on the client control grid by its current column. The row's
        /// name and code are stored first because FinancialScreenClick reads them from fields. The
        /// client code and name columns always dispatch. Debit/credit and FinalAmount columns
        /// dispatch only when the cell converts to a nonzero double. Any other column whose header
        /// contains Stock requests the breakup. A null or non-numeric cell throws, and the catch
        /// logs it.
        /// </summary>
        private void dgvShortageDelivery_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            try
            {
                if (grConClientControl.GetFocusedRow() != null)
                {
                    String lcFieldName = this.grConClientControl.CurrentColumn.FieldName.Trim();
                    AccountName = ((ClientControl)grConClientControl.SelectedItem).ClientName;
                    AccountCode = ((ClientControl)grConClientControl.SelectedItem).ClientCode;
                    if (lcFieldName.Trim() == "ClientCode" || lcFieldName.Trim() == "ClientName")
                        FinancialScreenClick(AccountCode, AccountName, lcFieldName);
                    else if ((lcFieldName == "FirstDrCr" || lcFieldName == "SecondDrCr" || lcFieldName == "ThirdDrCr" || lcFieldName == "FourthDrCr" || lcFieldName == "FifthDrCr" || lcFieldName == "SixDrCr" || lcFieldName == "OtherDrCr" || lcFieldName == "FinalAmount") && (Convert.ToDouble(grConClientControl.GetFocusedRowCellValue(lcFieldName).ToString()) != 0))
                        FinancialScreenClick(AccountCode, AccountName, lcFieldName);
                    else if (Convert.ToString(this.grConClientControl.CurrentColumn.Header).Contains("Stock"))
                        Clientcontrolbreakup();
                }

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }
        /// <summary>
        /// Asynchronously requests the selected client's stock and margin breakup, using the POA,
        /// SPAN and market dates parsed strictly from their displayed text. IsLoading stays true
        /// until the completion handler clears it. A new service client is created for each
        /// request, and the handler is attached just before the call, so each request raises its
        /// completion once.
        /// </summary>
        private void Clientcontrolbreakup()
        {
            ClientControl SelClient = (ClientControl)grConClientControl.SelectedItem;
            // RowCode, AngleSelection, Ignzerobals and the empty firm and branch codes are fixed
            // arguments. The firm list travels separately in FirmCodes.
            int RowCode = 1; string FirmNumber = ""; string BranchCode = "";
            string FirmCodes = lcFirmFilter; DateTime POADt = DateTime.ParseExact(Helper.year4Dig(this.ddpPOADate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            DateTime SpanDt = DateTime.ParseExact(Helper.year4Dig(this.ddpSPANDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")); DateTime MktDate = DateTime.ParseExact(Helper.year4Dig(this.ddpMarketDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            int nProductCode = SelClient.NPRODUCTCODE;
            string ClientCode = SelClient.ClientCode;
            string ClientBranchCode = SelClient.BrCode;
            int Ignzerobals = 0; Double AngleSelection = 99;

            this.IsLoading = true;

            mClient = ServiceFactory.CreateQuanevoDataClient();

            mClient.ClientcontrolbreakupCompleted += new EventHandler<ClientcontrolbreakupCompletedEventArgs>(mClient_ClientcontrolbreakupCompleted);
            mClient.ClientcontrolbreakupAsync(RowCode, FirmNumber, BranchCode, FirmCodes, POADt, nProductCode, ClientCode, ClientBranchCode, Ignzerobals, AngleSelection, MktDate, SpanDt, null);


        }
        /// <summary>
        /// Lays out the columns of the three breakup grids: grBreakup with per-scrip stock values,
        /// grSpanMarg with per-scrip margins, and grExSpanMarg with per-exchange margins. Each grid
        /// is described by parallel pipe-separated strings for header, field name, visibility,
        /// width, data type and editability, and these must keep the same number of segments: 24, 7
        /// and 6 columns, counting the headers. Each SearchBox exists only to call Generate and is
        /// disposed as soon as it has.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                string columnHeader = "Client Code|Scrip Code|Scrip Name|Mutual Scrip|Approved|IL Liquid|Stk. Qty|Market Rate|Stk.B.H:C-Value|Stk.Value|Max Pos B.H:C-Limit|Max Pos Stock Limit|POA B.H:C-Value|POA Value|Free POA B.H:C-Value|Free POA Value|Coll B.H:C-Value|Coll Value|O/S Settlement|O/S Sales|POA Qty|Free POA Qty|Margin Qty|Val Factor";
                string columnWidth = "90|90|150|90|80|70|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                string columnDataType = "C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                string columnFieldName = "CCLIENTCODE|CSCRIPCODE|CSCRIPNAME|NMUTUALSCRIP|NAPPROVED|NILLIQUID|NNETSTOCKS|NMARKETRATE|NBENBVALUE|NBENVALUE|NMAXPOSBHCUTLIMIT|NMAXPOSSTOCKLIMIT|NPOABVALUE|NPOAVALUE|NFREEPOABVALUE|NFREEPOAVALUE|NCOLLBVALUE|NCOLLVALUE|NOSSETTLEMENT|NOSSALES|NPOAQTY|NFREEPOAQTY|NMARGINQTY|NVALFACTOR";
                string isVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                string isEdit = "N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                using (SearchBox obj = new SearchBox())
                {
                    obj.Generate(columnHeader, columnFieldName, isVisible, columnWidth, columnDataType, isEdit, grBreakup, "", false, "", "");
                }


                // The strings are reused for the next grid, so every one of the six must be
                // reassigned before each Generate call. Otherwise a stale value would carry over
                // with the wrong segment count.
                columnHeader = "Client Code|Exchange|Scrip Code|Scrip Name|Span Margin|MVM Margin|Curr Margin";
                columnWidth = "100|70|100|250|100|100|100";
                columnDataType = "C|C|C|C|N2|N2|N2";
                columnFieldName = "CCLIENTCODE|CEXCHCODE|CSCRIPCODE|CSCRIPNAME|NSPANMARGIN|NMVMMARGIN|NCURRMARGIN";
                isVisible = "Y|Y|Y|Y|Y|Y|Y";
                isEdit = "N|N|N|N|Y|Y|Y";
                using (SearchBox obj = new SearchBox())
                {
                    obj.Generate(columnHeader, columnFieldName, isVisible, columnWidth, columnDataType, isEdit, grSpanMarg, "", false, "", "");
                }
                columnHeader = "Client Code|Exchange|Span Margin|MVM Margin|Delivery Margin|Curr Margin";
                columnWidth = "100|70|100|100|100|100";
                columnDataType = "C|C|N2|N2|N2|N2";
                columnFieldName = "CCLIENTCODE|CEXCHCODE|NSPANMARGIN|NMVMMARGIN|NDELIVERYMARGIN|NCURRMARGIN";
                isVisible = "Y|Y|Y|Y|Y|Y";
                isEdit = "N|N|Y|Y|Y|Y";
                using (SearchBox obj = new SearchBox())
                {
                    obj.Generate(columnHeader, columnFieldName, isVisible, columnWidth, columnDataType, isEdit, grExSpanMarg, "", false, "", "");
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Detaches itself first and clears the loading flag. On success it switches to the second
        /// tab and unpacks the three returned containers in order: index 0 into grBreakup, 1 into
        /// grSpanMarg and 2 into grExSpanMarg. When an error is reported or the unpacking fails, no
        /// grid is rebound.
        /// </summary>
        void mClient_ClientcontrolbreakupCompleted(object sender, ClientcontrolbreakupCompletedEventArgs e)
        {
            mClient.ClientcontrolbreakupCompleted -= new EventHandler<ClientcontrolbreakupCompletedEventArgs>(mClient_ClientcontrolbreakupCompleted);
            this.IsLoading = false;
            List<Model.ListContainer> obj = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out obj, true))
            {
                this.TabCtrl.SelectedIndex = 1;
                this.grBreakup.ItemsSource = DeCompressor.Execute<List<ClCntlBreakup>>(obj[0].ListItem);
                this.grSpanMarg.ItemsSource = DeCompressor.Execute<List<ClCntrlSpan>>(obj[1].ListItem);
                this.grExSpanMarg.ItemsSource = DeCompressor.Execute<List<ClCntrlSpan>>(obj[2].ListItem);
            }
        }
        private void gridShortageDelivery_PreviewKeyDown(object sender, KeyEventArgs e)
        {
        }
        /// <summary>
        /// Fills the financial-year combo from the returned setup parameters and selects the
        /// company's current year. If the list is non-empty but no entry's CFaYear matches,
        /// getsetlist[0] throws. The catch then clears IsLoading as well, so a failure before the
        /// earlier reset cannot leave the screen loading, and logs the error. An empty or failed
        /// result leaves the combo untouched.
        /// </summary>
        void mClient_getPreFinancialYearCompleted(object sender, getPreFinancialYearCompletedEventArgs e)
        {
            try
            {
                mclient.getPreFinancialYearCompleted -= new EventHandler<getPreFinancialYearCompletedEventArgs>(mClient_getPreFinancialYearCompleted);
                base.IsLoading = false;
                List<Model.ListContainer> Envelpop = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out Envelpop, true))
                {
                    this.listFinyear = DeCompressor.Execute<List<Model.GetSetupParameters>>(Envelpop[0].ListItem);
                    if (listFinyear != null && listFinyear.Count > 0)
                    {
                        List<Model.GetSetupParameters> getsetlist = null;
                        getsetlist = listFinyear.Where(p => p.CFaYear == CurrentCompany.FinancialYear).ToList();
                        this.cboFinyear.ItemsSource = listFinyear;
                        this.cboFinyear.SelectedItem = getsetlist[0].CFaYear;
                        this.cboFinyear.EditValue = CurrentCompany.FinancialYear;
                    }
                }
            }
            catch (Exception ex)
            {
                base.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
    }
    #endregion
}
