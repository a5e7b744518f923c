/*
 * Runs a grid screen for client brokerage slab changes in two modes chosen by the option name.
 * brClientMast1776 is the approval mode: refresh, save, cancel, print and Excel, showing only
 * pending rows. Any other name is the edit mode, with add, edit, delete, file import and job
 * scheduling. Lookup lists arrive asynchronously from the master service in one container and feed
 * the grid's editors, and cell edits move focus from client code through exchange, book type,
 * category and brokerage code. Saving packs the visible rows, plus any scheduled job, into one
 * compressed uploaded file, then asks the master service to apply that file under the current
 * value of the shared field flag.
 */
using AppControls;
using FenraTo.AddonProxy;
using FenraTo.MasterProxy;
using FenraTo.iTradeProxy;
using Model;
using ServerSerialization;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Threading;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using Microsoft.Win32;
using DevExpress.Printing;
using DevExpress.XtraPrinting;
using System.ComponentModel;
using DevExpress.XtraExport;
using DevExpress.XtraReports.UI;
using DevExpress.Xpf.Bars;
using System.Windows.Controls.Primitives;

using System.IO;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Editors.Validation.Native;

namespace FenraTo.Master.ClientMaster
{
    public partial class BrokerageSlabChange : BaseControl, IBaseControl
    {
        /// <summary>
        /// One search window instance serves every account search. Its SearchDone handler is
        /// attached in the constructor and detached and re-attached by mSearchBox_Closed, so it
        /// stays subscribed exactly once.
        /// </summary>
        LDSearchWindow gcUds = new LDSearchWindow();
        App app = (App)Application.Current;
        /// <summary>
        /// obj1 receives the account picked in the search window. obj receives the existing row
        /// that matches a newly chosen brokerage category.
        /// </summary>
        modBrokTypeChange obj1 = null;
        modBrokTypeChange obj = null;
        SearchBox generateCol = new SearchBox();

        /// <summary>
        /// oUploader is reassigned by every upload. When a scheduled job and a data save start
        /// together, it ends up referring to the data upload started second in SaveClick.
        /// </summary>
        private Uploader oUploader, objUploader;
        LookUpEdit mLookupEdit = null, mBooktypeLookup = null;

        /// <summary>
        /// These row context-menu items are added to the grid only outside approval mode, and their
        /// handlers act only while flag is "Add".
        /// </summary>
        BarButtonItem deleteRowItem = new BarButtonItem() { Content = "Delete", Name = "deleteRowItem" };
        BarButtonItem addRowItem = new BarButtonItem() { Content = "Add Record", Name = "addRowItem" };

        StreamReader streamReader = null;
        GridControl dGrid = null, mGridControl = null;

        /// <summary>
        /// Every service call creates a fresh master proxy and stores it here, so the field holds
        /// only the most recent one. Dispose detaches its handlers from that proxy alone.
        /// </summary>
        MasterServiceClient mClient = null;
        iTradeServiceClient _proxyItrade = null;
        AddonServiceClient mOptionHistory = null;

        /// <summary>
        /// lstBrokTypeChange is the working list: loaded rows, Add-mode rows, imported rows or the
        /// rows being saved, depending on the last step. _lstBrokTypeChange is its subset with
        /// napprovedby equal to 0 and backs edit, delete and the approval grid. mLstBrokCode feeds
        /// the brokerage code lookup.
        /// </summary>
        List<modBrokTypeChange> mClientList = null, lstBrokTypeChange = null, _lstBrokTypeChange = null, mLstBrokCode = new List<modBrokTypeChange>();
        /// <summary>
        /// mList is the container returned by GetExchangeList. Slot 0 holds exchanges, 1 book
        /// types, 2 brokerage categories and 3 products. Import and cell edits index into it, so
        /// they need that response to have arrived first.
        /// </summary>
        List<ListContainer> mList = null, mContainer = null;
        List<Booktype> mlstBooktype = null, lstbook = null, _Booktype = null, mlstBooktype1 = new List<Booktype>();
        List<modBrokTypeChange> lstBrokCategory = new List<modBrokTypeChange>();
        List<modBrokTypeChange> lstDistinct = null;
        List<modBrokTypeChange> lstBroktypeChange=null;
        List<getExchangemaster> lstExchange = new List<getExchangemaster>();
        List<ProductMaster> lstProduct = new List<ProductMaster>();
        List<ModelValtetoScheduler> mScheduledList = null, mNewJobStatus = null;
        List<tbllds> lstShortcutInfo = null;
        List<string> lstGroupCode = null;
        List<int> mnList = null;
        List<ProductMaster> _Prod = null;
        List<modBrokTypeChange> _lstClient = null;
        List<modBrokTypeChange> lstprocessedrecord = null;
        List<modBrokTypeChange> mExchangelst = null;

        string FieldHeader = string.Empty, FieldName = string.Empty, ColumnVisible = string.Empty, ColumnWidth = string.Empty,
               DataType = string.Empty, ColumnSummary = string.Empty, lcFilter = string.Empty, tcSubString = string.Empty,
               lcBrokCategory = string.Empty, tcFilename = string.Empty;
        byte[] mResult = null;
        /// <summary>
        /// Mode shared across handlers: "grdLock" after construction and cancel, then "Add",
        /// "Edit", "Delete" or "Import" as set by those actions. SaveClick sends it to the server
        /// and queues it in a job's query string.
        /// </summary>
        string flag = string.Empty;
        public string dDateString = string.Empty;
        /// <summary>
        /// Percentages of approved, pending and total rows, filled when loaded data arrives and
        /// shown with two decimals.
        /// </summary>
        double lnChangesOver = 0.00, lnchangespending = 0.00, RecPos = 0.00;
        string lcPercentCompleted = string.Empty;
        string _OptionName = string.Empty;
        string[] mRowData = null;
        /// <summary>
        /// The last accepted job window. OkClick compares the pickers with these values to decide
        /// whether the user changed the schedule.
        /// </summary>
        DateTime dtStDate, dtEndDate;
        /// <summary>
        /// Set once a changed schedule window passes validation in OkClick. While it is true,
        /// SaveClick adds a daily job entry and uploads it separately.
        /// </summary>
        bool _jobflag = false;
        string lcJobJrl = string.Empty, filename = string.Empty, lo_MsgStr = string.Empty, lcclientcode = string.Empty,
               lcBrokCode = string.Empty, lcProdDesc = string.Empty;
        string sRepHdr = string.Empty, lcExcelFilename = string.Empty, lcSheetName = string.Empty, lcFieldname = string.Empty, lcColorStyle = string.Empty;
        string lcClientcode = string.Empty, lcExchange = string.Empty, lcBookType = string.Empty, _lcBookType = string.Empty, lcBrokcategory = string.Empty, lcBrokerageCode = string.Empty, lcProductdesc = string.Empty;

        public BrokerageSlabChange(string OptionName)
        {
            // The crud toolbar is handed to the base control before its callbacks are wired by
            // CrudCall, so no toolbar button can fire an unset function.
            InitializeComponent();

            _CurrCRUDControl = crud;
            _OptionName = OptionName;

            this.CrudCall();

            ShortCutBind();

            // Closing the search window re-subscribes SearchDone, keeping one subscription however
            // the window was dismissed.
            gcUds.Closed += new EventHandler(mSearchBox_Closed);

            gcUds.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);

            // Starts the lookup request. The exchange, book type, category and product editors
            // stay empty until its response fills them.
            FillDetails();
            // Column 4 is hidden by position and the rest by field name. cDataSelect, NPRODUCTCODE
            // and nrecordidentifier are still read and written in code while hidden.
            grdBrokTypeChange.Columns[4].Visible = false;
            grdBrokTypeChange.Columns["cDataSelect"].Visible = false;
            grdBrokTypeChange.Columns["NPRODUCTCODE"].Visible = false;
            grdBrokTypeChange.Columns["nrecordidentifier"].Visible = false;

