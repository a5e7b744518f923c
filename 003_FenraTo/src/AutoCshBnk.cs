/*
 * Drives a WPF screen that collects several bank receipts in one DevExpress grid under a common
 * header of series, exchange, voucher number, date, cash/bank account and purpose, then posts them
 * to the addon service in one call. On construction FillFirm requests the master lists and resets
 * the grid to a single blank row, and the master callback fills the lookups and reads the lock
 * date and firm settings. Entering an account code runs the header checks in SaveCheck, then asks
 * the service to validate the client and send its bank details; entering a cheque number asks
 * whether that cheque is already recorded. Save packs the header into a pipe-separated string and
 * each complete row into a tilde-separated record, and a successful reply resets the form through
 * FillFirm. Many fields are shared between handlers, above all lcErrorOccured, which SaveCheck,
 * the cell validators and the service callbacks write and which saving and the client-details
 * callback read.
 */
using System;
using System.Collections.Generic;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.Windows.Shapes;
using AppControls;
using System.Windows.Controls.Primitives;
using System.Windows.Documents;
using System.Collections.ObjectModel;
using System.Data;
using System.IO.IsolatedStorage;
using System.IO;
using FenraTo.AddonProxy;
using System.Globalization;
using Microsoft.Win32;
using System.ComponentModel.Design;
using System.Reflection;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors.Settings;
using System.Diagnostics;
namespace FenraTo
{
    public partial class AutoCshBnk : BaseControl, IBaseControl
    {
        #region "Declaration"

        /// <summary>
        /// Replaced with a new addon client by FillFirm, SearchClick, ClearClick, SaveClick and
        /// each account-code change. Completion handlers and Dispose detach through this field, so
        /// they reach whichever client it holds at the moment they run.
        /// </summary>
        AddonServiceClient loService = null;
        /// <summary>
        /// Master-service client created anew for each search in SearchClick and used only for the
        /// client search request.
        /// </summary>
        MasterProxy.MasterServiceClient _ClientProxy = null;
        /// <summary>
        /// Row source for the receipt grid. FillFirm resets it to one row of single-space strings,
        /// and CreateRow and addRowItem_ItemClick append rows of the same kind. The AcCode branch
        /// of the cell-changed handler writes to it using the row handle as the list index.
        /// </summary>
        ObservableCollection<Model.FillGrid> loBrowse22 = new ObservableCollection<Model.FillGrid>();
        /// <summary>
        /// The constructor replaces this instance with a fresh one before attaching its Closed and
        /// SearchDone handlers, so only that second window carries them.
        /// </summary>
        LDSearchWindow frmSearch = new LDSearchWindow();
        /// <summary>
        /// Also replaced in the constructor. Its double-click handler detaches itself on the first
        /// call.
        /// </summary>
        SearchBox mSearchBox;
        /// <summary>
        /// Dialog host for the bank picker. ButtonInfo_Click puts lyBankName into it, and
        /// btnBkCnfm_Click or btnBkCncl_Click hides it again.
        /// </summary>
        BaseDXWindow srcBankName = new BaseDXWindow();
        App app = (App)Application.Current;
        /// <summary>
        /// Combined with lo_LyoutFlNm through Path.Combine to give the relative path that
        /// CheckGridSaved looks up in the user's isolated store.
        /// </summary>
        string layoutFolderName = "GrdLayout";
        string lo_LyoutFlNm = "Autocshbk"; //  Only for User
        /// <summary>
        /// True while wndSrch is open: wndSrch_Opened sets it and wndSrch_Closed clears it.
        /// </summary>
        bool SrchWndKey = false;
        /// <summary>
        /// Passed as the error argument to fnClientValidateAsync, getClientDetailsAsync and
        /// getChequeDetailsAsync.
        /// </summary>
        string p_Error;
        /// <summary>
        /// Branch code of the selected series. leSeries_SelectedIndexChangedHandler sets it, and it
        /// is sent as the third part of the client-validation string.
        /// </summary>
        string lcSeriesBrCode;
        /// <summary>
        /// True when the firm setting NTHIRDPARTYCHEQUE equals 1. It keeps the account column
        /// editable after a client is filled in. It also makes btnBkCnfm_Click refuse a bank row
        /// whose account number is "0" outright instead of asking.
        /// </summary>
        bool lcThirdpartycheque = false;
        /// <summary>
        /// True when the firm setting NCHECKDUPLICATERECEIPTCHEQUE equals 1.
        /// </summary>
        bool lcCheckduplicatereceiptcheque = false;
        /// <summary>
        /// Shared validation flag. SaveCheck resets it and sets it on the first failing header
        /// check. The cell validators, the cell-changed handler and the fnClientValidate callback
        /// also write it. SaveClick, Ctrl+S and the getClientDetails callback act only while it is
        /// false.
        /// </summary>
        bool lcErrorOccured = false;
        /// <summary>
        /// Loaded from the first lock-date row. When the service sends no rows it keeps its
        /// previous value, which is DateTime.MinValue on first load. Any voucher date minus
        /// MinValue gives a large positive day count, so the lock check in SaveCheck then never
        /// fires.
        /// </summary>
        DateTime ldLockDate;
        /// <summary>
        /// Set from the selected series: 0 when NCORRELATE is "N", otherwise 1. A value of 1 forces
        /// exchange and cash/bank to the series' own codes and disables them. The number is also
        /// the fourth part of the client-validation string.
        /// </summary>
        int lnCorrelate;
        /// <summary>
        /// Master lists filled from the reply of getMasterDetails by position in the container
        /// list; the master callback shows which index feeds which list.
        /// </summary>
        List<Model.getSeriesmaster> Series;
        List<Model.getNarrationmaster> Narrat;
        List<Model.getExchangemaster> Exchange;
        List<Model.tblCashBank> CashBank;
        List<Model.tblLockDate> LockDate;
        List<Model.tblFirmBehaviour> FirmBehav;
        /// <summary>
        /// Holds the latest duplicate-cheque lookup result; any row in it means the cheque number
        /// was found.
        /// </summary>
        List<Model.tblChqDetails> ChqDetails = null;
        List<Model.getSearchData> ClientFilter = null;
        /// <summary>
        /// Column definitions handed to SearchBox.Generate as parallel pipe-separated lists. Every
        /// list must hold the same number of entries, in the same column order.
        /// </summary>
        string FieldHeader = string.Empty;
        string FieldName = string.Empty;
        string ColumnVisible = string.Empty;
        string ColumnWidth = string.Empty;
        string DataType = string.Empty;
        string ColumnSummary = string.Empty;
        string fullPath = string.Empty;
        /// <summary>
        /// Scratch copies of the focused row's cells. CreateRow and addRowItem_ItemClick read them
        /// before deciding whether a new row may be added.
        /// </summary>
        string lcAcCode = string.Empty;
        string lcAccount = string.Empty;
        string lcAcName = string.Empty;
        double lnAmount = 0;
        string lcBankcode = string.Empty;
        string lcBankName = string.Empty;
        /// <summary>
        /// Set in SaveClick by splitting a row's BankName on '~'.
        /// </summary>
        string[] lcBankString;
        string lcBranch = string.Empty;
        string lcCheque = string.Empty;
        /// <summary>
        /// Header record for UpdateAutoCashBankAsync, rebuilt in SaveClick on every save attempt.
        /// </summary>
        string lcCommStr = string.Empty;
        /// <summary>
        /// Built as CODE|exchange|series branch|correlate for fnClientValidateAsync.
        /// </summary>
        string lcClientString = string.Empty;
        string tcClientCode = string.Empty;
        string lcClName = string.Empty;
        string lcClBank = string.Empty;
        string lcClAc = string.Empty;
        string lcExchcode = string.Empty;
        string lcNarration = string.Empty;
        string lcNarration1 = string.Empty;
        string lcNarration2 = string.Empty;
        string lcNarration3 = string.Empty;
        string lcNarration4 = string.Empty;
        string lcSeriesType = string.Empty;
        string lcSeries = string.Empty;
        /// <summary>
        /// Accumulates the '|'-terminated row records sent with lcCommStr on save.
        /// </summary>
        string lcString = string.Empty;
        string lcValue = string.Empty;
        string searchFilter = string.Empty;
        string tcAcCode = string.Empty;
        string tcCheque = string.Empty;

        #endregion

