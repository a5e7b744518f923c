/*
 * Exports the brokerage grid to Excel and runs the brokerage query in one of three output modes.
 * btnExcel_Click logs the click through the add-on history service, picks a sheet template and
 * band title from the report number, then passes the grid to ExportToExcel. OptionSelect checks
 * the filter controls and turns their enabled and checked states into "entire" flags and filter
 * strings held in class fields. It then picks the angle selection code from OptionType and the
 * report level. Based on UserState it starts one asynchronous service call: Print goes to
 * getDosFileAsync, Screen to the query client's getBrokerageAsync, and Preview to the report
 * client's getBrokerageAsync, each with a completion handler attached just before the call.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.ServiceModel;
using System.Globalization;
using AppControls;
using FenraTo;
using Model;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.CustomControl;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Core;
using System.IO;
using DevExpress.XtraReports.UI;
using DevExpress.XtraPrinting;
using DevExpress.XtraReports.Design;
using DevExpress.XtraReports.UserDesigner;
using DevExpress.Xpf.Grid;
using FenraTo.Common;
using System.Printing;
namespace FenraTo.QueryData.BrokerageDetails
{
    /// <summary>
    /// Interaction logic for ClientWiseBrokerage.xaml
    /// </summary>
    public partial class ClientWiseBrokerage : BaseControl
    {
        /// <summary>
        /// Exports the rows bound to grConClientBrokData. lcReportNo selects the XML sheet template
        /// and band title. A number that matches no case leaves both strings empty, but the export
        /// still runs. Exceptions are written to the error log, and the user sees no message.
        /// </summary>
        private void btnExcel_Click(object sender, BasicButtonArgs e)
        {
            try
            {
                var gridData = grConClientBrokData;
                string tcXmlsheetNames = string.Empty, tcBandValueTo = string.Empty;
                // A new add-on client is created on each click. The OptionHistoryAsync calls are
                // not awaited, so the export never waits for the log entry.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // Each case logs its own option code, rebuilds strReoprtHeader, and sets the
                // template and band title. For example, "273" gives "ScripWiseBrok.xml" with the
                // band "Scripwise Brokerage".
                switch (lcReportNo)
                {
                    case "274":
                        mOptionHistory.OptionHistoryAsync("QuanevoData", "BROKERAGE DETAILS - Client Wise Brokerage - Excel Click, Dates :" + ddpFromDate.DisplayText + " To :" + ddpToDate.DisplayText, 340);
                        strReoprtHeader = GenerateReportHeader();
                        tcXmlsheetNames = "ClientWiseBrok.xml";
                        tcBandValueTo = "Clientwise Brokerage";
                        break;
                    case "273":
                        mOptionHistory.OptionHistoryAsync("QuanevoData", "BROKERAGE DETAILS - Scrip Wise Brokerage - Excel Click, Dates :" + ddpFromDate.DisplayText + " To :" + ddpToDate.DisplayText, 339);
                        strReoprtHeader = GenerateReportHeader();
                        tcXmlsheetNames = "ScripWiseBrok.xml";
                        tcBandValueTo = "Scripwise Brokerage";
                        break;
                    case "275":
                        mOptionHistory.OptionHistoryAsync("QuanevoData", "BROKERAGE DETAILS - Terminal Wise Brokerage - Excel Click, Dates :" + ddpFromDate.DisplayText + " To :" + ddpToDate.DisplayText, 341);
                        strReoprtHeader = GenerateReportHeader();
                        tcXmlsheetNames = "TerminalWiseBrok.xml";
                        tcBandValueTo = "Terminalwise Brokerage";
                        break;
                    case "276":
                        mOptionHistory.OptionHistoryAsync("QuanevoData", "BROKERAGE DETAILS - Settlement Wise Brokerage - Excel Click, Dates :" + ddpFromDate.DisplayText + " To :" + ddpToDate.DisplayText, 343);
                        strReoprtHeader = GenerateReportHeader();
                        tcXmlsheetNames = "SettlementWiseBrok.xml";
                        tcBandValueTo = "Settlementwise Brokerage";
                        break;
                    case "277":
                        mOptionHistory.OptionHistoryAsync("QuanevoData", "BROKERAGE DETAILS - Daily Brokerage - Excel Click, Dates :" + ddpFromDate.DisplayText + " To :" + ddpToDate.DisplayText, 346);
                        strReoprtHeader = GenerateReportHeader();
                        tcXmlsheetNames = "DailyBrok.xml";
                        tcBandValueTo = "Daily Brokerage";
                        break;
                    case "278":
                        mOptionHistory.OptionHistoryAsync("QuanevoData", "SUB-BROKER WISE DETAILS - Level Wise Brokerage - Excel Click, Dates :" + ddpFromDate.DisplayText + " To :" + ddpToDate.DisplayText, 1284);
                        strReoprtHeader = GenerateReportHeader();
                        tcXmlsheetNames = "LevelBrok.xml";
                        tcBandValueTo = "Level Distribution";
                        break;
                    case "340":
                        mOptionHistory.OptionHistoryAsync("QuanevoData", "SUB-BROKER WISE DETAILS - Refund Brokerage - Excel Click, Dates :" + ddpFromDate.DisplayText + " To :" + ddpToDate.DisplayText, 939);
                        strReoprtHeader = GenerateReportHeader();
                        tcXmlsheetNames = "SubBrokWiseRefundBrok.xml";
                        tcBandValueTo = "Sub-Brok Refund Brokerage";
                        break;
                    case "347":
                        mOptionHistory.OptionHistoryAsync("QuanevoData", "SUB-BROKER WISE DETAILS - RM/Dealer Performance Report - Excel Click, Dates :" + ddpFromDate.DisplayText + " To :" + ddpToDate.DisplayText, 1542);
                        strReoprtHeader = GenerateReportHeader();
                        tcXmlsheetNames = "SubBrokWiseGrossRefundBrok.xml";
                        tcBandValueTo = "Sub-Brok Gross Refund Brokerage";
                        break;


                }
                // This check runs after the switch, so for "PersonalAd2588" it overrides whatever
                // the switch set with the client-wise template and band. If lcReportNo also
                // matched a case, a second history entry is logged.
                if (OptionType == "PersonalAd2588")
                {
                    mOptionHistory.OptionHistoryAsync("QuanevoData", "PersonalAddonII - RM/Dealer Performance Report - Excel Click, Dates :" + ddpFromDate.DisplayText + " To :" + ddpToDate.DisplayText, 2588);
                    strReoprtHeader = GenerateReportHeader();
                    tcXmlsheetNames = "ClientWiseBrok.xml";
                    tcBandValueTo = "Clientwise Brokerage";
                }
                // Both pipe-separated strings hold three entries in the same order. The field
                // names and colors therefore line up by position when they are passed to the
                // exporter.
                string StrfieldName = "AccountName|Brokerage|BalanceBrok";
                string strHeaderBackGroundColor = "Cyan|Yellow|Pink";
                // Only a null ItemsSource counts as having no data. An empty bound collection is
                // still sent to the exporter.
                if (gridData.ItemsSource != null)
                {
                    IsLoading = true;
                    // A returned string that is not blank is shown to the user. An empty or
                    // whitespace result means there is nothing to report.
                    string lcExportMessage = ExportToExcel.ExportDataGrid(gridData, tcXmlsheetNames, tcBandValueTo, strReoprtHeader,
                        CurrentCompany.Telnofen, StrfieldName, strHeaderBackGroundColor, AppResources.XLVersion);
                    if (!string.IsNullOrWhiteSpace(lcExportMessage))
                    {
                        // When the workbook is already open, the file-lock or sharing-violation
                        // text is replaced with a plain message. Any other text is shown exactly
                        // as returned.
                        if (lcExportMessage.Contains("The process cannot access the file") || lcExportMessage.Contains("SharingViolation"))
                        {
                            lcExportMessage = "File Already Open Cannot Save the File";
                        }
                        MessageHelper.Show(lcExportMessage, "Excel");
                    }
                    IsLoading = false;
                }
                else
                {
                    MessageHelper.Show("No records found for Export to Excel");
                    IsLoading = false;
                }
            }
            catch (Exception loex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loex.Message, loex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// When Space is pressed, this toggles the popup of a ComboBoxEdit or LookUpEditBase: it
        /// opens if closed and closes if open. Other keys and other control types are ignored. The
        /// cast to Control throws if the sender is not a Control.
        /// </summary>
        private void ComboBoxKeyEvent(Object Sender, KeyEventArgs e)
        {
            var control = (Control)Sender;
            if (e.Key == Key.Space)
            {
                if (control is ComboBoxEdit)
                {
                    var cmbEdit = (ComboBoxEdit)control;
                    if (cmbEdit.IsPopupOpen)
                        cmbEdit.ClosePopup();
                    else
                        cmbEdit.ShowPopup();
                }
                if (control is LookUpEditBase)
                {
                    var lukupEdit = (LookUpEditBase)control;
                    if (lukupEdit.IsPopupOpen)
                        lukupEdit.ClosePopup();
                    else
                        lukupEdit.ShowPopup();
                }
            }
        }

        /// <summary>
        /// Runs the report. UserState must be "Print", "Screen" or "Preview" on the normal path.
        /// Any other value passes validation, fills the filter fields and disables the inputs, but
        /// starts no service call. On the zoom path, UserState is passed straight through to
        /// getBrokerageAsync.
        /// </summary>
        public void OptionSelect(string UserState, string lcReportType = "")
        {
            try
            {
                // The zoom path skips validation and does not rebuild the filters. It reuses the
                // filter fields left by the previous run and always queries for on-screen display.
                // The sub-broker code becomes the selection, and the angle is 2 for level 0 and
                // 1002 for any other level.
                if (OptionType == "RefundBrokZoom")
                {
                    lcUdsSelection = strSubBrokCode;
                    if (intReportLevel == 0)
                    {
                        tnAngleselection = 2;
                    }
                    else
                    {
                        tnAngleselection = 1002;
                    }
                    // Helper.year4Dig normalises the display text before it is parsed as
                    // dd/MM/yyyy with en-GB rules. A text that does not match throws, and the
                    // catch below logs it.
                    DateTime ldFromDt = DateTime.ParseExact(Helper.year4Dig(ddpFromDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    DateTime ldToDt = DateTime.ParseExact(Helper.year4Dig(ddpToDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    IsLoading = true;
                    // The grid is cleared before the asynchronous call, so old rows are not shown
                    // while the new result is pending.
                    grConClientBrokData.ItemsSource = null;
                    loWebSrv = ServiceFactory.CreateQuanevoDataClient();
                    // Each run creates a new client and attaches the handler to it, so only one
                    // subscription exists per client.
                    loWebSrv.getBrokerageCompleted += new EventHandler<FenraTo.QueryDataProxy.getBrokerageCompletedEventArgs>(loWebSrv_getBrokerageCompleted);
                    loWebSrv.getBrokerageAsync(tnEntireExchange, lcExchangeFilter, tnEntirebooktype, lcBooktypeFilter, tnStartsettlement, tnEndSettlement,
                          ldFromDt, ldToDt, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, CurrentCompany.BackEnd, tcDbfalias, lcUdsSelection, tcSubString,
                          cbcTransactionType.Text, lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter, lnEntireBranch, lcBranchFilter, lcFirmFilter,
                          tnEntireproduct, lcProductFilter, tnReportOutput, OptionType, UserState);
                }
                else
                {
                    intReportLevel = cbcReportLevel.SelectedIndex;
                    // cntlFocus starts as a throwaway combo box. It is replaced when a check finds
                    // an empty field, and it is only used when strIn is set.
                    String strIn = ""; int intNoOfCopies = 0;
                    string PrintFileName = ctxtFilename.Text;
                    Control cntlFocus = new DevExpress.Xpf.Editors.ComboBoxEdit();
                    intNoOfCopies = Convert.ToInt16(spnCopies.Value);
                    // The checks stop at the first enabled control with blank text, in this order:
                    // Zone, Region, Branch, Firm, Exchange, Product, Booktype, Transaction Type.
                    // Disabled controls are skipped because they stand for the whole range.
                    if (string.IsNullOrWhiteSpace(cbcZone.Text) && cbcZone.IsEnabled)
                    {
                        strIn = "Zone";
                        cntlFocus = cbcZone;
                    }
                    else if (string.IsNullOrWhiteSpace(leRegion.Text) && leRegion.IsEnabled)
                    {
                        strIn = "Region";
                        cntlFocus = leRegion;
                    }
                    else if (string.IsNullOrWhiteSpace(leBranch.Text) && leBranch.IsEnabled)
                    {
                        strIn = "Branch";
                        cntlFocus = leBranch;
                    }
                    else if (string.IsNullOrWhiteSpace(cbcFirm.Text) && cbcFirm.IsEnabled)
                    {
                        strIn = "Firm";
                        cntlFocus = cbcFirm;
                    }
                    else if (string.IsNullOrWhiteSpace(cbcExchange.Text) && cbcExchange.IsEnabled)
                    {
                        strIn = "Exchange";
                        cntlFocus = cbcExchange;
                    }
                    else if (string.IsNullOrWhiteSpace(cbcProdCat.Text) && cbcProdCat.IsEnabled)
                    {
                        strIn = "Product";
                        cntlFocus = cbcProdCat;
                    }
                    else if (string.IsNullOrWhiteSpace(cbcBookType.Text) && cbcBookType.IsEnabled)
                    {
                        strIn = "Booktype";
                        cntlFocus = cbcBookType;
                    }
                    else if (string.IsNullOrWhiteSpace(cbcTransactionType.Text) && cbcTransactionType.IsEnabled)
                    {
                        strIn = "Transaction Type";
                        cntlFocus = cbcTransactionType;
                    }
                    // On a failed check, this clears the busy indicators and the grid, re-enables
                    // the inputs through DosEnableDisable(true), and returns before any service
                    // call.
                    if (strIn != "")
                    {
                        MessageHelper.Show(strIn + " cannot be left empty", "Message", cntlFocus);
                        IsLoading = false;
                        biClientBrok.IsBusy = false;
                        grConClientBrokData.ItemsSource = null;
                        DosEnableDisable(true);
                        return;
                    }
                    // The angle uses a base code for level 0 and the base plus 1000 for level 1.
                    // For example, BrokerageD341 at level 1 gives 1003. BrokerageD343 always uses
                    // 1. Other indexes or option types keep the previous tnAngleselection.
                    if (OptionType == "BrokerageD339")
                    {
                        if (cbcReportLevel.SelectedIndex == 0)
                            tnAngleselection = 5;
                        else if (cbcReportLevel.SelectedIndex == 1)
                            tnAngleselection = 1005;
                    }
                    else if (OptionType == "BrokerageD340" || OptionType == "PersonalAd2588")
                    {
                        if (cbcReportLevel.SelectedIndex == 0)
                            tnAngleselection = 4;
                        else if (cbcReportLevel.SelectedIndex == 1)
                            tnAngleselection = 1004;
                    }
                    else if (OptionType == "SubBrokerW1284" || OptionType == "SubBrokerW939" || OptionType == "SubBrokerW1542")
                    {
                        if (cbcReportLevel.SelectedIndex == 0)
                            tnAngleselection = 1;
                        else if (cbcReportLevel.SelectedIndex == 1)
                            tnAngleselection = 1001;
                    }
                    else if (OptionType == "BrokerageD341")
                    {
                        if (cbcReportLevel.SelectedIndex == 0)
                            tnAngleselection = 3;
                        else if (cbcReportLevel.SelectedIndex == 1)
                            tnAngleselection = 1003;
                    }
                    else if (OptionType == "BrokerageD343")
                    {

                        tnAngleselection = 1;
                    }
                    else if (OptionType == "BrokerageD346")
                    {
                        if (cbcReportLevel.SelectedIndex == 0)
                            tnAngleselection = 2;
                        else if (cbcReportLevel.SelectedIndex == 1)
                            tnAngleselection = 1002;
                    }
                    // int.Parse throws on blank or non-numeric spinner text. The catch logs the
                    // exception, and no call is made.
                    tnStartsettlement = int.Parse(spnSettlement.Text);
                    tnEndSettlement = int.Parse(spnSettlementTo.Text);
                    // A checked box sets "entire exchange". An unchecked box leaves
                    // tnEntireExchange alone here; it is set further down from the Branch and
                    // Exchange enabled states.
                    if (chkEntireExch.IsChecked == true)
                    {
                        tnEntireExchange = 1;
                        lcExchangeFilter = string.Empty;
                    }
                    if (chkEntireBookType.IsChecked == true)
                    {
                        tnEntirebooktype = 1;
                        lcBooktypeFilter = string.Empty;
                    }
                    else
                    {
                        #region Booktype
                        tnEntirebooktype = 0;
                        string lcgroup = string.Empty, lcbooktype = string.Empty, lcfilter = string.Empty, lc1 = string.Empty, lcgroup1 = string.Empty;
                        // Builds "groups|booktypes" from the selected items. For example, group
                        // codes A and B with book types X and Y give "A,B|X,Y". With nothing
                        // selected the filter stays empty while tnEntirebooktype is 0.
                        for (int i = 0; i <= cbcBookType.SelectedItems.Count - 1; i++)
                        {
                            lc1 = ((Booktype)cbcBookType.SelectedItems[i]).GroupCode;
                            lcgroup1 = ((Booktype)cbcBookType.SelectedItems[i]).BookType;
                            lcgroup += lc1 + ",";
                            lcbooktype += lcgroup1 + ",";

                        }
                        if (lcgroup.Length > 0)
                        {
                            // Substring removes the trailing comma from each list before the two
                            // lists are joined with "|".
                            lcfilter = lcgroup.Substring(0, lcgroup.Length - 1) + "|" + lcbooktype.Substring(0, lcbooktype.Length - 1);
                        }
                        lcBooktypeFilter = lcfilter;
                        #endregion
                    }
                    // A disabled zone or region means the whole range with an empty filter. An
                    // enabled one uses the control text as the filter.
                    if (!cbcZone.IsEnabled)
                    {
                        lnEntireZone = 1;
                        lcZoneFilter = string.Empty;
                    }
                    else if (cbcZone.IsEnabled)
                    {
                        lnEntireZone = 0;
                        lcZoneFilter = cbcZone.Text;
                    }
                    if (!leRegion.IsEnabled)
                    {
                        lnEntireRegion = 1;
                        lcRegionFilter = string.Empty;
                    }
                    else if (leRegion.IsEnabled)
                    {
                        lnEntireRegion = 0;
                        lcRegionFilter = leRegion.Text;
                    }
                    // Branch and exchange are decided together. A disabled branch does not reset
                    // lcBranchFilter, so it keeps its earlier value. An enabled branch with a
                    // disabled exchange leaves the exchange flag and filter as they were set
                    // before.
                    if (!leBranch.IsEnabled && !cbcExchange.IsEnabled)
                    {
                        lnEntireBranch = 1;
                        tnEntireExchange = 1;
                    }
                    else if (!leBranch.IsEnabled && cbcExchange.IsEnabled)
                    {
                        lnEntireBranch = 1;
                        tnEntireExchange = 0;
                        lcExchangeFilter = cbcExchange.Text;
                    }
                    else if (leBranch.IsEnabled)
                    {
                        if (cbcExchange.IsEnabled)
                        {
                            lnEntireBranch = 0;
                            tnEntireExchange = 0;
                            lcExchangeFilter = cbcExchange.Text;
                            lcBranchFilter = leBranch.Text;
                        }
                        else
                        {
                            lnEntireBranch = 0;
                            lcBranchFilter = leBranch.Text;
                        }
                    }
                    // tnIgnorefirmnumber is 0 when the firm control is disabled or its text equals
                    // the current company's firm number, and 1 for any other firm. lcFirmFilter
                    // holds the typed firm.
                    if (!cbcFirm.IsEnabled)
                    {
                        tnIgnorefirmnumber = 0;
                        lcFirmFilter = string.Empty;
                    }
                    else if (cbcFirm.IsEnabled)
                    {
                        if (cbcFirm.Text == CurrentCompany.Firmnumber)
                        {
                            tnIgnorefirmnumber = 0;
                        }
                        else
                        {
                            tnIgnorefirmnumber = 1;
                        }
                        lcFirmFilter = cbcFirm.Text;
                    }
                    // Product codes are joined into a comma list. For example, codes 3 and 7 give
                    // "3,7" and lcIudsstring "And nProductcode in(3,7)". With nothing selected the
                    // result is "in()" and the product filter is empty.
                    if (!cbcProdCat.IsEnabled)
                    {
                        tnEntireproduct = 1;
                        lcIudsstring = string.Empty;
                        lcProductFilter = string.Empty;
                    }
                    else if (cbcProdCat.IsEnabled)
                    {
                        tnEntireproduct = 0;
                        string lcproduct = string.Empty, lnproductcode = string.Empty;
                        for (int i = 0; i <= cbcProdCat.SelectedItems.Count - 1; i++)
                        {
                            int t1 = ((GetProductMaster)cbcProdCat.SelectedItems[i]).NPRODUCTCODE;
                            lcproduct += t1 + ",";
                        }
                        if (lcproduct.Length > 0)
                        {
                            lnproductcode = lcproduct.Substring(0, lcproduct.Length - 1);
                        }
                        lcIudsstring = "And nProductcode in(" + lnproductcode + ")";
                        lcProductFilter = lnproductcode;
                    }
                    // Returns without querying when Helper.DateCheck rejects the dates against the
                    // company's global start and end dates.
                    if (!Helper.DateCheck(ddpFromDate, ddpToDate, CurrentCompany.GlobalStartdate, CurrentCompany.GlobalEnddate)) return;
                    DateTime ldFromDt = DateTime.ParseExact(Helper.year4Dig(ddpFromDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    DateTime ldToDt = DateTime.ParseExact(Helper.year4Dig(ddpToDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    // A negative day difference means From is later than To. Equal dates give 0
                    // and pass.
                    if ((ldToDt - ldFromDt).Days < 0)
                    {
                        MessageHelper.Show("From Date cannot be greater than To Date", "Message", ddpFromDate);
                        grConClientBrokData.ItemsSource = null;
                        return;
                    }
                    // Compares the settlement numbers parsed above, so From 12 with To 10 is
                    // rejected.
                    if (tnStartsettlement > tnEndSettlement)
                    {
                        MessageHelper.Show("Settlement From No. cannot be greater than End No.", "Message", spnSettlement);
                        grConClientBrokData.ItemsSource = null;
                        return;
                    }
                    // These parses repeat ldFromDt and ldToDt. The Print and Preview calls use
                    // these values, and Screen uses the earlier pair.
                    DateTime fromdate = DateTime.ParseExact(Helper.year4Dig(ddpFromDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    DateTime todate = DateTime.ParseExact(Helper.year4Dig(ddpToDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    // The date and settlement inputs are locked only after every check has passed.
                    // The earlier returns therefore leave them editable.
                    TextDisable();
                    ddpFromDate.IsEnabled = false;
                    ddpToDate.IsEnabled = false;
                    spnSettlement.IsEnabled = false;
                    spnSettlementTo.IsEnabled = false;
                    loWebSrv = ServiceFactory.CreateQuanevoDataClient();
                    string tcRange = string.Empty, tcRangeTo = string.Empty;
                    // Print sends the file name, copy count, company run date and time, and report
                    // number and selection to getDosFileAsync.
                    if (UserState == "Print")
                    {
                        biClientBrok.IsBusy = true;
                        // For SubBrokerW1542 with both range boxes filled, the range is sent and
                        // lcUdsSelection is cleared. The cleared field carries over into later
                        // runs.
                        if (OptionType == "SubBrokerW1542" && !string.IsNullOrWhiteSpace(ctxtRange.Text) && !string.IsNullOrWhiteSpace(ctxtRangeTo.Text))
                        {
                            tcRange = ctxtRange.Text;
                            tcRangeTo = ctxtRangeTo.Text;
                            lcUdsSelection = string.Empty;
                        }
                        loWebSrv.getDosFileCompleted += new EventHandler<getDosFileCompletedEventArgs>(loWebSrv1_getDosFileCompleted);
                        loWebSrv.getDosFileAsync(tnEntireExchange, lcExchangeFilter, tnEntirebooktype, lcBooktypeFilter, tnStartsettlement, tnEndSettlement,
                            fromdate, todate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, CurrentCompany.BackEnd, tcDbfalias, lcUdsSelection, tcSubString,
                            cbcTransactionType.Text, lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter, lnEntireBranch, lcBranchFilter, lcFirmFilter,
                            lcProductFilter, PrintFileName, intNoOfCopies, CurrentCompany.Telnofen, tnReportOutput, CurrentCompany.CRUNDATE, CurrentCompany.CRUNTIME,
                            lcReportNo, lcReportSelect, tnEntireproduct, lcProductFilter, OptionType, tcRange, tcRangeTo, UserState);
                    }

                    else if (UserState == "Screen")
                    {
                        // Screen mode uses the query client, whose completion handler receives the
                        // rows for the grid.
                        IsLoading = true;
                        grConClientBrokData.ItemsSource = null;
                        loWebSrv.getBrokerageCompleted += new EventHandler<FenraTo.QueryDataProxy.getBrokerageCompletedEventArgs>(loWebSrv_getBrokerageCompleted);
                        loWebSrv.getBrokerageAsync(tnEntireExchange, lcExchangeFilter, tnEntirebooktype, lcBooktypeFilter, tnStartsettlement, tnEndSettlement,
                            ldFromDt, ldToDt, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, CurrentCompany.BackEnd, tcDbfalias, lcUdsSelection, tcSubString,
                            cbcTransactionType.Text, lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter, lnEntireBranch, lcBranchFilter, lcFirmFilter,
                            tnEntireproduct, lcProductFilter, tnReportOutput, OptionType, UserState);
                    }
                    else
                    {
                        // Preview mode uses a separate report client and applies the same range
                        // rule as Print.
                        if (UserState == "Preview")
                        {
                            biClientBrok.IsBusy = true;
                            loRptBrokSrv = ServiceFactory.CreateMyReportsClient();
                            if (OptionType == "SubBrokerW1542" && !string.IsNullOrWhiteSpace(ctxtRange.Text) && !string.IsNullOrWhiteSpace(ctxtRangeTo.Text))
                            {
                                tcRange = ctxtRange.Text;
                                tcRangeTo = ctxtRangeTo.Text;
                                lcUdsSelection = string.Empty;
                            }
                            loRptBrokSrv.getBrokerageCompleted += new EventHandler<FenraTo.ReportDataProxy.getBrokerageCompletedEventArgs>(loRptBrokSrv_getBrokerageCompleted);
                            loRptBrokSrv.getBrokerageAsync(tnEntireExchange, lcExchangeFilter, tnEntirebooktype, lcBooktypeFilter, tnStartsettlement,
                                tnEndSettlement, fromdate, todate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, CurrentCompany.BackEnd, tcDbfalias, lcUdsSelection, tcSubString,
                                cbcTransactionType.Text, lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter,
                                lnEntireBranch, lcBranchFilter, lcFirmFilter, tnEntireproduct, lcProductFilter, tnReportOutput, OptionType, tcRange, tcRangeTo,UserState);
                        }
                    }
                }
            }
            catch (Exception loex)
            {
                // Any failure, including parse errors and service setup errors, is logged with the
                // method name and is not shown to the user.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loex.Message, loex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
    }
}
