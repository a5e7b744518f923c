/*
 * Manages the client dashboard's tab forms, keeps the exchange, book-type and settlement controls
 * in step with each other, and handles the query proxy's completion callbacks. DisposeForm closes
 * a loaded screen by removing its tab, disposing the matching screen field and marking the form as
 * unloaded. Each proxy handler first unsubscribes itself, so one subscription serves one call.
 * Results pass through DeCompressor.ErrorHandle and DeCompressor.Execute before being bound to
 * controls. The selection-criteria handler fills the lookups from fixed positions in a container
 * list, stores the full book-type list used later by the exchange handler, and creates the finance
 * filter context on first load. Both date handlers pass trading dates to the SEBI MTF screen when
 * it is open.
 */
using System;
using System.Windows;
using System.Linq;
using DevExpress.Xpf.Editors;
using System.Windows.Input;
using System.Collections;
using Model;
using System.Collections.Generic;
using System.Xml.Serialization;
using AppControls;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using System.Windows.Controls;
using System.Globalization;
using System.Windows.Controls.Primitives;
using System.Windows.Interop;
using System.Diagnostics;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.LayoutControl;
using DevExpress.XtraReports;
using FenraTo.Common;
using Microsoft.VisualBasic;

namespace FenraTo.QuanevoData.ClientwiseDetails
{
    /// <summary>
    /// Interaction logic for DashBorad.xaml
    /// </summary>
    public partial class DashBorad : BaseControl
    {
        #region "Events"

