/*
 * Lets the user pick exchanges, book types, a settlement range, a date range and a
 * show-only-differences option, then asks the day-to-day service for accrued versus realised
 * brokerage rows and shows them in a grid that can be exported to Excel. The constructor sets
 * defaults and calls FillDetails, which loads the exchange and book-type lookups asynchronously
 * into the two combos. RefreshClick checks the criteria, turns them into flags and comma-separated
 * code lists, and starts the request. The completion handler binds the grid and unlocks the
 * inputs. The lRefreshedClicked flag is shared by Refresh, Excel and the completion handler, and
 * the two checkbox fields exist only once their Loaded handlers have run.
 */
using System;
using System.Linq;
using System.Windows;
using AppControls;
using System.Windows.Threading;
using System.Collections.Generic;
using Model;
using TalteTra;
using System.Globalization;
using FenraTo.AddonProxy;
using FenraTo.DayToDayProxy;

using FenraTo.QueryDataProxy;
using DevExpress.Xpf.Editors;

namespace FenraTo
{
    public partial class AccuredBrok : BaseControl, IBaseControl
    {

        #region  "Local Variables"

        /// <summary>
        /// Sent as the last argument of the accrued-realised request.
        /// </summary>
        string p_Error;
        /// <summary>
        /// Lookup client created by FillDetails and reused by CheckRole while it is still set;
        /// Dispose aborts it.
        /// </summary>
        QuanevoDataServiceClient loWebSrv1 = null;
        /// <summary>
        /// Replaced by a new client on every refresh; the completion handler detaches itself from
        /// it.
        /// </summary>
        DayToDayServiceClient loSrv = null;
        /// <summary>
        /// Client for the export-history call made by ExcelClick.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Full book-type list for all exchanges, set by the lookup reply and handed to
        /// DataSelection when the exchange selection changes; while it is null the exchange-change
        /// handler does nothing.
        /// </summary>
        private List<Booktype> _BookType;
        /// <summary>
        /// Separate decode of the same exchange list that feeds cboExchange.
        /// </summary>
        private List<getExchangemaster> _ExchangMaster;
        /// <summary>
        /// Both checkbox fields stay null until their Loaded handlers run, and every method that
        /// reads them relies on that having happened.
        /// </summary>
        private CheckEdit nchkEntireExchange = null;
        private CheckEdit nchkEntireBooktype = null;
        /// <summary>
        /// True from the moment RefreshClick sends a request until its reply is handled; while true
        /// the Refresh lambda skips RefreshClick and ExcelClick does nothing.
        /// </summary>
        bool lRefreshedClicked = false;

        /// <summary>
        /// Comma-separated exchange codes for the request, left empty when all exchanges are meant.
        /// </summary>
        string tcExchangecode = string.Empty;
        /// <summary>
        /// Comma-separated book-type group codes, left empty when all book types are meant.
        /// </summary>
        string tcBooktypecode = string.Empty;
        /// <summary>
        /// Reset to empty on each refresh and sent as it is.
        /// </summary>
        string tcDatacriteria = string.Empty;
        /// <summary>
        /// Operation code for the request: "B" when BSE is among the selected exchanges, else the
        /// OPERATION of a lone selected exchange, else empty.
        /// </summary>
        string tcExchangeoperation = string.Empty;
        /// <summary>
        /// Code of the exchange currently being examined in RefreshClick's loop.
        /// </summary>
        string lcExchcode = string.Empty;
        /// <summary>
        /// Rows decoded from the service reply and bound to the grid.
        /// </summary>
        List<tblAccuredBrok> FillAccuredBrok = null;
        /// <summary>
        /// Lookup reply containers: index 0 holds exchanges and index 1 holds book types.
        /// </summary>
        List<ListContainer> mList = null;
        /// <summary>
        /// Book types whose Code matches the selected exchange, bound to the book-type combo.
        /// </summary>
        List<Booktype> lcBookType = null;
        /// <summary>
        /// Rows shown in the shortcut-key help grid.
        /// </summary>
        List<tbllds> lstShortcutInfo = null;
        #endregion

        #region Constructor

