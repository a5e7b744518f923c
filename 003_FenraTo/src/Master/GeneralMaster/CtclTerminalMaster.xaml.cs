/*
 * Runs a WPF screen for CTCL terminal records in one of two modes, chosen by the constructor. The
 * parameterless constructor gives a parameters screen keyed by exchange, terminal, client start
 * code, replacement client code and product. Passing "brGeneralMas2647" gives a mapping screen
 * keyed by exchange, terminal, terminal ID and dealer code. Every server call works the same way:
 * a method creates a service client, subscribes a Completed handler and starts the call, and that
 * handler unsubscribes itself and updates the form. The crud toolbar reaches its actions through
 * delegates set in LoadData, which record the action in CurrCRUDState for the reply handlers to
 * read. FillRecords loads all records and lookup lists in one reply, and the pager then moves
 * through that cached list without further calls.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using AppControls;
using FenraTo.MasterProxy;
using System.Collections;
using FenraTo.ReportDataProxy;
using FenraTo.AddonProxy;
using DevExpress.Xpf.Printing;
using DevExpress.XtraReports.UI;
using FenraTo.LDErrorWriter;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.Editors;
using DevExpress.Data;
using Model;
using System.Reflection;
using FenraTo.Web.Reports;
namespace FenraTo.Master.GeneralMaster
{
    public partial class CtclTerminalMaster : BaseControl, IBaseControl
    {
        /// <summary>
        /// Builds the parameters form. The crud toolbar becomes the current CRUD control, and
        /// LoadData wires the toolbar and starts the first load. The navigation toolbar's Print
        /// button starts disabled and stays so until the print window opens. lcOptionType stays
        /// empty, so every mode check in this class takes its non-mapping branch and CheckRole is
        /// not called.
        /// </summary>
        public CtclTerminalMaster()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            _CurrCRUDControl = crud;
            LoadData();
            ShortCutBind();
            navcrud.EnableButton(ButtonType.Print, false);
        }

        /// <summary>
        /// Builds the mapping form. Headers are renamed, the parameter-only groups and the product
        /// row are collapsed, and the second terminal box and the dealer row are shown. CheckRole
        /// runs last and sets Add, Edit and Delete from its own reply. The load reply also passes
        /// role data to Helper.RoleButton, and the two replies can arrive in either order.
        /// </summary>
        public CtclTerminalMaster(string tcOptionType)
        {
            AllowMultipleInstance = false;
            InitializeComponent();

            lytGroup.Header = "CTCL Terminal Mapping";
            lyGroup1.Header = "CTCL Terminal Mapping";
            TabHeader = "CTCL Terminal Mapping";
            lytCTCLPara.Header = "CTCL Terminal Mapping";
            // Must be stored before LoadData and ShortCutBind below, because both branch on it and
            // FillRecords sends it to the server to choose which records come back.
            lcOptionType = tcOptionType;

            crud.ShowPrint = false;
            lytTerminal.Visibility = Visibility.Collapsed;
            lytTerminal1.Visibility = Visibility.Visible;
            lytCTCLPara.Visibility = Visibility.Collapsed;
            lyiProdDesc.Visibility = Visibility.Collapsed;
            lytDealercode.Visibility = Visibility.Visible;
            _CurrActionControl = navcrud;
            LoadData();
            ShortCutBind();
            navcrud.EnableButton(ButtonType.Print, false);
            (TabControl.Items[0] as DevExpress.Xpf.Core.DXTabItem).Header = "CTCL Terminal Mapping";
            CheckRole();
        }
        #region GLobal Declaration
        /// <summary>
        /// Current one-based row number shown by the pager, matched against NROWNUMBER of the
        /// cached records. It is reset to 1 after deletes and cancel, and Dispose sets it to null.
        /// </summary>
        int? ln_RecNo = 1;
        /// <summary>
        /// Set to 1 by the client-name lookup when the replacement client code is not found or the
        /// lookup fails. It goes back to 0 on Add and at the start of each lookup, and
        /// CommandValidate refuses the save while it is 1.
        /// </summary>
        int checkerror = 0;
        /// <summary>
        /// Count of records in the last load, passed to the pager as its number of pages.
        /// </summary>
        int LastRecordNumber = 0;
        string searchFilter = string.Empty;
        /// <summary>
        /// Name of the current toolbar action: Inserted, Updated, Deleted, Excel or Browse. The
        /// crud delegates set it, and Save and Print leave it as it is. Saves send its first letter
        /// as the action code. Reply handlers build messages such as "Record Updated Successfully"
        /// from it and choose their branch by it. It is empty until the first action.
        /// </summary>
        string CurrCRUDState = null;
        string value = string.Empty;
        string FieldHeader = string.Empty;
        string FieldName = string.Empty;
        string ColumnVisible = string.Empty;
        string ColumnWidth = string.Empty;
        string DataType = string.Empty;
        string ColumnSummary = string.Empty;
        /// <summary>
        /// Empty for the parameters screen, or the option given to the second constructor. The
        /// value "brGeneralMas2647" switches every mode check below to mapping behaviour. The field
        /// is also sent with each load request.
        /// </summary>
        string lcOptionType = string.Empty;
        /// <summary>
        /// These four fields are filled from the form just before a mapping save or delete and
        /// passed as the call's arguments.
        /// </summary>
        string lcExch = string.Empty;
        string lcTerminal = string.Empty;
        string lcTerminalID = string.Empty;
        string lcDealercode = string.Empty;
        string errorMsg = string.Empty;
        string sRepHdr = string.Empty;
        string lcStr = string.Empty;
        string RunDateTime = string.Empty;
        /// <summary>
        /// Dealer list from the fourth container of the load reply, bound to the dealer lookup
        /// sorted by dealer name.
        /// </summary>
        List<Model.getDealerMasterSC> _getSortDealer = new List<Model.getDealerMasterSC>();


        #endregion

        #region Browse Window Reference..
        /// <summary>
        /// Dialog that hosts the print options view. A new one is created on each print click, and
        /// its Closed handler sets this field back to null.
        /// </summary>
        public BaseDXWindow CTCLPrintFile = null;
        /// <summary>
        /// Grid window used by Browse and Excel. Browse creates it only when the field is null and
        /// then reuses it, while Excel always creates a new one.
        /// </summary>
        SearchBox browsewindow = null;
        /// <summary>
        /// Account search dialog for the replacement client code. It is created once in LoadData
        /// and reused for every search.
        /// </summary>
        LDSearchWindow frmSearch = null;
        /// <summary>
        /// Column builder for the search grid. CreateSearchWindow replaces it with a new instance,
        /// uses it once and then sets it to null.
        /// </summary>
        SearchBox generateCol = new SearchBox();
        #endregion

        #region Global Declaration
        List<ExchangeMaster> _listExchange = null;
        /// <summary>
        /// Products from the third load container. Besides feeding the product combo, Assign reads
        /// this list to turn the displayed description into a product code.
        /// </summary>
        List<Model.ProductMaster> _listProduct = null;
        /// <summary>
        /// Every record from the last load. FetchRecords finds pager rows here by NROWNUMBER, so
        /// paging shows data as of the last FillRecords, not as stored on the server now.
        /// </summary>
        List<Model.GetCtclTerminalMaster> _listfinal = null;
        /// <summary>
        /// Row picked in the account search dialog. It is cleared as soon as its codes have been
        /// copied to the form.
        /// </summary>
        getClientlisttable pledgee = null;
        Model.GetCtclTerminalMaster objdeab = null;
        Model.GetCtclTerminalMaster objNewterminl = null;
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Containers from the Browse/Excel reply; only the first, which holds the records, is
        /// read.
        /// </summary>
        List<Model.ListContainer> _listCTCL = new List<Model.ListContainer>();
        List<Model.GetCtclTerminalMaster> _list = null;
        /// <summary>
        /// Containers from the load reply, read by position: 0 records, 1 exchanges, 2 products, 3
        /// dealers.
        /// </summary>
        List<Model.ListContainer> _listCTCL1 = new List<Model.ListContainer>();
        List<Model.GetCtclTerminalMaster> _listTempCTCL = null;
        Model.GetCtclTerminalMaster obj = null;
        List<Model.tblld> _MainList = null;
        List<Model.GetCtclTerminalMaster> _listtemp = new List<Model.GetCtclTerminalMaster>();
        #endregion
        /// <summary>
        /// Rows of the latest account search reply, cleared again once they are bound to the
        /// dialog.
        /// </summary>
        List<Model.getClientlisttable> terminal = null;
        #region All Event
        /// <summary>
        /// Holds the master service client of the latest call. Each call method replaces it with a
        /// new client, and each completed handler detaches itself from whatever client this field
        /// holds when the handler runs.
        /// </summary>
        MasterServiceClient mclient = null;
        /// <summary>
        /// Report service client used only for the print file request.
        /// </summary>
        MyServiceClient objService = null;
        /// <summary>
        /// Addon service client used only for the role lookup in CheckRole.
        /// </summary>
        AddonServiceClient _AddonProxy = null;

        #endregion
        private void frmSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
                // The sender is the option control the user picked, and its Content text becomes
                // the filter sent to the server.
                searchFilter = ((System.Windows.Controls.ContentControl)(sender)).Content.ToString();
                SearchClick(searchFilter);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Runs when the search dialog closes. It detaches the option handler that
        /// btnClientCode_Click attached, re-attaches SearchDone so exactly one removal and one
        /// addition happen, and clears the grid columns so the next opening starts without stale
        /// ones.
        /// </summary>
        private void frmSearch_Closed(object sender, EventArgs e)
        {
            try
            {
                frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                frmSearch.Columns.Clear();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Runs when the dialog reports a choice; a false completedWork does nothing. The selected
        /// row's client code and account name go into the replacement code and name boxes, or a
        /// message appears when both are empty. The dialog is then hidden.
        /// </summary>
        private void frmSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    pledgee = frmSearch.GridControl.SelectedItem as getClientlisttable;
                    if (pledgee.OOWNCODE == "" && pledgee.FIBSACCT == "")
                        MessageHelper.Show("No record has been selected.");
                    else
                    {
                        // OOWNCODE is bound to the Client Code column and FIBSACCT to the Account
                        // Name column, as defined in CreateSearchWindow.
                        ctxtJobClientCode.Text = pledgee.OOWNCODE;
                        ctxtJobClientName.Text = pledgee.FIBSACCT;
                    }
                    
                    if (pledgee != null)
                        frmSearch.Hide();
                    pledgee = null;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Rebuilds the search grid columns from six pipe-separated strings that line up by
        /// position: header, bound field, visibility, width, data type and summary flag. For
        /// example, the second entry of each string together describes the Client Code column bound
        /// to OOWNCODE, visible and 100 wide.
        /// </summary>
        private void CreateSearchWindow()
        {
            try
            {
                frmSearch.Columns.Clear();
                frmSearch.Title = "Account Search";
                FieldHeader = "Account Name|Client Code|Terminal ID|Branch Code";
                FieldName = "FIBSACCT|OOWNCODE|CTERMCODE|BRCODE";
                ColumnVisible = "Y|Y|Y|Y";
                ColumnWidth = "400|100|100|100";
                DataType = "C|C|C|C";
                ColumnSummary = "N|N|N|N";
                generateCol = new SearchBox();
                generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary,
                               frmSearch.GridControl, "", false, "", "");
                generateCol = null;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Acts only on a non-empty filter. It rebuilds the columns, shows the loading panel,
        /// clears the grid filter and asks the server for client rows with option 1 and the filter.
        /// mclient_getClientListTableCTCLCompleted fills the grid and hides the panel. An empty
        /// filter only hides the panel.
        /// </summary>
        private void SearchClick(string searchFilter)
        {
            if (searchFilter != "")
            {
                CreateSearchWindow();
                frmSearch.GridControl.ShowLoadingPanel = true;
                frmSearch.GridControl.FilterString = string.Empty;
                int options = 1;
                mclient = ServiceFactory.CreateMasterClient();
                mclient.getClientListTableCTCLCompleted += new EventHandler<getClientListTableCTCLCompletedEventArgs>(mclient_getClientListTableCTCLCompleted);
                mclient.getClientListTableCTCLAsync(options, searchFilter);
            }
            else
                frmSearch.GridControl.ShowLoadingPanel = false;
        }
        /// <summary>
        /// Shows the double-clicked browse row on the form. The pager and ln_RecNo move to its
        /// NROWNUMBER, and the form binds to the browse row object, which comes from the Browse
        /// reply and not from _listfinal. A negative focused row handle is ignored, and the
        /// SelectedRecordNo argument is not read.
        /// </summary>
        private void browsewindow_GridDoubleClickHandler(int SelectedRecordNo)
        {
            try
            {
                // The Info button is turned off here because the form is shown read-only after a
                // browse pick.
                crud.SetEnable(ButtonType.Info, false);
                if (browsewindow.GridControl.View.FocusedRowHandle >= 0)
                {
                    objdeab = browsewindow.GridControl.SelectedItem as Model.GetCtclTerminalMaster;
                    myPager._CurrRec = objdeab.NROWNUMBER;
                    myPager.TxtTop.Text = Convert.ToString(objdeab.NROWNUMBER);
                    ln_RecNo = myPager._CurrRec;
                    LayoutRoot.DataContext = objdeab;
                    // Queued on the dispatcher, so the switch back to the first tab runs after
                    // this handler returns.
                    this.Dispatcher.BeginInvoke((Action)delegate
                    {
                        this.TabControl.SelectedIndex = 0;
                    });
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        private void ccboExchange_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // NSE allows 1 to 15 characters from the listed set, and any other exchange allows 1
            // to 16. For example, a 16-character ID typed under BSE no longer fits once NSE is
            // chosen. CommandValidate checks the same NSE limit again on save.
            ctxtCtclTerminalID.Mask = ccboExchange.Text != "NSE" ? "[A-Z 0-9'~!@#$%^*()_\\-+={}:;./?]{1,16}" : "[A-Z 0-9'~!@#$%^*()_\\-+={}:;./?]{1,15}";

        }
        private void ccboExchange_LostKeyboardFocus(object sender, KeyboardFocusChangedEventArgs e)
        {
            // Same mask rule as on selection change, applied again when the exchange box loses
            // focus, so the mask also follows an exchange that was typed instead of picked.
            ctxtCtclTerminalID.Mask = ccboExchange.Text != "NSE" ? "[A-Z 0-9'~!@#$%^*()_\\-+={}:;./?]{1,16}" : "[A-Z 0-9'~!@#$%^*()_\\-+={}:;./?]{1,15}";

        }
        private void wndPrintOption_Opened(object sender, EventArgs e)
        {
            // DelayedExecute postpones the focus call until after the window has finished opening.
            this.DelayedExecute(() =>
            {
                cboSlctOtput.Focus();
            });
        }
        #region CommonFocus
        private void ctxtCtclTerminalID_PreviewLostKeyboardFocus(object sender, KeyboardFocusChangedEventArgs e)
        {
            // In the parameters screen, leaving the terminal ID box queues focus back to the
            // exchange box, which closes the field cycle. The mapping screen keeps the normal
            // focus order.
            if (lcOptionType != "brGeneralMas2647")
                this.Dispatcher.BeginInvoke(delegate()
                {

                    ccboExchange.Focus();
                });
        }
        #endregion

        #region Button Events
        private void btnClientCode_Click(object sender, RoutedEventArgs e)
        {
            // The search can only be opened while the replacement code box is editable, which
            // means during Add or parameter-mode Edit.
            if (!ctxtJobClientCode.IsReadOnly)
            {
                try
                {
                    frmSearch.GridControl.FilterString = string.Empty;
                    CreateSearchWindow();
                    frmSearch.Title = "Account Search";
                    // Columns are cleared right after CreateSearchWindow, so the grid gets its
                    // columns again only when an option is picked and SearchClick or the search
                    // reply rebuilds them.
                    frmSearch.Columns.Clear();
                    // This attachment is matched by the detach in frmSearch_Closed.
                    frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
                    frmSearch.ShowDialog();
                }
                catch (Exception ex)
                {
                    LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                }
            }
        }
        #endregion

        #region "CRUD Operations"
        // Add //
        private void btnBasic_AddClick(object sender, BasicButtonArgs e)
        {
            try
            {
                // Any exception from AddClick is written to the error log instead of propagating
                // to the toolbar delegate.
                AddClick();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        // Save //
        private void btnBasic_SaveClick(object sender, BasicButtonArgs e)
        {
            try
            {
                // SaveClick only starts an asynchronous request. Server errors come back in the
                // completed handlers, so this catch covers only failures while building or sending
                // the request.
                SaveClick();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        // Edit //
        private void btnBasic_EditClick(object sender, BasicButtonArgs e)
        {
            // Editing needs a bound record. EnableDisable(false) first disables every field, and
            // then only the changeable fields come back: terminal and dealer in mapping mode,
            // product and replacement code otherwise. The exchange and the other key fields stay
            // locked, and the pager is disabled so the bound record cannot be switched during the
            // edit.
            if (LayoutRoot.DataContext != null)
            {
                EnableDisable(false);
                if (lcOptionType == "brGeneralMas2647")
                {
                    ctxtTerminal1.IsEnabled = true;
                    ctxtTerminal1.IsReadOnly = false;
                    leDealer.IsEnabled = true;
                    leDealer.IsReadOnly = false;
                    ctxtTerminal1.Focus();
                }
                else
                {
                    // ReadOnly(true) from the load still holds on these boxes, so both the
                    // read-only and the enabled flags must be changed here.
                    ccboProductDescription.IsReadOnly = ctxtJobClientCode.IsReadOnly = false;
                    ccboProductDescription.IsEnabled = ctxtJobClientCode.IsEnabled = true;
                    this.Dispatcher.BeginInvoke(delegate()
                    {
                        ctxtJobClientCode.Focus();
                    });
                }
                myPager.IsEnabled = false;
            }
            else
                MessageHelper.Show("No record to Edit.");
        }
        // Delete //
        private void btnBasic_DeleteClick(object sender, BasicButtonArgs e)
        {
            // Deleting needs a bound record. Mapping mode calls CtclTermMappingUpdate with action
            // D and the current form values. Parameter mode sends the whole form through
            // GetCTCLTerminalOpr with CurrCRUDState, which the delete delegate has set to Deleted,
            // and the reply goes to mclient_GetCTCLTerminalOprCompleted1.
            if (LayoutRoot.DataContext != null)
            {
                try
                {
                    if (lcOptionType == "brGeneralMas2647")
                    {
                        lcExch = ccboExchange.Text;
                        lcTerminal = ctxtTerminal1.Text;
                        lcTerminalID = ctxtCtclTerminalID.Text;
                        mclient = ServiceFactory.CreateMasterClient();
                        // Mapping delete reply. A service error, or a non-empty reply that does
                        // not start with 99, cancels the transaction and shows the reply without
                        // its first three characters. An empty reply or one starting with 99
                        // counts as success: the data reloads from row 1 and the transaction
                        // commits. For example, "01 Terminal not found" is shown as "Terminal not
                        // found".
                        mclient.CtclTermMappingUpdateCompleted += new EventHandler<CtclTermMappingUpdateCompletedEventArgs>((src, s) =>
                        {
                            if (s.Error != null)
                            {
                                MessageHelper.Show(s.Error);
                                crud.CancelTransaction();
                            }
                            else if (!string.IsNullOrWhiteSpace(s.Result) && !s.Result.StartsWith("99"))
                            {
                                crud.CancelTransaction();
                                // Math.Min keeps Substring in range for replies shorter than three
                                // characters; a reply of "12" shows an empty message.
                                MessageHelper.Show(s.Result.Substring(Math.Min(3, s.Result.Length)));
                            }
                            else
                            {
                                MessageHelper.Show("Record " + CurrCRUDState + " Successfully",
                                           Convert.ToString(CurrCRUDState));
                                ln_RecNo = 1;
                                FillRecords("Normal");
                                crud.CommitTransaction();
                                myPager.IsEnabled = true;
                                ccboExchange.Focus();
                            }
                        });
                        mclient.CtclTermMappingUpdateAsync("D", lcExch, lcTerminal, lcTerminalID, lcDealercode);
                    }
                    else
                    {
                        // IsLoading is cleared again in mclient_GetCTCLTerminalOprCompleted1.
                        IsLoading = true;
                        int recordNumber = ln_RecNo.Value;
                        mclient = ServiceFactory.CreateMasterClient();
                        mclient.GetCTCLTerminalOprCompleted += new EventHandler<GetCTCLTerminalOprCompletedEventArgs>(mclient_GetCTCLTerminalOprCompleted1);
                        mclient.GetCTCLTerminalOprAsync(Assign(), Convert.ToString(CurrCRUDState));
                    }
                }
                catch (Exception ex)
                {
                    LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                }
            }
            else
                MessageHelper.Show("Tables does not contain any record for Deletion.");
        }
        // Paging //
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            // The pager's new value is a row number, so FetchRecords looks it up in the cached
            // list without a server call.
            ln_RecNo = e.NewValue;
            FetchRecords(ln_RecNo);
        }
        // Browse //
        private void btnBasic_BrowseClick(object sender, BasicButtonArgs e)
        {
            // Browse needs a bound record. The window is laid out and opened here with its loading
            // panel, filter panel and group panel hidden. FillWholeRecords then asks for every
            // record with Browse as the reason, and mclient_getWholeCTCLTerminalCompleted fills
            // the grid and adds it as a tab.
            if (LayoutRoot.DataContext != null)
            {
                IsLoading = true;
                if (browsewindow == null)
                    browsewindow = new AppControls.SearchBox();
                browsewindow.GridDoubleClickHandler += new SearchBox.GridRowSelected(browsewindow_GridDoubleClickHandler);
                CreateBrowseWindow();
                browsewindow.Open(true);
                browsewindow.GridView.ShowGroupPanel = browsewindow.KeepPosition = browsewindow.GridControl.ShowLoadingPanel = false;
                browsewindow.HorizontalAlignment = HorizontalAlignment.Center;
                browsewindow.VerticalAlignment = VerticalAlignment.Center;
                // Fixed height of 400 for the browse window, centred on both axes above.
                browsewindow.Height = 400;
                browsewindow.GridView.ShowFilterPanelMode = DevExpress.Xpf.Grid.ShowFilterPanelMode.Never;
                FillWholeRecords("Browse");
            }
            else
                MessageHelper.Show("No data found.");

        }
        // Excel //
        private void btnBasic_ExcelClick(object sender, BasicButtonArgs e)
        {
            try
            {
                if (LayoutRoot.DataContext != null)
                {
                    // A new grid window is built and opened for each export, because the export in
                    // mclient_getWholeCTCLTerminalCompleted reads this grid after filling it.
                    browsewindow = new SearchBox();
                    CreateBrowseWindow();
                    browsewindow.Open(true);
                    // Excel is passed as the request's user state, and the reply handler checks
                    // that user state to decide on the export.
                    FillWholeRecords("Excel");
                }
                else
                    MessageHelper.Show("No record found for Export to Excel.");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Client Code Events
        private void ctxtJobClientCode_GotFocus(object sender, RoutedEventArgs e)
        {
            // The Info button is on only while the editable replacement code box has focus;
            // LostFocus and the browse pick turn it off.
            if (!ctxtJobClientCode.IsReadOnly)
                crud.SetEnable(ButtonType.Info, true);
        }
        /// <summary>
        /// Checks the typed replacement code. checkerror is reset, and the server is asked for the
        /// client's name. mclient_getClientNameCompleted then fills the name or sets checkerror to
        /// 1. An empty box skips the lookup and leaves checkerror at 0, and CommandValidate rejects
        /// an empty code on its own.
        /// </summary>
        private void ctxtJobClientCode_LostFocus(object sender, RoutedEventArgs e)
        {
            if (!ctxtJobClientCode.IsReadOnly)
            {
                checkerror = 0;
                crud.SetEnable(ButtonType.Info, false);
                if (!string.IsNullOrWhiteSpace(ctxtJobClientCode.Text))
                {
                    mclient = ServiceFactory.CreateMasterClient();
                    obj = new Model.GetCtclTerminalMaster();
                    obj.ReplaceCode = ctxtJobClientCode.Text;
                    mclient.getClientNameCompleted += new EventHandler<getClientNameCompletedEventArgs>(mclient_getClientNameCompleted);
                    mclient.getClientNameAsync(obj);
                    obj = null;
                }
            }
        }
        private void ctxtJobClientCode_KeyDown(object sender, KeyEventArgs e)
        {

            // Sets a custom tab order around this box: Tab goes on to the product box and
            // Shift+Tab goes back to the client start code box. Each move is queued on the
            // dispatcher, so it runs after the current key event has been handled.
            bool status = false;
            //shiftkey

            if (Keyboard.Modifiers.HasFlag(ModifierKeys.Shift)) status = true;
            if (!status)
            {
                if (e.Key == Key.Tab)
                {
                    this.Dispatcher.BeginInvoke(delegate()
                    {
                        ccboProductDescription.Focus();
                    });
                }
            }
            else
            {
                if (status)
                {
                    if (e.Key == Key.Tab)
                    {
                        this.Dispatcher.BeginInvoke(delegate()
                        {
                            ctxtClientCode.Focus();
                        });
                    }
                }
            }
        }
        #endregion
        #region ProductDescription
        private void ccboProductDescription_KeyDown(object sender, KeyEventArgs e)
        {

            // Same pattern for the product box: Tab goes to the terminal ID box and Shift+Tab back
            // to the replacement code box. Nothing is redirected while the box is read-only.
            bool status = false;
            if (!ccboProductDescription.IsReadOnly)
            {
                //shiftkey
                if (Keyboard.Modifiers.HasFlag(ModifierKeys.Shift)) status = true;
                if (!status)
                {
                    if (e.Key == Key.Tab)
                    {
                        this.Dispatcher.BeginInvoke(delegate()
                        {
                            ctxtCtclTerminalID.Focus();
                        });
                    }
                }
                else
                {
                    if (status)
                    {

                        if (e.Key == Key.Tab)
                        {
                            this.Dispatcher.BeginInvoke(delegate()
                            {
                                ctxtJobClientCode.Focus();
                            });
                        }
                    }
                }
            }
        }
        #endregion
        private void ccboExchange_PopupOpened(object sender, RoutedEventArgs e)
        {
            // Stops a read-only combo from showing its list by closing the popup as soon as it
            // opens; an editable one stays open. The combo is taken from sender, so this handler
            // works for any combo it is attached to.
            ComboBoxEdit cboEdit = (ComboBoxEdit)sender;
            if (cboEdit.IsReadOnly)
                cboEdit.IsPopupOpen = false;
            else
                cboEdit.IsPopupOpen = true;
            cboEdit = null;
        }
        private void CheckRole()
        {
            // Asks the addon service for the rights of the mapping screen. The reply switches Add,
            // Edit and Delete; only the mapping constructor calls this.
            _AddonProxy = ServiceFactory.CreateAddonServiceClient();
            _AddonProxy.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            _AddonProxy.GetRolesDetailsAsync("CTCLTERMINALMAPPING", "CTCLTERMINALMAPPING", "CTCLTERMINALMAPPING");
        }

        #region CRUD Functions
        /// <summary>
        /// Builds the request for a parameter-mode save or delete from the form. The product code
        /// is found by matching the displayed description against _listProduct, and it stays 0 when
        /// no description matches. icuact gets the first letter of CurrCRUDState, so Inserted gives
        /// I, Updated gives U and Deleted gives D.
        /// </summary>
        private GetCtclTerminalMaster Assign()
        {
            int lnPrdCode = 0;
            for (int i = 0; i < _listProduct.Count; i++)
            {
                if (_listProduct[i].CPRODUCTDESCRIPTION == ccboProductDescription.Text)
                {
                    lnPrdCode = _listProduct[i].NPRODUCTCODE;
                    break;
                }
            }
            GetCtclTerminalMaster upd = new GetCtclTerminalMaster
            {
                Exchange = ccboExchange.Text,
                Terminal = ctxtTerminal.Text,
                ClientStartCode = ctxtClientCode.Text,
                ReplaceCode = ctxtJobClientCode.Text,
                ProductCode = lnPrdCode,
                CTCLTerminalID = ctxtCtclTerminalID.Text,
                icuact = Convert.ToString(CurrCRUDState).Substring(0, 1)
            };
            return upd;
        }
        private void SaveClick()
        {
            // Mapping mode sends the action letter, exchange, second terminal box, terminal ID and
            // dealer code to CtclTermMappingUpdate. Parameter mode sends Assign() to
            // GetCTCLTerminalOpr, and the reply is handled in mclient_GetCTCLTerminalOprCompleted.
            if (lcOptionType == "brGeneralMas2647")
            {

                lcExch = ccboExchange.Text;
                lcTerminal = ctxtTerminal1.Text;
                lcTerminalID = ctxtCtclTerminalID.Text;
                lcDealercode = leDealer.Text;
                mclient = ServiceFactory.CreateMasterClient();
                // Mapping save reply. A reply starting with 99 means success: the fields lock, the
                // pager comes back and the data reloads. Any other non-empty reply cancels the
                // transaction and shows the text after its first three characters. An empty reply
                // shows nothing and leaves the form as it is. A service error shows the error and
                // re-enables the pager.
                mclient.CtclTermMappingUpdateCompleted += new EventHandler<CtclTermMappingUpdateCompletedEventArgs>((src, s) =>
                {
                    if (s.Error != null)
                    {
                        myPager.IsEnabled = true;
                        MessageHelper.Show(s.Error);
                    }
                    else
                    {
                        if (!string.IsNullOrWhiteSpace(s.Result))
                        {
                            if (s.Result.Substring(0, 2) == "99")
                            {
                                MessageHelper.Show("Record " + CurrCRUDState + " Successfully",
                                            Convert.ToString(CurrCRUDState));
                                ReadOnly(true);
                                myPager.IsEnabled = true;
                                FillRecords("Normal");
                                ccboExchange.Focus();
                            }
                            else
                            {
                                crud.CancelTransaction();
                                MessageHelper.Show(s.Result.Substring(3));
                            }
                        }
                    }
                });
                mclient.CtclTermMappingUpdateAsync(CurrCRUDState.Substring(0, 1), lcExch, lcTerminal, lcTerminalID, lcDealercode);
            }
            else
            {
                IsLoading = true;

                mclient = ServiceFactory.CreateMasterClient();


                mclient.GetCTCLTerminalOprCompleted += new EventHandler<GetCTCLTerminalOprCompletedEventArgs>(mclient_GetCTCLTerminalOprCompleted);

                // After an insert the fields stay enabled, and the reply handler puts a blank
                // record back in the form. After an update the fields become read-only before the
                // reply arrives.
                if (Convert.ToString(CurrCRUDState) == "Inserted")
                    EnableDisable(true);
                if (Convert.ToString(CurrCRUDState) == "Updated")
                    ReadOnly(true);
                mclient.GetCTCLTerminalOprAsync(Assign(), Convert.ToString(CurrCRUDState));
            }
        }
        private void AddClick()
        {
            checkerror = 0;
            // Focus is queued on the dispatcher so it runs after the new DataContext below has
            // been applied.
            this.Dispatcher.BeginInvoke(delegate()
            {
                ccboExchange.Focus();
            });

            // A new record starts with exchange BSE and product code 0. The same defaults are used
            // again after a successful insert in mclient_GetCTCLTerminalOprCompleted.
            objNewterminl = new Model.GetCtclTerminalMaster
            {
                Exchange = "BSE",
                ProductCode = 0
            };

            LayoutRoot.DataContext = objNewterminl;
            ReadOnly(false);
            // Every field is unlocked and enabled for a new record, and the pager is disabled so
            // paging cannot replace the unsaved record.
            EnableDisable(true);
            myPager.IsEnabled = false;
            objNewterminl = null;
        }
        #endregion
        private void LoadData()
        {
            // Shared setup for both constructors. It creates the search dialog and its handlers,
            // starts with every field read-only but enabled, and marks terminal and client start
            // code as required. It then maps each crud delegate to its handler, configures the
            // copies box and starts the first FillRecords.
            frmSearch = new LDSearchWindow();
            CurrCRUDState = string.Empty;
            frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            frmSearch.Closed += new EventHandler(frmSearch_Closed);
            ccboExchange.SelectedIndex = 1;
            ReadOnly(true);
            EnableDisable(true);

            // Mandatory Controls properties
            MyControlManager.SetIsRequired(ctxtTerminal, true);
            MyControlManager.SetIsRequired(ctxtClientCode, true);
            _CurrCRUDControl = crud;

            // Add, Edit, Delete, Excel and Browse set CurrCRUDState before running, so their later
            // reply handlers can read it. Save, Print and Info leave the value from the preceding
            // action, which is how Save knows whether it is inserting or updating.
            crud.AddFunc = () => { CurrCRUDState = "Inserted"; btnBasic_AddClick(null, null); return true; };
            crud.EditFunc = () => { CurrCRUDState = "Updated"; btnBasic_EditClick(null, null); return true; };
            crud.DeleteFunc = () => { CurrCRUDState = "Deleted"; btnBasic_DeleteClick(null, null); return true; };
            crud.ExcelFunc = () => { CurrCRUDState = "Excel"; btnBasic_ExcelClick(null, null); return true; };
            crud.PrintFunc = () => { btnBasic_PrintClick(null, null); return true; };
            crud.SaveFunc = () => { btnBasic_SaveClick(null, null); return true; };
            crud.InfoFunc = () => { InfoClick(); return true; };
            crud.BrowseFunc = () => { CurrCRUDState = "Browse"; btnBasic_BrowseClick(null, null); return true; };
            // The crud control gets CommandValidate's result through this delegate.
            crud.ValidateFunc = () => { return CommandValidate(); };
            crud.CancelFunc = () =>
            {

                // Cancel drops the edit by reloading from the server, locks the fields and resets
                // the pager to row 1. EnableDisable(false) here is followed by the load reply's
                // EnableDisable(true) whenever records exist, so the fields end up enabled but
                // read-only.
                EnableDisable(false);
                ReadOnly(true);
                FillRecords("Normal");
                ln_RecNo = myPager._CurrRec = 1;
                this.Dispatcher.BeginInvoke(delegate()
                {
                    ccboExchange.Focus();
                });
                myPager.IsEnabled = true;
                IsLoading = false;
                crud.SetEnable(ButtonType.Info, false);
                return true;
            };

            // The navigation toolbar's OK action, which is pressed inside the print window, starts
            // the print request.
            navcrud.OkFunc = () =>
            {
                BasicButtons_OkClick(null, null);
                return true;
            };
            //Numeric Control Properties
            spnNosCopy.spnNoCpy.Mask = @"\d{1,2}";
            spnNosCopy.spnNoCpy.MaskType = MaskType.RegEx;
            spnNosCopy.spnNoCpy.AllowRoundOutOfRangeValue = true;
            spnNosCopy.spnNoCpy.MinValue = spnNosCopy.spnNoCpy.Increment = 1;
            spnNosCopy.spnNoCpy.Text = "1";
            cboSlctOtput.WidthComboSlctOutput = "120";

            // First load of records and lookup lists; mclient_getCTCLTerminalLoadCompleted binds
            // the first record.
            FillRecords("Normal");

            crud.SetEnable(ButtonType.Info, false);

        }
        private void InfoClick()
        {
            // Turns on the base control's shortcut help, which shows the grid filled in
            // ShortCutBind.
            base.ShowShortcutKeyInfo = true;
        }
        private void ShortCutBind()
        {
            // Fills the shortcut help grid with eight entries of action name, key combination and
            // description. For Add, Edit and Delete, STr4 holds a code that is CTCLTERMINALMAPPING
            // in mapping mode and a separate code for each action otherwise. The list is dropped
            // once FillGrid has it.
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Add",
                STr2 = "Alt + A",
                STr3 = "Add new Data",
                STr4 = (lcOptionType == "brGeneralMas2647") ? "CTCLTERMINALMAPPING" : "CTCLTERMINALADD",
            });

            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Edit",
                STr2 = "Alt + E",
                STr3 = "Edit Previous Data",
                STr4 = (lcOptionType == "brGeneralMas2647") ? "CTCLTERMINALMAPPING" : "CTCLTERMINALEDIT",
            });
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Delete",
                STr2 = "Alt + X",
                STr3 = "Delete Data",
                STr4 = (lcOptionType == "brGeneralMas2647") ? "CTCLTERMINALMAPPING" : "CTCLTERMINALDELETE",
            });
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Save",
                STr2 = "Alt + S",
                STr3 = "Save Data"
            });
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Cancel",
                STr2 = "Alt + C",
                STr3 = "Cancel Data"
            });
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Browse",
                STr2 = "Alt + B",
                STr3 = "Browse Data"
            });
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Excel",
                STr2 = "Alt + Q",
                STr3 = "Export to Excel"
            });
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Print",
                STr2 = "Alt + P",
                STr3 = "Print Data"
            });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
            lstShortcutInfo = null;
        }
        #region Validations
        private bool CommandValidate()
        {
            // Returns false at the first failed rule, after showing a message that points to the
            // offending box. Rules are checked in this order: terminal, client start code,
            // replacement code, then the NSE terminal ID length. Mapping mode checks only the
            // second terminal box and the NSE length.
            errorMsg = string.Empty;
            int k;
            string lcStr;
            bool lbStr = false;
            if (lcOptionType == "brGeneralMas2647")
            {
                if (string.IsNullOrWhiteSpace(ctxtTerminal1.Text))
                {
                    MessageHelper.Show("Terminal Number cannot be Left Empty.", "Message", ctxtTerminal1);
                    return false;
                }
            }
            else
            {
                if (string.IsNullOrWhiteSpace(ctxtTerminal.Text))
                {
                    MessageHelper.Show("Terminal Number cannot be Left Empty.", "Message", ctxtTerminal);
                    return false;
                }
            }
            // For example, "ABC" passes the empty check but fails the next one because its last
            // character is C, while "ABC%" passes.
            if (string.IsNullOrWhiteSpace(ctxtClientCode.Text) && lcOptionType != "brGeneralMas2647")
            {
                MessageHelper.Show("Client Code Beginning With cannot be Left Empty.", "Message", ctxtClientCode);
                return false;
            }
            else if (!string.IsNullOrWhiteSpace(ctxtClientCode.Text) && lcOptionType != "brGeneralMas2647")
            {
                // Only the final character is tested, so "A%" and "A%B%" pass and "A%B" fails.
                k = ctxtClientCode.Text.Length;
                lcStr = ctxtClientCode.Text.Substring(k - 1);
                if (lcStr != "%")
                {
                    MessageHelper.Show("Client Code Beginning With Should Contain % as Last Character.", "Message", ctxtClientCode);
                    return false;
                }

            }
            if (string.IsNullOrWhiteSpace(ctxtJobClientCode.Text) && lcOptionType != "brGeneralMas2647")
            {
                MessageHelper.Show("Replace Client Code cannot be Left Empty.", "Message", ctxtJobClientCode);

                return false;
            }
            else if (!string.IsNullOrWhiteSpace(ctxtJobClientCode.Text) && lcOptionType != "brGeneralMas2647")
            {
                // checkerror is 1 only when the last name lookup for this box found nothing or
                // failed.
                if (checkerror == 1)
                {
                    MessageHelper.Show("Code entered does not exist in the Master.", "Message", ctxtJobClientCode);

                    return false;
                }
            }
            if (!string.IsNullOrEmpty(ccboExchange.Text))
            {
                if (ccboExchange.Text == "NSE")
                {
                    // A length of 16 or more is refused for NSE, so 15 characters is the longest
                    // accepted, which matches the NSE input mask.
                    if (ctxtCtclTerminalID.Text.Length >= 16)
                    {
                        MessageHelper.Show("The CTCL Terminal ID For NSE should be 15 Digit ", "Message", ctxtCtclTerminalID);

                        return false;
                    }
                }
            }
            return true;
        }
        #endregion
        #region UserCustomizations
        private void ReadOnly(bool status)
        {
            // Sets the read-only flag on the editable fields of both modes; the client name box is
            // not included.
            leDealer.IsReadOnly = status;
            ccboExchange.IsReadOnly = status;
            ccboProductDescription.IsReadOnly = status;
            ctxtTerminal.IsReadOnly = status;
            ctxtTerminal1.IsReadOnly = status;
            ctxtClientCode.IsReadOnly = status;
            ctxtCtclTerminalID.IsReadOnly = status;
            ctxtJobClientCode.IsReadOnly = status;

        }
        private void EnableDisable(bool status)
        {
            // Sets IsEnabled on the same fields plus the client name box. Edit calls this with
            // false and then re-enables only chosen fields, so a field added here stays disabled
            // in Edit unless btnBasic_EditClick turns it back on.
            leDealer.IsEnabled = status;
            ccboExchange.IsEnabled = status;
            ccboProductDescription.IsEnabled = status;
            ctxtTerminal.IsEnabled = status;
            ctxtTerminal1.IsEnabled = status;
            ctxtClientCode.IsEnabled = status;
            ctxtCtclTerminalID.IsEnabled = status;
            ctxtJobClientCode.IsEnabled = status;
            ctxtJobClientName.IsEnabled = status;
        }
        #endregion
        #region BrowseWindow Functions
        private void CreateBrowseWindow()
        {
            try
            {
                // Uses report code 488. The nine columns are described by parallel pipe-separated
                // strings that line up by position. NROWNUMBER is the ninth column, with width 0
                // and hidden in both modes.
                browsewindow.SetReportCode("488");
                browsewindow.GridControl.FilterString = string.Empty;
                browsewindow.SearchTitle = (lcOptionType == "brGeneralMas2647") ? "CTCL Terminal Mapping"
                                                                                : "CTCL Terminal Parameters";
                browsewindow.SetFieldHeader("Exchange|Terminal|Start Code|Replace Client Code|Replace Client Name|Product|CTCL Terminal ID|Dealer Code|NROWNUMBER");
                browsewindow.SetDataType("C|C|C|C|C|C|C|C|C");
                browsewindow.SetFieldName("Exchange|Terminal|ClientStartCode|ReplaceCode|ClientName|ProductDescription|CTCLTerminalID|CDealercode|NROWNUMBER");

                // Mapping mode shows exchange, terminal, terminal ID and dealer. Parameter mode
                // shows every column except dealer and row number.
                if (lcOptionType == "brGeneralMas2647")
                    browsewindow.SetColumnVisible("Y|Y|N|N|N|N|Y|Y|N");
                else
                    browsewindow.SetColumnVisible("Y|Y|Y|Y|Y|Y|Y|N|N");
                browsewindow.SetColumnWidth("100|100|100|100|280|150|150|150|0");
                browsewindow.SetColumnSummary("N|N|N|N|N|N|N|N|N");
                browsewindow.ShowColumnChooser(false);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region FillRecords
        private void FillWholeRecords(string cCalledFor)
        {
            try
            {
                // Requests every record for the current mode. cCalledFor is sent as a request
                // argument and also as the user state, which mclient_getWholeCTCLTerminalCompleted
                // reads to tell Excel from Browse.
                IsLoading = true;
                mclient = ServiceFactory.CreateMasterClient();
                mclient.getWholeCTCLTerminalCompleted += new EventHandler<getWholeCTCLTerminalCompletedEventArgs>(mclient_getWholeCTCLTerminalCompleted);
                mclient.getWholeCTCLTerminalAsync(lcOptionType, cCalledFor, cCalledFor);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        private void FillRecords(string cCalledFor)
        {
            try
            {
                // Reloads records and lookup lists for the current mode with a null first argument
                // and true. Every caller sends the same request, and
                // mclient_getCTCLTerminalLoadCompleted resets the form to the first record.
                bool recno = true;
                IsLoading = true;
                mclient = ServiceFactory.CreateMasterClient();
                mclient.getCTCLTerminalLoadCompleted += new EventHandler<getCTCLTerminalLoadCompletedEventArgs>(mclient_getCTCLTerminalLoadCompleted);
                mclient.getCTCLTerminalLoadAsync(null, recno, lcOptionType);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        private void FetchRecords(int? RecordNumber)
        {
            try
            {
                // Finds the row whose NROWNUMBER equals the pager value in the cached list, binds
                // it, and brings ln_RecNo and the pager in line. For example, with records
                // numbered 1 to 3, moving to page 2 binds the record whose NROWNUMBER is 2. A
                // number with no match leaves the form unchanged.
                if (_listfinal.Count > 0)
                {
                    _listTempCTCL = _listfinal.Where(q => q.NROWNUMBER.Equals(RecordNumber)).ToList();
                    if (_listTempCTCL.Count > 0)
                    {
                        // The terminal ID box is set directly as well as through the new
                        // DataContext on the next line.
                        ctxtCtclTerminalID.Text = _listTempCTCL[0].CTCLTerminalID;
                        LayoutRoot.DataContext = _listTempCTCL[0];
                        ln_RecNo = RecordNumber;
                        myPager._CurrRec = (int)ln_RecNo;
                    }
                    _listTempCTCL = null;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Print

        private void btnBasic_PrintClick(object sender, BasicButtonArgs e)
        {
            // Printing needs a bound record. The output combo starts at index 2 with the file name
            // CTCLTERMINAL and the file name read-only. The Print button is then enabled and the
            // options window is shown modally; the OK delegate set in LoadData sends the request.
            if (LayoutRoot.DataContext != null)
            {
                cboSlctOtput.IsEnableFileName = cboSlctOtput.ReadOnlyTextFile = true;
                cboSlctOtput.ComboSelectedIndex = 2;
                cboSlctOtput.TextFileName = "CTCLTERMINAL";
                CTCLPrintFile = new BaseDXWindow();
                CTCLPrintFile.Title = Title + " Print Window";
                CTCLPrintFile.Content = biPrintPropertiesView;
                CTCLPrintFile._CurrActionControl = navcrud;
                navcrud.EnableButton(ButtonType.Print, true);

                CTCLPrintFile.ShowDialog();
                // Once the window closes, the field is cleared so the next print click builds a
                // new window.
                CTCLPrintFile.Closed += (Sender, Res) => { CTCLPrintFile = null; };
            }
            else
                MessageHelper.Show("No Records found for Print.");
        }
        private void wndPrintOption_Loaded(object sender, RoutedEventArgs e)
        {
            // Removes the Screen entry from the output choices when the window loads. The cast
            // requires the combo's items to be a List of tblld.
            if (((IList)cboSlctOtput.cboSelectOutput.ItemsSource).Count > 0)
            {
                _MainList = new List<tblld>();
                _MainList = (List<tblld>)cboSlctOtput.cboSelectOutput.ItemsSource;
                _MainList = _MainList.Where(obj => obj.Str1 != "Screen").ToList();
                cboSlctOtput.cboSelectOutput.ItemsSource = _MainList;
                _MainList = null;
            }
        }

        private void BasicButtons_OkClick(object sender, BasicButtonArgs e)
        {
            // Hides the print window and marks the view busy. The chosen output name is sent
            // twice, as action and as user state, and objService_getCTCLDosFileCompleted branches
            // on the user state.
            IsLoading = true;
            CTCLPrintFile.Hide();
            biPrintPropertiesView.IsBusy = true;
            getCTCL(cboSlctOtput.TextFileName.ToString(), Convert.ToInt32(spnNosCopy.SelectedValue),
                     CurrentCompany.Telnofen.ToString(), cboSlctOtput.SelectedItem.ToString(), cboSlctOtput.SelectedItem.ToString());
        }
        #endregion
        # region Print On disk
        private void getCTCL(string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, string vUserState)
        {

            // The Print button is disabled before the file name check, so it stays off in both
            // branches.
            navcrud.EnableButton(ButtonType.Print, false);

            try
            {
                // An empty file name stops here with a message and clears the busy flag. Nothing
                // is sent to the server.
                if (string.IsNullOrEmpty(cOutputFileName))
                {
                    MessageHelper.Show("File Name cannot be left empty.");
                    biPrintPropertiesView.IsBusy = false;
                }
                else
                {
                    objService = ServiceFactory.CreateMyReportsClient();
                    // The server receives the file name joined with the run date and time as
                    // name~date|time, for example CTCLTERMINAL~D|T, where D and T are the
                    // company's run date and run time.
                    RunDateTime = Convert.ToString(CurrentCompany.CRUNDATE) + '|' + Convert.ToString(CurrentCompany.CRUNTIME);
                    objService.getCTCLDosFileCompleted += new EventHandler<ReportDataProxy.getCTCLDosFileCompletedEventArgs>(objService_getCTCLDosFileCompleted);
                    objService.getCTCLDosFileAsync(cOutputFileName + '~' + RunDateTime, tnNoOfCopies, tcCompnayName, tcAction, vUserState);
                    RunDateTime = null;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        private void wndPrintOption_GotFocus(object sender, RoutedEventArgs e)
        {
            // Sets what can be changed for the chosen output. Printer allows a copy count but no
            // file name. Dos Preview and Window Preview fix copies at 1 and lock the name. File
            // allows both.
            if (cboSlctOtput.SelectedItem.Equals("Printer"))
            {
                spnNosCopy.ReadOnlySpinNOCopies = cboSlctOtput.IsEnableFileName = false;
                cboSlctOtput.ReadOnlyTextFile = true;
                spnNosCopy.IsTabStop = false;
            }
            else if (cboSlctOtput.SelectedItem.Equals("Dos Preview") | cboSlctOtput.SelectedItem.Equals("Window Preview"))
            {
                spnNosCopy.ReadOnlySpinNOCopies = cboSlctOtput.ReadOnlyTextFile = true;
                cboSlctOtput.IsEnableFileName = false;
                spnNosCopy.spnNoCpy.Text = "1";
                spnNosCopy.IsTabStop = true;
            }
            else if (cboSlctOtput.SelectedItem.Equals("File"))
            {
                cboSlctOtput.IsEnableFileName = true;
                spnNosCopy.ReadOnlySpinNOCopies = cboSlctOtput.ReadOnlyTextFile = false;
                spnNosCopy.IsTabStop = false;
            }
        }
        #region Completed Events
        #region DBLoginAccess Completed

        void _AddonProxy_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            // The handler detaches itself first, so a later role call starts with no stale
            // subscription.
            _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);

            // The reply is read by position: items 0, 1 and 2 switch Add, Edit and Delete.
            crud.SetEnable(ButtonType.Add, Convert.ToBoolean(e.Result[0]));
            crud.SetEnable(ButtonType.Edit, Convert.ToBoolean(e.Result[1]));
            crud.SetEnable(ButtonType.Delete, Convert.ToBoolean(e.Result[2]));
        }
        #endregion
        #region "mclient Completed Event"
        /*Fill Whole Record*/
        private void mclient_getWholeCTCLTerminalCompleted(object sender, getWholeCTCLTerminalCompletedEventArgs e)
        {
            // Handles the reply for Browse and Excel. The first container holds the record list,
            // which is bound to the browse grid. In Browse state the grid is added as a tab. For
            // Excel the grid is exported under a header that depends on the mode, and the export's
            // message is shown, or the transaction is cancelled when the export returns nothing.
            IsLoading = false;
            mclient.getWholeCTCLTerminalCompleted -= new EventHandler<getWholeCTCLTerminalCompletedEventArgs>(mclient_getWholeCTCLTerminalCompleted);
            _listCTCL = new List<Model.ListContainer>();

            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out _listCTCL, false, "",""))
                {
                    _list = DeCompressor.Execute<List<Model.GetCtclTerminalMaster>>(_listCTCL[0].ListItem, "");
                    // An empty list changes the form only after a delete, when the bound record is
                    // removed.
                    if (_list.Count == 0)
                    {
                        if (Convert.ToString(CurrCRUDState) == "Deleted")
                            LayoutRoot.DataContext = null;
                    }
                    else
                    {
                        if (_list.Count > 0)
                        {

                            browsewindow.GridControl.ItemsSource = _list;
                            this.browsewindow.GridControl.ShowLoadingPanel = false;
                            // Browse is chosen by CurrCRUDState, while Excel is chosen by the
                            // request's user state; both come from the same toolbar action.
                            if (CurrCRUDState.ToString() == "Browse")
                            {
                                base.AddTabItem(this.browsewindow.GridControl, string.Format("{0} - Browse Window", TitleHint));
                            }
                            else if (e.UserState.Equals("Excel"))
                            {
                                sRepHdr = "CTCL Terminal Master Details for Financial Year : " + CurrentCompany.FinancialYear;
                                if (lcOptionType == "brGeneralMas2647")
                                    sRepHdr = "CTCL Terminal Mapping Details for Financial Year : " + CurrentCompany.FinancialYear;
                                lcStr = TalteTra.ExportToExcel.ExportDataGrid(this.browsewindow.GridControl, "CTCLTerminalMaster", "CTCLTerminalMaster", sRepHdr, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0);
                                if (!string.IsNullOrWhiteSpace(lcStr))
                                    MessageHelper.Show(lcStr, "Export Done", "");
                                else
                                    crud.CancelTransaction();
                                sRepHdr = null;
                                lcStr = null;
                            }
                        }
                    }
                }
            }
            // The container list is dropped after use; _list stays bound to the grid.
            _listCTCL = null;
        }
        #endregion
        #region Print Completed

        /*Print On Window*/
        private void objService_getCTCLDosFileCompleted(object sender, ReportDataProxy.getCTCLDosFileCompletedEventArgs e1)
        {
            // Handles the print reply. It closes the print window and then branches on the output
            // name sent as user state. Window Preview unzips the returned XML and builds a report
            // with company, year, run date and time and the XML name. Dos Preview, File and
            // Printer pass the zip to PrintFactory.
            IsLoading = false;
            CTCLPrintFile.Close();
            objService.getCTCLDosFileCompleted -= new EventHandler<ReportDataProxy.getCTCLDosFileCompletedEventArgs>(objService_getCTCLDosFileCompleted);
            if (e1.UserState.Equals("Window Preview"))
            {
                biPrintPropertiesView.IsBusy = false;
                if (!DeCompressor.ErrorHandle(e1.Error, "", null, ""))
                    return;
                DeCompressor.UnZipFile(e1.Result, ".xml", false);
                CTCLTerminalMasterReport rpt = new CTCLTerminalMasterReport();
                rpt.Parameters["pTelnoFen"].Value = CurrentCompany.Telnofen;
                rpt.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                rpt.Parameters["RunDate"].Value = Convert.ToString(CurrentCompany.CRUNDATE);
                rpt.Parameters["RunTime"].Value = Convert.ToString(CurrentCompany.CRUNTIME);
                // The XML name is the zip name with ".zip" removed, so "data.zip" gives "data".
                rpt.Parameters["IMXMLFile"].Value = e1.Result.ZipName.Replace(".zip", "");
                ReportModel objmodel = new ReportModel(rpt, this);
            }
            else
            {
                if (e1.UserState.Equals("Dos Preview") || e1.UserState.Equals("File")
                     || e1.UserState.Equals("Printer"))
                {
                    if (DeCompressor.ErrorHandle(e1.Error, "", null, ""))
                    {
                        // Output codes passed to PrintFactory: File gives 2, Printer gives 1, and
                        // Dos Preview gives 4.
                        int sOutputFile = e1.UserState.Equals("File") ? 2 : e1.UserState.Equals("Printer") ? 1 : 4;
                        PrintFactory.PrintData(e1.Result.ZipName, e1.Result.ZipStream, sOutputFile, null, true);
                    }
                }

                // The busy flag is cleared for these outputs whether or not the reply had an
                // error.
                biPrintPropertiesView.IsBusy = false;
            }
        }
        #endregion
        #region Add/Upd/Del
        private void mclient_getClientNameCompleted(object sender, getClientNameCompletedEventArgs e1)

        {
            // Sets the name box from the reply row whose ReplaceCode matches the code box. An
            // empty reply or a failure sets checkerror to 1 and clears the name. A non-empty reply
            // with no matching row leaves both the name and checkerror unchanged.
            _listtemp = new List<Model.GetCtclTerminalMaster>();
            List<string> result;
            if (DeCompressor.ErrorHandle(e1.Error, "", null, "")
                && DeCompressor.Execute<List<Model.GetCtclTerminalMaster>>(e1.Result, out _listtemp, false, "", ""))
            {
                if (_listtemp.Count > 0)
                {
                    // The code box is read again here, so if the user changed it after the lookup
                    // started, the match is made against the new text.
                    result = _listtemp.Where(p => p.ReplaceCode.Equals(ctxtJobClientCode.Text)).Select(p => p.ClientName).ToList();
                    if (result.Count > 0)
                        ctxtJobClientName.Text = result[0];
                }
                else
                {
                    checkerror = 1;
                    ctxtJobClientName.Text = string.Empty;
                }
            }
            else
            {
                checkerror = 1;
                ctxtJobClientName.Text = string.Empty;
            }
            _listtemp = null;
        }
        private void mclient_getCTCLTerminalLoadCompleted(object sender, getCTCLTerminalLoadCompletedEventArgs e)
        {
            // Handles the load reply. Role data is applied to the crud buttons first. Then the
            // containers are read by position: 0 records, 1 exchanges, 2 products, 3 dealers. The
            // lookups are bound before any record, so the combos have items when the record binds.
            Helper.RoleButton(crud, e.RoleButton);
            mclient.getCTCLTerminalLoadCompleted -= new EventHandler<getCTCLTerminalLoadCompletedEventArgs>(mclient_getCTCLTerminalLoadCompleted);
            _listCTCL1 = new List<Model.ListContainer>();

            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {

                if (DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out _listCTCL1, false, "", ""))
                {
                    //Product Bind
                    _listProduct = DeCompressor.Execute<List<Model.ProductMaster>>(_listCTCL1[2].ListItem, "");
                    _listExchange = DeCompressor.Execute<List<ExchangeMaster>>(_listCTCL1[1].ListItem, "");

                    ccboProductDescription.ItemsSource = _listProduct;
                    ccboExchange.ItemsSource = _listExchange;
                    _getSortDealer = DeCompressor.Execute<List<getDealerMasterSC>>(_listCTCL1[3].ListItem, "");
                    // Dealers are listed sorted by name, and the dealer code is both the displayed
                    // and the stored value.
                    if (_getSortDealer != null)
                        leDealer.ItemsSource = _getSortDealer.OrderBy(i => i.CDealername);
                    leDealer.DisplayMember = "CDealercode";
                    leDealer.ValueMember = "CDealercode";

                    _listfinal = DeCompressor.Execute<List<Model.GetCtclTerminalMaster>>(_listCTCL1[0].ListItem, "");

                    // With no records the form has no DataContext, so Edit, Delete, Browse, Excel
                    // and Print show their no-record messages.
                    if (_listfinal.Count == 0)
                    {
                        if (Convert.ToString(CurrCRUDState) == "Deleted")
                            LayoutRoot.DataContext = null;
                        LayoutRoot.DataContext = null;
                    }
                    else
                    {
                        if (_listfinal.Count > 0)
                        {
                            // The pager gets one page per record, and FetchRecords matches each
                            // page number to NROWNUMBER.
                            LastRecordNumber = _listfinal.Count;
                            myPager.InitializePager(LastRecordNumber);
                            ctxtCtclTerminalID.Text = _listfinal[0].CTCLTerminalID;
                            LayoutRoot.DataContext = _listfinal[0];
                            ctxtJobClientName.CaretIndex = 0;
                            // The fields are enabled but stay read-only until Add or Edit unlocks
                            // them.
                            EnableDisable(true);
                            this.Dispatcher.BeginInvoke(delegate()
                            {
                                ccboExchange.Focus();
                            });
                        }
                    }
                }
            }
            _listCTCL1 = null;
            // IsLoading is cleared here after both successful and failed replies.
            IsLoading = false;
        }

        void mclient_GetCTCLTerminalOprCompleted1(object sender, GetCTCLTerminalOprCompletedEventArgs e)
        {

            // Handles the parameter-mode delete reply. No service error and a null result together
            // mean success, which shows a message, commits the transaction, reloads, and returns
            // the pager to row 1 with the Info button off.
            IsLoading = false;
            mclient.GetCTCLTerminalOprCompleted -= new EventHandler<GetCTCLTerminalOprCompletedEventArgs>(mclient_GetCTCLTerminalOprCompleted1);
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && e.Result == null)
            {
                MessageHelper.Show("Record Deleted Successfully.", "Delete", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                FillRecords("Normal");
                ln_RecNo = 1;
                myPager._CurrRec = 1;
                myPager.IsEnabled = true;
                crud.SetEnable(ButtonType.Info, false);
            }
            else if (e.Error == null)
            {
                // A non-null result is a rejection: the delete is cancelled and the reply shown.
                crud.CancelTransaction();
                MessageHelper.Show(e.Result);
            }
        }

        void mclient_GetCTCLTerminalOprCompleted(object sender, GetCTCLTerminalOprCompletedEventArgs e)
        {

            // Handles the parameter-mode save reply, where a null result means success. After an
            // insert the form gets a new blank record with BSE and product 0, and the transaction
            // is cancelled. After an update the fields lock and the data reloads.
            IsLoading = false;
            mclient.GetCTCLTerminalOprCompleted -= new EventHandler<GetCTCLTerminalOprCompletedEventArgs>(mclient_GetCTCLTerminalOprCompleted);
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (e.Result == null)
                {
                    MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully", "Save", ccboExchange);
                    if (CurrCRUDState.ToString() == "Inserted")
                    {
                        LayoutRoot.DataContext = new Model.GetCtclTerminalMaster { Exchange = "BSE", ProductCode = 0 };
                        crud.CancelTransaction();
                    }
                    if (CurrCRUDState.ToString() == "Updated")
                    {
                        ReadOnly(true);
                        EnableDisable(true);
                        FillRecords("Normal");
                        myPager.IsEnabled = true;
                    }
                    if (CurrCRUDState.ToString() == "Deleted")
                    {
                        FillRecords("Normal");
                        ln_RecNo = 1;
                        myPager._CurrRec = 1;
                        myPager.IsEnabled = true;
                    }
                    crud.SetEnable(ButtonType.Info, false);
                }
                else
                {
                    // A non-null result keeps the edit open and only moves focus: to the exchange
                    // box for inserts and to the client start code box for updates.
                    if (Convert.ToString(CurrCRUDState) == "Inserted")
                    {
                        this.Dispatcher.BeginInvoke(delegate()
                        {
                            ccboExchange.Focus();
                        });
                    }
                    else if (Convert.ToString(CurrCRUDState) == "Updated")
                    {
                        this.Dispatcher.BeginInvoke(delegate()
                        {
                            ctxtClientCode.Focus();
                        });
                    }
                }
            }
            else
            {
                // On a service error focus moves to the exchange box for inserts or to the
                // replacement code box for updates, and then the transaction is cancelled.
                if (CurrCRUDState.ToString() == "Inserted")
                {
                    this.Dispatcher.BeginInvoke(delegate()
                    {
                        ccboExchange.Focus();
                    });
                }
                if (CurrCRUDState.ToString() == "Updated")
                {
                    this.DelayedExecute(() =>
                    {
                        ctxtJobClientCode.Focus();
                    });
                }
                crud.CancelTransaction();
            }
        }
        #endregion
        #region Select Clientlist Dropdown data
        private void mclient_getClientListTableCTCLCompleted(object sender, getClientListTableCTCLCompletedEventArgs e)
        {
            // Handles the search reply. The columns are rebuilt and the grid filled. An empty list
            // clears the grid and shows "No Data Found" unless the dialog's refresh was used. The
            // loading panel that SearchClick turned on is hidden whether or not the reply had an
            // error.
            mclient.getClientListTableCTCLCompleted -= new EventHandler<getClientListTableCTCLCompletedEventArgs>(mclient_getClientListTableCTCLCompleted);
            terminal = null;

            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (DeCompressor.Execute<List<Model.getClientlisttable>>(e.Result, out terminal, true, "", ""))
                {
                    frmSearch.Columns.Clear();
                    CreateSearchWindow();
                    if (terminal.Count > 0)
                        frmSearch.ItemsSource = terminal;
                    else
                    {
                        frmSearch.ItemsSource = null;
                        if (!frmSearch.IsRefreshClick)
                            MessageHelper.Show("No Data Found");
                    }
                }
            }
            terminal = null;
            frmSearch.GridControl.ShowLoadingPanel = false;
        }
        #endregion
        #endregion
        #region ISetHeader Members

        public string GetTitle()
        {
            // The title depends on the mode, using the same names set in the constructors and the
            // browse window.
            return (lcOptionType == "brGeneralMas2647") ? "CTCL Terminal Mapping" : "CTCL Terminal Master";
        }

        #endregion
        #region IBaseControl Members

        public Control DefaultFocusableControl
        {
            // The exchange box is the first field of the focus cycle in both modes.
            get { return this.ccboExchange; }
        }
        #endregion
        #region Dispose
        public void Dispose()
        {
            // Aborts each live service client before detaching its completed handlers. Then it
            // detaches the control and dialog handlers and sets fields and named controls to null.
            // Every handler above reads these controls, so no handler of this class may run after
            // Dispose.
            if (mclient != null)
            {
                // Abort ends any pending call on the client now held in the field. Clients that
                // earlier calls created and the field has since replaced are not reached here.
                mclient.Abort();
                mclient.getClientListTableCTCLCompleted -= new EventHandler<getClientListTableCTCLCompletedEventArgs>(mclient_getClientListTableCTCLCompleted);
                mclient.GetCTCLTerminalOprCompleted -= new EventHandler<GetCTCLTerminalOprCompletedEventArgs>(mclient_GetCTCLTerminalOprCompleted);
                mclient.getWholeCTCLTerminalCompleted -= new EventHandler<getWholeCTCLTerminalCompletedEventArgs>(mclient_getWholeCTCLTerminalCompleted);
                mclient.getCTCLTerminalLoadCompleted -= new EventHandler<getCTCLTerminalLoadCompletedEventArgs>(mclient_getCTCLTerminalLoadCompleted);
                mclient.getClientNameCompleted -= new EventHandler<getClientNameCompletedEventArgs>(mclient_getClientNameCompleted);
                mclient.CtclTermMappingUpdateCompleted -= new EventHandler<CtclTermMappingUpdateCompletedEventArgs>((src, s) =>
                {
                });
                mclient = null;
            }
            if (objService != null)
            {
                objService.Abort();
                objService.getCTCLDosFileCompleted -= new EventHandler<ReportDataProxy.getCTCLDosFileCompletedEventArgs>(objService_getCTCLDosFileCompleted);
                objService = null;
            }
            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
                _AddonProxy = null;
            }
            // The control event handlers are detached before the control fields are set to null
            // below.
            ccboExchange.PopupOpened -= new RoutedEventHandler(ccboExchange_PopupOpened);
            ccboProductDescription.KeyDown -= new KeyEventHandler(ccboProductDescription_KeyDown);
            ctxtJobClientCode.GotFocus -= new RoutedEventHandler(ctxtJobClientCode_GotFocus);
            ctxtJobClientCode.KeyDown -= new KeyEventHandler(ctxtJobClientCode_KeyDown);
            ctxtJobClientCode.LostFocus -= new RoutedEventHandler(ctxtJobClientCode_LostFocus);
            if (frmSearch != null)
            {
                frmSearch.ItemsSource = null;
                frmSearch.Closed -= new EventHandler(frmSearch_Closed);
                frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                frmSearch = null;
            }
            if (browsewindow != null)
            {
                browsewindow.GridDoubleClickHandler -= new SearchBox.GridRowSelected(browsewindow_GridDoubleClickHandler);
                browsewindow = null;
            }
            ccboExchange.LostKeyboardFocus -= new KeyboardFocusChangedEventHandler(ccboExchange_LostKeyboardFocus);
            ccboExchange.SelectedIndexChanged -= new RoutedEventHandler(ccboExchange_SelectedIndexChanged);
            ctxtCtclTerminalID.PreviewLostKeyboardFocus -= new KeyboardFocusChangedEventHandler(ctxtCtclTerminalID_PreviewLostKeyboardFocus);
            ln_RecNo = null;
            checkerror = 0;
            LastRecordNumber = 0;
            searchFilter = null;
            CurrCRUDState = null;
            FieldHeader = null;
            FieldName = null;
            ColumnVisible = null;
            ColumnWidth = null;
            DataType = null;
            ColumnSummary = null;
            value = null;
            lcOptionType = null;
            lcExch = null;
            lcTerminal = null;
            lcTerminalID = null;
            errorMsg = null;
            sRepHdr = null;
            lcStr = null;
            RunDateTime = null;
            _listExchange = null;
            _listProduct = null;
            _listfinal = null;
            pledgee = null;
            objdeab = null;
            objNewterminl = null;
            lstShortcutInfo = null;
            _listCTCL = null;
            _list = null;
            _listCTCL1 = null;
            _listTempCTCL = null;
            obj = null;
            _MainList = null;
            _listtemp = null;
            terminal = null;
            // A chained assignment: the value null is assigned right to left, so both combos lose
            // their ItemsSource and the column builder field is cleared.
            ccboProductDescription.ItemsSource = ccboExchange.ItemsSource = generateCol = null;
            btnClientCode = null;
            ccboProductDescription = ccboExchange = null;
            crud = null;
            biPrintPropertiesView = null;
            LayoutRoot.DataContext = null;
            ctxtClientCode = null;
            ctxtCtclTerminalID = null;
            ctxtJobClientCode = null;
            ctxtJobClientName = null;
            ctxtTerminal = null;
            ctxtTerminal1 = null;
            lytNosCopy = lytRepSlctn = null;
            myPager = null;
            navcrud = null;
            spnNosCopy = null;
            cboSlctOtput = null;
            // Content and DataContext are cleared while LayoutRoot is still reachable, before its
            // field is set to null on the next lines.
            Content = this.DataContext = null;


            LayoutRoot = null;
            crud = null;
            myPager = null;
            ccboExchange = null;
            ctxtTerminal = null;
            ctxtTerminal1 = null;
            ctxtClientCode = null;
            ctxtJobClientCode = null;
            btnClientCode = null;
            ctxtJobClientName = null;
            ccboProductDescription = null;
            ctxtCtclTerminalID = null;
            wndPrintOption = null;
            biPrintPropertiesView = null;
            lytRepSlctn = null;
            cboSlctOtput = null;
            lytNosCopy = null;
            spnNosCopy = null;
            navcrud = null;
        }
        #endregion
    }
}
