/*
 * Handles the replies of the margin funding risk screen's asynchronous service calls and turns
 * them into grid data, combo selections, dates, dialogs and messages. Each handler first removes
 * its own subscription, then resets the shared busy state (IsLoading, lRefreshedClicked,
 * EnableDisable and, in some handlers, the flipper timers) before it reads the result. The
 * exchange-details reply fills the exchange and firm combos and the pay-in dates, and only then
 * applies any saved settings through AssignSetting, which looks items up in those combos. A
 * finished upload starts either a save call or an export call, and tcOption decides which grid,
 * history entry and print button a risk-factor refresh uses.
 */
namespace FenraTo
{
    using AddonProxy;
    using AppControls;
    using DevExpress.Xpf.Charts;
    using DevExpress.Xpf.Editors;
    using DevExpress.Xpf.Editors.Settings;
    using DevExpress.Xpf.Grid;
    using DevExpress.Xpf.Printing;
    using TalteTra;
    using Microsoft.Win32;
    using Model;
    using QueryDataProxy;
    using System;
    using System.Collections.Generic;
    using System.Globalization;
    using System.IO;
    using System.Linq;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Interactivity;
    using System.ComponentModel;
    using System.Windows.Documents;
    using System.Windows.Markup;
    using DevExpress.Xpf.Docking;
    using System.Data;
    using System.ServiceModel;

