/*
 * Drives a screen that loads the exchanges for a chosen date, fetches margin detail for the ticked
 * exchanges into generated tabs, exports the server's CSV zip and saves the client span grids
 * back. Searching by date fills grdFileCriteria with ModImportPcMargin rows, which are also kept
 * in clsMargin. Refresh sends one getGridData request per ticked row, and each reply builds an
 * "Exchange - <code>" tab through GridColumnGenerator and records CsvFileName for the export. Save
 * reads the grd6 and grd7 grids out of those tabs, serializes, compresses and uploads them, and
 * the upload completion then calls SavepcMargin. The two service client fields are replaced by a
 * new client on most calls, and every completion handler works through whichever instance the
 * field holds at that moment.
 */
namespace FenraTo.Import
{
    using AppControls;
    using DevExpress.Mvvm.Native;
    using DevExpress.Utils;
    using DevExpress.Xpf.Controls;
    using DevExpress.Xpf.Core;
    using DevExpress.Xpf.Editors;
    using DevExpress.Xpf.Editors.Settings;
    using DevExpress.Xpf.Grid;
    using FenraTo;
    using FenraTo.AddonProxy;
    using FenraTo.Common;
    using FenraTo.SystemSupportProxy;
    using Model;
    using System;
    using System.Collections.Generic;
    using System.Data;
    using System.Globalization;
    using System.IO;
    using System.Linq;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.Serialization.Json;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Interactivity;
    using System.Windows.Markup;
    using System.Xml.Linq;

    public partial class ImportPcMargin : BaseControl, IBaseControl, IComponentConnector
    {
        /// <summary>
        /// Criteria rows from the last successful exchange-list load. The same list instance
        /// becomes grdFileCriteria's ItemsSource, so NSelect ticks made in the grid are seen here
        /// when SaveClick filters on them.
        /// </summary>
        private List<ModImportPcMargin> clsMargin = new List<ModImportPcMargin>();
        /// <summary>
        /// File name returned by the most recent grid-data reply. ExportExcel appends ".zip" to it
        /// and shows "Details does not exist" while it is still empty.
        /// </summary>
        private string CsvFileName = string.Empty;
        /// <summary>
        /// Set by fnRefreshClick to the number of exchanges requested in that refresh.
        /// </summary>
        private int lnExchcount = 0;
        /// <summary>
        /// Rows for the shortcut-key panel, filled once by ShortCutBind.
        /// </summary>
        private List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Addon client for rights, history and download calls. CheckRole, ExportExcel and
        /// fnRefreshClick each assign a new instance here.
        /// </summary>
        private AddonServiceClient loSrvAddon;
        /// <summary>
        /// Column builder, recreated on every GridColumnGenerator call.
        /// </summary>
        private SearchBox grdColumnGenerate = null;
        /// <summary>
        /// System-support client. One refresh sends all its per-exchange requests through the
        /// single instance stored here.
        /// </summary>
        private SystemSupportServiceClient loWebSrv;
        private SaveFileDialog objSFD = null;
        /// <summary>
        /// Kept in a field so the upload completion handler can detach itself from the same
        /// uploader.
        /// </summary>
        private Uploader objUploader;
        /// <summary>
        /// Upload file name, built as "Pcmargin" + bllBase.getFileName() + ".txt" at each save.
        /// </summary>
        private string tcXmlfile = string.Empty;

        /// <summary>
        /// The order of calls matters. InitializeComponent creates Crud and the named editors, Crud
        /// is registered as the current action control before CrudCall wires its callbacks, and
        /// CheckRole runs last to start the async rights lookup that later enables or disables
        /// Save.
        /// </summary>
        public ImportPcMargin()
        {
            this.InitializeComponent();
            this._CurrActionControl = this.Crud;
            this.PageLoad();
            this.CrudCall();
            this.RolesFlipInitalized();
            this.CheckRole();
        }

        /// <summary>
        /// Asks for the rights on option code "IMPORTPCMARGIN". The Save row in ShortCutBind
        /// carries the same code. The completion handler decides whether Save stays enabled.
        /// </summary>
        private void CheckRole()
        {
            this.loSrvAddon = ServiceFactory.CreateAddonServiceClient();
            this.loSrvAddon.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(this.loSrvAddon_GetRolesDetailsCompleted);
            this.loSrvAddon.GetRolesDetailsAsync("IMPORTPCMARGIN", "", "", null);
        }

