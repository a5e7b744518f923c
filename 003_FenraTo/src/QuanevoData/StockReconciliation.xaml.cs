/*
 * Runs a DevExpress grid screen in one of three modes, chosen by the option-type string passed to
 * the constructor: "brVallanWise1691" compares delivery against beneficiary stocks, and
 * "brStockValua1879" and "brStockValua1882" load client-wise and scrip-wise stock valuations. The
 * constructor builds the shortcut help rows, shows the date inputs for the mode, lays out the grid
 * columns from parallel pipe-separated strings and wires the toolbar delegates. Refresh, F9 or
 * double-click zoom, Print and Excel export each start an asynchronous service call after setting
 * IsLoading and disabling inputs. The matching Completed handler detaches itself, turns the
 * controls back on and then binds rows, opens a zoom tab or renders a report. Fields such as
 * OptionType, the date pickers, _PrintOptionsSC, lnCopies and tcReportOutput carry state from the
 * print dialog through RefreshClick to those handlers.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using DevExpress.Xpf.Editors;
using AppControls;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using System.Windows.Controls;
using FenraTo.AddonProxy;
using DevExpress.Xpf.Grid;
using Model;
using System.Windows.Input;
using System.Windows;
using System.Globalization;
using TalteTra;
using FenraTo.LDErrorWriter;
using System.ComponentModel;
using DevExpress.Xpf.Core;
using System.Reflection;
using System.Data;
using DevExpress.Data;
using FenraTo.Web.Reports;
namespace FenraTo.QuanevoData
{
    /// <summary>
    /// Interaction logic for StockReconciliation.xaml
    /// </summary>
    public partial class StockReconciliation : BaseControl, IBaseControl
    {
        /// <summary>
        /// Assigned only inside the using block in GridColumnGenerator, so the instance is disposed
        /// as soon as the columns are generated. Dispose sets the field back to null.
        /// </summary>
        private SearchBox generateCol;
        #region Declaration
        /// <summary>
        /// Client for the reconciliation, breakup and valuation calls. RefreshClick and both zoom
        /// handlers create a new client for each request and overwrite this reference. Each
        /// completion handler unsubscribes from whichever instance the field holds when it runs.
        /// </summary>
        QuanevoDataServiceClient loWeb = null;
        /// <summary>
        /// Report client used only on the "Window" print path. It is created in RefreshClick, and
        /// its completion handler builds and shows the StockValuationRPT report.
        /// </summary>
        MyServiceClient mWindowRep = null;
        /// <summary>
        /// Client that records the Excel export in option history. A new one is created on every
        /// export, and its completion handler only detaches itself.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Dialog window built by PrintClick to host usrPrintOption. It is closed from
        /// usrPrintOption_OkClickEvent, and dxBillPrint_Closed and Dispose both set it to null.
        /// </summary>
        BaseDXWindow dxBillPrint = null;
        /// <summary>
        /// Print-option control shown in dxBillPrint. Its OK event supplies _PrintOptionsSC and the
        /// sort choice that becomes tcReportOutput.
        /// </summary>
        BillPrintOption usrPrintOption = null;
        /// <summary>
        /// Starts as a new instance, so RefreshClick can read OutputIndex and cFileName before any
        /// print dialog without a null reference. usrPrintOption_OkClickEvent replaces it with the
        /// object that raised the event.
        /// </summary>
        PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        /// <summary>
        /// A new DXWindow is assigned here on each breakup completion and cleared in Dispose.
        /// </summary>
        DXWindow sRepWnd = null;
        /// <summary>
        /// Derived in usrPrintOption_OkClickEvent from OutputIndex and passed unchanged to
        /// getDosStockValuationAsync and getRptStockValuationAsync.
        /// </summary>
        int lnCopies = 0;
        /// <summary>
        /// These four fields are copied from the focused grid row by the double-click and F9
        /// handlers. The client, branch and scrip codes are sent to StockrecoBreakupAsync, while
        /// the client name is only stored.
        /// </summary>
        string tcClientcode = string.Empty;
        string tcClientname = string.Empty;
        string tcBranchcode = string.Empty;
        string tcScripcode = string.Empty;
        /// <summary>
        /// Set from dtxtPayinDate by each valuation branch of RefreshClick and sent to the service
        /// as the holding date. It keeps the last parsed value between calls.
        /// </summary>
        DateTime ldHoldingUpto;
        /// <summary>
        /// Mode key set once by the constructor and compared by exact, case-sensitive string
        /// equality in almost every method. Dispose sets it to null.
        /// </summary>
        string OptionType = string.Empty;
        /// <summary>
        /// These six strings form parallel pipe-separated lists: the n-th entry of each one
        /// describes the n-th grid column. GridColumnGenerator fills all six for the current mode
        /// and passes them together to SearchBox.Generate.
        /// </summary>
        string FieldHeader = string.Empty;
        string FieldName = string.Empty;
        string ColumnVisible = string.Empty;
        string ColumnWidth = string.Empty;
        /// <summary>
        /// Holds one type code per column, in the same order as FieldName. The codes used here are
        /// C, N2 and N3.
        /// </summary>
        string DataType = string.Empty;
        /// <summary>
        /// Holds one Y or N flag per column, in the same order as FieldName.
        /// </summary>
        string ColumnSummary = string.Empty;
        /// <summary>
        /// Set by ExcelClick to 1691, 1879 or 1882, which match the trailing digits of the
        /// option-type string, and passed to OptionHistoryAsync. It stays 0 if no mode matches.
        /// </summary>
        int lnUniqID;
        /// <summary>
        /// ExcelClick clears this at the start of every export and then puts it in the sheet header
        /// right after the pipe. With it empty, the text after the pipe starts with " Paying Date:"
        /// or " Holding Upto:".
        /// </summary>
        string lcFilter = string.Empty;
        /// <summary>
        /// Header text for the Excel sheet. ExcelClick builds it as the financial-year part, a
        /// pipe, and then the filter and date part.
        /// </summary>
        string sRepHdr = string.Empty;
        /// <summary>
        /// Message returned by ExportToExcel.ExportDataGrid. ExcelClick shows it only when it is
        /// not null or whitespace.
        /// </summary>
        string lcStr = string.Empty;
        /// <summary>
        /// Default file name ("DEVAL" or "DEVAL-S") that PrintClick writes into the dialog's
        /// filename box. It stays empty in the "brVallanWise1691" mode.
        /// </summary>
        string cFileName = string.Empty;
        /// <summary>
        /// Window title for the print dialog, set by PrintClick for the two valuation modes only.
        /// </summary>
        string _Title = string.Empty;
        string lcReportNo = string.Empty;
        /// <summary>
        /// Sort-key name ("ClientName", "ClientCode", "ScripName" or "ScripCode") taken from the
        /// print dialog. It is sent to both print-path service calls.
        /// </summary>
        string tcReportOutput = string.Empty;
        /// <summary>
        /// Label sent with the export to option history. It stays empty if no mode matches.
        /// </summary>
        string MenuName = string.Empty;
        /// <summary>
        /// Rows returned by the Stockreco call in the "brVallanWise1691" mode and bound to
        /// grdStockReco.
        /// </summary>
        List<StockRecoBenToDelSC> FillStockRecoBenToDelSC = null;
        /// <summary>
        /// Rows returned by getStockValuation for both valuation modes and bound to grdStockReco.
        /// </summary>
        List<StockViolationSC> FillStockViolation = null;
        /// <summary>
        /// Rows for the shortcut-key help grid, filled once by ShortCutBind.
        /// </summary>
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Holds only the most recent zoom control, because each breakup completion creates a new
        /// one and adds it as a tab. Dispose clears only this last instance.
        /// </summary>
        StockRecoDetailsZoom loStockRecoDetailsZoom = null;
        /// <summary>
        /// Rows of the latest breakup result, bound to the zoom control's grid.
        /// </summary>
        List<StockRecoZoom> ListStockRecoZoom = null;
        #endregion
        #region Contructor
        /// <summary>
        /// The order of calls matters. InitializeComponent must run before anything touches a named
        /// control, and OptionType must be set before ShortCutBind, LoadControls and
        /// GridColumnGenerator because each of them branches on it.
        /// </summary>
        public StockReconciliation(string tcOptionType)
        {
            this.InitializeComponent();
            OptionType = tcOptionType;
            ShortCutBind();
            // Sets navCrud as the base control's current action control, so toolbar actions are
            // routed through it.
            _CurrActionControl = this.navCrud;
            LoadControls();
            GridColumnGenerator();
            ButtonFuncCall();
            // The screen opens with Refresh enabled and Excel disabled. Excel becomes available
            // only after a completion handler or an error path calls BtnEnableDisable(true, true).
            BtnEnableDisable(true, false);
        }
        #endregion
        #region LoadControls
        /// <summary>
        /// Sets date-input visibility and defaults for the mode. Controls not touched here keep
        /// their initial state, and a mode matching neither branch changes nothing.
        /// </summary>
        private void LoadControls()
        {
            if (OptionType == "brVallanWise1691")
            {
                // In the "brVallanWise1691" mode all three pay-in date pickers are shown and the
                // haircut label is collapsed.
                lblAuctionPayinDate.Visibility = System.Windows.Visibility.Visible;
                lblCloseOutPayinDate.Visibility = System.Windows.Visibility.Visible;
                lblPayinDate.Visibility = System.Windows.Visibility.Visible;
                lblHairCut.Visibility = System.Windows.Visibility.Collapsed;
                CultureInfo culInfo = new CultureInfo("en-GB");
                {
                    // Today's date is formatted as dd/MM/yyyy and parsed back with en-GB rules,
                    // which gives today at midnight. The chained assignment gives the same value
                    // to all three pickers.
                    dtxtPayinDate.EditValue = dtxtAuctionPayinDate.EditValue = dtxtCloseOutPayinDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", culInfo);
                }
            }
            else if (OptionType == "brStockValua1879" || OptionType == "brStockValua1882")
            {
                // Only this branch turns on the Print button. PrintFunc is wired for every mode in
                // ButtonFuncCall, but PrintClick sets a file name and title only for the two
                // valuation modes.
                navCrud.ShowPrint = true;
                lblPayinDate.Visibility = System.Windows.Visibility.Visible;
                // The valuation modes reuse the pay-in date picker as the holding date.
                // RefreshClick reads the same dtxtPayinDate control for ldHoldingUpto.
                lblPayinDate.Label = "Holding Upto";
                CultureInfo culInfo = new CultureInfo("en-GB");
                {
                    // Defaults to today at midnight, produced by the same format-and-parse round
                    // trip as in the first branch.
                    dtxtPayinDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", culInfo);
                }
            }
        }
        #endregion
        #region GridColumn Generator
        /// <summary>
        /// Each mode fills the six parallel strings, and SearchBox.Generate then builds the columns
        /// of grdStockReco from them. The column collection is cleared first, so calling this again
        /// replaces the layout instead of adding to it.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                //Initialization of the Grid
                grdStockReco.Columns.Clear();
                // Every list here has fifteen entries. Taking the fourth entry of each list as an
                // example: "Security Name", CSCRIPNAME, Y, 200, C, N gives a visible text column
                // 200 wide with no summary.
                if (OptionType == "brVallanWise1691")
                {
                    FieldHeader = "Client Code|Client Name|Scrip Code|Security Name|Branch Code|Family Code|Terminal Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|To Deliver|Ben. Stocks|Difference";
                    // The zoom handlers look up columns by these names (CCLIENTCODE, CCLIENTNAME,
                    // CBRANCHCODE, CSCRIPCODE). Renaming any of them here breaks the breakup
                    // request.
                    FieldName = "CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|CBRANCHCODE|CFAMILYCODE|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|NTODELIVER|NBENSTOCKS|NDIFFERENCE";
                    // Branch Code and the seven entries after it are marked N. The zoom handlers
                    // still read CBRANCHCODE by name.
                    ColumnVisible = "Y|Y|Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y";
                    ColumnWidth = "100|250|100|200|100|100|100|100|100|100|100|100|100|100|100";
                    DataType = "C|C|C|C|C|C|C|C|C|C|C|C|N3|N3|N3";
                    // Only the last three entries, To Deliver, Ben. Stocks and Difference, are
                    // marked Y.
                    ColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y";
                }
                else if (OptionType == "brStockValua1879")
                {
                    // The header list is built from several string pieces. Each seam must contain
                    // exactly one pipe: a missing pipe merges two names into one entry, and a
                    // doubled pipe adds an empty entry that shifts every later column.
                    FieldHeader = "Client Code|Client Name|Branch Code|Family|Sub Family|Dealer|TeamLeader|Introducer Code|Relationship Code|Beneficiary A/c|" +
                        "Beneficiary Margin Stock|Beneficiary Non-Margin Stock|Ben. Stk. W Hcut|Ben. Margin Stk. W. Hcut|Ben Non-Margin Stk W.Hcut|" +
                        "Collateral (C)|Collateral (C) Before H.Cut|Collateral (D)|Collateral (D) Before H.Cut|Total Collateral|Total Collateral Before H.Cut|Approved Stocks|Approved Stocks Before H.Cut|Non-Approved Stocks|Approved Stocks Before H.Cut|Non-Approved NBFC Margin Stock|Non-Approved NBFC Non-Margin Stock|Non-Approved NBFC Margin Stock Before H.Cut|Approved NBFC Margin Stock Before H.Cut|Approved Margin Stock|Approved Non-Margin Stock|Non-Approved Margin Stock|Approved Margin Stock Before H.Cut|Approved Non-Margin Stock Before H.Cut|NBEL Margin Stock Value|NBEL Non-Margin Stock Value|NBEL Margin Stock Value Before H.Cut|NBEL Non-Margin Stock Value Before H.Cut|Non-Approved Non-Margin Stock|Non-Approved Non-Margin Stock Before H.Cut|Non-Approved Margin Stock|Non-Approved Non-Margin Stock|Non-Approved Margin Stock Before H.Cut|Non-Approved Margin Stock Before H.Cut|Non-Approved NBFC Margin Stock Before H.Cut" +
                        "|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|" +
                        "Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|" +
                        "Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name";
                    // Uses the same piece-by-piece layout as the headers. The code part ends with
                    // NNONAPPRHCUTNONNBFCMARSTKVAL, and the next piece starts with a pipe before
                    // Cfamilyname.
                    FieldName = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILY|CSUBFAMILY|CDEALER|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|NDEMATSTOCKVALUE|" +
                        "NDEMATMARSTOCKVALUE|NDEMATNONMARSTOCKVALUE|NDEMATHCUTSTOCKVALUE|NDEMATHCUTMARSTOCKVALUE|NDEMATNONMARHCUTSTOCKVALUE|" +
                        "NCASHCOLLAT|NCASHCOLLATHCUT|NDERCOLLAT|NDERCOLLATHCUT|NTOTCOLLAT|NTOTCOLLATHCUT|NDEMATMARSTOCKVALUE|NDEMATHCUTMARSTOCKVALUE|NDEMATNONMARSTOCKVALUE|NDEMATNONMARHCUTSTOCKVALUE|NDEMATNBFCNONAPPMARSTKVAL|NDEMATNBFCNONAPPRNONMARSTKVAL|NDEMATNONAPPHCUTNBFCMARSTKVAL|DEMATAPPNBFCHCUTMARSTOCKVALUE|NDEMATAPPROVEDMARSTOCKVALUE|NDEMATAPPROVEDNONMARSTOCKVALUE|NDEMATNONAPPROVEDMARSTOCKVALUE|NDEMATAPPHCUTMARSTOCKVALUE|NDEMATAPPRHCUTNONMARSTKVAL|NDEMATNBELMARSTOCKVALUE|NDEMATNBELNONMARSTOCKVALUE|NDEMATNBELHCUTMARSTOCKVALUE|NDEMATNBELNONMARHCUTSTOCKVALUE|NDEMATNONAPPRNONMARSTOCKVALUE|NDEMATNONAPPHCUTMARSTOCKVALUE|NDEMATNONAPPROVEDMARSTOCKVALUE1|NDEMATNONAPPRNONMARSTOCKVALUE1|NDEMATNONAPPHCUTMARSTOCKVALUE1|NDEMATNONAPPRHCUTNONMARSTKVAL|NNONAPPRHCUTNONNBFCMARSTKVAL" +
                        "|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|" +
                        "Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|" +
                        "Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|CROCODE|CRONAME|CZOCODE|CZONAME|CBRANCHNAME";
                    // The first group covers the client and value columns. The += piece, which
                    // starts with a pipe, adds N for every hierarchy column from Family Name to
                    // Branch Name.
                    ColumnVisible = "Y|Y|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    ColumnVisible += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    // The appended width group gives the last five hierarchy columns, from Region
                    // Code to Branch Name, a width of 80.
                    ColumnWidth = "100|250|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    ColumnWidth += "|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|80|80|80|80|80";
                    // The hierarchy columns appended here are all text.
                    DataType = "C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                    DataType += "|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                    // Unlike the other lists this is a single string. The tenth entry, Beneficiary
                    // A/c, is Y, the five entries after it are N, Y resumes from Collateral (C)
                    // through the value columns, and every hierarchy column is N.
                    ColumnSummary = "N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                else if (OptionType == "brStockValua1882")
                {
                    // The scrip mode has no client or hierarchy columns. It starts with Scrip Code
                    // and Scrip Name and then repeats the value columns of the client mode, with
                    // the same field names.
                    FieldHeader = "Scrip Code|Scrip Name|Beneficiary A/c|" +
                        "Beneficiary Margin Stock|Beneficiary Non-Margin Stock|Ben. Stk. W Hcut|Ben. Margin Stk. W. Hcut|Ben Non-Margin Stk W.Hcut|" +
                        "Collateral (C)|Collateral (C) Before H.Cut|Collateral (D)|Collateral (D) Before H.Cut|Total Collateral|Total Collateral Before H.Cut|Approved Stocks|Approved Stocks Before H.Cut|Non-Approved Stocks|Approved Stocks Before H.Cut|Non-Approved NBFC Margin Stock|Non-Approved NBFC Non-Margin Stock|Non-Approved NBFC Margin Stock Before H.Cut|Approved NBFC Margin Stock Before H.Cut|Approved Margin Stock|Approved Non-Margin Stock|Non-Approved Margin Stock|Approved Margin Stock Before H.Cut|Approved Non-Margin Stock Before H.Cut|NBEL Margin Stock Value|NBEL Non-Margin Stock Value|NBEL Margin Stock Value Before H.Cut|NBEL Non-Margin Stock Value Before H.Cut|Non-Approved Non-Margin Stock|Non-Approved Non-Margin Stock Before H.Cut|Non-Approved Margin Stock|Non-Approved Non-Margin Stock|Non-Approved Margin Stock Before H.Cut|Non-Approved Margin Stock Before H.Cut|Non-Approved NBFC Margin Stock Before H.Cut";
                    FieldName = "CSCRIPCODE|CSCRIPNAME|NDEMATSTOCKVALUE|" +
                        "NDEMATMARSTOCKVALUE|NDEMATNONMARSTOCKVALUE|NDEMATHCUTSTOCKVALUE|NDEMATHCUTMARSTOCKVALUE|NDEMATNONMARHCUTSTOCKVALUE|" +
                        "NCASHCOLLAT|NCASHCOLLATHCUT|NDERCOLLAT|NDERCOLLATHCUT|NTOTCOLLAT|NTOTCOLLATHCUT|NDEMATMARSTOCKVALUE|NDEMATHCUTMARSTOCKVALUE|NDEMATNONMARSTOCKVALUE|NDEMATNONMARHCUTSTOCKVALUE|NDEMATNBFCNONAPPMARSTKVAL|NDEMATNBFCNONAPPRNONMARSTKVAL|NDEMATNONAPPHCUTNBFCMARSTKVAL|DEMATAPPNBFCHCUTMARSTOCKVALUE|NDEMATAPPROVEDMARSTOCKVALUE|NDEMATAPPROVEDNONMARSTOCKVALUE|NDEMATNONAPPROVEDMARSTOCKVALUE|NDEMATAPPHCUTMARSTOCKVALUE|NDEMATAPPRHCUTNONMARSTKVAL|NDEMATNBELMARSTOCKVALUE|NDEMATNBELNONMARSTOCKVALUE|NDEMATNBELHCUTMARSTOCKVALUE|NDEMATNBELNONMARHCUTSTOCKVALUE|NDEMATNONAPPRNONMARSTOCKVALUE|NDEMATNONAPPHCUTMARSTOCKVALUE|NDEMATNONAPPROVEDMARSTOCKVALUE1|NDEMATNONAPPRNONMARSTOCKVALUE1|NDEMATNONAPPHCUTMARSTOCKVALUE1|NDEMATNONAPPRHCUTNONMARSTKVAL|NNONAPPRHCUTNONNBFCMARSTKVAL";
                    ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y||Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    ColumnWidth = "100|250|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    // The first two entries are text and every other entry is N2.
                    DataType = "C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                    // Follows the client-mode pattern shifted by two: Beneficiary A/c, the third
                    // entry, is Y, the next five are N, and Y resumes from Collateral (C).
                    ColumnSummary = "N|N|Y|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                }

                // The SearchBox exists only for this call and is disposed when the block exits.
                // The final argument is an empty string.
                using (generateCol = new SearchBox())
                {
                    //Initialization of the Grid
                    generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, grdStockReco, "");
                }
            }
            catch (Exception ex)
            {
                // Errors from building columns are shown in a message box, while most other
                // methods here write them to the error log.
                MessageHelper.Show(ex.Message);
            }
        }
        #endregion
        #region ButtonFuncCall
        /// <summary>
        /// Connects the toolbar buttons to this screen's methods. Every delegate returns true
        /// whatever the outcome, so the toolbar never sees a failure; for example, ExcelClick
        /// returns false when there is no data, but the delegate still returns true.
        /// </summary>
        private void ButtonFuncCall()
        {
            navCrud.RefreshFunc = delegate()
            {
                // "Refresh" is the only option that clears the grid first and the only one that
                // loads grid rows in the valuation modes.
                RefreshClick("Refresh");
                return true;
            };
            navCrud.ExportToExcelFunc = delegate()
            {
                ExcelClick();
                return true;
            };
            navCrud.InfoFunc = delegate()
            {
                InfoClick();
                return true;
            };
            navCrud.PrintFunc = delegate()
            {
                PrintClick();
                return true;
            };
        }
        #endregion

        #region Methods

        private void InfoClick()
        {
            // Setting ShowShortcutKeyInfo on the base control is the only action here. The rows it
            // lists come from ShortCutBind.
            this.ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Builds the shortcut help rows: STr1 is the action, STr2 the key and STr3 the
        /// description. The F9 zoom row is added only in the "brVallanWise1691" mode, the only mode
        /// where the F9 and double-click handlers do anything.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            if (OptionType == "brVallanWise1691")
            {
                lstShortcutInfo.Add(new tbllds() { STr1 = "Zoom Option", STr2 = "F9", STr3 = "Grid Dbl click + Zooming Opt" });
            }
            this.ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        /// <summary>
        /// Toggles only the Refresh and Excel buttons; the Print button is enabled directly by the
        /// print completion handlers. Exceptions are logged and not rethrown, so the error paths
        /// that call this still go on to restore the date pickers.
        /// </summary>
        private void BtnEnableDisable(bool Refresh, bool Excel)
        {
            try
            {
                this.navCrud.EnableButton(ButtonType.Refresh, Refresh);
                this.navCrud.EnableButton(ButtonType.Excel, Excel);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Exports the grid to Excel and records the action in option history. The guard checks
        /// only that ItemsSource is not null, so an empty bound list still goes through an export.
        /// </summary>
        private bool ExcelClick()
        {
            if (this.grdStockReco.ItemsSource != null)
            {
                IsLoading = true;
                // The grid's filter string is cleared before the grid is passed to ExportDataGrid.
                grdStockReco.FilterString = null;
                lcFilter = string.Empty;
                sRepHdr = string.Empty;
                lcStr = string.Empty;
                // A new history client is created for each export, so the handler attached below
                // is added once per client instance.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                if (OptionType == "brVallanWise1691")
                {
                    MenuName = "Settlement Wise Details - Stock Reconciliation (To Deliver = Ben. Stocks) Cross Verification - Excel Click";
                    lnUniqID = 1691;
                    // Worked example: with lcFilter empty, the header is the year text, then "|",
                    // then " Paying Date: " followed by the three pickers' display texts with
                    // their labels.
                    sRepHdr = "STOCK RECONCILIATION (TO DELIVER = BEN. STOCKS) CROSS VERIFICATION FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Paying Date: " + dtxtPayinDate.DisplayText + " Auction Paying Date: " + dtxtAuctionPayinDate.DisplayText + " Close-Out Paying Date: " + dtxtCloseOutPayinDate.DisplayText;
                    // The two pipe-separated lists and the version value are passed to
                    // ExportDataGrid unchanged. The returned message is kept in lcStr.
                    lcStr = ExportToExcel.ExportDataGrid(grdStockReco, "StockReco", "StockReco", sRepHdr, CurrentCompany.Telnofen, "Str2|Str55", "Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brStockValua1879")
                {
                    MenuName = "Settlement Wise Details - Stock Valuation - Client Wise Details - Excel Click";
                    lnUniqID = 1879;
                    // The valuation modes put the holding date and the haircut box's display text
                    // into the header in place of the three pay-in dates.
                    sRepHdr = "CLIENT WISE DEMAT STOCK VALUATION FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Holding Upto: " + this.dtxtPayinDate.DisplayText + " Hair Cut: " + this.ntxtHaircut.DisplayText;
                    lcStr = ExportToExcel.ExportDataGrid(grdStockReco, "ClStockVal", "ClStockVal", sRepHdr, CurrentCompany.Telnofen, "Str2|Str55", "Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                else if (OptionType == "brStockValua1882")
                {
                    MenuName = "Settlement Wise Details - Stock Valuation - Scrip Wise Details - Excel Click";
                    lnUniqID = 1882;
                    sRepHdr = "SCRIP WISE DEMAT STOCK VALUATION FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Holding Upto: " + this.dtxtPayinDate.DisplayText + " Hair Cut: " + this.ntxtHaircut.DisplayText;
                    lcStr = ExportToExcel.ExportDataGrid(grdStockReco, "ScripStockVal", "ScripStockVal", sRepHdr, CurrentCompany.Telnofen, "Str2|Str55", "Cyan|Yellow", AppResources.XLVersion, 0, null);
                }
                // The history call runs after the export, whether or not an export message is
                // shown, and nothing waits for its result.
                mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("QuanevoData", MenuName, lnUniqID, null);
                // A blank return value from ExportDataGrid shows no message.
                if (!string.IsNullOrWhiteSpace(lcStr))
                {
                    MessageHelper.Show(lcStr, "Export Done", dtxtPayinDate);
                }
                // IsLoading is reset only on this normal path. Nothing inside the method catches
                // exceptions.
                IsLoading = false;
                return true;
            }
            else
            {
                MessageHelper.Show("Data does not exist to Export", "No Data", dtxtPayinDate);
                return false;
            }
        }

        /// <summary>
        /// Sends the data request for the mode. tcOption is "Refresh", "Print" or "Window". In the
        /// "brVallanWise1691" mode tcOption only decides whether the grid is cleared first, and the
        /// same Stockreco request is sent every time.
        /// </summary>
        private void RefreshClick(string tcOption)
        {
            try
            {
                IsLoading = true;
                if (tcOption == "Refresh")
                {
                    // Only "Refresh" clears the grid, so the current rows stay on screen while a
                    // Print or Window report is being produced.
                    grdStockReco.ItemsSource = null;
                }
                // Buttons and date pickers stay disabled until a completion handler, the
                // start-date check or the catch block below turns them back on.
                BtnEnableDisable(false, false);
                EnableDisable(false);
                // A new client is created for every request and replaces the previous reference in
                // loWeb.
                loWeb = ServiceFactory.CreateQuanevoDataClient();
                if (OptionType == "brVallanWise1691")
                {
                    // Each picker's display text goes through Helper.year4Dig and is then parsed
                    // strictly as dd/MM/yyyy. Text that does not match throws, and the catch block
                    // below handles it.
                    DateTime FldtPayinDate = DateTime.ParseExact(Helper.year4Dig(dtxtPayinDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    DateTime FldtAuctionPayinDate = DateTime.ParseExact(Helper.year4Dig(dtxtAuctionPayinDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    DateTime FldtCloseOutPayinDate = DateTime.ParseExact(Helper.year4Dig(dtxtCloseOutPayinDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    // The company start and end dates are parsed from CurrentCompany strings in
                    // the same strict format. Only the start date is used as a bound below.
                    DateTime lsStartdate = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    DateTime leEnddate = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    // Both values are midnight dates, so a pay-in date one day before the start
                    // date gives Days = 1 and is rejected, while the start date itself gives 0 and
                    // passes. Only the pay-in date is checked; the auction and close-out dates are
                    // not.
                    if ((lsStartdate - FldtPayinDate).Days > 0)
                    {
                        MessageHelper.Show("From Date can not be Less than Setup Date");
                        IsLoading = false;
                        EnableDisable(true);
                        BtnEnableDisable(true, true);
                        return;
                    }
                    // The completion handler is attached before the asynchronous call starts, so
                    // the completion cannot arrive before the handler is in place.
                    loWeb.StockrecoCompleted += new EventHandler<StockrecoCompletedEventArgs>(loWeb_StockrecoCompleted);
                    loWeb.StockrecoAsync(FldtPayinDate, 1, FldtAuctionPayinDate, FldtCloseOutPayinDate, null);
                }
                else if (OptionType == "brStockValua1879" || OptionType == "brStockValua1882")
                {
                    if (tcOption == "Refresh")
                    {
                        // locopt is 1 for "brStockValua1879" and becomes 2 for "brStockValua1882".
                        // All three valuation branches use the same mapping.
                        int locopt = 1;
                        // The format is chosen from the length of the raw display text, before
                        // Helper.year4Dig is applied: exactly 8 characters means dd/MM/yy, and any
                        // other length means dd/MM/yyyy.
                        if (dtxtPayinDate.DisplayText.Length == 8)
                        {
                            ldHoldingUpto = DateTime.ParseExact(Helper.year4Dig(dtxtPayinDate.DisplayText), "dd/MM/yy", new System.Globalization.CultureInfo("en-GB"));
                        }
                        else
                        {
                            ldHoldingUpto = DateTime.ParseExact(Helper.year4Dig(dtxtPayinDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        }
                        if (OptionType == "brStockValua1882")
                            locopt = 2;
                        // The loaded rows are bound by loWeb_getStockValuationCompleted.
                        loWeb.getStockValuationCompleted += new EventHandler<getStockValuationCompletedEventArgs>(loWeb_getStockValuationCompleted);
                        loWeb.getStockValuationAsync(locopt, ldHoldingUpto, null);
                    }
                    else if (tcOption == "Print")
                    {
                        int locopt = 1;
                        if (dtxtPayinDate.DisplayText.Length == 8)
                        {
                            // Unlike the Refresh and Window branches, this branch parses the raw
                            // display text without passing it through Helper.year4Dig.
                            ldHoldingUpto = DateTime.ParseExact(dtxtPayinDate.DisplayText, "dd/MM/yy", new System.Globalization.CultureInfo("en-GB"));
                        }
                        else
                        {
                            ldHoldingUpto = DateTime.ParseExact(dtxtPayinDate.DisplayText, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        }
                        if (OptionType == "brStockValua1882")
                            locopt = 2;
                        loWeb.getDosStockValuationCompleted += new EventHandler<getDosStockValuationCompletedEventArgs>(loWeb_getDosStockValuationCompleted);
                        // Output index, copy count, file name and sort key all come from
                        // usrPrintOption_OkClickEvent, which sets them just before it calls this
                        // method.
                        loWeb.getDosStockValuationAsync(locopt, ldHoldingUpto, _PrintOptionsSC.OutputIndex, lnCopies, _PrintOptionsSC.cFileName, OptionType, tcReportOutput, null);
                    }
                    else if (tcOption == "Window")
                    {
                        int locopt = 1;
                        if (dtxtPayinDate.DisplayText.Length == 8)
                        {
                            ldHoldingUpto = DateTime.ParseExact(Helper.year4Dig(dtxtPayinDate.DisplayText), "dd/MM/yy", new System.Globalization.CultureInfo("en-GB"));
                        }
                        else
                        {
                            ldHoldingUpto = DateTime.ParseExact(Helper.year4Dig(dtxtPayinDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        }
                        if (OptionType == "brStockValua1882")
                            locopt = 2;
                        // The Window path uses a separate report client, created fresh for each
                        // call. Its result is rendered by
                        // mWindowRep_getRptStockValuationCompleted.
                        mWindowRep = ServiceFactory.CreateMyReportsClient();
                        mWindowRep.getRptStockValuationCompleted += new EventHandler<getRptStockValuationCompletedEventArgs>(mWindowRep_getRptStockValuationCompleted);
                        mWindowRep.getRptStockValuationAsync(locopt, ldHoldingUpto, _PrintOptionsSC.OutputIndex, lnCopies, _PrintOptionsSC.cFileName, OptionType, tcReportOutput, null);
                    }
                }
            }
            catch (Exception ex)
            {
                // If a date fails to parse, no request is sent. The date inputs are re-enabled
                // here, together with the Refresh and Excel buttons.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
                IsLoading = false;
                EnableDisable(true);
                BtnEnableDisable(true, true);
            }
        }

        /// <summary>
        /// Builds and shows the modal print-options dialog. The file name and title are set only
        /// for the two valuation modes; in any other mode the file name is empty and the title
        /// keeps its previous value.
        /// </summary>
        private void PrintClick()
        {
            cFileName = string.Empty;
            if (OptionType == "brStockValua1879")
            {
                _Title = "Client Demat Stock Valuation";
                cFileName = "DEVAL";
            }
            else if (OptionType == "brStockValua1882")
            {
                _Title = "Scrip Demat Stock Valuation";
                cFileName = "DEVAL-S";
            }
            // BillPrintOption is constructed with a single-space argument.
            usrPrintOption = new BillPrintOption(" ");
            usrPrintOption.Loaded += delegate
            {
                // Output entries whose CValueMember equals the PDF or Email enum name are removed.
                // Because the list is filtered first, SelectedIndex 2 is the third remaining
                // entry, which is not necessarily the enum member with value 2.
                usrPrintOption.ccboOutput.ItemsSource = (usrPrintOption.Resources["ComboFill"] as PrintComboSC).PrintOutputSC.Select(Y => Y).Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString() && Z.CValueMember != PrintOutputSC.Email.ToString()).ToList();
                usrPrintOption.ccboOutput.SelectedIndex = 2;
                usrPrintOption.ccboOutput.Focus();
            };
            // Hides the client and company groups and the ascend label in the dialog.
            usrPrintOption.lytGrpClient.Visibility = System.Windows.Visibility.Collapsed;
            usrPrintOption.lytGrpCompany.Visibility = System.Windows.Visibility.Collapsed;
            usrPrintOption.lblAscend.Visibility = System.Windows.Visibility.Collapsed;
            usrPrintOption.ctxtFilename.Text = cFileName;
            // The OK event drives the rest of printing: usrPrintOption_OkClickEvent reads the
            // choices, starts the report request and closes this window.
            usrPrintOption.OkClickEvent += new EventHandler(usrPrintOption_OkClickEvent);
            dxBillPrint = new BaseDXWindow()
            {
                _CurrActionControl = usrPrintOption.navPrintOk,
                Title = _Title,
                Content = usrPrintOption,
            };
            dxBillPrint.IsSizable = false;
            // ShowDialog is modal and returns only after the window has closed, either through
            // usrPrintOption_OkClickEvent or by the user.
            dxBillPrint.ShowDialog();
            dxBillPrint.Closed += new EventHandler(dxBillPrint_Closed);
        }

        /// <summary>
        /// Turns the three date pickers on or off together. The haircut box is not affected.
        /// </summary>
        private void EnableDisable(bool p_Opt)
        {
            dtxtPayinDate.IsEnabled = p_Opt;
            dtxtAuctionPayinDate.IsEnabled = p_Opt;
            dtxtCloseOutPayinDate.IsEnabled = p_Opt;
        }
        
        /// <summary>
        /// Only the "brVallanWise1691" mode responds. It reads the focused row and requests that
        /// row's breakup for the zoom tab. grdStockReco_KeyUp repeats this logic for F9, so any
        /// change here must be made in both places.
        /// </summary>
        void grvwStockReco_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            try
            {
                if (OptionType == "brVallanWise1691")
                {
                    // The second argument of StockrecoBreakupAsync is fixed at 1.
                    int lcBenOrDpOpt = 1;
                    IsLoading = true;
                    BtnEnableDisable(false, false);
                    EnableDisable(false);
                    // The dates are parsed before the row check, so an unreadable date fails even
                    // when no row is focused, and the catch block turns the controls back on.
                    DateTime FldtPayinDate = DateTime.ParseExact(Helper.year4Dig(dtxtPayinDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    DateTime FldtAuctionPayinDate = DateTime.ParseExact(Helper.year4Dig(dtxtAuctionPayinDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    DateTime FldtCloseOutPayinDate = DateTime.ParseExact(Helper.year4Dig(dtxtCloseOutPayinDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    DateTime lsStartdate = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    DateTime leEnddate = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                    // A row with no client code, such as when no data row is focused, is ignored,
                    // and the loading state set above is cleared.
                    if (grdStockReco.GetCellValue(grdStockReco.View.FocusedRowHandle, grdStockReco.Columns["CCLIENTCODE"]) != null)
                    {
                        // Only the client code is checked for null. A null client name, branch
                        // code or scrip code throws on ToString, and the catch block below handles
                        // it.
                        tcClientcode = grdStockReco.GetCellValue(grdStockReco.View.FocusedRowHandle, grdStockReco.Columns["CCLIENTCODE"]).ToString();
                        tcClientname = grdStockReco.GetCellValue(grdStockReco.View.FocusedRowHandle, grdStockReco.Columns["CCLIENTNAME"]).ToString();
                        tcBranchcode = grdStockReco.GetCellValue(grdStockReco.View.FocusedRowHandle, grdStockReco.Columns["CBRANCHCODE"]).ToString();
                        tcScripcode = grdStockReco.GetCellValue(grdStockReco.View.FocusedRowHandle, grdStockReco.Columns["CSCRIPCODE"]).ToString();
                        // Uses the same start-date rule as RefreshClick: a pay-in date earlier
                        // than the company start date stops the request and turns the controls
                        // back on.
                        if ((lsStartdate - FldtPayinDate).Days > 0)
                        {
                            MessageHelper.Show("From Date can not be Less than Setup Date");
                            IsLoading = false;
                            EnableDisable(true);
                            BtnEnableDisable(true, true);
                            return;
                        }
                        // A new client is created for each zoom. Its completion adds a new tab.
                        loWeb = ServiceFactory.CreateQuanevoDataClient();
                        loWeb.StockrecoBreakupCompleted += new EventHandler<StockrecoBreakupCompletedEventArgs>(loWeb_StockrecoBreakupCompleted);
                        loWeb.StockrecoBreakupAsync(FldtPayinDate, lcBenOrDpOpt, tcClientcode, tcBranchcode, tcScripcode, FldtAuctionPayinDate, FldtCloseOutPayinDate, null);
                    }
                    else
                    {
                        IsLoading = false;
                        BtnEnableDisable(true, true);
                        EnableDisable(true);
                    }
                }
            }
            catch (Exception ex)
            {
                // On any failure the loading state is cleared and the buttons and pickers are
                // turned back on, so the screen is never left locked.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
                IsLoading = false;
                BtnEnableDisable(true, true);
                EnableDisable(true);
            }
        }
        /// <summary>
        /// The dialog raises this event with its options object as the sender, and the cast depends
        /// on that. The handler sets the copy count and sort key, sends the request, and then
        /// closes the dialog.
        /// </summary>
        private void usrPrintOption_OkClickEvent(object sender, System.EventArgs e)
        {
            _PrintOptionsSC = (PrintOptionsSC)sender;
            // Worked values: OutputIndex 0 gives 0 copies, 1 gives 1, and 2 or any higher index
            // gives 1.
            lnCopies = (_PrintOptionsSC.OutputIndex == 0 || _PrintOptionsSC.OutputIndex == 1) ? Convert.ToInt32(_PrintOptionsSC.OutputIndex) : 1;
            // The "brStockValua1879" mode sorts by client, and every other mode sorts by scrip. A
            // checked rdAlpha picks the name key; otherwise the code key is used.
            if (OptionType == "brStockValua1879")
            {
                if (usrPrintOption.rdAlpha.IsChecked == true)
                {
                    tcReportOutput = "ClientName";
                }
                else
                {
                    tcReportOutput = "ClientCode";
                }
            }
            else
            {
                if (usrPrintOption.rdAlpha.IsChecked == true)
                {
                    tcReportOutput = "ScripName";
                }
                else
                {
                    tcReportOutput = "ScripCode";
                }
            }
            // OutputIndex 2 goes to the "Window" report path. Every other index goes to the
            // "Print" path, which getDosStockValuation handles.
            if (_PrintOptionsSC.OutputIndex != 2)
                RefreshClick("Print");
            else
                RefreshClick("Window");

            // usrPrintOption is set to null and the window's content removed before Close, so
            // Dispose no longer reaches this dialog control.
            usrPrintOption = null;
            dxBillPrint.Content = null;
            dxBillPrint.Close();
        }
        /// <summary>
        /// Drops the reference when the print window closes.
        /// </summary>
        private void dxBillPrint_Closed(object sender, EventArgs e)
        {
            dxBillPrint = null;
        }
        /// <summary>
        /// Only F9 is handled, and only in the "brVallanWise1691" mode. It repeats the double-click
        /// zoom logic step for step.
        /// </summary>
        private void grdStockReco_KeyUp(object sender, KeyEventArgs e)
        {
            if (e.Key.Equals(Key.F9))
            {
                try
                {
                    if (OptionType == "brVallanWise1691")
                    {
                        int lcBenOrDpOpt = 1;
                        IsLoading = true;
                        BtnEnableDisable(false, false);
                        EnableDisable(false);
                        DateTime FldtPayinDate = DateTime.ParseExact(Helper.year4Dig(dtxtPayinDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        DateTime FldtAuctionPayinDate = DateTime.ParseExact(Helper.year4Dig(dtxtAuctionPayinDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        DateTime FldtCloseOutPayinDate = DateTime.ParseExact(Helper.year4Dig(dtxtCloseOutPayinDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        DateTime lsStartdate = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        DateTime leEnddate = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                        // A focused position with no client code is ignored, and the loading state
                        // set above is cleared.
                        if (grdStockReco.GetCellValue(grdStockReco.View.FocusedRowHandle, grdStockReco.Columns["CCLIENTCODE"]) != null)
                        {
                            tcClientcode = grdStockReco.GetCellValue(grdStockReco.View.FocusedRowHandle, grdStockReco.Columns["CCLIENTCODE"]).ToString();
                            tcClientname = grdStockReco.GetCellValue(grdStockReco.View.FocusedRowHandle, grdStockReco.Columns["CCLIENTNAME"]).ToString();
                            tcBranchcode = grdStockReco.GetCellValue(grdStockReco.View.FocusedRowHandle, grdStockReco.Columns["CBRANCHCODE"]).ToString();
                            tcScripcode = grdStockReco.GetCellValue(grdStockReco.View.FocusedRowHandle, grdStockReco.Columns["CSCRIPCODE"]).ToString();
                            if ((lsStartdate - FldtPayinDate).Days > 0)
                            {
                                MessageHelper.Show("From Date can not be Less than Setup Date");
                                IsLoading = false;
                                EnableDisable(true);
                                BtnEnableDisable(true, true);
                                return;
                            }
                            loWeb = ServiceFactory.CreateQuanevoDataClient();
                            loWeb.StockrecoBreakupCompleted += new EventHandler<StockrecoBreakupCompletedEventArgs>(loWeb_StockrecoBreakupCompleted);
                            loWeb.StockrecoBreakupAsync(FldtPayinDate, lcBenOrDpOpt, tcClientcode, tcBranchcode, tcScripcode, FldtAuctionPayinDate, FldtCloseOutPayinDate, null);
                        }
                        else
                        {
                            IsLoading = false;
                            BtnEnableDisable(true, true);
                            EnableDisable(true);
                        }
                    }
                }
                catch (Exception ex)
                {
                    // On any failure the loading state is cleared and the buttons and pickers are
                    // turned back on.
                    LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
                    IsLoading = false;
                    BtnEnableDisable(true, true);
                    EnableDisable(true);
                }
            }
        }
        /// <summary>
        /// Focus on the output combo is deferred through DelayedExecute instead of being set
        /// directly. The handler reads usrPrintOption, which usrPrintOption_OkClickEvent sets to
        /// null.
        /// </summary>
        private void dxBillPrint_Opened(object sender, EventArgs e)
        {
            this.DelayedExecute(() =>
            {
                this.usrPrintOption.ccboOutput.Focus();
            });
        }
        #endregion
        #region Events
        /// <summary>
        /// The handler only detaches itself. Nothing reads the result of the history call.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }
        /// <summary>
        /// Each completion detaches itself, turns the controls back on and creates a new zoom
        /// control. On success it binds the breakup rows and adds a tab titled with TitleHint
        /// followed by " - Zoom Window", so repeated zooms open one tab each.
        /// </summary>
        void loWeb_StockrecoBreakupCompleted(object sender, StockrecoBreakupCompletedEventArgs e)
        {
            loWeb.StockrecoBreakupCompleted -= new EventHandler<StockrecoBreakupCompletedEventArgs>(loWeb_StockrecoBreakupCompleted);
            IsLoading = false;
            BtnEnableDisable(true, true);
            EnableDisable(true);
            sRepWnd = new DXWindow();
            loStockRecoDetailsZoom = new StockRecoDetailsZoom();
            ListStockRecoZoom = new List<StockRecoZoom>();
            // The && short-circuits: DeCompressor.Execute, which fills the list through its out
            // argument, runs only when ErrorHandle returns true. When either returns false, no tab
            // is added.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out ListStockRecoZoom, true, "", ""))
            {
                loStockRecoDetailsZoom.grdStockRecoZoom.ItemsSource = ListStockRecoZoom;
                this.AddTabItem(loStockRecoDetailsZoom, string.Format("{0} - Zoom Window", this.TitleHint));
            }
        }
        /// <summary>
        /// The handler turns the controls back on before checking for errors, so the Excel button
        /// becomes enabled even when the load failed.
        /// </summary>
        void loWeb_StockrecoCompleted(object sender, StockrecoCompletedEventArgs e)
        {
            loWeb.StockrecoCompleted -= new EventHandler<StockrecoCompletedEventArgs>(loWeb_StockrecoCompleted);
            IsLoading = false;
            BtnEnableDisable(true, true);
            EnableDisable(true);
            FillStockRecoBenToDelSC = new List<StockRecoBenToDelSC>();
            // If ErrorHandle or Execute returns false, the grid keeps the null source that the
            // "Refresh" path set, and a later Excel click then reports that there is no data.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out FillStockRecoBenToDelSC, true, "", ""))
            {
                grdStockReco.ItemsSource = FillStockRecoBenToDelSC;
                // The tooltip is set only after a successful load in the reconciliation mode, the
                // only mode that handles double-click.
                ToolTipService.SetToolTip(grvwStockReco, "Double Click to Zoom Details");
            }
        }
        /// <summary>
        /// The grid is cleared before the error check, so a failed valuation load leaves it empty.
        /// </summary>
        void loWeb_getStockValuationCompleted(object sender, getStockValuationCompletedEventArgs e)
        {
            loWeb.getStockValuationCompleted -= new EventHandler<getStockValuationCompletedEventArgs>(loWeb_getStockValuationCompleted);
            this.grdStockReco.ItemsSource = null;
            IsLoading = false;
            BtnEnableDisable(true, true);
            EnableDisable(true);
            FillStockViolation = new List<StockViolationSC>();
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out FillStockViolation, true, "", ""))
            {
                this.grdStockReco.ItemsSource = FillStockViolation;
            }
        }
        /// <summary>
        /// Handles the Print path. Unlike the grid loads, this also enables the Print button. A
        /// null result shows the no-data message; otherwise the zipped output goes to PrintFactory
        /// in the mode that matches OutputIndex.
        /// </summary>
        void loWeb_getDosStockValuationCompleted(object sender, getDosStockValuationCompletedEventArgs e)
        {
            loWeb.getDosStockValuationCompleted -= new EventHandler<getDosStockValuationCompletedEventArgs>(loWeb_getDosStockValuationCompleted);
            try
            {
                // The controls are turned back on first, so they are usable whatever branch
                // follows.
                IsLoading = false;
                EnableDisable(true);
                navCrud.EnableButton(ButtonType.Refresh, true);
                navCrud.EnableButton(ButtonType.Print, true);
                navCrud.EnableButton(ButtonType.Excel, true);
                if (e.Result != null)
                {
                    if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                    {
                        // Only the Printer, File and Dos Preview indexes produce output here. Any
                        // other index does nothing after a successful call.
                        if (_PrintOptionsSC.OutputIndex == (int)PrintOutputSC.Printer)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, (int)PrintFactory.ePrintMode.PrintDirect);
                        }
                        else if (_PrintOptionsSC.OutputIndex == (int)PrintOutputSC.File)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, (int)PrintFactory.ePrintMode.DosFile);
                        }
                        else if (_PrintOptionsSC.OutputIndex == (int)PrintOutputSC.DosPreview)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, (int)PrintFactory.ePrintMode.DosPreview);
                        }
                    }
                }
                else
                {
                    MessageHelper.Show("No Data Exist for the Code Selected by You", "Incorrect Data Input");
                }
            }
            catch (Exception ex)
            {
                // The catch turns the pickers back on and clears the loading state. The buttons
                // were already enabled at the top of the try block.
                EnableDisable(true);
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Handles the Window path. It unzips the returned report data and fills the report's
        /// parameters, and constructing ReportModel displays the report. An error is shown in a
        /// message box and no report is built.
        /// </summary>
        void mWindowRep_getRptStockValuationCompleted(object sender, getRptStockValuationCompletedEventArgs e)
        {
            mWindowRep.getRptStockValuationCompleted -= new EventHandler<getRptStockValuationCompletedEventArgs>(mWindowRep_getRptStockValuationCompleted);
            try
            {
                IsLoading = false;
                EnableDisable(true);
                navCrud.EnableButton(ButtonType.Refresh, true);
                navCrud.EnableButton(ButtonType.Print, true);
                navCrud.EnableButton(ButtonType.Excel, true);
                if (e.Error != null)
                    MessageHelper.Show(e.Error);
                else
                {
                    string tcOutputType = e.p_OutputType + "," + OptionType;
                    // Extracts the returned zip with the ".xml" extension argument. The report
                    // then receives the zip name through the cRptZipFileName parameter.
                    DeCompressor.UnZipFile(e.Result, ".xml", false);
                    StockValuationRPT loStockRPT = new StockValuationRPT();
                    String pcTransactionDate = "Holding Upto : ";
                    // The date line comes from the picker's EditValue, converted with ToLocalTime
                    // and formatted as a short date, followed by the haircut box's text.
                    pcTransactionDate += Convert.ToDateTime(dtxtPayinDate.EditValue).ToLocalTime().ToShortDateString() + " Hair Cut : " + ntxtHaircut.Text;
                    // The client headings are the defaults. Only "brStockValua1882" switches the
                    // headings and the report title to scrip.
                    string pcHd1 = "Client Code";
                    string pcHd2 = "Client Name";
                    string ReportHeader = "CLIENT WISE DEMAT STOCK VALUATION";
                    if (OptionType == "brStockValua1882")
                    {
                        ReportHeader = "SCRIP WISE DEMAT STOCK VALUATION";
                        pcHd1 = "Scrip Code";
                        pcHd2 = "Scrip Name";
                    }
                    // Replace removes every ".zip" in the name, not just a trailing one. For
                    // example, "name.zip" becomes "name".
                    loStockRPT.Parameters["cRptZipFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                    loStockRPT.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                    loStockRPT.Parameters["pcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    loStockRPT.Parameters["pcCompanyAdd"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                    loStockRPT.Parameters["pcTransactionDate"].Value = pcTransactionDate;
                    loStockRPT.Parameters["ReportHeader"].Value = ReportHeader;
                    loStockRPT.Parameters["hdCode"].Value = pcHd1;
                    loStockRPT.Parameters["hdName"].Value = pcHd2;
                    // Constructing ReportModel is the display step. The instance is not kept in
                    // any field.
                    ReportModel _Rpt = new ReportModel(loStockRPT, this, null, true);
                }
            }
            catch (Exception ex)
            {
                EnableDisable(true);
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region IBaseControl Members

        /// <summary>
        /// Returns the screen title for the mode. As a side effect it renames the first tab, which
        /// requires TabControl to have at least one item and that item to be a DXTabItem. An
        /// unmatched mode returns an empty string and leaves the header unchanged.
        /// </summary>
        public string GetTitle()
        {
            string tcTitle = string.Empty;
            if (OptionType == "brVallanWise1691")
            {
                tcTitle = "Stock Reconciliation (To Deliver = Ben. Stocks) Cross Verification";
                (this.TabControl.Items[0] as DXTabItem).Header = "Stock Reconciliation (To Deliver = Ben. Stocks) Cross Verification - Main Window";
            }
            else if (OptionType == "brStockValua1879")
            {
                tcTitle = "Client Wise Details";
                (this.TabControl.Items[0] as DXTabItem).Header = "Client Demat Stock Valuation - Main Window";
            }
            else if (OptionType == "brStockValua1882")
            {
                tcTitle = "Scrip Wise Details";
                (this.TabControl.Items[0] as DXTabItem).Header = "Scrip Demat Stock Valuation - Main Window";
            }
            return tcTitle;
        }

        /// <summary>
        /// Returns the pay-in date picker, which is visible in all three modes.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return this.dtxtPayinDate; }
        }

        /// <summary>
        /// Aborts any open service clients, detaches event handlers, and drops lists, strings and
        /// named controls. After this, every method that touches a named control would hit a null
        /// reference, so the instance must not be used again.
        /// </summary>
        public void Dispose()
        {
            if (loWeb != null)
            {
                // Each client is aborted first and then unsubscribed. A client that was never
                // created is skipped.
                loWeb.Abort();
                loWeb.StockrecoBreakupCompleted -= new EventHandler<StockrecoBreakupCompletedEventArgs>(loWeb_StockrecoBreakupCompleted);
                loWeb.StockrecoCompleted -= new EventHandler<StockrecoCompletedEventArgs>(loWeb_StockrecoCompleted);
                loWeb.getStockValuationCompleted -= new EventHandler<getStockValuationCompletedEventArgs>(loWeb_getStockValuationCompleted);
                loWeb.getDosStockValuationCompleted -= new EventHandler<getDosStockValuationCompletedEventArgs>(loWeb_getDosStockValuationCompleted);
                loWeb = null;
            }
            if (mWindowRep != null)
            {
                mWindowRep.Abort();
                mWindowRep.getRptStockValuationCompleted -= new EventHandler<getRptStockValuationCompletedEventArgs>(mWindowRep_getRptStockValuationCompleted);
                mWindowRep = null;
            }
            if(mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
            // Removing a handler that is not attached has no effect, so these removals do not
            // depend on where the handlers were first attached.
            grvwStockReco.RowDoubleClick -= new RowDoubleClickEventHandler(grvwStockReco_RowDoubleClick);
            // Non-null only while a print dialog is open, since usrPrintOption_OkClickEvent sets
            // it to null after OK.
            if (usrPrintOption != null)
            {
                usrPrintOption.ccboOutput.ItemsSource = null;
                usrPrintOption.OkClickEvent -= new EventHandler(usrPrintOption_OkClickEvent);
            }
            if (dxBillPrint != null)
            {
                dxBillPrint.Closed -= new EventHandler(dxBillPrint_Closed);
            }
            grdStockReco.KeyUp -= new KeyEventHandler(grdStockReco_KeyUp);
            FillStockRecoBenToDelSC = null;
            FillStockViolation = null;
            lstShortcutInfo = null;
            ListStockRecoZoom = null;
            grdStockReco.ItemsSource = null;
            tcClientcode = null;
            tcClientname = null;
            tcBranchcode = null;
            tcScripcode = null;
            // Once OptionType is null, no mode branch matches any more.
            OptionType = null;
            FieldHeader = null;
            FieldName = null;
            ColumnVisible = null;
            ColumnWidth = null;
            DataType = null;
            ColumnSummary = null;
            lcFilter = null;
            sRepHdr = null;
            lcStr = null;
            cFileName = null;
            _Title = null;
            lcReportNo = null;
            tcReportOutput = null;
            dxBillPrint = null;
            usrPrintOption = null;
            _PrintOptionsSC = null;
            generateCol = null;
            sRepWnd = null;
            // Only the most recent zoom control is held, so only that one is cleared here.
            if (loStockRecoDetailsZoom != null)
            {
                loStockRecoDetailsZoom.grdStockRecoZoom.ItemsSource = null;
                loStockRecoDetailsZoom.Content = null;
                loStockRecoDetailsZoom = null;
            }
            // Drops the references to every named control and then clears the content.
            this.Layoutroot = null;
            this.DataContext = null;
            this.lyoutTop = null;
            this.lblPayinDate = null;
            this.dtxtPayinDate = null;
            this.lblAuctionPayinDate = null;
            this.dtxtAuctionPayinDate = null;
            this.lblCloseOutPayinDate = null;
            this.dtxtCloseOutPayinDate = null;
            this.lblHairCut = null;
            this.ntxtHaircut = null;
            this.navCrud = null;
            this._CurrActionControl = null;
            this.lyoutGrid = null;
            this.grdStockReco = null;
            this.grvwStockReco = null;
            this.Content = null;
        }
        #endregion
        #region Model
        /// <summary>
        /// Property bag in which each public property reads and writes its own private field, with
        /// no validation or change notification. Unset string properties are null, and unset
        /// DateTime properties hold DateTime.MinValue.
        /// </summary>
        public class tblStockReco
        {
            string mcCustrefid;
            public string cCustrefid
            {
                get { return mcCustrefid; }
                set { mcCustrefid = value; }
            }
            string mcCustuniqueid;
            public string cCustuniqueid
            {
                get { return mcCustuniqueid; }
                set { mcCustuniqueid = value; }
            }
            string mAccountowned;
            public string Accountowned
            {
                get { return mAccountowned; }
                set { mAccountowned = value; }
            }
            string mAccountproxy;
            public string Accountproxy
            {
                get { return mAccountproxy; }
                set { mAccountproxy = value; }
            }
            string mCusttypecode;
            public string Custtypecode
            {
                get { return mCusttypecode; }
                set { mCusttypecode = value; }
            }
            string mCountoforigin;
            public string Countoforigin
            {
                get { return mCountoforigin; }
                set { mCountoforigin = value; }
            }
            /// <summary>
            /// The three DateTime properties starting here are value types, so they can never be
            /// null, and an unset one reads as DateTime.MinValue.
            /// </summary>
            DateTime mdDateofbirth;
            public DateTime dDateofbirth
            {
                get { return mdDateofbirth; }
                set { mdDateofbirth = value; }
            }
            DateTime mAcquisitiondate;
            public DateTime Acquisitiondate
            {
                get { return mAcquisitiondate; }
                set { mAcquisitiondate = value; }
            }
            DateTime mCancelleddate;
            public DateTime Cancelleddate
            {
                get { return mCancelleddate; }
                set { mCancelleddate = value; }
            }
            string mLWindflag;
            public string LWindflag
            {
                get { return mLWindflag; }
                set { mLWindflag = value; }
            }
            string mcFirstname;
            public string cFirstname
            {
                get { return mcFirstname; }
                set { mcFirstname = value; }
            }
            string mcLastname;
            public string cLastname
            {
                get { return mcLastname; }
                set { mcLastname = value; }
            }
            string mInitials;
            public string Initials
            {
                get { return mInitials; }
                set { mInitials = value; }
            }
            string mNationality;
            public string Nationality
            {
                get { return mNationality; }
                set { mNationality = value; }
            }
            string mEmployeeflag;
            public string Employeeflag
            {
                get { return mEmployeeflag; }
                set { mEmployeeflag = value; }
            }
            string mMaritialstatus;
            public string Maritialstatus
            {
                get { return mMaritialstatus; }
                set { mMaritialstatus = value; }
            }
            string mcTelnofen;
            public string cTelnofen
            {
                get { return mcTelnofen; }
                set { mcTelnofen = value; }
            }
            string mRegistnum;
            public string Registnum
            {
                get { return mRegistnum; }
                set { mRegistnum = value; }
            }
            string mTaxnum;
            public string Taxnum
            {
                get { return mTaxnum; }
                set { mTaxnum = value; }
            }
            string mTaxtype;
            public string Taxtype
            {
                get { return mTaxtype; }
                set { mTaxtype = value; }
            }
            string mTaxexemptflag;
            public string Taxexemptflag
            {
                get { return mTaxexemptflag; }
                set { mTaxexemptflag = value; }
            }
            string mLegelentitysourceid;
            public string Legelentitysourceid
            {
                get { return mLegelentitysourceid; }
                set { mLegelentitysourceid = value; }
            }
            string mRelationshipmgrcode;
            public string Relationshipmgrcode
            {
                get { return mRelationshipmgrcode; }
                set { mRelationshipmgrcode = value; }
            }
            string mCustsegment1;
            public string Custsegment1
            {
                get { return mCustsegment1; }
                set { mCustsegment1 = value; }
            }
            string mCustsegment2;
            public string Custsegment2
            {
                get { return mCustsegment2; }
                set { mCustsegment2 = value; }
            }
            string mCustsegment3;
            public string Custsegment3
            {
                get { return mCustsegment3; }
                set { mCustsegment3 = value; }
            }
            string mResidenceflag;
            public string Residenceflag
            {
                get { return mResidenceflag; }
                set { mResidenceflag = value; }
            }
            string mNameofbirth;
            public string Nameofbirth
            {
                get { return mNameofbirth; }
                set { mNameofbirth = value; }
            }
            string mSpecialattnflag;
            public string Specialattnflag
            {
                get { return mSpecialattnflag; }
                set { mSpecialattnflag = value; }
            }
            string mBusssegment1;
            public string Busssegment1
            {
                get { return mBusssegment1; }
                set { mBusssegment1 = value; }
            }
            string mBusssegment2;
            public string Busssegment2
            {
                get { return mBusssegment2; }
                set { mBusssegment2 = value; }
            }
            string mCompanyform;
            public string Companyform
            {
                get { return mCompanyform; }
                set { mCompanyform = value; }
            }
            string mGendercode;
            public string Gendercode
            {
                get { return mGendercode; }
                set { mGendercode = value; }
            }
            /// <summary>
            /// Dormantoverdate and the later date-like properties, such as Datelastupdated,
            /// Incorporationdate, DateCharged and Monitor_End_Date, are strings, so no parsing or
            /// range check happens when they are set.
            /// </summary>
            string mDormantoverdate;
            public string Dormantoverdate
            {
                get { return mDormantoverdate; }
                set { mDormantoverdate = value; }
            }
            string mDatelastupdated;
            public string Datelastupdated
            {
                get { return mDatelastupdated; }
                set { mDatelastupdated = value; }
            }
            string mIncorporationdate;
            public string Incorporationdate
            {
                get { return mIncorporationdate; }
                set { mIncorporationdate = value; }
            }
            string mKycmlscore;
            public string Kycmlscore
            {
                get { return mKycmlscore; }
                set { mKycmlscore = value; }
            }
            string mRiskscore;
            public string Riskscore
            {
                get { return mRiskscore; }
                set { mRiskscore = value; }
            }
            string mCustomerstatcode;
            public string Customerstatcode
            {
                get { return mCustomerstatcode; }
                set { mCustomerstatcode = value; }
            }
            string mBusstypecode;
            public string Busstypecode
            {
                get { return mBusstypecode; }
                set { mBusstypecode = value; }
            }
            string mEmployeenum;
            public string Employeenum
            {
                get { return mEmployeenum; }
                set { mEmployeenum = value; }
            }
            string mDeceasedflag;
            public string Deceasedflag
            {
                get { return mDeceasedflag; }
                set { mDeceasedflag = value; }
            }
            string mEmploymentstatus;
            public string Employmentstatus
            {
                get { return mEmploymentstatus; }
                set { mEmploymentstatus = value; }
            }
            string mDormantStatusFlag;
            public string DormantStatusFlag
            {
                get { return mDormantStatusFlag; }
                set { mDormantStatusFlag = value; }
            }
            string mCompanyFaoName;
            public string CompanyFaoName
            {
                get { return mCompanyFaoName; }
                set { mCompanyFaoName = value; }
            }
            string mTitle;
            public string Title
            {
                get { return mTitle; }
                set { mTitle = value; }
            }
            string mPlaceofBirth;
            public string PlaceofBirth
            {
                get { return mPlaceofBirth; }
                set { mPlaceofBirth = value; }
            }
            string mInitialCreditrating;
            public string InitialCreditrating
            {
                get { return mInitialCreditrating; }
                set { mInitialCreditrating = value; }
            }
            string mCurrentcreditrating;
            public string Currentcreditrating
            {
                get { return mCurrentcreditrating; }
                set { mCurrentcreditrating = value; }
            }
            string mContactchannelref;
            public string Contactchannelref
            {
                get { return mContactchannelref; }
                set { mContactchannelref = value; }
            }
            string mMiddlenames;
            public string Middlenames
            {
                get { return mMiddlenames; }
                set { mMiddlenames = value; }
            }
            string mSuffix;
            public string Suffix
            {
                get { return mSuffix; }
                set { mSuffix = value; }
            }
            string mOccupation;
            public string Occupation
            {
                get { return mOccupation; }
                set { mOccupation = value; }
            }
            string mArrestedfalg;
            public string Arrestedfalg
            {
                get { return mArrestedfalg; }
                set { mArrestedfalg = value; }
            }
            string mDateCharged;
            public string DateCharged
            {
                get { return mDateCharged; }
                set { mDateCharged = value; }
            }
            string mBankruptflag;
            public string Bankruptflag
            {
                get { return mBankruptflag; }
                set { mBankruptflag = value; }
            }
            string mBlacklistedflag;
            public string Blacklistedflag
            {
                get { return mBlacklistedflag; }
                set { mBlacklistedflag = value; }
            }
            string mCompensationreqflag;
            public string Compensationreqflag
            {
                get { return mCompensationreqflag; }
                set { mCompensationreqflag = value; }
            }
            string mCustCompaintFlag;
            public string CustCompaintFlag
            {
                get { return mCustCompaintFlag; }
                set { mCustCompaintFlag = value; }
            }
            string mEndrelationflag;
            public string Endrelationflag
            {
                get { return mEndrelationflag; }
                set { mEndrelationflag = value; }
            }
            string mLegelrepflag;
            public string Legelrepflag
            {
                get { return mLegelrepflag; }
                set { mLegelrepflag = value; }
            }
            string mLegelrepname;
            public string Legelrepname
            {
                get { return mLegelrepname; }
                set { mLegelrepname = value; }
            }
            string mLegelrepaddress;
            public string Legelrepaddress
            {
                get { return mLegelrepaddress; }
                set { mLegelrepaddress = value; }
            }
            string mCommenttext;
            public string Commenttext
            {
                get { return mCommenttext; }
                set { mCommenttext = value; }
            }
            string mApplicationnum;
            public string Applicationnum
            {
                get { return mApplicationnum; }
                set { mApplicationnum = value; }
            }
            string mMerchantnum;
            public string Merchantnum
            {
                get { return mMerchantnum; }
                set { mMerchantnum = value; }
            }
            string mOrgunitcode;
            public string Orgunitcode
            {
                get { return mOrgunitcode; }
                set { mOrgunitcode = value; }
            }
            string mOrgunitcode2;
            public string Orgunitcode2
            {
                get { return mOrgunitcode2; }
                set { mOrgunitcode2 = value; }
            }
            string mRtldcustid;
            public string Rtldcustid
            {
                get { return mRtldcustid; }
                set { mRtldcustid = value; }
            }
            string mCustinitialclosure;
            public string Custinitialclosure
            {
                get { return mCustinitialclosure; }
                set { mCustinitialclosure = value; }
            }
            string mHighriskrespbankflag;
            public string Highriskrespbankflag
            {
                get { return mHighriskrespbankflag; }
                set { mHighriskrespbankflag = value; }
            }
            string mShellBankflag;
            public string ShellBankflag
            {
                get { return mShellBankflag; }
                set { mShellBankflag = value; }
            }
            string mBeneficiaryflag;
            public string Beneficiaryflag
            {
                get { return mBeneficiaryflag; }
                set { mBeneficiaryflag = value; }
            }
            string mIntermediaryname;
            public string Intermediaryname
            {
                get { return mIntermediaryname; }
                set { mIntermediaryname = value; }
            }
            string mIntermediary_Street;
            public string Intermediary_Street
            {
                get { return mIntermediary_Street; }
                set { mIntermediary_Street = value; }
            }
            string mIntermediary_District;
            public string Intermediary_District
            {
                get { return mIntermediary_District; }
                set { mIntermediary_District = value; }
            }
            string mIntermediary_City_Town;
            public string Intermediary_City_Town
            {
                get { return mIntermediary_City_Town; }
                set { mIntermediary_City_Town = value; }
            }
            string mIntermediary_State_Province;
            public string Intermediary_State_Province
            {
                get { return mIntermediary_State_Province; }
                set { mIntermediary_State_Province = value; }
            }
            string mSourcesystemcode;
            public string Sourcesystemcode
            {
                get { return mSourcesystemcode; }
                set { mSourcesystemcode = value; }
            }
            string mCountry_Code;
            public string Country_Code
            {
                get { return mCountry_Code; }
                set { mCountry_Code = value; }
            }
            string mMonitor_Flag;
            public string Monitor_Flag
            {
                get { return mMonitor_Flag; }
                set { mMonitor_Flag = value; }
            }
            string mMonitor_End_Date;
            public string Monitor_End_Date
            {
                get { return mMonitor_End_Date; }
                set { mMonitor_End_Date = value; }
            }
            string mKyc_Review_Status;
            public string Kyc_Review_Status
            {
                get { return mKyc_Review_Status; }
                set { mKyc_Review_Status = value; }
            }
            string mPrty_Banking_Officer_Code;
            public string Prty_Banking_Officer_Code
            {
                get { return mPrty_Banking_Officer_Code; }
                set { mPrty_Banking_Officer_Code = value; }
            }
            string mCountry_of_Incorp;
            public string Country_of_Incorp
            {
                get { return mCountry_of_Incorp; }
                set { mCountry_of_Incorp = value; }
            }
        }
        /// <summary>
        /// Holds three plain string properties, each backed by its own field. It is a separate type
        /// from tbllds, the one ShortCutBind fills.
        /// </summary>
        public class tblld
        {
            string mcStr1;
            public string Str1
            {
                get { return mcStr1; }
                set { mcStr1 = value; }
            }
            string mcStr2;
            public string Str2
            {
                get { return mcStr2; }
                set { mcStr2 = value; }
            }
            string mcStr3;
            public string Str3
            {
                get { return mcStr3; }
                set { mcStr3 = value; }
            }
        }
        /// <summary>
        /// Code and name pair for a branch, with no logic beyond field storage.
        /// </summary>
        public class tblBranch
        {
            string mcBranchCode;
            public string BranchCode
            {
                get { return mcBranchCode; }
                set { mcBranchCode = value; }
            }
            string mcBranchName;
            public string BranchName
            {
                get { return mcBranchName; }
                set { mcBranchName = value; }
            }
        }
        /// <summary>
        /// Code and name pair for a region, with no logic beyond field storage.
        /// </summary>
        public class tblRegion
        {
            string mcRegionCode;
            public string RegionCode
            {
                get { return mcRegionCode; }
                set { mcRegionCode = value; }
            }
            string mcRegionName;
            public string RegionName
            {
                get { return mcRegionName; }
                set { mcRegionName = value; }
            }
        }
        #endregion
    }
}
