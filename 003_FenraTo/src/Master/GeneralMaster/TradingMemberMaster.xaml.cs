/*
 * Provides a WPF screen for maintaining trading member records, each linking an exchange, a TM
 * code and a TM client code to a replacement client code and name. On construction it wires the
 * toolbar callbacks, loads trading members and exchanges from the master service asynchronously,
 * and then shows one record at a time, chosen through a pager. Add, edit and delete set
 * CurrCRUDState and AddEditBtn, and these two values then decide what save sends to the server,
 * which columns the shared search window shows, and whether client codes are looked up on the
 * server. Browse, search and Excel export work on the loaded list, and each of them also sends an
 * option-history call to the add-on service. Dispose aborts the service clients, detaches handlers
 * and clears references.
 */
namespace FenraTo.Master.GeneralMaster
{
    #region Directives

    using System;
    using System.Collections.Generic;
    using System.Data;
    using System.Linq;
    using System.Windows;
    using System.Windows.Input;
    using System.Windows.Threading;
    using AppControls;
    using TalteTra;
    using AppControls.Helpers;
    using FenraTo.CustomControl;
    using FenraTo.MasterProxy;
    using Model;
    using DevExpress.Xpf.Editors.DataPager;
    using DevExpress.Xpf.Grid;
    using DevExpress.Xpf.Editors;

    #endregion

    public partial class TradingMemberMaster : BaseControl, IBaseControl
    {
        #region Private Variables

        /// <summary>
        /// Client rows returned by the client lookup service; filled both by the lost-focus check
        /// on the client code and by the search window when it is in add/edit mode.
        /// </summary>
        private List<getClientlisttable> _ClientList = new List<getClientlisttable>();
        /// <summary>
        /// Exchange rows from the second container of the initial load; add mode needs at least one
        /// of them before it opens, and they feed the exchange combo box.
        /// </summary>
        private List<getExchangemaster> _Exchange = new List<getExchangemaster>();
        /// <summary>
        /// Trading member rows from the first container of the initial load; the pager, browse
        /// window, search window and Excel export all index into this list, so a position in it is
        /// the record number shown.
        /// </summary>
        private List<GetTradingMember> _TradingMember = new List<GetTradingMember>();
        private List<tbllds> lstShortcutInfo = new List<tbllds>(); 
        private TradingMemberParam TMParam = new TradingMemberParam();

        /// <summary>
        /// Decompressed result containers from the latest service reply; index 0 and index 1 are
        /// read by position, so their order must match what the service returns.
        /// </summary>
        private List<ListContainer> mContainer = null;

        private SearchBox generateCol = new SearchBox();
        private MyBrowseWindow mSearchBox = new MyBrowseWindow();
        private LDSearchWindow search = new LDSearchWindow();

        /// <summary>
        /// Zero-based position in _TradingMember of the record on screen; it is set from the pager,
        /// from the browse window and from the search window.
        /// </summary>
        private int ln_RecNo = 1;
        private int ln_MaxRecNo = 0;

        /// <summary>
        /// Mode flag: 0 while viewing, 1 while adding or editting. It picks the search grid
        /// columns, the data source for the search radio buttons, and whether leaving the client
        /// code field triggers a server lookup.
        /// </summary>
        private int AddEditBtn = 0;

        /// <summary>
        /// Holds "Inserted", "Updated", "Deleted" or an empty string; Assign sends its first letter
        /// to the server and the save-completion handler branches on it.
        /// </summary>
        private string CurrCRUDState = string.Empty;

        /// <summary>
        /// Pipe-separated column settings handed to SearchBox.Generate; the lists must hold the
        /// same number of entries, so that position n in each list describes the same column.
        /// </summary>
        private string lcFieldHeader = string.Empty;
        private string lcFieldName = string.Empty;
        private string lnColumnWidth = string.Empty;
        private string lcDataType = string.Empty;
        private string lcColumnVisible = string.Empty;
        private string lcColumnSummary = string.Empty;

        private string sRepHdr = string.Empty;
        private string lcFieldname = string.Empty;
        private string lcColorStyle = string.Empty;
        private string lcStr = string.Empty;

        /// <summary>
        /// Replaced by a new client on each master-service call, so only the latest client is
        /// aborted and detached in Dispose.
        /// </summary>
        FenraTo.MasterProxy.MasterServiceClient mClient = null;

        FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;


        #endregion

        #region Constructor

        /// <summary>
        /// Builds the screen in a fixed order: controls first, then the toolbar callbacks, the
        /// shortcut grid, and finally the asynchronous data load, so callbacks exist before any
        /// data arrives.
        /// </summary>
        public TradingMemberMaster()
        {
            // Only one copy of this screen may be opened at a time.
            AllowMultipleInstance = false;
            InitializeComponent();
            // Registers btnBasic with the base control as the toolbar that drives the CRUD state.
            _CurrCRUDControl = btnBasic;
            CrudNavigation();
            ShortCutBind();
            FillViewData();
            // The search window is created once, hidden and reused; its Closed and SearchDone
            // handlers are attached here one time only, while RadioButtonChecked is attached each
            // time it is opened.
            search.Hide();
            search.Closed += search_Closed;
            search.SearchDone += search_SearchDone;
        }
        #endregion

        #region User Control Navigation

        /*------------------------------------------------------------------*
        *  Function Name  :   CrudNavigation Function.                      *
        *  Intension      :   This Function is used for Toolbar Operation   *
        *                     like, ADD, EDIT, DELETE, SAVE, EXCEL, BROWSE, *
        *                     SEARCH, CANCEL and INFO.                      *      
        * ------------------------------------------------------------------*/

