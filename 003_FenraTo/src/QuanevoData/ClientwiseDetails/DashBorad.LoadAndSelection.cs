/*
 * Sets up a client dashboard screen the first time it loads. It wires combo, lookup and tab
 * events, creates the service proxy, fills many date pickers from the current company's
 * financial-year strings, and builds the first set of report tab pages. After that, user actions
 * drive it. Committing report options adds or removes tab pages. Picking a client clears the page
 * controls and requests depository parameters. Changing the NSDL or CDSL financial year resets
 * that depository's holding, transaction, ledger and slip date ranges. Dates are parsed throughout
 * as dd/MM/yyyy with en-GB culture.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media.Animation;
using FenraTo.QuanevoData.ClientwiseDetails.DashBoard;
using DevExpress.Xpf.PdfViewer;
using Model;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Bars;
using DevExpress.Printing.Core;
using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Grid.ConditionalFormatting;
using DevExpress.XtraReports.UserDesigner.Native.PreviewToolbar;
using DevExpress.XtraReports.UI;
using System.Diagnostics;
using System.Reflection;
namespace FenraTo.QuanevoData.ClientwiseDetails
{
    /// <summary>
    /// Interaction logic for DashBorad.xaml
    /// </summary>
    public partial class DashBorad :BaseControl, IBaseControl
    {
        #region Events
        private void DashBorad_Loaded(object sender, RoutedEventArgs e)
        {
            // Unsubscribing first means this setup runs once per handler attachment; a second
            // Loaded (for example when the control re-enters the visual tree) would otherwise add
            // every subscription below a second time.
            this.Loaded -= DashBorad_Loaded;
            cboSelectOption.PopupClosed += new DevExpress.Xpf.Editors.ClosePopupEventHandler(cboSelectOption_PopupClosed);

            // Publishes UpdateCommonTabIndicator through DashBoardScreen.UpdateTabIndicator, so
            // code holding that delegate can report a DashBoardForms entry's PageStatus back to
            // this control.
            DashBoard.DashBoardScreen.UpdateTabIndicator = new Action<DashBoardForms, PageStatus>(UpdateCommonTabIndicator);
            lkpClientCode.SelectedIndexChanged += new RoutedEventHandler(lkpClientCode_SelectedIndexChanged);
            // The proxy must exist before its GetDPParamCompleted event is subscribed a few lines
            // below.
            _QuanevoProxy = ServiceFactory.CreateQuanevoDataClient();
            cboSelectOption.SelectedIndexChanged += new RoutedEventHandler(cboSelectOption_SelectedIndexChanged);
            // Both financial-year combos share one handler, which tells them apart by their Tag
            // ("NSDL", or anything else for CDSL).
            cboNSDLFinYear.SelectedIndexChanged += new RoutedEventHandler(cboFinYear_SelectedIndexChanged);
            cboCDSLFinYear.SelectedIndexChanged += new RoutedEventHandler(cboFinYear_SelectedIndexChanged);
            _QuanevoProxy.GetDPParamCompleted += new EventHandler<FenraTo.QueryDataProxy.GetDPParamCompletedEventArgs>(_QuanevoProxy_GetDPParamCompleted);

            _FinancialDataContext = new FinanceFilterCriteria();
            _FinancialGridContext = new FinancialGridFilter();
            
            CreateFinancialStatment("FinancialStatement");
            CreateClientInfo("ClientInformation");
            _UltimateDeliveryDataContext = new UltimateStatusDeliveryCriteria();
            // FinStartdate and FinEnddate must be exact dd/MM/yyyy strings; ParseExact throws a
            // FormatException otherwise, nothing here catches it, and the rest of the setup would
            // not run.
            dtpFinStartDt.DateTime = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            dtpFinEndDt.DateTime = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));

            dtpMarketDt.DateTime = dtpPoaDt.DateTime = dtxtEndDate.DateTime = dtxtSapn.DateTime = dtxtPOADt.DateTime = dtpTrnDt.DateTime = DateTime.Now;
            dtpBenHldStartDt.DateTime = ddpFromDate.DateTime = DateTime.ParseExact(CurrentCompany.GlobalStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            ddpToDate.EditValue = dtpBenHldEndDt.EditValue = DateTime.Today;
            // Start of the month holding the market date, which is today at this point; e.g. a
            // market date of 17/08 gives 01/08 of the same year.
            dtxtStartDate.DateTime = new DateTime(dtpMarketDt.DateTime.Year, dtpMarketDt.DateTime.Month, 1);
            dtpCDSLHldgClsDate.DateTime = dtpNSDLHldgClsDate.DateTime = DateTime.Now.AddDays(-1);

            // FinancialYear is read as a start year in characters 0-3 and an end year in
            // characters 5-8; e.g. "2023-2024" gives 01/04/2023 here and 31/03/2024 on the next
            // line, and a string shorter than nine characters makes Substring throw.
            dtpCDSLTrnStartDate.DateTime = dtpCDSLLdgrStartDate.DateTime = dtpCDSLSlpStartDate.DateTime = dtpNSDLTrnStartDate.DateTime = dtpNSDLLdgrStartDate.DateTime = dtpNSDLSlpStartDate.DateTime = DateTime.ParseExact(string.Format("01/04/{0}", CurrentCompany.FinancialYear.Substring(0,4)), "dd/MM/yyyy", new CultureInfo("en-GB"));
            dtpCDSLTrnEndDate.DateTime = dtpCDSLLdgrEndDate.DateTime = dtpCDSLSlpEndDate.DateTime = dtpNSDLTrnEndDate.DateTime = dtpNSDLLdgrEndDate.DateTime = dtpNSDLSlpEndDate.DateTime = DateTime.ParseExact(string.Format("31/03/{0}", CurrentCompany.FinancialYear.Substring(5, 4)), "dd/MM/yyyy", new CultureInfo("en-GB"));

            // With no preset tab selection on _benoperation, a page is added for every entry in
            // _DashBoardFormCollection; with a preset selection, no pages are added here.
            if (_benoperation is null || string.IsNullOrEmpty(_benoperation.tcselection))
            {
                foreach (var item in _DashBoardFormCollection)
                {
                    AddPages(item.CValueMember);
                }
              
            }
            // The Selection Criteria and Client Information tabs start as InComplete, and each
            // binds to its own MyTabSignal through DataContext.
            _Tab_Selection_Criteria = new MyTabSignal() { MyTitle = "Selection Criteria", MyPageStatus = PageStatus.InComplete };
            tbSelectionCriteria.DataContext = _Tab_Selection_Criteria;

            _Tab_Client_Information = new MyTabSignal() { MyTitle = "Client Information", MyPageStatus = PageStatus.InComplete };
            tbClientInformation.DataContext = _Tab_Client_Information;
            
            UpdateFormColleciton("SelectionCriteria", true);
            cboUlmtOtptCrtr.PopupClosed += new DevExpress.Xpf.Editors.ClosePopupEventHandler(cboUlmtOtptCrtr_PopupClosed);
            cboFinProduct.PopupClosed += new DevExpress.Xpf.Editors.ClosePopupEventHandler(cboFinProduct_PopupClosed);
            
            tbDashBrd.SelectionChanged += new TabControlSelectionChangedEventHandler(tbDashBrd_SelectionChanged);
            // The client list is assigned only after the lookup's SelectedIndexChanged handler has
            // been attached above.
            lkpClientCode.ItemsSource = _ClientList;
            ButtonFuncCall();
            // Runs last, once every handler and default date is in place.
            GetSelectionCriteria();
        }
        private void cboSelectOption_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            // Only a normal close applies the choice; a cancelled close leaves the tabs as they
            // are.
            if(e.CloseMode==DevExpress.Xpf.Editors.PopupCloseMode.Normal)
            {
                // The multi-select EditValue is read as a List<object>; when it is null, every
                // option is treated as unselected.
                List<object> selectedValues = cboSelectOption.EditValue as List<object>;
                IsLoading = true;
            // Each option is matched case-insensitively against the selected values, and ov keeps
            // the selected value in its own casing.
            foreach (ComboBoxData item in cboSelectOption.ItemsSource as List<ComboBoxData>)
            {
                string ov = string.Empty;
                if (selectedValues != null)
                {
                    foreach (object o in selectedValues)
                    {

                        if (Convert.ToString(o).ToUpper() == item.CValueMember.ToUpper())
                        {
                            ov = Convert.ToString(o);
                            break;
                        }
                    }
                }
                // s is the matched selected value when there is one, otherwise the option's own
                // value, so fixed-page names are caught whichever way they are spelled in the
                // selection.
                var s = !string.IsNullOrWhiteSpace(ov) ? ov : item.CValueMember;
                // The six fixed-page names (each with and without an underscore) are never passed
                // to AddRemoveTabControl; instead their option is added back to SelectedItems, so
                // unticking them has no effect.
                if (s != "SelectionCriteria" && s != "Selection_Criteria"
                    && s != "FinancialStatement" && s != "Financial_Statement"
                    && s != "ClientInformation" && s != "Client_Information")
                {
                    
                    
                    // A ticked option calls AddRemoveTabControl with false and an unticked one
                    // with true; e.g. a ticked "Images" gives AddRemoveTabControl("Images",
                    // false).
                    if (!string.IsNullOrWhiteSpace(ov))
                        AddRemoveTabControl(ov, false);
                    else
                        AddRemoveTabControl(item.CValueMember, true);
                   
                }
                else if (cboSelectOption != null)
                    cboSelectOption.SelectedItems.Add(item);
            }

                // Once the tab set has changed, the selection criteria and page controls are
                // cleared so they do not keep values from the previous choice.
                IsLoading = false;
                ClearSelectionCriteria();
                ClearControlsOnPages();
            }
        }
        // Event for Tab selection changed
        void tbDashBrd_SelectionChanged(object sender, TabControlSelectionChangedEventArgs e)
        {
            // The cast assumes the TabControl holds DXTabItem pages, and the title check below
            // assumes every header is a MyTabSignal.
            DXTabItem tab = (DXTabItem)e.NewSelectedItem;
            if ((tab != null) && (tab.Header as MyTabSignal).MyTitle == "Images")
            {
                // When the Images tab is opened, the images form gets the current ClientCode and,
                // once NSDL parameters are loaded, the NSDL Boid and firm number, so it shows the
                // client selected at viewing time.
                if (CheckFormAdded("Images"))
                {
                    if (_DashBoardImages != null)
                    {
                        _DashBoardImages.ClientCode = this.ClientCode;
                        if (_NSDLCommonParam != null)
                        {
                            _DashBoardImages.NSDLBoid = _NSDLCommonParam.cBoid;
                            _DashBoardImages.NSDLFirmNo = _NSDLCommonParam.nFirmNumber;

                        }
                    }
                    
                }

                
            }
        }

        private void txtAccCode_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                //In This Event, If We Hit Tab Or Click another Control..This event was fired..so this logic we wrote
                if (!txtAccCode.IsKeyboardFocusWithin)
                {
                    if (!string.IsNullOrWhiteSpace(txtAccCode.Text))
                    {
                        // Comparing with lcClientCode, the code last loaded, stops leaving the box
                        // without a change from reloading the same client.
                        if (lcClientCode != txtAccCode.Text)
                        {
                            ClearControlsOnPages();
                            GetClientDeails(txtAccCode.Text, "Search");
                            lcClientCode = txtAccCode.Text.Trim();
                        }
                       
                    }

                }
            }
            catch (Exception ex)
            {
                // IsLoading is reset so a failed search does not leave the screen in its loading
                // state; the error is logged under this method's name.
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void lkpClientCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (lkpClientCode.ItemsSource != null   && lkpClientCode.SelectedItem != null)
            {
                txtAccName.Text= (lkpClientCode.SelectedItem as getClientlisttable).FIBSACCT;
                // The name is always refreshed, but pages are cleared and depository parameters
                // requested only when the trimmed owner code differs from the last loaded client.
                if (lcClientCode!= (lkpClientCode.SelectedItem as getClientlisttable).OOWNCODE.Trim())
                {
                    ClearControlsOnPages();
                    // GetNSDLParam(true) is called for NSDL and GetNSDLParam(false) for CDSL, each
                    // only if that depository is enabled.
                    if(IsEnableNSDL)   GetNSDLParam(true);
                    if (IsEnableCDSL) GetNSDLParam(false);
                    lcClientCode = (lkpClientCode.SelectedItem as getClientlisttable).OOWNCODE.Trim();
                }
            }
        }
        private void cboFinYear_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            string tag = Convert.ToString((sender as DevExpress.Xpf.Editors.ComboBoxEdit).Tag);
            string lsFinYear;
            if (tag=="NSDL")
            {
                if (cboNSDLFinYear.SelectedItem!=null)
                {
                    lsFinYear = (cboNSDLFinYear.SelectedItem as modFillComboBox).StringValueMember;
                    if (!string.IsNullOrWhiteSpace(lsFinYear))
                    {
                        // For a year other than the company's current one, the holding dates span
                        // that whole year; e.g. "2021-2022" gives 01/04/2021 and 31/03/2022. For
                        // the current year the holding date is NSDLHoldingDate and the closing
                        // date is the day before it.
                        if (CurrentCompany.FinancialYear != lsFinYear)
                        {
                            dtpNSDLHldgDate.DateTime = DateTime.ParseExact(string.Format("01/04/{0}", lsFinYear.Substring(0, 4)), "dd/MM/yyyy", new CultureInfo("en-GB"));
                            dtpNSDLHldgClsDate.DateTime = DateTime.ParseExact(string.Format("31/03/{0}", lsFinYear.Substring(5, 4)), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        }
                        else
                        {
                            dtpNSDLHldgDate.DateTime = NSDLHoldingDate;
                            dtpNSDLHldgClsDate.DateTime = NSDLHoldingDate.AddDays(-1);
                        }
                        // In both branches, the transaction, ledger and slip ranges cover the
                        // whole selected financial year.
                        dtpNSDLTrnStartDate.DateTime = dtpNSDLLdgrStartDate.DateTime = dtpNSDLSlpStartDate.DateTime = DateTime.ParseExact(string.Format("01/04/{0}", lsFinYear.Substring(0, 4)), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        dtpNSDLTrnEndDate.DateTime = dtpNSDLLdgrEndDate.DateTime = dtpNSDLSlpEndDate.DateTime = DateTime.ParseExact(string.Format("31/03/{0}", lsFinYear.Substring(5, 4)), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    }
                }
    
            }
            else
            {
                // The CDSL branch mirrors the NSDL one, using CDSLHoldingDate for the current
                // year.
                if (cboCDSLFinYear.SelectedItem!=null)
                {
                    lsFinYear = (cboCDSLFinYear.SelectedItem as modFillComboBox).StringValueMember;
                    if (!string.IsNullOrWhiteSpace(lsFinYear))
                    {
                        if (CurrentCompany.FinancialYear != lsFinYear)
                        {
                            dtpCDSLHldgDate.DateTime = DateTime.ParseExact(string.Format("01/04/{0}", lsFinYear.Substring(0, 4)), "dd/MM/yyyy", new CultureInfo("en-GB"));
                            dtpCDSLHldgClsDate.DateTime = DateTime.ParseExact(string.Format("31/03/{0}", lsFinYear.Substring(5, 4)), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        }
                        else
                        {
                            dtpCDSLHldgDate.DateTime = CDSLHoldingDate;
                            dtpCDSLHldgClsDate.DateTime = CDSLHoldingDate.AddDays(-1);
                        }
                        dtpCDSLTrnStartDate.DateTime = dtpCDSLLdgrStartDate.DateTime = dtpCDSLSlpStartDate.DateTime = DateTime.ParseExact(string.Format("01/04/{0}", lsFinYear.Substring(0, 4)), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        dtpCDSLTrnEndDate.DateTime = dtpCDSLLdgrEndDate.DateTime = dtpCDSLSlpEndDate.DateTime = DateTime.ParseExact(string.Format("31/03/{0}", lsFinYear.Substring(5, 4)), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    }
                }
            }
            
            
        }


        private void btnClientRefresh_Click(object sender, RoutedEventArgs e)
        {
            // Passes an empty code and an empty mode to GetClientDeails.
            GetClientDeails("", "");
        }
        // Event for Report Option Change
        private void cboSelectOption_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            
            if (cboSelectOption.ItemsSource != null && cboSelectOption.SelectedItems != null && cboSelectOption.SelectedItems.Count > 0)
            {
                // The editor's display text is split on commas and each piece goes to AddPages
                // unchanged; e.g. "A,B" gives AddPages("A") and then AddPages("B"), and any space
                // after a comma stays part of the name.
                string[] strArray = (cboSelectOption as DevExpress.Xpf.Editors.TextEdit).Text.Split(new string[] { "," }, StringSplitOptions.None);
                for (int i = 0; i < strArray.Length; i++)
                {
                    AddPages(strArray[i]);
                }
            }
        }

        //Event Fire If We Close the Popup
        void cboUlmtOtptCrtr_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            SetUltimateOptionCriteria();
        }
        //Event Fire If We Close the Popup
        void cboFinProduct_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            SetUltimateProductSelction();

        }
        private void dtpTrnDt_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            // Validation also runs for other update sources, and only a lost-focus update
            // refetches the date criteria.
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)

            {
                FillDates();
            }
        }
        private void ccboExchange_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ccboExchange.ShowPopup();
            }
        }
        private void dtxtCashPayindate_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            DateTime ldTrnDate;
            DateTime ldtPayDate;
            try
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)

                {
                    // Helper.year4Dig is applied to both display texts before the exact dd/MM/yyyy
                    // parse.
                    ldTrnDate = DateTime.ParseExact(Helper.year4Dig(dtpTrnDt.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    ldtPayDate = DateTime.ParseExact(Helper.year4Dig(dtxtCashPayindate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    // The check uses whole days: 0 or fewer is an error, exactly 1 gives the T+2
                    // warning, and 2 or more passes; e.g. a trade on 10/06 with pay-in on 11/06
                    // warns, while 12/06 is silent. Only a message is shown, and the date is not
                    // changed.
                    if (((ldtPayDate - ldTrnDate).Days) <= 0)
                    {
                        MessageHelper.Show("Cash Pay-in Date can not be less than or equal to Transaction Date");
                    }
                    else if (((ldtPayDate - ldTrnDate).Days) <= 1)
                    {
                        MessageHelper.Show("Cash Pay-in Date should be in T+2 Format");
                    }

                }

            }
            catch (Exception ex)
            {
                // Parse failures are only logged, and the user sees no message.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        private void nchkEntireExchange_Loaded(object sender, RoutedEventArgs e)
        {
            // The field is taken from the sender, and the box is checked by default; through the
            // Checked handler this disables ccboExchange. Unsubscribing keeps a later Loaded from
            // re-checking it.
            nchkEntireExchange = (CheckEdit)sender;
            nchkEntireExchange.IsChecked = true;
            nchkEntireExchange.Loaded -= nchkEntireExchange_Loaded;
        }
        private void nchkEntireExchange_Checked(object sender, RoutedEventArgs e)
        {
            // While the entire exchange is chosen, no single exchange can be picked.
            if (nchkEntireExchange.IsChecked == true)
            {
                ccboExchange.IsEnabled = false;
            }
        }

        private void nchkEntireExchange_Unchecked(object sender, RoutedEventArgs e)
        {
            if (nchkEntireExchange.IsChecked == false)
            {
                ccboExchange.IsEnabled = true;
            }

        }

        private void nchkAccruedInterest_Loaded(object sender, RoutedEventArgs e)
        {
            nchkAccruedInterest = (CheckEdit)sender;
            this.nchkAccruedInterest.Loaded -= nchkAccruedInterest_Loaded;
        }

        private void nchkAccruedInterest_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            // Only an explicit true enables the interest controls; false and an indeterminate null
            // both disable them.
            if (nchkAccruedInterest.IsChecked == true) EnableOnAccured(true);
            else EnableOnAccured(false);
        }


        #endregion
        #region Function

        public void FillDates()
        {
            DateTime dtTranDate;
            dtTranDate = DateTime.ParseExact(Helper.year4Dig(dtpTrnDt.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            // The completion handler is attached before the asynchronous request starts, so it is
            // in place when the result arrives.
            _QuanevoProxy.getDateCriteriaCompleted += new EventHandler<FenraTo.QueryDataProxy.getDateCriteriaCompletedEventArgs>(_QuanevoProxy_getDateCriteriaCompleted);
            _QuanevoProxy.getDateCriteriaAsync(dtTranDate, null);
        }

        private void EnableOnAccured(bool isTrue)
        {
            nchkCrBalInt.IsEnabled = isTrue;
            nchkSetOffCash.IsEnabled = isTrue;
            ntxtIntAbove.IsEnabled = isTrue;
            nchkExclFO.IsEnabled = isTrue;
            nchkSetoffBal.IsEnabled = isTrue;
            dtxtStartDate.IsEnabled = isTrue;
            dtxtEndDate.IsEnabled = isTrue;
        }

        public void GetCDSLClosingDate22()
        {
            try
            {
                // Replaces _QuanevoProxy with a new client, so event subscriptions made on the
                // previous instance are not present on this one.
                _QuanevoProxy = ServiceFactory.CreateQuanevoDataClient();
                _QuanevoProxy.GetCDSLClosingDate22Completed += new EventHandler<FenraTo.QueryDataProxy.GetCDSLClosingDate22CompletedEventArgs>(_QuanevoProxy_GetCDSLClosingDate22Completed);
                _QuanevoProxy.GetCDSLClosingDate22Async(null);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void _QuanevoProxy_GetCDSLClosingDate22Completed(object sender, FenraTo.QueryDataProxy.GetCDSLClosingDate22CompletedEventArgs e)
        {
            try
            {
                // The handler removes itself when it runs; delegate equality by target and method
                // makes this new EventHandler match the one added.
                _QuanevoProxy.GetCDSLClosingDate22Completed -= new EventHandler<FenraTo.QueryDataProxy.GetCDSLClosingDate22CompletedEventArgs>(_QuanevoProxy_GetCDSLClosingDate22Completed);
                ldCDSLClosingDate = e.vClosingDate;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion


    }
}
