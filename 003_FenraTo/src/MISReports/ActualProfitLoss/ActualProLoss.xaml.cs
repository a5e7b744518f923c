/*
 * A report screen that, depending on the option-type string given to its constructor, shows one of
 * several views: clients' actual profit/loss, jobbing plus delivery turnover, a branch-wise
 * comparison, institutional market difference, or business volume. On construction it sets default
 * dates and settlement range, builds the grid columns, picks a report number, and starts an
 * asynchronous load of exchange, booktype, product and firm masters whose completion fills the
 * filter combos. Refresh, Print and Window all go through RefreshClick, which validates the
 * filters, flattens the selections into flags and comma-separated code strings held in fields, and
 * then calls the matching asynchronous service method. Each completion handler unsubscribes
 * itself, re-enables the controls, and either binds a grid or passes the returned zip to printing
 * or to a report viewer. Dispose aborts the service clients, detaches handlers and clears controls
 * and fields.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.ServiceModel;

using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;

using AppControls;

using Model;

using FenraTo;
using FenraTo.MISReportProxy;
using FenraTo.QueryDataProxy;
using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;
using TalteTra;
using System.Windows.Threading;
using FenraTo.Web.Reports;

namespace FenraTo.MISReports.ActualProfitLoss
{
    using LDErrorWriter = FenraTo.LDErrorWriter.LDErrorWriter;

    // AddOn - 584 Jobbing  + Del Turnover Details Report
    // AddOn - 548 Clients Actual Profit/Loss Report   

    public partial class ActualProLoss : BaseControl, IBaseControl
    {
        #region "Variable Declaration"

        /// <summary>
        /// Client for the MIS report calls. RefreshClick creates a new one on every call, and each
        /// completion handler detaches itself from whatever client this field holds when it runs.
        /// </summary>
        private MISReportsServiceClient loWebSrv = null;
        /// <summary>
        /// Client used once per FillDetails call to fetch the master lists that fill the exchange,
        /// booktype, product and firm combos.
        /// </summary>
        private QuanevoDataServiceClient loWebSrv1 = null;
        /// <summary>
        /// Report client created only on the Window (preview) path of RefreshClick; its completions
        /// unzip the result and open a report through ReportModel.
        /// </summary>
        private ReportDataProxy.MyServiceClient mWindowRep = null;
        /// <summary>
        /// Client used only to record menu and button clicks through OptionHistoryAsync; it is
        /// recreated before each logged action and aborted in Dispose.
        /// </summary>
        private AddonServiceClient mOptionHistory = null;

        #endregion

        #region "User Variables"

        /// <summary>
        /// Selects which report this screen behaves as. Almost every method branches on it by
        /// comparing against literal values such as "MISReports584", "BranchHOBr1164",
        /// "AddonUtili1483", "SEBIInspec1709" and "MISReports548"; any other value falls into the
        /// client profit/loss branches.
        /// </summary>
        public string OptionType = string.Empty;

        /// <summary>
        /// Master lists from the getBrokergeDetails completion; _BookType is passed to the
        /// exchange-change helper so it can work with the booktype combo.
        /// </summary>
        private List<Booktype> _BookType = null;
        private List<getExchangemaster> _ExchangMaster = null;
        private List<GetFirmMaster> _FirmMaster = null;
        private List<tblActualProLoss> _ActProLoss = new List<tblActualProLoss>();
        /// <summary>
        /// Product master bound to cboProduct. Each product supplies CPRODUCTDESCRIPTION for
        /// display and NPRODUCTCODE as its value.
        /// </summary>
        private List<GetProductMaster> lstProduct;

        /// <summary>
        /// References to the "entire" check boxes, captured from the sender in their Loaded
        /// handlers. They stay null until those handlers run, and EnableDisable, RefreshClick and
        /// Dispose dereference them without a null check.
        /// </summary>
        private CheckEdit nchkEntireExchange = null;
        private CheckEdit nchkEntireBooktype = null;
        private CheckEdit nchkEntireFirmnumber = null;
        private CheckEdit nchkEntireDate = null;
        private CheckEdit nchkEntireProduct = null;

        /// <summary>
        /// Print-option window and its content. PrintClick creates both; the OK handler clears and
        /// closes the window, and its Closed handler sets dxBillPrint back to null.
        /// </summary>
        private BaseDXWindow dxBillPrint = null;
        private BillPrintOption usrPrintOption = null;

        /// <summary>
        /// Last choice confirmed in the print-option window. Its OutputIndex selects print mode,
        /// file or preview, and cFileName is passed to the print and preview service calls.
        /// </summary>
        private PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        /// <summary>
        /// Set from the product chosen when the product popup closes.
        /// </summary>
        private int nProductCode;

        /// <summary>
        /// Column generator rebuilt by GridColumGenerator; Dispose clears the columns of the grid
        /// it reports through GridControl.
        /// </summary>
        private SearchBox grdColumnGenerate = null;

        /// <summary>
        /// Column-heading captions sent to the preview report; RefreshClick sets them per option
        /// type, for example "Client Code"/"Client Name" for the client views.
        /// </summary>
        public string hdCode = string.Empty;
        public string hdName = string.Empty;

        private string _Title = string.Empty;

        /// <summary>
        /// tcExchangecode holds the selected exchange codes joined with commas (trimmed of the last
        /// comma), while lcExchcode keeps only the last code seen in the loop.
        /// </summary>
        private string tcExchangecode = string.Empty;
        private string lcExchcode = string.Empty;

        private string tcProductcode = string.Empty;
        private string lcProductcode = string.Empty;

        /// <summary>
        /// Comma-joined booktype GroupCode values for the service call; it stays empty when the
        /// entire-booktype box is checked.
        /// </summary>
        private string tcBooktypecode = string.Empty;
        private string tcClientfilter = string.Empty;

        /// <summary>
        /// Flags sent to the services: 1 means the whole set (entire exchange, product, date or
        /// booktype), and 0 means only the codes listed in the matching string.
        /// </summary>
        private int tnEntireexchange = 0;
        private int tnEntireProduct = 0;
        private int tdEntireDate = 0;
        private int tnEntirebooktype = 0;
        /// <summary>
        /// Settlement range read from the two settlement boxes; RefreshClick rejects a start
        /// greater than the end.
        /// </summary>
        private int tnStartvallan = 0;
        private int tnEndvallan = 0;
        /// <summary>
        /// 1 when the firm check box is checked and lcFirmstring carries the chosen firm codes,
        /// otherwise 0.
        /// </summary>
        private int tnFirmselection = 0;

        private string lcFirmstring = string.Empty;
        private string lcFirmcode = string.Empty;

        /// <summary>
        /// lcProduct collects product codes each followed by a comma and is sent without trimming;
        /// lcProductDesc ends up holding the description of the last selected product only.
        /// </summary>
        private string lcProduct = string.Empty;
        private string lcProductDesc = string.Empty;

        /// <summary>
        /// Date window sent to the services. RefreshClick fills it from the main pickers, and
        /// SetBusinessVolumeDates overwrites it on the business-volume paths.
        /// </summary>
        private DateTime tdStartdate = new DateTime();
        private DateTime tdEnddate = new DateTime();

        /// <summary>
        /// Grouping angle sent to the profit/loss services: 1 for client-wise, 3 for branch-wise, 4
        /// for exchange/booktype-wise, as chosen in RefreshClick.
        /// </summary>
        private int tnAngleselection = 0;

        private string tcOptionType = string.Empty;
        private string lcExch = null;
        private string lcBook = null;
        private string lcFirm = null;
        private string lcDate = null;
        private string lcSettle = null;
        /// <summary>
        /// Ordering key chosen in the print-option OK handler, such as "ClientName" or
        /// "BranchCodedesc", and passed to the print and preview calls.
        /// </summary>
        private string tcReportOutput = string.Empty;

        /// <summary>
        /// Report number given to the grid view as ReportCode by ReportCodeAssign.
        /// </summary>
        private string lcReportNo = string.Empty;

        /// <summary>
        /// Copy count derived from the print output choice in the OK handler.
        /// </summary>
        private int lnCopies = 0;

        /// <summary>
        /// Pipe-separated column definitions filled by GridColumGenerator. Entry i of every string
        /// describes the same column, so all six strings must hold the same number of entries.
        /// </summary>
        private string lcFile = string.Empty;
        private string lcFieldHeader = string.Empty;
        private string lcFieldName = string.Empty;
        private string lcDataType = string.Empty;
        private string lcColumnWidth = string.Empty;
        private string lcColumnVisible = string.Empty;
        private string lcColumnSummary = string.Empty;

        /// <summary>
        /// sRepHdr is the Excel header, whose parts are joined by "|"; lcStr receives the message
        /// returned by the export, which is shown only when it is not blank.
        /// </summary>
        private string sRepHdr = string.Empty;
        private string lcStr = string.Empty;

        private string cFileName = string.Empty;

        /// <summary>
        /// Result lists bound to the grids by the completion handlers: profit/loss rows, the four
        /// master sub-lists, and business-volume rows.
        /// </summary>
        private List<tblActualProLoss> FillActProLoss = null;
        private List<ListContainer> mList = null;
        private List<tblActualProLoss> lstBisunessVolumeData = null;

        string lcExcelSheetFilename = string.Empty;
        private string lcFilterString = string.Empty;
        private string lcFosaudaFilter = string.Empty;
        private string lcSaudaFilter = string.Empty;

        /// <summary>
        /// Menu name, title and id recorded by the option-history service for Refresh and Excel
        /// clicks; each branch sets them just before logging.
        /// </summary>
        private string strReportName = string.Empty;
        private string lcMainMenu = string.Empty;
        private string lcMenuName = string.Empty;
        private int lnMenuUniqueID = 0;

        private List<tblActualProLoss> lstInstituMarketDiffData = null;

        /// <summary>
        /// Rows shown in the shortcut-key help grid.
        /// </summary>
        private List<tbllds> lstShortcutInfo = null;
        #endregion

        #region "Constructor"

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="pOptionType"></param>
        public ActualProLoss(string pOptionType)
        {
            // Construction order matters. The option type must be stored before the title is
            // worked out, InitializeComponent must run before any control is touched, and the
            // master load is started last. Any exception is logged and leaves the screen partly
            // set up.
            try
            {
                // Stored first because GetTabHeading reads the field, not its parameter.
                OptionType = pOptionType;
                GetTabHeading(pOptionType);

                // InitializeComponents Procedure
                InitializeComponent();
                // Fills the shortcut help, then makes the navigation bar the current action
                // control for the base class.
                ShortCutBind();
                _CurrActionControl = navCrud;
                // Fill Dates
                dtxtDateFrom.EditValue = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                // The company start and end dates must be strings in dd/MM/yyyy form, or
                // ParseExact throws and the catch below logs it.
                dtxtDateTo.EditValue = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                // Formatting today's date and parsing it back yields today at midnight, so the
                // market date carries no time part.
                dtMarketDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                // Default settlement range 1 to 9999999, the same full range that checking the
                // entire-exchange box restores.
                ntxtSettlementfrom.EditValue = 1;
                ntxtSettlementto.EditValue = 9999999;
                // Wires the Refresh, Excel, Print and Info buttons to this screen's methods before
                // the Excel button is disabled, which stays so until data arrives.
                ButtonFuncCall();

                //// Excel/Print/Window Buttons Disable Enable Button
                navCrud.EnableButton(ButtonType.ExportToExcel, false);

                // Grid Column GRid Generator
                GridColumGenerator(OptionType);

                // Assign Report No
                if (OptionType == "BranchHOBr1164")
                {
                    // ReportCodeAssign later sets the number again. For "AddonUtili1483" this
                    // chain gives "228" and ReportCodeAssign then changes it to "451"; for an
                    // option that chain does not list, the "228" from here remains.
                    lcReportNo = "302";
                }
                else if (OptionType == "MISReports584")
                {
                    lcReportNo = "305";
                }
                else if (OptionType == "SEBIInspec1709")
                {
                    lcReportNo = "410";

                    // The business-volume pickers start at the company's financial-year range.
                    dtBVDateFrom.EditValue = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                    dtBVDateTo.EditValue = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                }
                else
                {
                    lcReportNo = "228";
                }

                //// Market date is hidden for Business Volume and Institutional Market Difference
                if ( OptionType == "SEBIInspec1709" || OptionType == "AddonUtili1483")
                    lyMarketDt.Visibility = Visibility.Collapsed;

                // Shows or hides layout groups for the current view before the masters are
                // requested.
                SetVisible();

                FillDetails();

                ReportCodeAssign();

                // The product combo starts disabled with an "(All Selected)" caption, matching an
                // entire-product default.
                cboProduct.Text = "(All Selected)";
                cboProduct.IsEnabled = false;
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        /// <summary>
        /// Picks the business-volume date window. With the entire-date box checked it sets the flag
        /// to 1 and uses the company start/end dates; otherwise it sets 0 and parses the
        /// business-volume pickers' display text. Each business-volume path calls it right before
        /// the service call, so it overrides the dates RefreshClick took from the main pickers.
        /// </summary>
        private void SetBusinessVolumeDates()
        {
            if (nchkEntireDate.IsChecked == true)
            {
                tdEntireDate = 1;
                tdStartdate = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                tdEnddate = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            }
            else
            {
                tdEntireDate = 0;
                tdStartdate = DateTime.ParseExact(Helper.year4Dig(dtBVDateFrom.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                tdEnddate = DateTime.ParseExact(Helper.year4Dig(dtBVDateTo.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            }
        }

        #region "Set Visible"

        /// <summary>
        /// Only "AddonUtili1483" and "SEBIInspec1709" hide groups; every other option shows the
        /// firm and date groups.
        /// </summary>
        private void SetVisible()
        {
            if (OptionType == "AddonUtili1483")
            {
                lytgFirmnumber.Visibility = Visibility.Collapsed;
                lytDate.Visibility = Visibility.Collapsed;
            }
            else if (OptionType == "SEBIInspec1709")
            {
                //Business Volume
                lyBusinessVol.Visibility = Visibility.Visible;
                //Visible the Product Group
                lyProduct.Visibility = Visibility.Visible;
                //Business Date
                lyBusinessDate.Visibility = Visibility.Visible;

                //Common
                lyoutGrid.Visibility = Visibility.Collapsed;
                // Business volume uses its own date and product groups, so the firm, booktype,
                // main date and main grid groups are hidden.
                lytgFirmnumber.Visibility = Visibility.Collapsed;
                lytBooktype.Visibility = Visibility.Collapsed;
                lytDate.Visibility = Visibility.Collapsed;
                lytBooktype.Visibility = Visibility.Collapsed;

                // The business-volume pickers start disabled; unchecking the entire-date box
                // enables them.
                dtBVDateFrom.IsEnabled = false;
                dtBVDateTo.IsEnabled = false;

            }
            else
            {
                lytgFirmnumber.Visibility = Visibility.Visible;
                lytDate.Visibility = Visibility.Visible;
            }
        }

        #endregion

        #region "User Defined Events"

        /// <summary>
        /// Captures the entire-date check box and detaches itself so the capture runs only once.
        /// </summary>
        private void nchkDate_Loaded(object sender, RoutedEventArgs e)
        {
            nchkEntireDate = (CheckEdit)sender;
            nchkEntireDate.Loaded -= new RoutedEventHandler(nchkDate_Loaded);
        }
        /// <summary>
        /// Keeps the product combo usable only while the entire-product box is unchecked.
        /// </summary>
        private void chkProduct_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            try
            {
                if (nchkEntireProduct.IsChecked == true)
                    cboProduct.IsEnabled = false;
                else
                    cboProduct.IsEnabled = true;
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Checking entire date disables both business-volume pickers, since SetBusinessVolumeDates
        /// then ignores them.
        /// </summary>
        private void nchkDate_Checked(object sender, RoutedEventArgs e)
        {
            nchkEntireDate.IsChecked = true;
            dtBVDateFrom.IsEnabled = false;
            dtBVDateTo.IsEnabled = false;
        }

        /// <summary>
        /// Unchecking entire date enables the business-volume pickers, whose display text
        /// SetBusinessVolumeDates then parses.
        /// </summary>
        private void nchkDate_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkEntireDate.IsChecked = false;
            dtBVDateFrom.IsEnabled = true;
            dtBVDateTo.IsEnabled = true;
        }

        /// <summary>
        /// Unlike the other Loaded handlers this one stays attached, so every Loaded event captures
        /// the same sender again.
        /// </summary>
        private void chkProduct_Loaded(object sender, RoutedEventArgs e)
        {
            nchkEntireProduct = (CheckEdit)sender;
        }
        /// <summary>
        /// Whenever the exchange selection changes, hands the exchange combo, the booktype combo
        /// and the full booktype list to the shared DataSelection helper.
        /// </summary>
        private void cboExchange_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                DataSelection.cbcExchangeSelectedValue(cboExchange, cboBooktype, _BookType);
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Entire exchange disables the exchange combo. Outside business volume it also locks the
        /// entire-booktype box and restores the full settlement range 1 to 9999999.
        /// </summary>
        private void nchkExchange_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                cboExchange.IsEnabled = false;

                if (OptionType != "SEBIInspec1709")
                {
                    nchkEntireBooktype.IsEnabled = false;
                    nchkEntireExchange.IsChecked = true;
                    ntxtSettlementfrom.EditValue=1;
                    ntxtSettlementto.EditValue=9999999;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Re-enables the exchange combo, and outside business volume the entire-booktype box as
        /// well.
        /// </summary>
        private void nchkExchange_Unchecked(object sender, RoutedEventArgs e)
        {
            cboExchange.IsEnabled = true;

            if (OptionType != "SEBIInspec1709")
                nchkEntireBooktype.IsEnabled = true;
        }

        /// <summary>
        /// The settlement range is tied to the booktype choice: with entire booktype checked, the
        /// booktype combo and both settlement boxes are disabled, and RefreshClick asks for
        /// settlements only when it is unchecked.
        /// </summary>
        private void nchkBooktype_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            try
            {
                if (nchkEntireBooktype.IsChecked == true)
                {
                    cboBooktype.IsEnabled = false;
                    ntxtSettlementfrom.IsEnabled = false;
                    ntxtSettlementto.IsEnabled = false;
                }
                else
                {
                    cboBooktype.IsEnabled = true;
                    ntxtSettlementfrom.IsEnabled = true;
                    ntxtSettlementto.IsEnabled = true;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The Space key opens the combo popup so it can be used from the keyboard.
        /// </summary>
        private void cboExchange_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
                cboExchange.ShowPopup();
        }

        private void cboBooktype_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
                cboBooktype.ShowPopup();
        }

        /// <summary>
        /// Captures the entire-exchange box, checks it by default when it is unchecked or
        /// indeterminate, and detaches so this runs once.
        /// </summary>
        private void nchkExchange_Loaded(object sender, RoutedEventArgs e)
        {
            nchkEntireExchange = (CheckEdit)sender;

            // Default Check for Entire Exchange
            if (nchkEntireExchange.IsChecked == false || nchkEntireExchange.IsChecked == null)
                nchkEntireExchange.IsChecked = true;

            nchkEntireExchange.Loaded -= new RoutedEventHandler(nchkExchange_Loaded);
        }

        /// <summary>
        /// Entire booktype is checked by default except for business volume, whose booktype group
        /// is hidden.
        /// </summary>
        private void nchkBooktype_Loaded(object sender, RoutedEventArgs e)
        {
            nchkEntireBooktype = (CheckEdit)sender;

            if (OptionType != "SEBIInspec1709")
            {
                // Default Check for Entire Booktype
                if (nchkEntireBooktype.IsChecked == false || nchkEntireBooktype.IsChecked == null)
                    nchkEntireBooktype.IsChecked = true;
            }

            nchkEntireBooktype.Loaded -= new RoutedEventHandler(nchkBooktype_Loaded);
        }

        /// <summary>
        /// For "MISReports584" the firm box starts checked, which pairs with the master completion
        /// marking the current firm as selected.
        /// </summary>
        private void nchkEntireFirmnumber_Loaded(object sender, RoutedEventArgs e)
        {
            nchkEntireFirmnumber = (CheckEdit)sender;
            nchkEntireFirmnumber.Loaded -= new RoutedEventHandler(nchkEntireFirmnumber_Loaded);

            if (OptionType == "MISReports584")
                nchkEntireFirmnumber.IsChecked = true;
        }

        /// <summary>
        /// Here checking the box enables the firm combo, meaning the user picks specific firms.
        /// RefreshClick then sets tnFirmselection to 1 and requires at least one selected firm.
        /// </summary>
        private void nchkEntireFirmnumber_Checked(object sender, RoutedEventArgs e)
        {
            ccboFirmnumber.IsEnabled = true;
        }

        /// <summary>
        /// Unchecking disables the combo and selects every firm; RefreshClick then sends no firm
        /// list.
        /// </summary>
        private void nchkEntireFirmnumber_Unchecked(object sender, RoutedEventArgs e)
        {
            // Firm Number Association
            ccboFirmnumber.IsEnabled = false;
            ccboFirmnumber.SelectAll();
        }

        private void ccboFirmnumber_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
                ccboFirmnumber.ShowPopup();
        }

        /// <summary>
        /// Unchecking entire product enables the product combo so specific products can be chosen.
        /// </summary>
        private void chkProduct_Unchecked(object sender, RoutedEventArgs e)
        {
            cboProduct.IsEnabled = true;
            nchkEntireProduct.IsChecked = false;
        }

        /// <summary>
        /// Checking entire product disables the combo; RefreshClick then sends an empty product
        /// list with tnEntireProduct set to 1.
        /// </summary>
        private void chkProduct_Checked(object sender, RoutedEventArgs e)
        {
            // Check entire Product
            nchkEntireProduct.IsChecked = true;
            cboProduct.IsEnabled = false;
        }

        /// <summary>
        /// Nothing changes if the popup closes with no selection. Otherwise the combo text shows
        /// the chosen product's description and its code is stored.
        /// </summary>
        private void cboProduct_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (cboProduct.SelectedItem != null)
            {
                GetProductMaster objSelProduct = cboProduct.SelectedItem as GetProductMaster;
                cboProduct.Text = objSelProduct.CPRODUCTDESCRIPTION;
                nProductCode = objSelProduct.NPRODUCTCODE;
            }
        }

        #endregion
        #region "Events"

        /// <summary>
        /// Runs when the print-option window confirms. The sender is the confirmed option set. The
        /// handler works out the copy count and the ordering key, closes the window, and then runs
        /// the Print or Window path of RefreshClick.
        /// </summary>
        private void usrPrintOption_OkClickEvent(object sender, EventArgs e)
        {

            _PrintOptionsSC = ((PrintOptionsSC)(sender));
            // OutputIndex 0 gives 0 copies, 1 gives 1, and 2, 3 or any other value gives 1.
            lnCopies = (_PrintOptionsSC.OutputIndex == 0 || _PrintOptionsSC.OutputIndex == 1) ? Convert.ToInt32(_PrintOptionsSC.OutputIndex) : 1;

            // For business volume the click is logged with a readable output name: 0 is "Print", 1
            // "File", 2 "Windows Preview", anything else "DOS Preview".
            if (OptionType == "SEBIInspec1709")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                string lcMenuPrintType=string.Empty;
                switch (_PrintOptionsSC.OutputIndex)
                {
                    case 0:
                        lcMenuPrintType = "Print";
                        break;
                        
                    case 1:
                        lcMenuPrintType = "File";
                        break;
                    case 2:
                        lcMenuPrintType = "Windows Preview";
                        break;
                    default:
                        lcMenuPrintType = "DOS Preview";
                        break;
                }

                mOptionHistory.OptionHistoryAsync("GeneralUtilities", "SEBI Inspection Report - Business Volume - " + lcMenuPrintType + " Click", 1709);

            }
            #region "Output Option"

            // For Branch - H.O Report Only
            if (OptionType == "BranchHOBr1164")
            {
                // Branch view: the alphabetical radio picks name order, otherwise code order, and
                // an unchecked Ascending box adds "desc". For example, alphabetical with Ascending
                // unchecked gives "BranchNamedesc".
                if (usrPrintOption.rdAlpha.IsChecked == true)
                {
                    if (usrPrintOption.chkAscending.IsChecked == true)
                        tcReportOutput = "BranchName";
                    else
                        tcReportOutput = "BranchNamedesc";
                }
                else
                {
                    if (usrPrintOption.chkAscending.IsChecked == true)
                        tcReportOutput = "BranchCode";
                    else
                        tcReportOutput = "BranchCodedesc";
                }
            }
            else if (OptionType == "MISReports584")
            {
                // Jobbing turnover view: alphabetical orders by exchange, otherwise by booktype,
                // with "desc" added when Ascending is unchecked.
                if (usrPrintOption.rdAlpha.IsChecked == true)
                {
                    if (usrPrintOption.chkAscending.IsChecked == true)
                        tcReportOutput = "Exchange";
                    else
                        tcReportOutput = "Exchangedesc";
                }
                else
                {
                    if (usrPrintOption.chkAscending.IsChecked == true)
                        tcReportOutput = "Booktype";
                    else
                        tcReportOutput = "Booktypedesc";
                }
            }
            else if (OptionType == "AddonUtili1483")
            {
                // Institutional market difference always uses "Exchange", whatever the radio and
                // check box say.
                tcReportOutput = "Exchange";
            }
            else if (OptionType != "MISReports584" && OptionType != "BranchHOBr1164" && OptionType != "SEBIInspec1709")
            {
                // Reached by every option except the three excluded and "AddonUtili1483" (handled
                // above), so it covers "MISReports548" and unlisted values with client name or
                // code ordering.
                if (usrPrintOption.rdAlpha.IsChecked == true)
                {
                    if (usrPrintOption.chkAscending.IsChecked == true)
                        tcReportOutput = "ClientName";
                    else
                        tcReportOutput = "ClientNamedesc";
                }
                else
                {
                    if (usrPrintOption.chkAscending.IsChecked == true)
                        tcReportOutput = "ClientCode";
                    else
                        tcReportOutput = "ClientCodedesc";
                }
            }
            else if (OptionType == "SEBIInspec1709")
            {
                // Business volume: alphabetical gives "Exchange" or "Exchangedesc"; otherwise
                // "Product" is used whether or not Ascending is checked.
                if (usrPrintOption.rdAlpha.IsChecked == true)
                {
                    if (usrPrintOption.chkAscending.IsChecked == true)
                        tcReportOutput = "Exchange";
                    else
                        tcReportOutput = "Exchangedesc";
                }
                else
                {
                    if (usrPrintOption.chkAscending.IsChecked == true)
                        tcReportOutput = "Product";
                    else
                        tcReportOutput = "Product";
                }
            }
            

            // The option control is released and the window closed before the request starts; the
            // window's Closed handler then sets dxBillPrint to null.
            usrPrintOption = null;
            dxBillPrint.Content = null;
            dxBillPrint.Close();

            #endregion

            // OutputIndex 2 is the preview choice and goes through the Window path. Indexes 0, 1
            // and 3 go through the Print path, whose completion maps them to PrintFactory modes.
            if (_PrintOptionsSC.OutputIndex != 2)
                RefreshClick("Print"); 
            else
                RefreshClick("Window"); 
        }

        /// <summary>
        /// Clears the reference so Dispose does not try to use a window that is already closed.
        /// </summary>
        private void dxBillPrint_Closed(object sender, EventArgs e)
        {
                 dxBillPrint = null;
        }

        #endregion

        #region "WebProxy Events"

        #region "Jobbing Details - WebProxy Events"

        /// <summary>
        /// Get Actual Profit Loss Completed
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void loWebSrv_getActualProfitLossCompleted(object sender, getActualProfitLossCompletedEventArgs e)
        {
            // The handler detaches itself first, hides the loader and re-enables the controls, so
            // the screen is usable again even when no data comes back.
            try
            {
                // Unsubscribe
                loWebSrv.getActualProfitLossCompleted -= loWebSrv_getActualProfitLossCompleted;
                // Hide the Loader
                IsLoading = false;

                //// Excel/Print/Window Buttons Disable Enable Button
                navCrud.EnableButton(ButtonType.Print, true);

                EnableDisable(true);
                navCrud.EnableButton(ButtonType.Info, true);

                FillActProLoss = new List<tblActualProLoss>();

                // The grid is bound and Excel enabled only when the error check passes and the
                // result unpacks into the list; otherwise the user sees the no-data message and
                // Excel stays disabled.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out FillActProLoss))
                {
                    navCrud.EnableButton(ButtonType.ExportToExcel, true);
                    grdAccuredBrok.ItemsSource = FillActProLoss;
                    // Collapses the top filter panel once data is shown.
                    layoutTop.IsCollapsed = true;
                }
                else
                {
                    MessageHelper.Show("Data does not exist for Criteria Specified", "Criteria Problem", nchkEntireFirmnumber);
                    return;
                }
            }
            catch (Exception ex)
            {
                //function Call
                IsLoading = false;
                // On an exception the loader is hidden and the controls are unlocked before
                // logging, so the screen does not stay frozen.
                EnableDisable(true);
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Service Method for Fill Details Methodload Balance Progress
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void loWebSrv1_getBrokergeDetailsCompleted(object sender, getBrokergeDetailsCompletedEventArgs e)
        {
            // Hide Loader
            IsLoading = false;

            loWebSrv1.getBrokergeDetailsCompleted -= loWebSrv1_getBrokergeDetailsCompleted;
            mList = null;

            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out mList))
            {
                // The booktypes are kept in a field rather than bound here, so the exchange-change
                // helper can use them.
                _ExchangMaster = DeCompressor.Execute<List<getExchangemaster>>(mList[0].ListItem);
                _BookType = DeCompressor.Execute<List<Booktype>>(mList[1].ListItem);

                cboExchange.ItemsSource = _ExchangMaster;
                // Selecting the first exchange raises the exchange-change handler, which works
                // with the booktype combo.
                cboExchange.SelectedIndex = 0;

                //GetProduct Master
                lstProduct = DeCompressor.Execute<List<GetProductMaster>>(mList[2].ListItem);
                //assigning values to product group combobox.....
                cboProduct.ItemsSource = lstProduct;
                // The product combo displays descriptions and carries product codes as values,
                // which cboProduct_PopupClosed and RefreshClick read back through
                // GetProductMaster.
                cboProduct.DisplayMember = "CPRODUCTDESCRIPTION";
                cboProduct.ValueMember = "NPRODUCTCODE";
                cboProduct.SelectedIndex = 0;

                _FirmMaster = DeCompressor.Execute<List<GetFirmMaster>>(mList[3].ListItem);
                //If Option is MIS Reports, Firm Number has to be Selected
                if (OptionType == "MISReports584")
                {
                    // For the jobbing turnover view, marks the firm matching the company's current
                    // firm number as selected, for example a user firm code equal to
                    // CurrentCompany.Firmnumber.
                    foreach (GetFirmMaster loobj in _FirmMaster)
                    {
                        if (loobj.CUSERFIRMCODE == CurrentCompany.Firmnumber)
                            loobj.NSelect = true;
                    }
                }
                ccboFirmnumber.ItemsSource = _FirmMaster;
                ccboFirmnumber.DisplayMember = "CUSERFIRMCODE";
                ccboFirmnumber.ValueMember = "CUSERFIRMCODE";
                // Firms show and carry their user firm code; the text starts at the current
                // company's firm number.
                ccboFirmnumber.Text = CurrentCompany.Firmnumber;
            }
            
            // Focus is deferred through the dispatcher and is set even when the masters failed to
            // load. It skips the institutional view, whose firm group is hidden, and a firm box
            // that has not loaded yet.
            this.Dispatcher.BeginInvoke(() =>
            {
                if (OptionType != "AddonUtili1483" && nchkEntireFirmnumber != null)
                    nchkEntireFirmnumber.Focus();
            });

        }


        /// <summary>
        /// Service Method for Fill Details Methoddodprint Balance Progress
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void loWebSrv_getDosActualProfitLossCompleted(object sender, getDosActualProfitLossCompletedEventArgs e)
        {

            // Print-path completion. OutputIndex 0 prints in mode 1, 1 writes in mode 2, and 3
            // uses mode 4. Index 2 never reaches here because the OK handler sends it to the
            // Window path.
            try
            {
                IsLoading = false;
                EnableDisable(true);
                navCrud.EnableButton(ButtonType.Info, true);
                navCrud.EnableButton(ButtonType.Print, true);
                // Unsbscribe for Refresh Event
                loWebSrv.getDosActualProfitLossCompleted -= loWebSrv_getDosActualProfitLossCompleted;

                // A null result means no data. A result with an error is passed to ErrorHandle and
                // nothing is printed.
                if (e.Result != null)
                {
                    if (DeCompressor.ErrorHandle(e.Error))
                    {
                        if (_PrintOptionsSC.OutputIndex == 0)
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1);
                        else if (_PrintOptionsSC.OutputIndex == 1)
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 2);
                        else if (_PrintOptionsSC.OutputIndex == 3)
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4);
                    }
                }
                else
                    MessageHelper.Show("No Data Exist for the Code Selected by You", "Incorrect Data Input", nchkEntireFirmnumber);
            }
            catch (Exception ex)
            {
                EnableDisable(true);
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Service Method for Fill Details Actual Profit Loss Window Preview
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void mWindowRep_getDosActualProfitLossCompleted(object sender, ReportDataProxy.getDosActualProfitLossCompletedEventArgs e)
        {
            // Preview completion. It unzips the XML data, then for every view except institutional
            // market difference builds the profit/loss report with company details, selection text
            // and the column captions.
            try
            {
                strReportName = string.Empty;
                navCrud.EnableButton(ButtonType.ExportToExcel, true);
                navCrud.EnableButton(ButtonType.Print, true);
                navCrud.EnableButton(ButtonType.Info, true);

                EnableDisable(true);
                mWindowRep.getDosActualProfitLossCompleted -= mWindowRep_getDosActualProfitLossCompleted;
                IsLoading = false;
                DeCompressor.UnZipFile(e.Result, ".xml");
                if (OptionType != "AddonUtili1483")
                {
                    ActualProLossRPT _nRpt = new ActualProLossRPT();

                    // Both branches leave lcFirm as "Firm Number : ALL ".
                    if (nchkEntireFirmnumber.IsChecked == true)
                    {
                        lcFirm = "Firm Number : " + ccboFirmnumber.Text;
                        lcFirm = "Firm Number : ALL ";
                    }
                    else
                    {
                        lcFirm = "Firm Number : ALL ";
                    }
                    if (nchkEntireExchange.IsChecked == true)
                        lcExch = "  Exchange : ALL ";
                    else
                        lcExch = "  Exchange : " + cboExchange.DisplayText;

                    if (nchkEntireBooktype.IsChecked == true)
                        lcBook = "  BookType : ALL ";
                    else
                        lcBook = "  BookType : " + cboBooktype.DisplayText;

                    // The settlement and date texts come straight from the controls as shown at
                    // preview time; the dates go through ToLocalTime before formatting.
                    lcSettle = " Settlement From : " + ntxtSettlementfrom.Text.ToString() + " To : " + ntxtSettlementto.Text.ToString();

                    lcDate = "Date From : " + Convert.ToDateTime(dtxtDateFrom.EditValue).ToLocalTime().ToShortDateString() + " To : " + Convert.ToDateTime(dtxtDateTo.EditValue).ToLocalTime().ToShortDateString();

                    // The report receives the zip name without ".zip" plus the option type, joined
                    // by a comma; for example "abc.zip" with "MISReports548" gives
                    // "abc,MISReports548".
                    _nRpt.Parameters["cRptZipFileName"].Value = e.Result.ZipName.Replace(".zip", "")+","+OptionType;
                    _nRpt.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                    _nRpt.Parameters["pcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    _nRpt.Parameters["pcCompanyAdd"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;

                    _nRpt.Parameters["pcSelectionCriteria"].Value = lcFirm + lcExch + lcBook + lcSettle;
                    _nRpt.Parameters["pcTransactionDate"].Value = lcDate;
                    _nRpt.Parameters["hdCode"].Value = hdCode;
                    _nRpt.Parameters["hdName"].Value = hdName;
                    // Constructing ReportModel with the report and this screen is the step that
                    // hands the report on; its result is not kept.
                    new ReportModel(_nRpt, this);
                }
            }
            catch (Exception ex)
            {
                EnableDisable(true);
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Service Method for Fill Details DosBusinessVolumeCompleted Window Preview
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void mWindowRep_DosBusinessVolumeCompleted(object sender, ReportDataProxy.DosBusinessVolumeCompletedEventArgs e)
        {
            // Business-volume preview completion. After the error check it unzips the data and
            // fills the business-volume report with company details, selection text and a fixed
            // report code.
            try
            {
                strReportName = string.Empty;
                navCrud.EnableButton(ButtonType.ExportToExcel, true);
                navCrud.EnableButton(ButtonType.Print, true);
                navCrud.EnableButton(ButtonType.Info, true);

                EnableDisable(true);
                mWindowRep.DosBusinessVolumeCompleted -= mWindowRep_DosBusinessVolumeCompleted;

                IsLoading = false;
                if (e.Result != null)
                {
                    if (DeCompressor.ErrorHandle(e.Error))
                    {
                        DeCompressor.UnZipFile(e.Result, ".xml");

                        BusinessVolumeRPT _nRpt = new BusinessVolumeRPT();

                        if (nchkEntireExchange.IsChecked == true)
                            lcExch = "Exchange : ALL ";
                        else
                            lcExch = "Exchange : " + tcExchangecode;

                        // The product caption uses lcProductDesc, which RefreshClick leaves at the
                        // description of the last product in the selection.
                        if (nchkEntireProduct.IsChecked == true)
                            lcBook = "Product : ALL ";
                        else
                            lcBook = "Product : " + lcProductDesc;

                        lcDate = "Date From : " + Convert.ToDateTime(dtxtDateFrom.EditValue).ToLocalTime().ToShortDateString() + " To : " + Convert.ToDateTime(dtxtDateTo.EditValue).ToLocalTime().ToShortDateString();

                        // The zip name is passed without its extension, and the TransactionBook
                        // parameter is the string "False".
                        _nRpt.Parameters["cRptZipFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                        _nRpt.Parameters["TransactionBook"].Value = "False";

                        _nRpt.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        _nRpt.Parameters["pcFinancialYear"].Value = CurrentCompany.FinancialYear;
                        _nRpt.Parameters["pcCompanyAdd"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;

                        _nRpt.Parameters["pcSelectionCriteria"].Value = lcExch + lcBook;
                        _nRpt.Parameters["pcTransactionDate"].Value = Convert.ToString(lcDate);
                        _nRpt.Parameters["pReportCode"].Value = Convert.ToString("Report #: 410");

                        new ReportModel(_nRpt, this);

                    }
                }
                else
                    MessageHelper.Show("No Data Exist for the Code Selected by You", "Incorrect Data Input", nchkEntireFirmnumber);
            }
            catch (Exception ex)
            {
                EnableDisable(true);
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Service Method for Fill Details DosBusinessVolume Print Balance Progress
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void loWebSrv_DosBusinessVolumeCompleted(object sender, DosBusinessVolumeCompletedEventArgs e)
        {
            // Business-volume print completion, using the same OutputIndex-to-mode mapping as the
            // profit/loss print: 0 to 1, 1 to 2, 3 to 4.
            try
            {
                navCrud.EnableButton(ButtonType.ExportToExcel, true);
                navCrud.EnableButton(ButtonType.Print, true);
                navCrud.EnableButton(ButtonType.Info, true);

                EnableDisable(true);
                // Unsbscribe for Refresh Event
                loWebSrv.DosBusinessVolumeCompleted -= loWebSrv_DosBusinessVolumeCompleted;
                // Hide the Loader
                IsLoading = false;

                if (e.Result != null)
                {
                    if (DeCompressor.ErrorHandle(e.Error))
                    {
                        if (_PrintOptionsSC.OutputIndex == 0)
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1);
                        else if (_PrintOptionsSC.OutputIndex == 1)
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 2);
                        else if (_PrintOptionsSC.OutputIndex == 3)
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4);
                    }
                }
                else
                    MessageHelper.Show("No Data Exist for the Code Selected by You", "Incorrect Data Input", nchkEntireExchange);
            }
            catch (Exception ex)
            {
                EnableDisable(true);
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Business-volume grid completion. A non-empty list is bound and enables Excel. An empty
        /// list clears the grid, disables Excel and shows "No Record found". A failed error check
        /// re-enables only Print and Info.
        /// </summary>
        private void loWebSrv_BusinessVolumeCompleted(object sender, BusinessVolumeCompletedEventArgs e)
        {

            try
            {
                // Unsubscribe
                loWebSrv.BusinessVolumeCompleted -= loWebSrv_BusinessVolumeCompleted;
                // Hide the Loader
                IsLoading = false;

                lstBisunessVolumeData = new List<tblActualProLoss>();

                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute( e.Result, out lstBisunessVolumeData))
                {
                    if(lstBisunessVolumeData.Count>0)
                    {
                        navCrud.EnableButton(ButtonType.ExportToExcel, true);
                        navCrud.EnableButton(ButtonType.Print,true);
                        navCrud.EnableButton(ButtonType.Info, true);
                        grdBusinessVol.ItemsSource = lstBisunessVolumeData;
                        layoutTop.IsCollapsed = true;
                        nchkEntireExchange.IsEnabled = true;
                    // Controls are unlocked on every branch so the filters can be changed for the
                    // next request.
                    EnableDisable(true);
                    }
                    else
                    {
                        navCrud.EnableButton(ButtonType.ExportToExcel, false);
                        navCrud.EnableButton(ButtonType.Info, true);
                        grdBusinessVol.ItemsSource = null;
                        MessageHelper.Show("No Record found ", "Business Volume");
                        nchkEntireExchange.IsEnabled = true;
                        EnableDisable(true);
                    }
                }
                else
                {
                    navCrud.EnableButton(ButtonType.Print, true);
                    navCrud.EnableButton(ButtonType.Info, true);
                    EnableDisable(true);
                }
            }
            catch (Exception ex)
            {
                //function Call
                IsLoading = false;
                EnableDisable(true);
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }
        #endregion

        /// <summary>
        /// Institutional market difference completion. It always re-enables Print and Info and
        /// unlocks the controls, then binds the rows to the main grid or clears it with a message
        /// when the list is empty.
        /// </summary>
        private void loWebSrv_getInstitutionalMarketDifferenceCompleted(object sender, getInstitutionalMarketDifferenceCompletedEventArgs e)
        {

            try
            {
                // Unsubscribe
                loWebSrv.getInstitutionalMarketDifferenceCompleted -= loWebSrv_getInstitutionalMarketDifferenceCompleted;
                // Hide the Loader
                IsLoading = false;

                navCrud.EnableButton(ButtonType.Print, true);
                EnableDisable(true);
                navCrud.EnableButton(ButtonType.Info, true);


                lstInstituMarketDiffData = new List<tblActualProLoss>();

                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lstInstituMarketDiffData))
                {
                    // If the error check fails, nothing is bound and no message is shown; the grid
                    // stays as RefreshClick cleared it.
                    if (lstInstituMarketDiffData.Count > 0)
                    {
                        grdAccuredBrok.ItemsSource = lstInstituMarketDiffData;
                        navCrud.EnableButton(ButtonType.ExportToExcel, true);

                        layoutTop.IsCollapsed = true;

                    }
                    else
                    {
                        navCrud.EnableButton(ButtonType.ExportToExcel, false);
                        navCrud.EnableButton(ButtonType.Info, true);
                        grdAccuredBrok.ItemsSource = null;
                        MessageHelper.Show("No Record found ", "Institutional Market Difference");
                        nchkEntireExchange.IsEnabled = true;
                    }
                }

            }
            catch (Exception ex)
            {
                //function Call
                IsLoading = false;
                EnableDisable(true);
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region "Control Fills"

        #region "ReportCodeAssign"

        /// <summary>
        /// Maps the option type to a report number and assigns it to the grid view. An option not
        /// listed here keeps the number the constructor chose, which is "228" for unlisted values.
        /// </summary>
        private void ReportCodeAssign()
        {
            if (OptionType == "BranchHOBr1164")
            {
                lcReportNo = "302";
            }
            else if (OptionType == "AddonUtili1483")
            {
                lcReportNo = "451";
            }
            else if (OptionType == "SEBIInspec1709")
            {
                lcReportNo = "410";
            }
            else if (OptionType == "MISReports584")
            {
                lcReportNo = "305";
            }
            else if (OptionType == "MISReports548")
            {
                lcReportNo = "228";
            }

            grvwAccuredBrok.ReportCode = lcReportNo;

        }
        #endregion

        #region "Button Functions"

        /// <summary>
        /// Button Functions
        /// </summary>
        private void ButtonFuncCall()
        {
            // Every delegate returns true after calling its action; Refresh goes through the same
            // RefreshClick as Print and Window, with "Refresh" as the mode.
            navCrud.RefreshFunc = () => { RefreshClick("Refresh"); return true; };
            navCrud.ExportToExcelFunc = () => { ExcelClick(); return true; };
            navCrud.PrintFunc = () => { PrintClick(); return true; };
            // Code to Show Shortcut Key Controls
            navCrud.InfoFunc = () => { InfoClick(); return true; };
        }

        #endregion

        #region "Generate Columns for Grid"

        /// <summary>
        /// Generate Columns for Grid
        /// </summary>
        /// <param name="OptionType"></param>
        private void GridColumGenerator(String OptionType)
        {
            // Builds the main grid columns from six parallel pipe-separated strings. For example,
            // the first branch column is header "Branch Code", field CBRANCHCODE, type "C", width
            // 80, visible "Y" and summary "N". The field names must match properties of the rows
            // later bound to grdAccuredBrok.
            try
            {
                lcFieldHeader = string.Empty;
                lcFieldName = string.Empty;
                lcDataType = string.Empty;
                lcColumnWidth = string.Empty;
                lcColumnVisible = string.Empty;
                lcColumnSummary = string.Empty;

                // A new generator is created on each call, replacing any earlier one.
                grdColumnGenerate = new SearchBox();

                if (OptionType == "BranchHOBr1164")
                {
                    // Branch H.O
                    lcFieldHeader = "Branch Code|Branch Name|Region Code|Region Name|Zone Code|Zone Name|Del. Buy Qty.|Del. Buy Value|Del. Sell Qty.|Del. Sell Value|Net Qty|Del Value|Average|Spec. Buy Qty|Spec. Buy Value|Spec. Sell qty|Spec. Sell Value|Profit/Loss|FO Booked Profit Loss|UnBooked Profit Loss";
                    lcFieldName = "CBRANCHCODE|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|NDRQUANTITY|NDEBITVALUE|NCRQUANTITY|NCREDITVALUE|NNETQUANTITY|NDELVALUE|NAVERAGE|NSPECDRQTY|NSPECDRVALUE|NSPECCRQTY|NSPECCRVALUE|NPROLOSS|NFOBOOKEDPROLOSS|NUNBOOKEDPROLOSS";
                    lcDataType = "C|C|C|C|C|C|N|N2|N|N2|N|N2|N2|N|N2|N|N2|N2|N2|N2";
                    lcColumnWidth = "80|200|80|180|80|180|100|110|100|110|100|100|80|105|120|105|115|100|120|120";
                    lcColumnSummary = "N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    // Region and zone code/name columns are generated but hidden ("N" in the
                    // visible list), so they exist for the grid's own column chooser or export,
                    // depending on SearchBox.
                    lcColumnVisible = "Y|Y|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";

                }
                else if (OptionType == "MISReports584")
                {
                    //MIS Reports  (added Settlement on 2015/01/20)
                    lcFieldHeader = "Exchange|Book Type|Settlement|Trans. Date|Del. Buy Qty.|Del. Buy Value|Del. Sell Qty.|Del. Sell Value|Net Qty|Del Value|Average|Spec. Buy Qty|Spec. Buy Value|Spec. Sell qty|Spec. Sell Value|Profit/Loss|FO Booked Profit Loss|UnBooked Profit Loss";
                    lcFieldName = "CEXCHCODE|CBOOKTYPE|CVALLAN|DTRANSACTIONDATE|NDRQUANTITY|NDEBITVALUE|NCRQUANTITY|NCREDITVALUE|NNETQUANTITY|NDELVALUE|NAVERAGE|NSPECDRQTY|NSPECDRVALUE|NSPECCRQTY|NSPECCRVALUE|NPROLOSS|NFOBOOKEDPROLOSS|NUNBOOKEDPROLOSS";
                    lcDataType = "C|C|C|D|N|N2|N|N2|N|N2|N2|N|N2|N|N2|N2|N2|N2";
                    lcColumnWidth = "80|120|100|100|100|110|100|110|100|100|80|105|120|105|115|100|120|120";
                    lcColumnSummary = "N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    // Every jobbing turnover column is visible, and all numeric ones from delivery
                    // buy quantity onward are summed.
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                }
                else if(OptionType=="AddonUtili1483")
                {
                    //Institutional Marker Difference
                    lcFieldHeader = "Exchange|Book Type|Settlement|Sauda Date| Customer Dr| Customer Cr| Exchange Dr | Exchange Cr| Net Difference";
                    lcFieldName = "CEXCHCODE|CBOOKTYPE|CVALLAN|DTRANSACTIONDATE|NDEBITVALUE|NCRQUANTITY|NCREDITVALUE|NNETQUANTITY|NDELVALUE";
                    lcDataType = "C|C|C|D|N2|N2|N2|N2|N2";
                    lcColumnWidth = "80|120|100|110|120|120|120|120|120";
                    lcColumnSummary = "N|N|N|N|Y|Y|Y|Y|Y";
                    // Institutional view: nine columns, where the four date/code columns have no
                    // summary and the five value columns do.
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
                }
                else
                {
                    //Client Actual 548
                    lcFieldHeader = "Client Code|Client Name|Region Code|Region Name|Zone Code|Zone Name|Del. Buy Qty.|Del. Buy Value|Del. Sell Qty.|Del. Sell Value|Net Qty|Del Value|Average|Spec. Buy Qty|Spec. Buy Value|Spec. Sell qty|Spec. Sell Value|Profit/Loss|FO Booked Profit Loss|UnBooked Profit Loss|Terminal Code|Family|Sub Code|Branch Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Options Booked Profit - Loss|Futures Unbooked Profit Loss|Options Unbooked Profit Loss ( Option Rate)|Unbooked Profit Loss (Option Rate)|Booked Profit Loss (Option Rate)|Cash Extra Charges|Derivatives Extra Charges|Future Booked Profit Loss|FO Sq. Off Qty.|FO Sq. Off Value";
                    // Client column set with 39 entries in each string. It is the default for
                    // unlisted option types and is replaced as a whole below for "MISReports548".
                    lcFieldName = "CCLIENTCODE|CCLIENTNAME|CROCODE|CRONAME|CZOCODE|CZONAME|NDRQUANTITY|NDEBITVALUE|NCRQUANTITY|NCREDITVALUE|NNETQUANTITY|NDELVALUE|NAVERAGE|NSPECDRQTY|NSPECDRVALUE|NSPECCRQTY|NSPECCRVALUE|NPROLOSS|NFOBOOKEDPROLOSS|NUNBOOKEDPROLOSS|CTERMCODE|CFAMILY|CSUBCODE|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|NOPTBOOKEDPROLOSS|NFUTUNBOOKEDPROLOSS|NOPTMARKUNBOOKEDPROLOSS|NUNMARKBOOKEDPROLOSS|NUNOPTBOOKEDPROLOSS|NCASHCHARGES|NFOCHARGES|NFUTBOOKEDPROLOSS|NFOSQOFFQTY|NFOSQOFFVALUE";
                    lcDataType = "C|C|C|C|C|C|N|N2|N|N2|N|N2|N2|N|N2|N|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2";
                    lcColumnWidth = "80|200|80|180|80|180|100|110|100|110|100|100|80|105|120|105|115|100|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120";
                    lcColumnSummary = "N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|N|N";
                    lcColumnVisible = "Y|Y|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|N|N";

                    // "MISReports548" replaces all six strings with its own 66-entry set, adding
                    // delivery and outstanding profit/loss columns, hierarchy names and codes, and
                    // two overall profit/loss totals.
                    if (OptionType == "MISReports548")
                    {
                        lcFieldHeader = "Client Code|Client Name|Region Code|Region Name|Zone Code|Zone Name|Del. Buy Qty.|Del. Buy Value|Del. Sell Qty.|Del. Sell Value|Delivery P/L|O/s Buy qty|O/S Buy Value|O/s Buy Average|O/s Sell Qty|O/s Sell Value|O/s Sell Avg|O/s Profit|Spec. Buy Qty|Spec. Buy Value|Spec. Sell qty|Spec. Sell Value|Profit/Loss|FO Booked Profit Loss|FO UnBooked Profit Loss|Terminal Code|Family|Sub Code|Branch Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Options Booked Profit - Loss|Futures Unbooked Profit Loss|Options Unbooked Profit Loss ( Option Rate)|Option Unbooked Profit Loss (Market Rate)|FO UNbooked Profit Loss (Option Rate)|Cash Extra Charges|Derivatives Extra Charges|Future Booked Profit Loss|FO Sq. Off Qty.|FO Sq. Off Value|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Overall Profit/Loss|Overall Profit/Loss On Options rate";
                        lcFieldName = "CCLIENTCODE|CCLIENTNAME|CROCODE|CRONAME|CZOCODE|CZONAME|NDRQUANTITY|NDEBITVALUE|NCRQUANTITY|NCREDITVALUE|nDeliveryprlo|NNETQUANTITY|NDELVALUE|NAVERAGE|nOsSalesqty|nOssalesdelvalue|nSalesaverage|nOsprofitloss|NSPECDRQTY|NSPECDRVALUE|NSPECCRQTY|NSPECCRVALUE|NPROLOSS|NFOBOOKEDPROLOSS|NUNBOOKEDPROLOSS|CTERMCODE|CFAMILY|CSUBCODE|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|NOPTBOOKEDPROLOSS|NFUTUNBOOKEDPROLOSS|NOPTMARKUNBOOKEDPROLOSS|NUNMARKBOOKEDPROLOSS|NUNOPTBOOKEDPROLOSS|NCASHCHARGES|NFOCHARGES|NFUTBOOKEDPROLOSS|NFOSQOFFQTY|NFOSQOFFVALUE|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|nOverallprofitloss|nOverallprofitlossonoptions";
                        lcDataType = "C|C|C|C|C|C|N|N2|N|N2|N2|N|N2|N2|N2|N2|N2|N2|N|N2|N|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2";
                        lcColumnWidth = "80|200|80|180|80|180|100|110|100|110|110|100|100|80|80|80|80|100|105|120|105|115|100|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|120|120";
                        lcColumnSummary = "N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y";
                        lcColumnVisible = "Y|Y|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y";

                    }
                }

                // Only the client actual profit/loss view sets a display template on the NPROLOSS
                // column, taken from this control's resources; Dispose later sets that resource to
                // null.
                if(OptionType== "MISReports548")
                {
                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, grdAccuredBrok, "", false, "", "");
                    grdAccuredBrok.Columns["NPROLOSS"].DisplayTemplate = Resources["ProLossTemplate"] as ControlTemplate; 
                }
                else
                {
                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, grdAccuredBrok, "", false, "", "");
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #endregion

        #region "Shortcut Key - Control Fill"
        /// <summary>
        /// Raises the base-class flag that shows the shortcut help.
        /// </summary>
        private void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Lists the Excel, Refresh and Print shortcuts and fills the base shortcut grid with them.
        /// </summary>
        private void ShortCutBind()
        {
            
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Option" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
        #endregion

        #region "Button Functions"

        #region "RefreshClick"

        /// <summary>
        /// Reresh Click
        /// </summary>
        /// <param name="tcOption"></param>
        private void RefreshClick(string tcOption)
        {
            // One path for Refresh, Print and Window. It parses and checks dates, checks firm,
            // booktype, settlement and exchange selections, builds the code strings and flags,
            // locks the UI, and starts the service call for the mode and option. Any failed check
            // shows a message and returns before IsLoading is set.
            try
            {

                DateTime loconvertFDate;
                DateTime loconvertTDate;
                tdStartdate = new DateTime();
                tdEnddate = new DateTime();

                // The market date is read from the picker's value, not its text, and goes only to
                // the profit/loss calls.
                DateTime tdMarketDate = dtMarketDate.DateTime;

                // Value Validations
                // Date Validation
                if (dtxtDateFrom.DisplayText.Length == 8)
                    loconvertFDate = DateTime.ParseExact(Helper.year4Dig(dtxtDateFrom.DisplayText), "dd/MM/yy", new CultureInfo("en-GB"));
                else
                    loconvertFDate = DateTime.ParseExact(Helper.year4Dig(dtxtDateFrom.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                if (dtxtDateTo.DisplayText.Length == 8)
                    loconvertTDate = DateTime.ParseExact(Helper.year4Dig(dtxtDateTo.DisplayText), "dd/MM/yy", new CultureInfo("en-GB"));
                else
                    loconvertTDate = DateTime.ParseExact(Helper.year4Dig(dtxtDateTo.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));


                // Date checks are skipped for institutional market difference. The others must
                // fall inside the company's global start and end dates.
                if (OptionType != "AddonUtili1483")
                {
                    DateTime FDate = DateTime.ParseExact(CurrentCompany.GlobalStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                    DateTime ToDate = DateTime.ParseExact(CurrentCompany.GlobalEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));

                    if ((loconvertTDate - loconvertFDate).Days < 0)
                    {
                        MessageHelper.Show("From Date can not be greater than To Date", "Date Problem", dtxtDateFrom);
                        return;
                    }

                    // For example, a global start of 01/04/2020 and a From date of 31/03/2020 give
                    // a difference of 1 day, which is above 0, so the request is rejected.
                    if ((FDate - loconvertFDate).Days > 0)
                    {
                        MessageHelper.Show("From Date can not be Less than Setup Date", "Date Problem", dtxtDateFrom);
                        return;
                    }

                    if ((loconvertTDate - loconvertFDate).Days < 0)
                    {
                        MessageHelper.Show("To Date can not be Less than From Date", "Date Problem", dtxtDateFrom);
                        return;
                    }

                    // A To date one day after the global end gives -1 days and is rejected.
                    if ((ToDate - loconvertTDate).Days < 0)
                    {
                        MessageHelper.Show("To Date can not be Greater than Setup Date", "Date Problem", dtxtDateTo);
                        return;
                    }
                }



                // Check for Firmnumber
                if (OptionType != "SEBIInspec1709")
                {
                    // The firm selection is checked only for views that show the firm group, and
                    // only when the box is checked.
                    if (OptionType != "AddonUtili1483")
                    {
                        if (nchkEntireFirmnumber.IsChecked == true)
                        {
                            if (ccboFirmnumber.SelectedItems.Count == 0)
                            {
                                MessageHelper.Show("Please Select Firmnumber to Retrieve Data", "Firmnumber Problem", ccboFirmnumber);
                                return;
                            }
                        }
                    }

                    // Booktype selection and both settlement boxes are required only when entire
                    // booktype is unchecked; otherwise the full range and all booktypes are used.
                    if (nchkEntireBooktype.IsChecked == false)
                    {
                        if (cboBooktype.SelectedItems.Count == 0)
                        {
                            MessageHelper.Show("Please Select Booktype to Retrieve Data", "Booktype Problem", cboBooktype);
                            return;
                        }

                        if (string.IsNullOrWhiteSpace(ntxtSettlementfrom.Text))
                        {
                            MessageHelper.Show("From Settlement can not be left Empty", "Settlement Problem", ntxtSettlementfrom);
                            return;
                        }
                        if (string.IsNullOrWhiteSpace(ntxtSettlementto.Text))
                        {
                            MessageHelper.Show("From Settlement can not be left Empty", "Settlement Problem", ntxtSettlementto);
                            return;
                        }
                    }
                }
                if (nchkEntireExchange.IsChecked == false)
                {
                    if (cboExchange.SelectedItems.Count == 0)
                    {
                        MessageHelper.Show("Please Select Exchange to Retrieve Data", "Exchange Problem", cboExchange);
                        return;
                    }
                }

                lcProductcode = string.Empty;
                lcProduct = string.Empty;
                // Product codes are collected only for business volume; the other views send no
                // product filter.
                if (OptionType == "SEBIInspec1709")
                {
                    if (nchkEntireProduct.IsChecked == true)
                    {
                        tnEntireProduct = 1;
                        lcProductcode = string.Empty;
                        lcProduct = string.Empty;
                        lcProductDesc = string.Empty;
                    }
                    else
                    {
                        tnEntireProduct = 0;
                        var objSelProduct = cboProduct.SelectedItems;

                        // For example, products 3 and 7 give lcProduct "3,7,", and lcProductDesc
                        // holds only the description of product 7.
                        for (int i = 0; i <= objSelProduct.Count - 1; i++)
                        {
                            var objSelected = objSelProduct[i] as GetProductMaster;
                            lcProductDesc = objSelected.CPRODUCTDESCRIPTION.ToString().Trim();
                            lcProductcode = objSelected.NPRODUCTCODE.ToString().Trim();
                            lcProduct = lcProduct + lcProductcode + ",";
                        }
                    }
                }
                // Check for Firmnumber
                lcFirmstring = string.Empty;
                lcFirmcode = string.Empty;
                tnFirmselection = 0;
                // The firm list is built only for views with a firm group. The last comma is
                // removed when the string is longer than 2 characters, so "A,B," becomes "A,B",
                // while a single one-character code "A," stays as it is.
                if (OptionType != "AddonUtili1483" && OptionType != "SEBIInspec1709")
                {
                    if (nchkEntireFirmnumber.IsChecked == true)
                    {
                        tnFirmselection = 1;

                        if (ccboFirmnumber.SelectedItems.Count == 0)
                        {
                            MessageHelper.Show("Please Select Firm number to Retrieve Data", "Firm Problem", ccboFirmnumber);
                            return;
                        }

                        var objSelFirm = ccboFirmnumber.SelectedItems;

                        for (int i = 0; i <= objSelFirm.Count - 1; i++)
                        {
                            var objSelected = objSelFirm[i] as GetFirmMaster;
                            lcFirmcode = objSelected.CUSERFIRMCODE.ToString().Trim();
                            lcFirmstring = lcFirmstring + lcFirmcode + ",";
                        }
                    }
                    if (lcFirmstring.Length > 2)
                        lcFirmstring = lcFirmstring.Substring(0, lcFirmstring.Length - 1);
                }
                tnEntireexchange = 0;
                tcExchangecode = string.Empty;
                tnEntirebooktype = 0;
                tcBooktypecode = string.Empty;
                // Both settlement boxes are parsed here for every view; a blank or non-numeric
                // display makes Convert.ToInt32 throw, and the catch logs it without starting a
                // request.
                tnStartvallan = Convert.ToInt32(ntxtSettlementfrom.DisplayText);
                tnEndvallan = Convert.ToInt32(ntxtSettlementto.DisplayText);

                if (tnStartvallan > tnEndvallan)
                {
                    MessageHelper.Show("Start Settlement can not be Greater than End Settlement", "Settlement Problem", ntxtSettlementfrom);
                    return;
                }

                // Resetting the boxes to 1 and 9999999 here does not change tnStartvallan and
                // tnEndvallan, which were already read above.
                if (nchkEntireExchange.IsChecked == true)
                {
                    tnEntireexchange = 1;
                    tcExchangecode = string.Empty;
                    ntxtSettlementfrom.EditValue = 1;
                    ntxtSettlementto.EditValue = 9999999;

                }
                else
                {
                    tnEntireexchange = 0;
                    lcExchcode = string.Empty;
                    // Each selected exchange code is appended with a comma; the trailing comma is
                    // removed below under the same longer-than-2 rule as the firm list.
                    for (int i = 0; i <= cboExchange.SelectedItems.Count - 1; i++)
                    {
                        tcExchangecode = tcExchangecode + ((getExchangemaster)cboExchange.SelectedItems[i]).CODE + ",";
                        lcExchcode = ((getExchangemaster)cboExchange.SelectedItems[i]).CODE;
                    }
                }

                if (OptionType != "SEBIInspec1709")
                {
                    if (nchkEntireBooktype.IsChecked == true)
                    {
                        tnEntirebooktype = 1;
                        tcBooktypecode = string.Empty;
                    }
                    else
                    {
                        tnEntirebooktype = 0;
                        for (int i = 0; i <= cboBooktype.SelectedItems.Count - 1; i++)
                        {
                            tcBooktypecode = tcBooktypecode + ((Booktype)cboBooktype.SelectedItems[i]).GroupCode + ",";
                        }

                        // The settlement range is read again when specific booktypes are chosen.
                        tnStartvallan = Convert.ToInt32(ntxtSettlementfrom.DisplayText);
                        tnEndvallan = Convert.ToInt32(ntxtSettlementto.DisplayText);
                    }
                }

                if (tcExchangecode.Length > 2)
                    tcExchangecode = tcExchangecode.Substring(0, tcExchangecode.Length - 1);

                if (tcBooktypecode.Length > 2)
                    tcBooktypecode = tcBooktypecode.Substring(0, tcBooktypecode.Length - 1);

                tdStartdate = DateTime.ParseExact(Helper.year4Dig(dtxtDateFrom.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                tdEnddate = DateTime.ParseExact(Helper.year4Dig(dtxtDateTo.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));


                // Selecting every exchange one by one counts as the whole set; for example, 3 of 3
                // selected sets tnEntireexchange to 1 and clears the code list.
                if (cboExchange.ItemsSource != null)
                {
                    if (cboExchange.SelectedItems.Count == (cboExchange.ItemsSource as List<getExchangemaster>).Count)
                    {
                        tnEntireexchange = 1;
                        tcExchangecode = string.Empty;
                    }
                }

                // Locks the filters and the Info and Print buttons; each completion handler and
                // each catch in them unlocks them again.
                IsLoading = true;
                EnableDisable(false);
                navCrud.EnableButton(ButtonType.Info, false);
                navCrud.EnableButton(ButtonType.Print, false);

                // Sets the grouping angle and the caption pair that the preview report receives as
                // hdCode and hdName.
                if (OptionType == "BranchHOBr1164")
                {
                    //1 - Client Information
                    //3 - Branch wise
                    //4 - Exchange / Booktype wise
                    tnAngleselection = 3;
                    hdCode = "Branch Code";
                    hdName = "Branch Name";
                }
                else if (OptionType == "MISReports584")//MIS Reports
                {
                    tnAngleselection = 4;
                    hdCode = "Exchange";
                    hdName = "Booktype";
                }
                else if (OptionType == "AddonUtili1483") //For Institutiona Market Difference
                {
                    tnAngleselection = 4;
                    hdCode = "Exchange";
                    hdName = "Booktype";
                }
                else //For Client basic
                {
                    tnAngleselection = 1;
                    hdCode = "Client Code";
                    hdName = "Client Name";
                }

                tcClientfilter = string.Empty;
                lcFosaudaFilter = string.Empty;
                lcSaudaFilter = string.Empty;
                lcFilterString = string.Empty;
                // A new MIS client is created on every call and replaces the field, so completion
                // handlers attach to the newest client.
                loWebSrv = ServiceFactory.CreateMISReportsClient();
                // The margin percentage sent to the institutional call is always 0.
                float loMarginPer = 0;

                if (tcOption == "Refresh")
                {
                    #region "Refresh"

                    // Institutional market difference ignores firm selection and market date; it
                    // sends the exchange, booktype, settlement and date filters only.
                    if (OptionType == "AddonUtili1483")
                    {
                        grdAccuredBrok.ItemsSource = null;
                        loWebSrv.getInstitutionalMarketDifferenceCompleted += new EventHandler<getInstitutionalMarketDifferenceCompletedEventArgs>(loWebSrv_getInstitutionalMarketDifferenceCompleted);
                        loWebSrv.getInstitutionalMarketDifferenceAsync(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartvallan, tnEndvallan, loMarginPer, tdStartdate, tdEnddate);
                    }
                    else if (OptionType == "SEBIInspec1709")
                    {
                            // Business volume clears its grid and sends only the exchange codes,
                            // product list, entire-date flag and dates, after
                            // SetBusinessVolumeDates has set them.
                            grdBusinessVol.ItemsSource = null;

                            lcFilterString = string.Empty;
                            lcFosaudaFilter = string.Empty;

                            SetBusinessVolumeDates();

                            loWebSrv.BusinessVolumeCompleted += new EventHandler<BusinessVolumeCompletedEventArgs>(loWebSrv_BusinessVolumeCompleted);
                            loWebSrv.BusinessVolumeAsync(tcExchangecode, lcProduct, Convert.ToInt32(tdEntireDate), tdStartdate, tdEnddate);
                    }
                    else
                    {
                        //Client Actual Profit and Loss And Job Deli Report
                        if (OptionType == "MISReports548")
                        {
                            // Before the profit/loss request the Refresh click is logged with the
                            // menu name and id of the current view.
                            lcMainMenu = "MISReports";
                            lcMenuName = "Actual Profit Loss - Refresh Click";
                            lnMenuUniqueID = 548;
                        }
                        else if (OptionType == "MISReports584")
                        {
                            lcMainMenu = "MISReports";
                            lcMenuName = "Jobbing + Delivery Turnover Details - Refresh Click";
                            lnMenuUniqueID = 584;
                        }
                        else
                        {
                            lcMainMenu = "MISReports";
                            lcMenuName = "Branch-H.O. Brokerage Compare - Jobbing + Delivery Compare - Refresh Click";
                            lnMenuUniqueID = 1164;
                        }

                        mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                        mOptionHistory.OptionHistoryAsync(lcMainMenu, lcMenuName, lnMenuUniqueID);

                        grdAccuredBrok.ItemsSource = null;
                        loWebSrv.getActualProfitLossCompleted += new EventHandler<getActualProfitLossCompletedEventArgs>(loWebSrv_getActualProfitLossCompleted);
                        // Same filter set for all three profit/loss views; tnAngleselection and
                        // tnFirmselection decide how the service groups and filters.
                        loWebSrv.getActualProfitLossAsync(tnAngleselection, tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartvallan, tnEndvallan, tdStartdate, tdEnddate, tcClientfilter, tnFirmselection, lcFirmstring, tdMarketDate);
                    }
                    #endregion
                }
                else if (tcOption == "Print")
                {
                    #region "Print"

                    // The business-volume print path sets the entire-exchange and entire-product
                    // flags again from the check boxes before sending the print choice, copy
                    // count, file name and ordering key.
                    if (OptionType == "SEBIInspec1709")
                    {

                        SetBusinessVolumeDates();

                        if (nchkEntireExchange.IsChecked == true)
                            tnEntireexchange = 1;
                        else
                            tnEntireexchange = 0;

                        if (nchkEntireProduct.IsChecked == true)
                            tnEntireProduct = 1;
                        else
                            tnEntireProduct = 0;
                        loWebSrv.DosBusinessVolumeCompleted += new EventHandler<DosBusinessVolumeCompletedEventArgs>(loWebSrv_DosBusinessVolumeCompleted);
                        loWebSrv.DosBusinessVolumeAsync( tnEntireexchange,
                                                        tnEntireProduct,
                                                        lcProduct,
                                                        lcProductDesc,
                                                        tcExchangecode,
                                                        Convert.ToInt32(tdEntireDate),
                                                        tdStartdate,
                                                        tdEnddate,
                                                        _PrintOptionsSC.OutputIndex,
                                                        lnCopies,
                                                        _PrintOptionsSC.cFileName,
                                                        OptionType,
                                                        tcReportOutput);
                    }
                    else
                    {
                        // Profit/loss print: the grid filters plus the output index, copies, file
                        // name, option type, ordering key and market date.
                        loWebSrv.getDosActualProfitLossCompleted += new EventHandler<getDosActualProfitLossCompletedEventArgs>(loWebSrv_getDosActualProfitLossCompleted);
                        loWebSrv.getDosActualProfitLossAsync( tnAngleselection,
                                                              tnEntireexchange,
                                                              tcExchangecode,
                                                              tnEntirebooktype,
                                                              tcBooktypecode,
                                                              tnStartvallan,
                                                              tnEndvallan,
                                                              tdStartdate,
                                                              tdEnddate,
                                                              tcClientfilter,
                                                              tnFirmselection,
                                                              lcFirmstring,
                                                              _PrintOptionsSC.OutputIndex,
                                                              lnCopies,
                                                              _PrintOptionsSC.cFileName,
                                                              OptionType,
                                                              tcReportOutput,
                                                              tdMarketDate);
                    }
                    #endregion
                }
                else if (tcOption == "Window")
                {
                    #region "Window"

                    // The preview path creates a separate report client and subscribes its own
                    // completion, which unzips and displays rather than printing.
                    if (OptionType == "SEBIInspec1709")
                    {
                        SetBusinessVolumeDates();

                        mWindowRep = ServiceFactory.CreateMyReportsClient();
                        mWindowRep.DosBusinessVolumeCompleted += new EventHandler<ReportDataProxy.DosBusinessVolumeCompletedEventArgs>(mWindowRep_DosBusinessVolumeCompleted);
                        mWindowRep.DosBusinessVolumeAsync(tnEntireexchange,
                                                        tnEntireProduct,
                                                        lcProduct,
                                                        lcProductDesc,
                                                        tcExchangecode,
                                                        Convert.ToInt32(tdEntireDate),
                                                        tdStartdate,
                                                        tdEnddate,
                                                        _PrintOptionsSC.OutputIndex,
                                                        lnCopies,
                                                        _PrintOptionsSC.cFileName,
                                                        OptionType,
                                                        tcReportOutput);
                    }
                    else
                    {
                        mWindowRep = ServiceFactory.CreateMyReportsClient();
                        mWindowRep.getDosActualProfitLossCompleted += new EventHandler<ReportDataProxy.getDosActualProfitLossCompletedEventArgs>(mWindowRep_getDosActualProfitLossCompleted);
                        mWindowRep.getDosActualProfitLossAsync(tnAngleselection,
                                                                tnEntireexchange,
                                                                tcExchangecode,
                                                                tnEntirebooktype,
                                                                tcBooktypecode,
                                                                tnStartvallan,
                                                                tnEndvallan,
                                                                tdStartdate,
                                                                tdEnddate,
                                                                tcClientfilter,
                                                                tnFirmselection,
                                                                lcFirmstring,
                                                                _PrintOptionsSC.OutputIndex,
                                                                lnCopies,
                                                                _PrintOptionsSC.cFileName,
                                                                OptionType,
                                                                tcReportOutput,
                                                                tdMarketDate);
                    }
                    #endregion
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region "Excel Click Function"

        /// <summary>
        /// Exports whichever grid the view uses. The grid's filter is cleared first so every row is
        /// exported, and the header is built from the current selection text, with parts joined by
        /// "|".
        /// </summary>
        private void ExcelClick()
        {
            if(OptionType=="SEBIInspec1709")
            {
                if (grdBusinessVol.ItemsSource != null)
                {
                        mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                        mOptionHistory.OptionHistoryAsync("GeneralUtilities", "SEBI Inspection Report - Business Volume - Excel Click", 1709);

                        IsLoading = true;

                        grdBusinessVol.FilterString = null;
                        
                        if (nchkEntireExchange.IsChecked == true)
                            lcExch = "Exchange : ALL ";
                        else
                            lcExch = "Exchange : " + cboExchange.DisplayText;

                        if (nchkEntireProduct.IsChecked == true)
                            lcBook = "Product : ALL ";
                        else
                            lcBook = "Product : " + cboProduct.DisplayText;

                        lcDate = "Date From : " + Convert.ToDateTime(dtxtDateFrom.EditValue).ToLocalTime().ToShortDateString() + " To : " + Convert.ToDateTime(dtxtDateTo.EditValue).ToLocalTime().ToShortDateString();

                        sRepHdr = string.Empty;
                        lcExcelSheetFilename = string.Empty;
                        sRepHdr = "BUSINESS VOLUME HANDLED AS A BROKER FOR " + CurrentCompany.FinancialYear + "|" + lcDate + "|" + lcExch + lcBook;

                        lcExcelSheetFilename = "BusinessVolume";
                        // The business-volume export passes empty highlight-column and colour
                        // strings.
                        lcStr = ExportToExcel.ExportDataGrid(grdBusinessVol, lcExcelSheetFilename, lcExcelSheetFilename, sRepHdr, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);

                        if (!string.IsNullOrWhiteSpace(lcStr))
                            MessageHelper.Show(lcStr, "Export Done", nchkEntireFirmnumber);

                    // The business-volume branch shows no message when the grid has no data; the
                    // export is skipped silently.
                    IsLoading = false;
                }
            }
            else
            {
                if (grdAccuredBrok.ItemsSource != null)
                {
                    IsLoading = true;

                    grdAccuredBrok.FilterString = null;
                    // Here an unchecked firm box means all firms and a checked one shows the combo
                    // text, the same meaning RefreshClick uses.
                    if (nchkEntireFirmnumber.IsChecked == false)
                        lcFirm = "Firm Number : ALL ";
                    else
                        lcFirm = "Firm Number : " + ccboFirmnumber.Text;

                    if (nchkEntireExchange.IsChecked == true)
                        lcExch = "Exchange : ALL ";
                    else
                        lcExch = "Exchange : " + cboExchange.DisplayText;

                    if (nchkEntireBooktype.IsChecked == true)
                        lcBook = "  BookType : ALL ";
                    else
                        lcBook = "  BookType : " + cboBooktype.DisplayText;

                    lcSettle = " Settlement From : " + ntxtSettlementfrom.Text.ToString() + " To : " + ntxtSettlementto.Text.ToString();

                    lcDate = " Date From : " + Convert.ToDateTime(dtxtDateFrom.EditValue).ToLocalTime().ToShortDateString() + " To : " + Convert.ToDateTime(dtxtDateTo.EditValue).ToLocalTime().ToShortDateString();
                    sRepHdr = string.Empty;
                    lcExcelSheetFilename = string.Empty;
                    // The jobbing turnover branch sets no menu fields, so the click is logged with
                    // whatever lcMainMenu, lcMenuName and lnMenuUniqueID already hold from an
                    // earlier action.
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();

                    if (OptionType == "BranchHOBr1164")
                    {
                        lcMenuName = "Branch HO-Brokerage Compare - Jobbing + Delivery Comparison - Excel Click";
                        lnMenuUniqueID = 1164;
                        lcMainMenu = "MIS Reports";

                        sRepHdr = "Jobbing + Delivery Compare " + CurrentCompany.FinancialYear + "|" + lcFirm + lcDate + "|" + lcExch + lcBook + lcSettle;

                        lcExcelSheetFilename = "JobbingDelivery";
                    }
                    else if (OptionType == "MISReports584")
                    {
                        sRepHdr = "Jobbing + Delivery Turnover Details " + CurrentCompany.FinancialYear + "|" + lcFirm + lcDate + "|" + lcExch + lcBook + lcSettle;

                        lcExcelSheetFilename = "JobbingDelivery";
                    }
                    else if (OptionType == "AddonUtili1483")
                    {
                        lcMenuName = "Addon Utilities I - Institutional Market Difference - Excel Click";
                        lnMenuUniqueID = 1483;
                        lcMainMenu = "GeneralUtilities";

                        sRepHdr = "Institutional Difference Details for the Financial Year : " + CurrentCompany.FinancialYear + "|" + lcFirm + lcDate + "|" + lcExch + lcBook + lcSettle;

                        lcExcelSheetFilename = "InstitutionalDiff";
                    }
                    else
                    {
                        lcMenuName = "Actual Profit Loss - Excel Click";
                        lnMenuUniqueID = 548;
                        lcMainMenu = "MISReports";

                        sRepHdr = "CLIENT'S ACTUAL PROFIT LOSS FOR THE FINANCIAL YEAR : " + CurrentCompany.FinancialYear + "|" + lcFirm + lcDate + "|" + lcExch + lcBook + lcSettle;

                        lcExcelSheetFilename = "ActProLoss";
                    }

                    mOptionHistory.OptionHistoryAsync(lcMainMenu, lcMenuName, lnMenuUniqueID);

                    // The profit/loss export highlights the CCLIENTNAME and NNETQUANTITY columns
                    // in Cyan and Yellow, pairing the two lists by position.
                    lcStr = ExportToExcel.ExportDataGrid(grdAccuredBrok, lcExcelSheetFilename, lcExcelSheetFilename, sRepHdr, CurrentCompany.Telnofen, "CCLIENTNAME|NNETQUANTITY", "Cyan|Yellow", AppResources.XLVersion);

                    if (!string.IsNullOrWhiteSpace(lcStr))
                        MessageHelper.Show(lcStr, "Export Done", nchkEntireFirmnumber);

                    IsLoading = false;
                }
                else
                    MessageHelper.Show("Data does not exist to Export", "No Data", nchkEntireFirmnumber);
            }

        }

        #endregion

        #region "Print Click Function"

        /// <summary>
        /// Opens the print-option window. The print itself starts only when its OK handler runs,
        /// which then calls RefreshClick with "Print" or "Window".
        /// </summary>
        private void PrintClick()
        {
            if (OptionType == "BranchHOBr1164")
            {
                lcMenuName = "Branch HO-Brokerage Compare - Jobbing + Delivery Comparison - Print Click";
                lnMenuUniqueID = 1164;
                lcMainMenu = "MIS Reports";

                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync(lcMainMenu, lcMenuName, lnMenuUniqueID);
            }
            cFileName = string.Empty;

            // Window title and default output file name for each view.
            if (OptionType == "BranchHOBr1164")
            {
                _Title = "Jobbing + Deliver Comapre";
                cFileName = "JOBBINGDEL";
            }
            else if (OptionType == "MISReports584")
            {
                _Title = "Jobbing + Delivery Turnover Details";
                cFileName = "JOBBINGDELTURN";
            }
            else if (OptionType == "AddonUtili1483")
            {
                _Title = "Institutional Market Difference";
                cFileName = "INSTITUTIONALDIFFERENCE";
            }
            else if (OptionType == "SEBIInspec1709")
            {
                _Title = "BUSINESS VOLUME HANDLED AS A BROKER ";
                cFileName = "BUSINESSVOLUME";
            }
            else
            {
                _Title = "Clients Actual Profit / Loss Report";
                cFileName = "ACTPLLO";
            }

            // Print Option Screen Loading
            usrPrintOption = new BillPrintOption(" ");
            //Change OutputOption Label into Exchangewise and Segmentwise when Business Volume Report Opened..:
            if (OptionType == "SEBIInspec1709")
            {
                // For business volume the two ordering labels read "Exchange wise" and "Segment
                // wise", matching the Exchange and Product keys chosen in the OK handler.
                usrPrintOption.lblOutPutOption.Label = "Exchange wise";
                usrPrintOption.lblOutPutOption1.Label = "Segment wise";
            }
            // When the option control loads, the output list is filtered to drop the PDF and Email
            // choices, and the list gets focus.
            usrPrintOption.Loaded += (Src, e) =>
            {
                usrPrintOption.ccboOutput.ItemsSource = (from Y in ((PrintComboSC)(usrPrintOption.Resources["ComboFill"])).PrintOutputSC
                                                  where (Y.CValueMember != PrintOutputSC.ExportToPDF.ToString() &&
                                                         Y.CValueMember != PrintOutputSC.Email.ToString())
                                                  select Y).ToList();
                usrPrintOption.ccboOutput.Focus();
            };

            #region "Initialize"

            // Hides the client, account, brokerage, company and sub-client groups this report does
            // not use, and shows the ascending label.
            usrPrintOption.lytGrpClient.Visibility = Visibility.Collapsed;
            usrPrintOption.lytItemEntAcc.Visibility = Visibility.Collapsed;
            usrPrintOption.lytitmBrokageA.Visibility = Visibility.Collapsed;
            usrPrintOption.lytitmBrokageB.Visibility = Visibility.Collapsed;
            usrPrintOption.lytGrpCompany.Visibility = Visibility.Collapsed;
            usrPrintOption.lytGrpSubClient.Visibility = Visibility.Collapsed;
            usrPrintOption.lblAscend.Visibility = Visibility.Visible;

            usrPrintOption.ctxtFilename.Text = cFileName;

            #endregion

            usrPrintOption.OkClickEvent += new EventHandler(usrPrintOption_OkClickEvent);

            // The window's current action control is the option control's OK bar; closing it runs
            // dxBillPrint_Closed.
            dxBillPrint = new BaseDXWindow() { _CurrActionControl = usrPrintOption.navPrintOk };
            dxBillPrint.Title = _Title;

            dxBillPrint.Closed += new EventHandler(dxBillPrint_Closed);
            dxBillPrint.Content = usrPrintOption;
            dxBillPrint.Show();
        }
        #endregion

        #endregion

        #region "Partial Class Object Dispose"

        /// <summary>
        /// Called with false before a request and with true from completions and catches. Combos
        /// tied to an entire box are enabled only while that box is unchecked, so unlocking never
        /// enables a combo whose entire box is checked.
        /// </summary>
        private void EnableDisable(bool p_Opt)
        {
            try
            {
                nchkEntireExchange.IsEnabled = p_Opt;
                if (nchkEntireExchange.IsChecked == false)
                    cboExchange.IsEnabled = p_Opt;

                if (OptionType != "SEBIInspec1709")
                {
                    // The booktype box, combo and settlement boxes are toggled only when entire
                    // booktype is unchecked; when it is checked they keep their current state.
                    if (nchkEntireBooktype.IsChecked == false)
                    {
                        nchkEntireBooktype.IsEnabled = p_Opt;
                        cboBooktype.IsEnabled = p_Opt;
                        ntxtSettlementfrom.IsEnabled = p_Opt;
                        ntxtSettlementto.IsEnabled = p_Opt;
                    }
                }

                // For views with firm and date groups, the firm combo follows p_Opt only while the
                // firm box is unchecked, and the main date pickers always follow p_Opt.
                if (OptionType != "AddonUtili1483" && OptionType != "SEBIInspec1709")
                {
                    if (nchkEntireFirmnumber.IsChecked == false)
                        ccboFirmnumber.IsEnabled = p_Opt;

                    dtxtDateFrom.IsEnabled = p_Opt;
                    dtxtDateTo.IsEnabled = p_Opt;

                }
                else if (OptionType == "SEBIInspec1709")
                {
                    //Exchange
                    if (nchkEntireExchange.IsChecked == true)
                        cboExchange.IsEnabled = false;
                    else
                        cboExchange.IsEnabled = true;

                    //Entire Date
                    if (nchkEntireDate.IsChecked == true)
                    {
                        dtBVDateFrom.IsEnabled = false;
                        dtBVDateTo.IsEnabled = false;
                    }
                    else
                    {
                        dtBVDateFrom.IsEnabled = true;
                        dtBVDateTo.IsEnabled = true;
                    }

                    //Entire Product
                    if (nchkEntireProduct.IsChecked == true)
                        cboProduct.IsEnabled = false;
                    else
                        cboProduct.IsEnabled = true;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Fill Details
        /// </summary>
        public void FillDetails()
        {
            // Shows the loader and requests the master lists;
            // loWebSrv1_getBrokergeDetailsCompleted hides the loader and fills the combos.
            try
            {
                IsLoading = true;
                loWebSrv1 = ServiceFactory.CreateQuanevoDataClient();
                loWebSrv1.getBrokergeDetailsCompleted += new EventHandler<getBrokergeDetailsCompletedEventArgs>(loWebSrv1_getBrokergeDetailsCompleted);
                loWebSrv1.getBrokergeDetailsAsync();
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        #region "Page Header"

        /// <summary>
        /// The title is worked out from the OptionType field, which the constructor sets before
        /// calling this; the parameter itself is not read.
        /// </summary>
        private void GetTabHeading(String pOptionType)
        {
            _Title = "Clients Actual Profit / Loss";
            this.TabHeader = "Clients Actual Profit / Loss  - Main Window";

            if (OptionType == "BranchHOBr1164")
                _Title = "Branch Wise Jobbing + Delivery Turnover Details";
            else if (OptionType == "MISReports584")
                _Title = "Jobbing + Delivery Turnover Details";
            else if (OptionType == "AddonUtili1483")
                _Title = "Institutional Market Difference";
            else if (OptionType == "SEBIInspec1709")
                _Title = "Business volume handled as a Broker";

            TabHeader = _Title;
            
        }

        /// <summary>
        /// Repeats the title mapping, sets TabHeader and returns the title.
        /// </summary>
        public string GetTitle()
        {
            _Title = "Clients Actual Profit / Loss";
            if (OptionType == "BranchHOBr1164")
                _Title = "Branch Wise Jobbing + Delivery Turnover Details";
            else if (OptionType == "MISReports584")
                _Title = "Jobbing + Delivery Turnover Details";
            else if (OptionType == "AddonUtili1483")
                _Title = "Institutional Market Difference";
            else if (OptionType == "SEBIInspec1709")
                _Title = "Business volume handled as a Broker";


            TabHeader = _Title;
            return _Title;
        }
        #endregion

        /// <summary>
        /// Returns the firm check box, which is null until its Loaded handler has run.
        /// </summary>
        public Control DefaultFocusableControl { get { return nchkEntireFirmnumber; } }

        /// <summary>
        /// Teardown. Each service client is aborted before its handlers are removed and the field
        /// cleared, so no completion reaches this screen afterwards. The check-box fields are
        /// dereferenced without null checks, so all five must have been captured by their Loaded
        /// handlers first.
        /// </summary>
        public void Dispose()
        {
            // To avoid Unsubscribed error Destroy the webserice
            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                // Service 1-Actual PL
                loWebSrv.getActualProfitLossCompleted -= loWebSrv_getActualProfitLossCompleted;
                loWebSrv.getDosActualProfitLossCompleted -= loWebSrv_getDosActualProfitLossCompleted;
                // Service 2 Business VOLume
                loWebSrv.DosBusinessVolumeCompleted -= loWebSrv_DosBusinessVolumeCompleted;
                loWebSrv.BusinessVolumeCompleted -= loWebSrv_BusinessVolumeCompleted;
                //Institutional Market Difference
                loWebSrv.getInstitutionalMarketDifferenceCompleted -= loWebSrv_getInstitutionalMarketDifferenceCompleted;
                loWebSrv = null;
            }
            if (loWebSrv1 != null)
            {
                loWebSrv1.Abort();
                loWebSrv1.getBrokergeDetailsCompleted -= loWebSrv1_getBrokergeDetailsCompleted;
                loWebSrv1 = null;
            }

            if (mWindowRep != null)
            {
                mWindowRep.Abort();
                mWindowRep.getDosActualProfitLossCompleted -= mWindowRep_getDosActualProfitLossCompleted;
                mWindowRep.DosBusinessVolumeCompleted -= mWindowRep_DosBusinessVolumeCompleted;
                mWindowRep = null;
            }

            if(mOptionHistory!=null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }

            // Detaches the control event handlers. Removing a handler that is no longer attached
            // has no effect.
            nchkEntireDate.Loaded -= nchkDate_Loaded;
            nchkEntireDate.Checked -= nchkDate_Checked;
            nchkEntireDate.Unchecked -= nchkDate_Unchecked;

            chkProduct.EditValueChanged -= chkProduct_EditValueChanged;
            chkProduct.Unchecked -= chkProduct_Unchecked;
            chkProduct.Checked -= chkProduct_Checked;
            chkProduct.Loaded -= chkProduct_Loaded;

            cboExchange.SelectedIndexChanged -= cboExchange_SelectedIndexChanged;

            nchkEntireExchange.Checked -= nchkExchange_Checked;
            nchkEntireExchange.Unchecked -= nchkExchange_Unchecked;


            nchkEntireBooktype.EditValueChanged -= nchkBooktype_EditValueChanged;
            nchkEntireBooktype.Loaded -= nchkBooktype_Loaded;

            nchkEntireFirmnumber.Loaded -= nchkEntireFirmnumber_Loaded;
            nchkEntireFirmnumber.Checked -= nchkEntireFirmnumber_Checked;
            nchkEntireFirmnumber.Unchecked -= nchkEntireFirmnumber_Unchecked;
            ccboFirmnumber.KeyDown -= ccboFirmnumber_KeyDown;

            cboProduct.PopupClosed -= cboProduct_PopupClosed;

            // The print-option objects are detached and disposed only if they still exist; after a
            // confirmed print both are already null.
            if (usrPrintOption != null)
                usrPrintOption.OkClickEvent -= usrPrintOption_OkClickEvent;
            if (dxBillPrint != null)
                dxBillPrint.Closed -= dxBillPrint_Closed;

            nchkEntireExchange = null;
            nchkEntireBooktype = null;
            nchkEntireFirmnumber = null;
            nchkEntireDate = null;
            nchkEntireProduct = null;

            // dxBillPrint is disposed before being cleared.
            if (dxBillPrint != null)
                dxBillPrint.Dispose();

            dxBillPrint = null;
            _PrintOptionsSC = null;

            if (usrPrintOption != null)
                usrPrintOption.Dispose();

            usrPrintOption = null;

            // Clears the generator's grid columns and data before dropping the generator.
            if (grdColumnGenerate != null)
            {
                grdColumnGenerate.GridControl.Columns.Clear();
                grdColumnGenerate.GridControl.ItemsSource = null;
                grdColumnGenerate.DataContext = null;
            }
            grdColumnGenerate = null;

            // String variable
            OptionType = lcProductDesc = lcProductcode = tcProductcode = tcExchangecode = lcExchcode = tcBooktypecode = tcClientfilter = lcFirmstring = lcFirmcode = lcProduct = tcOptionType = lcExch = lcBook = lcFirm = lcDate = lcSettle = tcReportOutput = lcReportNo = lcFile = lcFieldHeader = lcFieldName = lcDataType = lcColumnWidth = lcColumnVisible = lcColumnSummary = hdCode = hdName = null;
            _Title = sRepHdr = lcStr = cFileName = lcExcelSheetFilename = lcFilterString = lcFosaudaFilter = lcSaudaFilter = strReportName = lcMainMenu = lcMenuName = null;

            // Each list is emptied before its field is set to null, also emptying any grid still
            // bound to the same list.
            if (_BookType != null)
                _BookType.Clear();
            _BookType = null;

            if (_ExchangMaster != null)
                _ExchangMaster.Clear();
            _ExchangMaster = null;

            if (_FirmMaster != null)
                _FirmMaster.Clear();
            _FirmMaster = null;

            if (_ActProLoss != null)
                _ActProLoss.Clear();
            _ActProLoss = null;

            if (lstProduct != null)
                lstProduct.Clear();
            lstProduct = null;

            if (FillActProLoss != null)
                FillActProLoss.Clear();
            FillActProLoss = null;

            if (mList != null)
                mList.Clear();
            mList = null;

            if (lstBisunessVolumeData != null)
                lstBisunessVolumeData.Clear();
            lstBisunessVolumeData = null;

            if (lstInstituMarketDiffData != null)
                lstInstituMarketDiffData.Clear();
            lstInstituMarketDiffData = null;

            if (lstShortcutInfo != null)
                lstShortcutInfo.Clear();
            lstShortcutInfo = null;

            #region Layout Area
            // Empties and clears the layout groups. Each field is set to null afterwards, so none
            // of these groups can be used again after Dispose.
            layoutTop.Children.Clear();
            layoutTop.Header = null;
            layoutTop = null;

            lytgFirmnumber.Children.Clear();
            lytgFirmnumber.HeaderTemplate = null;
            lytgFirmnumber.Header = null;
            lytgFirmnumber = null;

            lytgExchange.Children.Clear();
            lytgExchange.Header = null;
            lytgExchange.HeaderTemplate = null;
            lytgExchange = null;

            lytBooktype.Children.Clear();
            lytBooktype.Header = null;
            lytBooktype.HeaderTemplate = null;
            lytBooktype = null;

            lytDate.Children.Clear();
            lytDate.Header = null;
            lytDate = null;

            lyBusinessDate.Children.Clear();
            lyBusinessDate.Header = null;
            lyBusinessDate.HeaderTemplate = null;
            lyBusinessDate = null;

            lyMarketDt.Children.Clear();
            lyMarketDt.Header = null;
            lyMarketDt = null;

            lyProduct.Children.Clear();
            lyProduct.Header = null;
            lyProduct.HeaderTemplate = null;
            lyProduct = null;

            #endregion

            #region Common Area - Controls

            lblFirmnumber.Label = null;
            lblFirmnumber.Content = null;
            lblFirmnumber = null;

            // The combos are stripped of style, data context, items and member names before their
            // fields are cleared.
            if (ccboFirmnumber != null)
            {
                ccboFirmnumber.StyleSettings = null;
                ccboFirmnumber.DataContext = null;
                ccboFirmnumber.ItemsSource = null;
                ccboFirmnumber.DisplayMember = null;
                ccboFirmnumber.ValueMember = null;
            }
            ccboFirmnumber = null;

            lblExchange.Label = null;
            lblExchange.Content = null;
            lblExchange = null;

            if (cboExchange != null)
            {
                cboExchange.StyleSettings = null;
                cboExchange.DataContext = null;
                cboExchange.ItemsSource = null;
                cboExchange.DisplayMember = null;
                cboExchange.ValueMember = null;
            }
            cboExchange = null;

            if (cboBooktype != null)
            {
                cboBooktype.ItemTemplate = null;
                cboBooktype.StyleSettings = null;
                cboBooktype.DataContext = null;
                cboBooktype.ItemsSource = null;
                cboBooktype.DisplayMember = null;
                cboBooktype.ValueMember = null;
            }
            cboBooktype = null;

            ntxtSettlementfrom.Text = null;
            ntxtSettlementfrom.Mask = null;
            ntxtSettlementfrom.EditValue = null;
            ntxtSettlementfrom = null;

            ntxtSettlementto.Text = null;
            ntxtSettlementto.Mask = null;
            ntxtSettlementto.EditValue = null;
            ntxtSettlementto = null;

            lblproduct.Label = null;
            lblproduct.Content = null;
            lblproduct = null;

            // The product combo's popup grid columns are cleared only when it exposes a grid
            // control.
            if (cboProduct != null && cboProduct.GetGridControl() != null)
            {
                cboProduct.ItemsSource = null;
                cboProduct.PopupContentTemplate = null;
                cboProduct.DisplayMember = null;
                cboProduct.ValueMember = null;
                cboProduct.GetGridControl().Columns.Clear();
            }
            cboProduct = null;

            navCrud = null;

            dtMarketDate = null;

            dtBVDateTo = null;
            dtBVDateFrom = null;

            dtxtDateTo = null;
            dtxtDateFrom = null;

            #endregion

            #region "Grid View"

            // Client Actual Grid
            lyoutGrid.Children.Clear();
            lyoutGrid.Header = null;
            lyoutGrid = null;

            // Client Actual View
            if (grdAccuredBrok != null)
            {
                grdAccuredBrok.DataContext = null;
                grdAccuredBrok.Bands.Clear();
                grdAccuredBrok.TotalSummary.Clear();
                grdAccuredBrok.GroupSummary.Clear();
                grdAccuredBrok.ItemsSource = null;
                grdAccuredBrok.Columns.Clear();
            }
            grvwAccuredBrok = null;
            grdAccuredBrok = null;

            // Buisness Group
            lyBusinessVol.Children.Clear();
            lyBusinessVol.Header = null;
            lyBusinessVol = null;

            // Business Voulme Grid
            if (grdBusinessVol != null)
            {
                grdBusinessVol.DataContext = null;
                grdBusinessVol.Bands.Clear();
                grdBusinessVol.TotalSummary.Clear();
                grdBusinessVol.GroupSummary.Clear();
                grdBusinessVol.ItemsSource = null;
                grdBusinessVol.Columns.Clear();
            }
            grvwBusinessVol = null;
            grdBusinessVol = null;

            #endregion

            #region Convertor and Resource
            // Sets the converter and the profit/loss template resources to null.
            this.Resources["ActProLossConverter"] = null;
            this.Resources["ProLossTemplate"] = null;
            #endregion

            #region Root
            // Last, the root layout's data context and children are cleared.
            LayoutRoot.DataContext = null;
            LayoutRoot.Children.Clear();
            LayoutRoot = null;
            #endregion
        }

        #endregion

    }
}
