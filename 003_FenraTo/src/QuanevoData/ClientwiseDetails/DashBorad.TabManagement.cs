/*
 * Builds the client dashboard's tabs and tracks which forms are open. Each creator method builds a
 * page control, points that page type's static UpdateTabIndicator callback at
 * UpdateCommonTabIndicator where it has one, and passes the page to GenerateTabItem.
 * GenerateTabItem wraps the page in a DXTabItem named "tb" plus the tab name, or fills one of the
 * fixed Client Information and Financial Statement tabs. It gives the tab a MyTabSignal held in a
 * per-form field and marks the form as added. Pages then report their status through
 * UpdateCommonTabIndicator, which updates the matching signal. AddRemoveTabControl reads the
 * AccountNumber "Y"/"N" flag and the tab names before it adds or disposes a page.
 */
using AppControls;
using DevExpress.Xpf.Grid;
using TalteTra;
using FenraTo.MainReports;
using FenraTo.QuanevoData;
using FenraTo.QuanevoData.ClientwiseDetails.DashBoard;
using FenraTo.QuanevoData.ClientwiseDetails.GlobalReports;
using FenraTo.QuanevoData.ClientwiseDetails.NotionalProfitLoss;
using FenraTo.QuanevoData.ClientwiseDetails.Transactions;
using FenraTo.Rakshak;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using Xceed.Wpf.Toolkit;
using System.Windows.Interactivity;
using System.Windows.Data;
using DevExpress.Xpf.Printing;
using Microsoft.Win32;
using System.ServiceModel;
using DevExpress.Xpf.Grid.TreeList;
using System.Windows.Controls;
using System.Collections.ObjectModel;

namespace FenraTo.QuanevoData.ClientwiseDetails
{
    /// <summary>
    /// Interaction logic for DashBorad.xaml
    /// </summary>
    public partial class DashBorad : AppControls.BaseControl
    {
        #region CDSL
        /// <summary>
        /// Builds the CDSL statement page only when IsEnableCDSL is set. When it is not set,
        /// nothing is created and neither the tab strip nor the form collection changes. Before the
        /// page goes into its tab, its bottom grid group is made visible and capped at 300
        /// device-independent units high.
        /// </summary>
        void CreatCDSLStatement(string vTabName)
        {
            if (IsEnableCDSL)
            {
                _CDSLTransaction = new DashBoard.DashBoardScreen(DashBoardForms.CDSLDashBoardTransaction);
                _CDSLTransaction.lytGrpGridBottom.Visibility = Visibility.Visible;
                _CDSLTransaction.lytGrpGridBottom.MaxHeight = 300;
                // A new parameter object replaces any earlier one each time this page is created,
                // so the page starts with default parameters.
                _CDSLTransactionParam = new modDashBoardDPParam();
                GenerateTabItem(DashBoardForms.CDSLDashBoardTransaction, "CDSL Statement", _CDSLTransaction, vTabName);
            }
        }
        /// <summary>
        /// Same gate as the statement page: the CDSL ledger page and its parameter object are
        /// created only when IsEnableCDSL is set.
        /// </summary>
        void CreatCDSLLedger(string vTabName)
        {
            if (IsEnableCDSL)
            {
                _CDSLLedger = new DashBoard.DashBoardScreen(DashBoardForms.CDSLDashBoardFinancial);
                _CDSLLedgerParam = new modDashBoardDPParam();
                GenerateTabItem(DashBoardForms.CDSLDashBoardFinancial, "CDSL Ledger", _CDSLLedger, vTabName);
            }
        }
        /// <summary>
        /// CDSL instruction page, created only when IsEnableCDSL is set. FillInstructionType(true)
        /// runs after the page exists and before its tab is built.
        /// </summary>
        void CreatCDSLInstruction(string vTabName)
        {
            if (IsEnableCDSL)
            {
                _CDSLInstruction = new DashBoard.DashBoardScreen(DashBoardForms.CDSLDashBoardInstruction);
                _CDSLInstructionParam = new modDashBoardDPParam();
                FillInstructionType(true);
                GenerateTabItem(DashBoardForms.CDSLDashBoardInstruction, "CDSL Instruction", _CDSLInstruction, vTabName);
            }
        }
        void CreatCDSLClientInfo(string vTabName)
        {
            if (IsEnableCDSL)
            {
                // The CDSL layout group is shown on this client-info page. The same
                // DashBoardClientInfo type is used with a different DashBoardForms value for the
                // NSDL page.
                _CDSLClientInfo = new DashBoard.DashBoardClientInfo(DashBoardForms.CDSLDashBoardClientInfo);
                _CDSLClientInfo.lytGrpCDSL.Visibility = Visibility.Visible;
                // UpdateTabIndicator is set through the type name, so it is static. Every
                // DashBoardClientInfo instance then reports through this dashboard's handler, and
                // the last assignment wins.
                DashBoardClientInfo.UpdateTabIndicator = UpdateCommonTabIndicator;
                _CDSLClientInfoParam = new modDashBoardDPParam();
                GenerateTabItem(DashBoardForms.CDSLDashBoardClientInfo, "CDSL Client Info", _CDSLClientInfo, vTabName);
            }
        }
        #endregion