        /// <summary>
        /// Form close Event that removes the loaded form item and dispose the form 
        /// </summary>
        /// <param name="vOptionName"></param>
        private void DisposeForm(string vOptionName)
        {
            DXTabItem luItem = null;
            // Nothing happens unless CheckFormAdded reports the form as loaded, so calling this
            // for a form that is not open changes no tab, field or collection entry.
            if (CheckFormAdded(vOptionName))
            {
                luItem = GetSelectedTabItem(vOptionName) as DXTabItem;
                if (luItem != null)
                {
                    // Content is cleared before the tab is removed, so the removed tab item no
                    // longer refers to the screen that is about to be disposed.
                    luItem.Content = null;
                    tbDashBrd.Items.Remove(luItem);
                    luItem = null;
                }
                // Most screens match both a spaced caption and a compact key, but some, such as
                // TodayTrd, Images, Notes, MISC and DigContract, match only one spelling. A name
                // not listed here still has its tab removed and its collection entry updated, but
                // no screen is disposed. Each case disposes the screen only if it is non-null and
                // then sets the field to null.
                switch (vOptionName)
                {
                    case "Financial Statement":
                    case "FinancialStatement":
                        if (_FinanceScreen != null) _FinanceScreen.Dispose();
                        _FinanceScreen = null;
                        break;
                    case "TodayTrd":
                        if (_TransactionsScreen != null) _TransactionsScreen.Dispose();
                        _TransactionsScreen = null;
                        break;
                    case "Client Information":
                    case "ClientInformation":
                        if (_ClientInfo != null) _ClientInfo.Dispose();
                        _ClientInfo = null;
                        break;
                    case "Ultimate Delivery":
                    case "UltimateDelivery":
                        if (_UltimateDeliveryStatus != null) _UltimateDeliveryStatus.Dispose();
                        _UltimateDeliveryStatus = null;
                        break;
                    case "Beneficiary Holding":
                    case "BeneficiaryHolding":
                        if (_BeneficiaryHolding != null) _BeneficiaryHolding.Dispose();
                        _BeneficiaryHolding = null;
                        break;
                    case "Brokerage Details":
                    case "BrokerageDetails":
                        if (_BrokerageDet != null)
                            _BrokerageDet.Dispose();
                        _BrokerageDet = null;
                        break;
                    case "Risk Details":
                    case "RiskDetails":
                        if (_MarRiskMonitordashboard != null) _MarRiskMonitordashboard.Dispose();
                        _MarRiskMonitordashboard = null;
                        break;
                    case "Global Report Cash":
                    case "GlobalReportCash":
                        if (_CashSegCumulative != null) _CashSegCumulative.Dispose();
                        _CashSegCumulative = null;
                        break;
                    case "Global Report Derivative":
                    case "GlobalReportDerivative":
                        if (_DerivSegCumulative != null) _DerivSegCumulative.Dispose();
                        _DerivSegCumulative = null;
                        break;
                    case "Images":
                        if (_DashBoardImages != null) _DashBoardImages.Dispose();
                        _DashBoardImages = null;
                        break;
                    case "Notes":
                        if (_DashBoardNotes != null) _DashBoardNotes.Dispose();
                        _DashBoardNotes = null;
                        break;
                    case "Margin Details":
                    case "MarginDetails":
                        if (_Margindetails != null) _Margindetails.Dispose();
                        _Margindetails = null;
                        break;
                    case "SEBI MTF Position":
                    case "SEBIMTFPosition":
                        if (_SEBIMtfRpt != null) _SEBIMtfRpt.Dispose();
                        _SEBIMtfRpt = null;
                        break;
                    case "NSDL Holding":
                    case "NSDLHolding":
                        if (_NSDLHolding != null) _NSDLHolding.Dispose();
                        _NSDLHolding = null;
                        break;
                    case "NSDL Statement":
                    case "NSDLStatement":
                        if (_NSDLTransaction != null) _NSDLTransaction.Dispose();
                        _NSDLTransaction = null;
                        break;
                    case "NSDL Ledger":
                    case "NSDLLedger":
                        if (_NSDLLedger != null) _NSDLLedger.Dispose();
                        _NSDLLedger = null;
                        break;
                    case "NSDL Instruction":
                    case "NSDLInstruction":
                        if (_NSDLInstruction != null) _NSDLInstruction.Dispose();
                        _NSDLInstruction = null;
                        break;
                    case "NSDL Client Info":
                    case "NSDLClientInfo":
                        if (_NSDLClientInfo != null) _NSDLClientInfo.Dispose();
                        _NSDLClientInfo = null;
                        break;

                    case "CDSL Holding":
                    case "CDSLHolding":
                        if (_CDSLHolding != null) _CDSLHolding.Dispose();
                        _CDSLHolding = null;
                        break;
                    case "CDSL Statement":
                    case "CDSLStatement":
                        if (_CDSLTransaction != null) _CDSLTransaction.Dispose();
                        _CDSLTransaction = null;
                        break;
                    case "CDSL Ledger":
                    case "CDSLLedger":
                        if (_CDSLLedger != null) _CDSLLedger.Dispose();
                        _CDSLLedger = null;
                        break;
                    case "CDSL Instruction":
                    case "CDSLInstruction":
                        if (_CDSLInstruction != null) _CDSLInstruction.Dispose();
                        _CDSLInstruction = null;
                        break;
                    case "MISC":
                        if (_MiscDetails != null) _MiscDetails.Dispose();
                        _MiscDetails = null;
                        break;
                    case "CashDerivativesFinance":
                        if (_CashDerFinPortfolio != null) _CashDerFinPortfolio.Dispose();
                        _CashDerFinPortfolio = null;
                        break;
                    case "CDSLClientInfo":
                        if (_CDSLClientInfo != null) _CDSLClientInfo.Dispose();
                        _CDSLClientInfo = null;
                        break;

                    case "AgeingCheqPay":
                        if (_DrCrAgeing != null) _DrCrAgeing.Dispose();
                        _DrCrAgeing = null;
                        break;
                    case "NBFCFunding":
                        if (_NBFCFund != null) _NBFCFund.Dispose();
                        _NBFCFund = null;
                        break;
                    case "LiveRakshak":
                        if (_ClientSnapShot != null) _ClientSnapShot.Dispose();
                        _ClientSnapShot = null;
                        break;
                    case "CCMClInfo":
                        if (_CCMClientInfo != null) _CCMClientInfo.Dispose();
                        _CCMClientInfo = null;
                        break;
                    case "DigContract":
                        if (_DashDigitalContract != null) _DashDigitalContract.Dispose();
                        _DashDigitalContract = null;
                        break;
                    
                }
                // Runs only after the tab and the screen are released. The false flag marks the
                // form as no longer loaded.
                UpdateFormColleciton(vOptionName, false);
            }
        }