        /// <summary>
        /// Defaults are the company's Startdate to Enddate and the widest settlement range, 1 to
        /// 9999999; FillDetails runs last, so the combos stay empty until its reply arrives.
        /// </summary>
        public AccuredBrok()
        {
            try
            {
                base.AllowMultipleInstance = false;
                this.InitializeComponent();
                ShortCutBind();
                _CurrActionControl = navCrud;
                // ParseExact throws if Startdate is not dd/MM/yyyy, such as "2024-04-01"; the
                // catch logs it and the remaining steps, including ButtonFuncCall and FillDetails,
                // are skipped.
                dtxtDateFrom.EditValue = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                dtxtDateTo.EditValue = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                ntxtSettlemetnfrom.EditValue = 1;
                ntxtSettlementto.EditValue = 9999999;
                ButtonFuncCall();
                // Cancel stays off until a reply has been decoded.
                this.navCrud.EnableButton(ButtonType.Cancel, false);
                this.FillDetails();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Events
        /// <summary>
        /// Acts only once the lookup reply has set _BookType; DataSelection is given both combos
        /// and the full list to refresh the book types for the new exchange selection.
        /// </summary>
        private void cboExchange_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                if (_BookType != null)
                    DataSelection.cbcExchangeSelectedValue(cboExchange, cboBooktype, _BookType);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Ticking Entire Exchange locks the exchange combo, forces Entire Booktype on and locks
        /// it, and resets the settlement range to 1..9999999. Unticking re-enables both but leaves
        /// Entire Booktype ticked. If this fires before nchkExchange_Loaded has assigned the field,
        /// the null reference is caught and logged.
        /// </summary>
        private void nchkExchange_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            try
            {
                if (nchkEntireExchange.IsChecked == true)
                {
                    cboExchange.IsEnabled = false;
                    nchkEntireBooktype.IsEnabled = false;
                    nchkEntireBooktype.IsChecked = true;
                    ntxtSettlemetnfrom.EditValue = 1;
                    ntxtSettlementto.EditValue = 9999999;
                }
                else
                {
                    cboExchange.IsEnabled = true;
                    nchkEntireBooktype.IsEnabled = true;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// With Entire Booktype ticked the book-type combo and both settlement editors are locked,
        /// so settlement limits can only be edited along with specific book types.
        /// </summary>
        private void nchkBooktype_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            try
            {
                if (nchkEntireBooktype.IsChecked == true)
                {
                    cboBooktype.IsEnabled = false;
                    ntxtSettlemetnfrom.IsEnabled = false;
                    ntxtSettlementto.IsEnabled = false;
                }
                else
                {
                    cboBooktype.IsEnabled = true;
                    ntxtSettlemetnfrom.IsEnabled = true;
                    ntxtSettlementto.IsEnabled = true;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Space opens the dropdown, which allows selection by keyboard.
        /// </summary>
        private void cboExchange_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == System.Windows.Input.Key.Space)
            {
                cboExchange.ShowPopup();
            }
        }

        private void cboBooktype_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == System.Windows.Input.Key.Space)
            {
                cboBooktype.ShowPopup();
            }
        }

        /// <summary>
        /// Keeps the sender as the checkbox reference and ticks it as the default, then detaches
        /// itself so a later Loaded event does not tick it again.
        /// </summary>
        private void nchkExchange_Loaded(object sender, RoutedEventArgs e)
        {
            nchkEntireExchange = (CheckEdit)sender;
            nchkEntireExchange.IsChecked = true;
            nchkEntireExchange.Loaded -= new RoutedEventHandler(nchkExchange_Loaded);
        }

        /// <summary>
        /// Same pattern as the exchange checkbox: capture, default to ticked, detach.
        /// </summary>
        private void nchkBooktype_Loaded(object sender, RoutedEventArgs e)
        {
            nchkEntireBooktype = (CheckEdit)sender;
            nchkEntireBooktype.IsChecked = true;
            nchkEntireBooktype.Loaded -= new RoutedEventHandler(nchkBooktype_Loaded);
        }

        /// <summary>
        /// The history reply is not read; the handler only detaches itself.
        /// </summary>
        private void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }
        #endregion

        #region Web Service Completed events

        private void loSrv_getAccruedrealizedCompleted(object sender, getAccruedrealizedCompletedEventArgs e)
        {
            try
            {
                // Detaches first because every refresh attaches this handler to a new client.
                loSrv.getAccruedrealizedCompleted -= new EventHandler<getAccruedrealizedCompletedEventArgs>(loSrv_getAccruedrealizedCompleted);
                this.IsLoading = false;
                EnableDisable(true);
                this.navCrud.EnableButton(ButtonType.Refresh, true);
                // Cleared before decoding, so Refresh and Excel work again even when the reply is
                // empty or fails.
                lRefreshedClicked = false;
                FillAccuredBrok = null;

                // Decoding happens only when ErrorHandle returns true. If Execute cannot decode
                // the result, Refresh is switched off; if ErrorHandle returns false, only the
                // unlocking steps above have taken effect.
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                    if (DeCompressor.Execute(e.Result, out FillAccuredBrok, true, "", ""))
                    {
                        this.navCrud.EnableButton(ButtonType.Cancel, true);
                        // An empty result shows a message, leaves the grid empty (RefreshClick
                        // cleared it) and keeps the criteria panel open.
                        if (FillAccuredBrok.Count == 0)
                        {
                            MessageHelper.Show("Data does not exist for Criteria Specified");
                            return;
                        }
                        grdAccuredBrok.ItemsSource = FillAccuredBrok;
                        // Collapses the criteria panel so the grid has room.
                        layoutTop.IsCollapsed = true;
                    }
                    else
                        this.navCrud.EnableButton(ButtonType.Refresh, false);
            }
            catch (System.Exception lceError)
            {
                // Unlocks the screen even when handling the reply throws.
                IsLoading = false;
                EnableDisable(true);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(lceError.Message, lceError.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        // To Display Data during Exchange and Booktype
        private void loWebSrv1_getBrokergeDetailsCompleted(object sender, getBrokergeDetailsCompletedEventArgs e)
        {
            // Detaches first; this handler has no catch, so an exception here is not logged by
            // this class.
            loWebSrv1.getBrokergeDetailsCompleted -= new EventHandler<getBrokergeDetailsCompletedEventArgs>(loWebSrv1_getBrokergeDetailsCompleted);
            mList = null;

            if (DeCompressor.ErrorHandle(e.Error, "", null, "") &&
                DeCompressor.Execute(e.Result, e.Error, out mList))
            {
                // cboExchange and _ExchangMaster each receive their own decode of mList[0].
                cboExchange.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(mList[0].ListItem, "");
                _ExchangMaster = DeCompressor.Execute<List<getExchangemaster>>(mList[0].ListItem, "");
                cboExchange.DisplayMember = "CODE";
                cboExchange.ValueMember = "CODE";
                // Preselecting the first exchange gives the loop below a selection to work from.
                cboExchange.SelectedIndex = 0;
                // Each pass rebuilds lcBookType from mList[1], keeping rows whose Code equals the
                // exchange's CODE. For example, selecting NSE keeps only the book types coded
                // "NSE". The combo therefore ends up with the book types of the last selected
                // exchange. _BookType is set only when at least one exchange is selected.
                for (int i = 0; i <= cboExchange.SelectedItems.Count - 1; i++)
                {
                    var cbcExchSelectedItem = (getExchangemaster)cboExchange.SelectedItems[i];
                    lcBookType = new List<Booktype>();
                    lcBookType.AddRange(DeCompressor.Execute<List<Booktype>>(mList[1].ListItem, "").Where(BookType => BookType.Code == cbcExchSelectedItem.CODE).ToList());
                    cboBooktype.ItemsSource = lcBookType;
                    cboBooktype.DisplayMember = "BookType";
                    cboBooktype.ValueMember = "BookType";
                    cboBooktype.SelectedIndex = 0;

                    _BookType = DeCompressor.Execute<List<Booktype>>(mList[1].ListItem, "");
                }
            }
        }

        /// <summary>
        /// An error is shown to the user; otherwise the first result, converted to bool, turns
        /// Refresh on or off. A null or empty result leaves Refresh as it is.
        /// </summary>
        private void loWebSrv1_GetRolesDetailsCompleted(object sender, QueryDataProxy.GetRolesDetailsCompletedEventArgs e)
        {
            loWebSrv1.GetRolesDetailsCompleted -= new EventHandler<QueryDataProxy.GetRolesDetailsCompletedEventArgs>(loWebSrv1_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
                this.navCrud.EnableButton(AppControls.ButtonType.Refresh, Convert.ToBoolean(e.Result[0]));
        }

        #endregion

        #region Button Functionality
        private void ButtonFuncCall()
        {
            // Each lambda returns true. Refresh is ignored while a request is pending.
            navCrud.RefreshFunc = (() => { if (!lRefreshedClicked) { RefreshClick(); } return true; });
            navCrud.ExportToExcelFunc = (() => { ExcelClick(); return true; });
            navCrud.InfoFunc = (() => { InfoClick(); return true; });
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Each row holds the action name, its key combination and a description.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
        //Refresh button or Alt + R
        private void RefreshClick()
        {
            try
            {
                // Checks the criteria, then builds and sends the request. Any exception, such as
                // unparsable date or settlement text, is logged and nothing is sent.
                DateTime ldtFromDate = DateTime.Now;
                DateTime ldtToDate = DateTime.Now;

                // An 8-character display text, such as "05/04/24", is widened to a four-digit year
                // by year4Dig first, so both forms are read as dd/MM/yyyy.
                if (dtxtDateFrom.DisplayText.Length == 8)
                {
                    ldtFromDate = DateTime.ParseExact(Helper.year4Dig(dtxtDateFrom.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                }
                else
                {
                    ldtFromDate = DateTime.ParseExact(Helper.year4Dig(dtxtDateFrom.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                }

                if (dtxtDateTo.DisplayText.Length == 8)
                {
                    ldtToDate = DateTime.ParseExact(Helper.year4Dig(dtxtDateTo.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                }
                else
                {
                    ldtToDate = DateTime.ParseExact(Helper.year4Dig(dtxtDateTo.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                }

                // The Global bounds used for checking differ from the Startdate/Enddate used as
                // defaults.
                DateTime ldtSetUpdate = DateTime.ParseExact(CurrentCompany.GlobalStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime ldtSetUpToDate = DateTime.ParseExact(CurrentCompany.GlobalEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));


                // From 10/04/2024 and To 01/04/2024 give Days = -9, so the request is rejected.
                if ((ldtToDate - ldtFromDate).Days < 0)
                {
                    MessageHelper.Show("From Date can not be greater than To Date");
                    return;
                }
                // With a global start of 01/04/2023, From 31/03/2023 gives 1 > 0 and is rejected;
                // From equal to the start gives 0 and passes.
                if (((ldtSetUpdate-ldtFromDate).Days > 0))
                {
                    MessageHelper.Show("From Date can not be Less than Setup Date");
                    return;
                }

                if ((ldtToDate - ldtFromDate).Days < 0)
                {
                    MessageHelper.Show("To Date can not be Less than From Date");
                    return;
                }

                // With a global end of 31/03/2024, To 01/04/2024 gives -1 and is rejected.
                if (((ldtSetUpToDate - ldtToDate).Days < 0))
                {
                    MessageHelper.Show("To Date can not be Greater than Setup Date");
                    return;
                }

                // A null SelectedItems skips this check.
                if (cboExchange.SelectedItems != null)
                {
                    if (cboExchange.SelectedItems.Count == 0)
                    {
                        MessageHelper.Show("Please Select Exchange to Retrieve Data");
                        return;
                    }
                }

                // A book-type selection is required only when Entire Booktype is unticked.
                if (nchkEntireBooktype.IsChecked == false)
                {
                    if (cboBooktype.SelectedItems != null)
                    {
                        if (cboBooktype.SelectedItems.Count == 0)
                        {
                            MessageHelper.Show("Please Select Booktype to Retrieve Data");
                            return;
                        }
                    }
                }

                // The grid is cleared before sending so old rows are not shown beside the new
                // criteria.
                grdAccuredBrok.ItemsSource = null;
                lRefreshedClicked = false;
                int lnEntireExchange = 0;
                tcExchangecode = "";
                int lnEntireBooktpe = 0;
                tcBooktypecode = "";
                // Convert.ToInt32 on the display text throws on empty or non-numeric text, which
                // lands in the catch.
                int lnSettlementFrom = Convert.ToInt32(ntxtSettlemetnfrom.DisplayText);
                int lnSettlementto = Convert.ToInt32(ntxtSettlementto.DisplayText);
                DateTime ltDateFromDate = new DateTime();
                DateTime ltDateToDate = new DateTime();
                tcDatacriteria = "";
                tcExchangeoperation = "";

                // A range such as 50 to 10 is rejected.
                if (lnSettlementFrom > lnSettlementto)
                {
                    MessageHelper.Show("Start Settlement can not be Greater than End Settlement");
                    return;
                }

                // Entire Exchange sends flag 1 with an empty code list. The editors are reset
                // here, but the values sent are the lnSettlementFrom and lnSettlementto already
                // read above.
                if (nchkEntireExchange.IsChecked == true)
                {
                    lnEntireExchange = 1;
                    tcExchangecode = "";
                    ntxtSettlemetnfrom.EditValue = 1;
                    ntxtSettlementto.EditValue = 9999999;
                    tcExchangeoperation = "";
                }
                else
                {
                    lnEntireExchange = 0;
                    lcExchcode = "";
                    // Selecting NSE and BSE builds "NSE,BSE," and sets the operation to "B".
                    for (int j = 0; j <= cboExchange.SelectedItems.Count - 1; j++)
                    {
                        tcExchangecode = tcExchangecode + (((getExchangemaster)(cboExchange.SelectedItems[j])).CODE + ",");
                        lcExchcode = ((getExchangemaster)(cboExchange.SelectedItems[j])).CODE.ToString();

                        if (lcExchcode.Trim() == "BSE")
                            tcExchangeoperation = "B";
                    }

                    // A lone non-BSE exchange supplies its OPERATION; several non-BSE exchanges
                    // leave the operation empty.
                    if (cboExchange.SelectedItems != null)
                    {
                        if (cboExchange.SelectedItems.Count == 1)
                        {
                            if (tcExchangeoperation != "B")
                                tcExchangeoperation = ((getExchangemaster)(cboExchange.SelectedItem)).OPERATION;
                        }
                    }
                }
                if (nchkEntireBooktype.IsChecked == true)
                {
                    lnEntireBooktpe = 1;
                    tcBooktypecode = "";
                }
                else
                {
                    lnEntireBooktpe = 0;
                    // Uses each item's GroupCode rather than the shown BookType; groups "01" and
                    // "02" become "01,02,".
                    for (int j = 0; j <= cboBooktype.SelectedItems.Count - 1; j++)
                    {
                        tcBooktypecode = tcBooktypecode + ((Booktype)(cboBooktype.SelectedItems[j])).GroupCode + ",";
                    }
                    lnSettlementFrom = Convert.ToInt32(ntxtSettlemetnfrom.DisplayText);
                    lnSettlementto = Convert.ToInt32(ntxtSettlementto.DisplayText);
                }

                // Drops the trailing comma, so "NSE,BSE," becomes "NSE,BSE". This happens only
                // when the length is above 2, so "A," (length 2) keeps its comma.
                if (tcExchangecode.Length > 2)
                    tcExchangecode = tcExchangecode.Substring(0, tcExchangecode.Length - 1);
                if (tcBooktypecode.Length > 2)
                    tcBooktypecode = tcBooktypecode.Substring(0, tcBooktypecode.Length - 1);

                // These are the dates sent, parsed the same way as the ones checked above.
                ltDateFromDate = DateTime.ParseExact(Helper.year4Dig(dtxtDateFrom.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                ltDateToDate = DateTime.ParseExact(Helper.year4Dig(dtxtDateTo.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                // Ticking every exchange is sent as Entire Exchange; for example, 3 of 3 gives
                // flag 1 and code "". The operation code is kept. If ItemsSource is not a
                // List<getExchangemaster>, `as` yields null and Count throws.
                if (cboExchange.SelectedItems.Count == (cboExchange.ItemsSource as List<getExchangemaster>).Count)
                {
                    lnEntireExchange = 1;
                    tcExchangecode = "";
                }

                // When every book type in the list is ticked, the request is sent as Entire
                // Booktype with an empty code list.
                if (cboBooktype.SelectedItems.Count == (cboBooktype.ItemsSource as List<Booktype>).Count)
                {
                    lnEntireBooktpe = 1;
                    tcBooktypecode = "";
                }

                int lnDifference = 0;
                // Flag 1 asks for differences only.
                if (nchkDifference.IsChecked == true)
                {
                    lnDifference = 1;
                }
                else
                {
                    lnDifference = 0;
                }

                // The guard and busy state are set before the async call, so a second press is
                // ignored and the inputs stay locked until the reply.
                lRefreshedClicked = true;
                this.IsLoading = true;
                EnableDisable(false);
                this.navCrud.EnableButton(ButtonType.Refresh, false);
                this.navCrud.EnableButton(ButtonType.Cancel, false);

                // A new client is created on every refresh, replacing loSrv.
                loSrv = ServiceFactory.CreateDayToDayClient();
                loSrv.getAccruedrealizedCompleted += new EventHandler<getAccruedrealizedCompletedEventArgs>(loSrv_getAccruedrealizedCompleted);
                // Arguments are positional: entire flags with code lists, settlement range, dates,
                // criteria, operation, difference flag, error text.
                loSrv.getAccruedrealizedAsync(lnEntireExchange, tcExchangecode, lnEntireBooktpe, tcBooktypecode, lnSettlementFrom, lnSettlementto,
                        ltDateFromDate, ltDateToDate, tcDatacriteria, tcExchangeoperation, lnDifference, p_Error);

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);

            }
        }

        //Excel Button or Alt + X
        private void ExcelClick()
        {
            try
            {
                // Does nothing while a refresh is pending.
                if (!lRefreshedClicked)
                {
                    // Export needs at least one visible grid row.
                    if (grdAccuredBrok.VisibleRowCount > 0)
                    {
                        // The history call is sent before the export and is not awaited; its
                        // arguments are fixed.
                        mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                        mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                        mOptionHistory.OptionHistoryAsync("QuanevoData", "Brokerage Details - Accured Realised Comparison - Excel Click", 1688);


                        this.IsLoading = true;
                        // The export runs synchronously between the IsLoading toggles; the file
                        // name is fixed and the title carries the financial year.
                        ExportToExcel.ExportDataGrid(grdAccuredBrok, "AccruedBrok.xml", "Accrued", "ACCRUED AND REALIZED BROKARAGE COMPARISON FOR THE FINANCIAL YEAR : " + CurrentCompany.FinancialYear + " ",
                                                            CurrentCompany.Telnofen, "ACCTNAME", "Cyan", AppResources.XLVersion);
                        this.IsLoading = false;
                    }

                    else
                    {
                        MessageHelper.Show("Data does not Exist to export Excel");
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);

            }
        }

        private void EnableDisable(bool p_Opt)
        {
            try
            {
                // The Entire Exchange checkbox always follows p_Opt, but the exchange combo does
                // so only when not entire, so it stays locked while Entire Exchange is ticked.
                nchkEntireExchange.IsEnabled = p_Opt;
                if (nchkEntireExchange.IsChecked == false)
                {
                    cboExchange.IsEnabled = p_Opt;
                }

                // While Entire Booktype is ticked, its group stays locked and its checkbox keeps
                // the enabled state the exchange handler gave it.
                if (nchkEntireBooktype.IsChecked == false)
                {
                    nchkEntireBooktype.IsEnabled = p_Opt;
                    cboBooktype.IsEnabled = p_Opt;
                    ntxtSettlemetnfrom.IsEnabled = p_Opt;
                    ntxtSettlementto.IsEnabled = p_Opt;
                }

                // Dates and the difference checkbox always follow p_Opt.
                dtxtDateFrom.IsEnabled = p_Opt;
                dtxtDateTo.IsEnabled = p_Opt;
                nchkDifference.IsEnabled = p_Opt;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Methods

        //To Display Data during Exchange and Booktype
        public void FillDetails()
        {
            try
            {
                // Each call creates a new lookup client and replaces loWebSrv1.
                loWebSrv1 = ServiceFactory.CreateQuanevoDataClient();
                loWebSrv1.getBrokergeDetailsCompleted += new EventHandler<getBrokergeDetailsCompletedEventArgs>(loWebSrv1_getBrokergeDetailsCompleted);
                loWebSrv1.getBrokergeDetailsAsync(null);
                // BeginInvoke defers the focus until the current dispatcher work is done.
                Dispatcher.BeginInvoke(() => { cboExchange.Focus(); });
                // Each call triples the current size, so 300 by 200 becomes 900 by 600.
                this.Width = this.Width * 3;
                this.Height = this.Height * 3;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void CheckRole()
        {
            // Reuses the lookup client if one exists; the reply handler sets Refresh from the
            // returned role.
            if (loWebSrv1 == null)
                loWebSrv1 = ServiceFactory.CreateQuanevoDataClient();
            loWebSrv1.GetRolesDetailsCompleted += new EventHandler<QueryDataProxy.GetRolesDetailsCompletedEventArgs>(loWebSrv1_GetRolesDetailsCompleted);
            loWebSrv1.GetRolesDetailsAsync("ACCUREDREALIZEDBROKERAGE", "", "");
        }
        #endregion

        #region "Base Control Implementation"
        public string GetTitle()
        {
            // Title shown for this screen.
            return "Accrued-Realised Comparison";
        }
        #endregion "Base Control Implementation"

        #region DefaultFocusableControl

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // Null until nchkExchange_Loaded has run.
            get { return nchkEntireExchange; }
        }

        #endregion

        public void Dispose()
        {
            // Aborts each client and then detaches its handler, so a late reply does not reach
            // code that reads controls cleared below.
            if (loWebSrv1 != null)
            {
                loWebSrv1.Abort();
                loWebSrv1.getBrokergeDetailsCompleted -= new EventHandler<getBrokergeDetailsCompletedEventArgs>(loWebSrv1_getBrokergeDetailsCompleted);
                loWebSrv1.GetRolesDetailsCompleted -= new EventHandler<QueryDataProxy.GetRolesDetailsCompletedEventArgs>(loWebSrv1_GetRolesDetailsCompleted);
                loWebSrv1 = null;
            }
            if (loSrv != null)
            {
                loSrv.Abort();
                loSrv.getAccruedrealizedCompleted -= new EventHandler<getAccruedrealizedCompletedEventArgs>(loSrv_getAccruedrealizedCompleted);
                loSrv = null;
            }

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }

            // Releases the combo event hooks before the controls are dropped.
            cboExchange.SelectedIndexChanged -= new RoutedEventHandler(cboExchange_SelectedIndexChanged);
            cboExchange.KeyDown -= new System.Windows.Input.KeyEventHandler(cboExchange_KeyDown);
            cboBooktype.KeyDown -= new System.Windows.Input.KeyEventHandler(cboBooktype_KeyDown);
            p_Error = null;
            tcExchangecode = null;
            tcBooktypecode = null;
            tcDatacriteria = null;
            tcExchangeoperation = null;
            lcExchcode = null;
            _BookType = null;
            _ExchangMaster = null;
            FillAccuredBrok = null;
            mList = null;
            lcBookType = null;
            lstShortcutInfo = null;

            // Unbinds data before the control references are cleared.
            cboExchange.ItemsSource = null;
            cboBooktype.ItemsSource = null;
            grdAccuredBrok.ItemsSource = null;

            nchkEntireExchange = null;
            nchkEntireBooktype = null;

            // After this, any handler that reads these controls would throw, so nothing may run on
            // this instance once Dispose has been called.
            LayoutRoot = null;
            layoutTop = null;
            lytgExchange = null;
            lblExchange = null;
            cboExchange = null;
            lytBooktype = null;
            cboBooktype = null;
            ntxtSettlemetnfrom = null;
            ntxtSettlementto = null;
            lytDate = null;
            dtxtDateFrom = null;
            dtxtDateTo = null;
            lblShowOnlyDifference = null;
            nchkDifference = null;
            lyoutGrid = null;
            grdAccuredBrok = null;
            grvwAccuredBrok = null;
            Col1 = null;
            Col2 = null;
            Col3 = null;
            Col4 = null;
            Col5 = null;
            Col6 = null;
            Col7 = null;
            Col8 = null;
            Col9 = null;
            Col10 = null;
            Col11 = null;
            Col12 = null;

            this.DataContext = null;
            this.Content = null;
        }

    }
}