        /// <summary>
        /// Unlike the CDSL creators, this one has no enable flag and always builds a new page. Any
        /// page held earlier in _DrCrAgeing is replaced.
        /// </summary>
        void CreatAgeingCheqPay(string vTabName)
        {
            _DrCrAgeing = new DrCrAgeing();
            DrCrAgeing.UpdateTabIndicator = UpdateCommonTabIndicator;
            // Column generation runs before the page is placed in its tab.
            _DrCrAgeing.GridColumGenerator();
            GenerateTabItem(DashBoardForms.AgeingChequePaymentRequest, "Ageing + Cheque Bounce + Payment request", _DrCrAgeing, vTabName);
        }

        void CreatNBFCFunding(string vTabName)
        {
            _NBFCFund = new NBFCFund();
            NBFCFund.UpdateTabIndicator = UpdateCommonTabIndicator;
            _NBFCFund.GridColumGenerator();
            GenerateTabItem(DashBoardForms.NBFCFunding, "NBFC Funding", _NBFCFund, vTabName);
        }
        void CreatTodayTrd(string vTabName)
        {
            // The transactions page's layoutGroup1 is collapsed when it is shown as the Today
            // Trades tab.
            _TransactionsScreen = new TransactionsScreen("brClientWise203");
            TransactionsScreen.UpdateTabIndicator = UpdateCommonTabIndicator;
            _TransactionsScreen.layoutGroup1.Visibility = Visibility.Collapsed;
            GenerateTabItem(DashBoardForms.TodayTrade, "Today Trades", _TransactionsScreen, vTabName);
        }
        void CreatDigCont(string vTabName)
        {
            _DashDigitalContract = new DashDigitalContract();
            DashDigitalContract.UpdateTabIndicator = UpdateCommonTabIndicator;
            GenerateTabItem(DashBoardForms.DigitalContract, "Digital Contract", _DashDigitalContract, vTabName);
        }
        void CreatLiveRakshak(string vTabName)
        {
            // The snapshot page is built with true, and its tab reports status as LiveRakshak.
            _ClientSnapShot = new ClientSnapShot(true);
            ClientSnapShot.UpdateTabIndicator = UpdateCommonTabIndicator;
            GenerateTabItem(DashBoardForms.LiveRakshak, "Live Rakshak", _ClientSnapShot, vTabName);
        }
        void CreatCCMClInfo(string vTabName)
        {
            // Built only when IsEnableCCM is set; otherwise no tab or form flag changes.
            if (IsEnableCCM)
            {
                _CCMClientInfo = new ClientInformation();
                ClientInformation.UpdateTabIndicator = UpdateCommonTabIndicator;
                GenerateTabItem(DashBoardForms.CCMClientInformation, "CCM Client Information", _CCMClientInfo, vTabName);
            }
        }

