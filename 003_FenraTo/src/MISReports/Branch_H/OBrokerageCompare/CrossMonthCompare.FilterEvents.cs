/*
 * Handles the filter controls on the cross-month comparison screen: region checkbox, zone combo,
 * region and branch lookups, exchange combo, and the paired chkOption/chkPY checkboxes. Most
 * handlers pass the shared _Branchcode, _Regioncode and related lists to DataSelection, so the
 * lookups stay in step. The region checkbox handler builds the branch list itself, disables the
 * region lookup and records that state in chkRegionFlag.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using AppControls;
using Model;
using DevExpress.Xpf.Printing;
using DevExpress.XtraReports.UI;
using Microsoft.Win32;
using System.Collections;
using System.Windows.Controls;
using FenraTo.AddonProxy;

namespace FenraTo.MISReports.Branch_H.OBrokerageCompare
{
    public partial class CrossMonthCompare : BaseControl, IBaseControl
    {
        #region CheckEdit EventHanle

        void chkRegion_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                var SelectedRegion = leRegion.ItemsSource;

                // If ItemsSource is null, ToString throws here, and the catch below shows the
                // message.
                if (!string.IsNullOrWhiteSpace(SelectedRegion.ToString()))
                {
                    var SelectBranch = new List<GetBranchMaster>();

                    // For each region, its NSelect flag is cleared and the branches whose ZCODE
                    // equals its REGIONCODE are added to one combined list.
                    foreach (GetRegionMaster GetRegionMaster in SelectedRegion as IEnumerable<GetRegionMaster>)
                    {
                        GetRegionMaster.NSelect = false;
                        SelectBranch.AddRange(_Branchcode.Where(item => item.ZCODE == GetRegionMaster.REGIONCODE).ToList());

                        // The ordered query reads the combined list, so after the last region it
                        // holds every matching branch, sorted by name. For example, regions with 2
                        // and 3 branches give 5 entries.
                        var NewFiteredItems = from GetBranchMaster in SelectBranch orderby GetBranchMaster.BRANCHNAME select GetBranchMaster;

                        leBranch.ItemsSource = NewFiteredItems;

                        // The text is set to the code of the first branch by name, or to empty
                        // when no branch matched.
                        leBranch.Text = SelectBranch.Count == 0 ? "" : NewFiteredItems.ToList().FirstOrDefault().BRANCHCODE;
                    }
                }

                // The region lookup stays disabled while the box is checked; the Unchecked handler
                // enables it again and sets the flag back to true.
                leRegion.IsEnabled = false;
                chkRegionFlag = false;
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        void chkRegion_Unchecked(object sender, RoutedEventArgs e)
        {
            leRegion.IsEnabled = true;
            chkRegionFlag = true;


        }

        #endregion

        #region ComboBox EventHandle

        private void cbcZone_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            DataSelection.cbcZoneSelectedValue(cbcZone, leRegion, _Regioncode, _Branchcode, leBranch, _ZonalMaster);
        }

        #endregion

        #region leRegion EventHandle

        private void leRegion_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            // Clears every branch's NSelect before DataSelection rebuilds the branch lookup, so no
            // branch selection carries over from the earlier region choice.
            var selectedItems = _Branchcode.Where(item => item.NSelect);

            foreach (var item1 in selectedItems)
            {
                item1.NSelect = false;
            }

            DataSelection.leRegionPopupClosed(leBranch, leRegion, _Branchcode, _Regioncode);

        }

        #endregion

        #region leBranch EventHandle

        private void leBranch_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            DataSelection.leBranchPopupClosed(leBranch, leRegion, _Branchcode);

        }

        #endregion

        #region cbcExchange EventHandle

        private void cbcExchange_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // The book-type combo is refreshed only once book types have been loaded.
            if (_BookType != null)
                DataSelection.cbcExchangeSelectedValue(cbcExchange, cbcBookType, _BookType);
        }

        #endregion

        #region chkOption EventHandle

        private void chkOption_Checked(object sender, RoutedEventArgs e)
        {
            // Sets chkPY to the opposite of chkOption; a null (indeterminate) state leaves chkPY
            // unchanged. chkPY_Checked mirrors this.
            if (chkOption.IsChecked == true)
                chkPY.IsChecked = false;
            else if (chkOption.IsChecked == false)
                chkPY.IsChecked = true;
        }

        #endregion

        #region chkPY EventHandle


        private void chkPY_Checked(object sender, RoutedEventArgs e)
        {
            if (chkPY.IsChecked == true)
                chkOption.IsChecked = false;
            else if (chkPY.IsChecked == false)
                chkOption.IsChecked = true;
        }

        #endregion

        #region mOptionHistory Hanle

        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            // Detaching the handler makes it run once for each subscription.
            mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;

        }

        #endregion
    }
}