        private void CrudNavigation()
        {
            // Each toolbar callback returns true after starting its work. Add, edit and delete
            // record the CRUD state before running their handler, so that Assign and the
            // completion handler can read it later.
            btnBasic.AddFunc = () => { 
                CurrCRUDState = "Inserted"; 
                btnBasic_AddClick();
                return true; 
            };

            btnBasic.EditFunc = () => { 
                CurrCRUDState = "Updated"; 
                btnBasic_EditClick();
                return true; 
            };

            btnBasic.DeleteFunc = () => { 
                CurrCRUDState = "Deleted";
                btnBasic_DeleteClick();
                return true; 
            };

            // Save leaves CurrCRUDState unchanged; the value set earlier by Add or Edit decides
            // whether the duplicate check runs and what the server is told.
            btnBasic.SaveFunc = () => {
                btnBasic_SaveClick();
                return true; 
            };

            btnBasic.ExcelFunc = () => { 
                btnBasic_ExcelClick();
                return true; 
            };

            btnBasic.BrowseFunc = () => { 
                btnBasic_BrowseClick();
                return true; 
            };

            btnBasic.SearchFunc = () => { 
                btnBasic_SearchClick();
                return true; 
            };

            // Cancel reloads everything from the server, and that load's completion handler puts
            // the fields back in read-only view mode with AddEditBtn set to 0.
            btnBasic.CancelFunc = () => { 
                FillViewData();
                return true; 
            };

            btnBasic.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };

            // The toolbar calls Validate before it goes on; a false result stops the action.
            btnBasic.ValidateFunc = Validate;
        }

        #endregion

        #region Initial Validate And ShortCut Service Call

        /*------------------------------------------------------------------*
        *  Function Name  :   Validate.                                     *
        *  Intension      :   This Function Is used To validate the Whole   *
        *                     control.                                      * 
        * ------------------------------------------------------------------*/
        private bool Validate()
        {
            // Runs the validation helper over the whole control; on failure the errors are shown
            // and false is returned, so the toolbar does not continue.
            if (!MyValidationHelper.IsValid(this, this))
            {
                ShowValidationError();
                return false;
            }
            return true;
        }

        /*------------------------------------------------------------------*
        *  Function Name  :   InfoClick.                                    *
        *  Intension      :   This Function Will Show The Shortcut Info.   *
        * ------------------------------------------------------------------*/
        private void InfoClick()
        {
            // Setting this base-control flag shows the shortcut grid filled by ShortCutBind.
            ShowShortcutKeyInfo = true;
        }

