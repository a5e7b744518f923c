/*
 * A WPF control that shows one of eleven DevExpress GridControls at a time, picked by the selected
 * tab of tabControl1. The constructor makes grdOne visible. Each tab change first hides every
 * GridControl found anywhere under lytDetails, using a recursive visual-tree walk, and then shows
 * the grid that matches the tab index. The control implements IBaseControl with an empty title and
 * a default focus control. Dispose detaches the tab handler, empties each grid and sets the named
 * element fields to null, so the handler and DefaultFocusableControl have nothing to work on after
 * it runs.
 */
using System.Collections;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace FenraTo
{
    public partial class MarZoom : AppControls.BaseControl, AppControls.IBaseControl
    {

        public MarZoom()
        {
            InitializeComponent();
            // Makes the first grid visible so that the starting view matches tab index 0 without
            // waiting for a SelectionChanged event.
            grdOne.Visibility = Visibility.Visible;
        }

        private void tabControl1_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            // tabControl1 is null after Dispose has cleared it. A SelectedIndex of -1 means no tab
            // is selected, and then the grid visibility is left as it is.
            if (tabControl1 != null && tabControl1.SelectedIndex != -1)
            {
                // Hiding must come before showing. In the reverse order the grid just made visible
                // would be hidden again. After this call at most one grid is visible.
                DisableGrid();
                // Tab indexes 0 to 10 map in order to grdOne through grdEleven. For example, index
                // 3 shows grdFour. Any other index matches no case, so every grid found by
                // DisableGrid stays hidden.
                switch (tabControl1.SelectedIndex)
                {
                    case 0:
                        grdOne.Visibility = Visibility.Visible;
                        break;
                    case 1:
                        grdTwo.Visibility = Visibility.Visible;
                        break;
                    case 2:
                        grdThree.Visibility = Visibility.Visible;
                        break;
                    case 3:
                        grdFour.Visibility = Visibility.Visible;
                        break;
                    case 4:
                        grdFive.Visibility = Visibility.Visible;
                        break;
                    case 5:
                        grdSix.Visibility = Visibility.Visible;
                        break;
                    case 6:
                        grdSeven.Visibility = Visibility.Visible;
                        break;
                    case 7:
                        grdEight.Visibility = Visibility.Visible;
                        break;
                    case 8:
                        grdNine.Visibility = Visibility.Visible;
                        break;
                    case 9:
                        grdTen.Visibility = Visibility.Visible;
                        break;
                    case 10:
                        grdEleven.Visibility = Visibility.Visible;
                        break;
                }
            }
        }

        /// <summary>
        /// Uses Hidden rather than Collapsed, so hidden grids still take up their layout space.
        /// Only grids that are reachable in the visual tree below lytDetails are found, at any
        /// depth.
        /// </summary>
        private void DisableGrid()
        {
            foreach (var grid in GetChildren<DevExpress.Xpf.Grid.GridControl>(lytDetails))
            {
                grid.Visibility = Visibility.Hidden;
            }
        }

        /// <summary>
        /// Depth-first, pre-order and lazy. Each child is tested, yielded if it is a T, and then
        /// searched in turn, so a T nested inside another T is also returned after its parent. For
        /// example, lytDetails, then a panel, then a grid gives the grid through the recursive
        /// call, even though the panel itself is not a T. The tree is walked only as the caller
        /// enumerates the result.
        /// </summary>
        public IEnumerable<T> GetChildren<T>(DependencyObject d) where T : DependencyObject
        {
            int count = VisualTreeHelper.GetChildrenCount(d);
            for (int i = 0; i < count; i++)
            {
                var dependencyObject = VisualTreeHelper.GetChild(d, i);
                if (dependencyObject is T)
                {
                    // The method keeps going into matched elements instead of stopping at them, so
                    // nested matches are not skipped.
                    yield return (T)dependencyObject;
                }
                foreach (var child in GetChildren<T>(dependencyObject))
                {
                    yield return child;
                }
            }
        }

        #region IBaseControl Members
        /// <summary>
        /// Returns an empty string as the title.
        /// </summary>
        public string GetTitle()
        {
            return "";
        }

        /// <summary>
        /// Returns the current ntxtFinancialPosition field, which is null once Dispose has run.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return ntxtFinancialPosition; }
        }
        #endregion

        /// <summary>
        /// Detaching the handler first means a tab change during teardown cannot reach the grid
        /// fields while they are being set to null below.
        /// </summary>
        public void Dispose()
        {
            tabControl1.SelectionChanged -= tabControl1_SelectionChanged;
            this.layoutitems = null;
            this.layouttop = null;
            this.lblFinancialPosition = null;
            this.ntxtFinancialPosition = null;
            this.lblOsSales = null;
            this.ntxtOsSales = null;
            this.lblOsSettlement = null;
            this.ntxtOsSettlement = null;
            this.lblTaxes = null;
            this.ntxtTaxes = null;
            this.lblNetFinancialDr = null;
            this.ntxtNetFinancialDr = null;
            // The tab item fields are set to null only when tabControl1 is still non-null.
            // tabControl1 itself is cleared right after this block in either case.
            if (tabControl1 != null)
            {
                this.tbOutstandingSales = null;
                this.tbOutstandingSettlement = null;
                this.tbBeneficiaryStocks = null;
                this.tbLedgerDetails = null;
                this.tbCashMarginDetails = null;
                this.tbMFNotional = null;
                this.tbFOExposure = null;
                this.tbClientSpanMargin = null;
                this.tbClientSpanBreakup = null;
                this.tbCollateralCashEquivalents = null;
                this.tbCollateralDematShares = null;
            }
            this.tabControl1 = null;
            this.lytDetails = null;
            // Each grid block runs only when that grid field is non-null. Column fields are
            // cleared inside their own grid's block: Col1 to Col10 with grdOne, and Col11 to Col17
            // with grdTwo.
            if (grdOne != null)
            {
                this.Col1 = null;
                this.Col2 = null;
                this.Col3 = null;
                this.Col4 = null;
                this.Col5 = null;
                this.Col6 = null;
                this.Col7 = null;
                this.Col8 = null;
                this.Col9 = null;
                this.Col10 = null;
                // The grid is emptied while the reference is still held: its DataContext and
                // ItemsSource are set to null, and its summaries and columns are cleared. Only
                // then are the grid field and its view field set to null.
                this.grdOne.DataContext = null;
                this.grdOne.TotalSummary.Clear();
                this.grdOne.GroupSummary.Clear();
                this.grdOne.ItemsSource = null;
                this.grdOne.Columns.Clear();
                this.grdOne = null;
                this.grvwOne = null;
            }
            if (grdTwo != null)
            {
                this.Col11 = null;
                this.Col12 = null;
                this.Col13 = null;
                this.Col14 = null;
                this.Col15 = null;
                this.Col16 = null;
                this.Col17 = null;
                this.grdTwo.DataContext = null;
                this.grdTwo.TotalSummary.Clear();
                this.grdTwo.GroupSummary.Clear();
                this.grdTwo.ItemsSource = null;
                this.grdTwo.Columns.Clear();
                this.grdTwo = null;
                this.grvwTwo = null;
            }
            // grdThree to grdEleven get the same teardown as grdOne, without any column fields to
            // clear.
            if (grdThree != null)
            {
                this.grdThree.DataContext = null;
                this.grdThree.TotalSummary.Clear();
                this.grdThree.GroupSummary.Clear();
                this.grdThree.ItemsSource = null;
                this.grdThree.Columns.Clear();
                this.grdThree = null;
                this.grvwThree = null;
            }
            if (grdFour != null)
            {
                this.grdFour.DataContext = null;
                this.grdFour.TotalSummary.Clear();
                this.grdFour.GroupSummary.Clear();
                this.grdFour.ItemsSource = null;
                this.grdFour.Columns.Clear();
                this.grdFour = null;
                this.grvwFour = null;
            }
            if (grdFive != null)
            {
                this.grdFive.DataContext = null;
                this.grdFive.TotalSummary.Clear();
                this.grdFive.GroupSummary.Clear();
                this.grdFive.ItemsSource = null;
                this.grdFive.Columns.Clear();
                this.grdFive = null;
                this.grvwFive = null;
            }
            if (grdSix != null)
            {
                this.grdSix.DataContext = null;
                this.grdSix.TotalSummary.Clear();
                this.grdSix.GroupSummary.Clear();
                this.grdSix.ItemsSource = null;
                this.grdSix.Columns.Clear();
                this.grdSix = null;
                this.grvwSix = null;
            }
            if (grdSeven != null)
            {
                this.grdSeven.DataContext = null;
                this.grdSeven.TotalSummary.Clear();
                this.grdSeven.GroupSummary.Clear();
                this.grdSeven.ItemsSource = null;
                this.grdSeven.Columns.Clear();
                this.grdSeven = null;
                this.grvwSeven = null;
            }
            if (grdEight != null)
            {
                this.grdEight.DataContext = null;
                this.grdEight.TotalSummary.Clear();
                this.grdEight.GroupSummary.Clear();
                this.grdEight.ItemsSource = null;
                this.grdEight.Columns.Clear();
                this.grdEight = null;
                this.grvwEight = null;
            }
            if (grdNine != null)
            {
                this.grdNine.DataContext = null;
                this.grdNine.TotalSummary.Clear();
                this.grdNine.GroupSummary.Clear();
                this.grdNine.ItemsSource = null;
                this.grdNine.Columns.Clear();
                this.grdNine = null;
                this.grvwNine = null;
            }
            if (grdTen != null)
            {
                this.grdTen.DataContext = null;
                this.grdTen.TotalSummary.Clear();
                this.grdTen.GroupSummary.Clear();
                this.grdTen.ItemsSource = null;
                this.grdTen.Columns.Clear();
                this.grdTen = null;
                this.grvwTen = null;
            }
            if (grdEleven != null)
            {
                this.grdEleven.DataContext = null;
                this.grdEleven.TotalSummary.Clear();
                this.grdEleven.GroupSummary.Clear();
                this.grdEleven.ItemsSource = null;
                this.grdEleven.Columns.Clear();
                this.grdEleven = null;
                this.grvwEleven = null;
            }
            // Clearing Content and DataContext last removes the control's own visual tree and
            // binding source once every named child has been released.
            this.Content = null;
            this.DataContext = null;
        }
    }
}
