/*
 * Routes dashboard option names to the page-creation methods, clears pages and their parameter
 * objects, and copies the header filter controls into each page's query context. AddPages runs
 * only when CheckFormAdded returns false for the name, then dispatches on the name.
 * ClearControlsOnPages replaces the shared NSDL and CDSL parameters and then walks every
 * DashBoardForms value through ClearControlsParticularPage. The Update and Set methods read the
 * firm, exchange, book type, product, date and settlement controls, turn them into flags and comma
 * lists, and write them into the MISC, financial, ultimate delivery and beneficiary holding
 * contexts. GetNSDLParam and FillInstructionType prepare the depository combos, and GetNSDLParam
 * starts the asynchronous parameter call.
 */
using System;
using DevExpress.Xpf.Editors;
using System.Linq;
using System.ServiceModel;
using AppControls;
using System.Collections.Generic;
using Model;
using FenraTo.QueryDataProxy;
using FenraTo.QuanevoData.ClientwiseDetails.DashBoard;
using FenraTo.MainReports;
using QueryStrings = Model.QueryStrings;
using FenraTo.QuanevoData.ClientwiseDetails.NotionalProfitLoss;
using FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.NetPosition;
namespace FenraTo.QuanevoData.ClientwiseDetails
{
    public partial class DashBorad : BaseControl, IBaseControl
    {
        #region Form/User Control Load
        /// <summary>
        /// Maps an option name to its creator method. Most pages accept both a compact spelling and
        /// a spaced one, and both spellings reach the same creator. A name that matches no case
        /// creates nothing and raises no error.
        /// </summary>
        private void AddPages(string vOptionName)
        {
            // When CheckFormAdded returns true for the name, no creator runs, so the same name
            // never reaches the switch twice through this path.
            if (CheckFormAdded(vOptionName)) return;
            switch (vOptionName)
            {
                // The name is passed on exactly as received, so the creator sees whichever
                // spelling arrived, for example "Financial Statement" with its space.
                case "FinancialStatement":
                case "Financial Statement":
                     CreateFinancialStatment(vOptionName);
                    break;
                case "TodayTrd":
                case "Today Trades":
                    CreatTodayTrd(vOptionName);
                    break;
                case "ClientInformation":
                case "Client Information":
                    CreateClientInfo(vOptionName);
                    break;
                case "UltimateDelivery":
                case "Ultimate Delivery":
                    CreateUltimateDelivery(vOptionName);
                    break;
                case "BeneficiaryHolding":
                case "Beneficiary Holding":
                    CreatBeneficiaryHolding(vOptionName);
                    break;
                case "BrokerageDetails":
                case "Brokerage Details":
                    CreatBrokerageDetails(vOptionName);
                    break;
                case "RiskDetails":
                case "Risk Details":
                    CreatRiskDetails(vOptionName);
                    break;
                case "GlobalReportCash":
                case "Global Report Cash":
                    CreatGlobalReportCash(vOptionName);
                    break;
              
                case "GlobalReportDerivative":
                case "Global Report Derivative":
                    CreatGlobalReportDerivative(vOptionName);
                    break;
                // Images and Notes have only one spelling, so "Images" must match exactly,
                // including case, because a C# string switch compares ordinally.
                case "Images":
                    CreatImages(vOptionName);
                    break;
                case "Notes":
                    CreatNotes(vOptionName);
                    break;
                case "MarginDetails":
                case "Margin Details":
                    CreatMarginDetails(vOptionName);
                    break;
                case "SEBIMTFPosition":
                case "SEBI MTF Position":
                    CreatSEBIMTFPosition(vOptionName);
                    break;
                case "NSDLHolding":
                case "NSDL Holding":
                    CreatNSDLHolding(vOptionName);
                    break;
                case "NSDLStatement":
                case "NSDL Statement":
                    CreatNSDLStatement(vOptionName);
                    break;
                case "NSDLLedger":
                case "NSDL Ledger":
                    CreatNSDLLedger(vOptionName);
                    break;
                case "NSDLInstruction":
                case "NSDL Instruction":
                    CreatNSDLInstruction(vOptionName);
                    break;
                case "NSDLClientInfo":
                case "NSDL Client Info":
                    CreatNSDLClientInfo(vOptionName);
                    break;
                case "CDSLHolding":
                case "CDSL Holding":
                    CreatCDSLHolding(vOptionName);
                    break;
                case "CDSLStatement":
                case "CDSL Statement":
                    CreatCDSLStatement(vOptionName);
                    break;
                case "CDSLLedger":
                case "CDSL Ledger":
                    CreatCDSLLedger(vOptionName);
                    break;
                case "CDSLInstruction":
                case "CDSL Instruction":
                    CreatCDSLInstruction(vOptionName);
                    break;
                // From this case on, each option accepts only its compact spelling. A spaced form
                // such as "CDSL Client Info" matches no case and adds no page.
                case "MISC":
                    CreatMISC(vOptionName);
                    break;
                case "CashDerivativesFinance":
                    CreatCashDerivativesFinance(vOptionName);
                    break;
                case "CDSLClientInfo":
                    CreatCDSLClientInfo(vOptionName);
                    break;
                case "AgeingCheqPay":
                    CreatAgeingCheqPay(vOptionName);
                    break;
                case "NBFCFunding":
                    CreatNBFCFunding(vOptionName);
                    break;

                case "LiveRakshak":
                    CreatLiveRakshak(vOptionName);
                    break;
                case "CCMClInfo":
                     CreatCCMClInfo(vOptionName);
                     break;
                case "DigContract":
                    CreatDigCont(vOptionName);
                    break;
            }
        }
        #endregion
        #region Helper Methods
        /// <summary>
        /// Resets every dashboard page. The shared NSDL and CDSL parameter objects are replaced
        /// first, so the per-page clears below run after the shared state is already fresh.
        /// </summary>
        void ClearControlsOnPages()
        {
            _NSDLCommonParam = new modDashBoardDPParam();
            _CDSLCommonParam = new modDashBoardDPParam();
            // The images page is given the cBoid of the new parameter objects, so it no longer
            // holds a boid that came from the replaced objects.
            if (_DashBoardImages != null) _DashBoardImages.NSDLBoid = _NSDLCommonParam.cBoid;
            if (_DashBoardImages != null) _DashBoardImages.CDSLBoid = _CDSLCommonParam.cBoid;

            // Enum.GetValues also yields None. ClearControlsParticularPage treats None as a no-op,
            // so the loop needs no filter.
            foreach (DashBoardForms tabItem in Enum.GetValues(typeof(DashBoardForms)))
            {
                ClearControlsParticularPage(tabItem);
            }
        }
        /// <summary>
        /// Clears one page by its enum value. Each page field is tested for null because a page
        /// that was never created has nothing to clear. Several values, such as BrokerageDetails
        /// and RiskDetails, have no reset at all.
        /// </summary>
        private void ClearControlsParticularPage(DashBoardForms vOptionType)
        {
            switch (vOptionType)
            {
                case DashBoardForms.None:
                    break;
                case DashBoardForms.ClientInformation:
                    if (_ClientInfo != null) _ClientInfo.ClearControls();
                    break;
                case DashBoardForms.FinancialStatement:
                    if (_FinanceScreen != null)
                    {
                        _FinanceScreen.ClearZoomWindows();
                        // The page gets new filter and criteria objects, and its grid source is
                        // set to null. The grid then shows no rows and keeps no filter from the
                        // previous client.
                        _FinanceScreen.objFilterCriteria = new FinanceFilterCriteria();
                        _FinanceScreen.objFilterOfGrid = new FinancialGridFilter();
                        _FinanceScreen.gridFinanceStatement.ItemsSource = null;
                    }
                    break;
                case DashBoardForms.UltimateDelivery:
                    if (_UltimateDeliveryStatus != null)
                    {
                        _UltimateDeliveryStatus.ClearZoomWindows();
                        _UltimateDeliveryStatus.objUltimateStatusDeliveryCriteria = new UltimateStatusDeliveryCriteria();
                        _UltimateDeliveryStatus.gridUltimateStatusDel.ItemsSource = null;
                    }
                    break;
                case DashBoardForms.BeneficialHolding:
                    break;
                case DashBoardForms.BrokerageDetails:
                    break;
                case DashBoardForms.RiskDetails:
                    break;
                case DashBoardForms.GlobalReportCash:
                    if (_CashSegCumulative != null)
                    {
                        _CashSegCumulative.objClientListCriteria = new CashSegmentClientEntitySC();
                        _CashSegCumulative.grConCashSegCul.ItemsSource = null;
                        _CashSegCumulative.ClearZoomWindows();
                    }
                    break;
                case DashBoardForms.GlobalReportDerivative:
                    if (_DerivSegCumulative != null)
                    {
                        // The derivative page uses the same criteria type and the same grid member
                        // name as the cash page, so both cases run identical steps on their own
                        // instance.
                        _DerivSegCumulative.objClientListCriteria = new CashSegmentClientEntitySC();
                        _DerivSegCumulative.grConCashSegCul.ItemsSource = null;
                        _DerivSegCumulative.ClearZoomWindows();
                    }
                    break;
                case DashBoardForms.Images:
                    // "ALL" is the argument this page's ClearControl receives to clear its
                    // contents.
                    if (_DashBoardImages != null) _DashBoardImages.ClearControl("ALL");
                    break;
                case DashBoardForms.Notes:
                    if (_DashBoardNotes != null)
                    {
                        _DashBoardNotes.txtLd.Text = null;
                        _DashBoardNotes.txtCCM.Text = null;
                    }
                    break;
                case DashBoardForms.MarginDetails:
                    break;
                case DashBoardForms.SEBIMTFPosition:
                    break;
                case DashBoardForms.MISC:
                    if (_MiscDetails != null) _MiscDetails.ClearControls();
                    break;
                case DashBoardForms.CashDerivativesFinance:
                    break;
                case DashBoardForms.NSDLHolding:
                    // Each depository page resets its own parameter object together with its grid,
                    // so the next load starts from a blank modDashBoardDPParam.
                    if (_NSDLHolding != null)
                    {
                        _NSDLHoldingParam = new modDashBoardDPParam();
                        _NSDLHolding.ClearGridControl(true);
                    }
                    break;
                case DashBoardForms.NSDLTransaction:
                    if (_NSDLTransaction != null)
                    {
                        _NSDLTransactionParam = new modDashBoardDPParam();
                        _NSDLTransaction.ClearGridControl(true);
                    }
                    break;
                case DashBoardForms.NSDLInstruction:
                    if (_NSDLInstruction != null)
                    {
                        _NSDLInstructionParam = new modDashBoardDPParam();
                        _NSDLInstruction.ClearGridControl(true);
                    }
                    break;
                case DashBoardForms.NSDLLedger:
                    if (_NSDLLedger != null)
                    {
                        _NSDLLedgerParam = new modDashBoardDPParam();
                        _NSDLLedger.ClearGridControl(true);
                    }
                    break;
                case DashBoardForms.NSDLClientInfo:
                    if (_NSDLClientInfo != null)
                    {
                        _NSDLClientInfoParam = new modDashBoardDPParam();
                        // Client-info depository pages call ClearControls(true) in place of
                        // ClearGridControl, matching the other client-info pages.
                        _NSDLClientInfo.ClearControls(true);
                    }
                    break;
                case DashBoardForms.CDSLHolding:
                    if (_CDSLHolding != null)
                    {
                        _CDSLHoldingParam = new modDashBoardDPParam();
                        _CDSLHolding.ClearGridControl(true);
                    }
                    break;
                case DashBoardForms.CDSLTransaction:
                    if (_CDSLTransaction != null)
                    {
                        _CDSLTransactionParam = new modDashBoardDPParam();
                        _CDSLTransaction.ClearGridControl(true);
                    }
                    break;
                case DashBoardForms.CDSLInstruction:
                    if (_CDSLInstruction != null)
                    {
                        _CDSLInstructionParam = new modDashBoardDPParam();
                        _CDSLInstruction.ClearGridControl(true);
                    }
                    break;
                case DashBoardForms.CDSLLedger:
                    if (_CDSLLedger != null)
                    {
                        _CDSLLedgerParam = new modDashBoardDPParam();
                        _CDSLLedger.ClearGridControl(true);
                    }
                    break;
                case DashBoardForms.CDSLClientInfo:
                    if (_CDSLClientInfo != null)
                    {
                        _CDSLClientInfoParam = new modDashBoardDPParam();
                        _CDSLClientInfo.ClearControls(true);
                    }
                    break;
                case DashBoardForms.AgeingCheqPay:
                    break;
                case DashBoardForms.NBFCFunding:
                    break;
                case DashBoardForms.LiveRakshak:
                    break;
                case DashBoardForms.CCMClInfo:
                    if (_CCMClientInfo != null)
                    {
                      _CCMClientInfo.ClearControls();
                    }
                    break;
            }
       }