    public partial class MarRiskMonitor : BaseControl, IBaseControl
    {
        #region Events
        /// <summary>
        /// Builds the client zoom tab from the breakup reply. A p_Error starting with "99" marks
        /// success, and any other code is shown to the user as is. Because p_Error is read with
        /// Substring(0, 2), a value shorter than two characters throws and ends in the catch block,
        /// which logs it and re-enables the screen.
        /// </summary>
        private void loSvc1_LD_MarginFundingBreakupCompleted(object sender, FenraTo.ServiceReference1.LD_MarginFundingBreakupCompletedEventArgs e)
        {
            try
            {
                // Removing the handler first means a later request that subscribes again does not
                // get two calls for one reply.
                loSvc1.LD_MarginFundingBreakupCompleted -= new EventHandler<FenraTo.ServiceReference1.LD_MarginFundingBreakupCompletedEventArgs>(loSvc1_LD_MarginFundingBreakupCompleted);
                lRefreshedClicked = false;
                if (e.p_Error.Substring(0, 2) == "99")
                {
                    lcFileName = e.Result.ZipName;
                    // A ZipName starting with "01~" carries a server message rather than a file
                    // name, so it is shown and the screen is freed without building the zoom.
                    if (lcFileName.Substring(0, 3) == "01~")
                    {
                        MessageHelper.Show(lcFileName);
                        base.IsLoading = false;
                        EnableDisable(true);
                        return;
                    }

                    // Only a request tagged "Screen" builds the zoom; other tags do nothing more
                    // in this branch.
                    if (e.UserState.Equals("Screen"))
                    {
                        if (e.p_Error.Substring(0, 2) == "99")
                        {
                            EnableDisable(true);
                            // A new MarZoom is made for every reply. Each of its eleven grid views
                            // has its horizontal scrollbar turned off while the grids are bound,
                            // and the scrollbars are turned back on once all data is set.
                            loMarZoom = new MarZoom();
                            loMarZoom.grvwOne.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;
                            loMarZoom.grvwTwo.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;
                            loMarZoom.grvwThree.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;
                            loMarZoom.grvwFour.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;
                            loMarZoom.grvwFive.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;
                            loMarZoom.grvwSix.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;
                            loMarZoom.grvwSeven.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;
                            loMarZoom.grvwEight.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;
                            loMarZoom.grvwNine.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;
                            loMarZoom.grvwTen.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;
                            loMarZoom.grvwEleven.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;

                            // Each helper below takes the whole reply and returns a list whose
                            // first element is the typed row list for one grid. The as cast yields
                            // null if that element has another type, which leaves the grid without
                            // rows.
                            List<object> NetStockData;
                            // Positive net stock rows go to grdThree and negative ones go to
                            // grdOne.
                            NetStockData = (NetStockPositive(e.Result));
                            loMarZoom.grdThree.ItemsSource = (NetStockData.ElementAt(0) as List<tblNetstock>);

                            List<object> NetStockDataNegative;
                            NetStockDataNegative = (NetStockNegative(e.Result));
                            loMarZoom.grdOne.ItemsSource = (NetStockDataNegative.ElementAt(0) as List<tblNetstock>);

                            List<object> OssettleData;
                            OssettleData = (Ossettle(e.Result));
                            loMarZoom.grdTwo.ItemsSource = (OssettleData.ElementAt(0) as List<tblOssettle>);

                            List<object> FinanceData;
                            FinanceData = (Finance(e.Result));
                            loMarZoom.grdFour.ItemsSource = (FinanceData.ElementAt(0) as List<tblfinance>);
                            double gdblFinancialPos;
                            gdblFinancialPos = Convert.ToDouble(lcFinancialPos);                            
                            lcFinancialPos = Convert.ToString(Math.Abs(gdblFinancialPos));
                            loMarZoom.ntxtFinancialPosition.Text = lcFinancialPos;

                            List<object> MarData;
                            MarData = (Marfinance(e.Result));
                            loMarZoom.grdFive.ItemsSource = (MarData.ElementAt(0) as List<tblMarfinance>);

                            List<object> MFNotionalData;
                            MFNotionalData = (Mfnotional(e.Result));
                            loMarZoom.grdSix.ItemsSource = (MFNotionalData.ElementAt(0) as List<tblMfnotional>);

                            List<object> FOData;
                            FOData = (Foposition(e.Result));
                            loMarZoom.grdSeven.ItemsSource = (FOData.ElementAt(0) as List<tblFoposition>);

                            List<object> ExspantotalData;
                            ExspantotalData = (Exspantotal(e.Result));
                            loMarZoom.grdEight.ItemsSource = (ExspantotalData.ElementAt(0) as List<tblExspantotal>);

                            List<object> SpanbreakupData;
                            SpanbreakupData = (Spanbreakup(e.Result));
                            loMarZoom.grdNine.ItemsSource = (SpanbreakupData.ElementAt(0) as List<tblSpanbreakup>);

                            List<object> CollateralData;
                            CollateralData = (Collateral(e.Result));
                            loMarZoom.grdTen.ItemsSource = (CollateralData.ElementAt(0) as List<tblCollateral>);

                            List<object> ScripcollateralData;
                            ScripcollateralData = (Scripcollateral(e.Result));
                            loMarZoom.grdEleven.ItemsSource = (ScripcollateralData.ElementAt(0) as List<tblScripcollateral>);

                            // The next four calls run before their matching total fields
                            // (lcTotalNetValue, lcTotalOSSettlement, lcTaxes, lcTotalPCSpanTotal)
                            // are converted.
                            List<object> NetStockZoomData;
                            NetStockZoomData = (NetStock(e.Result));
                            double gdblNetStockZoom;
                            // As with the financial position, the shown net stock is made
                            // absolute, but gdblNetStockZoom keeps its sign.
                            gdblNetStockZoom = Convert.ToDouble(lcTotalNetValue);
                            lcTotalNetValue = Convert.ToString(Math.Abs(gdblNetStockZoom));
                            loMarZoom.ntxtOsSales.Text = lcTotalNetValue;

                            List<object> OsSettlementData;
                            OsSettlementData = (OsSettlement(e.Result));
                            double gdblOsSettlementcZoom;
                            gdblOsSettlementcZoom = Convert.ToDouble(lcTotalOSSettlement);
                            // Here only the double is made absolute; the text box gets
                            // lcTotalOSSettlement unchanged, sign included.
                            gdblOsSettlementcZoom = Math.Abs(gdblOsSettlementcZoom);
                            loMarZoom.ntxtOsSettlement.Text = lcTotalOSSettlement;

                            List<object> TaxesData;
                            TaxesData = (Taxes(e.Result));
                            double gdblTaxesZoom;
                            gdblTaxesZoom = Convert.ToDouble(lcTaxes);
                            lcTaxes = Convert.ToString(Math.Abs(gdblTaxesZoom));
                            loMarZoom.ntxtTaxes.Text = lcTaxes;

                            List<object> PCSpanTotalData;
                            PCSpanTotalData = (PCSpanTotal(e.Result));
                            double gdblTotalPCSpanTotal;
                            gdblTotalPCSpanTotal = Convert.ToDouble(lcTotalPCSpanTotal);
                            gdblTotalPCSpanTotal = Math.Abs(gdblTotalPCSpanTotal);
                            // The net figure is financial position minus net stock, OS settlement,
                            // taxes and PC span. Financial position, net stock and taxes keep
                            // their signs, and the other two are absolute. For -1000, -200, -50,
                            // -10 and -30 the result is -1000 + 200 - 50 + 10 - 30 = -870.
                            loMarZoom.ntxtNetFinancialDr.Text = Convert.ToString(gdblFinancialPos - gdblNetStockZoom - gdblOsSettlementcZoom - gdblTaxesZoom - gdblTotalPCSpanTotal);

                            base.IsLoading = false;
                            loMarZoom.grvwOne.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Visible;
                            loMarZoom.grvwTwo.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Visible;
                            loMarZoom.grvwThree.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Visible;
                            loMarZoom.grvwFour.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Visible;
                            loMarZoom.grvwFive.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Visible;
                            loMarZoom.grvwSix.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Visible;
                            loMarZoom.grvwSeven.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Visible;
                            loMarZoom.grvwEight.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Visible;
                            loMarZoom.grvwNine.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Visible;
                            loMarZoom.grvwTen.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Visible;
                            loMarZoom.grvwEleven.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Visible;

                            // Selecting the second tab and then the first leaves the first tab
                            // active after a switch between tabs.
                            loMarZoom.tabControl1.SelectedIndex = 1;
                            loMarZoom.tabControl1.SelectedIndex = 0;
                            loMarZoom.layouttop.IsCollapsed = true;

                            // The tab title carries the client code held in tcClientcode.
                            AddTabItem(loMarZoom, string.Format("Client Zoom - {0}", tcClientcode, TitleHint));
                        }
                        else
                        {
                            MessageHelper.Show("Data does not exists for the Criteria Specified");
                            return;
                        }
                    }
                }
                else
                {
                    // A failure code in p_Error is shown directly as the message text.
                    MessageHelper.Show(e.p_Error);
                    base.IsLoading = false;
                    EnableDisable(true);
                }
            }
            catch (System.Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                base.IsLoading = false;
                EnableDisable(true);
            }
        }

