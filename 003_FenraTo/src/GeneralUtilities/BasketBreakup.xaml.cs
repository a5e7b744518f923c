/*
 * A WPF control built on BaseControl whose layout and behaviour change with the menu option string
 * given to its constructor. That option decides whether the print button shows, and whether the
 * trade upload and auction settlement layouts appear and a trade role check starts. PageLoad then
 * sets defaults: column visibility and editing, both date editors from the company system date,
 * the shortcut list, buttons, search events, file type choices and grid handlers. Client search
 * builds an SQL filter fragment from the chosen letter filter and sends it to the day-to-day
 * service asynchronously. FindSampleFiles marks the selected grid row when a loaded sample file
 * matches that row's file selection.
 */
using AppControls;
using Model;
using FenraTo.Master;
using FenraTo.LDErrorWriter;
using System;
using System.Collections.Generic;
using System.Linq;
using System.ServiceModel.Channels;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using FenraTo.DayToDayProxy;
using System.Reflection;
using System.Windows.Threading;
using System.Runtime.Serialization.Json;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Printing;
using DevExpress.XtraPrinting;
using DevExpress.XtraPrintingLinks;
using FenraTo.SystemSupport.TransactionUpload;
using System.IO;

namespace FenraTo.GeneralUtilities
{
    /// <summary>
    /// Interaction logic for BasketBreakup.xaml
    /// </summary>
    public partial class BasketBreakup : AppControls.BaseControl
    {
        private BaseDXWindow dxBillPrint = null;
        private string _Title = string.Empty;
        private BillPrintOption usrPrintOption = null;
        private PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        int lnCopies = 0;
        private MainReportProxy.MainReportsServiceClient mMainClient = null;
        private ReportDataProxy.MyServiceClient mWindowRep = null;
        /// <summary>
        /// Set once in the constructor and compared against fixed option strings in the
        /// constructor, ShortCutBind and FindSampleFiles; an option matching none of those strings
        /// gets no special layout and an empty form name.
        /// </summary>
        private string OptionName=string.Empty;
        private List<ExchSpanMarginSC> lstSett = new List<ExchSpanMarginSC>();
        private List<ExchSpanMarginSC> _ExchSpanMar = new List<ExchSpanMarginSC>();
        /// <summary>
        /// Stays null until it is assigned elsewhere; while null, FindSampleFiles leaves every
        /// selected row's IsFileExists at false.
        /// </summary>
        private List<SampleFiles> loSampleFiles = null;
        
        public BasketBreakup(string MenuOption )
        {
            OptionName = MenuOption;
            InitializeComponent();
            _CurrActionControl = btnbasic;  // TO REGISTER OK BUTTON OF UI IN BASE CONSTRUCTOR
            // Only the braddonpart22432 option shows print on the shared button; the ShortCutBind
            // list adds Export To Excel for the same option.
            if (OptionName == "braddonpart22432")
                btnbasic.ShowPrint = true;

            // The trade role check runs asynchronously and starts before PageLoad, so its
            // completion can arrive after the page defaults are set.
            if(OptionName=="brexpindfl2473")
            {
                lyTradeUpload.Visibility = System.Windows.Visibility.Visible;
                lyAucSett.Visibility = System.Windows.Visibility.Visible;
                CheckTradeRole();
            }
            // Runs after InitializeComponent, because it reads and changes named controls and grid
            // columns that exist only after the XAML is loaded.
            PageLoad();
        }
        /// <summary>
        /// A single search window reused for every search; CreateSearchWindow clears and rebuilds
        /// its columns on each use.
        /// </summary>
        LDSearchWindow frmSearch = new LDSearchWindow();
        SearchBox generateCol = new SearchBox();
        string searchFilter = string.Empty;
        string lcSql = string.Empty;
        string fileName = string.Empty;
        string FieldHeader = string.Empty;
        string FieldName = string.Empty;
        string ColumnVisible = string.Empty;
        string ColumnWidth = string.Empty;
        string DataType = string.Empty;
        string ColumnSummary = string.Empty;
        string tcNetBrokRate = string.Empty;
        string tcFilepath = string.Empty;
        private AddonProxy.AddonServiceClient AddonProxy = null;
        private SystemSupportProxy.SystemSupportServiceClient mClient = null;
        private ImportProxy.ImportServiceClient loWebSrv = null;
        private MasterProxy.MasterServiceClient mBranches = null;

