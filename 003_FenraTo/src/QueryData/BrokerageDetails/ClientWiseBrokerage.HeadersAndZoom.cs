/*
 * Builds the report header text from the current filter selections, and records each report run
 * through an add-on service client keyed by OptionType. It also handles the output dialog opening
 * and closing, the book-type popup, a double-click drill-down that opens a second copy of this
 * control in a new tab with the same filters, the tab title, enabling filter editors from flag
 * fields, toolbar wiring and the transaction-type list. OptionType decides which header, history
 * entry and tab title apply.
 */
using System;
using System.Linq;
using System.Windows;
using DevExpress.Data;

namespace FenraTo.QueryData.BrokerageDetails
{
    /// <summary>
    /// Interaction logic for ClientWiseBrokerage.xaml
    /// </summary>
    public partial class ClientWiseBrokerage : AppControls.BaseControl, AppControls.IBaseControl
    {
        /// <summary>
        /// An empty filter string means the whole set is selected and gives "All ..." text, for
        /// example an lcZoneFilter of "" gives "All Zone". Otherwise exchange, product and book
        /// type show the combo's Text, while zone, region and branch show the filter string itself.
        /// The result is the strReoprtHeader field, which no branch sets for unmatched OptionType
        /// values such as "RefundBrokZoom", so those return whatever an earlier call left there.
        /// </summary>
        private string GenerateReportHeader()
        {
            string exchangeText = (this.lcExchangeFilter == string.Empty) ? "All Exchange" : this.cbcExchange.Text;
            string zoneText = (this.lcZoneFilter == string.Empty) ? "All Zone" : this.lcZoneFilter;
            string regionText = (this.lcRegionFilter == string.Empty) ? "All Region" : this.lcRegionFilter;
            string branchText = (this.lcBranchFilter == string.Empty) ? "All Branch" : this.lcBranchFilter;
            string productText = (this.lcProductFilter == string.Empty) ? "All Product" : this.cbcProdCat.Text;
            string bookTypeText = (this.lcBooktypeFilter == string.Empty) ? "All Book Type" : this.cbcBookType.Text;
            // The transaction type has no "All" substitution here. The combo's list starts with
            // "All" and selects it by default, so the default header already reads "All".
            string transactionTypeText = (this.cbcTransactionType.Text);
            // Firm text depends on the FirmFlag boolean rather than on an empty filter string.
            string firmText = (this.FirmFlag == false) ? "All Firm" : this.cbcFirm.Text;
            // int.Parse throws FormatException when a spinner's text is not an integer. Nothing
            // here catches it, so the exception reaches the caller before any header is built.
            int settlementFrom = int.Parse(this.spnSettlement.Text);
            int settlementTo = int.Parse(this.spnSettlementTo.Text);
            // When all exchanges are selected (empty lcExchangeFilter), the settlement range text
            // is blank.
            string settlementText = (this.lcExchangeFilter == string.Empty) ? "" : "Settlement From : " + settlementFrom + " Settlement To : " + settlementTo;
            string GenerateReportHeader2 = "";
            // Each call creates a new service client and replaces whatever mOptionHistory held
            // before.
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            // Terminal-wise uses a different layout, with company address lines and no filter
            // summary. Every other type can use the shared summary built below.
            if (OptionType != "BrokerageD341")
            {
               // The summary pieces are joined with " -:- " and the line ends with "|", the same
               // separator that closes each title segment below.
               GenerateReportHeader2 = "Dates :" + ddpFromDate.DisplayText + " To :" + ddpToDate.DisplayText + "Exchange :" + exchangeText + " -:- Book Type :" + bookTypeText + " -:- Zone :" + zoneText + " -:- Region :" + regionText + " -:- Branch :" + branchText + " -:- Product :" + productText + " -:- Transaction Type : " + transactionTypeText + " -:- Firm :" + firmText + "|";

                if (OptionType == "BrokerageD340")
                {
                    // OptionHistoryAsync is not awaited, so the header is built whether or not the
                    // history call succeeds.
                    mOptionHistory.OptionHistoryAsync("QuanevoData", "BROKERAGE DETAILS - Client Wise Brokerage", 343, "Dates: " + ddpFromDate.DisplayText + "To: " + ddpToDate.DisplayText + "");
                    strReoprtHeader = "ClientWise Brokerage Details for the Financial Year: " + CurrentCompany.FinancialYear + "|" + GenerateReportHeader2 + "";
                }
                else if (OptionType == "BrokerageD339")
                {
                    mOptionHistory.OptionHistoryAsync("QuanevoData", "BROKERAGE DETAILS - Scrip Wise Brokerage - PDF Click, Dates :" + ddpFromDate.DisplayText + " To :" + ddpToDate.DisplayText + "", 339, null);
                    // The scrip-wise header holds only the title segment and leaves out the filter
                    // summary.
                    strReoprtHeader = "Scripwise Brokerage Details for the Financial Year: " + CurrentCompany.FinancialYear + "|";
                }
                else if (OptionType == "BrokerageD343")
                {
                    mOptionHistory.OptionHistoryAsync("QuanevoData", "BROKERAGE DETAILS - Settlement Wise Brokerage - PDF Click, Dates :" + ddpFromDate.DisplayText + " To :" + ddpToDate.DisplayText + "", 343, null);
                    strReoprtHeader = "Settlementwise Brokerage Details for the Financial Year: " + CurrentCompany.FinancialYear + "|" + GenerateReportHeader2 + "";
                }
                else if (OptionType == "BrokerageD346")
                {
                    mOptionHistory.OptionHistoryAsync("QuanevoData", "BROKERAGE DETAILS - Daily Wise Brokerage - PDF Click, Dates :" + ddpFromDate.DisplayText + " To :" + ddpToDate.DisplayText + "", 346, null);
                    strReoprtHeader = "Daily Brokerage Details for the Financial Year: " + CurrentCompany.FinancialYear + "|" + GenerateReportHeader2 + "";
                }
                else if (OptionType == "SubBrokerW1284")
                {
                    mOptionHistory.OptionHistoryAsync("QuanevoData", "Sub-Broker Wise Details - Le_vel Distribution - PDF Click, Dates" + ddpFromDate.DisplayText + "To :" + ddpToDate.DisplayText + "", 1284, null);
                    strReoprtHeader = "Level Wise Brokerage Distribution Details for the Financial Year : " + CurrentCompany.FinancialYear + "|" + GenerateReportHeader2 + "";
                }
                else if (OptionType == "SubBrokerW939")
                {                    
                    mOptionHistory.OptionHistoryAsync("QuanevoData", "SUB-BROKER WISE DETAILS - Refund Brokerage - PDF Click, Dates :" + ddpFromDate.DisplayText + " To :" + ddpToDate.DisplayText + "", 939, null);
                    strReoprtHeader = "Sub-Broker Wise Brokerage Details for the Financial Year : " + CurrentCompany.FinancialYear + "|" + GenerateReportHeader2 + "";
                }
                else if(OptionType == "SubBrokerW1542")
                {                    
                    mOptionHistory.OptionHistoryAsync("QuanevoData", "SUB-BROKER WISE DETAILS - RM/Dealer Performance Report - PDF Click, Dates :" + ddpFromDate.DisplayText + " To :" + ddpToDate.DisplayText + "", 1542, null);
                    strReoprtHeader = "Sub-Broker Wise Gross-Refund Brokerage Details for the Financial Year : " + CurrentCompany.FinancialYear + "|" + GenerateReportHeader2 + "";
                }
            }
            else if (OptionType == "BrokerageD341")
            {
                mOptionHistory.OptionHistoryAsync("QuanevoData", "BROKERAGE DETAILS - Terminal Wise Brokerage - PDF Click, Dates :" + ddpFromDate.DisplayText + " To :" + ddpToDate.DisplayText + "", 341, null);
                // Each address field becomes its own "|"-ended segment ahead of the title.
                strReoprtHeader = CurrentCompany.address1 + "|" + CurrentCompany.address2 + "|Terminalwise Brokerage Details for the Financial Year: " + CurrentCompany.FinancialYear + "|";
            }
            return strReoprtHeader;
        }

