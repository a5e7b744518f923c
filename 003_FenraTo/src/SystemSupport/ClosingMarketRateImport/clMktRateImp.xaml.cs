/*
 * Runs a grid screen that imports rate or fee files in one of four modes given by OptionCalled.
 * Refresh asks a SystemSupport service for rows, which land in the shared _ClMktRate list bound to
 * grdClMktRateImp. For a ticked row the user picks a file type and a file, and UploadFile streams
 * that file to an HTTP handler. Import checks the ticked rows, then serializes, compresses and
 * uploads them under a GUID name and calls GetClMktRateImportAsync with that name. The reply
 * writes response messages back into the rows, fills the RMS grids, and sets lcCurrdState so
 * Refresh must run before rows are ticked again.
 */
using AppControls;
using FenraTo;
using System;
using System.IO;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.Globalization;
using DevExpress.Xpf;
using DevExpress.Xpf.Grid;
using FenraTo.SystemSupportProxy;
using FenraTo.AddonProxy;
using Model;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Printing;
using DevExpress.XtraReports.UI;
using DevExpress.Data;
using DevExpress.Xpf.Controls;
using ServerSerialization;
using Microsoft.Win32;
using DevExpress.Xpf.Core;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.LayoutControl;


namespace FenraTo.SystemSupport.ClosingMarketRateImport
{
    public partial class clMktRateImp : BaseControl, IBaseControl    
    {
        #region "Global Declaration"
        /// <summary>
        /// Application object cast once. Its Current_Url is the base address for the role check and
        /// the upload handler, and its lcLicVal is read in ImportClick.
        /// </summary>
        App app = (App)Application.Current;
        /// <summary>
        /// Rows for the shortcut help grid. ShortCutBind adds them once per instance and hands them
        /// to ShortcutKeyInfo.FillGrid.
        /// </summary>
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Service client shared by every data call. FillExchange, CallSettlement and the
        /// upload-completed handler each replace it with a fresh client. Completion handlers detach
        /// through this field, so it must still hold the client that raised the event.
        /// </summary>
        private SystemSupportServiceClient loWebSrv = null;
        /// <summary>
        /// Addon client used for the role check and for option history. CheckRole creates it only
        /// when it is null, while callOptionHistory replaces it on every refresh.
        /// </summary>
        private AddonServiceClient mOptionHistory;
        /// <summary>
        /// Empty after a load. It becomes "RefreshFalse" when an import reply arrives, and while it
        /// holds that value, ticking NSelect only shows a prompt to refresh.
        /// </summary>
        string lcCurrdState = string.Empty;
        /// <summary>
        /// Uploads the compressed payload built in ImportClick. Its completion event starts the
        /// server-side import.
        /// </summary>
        private Uploader objUploader;
        /// <summary>
        /// Mode string from the constructor: "MarketRate", "PersonalAd2399", "Impindfile2322" or
        /// "Impindfile2323". Most branches in the class switch on it, and an unmatched value falls
        /// through to no-op or empty defaults.
        /// </summary>
        string lcCalledState = string.Empty;
        List<string> lcClMktRateOnFile = new List<string>();
        /// <summary>
        /// The rows behind grdClMktRateImp. A reply from the server replaces the whole list.
        /// ImportClick reads the ticked rows from this list rather than from the grid, so the grid
        /// must stay bound to this same instance.
        /// </summary>
        public List<ModClMktBkpTyp> _ClMktRate = new List<ModClMktBkpTyp>();
        /// <summary>
        /// GUID name plus ".txt", used for the upload. The import call asks the service for the
        /// same name with ".xml" in place of ".txt".
        /// </summary>
        string lcXmlFileName = string.Empty;
        /// <summary>
        /// RMS fee rows from the second output set of an import reply in "Impindfile2323" mode.
        /// </summary>
        private List<ModRmsImp> lstRMSIMP = new List<ModRmsImp>();
        /// <summary>
        /// Levied RMS rows from the third output set of an import reply in "Impindfile2323" mode.
        /// </summary>
        private List<ModRmsLevied> lstRMsLevied = new List<ModRmsLevied>();
        LDSearchWindow gcUds = null;
        /// <summary>
        /// Optional constructor filter. When both Operation and Exchcode are non-blank in
        /// "MarketRate" mode, loaded rows are narrowed to those matching COPERATION and CEXCHANGE.
        /// </summary>
        string Operation;
        string Exchcode;
        /// <summary>
        /// Sample-file descriptors from the latest load reply. FindSampleFiles searches them, and
        /// they stay null until the first load completes.
        /// </summary>
        List<SampleFiles> loSampleFiles = null;
        #endregion

        #region "Generate Grid"
        /// <summary>
        /// Column specs for grdRmsFee, each a pipe-separated list read by position: the nth header,
        /// field, visibility, width, type and summary entries together describe the nth column.
        /// </summary>
        string FieldHeader = string.Empty, FieldName = string.Empty, ColumnVisible = string.Empty, ColumnWidth = string.Empty, DataType = string.Empty, ColumnSummary = string.Empty;
        SearchBox generateCol = null;
        #endregion

        #region "RMSNotTraded"
        string lcOrignalfilename = string.Empty;
        /// <summary>
        /// Column specs for grdRmsLev, laid out the same way as the grdRmsFee specs above.
        /// </summary>
        string _FieldHeader = string.Empty, _FieldName = string.Empty, _ColumnVisible = string.Empty, _ColumnWidth = string.Empty, _DataType = string.Empty, _ColumnSummary = string.Empty;
        SearchBox _generateCol = null;
        #endregion        
        
        #region "Option Params"
        /// <summary>
        /// Audit values that callOptionHistory fills before sending them with OptionHistoryAsync.
        /// </summary>
        string MainMenu = string.Empty;
        string Menu = string.Empty;
        int nAspUniqueId = 0;
        #endregion
        /// <summary>
        /// Company financial-year bounds, parsed as day/month/year in the en-GB culture. These are
        /// field initializers, so a text that does not match "dd/MM/yyyy" throws FormatException
        /// before the constructor body runs. ImportClick uses them as inclusive limits for
        /// market-mode transaction dates.
        /// </summary>
        private DateTime LDStartDate =
           DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", CultureInfo.CreateSpecificCulture("en-GB")).Date;
        private DateTime LDEndDate =
      DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", CultureInfo.CreateSpecificCulture("en-GB")).Date;
        /// <summary>
        /// Exchcode and Operation only take effect in "MarketRate" mode, where they filter the rows
        /// loaded by FillExchange.
        /// </summary>
        public clMktRateImp(string OptionCalled, string Exchcode = "", string Operation = "")
        {
            this.InitializeComponent();
            this.Operation = Operation;
            this.Exchcode = Exchcode;

            // Registers the Crud toolbar as the base control's current action control before
            // pageInitailized wires the toolbar callbacks.
            this._CurrActionControl = this.Crud;
            lcCalledState = OptionCalled;
            // Sets up the mode and fires the first asynchronous load. CrudCall inside it sets the
            // initial button states, so the role reply below can later change the Import button.
            pageInitailized();
            // Only these two modes have a role key. CheckRole maps "MarketRate" to
            // "MARKETRATEIMPORT" and "Impindfile2322" to "MARKETIMPORT".
            if (lcCalledState == "MarketRate" || lcCalledState == "Impindfile2322")
                CheckRole();
        }