        SystemSupport.TransactionUpload.AutoTransUpload objTradeUpload = null;

        List<ModClientMTC> _getClient = null;


        bool lError = true;
        string tcClientCode = string.Empty;
        string tcClientName = string.Empty;
        string tcBrCode = string.Empty;
        SearchBox mSearchBox = null;
        string tcInternalClientCode = string.Empty;
        string tcScripCode = string.Empty;
        string tcBuysellType = string.Empty;
        double tnMarketRate = 0d;
        string tcInstrumentType = string.Empty;
        private string lcSpanInterestOnFile = string.Empty;

        /// <summary>
        /// Each pipe-separated string gives one entry per column, in the same order, so all six
        /// strings must hold the same count; here four columns are defined. The field names
        /// (OOWNCODE, FIBSACCT, BRCODE, CTERMCODE) differ from those used by CreateSearchWindow, so
        /// the two grids bind to different result shapes.
        /// </summary>
        void SearchGridColumnGenerator()
        {
            search.Columns.Clear();
            // Clearing the filter string means a filter left from an earlier search does not hide
            // rows in the regenerated grid.
            search.GridControl.FilterString = string.Empty;
            string tcFieldHeader = string.Empty;
            string tcFieldName = string.Empty;
            string tcColumnVisible = string.Empty;
            string tcColumnWidth = string.Empty;
            string tcDataType = string.Empty;
            string tcColumnSummary = string.Empty;
            search.Title = "Account Search";
            tcFieldHeader = "Client Code|Client Name|Branch Code|Terminal Code";
            tcFieldName = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE";
            tcColumnVisible = "Y|Y|Y|Y";
            tcColumnWidth = "150|320|100|100";
            tcDataType = "C|C|C|C";
            tcColumnSummary = "N|N|N|N";
            mSearchBox = new SearchBox();
            mSearchBox.Generate(tcFieldHeader, tcFieldName, tcColumnVisible, tcColumnWidth, tcDataType, tcColumnSummary, search.GridControl, "", false, "", "");
        }


        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// The form name is the fourth column of every shortcut row. Options not listed in the
        /// switch leave it empty, and four of the listed options use a single space.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> lstInvoice = new List<tbllds>();
            string FormName = string.Empty;
            string Category = string.Empty;
            switch (OptionName)
            {
                case "braddonpart21908":
                    FormName = "BASKETBREAKUP";
                    break;
                case "brexpindfl2358":
                    FormName = "SAUDAINSERT";
                    break;
                case "brImpindfile2406":
                    FormName = "HAVALAIMPORT";
                    break;
                case "brImpindfile2407":
                    FormName = "COMMODITYDELIVERIES";
                    break;
                case "braddonpart22430":
                    FormName = " ";
                    break;
                 case"brexpindfl2473":
                     FormName=" ";
                    break;
                case"brImpindfile2424":
                    FormName=" ";
                    break;
                    case "braddonpart22432":
                    FormName = " ";
                    break;
            }
            // Import is listed for every option except braddonpart22432 and brexpindfl2358. For
            // example, braddonpart22432 ends with two rows, OK and ExportToExcel, while
            // brImpindfile2406 ends with Import and OK.
            if (OptionName != "braddonpart22432" && OptionName != "brexpindfl2358")
            {
                lstInvoice.Add(new tbllds
                {
                    STr1 = "Import",
                    STr2 = "Alt + I",
                    STr3 = "Import Data",
                    STr4 = FormName
                });
            }
            lstInvoice.Add(new tbllds
            {
                STr1 = "OK",
                STr2 = "Alt + O",
                STr3 = "OK",
                STr4 = FormName
            });
            if (OptionName == "braddonpart22432")
            {
                lstInvoice.Add(new tbllds
                {
                    STr1 = "ExportToExcel",
                    STr2 = "Alt + X",
                    STr3 = "Export To Excel",
                    STr4 = FormName
                });
            }
            ShortcutKeyInfo.FillGrid(lstInvoice, true);
            lstInvoice = null;
        }

