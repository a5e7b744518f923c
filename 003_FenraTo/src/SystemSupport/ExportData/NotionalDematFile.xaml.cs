/*
 * A WPF control that serves three screens, chosen by the option string passed to the constructor.
 * "brexpindfl2542" lists CTCL terminal rows for an exchange picked in a combo. "brSystemSupp2700"
 * lists file import/export statistics for a date range. Any other value builds a notional demat
 * export from settlements loaded for a transaction date. For each option the constructor picks the
 * grid columns, toolbar delegates and visible layout groups; each toolbar action then creates a
 * fresh service client, subscribes a completion handler and calls an async method whose handler
 * decompresses the reply into gridexport. Dispose aborts the clients, unhooks handlers and drops
 * lists and controls.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using FenraTo.SystemSupportProxy;
using Model;
using Microsoft.Win32;
using System.Windows.Input;
using System.IO;
using FenraTo.MainReportProxy;
using FenraTo.LDErrorWriter;
using AppControls;
using System.Windows;
using System.Windows.Threading;
using System.Reflection;
using System.Windows.Controls;
using System.Globalization;
using TalteTra;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using FenraTo.AddonProxy;

namespace FenraTo.SystemSupport.ExportData
{
    public partial class NotionalDematFile : BaseControl, IBaseControl
    {
        #region Global Variable
        /// <summary>
        /// Settlements read back from leExchBookType.ItemsSource in DateSearch_Click; the cast does
        /// not copy, so this is the same list instance that the combo and lstStlemntMstr hold.
        /// </summary>
        private List<getSettlementMaster> _ListFilled= new List<getSettlementMaster>();
        MainReportsServiceClient loMainWebSrv = null;
        SystemSupportServiceClient loSysProxy = null;
        /// <summary>
        /// Addon client, created only in ExcelClick to record option history; Dispose aborts it if
        /// it exists.
        /// </summary>
        AddonServiceClient mOptionHis = null;
        /// <summary>
        /// Pieces of leExchBookType.Text split on ';', overwritten on every PrepareExchangeOption
        /// call.
        /// </summary>
        string[] _Exchanges;
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Settlements from the last getSettlementmaster reply, already filtered to
        /// SEGMENTPERMITTED "C" and bound as the combo's ItemsSource, so a combo SelectedIndex
        /// indexes straight into this list.
        /// </summary>
        List<getSettlementMaster> lstStlemntMstr = new List<getSettlementMaster>();
        /// <summary>
        /// Rows of lstStlemntMstr whose NSelect is true, recomputed by FormatComboString; Export
        /// refuses to run while it is empty and sends its first item.
        /// </summary>
        private List<getSettlementMaster> _listselected = new List<getSettlementMaster>();
        private List<NotionalDemat> listexport = new List<NotionalDemat>();
        /// <summary>
        /// Decompressed export reply: item 0 carries the zip file and item 1 the grid rows, in that
        /// fixed order.
        /// </summary>
        List<ListContainer> mListContainer = new List<ListContainer>();
        clsZipFile zipFile = new clsZipFile();
        /// <summary>
        /// Exchange codes with their OPERATION values from FillExchange; stays null until that
        /// reply arrives, and OkClick looks up the typed exchange here.
        /// </summary>
        private List<ExchSpanMarginSC> _ExchSpanMar = null;
        private List<ExchSpanMarginSC> lstexch = null;        
        SaveFileDialog objSFD = null;
        private int _TotalCount;
        private string exch = string.Empty;
        /// <summary>
        /// Filter text built by PrepareExchangeOption; reset at the start of every call, so clauses
        /// never carry over from one alias to the next.
        /// </summary>
        string strInnerQuery = string.Empty;
        private int _settlement = 0;
        string OptionName = string.Empty;
        #endregion
        #region ConstructorAndProperties

        /// <summary>
        /// Order matters: InitializeComponent must run before any control is touched, and
        /// OptionName must be set before CrudNavigation and GridColumnGenerator, which branch on
        /// it.
        /// </summary>
        public NotionalDematFile(string OptionType)
        {
            InitializeComponent();
            OptionName = OptionType;
            _CurrActionControl = btnbasic;          
            // Goes through the param property, so the new object becomes LayoutRoot's DataContext
            // and bindings and code share it; Trasdt starts at now so DateSearch_Click has a date
            // to check.
            param = new modDirectPayoutparam() { Trasdt = DateTime.Now };
            listexport = new List<NotionalDemat>();
            ShortCutBind();
            CrudNavigation();
            GridColumnGenerator(OptionName);
            // Export stays disabled until DateSearch_Click has asked for settlements.
            btnbasic.EnableButton(ButtonType.Export, false);
            // The CTCL screen needs the exchange list, so it is requested here and arrives in
            // loSysProxy_GetExchDetCompleted; date and settlement groups are hidden and Ok drives
            // the query.
            if (OptionName == "brexpindfl2542")
            {
                FillExchange();
                lydate.Visibility = System.Windows.Visibility.Collapsed;
                lysettlement.Visibility = System.Windows.Visibility.Collapsed;
                lyexchange.Visibility = System.Windows.Visibility.Visible;
                lyFlag.Visibility = System.Windows.Visibility.Visible;
                btnbasic.ShowExportToExcel = false;
                btnbasic.ShowOk = true;
                btnbasic.ShowExport = false;
            }
            else if (OptionName == "brSystemSupp2700")
            {
                lydate.Visibility = System.Windows.Visibility.Collapsed;
                lysettlement.Visibility = System.Windows.Visibility.Collapsed;
                lyexchange.Visibility = System.Windows.Visibility.Collapsed;
                lyFlag.Visibility = System.Windows.Visibility.Collapsed;
                btnbasic.ShowOk = false;
                btnbasic.ShowExport = false;
                btnbasic.ShowRefresh = true;
                btnbasic.ShowExportToExcel = true;
                btnbasic.EnableButton(ButtonType.Refresh, true);
                // Formatting today as dd/MM/yyyy and parsing it back in en-GB gives today at
                // midnight, which is set on both the start and end editors.
                dtStartDate.EditValue = dtEndDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                grvwnotdemat.ReportCode = "741";
                lyTrandtcheck.Visibility = lblStartdate.Visibility = lblEnddate.Visibility = Visibility.Visible;
                // Queued on the dispatcher so the focus call runs after the constructor has
                // returned.
                Dispatcher.BeginInvoke(new Action(() =>
                {
                    chkTrandtcheck.Focus();
                }));
            }
            
        }
        /// <summary>
        /// Typed view of LayoutRoot.DataContext; returns null when the DataContext holds anything
        /// other than a modDirectPayoutparam.
        /// </summary>
        modDirectPayoutparam param
        {
            get { return LayoutRoot.DataContext as modDirectPayoutparam; }
            set { LayoutRoot.DataContext = value; }
        }

        
        /// <summary>
        /// Fire-and-forget request for the exchange list; the combo is filled only when
        /// loSysProxy_GetExchDetCompleted runs.
        /// </summary>
        private void FillExchange()
        {
            loSysProxy = ServiceFactory.CreateSystemSupportClient();
            loSysProxy.GetExchDetCompleted += new EventHandler<GetExchDetCompletedEventArgs>(loSysProxy_GetExchDetCompleted);
            loSysProxy.GetExchDetAsync(OptionName);
        }

        /// <summary>
        /// Decompresses the first container item into exchange rows and copies each CODE and
        /// OPERATION into _ExchSpanMar. It binds that list to ccboexchange with the code as both
        /// display and value, and preselects the first entry. If ErrorHandle or Execute fails, the
        /// combo is left untouched.
        /// </summary>
        void loSysProxy_GetExchDetCompleted(object sender, GetExchDetCompletedEventArgs e)
        {
            try
            {
                // Cleared before any parsing so the busy state ends on every path, including a
                // failed reply.
                IsLoading = false;
                List<ListContainer> ml = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out ml))
                {
                    // Reads ml[0], so this path needs the reply to hold at least one container.
                    List<getExchangemaster> m = DeCompressor.Execute<List<getExchangemaster>>(ml[0].ListItem);
                    _ExchSpanMar = new List<ExchSpanMarginSC>();
                    var items = from r in m.AsEnumerable() select r;
                    foreach (var r in items)
                    {
                        _ExchSpanMar.Add(new ExchSpanMarginSC()
                        {
                            EXCHCODE = r.CODE,
                            OPERATION = r.OPERATION
                        });
                    }
                    items = null;

                    ccboexchange.ItemsSource = _ExchSpanMar;
                    ccboexchange.DisplayMember = "EXCHCODE";
                    ccboexchange.ValueMember = "EXCHCODE";
                    ccboexchange.SelectedIndex = 0;
                    ml = null;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Builds the grid columns from six pipe-separated strings that run in parallel: the n-th
        /// entry of each describes column n, so all six must keep the same count and order. For the
        /// demat layout there are 33 entries each; position 22, for example, is caption "Delivery
        /// Value", field DELVALUE, width 80 and type N2.
        /// </summary>
        private void GridColumnGenerator(string OptionName)
        {            
            string tcCaptions = string.Empty;
            string tcFieldname = string.Empty;
            string tcReadOnly = string.Empty;
            string tcWidth = string.Empty;
            string tcType = string.Empty;
            string tcTotal = string.Empty;
            SearchBox ObJSearch = new SearchBox();
            if (OptionName == "brexpindfl2542")
            {
                tcCaptions = "Mkt.Seg|Leased Line Id|User Id|Ctcl Id #|Ctcl Address|City|Pincode|State";
                tcWidth = "60|100|100|100|180|80|80|100";
                tcFieldname = "cMarketsegment|cVsatleasedlineid|cUserid|cCtclidnoalloted|cCtcladdress1|cCtclcity|nCtclpincode|cState";
                tcReadOnly = "Y|Y|Y|Y|Y|Y|Y|Y";
                tcType = "C|C|C|C|C|C|C|C";
                tcTotal = "N|N|N|N|N|N|N|N";
            }
            else if (OptionName == "brSystemSupp2700")
            {
                tcCaptions = "Transaction Date|File Type|File Name|Exch|Booktype|Settlement|Total Records|Success|Failure|File Date|Username|Machine IP|Length of File|Module";
                tcWidth = "100|120|250|50|80|80|100|100|80|160|80|100|100|80";
                tcFieldname = "dTransactiondate|cFiletype|cFilename|cExchcode|cBooktype|nSettlement|nTotalrecords|nSuccess|nFailure|dFiledate|cUsername|cmachineip|nLengthoffile|cModulename";
                tcReadOnly = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                tcType = "D|C|C|C|C|N|N|N|N|DTM|C|C|N|Y";
                tcTotal = "N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else
            {
                tcCaptions = "Client Code|Client Name|Exchange|BookType|Settlement|Scrip Code|Scrip Name|ISIN Code|Terminal Code|Family|Branch Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Client| Operation|DP ID|DP Code|Delivery Qty.|Delivery Value|Buy/Sell|Product Code|Physical  Inward|Demat Inward|Actual Inward|Total Inward|Physical Outward|Demat Outward|Actual Outward|Total Outward|MisMatch";
                tcWidth = "80|150|60|80|60|80|150|90|80|80|80|80|80|80|80|80|60|60|80|80|80|80|60|60|80|60|60|60|80|60|60|60|65";
                tcFieldname = "CCLIENTCODE|CCLIENTNAME|CEXCHCODE|CBOOKTYPE|NSETTLEMENT|CSCRIPCODE|CSCRIPNAME|CISINCODE|CTERMCODE|CFAMILY|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CLASCLIENT|COPERATION|CDPID|CDPCODE|DELQTY|DELVALUE|BUYSELL|NPRODUCTCODE|PINWARD|DINWARD|NACTINWARD|TOTALINWARD|POUTWARD|DOUTWARD|NACTOUTWARD|TOTALOUTWARD|NMISMATCH";
                tcReadOnly = "Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                tcType = "C|C|C|C|N|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|N2|C|N|N|N|N|N|N|N|N|N|N";
                tcTotal = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            // SearchBox.Generate turns the six strings into columns on gridexport; the nulling
            // that follows only drops the local references.
            ObJSearch.Generate(tcCaptions, tcFieldname, tcReadOnly, tcWidth, tcType, tcTotal, gridexport, "");
            ObJSearch = null;
            tcTotal = null;
            tcReadOnly = null;
            tcWidth = null;
            tcType = null;
            tcFieldname = null;
            tcCaptions = null;
        }

        /// <summary>
        /// Wires the toolbar delegates for the current option; every delegate calls its handler and
        /// returns true, and Info is wired for all three options.
        /// </summary>
        private void CrudNavigation()
        {
            btnbasic.InfoFunc = () => { InfoClick(); return true; };
            if (OptionName == "brexpindfl2542")
            {
                btnbasic.OkFunc = () => { OkClick(); return true; };
            }
            else if (OptionName == "brSystemSupp2700")
            {
                btnbasic.RefreshFunc = () => { RefreshClick(); return true; };
                btnbasic.ExportToExcelFunc = () => { ExcelClick(); return true; };
            }
            else
            {
                btnbasic.ExportFunc = () => { Export(); return true; };
                btnbasic.ExportToExcelFunc = () => { ExcelClick(); return true; };
            }
        }

        /// <summary>
        /// Sends the CTCL query for the exchange typed in ccboexchange, its OPERATION from
        /// _ExchSpanMar, and the flag as an int.
        /// </summary>
        private void OkClick()
        {
            IsLoading = true;
            loSysProxy = ServiceFactory.CreateSystemSupportClient();
            lstexch = new List<ExchSpanMarginSC>();
            // A null _ExchSpanMar (reply not yet in, or failed) or text that matches no code gives
            // an empty list and the message below.
            lstexch = _ExchSpanMar == null ? new List<ExchSpanMarginSC>() : _ExchSpanMar.Where(p => p.EXCHCODE == Convert.ToString(ccboexchange.Text)).ToList();
            if (lstexch.Count == 0)
            {
                IsLoading = false;
                MessageHelper.Show("Select a valid Exchange", "Exchange");
                return;
            }
            loSysProxy.CtclExportCompleted += new EventHandler<CtclExportCompletedEventArgs>(loSysProxy_CtclExportCompleted);
            // Convert.ToInt32 turns a checked box (true) into 1, and false or a null EditValue
            // into 0.
            loSysProxy.CtclExportAsync(ccboexchange.Text, lstexch[0].OPERATION, Convert.ToInt32(chkFlag.EditValue));
        }

        /// <summary>
        /// Rows replace the grid only when at least one comes back; an empty or failed reply leaves
        /// the previous rows in place.
        /// </summary>
        void loSysProxy_CtclExportCompleted(object sender, CtclExportCompletedEventArgs e)
        {
            IsLoading = false;
            List<CtclExport> loList = new List<CtclExport>();
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<CtclExport>>(e.Result, out loList))
                {
                    if (loList.Count > 0)
                    {
                        gridexport.ItemsSource = loList;

                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Fills the shortcut help grid that InfoClick shows through ShowShortcutKeyInfo.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo.Add(new tbllds { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Copy ", STr2 = "Alt + C", STr3 = "Copy Multiple Rows" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Capture Text ", STr2 = "Shift + C", STr3 = "Capture Text on Grid" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Paste ", STr2 = "Alt + V", STr3 = "Paste on Clipboard" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }
        /// <summary>
        /// Exports whatever gridexport currently holds, so it serves both the demat rows and the
        /// statistics rows. A null ItemsSource shows a message instead, and option history is
        /// recorded only for the "brexpindfl2468" code.
        /// </summary>
        void ExcelClick()
        {
            mOptionHis = ServiceFactory.CreateAddonServiceClient();
            if(OptionName== "brexpindfl2468") mOptionHis.OptionHistoryAsync("System Support", "Export Data Files-Cash Segment-Notional Demat File-Excel Click", 2468);
            if (gridexport.ItemsSource != null)
            {
                this.Cursor = System.Windows.Input.Cursors.Wait;
                string Title = "Notional Demat Export Details for the Financial Year : " + CurrentCompany.FinancialYear;
                // The exporter reports problems as returned text; null or whitespace means the
                // workbook was written.
                string Result = TalteTra.ExportToExcel.ExportDataGrid(gridexport, "NotionalDematExport", "NotionalDematExport", Title, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0, null);
                if (!string.IsNullOrWhiteSpace(Result))
                {
                    // A locked target file is reported by the system text "The process cannot
                    // access the file", which is swapped for a shorter message.
                    if (Result.Contains("The process cannot access the file"))
                        Result = "File Already Open Cannot Save the File";
                    MessageHelper.Show(Result, "Excel", dttrasdate);
                    Dispatcher.BeginInvoke(new Action(() =>
                    {
                        dttrasdate.Focus();
                    }));
                }
                this.Cursor = System.Windows.Input.Cursors.Arrow;
            }
            else
                MessageHelper.Show("No Record to Export", "No Record Found");
        }
        void RefreshClick()
        {
            // Cleared first so rows from a previous refresh never show beside a new query.
            gridexport.ItemsSource = null;           
            loSysProxy = ServiceFactory.CreateSystemSupportClient();
            if (OptionName == "brSystemSupp2700")
            {
                // ?? binds tighter than ?:, so this reads (IsChecked ?? false) ? 1 : 0; unchecked
                // and indeterminate both give 0.
                Int32 Flag = chkTrandtcheck.IsChecked ?? false ? 1 : 0;
                // Takes the first ten characters of each date's string form and reparses them as
                // dd/MM/yyyy in en-GB. This needs the current culture's string form to begin with
                // that pattern, or ParseExact throws outside any try.
                DateTime fromDate = DateTime.ParseExact(Convert.ToString(dtStartDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB")), toDate;
                toDate = DateTime.ParseExact(Convert.ToString(dtEndDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
                // The order check runs only when the flag is 1; a start date two days after the
                // end date gives diff -2 and stops the refresh.
                if (Flag == 1)
                {
                    int diff = (toDate - fromDate).Days;
                    if (diff < 0)
                    {
                        MessageHelper.Show("Start Date can not be greater than End Date", "Start Date", dtStartDate);
                        return;
                    }
                }
                IsLoading = true;
                // The handler removes itself on completion, so each refresh leaves no subscription
                // behind on the client it created.
                loSysProxy.FileImpExpstatCompleted += new EventHandler<FileImpExpstatCompletedEvenArgs>(loSysProxy_FileImpExpstatCompleted);
                loSysProxy.FileImpExpstatAsync(Flag, fromDate, toDate);
            }
        }
        /// <summary>
        /// Needs at least one selected settlement, sends the first as the selected item, and builds
        /// four filters from the same combo text, one per table alias.
        /// </summary>
        void Export()
        {
            loSysProxy = ServiceFactory.CreateSystemSupportClient();
            if (_listselected == null || _listselected.Count == 0)
            {
                MessageHelper.Show("Select at least one Settlement to Export", "Export");
                return;
            }
            param.SelectedBseEXchItem = _listselected[0];
            param.tcPhysicalfilter = PrepareExchangeOption("Shrinout");
            param.tcDematfilter = PrepareExchangeOption("Demat");
            param.tcNodelfilter = PrepareExchangeOption("Nodeliv");
            param.tcSettlementfilter = PrepareExchangeOption("Sauda");
            // PrepareExchangeOption writes Exchcode, Egroup and Vallan for the Sauda alias too, so
            // these replacements rename them afterwards. For the entry "X-RN-15" the text becomes
            // " and ( ( Sauda.cClearexchcode = 'X' and Sauda.Cclearbooktypecode = 'RN' and
            // Sauda.nClearvallan = 15 ) ) ".
            param.tcSettlementfilter = param.tcSettlementfilter.Replace("Sauda.Exchcode", "Sauda.cClearexchcode");
            param.tcSettlementfilter = param.tcSettlementfilter.Replace("Sauda.Egroup", "Sauda.Cclearbooktypecode");
            param.tcSettlementfilter = param.tcSettlementfilter.Replace("Sauda.Vallan", "Sauda.nClearvallan");
            IsLoading = true;
            loSysProxy.ExportNotionalDematCompleted += new EventHandler<ExportNotionalDematCompletedEventArgs>(loSysProxy_ExportNotionalDematCompleted);
            loSysProxy.ExportNotionalDematAsync(param);
        }
        void loSysProxy_FileImpExpstatCompleted(object sender, FileImpExpstatCompletedEvenArgs e)
        {
            IsLoading = false;
            // Removing a freshly built delegate works because delegate equality compares target
            // and method, not instance.
            loSysProxy.FileImpExpstatCompleted -= new EventHandler<FileImpExpstatCompletedEvenArgs>(loSysProxy_FileImpExpstatCompleted);
            List<Fileimpexpstat> m = new List<Fileimpexpstat>();
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Fileimpexpstat>>(e.Result, out m))
                {
                    if (m.Count > 0)
                    {
                        gridexport.ItemsSource = m;
                    }
                    else
                    {
                        // On a successful but empty reply the grid stays empty (RefreshClick
                        // already cleared it), and the message tells the user why.
                        MessageHelper.Show("No details Exists for selected criteria", "Refresh");
                    }
                }
                else
                    gridexport.ItemsSource = null;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Shows the returned rows, then offers the zip. On Yes a save dialog opens, prefilled with
        /// the server's zip name; the bytes are written and the writer is closed before the success
        /// message appears.
        /// </summary>
        void loSysProxy_ExportNotionalDematCompleted(object sender, ExportNotionalDematCompletedEventArgs e)
        {
            IsLoading = false;
            loSysProxy.ExportNotionalDematCompleted -= new EventHandler<ExportNotionalDematCompletedEventArgs>(loSysProxy_ExportNotionalDematCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out mListContainer))
                {
                    // Index 0 holds the zip and index 1 the rows; the reply must hold both.
                    zipFile = DeCompressor.Execute<clsZipFile>(mListContainer[0].ListItem);
                    listexport = DeCompressor.Execute<List<NotionalDemat>>(mListContainer[1].ListItem);
                    gridexport.ItemsSource = listexport;
                    var zipFileBA = zipFile.ZipStream;
                    ErrorWindow.Result re = MessageHelper.Show("Would you like to Download File ?", "File Download", MsgBoxBtnType.YesNo);
                    if (re == AppControls.ErrorWindow.Result.Yes)
                    {
                        objSFD = new SaveFileDialog();
                        objSFD.DefaultExt = "*.zip";
                        objSFD.Filter = "All files (*.Zip)|*.Zip";
                        objSFD.FileName = zipFile.ZipName;
                        objSFD.FilterIndex = 1;
                        if (objSFD.ShowDialog() ?? false)
                        {
                            // BinaryWriter wraps the stream the dialog opened; Close flushes it
                            // and closes that stream too.
                            var fStream = new BinaryWriter(objSFD.OpenFile());
                            fStream.Write(zipFileBA);
                            fStream.Close();
                            var msgBoxFinal = MessageHelper.Show("File Saved Successfully", "File Saved", MsgBoxBtnType.Ok);
                            // UnZipFileOpen on the saved path runs only when the final message
                            // returns Open.
                            if (msgBoxFinal == ErrorWindow.Result.Open) DeCompressor.UnZipFileOpen(objSFD.FileName);
                        }
                    }
                }
                else
                    gridexport.ItemsSource = null;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Keeps param.SelectedBseEXchItem in step with the combo; this relies on lstStlemntMstr
        /// being the list bound as ItemsSource, and index -1 leaves the value unchanged.
        /// </summary>
        private void leExchBookType_SelectedIndexChanged(object sender, System.Windows.RoutedEventArgs e)
        {
            if (leExchBookType.SelectedIndex != -1)
                param.SelectedBseEXchItem = lstStlemntMstr[leExchBookType.SelectedIndex];
        }

        /// <summary>
        /// Doubles single quotes for use inside a quoted SQL literal, so O'X becomes O''X.
        /// </summary>
        private static string SqlText(string value)
        {
            return value.Replace("'", "''");
        }

        /// <summary>
        /// Trims the text and parses it as an invariant integer, returning its canonical digits or
        /// the literal NULL. " 0042 " gives "42", "-5" gives "-5", and "12a" gives "NULL".
        /// </summary>
        private static string SqlNumber(string value)
        {
            long number;
            return long.TryParse(value.Trim(), NumberStyles.Integer, CultureInfo.InvariantCulture, out number) ? number.ToString(CultureInfo.InvariantCulture) : "NULL";
        }

        /// <summary>
        /// Splits the combo text on ';' into entries of the form exchange-booktype-settlement and
        /// emits one parenthesised clause per entry with at least two dash parts. Clauses are
        /// joined by "or", the trailing "or" is cut, and the result is wrapped as " and (...) ".
        /// Empty text or no qualifying entry returns an empty string. The SAUDA and NODELIV
        /// branches leave out entries whose book type is FU, FA or FB, and NODELIV uses the
        /// Exchange and Booktype column names.
        /// </summary>
        private string PrepareExchangeOption(string _Alias)
        {
            strInnerQuery = string.Empty;
            _Exchanges = leExchBookType.Text.Split(';');
            string ex;
            string[] vl;
            if (_Exchanges.Length > 0)
            {
                foreach (var exch in _Exchanges)
                {
                    ex = exch;
                    // vl[0] is the exchange and vl[1] the book type, both upper-cased and quoted;
                    // vl[2] goes through SqlNumber as the settlement.
                    vl = ex.Split('-');
                    if (vl.Length > 1)
                    {
                        if (_Alias.ToUpperInvariant() == "SAUDA")
                        {
                            if ((vl[1].Trim().ToUpperInvariant().ToUpperInvariant() != "FU" & vl[1].Trim().ToUpperInvariant() != "FA" & vl[1].Trim().ToUpperInvariant() != "FB"))
                                strInnerQuery += string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, SqlText(vl[0].Trim().ToUpperInvariant()), _Alias, SqlText(vl[1].Trim().ToUpperInvariant()), _Alias, SqlNumber(vl[2]));
                        }
                        else if (_Alias.ToUpperInvariant() == "NODELIV")
                        {
                            if ((vl[1].Trim().ToUpperInvariant().ToUpperInvariant() != "FU" & vl[1].Trim().ToUpperInvariant() != "FA" & vl[1].Trim().ToUpperInvariant() != "FB"))
                                strInnerQuery += string.Format(" ( {0}.Exchange = '{1}' and {2}.Booktype = '{3}' and {4}.Vallan = {5} ) or", _Alias, SqlText(vl[0].Trim().ToUpperInvariant()), _Alias, SqlText(vl[1].Trim().ToUpperInvariant()), _Alias, SqlNumber(vl[2]));
                        }
                        else if (_Alias.ToUpperInvariant() == "SHRINOUT")
                        {
                            if (vl[1].Trim().ToUpperInvariant() != "FU" || vl[1].Trim().ToUpperInvariant() != "FA" || vl[1].Trim().ToUpperInvariant() != "FB")
                                strInnerQuery += string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, SqlText(vl[0].Trim().ToUpperInvariant()), _Alias, SqlText(vl[1].Trim().ToUpperInvariant()), _Alias, SqlNumber(vl[2]));
                        }
                        else
                        {
                            if (vl[1].Trim().ToUpperInvariant() != "FU" || vl[1].Trim().ToUpperInvariant() != "FA" || vl[1].Trim().ToUpperInvariant() != "FB")
                                strInnerQuery += string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, SqlText(vl[0].Trim().ToUpperInvariant()), _Alias, SqlText(vl[1].Trim().ToUpperInvariant()), _Alias, SqlNumber(vl[2]));
                        }
                    }
                }
                // Removing the last two characters drops the final "or" and keeps the space before
                // it, so "( a ) or ( b ) or" becomes "( a ) or ( b ) ".
                if (strInnerQuery.Length > 0)
                    strInnerQuery = string.Format(" and ({0}) ", strInnerQuery.Substring(0, strInnerQuery.Length - 2));
            }
            return strInnerQuery;
        }
        /// <summary>
        /// Rebuilds the selection and combo text after the user closes the checklist popup.
        /// </summary>
        private void leExchBookType_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            FormatComboString();
        }
        /// <summary>
        /// Needs a transaction date. With no settlements bound yet it loads them and enables
        /// Export. When a list is bound, it is reused if any row matches the chosen date with group
        /// NM, NN or RN; otherwise it reloads and disables Export.
        /// </summary>
        private void DateSearch_Click(object sender, MouseButtonEventArgs e)
        {
            try
            {
                if (!param.Trasdt.HasValue)
                {
                    MessageHelper.Show("Date can not be left Empty", "Transaction Date problem", dttrasdate);
                    return;
                }
                if (leExchBookType.ItemsSource == null)
                {
                    CallSettlement();
                    // Clears the previous selection so it does not carry into the list that is
                    // about to load.
                    leExchBookType.EditValue = null;
                    btnbasic.EnableButton(ButtonType.Export, true);
                }
                else
                {
                    _ListFilled = (List<getSettlementMaster>)leExchBookType.ItemsSource;
                    btnbasic.EnableButton(ButtonType.Export, true);
                    // OP_DATE is compared with the date part of the picked date, so the time of
                    // day never stops a match.
                    _TotalCount = _ListFilled.Where(p => p.OP_DATE.Equals(dttrasdate.DateTime.Date) && ((p.GROUPCODE == "NM" || p.GROUPCODE == "NN") || p.GROUPCODE == "RN")).Count();
                    if (_TotalCount == 0)
                    {
                        CallSettlement();
                        leExchBookType.EditValue = null;
                        btnbasic.EnableButton(ButtonType.Export, false);
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region Methods/Events

        /// <summary>
        /// Requests settlements for param.Trasdt; the combo is filled in
        /// loMainWebSrv_getSettlementmasterCompleted.
        /// </summary>
        private void CallSettlement()
        {
            IsLoading = true;
            loMainWebSrv = ServiceFactory.CreateMainReportsClient();
            loMainWebSrv.getSettlementmasterCompleted += new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(loMainWebSrv_getSettlementmasterCompleted);
            loMainWebSrv.getSettlementmasterAsync(9, "", "", 0, Convert.ToDateTime(param.Trasdt));
        }
        /// <summary>
        /// On rows, flags the listed group codes as selected, keeps segment "C", binds the list,
        /// selects the first row, formats the combo and copies Trasdt into FromDate. On an empty or
        /// failed reply it disables and clears the combo and sends focus back to the date.
        /// </summary>
        void loMainWebSrv_getSettlementmasterCompleted(object sender, MainReportProxy.getSettlementmasterCompletedEventArgs e)
        {
            try
            {
                // Unsubscribed before anything else, so the handler runs only for this one reply.
                loMainWebSrv.getSettlementmasterCompleted -= new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(loMainWebSrv_getSettlementmasterCompleted);
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "Transaction Date problem", dttrasdate) && DeCompressor.Execute<List<getSettlementMaster>>(e.Result, out lstStlemntMstr))
                {
                    if (lstStlemntMstr.Count > 0)
                    {
                        // Flags are set on the full list before filtering; the rows the filter
                        // drops take their flags with them.
                        lstStlemntMstr.ForEach(x =>
                        {
                            if (x.GROUPCODE == "NM" || x.GROUPCODE == "C" || x.GROUPCODE == "NW" || x.GROUPCODE == "RN" || x.GROUPCODE == "NN" || x.GROUPCODE == "TM" || x.GROUPCODE == "O" || x.GROUPCODE == "TW" || x.GROUPCODE == "TN")
                                x.NSelect = true;
                        });
                        // The filtered list replaces the field, keeping it index-aligned with the
                        // combo's ItemsSource.
                        lstStlemntMstr = lstStlemntMstr.Where(p => p.SEGMENTPERMITTED == "C").ToList();
                        leExchBookType.ItemsSource = lstStlemntMstr;
                        leExchBookType.IsEnabled = true;
                        leExchBookType.SelectedIndex = 0;
                        FormatComboString();
                        leExchBookType.Focus();
                        param.FromDate = param.Trasdt;
                    }
                    else
                    {
                        leExchBookType.IsEnabled = false;
                        leExchBookType.ItemsSource = null;
                        leExchBookType.Text = string.Empty;
                        Dispatcher.BeginInvoke(new Action(() =>
                        {
                            dttrasdate.Focus();
                        }));
                    }
                }
                else
                {
                    leExchBookType.IsEnabled = false;
                    leExchBookType.ItemsSource = null;
                    leExchBookType.Text = string.Empty;

                    Dispatcher.BeginInvoke(new Action(() =>
                    {
                        dttrasdate.Focus();
                    }));
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                Dispatcher.BeginInvoke(new Action(() =>
                {
                    dttrasdate.Focus();
                }));
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Recomputes _listselected from the NSelect flags and, when any are set, passes the combo
        /// to Helper.ExchBookSettle; with none set the combo text is cleared, so
        /// PrepareExchangeOption would build no clauses.
        /// </summary>
        private void FormatComboString()
        {
            _listselected = lstStlemntMstr.Where(p => p.NSelect.Equals(true)).ToList();
            if (_listselected != null && _listselected.Count > 0)
            {
                exch = string.Empty;
                _settlement = 0;
                Helper.ExchBookSettle(leExchBookType, out exch, out exch, out _settlement);
            }
            else
                leExchBookType.Text = string.Empty;
        }

        /// <summary>
        /// Window title for the three options; any unknown option falls back to the demat title.
        /// </summary>
        public string GetTitle()
        {
            if (OptionName == "brexpindfl2542")
                return "CTCL Terminal Details";
            else if (OptionName == "brSystemSupp2700")
                return "File Import Export Statistics";
            else
                return "Notional Demat File";
        }

        /// <summary>
        /// The date editor is returned for every option.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return dttrasdate; }
        }
        #endregion
        #region Dispose
        /// <summary>
        /// Aborts each client that was created and unhooks its completion handlers, so a late reply
        /// cannot reach this control. It then empties the lists and drops the control references so
        /// the view can be collected.
        /// </summary>
        public void Dispose()
        {
            if (loSysProxy != null)
            {
                loSysProxy.Abort();
                loSysProxy.ExportNotionalDematCompleted -= new EventHandler<ExportNotionalDematCompletedEventArgs>(loSysProxy_ExportNotionalDematCompleted);
                loSysProxy.CtclExportCompleted -= new EventHandler<CtclExportCompletedEventArgs>(loSysProxy_CtclExportCompleted);
                loSysProxy.FileImpExpstatCompleted -= new EventHandler<FileImpExpstatCompletedEvenArgs>(loSysProxy_FileImpExpstatCompleted);
                loSysProxy = null;
            }
            if (loMainWebSrv != null)
            {
                loMainWebSrv.Abort();
                loMainWebSrv.getSettlementmasterCompleted -= new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(loMainWebSrv_getSettlementmasterCompleted);
                loMainWebSrv = null;
            }
            if (mOptionHis != null)
            {
                mOptionHis.Abort();
                mOptionHis = null;
            }
            
            dttrasdate.DataContext = null;
            dttrasdate = null;
            _Exchanges = null;          
            _ExchSpanMar = null;
            // Cleared before nulling because the combo's ItemsSource can be this same list
            // instance, so other holders see it empty too.
            _ListFilled.Clear();
            _ListFilled = null;
            _listselected.Clear();
            _listselected = null;
            _settlement = 0;
            _TotalCount = 0;
            btnbasic.DataContext = null;
            btnbasic = null;
            btntransdt.DataContext = null;
            btntransdt = null;
            exch = null;
            if (leExchBookType != null)
            {
                leExchBookType.PopupClosed -= new ClosePopupEventHandler(leExchBookType_PopupClosed);
                leExchBookType.DataContext = null;
                leExchBookType.DisplayMember = null;
                leExchBookType.Template = null;
                leExchBookType = null;
            }
            chkTrandtcheck = null;
            // Values are reset before the editor references are dropped.
            dtStartDate.EditValue = dtEndDate.EditValue = null;
            dtStartDate = dtEndDate = null;
            lyTrandtcheck = null;
            lblStartdate = lblEnddate = null;
            if (ccboexchange != null)
            {
                ccboexchange.ItemsSource = null;
                ccboexchange.DisplayMember = ccboexchange.ValueMember = null;
                ccboexchange = null;
            }
            
            lstShortcutInfo.Clear();
            lstShortcutInfo = null;
            lstStlemntMstr.Clear();
            lstStlemntMstr = null;
            mListContainer.Clear();
            strInnerQuery = null;
            // Drops the zip bytes and name held from the last export.
            zipFile.ZipStream = null;
            zipFile.ZipName = null;
            zipFile = null;
            listexport = null;
            chkFlag = null;
            if (gridexport != null)
            {
                // Removes the columns GridColumnGenerator added, then unbinds the rows.
                gridexport.Columns.Clear();
                gridexport.ItemsSource = null;
                gridexport.DataContext = null;
            }
            gridexport = null;
            grvwnotdemat.DataContext = null;
            grvwnotdemat = null;
            this.DataContext = null;
            LayoutRoot.DataContext = null;
            LayoutRoot = null;
            lydate = lysettlement = lyexchange = lyFlag = null;
            mListContainer = null;
            lstexch = null;            
            objSFD = null;
            OptionName = null;
        }
        #endregion

        
    }
}
