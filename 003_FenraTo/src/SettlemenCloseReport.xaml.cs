/*
 * Backs the settlement close-out screen: it collects settlement criteria, asks the day-to-day
 * service for settlement rows and shows them in one of two grids. At construction the book-type
 * list is loaded, and a date search then fills the exchange/settlement lookup. Choosing an entry
 * in that lookup fills and preselects the four option combos: provisional, reversal, auction and
 * close-out. Refresh and Export both rebuild `_oSettlementClose` from the controls and call
 * `getSettlementDetailsAsync`. The shared completion handler uses the async user state to pick the
 * view: a null state shows the on-screen grid, and a non-null state fills the report grid and
 * offers a zipped file download. `objDayToDay` is replaced on every request, and `_listSettlement`
 * feeds both grids and the mismatch filter.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using System.Windows.Controls;
using System.ServiceModel;
using System.Reflection;
using System.Windows.Markup;
using System.Data;
using System.Xml.Linq;
using System.IO;
using System.Text.RegularExpressions;
using DevExpress.Xpf.Printing;
using DevExpress.Data;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Office;
using DevExpress.Xpf.LayoutControl;
using DevExpress.XtraPrinting;
using AppControls;
using TalteTra;
using FenraTo.LDErrorWriter;
using FenraTo.AddonProxy;
using FenraTo.MainReportProxy;
using FenraTo.DayToDayProxy;
using DevExpress.XtraPrintingLinks;
using FenraTo.MISReports.QuanevoFinder;
using Model;

namespace FenraTo
{
    public partial class SettlemenCloseReport : BaseControl, IBaseControl
    {
        /// <summary>
        /// Only checked for null before the usage-history call in ExportClick and aborted in
        /// Dispose.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        MainReportsServiceClient loMainWebSrv = null;
        DownloadEngine DownloadEngine = null;

        /// <summary>
        /// Every book type for every exchange, loaded once by the settlement-close call;
        /// setDefaultBooktype filters it per selected exchange.
        /// </summary>
        List<SettlementBooktype> _Booktype = null;
        SettlementClose _oSettlementClose = null;

        /// <summary>
        /// Last rows returned by the details service; the mismatch filter and the Show Mismatch
        /// uncheck both read it back.
        /// </summary>
        List<SettlementGrid> _listSettlement = null;
        List<SettlementGrid> _listSettlementMismatch = null;
        List<SettlementBooktype> oNewBookType = null;

        BaseDXWindow frmWindow = null;
        SettlementDetails objSettlementDetails = null;

        DayToDayServiceClient objDayToDay = null;
        /// <summary>
        /// Settlement number sent to the service: setDefaultBooktype sets it from VALLAN, and
        /// AssignToSettelmentClose overwrites it from Clearvallan when an entry is selected.
        /// </summary>
        int lnVallan = 0;
        /// <summary>
        /// Name, without the .zip suffix, of the server file produced by the last export request.
        /// </summary>
        string tcExportFile = string.Empty;
        /// <summary>
        /// Standalone instances so these fields are never null before the matching Loaded handler
        /// swaps in the on-screen control.
        /// </summary>
        CheckEdit chkProvisional = new CheckEdit();
        CheckEdit chkAuction = new CheckEdit();
        CheckEdit chkReversal = new CheckEdit();
        CheckEdit chkCloseOut = new CheckEdit();
        /// <summary>
        /// Constructor order matters: FillComboBox starts the async book-type load before any date
        /// search can need `_Booktype`, and ButtonFunc runs after Refresh is disabled, so Refresh
        /// ends up enabled and Info stays disabled.
        /// </summary>
        public SettlemenCloseReport()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            ShortCutBind();
            _CurrActionControl = navCrud;
            FillComboBox();
            leExchBookType.PopupClosed += new ClosePopupEventHandler(leExchBookType_PopupClosed);
            navCrud.EnableButton(ButtonType.Info, false);
            navCrud.EnableButton(ButtonType.Refresh, false);
            GridColumnGenerator();
            ButtonFunc();
        }
        /// <summary>
        /// Wires the navigation bar: Export goes to CommandExport (server-side file), and Export to
        /// Excel goes to ExportClick (dump of the visible grid).
        /// </summary>
        private void ButtonFunc()
        {
            navCrud.RefreshFunc = () => { RefreshClick(); return true; };
            navCrud.ExportFunc = () => { return CommandExport(); };
            navCrud.ExportToExcelFunc = () => { ExportClick(); return true; };
            navCrud.InfoFunc = () => { InfoClick(); return true; };
            navCrud.EnableButton(ButtonType.Refresh, true);
        }
        /// <summary>
        /// Sets the base flag that shows the shortcut grid filled by ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Rows shown in the shortcut help grid; each row is name, key and description.
        /// </summary>
        private void ShortCutBind()
        {
            var loItemSource = new List<AppControls.tbllds>();
            loItemSource.Add(new AppControls.tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            loItemSource.Add(new AppControls.tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            loItemSource.Add(new AppControls.tbllds() { STr1 = "Close Form", STr2 = "ESC", STr3 = "Close Form" });
            ShortcutKeyInfo.FillGrid(loItemSource, true);
        }
        /// <summary>
        /// Server-side export: the criteria go out with selection 2, and the same 2 is passed as
        /// the async user state, which sends the completion handler into its report-and-download
        /// branch.
        /// </summary>
        private bool CommandExport()
        {
            AssignToSettelmentClose();
            _oSettlementClose.tnAngleSelection = 2;
            base.IsLoading = true;
            objDayToDay = ServiceFactory.CreateDayToDayClient();
            objDayToDay.getSettlementDetailsCompleted += new EventHandler<getSettlementDetailsCompletedEventArgs>(objDayToDay_getSettlementDetailsCompleted);
            objDayToDay.getSettlementDetailsAsync(_oSettlementClose, _oSettlementClose.tnAngleSelection);
            return true;
        }

        /// <summary>
        /// Runs once per download because it detaches itself first; it clears the busy flag set by
        /// CommandExport and opens the unzipped file only when the user picks the TabEmail button.
        /// </summary>
        void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            DownloadEngine.DownloadFileCompleted -= DownloadEngine_DownloadFileCompleted;
            base.IsLoading = false;
            if (MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.TabEmail) == ErrorWindow.Result.TabEmail)
                DeCompressor.UnZipFileOpen(DownloadFile);
        }
        /// <summary>
        /// Requests the settlement-close lists with no user state; the answer is handled by
        /// objDayToDay_getSettlementCloseCompleted.
        /// </summary>
        private void FillComboBox()
        {
            objDayToDay = ServiceFactory.CreateDayToDayClient();
            objDayToDay.getSettlementCloseCompleted += new EventHandler<getSettlementCloseCompletedEventArgs>(objDayToDay_getSettlementCloseCompleted);
            objDayToDay.getSettlementCloseAsync(null);
        }
        /// <summary>
        /// Excel export of the on-screen grid with a header naming the financial year, exchange,
        /// book type and settlement.
        /// </summary>
        private void ExportClick()
        {
            try
            {
                // `_oSettlementClose` is only created by AssignToSettelmentClose, so before the
                // first Refresh or Export this line throws and the catch shows the message.
                _oSettlementClose.ShowMismatch = Convert.ToBoolean(chkShowMismatch.EditValue);
                navCrud.EnableButton(ButtonType.Info, false);
                string header = string.Format("Settlement Close Report for the Financial Year : {0} |", CurrentCompany.FinancialYear);
                string exchCode = string.Empty; string Group = string.Empty; string Settlement = string.Empty;

                // With nothing selected the header still prints the labels, with empty values.
                if (leExchBookType.SelectedItem != null)
                {
                    var Exchmst = (getSettlementMaster)leExchBookType.SelectedItem;
                    exchCode = Convert.ToString(Exchmst.EXCHCODE);
                    Group = Convert.ToString(Exchmst.GROUPNAME);
                    Settlement = Convert.ToString(Exchmst.VALLAN);
                }
                header += string.Format("Exchange : {0} Book Type : {1} Settlement : {2} ", exchCode, Group, Settlement);

                // Exports whatever gridSettelement currently shows, so with Show Mismatch checked
                // only the mismatch rows go to the file.
                string tcError = TalteTra.ExportToExcel.ExportDataGrid(gridSettelement, "Settlement Close Report",
                                                                          "SettlementCloseOut", header, CurrentCompany.Telnofen,
                                                                          string.Empty, string.Empty, AppResources.XLVersion, 0);

                // The usage-history call is made only when an addon client is held.
                if (mOptionHistory != null)
                    mOptionHistory.OptionHistoryAsync(
                                      "Personal Addon I",
                                      "Personal Addon I - Settlement Close-Out - Excel Click", 2063,
                                      null);

                // A non-blank return text from the export is shown to the user.
                if (!string.IsNullOrWhiteSpace(tcError))
                    MessageHelper.Show(tcError, "Export Done", string.Empty);

                navCrud.EnableButton(ButtonType.Info, true);
            }
            catch (Exception ex) { MessageHelper.Show(ex.Message); }
        }
        /// <summary>
        /// Screen refresh: the criteria go out with selection 1 and a null user state, so the
        /// completion handler fills gridSettelement instead of the report tab.
        /// </summary>
        private void RefreshClick()
        {
            try
            {
                // Inputs stay locked until the completion handler calls EnableControls(true).
                EnableControls(false);
                gridSettelement.ShowLoadingPanel = true;
                AssignToSettelmentClose();
                _oSettlementClose.tnAngleSelection = 1;
                // Clears the grid at once, so stale rows are not shown while the request runs.
                gridSettelement.ItemsSource = _listSettlement = new List<SettlementGrid>();
                objDayToDay = ServiceFactory.CreateDayToDayClient();
                objDayToDay.getSettlementDetailsCompleted += new EventHandler<getSettlementDetailsCompletedEventArgs>(objDayToDay_getSettlementDetailsCompleted);
                // The null user state becomes an empty string in the handler, which selects the
                // on-screen branch.
                objDayToDay.getSettlementDetailsAsync(_oSettlementClose, null);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Toggles the common inputs. Each combo/text pair is toggled only while its checkbox is
        /// checked, so an unchecked option stays disabled after the inputs are unlocked again.
        /// </summary>
        private void EnableControls(bool IsTrue)
        {
            dtTran.IsEnabled = dtMarket.IsEnabled = chkProvisional.IsEnabled = txtInternalBuyAcc.IsEnabled = chkReversal.IsEnabled = chkAuction.IsEnabled = chkCloseOut.IsEnabled = IsTrue;
            if (chkProvisional.IsChecked ?? false)
            {
                cboProBooktype.IsEnabled = txtProvisionalValue.IsEnabled = IsTrue;
            }

            if (chkReversal.IsChecked ?? false)
            {
                cboReversal.IsEnabled = txtReversal.IsEnabled = IsTrue;
            }

            if (chkAuction.IsChecked ?? false)
            {
                cboAuction.IsEnabled = txtAuction.IsEnabled = IsTrue;
            }
            if (chkCloseOut.IsChecked ?? false)
            {
                cboCloseOut.IsEnabled = txtCloseOut.IsEnabled = IsTrue;
            }
            // Export is enabled on both lock and unlock.
            navCrud.EnableButton(ButtonType.Export, true);
        }
        /// <summary>
        /// Loads the settlement masters for the transaction date; the 9 and the empty arguments are
        /// passed through unchanged.
        /// </summary>
        private void DateSearchClick_Click(object sender, RoutedEventArgs e)
        {
            base.IsLoading = true;
            loMainWebSrv = ServiceFactory.CreateMainReportsClient();
            loMainWebSrv.getSettlementmasterCompleted += new EventHandler<getSettlementmasterCompletedEventArgs>(loWebSrv_getSettlementmasterCompleted);
            loMainWebSrv.getSettlementmasterAsync(9, "", "", 0, dtTran.DateTime, null);
        }

        /// <summary>
        /// Detaches itself from the current main-reports client, then fills the lookup only when
        /// ErrorHandle reports no error and Execute unpacks the result.
        /// </summary>
        void loWebSrv_getSettlementmasterCompleted(object sender, getSettlementmasterCompletedEventArgs e)
        {
            loMainWebSrv.getSettlementmasterCompleted -= loWebSrv_getSettlementmasterCompleted;
            base.IsLoading = false;
            var loList = new List<getSettlementMaster>();
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty)
                && DeCompressor.Execute(e.Result, out loList, true, string.Empty, string.Empty))
                getSettlement(loList);
        }

        /// <summary>
        /// An empty result leaves the lookup and the locked inputs as they were. Otherwise the
        /// first entry is selected and the option combos are defaulted for it.
        /// </summary>
        private void getSettlement(List<getSettlementMaster> lstStlemntMstr)
        {
            if (lstStlemntMstr.Count > 0)
            {
                leExchBookType.ItemsSource = lstStlemntMstr;
                leExchBookType.SelectedIndex = 0;
                setDefaultBooktype();
                leExchBookType.Focus();
                EnableControls(true);
            }
        }

        /// <summary>
        /// Rebuilds the request object from the controls on every call, so earlier values never
        /// leak into a new request. Any exception is logged and ends the mapping early, and the
        /// caller still sends the partly filled object.
        /// </summary>
        private void AssignToSettelmentClose()
        {
            try
            {
                _oSettlementClose = new SettlementClose();
                if (leExchBookType.SelectedItem != null)
                {
                    var Exchmst = (getSettlementMaster)leExchBookType.SelectedItem;
                    _oSettlementClose.Exchange = Convert.ToString(Exchmst.ClearingExchange);
                    _oSettlementClose.BookType = Convert.ToString(Exchmst.ClearingBooktypecode);
                    // Uses the clearing settlement number, not VALLAN. With nothing selected,
                    // lnVallan keeps the value from the last setDefaultBooktype or the last call.
                    lnVallan = Convert.ToInt32(Exchmst.Clearvallan.ToString());
                    _oSettlementClose.tcOperation = Exchmst.OPERATION;
                    _oSettlementClose.PAYOUT_DATE_S = Exchmst.PAYOUT_DATE_S;
                }
                else
                    _oSettlementClose.BookType = string.Empty;

                // Each option sends its book type's group code, or an empty string when no book
                // type is selected. The Unchecked handlers clear the selection, so an unchecked
                // option sends an empty string.
                if (cboProBooktype.SelectedItem != null)
                {
                    var oPro = (SettlementBooktype)cboProBooktype.SelectedItem;
                    _oSettlementClose.Provisionalstr = Convert.ToString(oPro.GroupCode);
                }
                else
                    _oSettlementClose.Provisionalstr = string.Empty;

                if (cboReversal.SelectedItem != null)
                {
                    var oReve = (SettlementBooktype)cboReversal.SelectedItem;
                    _oSettlementClose.Reversalstr = Convert.ToString(oReve.GroupCode);
                }
                else
                    _oSettlementClose.Reversalstr = string.Empty;

                if (cboAuction.SelectedItem != null)
                {
                    var oAuction = (SettlementBooktype)cboAuction.SelectedItem;
                    _oSettlementClose.Auctionstr = Convert.ToString(oAuction.GroupCode);                    
                }
                else
                    _oSettlementClose.Auctionstr = string.Empty;

                if (cboCloseOut.SelectedItem != null)
                {
                    var oClose = (SettlementBooktype)cboCloseOut.SelectedItem;
                    _oSettlementClose.CloseOutstr = Convert.ToString(oClose.GroupCode);
                }
                else
                    _oSettlementClose.CloseOutstr = string.Empty;

                
                // Blank inputs map to defaults: a blank buy-in account becomes a single space and
                // a blank date becomes default(DateTime).
                _oSettlementClose.Settlement = lnVallan;
                _oSettlementClose.BuyInAcc = (txtInternalBuyAcc.Text) != string.Empty ? Convert.ToString(txtInternalBuyAcc.Text) : " ";
                _oSettlementClose.Marketdt = (dtMarket.Text!=string.Empty) ? dtMarket.DateTime : new DateTime();
                _oSettlementClose.tdTransactiondate = (dtTran.Text!=string.Empty) ? dtTran.DateTime : new DateTime();

                // Blank boxes send 0. Non-numeric text makes Convert.ToInt32 throw, which the
                // catch logs and which stops the remaining assignments.
                _oSettlementClose.Provisionalint = (txtProvisionalValue.Text) != string.Empty ? Convert.ToInt32(txtProvisionalValue.Text) : 0;
                _oSettlementClose.Reversalint = (txtReversal.Text) != string.Empty ? Convert.ToInt32(txtReversal.Text) : 0;
                _oSettlementClose.Auctionint = (txtAuction.Text) != string.Empty ? Convert.ToInt32(txtAuction.Text) : 0;
                _oSettlementClose.CloseOutint = (txtCloseOut.Text) != string.Empty ? Convert.ToInt32(txtCloseOut.Text) : 0;
                _oSettlementClose.ShowMismatch = Convert.ToBoolean(chkShowMismatch.EditValue);
                // The status combo text must parse as an integer.
                _oSettlementClose.tnReconciliation = Convert.ToInt32(cboStatus.Text);
                // Maps the exchange-auction checkbox to 1 or 0; `.Value` throws if the checkbox
                // holds no value.
                _oSettlementClose.tnAuctionExch = chkAucExch.IsChecked.Value ? 1 : 0;
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }
        /// <summary>
        /// Builds both grids from pipe-separated lists that are read by position: header, field
        /// name, editable flag, width, type code and summary flag must line up item by item. The
        /// first grid has 28 columns and the second has 31.
        /// </summary>
        private void GridColumnGenerator()
        {
            #region
            // Existing columns are removed first, so Generate starts from an empty grid.
            gridSettelement.Columns.Clear();

            // Columns for the on-screen grid; in this set only Client Code carries a summary flag.
            string header = "Client Code|Client Name|Scrip Code|Scrip Name|Del. Qty|POA|Prov.Trade|Buy-In Reversal|Demat Reversal|";
            header += "Auction Txn.|Auction Demat|CO Txn.|CO Demat|Mismatch|Valuation|Market Rate|";
            header += "Family code|Branch code|Terminal code|Dealer Code|Team Leader|Introducer Code|Relationship Code|Sub Family|Int Shot Sell|Int Shot Buy|Exch Auction|Exch Clouseout";

            string feildname = "CLIENTCODE|CLIENTNAME|SCRIPCODE|SCRIPNAME|DELQTY|POAFLAG|PROVPURCHQTY|REVPURCHQTY|REVSELLQTY|";
            feildname += "AUCTPURCHQTY|AUCTSELLQTY|CLOSPURCHQTY|CLOSSELLQTY|MISMATCH|VALUATION|MARKETRATE|";
            feildname += "FAMILYCODE|BRANCHCODE|TERMCODE|DEALERCODE|TEAMLEADER|INTRODUCERCODE|RELATIONSHIPCODE|SUBFAMILY|intsellshort|intbuyshort|nExchBuyClOut|nExchSellClOut";

            string allownedit = "Y|Y|Y|Y|Y|Y|Y|Y|Y|";
            allownedit += "Y|Y|Y|Y|Y|Y|Y|";
            allownedit += "N|N|N|N|N|N|N|N|N|N|N|N";

            String feildwidth = "90|200|90|160|90|45|100|100|100|";
            feildwidth += "100|100|100|100|100|100|100|";
            feildwidth += "80|80|80|80|80|80|80|80|80|80|80|80";

            string datatype = "C|C|C|C|N3|C|N3|N3|N3|";
            datatype += "N3|N3|N3|N3|N3|N2|N3|";
            datatype += "C|C|C|C|C|C|C|C|N2|N2|N2|N2";

            string SummaryColumn = "Y|N|N|N|N|N|N|N|N|";
            SummaryColumn += "N|N|N|N|N|N|N|";
            SummaryColumn += "N|N|N|N|N|N|N|N|N|N|N|N";

            // The same generator instance builds both grids.
            SearchBox Field1 = new SearchBox();
            Field1.Generate(header, feildname, allownedit, feildwidth, datatype, SummaryColumn,
                                gridSettelement, "", false, "", "");
            #endregion


            // Columns for the report tab, which adds ISIN, symbol, settlement number, internal
            // quantity and remark.
            feildname = "CLIENTCODE|CLIENTNAME|SCRIPCODE|SCRIPNAME|CISINCODE|CSYMBOL|CSETTLEMENTNO|DELQTY|REVPURCHQTY|REVSELLQTY|";
            feildname += "AUCTPURCHQTY|AUCTSELLQTY|CLOSPURCHQTY|CLOSSELLQTY|intbuyshort|intsellshort|nExchBuyClOut|nExchSellClOut|MISMATCH|VALUATION|MARKETRATE|";
            feildname += "NINTQTY|NREMARK|FAMILYCODE|BRANCHCODE|TERMCODE|DEALERCODE|INTRODUCERCODE|RELATIONSHIPCODE|SUBFAMILY|TEAMLEADER";

            header = "Client Code|Client Name|Scrip Code|Scrip Name|ISIN Code|Symbol|Settlement No|Del. Qty|Rev Buy Qty|Rev. Sell Qty|Mkt Auc. Buy Qty|Mkt Auc. Sell Qty|Mkt Close Buy Qty|Mkt Close Sell Qty|Int. Buy Short|Int. Sell Short|Mkt Buy Shot|Mkt Sell Shot|Mismatch|Valuation|Market Rate|";
            header += "Int. Qty|Remark|Family Code|Branch Code|";
            header += "Termcode|Dealer Code|Introduce Code|Relationship Code|Sub Family|Team Leader";

            allownedit = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|";
            allownedit += "N|N|N|N|N|N|N|N";

            feildwidth = "90|150|90|150|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|";
            feildwidth += "90|90|90|90|";
            feildwidth += "90|90|90|90|90|90";

            datatype = "C|C|C|C|C|C|C|N3|N3|N3|N3|N3|N3|N3|N3|N3|N3|N3|N3|N|N3|N|";
            datatype += "N|C|C|C|";
            datatype += "C|C|C|C|C";

            // In the report grid, Del. Qty through Mismatch and Int. Qty are flagged for
            // summaries.
            SummaryColumn = "N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|Y|";
            SummaryColumn += "N|N|N|N|";
            SummaryColumn += "N|N|N|N|N";
            gridRpt.Columns.Clear();

            Field1.Generate(header, feildname, allownedit, feildwidth, datatype, SummaryColumn,
                                           gridRpt, "", false, "", "");
            Field1 = null;
        }
        /// <summary>
        /// Detaches itself, then keeps the second list container as `_Booktype`. It also sets both
        /// dates to now, sets every option value to 1 and checks all four options, which runs their
        /// Checked handlers.
        /// </summary>
        private void objDayToDay_getSettlementCloseCompleted(object sender, getSettlementCloseCompletedEventArgs e)
        {
            objDayToDay.getSettlementCloseCompleted -= objDayToDay_getSettlementCloseCompleted;
            try
            {
                List<ListContainer> loList = null;
                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty)
                    && DeCompressor.Execute(e.Result, out loList, true, string.Empty, string.Empty))
                {
                    // Index 1 assumes the result carries at least two containers; a shorter list
                    // throws and is logged.
                    _Booktype = DeCompressor.Execute<List<SettlementBooktype>>(loList[1].ListItem, string.Empty);
                    dtMarket.DateTime = dtTran.DateTime = System.DateTime.Now;
                    txtProvisionalValue.Text = txtReversal.Text = txtAuction.Text = txtCloseOut.Text = "1";
                    chkProvisional.EditValue = chkReversal.EditValue = chkAuction.EditValue = chkCloseOut.EditValue = true;
                }
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }
        /// <summary>
        /// Shared completion for Refresh and Export. The user state picks the branch: an empty one
        /// shows the rows on screen sorted by client name, and a non-empty one loads the report tab
        /// and offers the export file.
        /// </summary>
        void objDayToDay_getSettlementDetailsCompleted(object sender, getSettlementDetailsCompletedEventArgs e)
        {
            // Clears the busy flag in both cases, whether or not the call succeeded.
            base.IsLoading = false;
            // Removes itself from the client stored last in objDayToDay, since every request
            // creates a new client.
            objDayToDay.getSettlementDetailsCompleted -= objDayToDay_getSettlementDetailsCompleted;
            try
            {
                _listSettlement = new List<SettlementGrid>();
                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty)
                        && DeCompressor.Execute(e.Result, out _listSettlement, true, string.Empty, string.Empty))
                {
                    tcExportFile = e.tcExportfile;
                    // Convert.ToString(null) is an empty string, so Refresh lands here and Export
                    // (state 2 becomes "2") goes to the else branch.
                    if (string.IsNullOrWhiteSpace(Convert.ToString(e.UserState)))
                    {
                        layCriteria.IsCollapsed = true;
                        _listSettlement = _listSettlement.OrderBy(p => p.CLIENTNAME).ToList();
                        // When Show Mismatch is already checked, only rows with a non-zero
                        // MISMATCH are shown, for example rows with MISMATCH 0, 3, 0 leave one
                        // row.
                        if (chkShowMismatch.IsChecked??false)
                        {
                            _listSettlementMismatch = _listSettlement.Where(p => p.MISMATCH != 0).OrderBy(p => p.CLIENTNAME).ToList();
                            gridSettelement.ItemsSource = _listSettlementMismatch;
                        }
                        else
                            gridSettelement.ItemsSource = _listSettlement;

                        myTabControl.SelectedIndex = 0;
                        navCrud.EnableButton(ButtonType.Info, true);
                    }
                    else
                    {
                        // Report branch: switches to the report tab and binds the rows unsorted.
                        myTabControl.SelectedIndex = 1;
                        gridRpt.ItemsSource = _listSettlement;

                        // The download is offered only when the service returned an export file
                        // name.
                        if (!string.IsNullOrWhiteSpace(tcExportFile))
                        {
                            var loRes = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed");
                            try
                            {
                                DownloadEngine = new DownloadEngine();
                                DownloadEngine.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
                                // The server file is named tcExportFile plus .zip, and that name
                                // is also the dialog's default.
                                string filename = tcExportFile + ".zip";
                                SaveFileDialog fd = new SaveFileDialog();
                                fd.DefaultFileName = filename;

                                // Cancelling the dialog skips the download; the engine instance
                                // stays held and is detached in Dispose.
                                bool ? Result = fd.ShowDialog();
                                if (Result ?? false)
                                {
                                    // The engine writes into the stream opened from the chosen
                                    // path, and the loading panel shows until the download
                                    // finishes.
                                    DownloadEngine.fileStream = fd.OpenFile();
                                    DownloadEngine.fileDialog = fd;
                                    DownloadEngine.DownloadFile(filename, fd.FileName);
                                    StartLoadingPanel("Downloading Files..");
                                }
                            }
                            catch (Exception exc)
                            {
                                MessageHelper.Show(exc.Message, "Error");
                            }

                        }
                    }
                }
                else
                    navCrud.EnableButton(ButtonType.Info, false);

                // Show Mismatch is locked when there are no rows, including when Execute hands
                // back null.
                if (_listSettlement != null)
                    chkShowMismatch.IsReadOnly = _listSettlement.Count == 0 ? true : false;
                else
                    chkShowMismatch.IsReadOnly = true;
                gridSettelement.ShowLoadingPanel = false;
                // Unlocks the inputs on every path, including a failed call, so the screen never
                // stays locked.
                EnableControls(true);
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }

        }
        /// <summary>
        /// Defaults the four options for the selected exchange. The settlement number goes into
        /// each checked option's box, and its book type is preselected by group code: provisional
        /// SO, auction NA, reversal BI, close-out CO.
        /// </summary>
        private void setDefaultBooktype()
        {
            try
            {
                if (leExchBookType.SelectedItem != null)
                {
                    getSettlementMaster oExchangeMaster = (getSettlementMaster)leExchBookType.SelectedItem;
                    // Later replaced by Clearvallan when AssignToSettelmentClose runs with a
                    // selection.
                    lnVallan = oExchangeMaster.VALLAN;
                    // Book types whose trimmed Code equals the exchange code, ordered by BookType.
                    // If `_Booktype` is still null because the first load has not finished, this
                    // throws and is logged.
                    oNewBookType = _Booktype.Where(obj => obj.Code.Trim() == oExchangeMaster.EXCHCODE.Trim()).OrderBy(y => y.BookType).ToList();
                    // All four combos share the same filtered list.
                    cboProBooktype.ItemsSource = oNewBookType;
                    cboReversal.ItemsSource = oNewBookType;
                    cboAuction.ItemsSource = oNewBookType;
                    cboCloseOut.ItemsSource = oNewBookType;

                    // Unchecked options keep the 0 and empty selection set by their Unchecked
                    // handler. Where no book type has the code, the combo selection is left
                    // unchanged.
                    if (chkProvisional.IsChecked.Value)
                    {
                        txtProvisionalValue.Text = lnVallan.ToString();
                        List<SettlementBooktype> lst = _Booktype.Where(p => p.Code.Trim() == oExchangeMaster.EXCHCODE.Trim() && p.GroupCode == "SO").ToList();
                        if (lst.Count > 0)
                            cboProBooktype.SelectedItem = lst[0];
                    }
                    if (chkAuction.IsChecked.Value)
                    {
                        txtAuction.Text = lnVallan.ToString();
                        List<SettlementBooktype> lst = _Booktype.Where(p => p.Code.Trim() == oExchangeMaster.EXCHCODE.Trim() && p.GroupCode == "NA").ToList();
                        if (lst.Count > 0)
                            cboAuction.SelectedItem = lst[0];
                    }
                    if (chkReversal.IsChecked.Value)
                    {
                        txtReversal.Text = lnVallan.ToString();
                        List<SettlementBooktype> lst = _Booktype.Where(p => p.Code.Trim() == oExchangeMaster.EXCHCODE.Trim() && p.GroupCode == "BI").ToList();
                        if (lst.Count > 0)
                            cboReversal.SelectedItem = lst[0];
                    }
                    if (chkCloseOut.IsChecked.Value)
                    {
                        txtCloseOut.Text = lnVallan.ToString();
                        List<SettlementBooktype> lst = _Booktype.Where(p => p.Code.Trim() == oExchangeMaster.EXCHCODE.Trim() && p.GroupCode == "CO").ToList();
                        if (lst.Count > 0)
                            cboCloseOut.SelectedItem = lst[0];
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Closing the exchange lookup re-applies the defaults for whatever is now selected.
        /// </summary>
        void leExchBookType_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            setDefaultBooktype();
        }
        /// <summary>
        /// Checking an option only re-enables its combo and box; the values set on uncheck stay
        /// until the user or setDefaultBooktype changes them.
        /// </summary>
        private void chkReversal_Checked(object sender, RoutedEventArgs e)
        {
            EnableControls(true, cboReversal, txtReversal);
        }
        /// <summary>
        /// Unchecking disables the pair and resets it, so the request sends an empty group code and
        /// 0.
        /// </summary>
        private void chkReversal_Unchecked(object sender, RoutedEventArgs e)
        {
            EnableControls(false, cboReversal, txtReversal);
            cboReversal.SelectedItem = null;
            txtReversal.Text = "0";
        }
        private void chkAuction_Checked(object sender, RoutedEventArgs e)
        {
            EnableControls(true, cboAuction, txtAuction);
        }
        private void chkAuction_Unchecked(object sender, RoutedEventArgs e)
        {
            EnableControls(false, cboAuction, txtAuction);
            cboAuction.SelectedItem = null;
            txtAuction.Text = "0";
        }
        /// <summary>
        /// Overload used by the option checkboxes; it sets both controls to the same state.
        /// </summary>
        private void EnableControls(bool IsCtrlEnable, ComboBookType objcbo, TextEdit objtext)
        {
            objcbo.IsEnabled = objtext.IsEnabled = IsCtrlEnable;
        }

        private void chkCloseOut_Checked(object sender, RoutedEventArgs e)
        {
            EnableControls(true, cboCloseOut, txtCloseOut);
        }

        private void chkCloseOut_Unchecked(object sender, RoutedEventArgs e)
        {
            EnableControls(false, cboCloseOut, txtCloseOut);
            cboCloseOut.SelectedItem = null;
            txtCloseOut.Text = "0";
        }

        private void chkProvisional_Checked(object sender, RoutedEventArgs e)
        {
            EnableControls(true, cboProBooktype, txtProvisionalValue);
        }

        private void chkProvisional_Unchecked(object sender, RoutedEventArgs e)
        {
            EnableControls(false, cboProBooktype, txtProvisionalValue);
            cboProBooktype.SelectedItem = null;
            txtProvisionalValue.Text = "0";
        }
        /// <summary>
        /// Filters from `_listSettlement` without a new service call; with no loaded rows the grid
        /// is left as it is.
        /// </summary>
        private void chkShowMismatch_Checked(object sender, RoutedEventArgs e)
        {

            try
            {
                if (_listSettlement != null)
                {
                    _listSettlementMismatch = _listSettlement.Where(p => p.MISMATCH != 0).OrderBy(p => p.CLIENTNAME).ToList();
                    gridSettelement.ItemsSource = _listSettlementMismatch;
                }
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }

        }

        /// <summary>
        /// Restores the full, name-sorted list kept from the last Refresh.
        /// </summary>
        private void chkShowMismatch_Unchecked(object sender, RoutedEventArgs e)
        {
            gridSettelement.ItemsSource = _listSettlement;
        }


        /// <summary>
        /// F2 opens the details dialog modally and passes this control to it; ShowDialog blocks
        /// until the dialog closes.
        /// </summary>
        private void LayoutRoot_KeyUp(object sender, System.Windows.Input.KeyEventArgs e)
        {
            try
            {
                if (e.Key == Key.F2)
                {
                    gridSettelement.ShowLoadingPanel = true;
                    // Sets the height range and maximum width, and lets the window choose its own
                    // position.
                    frmWindow = new BaseDXWindow { MaxHeight = 450, MinHeight = 400, MaxWidth = 950, Title = "Settlement Details", KeepPosition = false };
                    objSettlementDetails = new SettlementDetails(frmWindow,this);
                    frmWindow.Content = objSettlementDetails;
                    frmWindow.Closed += new EventHandler(frmWindow_Closed);
                    gridSettelement.ShowLoadingPanel = false;
                    frmWindow.ShowDialog();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Drops the reference once the dialog is closed.
        /// </summary>
        private void frmWindow_Closed(object sender, EventArgs e)
        {
            frmWindow = null;
        }

        /// <summary>
        /// Swaps the placeholder field for the real on-screen checkbox, then detaches, so the swap
        /// happens only once.
        /// </summary>
        private void chkProvisional_Loaded(object sender, RoutedEventArgs e)
        {
            chkProvisional = (CheckEdit)sender;
            chkProvisional.Loaded -= chkProvisional_Loaded;
        }

        private void chkReversal_Loaded(object sender, RoutedEventArgs e)
        {
            chkReversal = (CheckEdit)sender;
            chkReversal.Loaded -= chkReversal_Loaded;
        }

        private void chkAuction_Loaded(object sender, RoutedEventArgs e)
        {
            chkAuction = (CheckEdit)sender;
            chkAuction.Loaded -= chkAuction_Loaded;

        }

        private void chkCloseOut_Loaded(object sender, RoutedEventArgs e)
        {
            chkCloseOut = (CheckEdit)sender;
            chkCloseOut.Loaded -= chkCloseOut_Loaded;

        }

        #region Implementation of ICrudOperation

        /// <summary>
        /// Title shown for this screen.
        /// </summary>
        new public string GetTitle()
        {
            return "Settlement Close-Out";
        }
        #endregion

        /// <summary>
        /// The transaction date editor receives the initial focus.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return dtTran; }
        }


        #region IDisposable Members

        /// <summary>
        /// Aborts the service clients, detaches every handler and drops control references.
        /// Removing handlers with new delegate instances works because delegates compare by target
        /// and method.
        /// </summary>
        public void Dispose()
        {
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }

            _Booktype = null;
            _oSettlementClose = null;
            _listSettlement = null;
            _listSettlementMismatch = null;
            oNewBookType = null;
            frmWindow = null;
            objSettlementDetails = null;
            // Only the last created day-to-day client is aborted and detached; earlier clients
            // were already detached by their own completion handlers.
            if (objDayToDay != null)
            {
                objDayToDay.Abort();
                objDayToDay.getSettlementCloseCompleted -= new EventHandler<getSettlementCloseCompletedEventArgs>(objDayToDay_getSettlementCloseCompleted);
                objDayToDay.getSettlementDetailsCompleted -= new EventHandler<getSettlementDetailsCompletedEventArgs>(objDayToDay_getSettlementDetailsCompleted);
                objDayToDay = null;
            }

            if (DownloadEngine != null)
            {
                DownloadEngine.DownloadFileCompleted -= DownloadEngine_DownloadFileCompleted;
                DownloadEngine = null;
            }

            if (loMainWebSrv != null)
            {
                loMainWebSrv.getSettlementmasterCompleted -= new EventHandler<getSettlementmasterCompletedEventArgs>(loWebSrv_getSettlementmasterCompleted);

                loMainWebSrv.Abort();
                loMainWebSrv = null;
            }

            // The date search handler is removed as a mouse-button handler, matching how it is
            // attached.
            DateSearchClick.Click -= new System.Windows.Input.MouseButtonEventHandler(DateSearchClick_Click);
            leExchBookType.PopupClosed -= leExchBookType_PopupClosed;
            chkShowMismatch.Unchecked -= chkShowMismatch_Unchecked;
            chkShowMismatch.Checked -= chkShowMismatch_Checked;
            chkCloseOut.Checked -= chkCloseOut_Checked;
            chkCloseOut.Unchecked -= chkCloseOut_Unchecked;
            chkCloseOut.Loaded -= chkCloseOut_Loaded;
            chkProvisional.Checked -= chkProvisional_Checked;
            chkProvisional.Unchecked -= chkProvisional_Unchecked;
            chkProvisional.Loaded -= chkProvisional_Loaded;
            chkAuction.Checked -= chkAuction_Checked;
            chkAuction.Unchecked -= chkAuction_Unchecked;
            chkAuction.Loaded -= chkAuction_Loaded;
            chkReversal.Checked -= chkReversal_Checked;
            chkReversal.Unchecked -= chkReversal_Unchecked;
            chkReversal.Loaded -= chkReversal_Loaded;


            // Handlers are removed before these fields are nulled, because afterwards the
            // checkboxes can no longer be reached.
            chkShowMismatch = chkReversal = chkAuction = chkProvisional = chkCloseOut = null;

            dtMarket = dtTran = null;

            gridSettelement.Columns.Clear();

            gridSettelement.DataContext = null;
            gridSettelement.ItemsSource = null;
            gridSettelement = null;
            tblVwFTBrok = null;

            txtReversal = txtProvisionalValue = txtInternalBuyAcc = txtCloseOut = txtAuction = null;

            layGrid = null;
            layCriteria = null;
            cboAuction.ItemsSource = cboCloseOut.ItemsSource = cboProBooktype.ItemsSource = cboReversal.ItemsSource = null;
            cboAuction = null;

            cboReversal = cboProBooktype = cboCloseOut = null;
            leExchBookType.ItemsSource = null;
            leExchBookType = null;

            layoutGroup8 = layoutGroup7 = layoutGroup6 = layoutGroup4 = layoutGroup3 = layoutGroup2 = layoutGroup1 = null;

            layoutItem12 = layoutItem11 = layoutItem10 = layoutItem9 = layoutItem8 = layoutItem7 = layoutItem6 = layoutItem5 = layoutItem3 = layoutItem2 = layoutItem1 = null;

            navCrud = null;

            layoutControl1.DataContext = null;
            layoutControl1 = null;
            this.DataContext = null;
            // Clearing the content releases the visual tree last, after all named parts are
            // cleared.
            Content = null;
        }

        #endregion
    }
}