        /// <summary>
        /// Focus goes through DelayedExecute rather than being set directly inside the Opened
        /// handler.
        /// </summary>
        private void ClientBrokFile_Opened(object sender, EventArgs e)
        {
            this.DelayedExecute(() =>
            {
                cboOutPut.Focus();
            });
         }

        /// <summary>
        /// Returns the screen to idle after the output dialog closes. It clears the busy indicator,
        /// re-enables the inputs, releases local objects and drops the drill-down reference. It
        /// also empties the selection and code-range strings so the next run does not reuse them.
        /// </summary>
        private void ClientBrokFile_Closed(object sender, EventArgs e)
        {
            this.biClientBrok.IsBusy = false;
            TextEnable();
            DisposeLocalObjects();
            objClBrok = null;
            BtnBasic.IsEnabled = true;
            DosEnableDisable(true);
            lcUdsSelection = string.Empty;
            ctxtRangeCodeFrom = string.Empty;
            ctxtRangeCodeTo = string.Empty;
        }

        /// <summary>
        /// When every book type in the source list is selected, the settlement range is disabled.
        /// If ItemsSource is not a List&lt;Model.Booktype&gt;, source is null and the spinners stay
        /// enabled.
        /// </summary>
        private void cbcBookType_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            var source = cbcBookType.ItemsSource as System.Collections.Generic.List<Model.Booktype>;