        void CreatCashDerivativesFinance(string vTabName)
        {
            _CashDerFinPortfolio = new FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.CashDerFinPortfolio(true);
            // A chained assignment: each assignment returns its value, so the account group and
            // all four default tabs end up Collapsed.
            _CashDerFinPortfolio.layAccDetails.Visibility = _CashDerFinPortfolio.tabDefault4.Visibility = _CashDerFinPortfolio.tabDefault5.Visibility = _CashDerFinPortfolio.tabDefault6.Visibility = _CashDerFinPortfolio.tabDefault7.Visibility = Visibility.Collapsed;

            // The column is looked up in the grid by its field name, so the name must match a
            // column defined on gridsectorholding.
            _CashDerFinPortfolio.gridsectorholding.Columns["CCLIENTCODE"].Visible = false;
            CashDerFinPortfolio.UpdateTabIndicator = UpdateCommonTabIndicator;
            GenerateTabItem(DashBoardForms.CashDerFinPortfolio, "Portfolio %", _CashDerFinPortfolio, vTabName);
        }
        void CreatMISC(string vTabName)
        {
            // The only creator that reuses an existing page. The MISC control is built once and
            // handed to GenerateTabItem again on later calls, while the others build a fresh page
            // every time.
            if (_MiscDetails == null)
                _MiscDetails = new DashBoardMISC();
            DashBoardMISC.UpdateTabIndicator = UpdateCommonTabIndicator;
            GenerateTabItem(DashBoardForms.MISC, "MISC", _MiscDetails, vTabName);
        }

        /// <summary>
        /// Records whether a form is open by setting the AccountNumber field of its ComboBoxData
        /// entry to "Y" or "N", and keeps the cboSelectOption selection in step. A blank name, or
        /// one with no entry whose VCODE matches, changes nothing. Only the first match is used.
        /// </summary>
        void UpdateFormColleciton(string vFormName, bool IsFormAdded)
        {
            if (!string.IsNullOrWhiteSpace(vFormName))
            {
                ComboBoxData vData = _DashBoardFormCollection.Where(x => x.VCODE == vFormName).FirstOrDefault();
                if (vData != null)
                {
                    if (IsFormAdded)
                    {
                        vData.AccountNumber = "Y";
                        if (cboSelectOption != null)
                            cboSelectOption.SelectedItems.Add(vData);
                    }
                    else
                    {
                        // The three fixed forms are never unselected. On a remove they are added
                        // back to the selection and their AccountNumber flag is left as it was.
                        // This check is the only place both the CValueMember and CMSBank spellings
                        // are accepted.
                        if (vData.CValueMember == "SelectionCriteria" || vData.CMSBank == "Selection_Criteria" || vData.CValueMember == "FinancialStatement" || vData.CMSBank == "Financial_Statement"
                            || vData.CValueMember == "ClientInformation" || vData.CMSBank == "Client_Information")
                        {
                            if (cboSelectOption != null)
                                cboSelectOption.SelectedItems.Add(vData);
                        }
                        else
                        {
                            // Any other form is flagged "N" and removed from the selection.
                            // CheckFormAdded then reports it as closed.
                            vData.AccountNumber = "N";
                            if (cboSelectOption != null)
                                cboSelectOption.SelectedItems.Remove(vData);
                        }
                    }
                }
            }
        }
        /// <summary>
        /// True only when the collection has an entry for the name and its AccountNumber is "Y". A
        /// null or empty collection, an unknown name, or any flag other than "Y" gives false.
        /// </summary>
        bool CheckFormAdded(string vFormName)
        {
            bool vResult = false;
            if (_DashBoardFormCollection != null && _DashBoardFormCollection.Count > 0)
            {
                ComboBoxData vData = _DashBoardFormCollection.Where(x => x.VCODE == vFormName).FirstOrDefault();
                if (vData != null && vData.AccountNumber == "Y")
                    vResult = true;
            }
            return vResult;
        }
        /// <summary>
        /// Finds a tab by its Name, which GenerateTabItem sets to "tb" plus the tab name with
        /// spaces removed. For example, "NBFCFunding" matches "tbNBFCFunding". Each item in
        /// tbDashBrd must be a DXTabItem, since the cast throws otherwise.
        /// </summary>
        bool CheckTabAdded(string vFormName)
        {
            bool vResult = false;
            if (tbDashBrd != null)
            {
                var vItemCollc = tbDashBrd.Items;
                if (vItemCollc != null)
                {
                    foreach (var vItem in vItemCollc)
                    {
                        if (((DevExpress.Xpf.Core.DXTabItem)vItem).Name == "tb" + vFormName)
                        {
                            vResult = true;
                            break;
                        }
                    }
                }
            }
            return vResult;
        }
        /// <summary>
        /// Same scan as CheckTabAdded, but returns the first matching tab, or null when none
        /// matches or the tab control is null.
        /// </summary>
        DevExpress.Xpf.Core.DXTabItem GetSelectedTabItem(string vFormName)
        {
            DevExpress.Xpf.Core.DXTabItem vDXTabItem = null;
            if (tbDashBrd != null)
            {
                var vItemCollc = tbDashBrd.Items;
                if (vItemCollc != null)
                {
                    foreach (var vItem in vItemCollc)
                    {
                        if (((DevExpress.Xpf.Core.DXTabItem)vItem).Name == "tb" + vFormName)
                        {
                            vDXTabItem = ((DevExpress.Xpf.Core.DXTabItem)vItem);
                            break;
                        }
                    }
                }
            }
            return vDXTabItem;
        }