        /// <summary>
        /// Recomputes IsFileExists for the selected row only, and resets it to false first, so a
        /// row that is unticked or has no matching sample file ends up false.
        /// </summary>
        private void FindSampleFiles()
        {
            // Returns when nothing is selected or the selected item is not an ExchSpanMarginSC,
            // which also protects the casts that follow.
            if (grdBasketBreakup.SelectedItem as ExchSpanMarginSC == null)
                return;

            (grdBasketBreakup.SelectedItem as ExchSpanMarginSC).IsFileExists = false;
            SampleFiles loSampleFile = new SampleFiles();
            if ((grdBasketBreakup.SelectedItem as ExchSpanMarginSC).Nselect)
            {
                if (loSampleFiles != null)
                {
                    // Each import option matches TermCode against a different file selection
                    // column of the row: CFILESELECTION, CFILESELECTIONBASKET or
                    // CFILEPERCSELECTION.
                    if (OptionName == "brImpindfile2406")
                        loSampleFile = loSampleFiles.Where(x => x.TermCode == Convert.ToString((grdBasketBreakup.SelectedItem as ExchSpanMarginSC).CFILESELECTION)).FirstOrDefault() as SampleFiles;
                    else if (OptionName == "brImpindfile2407")
                        loSampleFile = loSampleFiles.Where(x => x.TermCode == Convert.ToString((grdBasketBreakup.SelectedItem as ExchSpanMarginSC).CFILESELECTIONBASKET)).FirstOrDefault() as SampleFiles;
                    else if (OptionName == "brImpindfile2424")
                        loSampleFile = loSampleFiles.Where(x => x.TermCode == Convert.ToString((grdBasketBreakup.SelectedItem as ExchSpanMarginSC).CFILEPERCSELECTION)).FirstOrDefault() as SampleFiles;
                    if (loSampleFile != null)
                        (grdBasketBreakup.SelectedItem as ExchSpanMarginSC).IsFileExists = true;
                }
            }
        }

        #region Search Export Implementation

        #region generate search data



        /// <summary>
        /// An empty filter only hides the loading panel. Any other value rebuilds the columns,
        /// clears the grid and starts an asynchronous client query.
        /// </summary>
        private void SearchClick(string tcSearchFilter)
        {

            // A null filter is not equal to string.Empty, so it reaches the final branch. There
            // "?? string.Empty" turns it into like '%', which matches every account whose code
            // starts with 'In'.
            if (tcSearchFilter != string.Empty)
            {
                CreateSearchWindow();
                lcSql = string.Empty;

                frmSearch.ItemsSource = string.Empty;
                frmSearch.GridControl.ShowLoadingPanel = true;
                if (tcSearchFilter == "All")
                {

                    // Each fragment starts with " and ", so it is written to follow existing
                    // conditions in the query rather than stand alone.
                    lcSql = lcSql + " and Substr(Ldfibs.Code,1,2)='In' ";
                }
                else if (tcSearchFilter == "0-9")
                {

                    // ASCII 65 to 90 is uppercase A to Z, so "0-9" keeps accounts whose name does
                    // not start with an uppercase letter, including digits, symbols and lowercase
                    // letters.
                    lcSql = lcSql + " and Substr(Ldfibs.Code,1,2)='In' and (ascii(substr(Ldfibs.fibsacct,1,1)) < 65 or ascii(substr(Ldfibs.fibsacct,1,1)) > 90) ";
                }
                else
                {
                    // Single quotes are doubled before the value goes into the literal; a filter
                    // of O'B becomes like 'O''B%'.
                    lcSql = lcSql + " and Substr(Ldfibs.Code,1,2)='In' and Ldfibs.Fibsacct like '" + (tcSearchFilter ?? string.Empty).Replace("'", "''") + "%' ";
                }
                // A new service client is created for each search and the completion handler is
                // attached to that new client, so handlers do not pile up on one instance.
                loService = ServiceFactory.CreateDayToDayClient();
                // Flags that a search is in progress before the asynchronous reply arrives.
                lSearchOpen = true;
                loService.getMTCClientListCompleted += new EventHandler<getMTCClientListCompletedEventArgs>(loService_getMTCClientListCompleted);
                loService.getMTCClientListAsync(lcSql, "Client", "SearchClient"); ;

            }
            else
            {
                frmSearch.GridControl.ShowLoadingPanel = false;

            }
        }
        #endregion

