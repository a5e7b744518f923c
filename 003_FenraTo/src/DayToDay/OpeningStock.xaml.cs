/*
 * Runs one of four modes chosen by an option string passed to the constructor. The opening-stock
 * mode edits a client's scrip rows (code, name, quantity and valuation) and saves them together
 * with the rows deleted since the last fetch. The other three modes look up an account and show
 * lists fetched from the utility service: receipt entry movement, payment movement and dividend
 * reconciliation. Toolbar functions bound in CrudNavigation call Refresh, Save or Import, and each
 * of these starts an async service call whose Completed handler fills the grid and switches
 * buttons on or off. Handlers share state through fields: param is Layoutroot's DataContext,
 * listgridscripdetails backs the grid, CheckingClCd remembers the last accepted client code, and
 * _XmlFileName carries a file name from a fetch to the later save.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Reflection;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Threading;
using AppControls;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using Microsoft.Win32;
using Model;
using FenraTo.AddonProxy;
using FenraTo.DayToDayProxy;
using FenraTo.LDErrorWriter;
using FenraTo.MainReport;
using FenraTo.MasterProxy;
using FenraTo.UtilityServiceProxy;

namespace FenraTo.DayToDay
{
    /// <summary>
    /// Interaction logic for OpeningStock.xaml
    /// </summary> 
    public partial class OpeningStock : BaseControl, IBaseControl
    {
        #region Initalization's

       /// <summary>
       /// Master service client, created again for each account search, scrip search, scrip-code
       /// check and account fetch; Dispose aborts whichever instance was created last.
       /// </summary>
       MasterServiceClient mClient = null;       
       /// <summary>
       /// Day-to-day service client for the role check, the opening-stock fetch or import, and the
       /// portfolio save; each of these calls creates a new instance.
       /// </summary>
       DayToDayServiceClient _proxy = null;
       /// <summary>
       /// Master service client used only in opening-stock mode, for the client search window and
       /// for looking up a typed client code.
       /// </summary>
       MasterServiceClient _ClientProxy = null;
       /// <summary>
       /// Utility service client for the receipt, payment and dividend fetches; the receipt paths
       /// reuse it when it already exists, and the other paths replace it.
       /// </summary>
       UtilityServiceClient _UtilityClient = null;
       /// <summary>
       /// Used only by the receipt-movement Save to record an option-history entry; no completion
       /// handler is attached to it.
       /// </summary>
       AddonServiceClient mOptionHistory = null;


       /// <summary>
       /// Collection bound to the grid in opening-stock mode; handlers index it by the grid's
       /// focused row handle, so row handles and list positions must stay in step.
       /// </summary>
       ObservableCollection<modOpeningStock> listgridscripdetails = new ObservableCollection<modOpeningStock>();
        /// <summary>
        /// Rows removed through DeleteRow, sent with every save; cleared when a fetch returns rows
        /// and after a successful save.
        /// </summary>
        ObservableCollection<modOpeningStock> listdeleteditems = new ObservableCollection<modOpeningStock>();

        /// <summary>
        /// Out target for DeCompressor.Execute in the search handlers; element 0's ListItem holds
        /// the payload that is unpacked into a typed list.
        /// </summary>
        private List<ListContainer> mListContainer = new System.Collections.Generic.List<ListContainer>();
        private List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Out target for DeCompressor.Execute in the fetch handlers; like mListContainer, only
        /// element 0 is read.
        /// </summary>
        private List<ListContainer> mContainer = new List<ListContainer>();
        /// <summary>
        /// listclients receives the client-code lookup result, and lstOpnType holds the two
        /// stock-category entries bound to cmbStockCtgy.
        /// </summary>
        List<CLDetMasterSC> listclients = new List<CLDetMasterSC>(); ComboBoxSource lstOpnType = new ComboBoxSource();


        /// <summary>
        /// Modal window for picking a client or account; grdColumnGenerate builds the columns of
        /// its grid, and also the main grid's columns in the account modes.
        /// </summary>
        LDSearchWindow ClientSearchwindow = new LDSearchWindow();
        SearchBox grdColumnGenerate = new SearchBox();

        /// <summary>
        /// mBrowseBox builds the three columns of mSearchBox, the modal window used to pick a scrip
        /// for the focused row.
        /// </summary>
        SearchBox mBrowseBox = new SearchBox();
        LDSearchWindow mSearchBox = new LDSearchWindow();

        /// <summary>
        /// Holds the focused grid row during Save so its code and name can be checked before the
        /// loop over all rows.
        /// </summary>
        modOpeningStock clempty = new modOpeningStock();

        List<paymentmov> paylist = new List<paymentmov>();
        PrintingCharges loPrintchg = null;
        List<getSearchData> listudsclients = new List<getSearchData>();

        /// <summary>
        /// CheckingClCd is the last client code accepted by a lookup or a search;
        /// txtclCode_Validate queries again only when the bound code differs from it.
        /// CheckingScripCd is compared in scripvalidcd.
        /// </summary>
        string CheckingClCd = string.Empty, CheckingScripCd = string.Empty;

        /// <summary>
        /// ListSearchComp holds scrip master rows from a search or a code check; ListSearchComp1
        /// holds the rows whose trimmed code equals the code being checked.
        /// </summary>
        List<GetCashCompanySearch> ListSearchComp = new List<GetCashCompanySearch>();
        List<GetCashCompanySearch> ListSearchComp1 = null;
        /// <summary>
        /// Flags returned by the role check; at least three entries are read, and each must be the
        /// string "true" to unlock the client code box.
        /// </summary>
        List<string> RolesList = new List<string>();


        List<DivRecoSC> lstDivReco = null;
        Uploader UploadVar = null;

        List<GetSetupAccountsSearch> ListSearchAcMst = null;
        List<GetSetupAccountsMaster> loSetupHeader = null;
        /// <summary>
        /// _OptionType selects the mode for every branch in the class; _XmlFileName is the file
        /// name returned by a payment or receipt fetch and must be non-empty before those modes can
        /// save.
        /// </summary>
        string _OptionType = string.Empty, _XmlFileName = string.Empty;
        OpenFileDialog objDialog = null;
        List<modRcptEntMvmt> lstRcdEntMv = null;

        /// <summary>
        /// tcSubString is a query fragment appended to the server's search; lcFilter is the caption
        /// of the radio button that was clicked, or a value derived from it.
        /// </summary>
        string tcSubString = string.Empty, lcFilter = string.Empty;
        string clcode = string.Empty, clname = string.Empty;
        /// <summary>
        /// Column specs handed to Generate, each a pipe-separated list holding one entry per
        /// column, in the same order as lcFieldName.
        /// </summary>
        string lcFieldHeader = string.Empty, lnColumnWidth = string.Empty, lcDataType = string.Empty;
        string lcFieldName = string.Empty, lcColumnVisible = string.Empty, lcColumnSummary = string.Empty;
        /// <summary>
        /// Code and name of the focused row, read by CreateRow before it decides whether a new row
        /// may be added.
        /// </summary>
        string SCRIPCODE = string.Empty, SCRIPNAME = string.Empty;

        ErrorWindow.Result msg;

        /// <summary>
        /// Row whose scrip code was just edited; it is captured before the async check so the reply
        /// writes the name into that row even if focus has moved on.
        /// </summary>
        int rowhandle;
        #endregion

        #region Constructor's

        /// <summary>
        /// Opening-stock mode without an option string: _OptionType is still empty while
        /// ShortCutBind and EnableButtons run. Because an empty string matches none of the excluded
        /// codes, the Import and Save shortcut rows are added and Addition is switched off with the
        /// other buttons.
        /// </summary>
        public OpeningStock()
        {            
            InitializeComponent();
            // The form's bindings read param through Layoutroot.DataContext, so it must be set
            // before any code writes param fields.
            param = new modOpeningStockparam();                 
            _CurrActionControl = btnbasic;
            txtclCode.IsEnabled = false;            
            // The toolbar functions are bound before buttons are enabled, so that any click
            // reaches Refresh, Save or Import.
            CrudNavigation();
            ShortCutBind();
            FillStockCategory();
            EnableButtons(false);
            this.Loaded += OpeningStock_Loaded;            
            // Starts the role check; the client code box stays disabled until the reply grants
            // access.
            StartOpeningStock();
            _OptionType = "brOpeningSto80";
            viewScripDetails.ReportCode = "895";                                
        }

        /// <summary>
        /// Configures the screen for the mode given by pOptionType. The two date-driven modes, 2738
        /// and 2766, share one setup path, and every other value takes the else path.
        /// </summary>
        public OpeningStock(string pOptionType)
        {
            // GetTabHeading runs before _OptionType is assigned; its 2738 and 2766 branches test
            // the field rather than the parameter, so in those modes the header set further down
            // applies.
            GetTabHeading(pOptionType);
            InitializeComponent();
            _OptionType = pOptionType;
            // Import is hidden in every mode built through this constructor, including opening
            // stock.
            btnbasic.ShowImport = false;
            if (_OptionType == "brPersonalAd2738" || _OptionType == "brDividendAl2766")
            {
                param = new modOpeningStockparam();
                _CurrActionControl = btnbasic;
                CrudNavigation();
                lbldtStart.Visibility = Visibility.Visible;
                ShortCutBind();
                // OptionConfiguration clears the grid's columns before GridColumnGenerator adds
                // the mode's own columns, so this order must be kept.
                OptionConfiguration();
                GridColumnGenerator();
                EnableButtons(false);
                this.Loaded += OpeningStock_Loaded;                                                          
                // Both date-driven modes get this header, dividend reconciliation included.
                TabHeader = "Payment Entry";
                if (_OptionType == "brDividendAl2766")
                {
                    viewScripDetails.ReportCode = "896";
                    // Dividend reconciliation is view-only: the date, code and name columns and
                    // the view itself cannot be edited, and Save is hidden; ShortCutBind has
                    // already left out the Save shortcut for this mode.
                    gdate.AllowEditing = gscripcd.AllowEditing = gscripname.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    viewScripDetails.AllowEditing = false;
                    btnbasic.ShowSave = false;
                }
            }
            else
            {
                // Taken by brOpeningSto80, brPersonalAd2707 and any other value. For opening
                // stock, OptionConfiguration and GridColumnGenerator match no branch, so Generate
                // receives empty specs and the grid keeps its XAML columns.
                GetTabHeading(pOptionType);
                InitializeComponent();
                _OptionType = pOptionType;
                param = new modOpeningStockparam();
                _CurrActionControl = btnbasic;
                CrudNavigation();
                ShortCutBind();
                OptionConfiguration();
                GridColumnGenerator();
                EnableButtons(false);
                this.Loaded += OpeningStock_Loaded;
                // Only opening-stock mode fills the category combo and starts the role check; for
                // 2707 the code box stays as the XAML leaves it.
                if (_OptionType == "brOpeningSto80")
                {
                    txtclCode.IsEnabled = false;
                    FillStockCategory();
                    StartOpeningStock();
                    TabHeader = "Opening Stock";
                }
                else if (_OptionType == "brPersonalAd2707") { TabHeader = "Receipt Entries Movement"; }  
            }                         
        }              

        /// <summary>
        /// Hooks the opening-stock grid handlers and asks the server for the user's opening-books
        /// role; the screen stays busy until the reply.
        /// </summary>
        private void StartOpeningStock()
        {
            // These grid handlers are attached only here, so scrip-code checks, the column-leave
            // checks and adding a row on Tab or Enter happen only in opening-stock mode.
            viewScripDetails.FocusedColumnChanged += viewScripDetails_FocusedColumnChanged;
            viewScripDetails.PreviewKeyPressed += viewScripDetails_PreviewKeyPressed;
            viewScripDetails.CellValueChanged += viewScripDetails_CellValueChanged;
            IsLoading = true;
            _proxy = ServiceFactory.CreateDayToDayClient();
            _proxy.CheckRoleOpeningBooksCompleted += new EventHandler<CheckRoleOpeningBooksCompletedEventArgs>(_proxy_CheckRoleOpeningBooksCompleted);
            _proxy.CheckRoleOpeningBooksAsync(null);
        }

        #endregion

        #region Property's

        /// <summary>
        /// Not backed by a field: the getter returns null when the DataContext is not a
        /// modOpeningStockparam, and assigning a new instance rebinds every field on the form,
        /// which the save reply relies on to clear the form.
        /// </summary>
        modOpeningStockparam param
        {
            get { return Layoutroot.DataContext as modOpeningStockparam; }
            set { Layoutroot.DataContext = value; }
        }
      
        #endregion

        #region AddRowItemEvent
        /// <summary>
        /// Context-menu Add: focuses the row that was right-clicked so CreateRow checks that row,
        /// then moves to the last row and the first column whether or not a row was added.
        /// </summary>
        private void addRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            try
            {
                // info.Row is null when the menu opens outside a data row; the focused row then
                // stays unchanged.
                if (viewScripDetails.GridMenu.MenuInfo is GridCellMenuInfo info && info.Row != null)
                    viewScripDetails.FocusedRowHandle = info.Row.RowHandle.Value;
                CreateRow();
                viewScripDetails.MoveLastRow();
                gridScripDetails.CurrentColumn = gridScripDetails.Columns[0];             
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }
        #endregion

        #region DeleteRowItemEvent
        /// <summary>
        /// Context-menu Delete: focuses the right-clicked row first so DeleteRow removes that row
        /// and not the previously focused one.
        /// </summary>
        private void deleteRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            try
            {                
                if (viewScripDetails.GridMenu.MenuInfo is GridCellMenuInfo info && info.Row != null)
                    viewScripDetails.FocusedRowHandle = info.Row.RowHandle.Value;
                DeleteRow();
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region OpeningStockEvents
        /// <summary>
        /// In opening-stock mode this selects the first item, "Stock-In-Trade"; in the other modes
        /// the combo is collapsed and has no items.
        /// </summary>
        private void OpeningStock_Loaded(object sender, RoutedEventArgs e)
        {
            cmbStockCtgy.SelectedIndex = 0;
        }
        #endregion

        #region ClientUds

        /// <summary>
        /// Opens the client or account search window.
        /// </summary>
        private void btnUDS_Click(object sender, RoutedEventArgs e)
        {
            ClientUDS();
        }

        /// <summary>
        /// Hides the window and detaches the radio-button and close handlers that ClientUDS
        /// attached; focus is queued through the dispatcher so it runs after the close has
        /// finished.
        /// </summary>
        private void ClientSearchwindow_Closed(object sender, EventArgs e)
        {
            try
            {
                ClientSearchwindow.Hide();
                ClientSearchwindow.RadioButtonChecked -= ClientSearchwindow_RadioButtonChecked;
                ClientSearchwindow.Closed -= ClientSearchwindow_Closed;
                this.Dispatcher.BeginInvoke(new Action(() =>
                {
                    txtclCode.Focus();
                }));
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Copies the chosen row into param. Account modes read GetSetupAccountsSearch fields and
        /// opening stock reads getSearchData fields, so the row type must match the mode that
        /// filled the grid.
        /// </summary>
        private void ClientSearchwindow_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    if (_OptionType == "brPersonalAd2707" || _OptionType == "brPersonalAd2738" || _OptionType == "brDividendAl2766")
                    {
                        var loRecord = ClientSearchwindow.GridControl.SelectedItem as GetSetupAccountsSearch;
                        // CheckingClCd is set to the picked code, so the LostFocus validation that
                        // follows finds no change and does not query again.
                        CheckingClCd = param.ClientCode = loRecord.OOWNCODE;
                        param.ClientName = loRecord.FIBSACCT;
                        param.BranchCode = loRecord.BRANCHCODE;
                    }
                    else
                    {
                        var loRecord = ClientSearchwindow.GridControl.SelectedItem as getSearchData;
                        CheckingClCd = param.ClientCode = loRecord.CCLIENTCODE;
                        param.ClientName = loRecord.CCLIENTNAME;
                        param.BranchCode = loRecord.CCOMMONBRANCHCODE;
                    }
                    // Addition applies only to opening stock; Refresh is enabled in every mode
                    // once a code is picked.
                    if (_OptionType == "brOpeningSto80") btnbasic.EnableButton(ButtonType.Addition, true);
                    btnbasic.EnableButton(ButtonType.Refresh, true);                    
                    ClientSearchwindow.Hide();
                    completedWork = false;                                                                              
                    return;
                }
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Turns the clicked radio button's caption into a server-side filter. Account modes build
        /// a query fragment; opening stock sends a name pattern to the client search.
        /// </summary>
        private void ClientSearchwindow_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                if (_OptionType == "brPersonalAd2707" || _OptionType == "brPersonalAd2738" || _OptionType =="brDividendAl2766")
                {
                    mClient = ServiceFactory.CreateMasterClient();
                    tcSubString = string.Empty;
                    ClientSearchwindow.GridControl.ShowLoadingPanel = true;
                    ClientSearchwindow.Title = "Account Search";
                    lcFilter = (sender as System.Windows.Controls.ContentControl).Content.ToString();
                    // In the account modes, Refresh and Confirm start no query.
                    if (lcFilter != "Refresh" && lcFilter != "Confirm")
                    {
                        // For example, "All" gives only the ordering; "0-9" keeps names whose
                        // first character has an ASCII code outside 65 to 90 (not A to Z); "D"
                        // gives "and Fibsacct like 'D%'" with any quote in the caption doubled.
                        if (lcFilter == "All") tcSubString = "  Order by Ldfibs.Fibsacct ";
                        else if (lcFilter == "0-9") tcSubString = "and (ascii(Substr(Fibsacct, 1,1)) < 65 or ascii(Substr(Fibsacct, 1,1)) > 90) Order by Ldfibs.Fibsacct ";
                        else tcSubString = "and Fibsacct like '" + lcFilter.Replace("'", "''") + "%'  Order by Ldfibs.Fibsacct ";
                        // A new mClient is created for every click, so each search attaches its
                        // handler to a fresh client, and the completion handler detaches it.
                        mClient.SearchSetupAccountMasterCompleted += new EventHandler<SearchSetupAccountMasterCompletedEventArgs>(mClient_SearchSetupAccountMasterCompleted);
                        mClient.SearchSetupAccountMasterAsync(string.Empty, tcSubString, "Button");
                    }
                }
                else
                {
                    // The += here and the -= at the end cancel out, so the window keeps the one
                    // subscription that ClientUDS made.
                    lcFilter = (sender as System.Windows.Controls.ContentControl).Content.ToString();
                    ClientSearchwindow.RadioButtonChecked += new EventHandler(ClientSearchwindow_RadioButtonChecked);
                    ClientColumnGenerator();
                    // "All" is sent as "Refresh", "0-9" is sent unchanged, and any other caption
                    // gets "%" appended, so "D" is sent as "D%".
                    if (lcFilter == "All")
                    {
                        lcFilter = "Refresh";
                    }
                    else if (lcFilter == "0-9")
                    {
                        lcFilter = "0-9";
                    }
                    else { lcFilter = lcFilter + "%"; }
                    _ClientProxy = ServiceFactory.CreateMasterClient();
                    ClientSearchwindow.GridControl.ShowLoadingPanel = true;
                    _ClientProxy.getSearchClientCompleted += new EventHandler<getSearchClientCompletedEventArgs>(_ClientProxy_getSearchClientCompleted);
                    _ClientProxy.getSearchClientAsync(lcFilter, "");
                    ClientSearchwindow.RadioButtonChecked -= ClientSearchwindow_RadioButtonChecked;
                }                
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Runs on focus loss only, and not while the screen is closing. A blank code clears
        /// CheckingClCd so the next code entered is always looked up. A code equal to CheckingClCd
        /// does nothing, and a changed code starts a lookup.
        /// </summary>
        private void txtclCode_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            try
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus && !isClosing)
                {
                    if (string.IsNullOrWhiteSpace(param.ClientCode))
                    {
                        CheckingClCd = string.Empty;
                        MessageHelper.Show("Enter Client Code", "Client Code Problem", txtclCode);
                        return;
                    }

                    if (CheckingClCd != param.ClientCode)
                    {
                        // Account modes fetch the account by code as a quick search; opening stock
                        // looks the client up in the client master.
                        if (_OptionType == "brPersonalAd2707" || _OptionType == "brPersonalAd2738" || _OptionType == "brDividendAl2766") FetchingFARecord(0, true, param.ClientCode, true);
                        else
                        {
                            IsLoading = true;
                            _ClientProxy = ServiceFactory.CreateMasterClient();
                            _ClientProxy.getClientSearchbyClientCodeCompleted += new EventHandler<getClientSearchbyClientCodeCompletedEventArgs>(_ClientProxy_getClientSearchbyClientCodeCompleted);
                            _ClientProxy.getClientSearchbyClientCodeAsync(param.ClientCode, _OptionType);
                        }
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

        #region ScripUDS

        /// <summary>
        /// Builds the scrip search filter from the clicked caption: "All" adds no condition, "0-9"
        /// keeps names not starting with A to Z, and "T" adds " and Company.Fibsacct like 'T%' "
        /// with quotes doubled.
        /// </summary>
        private void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            mClient = ServiceFactory.CreateMasterClient();
            tcSubString = string.Empty;
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            lcFilter = (sender as System.Windows.Controls.ContentControl).Content.ToString();
            // Refresh and Confirm start no query.
            if (lcFilter != "Refresh" && lcFilter != "Confirm")
            {
                if (lcFilter == "All")  tcSubString = string.Empty; 
                else if (lcFilter == "0-9") tcSubString = " and (ascii(Substr(Company.Fibsacct, 1,1)) < 65 or ascii(Substr(Company.Fibsacct, 1,1)) > 90)";
                else tcSubString = " and Company.Fibsacct like '" + lcFilter.Replace("'", "''") + "%' ";
                mSearchBox.GridControl.ShowLoadingPanel = true;
                mClient.SearchCashCompanyMasterCompleted += new EventHandler<FenraTo.MasterProxy.SearchCashCompanyMasterCompletedEventArgs>(mClient_SearchCashCompanyMasterCompleted);
                mClient.SearchCashCompanyMasterAsync("", tcSubString, "Button");
                mSearchBox.RadioButtonChecked -= mSearchBox_RadioButtonChecked;
            }            
        }

        /// <summary>
        /// Hides the window, detaches its handlers, and puts the editor on the grid column at index
        /// 3 of the focused row.
        /// </summary>
        private void mSearchBox_Closed(object sender, EventArgs e)
        {            
            mSearchBox.Hide();
            mSearchBox.RadioButtonChecked -= mSearchBox_RadioButtonChecked;
            mSearchBox.Closed -= mSearchBox_Closed;
            gridScripDetails.CurrentColumn = gridScripDetails.Columns[3];
            gridScripDetails.View.ShowEditor();                        
        }

        private void gescrip_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            ScripUDS();
        }

        /// <summary>
        /// Writes the chosen scrip's code and name into the focused row. Setting CSCRIPCODE raises
        /// CellValueChanged, which runs scripvalidcd on the new code when that handler is attached.
        /// </summary>
        private void mSearchBox_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    var loRecord = mSearchBox.GridControl.SelectedItem as GetCashCompanySearch;                    
                    gridScripDetails.SetCellValue(gridScripDetails.View.FocusedRowHandle, "CSCRIPCODE", loRecord.COMPANYCODE);
                    gridScripDetails.SetCellValue(gridScripDetails.View.FocusedRowHandle, "CSCRIPNAME", loRecord.TELNOFEN);                   
                    mSearchBox.Hide();
                    completedWork = false;
                    mSearchBox.RadioButtonChecked -= mSearchBox_RadioButtonChecked;                   
                    return;
                }
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }
        #endregion       

        #region ViewScripDetailsEvents
        /// <summary>
        /// The Delete key goes through DeleteRow, which asks for confirmation first.
        /// </summary>
        private void viewScripDetails_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Delete) DeleteRow();
        }

        /// <summary>
        /// Reacts only to scrip-code edits. Both grid handlers are detached so the name and column
        /// changes made by scripvalidcd do not fire them again; scripvalidcd attaches them again
        /// when it finishes.
        /// </summary>
        private void viewScripDetails_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {            
            if (e.Column.FieldName == "CSCRIPCODE")
            {
                viewScripDetails.CellValueChanged -= viewScripDetails_CellValueChanged;
                viewScripDetails.FocusedColumnChanged -= viewScripDetails_FocusedColumnChanged;
                rowhandle = gridScripDetails.View.FocusedRowHandle;
                scripvalidcd(listgridscripdetails[gridScripDetails.View.FocusedRowHandle].CSCRIPCODE);
            }
        }

        /// <summary>
        /// Checks the column being left. This handler detaches itself while it runs, so focus moves
        /// caused by its message boxes do not call it again, and it attaches itself again at the
        /// end.
        /// </summary>
        private void viewScripDetails_FocusedColumnChanged(object sender, FocusedColumnChangedEventArgs e)
        {
            viewScripDetails.FocusedColumnChanged -= viewScripDetails_FocusedColumnChanged;
            // Leaving the scrip code with no name yet runs the lookup; a blank code also clears
            // the name and reports the error.
            if (e.OldColumn.FieldName == "CSCRIPCODE" && e.Source.FocusedRowData.Row != null)
            {
                if (string.IsNullOrWhiteSpace(listgridscripdetails[gridScripDetails.View.FocusedRowHandle].CSCRIPNAME))
                    scripvalidcd(listgridscripdetails[gridScripDetails.View.FocusedRowHandle].CSCRIPCODE.ToString());
                if (string.IsNullOrWhiteSpace(listgridscripdetails[gridScripDetails.View.FocusedRowHandle].CSCRIPCODE))
                {
                    listgridscripdetails[gridScripDetails.View.FocusedRowHandle].CSCRIPNAME = string.Empty;
                    MessageHelper.Show("Company Code can not be left Empty", "No Scrip Code", gridScripDetails, gridScripDetails.Columns["CSCRIPCODE"]);
                }                
            }
            else if (e.OldColumn.FieldName == "NQUANTITY" && e.Source.FocusedRowData.Row != null && e.NewColumn.FieldName != "DOPDATE")
            {
                // A null quantity fails too, because a lifted comparison with null is false: 0 and
                // null show the message, 5 does not. Moving to DOPDATE skips the check.
                if (!(listgridscripdetails[gridScripDetails.View.FocusedRowHandle].NQUANTITY > 0 && listgridscripdetails[gridScripDetails.View.FocusedRowHandle].NQUANTITY != null))
                    MessageHelper.Show("Opening Quantity cannot be less than or equal to Zero", "Quantity Problem", gridScripDetails, gridScripDetails.Columns["NQUANTITY"]);
            }
            else if (e.OldColumn.FieldName == "NVALUATION" && e.Source.FocusedRowData.Row != null && e.NewColumn.FieldName != "DOPDATE" && e.NewColumn.FieldName != "NQUANTITY")
            {
                // 0 passes; -1 and null fail. Moving back to DOPDATE or NQUANTITY skips the check,
                // so it runs only when moving forward.
                if (!(listgridscripdetails[gridScripDetails.View.FocusedRowHandle].NVALUATION >= 0 && listgridscripdetails[gridScripDetails.View.FocusedRowHandle].NVALUATION != null))
                    MessageHelper.Show("Portfolio Opening Stock Valuation cannot be less than Zero", "Opening Stock Problem", gridScripDetails, gridScripDetails.Columns["NVALUATION"]);
            }
            viewScripDetails.FocusedColumnChanged += viewScripDetails_FocusedColumnChanged;
        }

        /// <summary>
        /// Adds a row when Tab or Enter is pressed at the end of the last row and the view has no
        /// validation error, then opens the editor on that row's DOPDATE column.
        /// </summary>
        private void viewScripDetails_PreviewKeyPressed(object sender, AppControls.PreviewKeyPressedArgs e)
        {
            var view = sender as EvraNex;
            var grid = view.Grid;
            if (ShouldCreateNewRow(grid, view, e.KeyEventArgs) && view.ValidationError == null)
            {
                CreateRow();
                view.MoveLastRow();
                grid.CurrentColumn = grid.Columns["DOPDATE"];
                grid.View.ShowEditor();
            }
        }

       
        #endregion

        #region Methods

        /// <summary>
        /// Two fixed categories, with values "1" and "2"; the combo shows DisplayMember and binds
        /// CValueMember.
        /// </summary>
        private void FillStockCategory()
        {
            lstOpnType.Add(new ComboBoxData() { DisplayMember = "Stock-In-Trade", CValueMember = "1" });
            lstOpnType.Add(new ComboBoxData() { DisplayMember = "Investment", CValueMember = "2" });
            cmbStockCtgy.DisplayMember = "DisplayMember";
            cmbStockCtgy.ValueMember = "CValueMember";                      
            cmbStockCtgy.ItemsSource = lstOpnType;
        }

        /// <summary>
        /// Refresh and Save follow the flag in every mode; Addition follows it only in modes other
        /// than the three account modes.
        /// </summary>
        void EnableButtons(Boolean IsTrue)
        {
            btnbasic.EnableButton(ButtonType.Refresh, IsTrue);
            btnbasic.EnableButton(ButtonType.Save, IsTrue);
            if (_OptionType != "brPersonalAd2738" && _OptionType != "brPersonalAd2707" && _OptionType != "brDividendAl2766") btnbasic.EnableButton(ButtonType.Addition, IsTrue);                        
        }

        /// <summary>
        /// The shortcut rows depend on _OptionType when this is called: Import is left out for the
        /// account modes, and Save only for dividend reconciliation.
        /// </summary>
        private void ShortCutBind()
        {            
            if (_OptionType != "brPersonalAd2738" && _OptionType != "brPersonalAd2707" && _OptionType != "brDividendAl2766") lstShortcutInfo.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" }); 
            if (_OptionType != "brDividendAl2766") lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "PORTOPEN" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Copy ", STr2 = "Alt + C", STr3 = "Copy Multiple Rows" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Capture Text ", STr2 = "Shift + C", STr3 = "Capture Text on Grid" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Paste ", STr2 = "Alt + V", STr3 = "Paste on Clipboard" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }

        /// <summary>
        /// Each function returns true as soon as its async work has started, whatever that work
        /// later returns.
        /// </summary>
        void CrudNavigation()
        {          
            btnbasic.RefreshFunc = () => { Refresh(); return true; };
            btnbasic.InfoFunc = () => { InfoClick(); return true; };            
            btnbasic.SaveFunc = () => { Save(); return true; };
            btnbasic.ImportFunc = () => { Import(); return true; };                                                           
        }

        /// <summary>
        /// Needs a client code. Each mode then fetches its own data: receipts by code, payments and
        /// dividends by code and date, and opening stock by sending all of param.
        /// </summary>
        void Refresh()
        {
            if (string.IsNullOrWhiteSpace(param.ClientCode))
            {
                MessageHelper.Show("Enter Client Code", "Client Code Problem", txtclCode);
            }
            else
            {
                IsLoading = true;
                if (_OptionType == "brPersonalAd2707")
                {
                    // Clearing _XmlFileName means Save cannot use the previous fetch's file before
                    // the new reply sets it again.
                    gridScripDetails.ItemsSource = null;
                    _XmlFileName = string.Empty;
                    if (_UtilityClient == null) _UtilityClient = ServiceFactory.CreateUtilityServiceClient();
                    _UtilityClient.getReceiptEntryMovementCompleted += new EventHandler<getReceiptEntryMovementCompletedEventArgs>(_UtilityClient_getReceiptEntryMovementCompleted);
                    _UtilityClient.getReceiptEntryMovementAsync(txtclCode.Text);
                }
                else if (_OptionType == "brPersonalAd2738")
                {
                    gridScripDetails.ItemsSource = null;
                    _XmlFileName = string.Empty;
                    _UtilityClient = ServiceFactory.CreateUtilityServiceClient();
                    _UtilityClient.getpaymentrecptCompleted += new EventHandler<getpaymentrecptCompletedEventArgs>(_UtilityClient_getpaymentrecptCompleted);
                    _UtilityClient.getpaymentrecptAsync(txtclCode.Text, dtStart.DateTime);
                }
                else if (_OptionType == "brDividendAl2766")
                {
                    gridScripDetails.ItemsSource = null;
                    _UtilityClient = ServiceFactory.CreateUtilityServiceClient();
                    _UtilityClient.getDividendRecoCompleted += new EventHandler<getDividendRecoCompletedEventArgs>(_UtilityClient_getDividendRecoCompleted);
                    _UtilityClient.getDividendRecoAsync(txtclCode.Text, dtStart.DateTime);
                }
                else
                {
                    // OptionClicked tells the shared opening-stock service call whether it is a
                    // plain refresh or an import of an uploaded file.
                    param.OptionClicked = "Refresh";
                    _proxy = ServiceFactory.CreateDayToDayClient();
                    _proxy.getOpeningStockdetailsCompleted += new EventHandler<getOpeningStockdetailsCompletedEventArgs>(_proxy_getOpeningStockdetailsCompleted);
                    _proxy.getOpeningStockdetailsAsync(param);
                }
              
            }
        }

        /// <summary>
        /// Asks first, then shows the grid's loading panel while the file is picked. The whole file
        /// is read into memory and handed to Uploader; the upload handlers take over from there.
        /// </summary>
        void Import()
        {         
            if (MessageHelper.Show("Would you like to Import File?", "File Import", vButtonType: AppControls.MsgBoxBtnType.YesNo) == AppControls.ErrorWindow.Result.Yes)
            {
                gridScripDetails.ShowLoadingPanel = true;
                objDialog = new OpenFileDialog();
                objDialog.Filter = "(*.*)|*.*";
                objDialog.Multiselect = false;
                if (objDialog.ShowDialog() == true)
                {
                    byte[] buffer = File.ReadAllBytes(objDialog.FileName);
                    UploadVar = new Uploader(objDialog.FileName, buffer);
                    UploadVar.UploadError += new System.EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(UploadVar_UploadError);
                    UploadVar.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(UploadVar_FileUploadCompleted);
                    UploadVar.StartUpload();
                }
                else
                {
                    // Cancelling the dialog hides the panel again, because no upload handler will
                    // run to hide it.
                    gridScripDetails.ShowLoadingPanel = false;
                    MessageHelper.Show("No Download File Selected by You", "Download File Selection");
                }
            }
            
        }

        /// <summary>
        /// Passes the uploaded file's name in param.filename and runs the same fetch as Refresh but
        /// with OptionClicked "Import"; the grid is filled by the same completion handler.
        /// </summary>
        void UploadVar_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            gridScripDetails.ShowLoadingPanel = false;           
            _proxy = ServiceFactory.CreateDayToDayClient();
            param.filename = e.ItemInfo.Name;
            IsLoading = true;
            param.OptionClicked = "Import";
            _proxy.getOpeningStockdetailsCompleted += new EventHandler<getOpeningStockdetailsCompletedEventArgs>(_proxy_getOpeningStockdetailsCompleted);
            _proxy.getOpeningStockdetailsAsync(param);
        }

        void UploadVar_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            gridScripDetails.ShowLoadingPanel = false;
            // This -= removes the handler even though it uses a new delegate, because delegates
            // with the same target and method compare as equal.
            UploadVar.UploadError -= new System.EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(UploadVar_UploadError);
            MyMessageHelper.ShowError(e.Message);
        }

        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Takes one of three paths. Receipt movement sends the file name from the last fetch;
        /// payment movement opens a new tab on that file; opening stock checks every row and then
        /// sends the rows and the deleted rows.
        /// </summary>
        void Save()
        {
            if (_OptionType == "brPersonalAd2707")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // The history entry is recorded on every Save click, before the check that there
                // is anything to save.
                mOptionHistory.OptionHistoryAsync("Personal Addon II", "Payment Entries Movement - Save Click", 2707);
                if (gridScripDetails.ItemsSource != null && (gridScripDetails.ItemsSource as List<modRcptEntMvmt>).Count > 0 && string.IsNullOrWhiteSpace(_XmlFileName) == false)
                {
                    if (_UtilityClient == null) _UtilityClient = ServiceFactory.CreateUtilityServiceClient();
                    _UtilityClient.setReceiptEntryMovementCompleted += new EventHandler<setReceiptEntryMovementCompletedEventArgs>(_UtilityClient_setReceiptEntryMovementCompleted);
                    _UtilityClient.setReceiptEntryMovementAsync(_XmlFileName, txtclCode.Text);
                }
            }
            else if (_OptionType == "brPersonalAd2738")
            {
                if (gridScripDetails.ItemsSource != null && (gridScripDetails.ItemsSource as List<paymentmov>).Count > 0 && string.IsNullOrWhiteSpace(_XmlFileName) == false)
                {
                    // Nothing is sent here; the payment file from the fetch is handed to a new
                    // PrintingCharges tab.
                    loPrintchg = new PrintingCharges(_OptionType);
                    loPrintchg.lcPaymentxmlfile = _XmlFileName;
                    AddTabItem(loPrintchg, "Jv Import");
                }
            }
            else
            {
                // While the view has a validation error, Save does nothing and shows no message.
                if (viewScripDetails.HasValidationError == false)
                {
                    if (viewScripDetails.FocusedRow != null)
                    {
                        // The focused row is checked first, since it may hold an edit that the
                        // loop below reads only through the grid.
                        clempty = viewScripDetails.FocusedRow as modOpeningStock;
                        if (string.IsNullOrWhiteSpace(clempty.CSCRIPCODE) || string.IsNullOrWhiteSpace(clempty.CSCRIPNAME))
                        {
                            MessageHelper.Show("Scrip Code cannot be left empty", "No Scrip Code",
                            gridScripDetails, gridScripDetails.Columns["CSCRIPCODE"]);
                            return;
                        }
                    }
                    // Walks visible row handles from 0 to VisibleRowCount - 1, focusing each row
                    // so that a message points at the row that failed; the first failure stops the
                    // save.
                    for (int i = 0; i < gridScripDetails.VisibleRowCount; i++)
                    {
                        clcode = (string)gridScripDetails.GetCellValue(i, "CSCRIPCODE");
                        clname = (string)gridScripDetails.GetCellValue(i, "CSCRIPNAME");
                        double? nQty = (double?)gridScripDetails.GetCellValue(i, "NQUANTITY");
                        double? nValuation = (double?)gridScripDetails.GetCellValue(i, "NVALUATION");
                        viewScripDetails.FocusedRowHandle = i;
                        if (string.IsNullOrWhiteSpace(clcode) || string.IsNullOrWhiteSpace(clname))
                        {
                            MessageHelper.Show("Scrip Code/Name cannot be left empty", "No Scrip Code",
                            gridScripDetails, gridScripDetails.Columns["CSCRIPCODE"]);
                            return;
                        }
                        // As in the column check, a null quantity counts as a failure.
                        if (!(nQty > 0 && nQty != null))
                        {
                            MessageHelper.Show("Opening Quantity cannot be less than or equal to Zero", "Quantity Problem",
                            gridScripDetails, gridScripDetails.Columns["NQUANTITY"]);
                            return;
                        }
                        if (!(nValuation >= 0 && nValuation != null))
                        {
                            MessageHelper.Show("Portfolio Opening Stock Valuation cannot be less than Zero", "Opening Stock Problem",
                            gridScripDetails, gridScripDetails.Columns["NVALUATION"]);
                            return;
                        }                        
                    }
                    // Title is inherited from the base control and names the screen in the
                    // question.
                    msg = MessageHelper.Show(string.Format("Would you like to Save {0} Details?", Title), "Save", vButtonType: AppControls.MsgBoxBtnType.YesNo);
                    if (msg == ErrorWindow.Result.Yes)
                    {
                        IsLoading = true;
                        _proxy = ServiceFactory.CreateDayToDayClient();
                        _proxy.savePortfolioCompleted += new EventHandler<savePortfolioCompletedEventArgs>(_proxy_savePortfolioCompleted);
                        // Sends copies of both lists together with param; the deleted rows go
                        // first, as the service call's argument order requires.
                        _proxy.savePortfolioAsync(listdeleteditems.ToList(), listgridscripdetails.ToList(), param);
                    }
                }
            }
        }
        #endregion

        #region ClientUDSMethods


        /// <summary>
        /// Builds the search window's columns. The account modes get five account columns; opening
        /// stock gets eight client columns. Each spec string holds exactly that many pipe-separated
        /// entries, so "Account Code" pairs with OOWNCODE and width 100.
        /// </summary>
        void ClientColumnGenerator()
        {
            try
            {
                lcFieldHeader = string.Empty;
                lnColumnWidth = string.Empty;
                lcDataType = string.Empty;
                lcFieldName = string.Empty;
                lcColumnVisible = string.Empty;
                lcColumnSummary = string.Empty;
                if (_OptionType == "brPersonalAd2707" || _OptionType == "brPersonalAd2738" || _OptionType == "brDividendAl2766")
                {
                    mSearchBox.Columns.Clear();                                      
                    mSearchBox.Title = "Account Search";
                    lcFieldHeader = "Account Code|Account Name|Account Type|Terminal Code|Branch Code";
                    lcFieldName = "OOWNCODE|FIBSACCT|ACCTTYPE|TERMINALCODE|BRANCHCODE";
                    lcColumnVisible = "Y|Y|Y|Y|Y";
                    lnColumnWidth = "100|250|150|120|100";
                    lcDataType = "C|C|C|C|C";
                    lcColumnSummary = "N|N|N|N|N";
                }
                else
                {                                       
                    lcFieldHeader = "Client Code|Client Name|Branch Code|Term Code|A/C Open Date|PAN Number|E-Mail|Mobile #";
                    lnColumnWidth = "80|250|120|120|120|180|180|150";
                    lcDataType = "C|C|C|C|C|C|C|C";
                    lcFieldName = "CCLIENTCODE|CCLIENTNAME|CCOMMONBRANCHCODE|CTERMINALID|DACCOUNTOPENDON|CPANNUMBER|CEMAILADDRESS|CMOBILENUMBER";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N";
                }                
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, ClientSearchwindow.GridControl);               
                
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Attaches the three window handlers each time the window opens and then shows it modally;
        /// the Closed handler later detaches the radio-button and close handlers.
        /// </summary>
        void ClientUDS()
        {  
            ClientSearchwindow.RadioButtonChecked += new EventHandler(ClientSearchwindow_RadioButtonChecked);
            ClientSearchwindow.SearchDone += ClientSearchwindow_SearchDone;
            ClientSearchwindow.Closed += ClientSearchwindow_Closed;
            ClientColumnGenerator();
            ClientSearchwindow.Title = "Search Window";
            ClientSearchwindow.ShowDialog();
        }
        #endregion

        #region ScripUDSMethods

        /// <summary>
        /// Three scrip columns, built into mSearchBox's grid.
        /// </summary>
        public void ScripColumnGenerator()
        {
            try
            {
                mSearchBox.Columns.Clear();
                mSearchBox.Title = "Range Search Window";
                lcFieldHeader = "Company Code|Company Name|Demat";
                lcFieldName = "COMPANYCODE|TELNOFEN|COMPULSORYDEMAT";
                lcColumnVisible = "Y|Y|Y";
                lnColumnWidth = "100|250|80";
                lcDataType = "C|C|C";
                lcColumnSummary = "N|N|N";                    
                mBrowseBox.Generate(lcFieldHeader, lcFieldName, lcColumnVisible , lnColumnWidth, lcDataType, lcColumnSummary, mSearchBox.GridControl);
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// The title set here replaces the "Range Search Window" title that ScripColumnGenerator
        /// has just set.
        /// </summary>
        void ScripUDS()
        {          
             ScripColumnGenerator();
             mSearchBox.ItemsSource = null;
             mSearchBox.Title = "Account Search";
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.Closed += new EventHandler(mSearchBox_Closed);
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.ShowDialog();            
        }

        /// <summary>
        /// Looks up the name for a scrip code typed in the grid. The filter doubles quotes, so AB'C
        /// becomes " and Oowncode = 'AB''C' ". A blank code only clears the name and attaches the
        /// grid handlers again. CheckingScripCd is only ever set to empty in this class, so every
        /// non-blank code is looked up.
        /// </summary>
        void scripvalidcd(string scrpcode)
        {           
            mClient = ServiceFactory.CreateMasterClient();
            tcSubString = string.Empty;
            tcSubString = " and Oowncode = '" + (scrpcode ?? string.Empty).Replace("'", "''") + "' ";
            if (string.IsNullOrWhiteSpace(scrpcode))
            {
                listgridscripdetails[rowhandle].CSCRIPNAME = string.Empty;
                viewScripDetails.CellValueChanged += viewScripDetails_CellValueChanged;
                viewScripDetails.FocusedColumnChanged += viewScripDetails_FocusedColumnChanged;
            }
            else if (CheckingScripCd != scrpcode)
            {
                // The reply handler is a new lambda attached to the fresh mClient. When rows come
                // back, the first exact trimmed-code match supplies the name and the editor moves
                // on; with no rows, the name is cleared and a message is shown.
                mClient.SearchCashCompanyMasterCompleted += new EventHandler<FenraTo.MasterProxy.SearchCashCompanyMasterCompletedEventArgs>
                    ((src, eE) =>
                    {                        
                        IsLoading = false;
                        if (DeCompressor.ErrorHandle(eE.Error) && DeCompressor.Execute(eE.Result, out mListContainer, true))
                        {
                            ListSearchComp = DeCompressor.Execute<List<GetCashCompanySearch>>(mListContainer[0].ListItem);
                            gridScripDetails.View.FocusedRowHandle = rowhandle;
                            if (ListSearchComp.Count > 0)
                            {
                                ListSearchComp1 = new List<GetCashCompanySearch>();
                                ListSearchComp1 = ListSearchComp.Where(item => item.COMPANYCODE.Trim() == scrpcode.Trim()).ToList();
                                gridScripDetails.SetCellValue(rowhandle, "CSCRIPNAME", ListSearchComp1[0].TELNOFEN);
                                gridScripDetails.CurrentColumn = gridScripDetails.Columns[3];
                                gridScripDetails.View.ShowEditor();
                            }
                            else
                            {
                                // This branch returns early, so it attaches the grid handlers
                                // again itself before showing the message.
                                viewScripDetails.CellValueChanged += viewScripDetails_CellValueChanged;
                                viewScripDetails.FocusedColumnChanged += viewScripDetails_FocusedColumnChanged;
                                gridScripDetails.SetCellValue(rowhandle,"CSCRIPNAME", string.Empty);
                                MessageHelper.Show("Company Code Does Not Exist in the Scrip Master", "No Data", gridScripDetails, gridScripDetails.Columns["CSCRIPCODE"]);
                                return;
                            }
                        }                        
                        // Reached on success and when the call fails, so the handlers detached in
                        // viewScripDetails_CellValueChanged are always attached again.
                        viewScripDetails.CellValueChanged += viewScripDetails_CellValueChanged;
                        viewScripDetails.FocusedColumnChanged += viewScripDetails_FocusedColumnChanged;
                    });
                IsLoading = true;
                mClient.SearchCashCompanyMasterAsync("", tcSubString, "Button");
            }
        }     
        #endregion

        #region ViewScripDetailsMethods
        /// <summary>
        /// Tab adds a row only from the last visible column of the last row; Enter does so from any
        /// of the last three visible columns. With five visible columns, Tab needs VisibleIndex 4,
        /// while Enter accepts 2, 3 or 4.
        /// </summary>
        bool ShouldCreateNewRow(GridControl grid, TableView view, KeyEventArgs e)
        {
            if (e.Key == Key.Tab) return view.FocusedRowHandle == grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible && grid.CurrentColumn.VisibleIndex == view.VisibleColumns.Count - 1;
            else if (e.Key == Key.Return) return view.FocusedRowHandle == grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible && grid.CurrentColumn.VisibleIndex >= view.VisibleColumns.Count - 3;
            else return false;
        }
        /// <summary>
        /// Checks the focused row's code, name, quantity and valuation, and appends a new row only
        /// if all four pass, so a new row can only follow a complete one.
        /// </summary>
        void CreateRow()
        {
             SCRIPCODE = (string)gridScripDetails.GetCellValue(viewScripDetails.FocusedRowHandle, "CSCRIPCODE");
             SCRIPNAME = (string)gridScripDetails.GetCellValue(viewScripDetails.FocusedRowHandle, "CSCRIPNAME");
            double? QTY = (double?)gridScripDetails.GetCellValue(viewScripDetails.FocusedRowHandle, "NQUANTITY");
            double? nValuation = (double?)gridScripDetails.GetCellValue(viewScripDetails.FocusedRowHandle, "NVALUATION");
            if (string.IsNullOrWhiteSpace(SCRIPCODE) || string.IsNullOrWhiteSpace(SCRIPNAME))
            {
                MessageHelper.Show("Scrip Code Cannot be Empty", "Message", gridScripDetails, gridScripDetails.Columns["CSCRIPCODE"]);
                return;
            }
            else if (!(QTY > 0 && QTY != null ))
            {
                MessageHelper.Show("Opening Quantity cannot be less than or equal to Zero", "Quantity Problem",
                gridScripDetails, gridScripDetails.Columns["NQUANTITY"]);
                return;
            }
            else if (!(nValuation >= 0 && nValuation != null))
            {
                MessageHelper.Show("Portfolio Opening Stock Valuation cannot be less than Zero", "Opening Stock Problem",
                gridScripDetails, gridScripDetails.Columns["NVALUATION"]);
                return;
            }
            else
            {
                // The new row's code is a single space, which IsNullOrWhiteSpace treats as blank,
                // so it fails these checks until the user fills it in. A negative focused handle
                // is not a data row, and no row is added then.
                if (viewScripDetails.FocusedRowHandle >= 0)  
                    listgridscripdetails.Add(new modOpeningStock { CSCRIPCODE = " ", DOPDATE = DateTime.Now, NTRANSACTION = 0.0 });
                // ItemsSource is reset before being assigned the same collection again, so the
                // grid rebinds to it.
                gridScripDetails.ItemsSource = null;
                gridScripDetails.ItemsSource = listgridscripdetails;
                gridScripDetails.View.CommitEditing();                
            }                                                       
        }

        /// <summary>
        /// After confirmation, removes the focused row unless it is the only row. The row is copied
        /// into listdeleteditems before the grid deletes it, because the index it is read by is no
        /// longer valid afterwards.
        /// </summary>
        void DeleteRow()
        {
            if (MessageHelper.Show("Would you like to Delete this Row ?", "Delete Row", vButtonType: AppControls.MsgBoxBtnType.YesNo) == AppControls.ErrorWindow.Result.Yes)
            {
                if (viewScripDetails.FocusedRowHandle == 0 & gridScripDetails.VisibleRowCount == 1)
                {
                    MessageHelper.Show("You can’t Delete the First Entry in the Grid Control", "Message", gridScripDetails, gridScripDetails.Columns[0]);
                }
                else
                {
                    listdeleteditems.Add(listgridscripdetails[viewScripDetails.FocusedRowHandle]);
                    viewScripDetails.DeleteRow(viewScripDetails.FocusedRowHandle);
                    gridScripDetails.Focus(); // for nextrow cant be delete (col exchg wrk)
                    gridScripDetails.CurrentColumn = gridScripDetails.Columns[0];
                }
            }
        }

        /// <summary>
        /// The first two branches test the parameter and the last two test the _OptionType field.
        /// </summary>
        void GetTabHeading(string OptionType)
        {
            TabHeader = "Opening Stock";
            if (OptionType == "brOpeningSto80") TabHeader = "Opening Stock";
            else if (OptionType == "brPersonalAd2707") TabHeader = "Receipt Entries Movement";
            else if (_OptionType == "brPersonalAd2738") TabHeader = "Payment Enteries Movement";
            else if (_OptionType == "brDividendAl2766") TabHeader = "Dividend Reconcilation";                      
        }

        /// <summary>
        /// Account modes collapse the stock category, rename the code and name labels to A/c, clear
        /// the XAML grid columns and show the auto-filter row. Only the date-driven modes show the
        /// date box and set it to now, and 2766 renames its label to "Upto Date".
        /// </summary>
        void OptionConfiguration()
        {
            try
            {
                if (_OptionType == "brPersonalAd2707")
                {
                    lytGrpMain.Width = Double.NaN;
                    lytGrpMain.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
                    lytItmStkCat.Visibility = System.Windows.Visibility.Collapsed;
                    lytClientNo.Label = "A/c No.";
                    lytClientName.Label = "A/c Name";
                    gridScripDetails.Columns.Clear();
                    viewScripDetails.ShowAutoFilterRow = true;
                    viewScripDetails.ReportCode = "754";
                }
                else if (_OptionType == "brPersonalAd2738" || _OptionType == "brDividendAl2766")
                {
                    lytGrpMain.Width = Double.NaN;
                    dtStart.EditValue = System.DateTime.Now;
                    lytGrpMain.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
                    lbldtStart.Visibility = System.Windows.Visibility.Visible;
                    lytItmStkCat.Visibility = System.Windows.Visibility.Collapsed;
                    if (_OptionType == "brDividendAl2766") lbldtStart.Label = "Upto Date";
                    lytClientNo.Label = "A/c No.";
                    lytClientName.Label = "A/c Name";
                    gridScripDetails.Columns.Clear();
                    viewScripDetails.ShowAutoFilterRow = true;
                    viewScripDetails.ReportCode = "797";
                }
            }
            catch (Exception ex)
            {
                // Errors are shown as a message starting with "01~" rather than written to the
                // error log.
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name);
            }            
        }

        /// <summary>
        /// Builds the main grid's columns for the three account modes. Each mode's six spec strings
        /// hold one entry per column: 13 for receipts, 14 for payments and 5 for dividends. Only
        /// the receipt grid summarises a column, the fifth, CR Amount.
        /// </summary>
        void GridColumnGenerator()
        {
            try
            {
                lcFieldHeader = string.Empty;
                lnColumnWidth = string.Empty;
                lcDataType = string.Empty;
                lcFieldName = string.Empty;
                lcColumnVisible = string.Empty;
                lcColumnSummary = string.Empty;
                if (_OptionType == "brPersonalAd2707")
                {
                    lcFieldHeader = "Tran. Date|Voucher No.|A/c Code|A/c Name|CR Amount|DR Amount|Description 1|Description 2|Description 3|Description 4|Desc. Type|Transfer Code|Transfer Client";
                    lnColumnWidth = "90|100|90|200|100|100|150|150|150|150|100|100|100";
                    lcDataType = "D|C|C|C|N2|N2|C|C|C|C|N0|C|C";
                    lcFieldName = "dTransactionDate|cVoucherNumber|cAccountCode|cAccountName|nCramount|nDramount|cDescript1|cDescript2|cDescript3|cDescript4|nDescriptType|cTransferCode|cTransferClient";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|Y|N|N|N|N|N|N|N|N";
                }
                else if (_OptionType == "brPersonalAd2738")
                {
                    lcFieldHeader = "Tran. Date|Voucher Number|Account Code|Account Name|Dr Amount|Cr Amount|Descript1|Descript2|Descript3|Descript4|Descript Type|Transfer Code|Transfer Client|Transfer Branch code";
                    lcFieldName = "dTransactiondate|cVouchernumber|cAccountcode|cAccountname|nDramount|nCramount|cDescript1|cDescript2|cDescript3|cDescript4|nDescripttype|cTransfercode|cTransferclient|cTransferbranchcode";
                    lnColumnWidth = "90|120|100|150|100|100|150|150|150|150|90|100|150|100";
                    lcDataType = "D|C|C|C|N|N2|C|C|C|C|N|C|C|C";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                else if (_OptionType == "brDividendAl2766")
                {
                    lcFieldHeader = "Account Code|Scrip Code|Scrip Name|Dr Div Amount|Cr Div Amount";
                    lcFieldName = "CACCOUNTCODE|CSCRIPCODE|CSCRIPNAME|NDRDIVIDEND|NCRDIVIDEND";
                    lnColumnWidth = "100|100|150|110|110";
                    lcDataType = "C|C|C|N2|N2";
                    lcColumnVisible = "Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N";                    
                }
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, gridScripDetails);            
            }
            catch (Exception ex)
            {
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Fetches one account master record; lQuickSearch selects the option name "QuickSearch" or
        /// "Fetching", and that name is passed in two arguments.
        /// </summary>
        public void FetchingFARecord(int? nRecordNo, Boolean SearchRecord, string lcOowncode, Boolean lQuickSearch = false)
        {
            try
            {
                string lcOptionName = lQuickSearch ? "QuickSearch" : "Fetching";
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetSetupAccountsMasterCompleted += new EventHandler<GetSetupAccountsMasterCompletedEventArgs>(mClient_GetSetupAccountsMasterCompleted);
                mClient.GetSetupAccountsMasterAsync(nRecordNo, false, SearchRecord, lcOowncode, lcOptionName, lcOptionName);
            }
            catch (Exception ex)
            {
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region ClientProxyMethods

        /// <summary>
        /// Fills the account search grid: the handler is removed from the current mClient, the
        /// columns are rebuilt, and an empty result shows a message but still binds the empty list.
        /// </summary>
        private void mClient_SearchSetupAccountMasterCompleted(object sender, SearchSetupAccountMasterCompletedEventArgs e)
        {                        
            mClient.SearchSetupAccountMasterCompleted -= mClient_SearchSetupAccountMasterCompleted;
            ClientSearchwindow.GridControl.ShowLoadingPanel = false;
            mListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mListContainer, true))
            {                      
                ListSearchAcMst = DeCompressor.Execute<List<GetSetupAccountsSearch>>(mListContainer[0].ListItem);                
                ClientSearchwindow.Columns.Clear();
                ClientSearchwindow.Title = "Account Search";
                ClientColumnGenerator();
                if (ListSearchAcMst.Count == 0) MessageHelper.Show("No Data Found", "Data");                
                ClientSearchwindow.ItemsSource = ListSearchAcMst;
            }                        
        }

        /// <summary>
        /// When at least one account comes back, the first one fills param and becomes
        /// CheckingClCd, so the LostFocus check does not query again. With no rows nothing changes,
        /// and the same code is queried again on the next focus loss.
        /// </summary>
        private void mClient_GetSetupAccountsMasterCompleted(object sender, GetSetupAccountsMasterCompletedEventArgs e)
        {            
            mClient.GetSetupAccountsMasterCompleted -= mClient_GetSetupAccountsMasterCompleted;
            IsLoading = false;
            mListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mListContainer))
            {               
                 loSetupHeader = DeCompressor.Execute<List<GetSetupAccountsMaster>>(mListContainer[0].ListItem);
                 if (loSetupHeader.Count > 0)
                 {
                     if (_OptionType == "brOpeningSto80") btnbasic.EnableButton(ButtonType.Addition, true);
                     btnbasic.EnableButton(ButtonType.Refresh, true);                     
                     CheckingClCd = param.ClientCode = loSetupHeader[0].OOWNCODE;
                     param.ClientName = loSetupHeader[0].FIBSACCT;
                     param.BranchCode = loSetupHeader[0].BRANCHCODE;
                     // Focus moves to the category combo through the dispatcher, so it runs after
                     // the current binding and validation work.
                     this.Dispatcher.BeginInvoke(new Action(() =>
                     {
                         cmbStockCtgy.Focus();
                     }));
                 }
            }
            // mSearchBox's loading panel is hidden on every reply, including errors.
            mSearchBox.GridControl.ShowLoadingPanel = false;
        }
        #endregion

        #region ScripProxyMethods
        /// <summary>
        /// Fills the scrip search window sorted by TELNOFEN; an empty result clears the list and
        /// shows a message.
        /// </summary>
        private void mClient_SearchCashCompanyMasterCompleted(object sender, FenraTo.MasterProxy.SearchCashCompanyMasterCompletedEventArgs e)
        {            
            mClient.SearchCashCompanyMasterCompleted -= mClient_SearchCashCompanyMasterCompleted;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mListContainer, true))
            {
                ListSearchComp = DeCompressor.Execute<List<GetCashCompanySearch>>(mListContainer[0].ListItem);
                mSearchBox.Columns.Clear();
                ScripColumnGenerator();
                if (ListSearchComp.Count > 0) mSearchBox.ItemsSource = ListSearchComp.OrderBy(f => f.TELNOFEN);               
                else
                {
                    mSearchBox.ItemsSource = null;
                    MessageHelper.Show("No Data Found for Selection");
                }
            }
            mSearchBox.GridControl.ShowLoadingPanel = false;
        }
        #endregion

        #region ProxyMethods

        /// <summary>
        /// Unlocks the client code box only when the first three role flags are all "true". A list
        /// with fewer than three entries throws; the exception is logged and the box stays
        /// disabled, as the constructor left it.
        /// </summary>
        private void _proxy_CheckRoleOpeningBooksCompleted(object sender, CheckRoleOpeningBooksCompletedEventArgs e)
        {
            _proxy.CheckRoleOpeningBooksCompleted -= _proxy_CheckRoleOpeningBooksCompleted;
            IsLoading = false;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    RolesList = e.RoleButton;
                    if (RolesList[0] == "true" && RolesList[1] == "true" && RolesList[2] == "true")
                    {
                        txtclCode.IsEnabled = true;
                        txtclCode.Focus();
                    }
                    else
                    {
                        MessageHelper.Show("You do not have rights to access this form");
                        txtclCode.IsEnabled = false;
                    }
                }
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Handles both a refresh and an import. A successful reply makes the category combo
        /// read-only until a successful save and enables Save and Addition.
        /// </summary>
        void _proxy_getOpeningStockdetailsCompleted(object sender, getOpeningStockdetailsCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer, true))
                {
                    cmbStockCtgy.IsReadOnly = true;
                    btnbasic.EnableButton(ButtonType.Save, true);
                    btnbasic.EnableButton(ButtonType.Addition, true);
                    // listgridscripdetails is replaced by a new collection here, so both branches
                    // bind the grid to it again.
                    listgridscripdetails = DeCompressor.Execute<List<modOpeningStock>>(mContainer[0].ListItem).ToObservableCollection();
                    // With rows, the grid shows them and the deleted list is cleared. With none, a
                    // single blank row is added so there is something to edit, and the deleted
                    // list is kept.
                    if (listgridscripdetails.Count > 0)
                    {
                        gridScripDetails.ItemsSource = listgridscripdetails;
                        this.Dispatcher.BeginInvoke(new Action(() => { gridScripDetails.Focus(); }));
                        gridScripDetails.CurrentColumn = gridScripDetails.Columns[0];
                        listdeleteditems.Clear();

                    }
                    else
                    {
                        listgridscripdetails.Clear();
                        listgridscripdetails.Add(new modOpeningStock { CSCRIPCODE = " ", DOPDATE = DateTime.Now, NTRANSACTION = 0.0 });
                        gridScripDetails.ItemsSource = null;
                        gridScripDetails.ItemsSource = listgridscripdetails;                                                
                        this.Dispatcher.BeginInvoke(new Action(() => { gridScripDetails.Focus(); }));
                        gridScripDetails.CurrentColumn = gridScripDetails.Columns[0];

                    }
                }
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Binds the dividend rows even when the list is null or empty; a message is shown first in
        /// that case, and a null list leaves the grid empty.
        /// </summary>
        private void _UtilityClient_getDividendRecoCompleted(object sender, getDividendRecoCompletedEventArgs e)
        {
            IsLoading = false;
            _UtilityClient.getDividendRecoCompleted -= _UtilityClient_getDividendRecoCompleted;
            try
            {
                lstDivReco = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer, true))
                {
                    if (mContainer.Count > 0 && mContainer != null)
                    {
                        lstDivReco = DeCompressor.Execute<List<DivRecoSC>>(mContainer[0].ListItem);
                        if (lstDivReco == null || lstDivReco.Count == 0)
                        {
                            MessageHelper.Show("Dividend Reconcilation does not exist for criteria specified", "Dividend Reconcilation", txtclCode);
                        }
                        gridScripDetails.ItemsSource = lstDivReco;
                    }
                }
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Keeps the reply's file name for Save, enables Save and disables Refresh; Refresh comes
        /// back only through a new account pick or lookup.
        /// </summary>
        void _UtilityClient_getpaymentrecptCompleted(object sender, getpaymentrecptCompletedEventArgs e)
        {
            IsLoading = false;
            _UtilityClient.getpaymentrecptCompleted -= _UtilityClient_getpaymentrecptCompleted;
            try
            {
                paylist = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer, true))
                {
                    if (mContainer.Count > 0 && mContainer != null)
                    {
                        var lstPaymentMov = DeCompressor.Execute<List<paymentmov>>(mContainer[0].ListItem);
                        _XmlFileName = e.vFileName;
                        gridScripDetails.ItemsSource = lstPaymentMov;
                        btnbasic.EnableButton(ButtonType.Save, true);
                        btnbasic.EnableButton(ButtonType.Refresh, false);
                    }
                }
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Only a result starting with "99" counts as success. It unlocks the code box and the
        /// category, disables Save, resets both code checks and clears both lists. param is
        /// replaced by a fresh object that keeps only StockCtgry. A result shorter than two
        /// characters throws, and the exception is logged.
        /// </summary>
        void _proxy_savePortfolioCompleted(object sender, savePortfolioCompletedEventArgs e)
        {
            _proxy.savePortfolioCompleted -= _proxy_savePortfolioCompleted;
            try
            {
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error))
                {                                        
                    if (e.Result.Substring(0, 2) == "99")
                    {
                        txtclCode.IsEnabled = true;
                        cmbStockCtgy.IsReadOnly = false;
                        btnbasic.EnableButton(ButtonType.Save, false);
                        CheckingClCd = CheckingScripCd = string.Empty;
                        param = new modOpeningStockparam { StockCtgry = param.StockCtgry };
                        listgridscripdetails.Clear(); listdeleteditems.Clear();
                        MessageHelper.Show("Portfolio Opening Stock Details saved to Sql Server", "Portfolio Details", txtclCode);
                    }
                }

            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }
        /// <summary>
        /// Fills the client search grid sorted by client name; this Execute overload also receives
        /// the call's error.
        /// </summary>
        void _ClientProxy_getSearchClientCompleted(object sender, getSearchClientCompletedEventArgs e)
        {
            try
            {
                ClientSearchwindow.GridControl.ShowLoadingPanel = false;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out listudsclients))
                {
                    ClientSearchwindow.Columns.Clear();
                    ClientColumnGenerator();
                    if (listudsclients.Count == 0)
                    {
                        MessageHelper.Show("No Data Found for Selection");
                        ClientSearchwindow.ItemsSource = null;
                        return;
                    }
                    ClientSearchwindow.ItemsSource = listudsclients.OrderBy(x => x.CCLIENTNAME);
                }
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// No match clears CheckingClCd and disables Refresh and Addition. A match fills param and
        /// CheckingClCd and enables Refresh only; Addition is enabled by the later fetch.
        /// </summary>
        void _ClientProxy_getClientSearchbyClientCodeCompleted(object sender, getClientSearchbyClientCodeCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer, true))
                {
                    listclients = DeCompressor.Execute<List<CLDetMasterSC>>(mContainer[0].ListItem);
                    if (listclients.Count == 0)
                    {
                        CheckingClCd  = string.Empty;
                        MessageHelper.Show("Client Code Does Not Exist in the Client Master", "No Data", txtclCode);
                        btnbasic.EnableButton(ButtonType.Refresh, false);
                        btnbasic.EnableButton(ButtonType.Addition, false);
                    }
                    else
                    {
                        btnbasic.EnableButton(ButtonType.Refresh, true);
                        CheckingClCd = param.ClientCode = listclients[0].Clientcode;
                        param.ClientName =listclients[0].Clientname;
                        param.BranchCode = listclients[0].BrCd;
                        this.Dispatcher.BeginInvoke(new Action(() =>
                        {
                            cmbStockCtgy.Focus();
                        }));
                    }
                }
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Save is enabled only when the receipt list has rows; the reply's file name is kept for
        /// Save either way.
        /// </summary>
        void _UtilityClient_getReceiptEntryMovementCompleted(object sender, getReceiptEntryMovementCompletedEventArgs e)
        {
            _UtilityClient.getReceiptEntryMovementCompleted -= _UtilityClient_getReceiptEntryMovementCompleted;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer, true))
            {
                if (mContainer != null && mContainer.Count > 0)
                {
                    lstRcdEntMv = DeCompressor.Execute<List<modRcptEntMvmt>>(mContainer[0].ListItem);
                    _XmlFileName = e.vFileName;
                    if (lstRcdEntMv != null && lstRcdEntMv.Count > 0) btnbasic.EnableButton(ButtonType.Save, true);
                    else btnbasic.EnableButton(ButtonType.Save, false);
                    gridScripDetails.ItemsSource = lstRcdEntMv;
                }
            }
        }

        /// <summary>
        /// The result is converted to a boolean to choose between the success and failure messages;
        /// a call error is shown instead.
        /// </summary>
        void _UtilityClient_setReceiptEntryMovementCompleted(object sender, setReceiptEntryMovementCompletedEventArgs e)
        {
            _UtilityClient.setReceiptEntryMovementCompleted -= _UtilityClient_setReceiptEntryMovementCompleted;
            if (e.Error == null)
            {
                if (Convert.ToBoolean(e.Result)) MyMessageHelper.ShowMessage("Receipt entry updated sucessfully.");
                else MyMessageHelper.ShowMessage("Receipt entry updation failed !!!");
            }
            else MyMessageHelper.ShowError(e.Error);
        }

        #endregion

        string _Title = string.Empty;

        /// <summary>
        /// Also renames the first item of the inherited TabControl; a mode other than the four
        /// known ones returns an empty title and leaves the header as it was.
        /// </summary>
        public string GetTitle()
        {
            _Title = string.Empty;
            if (_OptionType == "brOpeningSto80") { _Title = "Opening Stock"; ((DXTabItem)TabControl.Items[0]).Header = _Title; }
            else if (_OptionType == "brPersonalAd2707") { _Title = "Receipt Entries Movement"; ((DXTabItem)TabControl.Items[0]).Header = _Title; }
            else if (_OptionType == "brPersonalAd2738") { _Title = "Payment Entires Movement "; ((DXTabItem)TabControl.Items[0]).Header = _Title; }
            else if (_OptionType == "brDividendAl2766") { _Title = "Divident Reconcilation"; ((DXTabItem)TabControl.Items[0]).Header = _Title; }   
            return _Title;
        }

        /// <summary>
        /// The date-driven modes start on the date box; all other modes start on the client code
        /// box.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {                
                if (_OptionType == "brPersonalAd2738" || _OptionType == "brDividendAl2766")
                {
                    return dtStart;
                }
                else return txtclCode;
            }
        }

        /// <summary>
        /// Tears the screen down: each service client is aborted and its handlers detached, then
        /// the lists are emptied and released, and the search windows are closed with their
        /// handlers removed. Finally named controls and fields are set to null, so nothing on this
        /// instance may run after this call.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetSetupAccountsMasterCompleted -= mClient_GetSetupAccountsMasterCompleted;
                mClient.SearchCashCompanyMasterCompleted -= mClient_SearchCashCompanyMasterCompleted;
                mClient.SearchSetupAccountMasterCompleted -= mClient_SearchSetupAccountMasterCompleted;
                mClient = null;
            }
            if (_proxy != null)
            {
                _proxy.Abort();
                _proxy.CheckRoleOpeningBooksCompleted -= _proxy_CheckRoleOpeningBooksCompleted;
                _proxy.getOpeningStockdetailsCompleted -= _proxy_getOpeningStockdetailsCompleted;
                _proxy.savePortfolioCompleted -= _proxy_savePortfolioCompleted;
                _proxy = null;
            }
            if (_ClientProxy != null)
            {
                _ClientProxy.Abort();
                _ClientProxy.getSearchClientCompleted -= _ClientProxy_getSearchClientCompleted;
                _ClientProxy.getClientSearchbyClientCodeCompleted -= _ClientProxy_getClientSearchbyClientCodeCompleted;
                _ClientProxy = null;
            }
            if (_UtilityClient != null)
            {
                _UtilityClient.Abort();
                _UtilityClient.getDividendRecoCompleted -= _UtilityClient_getDividendRecoCompleted;
                _UtilityClient.getpaymentrecptCompleted -= _UtilityClient_getpaymentrecptCompleted;
                _UtilityClient.getReceiptEntryMovementCompleted -= _UtilityClient_getReceiptEntryMovementCompleted;
                _UtilityClient.setReceiptEntryMovementCompleted -= _UtilityClient_setReceiptEntryMovementCompleted;
                _UtilityClient = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
            // Setting param to null clears Layoutroot's DataContext through the property setter.
            clempty = null;
            param = null;
            listclients.Clear();
            listclients = null;
            listgridscripdetails.Clear();
            listgridscripdetails = null;
            ListSearchComp.Clear();
            ListSearchComp = null;
            // The ?. forms cover lists that are filled only by fetches and may never have been
            // created.
            ListSearchComp1?.Clear();
            ListSearchComp1 = null;
            listudsclients.Clear();
            listudsclients = null;
            lstOpnType.Clear();
            lstOpnType = null;
            lstShortcutInfo.Clear();
            lstShortcutInfo = null;
            mContainer.Clear();
            mContainer = null;
            mListContainer?.Clear();
            mListContainer = null;
            listdeleteditems.Clear();
            listdeleteditems = null;
            RolesList.Clear();
            RolesList = null;
            paylist?.Clear();
            paylist = null;
            lstDivReco?.Clear();
            lstDivReco = null;
            ListSearchAcMst?.Clear();
            ListSearchAcMst = null;
            loSetupHeader?.Clear();
            loSetupHeader = null;
            lstRcdEntMv?.Clear();
            lstRcdEntMv = null;
            // Bound lists and DataContexts are released before the window is closed, and its
            // handlers are removed so it keeps no reference back to this screen.
            if (ClientSearchwindow != null)
            {
                if (ClientSearchwindow.GridControl.ItemsSource != null)
                {
                    ClientSearchwindow.GridControl.ItemsSource = null;
                    ClientSearchwindow.GridControl.DataContext = null;
                }
                ClientSearchwindow.DataContext = null;
                ClientSearchwindow.ItemsSource = null;
                ClientSearchwindow.Closed -= ClientSearchwindow_Closed;
                ClientSearchwindow.SearchDone -= ClientSearchwindow_SearchDone;
                ClientSearchwindow.RadioButtonChecked -= ClientSearchwindow_RadioButtonChecked;
            }
            ClientSearchwindow.Close();
            ClientSearchwindow = null;
            if (mSearchBox != null)
            {
                if (mSearchBox.GridControl.ItemsSource != null)
                {
                    mSearchBox.GridControl.ItemsSource = null;
                    mSearchBox.GridControl.Columns.Clear();
                    mSearchBox.GridControl.DataContext = null;
                }
                mSearchBox.DataContext = null;
                mSearchBox.ItemsSource = null;
                mSearchBox.RadioButtonChecked -= mSearchBox_RadioButtonChecked;
                mSearchBox.Closed -= mSearchBox_Closed;
                mSearchBox.SearchDone -= mSearchBox_SearchDone;
            }
            mSearchBox.Close();
            mSearchBox = null;
            // XAML-wired handlers are removed before each field is set to null.
            if (btnUDS != null) btnUDS.Click -= btnUDS_Click;
            btnUDS = null;
            if (txtclCode != null) txtclCode.Validate -= txtclCode_Validate;
            txtclCode = null;
            if (gescrip != null) gescrip.DefaultButtonClick -= gescrip_DefaultButtonClick;
            gescrip = null;
            // All four grid handlers are removed, whether or not a scrip-code check left some of
            // them detached.
            if (viewScripDetails != null)
            {
                viewScripDetails.KeyDown -= viewScripDetails_KeyDown;
                viewScripDetails.CellValueChanged -= viewScripDetails_CellValueChanged;
                viewScripDetails.FocusedColumnChanged -= viewScripDetails_FocusedColumnChanged;
                viewScripDetails.PreviewKeyPressed -= viewScripDetails_PreviewKeyPressed;
                viewScripDetails.DataContext = null;
            }
            CheckingClCd = CheckingScripCd = null;
            _OptionType = null;
            _XmlFileName = null;
            tcSubString = null;
            lcFilter = null;
            clcode = null;
            clname = null;
            lcFieldHeader = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcFieldName = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            SCRIPCODE = null;
            SCRIPNAME = null;
            _Title = null;
            cmbStockCtgy.DisplayMember = null;
            cmbStockCtgy.ValueMember = null;
            cmbStockCtgy.ItemsSource = null;
            cmbStockCtgy = null;
            if (mBrowseBox != null)
            {
                if (mBrowseBox.GridControl.ItemsSource != null)
                {
                    mBrowseBox.GridControl.ItemsSource = null;
                    mBrowseBox.GridControl.Columns.Clear();
                    mBrowseBox.GridControl.DataContext = null;
                }
                mBrowseBox.DataContext = null;
            }
            mBrowseBox.Close();
            mBrowseBox = null;
            if (grdColumnGenerate != null)
            {
                if (grdColumnGenerate.GridControl.ItemsSource != null)
                {
                    grdColumnGenerate.GridControl.ItemsSource = null;
                    grdColumnGenerate.GridControl.Columns.Clear();
                    grdColumnGenerate.GridControl.DataContext = null;
                }
                grdColumnGenerate.DataContext = null;
            }
            grdColumnGenerate.Close();
            grdColumnGenerate = null;
            // The grid columns and the grid are released last, after every handler that reads them
            // has been removed.
            gvaluation = gscripname = gscripcd = gqty = gdate = null;
            if (gridScripDetails.ItemsSource != null)
            {
                gridScripDetails.ItemsSource = null;
                gridScripDetails.DataContext = null;
            }
            gridScripDetails = null;
            btnbasic = null;
            txtClName = null;
            viewScripDetails = null;
            objDialog = null;
            UploadVar = null;
            // Clearing Content removes the visual tree from this control before Layoutroot itself
            // is released.
            this.Content = null;
            Layoutroot.DataContext = null;
            Layoutroot = null;
        }
    }
}