        /// <summary>
        /// The date editor takes the initial focus, because every query on this screen starts from
        /// that date.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return this.dtpTodayDate;
            }
        }

        public string GetTitle()
        {
            return "Import Span Margin";
        }

        /// <summary>
        /// Defaults the transaction date to today. No data is loaded until the user searches.
        /// </summary>
        private void PageLoad()
        {
            this.dtpTodayDate.EditValue = DateTime.Today;
        }

        /// <summary>
        /// Each toolbar delegate returns true after running its action, whatever the action did. A
        /// declined confirmation, a message box or a swallowed exception is therefore never
        /// reported back to Crud as a failure.
        /// </summary>
        private void CrudCall()
        {
            this.Crud.RefreshFunc = () => {
                this.fnRefreshClick();
                return true;
            };
            this.Crud.ExportToExcelFunc = () => {
                this.ExportExcel();
                return true;
            };
            this.Crud.InfoFunc = () => {
                this.InfoClick();
                return true;
            };
            this.Crud.SaveFunc = () => {
                this.SaveClick();
                return true;
            };
        }

        private void dtpTodayDate_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
        }

        /// <summary>
        /// Loads the exchange list for the chosen date. The request goes out only when
        /// Helper.DateCheck accepts the date against the company's Startdate and Enddate.
        /// </summary>
        private void DateSearchClick_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if (Helper.DateCheck(this.dtpTodayDate, this.dtpTodayDate, CurrentCompany.Startdate, CurrentCompany.Enddate, null, true))
                {
                    // The display text is first passed through Helper.year4Dig and must then match
                    // dd/MM/yyyy exactly. If ParseExact throws, the catch logs the error and the
                    // loading flag is cleared.
                    DateTime arg = DateTime.ParseExact(Helper.year4Dig(this.dtpTodayDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    base.IsLoading = true;
                    this.loWebSrv = ServiceFactory.CreateSystemSupportClient();
                    // A fresh client is created on every search. The completion handler detaches
                    // itself, so repeated searches do not stack handlers on one client.
                    this.loWebSrv.ExchangeListIntializedCompleted += new EventHandler<ExchangeListIntializedCompletedEventArgs>(this.loWebSrv_ExchangeListIntializedCompleted);
                    this.loWebSrv.ExchangeListIntializedAsync(arg, null);
                }
            }
            catch (Exception exception)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exception.Message, exception.StackTrace, MethodBase.GetCurrentMethod().Name);
                base.IsLoading = false;
            }
        }

        /// <summary>
        /// Aborts both service clients and detaches every handler this control attached, so none of
        /// its handlers run for calls still pending. Then it drops the grid data and the named XAML
        /// element references.
        /// </summary>
        public void Dispose()
        {
            if (this.loWebSrv != null)
            {
                this.loWebSrv.Abort();
                this.loWebSrv.getGridDataCompleted -= new EventHandler<getGridDataCompletedEventArgs>(this.loWebSrv_getGridDataCompleted);
                this.loWebSrv.SavepcMarginCompleted -= new EventHandler<SavepcMarginCompletedEventArgs>(this.loWebSrv_SavepcMarginCompleted);
                this.loWebSrv.ExchangeListIntializedCompleted -= new EventHandler<ExchangeListIntializedCompletedEventArgs>(this.loWebSrv_ExchangeListIntializedCompleted);
                this.loWebSrv = null;
            }
            if (this.loSrvAddon != null)
            {
                this.loSrvAddon.Abort();
                this.loSrvAddon.DownloadFileCompleted -= new EventHandler<DownloadFileCompletedEventArgs>(this.loSrvAddon_DownloadFileCompleted);
                this.loSrvAddon.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(this.loSrvAddon_GetRolesDetailsCompleted);
                this.loSrvAddon = null;
            }
            this.grdColumnGenerate = null;
            this.objSFD = null;
            this.cExchange = null;
            this.chkSelect = null;
            this.chkProdClassification = this.chkIntSpanCalculation = this.chkIncludeMTMMargin = this.chkExpDelimited = this.chkAppRevMargin = null;
            this.clsMargin = null;
            this.Crud = null;
            this.CsvFileName = null;
            this.cTxtExtraSpanMargin = null;
            this.dtpTodayDate = null;
            this.grclExtraSpanMargin = this.grclExpDelimited = this.grclExchange = this.grclAppReverseMargin = null;
            this.grclMTMMargin = this.grclIntSpanCal = this.grclStatus = this.grclSelection = this.grclProductClass = this.grOnlyStoSpan = null;
            this.grdFileCriteria = this.grdImportPcMarginExch = null;
            this.grdvwFileCriteria = null;
            this.LayoutRoot = null;
            this.lygrpmain = null;
            this.TabImportPcMargin = null;
            this.TbiImportPcMarginExch = null;
            this.tcXmlfile = null;
        }
        #region Functions

        private void RolesFlipInitalized()
        {
            this.ShortCutBind();
        }

        /// <summary>
        /// STr1 holds the action, STr2 the key and STr3 the description. Only the Save row sets
        /// STr4, to "IMPORTPCMARGIN", the same option code CheckRole asks about.
        /// </summary>
        private void ShortCutBind()
        {
            this.lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            this.lstShortcutInfo.Add(new tbllds { STr1 = "Export to Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            this.lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "IMPORTPCMARGIN" });
            ShortcutKeyInfo.FillGrid(this.lstShortcutInfo, true);
        }

        private void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// A history entry (option 2327) is logged on every click, even when there is nothing to
        /// export. Export then needs a prior successful refresh: with CsvFileName "abc" it requests
        /// "abc.zip" on a second, newly created client.
        /// </summary>
        private void ExportExcel()
        {
            this.loSrvAddon = ServiceFactory.CreateAddonServiceClient();
            this.loSrvAddon.OptionHistoryAsync("System Support", "Import Data Files-Import PcMarginFile-Trans Date:" + this.dtpTodayDate.DateTime.ToString("dd/MM/yyyy") + " Excel Click", 2327, null);
            if (!string.IsNullOrWhiteSpace(this.CsvFileName))
            {
                this.loSrvAddon = ServiceFactory.CreateAddonServiceClient();
                base.IsLoading = true;
                this.loSrvAddon.DownloadFileCompleted += new EventHandler<DownloadFileCompletedEventArgs>(this.loSrvAddon_DownloadFileCompleted);
                this.loSrvAddon.DownloadFileAsync(this.CsvFileName + ".zip", null);
            }
            else
            {
                MessageHelper.Show("Details does not exist");
            }
        }

        /// <summary>
        /// Parameters are in the order Refresh, Excel, Save, so (false, true, true) leaves only
        /// Refresh disabled.
        /// </summary>
        private void EnableDisablebuttons(bool lbRefresh, bool lbExcel, bool lbSave)
        {
            this.Crud.EnableButton(ButtonType.Refresh, lbRefresh);
            this.Crud.EnableButton(ButtonType.Save, lbSave);
            this.Crud.EnableButton(ButtonType.ExportToExcel, lbExcel);
        }

        /// <summary>
        /// Locks or unlocks the date editor and the whole criteria grid. It is used while a save is
        /// on the server.
        /// </summary>
        private void EnableDisableControl(bool lbEnable)
        {
            this.dtpTodayDate.IsEnabled = lbEnable;
            this.grdFileCriteria.View.AllowEditing = lbEnable;
        }

        /// <summary>
        /// Runs only after the user answers Yes, and only when the criteria grid has a data source.
        /// IsLoading stays true from here until the save completes or fails, because the upload and
        /// the server save are chained through their completion handlers.
        /// </summary>
        private void SaveClick()
        {
            try
            {
                ErrorWindow.Result result = MessageHelper.Show("Do you want to Save the Details? ", "File Import", MsgBoxBtnType.YesNo);
                if (result == ErrorWindow.Result.Yes)
                {
                    if (this.grdFileCriteria.ItemsSource != null)
                    {
                        List<ModImportPcMargin> selectedMargins = new List<ModImportPcMargin>();
                        base.IsLoading = true;
                        // A new upload name is built on each save, so separate saves do not share
                        // a file name.
                        this.tcXmlfile = "Pcmargin" + bllBase.getFileName() + ".txt";
                        // Reads ticks from clsMargin, which after a date search is the same list
                        // as the criteria grid's source.
                        selectedMargins = this.clsMargin.Where(p => p.NSelect).ToList();
                        // When nothing is selected, no upload starts and IsLoading is cleared. No
                        // message is shown for this case.
                        if (selectedMargins.Count > 0)
                        {
                            List<clsZipFile> zipFiles = new List<clsZipFile>();
                            foreach (ModImportPcMargin margin in selectedMargins)
                            {
                                // These names match those set in GridColumnGenerator. For exchange
                                // code "ABC" the loop looks for "grd6ABC" (Client Scrip Span) and
                                // "grd7ABC" (Client wise Span).
                                string scripSpanGridName = "grd6" + margin.CEXCHANGE.ToString();
                                string clientSpanGridName = "grd7" + margin.CEXCHANGE.ToString();
                                // Start from empty lists so an exchange without a generated tab
                                // still contributes two containers.
                                List<SpanMarginGrid2> scripSpanlst = new List<SpanMarginGrid2>();
                                List<SpanMarginGrid2> clientSpanlst = new List<SpanMarginGrid2>();
                                if (this.TabImportPcMargin != null && this.TabImportPcMargin.Items.Count > 0)
                                {
                                    // A refresh removes the static "Exchange" tab, so the scan
                                    // starts at 0; a tab without inner tabs is skipped. The upper
                                    // bound Count - 1 still reaches the last exchange tab.
                                    for (int i = 0; i <= this.TabImportPcMargin.Items.Count - 1; i++)
                                    {
                                        DXTabItem exchangeTab = this.TabImportPcMargin.Items[i] as DXTabItem;
                                        if (exchangeTab == null) continue;
                                        DXTabControl innerTabs = exchangeTab.Content as DXTabControl;
                                        if (innerTabs == null || innerTabs.Items.Count <= 0) continue;
                                        // j starts at 1 because inner index 0 always holds grd1
                                        // (Span Details), which is never a target. Indices 1 to 6
                                        // hold grd2 to grd7, so both targets are still reached.
                                        for (int j = 1; j <= innerTabs.Items.Count - 1; j++)
                                        {
                                            DXTabItem gridTab = innerTabs.Items[j] as DXTabItem;
                                            // Every inner tab built by GridColumnGenerator holds a
                                            // GridControl, so these casts match for the generated
                                            // tabs. Grids of other exchanges are passed over
                                            // because their names carry a different code.
                                            GridControl grid = gridTab.Content as GridControl;
                                            if (grid.Name == scripSpanGridName && grid.ItemsSource != null)
                                            {
                                                scripSpanlst = grid.ItemsSource as List<SpanMarginGrid2>;
                                            }
                                            else if (grid.Name == clientSpanGridName && grid.ItemsSource != null)
                                            {
                                                clientSpanlst = grid.ItemsSource as List<SpanMarginGrid2>;
                                            }
                                        }
                                    }
                                }
                                // The container order is fixed: the scrip-wise list comes first
                                // and the client-wise list second.
                                List<ListContainer> containers = new List<ListContainer>();
                                containers.Add(new ListContainer { ListItem = ServerSerialization.Client.Serialize(scripSpanlst) });
                                containers.Add(new ListContainer { ListItem = ServerSerialization.Client.Serialize(clientSpanlst) });
                                byte[] exchangeBytes = ServerSerialization.Client.Serialize(containers);
                                // ZipName carries the exchange code, which keeps each payload
                                // paired with its exchange inside the single upload.
                                zipFiles.Add(new clsZipFile { ZipName = margin.CEXCHANGE, ZipStream = exchangeBytes });
                            }
                            // The per-exchange entries are serialized as one list, compressed, and
                            // sent as a single upload under tcXmlfile. SavepcMargin is called only
                            // after FileUploadCompleted fires.
                            byte[] serialized = ServerSerialization.Client.Serialize(zipFiles);
                            byte[] compressed = DeCompressor.GetCompressedByteArray(serialized);
                            this.objUploader = new Uploader(this.tcXmlfile, compressed);
                            this.objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(this.objUploader_UploadError);
                            this.objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(this.objUploader_FileUploadCompleted);
                            this.objUploader.StartUpload();
                        }
                        else
                        {
                            // Reached when the Yes answer came with no ticked rows.
                            base.IsLoading = false;
                        }
                    }
                }
            }
            catch (Exception)
            {
                // Any exception in building or starting the upload only clears the loading state.
                // Nothing is logged or shown here, unlike the other handlers.
                base.IsLoading = false;
            }
        }

        /// <summary>
        /// Logs a history entry, then sends one getGridData call per ticked criteria row, all on
        /// one client. The exchange code is passed as userState, so the shared completion handler
        /// knows which exchange each reply is for. For example, two ticked rows give two calls, two
        /// replies and two exchange tabs.
        /// </summary>
        private void fnRefreshClick()
        {
            base.IsLoading = true;
            this.loSrvAddon = ServiceFactory.CreateAddonServiceClient();
            this.loSrvAddon.OptionHistoryAsync("System Support", "Import Data Files-Import PcMarginFile-Trans Date:" + this.dtpTodayDate.DateTime.ToString("dd/MM/yyyy") + " Refresh Click", 2327, null);
            // A null data source means no date search has succeeded yet, so the method goes to the
            // branch that requests nothing.
            List<ModImportPcMargin> selectedExchanges = this.grdFileCriteria.ItemsSource as List<ModImportPcMargin>;
            if (selectedExchanges != null)
            {
                selectedExchanges = selectedExchanges.Where(x => x.NSelect.Equals(true)).ToList();
            }
            if (selectedExchanges != null && selectedExchanges.Count > 0)
            {
                this.lnExchcount = selectedExchanges.Count;
                DateTime transDate = DateTime.ParseExact(Helper.year4Dig(this.dtpTodayDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                // Passed unchanged to every request as the type argument.
                short lnType = 6;
                this.loWebSrv = ServiceFactory.CreateSystemSupportClient();
                this.loWebSrv.getGridDataCompleted += new EventHandler<getGridDataCompletedEventArgs>(this.loWebSrv_getGridDataCompleted);
                foreach (ModImportPcMargin exchange in selectedExchanges)
                {
                    string userState = exchange.CEXCHANGE;
                    // Each row also passes its OPERATION and tnApplyreversemargin values, so the
                    // options set in the grid travel with every request.
                    this.loWebSrv.getGridDataAsync(exchange.CEXCHANGE, exchange.OPERATION, transDate, lnType, exchange.tnApplyreversemargin, userState);
                }
            }
            else
            {
                // When no row is selected, nothing is requested and IsLoading is cleared.
                base.IsLoading = false;
                // Shows the static exchange tab again, so the page is not left empty.
                this.TbiImportPcMarginExch.Visibility = Visibility.Visible;
            }
        }

        /// <summary>
        /// Builds one outer tab for an exchange. It holds a DXTabControl with seven inner tabs,
        /// each with one generated grid, filled from mContainer. mContainer must hold at least
        /// seven entries in the order used below. Otherwise the exception is logged and null is
        /// returned.
        /// </summary>
        private DXTabItem GridColumnGenerator(string Exchange, List<ListContainer> mContainer)
        {
            try
            {
                // Fields carries the visible headers and FieldCaption the bound field names, as
                // the Columns["NSTRIKEPRICE"] lookups below show. All six pipe strings for a grid
                // are read by position and must have the same number of entries.
                string Fields;
                string FieldCaption;
                string FieldWidth;
                string FieldType;
                string FieldIsEnable;
                string FieldDisplay;

                this.grdColumnGenerate = new SearchBox();
                GridControl fgGrid1 = new GridControl();
                GridControl fgGrid2 = new GridControl();
                GridControl fgGrid3 = new GridControl();
                GridControl fgGrid4 = new GridControl();
                GridControl fgGrid5 = new GridControl();
                GridControl fgGrid6 = new GridControl();
                GridControl fgGrid7 = new GridControl();

                // The exchange suffix keeps names unique across exchange tabs. SaveClick finds the
                // grd6 and grd7 grids by these exact names.
                fgGrid1.Name = "grd1" + Exchange;
                fgGrid2.Name = "grd2" + Exchange;
                fgGrid3.Name = "grd3" + Exchange;
                fgGrid4.Name = "grd4" + Exchange;
                fgGrid5.Name = "grd5" + Exchange;
                fgGrid6.Name = "grd6" + Exchange;
                fgGrid7.Name = "grd7" + Exchange;
                // Each grid gets its own view instance before its columns are generated.
                fgGrid1.View = new EvraNex();
                fgGrid2.View = new EvraNex();
                fgGrid3.View = new EvraNex();
                fgGrid4.View = new EvraNex();
                fgGrid5.View = new EvraNex();
                fgGrid6.View = new EvraNex();
                fgGrid7.View = new EvraNex();

                // 37 columns. As an example of the position rule, entry 22 (Havala Rate) is "N2"
                // in FieldType and "Y" in FieldDisplay, and entries 31 to 37 (Family to
                // Relationship) are "N" in FieldIsEnable.
                Fields = "Client Code|Client Name|Scrip Code|Scrip Name|Multiplier|Strike Price|OT|Expiry Date|Instrument Type|Base Unit|Unit of Trading|Unit of Measurement|General Numerator|General Denominator|Price Numerator|Price Denominator|Tradeable Lot|Multiplier 1|Symbol|Span Symbol|Cash Search Code|Havala Rate|MVM Margin|Pur. Qty|Pur. Value|Sales Qty|Sales Value|Net Qty|Net Value|Commodity Qty|Family|Branch code|Sub Family|Dealer|Team Leader|Indtroduce|Relationship";
                FieldCaption = "CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|NMULTIPLIER|NSTRIKEPRICE|COPTIONTYPE|DEXPIRYDATE|CINSTRUTYP|NBASEUNIT|CUNITOFTRADING|CUNITOFMEASUREMENT|NGENERALNUMERATOR|NGENERALDENOMINATOR|NPRICENUMERATOR|NPRICEDENOMINATOR|NTRADEABLELOT|NMULTIPLIER1|CSTKCODE|CEXSYMBOL|CCASHSEARCHCODE|NHAVALARATE|NMVMMARGIN|NPURCHQTY|NPURCHVALUE|NSALESQTY|NSALESVALUE|NNETQTY|NNETVALUE|NCOMQTY|CFAMILY|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE";
                FieldWidth = "90|200|90|150|50|50|30|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80";
                FieldType = "C|C|C|C|NI|N2|C|D|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C";
                FieldIsEnable = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N";
                FieldDisplay = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N";
                this.grdColumnGenerate.Generate(Fields, FieldCaption, FieldIsEnable, FieldWidth, FieldType, FieldDisplay, fgGrid1, "", false, "", "");
                // Strike price and option type both use the "OpnTypColumnTemplate1" template from
                // this control's resources.
                fgGrid1.Columns["NSTRIKEPRICE"].DisplayTemplate = this.Resources["OpnTypColumnTemplate1"] as ControlTemplate;
                fgGrid1.Columns["COPTIONTYPE"].DisplayTemplate = this.Resources["OpnTypColumnTemplate1"] as ControlTemplate;

                // 25 columns: four key columns marked "N" in FieldDisplay, then 21 marked "Y",
                // which cover the spread values, the sixteen risk arrays and the last two values.
                Fields = "Scrip Code|Strike Price|OT|Expiry Date|Somtier|Spread|Net Option Val.|Risk Array 1|Risk Array 2|Risk Array 3|Risk Array 4|Risk Array 5|Risk Array 6|Risk Array 7|Risk Array 8|Risk Array 9|Risk Array 10|Risk Array 11|Risk Array 12|Risk Array 13|Risk Array 14|Risk Array 15|Risk Array 16|Top Up Margin|Delta Value";
                FieldCaption = "CSCRIPCODE|NSTRIKEPRICE|COPTIONTYPE|DEXPIRYDATE|NSOMTIER|NSPREAD|NNETOPTIONVALUE|NRISKARRAY1|NRISKARRAY2|NRISKARRAY3|NRISKARRAY4|NRISKARRAY5|NRISKARRAY6|NRISKARRAY7|NRISKARRAY8|NRISKARRAY9|NRISKARRAY10|NRISKARRAY11|NRISKARRAY12|NRISKARRAY13|NRISKARRAY14|NRISKARRAY15|NRISKARRAY16|NTOPUPMARGIN|NDELTAVALUE";
                FieldWidth = "80|70|40|80|70|70|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80";
                FieldType = "C|N2|C|D|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                FieldIsEnable = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                FieldDisplay = "N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                this.grdColumnGenerate.Generate(Fields, FieldCaption, FieldIsEnable, FieldWidth, FieldType, FieldDisplay, fgGrid2, "", false, "", "");
                fgGrid2.Columns["NSTRIKEPRICE"].DisplayTemplate = this.Resources["OpnTypColumnTemplate1"] as ControlTemplate;
                fgGrid2.Columns["COPTIONTYPE"].DisplayTemplate = this.Resources["OpnTypColumnTemplate1"] as ControlTemplate;

                // Seven columns. The first two, scrip and commodity codes, are "N" in FieldDisplay
                // and the five numeric ones are "Y".
                Fields = "Scrip Code|Inter Commodity|Spread Delta|Spread Value|Spread Marker|Scrip Conversion|Inter Concersion";
                FieldCaption = "CSCRIPCODE|CINTERCOMMODITY|NSPREADDELTA|NSPREADVALUE|NSPREADMARKER|NSCRIPCONVERSION|NINTERCONVERSION";
                FieldWidth = "80|80|80|80|80|80|80";
                FieldType = "C|C|N2|N2|N2|N2|N2";
                FieldIsEnable = "Y|Y|Y|Y|Y|Y|Y";
                FieldDisplay = "N|N|Y|Y|Y|Y|Y";
                this.grdColumnGenerate.Generate(Fields, FieldCaption, FieldIsEnable, FieldWidth, FieldType, FieldDisplay, fgGrid3, "", false, "", "");

                // Five columns. The start and end expiry fields are typed "C" here, not "D".
                Fields = "Scrip Code|Start Expiry|Spread Sort Marker|End Expiry|Spread Margin";
                FieldCaption = "CSCRIPCODE|CSTARTEXPIRYDATE|NSPREADSORTMARKER|CENDEXPIRYDATE|NSPREADMARGIN";
                FieldWidth = "80|80|80|80|80";
                FieldType = "C|C|N2|C|N2";
                FieldIsEnable = "Y|Y|Y|Y|Y";
                FieldDisplay = "N|N|Y|N|Y";
                this.grdColumnGenerate.Generate(Fields, FieldCaption, FieldIsEnable, FieldWidth, FieldType, FieldDisplay, fgGrid4, "", false, "", "");

                Fields = "Scrip Code|Expiry Date|Strike Price|Option Type|MVM Margin";
                FieldCaption = "CSCRIPCODE|DEXPIRYDATE|NSTRIKEPRICE|COPTIONTYPE|NMVMMARGIN";
                FieldWidth = "80|80|80|80|80";
                FieldType = "C|C|N2|C|N2";
                FieldIsEnable = "Y|Y|Y|Y|Y";
                FieldDisplay = "N|N|Y|N|Y";
                this.grdColumnGenerate.Generate(Fields, FieldCaption, FieldIsEnable, FieldWidth, FieldType, FieldDisplay, fgGrid5, "", false, "", "");

                // Client-and-scrip grid with 15 columns. "Initial Margin" binds to NSPANMARGIN and
                // "Exposure Margin" to NMVMMARGIN. The eight grouping columns from Family to
                // Stkcode are "N" in FieldIsEnable.
                Fields = "Exch|Client Code|Client Name|Scrip Code|Scrip Name|Initial Margin|Exposure Margin|Family|Branch Code|Sub Family|Dealer|Teamleader|Introducer|Relationship|Stkcode";
                FieldCaption = "CEXCHCODE|CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|NSPANMARGIN|NMVMMARGIN|CFAMILY|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|cStkcode";
                FieldWidth = "50|80|200|80|150|80|80|80|80|80|80|80|80|80|80";
                FieldType = "C|C|C|C|C|N2|N2|C|C|C|C|C|C|C|C";
                FieldIsEnable = "Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N";
                FieldDisplay = "N|N|N|N|N|Y|Y|N|N|N|N|N|N|N|N";
                this.grdColumnGenerate.Generate(Fields, FieldCaption, FieldIsEnable, FieldWidth, FieldType, FieldDisplay, fgGrid6, "", false, "", "");

                // Client-level grid: the same layout without the scrip code, scrip name and
                // Stkcode columns, giving 12 columns.
                Fields = "Exch|Client Code|Client Name|Initial Margin|Exposure Margin|Family|Branch Code|Sub Family|Dealer|Teamleader|Introducer|Relationship";
                FieldCaption = "CEXCHCODE|CCLIENTCODE|CCLIENTNAME|NSPANMARGIN|NMVMMARGIN|CFAMILY|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE";
                FieldWidth = "50|80|200|80|80|80|80|80|80|80|80|80";
                FieldType = "C|C|C|N2|N2|C|C|C|C|C|C|C";
                FieldIsEnable = "Y|Y|Y|Y|Y|N|N|N|N|N|N|N";
                FieldDisplay = "N|N|N|Y|Y|N|N|N|N|N|N|N";
                this.grdColumnGenerate.Generate(Fields, FieldCaption, FieldIsEnable, FieldWidth, FieldType, FieldDisplay, fgGrid7, "", false, "", "");

                DXTabControl dxtbcMain = new DXTabControl();
                DXTabItem dxitmTab1 = new DXTabItem();
                DXTabItem dxitmTab2 = new DXTabItem();
                DXTabItem dxitmTab3 = new DXTabItem();
                DXTabItem dxitmTab4 = new DXTabItem();
                DXTabItem dxitmTab5 = new DXTabItem();
                DXTabItem dxitmTab6 = new DXTabItem();
                DXTabItem dxitmTab7 = new DXTabItem();

                dxitmTab1.Name = "Tab1" + Exchange;
                dxitmTab1.Header = "Span Details";
                dxitmTab1.Content = fgGrid1;
                dxitmTab2.Name = "Tab2" + Exchange;
                dxitmTab2.Header = "F&O Var";
                dxitmTab2.Content = fgGrid2;
                dxitmTab3.Name = "Tab3" + Exchange;
                dxitmTab3.Header = "F&O Inter Var";
                dxitmTab3.Content = fgGrid3;
                dxitmTab4.Name = "Tab4" + Exchange;
                dxitmTab4.Header = "F&O Inter Currency Span";
                dxitmTab4.Content = fgGrid4;
                dxitmTab5.Name = "Tab5" + Exchange;
                dxitmTab5.Header = "MVM Margin";
                dxitmTab5.Content = fgGrid5;
                dxitmTab6.Name = "Tab6" + Exchange;
                dxitmTab6.Header = "Client Scrip Span";
                dxitmTab6.Content = fgGrid6;
                dxitmTab7.Name = "Tab7" + Exchange;
                dxitmTab7.Header = "Client wise Span";
                dxitmTab7.Content = fgGrid7;

                // This order fixes the inner indices: Tab1 sits at 0 and Tab7 at 6. SaveClick
                // relies on it when it starts scanning at index 1.
                dxtbcMain.Items.Add(dxitmTab1);
                dxtbcMain.Items.Add(dxitmTab2);
                dxtbcMain.Items.Add(dxitmTab3);
                dxtbcMain.Items.Add(dxitmTab4);
                dxtbcMain.Items.Add(dxitmTab5);
                dxtbcMain.Items.Add(dxitmTab6);
                dxtbcMain.Items.Add(dxitmTab7);

                DXTabItem tbcMain = new DXTabItem();
                tbcMain.Name = "Main" + Exchange;
                // getGridDataCompleted matches this exact header text to replace an exchange's tab
                // on a later refresh.
                tbcMain.Header = "Exchange - " + Exchange;
                tbcMain.Content = dxtbcMain;

                // Container positions map one-to-one onto grids: 0 fills Span Details and 6 fills
                // Client wise Span. Grids 6 and 7 are typed as List<SpanMarginGrid2>, which is the
                // type SaveClick casts them back to.
                fgGrid1.ItemsSource = DeCompressor.Execute<List<SpanMainGrid>>(mContainer[0].ListItem);
                fgGrid2.ItemsSource = DeCompressor.Execute<List<tblfovar>>(mContainer[1].ListItem);
                fgGrid3.ItemsSource = DeCompressor.Execute<List<tblfointervar>>(mContainer[2].ListItem);
                fgGrid4.ItemsSource = DeCompressor.Execute<List<tblfointercurspan>>(mContainer[3].ListItem);
                fgGrid5.ItemsSource = DeCompressor.Execute<List<tblcuroptmvmmargin>>(mContainer[4].ListItem);
                fgGrid6.ItemsSource = DeCompressor.Execute<List<SpanMarginGrid2>>(mContainer[5].ListItem);
                fgGrid7.ItemsSource = DeCompressor.Execute<List<SpanMarginGrid2>>(mContainer[6].ListItem);

                return tbcMain;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }

        /// <summary>
        /// Hides the static exchange tab and appends a tab named "tbiImportPCMargin" plus the
        /// exchange code. Its header is the bare code and its content is an empty grid.
        /// </summary>
        private void GenerateTab(string Exchange)
        {
            TbiImportPcMarginExch.Visibility = Visibility.Collapsed;
            DXTabItem dxiexc = new DXTabItem();
            GridControl grdexchange = new GridControl();
            TableView grdview = new TableView();
            dxiexc.Name = "tbiImportPCMargin" + Exchange;
            dxiexc.Header = Exchange;
            dxiexc.Width = 205;
            dxiexc.Content = grdexchange;
            dxiexc.HorizontalContentAlignment = HorizontalAlignment.Left;
            TabImportPcMargin.Items.Add(dxiexc);
        }

        /// <summary>
        /// Shows the uploader's error message.
        /// </summary>
        private void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
        }

        #endregion Functions

        #region Services

        /// <summary>
        /// The handler detaches itself before anything else, so it runs once for this subscription.
        /// </summary>
        private void loSrvAddon_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            this.loSrvAddon.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(this.loSrvAddon_GetRolesDetailsCompleted);
            // Result[0] is taken as the save right. A failed call or an empty result counts as no
            // right.
            bool lbSaveRight = e.Error == null && e.Result != null && e.Result.Count() > 0 && Convert.ToBoolean(e.Result[0]);
            this.Crud.EnableButton(ButtonType.Save, lbSaveRight);
            if (!lbSaveRight)
            {
                MessageHelper.Show("You do not have rights to access this option");
            }
        }

        /// <summary>
        /// Runs after the compressed payload is on the server. It then asks the server to save,
        /// passing the uploaded item's name, the ticked criteria rows and the date read from the
        /// editor at this moment.
        /// </summary>
        private void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            this.objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(this.objUploader_FileUploadCompleted);
            DateTime transDate = DateTime.ParseExact(Helper.year4Dig(this.dtpTodayDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            try
            {
                // Editing and all buttons are locked while the server saves. The completion
                // handler unlocks them, and so does the failure path.
                this.EnableDisableControl(false);
                this.EnableDisablebuttons(false, false, false);
                this.loWebSrv = ServiceFactory.CreateSystemSupportClient();
                // If the criteria grid has no list, the Where call below throws, and the catch
                // path logs the error and restores the controls.
                List<ModImportPcMargin> selectedExchanges = this.grdFileCriteria.ItemsSource as List<ModImportPcMargin>;
                selectedExchanges = selectedExchanges.Where(x => x.NSelect.Equals(true)).ToList();
                this.loWebSrv.SavepcMarginCompleted += new EventHandler<SavepcMarginCompletedEventArgs>(this.loWebSrv_SavepcMarginCompleted);
                this.loWebSrv.SavepcMarginAsync(selectedExchanges, e.ItemInfo.Name, transDate, null);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                base.IsLoading = false;
                this.EnableDisableControl(true);
                // The failure path re-enables Excel and Save but leaves Refresh disabled.
                this.EnableDisablebuttons(false, true, true);
            }
        }

        /// <summary>
        /// Only when DeCompressor.ErrorHandle returns true does the user get asked whether to save
        /// the file. The loading flag is cleared in both cases.
        /// </summary>
        private void loSrvAddon_DownloadFileCompleted(object sender, DownloadFileCompletedEventArgs e)
        {
            FenraTo.ConfirmationWindow window;
            this.loSrvAddon.DownloadFileCompleted -= new EventHandler<DownloadFileCompletedEventArgs>(this.loSrvAddon_DownloadFileCompleted);
            base.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                window = new FenraTo.ConfirmationWindow("Would you Wish To Download the Csv file ?", "Confirmation Window");
                window.WorkDone += delegate(bool paraFlag) {
                    if (paraFlag)
                    {
                        this.objSFD = new SaveFileDialog();
                        this.objSFD.DefaultExt = "*.Zip";
                        this.objSFD.Filter = "All files (*.Zip)|*.Zip";
                        string str = e.Result.ZipName;
                        // The suggested name swaps the extension: "margin.csv" becomes
                        // "margin.zip". A name without ".csv" is kept as it is.
                        str = str.Replace(".csv", ".zip");
                        this.objSFD.DefaultFileName = str;
                        bool? nullable = this.objSFD.ShowDialog();
                        // True only when the dialog returned a value and that value is true, that
                        // is, when the user confirmed a target.
                        if (nullable.GetValueOrDefault() && nullable.HasValue)
                        {
                            BinaryWriter writer = new BinaryWriter(this.objSFD.OpenFile());
                            writer.Write(e.Result.ZipStream);
                            writer.Close();
                            ErrorWindow.Result result = MessageHelper.Show("Csv file Downloaded Successfully", "Download Completed", MsgBoxBtnType.OK);
                            if (result == ErrorWindow.Result.OK)
                            {
                                // After the user acknowledges the message, the saved zip at the
                                // chosen path is handed to DeCompressor.UnZipFileOpen.
                                DeCompressor.UnZipFileOpen(this.objSFD.FileName);
                            }
                        }
                    }
                };
                window.Show();
            }
        }

        /// <summary>
        /// The criteria list and the grid source are replaced only when the call succeeded and
        /// decompressed to a non-null list. Otherwise the rows already shown stay in place.
        /// </summary>
        private void loWebSrv_ExchangeListIntializedCompleted(object sender, ExchangeListIntializedCompletedEventArgs e)
        {
            this.loWebSrv.ExchangeListIntializedCompleted -= new EventHandler<ExchangeListIntializedCompletedEventArgs>(this.loWebSrv_ExchangeListIntializedCompleted);
            base.IsLoading = false;
            List<ModImportPcMargin> exchanges = new List<ModImportPcMargin>();
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ModImportPcMargin>>(e.Result, out exchanges, true, "", ""))
            {
                if (exchanges != null)
                {
                    this.clsMargin = exchanges;
                    this.grdFileCriteria.ItemsSource = clsMargin;
                }
            }
        }

        /// <summary>
        /// Restores editing and all three buttons whether or not the save failed, then reports
        /// success or the server's error text.
        /// </summary>
        private void loWebSrv_SavepcMarginCompleted(object sender, SavepcMarginCompletedEventArgs e)
        {
            base.IsLoading = false;
            this.EnableDisableControl(true);
            this.EnableDisablebuttons(true, true, true);
            if (e.Error == null)
            {
                MessageHelper.Show("PC Margin saved Successfully", "Save");
            }
            else
            {
                MessageHelper.Show(e.Error.Message, "Error");
            }
        }

        /// <summary>
        /// Runs once for each exchange requested by a refresh, and the first reply already clears
        /// the loading flag. Each reply overwrites CsvFileName, so export uses the name from the
        /// reply that arrived last.
        /// </summary>
        private void loWebSrv_getGridDataCompleted(object sender, getGridDataCompletedEventArgs e)
        {
            List<ListContainer> PcMarginDetaillst = null;
            base.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out PcMarginDetaillst, false, "", ""))
            {
                // Removes the static "Exchange" tab and any earlier tab for this exchange, then
                // appends the new one. A repeated refresh therefore replaces an exchange's tab
                // instead of adding a second copy.
                for (int i = 0; i < TabImportPcMargin.Items.Count; i++)
                {
                    // Every outer item is cast directly to DXTabItem before its header is
                    // compared.
                    if (((DXTabItem)TabImportPcMargin.Items[i]).Header.ToString().Trim() == "Exchange" || ((DXTabItem)TabImportPcMargin.Items[i]).Header.ToString().Trim() == "Exchange - " + e.UserState.ToString())
                        TabImportPcMargin.Items.RemoveAt(i);
                }
                TabImportPcMargin.Items.Add(GridColumnGenerator(e.UserState.ToString(), PcMarginDetaillst));
                this.CsvFileName = e.CsvFileName;
            }
        }
        #endregion

        #region MyRegion
        /// <summary>
        /// Column editability follows the focused row. An unticked row can have its options edited,
        /// while a ticked row locks everything except the exchange column. Because AllowEditing is
        /// set per column, the setting is recomputed each time focus moves.
        /// </summary>
        private void grdvwFileCriteria_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
            ModImportPcMargin row = e.NewRow as ModImportPcMargin;
            if (row == null) return;
            if (!row.NSelect)
            {
                grclExchange.AllowEditing = DefaultBoolean.True;
                grclExpDelimited.AllowEditing = DefaultBoolean.True;
                grclExtraSpanMargin.AllowEditing = DefaultBoolean.True;
                grclAppReverseMargin.AllowEditing = DefaultBoolean.True;
                grclMTMMargin.AllowEditing = grOnlyStoSpan.AllowEditing = DefaultBoolean.True;
            }
            else if (row.NSelect)
            {
                grclExchange.AllowEditing = DefaultBoolean.True;
                grclExpDelimited.AllowEditing = DefaultBoolean.False;
                grclExtraSpanMargin.AllowEditing = DefaultBoolean.False;
                grclAppReverseMargin.AllowEditing = DefaultBoolean.False;
                grclMTMMargin.AllowEditing = grOnlyStoSpan.AllowEditing = DefaultBoolean.False;
            }
        }

        /// <summary>
        /// Reacts only to NSelect edits. It reads the tick from the focused row through the grid
        /// and then applies the same lock or unlock as the focus handler, with grApplyreversemargin
        /// also included here.
        /// </summary>
        private void grdvwFileCriteria_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {

            if (e.Column == null) return;
            string Currentcolumn = e.Column.FieldName;
            if (Currentcolumn == null) return;
            switch (Currentcolumn)
            {
                case "NSelect":
                    if (Convert.ToBoolean(grdFileCriteria.GetCellValue(grdFileCriteria.View.FocusedRowHandle, grdFileCriteria.Columns["NSelect"])))
                    {
                        grclExpDelimited.AllowEditing = DefaultBoolean.False;
                        grclExtraSpanMargin.AllowEditing = DefaultBoolean.False;
                        grclAppReverseMargin.AllowEditing = DefaultBoolean.False;
                        grclMTMMargin.AllowEditing = grApplyreversemargin.AllowEditing = grOnlyStoSpan.AllowEditing = DefaultBoolean.False;
                    }
                    else
                    {
                        grclExpDelimited.AllowEditing = DefaultBoolean.True;
                        grclExtraSpanMargin.AllowEditing = DefaultBoolean.True;
                        grclAppReverseMargin.AllowEditing = DefaultBoolean.True;
                        grclMTMMargin.AllowEditing = grApplyreversemargin.AllowEditing = grOnlyStoSpan.AllowEditing = DefaultBoolean.True;
                    }
                    break;
            }
        }
        #endregion
    }
}
