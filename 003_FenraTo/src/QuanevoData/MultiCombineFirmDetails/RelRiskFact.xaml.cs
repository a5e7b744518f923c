/*
 * Validates the risk-monitoring filter panel and turns it into one long parameter set for a
 * stock-limit risk query. RefreshClick reads and checks the dates, the percentages, the firm and
 * exchange selections and the selection-criteria text, and keeps the results in the control's
 * shared fields. It then either starts the asynchronous RelRiskFact service call or, for "Zoom",
 * returns the same values as strings. EnableDisable locks the panel while a request runs,
 * SaveClick and FillDates start their own service calls, and ButtonFuncCall binds the toolbar to
 * these methods. CommandSaveSetting stores or clears the panel's preferences under the
 * "MultiFirmC2015" key, which FillDates also sends to the service.
 */
using System;
using System.Linq;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
//Added Reference
using AppControls;
using System.Collections;
using System.ComponentModel;
using System.Windows.Interop;
using System.Windows.Threading;
using ServerSerialization;
using Model;
using FenraTo.QueryDataProxy;
using System.Globalization;

namespace FenraTo.QuanevoData.MultiCombineFirmDetails
{
    /// <summary>
    /// Interaction logic for RelRiskFact.xaml
    /// </summary>
    public partial class RelRiskFact : BaseControl, IBaseControl
    {
        #region functions
               
        /// <summary>
        /// Returns null on every validation failure and after starting a non-Zoom request, so only
        /// lcOption "Zoom" yields an array. Most failures return before the panel is locked further
        /// down, so the user can correct the input straight away.
        /// </summary>
        public string[] RefreshClick(string lcOption)
        {
            // Usage is logged through the add-on service on each call, before any validation runs,
            // so refreshes rejected below are logged as well.
            loWeb = ServiceFactory.CreateAddonServiceClient();
            loWeb.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_AddonProxy_OptionHistoryCompleted);
            loWeb.OptionHistoryAsync("QuanevoData", "Multi Firm Combined Details - Stock Limit Risk Monitoring - Refresh Click", 2015);

            // These filter strings are fields, so they are cleared first; otherwise the loops
            // below would append to the codes from the previous refresh.
            lcExchangecode = string.Empty;
            lcExchangeString = string.Empty;

            tcExchangeFilter = string.Empty;
            lcFirmcode = string.Empty;
            // lnOption stays 0 and is sent as the second service argument and the second array
            // entry.
            short lnOption = 0;

