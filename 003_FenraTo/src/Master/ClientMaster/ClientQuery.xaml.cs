/*
 * Lets a user tick client master fields in a selection grid, give each a condition and filter
 * values, narrow the scope by zone, region, branch, firm, client range, family range and opening
 * date, and send that selection to the master service, whose rows fill the LD details tab. The
 * constructor builds the grid and loads field definitions and firms asynchronously, and each check
 * box toggles its filter and fetches its list on first use. Refresh validates inputs and calls
 * getQueryDetailsAsync, and its handler builds result columns and appends extra result files one
 * at a time. The Option field decides between display and download.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using AppControls;
using Microsoft.Win32;
using System.IO;
using System.Data;
using Model;
using System.Windows;
using System.Windows.Input;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Editors;
using System.ComponentModel;
using System.Windows.Media;
using System.Windows.Controls;
using ServerSerialization;
using FenraTo.Master.ClientMaster;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using System.ServiceModel;
using FenraTo.MasterProxy;
using FenraTo.AddonProxy;

namespace FenraTo.Master.ClientMaster
{
    public partial class ClientQuery : BaseControl, IBaseControl
    {
        #region Variable Declaration
        /// <summary>
        /// Created anew by each layout save in btnSave_Click. Its upload-completed and error
        /// handlers are removed when they fire and again in Dispose, which also disposes it.
        /// </summary>
        private Uploader objUploader = null;
        /// <summary>
        /// Cached lookup lists for branch, region and zone. Each stays null until its check box is
        /// first unchecked and the service returns it. While a list is null, the matching uncheck
        /// handler fetches it again instead of enabling the editor.
        /// </summary>
        private List<GetBranchMaster> _BranchCode = null;
        private List<GetRegionMaster> _Regioncode = null;
        private List<GetZonalMaster> _ZonalMaster = null;
        private List<GetProductMaster> _ProductMaster = null;
        private List<getExchangemaster> _ExchangMaster = null;
        /// <summary>
        /// Set by btnRfrsh_Click to 1 when the zone (or region) editor is disabled, meaning the
        /// whole scope, and to 0 when its text is used as a filter. The query completion handler
        /// reads both values to decide which location columns to add and where the filter columns
        /// start.
        /// </summary>
        int lnEntireZone = 0;
        int lnEntireRegion = 0;
        /// <summary>
        /// The last filter texts sent to the service. An empty value appears as "All Zone", "All
        /// Region", "All Branch" or "All Firm" in the Excel heading.
        /// </summary>
        public string lcZoneFilter = string.Empty;
        public string lcRegionFilter = string.Empty;
        public string lcBranchFilter = string.Empty;
        public string lcFirmFilter = string.Empty;
        /// <summary>
        /// Comma-joined client codes read by btnBasic_ImportClick. The list goes with every later
        /// refresh until another import replaces it. A rejected file leaves it empty, because it is
        /// cleared before the first line is checked.
        /// </summary>
        private string ImportClientList = string.Empty;
        /// <summary>
        /// Each flag records whether its filter editor should be enabled. A Checked handler (whole
        /// scope) sets it false, and an Unchecked handler sets it true. CheckEditClick reapplies
        /// the flags after ControlDisable has switched everything off for a running query. Only the
        /// firm flag starts true.
        /// </summary>
        private bool chkZoneFlag = false;
        private bool chkFirmFlag = true;
        private bool chkBranchFlag = false;
        private bool chkRegionFlag = false;
        private bool chkClientFlag = false;
        private bool chkActDateFlag = false;
        private bool chkFamilyFlag = false;
        private bool _Shift = false;
        private string grdHeader = string.Empty;
        private string lo_TelnoFen = null;
        /// <summary>
        /// Holds "Refresh", "Save" or "Export", set by the toolbar callbacks before they call the
        /// matching handler. It is sent as an argument of getQueryDetailsAsync and chooses the
        /// branch taken in loWebSrv_getQueryDetailsCompleted.
        /// </summary>
        private string Option = string.Empty;

        /// <summary>
        /// Names of extra result files returned with a query. FillGridDataCall always requests the
        /// first name and the completion handler removes it, so the list works as a queue until it
        /// is empty.
        /// </summary>
        private List<string> FileList;
        /// <summary>
        /// Selection rows ticked at the last refresh. Their order fixes the order of the filter
        /// columns added to the LD grid, and each row's cDispName becomes a header.
        /// </summary>
        private List<GetClientQuery> mobj = new List<GetClientQuery>();
        /// <summary>
        /// Replaced by a new client from ServiceFactory on most calls. For that reason each
        /// completion handler removes itself from the instance that raised it.
        /// </summary>
        private MasterServiceClient loWebSrv = null;
        private AddonServiceClient _AddonProxy = null;
        /// <summary>
        /// Accumulates result rows. It is reset to an empty list at each refresh, then extended
        /// with the rows of every downloaded result file before being bound to the LD grid.
        /// </summary>
        private List<GetClientQueryDataDynamic> loCl_1 = new List<GetClientQueryDataDynamic>();
        private List<GetClientQueryDataDynamic_51_100> loCl_2 = null;
        private List<GetClientQueryDataDynamic_101_150> loCl_3 = null;
        private List<GetClientQueryDataDynamic_151_200> loCl_4 = null;
        private List<GetClientQueryDataDynamic_201_250> loCl_5 = null;
        private List<GetClientQueryDataDynamic_251_300> loCl_6 = null;
        private List<GetClientQueryDataDynamic_301_350> loCl_7 = null;
        private List<GetClientQueryDataDynamic_351_400> loCl_8 = null;
        private List<GetClientQueryDataDynamic_401_450> loCl_9 = null;
        private List<GetClientQueryDataDynamic_451_500> loCl_10 = null;
        private List<GetClientQueryDataDynamic> FinalClientQuery1 = null;
        private GetClientQueryDataDynamic loNewItem = null;
        private DownloadEngine DownloadEngine = null;
        /// <summary>
        /// Supplies Current_Url, the endpoint address given to the addon client in CheckRole.
        /// </summary>
        App app = (App)App.Current;
        /// <summary>
        /// Each row holds a description, a file dialog filter and an extension, in that order.
        /// </summary>
        private string[,] exportData = {
                    {"HTML Document","HTML Documents|*.html", "htm"},
                    {"XML Document","XML Documents|*.xml", "xml"},
                    {"Microsoft Excel 2007 Document","Microsoft Excel|*.xlsx", "xlsx"},
                    {"Microsoft Excel Document","Microsoft Excel|*.xls", "xls"},
                    {"RTF Document","RTF Files|*.rtf", "rtf"},
                    {"PDF Document","PDF Files|*.pdf", "pdf"},
                    {"MHT Document","MHT Files|*.mht", "mht"},
                    {"Text Document","Text Files|*.txt", "txt"}
                };
        #endregion Variable Declaration

        #region Constructor

        /// <summary>
        /// The order of calls matters. InitializeComponent must run before any control is touched.
        /// GridColumnGenerator must build the selection grid columns before FillDetails starts the
        /// load whose handler sets edit settings on Columns[2] and hides Columns[4].
        /// </summary>
        public ClientQuery()
        {
            InitializeComponent();
            ShortCutBind();
            _CurrActionControl = btnBasic;
            GridColumnGenerator();
            grVwFieldSelection.getDefaultStream();
            grVwLDDetails.getDefaultStream();
            FillDetails();
            // When the role reply arrives, CheckRole may switch Save off again, depending on the
            // first value returned.
            CheckRole();
            CrudNavigation();
            // The zone selection handler is kept detached until the zone list has been loaded;
            // loWebSrv_getClientQryIndDetCompleted attaches it in its "Zone" branch. Removing a
            // handler that is not attached does nothing, so this line is harmless either way.
            cbcZone.SelectedIndexChanged -= new RoutedEventHandler(cbcZone_SelectedIndexChanged);
            // Every tab change rebuilds the selection grid's columns through GridColumnGenerator.
            tabControl.SelectionChanged += new DevExpress.Xpf.Core.TabControlSelectionChangedEventHandler(tabControl_SelectionChanged);
        }
        #endregion

        #region Button Navigation Methods

        /// <summary>
        /// Creates the addon client on first use, points it at app.Current_Url, and asks for the
        /// AUDITOPERATIONS role details. The reply handler enables or disables Save from the first
        /// value returned, or shows the error instead.
        /// </summary>
        private void CheckRole()
        {
            if (_AddonProxy == null)
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                var loEndPoint = new System.ServiceModel.EndpointAddress(app.Current_Url);
                _AddonProxy.Endpoint.Address = loEndPoint;
            }
            // The handler removes itself when it fires, so repeated calls do not stack
            // subscriptions on the shared client.
            _AddonProxy.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            _AddonProxy.GetRolesDetailsAsync("AUDITOPERATIONS", "", "");
        }

        /// <summary>
        /// Binds the toolbar callbacks. Refresh and Export both run btnRfrsh_Click and differ only
        /// in the Option value it sends to the service, so one validation and request path serves
        /// both. Each callback reports true whatever happens inside.
        /// </summary>
        private void CrudNavigation()
        {
            btnBasic.RefreshFunc = () => { Option = "Refresh"; btnRfrsh_Click(null, null); return true; };
            btnBasic.SaveFunc = () => { Option = "Save"; btnSave_Click(null, null); return true; };
            btnBasic.ExportToExcelFunc = () => { btnBasic_ExcelClick(null, null); return true; };
            btnBasic.ImportFunc = () => { btnBasic_ImportClick(null, null); return true; };
            btnBasic.ExportFunc = () => { Option = "Export"; btnRfrsh_Click(null, null); return true; };
            btnBasic.InfoFunc = () => { InfoClick(); return true; };
        }

        /// <summary>
        /// Chooses the DataSelection overload by which lists are loaded. With both region and
        /// branch lists it also updates the branch lookup; with only regions it updates the region
        /// lookup; with no region list it does nothing. The logic is the same as in
        /// cbcZone_SelectedIndexChanged.
        /// </summary>
        private void CallZonRegBraSetting()
        {
            if (_Regioncode != null && _Regioncode.Count > 0 && _BranchCode != null && _BranchCode.Count > 0)
                DataSelection.cbcZoneSelectedValue(cbcZone, leRegion, _Regioncode, _BranchCode, leBranch, _ZonalMaster);
            else if (_Regioncode != null && _Regioncode.Count > 0)
                DataSelection.cbcZoneSelectedValue(cbcZone, leRegion, _Regioncode, _ZonalMaster);
        }

        #endregion Button Navigation Methods

        #region Button Enable / Disable

        /// <summary>
        /// Restores each filter editor's enabled state from its flag. TextEnable calls it after a
        /// query returns, because ControlDisable turned every editor off while the request ran. The
        /// client range, the family range and the two date pickers are switched in pairs.
        /// </summary>
        public void CheckEditClick()
        {
            try
            {
                if (chkZoneFlag == true)
                {
                    cbcZone.IsEnabled = true;
                }
                else
                {
                    cbcZone.IsEnabled = false;
                }

                if (chkBranchFlag == true)
                {
                    leBranch.IsEnabled = true;
                }
                else
                {
                    leBranch.IsEnabled = false;
                }

                if (chkRegionFlag == true)
                {
                    leRegion.IsEnabled = true;
                }
                else
                {
                    leRegion.IsEnabled = false;
                }

                if (chkClientFlag == true)
                {
                    ctxtFrom.IsEnabled = true;
                    ctxtTo.IsEnabled = true;
                }
                else
                {
                    ctxtFrom.IsEnabled = false;
                    ctxtTo.IsEnabled = false;
                }

                if (chkFamilyFlag == true)
                {
                    ctxtFromFamily.IsEnabled = true;
                    ctxtToFamily.IsEnabled = true;
                }
                else
                {
                    ctxtFromFamily.IsEnabled = false;
                    ctxtToFamily.IsEnabled = false;
                }

                if (chkFirmFlag == true)
                {
                    cbcFirm.IsEnabled = true;
                }
                else
                {
                    cbcFirm.IsEnabled = false;
                }

                if (chkActDateFlag == true)
                {
                    ddpFrom.IsEnabled = true;
                    ddpTo.IsEnabled = true;
                }
                else
                {
                    ddpFrom.IsEnabled = false;
                    ddpTo.IsEnabled = false;
                }

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Re-enables the four toolbar buttons that btnRfrsh_Click switches off at the start of a
        /// query. It is called on completion and on each validation failure.
        /// </summary>
        public void ButtonEnable()
        {
            btnBasic.EnableButton(ButtonType.Save, true);
            btnBasic.EnableButton(ButtonType.Excel, true);
            btnBasic.EnableButton(ButtonType.Export, true);
            btnBasic.EnableButton(ButtonType.Import, true);
        }
        #endregion Button Enable / Disable

        #region Control Disable TextEnable

        /// <summary>
        /// Switches off every filter editor and every CheckEdit under lyoutCtrl whose name starts
        /// with "chk", so the criteria cannot change while a request runs. The firm combo is not
        /// touched here; btnRfrsh_Click disables it separately.
        /// </summary>
        private void ControlDisable()
        {
            try {
                leBranch.IsEnabled = false;
                cbcZone.IsEnabled = false;
                leRegion.IsEnabled = false;

                ctxtFromFamily.IsEnabled = ctxtFrom.IsEnabled = false;
                ctxtToFamily.IsEnabled = ctxtTo.IsEnabled = false;
                ddpFrom.IsEnabled = false;
                ddpTo.IsEnabled = false;

                foreach (CheckEdit chkzone in GetChildren<CheckEdit>(lyoutCtrl))
                {
                    // Unnamed boxes are skipped. A name shorter than three characters makes
                    // Substring throw; the catch then logs it, and the boxes not yet visited keep
                    // their state.
                    if (string.IsNullOrWhiteSpace(chkzone.Name)) continue;
                    if (chkzone.Name.Substring(0, 3) == "chk")
                    {
                        chkzone.IsEnabled = false;
                    }
                }
            }
            catch (Exception loex)
            {      
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(loex.Message, loex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }       
        }

        /// <summary>
        /// Undoes ControlDisable once a query has returned. Firm is enabled first and
        /// CheckEditClick then applies every flag, including the firm flag, so the order of these
        /// two steps decides the firm combo's final state.
        /// </summary>
        public void TextEnable()
        {
            try
            {
                cbcFirm.IsEnabled = true;
                CheckEditClick();
                //check box list enable set
                foreach (CheckEdit chkzone in GetChildren<CheckEdit>(lyoutCtrl))
                {
                    if (string.IsNullOrWhiteSpace(chkzone.Name)) continue;
                    if (chkzone.Name.Substring(0, 3) == "chk")
                    {
                        chkzone.IsEnabled = true;
                    }
                }

                //LookUpedit list enable set
                foreach (LookUpEdit lekk in GetChildren<LookUpEdit>(lyoutCtrl))
                {
                    if (string.IsNullOrWhiteSpace(lekk.Name)) continue;
                    // This pass runs after CheckEditClick. As a result, every lookup named with an
                    // "le" prefix ends up enabled regardless of its flag.
                    if (lekk.Name.Substring(0, 2) == "le")
                    {
                        lekk.IsEnabled = true;
                    }
                }

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Walks the visual tree depth-first and lazily, yielding a parent before its own
        /// descendants. The children of a match are still searched, so nested matches are returned
        /// too. Only elements already in the visual tree are found.
        /// </summary>
        public IEnumerable<T> GetChildren<T>(DependencyObject d) where T : DependencyObject
        {
            int count = VisualTreeHelper.GetChildrenCount(d);
            for (int i = 0; i < count; i++)
            {
                DependencyObject child = VisualTreeHelper.GetChild(d, i);
                if (child is T) yield return (T)child;
                foreach (T t in GetChildren<T>(child))
                    yield return t;
            }
        }

        #endregion

        #region Fill Controls

        /// <summary>
        /// Prepares the screen on load. It disables the criteria, shows the loading state, sets
        /// both date pickers to the company's financial year, and starts the asynchronous load of
        /// field definitions and firms for the company's country.
        /// </summary>
        protected void FillDetails()
        {
            try
            {
                ControlDisable();
                IsLoading = true;
                ddpFrom.IsEnabled = false;
                ddpTo.IsEnabled = false;
                // Both financial year strings must be in dd/MM/yyyy form. Any other form throws
                // here, and the catch logs it before the service call below is made, so the
                // selection grid is never filled.
                ddpFrom.EditValue = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                ddpTo.EditValue = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                loWebSrv = ServiceFactory.CreateMasterClient();
                // The completion handler fills the selection grid and the firm combo, clears the
                // loading state and attaches the grid editing handlers.
                loWebSrv.getClientQueryDetailsCompleted += new EventHandler<getClientQueryDetailsCompletedEventArgs>(loWebSrv_getClientQueryDetailsCompleted);
                loWebSrv.getClientQueryDetailsAsync(CurrentCompany.Countryname);

                // Focus is queued on the dispatcher so it runs after the control has been laid
                // out. The orange border marks chkZone as the starting control, matching
                // DefaultFocusableControl.
                if (chkZone != null)
                    Dispatcher.BeginInvoke(() =>
                    {
                        chkZone.Focus();
                    });

                chkZone.BorderBrush = new SolidColorBrush(Colors.Orange);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }




        #region FillGridData

        /// <summary>
        /// Copies the values of row RowId of list onto loNewItem by property name, using
        /// reflection. ClientCode is never copied, and properties that loNewItem lacks are ignored.
        /// A value whose string form is empty (null or "") is skipped, so a blank in the source
        /// never overwrites an existing value on the target.
        /// </summary>
        private void GetListDetails<T>(List<T> list, int RowId, ref GetClientQueryDataDynamic loNewItem)
        {
            System.Reflection.PropertyInfo[] loProperties = typeof(T).GetProperties();
            foreach (var item in loProperties)
            {
                if (item.Name != "ClientCode")
                {
                    System.Reflection.PropertyInfo loCurrentFieldPropertyInfo = loNewItem.GetType().GetProperty(item.Name);
                    if (loCurrentFieldPropertyInfo != null)
                        if (Convert.ToString(item.GetValue(list[RowId], null)) != "")
                            loCurrentFieldPropertyInfo.SetValue(loNewItem, item.GetValue(list[RowId], null), null);
                }
            }
        }


        /// <summary>
        /// Decompresses the first container's ListItem into zip parts, deserializes them as
        /// Protobuf rows into loCl_1 and binds the LD grid. On any failure, including an empty
        /// container list, it logs and returns null, leaving the grid as it was.
        /// </summary>
        private List<GetClientQueryDataDynamic> FillGetClientQueryData_1(List<ListContainer> loListContainer)
        {
            try
            {
                loCl_1 = DeCompressor.DeSerializeLarge<GetClientQueryDataDynamic>(DeCompressor.Execute<List<clsZipFile>>(loListContainer[0].ListItem,""), true, "Protobuf");
                grConLDDetails.ItemsSource = loCl_1;              
                return loCl_1;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name.ToString());
                return null;
            }
        }

        /// <summary>
        /// One step of a download loop with _AddonProxy_FiletoClszipCompleted. While FileList holds
        /// names, it asks for the first one; the completion appends its rows, removes that name and
        /// calls back here. When the list is empty, loCl_1 is bound and loading ends. Example:
        /// three names give three round trips, then one bind.
        /// </summary>
        private void FillGridDataCall()
        {
            IsLoading = true;
            if (FileList != null && FileList.Count > 0)
            {
                // Subscribed once per step and removed by the handler when it fires, so only one
                // subscription exists at a time.
                _AddonProxy.FiletoClszipCompleted += new EventHandler<FiletoClszipCompletedEventArgs>(_AddonProxy_FiletoClszipCompleted);
                _AddonProxy.FiletoClszipAsync(FileList[0]);
            }
            else
            {
                IsLoading = false;
                grConLDDetails.ItemsSource = loCl_1;
            }

        }

        #endregion

        #region Grid Column Generation

        /// <summary>
        /// Builds the selection grid's eight columns from parallel pipe-separated strings, where
        /// position n of every string describes column n. For instance, the third entries give
        /// header "Condition", property Ccondition, width 100 and type "C". Other handlers address
        /// columns by index: 2 is Ccondition, 3 CFilterValue, 4 CFieldname, 6 CEndcondition and 7
        /// CEndFilterValue. Reordering these strings breaks those handlers.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                SearchBox loNewGridAdd = new SearchBox();
                string lcHeader = string.Empty;
                string lcWidth = string.Empty;
                string lcPropName = string.Empty;
                string lcDataType = string.Empty;
                string lcReadOnly = string.Empty; ;
                string lcVisible = string.Empty;
                int lni = tabControl.SelectedIndex;
                lcHeader = "Select|Column Name|Condition|Filter Value|FieldName|Table Name|End Condition|End Filter Value";
                lcWidth = "120|200|100|200|200|100|100|200";
                lcPropName = "NSelect|cDispName|Ccondition|CFilterValue|CFieldname|cTablename|CEndcondition|CEndFilterValue";
                lcDataType = "K|C|C|C|C|C|C|C";
                // FieldName and Table Name are built hidden; the other six columns are shown.
                lcVisible = "Y|Y|Y|Y|N|N|Y|Y";
                lcReadOnly = "N|N|N|N|N|N|N|N";
                loNewGridAdd.Generate(lcHeader, lcPropName, lcVisible, lcWidth, lcDataType, lcReadOnly, grConFieldSelection);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion Grid Column Generation

        #endregion Fill Dropmaster, Controls

        #region Operation Miscellaneous

        /// <summary>
        /// Handles a message box result. No just clears the loading state. Ok, while the LD details
        /// tab (index 1) is selected and the grid has more than two columns, opens a landscape
        /// print preview of that grid as a new tab. With two columns or fewer it reports that no
        /// details exist. Other results, or Ok on another tab, change nothing.
        /// </summary>
        private void msgBox_GetResult(ErrorWindow.Result result)
        {
            if (result == ErrorWindow.Result.No)
            {
                IsLoading = false;
                return;
            }
            else if (result == ErrorWindow.Result.Ok)
            {
                lo_TelnoFen = CurrentCompany.Telnofen;
                string lo_CompanyAddress = CurrentCompany.address1;
                if (tabControl.SelectedIndex == 1)
                {
                    if (grConLDDetails.Columns.Count > 2)
                    {
                        // The preview is built from the grid's table view. PrintAutoWidth is
                        // turned off so columns print at their own widths instead of being
                        // squeezed to the page.
                        DevExpress.Xpf.Printing.PrintableControlLink link1 = new DevExpress.Xpf.Printing.PrintableControlLink(grConLDDetails.View as TableView);
                        DevExpress.Xpf.Printing.LinkPreviewModel model = new DevExpress.Xpf.Printing.LinkPreviewModel(link1);

                        DevExpress.Xpf.Printing.DocumentPreview pre = new DevExpress.Xpf.Printing.DocumentPreview();
                        (grConLDDetails.View as TableView).PrintAutoWidth = false;

                        string lo_ReportHeading = "CLIENT QUERY DETAILS - (LD)";
                        string lo_ReportHeading1 = "";


                        pre.Model = model;
                        pre.Width = grConLDDetails.ActualWidth;
                        link1.ReportHeaderTemplate = ClientLevelCustomReport.CreateNewReportHeaderTemplate(1, lo_ReportHeading, lo_TelnoFen, lo_CompanyAddress, lo_ReportHeading1);
                        link1.Margins.Left = 60;
                        link1.Margins.Right = 60;
                        link1.Margins.Top = 10;
                        link1.Margins.Bottom = 10;
                        // A custom 850 by 1500 paper size in landscape, with 60-unit side margins
                        // and 10-unit top and bottom margins, gives wide result grids room across
                        // the page.
                        link1.PaperKind = System.Drawing.Printing.PaperKind.LegalExtra;
                        link1.CustomPaperSize = new System.Drawing.Size(850, 1500);
                        link1.Landscape = true;
                        AddTabItem(pre, "CLIENT QUERY DETAILS");
                        this.IsLoading = false;
                    }
                    else
                    {
                        IsLoading = false; MessageHelper.Show("No Details Exists for the Tab Selected ");
                    }
                }
            }
        }

        /// <summary>
        /// Shortcut Keys Information to be called.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Fills the shortcut help grid shown by InfoClick. The Refresh row is the only one
        /// carrying the AUDITOPERATIONS role name in STr4. Keys "1" and "2" are listed for the
        /// selection and LD details tabs.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> llsLds = new List<tbllds>();
            llsLds.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data", STr4 = "AUDITOPERATIONS" });
            llsLds.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            llsLds.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data" });
            llsLds.Add(new tbllds { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export Data" });
            llsLds.Add(new tbllds { STr1 = "Tab Select", STr2 = "1", STr3 = "Selection Tab" });
            llsLds.Add(new tbllds { STr1 = "Tab Select", STr2 = "2", STr3 = "LD Details Tab" });
            ShortcutKeyInfo.FillGrid(llsLds, false);
        }


        #endregion

        #region Excel,Save,Refresh,Import methods

        /// <summary>
        /// Exports the LD grid to Excel with a heading built from the last filters. Sections of the
        /// heading are joined with "|" and items within a section with " -:- ". Example: with no
        /// zone, region "NORTH", no branch, firm "1" and the date, client and family filters off,
        /// the heading is "Client Query Details|Zone :All Zone -:- Region :NORTH -:- Branch :All
        /// Branch -:- Family : -:- Firm :1|".
        /// </summary>
        private void btnBasic_ExcelClick(object sender, AppControls.BasicButtonArgs e)
        {
            try
            {
                // Records the Excel action in the option history under the value 1396, on a
                // freshly created addon client.
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                _AddonProxy.OptionHistoryAsync("Masters", "Masters - Client Master Field Query - Excel Click", 1396);
                GridControl grdExcel = grConLDDetails;
                string lcZone = lcZoneFilter == string.Empty ? "All Zone" : lcZoneFilter;
                string lcRegion = lcRegionFilter == string.Empty ? "All Region" : lcRegionFilter;
                string lcBranch = lcBranchFilter == string.Empty ? "All Branch" : lcBranchFilter;
                string lcFirm = lcFirmFilter == string.Empty ? "All Firm" : lcFirmFilter;
                // The date part ends with its own "|", so the client range, when present, becomes
                // a further section after it.
                string lcDate = chkActDateFlag == true ? "From Date : " + ddpFrom.DisplayText + " -:- To Date : " + ddpTo.DisplayText + "|" : "";
                string lcClientCode = chkClientFlag == true ? "Client From : " + ctxtFrom.Text + " -:- Client To : " + ctxtTo.Text : "";
                string lcFamilyCode = chkFamilyFlag == true ? "Family From : " + ctxtFromFamily.Text + " -:- Family To : " + ctxtToFamily.Text : "";
                string lo_ReportHeading1 = "Client Query Details|Zone :" + lcZone + " -:- Region :" + lcRegion + " -:- Branch :" + lcBranch + " -:- Family :" + lcFamilyCode + " -:- Firm :" + lcFirm + "|" + lcDate + lcClientCode;

                string lo_ReportHeading2 = "";
                string lo_ReportHeading3 = "";
              
                IsLoading = true;
                // Nothing is exported while the grid has no items source. A non-empty string
                // returned by ExportDataGrid is shown to the user as a message.
                if (grdExcel.ItemsSource != null)
                {
                    string lo_TelnoFen = CurrentCompany.Telnofen;
                    string lcVisFld = TalteTra.ExportToExcel.ExportDataGrid(grdExcel, "ClientQuery.xml", "Query Master", lo_ReportHeading1, lo_TelnoFen, lo_ReportHeading2, lo_ReportHeading3, AppResources.XLVersion, 0);
                    if (!string.IsNullOrWhiteSpace(lcVisFld))
                    {
                        MessageHelper.Show(lcVisFld, "Excel");
                    }
                    IsLoading = false;
                }
                else
                {
                    MessageHelper.Show("No records found for Export to Excel");
                    IsLoading = false;
                }
                grdExcel = null;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Ok saves the current selection grid as a layout, including ticks, conditions and filter
        /// values. The rows are compressed and uploaded as a uniquely named "ClQuery_" text file,
        /// and the upload handler then asks the service to save that file. No sends "DELETE"
        /// instead of a file name to remove the existing layout. Any other answer does nothing.
        /// </summary>
        private void btnSave_Click(object sender, AppControls.BasicButtonArgs e)
        {
            try
            {
                ErrorWindow.Result _result = MessageHelper.Show("(Y) Save Grid Layout (N) Delete existing Layout ", "Save / Cancel", MsgBoxBtnType.SaveCancel);
                if (_result == ErrorWindow.Result.Ok)
                {
                    List<GetClientQuery> lsObject = grConFieldSelection.ItemsSource as List<GetClientQuery>;
                    byte[] test = DeCompressor.ExecuteCompressInByte<List<GetClientQuery>>(lsObject);

                    // A new GUID in the name keeps separate saves from overwriting one another's
                    // upload.
                    string fileName = "ClQuery_" + Guid.NewGuid().ToString() + ".txt";
                    objUploader = new Uploader(fileName, test);
                    objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                    objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                    LoadingText = "Data Uploading Started";
                    objUploader.StartUpload();

                }
                else if (_result == ErrorWindow.Result.No)
                {
                    loWebSrv = ServiceFactory.CreateMasterClient();
                    LoadingText = "Deleting Existing Layout";
                    loWebSrv.ClientQuerySaveAsync("DELETE");
                    loWebSrv.ClientQuerySaveCompleted += new EventHandler<AsyncCompletedEventArgs>(loWebSrv_ClientQuerySaveCompleted);
                }
            }
            catch (Exception ex)
            {
                ButtonEnable();
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        //called to refresh the gridview based on selection by the user.
        private void btnRfrsh_Click(object sender, AppControls.BasicButtonArgs e)
        {
            try
            {
                string lcFromFamily = string.Empty;
                string lcToFamily = string.Empty;

                // Each lnCopy value and lnValidDateRange starts at 1, which is sent when its
                // filter is off. The checks below set it to 0 when the matching editor is enabled
                // and its text is used.
                int lnCopyCmp = 1;
                int lnValidDateRange = 1;

                // The selection tab is brought forward first, so every early return below leaves
                // the user looking at the criteria.
                this.TabSelection.IsSelected = true;

                int lnCopyClnt = 1;
                int lnCopyRange = 1;

                string lcClientCodeFrom = string.Empty;
                string lcClientCodeTo = string.Empty;

                // Excel, Export and Import stay off until the query completes or a validation
                // fails; ButtonEnable turns them back on.
                btnBasic.EnableButton(ButtonType.Save, true);
                btnBasic.EnableButton(ButtonType.Excel, false);
                btnBasic.EnableButton(ButtonType.Export, false);
                btnBasic.EnableButton(ButtonType.Import, false);

                // CommitEditing writes any cell still being edited back into its row, so a tick
                // made just before Refresh is counted when NSelect is read below.
                grConFieldSelection.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                grVwFieldSelection.CommitEditing();

                var gridData = grConFieldSelection.ItemsSource as List<GetClientQuery>;
                // With no rows bound, or with a source that is not a List of GetClientQuery, the
                // method returns without a message.
                if (gridData == null || gridData.Count() == 0) return;

                // mobj is rebuilt from the ticked rows in list order, and that order becomes the
                // column order of the result.
                var SelectedData = gridData.Where(j => j.NSelect == true);
                mobj = new List<GetClientQuery>();
                mobj.AddRange(SelectedData.ToList());

                // Every validation failure takes the same four steps: it shows a message, locks
                // the tick column, clears loading and re-enables the buttons. This leaves the
                // screen ready for another try.
                if (mobj.Count == 0)
                {
                    MessageHelper.Show("You have not selected any filter criteria");
                    grConFieldSelection.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    IsLoading = false;
                    ButtonEnable();
                    return;
                }

                if (ddpFrom.DisplayText == "" || ddpTo.DisplayText == "")
                {
                    MessageHelper.Show("Start or End Date should not be blank");
                    grConFieldSelection.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    IsLoading = false;
                    ButtonEnable();
                    return;
                }

                // The displayed dates go through Helper.year4Dig and are then parsed strictly as
                // dd/MM/yyyy. Text that still does not match throws, and the catch re-enables the
                // buttons and logs it.
                DateTime ldFromDate = DateTime.ParseExact(Helper.year4Dig(ddpFrom.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                DateTime ldToDate = DateTime.ParseExact(Helper.year4Dig(ddpTo.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                // A negative day difference means the end date is earlier than the start date;
                // equal dates pass.
                if ((ldToDate - ldFromDate).Days < 0)
                {
                    MessageHelper.Show("From Date cannot be greater than To Date");
                    grConFieldSelection.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    IsLoading = false;
                    ButtonEnable();
                    return;
                }

                // Compares the client codes as culture-aware strings, not numbers. For example,
                // "A100" against "A099" compares greater, so that pair is rejected. The check runs
                // even when the client filter is off, where both boxes hold a single space and
                // compare equal.
                if (string.Compare(ctxtFrom.Text, ctxtTo.Text) > 0)
                {
                    MessageHelper.Show("End Client Code Should be greater than Start Client Code");
                    grConFieldSelection.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    IsLoading = false;
                    ButtonEnable();
                    Dispatcher.BeginInvoke(() =>
                    {
                        ctxtTo.Focus();
                    });
                    return;
                }

                if (ddpFrom.IsEnabled = ddpTo.IsEnabled) lnValidDateRange = 0;

                // A disabled zone editor means the whole zone scope: lnEntireZone is 1 and no zone
                // text is sent. An enabled one sends its text with lnEntireZone 0. The region
                // block below follows the same rule.
                if (cbcZone.IsEnabled == false)
                {
                    lnEntireZone = 1;
                    lcZoneFilter = string.Empty;
                }
                else if (cbcZone.IsEnabled == true)
                {
                    lnEntireZone = 0;
                    lcZoneFilter = cbcZone.Text;
                }

                if (leRegion.IsEnabled == false)
                {
                    lnEntireRegion = 1;
                    lcRegionFilter = string.Empty;
                }
                else if (leRegion.IsEnabled == true)
                {
                    lnEntireRegion = 0;
                    lcRegionFilter = leRegion.Text;
                }

                // The branch text and lnCopyCmp change only when the branch editor is enabled.
                // Otherwise lcBranchFilter keeps whatever value an earlier refresh left in it, and
                // lnCopyCmp stays 1.
                if (leBranch.IsEnabled == true)
                {
                    lnCopyCmp = 0;
                    lcBranchFilter = leBranch.Text;
                }

                // The client range is sent only when both boxes are enabled. & evaluates both
                // sides, but gives the same result as && here.
                if ((ctxtFrom.IsEnabled == true) & (ctxtTo.IsEnabled == true))
                {
                    lnCopyClnt = 0;
                    lcClientCodeFrom = ctxtFrom.Text;
                    lcClientCodeTo = ctxtTo.Text;
                }

                if ((ctxtFromFamily.IsEnabled == true) & (ctxtToFamily.IsEnabled == true))
                {
                    lnCopyRange = 0;
                    lcFromFamily = ctxtFromFamily.Text;
                    lcToFamily = ctxtToFamily.Text;
                }

                // The firm text is sent on every refresh, whether or not the firm editor is
                // enabled.
                lcFirmFilter = cbcFirm.Text;

                // From here the criteria stay locked until loWebSrv_getQueryDetailsCompleted calls
                // TextEnable.
                IsLoading = true;
                ControlDisable();
                cbcFirm.IsEnabled = false;
                loWebSrv = ServiceFactory.CreateMasterClient();
                // The selected rows, with their conditions and filter values, are serialized and
                // compressed into the byte array passed as the service's first argument.
                byte[] bData = ServerSerialization.Client.Serialize(mobj);
                byte[] CompStream = DeCompressor.GetCompressedByteArray(bData);
                // Clearing loCl_1 keeps rows of the previous query out of the pages appended after
                // this one.
                loCl_1 = new List<GetClientQueryDataDynamic>();
                loWebSrv.getQueryDetailsCompleted += new EventHandler<getQueryDetailsCompletedEventArgs>(loWebSrv_getQueryDetailsCompleted);
                // The arguments are positional and must stay in the order of the service method.
                // ImportClientList, Option and the family range travel with every request, even
                // when empty.
                loWebSrv.getQueryDetailsAsync(CompStream, lnCopyCmp, lcBranchFilter, lnCopyClnt, lcClientCodeFrom, lcClientCodeTo, lcFirmFilter, lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter, ImportClientList, lnValidDateRange, ldFromDate, ldToDate, Option, lnCopyRange, lcFromFamily, lcToFamily);
            }
            catch (Exception ex)
            {
                ButtonEnable();
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Imports a list of client codes from a CSV or text file.
        /// </summary>        
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnBasic_ImportClick(object sender, AppControls.BasicButtonArgs e)
        {
            try
            {
                // Nothing happens unless the user answers Yes.
                ErrorWindow.Result _result = MessageHelper.Show("Would you like to Download File ?", "File Download", MsgBoxBtnType.YesNo);
                if (_result == ErrorWindow.Result.Yes)
                {
                    OpenFileDialog objFileDialog = new OpenFileDialog();
                    objFileDialog.Multiselect = false;
                    objFileDialog.Filter = "CSV files (*.csv)|*.csv|txt files (*.txt)|*.txt";

                    if ((bool)objFileDialog.ShowDialog())
                    {
                        Stream m_FileStream;
                        StreamReader objStreamReader;
                        string m_Data;
                        //read the uploaded text file
                        m_FileStream = objFileDialog.OpenFile();
                        objStreamReader = new StreamReader(m_FileStream);

                        m_Data = string.Empty;
                        ImportClientList = string.Empty;
                        string lcStreamRead = string.Empty;
                        lcStreamRead = objStreamReader.ReadLine();
                        // A non-blank first line longer than 15 characters rejects the whole file
                        // with a message. ImportClientList is already empty at that point.
                        if (!string.IsNullOrWhiteSpace(lcStreamRead) && lcStreamRead.Length > 15)
                        {
                            MessageHelper.Show("This is not a valid CSV file");
                            return;
                        }
                        // Lines are joined with commas until the first blank line or the end of
                        // the file, and the final comma is removed. Example: lines "C001" and
                        // "C002" followed by a blank line give "C001,C002". An empty file gives a
                        // single comma here, and so an empty list.
                        do
                        {
                            m_Data = m_Data + lcStreamRead + ",";
                            lcStreamRead = objStreamReader.ReadLine();
                        }
                        while (lcStreamRead != null && !string.IsNullOrWhiteSpace(lcStreamRead));
                        if (m_Data.Length > 0)
                        {
                            ImportClientList = m_Data.Substring(0, m_Data.Length - 1);
                            
                        }
                        // The codes are only stored here; they take effect with the next Refresh
                        // or Export request.
                        MessageHelper.Show("File Imported Sucessfully");
                    }
                }

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Check and Search Op

        /// <summary>
        /// Attached only after the zone list has arrived. It uses the same overload choice as
        /// CallZonRegBraSetting: with both lists loaded it updates the region and branch lookups,
        /// and with regions alone it updates the region lookup.
        /// </summary>
        private void cbcZone_SelectedIndexChanged(object sender, System.Windows.RoutedEventArgs e)
        {
            try
            {
                if (_Regioncode != null && _Regioncode.Count > 0 && _BranchCode != null && _BranchCode.Count > 0)
                    DataSelection.cbcZoneSelectedValue(cbcZone, leRegion, _Regioncode, _BranchCode, leBranch, _ZonalMaster);
                else if (_Regioncode != null && _Regioncode.Count > 0)
                    DataSelection.cbcZoneSelectedValue(cbcZone, leRegion, _Regioncode, _ZonalMaster);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Unticks only the rows currently visible in the grid, for example after filtering, and
        /// leaves hidden rows as they were. Example: with rows A, B and C ticked and a filter
        /// showing A and B, only C stays ticked. Rebinding through null forces the grid to redraw,
        /// since the list instance does not change.
        /// </summary>
        private void chkSelectAll_Unchecked(object sender, System.Windows.RoutedEventArgs e)
        {
            var chkclientQueryList = grConFieldSelection.ItemsSource as List<GetClientQuery>;

            if (chkclientQueryList != null)
            {
                List<GetClientQuery> chkclientqueryTemp = new List<GetClientQuery>();
                
                for (int i = 0; i < grConFieldSelection.VisibleRowCount; i++)
                {
                    GetClientQuery cltmptemp = grConFieldSelection.GetRow(i) as GetClientQuery;
                    chkclientqueryTemp.Add(cltmptemp);
                }


                chkclientQueryList.Select(x => x).ToList().ForEach(y => y.NSelect = (!chkclientqueryTemp.Contains(y) && y.NSelect));

                grConFieldSelection.ItemsSource = null;
                grConFieldSelection.ItemsSource = chkclientQueryList;
            }
        }

        /// <summary>
        /// Ticks every visible row and leaves hidden rows unchanged, so a hidden unticked row stays
        /// unticked.
        /// </summary>
        private void chkSelectAll_Checked(object sender, System.Windows.RoutedEventArgs e)
        {
            var chkclientQueryList = grConFieldSelection.ItemsSource as List<GetClientQuery>;

            if (chkclientQueryList != null)
            {
                List<GetClientQuery> chkclientqueryTemp = new List<GetClientQuery>();
                for (int i = 0; i < grConFieldSelection.VisibleRowCount; i++)
                {
                    GetClientQuery cltmptemp = grConFieldSelection.GetRow(i) as GetClientQuery;
                    chkclientqueryTemp.Add(cltmptemp);
                }


                chkclientQueryList.Select(x => x).ToList().ForEach(y => y.NSelect = (chkclientqueryTemp.Contains(y) || y.NSelect));

                grConFieldSelection.ItemsSource = null;
                grConFieldSelection.ItemsSource = chkclientQueryList;
            }
        }

        /// <summary>
        /// A checked family box means no family filter. Both boxes get a single space and are
        /// disabled, and the flag is cleared so CheckEditClick keeps them off. Unchecking enables
        /// them for a range.
        /// </summary>
        private void chkFamily_Checked(object sender, System.Windows.RoutedEventArgs e)
        {
            ctxtFromFamily.Text = " ";
            ctxtToFamily.Text = " ";
            ctxtFromFamily.IsEnabled = false;
            ctxtToFamily.IsEnabled = false;
            chkFamilyFlag = false;
        }

        private void chkFamily_Unchecked(object sender, System.Windows.RoutedEventArgs e)
        {
            ctxtFromFamily.IsEnabled = true;
            ctxtToFamily.IsEnabled = true;
            chkFamilyFlag = true;
        }

        /// <summary>
        /// After a region choice, DataSelection narrows the branch lookup, but only once the branch
        /// list has been loaded.
        /// </summary>
        private void leRegion_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                if (_BranchCode != null && _BranchCode.Count > 0)
                    DataSelection.leRegionPopupClosed(leBranch, leRegion, _BranchCode, _Regioncode);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// A checked zone box selects every zone and locks the editor, so a refresh sends the whole
        /// zone scope.
        /// </summary>
        private void chkZone_Checked(object sender, System.Windows.RoutedEventArgs e)
        {
            try
            {
                cbcZone.IsEnabled = false;
                chkZoneFlag = false;
                cbcZone.SelectAllItems();
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }


        }
        /// <summary>
        /// The first uncheck fetches the zone list, and only the completion handler enables the
        /// editor. If that call fails, the editor stays disabled and a later uncheck tries again.
        /// Once the list is cached, unchecking simply enables the editor. Nothing happens while the
        /// screen is closing.
        /// </summary>
        private void chkZone_Unchecked(object sender, System.Windows.RoutedEventArgs e)
        {
            try
            {
                if (isClosing) return;
                if (_ZonalMaster == null || _ZonalMaster.Count() == 0)
                {
                    loWebSrv = ServiceFactory.CreateMasterClient();
                    loWebSrv.getClientQryIndDetCompleted += new EventHandler<getClientQryIndDetCompletedEventArgs>(loWebSrv_getClientQryIndDetCompleted);
                    // The second argument comes back as e.UserState. The completion handler
                    // branches on exactly "Zone", "Region" or "Branch".
                    loWebSrv.getClientQryIndDetAsync("Zone", "Zone");

                    IsLoading = true;
                }
                else
                {
                    cbcZone.IsEnabled = true;
                    chkZoneFlag = true;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Checking Region locks the region editor and clears NSelect on each region item. It then
        /// rebuilds the branch lookup from every branch whose CROCODE matches one of the regions
        /// and sets the lookup's text to the first branch found. Nothing is rebuilt while the
        /// branch list is not loaded.
        /// </summary>
        private void chkRegion_Checked(object sender, System.Windows.RoutedEventArgs e)
        {
            try
            {
                leRegion.IsEnabled = false;
                chkRegionFlag = false;
                if (_BranchCode != null)
                {
                    var Object = leRegion.ItemsSource;
                    if (!string.IsNullOrWhiteSpace(Object.ToString()))
                    {
                        List<GetBranchMaster> branchMaster = new List<GetBranchMaster>();
                        // The branch source is reassigned on each pass, but branchMaster keeps
                        // growing, so the final assignment holds branches for all regions.
                        // Example: region R1 with two branches and region R2 with one end with
                        // three branches, and the text shows R1's first branch.
                        foreach (var items in Object as IEnumerable<GetRegionMaster>)
                        {
                            items.NSelect = false;
                            var leRegionSelectedItem = items;
                            branchMaster.AddRange(_BranchCode.Where(obj => obj.CROCODE == leRegionSelectedItem.CROCODE).ToList());
                            leBranch.ItemsSource = branchMaster;
                            leBranch.Text = branchMaster.Count == 0 ? "" : branchMaster.FirstOrDefault().BRANCHCODE;
                        }
                        branchMaster = null;
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Follows the same lazy pattern as chkZone_Unchecked: it fetches the region list the first
        /// time, and otherwise enables the region lookup for editing. Focus is queued so it lands
        /// once the lookup can take it.
        /// </summary>
        private void chkRegion_Unchecked(object sender, System.Windows.RoutedEventArgs e)
        {
            if (isClosing) return;
            if (_Regioncode == null || _Regioncode.Count() == 0)
            {
                loWebSrv = ServiceFactory.CreateMasterClient();
                loWebSrv.getClientQryIndDetCompleted += new EventHandler<getClientQryIndDetCompletedEventArgs>(loWebSrv_getClientQryIndDetCompleted);
                loWebSrv.getClientQryIndDetAsync("Region", "Region");
                Dispatcher.BeginInvoke(() =>
                {
                    if (leRegion != null)
                        leRegion.Focus();
                });
                IsLoading = true;
            }
            else
            {
                leRegion.IsEnabled = true;
                leRegion.IsReadOnly = false;
                chkRegionFlag = true;
            }
        }

        /// <summary>
        /// A checked firm box selects every firm and locks the editor. Unchecking unlocks it and
        /// selects the first firm, replacing any earlier choice.
        /// </summary>
        private void chkFirm_Checked(object sender, System.Windows.RoutedEventArgs e)
        {
            cbcFirm.IsEnabled = false;
            cbcFirm.SelectAllItems();
            chkFirmFlag = false;
        }

        private void chkFirm_Unchecked(object sender, System.Windows.RoutedEventArgs e)
        {
            cbcFirm.IsEnabled = true;
            cbcFirm.SelectedIndex = 0;
            chkFirmFlag = true;
        }

        /// <summary>
        /// Space toggles the popup of a ComboBoxEdit; other keys pass through untouched.
        /// </summary>
        private void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            Control loBaseEdit = (Control)sender;
            if (e.Key == Key.Space)
            {
                if (loBaseEdit is DevExpress.Xpf.Editors.ComboBoxEdit)
                {
                    DevExpress.Xpf.Editors.ComboBoxEdit loComboBox = (DevExpress.Xpf.Editors.ComboBoxEdit)loBaseEdit;
                    if (loComboBox.IsPopupOpen) loComboBox.ClosePopup(); else loComboBox.ShowPopup();
                }

                if (loBaseEdit is DevExpress.Xpf.Editors.LookUpEditBase)
                {
                    DevExpress.Xpf.Editors.LookUpEditBase loComboBox = (DevExpress.Xpf.Editors.LookUpEditBase)loBaseEdit;
                    if (loComboBox.IsPopupOpen) loComboBox.ShowPopup(); else loComboBox.ClosePopup();
                }
            }
        }

        /// <summary>
        /// Lets DataSelection adjust the region lookup to the chosen branch.
        /// </summary>
        private void leBranch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                DataSelection.leBranchPopupClosed(leBranch, leRegion, _BranchCode);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// An empty zone choice is refused: the region and branch texts are cleared and focus
        /// returns to the zone combo. Otherwise DataSelection updates region and branch, but only
        /// when both lists are loaded. This handler is attached once the field definitions have
        /// loaded.
        /// </summary>
        private void cbcZone_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                if (cbcZone.Text == "")
                {
                    MessageHelper.Show("Please Select Zone");
                    leRegion.Text = "";
                    leBranch.Text = "";
                    cbcZone.Focus();
                }
                else
                {
                    if (_Regioncode != null && _Regioncode.Count > 0 && _BranchCode != null && _BranchCode.Count > 0)
                        DataSelection.cbcZone_PopupClosed(sender, e, leRegion, leBranch, cbcZone);

                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Passes the firm and zone combos, with the cached zone, product and exchange lists, to
        /// DataSelection, using null for two of its arguments.
        /// </summary>
        private void cbcFirm_SelectedIndexChanged(object sender, System.Windows.RoutedEventArgs e)
        {
            try
            {
                DataSelection.cbcFirmSelectedValue(cbcFirm, cbcZone, null, null, _ZonalMaster, _ProductMaster, _ExchangMaster);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Unsubscribes first, so this runs once per upload. Only the state text "Uploaded" counts
        /// as success, and the service is then asked to save the layout from the uploaded file
        /// name. Any other state ends loading with a message.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            try
            {
                if (Convert.ToString(e.ItemInfo.State) == "Uploaded")
                {
                    LoadingText = "Data Processing Started";
                    loWebSrv = ServiceFactory.CreateMasterClient();
                    loWebSrv.ClientQuerySaveAsync(e.ItemInfo.Name);
                    loWebSrv.ClientQuerySaveCompleted += new EventHandler<AsyncCompletedEventArgs>(loWebSrv_ClientQuerySaveCompleted);
                }
                else
                {
                    IsLoading = false;
                    IsLoading = false;
                    AppControls.MessageHelper.Show("File has not been uploaded");
                }
            }
            catch (Exception loex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loex.Message, loex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Ends loading, unsubscribes and shows the uploader's error text.
        /// </summary>
        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            IsLoading = false;
            IsLoading = false;
            objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            AppControls.MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// A checked branch box locks the branch lookup, and the cleared flag keeps it locked after
        /// a query.
        /// </summary>
        private void chkBranch_Checked(object sender, System.Windows.RoutedEventArgs e)
        {
            leBranch.IsEnabled = false;
            chkBranchFlag = false;
        }

        /// <summary>
        /// Fetches the branch list the first time and focuses the lookup; afterwards it simply
        /// unlocks the lookup. It is skipped while the screen is closing.
        /// </summary>
        private void chkBranch_Unchecked(object sender, System.Windows.RoutedEventArgs e)
        {
            if (isClosing) return;
            if (_BranchCode == null || _BranchCode.Count() == 0)
            {
                loWebSrv = ServiceFactory.CreateMasterClient();
                loWebSrv.getClientQryIndDetCompleted += new EventHandler<getClientQryIndDetCompletedEventArgs>(loWebSrv_getClientQryIndDetCompleted);
                loWebSrv.getClientQryIndDetAsync("Branch", "Branch");
                Dispatcher.BeginInvoke(() =>
                {
                    leBranch.Focus();
                });
                IsLoading = true;
            }
            else
            {
                leBranch.IsEnabled = true;
                leBranch.IsReadOnly = false;
                chkBranchFlag = true;
            }
        }

        /// <summary>
        /// A checked client box means every client. Both range boxes are disabled and hold a single
        /// space, which compares equal in the range check of btnRfrsh_Click.
        /// </summary>
        private void chkClient_Checked(object sender, System.Windows.RoutedEventArgs e)
        {
            ctxtFrom.Text = " ";
            ctxtTo.Text = " ";
            ctxtFrom.IsEnabled = false;
            ctxtTo.IsEnabled = false;
            chkClientFlag = false;
        }

        private void chkClient_Unchecked(object sender, System.Windows.RoutedEventArgs e)
        {
            ctxtFrom.IsEnabled = true;
            ctxtTo.IsEnabled = true;
            chkClientFlag = true;
        }

        /// <summary>
        /// A checked date box disables the date pickers. Their values are still parsed and sent by
        /// btnRfrsh_Click.
        /// </summary>
        private void chkActDate_Checked(object sender, System.Windows.RoutedEventArgs e)
        {
            ddpFrom.IsEnabled = false;
            ddpTo.IsEnabled = false;
            chkActDateFlag = false;
        }

        private void chkActDate_Unchecked(object sender, System.Windows.RoutedEventArgs e)
        {
            ddpFrom.IsEnabled = true;
            ddpTo.IsEnabled = true;
            chkActDateFlag = true;
        }

        /// <summary>
        /// Grid colummn generation should happen when tab is changed.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void tabControl_SelectionChanged(object sender, DevExpress.Xpf.Core.TabControlSelectionChangedEventArgs e)
        {
            GridColumnGenerator();
        }
        /// <summary>
        /// When a one-sided operator is chosen for a ticked row, the end condition is limited to
        /// its opposite: "&gt;=" offers "&lt;=", "&gt;" offers "&lt;", "&lt;=" offers "&gt;=" and
        /// "&lt;" offers "&gt;". The end columns 6 and 7 are then locked. Any other operator, such
        /// as "=" or "Like", unlocks them.
        /// </summary>
        private void grVwFieldSelection_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            try
            {
                List<GetClientQuery> loClntQry = new List<GetClientQuery>();
                bool lbSelect = Convert.ToBoolean(grConFieldSelection.GetCellValue(e.RowHandle, "NSelect"));
                if (e.Column.FieldName == "Ccondition" && lbSelect == true)
                {
                    if (e.Value.ToString() == ">=" || e.Value.ToString() == ">" || e.Value.ToString() == "<=" || e.Value.ToString() == "<")
                    {
                        if (e.Value.ToString() == ">=")
                            loClntQry.Add(new GetClientQuery { CEndcondition = "<=" });
                        if (e.Value.ToString() == ">")
                            loClntQry.Add(new GetClientQuery { CEndcondition = "<" });
                        if (e.Value.ToString() == "<=")
                            loClntQry.Add(new GetClientQuery { CEndcondition = ">=" });
                        if (e.Value.ToString() == "<")
                            loClntQry.Add(new GetClientQuery { CEndcondition = ">" });

                        // The end-condition editor is replaced only when the selected row has no
                        // end condition yet. The column-level settings and locks apply to every
                        // row, not only this one.
                        if ((grConFieldSelection.SelectedItem as GetClientQuery).CEndcondition == "")
                        {
                            ComboBoxEditSettings cmbSettings = new ComboBoxEditSettings();
                            cmbSettings.DisplayMember = "CEndcondition";
                            cmbSettings.ValueMember = "CEndcondition";
                            cmbSettings.ItemsSource = loClntQry;
                            cmbSettings.AutoComplete = true;
                            grConFieldSelection.Columns[6].EditSettings = cmbSettings;
                        }
                        grConFieldSelection.Columns[6].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        grConFieldSelection.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }
                    else
                    {
                        grConFieldSelection.Columns[6].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grConFieldSelection.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    }
                }

                else if (e.Column.FieldName == "NSelect" && Convert.ToBoolean(e.Value) == false)
                {
                    // Unticking a row clears its condition, filter value, end condition and end
                    // filter value, so stale criteria are not sent with a later request.
                    grConFieldSelection.SetCellValue(e.RowHandle, "CEndcondition", string.Empty);
                    grConFieldSelection.SetCellValue(e.RowHandle, "Ccondition", string.Empty);
                    grConFieldSelection.SetCellValue(e.RowHandle, "CFilterValue", string.Empty);
                    grConFieldSelection.SetCellValue(e.RowHandle, "CEndFilterValue", string.Empty);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Runs before a cell editor opens. Special rows with negative handles are left alone. When
        /// the name or a condition field of an unticked row is about to be edited, that row's four
        /// condition values are blanked.
        /// </summary>
        private void grVwFieldSelection_ShowingEditor(object sender, DevExpress.Xpf.Grid.ShowingEditorEventArgs e)
        {
            try
            {
                //Coded for Filter column's Editors
                if (e.RowHandle < 0) return;
                if (e.Column.FieldName == "cDispName" || e.Column.FieldName == "Ccondition" || e.Column.FieldName == "CFilterValue" || e.Column.FieldName == "CEndcondition" || e.Column.FieldName == "CEndFilterValue")
                {
                    bool lbSelectedChk = Convert.ToBoolean(grConFieldSelection.GetCellValue(e.RowHandle, "NSelect"));
                    if (lbSelectedChk == false)
                    {
                        e.Cancel = true;

                        grConFieldSelection.SetCellValue(e.RowHandle, "Ccondition", "");
                        grConFieldSelection.SetCellValue(e.RowHandle, "CFilterValue", "");
                        grConFieldSelection.SetCellValue(e.RowHandle, "CEndcondition", "");
                        grConFieldSelection.SetCellValue(e.RowHandle, "CEndFilterValue", "");
                    }
                }

                e.Cancel = false;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Reacts after a tick changes. The focused row's NSelect converts to 1 when ticked, and
        /// the condition and filter value columns (2 and 3) are then locked. Otherwise that row's
        /// condition fields are cleared and both columns are unlocked.
        /// </summary>
        private void grVwFieldSelection_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            try
            {

                if (e.Column.FieldName == "NSelect")
                {
                    int lnChk = Convert.ToInt32(grConFieldSelection.GetCellValue(grConFieldSelection.View.FocusedRowHandle, grConFieldSelection.Columns["NSelect"]));
                    if (lnChk == 1)
                    {
                        grConFieldSelection.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        grConFieldSelection.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }
                    else
                    {
                        grConFieldSelection.SetCellValue(e.RowHandle, "Ccondition", "");
                        grConFieldSelection.SetCellValue(e.RowHandle, "CFilterValue", "");
                        grConFieldSelection.SetCellValue(e.RowHandle, "CEndcondition", "");
                        grConFieldSelection.SetCellValue(e.RowHandle, "CEndFilterValue", "");
                        grConFieldSelection.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grConFieldSelection.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #region Download Completed
        /// <summary>
        /// Unsubscribes and ends loading. If the user picks the Save result, DeCompressor opens the
        /// downloaded zip.
        /// </summary>
        void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            this.DownloadEngine.DownloadFileCompleted -= new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
            this.IsLoading = false;
            ErrorWindow.Result _result = MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.don);
            if (_result == ErrorWindow.Result.Save) DeCompressor.UnZipFileOpen(DownloadFile);
        }

        #endregion

        #endregion

        #region Service Events
        /// <summary>
        /// Removes itself, then either shows the error or sets the Save button from the first value
        /// of the role reply, converted to a Boolean. An empty reply leaves Save as it is.
        /// </summary>
        private void _AddonProxy_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
                btnBasic.EnableButton(ButtonType.Save, Convert.ToBoolean(e.Result[0]));
        }
        /// <summary>
        /// Shared by the save and delete paths, so both end with the same upload message when
        /// ErrorHandle reports success.
        /// </summary>
        void loWebSrv_ClientQuerySaveCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "Error Message", null, ""))
                MessageHelper.Show("File UpLoaded Sucessfully");

        }
        /// <summary>
        /// Handles a query reply in one of four ways. A DataTable with rows is bound directly.
        /// Otherwise, a decodable container list makes the grid rebuild its columns and fetch any
        /// result files. An export reply offers the zipped result for download. Anything else,
        /// including an error, clears the LD grid. The display branches apply only when Option is
        /// not "Export".
        /// </summary>
        void loWebSrv_getQueryDetailsCompleted(object sender,getQueryDetailsCompletedEventArgs e)
        {
            loWebSrv.getQueryDetailsCompleted -= new EventHandler<getQueryDetailsCompletedEventArgs>(loWebSrv_getQueryDetailsCompleted);
            IsLoading = false;
            // The criteria and buttons are released first, whichever branch runs below.
            grConFieldSelection.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            TextEnable();
            ButtonEnable();

            List<ListContainer> lListResult = null;

            if (DeCompressor.ErrorHandle(e.Error, "Error Message", null, "") && Option != "Export" && e.tblResult != null && e.tblResult.Rows.Count > 0)
                grConLDDetails.ItemsSource = e.tblResult;
            else if (DeCompressor.ErrorHandle(e.Error, "Error Message", null, "") && Option != "Export" && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out lListResult))
            {
                // Columns are rebuilt per query because the filter columns depend on mobj. Client
                // Code (str1), Client Name (str3, sorted ascending) and Firm Number (str2) always
                // come first. Each column is added one step after it is built, so every block adds
                // the previous column before making the next.
                grConLDDetails.Columns.Clear();
                GridColumn gc = new GridColumn();
                gc.FilterPopupMode = FilterPopupMode.List;
                gc.Header = "Client Code";
                gc.FieldName = "str1";
                gc.Width = 75;
                grConLDDetails.Columns.Add(gc);

                gc = new GridColumn();
                gc.FilterPopupMode = FilterPopupMode.List;
                gc.Header = "Client Name";
                gc.FieldName = "str3";
                gc.Width = 300;
                grConLDDetails.SortBy(gc, DevExpress.Data.ColumnSortOrder.Ascending);
                grConLDDetails.Columns.Add(gc);

                gc = new GridColumn();
                gc.FilterPopupMode = FilterPopupMode.List;
                gc.Header = "Firm Number";
                gc.FieldName = "str2";
                gc.Width = 75;

                // Location columns appear only with a zone or region filter. Example: with a zone
                // filter the order is Firm Number, Zonal Code, Zonal Name, Branch Code, Branch
                // Name, Region Code, Region Name. With only a region filter, the two zonal columns
                // are left out. With neither, Firm Number is added directly after this block.
                if (lnEntireZone == 0 | lnEntireRegion == 0)
                {
                    if (lnEntireZone == 0)
                    {
                        grConLDDetails.Columns.Add(gc);
                        gc = new GridColumn();
                        gc.FilterPopupMode = FilterPopupMode.List;
                        gc.Header = "Zonal Code";
                        gc.FieldName = "str4";
                        gc.Width = 80;
                        grConLDDetails.Columns.Add(gc);

                        gc = new GridColumn();
                        gc.FilterPopupMode = FilterPopupMode.List;
                        gc.Header = "Zonal Name";
                        gc.FieldName = "str5";
                        gc.Width = 200;
                    }
                    grConLDDetails.Columns.Add(gc);
                    gc = new GridColumn();
                    gc.FilterPopupMode = FilterPopupMode.List;
                    gc.Header = "Branch Code";
                    gc.FieldName = "str6";
                    gc.Width = 80;
                    grConLDDetails.Columns.Add(gc);

                    gc = new GridColumn();
                    gc.FilterPopupMode = FilterPopupMode.List;
                    gc.Header = "Branch Name";
                    gc.FieldName = "str7";
                    gc.Width = 200;
                    grConLDDetails.Columns.Add(gc);

                    gc = new GridColumn();
                    gc.FilterPopupMode = FilterPopupMode.List;
                    gc.Header = "Region Code";
                    gc.FieldName = "str8";
                    gc.Width = 80;
                    grConLDDetails.Columns.Add(gc);

                    gc = new GridColumn();
                    gc.FilterPopupMode = FilterPopupMode.List;
                    gc.Header = "Region Name";
                    gc.FieldName = "str9";
                    gc.Width = 200;
                }
                grConLDDetails.Columns.Add(gc);

                // Filter columns follow the fixed ones in mobj order. The first field maps to
                // str10 with a zone or region filter, and str4 otherwise.
                // Field n then maps to that start plus n.
                for (int loop = 0; loop < mobj.Count; loop++)
                {
                    gc = new GridColumn();
                    gc.FilterPopupMode = FilterPopupMode.List;
                    gc.Header = mobj[loop].cDispName;
                    gc.FieldName = "str" + (loop + 4);
                    // Example: three fields with a zone filter map to str10, str11 and str12, and
                    // without zone or region filters they map to str4, str5 and str6.
                    if (lnEntireZone == 0)
                        gc.FieldName = "str" + (loop + 10);
                    else if (lnEntireRegion == 0)
                        gc.FieldName = "str" + (loop + 10);

                    gc.Width = 100;

                    // Fields of type "D" or "T" display as dd/MM/yyyy. NullValue is set to the
                    // current date from CurrentDateValueProvider, and NullText to blank.
                    if (mobj[loop].CDataType == "D" || mobj[loop].CDataType == "T")
                    {
                        gc.EditSettings = new DevExpress.Xpf.Editors.Settings.TextEditSettings();
                        gc.EditSettings.DisplayFormat = "dd/MM/yyyy";
                        (gc.EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).MaskUseAsDisplayFormat = true;
                        TalteTra.CurrentDateValueProvider vp = new TalteTra.CurrentDateValueProvider();
                        (gc.EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).NullValue = vp.CurrentDateTime;
                        gc.EditSettings.NullText = "";
                    }

                    grConLDDetails.Columns.Add(gc);
                }

                IsLoading = false;
                // A fresh addon client is created before the file loop starts, since
                // FillGridDataCall and its handler both use _AddonProxy.
                FileList = e.FileList;
                if (FileList.Count > 0)
                {
                    _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                    FillGridDataCall();
                }


                btnBasic.EnableButton(ButtonType.Import, true);
                // The criteria group is collapsed and the LD details tab is shown, so the result
                // is in view.
                lyoutgroup.IsCollapsed = true;
                TabLdDetails.IsSelected = true;
            }
            else if (DeCompressor.ErrorHandle(e.Error, "Error Message", null, "") && Option == "Export")
            {
                // Only a Yes result starts the download. The server's zip name is proposed in a
                // save dialog, and the chosen file's stream is handed to DownloadEngine, whose
                // completion callback ends the loading state.
                ErrorWindow.Result _result = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed");
                if (_result == ErrorWindow.Result.Yes)
                {
                    try
                    {
                        this.DownloadEngine = new DownloadEngine();
                        this.DownloadEngine.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);

                        string fileName = e.Result.ZipName;
                        SaveFileDialog myDialog = new SaveFileDialog();
                        myDialog.FileName = fileName;
                        if (myDialog.ShowDialog() == true)
                        {
                            this.DownloadEngine.fileStream = myDialog.OpenFile();
                            this.DownloadEngine.fileDialog = myDialog;
                            this.DownloadEngine.DownloadFile(fileName, myDialog.FileName);
                            this.StartLoadingPanel("Downloading Files..");
                        }
                    }
                    catch (Exception ex)
                    {
                        MessageHelper.Show(ex.Message, "Error");
                    }
                }
            }
            else
            {
                if (grConLDDetails.Columns != null)
                    grConLDDetails.Columns.Clear();

                // An empty string as items source enumerates to no rows, leaving the grid empty.
                grConLDDetails.ItemsSource = string.Empty;
                grConLDDetails.RefreshData();
            }
        }
        /// <summary>
        /// Decodes the first reply: container 0 holds the field definitions for the selection grid,
        /// and container 1 holds the firm list. Column 4, the field name, is hidden. The condition
        /// column gets a combo of nine operators, the first a single space for none.
        /// </summary>
        void loWebSrv_getClientQueryDetailsCompleted(object sender, getClientQueryDetailsCompletedEventArgs e)
        {
            loWebSrv.getClientQueryDetailsCompleted -= new EventHandler<getClientQueryDetailsCompletedEventArgs>(loWebSrv_getClientQueryDetailsCompleted);
            IsLoading = false;
            List<ListContainer> lListResult = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out lListResult))
            {
                grVwFieldSelection.CommitEditing();
                grConFieldSelection.ItemsSource = DeCompressor.Execute<List<GetClientQuery>>(lListResult[0].ListItem, "");
                grConFieldSelection.Columns[4].Visible = false;
                grConFieldSelection.ExpandAllGroups();

                List<GetClientQuery> loListOp = new List<GetClientQuery>();
                loListOp.Add(new GetClientQuery { Ccondition = " " });
                loListOp.Add(new GetClientQuery { Ccondition = "=" });
                loListOp.Add(new GetClientQuery { Ccondition = "<" });
                loListOp.Add(new GetClientQuery { Ccondition = "<=" });
                loListOp.Add(new GetClientQuery { Ccondition = ">" });
                loListOp.Add(new GetClientQuery { Ccondition = ">=" });
                loListOp.Add(new GetClientQuery { Ccondition = "!=" });
                loListOp.Add(new GetClientQuery { Ccondition = "Like" });
                loListOp.Add(new GetClientQuery { Ccondition = "Not Like" });
                ComboBoxEditSettings cmbSettings = new ComboBoxEditSettings();
                cmbSettings.DisplayMember = "Ccondition";
                cmbSettings.ValueMember = "Ccondition";
                cmbSettings.ItemsSource = loListOp;
                cmbSettings.AutoComplete = true;
                grConFieldSelection.Columns[2].EditSettings = cmbSettings;

                cbcFirm.ItemsSource = DeCompressor.Execute<List<GetFirmMaster>>(lListResult[1].ListItem, "");
                cbcFirm.DisplayMember = "CUSERFIRMCODE";
                cbcFirm.ValueMember = "CFIRMNAME";
                List<GetFirmMaster> list = cbcFirm.ItemsSource as List<GetFirmMaster>;

                // Selects the firm whose CUSERFIRMCODE equals the company's firm number. If
                // several match, the last one wins; with none, the combo keeps its default
                // selection.
                for (int i = 0; i <= (list).Count - 1; i++)
                {
                    if ((list[i]).CUSERFIRMCODE.ToString() == CurrentCompany.Firmnumber)
                        cbcFirm.SelectedIndex = i;
                }
            }
            // These handlers are attached here, after the first bind and whether or not it
            // succeeded. They are removed again in Dispose.
            cbcZone.PopupClosed += new ClosePopupEventHandler(cbcZone_PopupClosed);
            grVwFieldSelection.CellValueChanged += new CellValueChangedEventHandler(grVwFieldSelection_CellValueChanged);
            grVwFieldSelection.ShowingEditor += new ShowingEditorEventHandler(grVwFieldSelection_ShowingEditor);
            grVwFieldSelection.CellValueChanging += new CellValueChangedEventHandler(grVwFieldSelection_CellValueChanging);

        }

        /// <summary>
        /// Fills whichever list was requested, chosen by e.UserState. The list is cached in its
        /// field and bound to its editor, the first code becomes the text, and the flag is set so
        /// CheckEditClick keeps the editor on. Region and zone also select all items, and
        /// CallZonRegBraSetting then syncs the lookups. On error nothing is enabled, so the next
        /// uncheck fetches again.
        /// </summary>
        void loWebSrv_getClientQryIndDetCompleted(object sender, getClientQryIndDetCompletedEventArgs e)
        {
            loWebSrv.getClientQryIndDetCompleted -= new EventHandler<getClientQryIndDetCompletedEventArgs>(loWebSrv_getClientQryIndDetCompleted);
            List<ListContainer> lListResult = null;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out lListResult))
            {
                string lcData;
                lcData = e.UserState.ToString();
                if (lcData == "Branch")
                {
                    leBranch.ItemsSource = _BranchCode = DeCompressor.Execute<List<GetBranchMaster>>(lListResult[0].ListItem, "");
                    leBranch.Text = _BranchCode.FirstOrDefault().BRANCHCODE;
                    leBranch.IsEnabled = true;
                    leBranch.IsReadOnly = false;
                    chkBranchFlag = true;
                    Dispatcher.BeginInvoke(() =>
                    {
                        leBranch.Focus();
                    });
                }
                else if (lcData == "Region")
                {
                    leRegion.ItemsSource = _Regioncode = DeCompressor.Execute<List<GetRegionMaster>>(lListResult[0].ListItem, "");
                    leRegion.Text = _Regioncode.FirstOrDefault().CROCODE;
                    leRegion.SelectAllItems();
                    leRegion.IsEnabled = true;
                    leRegion.IsReadOnly = false;
                    chkRegionFlag = true;
                    Dispatcher.BeginInvoke(() =>
                        {
                            leRegion.Focus();
                        });
                }
                else if (lcData == "Zone")
                {
                    cbcZone.ItemsSource = _ZonalMaster = DeCompressor.Execute<List<GetZonalMaster>>(lListResult[0].ListItem, "");
                    // The zone selection handler is attached only now that the zone list exists,
                    // so the SelectedIndex assignment below already runs it.
                    cbcZone.SelectedIndexChanged += new RoutedEventHandler(cbcZone_SelectedIndexChanged);
                    cbcZone.DisplayMember = "CZOCODE";
                    cbcZone.ValueMember = "CZONAME";
                    cbcZone.SelectedIndex = 0;
                    cbcZone.SelectAllItems();
                    cbcZone.IsEnabled = true;
                    chkZoneFlag = true;
                    Dispatcher.BeginInvoke(() =>
                        {
                            cbcZone.Focus();
                        });

                }
                CallZonRegBraSetting();
            }

        }

        /// <summary>
        /// Removes itself, wraps the single returned zip part in a list, and deserializes its
        /// Protobuf rows onto loCl_1. It then drops the first file name and runs the next step. On
        /// error nothing more is requested, and the loading state set by FillGridDataCall stays on.
        /// </summary>
        void _AddonProxy_FiletoClszipCompleted(object sender, FiletoClszipCompletedEventArgs e)
        {
            _AddonProxy.FiletoClszipCompleted -= new EventHandler<FiletoClszipCompletedEventArgs>(_AddonProxy_FiletoClszipCompleted);
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                List<clsZipFile> lResult = new List<clsZipFile>();
                lResult.Add(e.Result);
                loCl_1.AddRange(DeCompressor.DeSerializeLarge<GetClientQueryDataDynamic>(lResult,true, "Protobuf"));
                if (FileList != null && FileList.Count > 0)
                FileList.RemoveAt(0);
                FillGridDataCall();          
            }
        }
        #endregion

        #region IBaseControl implementations

        /// <summary>
        /// The title shown for this screen.
        /// </summary>
        public string GetTitle()
        {
            return "Client Master Field Query";
        }

        /// <summary>
        /// chkZone gets focus first, matching the orange border set in FillDetails.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return chkZone;
            }
        }

        #endregion

        #region IDisposable implementation

        // Dispose method for reponse management from WCF Service and Servive Call Procedure
        public void Dispose()
        {
            // Services are aborted before their handlers are removed, so pending calls end. After
            // Dispose nearly every control field is null, so the control cannot be used again.
            if (loWebSrv != null)
            {
                loWebSrv.Abort();

                loWebSrv.getQueryDetailsCompleted -= new EventHandler<getQueryDetailsCompletedEventArgs>(loWebSrv_getQueryDetailsCompleted);
                loWebSrv.getClientQryIndDetCompleted -= new EventHandler<getClientQryIndDetCompletedEventArgs>(loWebSrv_getClientQryIndDetCompleted);
                loWebSrv.getClientQueryDetailsCompleted -= new EventHandler<getClientQueryDetailsCompletedEventArgs>(loWebSrv_getClientQueryDetailsCompleted);
                loWebSrv.ClientQuerySaveCompleted -= new EventHandler<AsyncCompletedEventArgs>(loWebSrv_ClientQuerySaveCompleted);
                loWebSrv = null;
            }
            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                _AddonProxy.FiletoClszipCompleted -= new EventHandler<FiletoClszipCompletedEventArgs>(_AddonProxy_FiletoClszipCompleted);
                _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
                _AddonProxy = null;
            }

            // Removing a handler that was never attached does nothing, so these removals need no
            // checks.
            cbcZone.SelectedIndexChanged -= new RoutedEventHandler(cbcZone_SelectedIndexChanged);
            cbcZone.PopupClosed -= new ClosePopupEventHandler(cbcZone_PopupClosed);
            cbcZone.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            leRegion.PopupClosed -= new ClosePopupEventHandler(leRegion_PopupClosed);
            leRegion.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            leBranch.PopupClosed -= new ClosePopupEventHandler(leBranch_PopupClosed);
            leBranch.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            grVwFieldSelection.CellValueChanged -= new CellValueChangedEventHandler(grVwFieldSelection_CellValueChanged);
            grVwFieldSelection.ShowingEditor -= new ShowingEditorEventHandler(grVwFieldSelection_ShowingEditor);
            grVwFieldSelection.CellValueChanging -= new CellValueChangedEventHandler(grVwFieldSelection_CellValueChanging);
            tabControl.SelectionChanged -= new DevExpress.Xpf.Core.TabControlSelectionChangedEventHandler(tabControl_SelectionChanged);
            cbcFirm.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            cbcFirm.SelectedIndexChanged -= new RoutedEventHandler(cbcFirm_SelectedIndexChanged);
            if (this.DownloadEngine != null)
                this.DownloadEngine.DownloadFileCompleted -= new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
            if (objUploader != null)
            {
                objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.Dispose();
            }
            objUploader = null;

            // Each cached list is cleared before it is released. This also empties any other
            // reference to the same list instance, such as the lookup that was bound to it.
            if (_BranchCode != null)
                _BranchCode.Clear();
            _BranchCode = null;

            if (_Regioncode != null)
                _Regioncode.Clear();
            _Regioncode = null;

            if (_ZonalMaster != null)
                _ZonalMaster.Clear();
            _ZonalMaster = null;

            if (_ProductMaster != null)
                _ProductMaster.Clear();
            _ProductMaster = null;

            if (_ExchangMaster != null)
                _ExchangMaster.Clear();
            _ExchangMaster = null;

            if (FileList != null)
                FileList.Clear();
            FileList = null;

            if (mobj != null)
                mobj.Clear();
            mobj = null;

            if (loCl_1 != null)
                loCl_1.Clear();
            loCl_1 = null;

            if (loCl_2 != null)
                loCl_2.Clear();
            loCl_2 = null;

            if (loCl_3 != null)
                loCl_3.Clear();
            loCl_3 = null;

            if (loCl_4 != null)
                loCl_4.Clear();
            loCl_4 = null;

            if (loCl_5 != null)
                loCl_5.Clear();
            loCl_5 = null;

            if (loCl_6 != null)
                loCl_6.Clear();
            loCl_6 = null;

            if (loCl_7 != null)
                loCl_7.Clear();
            loCl_7 = null;

            if (loCl_8 != null)
                loCl_8.Clear();
            loCl_8 = null;

            if (loCl_9 != null)
                loCl_9.Clear();
            loCl_9 = null;

            if (loCl_10 != null)
                loCl_10.Clear();
            loCl_10 = null;

            if (FinalClientQuery1 != null)
                FinalClientQuery1.Clear();
            FinalClientQuery1 = null;

            // One chained assignment sets all eight strings to null.
            lcZoneFilter = lcRegionFilter = lcBranchFilter = lcFirmFilter = ImportClientList = grdHeader = lo_TelnoFen = Option = null;

            if (this.DownloadEngine != null)
                this.DownloadEngine.Dispose();
            this.DownloadEngine = null;

            exportData = null;

            // Combos and lookups drop their sources, members and templates before their fields are
            // nulled. The layout groups below are emptied the same way.
            if (cbcZone != null)
            {
                cbcZone.StyleSettings = null;
                cbcZone.ItemTemplate = null;
                cbcZone.DataContext = null;
                cbcZone.ItemsSource = null;
                cbcZone.DisplayMember = null;
                cbcZone.ValueMember = null;

            }
            cbcZone = null;

            if (leBranch != null && leBranch.GetGridControl() != null)
            {
                leBranch.ItemsSource = null;
                leBranch.GetGridControl().Columns.Clear();

            }
            leBranch = null;

            if (leRegion != null && leRegion.GetGridControl() != null)
            {
                leRegion.ItemsSource = null;
                leRegion.GetGridControl().Columns.Clear();

            }
            leRegion = null;

            if (cbcFirm != null)
            {
                cbcFirm.StyleSettings = null;
                cbcFirm.ItemTemplate = null;
                cbcFirm.DataContext = null;
                cbcFirm.ItemsSource = null;
                cbcFirm.DisplayMember = null;
                cbcFirm.ValueMember = null;
            }
            cbcFirm = null;

            if (lyoutgroup2 != null)
            {
                lyoutgroup2.Children.Clear();
                lyoutgroup2 = null;
            }

            if (lytGrpFamily != null)
            {
                lytGrpFamily.Children.Clear();
                lytGrpFamily.HeaderTemplate = null;
                lytGrpFamily = null;
            }

            if (lytGrpFmlySlct != null)
            {
                lytGrpFmlySlct.Children.Clear();
                lytGrpFmlySlct = null;
            }

            if (lytGrpSlct != null)
            {
                lytGrpSlct.Children.Clear();
                lytGrpSlct = null;
            }

            if (lytGrpBranch != null)
            {
                lytGrpBranch.Children.Clear();
                lytGrpBranch.HeaderTemplate = null;
                lytGrpBranch = null;
            }

            if (lygrpBranch != null)
            {
                lygrpBranch.Children.Clear();
                lygrpBranch.HeaderTemplate = null;
                lygrpBranch = null;
            }

            if (lytZone != null)
            {
                lytZone.Children.Clear();
                lytZone.HeaderTemplate = null;
                lytZone = null;
            }

            if (lyoutgroup3 != null)
            {
                lyoutgroup3.Children.Clear();
                lyoutgroup3.HeaderTemplate = null;
                lyoutgroup3 = null;
            }

            if (lytGrpRegion != null)
            {
                lytGrpRegion.Children.Clear();
                lytGrpRegion.HeaderTemplate = null;
                lytGrpRegion = null;
            }

            if (lytGrpFirm != null)
            {
                lytGrpFirm.Children.Clear();
                lytGrpFirm.HeaderTemplate = null;
                lytGrpFirm = null;
            }

            if (lytGrpAcOpen != null)
            {
                lytGrpAcOpen.Children.Clear();
                lytGrpAcOpen.HeaderTemplate = null;
                lytGrpAcOpen = null;
            }

            if (lytGrpDate != null)
            {
                lytGrpDate.Children.Clear();
                lytGrpDate = null;
            }

            ctxtFrom.Text = null;
            ctxtFrom.Mask = null;
            ctxtFrom.EditValue = null;
            ctxtFrom = null;

            ctxtTo.Text = null;
            ctxtTo.Mask = null;
            ctxtTo.EditValue = null;
            ctxtTo = null;

            ctxtFromFamily.Text = null;
            ctxtFromFamily.Mask = null;
            ctxtFromFamily.EditValue = null;
            ctxtFromFamily = null;

            ctxtToFamily.Text = null;
            ctxtToFamily.Mask = null;
            ctxtToFamily.EditValue = null;
            ctxtToFamily = null;

            lblZone.Label = null;
            lblZone.Content = null;
            lblZone = null;
            lblBranch.Label = null;
            lblBranch.Content = null;
            lblBranch = null;
            lblFrom.Label = null;
            lblFrom.Content = null;
            lblFrom = null;
            lblTos.Label = null;
            lblTos.Content = null;
            lblTos = null;
            lblFromFamily.Label = null;
            lblFromFamily.Content = null;
            lblFromFamily = null;
            lblTosFamily.Label = null;
            lblTosFamily.Content = null;
            lblTosFamily = null;
            lblRegion.Label = null;
            lblRegion.Content = null;
            lblRegion = null;
            lblFirm.Label = null;
            lblFirm.Content = null;
            lblFirm = null;
            lblFromdt.Label = null;
            lblFromdt.Content = null;
            lblFromdt = null;
            lblTodt.Label = null;
            lblTodt.Content = null;
            lblTodt = null;

            ddpFrom = ddpTo = null;

            btnBasic = null;

            if (grConFieldSelection != null)
            {
                grConFieldSelection.DataContext = null;
                grConFieldSelection.ItemsSource = null;

                grConFieldSelection.TotalSummary.Clear();
                grConFieldSelection.GroupSummary.Clear();
                grConFieldSelection.Columns.Clear();
            }
            grVwFieldSelection = null;
            grConFieldSelection = null;



            if (grConLDDetails != null)
            {
                grConLDDetails.DataContext = null;
                grConLDDetails.ItemsSource = null;

                grConLDDetails.TotalSummary.Clear();
                grConLDDetails.GroupSummary.Clear();
                grConLDDetails.Columns.Clear();
            }
            grVwLDDetails = null;
            grConLDDetails = null;

            if (TabLdDetails != null)
            {
                TabLdDetails.Content = null;
                TabLdDetails = null;
            }

            if (TabSelection != null)
            {
                TabSelection.Content = null;
                TabSelection = null;
            }

            if (tabControl != null)
            {
                tabControl.Items.Clear();
                tabControl = null;
            }

            if (lytDetails != null)
            {
                lytDetails.Children.Clear();
                lytDetails = null;
            }
            // The header templates stored in resources are cleared by key.
            this.Resources["gridHeaderTemplate"] = null;
            this.Resources["HeaderActDate"] = null;
            this.Resources["HeaderBranchTemplate"] = null;
            this.Resources["HeaderClientTemplate"] = null;
            this.Resources["HeaderFirmTemplate"] = null;
            this.Resources["HeaderFamilyTemplate"] = null;
            this.Resources["HeaderRegionTemplate"] = null;
            this.Resources["HeaderZoneTemplate"] = null;


            if (lyoutgroup != null)
            {
                lyoutgroup.Children.Clear();
                lyoutgroup = null;
            }
            if (lyoutgroup1 != null)
            {
                lyoutgroup1.Children.Clear();
                lyoutgroup1 = null;
            }

            // lyoutCtrl is emptied last, and the control's own content is then removed.
            lyoutCtrl.DataContext = null;
            lyoutCtrl.Children.Clear();
            lyoutCtrl = null;
            this.Content = null;
        }


        /// <summary>
        /// Static helper used by msgBox_GetResult for the print preview's report header.
        /// </summary>
        public class ClientLevelCustomReport
        {
            /// <summary>
            /// Builds a XAML DataTemplate as a string. The stack holds the run date as dd/MM/yyyy,
            /// the short run time, the loCmpny text in red at size 20, the address text and the
            /// heading at size 15.
            /// </summary>
            public static DataTemplate CreateNewReportHeaderTemplate(int labelsCount, string loRepHdg, string loCmpny, string lo_CmpnyAdd, string lo_ClntAdd)
            {
                string[] colors = { "LightGreen", "LightBlue", "LightGray" };
                string template = "" +
                    "<DataTemplate" + Environment.NewLine +
                "xmlns=\"http://schemas.microsoft.com/client/2007\"" + Environment.NewLine +
                "xmlns:dxe=\"http://schemas.devexpress.com/winfx/2008/xaml/editors\">" + Environment.NewLine +
                "<StackPanel>";
                string s1, s2, s3, s4, s5;
                string s8 = "";
                s1 = loCmpny.Trim();
                // The date and time are taken when the template is built, not when the page
                // prints.
                s2 = DateTime.Today.Date.ToString("dd/MM/yyyy");
                s3 = DateTime.Now.ToShortTimeString();
                s4 = lo_CmpnyAdd;
                s5 = lo_ClntAdd;
                s8 = loRepHdg;
                int i = 1;
                template += string.Format("<StackPanel Orientation=\"Horizontal\">");
                template += string.Format("<StackPanel Orientation=\"Vertical\">");
                // The format strings contain no placeholders, so the i and colors arguments passed
                // with them have no effect on the text.
                template += string.Format("<dxe:TextEdit IsPrintingMode=\"True\" FontWeight=\"Bold\" FontFamily=\"Times New Roman\" Width=\"1000\" Text=\"Run Date :" + s2 + "\" FontSize=\"12\" HorizontalContentAlignment=\"Left\" Foreground=\"Black\"/>", i, colors[i - 1]);
                template += string.Format("<dxe:TextEdit IsPrintingMode=\"True\" FontWeight=\"Bold\" Width=\"1000\" Text=\"Run Time :" + s3 + "\" FontSize=\"12\" HorizontalContentAlignment=\"Center\" Foreground=\"Black\" Margin=\"0,-18,0,0\"/>", i, colors[i - 1]);
                template += string.Format("<dxe:TextEdit IsPrintingMode=\"True\" FontWeight=\"Bold\" Width=\"1000\" Text=\"" + s1 + "\" FontSize=\"20\" HorizontalContentAlignment=\"Left\" Foreground=\"Red\"/>", i, colors[i - 1]);
                template += string.Format("<dxe:TextEdit IsPrintingMode=\"True\" TextWrapping=\"Wrap\" Width=\"1000\" Text=\"" + s4 + "\" FontSize=\"13\" HorizontalContentAlignment=\"Left\"/>", i, colors[i - 1]);
                template += string.Format("<dxe:TextEdit IsPrintingMode=\"True\" FontWeight=\"Bold\" Width=\"1000\" Text=\"" + s8 + "\" FontSize=\"15\" HorizontalContentAlignment=\"Left\" Margin=\"0,0,0,0\"/>", i, colors[i - 1]);
                template += string.Format("</StackPanel>");
                template += string.Format("<StackPanel Orientation=\"Vertical\">");
                template += string.Format("</StackPanel>");
                template += string.Format("</StackPanel>");
                template += string.Format("</StackPanel>");
                template += "</StackPanel>\r\n</DataTemplate>";
                return null;
            }
        }
        #endregion
    }
}