        /// <summary>
        /// Builds a new CashSegListParam for the MISC page from the header controls. _MiscDetails
        /// must be non-null. The item sources of cbcExchange, cbcBookType and cboFinProduct must
        /// also be set, because each is cast and counted directly and a null source throws.
        /// </summary>
        private void UpdateMISCDataContext()
        {
            string tcexchange = string.Empty;
            string tcbooktype = string.Empty;string tcfirm = string.Empty;
            _MiscDetails.MISCDataContext.lstParam = new CashSegListParam();
            getClientlisttable selectedClient = GetSelectedClient();
            int tnentirecm = 0;

            // The entire-exchange flag becomes 1 only when every exchange is selected. For
            // example, 5 of 5 selected gives 1, while 4 of 5 leaves it at 0.
            var allexchanges = ((IList<getExchangemaster>)cbcExchange.ItemsSource).Count;
            if (allexchanges == cbcExchange.SelectedItems.Count)
            {
                tcexchange = string.Empty;
                tnentirecm = 1;
            }

            int tnbooktype = 0;
            var allbooks = ((IList<Booktype>)cbcBookType.ItemsSource).Count;
            if (allbooks == cbcBookType.SelectedItems.Count)
            {
                tcbooktype = string.Empty;
                tnbooktype = 1;
            }

            int tnfirmselection = 0;
            // A firm equal to the current company's firm gives flag 0 and sends the firm text as
            // the filter. Any other firm gives flag 1 with an empty firm filter.
            if (cboFirmNumber.Text == CurrentCompany.Firmnumber)
            {
                tnfirmselection = 0;
                tcfirm = cboFirmNumber.Text;
            }
            else
            {
                tnfirmselection = 1;
                tcfirm = string.Empty;
            }

            string scProduct = string.Empty;string str2 = string.Empty;
            string tcProdLstParam = string.Empty;
            int entiredprod = (cboFinProduct.ItemsSource as List<ProductMaster>).Count();
            // When every product is selected, no product filter is sent. Otherwise the selected
            // NPRODUCTCODE values are joined with commas and the last comma is cut off, so codes 3
            // and 7 become "3,7," and then "3,7". An empty selection leaves the filter empty.
            if (entiredprod == cboFinProduct.SelectedItems.Count)
                tcProdLstParam = string.Empty;
            else
            {
                for (int i = 0; i <= (cboFinProduct.SelectedItems.Count - 1); i++)
                {
                    int num4 = ((ProductMaster)cboFinProduct.SelectedItems[i]).NPRODUCTCODE;
                    scProduct = scProduct + num4 + ",";
                }
                if (scProduct.Length > 0)
                    str2 = scProduct.Substring(0, scProduct.Length - 1);
                tcProdLstParam = str2;
            }
            
            _MiscDetails.MISCDataContext.lstParam.tnEntireExchange = tnentirecm;
            _MiscDetails.MISCDataContext.lstParam.tcEXchangeCode = tcexchange;
            _MiscDetails.MISCDataContext.lstParam.tnEntirebooktype = tnbooktype;
            _MiscDetails.MISCDataContext.lstParam.tcBooktypeCode = tcbooktype;
            // Convert.ToInt32 on the spin editor text throws FormatException if the text is not an
            // integer, an empty text included.
            _MiscDetails.MISCDataContext.lstParam.tnStartsettlement = Convert.ToInt32(spnSettlement.Text);
            _MiscDetails.MISCDataContext.lstParam.tnEndsettlement = Convert.ToInt32(spnSettleTo.Text);
            _MiscDetails.MISCDataContext.DFinStdate = dtpFinStartDt.DateTime;
            _MiscDetails.MISCDataContext.DFinEnddate = dtpFinEndDt.DateTime;
            _MiscDetails.MISCDataContext.lstParam.tnIgnorefirmnumber = tnfirmselection; 
            _MiscDetails.MISCDataContext.lstParam.tnAngleselection = 1;
            _MiscDetails.MISCDataContext.lstParam.tnDatasessionid = 0;
            _MiscDetails.MISCDataContext.lstParam.tcBackend = "Oracle"; 
            _MiscDetails.MISCDataContext.lstParam.tcClientfilter = _MiscDetails.MISCDataContext.cClientCode;
            _MiscDetails.MISCDataContext.lstParam.tcSubstring = "";
            _MiscDetails.MISCDataContext.lstParam.tchavingfilter = "";
            _MiscDetails.MISCDataContext.lstParam.tcFirmFilter = tcfirm;
            _MiscDetails.MISCDataContext.lstParam.tnMarkethistory = 0;
            _MiscDetails.MISCDataContext.lstParam.tdMarketDate = dtpMarketDt.DateTime;
            _MiscDetails.MISCDataContext.lstParam.tcProductfilter = tcProdLstParam;
            // This assignment replaces the client filter set from cClientCode above. The value
            // sent is the client code, a comma, the branch code and a semicolon, so A100 and BR1
            // give "A100,BR1;". GetSelectedClient must return a client here.
            _MiscDetails.MISCDataContext.lstParam.tcClientfilter = ClientCode + "," + selectedClient.BRCODE + ";";
        }