        /// <summary>
        /// This event isall only after the exchange is selected.
        /// so that the book type combo box gets populated according to
        /// the list of segment account matching with the exchange.
        /// then book type is binded to it.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void cbcExchange_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Any failure is shown to the user through MessageHelper and is not rethrown to the
            // control raising the event.
            try
            {
                // Does nothing until _BookType has been filled by the selection-criteria handler.
                // That handler also sets the exchange ItemsSource before it fills _BookType.
                if (_BookType != null)
                {
                    // Hands the exchange combo, the book-type combo and the full book-type list to
                    // DataSelection, so the book-type choices follow the current exchange
                    // selection.
                    DataSelection.cbcExchangeSelectedValue(cbcExchange, cbcBookType, _BookType);
                    if (cbcExchange.ItemsSource != null)
                    {
                        if (cbcExchange.IsEnabled == true)
                        {
                            // The cast expects ItemsSource to be an IList<getExchangemaster>. The
                            // selection-criteria handler binds a List<getExchangemaster> to this
                            // combo.
                            int ExchCount = (cbcExchange.ItemsSource as IList<getExchangemaster>).Count;

                            // Example: with three exchanges loaded and all three selected, the
                            // whole exchange is chosen, so the book-type combo and both settlement
                            // spinners are disabled. With two of the three selected, every book
                            // type is selected and those controls are enabled again.
                            if (ExchCount == cbcExchange.SelectedItems.Count)
                            {
                                cbcBookType.IsEnabled = false;
                                spnSettlement.IsEnabled = false;
                                spnSettleTo.IsEnabled = false;
                            }
                            else
                            {
                                cbcBookType.SelectAllItems();
                                cbcBookType.IsEnabled = true;
                                cbcBookType.ValidateOnTextInput = true;
                                spnSettlement.IsEnabled = true;
                                spnSettleTo.IsEnabled = true;
                            }

                        }

                    }
                }
            }
            catch (Exception _Ex)
            {
                MessageHelper.Show(_Ex.Message);
            }
        }

