/*
 * Refreshes every child panel of the client dashboard that has been created, in a fixed order, by
 * copying the dashboard's current client, dates and filter choices into it and then calling that
 * panel's own load method. A panel whose field is null is skipped. The selected client is read
 * once and shared by most blocks. The cash and derivative blocks share one method variable that is
 * reassigned between them. The margin risk monitor block comes last and checks its dates and
 * percentages first: a failed check shows a message and returns, so only that panel goes unloaded.
 */
using AppControls;
using DevExpress.Data.Filtering;
using DevExpress.Xpf.Data;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.LayoutControl;
using DevExpress.XtraPrinting.Native.LayoutAdjustment;
using DevExpress.XtraRichEdit.Fields;
using FenraTo;
using FenraTo.CustomControl;
using Microsoft.Win32;
using Model;
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Forms;
using Helper = FenraTo.Helper;

namespace FenraTo.QuanevoData.ClientwiseDetails
{
    public partial class DashBorad : BaseControl, IBaseControl
    {

		#region Refresh


		private void RefreshClick()
		{
			UpdateProcessing();
			// Both holding close-date pickers are overwritten with the market date on every
			// refresh, so any date picked there separately does not survive a refresh.
			dtpNSDLHldgClsDate.DateTime = dtpCDSLHldgClsDate.DateTime = dtpMarketDt.DateTime;
			// The selected client is read once here and its OOWNCODE, BRCODE and FIBSACCT feed the
			// SEBI MTF, portfolio, segment, ageing, NBFC, contract, transactions, snapshot and
			// brokerage blocks below.
			var objSelectedClient = GetSelectedClient();
			if (_FinanceScreen != null)
			{
				UpdateFinancialDatacontext();
				_FinanceScreen.IsDashBoard = true;
				// A date that formats as 01/01/0001 is the default DateTime, i.e. never set, so
				// the grid context's start date is used instead; the end date gets the same
				// fallback next.
				if (_FinancialDataContext != null && _FinancialGridContext != null && _FinancialDataContext.StartDate.ToString("dd/MM/yyyy") == "01/01/0001")
					_FinancialDataContext.StartDate = _FinancialGridContext.StartDate;
				if (_FinancialDataContext != null && _FinancialGridContext != null && _FinancialDataContext.EndDate.ToString("dd/MM/yyyy") == "01/01/0001")
					_FinancialDataContext.EndDate = _FinancialGridContext.EndDate;
				// The screen gets the dashboard's own criteria objects, so the IncludeMargin flag
				// written two lines down goes into whatever object objFilterCriteria now refers
				// to.
				_FinanceScreen.objFilterCriteria = _FinancialDataContext;
				_FinanceScreen.objFilterOfGrid = _FinancialGridContext;
				_FinanceScreen.dtFrom.Text = dtpFinStartDt.DateTime.ToString("dd/MM/yyyy");
				_FinanceScreen.dtTo.Text = dtpFinEndDt.DateTime.ToString("dd/MM/yyyy");
				_FinanceScreen.objFilterCriteria.IncludeMargin = chkFinIncludeMargin.IsChecked == true ? 1 : 0;
				_FinanceScreen.FillGridData();
			}
			if (_ClientInfo != null)
			{
				_ClientInfo.Clientcode = ClientCode;
				// Both client-info panels call the same GetClientInformation and differ only by
				// the OptType string set before it.
				_ClientInfo.OptType = "LDClientMaster";
				_ClientInfo.GetClientInformation();
			}
			if (_CCMClientInfo != null)
			{
				_CCMClientInfo.Clientcode = ClientCode;
				_CCMClientInfo.OptType = "CCMClientMaster";
				_CCMClientInfo.GetClientInformation();
			}
			// This panel is refreshed only when both the panel and its data context exist.
			if (_UltimateDeliveryStatus != null && _UltimateDeliveryDataContext != null)
			{
				UpdateUltimateDataContext();
				_UltimateDeliveryStatus.CallNetFinalDelivery();
			}
			// Runs between the delivery and margin panels, before the misc block below reads the
			// NSDL and CDSL BO ids from the common params.
			GetNSDLData();
			if (_Margindetails != null)
			{
				_Margindetails._Marginparam.dTransactiondate = dtpTrnDt.DateTime;
				_Margindetails.ClientCode = ClientCode;
				_Margindetails.GetMethodData(false, "", "", "");
			}
			if (_DashBoardNotes != null)
			{
				_DashBoardNotes.ClientCode = ClientCode;
				_DashBoardNotes.ClientName = ClientName;
				_DashBoardNotes.GetNotes();
			}
			if (_BeneficiaryHolding != null)
			{
				UpdateBeneficiaryHolding();
				_BeneficiaryHolding.RefreshClick();
			}
			if (_SEBIMtfRpt != null)
			{
				// Finds the product whose trimmed description is exactly SEBI MTF; if the list has
				// no such entry the SEBI MTF panel is left as it was.
				var productdetails = (cboFinProduct.ItemsSource as List<ProductMaster>).Where(x => x.CPRODUCTDESCRIPTION.Trim() == "SEBI MTF").FirstOrDefault();
				if (productdetails != null)
				{
					_SEBIMtfRpt._SebiParam.tnProductcode = productdetails.NPRODUCTCODE;
					_SEBIMtfRpt._SebiParam.tcProducttype = productdetails.CPRODTYPE;
					_SEBIMtfRpt._SebiParam.tdStartdate = dtpTrnDt.DateTime;
					_SEBIMtfRpt._SebiParam.tdEnddate = _SEBIMtfRpt.tdFinancedate;
					// The client filter is code and branch joined by a comma; for example OOWNCODE
					// "A001 " and BRCODE "BR1" give "A001,BR1" once the code is trimmed.
					_SEBIMtfRpt._SebiParam.tcClientFilter = objSelectedClient.OOWNCODE.Trim() + "," + objSelectedClient.BRCODE;
					// The four range fields are emptied, leaving the filter string above as the
					// only client selector set here.
					_SEBIMtfRpt._SebiParam.tcStartclientcode = _SEBIMtfRpt._SebiParam.tcEndclientcode = _SEBIMtfRpt._SebiParam.tcStartclientname = _SEBIMtfRpt._SebiParam.tcEndclientname = "";
					_SEBIMtfRpt._SebiParam.tcFirmFilter = CurrentCompany.Firmnumber;
					_SEBIMtfRpt._SebiParam.tnManualvalfactor = Convert.ToDouble(spnValFact.Value);
					_SEBIMtfRpt._SebiParam.tnRiskpercentage = Convert.ToDouble(spnRiskPer.Value);
					_SEBIMtfRpt._SebiParam.tdFoPayindate = _SEBIMtfRpt.tdMarketdate;
					_SEBIMtfRpt._SebiParam.tnAngleselection = 1;
					_SEBIMtfRpt._SebiParam.tdSqoffdate = _SEBIMtfRpt._SebiParam.tdFopayoutdate = _SEBIMtfRpt.tdVardate;
					// Each flag is 1 when its label appears anywhere in the combo text; text
					// "Include FO Balance, Clear Balance" gives 1, 0, 1, 0 for these four lines.
					_SEBIMtfRpt._SebiParam.tnIncludefobalance = ccboIncludeCriteria.Text.Contains("Include FO Balance") ? 1 : 0;
					_SEBIMtfRpt._SebiParam.tnIncludemarginaccount = ccboIncludeCriteria.Text.Contains("Include Margin A/c") ? 1 : 0;
					_SEBIMtfRpt._SebiParam.tnClearbalance = ccboIncludeCriteria.Text.Contains("Clear Balance") ? 1 : 0;
					_SEBIMtfRpt._SebiParam.tnTransfermodeclearance = ccboIncludeCriteria.Text.Contains("Transfer Mode Clearance") ? 1 : 0;
					_SEBIMtfRpt._SebiParam.tdFundedstockdate = _SEBIMtfRpt.tdFundStkdate;
					_SEBIMtfRpt.tcClientcode = ClientCode;
					_SEBIMtfRpt.CommandRefresh();
				}
			}

			if (_MiscDetails != null)
			{
				_MiscDetails.ClientCode = ClientCode;
				_MiscDetails.NSDLCode = _NSDLCommonParam.cBoid;
				_MiscDetails.CDSLCode = _CDSLCommonParam.cBoid;
				_MiscDetails.MISCDataContext.DFinStdate = dtpFinStartDt.DateTime;
				_MiscDetails.MISCDataContext.DFinEnddate = dtpFinEndDt.DateTime;
				_MiscDetails.MISCDataContext.tcFirmFilter = cboFirmNumber.Text;
				// Called after the finance dates and firm filter are written to MISCDataContext
				// and before GetMethodData loads the panel.
				UpdateMISCDataContext();
				_MiscDetails.GetMethodData();
			}
			// The cash method is read here and used by the cash block; the derivative block
			// replaces this variable with its own method.
			var _Method = cboMethod.SelectedItem as GetMarRiskMonitor;
			if (_CashDerFinPortfolio != null)
			{
				// Company dates are stored as dd/MM/yyyy strings and parsed with en-GB; text in
				// any other shape makes ParseExact throw FormatException.
				_CashDerFinPortfolio.dtFrom.DateTime = DateTime.ParseExact(CurrentCompany.GlobalStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
				_CashDerFinPortfolio.dtTo.DateTime = DateTime.Today;
				_CashDerFinPortfolio.dtfin.DateTime = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
				_CashDerFinPortfolio.dtPOA.DateTime = dtpPoaDt.DateTime;
				_CashDerFinPortfolio.param.OOWNCODE = objSelectedClient.OOWNCODE;
				_CashDerFinPortfolio.param.AcctName = objSelectedClient.FIBSACCT;
				_CashDerFinPortfolio.param.BRCODE = objSelectedClient.BRCODE;
				_CashDerFinPortfolio.IsDashBoard = true;
				_CashDerFinPortfolio.CommandRefrsh();
            }

            if (_CashSegCumulative != null)
			{
				_CashSegCumulative.OptionType = _Method.MenuId;
				_CashSegCumulative.GetMethodtype();

				// For this menu id, index 1 is chosen only when Terminal is exactly Normal
				// Terminal; a blank or any other terminal gives index 0.
				if (_Method.MenuId == "glnocade235")
				{
					_CashSegCumulative.cbcMethod.SelectedIndex = string.IsNullOrWhiteSpace(_Method.Terminal) || _Method.Terminal != "Normal Terminal" ? 0 : 1;
				}
				_CashSegCumulative.IsDashBoard = true;
				_CashSegCumulative.GridColumGenerator();
				// Four layout groups of the embedded screen are hidden while it is shown on the
				// dashboard.
				_CashSegCumulative.lyoutgrp.Visibility = _CashSegCumulative.lgroupCrocin.Visibility = _CashSegCumulative.layoutGroup6.Visibility = _CashSegCumulative.layoutGroup4.Visibility = Visibility.Hidden;
				// A fresh criteria object is made on every refresh, so no client values from an
				// earlier refresh carry over; it must exist before the client code is written into
				// it below.
				_CashSegCumulative.objClientListCriteria = new CashSegmentClientEntitySC();
				_CashSegCumulative.cbcExchange.EditValue = cbcExchange.Text;
				_CashSegCumulative.cbcBookType.EditValue = cbcBookType.Text;
				_CashSegCumulative.cbcFirm.EditValue = cboFirmNumber.Text;
				_CashSegCumulative.cboProduct.EditValue = cboFinProduct.Text;
				// A blank terminal becomes a single space rather than an empty string.
				_CashSegCumulative.cbcMethod.Text = string.IsNullOrWhiteSpace(_Method.Terminal) ? " " : _Method.Terminal;
				_CashSegCumulative.chkinclude.IsChecked = _Method.Criteria.Contains("Include Charges");
				// The chained assignment puts the client code in the filter field, the criteria
				// object and the account-code editor at once.
				_CashSegCumulative.leAccCode.EditValue = _CashSegCumulative.objClientListCriteria.OOWNCODE = _CashSegCumulative._ClientFilter = objSelectedClient.OOWNCODE;
				_CashSegCumulative.txtAccName.EditValue = _CashSegCumulative.objClientListCriteria.FIBSACCT = objSelectedClient.FIBSACCT;
				_CashSegCumulative.objClientListCriteria.BrCode = objSelectedClient.BRCODE;
				_CashSegCumulative.spnSettlement.Text = spnSettlement.Text;
				_CashSegCumulative.spnSettleTo.Text = spnSettleTo.Text;
				_CashSegCumulative.ddpFromDate.Text = ddpFromDate.Text;
				_CashSegCumulative.ddpToDate.EditValue = ddpToDate.Text;
				_CashSegCumulative.FinalCashSegmentCumul(_CashSegCumulative.OptionType, true, "");
            }
            
            if (_DerivSegCumulative != null)
			{
				// From here on the shared variable holds the derivative method, so the cash block
				// above must run first to use the cash method.
				_Method = cboDervMethod.SelectedItem as GetMarRiskMonitor;
				_DerivSegCumulative.OptionType = _Method.MenuId;
				_DerivSegCumulative.GetMethodtype();
				// For this menu id the terminal text picks the method index: Expiry gives 1,
				// Normal Terminal 3, Expiry Terminal 4, and anything else, including blank, 0.
				if (_Method.MenuId == "glnocade239")
				{
					switch (_Method.Terminal)
					{
						case "Expiry":
							_DerivSegCumulative.cbcMethod.SelectedIndex = 1;
							break;
						case "Normal Terminal":
							_DerivSegCumulative.cbcMethod.SelectedIndex = 3;
							break;
						case "Expiry Terminal":
							_DerivSegCumulative.cbcMethod.SelectedIndex = 4;
							break;
						default:
							_DerivSegCumulative.cbcMethod.SelectedIndex = 0;
							break;
					}
				}
				_DerivSegCumulative.IsDashBoard = true;
				_DerivSegCumulative.GridColumGenerator();
				_DerivSegCumulative.objClientListCriteria = new CashSegmentClientEntitySC();
				_DerivSegCumulative.lyoutgrp.Visibility = _DerivSegCumulative.lgroupCrocin.Visibility = _DerivSegCumulative.layoutGroup6.Visibility = _DerivSegCumulative.layoutGroup4.Visibility = Visibility.Hidden;
				_DerivSegCumulative.cbcExchange.EditValue = cbcExchange.Text;
				_DerivSegCumulative.cbcBookType.EditValue = cbcBookType.Text;
				_DerivSegCumulative.cbcFirm.EditValue = cboFirmNumber.Text;
				_DerivSegCumulative.cboProduct.EditValue = cboFinProduct.Text;
				_DerivSegCumulative.cbcMethod.Text = string.IsNullOrWhiteSpace(_Method.Terminal) ? " " : _Method.Terminal;
				_DerivSegCumulative.chkinclude.IsChecked = _Method.Criteria.Contains("Include Charges");
				_DerivSegCumulative.leAccCode.EditValue = _DerivSegCumulative.objClientListCriteria.OOWNCODE = _DerivSegCumulative._ClientFilter = objSelectedClient.OOWNCODE;
				_DerivSegCumulative.txtAccName.EditValue = _DerivSegCumulative.objClientListCriteria.FIBSACCT = objSelectedClient.FIBSACCT;
				_DerivSegCumulative.objClientListCriteria.BrCode = objSelectedClient.BRCODE;
				_DerivSegCumulative.spnSettlement.Text = spnSettlement.Text;
				_DerivSegCumulative.spnSettleTo.Text = spnSettleTo.Text;
				_DerivSegCumulative.ddpFromDate.Text = ddpFromDate.Text;
				_DerivSegCumulative.ddpToDate.EditValue = ddpToDate.Text;
				_DerivSegCumulative.FinalCashSegmentCumul(_DerivSegCumulative.OptionType, true, "");
			}
			if (_DrCrAgeing != null)
			{
				_DrCrAgeing.tcClientcode = objSelectedClient.OOWNCODE;
				_DrCrAgeing.CommandRefresh();
			}
			
			if (_NBFCFund != null)
			{
				_NBFCFund.tcClientcode = objSelectedClient.OOWNCODE;
				_NBFCFund.tdFinancedate = dtpTrnDt.DateTime;
				_NBFCFund.tdMarketdate = dtpMarketDt.DateTime;
				_NBFCFund.tdPoadate = dtpPoaDt.DateTime;
				_NBFCFund.CommandRefresh();
			}
			if (_DashDigitalContract != null)
			{
				_DashDigitalContract.tcClientCode = objSelectedClient.OOWNCODE;
				_DashDigitalContract.dtpStart = ddpFromDate.DateTime;
				_DashDigitalContract.dtpEnd = ddpToDate.DateTime;
				_DashDigitalContract.PageLoad();
			}
			if (_TransactionsScreen != null)
			{
				// A new GUID is stored in FileExt on each refresh of the transactions panel.
				FileExt = Guid.NewGuid().ToString();
				// The settlement codes control is given this dashboard's UpdateCommonTabIndicator
				// before the working sheet tab is marked Processing and settlement details are
				// requested.
				SettlementWiseCodes.UpdateTabIndicator = new Action<Model.DashBoardForms, Model.PageStatus>(UpdateCommonTabIndicator);
				_TransactionsScreen.cntrlSettlementWiseCodes.objNotPrfLossFilterCriteria.TransactionDate = _TransactionsScreen.cntrlSettlementWiseCodes.dtTransaction.DateTime = dtpTrnDt.DateTime;
				_TransactionsScreen.cntrlSettlementWiseCodes.objNotPrfLossFilterCriteria.OOWNCODE = _TransactionsScreen.cntrlSettlementWiseCodes.ctxtAccCode.Text = objSelectedClient.OOWNCODE;
				_TransactionsScreen.cntrlSettlementWiseCodes.IsDashBoard = _TransactionsScreen.IsDashBoard = true;
				UpdateCommonTabIndicator(Model.DashBoardForms.WorkingSheetScreen, Model.PageStatus.Processing);
				_TransactionsScreen.cntrlSettlementWiseCodes.CallSettlementDetails();
			}
			if (_ClientSnapShot != null)
			{
				_ClientSnapShot.cboClientCode.Text = _ClientSnapShot.tcClientCode = objSelectedClient.OOWNCODE;
				_ClientSnapShot.getData();
			}
			if (_BrokerageDet != null)
			{
				_BrokerageDet.tdStartDate = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
				_BrokerageDet.tdEndDate = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
				// Client code, branch and a trailing semicolon; for example A001 and BR1 give
				// "A001,BR1;".
				_BrokerageDet.ClientCode = ClientCode + "," + objSelectedClient.BRCODE + ";";
				_BrokerageDet.GetBrokerageDet();
			}

            if (_MarRiskMonitordashboard != null)
            {
				_MarRiskMonitordashboard.tcClientcode = ClientCode;
				// Each date is read from the picker's display text, passed through Helper.year4Dig
				// and parsed as dd/MM/yyyy in en-GB.
				_MarRiskMonitordashboard.tdTransactiondate = DateTime.ParseExact(Helper.year4Dig(dtpTrnDt.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

				_MarRiskMonitordashboard.tdCashPayindate = DateTime.ParseExact(Helper.year4Dig(dtxtCashPayindate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

				_MarRiskMonitordashboard.tdFOPayindate = DateTime.ParseExact(Helper.year4Dig(dtxtFOPayindate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

				// Day gaps are checked in order. With a trade date on the 10th, a cash pay-in on
				// the 10th fails here, on the 11th fails the T+2 check, and on the 12th passes.
				// The F&O pay-in must be at least one day after the trade date and may equal but
				// not follow the cash pay-in date.
				if ((_MarRiskMonitordashboard.tdCashPayindate - _MarRiskMonitordashboard.tdTransactiondate).Days <= 0)
				{
					MessageHelper.Show("Transaction Date can not be greater than or equal to Cash Pay-in Date");
					// Returning ends the whole refresh, but as this is the last block only the
					// risk monitor stays unloaded.
					return;
				}
				if ((_MarRiskMonitordashboard.tdCashPayindate - _MarRiskMonitordashboard.tdTransactiondate).Days <= 1)
				{
					MessageHelper.Show("Cash Pay-in Date should be in T+2 Format");
					return;
				}
				if ((_MarRiskMonitordashboard.tdFOPayindate - _MarRiskMonitordashboard.tdTransactiondate).Days <= 0)
				{
					MessageHelper.Show("Transaction Date can not be greater than or equal to F & O Pay-in Date");
					return;
				}
				if ((_MarRiskMonitordashboard.tdCashPayindate - _MarRiskMonitordashboard.tdFOPayindate).Days < 0)
				{
					MessageHelper.Show("F & O Pay-in Date can not be greater than Cash Pay-in Date");
					return;
				}

				// Blank text means 0; a typed value is converted from Text and rejected if
				// negative. The profit and haircut fields below follow the same rule.
				if (ntxtlosspercentage.DisplayText != "")
				{
					_MarRiskMonitordashboard.tnlosspercentage = Convert.ToDouble(ntxtlosspercentage.Text);
					if (_MarRiskMonitordashboard.tnlosspercentage < 0)
					{
						MessageHelper.Show("Loss % should be greater than or equal to Zero");
						return;
					}
				}
				else
				{
					_MarRiskMonitordashboard.tnlosspercentage = 0;
				}
				if (ntxtProfitpercentage.DisplayText != "")
				{
					_MarRiskMonitordashboard.tnProfitpercentage = Convert.ToDouble(ntxtProfitpercentage.Text);
					if (_MarRiskMonitordashboard.tnProfitpercentage < 0)
					{
						MessageHelper.Show("Profit % should be greater than or equal to Zero");
						return;
					}
				}
				else
				{
					_MarRiskMonitordashboard.tnProfitpercentage = 0;
				}
				if (ntxtHaircut.DisplayText != "")
				{
					_MarRiskMonitordashboard.tnHaircut = Convert.ToDouble(ntxtHaircut.Text);
					if (_MarRiskMonitordashboard.tnHaircut < 0)
					{
						MessageHelper.Show("Hair Cut % should be greater than or equal to Zero");
						return;
					}
				}
				else
				{
					_MarRiskMonitordashboard.tnHaircut = 0;
				}

				if (ntxtOssalesper.DisplayText != "")
				{
					_MarRiskMonitordashboard.tnOssalespercentage = Convert.ToDouble(ntxtOssalesper.Text);
					// Only magnitudes up to 100 pass, so -100 and 100 are accepted while -150 is
					// rejected, with the field passed along to the message.
					if (Math.Abs(_MarRiskMonitordashboard.tnOssalespercentage) > 100)
					{
						AppControls.MessageHelper.Show("Range of Outstanding Sales varies from -100 to 100", "Outstanding Sales Problem", ntxtOssalesper);
						return;
					}
				}


				_MarRiskMonitordashboard.lcFirmstring = cboFirmNumber.Text;
				_MarRiskMonitordashboard.tcExchangeFilter = ccboExchange.Text;

				// Angle selection is 1 in both branches; only the product-group flag depends on
				// whether Product Group appears in the criteria text.
				if (cboSelectionCriteria.Text.Contains("Product Group"))
				{
					_MarRiskMonitordashboard.tnAngleselection = 1;
					_MarRiskMonitordashboard.tnProductgroup = 1;
				}
				else
				{
					_MarRiskMonitordashboard.tnAngleselection = 1;
					_MarRiskMonitordashboard.tnProductgroup = 0;
				}
				if (cboSelectionCriteria.Text.Contains("Categorized Clients"))
				{
					_MarRiskMonitordashboard.tlCategoryclient = true;
				}
				else
				{
					_MarRiskMonitordashboard.tlCategoryclient = false;
				}

				if (cboSelectionCriteria.Text.Contains("Balance Margin"))
				{
					_MarRiskMonitordashboard.tnBalancemargin = 1;
				}
				else
				{
					_MarRiskMonitordashboard.tnBalancemargin = 0;
				}

				if (cboSelectionCriteria.Text.Contains("Ignore Span"))
				{
					_MarRiskMonitordashboard.tnIgnorespan = 1;
				}
				else
				{
					_MarRiskMonitordashboard.tnIgnorespan = 0;
				}

				if (cboSelectionCriteria.Text.Contains("Clear Financial Balance"))
				{
					_MarRiskMonitordashboard.tnClearbalance = 1;
				}
				else
				{
					_MarRiskMonitordashboard.tnClearbalance = 0;
				}

				// A filled field also sets tnOssalesper (tnOssalespercentage was set above); a
				// blank field zeroes both.
				if (ntxtOssalesper.DisplayText != "")
				{
					_MarRiskMonitordashboard.tnOssalesper = Convert.ToDouble(ntxtOssalesper.Text);

				}
				else
				{
					_MarRiskMonitordashboard.tnOssalespercentage = _MarRiskMonitordashboard.tnOssalesper = 0;
				}

                if (cboSelectionCriteria.Text.Contains("Clear Stocks"))
                {
					_MarRiskMonitordashboard.tnClearStocks = 1;

				}
                else
                {
					_MarRiskMonitordashboard.tnClearStocks = 0;
				}

                if (cboSelectionCriteria.Text.Contains("Login Firm Setting"))
					_MarRiskMonitordashboard.tnLoginFirmSetting = 1;
				else
					_MarRiskMonitordashboard.tnLoginFirmSetting = 0;


				// These flags come from Helper.ComboSelectedItem on the criteria combo instead of
				// the substring checks used for the flags above.
				_MarRiskMonitordashboard.tnFuturereceipt = Helper.ComboSelectedItem(cboSelectionCriteria, "Future Receipt");
				_MarRiskMonitordashboard.tnExcludeSuspendedscrip = Helper.ComboSelectedItem(cboSelectionCriteria, "Exclude Suspended Scrip");
				_MarRiskMonitordashboard.tnLedgerBalance = Helper.ComboSelectedItem(cboSelectionCriteria, "Ledger Balance");
				_MarRiskMonitordashboard.tnNetMargin = Helper.ComboSelectedItem(cboSelectionCriteria, "Net Margin");
				_MarRiskMonitordashboard.tnTransfermodeclearance = Helper.ComboSelectedItem(cboSelectionCriteria, "Transfer Mode Clearance");
				
				// With the null-conditional, a missing checkbox compares unequal to true and gives
				// 0, as does an unchecked one.
				_MarRiskMonitordashboard.tnChargeInterest = nchkAccruedInterest?.IsChecked == true ? 1 : 0;
				_MarRiskMonitordashboard.tnCreditInterest = nchkCrBalInt?.IsChecked == true ? 1 : 0;
				_MarRiskMonitordashboard.tdIntstartdate = dtxtStartDate.DateTime;
				_MarRiskMonitordashboard.tdIntenddate = dtxtEndDate.DateTime;
				_MarRiskMonitordashboard.tnExcludefo = nchkExclFO.IsChecked == true ? 1 : 0;
				_MarRiskMonitordashboard.tnSetoff = nchkSetOffCash.IsChecked == true ? 1 : 0;
				_MarRiskMonitordashboard.tnChargeabove = !string.IsNullOrWhiteSpace(ntxtIntAbove.Text) ? Convert.ToDouble(ntxtIntAbove.Text) : 0;
				_MarRiskMonitordashboard.tnIncludemargin = cboSelectionCriteria.Text.Contains("Include Margin A/c") ? 1 : 0;
				_MarRiskMonitordashboard.tnIgnorePoabenefitflag = cboSelectionCriteria.Text.Contains("Ignore POA Benefit") ? 1 : 0;
				_MarRiskMonitordashboard.tnIgnoreAdhoc = cboSelectionCriteria.Text.Contains("Ignore Adhoc Amount") ? 1 : 0;
				// ExpColPos is reset to 0 before FillGridData loads the monitor grid.
				_MarRiskMonitordashboard.ExpColPos = 0;
				_MarRiskMonitordashboard.FillGridData();
			}
		}
		#endregion

	}
}
