/*
 * Sets up the BonusAllocation screen for several corporate-action modes, picked by the tcOption
 * string. CheckRole is the entry point. For any user other than LDBO it creates the day-to-day
 * service client in the shared loData field and starts an asynchronous role check. For LDBO it
 * calls PageLoad directly. PageLoad stamps the current date into the date editors and binds the
 * navigation-bar callbacks through ButtonFuncCall. It then shows, hides and resizes layout groups
 * and grid columns for the chosen mode, and FillDetails runs last. Event handlers reload
 * settlement data when the transaction date changes and switch the input controls between
 * ratio-based and quantity-based allocation.
 */
using AppControls;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.Xpf.Accordion;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.Grid.TreeList;
using FenraTo.DayToDayProxy;
using FenraTo.LDErrorWriter;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.LayoutControl;

namespace FenraTo.DayToDay.General_Deductions.CorporateBenefits
{
    public partial class BonusAllocation : BaseControl, IBaseControl
    {
        #region BonusAllocation
        //get the ExchangeBookType details based on TransactionDate
        private void dtTransactionDate_LostFocus(object sender, RoutedEventArgs e)
        {
            // Any failure is written to the error log with the method name and not rethrown, so
            // leaving the date editor never raises an error to the user.
            try
            {

                //get single date value whether exisits in list if already in list no need to get the details from servcie else call method to get details from service based on NeWScrip date value
                if (cboExchangeBooktype.ItemsSource != null)
                {
                    // The cast expects the combo's ItemsSource to be a List<getSettlementMaster>;
                    // any other type throws here and ends up in the catch below.
                    List<getSettlementMaster> loData = (List<getSettlementMaster>)cboExchangeBooktype.ItemsSource;
                    if (loData.Count > 0)
                    {
                        // Counts cached settlements whose OP_DATE equals the picked date (time
                        // part dropped) and whose group code is NM, NN or RN. For example, if the
                        // list holds only yesterday's entries and today is picked, the count is 0.
                        var result = loData.Where(p => p.OP_DATE.Equals(dtTransactionDate.DateTime.Date) && (p.GROUPCODE == "NM" || p.GROUPCODE == "NN" || p.GROUPCODE == "RN")).Count();
                        // A count of zero means the cached list has no usable entry for this date,
                        // so the settlement details are fetched again. Otherwise the existing list
                        // is kept.
                        if (result == 0)
                            CallSettlementDetails();
                    }
                }
                else
                    CallSettlementDetails();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Switches between quantity-based allocation (checked) and ratio-based allocation
        /// (unchecked) by enabling one set of inputs and disabling the other.
        /// </summary>
        private void chkAllocatebyQty_Editvaluechanged(object sender, EditValueChangedEventArgs e)
        {
            if (chkAllocatebyQty.IsChecked == true)
            {
                // In quantity mode both ratio inputs are locked, and the rate input becomes
                // editable and reachable by Tab.
                ntxtBonusRatio.IsEnabled = ntxtBonusRatio2.IsEnabled = false;
                ntxtBonusRate.IsEnabled = true;
                ntxtBonusRate.IsTabStop = true;
                // The rights rate is reset to 0 whenever quantity mode is switched on.
                ntxtRightsRate.Text = "0";

                // A new editor replaces the allocated-shares column's editor. Mask n3 shows three
                // decimals, so 12.5 appears as 12.500.
                TextEditSettings loEdit = new TextEditSettings();
                loEdit.Mask = "n3";
                loEdit.DisplayFormat = "n3";
                loEdit.MaskType = MaskType.Numeric;
                grConBonusAllocated.Columns["NCLALLOCATEDSHARES"].EditSettings = loEdit;
                // All three POA controls are disabled while allocating by quantity.
                chkonlyPOAstock.IsEnabled = chkPOAstock.IsEnabled = dtPOADate.IsEnabled = false;
            }
            else
            {
                ntxtBonusRatio.IsEnabled = ntxtBonusRatio2.IsEnabled = true;
                ntxtBonusRate.IsEnabled = false;
                ntxtBonusRate.IsTabStop = false;

                // Back in ratio mode the column uses the plain n format, which takes the current
                // culture's default number of decimals.
                TextEditSettings loEdit = new TextEditSettings();
                loEdit.Mask = "n";
                loEdit.DisplayFormat = "n";
                loEdit.MaskType = MaskType.Numeric;
                grConBonusAllocated.Columns["NCLALLOCATEDSHARES"].EditSettings = loEdit;
                // Only chkPOAstock and dtPOADate are switched back on here.
                chkPOAstock.IsEnabled = dtPOADate.IsEnabled = true;
            }
        }

        #endregion BonusAllocation
        #region - Form event & method
        /// <summary>
        /// Builds the screen for the current tcOption. It runs either straight from CheckRole or
        /// after the role check, depending on the user.
        /// </summary>
        private void PageLoad()
        {
            // One chained assignment sets all six date editors to the current date and time.
            dtTransactionDate.EditValue = dtxtDate.EditValue = dtxtEntryDate.EditValue = dtPOADate.EditValue = dtStartDate.EditValue = dtEndDate.EditValue = DateTime.Now;

            // The navigation-bar callbacks are bound before the mode-specific layout is applied.
            ButtonFuncCall();
            EnableDisablebuttons(true, false, false, true, true);
            // Each recognised option string gets its own layout branch. Any unknown value falls
            // through to the final else branch.
            if (tcOption.Equals("brCorporateB1306"))
            {
                lblRatio.Label = "Bonus Ratio";
                lblRightsRate.Visibility = Visibility.Collapsed;
                lblEntryDate.Visibility = Visibility.Collapsed;
                lgNewScripCode.Visibility = Visibility.Collapsed;
                ntxtBonusRate.IsEnabled = false;
                cboExchangeBooktype.SelectedItem = " ";
                dtPOADate.IsEnabled = false;
                lygrpPooldet.Visibility = Visibility.Visible;
                ntxtBonusRatio.Text = "0";
                ntxtBonusRatio2.Text = "0";
                lygrpPOA.Width = 820;
                cboFileformat.SelectedIndex = 0;
                lygrpFileformat.Visibility = Visibility.Visible;
                // Only the 1306, 1310 and 1560 branches subscribe this handler. With 1308 or 2519,
                // picking an exchange book type does not fill the open-settlement box.
                cboExchangeBooktype.SelectedIndexChanged += cboExchangeBooktype_SelectedIndexChanged;
            }
            else if (tcOption.Equals("brCorporateB1308"))
            {
                lblRatio.Label = "Rights Ratio";
                lblRightsRate.Visibility = Visibility.Visible;
                lblDate.Visibility = Visibility.Visible;
                lgNewScripCode.Visibility = Visibility.Collapsed;
                lytgAllocqty.Visibility = Visibility.Collapsed;
                lygrpPOdet.Visibility = Visibility.Visible;
                lygrpPooldet.Visibility = Visibility.Collapsed;
                layRighttotsh.Visibility = Visibility.Visible;
                layRighttotsh.Orientation = Orientation.Vertical;
                lblShowOnlyDifference.Visibility = lblTotalSharesAllocated.Visibility = Visibility.Collapsed;
                lblShowOnlyDifference1.HorizontalAlignment = lblTotalSharesAllocated1.HorizontalAlignment = HorizontalAlignment.Left;
                lblEntryDate.Visibility = Visibility.Visible;
                lytTransBooktype.Height = 75;
                ntxtTotalSharesAllocated1.Width = ntxtTotalSharesinBenAc1.Width = 100;
                grConDpDetails.Height = 180;
                // The ratio inputs accept one to three digits, so "125" is accepted and "1250" is
                // not.
                ntxtBonusRatio.Mask = ntxtBonusRatio2.Mask = "[0-9]{1,3}";
                tbItmPage1.Visibility = Visibility.Collapsed;
                cboTransBooktype.Width = 100;
                cboTransBooktype.HorizontalAlignment = HorizontalAlignment.Right;
                // Besides the tab header, this branch hides the second tab page and the pool group
                // and shows the payout and rights-total groups.
                tbItmPage.Header = "Rights Shares Allocation";
            }
            else if (tcOption.Equals("brCorporateB1310"))
            {
                lblRatio.Label = "Split Ratio";
                lblRightsRate.Visibility = Visibility.Collapsed;
                lblDate.Visibility = Visibility.Visible;
                lblEntryDate.Visibility = Visibility.Visible;
                lgNewScripCode.Visibility = Visibility.Visible;
                lytgAllocqty.Visibility = Visibility.Collapsed;
                lygrpPOdet.Visibility = Visibility.Visible;
                lygrpPooldet.Visibility = Visibility.Collapsed;
                cboExchangeBooktype.SelectedIndexChanged += cboExchangeBooktype_SelectedIndexChanged;
                layCheckBox.Visibility = Visibility.Collapsed;
                leOpenSett.Visibility = Visibility.Visible;
                layRighttotsh.Visibility = Visibility.Visible;
                lblShowOnlyDifference1.HorizontalAlignment = lblTotalSharesAllocated1.HorizontalAlignment = HorizontalAlignment.Left;
                ntxtTotalSharesinBenAc1.Width = 100;
                ntxtTotalSharesAllocated1.Width = 100;
                leOpenSett.Width = 200;
                tbItmPage1.Visibility = Visibility.Collapsed;
                // The split branch is the only one that shows the new-scrip-code group.
                tbItmPage.Header = "Split Shares Allocation";
            }
            else if (tcOption.Equals("brCorporateB1560"))
            {
                layoutTop.Width = 1500;
                lytgAllocqty.Visibility = Visibility.Collapsed;
                lblRightsRate.Visibility = Visibility.Collapsed;
                lblDate.Visibility = Visibility.Visible;
                lblEntryDate.Visibility = Visibility.Visible;
                lgNewScripCode.Visibility = Visibility.Collapsed;
                lblMainCompClose.Visibility = Visibility.Visible;
                // The main-company-close checkbox starts checked in this mode.
                nchkMainCompClose.IsChecked = true;
                leOpenSett.VerticalAlignment = VerticalAlignment.Center;
                lygrpPOdet.Visibility = Visibility.Visible;
                lygrpPooldet.Visibility = Visibility.Collapsed;
                // The ratio inputs are zeroed and locked, since de-merger allocation here does not
                // take a ratio.
                ntxtBonusRatio.Text = ntxtBonusRatio2.Text = "0";
                ntxtBonusRatio.IsEnabled = ntxtBonusRatio2.IsEnabled = false;
                ntxtBonusRatio.IsTabStop = ntxtBonusRatio2.IsTabStop = false;
                layCheckBox.Visibility = Visibility.Collapsed;
                layRighttotsh.Visibility = Visibility.Visible;
                layRighttotsh.HorizontalAlignment = HorizontalAlignment.Left;
                layRighttotsh.Padding = new Thickness(0, -3, 0, 0);
                cboTransBooktype.Width = 100;
                lytTransBooktype.Height = 75;
                grConDpDetails.Height = 180;
                grConDpDetails.Width = 500;
                leOpenSett.Visibility = Visibility.Visible;
                cboExchangeBooktype.SelectedIndexChanged += cboExchangeBooktype_SelectedIndexChanged;
                // The DP and share-count columns are hidden and replaced by scrip, ratio,
                // valuation and ISIN columns. Valuation is editable, while ISIN is read-only.
                grColdpid.Visible = grColdpcode.Visible = grColTotalshares.Visible = grColSharesallocated.Visible = false;
                grColScripCode.Visible = grColScripName.Visible = grColStartRatio.Visible = grColEndRatio.Visible = grColValuation.Visible = grColIsincode.Visible = true;
                grColIsincode.AllowEditing = DefaultBoolean.False;
                grColValuation.AllowEditing = DefaultBoolean.True;
                ntxtTotalSharesAllocated1.HorizontalAlignment = ntxtTotalSharesinBenAc1.HorizontalAlignment = HorizontalAlignment.Left;
                lblMainCompClose.Width = 220;
                ntxtTotalSharesinBenAc1.Width = 100;
                ntxtTotalSharesAllocated1.Width = 100;
                tbItmPage1.Visibility = Visibility.Collapsed;
                lygrpPOA.Width = 980;
                tbItmPage1.Visibility = Visibility.Collapsed;
                tbItmPage.Header = "Company De-Merger Allocation";
            }
            else if (tcOption.Equals("brCorporateB2519"))
            {
                // This mode hides the ratio, payout, new-scrip, POA and pool groups and the DP
                // grid, and shows the book type and transfer groups instead.
                lytgAllocqty.Visibility = lytratioDetails.Visibility = lygrpPOdet.Visibility = lgNewScripCode.Visibility = lygrpPOA.Visibility = lygrpPooldet.Visibility = Visibility.Collapsed;
                lytBooktype.Visibility = Visibility.Visible;
                lygrptrnsferdet.Visibility = Visibility.Visible;
                grConDpDetails.Visibility = Visibility.Collapsed;
                leScrip.HorizontalAlignment = HorizontalAlignment.Left;
                leScrip.Width = 85;
                lygrpFileformat.Visibility = Visibility.Collapsed;
            }
            else
            {
                // Fallback for any other option: the ratio, date and rate labels are hidden and
                // only the main-company-close label stays visible.
                lblRatio.Visibility = Visibility.Collapsed;
                lblRatio1.Visibility = Visibility.Collapsed;
                lblRightsRate.Visibility = Visibility.Collapsed;
                lblDate.Visibility = Visibility.Collapsed;
                lblEntryDate.Visibility = Visibility.Collapsed;
                lgNewScripCode.Visibility = Visibility.Collapsed;
                lblMainCompClose.Visibility = Visibility.Visible;
                lygrpPOdet.Visibility = Visibility.Collapsed;
                tbItmPage1.Visibility = Visibility.Collapsed;
            }
            // Data is loaded only after the layout for the mode is set.
            FillDetails();
        }

        /// <summary>
        /// Copies the VALLAN value of the chosen settlement into the open-settlement box. If the
        /// selection is null or not a getSettlementMaster, the box is left unchanged.
        /// </summary>
        private void cboExchangeBooktype_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            getSettlementMaster loSettlement = cboExchangeBooktype.SelectedItem as getSettlementMaster;
            if (loSettlement != null)
                ntxtOpenSettlemnt.Text = loSettlement.VALLAN.ToString();
        }

        /// <summary>
        /// Builds the shortcut-key help list. Excel and Refresh are always listed.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> llsp2 = new List<tbllds>();
            llsp2.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            llsp2.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            // A Save row is added only for the five known options. Its STr4 carries the same menu
            // name that CheckRole uses for that option.
            if (tcOption.Equals("brCorporateB1306"))
            {
                llsp2.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "BONUSALLOCATION" });
            }
            else if (tcOption.Equals("brCorporateB1308"))
            {
                llsp2.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "RIGHTSALLOCATION" });
            }
            else if (tcOption.Equals("brCorporateB1310"))
            {
                llsp2.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "SPLITSHARES" });
            }
            else if (tcOption.Equals("brCorporateB1560"))
            {
                llsp2.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "SCRIPDEMERGER" });
            }
            else if (tcOption.Equals("brCorporateB2519"))
            {
                llsp2.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "BONUSALLOCATION" });
            }

            ShortcutKeyInfo.FillGrid(llsp2, true);
        }

        #endregion - Form event

        #region Check Role
        /// <summary>
        /// Entry point that decides whether permissions must be checked before the page is built.
        /// </summary>
        public void CheckRole()
        {
            string lcMenuName = string.Empty;
            // The user id LDBO skips the role check entirely and goes straight to PageLoad.
            if (CurrentUser.Userid != "LDBO")
            {
                // The client is stored in the shared loData field, so this call replaces any
                // client created earlier.
                loData = ServiceFactory.CreateDayToDayClient();

                // Options 1306 and 2519 share the BONUSALLOCATION menu name. Any unlisted option
                // leaves the name empty.
                if (tcOption.Equals("brCorporateB1306") || tcOption.Equals("brCorporateB2519"))
                {
                    lcMenuName = "BONUSALLOCATION";
                }
                else if (tcOption.Equals("brCorporateB1308"))
                {
                    lcMenuName = "RIGHTSALLOCATION";
                }
                else if (tcOption.Equals("brCorporateB1310"))
                {
                    lcMenuName = "SPLITSHARES";
                }
                else if (tcOption.Equals("brCorporateB1560"))
                {
                    lcMenuName = "SCRIPDEMERGER";
                }
                // The completion handler is attached before the asynchronous call starts, so the
                // result is not missed.
                loData.RoleCheckCompleted += loData_RoleCheckCompleted;
                // The same menu name is passed as all three arguments.
                loData.RoleCheckAsync(lcMenuName, lcMenuName, lcMenuName);
            }
            else
            {
                PageLoad();
            }
        }
        #endregion Check Role
        #region Register Event handler
        /// <summary>
        /// Binds the navigation-bar actions to this screen's click methods.
        /// </summary>
        private void ButtonFuncCall()
        {
            navCrud.RefreshFunc = () =>
            {
                // A refresh request is ignored while lRefreshedClicked is true.
                if (lRefreshedClicked == false)
                {
                    RefreshClick();
                }
                // Each wrapper returns true whatever the wrapped method did.
                return true;
            };
            navCrud.ExportToExcelFunc = () =>
            {
                ExcelClick();
                return true;
            };
            navCrud.SaveFunc = () =>
            {
                SaveClick();
                return true;
            };
            // Info is bound directly to a method group, not wrapped in a lambda like the other
            // actions.
            navCrud.InfoFunc = Info_Click;
            navCrud.ClearDataFunc = () =>
            {
                ClearClick();
                return true;
            };
            navCrud.ImportFunc = () =>
            {
                ImportClick();
                return true;
            };
        }
        #endregion
    }
}