        private void ShortCutBind()
        {
            // Each row lists an action, its key combination and a description; only the Add, Edit
            // and Delete rows set STr4.
            lstShortcutInfo = new List<tbllds>
            {
                new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "TRADINGMEMBERADD" },
                new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "TRADINGMEMBEREDIT" },
                new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "TRADINGMEMBERDELETE" },
                new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data"},
                new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" },
                new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" },
                new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" },
                new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" },
                new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" }
            };
            // Hands the list to the shortcut info grid so InfoClick can show it.
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }
        #endregion

        #region Fill ToolBar Function

        /*------------------------------------------------------------------*
        *  Function Name  :  FillViewData.                                  *
        *  Intension      :   This Function Will fetch initial data from    *
        *                     server.                                       * 
        * ------------------------------------------------------------------*/

        private void FillViewData()
        {
            // Clearing the state first means a reload after cancel or after a commit leaves no
            // add/edit state behind.
            CurrCRUDState = string.Empty;

            // A new client is made per load; the completion handler detaches itself so that it
            // runs once per call.
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getTradingmemberdetailsCompleted += mClient_getTradingmemberdetailsCompleted;
            mClient.getTradingmemberdetailsAsync();
            // The loading indicator is cleared again in the completion handler.
            IsLoading = true;
        }

        /*------------------------------------------------------------------*
        *  Function Name  :   Assign Function.                              *
        *  Intension      :   This Function is Used For assigning UI data   *
        *                     to Server side Model.                         *     
        * ------------------------------------------------------------------*/

        private TradingMemberParam Assign()
        {
            // Builds a fresh parameter object from the fields on screen each time it is called, so
            // save and delete both send exactly what is currently shown.
            TMParam = new TradingMemberParam();
            TMParam.icfirmnumber = CurrentCompany.Firmnumber;
            // Only the first four characters of the financial year are sent.
            TMParam.inFinancialyear = CurrentCompany.FinancialYear.Substring(0, 4);
            TMParam.icExchcode = ccboExchange.Text;
            // An empty TM code is sent as a single space rather than an empty string.
            TMParam.icTmcode = (ctxtTmemcode.Text == string.Empty) ? " " : ctxtTmemcode.Text;
            TMParam.icTmclicode = ctxtTMclientcode.Text;
            TMParam.icClientcode = ctxtClientCode.Text;
            // Sends only the first letter of the state: "Inserted" gives "I", "Updated" gives "U",
            // "Deleted" gives "D".
            TMParam.icuact = Convert.ToString(CurrCRUDState).Substring(0, 1);
            return TMParam;
        }

        /*------------------------------------------------------------*
         * Function Name :  btnBasic_AddClick                         *
         * Intension     :  Add Data. Used to Create new records      *
         *------------------------------------------------------------*/

        private void AddFunction()
        {
            // Add mode opens only when exchanges were loaded; otherwise a message is shown and the
            // screen stays in view mode.
            if (_Exchange != null && _Exchange.Count > 0)
            {
                // The pager is turned off while adding so the record being typed cannot be
                // replaced by navigation; the load completion handler turns it back on.
                myPager.IsEnabled = false;
                AddEditBtn = 1;
                ccboExchange.IsTextEditable = true;
                ccboExchange.Clear();
                // The exchange list is bound here with CODE as both display and value, and the
                // first entry is preselected; the load handler unbinds it again for view mode.
                ccboExchange.ItemsSource = _Exchange.Distinct().ToList();
                ccboExchange.DisplayMember = "CODE";
                ccboExchange.ValueMember = "CODE";
                ccboExchange.SelectedIndex = 0;

                // All three key fields are opened for input, and all five text fields are cleared
                // for a new entry.
                ccboExchange.IsReadOnly = ctxtTmemcode.IsReadOnly = ctxtTMclientcode.IsReadOnly = false;
                ctxtClientCode.IsEnabled = true;
                ctxtTmemcode.Text = ctxtTMclientcode.Text = ctxtClientCode.Text = ctxtClientname.Text = string.Empty;
                // Focus is set through the dispatcher so it takes effect after the current input
                // and layout work has finished.
                Dispatcher.BeginInvoke(() => { ccboExchange.Focus();});
            }
            else {
                MessageHelper.Show("Client Master Table does not contain any records", "No Data");
            }
        }

        private void btnBasic_AddClick()
        {
            AddFunction();
        }

        /*------------------------------------------------------------*
         * Function Name :  btnBasic_EditClick                        *
         * Intension     :  Edit Data. Used to Edit Existing records   *
         *------------------------------------------------------------*/

        private void btnBasic_EditClick()
        {
            // Edit needs at least one loaded record, since it changes the record currently on
            // screen.
            if (_TradingMember != null && _TradingMember.Count > 0)
            {
                myPager.IsEnabled = false;
                AddEditBtn = 1;

                // The key fields stay read-only and only the client code is opened, so an update
                // can change the replacement client but not the exchange, TM code or TM client
                // code.
                ccboExchange.IsReadOnly = ctxtTmemcode.IsReadOnly = ctxtTMclientcode.IsReadOnly = true;
                ctxtClientCode.IsEnabled = true;
                Dispatcher.BeginInvoke(() => { ctxtClientCode.Focus();});
            }
            else
            {
                MessageHelper.Show("No data for edit", "No Record");
            }
        }

        /*------------------------------------------------------------*
         * Function Name :  btnBasic_BrowseClick                      *
         * Intension     :  Browse Data. Used to Show All Data        *
         *------------------------------------------------------------*/

        private void GenerateBrowseWindow()
        {
            // Sets up the browse grid with five columns; the headers, widths, types, field names
            // and flags arrays line up by position, for example position 4 pairs "TM Replace
            // Client Name" with ClientName and width 350.
            mSearchBox.GridControl.FilterString = string.Empty;
            mSearchBox.KeepPosition = false;
            mSearchBox.SetTitle("Browse Trading Member Details");
            mSearchBox.SetFieldHeader(new string[] { "Exchange", "TM Code", "TM Client Code", "TM Replace Code", "TM Replace Client Name" });
            mSearchBox.SetColumnWidth(new string[] { "100", "100", "120", "150", "350" });
            mSearchBox.SetDataType(new string[] { "C", "C", "C", "C", "C" });
            mSearchBox.SetFieldName(new string[] { "Exchcode", "Tmcode", "Tmclicode", "Clientcode", "ClientName" });
            mSearchBox.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y", "Y" });
            mSearchBox.SetColumnSummary(new string[] { "N", "N", "N", "N", "N" });
        }

        private void btnBasic_BrowseClick()
        {
            // Browse only opens when records are loaded; it logs the action to the add-on service
            // before building the window.
            if (_TradingMember != null && _TradingMember.Count > 0)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Masters", "General Master II - Trading Member Master - Browse Click", 1538);
                IsLoading = true;

                mSearchBox.GridControl.ShowLoadingPanel = true;
                // A new browse window is created on each click and opened as a tab; its
                // double-click and Enter events lead back to mSearchBox_GridDoubleClickHandler.
                mSearchBox = new MyBrowseWindow();
                mSearchBox.GridRowDoubleClicked += mSearchBox_GridRowDoubleClicked;
                mSearchBox.GridEnterClicked += mSearchBox_GridEnterClicked;
                AddTabItem(mSearchBox, string.Format("{0}-Browse Window", TitleHint));
                GenerateBrowseWindow();
                mSearchBox.GenerateGridColumns();
                // The grid is bound to the loaded list itself, so a row handle maps back to a
                // _TradingMember position through GetListIndexByRowHandle.
                mSearchBox.ItemsSource = _TradingMember;
                mSearchBox.GridControl.ShowLoadingPanel = false;
                IsLoading = false;
            }
            else
            {
                MessageHelper.Show("No Data For Browse", "No Data");
            }
        }

        /*------------------------------------------------------------*
         * Function Name :  btnBasic_SearchClick                      *
         * Intension     :  Search Data. Used to Search records       *
         *------------------------------------------------------------*/

        private void btnBasic_SearchClick()
        {
            // Search logs the action, attaches the radio-button handler for this opening, rebuilds
            // the columns to suit the current mode, and shows the window as a dialog.
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
            mOptionHistory.OptionHistoryAsync("Masters", "General Master II - Trading Member Master - Search Click", 1538);

            search.RadioButtonChecked += search_RadioButtonChecked;
            SearchGridColumnGenerator();
            search.ShowDialog();
        }

        private void SearchGridColumnGenerator()
        {
            // Columns are cleared and rebuilt on each opening, because view mode and add/edit mode
            // show different row types in the same search window.
            search.Columns.Clear();
            generateCol = new SearchBox();
            search.GridControl.FilterString = string.Empty;

            lcFieldHeader = string.Empty;
            lcFieldName = string.Empty;
            lcColumnVisible = string.Empty;
            lnColumnWidth = string.Empty;
            lcDataType = string.Empty;
            lcColumnSummary = string.Empty;
            search.Title = "Account Search";

            // View mode lists trading member rows; add/edit mode lists client master rows whose
            // OOWNCODE and FIBSACCT fill the client code and client name fields.
            if (AddEditBtn == 0)
            {
                lcFieldHeader = "Exchange Code|TM Code|TM Client Code|TM Replace Code|TM Replace Name";
                lcFieldName = "Exchcode|Tmcode|Tmclicode|Clientcode|ClientName";
                lcColumnVisible = "Y|Y|Y|Y|Y";
                lnColumnWidth = "140|140|140|140|250";
                lcDataType = "C|C|C|C|C";
                lcColumnSummary = "N|N|N|N|N";
                generateCol.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, search.GridControl, "",false,"","");
            }
            else if (AddEditBtn == 1)
            {
                lcFieldHeader = "Client Code|Client Name|Branch Code";
                lcFieldName = "OOWNCODE|FIBSACCT|BRCODE";
                lcColumnVisible = "Y|Y|Y";
                lnColumnWidth = "150|300|100";
                lcDataType = "C|C|C";
                lcColumnSummary = "N|N|N";
                generateCol.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, search.GridControl,"",false,"","");
            }
        }

        private void FetchingRecord(int nRecordNo)
        {
            // An index past the end of the list is ignored and leaves the fields unchanged.
            if (nRecordNo < _TradingMember.Count)
            {
                // Display Global work list

                ccboExchange.Text = _TradingMember[nRecordNo].Exchcode;
                // Fills every field from the record at the given zero-based list position.
                ctxtTmemcode.Text = _TradingMember[nRecordNo].Tmcode;
                ctxtTMclientcode.Text = _TradingMember[nRecordNo].Tmclicode;
                ctxtClientCode.Text = _TradingMember[nRecordNo].Clientcode;
                ctxtClientname.Text = _TradingMember[nRecordNo].ClientName;
                
            }
        }

        /*------------------------------------------------------------*
         * Function Name :  btnBasic_ExcelClick                       *
         * Intension     :  Export To MS Excel                        *
         *------------------------------------------------------------*/

        private void btnBasic_ExcelClick()
        {
            // Export only runs when records are loaded; it logs the action before building the
            // grid.
            if (_TradingMember!=null && _TradingMember.Count>0)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Masters", "General Master II - Trading Member Master - Excel Click", 1538);

                // The current browse window reference is saved and a temporary window is built
                // just to hold a grid for the export; afterwards it is closed and the saved
                // reference is put back, so an open browse tab keeps its handlers.
                MyBrowseWindow browseTabWindow = mSearchBox;
                mSearchBox = new MyBrowseWindow();
                GenerateBrowseWindow();
                mSearchBox.GenerateGridColumns();
                mSearchBox.ItemsSource = _TradingMember;
                // VisibleRowCount counts the rows the temporary grid shows after binding; with
                // none, a message is shown instead of exporting.
                if (mSearchBox.GridControl.VisibleRowCount > 0)
                {

                    this.Cursor = Cursors.Wait;
                    sRepHdr = "Trading Member Master Details For F.Y." + CurrentCompany.FinancialYear;
                    // These two pipe-separated lists pair up by position: Tmclicode gets Cyan and
                    // ClientName gets Yellow.
                    lcFieldname = "Tmclicode|ClientName|";
                    lcColorStyle = "Cyan|Yellow|";

                    lcStr = ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "TradingMemberMaster", "TradingMemberMaster", sRepHdr,
                        CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0, null);
                    // A non-blank string returned from the exporter is shown to the user as it is.
                    if (!string.IsNullOrWhiteSpace(lcStr))
                    {
                        MessageHelper.Show(lcStr, "Excel");
                    }
                    this.Cursor = Cursors.Arrow;
                }
                else
                {
                    MessageHelper.Show("No records found for Export to Excel");
                }

                mSearchBox.Close();
                mSearchBox = browseTabWindow;
            }
            else
            {
                MessageHelper.Show("No records found for Export to Excel", "Excel");
            }
        }

        /*------------------------------------------------------------*
         * Function Name :  btnBasic_SaveClick                        *
         * Intension     :  Save Data. Used to Insert/Update Data     *
         *------------------------------------------------------------*/

        private void btnBasic_SaveClick()
        {
            // The duplicate check runs only for inserts: a row already loaded with the same
            // exchange, TM code and TM client code stops the save before any server call.
            if(Convert.ToString(CurrCRUDState)=="Inserted") {

                List<GetTradingMember> lstTM = _TradingMember.Where(TMMatch => TMMatch.Exchcode == ccboExchange.Text &&
                 TMMatch.Tmcode == ctxtTmemcode.Text && TMMatch.Tmclicode == ctxtTMclientcode.Text).ToList();
                if (lstTM.Count > 0)
                {
                    MessageHelper.Show("Duplicate Internal Transaction Number",
                      "Trading Member Problem", ccboExchange);
                    return;
                }
            }
            // The server is called only when both the TM client code and the client code are
            // non-blank; otherwise save does nothing.
            if (!string.IsNullOrWhiteSpace(ctxtTMclientcode.Text) &&
                !string.IsNullOrWhiteSpace(ctxtClientCode.Text))
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.ExProcTradingmemberMastCompleted += mProcMaster_ExProcTradingmemberMastCompleted;
                // The CRUD state is sent twice: once as its first letter inside the parameters
                // from Assign, and once in full as the second argument.
                mClient.ExProcTradingmemberMastAsync(Assign(), Convert.ToString(CurrCRUDState));
                IsLoading = true;
            }
        }

        /*------------------------------------------------------------*
         * Function Name :  btnBasic_DeleteClick                      *
         * Intension     :  Delete Data. Used To Delete Existing      *
         *                  Records                                   *
         *------------------------------------------------------------*/

        private void btnBasic_DeleteClick()
        {
            // Delete sends the record currently shown, through Assign, and the pager stays off
            // until the reload that follows success.
            if (_TradingMember != null && _TradingMember.Count > 0)
            {
                myPager.IsEnabled = false;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.ExProcTradingmemberMastCompleted += mProcMaster_ExProcTradingmemberMastCompleted;
                mClient.ExProcTradingmemberMastAsync(Assign(), Convert.ToString(CurrCRUDState));
                IsLoading = true;
            }
            else
            {
                MessageHelper.Show("Table does not contain any records for deletion", "Delete Problem");
            }
        }

        #endregion

        #region Service Methods

        /// <summary>
        /// Only detaches itself from the current add-on client; the option-history reply is not
        /// used in any other way.
        /// </summary>
        private void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        /// <summary>
        /// Handles both kinds of client lookup, told apart by the user state passed with the call:
        /// "LostFocus" checks a typed code, and "Serach" fills the search grid.
        /// </summary>
        private void mClient_getTraidingClientDetailsCompleted(object sender, getTraidingClientDetailsCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                mContainer = null;
                // The result is used only when the error check passes and the reply decompresses
                // into containers; otherwise nothing on screen changes.
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, out mContainer, true))
                {
                    _ClientList = DeCompressor.Execute<List<getClientlisttable>>(mContainer[0].ListItem);
                    if (Convert.ToString(e.UserState) == "LostFocus")
                    {
                        if (_ClientList != null && _ClientList.Count > 0)
                        {
                            // The name is taken from the first matching client row.
                            ctxtClientname.Text = _ClientList.FirstOrDefault().FIBSACCT;
                        }
                        else
                        {
                            // An unknown code clears the name and moves focus back to the client
                            // code field through the message helper.
                            ctxtClientname.Text = string.Empty;
                            MessageHelper.Show
                                      ("Client Code does not exist in the Client Master", "Client Code Problem", ctxtClientCode);
                            return;
                        }
                    }
                    else if (Convert.ToString(e.UserState) == "Serach")
                    {
                        // A copy of the client list is bound to the search grid, and the loading
                        // panel shown when the request started is hidden.
                        search.ItemsSource = _ClientList.ToList();
                        search.GridControl.ShowLoadingPanel = false;
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /*--------------------------------------------------------------*
         * Function Name :  mProcMaster_ExProcTradingmemberMastCompleted*
         * Intension     :  This Event Handler triggering when calling  *
         *                  Service For Saving or Deleting Data.        *
         *--------------------------------------------------------------*/
        private void mProcMaster_ExProcTradingmemberMastCompleted(object sender, ExProcTradingmemberMastCompletedEventArgs e)
        {
            // Runs after a save or delete; it detaches itself so that it runs once per call.
            try
            {
                IsLoading = false;
                mClient.ExProcTradingmemberMastCompleted -= mProcMaster_ExProcTradingmemberMastCompleted;
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    // The message is built from the state word, for example "Record Updated
                    // Successfully.".
                    MessageHelper.Show("Record " + CurrCRUDState + " Successfully.", "Trading Member Master", ccboExchange);

                    // After an update or delete the transaction is committed and all data is
                    // reloaded; after an insert the transaction is cancelled and add mode is
                    // entered again with empty fields, so the next record can be typed at once.
                    if (Convert.ToString(CurrCRUDState) != "Inserted")
                    {
                        btnBasic.CommitTransaction();
                        FillViewData();
                        CurrCRUDState = string.Empty;
                    }
                    else
                    {
                        btnBasic.CancelTransaction();
                        AddFunction();
                    }
                }
                else {
                    // On a server error the toolbar transaction is cancelled and focus goes back
                    // to the exchange field, leaving the typed values in place.
                    btnBasic.CancelTransaction();
                    ccboExchange.Focus();
                }
                IsLoading = false;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }


        /*-------------------------------------------------------------------*
         * Function Name :  mClient_getTradingmemberdetailsCompleted         *
         * Intension     :  This Event Handler triggering when calling       *
         *                  Service For Fetching Data from server.           *
         *-------------------------------------------------------------------*/

        private void mClient_getTradingmemberdetailsCompleted(object sender, getTradingmemberdetailsCompletedEventArgs e)
        {
            // Runs once per FillViewData; it always sets view mode first (pager on, key fields
            // read-only, client code off) before it looks at the result.
            try
            {
                myPager.IsEnabled = true;
                mClient.getTradingmemberdetailsCompleted -= mClient_getTradingmemberdetailsCompleted;

                AddEditBtn = 0;
                ccboExchange.IsReadOnly = ctxtTmemcode.IsReadOnly = ctxtTMclientcode.IsReadOnly = true;
                ctxtClientCode.IsEnabled = false;

                IsLoading = false;
                mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, out mContainer, true))
                {
                    // Applies the role information returned with the data to the toolbar buttons.
                    Helper.RoleButton(btnBasic, e.RoleButton);
                    // Container 0 holds trading members and container 1 holds exchanges.
                    _TradingMember = DeCompressor.Execute<List<GetTradingMember>>(mContainer[0].ListItem);
                    _Exchange = DeCompressor.Execute<List<getExchangemaster>>(mContainer[1].ListItem);
                    ln_RecNo = 1;
                    if (_TradingMember != null && _TradingMember.Count > 0)
                    {
                        // The pager is sized to the record count, for example 12 records give
                        // pages 1 to 12.
                        ln_MaxRecNo = _TradingMember.Count;
                        myPager.InitializePager(ln_MaxRecNo);
                        // The exchange combo is unbound in view mode so that its Text can show the
                        // exchange code of any record as free text.
                        ccboExchange.ItemsSource = null;
                        ccboExchange.DisplayMember = string.Empty;
                        ccboExchange.ValueMember = string.Empty;
                        // The first record is shown after each load.
                        ccboExchange.Text = _TradingMember.FirstOrDefault().Exchcode;
                        ctxtTmemcode.Text = _TradingMember.FirstOrDefault().Tmcode;
                        ctxtTMclientcode.Text = _TradingMember.FirstOrDefault().Tmclicode;
                        ctxtClientCode.Text = _TradingMember.FirstOrDefault().Clientcode;
                        ctxtClientname.Text = _TradingMember.FirstOrDefault().ClientName;
                    }
                    else
                    {
                        // With no records every field is cleared and the user is told that nothing
                        // was found.
                        ccboExchange.Text = ctxtTmemcode.Text = ctxtTMclientcode.Text = ctxtClientCode.Text = ctxtClientname.Text = string.Empty;
                        MessageHelper.Show("No Data Found", "No Data", btnBasic);
                        return;
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Grid And Text Box Event Calls

        /// <summary>
        /// Opens the same search window as the toolbar search, but without the option-history call;
        /// in add/edit mode it lists clients to pick from.
        /// </summary>
        private void ClientBtn_Click(object sender, RoutedEventArgs e)
        {
            search.RadioButtonChecked += search_RadioButtonChecked;
            SearchGridColumnGenerator();
            search.ShowDialog();
        }

        private void myPager_PagerIndexChanged(object sender, DataPagerPageIndexChangedEventArgs e)
        {
            // The pager index starts at 1 while the list starts at 0: page 3 shows
            // _TradingMember[2].
            ln_RecNo = e.NewValue - 1;
            FetchingRecord(ln_RecNo);
        }

        /*----------------------------------------------------------*
         * Event Name   :   mSearchBox_GridEnterClicked             *
         * Intension    :   To Bind Data from Browse Window to Add, *
         *                  Edit and Delete Mode.                   *
         *----------------------------------------------------------*/

        private void mSearchBox_GridEnterClicked(object sender, KeyEventArgs e)
        {
            // Enter and double-click both go to the same handler, which reads the focused row
            // itself.
            mSearchBox_GridDoubleClickHandler(mSearchBox.GridControl.View.FocusedRowHandle);
        }

        /*----------------------------------------------------------*
         * Event Name   :   mSearchBox_GridRowDoubleClicked         *
         * Intension    :   To Bind Data from Browse Window to Add, *
         *                  Edit and Delete Mode.                   *
         *----------------------------------------------------------*/


        private void mSearchBox_GridRowDoubleClicked(object sender, RowDoubleClickEventArgs e)
        {
            mSearchBox_GridDoubleClickHandler(mSearchBox.GridControl.View.FocusedRowHandle);
        }

        private void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            // Picking a record from the browse window is blocked while adding or editting, so
            // typed values are not overwritten.
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                MessageHelper.Show("Add Or Edit Mode On", "Mode On");
            }
            else
            {
                Dispatcher.BeginInvoke(new Action(() =>
                {
                    // Switches back to the first tab through the dispatcher, so the detail view is
                    // shown after the browse tab's own event handling has finished.
                    TabControl.SelectedIndex = 0;
                }));

                if (mSearchBox.GridControl.IsValidRowHandle(mSearchBox.GridControl.View.FocusedRowHandle))
                {
                    // Converts the grid row handle, which can differ from the list order after
                    // sorting or filtering, into the position in _TradingMember, then shows that
                    // record and moves the pager to it.
                    int nIndex = Convert.ToInt32(mSearchBox.GridControl.GetListIndexByRowHandle(mSearchBox.GridView.FocusedRowHandle));
                    FetchingRecord(nIndex);
                    ln_RecNo = nIndex;

                    myPager._CurrRec = ln_RecNo;
                    // The pager text is one-based, so list position 4 shows as 5.
                    myPager.TxtTop.Text = Convert.ToString(ln_RecNo + 1);
                }
            }
        }

        private void ctxtClientCode_LostFocus(object sender, RoutedEventArgs e)
        {
            // The lookup runs only in add/edit mode and only for a non-empty code; the reply is
            // handled under the "LostFocus" user state.
            if (AddEditBtn == 1)
            {
                if (ctxtClientCode.Text != string.Empty)
                {
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.getTraidingClientDetailsCompleted += new EventHandler<getTraidingClientDetailsCompletedEventArgs>(mClient_getTraidingClientDetailsCompleted);
                    // Single quotes in the typed code are doubled so the code stays one quoted
                    // value inside the filter text sent to the service.
                    mClient.getTraidingClientDetailsAsync("And oowncode='" + ctxtClientCode.Text.Replace("'", "''") + "'", "LostFocus");
                }
            }
        }

        private void search_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                // The grid is cleared before each filter so an old result never stays visible
                // while a new one loads.
                search.DataContext = null;
                search.ItemsSource = null;
                // The filter is the radio button's caption: "All", "0-9", a starting letter,
                // "Refresh" or "Confirm".
                string sel = ((System.Windows.Controls.RadioButton)sender).Content.ToString();
                string strMainstring = string.Empty;
                // In view mode the filters run on the loaded trading member list in memory, sorted
                // by exchange code.
                if (AddEditBtn == 0)
                {
                    if (sel != "Refresh" && sel != "Confirm")
                    {
                        if (sel == "All")
                        {
                            search.GridControl.ShowLoadingPanel = true;
                            if (_TradingMember.Count > 0)
                            {
                                search.ItemsSource = _TradingMember.OrderBy(x => x.Exchcode).ToList();
                                search.GridControl.ShowLoadingPanel = false;
                            }
                            else
                            {
                                search.ItemsSource = _TradingMember.ToList();
                                search.GridControl.ShowLoadingPanel = false;
                                MessageHelper.Show("No data found", "Data");
                                return;
                            }
                        }
                        else
                        {
                            List<GetTradingMember> lstUserTm;
                            search.GridControl.ShowLoadingPanel = true;
                            // "0-9" keeps rows whose TM client code begins with a digit; any other
                            // letter keeps rows whose TM client code starts with that text, for
                            // example "A" keeps "A100".
                            if (sel == "0-9")
                            {
                                lstUserTm = _TradingMember.Where(x => x.Tmclicode.Length > 0 && x.Tmclicode[0] >= '0' && x.Tmclicode[0] <= '9').OrderBy(x => x.Exchcode).ToList();
                            }
                            else
                            {
                                strMainstring = strMainstring + sel;
                                lstUserTm = _TradingMember.Where(x => x.Tmclicode.StartsWith(strMainstring)).OrderBy(x => x.Exchcode).ToList();
                            }
                            if (lstUserTm.Count > 0)
                            {
                                search.ItemsSource = lstUserTm;
                                search.GridControl.ShowLoadingPanel = false;
                            }
                            else
                            {
                                search.ItemsSource = lstUserTm;
                                search.GridControl.ShowLoadingPanel = false;
                                MessageHelper.Show("No data found", "Data");
                                return;
                            }
                        }
                    }
                    // Refresh shows the whole loaded list again, sorted by exchange code, the same
                    // as "All".
                    if (sel == "Refresh")
                    {
                        search.GridControl.ShowLoadingPanel = true;
                        if (_TradingMember.Count > 0)
                        {
                            search.ItemsSource = _TradingMember.OrderBy(x => x.Exchcode).ToList();
                            search.GridControl.ShowLoadingPanel = false;
                        }
                        else
                        {
                            search.ItemsSource = _TradingMember.ToList();
                            search.GridControl.ShowLoadingPanel = false;
                            MessageHelper.Show("No data found", "Data");
                            return;
                        }
                    }
                    
                }

                else if (AddEditBtn == 1)
                {
                    // In add/edit mode each filter becomes a server query for client master rows,
                    // and the reply fills the grid in mClient_getTraidingClientDetailsCompleted
                    // under the "Serach" user state.
                    mClient = ServiceFactory.CreateMasterClient();
                    if (sel != "Refresh" && sel != "Confirm")
                    {
                        // "All" sends no extra condition; "0-9" keeps names whose first character
                        // code is below 65 or above 90, that is, outside A to Z; a letter adds a
                        // LIKE condition on that starting letter.
                        if (sel == "All")
                            strMainstring = string.Empty;
                        else if (sel == "0-9")
                            strMainstring = " And (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90) ";
                        else
                            strMainstring = strMainstring + "And fibsacct like '" + sel + "%' ";
                        mClient.getTraidingClientDetailsCompleted += new EventHandler<getTraidingClientDetailsCompletedEventArgs>(mClient_getTraidingClientDetailsCompleted);
                        mClient.getTraidingClientDetailsAsync(strMainstring, "Serach");
                        search.GridControl.ShowLoadingPanel = true;
                    }
                    // Refresh sends an empty condition, because strMainstring is empty on this
                    // path, so all clients are fetched again; "Confirm" sends nothing.
                    if (sel == "Refresh")
                    {
                        mClient.getTraidingClientDetailsCompleted += new EventHandler<getTraidingClientDetailsCompletedEventArgs>(mClient_getTraidingClientDetailsCompleted);
                        mClient.getTraidingClientDetailsAsync(strMainstring, "Serach");
                        search.GridControl.ShowLoadingPanel = true;
                    }
                }


            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// SearchDone is detached and attached again so it stays attached exactly once, and
        /// RadioButtonChecked is removed because each opening attaches it anew. The window is
        /// hidden rather than closed so it can be reused.
        /// </summary>
        private void search_Closed(object sender, EventArgs e)
        {
            search.SearchDone -= search_SearchDone;
            search.RadioButtonChecked -= search_RadioButtonChecked;
            search.SearchDone += search_SearchDone;
            search.Hide();
            search.ItemsSource = string.Empty;
        }
        /// <summary>
        /// Applies the row picked in the search window when the search finishes with a result; the
        /// row type depends on AddEditBtn.
        /// </summary>
        private void search_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    if (AddEditBtn == 0)
                    {
                        GetTradingMember oSelected = search.GridControl.SelectedItem as GetTradingMember;

                        if (oSelected != null)
                        {
                            // The picked row is matched back to its list position by exchange, TM
                            // code, TM client code and client code, and that record is then shown
                            // and the pager moved to it.
                            var records = _TradingMember
                                .Select((value, index) => new { value, index })
                                .Where(k => k.value.Exchcode == oSelected.Exchcode &&
                                    k.value.Tmcode == oSelected.Tmcode && k.value.Tmclicode == oSelected.Tmclicode
                                    && k.value.Clientcode == oSelected.Clientcode)
                                    .FirstOrDefault();

                            FetchingRecord(records.index);
                            ln_RecNo = records.index;

                            myPager._CurrRec = ln_RecNo;
                            myPager.TxtTop.Text = Convert.ToString(ln_RecNo + 1);
                            // The window is hidden and unbound and the radio handler detached,
                            // ready for the next opening.
                            search.Hide();
                            search.ItemsSource = null;
                            search.DataContext = null;
                            completedWork = false;
                            search.RadioButtonChecked -= search_RadioButtonChecked;
                            return;
                        }
                    }

                    if (AddEditBtn == 1)
                    {
                        // In add/edit mode the picked client row fills the client code and the
                        // client name.
                        var records = search.GridControl.SelectedItem as getClientlisttable;
                        if (records != null)
                        {
                            ctxtClientCode.Text = records.OOWNCODE;
                            ctxtClientname.Text = records.FIBSACCT;
                            search.Hide();
                            search.ItemsSource = null;
                            search.DataContext = null;
                            completedWork = false;
                            search.RadioButtonChecked -= search_RadioButtonChecked;
                            return;
                        }
                    }
                }
            }

            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Account Master Child Window OnChange Events

        /// <summary>
        /// The space bar opens or closes the exchange drop-down.
        /// </summary>
        private void ccboSeriestag_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (ccboExchange.IsPopupOpen)
                {
                    ccboExchange.ClosePopup();
                }
                else
                {
                    ccboExchange.ShowPopup();
                }
            }
        }

        /// <summary>
        /// A read-only exchange combo is kept closed, so the exchange cannot be changed in view or
        /// edit mode.
        /// </summary>
        private void ccboExchange_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (ccboExchange.IsReadOnly)
            {
                ccboExchange.IsPopupOpen = false;
            }
            else
            {
                ccboExchange.IsPopupOpen = true;
            }
        }
        #endregion

        #region IDefault Details

        /*------------------------------------------------------------------*
         *  Function Name  :   GetTitle.                                    *
         *  Intension      :   This Returns the Winodw Title (Title Hint).  *
         * ------------------------------------------------------------------*/

        public string GetTitle()
        {
            // Returns the fixed title of the screen.
            return "Trading Member Master";
        }

        /// <summary>
        /// The exchange combo receives focus when the screen opens.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return ccboExchange;
            }
        }

        #endregion 

        #region IDisposable

        /*------------------------------------------------------------------*
         *  Function Name  :   Dispose Function.                            *
         *  Intension      :   This Function is used for releasing all     *
         *                     the Global Variable which are used in this  *
         *                     UserControl.                                * 
         * ------------------------------------------------------------------*/
        public void Dispose()
        {
            // Aborts the last master client and detaches all three completion handlers before
            // dropping the reference.
            if (mClient != null)
            {
                mClient.Abort();
                mClient.getTradingmemberdetailsCompleted -= mClient_getTradingmemberdetailsCompleted;
                mClient.getTraidingClientDetailsCompleted -= mClient_getTraidingClientDetailsCompleted;
                mClient.ExProcTradingmemberMastCompleted -= mProcMaster_ExProcTradingmemberMastCompleted;
                mClient = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }

            // Detaches the event handlers this control attached to its own fields and pager.
            ctxtClientCode.LostFocus -= ctxtClientCode_LostFocus;
            ccboExchange.PopupClosed -= ccboExchange_PopupOpened;
            ccboExchange.KeyDown -= ccboSeriestag_KeyDown;
            myPager.PagerIndexChanged-=myPager_PagerIndexChanged;

            // Detaches the search window's handlers so that its events no longer call into this
            // control.
            if (search != null)
            {
                search.Closed -= search_Closed;
                search.SearchDone -= search_SearchDone;
                search.RadioButtonChecked -= search_RadioButtonChecked;
                search = null;
            }
            if (mSearchBox != null)
            {
                mSearchBox.GridRowDoubleClicked -= mSearchBox_GridRowDoubleClicked;
                mSearchBox.GridEnterClicked -= mSearchBox_GridEnterClicked;
                mSearchBox = null;
            }
            // All lists, settings strings and control references are set to null; the control must
            // not be used after Dispose.
            _TradingMember = null;
            _ClientList = null;
            _Exchange = null;
            lstShortcutInfo = null;
            TMParam = null;

            mContainer = null;

            CurrCRUDState = null;

            lcFieldHeader = null;
            lcFieldName = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            sRepHdr = null;
            lcFieldname = null;
            lcColorStyle = null;
            lcStr = null;
            generateCol = null;

            ctxtClientCode = null;
            ctxtClientname = null;
            ctxtTMclientcode = null;
            ctxtTmemcode = null;
            this.DataContext = null;
            _CurrCRUDControl = null;
        }
        #endregion

    }
}
