/*
 * Maintains terminal parameter records one at a time: a single record, fetched by pager position
 * from the master service, is bound to LayoutRoot and can be added, edited, deleted, saved,
 * browsed, exported to Excel or printed through CRUD toolbar delegates. Every server call stores a
 * fresh MasterServiceClient in objMaster, attaches one completion handler and starts an async
 * call, and each completion handler detaches itself through objMaster first. The record on screen
 * lives at index 0 of _listTerminalGeneral, while _listWholeTerminal caches the full list used by
 * browse, Excel, duplicate checks and print filtering. Saving a new record loads that full list
 * first when it is empty, so the duplicate check and the actual save then run inside that load's
 * callback. Client codes are looked up when their boxes lose focus, and isValidClientCode carries
 * the lookup result into SaveClick.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using AppControls;
using FenraTo.AddonProxy;
using Model;
using FenraTo.MasterProxy;
using TalteTra;
using DevExpress.Xpf.Editors.DataPager;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using System.Windows.Threading;
using FenraTo.LDErrorWriter;
namespace FenraTo.Master
{
    public partial class Terminal : BaseControl, IBaseControl
    {
        /// <summary>
        /// Set to "ClientCode", "ProClientCode" or "DeliveryClientCode" by the three GotFocus
        /// handlers; frmSearch_SearchDone reads it to decide which code and name pair of the
        /// current record receives the picked client.
        /// </summary>
        public string ControlHasFocus { get; set; }
        /// <summary>
        /// Set by the FillRecords branch of the details callback; while true, BrowseClick does
        /// nothing and PrintClick shows a "No Detail Found" message instead of opening the print
        /// popup.
        /// </summary>
        public bool IsNoDataFound { get; set; }
        /// <summary>
        /// Exchange rows from the service, bound to cboExchange and reused as the exchange choices
        /// of the print popup.
        /// </summary>
        List<ExchangeMaster> _listExchange = null;
        /// <summary>
        /// Index 0 is the record bound to LayoutRoot; save, delete, client-name lookups and the
        /// search window all read or write index 0, so the list must hold at least one item
        /// whenever they run.
        /// </summary>
        List<TerminalEntity> _listTerminalGeneral = null;
        /// <summary>
        /// Full terminal list; empty until FillWholeData's callback fills it, and a successful
        /// insert appends the new record so later duplicate checks see it without reloading.
        /// </summary>
        List<TerminalEntity> _listWholeTerminal = null;
        List<ProductMaster> _listProductMaster = null;
        List<ClientDetailsForSearch> _listSearchWindow = null;
        /// <summary>
        /// Clients returned by the deletion check, compared against the current record's three
        /// client codes before a delete is allowed.
        /// </summary>
        List<ClientDetailsForSearch> _listclientsForChking = null;
        List<ReoprtOutputType> _listReoprtOutputType = null;

        /// <summary>
        /// Pager position of the shown record; the update callback reloads this row through
        /// FetchingRecords after a successful save.
        /// </summary>
        int CurrentRecordNumber = 1;
        /// <summary>
        /// Captured by chkPerticularProd_Loaded; null until that fires, which is why EnableControls
        /// checks it before use.
        /// </summary>
        CheckEdit objChkEditPerProd = null;
        /// <summary>
        /// Captured by chkIncludeExclude_Loaded; ValidateControls dereferences it without a null
        /// check, so validation relies on that Loaded event having run.
        /// </summary>
        CheckEdit objChkEditInclude = null;
        /// <summary>
        /// 0 when the last looked-up client code exists or was cleared, 1 after a failed lookup;
        /// SaveClick saves only at 0 and otherwise moves it on from 1 to 2 or shows the "does not
        /// exist" message.
        /// </summary>
        int isValidClientCode = 0;
        /// <summary>
        /// Created once in the constructor and reused for every account search; its Closed and
        /// SearchDone events are wired there.
        /// </summary>
        LDSearchWindow frmSearch = null;
        PrintPopup objPrintOptions = null;
        SearchBox mSearchBox = null;
        /// <summary>
        /// Replaced by each server call, so it only ever points at the latest client; Dispose
        /// aborts just that one.
        /// </summary>
        MasterServiceClient objMaster = null;
        /// <summary>
        /// Copied from FillRecords' IsShowMsg; when true the "No Detail Found" message is not shown
        /// if the service returns no rows, as after a cancel or a delete.
        /// </summary>
        Boolean lShowMsg = false;
        /// <summary>
        /// Row requested by FetchingRecords; the "FetchRecords" branch of the details callback
        /// moves the pager to it once the data arrives.
        /// </summary>
        int lnRowNumber = 0;
        /// <summary>
        /// "Client", "ProClient" or "DelClient", stored by SetClientName before the lookup so the
        /// shared client-details callback knows which name to fill or which box to point its error
        /// at.
        /// </summary>
        string lcClientDtls = string.Empty;
        /// <summary>
        /// Row last double-clicked in the browse grid, also written into index 0 of
        /// _listTerminalGeneral.
        /// </summary>
        TerminalEntity objdeab = null;
        /// <summary>
        /// Addon service client used only to log browse and Excel actions; kept so Dispose can
        /// abort it.
        /// </summary>
        AddonServiceClient mOptionHistory = null;

        #region Begin Button events related Functions
        /// <summary>
        /// Each delegate calls its handler and then returns true whatever the handler did; results
        /// such as validation failures are reported by the handlers themselves through message
        /// boxes.
        /// </summary>
        private void ButtonEvents()
        {
            // Registers crud as the base control's current CRUD control before its delegates are
            // set.
            _CurrCRUDControl = crud;
            crud.ShowSearch = false;
            crud.AddFunc = delegate
            {
                AddClick();
                return true;
            };
            crud.DeleteFunc = delegate
            {
                DeleteClick();
                return true;
            };
            crud.EditFunc = delegate
            {
                EditClick();
                return true;
            };
            crud.CancelFunc = delegate
            {
                CancelClick();
                return true;
            };
            crud.ExcelFunc = delegate
            {
                ExcelClick();
                return true;
            };
            crud.BrowseFunc = delegate
            {
                BrowseClick();
                return true;
            };
            crud.SearchFunc = delegate
            {
                SearchClick();
                return true;
            };
            crud.SaveFunc = delegate
            {
                SaveButtonClick();
                return true;
            };
            crud.PrintFunc = delegate
            {
                PrintClick();
                return true;
            };
            //Provides a general information of short cut keys.
            crud.InfoFunc = delegate
            {
                InfoClick();
                return true;
            };
        }

        /// <summary>
        /// Only raises the base control's shortcut flag; the rows it refers to are filled by
        /// ShortCutBind in the constructor.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Each row holds the action, its key combination and a description; only Add, Edit and
        /// Delete also carry a code in STr4.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> objtbldata = new List<tbllds>();
            objtbldata.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "TERMINALADD" });
            objtbldata.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "TERMINALEDT" });
            objtbldata.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "TERMINALDEL" });
            objtbldata.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            objtbldata.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            objtbldata.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            objtbldata.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            objtbldata.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            objtbldata.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            ShortcutKeyInfo.FillGrid(objtbldata);
        }
        #endregion End Button events

        /// <summary>
        /// Order matters: the search window and the empty lists exist before FillComboBox and
        /// FillRecords start their async calls, and the toolbar delegates are attached last.
        /// </summary>
        public Terminal()
        {
            // Keeps the base control from opening a second copy of this screen.
            AllowMultipleInstance = false;
            InitializeComponent();
            ShortCutBind();
            frmSearch = new LDSearchWindow();

            this.frmSearch.Closed += new EventHandler(frmSearch_Closed);
            this.frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            // The lists start empty, not null, so Count checks in SaveButtonClick and
            // objPrintOptions_PrintOKClick work before any load has finished.
            _listTerminalGeneral = new List<TerminalEntity>();
            _listWholeTerminal = new List<TerminalEntity>();
            _listSearchWindow = new List<ClientDetailsForSearch>();
            _listclientsForChking = new List<ClientDetailsForSearch>();
            // Both calls return at once; the exchange list, product list and first record arrive
            // later in any order.
            FillComboBox();
            FillRecords("Normal");
            AddDefaultEntry();
            ButtonEvents();
        }

        #region Begin Callback Events

        #region Client Grid functions

        /// <summary>
        /// Binds the search results, sorted by client name, into the search window; if the error
        /// check or decoding fails the loading panel stays shown and the old rows remain.
        /// </summary>
        void objMaster_getClientDataForSearchCompleted(object sender, getClientDataForSearchCompletedEventArgs e)
        {
            objMaster.getClientDataForSearchCompleted -= new EventHandler<getClientDataForSearchCompletedEventArgs>(objMaster_getClientDataForSearchCompleted);

            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.Execute<List<ClientDetailsForSearch>>(e.Result, out _listSearchWindow))
                {
                    frmSearch.ItemsSource = _listSearchWindow.OrderBy(p => p.ClientName);
                    frmSearch.GridControl.ShowLoadingPanel = false;
                }
            }
        }
        #endregion

        #region Print functionality

        /// <summary>
        /// Routes the server-built print output by the chosen destination: "WINDOW PREVIEW" is
        /// compared case-insensitively, while "Printer", "File" and "DOS Preview" must match
        /// exactly and go to PrintData with modes 1, 2 and 4.
        /// </summary>
        void objMaster_getTerminalDosFileCompleted(object sender, getTerminalDosFileCompletedEventArgs e)
        {
            objMaster.getTerminalDosFileCompleted -= new EventHandler<getTerminalDosFileCompletedEventArgs>(objMaster_getTerminalDosFileCompleted);
            string lcOutPutPath = string.Empty;
            if (objPrintOptions.SendOutputTo.ToUpperInvariant() == "WINDOW PREVIEW")
            {
                // On error the preview path stops before asking the user anything.
                if (!DeCompressor.ErrorHandle(e.Error)) return;
                ErrorWindow.Result result = MessageHelper.Show("Do you want to open Window Preview?", "Confirmation", MsgBoxBtnType.YesNo);
                if (result == ErrorWindow.Result.Ok)
                {
                    objPrintOptions.Close();
                    // The report reads an XML file named after the zip without its extension; for
                    // example a ZipName of "abc.zip" gives "abc" as the IMXMLFile parameter.
                    DeCompressor.UnZipFile(e.Result, ".xml");
                    Web.Reports.TerminalMaster objReport = new Web.Reports.TerminalMaster();
                    objReport.Parameters["pTelnoFen"].Value = CurrentCompany.Telnofen;
                    objReport.Parameters["lcCompanyAddress1"].Value = CurrentCompany.address1;
                    objReport.Parameters["lcCompanyAddress2"].Value = CurrentCompany.address2;
                    objReport.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    objReport.Parameters["hdReportNo"].Value = 18;
                    objReport.Parameters["ExchangeSelected"].Value = objPrintOptions.Exchange;
                    objReport.Parameters["IMXMLFile"].Value = e.Result.ZipName.Replace(".zip","");
                    // The ReportModel instance is not stored; constructing it with this control is
                    // all that is done with it.
                    new ReportModel(objReport, this);
                }
            }
            else
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (objPrintOptions.SendOutputTo == "Printer")
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1);
                    if (objPrintOptions.SendOutputTo == "File")
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 2);
                    // DOS preview only reaches PrintData after the user confirms; any other answer
                    // leaves the output unused.
                    if (objPrintOptions.SendOutputTo == "DOS Preview")
                    {
                        ErrorWindow.Result result = MessageHelper.Show("Do you want to open Dos Preview?", "Confirmation", MsgBoxBtnType.YesNo);
                        if (result == ErrorWindow.Result.Ok)
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4);
                    }
                }
            }
        }
        #endregion

        #region Get Clients for Deletion

        /// <summary>
        /// Deletion is refused when any of the current record's client, pro client or delivery
        /// client codes appears in the returned client list; with no match the delete call is made
        /// from here.
        /// </summary>
        void objMaster_getClientsForDeletionCompleted(object sender, getClientsForDeletionCompletedEventArgs e)
        {
            objMaster.getClientsForDeletionCompleted -= new EventHandler<getClientsForDeletionCompletedEventArgs>(objMaster_getClientsForDeletionCompleted);
            List<ClientDetailsForSearch> objDD;

            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.Execute<List<ClientDetailsForSearch>>(e.Result, out _listclientsForChking))
                {

                    // Example: a record with ClientCode "A1" and the other two codes empty is
                    // blocked when the returned list contains "A1", because objDD then has one
                    // row.
                    objDD = _listclientsForChking.Where(p => ((p.ClientCode.Equals(_listTerminalGeneral[0].ClientCode))
                                                            || (p.ClientCode.Equals(_listTerminalGeneral[0].ProClientCode))
                                                            || (p.ClientCode.Equals(_listTerminalGeneral[0].DeliveryClientCode)))
                                                   ).ToList();
                    if (objDD.Count == 0)
                    {
                        // A new client is created because the one that served this callback has
                        // already had its handler removed.
                        objMaster = ServiceFactory.CreateMasterClient();
                        objMaster.DeleteTerminalCompleted += new EventHandler<DeleteTerminalCompletedEventArgs>(objMaster_DeleteTerminalCompleted);
                        objMaster.DeleteTerminalAsync(_listTerminalGeneral[0]);
                    }
                    else
                    {
                        MessageHelper.Show("Deletion of any details pertaining to Account selected is not possible.", "Terminal Parameters Problem", MsgBoxBtnType.Ok);
                        // Focus is queued on the dispatcher so it is applied after the message box
                        // and the current handler are finished.
                        this.Dispatcher.BeginInvoke((Action)delegate
                        {
                            cboExchange.Focus();
                        });
                    }
                }
            }
        }
        #endregion

        #region Delete TO Terminal
        /// <summary>
        /// After a delete the first record is reloaded with the no-data message suppressed, so
        /// deleting the last record does not also show "No Detail Found".
        /// </summary>
        void objMaster_DeleteTerminalCompleted(object sender, DeleteTerminalCompletedEventArgs e)
        {
            objMaster.DeleteTerminalCompleted -= new EventHandler<DeleteTerminalCompletedEventArgs>(objMaster_DeleteTerminalCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                MessageHelper.Show("Record Deleted Successfully.", "Terminal Entity", MsgBoxBtnType.Ok);
                FillRecords("Normal",true);
            }
        }
        #endregion

        #region Product Master for ComboBox

        /// <summary>
        /// The product list is reset to empty first; it stays empty when the error check fails, and
        /// otherwise Execute's out argument replaces it before leProduct is bound.
        /// </summary>
        void objMaster_getProductMasterCompleted(object sender, getProductMasterCompletedEventArgs e)
        {
            objMaster.getProductMasterCompleted -= new EventHandler<getProductMasterCompletedEventArgs>(objMaster_getProductMasterCompleted);
            try
            {
                _listProductMaster = new List<ProductMaster>();
                if (DeCompressor.ErrorHandle(e.Error))
                    if (DeCompressor.Execute<List<ProductMaster>>(e.Result, out _listProductMaster))
                        leProduct.ItemsSource = _listProductMaster;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Exchange Master for ComboBox

        /// <summary>
        /// Same pattern as the product list: the empty list remains on error, and Execute's out
        /// argument replaces it before cboExchange is bound.
        /// </summary>
        void objMaster_getExchangeDetailsCompleted(object sender, getExchangeDetailsCompletedEventArgs e)
        {
            objMaster.getExchangeDetailsCompleted -= new EventHandler<getExchangeDetailsCompletedEventArgs>(objMaster_getExchangeDetailsCompleted);
            try
            {
                _listExchange = new List<ExchangeMaster>();

                if (DeCompressor.ErrorHandle(e.Error))
                    if (DeCompressor.Execute<List<ExchangeMaster>>(e.Result, out _listExchange))
                        cboExchange.ItemsSource = _listExchange;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Update TO Terminal
        /// <summary>
        /// IsLoading is cleared first so the busy state ends whether or not the update succeeded.
        /// </summary>
        void objMaster_UpdateTerminalCompleted(object sender, UpdateTerminalCompletedEventArgs e)
        {
            objMaster.UpdateTerminalCompleted -= new EventHandler<UpdateTerminalCompletedEventArgs>(objMaster_UpdateTerminalCompleted);
            try
            {
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    MessageHelper.Show("Record Updated Successfully.", "Terminal Entity", MsgBoxBtnType.Ok);

                    // On success the form goes back to locked view mode and the same row is
                    // reloaded from the service, so the screen shows the stored values.
                    EnableControls(true);
                    FetchingRecords(CurrentRecordNumber);
                    crud.ShowSearch = false;
                    cboExchange.Focus();

                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Insert TO Terminal
        /// <summary>
        /// Handles the result of an insert started by SaveClick; the error path restores editing
        /// and the pager.
        /// </summary>
        void objMaster_InsertTerminalCompleted(object sender, InsertTerminalCompletedEventArgs e)
        {
            objMaster.InsertTerminalCompleted -= new EventHandler<InsertTerminalCompletedEventArgs>(objMaster_InsertTerminalCompleted);
            try
            {
                IsLoading = false;
                if (e.Error != null)
                {
                    EnableControls(true);
                    MessageHelper.Show(e.Error);
                    navPager.IsEnabled = true;
                    crud.CommitTransaction();
                }
                else
                {
                    // Reached only when e.Error is null, so the success message always shows here.
                    if (DeCompressor.ErrorHandle(e.Error))
                    {
                        ErrorWindow.Result result = MessageHelper.Show("Record Inserted Successfully.", "Terminal Entity", MsgBoxBtnType.Ok);
                        if (result == ErrorWindow.Result.Ok)
                        {
                            // The new record is appended before AddNewRecord runs, because
                            // AddNewRecord replaces _listTerminalGeneral and the saved entity
                            // would otherwise be lost from the full list.
                            _listWholeTerminal.Add(_listTerminalGeneral[0]);
                            // A blank record is prepared at once so the next terminal can be typed
                            // without pressing Add again.
                            AddNewRecord();
                            crud.CancelTransaction();
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region GetWholeTerminal

        /// <summary>
        /// One callback serves three callers, chosen by crud.CurrButtonState: Browse fills the
        /// browse tab, Excel exports the grid, and any other state, as in a save from Add, runs the
        /// duplicate check and then SaveClick.
        /// </summary>
        void objMaster_getWholeTerminalListCompleted(object sender, getWholeTerminalListCompletedEventArgs e)
        {
            objMaster.getWholeTerminalListCompleted -= new EventHandler<getWholeTerminalListCompletedEventArgs>(objMaster_getWholeTerminalListCompleted);
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<TerminalEntity>>(e.Result, out _listWholeTerminal))
            {
                IsLoading = false;
                if (crud.CurrButtonState == ButtonType.Browse)
                {
                    // The tab is added only when none with this title exists, so repeated browsing
                    // reuses the same tab.
                    if (!ContainsTab(string.Format("{0} - Browse Window", (TitleHint))))
                        AddTabItem(mSearchBox.GridControl, string.Format("{0} - Browse Window", (TitleHint)));

                    mSearchBox.GridControl.ItemsSource = _listWholeTerminal.OrderBy(p => p.Exchange).ThenBy(p => p.TerminalName);
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    // Logs the browse action through the addon service; the call is not awaited
                    // and its result is not read here.
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryAsync("Master", "Terminal Master - Back Office Terminal - Browser Click", 1218);
                }
                else if (crud.CurrButtonState == ButtonType.Excel)
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryAsync("Master", "Terminal Master - Back Office Terminal - Excel Click", 1218);
                    // The grid needs its ItemsSource before ExportDataGrid reads it; the export
                    // uses the same ordering by exchange and terminal name as the browse view.
                    mSearchBox.GridControl.ItemsSource = _listWholeTerminal.OrderBy(p => p.Exchange).ThenBy(p => p.TerminalName);
                    string lcFinancialYear = string.Empty;
                    string lcFileName = string.Empty;
                    lcFinancialYear = "Terminal Master Details for Financial Year : " + CurrentCompany.FinancialYear;
                    lcFileName = ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "TerminalMast", "TerminalMast", lcFinancialYear, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0, null);
                    // A blank file name from the export shows no message.
                    if (!string.IsNullOrWhiteSpace(lcFileName)) MessageHelper.Show(lcFileName, "Export Done");
                }
                else
                {
                    // With an empty full list there is nothing to clash with, so the save goes
                    // straight on.
                    if (_listWholeTerminal.Count > 0)
                    {
                        string lcDuplicate = IsDuplicateData();
                        if (!string.IsNullOrWhiteSpace(lcDuplicate)) MessageHelper.Show(lcDuplicate);
                        else SaveClick();
                    }
                    else
                        SaveClick();
                }

            }
            else
                IsLoading = false;
        }
        #endregion
        #region GetTerminal

        /// <summary>
        /// Handles both details calls: the "FillRecords" user state initialises the pager, role
        /// buttons and view mode from the first record, while any other state only rebinds the
        /// requested row.
        /// </summary>
        void objMaster_getTerminalDetailsCompleted(object sender, getTerminalDetailsCompletedEventArgs e)
        {
            objMaster.getTerminalDetailsCompleted -= new EventHandler<getTerminalDetailsCompletedEventArgs>(objMaster_getTerminalDetailsCompleted);
            // The list is replaced before decoding, so a failed error check leaves it empty rather
            // than holding the previous record.
            _listTerminalGeneral = new List<TerminalEntity>();
            if (e.UserState.Equals("FillRecords"))
            {


                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<TerminalEntity>>(e.Result, out _listTerminalGeneral))
                {
                    Helper.RoleButton(crud, e.RoleButton);
                    IsLoading = false;
                    if (_listTerminalGeneral.Count > 0)
                    {
                        IsNoDataFound = false;
                        // The pager is sized from the total row count returned with the first
                        // record, and the position is reset to 1.
                        navPager.InitializePager(e.TotalCount);
                        LayoutRoot.DataContext = _listTerminalGeneral[0];
                        leProduct.CaretIndex = 0;
                        crud.ShowSearch = false;
                        CurrentRecordNumber = navPager._CurrRec = 1;
                        EnableControls(true);
                        txtProClientcode.IsEnabled = false;
                        // When the record already has a client code, the pro client code and both
                        // character spinners are locked read-only.
                        if (_listTerminalGeneral[0].ClientCode != string.Empty)
                        {
                            txtProClientcode.IsReadOnly = spLeftChar.IsReadOnly = spRightChar.IsReadOnly = true;
                        }
                    }
                    else
                    {
                        // With no rows the form is unbound; Edit, Delete and Excel then find a
                        // null DataContext and show their "no detail" messages.
                        IsNoDataFound = true;
                        crud.ShowSearch = false;
                        LayoutRoot.DataContext = null;
                        EnableControls(true);
                        if (!lShowMsg)
                            MessageHelper.Show("No Detail Found.", "No Data", MsgBoxBtnType.Ok);
                    }
                }
                else if (_listTerminalGeneral == null)
                {
                    IsLoading = false;
                    LayoutRoot.DataContext = new TerminalEntity();
                    MessageHelper.Show("No Data Found");
                }
                else
                    IsLoading = false;
            }
            else
            {
                // Paging path: only rebinds the row and moves the pager, without touching
                // IsLoading, role buttons or control states.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<TerminalEntity>>(e.Result, out _listTerminalGeneral))
                {
                    if (_listTerminalGeneral.Count > 0)
                    {
                        LayoutRoot.DataContext = _listTerminalGeneral[0];
                        leProduct.CaretIndex = 0;
                        // The pager position is set to the row FetchingRecords stored in
                        // lnRowNumber before the call.
                        CurrentRecordNumber = navPager._CurrRec = lnRowNumber;
                    }
                }
            }
        }
        #endregion

        #region Client Details
        /// <summary>
        /// A non-empty result copies the found ClientName into the name property selected by
        /// lcClientDtls and resets isValidClientCode to 0; an empty or null result sets it to 1 and
        /// points the error at the matching code box.
        /// </summary>
        void objMaster_getClientDetialsCompleted(object sender, getClientDetialsCompletedEventArgs e)
        {
            objMaster.getClientDetialsCompleted -= new EventHandler<getClientDetialsCompletedEventArgs>(objMaster_getClientDetialsCompleted);
            // This local hides the objdeab field; the browse selection held by the field is not
            // changed here.
            List<TerminalEntity> objdeab = null;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                DeCompressor.Execute<List<TerminalEntity>>(e.Result, out objdeab);
                if ((objdeab != null) && (objdeab.Count != 0))
                {
                    if (lcClientDtls == "Client")
                    {
                        // The name is written into the bound entity, so the name box updates
                        // through binding rather than being set directly.
                        _listTerminalGeneral[0].ClientName = objdeab[0].ClientName;
                    }
                    else if (lcClientDtls == "ProClient")
                    {
                        _listTerminalGeneral[0].ProClientName = objdeab[0].ClientName;
                    }
                    else if (lcClientDtls == "DelClient")
                    {
                        _listTerminalGeneral[0].DeliveryClientName = objdeab[0].ClientName;
                    }
                    isValidClientCode = 0;
                    crud.ShowSearch = false;
                }
                else
                {
                    isValidClientCode = 1;
                    if (lcClientDtls == "Client")
                    {
                        MessageHelper.Show("Code entered does not exist in Master", "Incorrect Code", txtClientcode);
                    }
                    else if (lcClientDtls == "ProClient")
                    {
                        MessageHelper.Show("Code entered does not exist in Master", "Incorrect Code", txtProClientcode);
                    }
                    else if (lcClientDtls == "DelClient")
                    {
                        MessageHelper.Show("Code entered does not exist in Master", "Incorrect Code", txtDeliveryClientCode);
                    }
                }
            }

        }

        #endregion

        #endregion End Callback Events

        #region Begin Non Callback functions
        /// <summary>
        /// The callback decides what to do with the list from crud.CurrButtonState, so the caller's
        /// button state must be set before this call returns.
        /// </summary>
        private void FillWholeData()
        {
            try
            {
                objMaster = ServiceFactory.CreateMasterClient();
                IsLoading = true;
                objMaster.getWholeTerminalListCompleted += new EventHandler<getWholeTerminalListCompletedEventArgs>(objMaster_getWholeTerminalListCompleted);
                objMaster.getWholeTerminalListAsync();
            }
            catch (Exception ex)
            {
                IsLoading = false;
                // The failure path also hides the browse grid's loading panel, which uses
                // mSearchBox.
                mSearchBox.GridControl.ShowLoadingPanel = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// "Browse" or "Excel" in any case sets chkAllData; other values such as "Normal" do not. A
        /// null row number asks for the first record, and the "FillRecords" user state routes the
        /// callback. Example: the constructor's FillRecords("Normal") sends false and shows the
        /// no-data message if nothing is found.
        /// </summary>
        private void FillRecords(string strCalledFor, Boolean IsShowMsg = false)
        {
            try
            {
                lShowMsg = IsShowMsg;
                bool chkAllData = false;
                if ((strCalledFor.ToUpperInvariant() == "BROWSE")
                    || (strCalledFor.ToUpperInvariant() == "EXCEL"))
                    chkAllData = true;
                IsLoading = true;
                objMaster = ServiceFactory.CreateMasterClient();
                objMaster.getTerminalDetailsCompleted += new EventHandler<getTerminalDetailsCompletedEventArgs>(objMaster_getTerminalDetailsCompleted);
                objMaster.getTerminalDetailsAsync(null, chkAllData, "FillRecords");
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The row is stored in lnRowNumber before the call because the callback only gets the user
        /// state "FetchRecords", not the row itself.
        /// </summary>
        private void FetchingRecords(int intRowNumber)
        {
            try
            {
                lnRowNumber = intRowNumber;
                objMaster = ServiceFactory.CreateMasterClient();
                objMaster.getTerminalDetailsCompleted += new EventHandler<getTerminalDetailsCompletedEventArgs>(objMaster_getTerminalDetailsCompleted);
                objMaster.getTerminalDetailsAsync(intRowNumber, false, "FetchRecords");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Starts two independent calls on two separate clients; objMaster ends up holding the
        /// product client, and either callback may arrive first.
        /// </summary>
        private void FillComboBox()
        {
            try
            {
                objMaster = ServiceFactory.CreateMasterClient();
                objMaster.getExchangeDetailsCompleted += new EventHandler<getExchangeDetailsCompletedEventArgs>(objMaster_getExchangeDetailsCompleted);
                objMaster.getExchangeDetailsAsync();

                objMaster = ServiceFactory.CreateMasterClient();
                objMaster.getProductMasterCompleted += new EventHandler<getProductMasterCompletedEventArgs>(objMaster_getProductMasterCompleted);
                objMaster.getProductMasterAsync("");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }


        #endregion

        #region Begin Non Callback Events

        /// <summary>
        /// Returns an empty string when the form is valid, otherwise the messages joined by new
        /// lines. A blank terminal returns at once with only its own message. Example: exchange
        /// "BSE", terminal "T1", both check boxes off, no client codes and both characters "0"
        /// yields "Terminal details cannot be inserted".
        /// </summary>
        private string ValidateControls()
        {
            string lcValidate = string.Empty;

            if (string.IsNullOrWhiteSpace(cboExchange.Text.Trim()))
                lcValidate = "Exchange cannot be left blank." + Environment.NewLine;

            if (string.IsNullOrWhiteSpace(txtTerminal.Text.Trim()))
            {
                lcValidate = "Terminal# cannot be left blank." + Environment.NewLine;
                return lcValidate;
            }

            // At least one of these must be set: include/exclude, particular product, client code,
            // pro client code, or a left or right character other than "0".
            if (!((objChkEditInclude.IsChecked != false) || (objChkEditPerProd.IsChecked != false)
                || ((txtClientcode.Text.Trim() != string.Empty) || (txtProClientcode.Text.Trim() != string.Empty)
                || (spLeftChar.Text != "0") || (spRightChar.Text != "0"))))
                lcValidate = "Terminal details cannot be inserted";

            if (!string.IsNullOrWhiteSpace(txtClientcode.Text.Trim()))
            {
                if (txtClientName.Text == null)
                    lcValidate = lcValidate + "Client Name cannot be left blank." + Environment.NewLine;
            }

            if (!string.IsNullOrWhiteSpace(txtDeliveryClientCode.Text.Trim()))
            {
                if (txtDeliveryClientName.Text == null)
                    lcValidate = lcValidate + "Delivery Client Name cannot be left blank." + Environment.NewLine;
            }

            if (!string.IsNullOrWhiteSpace(txtProClientcode.Text.Trim()))
            {
                if (txtProClientName.Text == null)
                    lcValidate = lcValidate + "Pro Trades Client Name cannot be left blank." + Environment.NewLine;
            }

            // A transaction prefix is required only while include/exclude is checked.
            if (objChkEditInclude.IsChecked == true)
            {
                if (txtTxnBeginWith.Text.Trim() == string.Empty)
                    lcValidate = lcValidate + "Transaction beginning With cannot be left blank." + Environment.NewLine;
            }

            if (string.IsNullOrWhiteSpace(cboAppearance.Text))
            {
                lcValidate = lcValidate + "Appearance cannot be left blank." + Environment.NewLine;
            }
            return lcValidate;
        }

        /// <summary>
        /// Returns "Duplicate Terminal Parameters" when the full list already has the typed
        /// terminal on the selected exchange, else an empty string. string.Equals compares
        /// ordinally, so "t1" does not match an existing "T1"; a blank terminal skips the check.
        /// </summary>
        private string IsDuplicateData()
        {
            string lcDuplicate = string.Empty;
            List<TerminalEntity> ListTerminalEntity;

            if (!string.IsNullOrWhiteSpace(txtTerminal.Text))
            {
                ListTerminalEntity = _listWholeTerminal.Where(p => (p.TerminalName.Equals(txtTerminal.Text)) && (p.Exchange.Equals(cboExchange.Text))).ToList();
                if (ListTerminalEntity.Count > 0)
                    lcDuplicate = "Duplicate Terminal Parameters";
            }

            return lcDuplicate;
        }

        /// <summary>
        /// True locks the form for viewing and enables the pager; false unlocks it for adding or
        /// editing. Exchange and terminal are re-enabled whenever both are disabled, and the pro
        /// client code box is enabled only in edit mode.
        /// </summary>
        private void EnableControls(Boolean IsTrue)
        {
            try
            {
                if ((cboExchange.IsEnabled == false) & (txtTerminal.IsEnabled == false))
                {
                    txtTerminal.IsEnabled = cboExchange.IsEnabled = true;
                }
                if (txtClientName.IsEnabled == false)
                {
                    txtClientName.IsEnabled = txtDeliveryClientName.IsEnabled = txtProClientName.IsEnabled = true;
                }
                txtProClientcode.IsEnabled = !IsTrue;
                txtTerminal.IsReadOnly = cboExchange.IsReadOnly = chkInternalTerminal.IsReadOnly = txtTxnBeginWith.IsReadOnly = leProduct.IsReadOnly = IsTrue;
                txtChar.IsReadOnly = IsTrue;
                cboAppearance.IsReadOnly = IsTrue;
                if (objChkEditPerProd != null)
                    objChkEditPerProd.IsReadOnly = IsTrue;
                if (objChkEditInclude != null)
                    objChkEditInclude.IsReadOnly = IsTrue;
                navPager.IsEnabled = IsTrue;

                cboAppearance.ShowEditorButtons = cboExchange.ShowEditorButtons = !IsTrue;
                // When unlocking, the pro client code and character spinners are opened only if no
                // client code is set; otherwise they keep their current lock.
                if (!IsTrue)
                {
                    if (String.IsNullOrWhiteSpace(txtClientcode.Text))
                    {
                        txtProClientcode.IsReadOnly = spLeftChar.IsReadOnly = spRightChar.IsReadOnly = IsTrue;
                        spLeftChar.ShowEditorButtons = spRightChar.ShowEditorButtons = !IsTrue;
                    }
                }
                else
                {
                    txtProClientcode.IsReadOnly = spLeftChar.IsReadOnly = spRightChar.IsReadOnly = IsTrue;
                    spLeftChar.ShowEditorButtons = spRightChar.ShowEditorButtons = !IsTrue;
                }
                // When unlocking, the delivery client code is opened only when a character is
                // entered; otherwise it keeps its current lock.
                if (!IsTrue)
                {
                    if (!String.IsNullOrWhiteSpace(txtChar.Text))
                        txtDeliveryClientCode.IsReadOnly = IsTrue;
                }
                else
                    txtDeliveryClientCode.IsReadOnly = IsTrue;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The header, field name, visibility, width and summary lists describe columns by
        /// position, so the nth entry of each belongs to the same column. NROWNUMBER is hidden but
        /// kept so the double-click handlers can read each row's position.
        /// </summary>
        private void GridColumnGeneratorTerminal()
        {
            try
            {
                mSearchBox.SearchTitle = "Browse Terminal Master";
                mSearchBox.SetReportCode("489");
                mSearchBox.SetFieldHeader("Exchange", "Terminal #", "Left Character", "Right Character", "Client Code",
                                          "Client Name", "Character", "Delivery Client Code", "Delivery Client Name",
                                          "Pro Client Code", "Pro Client Name", "Include/Exclude",
                                          "Transaction beginning With", "Internet Terminal #", "Appearance", "Particular Product","Product Name",
                                          "NROWNUMBER");
                mSearchBox.SetDataType("C", "C", "C", "C", "C",
                                       "C", "C", "C", "C", "C",
                                       "C", "C", "C", "C", "C","C","C","C","C");
                mSearchBox.SetFieldName("Exchange", "TerminalName", "LeftChar", "RightChar", "ClientCode",
                                        "ClientName", "Character", "DeliveryClientCode", "DeliveryClientName",
                                        "ProClientCode", "ProClientName", "IncludeExclude",
                                        "TransactionBeginWith", "IntenalTerminal", "AppearanceString", "PerticularProduct","ProductName",
                                        "NROWNUMBER");

                mSearchBox.SetColumnVisible("Y", "Y", "Y", "Y", "Y",
                                            "Y", "Y", "Y", "Y",
                                            "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "N");
                mSearchBox.SetColumnWidth("90", "90", "90", "90", "100", "200", "90", "100", "200", "90", "120", "90", "120", "90", "90", "90","90","90");
                mSearchBox.SetColumnSummary("N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N","N","N","N");
                mSearchBox.ShowColumnChooser(false);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Browse window Excel button; reuses the toolbar's Excel path.
        /// </summary>
        private void frmNewBrowse_BrowseExcelClick()
        {
            ExcelClick();
        }

        /// <summary>
        /// Shows the loading panel and reloads the full list; the callback then acts on whatever
        /// crud.CurrButtonState currently is.
        /// </summary>
        private void frmNewBrowse_BrowseRefreshClick()
        {
            mSearchBox.GridControl.ShowLoadingPanel = true;
            FillWholeData();
        }
        /// <summary>
        /// Sets up the account search grid from pipe-separated lists, one entry per column in the
        /// same order. Existing columns are cleared first so repeated searches do not add the
        /// columns again.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                frmSearch.Columns.Clear();

                frmSearch.Title = "Account Search";
                string strFieldHeader = "Client Code|Client Name|Branch Code|Terminal Code|Family";
                string strFieldName = "ClientCode|ClientName|BranchCode|TermCode|Family";
                string strVisible = "Y|Y|Y|Y|Y";
                string strWidth = "120|300|120|120|120";
                string strDataTypes = "C|C|C|C|C";
                string strSummary = "N|N|N|N|N";
                // A throwaway SearchBox is used only to generate the columns into frmSearch's
                // grid.
                SearchBox objSearchbox = new SearchBox();
                objSearchbox.Generate(strFieldHeader, strFieldName, strVisible, strWidth, strDataTypes, strSummary, frmSearch.GridControl, "");
                objSearchbox = null;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion End Non Callback Event

        #region Begin Button Click functions

        /// <summary>
        /// Replaces the list with one blank entity so the form binds to a fresh object; defaults
        /// include exchange "BSE", appearance "Ending", flags held as the strings "False", and the
        /// current company's firm number.
        /// </summary>
        private void AddNewRecord()
        {
            try
            {
                _listTerminalGeneral = new List<TerminalEntity>();
                _listTerminalGeneral.Add(new TerminalEntity()
                    {
                        Exchange = "BSE",
                        TerminalName = string.Empty,
                        IntenalTerminal = "False",
                        LeftChar = 0,
                        RightChar = 0,
                        IncludeExclude = "False",
                        TransactionBeginWith = string.Empty,
                        ClientCode = string.Empty,
                        ClientName = string.Empty,
                        Character = string.Empty,
                        AppearanceString = "Ending",
                        DeliveryClientCode = string.Empty,
                        DeliveryClientName = string.Empty,
                        PerticularProduct = "False",
                        ProductDescription = 0,
                        ProClientCode = string.Empty,
                        ProClientName = string.Empty,
                        FirmNumber = CurrentCompany.Firmnumber
                    });

                LayoutRoot.DataContext = _listTerminalGeneral[0];
                leProduct.CaretIndex = 0;

                // Focus is queued so it applies after the new DataContext has been bound.
                this.Dispatcher.BeginInvoke((Action)delegate
                {
                    cboExchange.Focus();
                });
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Discards unsaved changes by reloading the first record from the service, with the
        /// no-data message suppressed.
        /// </summary>
        private void CancelClick()
        {
            FillRecords("Normal",true);
        }

        /// <summary>
        /// Unlocks the form, then disables exchange, terminal and the pager after EnableControls,
        /// so they stay disabled while editing. A filled pro client code locks the client code, and
        /// the other way round.
        /// </summary>
        private void EditClick()
        {
            if (LayoutRoot.DataContext != null)
            {
                EnableControls(false);
                if (_listTerminalGeneral[0].ProClientCode != "")
                    txtClientcode.IsReadOnly = true;
                if (_listTerminalGeneral[0].ClientCode != "")
                    txtProClientcode.IsReadOnly = true;
                txtTerminal.IsEnabled = cboExchange.IsEnabled = navPager.IsEnabled = cboExchange.ShowEditorButtons = crud.ShowSearch = false;
                txtClientName.IsEnabled = txtProClientName.IsEnabled = txtDeliveryClientName.IsEnabled = false;
                chkInternalTerminal.Focus();
            }
            else
            {
                MessageHelper.Show("No Detail Found for Editing.", "No Data", MsgBoxBtnType.Ok);
            }
        }

        /// <summary>
        /// The Add state is set first because SaveButtonClick and SaveClick read it to choose the
        /// duplicate check and an insert. Exchange and terminal are disabled here, but
        /// EnableControls re-enables them because both are disabled, so they stay editable for a
        /// new record.
        /// </summary>
        private void AddClick()
        {
            crud.CurrFormState = AppControls.FormStates.Add;
            txtTerminal.IsEnabled = cboExchange.IsEnabled = navPager.IsEnabled = crud.ShowSearch = false;
            AddNewRecord();
            EnableControls(false);
            txtClientName.IsEnabled = txtProClientName.IsEnabled = txtDeliveryClientName.IsEnabled = false;
            cboExchange.Focus();
        }

        /// <summary>
        /// A record with any client, pro client or delivery client code goes through the client
        /// deletion check first; one with all three empty is deleted directly.
        /// </summary>
        private void DeleteClick()
        {
            if (LayoutRoot.DataContext != null)
            {
                if (_listTerminalGeneral[0].ClientCode != "" || _listTerminalGeneral[0].ProClientCode != "" || _listTerminalGeneral[0].DeliveryClientCode != "")
                {
                    objMaster = ServiceFactory.CreateMasterClient();
                    objMaster.getClientsForDeletionCompleted += new EventHandler<getClientsForDeletionCompletedEventArgs>(objMaster_getClientsForDeletionCompleted);
                    objMaster.getClientsForDeletionAsync();
                }
                else
                {
                    objMaster = ServiceFactory.CreateMasterClient();
                    objMaster.DeleteTerminalCompleted += new EventHandler<DeleteTerminalCompletedEventArgs>(objMaster_DeleteTerminalCompleted);
                    objMaster.DeleteTerminalAsync(_listTerminalGeneral[0]);
                }
            }
            else
            {
                MessageHelper.Show("No Detail Found for Deletion.", "No Data", MsgBoxBtnType.Ok);
            }
        }
        /// <summary>
        /// Opens the shared account search; picking a radio button in it triggers the filtered load
        /// through frmSearch_RadioButtonChecked.
        /// </summary>
        private void SearchClick()
        {
            frmSearch.Title = "Account Search";
            frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.ShowDialog();
        }

        /// <summary>
        /// Only new records are checked for duplicates. Example: in Add state with an empty full
        /// list, FillWholeData runs and its callback, finding neither Browse nor Excel as the
        /// button state, runs IsDuplicateData and then SaveClick; with the list already loaded the
        /// check runs here at once.
        /// </summary>
        private void SaveButtonClick()
        {
            string lcValidate = string.Empty;
            if (crud.CurrFormState == AppControls.FormStates.Add)
            {
                if (_listWholeTerminal.Count == 0)
                    FillWholeData();
                else
                {
                    lcValidate = IsDuplicateData();
                    if (lcValidate == string.Empty)
                        SaveClick();
                    else
                        MessageHelper.Show(lcValidate);
                }
            }
            else
                SaveClick();
        }

        /// <summary>
        /// Builds a new SearchBox each time, configures its columns and starts the full load; the
        /// callback's Browse branch adds the grid to a tab.
        /// </summary>
        private void BrowseClick()
        {
            if (!this.IsNoDataFound)
            {
                mSearchBox = new SearchBox();
                mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
                GridColumnGeneratorTerminal();
                mSearchBox.Open(true);
                mSearchBox.GridView.ShowGroupPanel = mSearchBox.KeepPosition = false;
                mSearchBox.HorizontalAlignment = HorizontalAlignment.Center;
                mSearchBox.VerticalAlignment = VerticalAlignment.Center;
                // Fixed browse window height, centred on the screen.
                mSearchBox.Height = 400;
                mSearchBox.GridControl.ShowLoadingPanel = true;
                FillWholeData();
            }
        }

        private void AddDefaultEntry()
        {
            // Fills the print destination choices and the appearance combo with their fixed lists.
            _listReoprtOutputType = new ReportOutputTypeList();
            cboAppearance.ItemsSource = new ListOfAppearance();
        }



        /// <summary>
        /// The SearchBox grid holds the full list for the export; no double-click handler is
        /// attached because this grid only serves as the export source.
        /// </summary>
        private void ExcelClick()
        {
            if (LayoutRoot.DataContext != null)
            {
                mSearchBox = new SearchBox();
                GridColumnGeneratorTerminal();
                mSearchBox.Open(true);
                FillWholeData();
            }
            else
                MessageHelper.Show("No record found for Export to Excel.");
        }

        /// <summary>
        /// Configures the print popup with the exchange list and output types; the actual request
        /// is sent from objPrintOptions_PrintOKClick.
        /// </summary>
        private void PrintClick()
        {
            if (!this.IsNoDataFound)
            {
                objPrintOptions = new PrintPopup();
                objPrintOptions.PrintOKClick += new PrintPopup.ButtonHandler(objPrintOptions_PrintOKClick);
                objPrintOptions.FileName = "TERMINAL";
                objPrintOptions.ItemsSource = _listExchange;
                objPrintOptions.OutputItemsSource = _listReoprtOutputType;
                objPrintOptions.Height = 180;
                objPrintOptions.Title = "Terminal Parameters Printout";
                objPrintOptions.VisibleControls(true);
                objPrintOptions.NoOfCopies = 1;
                objPrintOptions.ShowDialog();
            }
            else
                MessageHelper.Show("No Detail Found for Printing.", "No Data", MsgBoxBtnType.Ok);
        }

        /// <summary>
        /// When an exchange is chosen and the full list is loaded, the request is sent only if that
        /// exchange has at least one terminal. With the full list still empty the local check is
        /// skipped and the server is asked anyway. Example: choosing "NSE" when every loaded
        /// terminal is on "BSE" shows "No details found".
        /// </summary>
        private void objPrintOptions_PrintOKClick()
        {
            List<TerminalEntity> ListTerminalEntity;
            objPrintOptions.Close();
            if (objPrintOptions.Exchange.Trim() != string.Empty && _listWholeTerminal.Count > 0)
            {
                ListTerminalEntity = _listWholeTerminal.Where(p => p.Exchange.Equals(objPrintOptions.Exchange)).ToList();
                if (ListTerminalEntity.Count == 0)
                {
                    MessageHelper.Show("No details found for selected Exchange.");
                    return;
                }
            }
            objMaster = ServiceFactory.CreateMasterClient();
            objMaster.getTerminalDosFileCompleted += new EventHandler<getTerminalDosFileCompletedEventArgs>(objMaster_getTerminalDosFileCompleted);
            // The empty argument is passed as is; the exchange is the one chosen in the popup.
            objMaster.getTerminalDosFileAsync(objPrintOptions.FileName, objPrintOptions.SendOutputTo, objPrintOptions.NoOfCopies, "", objPrintOptions.Exchange);
        }

        /// <summary>
        /// Example: a selected row with NROWNUMBER 4 sets both the pager position and
        /// CurrentRecordNumber to 5 and shows "5" in the pager box. The selection is cast without a
        /// null check, so a row must be selected.
        /// </summary>
        private void AssignRow()
        {
            AddTabItem(mSearchBox.GridControl, string.Format("{0}-Browse Window", (TitleHint)));
            TerminalEntity objTerminalEntity = mSearchBox.GridControl.SelectedItem as TerminalEntity;
            navPager._CurrRec = CurrentRecordNumber = objTerminalEntity.NROWNUMBER + 1;
            navPager.TxtTop.Text = Convert.ToString(objTerminalEntity.NROWNUMBER + 1);
            LayoutRoot.DataContext = objTerminalEntity;
            // A fresh single-item list keeps index 0 pointing at the selected entity for later
            // save or delete.
            _listTerminalGeneral = new List<TerminalEntity>();
            _listTerminalGeneral.Add(objTerminalEntity);
        }

        /// <summary>
        /// Edit or Undefined state sends an update and Add sends an insert, but only after
        /// isValidClientCode is 0 and ValidateControls returns no messages. Example: after a failed
        /// lookup sets 1, the first Save only raises it to 2, and a second Save shows "Code entered
        /// does not exist in Master".
        /// </summary>
        private void SaveClick()
        {
            string lcOperation;
            string lcValidate = string.Empty;
            try
            {
                lcOperation = string.Empty;
                if ((crud.CurrFormState == AppControls.FormStates.Edit) || (crud.CurrFormState == AppControls.FormStates.Undefined))
                {
                    lcOperation = "Update";
                }
                else
                {
                    lcOperation = "Insert";
                }
                if (isValidClientCode == 0)
                {
                    lcValidate = ValidateControls();
                    if (lcValidate == string.Empty)
                    {
                        IsLoading = true;
                        objMaster = ServiceFactory.CreateMasterClient();
                        if (lcOperation == "Insert")
                        {
                            objMaster.InsertTerminalCompleted += new EventHandler<InsertTerminalCompletedEventArgs>(objMaster_InsertTerminalCompleted);
                            objMaster.InsertTerminalAsync(_listTerminalGeneral[0]);
                        }
                        else if (lcOperation == "Update")
                        {
                            objMaster.UpdateTerminalCompleted += new EventHandler<UpdateTerminalCompletedEventArgs>(objMaster_UpdateTerminalCompleted);
                            objMaster.UpdateTerminalAsync(_listTerminalGeneral[0]);
                        }
                    }
                    else
                    {
                        // A validation failure ends the busy state, shows the messages, cancels
                        // the CRUD transaction and returns focus to the exchange.
                        IsLoading = false;
                        MessageHelper.Show(lcValidate);
                        crud.CancelTransaction();
                        this.Dispatcher.BeginInvoke((Action)delegate
                        {
                            cboExchange.Focus();
                        });
                    }
                }
                else
                {
                    if (isValidClientCode > 1)
                    {
                        MessageHelper.Show("Code entered does not exist in Master", "Incorrect Code", MsgBoxBtnType.Ok);
                    }
                    if (isValidClientCode == 1)
                    {
                        isValidClientCode = isValidClientCode + 1;
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Outside the Undefined state the delivery client code is editable only while a character
        /// is entered. Example: typing "D" unlocks it, and clearing the character locks it again.
        /// </summary>
        private void SetDeliveryReadOnly()
        {
            if (!(crud.CurrFormState == AppControls.FormStates.Undefined))
                if (txtChar.Text.Trim() != string.Empty)
                    txtDeliveryClientCode.IsReadOnly = false;
                else
                    txtDeliveryClientCode.IsReadOnly = true;
        }

        /// <summary>
        /// Regenerates the search columns and loads clients matching the condition fragment built
        /// in frmSearch_RadioButtonChecked.
        /// </summary>
        private void SearchClick(String p_Filter)
        {
            GridColumnGenerator();
            frmSearch.GridControl.ShowLoadingPanel = true;
            objMaster = ServiceFactory.CreateMasterClient();
            objMaster.getClientDataForSearchCompleted += new EventHandler<getClientDataForSearchCompletedEventArgs>(objMaster_getClientDataForSearchCompleted);
            objMaster.getClientDataForSearchAsync(p_Filter);
        }
        #endregion End Button events functions

        #region Begin Control Events

        /// <summary>
        /// Space toggles the popup of whichever combo sent the key.
        /// </summary>
        private void ComboBoxKeyDown(object sender, KeyEventArgs e)
        {
            ComboBoxEdit cmb = (ComboBoxEdit)sender;
            if (e.Key == Key.Space)
                if (cmb.IsPopupOpen)
                    cmb.ClosePopup();
                else
                    cmb.ShowPopup();
        }

        /// <summary>
        /// Records which field is being checked, then, outside the Undefined state, either starts a
        /// lookup for a non-empty code or clears both code and name and resets isValidClientCode to
        /// 0.
        /// </summary>
        private void SetClientName(TextEdit objClientCode, TextEdit objClinetName, string tcClientDetails)
        {
            try
            {
                lcClientDtls = tcClientDetails;
                if (!(crud.CurrFormState == AppControls.FormStates.Undefined))
                    if (!string.IsNullOrEmpty(objClientCode.Text))
                    {
                        objMaster = ServiceFactory.CreateMasterClient();
                        objMaster.getClientDetialsCompleted += new EventHandler<getClientDetialsCompletedEventArgs>(objMaster_getClientDetialsCompleted);
                        objMaster.getClientDetialsAsync(objClientCode.Text, "");
                    }
                    else
                    {
                        isValidClientCode = 0;
                        objClinetName.Text = objClientCode.Text = string.Empty;
                    }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion End Control Events

        #region Begin Check Box Events
        /// <summary>
        /// The product lookup is editable only while adding or editing; in view mode checking the
        /// box keeps it read-only.
        /// </summary>
        private void chkPerticularProd_Checked(object sender, RoutedEventArgs e)
        {
            if (!(crud.CurrFormState == AppControls.FormStates.Undefined))
                leProduct.IsReadOnly = false;
            else
                leProduct.IsReadOnly = true;
        }

        private void chkPerticularProd_Unchecked(object sender, RoutedEventArgs e)
        {
            leProduct.IsReadOnly = true;
        }
        #endregion End Check Box Events

        #region Grid Events
        /// <summary>
        /// Builds an SQL condition from the clicked button's text: "Confirm" is ignored, "All" or
        /// any casing of "Refresh" filters by firm only, "0-9" keeps accounts whose first
        /// character's ASCII code is outside 65 to 90, that is not A to Z, and any other text
        /// becomes a prefix match. Example: "K" gives " AND Ldfibs.FIBSACCT like 'K%' AND
        /// Ldfibs.FIRMNUMBER ='…'".
        /// </summary>
        void frmSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                string lStrCondition = string.Empty;
                string lStrSearchData = ((System.Windows.Controls.ContentControl)(sender)).Content.ToString();
                if (lStrSearchData != "Confirm")
                {
                    if (lStrSearchData == "All" || lStrSearchData.ToUpperInvariant() == "REFRESH")
                        lStrCondition = " AND Ldfibs.FIRMNUMBER ='" + EscapeSqlValue(CurrentCompany.Firmnumber) + "'";
                    else
                        if (lStrSearchData == "0-9")
                            lStrCondition = " AND (ascii(substr(Ldfibs.FIBSACCT, 1,1)) < 65 or ascii(substr(Ldfibs.FIBSACCT, 1,1)) > 90) AND Ldfibs.FIRMNUMBER ='" + EscapeSqlValue(CurrentCompany.Firmnumber) + "'";
                        else
                            lStrCondition = " AND Ldfibs.FIBSACCT like '" + EscapeSqlValue(lStrSearchData) + "%' AND Ldfibs.FIRMNUMBER ='" + EscapeSqlValue(CurrentCompany.Firmnumber) + "'";

                    SearchClick(lStrCondition);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Doubles each single quote so the value stays inside its quoted SQL literal; for example
        /// AB'C becomes AB''C. Convert.ToString turns a null object into an empty string.
        /// </summary>
        private static string EscapeSqlValue(object value)
        {
            return Convert.ToString(value).Replace("'", "''");
        }

        /// <summary>
        /// Example: NROWNUMBER 4 sets the pager position to 4, shows "5" in its box and sets
        /// CurrentRecordNumber to 5. Index 0 is overwritten in place, so the list must already hold
        /// one item.
        /// </summary>
        void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            objdeab = mSearchBox.GridControl.SelectedItem as TerminalEntity;
            if (objdeab != null)
            {
                navPager._CurrRec = objdeab.NROWNUMBER;
                navPager.TxtTop.Text = Convert.ToString(objdeab.NROWNUMBER + 1);
                CurrentRecordNumber = navPager._CurrRec + 1;
                LayoutRoot.DataContext = objdeab;
                _listTerminalGeneral[0] = objdeab;
                // Switches back to the first tab, where the record form is shown.
                TabControl.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Row double-click in the browse tab; fills the form through AssignRow and returns to the
        /// form tab.
        /// </summary>
        private void frmNewBrowse_GridRowDoubleClicked(object sender, RowDoubleClickEventArgs e)
        {
            AssignRow();
            TabControl.SelectedIndex = 0;
        }
        #endregion Grid Events

        #region Begin Basic Button Event functions

        private void basicButtons1_CancelClick(object sender, BasicButtonArgs e)
        {
            CancelClick();
        }


        #endregion

        #region Begin Control render

        /// <summary>
        /// Captures the check box once, starts it read-only and detaches itself so later Loaded
        /// events do not run again.
        /// </summary>
        private void chkPerticularProd_Loaded(object sender, RoutedEventArgs e)
        {
            objChkEditPerProd = (CheckEdit)sender;
            objChkEditPerProd.IsReadOnly = true;
            objChkEditPerProd.Loaded -= new RoutedEventHandler(chkPerticularProd_Loaded);
        }

        /// <summary>
        /// Same one-time capture for the include/exclude check box, which ValidateControls and
        /// EnableControls use.
        /// </summary>
        private void chkIncludeExclude_Loaded(object sender, RoutedEventArgs e)
        {
            objChkEditInclude = (CheckEdit)sender;
            objChkEditInclude.IsReadOnly = true;
            objChkEditInclude.Loaded -= new RoutedEventHandler(chkIncludeExclude_Loaded);
        }
        #endregion End Control Render

        #region Begin Lost Focus event Handlers

        /// <summary>
        /// Acts only when validation was triggered by losing focus, so the lookup is not repeated
        /// for other update sources.
        /// </summary>
        private void txtClientcode_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
            {
                SetClientName(txtClientcode, txtClientName, "Client");
            }

        }

        private void txtProClientcode_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
            {
                SetClientName(txtProClientcode, txtProClientName, "ProClient");
            }

        }

        private void txtDeliveryClientCode_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
            {
                SetClientName(txtDeliveryClientCode, txtDeliveryClientName, "DelClient");
            }

        }
        #endregion End Lost Focus event Handlers

        #region Begin Got Focus events handlers

        /// <summary>
        /// Client code and pro client code exclude each other: a filled pro client code makes this
        /// box read-only. The search button is offered only when the box is editable, and the focus
        /// name tells the search window where to put the pick.
        /// </summary>
        private void txtClientcode_GotFocus(object sender, RoutedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(txtProClientcode.Text)) txtClientcode.IsReadOnly = true;
            else txtClientcode.IsReadOnly = false;
            if ((txtClientcode.IsReadOnly == false))
                crud.ShowSearch = true;
            this.ControlHasFocus = "ClientCode";
        }

        /// <summary>
        /// Mirror of the client code rule: a filled client code makes the pro client code
        /// read-only.
        /// </summary>
        private void txtProClientcode_GotFocus(object sender, RoutedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(txtClientcode.Text)) txtProClientcode.IsReadOnly = true;
            else txtProClientcode.IsReadOnly = false;
            if ((txtProClientcode.IsReadOnly == false))
                crud.ShowSearch = true;
            this.ControlHasFocus = "ProClientCode";
        }

        /// <summary>
        /// Search is offered for the delivery client only when the box is editable and a character
        /// is entered.
        /// </summary>
        private void txtDeliveryClientCode_GotFocus(object sender, RoutedEventArgs e)
        {
            if ((txtDeliveryClientCode.IsReadOnly == false) && (txtChar.Text.Trim() != string.Empty))
                crud.ShowSearch = true;
            this.ControlHasFocus = "DeliveryClientCode";
        }

        #endregion End got focus events

        #region Begin Key Events
        /// <summary>
        /// Space closes an open popup in any state but opens it only outside the Undefined state.
        /// </summary>
        private void cboExchange_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
                if (cboExchange.IsPopupOpen)
                    cboExchange.ClosePopup();
                else if (!(crud.CurrFormState == AppControls.FormStates.Undefined))
                    cboExchange.ShowPopup();
        }
        #endregion End Events

        #region Begin Edit Value changed Events and Click Events

        /// <summary>
        /// Recomputes the delivery lock when the character box loses focus, in addition to every
        /// value change.
        /// </summary>
        private void txtChar_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
            {
                SetDeliveryReadOnly();
            }
        }
        private void txtChar_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            SetDeliveryReadOnly();
        }

        /// <summary>
        /// Paging reloads the chosen row from the service; the "FetchRecords" path then rebinds it.
        /// </summary>
        private void navPager_PagerIndexChanged(object sender, DataPagerPageIndexChangedEventArgs e)
        {
            CurrentRecordNumber = e.NewValue;
            FetchingRecords(CurrentRecordNumber);
        }
        #endregion End Edit Value Changed Event

        #region Data Search

        /// <summary>
        /// Acts only when the search finished with a valid focused row and a ClientDetailsForSearch
        /// selection; the window is hidden and the code and name go into the entity field chosen by
        /// ControlHasFocus, which updates the form through binding.
        /// </summary>
        void frmSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    if (frmSearch.GridControl.IsValidRowHandle(frmSearch.TableView.FocusedRowHandle))
                    {
                        ClientDetailsForSearch objClientDetailsForSearch = frmSearch.GridControl.SelectedItem as ClientDetailsForSearch;
                        if (objClientDetailsForSearch != null)
                        {
                            frmSearch.Hide();
                            if (this.ControlHasFocus == "ClientCode")
                            {
                                _listTerminalGeneral[0].ClientCode = objClientDetailsForSearch.ClientCode;
                                _listTerminalGeneral[0].ClientName = objClientDetailsForSearch.ClientName;
                            }
                            if (this.ControlHasFocus == "ProClientCode")
                            {
                                _listTerminalGeneral[0].ProClientCode = objClientDetailsForSearch.ClientCode;
                                _listTerminalGeneral[0].ProClientName = objClientDetailsForSearch.ClientName;
                            }
                            if (this.ControlHasFocus == "DeliveryClientCode")
                            {
                                _listTerminalGeneral[0].DeliveryClientCode = objClientDetailsForSearch.ClientCode;
                                _listTerminalGeneral[0].DeliveryClientName = objClientDetailsForSearch.ClientName;
                            }
                        }
                    }

                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Removes one SearchDone subscription and adds one back, so a handler is attached for the
        /// next search.
        /// </summary>
        void frmSearch_Closed(object sender, EventArgs e)
        {
            try
            {
                this.frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                this.frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Begin Implementation of IBaseControl
        /// <summary>
        /// Title shown for this screen by the host.
        /// </summary>
        public string GetTitle()
        {
            return "Terminal Parameter";
        }

        /// <summary>
        /// The exchange combo receives focus first when the host activates this control.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return cboExchange;
            }
        }
        #endregion

        #region Dispose of the user control
        /// <summary>
        /// Clears cached lists, detaches handlers and aborts the latest service clients. The check
        /// box fields and frmSearch are used without null checks, so their Loaded events must have
        /// run and Dispose must be called only once.
        /// </summary>
        public void Dispose()
        {
            _listExchange = null;
            _listTerminalGeneral = null;
            _listWholeTerminal = null;
            _listProductMaster = null;
            _listSearchWindow = null;
            _listclientsForChking = null;
            _listReoprtOutputType = null;
            objChkEditPerProd.Checked -= new RoutedEventHandler(chkPerticularProd_Checked);
            objChkEditPerProd.Unchecked -= new RoutedEventHandler(chkPerticularProd_Unchecked);
            objChkEditPerProd.Loaded -= new RoutedEventHandler(chkPerticularProd_Loaded);
            objChkEditInclude.Loaded -= new RoutedEventHandler(chkIncludeExclude_Loaded);
            frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            frmSearch.Closed -= new EventHandler(frmSearch_Closed);
            frmSearch = null;
            if (objdeab != null)
            {
                objdeab = null;
            }
            if (mSearchBox != null)
            {
                mSearchBox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
                mSearchBox = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
            navPager.PagerIndexChanged -= new FenraTo.CustomControl.MyPager.PageIndexhandler(navPager_PagerIndexChanged);
            cboAppearance.PreviewLostKeyboardFocus -= new KeyboardFocusChangedEventHandler(cboAppearance_PreviewLostKeyboardFocus);
            objChkEditPerProd = null;
            objChkEditInclude = null;
            objPrintOptions = null;

            if (objMaster != null)
            {
                // The in-flight call is aborted before its handlers are removed, so no completion
                // runs into a disposed control.
                objMaster.Abort();
                objMaster.getClientDataForSearchCompleted -= new EventHandler<getClientDataForSearchCompletedEventArgs>(objMaster_getClientDataForSearchCompleted);
                objMaster.getTerminalDosFileCompleted -= new EventHandler<getTerminalDosFileCompletedEventArgs>(objMaster_getTerminalDosFileCompleted);
                objMaster.getClientsForDeletionCompleted -= new EventHandler<getClientsForDeletionCompletedEventArgs>(objMaster_getClientsForDeletionCompleted);
                objMaster.DeleteTerminalCompleted -= new EventHandler<DeleteTerminalCompletedEventArgs>(objMaster_DeleteTerminalCompleted);
                objMaster.getProductMasterCompleted -= new EventHandler<getProductMasterCompletedEventArgs>(objMaster_getProductMasterCompleted);
                objMaster.getExchangeDetailsCompleted -= new EventHandler<getExchangeDetailsCompletedEventArgs>(objMaster_getExchangeDetailsCompleted);
                objMaster.UpdateTerminalCompleted -= new EventHandler<UpdateTerminalCompletedEventArgs>(objMaster_UpdateTerminalCompleted);
                objMaster.InsertTerminalCompleted -= new EventHandler<InsertTerminalCompletedEventArgs>(objMaster_InsertTerminalCompleted);
                objMaster.getWholeTerminalListCompleted -= new EventHandler<getWholeTerminalListCompletedEventArgs>(objMaster_getWholeTerminalListCompleted);
                objMaster.getTerminalDetailsCompleted -= new EventHandler<getTerminalDetailsCompletedEventArgs>(objMaster_getTerminalDetailsCompleted);
                objMaster.getClientDetialsCompleted -= new EventHandler<getClientDetialsCompletedEventArgs>(objMaster_getClientDetialsCompleted);
            }
            objMaster = null;

            txtClientcode.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtClientcode_LostFocus);
            txtClientcode.GotFocus -= new RoutedEventHandler(txtClientcode_GotFocus);
            txtProClientcode.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtProClientcode_LostFocus);
            txtProClientcode.GotFocus -= new RoutedEventHandler(txtProClientcode_GotFocus);
            txtDeliveryClientCode.GotFocus -= new RoutedEventHandler(txtDeliveryClientCode_GotFocus);
            txtDeliveryClientCode.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtDeliveryClientCode_LostFocus);
            txtChar.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtChar_LostFocus);
            txtChar.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(txtChar_EditValueChanged);
            cboExchange.KeyDown -= new KeyEventHandler(cboExchange_KeyDown);
        }
        #endregion

        /// <summary>
        /// When the appearance combo loses keyboard focus, focus is queued back to the exchange
        /// combo after the current focus change completes.
        /// </summary>
        private void cboAppearance_PreviewLostKeyboardFocus(object sender, KeyboardFocusChangedEventArgs e)
        {
            this.Dispatcher.BeginInvoke((Action)delegate
            {
                cboExchange.Focus();
            });
        }
    }
}