            if (cbcBookType.SelectedItems != null && source != null && cbcBookType.SelectedItems.Count == source.Count())
            {
                this.spnSettlement.IsEnabled = false;
                this.spnSettlementTo.IsEnabled = false;
            }
            else
            {
                this.spnSettlement.IsEnabled = true;
                this.spnSettlementTo.IsEnabled = true;
            }
        }
                
        /// <summary>
        /// Drill-down works only for "SubBrokerW939". A double-click on a valid row opens a new
        /// ClientWiseBrokerage in "RefundBrokZoom" mode for that row's account. Any other option
        /// resets lZoomClick to false.
        /// </summary>
        private void grVwBrokerageView_RowDoubleClick(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
        {
            if (OptionType == "SubBrokerW939")
            {
                if (grConClientBrokData.IsValidRowHandle(grVwBrokerageView.FocusedRowHandle) == true)
                {                   
                    // The cast throws InvalidCastException if the focused row is not a
                    // Model.getClientBrokerage.
                    var gr = (Model.getClientBrokerage)grConClientBrokData.GetFocusedRow();

                    lZoomClick = true;
                    objClBrok = new ClientWiseBrokerage("RefundBrokZoom", true);
                    objClBrok.strSubBrokCode = string.Empty;
                    objClBrok.strSubBrokCode = gr.AccountCode;
                    objClBrok.strSubBrokName = gr.AccountName;
                    // Every filter field and flag is copied across, so the drilled-down report
                    // runs on the same exchange, book type, settlement, date, zone, region,
                    // branch, firm and product criteria as this screen.
                    objClBrok.tnEntireExchange = tnEntireExchange;
                    objClBrok.lcExchangeFilter = lcExchangeFilter;
                    objClBrok.tnEntirebooktype = tnEntirebooktype;
                    objClBrok.lcBooktypeFilter = lcBooktypeFilter;
                    objClBrok.tnStartsettlement = tnStartsettlement;
                    objClBrok.tnEndSettlement = tnEndSettlement;
                    objClBrok.ddpFromDate.DateTime = ddpFromDate.DateTime;
                    objClBrok.ddpToDate.DateTime = ddpToDate.DateTime;
                    objClBrok.tnIgnorefirmnumber = tnIgnorefirmnumber;
                    objClBrok.tnDatasessionid = tnDatasessionid;
                    objClBrok.tcDbfalias = tcDbfalias;
                    objClBrok.lcUdsSelection = lcUdsSelection;
                    objClBrok.tcSubString = tcSubString;
                    objClBrok.cbcTransactionType.Text = cbcTransactionType.Text;
                    objClBrok.lnEntireZone = lnEntireZone;
                    objClBrok.lcZoneFilter = lcZoneFilter;
                    objClBrok.lnEntireRegion = lnEntireRegion;
                    objClBrok.lcRegionFilter = lcRegionFilter;
                    objClBrok.lnEntireBranch = lnEntireBranch;
                    objClBrok.lcBranchFilter = lcBranchFilter;
                    objClBrok.lcFirmFilter = lcFirmFilter;
                    objClBrok.tnEntireproduct = tnEntireproduct;
                    objClBrok.lcProductFilter = lcProductFilter;
                    objClBrok.tnReportOutput = tnReportOutput;
                    // The report level is passed as the combo's index, not its text.
                    objClBrok.intReportLevel = cbcReportLevel.SelectedIndex;
                    // The new tab's filter layout group is collapsed because its criteria come
                    // from this screen.
                    objClBrok.lyoutgrp.Visibility = System.Windows.Visibility.Collapsed;
                    // The tab is added and OptionSelect runs first. The sub-broker code and name
                    // boxes are filled afterwards from the values copied above.
                    this.AddTabItem(objClBrok, "Sub-Broker Wise Brokerage Details");
                    objClBrok.OptionSelect("Screen", "RefundBrokZoom");
                    objClBrok.txtSubBrokerCode.Text = objClBrok.strSubBrokCode;
                    objClBrok.txtSubBrokerName.Text = objClBrok.strSubBrokName;
                }
             }
             else
             {
                 lZoomClick = false;
             }
          }
          
        /// <summary>
        /// Maps an option code to a title and, as a side effect, sets base.TabHeader. An
        /// unrecognised code yields an empty title. "RefundBrokZoom" shares the "SubBrokerW939"
        /// title, so drill-down tabs read the same as their parent.
        /// </summary>
        public string GetTabHeader(string OptionType)
        {
            string strwindowheader = string.Empty;
          
            if (OptionType == "BrokerageD340")
                strwindowheader = "Client Wise Brokerage";
            else if (OptionType == "BrokerageD341")
                strwindowheader = "Terminal Wise Brokerage";
            else if (OptionType == "BrokerageD343")
                strwindowheader = "Settlement Wise Brokerage";
            else if (OptionType == "BrokerageD346")
                strwindowheader = "Daily Wise Brokerage";
            else if (OptionType == "BrokerageD339")
                strwindowheader = "Scrip Wise Brokerage";
            else if (OptionType == "SubBrokerW1284")
                strwindowheader = "Refund Brokerage Level Wise Distribution";
            else if (OptionType == "SubBrokerW939" || OptionType == "RefundBrokZoom")
                strwindowheader = "Sub-Broker Wise Brokerage Details";
            else if (OptionType == "SubBrokerW1542")
                strwindowheader = "Sub-Broker Wise Gross-Refund Brokerage Details";
            else if (OptionType == "PersonalAd2588")
                strwindowheader = "RM/Dealer Performance Report";
            
            base.TabHeader = strwindowheader;
            return strwindowheader;
        }
               

        /// <summary>
        /// Sets each filter editor's enabled state from its matching flag field. The exchange flag
        /// also governs both settlement spinners, and the date pickers are enabled in every case.
        /// </summary>
        public void CheckEditClick() 
        {
            try
            {
                if (chkExchFlag == true)
                {
                    cbcExchange.IsEnabled = true;
                    spnSettlement.IsEnabled = true;
                    spnSettlementTo.IsEnabled = true;
                }
                else
                {
                    cbcExchange.IsEnabled = false;
                    spnSettlement.IsEnabled = false;
                    spnSettlementTo.IsEnabled = false;
                }

                if (chkBookFlag == true)
                {
                    cbcBookType.IsEnabled = true;
                }
                else
                {
                    cbcBookType.IsEnabled = false;
                }

                if (chkZoneFlag == true)
                {
                    cbcZone.IsEnabled = true;
                }
                else
                {
                    cbcZone.IsEnabled = false;
                }

                if (FirmFlag == true)
                {
                    cbcFirm.IsEnabled = true;
                }
                else
                {
                    cbcFirm.IsEnabled = false;
                }

                if (chkProdFlag == true)
                {
                    cbcProdCat.IsEnabled = true;
                }
                else
                {
                    cbcProdCat.IsEnabled = false;
                }

                if (chkBranchFlag == true)
                {
                    leBranch.IsEnabled = true;
                }
                else
                {
                    leBranch.IsEnabled = false;
                }

                if (chkRegionFlag == true)
                {
                    leRegion.IsEnabled = true;
                }
                else
                {
                    leRegion.IsEnabled = false;
                }

                ddpFromDate.IsEnabled = true;
                ddpToDate.IsEnabled = true;
            }
            catch (Exception ex)
            {
                // Exceptions are logged with the current method name and not rethrown, so a
                // failure leaves the editors partly updated.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }


        /// <summary>
        /// Routes the shared toolbar's refresh, export, print and info actions to this control's
        /// handlers. Each delegate passes null sender and args and returns true whatever the
        /// handler did, so those handlers must accept null arguments.
        /// </summary>
        private void CrudNavigation()
        {
            this.BtnBasic.RefreshFunc = new Func<bool>(() => { btnRfrsh_Click(null, null); return true; });
            this.BtnBasic.ExportToExcelFunc = new Func<bool>(() => { btnExcel_Click(null, null); return true; });
            this.BtnBasic.PrintFunc = new Func<bool>(() => { btnBasic_PrintClick(null, null); return true; });
            this.BtnBasic.InfoFunc = new Func<bool>(() => { InfoClick(); return true; });
        }  

        
         /// <summary>
         /// Builds a fixed list of five transaction types and binds it to cbcTransactionType, using
         /// Str1 as both value and display member. "All" sits at index 0 and is selected as the
         /// default. The same list instance that becomes ItemsSource is returned.
         /// </summary>
         public System.Collections.Generic.List<Model.tblld> GetTtype()
         {
             System.Collections.Generic.List<Model.tblld> ListTt = new System.Collections.Generic.List<Model.tblld>();
             ListTt.Add(new Model.tblld() { Str1 = "All" });
             ListTt.Add(new Model.tblld() { Str1 = "Normal" });
             ListTt.Add(new Model.tblld() { Str1 = "B/F" });
             ListTt.Add(new Model.tblld() { Str1 = "Custodian" });
             ListTt.Add(new Model.tblld() { Str1 = "Delivery" });

             this.cbcTransactionType.ValueMember = "Str1";
             this.cbcTransactionType.DisplayMember = "Str1";
             this.cbcTransactionType.ItemsSource = ListTt;
             this.cbcTransactionType.SelectedIndex = 0;
             return ListTt;
         }

    }
}