        private void loSvc1_LD_MarginFundingSaveCompleted(object sender, FenraTo.ServiceReference1.LD_MarginFundingSaveCompletedEventArgs e)
        {
            try
            {
                // The screen is freed before the reply is checked, so it comes back even when the
                // call failed.
                loSvc1.LD_MarginFundingSaveCompleted -= new EventHandler<FenraTo.ServiceReference1.LD_MarginFundingSaveCompletedEventArgs>(loSvc1_LD_MarginFundingSaveCompleted);
                lRefreshedClicked = false;
                base.IsLoading = false;
                EnableDisable(true);
                // Messages appear only when DeCompressor.ErrorHandle returns true for e.Error. A
                // "99" prefix in p_Error means the file was saved, and any other p_Error is shown
                // as is.
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    if (e.p_Error.Substring(0, 2) == "99")
                    {
                        MessageHelper.Show("File Successfully Saved");
                    }
                    else
                    {
                        MessageHelper.Show(e.p_Error);
                    }
                }
            }
            catch (System.Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                base.IsLoading = false;
                EnableDisable(true);
            }
        }

        private void objService_GetExchangeDetailsCompleted(object sender, GetExchangeDetailsCompletedEventArgs e)
        {
            objService.GetExchangeDetailsCompleted -= new EventHandler<GetExchangeDetailsCompletedEventArgs>(objService_GetExchangeDetailsCompleted);

            base.IsLoading = false;

            // The reply holds its containers in a fixed order: exchanges, firms, pay-in dates and
            // optional serialized settings. The indexes 0 to 3 below rely on that order.
            mContainer = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, e.Error, out mContainer))
            {
                List<ExchangeMaster> exchangeMaster;
                exchangeMaster = DeCompressor.Execute<List<ExchangeMaster>>(mContainer[0].ListItem, "");
                if (exchangeMaster != null)
                {
                    // The code serves as both the shown text and the value, and every exchange
                    // starts selected; firms below follow the same pattern.
                    ccboExchange.ItemsSource = exchangeMaster;
                    ccboExchange.DisplayMember = "CODE";
                    ccboExchange.ValueMember = "CODE";
                    ccboExchange.SelectAllItems();
                }

                List<GetFirmMaster> firmMaster;
                firmMaster = DeCompressor.Execute<List<GetFirmMaster>>(mContainer[1].ListItem, "");
                if (firmMaster != null)
                {
                    ccboFirmnumber.ItemsSource = firmMaster;
                    ccboFirmnumber.DisplayMember = "CUSERFIRMCODE";
                    ccboFirmnumber.ValueMember = "CUSERFIRMCODE";
                    ccboFirmnumber.SelectAllItems();
                }

                // Only the first row of loDates is used. Dates are parsed strictly as two-digit
                // day, two-digit month and four-digit year, so any other layout throws.
                loDates = DeCompressor.Execute<List<tblDates>>(mContainer[2].ListItem, "");
                dtxtCashPayindate.EditValue = DateTime.ParseExact(loDates[0].CASHPAYINDATE, "dd/MM/yyyy", new CultureInfo("en-GB"));
                dtxtFOPayindate.EditValue = DateTime.ParseExact(loDates[0].FOPAYINDATE, "dd/MM/yyyy", new CultureInfo("en-GB"));

                dtxtTransactiondate.Focus();

                // Settings are applied last because AssignSetting finds firms and exchanges in the
                // combos' ItemsSource, which the steps above fill. An empty or missing fourth
                // container keeps the defaults.
                if (mContainer[3].ListItem != null && mContainer[3].ListItem.Length > 0)
                {
                    AssignSetting(ServerSerialization.Client.Deserialize(mContainer[3].ListItem) as riskfactorsSetting);
                }
            }
        }

        private void setDates(string DateSetting)
        {
            // Parts map by position: 0 is the end date, 1 the cash pay-in, 2 the FO pay-in, 3 the
            // span date and 4 the POA date. With fewer than three parts no date changes, and a
            // null DateSetting throws on Split.
            var args = DateSetting.Split('|');
            // A string with exactly three parts sets every date except the span date and the POA
            // date.
            if (args.Count() >= 3)
            {
                Helper.DateAssign(dtxtCashPayindate, args[1]);
                Helper.DateAssign(dtxtFOPayindate, args[2]);
                if (args.Count() >= 4) Helper.DateAssign(dtxtSapn, args[3]);
                if (args.Count() >= 5) Helper.DateAssign(dtxtPOADt, args[4]);
                // The end date is set before the start date because the start date is derived from
                // it.
                Helper.DateAssign(dtxtEndDate, args[0]);
                // The start date becomes the first day of the end date's month, so an end date in
                // month MM of year YYYY gives "01/MM/YYYY".
                dtxtStartDate.DateTime = DateTime.ParseExact("01/" + dtxtEndDate.DateTime.ToString("MM") + "/" + dtxtEndDate.DateTime.ToString("yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            }
        }
        private void AssignSetting(riskfactorsSetting _param)
        {
            // A null settings object leaves every control as it is.
            if (_param == null) return;

            string[] criterias;
            // Criteria form a semicolon list matched against SelCri by tnCriteriavalue. Values
            // with no match are skipped, and matches are added to the current selection without
            // clearing it first.
            criterias = _param.cboSelectionCriteria.Split(';');
            foreach (var item in criterias)
            {
                var result = SelCri.Where(x => x.tnCriteriavalue == item).FirstOrDefault();
                if (result != null)
                    cboSelectionCriteria.SelectedItems.Add(result);
            }
            // When the check box does not exist yet, the value is kept in lbchkEntireFirmnumber
            // instead. The exchange and accrued-interest boxes follow the same pattern.
            if (nchkEntireFirmnumber != null)
                nchkEntireFirmnumber.IsChecked = _param.nchkEntireFirmnumber;
            else
                lbchkEntireFirmnumber = _param.nchkEntireFirmnumber;            
            // Split never returns null or an empty array, so this block always runs and first
            // clears every selected firm, which needs ccboFirmnumber.ItemsSource to be filled. An
            // empty tcFirmnumber splits into one empty code that matches nothing, so no firm stays
            // selected.
            criterias = _param.tcFirmnumber.Split(';');
            if (criterias != null && criterias.Length > 0)
            {
                foreach (GetFirmMaster firmitem in (ccboFirmnumber.ItemsSource) as List<GetFirmMaster>)
                    ccboFirmnumber.SelectedItems.Remove(firmitem);
            }

            foreach (var item in criterias)
            {
                // Where several firms share a code, only the first one is selected.
                var result = ((ccboFirmnumber.ItemsSource) as List<GetFirmMaster>).Where(x => x.CUSERFIRMCODE == item).FirstOrDefault();
                if (result != null)
                    ccboFirmnumber.SelectedItems.Add(result);
            }
            // Numeric settings are written as text with Convert.ToString, which uses the current
            // culture.
            ntxtlosspercentage.Text = Convert.ToString(_param.tnlosspercentage);
            ntxtHaircut.Text = Convert.ToString(_param.tnHaircut);
            ntxtProfitpercentage.Text = Convert.ToString(_param.tnProfitpercentage);
            spinage.Value = _param.tnspinage;
            ntxtOssalesper.Text = _param.ntxtOssalesper;

            if (nchkEntireExchange != null)
                nchkEntireExchange.IsChecked = _param.nchkEntireExchange;
            else
                lbchkEntireExchange = _param.nchkEntireExchange;

            // Exchanges are handled like firms: all are deselected, then reselected by CODE, which
            // needs ccboExchange.ItemsSource to be filled.
            criterias = _param.ccboExchange.Split(';');
            if (criterias != null && criterias.Length > 0)
            {
                foreach (ExchangeMaster exchitem in (ccboExchange.ItemsSource) as List<ExchangeMaster>)
                    ccboExchange.SelectedItems.Remove(exchitem);
            }

            foreach (var item in criterias)
            {
                var result = (ccboExchange.ItemsSource as List<ExchangeMaster>).Where(x => x.CODE == item).FirstOrDefault();
                if (result != null)
                    ccboExchange.SelectedItems.Add(result);
            }

            if (nchkAccruedInterest != null)
                nchkAccruedInterest.IsChecked = _param.nchkAccruedInterest;
            else
                lbchkAccruedInterest = _param.nchkAccruedInterest;

            nchkCrBalInt.IsChecked = _param.nchkCrBalInt;
            nchkSetoffBal.IsChecked = _param.nchkSetoffBal;
            ntxtIntAbove.Text = _param.ntxtIntAbove;
            nchkExclFO.IsChecked = _param.nchkExclFO;
            nchkSetOffCash.IsChecked = _param.nchkSetOffCash;

            // Dates are set after the other controls from the '|' separated DateSetting.
            setDates(_param.DateSetting);

            DisableCtrl(this, _param.DisableCtrl, "brMultiFirmC453", "dtxtTransactiondate");
            // For brMultiFirmC453 with DisableCtrl set, the selection criteria combo is enabled
            // again but made read-only, so its values stay visible but cannot be changed.
            if (tcOption == "brMultiFirmC453")
                if (_param.DisableCtrl)
                {
                    cboSelectionCriteria.IsEnabled = true;
                    cboSelectionCriteria.IsReadOnly = _param.DisableCtrl;
                }
        }

        private void objService_getDateCriteriaCompleted(object sender, getDateCriteriaCompletedEventArgs e)
        {
            // Refreshes only the two pay-in dates from the first row of loDates, with the same
            // strict day/month/year parsing as the exchange-details reply; other date fields are
            // left alone.
            objService.getDateCriteriaCompleted -= new EventHandler<getDateCriteriaCompletedEventArgs>(objService_getDateCriteriaCompleted);
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (DeCompressor.Execute(e.Result, out loDates, false, "", ""))
                {
                    dtxtCashPayindate.EditValue = DateTime.ParseExact(loDates[0].CASHPAYINDATE, "dd/MM/yyyy", new CultureInfo("en-GB"));
                    dtxtFOPayindate.EditValue = DateTime.ParseExact(loDates[0].FOPAYINDATE, "dd/MM/yyyy", new CultureInfo("en-GB"));
                }
            }
        }

        private void objService_MarginFundingriskfactorCompleted(object sender, MarginFundingriskfactorCompletedEventArgs e)
        {
            // A new add-on client is made on each reply. Only brMultiFirmC1134 sends a history
            // entry for the refresh, and for other options the client is just created and
            // subscribed.
            _AddonProxy = ServiceFactory.CreateAddonServiceClient();
            _AddonProxy.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_AddonProxy_OptionHistoryCompleted);
            if (tcOption.Equals("brMultiFirmC1134"))
            {
                _AddonProxy.OptionHistoryAsync("QuanevoData", "Multi Firm Combined Details - Margin Funding Risk Monitoring - Refresh Click Completed", 1134, null);
            }
            
            // The end time of the refresh is appended to the Marginlog file.
            bllBase.FileWrite("Marginlog", "End : " + System.DateTime.Now.ToLongTimeString() + Environment.NewLine);
            objService.MarginFundingriskfactorCompleted -= new EventHandler<MarginFundingriskfactorCompletedEventArgs>(objService_MarginFundingriskfactorCompleted);
            lRefreshedClicked = false;
            base.IsLoading = false;
            EnableDisable(true);
            // Both flipper timers and the buttons are reset before the result is checked, so the
            // screen comes back after failed calls as well.
            myFlipper.StopTimer();
            myFlipper1.StopTimer();
            EnableDisableButtons(true);

            loMarRiskMonitorData = new List<ModelMarRiskMonitor>();
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out loMarRiskMonitorData, true, "", ""))
            {
                // brMultiFirmC453 shows its rows in grdRiskFact, and every other option uses
                // grdMarRiskMonitor.
                if (tcOption.Equals("brMultiFirmC453"))
                    grdRiskFact.ItemsSource = loMarRiskMonitorData;
                else
                    grdMarRiskMonitor.ItemsSource = loMarRiskMonitorData;

                EnableDisableButtons(true);
                // Of the options shown here, only brMultiFirmC1134 enables printing.
                if (tcOption.Equals("brMultiFirmC1134"))
                    navCrud.EnableButton(ButtonType.Print, true);

                // ZipName, the export XML name with ".xml" appended, and p_Error are kept in
                // fields. On this path p_Error is stored as lcExcelFile rather than shown as an
                // error.
                lcXmlFileName = e.Result.ZipName;
                lcExpXmlFileName = e.lcExpXmlFileName + ".xml";


                lcExcelFile = e.p_Error;
            }
        }

        private void oUpload_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {         
            oUpload.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(oUpload_FileUploadCompleted);
            // Only a Finished upload goes on; any other state just drops the subscription.
            if (e.ItemInfo.State == DevExpress.Xpf.Controls.UploadDataState.Finished)
            {
                if (tcOptionType == "Save")
                {
                    // For "Save", the uploaded file's name is passed to the save call together
                    // with the session values from app.
                    loSvc1.LD_MarginFundingSaveAsync(tdTransactiondate, app.gcDataString, app.gcUserid, app.gcUserPass, app.gcFirmnumber, app.gcFinancialYear, e.ItemInfo.Name, tnProductgroup, tcOptionType, p_Error, null);
                }
                else
                {
                    // The OS sales percentage is parsed from its text box with the current
                    // culture. Text that is not a number gives 0 rather than an error.
                    double gdblOsSales = 0;
                    double.TryParse(ntxtOssalesper.Text, out gdblOsSales);
                    // A new client is made for the export, and its Completed handler is attached
                    // right after the call is started.
                    loSvc1 = ServiceFactory.CreateService1Client();
                    loSvc1.LD_MarginFundingriskfactorExportAsync(e.ItemInfo.Name, lcFirmstring, tcFormulatype, dtxtTransactiondate.DateTime, gdblOsSales, cboSelectionCriteria.Text, "Export");
                    loSvc1.LD_MarginFundingriskfactorExportCompleted += new EventHandler<FenraTo.ServiceReference1.LD_MarginFundingriskfactorExportCompletedEventArgs>(loSvc1_LD_MarginFundingriskfactorExportCompleted);
                }
            }
        }


        private void loSvc1_LD_MarginFundingriskfactorExportCompleted(object sender, FenraTo.ServiceReference1.LD_MarginFundingriskfactorExportCompletedEventArgs e)
        {
            loSvc1.LD_MarginFundingriskfactorCompleted -= new EventHandler<FenraTo.ServiceReference1.LD_MarginFundingriskfactorCompletedEventArgs>(loSvc1_LD_MarginFundingriskfactorCompleted);
            // The busy state and buttons are reset before the result is checked.
            myFlipper.StopTimer();
            myFlipper1.StopTimer();
            base.IsLoading = false;
            lRefreshedClicked = false;
            EnableDisableButtons(true);
            EnableDisable(true);
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                // A null result shows nothing.
                if (e.Result != null)
                {
                    lcFileName = e.Result.ZipName;
                    // ZipName is kept in both lcFileName and lcXmlFileName.
                    lcXmlFileName = lcFileName;
                    // A "01~" prefix marks a server message, which is shown as text. Otherwise the
                    // returned name and stream go to CallShowDialog with the request's user state,
                    // which Convert.ToString turns into an empty string when it is null.
                    if (lcFileName.Substring(0, 3) == "01~")
                    {
                        MessageHelper.Show(lcFileName);
                    }
                    else
                        CallShowDialog(e.Result.ZipName, e.Result.ZipStream, Convert.ToString(e.UserState));
                }
            }
        }
        #endregion
    }
}
