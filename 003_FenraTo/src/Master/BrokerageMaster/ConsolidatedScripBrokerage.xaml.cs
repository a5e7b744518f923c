/*
 * Maintains consolidated scrip brokerage records, each a header (brokerage code, name, minimum
 * brokerage, default flag) with an editable grid of per-scrip slab rows. The crud toolbar drives
 * it through the lambdas set in CrudAction, and each lambda sets CurrCRUDState before calling its
 * click handler. That state then decides which grid edits are allowed, which action letter Assign
 * sends and what happens after a save or delete answer. Records arrive through asynchronous
 * MasterServiceClient calls. Their completion handlers unpack a list container (index 0 headers, 1
 * slab rows, 2 brokerage limit) and bind it to the form, pager, lookup or browse grid according to
 * the user-state string sent with the request. Save sends the header from Assign together with
 * lcBrokdetail, the slab rows that ValidateControls serializes, and Print requests report data
 * whose output the options dialog selects.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using AppControls;
using DevExpress.Data;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Printing;
using DevExpress.XtraEditors.DXErrorProvider;
using TalteTra;
using Model;
using FenraTo;
using FenraTo.CustomControl;
using FenraTo.LDErrorWriter;
using FenraTo.MasterProxy;
using FenraTo.ReportDataProxy;
using FenraTo.Web.Reports;
using ButtonType = AppControls.ButtonType;

namespace FenraTo.Master.BrokerageMaster
{
    public partial class ConsolidatedScripBrokerage : BaseControl, IBaseControl
    {
        #region Variable Declaration

        /// <summary>
        /// Window that hosts the print options control; btnPrnt_Click creates it and
        /// dxBillPrint_Closed clears it.
        /// </summary>
        private BaseDXWindow            dxWindow                                    = null;
        private PrintOptionsSC          _PrintOptionsSC                             = new PrintOptionsSC();
        private SearchBox               mSearchBox                                  = new SearchBox();
        /// <summary>
        /// Print options control for the report; btnPrnt_Click builds a new one each time and the
        /// OK handler reads its range, order and output settings.
        /// </summary>
        private BillPrintOption         usrRptConsScripBrok                         = null;
        /// <summary>
        /// Scrip search dialog that fills the focused slab row. btnFind_Click opens it only when
        /// lnSearchType is 2, meaning the scrip code editor was last shown.
        /// </summary>
        private LDSearchWindow          gcUds                                       = new LDSearchWindow();
        /// <summary>
        /// Right-click menu items for the slab grid. btnAdd_Click and btnEdit_Click add them and
        /// cancel or a finished save removes them, so they are offered only while a record is being
        /// added or edited.
        /// </summary>
        private BarButtonItem           addRowItem                                  = new BarButtonItem { Content = "Add Record", Name = "addRowItem" };
        private BarButtonItem           deleteRowItem                               = new BarButtonItem { Content = "Delete", Name = "deleteRowItem" };
        private SearchBox               generateCol                                 = new SearchBox();
        private double                  MAXLIMITRS                                  = 9999999.00;
        /// <summary>
        /// Focused slab row handle saved by btnFind_Click before the scrip search opens;
        /// gcUds_SearchDone restores focus to it after a pick.
        /// </summary>
        private int                     lnCurrentRowHandle                          = 0;
        /// <summary>
        /// ln_RecNo is the record number the pager last asked for; CurrentRecordNumber is the row
        /// number of the shown header and is what the pager text box shows.
        /// </summary>
        private int?                    ln_RecNo                                    = 1, CurrentRecordNumber = 1;
        /// <summary>
        /// Total record count taken from the view answer's vCount; the pager is initialised with it
        /// after a "Normal" load.
        /// </summary>
        private int                     ln_MaxRecNo                                 = 0;
        /// <summary>
        /// Selects what Find does: 1 opens the brokerage code lookup, 2 opens the scrip search for
        /// the focused slab row. grVwCS_ShowingEditor switches it, and gcUds_Closed resets it to 1.
        /// </summary>
        private int                     lnSearchType                                = 1;
        /// <summary>
        /// Firm number and financial year are copied from CurrentCompany in UserControl_Loaded and
        /// sent with every save or delete through Assign.
        /// </summary>
        private string                  lcFirmumber                                 = string.Empty;
        private string                  lcFinancialYear                             = string.Empty;
        /// <summary>
        /// Serialized slab rows written only by ValidateControls and read by Assign, so a save
        /// sends whatever the last validation built.
        /// </summary>
        private string                  lcBrokdetail                                = string.Empty;
        /// <summary>
        /// Maximum percent brokerage from list 2 of the view answer. Zero turns off the limit check
        /// in ValidateControls.
        /// </summary>
        private double                  lnMaxBrokAllowed                            = 00;
        /// <summary>
        /// Controls the empty scrip code check in grVwCSBrok_FocusedColumnChanged: 1 refocuses the
        /// column and shows a message, 2 refocuses it silently. CreateRow sets it to 2.
        /// </summary>
        private int                     lnScripCodeVldt                             = 01;
        private string                  lcBrokCode                                  = string.Empty;
        private bool                    llNewRow                                    = false;
        /// <summary>
        /// Holds "Inserted", "Updated", "Deleted" or "Print". Assign sends its first letter as the
        /// user action, and the update answer shows it in the success message and branches on it.
        /// </summary>
        private string                  CurrCRUDState                               = string.Empty;
        /// <summary>
        /// The next six strings describe the scrip search columns as pipe-separated lists, where
        /// position i of each list belongs to column i.
        /// </summary>
        private string                  FieldHeader                                 = string.Empty;
        private string                  FieldName                                   = string.Empty;
        private string                  ColumnVisible                               = string.Empty;
        private string                  ColumnWidth                                 = string.Empty;
        private string                  DataType                                    = string.Empty;
        private string                  ColumnSummary                               = string.Empty;
        private string                  lcBrokName                                  = string.Empty;
        private string                  lcSetAsDefault                              = string.Empty;
        private string                  lcSql                                       = string.Empty;
        private string                  lo_MsgStr                                   = string.Empty;
        private string                  lcBrokMin                                   = string.Empty;
        private string                  lcRowid                                     = string.Empty;
        private string                  lcScripCode                                 = string.Empty;
        private string                  lcStartRs                                   = string.Empty;
        private string                  lcEndRs                                     = string.Empty;
        private string                  lcBrokrate                                  = string.Empty;
        private string                  lcBrokrs                                    = string.Empty;
        private string                  lcDbrokRate                                 = string.Empty;
        private string                  lcDbrokRs                                   = string.Empty;
        private string                  lcVSQuare                                   = string.Empty;
        private string                  lcVSQaurers                                 = string.Empty;
        private string                  lcOPenpos                                   = string.Empty;
        private string                  lcOPposrs                                   = string.Empty;
        private string                  lcContbrok                                  = string.Empty;
        private string                  tcSubString                                 = string.Empty;
        private string                  lcFilter                                    = string.Empty;
        private string                  lcScripName                                 = string.Empty;
        private string                  lcMainString                                = string.Empty;
        private string                  lcOrderBy                                   = string.Empty;
        private string                  lcUDS_String                                = string.Empty;
        private string                  lcFilterCriteria                            = string.Empty;
        private string                  lcSubString                                 = string.Empty;
        /// <summary>
        /// Header rows from list 0 of the last view answer; the form binds the first one, and
        /// FillRecords reuses the list for Browse and Excel when it holds more than one.
        /// </summary>
        public List<GetConsolidatedScripBrokerage> loConsolidatedScripBrokerage     = null;
        /// <summary>
        /// Slab rows bound to the grid. CreateRow and addRowItem append to it, so it must stay the
        /// collection the grid is bound to whenever a record is loaded.
        /// </summary>
        private ObservableCollection<GetConsolidatedScripBrkDetails> loBrowse22     = new ObservableCollection<GetConsolidatedScripBrkDetails>();
        /// <summary>
        /// Role buttons from the view answer; Helper.RoleButton applies them to the crud toolbar
        /// after loads and after a delete.
        /// </summary>
        private List<string>            RolesDet                                    = new List<string>();
        private List<tbllds>            lstShortcutInfo                             = null;
        private List<ListContainer>     mListContainer                              = null;
        private List<GetCashCompanyMaster> ListSearchComp                           = null;
        private DocumentPreview         documentPreview                             = new DocumentPreview();
        private List<GetConsolidatedScripMaxBrokAllowed> loConsolidatedScripMaxBrokAllowed = null;
        private List<GetConsolidatedScripBrkBrowse> loConsolidatedScripBrokerageBrowse = null;
        private List<GetConsolidatedScripMaxBrokAllowed> loMaxBrokAllowed           = null;
        private List<GetConsolidatedScripBrkDetails> loBrowseData                   = null;
        private ComboBoxEditSettings    loBrs                                       = null;
        /// <summary>
        /// Unit choices "%" and "Rs." offered in the four unit columns of the slab grid.
        /// </summary>
        private List<GetConsolidatedScripBrkRs> lcList                              = null;
        private List<GetClientScripName> loClientScripName                          = null;
        /// <summary>
        /// Service client replaced on each request. Only the latest instance is kept, so Dispose
        /// can abort and detach only that one.
        /// </summary>
        private MasterServiceClient     mClient                                     = null;
        /// <summary>
        /// Reports client created for each print request in Function_chkCriteria.
        /// </summary>
        private MyServiceClient         mDos                                        = null;

        #endregion

        #region Constructor

        /// <summary>
        /// Wires the context menu items and the scrip search events, fills the shortcut grid and
        /// resets the form to one blank slab row. It then starts the asynchronous "Normal" load and
        /// finally binds the crud toolbar actions. InitializeComponent must run first because every
        /// later step touches named controls.
        /// </summary>
        public ConsolidatedScripBrokerage()
        {
            this.AllowMultipleInstance = false;
            InitializeComponent();
            // The crud control is registered with the base class before the rest of the setup so
            // the toolbar is known to the base control at once.
            _CurrCRUDControl = crud;
            addRowItem.ItemClick += new ItemClickEventHandler(addRowItem_ItemClick);
            deleteRowItem.ItemClick += new ItemClickEventHandler(deleteRowItem_ItemClick);
            // gcUds_Closed re-subscribes SearchDone, so this first subscription is the one it
            // later replaces.
            gcUds.Closed += new EventHandler(gcUds_Closed);
            gcUds.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
            ShortCutBind();
            ClearControls();
            FillRecords("Normal", false, string.Empty);
            CrudAction();
        }

        #endregion

        #region CRUD Functions

        /// <summary>
        /// Each toolbar lambda sets CurrCRUDState before calling its handler because Assign, the
        /// grid key handlers and the update completion all read that state. Every lambda returns
        /// true, so the toolbar sees success even when the handler only shows a "No Detail Found"
        /// message.
        /// </summary>
        private void CrudAction()
        {
            _CurrCRUDControl = crud;
            // Names the brokerage code box as the crud control's associated control.
            crud.control = ctxtBrokerageCode;

            crud.AddFunc = () =>
            {
                CurrCRUDState = "Inserted";
                btnAdd_Click(null, null);
                return true;
            };
            crud.EditFunc = () =>
            {
                CurrCRUDState = "Updated";
                btnEdit_Click(null, null);
                return true;
            };
            crud.DeleteFunc = () =>
            {
                CurrCRUDState = "Deleted";
                btnDelete_Click(null, null);
                return true;
            };
            // ValidateControls both checks the form and builds lcBrokdetail; the save sends that
            // string through Assign, so the slab detail comes only from a validation pass.
            crud.ValidateFunc = ValidateControls;
            // Save leaves CurrCRUDState as the Add or Edit lambda set it, so the same update call
            // acts as an insert or an update.
            crud.SaveFunc = () =>
            {
                btnSave_Click(null, null);
                return true;
            };
            crud.PrintFunc = () =>
            {
                CurrCRUDState = "Print";
                btnPrnt_Click(null, null);
                return true;
            };
            crud.ExcelFunc = () =>
            {
                btnExcel_Click(null, null);
                return true;
            };
            crud.SearchFunc = () =>
            {
                btnFind_Click(null, null);
                return true;
            };
            crud.BrowseFunc = () =>
            {
                btnBrws_Click(null, null);
                return true;
            };
            crud.InfoFunc = () => { InfoClick(); return true; };
            // Cancel drops the row context menu, reloads the first record read-only and puts the
            // pager back on record 1, which discards unsaved grid edits because the reload rebinds
            // loBrowse22.
            crud.CancelFunc = () =>
            {
                grVwCSBrok.RowCellMenuCustomizations.Remove(addRowItem);
                grVwCSBrok.RowCellMenuCustomizations.Remove(deleteRowItem);
                FillRecords("Normal", false, string.Empty);
                EnableDisableControls(true);
                ln_RecNo = 1;
                myPager._CurrRec = 1;
                myPager.IsEnabled = true;
                return true;
            };
        }

        #endregion

        #region ShortCut Bind Functions

        /// <summary>
        /// Builds the shortcut help rows as action, key, description and, for Add, Edit and Delete
        /// only, a fourth string, then hands them to the shortcut grid.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "CONSCRIPBROKADD" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "CONSCRIPBROKEDIT" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "CONSCRIPBROKDELETE" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        #endregion

        #region LDSearch Function

        /// <summary>
        /// Clears and rebuilds the three scrip search columns on every call. Each pipe-separated
        /// list is read by position, so "Company Code" gets field COMPANYCODE, width 100 and type
        /// "C".
        /// </summary>
        public void GridColumnGenerator()
        {
            try
            {
                gcUds.Columns.Clear();
                gcUds.Title = "Search Window";
                FieldHeader = "Company Code|Company Name|Demat";
                FieldName = "COMPANYCODE|TELNOFEN|COMPULSORYDEMAT";
                ColumnVisible = "Y|Y|Y";
                ColumnWidth = "100|250|80";
                DataType = "C|C|C";
                ColumnSummary = "N|N|N";
                generateCol = new SearchBox();
                generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, gcUds.GridControl);
            }
            catch (Exception e)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Asks the server for cash companies matching p_Filter, a where clause built by
        /// gcUds_RadioButtonChecked, and shows them in the scrip search grid. Each call creates a
        /// new client and attaches a new inline completion handler to it.
        /// </summary>
        private void SearchClick(String p_Filter)
        {
            try
            {
                GridColumnGenerator();
                gcUds.GridControl.ShowLoadingPanel = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.SearchCashCompanyMasterCompleted += (src, eE) =>
                {
                    mListContainer = null;
                    // The list is read only when ErrorHandle reports no error and Execute unpacks
                    // the container; element 0 holds the company rows.
                    if (DeCompressor.ErrorHandle(eE.Error, "", null) && DeCompressor.Execute(eE.Result, out mListContainer, true))
                    {
                        ListSearchComp = DeCompressor.Execute<List<GetCashCompanyMaster>>(mListContainer[0].ListItem);
                        // An empty answer clears the grid and reports "No Data Found" rather than
                        // keeping the previous rows.
                        if (ListSearchComp.Count > 0)
                        {
                            gcUds.ItemsSource = ListSearchComp;
                        }
                        else
                        {
                            gcUds.ItemsSource = null;
                            MessageHelper.Show("No Data Found", "Data");
                        }
                        mSearchBox.GridControl.ShowLoadingPanel = false;
                    }
                    // The scrip search loading panel is cleared even when the answer failed, so
                    // the dialog is never left showing the panel.
                    gcUds.GridControl.ShowLoadingPanel = false;
                };
                mClient.SearchCashCompanyMasterAsync("", p_Filter, "Button");
            }
            catch (Exception e)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Assign Controls

        /// <summary>
        /// Builds the save or delete request from the header controls and the last serialized slab
        /// string. An empty minimum brokerage becomes 0. CurrCRUDState "Inserted" gives action "I",
        /// "Updated" gives "U" and "Deleted" gives "D", so the state must be non-empty when this
        /// runs.
        /// </summary>
        private ConsolidatedScripBrkParam Assign()
        {
            lcBrokCode = ctxtBrokerageCode.Text; lcBrokName = ctxtBrokName.Text; double lnMinBrok = Convert.ToDouble(Convert.ToDouble(ntxtMinBrokerage.Text.ToString() == "" ? "0" : ntxtMinBrokerage.Text));
            // The checkbox is mapped to "Y" or "N"; an unchecked or undetermined box both give
            // "N".
            lcSetAsDefault = chkSetDefault.IsChecked == true ? "Y" : "N";
            return new ConsolidatedScripBrkParam()
            {
                icfirmnumber = lcFirmumber,
                icfinancialyear = lcFinancialYear,
                icuseraction = Convert.ToString(CurrCRUDState).Substring(0, 1),
                icbrokcode = lcBrokCode,
                icbrokname = lcBrokName,
                inmintotalbrok = lnMinBrok,
                icbrokdefault = lcSetAsDefault,
                icbrokdetail = lcBrokdetail
            };
        }

        #endregion

        #region Query Function

        /// <summary>
        /// Starts a header view request. cCalledFor picks the mode and doubles as the user state
        /// that mClient_GetConsolidatedScripViewCompleted branches on. SearchRecord true sends
        /// record number 0 with lcOowncode as the brokerage code; false sends no record number.
        /// </summary>
        public void FillRecords(string cCalledFor, bool SearchRecord, string lcOowncode)
        {
            try
            {
                lcSql = string.Empty;
                bool llSearch = false;
                // Header fields and slab columns are locked before any load so the user cannot
                // edit while the answer is pending.
                EnableDisableControls(true);
                if (cCalledFor == "Browse" || cCalledFor == "Excel")
                {
                    // For Browse and Excel, a cached list of more than one header is shown in the
                    // browse grid at once and no request is made; otherwise the loading panel is
                    // shown and a search flag is sent.
                    if (loConsolidatedScripBrokerage.Count > 1)
                    {
                        IsLoading = false;
                        mSearchBox.GridControl.ShowLoadingPanel = false;
                        mSearchBox.GridControl.ItemsSource = loConsolidatedScripBrokerage;
                        return;
                    }
                    else
                    {
                        mSearchBox.GridControl.ShowLoadingPanel = true;
                        llSearch = true;
                    }
                }
                else if (cCalledFor == "Search" || cCalledFor == "Browse" || cCalledFor == "Excel")
                {
                    llSearch = true;
                }
                else if (cCalledFor == "Normal")
                {
                    // Only "Normal" turns on the busy indicator here; its answer clears it and
                    // initialises the pager with the record count.
                    IsLoading = true;
                }
                mClient = ServiceFactory.CreateMasterClient();
                // The handler is attached to a freshly created client, and the completion removes
                // it from the sender, so each request is handled once.
                mClient.GetConsolidatedScripViewCompleted += new EventHandler<GetConsolidatedScripViewCompletedEventArgs>(mClient_GetConsolidatedScripViewCompleted);
                if (SearchRecord)
                {
                    mClient.GetConsolidatedScripViewAsync(0, llSearch, SearchRecord, lcOowncode, cCalledFor, cCalledFor);
                }
                else
                {
                    mClient.GetConsolidatedScripViewAsync(null, llSearch, SearchRecord, lcOowncode, cCalledFor, cCalledFor);
                }
            }
            catch (Exception e)
            {
                MessageHelper.Show("01~Error Description : " + e.Message + "Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Loads the record at nRecordNo for the pager. User state "Fetching" reaches the final
        /// branch of the view completion, which binds the first header and its slab rows.
        /// </summary>
        public void FetchingRecord(int? nRecordNo)
        {
            try
            {
                EnableDisableControls(true);
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetConsolidatedScripViewCompleted += new EventHandler<GetConsolidatedScripViewCompletedEventArgs>(mClient_GetConsolidatedScripViewCompleted);
                mClient.GetConsolidatedScripViewAsync(nRecordNo, false, false, string.Empty, "View", "Fetching");
            }
            catch (Exception e)
            {
                MessageHelper.Show("01~Error Description : " + e.Message + "Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Controls Related Function

        /// <summary>
        /// Passing true makes the header fields read-only and locks slab columns 0 and 2 through 9
        /// while column 1 stays editable. Passing false unlocks all four header fields and columns
        /// 0 through 9. Column 10 is not changed here. The return value is always null.
        /// </summary>
        public object EnableDisableControls(bool tcEnable)
        {

            ctxtBrokerageCode.IsReadOnly = tcEnable;
            ctxtBrokName.IsReadOnly = tcEnable;
            ntxtMinBrokerage.IsReadOnly = tcEnable;
            chkSetDefault.IsReadOnly = tcEnable;
            if (!tcEnable)
            {
                GrConCSBrok.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConCSBrok.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConCSBrok.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConCSBrok.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConCSBrok.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConCSBrok.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConCSBrok.Columns[6].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConCSBrok.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConCSBrok.Columns[8].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConCSBrok.Columns[9].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }
            else
            {
                GrConCSBrok.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConCSBrok.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConCSBrok.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConCSBrok.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConCSBrok.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConCSBrok.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConCSBrok.Columns[6].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConCSBrok.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConCSBrok.Columns[8].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConCSBrok.Columns[9].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            }
            return null;
        }

        /// <summary>
        /// Returns false and cancels the crud transaction when any check fails; otherwise it builds
        /// lcBrokdetail and returns true. Messages are collected so every header problem and at
        /// most one slab problem are shown together.
        /// </summary>
        public bool ValidateControls()
        {
            bool llValidate = false;
            lo_MsgStr = string.Empty;
            llValidate = true;
            if (ctxtBrokerageCode.Text.Trim() == string.Empty)
            {
                lo_MsgStr = "Client Code Cannot be Left Empty" + Environment.NewLine;
            }
            if (ctxtBrokName.Text.Trim() == string.Empty)
            {
                lo_MsgStr = lo_MsgStr + "Description Cannot be Left Empty" + Environment.NewLine;
            }
            // VisibleRowCount counts only rows shown, so rows hidden by a grid filter are neither
            // checked nor saved.
            if (GrConCSBrok.VisibleRowCount == 0)
            {
                lo_MsgStr = lo_MsgStr + "No Brokerage Slab Details Has been Added" + Environment.NewLine;
            }
            bool llerrorfound = false; double lnRate = 0; int lnErroNo = 0;
            // Each cell is cast directly, so rate cells must hold doubles and unit cells strings
            // or the cast throws. A row with an empty scrip name records error 1 and the loop goes
            // on. A limit breach records error 2 and stops, so a later breach replaces an earlier
            // error 1 and only the limit message is shown.
            for (int i = 0; i <= GrConCSBrok.VisibleRowCount - 1; i++)
            {
                string lcScripCode = (string)GrConCSBrok.GetCellValue(i, "SCRIPNAME");
                lnRate = (double)(GrConCSBrok.GetCellValue(i, GrConCSBrok.Columns[2]));
                double lnBrokerageRate = (double)GrConCSBrok.GetCellValue(i, "BROKRATE");
                string lnBrokerageRs = (string)GrConCSBrok.GetCellValue(i, "BROKRS");
                double lnDbrokRate = (double)GrConCSBrok.GetCellValue(i, "DBROKRATE");
                string lnDbrokRs = (string)GrConCSBrok.GetCellValue(i, "DBROKRS");
                double lnVSquare = (double)GrConCSBrok.GetCellValue(i, "VSQUARE");
                string lnVSquarersper = (string)GrConCSBrok.GetCellValue(i, "VSQAURERS");
                double lnOpenpos = (double)GrConCSBrok.GetCellValue(i, "OPENPOS");
                string lnOpenposrsper = (string)GrConCSBrok.GetCellValue(i, "OPPOSRS");
                if (string.IsNullOrWhiteSpace(lcScripCode))
                {
                    lnErroNo = 1; llerrorfound = true;
                }
                else if (lnMaxBrokAllowed != 0 &&
                ((lnBrokerageRate > lnMaxBrokAllowed && lnBrokerageRs == "%")
                || (lnDbrokRate > lnMaxBrokAllowed && lnDbrokRs == "%")
                || (lnVSquare > lnMaxBrokAllowed && lnVSquarersper == "%")
                || (lnOpenpos > lnMaxBrokAllowed && lnOpenposrsper == "%")))
                {
                    lnErroNo = 2; llerrorfound = true;
                    break;
                }

            }
            if (llerrorfound)
            {
                if (lnErroNo == 1)
                {
                    lo_MsgStr = lo_MsgStr + "Scrip Name Cannot be Empty" + Environment.NewLine;
                }
                else if (lnErroNo == 2)
                {
                    lo_MsgStr = lo_MsgStr + "Maximum Brokerage Allowable Exceeds Limit Specified in Software Behaviour Panel" + Environment.NewLine;
                }
            }
            // Any collected message cancels the crud transaction and is shown with the slab grid
            // as owner, so the user stays in edit mode.
            if (lo_MsgStr != string.Empty)
            {
                crud.CancelTransaction();
                MessageHelper.Show(lo_MsgStr, "Error", grVwCSBrok);
                llValidate = false;
            }
            else
            {
                // The minimum brokerage text is repeated in every row of the detail string, and
                // lcBrokdetail starts empty so rows from an earlier validation are not carried
                // over.
                lcBrokMin = ntxtMinBrokerage.Text; lcRowid = string.Empty; lcBrokdetail = string.Empty;
                for (int i = 0; i <= GrConCSBrok.VisibleRowCount - 1; i++)
                {
                    // Start and end amounts are fixed at 0.0001 and 99999.9999 for every slab; the
                    // grid has no columns for them.
                    lcBrokCode = string.Empty; lcScripCode = string.Empty; lcStartRs = "0.0001"; lcEndRs = "99999.9999";
                    lcBrokrate = string.Empty; lcBrokrs = string.Empty; lcDbrokRate = string.Empty; lcDbrokRs = string.Empty;
                    lcVSQuare = string.Empty; lcVSQaurers = string.Empty; lcOPenpos = string.Empty; lcOPposrs = string.Empty; lcContbrok = string.Empty;
                    lcBrokCode = ctxtBrokerageCode.Text;
                    // Detail values are read by column position: 0 scrip code, 2 to 9 rate and
                    // unit pairs, 10 the lot-wise flag and 11 the row id. Reordering the grid
                    // columns changes what is sent.
                    lcScripCode = GrConCSBrok.GetCellValue(i, GrConCSBrok.Columns[0]).ToString().Trim();
                    lcBrokrate = GrConCSBrok.GetCellValue(i, GrConCSBrok.Columns[2]).ToString().Trim();
                    lcBrokrs = GrConCSBrok.GetCellValue(i, GrConCSBrok.Columns[3]).ToString().Trim();
                    lcDbrokRate = GrConCSBrok.GetCellValue(i, GrConCSBrok.Columns[4]).ToString().Trim();
                    lcDbrokRs = GrConCSBrok.GetCellValue(i, GrConCSBrok.Columns[5]).ToString().Trim();
                    lcVSQuare = GrConCSBrok.GetCellValue(i, GrConCSBrok.Columns[6]).ToString().Trim();
                    lcVSQaurers = GrConCSBrok.GetCellValue(i, GrConCSBrok.Columns[7]).ToString().Trim();
                    lcOPenpos = GrConCSBrok.GetCellValue(i, GrConCSBrok.Columns[8]).ToString().Trim();
                    lcOPposrs = GrConCSBrok.GetCellValue(i, GrConCSBrok.Columns[9]).ToString().Trim();
                    lcContbrok = GrConCSBrok.GetCellValue(i, GrConCSBrok.Columns[10]).ToString().Trim();

                    // A row id is sent only when editing and only if column 11 holds a value;
                    // inserted records and rows added during an edit send an empty id.
                    if (CurrCRUDState.ToString() == "Updated")
                    {
                        if (GrConCSBrok.GetCellValue(i, GrConCSBrok.Columns[11]) != null)
                        {
                            lcRowid = GrConCSBrok.GetCellValue(i, GrConCSBrok.Columns[11]).ToString().Trim();
                        }
                        else
                            lcRowid = string.Empty;
                    }
                    else
                    {
                        lcRowid = string.Empty;
                    }
                    // Each row adds fourteen values, each followed by "~", and ends with "|". For
                    // an insert with scrip ABC, rate 0.5 "%", other rates 0 "%", minimum 10 and
                    // flag N, the row is ABC~0.0001~99999.9999~0.5~%~0~%~10~0~%~0~%~N~~|.
                    lcBrokdetail = lcBrokdetail + lcScripCode + "~" + lcStartRs + "~" + lcEndRs + "~" + lcBrokrate + "~" + lcBrokrs + "~" + lcDbrokRate + "~" + lcDbrokRs + "~" + lcBrokMin + "~" + lcVSQuare + "~" + lcVSQaurers + "~" + lcOPenpos + "~" + lcOPposrs + "~" + lcContbrok + "~" + lcRowid + "~|";

                }
                llValidate = true;
            }
            return llValidate;
        }

        #endregion

        #region Txt & Info Click Functions

        private void InfoClick()
        {
            // Setting the base control's flag shows the shortcut list filled by ShortCutBind.
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Resets the header and replaces the slab rows with one default row. It also attaches a
        /// shared "%"/"Rs." combo editor to the four unit columns 3, 5, 7 and 9, and puts the
        /// cursor on the scrip code column. Errors are reported in a message rather than thrown.
        /// </summary>
        public void ClearControls()
        {
            try
            {
                ctxtBrokerageCode.Text = string.Empty;
                ctxtBrokName.Text = string.Empty;
                ntxtMinBrokerage.Text = string.Empty;
                chkSetDefault.IsChecked = false;
                GrConCSBrok.ItemsSource = null;
                loBrowse22.Clear();
                // The seed row has all rates at 0, every unit "%" and the lot-wise flag "N";
                // ValidateControls later rejects it while its scrip name stays empty.
                loBrowse22.Add(new GetConsolidatedScripBrkDetails { BROKRATE = 0, BROKRS = "%", DBROKRATE = 0, DBROKRS = "%", VSQUARE = 0, VSQAURERS = "%", OPENPOS = 0, OPPOSRS = "%", CONTBROK = "N" });
                lcList = new List<GetConsolidatedScripBrkRs>();
                lcList.Add(new GetConsolidatedScripBrkRs { STR1 = "%" });
                lcList.Add(new GetConsolidatedScripBrkRs { STR1 = "Rs." });
                ComboBoxEditSettings loBrs = new ComboBoxEditSettings();
                loBrs.ItemsSource = lcList;
                loBrs.DisplayMember = "STR1";
                loBrs.ValueMember = "STR1";
                loBrs.ImmediatePopup = true;
                loBrs.AutoComplete = true;
                GrConCSBrok.Columns[3].EditSettings = loBrs;
                GrConCSBrok.Columns[5].EditSettings = loBrs;
                GrConCSBrok.Columns[7].EditSettings = loBrs;
                GrConCSBrok.Columns[9].EditSettings = loBrs;
                // The grid is rebound after the column editors are set, so the seed row is shown
                // with the unit combos in place.
                GrConCSBrok.ItemsSource = loBrowse22;
                GrConCSBrok.CurrentColumn = GrConCSBrok.Columns["SCRIPCODE"];



            }
            catch (Exception e)
            {
                MessageHelper.Show("01~Error Description : " + e.Message + "Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Builds the document before adding the preview tab, so the tab opens with pages ready; a
        /// new preview control is made for each report.
        /// </summary>
        private void PrintReport(ReportPreviewModel model)
        {
            documentPreview = new DocumentPreview();
            documentPreview.Model = model;
            model.CreateDocument();
            this.AddTabItem(documentPreview, string.Format("Consolidated Scrip Brokerage Master Report"));
        }

        #endregion

        #region Browse Window
        /// <summary>
        /// Rebuilds mSearchBox with fifteen positional columns. Browse mode shows fields CMINBROK
        /// and NBROKDEFAULT with types "C" and "K". Excel mode shows MINBROK as "N2" and
        /// CBROKDEFAULT as "C", so the export gets a numeric minimum and a text default flag. The
        /// rate columns use "N4" in both modes.
        /// </summary>
        private void GenerateBrowseWindow(string lcBrExcel)
        {
            // A new search box is made on every call, so handlers or settings on the previous box
            // are not carried over.
            mSearchBox = new SearchBox();
            mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
            mSearchBox.SetTitle("Browse Consolidated Scrip Brokerage");
            mSearchBox.SetFieldHeader("Code", "Description", "M.Brokerage", "Default", "Scrip Code", "Scrip Name",
                "Brokerage", "Rs / %", "Daily Square Off", "Rs / %", "Settlement Square Off", "Rs / %", "Open Position", "Rs / %", "Lot-Wise Brokerage");
            mSearchBox.SetColumnWidth("80", "150", "80", "70", "80", "150", "140", "70", "140", "70", "140", "70", "140", "70", "140");
            if (lcBrExcel == "Browse")
            {
                mSearchBox.SetDataType("C", "C", "C", "K", "C", "C", "N4", "C", "N4", "C", "N4", "C", "N4", "C", "C");
                mSearchBox.SetFieldName("BROKCODE", "BROKNAME", "CMINBROK", "NBROKDEFAULT", "SCRIPCODE", "SCRIPNAME",
                    "BROKRATE", "BROKRS", "DBROKRATE", "DBROKRS", "VSQUARE", "VSQAURERS", "OPENPOS", "OPPOSRS", "CONTBROK");
            }
            else
            {
                mSearchBox.SetDataType("C", "C", "N2", "C", "C", "C", "N4", "C", "N4", "C", "N4", "C", "N4", "C", "C");
                mSearchBox.SetFieldName("BROKCODE", "BROKNAME", "MINBROK", "CBROKDEFAULT", "SCRIPCODE", "SCRIPNAME",
                    "BROKRATE", "BROKRS", "DBROKRATE", "DBROKRS", "VSQUARE", "VSQAURERS", "OPENPOS", "OPPOSRS", "CONTBROK");
            }
            mSearchBox.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y");
            mSearchBox.SetColumnSummary("N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N");
        }
        #endregion

        #region Excel

        /// <summary>
        /// Prepares the Excel layout, opens the box and requests browse rows with user state
        /// "Excel". mClient_GetConsolidatedScripBrkBrowseCompleted then exports the grid instead of
        /// adding a tab.
        /// </summary>
        public void GenerateExcelFile()
        {
            try
            {
                mSearchBox = new SearchBox();
                if (mSearchBox.GridControl.ItemsSource == null)
                {
                    GenerateBrowseWindow("Excel");
                    mSearchBox.Open(true);
                    BrowseRecords("Excel");
                }
            }
            catch (Exception e)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Function To Assign Property Values

        //Grid
        public void BrowseRecords(string tcCalledFor)
        {
            try
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetConsolidatedScripBrkBrowseCompleted += new EventHandler<GetConsolidatedScripBrkBrowseCompletedEventArgs>(mClient_GetConsolidatedScripBrkBrowseCompleted);
                mClient.GetConsolidatedScripBrkBrowseAsync(string.Empty, string.Empty, tcCalledFor, string.Empty, tcCalledFor);
            }
            catch (Exception e)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        //Grid Row

        private bool ShouldChangeNextRowStarts(GridControl grid, TableView view, KeyEventArgs e)
        {
            if (view.FocusedRowHandle == grid.VisibleRowCount - 1) return false;
            return e.Key == Key.Tab && grid.CurrentColumn.Visible;
        }

        /// <summary>
        /// True only for Tab on the last visible column of the last row. With three rows and eleven
        /// visible columns, that means row handle 2 and VisibleIndex 10; a missing current column
        /// returns false.
        /// </summary>
        private bool ShouldCreateNewRow(GridControl grid, TableView view, KeyEventArgs e)
        {
            if (grid.CurrentColumn == null) return false;
            return view.FocusedRowHandle == grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible &&
                grid.CurrentColumn.VisibleIndex == view.VisibleColumns.Count - 1 &&
                e.Key == Key.Tab;
        }

        /// <summary>
        /// Works only while adding or editing. It appends a default row, sets lnScripCodeVldt to 2
        /// so an empty scrip code later refocuses silently, commits the pending edit and opens the
        /// editor.
        /// </summary>
        private void CreateRow()
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                lnScripCodeVldt = 2; llNewRow = true;
                loBrowse22.Add(new GetConsolidatedScripBrkDetails { BROKCODE = "", SCRIPCODE = "", SCRIPNAME = "", BROKRATE = 0, BROKRS = "%", DBROKRATE = 0, DBROKRS = "%", VSQUARE = 0, VSQAURERS = "%", OPENPOS = 0, OPPOSRS = "%", CONTBROK = "N" });
                GrConCSBrok.ItemsSource = loBrowse22;
                GrConCSBrok.View.CommitEditing();
                GrConCSBrok.View.ShowEditor();
            }
        }
        #endregion

        #region Events

        #region Excel
        private void btnExcel_Click(object sender, BasicButtonArgs e)
        {
            GenerateExcelFile();
        }
        #endregion

        #region SearchWindow CloseEvent

        /// <summary>
        /// Resets Find to the header lookup. Removing before adding keeps repeated closes from
        /// stacking extra SearchDone handlers.
        /// </summary>
        private void gcUds_Closed(object sender, EventArgs e)
        {
            try
            {
                lnSearchType = 1;
                gcUds.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
                gcUds.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region SearchWindow SearchDoneEvent

        /// <summary>
        /// On a completed pick, the company code goes into SCRIPCODE and the company name field
        /// into SCRIPNAME of the focused row. Focus then returns to the row saved in
        /// lnCurrentRowHandle with the editor opened on column 2, the brokerage rate.
        /// </summary>
        private void gcUds_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    GetCashCompanyMaster _row = gcUds.GridControl.SelectedItem as GetCashCompanyMaster;
                    if (_row != null)
                    {
                        completedWork = false;
                        gcUds.Hide();
                        lnSearchType = 1;
                        GrConCSBrok.SetCellValue(GrConCSBrok.View.FocusedRowHandle, GrConCSBrok.Columns["SCRIPCODE"], _row.COMPANYCODE);
                        GrConCSBrok.SetCellValue(GrConCSBrok.View.FocusedRowHandle, GrConCSBrok.Columns["SCRIPNAME"], _row.TELNOFEN);
                        grVwCSBrok.FocusedRowHandle = lnCurrentRowHandle;
                        GrConCSBrok.CurrentColumn = GrConCSBrok.Columns[2];
                        GrConCSBrok.View.ShowEditor();
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region SearchWindow Filter Button

        /// <summary>
        /// The clicked button's caption picks the filter. "All" adds no name filter. "0-9" keeps
        /// names whose first character is outside ASCII 65 to 90, the capital letters. Any other
        /// caption is a prefix match with single quotes doubled. "Refresh" and "Confirm" send
        /// nothing.
        /// </summary>
        private void gcUds_RadioButtonChecked(object sender, System.EventArgs e)
        {
            try
            {
                tcSubString = string.Empty; lcFilter = ((System.Windows.Controls.ContentControl)sender).Content.ToString();
                if (lcFilter != "Refresh" & lcFilter != "Confirm")
                {
                    if (lcFilter == "All")
                        tcSubString = "";
                    else if (lcFilter == "0-9")
                        tcSubString = "Where (ascii(substr(cTelnofen, 1,1)) < 65 or ascii(substr(cTelnofen, 1,1)) > 90)";
                    else
                        tcSubString = "Where cTelnofen  like '" + lcFilter.Replace("'", "''") + "%' ";
                    // The category condition is always appended: "All" gives " Where cCategory =
                    // ..." and "B" gives "Where cTelnofen  like 'B%'  and cCategory = ...". The
                    // literal keeps its trailing spaces as written, so changing them changes what
                    // matches.
                    tcSubString += (tcSubString == "" ? " Where" : " and") + " cCategory = 'EQUITY    ' ";
                    SearchClick(tcSubString);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Pager Index Change Event

        /// <summary>
        /// The pager's new page number is taken as the record number and loaded through
        /// FetchingRecord.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue;
            FetchingRecord(ln_RecNo);
        }

        #endregion

        #region Master Brokerage Lookup Edit Events

        /// <summary>
        /// After a header is chosen in the lookup, code and name are copied into the form and a
        /// "Search" load for that code fills the slab grid. The lookup is swapped back for the text
        /// box and the pager is moved to the header's row number.
        /// </summary>
        private void lkpCSCBrokCode_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                if (lkpBrokCode.SelectedItem == null) return;
                lcBrokCode = (lkpBrokCode.SelectedItem as GetConsolidatedScripBrokerage).BROKCODE;
                ctxtBrokerageCode.Text = (lkpBrokCode.SelectedItem as GetConsolidatedScripBrokerage).BROKCODE;
                ctxtBrokName.Text = (lkpBrokCode.SelectedItem as GetConsolidatedScripBrokerage).BROKNAME;
                FillRecords("Search", true, lcBrokCode);
                lkpBrokCode.Visibility = Visibility.Collapsed;
                ctxtBrokerageCode.Visibility = Visibility.Visible;
                // ln_RecNo takes the lookup's list position, while the pager and
                // CurrentRecordNumber take the header's NROWNUMBER.
                int loSelectedRecord = lkpBrokCode.SelectedIndex;
                ln_RecNo = loSelectedRecord;
                CurrentRecordNumber = (lkpBrokCode.SelectedItem as GetConsolidatedScripBrokerage).NROWNUMBER;
                myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                myPager._CurrRec = (int)CurrentRecordNumber;
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        #endregion

        #region GridView Keydown Event

        /// <summary>
        /// Only while adding or editing and with no validation error: Tab on the last cell of the
        /// last row adds a row when scrip code and name are both non-empty; Tab elsewhere commits
        /// the edit and moves to the next row's scrip code column.
        /// </summary>
        private void GrConCSBrok_PreviewKeyDown(object sender, AppControls.PreviewKeyPressedArgs e)
        {
            TableView view = sender as TableView;
            GridControl grid = view.Grid;

            if (ShouldCreateNewRow(grid, view, e.KeyEventArgs) && view.ValidationError == null && (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated"))
            {
                lcScripCode = (string)GrConCSBrok.GetCellValue(grVwCSBrok.FocusedRowHandle, "SCRIPCODE");
                lcScripName = (string)GrConCSBrok.GetCellValue(grVwCSBrok.FocusedRowHandle, "SCRIPNAME");
                if (lcScripCode != string.Empty & lcScripName != string.Empty)
                {
                    CreateRow();
                }
            }
            else if (ShouldChangeNextRowStarts(grid, view, e.KeyEventArgs) && view.ValidationError == null && (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated"))
            {
                GrConCSBrok.View.CommitEditing();
                if (e.KeyEventArgs.Key == Key.Return)
                {
                    grVwCSBrok.MoveNextRow();
                    GrConCSBrok.CurrentColumn = GrConCSBrok.Columns["SCRIPCODE"];
                }
                else if (e.KeyEventArgs.Key == Key.Tab)
                {
                    grVwCSBrok.MoveNextRow();
                    GrConCSBrok.CurrentColumn = GrConCSBrok.Columns["SCRIPCODE"];
                }
            }
        }

        #endregion

        #region GridView GotFocus Event

        /// <summary>
        /// Focus entering the scrip name column is sent back to scrip code, so the name is filled
        /// only by the lookup or search, not typed.
        /// </summary>
        private void loScripName_GotFocus(object sender, RoutedEventArgs e)
        {
            GrConCSBrok.CurrentColumn = GrConCSBrok.Columns["SCRIPCODE"];
        }

        #endregion

        #region GridView Validate Event

        /// <summary>
        /// Commits the edit, then reads the focused row's scrip code. An empty string leaves the
        /// cell critical and shows a message; any other value clears the error.
        /// </summary>
        private void GridColumn_Validate(object sender, GridCellValidationEventArgs e)
        {
            GrConCSBrok.View.CommitEditing();
            lcScripCode = (string)GrConCSBrok.GetCellValue(grVwCSBrok.FocusedRowHandle, "SCRIPCODE");
            e.ErrorType = ErrorType.Critical;
            if (lcScripCode == string.Empty)
            {
                e.ErrorContent = string.Format("Scrip Code Cannot be Left Empty");
                MessageHelper.Show("Scrip Code Cannot be Left Empty");
            }
            else
            {
                e.ErrorType = ErrorType.None;
                e.IsValid = true;
            }
        }

        /// <summary>
        /// e.Value must hold a double or the cast throws. IsValid becomes true only for values
        /// above zero, so a zero or negative rate leaves the cell invalid.
        /// </summary>
        private void GridColumn_Validate1(object sender, GridCellValidationEventArgs e)
        {
            GrConCSBrok.View.CommitEditing();
            double brokerate = (double)e.Value;
            if (!(e.IsValid = brokerate > 0) && brokerate < 0)
            {
                e.ErrorContent = string.Format("Brokerage Slab Rate Should be Greater than Zero");
                return;
            }
            e.ErrorContent = string.Format("Brokerage Slab Rate Should be Greater than Zero");
        }
        #endregion

        #region GridView Hidden Editor Event

        /// <summary>
        /// Leaving the scrip code editor commits its value at once so
        /// grVwCSBrok_FocusedColumnChanged reads the typed code rather than the old one.
        /// </summary>
        private void grVwCS_HiddenEditor(object sender, EditorEventArgs e)
        {
            if (e.Column.FieldName != "SCRIPCODE") return;
            GrConCSBrok.View.CommitEditing();
        }

        #endregion

        #region GridView ShowEditor Event

        /// <summary>
        /// Negative handles, such as the new item row, are ignored. Opening the scrip code editor
        /// enables Find and sets lnSearchType to 2 so Find opens the scrip search; any other column
        /// disables Find and sets it back to 1.
        /// </summary>
        private void grVwCS_ShowingEditor(object sender, DevExpress.Xpf.Grid.ShowingEditorEventArgs e)
        {
            if (e.RowHandle < 0) return;
            if (e.Column.FieldName == "SCRIPCODE")
            {
                lnSearchType = 2;
                crud.SetEnable(ButtonType.Find, true);
                GrConCSBrok.Focus();
            }
            else
            {
                lnSearchType = 1;
                crud.SetEnable(ButtonType.Find, false);
                GrConCSBrok.Focus();
            }
        }

        #endregion

        #region RighClick Event

        /// <summary>
        /// Deletes the focused slab row while adding or editing but refuses when only one row is
        /// left, so a record always keeps at least one slab.
        /// </summary>
        private void deleteRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                if (loBrowse22.Count > 1)
                {
                    grVwCSBrok.DeleteRow(grVwCSBrok.FocusedRowHandle);
                }
                else
                {
                    MessageHelper.Show("First Slab Details Cannot be Deleted");
                }
            }
        }

        /// <summary>
        /// Appends a default slab row while adding or editing, then moves to the last row's scrip
        /// code column so the new row is filled next.
        /// </summary>
        private void addRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                lcScripCode = (string)GrConCSBrok.GetCellValue(grVwCSBrok.FocusedRowHandle, "CSCRIPCODE");
                if (lcScripCode == string.Empty)
                {
                    MessageHelper.Show("Scrip Code Cannot be Left Empty");
                    GrConCSBrok.CurrentColumn = GrConCSBrok.Columns["CSCRIPCODE"];
                }
                else
                {
                    loBrowse22.Add(new GetConsolidatedScripBrkDetails { BROKCODE = "", SCRIPCODE = "", SCRIPNAME = "", BROKRATE = 0, BROKRS = "%", DBROKRATE = 0, DBROKRS = "%", VSQUARE = 0, VSQAURERS = "%", OPENPOS = 0, OPPOSRS = "%", CONTBROK = "N" });
                    GrConCSBrok.ItemsSource = loBrowse22;
                    GrConCSBrok.View.CommitEditing();
                    grVwCSBrok.MoveLastRow();
                    GrConCSBrok.CurrentColumn = GrConCSBrok.Columns["SCRIPCODE"];
                }
            }
        }
        #endregion

        #region GridView FocusedColumnChanged

        /// <summary>
        /// Runs when focus leaves the scrip code column while adding or editing. An empty code
        /// pulls focus back, silently after CreateRow and with a message otherwise. A non-empty
        /// code starts a scrip name lookup that mClient_GetClientScripnNameCompleted writes into
        /// SCRIPNAME.
        /// </summary>
        private void grVwCSBrok_FocusedColumnChanged(object sender, FocusedColumnChangedEventArgs e)
        {
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                if (e.OldColumn != null && e.OldColumn.FieldName == "SCRIPCODE")
                {
                    if ((string)GrConCSBrok.GetCellValue(grVwCSBrok.FocusedRowHandle, "SCRIPCODE") == string.Empty & lnScripCodeVldt == 2)
                    {
                        GrConCSBrok.CurrentColumn = GrConCSBrok.Columns["SCRIPCODE"];
                    }
                    else if ((string)GrConCSBrok.GetCellValue(grVwCSBrok.FocusedRowHandle, "SCRIPCODE") == string.Empty & lnScripCodeVldt == 1)
                    {
                        GrConCSBrok.CurrentColumn = GrConCSBrok.Columns["SCRIPCODE"];
                        MessageHelper.Show("Scrip Code Cannot be Left Empty");
                    }
                    else
                    {
                        if ((CurrCRUDState == "Inserted" || CurrCRUDState == "Updated") & GrConCSBrok.GetCellValue(grVwCSBrok.FocusedRowHandle, "SCRIPCODE") != null)
                        {
                            mSearchBox.GridControl.ShowLoadingPanel = true;
                            mClient = ServiceFactory.CreateMasterClient();
                            mClient.GetClientScripnNameCompleted += new EventHandler<GetClientScripnNameCompletedEventArgs>(mClient_GetClientScripnNameCompleted);
                            mClient.GetClientScripnNameAsync("SCRIP", (string)GrConCSBrok.GetCellValue(grVwCSBrok.FocusedRowHandle, "SCRIPCODE"));
                        }
                    }
                }
            }
        }
        #endregion

        #region Grid Double Click

        /// <summary>
        /// Opens the browse row that was double-clicked. Its BROKCODE is sent as a "Search" view
        /// request and the inline handler binds the header, default flag, pager text and slab rows.
        /// An empty code sends no request.
        /// </summary>
        private void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            TabControl.SelectedIndex = 0; int SelectRecord = 0;
            string lcBrokCode = Convert.ToString(mSearchBox.GridControl.GetCellValue(SelectedRecordNo, "BROKCODE"));
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetConsolidatedScripViewCompleted += (src, e) =>
            {
                mListContainer = null;
                mSearchBox.GridControl.ShowLoadingPanel = false;
                if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, out mListContainer, true))
                {
                    // List 2 feeds loConsolidatedScripMaxBrokAllowed here, not lnMaxBrokAllowed,
                    // so the limit used by ValidateControls is unchanged by this path.
                    loConsolidatedScripMaxBrokAllowed = DeCompressor.Execute<List<GetConsolidatedScripMaxBrokAllowed>>(mListContainer[2].ListItem);
                    loConsolidatedScripBrokerage = DeCompressor.Execute<List<GetConsolidatedScripBrokerage>>(mListContainer[0].ListItem);
                    if (e.UserState.Equals("Search"))
                    {
                        LayoutRoot.DataContext = loConsolidatedScripBrokerage[0];
                        chkSetDefault.IsChecked = loConsolidatedScripBrokerage[0].BROKDEFAULT == "Y";
                        SelectRecord = loConsolidatedScripBrokerage[0].NROWNUMBER;
                        CurrentRecordNumber = loConsolidatedScripBrokerage[0].NROWNUMBER;

                        myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);

                        // The grid is finally bound to an observable copy kept in loBrowse22,
                        // because CreateRow and addRowItem append to that collection.
                        GrConCSBrok.ItemsSource = DeCompressor.Execute<List<GetConsolidatedScripBrkDetails>>(mListContainer[1].ListItem);
                        loBrowseData = DeCompressor.Execute<List<GetConsolidatedScripBrkDetails>>(mListContainer[1].ListItem);
                        ObservableCollection<GetConsolidatedScripBrkDetails> loDisplay = new ObservableCollection<GetConsolidatedScripBrkDetails>(loBrowseData);
                        loBrowse22 = loDisplay;
                        GrConCSBrok.ItemsSource = loBrowse22;

                        ln_RecNo = SelectRecord;
                    }
                }
                IsLoading = false;
                mSearchBox.GridControl.ShowLoadingPanel = false;
            };
            if (lcBrokCode != string.Empty)
            {
                mClient.GetConsolidatedScripViewAsync(0, false, true, lcBrokCode, "Search", "Search");
            }
        }

        #endregion

        #region Usercontrol Events

        #region Common

        #region Usercontrol extra Method Attribute Handler

        /// <summary>
        /// Firm number and financial year are read when the control loads; Assign sends them, so
        /// they stay empty until Loaded has run.
        /// </summary>
        private void UserControl_Loaded(object sender, RoutedEventArgs e)
        {
            lcFirmumber = CurrentCompany.Firmnumber;
            lcFinancialYear = CurrentCompany.FinancialYear;
        }

        #endregion

        #region Operations Button

        /// <summary>
        /// Adds the row menu items, drops the scrip name sort so appended rows stay at the end, and
        /// locks the pager. It then resets the form to one blank row and unlocks all editing.
        /// </summary>
        private void btnAdd_Click(object sender, BasicButtonArgs e)
        {
            grVwCSBrok.RowCellMenuCustomizations.Add(addRowItem);
            grVwCSBrok.RowCellMenuCustomizations.Add(deleteRowItem);
            loScripName.SortOrder = DevExpress.Data.ColumnSortOrder.None;
            myPager.IsEnabled = false;
            ClearControls();
            EnableDisableControls(false);
            ctxtBrokerageCode.Focus();
        }

        /// <summary>
        /// Without a loaded record it reports that and commits the crud transaction to end the
        /// edit. Otherwise it unlocks editing, rebuilds the unit combos and rebinds loBrowse22.
        /// </summary>
        private void btnEdit_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result _Result = MessageHelper.Show("No Detail Found for Editing.", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtBrokerageCode.Focus();
            }
            else
            {
                grVwCSBrok.RowCellMenuCustomizations.Add(addRowItem);
                grVwCSBrok.RowCellMenuCustomizations.Add(deleteRowItem);
                loScripName.SortOrder = DevExpress.Data.ColumnSortOrder.None;
                loBrs = new ComboBoxEditSettings();
                lcList = new List<GetConsolidatedScripBrkRs>();
                lcList.Add(new GetConsolidatedScripBrkRs { STR1 = "%" });
                lcList.Add(new GetConsolidatedScripBrkRs { STR1 = "Rs." });
                loBrs.ImmediatePopup = true;
                loBrs.AutoComplete = true;
                loBrs.ItemsSource = lcList;
                loBrs.DisplayMember = "STR1";
                loBrs.ValueMember = "STR1";
                GrConCSBrok.Columns[3].EditSettings = loBrs;
                GrConCSBrok.Columns[5].EditSettings = loBrs;
                GrConCSBrok.Columns[7].EditSettings = loBrs;
                GrConCSBrok.Columns[9].EditSettings = loBrs;
                EnableDisableControls(false);
                myPager.IsEnabled = false;
                // The code box is locked again after EnableDisableControls(false) unlocked it, so
                // an edit cannot change the record's key; swapping these two lines would leave it
                // editable.
                ctxtBrokerageCode.IsReadOnly = true;
                GrConCSBrok.ItemsSource = loBrowse22;
                ctxtBrokName.Focus();
            }
        }

        /// <summary>
        /// Delete sends the same update call as save, with action "D" from Assign and the last
        /// built lcBrokdetail; no validation runs first.
        /// </summary>
        private void btnDelete_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result _Result = MessageHelper.Show("No Detail Found for Deletion", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtBrokerageCode.Focus();
            }
            else
            {
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetConsolidatedScripBrokerageUpdateCompleted += new EventHandler<GetConsolidatedScripBrokerageUpdateCompletedEventArgs>(mClient_GetConsolidatedScripBrokerageUpdateCompleted);
                mClient.GetConsolidatedScripBrokerageUpdateAsync(Assign(), Convert.ToString(CurrCRUDState));
            }
        }

        /// <summary>
        /// With lnSearchType 1 the code box is swapped for the lookup and a "Search" load fills it.
        /// With 2 the focused row is saved and the scrip search dialog opens for that row.
        /// </summary>
        private void btnFind_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result _Result = MessageHelper.Show("No Detail Found", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtBrokerageCode.Focus();
            }
            else
            {
                if (lnSearchType == 1)
                {
                    EnableDisableControls(true);
                    ctxtBrokerageCode.Visibility = Visibility.Collapsed;
                    lkpBrokCode.Visibility = Visibility.Visible;
                    lkpBrokCode.Text = ctxtBrokerageCode.Text;
                    FillRecords("Search", false, string.Empty);
                }
                else if (lnSearchType == 2)
                {
                    lnCurrentRowHandle = grVwCSBrok.FocusedRowHandle;
                    GridColumnGenerator();
                    // A radio button handler is attached each time the dialog is opened for a slab
                    // row.
                    gcUds.RadioButtonChecked += new EventHandler(gcUds_RadioButtonChecked);
                    gcUds.ShowDialog();
                }
            }
        }

        /// <summary>
        /// Opens a browse window built in "Browse" mode and requests its rows. The completion adds
        /// the grid as a tab unless one with the same title already exists.
        /// </summary>
        private void btnBrws_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result _Result = MessageHelper.Show("No Detail Found", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtBrokerageCode.Focus();
            }
            else
            {
                IsLoading = true;
                mSearchBox = new SearchBox();
                mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
                GenerateBrowseWindow("Browse");
                mSearchBox.Open(true);
                mSearchBox.GridControl.ShowLoadingPanel = true;
                BrowseRecords("Browse");
            }
        }

        /// <summary>
        /// Reloads the first record in "Normal" mode, which also resets the pager count.
        /// </summary>
        private void btnRfrsh_Click(object sender, BasicButtonArgs e)
        {
            FillRecords("Normal", false, string.Empty);
        }

        /// <summary>
        /// Sends the header and the last built slab string. CurrCRUDState decides both the action
        /// letter and how the answer is handled.
        /// </summary>
        private void btnSave_Click(object sender, BasicButtonArgs e)
        {
            IsLoading = true;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetConsolidatedScripBrokerageUpdateCompleted += new EventHandler<GetConsolidatedScripBrokerageUpdateCompletedEventArgs>(mClient_GetConsolidatedScripBrokerageUpdateCompleted);
            mClient.GetConsolidatedScripBrokerageUpdateAsync(Assign(), Convert.ToString(CurrCRUDState));
        }

        #endregion

        #region Print & Show Option events

        /// <summary>
        /// Builds the print options dialog with only the brokerage code range shown and the output
        /// preset to index 2 with file name "SCRIPCON". It shows the dialog, then loads header
        /// codes into the From and To combos through a "Print" view request.
        /// </summary>
        private void btnPrnt_Click(object sender, BasicButtonArgs e)
        {
            usrRptConsScripBrok = new BillPrintOption(" ");
            usrRptConsScripBrok.Loaded += (Src, ex) =>
            {
                // The output list keeps every option except PDF export and email, so the outputs
                // handled later are printer, file, window preview and DOS preview.
                usrRptConsScripBrok.ccboOutput.ItemsSource = ((usrRptConsScripBrok.Resources["ComboFill"] as PrintComboSC).PrintOutputSC.Select(Y => Y)).Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString() && Z.CValueMember != PrintOutputSC.Email.ToString()).ToList();
                usrRptConsScripBrok.ccboOutput.Focus();
            };
            bool showCopy = true, llSearchRecord = false;
            usrRptConsScripBrok.OkClickEvent += new EventHandler(usrRptConsScripBrok_OkClickEvent);
            usrRptConsScripBrok.ccboOutput.SelectedIndex = 2;
            usrRptConsScripBrok.ctxtFilename.Text = "SCRIPCON";
            usrRptConsScripBrok.lytGrpClient.Visibility = Visibility.Visible;
            usrRptConsScripBrok.lytGrpClient.View = DevExpress.Xpf.LayoutControl.LayoutGroupView.Group;
            usrRptConsScripBrok.lytItemEntAcc.Visibility = Visibility.Visible;
            usrRptConsScripBrok.lytItemEntAcc.Label = " Entire Brokerage Code";
            usrRptConsScripBrok.lytitmBrokageA.Visibility = Visibility.Visible;
            usrRptConsScripBrok.lytitmBrokageB.Visibility = Visibility.Visible;
            usrRptConsScripBrok.cboBrokA.Visibility = Visibility.Visible;
            usrRptConsScripBrok.cboBrokB.Visibility = Visibility.Visible;
            usrRptConsScripBrok.lytItemClientAlpha.Visibility = Visibility.Collapsed;
            usrRptConsScripBrok.lytAlphaFrom.Visibility = Visibility.Collapsed;
            usrRptConsScripBrok.lytAlphaTo.Visibility = Visibility.Collapsed;
            usrRptConsScripBrok.layoutItem12.Visibility = Visibility.Collapsed;
            usrRptConsScripBrok.lytClientRange.Visibility = Visibility.Collapsed;
            usrRptConsScripBrok.lytClientUds.Visibility = Visibility.Collapsed;
            usrRptConsScripBrok.ctxtUdsSel.Visibility = Visibility.Collapsed;
            usrRptConsScripBrok.lytAccountFrom.Visibility = Visibility.Collapsed;
            usrRptConsScripBrok.lytAccountTo.Visibility = Visibility.Collapsed;
            usrRptConsScripBrok.lytGrpCompany.Visibility = Visibility.Collapsed;

            dxWindow = new BaseDXWindow
            {
                Top = 0,
                Left = 0,
                KeepPosition = false,
                AnimationType = WindowAnimationType.Bottom,
                Title = "Consolidated Scrip Brokerage Master Report",
                Content = usrRptConsScripBrok,
                _CurrActionControl = usrRptConsScripBrok.navPrintOk
            };
            dxWindow.Closed += new EventHandler(dxBillPrint_Closed);
            dxWindow.ShowDialog();
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetConsolidatedScripViewCompleted += (src, ex) =>
            {
                mListContainer = null;
                if (DeCompressor.ErrorHandle(ex.Error, "", null) && DeCompressor.Execute(ex.Result, out mListContainer, true))
                {
                    usrRptConsScripBrok.cboBrokA.ItemsSource = DeCompressor.Execute<List<GetConsolidatedScripBrokerage>>(mListContainer[0].ListItem);
                    usrRptConsScripBrok.cboBrokB.ItemsSource = DeCompressor.Execute<List<GetConsolidatedScripBrokerage>>(mListContainer[0].ListItem);
                    usrRptConsScripBrok.cboBrokA.ValueMember = "BROKCODE";
                    usrRptConsScripBrok.cboBrokA.DisplayMember = "BROKCODE";
                    usrRptConsScripBrok.cboBrokB.ValueMember = "BROKCODE";
                    usrRptConsScripBrok.cboBrokB.DisplayMember = "BROKCODE";
                    usrRptConsScripBrok.cboBrokA.SelectedIndex = 0;
                    usrRptConsScripBrok.cboBrokB.SelectedIndex = 0;
                    Dispatcher.BeginInvoke(() =>
                    {
                        usrRptConsScripBrok.ccboOutput.Focus();
                    });
                }
            };
            // The first header code becomes the default for both From and To once the answer
            // arrives.
            mClient.GetConsolidatedScripViewAsync(null, showCopy, llSearchRecord, string.Empty, "Print", "Print");
        }

        private void dxBillPrint_Opened(object sender, EventArgs e)
        {
            // Focus is moved later through DelayedExecute so it lands after the dialog has
            // finished opening.
            this.DelayedExecute(() => usrRptConsScripBrok.ccboOutput.Focus());
        }

        /// <summary>
        /// Drops the window reference so a later print builds a new window.
        /// </summary>
        private void dxBillPrint_Closed(object sender, EventArgs e)
        {
            dxWindow = null;
        }

        /// <summary>
        /// The sender carries the chosen print options. Unless "Entire Brokerage Code" is checked,
        /// both range codes are required. The output index becomes a mode name, for example 2 gives
        /// "Window Preview", and that name later picks the completion branch.
        /// </summary>
        private void usrRptConsScripBrok_OkClickEvent(object sender, EventArgs e)
        {
            lcMainString = string.Empty; lcOrderBy = string.Empty; lcUDS_String = string.Empty;
            _PrintOptionsSC = (PrintOptionsSC)sender;
            if (usrRptConsScripBrok.chkEntAcc.IsChecked == false & (usrRptConsScripBrok.cboBrokA.Text.Trim() == string.Empty | usrRptConsScripBrok.cboBrokB.Text.Trim() == string.Empty))
            {
                MessageHelper.Show("From/To Brokerage Code cannot be Empty.");
            }
            else
            {
                dxWindow.Content = null;
                dxWindow.Close();
                _PrintOptionsSC.PrintOption = _PrintOptionsSC.OutputIndex == 0 ? "Printer" : _PrintOptionsSC.OutputIndex == 1 ? "File" : _PrintOptionsSC.OutputIndex == 2 ? "Window Preview" : _PrintOptionsSC.OutputIndex == 3 ? "Dos Preview" : "";
                if (_PrintOptionsSC.PrintOption != null)
                {
                    Function_chkCriteria();
                }
                else
                    MessageHelper.Show("Output Type not Selected");
            }
        }

        /// <summary>
        /// Builds the range filter as "From|To", for example "B01|B09", which an alphabetic range
        /// replaces when one is set. Copies apply only to printer or file output, otherwise 1. The
        /// chosen order is sent as "Alphabetical" or "CodeWise".
        /// </summary>
        public void Function_chkCriteria()
        {
            IsLoading = true;
            lcFilterCriteria = string.Empty;
            if (usrRptConsScripBrok.chkEntAcc.IsChecked == false & usrRptConsScripBrok.cboBrokA.Text.Trim() != string.Empty & usrRptConsScripBrok.cboBrokB.Text.Trim() != string.Empty)
            {
                lcFilterCriteria = usrRptConsScripBrok.cboBrokA.Text + "|" + usrRptConsScripBrok.cboBrokB.Text;
            }
            if (_PrintOptionsSC.IsReportOrderAlpha == false & !string.IsNullOrWhiteSpace(_PrintOptionsSC.AlphaSelFrom.Trim()) & !string.IsNullOrWhiteSpace(_PrintOptionsSC.AlphaSelTo.Trim()))
            {
                lcFilterCriteria = _PrintOptionsSC.AlphaSelFrom + "|" + _PrintOptionsSC.AlphaSelTo;
            }
            int CopyCount = (_PrintOptionsSC.OutputIndex == 0 || _PrintOptionsSC.OutputIndex == 1) ? Convert.ToInt32(_PrintOptionsSC.NoofCopies) : 1;
            lcSubString = (usrRptConsScripBrok.rdAlpha.IsChecked == true ? "Alphabetical" : "CodeWise");
            mDos = ServiceFactory.CreateMyReportsClient();
            mDos.GetDosConsolidatedScripBrokerageCompleted += new EventHandler<ReportDataProxy.GetDosConsolidatedScripBrokerageCompletedEventArgs>(mDos_GetDosConsolidatedScripBrokerageCompleted);
            mDos.GetDosConsolidatedScripBrokerageAsync(lcFilterCriteria, _PrintOptionsSC.cFileName, CopyCount, _PrintOptionsSC.OutputIndex, lcSubString, "", _PrintOptionsSC.PrintOption);
        }

        #endregion

        #endregion

        #endregion

        #region WCF Function Completion

        /// <summary>
        /// Removes itself from mClient before handling. An error cancels the transaction and shows
        /// it. On success and OK, "Deleted" reloads the first record, "Inserted" resets the form
        /// for the next entry, and any other state, such as "Updated", locks the form and commits.
        /// </summary>
        private void mClient_GetConsolidatedScripBrokerageUpdateCompleted(object sender, GetConsolidatedScripBrokerageUpdateCompletedEventArgs e)
        {
            mClient.GetConsolidatedScripBrokerageUpdateCompleted -= new EventHandler<GetConsolidatedScripBrokerageUpdateCompletedEventArgs>(mClient_GetConsolidatedScripBrokerageUpdateCompleted);
            if (e.Error != null)
            {
                IsLoading = false;
                myPager.IsEnabled = false;
                crud.CancelTransaction();
                MessageHelper.Show(e.Error);
                return;
            }
            else
            {
                IsLoading = false;
                ErrorWindow.Result _Result = MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully");
                if (_Result == ErrorWindow.Result.Ok)
                {
                    grVwCSBrok.RowCellMenuCustomizations.Remove(addRowItem);
                    grVwCSBrok.RowCellMenuCustomizations.Remove(deleteRowItem);
                    if (CurrCRUDState.ToString() == "Deleted")
                    {
                        FillRecords("Normal", false, string.Empty);

                        myPager.IsEnabled = true;
                        Helper.RoleButton(crud, RolesDet);
                    }
                    else if (CurrCRUDState.ToString() == "Inserted")
                    {
                        // After an insert the row menu items are added back because the form stays
                        // in entry mode for the next record.
                        grVwCSBrok.RowCellMenuCustomizations.Add(addRowItem);
                        grVwCSBrok.RowCellMenuCustomizations.Add(deleteRowItem);
                        ClearControls();
                        EnableDisableControls(false);
                        crud.CancelTransaction();
                        // Focus is queued through the dispatcher so it is applied after the
                        // cleared form has been laid out.
                        Dispatcher.BeginInvoke(() =>
                        {
                            ctxtBrokerageCode.Focus();
                        });
                    }
                    else
                    {
                        EnableDisableControls(true);
                        myPager.IsEnabled = true;
                        crud.CommitTransaction();
                    }
                }
            }
        }

        /// <summary>
        /// "Window Preview" unzips the returned XML and fills the report parameters with company
        /// details, range filter and order, then opens the report. "Dos Preview", "File" and
        /// "Printer" pass the zip to PrintFactory with code 4, 2 and 1 respectively.
        /// </summary>
        private void mDos_GetDosConsolidatedScripBrokerageCompleted(object sender, ReportDataProxy.GetDosConsolidatedScripBrokerageCompletedEventArgs e)
        {
            IsLoading = false;
            mDos.GetDosConsolidatedScripBrokerageCompleted -= new EventHandler<ReportDataProxy.GetDosConsolidatedScripBrokerageCompletedEventArgs>(mDos_GetDosConsolidatedScripBrokerageCompleted);
            if (e.UserState.Equals("Window Preview") && DeCompressor.ErrorHandle(e.Error, "", null))
            {
                lcFilterCriteria = string.Empty;
                if (usrRptConsScripBrok.chkEntAcc.IsChecked == false & usrRptConsScripBrok.cboBrokA.Text.Trim() != string.Empty & usrRptConsScripBrok.cboBrokB.Text.Trim() != string.Empty)
                {
                    lcFilterCriteria = usrRptConsScripBrok.cboBrokA.Text + "|" + usrRptConsScripBrok.cboBrokB.Text;
                }
                DeCompressor.UnZipFile(e.Result, ".xml");
                FenraTo.Web.Reports.ConsolidatedScripBrokerage loReport = new FenraTo.Web.Reports.ConsolidatedScripBrokerage();
                loReport.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                loReport.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                loReport.Parameters["pcTelnoFen"].Visible = false;
                loReport.Parameters["pcCompanyAdd"].Value = CurrentCompany.address1;
                loReport.Parameters["pcCompanyAdd"].Visible = false;
                loReport.Parameters["pcCompanyAdd1"].Value = CurrentCompany.address2;
                loReport.Parameters["pcCompanyAdd1"].Visible = false;
                loReport.Parameters["lcFilterString"].Value = lcFilterCriteria;
                loReport.Parameters["pcOrderBy"].Value = (usrRptConsScripBrok.rdAlpha.IsChecked == true ? "Alphabetical" : "CodeWise");
                // The report reads its data from the XML file named after the returned zip without
                // ".zip", so "data.zip" gives "data".
                loReport.Parameters["IMXMLFile"].Value = e.Result.ZipName.Replace(".zip", "");
                new ReportModel(loReport, this, null, true);
            }
            else if (e.UserState.Equals("Dos Preview") | e.UserState.Equals("File") | e.UserState.Equals("Printer"))
            {
                if (DeCompressor.ErrorHandle(e.Error, "", null))
                {
                    int lnGoTo = e.UserState.Equals("File") ? 2 : e.UserState.Equals("Printer") ? 1 : 4;
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, lnGoTo, null);
                }
            }
        }

        /// <summary>
        /// Shows browse rows in the search box. "Browse" makes column 3 editable, sets the grid's
        /// report code and adds the tab once. "Excel" clears any filter and exports every row.
        /// </summary>
        private void mClient_GetConsolidatedScripBrkBrowseCompleted(object sender, GetConsolidatedScripBrkBrowseCompletedEventArgs e)
        {
            mClient.GetConsolidatedScripBrkBrowseCompleted -= new EventHandler<GetConsolidatedScripBrkBrowseCompletedEventArgs>(mClient_GetConsolidatedScripBrkBrowseCompleted);
            mListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, out mListContainer, true))
            {
                loConsolidatedScripBrokerageBrowse = DeCompressor.Execute<List<GetConsolidatedScripBrkBrowse>>(mListContainer[0].ListItem);
                IsLoading = false;
                mSearchBox.GridControl.ShowLoadingPanel = false;
                mSearchBox.GridControl.ItemsSource = loConsolidatedScripBrokerageBrowse;
                if (e.UserState.Equals("Browse"))
                {
                    mSearchBox.GridControl.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    mSearchBox.GridView.ReportCode = "366";
                    if (!this.ContainsTab(string.Format("{0}-Browse Window", TitleHint)))
                        this.AddTabItem(mSearchBox.GridControl, string.Format("{0}-Browse Window", TitleHint));
                }
                else if (e.UserState.Equals("Excel"))
                {
                    mSearchBox.GridControl.FilterString = string.Empty;

                    const string c_CommonMsg = "Client Scrip Brokerage Accounts Master Details For F.Y.";
                    var lcExcelTitle = c_CommonMsg + CurrentCompany.FinancialYear;
                    // Column names and colours are pipe-separated lists paired by position, so
                    // BROKNAME is coloured Cyan and BROKDEFAULT Yellow.
                    var lcColumnName = "BROKNAME|BROKDEFAULT|";
                    var lcColor = "Cyan|Yellow|";
                    var lcExcelResult = ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "ConsolidatedScripBrokerage", "ConsolidatedScripBrokerage", lcExcelTitle, CurrentCompany.Telnofen, lcColumnName, lcColor, AppResources.XLVersion);
                    if (!string.IsNullOrWhiteSpace(lcExcelResult)) MessageHelper.Show(lcExcelResult, "Excel");
                }
            }
        }

        #endregion

        #region WCF Browse Records


        /// <summary>
        /// Writes the first match's SEARCHNAME into the focused row and opens the editor on the
        /// rate column. With no match the name is cleared, leaving the row for ValidateControls to
        /// reject.
        /// </summary>
        private void mClient_GetClientScripnNameCompleted(object sender, GetClientScripnNameCompletedEventArgs e)
        {
            mListContainer = null;
            mSearchBox.GridControl.ShowLoadingPanel = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, out mListContainer, true))
            {
                loClientScripName = DeCompressor.Execute<List<GetClientScripName>>(mListContainer[0].ListItem);
                if (loClientScripName.Count > 0)
                {
                    GrConCSBrok.SetCellValue(grVwCSBrok.FocusedRowHandle, "SCRIPNAME", loClientScripName[0].SEARCHNAME);
                    GrConCSBrok.RefreshData();
                    GrConCSBrok.CurrentColumn = GrConCSBrok.Columns[2];
                    GrConCSBrok.View.ShowEditor();
                }
                else
                {
                    GrConCSBrok.SetCellValue(grVwCSBrok.FocusedRowHandle, "SCRIPNAME", "");
                }
            }
        }
        #endregion

        /// <summary>
        /// Handles every header view answer sent by FillRecords and FetchingRecord, with the user
        /// state choosing the target. "Browse" and "Excel" fill the browse grid. "Search" fills the
        /// lookup and the slab grid. Any other state binds the first header and its slab rows to
        /// the form.
        /// </summary>
        private void mClient_GetConsolidatedScripViewCompleted(object sender, GetConsolidatedScripViewCompletedEventArgs e)
        {
            // A new client is created for each request, so the handler is detached from the client
            // that raised this answer. This way one answer is not handled twice.
            ((MasterServiceClient)sender).GetConsolidatedScripViewCompleted -= new EventHandler<GetConsolidatedScripViewCompletedEventArgs>(mClient_GetConsolidatedScripViewCompleted);
            mListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, out mListContainer, true))
            {
                RolesDet = e.RoleButton;
                Helper.RoleButton(crud, RolesDet);
                loMaxBrokAllowed = DeCompressor.Execute<List<GetConsolidatedScripMaxBrokAllowed>>(mListContainer[2].ListItem);
                loConsolidatedScripBrokerage = DeCompressor.Execute<List<GetConsolidatedScripBrokerage>>(mListContainer[0].ListItem);
                // The record count changes only for non-Search answers that return headers, and
                // only "Normal" reinitialises the pager, so fetching another page keeps the
                // pager's range.
                if (e.UserState.Equals("Search") == false)
                {
                    if (loConsolidatedScripBrokerage.Count > 0)
                        ln_MaxRecNo = e.vCount;
                    if (e.UserState.Equals("Normal"))
                    {
                        IsLoading = false;
                        myPager.InitializePager(ln_MaxRecNo);
                    }
                }
                // The limit is updated only when list 2 has a row; otherwise the previous value,
                // initially 0 (no check), stays in force.
                if (loMaxBrokAllowed != null && loMaxBrokAllowed.Count > 0)
                    lnMaxBrokAllowed = Convert.ToDouble(loMaxBrokAllowed[0].MAXBROKALLOWED);
                if (e.UserState.Equals("Browse"))
                {
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    mSearchBox.GridControl.ItemsSource = loConsolidatedScripBrokerage;
                }
                else if (e.UserState.Equals("Excel"))
                {
                    mSearchBox.GridControl.ItemsSource = loConsolidatedScripBrokerage;
                }
                else
                {
                    if (e.UserState.Equals("Search"))
                    {
                        lkpBrokCode.ItemsSource = DeCompressor.Execute<List<GetConsolidatedScripBrokerage>>(mListContainer[0].ListItem);
                        lkpBrokCode.PopupWidth = 360;
                        lkpBrokCode.PopupHeight = 440;
                        List<GetConsolidatedScripBrkDetails> loDisplayingBrowseData = DeCompressor.Execute<List<GetConsolidatedScripBrkDetails>>(mListContainer[1].ListItem);
                        ObservableCollection<GetConsolidatedScripBrkDetails> loDisplay = new ObservableCollection<GetConsolidatedScripBrkDetails>(loDisplayingBrowseData);
                        loBrowse22 = loDisplay;
                        GrConCSBrok.ItemsSource = loBrowse22;
                        lkpBrokCode.Focus();
                    }
                    else
                    {
                        if (loConsolidatedScripBrokerage.Count > 0)
                        {
                            IsLoading = false;
                            LayoutRoot.DataContext = loConsolidatedScripBrokerage[0];
                            MyControlManager.SetIsRequired(ctxtBrokerageCode, true);
                            // The default flag is mapped by hand because the checkbox is not
                            // filled from DataContext; any value other than "Y" clears it.
                            if (loConsolidatedScripBrokerage[0].BROKDEFAULT == "Y")
                            {
                                chkSetDefault.IsChecked = true;
                            }
                            else
                            {
                                chkSetDefault.IsChecked = false;
                            }
                            List<GetConsolidatedScripBrkDetails> loDisplayingBrowseData = DeCompressor.Execute<List<GetConsolidatedScripBrkDetails>>(mListContainer[1].ListItem);
                            ObservableCollection<GetConsolidatedScripBrkDetails> loDisplay = new ObservableCollection<GetConsolidatedScripBrkDetails>(loDisplayingBrowseData);
                            loBrowse22 = loDisplay;
                            GrConCSBrok.ItemsSource = loBrowse22;
                            // Slab rows are sorted by scrip name while a record is only being
                            // viewed; Add and Edit remove this sort.
                            loScripName.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending;
                        }
                        else
                        {
                            MessageHelper.Show("No Detail Found.", "No Data", MsgBoxBtnType.Ok);
                        }
                    }
                }
            }
            // Busy indicator and loading panel are cleared on every answer, including failed ones.
            IsLoading = false;
            mSearchBox.GridControl.ShowLoadingPanel = false;
        }
        #endregion

        #region IBase Control

        public string GetTitle()
        {
            return "Consolidated Scrip Brokerage";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return ctxtBrokerageCode; }
        }
        #endregion

        #region Dispose Method
        /// <summary>
        /// Aborts the current service and report clients and detaches their handlers, unhooks every
        /// event this control subscribed to, then clears its fields and content so the control's
        /// references are released.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetConsolidatedScripBrokerageUpdateCompleted -= new EventHandler<GetConsolidatedScripBrokerageUpdateCompletedEventArgs>(mClient_GetConsolidatedScripBrokerageUpdateCompleted);
                mClient.GetClientScripnNameCompleted -= new EventHandler<GetClientScripnNameCompletedEventArgs>(mClient_GetClientScripnNameCompleted);
                mClient.GetConsolidatedScripViewCompleted -= new EventHandler<GetConsolidatedScripViewCompletedEventArgs>(mClient_GetConsolidatedScripViewCompleted);
                mClient.GetConsolidatedScripBrkBrowseCompleted -= new EventHandler<GetConsolidatedScripBrkBrowseCompletedEventArgs>(mClient_GetConsolidatedScripBrkBrowseCompleted);
                mClient = null;
            }
            if (mDos != null)
            {
                mDos.Abort();
                mDos.GetDosConsolidatedScripBrokerageCompleted -= new EventHandler<ReportDataProxy.GetDosConsolidatedScripBrokerageCompletedEventArgs>(mDos_GetDosConsolidatedScripBrokerageCompleted);
                mDos = null;
            }
            addRowItem.ItemClick -= new ItemClickEventHandler(addRowItem_ItemClick);
            deleteRowItem.ItemClick -= new ItemClickEventHandler(deleteRowItem_ItemClick);
            myPager.PagerIndexChanged -= new MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            lkpBrokCode.PopupClosed -= new ClosePopupEventHandler(lkpCSCBrokCode_PopupClosed);
            grVwCSBrok.HiddenEditor -= new EditorEventHandler(grVwCS_HiddenEditor);
            grVwCSBrok.FocusedColumnChanged -= new FocusedColumnChangedEventHandler(grVwCSBrok_FocusedColumnChanged);
            grVwCSBrok.ShowingEditor -= new DevExpress.Xpf.Grid.ShowingEditorEventHandler(grVwCS_ShowingEditor);
            Loaded -= new RoutedEventHandler(UserControl_Loaded);
            // The string fields are set to null rather than empty, so nothing may use this control
            // after Dispose.
            MAXLIMITRS = 0; lnCurrentRowHandle = 0; ln_MaxRecNo = 0; lnSearchType = 0; CurrentRecordNumber = ln_RecNo = 0; lcFirmumber = lcFinancialYear = lcBrokdetail = lcBrokName = lcSetAsDefault =
                lcBrokCode = CurrCRUDState = null; lnMaxBrokAllowed = 0.00; lnScripCodeVldt = 0;
            llNewRow = false; CurrCRUDState = FieldHeader = FieldName = ColumnVisible = ColumnWidth = DataType =
                ColumnSummary = lcBrokName = lcSetAsDefault = lcSql = lo_MsgStr = lcBrokMin = lcRowid = lcScripCode =
                lcStartRs = lcEndRs = lcBrokrate = lcBrokrs = lcDbrokRate = lcDbrokRs = lcVSQuare = lcVSQaurers = lcOPenpos =
                lcOPposrs = lcContbrok = tcSubString = lcFilter = lcScripName = lcMainString = lcOrderBy = lcUDS_String =
                lcFilterCriteria = lcSubString = null;
            if (gcUds != null)
            {
                gcUds.Closed -= new EventHandler(gcUds_Closed);
                gcUds.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
            }
            if (mSearchBox != null)
            {
                mSearchBox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
                mSearchBox = null;
            }

            if (usrRptConsScripBrok != null)
            {
                usrRptConsScripBrok.OkClickEvent -= new EventHandler(usrRptConsScripBrok_OkClickEvent);
                usrRptConsScripBrok = null;
            }
            if (dxWindow != null)
            {
                dxWindow.Closed -= new EventHandler(dxBillPrint_Closed);
                dxWindow.Closed -= new EventHandler(dxBillPrint_Closed);
                dxWindow = null;
            }
            generateCol = null; _PrintOptionsSC = null; loConsolidatedScripBrokerage = null; loBrowse22 = null;
            RolesDet = null; lstShortcutInfo = null; mListContainer = null; ListSearchComp = null;
            documentPreview = null; loConsolidatedScripMaxBrokAllowed = null;
            loConsolidatedScripBrokerageBrowse = null; loMaxBrokAllowed = null; loBrowseData = null; loBrs = null;
            lcList = null; loClientScripName = null;
            gcUds = null;
            addRowItem = null; deleteRowItem = null;
            _CurrCRUDControl = null;
            LayoutRoot = null;
            DataContext = null;
            Content = null;
        }
        #endregion
    }
}