            // The current time is formatted to whole seconds and parsed back with en-GB, which
            // drops the fraction. For example, 14:05:09.734 becomes 14:05:09. Both pickers and the
            // stored window then start equal, so OkClick sees no change until the user edits one.
            dtstarttime.EditValue = DateTime.ParseExact(System.DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss"), "dd/MM/yyyy HH:mm:ss", new CultureInfo("en-GB"));
            dtendtime.EditValue = DateTime.ParseExact(System.DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss"), "dd/MM/yyyy HH:mm:ss", new CultureInfo("en-GB"));
            dtStDate = dtstarttime.DateTime; dtEndDate = dtendtime.DateTime;

            //Button Status
            if (_OptionName == "brClientMast1776")
            {
                // Approval mode gets only Refresh, and the approver column cannot be edited. No
                // data is requested here, so the grid stays empty until Refresh runs GetData.
                colApproved.Visible = true;
                crud.ShowRefresh = true;
                crud.ShowAdd = crud.ShowEdit = crud.ShowDelete = crud.ShowImport = crud.ShowScheduleJob = false; lgsubgroup.Visibility = Visibility.Collapsed;
                grdBrokTypeChange.Columns["napprovedby"].AllowEditing = DefaultBoolean.False;
                crud.SetEnable(ButtonType.Print, false);
            }
            else
            {
                // Edit mode hides the approver column, loads data at once and adds the add and
                // delete items to the row context menu.
                grdBrokTypeChange.Columns["napprovedby"].Visible = false;
                GetData();
                grVwBrokrageTypeChange.RowCellMenuCustomizations.Add(deleteRowItem);

                grVwBrokrageTypeChange.RowCellMenuCustomizations.Add(addRowItem);

                addRowItem.ItemClick += addRowItem_ItemClick;

                deleteRowItem.ItemClick += deleteRowItem_ItemClick;
            }
            // flag is set after GetData has been started. The data response reads it to decide
            // whether to re-enable the grid view, so this value is what that first response sees.
            flag = "grdLock";
            FillBrokeCode();
            CheckRole();
        }



        //creation of dynamic column
        private void CreateRow()
        {
            // Committing first makes sure a value still in an open cell editor is what
            // GetCellValue reads below.
            grVwBrokrageTypeChange.CommitEditing();

            // The focused row must have all six required fields before another row is allowed. The
            // first blank one shows a message and reopens that column's editor. The reopening goes
            // through the dispatcher so it runs after the message and the current input handling
            // finish.
            lcclientcode = (string)grdBrokTypeChange.GetCellValue(grVwBrokrageTypeChange.FocusedRowHandle, "cClientcode");
            lcExchange = (string)grdBrokTypeChange.GetCellValue(grVwBrokrageTypeChange.FocusedRowHandle, "CODE");
            lcBookType = (string)grdBrokTypeChange.GetCellValue(grVwBrokrageTypeChange.FocusedRowHandle, "BookType");
            lcBrokCategory = (string)grdBrokTypeChange.GetCellValue(grVwBrokrageTypeChange.FocusedRowHandle, "cBrokCategory");
            lcBrokCode = (string)grdBrokTypeChange.GetCellValue(grVwBrokrageTypeChange.FocusedRowHandle, "cBrokCode");
            lcProdDesc = (string)grdBrokTypeChange.GetCellValue(grVwBrokrageTypeChange.FocusedRowHandle, "CPRODUCTDESCRIPTION");


            if (string.IsNullOrWhiteSpace(lcclientcode))
            {
                MessageHelper.Show("Client  Code cannot be empty", "Brokerage Slab Change", true, grdBrokTypeChange, grdBrokTypeChange.Columns[grdBrokTypeChange.CurrentColumn.FieldName]);
                Dispatcher.BeginInvoke(() => { grVwBrokrageTypeChange.ShowEditor("cClientcode"); });
                return;
            }
            else if (string.IsNullOrWhiteSpace(lcExchange))
            {
                MessageHelper.Show("Exchange cannot be empty", "Brokerage Slab Change", true, grdBrokTypeChange, grdBrokTypeChange.Columns[grdBrokTypeChange.CurrentColumn.FieldName]);
                Dispatcher.BeginInvoke(() => { grVwBrokrageTypeChange.ShowEditor("CODE"); });
                return;
            }
            else if (string.IsNullOrWhiteSpace(lcBookType))
            {
                MessageHelper.Show("BookType cannot be empty", "Brokerage Slab Change", true, grdBrokTypeChange, grdBrokTypeChange.Columns[grdBrokTypeChange.CurrentColumn.FieldName]);
                Dispatcher.BeginInvoke(() => { grVwBrokrageTypeChange.ShowEditor("BookType"); });
                return;
            }
            else if (string.IsNullOrWhiteSpace(lcBrokCategory))
            {
                MessageHelper.Show("Brokerage Category cannot be empty", "Brokerage Slab Change", true, grdBrokTypeChange, grdBrokTypeChange.Columns[grdBrokTypeChange.CurrentColumn.FieldName]);
                Dispatcher.BeginInvoke(() => { grVwBrokrageTypeChange.ShowEditor("cBrokCategory"); });
                return;
            }
            else if (string.IsNullOrWhiteSpace(lcBrokCode))
            {
                MessageHelper.Show("Brokerage Code cannot be empty", "Brokerage Slab Change", true, grdBrokTypeChange, grdBrokTypeChange.Columns[grdBrokTypeChange.CurrentColumn.FieldName]);
                Dispatcher.BeginInvoke(() => { grVwBrokrageTypeChange.ShowEditor("cBrokCode"); });
                return;
            }
            else if (string.IsNullOrWhiteSpace(lcProdDesc))
            {
                MessageHelper.Show("Product Description cannot be empty", "Brokerage Slab Change", true, grdBrokTypeChange, grdBrokTypeChange.Columns[grdBrokTypeChange.CurrentColumn.FieldName]);
                Dispatcher.BeginInvoke(() => { grVwBrokrageTypeChange.ShowEditor("CPRODUCTDESCRIPTION"); });
                return;
            }


            // The new row starts blank with today as cut-off date. It is appended to
            // lstBrokTypeChange, which AddClick created, so this relies on Add mode having run
            // first.
            lstBrokTypeChange.Add(new modBrokTypeChange
            {
                cClientcode = "",
                cClientname = "",
                CODE = "",
                BookType = "",
                cBrokCode = "",
                cBrokCategory = "",
                dCutOffDt = System.DateTime.Now,
                CPRODUCTDESCRIPTION = "",
                GroupCode = "",
                cRemark = ""
            });
                      

            // The list is a plain List, which gives the grid no change notification, so the source
            // is reassigned and RefreshData is called to show the appended row.
            grdBrokTypeChange.ItemsSource = lstBrokTypeChange;

            grVwBrokrageTypeChange.CommitEditing();
            // Focus goes to the new last row and its client code column, and the editor opens
            // through the dispatcher after the refresh.
            grVwBrokrageTypeChange.MoveLastRow();
            grdBrokTypeChange.RefreshData();
            grdBrokTypeChange.CurrentColumn = grdBrokTypeChange.Columns["cClientcode"];
            Dispatcher.BeginInvoke(() => { grVwBrokrageTypeChange.ShowEditor("cClientcode"); });
            grVwBrokrageTypeChange.CloseEditor();
        }

        private void FillBrokeCode()
        {
            // Loads the brokerage codes that back the leBrokCode lookup. The response handler
            // binds them without detaching itself.
            mClient = ServiceFactory.CreateMasterClient();
            mList = new List<ListContainer>();
            IsLoading = true;
            mClient.GetBrokeTypeBrokCodeCompleted += new EventHandler<GetBrokeTypeBrokCodeCompletedEventArgs>(mClient_GetBrokeTypeBrokCodeCompleted); mClient.GetBrokeTypeBrokCodeAsync();
        }
        private void ExcelClick()
        {
            try
            {
                IsLoading = true;
                dGrid = grdBrokTypeChange;
                // Each mode logs the Excel action to option history under its own label and
                // number.
                if (_OptionName == "brClientMast1759")
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryAsync("Master", "Client Masters - Brokera_ge Slab Change - Excel Click", 1759);
                }
                if (_OptionName == "brClientMast1776")
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryAsync("Master", "Client Masters - Brokerage Slab Approval - Excel Click", 1776);
                    if (dGrid != null)
                    {
                        // In approval mode the approver column is rebound to _nApprovedBy and
                        // filled with text, so the export shows flags instead of numbers. A value
                        // of 0 becomes "N" and any other number, such as 1 or 5, becomes "Y". Loop
                        // indexes run over visible rows and are used directly as row handles.
                        if (dGrid.Columns["napprovedby"] != null)
                            dGrid.Columns["napprovedby"].FieldName = "_nApprovedBy";
                        for (int i = 0; i < dGrid.VisibleRowCount; i++)
                        {
                            int onApprovedby = Convert.ToInt32(dGrid.GetCellValue(i, "napprovedby"));
                            if (onApprovedby == 0)
                                dGrid.SetCellValue(i, "_nApprovedBy", "N");
                            else
                                dGrid.SetCellValue(i, "_nApprovedBy", "Y");
                        }
                    }
                }

                // The report header is the fixed title, the financial year and a trailing pipe.
                sRepHdr = "Brokerage Type Change Master Details - F.Y.:  "
                                            + CurrentCompany.FinancialYear + "|";

                lcExcelFilename = "BrokTypeChange.xml";
                lcSheetName = "Brokerage Type Change";
                lcFieldname = "ACCTNAME";
                lcColorStyle = "Cyan";

                // Export runs only when the grid has a data source. ExportDataGrid returns an
                // error text, or blank on success.
                if (dGrid.ItemsSource != null)
                {
                    string exploreRes = TalteTra.ExportToExcel.ExportDataGrid(dGrid, lcExcelFilename,
                                  lcSheetName, sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0);

                    if (!string.IsNullOrWhiteSpace(exploreRes))
                    {
                        // An error text saying another process holds the file is replaced with a
                        // shorter message; any other text is shown as returned.
                        if (exploreRes.Contains("The process cannot access the file"))
                            exploreRes = "File Already Open Cannot Save the File";

                        MessageHelper.Show(exploreRes, "Excel");
                    }
                }
                else
                    MessageHelper.Show("No records found for Export to Excel");

                IsLoading = false;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                // Failures are written to the error log with the method name and are not shown to
                // the user.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        private void GridColumnGenerator()
        {
            gcUds.Columns.Clear();
            gcUds.Title = "Search Window";
            // Each spec is a pipe-separated list with one entry per column, four here. All six
            // strings must list the same number of entries in the same order, so the first entries
            // of each belong to the client code column.
            FieldHeader = "Account Code|Account Name|Terminal Code|Branch Code";
            FieldName = "cClientcode|cClientname|cTerminalcode|cBranchcode";
            ColumnVisible = "Y|Y|Y|Y";
            ColumnWidth = "100|250|120|100";
            DataType = "C|C|C|C";
            ColumnSummary = "N|N|N|N";
            generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, gcUds.GridControl, "", false, "", "");
        }
        private void CrudCall()
        {
            // Every callback returns true once its handler returns, whatever that handler did, so
            // the toolbar never sees a failure from them.
            crud.AddFunc = () => { AddClick(); return true; };
            crud.SaveFunc = () => { SaveClick(); return true; };
            crud.EditFunc = () => { EditClick(); return true; };
            crud.CancelFunc = () => { CancelClick(); return true; };
            crud.InfoFunc = () => { InfoClick(); return true; };
            crud.ExcelFunc = () => { ExcelClick(); return true; };
            crud.DeleteFunc = () => { DeleteClick(); return true; };
            crud.RefreshFunc = () => { RefreshClick(); return true; };
            crud.ScheduledJobFunc = () => { ScheduleClick(); return true; };
            crud.ImportFunc = () => { ImportClick(); return true; };
        }
        private void ScheduleClick()
        {
            if (_OptionName == "brClientMast1759")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Master", "Client Masters - Brokera_ge Slab Change - Schedule Click", 1759);
            }
            // The dialog opens first and its OK action is then pointed at OkClick. Accepting the
            // schedule is what validates the times and may set _jobflag.
            JobScheduler.ShowDialog();
            JobScheduler._CurrActionControl = navCrudOK;
            navCrudOK.OkFunc = () => { OkClick(); return true; };
        }
        public void CheckRole()
        {
            // Asks the master service which toolbar buttons this option may use. The response
            // passes them to Helper.RoleButton, which may override the enable states set
            // elsewhere.
            mClient = ServiceFactory.CreateMasterClient();
            mClient.RoleCheckCompleted += new EventHandler<RoleCheckCompletedEventArgs>(mClient_RoleCheckCompleted);
            mClient.RoleCheckAsync(_OptionName);
        }
        private void OkClick()
        {
            // The job page address comes from the service address, lower-cased before replacement
            // so a mixed-case service file name still matches. For example, ".../app/service1.svc"
            // becomes ".../app/AutoJob/BrokerageSlabChange.aspx?srvSendVal=".
            lcJobJrl = app.Current_Url.ToLower().Replace("service1.svc", "AutoJob/BrokerageSlabChange.aspx?srvSendVal=");

            // A local service address makes the screen refuse to schedule, and the job window and
            // _jobflag stay as they were.
            if (lcJobJrl.Contains("localhost"))
            {
                MessageHelper.Show("You Can't Set Job");
                return;
            }

            // Validation runs only if either picker differs from the last accepted window.
            // Otherwise the stored window is simply re-saved and _jobflag keeps its previous
            // value.
            if ((dtStDate.CompareTo(dtstarttime.DateTime) != 0) || (dtEndDate.CompareTo(dtendtime.DateTime) != 0))
            {
                _jobflag = true;
                // The start must not be earlier than now, and the start must not be after the end,
                // though equal start and end pass. Either failure returns with the dialog still
                // open.
                if (dtstarttime.DateTime < System.DateTime.Now)
                {
                    MessageHelper.Show("Start DateTime Should be greater than Current DateTime", "Error Message", dtstarttime);
                    Dispatcher.BeginInvoke(() => { dtendtime.Focus(); }); return;
                }
                if (DateTime.Compare(dtstarttime.DateTime, dtendtime.DateTime) > 0)
                {
                    MessageHelper.Show("End Date Should be Greater than Start Date", "Transaction Date problem", dtendtime);
                    Dispatcher.BeginInvoke(() => { dtendtime.Focus(); }); return;
                }
                JobScheduler.Hide();
            }

            // The pickers become the new accepted window, and add, save and info are enabled with
            // refresh and cancel disabled.
            dtStDate = dtstarttime.DateTime; dtEndDate = dtendtime.DateTime;
            BtnEnableDissable(true, true, false, false, true);
            crud.SetEnable(ButtonType.ScheduleJob, true);
        }
        private void ImportClick()
        {
            if (_OptionName == "brClientMast1759")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Master", "Client Masters - Brokera_ge Slab Change - Import Click", 1759);
            }

