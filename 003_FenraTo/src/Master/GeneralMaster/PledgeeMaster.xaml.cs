/*
 * Runs one screen that serves four master-data options, picked by the OptionType string given to
 * the constructor: "brGeneralMas1565" (pledgee), "brGeneralMas2285" (POA ID), "brGeneralMas2954"
 * (exchange setup code mapping) and "brSegmentPro1878" (sub-product). LoadData relabels the shared
 * controls for the option, wires the crud toolbar delegates and starts FillRecords. The
 * asynchronous completion handlers of FillRecords cache the fetched list, size the pager, and then
 * either bind the first record or fill the browse or Excel grid. Each toolbar delegate sets
 * CurrCRUDState before it calls its handler, and the Assign methods and the save and delete
 * callbacks branch on that field.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.IO;
using System.Windows;
using System.Windows.Controls;
using System.Reflection;
using System.Diagnostics;
using AppControls;
using DevExpress.Data;

namespace FenraTo.Master.GeneralMaster
{
    public partial class PledgeeMaster : BaseControl,IBaseControl
    {
        #region ................ Local Variables ................
        /// <summary>
        /// Used only as a column builder: SearchColumnGenerator calls its Generate method to lay
        /// out the columns on mSearchBox's grid, so this instance is never shown itself.
        /// </summary>
        SearchBox mBrowseBox = new SearchBox();
        ReportDataProxy.MyServiceClient mDos = null;
        /// <summary>
        /// Filled by mClient_GetSetupAccountsMasterCompleted from the first container of the
        /// setup-accounts reply.
        /// </summary>
        private List<Model.GetSetupAccountsMaster> loSetupHeader;
        /// <summary>
        /// Account search window for the account code combo. LoadSearchWin replaces this instance
        /// on every open, while EventCollections (run for "brGeneralMas2954" during LoadData)
        /// attaches handlers to the instance created here at construction.
        /// </summary>
        LDSearchWindow mSearchBox = new LDSearchWindow();
        /// <summary>
        /// Print dialog created anew by each print click; the print completion handlers close it
        /// when the output is "Window Preview".
        /// </summary>
        public BaseDXWindow PldgeeMastPrint = null;
        String acccode = string.Empty;
        /// <summary>
        /// Report-service client. FillRecords, getPledgee and getPOAID each replace it with a fresh
        /// client, and the completion handlers detach themselves from whatever instance this field
        /// holds when they run.
        /// </summary>
        ReportDataProxy.MyServiceClient objService = null;
        /// <summary>
        /// Master-service client, likewise replaced by a fresh client before each request that uses
        /// it (save, delete, list loads, product list, account search).
        /// </summary>
        MasterProxy.MasterServiceClient mClient = null;
        DayToDayProxy.DayToDayServiceClient loData = null;
        SearchBox searchbox = null;
        /// <summary>
        /// Row number of the record on screen, matched against each model's NROWNUMBER; starts at 1
        /// and is reset to 1 after a cancel or a successful delete.
        /// </summary>
        int? ln_RecNo = 1;
        /// <summary>
        /// Total record count taken from e.count of the last non-empty list fetch; it sizes the
        /// pager and is the fallback pager position when FetchRecords finds no cached list.
        /// </summary>
        int LastRecordNumber = 0;
        /// <summary>
        /// Holds "Inserted", "Updated", "Deleted" or empty. The crud delegates set it, the Assign
        /// methods take its first letter as the action code, and the completion handlers choose
        /// their follow-up by it.
        /// </summary>
        String CurrCRUDState = null;
        /// <summary>
        /// Zip name of the last list fetch; getPledgee and getPOAID put it into the request string
        /// sent to the print service.
        /// </summary>
        String FileName = null;
        /// <summary>
        /// Option code from the constructor; almost every method branches on it, so it must be set
        /// before InitializeComponent's follow-up calls run.
        /// </summary>
        string OptionType = string.Empty;
        String _Title = string.Empty;
        String errorMsg = string.Empty;
        String lcOption = string.Empty;
        String lcSql = string.Empty;
        String str = string.Empty;
        string RunDateTime = string.Empty;
        string sRepHdr = string.Empty;
        String lcStr = string.Empty;
        /// <summary>
        /// Cached pledgee rows from the last fetch; FetchRecords pages through this list locally by
        /// NROWNUMBER without calling the service again.
        /// </summary>
        List<Model.SCGetPledgeeMaster> pledgeelist = null;
        /// <summary>
        /// Cached POA ID rows for options "brGeneralMas2285" and "brGeneralMas2954"; Validations
        /// also scans it for duplicate transaction ids.
        /// </summary>
        List<Model.POAIDMasterEntity> POAIdList = null;
        /// <summary>
        /// Cached sub-product rows for "brSegmentPro1878", paged locally by FetchRecords.
        /// </summary>
        List<Model.SubProductMasterSC> SubProdList = null;
        /// <summary>
        /// Product list for the product combo; once it is non-null, BasicButtons_AddClick skips
        /// reloading it.
        /// </summary>
        List<Model.ProductMaster> _listProductMaster = null;
        List<Model.tblld> _MainList = null; //this is for cboSelectOutput _Maintain and make a duplicate list
        /// <summary>
        /// Rows for the shortcut-key help grid, rebuilt by ShortCutBind.
        /// </summary>
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        Model.POAIDMasterEntity POAIdMaster = null;
        Model.SubProductMasterSC SubProdMast = null;
        string pagestate = string.Empty;
        List<Model.CCLookUp> _listCCLookUp = null;
        #endregion

        #region ..............Constructors with Param.............

        public PledgeeMaster(string pOptionType)
        {
            // The option code is stored before InitializeComponent, and CurrCRUDState is set to
            // empty before ReadOnly runs, because ReadOnly calls ToString on CurrCRUDState for the
            // pledgee option and would throw on null.
            AllowMultipleInstance = false;
            OptionType = pOptionType;
            this.InitializeComponent();
            _CurrActionControl = this.navCrud;
            CurrCRUDState = string.Empty;
            // Only the pledgee option shows the CC/CM code label and combo; the other options keep
            // whatever visibility the markup gives them.
            if (pOptionType == "brGeneralMas1565") { lblCCCCode.Visibility = System.Windows.Visibility.Visible; cboCCCCode.Visibility = System.Windows.Visibility.Visible; }
            // The screen starts in view mode: fields disabled and read-only until Add or Edit
            // unlocks them.
            EnableDisable(false);
            ReadOnly(true);
            // LoadData relabels the controls, starts the first record fetch and wires the toolbar,
            // so the screen is usable only after its asynchronous callbacks return.
            LoadData();
            ShortCutBind();
        }
        #endregion

        #region .............Neutral Methods...........
        /// <summary>
        /// This will understand a call for printing.the call will come up either after the click o print option or after the confirmation message of print.
        /// </summary>
        private void BasicButtons_OkClick(object sender, BasicButtonArgs e)
        {
            // The busy indicator raised here is cleared by getPledgee or getPOAID when the file
            // name is empty, or by the print completion handler once the service replies.
            biPrintPropertiesView.IsBusy = true;
            // The selected output text is passed both as the action and as the user state, so the
            // completion handler can read the output kind ("Window Preview", "Printer", "File",
            // "Dos Preview") back from e.UserState. Only the pledgee and POA ID options have a
            // print path here.
            if (OptionType == "brGeneralMas1565")
                getPledgee(cboSlctOtput.TextFileName.ToString(), Convert.ToInt32(spnNosCopy.SelectedValue), CurrentCompany.Telnofen.ToString(), cboSlctOtput.SelectedItem.ToString(), cboSlctOtput.SelectedItem.ToString());
            else if (OptionType == "brGeneralMas2285")
                getPOAID(cboSlctOtput.TextFileName.ToString(), Convert.ToInt32(spnNosCopy.SelectedValue), CurrentCompany.Telnofen.ToString(), cboSlctOtput.SelectedItem.ToString(), cboSlctOtput.SelectedItem.ToString());
        }

        /// <summary>
        /// This will fill the record respective to the Row selected in the window, event will trigger when double click gets done on a window.
        /// </summary>
        void searchbox_GridDoubleClickHandler(int selectrow)
        {
            // A negative focused row handle means no data row is focused, so a double-click on a
            // header or an empty grid loads nothing.
            if (searchbox.GridControl.View.FocusedRowHandle >= 0)
            {
                if (OptionType == "brGeneralMas1565")
                {
                    Model.SCGetPledgeeMaster Pmast = this.searchbox.GridControl.SelectedItem as Model.SCGetPledgeeMaster;
                    // The pager, its text box and ln_RecNo are all moved to the row's NROWNUMBER,
                    // so later paging continues from the chosen record.
                    myPager._CurrRec = Pmast.NROWNUMBER;
                    myPager.TxtTop.Text = Convert.ToString(Pmast.NROWNUMBER);
                    ln_RecNo = myPager._CurrRec;
                    // Binding the row as DataContext fills the bound fields; the product combo,
                    // closure date, check boxes and CC code are then set explicitly as well.
                    LayoutRoot.DataContext = Pmast;
                    cboProduct.EditValue = Pmast.nproductcode;
                    dtStart.DateTime = Pmast.dclosuredate;
                    // Only a stored value of exactly 1 checks the box; 0 or any other number
                    // leaves it unchecked.
                    chknexchangemargin.IsChecked = (Pmast.nexchangemargin == 1 ? true : false);
                    chkFundingacc.IsChecked = Pmast.nFundedstock == 1 ? true : false;
                    cboCCCCode.Text = Pmast.iCCMCCCODE;
                }
                else if (OptionType == "brGeneralMas2285")
                {
                    Model.POAIDMasterEntity POAId = this.searchbox.GridControl.SelectedItem as Model.POAIDMasterEntity;
                    myPager._CurrRec = POAId.NROWNUMBER;
                    myPager.TxtTop.Text = Convert.ToString(POAId.NROWNUMBER);
                    ln_RecNo = myPager._CurrRec;
                    LayoutRoot.DataContext = POAId;
                }
                else if (OptionType == "brGeneralMas2954")
                {
                    Model.POAIDMasterEntity POAId = this.searchbox.GridControl.SelectedItem as Model.POAIDMasterEntity;
                    myPager._CurrRec = POAId.NROWNUMBER;
                    myPager.TxtTop.Text = Convert.ToString(POAId.NROWNUMBER);
                    ln_RecNo = myPager._CurrRec;
                    cboAccCode.Text = POAId.OOWNCODE;
                    // For the setup-code mapping option the account code is shown in the combo and
                    // also kept in acccode.
                    LayoutRoot.DataContext = POAId; acccode = POAId.OOWNCODE;
                }
                else if (OptionType == "brSegmentPro1878")
                {
                    Model.SubProductMasterSC SubProMast = this.searchbox.GridControl.SelectedItem as Model.SubProductMasterSC;
                    myPager._CurrRec = SubProMast.NROWNUMBER;
                    myPager.TxtTop.Text = Convert.ToString(SubProMast.NROWNUMBER);
                    ln_RecNo = myPager._CurrRec;
                    LayoutRoot.DataContext = SubProMast;
                }
                // Switches back to the first tab so the user sees the record that was just loaded.
                TabControl.SelectedIndex = 0;
            }
        }
        /// <summary>
        /// This will enable the exchange margin or the funding account option depending on the product code.
        /// </summary>
        private void enabledisableexcahngemargin()
        {
            // Reads nproductcode through the SCGetPledgeeMaster property, so DataContext must hold
            // a pledgee model here. Product code 0 allows only exchange margin and clears funding
            // account; any other code allows only funding account and clears exchange margin. A
            // freshly added record has nproductcode 0, so Add leaves exchange margin enabled.
            if (SCGetPledgeeMaster.nproductcode == 0)
            {
                chknexchangemargin.IsEnabled = true;
                chkFundingacc.IsEnabled = false;
                chkFundingacc.IsChecked = false;
            }
            else
            {
                chknexchangemargin.IsEnabled = false;
                chkFundingacc.IsEnabled = true;
                chknexchangemargin.IsChecked = false;
            }
        }
        /// <summary>
        /// This event is to Add inside module, event will trigger when normal Add click gets done.
        /// </summary>
        private void BasicButtons_AddClick(object sender, BasicButtonArgs e)
        {
            if (OptionType == "brGeneralMas1565")
            {
                // A blank model replaces the bound record; the date is set to now and
                // enabledisableexcahngemargin then sees product code 0.
                LayoutRoot.DataContext = new Model.SCGetPledgeeMaster();
                dtStart.DateTime = DateTime.Now;
                chkFundingacc.IsChecked = false;
                enabledisableexcahngemargin();
            }

            else if (OptionType == "brGeneralMas2285")
            {
                LayoutRoot.DataContext = new Model.POAIDMasterEntity();
            }

            else if (OptionType == "brGeneralMas2954")
            {
                // Setup-code mapping unlocks both the transaction code and the account code combo,
                // which EnableDisable does not cover for this option.
                LayoutRoot.DataContext = new Model.POAIDMasterEntity();
                lblacccode.Visibility = System.Windows.Visibility.Visible;
                ctxtTranscode.IsEnabled = true;
                ctxtTranscode.IsReadOnly = false;
                cboAccCode.IsEnabled = true;
                cboAccCode.IsReadOnly = false;
            }

            else if (OptionType == "brSegmentPro1878")
            {
                // In add mode the free-text main product box is swapped for the product combo; the
                // cancel delegate swaps them back. SubProductAssign reads the combo's text when
                // the state is "Inserted".
                ntxtMainProductCode.Visibility = System.Windows.Visibility.Collapsed;
                cboProduct.Visibility = System.Windows.Visibility.Visible;
                // The product list is requested only once. The empty string argument means
                // mClient_getProductMasterCompleted takes its non-pledgee branch and binds the
                // list straight to cboProduct.
                if (_listProductMaster == null)
                {
                    EnableDisable(true);
                    ReadOnly(false);
                    IsLoading = true;
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.getProductMasterCompleted += new EventHandler<MasterProxy.getProductMasterCompletedEventArgs>(mClient_getProductMasterCompleted);
                    mClient.getProductMasterAsync(string.Empty);
                }
                LayoutRoot.DataContext = new Model.SubProductMasterSC();
            }
            // Runs after the per-option setup for every option, so the fields end up enabled and
            // writable even for options that EnableDisable does not handle.
            EnableDisable(true);
            ReadOnly(false);
            if (OptionType != "brSegmentPro1878")
                ctxtPledgeedpid.Focus();
            else
                ntxtProductCode.Focus();
            // The pager is disabled during entry because a page change replaces DataContext.
            // Cancel, or a successful update or delete, enables it again.
            myPager.IsEnabled = false;
        }

        /// <summary>
        /// This Event is to be called when the save button is been clicked.
        /// </summary>
        private void BasicButtons_SaveClick(object sender, BasicButtonArgs e)
        {
            // Conversion errors thrown while building the model in the Assign methods (for example
            // non-numeric product text) are caught here, shown, logged and the busy flag is
            // cleared.
            try
            {
                SaveClick();
            }

            catch (Exception Ex)
            {
                IsLoading = false;
                MessageHelper.Show(Ex.Message);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void wndPrintOption_GotFocus(object sender, System.Windows.RoutedEventArgs e)
        {
            // Adjusts the print options for the chosen output. "Printer" allows a copy count but
            // no file name; both preview kinds lock the copy count and force it to "1"; "File"
            // allows editing both the file name and the copy count.
            if (cboSlctOtput.SelectedItem.Equals("Printer"))
            {
                cboSlctOtput.IsEnableFileName = false;
                cboSlctOtput.ReadOnlyTextFile = true;
                spnNosCopy.ReadOnlySpinNOCopies = false;
            }
            else if (cboSlctOtput.SelectedItem.Equals("Dos Preview") | cboSlctOtput.SelectedItem.Equals("Window Preview"))
            {
                spnNosCopy.ReadOnlySpinNOCopies = true;
                cboSlctOtput.ReadOnlyTextFile = true;
                cboSlctOtput.IsEnableFileName = false;
                spnNosCopy.spnNoCpy.Text = "1";
            }
            else if (cboSlctOtput.SelectedItem.Equals("File"))
            {
                cboSlctOtput.IsEnableFileName = true;
                cboSlctOtput.ReadOnlyTextFile = false;
                spnNosCopy.ReadOnlySpinNOCopies = false;
            }
        }
        /// <summary>
        /// This will help to set the cursor in combo box at program start up, when open pop up first time.
        /// </summary>
        private void wndPrintOption_Opened(object sender, EventArgs e)
        {
            // Focus is deferred with DelayedExecute, so the output combo receives it after the
            // popup has finished opening.
            this.DelayedExecute(() =>
            {
                cboSlctOtput.Focus();
            });
        }

        /// <summary>
        /// Typed view of LayoutRoot.DataContext; the cast throws if DataContext holds a POA ID or
        /// sub-product model, so only pledgee code paths should read it.
        /// </summary>
        public Model.SCGetPledgeeMaster SCGetPledgeeMaster
        {
            get { return (Model.SCGetPledgeeMaster)LayoutRoot.DataContext; }
            set { LayoutRoot.DataContext = value; }
        }
        /// <summary>
        /// These methods will understand a call for edit, delete, print. Inside all 3 events There is two cases of work ahead. One if record there second if no records are there.
        /// </summary>
        private void BasicButtons_EditClick(object sender, BasicButtonArgs e)
        {
            // Edit needs a bound record. Each option unlocks only the fields that may change: key
            // fields such as DP code and DP ID, the transaction code or the product codes stay
            // disabled.
            if (this.LayoutRoot.DataContext != null)
            {
                if (OptionType == "brGeneralMas1565")
                {
                    ctxtPledgeename.IsEnabled = true;
                    // Chained assignment: all listed pledgee editors become writable in one
                    // statement, then enabledisableexcahngemargin narrows the two check boxes by
                    // product code.
                    ctxtPledgeename.IsReadOnly = ntxtFundingallowed.IsReadOnly = cboCCCCode.IsReadOnly = cboProduct.IsReadOnly = dtStart.IsReadOnly = chknexchangemargin.IsReadOnly = chkFundingacc.IsReadOnly = false;
                    ntxtFundingallowed.IsEnabled = cboCCCCode.IsEnabled = cboProduct.IsEnabled = dtStart.IsEnabled = chknexchangemargin.IsEnabled = chkFundingacc.IsEnabled = true;
                    ctxtPledgeedpcode.IsEnabled = ctxtPledgeedpid.IsEnabled = false;
                    ctxtPledgeename.Focus(); enabledisableexcahngemargin();
                }
                else if (OptionType == "brGeneralMas2285")
                {
                    ctxtTranscode.IsEnabled = ctxtPledgeedpid.IsEnabled = false;
                    ctxtPledgeedpid.Focus();
                }
                else if (OptionType == "brGeneralMas2954")
                {
                    lblacccode.Visibility = System.Windows.Visibility.Visible;
                    ctxtTranscode.IsEnabled = false;
                    cboAccCode.IsEnabled = true;
                    cboAccCode.IsReadOnly = false;
                    cboAccCode.Focus();
                }
                else if (OptionType == "brSegmentPro1878")
                {
                    // Sub-product edits may change only the description; both product codes stay
                    // disabled.
                    ntxtProductCode.IsEnabled = ntxtMainProductCode.IsEnabled = false;
                    ctxtProductDesc.IsEnabled = true;
                    ctxtProductDesc.IsReadOnly = false;
                    ctxtProductDesc.Focus();
                }
                myPager.IsEnabled = false;
            }
            else
                MessageHelper.Show("No record to Edit.");
        }

        /// <summary>
        /// This will understand a call for Delete.the call can be either for single record or for multiple record. in case of multiple records, Control will be taken to Process Class.
        /// </summary>
        private void BasicButtons_DeleteClick(object sender, BasicButtonArgs e)
        {
            // Delete sends the current form values through the same Assign method and service call
            // as Save, with CurrCRUDState "Deleted" giving the action letter "D". The shared
            // completion handler then reloads and resets to record 1.
            if (this.LayoutRoot.DataContext != null)
            {
                myPager.IsEnabled = false;
                // A fresh master client is created before subscribing, so the completion handler
                // attached below belongs to this request only.
                mClient = ServiceFactory.CreateMasterClient();
                if (OptionType == "brGeneralMas1565")
                {
                    mClient.GetPledgeeDetailsCompleted += new EventHandler<MasterProxy.GetPledgeeDetailsCompletedEventArgs>(mClient_GetPledgeeDetailsCompleted);
                    mClient.GetPledgeeDetailsAsync(PledgeeAssign(), Convert.ToString(CurrCRUDState));
                }
                else if (OptionType == "brGeneralMas2285" || OptionType == "brGeneralMas2954")
                {
                    mClient.GetPOAIDDetailsCompleted += new EventHandler<MasterProxy.GetPOAIDDetailsCompletedEventArgs>(mClient_GetPOAIDDetailsCompleted);
                    mClient.GetPOAIDDetailsAsync(POAIDAssign(), Convert.ToString(CurrCRUDState), OptionType);
                }
                else if (OptionType == "brSegmentPro1878")
                {
                    mClient.GetSubProductDetailsCompleted += new EventHandler<MasterProxy.GetSubProductDetailsCompletedEventArgs>(mClient_GetSubProductDetailsCompleted);
                    mClient.GetSubProductDetailsAsync(SubProductAssign(), Convert.ToString(CurrCRUDState));
                }
            }
            else
                MessageHelper.Show("Tables does not contain any record for Deletion.");

        }

        /// <summary>
        /// This will help when print hmenu is clicked,at the same time the cbo select output will get loaded.this will ininital load.
        /// </summary>
        private void wndPrintOption_Loaded(object sender, System.Windows.RoutedEventArgs e)
        {
            // Drops every "Screen" entry from the output choices and puts the filtered list back
            // as the source, so a later Loaded finds no "Screen" entry to drop.
            if (((System.Collections.IList)cboSlctOtput.cboSelectOutput.ItemsSource).Count > 0)
            {
                _MainList = new List<Model.tblld>();
                _MainList = (List<Model.tblld>)cboSlctOtput.cboSelectOutput.ItemsSource;
                _MainList = _MainList.Where(obj => obj.Str1 != "Screen").ToList();
                cboSlctOtput.cboSelectOutput.ItemsSource = _MainList;
            }
        }
        /// <summary>
        /// This event will be fired when the pager is been changed in Pledgee Master, to fetch the respective records.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            // The pager's new index is a row number, and FetchRecords looks it up in the cached
            // list without calling the service.
            ln_RecNo = e.NewValue;
            FetchRecords(ln_RecNo);
        }
        /// <summary>
        /// This will be called when the browse button has been clicked by the user. this will fill the data into the grid.
        /// </summary>
        private void BasicButtons_BrowseClick(object sender, BasicButtonArgs e)
        {
            // Browse requires a bound record. The search box is created once and its columns are
            // rebuilt for the option; FillRecords("Browse") then loads the rows, and the
            // completion handler fills the grid and adds it as a tab.
            if (this.LayoutRoot.DataContext != null)
            {
                if (searchbox == null) searchbox = new SearchBox();
                searchbox.GridDoubleClickHandler += new SearchBox.GridRowSelected(searchbox_GridDoubleClickHandler);
                CreateBrowseGrid();
                searchbox.Open();
                searchbox.GridView.ShowGroupPanel = searchbox.KeepPosition = false;
                searchbox.HorizontalAlignment = System.Windows.HorizontalAlignment.Center;
                searchbox.VerticalAlignment = System.Windows.VerticalAlignment.Center;
                searchbox.Height = 400;
                searchbox.GridControl.ShowLoadingPanel = true;
                FillRecords("Browse");
            }
            else
                MessageHelper.Show("No data found.");

        }

        /// <summary>
        /// This method will be called when the print button has been clicked. This will display the pop up for print for the respective form.
        /// </summary>
        private void BasicButtons_PrintClick(object sender, BasicButtonArgs e)
        {
            // The print dialog hosts biPrintPropertiesView; its OK button reaches
            // BasicButtons_OkClick through navCrud.OkFunc.
            if (this.LayoutRoot.DataContext != null)
            {
                PldgeeMastPrint = new BaseDXWindow();
                PldgeeMastPrint._CurrActionControl = this.navCrud;
                PldgeeMastPrint.Title = base.Title + " Printing";
                PldgeeMastPrint.Content = biPrintPropertiesView;
                PldgeeMastPrint.ShowDialog();
                cboSlctOtput.IsEnableFileName = cboSlctOtput.ReadOnlyTextFile = true;
                // Presets the output choice to index 1 and the default file name for the two
                // printable options.
                cboSlctOtput.ComboSelectedIndex = 1;
                if (OptionType == "brGeneralMas1565")
                    cboSlctOtput.TextFileName = "PLEDGEE";
                else if (OptionType == "brGeneralMas2285")
                    cboSlctOtput.TextFileName = "POAID";
            }
            else
                MessageHelper.Show("No Records found for Print.");
        }

        /// <summary>
        /// This will export the data into the excel, this will be called when the user click export to excel.
        /// </summary>
        private void BasicButtons_ExcelClick(object sender, BasicButtonArgs e)
        {
            GenerateExcelFile();
        }
        /// <summary>
        /// This will enable or disable the control based on the input given.
        /// </summary>
        private void cboProduct_LostFocus(object sender, System.Windows.RoutedEventArgs e)
        {
            // Same rule as enabledisableexcahngemargin, but judged by the combo's displayed text:
            // "0" enables exchange margin and clears funding account; any other text, blank
            // included, does the reverse.
            if (cboProduct.Text == Convert.ToString(0))
            {
                chknexchangemargin.IsEnabled = true;
                chkFundingacc.IsEnabled = false;
                chkFundingacc.IsChecked = false;
            }
            else
            {
                chknexchangemargin.IsEnabled = false;
                chkFundingacc.IsEnabled = true;
                chknexchangemargin.IsChecked = false;
            }
        }
        /// <summary>
        /// Repeats the LostFocus rule for keyboard focus loss, so the check boxes follow the
        /// product whichever focus event fires.
        /// </summary>
        private void cboProduct_LostKeyboardFocus(object sender, System.Windows.Input.KeyboardFocusChangedEventArgs e)
        {
            if (cboProduct.Text == Convert.ToString(0))
            {
                chknexchangemargin.IsEnabled = true;
                chkFundingacc.IsEnabled = false;
                chkFundingacc.IsChecked = false;
            }
            else
            {
                chknexchangemargin.IsEnabled = false;
                chkFundingacc.IsEnabled = true;
                chknexchangemargin.IsChecked = false;
            }
        }
        /// <summary>
        /// Loading Option wise data into the Precontrol Controls.
        /// </summary>
        public void LoadData()
        {
            // POA ID reuses the pledgee DP code and DP ID fields under new labels and hides the
            // name; Edit is hidden for this option.
            if (OptionType == "brGeneralMas2285")
            {
                lblPledgeeDpCode.Label = "POA DP Code";
                lblPledgeeDpId.Label = "POA DP Id";
                lblPledgeeName.Visibility = Visibility.Collapsed;
                lgMainGroup.Header = "POA ID Details";
                lgTopGroup.Header = "POA ID Master";
                TabHeader = "POA ID Master - Main Window";
                crud.ShowEdit = false;
            }
            // Setup-code mapping hides the pager and the DP fields, shows the transaction and
            // account code labels, hides Print, and attaches the account search window events.
            if (OptionType == "brGeneralMas2954")
            {
                lblPledgeeDpCode.Label = "Transaction Code";
                myPager.Visibility = Visibility.Collapsed;
                lblTranscode.Visibility = System.Windows.Visibility.Visible;
                lblacccode.Visibility = System.Windows.Visibility.Visible;
                lblPledgeeName.Visibility = lblPledgeeDpId.Visibility = lblPledgeeDpCode.Visibility = Visibility.Collapsed;
                lgMainGroup.Header = "Exchange Setup Code Mapping Master Details";
                lgTopGroup.Header = "Exchange Setup Code Mapping Master";
                TabHeader = "Exchange Setup Code Mapping Master - Main Window";
                crud.ShowEdit = true; crud.ShowPrint = false;
                pagestate = "Pageload";
                EventCollections();
            }
            else if (OptionType == "brSegmentPro1878")
            {
                crud.ShowPrint = false;
                lblProductCode.Visibility = lblMainProductCode.Visibility = lblProductDescription.Visibility = System.Windows.Visibility.Visible;
                lblPledgeeDpId.Visibility = lblPledgeeDpCode.Visibility = lblPledgeeName.Visibility = System.Windows.Visibility.Collapsed;
                lgMainGroup.Header = "Sub-Product Details";
                lgTopGroup.Header = "Sub-Product Master";
                TabHeader = "Sub-Product Master - Main Window";
            }
            else if (OptionType == "brGeneralMas1565")
            {
                lgMainGroup.Header = "Pledgee Details";
                lgTopGroup.Header = "Pledgee Master";
                TabHeader = "Pledgee Master - Main Window";
                lblMainProductCode.Visibility = lbldtStart.Visibility = lychknexchangemargin.Visibility = lyallow.Visibility = lychkFundingacc.Visibility = System.Windows.Visibility.Visible;
                lblMainProductCode.Label = "Product Code";
                cboProduct.Visibility = System.Windows.Visibility.Visible;
                cboProduct.Width = 100; ntxtFundingallowed.Width = 100; cboProduct.TabIndex = 4; ntxtFundingallowed.TabIndex = 5;
                ntxtMainProductCode.Visibility = System.Windows.Visibility.Collapsed;
                dtStart.DateTime = DateTime.Now;
                // The pledgee option requests products with its option code, and the reply carries
                // two lists: products for cboProduct and CC lookups for cboCCCCode.
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getProductMasterCompleted += new EventHandler<MasterProxy.getProductMasterCompletedEventArgs>(mClient_getProductMasterCompleted);
                mClient.getProductMasterAsync("brGeneralMas1565");
            }
            // Every option loads its records in "Normal" mode, which binds the first returned row
            // once the reply arrives.
            FillRecords("Normal");

            // The copy spinner accepts a two-digit number from 1 upward, starting at 1 and moving
            // by 1.
            spnNosCopy.spnNoCpy.Mask = "##"; // For Mask
            spnNosCopy.spnNoCpy.MaskType = DevExpress.Xpf.Editors.MaskType.Numeric; // For Mask Type
            spnNosCopy.spnNoCpy.AllowRoundOutOfRangeValue = true;
            spnNosCopy.spnNoCpy.MinValue = 1;
            spnNosCopy.spnNoCpy.Text = "1";
            spnNosCopy.spnNoCpy.Increment = 1;
            MyControlManager.SetIsRequired(ctxtPledgeedpid, true);
            MyControlManager.SetIsRequired(ctxtPledgeedpcode, true);
            _CurrCRUDControl = crud;
            // Each toolbar delegate sets CurrCRUDState before calling its handler, because
            // PledgeeAssign, POAIDAssign, SubProductAssign and the completion handlers all read
            // that state. Every delegate returns true.
            crud.AddFunc = () =>
            {
                CurrCRUDState = "Inserted";
                BasicButtons_AddClick(null, null);
                return true;
            };
            crud.EditFunc = () =>
            {
                CurrCRUDState = "Updated";
                BasicButtons_EditClick(null, null);
                return true;
            };
            crud.DeleteFunc = () =>
            {
                CurrCRUDState = "Deleted";
                BasicButtons_DeleteClick(null, null);
                return true;
            };
            crud.ExcelFunc = () =>
            {
                BasicButtons_ExcelClick(null, null);
                return true;
            };
            crud.PrintFunc = () =>
            {
                BasicButtons_PrintClick(null, null);
                return true;
            };
            crud.SaveFunc = () =>
            {
                BasicButtons_SaveClick(null, null);
                return true;
            };
            crud.BrowseFunc = () =>
            {
                BasicButtons_BrowseClick(null, null);
                return true;
            };
            crud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            // Cancel undoes the per-option changes made by Add and Edit, returns to view mode,
            // moves to record 1 and reloads the list so unsaved edits in the bound model are
            // discarded.
            crud.CancelFunc = () =>
            {
                if (OptionType == "brGeneralMas1565")
                {
                    chknexchangemargin.IsEnabled = chkFundingacc.IsEnabled = false;
                }
                if (OptionType == "brSegmentPro1878")
                {
                    ntxtMainProductCode.Visibility = System.Windows.Visibility.Visible;
                    cboProduct.Visibility = System.Windows.Visibility.Collapsed;
                }
                if (OptionType == "brGeneralMas2954")
                {
                    lblacccode.Visibility = System.Windows.Visibility.Visible;
                    cboAccCode.IsEnabled = false;
                    cboAccCode.IsReadOnly = ctxtTranscode.IsReadOnly = true;
                }
                EnableDisable(false);
                ReadOnly(true);
                // Row number and pager are reset before the reload; FillRecords then binds the
                // first row when it returns.
                ln_RecNo = 1; myPager._CurrRec = 1;
                myPager.IsEnabled = true;
                FillRecords("Normal");
                return true;
            };
            navCrud.OkFunc = () =>
            {
                BasicButtons_OkClick(null, null);
                return true;
            };
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        private void ShortCutBind()
        {
            // Builds the shortcut help rows. Pledgee and sub-product get Add, Edit and Delete; POA
            // ID gets Add and Delete; setup-code mapping gets only the five common rows added
            // after the branch.
            lstShortcutInfo = new List<tbllds>();
            if (OptionType == "brGeneralMas1565")
            {
                lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "PLEDGEEMASTERADD" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "PLEDGEEMASTEREDIT" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "PLEDGEEMASTERDELETE" });
            }
            else if (OptionType == "brGeneralMas2285")
            {
                lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "POAIDMASTERADD" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "POAIDMASTERDELETE" });
            }
            else if (OptionType == "brSegmentPro1878")
            {
                lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "SUBPRODUCTMASTERADD" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "SUBPRODUCTMASTEREDIT" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "SUBPRODUCTMASTERDEL" });
            }
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }

        /// <summary>
        /// This will make editable and non editable respect to the form.
        /// </summary>
        public void EnableDisable(bool status)
        {
            // Enables or disables the editable fields per option; for the pledgee option the two
            // combos are made read-only when status is false. Setup-code mapping has no branch
            // here, so its controls are handled in Add, Edit and the cancel delegate.
            if (OptionType == "brGeneralMas1565")
            {
                ctxtPledgeename.IsEnabled = ctxtPledgeedpid.IsEnabled = ntxtFundingallowed.IsEnabled = dtStart.IsEnabled = status;
                ctxtPledgeedpcode.IsEnabled = status;
                cboProduct.IsReadOnly = cboCCCCode.IsReadOnly = status == true ? false : true;
            }
            else if (OptionType == "brGeneralMas2285")
            {
                ctxtPledgeedpcode.IsEnabled = ctxtPledgeedpid.IsEnabled = status;
            }
            else if (OptionType == "brSegmentPro1878")
            {
                ntxtProductCode.IsEnabled = ctxtProductDesc.IsEnabled = ntxtMainProductCode.IsEnabled = status;
            }
        }
        /// <summary>
        /// This will make editable and non editable wrt data.
        /// </summary>
        public void ReadOnly(bool cStatus)
        {
            try
            {
                // DP ID and DP code follow cStatus for every option before the option-specific
                // fields.
                ctxtPledgeedpid.IsReadOnly = ctxtPledgeedpcode.IsReadOnly = cStatus;
                if (OptionType == "brGeneralMas1565")
                {
                    ctxtPledgeename.IsReadOnly = cboCCCCode.IsReadOnly = cboProduct.IsReadOnly = ntxtFundingallowed.IsReadOnly = dtStart.IsReadOnly = chknexchangemargin.IsReadOnly = chkFundingacc.IsReadOnly = cStatus;
                    // During an update the pledgee name is forced back to read-only after the
                    // general assignment, even when cStatus is false.
                    if (CurrCRUDState.ToString() == "Updated")
                        ctxtPledgeename.IsReadOnly = true;
                }
                else if (OptionType == "brSegmentPro1878")
                {
                    ctxtProductDesc.IsReadOnly = ntxtMainProductCode.IsReadOnly = ntxtProductCode.IsReadOnly = cStatus;
                    // For sub-product and setup-code mapping this method also moves focus, so
                    // calling it in the middle of entry shifts the cursor.
                    ntxtMainProductCode.Focus();
                }
                else if (OptionType == "brGeneralMas2954")
                {
                    ctxtTranscode.IsReadOnly = cboAccCode.IsReadOnly = cStatus;
                    ctxtTranscode.Focus();
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// This will create the browse grid headers and columns.
        /// </summary>
        public void CreateBrowseGrid()
        {
            // SearchBox takes parallel positional lists: headers, data types, field names,
            // visibility, widths and summaries must have the same count and order (10 for pledgee,
            // 3 for POA ID and setup-code mapping, 4 for sub-product). The last column is always
            // NROWNUMBER, hidden with width 0, which the double-click handler uses to sync the
            // pager.
            try
            {
                if (OptionType == "brGeneralMas1565")
                {
                    searchbox.SearchTitle = "Browse Pledgee Accounts";
                    searchbox.SetReportCode("507");
                    searchbox.SetFieldHeader("DP ID", "DP Code", "Pledgee Name", "Funding Allowed", "Product Code", "Clouser Date", "Exchange Margin", "Funding Account", "CC/CM Code", "NROWNUMBER");
                    searchbox.SetDataType("C", "C", "C", "N4", "N", "D", "N", "N", "C", "C");
                    searchbox.SetFieldName("DPID", "DPCode", "PledgeeName", "nfundingallowed", "nproductcode", "dclosuredate", "nexchangemargin", "nFundedstock", "iCCMCCCODE", "NROWNUMBER");
                    searchbox.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y","N");
                    searchbox.SetColumnWidth("100", "100", "400", "90", "70", "80", "80", "80", "50", "0");
                    searchbox.SetColumnSummary("N", "N", "N", "N", "N", "N", "N", "N", "N", "N");
                    searchbox.ShowColumnChooser(false);

                }
                else if (OptionType == "brGeneralMas2285")
                {
                    searchbox.SearchTitle = "Browse POA ID Accounts";

                    searchbox.SetReportCode("508");
                    searchbox.SetFieldHeader("DP ID", "DP Code", "NROWNUMBER");
                    searchbox.SetDataType("C", "C", "C");
                    searchbox.SetFieldName("DPID", "DPCode", "NROWNUMBER");
                    searchbox.SetColumnVisible("Y", "Y", "N");
                    searchbox.SetColumnWidth("100", "100", "0");
                    searchbox.SetColumnSummary("N", "N", "N");

                    searchbox.ShowColumnChooser(false);
                }
                else if (OptionType == "brGeneralMas2954")
                {
                    searchbox.SearchTitle = "Browse  Exchange Setup code mapping master";
                    searchbox.SetReportCode("508");
                    searchbox.SetFieldHeader("Transaction ID", "Account Code", "NROWNUMBER");
                    searchbox.SetDataType("N", "C", "C");
                    searchbox.SetFieldName("transid", "OOWNCODE", "NROWNUMBER");
                    searchbox.SetColumnVisible("Y", "Y","N");
                    searchbox.SetColumnWidth("100", "100","0");
                    searchbox.SetColumnSummary("N", "N", "N");

                    searchbox.ShowColumnChooser(false);
                }
                else if (OptionType == "brSegmentPro1878")
                {
                    // The sub-product grid sets no report code, unlike the other three options.
                    searchbox.SearchTitle = "Browse Sub Product Accounts";

                    searchbox.SetFieldHeader("Produt Code", "Product Description", "Main Product Code", "NROWNUMBER");
                    searchbox.SetDataType("N", "C", "N", "C");

                    searchbox.SetFieldName("NSUBPRODUCTCODE", "CPRODUCTDESCRIPTION", "NPRODUCTCODE", "NROWNUMBER");
                    searchbox.SetColumnVisible("Y", "Y", "Y","N");
                    searchbox.SetColumnWidth("100", "150", "100","0");
                    searchbox.SetColumnSummary("N", "N", "N", "N");

                    searchbox.ShowColumnChooser(false);
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// This will validate the control on save button clicks.
        /// </summary>
        /// <returns></returns>
        public bool Validations()
        {
            // The first failing check shows its message, focuses the field where one is passed,
            // and returns false; SaveClick then restores the crud form state.
            errorMsg = string.Empty;
            if (OptionType != "brSegmentPro1878")
            {
                lcOption = string.Empty;

                if (OptionType == "brGeneralMas1565")
                    lcOption = "Pledgee ";
                else if (OptionType == "brGeneralMas2285")
                    lcOption = "POA ID ";

                else if (OptionType == "brGeneralMas2954")
                    lcOption = "Setup code";
                // Setup-code mapping skips the DP ID and DP code checks, because those fields are
                // hidden for it.
                if (string.IsNullOrWhiteSpace(ctxtPledgeedpid.Text) && lcOption != "Setup code")
                {
                    MessageHelper.Show(lcOption + " DP ID cannot be Left Empty.", "Dp Id Problem", ctxtPledgeedpid);
                    return false;
                }
                else if ((OptionType != "brGeneralMas1565" ? POAIdList.Where(x => x.transid.ToString() == ctxtTranscode.Text).ToList().Count > 0 && CurrCRUDState.ToString() == "Inserted" : false)
                    && (lcOption == "Setup code"))
                {
                    MessageHelper.Show("Duplicate Record");
                    crud.CancelTransaction();
                    return false;
                }
                else if (string.IsNullOrWhiteSpace(ctxtPledgeedpcode.Text) && lcOption != "Setup code")
                {
                    MessageHelper.Show(lcOption + " DP Code cannot be Left Empty.", "Dp Code Problem", ctxtPledgeedpcode);
                    return false;
                }
                else
                {
                    return true;
                }
            }
            else
            {
                // Sub-product requires product code, main product code and description, checked in
                // that order.
                if (string.IsNullOrEmpty(ntxtProductCode.Text))
                {
                    MessageHelper.Show("Product Code cannot be Left Empty.", "Product Code Problem", ntxtProductCode);
                    return false;
                }
                else if (string.IsNullOrEmpty(ntxtMainProductCode.Text))
                {
                    MessageHelper.Show("Main Product Code cannot be Left Empty.", "Main Product Code Problem", ntxtMainProductCode);
                    return false;
                }
                else if (string.IsNullOrWhiteSpace(ctxtProductDesc.Text))
                {
                    MessageHelper.Show("Product Description cannot be Left Empty.", "Product Description Problem", ctxtPledgeename);
                    return false;
                }
                else
                {
                    return true;
                }
            }
        }
        /// <summary>
        /// This will fill the standard headers in the form wrt the option it takes place, due to this the functionality added for shorter variables in this for defferent forms in the same file. 
        /// </summary>
        public void FillRecords(string cCalledFor)
        {
            try
            {
                // Starts the asynchronous list load for the option. cCalledFor is "Normal",
                // "Browse" or "Excel" and returns as e.UserState, so the completion handler knows
                // whether to bind the first row or fill the search grid.
                lcSql = string.Empty;
                bool lIsFirstTime = true;
                IsLoading = true;
                // A new report client is created on each call, so only the handler attached below
                // fires for this request.
                objService = ServiceFactory.CreateMyReportsClient();
                if (OptionType == "brGeneralMas1565")
                {
                    objService.getPledgeeMasterCompleted += new EventHandler<ReportDataProxy.getPledgeeMasterCompletedEventArgs>(objService_getPledgeeMasterCompleted);
                    objService.getPledgeeMasterAsync(null, lIsFirstTime, cCalledFor, cCalledFor);
                }
                else if (OptionType == "brGeneralMas2285" || OptionType == "brGeneralMas2954")
                {
                    objService.getPOAIdMasterCompleted += new EventHandler<ReportDataProxy.getPOAIdMasterCompletedEventArgs>(objService_getPOAIdMasterCompleted);
                    // The POA ID and setup-code mapping options share one service call, told apart
                    // by the OptionType argument.
                    objService.getPOAIdMasterAsync(null, lIsFirstTime, OptionType, cCalledFor);
                }
                else if (OptionType == "brSegmentPro1878")
                {
                    // Sub-product rows come from the master service instead of the report service.
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.getSubProductMasterCompleted += new EventHandler<MasterProxy.getSubProductMasterCompletedEventArgs>(mClient_getSubProductMasterCompleted);
                    mClient.getSubProductMasterAsync(null, lIsFirstTime, cCalledFor, cCalledFor);
                }

            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// This will drive the control to save field.
        /// </summary>
        public void SaveClick()
        {
            // Raises the busy flag; every failure path (validation or the completion handler)
            // clears it again.
            IsLoading = true; str = string.Empty;
            if (Validations())
            {
                // The service receives the model built by the option's Assign method together with
                // CurrCRUDState; the matching completion handler reports the result.
                mClient = ServiceFactory.CreateMasterClient();
                if (OptionType == "brGeneralMas1565")
                {
                    mClient.GetPledgeeDetailsCompleted += new EventHandler<MasterProxy.GetPledgeeDetailsCompletedEventArgs>(mClient_GetPledgeeDetailsCompleted);
                    mClient.GetPledgeeDetailsAsync(PledgeeAssign(), CurrCRUDState.ToString());
                }
                else if (OptionType == "brGeneralMas2285" || OptionType == "brGeneralMas2954")
                {
                    mClient.GetPOAIDDetailsCompleted += new EventHandler<MasterProxy.GetPOAIDDetailsCompletedEventArgs>(mClient_GetPOAIDDetailsCompleted);
                    mClient.GetPOAIDDetailsAsync(POAIDAssign(), CurrCRUDState.ToString(), OptionType);
                }
                else if (OptionType == "brSegmentPro1878")
                {
                    mClient.GetSubProductDetailsCompleted += new EventHandler<MasterProxy.GetSubProductDetailsCompletedEventArgs>(mClient_GetSubProductDetailsCompleted);
                    mClient.GetSubProductDetailsAsync(SubProductAssign(), CurrCRUDState.ToString());
                }
                // The form is left editable while the save is pending; the completion handler
                // switches to view mode after an update or delete.
                ReadOnly(false);
                EnableDisable(true);
                if (str == "Update")
                {
                    ReadOnly(true);
                    EnableDisable(false);
                }
            }

            else
            {
                // Validation failed: crud's form state is restored from CurrCRUDState ("Inserted"
                // to Added, "Updated" to Edited, otherwise View) before CancelTransaction.
                IsLoading = false;
                if (CurrCRUDState == "Inserted")
                    crud.CurrFormState = FormStates.Added;
                else if (CurrCRUDState == "Updated")
                    crud.CurrFormState = FormStates.Edited;
                else
                    crud.CurrFormState = FormStates.View;
                crud.CancelTransaction();
            }
        }
        /// <summary>
        /// This will Fetch Record wrt to the navigator and the parameters.
        /// </summary>
        public void FetchRecords(int? RecordNumber)
        {
            try
            {
                // Pages through the cached list instead of calling the service. With no cached
                // list the pager falls back to LastRecordNumber; with an empty list nothing
                // changes.
                IsLoading = true;
                if (OptionType == "brGeneralMas1565")
                {
                    if (pledgeelist == null)
                        myPager._CurrRec = LastRecordNumber;
                    else if (pledgeelist.Count > 0)
                    {
                        {
                            List<Model.SCGetPledgeeMaster> listPledgeMaster = new List<Model.SCGetPledgeeMaster>();
                            // Picks the row whose NROWNUMBER equals the requested number; if none
                            // matches, indexing [0] throws and the catch below logs it and clears
                            // the busy flag.
                            listPledgeMaster = pledgeelist.Where(p => p.NROWNUMBER.Equals(RecordNumber)).ToList();
                            LayoutRoot.DataContext = listPledgeMaster[0];
                            // The CC code is set explicitly because the combo is not filled from
                            // the bound model alone.
                            cboCCCCode.Text = listPledgeMaster[0].iCCMCCCODE;
                            ln_RecNo = RecordNumber;
                            myPager._CurrRec = ln_RecNo.Value;
                        }
                    }
                }
                else if (OptionType == "brGeneralMas2285")
                {
                    if (POAIdList == null)
                        myPager._CurrRec = LastRecordNumber;
                    else if (POAIdList.Count > 0)
                    {
                        List<Model.POAIDMasterEntity> listPOAIdMaster = new List<Model.POAIDMasterEntity>();
                        listPOAIdMaster = POAIdList.Where(p => p.NROWNUMBER.Equals(RecordNumber)).ToList();
                        LayoutRoot.DataContext = listPOAIdMaster[0];
                        ln_RecNo = RecordNumber;
                        myPager._CurrRec = ln_RecNo.Value;
                    }
                }
                else if (OptionType == "brSegmentPro1878")
                {
                    if (SubProdList == null)
                        myPager._CurrRec = LastRecordNumber;
                    else if (SubProdList.Count > 0)
                    {
                        List<Model.SubProductMasterSC> listSubProdMast = new List<Model.SubProductMasterSC>();
                        listSubProdMast = SubProdList.Where(p => p.NROWNUMBER.Equals(RecordNumber)).ToList();
                        LayoutRoot.DataContext = listSubProdMast[0];
                        ln_RecNo = RecordNumber;
                        myPager._CurrRec = ln_RecNo.Value;
                    }
                }
                // Cleared here because this path makes no service call whose callback would clear
                // it.
                IsLoading = false;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// This is assign the control value to the Model wich will be used to Save the record.
        /// </summary>
        /// <returns></returns>
        private Model.SCGetPledgeeMaster PledgeeAssign()
        {
            // Builds the save model from the controls. icuact is the first letter of
            // CurrCRUDState, so "Inserted" gives "I", "Updated" gives "U" and "Deleted" gives "D".
            // The product code and funding text must parse as numbers, otherwise Convert throws. A
            // blank CC code is sent as a single space, and the check boxes become 1 or 0.
            Model.SCGetPledgeeMaster loReturn = new Model.SCGetPledgeeMaster()
            {
                oresult = " ",
                DPID = ctxtPledgeedpid.Text,
                DPCode = ctxtPledgeedpcode.Text,
                PledgeeName = ctxtPledgeename.Text,
                icuact = Convert.ToString(CurrCRUDState).Substring(0, 1),
                nproductcode = Convert.ToInt32(cboProduct.Text),
                nfundingallowed = Convert.ToDouble(ntxtFundingallowed.Text),
                dclosuredate = Convert.ToDateTime(dtStart.DateTime),
                nexchangemargin = Convert.ToInt32(chknexchangemargin.IsChecked == true ? 1 : 0),
                nFundedstock = Convert.ToInt32(chkFundingacc.IsChecked == true ? 1 : 0),
                iCCMCCCODE = string.IsNullOrWhiteSpace(cboCCCCode.Text) ? " " : cboCCCCode.Text
            };
            return loReturn;
        }
        /// <summary>
        /// This is assign the control value to the Model wich will be used to Save the record.
        /// </summary>
        private Model.POAIDMasterEntity POAIDAssign()
        {
            // Builds the POA ID model. The transaction code text is parsed with Convert.ToInt32,
            // so that box must hold an integer when this runs; the action letter comes from
            // CurrCRUDState as in PledgeeAssign.
            POAIdMaster = new Model.POAIDMasterEntity()
            {
                oresult = " ",
                DPID = ctxtPledgeedpid.Text,
                DPCode = ctxtPledgeedpcode.Text,
                icuact = Convert.ToString(CurrCRUDState).Substring(0, 1),
                OOWNCODE = cboAccCode.Text,
                transid = Convert.ToInt32(ctxtTranscode.Text)
            };
            return POAIdMaster;
        }
        /// <summary>
        /// This is assign the control value to the Model wich will be used to Save the record.
        /// </summary>
        private Model.SubProductMasterSC SubProductAssign()
        {
            // On insert NPRODUCTCODE is parsed from the product combo's display text, the editor
            // shown in add mode. Otherwise it comes from the main product text box. icuact again takes
            // the first letter of CurrCRUDState.
            SubProdMast = new Model.SubProductMasterSC()
            {
                oresult = " ",
                NSUBPRODUCTCODE = Convert.ToInt32(ntxtProductCode.Text),
                NPRODUCTCODE = Convert.ToInt32(CurrCRUDState == "Inserted" ? cboProduct.DisplayText : ntxtMainProductCode.Text),
                CPRODUCTDESCRIPTION = ctxtProductDesc.Text,
                icuact = Convert.ToString(CurrCRUDState).Substring(0, 1)
            };
            return SubProdMast;
        }
        /// <summary>
        /// This will drive the printing process.
        /// </summary>
        public void getPledgee(string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, string vUserState)
        {
            try
            {
                // An empty file name stops printing with a message and clears the busy indicator
                // that BasicButtons_OkClick raised.
                if (string.IsNullOrEmpty(cOutputFileName))
                {
                    MessageHelper.Show("File Name cannot be left empty.");
                    biPrintPropertiesView.IsBusy = false;
                }
                else
                {
                    // The run date and time are joined with "|", and the first request argument
                    // becomes outputName~FileName~date|time; for example "PLEDGEE~<last zip
                    // name>~<run date>|<run time>".
                    string sRunDate = Convert.ToString(CurrentCompany.CRUNDATE) + "|" + Convert.ToString(CurrentCompany.CRUNTIME);
                    objService = ServiceFactory.CreateMyReportsClient();
                    objService.getPledgeeDosFileCompleted += new EventHandler<ReportDataProxy.getPledgeeDosFileCompletedEventArgs>(objService_getPledgeeDosFileCompleted);
                    objService.getPledgeeDosFileAsync(cOutputFileName + "~" + FileName + "~" + sRunDate, tnNoOfCopies, tcCompnayName, tcAction, vUserState);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// This will drive the printing process.
        /// </summary>
        public void getPOAID(string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, string vUserState)
        {
            try
            {
                if (string.IsNullOrEmpty(cOutputFileName))
                {
                    MessageHelper.Show("File Name cannot be left empty.");
                    biPrintPropertiesView.IsBusy = false;
                }
                else
                {
                    // Same request layout as getPledgee: output name, last fetched zip name and
                    // the "|"-joined run stamp, separated by "~".
                    RunDateTime = Convert.ToString(CurrentCompany.CRUNDATE) + "|" + Convert.ToString(CurrentCompany.CRUNTIME);
                    objService = ServiceFactory.CreateMyReportsClient();
                    objService.getPOAIdeDosFileCompleted += new EventHandler<ReportDataProxy.getPOAIdeDosFileCompletedEventArgs>(objService_getPOAIdeDosFileCompleted);
                    objService.getPOAIdeDosFileAsync(cOutputFileName + "~" + FileName + "~" + RunDateTime, tnNoOfCopies, tcCompnayName, tcAction, vUserState);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// This will generate excel file after the export to excel, clicks done the respect to the form.
        /// </summary>
        public void GenerateExcelFile()
        {
            // Export reuses the browse path: a new search box is built and opened, and
            // FillRecords("Excel") fills its grid. The completion handler then exports that grid
            // instead of adding a browse tab.
            if (this.LayoutRoot.DataContext != null)
            {
                searchbox = new SearchBox();
                CreateBrowseGrid();
                searchbox.Open();
                FillRecords("Excel");
            }
            else
                MessageHelper.Show("No record found for Export to Excel.");
        }
        /// <summary>
        /// As the name implies, then will get the Account type( Normal ,Fund..) to the saving.
        /// </summary>
        public void Getacccode()
        {
            IsLoading = true;
            bool lIsFirstTime = true; bool lSearchRecord = false;
            string lOOWner = string.Empty;
            mClient = ServiceFactory.CreateMasterClient();
        }
        
        /// <summary>
        /// This will give return the message and the record added into the Model.
        /// </summary>
        private void mClient_GetPledgeeDetailsCompleted(object sender, MasterProxy.GetPledgeeDetailsCompletedEventArgs e)
        {
            // The handler detaches itself first. A null result means the service accepted the
            // change; a non-null result with no error produces no message or state change here.
            IsLoading = false;
            mClient.GetPledgeeDetailsCompleted -= mClient_GetPledgeeDetailsCompleted;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Result == null)
                {
                    MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully", "Record", ctxtPledgeedpid);
                    if (CurrCRUDState.ToString() == "Inserted")
                    {
                        // After an insert, the form goes to Added state, the transaction is
                        // cancelled, and a blank pledgee model with today's closure date is bound,
                        // ready for the next entry.
                        crud.CurrFormState = FormStates.Added;
                        crud.CancelTransaction();
                        LayoutRoot.DataContext = new Model.SCGetPledgeeMaster()
                        {
                            DPCode = "",
                            DPID = "",
                            PledgeeName = "",
                            nfundingallowed = 0,
                            nproductcode = 0,
                            dclosuredate = DateTime.Now,
                            nexchangemargin = 0,
                            nFundedstock = 0
                        };
                    }
                    else if (CurrCRUDState.ToString() == "Updated")
                    {
                        ReadOnly(true);
                        EnableDisable(false);
                        // Update and delete both reload the list and return to view mode; delete
                        // also goes back to record 1, since the current row number may no longer
                        // exist.
                        FillRecords("Normal");
                        myPager.IsEnabled = true;
                    }
                    else if (CurrCRUDState.ToString() == "Deleted")
                    {
                        ReadOnly(true);
                        EnableDisable(false);
                        FillRecords("Normal");
                        ln_RecNo = 1; myPager._CurrRec = 1;
                        myPager.IsEnabled = true;
                    }
                }
            }
            else
            {
                // On a service error the crud form state is restored from CurrCRUDState. The focus
                // change is queued with BeginInvoke, so it runs after CancelTransaction below has
                // updated the toolbar.
                IsLoading = false;

                if (CurrCRUDState == "Inserted")
                {
                    crud.CurrFormState = FormStates.Added;
                    this.Dispatcher.BeginInvoke(() => ctxtPledgeedpid.Focus());
                }
                else if (CurrCRUDState == "Updated")
                {
                    crud.CurrFormState = FormStates.Edited;
                    this.Dispatcher.BeginInvoke(() => ctxtPledgeedpcode.Focus());
                }
                else
                {
                    crud.CurrFormState = FormStates.View;
                    this.Dispatcher.BeginInvoke(() => ctxtPledgeedpid.Focus());
                }
                crud.CancelTransaction();

            }
        }

        /// <summary>
        /// This will give return the message and the record added into the Model.
        /// </summary>
        private void mClient_GetPOAIDDetailsCompleted(object sender, MasterProxy.GetPOAIDDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.GetPOAIDDetailsCompleted -= mClient_GetPOAIDDetailsCompleted;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                // A null result or the exact string "99~" is treated as success; any other string
                // is shown to the user unchanged.
                if (e.Result == null || e.Result == "99~")
                {
                    MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully", "Record", ctxtPledgeedpid);

                    if (CurrCRUDState.ToString() == "Inserted")
                    {
                        // After an insert, the transaction is cancelled and a blank POA ID model
                        // is bound, clearing the DP fields for the next entry.
                        crud.CancelTransaction();
                        LayoutRoot.DataContext = new Model.POAIDMasterEntity()
                        {
                            DPCode = "",
                            DPID = ""
                        };
                    }
                    else if (CurrCRUDState.ToString() == "Updated")
                    {
                        // Except for setup-code mapping, the browse grid's rows are dropped so a
                        // later browse shows fresh data.
                        if (OptionType != "brGeneralMas2954")
                            searchbox.GridControl.ItemsSource = null;
                        ReadOnly(true);
                        FillRecords("Normal");
                        myPager.IsEnabled = true;
                        crud.CancelTransaction();
                    }
                    else if (CurrCRUDState.ToString() == "Deleted")
                    {
                        FillRecords("Normal");
                        ln_RecNo = 1; myPager._CurrRec = 1;
                        myPager.IsEnabled = true;
                        crud.CancelTransaction();
                    }
                }
                else
                {
                    MessageHelper.Show(e.Result);
                }
            }
            else
            {
                // On a service error only the transaction is cancelled; no form-state restore or
                // focus change happens for this option.
                crud.CancelTransaction();
            }
        }

        /// <summary>
        /// This will drive the printing process.
        /// </summary>
        private void objService_getPledgeeDosFileCompleted(object sender, ReportDataProxy.getPledgeeDosFileCompletedEventArgs e1)
        {
            // The handler detaches itself, then branches on the output kind passed as user state
            // in BasicButtons_OkClick.
            objService.getPledgeeDosFileCompleted -= objService_getPledgeeDosFileCompleted;
            if (e1.UserState.Equals("Window Preview"))
            {
                biPrintPropertiesView.IsBusy = false;
                PldgeeMastPrint.Close();
                // The dialog is closed and the busy flag cleared before the error check, so a
                // failed preview still returns the screen to normal.
                if (!DeCompressor.ErrorHandle(e1.Error)) return;
                DeCompressor.UnZipFile(e1.Result, ".txt");
                FenraTo.Web.Reports.PledgeeMaster xrPledge = new FenraTo.Web.Reports.PledgeeMaster();
                xrPledge.Parameters["pTelnoFen"].Value = CurrentCompany.Telnofen;
                xrPledge.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                // The report's file name is the returned zip name without ".zip", for example
                // "PLEDGEE.zip" becomes "PLEDGEE"; it follows UnZipFile, which unpacks the result
                // with a ".txt" extension.
                xrPledge.Parameters["FileName"].Value = e1.Result.ZipName.Replace(".zip", "");
                xrPledge.Parameters["RunDate"].Value = Convert.ToString(CurrentCompany.CRUNDATE);
                xrPledge.Parameters["RunTime"].Value = Convert.ToString(CurrentCompany.CRUNTIME);
                // The report and this control are handed to ReportModel, which takes over
                // displaying the preview.
                ReportModel chartwin = new ReportModel(xrPledge, this);
            }
            else
            {
                if (e1.UserState.Equals("Dos Preview") | e1.UserState.Equals("File") | e1.UserState.Equals("Printer"))
                {
                    if (DeCompressor.ErrorHandle(e1.Error))
                    {
                        // Maps the output kind to PrintFactory's option number: "File" gives 2,
                        // "Printer" gives 1, and "Dos Preview" gives 4.
                        int printOpt = e1.UserState.Equals("File") ? 2 : e1.UserState.Equals("Printer") ? 1 : 4;
                        PrintFactory.PrintData(e1.Result.ZipName, e1.Result.ZipStream, printOpt);
                    }
                }
                biPrintPropertiesView.IsBusy = false;
            }
        }

        /// <summary>
        /// This will drive the printing process.
        /// </summary>
        private void objService_getPOAIdeDosFileCompleted(object sender, ReportDataProxy.getPOAIdeDosFileCompletedEventArgs e)
        {
            objService.getPledgeeDosFileCompleted -= objService_getPledgeeDosFileCompleted;
            // Same flow as the pledgee print callback, but builds the POA ID report; other output
            // kinds go to PrintFactory with the same 2/1/4 mapping.
            if (e.UserState.Equals("Window Preview"))
            {
                biPrintPropertiesView.IsBusy = false;
                PldgeeMastPrint.Close();
                if (!DeCompressor.ErrorHandle(e.Error)) return;
                DeCompressor.UnZipFile(e.Result, ".txt");
                FenraTo.Web.Reports.POAIDMaster xrPOA = new FenraTo.Web.Reports.POAIDMaster();
                xrPOA.Parameters["pTelnoFen"].Value = CurrentCompany.Telnofen;
                xrPOA.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                xrPOA.Parameters["FileName"].Value = e.Result.ZipName.Replace(".zip", "");
                xrPOA.Parameters["RunDate"].Value = Convert.ToString(CurrentCompany.CRUNDATE);
                xrPOA.Parameters["RunTime"].Value = Convert.ToString(CurrentCompany.CRUNTIME);
                ReportModel xrPOAViewer = new ReportModel(xrPOA, this);
            }
            else
            {
                if (e.UserState.Equals("Dos Preview") | e.UserState.Equals("File") | e.UserState.Equals("Printer"))
                {
                    if (DeCompressor.ErrorHandle(e.Error))
                    {
                        int printOpt = e.UserState.Equals("File") ? 2 : e.UserState.Equals("Printer") ? 1 : 4;
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, printOpt);
                    }
                }
                biPrintPropertiesView.IsBusy = false;
            }
        }

        /// <summary>
        /// This will fill the records into the Model wrt the save button clicked.
        /// </summary>
        private void objService_getPOAIdMasterCompleted(object sender, ReportDataProxy.getPOAIdMasterCompletedEventArgs e)
        {
            // The handler detaches itself first. An empty or missing list binds a blank model, and
            // setup-code mapping also clears its transaction code.
            objService.getPOAIdMasterCompleted -= objService_getPOAIdMasterCompleted;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out POAIdList, false))
            {
                if (POAIdList == null || POAIdList.Count == 0)
                {
                    LayoutRoot.DataContext = new Model.POAIDMasterEntity();
                    MessageHelper.Show("No Data Found");
                    if (OptionType == "brGeneralMas2954")
                        ctxtTranscode.Text = string.Empty;
                }
                else
                {
                    Helper.RoleButton(crud, e.RoleButton);
                    // The zip name, total count and pager are refreshed on every non-empty reply,
                    // whatever mode the load was started in.
                    FileName = e.Result.ZipName;
                    if (POAIdList.Count > 0) LastRecordNumber = e.count;
                    myPager.InitializePager(LastRecordNumber);
                    // "Browse" and "Excel" fill the search grid; "Browse" adds it as a tab, while
                    // "Excel" exports it with a header that names the financial year. Any other
                    // mode binds the first row.
                    if (e.UserState.Equals("Browse") | e.UserState.Equals("Excel"))
                    {
                        searchbox.GridControl.ShowLoadingPanel = false;
                        searchbox.GridControl.ItemsSource = POAIdList;
                        if (e.UserState.Equals("Browse"))
                        {
                            AddTabItem(searchbox.GridControl, string.Format("{0} - Browse Window", TitleHint));
                        }
                        else if (e.UserState.Equals("Excel"))
                        {
                            sRepHdr = string.Empty;
                            lcStr = string.Empty;
                            if (OptionType == "brGeneralMas2285")
                            {
                                sRepHdr = "POA ID Master Details for Financial Year : " + CurrentCompany.FinancialYear;
                                lcStr = TalteTra.ExportToExcel.ExportDataGrid(searchbox.GridControl, "POAIDMaster", "POAIDMaster", sRepHdr, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0, null);
                            }
                            if (OptionType == "brGeneralMas2954")
                            {
                                sRepHdr = "Exchange Setup Code Mapping Master Details for Financial Year : " + CurrentCompany.FinancialYear;
                                lcStr = TalteTra.ExportToExcel.ExportDataGrid(searchbox.GridControl, "POAIDMaster", "POAIDMaster", sRepHdr, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0, null);
                            }
                            // The export returns a message string, which is shown only when it is
                            // not blank.
                            if (!string.IsNullOrWhiteSpace(lcStr)) MessageHelper.Show(lcStr, "Export Done", "");

                        }
                        searchbox.GridView.ShowFilterPanelMode = DevExpress.Xpf.Grid.ShowFilterPanelMode.Never;
                    }

                    else
                    {
                        LayoutRoot.DataContext = POAIdList[0];
                    }

                }
            }
            else
            {
                // When the call fails or the reply cannot be unpacked, a blank model is bound if
                // nothing was cached; an existing cached list stays in place.
                if (POAIdList == null || POAIdList.Count == 0)
                {
                    LayoutRoot.DataContext = new Model.POAIDMasterEntity();
                    MessageHelper.Show("No Data Found");
                    if (OptionType == "brGeneralMas2954")
                        ctxtTranscode.Text = string.Empty;
                }
            }
            IsLoading = false;
        }

        /// <summary>
        /// This will fill the records into the Model wrt the save button clicked.
        /// </summary>
        private void objService_getPledgeeMasterCompleted(object sender, ReportDataProxy.getPledgeeMasterCompletedEventArgs e)
        {
            // Clears the busy flag and detaches first. Unlike the POA handler, a failed call here
            // changes nothing on screen.
            IsLoading = false;
            objService.getPledgeeMasterCompleted -= objService_getPledgeeMasterCompleted;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out pledgeelist, true))
            {
                // An empty list binds a blank pledgee model and clears the product combo text.
                if (pledgeelist.Count == 0)
                {
                    LayoutRoot.DataContext = new Model.SCGetPledgeeMaster();
                    cboProduct.Text = "";
                    MessageHelper.Show("No Data Found");
                }
                else
                {
                    FileName = e.Result.ZipName;
                    if (pledgeelist.Count > 0) LastRecordNumber = e.count;
                    myPager.InitializePager(LastRecordNumber);
                    Helper.RoleButton(crud, e.RoleButton);
                    if (e.UserState.Equals("Browse") | e.UserState.Equals("Excel"))
                    {
                        searchbox.GridControl.ShowLoadingPanel = false;
                        searchbox.GridControl.ItemsSource = pledgeelist;
                        if (e.UserState.Equals("Browse"))
                        {
                            AddTabItem(searchbox.GridControl, string.Format("{0} - Browse Window", TitleHint));
                        }
                        else if (e.UserState.Equals("Excel"))
                        {
                            sRepHdr = string.Empty;
                            lcStr = string.Empty;
                            if (OptionType == "brGeneralMas1565")
                            {
                                sRepHdr = "Pledgee Master Details for Financial Year : " + CurrentCompany.FinancialYear;
                                lcStr = TalteTra.ExportToExcel.ExportDataGrid(searchbox.GridControl, "PledgeeMaster", "PledgeeMaster", sRepHdr, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0, null);
                            }
                            if (!string.IsNullOrWhiteSpace(lcStr)) MessageHelper.Show(lcStr, "Export Done", "");
                        }
                        searchbox.GridView.ShowFilterPanelMode = DevExpress.Xpf.Grid.ShowFilterPanelMode.Never;
                    }
                    else if (pledgeelist.Count >= 0)
                    {
                        // In "Normal" mode the first row is bound, and the product, CC code,
                        // closure date and funding check box are set explicitly from it.
                        LayoutRoot.DataContext = pledgeelist[0];
                        cboProduct.EditValue = pledgeelist[0].nproductcode;
                        cboCCCCode.EditValue = pledgeelist[0].iCCMCCCODE;
                        dtStart.DateTime = pledgeelist[0].dclosuredate; chkFundingacc.IsChecked = (pledgeelist[0].nFundedstock == 1 ? true : false);
                    }
                }
            }
        }
        /// <summary>
        /// This will give return the message and the record added into the Model.
        /// </summary>
        private void mClient_getSubProductMasterCompleted(object sender, MasterProxy.getSubProductMasterCompletedEventArgs e)
        {
            // Sub-product list callback. Only a null list counts as "No Data Found" here; a
            // non-null list goes on to the pager setup and to browse, export or first-row binding.
            IsLoading = false;
            mClient.getSubProductMasterCompleted -= mClient_getSubProductMasterCompleted;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out SubProdList, false))
            {
                if (SubProdList == null)
                {
                    LayoutRoot.DataContext = new Model.SubProductMasterSC();
                    MessageHelper.Show("No Data Found");
                }
                else
                {
                    FileName = e.Result.ZipName;
                    if (SubProdList.Count > 0) LastRecordNumber = e.count;
                    myPager.InitializePager(LastRecordNumber);
                    Helper.RoleButton(crud, e.RoleButton);
                    // Browse and Excel handling matches the other list callbacks, with a
                    // sub-product header for the export.
                    if (e.UserState.Equals("Browse") | e.UserState.Equals("Excel"))
                    {
                        searchbox.GridControl.ShowLoadingPanel = false;
                        searchbox.GridControl.ItemsSource = SubProdList;
                        if (e.UserState.Equals("Browse"))
                        {
                            AddTabItem(searchbox.GridControl, string.Format("{0} - Browse Window", TitleHint));
                        }
                        if (e.UserState.Equals("Excel"))
                        {
                            sRepHdr = string.Empty;
                            lcStr = string.Empty;
                            if (OptionType == "brSegmentPro1878")
                            {
                                sRepHdr = "SUB-PRODUCT Master Details for Financial Year : " + CurrentCompany.FinancialYear;
                                lcStr = TalteTra.ExportToExcel.ExportDataGrid(searchbox.GridControl, "SubProdMast", "SubProdMast", sRepHdr, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0, null);
                            }
                            if (!string.IsNullOrWhiteSpace(lcStr)) MessageHelper.Show(lcStr, "Export Done", "");
                        }
                        searchbox.GridView.ShowFilterPanelMode = DevExpress.Xpf.Grid.ShowFilterPanelMode.Never;
                    }
                    else
                        LayoutRoot.DataContext = SubProdList[0];
                }
            }
            else
            {
                if (SubProdList == null)
                {
                    LayoutRoot.DataContext = new Model.SubProductMasterSC();
                    MessageHelper.Show("No Data Found");
                }
            }

        }
        /// <summary>
        /// This will fill the records into the Model wrt the save button clicked.
        /// </summary>
        private void mClient_GetSubProductDetailsCompleted(object sender, MasterProxy.GetSubProductDetailsCompletedEventArgs e)
        {
            // Save and delete callback for sub-products. A null result is success, and any other
            // result is shown as text; on a service error the transaction is cancelled.
            IsLoading = false;
            mClient.GetSubProductDetailsCompleted -= mClient_GetSubProductDetailsCompleted;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Result == null)
                {
                    MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully", "Record", ntxtProductCode);
                    if (CurrCRUDState.ToString() == "Inserted")
                    {
                        crud.CancelTransaction();
                        LayoutRoot.DataContext = new Model.SubProductMasterSC() { NPRODUCTCODE = 0, NSUBPRODUCTCODE = 0 };
                        // After an insert, the browse grid (if one was created) is emptied so a
                        // later browse reloads; the bound model is reset with both codes at 0.
                        if (searchbox != null)
                            searchbox.GridControl.ItemsSource = null;
                    }
                    else if (CurrCRUDState.ToString() == "Updated")
                    {
                        if (searchbox != null)
                            searchbox.GridControl.ItemsSource = null;
                        ReadOnly(true);
                        FillRecords("Normal");
                        myPager.IsEnabled = true;
                    }
                    else if (CurrCRUDState.ToString() == "Deleted")
                    {
                        FillRecords("Normal");
                        ln_RecNo = 1; myPager._CurrRec = 1;
                        myPager.IsEnabled = true;
                    }
                }
                else
                {
                    MessageHelper.Show(Convert.ToString(e.Result));
                }
            }
            else
            {
                crud.CancelTransaction();
            }
        }

        /// <summary>
        /// This will fill the records into the Model wrt the save button clicked.
        /// </summary>
        private void mClient_getProductMasterCompleted(object sender, MasterProxy.getProductMasterCompletedEventArgs e)
        {
            // The pledgee option receives a container list: element 0 holds products and element 1
            // holds CC/CM lookups, bound to cboProduct and cboCCCCode. Every other option receives
            // the product list directly.
            IsLoading = false;
            mClient.getProductMasterCompleted -= mClient_getProductMasterCompleted;
            if (OptionType == "brGeneralMas1565")
            {
                List<Model.ListContainer> loContainer = null;
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    if (DeCompressor.Execute(e.Result, out loContainer, false))
                    {
                        _listProductMaster = DeCompressor.Execute<List<Model.ProductMaster>>(loContainer[0].ListItem, "");
                        _listCCLookUp = DeCompressor.Execute<List<Model.CCLookUp>>(loContainer[1].ListItem, "");
                        cboProduct.ItemsSource = _listProductMaster;
                        cboCCCCode.ItemsSource = _listCCLookUp;
                    }
                }
            }
            else
            {
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _listProductMaster, true))
                    cboProduct.ItemsSource = _listProductMaster;
            }

        }

        /// <summary>
        /// This method fetches the containers of both account master details and contains the output count, Record Number, Zip File Name and Role Button.
        /// <param name="e">E as argument for containing the arguments of Call back returned method.</param>
        /// </summary>
        #region Call Backs
        private void mClient_GetSetupAccountsMasterCompleted(object sender, MasterProxy.GetSetupAccountsMasterCompletedEventArgs e)
        {
            // Setup-accounts callback. The header rows come from the first container; only a
            // two-container reply also carries details, and in "QuickSearch" mode an empty header
            // list shows a message and returns focus to the account combo.
            mClient.GetSetupAccountsMasterCompleted -= mClient_GetSetupAccountsMasterCompleted;
            IsLoading = false;
            List<Model.ListContainer> loContainer = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out loContainer, false))
            {
                loSetupHeader = DeCompressor.Execute<List<Model.GetSetupAccountsMaster>>(loContainer[0].ListItem, "");  // Getting Master record
                List<Model.GetSetupAccountsDetails> loSetupDetail = null;
                if (loContainer.Count == 2)                      //Calling only for the Night operation for Getting Details
                {
                    loSetupDetail = DeCompressor.Execute<List<Model.GetSetupAccountsDetails>>(loContainer[1].ListItem, "");
                    if (e.UserState.Equals("QuickSearch"))
                    {
                        if (loSetupHeader.Count == 0)     // Quick Search from Client Code Drop Down Search button
                        {
                            MessageHelper.Show("No Details Found", "Data Not found");
                            cboAccCode.Focus();
                        }
                    }
                }
            }
        }
        #endregion

        /// <summary>
        /// This methos call the window for create search level
        /// <param name="sender">Sender as object is for getting the event source object</param>
        /// <param name="e">E as RoutedEventArgs for getting the arguments given by the Usercontrol</param>
        /// </summary>
        private void ClientCodeLoad_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            // Opens a new account search window for the account code field.
            LoadSearchWin();
        }

        private void LoadSearchWin()
        {
            // Each open builds a new window, attaches its radio, done and closed handlers, builds
            // the columns and shows it; the selection dictionary is reset after Show.
            mSearchBox = new LDSearchWindow();
            mSearchBox.RadioButtonChecked += new System.EventHandler(this.mSearchBox_RadioButtonChecked);
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(this.mSearchBox_SearchDone);
            mSearchBox.Closed += new System.EventHandler(this.mSearchBox_Closed);
            SearchColumnGenerator();
            mSearchBox.Show();
            mSearchBox.molSelectedItems = new Dictionary<string, Object>();
        }

        /// <summary>
        /// This method builds the columns of the account search window.
        /// </summary>
        public void SearchColumnGenerator()
        {
            try
            {
                // Clears the grid columns and rebuilds them from "|"-separated specs, five entries
                // each: account code and name are visible, while type, terminal and branch code
                // are hidden.
                mSearchBox.Columns.Clear();
                mSearchBox.Title = "Account Search";
                String lcColumnHeaders = string.Empty; String lcColumnNames = string.Empty; String lcColumnVisible = string.Empty; String lcColumnWidth = string.Empty;
                String lcDataTypes = string.Empty; String lcColumnSummary = string.Empty; String lcSql = string.Empty; String lcReportModuleCode = string.Empty;

                lcColumnHeaders = "Account Code|Account Name|Account Type|Terminal Code|Branch Code";
                lcColumnNames = "OOWNCODE|FIBSACCT|ACCTTYPE|TERMINALCODE|BRANCHCODE";
                lcColumnVisible = "Y|Y|N|N|N";
                lcColumnWidth = "100|250|150|120|100";
                lcDataTypes = "C|C|C|C|C";
                lcColumnSummary = "N|N|N|N|N";

                mBrowseBox.Generate(lcColumnHeaders, lcColumnNames, lcColumnVisible, lcColumnWidth, lcDataTypes, lcColumnSummary, mSearchBox.GridControl, "", false, "", "");
            }
            catch (Exception Ex)
            {
                MessageHelper.Show(Ex.Message);
            }
        }
        /// <summary>
        /// This selects the filter in which the method will be triggred
        /// <param name="sender">Sender as object is for getting the event source object</param>
        /// <param name="e">E as Eventargs for getting the event arguments</param>
        /// </summary>
        private void mSearchBox_RadioButtonChecked(object sender, System.EventArgs e)
        {
            // The caption of the clicked button picks the filter: "All" only orders by account
            // name; "0-9" keeps names whose first character's ASCII code is outside 65–90 (not an
            // uppercase A–Z); any other caption keeps names starting with it. "Refresh" and
            // "Confirm" send no query.
            mClient = ServiceFactory.CreateMasterClient();
            string lcSql = string.Empty;
            mSearchBox.GridControl.ShowLoadingPanel = true;
            mSearchBox.Title = "Account Search";
            SearchColumnGenerator();
            string buttonName = ((System.Windows.Controls.ContentControl)(sender)).Content.ToString();
            if (buttonName != "Refresh" && buttonName != "Confirm")
            {
                if (buttonName == "All")
                {
                    lcSql = "  Order by Ldfibs.Fibsacct ";
                }
                else if (buttonName == "0-9")
                {
                    lcSql = "and (ascii(Substr(Fibsacct, 1,1)) < 65 or ascii(Substr(Fibsacct, 1,1)) > 90) Order by Ldfibs.Fibsacct ";
                }
                else
                {
                    // Single quotes in the caption are doubled before it goes into the LIKE text;
                    // for example the button "B" yields "and Fibsacct like 'B%'  Order by
                    // Ldfibs.Fibsacct ".
                    lcSql = "and Fibsacct like '" + buttonName.Replace("'", "''") + "%'" + " " + " Order by Ldfibs.Fibsacct ";
                }
                // The reply handler is an anonymous delegate on the freshly created client. It
                // rebuilds the columns before binding the rows and shows "No Data Found" for an
                // empty result.
                mClient.SearchSetupAccountMasterCompleted += delegate(Object src, MasterProxy.SearchSetupAccountMasterCompletedEventArgs eE)
                {
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    List<Model.ListContainer> loContainer = null;
                    if (DeCompressor.ErrorHandle(eE.Error) && DeCompressor.Execute(eE.Result, out loContainer, true))
                    {
                        List<Model.GetSetupAccountsSearch> loItem = DeCompressor.Execute<List<Model.GetSetupAccountsSearch>>(loContainer[0].ListItem, "");
                        mSearchBox.Columns.Clear();
                        mSearchBox.Title = "Account Search";
                        SearchColumnGenerator();
                        if (loItem.Count == 0)
                            MessageHelper.Show("No Data Found", "Data");
                        mSearchBox.ItemsSource = loItem;
                    }
                };
                mClient.SearchSetupAccountMasterAsync(OptionType, lcSql, "Button");
            }
        }
        /// <summary>
        /// This methos sign off the popup
        /// <param name="sender">Sender as object is for getting the event source object</param>
        /// <param name="e">E as Eventargs for getting the event arguments</param>
        /// </summary>
        private void mSearchBox_Closed(object sender, System.EventArgs e)
        {
            // Removes one SearchDone subscription and adds one back on the current window.
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(this.mSearchBox_SearchDone);
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(this.mSearchBox_SearchDone);
        }

        private void EventCollections()
        {
            // Attaches the closed and done handlers to the search window instance that exists when
            // LoadData runs for setup-code mapping.
            mSearchBox.Closed += new System.EventHandler(this.mSearchBox_Closed);
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(this.mSearchBox_SearchDone);
        }



        /// <summary>
        /// This methos gets the account code when the double click happens
        /// </summary>
        private void mSearchBox_SearchDone(Boolean completedWork)
        {
            // On a completed search, the selected row's account code is trimmed into the account
            // combo, and the window is hidden rather than closed.
            if (completedWork)
            {
                Model.GetSetupAccountsSearch lSelectedItem = mSearchBox.GridControl.SelectedItem as Model.GetSetupAccountsSearch;
                if (lSelectedItem != null)
                {
                    String lcAccCode = lSelectedItem.OOWNCODE.Trim();
                    cboAccCode.Text = lcAccCode;
                }
                mSearchBox.Hide();
            }
        }

        /// <summary>
        /// This method fetches the record in respect to the nature of call thfrough the parameters 
        /// <param name="nRecordNo">NRecordNo as interger - for telling the record number for fetching the record</param>
        /// <param name="SearchRecord">SearchRecord as Boolean to tell the nature of the search either Normal or search</param>
        /// <param name="lcOowncode">Locode as String for seraching the account code</param>
        /// <param name="lQuickSearch">LQuickSearch as boolean to tell the nature of the search</param>
        /// </summary>
        public void FetchingRecord(int? nRecordNo, System.Boolean SearchRecord, String lcOowncode, Boolean lQuickSearch = false)
        {
            try
            {
                // The quick-search flag is passed on as the user state, so
                // mClient_GetSetupAccountsMasterCompleted can tell a typed lookup from a normal
                // fetch.
                String lcState = lQuickSearch ? "QuickSearch" : "Fetching";
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetSetupAccountsMasterCompleted += new EventHandler<MasterProxy.GetSetupAccountsMasterCompletedEventArgs>(mClient_GetSetupAccountsMasterCompleted);
                mClient.GetSetupAccountsMasterAsync(nRecordNo, false, SearchRecord, lcOowncode, OptionType, lcState);
            }
            catch (Exception ex)
            {
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// This methos gets the quick search popup of the account code
        /// <param name="sender">Sender as object is for getting the event source object</param>
        /// <param name="e">E as EventargsValidationEvent for getting the query parameter of the quick search</param>
        /// </summary>
        private void leClient_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            // Only validation raised while typing starts a lookup, and only for non-blank text; it
            // fetches with record 0, search on and quick-search mode.
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.AsYouType)
            {
                if (!String.IsNullOrWhiteSpace(cboAccCode.Text))
                {
                    String lcAccCode = cboAccCode.Text;
                    FetchingRecord(0, true, lcAccCode, true);
                }
            }
        }

        /// <summary>
        /// This will initial window with the caption.
        /// </summary>
        public string GetTitle()
        {
            // Sets the window title and the first tab's header for the option; an unknown option
            // returns the last stored title, which starts empty.
            if (OptionType == "brGeneralMas2285")
            {
                _Title = "POA ID Master";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "POA ID Master - Main Window";
            }
            else if (OptionType == "brSegmentPro1878")
            {
                _Title = "Sub Product Master";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "Sub Product Master - Main Window";
            }
            else if (OptionType == "brGeneralMas1565")
            {
                _Title = "Pledgee Master";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "Pledgee Master - Main Window";
            }
            else if (OptionType == "brGeneralMas2954")
            {
                _Title = "Exchange Setup Code Mapping Master";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "Exchange Setup Code Mapping Master - Main Window";
            }
            return _Title;
        }

        /// <summary>
        /// This will return the first control to get focus in this form.for autoerp prupose.
        /// </summary>
        public Control DefaultFocusableControl
        {
            // The DP ID box gets first focus for every option, even those that hide it.
            get { return ctxtPledgeedpid; }
        }

        public void Dispose()
        {
            // Aborts both service clients and detaches the named completion handlers before
            // dropping them, so no reply can run against the controls nulled below.
            if (objService != null)
            {
                objService.Abort();
                objService.getPledgeeMasterCompleted -= objService_getPledgeeMasterCompleted;
                objService.getPOAIdMasterCompleted -= objService_getPOAIdMasterCompleted;
                objService.getPledgeeDosFileCompleted -= objService_getPledgeeDosFileCompleted;
                objService.getPOAIdeDosFileCompleted -= objService_getPOAIdeDosFileCompleted;
                objService = null;
            }
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetPledgeeDetailsCompleted -= mClient_GetPledgeeDetailsCompleted;
                mClient.GetPOAIDDetailsCompleted -= mClient_GetPOAIDDetailsCompleted;
                mClient.GetSubProductDetailsCompleted -= mClient_GetSubProductDetailsCompleted;
                mClient.getSubProductMasterCompleted -= mClient_getSubProductMasterCompleted;
                mClient.getProductMasterCompleted -= mClient_getProductMasterCompleted;
                mClient = null;
            }
            wndPrintOption.GotFocus -= wndPrintOption_GotFocus;
            wndPrintOption.Opened -= wndPrintOption_Opened;
            wndPrintOption.Loaded -= wndPrintOption_Loaded;
            if (myPager != null) myPager.PagerIndexChanged -= myPager_PagerIndexChanged;
            CurrCRUDState = null;
            if (searchbox != null)
            {
                searchbox.GridDoubleClickHandler -= searchbox_GridDoubleClickHandler;
                searchbox = null;
            }
            ln_RecNo = null;
            FileName = null;
            OptionType = null;
            _Title = null;
            ln_RecNo = null;
            pledgeelist = null; POAIdList = null; SubProdList = null; _listProductMaster = null; _MainList = null;
            lstShortcutInfo = null; POAIdMaster = null; SubProdMast = null;
            // The layout and named controls are set to null, so nothing may touch this screen
            // after Dispose.
            LayoutRoot = null;
            lgTopGroup = null;
            crud = null;
            myPager = null;
            lgMainGroup = null;
            lblPledgeeDpId = null;
            ctxtPledgeedpid = null;
            lblPledgeeDpCode = null;
            ctxtPledgeedpcode = null;
            lblPledgeeName = null;
            ctxtPledgeename = null;
            lychkFundingacc = null;
            chkFundingacc = null;
            lychknexchangemargin = null;
            chknexchangemargin = null;
            lblProductCode = null;
            ntxtProductCode = null;
            lblProductDescription = null;
            ctxtProductDesc = null;
            lblMainProductCode = null;
            ntxtMainProductCode = null;
            cboProduct = null;
            wndPrintOption = null;
            biPrintPropertiesView = null;
            lytRepSlctn = null;
            cboSlctOtput = null;
            lytNosCopy = null;
            spnNosCopy = null;
            navCrud = null;
        }
        #endregion

    }
}
