/*
 * Drives a report screen whose option name picks one of three reports: a client non-trading-days
 * list, a month-wise turnover, or an authorized-person turnover summary. The constructor chooses
 * the filters to show, loads either exchanges or branches, builds the grid columns and wires the
 * toolbar callbacks. Refresh, print and preview send asynchronous WCF calls, and each call gets a
 * completion handler that binds results to grClientInactDays or hands them on to printing or a
 * report. Those handlers share state through fields: dates, the exchange filter, flag and the
 * result lists. Dispose aborts the service clients, unhooks the handlers and clears every list and
 * control the screen holds.
 */
#region NameSpaces
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Editors;
using AppControls;
using DevExpress.Xpf.Editors.Settings;
using FenraTo.MISReportProxy;
using FenraTo.ReportDataProxy;
using FenraTo.LDErrorWriter;
using FenraTo.UtilityServiceProxy;
using FenraTo.AddonProxy;
#endregion

namespace FenraTo.MISReports.StatisticalInformation
{
    public partial class ClientInactiveDays : BaseControl, IBaseControl
    {
        #region Variables & Properties

        /// <summary>
        /// MIS reports client. FillBranchCode and each RefreshClick create a new one, and it serves
        /// the branch, non-trade-days and franchisee turnover calls.
        /// </summary>
        MISReportsServiceClient loWebSrv = null;
        /// <summary>
        /// Report client for the monthly volume grid, the window preview and the print, file and
        /// DOS-preview output. Each call that uses it first creates a fresh instance.
        /// </summary>
        MyServiceClient lowebRpt = null;
        /// <summary>
        /// Utility client that loads the exchange list for the two brSEBIInspec options.
        /// </summary>
        UtilityServiceClient loutility = null;
        /// <summary>
        /// Add-on client, used only to record option history from ExcelClick, RefreshClick and
        /// OK_Click.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Column builder, recreated on each _GridColumngenerator run. Dispose clears the grid it
        /// holds.
        /// </summary>
        SearchBox grdcolumnGenerate = null; 
        /// <summary>
        /// Print-options dialog, created anew on each Print_Click and closed by OK_Click.
        /// </summary>
        BaseDXWindow dxBillPrint = null;

        /// <summary>
        /// Branch rows. leBranch_PopupClosed reads the NSelect flags in this list to build the
        /// selected-branch text.
        /// </summary>
        List<Model.GetBranchMaster> _Branchcode = new List<Model.GetBranchMaster>();
        /// <summary>
        /// Exchange rows copied from the exchange list. They feed ccboExchange and FillData's
        /// all-exchange filter, and the field stays null until loutility_FOGetExchListCompleted has
        /// run.
        /// </summary>
        List<Model.ExchSpanMarginSC> _ExchSpanMar = null;
        List<Model.getExchangemaster> lstExchange = null;
        List<tbllds> lstShortcutInfo = null;
        List<Model.tblld> Ecode = null;
        /// <summary>
        /// Latest results of the non-trade-days, month volume and franchisee turnover calls, each
        /// bound to the grid by its own handler.
        /// </summary>
        List<Model.ClientInactiveDaysSC> _ClientInactiveDaysSC = null;
        List<Model.MonthVolumeSC> lstMonthVolDet = null;
        List<Model.FranchiseeTurnoverSC> lstFranchTurnDet = null;
        /// <summary>
        /// Wrapper list from the branch call. Only its first element's ListItem is read.
        /// </summary>
        List<Model.ListContainer> mList = null;

        string OptionName = string.Empty;
        /// <summary>
        /// Pipe-separated column definitions that _GridColumngenerator fills and passes to
        /// SearchBox.Generate.
        /// </summary>
        string  lcFieldHeader = string.Empty, lcColumnWidth = string.Empty, lcFieldName = string.Empty, lcColumnVisible = string.Empty;
        /// <summary>
        /// lcExchangeFilter is the exchange text sent to the turnover and print services.
        /// lcReportCode is set to 362 in OptionSelect and passed to the preview report.
        /// </summary>
        string  lcDataType = string.Empty, lcColumnSummary = string.Empty, lcExchcode = string.Empty, lcExchangeFilter = string.Empty,lcReportCode=string.Empty;
        /// <summary>
        /// Set to "R" by RefreshClick and read by the window-preview handler to decide what the
        /// grid is left bound to.
        /// </summary>
        string flag = String.Empty;
        string lcBranchcode = String.Empty;
        string sRepHdr = String.Empty, lcExcelFilename = string.Empty, lcSheetName = string.Empty, lcFieldname = string.Empty, lcColorStyle = String.Empty;
        string lcStr = String.Empty;
        /// <summary>
        /// Print inputs that OptionSelect gathers from the dialog and CurrentCompany just before
        /// the DOS-file call.
        /// </summary>
        string FileName = String.Empty, Telnofen = String.Empty, RunDateTime = String.Empty;
        string selectedBranch = string.Empty;
        string lcMainMenu = string.Empty;
        string lcMenuName = string.Empty;
        /// <summary>
        /// Menu details that ExcelClick sends as option history for the active report.
        /// </summary>
        int lnMenuUniqueID = 0;

        /// <summary>
        /// Grid that ExcelClick exports. It is set to grClientInactDays there, so until the first
        /// export it is null.
        /// </summary>
        DevExpress.Xpf.Grid.GridControl dGrid; 
        /// <summary>
        /// Period and flags parsed from the editors just before each service call. The completion
        /// handlers reuse them, for example as the preview's StartDate and EndDate.
        /// </summary>
        DateTime ldStartdate;
        DateTime ldEnddate;
        /// <summary>
        /// Mirrors chkPrevYear through chkPrevYear_EditValueChanged. Only the franchisee turnover
        /// call sends it; the non-trade-days path reads the checkbox directly.
        /// </summary>
        int lnIncludePrevYear;
        int lnEntiredate;

        public Model.FormTypeName FormType { get; set; }
        #endregion

        #region Constructor

