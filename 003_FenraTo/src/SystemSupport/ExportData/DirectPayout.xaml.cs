/*
 * Loads direct payout allocation rows for a chosen settlement, lets the user adjust per-row
 * pick-up and beneficiary transfer quantities, can fetch an automatic beneficiary formula, and
 * then saves and exports the rows as a downloadable zip. Construction starts a chain that loads
 * branches and then firms, while a separate role check enables or disables the Excel and Export
 * buttons. Heavy requests share one path: param and the current lists are serialized, compressed
 * and uploaded under a random name, and the service call that follows receives only that name.
 * Completion handlers detach themselves, clear the busy flag and unpack positional ListContainer
 * results into the shared lists behind the grids.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.ServiceModel;
using AppControls;
using Model;
using FenraTo.SystemSupportProxy;
using FenraTo.MainReportProxy;
using FenraTo.DayToDayProxy;
using DevExpress.Utils;
using DevExpress.Xpf.Grid;
using System.Windows.Input;
using DevExpress.Xpf.Grid.LookUp;
using TalteTra;
using DevExpress.Xpf.Editors;
using System.Reflection;
using System.Text.RegularExpressions;
using DevExpress.Xpf.Controls;
using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;

namespace FenraTo.SystemSupport.ExportData
{
    public partial class DirectPayout : BaseControl, IBaseControl
    {
        #region ServiceDeclations
        /// <summary>
        /// ServiceFactory recreates these clients before most calls, so each field holds only the
        /// most recent client. Completion handlers unsubscribe from whichever instance the field
        /// points at when they run, and Dispose aborts only those last instances.
        /// </summary>
        SystemSupportServiceClient _proxySys = null;
        MainReportsServiceClient loMainWebSrv = null;
        DayToDayServiceClient _proxyday = null;
        AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Firms returned by the day-to-day service; the firm lookup is bound to a ToList copy of
        /// it, not to this list itself.
        /// </summary>
        List<GetFirmMaster> listFirm = new List<GetFirmMaster>();
        #endregion

        /// <summary>
        /// Order matters here: the lookups and shortcut list are filled and the toolbar delegates
        /// wired before any service call starts, and the branch-code request is sent only after its
        /// completion handler is attached, because that handler is what later starts the firm load.
        /// IsLoading stays true until that chain clears it.
        /// </summary>
        public DirectPayout()
        {
            this.InitializeComponent();
            // Every date starts at today except DrCr, which starts two days ahead. Assigning param
            // replaces LayoutRoot's DataContext, so every bound editor reads from and writes to
            // this object.
            param = new modDirectPayoutparam() { FromDate = DateTime.Now, ToDate = DateTime.Now, Ledger = DateTime.Now, DrCr = DateTime.Now.AddDays(2), Trasdt = DateTime.Now, Sharedt = DateTime.Now, Execdt = DateTime.Now };
            _CurrActionControl = btnbasic;
            FillMulticmb();
            FillDepo();
            CrudNavigation();
            ShortCutBind();
            // Auto-ben stays disabled until payout rows have been loaded, because its upload sends
            // listpayout, which is empty until then.
            this.chkautoben.IsEnabled = false;
            base.IsLoading = true;
            // The toolbar's Import action is hidden; only Refresh, Info, Export and Excel are
            // wired in CrudNavigation.
            btnbasic.ShowImport = false; 
            
            _proxySys = ServiceFactory.CreateSystemSupportClient();
            _proxySys.getBranchCodeCompleted += new EventHandler<FenraTo.SystemSupportProxy.getBranchCodeCompletedEventArgs>(_proxySys_getBranchCodeCompleted);
            _proxySys.getBranchCodeAsync();
            this.Loaded += new RoutedEventHandler(DirectPayout_Loaded);
            this.viewpayoutalloc.CellValueChanged += new CellValueChangedEventHandler(viewpayoutalloc_CellValueChanged);
            this.viewpayoutalloc.ShowingEditor += new ShowingEditorEventHandler(viewpayoutalloc_ShowingEditor);
            // The role check runs alongside the branch and firm chain; its result only toggles
            // buttons, so the two can finish in either order.
            CheckRole();
        }

        /// <summary>
        /// Reuses an existing addon client if there is one. The role lookup is keyed by the screen
        /// code passed as the first argument, and its completion handler enables or disables Excel
        /// and Export.
        /// </summary>
        private void CheckRole()
        {
            if (mOptionHistory == null)
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            mOptionHistory.GetRolesDetailsAsync("DIRECTPAYOUT", "", "");
        }

        /// <summary>
        /// Called from the branch-code completion handler, so firms load only after branches are
        /// bound; IsLoading is cleared again in _proxyday_GetFirmMasterCompleted.
        /// </summary>
        private void getFirm()
        {
            base.IsLoading = true;
            _proxyday = ServiceFactory.CreateDayToDayClient();
            _proxyday.GetFirmMasterCompleted += new EventHandler<FenraTo.DayToDayProxy.GetFirmMasterCompletedEventArgs>(_proxyday_GetFirmMasterCompleted);
            _proxyday.GetFirmMasterAsync();
        }

        /// <summary>
        /// Scratch state for PrepareExchangeOption. It is reset on every call, so callers keep the
        /// returned string, not this field.
        /// </summary>
        string strInnerQuery = string.Empty;
        string[] _Exchanges;


        /// <summary>
        /// Builds an SQL-style AND clause from the settlement lookup's text, read as
        /// semicolon-separated entries of the form exchange-booktype-number. Column names depend on
        /// the alias, compared case-insensitively: NODELIV uses Exchange/Booktype/Vallan,
        /// TBLEXPORTDIRECTPAYOUT uses CEXCHCODE/CBOOKTYPECODE/NVallan, and any other alias uses
        /// Exchcode/Egroup/Vallan. Single quotes in the codes are doubled before the codes are
        /// placed in quotes.
        /// </summary>
        private string PrepareExchangeOption(string _Alias)
        {
            strInnerQuery = string.Empty;
            _Exchanges = leExchBookType.Text.Split(new char[] { ';' });
            if (_Exchanges.Length > 0)
            {
                foreach (var str in _Exchanges)
                {
                    // Entries without a '-' add nothing. A missing or non-numeric third part makes
                    // TryParse leave vallan at 0, so 'AB-XY' gives Vallan = 0. Codes are trimmed
                    // and upper-cased, so ' ab - xy - 12' matches the same rows as 'AB-XY-12'.
                    var split_str = str.Split(new char[] { '-' });
                    if (split_str.Length > 1)
                    {
                        string exchCode = split_str[0].Trim().ToUpperInvariant().Replace("'", "''");
                        string bookType = split_str[1].Trim().ToUpperInvariant().Replace("'", "''");
                        long vallan;
                        long.TryParse(split_str.Length > 2 ? split_str[2].Trim() : string.Empty, out vallan);

                        // For SAUDA, INTMKSHORT, NODELIV and TBLEXPORTDIRECTPAYOUT, entries whose
                        // book type is FU, YF, YE or FB add no term.
                        if (_Alias.ToUpperInvariant() == "SAUDA")
                        {
                            if (split_str[1].Trim().ToUpperInvariant().ToUpperInvariant() != "FU" & split_str[1].Trim().ToUpperInvariant() != "YF" & split_str[1].Trim().ToUpperInvariant() != "YE" & split_str[1].Trim().ToUpperInvariant() != "FB")
                            {
                                // For alias Sauda and text 'AB-XY-12' this appends " (
                                // Sauda.Exchcode = 'AB' and Sauda.Egroup = 'XY' and Sauda.Vallan =
                                // 12 ) or". Each term ends in 'or' so that several entries chain
                                // into one disjunction.
                                strInnerQuery += string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, exchCode, _Alias, bookType, _Alias, vallan);
                            }
                        }
                        else if (_Alias.ToUpperInvariant() == "INTMKSHORT")
                        {
                            if (split_str[1].Trim().ToUpperInvariant().ToUpperInvariant() != "FU" & split_str[1].Trim().ToUpperInvariant() != "YF" & split_str[1].Trim().ToUpperInvariant() != "YE" & split_str[1].Trim().ToUpperInvariant() != "FB")
                            {
                                strInnerQuery += string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, exchCode, _Alias, bookType, _Alias, vallan);
                            }
                        }
                        else if (_Alias.ToUpperInvariant() == "NODELIV")
                        {
                            if (split_str[1].Trim().ToUpperInvariant().ToUpperInvariant() != "FU" & split_str[1].Trim().ToUpperInvariant() != "YF" & split_str[1].Trim().ToUpperInvariant() != "YE" & split_str[1].Trim().ToUpperInvariant() != "FB")
                            {
                                // Same shape as the other branches, but with the Exchange and
                                // Booktype column names used for the Nodeliv source.
                                strInnerQuery += string.Format(" ( {0}.Exchange = '{1}' and {2}.Booktype = '{3}' and {4}.Vallan = {5} ) or", _Alias, exchCode, _Alias, bookType, _Alias, vallan);
                            }
                        }

                        else if (_Alias.ToUpperInvariant() == "TBLEXPORTDIRECTPAYOUT")
                        {
                            if (split_str[1].Trim().ToUpperInvariant().ToUpperInvariant() != "FU" & split_str[1].Trim().ToUpperInvariant() != "YF" & split_str[1].Trim().ToUpperInvariant() != "YE" & split_str[1].Trim().ToUpperInvariant() != "FB")
                            {
                                // Uses the column spellings of the export table: CEXCHCODE,
                                // CBOOKTYPECODE and NVallan.
                                strInnerQuery += string.Format(" ( {0}.CEXCHCODE = '{1}' and {2}.CBOOKTYPECODE = '{3}' and {4}.NVallan = {5} ) or", _Alias, exchCode, _Alias, bookType, _Alias, vallan);
                            }
                        }

                        else
                        {
                            if (split_str[1].Trim().ToUpperInvariant() != "FU" || split_str[1].Trim().ToUpperInvariant() != "YF" || split_str[1].Trim().ToUpperInvariant() != "YE" || split_str[1].Trim().ToUpperInvariant() != "FB")
                            {
                                strInnerQuery += string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, exchCode, _Alias, bookType, _Alias, vallan);
                            }
                        }
                    }
                }
                // Drops the last two characters, the trailing 'or', and wraps the rest, so one
                // Sauda term becomes " and ( ( Sauda.Exchcode = 'AB' ... ) ) ". When no term was
                // added, the result is an empty string, so callers can append it unconditionally.
                // Empty lookup text splits into one empty entry without a '-', which also yields
                // an empty string.
                if (strInnerQuery.Length > 0)
                    strInnerQuery = string.Format(" and ({0}) ", strInnerQuery.Substring(0, strInnerQuery.Length - 2));
            }
            return strInnerQuery;
        }


        /// <summary>
        /// Typed view of LayoutRoot's DataContext. The as-cast gives null if anything else is
        /// bound, and every handler that reads param depends on the constructor having set it.
        /// </summary>
        private Model.modDirectPayoutparam param
        {
            get { return this.LayoutRoot.DataContext as Model.modDirectPayoutparam; }
            set { this.LayoutRoot.DataContext = value; }
        }

        /// <summary>
        /// Getting Company Settlement;
        /// </summary>
        /// 
        private void CallSettlement()
        {
            // Loads settlement master rows for param.Trasdt; the completion handler filters them
            // and rebinds the settlement lookup. A new client is created on each call, so
            // loMainWebSrv refers to the latest request.
            base.IsLoading = true;
            loMainWebSrv = ServiceFactory.CreateMainReportsClient();
            loMainWebSrv.getSettlementmasterCompleted += new EventHandler<FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs>(loMainWebSrv_getSettlementmasterCompleted);
            loMainWebSrv.getSettlementmasterAsync(9, "", "", 0, Convert.ToDateTime(param.Trasdt));
        }

        /// <summary>
        /// Wrapper for the objects sent to the server. Refresh, Export and the auto-ben toggle each
        /// replace it with a new instance before serializing, so nothing carries over between
        /// requests.
        /// </summary>
        ListContainerObj mListContainerobj = new ListContainerObj();
        Random RandomNumber = new Random();

        /// <summary>
        /// Shows the shortcut list that ShortCutBind filled.
        /// </summary>
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Exports the payout grid only when it has an items source. The option-history call
        /// records the click without a completion handler. The sub-heading includes the company's
        /// financial year, and the returned file name is shown only when it is not blank.
        /// </summary>
        private void Excel()
        {
            if (this.gridpayoutalloc.ItemsSource != null)
            {
                this.Cursor = Cursors.Wait;
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("System Support", "Export Data Files-Cash Segment-Direct Payout-Excel Click", 2347);
                GridControl GridUsedToExport = gridpayoutalloc;
                string strSubHeading = "Direct Payout Details for the Financial Year : " + CurrentCompany.FinancialYear;
                string strFilename = TalteTra.ExportToExcel.ExportDataGrid(GridUsedToExport, "DirectPayout", "DirectPayout", strSubHeading, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);
                if (!string.IsNullOrWhiteSpace(strFilename))
                    MessageHelper.Show(strFilename, "Excel");
                this.Cursor = Cursors.Arrow;
            }
            else MessageHelper.Show("No Record to Export", "No Record Found");
        }

        /// <summary>
        /// Each upload flow has its own uploader field (objUploader for Refresh, objUploader2 for
        /// auto-ben, objUploader3 for Export), so each handler detaches from the instance it was
        /// attached to.
        /// </summary>
        Uploader objUploader;

        /// <summary>
        /// Checks the bound layout and the option-dependent rules in myvalidation, clears the
        /// previous export results, and then builds one filter string per source alias from the
        /// same lookup text. The branch list and param are serialized, compressed and uploaded;
        /// payout rows are requested only after the upload completes.
        /// </summary>
        private void Refresh()
        {
            if (!MyValidationHelper.IsValid(this.LayoutRoot)) return;
            if (myvalidation())
            {
                listexport.Clear();
                this.gridexport.ItemsSource = null;
                param.tcNodelfilter = PrepareExchangeOption("Nodeliv");
                param.tcPhysicalfilter = PrepareExchangeOption("shrinout");
                param.tcDematfilter = PrepareExchangeOption("Demat");
                param.tcSettlementfilter = PrepareExchangeOption("Sauda");
                param.tcexSettlementfilter = PrepareExchangeOption("exSauda");
                param.tcCashSettlementfilterExport = PrepareExchangeOption("tblExportdirectpayout");

                // The Sauda filter is matched against clearing columns, so the three generic
                // column names produced by PrepareExchangeOption are renamed to cClearexchcode,
                // Cclearbooktypecode and nClearvallan after building. String.Replace is
                // case-sensitive, so this depends on the exact 'Sauda.' prefix built from the
                // alias passed above.
                param.tcSettlementfilter = param.tcSettlementfilter.Replace("Sauda.Exchcode", "Sauda.cClearexchcode");
                param.tcSettlementfilter = param.tcSettlementfilter.Replace("Sauda.Egroup", "Sauda.Cclearbooktypecode");
                param.tcSettlementfilter = param.tcSettlementfilter.Replace("Sauda.Vallan", "Sauda.nClearvallan");

                param.tcexSettlementfilter = param.tcexSettlementfilter.Replace("ExSauda.Exchcode", "ExSauda.cClearexchcode");
                param.tcexSettlementfilter = param.tcexSettlementfilter.Replace("ExSauda.Egroup", "ExSauda.Cclearbooktypecode");
                param.tcexSettlementfilter = param.tcexSettlementfilter.Replace("ExSauda.Vallan", "ExSauda.nClearvallan");

                base.IsLoading = true;
                // Objects are added in a fixed order, branch list then param. The follow-up
                // service call receives only the uploaded file name, so this container is the
                // whole request.
                mListContainerobj = new ListContainerObj();
                mListContainerobj.AddCollection(new object[] { _Branchcode, param });
                var byteData = ServerSerialization.Client.Serialize(mListContainerobj);
                var compressedByteArray = DeCompressor.GetCompressedByteArray(byteData);
                RandomNumber = new Random();
                // A random number from 1 to 999999 is followed by the UTC time of day with ':' and
                // '.' removed. For 4821 at 10:15:30.1234567 this gives '48211015301234567.txt'.
                // That name is passed back as the only argument of the service call that follows
                // the upload.
                var fileName = RandomNumber.Next(1, 1000000) + Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "") + ".txt";
                objUploader = new Uploader(fileName, compressedByteArray);
                objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                // The upload runs asynchronously; IsLoading stays true until one of the two
                // handlers below runs.
                objUploader.StartUpload();
            }
        }


        /// <summary>
        /// Detaches itself, clears the busy flag and shows the uploader's message. Any exception
        /// raised while doing so is written to the error log instead of propagating.
        /// </summary>
        private void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            try
            {
                base.IsLoading = false;
                MessageHelper.Show(e.Message);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Only an item whose state's string form is 'Uploaded' triggers getDirectPayoutddetails
        /// with the uploaded name; any other state just leaves the busy flag cleared. A new client
        /// is created each time, so the handler attached here is the only one on that instance.
        /// </summary>
        private void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            base.IsLoading = false;
            objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            try
            {
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    base.IsLoading = true;
                    _proxySys = ServiceFactory.CreateSystemSupportClient();
                    _proxySys.getDirectPayoutddetailsCompleted += new EventHandler<FenraTo.SystemSupportProxy.getDirectPayoutddetailsCompletedEventArgs>(_proxySys_getDirectPayoutddetailsCompleted);
                    _proxySys.getDirectPayoutddetailsAsync(e.ItemInfo.Name.ToString());
                }
                else base.IsLoading = false;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Filled by Helper.ExchBookSettle in FormatComboString and reset by Dispose.
        /// </summary>
        string exch = string.Empty;
        int _settlement = 0;

        /// <summary>
        /// Formatting Comma Seperated String of Selected Settlemelnt.
        /// </summary>
        /// 
        List<getSettlementMaster> _listselected = new List<getSettlementMaster>();
        /// <summary>
        /// Number of loaded settlements that match the chosen transaction date, computed in
        /// DateSearchClick_Click to decide whether to reload.
        /// </summary>
        int _TotalCount = 0;
        /// <summary>
        /// Takes the settlements flagged NSelect, passes the settlement lookup to
        /// Helper.ExchBookSettle, and makes the first flagged row the settlement whose dates Export
        /// checks against. When nothing is flagged, the lookup text is cleared, and
        /// PrepareExchangeOption then produces empty filters.
        /// </summary>
        private void FormatComboString()
        {
            _listselected = this.lstStlemntMstr.Where(p => p.NSelect.Equals(true)).ToList();
            if (_listselected != null && _listselected.Count > 0)
            {
                exch = string.Empty;
                _settlement = 0;
                Helper.ExchBookSettle(this.leExchBookType, out exch, out exch, out _settlement);
                // Only the first flagged settlement is stored here;
                // leExchBookType_SelectedIndexChanged can later replace it with the row at the
                // selected index.
                param.SelectedBseEXchItem = _listselected[0];
            }
            else leExchBookType.Text = string.Empty;
        }

        List<ListContainer> mListContainer = new List<ListContainer>();
        /// <summary>
        /// Branch list bound to lebrdetails. Its Hold and Clear flags, edited through that lookup,
        /// are sent to the server by Refresh and by the auto-ben upload.
        /// </summary>
        List<BranchHoldDetails> _Branchcode = new List<BranchHoldDetails>();

        List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Shortcut Key bind to Info Class
        /// </summary>
        /// 

        protected void ShortCutBind()
        {
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export Data", STr4 = "DIRECTPAYOUT" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Copy ", STr2 = "Alt + C", STr3 = "Copy Multiple Rows" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Capture Text ", STr2 = "Shift + C", STr3 = "Capture Text on Grid" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Paste ", STr2 = "Alt + V", STr3 = "Paste on Clipboard" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }


        ComboBoxSource fillcombo = new ComboBoxSource();

        /// <summary>
        /// Each toolbar delegate runs its action and returns true whatever the action did,
        /// including when validation stops it early.
        /// </summary>
        private void CrudNavigation()
        {
            btnbasic.RefreshFunc = () => { Refresh(); return true; };
            btnbasic.InfoFunc = () => { InfoClick(); return true; };
            btnbasic.ExportFunc = () => { Export(); return true; };
            btnbasic.ExportToExcelFunc = () => { Excel(); return true; };
        }

        /// <summary>
        /// Holds the last exported zip (name and bytes), replaced in
        /// _proxySys_ExportDirectpayoutCompleted.
        /// </summary>
        clsZipFile zipFile = new clsZipFile();
        Uploader objUploader3;


        /// <summary>
        /// Needs loaded payout rows. When demat entries are passed, both the transfer date (Execdt)
        /// and the share I/O date (Sharedt) must be set and lie between the selected settlement's
        /// OP_DATE and PAYOUT_DATE_S inclusive. The first rule that fails shows a message focused
        /// on the editor concerned and stops. The edited rows and param then take the same
        /// serialize, compress and upload path as Refresh.
        /// </summary>
        private void Export()
        {
            if (this.gridpayoutalloc.ItemsSource != null && listpayout.Count > 0)
            {
                if (param.passDematEntries == 1)
                {

                    if (!param.Execdt.HasValue || !param.Sharedt.HasValue)
                    {
                        if (!param.Execdt.HasValue)
                            MessageHelper.Show("Transfer date cannot be left empty", "Transfer Date Problem", dtexec);
                        else
                            MessageHelper.Show("Share I/O date cannot be left empty", "Share I/O Date Problem", dtshareio);
                        return;
                    }

                    // For a settlement opened on the 3rd with securities payout on the 7th, a
                    // share I/O date of the 2nd or the 8th is refused, while the 3rd through the
                    // 7th pass; only the date part of the entered value is compared.
                    if (param.Sharedt.Value.Date < param.SelectedBseEXchItem.OP_DATE)
                    {
                        MessageHelper.Show("Share I/O date cannot be less than Opening date for the Settlement", "Share I/O Date problem", dtshareio);
                        return;
                    }

                    if (param.Sharedt.Value.Date > param.SelectedBseEXchItem.PAYOUT_DATE_S)
                    {
                        MessageHelper.Show("Share I/O date cannot be greater than Payout date for Securities", "Share I/O Date problem", dtshareio);
                        return;
                    }

                    if (param.Execdt.Value.Date < param.SelectedBseEXchItem.OP_DATE)
                    {
                        MessageHelper.Show("Transfer date cannot be less than Opening date for the Settlement", "Transfer Date problem", dtexec);
                        return;
                    }

                    if (param.Execdt.Value.Date > param.SelectedBseEXchItem.PAYOUT_DATE_S)
                    {
                        MessageHelper.Show("Transfer date cannot be greater than Payout date for Securities", "Transfer Date problem", dtexec);
                        return;
                    }

                }
                
                base.IsLoading = true;

                mListContainerobj = new ListContainerObj();
                // The container carries the user-edited listpayout, so the NPICKUP and
                // NBENTRANSFER values changed in the grid are what get saved.
                mListContainerobj.AddCollection(new object[] { listpayout, param });
                var byteData = ServerSerialization.Client.Serialize(mListContainerobj);
                var compressedByteArray = DeCompressor.GetCompressedByteArray(byteData);
                RandomNumber = new Random();
                var fileName = RandomNumber.Next(1, 1000000) + Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "") + ".txt";
                objUploader3 = new Uploader(fileName, compressedByteArray);
                objUploader3.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader3_UploadError);
                objUploader3.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader3_FileUploadCompleted);
                objUploader3.StartUpload();
            }
            else MessageHelper.Show("No Record to Export", "No Record Found");
        }

        /// <summary>
        /// A successful upload leads to SaveDirectpayout with the uploaded name. Its completion
        /// handler then starts ExportDirectpayout, so saving precedes every export started from
        /// here.
        /// </summary>
        private void objUploader3_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            base.IsLoading = false;
            objUploader3.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader3_FileUploadCompleted);
            try
            {
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    base.IsLoading = true;
                    _proxySys = ServiceFactory.CreateSystemSupportClient();
                    _proxySys.SaveDirectpayoutCompleted += new EventHandler<FenraTo.SystemSupportProxy.SaveDirectpayoutCompletedEventArgs>(_proxySys_SaveDirectpayoutCompleted);
                    _proxySys.SaveDirectpayoutAsync(e.ItemInfo.Name.ToString());
                }
                else base.IsLoading = false;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Same error handling as the Refresh uploader: detach, clear the busy flag, show the
        /// message, and log any exception from doing so.
        /// </summary>
        private void objUploader3_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            objUploader3.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader3_UploadError);
            try
            {
                base.IsLoading = false;
                MessageHelper.Show(e.Message);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Moves on to the export only when DeCompressor.ErrorHandle accepts e.Error. The export
        /// call sends the current param directly instead of through an upload. When the check
        /// fails, the busy flag stays cleared and no export is requested.
        /// </summary>
        private void _proxySys_SaveDirectpayoutCompleted(object sender, FenraTo.SystemSupportProxy.SaveDirectpayoutCompletedEventArgs e)
        {
            base.IsLoading = false;
            _proxySys.SaveDirectpayoutCompleted -= new EventHandler<FenraTo.SystemSupportProxy.SaveDirectpayoutCompletedEventArgs>(_proxySys_SaveDirectpayoutCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    base.IsLoading = true;
                    _proxySys = ServiceFactory.CreateSystemSupportClient();
                    _proxySys.ExportDirectpayoutCompleted += new EventHandler<FenraTo.SystemSupportProxy.ExportDirectpayoutCompletedEventArgs>(_proxySys_ExportDirectpayoutCompleted);
                    _proxySys.ExportDirectpayoutAsync(param);
                }
            }
            catch (Exception ex)
            {
                base.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Export results: the raw containers from the export call and the delivery allocation rows
        /// shown in gridexport; Refresh clears listexport before loading new payout rows.
        /// </summary>
        List<ListContainer> mListContainerexp = new List<ListContainer>();
        List<DeliveryAlloc> listexport = new List<DeliveryAlloc>();

        /// <summary>
        /// Reads two containers by position: the zip first, the DeliveryAlloc rows second. When
        /// rows exist they are shown on the third tab (index 2), and the user may save the zip. An
        /// empty list, a failed unpack or a service error clears the export grid.
        /// </summary>
        private void _proxySys_ExportDirectpayoutCompleted(object sender, FenraTo.SystemSupportProxy.ExportDirectpayoutCompletedEventArgs e)
        {
            base.IsLoading = false;
            _proxySys.ExportDirectpayoutCompleted -= new EventHandler<FenraTo.SystemSupportProxy.ExportDirectpayoutCompletedEventArgs>(_proxySys_ExportDirectpayoutCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute<List<ListContainer>>(e.Result, out mListContainerexp, true))
                    {
                        zipFile = DeCompressor.Execute<clsZipFile>(mListContainerexp[0].ListItem);
                        listexport = DeCompressor.Execute<List<DeliveryAlloc>>(mListContainerexp[1].ListItem);
                        if (listexport.Count > 0)
                        {
                            this.gridexport.ItemsSource = listexport;
                            tabControl.SelectedIndex = 2;

                            SaveFileDialog sfd;
                            byte[] ORData;
                            ORData = zipFile.ZipStream;


                            // The zip is offered only after the rows are shown; answering No keeps
                            // the rows on screen and writes nothing.
                            ErrorWindow.Result dx = MessageHelper.Show("Would you like to Download File ?", "File Download", MsgBoxBtnType.YesNo);
                            if (dx == ErrorWindow.Result.Yes)
                            {
                                sfd = new SaveFileDialog();
                                sfd.DefaultExt = "*.zip";
                                sfd.Filter = "All files (*.Zip)|*.Zip";
                                sfd.DefaultFileName = zipFile.ZipName;
                                sfd.FilterIndex = 1;
                                if (sfd.ShowDialog() == true)
                                {
                                    // The zip bytes are written in full and the stream closed
                                    // before the success message; choosing Ok then hands the saved
                                    // path to DeCompressor.UnZipFileOpen.
                                    BinaryWriter oBinary = new BinaryWriter(sfd.OpenFile());
                                    oBinary.Write(ORData);
                                    oBinary.Close();
                                    ErrorWindow.Result dxa = MessageHelper.Show("File Saved Successfully", "File Saved", MsgBoxBtnType.Ok);
                                    if (dxa == ErrorWindow.Result.Ok)
                                        DeCompressor.UnZipFileOpen(sfd.FileName);
                                }
                            }

                        }
                        else
                            this.gridexport.ItemsSource = null;
                    }
                    else
                        this.gridexport.ItemsSource = null;
                }
                else
                    this.gridexport.ItemsSource = null;
            }
            catch (Exception ex)
            {
                base.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Rules depend on the options chosen in cmbmultiselctn: with 'Ignore Firm Number' a firm
        /// filter is required, and with 'Inter settlement Details' both From and To dates are
        /// required. Checks stop at the first failure and focus the matching editor; with neither
        /// option selected, no rule applies.
        /// </summary>
        private bool myvalidation()
        {
            if (param.tnIgnorefirmnumber == 1 && string.IsNullOrWhiteSpace(param.tcFirmfilter))
            {
                MessageHelper.Show("Select Firm", "Firm selection Problem", leFirm);
                return false;
            }
            else if ((param.tnIntersettledetails == 1) && !param.FromDate.HasValue)
            {
                MessageHelper.Show("Select From Date", "From Date Problem", dtfrom);
                return false;
            }
            else if ((param.tnIntersettledetails == 1) && !param.ToDate.HasValue)
            {
                MessageHelper.Show("Select To Date", "To Date Problem", dtto);
                return false;
            }
            return true;
        }

        /// <summary>
        /// Filling Depo Combo
        /// </summary>
        /// 

        ComboBoxSource fillDepo = new ComboBoxSource();
        /// <summary>
        /// Two fixed depository choices with values '1' and '2'; the first is selected once the
        /// control loads, in DirectPayout_Loaded.
        /// </summary>
        private void FillDepo()
        {
            fillDepo.Add(new ComboBoxData { DisplayMember = "NSDL", CValueMember = "1" });
            fillDepo.Add(new ComboBoxData { DisplayMember = "CDSL", CValueMember = "2" });
            cmbDepo.DisplayMember = "DisplayMember";
            cmbDepo.ValueMember = "CValueMember";
            cmbDepo.ItemsSource = fillDepo;
        }


        /// <summary>
        /// Filling Combo from the list.
        /// </summary>
        /// 

        private void FillMulticmb()
        {
            // The display texts also act as keys: cmbmultiselctn_PopupClosed sets each flag by
            // searching the combo's text for these exact strings, so renaming an entry here needs
            // the same change there.
            fillcombo.Add(new ComboBoxData { DisplayMember = "Dr-Cr Across Exchange" });
            fillcombo.Add(new ComboBoxData { DisplayMember = "Gross Payout from Stock Exchange" });
            fillcombo.Add(new ComboBoxData { DisplayMember = "Inter settlement Details" });
            fillcombo.Add(new ComboBoxData { DisplayMember = "POA Transfer" });
            fillcombo.Add(new ComboBoxData { DisplayMember = "Include Margin A/c" });
            fillcombo.Add(new ComboBoxData { DisplayMember = "Clear Balance" });
            fillcombo.Add(new ComboBoxData { DisplayMember = "Ignore Partial Delivery" });
            fillcombo.Add(new ComboBoxData { DisplayMember = "Include F&O Balance" });
            fillcombo.Add(new ComboBoxData { DisplayMember = "Ignore Firm Number" });
            fillcombo.Add(new ComboBoxData { DisplayMember = "Transfer Mode Clearance" });

            cmbmultiselctn.DisplayMember = "DisplayMember";
            cmbmultiselctn.ItemsSource = fillcombo;
            // Selecting index 0 does not touch param; the flags change only in the popup-closed
            // handler.
            cmbmultiselctn.SelectedIndex = 0;
            cmbmultiselctn.PopupClosed += new ClosePopupEventHandler(cmbmultiselctn_PopupClosed);
        }

        /// <summary>
        /// Keydown Events of Global Para(Date,Lookup)
        /// </summary>
        /// 
        private void leExchBookType_KeyDown(object sender, KeyEventArgs e)
        {
            // The focus move is queued through the dispatcher so it runs after the current key
            // event has finished.
            if (e.Key == Key.Tab)
                this.Dispatcher.BeginInvoke(new Action(() => { dtledger.Focus(); }));
        }

        /// <summary>
        /// Same queued focus move, from this date editor to the branch lookup.
        /// </summary>
        private void DateEdit_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Tab)
                this.Dispatcher.BeginInvoke(new Action(() => { lebrdetails.Focus(); }));
        }
        /// <summary>
        /// Manual Setting to True and False of Sahreio and Execution Date
        /// </summary>
        /// 
        private void chkdematentries_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            // Keeps passDematEntries and the two date editors in step; Export checks those dates
            // only while this flag is 1. The cast needs a non-null bool in NewValue.
            if ((bool)e.NewValue)
            {
                param.passDematEntries = 1;
                this.dtshareio.IsEnabled = this.dtexec.IsEnabled = true;
            }
            else
            {
                param.passDematEntries = 0;
                this.dtshareio.IsEnabled = this.dtexec.IsEnabled = false;
            }
        }

        /// <summary>
        /// Blocks editing of NBENTRANSFER in two cases: the row has neither a CBENDPCODE nor a
        /// CBENDPID, or its NPICKUP is null or 0, in which case the row's NBENTRANSFER in
        /// listpayout is also reset to 0. Negative row handles are skipped because they do not
        /// point at data rows.
        /// </summary>
        void viewpayoutalloc_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            if (e.RowHandle < 0) return;
            if (e.Row != null)
            {
                GridColumn column = e.Column;
                var myrow = e.Row as PayoutAllocdetails;
                if (string.IsNullOrWhiteSpace(myrow.CBENDPCODE) && (string.IsNullOrWhiteSpace(myrow.CBENDPID) && column.FieldName == "NBENTRANSFER"))
                {
                    e.Cancel = e.Handled = true;
                }
                else if ((myrow.NPICKUP == 0 || !myrow.NPICKUP.HasValue) && column.FieldName == "NBENTRANSFER")
                {
                    // Indexing listpayout by Ugrowhandle assumes that each row's Ugrowhandle
                    // equals its position in the list bound to the grid.
                    listpayout[myrow.Ugrowhandle].NBENTRANSFER = 0;
                    e.Cancel = e.Handled = true;
                }
            }
        }

        /// <summary>
        /// Re-checks a row after NPICKUP or NBENTRANSFER is edited. The handler is detached while
        /// it runs and reattached at the end, so writes it makes to listpayout are not handled by
        /// itself again.
        /// </summary>
        void viewpayoutalloc_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            this.viewpayoutalloc.CellValueChanged -= new CellValueChangedEventHandler(viewpayoutalloc_CellValueChanged);
            
            var current_row = e.Row as Model.PayoutAllocdetails;
            int _rowhandle = current_row.Ugrowhandle;
            // currntpcikup holds the row's NBENTRANSFER and currntpcikupg its NPICKUP; NDELQTY,
            // NHOLD, NINTERRETENTION and NTOBEGIVEN follow. Null values count as 0.
            double currntpcikup = listpayout[_rowhandle].NBENTRANSFER ?? 0 , 
            currntpcikupg = listpayout[_rowhandle].NPICKUP ?? 0 , 
            currntbelistpayout= listpayout[_rowhandle].NDELQTY ?? 0 , 
            currnt_listpayout = listpayout[_rowhandle].NHOLD ?? 0 , 
            currntintrtnn =listpayout[_rowhandle].NINTERRETENTION ?? 0 , 
            currntgvn = listpayout[_rowhandle].NTOBEGIVEN ?? 0;

            double NDRTOTAL = 0, NEROTOTAL = 0;
            if (e.Column.FieldName == "NPICKUP" && this.viewpayoutalloc.FocusedRowData.Row != null)
            {
                // With inter-settlement details, retention also counts. For NDELQTY 100, NHOLD 20,
                // NINTERRETENTION 10 and NTOBEGIVEN 5, the allocation is 35 and at most 65 may be
                // picked up, so an NPICKUP of 80 triggers the message and is reset to 65.
                if (param.tnIntersettledetails == 1)
                {
                    NDRTOTAL = currntpcikupg;
                    NEROTOTAL = currntbelistpayout;
                    double NALLOCATION = currnt_listpayout + currntintrtnn + currntgvn;
                    double NNETDELIVERY = NEROTOTAL - NALLOCATION;
                    if (NDRTOTAL > NNETDELIVERY)
                    {
                        MessageHelper.Show("Allocated Quantity exceeds Quantity to be Delivered", "Allocation Problem", this.gridpayoutalloc, this.gridpayoutalloc.Columns["NPICKUP"]);
                        listpayout[_rowhandle].NPICKUP = currntbelistpayout - (currnt_listpayout + currntintrtnn + currntgvn);
                        currntpcikupg = listpayout[_rowhandle].NPICKUP ?? 0;
                    }
                    // Ben transfer may not exceed the pick-up, using the corrected value if one
                    // was just set: with NPICKUP 65 and NBENTRANSFER 70, NBENTRANSFER becomes 65.
                    if (currntpcikup > currntpcikupg)
                        listpayout[_rowhandle].NBENTRANSFER = currntpcikupg;
                }
                          
                else if (param.tnIntersettledetails == 0)
                {
                    // Without inter-settlement details, NINTERRETENTION is left out, so the same
                    // row allows 100 - (20 + 5) = 75.
                    NDRTOTAL = currntpcikupg;
                    NEROTOTAL = currntbelistpayout;
                    double NALLOCATION = currnt_listpayout + currntgvn;
                    double NNETDELIVERY = NEROTOTAL - NALLOCATION;
                    if (NDRTOTAL > NNETDELIVERY)
                    {
                        MessageHelper.Show("Allocated Quantity exceeds Quantity to be Delivered", "Allocation Problem", this.gridpayoutalloc, this.gridpayoutalloc.Columns["NPICKUP"]);
                        listpayout[_rowhandle].NPICKUP = currntbelistpayout - (currnt_listpayout + currntgvn);
                        currntpcikupg = listpayout[_rowhandle].NPICKUP ?? 0;
                    }
                    if (currntpcikup > currntpcikupg)
                        listpayout[_rowhandle].NBENTRANSFER = currntpcikupg;
                   
                }
               
            }
            else if (e.Column.FieldName == "NBENTRANSFER" && this.viewpayoutalloc.FocusedRowData.Row != null)
            {
                // Editing NBENTRANSFER directly is capped by the row's NPICKUP: a larger value is
                // refused with a message and set back to NPICKUP.
                if (currntpcikup > currntpcikupg)
                {
                    MessageHelper.Show("Ben Transfer cannot be greater than To Deliver", "Allocation Problem", this.gridpayoutalloc, this.gridpayoutalloc.Columns["NBENTRANSFER"]);
                    listpayout[_rowhandle].NBENTRANSFER = currntpcikupg;
                }
            }

            this.viewpayoutalloc.CellValueChanged += new CellValueChangedEventHandler(viewpayoutalloc_CellValueChanged);
        }

        /// <summary>
        /// Chk Ben Transfer Event
        /// </summary>
        /// 

        #region Export GridEvents

        List<PayoutAllocdetails> listpayout = new List<PayoutAllocdetails>();
        /// <summary>
        /// listpayout, declared above, is the one list behind gridpayoutalloc. Refresh results,
        /// auto-ben results and grid edits all act on it, and Export and auto-ben send it to the
        /// server.
        /// </summary>
        Uploader objUploader2;

        /// <summary>
        /// Only checking the box does anything; unchecking leaves the grids as they are. It uploads
        /// the current payout rows, the branch list and param, in that order, and the completion
        /// handler then requests the automatic beneficiary formula for that upload.
        /// </summary>
        private void chkautoben_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue)
            {

                base.IsLoading = true;
                mListContainerobj = new ListContainerObj();
                mListContainerobj.AddCollection(new object[] { listpayout, _Branchcode, param });
                var byteData = ServerSerialization.Client.Serialize(mListContainerobj);
                var compressedByteArray = DeCompressor.GetCompressedByteArray(byteData);
                RandomNumber = new Random();
                var fileName = RandomNumber.Next(1, 1000000) + Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "") + ".txt";
                objUploader2 = new Uploader(fileName, compressedByteArray);
                objUploader2.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader2_UploadError);
                objUploader2.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader2_FileUploadCompleted);
                objUploader2.StartUpload();
            }
        }

        /// <summary>
        /// Mirrors the Refresh upload handler, but calls getAutobenformula with the uploaded name.
        /// </summary>
        private void objUploader2_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            base.IsLoading = false;
            objUploader2.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader2_FileUploadCompleted);
            try
            {
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    base.IsLoading = true;
                    _proxySys = ServiceFactory.CreateSystemSupportClient();
                    _proxySys.getAutobenformulaCompleted += new EventHandler<FenraTo.SystemSupportProxy.getAutobenformulaCompletedEventArgs>(_proxySys_getAutobenformulaCompleted);
                    _proxySys.getAutobenformulaAsync(e.ItemInfo.Name.ToString());
                }
                else base.IsLoading = false;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void objUploader2_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            objUploader2.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader2_UploadError);
            try
            {
                base.IsLoading = false;
                MessageHelper.Show(e.Message);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region sorting Event for Grid

        /// <summary>
        /// Alternates between selecting and clearing every branch each time a header sort is
        /// handled. Hold and Clear share it, so clicking one column after the other continues the
        /// same alternation.
        /// </summary>
        bool SortingFlag = true;

        /// <summary>
        /// Header sorting on the branch grid acts as a select-all switch. When the first sort
        /// column is Hold, every branch gets Hold and nHold set from the current flag (true/1 or
        /// false/0), and any Clear marks are removed; Clear works the same way with the roles
        /// swapped. The lookup text reads '(All Selected)' when setting and becomes empty when
        /// clearing.
        /// </summary>
        private void PART_GridControl_StartSorting(object sender, DevExpress.Xpf.Core.WPFCompatibility.SLRoutedEventArgs e)
        {
            var Grid = sender as GridControl;
            if (Grid.Columns[Grid.SortInfo[0].FieldName].FieldName == "Hold")
            {
                var hold_data = lebrdetails.ItemsSource as List<BranchHoldDetails>;
                // Nothing changes when the lookup has no items. hold_data is read from the lookup,
                // while changes go to _Branchcode, the list that lookup was bound to in
                // _proxySys_getBranchCodeCompleted.
                if (_Branchcode != null && hold_data.Count > 0)
                {
                    _Branchcode.ForEach(x => x.Hold = SortingFlag);
                    if (SortingFlag)
                        _Branchcode.ForEach(x => x.nHold = 1);
                    else _Branchcode.ForEach(x => x.nHold = 0);
                    if (_Branchcode.Any(x => x.Clear))
                    {
                        _Branchcode.ForEach(x => x.Clear = false);
                        _Branchcode.ForEach(x => x.nClear = 0);
                    }
                    this.lebrdetails.ItemsSource = _Branchcode;
                    if (SortingFlag)
                        this.lebrdetails.Text = "(All Selected)";
                    else this.lebrdetails.Text = "";
                    SortingFlag = !SortingFlag;
                }
            }
            if (Grid.Columns[Grid.SortInfo[0].FieldName].FieldName == "Clear")
            {
                var hold_data = lebrdetails.ItemsSource as List<BranchHoldDetails>;
                if (_Branchcode != null && hold_data.Count > 0)
                {
                    _Branchcode.ForEach(x => x.Clear = SortingFlag);
                    if (SortingFlag)
                        _Branchcode.ForEach(x => x.nClear = 1);
                    else _Branchcode.ForEach(x => x.nClear = 0);
                    if (_Branchcode.Any(x => x.Hold))
                    {
                        _Branchcode.ForEach(x => x.Hold = false);
                        _Branchcode.ForEach(x => x.nHold = 0);
                    }

                    this.lebrdetails.ItemsSource = _Branchcode;
                    if (SortingFlag)
                        this.lebrdetails.Text = "(All Selected)";
                    else this.lebrdetails.Text = "";
                    SortingFlag = !SortingFlag;
                }
            }
        }


        #endregion

        #region Disable Popup Gird Codes

        /// <summary>
        /// Selects the first depository entry once the control has loaded.
        /// </summary>
        void DirectPayout_Loaded(object sender, RoutedEventArgs e)
        {
            cmbDepo.SelectedIndex = 0;
        }

        /// <summary>
        /// Recomputes the selected settlements and the lookup text whenever the settlement popup
        /// closes.
        /// </summary>
        private void leExchBookType_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            FormatComboString();
        }

        /// <summary>
        /// Keeps each branch row's numeric nHold and nClear in step with its Hold and Clear
        /// booleans, and keeps Hold and Clear exclusive: ticking one on a row that has the other
        /// unticks it and sets its number to 0. Updates go through brgrid.SetCellValue with the
        /// row's UGrowhandle, which must therefore be the row's handle in the lookup grid.
        /// </summary>
        private void demotable_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            if (e.Row != null)
            {
                var branch = e.Row as BranchHoldDetails;
                if (e.Cell.Property == "Hold")
                {
                    if ((bool)e.Value)
                        brgrid.SetCellValue(branch.UGrowhandle, "nHold", 1);
                    else
                        brgrid.SetCellValue(branch.UGrowhandle, "nHold", 0);

                    if (((BranchHoldDetails)e.Row).Clear)
                    {
                        brgrid.SetCellValue(branch.UGrowhandle, "Clear", false);
                        brgrid.SetCellValue(branch.UGrowhandle, "nClear", 0);
                    }
                }
                else if (e.Cell.Property == "Clear")
                {
                    if ((bool)e.Value)
                        brgrid.SetCellValue(branch.UGrowhandle, "nClear", 1);
                    else
                        brgrid.SetCellValue(branch.UGrowhandle, "nClear", 0);
                    if (((BranchHoldDetails)e.Row).Hold)
                    {
                        brgrid.SetCellValue(branch.UGrowhandle, "Hold", false);
                        brgrid.SetCellValue(branch.UGrowhandle, "nHold", 0);
                    }
                }
            }
        }

        /// <summary>
        /// After the branch popup closes, rows with Hold ticked but nHold still 0 get nHold = 1. If
        /// every branch is on hold or cleared, the lookup text stays as it is; otherwise it lists
        /// the marked branch codes, such as 'B1,B3', or becomes empty when none are marked.
        /// </summary>
        private void leDpdetails_popupclosed(object sender, ClosePopupEventArgs e)
        {
            var value = (List<BranchHoldDetails>)this.lebrdetails.ItemsSource;
            foreach (var branch in value.Where(x => x.nHold == 0 && x.Hold))
                branch.nHold = 1;

            if (!_Branchcode.All(x => x.nHold == 1 || x.nClear == 1))
                this.lebrdetails.Text = string.Join(",", _Branchcode.Where(x => x.nHold == 1 || x.nClear == 1).Select(y => y.cBranchcode));
        }

        /// <summary>
        /// Turns the combo's text into param flags by substring search, setting each to 1 when its
        /// option text appears and 0 otherwise. Because it runs only when the popup closes, the
        /// flags reflect the last closed selection.
        /// </summary>
        private void cmbmultiselctn_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (cmbmultiselctn.Text.Contains("Ignore Firm Number"))
                param.tnIgnorefirmnumber = 1;
            else param.tnIgnorefirmnumber = 0;
            if (cmbmultiselctn.Text.Contains("Inter settlement Details"))
                param.tnIntersettledetails = 1;
            else param.tnIntersettledetails = 0;
            if (cmbmultiselctn.Text.Contains("Dr-Cr Across Exchange"))
                param.tnAcrossexchange = 1;
            else
                param.tnAcrossexchange = 0;
            if (cmbmultiselctn.Text.Contains("Gross Payout from Stock Exchange"))
                param.tnGrosspayout = 1;
            else param.tnGrosspayout = 0;
            if (cmbmultiselctn.Text.Contains("Include Margin A/c"))
                param.tnIncludemargin = 1;
            else param.tnIncludemargin = 0;
            if (cmbmultiselctn.Text.Contains("Clear Balance"))
                param.tnClearbalance = 1;
            else param.tnClearbalance = 0;
            if (cmbmultiselctn.Text.Contains("Include F&O Balance"))
                param.tnIncludefobal = 1;
            else param.tnIncludefobal = 0;
            if (cmbmultiselctn.Text.Contains("POA Transfer"))
                param.tnPoaTransfer = 1;
            else param.tnPoaTransfer = 0;
            if (cmbmultiselctn.Text.Contains("Ignore Partial Delivery"))
                param.tnIgnorePartialdelivery = 1;
            else param.tnIgnorePartialdelivery = 0;

            // Reset first and then set, which gives the same 0 or 1 result as the if/else pairs
            // above.
            param.tnTransfermodeclearance = 0;
            if (cmbmultiselctn.Text.Contains("Transfer Mode Clearance"))
                param.tnTransfermodeclearance = 1;
        }
        /// <summary>
        /// SelectedIndex -1 means no row. Otherwise the row at that index in lstStlemntMstr becomes
        /// the settlement Export checks against, which depends on the lookup being bound to that
        /// same list.
        /// </summary>
        private void leExchBookType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (!(this.leExchBookType.SelectedIndex == -1))
                param.SelectedBseEXchItem = this.lstStlemntMstr[this.leExchBookType.SelectedIndex];
        }

        GridControl brgrid = new GridControl();
        EvraNex brtable = new EvraNex();
        /// <summary>
        /// The lookup's inner grid is fetched when its popup opens; the grid and view are kept in
        /// brgrid and brtable, made cell-editable so Hold and Clear can be ticked, and wired to
        /// demotable_CellValueChanging.
        /// </summary>
        private void lebrdetails_PopupOpened(object sender, RoutedEventArgs e)
        {
            brgrid = this.lebrdetails.GetGridControl();
            brtable = brgrid.View as EvraNex;
            brtable.NavigationStyle = GridViewNavigationStyle.Cell;
            brtable.AllowEditing = true;
            brtable.ShowAutoFilterRow = false;
            brtable.CellValueChanging += new CellValueChangedEventHandler(demotable_CellValueChanging);
        }

        #endregion

        /// <summary>
        /// lstStlemntMstr is the settlement list bound to leExchBookType; _ListFilled reads the
        /// lookup's source back for the date check below.
        /// </summary>
        List<getSettlementMaster> lstStlemntMstr = new List<getSettlementMaster>();
        List<getSettlementMaster> _ListFilled;
        GridControl dGrid;

        /// <summary>
        /// Needs a transaction date. Settlements are fetched when none are loaded, or when the
        /// loaded list has no row opening on the chosen date with GROUPCODE NM, NN or RN; otherwise
        /// the existing list is kept. The lookup's value is cleared whenever a reload starts.
        /// </summary>
        private void DateSearchClick_Click(object sender, System.Windows.Input.MouseButtonEventArgs e)
        {
            try
            {
                if (!param.Trasdt.HasValue)
                {
                    MessageHelper.Show("Date can not be left Empty", "Transaction Date problem", dttrasdate);
                    return;
                }
                if (this.leExchBookType.ItemsSource == null)
                {
                    CallSettlement();
                    this.leExchBookType.EditValue = null;
                }
                else
                {
                    _ListFilled = this.leExchBookType.ItemsSource as List<getSettlementMaster>;
                    _TotalCount = _ListFilled.Where(p =>
                        (p.OP_DATE.Equals(dttrasdate.DateTime.Date) && (p.GROUPCODE == "NM" || p.GROUPCODE == "NN"
                        || p.GROUPCODE == "RN"))).Count();
                    if (_TotalCount == 0)
                    {
                        CallSettlement();
                        this.leExchBookType.EditValue = null;
                    }
                }
            }
            catch (Exception ex)
            {
                base.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #region Mode Of settlemnt

        /// <summary>
        /// First step of the startup chain: the branch list is unpacked from the first container,
        /// bound to the branch lookup, and only then are firms requested. After a service error or
        /// a failed unpack, firms are not loaded.
        /// </summary>
        private void _proxySys_getBranchCodeCompleted(object sender, FenraTo.SystemSupportProxy.getBranchCodeCompletedEventArgs e)
        {
            try
            {
                base.IsLoading = false;
                _proxySys.getBranchCodeCompleted -= new EventHandler<FenraTo.SystemSupportProxy.getBranchCodeCompletedEventArgs>(_proxySys_getBranchCodeCompleted);
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute<List<ListContainer>>(e.Result, out mContainer, true))
                    {
                        _Branchcode = DeCompressor.Execute<List<BranchHoldDetails>>(mContainer[0].ListItem);
                        this.lebrdetails.ItemsSource = _Branchcode;
                        getFirm();
                    }
                }
            }
            catch (Exception ex)
            {
                base.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Binds a copy of the firm list, showing CUSERFIRMCODE and using CFIRMNAME as the value,
        /// and preselects the company's own firm number. When no firm matches, SingleOrDefault
        /// gives null, IndexOf returns -1 and nothing is selected. Focus then moves to the
        /// transaction date.
        /// </summary>
        private void _proxyday_GetFirmMasterCompleted(object sender, FenraTo.DayToDayProxy.GetFirmMasterCompletedEventArgs e)
        {
            _proxyday.GetFirmMasterCompleted -= new EventHandler<FenraTo.DayToDayProxy.GetFirmMasterCompletedEventArgs>(_proxyday_GetFirmMasterCompleted);
            base.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.Execute<List<GetFirmMaster>>(e.Result, out listFirm, true))
                {
                    this.leFirm.ItemsSource = listFirm.ToList();
                    this.leFirm.DisplayMember = "CUSERFIRMCODE";
                    this.leFirm.ValueMember = "CFIRMNAME";
                    this.leFirm.SelectedIndex = listFirm.IndexOf(listFirm.SingleOrDefault(p => p.CUSERFIRMCODE == CurrentCompany.Firmnumber));
                    this.dttrasdate.Focus();
                }
            }
        }


        #endregion

        /// <summary>
        /// Containers unpacked from the branch-code result.
        /// </summary>
        List<ListContainer> mContainer = new List<ListContainer>();
        #region Function call Success after function

        /// <summary>
        /// Formula rows shown in gridAutoformula after an auto-ben request.
        /// </summary>
        List<AutoBenFormula> listautoben = new List<AutoBenFormula>();

        /// <summary>
        /// Result of Refresh. Payout rows come from the first container; when there are any,
        /// auto-ben is enabled and the first tab is shown. An empty list, a failed unpack or a
        /// service error all clear the grid, disable auto-ben and report that no data matched.
        /// </summary>
        private void _proxySys_getDirectPayoutddetailsCompleted(object sender, FenraTo.SystemSupportProxy.getDirectPayoutddetailsCompletedEventArgs e)
        {
            try
            {
                base.IsLoading = false;
                _proxySys.getDirectPayoutddetailsCompleted -= new EventHandler<FenraTo.SystemSupportProxy.getDirectPayoutddetailsCompletedEventArgs>(_proxySys_getDirectPayoutddetailsCompleted);
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute<List<ListContainer>>(e.Result, out mListContainer, true))
                    {
                        listpayout = DeCompressor.Execute<List<PayoutAllocdetails>>(mListContainer[0].ListItem);

                        if (listpayout.Count > 0)
                        {
                            this.gridpayoutalloc.ItemsSource = listpayout;
                            // Every column is locked first and the two named columns are reopened
                            // afterwards, so any other column in the grid stays read-only.
                            foreach( var column in this.gridpayoutalloc.Columns)
                                 column.AllowEditing = DefaultBoolean.False;
                            this.gtodelvr.AllowEditing = DefaultBoolean.True;
                            this.gbentras.AllowEditing = DefaultBoolean.True;
                            this.chkautoben.IsEnabled = true;
                            tabControl.SelectedIndex = 0;
                        }
                        else
                        {
                            this.gridpayoutalloc.ItemsSource = null;
                            this.chkautoben.IsEnabled = false;
                            MessageHelper.Show("No data found for selected criteria", "No Data");
                        }
                    }
                    else
                    {
                        this.gridpayoutalloc.ItemsSource = null;
                        this.chkautoben.IsEnabled = false;
                        MessageHelper.Show("No data found for selected criteria", "No Data");
                    }
                }
                else
                {
                    this.gridpayoutalloc.ItemsSource = null;
                    this.chkautoben.IsEnabled = false;
                    MessageHelper.Show("No data found for selected criteria", "No Data");
                }
            }
            catch (Exception ex)
            {
                base.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Result of the auto-ben request. The first container holds the formula rows and the
        /// second the recalculated payout rows, which replace listpayout and are rebound when
        /// non-empty. Formula rows, when present, appear on the second tab (index 1); otherwise
        /// that grid is cleared.
        /// </summary>
        private void _proxySys_getAutobenformulaCompleted(object sender, FenraTo.SystemSupportProxy.getAutobenformulaCompletedEventArgs e)
        {
            try
            {
                base.IsLoading = false;
                _proxySys.getAutobenformulaCompleted -= new EventHandler<FenraTo.SystemSupportProxy.getAutobenformulaCompletedEventArgs>(_proxySys_getAutobenformulaCompleted);
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute<List<ListContainer>>(e.Result, out mListContainer, true))
                    {
                        listautoben = DeCompressor.Execute<List<AutoBenFormula>>(mListContainer[0].ListItem);
                        listpayout = DeCompressor.Execute<List<PayoutAllocdetails>>(mListContainer[1].ListItem);

                        if (listpayout.Count > 0)
                        {
                            this.gridpayoutalloc.ItemsSource = listpayout;
                        }

                        if (listautoben.Count > 0)
                        {
                            this.gridAutoformula.ItemsSource = listautoben;
                            tabControl.SelectedIndex = 1;
                        }
                        else
                            this.gridAutoformula.ItemsSource = null;
                    }
                    else
                        this.gridAutoformula.ItemsSource = null;
                }
                else
                    this.gridAutoformula.ItemsSource = null;
            }
            catch (Exception ex)
            {
                base.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Marks settlements whose GROUPCODE is in the fixed list as selected, keeps only rows with
        /// SEGMENTPERMITTED 'C', binds them, and recomputes the selection so SelectedBseEXchItem is
        /// set. Any failure, including an empty result, disables and empties the settlement lookup
        /// and returns focus to the transaction date.
        /// </summary>
        private void loMainWebSrv_getSettlementmasterCompleted(object sender, FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs e)
        {
            try
            {
                loMainWebSrv.getSettlementmasterCompleted -= new EventHandler<FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs>(loMainWebSrv_getSettlementmasterCompleted);
                base.IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "Transaction Date problem", dttrasdate))
                {
                    if (DeCompressor.Execute<List<getSettlementMaster>>(e.Result, out lstStlemntMstr, true))
                    {
                        if (lstStlemntMstr.Count > 0)
                        {
                            lstStlemntMstr.ForEach(x => { if (x.GROUPCODE == "NM" || x.GROUPCODE == "C" || x.GROUPCODE == "NW" || x.GROUPCODE == "RN" || x.GROUPCODE == "NN" || x.GROUPCODE == "TM" || x.GROUPCODE == "O" || x.GROUPCODE == "TW" || x.GROUPCODE == "TN") x.NSelect = true; });

                            lstStlemntMstr = lstStlemntMstr.Where(p => p.SEGMENTPERMITTED == "C").ToList();
                            this.leExchBookType.ItemsSource = lstStlemntMstr;
                            this.leExchBookType.IsEnabled = true;
                            this.leExchBookType.SelectedIndex = 0;
                            FormatComboString();
                            this.leExchBookType.Focus();
                            // FromDate follows the transaction date each time settlements load, so
                            // the inter-settlement range starts on that day unless the user
                            // changes it.
                            param.FromDate = param.Trasdt;

                        }
                        else
                        {
                            this.leExchBookType.IsEnabled = false;
                            this.leExchBookType.ItemsSource = null;
                            this.leExchBookType.Text = string.Empty;
                            this.Dispatcher.BeginInvoke(new Action(() => { dttrasdate.Focus(); }));
                        }
                    }
                    else
                    {
                        this.leExchBookType.IsEnabled = false;
                        this.leExchBookType.ItemsSource = null;
                        this.leExchBookType.Text = string.Empty;
                        this.Dispatcher.BeginInvoke(new Action(() => { dttrasdate.Focus(); }));
                    }
                }
                else
                {
                    this.leExchBookType.IsEnabled = false;
                    this.leExchBookType.ItemsSource = null;
                    this.leExchBookType.Text = string.Empty;
                    this.Dispatcher.BeginInvoke(new Action(() => { dttrasdate.Focus(); }));
                }
            }
            catch (Exception ex)
            {
                base.IsLoading = false;
                this.Dispatcher.BeginInvoke(new Action(() => { dttrasdate.Focus(); }));
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        /// <summary>
        /// Converts the first element of the role result to bool and uses it to enable or disable
        /// both Excel and Export; when it is false, the user is also told access is denied. A null
        /// or empty result changes nothing, and an error is only shown.
        /// </summary>
        private void mOptionHistory_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
            {
                btnbasic.EnableButton(AppControls.ButtonType.Excel, Convert.ToBoolean(e.Result[0]));
                btnbasic.EnableButton(AppControls.ButtonType.Export, Convert.ToBoolean(e.Result[0]));
                if (Convert.ToBoolean(e.Result[0]) == false)
                {
                    MessageHelper.Show("You do not have rights to access this option");
                }
            }
            
        }

        /// <summary>
        /// Fixed caption for the host.
        /// </summary>
        public string GetTitle()
        {
            return "Demat Payout Of Shares To Client A/c";
        }

        /// <summary>
        /// The transaction date editor gets initial focus, the same editor the firm handler focuses
        /// after loading.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return this.dttrasdate; }
        }

        /// <summary>
        /// Tears the screen down: service handlers are detached and clients aborted, then lists are
        /// cleared and named controls, grids and uploaders are set to null. Almost every field is
        /// null afterwards, so the control must not be used again.
        /// </summary>
        public void Dispose()
        {
            if (_proxySys != null)
            {
                _proxySys.getBranchCodeCompleted -= new EventHandler<FenraTo.SystemSupportProxy.getBranchCodeCompletedEventArgs>(_proxySys_getBranchCodeCompleted);
                _proxySys.getDirectPayoutddetailsCompleted -= new EventHandler<FenraTo.SystemSupportProxy.getDirectPayoutddetailsCompletedEventArgs>(_proxySys_getDirectPayoutddetailsCompleted);
                _proxySys.ExportDirectpayoutCompleted -= new EventHandler<FenraTo.SystemSupportProxy.ExportDirectpayoutCompletedEventArgs>(_proxySys_ExportDirectpayoutCompleted);
                _proxySys.getAutobenformulaCompleted -= new EventHandler<FenraTo.SystemSupportProxy.getAutobenformulaCompletedEventArgs>(_proxySys_getAutobenformulaCompleted);
                _proxySys.SaveDirectpayoutCompleted -= new EventHandler<FenraTo.SystemSupportProxy.SaveDirectpayoutCompletedEventArgs>(_proxySys_SaveDirectpayoutCompleted);
                _proxySys.Abort();
                _proxySys = null;
            }
            if (_proxyday != null)
            {
                _proxyday.GetFirmMasterCompleted -= new EventHandler<FenraTo.DayToDayProxy.GetFirmMasterCompletedEventArgs>(_proxyday_GetFirmMasterCompleted);
                _proxyday.Abort();
                _proxyday = null;
            }
            if (loMainWebSrv != null)
            {
                loMainWebSrv.getSettlementmasterCompleted -= new EventHandler<FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs>(loMainWebSrv_getSettlementmasterCompleted);
                loMainWebSrv.Abort();
                loMainWebSrv = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
                mOptionHistory = null;
            }

            // Clearing before nulling also empties the list the branch lookup was bound to.
            _Branchcode.Clear();
            _Branchcode = null;
            _contentLoaded = false;
            if (_ListFilled != null)
            {
                _ListFilled.Clear();
                _ListFilled = null;
            }
            _TotalCount = 0;

            if (brgrid.ItemsSource != null)
            {
                brgrid.ItemsSource = null;
                brgrid.DataContext = null;
                brgrid.Columns.Clear();
            }
            brgrid = null;

            if (brtable != null)
            {
                brtable.CellValueChanged -= new CellValueChangedEventHandler(demotable_CellValueChanging);
                brtable.DataContext = null;
            }
            brtable = null;

            btnbasic.DataContext = null;
            btnbasic = null;
            if (btntransdt != null)
            {
                btntransdt.Click -= new MouseButtonEventHandler(DateSearchClick_Click);
                btntransdt.DataContext = null;
            }
            btntransdt = null;

            cmbDepo.DataContext = null;
            cmbDepo = null;
            if (cmbmultiselctn.ItemsSource != null)
            {
                cmbmultiselctn.PopupClosed -= new ClosePopupEventHandler(cmbmultiselctn_PopupClosed);
                cmbmultiselctn.DisplayMember = null;
                cmbmultiselctn.ValueMember = null;
                cmbmultiselctn.DataContext = null;
            }
            cmbmultiselctn = null;
            if (dGrid != null)
            {
                dGrid.ItemsSource = null;
                dGrid.DataContext = null;
                dGrid.Columns.Clear();
                dGrid = null;
            }
         
            mListContainerobj.Clear();
            mListContainerobj = null;
            RandomNumber = null;
            if(objUploader != null) objUploader.DataContext = null;
            objUploader = null;
            if (objUploader2 != null) objUploader2.DataContext = null;
            objUploader2 = null;
            if (objUploader3 != null) objUploader3.DataContext = null;
            objUploader3 = null;
            dtledger.DataContext = null;
            dtledger = null;
            dtfrom.DataContext = null;
            dtfrom = null;
            dtto.DataContext = null;
            dtto = null;
            dttrasdate.DataContext = null;
            dttrasdate = null;

            fillcombo.Clear();
            fillcombo = null;
            fillDepo.Clear();
            fillDepo = null;

            listexport.Clear();
            listexport = null;
            zipFile.ZipName = null;
            zipFile.ZipStream = null;
            zipFile = null;

            mListContainerexp.Clear();
            mListContainerexp = null;
            if (gridpayoutalloc.ItemsSource != null)
            {
                gridpayoutalloc.ItemsSource = null;
                gridpayoutalloc.Columns.Clear();
                gridpayoutalloc.DataContext = null;
                gridpayoutalloc = null;
            }
            if (lebrdetails != null)
            {
                lebrdetails.PopupClosed -= new ClosePopupEventHandler(lebrdetails_PopupOpened);
                lebrdetails.PopupOpened -= new RoutedEventHandler(lebrdetails_PopupOpened);
                lebrdetails.DataContext = null;
                lebrdetails = null;
            }
            if (leExchBookType != null)
            {
                leExchBookType.SelectedIndexChanged -= new RoutedEventHandler(leExchBookType_SelectedIndexChanged);
                leExchBookType.DataContext = null;
                leExchBookType.DisplayMember = null;
                leExchBookType.Template = null;
                leExchBookType = null;
            }
            if (leFirm != null)
            {
                leFirm.DisplayMember = null;
                leFirm.ValueMember = null;
                leFirm.DataContext = null;
                leFirm = null;
            }

            _Exchanges = null;
            this._listselected.Clear();
            _listselected = null;
            _TotalCount = 0;
            exch = strInnerQuery = null;
            this.listFirm.Clear();
            listFirm = null;
            this.listpayout.Clear();
            listpayout = null;
            lstShortcutInfo.Clear();
            lstShortcutInfo = null;
            lstStlemntMstr.Clear();
            lstStlemntMstr = null;
            mContainer.Clear();
            mContainer = null;

            mListContainer.Clear();
            mListContainer = null;
            if (tabControl != null)
            {
                tabControl.Items.Clear();
                tabControl.DataContext = null;
                tabControl = null;
            }
            if (TabSelection != null)
            {
                TabSelection.DataContext = null;
                TabSelection = null;
            }
            if (viewpayoutalloc != null)
            {
                viewpayoutalloc.DataContext = null;
                viewpayoutalloc.Grid.Columns.Clear();
                viewpayoutalloc.Grid.ItemsSource = null;
                viewpayoutalloc = null;
            }

            _settlement = 0;
            chkautoben.DataContext = null;
            chkautoben = null;
            chkdematentries.DataContext = null;
            chkdematentries = null;
            dtexec.DataContext = null;
            dtexec = null;
            dtshareio.DataContext = null;
            dtshareio = null;
            gbentras.DataContext = null;
            gbentras = null;
            if (gridAutoformula != null)
            {
                gridAutoformula.DataContext = null;
                gridAutoformula.Columns.Clear();
                gridAutoformula.ItemsSource = null;
                gridAutoformula = null;
            }
            if (gridexport != null)
            {
                gridexport.DataContext = null;
                gridexport.Columns.Clear();
                gridexport.ItemsSource = null;
                gridexport = null;
            }
            gtobegvn.DataContext = null;
            gtobegvn = null;
            gtodelvr.DataContext = null;
            gtodelvr = null;
            this.listautoben.Clear();
            listautoben = null;
            TabAutoFormula.DataContext = null;
            TabAutoFormula = null;
            tabdelalloc.DataContext = null;
            tabdelalloc = null;
            if (viewAutoformula != null)
            {
                viewAutoformula.DataContext = null;
                viewAutoformula.Grid.Columns.Clear();
                viewAutoformula.Grid.ItemsSource = null;
                viewAutoformula = null;
            }
            if (viewdelalloc != null)
            {
                viewdelalloc.DataContext = null;
                viewdelalloc.Grid.Columns.Clear();
                viewdelalloc.Grid.ItemsSource = null;
                viewdelalloc = null;
            }
            LayoutRoot.DataContext = null;
            // The param setter writes to LayoutRoot.DataContext, so these lines must stay before
            // LayoutRoot itself is set to null.
            param = new Model.modDirectPayoutparam();
            param = null;
            this.DataContext = null;
            this.Content = null;
            this.LayoutRoot = null;
        }
    }
}
