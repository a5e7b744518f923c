/*
 * Builds the SMS Charges screen. It sends a transaction date, a series, an exchange/book type, a
 * client account, four narration lines and a file flag to the day-to-day service, and shows the
 * rows it returns in grdSmsCharges. Every server call follows one pattern: a new proxy is stored
 * in a field (loService, loWebSrv or mOptionHistory), a Completed handler is attached, the Async
 * method is started, and the handler detaches itself from whatever proxy that field holds when it
 * runs. The constructor loads the series, narration and settlement lists, and the date editor
 * reloads the settlement list when it loses focus. The account comes from a search window or is
 * typed and checked on leaving the box; OkClick gathers everything and starts generation, and
 * Dispose detaches the handlers, aborts the proxies and releases the controls.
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
using Model;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Filtering;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using AppControls;
using FenraTo.DayToDay;
using System.Globalization;
using System.ServiceModel;
using FenraTo.LDErrorWriter;
using FenraTo;
using FenraTo;
using FenraTo.AddonProxy;
using FenraTo.MainReportProxy;
using TalteTra;
using FenraTo.DayToDayProxy;

namespace FenraTo.DayToDay.General_Deductions
{
    using LDErrorWriter = FenraTo.LDErrorWriter.LDErrorWriter;

    public partial class SmsCharges : BaseControl, IBaseControl
    {
        /// <summary>
        /// Narration master rows from the startup load, kept so
        /// ccboNarrationcode_SelectedIndexChanged can look up all four lines of the chosen code.
        /// </summary>
        List<getNarrationmaster> _Narration;
        /// <summary>
        /// Rows returned by the generation call and bound to grdSmsCharges.
        /// </summary>
        List<SMSChargesDtlsSC> _SmsCharges;

        string _filter = string.Empty;
        string tcTempSettlement = string.Empty;
        string tcExchangecode = string.Empty;
        string tcBooktypecode = string.Empty;
        string tcSettlementfilter = string.Empty;
        int tnVallan = 0;
        bool tlError = false;
        /// <summary>
        /// Today's date with the time dropped: it is formatted as dd/MM/yyyy and parsed back with
        /// en-GB rules, giving midnight. It becomes the date editor's starting value in
        /// FillControls.
        /// </summary>
        DateTime tdTransactionDate = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
        /// <summary>
        /// Date held by the editor when it last lost focus; dtxtTransactionDate_LostKeyboardFocus
        /// compares against it to tell whether the date changed.
        /// </summary>
        DateTime tdStartDate = DateTime.Today;

        /// <summary>
        /// Search window shared by every account search; its columns are rebuilt each time it is
        /// used.
        /// </summary>
        LDSearchWindow frmSearch = new LDSearchWindow();

        /// <summary>
        /// Service proxies. Each call replaces the stored instance, and the completion handlers and
        /// Dispose act on whichever one is stored at that moment.
        /// </summary>
        FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;
        FenraTo.MainReportProxy.MainReportsServiceClient loWebSrv = null;
        FenraTo.DayToDayProxy.DayToDayServiceClient loService = null;

        /// <summary>
        /// Filled through the out parameter of DeCompressor.Execute in both settlement handlers and
        /// bound to leExchBookType.
        /// </summary>
        List<getSettlementMaster> _listSettlementEntity = new List<getSettlementMaster>();
        /// <summary>
        /// Client rows from the last getSmsClientDtls reply, used by both the search grid and the
        /// validation lookup.
        /// </summary>
        List<getClientlisttable> _getClient = null;

        /// <summary>
        /// Order matters here. InitializeComponent must create the controls first, and FillControls
        /// puts today's date into the date editor before leExchBookTypeFirstLoad parses that
        /// editor's text to request the settlement list. Any exception is only logged, so the
        /// screen can open partly filled.
        /// </summary>
        public SmsCharges()
        {
            try
            {
                InitializeComponent();
                ShortCutBind();
                _CurrActionControl = navCrud;
                frmSearch = new LDSearchWindow();
                frmSearch.Closed += new EventHandler(frmSearch_Closed);
                // SearchDone detaches itself whenever it fires, and frmSearch_Closed attaches it
                // again, so the window has a handler for the next search.
                frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                ButtonFuncCall();
                BtnEnableDissable(true, true);
                FillControls();
                leExchBookTypeFirstLoad();
            }
            catch (Exception ex)
            { LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Wires the navigation bar's Ok, Search and Info actions to this screen; each lambda
        /// returns true as soon as its work has been started, whatever that work later reports.
        /// </summary>
        private void ButtonFuncCall()
        {
            navCrud.OkFunc = () => { OkClick(); return true; };
            navCrud.SearchFunc = () => { SearchClick(); return true; };
            navCrud.InfoFunc = () => { InfoClick(); return true; };
        }

        /// <summary>
        /// Raises the base control's flag that shows the shortcut list built in ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }


        /// <summary>
        /// Lists the two shortcuts, Ok on Alt + O and Search on Alt + C, in the shortcut info grid.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> _sc = new List<tbllds>();
            _sc.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = "JOURNALADD" });
            _sc.Add(new tbllds { STr1 = "Search", STr2 = "Alt + C", STr3 = "Search Data" });
            ShortcutKeyInfo.FillGrid(_sc, true);
        }

        /// <summary>
        /// The Ok flag maps to ButtonType.Save and the Search flag to ButtonType.Search on the
        /// navigation bar.
        /// </summary>
        private void BtnEnableDissable(bool Ok, bool Search)
        {
            navCrud.EnableButton(ButtonType.Save, Ok);
            navCrud.EnableButton(ButtonType.Search, Search);
        }

        /// <summary>
        /// Sets whether the date editor and the exchange/book type lookup can be edited.
        /// </summary>
        private void ControlsEnableDissable(bool TransDate, bool ExchBookType, bool TransType, bool Product)
        {
            dtxtTransactionDate.IsEnabled = TransDate;
            leExchBookType.IsEnabled = ExchBookType;
        }


        /// <summary>
        /// Starts the startup load of the series and narration lists. The reply arrives in
        /// loService_getSmsMasterDtlsCompleted, which expects two packed lists in that order.
        /// </summary>
        private void FillControls()
        {
            dtxtTransactionDate.EditValue = tdTransactionDate;
            loService = ServiceFactory.CreateDayToDayClient();
            loService.getSmsMasterDtlsCompleted += new EventHandler<getSmsMasterDtlsCompletedEventArgs>(loService_getSmsMasterDtlsCompleted);
            loService.getSmsMasterDtlsAsync(null);
        }

        /// <summary>
        /// Opens the account search as a modal dialog after rebuilding its columns. The radio
        /// handler is removed before it is added, so repeated searches keep one subscription;
        /// without the removal each opening would add another, and one radio click would run
        /// several searches.
        /// </summary>
        private void SearchClick()
        {
            frmSearch.Title = "Account Search";
            CreateSearchWindow();
            frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.ShowDialog();
        }

        /// <summary>
        /// Checks that an account code and an exchange/book type are present, starts ValidClient,
        /// then builds the generation request from the screen. ValidClient only starts an
        /// asynchronous lookup, so the request below is sent without waiting for its answer.
        /// </summary>
        private void OkClick()
        {
            if (string.IsNullOrEmpty(ctxtCreditAcCode.Text))
            {
                MessageHelper.Show("Client A/c Code can not be left empty");
                Dispatcher.BeginInvoke(new Action(() => { ctxtCreditAcCode.Focus(); }));
                return;
            }

            if ((leExchBookType.SelectedItem as getSettlementMaster) == null)
            {
                MessageHelper.Show("Exchange / Book Type is not Selected", "Exchange / Book Type", leExchBookType);
                Dispatcher.BeginInvoke(new Action(() => { leExchBookType.Focus(); }));
                return;
            }

            ValidClient();

            // Helper.year4Dig is applied to the editor's displayed text before the text is parsed
            // as dd/MM/yyyy with en-GB rules.
            DateTime dtTransDate = DateTime.ParseExact(Helper.year4Dig(dtxtTransactionDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            string Specialjventry = ccboSpecialJVEntry.Text;
            string seriescode = (leSeries.SelectedItem as getSeriesmaster).SERIESCODE;
            // Exchange code, group code (sent as the book type) and VALLAN all come from the one
            // selected settlement row.
            string exchcode = (leExchBookType.SelectedItem as getSettlementMaster).EXCHCODE;
            string bookType = (leExchBookType.SelectedItem as getSettlementMaster).GROUPCODE;
            int vallan = (leExchBookType.SelectedItem as getSettlementMaster).VALLAN;

            string clientCode = ctxtCreditAcCode.Text;

            string narCode = ccboNarrationcode.Text;
            string narration1 = string.Empty;
            string narration2 = string.Empty;
            string narration3 = string.Empty;
            string narration4 = string.Empty;

            int tagGen = 0;

            // With a narration code, the four boxes are sent as they stand. With no code, each
            // line is sent as 45 spaces, an empty string padded to width 45.
            if (!string.IsNullOrEmpty(narCode))
            {
                narration1 = ctxtNarration1.Text;
                narration2 = ctxtNarration2.Text;
                narration3 = ctxtNarration3.Text;
                narration4 = ctxtNarration4.Text;
            }
            else
            {
                narration1 =narration1.PadRight(45);
                narration2 = narration2.PadRight(45);
                narration3 = narration3.PadRight(45);
                narration4 = narration4.PadRight(45);
            }

            // The file generation flag is sent as 1 when the box is ticked and as 0 otherwise,
            // including when IsChecked is null.
            if (nchkFileGeneration.IsChecked == true)
            {
                tagGen = 1;
            }
            else
            {
                tagGen = 0;
            }

            // IsLoading stays raised until loService_GenerateSmsChargesCompleted lowers it.
            IsLoading = true;
            // This replaces the proxy that ValidClient has just stored in loService, so the
            // generation handler later detaches from this new one.
            loService = ServiceFactory.CreateDayToDayClient();
            loService.GenerateSmsChargesCompleted += new EventHandler<GenerateSmsChargesCompletedEventArgs>(loService_GenerateSmsChargesCompleted);
            loService.GenerateSmsChargesAsync(dtTransDate, Specialjventry, seriescode, exchcode, bookType, vallan, clientCode, narration1, narration2, narration3, narration4, tagGen);
        }

        /// <summary>
        /// Reloads the settlement list for the date in the editor. A date before
        /// CurrentCompany.FinStartdate or after FinEnddate only shows a message and stops, leaving
        /// the lookup as it was. Otherwise IsLoading is raised and
        /// loWebSrv_getSettlementmasterCompleted handles the reply.
        /// </summary>
        private void leExchBookTypeLoad()
        {
            int pnMode = 9; //default settlementtype will be displayed
            DateTime ptrantdate = DateTime.ParseExact(Helper.year4Dig(dtxtTransactionDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")); ;
            if (ptrantdate < Convert.ToDateTime(CurrentCompany.FinStartdate))
            {
                MessageHelper.Show("Transaction Date is Less than the Opening Date", "Transaction Date Problem", dtxtTransactionDate);
                return;
            }
            if (ptrantdate > Convert.ToDateTime(CurrentCompany.FinEnddate))
            {
                MessageHelper.Show("Transaction Date is Greater than the Closing Date", "Transaction Date Problem", dtxtTransactionDate);
                return;

            }
            IsLoading = true;
            loWebSrv = ServiceFactory.CreateMainReportsClient();
            loWebSrv.getSettlementmasterCompleted += new EventHandler<getSettlementmasterCompletedEventArgs>(loWebSrv_getSettlementmasterCompleted);
            // Mode 9 with empty codes and 0; only the date varies between this call and the first
            // load.
            loWebSrv.getSettlementmasterAsync(pnMode, "", "", 0, ptrantdate);
        }


        /// <summary>
        /// Same settlement request as leExchBookTypeLoad, used once from the constructor. It skips
        /// the financial year checks and IsLoading, and its reply goes to
        /// loWebSrv_getSettlementmasterCompleted1, which neither moves focus nor clears a busy
        /// flag.
        /// </summary>
        private void leExchBookTypeFirstLoad()
        {
            int pnMode = 9; //default settlementtype will be displayed
            DateTime ptrantdate = DateTime.ParseExact(Helper.year4Dig(dtxtTransactionDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            
            loWebSrv = ServiceFactory.CreateMainReportsClient();
            loWebSrv.getSettlementmasterCompleted += new EventHandler<getSettlementmasterCompletedEventArgs>(loWebSrv_getSettlementmasterCompleted1);
            loWebSrv.getSettlementmasterAsync(pnMode, "", "", 0, ptrantdate);
        }


        /// <summary>
        /// Resolves the exchange, book type and settlement through ExchDetail, but only when the
        /// lookup has text and a list behind it. An empty lookup shows a message, lowers IsLoading
        /// and moves focus back to the lookup.
        /// </summary>
        private void DownloadData()
        {
            try
            {
                IsLoading = true;

                if (leExchBookType.Text != string.Empty)
                {
                    if (leExchBookType.ItemsSource != null)
                    {
                        ExchDetail();
                    }
                    else
                    {
                        MessageHelper.Show("Exchange / Book Type is not Selected");
                    }
                }
                else
                {
                    MessageHelper.Show("Exchange / Book Type is not Selected", "Exchange / Book Type", leExchBookType);
                    IsLoading = false;
                    Dispatcher.BeginInvoke(new Action(() => { leExchBookType.Focus(); }));
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Helper.ExchBookSettle reads the lookup and returns the settlement, filling
        /// tcExchangecode, tcBooktypecode and tnVallan through out parameters; a failure is only
        /// logged.
        /// </summary>
        private void ExchDetail()
        {
            try
            {
                tcTempSettlement = Helper.ExchBookSettle(leExchBookType, out tcExchangecode, out tcBooktypecode, out tnVallan);
            }
            catch (Exception ex)
            {

                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);

            }
        }

        /// <summary>
        /// Runs one account search for the radio button's text, and an empty filter only hides the
        /// loading panel. Otherwise All adds no condition. 0-9 keeps accounts whose FIBSACCT starts
        /// with a character whose ASCII code is below 65 or above 90, that is, outside A to Z. Any
        /// other text becomes a prefix match: A gives " and Ldfibs.Fibsacct like 'A%' ". Single
        /// quotes are doubled so that a quote typed in the text stays inside the literal.
        /// </summary>
        private void SearchClick(string tcSearchFilter)
        {
            if (tcSearchFilter != "")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // Records this search through the add-on service; no completion handler is
                // attached, so its reply is not read.
                mOptionHistory.OptionHistoryAsync("DaytoDay", "General Deduction - SMS Charges - Search Click", 1967);
                CreateSearchWindow();

                string lcWhere = string.Empty;

                // The old rows are dropped and the loading panel is shown until
                // loService_getSmsClientDtlsCompleted fills the grid.
                frmSearch.ItemsSource = "";
                frmSearch.GridControl.ShowLoadingPanel = true;
                if (tcSearchFilter == "All")
                    lcWhere = lcWhere + string.Empty;
                else if (tcSearchFilter == "0-9")
                    lcWhere = lcWhere + " and (ascii(substr(Ldfibs.fibsacct, 1,1)) < 65 or ascii(substr(Ldfibs.fibsacct, 1,1)) > 90) ";
                else
                    lcWhere = lcWhere + " and Ldfibs.Fibsacct like '" + tcSearchFilter.Replace("'", "''") + "%' ";
                loService = ServiceFactory.CreateDayToDayClient();
                loService.getSmsClientDtlsCompleted += new EventHandler<getSmsClientDtlsCompletedEventArgs>(loService_getSmsClientDtlsCompleted);
                // No user state is passed, which is how the shared completion handler tells a
                // search reply from a validation reply.
                loService.getSmsClientDtlsAsync(lcWhere);
            }
            else
                frmSearch.GridControl.ShowLoadingPanel = false;

        }

        /// <summary>
        /// Defines the search grid through six pipe-separated strings read by position, so entry n
        /// of each string describes column n. All five columns are visible character columns
        /// without decimals; the second (FIBSACCT, titled Client Name) is 400 wide and the rest are
        /// 100. Adding or removing a column means editing the same position in every string.
        /// </summary>
        private void CreateSearchWindow()
        {
            try
            {
                frmSearch.Columns.Clear();
                frmSearch.Title = "Account Search";

                string psSearchTitle = "", tcColFieldName = "", pscolvisibility = "", pscolwidth = "", pscoldataformat = "", psDecimal = "";
                psSearchTitle = "Client Code|Client Name|Branch Code|Terminal Code|Account Type";
                tcColFieldName = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|FIBSTYPE";
                pscolvisibility = "Y|Y|Y|Y|Y";
                pscolwidth = "100|400|100|100|100";
                pscoldataformat = "C|C|C|C|C";
                psDecimal = "N|N|N|N|N";
                SearchBox objSearchBox = new SearchBox();
                objSearchBox.Generate(psSearchTitle, tcColFieldName, pscolvisibility, pscolwidth, pscoldataformat,
                    psDecimal, frmSearch.GridControl, "", false, "", "");
            }

            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Starts a lookup of the typed account code by exact OOWNCODE match, with quotes doubled
        /// as in the search. The user state "Validation" sends the reply down the validation branch
        /// of loService_getSmsClientDtlsCompleted. An empty code starts nothing.
        /// </summary>
        void ValidClient()
        {
            if (!string.IsNullOrEmpty(ctxtCreditAcCode.Text))
            {
                string lcWhere = string.Empty;
                string lcClient = string.Empty;

                lcClient = ctxtCreditAcCode.Text;

                lcWhere = " and Ldfibs.Oowncode = '" + lcClient.Replace("'", "''") + "'";

                loService = ServiceFactory.CreateDayToDayClient();
                loService.getSmsClientDtlsCompleted += new EventHandler<getSmsClientDtlsCompletedEventArgs>(loService_getSmsClientDtlsCompleted);
                loService.getSmsClientDtlsAsync(lcWhere, "Validation");
            }
        }

        #region Events

        /// <summary>
        /// Handles a reload started by leExchBookTypeLoad and first detaches itself from the proxy
        /// in loWebSrv. A good reply with rows is bound, while an empty or failed reply clears the
        /// list. IsLoading is lowered on every branch, and focus moves to the lookup through the
        /// dispatcher, so the move runs after the current work.
        /// </summary>
        void loWebSrv_getSettlementmasterCompleted(object sender, getSettlementmasterCompletedEventArgs Se)
        {
            try
            {
                loWebSrv.getSettlementmasterCompleted -= new EventHandler<getSettlementmasterCompletedEventArgs>(loWebSrv_getSettlementmasterCompleted);

                if (DeCompressor.ErrorHandle(Se.Error) && DeCompressor.Execute<List<getSettlementMaster>>(Se.Result, out _listSettlementEntity))
                {
                    if (_listSettlementEntity.Count > 0)
                    {
                        leExchBookType.ItemsSource = _listSettlementEntity;
                        IsLoading = false;
                        
                    }
                    else
                    {
                        leExchBookType.ItemsSource = null;
                        IsLoading = false;
                    }
                }
                else
                {
                    leExchBookType.ItemsSource = null;
                    IsLoading = false;
                }
                Dispatcher.BeginInvoke(new Action(() => { leExchBookType.Focus(); }));
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the first load. Besides DeCompressor.ErrorHandle, it requires Se.Error to be
        /// null and passes false as Execute's third argument. A good reply with no rows leaves
        /// ItemsSource untouched, while a failed reply sets it to null.
        /// </summary>
        void loWebSrv_getSettlementmasterCompleted1(object sender, getSettlementmasterCompletedEventArgs Se)
        {
            try
            {
                loWebSrv.getSettlementmasterCompleted -= new EventHandler<getSettlementmasterCompletedEventArgs>(loWebSrv_getSettlementmasterCompleted1);

                if (Se.Error == null && DeCompressor.ErrorHandle(Se.Error) && DeCompressor.Execute<List<getSettlementMaster>>(Se.Result, out _listSettlementEntity,false))
                {
                    if (_listSettlementEntity.Count > 0)
                    {
                        leExchBookType.ItemsSource = _listSettlementEntity;
                    }
                }
                else
                {
                    leExchBookType.ItemsSource = null;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the startup load. IsLoading is lowered before the reply is checked, so it drops
        /// even when the reply fails. The reply is a list of containers, each holding another
        /// packed list: entry 0 is the series master and entry 1 the narration master.
        /// </summary>
        void loService_getSmsMasterDtlsCompleted(object sender, getSmsMasterDtlsCompletedEventArgs e)
        {
            loService.getSmsMasterDtlsCompleted -= new EventHandler<getSmsMasterDtlsCompletedEventArgs>(loService_getSmsMasterDtlsCompleted);
            IsLoading = false;

            List<ListContainer> lstCon = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out lstCon))
            {
                // The Special JV Entry choices are built here rather than fetched: N and Y,
                // carried in tblYear objects whose Year property serves as both the value and the
                // display text. N is selected first.
                List<tblYear> listofY = new List<tblYear>();
                listofY.Add(new tblYear() { Year = "N" });
                listofY.Add(new tblYear() { Year = "Y" }); 
                ccboSpecialJVEntry.ItemsSource = listofY;
                ccboSpecialJVEntry.ValueMember = "Year";
                ccboSpecialJVEntry.DisplayMember = "Year";
                ccboSpecialJVEntry.SelectedIndex = 0;

                // The first series becomes the default.
                leSeries.ItemsSource = DeCompressor.Execute<List<getSeriesmaster>>(lstCon[0].ListItem);
                leSeries.SelectedIndex = 0;

                _Narration = DeCompressor.Execute<List<getNarrationmaster>>(lstCon[1].ListItem);
                ccboNarrationcode.ItemsSource = _Narration;
                ccboNarrationcode.ValueMember = "CODE";
                ccboNarrationcode.DisplayMember = "CODE";
                // When this changes the index, ccboNarrationcode_SelectedIndexChanged fills the
                // four narration boxes from the first code.
                ccboNarrationcode.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Shared by the account search and the account validation. An e.UserState equal to
        /// "Validation" marks a ValidClient reply; search replies carry none. A good validation
        /// reply clears tlError. A good search reply rebuilds the columns and binds the rows, or
        /// shows No Data Found unless the window's refresh started the search. A failed validation
        /// reply sets tlError, reports that the code is not in the master and refocuses the code
        /// box.
        /// </summary>
        void loService_getSmsClientDtlsCompleted(object sender, getSmsClientDtlsCompletedEventArgs e)
        {
            loService.getSmsClientDtlsCompleted -= new EventHandler<getSmsClientDtlsCompletedEventArgs>(loService_getSmsClientDtlsCompleted);
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<getClientlisttable>>(e.Result, out _getClient, false))
            {
                if ("Validation".Equals(e.UserState))
                {
                    tlError = false;
                }
                else
                {
                    frmSearch.Columns.Clear();
                    CreateSearchWindow();
                    if (_getClient.Count > 0)
                    {
                        frmSearch.ItemsSource = _getClient;
                    }
                    else
                    {
                        frmSearch.ItemsSource = null;
                        if (!frmSearch.IsRefreshClick)
                        {
                            MessageHelper.Show("No Data Found");
                        }
                    }
                    frmSearch.GridControl.ShowLoadingPanel = false;
                }
            }
            else
            {
                if ("Validation".Equals(e.UserState))
                {
                    tlError = true;
                    MessageHelper.Show("Client A/c Code does not exist in the master");
                    Dispatcher.BeginInvoke(new Action(() => { ctxtCreditAcCode.Focus(); }));
                }
            }
        }

        /// <summary>
        /// Handles the generation reply. The grid is emptied first, so rows from an earlier run
        /// never remain beside a new result. A good reply with rows is bound; a good reply with
        /// none shows a message and leaves the grid empty.
        /// </summary>
        void loService_GenerateSmsChargesCompleted(object sender, GenerateSmsChargesCompletedEventArgs e)
        {
            IsLoading = false;
            try
            {
                loService.GenerateSmsChargesCompleted -= new EventHandler<GenerateSmsChargesCompletedEventArgs>(loService_GenerateSmsChargesCompleted);

                IsLoading = false;
                grdSmsCharges.ItemsSource = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<SMSChargesDtlsSC>>(e.Result, out _SmsCharges))
                {
                    if (_SmsCharges.Count == 0)
                    {
                        MessageHelper.Show("Details does not exist for Criteria Specified");
                        return;
                    }
                    grdSmsCharges.ItemsSource = _SmsCharges;
                }
                else
                {
                    grdSmsCharges.ItemsSource = null;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Control Events

        /// <summary>
        /// Keeps the date the editor holds on leaving it, then reloads the settlement list for that
        /// date.
        /// </summary>
        private void dtxtTransactionDate_LostFocus(object sender, RoutedEventArgs e)
        {
            tdStartDate = dtxtTransactionDate.DateTime;
            leExchBookTypeLoad();
        }

        /// <summary>
        /// Space opens the lookup's drop-down so it can be worked from the keyboard.
        /// </summary>
        private void leExchBookType_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                leExchBookType.ShowPopup();
            }
        }

        /// <summary>
        /// If the date now differs from the one kept at the last LostFocus, the lookup's list and
        /// text are cleared so that no book type loaded for another date stays selected.
        /// </summary>
        private void dtxtTransactionDate_LostKeyboardFocus(object sender, KeyboardFocusChangedEventArgs e)
        {

            if (tdStartDate != dtxtTransactionDate.DateTime)
            {
                leExchBookType.ItemsSource = null;
                leExchBookType.Text = string.Empty;
            }
        }


        /// <summary>
        /// Attaches SearchDone again, because frmSearch_SearchDone removes itself each time it
        /// runs.
        /// </summary>
        private void frmSearch_Closed(object sender, EventArgs e)
        {
            try
            {
                frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Takes the picked row when the search finished with a client row selected. A row with an
        /// empty OOWNCODE only gives a message; otherwise its code goes into the credit account
        /// box. In both cases pending grid edits are committed and the window is hidden. The
        /// handler detaches itself on entry, so frmSearch_Closed must attach it again before the
        /// next search.
        /// </summary>
        private void frmSearch_SearchDone(bool completedWork)
        {
            try
            {
                frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                if (completedWork)
                {
                    getClientlisttable selectedItem = frmSearch.GridControl.SelectedItem as getClientlisttable;
                    if (selectedItem != null)
                    {
                        completedWork = false;
                        if (selectedItem.OOWNCODE == "")
                        {
                            MessageHelper.Show("No record has been selected.");
                        }
                        else
                        {
                            string lcAccountCode = selectedItem.OOWNCODE;

                            ctxtCreditAcCode.Text = lcAccountCode;
                        }

                        grvwMTCEntry.CommitEditing();
                        frmSearch.Hide();
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Negative row handles, which the grid gives to rows that are not data rows, are ignored.
        /// For CSCRIPCODE the editor is allowed by setting Cancel to false; other columns are left
        /// as the grid decides.
        /// </summary>
        private void grvwMTCEntry_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            if (e.RowHandle < 0) return;

            if (e.Column.FieldName == "CSCRIPCODE")
            {
                e.Cancel = false;
            }
        }

        /// <summary>
        /// The clicked radio button's content text (All, 0-9 or any other text used as a prefix)
        /// becomes the search filter.
        /// </summary>
        private void frmSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                string lcFilter = string.Empty;

                lcFilter = (sender as ContentControl).Content.ToString();

                SearchClick(lcFilter);
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Space opens the Special JV Entry drop-down.
        /// </summary>
        private void ccboSpecialJVEntry_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ccboSpecialJVEntry.ShowPopup();
            }
        }

        /// <summary>
        /// Fills the four narration boxes from the _Narration row whose CODE matches the chosen
        /// item. An index of -1, meaning nothing is chosen, leaves the boxes as they are.
        /// </summary>
        private void ccboNarrationcode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (ccboNarrationcode.SelectedIndex != -1)
            {
                getNarrationmaster ccbonarratonselecteditem =(getNarrationmaster)ccboNarrationcode.SelectedItem;
                getNarrationmaster _filternarrationcode = new getNarrationmaster();
                _filternarrationcode = _Narration.Where(x => (x.CODE == ccbonarratonselecteditem.CODE)).FirstOrDefault();
                ctxtNarration1.Text = _filternarrationcode.NARRATION1;
                ctxtNarration2.Text = _filternarrationcode.NARRATION2;
                ctxtNarration3.Text = _filternarrationcode.NARRATION3;
                ctxtNarration4.Text = _filternarrationcode.NARRATION4;
            }
            
        }

        private void ccboNarrationcode_KeyDown(object sender, KeyEventArgs e)
        {
            if(e.Key == Key.Space)
            {

                ccboNarrationcode.ShowPopup();
            }
        }

        /// <summary>
        /// Each time the account box loses focus, its code is checked against the master.
        /// </summary>
        private void ctxtCreditAcCode_LostFocus(object sender, RoutedEventArgs e)
        {
            ValidClient();
        }

        #endregion

        #region IBaseControl Members

        /// <summary>
        /// Title shown for this screen.
        /// </summary>
        public string GetTitle()
        {
            return "SMS Charges";
        }

        /// <summary>
        /// The transaction date editor gets focus first when the screen opens.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return dtxtTransactionDate; }
        }
        #endregion

        #region IDisposable Members

        /// <summary>
        /// Tears down the screen. It detaches every completion handler from the current proxies and
        /// aborts them, detaches control handlers, empties and drops the lists, and releases the
        /// search window, lookups, grid and labels. Removing a handler that is not attached has no
        /// effect, so each removal is harmless whether or not its call was ever made.
        /// </summary>
        public void Dispose()
        {
            if (loWebSrv != null)
            {
                loWebSrv.getSettlementmasterCompleted -= new EventHandler<getSettlementmasterCompletedEventArgs>(loWebSrv_getSettlementmasterCompleted);
                loWebSrv.getSettlementmasterCompleted -= new EventHandler<getSettlementmasterCompletedEventArgs>(loWebSrv_getSettlementmasterCompleted1);
                // Abort ends the proxy at once, including any call still pending. The handlers are
                // removed beforehand so none of them runs against the half-released screen.
                loWebSrv.Abort();
                loWebSrv = null;
            }

            if (loService != null)
            {
                loService.getSmsMasterDtlsCompleted -= new EventHandler<getSmsMasterDtlsCompletedEventArgs>(loService_getSmsMasterDtlsCompleted);
                loService.GenerateSmsChargesCompleted -= new EventHandler<GenerateSmsChargesCompletedEventArgs>(loService_GenerateSmsChargesCompleted);
                loService.getSmsClientDtlsCompleted -= new EventHandler<getSmsClientDtlsCompletedEventArgs>(loService_getSmsClientDtlsCompleted);
                
                loService.Abort();
                loService = null;
            }

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }


            dtxtTransactionDate.LostFocus -= dtxtTransactionDate_LostFocus;
            leExchBookType.KeyDown -= leExchBookType_KeyDown;
            dtxtTransactionDate.LostKeyboardFocus -= dtxtTransactionDate_LostKeyboardFocus;
            grvwMTCEntry.ShowingEditor -= grvwMTCEntry_ShowingEditor;
            ccboSpecialJVEntry.KeyDown -= ccboSpecialJVEntry_KeyDown;
            ccboNarrationcode.SelectedIndexChanged -= ccboNarrationcode_SelectedIndexChanged;
            ccboNarrationcode.KeyDown -= ccboNarrationcode_KeyDown;            
            ctxtCreditAcCode.LostFocus -= ctxtCreditAcCode_LostFocus;

            // Each list is cleared before it is dropped, and the string fields are then set to
            // null.
            if (_listSettlementEntity != null) _listSettlementEntity.Clear();
            _listSettlementEntity = null;
            if (_getClient != null) _getClient.Clear();
            _getClient = null;
            if (_Narration != null) _Narration.Clear();
            _Narration = null;
            if (_SmsCharges != null) _SmsCharges.Clear();
            _SmsCharges = null;
            
            _filter = tcTempSettlement = tcExchangecode = tcBooktypecode = tcSettlementfilter = null;

            if (frmSearch != null)
            {
                frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                frmSearch.Closed -= new EventHandler(frmSearch_Closed);
                frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);

                // The search window's columns, rows and data context are dropped; the window
                // object itself stays referenced by frmSearch.
                frmSearch.Columns.Clear();
                frmSearch.GridControl.Columns.Clear();
                frmSearch.GridControl.ItemsSource = null;
                frmSearch.DataContext = null;
            }

            dtxtTransactionDate = null;

            // Each lookup is released only when its inner grid exists; otherwise the field stays
            // set.
            if (leExchBookType != null && leExchBookType.GetGridControl() != null)
            {
                leExchBookType.ItemsSource = null;
                leExchBookType.GetGridControl().Columns.Clear();
                leExchBookType = null;
            }

            if (ccboNarrationcode != null && ccboNarrationcode.GetGridControl() != null)
            {
                ccboNarrationcode.ItemsSource = null;
                ccboNarrationcode.GetGridControl().Columns.Clear();
                ccboNarrationcode = null;
            }

            if (ccboSpecialJVEntry != null)
            {
                ccboSpecialJVEntry.DataContext = null;
                ccboSpecialJVEntry.ItemsSource = null;
                ccboSpecialJVEntry.DisplayMember = null;
                ccboSpecialJVEntry.ValueMember = null;
                ccboSpecialJVEntry = null;
            }

            ctxtNarration1.Text = ctxtNarration2.Text = ctxtNarration3.Text = ctxtNarration4.Text = null;
            ctxtNarration4 = ctxtNarration3 = ctxtNarration2 = ctxtNarration1 = null;

            // The result grid's columns lose their headers and edit settings before the grid
            // itself is emptied and released.
            if (grdSmsCharges != null)
            {
                colVoucherNo.Header = colDescription.Header = colIncorrectValue.Header = null;
                colVoucherNo.EditSettings = colDescription.EditSettings = colIncorrectValue.EditSettings = null;
                colIncorrectValue = colDescription = colVoucherNo = null;
                grdSmsCharges.DataContext = null;
                grdSmsCharges.TotalSummary.Clear();
                grdSmsCharges.ItemsSource = null;
                grdSmsCharges.Columns.Clear();
                grdSmsCharges = null;
               
                grvwMTCEntry = null;
            }
            ctxtCreditAcCode = null;
            navCrud = null;

            nchkFileGeneration = null;
            lblNarration4.Label = lblNarration3.Label = lblNarration2.Label = lblNarration1.Label = lblNarration.Label = lblPassSpecialJVEntry.Label = lblSeries.Label = lytExchBookType.Label = lytTransactionDate.Label = null;
            lblNarration4 = lblNarration3 = lblNarration2 = lblNarration1 = lblNarration = lblPassSpecialJVEntry = lblSeries = lytExchBookType = lytTransactionDate = null;
            LayoutRoot.DataContext = null;
            LayoutRoot = null;
        }

        #endregion
    }
}