        /// <summary>
        /// Constrcutor of ClientInactiveDays
        /// </summary>
        /// <param name="OptName"></param>
        public ClientInactiveDays(string OptName)
        {
            // The XAML controls must exist before anything below touches navcrud, the layouts or
            // the grid.
            InitializeComponent();
            // Registers navcrud as the screen's active action bar, the toolbar whose callbacks
            // ActionCall wires below.
            this._CurrActionControl = this.navcrud;
            OptionName = OptName;
            // Both brSEBIInspec options filter by exchange instead of branch. They relabel the
            // "entire" checkbox, show the exchange layout, hide the branch label and load
            // exchanges rather than branches.
            if(OptionName  == "brSEBIInspec1711" || OptionName  == "brSEBIInspec1946")
            {
                // brSEBIInspec1946 shows the previous-year checkbox, whose value reaches the
                // franchisee call through lnIncludePrevYear.
                if(OptionName  == "brSEBIInspec1946")
                lyPrevYear.Visibility = Visibility.Visible;
                else
                {
                    // Only brSEBIInspec1711 turns on the Print button here and sets the grid
                    // view's report code to 362.
                    navcrud.ShowPrint = true;
                    grVwCNonTrade.ReportCode ="362";
                    chkEntireDate.Content = "Entire Date";
                }

                chkEntireBranch.Content = "Entire Exchange";
                lyExchange.Visibility = Visibility.Visible;
                FillExchange();
                lblBranch.Visibility = Visibility.Collapsed;
            }
            else if(OptionName  == "brclistats1813")
            {
                // brclistats1813 loads branches and reuses the previous-year checkbox under the
                // caption "Across Segment". RefreshClick sends it as lnPrevYear.
                FillBranchCode();
                lyPrevYear.Visibility = Visibility.Visible;
                chkPrevYear.Content = "Across Segment";
            }
            else
                FillBranchCode();
            // Wires the toolbar callbacks. Refresh is then enabled and Excel disabled, because
            // there is nothing to export until a completion handler binds data and calls
            // EnableDisableButtons(true, true).
            ActionCall();
            EnableDisableButtons(true, false);
            grVwCNonTrade.FocusedRowHandle = 0;
            // Columns must be built after OptionName is set, since it picks the column set.
            _GridColumngenerator();
            // Formatting today as dd/MM/yyyy and parsing it back with en-GB yields today's date at
            // midnight, so both editors start on the current day.
            dtFromdate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            dtTodate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            ShortCutBind();
            // For brSEBIInspec1711 the from-date is moved back to the company start date. The
            // parse requires Startdate's string form to be in dd/MM/yyyy shape; otherwise it
            // throws FormatException.
            if (OptionName == "brSEBIInspec1711")
                dtFromdate.EditValue = DateTime.ParseExact(CurrentCompany.Startdate.ToString(), "dd/MM/yyyy", new CultureInfo("en-GB"));

            // Focus is queued on the dispatcher rather than set directly, so it is applied after
            // the constructor returns and the control can take focus.
            Dispatcher.BeginInvoke(() =>
            {
                chkEntireBranch.Focus();
            });
        }

        /// <summary>
        /// Fill Exchange
        /// </summary>
        private void FillExchange()
        {
            // IsLoading stays true until loutility_FOGetExchListCompleted clears it.
            IsLoading = true;
            loutility = ServiceFactory.CreateUtilityServiceClient();
            // The handler is attached before the async call starts, so the completion cannot
            // arrive unhandled.
            loutility.FOGetExchListCompleted +=  new EventHandler<FOGetExchListCompletedEventArgs>(loutility_FOGetExchListCompleted);
            loutility.FOGetExchListAsync(null);
        }

        /// <summary>
        /// Fill Branch Code
        /// </summary>
        public void FillBranchCode()
        {
            // Branch loading leaves IsLoading unchanged. Its handler fills leBranch and selects
            // all items.
            loWebSrv = ServiceFactory.CreateMISReportsClient();
            loWebSrv.getBranchCodeDetailsCompleted +=new EventHandler<getBranchCodeDetailsCompletedEventArgs>(loWebSrv_getBranchCodeDetailsCompleted);
            loWebSrv.getBranchCodeDetailsAsync(null);
        }

