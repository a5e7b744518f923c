/*
 * A WPF report screen serves several MIS options, chosen by the option string passed to its
 * constructor: a duplicate mobile listing by firm, two LAF file exports, a GST export, a client
 * adhoc report and an HRT block details fallback. The constructor fixes the mode, shows either
 * firm or date inputs, and lays out the grid columns for that mode. The navigation bar's Refresh,
 * Excel and Info delegates then route to RefreshClick, ExcelClick and InfoClick. RefreshClick
 * creates a fresh service client and starts one asynchronous call. Its Completed handler unhooks
 * itself, clears the loading state, unpacks the result through DeCompressor into the shared grid
 * and re-enables the buttons. The LAF handlers also offer to save a returned zip, and Dispose
 * aborts any live clients and drops every reference.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.MISReportProxy;
using FenraTo.QueryDataProxy;
using FenraTo.UtilityServiceProxy;
using Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace FenraTo.MISReports
{
    public partial class DuplicateMobileEntry : BaseControl, IBaseControl
    {
        /// <summary>
        /// Each service client is recreated per request and kept in a field so its Completed
        /// handler can unsubscribe and Dispose can abort it.
        /// </summary>
        MISReportsServiceClient loMISSrv = null;
        QuanevoDataServiceClient QuanevoDataProxy = null;
        UtilityServiceClient loUtility = null;
        AddonServiceClient mOptionHistory = null;

        /// <summary>
        /// Firm list from the FirmDetails call, bound to the firm combo, which shows and returns
        /// CUSERFIRMCODE.
        /// </summary>
        private List<GetFirmMaster> FirmMaster;
        /// <summary>
        /// Comma-joined selected firm codes sent to DuplicateMobileDetails. It stays empty when the
        /// entire firm box is checked.
        /// </summary>
        private string lcFirmstring = String.Empty;
        private string lcFirmcode = String.Empty;
        private string lcFullPath = String.Empty;
        private string strFormat = System.String.Empty;
        private string strValue = String.Empty;
        private string lcFirmCriteria = string.Empty;
        private string lcEntireFirmCriteria = string.Empty;
        /// <summary>
        /// Rows from getDateCriteria. Only the first row is read, to set the To date.
        /// </summary>
        List<tblDates> loDates = null;

        /// <summary>
        /// Mode selector. Every branch in the constructor, RefreshClick, GridColumnGenerator,
        /// ExcelClick, GetTitle and DefaultFocusableControl compares it against the same option
        /// strings.
        /// </summary>
        private string tcOptionName = String.Empty;
        /// <summary>
        /// Pipe-delimited column specs set by GridColumnGenerator for the current mode and handed
        /// together to SearchBox.Generate.
        /// </summary>
        private string FieldHeader = String.Empty;
        private string FieldName = String.Empty;
        private string ColumnVisible = String.Empty;
        private string ColumnWidth = String.Empty;
        private string DataType = String.Empty;
        private string ColumnSummary = String.Empty;
        private List<DuplicateMobile> FillDuplicateMobile = null;
        /// <summary>
        /// Shared by the HRRT report and both LAF exports, since all three handlers unpack into
        /// this one list.
        /// </summary>
        private List<HRRTDetailsSC> FillHRRTDtls = null;

        SearchBox generateCol = new SearchBox();

        /// <summary>
        /// Segment combo text, passed to the LAF services and used as a prefix on the Omnesys zip's
        /// default name.
        /// </summary>
        private string tcSegmenttype = String.Empty;
        private string tcFileName = String.Empty;
        private string lcFilename = String.Empty;

        List<ListContainer> mContainer = null;

        /// <summary>
        /// Excel header built by ExcelClick from segments that each end in a pipe.
        /// </summary>
        private string strReoprtHeader = string.Empty;
        private string lcFileName = String.Empty;
        private string lcString = String.Empty;
        private string lcMenuName = String.Empty;
        /// <summary>
        /// Menu ID logged through OptionHistory with lcMenuName on each non-GST export.
        /// </summary>
        private int lnMenuUniqueID = 0;

        List<tbllds> lstShortcutInfo = null;

        List<scsigstexp> _listGSTExp = null;
        List<ClientAdhocDtl> _listClientAdhocDtl = null;
        List<string> lstFields = null;

        /// <summary>
        /// Builds the screen for one option string; the option cannot change afterwards because the
        /// column layout and visible inputs are fixed here.
        /// </summary>
        public DuplicateMobileEntry(string tcOption)
        {
            InitializeComponent();
            // Must be stored before the branches below and before GridColumnGenerator, because
            // both switch on it.
            tcOptionName = tcOption;
            ShortCutBind();
            _CurrActionControl = navCrud;

            if (tcOptionName == "brDuplicateE2079")
            {
                // Entire firm starts checked, so a refresh right away sends flag 1 and no firm
                // codes.
                nchkEntireFirmnumber.IsChecked = true;
                loMISSrv = FenraTo.ServiceFactory.CreateMISReportsClient();
                loMISSrv.FirmDetailsCompleted += new EventHandler<FirmDetailsCompletedEventArgs>(loMISSrv_FirmDetailsCompleted);
                // The firm list loads asynchronously; loMISSrv_FirmDetailsCompleted fills the
                // combo and preselects the current company's firm.
                loMISSrv.FirmDetailsAsync(null);
            }
            else
            {
                // Every non-firm mode hides the firm group and defaults the range to the company's
                // Startdate and Enddate. These must be in dd/MM/yyyy form, or ParseExact throws
                // here.
                lytgFirmDetails.Visibility = Visibility.Collapsed;
                lytDate.Visibility = Visibility.Visible;
                dtxtDateFrom.EditValue = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                dtxtDateTo.EditValue = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                if (tcOptionName == "brHRTBlockDe2554" || tcOptionName == "brOmnesys2743")
                {
                    lblSegment.Visibility = Visibility.Visible;
                    // Inside this branch the option is one of the two LAF options, so the
                    // conditional resolves to "Transaction Date".
                    lblStartDate.Label = tcOptionName == "brPersonalAd2669" || tcOptionName == "brPersonalAd2669" ? "Start Date" : "Transaction Date";
                    lblEndDate.Label = "End Date";
                    // Only the two LAF export options react to the From date losing focus. The To
                    // date is then reset from the server's date criteria (see
                    // QuanevoDataProxy_getDateCriteriaCompleted).
                    dtxtDateFrom.LostFocus += new RoutedEventHandler(dtxtDateFrom_LostFocus);
                }
                else if (tcOptionName == "brPersonalAd2669")
                {
                    // Here the condition always holds, so the GST option's label reads "Start
                    // Date".
                    lblStartDate.Label = tcOptionName == "brPersonalAd2669" ? "Start Date" : "Transaction Date";
                    lblEndDate.Label = "End Date";
                }
            }

            // Runs after the mode is settled. The columns are built, the nav delegates are wired,
            // and only Refresh is enabled until data arrives.
            GridColumnGenerator();
            ButtonFuncCall();
            BtnEnableDisable(true, false);
        }

        private void ccboFirmnumber_KeyDown(object sender, KeyEventArgs e)
        {
            // Space opens the firm combo's popup.
            if (e.Key == Key.Space)
            {
                ccboFirmnumber.ShowPopup();
            }
        }

        private void nchkEntireFirmnumber_Checked(object sender, RoutedEventArgs e)
        {
            // Checking entire firm locks the combo, so selected codes are not read; RefreshClick
            // then sends flag 1.
            if (nchkEntireFirmnumber.IsChecked == true)
            {
                ccboFirmnumber.IsEnabled = false;
            }
        }

        private void nchkEntireFirmnumber_Unchecked(object sender, RoutedEventArgs e)
        {
            // Unchecking makes the combo editable again. A refresh then requires at least one
            // selected firm.
            if (nchkEntireFirmnumber.IsChecked == false)
            {
                ccboFirmnumber.IsEnabled = true;
            }
        }

        /// <summary>
        /// Sends the entered From date to the query service, which returns the matching pay-in date
        /// for the To field. DisplayText goes through Helper.year4Dig before parsing, so the strict
        /// "dd/MM/yyyy" pattern can match. A blank or half-typed date is ignored and no request
        /// is sent.
        /// </summary>
        private void dtxtDateFrom_LostFocus(object sender, RoutedEventArgs e)
        {
            DateTime fromdate;
            if (!DateTime.TryParseExact(Helper.year4Dig(dtxtDateFrom.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"), DateTimeStyles.None, out fromdate))
                return;
            this.IsLoading = true;
            QuanevoDataProxy = ServiceFactory.CreateQuanevoDataClient();
            QuanevoDataProxy.getDateCriteriaCompleted += new EventHandler<getDateCriteriaCompletedEventArgs>(QuanevoDataProxy_getDateCriteriaCompleted);
            QuanevoDataProxy.getDateCriteriaAsync(fromdate, null);
        }

        private void ButtonFuncCall()
        {
            // Each delegate returns true whatever happens. Excel runs only when the grid has
            // visible rows, so an empty grid produces no file and no message.
            navCrud.RefreshFunc = new Func<bool>(() =>
            {
                RefreshClick();
                return true;
            });
            navCrud.ExportToExcelFunc = new Func<bool>(() =>
            {
                if (grdDuplicateMobile.VisibleRowCount > 0)
                {
                    ExcelClick();
                }
                return true;
            });

            navCrud.InfoFunc = new Func<bool>(() =>
            {
                InfoClick();
                return true;
            });
        }

        /// <summary>
        /// Sets a flag that shows the shortcut list filled by ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }

        private void ShortCutBind()
        {
            // Each row gives an action, its key combination and a description for the shortcut
            // info grid.
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        /// <summary>
        /// Sets Refresh and Excel availability together. Any failure is only logged.
        /// </summary>
        private void BtnEnableDisable(bool Refresh, bool Excel)
        {
            try
            {
                navCrud.EnableButton(ButtonType.Refresh, Refresh);
                navCrud.EnableButton(ButtonType.Excel, Excel);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Starts the single asynchronous request for the current mode. The matching Completed
        /// handler fills the grid. Exceptions raised before the call, such as an unparsable date,
        /// land in the catch, which clears loading and re-enables the firm inputs.
        /// </summary>
        private void RefreshClick()
        {
            try
            {
                if (tcOptionName == "brDuplicateE2079")
                {
                    // Reset on every run, so codes from an earlier refresh are not resent.
                    lcFirmstring = string.Empty;
                    lcFirmcode = string.Empty;
                    int flag = 0;
                    if (nchkEntireFirmnumber.IsChecked == false)
                    {
                        lcFirmstring = string.Empty;
                        flag = 0;
                        if (ccboFirmnumber.SelectedItems.Count == 0)
                        {
                            MessageHelper.Show("Please Select Firm number to Retrieve Data");
                            return;
                        }
                        var consignmentlists = ccboFirmnumber.SelectedItems;
                        // Appends "code," for each selected firm. For example, A1 and B2 give
                        // "A1,B2," and the trailing comma is cut below.
                        for (int i = 0; i <= consignmentlists.Count - 1; i++)
                        {
                            var m = (GetFirmMaster)consignmentlists[i];
                            lcFirmcode = m.CUSERFIRMCODE.ToString().Trim();
                            lcFirmstring += lcFirmcode + ",";
                        }
                    }
                    else
                        flag = 1;
                    // Cuts the trailing comma, so "A1,B2," becomes "A1,B2". With entire firm
                    // checked the string stays empty and flag 1 is sent instead.
                    if (lcFirmstring.Length > 2)
                        lcFirmstring = lcFirmstring.Substring(0, lcFirmstring.Length - 1);

                    this.IsLoading = true;
                    // Excel stays disabled and the firm inputs are locked while the request runs.
                    // The Completed handler enables them again.
                    BtnEnableDisable(true, false);
                    EnableDisable(false);
                    loMISSrv = ServiceFactory.CreateMISReportsClient();
                    loMISSrv.DuplicateMobileDetailsAsync(lcFirmstring, flag, null);
                    loMISSrv.DuplicateMobileDetailsCompleted += new EventHandler<DuplicateMobileDetailsCompletedEventArgs>(loMISSrv_DuplicateMobileDetailsCompleted);
                }
                else if (tcOptionName == "brPersonalAd2669")
                {
                    // The GST and adhoc modes parse DisplayText strictly as dd/MM/yyyy. A
                    // malformed date throws before any request and is caught below.
                    DateTime fromdate = DateTime.ParseExact(dtxtDateFrom.DisplayText, "dd/MM/yyyy", new CultureInfo("en-GB"));
                    DateTime todate = DateTime.ParseExact(dtxtDateTo.DisplayText, "dd/MM/yyyy", new CultureInfo("en-GB"));

                    // The old result is removed before the request, so the grid stays empty until
                    // the handler binds new rows.
                    grdDuplicateMobile.ItemsSource = null;
                    IsLoading = true;
                    loUtility = ServiceFactory.CreateUtilityServiceClient();
                    loUtility.ExpscsigstdetCompleted += new EventHandler<ExpscsigstdetCompletedEventArgs>(loUtility_ExpscsigstdetCompleted);
                    loUtility.ExpscsigstdetAsync(fromdate, todate, null);
                }
                else if (tcOptionName == "brPersonalAd2685")
                {
                    DateTime fromdate = DateTime.ParseExact(dtxtDateFrom.DisplayText, "dd/MM/yyyy", new CultureInfo("en-GB"));
                    DateTime todate = DateTime.ParseExact(dtxtDateTo.DisplayText, "dd/MM/yyyy", new CultureInfo("en-GB"));

                    grdDuplicateMobile.ItemsSource = null;
                    IsLoading = true;
                    loUtility = ServiceFactory.CreateUtilityServiceClient();
                    loUtility.getClientAdhocDtlsCompleted += new EventHandler<getClientAdhocDtlsCompletedEventArgs>(loUtility_getClientAdhocDtlsCompleted);
                    loUtility.getClientAdhocDtlsAsync(fromdate, todate, null);
                }
                else if (tcOptionName == "brOmnesys2743")
                {
                    // Omnesys needs a segment; a blank or whitespace-only selection stops here
                    // with a message. An empty file name is sent with the request.
                    tcSegmenttype = cboSegment.Text;
                    if (string.IsNullOrWhiteSpace(cboSegment.Text))
                    {
                        MessageHelper.Show("Select atleast one segment");
                        return;
                    }
                    tcFileName = string.Empty;
                    loMISSrv = ServiceFactory.CreateMISReportsClient();
                    loMISSrv.getomnyfileexpCompleted += new EventHandler<getomnyfileexpCompletedEventArgs>(loMISSrv_getomnyfileexpCompleted);
                    // Unlike the GST and adhoc modes, the LAF and HRRT calls take the date
                    // editors' DateTime values rather than parsing their text.
                    loMISSrv.getomnyfileexpAsync(dtxtDateFrom.DateTime, dtxtDateTo.DateTime, tcSegmenttype, tcFileName, null);
                }
                else
                {
                    if (tcOptionName == "brHRTBlockDe2554")
                    {
                        // The HRT LAF export sends the segment text as it is, with no blank check.
                        tcSegmenttype = cboSegment.Text;
                        tcFileName = string.Empty;
                        loMISSrv = ServiceFactory.CreateMISReportsClient();
                        loMISSrv.getAFLFileExportCompleted += new EventHandler<getAFLFileExportCompletedEventArgs>(loMISSrv_getAFLFileExportCompleted);
                        loMISSrv.getAFLFileExportAsync(dtxtDateFrom.DateTime, dtxtDateTo.DateTime, tcSegmenttype, tcFileName, null);
                    }
                    else
                    {
                        // Any unrecognized option reaches the HRRT report, which takes only the
                        // date range.
                        loMISSrv = ServiceFactory.CreateMISReportsClient();
                        loMISSrv.getHRRTReportCompleted += new EventHandler<getHRRTReportCompletedEventArgs>(loMISSrv_getHRRTReportCompleted);
                        loMISSrv.getHRRTReportAsync(dtxtDateFrom.DateTime, dtxtDateTo.DateTime, null);
                    }
                }

            }
            catch (Exception ex)
            {
                // Undoes the loading state, so a failed start does not leave the screen busy.
                this.IsLoading = false;
                EnableDisable(true);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }           
        }

        /// <summary>
        /// Toggles the firm inputs. The combo follows p_Opt only while entire firm is unchecked, so
        /// re-enabling never unlocks it while all firms are chosen.
        /// </summary>
        private void EnableDisable(bool p_Opt)
        {
            try
            {
                nchkEntireFirmnumber.IsEnabled = p_Opt;
                if (nchkEntireFirmnumber.IsChecked == false)
                {
                    ccboFirmnumber.IsEnabled = p_Opt;
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Clears the grid's columns and rebuilds them from one set of pipe-delimited specs per
        /// mode through SearchBox.Generate. Position i in each string describes the same column. In
        /// the adhoc layout, for instance, the fifth entries give the header Adhoc Amount, field
        /// NCHARGEAMOUNT, width 150, type N2 and summary Y. Any failure is shown in a message box.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                grdDuplicateMobile.Columns.Clear();
                if (tcOptionName == "brDuplicateE2079")
                {
                    FieldHeader = "Firm Number|Client Code|Client Name|Mobile|Terminal Code|Branch Code|Family Code|Sub Family|Dealer Code|Sub Code|Introducer Code|Team Leader Code";
                    FieldName = "CFIRMNUMBER|CCLIENTCODE|CCLIENTNAME|CMOBILE|CTERMINALCODE|CBRANCHCODE|CFAMILY|CSUBFAMILY|CDEALERCODE|CSUBCODE|CINTRODUCERCODE|CTEAMLEADERCODE";
                    ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    ColumnWidth = "100|100|250|120|100|100|100|100|100|100|100|120";
                    DataType = "C|C|C|C|C|C|C|C|C|C|C|C";
                    ColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N";
                }
                else if (tcOptionName == "brHRTBlockDe2554" || tcOptionName == "brOmnesys2743")
                {
                    FieldHeader = "Client Code|Lien Funds|EBBS Block Date|TAW Block Reference No|Segment Account|Account No|TAW Expiry Date|EBBS Block Expiry|Product Code|Product Description";
                    FieldName = "CCLIENTCODE|NPICKUPAMOUNT|CEBBSBLOCKDATE|CTAWREFERENCENUMBER|CSEGMENT|CBANKACCOUNTNUMBER|CTAWEXPIRYDATE|CEBBSEXPIRYDATE|NPRODUCTCODE|CPRODUCTDESCRIPTION";
                    // The LAF layout keeps Product Description as a column but marks it hidden
                    // with the last N.
                    ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|N";
                    ColumnWidth = "100|100|100|120|120|120|100|100|100|120";
                    DataType = "C|N2|C|C|C|C|C|C|N|C";
                    ColumnSummary = "N|N|N|N|N|N|N|N|N|N";
                }
                else if (tcOptionName == "brPersonalAd2669")
                {
                    FieldHeader = "Mmyyyy|Firmgstno|Invoicenumber|Tran Date|Clientgstno|Clientname|Clientcode|Client State|SacCOde|Service Type|GST Taxable Amt|IGST %|Igst Amount|CGST %|CGST Amount|SGST %|SGSTUGST Amt|Total Amount";
                    FieldName = "cMmyyyy|cFirmgstno|nInvoicenumber|dTranDate|cClientgstno|cClientname|cClientcode|cClientstate|nSacCOde|cServiceType|nGSTtaxableAmt|nigstpercent|nIgstamount|ncgstpercent|nCgstAmount|nsgstpercent|nSgstugstamount|ntotalAmount";
                    ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    ColumnWidth = "100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    DataType = "C|C|C|D|C|C|C|C|N2|C|N2|N2|N2|N2|N2|N2|N2|N2";
                    ColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                else if (tcOptionName == "brPersonalAd2685")
                {
                    FieldHeader = "Tran. Date|Client Code|Client Name|Branch|Adhoc Amount|PIS Amount";
                    FieldName = "DTRANSACTIONDATE|CCLIENTCODE|CCLIENTNAME|CBRANCH|NCHARGEAMOUNT|NPISAMOUNT";
                    ColumnVisible = "Y|Y|Y|Y|Y|Y";
                    ColumnWidth = "120|120|320|80|150|150";
                    DataType = "D|C|C|C|N2|N2";
                    // Only the two amount columns in the adhoc layout are marked for a summary.
                    ColumnSummary = "N|N|N|N|Y|Y";
                }
                else
                {
                    FieldHeader = "Transaction Date|Records Identified|Client Code|Client Name|Branch Code|Family|Sub Family|Dealer Code|Team Leader|Introducer|Relationship Code|Segment|TAW Exp Dt|TAW Ref #|Ext Ref #|EBBS Ref #|EBBS Lock Dt|Currency Code|Bank A/c No|TAW Block Amount|Active Block|Amount Released|LD Pickup Amount|EBBS Block Amount|Utilized Amount|Balance Block|Residual Bal. Diff.|EBBS Exp Dt|Remarks|Product Code";
                    FieldName = "DTRANSACTIONDATE|CRECORDIDENTIFIED|CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILY|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSEGMENT|DTAWEXPIRYDATE|CTAWREFERENCENUMBER|CEXTERNALREFERENCENUMBER|CEBBSREFERENCENUMBER|DEBBSBLOCKDATE|CCURRENCYCODE|CBANKACCOUNTNUMBER|NTAWBLOCKAMOUNT|NACTIVEBLOCK|NAMOUNTRELEASED|NLDPICKUPAMOUNT|NEBBSBLOCKAMOUNT|NTOTALUTILIZED|NBALANCEBLOCKAMOUNT|NDIFFBALANCEBLOCKAMOUNT|DEBBSEXPIRYDATE|CREMARKS|NPRODUCTCODE";
                    // The HRRT fallback hides Family through Relationship Code, entries six to
                    // eleven.
                    ColumnVisible = "Y|Y|Y|Y|Y|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    ColumnWidth = "100|100|100|220|80|100|100|100|100|100|100|100|100|120|100|100|100|100|120|110|110|110|110|110|100|100|100|100|150|100";
                    DataType = "D|C|C|C|C|C|C|C|C|C|C|C|D|C|C|C|D|C|C|N2|N2|N2|N2|N2|N2|N2|N2|D|C|N";
                    ColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }

                // The using block disposes the new SearchBox right after Generate, and the field
                // keeps that instance.
                using (generateCol = new SearchBox())
                {
                    generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, grdDuplicateMobile, "", false, "", "");
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Records the click through OptionHistory, then exports. GST mode builds an off-screen
        /// grid with upper-case headings over the same rows, so the workbook's headings differ from
        /// the screen. Every other mode exports the visible grid with its own file name, menu ID
        /// and header. Errors appear in a message box.
        /// </summary>
        public void ExcelClick()
        {
            try
            {
                if (tcOptionName == "brPersonalAd2669")
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                    // The history call is not awaited. Its handler only unhooks itself, so the
                    // export goes ahead whatever the call returns.
                    mOptionHistory.OptionHistoryAsync("PersonalAddonII", "MELVATOR GST Export - Excel Click", 2669, null);
                    SearchBox generateCol = new SearchBox();
                    GridControl grdExport = new GridControl();
                    grdExport.Columns.Clear();
                    string GSTFieldHeader = "MMYYYY|FIRMGSTNO|INVOICENUMBER|TRAN DATE|CLIENTGSTNO|CLIENTNAME|CLIENTCODE|CLIENT STATE|SACCODE|SERVICE TYPE|GST TAXABLE AMT|IGST %|IGST AMOUNT|CGST %|CGST AMOUNT|SGST %|SGSTUGST AMT|TOTAL AMOUNT";
                    string GSTFieldName = "cMmyyyy|cFirmgstno|nInvoicenumber|dTranDate|cClientgstno|cClientname|cClientcode|cClientstate|nSacCOde|cServiceType|nGSTtaxableAmt|nigstpercent|nIgstamount|ncgstpercent|nCgstAmount|nsgstpercent|nSgstugstamount|ntotalAmount";
                    string GSTColumnWidth = "100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    string GSTDataType = "C|C|C|D|C|C|C|C|N2|C|N2|N2|N2|N2|N2|N2|N2|N2";
                    string GSTColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    string GSTColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                    generateCol.Generate(GSTFieldHeader, GSTFieldName, GSTColumnVisible, GSTColumnWidth, GSTDataType, GSTColumnSummary, grdExport, "", false, "", "");
                    // The export grid binds to the same list object as the screen grid, so it
                    // exports whatever the last GST refresh loaded.
                    grdExport.ItemsSource = grdDuplicateMobile.ItemsSource;

                    // The dates are parsed again from the editors' text for the title, so an
                    // edited but unrefreshed range shows in the title and not in the data.
                    DateTime fromdate = DateTime.ParseExact(dtxtDateFrom.DisplayText, "dd/MM/yyyy", new CultureInfo("en-GB"));
                    DateTime todate = DateTime.ParseExact(dtxtDateTo.DisplayText, "dd/MM/yyyy", new CultureInfo("en-GB"));

                    string gsttitle = "Export GST - From " + fromdate.ToString("dd/MM/yyyy") + " To " + todate.ToString("dd/MM/yyyy");
                    string GSTExportTo = string.Empty;
                    string GSTRptColor = string.Empty;
                    string gstxl = TalteTra.ExportToExcel.ExportDataGrid(grdExport, "GSTExport", "GSTExport", gsttitle, CurrentCompany.Telnofen, GSTRptColor, GSTExportTo, AppResources.XLVersion);
                    // The export returns a message string. Only a non-blank one is shown.
                    if (!string.IsNullOrWhiteSpace(gstxl))
                        MessageHelper.Show(gstxl, "Excel");
                }
                else
                {
                    // Cleared first, so a header from an earlier export cannot leak into this one.
                    strReoprtHeader = string.Empty;
                    lcFileName = string.Empty;

                    if (tcOptionName == "brDuplicateE2079")
                    {
                        lcMenuName = "Duplicate Entry Details - Duplicate Mobile Entry - Excel Click";
                        lnMenuUniqueID = 2079;
                        lcFileName = "DuplicateMobile";
                        strReoprtHeader = string.Format("Duplicate Moblie Entry Report for the Financial Year : {0} |", CurrentCompany.FinancialYear);
                        // The second header segment records the entire-firm choice and the combo's
                        // current text.
                        strReoprtHeader += string.Format("Entire Firm Number : {0}   Firm Number : {1}|", nchkEntireFirmnumber.IsChecked == true ? "Yes" : "No", ccboFirmnumber.Text);
                    }
                    else if (tcOptionName == "brHRTBlockDe2554" || tcOptionName == "brOmnesys2743")
                    {
                        lcMenuName = "HRT Report - LAF File Export - Excel Click";
                        // Both LAF options log under menu ID 2554 and share one file name and
                        // header.
                        lnMenuUniqueID = 2554;
                        lcFileName = "LAFFileExpoet";
                        strReoprtHeader = string.Format("LAF File Export Report for the Financial Year : {0} |", CurrentCompany.FinancialYear);
                        strReoprtHeader += string.Format("Segment : {0}   Start Date : {1}   End Date : {2}|", cboSegment.Text, dtxtDateFrom.DateTime.ToString("dd/MM/yyyy"), dtxtDateTo.DateTime.ToString("dd/MM/yyyy"));
                    }
                    else if (tcOptionName == "brPersonalAd2685")
                    {
                        lcMenuName = "Client ADHOC Report - Excel Click";
                        lnMenuUniqueID = 2685;
                        lcFileName = "ADHOCExport";
                        strReoprtHeader = string.Format("Client ADHOC Report for the Financial Year : {0} |", CurrentCompany.FinancialYear);
                        strReoprtHeader += string.Format("Start Date : {0}   End Date : {1}|", dtxtDateFrom.DateTime.ToString("dd/MM/yyyy"), dtxtDateTo.DateTime.ToString("dd/MM/yyyy"));
                    }
                    else
                    {
                        // The HRRT fallback logs under menu ID 2548.
                        lcMenuName = "HRT Report - HRT Block Details Report - Excel Click";
                        lnMenuUniqueID = 2548;
                        lcFileName = "HRRTReport";
                        strReoprtHeader = string.Format("HRRT Report for the Financial Year : {0} |", CurrentCompany.FinancialYear);
                        strReoprtHeader += string.Format("Start Date : {0}   End Date : {1} |", dtxtDateFrom.DateTime.ToString("dd/MM/yyyy"), dtxtDateTo.DateTime.ToString("dd/MM/yyyy"));
                    }
                    
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                    mOptionHistory.OptionHistoryAsync("PersonalAddonII", lcMenuName, lnMenuUniqueID, null);

                    // The two pipe-separated arguments are passed in pairs, name list first and
                    // colour list second, to the export helper.
                    lcString = TalteTra.ExportToExcel.ExportDataGrid(grdDuplicateMobile, lcFileName, lcFileName, strReoprtHeader, CurrentCompany.Telnofen, "ScripName|StrikePrice", "Cyan|Yellow", AppResources.XLVersion);

                    if (!string.IsNullOrWhiteSpace(lcString))
                        MessageHelper.Show(lcString, "Export Done", string.Empty);
                }

            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Formats one value by target. "XML" wraps it in a spreadsheet Cell with the given style
        /// ID as a String Data element. "CSV" strips CR and LF, so "a\nb" becomes "ab". Any other
        /// format returns the value untouched.
        /// </summary>
        private static string FormatField(string data, string format, string lcStyle)
        {
            switch (format)
            {
                case "XML":
                    return string.Format("<Cell ss:StyleID='" + lcStyle + "'><Data ss:Type=\"String\">{0}</Data></Cell>", data);

                case "CSV":
                    return string.Format("{0}", data.Replace("\n", "").Replace("\r", ""));
            }

            return data;
        }

        /// <summary>
        /// Writes one CSV line by joining the fields with commas and adding a line break. No
        /// quoting is applied to the fields.
        /// </summary>
        private void BuildStringOfRow(StringBuilder strBuilder, List<string> lstFields, string lcStyle)
        {
            strBuilder.AppendLine(string.Join(",", lstFields.ToArray()));
        }

        /// <summary>
        /// Replaces each double quote with three double quotes and removes CR and LF. For example,
        /// 12"5 becomes 12"""5. The style argument does not affect the output.
        /// </summary>
        private static string NumberFormatField(string data, string lcStyle)
        {
            return string.Format("{0}", data.Replace("\"", "\"\"\"").Replace("\n", "").Replace("\r", ""));
        }

        private void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            // Only unhooks, so the history result is never inspected.
            mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
        }

        /// <summary>
        /// Adhoc result. IsLoading is cleared first. With rows, the grid binds and Excel is
        /// enabled. With none, Excel stays off and a message explains why. If unpacking fails,
        /// e.Error is shown.
        /// </summary>
        void loUtility_getClientAdhocDtlsCompleted(object sender, getClientAdhocDtlsCompletedEventArgs e)
        {
            loUtility.getClientAdhocDtlsCompleted -= new EventHandler<getClientAdhocDtlsCompletedEventArgs>(loUtility_getClientAdhocDtlsCompleted);
            IsLoading = false;
            _listClientAdhocDtl = new List<ClientAdhocDtl>();
            if (DeCompressor.Execute(e.Result, e.Error, out _listClientAdhocDtl))
            {
                EnableDisable(true);
                BtnEnableDisable(true, true);
                if (_listClientAdhocDtl.Count > 0)
                {
                    grdDuplicateMobile.ItemsSource = _listClientAdhocDtl;
                    
                }
                else
                {
                    BtnEnableDisable(true, false);
                    MessageHelper.Show("No details exist for the criteria selected by You");
                }
            }
            else
            {
                MessageHelper.Show(e.Error);
            }
        }

        /// <summary>
        /// GST result. With rows, Refresh is disabled and Excel enabled. With none, Refresh stays
        /// on and Excel off, and unlike the adhoc report no message appears.
        /// </summary>
        void loUtility_ExpscsigstdetCompleted(object sender, ExpscsigstdetCompletedEventArgs e)
        {
            loUtility.ExpscsigstdetCompleted -= new EventHandler<ExpscsigstdetCompletedEventArgs>(loUtility_ExpscsigstdetCompleted);
            IsLoading = false;
            _listGSTExp = new List<scsigstexp>();
            if (DeCompressor.Execute(e.Result, e.Error, out _listGSTExp))
            {
                EnableDisable(true);

                if (_listGSTExp.Count > 0)
                {
                    grdDuplicateMobile.ItemsSource = _listGSTExp;
                    BtnEnableDisable(false, true);
                }
                else
                {
                    BtnEnableDisable(true, false);
                }
            }
            else
            {
                MessageHelper.Show(e.Error);
            }
        }

        /// <summary>
        /// Unpacks the container, whose first ListItem holds the firm list, and binds it to the
        /// combo. The loop checks every row, so if several codes match CurrentCompany.Firmnumber
        /// the last one stays selected, and with no match nothing is selected.
        /// </summary>
        void loMISSrv_FirmDetailsCompleted(object sender, FirmDetailsCompletedEventArgs e)
        {
            loMISSrv.FirmDetailsCompleted -= loMISSrv_FirmDetailsCompleted;
            IsLoading = false;
            if (DeCompressor.Execute(e.Result, e.Error, out mContainer))
            {
                FirmMaster = DeCompressor.Execute<List<Model.GetFirmMaster>>(mContainer[0].ListItem);
                ccboFirmnumber.ItemsSource = FirmMaster;
                ccboFirmnumber.DisplayMember = "CUSERFIRMCODE";
                ccboFirmnumber.ValueMember = "CUSERFIRMCODE";
                for (int i = 0; i <= FirmMaster.Count - 1; i++)
                {
                    if (FirmMaster[i].CUSERFIRMCODE.ToString() == CurrentCompany.Firmnumber)
                    {
                        ccboFirmnumber.SelectedIndex = i;
                    }
                }
            }
            else
            {
                MessageHelper.Show(e.Error);
            }
        }

        /// <summary>
        /// Duplicate mobile result. Inputs are re-enabled at once, before the result is examined,
        /// and exceptions inside are logged after loading is cleared.
        /// </summary>
        void loMISSrv_DuplicateMobileDetailsCompleted(object sender, DuplicateMobileDetailsCompletedEventArgs e)
        {
            try
            {
                loMISSrv.DuplicateMobileDetailsCompleted -= loMISSrv_DuplicateMobileDetailsCompleted;
                IsLoading = false;
                grdDuplicateMobile.ItemsSource = "";
                EnableDisable(true);

                // Rows appear only when ErrorHandle returns true and Execute unpacks the result.
                // If ErrorHandle is true but unpacking fails, the second branch returns with the
                // buttons unchanged. Otherwise Excel is turned off.
                if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, out FillDuplicateMobile))
                {
                    BtnEnableDisable(true, true);
                    // Excel is enabled even for zero rows. The nav's Excel delegate then skips the
                    // export because the grid has no visible rows.
                    if (FillDuplicateMobile.Count == 0)
                    {
                        MessageHelper.Show("Duplicate Mobile Details does not exist for Criteria Specified");
                        return;
                    }
                    grdDuplicateMobile.ItemsSource = FillDuplicateMobile;
                    // Collapses the top criteria group once rows are on screen.
                    layouttop.IsCollapsed = true;
                }
                else if (DeCompressor.ErrorHandle(e.Error, "",null))
                {
                    return;
                }
                else
                {
                    BtnEnableDisable(true, false);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                EnableDisable(true);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// HRRT result. It follows the duplicate handler's pattern and resets FillHRRTDtls first,
        /// so a failed unpack cannot leave a previous list behind.
        /// </summary>
        void loMISSrv_getHRRTReportCompleted(object sender, getHRRTReportCompletedEventArgs e)
        {
            try
            {
                loMISSrv.getHRRTReportCompleted -= loMISSrv_getHRRTReportCompleted;
                IsLoading = false;
                grdDuplicateMobile.ItemsSource = null;
                EnableDisable(true);
                FillHRRTDtls = null;
                
                if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, out FillHRRTDtls))
                {
                    BtnEnableDisable(true, true);
                    if (FillHRRTDtls.Count == 0)
                    {
                        grdDuplicateMobile.ItemsSource = "";
                        MessageHelper.Show("HR RT Report Details does not exist for Criteria Specified");
                        return;
                    }
                    grdDuplicateMobile.ItemsSource = FillHRRTDtls;
                    layouttop.IsCollapsed = true;
                }
                else if (DeCompressor.ErrorHandle(e.Error, "", null))
                {
                    return;
                }
                else
                {
                    EnableDisable(true);
                    BtnEnableDisable(true, false);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                EnableDisable(true);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// HRT LAF result. It binds the rows and, when the service returned a zip, offers to save
        /// it. Only the save section has its own catch, which shows any error as a message.
        /// </summary>
        void loMISSrv_getAFLFileExportCompleted(object sender, getAFLFileExportCompletedEventArgs e)
        {
            loMISSrv.getAFLFileExportCompleted -= loMISSrv_getAFLFileExportCompleted;
            IsLoading = false;
            EnableDisable(true);

            if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, out FillHRRTDtls))
            {
                BtnEnableDisable(true, true);
                if (FillHRRTDtls.Count == 0)
                {
                    grdDuplicateMobile.ItemsSource = null;
                    MessageHelper.Show("LAF File Details does not exist for Criteria Specified");
                }
                else
                {
                    grdDuplicateMobile.ItemsSource = FillHRRTDtls;
                    layouttop.IsCollapsed = true;
                    // tcOutputfile carries the zip. The first message's result is not checked, so
                    // the save dialog always follows it.
                    if (e.tcOutputfile != null)
                    {
                        ErrorWindow.Result lnResult = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed");
                        try
                        {
                            SaveFileDialog loSaveFileDial = new SaveFileDialog();
                            loSaveFileDial.DefaultExt = "*.zip";
                            loSaveFileDial.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
                            // A new Guid in the default name keeps each suggested file name
                            // distinct.
                            loSaveFileDial.DefaultFileName = "DealerMapping" + Guid.NewGuid().ToString() + ".zip";
                            loSaveFileDial.FilterIndex = 1;
                            if (loSaveFileDial.ShowDialog() == true)
                            {
                                BinaryWriter writer = new BinaryWriter(loSaveFileDial.OpenFile());
                                // Writes the ZipStream bytes to the chosen file, then closes the
                                // writer before the confirmation appears.
                                writer.Write(e.tcOutputfile.ZipStream);
                                writer.Close();

                                ErrorWindow.Result lnMsgResult = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.OKCancel);
                                // Choosing Open in the confirmation opens the saved zip through
                                // UnZipFileOpen.
                                if (lnMsgResult == ErrorWindow.Result.Open)
                                    DeCompressor.UnZipFileOpen(loSaveFileDial.FileName);
                            }
                        }
                        catch (Exception f)
                        {
                            AppControls.MessageHelper.Show(f.Message, "Error");
                        }
                    }
                    else
                        MessageHelper.Show("File do not have any record");
                }
            }
        }

        /// <summary>
        /// Omnesys LAF result. It mirrors the HRT LAF handler but clears the grid first and uses
        /// the segment text in the zip's default name.
        /// </summary>
        void loMISSrv_getomnyfileexpCompleted(object sender, getomnyfileexpCompletedEventArgs e)
        {
            loMISSrv.getomnyfileexpCompleted -= loMISSrv_getomnyfileexpCompleted;
            IsLoading = false;
            EnableDisable(true);
            grdDuplicateMobile.ItemsSource = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, out FillHRRTDtls))
            {
                BtnEnableDisable(true, true);
                if (FillHRRTDtls.Count == 0)
                {
                    grdDuplicateMobile.ItemsSource = null;
                    MessageHelper.Show("LAF File Details does not exist for Criteria Specified");
                }
                else
                {
                    grdDuplicateMobile.ItemsSource = FillHRRTDtls;
                    layouttop.IsCollapsed = true;
                    tcSegmenttype = cboSegment.Text;
                    if (e.tcOutputfile != null)
                    {
                        ErrorWindow.Result lnResult = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed");
                        try
                        {
                            SaveFileDialog loSaveFileDial = new SaveFileDialog();
                            loSaveFileDial.DefaultExt = "*.zip";
                            loSaveFileDial.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
                            // The default name is the segment text, then "_DealerMapping", a new
                            // Guid and ".zip".
                            loSaveFileDial.DefaultFileName = tcSegmenttype + "_DealerMapping" + Guid.NewGuid().ToString() + ".zip";
                            loSaveFileDial.FilterIndex = 1;
                            if (loSaveFileDial.ShowDialog() == true)
                            {
                                BinaryWriter writer = new BinaryWriter(loSaveFileDial.OpenFile());
                                writer.Write(e.tcOutputfile.ZipStream);
                                writer.Close();

                                ErrorWindow.Result lnMsgResult = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.OKCancel);
                                if (lnMsgResult == ErrorWindow.Result.Open)
                                    DeCompressor.UnZipFileOpen(loSaveFileDial.FileName);
                            }
                        }
                        catch (Exception f)
                        {
                            AppControls.MessageHelper.Show(f.Message, "Error");
                        }
                    }
                    else
                        MessageHelper.Show("File do not have any record");
                }
            }
        }

        /// <summary>
        /// Sets the To date after the From date loses focus. It uses the CASHPAYINDATE of the first
        /// returned row, parsed as dd/MM/yyyy. When the segment text contains "Derivatives
        /// Segment", To is set to match From instead.
        /// </summary>
        void QuanevoDataProxy_getDateCriteriaCompleted(object sender, getDateCriteriaCompletedEventArgs e)
        {
            IsLoading = false;
            QuanevoDataProxy.getDateCriteriaCompleted -= QuanevoDataProxy_getDateCriteriaCompleted;
            if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, out loDates, false))
            {
                dtxtDateTo.EditValue = DateTime.ParseExact(loDates[0].CASHPAYINDATE, "dd/MM/yyyy", new CultureInfo("en-GB"));
                if (cboSegment.Text.Contains("Derivatives Segment"))
                    dtxtDateTo.EditValue = dtxtDateFrom.DateTime;
            }
        }

        public string GetTitle()
        {
            string lcFormText = string.Empty;
            // Both LAF options share one title, and any unrecognized option gets the HRT title, in
            // line with RefreshClick's fallback.
            if (tcOptionName == "brDuplicateE2079")
                lcFormText = "Duplicate Mobile Entry";
            else if (tcOptionName == "brHRTBlockDe2554")
                lcFormText = "Export LAF File";
            else if (tcOptionName == "brOmnesys2743")
                lcFormText = "Export LAF File";
            else if (tcOptionName == "brPersonalAd2669")
                lcFormText = "Export GST";
            else if (tcOptionName == "brPersonalAd2685")
                lcFormText = "Client Adhoc Report";
            else
                lcFormText = "HRT Block Details Report";
            return lcFormText;

        }

        public Control DefaultFocusableControl
        {
            get
            {
                // Focus starts on the first input the mode shows: the entire-firm box, the segment
                // combo, or the From date.
                if (tcOptionName == "brDuplicateE2079")
                    return nchkEntireFirmnumber;
                else if (tcOptionName == "brHRTBlockDe2554" || tcOptionName == "brOmnesys2743")
                    return cboSegment;
                else 
                    return dtxtDateFrom;
            }
        }

        #region "IDisposable Member"
        /// <summary>
        /// Aborts each live client before unhooking its handlers. It then clears lists, strings and
        /// named elements, so the control cannot be used again once this has run.
        /// </summary>
        public void Dispose()
        {
            if (loMISSrv != null)
            {
                loMISSrv.Abort();
                loMISSrv.FirmDetailsCompleted -= loMISSrv_FirmDetailsCompleted;
                loMISSrv.DuplicateMobileDetailsCompleted -= loMISSrv_DuplicateMobileDetailsCompleted;
                loMISSrv.getHRRTReportCompleted -= loMISSrv_getHRRTReportCompleted;
                loMISSrv.getAFLFileExportCompleted -= loMISSrv_getAFLFileExportCompleted;
                loMISSrv.getomnyfileexpCompleted -= loMISSrv_getomnyfileexpCompleted;
                loMISSrv = null;
            }
            if (loUtility != null)
            {
                loUtility.Abort();
                loUtility.getClientAdhocDtlsCompleted -= loUtility_getClientAdhocDtlsCompleted;
                loUtility.ExpscsigstdetCompleted -= loUtility_ExpscsigstdetCompleted;
                loUtility = null;
            }
            if (QuanevoDataProxy != null)
            {
                QuanevoDataProxy.Abort();
                QuanevoDataProxy.getDateCriteriaCompleted -= QuanevoDataProxy_getDateCriteriaCompleted;
                QuanevoDataProxy = null;
            }

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
                mOptionHistory = null;
            }

            FirmMaster = null;
            FillDuplicateMobile = null;
            mContainer = null;
            lstShortcutInfo = null;
            _listGSTExp = null;
            _listClientAdhocDtl = null;
            lstFields = null;
            loDates = null;
            grdDuplicateMobile.ItemsSource = null;
            ccboFirmnumber.ItemsSource = null;
            ccboFirmnumber.KeyDown -= ccboFirmnumber_KeyDown;
            nchkEntireFirmnumber.Checked -= nchkEntireFirmnumber_Checked;
            nchkEntireFirmnumber.Unchecked -= nchkEntireFirmnumber_Unchecked;
            dtxtDateFrom.LostFocus -= dtxtDateFrom_LostFocus;

            lcFirmstring = null;
            lcFirmcode = null;
            lcFullPath = null;
            strFormat = null;
            strValue = null;
            lcFirmCriteria = null;
            lcEntireFirmCriteria = null;
            FieldHeader = null;
            FieldName = null;
            ColumnVisible = null;
            ColumnWidth = null;
            DataType = null;
            ColumnSummary = null;
            tcSegmenttype = null;
            tcFileName = null;
            lcFilename = null;
            strReoprtHeader = null;
            lcFileName = null;
            lcString = null;
            generateCol = null;

            LayoutRoot = null;
            this.DataContext = null;
            this.Content = null;
            _CurrActionControl = null;
            layouttop = null;
            lytgFirmDetails = null;
            lblEntireFirmnumber = null;
            nchkEntireFirmnumber = null;
            lblFirmnumber = null;
            ccboFirmnumber = null;
            navCrud = null;
            lyoutGrid = null;
            grdDuplicateMobile = null;
            grvwDuplicateMobile = null;
            nchkClearBalance = null;
        }
        #endregion
    }
}