        /// <summary>
        /// Shapes the screen for the current mode, starts the first data load, and then wires the
        /// toolbar and shortcuts. Every mode reaches CrudCall and RolesFlipInitalized after the
        /// switch.
        /// </summary>
        private void pageInitailized()
        {
            // The two extra columns AddHavala and AddOblig are shown only in "MarketRate" mode.
            if (lcCalledState != "MarketRate")
               this.AddHavala.Visible= this.AddOblig.Visible = false;
            switch (lcCalledState)
            {
                // The row double-click handler is attached only in this mode, so double-clicking a
                // file cell opens the upload only here.
                case "MarketRate":
                    lblTranDt.Visibility = System.Windows.Visibility.Hidden;
                    FillExchange();
                    RMSFee.Visibility = System.Windows.Visibility.Hidden;
                    RMSLevied.Visibility = System.Windows.Visibility.Hidden;
                    vwRmsFee.ReportCode = "738";
                    vwClMktRateImp.RowDoubleClick += new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(vwClMktRateImp_RowDoubleClick);
                    break;
                // Reuses the grid for a date range: EndDate becomes visible at column index 4 and
                // the TrnDate column is relabelled "Start Date".
                case "PersonalAd2399":
                    lblTranDt.Visibility = Visibility.Hidden;
                    EndDate.Visible = true;
                    EndDate.VisibleIndex = 4;
                    TrnDate.Header = "Start Date";
                    FillExchange();
                    RMSFee.Visibility = System.Windows.Visibility.Hidden;
                    RMSLevied.Visibility = System.Windows.Visibility.Hidden;
                    vwClMktRateImp.ReportCode = "546";
                    break;
                // Both settlement modes set the date picker to the company system date and load
                // settlement rows for that date. The header set here remains only for
                // "Impindfile2323", because "Impindfile2322" overwrites it below.
                case "Impindfile2322":
                case "Impindfile2323":
                    this.MainTab.Header = "Import RMS Fee";
                    dtpTranDate.EditValue = DateTime.ParseExact(CurrentCompany.sysDate, "dd/MM/yyyy", CultureInfo.CreateSpecificCulture("en-GB")).Date;
                    CallSettlement();
                    if (lcCalledState.Equals("Impindfile2322"))
                    {
                        this.MainTab.Header = "RBI Reference Rate";
                        vwClMktRateImp.ReportCode = "544";
                        RMSFee.Visibility = System.Windows.Visibility.Hidden;
                        RMSLevied.Visibility = System.Windows.Visibility.Hidden;
                    }
                    else
                    {
                        vwClMktRateImp.ReportCode = "545";
                        RMSFee.Visibility = System.Windows.Visibility.Visible;
                        RMSLevied.Visibility = System.Windows.Visibility.Visible;
                        // The RMS grids are visible from the start in this mode, so their columns
                        // are built now. GridColumnGenerator takes its non-market branch here.
                        GridColumnGenerator();
                    }
                    break;
            }
            CrudCall();            
            this.RolesFlipInitalized();
        }