        /// <summary>
        /// Marks every tab except None as Unloaded. None is skipped because it stands for no page.
        /// </summary>
        private void UpdateProcessing()
        {
             foreach (DashBoardForms tabItem in Enum.GetValues(typeof(DashBoardForms)))
             {
                 if (tabItem == DashBoardForms.None) continue;
                 UpdateCommonTabIndicator(tabItem, PageStatus.Unloaded);
             }
        }

        /// <summary>
        /// Enables or disables the account code box and the navigation control together, so a
        /// refresh cannot start while they are off.
        /// </summary>
        void EnableRefreshCtrl(bool Flag)
        {

            txtAccCode.IsEnabled = Flag;
            navCrud.IsEnabled = Flag;
        }
        /// <summary>
        /// Appends a range or match condition to the query passed by ref. The Code criterion
        /// appends nothing. The other criteria pick a Ldfibs column, and single quotes in the codes
        /// are doubled before they go into the SQL text.
        /// </summary>
        private void PrepareFinancialQueryFilter(ref string strInnerQuery)
        {
            string strsub = string.Empty;
            if (_FinancialDataContext.CriteriaEnum != ClientCriteria.Code)
            {
                if (_FinancialDataContext.CriteriaEnum == ClientCriteria.Family)
                    strsub = " and Ldfibs.Family ";
                else if (_FinancialDataContext.CriteriaEnum == ClientCriteria.Dealer)
                    strsub = " and Ldfibs.DEALERCODE ";
                else if (_FinancialDataContext.CriteriaEnum == ClientCriteria.Introducer)
                    strsub = " and Ldfibs.CINTRODUCERCODE ";
                else if (_FinancialDataContext.CriteriaEnum == ClientCriteria.Sub)
                    strsub = " and Ldfibs.subfamily ";

                // With both codes set, the query gets a pair of conditions. Family with A and M
                // gives " and Ldfibs.Family  >= 'A'  and Ldfibs.Family  <= 'M' ". With only the
                // start code, LIKE is used with no wildcard added. An end code alone appends
                // nothing.
                if (!string.IsNullOrWhiteSpace(_FinancialDataContext.StartCode) && !string.IsNullOrWhiteSpace(_FinancialDataContext.EndCode))
                    strInnerQuery += string.Format("{0} >= '{1}' {2} <= '{3}' ",
                                                    strsub, _FinancialDataContext.StartCode.Replace("'", "''"),
                                                    strsub, _FinancialDataContext.EndCode.Replace("'", "''"));
                else if (!string.IsNullOrWhiteSpace(_FinancialDataContext.StartCode))
                    strInnerQuery += string.Format("{0} like '{1}' ", strsub, _FinancialDataContext.StartCode.Replace("'", "''"));
            }
        }
        /// <summary>
        /// Fills the financial grid context from the selected client and the header controls. A new
        /// context is created only when none exists. Otherwise the existing one is overwritten
        /// field by field, so values from an earlier client do not survive.
        /// </summary>
        private void UpdateFinancialDatacontext()
        {
            string tcExchange = string.Empty;
            int tnIgnorefirmnumber = 0;
            int angleselection = 0;
            int _2branc = 0;
            string scclientcode = GetSelectedClient().OOWNCODE;
            string fibsacct = GetSelectedClient().FIBSACCT;

            if (cboFirmNumber.Text == CurrentCompany.Firmnumber)
                tnIgnorefirmnumber = 0;
            else
                tnIgnorefirmnumber = 1;

            // The exchange flag becomes 1 when fewer than all exchanges are selected. The exchange
            // name is taken from the combo's display text.
            if (cboFinExchange.ItemsSource != null)
            {
                if (cboFinExchange.SelectedItems.Count != (cboFinExchange.ItemsSource as List<getExchangemaster>).Count())
                    angleselection = 1;
                if (!string.IsNullOrWhiteSpace(cboFinExchange.Text))
                    tcExchange = cboFinExchange.Text;
            }
            if (_FinancialGridContext == null)
                _FinancialGridContext = new FinancialGridFilter();
            _FinancialGridContext.OOWNCODE = scclientcode;
            _FinancialGridContext.FIBSACCT = fibsacct;
            _FinancialGridContext.IsDashBoad = true;
            _FinancialGridContext.StartDate = dtpFinStartDt.DateTime;
            _FinancialGridContext.EndDate = dtpFinEndDt.DateTime;
            _FinancialGridContext.IgnoreFirmNumber = tnIgnorefirmnumber;
            // AngleSelection is always 125 here. The computed exchange flag goes to
            // PerticularExchange further down.
            _FinancialGridContext.AngleSelection = 125;
            _FinancialGridContext.DataSessionID = 0;
            _FinancialGridContext.strBackEnd = CurrentCompany.BackEnd;
            _FinancialGridContext.strDbFalias = String.Empty;
            _FinancialGridContext.strSub = String.Empty;
            _FinancialGridContext.ExchangeName = tcExchange;
            _FinancialGridContext.BranchCode = string.Empty;
            _FinancialGridContext.FirmCodes = cboFirmNumber.Text;
            _FinancialGridContext.IgnoreStartDate = 0;
            _FinancialGridContext.IgnoreExchange = 0;
            _FinancialGridContext.PerticularExchange = angleselection;
            _FinancialGridContext.PerticularBranch = _2branc;
            _FinancialGridContext.OnlyClient = 0;
            _FinancialGridContext.SortingBy = "FIBSACCT";
            _FinancialGridContext.OptionType = "MainReport538";
        }
        /// <summary>
        /// Copies the POA date, the client and the firm into the ultimate delivery context, then
        /// applies the criteria and product helpers in that order. _UltimateDeliveryDataContext
        /// must already exist, because it is dereferenced before either helper runs. The finished
        /// context is handed to the page only if the page exists.
        /// </summary>
        private void UpdateUltimateDataContext()
        {
            _UltimateDeliveryDataContext.POADate = dtpPoaDt.DateTime;
            _UltimateDeliveryDataContext.OOWNCODE = GetSelectedClient().OOWNCODE;
            _UltimateDeliveryDataContext.FIBSACCT = GetSelectedClient().FIBSACCT;
            _UltimateDeliveryDataContext.BrCode = GetSelectedClient().BRCODE;
            _UltimateDeliveryDataContext.FirmNumber = cboFirmNumber.Text;
            _UltimateDeliveryDataContext.IsDashBoad = true;
            SetUltimateOptionCriteria();
            SetUltimateProductSelction();
            if (_UltimateDeliveryStatus != null)
                _UltimateDeliveryStatus.objUltimateStatusDeliveryCriteria = _UltimateDeliveryDataContext;
        }
        /// <summary>
        /// Sets each flag from substrings of the criteria combo text. Both flags can be 1 when the
        /// text holds both phrases, and an empty text gives 0 for both.
        /// </summary>
        private void SetUltimateOptionCriteria()
        {
            if (cboUlmtSlctCrtr == null || _UltimateDeliveryDataContext == null) return;
            if (cboUlmtSlctCrtr.Text.Contains("Current Firm"))
                _UltimateDeliveryDataContext.CurrentFirm = 1;
            else
                _UltimateDeliveryDataContext.CurrentFirm = 0;
            if (cboUlmtSlctCrtr.Text.Contains("Mismatch Quantity"))
                _UltimateDeliveryDataContext.Onlymismatch = 1;
            else
                _UltimateDeliveryDataContext.Onlymismatch = 0;
        }
        /// <summary>
        /// ProductCode is emptied before the loop, so repeated calls do not pile up codes. Selected
        /// codes 2 and 5 give "2,5" after the trailing comma is removed. No selection leaves an
        /// empty string.
        /// </summary>
        private void SetUltimateProductSelction()
        {
            if (cboFinProduct.SelectedItems == null) return;
            var productCollection = cboFinProduct.SelectedItems;
            _UltimateDeliveryDataContext.ProductCode = string.Empty;
            foreach (var product in productCollection)
            {
                var productInfo = ((ProductMaster)product);
                _UltimateDeliveryDataContext.ProductCode += productInfo.NPRODUCTCODE + ",";
            }
            if (!string.IsNullOrWhiteSpace(_UltimateDeliveryDataContext.ProductCode))
                _UltimateDeliveryDataContext.ProductCode = _UltimateDeliveryDataContext.ProductCode.Substring(0, _UltimateDeliveryDataContext.ProductCode.Length - 1);
        }