            // Import clears the grid and working list before asking, so answering No still leaves
            // an empty grid.
            flag = "Import";

            grdBrokTypeChange.ItemsSource = null;
            lstBrokTypeChange = new List<modBrokTypeChange>();
            ErrorWindow.Result result = MessageHelper.Show("Would you like to Import File?", "File Import", MsgBoxBtnType.YesNo);

            if (result != ErrorWindow.Result.Yes)
            {
                return;
            }
            else
            {
                OpenFileDialog file = new OpenFileDialog();

                // Any file type can be picked. The only screening is the extension test below.
                file.Filter = "(*.*)|*.*";

                file.Multiselect = false;

                if (file.ShowDialog() == true)
                {
                    streamReader = new StreamReader(file.OpenFile());

                    // The test is a substring match on the upper-cased extension, so .EXE, .COM
                    // and extensions containing either text are rejected.
                    if ((Path.GetExtension(file.FileName).ToUpper().Contains("EXE")) || Path.GetExtension(file.FileName).ToUpper().Contains("COM"))
                    {
                        MessageHelper.Show("Import File Format is Not Correct", "File Selection Error");
                        return;
                    }

                    // The text is split on each newline character separately with empty entries
                    // removed, so both CRLF and LF files give one entry per line and blank lines
                    // are dropped.
                    mRowData = streamReader.ReadToEnd().Split(Environment.NewLine.ToArray(), StringSplitOptions.RemoveEmptyEntries).ToArray();

                    grdBrokTypeChange.ShowLoadingPanel = false;

                    streamReader.Close();
                    // Book types come from the book type lookup's items and products from mList
                    // slot 3 and the product editor. These need the lookup response to have
                    // arrived.
                    _Booktype = (List<Booktype>)leBooktype.ItemsSource;
                    lstProduct = DeCompressor.Execute<List<ProductMaster>>(mList[3].ListItem,"");
                    _Prod = (List<ProductMaster>)ccboProdDesc.ItemsSource;

                    lstDistinct = new List<modBrokTypeChange>();

                    for (int i = 0; i < mRowData.Count(); i++)
                    {
                        // Only lines with exactly eight pipe-separated fields are imported; others
                        // are skipped without notice. The field order is client code, exchange,
                        // group code, category, brokerage code, cut-off date, product code and
                        // approver.
                        if (mRowData[i].Split('|').Count() == 8)
                        {
                            string[] row = mRowData[i].Split('|').ToArray();

                            // Client codes are trimmed and upper-cased. Product description is
                            // looked up by product code, and book type by group code, giving null
                            // when nothing matches. The date uses Convert.ToDateTime and the
                            // numbers Convert.ToInt32, which throw on text they cannot parse.
                            lstBrokTypeChange.Add(new modBrokTypeChange
                            {
                                cClientcode = row[0] == "" ? "" : Convert.ToString(row[0].Trim()).ToUpperInvariant(),
                                CODE = row[1] == "" ? "" : Convert.ToString(row[1].Trim()),
                                cClientname = " ",
                                GroupCode = row[2] == "" ? "" : Convert.ToString(row[2].Trim()),
                                cBrokCategory = row[3] == "" ? "" : Convert.ToString(row[3].Trim()),
                                cBrokCode = row[4] == "" ? "" : Convert.ToString(row[4].Trim()),
                                dCutOffDt = Convert.ToDateTime(row[5].Trim()),
                                NPRODUCTCODE = Convert.ToInt32(row[6]),
                                napprovedby = Convert.ToInt32(row[7]),
                                CPRODUCTDESCRIPTION = _Prod.Where(x => x.NPRODUCTCODE == Convert.ToInt32(row[6].Trim())).Select(x => x.CPRODUCTDESCRIPTION).FirstOrDefault(),
                                BookType = row[2] == "" ? "" : _Booktype.Where(x => x.GroupCode.Trim() == Convert.ToString(row[2].Trim())).Select(x => x.BookType).FirstOrDefault()
                            });
                        }
                    }
                        // Grouping on every field collapses identical lines into one row. For
                        // example, two identical lines for the same client and product give one
                        // grid row. The grid is bound to these keys, whose property names match
                        // the column field names that SaveClick reads.
                        var check = (from x in lstBrokTypeChange.OrderBy(i => i.cClientcode)
                                     group x by (new
                                     {
                                         x.cClientcode,
                                         x.CODE,
                                         x.GroupCode,
                                         x.cBrokCategory,
                                         x.dCutOffDt,
                                         x.cBrokCode,
                                         x.BookType,
                                         x.CPRODUCTDESCRIPTION,
                                         x.cClientname,
                                         x.NPRODUCTCODE,
                                         x.napprovedby,
                                         x.nrecordidentifier,
                                     })).Select(x => x.Key).ToList();

                        grdBrokTypeChange.ItemsSource = check.ToList();
                        // Save is enabled so the imported rows can be sent with flag "Import".
                        crud.SetEnable(ButtonType.SaveButton, true);
                        grdBrokTypeChange.IsEnabled = true;
                }

            }
        }
        private void RefreshClick()
        {
            GetData();
        }
        private void AddClick()
        {
            // Add mode permits editing by column position, leaving only position 1 editable.
            // Position 4 is skipped, being the column hidden in the constructor.
            flag = "Add";
            grdBrokTypeChange.IsEnabled = true;
            grdBrokTypeChange.Columns[0].AllowEditing = DefaultBoolean.False;
            grdBrokTypeChange.Columns[1].AllowEditing = DefaultBoolean.True;
            grdBrokTypeChange.Columns[2].AllowEditing = DefaultBoolean.False;
            grdBrokTypeChange.Columns[3].AllowEditing = DefaultBoolean.False;
            grdBrokTypeChange.Columns[5].AllowEditing = DefaultBoolean.False;
            grdBrokTypeChange.Columns[6].AllowEditing = DefaultBoolean.False;
            grdBrokTypeChange.Columns[7].AllowEditing = DefaultBoolean.False;
            grdBrokTypeChange.Columns[8].AllowEditing = DefaultBoolean.False;

            // Add starts a fresh list with one blank row, and CreateRow appends further rows to
            // this same list.
            lstBrokTypeChange = new List<modBrokTypeChange>();
            lstBrokTypeChange.Add(new modBrokTypeChange
            {
                cClientcode = "",
                cClientname = "",
                CODE = "",
                BookType = "",
                cBrokCode = "",
                cBrokCategory = "",
                dCutOffDt = System.DateTime.Now,
                CPRODUCTDESCRIPTION = "",
                GroupCode = "",
                cRemark = ""
            });
            grdBrokTypeChange.ItemsSource = null;

            grdBrokTypeChange.ItemsSource = lstBrokTypeChange;

            // Column 0 gets the ctxtClientCode editor settings for Add. The data response later
            // resets them to null.
            grdBrokTypeChange.Columns[0].EditSettings = ctxtClientCode;

            Dispatcher.BeginInvoke(() => { grVwBrokrageTypeChange.ShowEditor("cClientcode"); });
            // The record counters are cleared because they describe loaded data, not the new rows.
            txtTotalRecords.Content = "";
            txtProcessRecords.Content = "";
            txtUnprocessRecords.Content = "";
            txtTotalRecordsPer.Content = "";
            txtProcessRecordsPer.Content = "";
            txtUnprocessRecordsPer.Content = "";
        }
        private void SaveClick()
        {
            try
            {
                IsLoading = true;

                int rowHandle = grdBrokTypeChange.View.FocusedRowHandle;
                // The working list is rebuilt from what the grid shows, so edits, imports and
                // added rows are all saved the same way.
                lstBrokTypeChange = new List<modBrokTypeChange>();
                lo_MsgStr = string.Empty;

                // Rows are validated in display order, and the first row with a blank required
                // field stops the loop. Only that one message is reported and nothing is uploaded.
                for (int i = 0; i <= grdBrokTypeChange.VisibleRowCount - 1; i++)
                {
                    lcClientcode = (string)grdBrokTypeChange.GetCellValue(i, "cClientcode");
                    lcExchange = (string)grdBrokTypeChange.GetCellValue(i, "CODE");
                    lcBookType = (string)grdBrokTypeChange.GetCellValue(i, "BookType");
                    lcBrokcategory = (string)grdBrokTypeChange.GetCellValue(i, "cBrokCategory");
                    lcBrokerageCode = (string)grdBrokTypeChange.GetCellValue(i, "cBrokCode");
                    lcProductdesc = (string)grdBrokTypeChange.GetCellValue(i, "CPRODUCTDESCRIPTION");


                    if (string.IsNullOrWhiteSpace(lcClientcode))
                    {
                        lo_MsgStr = lo_MsgStr + "Client code cannot be empty" + Environment.NewLine;
                        grdBrokTypeChange.CurrentColumn = grdBrokTypeChange.Columns["cClientcode"];
                        break;
                    }
                    else if (string.IsNullOrWhiteSpace(lcExchange))
                    {
                        lo_MsgStr = lo_MsgStr + "Exchange cannot be empty" + Environment.NewLine;
                        grdBrokTypeChange.CurrentColumn = grdBrokTypeChange.Columns["CODE"];
                        break;
                    }
                    else if (string.IsNullOrWhiteSpace(lcBookType))
                    {
                        lo_MsgStr = lo_MsgStr + "BookType cannot be empty" + Environment.NewLine;
                        grdBrokTypeChange.CurrentColumn = grdBrokTypeChange.Columns["BookType"];
                        break;
                    }
                    else if (string.IsNullOrWhiteSpace(lcBrokcategory))
                    {
                        lo_MsgStr = lo_MsgStr + "Brokerage category cannot be empty" + Environment.NewLine;
                        grdBrokTypeChange.CurrentColumn = grdBrokTypeChange.Columns["cBrokCategory"];
                        break;
                    }
                    else if (string.IsNullOrWhiteSpace(lcBrokerageCode))
                    {
                        lo_MsgStr = lo_MsgStr + "Brokerage code cannot be empty" + Environment.NewLine;
                        grdBrokTypeChange.CurrentColumn = grdBrokTypeChange.Columns["cBrokCode"];
                        break;
                    }
                    else if (string.IsNullOrWhiteSpace(lcProductdesc))
                    {
                        lo_MsgStr = lo_MsgStr + "Product Description cannot be empty" + Environment.NewLine;
                        grdBrokTypeChange.CurrentColumn = grdBrokTypeChange.Columns["CPRODUCTDESCRIPTION"];
                        break;
                    }

                    // Each valid row is copied with remark "Pending". dDate is the cut-off in
                    // dd/MM/yyyy form, for example 05/03/2024 for 5 March. The three numeric
                    // fields are cast directly to int from the grid cells.
                    lstBrokTypeChange.Add(new modBrokTypeChange
                    {
                        cClientcode = grdBrokTypeChange.GetCellValue(i, "cClientcode") as string,
                        cClientname = grdBrokTypeChange.GetCellValue(i, "cClientname") as string,
                        CODE = grdBrokTypeChange.GetCellValue(i, "CODE") as string,
                        BookType = grdBrokTypeChange.GetCellValue(i, "BookType") as string,
                        GroupCode = grdBrokTypeChange.GetCellValue(i, "GroupCode") as string,
                        cBrokCategory = grdBrokTypeChange.GetCellValue(i, "cBrokCategory") as string,
                        cBrokCode = grdBrokTypeChange.GetCellValue(i, "cBrokCode") as string,
                        dCutOffDt = Convert.ToDateTime(grdBrokTypeChange.GetCellValue(i, "dCutOffDt")),
                        dDate = Convert.ToDateTime(grdBrokTypeChange.GetCellValue(i, "dCutOffDt")).ToString("dd/MM/yyyy"),
                        CPRODUCTDESCRIPTION = grdBrokTypeChange.GetCellValue(i, "CPRODUCTDESCRIPTION") as string,
                        NPRODUCTCODE = (int)grdBrokTypeChange.GetCellValue(i, "NPRODUCTCODE"),
                        napprovedby = (int)grdBrokTypeChange.GetCellValue(i, "napprovedby"),
                        nrecordidentifier = (int)grdBrokTypeChange.GetCellValue(i, "nrecordidentifier"),
                        cRemark = "Pending"
                    });
                }
                // On a validation failure the message points at the offending column, the toolbar
                // transaction is cancelled, and save, cancel and info are re-enabled so the user
                // can correct and retry.
                if (lo_MsgStr != string.Empty)
                {
                    MessageHelper.Show(lo_MsgStr, "Error Message", true, grdBrokTypeChange, grdBrokTypeChange.Columns[grdBrokTypeChange.CurrentColumn.FieldName]);

                    IsLoading = false;
                    crud.CancelTransaction();
                    BtnEnableDissable(false, true, false, true, true);
                    return;
                }

                mScheduledList = new List<ModelValtetoScheduler>();
                // When a schedule was accepted, a daily job entry is built. Its query string is
                // the option name, start time and mode flag joined by pipes, followed by the
                // service option.
                if (_jobflag)
                {
                    mScheduledList.Add(new ModelValtetoScheduler
                    {
                        JobName = "LD_AD_BROKSLABCHANGE",
                        jobtype = "Daily",
                        OptionName = "Brokerage Slab Change",
                        jobFor = 9,
                        JobStartDate = dtstarttime.DateTime,
                        JobStartTime = dtstarttime.DateTime,
                        mcJobEndDateTime = dtendtime.DateTime,
                        queryString = _OptionName + "|" + dtstarttime.DateTime + "|" + flag + "|" + "&srvOption=BrokerageSlabChange",
                        isFTPNeeded = false,
                        JobInterval = 1,
                        url = lcJobJrl
                    });
                    // The job list is uploaded on its own first. On success,
                    // oUploader_FileUploadCompleted registers it through the iTrade service.
                    SetJobUrl(mScheduledList);
                }

                Random r = new Random();
                // The upload name is a random number from 1 to 999999, the UTC time of day with
                // colons and dots removed, and a new GUID, ending in .txt. For example, 4821 and
                // 13:45:07.1234567 give "48211345071234567" followed by the GUID.
                filename = string.Format("{0}{1}", r.Next(1, 1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + Guid.NewGuid() + ".txt";

                // Slot 0 of the container holds the rows and slot 1 the job list, which is empty
                // when no job was scheduled. Each list is compressed, then the container is
                // compressed again.
                mContainer = new List<ListContainer>();
                mContainer.Add(new ListContainer { ListItem = DeCompressor.ExecuteCompressInByte(lstBrokTypeChange) });
                mContainer.Add(new ListContainer { ListItem = DeCompressor.ExecuteCompressInByte(mScheduledList) });

                byte[] Result = DeCompressor.ExecuteCompressInByte(mContainer);
                oUploader = new Uploader(filename, Result);
                oUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(oUploader_UploadError);
                // The server is asked to apply the file only after the upload succeeds; the
                // completed handler passes this filename and the current flag.
                oUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(oUploader1_FileUploadCompleted);
                oUploader.StartUpload();
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.ToString());
                IsLoading = false;
            }
        }
        private void EditClick()
        {
            flag = "Edit";
            // Edit binds only the pending rows and keeps brokerage code read-only. If nothing is
            // pending, the grid is left with no source.
            grdBrokTypeChange.ItemsSource = null;
            grdBrokTypeChange.IsEnabled = true;
            grdBrokTypeChange.Columns[0].AllowEditing = DefaultBoolean.True;
            grdBrokTypeChange.Columns[1].AllowEditing = DefaultBoolean.True;
            grdBrokTypeChange.Columns[2].AllowEditing = DefaultBoolean.False;
            grdBrokTypeChange.Columns[3].AllowEditing = DefaultBoolean.False;
            grdBrokTypeChange.Columns[5].AllowEditing = DefaultBoolean.False;
            grdBrokTypeChange.Columns[6].AllowEditing = DefaultBoolean.False;
            grdBrokTypeChange.Columns[7].AllowEditing = DefaultBoolean.False;
            grdBrokTypeChange.Columns[8].AllowEditing = DefaultBoolean.False;
            grdBrokTypeChange.Columns["cBrokCode"].AllowEditing = DefaultBoolean.False;
            if (_lstBrokTypeChange.Count > 0)
            {
                grdBrokTypeChange.ItemsSource = _lstBrokTypeChange;
            }
            // Editing begins at the exchange column, so the client code is kept as loaded.
            grdBrokTypeChange.CurrentColumn = grdBrokTypeChange.Columns["CODE"];
            Dispatcher.BeginInvoke(() => { grVwBrokrageTypeChange.ShowEditor("CODE"); });
        }
        private void DeleteClick()
        {
            // Delete only switches the mode and shows the pending rows. The removal is carried out
            // by the server when the rows are saved with flag "Delete".
            flag = "Delete";
            if (_lstBrokTypeChange.Count > 0)
            {
                grdBrokTypeChange.ItemsSource = _lstBrokTypeChange;
            }
        }
        private void CancelClick()
        {
            // Cancel drops the working list and reloads from the server. Resetting flag to
            // "grdLock" lets the response re-enable the grid view in edit mode.
            flag = "grdLock";
            lstBrokTypeChange = null;
            grdBrokTypeChange.ItemsSource = null;
            GetData();
        }
        private void GetData()
        {
            // Each reload clears the grid and requests rows for this option. The response splits
            // them into all and pending rows.
            mClient = ServiceFactory.CreateMasterClient();
            IsLoading = true;
            grdBrokTypeChange.ItemsSource = null;
            mClient.GetBrokTypeDataCompleted += new EventHandler<GetBrokTypeDataCompletedEventArgs>(mClient_GetBrokTypeDataCompleted);
            mClient.GetBrokTypeDataAsync(_OptionName);
        }
        private void FillDetails()
        {
            IsLoading = true;
            // One request returns every lookup list in a single container, unpacked by
            // mClient_GetExchangeListCompleted.
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetExchangeListCompleted += new EventHandler<GetExchangeListCompletedEventArgs>(mClient_GetExchangeListCompleted);
            mClient.GetExchangeListAsync(string.Empty);
        }
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        private void ShortCutBind()
        {

            lstShortcutInfo = new List<tbllds>();

            // The shortcut help lists differ by mode, matching the buttons each mode shows. The
            // Save entry carries a tag in STr4 that also differs between modes.
            if (_OptionName == "brClientMast1776")
            {
                lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "BROKERAGESLABAPPROVAL" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            }
            else
            {
                lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "BROKSLABCHANGE" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add Data" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Data" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + D", STr3 = "Delete Data" });
            }
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        #region Blueprint Implementation
        /// <summary>
        /// Uploads the job list under its own random name. It is serialized with
        /// ServerSerialization and then compressed, unlike the data container. It always returns
        /// true; upload failures are reported only through oUploader_UploadError.
        /// </summary>
        public bool SetJobUrl(List<ModelValtetoScheduler> mScheduledList)
        {
            IsLoading = true;
            bool status = true;

            // The name follows the same random-number and time-of-day pattern as the data file but
            // has no GUID.
            Random r = new Random();
            string Pack_in_Path = string.Format("{0}{1}", r.Next(1, 1000000),
                Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";
            mResult = ServerSerialization.Client.Serialize(mScheduledList);
            byte[] compBytes = DeCompressor.GetCompressedByteArray(mResult);
            oUploader = new Uploader(Pack_in_Path, compBytes);
            oUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(oUploader_UploadError);
            oUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(oUploader_FileUploadCompleted);
            oUploader.StartUpload();
            return status;
        }
        /// <summary>
        /// Parameter order is add, save, refresh, cancel, info. For example, (true, false, true,
        /// true, true) enables everything except save.
        /// </summary>
        public void BtnEnableDissable(bool add, bool save, bool refresh, bool cancel, bool info)
        {
            crud.SetEnable(ButtonType.AddButton, add);
            crud.SetEnable(ButtonType.SaveButton, save);
            crud.SetEnable(ButtonType.Refresh, refresh);
            crud.SetEnable(ButtonType.CancelButton, cancel);
            crud.SetEnable(ButtonType.Info, info);
        }
        /// <summary>
        /// Marks each row in the hidden cDataSelect column: "U" when napprovedby is 1 and "A"
        /// otherwise. List index i is used as the grid row handle, which holds only while grid
        /// order matches list order.
        /// </summary>
        private void SetDataColor(List<modBrokTypeChange> lstBrokType)
        {
            for (int i = 0; i < lstBrokType.Count; i++)
            {
                if (lstBrokType[i].napprovedby.Equals(1))
                {
                    grdBrokTypeChange.SetCellValue(i, "cDataSelect", "U");
                }
                else
                {
                    grdBrokTypeChange.SetCellValue(i, "cDataSelect", "A");
                }
            }
        }
        #endregion
        #region  Event

        /// <summary>
        /// When a row is focused, a handler is attached that filters the book type popup to that
        /// row's exchange.
        /// </summary>
        private void leBooktype_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            mBooktypeLookup = sender as LookUpEdit;

            int rowHandle = grVwBrokrageTypeChange.FocusedRowHandle;

            if (!(grVwBrokrageTypeChange.FocusedRowHandle < 0))
                mBooktypeLookup.PopupOpened += new RoutedEventHandler(mBooktypeLookup_PopupOpened);
        }
        private void mBooktypeLookup_PopupOpened(object sender, RoutedEventArgs e)
        {
            mGridControl = mBooktypeLookup.GetGridControl();

            // In Add mode the row comes from lstBrokTypeChange, otherwise from the pending list.
            // The focused row handle is used as the list index, so the row's exchange must not be
            // null.
            if (flag == "Add")
                mGridControl.Columns["Code"].AutoFilterValue = lstBrokTypeChange[grVwBrokrageTypeChange.FocusedRowHandle].CODE.Trim();
            else
                mGridControl.Columns["Code"].AutoFilterValue = _lstBrokTypeChange[grVwBrokrageTypeChange.FocusedRowHandle].CODE.Trim();

        }
        /// <summary>
        /// Focus moves to the start picker after the dialog has finished opening, which is why the
        /// call is delayed.
        /// </summary>
        private void JobScheduler_Opened(object sender, EventArgs e)
        {
            DevExpress.Data.DelayedExecutionExtension.DelayedExecute(this, () => { dtstarttime.Focus(); });
        }
        /// <summary>
        /// Runs as the end picker's Validate handler but acts only on lost focus. If the start is
        /// after the end it reports the problem, disables Add and refocuses the end picker.
        /// </summary>
        private void dtendtime_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == UpdateEditorSource.LostFocus && DateTime.Compare(dtstarttime.DateTime, dtendtime.DateTime) > 0)
            {
                MessageHelper.Show("End Date Should be Greater than Start Date", "Transaction Date problem", dtendtime);
                crud.SetEnable(ButtonType.AddButton, false);
                Dispatcher.BeginInvoke(() => { dtendtime.Focus(); }); return;
            }
        }

        /// <summary>
        /// New rows are added from the context menu only in Add mode, through the same validation
        /// as the Tab key.
        /// </summary>
        private void addRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (flag == "Add")
            {
                CreateRow();
            }
        }

        private void deleteRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (flag == "Add")
            {
                // Row handle 0, the first slab row, can never be deleted; other focused rows are
                // removed from the grid.
                if (grVwBrokrageTypeChange.FocusedRowHandle == 0)
                {
                    MessageHelper.Show("First slab details cannot be deleted"); return;
                }
                else
                    grVwBrokrageTypeChange.DeleteRow(grVwBrokrageTypeChange.FocusedRowHandle);
            }
        }

        /// <summary>
        /// When a row is focused, a handler is attached that filters the brokerage code popup to
        /// the row's category.
        /// </summary>
        private void leBrokCode_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            mLookupEdit = sender as LookUpEdit;

            int rowHandle = grVwBrokrageTypeChange.FocusedRowHandle;

            if (!(grVwBrokrageTypeChange.FocusedRowHandle < 0))
                mLookupEdit.PopupOpened += new RoutedEventHandler(mLookupEdit_PopupOpened);

        }
        private void mLookupEdit_PopupOpened(object sender, RoutedEventArgs e)
        {
            mGridControl = mLookupEdit.GetGridControl();

            // Row lookup works the same way as for the book type popup. The focused row handle
            // indexes the Add list or the pending list, and that row's category must not be null.
            if (flag == "Add")
                mGridControl.Columns["cBrokCategory"].AutoFilterValue = lstBrokTypeChange[grVwBrokrageTypeChange.FocusedRowHandle].cBrokCategory.Trim();
            else
                mGridControl.Columns["cBrokCategory"].AutoFilterValue = _lstBrokTypeChange[grVwBrokrageTypeChange.FocusedRowHandle].cBrokCategory.Trim();

        }
        /// <summary>
        /// In Add mode, pressing Tab in the remark column validates the focused row and then
        /// appends a new one. This check skips brokerage code, which CreateRow checks again.
        /// </summary>
        private void grdBrokTypeChange_PreviewKeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (flag == "Add")
            {
                if (e.Key == System.Windows.Input.Key.Tab && grdBrokTypeChange.CurrentColumn == grdBrokTypeChange.Columns["cRemark"])
                {
                    if (grdBrokTypeChange.IsValidRowHandle(grVwBrokrageTypeChange.FocusedRowHandle))
                    {
                        string lcProductdesc = string.Empty;
                        // lcBrokCategory and lcBookType are the shared fields, while the client
                        // code and exchange read here are locals that hide fields of the same
                        // name.
                        lcBrokCategory = lcBookType = string.Empty;
                        string lcclientcode = (string)grdBrokTypeChange.GetCellValue(grVwBrokrageTypeChange.FocusedRowHandle, "cClientcode");
                        string lcExchange = (string)grdBrokTypeChange.GetCellValue(grVwBrokrageTypeChange.FocusedRowHandle, "CODE");
                        lcBookType = (string)grdBrokTypeChange.GetCellValue(grVwBrokrageTypeChange.FocusedRowHandle, "BookType");
                        lcBrokCategory = (string)grdBrokTypeChange.GetCellValue(grVwBrokrageTypeChange.FocusedRowHandle, "cBrokCategory");
                        lcProductdesc = (string)grdBrokTypeChange.GetCellValue(grVwBrokrageTypeChange.FocusedRowHandle, "CPRODUCTDESCRIPTION");

                        if (string.IsNullOrWhiteSpace(lcclientcode))
                        {
                            MessageHelper.Show("Client code cannot be empty", "MessageBox", true, grdBrokTypeChange, grdBrokTypeChange.Columns[grdBrokTypeChange.CurrentColumn.FieldName]);
                            grdBrokTypeChange.CurrentColumn = grdBrokTypeChange.Columns["cClientcode"];
                            Dispatcher.BeginInvoke(() => { grVwBrokrageTypeChange.ShowEditor("cClientcode"); });
                            return;
                        }
                        else if (string.IsNullOrWhiteSpace(lcExchange))
                        {
                            MessageHelper.Show("Exchange cannot be empty", "MessageBox", true, grdBrokTypeChange, grdBrokTypeChange.Columns[grdBrokTypeChange.CurrentColumn.FieldName]);
                            grdBrokTypeChange.CurrentColumn = grdBrokTypeChange.Columns["CODE"];
                            Dispatcher.BeginInvoke(() => { grVwBrokrageTypeChange.ShowEditor("CODE"); });
                            return;
                        }
                        else if (string.IsNullOrWhiteSpace(lcBookType))
                        {
                            MessageHelper.Show("BookType cannot be empty", "MessageBox", true, grdBrokTypeChange, grdBrokTypeChange.Columns[grdBrokTypeChange.CurrentColumn.FieldName]);
                            grdBrokTypeChange.CurrentColumn = grdBrokTypeChange.Columns["BookType"];
                            Dispatcher.BeginInvoke(() => { grVwBrokrageTypeChange.ShowEditor("BookType"); });
                            return;
                        }
                        else if (string.IsNullOrWhiteSpace(lcBrokCategory))
                        {
                            MessageHelper.Show("Brokearge Category cannot be empty", "MessageBox", true, grdBrokTypeChange, grdBrokTypeChange.Columns[grdBrokTypeChange.CurrentColumn.FieldName]);
                            grdBrokTypeChange.CurrentColumn = grdBrokTypeChange.Columns["cBrokCategory"];
                            Dispatcher.BeginInvoke(() => { grVwBrokrageTypeChange.ShowEditor("cBrokCategory"); });
                            return;
                        }
                        else if (string.IsNullOrWhiteSpace(lcProductdesc))
                        {
                            MessageHelper.Show("Product Description cannot be empty", "MessageBox", true, grdBrokTypeChange, grdBrokTypeChange.Columns[grdBrokTypeChange.CurrentColumn.FieldName]);
                            grdBrokTypeChange.CurrentColumn = grdBrokTypeChange.Columns["CPRODUCTDESCRIPTION"];
                            Dispatcher.BeginInvoke(() => { grVwBrokrageTypeChange.ShowEditor("CPRODUCTDESCRIPTION"); });
                            return;
                        }
                        CreateRow();//add the row

                    }
                }
            }
        }
        /// <summary>
        /// A completed search copies the chosen account's code and name into the focused row and
        /// moves on to exchange. With no selection, it reopens the client code editor. The radio
        /// handler is detached and the window hidden in either case.
        /// </summary>
        private void gcUds_SearchDone(bool completedWork)
        {
            if (completedWork)
            {
                obj1 = gcUds.GridControl.SelectedItem as modBrokTypeChange;

                if (obj1 != null)
                {
                    grdBrokTypeChange.SetFocusedRowCellValue("cClientcode", obj1.cClientcode);
                    grdBrokTypeChange.SetFocusedRowCellValue("cClientname", obj1.cClientname);
                    grdBrokTypeChange.CurrentColumn = grdBrokTypeChange.Columns["CODE"];
                    Dispatcher.BeginInvoke(() => { grVwBrokrageTypeChange.ShowEditor("CODE"); });
                }
                else
                    Dispatcher.BeginInvoke(() => { grVwBrokrageTypeChange.ShowEditor("cClientcode"); });

                gcUds.RadioButtonChecked -= new EventHandler(gcUds_RadioButtonChecked);
                gcUds.Hide();
            }
        }
        /// <summary>
        /// Removing and re-adding SearchDone leaves exactly one subscription, and the radio handler
        /// is dropped until btnSearch_Click adds it again.
        /// </summary>
        private void mSearchBox_Closed(object sender, EventArgs e)
        {
            gcUds.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
            gcUds.RadioButtonChecked -= new EventHandler(gcUds_RadioButtonChecked);
            gcUds.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
        }
        private void grVwBrokrageTypeChange_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            // The edit is committed before the row is read, so the other branches see the new
            // value. The focused row's book type is kept in _lcBookType.
            grVwBrokrageTypeChange.CommitEditing();

            int rowHandle = grdBrokTypeChange.View.FocusedRowHandle;
            _lcBookType = (string)grdBrokTypeChange.GetCellValue(rowHandle, "BookType");

            // A non-blank client code is checked against the master asynchronously. The response
            // fills the client name or clears the code.
            if (!string.IsNullOrWhiteSpace(Convert.ToString(e.Value)) && e.Column.FieldName == "cClientcode")
            {
                lcclientcode = Convert.ToString(grdBrokTypeChange.GetCellValue(rowHandle, "cClientcode"));
                if (string.IsNullOrWhiteSpace(lcclientcode))
                {
                    MessageHelper.Show("Client code cannot be empty", "MessageBox", true, grdBrokTypeChange, grdBrokTypeChange.Columns[grdBrokTypeChange.CurrentColumn.FieldName]);
                    grdBrokTypeChange.CurrentColumn = grdBrokTypeChange.Columns["cClientcode"];
                    Dispatcher.BeginInvoke(() => { grVwBrokrageTypeChange.ShowEditor("cClientcode"); });
                    return;
                }
                else
                {
                    IsLoading = true;
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.ClientCodeExistCompleted += new EventHandler<ClientCodeExistCompletedEventArgs>(mClient_ClientCodeExistCompleted1);
                    mClient.ClientCodeExistAsync(lcclientcode);
                }
            }
            else if (!string.IsNullOrWhiteSpace(Convert.ToString(e.Value)) && e.Column.FieldName == "CODE")
            {
                // For an exchange, the book types of that exchange are collected into lstbook from
                // mList slot 1, and the editor moves to book type. This branch also refreshes
                // mlstBooktype, which the book type branch reads.
                lcExchange = (string)grdBrokTypeChange.GetCellValue(rowHandle, "CODE");
                mlstBooktype = DeCompressor.Execute<List<Booktype>>(mList[1].ListItem,"");
                lstbook = new List<Booktype>();
                lstbook.AddRange(mlstBooktype.Where(BookType => BookType.Code == lcExchange).ToList());

                grdBrokTypeChange.CurrentColumn = grdBrokTypeChange.Columns["BookType"];
                Dispatcher.BeginInvoke(() => { grVwBrokrageTypeChange.ShowEditor("BookType"); });
            }
            else if (e.Column.FieldName == "cBrokCategory")
            {
                // A chosen category is matched against existing rows in the working list. When the
                // match has the same trimmed category as the edited row, its brokerage code and
                // description are copied onto the edited row. The editor then moves to brokerage
                // code.
                string lcUnderLyingAsset = (string)grdBrokTypeChange.GetCellValue(rowHandle, "cBrokCategory");
                obj = lstBrokTypeChange.Where(p => p.cBrokCategory != null && (object)p.cBrokCategory.Trim() == e.Value).FirstOrDefault();
                if (obj != null)
                {
                    if (obj.cBrokCategory == lstBrokTypeChange[e.RowHandle].cBrokCategory.Trim())
                    {
                        lstBrokTypeChange[e.RowHandle].cBrokCode = obj.cBrokCode;
                        lstBrokTypeChange[e.RowHandle].cBrokDesc = obj.cBrokDesc;
                    }
                }
                grdBrokTypeChange.CurrentColumn = grdBrokTypeChange.Columns["cBrokCode"];
                Dispatcher.BeginInvoke(() => { grVwBrokrageTypeChange.ShowEditor("cBrokCode"); });
            }
            else if (!string.IsNullOrWhiteSpace(Convert.ToString(e.Value)) && e.Column.FieldName == "BookType")
            {
                // The first book type entry with the chosen name supplies the row's group code. If
                // none matches, indexing lstGroupCode[0] throws. The editor then moves to
                // category.
                lstGroupCode = null;
                lcBookType = (string)grdBrokTypeChange.GetCellValue(grVwBrokrageTypeChange.FocusedRowHandle, "BookType");

                this.lstGroupCode = mlstBooktype.Where(item => item.BookType.Equals(lcBookType))
                                          .Select(item => item.GroupCode).ToList();

                grdBrokTypeChange.SetCellValue(grVwBrokrageTypeChange.FocusedRowHandle, "GroupCode", lstGroupCode[0].ToString());

                grdBrokTypeChange.CurrentColumn = grdBrokTypeChange.Columns["cBrokCategory"];
                Dispatcher.BeginInvoke(() => { grVwBrokrageTypeChange.ShowEditor("cBrokCategory"); });
            }


            else if (!string.IsNullOrWhiteSpace(Convert.ToString(e.Value)) && e.Column.FieldName == "CPRODUCTDESCRIPTION")
            {
                // The first product with the chosen description supplies the product code, written
                // to the cell as text. If none matches, indexing mnList[0] throws.
                mnList = null;
                string lcProduct = (string)grdBrokTypeChange.GetCellValue(grVwBrokrageTypeChange.FocusedRowHandle, "CPRODUCTDESCRIPTION");
                mnList = this.lstProduct.Where(item => item.CPRODUCTDESCRIPTION.Equals(lcProduct))
                                          .Select(item => item.NPRODUCTCODE).ToList();

                grdBrokTypeChange.SetCellValue(grVwBrokrageTypeChange.FocusedRowHandle, "NPRODUCTCODE", mnList[0].ToString());
            }
       }
        /// <summary>
        /// Handles only the job-list upload from SetJobUrl. On success it detaches itself and
        /// registers the job through the iTrade service, passing the uploaded name, false and 0.
        /// </summary>
        private void oUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            // This local flag hides the mode field, so the job registration always receives false,
            // not the screen mode.
            bool flag = false;
            _proxyItrade = ServiceFactory.CreateiTradeServiceClient();
            if (e.ItemInfo.State == DevExpress.Xpf.Controls.UploadDataState.UploadingSucceeded)
            {
                oUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(oUploader_FileUploadCompleted);
                _proxyItrade = ServiceFactory.CreateiTradeServiceClient();
                _proxyItrade.InsertJobDetailsCompleted += new EventHandler<InsertJobDetailsCompletedEventArgs>(_proxyItrade_InsertJobDetailsCompleted);
                _proxyItrade.InsertJobDetailsAsync(e.ItemInfo.Name.ToString(), flag, 0);
            }
        }
        /// <summary>
        /// Upload failures from either upload arrive here. The handler detaches itself from the
        /// current uploader and hides the grid's loading panel.
        /// </summary>
        private void oUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            oUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(oUploader_UploadError);
            MessageHelper.Show(e.Message, "Error");
            grdBrokTypeChange.ShowLoadingPanel = false;
        }
        /// <summary>
        /// The account search opens only with a focused row. The radio handler is attached here so
        /// filter buttons load accounts while the window is open.
        /// </summary>
        private void btnSearch_Click(object sender, RoutedEventArgs e)
        {
            if (grdBrokTypeChange.View.FocusedRowHandle < 0)
                return;

            gcUds.ItemsSource = null;
            gcUds.RadioButtonChecked += new EventHandler(gcUds_RadioButtonChecked);
            gcUds.Title = "Account Search";
            GridColumnGenerator();
            gcUds.ShowDialog();
        }
        private void gcUds_RadioButtonChecked(object sender, EventArgs e)
        {
            gcUds.GridControl.ShowLoadingPanel = true;
            lcFilter = (((RadioButton)sender).Content).ToString();
            // The selected radio button's label becomes a filter on FIBSACCT, and the labels
            // Refresh and Confirm send nothing. "All" sends no filter. "0-9" keeps codes whose
            // first character falls outside ASCII 65 to 90, A to Z. Any other label, such as "B",
            // keeps codes starting with it, with single quotes doubled inside the literal.
            if (lcFilter != "Refresh" && lcFilter != "Confirm")
            {
                if (lcFilter == "All") tcSubString = string.Empty;
                else if (lcFilter == "0-9") tcSubString = "and (ascii(Substr(FIBSACCT, 1,1)) < 65 or ascii(Substr(FIBSACCT, 1,1)) > 90)";
                else tcSubString = "and FIBSACCT like '" + lcFilter.Replace("'", "''") + "%' ";

                mClient = ServiceFactory.CreateMasterClient();
                mClient.BrokTypeClientlistCompleted += new EventHandler<BrokTypeClientlistCompletedEventArgs>(mClient_BrokTypeClientlistCompleted);
                mClient.BrokTypeClientlistAsync(tcSubString);
            }
        }
        /// <summary>
        /// After that upload, client names are requested for the file named in tcFilename.
        /// </summary>
        private void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetClientNamelistCompleted += new EventHandler<GetClientNamelistCompletedEventArgs>(mClient_GetClientNamelistCompleted);
            mClient.GetClientNamelistAsync(tcFilename);

        }
        private void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
            MessageHelper.Show(e.Message, "Error");
            grdBrokTypeChange.ShowLoadingPanel = false;
        }
        /// <summary>
        /// Handles the data upload from SaveClick. On success it asks the server to apply the named
        /// file with the current mode and option.
        /// </summary>
        private void oUploader1_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            if (e.ItemInfo.State == DevExpress.Xpf.Controls.UploadDataState.UploadingSucceeded)
            {
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.InsertBrokTypeDataCompleted += new EventHandler<InsertBrokTypeDataCompletedEventArgs>(mClient_InsertBrokTypeDataCompleted);
                mClient.InsertBrokTypeDataAsync(filename, flag, _OptionName);
            }
        }
        /// <summary>
        /// Client names that arrive are bound to the grid and enable Save. An empty or failed
        /// result leaves the grid as it was, though the grid is still enabled.
        /// </summary>
        private void mClient_GetClientNamelistCompleted(object sender, GetClientNamelistCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.GetClientNamelistCompleted -= new EventHandler<GetClientNamelistCompletedEventArgs>(mClient_GetClientNamelistCompleted);
            grdBrokTypeChange.IsEnabled = true;
            _lstClient = new List<modBrokTypeChange>();
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
            {
                if (DeCompressor.Execute<List<modBrokTypeChange>>(e.Result, e.Error, out _lstClient))
                {
                    if (_lstClient.Count > 0)
                    {
                        grdBrokTypeChange.ItemsSource = _lstClient;
                        grdBrokTypeChange.RefreshData();
                        crud.SetEnable(ButtonType.SaveButton, true);
                    }
                }
            }
        }
        /// <summary>
        /// Writes the client check result into the remark of the first working-list row, not the
        /// focused row.
        /// </summary>
        private void mClient_ClientCodeExistCompleted(object sender, ClientCodeExistCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
            {
                if (e.Result.ToString() != null)
                {
                    lstBrokTypeChange[0].cRemark = " ";
                }
                else
                {
                    lstBrokTypeChange[0].cRemark = "Client code does not exist in master";
                }
            }
        }
        /// <summary>
        /// After the server applies a save, the returned rows replace the grid, or the grid is left
        /// empty when none come back. Add, refresh, cancel and info are enabled, Save is disabled
        /// and Excel enabled. Approval mode then disables Add again.
        /// </summary>
        private void mClient_InsertBrokTypeDataCompleted(object sender, InsertBrokTypeDataCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                string lopersonnelgrid = string.Empty;
                lstBroktypeChange = new List<modBrokTypeChange>();
                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute<List<modBrokTypeChange>>(e.Result, e.Error, out lstBroktypeChange))
                {
                        grdBrokTypeChange.ItemsSource = null;
                        if (lstBroktypeChange.Count > 0)
                        {
                            grdBrokTypeChange.ItemsSource = null;
                            grdBrokTypeChange.ItemsSource = lstBroktypeChange;
                        }
                        BtnEnableDissable(true, false, true, true, true);
                        crud.SetEnable(ButtonType.ExcelButton, true);
                        if (_OptionName == "brClientMast1776")
                        {
                            BtnEnableDissable(false, false, true, true, true);
                        }
                }
                else
                {
                    // If the response fails or cannot be unpacked, Cancel, Save and Excel are
                    // enabled so the user can retry or back out.
                    crud.SetEnable(ButtonType.CancelButton, true);
                    crud.SetEnable(ButtonType.SaveButton, true);
                    crud.SetEnable(ButtonType.ExcelButton, true);
                }
            }
            catch (Exception ex)
            {
                crud.SetEnable(ButtonType.CancelButton, true);
                crud.SetEnable(ButtonType.SaveButton, true);
                MessageHelper.Show(ex.ToString());
            }
        }
        /// <summary>
        /// A completed job registration is reported only when the response unpacks; errors are left
        /// to DeCompressor.ErrorHandle.
        /// </summary>
        private void _proxyItrade_InsertJobDetailsCompleted(object sender, InsertJobDetailsCompletedEventArgs e)
        {
            IsLoading = false; mNewJobStatus = new List<ModelValtetoScheduler>();
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
            {
                if (DeCompressor.Execute<List<ModelValtetoScheduler>>(e.Result, out mNewJobStatus, true, string.Empty, string.Empty))
                {
                    MessageHelper.Show("Job Scheduled Process Completed", "Completed");
                }
            }
        }
        private void mClient_GetBrokTypeDataCompleted(object sender, GetBrokTypeDataCompletedEventArgs e)
        {
            IsLoading = false;
            grdBrokTypeChange.ItemsSource = null;
            // Only in edit mode with flag "grdLock" is the grid view re-enabled. Approval mode
            // keeps its view as it was.
            if (flag == "grdLock")
            {
                if (_OptionName != "brClientMast1776")
                {
                    grdBrokTypeChange.View.IsEnabled = true;
                }
            }
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
            {
                if (DeCompressor.Execute<List<modBrokTypeChange>>(e.Result, e.Error, out lstBrokTypeChange))
                {
                    // Pending rows are those with napprovedby equal to 0. Approval mode shows only
                    // these and enables Save and Print.
                    _lstBrokTypeChange = lstBrokTypeChange.Where(item => item.napprovedby.Equals(0)).ToList();
                    if (_OptionName == "brClientMast1776")
                    {
                        if (_lstBrokTypeChange != null)
                        {
                            grdBrokTypeChange.ItemsSource = _lstBrokTypeChange;
                            crud.SetEnable(ButtonType.SaveButton, true);
                            crud.SetEnable(ButtonType.Print, true);
                        }
                    }
                    else
                    {
                        // Edit mode shows all rows and, when there is at least one, the counters.
                        // The count is never zero here, so the divisions are defined.
                        if (lstBrokTypeChange.Count > 0)
                        {
                            grdBrokTypeChange.ItemsSource = lstBrokTypeChange;
                            lstprocessedrecord = lstBrokTypeChange.Where(item => item.napprovedby.Equals(1)).ToList();
                            // Total is always 100. With 40 rows, 10 having napprovedby 1 and 30
                            // having 0, the processed share is 25.00 and pending 75.00. Rows with
                            // any other approver value count in neither.
                            RecPos = (Convert.ToDouble(lstBrokTypeChange.Count * 100) / Convert.ToDouble(lstBrokTypeChange.Count));
                            lnChangesOver = Convert.ToDouble(lstprocessedrecord.Count * 100) / Convert.ToDouble(lstBrokTypeChange.Count);
                            lnchangespending = Convert.ToDouble(_lstBrokTypeChange.Count * 100) / Convert.ToDouble(lstBrokTypeChange.Count);
                            txtUnprocessRecordsPer.Content = Math.Abs(lnchangespending).ToString("n2");
                            txtProcessRecordsPer.Content = Math.Abs(lnChangesOver).ToString("n2");
                            txtTotalRecordsPer.Content = Math.Abs(RecPos).ToString("n2");

                            txtTotalRecords.Content = lstBrokTypeChange.Count;
                            txtProcessRecords.Content = lstprocessedrecord.Count;
                            txtUnprocessRecords.Content = _lstBrokTypeChange.Count;
                            SetDataColor(lstBrokTypeChange);
                        }
                    }
                    // The client code column drops the editor settings AddClick gave it, for every
                    // mode.
                    grdBrokTypeChange.Columns[0].EditSettings = null;
                }
            }
        }
        public string GetTitle()
        {
            // Approval mode gets the approval title and every other option the plain one.
            if (_OptionName == "brClientMast1776") return "Brokerage Type Change-Approval"; else return "Brokerage Type Change"; 
        }
        public Control DefaultFocusableControl
        {
            // The grid is the control that receives focus by default.
            get { return grdBrokTypeChange; }
        }
        private void mClient_RoleCheckCompleted(object sender, RoleCheckCompletedEventArgs e)
        {
            // The handler detaches itself and lets Helper.RoleButton set the toolbar from the
            // returned role buttons.
            mClient.RoleCheckCompleted -= new EventHandler<RoleCheckCompletedEventArgs>(mClient_RoleCheckCompleted);
            Helper.RoleButton(crud, e.RoleButton);
        }
        private void mClient_GetExchangeListCompleted(object sender, GetExchangeListCompletedEventArgs e)
        {
            mClient.GetExchangeListCompleted -= new EventHandler<GetExchangeListCompletedEventArgs>(mClient_GetExchangeListCompleted);
            mExchangelst = new List<modBrokTypeChange>(); IsLoading = false;

            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
            {
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out mList))
                {
                    // Container slots are unpacked in a fixed order: 0 exchanges, 1 book types, 2
                    // categories, 3 products. Exchange, category and product editors both show and
                    // store the code or text itself, so grid cells hold plain strings.
                    lstExchange = DeCompressor.Execute<List<getExchangemaster>>(mList[0].ListItem,"");
                    ccboExchange.ItemsSource = lstExchange;
                    ccboExchange.DisplayMember = "CODE";
                    ccboExchange.ValueMember = "CODE";
                    mlstBooktype = DeCompressor.Execute<List<Booktype>>(mList[1].ListItem,"");
                    leBooktype.ItemsSource = mlstBooktype;
                    lstBrokCategory = DeCompressor.Execute<List<modBrokTypeChange>>(mList[2].ListItem,"");
                    ccboBrokCategory.ItemsSource = lstBrokCategory;
                    ccboBrokCategory.DisplayMember = "cBrokCategory";
                    ccboBrokCategory.ValueMember = "cBrokCategory";
                    lstProduct = DeCompressor.Execute<List<ProductMaster>>(mList[3].ListItem,"");
                    ccboProdDesc.ItemsSource = lstProduct;
                    ccboProdDesc.DisplayMember = "CPRODUCTDESCRIPTION";
                    ccboProdDesc.ValueMember = "CPRODUCTDESCRIPTION";
                    
                }
            }
        }
        /// <summary>
        /// Accounts for the chosen filter replace the search grid's columns and items. An empty
        /// result shows "No Data Found" and clears the items.
        /// </summary>
        private void mClient_BrokTypeClientlistCompleted(object sender, BrokTypeClientlistCompletedEventArgs e)
        {
            gcUds.GridControl.ShowLoadingPanel = false;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
            {
                if (DeCompressor.Execute<List<modBrokTypeChange>>(e.Result, out mClientList, true, string.Empty, string.Empty))
                {
                    gcUds.Columns.Clear();
                    gcUds.Title = "Account Search";
                    GridColumnGenerator();
                    if (mClientList.Count == 0)
                    {
                        MessageHelper.Show("No Data Found", "Data");
                        gcUds.ItemsSource = null;
                    }
                    else
                    {
                        gcUds.ItemsSource = mClientList;
                    }
                }
            }
        }
        /// <summary>
        /// The handler detaches itself, then reads the focused row at response time. If the user
        /// moved in the meantime, the result lands on the newly focused row.
        /// </summary>
        private void mClient_ClientCodeExistCompleted1(object sender, ClientCodeExistCompletedEventArgs e)
        {
            mClient.ClientCodeExistCompleted -= new EventHandler<ClientCodeExistCompletedEventArgs>(mClient_ClientCodeExistCompleted1);

            IsLoading = false;

            int cuurentrow = grdBrokTypeChange.View.FocusedRowHandle;

            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
            {
                // A non-blank result is taken as the client name and focus moves to exchange. A
                // blank one means the code is unknown, so the code is cleared and its editor
                // reopened.
                if (!string.IsNullOrWhiteSpace(e.Result.ToString()))
                {
                    grdBrokTypeChange.SetCellValue(cuurentrow, "cClientname", e.Result.ToString());
                    grdBrokTypeChange.CurrentColumn = grdBrokTypeChange.Columns["CODE"];
                    grdBrokTypeChange.Dispatcher.BeginInvoke(() => { grVwBrokrageTypeChange.ShowEditor("CODE"); });
                }
                else
                {
                    MessageHelper.Show("Client code does not exist in master", "Message");
                    grdBrokTypeChange.SetCellValue(cuurentrow, "cClientcode", "");
                    grdBrokTypeChange.CurrentColumn = grdBrokTypeChange.Columns["cClientcode"];
                    Dispatcher.BeginInvoke(() => { grVwBrokrageTypeChange.ShowEditor("cClientcode"); });
                }
            }
        }
        /// <summary>
        /// Brokerage codes that arrive become the items of the brokerage code lookup.
        /// </summary>
        private void mClient_GetBrokeTypeBrokCodeCompleted(object sender, GetBrokeTypeBrokCodeCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
            {
                if (DeCompressor.Execute<List<modBrokTypeChange>>(e.Result, e.Error, out mLstBrokCode))
                {
                    leBrokCode.ItemsSource = mLstBrokCode;
                }
            }
        }
        #endregion

        /// <summary>
        /// Aborts the latest master and iTrade proxies and detaches this screen's handlers. It then
        /// clears every list, helper and named control so the screen holds no references to them.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetClientNamelistCompleted -= new EventHandler<GetClientNamelistCompletedEventArgs>(mClient_GetClientNamelistCompleted);
                mClient.ClientCodeExistCompleted -= new EventHandler<ClientCodeExistCompletedEventArgs>(mClient_ClientCodeExistCompleted1);
                mClient.BrokTypeClientlistCompleted -= new EventHandler<BrokTypeClientlistCompletedEventArgs>(mClient_BrokTypeClientlistCompleted);
                mClient.GetBrokeTypeBrokCodeCompleted -= new EventHandler<GetBrokeTypeBrokCodeCompletedEventArgs>(mClient_GetBrokeTypeBrokCodeCompleted);
                mClient.GetBrokTypeDataCompleted -= new EventHandler<GetBrokTypeDataCompletedEventArgs>(mClient_GetBrokTypeDataCompleted);
                mClient.GetExchangeListCompleted -= new EventHandler<GetExchangeListCompletedEventArgs>(mClient_GetExchangeListCompleted);
                mClient.InsertBrokTypeDataCompleted -= new EventHandler<InsertBrokTypeDataCompletedEventArgs>(mClient_InsertBrokTypeDataCompleted);
                mClient.RoleCheckCompleted -= new EventHandler<RoleCheckCompletedEventArgs>(mClient_RoleCheckCompleted);

                mClient = null;
            }
            if (_proxyItrade != null)
            {
                _proxyItrade.Abort();
                _proxyItrade.InsertJobDetailsCompleted -= new EventHandler<InsertJobDetailsCompletedEventArgs>(_proxyItrade_InsertJobDetailsCompleted);
                _proxyItrade = null;
            }

            mClientList = null;lstBrokTypeChange = null;_lstBrokTypeChange = null;mLstBrokCode = null;mList = null;mlstBooktype = null;
            lstBrokCategory = null;lstExchange = null;lstProduct = null;mScheduledList = null;
            mlstBooktype1 = null;lstShortcutInfo = null; _Booktype=null;_Prod = null;lstDistinct = null; mContainer = null;lstbook = null;
            lstGroupCode = null;mnList = null;_lstClient = null;lstBroktypeChange = null;mNewJobStatus = null;lstprocessedrecord = null;mExchangelst = null;

            // Event handlers attached to controls, context-menu items and the lookup editors are
            // removed before those references are cleared below.
            leBooktype.DefaultButtonClick -= new RoutedEventHandler(leBooktype_DefaultButtonClick);
            if (mBooktypeLookup != null)
                mBooktypeLookup.PopupOpened -= new RoutedEventHandler(mBooktypeLookup_PopupOpened);

            JobScheduler.Opened -= new EventHandler(JobScheduler_Opened);
            dtendtime.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(dtendtime_LostFocus);
            addRowItem.ItemClick -= new ItemClickEventHandler(addRowItem_ItemClick);
            deleteRowItem.ItemClick -= new ItemClickEventHandler(deleteRowItem_ItemClick);
            leBrokCode.DefaultButtonClick -= new RoutedEventHandler(leBrokCode_DefaultButtonClick);
            if (mLookupEdit != null)
                mLookupEdit.PopupOpened -= new RoutedEventHandler(mLookupEdit_PopupOpened); 
            grdBrokTypeChange.PreviewKeyDown -= new System.Windows.Input.KeyEventHandler(grdBrokTypeChange_PreviewKeyDown);
            grVwBrokrageTypeChange.CellValueChanged -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grVwBrokrageTypeChange_CellValueChanged);

            // After this point every control field is null, so no handler or method of this screen
            // may run again.
            gcUds = null;
            app = null;
            obj1 = null;
            obj = null;
            generateCol = null;
            oUploader = null;
            objUploader = null;
            mLookupEdit = null;
            mBooktypeLookup = null;
            deleteRowItem = null;
            addRowItem = null;
            streamReader = null;
            dGrid = null;
            mGridControl = null;
            mainlayout = null;
            lgsubgroup = null;
            txtTotalRecords = null;
            txtTotalRecordsPer = null;
            txtProcessRecords = null;
            txtProcessRecordsPer = null;
            txtUnprocessRecords = null;
            txtUnprocessRecordsPer = null;
            crud = null;
            grdBrokTypeChange = null;
            colClientCode = null;
            ctxtClientCode = null;
            btnSearch = null;
            colClientName = null;
            colExchange = null;
            ccboExchange = null;
            colBookType = null;
            colGroupCode = null;
            txtGrCode = null;
            colBrokCategory = null;
            ccboBrokCategory = null;
            colBrokCode = null;
            colCutOffDate = null;
            dtCutOffDate = null;
            colProdDesc = null;
            ccboProdDesc = null;
            colApproved = null;
            chkApprove = null;
            colProdCode = null;
            colDataSelect = null;
            grVwBrokrageTypeChange = null;

        }
    }
}
