/*
 * Shows one client's account statement, or, when built with the "brInspection2943" option, a
 * weekly ledger in four grids: two statement grids and two stock grids. The constructor lays out
 * the view, wires the toolbar callbacks and starts an async fetch of financial years and products.
 * OK fetches a client lookup list, and its completion handler then queries the first client's
 * rows; the pager, the code combo and the sorting combo later re-query by 1-based record number.
 * Most work runs through service proxies that are re-created per request, and each completion
 * handler detaches itself. Shared fields carry the selection between these steps: _lstLookup,
 * tcClientCode, tcClientcodefilter, lOkClicked and the print option values. Printing opens an
 * options dialog whose OK button sends one of several report requests; PDF progress then streams
 * into an export status tab.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using Microsoft.Win32;
using System.IO;
using Model;
using AppControls;
using FenraTo.MainReportProxy;
using TalteTra;
using FenraTo.ReportDataProxy;
using System.Windows.Markup;
using Xceed.Wpf.Toolkit;
using System.Reflection;
using System.Globalization;
using FenraTo.MainReport;
using FenraTo.LDErrorWriter;
using FenraTo.AddonProxy;
using FenraTo.CustomControl;
using FenraTo.ReportProgressDuplexProxy;
using DevExpress.Xpf.Editors;
using ButtonType = AppControls.ButtonType;
using FenraTo.Web.Reports;

namespace FenraTo.MainReport
{
    using LDErrorWriter = FenraTo.LDErrorWriter.LDErrorWriter;

    /// <summary>
    /// Interaction logic for SubFinStatement.xaml
    /// </summary>

    public partial class SubFinStatement : BaseControl, IBaseControl
    {
        #region Variable Declaration
        #region Buffers

        /// <summary>
        /// Report service proxy, replaced by a new instance on every request; each completion
        /// handler unsubscribes from whatever instance this field holds when the response arrives.
        /// </summary>
        MainReportsServiceClient objMainReport = null;
        /// <summary>
        /// Statement rows for the current client; in weekly ledger mode, the first of the four
        /// result lists. CheckEnteredCode only consults the lookup when this holds more than one
        /// row.
        /// </summary>
        List<getSubFinClientlisttable> _listAccounts = null;
        /// <summary>
        /// Second statement list in weekly ledger mode, bound to gridFinanceStatement3.
        /// </summary>
        List<getSubFinClientlisttable> _listAccounts22 = null;
        /// <summary>
        /// Stock lists for weekly ledger mode, bound to grdZoom and grdZoom1 in that order.
        /// </summary>
        List<getWeeklyLedgerClearStk> _listSTK1 = null;
        List<getWeeklyLedgerUNClearStk> _listSTK2 = null;
        /// <summary>
        /// Client codes read by ImportClick, one per non-empty line, trimmed and uppercased, and
        /// passed with every statement request; OK and pager changes set it back to null.
        /// </summary>
        List<getSubFinClientlisttable> _listCliImp = null;
        
        /// <summary>
        /// Client lookup list; RECORDNUMBER holds each entry's 1-based position and is what the
        /// pager navigates by. While it is null, OK fetches it; once loaded, OK only selects its
        /// first entry.
        /// </summary>
        protected internal List<getClientlisttable> _lstLookup = null;
       
        List<FinancialSorting> listSorting = null;
        /// <summary>
        /// Set by ExcuteQuery; a true value tells the completion handlers to bind the lookup, set
        /// the pager count and load the first client. The statement handler clears it afterwards.
        /// </summary>
        bool lOkClicked = false;

        /// <summary>
        /// tcClientCode holds a single client code; tcClientcodefilter holds the comma-separated
        /// codes typed in the print dialog. When the filter is used, the single code is emptied.
        /// </summary>
        string tcClientCode = string.Empty;
        string tcClientcodefilter = string.Empty;
        /// <summary>
        /// Text of the selected financial year, sent with every request; only
        /// cboFinyear_SelectedIndexChanged assigns it.
        /// </summary>
        string PreFinancialYear;
        StreamReader streamReader = null;
        string lcDownloadDir = string.Empty;
        string[] mRowData = null;
        DevExpress.Xpf.Editors.ComboBoxEdit cboCriteriaType = null;
        List<FinanceGridCriteria> listFinanceGridCriteria = null;
        /// <summary>
        /// 1-based position of the shown client within _lstLookup, kept in step with the pager.
        /// </summary>
        int CurrentRecordNumber = 1, CboPos = 0;
        #endregion

        #region Info
        /// <summary>
        /// Rows for the shortcut info panel, each holding a name, a key and a description.
        /// </summary>
        List<tbllds> lstShortcutInfo = null;
        AddonServiceClient mOptionHistory = null;
        #endregion

        #region Properties
        List<GetSetupParameters> listFinyear;
        MainReportsServiceClient mClient = null;
        string lcOption = string.Empty;
        /// <summary>
        /// Builds grid columns from parallel pipe-separated spec strings.
        /// </summary>
        SearchBox mGridGenrater = new SearchBox();
        List<ListContainer> mListContainer = null;
        string _Title = string.Empty;
        #endregion

        #region Print Variables
        /// <summary>
        /// Print window and its option control; dxBillPrint_Closed clears the window, and the OK
        /// handler disposes the control after reading its values.
        /// </summary>
        BaseDXWindow dxBillPrint = null;
        BillPrintOption usrPrintOption = null;
        PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        int lnCopies = 0;
        /// <summary>
        /// Output choices in a fixed order; the selected index becomes lnPrintSelection, so
        /// reordering these entries changes which request each choice sends.
        /// </summary>
        List<ReoprtOutputType> _listReoprtOutputType = null;
        /// <summary>
        /// One row per client for the export status grid; the progress callback updates rows in
        /// place by client code.
        /// </summary>
        List<EmailLogGrid> _Status = new List<EmailLogGrid>();
        public DuplexExportStatus DuplexExpStatus = new DuplexExportStatus();
        ReportProgressServiceClient _ReportProgressDuplexProxy = null;
        /// <summary>
        /// Parallel lists for the multi-sheet Excel export: the grid at each index is written to
        /// the sheet name at the same index.
        /// </summary>
        List<DevExpress.Xpf.Grid.GridControl> ListGrid = null;
        List<string> ListsheetNames = null;
        /// <summary>
        /// 1 when "Entire Client" is ticked, otherwise 0; it is forced to 2 when codes are typed in
        /// the print dialog's code box.
        /// </summary>
        Int32 lnEntireClient = 0;
        #endregion
        /// <summary>
        /// Client picker opened from the print dialog; a new instance is created on every open.
        /// </summary>
        LDSearchWindow frmSearch = new LDSearchWindow();
        /// <summary>
        /// Content of the radio button checked in the picker: "All", or a prefix that codes must
        /// start with.
        /// </summary>
        string lcRadioFilter = string.Empty;
        string lcUDSstring = string.Empty;
        List<EmailLogGrid> _UDSStatus = new List<EmailLogGrid>();
        /// <summary>
        /// Index of the chosen output: 0 Printer, 1 File, 2 Windows Preview, 3 DOS Preview, 4 PDF,
        /// 5 Digital File, 6 Entire PDF. The picker's radio handler also resets it to 0, so the
        /// shared print completion handler treats the reply as a lookup list.
        /// </summary>
        Int32 lnPrintSelection = 0;
        /// <summary>
        /// Save dialog reused for the Entire PDF download.
        /// </summary>
        SaveFileDialog objSFD = new SaveFileDialog();
        /// <summary>
        /// Print dialog flags and date sent with report requests; they stay at 0 and today until
        /// the print dialog's OK sets them.
        /// </summary>
        Int32 tnPrintonlybounced = 0;
        Int32 tnPrintonlyFailures = 0;
        Int32 tnIgnoreeconfirm = 0;
        DateTime tdTransactiondate = DateTime.Today;
        /// <summary>
        /// Service client for the Entire PDF request.
        /// </summary>
        MyServiceClient mDos = null;
        FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.NetPosition.CashSegmentCumulativeFile objloCashSegmFile = null;
        /// <summary>
        /// Download helper for the Entire PDF zip; its completion handler is attached each time
        /// that request succeeds.
        /// </summary>
        DownloadEngine DownloadEngine = new DownloadEngine();
        #endregion

        #region Constructor

        /// <summary>
        /// tcOption selects the mode; "brInspection2943" is the weekly ledger, and
        /// "brInspection2758" only changes printing and the PrintAll button.
        /// </summary>
        public SubFinStatement(string tcOption)
        {
            InitializeComponent();
            lcOption = tcOption;
            if (tcOption == "brInspection2943")
                navCrudOk.ShowImport = false;
            else
                navCrudOk.ShowImport = true;
            // Toolbar callbacks are wired before any data is loaded, so the buttons are live as
            // soon as they are enabled.
            ButtonFuncCall();

            // Company year bounds are stored as dd/MM/yyyy text and parsed with that exact format
            // and en-GB culture; any other format makes ParseExact throw a FormatException.
            dtFrom.EditValue = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            dtTo.EditValue = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

            // The weekly ledger hides the account details, virtual ledger, product and main
            // statement areas, shows its own group and makes both stock grids vertically
            // resizable.
            if (tcOption == "brInspection2943")
            {
                navCrudOk.ShowImport = false;
                grdZoom.SetValue(DevExpress.Xpf.LayoutControl.LayoutControl.AllowVerticalSizingProperty, true);
                grdZoom1.SetValue(DevExpress.Xpf.LayoutControl.LayoutControl.AllowVerticalSizingProperty, true);
                laygrpAccDetails.Visibility = Visibility.Collapsed;
                lytVirtualLed.Visibility = Visibility.Collapsed;
                lytProduct.Visibility = Visibility.Collapsed;
                layoutItem10.Visibility = Visibility.Collapsed;
                layoutGroup2.Visibility = Visibility.Visible;
                gridFinanceStatement.Visibility = Visibility.Collapsed;
                dgvFinancialStatement.Visibility = Visibility.Collapsed;
                GridColGen_2885();
            }

            _CurrActionControl = navCrud;
            _CurrActionControl1 = navCrudOk;
            listSorting = new FinancialSortingList();
            cboSorting.ItemsSource = listSorting;

            // Selects the first sorting choice so the combo never starts empty.
            if (listSorting.Count > 0)
                cboSorting.SelectedIndex = 0;

            // Buttons stay disabled until a lookup list arrives; the completion handlers call
            // EnableButtons(true).
            EnableButtons(false);
            cboCriteriaType = new DevExpress.Xpf.Editors.ComboBoxEdit();
            listFinanceGridCriteria = new FinanceGridCriteriaList();

            ShortCutBind();
            // Starts the async fetch of years and products; IsLoading stays on until
            // mClient_getPreFinancialYearCompleted runs.
            FillViewData();

            if (tcOption == "brInspection2943")
            {
                navCrud.EnableButton(ButtonType.PrintAll, true);
                navCrudOk.ShowImport = false;

                // Replaces the year dates with last week's Monday to Saturday, using DayOfWeek
                // where Sunday is 0. On a Wednesday (3) From is today-3-7+1 = today-9 and To is
                // today-4; on a Sunday (0) From is today-6 and To is today-1.
                dtFrom.EditValue = DateTime.Today.AddDays(-(int)DateTime.Today.DayOfWeek - 7 + 1);
                dtTo.EditValue = DateTime.Today.AddDays(-(int)DateTime.Today.DayOfWeek - 7 + 6);
            }
        }

        /// <summary>
        /// Creates the columns of the two stock grids. In each call the six pipe-separated strings
        /// must list the same number of entries (28 here), because position n in every string
        /// describes column n; for example the 18th header, "Delivery Qty.", binds to NDELQTY.
        /// </summary>
        private void GridColGen_2885()
        {
            if (lcOption == "brInspection2943")
            {
                //Weekly Ledger
                string headercaption = "Tran. Dt.|Transfer Dt.|Exch.|Segment|Ex. Group|TermCode|Client Code|Client Name|PAN #|From Dp Code|To DP Code|From Tr. Dp|To Tr Dp Code|Settlement|ISIN Code|Scrip Code|Scrip Name|Delivery Qty.|Received Qty.|Balance Qty.|Pledge Qty.|Remark|Order|Originated From|Transaction|PO Flag|Trn. Type|Purpose";
                string datatype = "D|D|C|C|C|C|C|C|C|C|C|C|C|N|C|C|C|N4|N4|N4|N4|C|N|N|N|C|C|C";
                string binding =
                    "DTRADEDATE|TRANSFERDATE|EXCHCODE|CSEGMENT|EGROUP|CTERMCODE|CCLIENTCODE|CCLIENTNAME|PANGIR|CFROMMEMDPIDCODE|CTOMEMDPIDCODE|CFROMCTRDPIDCODE|CTOCTRDPIDCODE|VALLAN|ISINCODE|COMPCODE|CSCRIPNAME|NDELQTY|NRECQTY|NBALQTY|NPLEDGEQTY|CREMARK|NSORTORD|NORIGINATEDFROM|TRANSACTION|CPOAFLAG|CTRANTYPE|CPURPOSE";
                string columnwidth =
                    "90|90|60|90|110|90|90|180|100|90|90|90|90|90|110|90|120|110|110|110|110|100|90|100|100|100|100|100";
                string _EditSetting = "Y|Y|Y|Y|Y|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                string _EditFormat = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|Y|N|N|N|N|N|N|N";

                // The first set goes to grdZoom, which shows _listSTK1, so these bindings must
                // match that row type's property names.
                mGridGenrater.Generate(headercaption, binding, _EditSetting, columnwidth, datatype, _EditFormat,
                    grdZoom, "", false, "", "");

                //Weekly Ledger
                headercaption
                    = "Tran. Dt.|Payin Dt.|Exch.|Segment|BookType|TermCode|Client Code|Client Name|PAN #|From EM DpID|To EM DpId|From CLT DpId|To CLT DpId|Settlement|ISIN Code|Scrip Code|Scrip Name|Give Qty.|Receive Qty.|Balance Qty.|Pledge Qty.|Remark|Order|Originated From|Transaction|POA Flag|Tran. Type|Purpose";
                datatype = "D|D|C|C|C|C|C|C|C|C|C|C|C|N|C|C|C|N4|N4|N4|N4|C|N|N|N|C|C|C";
                // The unclear-stock rows use different property names, so this second binding list
                // for grdZoom1 cannot be reused from the first.
                binding
                    = "DTRANSACTIONDATE|DPAYINDATESEC|CEXCHCODE|CSEGMENT|CBOOKTYPE|CTERMCODE|CCLIENTCODE|CCLIENTNAME|CPANGIR|CFROMMEMDPID|CTOMEMDPID|CFROMCLTDPID|CTOCLTDPID|NSETTLEMENT|CISINCODE|CSCRIPCODE|CSCRIPNAME|NGIVQTY|NRECQTY|NBALQTY|NPLEDGEQTY|CREMARK|NSORTORD|NORIGINATEDFROM|TRANSACTION|CPOAFLAG|CTRANTYPE|CPURPOSE";
                columnwidth
                    = "90|90|60|90|110|90|90|180|100|90|90|90|90|90|110|90|120|110|110|110|110|100|90|100|100|100|100|100";
                _EditSetting
                    = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                _EditFormat = "D|D|C|C|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|Y|N|N|N|N|N|N|N";

                mGridGenrater.Generate(headercaption, binding, _EditSetting, columnwidth, datatype, _EditFormat,
                    grdZoom1, "", false, "", "");
            }
        }

        /// <summary>
        /// The handler is attached before the async call is made, so the completion event cannot be
        /// missed.
        /// </summary>
        private void FillViewData()
        {

            mClient = ServiceFactory.CreateMainReportsClient();
            mClient.getPreFinancialYearCompleted += new EventHandler<getPreFinancialYearCompletedEventArgs>(mClient_getPreFinancialYearCompleted);
            mClient.getPreFinancialYearAsync("Product", null);
            IsLoading = true;
        }

        #endregion


        #region Shortcut Key Info
        /// <summary>
        /// Fills the info panel opened by the Info button; each row holds a name, a key combination
        /// and a description.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();

            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Search", STr2 = "Alt + C", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "First Record", STr2 = "Alt + F", STr3 = "View First Record" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Previous Record", STr2 = "Alt + U", STr3 = "View Previous Record" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Next Record", STr2 = "Alt + N", STr3 = "View Next Record" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Last Record", STr2 = "Alt + L", STr3 = "View Last Record" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Option" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Send Email", STr2 = "Alt + A", STr3 = "Send Email" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);

        }
        #endregion

        #region ButtonFuncCall

        /// <summary>
        /// Each toolbar callback runs its action and returns true.
        /// </summary>
        private void ButtonFuncCall()
        {
            navCrudOk.ImportFunc = () => { ImportClick(); return true; };
            navCrudOk.OkFunc = () => { OKClick(); return true; };
            navCrud.InfoFunc = () => { InfoClick(); return true; };
            navCrud.RefreshFunc = () => { RefreshClick(); return true; };
            navCrud.ExportToExcelFunc = () => { Excelclick(); return true; };
            navCrud.ExportToExcelFunc = () => { Excelclick(); return true; };
        

            // Print does nothing unless the option is one of the two inspection modes.
            navCrud.PrintFunc = () =>
            {
                if (lcOption == "brInspection2943" || lcOption == "brInspection2758")
                    PrintClick();
                return true;
            };
        }

        /// <summary>
        /// Option 2758 opens a modal cumulative file dialog with the current date range; every
        /// other option that gets here is the weekly ledger, which builds and shows the print
        /// options dialog.
        /// </summary>
        private void PrintClick()
        {
            if (lcOption == "brInspection2758")
            {

                    DateTime dtfromdate = dtFrom.DateTime;
                    DateTime dttodate = dtTo.DateTime;
                    objloCashSegmFile = new FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.NetPosition.CashSegmentCumulativeFile(lcOption, this, CurrentCompany.Firmnumber,
                                                                     "", "", "", "", "", dtfromdate, dttodate, "", "");
                    objloCashSegmFile._CurrActionControl = objloCashSegmFile.navCrudOK;
                    objloCashSegmFile.ShowDialog();

                    IsLoading = false;

            }
            else
            {
                if (lcOption == "brInspection2943")
                {
                    // An inverted range stops here, before any dialog is built.
                    if (dtTo.DateTime < dtFrom.DateTime)
                    {
                        MessageHelper.Show("To Date cannot be Less than From Date", "Date Problem");
                        return;
                    }
                }

                string _FileName = "";

                if (lcOption == "brInspection2943")
                {
                    _Title = "Weekly Ledger";
                    _FileName = "WEEKLYLED"; 
                }

                #region Shortcut Keys

                dxBillPrint = new BaseDXWindow();
                dxBillPrint.Title = _Title + " Report";
                usrPrintOption = new BillPrintOption(" ");

                dxBillPrint._CurrActionControl = usrPrintOption.navPrintOk;

                // The order of these entries fixes the lnPrintSelection values read in
                // usrPrintOption_OkClickEvent.
                _listReoprtOutputType = new List<ReoprtOutputType>();
                _listReoprtOutputType.Add(new ReoprtOutputType { OutputTypeName = "Printer" });
                _listReoprtOutputType.Add(new ReoprtOutputType { OutputTypeName = "File" });
                _listReoprtOutputType.Add(new ReoprtOutputType { OutputTypeName = "Windows Preview" });
                _listReoprtOutputType.Add(new ReoprtOutputType { OutputTypeName = "DOS Preview" });
                _listReoprtOutputType.Add(new ReoprtOutputType { OutputTypeName = "PDF" });
                _listReoprtOutputType.Add(new ReoprtOutputType { OutputTypeName = "Digital File" });
                _listReoprtOutputType.Add(new ReoprtOutputType { OutputTypeName = "Entire PDF" });

                // The option list is bound once the control has loaded.
                usrPrintOption.Loaded += (Src, e) => { usrPrintOption.cboSendOutputto.ItemsSource = _listReoprtOutputType; };

                usrPrintOption.navPrintOk.ShowImport = true;
                usrPrintOption.lytWeeklyLedger.Visibility = Visibility.Visible;
                usrPrintOption.layoutItem1.Visibility = Visibility.Collapsed;
                usrPrintOption.layoutItem11.Visibility = Visibility.Visible;
                usrPrintOption.chkAlphaSel.IsReadOnly = false;
                usrPrintOption.lytAlphaFrom.Visibility = Visibility.Collapsed;
                usrPrintOption.lytAlphaTo.Visibility = Visibility.Collapsed;
                usrPrintOption.lytAccountFrom.Visibility = Visibility.Collapsed;
                usrPrintOption.lytAccountTo.Visibility = Visibility.Collapsed;
                usrPrintOption.rdRange.IsChecked = false;
                // The code box mode is checked by default, so typed or imported codes take effect
                // unless the box is left empty.
                usrPrintOption.rdUds.IsChecked = true;
                usrPrintOption.ctxtUdsSel.IsEnabled = true;
                // Up to 1000 characters of comma-separated client codes.
                usrPrintOption.ctxtUdsSel.MaxLength = 1000;
                usrPrintOption.ctxtUdsSel.Mask = "[A-Z 0-9'~!@#$%^*()_\\-+={}:;.,-\\/?&quot;&lt;&gt;&amp;([)]{1,1000}";
                usrPrintOption.lytItemClientAlpha.Visibility = Visibility.Collapsed;
                usrPrintOption.lytGrpClient.Visibility = Visibility.Visible;
                usrPrintOption.lytItemEntAcc.Visibility = Visibility.Collapsed;
                usrPrintOption.lytitmBrokageA.Visibility = Visibility.Collapsed;
                usrPrintOption.lytitmBrokageB.Visibility = Visibility.Collapsed;
                usrPrintOption.lytGrpCompany.Visibility = Visibility.Collapsed;
                usrPrintOption.lytGrpSubClient.Visibility = Visibility.Visible;
                usrPrintOption.lytGrpReportOutput.Visibility = Visibility.Visible;
                usrPrintOption.lblOutPutOption.Visibility = Visibility.Collapsed;
                usrPrintOption.lblOutPutOption1.Visibility = Visibility.Collapsed;
                usrPrintOption.lytitmSeleClient.Visibility = Visibility.Collapsed;
                usrPrintOption.lytPageSkip.Visibility = Visibility.Collapsed;
                usrPrintOption.lytEconf.Visibility = Visibility.Collapsed;
                usrPrintOption.lytPrtBound.Visibility = Visibility.Collapsed;
                usrPrintOption.lytPrtFail.Visibility = Visibility.Collapsed;
                usrPrintOption.lblOutOptn.Visibility = Visibility.Collapsed;
                usrPrintOption.lblAscend.Visibility =
                    usrPrintOption.lblPrtFail.Visibility =
                        usrPrintOption.lblIgEconf.Visibility =
                            usrPrintOption.lblBounce.Visibility =
                                usrPrintOption.lblBoDt.Visibility = Visibility.Visible;
                // Converting today to text and back yields today's date with no time part.
                usrPrintOption.dtBouDt.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")).Date;
                // This checkbox is labelled "Entire Client"; its state becomes lnEntireClient.
                usrPrintOption.lblAscend.Label = "Entire Client";
                usrPrintOption.lblAscend.Margin = new Thickness(0, 0, 0, 0);
                usrPrintOption.lyDownLoc.Visibility = Visibility.Visible;
                usrPrintOption.ctxtFilename.Text = _FileName;
                usrPrintOption.chkAscending.IsChecked = false;

                // Index 4 is "PDF", so PDF is the default output.
                usrPrintOption.cboSendOutputto.SelectedIndex = 4;

                usrPrintOption.UDSClickEvent += new EventHandler(usrPrintOption_UDSClickEvent);
                usrPrintOption.OkClickEvent += new EventHandler(usrPrintOption_OkClickEvent);
                // The dialog's Import button fills the code box from a .txt file.
                usrPrintOption.navPrintOk.ImportFunc = new Func<bool>(() => { ImportPrintClick(); return true; });
                dxBillPrint.Closed += new EventHandler(dxBillPrint_Closed);
                dxBillPrint._CurrActionControl = usrPrintOption.navPrintOk;

                dxBillPrint.Content = usrPrintOption;
                usrPrintOption.ccboOutput.Focus();
                // Modal; control returns after the dialog's OK handler has closed it.
                dxBillPrint.ShowDialog();

                #endregion
            }
        }

        /// <summary>
        /// Opens the client picker without blocking. Its grid starts empty and is filled when a
        /// radio button is checked, either from the loaded lookup list or by a service request.
        /// </summary>
        void usrPrintOption_UDSClickEvent(object sender, EventArgs e)
        {
            frmSearch = new LDSearchWindow();

            frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            frmSearch.Closed += new EventHandler(frmSearch_Closed);

            GridSearchColumnGenerator();
            frmSearch.Show();

        }

        /// <summary>
        /// Picker columns are bound to getClientlisttable properties, and NSelect is the column
        /// that decides which rows SearchDone keeps. The local generator hides the field of the
        /// same name.
        /// </summary>
        public void GridSearchColumnGenerator()
        {
            string headercaption = string.Empty;
            string binding = string.Empty;
            string columnwidth = string.Empty;
            string datatype = string.Empty;
            string _EditSetting = string.Empty;
            string _EditFormat = string.Empty;
            SearchBox mGridGenrater = new SearchBox();

            frmSearch.Columns.Clear();
            frmSearch.Title = "Weekly Ledger";
            headercaption = "Select|Client Code|Client Name|Terminal Code|Branch Code|Family|SubFamily|Sub Group";
            binding = "NSelect|OOWNCODE|FIBSACCT|CTERMCODE|CBRANCHCODE|FAMILY|SUBFAMILY|GROUPCODE";
            columnwidth = "70|100|250|100|100|100|100|100";
            datatype = "K|C|C|C|C|C|C|C";
            _EditSetting = "Y|Y|Y|Y|Y|Y|Y|Y";
            _EditFormat = "N|N|N|N|N|N|N|N";
            mGridGenrater.Generate(headercaption, binding, _EditSetting, columnwidth, datatype, _EditFormat,
                                   frmSearch.GridControl, "", false, "", "");
        }

        /// <summary>
        /// Detaches the three handlers so the window being discarded no longer calls back into this
        /// control.
        /// </summary>
        void frmSearch_Closed(object sender, EventArgs e)
        {
            frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            frmSearch.Closed -= new EventHandler(frmSearch_Closed);
        }

        /// <summary>
        /// Collects the rows ticked in the picker and appends their codes to the print dialog's
        /// code box. Each value in molSelectedItems is a list of rows; only rows with NSelect set
        /// are used.
        /// </summary>
        void frmSearch_SearchDone(bool completedWork)
        {

            try
            {
                if (completedWork)
                {
                    string lcOWNCODE = "";
                    IList<getClientlisttable> selectedArray = new List<getClientlisttable>();

                    for (short i = 0; i < frmSearch.molSelectedItems.Count; i++)
                    {
                        KeyValuePair<string, object> lmolSelecteditem =
                            frmSearch.molSelectedItems.ElementAt(i);

                        foreach (
                            object item in lmolSelecteditem.Value as IList<object>)
                        {
                            selectedArray.Add(item as getClientlisttable);
                        }
                    }

                    foreach (var item in selectedArray)
                    {
                        if (item.NSelect)
                        {
                            // Codes are joined with a trailing comma, which is cut off before the
                            // text is written. For example, box "A1" with picks B2 and C3 gives
                            // "A1,B2,C3"; box "A1," gives the same result without a doubled comma.
                            lcOWNCODE = lcOWNCODE + item.OOWNCODE + ",";
                        }
                    }

                    if (lcOWNCODE.Length > 0)
                    {
                        if (usrPrintOption.ctxtUdsSel.Text == string.Empty)
                        {
                            usrPrintOption.ctxtUdsSel.Text = lcOWNCODE.Substring(0, lcOWNCODE.Length - 1);
                        }
                        else
                        {
                            if (usrPrintOption.ctxtUdsSel.Text.EndsWith(","))
                            {
                                usrPrintOption.ctxtUdsSel.Text = usrPrintOption.ctxtUdsSel.Text + lcOWNCODE.Substring(0, lcOWNCODE.Length - 1);
                            }
                            else
                            {
                                usrPrintOption.ctxtUdsSel.Text = usrPrintOption.ctxtUdsSel.Text + "," + lcOWNCODE.Substring(0, lcOWNCODE.Length - 1);
                            }
                        }
                    }

                    // The window is hidden, not closed, so the Closed handler stays attached; only
                    // the radio handler is removed here.
                    frmSearch.Hide();
                    completedWork = false;
                    frmSearch.DataContext = null;
                    frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                }
            }
            catch (Exception SD)
            {
                LDErrorWriter.WriteToErrorLog(SD.Message, SD.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The sender's content becomes the filter. With no lookup loaded yet, the list is
        /// requested under the "brInspection2943UDS" tag and filtered when it arrives; otherwise it
        /// is filtered at once.
        /// </summary>
        void frmSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                lcRadioFilter = ((System.Windows.Controls.ContentControl)(sender)).Content.ToString();
                DateTime tdFromDate = dtFrom.DateTime;
                DateTime tdToDate = dtTo.DateTime;
                Int32 tnVirtualLedger = 1;

                if (_lstLookup == null)
                {
                    frmSearch.GridControl.ShowLoadingPanel = true;
                    // Resets the selection to 0 so
                    // objMainReport_getPrintSubFinClientlisttableCompleted routes the reply to its
                    // lookup branch.
                    lnPrintSelection = 0;
                    objMainReport = ServiceFactory.CreateMainReportsClient();
                    objMainReport.getSubFinClientlisttableCompleted += new EventHandler<getSubFinClientlisttableCompletedEventArgs>(objMainReport_getPrintSubFinClientlisttableCompleted);
                    objMainReport.getSubFinClientlisttableAsync(tdFromDate, tdToDate, tcClientCode, tcClientcodefilter, _listCliImp, PreFinancialYear, "brInspection2943UDS", tnVirtualLedger, tnPrintonlybounced, tnPrintonlyFailures, tdTransactiondate, tnIgnoreeconfirm, lcDownloadDir, null);
                }
                else
                {
                    if (lcRadioFilter.Equals("All"))
                        frmSearch.GridControl.ItemsSource = _lstLookup;
                    else
                    {
                        List<getClientlisttable> lstFilter = new List<getClientlisttable>();
                        // Keeps the codes that begin with the radio text, case-sensitively; for
                        // example "A" keeps "A001" but not "a001".
                        lstFilter = _lstLookup.Where(p => p.OOWNCODE.StartsWith(lcRadioFilter)).ToList();
                        frmSearch.GridControl.ItemsSource = lstFilter;
                    }
                }
            }
            catch (Exception DBM)
            {
                // On failure the loading panel is hidden so the picker does not stay busy.
                frmSearch.GridControl.ShowLoadingPanel = false;
                LDErrorWriter.WriteToErrorLog(DBM.Message, DBM.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Clearing the reference marks the print window as gone.
        /// </summary>
        void dxBillPrint_Closed(object sender, EventArgs e)
        {
            dxBillPrint = null;
        }

        /// <summary>
        /// Reads every dialog value into fields before disposing the dialog, then sends the request
        /// chosen by the output index. For indexes 2, 4, 5 and 6, codes in the box take precedence
        /// over the single account code.
        /// </summary>
        void usrPrintOption_OkClickEvent(object sender, EventArgs e)
        {
            string lcText;
            if (lcOption.Equals("brInspection2943"))
            {
                // Indexes 3 and above are all logged under the last name in this chain.
                lcText = usrPrintOption.cboSendOutputto.SelectedIndex == 0 ? "Printer" : usrPrintOption.cboSendOutputto.SelectedIndex == 1 ? "File" : usrPrintOption.cboSendOutputto.SelectedIndex == 2 ? "Windows Preview" : "DOS Preview";
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS-Reports", "Inspection of Books of A/c - Weekly Ledger - " + lcText + " Click", 2943, null);
            }

            // These values must be copied now, because the dialog is disposed and set to null a
            // few lines below.
            lcDownloadDir = usrPrintOption.ctxtFileLoc.Text;
            tnPrintonlybounced = usrPrintOption.chkPrtBonce.IsChecked == true ? 1 : 0;
            tnPrintonlyFailures = usrPrintOption.chkPrtFailWeekled.IsChecked == true ? 1 : 0;
            tnIgnoreeconfirm = usrPrintOption.chkIgEconf.IsChecked == true ? 1 : 0;
            tdTransactiondate = usrPrintOption.dtBouDt.DateTime;
            // The codes in the box, typed or picked through the search window, are used.
            lcUDSstring = usrPrintOption.ctxtUdsSel.Text;
            lnEntireClient = usrPrintOption.chkAscending.IsChecked == true ? 1 : 0;


            lnPrintSelection = usrPrintOption.cboSendOutputto.SelectedIndex;
            lnCopies = (lnPrintSelection == 0 || lnPrintSelection == 1)
                                 ? System.Convert.ToInt32(lnPrintSelection)
                                 : 1;

            if (usrPrintOption != null)
            {
                usrPrintOption.Dispose();
                usrPrintOption = null;
            }

            dxBillPrint.Content = null;
            dxBillPrint.Close();

            if (lnPrintSelection == 0)
            {
                MessageHelper.Show("Option Pending", "Option");
            }
            else if (lnPrintSelection == 1)
            {
                MessageHelper.Show("Option Pending", "Option");
            }
            else if (lnPrintSelection == 3)
            {
                MessageHelper.Show("Option Pending", "Option");
            }
            else if (lnPrintSelection == 4)
            {
                IsLoading = true;
                DateTime fdatefrom = dtFrom.DateTime;
                DateTime fdateto = dtTo.DateTime;
                // Codes in the box switch to filter mode: lnEntireClient becomes 2, the filter
                // gets the codes and the single code is emptied. Otherwise the single code comes
                // from the combo, or from the zoom box when the combo is blank.
                if (!string.IsNullOrWhiteSpace(lcUDSstring))
                {
                    lnEntireClient = 2;
                    tcClientcodefilter = lcUDSstring;
                    tcClientCode = "";
                }
                else
                    tcClientCode = string.IsNullOrWhiteSpace(txtAccCode.Text) ? txtAccCodeZoom.Text : txtAccCode.Text;

                objMainReport = ServiceFactory.CreateMainReportsClient();
                objMainReport.getSubFinClientlisttableCompleted += new EventHandler<getSubFinClientlisttableCompletedEventArgs>(objMainReport_getPrintSubFinClientlisttableCompleted);
                // The reply to this request is the status list that
                // objMainReport_getPrintSubFinClientlisttableCompleted uses to open the status tab
                // and start PDF generation.
                objMainReport.getSubFinClientlisttableAsync(fdatefrom, fdateto, tcClientCode, tcClientcodefilter, _listCliImp, PreFinancialYear, "brInspection2943PDF", lnEntireClient, tnPrintonlybounced, tnPrintonlyFailures, tdTransactiondate, tnIgnoreeconfirm, lcDownloadDir, null);
            }
            else if (lnPrintSelection == 2)
            {
                IsLoading = true;
                DateTime fdatefrom = dtFrom.DateTime;
                DateTime fdateto = dtTo.DateTime;
                if (!string.IsNullOrWhiteSpace(lcUDSstring))
                {
                    lnEntireClient = 2;
                    tcClientcodefilter = lcUDSstring;
                    tcClientCode = "";
                }
                else
                    tcClientCode = string.IsNullOrWhiteSpace(txtAccCode.Text) ? txtAccCodeZoom.Text : txtAccCode.Text;

                // The preview flag travels in the year argument after a pipe, so a year text X is
                // sent as "X|Window Preview".
                var reportfyrange =  PreFinancialYear + "|Window Preview";
                objMainReport = ServiceFactory.CreateMainReportsClient();
                objMainReport.getSubFinClientlisttableCompleted += new EventHandler<getSubFinClientlisttableCompletedEventArgs>(objMainReport_getPrintSubFinClientlisttableCompleted);
                objMainReport.getSubFinClientlisttableAsync(fdatefrom, fdateto, tcClientCode, tcClientcodefilter, _listCliImp, reportfyrange, "brInspection2943Print", lnEntireClient, tnPrintonlybounced, tnPrintonlyFailures, tdTransactiondate, tnIgnoreeconfirm, lcDownloadDir, null);
            }
            else if (lnPrintSelection == 5)
            {
                if (!string.IsNullOrWhiteSpace(lcUDSstring))
                {
                    lnEntireClient = 2;
                    tcClientcodefilter = lcUDSstring;
                    tcClientCode = "";
                }
                else
                    tcClientCode = string.IsNullOrWhiteSpace(txtAccCode.Text) ? txtAccCodeZoom.Text : txtAccCode.Text;

                IsLoading = true;
                DateTime fdatefrom = dtFrom.DateTime;
                DateTime fdateto = dtTo.DateTime;
                objMainReport = ServiceFactory.CreateMainReportsClient();
                // Digital output uses its own handler, which saves the returned zip bytes rather
                // than showing a report.
                objMainReport.getSubFinClientlisttableCompleted += new EventHandler<getSubFinClientlisttableCompletedEventArgs>(objMainReport_getDIGITALClientlisttableCompleted);
                objMainReport.getSubFinClientlisttableAsync(fdatefrom, fdateto, tcClientCode, tcClientcodefilter, _listCliImp, PreFinancialYear, "brInspection2943DIGITAL", lnEntireClient, tnPrintonlybounced, tnPrintonlyFailures, tdTransactiondate, tnIgnoreeconfirm, lcDownloadDir, null);
            }
            else if (lnPrintSelection == 6)
            {
                if (!string.IsNullOrWhiteSpace(lcUDSstring))
                {
                    lnEntireClient = 2;
                    tcClientcodefilter = lcUDSstring;
                    tcClientCode = "";
                }
                else
                    tcClientCode = string.IsNullOrWhiteSpace(txtAccCode.Text) ? txtAccCodeZoom.Text : txtAccCode.Text;

                IsLoading = true;
                string lcFileType = "";
                DateTime fdatefrom = dtFrom.DateTime;
                DateTime fdateto = dtTo.DateTime;
                // Entire PDF goes through a different client, and the company's financial year is
                // sent instead of the selected one; the reply names a zip that is then downloaded.
                mDos = ServiceFactory.CreateMyReportsClient();
                mDos.getWeeklyLedgerEntirePDFCompleted += new EventHandler<getWeeklyLedgerEntirePDFCompletedEventArgs>(mDos_getWeeklyLedgerEntirePDFCompleted);
                mDos.getWeeklyLedgerEntirePDFAsync(lcFileType, tcClientCode, tcClientcodefilter, fdatefrom, fdateto, CurrentCompany.FinancialYear, lnEntireClient, tnPrintonlybounced, tnPrintonlyFailures, tdTransactiondate, tnIgnoreeconfirm, null);
            }
        }

        /// <summary>
        /// On success, asks where to save the zip named by the result and streams it into the
        /// chosen file through DownloadEngine; cancelling the save dialog ends the operation with
        /// nothing written.
        /// </summary>
        void mDos_getWeeklyLedgerEntirePDFCompleted(object sender, getWeeklyLedgerEntirePDFCompletedEventArgs e)
        {
            IsLoading = false;
            mDos.getWeeklyLedgerEntirePDFCompleted -= new EventHandler<getWeeklyLedgerEntirePDFCompletedEventArgs>(mDos_getWeeklyLedgerEntirePDFCompleted);

            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                ErrorWindow.Result res = MessageHelper.Show("Data Exported Successfully. Click OK to Save",
                                                 "Export Completed",MsgBoxBtnType.Ok);
                try
                {
                    DownloadEngine.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
                    // The result is a base name; ".zip" is appended both for the remote file and
                    // for the default local name.
                    string temp = e.Result + ".zip";

                    objSFD.FileName = temp;
                    Nullable<bool> tempDr = objSFD.ShowDialog();
                    if (tempDr == true)
                    {
                        DownloadEngine.fileStream = objSFD.OpenFile();
                        DownloadEngine.fileDialog = objSFD;
                        DownloadEngine.DownloadReportFile(temp, objSFD.FileName);
                        StartLoadingPanel("Downloading Files..");
                    }
                }
                catch (Exception EX)
                {
                    MessageHelper.Show(EX.Message, "Error");
                }
            }
        }

        /// <summary>
        /// Clicking Cancel in this OK/Cancel box opens the downloaded zip through
        /// DeCompressor.UnZipFileOpen; OK just closes the message.
        /// </summary>
        void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            IsLoading = false;
            ErrorWindow.Result res = MessageHelper.Show("File Downloaded Successfully", "Export Completed",MsgBoxBtnType.OkCancel);
            if (res == ErrorWindow.Result.Cancel) DeCompressor.UnZipFileOpen(DownloadFile);

        }

        /// <summary>
        /// Saves the zip bytes returned for Digital File into a file the user picks; as in the
        /// download path, Cancel on the final message opens the saved zip.
        /// </summary>
        void objMainReport_getDIGITALClientlisttableCompleted(object sender, getSubFinClientlisttableCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                byte[] filedata = e.Result.ZipStream;
                ErrorWindow.Result res = MessageHelper.Show("Dat File Generated Sucessfully. Click OK to Save Files.",
                                                 "Dat File Completed", MsgBoxBtnType.Ok);
                try
                {
                    SaveFileDialog dialog = new SaveFileDialog();
                    dialog.DefaultExt = "*.zip";
                    dialog.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
                    dialog.FileName = e.Result.ZipName;
                    dialog.FilterIndex = 1;

                    Nullable<bool> dialogResult = dialog.ShowDialog();
                    if (dialogResult == true)
                    {
                        BinaryWriter br = new BinaryWriter(dialog.OpenFile());
                        br.Write(filedata);
                        // Closing the writer also closes the stream that OpenFile returned.
                        br.Close();

                        ErrorWindow.Result resSave = MessageHelper.Show
                             ("Files Saved successfully", "Saved Completed", MsgBoxBtnType.OkCancel);
                        if (resSave == ErrorWindow.Result.Cancel)
                            DeCompressor.UnZipFileOpen(dialog.FileName);

                    }

                }
                catch (Exception EX)
                {
                    MessageHelper.Show(EX.Message, "Error");
                }
            }
        }

        /// <summary>
        /// Shared completion handler for the lookup request (index 0), PDF status (4) and Windows
        /// Preview (2), chosen from lcOption and lnPrintSelection; it detaches itself before doing
        /// anything else.
        /// </summary>
        void objMainReport_getPrintSubFinClientlisttableCompleted(object sender, getSubFinClientlisttableCompletedEventArgs e)
        {

            try
            {

                IsLoading = false;
                List<ListContainer> mList = null;
                objMainReport.getSubFinClientlisttableCompleted -= new EventHandler<getSubFinClientlisttableCompletedEventArgs>(objMainReport_getPrintSubFinClientlisttableCompleted);

                // The preview branch does not pass e.Error to ErrorHandle; it unpacks the result
                // as XML and fills the report parameters.
                if (lcOption == "brInspection2943" && lnPrintSelection == 2)//Windows Preview
                {
                    DateTime dtFROM = dtFrom.DateTime;
                    DateTime dtTO = dtTo.DateTime;
                    string fromToDates = "From : " + dtFROM.ToString("dd/MM/yyyy") + " To : " + dtTO.ToString("dd/MM/yyyy")
                                         + " For the Financial Year " + cboFinyear.Text;

                    // For this one firm number the period reads dd MMM yyyy, with the slashes
                    // replaced by spaces, followed by a Monday to Saturday note.
                    if (CurrentCompany.Firmnumber == "UPS-000001")
                    {
                         fromToDates = "From " +
                                       dtFROM.ToString("dd/MMM/yyyy").Replace("/", " ") + " to " +
                                       dtTO.ToString("dd/MMM/yyyy").Replace("/", " ") + "  (Monday to Saturday) for FY" + cboFinyear.Text;
                    }


                    // The licence value selects between two report classes that receive an
                    // identical set of parameters.
                    if (((App)(Application.Current)).lcLicVal == "FIN-000001")
                    {
                        DeCompressor.UnZipFile(e.Result, ".xml",false);

                        RptWeeklyLedgerEntire_GALVINIA rptLedgerreportDocument = new RptWeeklyLedgerEntire_GALVINIA();
                        rptLedgerreportDocument.Parameters["tcTelnofen"].Value = CurrentCompany.Telnofen;
                        rptLedgerreportDocument.Parameters["tcfinanceyear"].Value = cboFinyear.Text;

                        rptLedgerreportDocument.Parameters["tdfromdate"].Value = dtFROM;
                        rptLedgerreportDocument.Parameters["tdtodate"].Value = dtTO;
                        rptLedgerreportDocument.Parameters["tcProduct"].Value = "All Product";
                        rptLedgerreportDocument.Parameters["tcCompanyAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                        rptLedgerreportDocument.Parameters["ExchangeSebiNo"].Value = e.p_SEBINo;
                        rptLedgerreportDocument.Parameters["tcFromDate"].Value = fromToDates;
                        rptLedgerreportDocument.Parameters["tcCINNo"].Value = CurrentCompany.CiNumber;

                        // The report file name is the zip name without its ".zip" extension.
                        rptLedgerreportDocument.Parameters["tcFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                        rptLedgerreportDocument.Parameters["tlFinConfirmation"].Value = true;
                        ReportModel LR = new ReportModel(rptLedgerreportDocument, this);
                    }
                    else
                    {
                        DeCompressor.UnZipFile(e.Result, ".xml",false);

                        RptWeeklyLedgerEntire rptLedgerreportDocument = new RptWeeklyLedgerEntire();
                        rptLedgerreportDocument.Parameters["tcTelnofen"].Value = CurrentCompany.Telnofen;
                        rptLedgerreportDocument.Parameters["tcfinanceyear"].Value = cboFinyear.Text;

                        rptLedgerreportDocument.Parameters["tdfromdate"].Value = dtFROM;
                        rptLedgerreportDocument.Parameters["tdtodate"].Value = dtTO;
                        rptLedgerreportDocument.Parameters["tcProduct"].Value = "All Product";
                        rptLedgerreportDocument.Parameters["tcCompanyAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                        rptLedgerreportDocument.Parameters["ExchangeSebiNo"].Value = e.p_SEBINo;
                        rptLedgerreportDocument.Parameters["tcFromDate"].Value = fromToDates;
                        rptLedgerreportDocument.Parameters["tcCINNo"].Value = CurrentCompany.CiNumber;

                        rptLedgerreportDocument.Parameters["tcFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                        rptLedgerreportDocument.Parameters["tlFinConfirmation"].Value = true;

                        ReportModel LR = new ReportModel(rptLedgerreportDocument, this);
                    }
                    
                }
                else
                {
                    if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                    {

                        if (e.Result != null)
                        {

                            // Lookup for the client picker: the first container holds the client
                            // list, which replaces the shared _lstLookup and is filtered by the
                            // current radio text.
                            if (lcOption == "brInspection2943" && lnPrintSelection == 0)
                            {

                                if (DeCompressor.ErrorHandle(e.Error, "",null,"")
                                    && DeCompressor.Execute<List<ListContainer>>(e.Result, out mList,true,"",""))
                                {
                                    _lstLookup = DeCompressor.Execute<List<getClientlisttable>>(mList[0].ListItem,"");
                                    if (lcRadioFilter.Equals("All"))
                                        frmSearch.GridControl.ItemsSource = _lstLookup;
                                    else
                                    {
                                        List<getClientlisttable> lstFilter = new List<getClientlisttable>();
                                        lstFilter = _lstLookup.Where(p => p.OOWNCODE.StartsWith(lcRadioFilter)).ToList();
                                        frmSearch.GridControl.ItemsSource = lstFilter;

                                    }
                                    frmSearch.GridControl.ShowLoadingPanel = false;
                                }

                            }
                            else if (lcOption == "brInspection2943" && lnPrintSelection == 4)//PDF
                            {

                                if (DeCompressor.ErrorHandle(e.Error, "", null, "")
                                    && DeCompressor.Execute<List<ListContainer>>(e.Result, out mList, true, "", ""))
                                {

                                    AddTabItem(DuplexExpStatus, "Export Status");

                                    _Status = null;
                                    _Status = DeCompressor.Execute<List<EmailLogGrid>>(mList[0].ListItem,"");
                                    DuplexExpStatus.IntializeGrid(_Status);
                                    DuplexExpStatus.IntializeValue();
                                    DuplexExpStatus.myFlipper.StartTimer();

                                    DateTime fdatefrom = dtFrom.DateTime;
                                    DateTime fdateto = dtTo.DateTime;
                                    if (!string.IsNullOrWhiteSpace(lcUDSstring))
                                    {
                                        lnEntireClient = 2;
                                        tcClientcodefilter = lcUDSstring;
                                        tcClientCode = "";
                                    }
                                    else
                                        tcClientCode = string.IsNullOrWhiteSpace(txtAccCode.Text) ? txtAccCodeZoom.Text : txtAccCode.Text;

                                    _ReportProgressDuplexProxy = ServiceFactory.CreateReportProgressServiceClient();
                                    // Removing and then adding each handler keeps exactly one
                                    // subscription of each. PdfGeneratedCountReceived is a static
                                    // event on ServiceFactory, so it outlives the proxy.
                                    _ReportProgressDuplexProxy.getWeeklyLedgerPDFCompleted -=
                                        new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>
                                        (_ReportProgressDuplexProxy_getWeeklyLedgerPDFCompleted);
                                    ServiceFactory.PdfGeneratedCountReceived -=
                                        new ServiceFactory.PdfGeneratedCountRecd
                                            (_ReportProgressDuplexProxy_PdfGeneratedCountReceived);

                                    _ReportProgressDuplexProxy.getWeeklyLedgerPDFCompleted +=
                                        new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>
                                        (_ReportProgressDuplexProxy_getWeeklyLedgerPDFCompleted);
                                    ServiceFactory.PdfGeneratedCountReceived +=
                                        new ServiceFactory.PdfGeneratedCountRecd
                                            (_ReportProgressDuplexProxy_PdfGeneratedCountReceived);

                                    // The output type comes from the first reply; the date range
                                    // and flags are the same ones the status request used.
                                    _ReportProgressDuplexProxy.getWeeklyLedgerPDFAsync(e.p_OutputType, tcClientCode, tcClientcodefilter,
                                                                    fdatefrom, fdateto, CurrentCompany.FinancialYear, lnEntireClient, tnPrintonlybounced, tnPrintonlyFailures, tdTransactiondate, tnIgnoreeconfirm, "", "", "", "", "", "");
                                  
                                }
                            }
                            else
                            {
                                if (lnPrintSelection == 0) 
                                {
                                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1, null, true);
                                }
                                else if (lnPrintSelection == 1)
                                {
                                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 2, null, true);
                                }
                                else if (lnPrintSelection == 3)
                                {
                                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4, null, true);
                                }
                            }
                        }
                        else
                        {
                            // A null result with no error means the service found nothing for the
                            // selection.
                            AppControls.MessageHelper.Show("No Data Exist for the Code Selected by You", "Incorrect Data Input");
                        }
                    }

                }

            }
            catch (Exception COMS)
            {
                IsLoading = false;

                // After a failure, focus is put back on the code combo through the dispatcher
                // rather than set directly.
                Dispatcher.BeginInvoke(() =>
                {
                    txtAccCode.Focus();
                });


                LDErrorWriter.WriteToErrorLog(COMS.Message, COMS.StackTrace, MethodBase.GetCurrentMethod().Name);
            } 
        }

        /// <summary>
        /// Final completion of PDF generation: clears the busy state, detaches and reports any
        /// error; the per-client progress arrives separately.
        /// </summary>
        void _ReportProgressDuplexProxy_getWeeklyLedgerPDFCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            IsLoading = false;
            _ReportProgressDuplexProxy.getWeeklyLedgerPDFCompleted -=
                        new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>
                        (_ReportProgressDuplexProxy_getWeeklyLedgerPDFCompleted);
            DeCompressor.ErrorHandle(e.Error, "", null, "");
        }

        /// <summary>
        /// Progress push: the payload holds serialized per-client statuses. Every _Status row whose
        /// trimmed client code equals a trimmed ClientID takes that status, error, file name and
        /// location, so "A01 " updates the row for "A01". The grid is refreshed after each client.
        /// </summary>
        void _ReportProgressDuplexProxy_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {
            ReportStatusByre _ReportStatusByre = e.ReportStatusn;

            var totalClients = (List<ReportStatus>)Serialization.Server.Deserialize(_ReportStatusByre.ClientDetails);

            foreach (var item in totalClients)
            {
                _Status.Where(X => X.CCLIENTCODE.Trim() == item.ClientID.Trim()).Select(Y => Y).ToList().ForEach
                    (Z =>
                         {
                             Z.CSENDSTATUS = item.Status;
                             Z.ErrorDescription = item.ErrorDescription;
                             Z.FILENAME = item.FileName;
                             Z.FILELOCATION = item.FileLocation;
                         });

                DuplexExpStatus.StatusUpdate(_Status, item.Status, "PDF File Generation Completed");
            }
        }

        /// <summary>
        /// Weekly mode writes all four grids to one workbook, one sheet each. Other modes export
        /// only the main grid, and only when it has visible rows.
        /// </summary>
        void Excelclick()
        {
            try
            {
                callOptionHistory("Excel Click");
                string HeaderText;

                if (lcOption == "brInspection2943")
                {
                    // callOptionHistory has just set mOptionHistory, so this second log entry goes
                    // through the same client.
                    mOptionHistory.OptionHistoryAsync("MIS-Reports", "Inspection of Books of A/c - Weekly Ledger - Excel Click", 2943, null);

                    HeaderText = string.Format("Weekly Ledger For the Financial Year : {0} |", CurrentCompany.FinancialYear);
                    // The first 10 characters of the culture's default date text are used, so the
                    // date part shown depends on the current culture's format.
                    HeaderText = HeaderText + string.Format("From Date : {0}  To Date : {1}", dtFrom.DateTime.ToString().Substring(0, 10), dtTo.DateTime.ToString().Substring(0, 10));

                    ListGrid = new List<DevExpress.Xpf.Grid.GridControl>();
                    ListsheetNames = new List<string>();

                    ListGrid.Add(gridFinanceStatement2);
                    ListsheetNames.Add("FinStatement-ClearStock");

                    ListGrid.Add(gridFinanceStatement3);
                    ListsheetNames.Add("FinStatement-UnClearStock");

                    ListGrid.Add(grdZoom);
                    ListsheetNames.Add("StockDetails-ClearStock");

                    ListGrid.Add(grdZoom1);
                    ListsheetNames.Add("StocksDetails-UnClearStock");

                    // The column list names the columns passed to the exporter, together with two
                    // colours in the same pipe-separated order.
                    string FileName = ExportToExcel.ExportDataGrids(ListGrid, "PoolBenTran", ListsheetNames, HeaderText, CurrentCompany.Telnofen,
                                                                    "CCLIENTCODE|CCLIENTNAME", "Yellow|Cyan", AppResources.XLVersion, Convert.ToInt32("0"));

                    if (!string.IsNullOrWhiteSpace(FileName)) MessageHelper.Show(FileName, "Export Done Sucessfully", string.Empty);
                }

                else
                {
                    if (gridFinanceStatement.VisibleRowCount > 0)
                    {
                        HeaderText = GenerateExcelHeader();

                        string FileName = ExportToExcel.ExportDataGrid(gridFinanceStatement, "FinancialStatement", "FinancialStatement", HeaderText, CurrentCompany.Telnofen,
                                                     "Voucher|Description", "Yellow|Cyan", AppResources.XLVersion,
                                                     Convert.ToInt32("0"), null);
                    }
                    else MessageHelper.Show("No Data found for Excel sheet generation !!!", "Export Option", "");

                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Builds a pipe-separated header holding the period, the account code (combo first, then
        /// zoom box, else blank) and the account name. It also stores the header on the mode's grid
        /// view, so callers that ignore the return value still set it.
        /// </summary>
        private string GenerateExcelHeader()
        {
            string HeaderText;

            if (lcOption == "brInspection2943")
            {
                HeaderText = string.Format("Weekly Ledger Statement for the Period : {0} To {1} |",
                                        dtFrom.DateTime.ToString("dd/MM/yyyy"), dtTo.DateTime.ToString("dd/MM/yyyy"));

                HeaderText = HeaderText + string.Format("Account Code : {0}|", !string.IsNullOrWhiteSpace(txtAccCode.Text) ? txtAccCode.Text : !string.IsNullOrWhiteSpace(txtAccCodeZoom.Text) ? txtAccCodeZoom.Text : "");
                HeaderText = HeaderText + string.Format("Account Name : {0}|", txtAccName.Text);
                dgvFinancialStatement2.CustomReportHeader = HeaderText;

                return HeaderText;

            }
            else
            {
                HeaderText = string.Format("Financial Statement for the Period : {0} To {1} |",
                                        dtFrom.DateTime.ToString("dd/MM/yyyy"), dtTo.DateTime.ToString("dd/MM/yyyy"));

                HeaderText = HeaderText + string.Format("Account Code : {0}|", !string.IsNullOrWhiteSpace(txtAccCode.Text) ? txtAccCode.Text : !string.IsNullOrWhiteSpace(txtAccCodeZoom.Text) ? txtAccCodeZoom.Text : "");
                HeaderText = HeaderText + string.Format("Account Name : {0}|", txtAccName.Text);
                dgvFinancialStatement.CustomReportHeader = HeaderText;

                return HeaderText;
            }
        }

        /// <summary>
        /// The code is taken from the combo, or from the zoom box when the combo is blank. The
        /// messages below do not stop the refresh: the usage log and CheckEnteredCode(true) run in
        /// every case.
        /// </summary>
        void RefreshClick()
        {
            string _strClientcode = string.IsNullOrWhiteSpace(txtAccCode.Text) ? txtAccCodeZoom.Text : txtAccCode.Text;

            if (lcOption == "brInspection2943" && string.IsNullOrWhiteSpace(_strClientcode))
            {

                MessageHelper.Show("Account Code Cannot be Left Empty", "Account Code Problem");
            }

            if (lcOption == "brInspection2943" && dtTo.DateTime < dtFrom.DateTime)
            {
                MessageHelper.Show("To Date cannot be Less than From Date", "Date Problem");
            }

            callOptionHistory("Refresh Click");
            CheckEnteredCode(true);
        }



        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// OK switches input from the zoom box to the combo and drops any imported codes;
        /// ExcuteQuery(true) then fetches the lookup list or, once it is loaded, selects its first
        /// entry.
        /// </summary>
        void OKClick()
        {
            callOptionHistory("Ok Click");
            txtAccCode.Visibility = Visibility.Visible;
            txtAccCodeZoom.Visibility = Visibility.Collapsed;
            _listCliImp = null;
            ExcuteQuery(true, txtAccCode.Text);
        }

        /// <summary>
        /// Turns the selected products into a condition string that is sent in the same argument
        /// slot that carries the mode tags. For products 3 and 7 the loop builds "
        /// Ledger.nProductcode=3 Or  Ledger.nProductcode=7 Or "; cutting the last three characters
        /// and wrapping gives " And ( Ledger.nProductcode=3 Or  Ledger.nProductcode=7 ) ". An empty
        /// product box gives an empty string.
        /// </summary>
        private string getProductFilter()
        {
            string PlusStr = "";
            if (!string.IsNullOrWhiteSpace(leProduct.Text))
            {
                PlusStr = "";
                foreach (object ob in leProduct.SelectedItems)
                {
                    PlusStr = PlusStr + " Ledger.nProductcode=" + ((ProductMaster)ob).NPRODUCTCODE + " Or ";
                }
                PlusStr = " And (" + PlusStr.Substring(0, PlusStr.Length - 3) + ") ";

                return PlusStr;
            }
            else return PlusStr;
        }

        /// <summary>
        /// Fills the print dialog's code box from a .txt file, one code per line. The extension
        /// check ignores case; a cancelled dialog or a different extension shows a message and
        /// writes an empty string into the box.
        /// </summary>
        bool ImportPrintClick()
        {
            StreamReader streamReader = null;
            System.IO.Stream myStream = null;

            try
            {
                string lcFileData = string.Empty;
                OpenFileDialog tfileDialog = new OpenFileDialog();
                tfileDialog.Multiselect = false;
                tfileDialog.Filter = "All files (*.*)|*.*";

                if (tfileDialog.ShowDialog() == true)
                {
                    if (Path.GetExtension(tfileDialog.FileName).ToUpper() == ".TXT")
                    {
                        myStream = tfileDialog.OpenFile();
                        streamReader = new StreamReader(myStream, false);

                        string lcData = streamReader.ReadLine();
                        while (lcData != null)
                        {
                            // Lines "A1" and "B2" give "A1,B2,", and the Substring below drops the
                            // final comma, giving "A1,B2".
                            lcFileData += lcData + ",";
                            lcData = streamReader.ReadLine();
                        }

                        lcFileData = lcFileData.Substring(0, lcFileData.Trim().Length - 1);
                        lcData = null;
                    }
                    else
                        MessageHelper.Show("File is in an incorrect format", "File Error");
                }
                else
                {
                    MessageHelper.Show("File is in an incorrect format", "File Error");
                }

                usrPrintOption.ctxtUdsSel.Text = lcFileData;

                streamReader = null;
                myStream = null;
                tfileDialog = null;
            }
            catch (Exception fp)
            {
                LDErrorWriter.WriteToErrorLog(fp.Message, fp.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

            return true;
        }

        /// <summary>
        /// Clears every selection field, the totals and the grid, then on Yes reads a file of
        /// client codes and requests statements for them with both code fields empty. No and Cancel
        /// leave the view cleared.
        /// </summary>
        void ImportClick()
        {
            try
            {
                _listCliImp = new List<getSubFinClientlisttable>();
                tcClientcodefilter = tcClientCode = txtAccName.Text = txtAccCodeZoom.Text = txtAccCode.Text = string.Empty;
                Int32 tnVirtualLedger = (chkVirLed.IsChecked == true ? 1 : 0);
                ShowEmptyTotals();
                gridFinanceStatement.ItemsSource = null;
                callOptionHistory("Import Click");
                ErrorWindow.Result res = MessageHelper.Show("Would you like to Import File?", "File Import",MsgBoxBtnType.YesNoCancel);

                if (res == ErrorWindow.Result.Yes)
                {
                    OpenFileDialog tfileDialog = new OpenFileDialog { Filter = "(*.*)|*.*", Multiselect = false };

                    if (tfileDialog.ShowDialog() == true)
                    {
                        streamReader = new StreamReader(tfileDialog.OpenFile());
                        // Splitting on the CR and LF characters with RemoveEmptyEntries drops
                        // blank lines; "a01\r\n\r\nb02" yields "a01" and "b02", which are stored
                        // as "A01" and "B02".
                        mRowData = streamReader.ReadToEnd().Split((Environment.NewLine).ToArray(),
                                                                   StringSplitOptions.RemoveEmptyEntries).ToArray();
                        gridFinanceStatement.ShowLoadingPanel = false;
                        streamReader.Close();

                        for (int i = 0; i < mRowData.Count(); i++)
                        {
                            _listCliImp.Add(new getSubFinClientlisttable() { CCLIENTCODE = (mRowData[i] == "") ? "" : Convert.ToString(mRowData[i].Trim()).ToUpperInvariant() });
                        }

                        
                        IsLoading = true;
                        objMainReport = ServiceFactory.CreateMainReportsClient();
                        // The reply goes to the ordinary statement handler, with the same
                        // mode-specific argument that ExcuteQuery uses outside weekly mode (the
                        // product filter).
                        objMainReport.getSubFinClientlisttableCompleted += new EventHandler<getSubFinClientlisttableCompletedEventArgs>(objMainReport_getSubFinClientlisttableCompleted);
                        objMainReport.getSubFinClientlisttableAsync(dtFrom.DateTime, dtTo.DateTime, tcClientCode, tcClientcodefilter, _listCliImp, PreFinancialYear, getProductFilter(), tnVirtualLedger, tnPrintonlybounced, tnPrintonlyFailures, tdTransactiondate, tnIgnoreeconfirm, lcDownloadDir, null);
                    }
                    else
                    {
                        MessageHelper.Show("No Download File Selected by You", "Download File Selection");
                        return;
                    }
                }
            }
            catch (Exception fp)
            {
                LDErrorWriter.WriteToErrorLog(fp.Message, fp.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sends a usage log entry naming the action and the current dates; it creates a new client
        /// on each call and does not wait for a reply.
        /// </summary>
        void callOptionHistory(string _Click)
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryAsync("MISReport",

                "MIS Report -Inspection Book of Accounts- Financial statement  -  " + _Click + "-Start Date: " +
                dtFrom.DateTime.ToString("dd/MM/yyyy") + " End Date : " +
                dtTo.DateTime.ToString("dd/MM/yyyy"), 9999, null);
        }

        /// <summary>
        /// Close and Delete stay disabled whatever the argument, and PrintAll is allowed only in
        /// weekly ledger mode.
        /// </summary>
        private void EnableButtons(bool TrueFalse)
        {
            navCrud.EnableButton(ButtonType.Info, TrueFalse);
            navCrud.EnableButton(ButtonType.Export, TrueFalse);
            navCrud.EnableButton(ButtonType.Refresh, TrueFalse);
            navCrud.EnableButton(ButtonType.View, TrueFalse);
            navCrud.EnableButton(ButtonType.Search, TrueFalse);
            navCrud.EnableButton(ButtonType.Close, false);
            navCrud.EnableButton(ButtonType.Excel, TrueFalse);
            navCrud.EnableButton(ButtonType.Delete, false);
            if (lcOption == "brInspection2943")
                navCrud.EnableButton(ButtonType.PrintAll, TrueFalse);
            else
                navCrud.EnableButton(ButtonType.PrintAll, false);
        }

        private void CheckEnteredCode(bool IsRefreshClick)
        {
            if (!string.IsNullOrEmpty(txtAccCode.Text))
            {
                // The lookup check runs only when more than one account row is loaded and a
                // lookup list exists. Otherwise the typed code is queried directly.
                if (_listAccounts != null && _listAccounts.Count > 1 && _lstLookup != null)
                {
                    // Looks up the typed code, trimmed on both sides, among the lookup entries.
                    List<getClientlisttable> spCase = _lstLookup.Where(p => p.OOWNCODE.Trim().Equals(txtAccCode.Text.Trim())).ToList();

                    if (spCase.Count > 0)
                    {
                        SetClientcode(spCase, false);

                        // The rows already bound to the grid decide the action: a refresh
                        // re-queries using the first row's client code, while other callers only
                        // recompute totals from the rows shown. An empty grid leads to neither.
                        List<getSubFinClientlisttable> _listItems = (List<getSubFinClientlisttable>)gridFinanceStatement.ItemsSource;
                        if (_listItems != null && _listItems.Count > 0)
                        {
                            if (!IsRefreshClick)
                            {
                                ApplyFilterForFinancial();
                            }
                            else
                                ExcuteQuery(false, _listItems[0].CCLIENTCODE);

                        }

                    }
                }
                else
                {
                    ExcuteQuery(false, txtAccCode.Text);
                }
            }
        }

        /// <summary>
        /// Sets all four totals to "0.00".
        /// </summary>
        private void ShowEmptyTotals()
        {
            txtPrchs.Content = string.Format("{0:#,##0.00}", 0);
            txtCrTotal.Content = string.Format("{0:#,##0.00}", 0);
            txtFinal.Content = string.Format("{0:#,##0.00}", 0);
            txtOpeningAmt.Content = string.Format("{0:#,##0.00}", 0);
        }

        /// <summary>
        /// Loads the lookup entry whose RECORDNUMBER equals the given 1-based position; with no
        /// matching entry, or no lookup, nothing changes.
        /// </summary>
        private void SetControlAccCounter(int _currRecord)
        {
            try
            {
                if (_lstLookup != null && _lstLookup.Count > 0)
                {
                    List<getClientlisttable> spCase = _lstLookup.Where(p => p.RECORDNUMBER.Equals(_currRecord)).ToList();
                    if (spCase.Count > 0)
                    {
                        SetClientcode(spCase, false);

                        ExcuteQuery(false, spCase[0].OOWNCODE);
                    }
                }
            }
            catch (Exception CX)
            {
                LDErrorWriter.WriteToErrorLog(CX.Message, CX.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Only the first element is used, so callers pass either a single-match list or the whole
        /// lookup to select its head. An empty list throws.
        /// </summary>
        private void SetClientcode(List<getClientlisttable> listClientCode, bool _UpdateDate = true)
        {
            txtAccCode.Text = listClientCode[0].OOWNCODE;
            txtAccCodeZoom.Text = listClientCode[0].OOWNCODE;
            CurrentRecordNumber = listClientCode[0].RECORDNUMBER;
        }

        /// <summary>
        /// Renumbers the entries 1..n in their current order so that pager positions follow the new
        /// sort. The loop count comes from the argument but the writes go to _lstLookup; the only
        /// caller passes _lstLookup itself.
        /// </summary>
        private void UpdateRecordNumber(List<getClientlisttable> listAccounts)
        {
            for (int i = 0; i < listAccounts.Count; i++)
                _lstLookup[i].RECORDNUMBER = (i + 1);
        }

        private void ApplyFilterForFinancial()
        {
            CalculateOpening();
        }

        /// <summary>
        /// Collects only the rows the grid currently shows, after its filters, from the weekly or
        /// the main grid, and totals them.
        /// </summary>
        private void CalculateOpening()
        {
            List<getSubFinClientlisttable> _listFinanceStatement = new List<getSubFinClientlisttable>();
            if (lcOption == "brInspection2943")
            {
                for (int i = 0; i < gridFinanceStatement2.VisibleRowCount; i++)
                {
                    _listFinanceStatement.Add(gridFinanceStatement2.GetRow(i) as getSubFinClientlisttable);
                }
            }
            else
            {
                for (int i = 0; i < gridFinanceStatement.VisibleRowCount; i++)
                {
                    _listFinanceStatement.Add(gridFinanceStatement.GetRow(i) as getSubFinClientlisttable);
                }
            }

            CalculateTotal(_listFinanceStatement);
        }

        /// <summary>
        /// Rows whose voucher starts with "OPNG" form the opening balance (debit minus credit); all
        /// other rows give the debit and credit totals, and final = debits - credits + opening. For
        /// example, an opening row with credit 500 and other rows with debits 2000 and credits 800
        /// show "500.00Cr" and "700.00Dr". Each voucher needs at least four characters, otherwise
        /// the exception is logged and the labels keep their old values.
        /// </summary>
        private void CalculateTotal(List<getSubFinClientlisttable> _listFinanceStatement)
        {
            try
            {
                double PMTotalAmt = _listFinanceStatement.Where(p => p.CVOUCHER.Substring(0, 4) != "OPNG").Sum(p => p.NDAMOUNT);
                double PMTotaldbBAmt =
                    _listFinanceStatement.Where(p => p.CVOUCHER.Substring(0, 4) != "OPNG").Sum(p => p.NCAMOUNT);
                double OpBal =
                    _listFinanceStatement.Where(p => p.CVOUCHER.Substring(0, 4) == "OPNG").Sum(
                        p => (p.NCAMOUNT * -1) + p.NDAMOUNT);
                double TotalAvailable = Math.Round(PMTotalAmt, 2);
                double totalselected = Math.Round(PMTotaldbBAmt, 2);
                double OpeningBalance = Math.Round(OpBal, 2);
                // Each part is rounded to two places before the final balance is combined, so the
                // final figure is a sum of rounded values.
                double Final = (TotalAvailable - totalselected) + OpeningBalance;


                string lcDrCrFinal, lcDrCrOp;
                // The sign becomes a suffix and the number is shown as its absolute value; zero
                // gets no suffix.
                lcDrCrFinal = Final > 0 ? "Dr" : Final < 0 ? "Cr" : "";
                lcDrCrOp = OpeningBalance > 0 ? "Dr" : OpeningBalance < 0 ? "Cr" : "";

                txtCrTotal.Content = string.Format("{0:#,##0.00}", totalselected);
                txtPrchs.Content = string.Format("{0:#,##0.00}", TotalAvailable);
                txtFinal.Content = string.Format("{0:#,##0.00}{1}", Math.Abs(Final), lcDrCrFinal);
                txtOpeningAmt.Content = string.Format("{0:#,##0.00}{1}", Math.Abs(OpeningBalance), lcDrCrOp);
            }
            catch (Exception JG)
            {
                LDErrorWriter.WriteToErrorLog(JG.Message, JG.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Has three cases. OK with no lookup loaded fetches the lookup list; any call that is not
        /// from OK fetches statement rows for the code; OK with a loaded, non-empty lookup only
        /// selects its first entry and sends nothing. tcClientCode and lOkClicked are set even when
        /// no request is sent.
        /// </summary>
        private void ExcuteQuery(bool IsOkClicked, string strClientcode = "")
        {
            string tcClientname = string.Empty;
            tcClientCode = strClientcode;
            lOkClicked = IsOkClicked;

            try
            {
                objMainReport = ServiceFactory.CreateMainReportsClient();
                DateTime FromDate = dtFrom.DateTime;
                DateTime ToDate = dtTo.DateTime;
                Int32 Action = 18;
                Int32 tnVirtualLedger = (chkVirLed.IsChecked == true ? 1 : 0);
                // These locals hide the print dialog's fields of the same names, so statement
                // queries always send 0 for both.
                Int32 tnPrintonlybounced = 0;
                Int32 tnPrintonlyFailures = 0;


                if (_lstLookup == null && IsOkClicked)
                {
                    if (lcOption == "brInspection2943")
                    {
                        IsLoading = true;
                        objMainReport.getSubFinClientlisttableCompleted += new EventHandler<getSubFinClientlisttableCompletedEventArgs>(objMainReport_getOKClientlisttableCompleted);
                        // The weekly lookup uses its own tag and sends 1 in the virtual ledger
                        // slot; the reply is a container list handled by
                        // objMainReport_getOKClientlisttableCompleted.
                        objMainReport.getSubFinClientlisttableAsync(FromDate, ToDate, tcClientCode, tcClientcodefilter, _listCliImp, PreFinancialYear, "brInspection2943OK", 1, tnPrintonlybounced, tnPrintonlyFailures, tdTransactiondate, tnIgnoreeconfirm, lcDownloadDir, null);
                    }
                    else
                    {
                        IsLoading = true;
                        objMainReport.getClientlisttableCompleted += new EventHandler<FenraTo.MainReportProxy.getClientlisttableCompletedEventArgs>(objMainReport_getClientlisttableCompleted);
                        // Other modes fetch the plain client list;
                        // objMainReport_getClientlisttableCompleted receives it.
                        objMainReport.getClientlisttableAsync(Action, 0, string.Empty, "FIBSACCT", tcClientCode, tcClientname, "Oracle", false);
                    }
                }
                else if (!IsOkClicked)
                {
                    IsLoading = true;
                    objMainReport.getSubFinClientlisttableCompleted += new EventHandler<getSubFinClientlisttableCompletedEventArgs>(objMainReport_getSubFinClientlisttableCompleted);

                    if (lcOption == "brInspection2943")
                        objMainReport.getSubFinClientlisttableAsync(FromDate, ToDate, tcClientCode, tcClientcodefilter, _listCliImp, PreFinancialYear, "brInspection2943", tnVirtualLedger, tnPrintonlybounced, tnPrintonlyFailures, tdTransactiondate, tnIgnoreeconfirm, lcDownloadDir, null);
                    else objMainReport.getSubFinClientlisttableAsync(FromDate, ToDate, tcClientCode, tcClientcodefilter, _listCliImp, PreFinancialYear, getProductFilter(), tnVirtualLedger, tnPrintonlybounced, tnPrintonlyFailures, tdTransactiondate, tnIgnoreeconfirm, lcDownloadDir, null);
                }
                else if (_lstLookup != null && _lstLookup.Count > 0 && IsOkClicked)
                    SetClientcode(_lstLookup, false);

            }
            catch (Exception Com)
            {
                LDErrorWriter.WriteToErrorLog(Com.Message, Com.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region TabControl Events

        /// <summary>
        /// Leaving the zoom box with a code queries that code directly, without the lookup; in
        /// weekly mode an inverted date range blocks the query.
        /// </summary>
        private void txtAccCodeZoom_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                if (lcOption == "brInspection2943")
                {
                    if (dtTo.DateTime < dtFrom.DateTime)
                    {
                        MessageHelper.Show("To Date cannot be Less than From Date", "Date Problem");
                        return;
                    }
                }

                if (!string.IsNullOrEmpty(txtAccCodeZoom.Text))
                {
                    IsLoading = true;
                    tcClientCode = txtAccCodeZoom.Text;
                    ExcuteQuery(false, tcClientCode);
                }
            }
            catch (Exception GC)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(GC.Message, GC.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Acts only when the lookup holds more than one client. It copies the picked entry's name,
        /// code and position, then moves the pager to that position when they differ so the two
        /// stay in step.
        /// </summary>
        private void txtAccCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (_lstLookup != null && _lstLookup.Count > 1 && txtAccCode.SelectedItem != null)
            {
                var clients = (getClientlisttable)txtAccCode.SelectedItem;

                txtAccName.Text = clients.FIBSACCT;
                txtAccCode.Text = clients.OOWNCODE;
                CurrentRecordNumber = clients.RECORDNUMBER;

                if (CurrentRecordNumber != navCrud.ActiveIndex) navCrud.ActiveIndex = CurrentRecordNumber;
            }
        }

        /// <summary>
        /// A pager move drops any imported code list and loads the client at the new 1-based
        /// position.
        /// </summary>
        private void navCrud_PagerIndexChanged(object sender, Int32 e)
        {
            _listCliImp = null;
            CurrentRecordNumber = e;
            SetControlAccCounter(CurrentRecordNumber);
        }

        /// <summary>
        /// Totals follow the grid's filter, since only the visible rows are summed.
        /// </summary>
        private void gridFinanceStatement_FilterChanged(object sender, RoutedEventArgs e)
        {
            CalculateOpening();
        }

        /// <summary>
        /// Re-sorts the lookup, renumbers it 1..n so the pager follows the new order, rebinds the
        /// combo and selects the new first entry. No statement request is sent.
        /// </summary>
        private void cboSorting_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                if (_lstLookup != null && cboSorting.SelectedItem != null && _lstLookup.Count > 1)
                {
                    if (cboSorting.Text == "Alphabetical") _lstLookup = _lstLookup.OrderBy(p => p.FIBSACCT).ToList();
                    else if (cboSorting.Text == "Codewise") _lstLookup = _lstLookup.OrderBy(p => p.OOWNCODE).ToList();
                    else if (cboSorting.Text == "Branchwise") _lstLookup = _lstLookup.OrderBy(p => p.BRCODE).ToList();
                    else if (cboSorting.Text == "Groupwise") _lstLookup = _lstLookup.OrderBy(p => p.GROUPCODE).ToList();

                    UpdateRecordNumber(_lstLookup);

                    txtAccCode.ItemsSource = null;
                    txtAccCode.ItemsSource = _lstLookup;

                    SetClientcode(_lstLookup, false);
                }
            }
            catch (Exception Gf)
            {
                LDErrorWriter.WriteToErrorLog(Gf.Message, Gf.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Space opens the combo popup when it is closed and closes it when it is open.
        /// </summary>
        private void ComboKeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            DevExpress.Xpf.Editors.ComboBoxEdit cboBox = (DevExpress.Xpf.Editors.ComboBoxEdit)sender;

            if (e.Key == System.Windows.Input.Key.Space)
                if (cboBox.IsPopupOpen) cboBox.IsPopupOpen = false;
                else cboBox.IsPopupOpen = true;

        }

        /// <summary>
        /// Stores the chosen year for every later request. Outside weekly mode the dates jump to
        /// that year's start and end; weekly mode keeps its Monday-to-Saturday range.
        /// </summary>
        private void cboFinyear_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (!string.IsNullOrEmpty(cboFinyear.Text))
            {
                List<GetSetupParameters> listMaster = listFinyear.Where(p => p.CFaYear.Equals(cboFinyear.Text)).ToList();
                PreFinancialYear = cboFinyear.Text;

                if (lcOption != "brInspection2943")
                {
                    dtFrom.EditValue = listMaster[0].DFinancialStartDate;
                    dtTo.EditValue = listMaster[0].DFinancialEndDate;
                }
            }
        }


        /// <summary>
        /// Reply to the plain lookup request in non-weekly modes. When OK started it, the list is
        /// bound to the combo, the pager count is set and the first client's statement is
        /// requested.
        /// </summary>
        private void objMainReport_getClientlisttableCompleted(object sender, FenraTo.MainReportProxy.getClientlisttableCompletedEventArgs e)
        {
            objMainReport.getClientlisttableCompleted -= new EventHandler<FenraTo.MainReportProxy.getClientlisttableCompletedEventArgs>(objMainReport_getClientlisttableCompleted);
            IsLoading = false;

            if (DeCompressor.ErrorHandle(e.Error, "", null, "")
                && DeCompressor.Execute<List<getClientlisttable>>(e.Result,out _lstLookup,false,"",""))
            {
                if (_lstLookup != null && _lstLookup.Count > 0)
                {
                    if (lOkClicked)
                    {
                        txtAccCode.ItemsSource = _lstLookup;
                        navCrud.TotalCount = _lstLookup.Count;
                        ExcuteQuery(false, _lstLookup[0].OOWNCODE);
                    }

                    EnableButtons(true);
                }
                else
                {
                    // An empty or failed reply clears the grid and shows a message only when a
                    // code was entered; otherwise the view is left as it was.
                    if (!string.IsNullOrEmpty(tcClientCode))
                    {
                        gridFinanceStatement.ItemsSource = null;
                        ShowEmptyTotals();
                        MessageHelper.Show("Details does not exists for entered Client.", "Message", txtAccCode);
                    }
                }
            }
            else
            {
                if (!string.IsNullOrEmpty(tcClientCode))
                {
                    gridFinanceStatement.ItemsSource = null;
                    ShowEmptyTotals();
                    MessageHelper.Show("Details does not exists for entered Client.", "Message", txtAccCode);
                }
            }


        }

        /// <summary>
        /// Weekly counterpart of the plain lookup handler: the client list arrives as the first
        /// entry of a container list, and the rest of the handling is the same.
        /// </summary>
        private void objMainReport_getOKClientlisttableCompleted(object sender, getSubFinClientlisttableCompletedEventArgs e)
        {
            IsLoading = false;
            try
            {
                objMainReport.getSubFinClientlisttableCompleted -= new EventHandler<getSubFinClientlisttableCompletedEventArgs>(objMainReport_getOKClientlisttableCompleted);
                mListContainer = null;

                if (DeCompressor.ErrorHandle(e.Error, "", null, "")
                    && DeCompressor.Execute<List<ListContainer>>(e.Result, out mListContainer,true,"",""))
                {
                    _lstLookup = DeCompressor.Execute<List<getClientlisttable>>(mListContainer[0].ListItem,"");
                    if (_lstLookup != null && _lstLookup.Count > 0)
                    {
                        if (lOkClicked)
                        {
                            txtAccCode.ItemsSource = _lstLookup;
                            navCrud.TotalCount = _lstLookup.Count;
                            ExcuteQuery(false, _lstLookup[0].OOWNCODE);
                        }

                        EnableButtons(true);
                    }
                    else
                    {

                        if (!string.IsNullOrEmpty(tcClientCode))
                        {
                            gridFinanceStatement.ItemsSource = null;
                            ShowEmptyTotals();
                            MessageHelper.Show("Details does not exists for entered Client.", "Message", txtAccCode);
                        }
                    }
                }

            }
            catch (Exception Gh)
            {
                LDErrorWriter.WriteToErrorLog(Gh.Message, Gh.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Reply to every statement query. In weekly mode the containers arrive in a fixed order:
        /// statement rows, second statement list, clear stock and unclear stock at indexes 0 to 3.
        /// </summary>
        private void objMainReport_getSubFinClientlisttableCompleted(object sender, getSubFinClientlisttableCompletedEventArgs e)
        {
            IsLoading = false;
            try
            {
                objMainReport.getSubFinClientlisttableCompleted -= new EventHandler<getSubFinClientlisttableCompletedEventArgs>(objMainReport_getSubFinClientlisttableCompleted);
                mListContainer = null;

                if (DeCompressor.ErrorHandle(e.Error, "", null, "")
                    && DeCompressor.Execute<List<ListContainer>>(e.Result, out  mListContainer,true,"",""))
                {
                    _listAccounts = DeCompressor.Execute<List<getSubFinClientlisttable>>(mListContainer[0].ListItem,"");
                    if (lcOption == "brInspection2943")
                    {
                        // The client name is filled from the first row only when no lookup is
                        // loaded and the code came from the zoom box.
                        if (_lstLookup == null && !string.IsNullOrWhiteSpace(txtAccCodeZoom.Text))

                            if (_listAccounts.Count > 0) txtAccName.Text = _listAccounts[0].CCLIENTNAME;

                        _listAccounts22 = DeCompressor.Execute<List<getSubFinClientlisttable>>(mListContainer[1].ListItem, "");

                        gridFinanceStatement2.ItemsSource = _listAccounts;
                        gridFinanceStatement3.ItemsSource = _listAccounts22;


                        _listSTK1 = DeCompressor.Execute<List<getWeeklyLedgerClearStk>>(mListContainer[2].ListItem, "");
                        _listSTK2 = DeCompressor.Execute<List<getWeeklyLedgerUNClearStk>>(mListContainer[3].ListItem, "");

                        grdZoom.ItemsSource = _listSTK1;
                        grdZoom1.ItemsSource = _listSTK2;


                        // The message appears only when all four lists are empty; any single row
                        // enables Search, PrintAll and Excel.
                        var getlstCount = _listAccounts.Count + _listAccounts22.Count + _listSTK1.Count + _listSTK2.Count;
                        if (getlstCount == 0) MessageHelper.Show("Details does not exists for entered Client.", "Message", txtAccCode);
                        else
                        {
                            navCrud.EnableButton(ButtonType.Search, true);
                            navCrud.EnableButton(ButtonType.PrintAll, true);
                            navCrud.EnableButton(ButtonType.Excel, true);
                        }

                        // After the OK flow, the pager count is set from the statement rows and
                        // SetControlAccCounter reloads the current position before the flag is
                        // cleared.
                        if (lOkClicked)
                        {
                            navCrud.TotalCount = _listAccounts.Count;
                            EnableButtons(true);
                            SetControlAccCounter(CurrentRecordNumber);
                            lOkClicked = false;
                        }

                        ApplyFilterForFinancial();
                        dgvFinancialStatement.CustomReportHeader = GenerateExcelHeader();
                    }
                    else
                    {
                        if (_listAccounts != null && _listAccounts.Count > 0)
                        {
                            // Option 2758 enables PrintAll only once rows have arrived.
                            if (lcOption == "brInspection2758") navCrud.EnableButton(ButtonType.PrintAll, true);

                            if (_lstLookup == null && !string.IsNullOrWhiteSpace(txtAccCodeZoom.Text))

                                txtAccName.Text = _listAccounts[0].CCLIENTNAME;

                            gridFinanceStatement.ItemsSource = _listAccounts;

                            if (lOkClicked)
                            {
                                navCrud.TotalCount = _listAccounts.Count;
                                EnableButtons(true);
                                SetControlAccCounter(CurrentRecordNumber);
                                lOkClicked = false;
                            }

                            ApplyFilterForFinancial();
                            dgvFinancialStatement.CustomReportHeader = GenerateExcelHeader();
                        }
                        else
                        {

                            if (!string.IsNullOrEmpty(tcClientCode))
                            {
                                if (lcOption == "brInspection2943")
                                    gridFinanceStatement2.ItemsSource = null;
                                else
                                    gridFinanceStatement.ItemsSource = null;

                                ShowEmptyTotals();
                                MessageHelper.Show("Details does not exists for entered Client.", "Message", txtAccCode);
                            }
                        }
                    }
                }
                else
                {

                    if (!string.IsNullOrEmpty(tcClientCode))
                    {
                        if (lcOption == "brInspection2943")
                            gridFinanceStatement2.ItemsSource = null;
                        else
                            gridFinanceStatement.ItemsSource = null;

                        ShowEmptyTotals();
                        MessageHelper.Show("Details does not exists for entered Client.", "Message", txtAccCode);
                    }
                }
            }
            catch (Exception Gh)
            {
                LDErrorWriter.WriteToErrorLog(Gh.Message, Gh.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Fills the financial year combo from the first container and the product list from the
        /// second, then selects the company's current year.
        /// </summary>
        private void mClient_getPreFinancialYearCompleted(object sender, getPreFinancialYearCompletedEventArgs e)
        {
            try
            {
                mClient.getPreFinancialYearCompleted -= new EventHandler<getPreFinancialYearCompletedEventArgs>(mClient_getPreFinancialYearCompleted);
                IsLoading = false;

                List<ListContainer> mList = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "")
                    && DeCompressor.Execute<List<ListContainer>>(e.Result, out mList,true,"",""))
                {
                    listFinyear = DeCompressor.Execute<List<GetSetupParameters>>(mList[0].ListItem,"");
                    leProduct.ItemsSource = DeCompressor.Execute<List<ProductMaster>>(mList[1].ListItem,"");

                    if (listFinyear != null && listFinyear.Count > 0)
                    {
                        List<GetSetupParameters> FYList = listFinyear.Where(p => p.CFaYear == CurrentCompany.FinancialYear).ToList();
                        cboFinyear.ItemsSource = listFinyear;
                        // Expects the company's current year to be among the returned years; the
                        // combo's text is what PreFinancialYear is later copied from.
                        cboFinyear.SelectedItem = FYList[0].CFaYear;
                        cboFinyear.EditValue = CurrentCompany.FinancialYear;
                    }
                }
            }
            catch (Exception H)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(H.Message, H.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region IBaseControl Implementation

        /// <summary>
        /// The weekly ledger and the statement view get different tab titles.
        /// </summary>
        public string GetTitle()
        {
            if (lcOption == "brInspection2943")
                return "Weekly Ledger";
            else
                return "Financial Statement Details";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return txtAccCode; }
        }

        /// <summary>
        /// Aborts the service clients, detaches handlers and nulls lists and named controls.
        /// Handlers are removed before each control reference is cleared, and nothing on this
        /// control may be used after the call, since its named elements are gone.
        /// </summary>
        public void Dispose()
        {
            if (objMainReport != null)
            {
                objMainReport.Abort();
                objMainReport.getClientlisttableCompleted -=
                    new EventHandler<FenraTo.MainReportProxy.getClientlisttableCompletedEventArgs>(objMainReport_getClientlisttableCompleted);
                objMainReport.getSubFinClientlisttableCompleted -= new EventHandler<getSubFinClientlisttableCompletedEventArgs>(objMainReport_getSubFinClientlisttableCompleted);
                objMainReport = null;
            }

            if (mOptionHistory != null)
                mOptionHistory = null;

            _listAccounts = null;
            _listCliImp = null;
            _lstLookup = null;
            listSorting = null;
            tcClientCode = tcClientcodefilter = null;
            lstShortcutInfo = null;
            txtAccName = null;
            streamReader = null;
            mRowData = null;
            cboCriteriaType = null;
            listFinanceGridCriteria = null;

            if (gridFinanceStatement != null)
            {
                gridFinanceStatement.FilterChanged -= new RoutedEventHandler(gridFinanceStatement_FilterChanged);
                gridFinanceStatement = null;
            }

            if (txtAccCode != null)
            {
                txtAccCode.SelectedIndexChanged -= new RoutedEventHandler(txtAccCode_SelectedIndexChanged);
                txtAccCode = null;
            }

            if (txtAccCodeZoom != null)
            {
                txtAccCodeZoom.LostFocus -= new RoutedEventHandler(txtAccCodeZoom_LostFocus);
                txtAccCodeZoom = null;
            }

            if (navCrud != null)
            {
                navCrud.PagerIndexChanged -= new ActionControl.PageIndexhandler(navCrud_PagerIndexChanged);
                navCrud = null;
            }

            txtPrchs = txtOpeningAmt = txtFinal = txtCrTotal = null;

            LayoutRoot = null;
            laygrpMain = null;
            layAccDetails = null;
            layAcCode = null;
            layoutItem2 = lytDateFrom = lytDateTo = layoutItem10 = null;
            lytgDateCriteria = null;
            dtFrom = dtTo = null;
            cboSorting = null;
            layoutGroup1 = null;

            if (navCrudOk != null)
                navCrudOk = null;

            laygrpAccDetails = null;
            gccLIENTcODE = gcClientName = gcTermCode = gcEntryDate = gcSelectType = gcPanNo = gcTransactionType = gcCheque = gcExch = gcBookType = gcSettlement = gcTransactionDt = gcDescType = gcDesc = gcDrAmt = gcCrAmt = gcFinalDrCr = null;

            DrFormat = CrFormat = null;
            dgvFinancialStatement = null;

            if (cboFinyear != null)
            {
                cboFinyear.DataContext = null;
                cboFinyear.ItemsSource = null;
                cboFinyear.DisplayMember = null;
                cboFinyear.ValueMember = null;
            }

            cboFinyear = null;
            layoutItemfinyear.Label = null;
            layoutItemfinyear.Content = null;
            layoutItemfinyear = null;

            if (listFinyear != null) listFinyear.Clear();
            listFinyear = null;

            PreFinancialYear = string.Empty;

            if (mClient != null)
            {
                mClient.getPreFinancialYearCompleted -= new EventHandler<getPreFinancialYearCompletedEventArgs>(mClient_getPreFinancialYearCompleted);
                mClient.Abort();
                mClient = null;
            }
        }

        #endregion

    }
}