        /// <summary>
        /// Grid Column generator
        /// </summary>
        public void _GridColumngenerator()
        {
            // Any exception while building columns is only logged, so the grid can be left with no
            // columns.
            try
            {
                // Existing columns are removed first, so rebuilding does not stack a second column
                // set on the grid.
                grClientInactDays.Columns.Clear();
                grdcolumnGenerate = new SearchBox();


                // Each string is pipe-separated and lists columns in the same order. For
                // brSEBIInspec1711 the first column reads header Year, field CYEAR, width 80,
                // visible Y, summary N, type C; the third is Turnover on NTOTALTURN at width 150
                // with type N2.
                if (OptionName == "brSEBIInspec1711")
                {
                    lcFieldHeader = "Year|Month|Turnover";
                    lcColumnWidth = "80|80|150";
                    lcFieldName = "CYEAR|CMONTH|NTOTALTURN";
                    lcColumnVisible = "Y|Y|Y";
                    lcColumnSummary = "N|N|N";
                    lcDataType = "C|C|N2";
                }
                else if (OptionName == "brSEBIInspec1946")
                {
                    // Nineteen columns, from serial number through cash-segment terminal counts,
                    // matching FranchiseeTurnoverSC field names.
                    lcFieldHeader = "Sr.No.|Exchange|Segment|Family Code|Name of Sub-Broker/A.P.|Mobile No.|Address|Trade Name|Pan No.|SEBI Registration No.|Total Turnover of the sub-broker /AP clients-CD|No.of Clients-CD|No.of Terminals-CD|Total Turnover of the sub-broker /AP clients-FO|No.of Clients-FO|No.of Terminals-FO|Total Turnover of the sub-broker /AP clients-Cash|No.of Clients-Cash|No.of Terminals-Cash";
                    lcColumnWidth = "45|50|60|80|150|80|180|125|85|80|120|80|80|120|80|80|120|80|80";
                    lcFieldName = "NSERIALNO|CEXCHCODE|CSEGMENTPERMITTED|CFAMILYCODE|CFAMILYNAME|CMOBILENO|CADDRESS|CTRADENAME|CPANNUMBER|CSEBIREGNO|NCURRTOTALVOL|NCURRTOTALCLIENTS|NCURRTOTALTERMINALS|NDERTOTALVOL|NDERTOTALCLIENTS|NDERTOTALTERMINALS|NCASHTOTALVOL|NCASHTOTALCLIENTS|NCASHTOTALTERMINALS";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    lcDataType = "N|C|C|C|C|C|C|C|C|C|N|N|N|N|N|N|N|N|N";
                }
                else
                {
                    // Default column set for the client non-trading-days rows. Only the first
                    // eight columns and the final Active column are visible (Y); the rest are
                    // generated hidden (N).
                    lcFieldHeader = "Client Code|Client Name|Terminal Code|Branch Code|Date of Joining|Last Trade Date|No.Of NonTrade Days|Segment|TeamLeader|Introducer Code|Relationship Code|Sub Family|Branch Name|Region Code|Region Name|Zonal Code|Zonal Name|Family Code|Dealer Code|Email|Mobile No|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Active";
                    lcColumnWidth = "80|250|80|80|130|120|80|150|80|80|80|100|80|100|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|70";
                    lcFieldName = "CCLIENTCODE|CCLIENTNAME|CTERMINALCODE|CBRANCHCODE|DDATEOFJOIN|DLASTTRADEDATE|NNOOFNONTDAYS|CSEGMENT|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|CFAMILYCODE|CDEALERCODE|CEMAIL|CMOBILENO|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|CACTIVECLIENT";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    lcDataType = "C|C|C|C|DTM|DT|N|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                }
                // Field names must match the property names of whichever model list is later bound
                // to grClientInactDays.
                grdcolumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, grClientInactDays);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Implementation of Refresh Click
        /// </summary>
        /// <returns></returns>
        private bool RefreshClick()
        {
            // IsLoading is cleared by whichever completion handler answers, or by the catch below
            // if the call cannot be started.
            IsLoading = true;
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            // Marks that a refresh has run. lowebRpt_GetMonthlyTradingVolumeCompleted checks this
            // before touching the grid.
            flag = "R";
            loWebSrv = ServiceFactory.CreateMISReportsClient();
            // The old rows are dropped right away, so stale data is not shown while the new call
            // is pending.
            if (grClientInactDays.ItemsSource != null)
                grClientInactDays.ItemsSource = null;
            try
            {
                lnEntiredate = 1;
                int lnEntireBranch = 1;
                // Convert.ToInt32 turns the checkbox value into 1 when checked and 0 when
                // unchecked; a null value also gives 0.
                lnEntiredate = Convert.ToInt32(chkEntireDate.EditValue); 
                // Helper.year4Dig is applied to the displayed text before an exact dd/MM/yyyy
                // parse. Text that still does not fit that shape throws and ends up in the catch
                // below.
                ldStartdate = DateTime.ParseExact(Helper.year4Dig(dtFromdate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                ldEnddate = DateTime.ParseExact(Helper.year4Dig(dtTodate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                lnEntireBranch = Convert.ToInt32(chkEntireBranch.EditValue);
                lcBranchcode = string.Empty;
                int lnPrevYear;
                // The exchange options resolve lcExchangeFilter first. With "Entire Exchange"
                // unchecked it is the combo's display text; when checked, FillData joins every
                // loaded exchange code.
                if (OptionName  == "brSEBIInspec1711" || OptionName  == "brSEBIInspec1946")
                {
                    if (chkEntireBranch.IsChecked == false)
                        lcExchangeFilter = ccboExchange.DisplayText;
                    else
                        FillData();
                    if(OptionName  == "brSEBIInspec1946")
                    {
                        // The franchisee call uses a fresh MIS client and also sends the
                        // previous-year flag that chkPrevYear_EditValueChanged keeps.
                        loWebSrv = ServiceFactory.CreateMISReportsClient();
                        loWebSrv.GetFranchiseeTurnoverCompleted +=new EventHandler<GetFranchiseeTurnoverCompletedEventArgs>(loWebSrv_GetFranchiseeTurnoverCompleted);
                        loWebSrv.GetFranchiseeTurnoverAsync(lnEntiredate, ldStartdate, ldEnddate, lcExchangeFilter, lnIncludePrevYear, null);
                    }
                       
                    else
                    {
                        // The month volume grid uses a fresh report client with
                        // lowebRpt_GetMonthlyTradingVolumeCompleted1. The window preview attaches
                        // a different handler to its own client, so the two completions stay
                        // apart.
                        lowebRpt = ServiceFactory.CreateMyReportsClient();
                        lowebRpt.GetMonthlyTradingVolumeCompleted +=new EventHandler<GetMonthlyTradingVolumeCompletedEventArgs>(lowebRpt_GetMonthlyTradingVolumeCompleted1);
                        lowebRpt.GetMonthlyTradingVolumeAsync(lnEntiredate, ldStartdate, ldEnddate, lcExchangeFilter, null);
                    }
                }
                else
                {
                    // For branch filtering, an unchecked "entire" box sends leBranch's edit value,
                    // which is the comma-joined codes from leBranch_PopupClosed. A checked box
                    // sends an empty code.
                    if (chkEntireBranch.IsChecked == false)
                        lcBranchcode = leBranch.EditValue.ToString();
                    else
                        lcBranchcode = string.Empty;
                    // Reading IsChecked.Value throws if the checkbox holds no value; that
                    // exception is caught below like any other.
                    lnPrevYear = chkPrevYear.IsChecked.Value ? 1 : 0;
                    loWebSrv.GetNonTradeDaysCompleted +=new EventHandler<GetNonTradeDaysCompletedEventArgs>(loWebSrv_GetNonTradeDaysCompleted);
                    // Besides the period and branch filter, the call passes the current local time
                    // and the across-segment flag.
                    loWebSrv.GetNonTradeDaysAsync(lnEntiredate, ldStartdate, ldEnddate, lnEntireBranch, lcBranchcode, DateTime.Now, lnPrevYear,null);
                }
               
                // True only means the request was sent. The grid is filled later by the completion
                // handler.
                return true;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
                // On failure Refresh stays available and Excel is turned off, so no stale grid can
                // be exported.
                EnableDisableButtons(true, false);
                return false;
            }
        }

        /// <summary>
        /// Fill Semental Data
        /// </summary>
        private void FillData()
        {
            // Same choice as in RefreshClick. A specific exchange uses the combo's display text,
            // while "Entire Exchange" builds a list of all codes.
            if (chkEntireBranch.IsChecked == false)
                lcExchangeFilter = ccboExchange.DisplayText;
            else
            {
                lcExchcode = string.Empty;
                // Needs _ExchSpanMar to have been loaded by loutility_FOGetExchListCompleted;
                // while it is null this line throws. With codes A and B the loop yields "A,B,".
                _ExchSpanMar.ToList().ForEach(x => lcExchcode = lcExchcode + x.EXCHCODE + ",");
                if (!string.IsNullOrEmpty(lcExchcode))
                {
                    // Cutting at the last comma turns "A,B," into "A,B". That text is shown in the
                    // combo and becomes the filter. With no exchanges loaded the filter keeps its
                    // previous value.
                    ccboExchange.Text = lcExchcode.Remove(lcExchcode.LastIndexOf(','));
                    lcExchangeFilter = ccboExchange.Text;
                }
            }
        }

        /// <summary>
        /// Export To Excel
        /// </summary>
        private bool ExcelClick()
        {
            try
            {
                IsLoading = true;

                // The export reads from dGrid, which from here on refers to grClientInactDays.
                // Dispose then clears it under both names.
                dGrid = grClientInactDays;
                sRepHdr = string.Empty;
                lcExcelFilename = string.Empty;
                lcSheetName = string.Empty;
                lcFieldname = string.Empty;
                lcColorStyle = string.Empty;

                // Each report gets its own menu name, unique id, sheet title and file name. The
                // header ends in "|", as ExportDataGrid expects header parts to be pipe-joined.
                if (OptionName == "brSEBIInspec1711")
                {
                    lcMenuName = "SEBI Inspection Reports - Month Volume - Excel Click";
                    lcMainMenu = "GeneralUtilities";
                    lnMenuUniqueID = 1711;
                    sRepHdr = "Month Wise Turnover for F.Y.: " + CurrentCompany.FinancialYear + "|";
                    lcExcelFilename = "MonthWiseTurnover.xml";
                    lcSheetName = "Month Wise Turnover";
                }
                else if (OptionName == "brSEBIInspec1946")
                {
                    lcMenuName = "SEBI Inspection Reports - Franchisee Turnover Details - Excel Click";
                    lcMainMenu = "GeneralUtilities";
                    lnMenuUniqueID = 1946;
                    sRepHdr = "Franchisee Turnover for F.Y.: " + CurrentCompany.FinancialYear + "|";
                    lcExcelFilename = "FranchiseeTurnover.xml";
                    lcSheetName = "Franchisee Turnover";
                }
                else
                {
                    lcMenuName = "Client Statistical Information - Client Inactive Days - Excel Click";
                    lcMainMenu = "MISReports";
                    lnMenuUniqueID = 1813;
                    sRepHdr = "Client Inactive Days for F.Y.: " + CurrentCompany.FinancialYear + "|";
                    lcExcelFilename = "ClientInactiveDays.xml";
                    lcSheetName = "Client Inactive Days";
                }

                lcFieldname = "ACCTNAME"; //required upon sorting
                lcColorStyle = "Cyan";

                // Option history is fire-and-forget. No completion handler is attached, so a
                // failure there does not stop the export.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync(lcMainMenu, lcMenuName, lnMenuUniqueID,null);

                if (dGrid.ItemsSource != null)
                {
                    // A non-empty return string is a message to show the user. The usual case is a
                    // failure to write the file.
                    lcStr = TalteTra.ExportToExcel.ExportDataGrid(dGrid, lcExcelFilename, lcSheetName, sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0);
                    if (!string.IsNullOrWhiteSpace(lcStr))
                    {
                        // The raw file-lock message is replaced by a shorter one when the target
                        // workbook is already open elsewhere.
                        if (lcStr.Contains("The process cannot access the file"))
                            lcStr = "File Already Open Cannot Save the File";

                        MessageHelper.Show(lcStr, "Excel");
                    }
                }
                else
                    MessageHelper.Show("No records found for Export to Excel");

                IsLoading = false;
                // Returns true even when there was nothing to export; only an exception returns
                // false.
                return true;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return false;
            }
        }

        /// <summary>
        /// Enable Disable Buttons
        /// </summary>
        /// <param name="lbRefresh"></param>
        /// <param name="lbExportToExcel"></param>
        private void EnableDisableButtons(bool lbRefresh, bool lbExportToExcel)
        {
            // Shared toggle for the two toolbar buttons whose state depends on whether data is
            // loaded.
            navcrud.EnableButton(ButtonType.Refresh, lbRefresh);
            navcrud.EnableButton(ButtonType.ExportExcel, lbExportToExcel);
        }

        /// <summary>
        /// Call Info For Shortcut
        /// </summary>
        private void InfoClick()
        {
            // Turns on the shortcut-key panel filled by ShortCutBind.
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Short cut Bind
        /// </summary>
        private void ShortCutBind()
        {
            // The list is rebuilt, not appended to, so calling this again does not duplicate
            // entries.
            lstShortcutInfo = new List<tbllds>();

            // brSEBIInspec1711 is the option whose constructor enables Print, so it also lists
            // Print and Select All shortcuts.
            if (OptionName == "brSEBIInspec1711")
            {
                lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Select All", STr2 = "Alt + A", STr3 = "Select All Data" });
            }
            else
            {
                lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            }

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        /// <summary>
        /// Print Button Click
        /// </summary>
        /// <returns></returns>
        private bool Print_Click()
        {
            // A new dialog hosts the lytPrint layout from this control, with navCrudOK as its
            // action bar.
            dxBillPrint = new BaseDXWindow();
            dxBillPrint.Title = "Print Option";
            dxBillPrint.Content = lytPrint;
            dxBillPrint._CurrActionControl = navCrudOK;
            lblOutPut.Focus();
            FillPrintOption();
            // The OK callback is reassigned on each open and is bound to this screen's OK_Click.
            this.navCrudOK.OkFunc = () => { OK_Click(); return true; };
            // Modal: Print_Click returns only after the dialog closes, which OK_Click does after
            // sending the chosen output.
            dxBillPrint.ShowDialog();
            return true;
        }

        /// <summary>
        /// Fill Print Option
        /// </summary>
        private void FillPrintOption()
        {
            try
            {
                // The output file name is fixed to MTURNVOL and cannot be edited.
                ctxtFilename.IsReadOnly = true;
                ctxtFilename.Text = "MTURNVOL";
                // The order of these four entries matters. OK_Click and OptionSelect map
                // SelectedIndex 0 to 3 onto Print, File, Dos Preview and Window Preview.
                Ecode = new List<Model.tblld>();
                Ecode.Add(new Model.tblld() { Str1 = "Print" });
                Ecode.Add(new Model.tblld() { Str1 = "File" });
                Ecode.Add(new Model.tblld() { Str1 = "Dos Preview" });
                Ecode.Add(new Model.tblld() { Str1 = "Window Preview" });
                cboOutPut.ValueMember = "Str1"; cboOutPut.DisplayMember = "Str1"; cboOutPut.SelectedIndex = 0; cboOutPut.ItemsSource = Ecode;
                // Focus on the output combo is deferred until the dialog is showing.
                Dispatcher.BeginInvoke(() => { cboOutPut.Focus(); });
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// OK Button Click
        /// </summary>
        private void OK_Click()
        {
            // An empty file name leaves the dialog open with a message.
            if (ctxtFilename.Text == string.Empty)
            {
                MessageHelper.Show("File Name cannot be left Empty");
            }
            else
            {
                if (OptionName == "brSEBIInspec1711")
                {
                    // Label used only in the history text. Index 0 is Print, 1 is File, 2 is DOS
                    // Preview, and any other index, including -1, is Windows Preview.
                    string tempToPrint = cboOutPut.SelectedIndex == 0 ? "Print" : cboOutPut.SelectedIndex == 1 ? "File" : cboOutPut.SelectedIndex == 2 ? "DOS Preview" : "Windows Preview";
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryAsync("GeneralUtilities", "SEBI Inspection Reports - Month Volume - " + tempToPrint + " Click", 1711, null);
                }
                // Indexes outside 0 to 3 send nothing, but the dialog still closes below.
                if (cboOutPut.SelectedIndex == 0) OptionSelect("Print"); else if (cboOutPut.SelectedIndex == 1) OptionSelect("File"); else if (cboOutPut.SelectedIndex == 2) OptionSelect("Dos Preview"); else if (cboOutPut.SelectedIndex == 3) OptionSelect("Window Preview");

                dxBillPrint.Close();
            }
        }

        /// <summary>
        /// Option Select
        /// </summary>
        /// <param name="UserState"></param>
        public void OptionSelect(string UserState)
        {

                // Copies come from the spin editor and are only used by the DOS-file call. The run
                // date and time are sent pipe-joined, as "date|time".
                int copies = Convert.ToInt32(spnCopies.Value);
                FileName = ctxtFilename.Text;
                Telnofen = CurrentCompany.Telnofen;
                RunDateTime = Convert.ToString(CurrentCompany.CRUNDATE) + "|" + Convert.ToString(CurrentCompany.CRUNTIME);
                // Second guard on the file name. OptionSelect is public and can be reached without
                // OK_Click.
                if (string.IsNullOrEmpty(FileName))
                {
                    MessageHelper.Show("File Name cannot be left empty.");
                }
                else
                {
                    // IsLoading is cleared by lowebRpt_GetMonthVolDosFileCompleted or
                    // lowebRpt_GetMonthlyTradingVolumeCompleted.
                    IsLoading = true;
                    lnEntiredate = 1;
                    lnEntiredate = Convert.ToInt32(chkEntireDate.EditValue);
                    ldStartdate = DateTime.ParseExact(Helper.year4Dig(dtFromdate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    ldEnddate = DateTime.ParseExact(Helper.year4Dig(dtTodate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    // Resolves lcExchangeFilter exactly as RefreshClick does for the exchange
                    // options, so print and preview use the same exchange set as the grid.
                    FillData();

                    // Stored for the window-preview handler, which passes it to the report as its
                    // ReportCode parameter.
                    lcReportCode = "362";
                    #region FILE
                    if (UserState == "File" || UserState == "Print" || UserState == "Dos Preview")
                    {
                        // Print, File and Dos Preview all request one generated file. The handler
                        // then tells them apart by cboOutPut's text, not by UserState.
                        lowebRpt = ServiceFactory.CreateMyReportsClient();
                        lowebRpt.GetMonthVolDosFileCompleted +=new EventHandler<GetMonthVolDosFileCompletedEventArgs>(lowebRpt_GetMonthVolDosFileCompleted);
                        lowebRpt.GetMonthVolDosFileAsync(lnEntiredate, ldStartdate, ldEnddate,  lcExchangeFilter,RunDateTime, copies, Telnofen, FileName, UserState, null);
                    }
                    #endregion
                    #region PREVIEW
                    else if (UserState == "Window Preview")
                    {
                        lowebRpt = ServiceFactory.CreateMyReportsClient();
                        // The preview marker rides on the exchange filter text, so for exchanges
                        // "A,B" the service receives "A,B|Window Preview".
                        lcExchangeFilter = lcExchangeFilter + "|Window Preview";
                        lowebRpt.GetMonthlyTradingVolumeCompleted +=new EventHandler<GetMonthlyTradingVolumeCompletedEventArgs>(lowebRpt_GetMonthlyTradingVolumeCompleted);
                        lowebRpt.GetMonthlyTradingVolumeAsync(lnEntiredate, ldStartdate, ldEnddate,  lcExchangeFilter, null);
                    }
                    #endregion
                }
            
        }

        /// <summary>
        /// Action Call
        /// </summary>
        private void ActionCall()
        {
            // Hooks the toolbar buttons to this screen's handlers; each returns whether the action
            // started.
            navcrud.RefreshFunc = new Func<bool>(RefreshClick);
            navcrud.ExportToExcelFunc = new Func<bool>(ExcelClick);
            navcrud.InfoFunc = new Func<bool>(() => { InfoClick(); return true; });
            navcrud.PrintFunc = new Func<bool>(Print_Click);
        }

        /// <summary>
        /// Generate Report Header
        /// </summary>
        /// <returns></returns>
        private string GenerateReportHeader()
        {
            // Builds the title for the printed grid, the same text ExcelClick uses but without the
            // trailing "|". It is called after each successful bind.
            string csTempReportHeader = string.Empty;
            if (OptionName == "brSEBIInspec1711")

                csTempReportHeader = string.Format("Month Wise Turnover for F.Y.: {0}", CurrentCompany.FinancialYear);
            else if (OptionName == "brSEBIInspec1946")
                csTempReportHeader = string.Format("Franchisee Turnover for F.Y.: {0}", CurrentCompany.FinancialYear);
            else
                csTempReportHeader = string.Format("Client Inactive Days for F.Y.: {0}", CurrentCompany.FinancialYear);

            grVwCNonTrade.CustomReportHeader = csTempReportHeader;
            return csTempReportHeader;
        }

        /// <summary>
        /// LookUp Edit Search Close Event Proper
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void leBranch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Nothing happens until branches have loaded.
            if (leBranch.ItemsSource == null) return;
            // The lookup's items carry the NSelect flags the user ticked in the popup.
            _Branchcode = leBranch.ItemsSource as List<Model.GetBranchMaster>;
            selectedBranch = string.Empty;
            // Ticked branches B1 and B2 produce "B1,B2,", which the next step trims to "B1,B2".
            _Branchcode.Where(x => x.NSelect == true).ToList().ForEach(x => selectedBranch = selectedBranch + x.BRANCHCODE + ",");
            if (!string.IsNullOrEmpty(selectedBranch))
                leBranch.Text = selectedBranch.Remove(selectedBranch.LastIndexOf(','));
            else
            {
                // With nothing ticked, the text is cleared and "entire" is checked, so
                // RefreshClick sends an empty branch code for all branches.
                leBranch.Text = selectedBranch;
                chkEntireBranch.IsChecked = true;
            }
        }

        /// <summary>
        /// Date Validate Event Proper
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void dtTodate_LostFocus(object sender, ValidationEventArgs e)
        {
            // Only reacts when the editor's value is being committed, not on other validation
            // passes. A start date after the end date shows a warning and moves focus to the
            // from-date, but the entered value is still accepted.
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditValue)
                if (DateTime.Compare(dtFromdate.DateTime, dtTodate.DateTime) > 0)
                    MessageHelper.Show("End Date Should be Greater than Start Date", "Transaction Date problem",dtFromdate);
        }

        /// <summary>
        /// EntireBranch Event Proper
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void chkEntireBranch_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // Checking "entire" disables both the exchange combo and the branch lookup. Unchecking
            // enables them and sends focus to the branch lookup after the current event.
            if (chkEntireBranch.IsChecked == true)
            {
                ccboExchange.IsEnabled = false;
                leBranch.IsEnabled = false;
            }
            else
            {
                ccboExchange.IsEnabled = true;
                leBranch.IsEnabled = true;
                Dispatcher.BeginInvoke(() =>
                {
                    leBranch.Focus();
                });
            }
        }

        /// <summary>
        /// Prev Year Event Proper
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void chkPrevYear_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // The checkbox is read twice. The final value comes from IsChecked: true gives 1, and
            // false or no value gives 0.
            lnIncludePrevYear = Convert.ToInt32(chkPrevYear.EditValue);
            if (chkPrevYear.IsChecked == true)
                lnIncludePrevYear = 1;
            else
                lnIncludePrevYear = 0;
        }

        /// <summary>
        /// Entire Date EditValue Change
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void chkEntireDate_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // Checking "entire date" locks both date editors. The dates are still parsed and sent,
            // with the flag telling the service to ignore them.
            if (chkEntireDate.IsChecked == true)
            {
                dtFromdate.IsEnabled = false;
                dtTodate.IsEnabled = false;
            }
            else
            {
                dtFromdate.IsEnabled = true;
                dtTodate.IsEnabled = true;
                Dispatcher.BeginInvoke(() =>
                {
                    dtFromdate.Focus();
                });
            }
        }

        #endregion

        #region WCF Result

        /// <summary>
        /// WCF Non Trade Days Event Proper
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void loWebSrv_GetNonTradeDaysCompleted(object sender, GetNonTradeDaysCompletedEventArgs e)
        {
            // The grid is cleared before decoding, so a failed call leaves it empty rather than
            // showing the previous rows.
            IsLoading = false;
            grClientInactDays.ItemsSource = null;
            try
            {
                _ClientInactiveDaysSC = new List<Model.ClientInactiveDaysSC>();
                // Rows are bound only when both the error check and the decode succeed. An empty
                // list is still bound and enables Excel, unlike the turnover handlers, which
                // report "No Detail Exist".
                if (DeCompressor.ErrorHandle(e.Error, "Service Message", chkEntireBranch, "") && DeCompressor.Execute<List<Model.ClientInactiveDaysSC>>(e.Result, out _ClientInactiveDaysSC, true, "", ""))
                {
                    grClientInactDays.ItemsSource = _ClientInactiveDaysSC;
                    GenerateReportHeader();
                    EnableDisableButtons(true, true);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                EnableDisableButtons(true, false);
            }
        }

        /// <summary>
        /// Monthly Trading Event Proper
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void lowebRpt_GetMonthlyTradingVolumeCompleted(object sender, GetMonthlyTradingVolumeCompletedEventArgs e)
        {
            // Acts only when the print dialog's output is Window Preview. Otherwise the result is
            // dropped apart from clearing IsLoading.
            IsLoading = false;
            try
            { 
                lstMonthVolDet = new List<Model.MonthVolumeSC>();
                if (cboOutPut.Text == "Window Preview")
                {
                    // After a refresh the grid is left bound to a fresh empty list; otherwise it
                    // is unbound. Either way the previous rows disappear.
                    if (flag == "R")
                        grClientInactDays.ItemsSource = lstMonthVolDet;
                    else
                        grClientInactDays.ItemsSource = null;
                    // The result is an archive holding an .xml file that is unpacked before the
                    // report is built. Its name is passed to the report as lcFileName.
                    DeCompressor.UnZipFile(e.Result, ".xml", false);
                    // Report parameters come from company details and from the period and report
                    // code that OptionSelect stored.
                    SolvoRa.Report.Report.MonthVolumeRPT rpt = new SolvoRa.Report.Report.MonthVolumeRPT();
                    rpt.Parameters["pTelnoFen"].Value = CurrentCompany.Telnofen;        
                    rpt.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    rpt.Parameters["RunDate"].Value = Convert.ToString(CurrentCompany.CRUNDATE);
                    rpt.Parameters["RunTime"].Value = Convert.ToString(CurrentCompany.CRUNTIME);
                    rpt.Parameters["lcFileName"].Value = e.Result.ZipName;
                    rpt.Parameters["Address1"].Value = CurrentCompany.address1;
                    rpt.Parameters["Address2"].Value = CurrentCompany.address2;
                    // ToShortDateString uses the current culture, so the printed period can differ
                    // from the dd/MM/yyyy shape used for parsing.
                    rpt.Parameters["StartDate"].Value = ldStartdate.ToShortDateString();
                    rpt.Parameters["EndDate"].Value = ldEnddate.ToShortDateString();
                    rpt.Parameters["ReportCode"].Value = lcReportCode;
                    new ReportModel(rpt, this, null, true);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                EnableDisableButtons(true, false);
            }
        }

        /// <summary>
        /// Monthly Volume Dos File Event Proper
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void lowebRpt_GetMonthVolDosFileCompleted(object sender, GetMonthVolDosFileCompletedEventArgs e)
        {
            IsLoading = false;
            try
            {
                // Output is only produced when the error check succeeds and a result came back.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && e.Result != null)
                {
                    // Mode from the dialog's current text: Print is 1, File is 2 and Dos Preview
                    // is 4. Any other text leaves 0.
                    int tuplePrint = 0;
                    if (cboOutPut.Text == "Print") tuplePrint = 1;
                    else if (cboOutPut.Text == "File") tuplePrint = 2;
                    else if (cboOutPut.Text == "Dos Preview") tuplePrint = 4;
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, tuplePrint, null,true);
                }
            }
            catch (Exception ex)
            {
                // Failures here are shown to the user rather than written to the error log.
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Monthly Trading Volume 1 Event Proper
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void lowebRpt_GetMonthlyTradingVolumeCompleted1(object sender, GetMonthlyTradingVolumeCompletedEventArgs e)
        {
            // Completion of the month volume refresh. The grid is cleared before the result is
            // decoded.
            IsLoading = false;
            grClientInactDays.ItemsSource = null;
            try
            {
                lstMonthVolDet = new List<Model.MonthVolumeSC>();
                if (DeCompressor.ErrorHandle(e.Error, "Service Message", chkEntireBranch, "") && DeCompressor.Execute<List<Model.MonthVolumeSC>>(e.Result, out lstMonthVolDet,true, "", ""))
                {
                    // Only a non-empty list is bound and enables Excel. An empty one shows "No
                    // Detail Exist" and returns focus to the "entire" checkbox.
                    if (lstMonthVolDet.Count > 0)
                    {
                        grClientInactDays.ItemsSource = lstMonthVolDet;
                        GenerateReportHeader();
                        EnableDisableButtons(true, true);
                    }
                    else
                        MessageHelper.Show("No Detail Exist", "Message", chkEntireBranch);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
                EnableDisableButtons(true, false);
            }
        }

        /// <summary>
        /// WCF Franchisee Turnover Event Proper
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void loWebSrv_GetFranchiseeTurnoverCompleted(object sender, GetFranchiseeTurnoverCompletedEventArgs e)
        {
            // Completion of the franchisee turnover refresh. This Execute overload also takes
            // e.Error.
            IsLoading = false;
            grClientInactDays.ItemsSource = null;
            lstFranchTurnDet = new List<Model.FranchiseeTurnoverSC>();
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "",null,"") && DeCompressor.Execute<List<Model.FranchiseeTurnoverSC>>(e.Result, e.Error, out lstFranchTurnDet))
                {
                    // As with the month volume, only a non-empty result is bound and enables
                    // export.
                    if (lstFranchTurnDet.Count > 0)
                    {
                        grClientInactDays.ItemsSource = lstFranchTurnDet;
                        GenerateReportHeader();
                        EnableDisableButtons(true, true);
                    }
                    else
                        MessageHelper.Show("No Detail Exist","MessageBox");
                }
            }
            catch (Exception ex)
            {
                // Errors are only logged here, so the buttons keep whatever state they had.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Branch Code Event Proper
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void loWebSrv_getBranchCodeDetailsCompleted(object sender, getBranchCodeDetailsCompletedEventArgs e)
        {
            // Cleared first so a failed decode leaves no stale container.
            mList = null;

            if (DeCompressor.ErrorHandle(e.Error, "",null,"") && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, e.Error, out mList))
            {
                // The first container's ListItem is decoded twice: once for the lookup's items and
                // once for _Branchcode. An empty container list makes mList[0] throw.
                leBranch.ItemsSource = DeCompressor.Execute<List<Model.GetBranchMaster>>(mList[0].ListItem, "");
                _Branchcode = DeCompressor.Execute<List<Model.GetBranchMaster>>(mList[0].ListItem, "");
                if (_Branchcode != null && _Branchcode.Count > 0)
                    leBranch.Text = _Branchcode.FirstOrDefault().BRANCHCODE;
                leBranch.SelectAllItems();
            }
        }

        /// <summary>
        /// Service Exch List Event Proper
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void loutility_FOGetExchListCompleted(object sender, FOGetExchListCompletedEventArgs e)
        {
            // Clears the loading state set by FillExchange.
            IsLoading = false;
            // The decoded list lives only in this method; the lstExchange field is not changed
            // here.
            List<Model.getExchangemaster> lstExchange = new List<Model.getExchangemaster>();
            if (DeCompressor.ErrorHandle(e.Error, "",null,"") && DeCompressor.Execute<List<Model.getExchangemaster>>(e.Result, e.Error, out lstExchange))
            {
                // Each exchange's CODE and OPERATION are copied into a new row, keeping the list
                // order. FillData later joins these EXCHCODE values.
                _ExchSpanMar = new List<Model.ExchSpanMarginSC>();
                var lstExch = from r in lstExchange.AsEnumerable() select r;
                foreach (var item in lstExch)
                {
                    _ExchSpanMar.Add(new Model.ExchSpanMarginSC { EXCHCODE = item.CODE, OPERATION = item.OPERATION });
                }
                // The combo shows and returns EXCHCODE and starts on the first exchange.
                ccboExchange.ItemsSource = _ExchSpanMar;
                ccboExchange.DisplayMember = "EXCHCODE";
                ccboExchange.ValueMember = "EXCHCODE";
                ccboExchange.SelectedIndex = 0;
                // Focus goes back to the "entire" checkbox once the exchange list has loaded.
                Dispatcher.BeginInvoke(() =>
                {
                    chkEntireBranch.Focus();
                });
            }
        }

        #endregion

        #region BaseControl Implementation

        /// <summary>
        /// Title For Name
        /// </summary>
        /// <returns></returns>
        public string GetTitle()
        {
            // Returns the screen title and also writes it into the first tab's header, so the call
            // has a UI side effect.
            string lcTitle = string.Empty;
            if (OptionName == "brSEBIInspec1711")
            {
                lcTitle = "Month Wise TurnOver";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "Month Wise TurnOver";
            }
            else if (OptionName == "brSEBIInspec1946")
            {
                lcTitle = "Authorized Persons Sebi Turnover Details";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "Authorized Persons Sebi Turnover Details";
            }
            else
            {
                lcTitle = "Client Wise Non-Trading Days";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "Client Wise Non-Trading Days";
            }
            return lcTitle;
        }

        /// <summary>
        /// Default Focuse COntrol On Base Load
        /// </summary>
        public Control DefaultFocusableControl
        {
            // The "entire" checkbox receives focus when the screen loads, matching the
            // constructor's deferred focus.
            get
            {
                return chkEntireBranch;
            }
        }

        /// <summary>
        /// Dispose
        /// </summary>
        public void Dispose()
        {

            #region Webserices
            // Each service client is aborted, loses the handlers this class attaches to it, and is
            // dropped. Clients created by earlier calls are no longer held in these fields.
            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.GetNonTradeDaysCompleted -= new EventHandler<GetNonTradeDaysCompletedEventArgs>(loWebSrv_GetNonTradeDaysCompleted);
                loWebSrv.GetFranchiseeTurnoverCompleted -= new EventHandler<GetFranchiseeTurnoverCompletedEventArgs>(loWebSrv_GetFranchiseeTurnoverCompleted);
                loWebSrv.getBranchCodeDetailsCompleted -= new EventHandler<getBranchCodeDetailsCompletedEventArgs>(loWebSrv_getBranchCodeDetailsCompleted);
                loWebSrv = null;
            }

            if (lowebRpt != null)
            {
                lowebRpt.Abort();
                // Both monthly-volume handlers are removed, since refresh and preview attach
                // different ones.
                lowebRpt.GetMonthlyTradingVolumeCompleted -= new EventHandler<GetMonthlyTradingVolumeCompletedEventArgs>(lowebRpt_GetMonthlyTradingVolumeCompleted);
                lowebRpt.GetMonthVolDosFileCompleted -= new EventHandler<GetMonthVolDosFileCompletedEventArgs>(lowebRpt_GetMonthVolDosFileCompleted);
                lowebRpt.GetMonthlyTradingVolumeCompleted -= new EventHandler<GetMonthlyTradingVolumeCompletedEventArgs>(lowebRpt_GetMonthlyTradingVolumeCompleted1);
                lowebRpt = null;
            }

            if (loutility != null)
            {
                loutility.Abort();
                loutility.FOGetExchListCompleted -=new EventHandler<FOGetExchListCompletedEventArgs>(loutility_FOGetExchListCompleted);
                loutility = null;
            }

            // The history client has no handlers to remove, so it is only aborted.
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
                
            #endregion

            #region Events
            // Detaches the editor handlers that Dispose expects on these controls, so no change
            // event can run against the fields nulled below.
            chkEntireBranch.EditValueChanged -= new EditValueChangedEventHandler(chkEntireBranch_EditValueChanged);
            chkEntireDate.EditValueChanged -= new EditValueChangedEventHandler(chkEntireDate_EditValueChanged);
            chkPrevYear.EditValueChanged -= new EditValueChangedEventHandler(chkPrevYear_EditValueChanged);
            leBranch.PopupClosed -= new ClosePopupEventHandler(leBranch_PopupClosed);
            dtTodate.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(dtTodate_LostFocus);

            #endregion

            #region GridColumnGenerator

            // Clears the columns and data of the grid the column builder was bound to before
            // dropping the builder.
            if (grdcolumnGenerate != null)
            {
                grdcolumnGenerate.GridControl.Columns.Clear();
                grdcolumnGenerate.GridControl.ItemsSource = null;
                grdcolumnGenerate.DataContext = null;
            }
            grdcolumnGenerate = null;
            #endregion
            #region Grid
            // dGrid is set only after an export, and then refers to grClientInactDays, which is
            // cleared again further down.
            if (dGrid != null)
            {
                dGrid.DataContext = null;
                dGrid.TotalSummary.Clear();
                dGrid.GroupSummary.Clear();
                dGrid.ItemsSource = null;
                dGrid.Columns.Clear();
            }

            dGrid = null;

            #endregion
            #region Popups
            // The print dialog exists only if Print_Click was used.
            if (dxBillPrint != null)
                dxBillPrint.Dispose();

            dxBillPrint = null;


            #endregion
            
            #region Lists

            // Each list is emptied and then released; lists never filled are already null and are
            // skipped.
            if (_Branchcode != null)
                _Branchcode.Clear();
            _Branchcode = null;

            if (_ExchSpanMar != null)
                _ExchSpanMar.Clear();
            _ExchSpanMar = null; ;

            if (lstExchange != null)
                lstExchange.Clear();
            lstExchange = null;

            if (lstShortcutInfo != null)
                lstShortcutInfo.Clear();
            lstShortcutInfo = null;

            if (Ecode != null)
                Ecode.Clear();
            Ecode = null;

            if (_ClientInactiveDaysSC != null)
                _ClientInactiveDaysSC.Clear();
            _ClientInactiveDaysSC = null;

            if (lstMonthVolDet != null)
                lstMonthVolDet.Clear();
            lstMonthVolDet = null;

            if (lstFranchTurnDet != null)
                lstFranchTurnDet.Clear();
            lstFranchTurnDet = null;

            if (mList != null)
                mList.Clear();
            mList = null;

            #endregion

            #region String

            // After this, every string field is null, so any later OptionName comparison falls to
            // the default branch.
            OptionName =lcFieldHeader = lcColumnWidth = lcFieldName = lcColumnVisible = lcDataType = lcColumnSummary = lcExchcode = lcExchangeFilter = lcReportCode=flag =lcBranchcode = sRepHdr = lcExcelFilename = lcSheetName = lcFieldname = lcColorStyle = lcStr = FileName = Telnofen = RunDateTime = selectedBranch = lcMainMenu = lcMenuName = null;
            #endregion

            #region Controls

            // Layout items lose their label and content and are then released, breaking references
            // from this control into the visual tree.
            lblNoOfCopies.Label = null;
            lblNoOfCopies.Content = null;
            lblNoOfCopies = null;

            lblFilename.Label = null;
            lblFilename.Content = null;
            lblFilename = null;

            lblOutPut.Label = null;
            lblOutPut.Content = null;
            lblOutPut = null;

            lblBranch.Label = null;
            lblBranch.Content = null;
            lblBranch = null;

            lyExchange.Label = null;
            lyExchange.Content = null;
            lyExchange = null;


            // Layout groups are emptied of children and headers before being released.
            lytGrp1.Children.Clear();
            lytGrp1.Header = null;
            lytGrp1 = null;

            lytGrp2.Children.Clear();
            lytGrp2.Header = null;
            lytGrp2 = null;

            lytPrint.Children.Clear();
            lytPrint.Header = null;
            lytPrint = null;


            lytGrp3.Children.Clear();
            lytGrp3.Header = null;
            lytGrp3 = null;

            lytGrp4.Children.Clear();
            lytGrp4.Header = null;
            lytGrp4= null;

            lgDate.Children.Clear();
            lgDate.HeaderTemplate = null;
            lgDate.Header = null;
            lgDate = null;

            lgBranch.Children.Clear();
            lgBranch.HeaderTemplate = null;
            lgBranch.Header = null;
            lgBranch = null;
            
            lytGrp5.Children.Clear();
            lytGrp5.Header = null;
            lytGrp5 = null;
            prgrBar = null;
            navCrudOK = null;
            spnCopies = null;

            // The checkbox is checked for null before its content is cleared.
            if (ChkMonthVolFile != null)
                ChkMonthVolFile.Content = null;
            ChkMonthVolFile = null;
            navcrud = null;
            dtTodate = null;
            dtFromdate = null;

            // ctxtFilename is used without a null check, so it must still be set when Dispose
            // runs.
            ctxtFilename.Text = null;
            ctxtFilename.Mask = null;
            ctxtFilename.EditValue = null;
            ctxtFilename = null;

            // The output combo's list and member bindings are cleared before release.
            if (cboOutPut != null)
            { 
                cboOutPut.DataContext = null;
                cboOutPut.ItemsSource = null;
                cboOutPut.DisplayMember = null;
                cboOutPut.ValueMember = null;
            }
                
            cboOutPut = null;

            // The main grid's summaries, data and columns are cleared before it and its view are
            // released.
            if(grClientInactDays != null)
            {
                grClientInactDays.DataContext = null;
                grClientInactDays.TotalSummary.Clear();
                grClientInactDays.GroupSummary.Clear();
                grClientInactDays.ItemsSource = null;
                grClientInactDays.Columns.Clear();
            }
            grVwCNonTrade = null;
            grClientInactDays = null;

            // The branch lookup is cleared only when its popup grid exists; otherwise it is just
            // released.
            if (leBranch != null && leBranch.GetGridControl() != null)
            {
                leBranch.ItemsSource = null;
                leBranch.PopupContentTemplate = null;
                leBranch.DisplayMember = null;
                leBranch.ValueMember = null;
                leBranch.GetGridControl().Columns.Clear();
            }
            leBranch = null;

            // The exchange combo loses its templates, style settings and data bindings before
            // release.
            if (ccboExchange != null)
            { 
                ccboExchange.ItemTemplate = null;
                ccboExchange.StyleSettings = null;
                ccboExchange.DataContext = null;
                ccboExchange.ItemsSource = null;
                ccboExchange.DisplayMember = null;
                ccboExchange.ValueMember = null;
            }
                
            ccboExchange = null;
            // The root layout is emptied and the control's content set to null, leaving nothing
            // displayed.
            LayoutRoot.Children.Clear();
            LayoutRoot.DataContext = null;
            LayoutRoot = null;
            this.Content = null;

            #endregion
        }

        #endregion
    }
}