        private void cbcBookType_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Returns early if the exchanges have not been loaded yet.
            if (cbcExchange.ItemsSource == null)
                return;
            int ExchCount = (cbcExchange.ItemsSource as IList<getExchangemaster>).Count;
            // Warns that every exchange is selected, which is the case where the book-type and
            // settlement controls are disabled.
            if (ExchCount == cbcExchange.SelectedItems.Count)
            {
                MessageHelper.Show("You have selected Entire Exchange");
            }
        }


        private void cbcBookType_KeyDown(object sender, KeyEventArgs e)
        {
            // The space key toggles the book-type popup.
            if (e.Key == Key.Space)
            {
                int ExchCount = (cbcExchange.ItemsSource as IList<getExchangemaster>).Count;
                // The popup closes and typing is turned off when it is already open and read-only,
                // or when every exchange is selected. Otherwise the popup opens.
                if ((cbcBookType.IsPopupOpen && cbcBookType.IsReadOnly) || ExchCount == cbcExchange.SelectedItems.Count)
                {
                    cbcBookType.ClosePopup();
                    cbcBookType.IsTextEditable = false;
                }
                else
                {
                    cbcBookType.ShowPopup();
                }
            }
        }

        private void chkpickup_Checked(object sender, RoutedEventArgs e)
        {
            // Applies only to option types other than the four listed here.
            if (OptionType != "Cglobal229" && OptionType != "GlobalRepo184" && OptionType != "Scgcade276" && OptionType != "SubBrokerW431")
            {
                // Example: if either pickup box is unchecked, market history is set to 1 and the
                // market-date label is enabled. If both boxes are checked, the first test fails
                // and the second sets it to 0 and disables the market-date picker.
                if (chkPkpLtp.IsChecked == false || chkPortfoliopickup.IsChecked == false)
                {
                    tnMarkethistory = 1;
                    lblMktDate.IsEnabled = true;
                }
                else if (chkPkpLtp.IsChecked == true || chkPortfoliopickup.IsChecked == true)
                {
                    tnMarkethistory = 0;
                    dtpMarketDt.IsEnabled = false;
                }
            }
        }

        /// <summary>
        /// A space-key handler shared by DevExpress combo and lookup editors. It checks the
        /// sender's type to decide which popup API to call.
        /// </summary>
        private void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            Control control = (Control)sender;
            if (e.Key == Key.Space && control != null)
            {
                if (control is ComboBoxEdit)
                {
                    ComboBoxEdit _Combo = (ComboBoxEdit)control;
                    // The popup closes only when it is open and the editor is read-only. In every
                    // other case, including an open editable editor, ShowPopup is called.
                    if (_Combo.IsPopupOpen == true && _Combo.IsReadOnly == true)
                        _Combo.ClosePopup();
                    else
                        _Combo.ShowPopup();
                }
                else if (control is LookUpEditBase)
                {
                    LookUpEditBase lookupCombo = (LookUpEditBase)control;
                    if (lookupCombo.IsPopupOpen == true && lookupCombo.IsReadOnly == true)
                        lookupCombo.ClosePopup();
                    else
                        lookupCombo.ShowPopup();
                }
            }
        }

        /// <summary>
        /// Unlike the shared handler, this toggles IsPopupOpen directly and ignores the read-only
        /// state.
        /// </summary>
        private void cbcCostCalc_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
                if (cbcCostCalc.IsPopupOpen == true)
                    cbcCostCalc.IsPopupOpen = false;
                else
                    cbcCostCalc.IsPopupOpen = true;
        }
        #endregion

        #region "Quanevo Proxy Events"

        private void _QuanevoProxy_getDateCriteriaCompleted(object sender, QueryDataProxy.getDateCriteriaCompletedEventArgs e)
        {
            // The handler unsubscribes before processing, so it runs once for each subscription
            // even if processing throws.
            _QuanevoProxy.getDateCriteriaCompleted -= new EventHandler<QueryDataProxy.getDateCriteriaCompletedEventArgs>(_QuanevoProxy_getDateCriteriaCompleted);
            // Both checks must succeed. Execute writes the decoded list into the loDates field,
            // which the selection-criteria handler also fills.
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute<List<tblDates>>(e.Result, out loDates, false, string.Empty, string.Empty))
            {
                // The server sends dates as dd/MM/yyyy text, parsed with the en-GB culture.
                // ParseExact throws FormatException for any other layout.
                dtxtCashPayindate.EditValue = System.DateTime.ParseExact(loDates[0].CASHPAYINDATE, "dd/MM/yyyy", new CultureInfo("en-GB"));
                dtxtFOPayindate.EditValue = System.DateTime.ParseExact(loDates[0].FOPAYINDATE, "dd/MM/yyyy", new CultureInfo("en-GB"));
                // Runs only while the SEBI MTF screen exists. It takes the cash pay-in date as the
                // finance date, uses LastTrdDate for both the market and VaR dates, and uses
                // Last2TrdDate for the fund stock date.
                if (_SEBIMtfRpt != null)
                {
                    _SEBIMtfRpt.tdFinancedate = dtxtCashPayindate.DateTime;
                    _SEBIMtfRpt.tdMarketdate = _SEBIMtfRpt.tdVardate = System.DateTime.ParseExact(loDates[0].LastTrdDate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                    _SEBIMtfRpt.tdFundStkdate = System.DateTime.ParseExact(loDates[0].Last2TrdDate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                }
            }
        }

        private void _QuanevoProxy_GetDashBoradClientListTableCompleted(object sender, QueryDataProxy.GetDashBoradClientListTableCompletedEventArgs e)
        {
            _QuanevoProxy.GetDashBoradClientListTableCompleted -= new EventHandler<QueryDataProxy.GetDashBoradClientListTableCompletedEventArgs>(_QuanevoProxy_GetDashBoradClientListTableCompleted);
            // Loading is cleared before the result is checked, so the busy state ends on success,
            // on empty results and on errors alike.
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute<List<getClientlisttable>>(e.Result, out _ClientList, false, string.Empty, string.Empty))
            {
                if (_ClientList != null && _ClientList.Count > 0)
                {
                    lkpClientCode.ItemsSource = _ClientList;
                    // With an empty UserState, the lookup replaces the text box. A "Search" call
                    // keeps whichever control is currently shown.
                    if (string.IsNullOrWhiteSpace(Convert.ToString(e.UserState)))
                    {
                        txtAccCode.Visibility = Visibility.Collapsed;
                        lkpClientCode.Visibility = Visibility.Visible;
                    }
                    // Setting -1 before 0 makes the selection change even when index 0 was already
                    // selected.
                    lkpClientCode.SelectedIndex = -1;
                    lkpClientCode.SelectedIndex = 0;
                    // Fills the account name from the FIBSACCT of the newly selected first client.
                    txtAccName.Text = (lkpClientCode.SelectedItem as getClientlisttable).FIBSACCT;
                    // The record navigator counts every returned client.
                    navCrud.TotalCount = _ClientList.Count;
                    cboFirmNumber.Focus();
                    // The NSDL layout group is shown and NSDL parameters are requested with true.
                    // The CDSL request below uses false and runs independently, so both requests
                    // go out when both are enabled.
                    if (IsEnableNSDL)
                    {
                        lytGrp22.Visibility = Visibility.Visible;
                        GetNSDLParam(true);
                    }
                    else
                        lytGrp22.Visibility = Visibility.Collapsed;

                    if (IsEnableCDSL)
                        GetNSDLParam(false);

                }
                else
                {
                    // Only a "Search" call reports a missing client. Other callers get no message
                    // for an empty list or for a failed call.
                    if (System.Convert.ToString(e.UserState) == "Search")
                        MessageHelper.Show("Details does not exists for entered Client.", "Message", lkpClientCode);
                }
            }
            else
            {
                if (System.Convert.ToString(e.UserState) == "Search")
                    MessageHelper.Show("Details does not exists for entered Client.", "Message", lkpClientCode);
            }
        }


        /// <summary>
        /// Criteria Filter Data.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void _QuanevoProxy_GetDashBoardSelectionCriteriaCompleted(object sender, QueryDataProxy.GetDashBoardSelectionCriteriaCompletedEventArgs e)
        {
            // The busy state and the main tab indicator are updated before the result is examined,
            // so they change even if decoding fails.
            IsLoading = false;
            UpdateCommonTabIndicator(DashBoardForms.DashBoradMain, PageStatus.DataRetrived);
            _QuanevoProxy.GetDashBoardSelectionCriteriaCompleted -= new EventHandler<QueryDataProxy.GetDashBoardSelectionCriteriaCompletedEventArgs>(_QuanevoProxy_GetDashBoardSelectionCriteriaCompleted);

            try
            {
                IsLoading = false;
                List<ListContainer> lContainerList = null;
                List<getExchangemaster> _getExchangemaster = new List<getExchangemaster>();
                List<ProductMaster> _productMasterList = new List<ProductMaster>();
                List<GroupMaster> _grpMasterList = new List<GroupMaster>();
                List<FinancialSegments> _financialSegmentsList = new FinancialSegmentsList();
                List<AllCompanies> _AllCompaniesList = new List<AllCompanies>();
                List<AllCompanies> _TerminalAssignList = new List<AllCompanies>();

                // The container list is read by fixed positions: 1 holds products, 2 exchanges, 3
                // groups, 6 all companies, 7 terminal assignments, 11 book types and 15 dates. The
                // server must keep this order.
                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute<List<ListContainer>>(e.Result, out lContainerList, false, string.Empty, string.Empty))
                {
                    _productMasterList = DeCompressor.Execute<List<ProductMaster>>(lContainerList[1].ListItem, string.Empty);
                    cboFinProduct.DisplayMember = "CPRODUCTDESCRIPTION";
                    cboFinProduct.ValueMember = "NPRODUCTCODE";
                    if (_productMasterList != null && _productMasterList.Count > 0)
                    {
                        // Products are sorted by code and the first is selected. Its code later
                        // becomes the filter context's ProductCode.
                        cboFinProduct.ItemsSource = _productMasterList.OrderBy(p => p.NPRODUCTCODE).ToList();
                        cboFinProduct.SelectedIndex = 0;
                    }
                    _getExchangemaster = DeCompressor.Execute<List<getExchangemaster>>(lContainerList[2].ListItem, string.Empty);
                    cboFinExchange.ItemsSource = _getExchangemaster;

                    // One exchange list is bound to three combos. This combo selects all its items
                    // regardless of whether any were returned.
                    ccboExchange.ItemsSource = _getExchangemaster;
                    ccboExchange.DisplayMember = "CODE";
                    ccboExchange.ValueMember = "CODE";
                    ccboExchange.SelectAllItems();

                    cbcExchange.ItemsSource = _getExchangemaster;
                    cbcExchange.DisplayMember = "CODE";
                    cbcExchange.ValueMember = "CODE";
                    if (_getExchangemaster != null && _getExchangemaster.Count > 0)
                    {
                        cboFinExchange.SelectAllItems();
                        cbcExchange.SelectAllItems();

                    }
                    // The full book-type list is kept in _BookType, which
                    // cbcExchange_SelectedIndexChanged requires before it does anything.
                    _BookType = DeCompressor.Execute<List<Booktype>>(lContainerList[11].ListItem, string.Empty);
                    List<Booktype> libookType = new List<Booktype>();
                    // For each selected exchange, the book-type container is decoded again and
                    // that exchange's entries are collected.
                    foreach (var item in cbcExchange.SelectedItems)
                    {
                        var cbcExchSelectedItem = (getExchangemaster)item;
                        libookType.AddRange(DeCompressor.Execute<List<Booktype>>(lContainerList[11].ListItem, string.Empty).Where(p => p.Exchange == cbcExchSelectedItem.CODE).ToList().Distinct());
                    }
                    // Book types are grouped by name, keeping the first entry of each, then
                    // sorted. Example: if exchanges A and B both offer book type X, the combo
                    // shows X once.
                    List<Booktype> lilstbooktype = libookType.GroupBy(p => p.BookType).Select(g => g.First()).OrderBy(s => s.BookType).ToList();
                    cbcBookType.ItemsSource = lilstbooktype;
                    cbcBookType.DisplayMember = "BookType";
                    cbcBookType.ValueMember = "BookType";
                    cbcBookType.SelectAllItems();

                    _grpMasterList = DeCompressor.Execute<List<GroupMaster>>(lContainerList[3].ListItem, string.Empty);
                    cboFinGroup.ItemsSource = _grpMasterList;
                    if (_grpMasterList.Count > 0)
                        cboFinGroup.SelectedIndex = 0;

                    _AllCompaniesList = DeCompressor.Execute<List<AllCompanies>>(lContainerList[6].ListItem, string.Empty);
                    _TerminalAssignList = DeCompressor.Execute<List<AllCompanies>>(lContainerList[7].ListItem, string.Empty);

                    // The segment list comes from a newly built FinancialSegmentsList, not from
                    // the server result, so its items depend only on that type.
                    cboFinSegment.ItemsSource = _financialSegmentsList;
                    if (_financialSegmentsList.Count > 0)
                        cboFinSegment.SelectedIndex = 0;

                    cboFirmNumber.ItemsSource = _TerminalAssignList;
                    if (_TerminalAssignList.Count > 0)
                    {
                        // Preselects the firm whose Firmnumber matches the current company's firm
                        // number.
                        var company = _TerminalAssignList.Where(p => p.Firmnumber.Equals(CurrentCompany.Firmnumber)).ToList();
                        cboFirmNumber.SelectedItem = company[0];

                    }

                    // Here making logic for getting Date for filtering
                    if (_FinancialDataContext == null)
                    {
                        // The filter context is built only on first load, with entire branch and
                        // exchange selected, all segments, sorting by FIBSACCT and dates from the
                        // company's financial-year start and end text. Later loads keep the
                        // existing context.
                        _FinancialDataContext = new FinanceFilterCriteria
                        {
                            EntireBranch = 1,
                            EntireExchange = 1,
                            GroupSelection = 0,
                            ProductSelection = 0,
                            SegmentName = "All Segment",
                            OperationName = string.Empty,
                            QueryFilterCriteria = 1,
                            Criteria = string.Empty,
                            StartCode = string.Empty,
                            EndCode = string.Empty,
                            SortingBy = "FIBSACCT",
                            StartDate = System.DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new CultureInfo("en-GB")),
                            EndDate = System.DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"))
                        };

                        _FinancialDataContext.StartDate = System.DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                        _FinancialDataContext.EndDate = System.DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                    }
                    // ProductCode is refreshed on every load from the product selected above, even
                    // when the context already existed.
                    _FinancialDataContext.ProductCode = (cboFinProduct.SelectedItem as ProductMaster).NPRODUCTCODE;

                    // Dates come from container 15. The pay-in fields are set only when at least
                    // one date row is returned.
                    loDates = DeCompressor.Execute<List<tblDates>>(lContainerList[15].ListItem, string.Empty);
                    if (loDates != null && loDates.Count > 0)
                    {
                        dtxtCashPayindate.EditValue = System.DateTime.ParseExact(loDates[0].CASHPAYINDATE, "dd/MM/yyyy", new CultureInfo("en-GB"));
                        dtxtFOPayindate.EditValue = System.DateTime.ParseExact(loDates[0].FOPAYINDATE, "dd/MM/yyyy", new CultureInfo("en-GB"));
                    }
                    // Passes the same dates to the SEBI MTF screen as the date-criteria handler
                    // does, using the first date row.
                    if (_SEBIMtfRpt != null)
                    {
                        _SEBIMtfRpt.tdFinancedate = dtxtCashPayindate.DateTime;
                        _SEBIMtfRpt.tdMarketdate = _SEBIMtfRpt.tdVardate = System.DateTime.ParseExact(loDates[0].LastTrdDate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                        _SEBIMtfRpt.tdFundStkdate = System.DateTime.ParseExact(loDates[0].Last2TrdDate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                    }
                }
            }
            catch (Exception ex)
            {
                // Any exception clears the busy state and is shown with its stack trace in a
                // standard message box.
                IsLoading = false;
                MessageBox.Show(ex.Message + Environment.NewLine + ex.StackTrace);
            }
        }
        #endregion
    }

}