        /// <summary>
        /// Double-click acts only when a row is focused and the current column is CFILENAME, and
        /// then runs the same path as the upload button with null arguments.
        /// </summary>
        void vwClMktRateImp_RowDoubleClick(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
        {
            if (grdClMktRateImp.GetFocusedRow() != null)
            {
                if (grdClMktRateImp.CurrentColumn.FieldName == "CFILENAME")
                {
                    btnUploader_Click(null, null);
                }
            }
        }

        /// <summary>
        /// Only binds the shortcut list. No role logic runs here.
        /// </summary>
        private void RolesFlipInitalized()
        {
            ShortCutBind();
        }
        private void ShortCutBind()
        {
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            // STr4 carries the role key for the Import entry, the same key CheckRole sends, and it
            // is empty for the modes without a role check.
            lstShortcutInfo.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = lcCalledState == "Impindfile2322" ? "MARKETIMPORT" : lcCalledState == "MarketRate" ? "MARKETRATEIMPORT" : "" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
        /// <summary>
        /// Connects the toolbar buttons to local methods. Each lambda returns true once its action
        /// has been started, not once any asynchronous work has finished.
        /// </summary>
        private void CrudCall()
        {
            Crud.RefreshFunc = () => { fnRefreshClick(); return true; };
            Crud.ImportFunc = () => { ImportClick(); return true; };
                Crud.InfoFunc = () => { InfoClick(); return true; };

            // "Impindfile2323" starts with Refresh and Import enabled. The other modes start with
            // both disabled. In "MarketRate" the load reply enables Import when it auto-uploads a
            // file, and picking a file enables it in any mode.
            if (lcCalledState == "Impindfile2323")
                BtnEnableDissable(true, true);
            else
                BtnEnableDissable(false, false);
        }
        /// <summary>
        /// Sets a base-class flag that shows the shortcut help.
        /// </summary>
        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        #region "Upload"
        /// <summary>
        /// Picks and uploads the file for the selected row. A row with a blank file type is refused
        /// and focus moves to the type column. A null CFILETYPE throws in Trim, and the catch below
        /// logs it.
        /// </summary>
        private void btnUploader_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                ModClMktBkpTyp obj = grdClMktRateImp.SelectedItem as ModClMktBkpTyp;
                if (obj == null) return;
                if (obj.CFILETYPE.Trim() == string.Empty)
                {
                    MessageHelper.Show("File Type cannot be left Blank");
                    grdClMktRateImp.CurrentColumn = this.grdClMktRateImp.Columns["CFILETYPE"];
                }
                else
                {
                    Microsoft.Win32.OpenFileDialog openFileDialog = new Microsoft.Win32.OpenFileDialog();
                    UploadControl UploadProgressBar = new UploadControl();
                    openFileDialog.Filter = "(*.*)|*.*";
                    openFileDialog.Multiselect = false;
                    // The || short-circuits: if the row's CFILENAME already names an existing
                    // file, the dialog is never shown and that path is used. Otherwise the dialog
                    // opens, and cancelling ends the method without changes.
                    if ((!string.IsNullOrWhiteSpace(obj.CFILENAME) && File.Exists(obj.CFILENAME)) || openFileDialog.ShowDialog() == true)
                    {
                        if (!string.IsNullOrWhiteSpace(obj.CFILENAME) && File.Exists(obj.CFILENAME))
                            openFileDialog.FileName = obj.CFILENAME;
                        obj.tcMainFilename = openFileDialog.FileName;
                        // UploadFile returns only the short file name, or null if the upload could
                        // not start. The grid shows that name in CFILENAME and keeps the full path
                        // in CORIGINALFileName. The upload itself runs on asynchronously.
                        obj.CNEWFILENAME = this.UploadFile(new FileInfo(openFileDialog.FileName), openFileDialog.FileName, UploadProgressBar, "btnPath1");
                        grdClMktRateImp.SetCellValue(grdClMktRateImp.View.FocusedRowHandle, this.grdClMktRateImp.Columns["CFILENAME"], obj.CNEWFILENAME);
                        grdClMktRateImp.SetCellValue(grdClMktRateImp.View.FocusedRowHandle, this.grdClMktRateImp.Columns["CORIGINALFileName"], openFileDialog.FileName);
                        // After a file is attached, Refresh is disabled and Import enabled, so the
                        // user imports before reloading.
                        BtnEnableDissable(false,true);
                        grdClMktRateImp.CurrentColumn = this.grdClMktRateImp.Columns["CRESPONSEMSG"];
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region "grdClMktRateImp_Events"
        /// <summary>
        /// Keeps column editability in line with the newly focused row. An unticked row is fully
        /// editable. A ticked row gets its file-type list rebuilt and its date, type and file
        /// columns locked.
        /// </summary>
        private void vwClMktRateImp_FocusedRowChanged(object sender, DevExpress.Xpf.Grid.FocusedRowChangedEventArgs e)
        {
            ModClMktBkpTyp RMSModel = e.NewRow as ModClMktBkpTyp;
            if (RMSModel == null) return;
            if (!RMSModel.NSelect)
            {
                cExchBook.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                TrnDate.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                cFileType.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                CFileName.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                if (lcCalledState == "PersonalAd2399")
                    EndDate.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                if (lcCalledState == "MarketRate")
                {
                    this.AddHavala.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    this.AddOblig.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                }
            }
            else if (RMSModel.NSelect)
            {
                // Rebuilds the list for the first selected row handle, which is not necessarily
                // the new focused row. FileTypeLoaded also writes the first option into that row's
                // file type cell.
                FileTypeLoaded(RMSModel, (grdClMktRateImp.GetSelectedRowHandles().FirstOrDefault()));
                TrnDate.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                cFileType.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                CFileName.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                if (lcCalledState == "PersonalAd2399")
                    EndDate.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                if (lcCalledState == "MarketRate")
                {
                    // In "MarketRate" mode AddOblig is locked only for operations "N", "XC" and
                    // "FX", while AddHavala is locked for every ticked row.
                    if (RMSModel.COPERATION == "N" || RMSModel.COPERATION == "XC" || RMSModel.COPERATION == "FX")
                        this.AddOblig.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    this.AddHavala.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
            }
        }

        /// <summary>
        /// Sets IsFileExists on the selected row when loSampleFiles holds an entry whose cFileType
        /// equals mode-exchange-book and whose cInternalFileFormat equals the row's file type.
        /// </summary>
        private void FindSampleFiles()
        {
            SampleFiles loSamplefile;
            ModClMktBkpTyp obj = grdClMktRateImp.SelectedItem as ModClMktBkpTyp;
            if (obj == null || string.IsNullOrWhiteSpace(obj.CFILETYPE)) return;
            obj.IsFileExists = false;
            // Only the two modes below set a prefix. In the other modes the key starts with "-".
            // Example: in "MarketRate" with exchange "X1" and book "FU", the key is
            // "MarketRate-X1-FU".
            string lcSampleOpt = "";
            switch (lcCalledState)
            {
                case "MarketRate":
                    lcSampleOpt = "MarketRate";
                    break;
                case "Impindfile2322":
                    lcSampleOpt = "RBIRate";
                    break;
            }
            loSamplefile = loSampleFiles.Where(x => x.cFileType.Trim() == lcSampleOpt + "-" + obj.CEXCHANGE.Trim() + "-" + obj.CBOOKTYPE.Trim() && x.cInternalFileFormat.Trim() == obj.CFILETYPE.Trim()).FirstOrDefault();
            if (loSamplefile != null)
                obj.IsFileExists = true;
        }

        /// <summary>
        /// Reacts to edits in the main grid. Ticking or unticking a row resets its file, type and
        /// response cells and changes editability. Changing the file type in "MarketRate" locks the
        /// extra columns and rechecks the sample file.
        /// </summary>
        private void vwClMktRateImp_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            if (e.Column == null) return;
            ModClMktBkpTyp currentrow = e.Row as ModClMktBkpTyp;

            switch (e.Column.FieldName)
            {
                case "NSelect":
                    // After an import the user must refresh first. The break leaves the whole
                    // switch, so FindSampleFiles below is skipped and the tick stays as entered.
                    if (lcCurrdState.Equals("RefreshFalse"))
                    {
                        MessageHelper.Show("Please click on Refresh Button");
                        break; 
                    }
                    // Reads the new tick value from the focused row, not from e.Row.
                    if (Convert.ToBoolean(grdClMktRateImp.GetCellValue(grdClMktRateImp.View.FocusedRowHandle, this.grdClMktRateImp.Columns["NSelect"])))
                    {
                        TrnDate.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        cFileType.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        CFileName.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        if (lcCalledState == "PersonalAd2399")
                            EndDate.AllowEditing = DevExpress.Utils.DefaultBoolean.False;

                        if (lcCalledState == "MarketRate")
                        {
                            var RMSModel = grdClMktRateImp.SelectedItem as ModClMktBkpTyp;
                            if (RMSModel.COPERATION == "N" || RMSModel.COPERATION == "XC" || RMSModel.COPERATION == "FX")
                                this.AddOblig.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            this.AddHavala.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        }


                        // The cells are set to a single space, not null, so later Trim calls do
                        // not throw, while ImportClick's IsNullOrWhiteSpace still treats the row
                        // as having no file.
                        grdClMktRateImp.SetCellValue(grdClMktRateImp.View.FocusedRowHandle, this.grdClMktRateImp.Columns["CFILETYPE"], " ");

                        grdClMktRateImp.SetCellValue(grdClMktRateImp.View.FocusedRowHandle, this.grdClMktRateImp.Columns["CFILENAME"], " ");

                        grdClMktRateImp.SetCellValue(grdClMktRateImp.View.FocusedRowHandle, this.grdClMktRateImp.Columns["CRESPONSEMSG"], " ");
                        // Runs after the clearing above, so the file type ends up as the first
                        // option FileTypeLoaded builds rather than the blank.
                        FileTypeLoaded(currentrow, e.RowHandle);
                    }
                    else
                    {
                        cExchBook.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        TrnDate.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        cFileType.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        CFileName.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        if (lcCalledState == "PersonalAd2399")
                            EndDate.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        if (lcCalledState == "MarketRate")
                        {
                            this.AddHavala.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            this.AddOblig.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        }
                        grdClMktRateImp.SetCellValue(grdClMktRateImp.View.FocusedRowHandle, this.grdClMktRateImp.Columns["CFILETYPE"], " ");
                        grdClMktRateImp.SetCellValue(grdClMktRateImp.View.FocusedRowHandle, this.grdClMktRateImp.Columns["CFILENAME"], " ");
                        grdClMktRateImp.SetCellValue(grdClMktRateImp.View.FocusedRowHandle, this.grdClMktRateImp.Columns["CRESPONSEMSG"], " ");
                    }
                    // Runs for both tick and untick, so IsFileExists is refreshed against the
                    // row's current file type.
                    FindSampleFiles();
                    break;

                case "CFILETYPE":
                    if (lcCalledState == "MarketRate")
                    {
                        currentrow = grdClMktRateImp.SelectedItem as ModClMktBkpTyp;
                        this.AddOblig.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        this.AddHavala.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        FindSampleFiles();
                    }
                    break;
            }

        }

        /// <summary>
        /// Pressing Space in the file-type column makes the combo open at once and autocomplete as
        /// the user types. Any exception is logged and swallowed.
        /// </summary>
        private void vwClMktRateImp_KeyDown(object sender, KeyEventArgs e)
        {
            try
            {
                if (e.Key == Key.Space)
                {
                    if (grdClMktRateImp.CurrentColumn.FieldName == "CFILETYPE")
                    {
                        try
                        {
                            ccboFiletype.ImmediatePopup = true;
                            ccboFiletype.AutoComplete = true;
                        }
                        catch (Exception ex)
                        {
                            LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        

        /// <summary>
        /// When the date picker loses focus, an empty value becomes the current time. If
        /// Helper.DateCheck accepts the date against the company start and end dates, rows are
        /// reloaded for the mode.
        /// </summary>
        private void dtpTranDate_LostFocus(object sender, RoutedEventArgs e)
        {
            DateEdit dt = sender as DateEdit;
            if (dt.EditValue == null) dt.DateTime = System.DateTime.Now;
            if (Helper.DateCheck(dtpTranDate, CurrentCompany.Startdate, CurrentCompany.Enddate))
            {
                switch (lcCalledState)
                {
                    case "MarketRate":
                    case "PersonalAd2399":
                        FillExchange();
                        break;
                    case "Impindfile2322":
                    case "Impindfile2323":
                        CallSettlement();
                        break;
                }
            }
        }

        #endregion
      
        #region "Methods"
        /// <summary>
        /// Asks the addon service whether the user may import under this mode's role key. The
        /// client is pointed at app.Current_Url when it is first created.
        /// </summary>
        private void CheckRole()
        {
            if (mOptionHistory == null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                EndpointAddress endPoint = new EndpointAddress(app.Current_Url);
                mOptionHistory.Endpoint.Address = endPoint;
            }
            // Subscribed before the asynchronous call so the reply cannot be missed. The handler
            // detaches itself, so repeated calls do not stack handlers.
            mOptionHistory.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            mOptionHistory.GetRolesDetailsAsync(lcCalledState == "MarketRate" ? "MARKETRATEIMPORT" : lcCalledState == "Impindfile2322" ? "MARKETIMPORT" : "", "", "", null);
        }

        /// <summary>
        /// Enables or disables Import from the first element of the result, converted with
        /// Convert.ToBoolean. An empty or null result leaves the button as it is. The reply can
        /// arrive before or after the load reply, and whichever sets the Import button last wins.
        /// </summary>
        void mOptionHistory_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);

            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
            {
                Crud.EnableButton(ButtonType.ImportButton, Convert.ToBoolean(e.Result[0]));
            }
        }

        /// <summary>
        /// Builds the columns of the two response grids from pipe-separated specs through new
        /// SearchBox instances. "MarketRate" gets eight market-rate columns in grdRmsFee. Any other
        /// mode gets nine RMS transaction columns. grdRmsLev gets the same three client fee columns
        /// in both cases.
        /// </summary>
        public void GridColumnGenerator()
        {
           if (lcCalledState == "MarketRate")
            {
                RMSFee.Visibility = System.Windows.Visibility.Visible;
                this.RMSFee.Header = "Response Details";
                // Each spec string below has eight segments. For example, the first column has
                // header "Scrip Code", field cScripcode, visibility "Y", width 100 and type "C".
                FieldHeader = "Scrip Code|Scrip Series|Exchange|Instrument Type|Expiry Date|Strike Price|Option Type|Market Rate";
                FieldName = "cScripcode|cScripseries|cExchcode|cInstrumenttype|dExpirydate|nStrikeprice|cOptiontype|nMarketrate";
                ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y";
                ColumnWidth = "100|50|80|80|100|90|80|100";
                DataType = "C|C|C|C|D|N4|C|N4";
                ColumnSummary = "N|N|N|N|N|N|N|N";


            }
            else
            {
                FieldHeader = "TM ID|Transaction Date|Terminal Code|Client Code|Client Name|Symbol|Exp. Date|Quantity|RMS value";
                FieldName = "CTMID|DTRANSACTIONDATE|CTERMINALCODE|CCLIENTCODE|CCLIENTNAME|CSYMBOL|DEXPIRYDATE|NQUANTITY|NRMSVALUE";
                ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
                ColumnWidth = "80|100|100|120|180|80|100|80|100";
                DataType = "C|DT|C|C|C|C|DT|N2|N2";
                ColumnSummary = "N|N|N|N|N|N|N|N|N";
            }
            generateCol = new SearchBox();
            generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, grdRmsFee);

            _FieldHeader = "Client Code|Client Name|RMS Fee";
            _FieldName = "CCLIENTCODE|CCLIENTNAME|NRMSVALUE";
            _ColumnVisible = "Y|Y|Y";
            _ColumnWidth = "120|180|100";
            _DataType = "C|C|N2";
            _ColumnSummary = "N|N|N";
            _generateCol = new SearchBox();
            _generateCol.Generate(_FieldHeader, _FieldName, _ColumnVisible, _ColumnWidth, _DataType, _ColumnSummary, grdRmsLev);
        }
        /// <summary>
        /// Loads exchange and book rows for the mode. The reply comes to
        /// loWebSrv_getExchDetailsCompleted, which clears IsLoading.
        /// </summary>
        private void FillExchange()
        {
            IsLoading = true;
            // A fresh client on each call, taken from ServiceFactory rather than pointed at
            // app.Current_Url as in CheckRole.
            loWebSrv = ServiceFactory.CreateSystemSupportClient();
            loWebSrv.getExchDetailsCompleted += new EventHandler<getExchDetailsCompletedEventArgs>(loWebSrv_getExchDetailsCompleted);
            loWebSrv.getExchDetailsAsync(lcCalledState, null);
        }
        /// <summary>
        /// Records the refresh in option history and then reloads. Settlement modes reload only
        /// when the picker date passes Helper.DateCheck, so an out-of-range date leaves the grid
        /// unchanged.
        /// </summary>
        private void fnRefreshClick()
        {
            callOptionHistory(lcCalledState);
            switch (lcCalledState)
            {
                case "MarketRate":
                case "PersonalAd2399":
                    FillExchange();
                    break;
                case "Impindfile2322":
                case "Impindfile2323":
                    if (Helper.DateCheck(dtpTranDate, CurrentCompany.Startdate, CurrentCompany.Enddate))
                    {
                        CallSettlement();
                    }
                    break;
            }
        }

        /// <summary>
        /// Sends an audit entry for the refresh with the menu path and id of the mode. No
        /// completion handler is attached. An unmatched mode resends whatever values the fields
        /// already hold.
        /// </summary>
        private void callOptionHistory(string lcCalledState)
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            if (lcCalledState == "MarketRate")
            {

                MainMenu = "System Support";
                this.Menu = "System Support-Import Data Files-Import Market Rate-Refresh Click";
                nAspUniqueId = 2321;
            }
            else if (lcCalledState == "Impindfile2322")
            {
                MainMenu = "System Support";
                this.Menu = "System Support-Import Data Files-RBI Reference Rate-Refresh Click";
                nAspUniqueId = 2322;
            }
            else if (lcCalledState == "Impindfile2323")
            {
                MainMenu = "System Support";
                this.Menu = "System Support-Import Data Files-Import RMS Fee-Refresh Click";
                nAspUniqueId = 2322;
            }
            else if (lcCalledState == "PersonalAd2399")
            {
                MainMenu = "Personal Addon II";
                this.Menu = "Personal Addon II-Dalvezo Import Market Rate-Refresh Click";
                nAspUniqueId = 2399;
            }
            mOptionHistory.OptionHistoryAsync(MainMenu, this.Menu, nAspUniqueId, null);
        }

        /// <summary>
        /// Starts an asynchronous upload of one file through UploadControl and returns its short
        /// name straight away, before the transfer ends. IsLoading is cleared later by the
        /// completion or error handler, or here at once if setup throws, in which case null is
        /// returned.
        /// </summary>
        public string UploadFile(FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar, string tcButton)
        {
            //Return String is File Name.
            try
            {
                this.IsLoading = true;
                UploadProgressBar.Items.Clear();
                System.IO.Stream istream = null;
                istream = vFileInfo.OpenRead();
                UploadProgressBar.Items.Add(new ItemInfo(FileName, istream, null));

                // The handler address comes from the service URL by text replacement, so
                // ".../service1.svc" becomes ".../Handler/ImportHairCut.ashx". The replacement is
                // case-sensitive, and a URL without that exact segment is used unchanged.
                UploadProgressBar.WebHandlerUri = new Uri(((App)Application.Current).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));
                UploadProgressBar.UploadError += new EventHandler<UploadErrorEventArgs>(UploadProgressBar_UploadError);
                UploadProgressBar.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);
                UploadProgressBar.Visibility = Visibility.Visible;
                UploadProgressBar.StartUpload();
                return vFileInfo.Name;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }

        void UploadProgressBar_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            IsLoading = false;
        }

        void UploadProgressBar_UploadError(object sender, UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
            IsLoading = false;
        }
        #endregion
        #region ImportClick
        /// <summary>
        /// Checks the ticked rows and starts the import by uploading them as a compressed payload.
        /// The server call is made later by objUploader_FileUploadCompleted. Any failed check shows
        /// a message and returns with Import still available.
        /// </summary>
        private void ImportClick()
        {
            try
            {
                // Ticked rows with no usable file name, including the single-space placeholder,
                // are unticked and marked "File is not Selected" so they drop out of the import.
                foreach (var item in _ClMktRate.Where(x => x.NSelect && string.IsNullOrWhiteSpace(x.CFILENAME)))
                {

                    item.NSelect = false;
                    item.CRESPONSEMSG = "File is not Selected";
                }

                // Commits any cell still being edited so the row objects hold the values the
                // filters below read.
                vwClMktRateImp.CommitEditing();
                List<ModClMktBkpTyp> objClMktRate = _ClMktRate.Where(row => row.NSelect).ToList();
                // Only the first ticked row is checked for a non-blank type and file here. Other
                // rows are checked later only for a null or "None" type and a null file name.
                if ((objClMktRate != null) & objClMktRate.Count > 0 && objClMktRate[0].CFILETYPE.Trim() != string.Empty && objClMktRate[0].CFILENAME.Trim() != string.Empty)
                {
                    switch (lcCalledState)
                    {
                        case "Impindfile2322":
                        case "Impindfile2323":
                            // Settlement modes refuse the whole batch if any ticked row is dated
                            // after today.
                            List<ModClMktBkpTyp> futChkLst = objClMktRate.Where(x => x.DTRANDATE > DateTime.Today).ToList();
                            if (futChkLst.Count > 0)
                            {
                                MessageHelper.Show("Transaction Date cannot be greater than Today's Date", "Transaction Date Problem");
                                MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() => { this.grdClMktRateImp.Focus(); }));
                                return;
                            }
                            break;
                        case "MarketRate":
                        case "PersonalAd2399":
                            // For this one licence value, future dates are not checked. Rows dated
                            // on a Friday produce a reminder message, but the import carries on.
                            if (app.lcLicVal == "FOR-000001")
                            {
                                List<ModClMktBkpTyp> EveChkLst = objClMktRate.Where(x => x.DTRANDATE.DayOfWeek.ToString().ToUpper() == "FRIDAY").ToList();
                                if (EveChkLst.Count > 0)
                                {
                                    MessageHelper.Show("Please Import Market Rate file for Non Trading Days.");
                                }
                            }
                            else
                            {
                                futChkLst = objClMktRate.Where(x => x.DTRANDATE > DateTime.Today).ToList();
                                if (futChkLst.Count > 0)
                                {
                                    MessageHelper.Show("Transaction Date cannot be greater than Today's Date", "Transaction Date Problem");
                                    MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() => { this.grdClMktRateImp.Focus(); }));
                                    return;
                                }
                            }

                                // Each ticked market row must fall within LDStartDate and
                                // LDEndDate inclusive. For example, a row dated one day before
                                // LDStartDate gives Compare > 0, so the start-date message names
                                // its exchange, book and settlement and the import stops at that
                                // row.
                                if (objClMktRate.Count > 0)
                                {
                                    foreach (var VarObjClMktRate in objClMktRate)
                                    {
                                        if (DateTime.Compare(LDStartDate, VarObjClMktRate.DTRANDATE) > 0)
                                        {
                                            MessageHelper.Show("Start date does not fall within the dates specified in Setup Parameters for " + VarObjClMktRate.CEXCHANGE + '-' + VarObjClMktRate.CBOOKTYPE + '-' + VarObjClMktRate.NSettlement, "Transaction Date problem");
                                            return;
                                        }
                                        if (DateTime.Compare(VarObjClMktRate.DTRANDATE, LDEndDate) > 0)
                                        {
                                            MessageHelper.Show("End date does not fall within the dates specified in Setup Parameters for " + VarObjClMktRate.CEXCHANGE + '-' + VarObjClMktRate.CBOOKTYPE + '-' + VarObjClMktRate.NSettlement, "Transaction Date problem");
                                            return;
                                        }
                                    }
                                }
                            break;
                    }

                    // A type of "None" comes from FileTypeLoaded when no format exists for the
                    // row, and it blocks the whole batch.
                    List<ModClMktBkpTyp> objClMktRateFileType = objClMktRate.Where(x => x.CFILETYPE == null || x.CFILETYPE == "None").ToList();
                    if (objClMktRateFileType != null && objClMktRateFileType.Count > 0)
                    {
                        MessageHelper.Show("Please Select File Type", "File Type Problem");
                        MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() => { this.grdClMktRateImp.Focus(); }));
                        return;
                    }