        /// <summary>
        /// Places a page on the dashboard and marks it added. For most forms it builds a new tab.
        /// The fixed SelectionCriteria, ClientInformation and FinancialStatement tabs already
        /// exist, so for those vItem stays null and only the fixed tab's DataContext and, for
        /// Client Information, its content are set. vFormType.ToString() must equal the form's
        /// VCODE for the final flag update to find it.
        /// </summary>
        void GenerateTabItem(DashBoardForms vFormType, string vHeader, AppControls.BaseControl vPage, string vTabName)
        {
            DevExpress.Xpf.Core.DXTabItem vItem = null;

            if (vFormType != DashBoardForms.SelectionCriteria && vFormType != DashBoardForms.ClientInformation && vFormType != DashBoardForms.FinancialStatement)
            {
                // Spaces are stripped before naming, so "CDSL Ledger" becomes "tbCDSLLedger".
                // vTabName must not be null on this path, because Replace would throw.
                vTabName = vTabName.Replace(" ", "");
                vItem = new DevExpress.Xpf.Core.DXTabItem { Name = "tb" + vTabName };
                // A Binding with no path binds Header to the tab's own DataContext. The switch
                // below sets that to a MyTabSignal, which the TabHeaderWithSign template then
                // renders as title and status.
                System.Windows.Data.Binding vBinding = new System.Windows.Data.Binding();
                vItem.SetBinding(DevExpress.Xpf.Core.DXTabItem.HeaderProperty, vBinding);
                vItem.HeaderTemplate = this.Resources["TabHeaderWithSign"] as DataTemplate;
                vItem.Content = vPage;
            }
            // Each case stores a new MyTabSignal, titled from vHeader and starting UnChecked, in
            // that form's own field. UpdateCommonTabIndicator later finds it there. Recreating a
            // tab replaces the earlier signal, and the old tab's header stays bound to the old
            // one. SelectionCriteria has no case, so for it only the flag update below runs.
            switch (vFormType)
            {
                // Client Information uses a fixed title and is the only fixed tab whose Content is
                // set here.
                case DashBoardForms.ClientInformation:
                    _Tab_Client_Information = new MyTabSignal { MyTitle = "Client Information", MyPageStatus = PageStatus.UnChecked };
                    this.tbClientInformation.DataContext = _Tab_Client_Information;
                    this.tbClientInformation.Content = vPage;
                    break;
                // For Financial Statement, vPage is not used. Only FinanceScreen's static callback
                // and the fixed tab's signal are set.
                case DashBoardForms.FinancialStatement:
                    FinanceScreen.UpdateTabIndicator = UpdateCommonTabIndicator;
                    _Tab_Financial_Statement = new MyTabSignal { MyTitle = "Financial Statement", MyPageStatus = PageStatus.UnChecked };
                    this.tbFinancialStatement.DataContext = _Tab_Financial_Statement;
                    break;
                // Several cases hook a page type's static UpdateTabIndicator here instead of in a
                // creator method. For example, BeneficiaryHolding hooks
                // NotionalProfitLossDerScreen.
                case DashBoardForms.UltimateDeliveryStatus:
                    FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.UltimateDeliveryStatus.UpdateTabIndicator = UpdateCommonTabIndicator;
                    _Tab_Ultimate_Delivery = new MyTabSignal { MyTitle = vHeader, MyPageStatus = PageStatus.UnChecked };
                    vItem.DataContext = _Tab_Ultimate_Delivery;
                    break;
                case DashBoardForms.BeneficiaryHolding:
                    NotionalProfitLoss.NotionalProfitLossDerScreen.UpdateTabIndicator = UpdateCommonTabIndicator;
                    _Tab_Beneficiary_Holding = new MyTabSignal { MyTitle = vHeader, MyPageStatus = PageStatus.UnChecked };
                    vItem.DataContext = _Tab_Beneficiary_Holding;
                    break;
                case DashBoardForms.BrokerageDetails:
                    _Tab_Brokerage_Details = new MyTabSignal { MyTitle = vHeader, MyPageStatus = PageStatus.UnChecked };
                    vItem.DataContext = _Tab_Brokerage_Details;
                    break;
                case DashBoardForms.NonImplement:
                    _Tab_Risk_Details = new MyTabSignal { MyTitle = vHeader, MyPageStatus = PageStatus.UnChecked };
                    vItem.DataContext = _Tab_Risk_Details;
                    break;
                case DashBoardForms.GlobalReportCash:
                    _Tab_Global_Report_Cash = new MyTabSignal { MyTitle = vHeader, MyPageStatus = PageStatus.UnChecked };
                    vItem.DataContext = _Tab_Global_Report_Cash;
                    break;
                case DashBoardForms.GlobalReportDerivatives:
                    _Tab_Global_Report_Derivative = new MyTabSignal { MyTitle = vHeader, MyPageStatus = PageStatus.UnChecked };
                    vItem.DataContext = _Tab_Global_Report_Derivative;
                    break;
                case DashBoardForms.Images:
                    FenraTo.QuanevoData.ClientwiseDetails.DashBoard.DashBoardImages.UpdateTabIndicator = UpdateCommonTabIndicator;
                    _Tab_Images = new MyTabSignal { MyTitle = vHeader, MyPageStatus = PageStatus.UnChecked };
                    vItem.DataContext = _Tab_Images;
                    break;
                case DashBoardForms.Notes:
                    FenraTo.QuanevoData.ClientwiseDetails.DashBoard.DashBoardNotes.UpdateTabIndicator = UpdateCommonTabIndicator;
                    _Tab_Notes = new MyTabSignal { MyTitle = vHeader, MyPageStatus = PageStatus.UnChecked };
                    vItem.DataContext = _Tab_Notes;
                    break;
                case DashBoardForms.MarginDetails:
                    _Tab_Margin_Details = new MyTabSignal { MyTitle = vHeader, MyPageStatus = PageStatus.UnChecked };
                    vItem.DataContext = _Tab_Margin_Details;
                    break;
                case DashBoardForms.SEBIMTFPosition:
                    _Tab_SEBI_MTF_Position = new MyTabSignal { MyTitle = vHeader, MyPageStatus = PageStatus.UnChecked };
                    vItem.DataContext = _Tab_SEBI_MTF_Position;
                    break;
                case DashBoardForms.MISC:
                    _Tab_MISC = new MyTabSignal { MyTitle = vHeader, MyPageStatus = PageStatus.UnChecked };
                    vItem.DataContext = _Tab_MISC;
                    break;
                case DashBoardForms.CashDerFinPortfolio:
                    _Tab_Cash_Derivatives_Finance_Portfolio = new MyTabSignal { MyTitle = vHeader, MyPageStatus = PageStatus.UnChecked };
                    vItem.DataContext = _Tab_Cash_Derivatives_Finance_Portfolio;
                    break;

                case DashBoardForms.DashBoardHolding:
                    _Tab_NSDL_Holding = new MyTabSignal { MyTitle = vHeader, MyPageStatus = PageStatus.UnChecked };
                    vItem.DataContext = _Tab_NSDL_Holding;
                    break;
                case DashBoardForms.DashBoardTransaction:
                    _Tab_NSDL_Transaction = new MyTabSignal { MyTitle = vHeader, MyPageStatus = PageStatus.UnChecked };
                    vItem.DataContext = _Tab_NSDL_Transaction;
                    break;
                case DashBoardForms.DashBoardInstruction:
                    _Tab_NSDL_Instruction = new MyTabSignal { MyTitle = vHeader, MyPageStatus = PageStatus.UnChecked };
                    vItem.DataContext = _Tab_NSDL_Instruction;
                    break;
                case DashBoardForms.DashBoardFinancial:
                    _Tab_NSDL_Ledger = new MyTabSignal { MyTitle = vHeader, MyPageStatus = PageStatus.UnChecked };
                    vItem.DataContext = _Tab_NSDL_Ledger;
                    break;
                case DashBoardForms.DashBoardClientInfo:
                    _Tab_NSDL_ClientInfo = new MyTabSignal { MyTitle = vHeader, MyPageStatus = PageStatus.UnChecked };
                    vItem.DataContext = _Tab_NSDL_ClientInfo;
                    break;

                case DashBoardForms.CDSLDashBoardHolding:
                    _Tab_CDSL_Holding = new MyTabSignal { MyTitle = vHeader, MyPageStatus = PageStatus.UnChecked };
                    vItem.DataContext = _Tab_CDSL_Holding;
                    break;
                case DashBoardForms.CDSLDashBoardTransaction:
                    _Tab_CDSL_Transaction = new MyTabSignal { MyTitle = vHeader, MyPageStatus = PageStatus.UnChecked };
                    vItem.DataContext = _Tab_CDSL_Transaction;
                    break;
                case DashBoardForms.CDSLDashBoardInstruction:
                    _Tab_CDSL_Instruction = new MyTabSignal { MyTitle = vHeader, MyPageStatus = PageStatus.UnChecked };
                    vItem.DataContext = _Tab_CDSL_Instruction;
                    break;
                case DashBoardForms.CDSLDashBoardFinancial:
                    _Tab_CDSL_Financial = new MyTabSignal { MyTitle = vHeader, MyPageStatus = PageStatus.UnChecked };
                    vItem.DataContext = _Tab_CDSL_Financial;
                    break;
                case DashBoardForms.CDSLDashBoardClientInfo:
                    _Tab_CDSL_ClientInfo = new MyTabSignal { MyTitle = vHeader, MyPageStatus = PageStatus.UnChecked };
                    vItem.DataContext = _Tab_CDSL_ClientInfo;
                    break;

                case DashBoardForms.AgeingChequePaymentRequest:
                    _Tab_Ageing_CheqPay = new MyTabSignal { MyTitle = vHeader, MyPageStatus = PageStatus.UnChecked };
                    vItem.DataContext = _Tab_Ageing_CheqPay;
                    break;
                case DashBoardForms.LiveRakshak:
                    _Tab_Live_Rakshak = new MyTabSignal { MyTitle = vHeader, MyPageStatus = PageStatus.UnChecked };
                    vItem.DataContext = _Tab_Live_Rakshak;
                    break;
                case DashBoardForms.NBFCFunding:
                    _Tab_NBFC_Funding = new MyTabSignal { MyTitle = vHeader, MyPageStatus = PageStatus.UnChecked };
                    vItem.DataContext = _Tab_NBFC_Funding;
                    break;
                case DashBoardForms.CCMClientInformation:
                    _Tab_CCM_ClInfo = new MyTabSignal { MyTitle = vHeader, MyPageStatus = PageStatus.UnChecked };
                    vItem.DataContext = _Tab_CCM_ClInfo;
                    break;
                case DashBoardForms.DigitalContract:
                    _Tab_Dig_Cont = new MyTabSignal { MyTitle = vHeader, MyPageStatus = PageStatus.UnChecked };
                    vItem.DataContext = _Tab_Dig_Cont;
                    break;
                case DashBoardForms.TodayTrade:
                    _Tab_Today_Trd = new MyTabSignal { MyTitle = vHeader, MyPageStatus = PageStatus.UnChecked };
                    vItem.DataContext = _Tab_Today_Trd;
                    break;                
            }
            // Only newly built tabs are added to the strip, because the fixed tabs are already in
            // it. A form type with no case here still gets a tab, but its DataContext is not set
            // by this method.
            if (vFormType != DashBoardForms.SelectionCriteria && vFormType != DashBoardForms.ClientInformation && vFormType != DashBoardForms.FinancialStatement)
                this.tbDashBrd.Items.Add(vItem);

            // Runs for every form, fixed ones included. It flags the entry "Y" and adds it to the
            // selection, so calling this twice for one form adds it to SelectedItems twice.
            UpdateFormColleciton(vFormType.ToString(), true);
        }