        #region Constructors
        public AutoCshBnk()
        {
            try
            {
                this.AllowMultipleInstance = false;
                InitializeComponent();
                // Fills the shortcut help grid with the Alt key bindings for Search, Clear and
                // Save.
                ShortCutBind();
                _CurrActionControl = navCrud;
                frmSearch = new LDSearchWindow();
                mSearchBox = new SearchBox();
                // SearchDone is attached here, and attached again each time the search window is
                // opened or closed. frmSearch_SearchDone removes one attachment per call.
                frmSearch.Closed += new EventHandler(frmSearch_Closed);
                frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                mSearchBox.GridDoubleClickHandler += mSearchBox_GridDoubleClickHandler;
                // Binds the navigation bar's search, clear, save and info actions to this screen's
                // methods.
                ButtonFuncCall();

                // Cell validators. Amount must be positive, a cheque is required once bank and
                // account are set, and an account number is required once bank and code are set.
                this.colAmount.Validate += new DevExpress.Xpf.Grid.GridCellValidationEventHandler(this.colAmount_Validate);
                this.colCheque.Validate += new DevExpress.Xpf.Grid.GridCellValidationEventHandler(this.colCheque_Validate);
                this.colAcNo.Validate += new DevExpress.Xpf.Grid.GridCellValidationEventHandler(this.colAcNo_Validate);
                this.wndSrch.Closed += new EventHandler(wndSrch_Closed);
                this.wndSrch.Opened += new EventHandler(wndSrch_Opened);
                this.grvwAutoCashBank.KeyDown += grvwAutoCashBank_KeyDown;
                // The series choice drives the voucher number and, for correlated series, the
                // exchange and cash/bank selections.
                this.leSeries.SelectedIndexChangedHandler+=new LookupEditSeriesMaster.SeriesLookupEditRowSelected(leSeries_SelectedIndexChangedHandler);
                this.leCashbank.SelectedIndexChangedHandler += new LookupEditCashBank.CshBnkLookupEditRowSelected(leCashbank_SelectedIndexChangedHandler);
                // After any sort, focus goes back to the first row.
                this.grAutoCashBank.EndSorting+=new System.Windows.RoutedEventHandler(this.grAutoCashBank_EndSorting);
                // Round-trips today's date through the dd/MM/yyyy pattern under en-GB. The editor
                // therefore starts at today's date at midnight, in the same pattern SaveCheck
                // parses later.
                dtpVchrDt.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                // Starts the asynchronous master load and resets the grid to one blank row. The
                // lookups stay empty until loService_getMasterDetailsCompleted runs.
                FillFirm();
                // Focus is queued on the dispatcher, so it runs after work already queued on the
                // UI thread rather than inside the constructor.
                MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() =>
                    {
                        this.leSeries.Focus();
                    }));
            }
            catch (Exception ex)
            {
                // Handlers in this class log exceptions through LDErrorWriter and carry on without
                // rethrowing. A failure leaves the screen in whatever state it had reached.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region "Function Region"
        /// <summary>
        /// Runs the client search for the filter chosen in the search window. An empty filter only
        /// hides the loading panel. Otherwise the columns are rebuilt, the grid is emptied and a
        /// new master client sends the request; the result arrives in
        /// _ClientProxy_getSearchClientCompleted.
        /// </summary>
        private void SearchClick(string searchFilter)
        {
            if (searchFilter != "")
            {
                loService = ServiceFactory.CreateAddonServiceClient();
                // Usage log call with no completion handler attached, so its result is never read.
                loService.OptionHistoryAsync("Personal Addon I", " Interface - Auto Bank Receipt - Search Click", 2022, null);

                CreateSearchWindow();
                frmSearch.ItemsSource = "";
                // The loading panel stays up until the completion handler hides it.
                frmSearch.GridControl.ShowLoadingPanel = true;
                _ClientProxy = ServiceFactory.CreateMasterClient();
                // Attached before the request is sent so the reply cannot arrive unobserved; the
                // handler detaches itself.
                _ClientProxy.getSearchClientCompleted += new EventHandler<FenraTo.MasterProxy.getSearchClientCompletedEventArgs>(_ClientProxy_getSearchClientCompleted);
                // The filter is the radio button caption passed in from
                // frmSearch_RadioButtonChecked; the second argument is sent empty.
                _ClientProxy.getSearchClientAsync(searchFilter, "");
            }
            else
            {
                frmSearch.GridControl.ShowLoadingPanel = false;
            }
        }

        /// <summary>
        /// Shows the search result in frmSearch. When decoding fails nothing is bound and only the
        /// loading panel is hidden. An empty list shows a message and returns before focus moves
        /// back to the receipt grid.
        /// </summary>
        void _ClientProxy_getSearchClientCompleted(object sender, FenraTo.MasterProxy.getSearchClientCompletedEventArgs e)
        {
            try
            {
                // Each search uses a new proxy, so the handler removes itself from the one that
                // answered.
                _ClientProxy.getSearchClientCompleted -= new EventHandler<FenraTo.MasterProxy.getSearchClientCompletedEventArgs>(_ClientProxy_getSearchClientCompleted);
                IsLoading = false;
                frmSearch.GridControl.ItemsSource = "";
                frmSearch.GridControl.ShowLoadingPanel = false;
                // This local list shadows the ClientFilter field, which the method leaves as it
                // was.
                List<Model.getSearchData> ClientFilter = new List<Model.getSearchData>();
                // Rows are decoded only when DeCompressor.ErrorHandle accepts e.Error and Execute
                // turns e.Result into the list.
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                    if (DeCompressor.Execute<List<Model.getSearchData>>(e.Result, e.Error, out ClientFilter))
                    {
                        if (ClientFilter.Count == 0)
                        {
                            MessageHelper.Show("No Data Found for Selection");
                            frmSearch.GridControl.ShowLoadingPanel = false;
                            frmSearch.ItemsSource = "";
                            return;
                        }
                        // Columns are rebuilt before binding, so the generated columns match the
                        // getSearchData rows about to be shown.
                        CreateSearchWindow();
                        frmSearch.ItemsSource = ClientFilter;
                    }
                frmSearch.GridControl.ShowLoadingPanel = false;
                // Focus returns to the receipt grid through the dispatcher after the result is
                // bound.
                MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() =>
                   {
                       grvwAutoCashBank.Focus();
                   }));
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Clears frmSearch's columns and regenerates eight text columns from the parallel pipe
        /// lists below. SearchBox.Generate writes them straight into frmSearch.GridControl.
        /// </summary>
        private void CreateSearchWindow()
        {
            try
            {

                frmSearch.Columns.Clear();
                frmSearch.Title = "Account Search";
                FieldHeader = "Client Code|Client Name|Client Branch|A/C Open Date|Client Terminal Detail|Client Pan Number|Client E-Mail|Client Mobile";
                ColumnWidth = "150|250|120|120|100|100|180|150";
                DataType = "C|C|C|C|C|C|C|C";
                // CCLIENTCODE is the field whose value frmSearch_SearchDone later copies into the
                // receipt row.
                FieldName = "CCLIENTCODE|CCLIENTNAME|CCOMMONBRANCHCODE|DACCOUNTOPENDON|CTERMINALID|CPANNUMBER|CEMAILADDRESS|CMOBILENUMBER";
                ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y";
                ColumnSummary = "N|N|N|N|N|N|N|N";
                // A local SearchBox does the generation; the mSearchBox field and its double-click
                // handler play no part here.
                SearchBox mSearchBox = new SearchBox();
                mSearchBox.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, frmSearch.GridControl, "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Each delegate returns true whatever the called method decides, so navCrud treats every
        /// one of these actions as handled.
        /// </summary>
        private void ButtonFuncCall()
        {
            navCrud.SearchFunc = () =>
            {
                frmSearch.Title = "Account Search";
                // Both handlers are attached on every open. Dispose removes RadioButtonChecked
                // once, and frmSearch_SearchDone removes one SearchDone attachment per call.
                frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
                frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                frmSearch.ShowDialog();
                return true;
            };
            navCrud.ClearDataFunc = () =>
            {
                ClearClick();
                return true;
            };
            navCrud.SaveFunc = () =>
            {
                SaveClick();
                return true;
            };
            navCrud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
        }
        /// <summary>
        /// Sets the base-class flag that shows the shortcut help built in ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        private void ShortCutBind()
        {
            List<tbllds> loShortCutKeys = new List<tbllds>();
            // Each row gives a name, a key chord and a description; only the Save row carries a
            // fourth value.
            loShortCutKeys.Add(new tbllds { STr1 = "Search", STr2 = "Alt + C", STr3 = "Search" });
            loShortCutKeys.Add(new tbllds { STr1 = "Clear", STr2 = "Alt + D", STr3 = "Clear Data" });
            loShortCutKeys.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4= "AUTOCASHBANKRECEIPT" });
            
            ShortcutKeyInfo.FillGrid(loShortCutKeys, true);
        }
        /// <summary>
        /// Locks or unlocks the header as a group. FillFirm unlocks it and every fnClientValidate
        /// reply locks it. Once an account code has been checked, the header stays fixed until the
        /// form is reset.
        /// </summary>
        private void EnableDisableCtrl(bool Flag)
        {
            try
            {

                leSeries.IsEnabled = Flag;
                cboExchange.IsEnabled = Flag;
                txtvoucher.IsEnabled = Flag;
                dtpVchrDt.IsEnabled = Flag;
                leCashbank.IsEnabled = Flag;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Resets the screen. It requests the series, exchange, narration, cash/bank, lock date,
        /// firm settings and purpose lists, replaces the grid rows with one blank row and unlocks
        /// the header. It is called from the constructor, after a confirmed clear and after a
        /// successful save.
        /// </summary>
        private void FillFirm()
        {
            try
            {
                loService = ServiceFactory.CreateAddonServiceClient();

                // Subscribed on the new client before the call; the callback detaches itself.
                loService.getMasterDetailsCompleted += new EventHandler<FenraTo.AddonProxy.getMasterDetailsCompletedEventArgs>(loService_getMasterDetailsCompleted);
                loService.getMasterDetailsAsync();
                loBrowse22.Clear();
                // Blank cells hold a single space, not an empty string. IsNullOrWhiteSpace and the
                // Trim checks treat them as empty, while the plain != "" tests in the cell
                // validators treat them as filled.
                loBrowse22.Add(new Model.FillGrid { AcCode = " ", AcName = " ", Branch = " ", Amount = 0, BankName = " ", Account = " ", Cheque = " ", Narration = " ", Narrat2 = " ", Narrat3 = " ", Narrat4 = " ", Temp = " ", Bankcode = " " });
                // Setting the source to null first makes the grid rebind, even though the same
                // collection object is assigned again.
                grAutoCashBank.ItemsSource = null;
                grAutoCashBank.ItemsSource = loBrowse22;
                EnableDisableCtrl(true);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Reports whether a saved grid layout exists in the user's isolated store under the layout
        /// folder and file name. Any exception is logged and reported as false. The combined path
        /// is also left in fullPath.
        /// </summary>
        private bool CheckGridSaved()
        {
            try
            {
                IsolatedStorageFile settings = IsolatedStorageFile.GetUserStoreForApplication();
                fullPath = System.IO.Path.Combine(layoutFolderName, lo_LyoutFlNm);
                return settings.FileExists(fullPath);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return false;
            }
        }
        /// <summary>
        /// Asks before resetting the form. The reset itself is FillFirm, and it runs only when the
        /// user confirms.
        /// </summary>
        private void ClearClick()
        {
            try
            {
                loService = ServiceFactory.CreateAddonServiceClient();
                loService.OptionHistoryAsync("Personal Addon I", " Interface - Auto Bank Receipt - ClearData Click", 2022, null);
                // Pending cell edits are committed first so the check below sees what the user
                // typed.
                grvwAutoCashBank.CommitEditing();
                // Only the first row is inspected. When both its code and name are blank, the form
                // counts as empty and no confirmation is shown, even if later rows hold data.
                if (string.IsNullOrWhiteSpace(loBrowse22[0].AcName) && string.IsNullOrWhiteSpace(loBrowse22[0].AcCode))
                {
                    MessageHelper.Show("No Details available to Clear the Data", "No Data", leSeries);
                    return;
                }
                ConfirmationWindow loCWindow = new ConfirmationWindow("Do you want to Clear the form ?", "Confirmation Window");
                // The confirmation is not awaited here; the reset happens later, inside WorkDone.
                loCWindow.WorkDone += (paraFlag) =>
                {
                    if (paraFlag)
                    {
                        FillFirm();
                    }
                };
                loCWindow.Show();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Validates the header before a save or a client lookup. Every failure, series, voucher or
        /// date, sets lcErrorOccured, shows a message and returns, so callers that test
        /// lcErrorOccured see it.
        /// </summary>
        private void SaveCheck()
        {
            try
            {
                string fsSeriesType = string.Empty;
                // Cleared first so an earlier failure does not block a header that is now valid.
                lcErrorOccured = false;
                
                fsSeriesType = (leSeries.SelectedItem as Model.getSeriesmaster).SERIESTYPE;
                if (fsSeriesType.Trim() != null)
                {
                    // Monthly series accept only vouchers in their own month: a voucher in month 3
                    // against a SERIESMONTH of 4 fails.
                    if (fsSeriesType.Trim() == "Monthly")
                    {
                        int lcDateMonth;
                        int lcSeriesMonth;
                        lcDateMonth = Convert.ToInt32(DateTime.ParseExact(Helper.year4Dig(dtpVchrDt.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB")).Month);
                        lcSeriesMonth = Convert.ToInt32((leSeries.SelectedItem as Model.getSeriesmaster).SERIESMONTH);
                        if (!(lcDateMonth == lcSeriesMonth))
                        {
                            lcErrorOccured = true;
                            MessageHelper.Show("Series not available for the Series Month Selected", "Series Problem", leSeries);
                            return;
                        }
                    }
                    else if (fsSeriesType.Trim() == "Daily")
                    {
                        DateTime lcDateDay;
                        DateTime lcSeriesDay;

                        lcDateDay = DateTime.ParseExact(Helper.year4Dig(dtpVchrDt.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        // SERIESDATE is converted with the current culture, unlike the voucher
                        // date, which is parsed under en-GB.
                        lcSeriesDay = Convert.ToDateTime((leSeries.SelectedItem as Model.getSeriesmaster).SERIESDATE);
                        if (!(lcDateDay == lcSeriesDay))
                        {
                            lcErrorOccured = true;
                            MessageHelper.Show("Series not available for the Series Date Selected", "Series Problem",  leSeries);
                            return;
                        }
                    }
                }
                // The voucher number must be present and non-zero. Text that is not an integer
                // makes Convert.ToInt32 throw into the catch below.
                if (!string.IsNullOrWhiteSpace(txtvoucher.Text))
                {
                    if (Convert.ToInt32(txtvoucher.EditValue) == 0)
                    {
                        lcErrorOccured = true;
                        MessageHelper.Show("Voucher # can not be Equal to 0", "Voucher Problem", txtvoucher);
                        return;
                    }
                }
                else
                {
                    lcErrorOccured = true;
                    MessageHelper.Show("Voucher # can not be Empty", "Voucher Problem", txtvoucher);
                    return;
                }
                // Voucher date, company start and company end are all parsed as dd/MM/yyyy under
                // en-GB, and the checks below compare whole-day differences.
                DateTime ltCd = DateTime.ParseExact(Helper.year4Dig(dtpVchrDt.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime ltSd = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime ltEd = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                int lnSd = (ltCd - ltSd).Days;
                int lnEd = (ltCd - ltEd).Days;
                int lnLd = (ltCd - ldLockDate).Days;
                // Start and end are inclusive. A voucher on the start date gives lnSd 0, one on
                // the end date gives lnEd 0, and both pass.
                if (lnSd < 0)
                {
                    lcErrorOccured = true;
                    MessageHelper.Show("Voucher Date can not be Less than Setup Date", "Voucher Problem", dtpVchrDt);
                    return;
                }
                else if (lnEd > 0)
                {
                    lcErrorOccured = true;
                    MessageHelper.Show("Voucher Date can not be Greater than Setup Date", "Voucher Problem", dtpVchrDt);
                    return;
                }
                else if (lnLd <= 0)
                {
                    // The lock date itself is closed. With a lock date on day 10, a voucher on day
                    // 10 gives lnLd 0 and is refused, while day 11 gives 1 and passes.
                    lcErrorOccured = true;
                    MessageHelper.Show("File has been Locked by System Administrator", "Voucher Problem", dtpVchrDt);
                    return;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Validates the header and builds the request strings. After the user confirms, it checks
        /// every visible row and sends all rows in one UpdateAutoCashBankAsync call. Any incomplete
        /// row or non-positive amount stops the whole save, so no partial batch is sent.
        /// </summary>
        private void SaveClick()
        {
            try
            {
                // Committing first puts the cell being edited into the grid values read below.
                grvwAutoCashBank.CommitEditing();
                SaveCheck();
                // SaveCheck reports only through lcErrorOccured, so this test must follow it
                // directly.
                if (!lcErrorOccured)
                {
                    // Cleared before the confirmation. If a row check later aborts, the partial
                    // string stays until the next save clears it.
                    lcString = string.Empty;
                    // Header fields, each followed by '|': firm number, first four characters of
                    // FinancialYear, series code, cash/bank OOWNCODE, exchange CODE, voucher date
                    // as displayed, the second and third '|' parts of the login detail string, and
                    // the purpose NCODE. They are read at click time, not when the user confirms.
                    lcCommStr = CurrentCompany.Firmnumber + "|" + CurrentCompany.FinancialYear.Substring(0, 4).ToString() + "|" + (leSeries.SelectedItem as Model.getSeriesmaster).SERIESCODE + "|";
                    lcCommStr = lcCommStr + (leCashbank.SelectedItem as Model.tblCashBank).OOWNCODE + "|" + (cboExchange.SelectedItem as Model.getExchangemaster).CODE + "|" + dtpVchrDt.DisplayText + "|";
                    lcCommStr = lcCommStr + app.Current_LoginDtl.ToString().Split('|').GetValue(1) + "|" + app.Current_LoginDtl.ToString().Split('|').GetValue(2) + "|" + Convert.ToString((lePurpose.SelectedItem as Model.Purposecode).NCODE) + "|";
                    // The rows are read only inside WorkDone, so edits made while the confirmation
                    // is open are included.
                    ConfirmationWindow loCWindow = new ConfirmationWindow("Do you want to save data in Sql server ?", "Confirmation Window");
                    loCWindow.WorkDone += (paraFlag) =>
                    {
                        if (paraFlag)
                        {
                            // Each visible row is checked in turn. The first incomplete row ends
                            // the save, with focus moved to it.
                            for (int i = 0; i <= grAutoCashBank.VisibleRowCount - 1; i++)
                            {
                                // Code, name, branch, bank name, account and cheque must all be
                                // non-blank; the narration columns are optional.
                                if (!string.IsNullOrWhiteSpace(grAutoCashBank.GetCellValue(i, grAutoCashBank.Columns["AcCode"]).ToString())
                                    && !string.IsNullOrWhiteSpace(grAutoCashBank.GetCellValue(i, grAutoCashBank.Columns["AcName"]).ToString())
                                    && !string.IsNullOrWhiteSpace(grAutoCashBank.GetCellValue(i, grAutoCashBank.Columns["Branch"]).ToString())
                                    && !string.IsNullOrWhiteSpace(grAutoCashBank.GetCellValue(i, grAutoCashBank.Columns["BankName"]).ToString())
                                    && !string.IsNullOrWhiteSpace(grAutoCashBank.GetCellValue(i, grAutoCashBank.Columns["Account"]).ToString())
                                    && !string.IsNullOrWhiteSpace(grAutoCashBank.GetCellValue(i, grAutoCashBank.Columns["Cheque"]).ToString())
                                    )
                                {
                                    // An amount of zero or below stops the save and points at the
                                    // Amount column, marking lcErrorOccured.
                                    if (Convert.ToDouble(grAutoCashBank.GetCellValue(i, grAutoCashBank.Columns["Amount"])) > 0)
                                    {
                                        lcBankString = grAutoCashBank.GetCellValue(i, grAutoCashBank.Columns["BankName"]).ToString().Split('~');
                                        // Each row becomes eleven '~'-separated fields, closed by
                                        // '|': AcCode, Amount, Bankcode, BankName, Account,
                                        // Cheque, Narration (trimmed and uppercased), Narrat2,
                                        // Narrat3, Narrat4 and Branch. Two rows therefore give two
                                        // '|'-terminated records back to back.
                                        lcString = lcString + grAutoCashBank.GetCellValue(i, grAutoCashBank.Columns["AcCode"]) + "~";
                                        lcString = lcString + grAutoCashBank.GetCellValue(i, grAutoCashBank.Columns["Amount"]) + "~";
                                        lcString = lcString + grAutoCashBank.GetCellValue(i, grAutoCashBank.Columns["Bankcode"]) + "~";
                                        lcString = lcString + grAutoCashBank.GetCellValue(i, grAutoCashBank.Columns["BankName"])+"~";
                                        lcString = lcString + grAutoCashBank.GetCellValue(i, grAutoCashBank.Columns["Account"]) + "~";
                                        lcString = lcString + grAutoCashBank.GetCellValue(i, grAutoCashBank.Columns["Cheque"]) + "~";
                                        lcString = lcString + grAutoCashBank.GetCellValue(i, grAutoCashBank.Columns["Narration"]).ToString().ToUpper().Trim() + "~";
                                        lcString = lcString + grAutoCashBank.GetCellValue(i, grAutoCashBank.Columns["Narrat2"]) + "~";
                                        lcString = lcString + grAutoCashBank.GetCellValue(i, grAutoCashBank.Columns["Narrat3"]) + "~";
                                        lcString = lcString + grAutoCashBank.GetCellValue(i, grAutoCashBank.Columns["Narrat4"]) + "~";
                                        lcString = lcString + grAutoCashBank.GetCellValue(i, grAutoCashBank.Columns["Branch"]) + "|";
                                    }
                                    else
                                    {
                                        MessageHelper.Show("Amount can not be less than or equal to zero", "Amount Problem", true, grAutoCashBank, grAutoCashBank.Columns["Amount"]);
                                        lcErrorOccured = true;
                                        return;
                                    }
                                }
                                else
                                {
                                    // This path leaves lcErrorOccured untouched; only the focus
                                    // moves to the incomplete row.
                                    MessageHelper.Show("Data's are not completed properly");
                                    grvwAutoCashBank.FocusedRowHandle = i;
                                    return;
                                }
                            }
                            // Empty only when the grid has no visible rows, because every other
                            // row either adds a record or returns.
                            if (!string.IsNullOrEmpty(lcString))
                            {
                                // The whole record string is uppercased, not just the first
                                // narration.
                                lcString = lcString.ToUpper();
                                loService = ServiceFactory.CreateAddonServiceClient();

                                // IsLoading stays on until loService_UpdateAutoCashBankCompleted
                                // clears it.
                                IsLoading = true;
                                loService.UpdateAutoCashBankCompleted += new EventHandler<FenraTo.AddonProxy.UpdateAutoCashBankCompletedEventArgs>(loService_UpdateAutoCashBankCompleted);
                                // The last two arguments are sent empty.
                                loService.UpdateAutoCashBankAsync(lcCommStr, lcString, "", "");
                            }
                            else
                            {
                                MessageHelper.Show("Data's are not completed properly");
                            }

                        }
                    };
                    loCWindow.Show();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Decides when a key press on the last row should append a new one. Tab qualifies only
        /// from the last visible column. Return qualifies from any of the last four, so with ten
        /// visible columns VisibleIndex 6 through 9 count.
        /// </summary>
        private bool ShouldCreateNewRow(DevExpress.Xpf.Grid.GridControl grid, DevExpress.Xpf.Grid.TableView view, KeyEventArgs e)
        {
            if (e.Key == Key.Tab)
                return view.FocusedRowHandle == grid.VisibleRowCount - 1 &&
                       grid.CurrentColumn.Visible &&
                       grid.CurrentColumn.VisibleIndex == view.VisibleColumns.Count - 1;
            if (e.Key == Key.Return)
                return view.FocusedRowHandle == grid.VisibleRowCount - 1 &&
                       grid.CurrentColumn.Visible &&
                       !(grid.CurrentColumn.VisibleIndex < view.VisibleColumns.Count - 4);
            // Any other key never adds a row.
            return false;
        }
        /// <summary>
        /// True for Tab on any row except the last; the preview handler then moves to the next row
        /// instead of adding one.
        /// </summary>
        private bool ShouldChangeNextRowStarts(DevExpress.Xpf.Grid.GridControl grid, DevExpress.Xpf.Grid.TableView view, KeyEventArgs e)
        {
            return view.FocusedRowHandle != grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible &&
                   e.Key == Key.Tab;
        }
        /// <summary>
        /// Appends a new blank row after checking the focused row in this order: code, amount, bank
        /// name, account, cheque. The first empty field shows a message and nothing is added. The
        /// new row copies the four narration fields from the last row of the collection, not the
        /// focused one, and focus then moves to AcCode on the last row.
        /// </summary>
        private void CreateRow()
        {
            try
            {
                lcAcCode = (string)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "AcCode");
                lcAcName = (string)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "AcName");
                lcBranch = (string)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "Branch");
                // The amount cell is unboxed as a double, so a value of any other type throws into
                // the catch.
                lnAmount = (double)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "Amount");
                lcBankName = (string)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "BankName");
                lcAccount = (string)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "Account");
                lcCheque = (string)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "Cheque");
                lcNarration = (string)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "Narration");
                if (lcAcCode.Trim() == "")
                {
                    MessageHelper.Show("Account Code Cannot be Empty", "Account Code Problem", true, grAutoCashBank, grAutoCashBank.Columns["AcCode"]);
                    return;
                }
                // Only exactly zero is refused here; negative values are left to
                // colAmount_Validate and SaveClick.
                if (lnAmount == 0)
                {
                    MessageHelper.Show("Amount Cannot be Zero", "Amount Problem", true, grAutoCashBank, grAutoCashBank.Columns["Amount"]);
                    return;
                }
                if (lcBankName.Trim() == "")
                {
                    MessageHelper.Show("Bank Name Cannot be Empty", "Bank Name Problem", true, grAutoCashBank, grAutoCashBank.Columns["BankName"]);
                    return;
                }
                if (lcAccount.Trim() == "")
                {
                    MessageHelper.Show("Account No Cannot be Empty", "Account # Problem", true, grAutoCashBank, grAutoCashBank.Columns["Account"]);
                    return;
                }
                if (lcBankName.Trim() != "" && lcAccount.Trim() != "")
                {
                    if (lcCheque.Trim() == "")
                    {
                        MessageHelper.Show("Cheque # Cannot be Empty", "Cheque # Problem", true, grAutoCashBank, grAutoCashBank.Columns["Cheque"]);
                        return;
                    }
                }
                // The narration carry-over lets consecutive receipts share a text. A last row
                // narrated RENT starts the new row with RENT as well.
                loBrowse22.Add(new Model.FillGrid { AcCode = " ", AcName = " ", Branch = " ", Amount = 0, BankName = " ", Account = " ", Cheque = " ", Narration = loBrowse22.Count > 0 ? loBrowse22[(loBrowse22.Count - 1)].Narration : " ", Narrat2 = loBrowse22.Count > 0 ? loBrowse22[(loBrowse22.Count - 1)].Narrat2 : " ", Narrat3 = loBrowse22.Count > 0 ? loBrowse22[(loBrowse22.Count - 1)].Narrat3 : " ", Narrat4 = loBrowse22.Count > 0 ? loBrowse22[(loBrowse22.Count - 1)].Narrat4 : " ", Temp = " ", Bankcode = " " });
                // Assigning the same collection again changes nothing by itself; the new row
                // appears through the collection's change notification.
                grAutoCashBank.ItemsSource = loBrowse22;
                grAutoCashBank.View.CommitEditing();
                // Focus moves to the appended row and starts at AcCode.
                grvwAutoCashBank.MoveLastRow();
                grAutoCashBank.CurrentColumn = grAutoCashBank.Columns["AcCode"];
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Hides wndSrch and copies the focused client's CCLIENTCODE from grdSrchWnd into the
        /// AcCode cell of the focused receipt row.
        /// </summary>
        private void btnSrchCnfmClick()
        {
            wndSrch.Hide();
            grAutoCashBank.SetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["AcCode"], grdSrchWnd.GetCellValue(grdSrchWnd.View.FocusedRowHandle, grdSrchWnd.Columns["CCLIENTCODE"]));
        }
        /// <summary>
        /// Re-attaches SearchDone whenever the search window closes, so the next search still
        /// raises it after frmSearch_SearchDone has detached itself.
        /// </summary>
        void frmSearch_Closed(object sender, EventArgs e)
        {
            try
            {
                frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Takes the selected search row into the receipt grid. The handler first detaches one
        /// SearchDone attachment. When the search completed with a non-blank client code, that code
        /// goes into AcCode and the Amount editor opens once the dispatcher catches up.
        /// </summary>
        void frmSearch_SearchDone(bool completedWork)
        {
            try
            {
                frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                if (completedWork)
                {
                    Model.getSearchData lsform = frmSearch.GridControl.SelectedItem as Model.getSearchData;

                    if (lsform != null)
                    {
                        completedWork = false;
                        // An empty client code counts as no selection; the window is still hidden
                        // below.
                        if (lsform.CCLIENTCODE == "")
                        {
                            MessageHelper.Show("No record has been selected.");
                        }
                        else
                        {
                            grAutoCashBank.SetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["AcCode"], lsform.CCLIENTCODE);
                            grAutoCashBank.CurrentColumn = grAutoCashBank.Columns["Amount"];
                            // Deferred so the editor opens after the grid has applied the new
                            // current column.
                            MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() =>
                            {
                                grvwAutoCashBank.ShowEditor("Amount");
                            }));
                        }
                        // Reached only when a row was selected, so the window stays open when
                        // nothing was picked.
                        frmSearch.Hide();
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Detaches itself before anything else, so only the first double-click on mSearchBox's
        /// grid fills AcCode. A negative focused handle means no data row, and the method returns
        /// without a change.
        /// </summary>
        void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            try
            {
                mSearchBox.GridDoubleClickHandler -= mSearchBox_GridDoubleClickHandler;
                if (mSearchBox.GridControl.View.FocusedRowHandle < 0)
                    return;
                Model.getSearchData lsform = mSearchBox.GridControl.SelectedItem as Model.getSearchData;
                if (lsform != null)
                {
                    grAutoCashBank.SetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["AcCode"], lsform.CCLIENTCODE);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Uses the caption of the checked radio button as the search filter; a null Content throws
        /// into the catch.
        /// </summary>
        void frmSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                searchFilter = string.Empty;
                searchFilter = ((ContentControl)sender).Content.ToString();
                SearchClick(searchFilter);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Delete asks before removing the focused row and refuses to remove the only row, so this
        /// key never empties the grid. Return on any column except Narrat4 calls CreateRow, which
        /// adds a row whichever row is focused.
        /// </summary>
        private void grvwAutoCashBank_KeyDown(object sender, KeyEventArgs e)
        {
            try
            {
                if (e.Key == Key.Delete)
                {
                    ConfirmationWindow loCwindow = new ConfirmationWindow("Delete this Details ?", "Confirmation Window");
                    loCwindow.WorkDone += (paraFlag) =>
                    {
                        if (paraFlag)
                        {
                            // Handle 0 with one visible row is the sole remaining row.
                            if (grvwAutoCashBank.FocusedRowHandle == 0 && grAutoCashBank.VisibleRowCount == 1)
                            {
                                MessageHelper.Show("You can’t Delete the First Entry in the Grid Control", "Message", true, grAutoCashBank, grAutoCashBank.Columns["AcCode"]);
                                return;
                            }
                            grvwAutoCashBank.DeleteRow(grvwAutoCashBank.FocusedRowHandle);
                        }
                    };
                    loCwindow.Show();
                }
                if (e.Key == Key.Return)
                {
                    // The sender is the TableView, so the current column is read through its Grid.
                    if ((sender as DevExpress.Xpf.Grid.TableView).Grid.CurrentColumn.FieldName != "Narrat4")
                        CreateRow();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Opens the picker for the current column: the bank dialog for BankName or the narration
        /// window for Narration; other columns do nothing. Space in the BankName column also lands
        /// here.
        /// </summary>
        private void ButtonInfo_Click(object sender, RoutedEventArgs e)
        {
            
            if (grAutoCashBank.CurrentColumn.FieldName == "BankName")
            {
                srcBankName.Title = "Search Window";
                srcBankName.Content = lyBankName;
                srcBankName.ShowDialog();
            }
            else if (grAutoCashBank.CurrentColumn.FieldName == "Narration")
            {
                wndNarration.ShowDialog();
            }
        }
        /// <summary>
        /// Reacts to edits in three columns. An AcCode change reruns the header checks and, if they
        /// pass, sends the code for validation and for client details. A Cheque change asks the
        /// service whether the cheque already exists. An Amount change only guards against an empty
        /// value.
        /// </summary>
        private void grvwAutoCashBank_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            try
            {
                if (e.Column.FieldName == "AcCode")
                {
                    // A new client is made for each code change; the cheque lookup below reuses
                    // whichever client this field holds by then.
                    loService = ServiceFactory.CreateAddonServiceClient();
                    if (!e.Value.Equals(""))
                    {
                        // Header errors stop the lookup before any request is sent.
                        SaveCheck();
                        if (lcErrorOccured)
                            return;
                        // Writes to the backing list, using the row handle as the list index.
                        loBrowse22[e.RowHandle].AcName = "";
                        
                        // Code ab12 with exchange E, series branch 7 and correlate 1 gives
                        // "AB12|E|7|1".
                        lcClientString = e.Value.ToString().ToUpper() + "|" + cboExchange.EditValue + "|" + lcSeriesBrCode + "|" + lnCorrelate;

                        loService.fnClientValidateCompleted += new EventHandler<FenraTo.AddonProxy.fnClientValidateCompletedEventArgs>(loService_fnClientValidateCompleted);
                        // Both requests are sent back to back. The getClientDetails callback acts
                        // only while lcErrorOccured is false, so its effect depends on the
                        // validation reply arriving first and setting the flag.
                        loService.fnClientValidateAsync(lcClientString, p_Error);
                        IsLoading = true;
                        // The row handle travels with the request; the details callback writes to
                        // the row number it reads back from the reply's CCLIENTCODE.
                        int lnRowHandle = e.RowHandle;
                        tcClientCode = e.Value.ToString().ToUpper();

                        loService.getClientDetailsCompleted += new EventHandler<FenraTo.AddonProxy.getClientDetailsCompletedEventArgs>(loService_getClientDetailsCompleted);
                        loService.getClientDetailsAsync(lnRowHandle, tcClientCode, p_Error);
                    }
                    else
                    {
                        // An empty code locks the editing columns, leaving the account column open
                        // for third-party firms, and wipes the row's name, bank, account, branch
                        // and amount.
                        lcErrorOccured = true;
                        MessageHelper.Show("Account Code can not be left Empty", "Account Code Problem", true, grAutoCashBank, grAutoCashBank.Columns["AcCode"]);
                        colAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        colBankName.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        if (!lcThirdpartycheque)
                            colAcNo.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        colCheque.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        colNarration.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        colNarrat2.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        grAutoCashBank.SetCellValue(e.RowHandle, grAutoCashBank.Columns["AcName"], "");
                        grAutoCashBank.SetCellValue(e.RowHandle, grAutoCashBank.Columns["BankName"], "");
                        grAutoCashBank.SetCellValue(e.RowHandle, grAutoCashBank.Columns["Account"], "");
                        grAutoCashBank.SetCellValue(e.RowHandle, grAutoCashBank.Columns["Branch"], "");
                        grAutoCashBank.SetCellValue(e.RowHandle, grAutoCashBank.Columns["Amount"], 0);
                        return;
                    }
                }
                if (e.Column.FieldName == "Cheque")
                {
                    // Cheque entry reads the focused row's bank, account and code before deciding
                    // whether to look the cheque up.
                    lcClBank = grAutoCashBank.GetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["BankName"]).ToString();
                    lcClAc = grAutoCashBank.GetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["Account"]).ToString();
                    lcAcCode = grAutoCashBank.GetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["AcCode"]).ToString();
                    if (lcClBank != null && lcClAc != null)
                    {
                        if (e.Value.Equals(""))
                        {
                            lcErrorOccured = true;
                            MessageHelper.Show("Cheque Number can not be Left Empty", "Cheque Problem", true, grAutoCashBank, grAutoCashBank.Columns["Cheque"]);
                            return;
                        }
                        lcErrorOccured = false;
                        tcAcCode = lcAcCode;
                        tcCheque = e.Value.ToString().ToUpper();
                        loService.getChequeDetailsCompleted += new EventHandler<FenraTo.AddonProxy.getChequeDetailsCompletedEventArgs>(loService_getChequeDetailsCompleted);
                        // The duplicate lookup is keyed on the row's account code and the
                        // uppercased cheque number.
                        loService.getChequeDetailsAsync(tcAcCode, tcCheque, p_Error);
                    }
                }
                if (e.Column.FieldName == "Amount")
                {
                    // The positive-amount rule is enforced by colAmount_Validate; this branch only
                    // reacts to an empty-string value.
                    lcClBank = grAutoCashBank.GetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["BankName"]).ToString();
                    lcClAc = grAutoCashBank.GetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["Account"]).ToString();
                    lcAcCode = grAutoCashBank.GetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["AcCode"]).ToString();
                    if (lcClBank != null && lcClAc != null)
                    {
                        if (e.Value.Equals(""))
                        {
                            lcErrorOccured = true;
                            MessageHelper.Show("Amount can not be Left Empty", "Amount Problem", true, grAutoCashBank, grAutoCashBank.Columns["Amount"]);
                            return;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Copies NARRATION1 through NARRATION4 from the row chosen in wndNarration into the
        /// focused receipt row. It then commits, reopens the Narration editor and hides the window.
        /// </summary>
        private void btnCnfm_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            try
            {
                lcNarration1 = grdNarration.GetCellValue(grdNarration.View.FocusedRowHandle, grdNarration.Columns["NARRATION1"]).ToString();
                lcNarration2 = grdNarration.GetCellValue(grdNarration.View.FocusedRowHandle, grdNarration.Columns["NARRATION2"]).ToString();
                lcNarration3 = grdNarration.GetCellValue(grdNarration.View.FocusedRowHandle, grdNarration.Columns["NARRATION3"]).ToString();
                lcNarration4 = grdNarration.GetCellValue(grdNarration.View.FocusedRowHandle, grdNarration.Columns["NARRATION4"]).ToString();
                grAutoCashBank.SetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["Narration"], lcNarration1);
                grAutoCashBank.SetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["Narrat2"], lcNarration2);
                grAutoCashBank.SetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["Narrat3"], lcNarration3);
                grAutoCashBank.SetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["Narrat4"], lcNarration4);
                grAutoCashBank.View.CommitEditing();
                MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() =>
                   {
                       grvwAutoCashBank.ShowEditor("Narration");
                   }));
                wndNarration.Hide();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        private void btnSrchCnfm_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            btnSrchCnfmClick();
        }
        private void btnSrchCncl_Click(object sender, RoutedEventArgs e)
        {
            wndSrch.Hide();
        }
        private void btnSrchRefresh_Click(object sender, RoutedEventArgs e)
        {
        }
        /// <summary>
        /// Accepts the bank chosen in the bank dialog. A missing row or a blank bank name is
        /// refused. An account number of "0" is refused outright when lcThirdpartycheque is set;
        /// otherwise it raises a confirmation.
        /// </summary>
        private void btnBkCnfm_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            try
            {
                if (grdBankWnd.View.FocusedRowHandle < 0 || string.IsNullOrWhiteSpace(grdBankWnd.GetCellValue(grdBankWnd.View.FocusedRowHandle, grdBankWnd.Columns["CBANKNAME"]).ToString()))
                {
                    MessageHelper.Show("Bank Name cannot left empty", "Bank Problem", true, grAutoCashBank, grdBankWnd.Columns["CBANKNAME"]);
                    return;
                }
                lcValue = grdBankWnd.GetCellValue(grdBankWnd.View.FocusedRowHandle, grdBankWnd.Columns["CBANKACNUMBER"]).ToString();
                if (lcThirdpartycheque && lcValue == "0")
                {
                    MessageHelper.Show("Third Party Cheque. Does not allow", "Bank A/c Problem", true, grAutoCashBank, grdBankWnd.Columns["CBANKACNUMBER"]);
                    return;
                }
                if (!lcThirdpartycheque)
                {
                    if (lcValue == "0")
                    {
                        ConfirmationWindow loCwindow = new ConfirmationWindow("Third Party Cheque. Do You Wish To Accept ?", "Confirmation Window");
                        // The confirmation is not awaited. The bank name and code below are
                        // written before the user answers, and answering No only reopens the
                        // Account editor.
                        loCwindow.WorkDone += (paraFlag) =>
                        {
                            if (!paraFlag)
                            {
                                grvwAutoCashBank.ShowEditor("Account");
                            }
                        };
                        loCwindow.Show();
                    }
                }
                srcBankName.Hide();
                // Only the bank name and bank code go into the receipt row; the chosen row's
                // account number is used just for the checks above.
                grAutoCashBank.SetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["BankName"], grdBankWnd.GetCellValue(grdBankWnd.View.FocusedRowHandle, grdBankWnd.Columns["CBANKNAME"]));
                grAutoCashBank.SetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["Bankcode"], grdBankWnd.GetCellValue(grdBankWnd.View.FocusedRowHandle, grdBankWnd.Columns["CBANKCODE"]));
                grAutoCashBank.View.CommitEditing();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        private void btnBkCncl_Click(object sender, RoutedEventArgs e)
        {
            srcBankName.Hide();
        }
        /// <summary>
        /// Applies the chosen series to the header. The voucher number becomes LASTSERIESNO + 1, so
        /// a last number of 41 gives 42. For a correlated series, the exchange and cash/bank
        /// selectors jump to the series' EXCHCODE and BANKCODE and are disabled; when no entry
        /// matches, the current selection stays but is still disabled. Otherwise both are enabled.
        /// </summary>
        private void leSeries_SelectedIndexChangedHandler(object SelectedRecordNo)
        {
            try
            {
                int lcLstSeriesNo=0;
                lcSeries = string.Empty;
                lcExchcode = string.Empty;
                lcBankcode = string.Empty;
                lcLstSeriesNo = Convert.ToInt32((leSeries.SelectedItem as Model.getSeriesmaster).LASTSERIESNO);
                // Any NCORRELATE value other than "N", including an empty one, counts as
                // correlated.
                if ((leSeries.SelectedItem as Model.getSeriesmaster).NCORRELATE == "N")
                {
                    lnCorrelate = 0;
                }
                else
                {
                    lnCorrelate = 1;
                }
                lcExchcode = (leSeries.SelectedItem as Model.getSeriesmaster).EXCHCODE;
                lcBankcode = (leSeries.SelectedItem as Model.getSeriesmaster).BANKCODE;
                // Kept for the client-validation string built on each account-code change.
                lcSeriesBrCode = (leSeries.SelectedItem as Model.getSeriesmaster).BRCODE.ToString();
                lcSeries = (lcLstSeriesNo + 1).ToString();
                txtvoucher.Text = lcSeries;
                if (lnCorrelate == 1)
                {
                    if (cboExchange.ItemsSource != null)
                    {
                        List<Model.getExchangemaster> loExg = (List<Model.getExchangemaster>)cboExchange.ItemsSource;
                        for (int lnexg = 0; lnexg <= loExg.Count - 1; lnexg++)
                        {
                            if (loExg[lnexg].CODE == lcExchcode.ToString())
                            {
                                cboExchange.SelectedIndex = lnexg;
                                break;
                            }
                        }
                    }
                    if (leCashbank.ItemsSource != null)
                    {
                        List<Model.tblCashBank> loCsb = (List<Model.tblCashBank>)leCashbank.ItemsSource;
                        for (int lnCsb = 0; lnCsb <= loCsb.Count - 1; lnCsb++)
                        {
                            if (loCsb[lnCsb].OOWNCODE == lcBankcode.ToString())
                            {
                                leCashbank.SelectedIndex = lnCsb;
                                break;
                            }
                        }
                    }
                    cboExchange.IsEnabled =false;
                    leCashbank.IsEnabled = false;
                }
                else
                {
                    cboExchange.IsEnabled = true;
                    leCashbank.IsEnabled =true;
                }
                // Focus goes to the voucher number after the dispatcher finishes its pending work.
                MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() =>
                    {
                        txtvoucher.Focus();
                    }));
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Rejects amounts of zero or below and mirrors the result in lcErrorOccured.
        /// Convert.ToDecimal turns a null value into 0, so an empty cell is rejected too.
        /// </summary>
        private void colAmount_Validate(object sender, DevExpress.Xpf.Grid.GridCellValidationEventArgs e)
        {
            try
            {
                // The pending edit is committed before the value check.
                grAutoCashBank.View.CommitEditing();
                if (Convert.ToDecimal(e.Value) <= 0)
                {
                    e.IsValid = false;
                    lcErrorOccured = true;
                    e.ErrorContent = "Amount can not be less than or equal to Zero";
                }
                else
                {
                    lcErrorOccured = false;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Requires a cheque once the row has both a bank name and an account. Blank rows hold
        /// single spaces, which differ from "", so a fresh row already counts as having both. When
        /// either field is exactly empty the flag is cleared and any value passes.
        /// </summary>
        private void colCheque_Validate(object sender, DevExpress.Xpf.Grid.GridCellValidationEventArgs e)
        {
            try
            {
                lcClBank = grAutoCashBank.GetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["BankName"]).ToString();
                lcClAc = grAutoCashBank.GetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["Account"]).ToString();
                if (lcClBank != "" && lcClAc != "")
                {
                    if (e.Value.Equals(""))
                    {
                        e.IsValid = false;
                        lcErrorOccured = true;
                        e.ErrorContent = "Cheque no can not be left empty";
                    }
                }
                else
                {
                    lcErrorOccured = false;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Requires a non-whitespace account number once bank name and account code are both set; a
        /// valid number clears lcErrorOccured. When either field is exactly empty the flag is left
        /// alone.
        /// </summary>
        private void colAcNo_Validate(object sender, DevExpress.Xpf.Grid.GridCellValidationEventArgs e)
        {
            try
            {
                lcClBank = grAutoCashBank.GetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["BankName"]).ToString();
                lcAcCode = grAutoCashBank.GetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["AcCode"]).ToString();
                if (lcClBank != "" && lcAcCode != "")
                {
                    if (string.IsNullOrWhiteSpace(e.Value.ToString()))
                    {
                        e.IsValid = false;
                        lcErrorOccured = true;
                        e.ErrorContent = "Account no can not be left empty";
                    }
                    else
                    {
                        lcErrorOccured = false;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Shows the selected cash/bank entry's FIBSACCT, trimmed, in txtbankname. It also
        /// overwrites lcBankName, which CreateRow and addRowItem_ItemClick reuse for the focused
        /// row's bank.
        /// </summary>
        private void leCashbank_SelectedIndexChangedHandler(object SelectedRecordNo)
        {
            lcBankName = string.Empty;
            lcBankName = (leCashbank.SelectedItem as Model.tblCashBank).FIBSACCT.ToString().Trim();
            txtbankname.Text = lcBankName;
        }
        #endregion

        #region "UI Actions"
        /// <summary>
        /// Menu version of CreateRow, with the same checks in the same order, except that each
        /// failure also moves the current column to the failing field. The new row starts with
        /// blank narrations, and focus goes to the first row rather than to the new last row.
        /// </summary>
        private void addRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            try
            {
                lcAcCode = (string)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "AcCode");
                lcAcName = (string)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "AcName");
                lcBranch = (string)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "Branch");
                lnAmount = (double)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "Amount");
                lcBankName = (string)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "BankName");
                lcAccount = (string)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "Account");
                lcCheque = (string)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "Cheque");
                lcNarration = (string)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "Narration");
                if (lcAcCode.Trim() == "")
                {
                    MessageHelper.Show("Account Code Cannot be Empty", "A/c Code Problem", true, grAutoCashBank, grAutoCashBank.Columns["AcCode"]);
                    grAutoCashBank.CurrentColumn = grAutoCashBank.Columns["AcCode"];
                    return;
                }
                if (lnAmount == 0)
                {
                    MessageHelper.Show("Amount Cannot be Zero", "Amount Problem", true, grAutoCashBank, grAutoCashBank.Columns["Amount"]);
                    grAutoCashBank.CurrentColumn = grAutoCashBank.Columns["Amount"];
                    return;
                }
                if (lcBankName.Trim() == "")
                {
                    MessageHelper.Show("Bank Name Cannot be Empty", "Bank Name Problem", true, grAutoCashBank, grAutoCashBank.Columns["BankName"]);
                    grAutoCashBank.CurrentColumn = grAutoCashBank.Columns["BankName"];
                    return;
                }
                if (lcAccount.Trim() == "")
                {
                    MessageHelper.Show("Account Cannot be Empty", "Account Problem", true, grAutoCashBank, grAutoCashBank.Columns["Account"]);
                    grAutoCashBank.CurrentColumn = grAutoCashBank.Columns["Account"];
                    return;
                }
                if (lcBankName.Trim() != "" && lcAccount.Trim() != "")
                {
                    if (lcCheque.Trim() == "")
                    {
                        MessageHelper.Show("Cheque # Cannot be Empty", "Cheque Problem", true, grAutoCashBank, grAutoCashBank.Columns["Cheque"]);
                        grAutoCashBank.CurrentColumn = grAutoCashBank.Columns["Cheque"];
                        return;
                    }
                }
                loBrowse22.Add(new Model.FillGrid { AcCode = " ", AcName = " ", Branch = " ", Amount = 0, BankName = " ", Account = " ", Cheque = " ", Narration = " ", Narrat2 = " ", Narrat3 = " ", Narrat4 = " ", Temp = " ", Bankcode = " " });
                grAutoCashBank.ItemsSource = loBrowse22;
                grAutoCashBank.View.CommitEditing();
                grvwAutoCashBank.MoveFirstRow();
                grAutoCashBank.CurrentColumn = grAutoCashBank.Columns["AcCode"];
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        private void grAutoCashBank_EndSorting(object sender, EventArgs e)
        {
            grvwAutoCashBank.MoveFirstRow();
        }

        /// <summary>
        /// Together with wndSrch_Opened keeps SrchWndKey in step with the window's visibility.
        /// </summary>
        void wndSrch_Closed(object sender, EventArgs e)
        {
            SrchWndKey = false;
        }
        void wndSrch_Opened(object sender, EventArgs e)
        {
            SrchWndKey = true;
            wndSrch.Focus();
        }
        /// <summary>
        /// Deletes the focused row without confirmation. It refuses only when handle 0 is focused
        /// and more than one row is selected; unlike the Delete key, it does not protect the sole
        /// remaining row.
        /// </summary>
        private void deleteRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            if (grvwAutoCashBank.FocusedRowHandle == 0 && grvwAutoCashBank.SelectedRows.Count > 1)
            {
                MessageHelper.Show("You can’t Delete the First Entry in the Grid Control");
                return;
            }
            grvwAutoCashBank.DeleteRow(grvwAutoCashBank.FocusedRowHandle);
        }
        /// <summary>
        /// Handles keyboard shortcuts before the grid sees the key. Ctrl+S saves only while
        /// lcErrorOccured is false, Ctrl+L clears, and Ctrl+F opens the client search with its
        /// filter and columns emptied. No branch sets e.Handled, so the key still reaches the grid,
        /// and its view's KeyDown handler, afterwards.
        /// </summary>
        private void grAutoCashBank_PreviewKeyDown(object sender, KeyEventArgs e)
        {
            bool isCntrlPressed = false;
            if (((ModifierKeys.Control & Keyboard.Modifiers) == ModifierKeys.Control))
            {
                isCntrlPressed = true;
            }

            if (isCntrlPressed)
            {
                if (e.Key == Key.S)
                {
                    if (!lcErrorOccured)
                    {
                        SaveClick();
                    }
                }
                else if (e.Key == Key.L)
                {
                    ClearClick();
                }
                else if (e.Key == Key.F)
                {
                    try
                    {
                        frmSearch.GridControl.FilterString = string.Empty;
                        frmSearch.Title = "Account Search";
                        // Columns are emptied here, and CreateSearchWindow rebuilds them once a
                        // radio button starts a search.
                        frmSearch.Columns.Clear();
                        frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
                        frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                        frmSearch.ShowDialog();
                    }
                    catch (Exception ex)
                    {
                        LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                    }
                }

            }
            // The handler expects to be attached to a GridControl whose view is a TableView.
            var grid = sender as DevExpress.Xpf.Grid.GridControl;
            var view = grid.View as DevExpress.Xpf.Grid.TableView;
            // A row is added only while the view shows no validation error, so an invalid amount
            // or cheque stops Tab and Return from adding rows.
            if (ShouldCreateNewRow(grid, view, e) && view.ValidationError == null)
            {
                CreateRow();
                view.MoveLastRow();
                grid.CurrentColumn = grid.Columns[0];
            }
            else if (Key.Space == e.Key && grAutoCashBank.CurrentColumn.FieldName == "BankName")
            {
                // Space in the BankName column opens the bank dialog, as the cell button does.
                ButtonInfo_Click(sender, e);
            }
            else if (ShouldChangeNextRowStarts(grid, view, e) && view.ValidationError == null)
            {
                // Tab on any row but the last commits the edit and jumps to AcCode on the next row
                // instead of the next column.
                grAutoCashBank.View.CommitEditing();
                if (e.Key == Key.Return)
                {
                    grvwAutoCashBank.MoveNextRow();
                    grAutoCashBank.CurrentColumn = grAutoCashBank.Columns["AcCode"];
                }
                else if (e.Key == Key.Tab)
                {
                    grvwAutoCashBank.MoveNextRow();
                    grAutoCashBank.CurrentColumn = grAutoCashBank.Columns["AcCode"];
                }
            }
        }
        private void cboExchange_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                // Space opens the exchange drop-down from the keyboard.
                cboExchange.ShowPopup();
            }
        }
        #endregion

        #region "Service CallBack"

        /// <summary>
        /// Fills every header lookup from one reply. The decoded container list is read by
        /// position: 0 series, 1 exchange, 2 narration, 3 cash/bank, 4 lock date, 5 firm settings,
        /// 6 purpose. The reply must keep that order and hold all seven entries; a shorter list
        /// throws, and the lookups after the missing one stay empty.
        /// </summary>
        private void loService_getMasterDetailsCompleted(object sender, getMasterDetailsCompletedEventArgs e)
        {
            // Detached before the try, so the handler is removed even when processing fails.
            loService.getMasterDetailsCompleted -= new EventHandler<getMasterDetailsCompletedEventArgs>(loService_getMasterDetailsCompleted);
            try
            {
                // AcCode is made read-only here, and again after a client's details are filled.
                colAcCode.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                if (e.Error == null)
                {
                    // The first role flag, when present, decides whether Print is enabled.
                    if (e.RoleButton != null)
                        if (e.RoleButton.Count > 0)
                            navCrud.EnableButton(ButtonType.Print, Convert.ToBoolean(e.RoleButton[0]));

                    // This local list shadows the loService client field inside this block;
                    // loService[n] below indexes the list.
                    List<Model.ListContainer> loService = null;
                    if (DeCompressor.Execute<List<Model.ListContainer>>(e.Result, e.Error, out loService))
                    {
                        Series = DeCompressor.Execute<List<Model.getSeriesmaster>>(loService[0].ListItem, "");
                        leSeries.ItemsSource = Series;
                        // The first series, exchange, cash/bank and purpose entries are
                        // preselected.
                        leSeries.SelectedIndex = 0;

                        Exchange = DeCompressor.Execute<List<Model.getExchangemaster>>(loService[1].ListItem, "");
                        cboExchange.ItemsSource = Exchange;
                        cboExchange.SelectedIndex = 0;
                        // CODE is both shown and used as the value, so cboExchange.EditValue is
                        // the exchange code placed in the client-validation string.
                        cboExchange.DisplayMember = "CODE";
                        cboExchange.ValueMember = "CODE";

                        Narrat = DeCompressor.Execute<List<Model.getNarrationmaster>>(loService[2].ListItem, "");
                        grdNarration.ItemsSource = Narrat;

                        CashBank = DeCompressor.Execute<List<Model.tblCashBank>>(loService[3].ListItem, "");
                        leCashbank.ItemsSource = CashBank;
                        leCashbank.SelectedIndex = 0;
                        if (leCashbank.SelectedItem != null)
                            txtbankname.Text = (leCashbank.SelectedItem as Model.tblCashBank).FIBSACCT.ToString();

                        LockDate = DeCompressor.Execute<List<Model.tblLockDate>>(loService[4].ListItem, "");
                        // With no lock-date rows, the previous ldLockDate is kept.
                        if (LockDate.Count != 0)
                        {
                            ldLockDate = DateTime.ParseExact(LockDate[0].LOCKDATE, "dd/MM/yyyy", new CultureInfo("en-GB"));
                        }
                        FirmBehav = DeCompressor.Execute<List<Model.tblFirmBehaviour>>(loService[5].ListItem, "");
                        // Firm settings are read from the first row, where a value of 1 turns an
                        // option on and anything else leaves it off. An empty list throws here, so
                        // the purpose lookup is then not loaded.
                        lcThirdpartycheque = (Convert.ToInt16(FirmBehav[0].NTHIRDPARTYCHEQUE) == 1) ? true : false;
                        if (lcThirdpartycheque)
                        {
                            // Third-party firms can edit the account column from the start.
                            colAcNo.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        }
                        lcCheckduplicatereceiptcheque = (Convert.ToInt16(FirmBehav[0].NCHECKDUPLICATERECEIPTCHEQUE) == 1) ? true : false;
                        lePurpose.ItemsSource = DeCompressor.Execute<List<Model.Purposecode>>(loService[6].ListItem, "");
                        lePurpose.SelectedIndex = 0;
                        IsLoading = false;
                        // Focus returns to the series lookup once all lists are in place.
                        MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() =>
                           {
                               this.leSeries.Focus();
                           }));
                    }
                }
                else
                {
                    // On a service error, the loading flag is cleared and the error shown; the
                    // lookups keep their earlier contents.
                    IsLoading = false;
                    MessageHelper.Show(e.Error);
                    return;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Receives the client-code check. Whatever the outcome, it clears IsLoading and locks the
        /// header. An error clears the focused row's details, reopens every editing column, sets
        /// lcErrorOccured and reopens the AcCode editor; success clears the flag and enables Print.
        /// </summary>
        private void loService_fnClientValidateCompleted(object sender, FenraTo.AddonProxy.fnClientValidateCompletedEventArgs e)
        {
            try
            {
                loService.fnClientValidateCompleted -= new EventHandler<FenraTo.AddonProxy.fnClientValidateCompletedEventArgs>(loService_fnClientValidateCompleted);
                IsLoading = false;
                EnableDisableCtrl(false);
                if (e.Error != null)
                {
                    MessageHelper.Show(e.Error.Message);
                    grAutoCashBank.CurrentColumn = grAutoCashBank.Columns["AcCode"];
                    // Cells are cleared on the focused row, which is the edited row unless focus
                    // moved while the call was pending.
                    grAutoCashBank.SetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["AcName"], "");
                    grAutoCashBank.SetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["BankName"], "");
                    grAutoCashBank.SetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["Account"], "");
                    grAutoCashBank.SetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["Branch"], "");
                    grAutoCashBank.SetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["Amount"], 0);
                    colAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    colBankName.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    colAcNo.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    colCheque.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    colNarration.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    colNarrat2.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    colNarrat3.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    colNarrat4.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    // Setting the flag here stops the getClientDetails callback from filling the
                    // row, provided this reply arrives first.
                    lcErrorOccured = true;
                    MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() =>
                    { 
                        grvwAutoCashBank.ShowEditor("AcCode"); 
                    }));
                }
                else
                {
                    lcErrorOccured = false;
                    navCrud.EnableButton(ButtonType.Print, true);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Fills a row from the client's master data when no error is pending. It reopens the
        /// editing columns, applies input masks and writes name, bank code, bank name, account and
        /// branch into the row named by the reply. It then loads the client's bank list into the
        /// bank dialog.
        /// </summary>
        private void loService_getClientDetailsCompleted(object sender, FenraTo.AddonProxy.getClientDetailsCompletedEventArgs e)
        {
            try
            { 
                loService.getClientDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.getClientDetailsCompletedEventArgs>(loService_getClientDetailsCompleted);
                // The whole callback is skipped while lcErrorOccured is true.
                if (!lcErrorOccured)
                {
                    if (e.Error == null)
                    {
                        colAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        colBankName.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        colAcNo.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        colCheque.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        colNarration.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        colNarrat2.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        colNarrat3.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        colNarrat4.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        int lnRow = 0;
                        List<Model.ListContainer> loService = null;
                        if (DeCompressor.Execute<List<Model.ListContainer>>(e.Result, e.Error, out loService))
                        {
                            lnRow = 0;
                            TextEditSettings AcCode = new TextEditSettings();
                            // Regex masks accept only uppercase letters and digits, so lowercase
                            // input does not match. Codes and cheques are limited to 10 characters
                            // and account numbers to 25.
                            AcCode.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                            AcCode.Mask = "[A-Z0-9]{1,10}";
                            colAcCode.EditSettings = AcCode;
                            TextEditSettings AcNo = new TextEditSettings();
                            AcNo.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                            AcNo.Mask = "[A-Z0-9]{1,25}";
                            colAcNo.EditSettings = AcNo;
                            TextEditSettings Cheque = new TextEditSettings();
                            Cheque.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                            Cheque.Mask = "[A-Z0-9]{1,10}";
                            colCheque.EditSettings = Cheque;
                            TextEditSettings Narration = new TextEditSettings();
                            Narration.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                            // Narration allows uppercase letters, digits, space and the listed
                            // punctuation, up to 45 characters, with MaxLength also set to 45.
                            Narration.Mask = "[A-Z 0-9'!@#$%^*()_\\-+={}:;./?]{1,45}";
                            Narration.MaxLength = 45;
                            colNarration.EditSettings = Narration;
                            List<Model.tblClDetails> FillClBrgs = DeCompressor.Execute<List<Model.tblClDetails>>(loService[0].ListItem, "");
                            if (FillClBrgs.Count != 0)
                            {
                                // The first reply row's CCLIENTCODE is converted to the row number
                                // to fill, so it must be numeric and within Int16; anything else
                                // throws into the catch.
                                lnRow = Convert.ToInt16(FillClBrgs[0].CCLIENTCODE);
                                // Once a client's details are filled the filled columns are locked
                                // while amount and cheque stay editable; the third-party setting
                                // keeps the account column editable.
                                colAcCode.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                colAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                colBankName.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                if (!lcThirdpartycheque)
                                    colAcNo.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                colCheque.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                colNarration.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                colNarrat2.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                colNarrat3.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                colNarrat4.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                lcClName = Convert.ToString(FillClBrgs[0].CCLIENTNAME);
                                grAutoCashBank.SetCellValue(lnRow, grAutoCashBank.Columns["AcName"], lcClName);
                                // CBANKDETAILS is split on '~' into code, name and account:
                                // "B01~BANK A~12345" gives Bankcode B01, BankName BANK A and
                                // Account 12345. Fewer than three parts makes GetValue throw.
                                grAutoCashBank.SetCellValue(lnRow, grAutoCashBank.Columns["Bankcode"], Convert.ToString(FillClBrgs[0].CBANKDETAILS).Split('~').GetValue(0));
                                grAutoCashBank.SetCellValue(lnRow, grAutoCashBank.Columns["BankName"], Convert.ToString(FillClBrgs[0].CBANKDETAILS).Split('~').GetValue(1));
                                grAutoCashBank.SetCellValue(lnRow, grAutoCashBank.Columns["Account"], Convert.ToString(FillClBrgs[0].CBANKDETAILS).Split('~').GetValue(2));
                                grAutoCashBank.SetCellValue(lnRow, grAutoCashBank.Columns["Branch"], Convert.ToString(FillClBrgs[0].CBRANCHCODE));
                                grAutoCashBank.View.CommitEditing();
                                IsLoading = false;
                                // The Amount editor opens once the dispatcher has applied the new
                                // values.
                                MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() =>
                                {
                                    grvwAutoCashBank.ShowEditor("Amount");
                                }));
                            }
                            // The client's bank accounts feed the bank dialog even when the first
                            // list is empty.
                            grdBankWnd.ItemsSource = DeCompressor.Execute<List<Model.tblClBkDetails>>(loService[1].ListItem, "");
                        }
                        else
                        {
                            IsLoading = false;
                            return;
                        }
                    }
                    else
                    {
                        IsLoading = false;
                        // Shows the p_Error text from the reply.
                        MessageHelper.Show(e.p_Error);
                        return;
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Any returned row means the cheque number is already recorded, and the user is asked
        /// whether to keep it. Yes moves to the Narration editor; No leaves the cheque in place
        /// without further action.
        /// </summary>
        private void loService_getChequeDetailsCompleted(object sender, FenraTo.AddonProxy.getChequeDetailsCompletedEventArgs e)
        {
            loService.getChequeDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.getChequeDetailsCompletedEventArgs>(loService_getChequeDetailsCompleted);
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (DeCompressor.Execute<List<Model.tblChqDetails>>(e.Result, out ChqDetails , false , "" , ""))
                {
                    if (ChqDetails.Count > 0)
                   {
                        ConfirmationWindow loCwindow = new ConfirmationWindow("Duplicate Cheque Number. Do You Wish To Accept ?", "Confirmation Window");
                        loCwindow.WorkDone += (paraFlag) =>
                        {
                            if (paraFlag)
                            {
                                grvwAutoCashBank.ShowEditor("Narration");
                            }
                        };
                        loCwindow.Show();
                    }
                }
            }
        }
        private void loService_UpdateAutoCashBankCompleted(object sender, FenraTo.AddonProxy.UpdateAutoCashBankCompletedEventArgs e)
        {
            try
            {
                // Detached from the client held in loService when the reply is handled.
                loService.UpdateAutoCashBankCompleted -= new EventHandler<FenraTo.AddonProxy.UpdateAutoCashBankCompletedEventArgs>(loService_UpdateAutoCashBankCompleted);
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    if (e.Result != null)
                    {
                        // A non-null result resets the whole form through FillFirm, which reloads
                        // the lookups and leaves one blank row, and then shows the message in
                        // p_msg.
                        FillFirm();
                        MessageHelper.Show(e.p_msg);
                    }
                    else
                    {
                        MessageHelper.Show(e.Result);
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

        #region IDisposable Members

        public string GetTitle()
        {
            return "Auto Bank Receipt";
        }
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // The series lookup is the control that takes focus first.
            get { return leSeries; }
        }
        /// <summary>
        /// Detaches the event handlers, aborts both service clients and drops references to grids,
        /// columns, windows and state. Every field is null afterwards, so no other member may be
        /// used once it has run.
        /// </summary>
        public void Dispose()
        {
            if (loService != null)
            {
                loService.getMasterDetailsCompleted -= new EventHandler<getMasterDetailsCompletedEventArgs>(loService_getMasterDetailsCompleted);
                loService.fnClientValidateCompleted -= new EventHandler<FenraTo.AddonProxy.fnClientValidateCompletedEventArgs>(loService_fnClientValidateCompleted);
                loService.getClientDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.getClientDetailsCompletedEventArgs>(loService_getClientDetailsCompleted);
                loService.getChequeDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.getChequeDetailsCompletedEventArgs>(loService_getChequeDetailsCompleted);
                loService.UpdateAutoCashBankCompleted -= new EventHandler<FenraTo.AddonProxy.UpdateAutoCashBankCompletedEventArgs>(loService_UpdateAutoCashBankCompleted);
                // Abort tears down the WCF channel at once rather than waiting for calls in
                // progress.
                loService.Abort();
                loService = null;
            }
            if (_ClientProxy != null)
            {
                _ClientProxy.getSearchClientCompleted += new EventHandler<FenraTo.MasterProxy.getSearchClientCompletedEventArgs>(_ClientProxy_getSearchClientCompleted);
                _ClientProxy.Abort();
                _ClientProxy = null;
            }
            loBrowse22 = null;
            app = null;
            ChqDetails = null;
            ClientFilter = null;
            // The frmSearch handlers are removed before the reference is dropped.
            frmSearch.Closed -= new EventHandler(frmSearch_Closed);
            frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch = null;
            mSearchBox.GridDoubleClickHandler -= mSearchBox_GridDoubleClickHandler;
            mSearchBox = null;
            grvwAutoCashBank.KeyDown -= grvwAutoCashBank_KeyDown;
            grvwAutoCashBank.CellValueChanged -= grvwAutoCashBank_CellValueChanged;
            grvwAutoCashBank = null;
            btnCnfm.Click -= new System.Windows.RoutedEventHandler(this.btnCnfm_Click);
            btnCnfm = null;
            btnSrchCnfm.Click -= new System.Windows.RoutedEventHandler(this.btnSrchCnfm_Click);
            btnSrchCnfm = null;
            btnSrchCncl.Click -= new System.Windows.RoutedEventHandler(this.btnSrchCncl_Click);
            btnSrchCncl = null;
            btnSrchRefresh.Click -= new System.Windows.RoutedEventHandler(this.btnSrchRefresh_Click);
            btnSrchRefresh = null;
            btnBkCnfm.Click -= new System.Windows.RoutedEventHandler(this.btnBkCnfm_Click);
            btnBkCnfm = null;
            btnBkCncl.Click -= new System.Windows.RoutedEventHandler(this.btnBkCncl_Click);
            btnBkCncl = null;
            leSeries.SelectedIndexChangedHandler -= new LookupEditSeriesMaster.SeriesLookupEditRowSelected(leSeries_SelectedIndexChangedHandler);
            leSeries = null;
            this.colAmount.Validate -= new DevExpress.Xpf.Grid.GridCellValidationEventHandler(this.colAmount_Validate);
            this.colCheque.Validate -= new DevExpress.Xpf.Grid.GridCellValidationEventHandler(this.colCheque_Validate);
            this.colAcNo.Validate -= new DevExpress.Xpf.Grid.GridCellValidationEventHandler(this.colAcNo_Validate);
            this.leCashbank.SelectedIndexChangedHandler -= new LookupEditCashBank.CshBnkLookupEditRowSelected(leCashbank_SelectedIndexChangedHandler);
            leCashbank = null;
            colAcCode = null;
            colAcName = null;
            colAmount = null;
            colBankName = null;
            colAcNo = null;
            colBranch = null;
            colCheque = null;
            colNarration = null;
            colNarrat2 = null;
            colNarrat3 = null;
            colNarrat4 = null;
            colNarratecode = null;
            colNarration1 = null;
            colNarration2 = null;
            colNarration3 = null;
            colNarration4 = null;
            colCntCd = null;
            colCntNm = null;
            colBkcode = null;
            colBkName = null;
            colBkAc = null;
            colBrCode = null;
            if (addRowItem != null)
            {
                addRowItem.ItemClick -= new DevExpress.Xpf.Bars.ItemClickEventHandler(addRowItem_ItemClick);
                addRowItem = null;
            }

            // Columns and item sources are emptied before each grid reference is dropped.
            grAutoCashBank.Columns.Clear();
            grAutoCashBank.ItemsSource = null;
            grAutoCashBank.EndSorting -= new System.Windows.RoutedEventHandler(this.grAutoCashBank_EndSorting);
            grAutoCashBank.PreviewKeyDown -= new System.Windows.Input.KeyEventHandler(this.grAutoCashBank_PreviewKeyDown);
            grAutoCashBank = null;
            this.wndSrch.Closed -= new EventHandler(wndSrch_Closed);
            this.wndSrch.Opened -= new EventHandler(wndSrch_Opened);
            wndSrch = null;
            wndNarration = null;
            wndBank = null;
            if (deleteRowItem != null)
            {
                deleteRowItem.ItemClick -= new DevExpress.Xpf.Bars.ItemClickEventHandler(deleteRowItem_ItemClick);
                deleteRowItem = null;
            }
            grdBankWnd.Columns.Clear();
            grdBankWnd.ItemsSource = null;
            grdBankWnd = null;
            grdNarration.Columns.Clear();
            grdNarration.ItemsSource = null;
            grdNarration = null;
            grdSrchWnd.Columns.Clear();
            grdSrchWnd.ItemsSource = null;
            grdSrchWnd = null;
            lblVoucherDt = null;
            lblVoucher = null;
            lblExchange = null;
            lblCBSeries = null;
            lblCashBank = null;
            lyoutTop = null;
            lyoutGrid = null;
            lyBankName = null;
            BankView = null;
            cboExchange.KeyDown -= new System.Windows.Input.KeyEventHandler(this.cboExchange_KeyDown);
            cboExchange.ItemsSource = null;
            cboExchange = null;
            Series = null;
            Narrat = null;
            NarrateView = null;
            navCrud = null;
            srcBankName = null;
            SrchView = null;
            txtbankname = null;
            txtvoucher = null;
            Exchange = null;
            CashBank = null;
            LockDate = null;
            FirmBehav = null;
            dtpVchrDt = null;
            lnAmount = 0;
            lcBankString = null;
            lePurpose.ItemsSource = null;
            lePurpose = null;
            lcSeriesBrCode = null;
            lo_LyoutFlNm = null;
            layoutFolderName = null;
            p_Error = null;
            lcBankcode = null;
            lcAcName = null;
            lcAccount = null;
            lcAcCode = null;
            fullPath = null;
            ColumnSummary = null;
            DataType = null;
            ColumnWidth = null;
            ColumnVisible = null;
            FieldName = null;
            FieldHeader = null;
            tcCheque = null;
            tcAcCode = null;
            searchFilter = null;
            lcValue = null;
            lcString = null;
            lcSeries = null;
            lcSeriesType = null;
            lcNarration4 = null;
            lcNarration3 = null;
            lcNarration2 = null;
            lcNarration1 = null;
            lcNarration = null;
            lcExchcode = null;
            lcClAc = null;
            lcClBank = null;
            lcClName = null;
            tcClientCode = null;
            lcClientString = null;
            lcCommStr = null;
            lcCheque = null;
            lcBranch = null;
            lcBankName = null;
            // Clearing DataContext and Content detaches the visual tree from this control.
            LayoutRoot.DataContext = null;
            LayoutRoot = null;
            this.DataContext = null;
            this.Content = null;
        }
        #endregion
    }
}
