/*
 * A WPF user control that holds six multi-select combo boxes for exchange, firm, region, zone,
 * branch and family, each with a public "entire" flag and a checkbox handler. The constructor
 * starts every filter in the all-selected state: its flag is 1, its combo is disabled and its text
 * reads "(All Selected)". When a combo's popup closes, its handler counts the NSelect flags on the
 * bound list and rewrites the combo text as "(All Selected)", "(Not Selected)" or a list of the
 * chosen codes. Checking a filter's checkbox marks every item selected, sets its flag to 1 and
 * disables its combo again.
 */
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;

namespace FenraTo.CustomControl
{
    public partial class mySearchFilter : UserControl
    {
        /// <summary>
        /// Public per-filter flags that callers can read. They start at 0, the constructor sets
        /// them to 1, and within this class they are only ever set to 1.
        /// </summary>
        public int lnEntireExchange = 0;
        public int lnEntireFirm = 0;
        public int lnEntireRegion = 0;
        public int lnEntireZone = 0;
        public int lnEntireBranch = 0;
        public int lnEntireFamily = 0;
        /// <summary>
        /// InitializeComponent must run first because it creates the combo controls that the lines
        /// below configure.
        /// </summary>
        public mySearchFilter()
        {
            InitializeComponent();

            // All six filters start in "entire" mode, which matches the disabled combos and the
            // "(All Selected)" text set below.
            lnEntireExchange = 1;
            lnEntireFirm = 1;
            lnEntireRegion = 1;
            lnEntireZone = 1;
            lnEntireBranch = 1;
            lnEntireFamily = 1;

            // The combos are disabled, so individual items cannot be picked while a filter covers
            // everything.
            cboExchange.IsEnabled = false;
            cboZone.IsEnabled = false;
            cboRegion.IsEnabled = false;
            cboBranch.IsEnabled = false;
            cboFirm.IsEnabled = false;
            cboFamily.IsEnabled = false;

            // This text is only a starting label; each PopupClosed handler replaces it from the
            // items' NSelect values.
            cboFirm.Text = "(All Selected)";
            cboBranch.Text = "(All Selected)";
            cboRegion.Text = "(All Selected)";
            cboZone.Text = "(All Selected)";
            cboExchange.Text = "(All Selected)";
            cboFamily.Text = "(All Selected)";

        }
        /// <summary>
        /// Rebuilds the exchange combo text from the bound list after the popup closes. For
        /// example, with three exchanges where only codes A and B are selected, the loop produces
        /// "A ,B". With all three selected the text is "(All Selected)", and with none it is "(Not
        /// Selected)". If ItemsSource is null, the text stays as it was.
        /// </summary>
        private void cboExchange_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            // The cast expects ItemsSource to hold a List<getExchangemaster>.
            var ltResult = (List<getExchangemaster>)cboExchange.ItemsSource;
            if (ltResult != null)
            {
                // Only the items the user ticked are kept, and they stay in list order, which sets
                // the order of codes in the text.
                var ltNew = ltResult.Where(p => p.NSelect.Equals(true)).ToList();
                if (ltNew.Count > 0)
                {
                    // A selection counts as complete only when every item in the source is ticked.
                    // This branch is reached only when at least one item is ticked, so an empty
                    // source ends in "(Not Selected)".
                    if (ltNew.Count.Equals(ltResult.Count))
                    {
                        cboExchange.Text = "(All Selected)";
                    }
                    else
                    {
                        string lscboValeu = string.Empty;
                        for (int i = 0; i <= ltNew.Count - 1; i++)
                        {
                            // The last code gets no separator. The separator is a space followed
                            // by a comma, so codes read "A ,B" rather than "A, B".
                            string sComma = i == ltNew.Count - 1 ? string.Empty : " ,";
                            lscboValeu = lscboValeu + ltNew[i].CODE + sComma;
                        }
                        cboExchange.Text = lscboValeu;
                    }
                }
                else
                {
                    cboExchange.Text = "(Not Selected)";
                }
            }
        }

        /// <summary>
        /// Follows the same rules as the exchange handler, but lists BRANCHCODE values from a
        /// List&lt;GetBranchMaster&gt;.
        /// </summary>
        private void cboBranch_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            var ltResult = (List<GetBranchMaster>)cboBranch.ItemsSource;

