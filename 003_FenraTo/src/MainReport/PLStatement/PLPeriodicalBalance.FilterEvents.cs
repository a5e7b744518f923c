/*
 * Handles the filter and grid events of the periodical balance report control. The branch and
 * region look-ups each show a checkbox column, NSelect. Starting a sort on that column acts as a
 * select-all or clear-all toggle: it rewrites every item's NSelect, sets the editor text to "(All
 * Selected)" or empty, and rebinds the full list. Both toggles read and flip one shared
 * SortingFlag field, so a click in one popup changes the starting state of the other. The exchange
 * and product checkboxes lock their combo boxes to all items or free them, and lcOptionType
 * decides previous-year columns, zooming and the tab title.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Linq;
using System.Windows.Controls;
using System.Windows.Input;
using System.Reflection;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;

using DevExpress.Xpf;
using Model;
using System.Data;
using AppControls;


namespace FenraTo.MainReport.PLStatement
{
    /// <summary>
    /// Interaction logic for PLPeriodicalBalance.xaml
    /// </summary>
    public partial class PLPeriodicalBalance : BaseControl, IBaseControl
    {
        /// <summary>
        /// When the branch popup closes, the branch editor, the region editor and the full branch
        /// list are handed to DataSelection.leBranchPopupClosed.
        /// </summary>
        private void leBranch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                DataSelection.leBranchPopupClosed(leBranch,leRegion,_Branchcode);
            }
            catch (Exception ex)
            {
                // Any exception is logged with its message, stack trace and this method's name and
                // is not rethrown, so a failure never reaches the UI.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// The Down arrow opens the branch popup and puts the first branch code into the editor
        /// text.
        /// </summary>
        private void leBranch_KeyUp(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Down)
            {
                LookUpEdit _leBranch = sender as LookUpEdit;
                _leBranch.ShowPopup();

                // First() needs _Branchcode to hold at least one entry.
                this.leBranch.Text = _Branchcode.First().BRANCHCODE;
                // Marking the key handled stops the editor's own Down-key handling after the popup
                // has been opened here.
                e.Handled = true;
            }
        }

        /// <summary>
        /// Each time the branch popup opens, any filter on the NSelect column is removed, so the
        /// select-all toggle below sees no filter string unless the user types one.
        /// </summary>
        private void leBranch_PopupOpened(object sender, RoutedEventArgs e)
        {
            ((LookUpEdit)this.leBranch).GetGridControl().ClearColumnFilter("NSelect");

            // The select-all handler is attached only when every region is selected. Otherwise all
            // branch checks are reset and the handler is removed. The handler stays attached at
            // most once, however often the popup opens.
            if (this.leRegion.Text == "(All Selected)")
            {
                this.leBranch.GetGridControl().StartSorting -= new RoutedEventHandler(leBranch_PartSorting);
                this.leBranch.GetGridControl().StartSorting += new RoutedEventHandler(leBranch_PartSorting);
            }
            else
            {
                // With only some regions chosen, every branch check is cleared and the cleared
                // list is rebound before the user picks again.
                foreach (GetBranchMaster itx in _Branchcode)
                {
                    itx.NSelect = false;
                }
                this.leBranch.ItemsSource = _Branchcode;
                this.leBranch.GetGridControl().StartSorting -= new RoutedEventHandler(leBranch_PartSorting);
            }
        }
        /// <summary>
        /// Runs at the start of a sort in the branch grid and turns it into a check-all or
        /// uncheck-all on the branch list. It acts only when the first grid column is NSelect.
        /// </summary>
        private void leBranch_PartSorting(object sender, RoutedEventArgs e)
        {

            GridControl SalesMasterview = (GridControl)sender;

            if (SalesMasterview != null)
            {
                if (SalesMasterview.Columns[0].FieldName == "NSelect")
                {
                    // The current items source is read back as the branch list, so it must be a
                    // List<GetBranchMaster>, as set in the popup handlers.
                    _GetBranchMaster = (List<GetBranchMaster>)this.leBranch.ItemsSource;
                    _CountBranch = new List<GetBranchMaster>();

                    // With a filter string present, the new state is decided by counting unchecked
                    // items in the whole bound list, not only the visible rows. SortingFlag is
                    // left matching the state just applied.
                    if (!string.IsNullOrWhiteSpace(this.leBranch.GetGridControl().FilterString))
                    {
                        _CountBranch.AddRange(_GetBranchMaster.Where(i => i.NSelect == false).ToList());
                        // Example: with 5 branches all unchecked, 5 == 5, so all stay cleared and
                        // the text is empty. With 2 of the 5 checked, 3 != 5, so all 5 are
                        // checked.
                        if (_CountBranch.Count == _GetBranchMaster.Count)
                        {
                            this.leBranch.Text = "";
                            _Branchcode.ForEach(x => x.NSelect = false);

                            this.leBranch.ItemsSource = _Branchcode;
                            SortingFlag = false;
                        }
                        else
                        {
                            this.leBranch.Text = "(All Selected)";

                            _Branchcode.ForEach(x => x.NSelect = true);
                            this.leBranch.ItemsSource = _Branchcode;
                            SortingFlag = true;
                        }
                    }
                    else
                    {
                        // Without a filter, the toggle runs only when the first sort entry is the
                        // NSelect column. SortInfo[0] needs at least one sort entry.
                        if (SalesMasterview.Columns[SalesMasterview.SortInfo[0].FieldName].FieldName == "NSelect" && string.IsNullOrWhiteSpace(this.leBranch.GetGridControl().FilterString))
                        {
                            if (_Branchcode != null && _GetBranchMaster.Count > 0)
                            {
                                // Every branch takes the current SortingFlag value. The flag is
                                // then inverted, so repeated clicks alternate: true checks all and
                                // shows "(All Selected)", and the next click clears all.
                                _Branchcode.ForEach(x => x.NSelect = SortingFlag);
                                this.leBranch.ItemsSource = _Branchcode;
                                if (SortingFlag)
                                {
                                    this.leBranch.Text = "(All Selected)";
                                }
                                else
                                {
                                    this.leBranch.Text = "";
                                }


                                SortingFlag = !SortingFlag;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Checking the exchange box selects all exchanges and locks the combo box, so the user
        /// cannot narrow the choice. chkExchFlag false marks this all-selected state.
        /// </summary>
        private void chkExchange_Checked(object sender, RoutedEventArgs e)
        {
            cbcExchange.IsEnabled = false;

            chkExchFlag = false;

            cbcExchange.SelectAllItems();
        }

        /// <summary>
        /// Unchecking unlocks the combo box and sets chkExchFlag to true. The current selection is
        /// kept as it is.
        /// </summary>
        private void chkExchange_Unchecked(object sender, RoutedEventArgs e)
        {
            cbcExchange.IsEnabled = true;
            chkExchFlag = true;
        }

        /// <summary>
        /// Works like the exchange checkbox: all products are selected, the combo box is locked and
        /// chkProdFlag is false.
        /// </summary>
        private void chkProduct_Checked(object sender, RoutedEventArgs e)
        {
            cbcProduct.IsEnabled = false;
            chkProdFlag = false;

            cbcProduct.SelectAllItems();


        }

        /// <summary>
        /// Unlocks the product combo box and sets chkProdFlag to true, so the user can pick
        /// products.
        /// </summary>
        private void chkProduct_Unchecked(object sender, RoutedEventArgs e)
        {
            cbcProduct.IsEnabled = true;
            chkProdFlag = true;
        }

        /// <summary>
        /// The region select-all handler is attached only while the zone combo box is disabled. The
        /// remove-then-add pair keeps it attached at most once, and an enabled zone box detaches
        /// it. Unlike the branch popup, no filter or checks are cleared here.
        /// </summary>
        private void leRegion_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (this.cbcZone.IsEnabled == true)
            {
                this.leRegion.GetGridControl().StartSorting -= new RoutedEventHandler(leRegion_Part_Sorting);
            }
            else if (this.cbcZone.IsEnabled == false)
            {
                this.leRegion.GetGridControl().StartSorting -= new RoutedEventHandler(leRegion_Part_Sorting);
                this.leRegion.GetGridControl().StartSorting += new RoutedEventHandler(leRegion_Part_Sorting);
            }
        }

        /// <summary>
        /// Same toggle as leBranch_PartSorting, applied to the region list. It uses _Count for the
        /// unchecked count and flips the same SortingFlag field.
        /// </summary>
        private void leRegion_Part_Sorting(object sender, RoutedEventArgs e)
        {

            GridControl SalesMasterview = (GridControl)sender;

            if (SalesMasterview != null)
            {
                if (SalesMasterview.Columns[0].FieldName == "NSelect")
                {
                    // The region items source must be a List<GetRegionMaster> for this cast.
                    _GetRegionMaster = (List<GetRegionMaster>)this.leRegion.ItemsSource;
                    _Count = new List<GetRegionMaster>();

                    if (!string.IsNullOrWhiteSpace(this.leRegion.GetGridControl().FilterString))
                    {
                        _Count.AddRange(_GetRegionMaster.Where(i => i.NSelect == false).ToList());
                        // Example: 4 regions with 1 checked gives 3 unchecked, which differs from
                        // 4, so every region in _Regioncode is checked.
                        if (_Count.Count == _GetRegionMaster.Count)
                        {
                            this.leRegion.Text = "";
                            _Regioncode.ForEach(x => x.NSelect = false);

                            this.leRegion.ItemsSource = _Regioncode;
                            SortingFlag = false;
                        }
                        else
                        {
                            this.leRegion.Text = "(All Selected)";

                            _Regioncode.ForEach(x => x.NSelect = true);
                            this.leRegion.ItemsSource = _Regioncode;
                            SortingFlag = true;
                        }
                    }
                    else
                    {
                        // The unfiltered toggle runs only when the first sort entry is NSelect. It
                        // sets every region to SortingFlag, then inverts the flag.
                        if (SalesMasterview.Columns[SalesMasterview.SortInfo[0].FieldName].FieldName == "NSelect" && string.IsNullOrWhiteSpace(this.leRegion.GetGridControl().FilterString))
                        {
                            if (_Regioncode != null && _GetRegionMaster.Count > 0)
                            {
                                _Regioncode.ForEach(x => x.NSelect = SortingFlag);
                                this.leRegion.ItemsSource = _Regioncode;
                                if (SortingFlag)
                                {
                                    this.leRegion.Text = "(All Selected)";
                                }
                                else
                                {
                                    this.leRegion.Text = "";
                                }

                                SortingFlag = !SortingFlag;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// A double-click on a row zooms into it only when the grid has data. The three option
        /// types that support previous-year columns never zoom.
        /// </summary>
        private void grVwPBalanceView_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            try
            {
                if (grConPBalance.ItemsSource != null)
                {
                    if (lcOptionType != "PLStatemen1919" && lcOptionType != "BalanceShe1925" && lcOptionType != "Schedule1922")
                        ZoomCalled();
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        private void grVwPBalanceView_KeyDown(object sender, KeyEventArgs e)
        {
            try
            {
                // _CtrlPressed becomes true on every key press in the view. This handler never
                // resets it.
                _CtrlPressed = true;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Previous-year columns exist only for the option types PLStatemen1919, BalanceShe1925 and
        /// Schedule1922, so for the others the checkbox has no effect here.
        /// </summary>
        private void chkPrvYear_Checked(object sender, RoutedEventArgs e)
        {
            if (lcOptionType == "PLStatemen1919" | lcOptionType == "BalanceShe1925" | lcOptionType == "Schedule1922")
            {
                SetColumnVisible(true);
            }
        }
        private void chkPrvYear_Unchecked(object sender, RoutedEventArgs e)
        {
            if (lcOptionType == "PLStatemen1919" | lcOptionType == "BalanceShe1925" | lcOptionType == "Schedule1922")
            {
                SetColumnVisible(false);
            }
        }
        /// <summary>
        /// Current-period columns are always made visible. Each NPREV column and each VARIANCE
        /// column shows only when Flag is true. Columns are looked up by field name, so every name
        /// listed must exist in the grid.
        /// </summary>
        private void SetColumnVisible(bool Flag)
        {
            // The second column is the account type for BalanceShe1925 and the account name for
            // every other option type.
            grConPBalance.Columns["CACCOUNTCODE"].Visible = true;
            if (lcOptionType == "BalanceShe1925")
                grConPBalance.Columns["CACCOUNTTYPE"].Visible = true;
            else
                grConPBalance.Columns["CACCOUNTNAME"].Visible = true;
            // Months run April to March, with a quarter total after every three months: QTR1
            // follows June and QTR4 follows March.
            grConPBalance.Columns["NAPRDRCR"].Visible = true;
            grConPBalance.Columns["NPREVAPRDRCR"].Visible = Flag;
            grConPBalance.Columns["NAPRVARIANCE"].Visible = Flag;

            grConPBalance.Columns["NMAYDRCR"].Visible = true;
            grConPBalance.Columns["NPREVMAYDRCR"].Visible = Flag;
            grConPBalance.Columns["NMAYVARIANCE"].Visible = Flag;

            grConPBalance.Columns["NJUNDRCR"].Visible = true;
            grConPBalance.Columns["NPREVJUNDRCR"].Visible = Flag;
            grConPBalance.Columns["NJUNVARIANCE"].Visible = Flag;

            grConPBalance.Columns["NQTR1DRCR"].Visible = true;
            grConPBalance.Columns["NPREVQTR1DRCR"].Visible = Flag;
            grConPBalance.Columns["NQTR1VARIANCE"].Visible = Flag;

            grConPBalance.Columns["NJULDRCR"].Visible = true;
            grConPBalance.Columns["NPREVJULDRCR"].Visible = Flag;
            grConPBalance.Columns["NJULVARIANCE"].Visible = Flag;

            grConPBalance.Columns["NAUGDRCR"].Visible = true;
            grConPBalance.Columns["NPREVAUGDRCR"].Visible = Flag;
            grConPBalance.Columns["NAUGVARIANCE"].Visible = Flag;

            grConPBalance.Columns["NSEPDRCR"].Visible = true;
            grConPBalance.Columns["NPREVSEPDRCR"].Visible = Flag;
            grConPBalance.Columns["NSEPVARIANCE"].Visible = Flag;

            grConPBalance.Columns["NQTR2DRCR"].Visible = true;
            grConPBalance.Columns["NPREVQTR2DRCR"].Visible = Flag;
            grConPBalance.Columns["NQTR2VARIANCE"].Visible = Flag;

            grConPBalance.Columns["NOCTDRCR"].Visible = true;
            grConPBalance.Columns["NPREVOCTDRCR"].Visible = Flag;
            grConPBalance.Columns["NOCTVARIANCE"].Visible = Flag;

            grConPBalance.Columns["NNOVDRCR"].Visible = true;
            grConPBalance.Columns["NPREVNOVDRCR"].Visible = Flag;
            grConPBalance.Columns["NNOVVARIANCE"].Visible = Flag;

            grConPBalance.Columns["NDECDRCR"].Visible = true;
            grConPBalance.Columns["NPREVDECDRCR"].Visible = Flag;
            grConPBalance.Columns["NDECVARIANCE"].Visible = Flag;

            grConPBalance.Columns["NQTR3DRCR"].Visible = true;
            grConPBalance.Columns["NPREVQTR3DRCR"].Visible = Flag;
            grConPBalance.Columns["NQTR3VARIANCE"].Visible = Flag;

            grConPBalance.Columns["NJANDRCR"].Visible = true;
            grConPBalance.Columns["NPREVJANDRCR"].Visible = Flag;
            grConPBalance.Columns["NJANVARIANCE"].Visible = Flag;

            grConPBalance.Columns["NFEBDRCR"].Visible = true;
            grConPBalance.Columns["NPREVFEBDRCR"].Visible = Flag;
            grConPBalance.Columns["NFEBVARIANCE"].Visible = Flag;

            grConPBalance.Columns["NMARDRCR"].Visible = true;
            grConPBalance.Columns["NPREVMARDRCR"].Visible = Flag;
            grConPBalance.Columns["NMARVARIANCE"].Visible = Flag;

            grConPBalance.Columns["NQTR4DRCR"].Visible = true;
            grConPBalance.Columns["NPREVQTR4DRCR"].Visible = Flag;
            grConPBalance.Columns["NQTR4VARIANCE"].Visible = Flag;

            // The net and final totals always show. Their previous-year values and the overall
            // variance follow Flag.
            grConPBalance.Columns["NNETFIGURE"].Visible = true;
            grConPBalance.Columns["NFINALFIGURE"].Visible = true;
            grConPBalance.Columns["NPREVNETFIGURE"].Visible = Flag;
            grConPBalance.Columns["NPREVFINALFIGURE"].Visible = Flag;
            grConPBalance.Columns["NVARIANCE"].Visible = Flag;
        }
        /// <summary>
        /// Maps lcOptionType to a report title, and any code not listed falls back to "Periodical -
        /// Schedule". For example, "BalanceShe1923" gives "Periodical - Balance Sheet".
        /// </summary>
        private string getTabHeader()
        {
            // Equals is called on lcOptionType itself, so it must not be null. For PLStatemen1942
            // the first tab is also renamed as a side effect.
            if (lcOptionType.Equals("PLStatemen1942"))
            {
                string Header = "Actual V/s Budgeted Details";
                ((DXTabItem)TabControl.Items[0]).Header = Header;
                return Header;
            }
            return (lcOptionType == "PLStatemen1917" || lcOptionType == "PLStatemen1919") ? "Periodical - Profit & Loss"
            : lcOptionType == "PLStatemen2682" ? "Periodical - State Wise Profit & Loss"
            : (lcOptionType == "BalanceShe1923" || lcOptionType == "BalanceShe1925") ? "Periodical - Balance Sheet" : "Periodical - Schedule";
        }
        /// <summary>
        /// Reached through IBaseControl. Because it calls getTabHeader, asking for the title under
        /// PLStatemen1942 also sets the first tab's header.
        /// </summary>
        public string GetTitle()
        {
            return getTabHeader();
        }
        /// <summary>
        /// The zone checkbox is the control offered to the host as the one to focus by default.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return this.chkZone; }
        }
    }
}
