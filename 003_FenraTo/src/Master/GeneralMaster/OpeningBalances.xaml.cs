/*
 * Loads branch, exchange and product lists into three selectors, then fetches the opening balances
 * for the chosen combination into an editable grid with debit and credit totals. Every service
 * request is made on a freshly created client, and each completion handler detaches itself before
 * it unpacks the compressed result. Saving serializes and compresses the row list and uploads it.
 * Only after the upload reports success is the master service asked to apply the file, along with
 * whether debits and credits balance, and the view is then reloaded. Printing goes through an
 * options dialog whose output choice selects the master service or the report service. Excel
 * export builds a temporary browse grid, and a search window moves the main grid to a chosen
 * account row.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using System.Collections.Generic;
using AppControls;
using FenraTo.MasterProxy;
using FenraTo.AddonProxy;
using FenraTo.ReportDataProxy;
using FenraTo.LDErrorWriter;
using Model;
using DevExpress.XtraReports.UI;
using System.Windows.Threading;
using TalteTra;
namespace FenraTo.Master.GeneralMaster
{
    public partial class OpeningBalances : BaseControl, IBaseControl
    {
        #region Variables
        /// <summary>
        /// Created on each save; its completion event is what starts the server-side save call.
        /// </summary>
        Uploader objUploader;
        /// <summary>
        /// Replaced by a new client before each request, so only the latest one is held; Dispose
        /// aborts whichever one is current.
        /// </summary>
        MasterServiceClient mClient = null;
        /// <summary>
        /// Report-service client, created only when the print dialog returns output index 2.
        /// </summary>
        ReportDataProxy.MyServiceClient mWindow = null;
        /// <summary>
        /// Used only to record the Excel export action in option history.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        List<GetBranchMaster> _Branch = new List<GetBranchMaster>();
        List<getExchangemaster> _Exchange = new List<getExchangemaster>();
        List<GetProductMaster> _Product = new List<GetProductMaster>();
        /// <summary>
        /// Rows of the current view exactly as received; save, export, totals and search all read
        /// this list, not the sorted copy bound to the grid.
        /// </summary>
        List<OpeningBalancesSC> _OpBal = new List<OpeningBalancesSC>();
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Container list from the lookup request, read by position in
        /// mClient_getOpeningBalDetailsCompleted.
        /// </summary>
        List<ListContainer> mContainer = null;
        /// <summary>
        /// Zip parts of the balances result, joined back into _OpBal.
        /// </summary>
        List<clsZipFile> mClzContainer = null;
        /// <summary>
        /// Shared dropdown editor for the Debit/Credit column, configured each time balances load.
        /// </summary>
        DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings DrCrcombo = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings();
        SearchBox mSearchBox = new SearchBox();
        LDSearchWindow search = new LDSearchWindow();
        BaseDXWindow dxWindow = null;
        /// <summary>
        /// Options returned by the print dialog; OutputIndex here selects the service and the print
        /// mode.
        /// </summary>
        PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        OpeningBalancesReport _opRept = new OpeningBalancesReport();
        SearchBox generateCol = new SearchBox();
        /// <summary>
        /// Two-item source holding only "Debit" and "Credit" for the dropdown editor.
        /// </summary>
        List<OpeningBalancesSC> lstPayMode = null;
        /// <summary>
        /// Financial-year bounds parsed from company settings in day/month/year form; text in any
        /// other shape throws while the control is being constructed.
        /// </summary>
        DateTime ldStartsysdate = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
        DateTime ldEndsysdate = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
        /// <summary>
        /// True when the debit and credit totals format to the same text. FuncTotalDrCr sets it,
        /// the save sends it, and the save completion uses it to choose its message.
        /// </summary>
        bool DrCr;
        string lcXmlFileName = string.Empty;
        /// <summary>
        /// Column layout strings for the search window, each '|' separated with one entry per
        /// column.
        /// </summary>
        string lcFieldHeader = string.Empty;
        string lcFieldName = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        string sRepHdr = string.Empty;
        string lcFieldname = string.Empty;
        string lcColorStyle = string.Empty;
        string lcStr = string.Empty;
        /// <summary>
        /// Account-name prefix used by the search filter.
        /// </summary>
        string tcMainstring = string.Empty;
        string lcFilter = string.Empty;
        #endregion
        #region Constructor and Others
        /// <summary>
        /// Buttons and shortcuts are wired before FillViewData starts the first request. SearchDone
        /// is attached once here, and search_Closed keeps it at a single subscription.
        /// </summary>
        public OpeningBalances()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            // Points the base control at this view's toolbar so the delegates set in
            // ButtonNavigation are the ones used.
            _CurrActionControl = BtnBasic;
            ButtonNavigation();
            ShortCutBind();
            FillViewData();
            search.Closed += new EventHandler(search_Closed);
            search.SearchDone += new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);

        }

        /// <summary>
        /// Requests the branch, exchange and product lists; the reply lands in
        /// mClient_getOpeningBalDetailsCompleted, which also clears the grid and totals.
        /// </summary>
        void FillViewData() //To fill data to view
        {
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getOpeningBalDetailsCompleted += new EventHandler<getOpeningBalDetailsCompletedEventArgs>(mClient_getOpeningBalDetailsCompleted);
            mClient.getOpeningBalDetailsAsync(null);
            IsLoading = true;
        }
        #endregion
        #region Buttons
        /// <summary>
        /// Each toolbar delegate runs its handler and then returns true.
        /// </summary>
        void ButtonNavigation()
        {
            BtnBasic.RefreshFunc = () => { btnBasic_RefreshClick(); return true; };
            BtnBasic.SaveFunc = () => { btnBasic_SaveClick(); return true; };
            BtnBasic.ExportToExcelFunc = () => { btnBasic_ExcelClick(); return true; };
            BtnBasic.InfoFunc = () => { InfoClick(); return true; };
            BtnBasic.PrintFunc = () => { btnBasic_PrintClick(); return true; };
        }

        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Each entry holds a label, the key combination and a description; the export entry also
        /// carries a fourth value.
        /// </summary>
        void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export Data", STr4 = "OPENBALANCE" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }

        /// <summary>
        /// Filters by branch text, exchange CODE and product code as text. The exchange and product
        /// selectors must have a selected item of those types, because the casts are used without a
        /// null check.
        /// </summary>
        void btnBasic_RefreshClick()//To refresh data in view 
        {
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getOpeningBalancesCompleted += new EventHandler<getOpeningBalancesCompletedEventArgs>(mClient_getOpeningBalancesCompleted);
            mClient.getOpeningBalancesAsync(ccboBranch.Text, (ccboExch.SelectedItem as getExchangemaster).CODE, Convert.ToString((ccboProductcategory.SelectedItem as GetProductMaster).NPRODUCTCODE));
            IsLoading = true;
            // Started here and stopped when mClient_getOpeningBalancesCompleted runs.
            lcFliper.StartTimer();
        }

        /// <summary>
        /// Yes recomputes totals and uploads. No returns focus to the grid. Cancel calls
        /// FillViewData, which clears the grid and drops any edits not yet saved.
        /// </summary>
        void btnBasic_SaveClick()
        {
            if (grdOpBal.ItemsSource != null)
            {
                ErrorWindow.Result lerr = MessageHelper.Show("Do you want to Save record ?", "Record Store", MsgBoxBtnType.YesNoCancel);
                if (lerr == ErrorWindow.Result.Yes)
                {
                    // Refreshes DrCr so the save sends the balance state of the rows as they are
                    // now.
                    FuncTotalDrCr();
                    // The whole _OpBal list is serialized and compressed. The uploader is given an
                    // empty name, and the name used by the save call is read from the upload
                    // event.
                    byte[] src = ServerSerialization.Client.Serialize(_OpBal);
                    byte[] data = DeCompressor.GetCompressedByteArray(src);
                    objUploader = new Uploader(string.Empty, data);
                    objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                    objUploader.StartUpload();
                    IsLoading = true;
                    lcFliper.StartTimer();
                }
                if (lerr == ErrorWindow.Result.No)
                {
                    grdOpBal.Focus();
                }
                if (lerr == ErrorWindow.Result.Cancel)
                {
                    FillViewData();
                }
            }
            else
            {
                MessageHelper.Show("No data Found for Export", "No Data", ccboBranch);
            }
        }
        /// <summary>
        /// Sets up the browse grid used only for Excel export. Each '|' separated list has five
        /// entries that line up by position, e.g. the third header "Opening Balance" pairs with
        /// field OPENING, width 100 and type N2.
        /// </summary>
        void GenerateBrowseWindow()
        {
            mSearchBox.GridControl.FilterString = string.Empty;
            mSearchBox.GridView.ShowGroupPanel = false;
            mSearchBox.Width = 900;
            mSearchBox.KeepPosition = false;
            mSearchBox.SetTitle("Browse Opening Balance Master Data");
            mSearchBox.SetFieldHeader("Account Name|Account Code|Opening Balance|Debit/ Credit|Product Description".Split('|'));
            mSearchBox.SetFieldName("FIBSACCT|OOWNCODE|OPENING|DEBITCREDIT|PRODUCTDESC".Split('|'));
            mSearchBox.SetColumnWidth("300|100|100|100|120".Split('|'));
            mSearchBox.SetDataType("C|C|N2|C|C".Split('|'));
            mSearchBox.SetColumnVisible("Y|Y|Y|Y|Y".Split('|'));
            mSearchBox.SetColumnSummary("N|N|N|N|N".Split('|'));
            mSearchBox.GridControl.ShowLoadingPanel = true;
        }

        /// <summary>
        /// Rebuilds the search window's four columns each time it opens; generateCol is a new
        /// helper that writes the column set onto search.GridControl.
        /// </summary>
        void SearchGridColumnGenerator()
        {
            search.Columns.Clear();
            generateCol = new SearchBox();
            search.GridControl.FilterString = string.Empty;
            lcFieldHeader = string.Empty;
            lcFieldName = string.Empty;
            lnColumnWidth = string.Empty;
            lcDataType = string.Empty;
            lcColumnVisible = string.Empty;
            lcColumnSummary = string.Empty;
            search.Title = "Account Search";
            lcFieldHeader = "Account Code|Account Name|Branch Code|Product Description";
            lcFieldName = "OOWNCODE|FIBSACCT|BRANCHCODE|PRODUCTDESC";
            lcColumnVisible = "Y|Y|Y|Y";
            lnColumnWidth = "110|300|110|200";
            lcDataType = "C|C|C|C";
            lcColumnSummary = "N|N|N|N";
            generateCol.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, search.GridControl, "", false, "", "");
        }

        
        /// <summary>
        /// Does nothing but show a message when no rows are bound. Otherwise it logs the action,
        /// opens the browse grid on _OpBal, exports it and closes the grid again.
        /// </summary>
        void btnBasic_ExcelClick()  // Export to excel
        {
            if (grdOpBal.ItemsSource != null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Master", "General Master I - Opening Balance - Excel Click", 16);
                GenerateBrowseWindow();
                mSearchBox.Open(true);
                // Binds the unsorted _OpBal, so the export follows the service's row order rather
                // than the main grid's name order.
                mSearchBox.GridControl.ItemsSource = _OpBal;
                if (mSearchBox.GridControl.VisibleRowCount > 0)
                {
                    // Export totals use plain two-decimal invariant text, e.g. 2500 becomes
                    // "2500.00", unlike the grouped format shown on screen.
                    string tcDebit = _OpBal.Where(Deb => Deb.DEBITCREDIT == "Debit").Select(Deb => Deb.OPENING).Sum().ToString("0.00", System.Globalization.CultureInfo.InvariantCulture);
                    string tcCredit = _OpBal.Where(Cre => Cre.DEBITCREDIT == "Credit").Select(Cre => Cre.OPENING).Sum().ToString("0.00", System.Globalization.CultureInfo.InvariantCulture);
                    this.Cursor = Cursors.Wait;
                        // '|' divides the header into three parts: title with financial year,
                        // selection, and the two totals.
                        sRepHdr = "Opening Balance For the Financial Year " + CurrentCompany.FinancialYear + "|Branch Name :" + ccboBranch.Text + "  Exchange Name :" + (ccboExch.SelectedItem as getExchangemaster).CODE + "  Product Name :" + (ccboProductcategory.SelectedItem as GetProductMaster).CPRODUCTDESCRIPTION + "|Debit Total : " + tcDebit + " ,  Credit Total : " + tcCredit;
                        lcFieldname = "FIBSACCT|OPENING|";
                        // Paired by position with lcFieldname: account name in cyan, opening
                        // amount in yellow.
                        lcColorStyle = "Cyan|Yellow|";
                        lcStr = TalteTra.ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "OpeningBalance", "OpeningBalance", sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0);

                    // Any non-blank text returned by the exporter is shown to the user.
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
                // Closed on both the export and the empty paths, so the browse grid never stays
                // open.
                mSearchBox.Close();
            }
            else
            {
                MessageHelper.Show("No records found for Export to Excel", "Excel");
            }
        }

        /// <summary>
        /// A new report control and window are made on each print; the chosen options come back
        /// through _opRept_OkClickEvent.
        /// </summary>
        void btnBasic_PrintClick()
        {
            _opRept = new OpeningBalancesReport();
            _opRept.OkClickEvent += new EventHandler(_opRept_OkClickEvent);
            dxWindow = new BaseDXWindow
            {
                _CurrActionControl = _opRept.BasicButtons,
                Width = 340,
                Top = 0,
                Left = 0,
                KeepPosition = false,
                AnimationType = WindowAnimationType.Both,
                Title = "Opening Balance Printing",
                Content = _opRept
            };
            // dxWindow_Closed clears the field once the dialog is closed.
            dxWindow.Closed += new EventHandler(dxWindow_Closed);
            dxWindow.ShowDialog();

        }

        /// <summary>
        /// Debit total goes to ctxtDebitTot and credit total to txtNet. The format groups thousands
        /// and shows zero as a single space, e.g. debits of 1500.5 give "1,500.50". DrCr compares
        /// these strings, so totals that round alike count as balanced: 1000.004 and 1000.001 both
        /// give "1,000.00", and two zero totals both give " ".
        /// </summary>
        void FuncTotalDrCr() //Func
        {
            // Without bound rows the totals and DrCr keep their previous values.
            if (grdOpBal.ItemsSource == null) return;
            string tcDrTot = (_OpBal.Where(Deb => Deb.DEBITCREDIT == "Debit").Select(Deb => Deb.OPENING).Sum()).ToString("0,0.00;-0,0.00; ", System.Globalization.CultureInfo.InvariantCulture);
            ctxtDebitTot.Content = tcDrTot.ToString();
            ctxtDebitTot.Foreground = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.White);
            string tcCrTot = (_OpBal.Where(Deb => Deb.DEBITCREDIT == "Credit").Select(Deb => Deb.OPENING).Sum()).ToString("0,0.00;-0,0.00; ", System.Globalization.CultureInfo.InvariantCulture);
            txtNet.Content = tcCrTot.ToString();
            txtNet.Foreground = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.White);
            if (tcDrTot == tcCrTot)
            {
                DrCr = true;
            }
            else
            {
                DrCr = false;
            }
        }
        #endregion
        #region Methods

        /// <summary>
        /// Report-service completion for output 2. The returned zip is unpacked as XML, and the
        /// report gets the zip name without ".zip" plus hidden company parameters, e.g. "OPBAL.zip"
        /// gives "OPBAL".
        /// </summary>
        void mWindow_GetDosOpbalMasterCompleted(object sender, ReportDataProxy.GetDosOpbalMasterCompletedEventArgs e)
        {
            try
            {

                mWindow.GetDosOpbalMasterCompleted -= new EventHandler<ReportDataProxy.GetDosOpbalMasterCompletedEventArgs>(mWindow_GetDosOpbalMasterCompleted);
                IsLoading = false;
                // A null result shows the no-data message; the error check below runs only when a
                // result exists.
                if (e.Result != null)
                {
                    if (DeCompressor.ErrorHandle(e.Error))
                    {
                        DeCompressor.UnZipFile(e.Result, ".xml", false);

                        FenraTo.Web.Reports.OpeningBalReport lstObj = new Web.Reports.OpeningBalReport();
                        lstObj.Parameters["OPBALXMLFile"].Value = e.Result.ZipName.Replace(".zip", "");
                        lstObj.Parameters["OPBALXMLFile"].Visible = false;
                        lstObj.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        lstObj.Parameters["pcTelnoFen"].Visible = false;
                        lstObj.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                        lstObj.Parameters["lcFinancialYear"].Visible = false;
                        lstObj.Parameters["pcAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                        lstObj.Parameters["pcAddress"].Visible = false;
                        // Passes the built report to ReportModel together with this control.
                        ReportModel lstModel = new ReportModel(lstObj, this);
                    }
                }
                else
                {
                    MessageHelper.Show("No Data Exit for the Code Selected by You", "Incorrect Data Input");
                    return;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Master-service completion for every output except 2. OutputIndex 0, 1 and 3 map to print
        /// modes 1, 2 and 4, one more than the index; other index values send nothing to
        /// PrintFactory.
        /// </summary>
        void mClient_GetDosOpbalMasterCompleted(object sender, MasterProxy.GetDosOpbalMasterCompletedEventArgs e)
        {
            try
            {
                mClient.GetDosOpbalMasterCompleted -= new EventHandler<MasterProxy.GetDosOpbalMasterCompletedEventArgs>(mClient_GetDosOpbalMasterCompleted);
                IsLoading = false;
                if (e.Result != null)
                {
                    if (DeCompressor.ErrorHandle(e.Error))
                    {
                        if (_PrintOptionsSC.OutputIndex == 0)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1, null, true);
                        }
                        else if (_PrintOptionsSC.OutputIndex == 1)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 2, null, true);
                        }
                        else if (_PrintOptionsSC.OutputIndex == 3)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4, null, true);
                        }
                    }
                }
                else
                {
                    MessageHelper.Show("No Data Exit for the Code Selected by You", "Incorrect Data Input");
                    return;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The result is a container list read by position: 0 branches, 1 exchanges, 2 products.
        /// The selectors are disabled first and enabled again only when both branches and exchanges
        /// are non-empty; each then starts on its first item.
        /// </summary>
        void mClient_getOpeningBalDetailsCompleted(object sender, getOpeningBalDetailsCompletedEventArgs e)
        {
            try
            {
                mClient.getOpeningBalDetailsCompleted -= new EventHandler<getOpeningBalDetailsCompletedEventArgs>(mClient_getOpeningBalDetailsCompleted);
                mContainer = null;
                // Proceeds only when ErrorHandle accepts the call's error value and the result
                // unpacks into mContainer.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mContainer))
                {
                    _Branch = DeCompressor.Execute<List<GetBranchMaster>>(mContainer[0].ListItem);
                    _Exchange = DeCompressor.Execute<List<getExchangemaster>>(mContainer[1].ListItem);
                    _Product = DeCompressor.Execute<List<GetProductMaster>>(mContainer[2].ListItem);
                    ccboBranch.IsEnabled = false;
                    ccboExch.IsEnabled = false;
                    ccboProductcategory.IsEnabled = false;
                    if (_Branch != null && _Branch.Count > 0 && _Exchange != null && _Exchange.Count > 0)
                    {
                        ccboBranch.ItemsSource = _Branch;
                        ccboBranch.DisplayMember = "BRANCHCODE";
                        ccboBranch.ValueMember = "BRANCHCODE";
                        ccboBranch.SelectedIndex = 0;
                        ccboExch.ItemsSource = _Exchange;
                        ccboExch.SelectedIndex = 0;
                        ccboProductcategory.ItemsSource = _Product;
                        ccboProductcategory.SelectedIndex = 0;
                        ccboBranch.IsEnabled = true;
                        ccboExch.IsEnabled = true;
                        ccboProductcategory.IsEnabled = true;
                        grdOpBal.ItemsSource = null;
                        ctxtDebitTot.Content = string.Empty;
                        txtNet.Content = string.Empty;
                        // Queued on the dispatcher so focus moves only after the current handler
                        // has finished.
                        Dispatcher.BeginInvoke(() => { ccboBranch.Focus(); });
                    }
                    else
                    {
                        ccboBranch.ItemsSource = string.Empty;
                        ccboExch.ItemsSource = string.Empty;
                        ccboProductcategory.ItemsSource = string.Empty;
                        grdOpBal.ItemsSource = null;
                        ctxtDebitTot.Content = string.Empty;
                        txtNet.Content = string.Empty;
                    }
                }
                IsLoading = false;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Joins the zip parts into _OpBal and shows the totals in the same format as
        /// FuncTotalDrCr. It then fits the Debit/Credit dropdown, binds a copy sorted by account
        /// name and opens the editor on the first row's Debit/Credit cell.
        /// </summary>
        void mClient_getOpeningBalancesCompleted(object sender, getOpeningBalancesCompletedEventArgs e)
        {
            try
            {
                lcFliper.StopTimer();
                mClient.getOpeningBalancesCompleted -= new EventHandler<getOpeningBalancesCompletedEventArgs>(mClient_getOpeningBalancesCompleted);
                IsLoading = false;
                mClzContainer = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<clsZipFile>>(e.Result, out mClzContainer))
                {
                    // Replaces _OpBal entirely, so earlier unsaved edits are gone after a refresh.
                    _OpBal = DeCompressor.DeSerializeLarge<OpeningBalancesSC>(mClzContainer);
                    if (_OpBal.Count > 0 && _OpBal != null)
                    {
                        double tcDrTot = _OpBal.Where(Deb => Deb.DEBITCREDIT == "Debit").Select(Deb => Deb.OPENING).Sum();
                        ctxtDebitTot.Content = (tcDrTot.ToString("0,0.00;-0,0.00; ", System.Globalization.CultureInfo.InvariantCulture));
                        ctxtDebitTot.Foreground = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.White);
                        double tcCrTot = _OpBal.Where(Cre => Cre.DEBITCREDIT == "Credit").Select(Cre => Cre.OPENING).Sum();
                        txtNet.Content = (tcCrTot.ToString("0,0.00;-0,0.00; ", System.Globalization.CultureInfo.InvariantCulture));
                        txtNet.Foreground = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.White);
                        // Rebuilt on each load so the dropdown lists exactly the two values the
                        // totals count.
                        lstPayMode = new List<OpeningBalancesSC>();
                        lstPayMode.Add(new OpeningBalancesSC { DEBITCREDIT = "Debit", });
                        lstPayMode.Add(new OpeningBalancesSC { DEBITCREDIT = "Credit", });
                        DrCrcombo.DisplayMember = "DEBITCREDIT";
                        DrCrcombo.ValueMember = "DEBITCREDIT";
                        DrCrcombo.ItemsSource = lstPayMode;
                        DrCrcombo.AutoComplete = true;
                        DrCrcombo.ImmediatePopup = true;
                        // The same editor is set on gridColumn4 and on the fourth column by index.
                        gridColumn4.EditSettings = DrCrcombo;
                        grdOpBal.Columns[3].EditSettings = DrCrcombo;
                        // Sorted copy: a row's list index here follows account-name order, which
                        // search_SearchDone relies on.
                        grdOpBal.ItemsSource = _OpBal.OrderBy(x => x.FIBSACCT).ToList();
                        tblOpBal.FocusedRowHandle = 0;
                        grdOpBal.CurrentColumn = gridColumn4;
                        tblOpBal.ShowEditor();
                        tblOpBal.Focus();
                        // Locks the selectors while rows are shown, because the save reads them
                        // again for branch, exchange and product.
                        ccboBranch.IsEnabled = false;
                        ccboExch.IsEnabled = false;
                        ccboProductcategory.IsEnabled = false;

                    }
                    else
                    {
                        // With no rows, branch and exchange are unlocked so another choice can be
                        // tried; the product selector stays disabled.
                        ccboBranch.IsEnabled = true;
                        ccboExch.IsEnabled = true;
                        ccboProductcategory.IsEnabled = false;
                        grdOpBal.ItemsSource = _OpBal.ToList();
                        ctxtDebitTot.Content = string.Empty;
                        txtNet.Content = string.Empty;
                        MessageHelper.Show("No Records exist for the Details entered by You", "No Information", ccboBranch);
                        return;
                    }
                }
                // Reached when rows were loaded or when unpacking was refused; the empty case
                // returns earlier.
                Dispatcher.BeginInvoke(() => { grdOpBal.Focus(); });
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Runs after the server has applied the uploaded file. A new client replaces the one that
        /// made the call, and the message depends on DrCr. Either path then calls FillViewData,
        /// which reloads the selectors and clears the grid.
        /// </summary>
        void mExcProc_OpningBalSaveCompleted(object sender, OpningBalSaveCompletedEventArgs e)
        {
            try
            {
                mClient.OpningBalSaveCompleted -= new EventHandler<OpningBalSaveCompletedEventArgs>(mExcProc_OpningBalSaveCompleted);
                lcFliper.StopTimer();
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    mClient = ServiceFactory.CreateMasterClient();
                    if (DrCr == false)
                    {
                        MessageHelper.Show("Opening Balances Updated But Ledger accounts not updated", "Opening Balances Updated", ccboBranch);
                        FillViewData();
                        return;
                    }
                    if (DrCr == true)
                    {
                        MessageHelper.Show("Opening Balances updated to Server", "Opening Balances Updated", ccboBranch);
                        FillViewData();
                        return;
                    }
                }
            }
            catch (Exception ex)
            {
                lcFliper.StopTimer();
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion
        #region Events
        private void dxWindow_Closed(object sender, EventArgs e)
        {
            dxWindow = null;
        }
        /// <summary>
        /// The dialog passes its options object as sender. The window is emptied and closed before
        /// any request starts.
        /// </summary>
        void _opRept_OkClickEvent(object sender, EventArgs e)
        {
            _PrintOptionsSC = (PrintOptionsSC)sender;
            dxWindow.Content = null;
            dxWindow.Close();

            // Output 2 goes to the report service and every other value to the master service.
            // Both calls send the two flags as 1 or 0.
            if (_PrintOptionsSC.OutputIndex != 2)
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetDosOpbalMasterCompleted += new EventHandler<MasterProxy.GetDosOpbalMasterCompletedEventArgs>(mClient_GetDosOpbalMasterCompleted);
                mClient.GetDosOpbalMasterAsync(_PrintOptionsSC.AlphaSelFrom, _PrintOptionsSC.AlphaSelTo, _PrintOptionsSC.cFileName, _PrintOptionsSC.NoofCopies, _PrintOptionsSC.OutputIndex, (_PrintOptionsSC.IsAlphabeticalSelected ? 1 : 0), (_PrintOptionsSC.IsClientEntire ? 1 : 0), CurrentCompany.Telnofen);
            }
            else
            {
                mWindow = ServiceFactory.CreateMyReportsClient();
                mWindow.GetDosOpbalMasterCompleted += new EventHandler<ReportDataProxy.GetDosOpbalMasterCompletedEventArgs>(mWindow_GetDosOpbalMasterCompleted);
                mWindow.GetDosOpbalMasterAsync(_PrintOptionsSC.AlphaSelFrom, _PrintOptionsSC.AlphaSelTo, _PrintOptionsSC.cFileName, _PrintOptionsSC.NoofCopies, _PrintOptionsSC.OutputIndex, (_PrintOptionsSC.IsAlphabeticalSelected ? 1 : 0), (_PrintOptionsSC.IsClientEntire ? 1 : 0), CurrentCompany.Telnofen);
            }
            // Cleared by whichever completion handler runs.
            IsLoading = true;
        }

        /// <summary>
        /// Opens only when rows are loaded. The filter handler is attached here on each open and
        /// detached when a row is picked or the window closes.
        /// </summary>
        private void btnBasic_SearchClick(object sender, BasicButtonArgs e)
        {
            if (_OpBal != null && _OpBal.Count > 0)
            {
                search.RadioButtonChecked += new EventHandler(search_RadioButtonChecked);
                SearchGridColumnGenerator();
                search.ShowDialog();
            }
            else
            {
                MessageHelper.Show("No Data For Search", "No Data");
            }
        }

        /// <summary>
        /// Finds the picked row in the sorted list by account code and product code. First throws
        /// when nothing matches, and the catch shows that exception's message.
        /// </summary>
        void search_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    // The search lists are built from _OpBal rows, so the selected item is cast to
                    // OpeningBalancesSC.
                    OpeningBalancesSC oSelected = search.GridControl.SelectedItem as OpeningBalancesSC;

                    if (oSelected != null)
                    {
                        completedWork = false;
                        // The index is taken in the account-name order of the copy the grid is
                        // bound to, and is turned into the grid's row handle, so a column sort in
                        // the grid is followed as well.
                        var ind = _OpBal.OrderBy(x => x.FIBSACCT).Select((value, index) => new { index, value }).
                                     Where(k => k.value.OOWNCODE == oSelected.OOWNCODE && k.value.PRODUCTCODE == oSelected.PRODUCTCODE).First();
                        int index = ind.index;
                        tblOpBal.FocusedRowHandle = grdOpBal.GetRowHandleByListIndex(index);
                        // Hides the window and clears its data and filter handler so the next
                        // search starts from an empty list.
                        search.Hide();
                        search.ItemsSource = null;
                        search.DataContext = null;
                        completedWork = false;
                        search.RadioButtonChecked -= new EventHandler(search_RadioButtonChecked);
                    }
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// The clicked control's content text is the filter. "All" lists every row, "0-9" keeps
        /// names starting with a digit, and other text keeps names starting with it, e.g. "B" keeps
        /// "BANK A/C". "Refresh" lists all rows again and "Confirm" changes nothing; every list is
        /// sorted by account name, and an empty one shows a message.
        /// </summary>
        void search_RadioButtonChecked(object sender, EventArgs e)
        {
            List<OpeningBalancesSC> tList;
            try
            {
                search.DataContext = null;
                search.ItemsSource = null;
                tcMainstring = string.Empty;

                lcFilter = ((System.Windows.Controls.ContentControl)sender).Content.ToString();
                if (lcFilter != "Refresh" && lcFilter != "Confirm")
                {
                    if (lcFilter == "All")
                    {
                        tcMainstring = string.Empty;
                        search.GridControl.ShowLoadingPanel = true;
                        if (_OpBal.Count > 0)
                        {
                            search.ItemsSource = _OpBal.OrderBy(x => x.FIBSACCT).ToList();
                            search.GridControl.ShowLoadingPanel = false;
                        }
                        else
                        {
                            search.ItemsSource = _OpBal.ToList();
                            search.GridControl.ShowLoadingPanel = false;
                            MessageHelper.Show("No data found", "Data");
                            return;
                        }
                    }
                    else if (lcFilter == "0-9")
                    {
                        // Ten StartsWith tests, one for each digit 0 to 9.
                        tList = _OpBal.Where(x => x.FIBSACCT.StartsWith("0") || x.FIBSACCT.StartsWith("1") || x.FIBSACCT.StartsWith("2") || x.FIBSACCT.StartsWith("3") || x.FIBSACCT.StartsWith("4") || x.FIBSACCT.StartsWith("5") || x.FIBSACCT.StartsWith("6") || x.FIBSACCT.StartsWith("7") || x.FIBSACCT.StartsWith("8") || x.FIBSACCT.StartsWith("9"))
                                    .OrderBy(x => x.FIBSACCT).ToList();
                        if (tList.Count > 0)
                        {
                            search.ItemsSource = tList;
                            search.GridControl.ShowLoadingPanel = false;
                        }
                        else
                        {
                            search.ItemsSource = tList;
                            search.GridControl.ShowLoadingPanel = false;
                            MessageHelper.Show("No data found", "Data");
                            return;
                        }
                    }
                    else
                    {
                        // tcMainstring was cleared at the top, so the prefix is the button text
                        // alone.
                        tcMainstring = tcMainstring + lcFilter;
                        search.GridControl.ShowLoadingPanel = true;
                        tList = _OpBal.Where(x => x.FIBSACCT.StartsWith( tcMainstring )).ToList();
                        if (tList.Count > 0)
                        {
                            search.ItemsSource = tList.OrderBy(x => x.FIBSACCT).ToList();
                            search.GridControl.ShowLoadingPanel = false;
                        }
                        else
                        {
                            search.ItemsSource = tList;
                            search.GridControl.ShowLoadingPanel = false;
                            MessageHelper.Show("No data found", "Data");
                            return;
                        }
                    }
                }
                if (lcFilter == "Refresh")
                {
                    if (lcFilter == "All")
                        tcMainstring = "";
                    search.GridControl.ShowLoadingPanel = true;
                    if (_OpBal.Count > 0)
                    {
                        search.ItemsSource = _OpBal.OrderBy(x => x.FIBSACCT).ToList();
                        search.GridControl.ShowLoadingPanel = false;
                    }
                    else
                    {
                        search.ItemsSource = _OpBal.ToList();
                        search.GridControl.ShowLoadingPanel = false;
                        MessageHelper.Show("No data found", "Data");
                        return;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Drops the filter handler, then removes and re-adds SearchDone so exactly one SearchDone
        /// subscription remains for the next opening.
        /// </summary>
        void search_Closed(object sender, EventArgs e)
        {
            search.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            search.RadioButtonChecked -= new EventHandler(search_RadioButtonChecked);
            search.SearchDone += new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            // Leaves the search window with no rows when it is next shown.
            search.ItemsSource = string.Empty;
        }

        /// <summary>
        /// Enter or Space on the refresh button recomputes the totals and DrCr without calling the
        /// service.
        /// </summary>
        void btnRefresh_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if ((e.Key == Key.Return) || (e.Key == Key.Space))
            {
                FuncTotalDrCr();
            }
        }

        /// <summary>
        /// Recomputes the totals and DrCr from the current rows.
        /// </summary>
        private void ClientBtn_Click(object sender, RoutedEventArgs e)
        {
            FuncTotalDrCr();
        }

        /// <summary>
        /// Starts the save only when the upload state's text is "Uploaded". It sends the uploaded
        /// file name, DrCr, branch text, exchange code and segment field, the financial-year start
        /// text and the product code converted to an integer.
        /// </summary>
        private void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            try
            {
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.OpningBalSaveCompleted += new EventHandler<OpningBalSaveCompletedEventArgs>(mExcProc_OpningBalSaveCompleted);
                    mClient.OpningBalSaveAsync(e.ItemInfo.Name, DrCr, ccboBranch.Text, (ccboExch.SelectedItem as getExchangemaster).CODE, (ccboExch.SelectedItem as getExchangemaster).CSEGMENTPERMITTED, CurrentCompany.FinStartdate, Convert.ToInt32((ccboProductcategory.SelectedItem as GetProductMaster).NPRODUCTCODE));
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region IBaseControl Members
        /// <summary>
        /// Title shown for this control.
        /// </summary>
        public string GetTitle() { return "Branch/ H.O. Exchange Wise Opening Balances"; }
        /// <summary>
        /// The branch selector gets first focus.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl { get { return ccboBranch; } }
        #endregion
        #region IDisposable Members
        /// <summary>
        /// Aborts any live service clients and removes their handlers and the search handlers, then
        /// sets the lists, grid, windows and report fields to null.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetDosOpbalMasterCompleted -= new EventHandler<MasterProxy.GetDosOpbalMasterCompletedEventArgs>(mClient_GetDosOpbalMasterCompleted);
                mClient.getOpeningBalancesCompleted -= new EventHandler<getOpeningBalancesCompletedEventArgs>(mClient_getOpeningBalancesCompleted);
                mClient.getOpeningBalDetailsCompleted -= new EventHandler<getOpeningBalDetailsCompletedEventArgs>(mClient_getOpeningBalDetailsCompleted);
                mClient.OpningBalSaveCompleted -= new EventHandler<OpningBalSaveCompletedEventArgs>(mExcProc_OpningBalSaveCompleted);
                mClient = null;
            }
            if (mWindow != null)
            {
                mWindow.Abort();
                mWindow.GetDosOpbalMasterCompleted -= new EventHandler<ReportDataProxy.GetDosOpbalMasterCompletedEventArgs>(mWindow_GetDosOpbalMasterCompleted);
                mWindow = null;
            }
            search.RadioButtonChecked -= new EventHandler(search_RadioButtonChecked);
            search.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            search.Closed -= new EventHandler(search_Closed);
            btnRefresh.KeyDown -= new System.Windows.Input.KeyEventHandler(btnRefresh_KeyDown);
            _Branch = null;
            _Exchange = null;
            _OpBal = null;
            grdOpBal = null;
            mSearchBox = null;
            search = null;
            lcFliper = null;
            _opRept = null;
            dxWindow = null;
        }
        #endregion
    }
}