            if (ltResult != null)
            {
                var ltNew = ltResult.Where(p => p.NSelect.Equals(true)).ToList();
                if (ltNew.Count > 0)
                {
                    if (ltNew.Count.Equals(ltResult.Count))
                    {
                        cboBranch.Text = "(All Selected)";
                    }
                    else
                    {
                        string lscboValeu = string.Empty;
                        for (int i = 0; i <= ltNew.Count - 1; i++)
                        {
                            string sComma = i == ltNew.Count - 1 ? string.Empty : " ,";
                            lscboValeu = lscboValeu + ltNew[i].BRANCHCODE + sComma;
                        }
                        cboBranch.Text = lscboValeu;
                    }
                }
                else
                {
                    cboBranch.Text = "(Not Selected)";
                }
            }
        }

        /// <summary>
        /// Follows the same rules as the exchange handler, but lists CUSERFIRMCODE values from a
        /// List&lt;GetFirmMaster&gt;.
        /// </summary>
        private void cboFirm_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            var ltResult = (List<GetFirmMaster>)cboFirm.ItemsSource;
            if (ltResult != null)
            {
                var ltNew = ltResult.Where(p => p.NSelect.Equals(true)).ToList();
                if (ltNew.Count > 0)
                {
                    if (ltNew.Count.Equals(ltResult.Count))
                    {
                        cboFirm.Text = "(All Selected)";
                    }
                    else
                    {
                        string lscboValeu = string.Empty;
                        for (int i = 0; i <= ltNew.Count - 1; i++)
                        {
                            string sComma = i == ltNew.Count - 1 ? string.Empty : " ,";
                            lscboValeu = lscboValeu + ltNew[i].CUSERFIRMCODE + sComma;
                        }
                        cboFirm.Text = lscboValeu;
                    }
                }
                else
                {
                    cboFirm.Text = "(Not Selected)";
                }
            }
        }

        /// <summary>
        /// Follows the same rules as the exchange handler, but lists CROCODE values from a
        /// List&lt;GetRegionMaster&gt;.
        /// </summary>
        private void cboRegion_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            var ltResult = (List<GetRegionMaster>)cboRegion.ItemsSource;
            if (ltResult != null)
            {
                var ltNew = ltResult.Where(p => p.NSelect.Equals(true)).ToList();
                if (ltNew.Count > 0)
                {
                    if (ltNew.Count.Equals(ltResult.Count))
                    {
                        cboRegion.Text = "(All Selected)";
                    }
                    else
                    {
                        string lscboValeu = string.Empty;
                        for (int i = 0; i <= ltNew.Count - 1; i++)
                        {
                            string sComma = i == ltNew.Count - 1 ? string.Empty : " ,";
                            lscboValeu = lscboValeu + ltNew[i].CROCODE + sComma;
                        }
                        cboRegion.Text = lscboValeu;
                    }
                }
                else
                {
                    cboRegion.Text = "(Not Selected)";
                }
            }
        }

        /// <summary>
        /// Follows the same rules as the exchange handler, but lists CZOCODE values from a
        /// List&lt;GetZonalMaster&gt;.
        /// </summary>
        private void cboZone_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            var ltResult = (List<GetZonalMaster>)cboZone.ItemsSource;
            if (ltResult != null)
            {
                var ltNew = ltResult.Where(p => p.NSelect.Equals(true)).ToList();
                if (ltNew.Count > 0)
                {
                    if (ltNew.Count.Equals(ltResult.Count))
                    {
                        cboZone.Text = "(All Selected)";
                    }
                    else
                    {
                        string lscboValeu = string.Empty;
                        for (int i = 0; i <= ltNew.Count - 1; i++)
                        {
                            string sComma = i == ltNew.Count - 1 ? string.Empty : " ,";
                            lscboValeu = lscboValeu + ltNew[i].CZOCODE + sComma;
                        }
                        cboZone.Text = lscboValeu;
                    }
                }
                else
                {
                    cboZone.Text = "(Not Selected)";
                }
            }
        }
        /// <summary>
        /// Follows the same rules as the exchange handler, but lists OOWNCODE values from a
        /// List&lt;GetFamilyMaster&gt;.
        /// </summary>
        private void cboFamily_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            var ltResult = (List<GetFamilyMaster>)cboFamily.ItemsSource;
            if (ltResult != null)
            {
                var ltNew = ltResult.Where(p => p.NSelect.Equals(true)).ToList();
                if (ltNew.Count > 0)
                {
                    if (ltNew.Count.Equals(ltResult.Count))
                    {
                        cboFamily.Text = "(All Selected)";
                    }
                    else
                    {
                        string lscboValeu = string.Empty;
                        for (int i = 0; i <= ltNew.Count - 1; i++)
                        {
                            string sComma = i == ltNew.Count - 1 ? string.Empty : " ,";
                            lscboValeu = lscboValeu + ltNew[i].OOWNCODE + sComma;
                        }
                        cboFamily.Text = lscboValeu;
                    }
                }
                else
                {
                    cboFamily.Text = "(Not Selected)";
                }
            }
        }
        /// <summary>
        /// Switches the exchange filter back to "entire" mode. It expects ItemsSource to already
        /// hold a List&lt;getExchangemaster&gt;, because the list is cast and iterated with no null
        /// check.
        /// </summary>
        private void chkExch_Checked(object sender, RoutedEventArgs e)
        {
            lnEntireExchange = 1;
            var ltResult = (List<getExchangemaster>)cboExchange.ItemsSource;
            // Every item's NSelect is set, not just the label. This way a later recount in
            // cboExchange_PopupClosed also gives "(All Selected)" and stays consistent with the
            // flag.
            ltResult.ForEach(x => x.NSelect = true);
            cboExchange.Text = "(All Selected)";
            // The combo is disabled so the user cannot untick items while the entire flag is 1.
            cboExchange.IsEnabled = false;
        }

        /// <summary>
        /// Does the same as chkExch_Checked for branches and expects a List&lt;GetBranchMaster&gt;
        /// in cboBranch.ItemsSource.
        /// </summary>
        private void chkBranch_Checked(object sender, RoutedEventArgs e)
        {
            lnEntireBranch = 1;
            var ltResult = (List<GetBranchMaster>)cboBranch.ItemsSource;
            ltResult.ForEach(x => x.NSelect = true);
            cboBranch.Text = "(All Selected)";
            cboBranch.IsEnabled = false;
        }

        /// <summary>
        /// Does the same as chkExch_Checked for firms and expects a List&lt;GetFirmMaster&gt; in
        /// cboFirm.ItemsSource.
        /// </summary>
        private void chkFirm_Checked(object sender, RoutedEventArgs e)
        {
            lnEntireFirm = 1;
            var ltResult = (List<GetFirmMaster>)cboFirm.ItemsSource;
            ltResult.ForEach(x => x.NSelect = true);
            cboFirm.Text = "(All Selected)";
            cboFirm.IsEnabled = false;
        }

        /// <summary>
        /// Does the same as chkExch_Checked for zones and expects a List&lt;GetZonalMaster&gt; in
        /// cboZone.ItemsSource.
        /// </summary>
        private void chkZone_Checked(object sender, RoutedEventArgs e)
        {
            lnEntireZone = 1;
            var ltResult = (List<GetZonalMaster>)cboZone.ItemsSource;
            ltResult.ForEach(x => x.NSelect = true);
            cboZone.Text = "(All Selected)";
            cboZone.IsEnabled = false;
        }

        /// <summary>
        /// Does the same as chkExch_Checked for regions and expects a List&lt;GetRegionMaster&gt;
        /// in cboRegion.ItemsSource.
        /// </summary>
        private void chkRegion_Checked(object sender, RoutedEventArgs e)
        {
            lnEntireRegion = 1;
            var ltResult = (List<GetRegionMaster>)cboRegion.ItemsSource;
            ltResult.ForEach(x => x.NSelect = true);
            cboRegion.Text = "(All Selected)";
            cboRegion.IsEnabled = false;
        }
        /// <summary>
        /// Does the same as chkExch_Checked for families and expects a List&lt;GetFamilyMaster&gt;
        /// in cboFamily.ItemsSource.
        /// </summary>
        private void chkFamily_Checked(object sender, RoutedEventArgs e)
        {
            lnEntireFamily = 1;
            var ltResult = (List<GetFamilyMaster>)cboFamily.ItemsSource;
            ltResult.ForEach(x => x.NSelect = true);
            cboFamily.Text = "(All Selected)";
            cboFamily.IsEnabled = false;
        }
    }
}