            // Date Checks
            DateTime dTransactiondate = DateTime.ParseExact(Helper.year4Dig(dtxtTransactiondate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            // All six dates are parsed with a fixed dd/MM/yyyy en-GB pattern before any check
            // runs; ParseExact throws FormatException when a box's text does not fit, so a
            // malformed date fails here instead of showing a message.
            DateTime dCashPayindate = DateTime.ParseExact(Helper.year4Dig(dtxtCashPayindate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime dStartDate = DateTime.ParseExact(Helper.year4Dig(dtxtStartDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime dEndDate = DateTime.ParseExact(Helper.year4Dig(dtxtEndDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime dFOPayindate = DateTime.ParseExact(Helper.year4Dig(dtxtFOPayindate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime dCommoditydate = DateTime.ParseExact(Helper.year4Dig(dtxtCommodityDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            
            // Only the transaction date is bounded by the company's start and end dates.
            if (!Helper.DateCheck(dtxtTransactiondate, CurrentCompany.Startdate, CurrentCompany.Enddate, null))
            {
                return null;
            }

            // Days counts whole days of the difference: a transaction on day 10 with cash pay-in
            // also on day 10 gives 0 and stops here.
            if ((dCashPayindate - dTransactiondate).Days <= 0)
            {
                MessageHelper.Show("Transaction Date can not be greater than or equal to Cash Pay-in Date", "Date Problem", dtxtTransactiondate);
                return null;
            }

            // With the check above, cash pay-in must be at least two calendar days after the
            // transaction: day 10 to day 11 gives 1 and is rejected, day 10 to day 12 gives 2 and
            // passes.
            if ((dCashPayindate - dTransactiondate).Days <= 1)
            {
                MessageHelper.Show("Cash Pay-in Date should be in T+2 Format", "Date Problem", dtxtCashPayindate);
                return null;
            }

            // F&O pay-in must fall strictly after the transaction, and the next check keeps it on
            // or before cash pay-in; transaction day 10, F&O day 11 and cash day 12 pass both
            // checks.
            if ((dFOPayindate - dTransactiondate).Days <= 0)
            {
                MessageHelper.Show("Transaction Date can not be greater than or equal to F & O Pay-in Date", "Date Problem", dtxtFOPayindate);
                return null;
            }

            if ((dCashPayindate - dFOPayindate).Days < 0)
            {
                MessageHelper.Show("F & O Pay-in Date can not be greater than Cash Pay-in Date", "Date Problem", dtxtCashPayindate);
                return null;
            }


            // Equal start and end dates are accepted, since only a negative difference is
            // rejected.
            if ((dEndDate - dStartDate).Days < 0)
            {
                MessageHelper.Show("Start Date can not be greater than End Date", "Date Problem", dtxtStartDate);
                return null;
            }

            // An empty box means zero, and a negative value stops the refresh; the profit,
            // haircut, interest-above and scheme percentages below follow the same pattern into
            // fields that are sent to the service.
            if (ntxtlosspercentage.DisplayText != string.Empty)
            {
                tnlosspercentage = Convert.ToDouble(ntxtlosspercentage.Text);
                if (tnlosspercentage < 0)
                {
                    MessageHelper.Show("Loss % should be greater than or equal to Zero", "Loss % Problem", ntxtlosspercentage);
                    return null;
                }
            }
            else
            {
                tnlosspercentage = 0;
            }

            if (ntxtProfitpercentage.DisplayText != string.Empty)
            {
                tnProfitpercentage = Convert.ToDouble(ntxtProfitpercentage.Text);
                if (tnProfitpercentage < 0)
                {
                    MessageHelper.Show("Profit % should be greater than or equal to Zero", "Profit % Problem", ntxtProfitpercentage);
                    return null;
                }
            }
            else
            {
                tnProfitpercentage = 0;
            }

            if (ntxtHaircut.DisplayText != string.Empty)
            {
                tnHaircut = Convert.ToDouble(ntxtHaircut.Text);
                if (tnHaircut < 0)
                {
                    MessageHelper.Show("Hair Cut % should be greater than or equal to Zero", "Hair Cut Problem", ntxtHaircut);
                    return null;
                }
            }
            else
            {
                tnHaircut = 0;
            }

            // O/s % is only range-checked here and is stored later in tnOssalesper; the bounds are
            // inclusive, so 100 and -100 pass and -150 is rejected.
            if (ntxtOssalesper.DisplayText != string.Empty)
            {
                if (Math.Abs(Convert.ToDouble(ntxtOssalesper.Text)) > 100)
                {
                    MessageHelper.Show("Range of Outstanding Sales varies from -100 to 100", "O/s % Problem", ntxtOssalesper);
                    return null;
                }
            }
            lcIudsstring = string.Empty;
            lcFirmstring = string.Empty;

            // Firm numbers
            if (nchkEntireFirmnumber.IsChecked == false)
            {
                if (ccboFirmnumber.SelectedItems.Count == 0)
                {
                    MessageHelper.Show("Please Select Firm number to Retrieve Data", "Firm Problem", nchkEntireFirmnumber);
                    return null;
                }

                // Each selected firm's trimmed code is appended with a trailing comma to both
                // strings; when Entire Firm is checked or unset (null), the block is skipped and
                // both strings are sent empty.
                System.Collections.IList lstTelnofen = ccboFirmnumber.SelectedItems;
                for (int i = 0; i <= lstTelnofen.Count - 1; i++)
                {
                    Model.GetFirmMaster objFirm = (Model.GetFirmMaster)lstTelnofen[i];
                    lcFirmcode = objFirm.CUSERFIRMCODE.ToString().Trim();

                    lcIudsstring = lcIudsstring + lcFirmcode + ",";
                    lcFirmstring = lcFirmstring + lcFirmcode + ",";
                }
            }

            // Drops the final comma, so "AB,CD," becomes "AB,CD".
            if (lcIudsstring.Length > 2)
                lcIudsstring = lcIudsstring.Substring(0, lcIudsstring.Length - 1);

            if (lcFirmstring.Length > 2)
                lcFirmstring = lcFirmstring.Substring(0, lcFirmstring.Length - 1);

            // Exchange
            if (nchkEntireExchange.IsChecked == false)
            {
                // This failure also clears IsLoading and calls EnableDisable(true) before
                // returning.
                if (ccboExchange.SelectedItems.Count == 0)
                {
                    MessageHelper.Show("Please Select Exchange to Retrieve Data", "Exchange Problem", ccboExchange);
                    IsLoading = false;
                    EnableDisable(true);
                    return null;
                }

                System.Collections.IList lstExchange = ccboExchange.SelectedItems;
                for (int i = 0; i <= lstExchange.Count - 1; i++)
                {
                    Model.ExchangeMaster objExchange = (Model.ExchangeMaster)lstExchange[i];
                    // lcExchangecode ends up holding the last selected exchange's code and is sent
                    // as its own argument alongside the joined filter; it stays empty when Entire
                    // Exchange is checked.
                    lcExchangecode = objExchange.CODE.ToString().Trim();

                    tcExchangeFilter = tcExchangeFilter + lcExchangecode + ",";
                }
            }

            if (tcExchangeFilter.Length > 2)
                tcExchangeFilter = tcExchangeFilter.Substring(0, tcExchangeFilter.Length - 1);

            // Each option flag is set when its label appears anywhere in the combo text;
            // String.Contains here is ordinal and case-sensitive.
            if (cboSelectionCriteria.Text.Contains("Product Group"))
            {
                // Product Group sends 2, one above the base value of 1 used without it, so
                // repeated refreshes send the same Angleselection.
                tnAngleselection = 2;
                tnProductgroup = 1;
            }
            else
            {
                tnAngleselection = 1;
                tnProductgroup = 0;
            }

            if (cboSelectionCriteria.Text.Contains("Categorized Clients"))
            {
                tlCategoryclient = true;
            }
            else
            {
                tlCategoryclient = false;
            }
            if (cboSelectionCriteria.Text.Contains("Balance Margin"))
            {
                tnBalancemargin = 1;
            }
            else
            {
                tnBalancemargin = 0;
            }

            if (cboSelectionCriteria.Text.Contains("Ignore Span"))
            {
                tnIgnorespan = 1;
            }
            else
            {
                tnIgnorespan = 0;
            }

            if (cboSelectionCriteria.Text.Contains("Clear Financial Balance"))
            {
                tnClearbalance = 1;
            }
            else
            {
                tnClearbalance = 0;
            }

            if (ntxtOssalesper.DisplayText != string.Empty)
            {
                tnOssalesper = Convert.ToDouble(ntxtOssalesper.Text);
            }
            else
            {
                tnOssalesper = 0;
            }

            // Selecting Clear Stocks stops the refresh with a message, so only 0 ever reaches the
            // request for this flag.
            if (cboSelectionCriteria.Text.Contains("Clear Stocks"))
            {
                tnClearStocks = 1;
                MessageHelper.Show("Clear Stocks cannot be marked as Yes", "Clear Stock Problem", cboSelectionCriteria);
                return null;
            }
            else
            {
                tnClearStocks = 0;
            }

            if (cboSelectionCriteria.Text.Contains("Demat Charges"))
            {
                tnDpCharges = 1;
            }
            else
            {
                tnDpCharges = 0;
            }

            // Checkbox flags map true to 1, and false or unset (null) to 0.
            if (nchkAccruedInterest.IsChecked == true)
            {
                tnChargeInterest = 1;
            }
            else
            {
                tnChargeInterest = 0;
            }

            if (nchkCrBalInt.IsChecked == true)
            {
                tnCreditInterest = 1;
            }
            else
            {
                tnCreditInterest = 0;
            }

            if (nchkExclFO.IsChecked == true)
            {
                tnExcludefo = 1;
            }
            else
            {
                tnExcludefo = 0;
            }

            if (nchkSetoffBal.IsChecked == true)
            {
                tnSetoff = 1;
            }
            else
            {
                tnSetoff = 0;
            }

            if (ntxtIntAbove.DisplayText != string.Empty)
            {
                tnChargeabove = Convert.ToDouble(ntxtIntAbove.Text);
                if (tnChargeabove < 0)
                {
                    MessageHelper.Show("Int. Above should be greater than or equal to Zero", "Charges Above Problem", ntxtIntAbove);
                    return null;
                }
            }
            else
            {
                tnChargeabove = 0;
            }


            if (ntxtSchemePer.DisplayText != string.Empty)
            {
                tnSchemeper = Convert.ToDouble(ntxtSchemePer.Text);
                if (tnSchemeper < 0)
                {
                    MessageHelper.Show("Scheme % should be greater than or equal to Zero", "Scheme % Problem", ntxtSchemePer);
                    return null;
                }
            }
            else
            {
                tnSchemeper = 0;
            }

            // These two flags go only into the service call; the Zoom array recomputes them inline
            // from the combo text.
            int txtloginsettingchk = cboSelectionCriteria.Text.Contains("Login Firm Setting") ? 1 : 0;


            int txtmasterspan = cboSelectionCriteria.Text.Contains("Master Span Pickup") ? 1 : 0;


            // The spinner values are converted to int and then sent without range checks.
            tnClitypeusd = Convert.ToInt32(nspnClTypeforComp.Value);
            tnProdtypeusd = Convert.ToInt32(nspnProdTypeforComp.Value);
            tnBdrcodeusd = Convert.ToInt32(nspnBDRCode.Value);
            tnClicatusd = Convert.ToInt32(nspnClientCategory.Value);
            tnage = Convert.ToInt32(spinage.Value);

            // The timer starts before the Zoom branch, so it also runs when no request is sent.
            myFlipper.StartTimer();

            // For Screen, the grid, its source and lcXmlFileName are cleared before the new
            // request; other options keep them, and Zoom places the current lcXmlFileName in its
            // array.
            if (lcOption == "Screen")
            {
                FillRelRiskFact = null;
                grdRelRiskFact.ItemsSource = null;
                lcXmlFileName = string.Empty;

                lc_Option = "Screen";
            }
            int lnSetoffcash = 0;
            if (nchkSetOffCash.IsChecked == true)
                lnSetoffcash = 1;

            // tcComFirmnumber is always sent empty from this method.
            tcComFirmnumber = string.Empty;

            // From here the panel is locked and the preference and save buttons are off; no line
            // in this method turns them back on.
            IsLoading = true;
            EnableDisable(false);
            navCrud.EnableButton(ButtonType.PreferenceSettings, false);
            navCrud.EnableButton(ButtonType.Save, false);
            navCrud.EnableButton(ButtonType.PreferenceDefault, false);

            int lnDelaypaychrg = (nchkDelayPayChrg.IsChecked == true) ? 1 : 0;

            int lnFuturereceipt = cboSelectionCriteria.Text.Contains("Future Receipt") ? 1 : 0;

            tnIgnorecusaaccount = cboSelectionCriteria.Text.Contains("Ignore CUSA Account") ? 1 : 0;
            int lnignorepoabenefit = cboSelectionCriteria.Text.Contains("Ignore POA Margin Benefit") ? 1 : 0;
            int lnignorepoavaluation = cboSelectionCriteria.Text.Contains("Ignore POA Margin Benefit") ? 1 : 0;
            int lndeducttodayvar = cboSelectionCriteria.Text.Contains("Deduct Today VAR") ? 1 : 0;

            int lnignoreladenStocks = cboSelectionCriteria.Text.Contains("Ignore Funded Stocks") ? 1 : 0;
            int lnmandatedcollectdelprocess = 0;

            // Every option except Zoom, Screen included, sends the request; each call makes a new
            // client with its own handler and replaces objService, and results reach
            // objService_RelRiskFactCompleted.
            if (lcOption != "Zoom")
            {
                objService = ServiceFactory.CreateQuanevoDataClient();
                objService.RelRiskFactCompleted += new EventHandler<FenraTo.QueryDataProxy.RelRiskFactCompletedEventArgs>(objService_RelRiskFactCompleted);
                objService.RelRiskFactAsync(tcBackend, lnOption, tcDbfalias, tnHaircut, dTransactiondate, tnlosspercentage, tnProfitpercentage, tnExcludevb, tnAngleselection, dCashPayindate, dFOPayindate, lcIudsstring, lcCudsstring, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, lcFirmstring, tcExchangeFilter, tcDatacriteria, CurrentCompany.Firmnumber, tnBalancemargin, tnProductgroup, tnClitypeusd, tnProdtypeusd, tnBdrcodeusd, tnClicatusd, tnChargeInterest, tnCreditInterest, dStartDate, dEndDate, tnExcludefo, tnSetoff, lcExchangecode, tnChargeabove, lnSetoffcash, dCommoditydate, tcComFirmnumber, tnSchemeper, lcOption, lnDelaypaychrg, tnDpCharges, tdDpStartdate, tdDpenddate, tnBentopoolcharge, tnIntercharge, tnOffmarket, tdMarketdate, tnInpercentage, tnBothside, tnPerscriponlyonce, tcDematfilter, tnExcludePOA, CurrentCompany.FinancialYear, txtloginsettingchk, txtmasterspan, lnFuturereceipt, dtxtSapn.DateTime, tnIgnorecusaaccount, lnignorepoabenefit, tnage, lndeducttodayvar, dtxtPOADt.DateTime, lnignoreladenStocks, lnmandatedcollectdelprocess);
            }
            else
            {
                // The entries are positional strings, so adding or moving a value shifts every
                // later index for whatever reads the array; dates use DateTime.ToString with the
                // current culture, not the dd/MM/yyyy pattern used for parsing.
                return new string[] { tcBackend.ToString(), lnOption.ToString(), tcDbfalias.ToString(), tnHaircut.ToString(), dTransactiondate.ToString(), tnlosspercentage.ToString(), tnProfitpercentage.ToString(), tnExcludevb.ToString(), tnAngleselection.ToString(), dCashPayindate.ToString(), dFOPayindate.ToString(), lcIudsstring.ToString(), lcCudsstring.ToString(), tlCategoryclient.ToString(), tnIgnorespan.ToString(), tnClearbalance.ToString(), tnOssalesper.ToString(), tnClearStocks.ToString(), lcFirmstring.ToString(), tcExchangeFilter.ToString(), tcDatacriteria.ToString(), CurrentCompany.Firmnumber.ToString(), tnBalancemargin.ToString(), tnProductgroup.ToString(), tnClitypeusd.ToString(), tnProdtypeusd.ToString(), tnBdrcodeusd.ToString(), tnClicatusd.ToString(), tnChargeInterest.ToString(), tnCreditInterest.ToString(), dStartDate.ToString(), dEndDate.ToString(), tnExcludefo.ToString(), tnSetoff.ToString(), lcExchangecode.ToString(), tnChargeabove.ToString(), lnSetoffcash.ToString(), dCommoditydate.ToString(), tcComFirmnumber.ToString(), tnSchemeper.ToString(), (cboSelectionCriteria.Text.Contains("Ignore Max Position") ? 1 : 0).ToString(), lnDelaypaychrg.ToString(), tnDpCharges.ToString(), tdDpStartdate.ToString(), tdDpenddate.ToString(), tnBentopoolcharge.ToString(), tnIntercharge.ToString(), tnOffmarket.ToString(), tdMarketdate.ToString(), tnInpercentage.ToString(), tnBothside.ToString(), tnPerscriponlyonce.ToString(), tcDematfilter.ToString(), tnExcludePOA.ToString(), CurrentCompany.FinancialYear.ToString(), lcXmlFileName.ToString(),(cboSelectionCriteria.Text.Contains("Login Firm Setting") ? 1 : 0).ToString(), (cboSelectionCriteria.Text.Contains("Master Span Pickup") ? 1 : 0).ToString(), (cboSelectionCriteria.Text.Contains("Future Receipt") ? 1 : 0).ToString(), (cboSelectionCriteria.Text.Contains("Exclude Suspended Scrip") ? 1 : 0).ToString(), (cboSelectionCriteria.Text.Contains("Ignore POA Margin Benefit") ? 1 : 0).ToString(), (cboSelectionCriteria.Text.Contains("Ignore CUSA Account") ? 1 : 0).ToString(), tnage.ToString(), (cboSelectionCriteria.Text.Contains("Ignore POA Valuation") ? 1 : 0).ToString(), (cboSelectionCriteria.Text.Contains("Deduct Today VAR") ? 1 : 0).ToString(), lnignoreladenStocks.ToString() };
            }
            // Reached after the request has started; the caller gets null and the data arrives
            // only through the completion handler.
            return null;
        }

        /// <summary>
        /// Locks the panel, then asks the service to save the stock-limit file for the company's
        /// firm and the transaction date; the file name uses today's clock date in ddMMyyyy form,
        /// not the transaction date, and no other inputs are validated.
        /// </summary>
        private void SaveClick()
        {
            IsLoading = true;
            EnableDisable(false);

            DateTime lddate = DateTime.ParseExact(Helper.year4Dig(dtxtTransactiondate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            tcFilename = "Stock_Limit_Risk_" + DateTime.Now.ToString("ddMMyyyy") + ".txt";
            objService = ServiceFactory.CreateQuanevoDataClient();
            objService.SaveStockLimitFileCompleted += new EventHandler<FenraTo.QueryDataProxy.SaveStockLimitFileCompletedEventArgs>(objService_SaveStockLimitFileCompleted);
            objService.SaveStockLimitFileAsync(CurrentCompany.Firmnumber, tcFilename, lddate);
        }

        /// <summary>
        /// Enables or disables the input controls together. Firm controls stay disabled whenever
        /// AppResources.LDDalvezo is set, even when enabling.
        /// </summary>
        private void EnableDisable(bool p_Opt)
        {
            dtxtTransactiondate.IsEnabled = p_Opt;
            dtxtCashPayindate.IsEnabled = p_Opt;
            dtxtFOPayindate.IsEnabled = p_Opt;
            ntxtlosspercentage.IsEnabled = p_Opt;
            ntxtProfitpercentage.IsEnabled = p_Opt;
            ntxtHaircut.IsEnabled = p_Opt;
            ntxtOssalesper.IsEnabled = p_Opt;
            cboSelectionCriteria.IsEnabled = p_Opt;

            nchkEntireExchange.IsEnabled = p_Opt;
            nchkEntireFirmnumber.IsEnabled = p_Opt;
            // Must follow the line above so that LDDalvezo can override the enable that was just
            // applied.
            if (nchkEntireFirmnumber.IsEnabled) nchkEntireFirmnumber.IsEnabled = !AppResources.LDDalvezo;

            // Each combo follows p_Opt only while its Entire box is unchecked; when that box is
            // checked, the combo keeps its current state.
            if (nchkEntireExchange.IsChecked == false)
            {
                ccboExchange.IsEnabled = p_Opt;
            }
            if (nchkEntireFirmnumber.IsChecked == false)
            {
                ccboFirmnumber.IsEnabled = p_Opt;
            }
            if (ccboFirmnumber.IsEnabled) ccboFirmnumber.IsEnabled = !AppResources.LDDalvezo;

            nchkAccruedInterest.IsEnabled = p_Opt;
            // The dependent interest controls change only while Accrued Interest is checked; when
            // it is unchecked, they keep their earlier state for both locking and unlocking.
            if (nchkAccruedInterest.IsChecked == true)
            {
                nchkCrBalInt.IsEnabled = p_Opt;
                nchkDelayPayChrg.IsEnabled = p_Opt;
                nchkSetOffCash.IsEnabled = p_Opt;
                ntxtIntAbove.IsEnabled = p_Opt;
                nchkExclFO.IsEnabled = p_Opt;
                nchkSetoffBal.IsEnabled = p_Opt;
                dtxtStartDate.IsEnabled = p_Opt;
                dtxtEndDate.IsEnabled = p_Opt;
            }
            nspnClTypeforComp.IsEnabled = p_Opt;
            nspnProdTypeforComp.IsEnabled = p_Opt;
            nspnBDRCode.IsEnabled = p_Opt;
            dtxtCommodityDate.IsEnabled = p_Opt;
            nspnClientCategory.IsEnabled = p_Opt;
            ntxtSchemePer.IsEnabled = p_Opt;
            // The chained assignment gives both date boxes the same state.
            dtxtSapn.IsEnabled = dtxtPOADt.IsEnabled = p_Opt;
        }

        /// <summary>
        /// Sends the parsed transaction date and the "MultiFirmC2015" key to GetDates, and the
        /// result reaches objService_GetDatesCompleted; an unparsable date throws FormatException
        /// as in RefreshClick.
        /// </summary>
        public void FillDates()
        {
            DateTime lddate = DateTime.ParseExact(Helper.year4Dig(dtxtTransactiondate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            objService = ServiceFactory.CreateQuanevoDataClient();
            objService.GetDatesCompleted += new EventHandler<FenraTo.QueryDataProxy.GetDatesCompletedEventArgs>(objService_GetDatesCompleted);
            objService.GetDatesAsync(lddate, "MultiFirmC2015");
        }

        private void ButtonFuncCall()
        {
            // Refresh always reports true to navCrud, even when RefreshClick rejects the input,
            // because its returned array is discarded.
            navCrud.RefreshFunc = () => { RefreshClick("Screen"); return true; };
            navCrud.ExportToExcelFunc = () => { ExcelClick(); return true; };
            navCrud.SaveFunc = () => { SaveClick(); return true; };
            // Settings passes on CommandSaveSetting's result, which is true in every branch.
            navCrud.SettingsFunc = () => { return CommandSaveSetting(); };
            navCrud.InfoFunc = () => { InfoClick(); return true; };
        }
        #endregion

        #region shortcut

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        private void ShortCutBind()
        {
            // Each row holds an action name, its key combination and a description; only the Save
            // row sets STr4.
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "STOCKLIMITRISKMONITORING" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
        #endregion

        #region Preference Setting

        private Boolean CommandSaveSetting()
        {
            // Yes saves the current panel as the default, No deletes the saved default, and Cancel
            // or any other result changes nothing.
            ErrorWindow.Result rslt = MessageHelper.Show("Do you want to Save ?", "", MsgBoxBtnType.YesNoCancel);
            if (rslt == ErrorWindow.Result.Yes)
            {
                IsLoading = true;
                IDictionary<string, string> ids = new Dictionary<string, string>();
                // Eight dates are packed into one pipe-separated value in this fixed order, so
                // whatever loads the setting must split it in the same order, and a new date must
                // be appended to keep earlier positions.
                ids.Add("DateSetting", string.Format("{0}|{1}|{2}|{3}|{4}|{5}|{6}|{7}", Helper.DateFormat(dtxtTransactiondate), Helper.DateFormat(dtxtCashPayindate), Helper.DateFormat(dtxtFOPayindate), Helper.DateFormat(dtxtStartDate), Helper.DateFormat(dtxtEndDate), Helper.DateFormat(dtxtCommodityDate),Helper.DateFormat(dtxtSapn),Helper.DateFormat(dtxtPOADt)));
                // The keys are control names, each added once; Dictionary.Add throws
                // ArgumentException on a repeated key.
                ids.Add("cboSelectionCriteria", cboSelectionCriteria.Text);
                ids.Add("ntxtHaircut", ntxtHaircut.Text);
                ids.Add("ntxtOssalesper", ntxtOssalesper.Text);
                ids.Add("ntxtlosspercentage", ntxtlosspercentage.Text);
                ids.Add("ntxtProfitpercentage", ntxtProfitpercentage.Text);
                ids.Add("nchkAccruedInterest", Helper.ChktoString(nchkAccruedInterest));
                ids.Add("nchkDelayPayChrg", Helper.ChktoString(nchkDelayPayChrg));
                ids.Add("nchkCrBalInt", Helper.ChktoString(nchkCrBalInt));
                ids.Add("nchkSetoffBal", Helper.ChktoString(nchkSetoffBal));
                ids.Add("ntxtIntAbove", ntxtIntAbove.Text);
                ids.Add("nchkExclFO", Helper.ChktoString(nchkExclFO));
                ids.Add("nchkSetOffCash", Helper.ChktoString(nchkSetOffCash));
                ids.Add("nchkEntireExchange", Helper.ChktoString(nchkEntireExchange));
                ids.Add("ccboExchange", ccboExchange.Text);
                ids.Add("nchkEntireFirmnumber", Helper.ChktoString(nchkEntireFirmnumber));
                ids.Add("ccboFirmnumber", ccboFirmnumber.Text);
                ids.Add("nspnClTypeforComp", nspnClTypeforComp.Text);
                ids.Add("nspnProdTypeforComp", nspnProdTypeforComp.Text);
                ids.Add("nspnBDRCode", nspnBDRCode.Text);
                ids.Add("nspnClientCategory", nspnClientCategory.Text);
                ids.Add("ntxtSchemePer", ntxtSchemePer.Text);
                ids.Add("spinage", spinage.Text);

                // The dictionary is serialized and stored under the same "MultiFirmC2015" key that
                // FillDates sends to the service.
                byte[] bytes = ServerSerialization.Client.Serialize(ids);
                CommonAsyncMethods CAMGT = new CommonAsyncMethods();
                CAMGT.SaveDefSetting("MultiFirmC2015", bytes);
                // IsLoading is cleared as soon as SaveDefSetting returns.
                IsLoading = false;
            }
            else if (rslt == ErrorWindow.Result.No)
            {
                CommonAsyncMethods CAMGT = new CommonAsyncMethods();
                CAMGT.DeleteeDefSetting("MultiFirmC2015");
            }

            return true;
        }

        #endregion
    }
}