        /// <summary>
        /// Routes a page's reported status to that page's tab signal. The header is bound to this
        /// signal, so the new status shows on the tab.
        /// </summary>
        void UpdateCommonTabIndicator(DashBoardForms vFormType, PageStatus vPageStatus)
        {
            // Until the Selection Criteria signal exists, every report is ignored, including
            // reports for other forms.
            if (_Tab_Selection_Criteria == null)
                return;
            switch (vFormType)
            {
                case DashBoardForms.SelectionCriteria:
                    _Tab_Selection_Criteria.MyPageStatus = vPageStatus;
                    break;
                case DashBoardForms.ClientInformation:
                    // This case has no null check, unlike the cases below. _Tab_Client_Information
                    // has to be set before Client Information reports a status.
                    _Tab_Client_Information.MyPageStatus = vPageStatus;
                    break;
                case DashBoardForms.FinancialStatement:
                    // From here on, each signal is null-checked, so a status report from a form
                    // whose tab has not been built yet is ignored.
                    if (_Tab_Financial_Statement != null) _Tab_Financial_Statement.MyPageStatus = vPageStatus;
                    break;
                case DashBoardForms.UltimateDeliveryStatus:
                    if (_Tab_Ultimate_Delivery != null) _Tab_Ultimate_Delivery.MyPageStatus = vPageStatus;
                    break;
                case DashBoardForms.BeneficiaryHolding:
                    if (_Tab_Beneficiary_Holding != null) _Tab_Beneficiary_Holding.MyPageStatus = vPageStatus;
                    break;
                case DashBoardForms.BrokerageDetails:
                    if (_Tab_Brokerage_Details != null) _Tab_Brokerage_Details.MyPageStatus = vPageStatus;
                    break;
                case DashBoardForms.NonImplement:
                    if (_Tab_Risk_Details != null) _Tab_Risk_Details.MyPageStatus = vPageStatus;
                    break;
                case DashBoardForms.GlobalReportCash:
                    if (_Tab_Global_Report_Cash != null) _Tab_Global_Report_Cash.MyPageStatus = vPageStatus;
                    break;
                case DashBoardForms.GlobalReportDerivatives:
                    if (_Tab_Global_Report_Derivative != null) _Tab_Global_Report_Derivative.MyPageStatus = vPageStatus;
                    break;
                case DashBoardForms.Images:
                    if (_Tab_Images != null) _Tab_Images.MyPageStatus = vPageStatus;
                    break;
                case DashBoardForms.Notes:
                    if (_Tab_Notes != null) _Tab_Notes.MyPageStatus = vPageStatus;
                    break;
                case DashBoardForms.MarginDetails:
                    if (_Tab_Margin_Details != null) _Tab_Margin_Details.MyPageStatus = vPageStatus;
                    break;
                case DashBoardForms.SEBIMTFPosition:
                    if (_Tab_SEBI_MTF_Position != null) _Tab_SEBI_MTF_Position.MyPageStatus = vPageStatus;
                    break;
                case DashBoardForms.MISC:
                    if (_Tab_MISC != null) _Tab_MISC.MyPageStatus = vPageStatus;
                    break;
                case DashBoardForms.CashDerFinPortfolio:
                    if (_Tab_Cash_Derivatives_Finance_Portfolio != null) _Tab_Cash_Derivatives_Finance_Portfolio.MyPageStatus = vPageStatus;
                    break;

                case DashBoardForms.DashBoardHolding:
                    if (_Tab_NSDL_Holding != null) _Tab_NSDL_Holding.MyPageStatus = vPageStatus;
                    break;
                case DashBoardForms.DashBoardTransaction:
                    if (_Tab_NSDL_Transaction != null) _Tab_NSDL_Transaction.MyPageStatus = vPageStatus;
                    break;
                case DashBoardForms.DashBoardInstruction:
                    if (_Tab_NSDL_Instruction != null) _Tab_NSDL_Instruction.MyPageStatus = vPageStatus;
                    break;
                case DashBoardForms.DashBoardFinancial:
                    if (_Tab_NSDL_Ledger != null) _Tab_NSDL_Ledger.MyPageStatus = vPageStatus;
                    break;
                case DashBoardForms.DashBoardClientInfo:
                    if (_Tab_NSDL_ClientInfo != null) _Tab_NSDL_ClientInfo.MyPageStatus = vPageStatus;
                    break;
                case DashBoardForms.CDSLDashBoardHolding:
                    if (_Tab_CDSL_Holding != null) _Tab_CDSL_Holding.MyPageStatus = vPageStatus;
                    break;
                case DashBoardForms.CDSLDashBoardTransaction:
                    if (_Tab_CDSL_Transaction != null) _Tab_CDSL_Transaction.MyPageStatus = vPageStatus;
                    break;
                case DashBoardForms.CDSLDashBoardInstruction:
                    if (_Tab_CDSL_Instruction != null) _Tab_CDSL_Instruction.MyPageStatus = vPageStatus;
                    break;
                case DashBoardForms.CDSLDashBoardFinancial:
                    if (_Tab_CDSL_Financial != null) _Tab_CDSL_Financial.MyPageStatus = vPageStatus;
                    break;
                case DashBoardForms.CDSLDashBoardClientInfo:
                    if (_Tab_CDSL_ClientInfo != null) _Tab_CDSL_ClientInfo.MyPageStatus = vPageStatus;
                    break;
                case DashBoardForms.AgeingChequePaymentRequest:
                    if (_Tab_Ageing_CheqPay != null) _Tab_Ageing_CheqPay.MyPageStatus = vPageStatus;
                    break;
                case DashBoardForms.LiveRakshak:
                    if (_Tab_Live_Rakshak != null) _Tab_Live_Rakshak.MyPageStatus = vPageStatus;
                    break;
                case DashBoardForms.NBFCFunding:
                    if (_Tab_NBFC_Funding != null) _Tab_NBFC_Funding.MyPageStatus = vPageStatus;
                    break;
                case DashBoardForms.CCMClientInformation:
                    if (_Tab_CCM_ClInfo != null) _Tab_CCM_ClInfo.MyPageStatus = vPageStatus;
                    break;
                case DashBoardForms.DigitalContract:
                    if (_Tab_Dig_Cont != null) _Tab_Dig_Cont.MyPageStatus = vPageStatus;
                    break;
                case DashBoardForms.TodayTrade:
                    if (_Tab_Today_Trd != null) _Tab_Today_Trd.MyPageStatus = vPageStatus;
                    break;
            }
        }

        /// <summary>
        /// Opens or closes one form's page. A blank name does nothing.
        /// </summary>
        void AddRemoveTabControl(string vFormName, bool IsDispose)
        {
            if (!string.IsNullOrWhiteSpace(vFormName))
            {
                // The added flag is read before any change, so the update at the end depends on
                // the state at entry.
                bool vIsFormAdded = CheckFormAdded(vFormName);
                if (!IsDispose)
                {
                    // Adding is skipped when a tab with this name already exists, so repeating a
                    // request does not build a second tab.
                    if (!CheckTabAdded(vFormName))
                        AddPages(vFormName);
                }
                else
                    DisposeForm(vFormName);
                // The collection is updated here only for forms that were not already flagged. For
                // example, a flagged form being disposed keeps its "Y" flag here. An unflagged
                // form being disposed is set to "N", unless it is one of the fixed forms.
                if (!vIsFormAdded)
                    UpdateFormColleciton(vFormName, !IsDispose);
            }
        }
    }
}
