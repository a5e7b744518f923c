/*
 * A WPF screen that lists database audit records in a DevExpress grid, filtered by operator and
 * date range, and exports them to Excel. The constructor builds the grid columns and calls
 * FillData, which creates the shared loWebSrv client and asks the server for the operator list;
 * loWebSrv_LD_DataSetCompleted then binds that list to cboOperator. A refresh from navCrud runs
 * RefreshClick, which checks the filters and calls AuditdatabaseAsync. Its completion handler
 * unpacks the zipped XML through AuditDatabaseDetails, binds the rows and enables Export. Dispose
 * detaches handlers, aborts both service clients and drops the control references.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Core;
using System.Xml.Linq;
using System.IO;
using System.Reflection;
using System.Globalization;
using FenraTo.AddonProxy;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using System.ServiceModel;
using FenraTo.ServiceReference1;
using FenraTo.LDErrorWriter;


namespace FenraTo.AuditReport
{
    public partial class AuditDatabaseReport : BaseControl, IBaseControl
    {        
        #region Variable Declaration
        /// <summary>
        /// Export helper reused by every Excel export; ExcelClick refills its file name, dates,
        /// headings and grid before each ExportData call.
        /// </summary>
        ExportDataGrLocal ExpoData = new ExportDataGrLocal();
        App app = (App)Application.Current;
        /// <summary>
        /// p_Error starts null and is passed as the error argument of every server call; it is
        /// overwritten with the status returned with the operator list.
        /// </summary>
        string gcFinancialYear = ((App)Application.Current).gcFinancialYear, p_Error;
        /// <summary>
        /// Created only in FillData and shared by the operator-list and audit requests, so
        /// RefreshClick depends on FillData having run first.
        /// </summary>
        Service1Client loWebSrv = null;
        /// <summary>
        /// Parallel pipe-separated lists of column headers, field names and column names that
        /// GridColumnGenerator splits and pairs by index.
        /// </summary>
        private string lcFieldHeader, lcFieldName, lcColName;
        private double Current_PageWidth;
        /// <summary>
        /// Service client used only to record that Excel export was used; ExcelClick creates a new
        /// one on each export.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        #endregion

        #region constructor
        public AuditDatabaseReport()
        {
            try
            {
                this.AllowMultipleInstance = false;
                InitializeComponent();
                _CurrActionControl = navCrud;
                // Columns are added before any data request, so the grid already has its field
                // mapping when the first ItemsSource arrives.
                GridColumnGenerator();

                // Both date pickers and the operator combo start disabled; the two checkbox
                // handlers turn them on and off later.
                ddpFromDate.IsEnabled = false;
                ddpToDate.IsEnabled = false;
                cboOperator.IsEnabled = false;
                ShortCutBind();
                ButtonFuncCall();
                // Export stays disabled until an audit result has been bound to the grid in
                // loWebSrv_AuditdatabaseCompleted.
                navCrud.EnableButton(ButtonType.Export, false);
                cboOperator.KeyDown += new KeyEventHandler(comboBox_KeyDown);

                // FillData sets the default date range and creates loWebSrv, so it must run before
                // any refresh can call the audit service.
                FillData();
                grVwAuditTransView.getDefaultStream();
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }
        #endregion

        #region Checkbox Event
        /// <summary>
        /// Handles both Checked and Unchecked (Dispose detaches it from both): checked disables the
        /// date pickers, unchecked enables them, and a null IsChecked leaves them as they are.
        /// </summary>
        private void chkEntireDate_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                if (chkEntireDate.IsChecked == true)
                {
                    ddpFromDate.IsEnabled = false;
                    ddpToDate.IsEnabled = false;
                }
                else if (chkEntireDate.IsChecked == false)
                {
                    ddpFromDate.IsEnabled = true;
                    ddpToDate.IsEnabled = true;
                }
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Checked locks the operator combo with every item selected; unchecked unlocks it so the
        /// user can choose single operators.
        /// </summary>
        private void chkOperator_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                if (chkOperator.IsChecked == true)
                {
                    cboOperator.IsEnabled = false;
                    cboOperator.SelectAllItems();
                }
                else if (chkOperator.IsChecked == false)
                    cboOperator.IsEnabled = true;
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }
        #endregion

        #region All Event
        /// <summary>
        /// Checks the operator and date filters, sets IsLoading, then sends the async audit request
        /// whose result arrives in loWebSrv_AuditdatabaseCompleted. On a failed check it shows a
        /// message, clears the grid and returns without calling the server.
        /// </summary>
        void RefreshClick(string p_Opt)
        {
            try
            {
                string lcOpertorDesc = "";
                // With "all operators" checked, an empty operator string is sent, but only if the
                // combo still holds at least one selected item.
                if (chkOperator.IsChecked == true)
                {
                    if (cboOperator.SelectedItems.Count > 0)
                        lcOpertorDesc = "";
                    else
                    {
                        MessageHelper.Show("Please Select Operator Name for Retrive Data", "Message Box",cboOperator);
                        grConAuditTrans.ItemsSource = null;
                        return;
                    }
                }
                else
                {
                    if (cboOperator.SelectedItems.Count > 0)
                    {
                        // Joins the trimmed Str1 of each selected operator with commas, e.g. ADMIN
                        // and CLERK give "ADMIN,CLERK,", cut below to "ADMIN,CLERK".
                        for (int i = 0; i <= cboOperator.SelectedItems.Count - 1; i++)
                        {
                            lcOpertorDesc = lcOpertorDesc + (((FenraTo.clsTblgridclass)(cboOperator.SelectedItems[i])).Str1).ToString().Trim() + ",";
                        }
                        if (lcOpertorDesc.Length > 0)
                        {
                            lcOpertorDesc = lcOpertorDesc.Substring(0, lcOpertorDesc.Length - 1);
                        }
                    }
                    else
                    {
                        MessageHelper.Show("Please Select Operator Name for Retrive Data");
                        grConAuditTrans.ItemsSource = "";
                        return;
                    }
                }
                // The date order is only validated when a range is chosen; with the entire-date
                // box checked this check is skipped.
                if (chkEntireDate.IsChecked == false)
                {
                    DateTime formDate = DateTime.ParseExact(Helper.year4Dig(ddpFromDate.DisplayText), "dd/MM/yyyy", CultureInfo.CreateSpecificCulture("en-GB"));
                    DateTime toDate = DateTime.ParseExact(Helper.year4Dig(ddpToDate.DisplayText), "dd/MM/yyyy", CultureInfo.CreateSpecificCulture("en-GB"));
                    TimeSpan dayDiff = toDate - formDate;
                    // A From date of 10/04/2024 and a To date of 05/04/2024 give -5 days, which is
                    // rejected; equal dates give 0 and pass.
                    if (dayDiff.Days < 0)
                    {
                        MessageHelper.Show("From Date can not be greater than To Date");
                        this.IsLoading = false;
                        grConAuditTrans.ItemsSource = "";
                        return;
                    }
                }
                this.IsLoading = true;
                // The picker dates are parsed again and always sent, even when the entire-date box
                // is checked. ParseExact throws if the display text does not match dd/MM/yyyy
                // after Helper.year4Dig, and the catch below logs it.
                DateTime FormDate = DateTime.ParseExact(Helper.year4Dig(ddpFromDate.DisplayText), "dd/MM/yyyy", CultureInfo.CreateSpecificCulture("en-GB"));
                DateTime ToDate = DateTime.ParseExact(Helper.year4Dig(ddpToDate.DisplayText), "dd/MM/yyyy", CultureInfo.CreateSpecificCulture("en-GB"));
                // The completion handler only binds results whose UserState is "FillData", which
                // is the state passed as the last argument here.
                loWebSrv.AuditdatabaseCompleted += new EventHandler<AuditdatabaseCompletedEventArgs>(loWebSrv_AuditdatabaseCompleted);
                loWebSrv.AuditdatabaseAsync(FormDate, ToDate, lcOpertorDesc, app.gcDataString, app.gcUserid, app.gcUserPass, app.gcFirmnumber, app.gcFinancialYear, p_Error, "FillData");
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Records the export through the addon service, fills the export settings from the current
        /// filters and exports grConAuditTrans.
        /// </summary>
        void ExcelClick()
        {
            try
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                // The usage record is sent asynchronously and not awaited; the export goes on at
                // once whatever its outcome.
                mOptionHistory.OptionHistoryAsync("Personal Addon II", "MIS-Reports - Audit Report Changes - Audit User Trails - Excel Click", 1775, null);
                ExpoData.lcExcelFileName = "AuditDatabaseReport.xml";
                ExpoData.lcFromDate = ddpFromDate.DisplayText;
                ExpoData.lcToDate = ddpToDate.DisplayText;
                ExpoData.lcWorkSheetName = "Audit Database Details";
                ExpoData.lcHeading = "Audit Database Details";
                // The cast throws if the operator list has not been bound yet; the catch below
                // then logs the error and no export happens.
                int lcTotalCount = ((System.Collections.Generic.IList<FenraTo.clsTblgridclass>)(cboOperator.ItemsSource)).Count;
                // When every operator in the list is selected, the report caption says all
                // operators instead of listing each name from the combo text.
                if (lcTotalCount == cboOperator.SelectedItems.Count)
                    ExpoData.lcActName = "Opeartor :- All Operator";
                else
                    ExpoData.lcActName = "Opeartor :- " + cboOperator.DisplayText.Trim();
                ExpoData.dGrid = grConAuditTrans;
                ExpoData.ExportData();
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }
        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            // Removing a newly created delegate works because delegates compare equal by target
            // and method, so this detaches the handler added in ExcelClick.
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }
        void comboBox_KeyDown(object sender, KeyEventArgs e)
        {
            // Space opens the operator drop-down so the list can be used from the keyboard.
            if ((e.Key == Key.Space))
                cboOperator.ShowPopup();
        }
        /// <summary>
        /// Connects the navCrud toolbar actions to this screen's methods; each lambda returns true
        /// whatever happens, since the methods catch and log their own errors.
        /// </summary>
        private void ButtonFuncCall()
        {
            navCrud.RefreshFunc = () =>
            {
                RefreshClick("FillData");
                return true;
            };
            navCrud.ExportToExcelFunc = () =>
            {
                ExcelClick();
                return true;
            };
            navCrud.InfoFunc = () =>
            {
                InfoWindow_Click();
                return true;
            };
        }
        /// <summary>
        /// Raises the base-control flag named for showing shortcut key information.
        /// </summary>
        private void InfoWindow_Click()
        {
            ShowShortcutKeyInfo = true;
        }
        #endregion
        #region WCF-Suite/Server
        /// <summary>
        /// Unpacks the named entry from the zipped stream, parses it as XML and turns each Ldtbl
        /// element, at any depth, into a clsTblgridclass row. The rows are returned as the only
        /// item of a list, which the caller reads with ElementAt(0); any failure is logged and null
        /// is returned.
        /// </summary>
        public List<Object> AuditDatabaseDetails(byte[] ZipStream, string lcFileName)
        {
            try
            {
                List<Object> lcRetList = new List<Object>();
                XElement lcXmlDoc = XDocument.Load(DeCompressor.getStreamResource(ZipStream, lcFileName)).Root;
                List<clsTblgridclass> lcTblgridclasses = new List<clsTblgridclass>();

                lcTblgridclasses = (from xmldata in lcXmlDoc.Descendants("Ldtbl")
                                    select new clsTblgridclass
                                    {
                                        // String casts give null for a missing element, but the
                                        // DateTime cast throws when DTIMESTAMP is missing or
                                        // unparsable, which fails the whole result.
                                        Str1 = (string)xmldata.Element("COS_USERNAME"),
                                        Str2 = (string)xmldata.Element("CUSERNAME"),
                                        Str3 = (string)xmldata.Element("CUSERHOST"),
                                        Str4 = (string)xmldata.Element("CTERMINAL"),
                                        ddpDate1 = (DateTime)xmldata.Element("DTIMESTAMP"),
                                        Str5 = (string)xmldata.Element("COBJECTNAME"),
                                        Str6 = (string)xmldata.Element("CACTIONNAME"),
                                        Str7 = (string)xmldata.Element("CSYSPRIVILEGE"),
                                        Str8 = (string)xmldata.Element("CGRANTEE"),
                                        Str9 = (string)xmldata.Element("CPRIVUSED"),
                                        Str10 = (string)xmldata.Element("CAUDITSQL"),
                                        Str11 = (string)xmldata.Element("ACTIVITY"),
                                        Str12 = (string)xmldata.Element("COBJECTGRANTEE")
                                    }).ToList();
                lcRetList.Add(lcTblgridclasses);
                return (lcRetList);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return (null);
            }
        }
        #endregion
        #region Load Grid Cols
        /// <summary>
        /// Builds one grid column per entry in the three pipe lists, pairing header, column name
        /// and field name by position. All three lists must keep the same count (13) and order, and
        /// each field name must be a property filled in AuditDatabaseDetails.
        /// </summary>
        public void GridColumnGenerator()
        {
            try
            {
                lcFieldHeader = "OS User Name|Operator|User Host|Terminal|Date|Object Name|Action Name|System Previlege|Grantee|Privilege Used|Sql Text|Activity|UserID";
                lcColName = "Col1|Col2|Col3|Col4|Col5|Col6|Col7|Col8|Col9|Col10|Col11|Col12|Col13";
                lcFieldName = "Str1|Str2|Str3|Str4|ddpDate1|Str5|Str6|Str7|Str8|Str9|Str10|Str11|Str12";

                // The index shifts between names: at i = 4 the header is "Date", the name "Col5"
                // and the field "ddpDate1", so from there on Str5 appears under Col6 "Object
                // Name".
                for (Int32 i = 0; i <= lcFieldName.Split('|').Length - 1; i++)
                {
                    GridColumn grdTextColumn = new GridColumn();
                    grdTextColumn.VisibleIndex = i;
                    grdTextColumn.FilterPopupMode = FilterPopupMode.CheckedList;
                    grdTextColumn.Header = lcFieldHeader.Split('|').GetValue(i).ToString();
                    grdTextColumn.Name = lcColName.Split('|').GetValue(i).ToString();
                    grdTextColumn.FieldName = lcFieldName.Split('|').GetValue(i).ToString();
                    // Only the timestamp column gets a date editor; its en-GB "G" mask shows the
                    // full date and time, and the other columns keep the default text settings.
                    if (lcFieldName.Split('|').GetValue(i).ToString().Contains("ddpDate1"))
                    {
                        grdTextColumn.EditSettings = new DateEditSettings();
                        ((DateEditSettings)grdTextColumn.EditSettings).MaskCulture = new CultureInfo("en-GB");
                        ((DateEditSettings)grdTextColumn.EditSettings).Mask = "G";
                        ((DateEditSettings)grdTextColumn.EditSettings).MaskType = DevExpress.Xpf.Editors.MaskType.DateTimeAdvancingCaret;
                        ((DateEditSettings)grdTextColumn.EditSettings).MaskUseAsDisplayFormat = true;
                    }
                    grConAuditTrans.Columns.Add(grdTextColumn);
                }
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }
        #endregion
        #region Fill Data
        /// <summary>
        /// Sets the date pickers to the application's start and end dates, creates loWebSrv and
        /// asynchronously requests the operator names for the combo.
        /// </summary>
        public void FillData()
        {
            try
            {
                // app.gcStartdate and app.gcEnddate must be dd/MM/yyyy strings, otherwise
                // ParseExact throws and the catch logs it before the client is created.
                ddpFromDate.EditValue = DateTime.ParseExact(app.gcStartdate, "dd/MM/yyyy", CultureInfo.CreateSpecificCulture("en-GB"));
                ddpToDate.EditValue = DateTime.ParseExact(app.gcEnddate, "dd/MM/yyyy", CultureInfo.CreateSpecificCulture("en-GB"));
                // Reads distinct user names from the Oracle dba_users view, limited to the USR
                // default tablespace and aliased to Str1 to match the combo's display member.
                string lsSql = "select Distinct USERNAME as Str1 from dba_users where DEFAULT_TABLESPACE='USR' order by USERNAME";

                loWebSrv = ServiceFactory.CreateService1Client();
                loWebSrv.LD_DataSetCompleted += new EventHandler<LD_DataSetCompletedEventArgs>(loWebSrv_LD_DataSetCompleted);
                // The SQL text is sent as UTF-16 bytes via Encoding.Unicode, with no user state.
                loWebSrv.LD_DataSetAsync(System.Text.Encoding.Unicode.GetBytes(lsSql), p_Error, null);
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }
        #endregion
        #region ShortCutBind
        private void ShortCutBind()
        {
            List<tbllds> lds = new List<tbllds>();

            lds.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lds.Add(new tbllds() { STr1 = "Export to Excel", STr2 = "Alt + X", STr3 = "Excel File" });
            ShortcutKeyInfo.FillGrid(lds, true);
        }
        #endregion
        /// <summary>
        /// Binds the operator list when the status starts with "99"; any other status text is shown
        /// to the user as it stands.
        /// </summary>
        private void loWebSrv_LD_DataSetCompleted(object sender, LD_DataSetCompletedEventArgs e)
        {
            try
            {
                // Substring throws on a status shorter than two characters, and the catch below
                // logs it.
                if (e.p_Error.Substring(0, 2) == "99")
                {
                    if (e.Result != null)
                    {
                        p_Error = e.p_Error;
                        // A zip name starting "01~" is treated as a server message and shown
                        // instead of being unpacked.
                        if (e.Result.ZipName.Substring(0,3)== "01~")
                        {
                            MessageHelper.Show(e.Result.ZipName);
                            return;
                        }
                        else
                        {
                            p_Error = e.p_Error;
                            XElement lcXmlDoc = XDocument.Load(DeCompressor.getStreamResource(e.Result.ZipStream, e.Result.ZipName)).Root;
                            string count = "Ldtbl0".ToString();
                            List<clsTblgridclass> lcTblgridclasses = new List<clsTblgridclass>();

                            // Unlike AuditDatabaseDetails, only direct children of the root named
                            // Ldtbl0 are read.
                            lcTblgridclasses = (from xmldata in lcXmlDoc.Elements(count)
                                                select new clsTblgridclass
                                                {
                                                    // A row without a STR1 element still appears in the
                                                    // list, labelled "Default Name".
                                                    Str1 = (xmldata.Element("STR1")) != null ? (String)xmldata.Element("STR1") : "Default Name"
                                                }).ToList();
                            cboOperator.ItemsSource = lcTblgridclasses;
                            cboOperator.DisplayMember = "Str1";
                            // All operators start selected, which matches the checked state in
                            // which chkOperator_Checked selects every item.
                            cboOperator.SelectAllItems();
                            cboOperator.SelectedIndex = 0;
                        }
                    }
                }
                else
                    MessageHelper.Show(e.p_Error);
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }
        #region WCF-Suite/Server
        /// <summary>
        /// Routes the audit reply: a "99" status with data binds the grid and enables Export;
        /// "99~0" or a null result clears the grid; any other status is shown as an error. Each
        /// path that reaches a branch resets IsLoading.
        /// </summary>
        private void loWebSrv_AuditdatabaseCompleted(object sender, AuditdatabaseCompletedEventArgs e)
        {
            try
            {
                if (e.p_Error.Substring(0, 2) == "99")
                {
                    if (e.Result != null)
                    {
                        // The exact status "99~0" is treated as a success with no rows, so the
                        // grid is cleared without a message.
                        if (e.p_Error != "99~0")
                        {
                            List<Object> retList = AuditDatabaseDetails(e.Result.ZipStream, e.Result.ZipName);
                            // Rows are bound only for requests sent with the "FillData" state,
                            // which is what RefreshClick always sends.
                            if (e.UserState.ToString() == "FillData")
                            {
                                grConAuditTrans.ItemsSource = (retList.ElementAt(0)) as List<clsTblgridclass>;
                                navCrud.EnableButton(ButtonType.Export, true);
                                this.IsLoading = false;
                            }
                        }
                        else
                        {
                            grConAuditTrans.ItemsSource = null;
                            this.IsLoading = false;
                        }
                    }
                    else
                    {
                        // A success status with no result is reported as no data for the chosen
                        // filters, with focus passed to the entire-date checkbox.
                        MessageHelper.Show("No Data Found for Selected Criteria", "MessageBox",chkEntireDate);
                        grConAuditTrans.ItemsSource = null;
                        this.IsLoading = false;
                        return;
                    }
                }
                else
                {
                    // Non-success status text is shown as it stands and the previous rows are
                    // removed.
                    MessageHelper.Show(e.p_Error);
                    grConAuditTrans.ItemsSource = null;
                    this.IsLoading = false;
                }
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }
        #endregion

        #region Interface Methods
        public string GetTitle()
        {
            return "Database Report";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // Initial keyboard focus goes to the all-operators checkbox.
            get { return chkOperator; }
        }
        #endregion

        #region disposing
        /// <summary>
        /// Detaches every handler, aborts both service clients and nulls fields and controls;
        /// afterwards the control cannot be used again, since later calls would meet null
        /// references.
        /// </summary>
        public void Dispose()
        {
            if (loWebSrv != null)
            {
                // Handlers are removed before Abort so a late reply cannot call into a control
                // that is being torn down.
                loWebSrv.AuditdatabaseCompleted -= new EventHandler<AuditdatabaseCompletedEventArgs>(loWebSrv_AuditdatabaseCompleted);
                loWebSrv.LD_DataSetCompleted -= new EventHandler<LD_DataSetCompletedEventArgs>(loWebSrv_LD_DataSetCompleted);
                loWebSrv.Abort();
                loWebSrv = null;
            }

            if (mOptionHistory != null)
            {
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.Abort();
                mOptionHistory = null;
            }

            // The columns and ItemsSource are cleared while the grid reference is still set; only
            // then is the grid itself nulled.
            this.Current_PageWidth = 0; this.ExpoData = null; this.p_Error = null; this.gcFinancialYear = null; 
            this.lcFieldHeader = null; this.lcFieldName = null; this.lcColName = null; grConAuditTrans.Columns.Clear();
            grConAuditTrans.ItemsSource = null; grConAuditTrans = null; grVwAuditTransView = null;
            lbOptName = lblDateFrom = lblDateTo = null; cboOperator.KeyDown -= new KeyEventHandler(comboBox_KeyDown); cboOperator.ItemsSource = null; cboOperator = null;
            // Both the Checked and Unchecked events of each checkbox are detached, since one
            // handler serves both events.
            chkEntireDate.Checked -= new RoutedEventHandler(chkEntireDate_Checked); chkEntireDate.Unchecked -= new RoutedEventHandler(chkEntireDate_Checked);
            chkOperator.Checked -= new RoutedEventHandler(chkOperator_Checked); chkOperator.Unchecked -= new RoutedEventHandler(chkOperator_Checked);
            chkOperator = null; ctxtOpt = null; chkEntireDate = null; ddpFromDate = ddpToDate = null;
            app = null;  navCrud = null; prgrBar = null; lyoutgrid = lyoutgroup = null;
            lyoutCtrl.DataContext = null; lyoutCtrl = null; this.DataContext = null; this.Content = null;
        }
        #endregion
    }
}