        /// <summary>
        /// Writes the current client name, branch and client code fields into the row, whatever
        /// they hold at the time. It zeroes the product code, final rate and brokerage per
        /// contract, and empties the sauda type.
        /// </summary>
        private void ClearClientDetails(int lnRowhandle)
        {
            grdBasketBreakup.SetCellValue(lnRowhandle, grdBasketBreakup.Columns["CCLIENTNAME"], tcClientName);
            grdBasketBreakup.SetCellValue(lnRowhandle, grdBasketBreakup.Columns["CBRCODE"], tcBrCode);
            grdBasketBreakup.SetCellValue(lnRowhandle, grdBasketBreakup.Columns["COLDCLIENTID"], tcClientCode);

            grdBasketBreakup.SetCellValue(lnRowhandle, grdBasketBreakup.Columns["CSAUDATYPE"], string.Empty);
            grdBasketBreakup.SetCellValue(lnRowhandle, grdBasketBreakup.Columns["NPRODUCTCODE"], 0);
            grdBasketBreakup.SetCellValue(lnRowhandle, grdBasketBreakup.Columns["NFINALRATE"], 0);
            grdBasketBreakup.SetCellValue(lnRowhandle, grdBasketBreakup.Columns["NBROKPERCONTRACT"], 0);
            // Commits so the values set by code are pushed into the row instead of staying in an
            // open editor.
            vwBasketBreakupPos.CommitEditing();
        }