                    List<ModClMktBkpTyp> objClMktRateFileName = objClMktRate.Where(x => x.CFILENAME == null).ToList();
                    if (objClMktRateFileName.Count > 0)
                    {
                        MessageHelper.Show("Please Enter File Name", "File Name Problem");
                        MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() => { this.grdClMktRateImp.Focus(); }));
                        return;
                    }
                    IsLoading = true;
                    // A new GUID per import, so each upload has its own name. The completion
                    // handler builds the server-side name from it.
                    lcXmlFileName = Guid.NewGuid().ToString() + ".txt";

                    // Serializes only the ticked rows and compresses them before upload. IsLoading
                    // stays true until the import reply or an upload error.
                    var serializedObject = ServerSerialization.Client.Serialize(objClMktRate);
                    var compressedObject = DeCompressor.GetCompressedByteArray(serializedObject);

                    objUploader = new Uploader(lcXmlFileName, compressedObject);
                    objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                    objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                    objUploader.StartUpload();

                }
                else
                {
                    MessageHelper.Show("Please Select FileType & File ", "Data Selection Problem", grdClMktRateImp);
                    return;
                }
            }
            catch (Exception ex)
            {
                // On an unexpected error the busy state is cleared and Import is enabled again so
                // the user can retry.
                BtnEnableDissable(false, true);
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }



        /// <summary>
        /// An upload failure is shown as it comes and the busy state is cleared. The rows stay
        /// ticked, so Import can be run again.
        /// </summary>
        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
            IsLoading = false;
        }

        /// <summary>
        /// Shows the stored file type as text in the CFILETYPE column for ticked rows. Other rows
        /// keep the grid's default display.
        /// </summary>
        private void grdClMktRateImp_CustomColumnDisplayText(object sender, CustomColumnDisplayTextEventArgs e)
        {
            ModClMktBkpTyp RMSModel = e.Row as ModClMktBkpTyp;
            if (e.Column.FieldName == "CFILETYPE")
            {
                if (RMSModel == null)
                    return;
                if (RMSModel.NSelect)
                {
                    e.DisplayText = RMSModel.CFILETYPE;
                }
                else if (RMSModel.NSelect & RMSModel.CRESPONSEMSG == null)
                {
                    e.DisplayText = "";
                }
            }
        }
        #endregion

        /// <summary>
        /// Left empty. Dispose detaches it along with the other view handlers.
        /// </summary>
        private void vwClMktRateImp_ShownEditor(object sender, EditorEventArgs e)
        {
        }

        private void vwClMktRateImp_GotKeyboardFocus(object sender, KeyboardFocusChangedEventArgs e)
        {
        }

        #region "Methods"
        /// <summary>
        /// Loads settlement rows for the picker date and mode. The leading arguments are passed as
        /// fixed values, and the reply comes to loWebSrv_getSettlementmaster_RBIRefCompleted.
        /// </summary>
        private void CallSettlement()
        {
            this.IsLoading = true;
            loWebSrv = ServiceFactory.CreateSystemSupportClient();
            loWebSrv.getSettlementmaster_RBIRefCompleted += new EventHandler<getSettlementmaster_RBIRefCompletedEventArgs>(loWebSrv_getSettlementmaster_RBIRefCompleted);
            loWebSrv.getSettlementmaster_RBIRefAsync(9, "", "", 0, dtpTranDate.DateTime, lcCalledState, null);
        }

        /// <summary>
        /// Builds the file-type choices for a row from the mode, its operation, its permitted
        /// segment and its book code, binds them to the combo, and writes the first choice into the
        /// row at handle Row. A null in any of the four row fields throws in ToString.
        /// </summary>
        private void FileTypeLoaded(ModClMktBkpTyp obj, int Row)
        {
            List<ModImportFileType> lstImportFileType = new List<ModImportFileType>();
            String BookTyp = obj.CBOOKTYPECODE.ToString();
            String Flag = obj.COPERATION.ToString();
            String Mkt = obj.CSEGMENTPERMITTED.ToString();
            String Exch = obj.CEXCHANGE.ToString();
            switch (lcCalledState)
            {
                case "MarketRate":
                case "PersonalAd2399":
                    // Example: operation "N", segment "D", book "FU" gives CN Format, PS Format,
                    // MD Format and Site Csv, so "CN Format" becomes the row's type. A combination
                    // with no case, such as operation "B" with book "XX", adds nothing and falls
                    // to "None" below.
                    switch (Flag)
                    {
                        case "B": //BSE
                            switch (Mkt)
                            {
                                case "C":
                                    switch (BookTyp)
                                    {
                                        case "C":
                                        case "CA":
                                        case "CO":
                                        case "F":
                                        case "NA":
                                        case "NM":
                                        case "OK":
                                        case "SO":
                                            lstImportFileType.Add(new ModImportFileType { CFILETYPE = "CP Format" });
                                            // Book "NM" is the only one here that also offers
                                            // "Bond", after "CP Format", so "CP Format" stays the
                                            // default.
                                            if (BookTyp == "NM")
                                                lstImportFileType.Add(new ModImportFileType { CFILETYPE = "Bond" });
                                            break;
                                        case "ZZ":
                                            lstImportFileType.Add(new ModImportFileType { CFILETYPE = "None" });
                                            break;

                                    }
                                    break;
                                case "D":
                                    switch (BookTyp)
                                    {
                                        case "FU":
                                        case "OP":
                                            lstImportFileType.Add(new ModImportFileType { CFILETYPE = "Csv Format" });
                                            lstImportFileType.Add(new ModImportFileType { CFILETYPE = "PS Format" });
                                            lstImportFileType.Add(new ModImportFileType { CFILETYPE = "Clearing" });
                                            break;
                                    }
                                    break;
                            }
                            break;

                        case "N": //NSE
                            switch (Mkt)
                            {
                                case "C":
                                    switch (BookTyp)
                                    {
                                        case "CA":
                                        case "CO":
                                        case "NA":
                                        case "NN":
                                        case "RN":
                                        case "NW":
                                            lstImportFileType.Add(new ModImportFileType { CFILETYPE = "MD Format" });
                                            lstImportFileType.Add(new ModImportFileType { CFILETYPE = "Site Csv" });
                                            break;
                                        case "SR":
                                        case "EL":
                                        case "LB":
                                        case "LL":
                                        case "ML":
                                        case "MU":
                                            lstImportFileType.Add(new ModImportFileType { CFILETYPE = "None" });
                                            break;
                                    }
                                    break;
                                case "D":
                                    switch (BookTyp)
                                    {
                                        case "FU":
                                            lstImportFileType.Add(new ModImportFileType { CFILETYPE = "CN Format" });
                                            lstImportFileType.Add(new ModImportFileType { CFILETYPE = "PS Format" });
                                            lstImportFileType.Add(new ModImportFileType { CFILETYPE = "MD Format" });
                                            lstImportFileType.Add(new ModImportFileType { CFILETYPE = "Site Csv" });
                                            break;
                                        case "OP":
                                        case "YF":
                                            lstImportFileType.Add(new ModImportFileType { CFILETYPE = "None" });
                                            break;
                                    }
                                    break;
                            }
                            break;

                        case "M": // CALTATRA-CSV
                            switch (Mkt)
                            {
                                case "D":
                                    switch (BookTyp)
                                    {
                                        case "FU":
                                            lstImportFileType.Add(new ModImportFileType { CFILETYPE = "Csv Format" });
                                            lstImportFileType.Add(new ModImportFileType { CFILETYPE = "PS Format" });
                                            break;
                                    }
                                    break;
                            }
                            break;

                        case "MC": //MCXSX
                            switch (Mkt)
                            {
                                case "D":
                                    switch (BookTyp)
                                    {
                                        case "FU":
                                            lstImportFileType.Add(new ModImportFileType { CFILETYPE = "Csv Format" });
                                            break;
                                        case "OP":
                                            lstImportFileType.Add(new ModImportFileType { CFILETYPE = "None" });
                                            break;
                                    }
                                    break;
                            }
                            break;

                        case "MS": //MSE
                            switch (Mkt)
                            {
                                case "D":
                                    switch (BookTyp)
                                    {
                                        case "FU":
                                            lstImportFileType.Add(new ModImportFileType { CFILETYPE = "Csv Format" });
                                            break;
                                    }
                                    break;
                            }
                            break;

                        case "SX":
                            switch (Mkt)
                            {
                                case "C":
                                    switch (BookTyp)
                                    {
                                        case "NN":
                                        case "RN":
                                            lstImportFileType.Add(new ModImportFileType { CFILETYPE = "Csv Format" });
                                            break;
                                    }
                                    break;
                            }
                            break;
                        case "X": //CALTATRA
                            switch (Mkt)
                            {
                                case "D":
                                    switch (BookTyp)
                                    {
                                        case "FU":
                                            lstImportFileType.Add(new ModImportFileType { CFILETYPE = "Csv Format" });
                                            lstImportFileType.Add(new ModImportFileType { CFILETYPE = "PS Format" });
                                            break;
                                    }
                                    break;
                            }
                            break;

                        case "XC": //NCDEX
                            switch (Mkt)
                            {
                                case "D":
                                    switch (BookTyp)
                                    {
                                        case "FU":
                                            lstImportFileType.Add(new ModImportFileType { CFILETYPE = "CN Format" });
                                            lstImportFileType.Add(new ModImportFileType { CFILETYPE = "PS Format" });
                                            lstImportFileType.Add(new ModImportFileType { CFILETYPE = "MD Format" });
                                            break;
                                    }
                                    break;
                            }
                            break;

                        case "Z": //ASE
                            switch (Mkt)
                            {
                                case "D":
                                    switch (BookTyp)
                                    {
                                        case "FU":
                                            lstImportFileType.Add(new ModImportFileType { CFILETYPE = "None" });
                                            break;
                                    }
                                    break;
                            }
                            break;

                        case "ZU": // USE
                            switch (Mkt)
                            {
                                case "D":
                                    switch (BookTyp)
                                    {
                                        case "FU":
                                            lstImportFileType.Add(new ModImportFileType { CFILETYPE = "Csv Format" });
                                            break;
                                    }
                                    break;
                            }
                            break;

                        case "EZ": //cse
                            switch (Mkt)
                            {
                                case "D":
                                    switch (BookTyp)
                                    {
                                        case "FU":
                                            lstImportFileType.Add(new ModImportFileType { CFILETYPE = "Csv Format" });
                                            break;
                                    }
                                    break;
                            }
                            break;
                        case "E": // BSEGlobal
                            switch (Mkt)
                            {
                                case "D":
                                    switch (BookTyp)
                                    {
                                        case "FU":
                                            lstImportFileType.Add(new ModImportFileType { CFILETYPE = "Csv Format" });
                                            break;
                                    }
                                    break;
                                // Only under this operation does an unmatched segment add "None".
                                // Elsewhere an unmatched segment adds nothing and the empty-list
                                // fallback below supplies "None".
                                default:
                                    {
                                        lstImportFileType.Add(new ModImportFileType { CFILETYPE = "None" });
                                        break;
                                    }
                            }
                            break;

                        case "FX": //DGCX
                            switch (Mkt)
                            {
                                case "D":
                                    switch (BookTyp)
                                    {
                                        case "FU":
                                            lstImportFileType.Add(new ModImportFileType { CFILETYPE = "CN Format" });
                                            lstImportFileType.Add(new ModImportFileType { CFILETYPE = "MS Format" });
                                            lstImportFileType.Add(new ModImportFileType { CFILETYPE = "PS Format" });
                                            break;
                                    }
                                    break;
                            }
                            break;

                        case "XO":
                            switch (Mkt)
                            {
                                case "D":
                                    switch (BookTyp)
                                    {
                                        case "FU":
                                            lstImportFileType.Add(new ModImportFileType { CFILETYPE = "PS Format" });
                                            break;
                                    }
                                    break;
                            }
                            break;

                        default:
                            lstImportFileType.Add(new ModImportFileType { CFILETYPE = "None" });
                            break;
                    }
                    break;
                // Both settlement modes offer a single choice, so their type is set to "Csv
                // Format" with no selection needed.
                case "Impindfile2322"://rbi Ref rate
                case "Impindfile2323"://Rms fee
                    lstImportFileType.Add(new ModImportFileType { CFILETYPE = "Csv Format" });
                    break;
                default:
                    break;
            }
            this.ccboFiletype.DisplayMember = "CFILETYPE";
            this.ccboFiletype.ValueMember = "CFILETYPE";
            // The fallback ensures that lstImportFileType[0] below exists. A row with no matching
            // format ends up with "None", which ImportClick refuses.
            if (lstImportFileType == null || lstImportFileType.Count == 0)
                lstImportFileType.Add(new ModImportFileType { CFILETYPE = "None" });
            ccboFiletype.ItemsSource = lstImportFileType;
            grdClMktRateImp.SetCellValue(Row, this.cFileType, lstImportFileType[0].CFILETYPE);
        }

        #region BtnEnableDissable
        /// <summary>
        /// Sets the Refresh and Import toolbar buttons together. The callers switch them between
        /// load, attach and import states.
        /// </summary>
        private void BtnEnableDissable(bool Refresh, bool Import)
        {
            Crud.EnableButton(ButtonType.RefreshButton, Refresh);
            Crud.EnableButton(ButtonType.ImportButton, Import);
        }
        #endregion BtnEnableDissable
        #endregion "Methods"

        #region "WCF events"
        /// <summary>
        /// Handles the exchange and book load. It replaces _ClMktRate, stores the sample files, and
        /// in "MarketRate" mode stamps each row with the company system date and auto-uploads any
        /// row whose CFILENAME is an existing file.
        /// </summary>
        void loWebSrv_getExchDetailsCompleted(object sender, getExchDetailsCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                List<ModClMktBkpTyp> objClRateDetails = null;
                bool flag;
                loWebSrv.getExchDetailsCompleted -= new EventHandler<getExchDetailsCompletedEventArgs>(loWebSrv_getExchDetailsCompleted);
                // Continues only when DeCompressor.ErrorHandle accepts the error and Execute
                // unpacks the result. Otherwise the grid keeps its old rows.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out objClRateDetails))
                {
                    loSampleFiles = e.loSampleFile;
                    flag = false;
                    if (objClRateDetails != null)
                    {
                        lcCurrdState = string.Empty;
                        _ClMktRate = objClRateDetails;
                        if (lcCalledState == "MarketRate")
                        {
                            // The grid is bound before the loop because btnUploader_Click reads
                            // the selected item and writes cells through the grid.
                            grdClMktRateImp.ItemsSource = _ClMktRate;
                            foreach (var item in _ClMktRate)
                            {
                                item.DTRANDATE = DateTime.ParseExact(CurrentCompany.sysDate, "dd/MM/yyyy", CultureInfo.CreateSpecificCulture("en-GB"));
                                if (!string.IsNullOrWhiteSpace(item.CFILENAME) && File.Exists(item.CFILENAME))
                                {
                                    item.NSelect = true;
                                    this.grdClMktRateImp.SelectedItem = grdClMktRateImp.CurrentItem = item;
                                    // The file exists, so btnUploader_Click skips the dialog and
                                    // uploads it at once. flag records that at least one row is
                                    // ready, which later enables Import.
                                    btnUploader_Click(null, null);
                                    flag = true;
                                }
                                else
                                    item.CFILENAME = " ";
                            }
                            // The filter runs after the auto-upload loop, so rows outside it may
                            // already have started uploads.
                            if (!string.IsNullOrWhiteSpace(Operation) && !string.IsNullOrWhiteSpace(Exchcode))
                            {
                                this._ClMktRate = this._ClMktRate.Where(x => x.COPERATION == Operation && x.CEXCHANGE == Exchcode).ToList();
                            }
                        }
                        grdClMktRateImp.ItemsSource = _ClMktRate;
                        grdClMktRateImp.IsEnabled = true;
                                // Refresh stays disabled. Import is enabled only when a file was
                                // auto-attached, and "PersonalAd2399" has no auto-attach, so its
                                // flag stays false.
                                BtnEnableDissable(false, flag);
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Runs once the compressed payload is uploaded. It asks the service to import it under the
        /// same GUID with ".xml" in place of ".txt", so "g.txt" becomes "g.xml". Any other item
        /// state stops here with IsLoading still set.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            try
            {
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    loWebSrv = ServiceFactory.CreateSystemSupportClient();
                    loWebSrv.GetClMktRateImportCompleted += new EventHandler<GetClMktRateImportCompletedEventArgs>(loWebSrv_GetClMktRateImportCompleted);
                    loWebSrv.GetClMktRateImportAsync(lcXmlFileName.Replace(".txt",".xml"), lcCalledState, null);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the import result. Output set 0 holds row results. In "MarketRate" set 1 is
        /// bound to grdRmsFee. In "Impindfile2323" sets 1 and 2, when present, fill the two RMS
        /// grids.
        /// </summary>
        void loWebSrv_GetClMktRateImportCompleted(object sender, GetClMktRateImportCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                loWebSrv.GetClMktRateImportCompleted -= new EventHandler<GetClMktRateImportCompletedEventArgs>(loWebSrv_GetClMktRateImportCompleted);
                string ErrorLog = string.Empty;
                List<ListContainer> lstOutputSets = new List<ListContainer>();
                List<ModClMktBkpTyp> objClRateDetails = null;
                lstRMSIMP = new List<ModRmsImp>();
                lstRMsLevied = new List<ModRmsLevied>();
                if (DeCompressor.ErrorHandle(e.Error)
                    && DeCompressor.Execute(e.Result, out lstOutputSets))
                {
                    objClRateDetails = DeCompressor.Execute<List<ModClMktBkpTyp>>(lstOutputSets[0].ListItem);
                    if (lcCalledState.Equals("MarketRate"))
                    {
                        GridColumnGenerator();
                        // In "MarketRate" mode set 1 is read without checking the count, and the
                        // columns are rebuilt first so they match ImpMktResponse.
                        grdRmsFee.ItemsSource = DeCompressor.Execute<List<ImpMktResponse>>(lstOutputSets[1].ListItem);
                    }
                    if (lcCalledState.Equals("Impindfile2323"))
                    {
                        if (lstOutputSets.Count > 1)
                        {
                            lstRMSIMP = DeCompressor.Execute<List<ModRmsImp>>(lstOutputSets[1].ListItem);
                            grdRmsFee.ItemsSource =  lstRMSIMP;
                        }
                        if (lstOutputSets.Count > 2)
                        {
                            lstRMsLevied = DeCompressor.Execute<List<ModRmsLevied>>(lstOutputSets[2].ListItem);
                            grdRmsLev.ItemsSource =  lstRMsLevied;
                        }
                    }
                    if (objClRateDetails != null)
                    {
                        // Matches each returned row to local rows on book code, uploaded name and
                        // operation. Every match is unticked and gets the server's message, and
                        // local rows with no match keep their tick.
                        foreach (var item in objClRateDetails)
                        {
                            foreach (ModClMktBkpTyp item1 in _ClMktRate)
                            {
                                if (item1.CBOOKTYPECODE == item.CBOOKTYPECODE & item1.CNEWFILENAME == item.CNEWFILENAME & item1.COPERATION == item.COPERATION)
                                {
                                    item1.NSelect = false;
                                    item1.CRESPONSEMSG = item.CRESPONSEMSG;
                                }
                            }
                        }
                        // Clearing ItemsSource before rebinding the same list makes the grid
                        // redraw the changed row objects.
                        grdClMktRateImp.ItemsSource = null;
                        grdClMktRateImp.ItemsSource = _ClMktRate;
                        // Locks ticking until Refresh: Refresh is enabled, Import disabled, and
                        // the NSelect handler shows the prompt.
                        lcCurrdState = "RefreshFalse";
                            BtnEnableDissable(true, false);

                    }


                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Handles the settlement load for both settlement modes. It replaces _ClMktRate, stores
        /// the sample files, and auto-uploads rows whose CFILENAME is an existing file. Button
        /// states are not changed here.
        /// </summary>
        void loWebSrv_getSettlementmaster_RBIRefCompleted(object sender, getSettlementmaster_RBIRefCompletedEventArgs e)
        {
            IsLoading = false;

            List<ModClMktBkpTyp> objClRateDetails = null;
            loWebSrv.getExchDetailsCompleted -= new EventHandler<getExchDetailsCompletedEventArgs>(loWebSrv_getExchDetailsCompleted);
            if (DeCompressor.ErrorHandle(e.Error)
                && DeCompressor.Execute(e.Result, out objClRateDetails))
            {
                loSampleFiles = e.loSampleFile;
                if (objClRateDetails != null)
                {
                    lcCurrdState = string.Empty;
                    _ClMktRate = objClRateDetails;
                    grdClMktRateImp.ItemsSource = _ClMktRate;

                    grdClMktRateImp.IsEnabled = true;
                    if (lcCalledState == "Impindfile2323"|| lcCalledState == "Impindfile2322")
                    {
                        foreach (var item in _ClMktRate)
                        {
                            if (!string.IsNullOrWhiteSpace(item.CFILENAME) && File.Exists(item.CFILENAME))
                            {
                                item.NSelect = true;
                                this.grdClMktRateImp.SelectedItem = grdClMktRateImp.CurrentItem = item;
                                btnUploader_Click(null, null);
                            }
                            else
                                item.CFILENAME = " ";
                        }
                    }
                }
            }
        }

        #endregion

        #region "IBaseControl"
        /// <summary>
        /// Returns the window title for the mode. An unmatched mode returns an empty string.
        /// </summary>
        public string GetTitle()
        {
            string filter = string.Empty;
            switch (lcCalledState)
            {
                case "MarketRate":
                case "PersonalAd2399":
                    filter = "Import Market Rate";
                    break;
                case "Impindfile2322":
                    filter = "RBI Reference Rate";
                    break;
                case "Impindfile2323":
                    filter = "Import RMS Fee";
                    break;
            }
            return filter;
        }

        public Control DefaultFocusableControl
        {
            get { return null; }
        }

        /// <summary>
        /// Releases the control. It aborts both service clients, detaches the event handlers that
        /// were wired in code, and nulls the lists, spec strings and named controls. Nothing on
        /// this instance should run after it.
        /// </summary>
        public void Dispose()
        {
            lcClMktRateOnFile = null;
            _ClMktRate = null;
            lcXmlFileName = null;
            objUploader = null;
            app = null;
            if (loWebSrv != null)
            {
                // Abort ends any pending call before the handlers are detached, so a late reply
                // does not touch fields that are about to be nulled.
                loWebSrv.Abort();
                loWebSrv.getExchDetailsCompleted -= new EventHandler<getExchDetailsCompletedEventArgs>(loWebSrv_getExchDetailsCompleted);
                loWebSrv.GetClMktRateImportCompleted -= new EventHandler<GetClMktRateImportCompletedEventArgs>(loWebSrv_GetClMktRateImportCompleted);
                loWebSrv.getExchDetailsCompleted -= new EventHandler<getExchDetailsCompletedEventArgs>(loWebSrv_getExchDetailsCompleted);
                loWebSrv.getSettlementmaster_RBIRefCompleted -= new EventHandler<getSettlementmaster_RBIRefCompletedEventArgs>(loWebSrv_getSettlementmaster_RBIRefCompleted);
                loWebSrv = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
                mOptionHistory = null;
            }
            if (objUploader != null)
            {
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader = null;
            }
            if (vwClMktRateImp != null)
            {
                vwClMktRateImp.FocusedRowChanged -= new DevExpress.Xpf.Grid.FocusedRowChangedEventHandler(vwClMktRateImp_FocusedRowChanged);
                vwClMktRateImp.CellValueChanged -= new CellValueChangedEventHandler(vwClMktRateImp_CellValueChanged);
                vwClMktRateImp.KeyDown -= new KeyEventHandler(vwClMktRateImp_KeyDown);
                vwClMktRateImp.ShownEditor -= new EditorEventHandler(vwClMktRateImp_ShownEditor);
                vwClMktRateImp.GotKeyboardFocus -= new KeyboardFocusChangedEventHandler(vwClMktRateImp_GotKeyboardFocus);

                vwClMktRateImp = null;
            }
            if (dtpTranDate != null)
            {
                dtpTranDate.LostFocus -= new RoutedEventHandler(dtpTranDate_LostFocus);
            }
            if (grdClMktRateImp != null)
            {
                grdClMktRateImp.CustomColumnDisplayText -= new CustomColumnDisplayTextEventHandler(grdClMktRateImp_CustomColumnDisplayText);
                grdClMktRateImp = null;
            }
            if (loSampleFiles != null)
            {
                loSampleFiles.Clear();
                loSampleFiles = null;
            }
            FieldHeader = FieldName = ColumnVisible = ColumnWidth = DataType = ColumnSummary = null;
            _FieldHeader = _FieldName = _ColumnVisible = _ColumnWidth = _DataType = _ColumnSummary = null;
            generateCol = _generateCol = null;
            SelectRow = cExchBook = cBookType = TrnDate = EndDate = cFileType = AddHavala = AddOblig = CFileName = ResponseMessage = null;
            ccboFiletype = null;
            Crud = null;
            LayoutRoot = null;
            lblTranDt = null;
            ctxtBookType = ctxtResponseMessage = null;
            cExchange = null;
            ctxtFileName = null;
            dtEndDate = dtTrnDate = null;
            dtpTranDate = null;
            grdRmsFee = grdRmsLev = null;
            MainMenu = Menu = null;
            Exchcode = Operation = lcCurrdState = lcCalledState = null;
            RMSFee = RMSLevied = MainTab = null;
            TabCtrl = null;
            vwRmsFee = vwRmsLev = null;
            lstRMSIMP = null;
            lstRMsLevied = null;
            lstShortcutInfo = null;
        }
        #endregion
    }
}