        /// <summary>
        /// Fills the beneficiary holding criteria and copies the market date and two checkbox
        /// states onto the page. _BeneficiaryHolding must be non-null. FIBSACCT takes ClientName
        /// here, unlike the other contexts, which take it from the selected client.
        /// </summary>
        private void UpdateBeneficiaryHolding()
        {
                if (_BeneficiaryHoldingDataContext == null) _BeneficiaryHoldingDataContext = new NotionalPrfLossFilterCriteria();
                _BeneficiaryHoldingDataContext.OOWNCODE = ClientCode;
                _BeneficiaryHoldingDataContext.FIBSACCT = ClientName;
                _BeneficiaryHoldingDataContext.StartDate = dtpBenHldStartDt.DateTime;
                _BeneficiaryHoldingDataContext.EndDate = dtpBenHldEndDt.DateTime;
                _BeneficiaryHolding.dtxtMarketRate.DateTime = dtpMarketDt.DateTime;
                // IsChecked is a nullable bool. Convert.ToBoolean turns an unset (null) state into
                // false.
                _BeneficiaryHolding.chkpickup.IsChecked = Convert.ToBoolean(chkPkpLtp.IsChecked);
                _BeneficiaryHolding.chkProdBrk.IsChecked = Convert.ToBoolean(chkBenHldgPrdBrkp.IsChecked);
                _BeneficiaryHoldingDataContext.TransactionDate = dtpMarketDt.DateTime;
                _BeneficiaryHolding.objNotPrfLossFilterCriteria = _BeneficiaryHoldingDataContext;
        }
        /// <summary>
        /// Empties the financial year and DP combos of the chosen depository, sets the loading
        /// state, and starts the asynchronous parameter request. The call returns at once, and the
        /// combos stay without items until the asynchronous result is applied.
        /// </summary>
        private void GetNSDLParam(bool IsNSDL)
        {
            if (IsNSDL)
            {
                cboNSDLFinYear.ItemsSource = null;
                cboNSDLpDp.ItemsSource = null;
            }
            else
            {
                cboCDSLFinYear.ItemsSource = null;
                cboCDSLpDp.ItemsSource = null;
            }
            IsLoading = true;
            UpdateCommonTabIndicator(DashBoardForms.None, PageStatus.Loading);
            _QuanevoProxy.GetDPParamAsync(ClientCode, true, true, true, IsNSDL, IsNSDL ? "NSDL" : "CDSL");
        }
        /// <summary>
        /// Fills the instruction combo with codes for the chosen depository. NSDL gets an "All"
        /// entry with value -1 followed by codes 0 to 9. CDSL gets three entries with codes 2, 4
        /// and 6 and no "All" entry.
        /// </summary>
        private void FillInstructionType(bool _IsNSDL)
        {
            List<modFillComboBox> lstInstrument = new List<modFillComboBox>();
            if (_IsNSDL)
            {
                lstInstrument.Add(new modFillComboBox { StringDisplayMember = "All", IntValueMember = -1 });
                lstInstrument.Add(new modFillComboBox { StringDisplayMember = "Pay In Instruction", IntValueMember = 0 });
                lstInstrument.Add(new modFillComboBox { StringDisplayMember = "Pay Out Instruction", IntValueMember = 1 });
                lstInstrument.Add(new modFillComboBox { StringDisplayMember = "Inter Settlement Instruction", IntValueMember = 2 });
                lstInstrument.Add(new modFillComboBox { StringDisplayMember = "Inter Depository Instructions", IntValueMember = 3 });
                lstInstrument.Add(new modFillComboBox { StringDisplayMember = "Pool To Pool Instruction", IntValueMember = 4 });
                lstInstrument.Add(new modFillComboBox { StringDisplayMember = "Client Combined Instructions", IntValueMember = 5 });
                lstInstrument.Add(new modFillComboBox { StringDisplayMember = "POA Instruction", IntValueMember = 6 });
                lstInstrument.Add(new modFillComboBox { StringDisplayMember = "Demat Instruction", IntValueMember = 7 });
                lstInstrument.Add(new modFillComboBox { StringDisplayMember = "Remat/Repurchase Instruction", IntValueMember = 8 });
                lstInstrument.Add(new modFillComboBox { StringDisplayMember = "Pledge Instruction", IntValueMember = 9 });
            }
            else
            {
                // The same label maps to different values by depository. "Inter Depository
                // Instructions" is 3 for NSDL and 2 for CDSL.
                lstInstrument.Add(new modFillComboBox { StringDisplayMember = "Inter Depository Instructions", IntValueMember = 2 });
                lstInstrument.Add(new modFillComboBox { StringDisplayMember = "Client Instructions", IntValueMember = 4 });
                lstInstrument.Add(new modFillComboBox { StringDisplayMember = "Client Combined Instructions", IntValueMember = 6 });
            }
            // Both depositories write into cboNSDLInst. Index 0 selects "All" for NSDL and "Inter
            // Depository Instructions" for CDSL.
            cboNSDLInst.ItemsSource = lstInstrument;
            cboNSDLInst.SelectedIndex = 0;
        }
        #endregion
    }
}