        /// <summary>
        /// Failures are only written to the error log; SearchClick carries on and starts the query
        /// even if the columns were not rebuilt.
        /// </summary>
        private void CreateSearchWindow()
        {
            try
            {
                frmSearch.Columns.Clear();
                frmSearch.Title = "Account Search";
                FieldHeader = "Client Code|Client Name|Branch Code|Terminal Code";
                FieldName = "AccountCode|AccountName|BranchCode|TerminalCode";
                ColumnVisible = "Y|Y|Y|Y";
                ColumnWidth = "100|400|100|100";
                DataType = "C|C|C|C";
                ColumnSummary = "N|N|N|N";
                generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, frmSearch.GridControl, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion



        #region CheckTradeRole

        /// <summary>
        /// Sets IsLoading before the asynchronous call and creates a new import client each time;
        /// the result arrives in loWebSrv_CheckTradeRoleCompleted.
        /// </summary>
        private void CheckTradeRole()
        {
            IsLoading = true;
            string sType = "AUTOTRADEUPLOAD";
            loWebSrv = ServiceFactory.CreateImportClient();
            loWebSrv.CheckTradeRoleCompleted += new EventHandler<ImportProxy.CheckTradeRoleCompletedEventArgs>(loWebSrv_CheckTradeRoleCompleted);
            loWebSrv.CheckTradeRoleAsync(sType, null);
        }
        #endregion CheckTradeRole

        bool lSearchOpen = false;

        private void PageLoad()
        {
            btnbasic.EnableButton(AppControls.ButtonType.View, true);

            // A chained assignment that makes every listed column visible, so all optional file
            // and margin columns start out shown.
            gcBookType.Visible = gcClientCode.Visible = gcExchBook.Visible =
                gcFileType.Visible = gcFilePercSelection.Visible =  gcFileSelectionBasket.Visible =
                gcResult.Visible =  gcSettlementNo.Visible = gcSettlementNo.Visible =
                gcPurchaseMargin.Visible = gcSaleMargin.Visible = gcSSO3FileName.Visible = gcSSO3FileName1.Visible =
                gcSSO3FileName2.Visible = gcSSO3FileName3.Visible = gcDeliveryFileName.Visible = true;
           // sysDate must be day-first "dd/MM/yyyy"; any other layout makes ParseExact throw
           // FormatException. Both date editors get the same date with no time part.
           dtTransaction.EditValue = DateTime.ParseExact(CurrentCompany.sysDate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")).Date;

            dtxtEnd.EditValue = DateTime.ParseExact(CurrentCompany.sysDate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")).Date;
            // These columns, and the delivery file name column set next, are display-only in the
            // grid.
            gcFilePercSelection.AllowEditing = gcFileSelectionBasket.AllowEditing = gcClientCode.AllowEditing = gcClientName.AllowEditing = gcdtOpening.AllowEditing =
                 gcdtCloseOut.AllowEditing = gcPickLTD.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            gcDeliveryFileName.AllowEditing=DevExpress.Utils.DefaultBoolean.False;
            ShortCutBind();
            ButtonFuncCall();
            BtnEnableDissable(true, true);
            RegisteredSearchEvents();
            FillFileType();
            // The handlers are attached inside PageLoad, which the constructor calls once, so each
            // is registered a single time.
            vwBasketBreakupPos.KeyDown += new KeyEventHandler(vwBasketBreakupPos_KeyDown);
            vwBasketBreakupPos.ShowingEditor += new ShowingEditorEventHandler(vwBasketBreakupPos_ShowingEditor);
        }
        List<tblld> lstFileType = null;
        /// <summary>
        /// Six fixed file type entries. Display and value both use Str1, so the selected value is
        /// the shown text itself, for example "CN File".
        /// </summary>
        private void FillFileType()
        {
            lstFileType = new List<tblld>();
            lstFileType.Add(new tblld() { Str1 = "SET" });
            lstFileType.Add(new tblld() { Str1 = "PS03" });
            lstFileType.Add(new tblld() { Str1 = "NSE-India" });
            lstFileType.Add(new tblld() { Str1 = "CN File" });
            lstFileType.Add(new tblld() { Str1 = "Market File" });
            lstFileType.Add(new tblld() { Str1 = "CP Format" });
            cbFileType.ItemsSource = lstFileType;
            cbFileType.DisplayMember = "Str1";
            cbFileType.ValueMember = "Str1";
        }

        private List<getClientlisttable> _MainClientDetails = new List<getClientlisttable>();
        private MasterProxy.MasterServiceClient mClientDt = null;
        private DayToDayServiceClient loService = null;
        private List<getSettlementMaster> _listSettlementEntity = new List<getSettlementMaster>();
        private string tcTransactionCode = string.Empty;
        private LDSearchWindow search = new LDSearchWindow();
        private bool selAllExch = true;
        private bool selAllGlobalOut = true;
        private List<ExchSpanMarginSC> modgrid = new List<ExchSpanMarginSC>();
        /// <summary>
        /// Creates the addon client and sets IsLoading but starts no service call here.
        /// </summary>
        private void FillBranchDetails()
        {
            this.AddonProxy = new AddonProxy.AddonServiceClient();
            IsLoading = true;

        }
        private List<ExchSpanMarginSC> lstTemp = new List<ExchSpanMarginSC>();
        private DevExpress.Xpf.Editors.CheckEdit mCheckEdit = null;
    }
}
