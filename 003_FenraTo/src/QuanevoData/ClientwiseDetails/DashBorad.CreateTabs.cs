/*
 * Builds the tabs of the client dashboard and fills the parameters that the depository report
 * screens read. Each Creat method builds a screen and adjusts some of its layout or filter state.
 * It often points a static UpdateTabIndicator callback on that screen's type at
 * UpdateCommonTabIndicator, then passes the screen, a form identifier and a header to
 * GenerateTabItem. The NSDL and CDSL creators also allocate a modDashBoardDPParam per screen.
 * UpdateDpParam copies the dashboard's date pickers, financial year and depository selection into
 * those parameters and attaches them to the screens. GetNSDLData runs UpdateDpParam first, then
 * loads each created screen whose parameter has a non-blank cBoid, so a depository screen loads
 * only after its Creat method has run.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using DevExpress.Xpf.Core;
using Model;
using AppControls;
using FenraTo.MainReports;
using FenraTo.QuanevoData.ClientwiseDetails.DashBoard;
using FenraTo.QuanevoData.ClientwiseDetails.GlobalReports;
using FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.NetPosition;
using FenraTo.QuanevoData.ClientwiseDetails.NotionalProfitLoss;
using ClientInformation = FenraTo.QuanevoData.ClientwiseDetails.DashBoard.ClientInformation;
namespace FenraTo.QuanevoData.ClientwiseDetails
{
    public partial class DashBorad : BaseControl
    {
  
        /// <summary>
        /// Writes current filter values into every depository parameter object that exists and
        /// hands each one, with ClientCode, to its screen. Blocks whose parameter or screen is null
        /// are skipped, so tabs that were never created are left alone. The same parameter instance
        /// is shared between the dashboard and the screen, so later writes here are seen by the
        /// screen without reassigning.
        /// </summary>
        private void UpdateDpParam()
        {
            var vCurrentFinancialPeriodFrom = string.Empty;
            var vCurrentFinancialPeriodTo = string.Empty;

            // Both variables get the same application-wide financial year, so NSDL parameters
            // (which use the From variable) and CDSL parameters (which use the To variable) always
            // receive identical values.
            vCurrentFinancialPeriodTo=vCurrentFinancialPeriodFrom =((App)Application.Current).gcFinancialYear;

            // Handles the NSDL tabs only when NSDL is enabled. Each parameter gets its own start
            // and end pickers but shares the single cboNSDLpDp selection for cDPNumber.
            if (IsEnableNSDL)
            {
                if (_NSDLHoldingParam != null)
                {
                    _NSDLHoldingParam.dStartDate = dtpNSDLHldgDate.DateTime;
                    _NSDLHoldingParam.dEndDate = dtpNSDLHldgClsDate.DateTime;

                    _NSDLHoldingParam.cFinancialYear = vCurrentFinancialPeriodFrom;
                    // When nothing is selected in the DP box, cDPNumber keeps whatever value it
                    // held from an earlier call, or its default on a fresh parameter.
                    if (cboNSDLpDp.SelectedItem != null)
                        _NSDLHoldingParam.cDPNumber = (cboNSDLpDp.SelectedItem as Model.modReportBase).cClientcode;

                    // Gives the screen the current client and a reference to the parameter just
                    // filled. The parameter is filled even when the screen is null, so values are
                    // ready once the screen exists.
                    if (_NSDLHolding != null)
                    {
                        _NSDLHolding.ClientCode = ClientCode;
                        _NSDLHolding._DPParam = _NSDLHoldingParam;
                    }
                }
               
                if (_NSDLTransactionParam != null)
                {
                    _NSDLTransactionParam.dStartDate = dtpNSDLTrnStartDate.DateTime;
                    _NSDLTransactionParam.dEndDate = dtpNSDLTrnEndDate.DateTime;
                    _NSDLTransactionParam.cFinancialYear = vCurrentFinancialPeriodFrom;
                    if (cboNSDLpDp.SelectedItem != null)
                        _NSDLTransactionParam.cDPNumber = (cboNSDLpDp.SelectedItem as Model.modReportBase).cClientcode;
                    if (_NSDLTransaction != null)
                    {
                        _NSDLTransaction.ClientCode = ClientCode;
                        _NSDLTransaction._DPParam = _NSDLTransactionParam;
                    }
                }
              
                if (_NSDLInstructionParam != null)
                {
                    _NSDLInstructionParam.dStartDate = dtpNSDLSlpStartDate.DateTime;
                    _NSDLInstructionParam.dEndDate = dtpNSDLSlpEndDate.DateTime;
                    _NSDLInstructionParam.cFinancialYear = vCurrentFinancialPeriodFrom;
                    if (cboNSDLpDp.SelectedItem != null)
                        _NSDLInstructionParam.cDPNumber = (cboNSDLpDp.SelectedItem as Model.modReportBase).cClientcode;
                    if (_NSDLInstruction != null)
                    {
                        _NSDLInstruction.ClientCode = ClientCode;
                        _NSDLInstruction._DPParam = _NSDLInstructionParam;
                    }
                }
               
                if (_NSDLLedgerParam != null)
                {
                    _NSDLLedgerParam.dStartDate = dtpNSDLLdgrStartDate.DateTime;
                    _NSDLLedgerParam.dEndDate = dtpNSDLLdgrEndDate.DateTime;
                    _NSDLLedgerParam.cFinancialYear = vCurrentFinancialPeriodFrom;
                    if (cboNSDLpDp.SelectedItem != null)
                        _NSDLLedgerParam.cDPNumber = (cboNSDLpDp.SelectedItem as Model.modReportBase).cClientcode;
                    if (_NSDLLedger != null)
                    {
                        _NSDLLedger.ClientCode = ClientCode;
                        _NSDLLedger._DPParam = _NSDLLedgerParam;
                    }
                }
             
                // Client information has no date pickers of its own. It copies its dates from the
                // transaction parameter, so it needs both that parameter and the transaction block
                // above to have run first in this method. Moving this block above the transaction
                // block would give it the previous call's dates.
                if (_NSDLClientInfoParam != null && _NSDLTransactionParam != null && _NSDLClientInfo != null)
                {
                    _NSDLTransactionParam.cFinancialYear = vCurrentFinancialPeriodFrom;
                    _NSDLClientInfoParam.dStartDate = _NSDLTransactionParam.dStartDate;
                    _NSDLClientInfoParam.dEndDate = _NSDLTransactionParam.dEndDate;
                    _NSDLClientInfo._DPParam = _NSDLClientInfoParam;
                }
             
            }
            // The CDSL tabs follow the same pattern as the NSDL ones but use the To variable and
            // also fill cBoid from the DP box. For holding, cBoid can also come from the typed box
            // text.
            if (IsEnableCDSL)
            {
                // Holding is refreshed only when at least one DP detail entry exists, because
                // cDPNumber below is taken from the first entry of lstDPDetails.
                if (_CDSLHoldingParam != null && lstDPDetails.Count>0)
                {
                    _CDSLHoldingParam.dStartDate = dtpCDSLHldgDate.DateTime;
                    _CDSLHoldingParam.dEndDate = dtpCDSLHldgClsDate.DateTime;

                    _CDSLHoldingParam.cFinancialYear = vCurrentFinancialPeriodTo;
                    if (lstDPDetails != null)
                    {
                        // Reset before the loop so that repeated calls do not append to the
                        // previous call's list.
                        _CDSLHoldingParam.cBoidMultiple = "";
                        // Box text is split on commas only; every piece is trimmed, its single
                        // quotes doubled, and a trailing semicolon appended. For "A, B" the result is
                        // "A;B;".
                        string[] aSplit = cboCDSLpDp.Text.Split(new string[] { "," }, StringSplitOptions.None);
                        for (int ii = 0; ii < aSplit.Length; ii++)
                        {
                            _CDSLHoldingParam.cBoidMultiple += aSplit[ii].Trim().Replace("'", "''") + ";";
                            // Overwritten on every pass, so after the loop cBoid holds only the
                            // last trimmed piece. For box text "A, B" it ends as "B", while
                            // cBoidMultiple lists both.
                            _CDSLHoldingParam.cBoid = aSplit[ii].Trim();
                        }
                        // Defaults the DP number to the first DP detail entry; a selected combo
                        // item below replaces it.
                        _CDSLHoldingParam.cDPNumber = lstDPDetails[0].cClientcode;
                        // This strips the trailing semicolon appended in the loop. The box text always
                        // yields at least one piece, so the string is never empty here.
                        _CDSLHoldingParam.cBoidMultiple =_CDSLHoldingParam.cBoidMultiple.Substring(0, _CDSLHoldingParam.cBoidMultiple.Length - 1);
                        // Semicolons become "','", so each piece is its own quoted item: "A;B"
                        // becomes "('A','B')".
                        _CDSLHoldingParam.cBoidMultiple ="('"+ _CDSLHoldingParam.cBoidMultiple.Replace(";", "','")+"')";

                    }
                    // A selected combo item overrides both cDPNumber and the cBoid taken from the
                    // text loop. cBoidMultiple still reflects the full box text.
                    if (cboCDSLpDp.SelectedItem != null)
                    {
                        _CDSLHoldingParam.cDPNumber = (cboCDSLpDp.SelectedItem as Model.modReportBase).cClientcode;
                        _CDSLHoldingParam.cBoid = (cboCDSLpDp.SelectedItem as Model.modReportBase).CPRODUCTFILTER;
                    }
                    if (_CDSLHolding != null)
                    {
                        _CDSLHolding.ClientCode = ClientCode;
                        _CDSLHolding._DPParam = _CDSLHoldingParam;
                    }
                }
             
                // The transaction, instruction and ledger parameters are filled even when
                // lstDPDetails is empty. They take cDPNumber and cBoid only from the selected
                // item, and otherwise keep their earlier values.
                if (_CDSLTransactionParam != null)
                {
                    _CDSLTransactionParam.dStartDate = dtpCDSLTrnStartDate.DateTime;
                    _CDSLTransactionParam.dEndDate = dtpCDSLTrnEndDate.DateTime;
                    _CDSLTransactionParam.cFinancialYear = vCurrentFinancialPeriodTo;
                    if (cboCDSLpDp.SelectedItem != null)
                    {
                        _CDSLTransactionParam.cDPNumber = (cboCDSLpDp.SelectedItem as Model.modReportBase).cClientcode;
                        _CDSLTransactionParam.cBoid = (cboCDSLpDp.SelectedItem as Model.modReportBase).CPRODUCTFILTER;
                    }
                    if (_CDSLTransaction != null)
                    {
                        _CDSLTransaction.ClientCode = ClientCode;
                        _CDSLTransaction._DPParam = _CDSLTransactionParam;
                    }
                }
              
                if (_CDSLInstructionParam != null )
                {
                    _CDSLInstructionParam.dStartDate = dtpCDSLSlpStartDate.DateTime;
                    _CDSLInstructionParam.dEndDate = dtpCDSLSlpEndDate.DateTime;
                    _CDSLInstructionParam.cFinancialYear = vCurrentFinancialPeriodTo;
                    if (cboCDSLpDp.SelectedItem != null)
                    {
                        _CDSLInstructionParam.cDPNumber = (cboCDSLpDp.SelectedItem as Model.modReportBase).cClientcode;
                        _CDSLInstructionParam.cBoid = (cboCDSLpDp.SelectedItem as Model.modReportBase).CPRODUCTFILTER;
                    }
                    if (_CDSLInstruction != null)
                    {
                        _CDSLInstruction.ClientCode = ClientCode;
                        _CDSLInstruction._DPParam = _CDSLInstructionParam;
                    }

                }
              
                if (_CDSLLedgerParam != null)
                {
                    _CDSLLedgerParam.dStartDate = dtpCDSLLdgrStartDate.DateTime;
                    _CDSLLedgerParam.dEndDate = dtpCDSLLdgrEndDate.DateTime;
                    _CDSLLedgerParam.cFinancialYear = vCurrentFinancialPeriodTo;
                    if (cboCDSLpDp.SelectedItem != null)
                    {
                        _CDSLLedgerParam.cDPNumber = (cboCDSLpDp.SelectedItem as Model.modReportBase).cClientcode;
                        _CDSLLedgerParam.cBoid = (cboCDSLpDp.SelectedItem as Model.modReportBase).CPRODUCTFILTER;
                    }
                    if (_CDSLLedger != null)
                    {
                        _CDSLLedger.ClientCode = ClientCode;
                        _CDSLLedger._DPParam = _CDSLLedgerParam;
                    }
                }
               
                // As on the NSDL side, client information borrows the transaction dates, so it
                // depends on the transaction block above. Its cBoid is the raw box text, not split
                // or trimmed, so a comma list reaches it unchanged.
                if (_CDSLClientInfoParam != null && _CDSLTransactionParam != null && _CDSLClientInfo != null)
                {
                    _CDSLTransactionParam.cFinancialYear = vCurrentFinancialPeriodTo;
                    _CDSLClientInfoParam.dStartDate = _CDSLTransactionParam.dStartDate;
                    _CDSLClientInfoParam.dEndDate = _CDSLTransactionParam.dEndDate;
                    _CDSLClientInfoParam.cBoid = cboCDSLpDp.Text;
                    _CDSLClientInfo._DPParam = _CDSLClientInfoParam;
                }
            }
        }

        /// <summary>
        /// Refreshes all depository parameters and then asks each existing screen to load. Within
        /// each depository the order is holding, instruction, ledger, transaction, client
        /// information. A screen is skipped when it or its parameter is null or when the
        /// parameter's cBoid is blank or whitespace.
        /// </summary>
        private void GetNSDLData()
        {
            // UpdateDpParam checks each flag itself; this guard only avoids the call when neither
            // depository is enabled.
            if(IsEnableNSDL || IsEnableCDSL) 
                UpdateDpParam();

            if (IsEnableNSDL)
            {
                // NSDL screens are loaded with IsNSDL set to true. No line in this file sets cBoid
                // on an NSDL parameter, so these loads run only once something outside this file
                // has filled it in.
                if (_NSDLHolding != null && _NSDLHoldingParam != null && !string.IsNullOrWhiteSpace(_NSDLHoldingParam.cBoid))
                    _NSDLHolding.GetMethodData(IsNSDL: true);
               
                if (_NSDLInstruction != null && _NSDLInstructionParam != null && !string.IsNullOrWhiteSpace(_NSDLInstructionParam.cBoid))
                    _NSDLInstruction.GetMethodData(IsNSDL: true);
                
                if (_NSDLLedger != null && _NSDLLedgerParam != null && !string.IsNullOrWhiteSpace(_NSDLLedgerParam.cBoid))
                    _NSDLLedger.GetMethodData(IsNSDL: true);
                
                if (_NSDLTransaction != null && _NSDLTransactionParam != null && !string.IsNullOrWhiteSpace(_NSDLTransactionParam.cBoid))
                    _NSDLTransaction.GetMethodData(IsNSDL: true);
              
                if (_NSDLClientInfo != null && _NSDLClientInfoParam != null && !string.IsNullOrWhiteSpace(_NSDLClientInfoParam.cBoid))
                    _NSDLClientInfo.GetMethodData(IsNSDL: true);
            }
            if (IsEnableCDSL)
            {

                // CDSL screens are loaded with false as the first argument.
                if (_CDSLHolding != null && _CDSLHoldingParam != null && !string.IsNullOrWhiteSpace(_CDSLHoldingParam.cBoid))
                {
                    // Only the holding load gets extra arguments: the account code and name text,
                    // and the POA date as day/month/four-digit year with slashes, a format fixed
                    // here regardless of culture settings.
                    string vParameterValue = txtAccCode.Text;
                    string vParameterValuename = txtAccName.Text;
                    string vParameterValue2 = dtxtPOADt.DateTime.ToString("dd/MM/yyyy");
                _CDSLHolding.GetMethodData(false, vParameterValue, vParameterValuename, vParameterValue2);
                }
            
                if (_CDSLInstruction != null && _CDSLInstructionParam != null && !string.IsNullOrWhiteSpace(_CDSLInstructionParam.cBoid))
                    _CDSLInstruction.GetMethodData(false);
               
                if (_CDSLLedger != null && _CDSLLedgerParam != null && !string.IsNullOrWhiteSpace(_CDSLLedgerParam.cBoid))
                    _CDSLLedger.GetMethodData(false);
              
                if (_CDSLTransaction != null && _CDSLTransactionParam != null && !string.IsNullOrWhiteSpace(_CDSLTransactionParam.cBoid))
                    _CDSLTransaction.GetMethodData(false);
               
                if (_CDSLClientInfo != null && _CDSLClientInfoParam != null && !string.IsNullOrWhiteSpace(_CDSLClientInfoParam.cBoid))
                    _CDSLClientInfo.GetMethodData(false);
            }
        }
        /// <summary>
        /// Creates a new client information screen on every call and shows it both in the fixed
        /// tbClientInformation tab and through GenerateTabItem.
        /// </summary>
        private void CreateClientInfo(string vTabName)
        {
            _ClientInfo = new ClientInformation();
           // The callback is static on the ClientInformation type, so it is shared by every
           // instance rather than set on _ClientInfo alone.
           ClientInformation.UpdateTabIndicator = UpdateCommonTabIndicator;
            tbClientInformation.Content = _ClientInfo;
            GenerateTabItem(DashBoardForms.ClientInfo, "Client Information", _ClientInfo, vTabName);
        }


        /// <summary>
        /// Builds the financial statement screen preset from the dashboard's firm, client and date
        /// filters.
        /// </summary>
        private void CreateFinancialStatment(string vTabName)
        {
            // Runs before the screen is built because the initializer below reads
            // _FinancialGridContext and _FinancialDataContext.
            UpdateFinancialDatacontext();
            // The nested initializers such as cboCompanies = { Text = ... } set properties on
            // controls the FinanceScreen constructor already created; they do not replace those
            // controls. Dates are passed as day/month/four-digit year text.
            _FinanceScreen = new FinanceScreen(isFilterScreen: true)
            {
                objFilterOfGrid = _FinancialGridContext,
                cboCompanies = { Text = cboFirmNumber.Text},
                dtFrom = { Text = dtpFinStartDt.DateTime.ToString("dd/MM/yyyy") },
                laySelectCri = { Visibility = Visibility.Hidden },
                txtAccCode = { IsReadOnly = true, Visibility = Visibility.Hidden },
                layoutItem10 = {Visibility = Visibility.Hidden},
                dtTo = { Text = dtpFinEndDt.DateTime.ToString("dd/MM/yyyy") },
                layAccDetails = {DataContext = _FinancialDataContext},
                txtAccCodeZoom = { Visibility = Visibility.Visible , 
                 Text = lkpClientCode.Text,
                                    IsReadOnly = true
                 },
            };
          
            _FinanceScreen.objFilterCriteria.EntireExchange = _FinancialDataContext.EntireExchange;
            _FinanceScreen.objFilterCriteria.EntireOperation = 1;
            _FinanceScreen.listExchange = cboFinExchange.ItemsSource as List<Model.getExchangemaster>;
            _FinanceScreen._CurrActionControl = _FinanceScreen.navCrud;
            // Repeats the hiding done in the initializer, and also hides layAccDetails after its
            // DataContext was set. The totals group below is shown as a collapsible box that
            // starts collapsed.
            _FinanceScreen.laySelectCri.Visibility = Visibility.Hidden;
            _FinanceScreen.layAccDetails.Visibility = Visibility.Hidden;
            _FinanceScreen.laygrpAccDetails.View = DevExpress.Xpf.LayoutControl.LayoutGroupView.GroupBox;
            _FinanceScreen.laygrpAccDetails.Header = "Totals View";
            _FinanceScreen.laygrpAccDetails.IsCollapsible = true;
            _FinanceScreen.laygrpAccDetails.IsCollapsed = true;
            tbFinancialStatement.Content = _FinanceScreen;
            GenerateTabItem(DashBoardForms.FinancialStatement, "Financial Statement", _FinanceScreen, vTabName);

        }
        private void CreateUltimateDelivery(string vTabName)
        {
            // Commas in the firm number text are turned into semicolons before being passed, so
            // "X,Y" becomes "X;Y".
            var vdpnumber = cboFirmNumber.Text;
            // GetSelectedClient is called once for the code and once for the name. The branch code
            // is passed as an empty string.
            _UltimateDeliveryStatus = new UltimateDeliveryStatus(FormTypeName.Screen,
                vdpnumber.Replace(",", ";"),
                dtpPoaDt.DateTime,
                _lcClientCode: GetSelectedClient().OOWNCODE,
                _lcClientName: GetSelectedClient().FIBSACCT,
                _lcBrCode: "",
                _lcOptionName: _OptionName
                );
            _UltimateDeliveryStatus.lytGrpSelection.Visibility = Visibility.Hidden;
            _UltimateDeliveryStatus.IsDashBoard = true;
            GenerateTabItem(DashBoardForms.UltimateDlvSts, "Ultimate Delivery Status", _UltimateDeliveryStatus, vTabName);

        }
        /// <summary>
        /// Reuses the notional profit and loss screen for beneficiary holding, selected by its
        /// option string. It renames the first tab item, which throws an InvalidCastException if
        /// that item is not a DXTabItem.
        /// </summary>
        private void CreatBeneficiaryHolding(string vTabName)
        {
            _BeneficiaryHolding = new NotionalProfitLossDerScreen("brClientWise218");
            ((DXTabItem)_BeneficiaryHolding.TabControl.Items[0]).Header = "Beneficiary Holding";
            _BeneficiaryHolding.layoutGroup1.Visibility =Visibility.Hidden;
            // Called after the screen is assigned to _BeneficiaryHolding and before the tab is
            // generated.
            UpdateBeneficiaryHolding();
            GenerateTabItem(DashBoardForms.BeneficiaryHol, "Beneficiary Holding", _BeneficiaryHolding, vTabName);
        }
        /// <summary>
        /// Unlike most creators, this keeps an existing brokerage screen and builds one only when
        /// none exists; the static callback is reassigned on every call.
        /// </summary>
        private void CreatBrokerageDetails(string vTabName)
        {
            if (_BrokerageDet == null)
                _BrokerageDet = new BrokerageDashBoard();
            BrokerageDashBoard.UpdateTabIndicator = UpdateCommonTabIndicator;
            GenerateTabItem(DashBoardForms.Brokeragestatemt, "Brokerage Details", _BrokerageDet, vTabName);
        }
        /// <summary>
        /// Builds a fresh margin screen whose parameter takes the dashboard's tdTransactiondate and
        /// sets tnAngleselection to 1.
        /// </summary>
        private void CreatMarginDetails(string vTabName)
        {
            _Margindetails = new DashBoardScreen(DashBoardForms.Margin) 
            {
                _Marginparam = new moddashBoardmarginparam
                {
                    dTransactiondate = tdTransactiondate,tnAngleselection=1
                }
            };
            GenerateTabItem(DashBoardForms.Margin, "Margin Details", _Margindetails, vTabName);
        }
        /// <summary>
        /// Builds a CashSegCumulative screen for the cash report, selected by its OptionType
        /// string. The grid columns are generated only after OptionType has been assigned, and the
        /// chained assignment hides four layout groups at once.
        /// </summary>
        private void CreatGlobalReportCash(string vTabName)
        {
            _CashSegCumulative = new CashSegCumulative(true);
            ((DXTabItem)_CashSegCumulative.TabControl.Items[0]).Header = "Global Report Cash";
            _CashSegCumulative.OptionType = "glnocade235";
            _CashSegCumulative.GridColumGenerator();
            _CashSegCumulative.lyoutgrp.Visibility = _CashSegCumulative.lgroupCrocin.Visibility =
                _CashSegCumulative.layoutGroup6.Visibility =
                    _CashSegCumulative.layoutGroup4.Visibility=  Visibility.Hidden;
         
            // This static callback is shared with the derivative report below, which assigns the
            // same method, so either creator leaves it in the same state.
            CashSegCumulative.UpdateTabIndicator = UpdateCommonTabIndicator;
            GenerateTabItem(DashBoardForms.GlobalCash, "Global Report Cash", _CashSegCumulative, vTabName);
        }
        /// <summary>
        /// Same construction as the cash report, differing only in header and OptionType string.
        /// </summary>
        private void CreatGlobalReportDerivative(string vTabName)
        {
            _DerivSegCumulative = new CashSegCumulative(true);
            ((DXTabItem)_DerivSegCumulative.TabControl.Items[0]).Header = "Global Report Derivative";
            _DerivSegCumulative.OptionType = "glnocade239";
            _DerivSegCumulative.GridColumGenerator();
            _DerivSegCumulative.lyoutgrp.Visibility = _DerivSegCumulative.lgroupCrocin.Visibility =
                _DerivSegCumulative.layoutGroup6.Visibility =
                    _DerivSegCumulative.layoutGroup4.Visibility = Visibility.Hidden;
          
            CashSegCumulative.UpdateTabIndicator = UpdateCommonTabIndicator;
            GenerateTabItem(DashBoardForms.GlobalDerivetive, "Global Report Derivative", _DerivSegCumulative, vTabName);
        }
        /// <summary>
        /// Reuses an existing images screen and refreshes its client code on each call. The
        /// depository sections are only ever hidden here, never shown again, so on a reused
        /// instance a section hidden earlier stays hidden.
        /// </summary>
        private void CreatImages(string vTabName)
        {
            if (_DashBoardImages == null)
                _DashBoardImages = new DashBoardImages();
            _DashBoardImages.ClientCode = ClientCode;
            if (!IsEnableNSDL)
                _DashBoardImages.acrNSDL.Visibility = Visibility.Hidden;
            if (!IsEnableCDSL)
                _DashBoardImages.acrCDSL.Visibility = Visibility.Hidden;
            if (!IsEnableCCM)
                _DashBoardImages.acrCCM.Visibility = Visibility.Hidden;
            GenerateTabItem(DashBoardForms.Images, "Images", _DashBoardImages, vTabName);
        }
       /// <summary>
       /// Reuses an existing notes screen and refreshes its client code and name on each call.
       /// </summary>
       private void CreatNotes(string vTabName)
       {
           if (_DashBoardNotes == null)
               _DashBoardNotes = new DashBoardNotes();
            _DashBoardNotes.ClientCode = ClientCode;
            _DashBoardNotes.ClientName = ClientName;
            GenerateTabItem(DashBoardForms.Notes, "Notes", _DashBoardNotes, vTabName);
        }
        /// <summary>
        /// Builds a new risk monitor screen for the current client and fills the dashboard's own
        /// cboSelectionCriteria with seventeen fixed options.
        /// </summary>
        private void CreatRiskDetails(string vTabName)
        {
            _MarRiskMonitordashboard = new MarRiskMonitordashboard();
           MarRiskMonitordashboard.UpdateTabIndicator = UpdateCommonTabIndicator;

            _MarRiskMonitordashboard.tcClientcode = ClientCode;
            var mList = new List<GetMarRiskMonitor>
            {
                #region List fill
                new GetMarRiskMonitor {Criteria = "Clear Stocks"},
                new GetMarRiskMonitor {Criteria = "Product Group"},
                new GetMarRiskMonitor {Criteria = "Categorized Clients"},
                new GetMarRiskMonitor {Criteria = "Ignore Span"},
                new GetMarRiskMonitor {Criteria = "Clear Financial Balance"},
                new GetMarRiskMonitor {Criteria = "Balance Margin"},
                new GetMarRiskMonitor {Criteria = "Ignore Max Position"},
                new GetMarRiskMonitor {Criteria = "Login Firm Setting"},
                new GetMarRiskMonitor {Criteria = "Future Receipt"},
                new GetMarRiskMonitor {Criteria = "Exclude Suspended Scrip"},
                new GetMarRiskMonitor {Criteria = "Ledger Balance"},
                new GetMarRiskMonitor {Criteria = "Net Margin"},
                new GetMarRiskMonitor {Criteria = "Ignore POA Benefit"},
                new GetMarRiskMonitor {Criteria = "Include Margin A/c"},
                new GetMarRiskMonitor {Criteria = "User Defined Column"},
                new GetMarRiskMonitor {Criteria = "Transfer Mode Clearance"},
                new GetMarRiskMonitor {Criteria = "Ignore Adhoc Amount"},
                #endregion
            };
            // Display and value members are both Criteria, so the value of a selected item is the
            // same text that is shown.
            cboSelectionCriteria.DisplayMember = "Criteria";
            cboSelectionCriteria.ValueMember = "Criteria";
            cboSelectionCriteria.ItemsSource = mList;
            GenerateTabItem(DashBoardForms.Risksheil, "Risk Details", _MarRiskMonitordashboard, vTabName);
        }
        /// <summary>
        /// Builds a new SEBI MTF screen and fills the dashboard's ccboIncludeCriteria with four
        /// fixed options held in STr1.
        /// </summary>
        private void CreatSEBIMTFPosition(string vTabName)
        {
            _SEBIMtfRpt = new SEBIMtfReport();
           SEBIMtfReport.UpdateTabIndicator = UpdateCommonTabIndicator;


            var vList = new List<tbllds>
            {
                new tbllds {STr1 = "Include FO Balance"},
                new tbllds {STr1 = "Include Margin A/c"},
                new tbllds {STr1 = "Clear Balance"},
                new tbllds {STr1 = "Transfer Mode Clearance"}
            };
            ccboIncludeCriteria.ItemsSource = vList;
            GenerateTabItem(DashBoardForms.SEBIMTFRPT, "SEBI MTF Position", _SEBIMtfRpt, vTabName);
        }
        /// <summary>
        /// Returns without creating anything when NSDL is disabled. The screen and parameter fields
        /// keep their current values, and UpdateDpParam and GetNSDLData do not touch NSDL fields
        /// while the flag is off.
        /// </summary>
        private void CreatNSDLHolding(string vTabName)
        {
            if (!IsEnableNSDL)
                return;
            _NSDLHolding = new DashBoardScreen(DashBoardForms.NSDLHolding);
            _NSDLHoldingParam = new modDashBoardDPParam();
            GenerateTabItem(DashBoardForms.NSDLHolding, "NSDL Holding", _NSDLHolding, vTabName);
        }
        private void CreatNSDLStatement( string vTabName)
        {
            if (!IsEnableNSDL)
                return;
            // The transaction screen additionally shows its bottom grid group, capped at 150 units
            // high.
            _NSDLTransaction = new DashBoardScreen(DashBoardForms.NSDLTransaction);
            _NSDLTransaction.lytGrpGridBottom.Visibility = Visibility.Visible;
            _NSDLTransaction.lytGrpGridBottom.MaxHeight = 150;
            _NSDLTransactionParam = new modDashBoardDPParam();
           
            GenerateTabItem(DashBoardForms.NSDLTransaction, "NSDL Transaction", _NSDLTransaction, vTabName);
        }
        private void CreatNSDLLedger(string vTabName)
        {
            if (!IsEnableNSDL)
                return;
            _NSDLLedger = new DashBoardScreen(DashBoardForms.NSDLLedger);
            _NSDLLedgerParam = new modDashBoardDPParam();
            GenerateTabItem(DashBoardForms.NSDLLedger, "NSDL Ledger", _NSDLLedger, vTabName);
        }
        private void CreatNSDLInstruction(string vTabName)
        {
            if (!IsEnableNSDL)
                return;
            _NSDLInstruction = new DashBoardScreen(DashBoardForms.NSDLInstruction);
            _NSDLInstructionParam = new modDashBoardDPParam();
            // Runs after the screen and parameter are assigned, with true as its argument.
            FillInstructionType(true);
            GenerateTabItem(DashBoardForms.NSDLInstruction, "NSDL Instruction", _NSDLInstruction, vTabName);
        }
        private void CreatNSDLClientInfo(string vTabName)
        {
            if (!IsEnableNSDL)
                return;
            // Client information uses DashBoardClientInfo rather than DashBoardScreen, shows its
            // grid group, and sets that type's static tab indicator callback.
            _NSDLClientInfo = new DashBoardClientInfo(DashBoardForms.NSDLClientInfo);
            _NSDLClientInfo.lytGrpGrid.Visibility = Visibility.Visible;
            DashBoardClientInfo.UpdateTabIndicator = UpdateCommonTabIndicator;
            _NSDLClientInfoParam =new modDashBoardDPParam();
            GenerateTabItem(DashBoardForms.NSDLClientInfo, "NSDL Client Information", _NSDLClientInfo, vTabName);
        }
        /// <summary>
        /// Same pattern as the NSDL creators, guarded by the CDSL flag. In UpdateDpParam the
        /// holding parameter this creates is filled only when lstDPDetails has entries.
        /// </summary>
        private void CreatCDSLHolding(string vTabName)
        {
            if (!IsEnableCDSL)
                return;
            _CDSLHolding = new DashBoardScreen(DashBoardForms.CDSLHolding);
            _CDSLHoldingParam = new modDashBoardDPParam();
            GenerateTabItem(DashBoardForms.CDSLHolding, "CDSL Holding", _CDSLHolding, vTabName);
        }
        
    }
}
