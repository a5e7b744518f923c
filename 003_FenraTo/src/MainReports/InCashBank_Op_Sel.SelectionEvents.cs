/*
 * Handles the events of the cash and bank selection screen, which lets the user pick criteria and
 * then view the matching entries. Each "entire" checkbox sets an integer flag to 1 or 0, and its
 * Loaded handler hooks an EditValueChanged handler that turns the matching selector on or off.
 * Zone, region and branch pickers pass the shared lists _Regioncode, _Branchcode and _ZoneMaster
 * to DataSelection so the lower levels follow the upper ones. The refresh callback fills
 * loCashBankData and loCBankSummary, and the grid handlers then read that data to block edits or
 * to open the payment or receipt entry behind a row.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using DevExpress.Xpf.Editors;
using FenraTo.QueryDataProxy;
using Model;
using GetRegionMaster = Model.GetRegionMaster;

namespace FenraTo.MainReports
{
    public partial class InCashBank_Op_Sel
    {
        #region Events Desc: ...............................................................

        /// <summary>
        /// Blocks cell editing on reconciled rows: once data has loaded, an edit is cancelled when
        /// the selected GetCashBankDetail has a nonzero BANKRECO.
        /// </summary>
        private void tableView1_ShowingEditor(object sender, DevExpress.Xpf.Grid.ShowingEditorEventArgs e)
        {
            // A negative handle is not a data row, such as a group or filter row, so editing there
            // is left alone.
            if (e.RowHandle < 0)
                return;
            // loCashBankData is cleared at the start of each refresh callback, so no check is made
            // until a result has loaded.
            if (loCashBankData == null || loCashBankData.Count == 0) return;
            var lrCashBankData = tableView1.DataControl.SelectedItem as GetCashBankDetail;
            if (lrCashBankData != null) if (lrCashBankData.BANKRECO != 0) e.Cancel = true;
        }
      
        /// <summary>
        /// Opens the payment or receipt entry screen for the double-clicked row as a new tab, in
        /// view mode for PreFinancialYear.
        /// </summary>
        private void tableView1_RowDoubleClick(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
        {
            if (grdCashBank.SelectedItem == null)
                return;
            if (grdCashBank.GetFocusedRow() != null)
            {
                // CBNUMBER must have at least three characters, or Substring throws.
                var ltCashBankData = (GetCashBankDetail)grdCashBank.SelectedItem;
                var lcCBNumber = ltCashBankData.CBNUMBER;
                var CBNumberMonth = lcCBNumber.Substring(0, 2);
                var CBNumberType = lcCBNumber.Substring(0, 3);
                var lccbExch = ltCashBankData.EXCHANGE;
                var lccbBankCode = ltCashBankData.BANKCODE;
                // Rows whose bank code is one of the listed SYS codes, or whose number starts with
                // "OPN", open nothing. For example, "PY..." on bank "SYS4" is skipped, and "PY..."
                // on any other bank opens the payment screen.
                if ((lccbBankCode != "SYS4" & lccbBankCode != "SYS46" & lccbBankCode != "SYS47" & lccbBankCode != "SYS12" & lccbBankCode != "SYS26" & lccbBankCode != "SYS24" & lccbBankCode != "SYS25" & lccbBankCode != "SYS1" & lccbBankCode != "SYS3") & CBNumberType != "OPN")
                {
                    // Only the "PY" and "RE" prefixes open a screen, and every other prefix does
                    // nothing.
                    if (lcCBNumber.StartsWith("PY"))
                    {
                        var lnCBNumber = new DayToDay.CBPayment.CBPayManualEntry(lcCBNumber, PreFinancialYear);
                        // When the opened entry asks to print, a voucher printout is built from
                        // the first and last vouchers it saved. It uses the date range and
                        // financial year currently set on this screen, so later changes to those
                        // fields affect the printout.
                        lnCBNumber.OpenPrintWindow += (s1, e1) =>
                        {
                            var lnCBNumberNote = new MainReport.DebitCreditNote.DebitCreditNote("VoucherPri492Zoom"
                                , ((DayToDay.CBPayment.CBPayManualEntry)s1).FirstSavedVoucher, ((DayToDay.CBPayment.CBPayManualEntry)s1).LastSavedVoucher, dtxtStartdate.DateTime.ToString("dd/MM/yyyy"), dtxtEnddate.DateTime.ToString("dd/MM/yyyy"), cboFinyear.Text);

                            AddTabItem(lnCBNumberNote, "Cash / Bank Payments Voucher Printout");
                        };

                        // The same fixed width of 1300 is used for both the payment and the
                        // receipt screens.
                        lnCBNumber.Width = 1300;
                        AddTabItem(lnCBNumber, string.Format("{0} - Cash/Bank Payment View", TitleHint));
                    }
                    else if (lcCBNumber.StartsWith("RE"))
                    {
                        // Works like the payment branch, but opens the receipt entry and uses its
                        // own print report name and tab title.
                        var lnCBNumber = new DayToDay.CBReceipt.CBManualEntry(lcCBNumber, PreFinancialYear);
                        lnCBNumber.OpenPrintWindow += (s1, e1) =>
                        {
                            var lnCBNumberNote = new MainReport.DebitCreditNote.DebitCreditNote("VoucherPri490Zoom"
                                , ((DayToDay.CBReceipt.CBManualEntry)s1).FirstSavedVoucher, ((DayToDay.CBReceipt.CBManualEntry)s1).LastSavedVoucher, dtxtStartdate.DateTime.ToString("dd/MM/yyyy"), dtxtEnddate.DateTime.ToString("dd/MM/yyyy"), cboFinyear.Text);

                            AddTabItem(lnCBNumberNote, "Cash / Bank Receipt Voucher Printout");
                        };

                        lnCBNumber.Width = 1300;
                        AddTabItem(lnCBNumber, string.Format("{0} - Cash/Bank Receipt View", TitleHint));
                    }
                }
            }
        }

        #region NarrationMasterDetail Zoomclick

        /// <summary>
        /// Runs when a row in the narration picker is double-clicked. It copies the code and the
        /// four narration columns of that row into fields, then, for a valid row index, puts the
        /// code in the narration combo and focuses it.
        /// </summary>
        void _NarrationMaster_GridDoubleClickHandler(int SelectedRecordNo)
        {
            lcNarrationCode = Convert.ToString(_NarrationMaster.GridControl.GetCellValue(SelectedRecordNo, "CODE"));
            lcNarration1 = Convert.ToString(_NarrationMaster.GridControl.GetCellValue(SelectedRecordNo, "NARRATION1"));
            lcNarration2 = Convert.ToString(_NarrationMaster.GridControl.GetCellValue(SelectedRecordNo, "NARRATION2"));
            lcNarration3 = Convert.ToString(_NarrationMaster.GridControl.GetCellValue(SelectedRecordNo, "NARRATION3"));
            lcNarration4 = Convert.ToString(_NarrationMaster.GridControl.GetCellValue(SelectedRecordNo, "NARRATION4"));
            if (SelectedRecordNo > -1)
            {
                var lnRecord = Convert.ToInt32(_NarrationMaster.GridControl.GetListIndexByRowHandle(_NarrationMaster.GridView.FocusedRowHandle));

                ccboNarrationcode.Text = lcNarrationCode;
                ccboNarrationcode.Focus();
            }
        }
        #endregion

        /// <summary>
        /// Copies the NSelect value of the changed region into the _Regioncode entry with the same
        /// CROCODE. SingleOrDefault throws on duplicate codes, and a missing code gives null, which
        /// throws when NSelect is set.
        /// </summary>
        void _Regioncode_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            _Regioncode.SingleOrDefault(n => n.CROCODE == ((GetRegionMaster)sender).CROCODE).NSelect = ((GetRegionMaster)sender).NSelect;
        }

        /// <summary>
        /// Refreshes the client name only when a client or bank code is actually selected, since an
        /// index of -1 means there is no selection.
        /// </summary>
        private void ccboCbcode_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (ccboCbcode.SelectedIndex != -1)
                clientNameFunc();
        }

        #region-------- Checking whether Branch checkbox is checked have been Entire Branch

        /// <summary>
        /// nchkEntBranch and the other nchkEnt flags hold 1 for "entire" and 0 for a specific pick.
        /// </summary>
        private void chkentireBranch_Checked(object sender, RoutedEventArgs e)
        {
            nchkEntBranch = 1;
        }

        private void chkentireBranch_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkEntBranch = 0;
        }

        /// <summary>
        /// WPF can raise Loaded more than once, so the handler keeps the control in a field, hooks
        /// EditValueChanged and then removes itself. This keeps the hook from being added twice.
        /// </summary>
        private void chkentireBranch_Loaded(object sender, RoutedEventArgs e)
        {
            chkentirebranch = (CheckEdit)sender;
            chkentirebranch.EditValueChanged += chkentirebranch_EditValueChanged;
            chkentirebranch.Loaded -= chkentireBranch_Loaded;
        }
        #endregion

        /// <summary>
        /// The branch picker is enabled only when "entire branch" is cleared. The cast assumes
        /// NewValue is a non-null bool.
        /// </summary>
        void chkentirebranch_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue == false) // Unchecked
                leBranch.IsEnabled = true;
            else
            {
                leBranch.IsEnabled = false;
            }
        }

        #region-------- Checking whether Exchange checkbox is checked have been Entire Exchange

        /// <summary>
        /// Checking "entire exchange" also resets the exchange combo to its first item and sets the
        /// stored checkbox, which makes chkentireexchange_EditValueChanged disable the combo.
        /// </summary>
        private void chkentireExchange_Checked(object sender, RoutedEventArgs e)
        {
            nchkEntExch = 1;
            ccboExchange.SelectedIndex = 0;
            chkentireexchange.IsChecked = true;
        }

        private void chkentireExchange_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkEntExch = 0;
            chkentireexchange.IsChecked = false;
        }

        /// <summary>
        /// Removes itself after the first run, in the same way as the branch Loaded handler, so
        /// EditValueChanged is hooked only once.
        /// </summary>
        private void chkentireExchange_Loaded(object sender, RoutedEventArgs e)
        {
            chkentireexchange = (CheckEdit)sender;
            chkentireexchange.EditValueChanged += chkentireexchange_EditValueChanged;
            chkentireexchange.Loaded -= chkentireExchange_Loaded;
        }

        void chkentireexchange_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue == false) // Unchecked
                ccboExchange.IsEnabled = true;
            else
            {
                ccboExchange.IsEnabled = false;
            }
        }

        #endregion  

        #region-------- Checking whether Product Group checkbox is checked have been Entire Product Group

        private void chkentireProd_Loaded(object sender, RoutedEventArgs e)
        {
            chkentireProduct = (CheckEdit)sender;
            chkentireProduct.EditValueChanged += chkentireProduct_EditValueChanged;
            chkentireProduct.Loaded -= chkentireProd_Loaded;
        }

        /// <summary>
        /// Unlike the branch, exchange, zone and region checkboxes, this checkbox enables its
        /// selector when checked and disables it when cleared.
        /// </summary>
        void chkentireProduct_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue)
                ccboProductcategory.IsEnabled = true;
            else
            {
                ccboProductcategory.IsEnabled = false;
            }
        }

        private void chkentireProd_Checked(object sender, RoutedEventArgs e)
        {
            nchkEntProd = 1;
        }

        private void chkentireProd_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkEntProd = 0;
        }

        #endregion

        #region-------- Checking whether Zone checkbox is checked have been Entire Zone

        private void chkentirezone_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue == false) // Unchecked
                ccboZone.IsEnabled = true;
            else
            {
                ccboZone.IsEnabled = false;
            }
        }

        /// <summary>
        /// Checking "entire zone" selects every zone in the combo as well as setting the flag.
        /// </summary>
        private void chkentireZone_Checked(object sender, RoutedEventArgs e)
        {
            nchkEntZon = 1;
            ccboZone.SelectAllItems();
        }

        private void chkentireZone_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkEntZon = 0;
        }

        /// <summary>
        /// Hooks EditValueChanged once and then detaches itself, as the other Loaded handlers do.
        /// </summary>
        private void chkentireZone_Loaded(object sender, RoutedEventArgs e)
        {
            chkentirezone = (CheckEdit)sender;
            chkentirezone.EditValueChanged += chkentirezone_EditValueChanged;
            chkentirezone.Loaded -= chkentireZone_Loaded;
        }

        #endregion

        #region-------- Checking whether Region checkbox is checked have been Entire Region

        /// <summary>
        /// Clears NSelect on every region in the region picker and gathers the branches whose
        /// BRANCHCODE equals each region's CROCODE. It assumes ItemsSource is a non-null sequence
        /// of GetRegionMaster; otherwise ToString or the foreach throws.
        /// </summary>
        private void chkentireRegion_Checked(object sender, RoutedEventArgs e)
        {
            nchkEntRegion = 1;
            var loitems = lcRegion.ItemsSource;
            if (string.IsNullOrWhiteSpace(loitems.ToString()) == false)
            {
                var llstloitems = new List<Model.GetBranchMaster>();
                foreach (Model.GetRegionMaster lcrosoitem in loitems as IEnumerable<Model.GetRegionMaster>)
                {
                    lcrosoitem.NSelect = false;
                    GetRegionMaster leRegionSelectedItem = lcrosoitem;
                    // The list keeps growing across regions. For example, if region A matches two
                    // branches and region B matches one, the list ends with three branches.
                    llstloitems.AddRange(_Branchcode.Where(lc => lc.BRANCHCODE == leRegionSelectedItem.CROCODE).ToList());
                    if (llstloitems != null && llstloitems.Count > 0)
                    {
                        leBranch.ItemsSource = llstloitems;
                        // Count is already above zero inside this block, so the text is always the
                        // first branch gathered, which is A's first branch in the example above.
                        leBranch.Text = llstloitems.Count > 0 ? llstloitems.First().BRANCHCODE : _Regioncode.FirstOrDefault().CROCODE;
                    }
                }
            }
        }

        private void chkentireRegion_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkEntRegion = 0;
        }

        private void chkentireRegion_Loaded(object sender, RoutedEventArgs e)
        {
            chkentireRegion = (CheckEdit)sender;
            chkentireRegion.EditValueChanged += chkentireRegion_EditValueChanged;
            chkentireRegion.Loaded -= chkentireRegion_Loaded;
        }

        /// <summary>
        /// Disables the region picker while "entire region" is checked.
        /// </summary>
        private void chkentireRegion_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue == false) // Unchecked
                lcRegion.IsEnabled = true;
            else
            {
                lcRegion.IsEnabled = false;
            }
        }
        #endregion

        #region ---------------NarrationMasterDetail----
        private void nchkSelectNarration_Loaded(object sender, RoutedEventArgs e)
        {
            chkentireNarration = (CheckEdit)sender;
            chkentireNarration.EditValueChanged += chkentireNarration_EditValueChanged;
            chkentireNarration.Loaded -= nchkSelectNarration_Loaded;
        }

        /// <summary>
        /// The narration combo is enabled only while this checkbox is checked.
        /// </summary>
        void chkentireNarration_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            ccboNarrationcode.IsEnabled = (bool)e.NewValue;
        }

        private void nchkSelectNarration_Checked(object sender, RoutedEventArgs e)
        {
            nchkEntNarr = 1;
        }

        private void nchkSelectNarration_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkEntNarr = 0;
        }

        #endregion
     
        /// <summary>
        /// Completes the asynchronous cash and bank refresh. It detaches itself, unlocks and
        /// collapses the criteria panel, and then decodes two lists from the compressed result.
        /// </summary>
        void objQuanevo_getCashBankRefreshCompleted(object sender, getCashBankRefreshCompletedEventArgs e)
        {
            objQuanevo.getCashBankRefreshCompleted -= new EventHandler<getCashBankRefreshCompletedEventArgs>(objQuanevo_getCashBankRefreshCompleted);
            IsLoading = false;
            Cursor = Cursors.Arrow;
            // Cleared before decoding, so if the call failed, tableView1_ShowingEditor finds no
            // data and skips its reconciliation check.
            loCashBankData = null;
            SelectCriteriaTop.IsLocked = false;
            SelectCriteriaTop.IsCollapsed = true;

            List<ListContainer> lcResult;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out lcResult))
            {
                // The first container holds the detail rows and the second holds the summary rows,
                // so the code relies on the server returning them in that order.
                loCashBankData = DeCompressor.Execute<List<GetCashBankDetail>>(lcResult[0].ListItem);
                loCBankSummary = DeCompressor.Execute<List<GetCashBankDetail>>(lcResult[1].ListItem);
   
                if (loCashBankData.Count > 0)
                {
                    // The source is set to null before the new list is assigned, so the grid
                    // rebinds even if the same list instance comes back.
                    grdCBankSummary.ItemsSource = null;
                    grdCBankSummary.ItemsSource = loCashBankData;
                    BtnBasic.EnableButton(ButtonType.Refresh, true);
                }
                else
                {
                    // The grid's source is replaced with an empty string, so the earlier rows are
                    // no longer bound.
                    grdCBankSummary.ItemsSource = string.Empty;
                    MessageHelper.Show("No Data Exist for the Criteria Selected by You", "Incorrect Data Input");
                    // BeginInvoke puts off the focus change until the message has been handled and
                    // the current event has finished.
                    Dispatcher.BeginInvoke(() => ccboCbcode.Focus());
                }

                if (loCBankSummary.Count > 0)
                {
                    grdCBankSmaryDetail.ItemsSource = null;
                    grdCBankSmaryDetail.ItemsSource = loCBankSummary;
                    BtnBasic.EnableButton(ButtonType.Refresh, true);

                }
                else
                {
                    // Each empty list shows its own message, so the user sees the message twice
                    // when both lists are empty.
                    grdCBankSmaryDetail.ItemsSource = string.Empty;

                    MessageHelper.Show("No Data Exist for the Criteria Selected by You", "Incorrect Data Input");
                    Dispatcher.BeginInvoke(() => ccboCbcode.Focus());
                }

            }

        }

        /// <summary>
        /// Closing the region popup lets DataSelection narrow the branch picker to the chosen
        /// regions.
        /// </summary>
        private void leRegion_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            DataSelection.leRegionPopupClosed(leBranch, lcRegion, _Branchcode, _Regioncode);
        }

        /// <summary>
        /// A zone change passes the zone, region and branch lists to DataSelection so that region
        /// and branch follow the chosen zones.
        /// </summary>
        private void ccboZone_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            DataSelection.cbcZoneSelectedValue(ccboZone, lcRegion, _Regioncode, _Branchcode, leBranch, _ZoneMaster);
        }
        #region---------------------AllCombo_KeyDown----------
        private void AllCombo_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ComboBoxEdit component = new ComboBoxEdit();
                if (component.IsPopupOpen)
                {
                    component.ClosePopup();
                }
                else
                {
                    component.ShowPopup();
                }
            }
        }
        #endregion
        #region---------------------AllLook_KeyDown----------
        private void AllLook_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                DevExpress.Xpf.Grid.LookUp.LookUpEdit component = new DevExpress.Xpf.Grid.LookUp.LookUpEdit();
                if (component.IsPopupOpen)
                {
                    component.ClosePopup();
                }
                else
                {
                    component.ShowPopup();
                }
                MyLookUp MyComponent = new MyLookUp();
                if (MyComponent.IsPopupOpen)
                {
                    MyComponent.ClosePopup();
                }
                else
                {
                    MyComponent.ShowPopup();
                }
            }
        }
        #endregion
            #region---------------------Zone cbo keydown----------
        /// <summary>
        /// The space key opens the zone popup, or closes it if it is already open.
        /// </summary>
        private void ccboZone_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (ccboZone.IsPopupOpen)
                {
                    ccboZone.ClosePopup();
                }
                else
                {
                    ccboZone.ShowPopup();
                }
            }
        }
        #endregion

        private void leBranch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            DataSelection.leBranchPopupClosed(leBranch, lcRegion, _Branchcode);
        }
        #region---------------------Zone cbo POPUP CLOSE----------
        /// <summary>
        /// If the zone text is cleared, the branch text is cleared too and focus goes back to the
        /// zone, so no branch is left over from an earlier zone. Otherwise the update is passed to
        /// DataSelection.
        /// </summary>
        private void ccboZone_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (ccboZone.Text == string.Empty)
            {
                leBranch.Text = string.Empty;
                ccboZone.Focus();
            }
            else
                DataSelection.cbcZone_PopupClosed(sender, e, lcRegion, leBranch, ccboZone);
        }
        #endregion
        /// <summary>
        /// Each click builds a new narration picker over loNarration and hooks its double-click
        /// handler, so a choice ends up in _NarrationMaster_GridDoubleClickHandler.
        /// </summary>
        private void NarationClick(object sender, RoutedEventArgs e)
        {
            _NarrationMaster = new NarrationMaster();
            _NarrationMaster.GridDoubleClickHandler += _NarrationMaster_GridDoubleClickHandler;
            cboSlctOtput.SelectedIndexChangedHandler += cboSlctOtput_SelectedIndexChangedHandler;
            _NarrationMaster.ItemsSource = loNarration;

            _NarrationMaster.Open();

        }
        /// <summary>
        /// Builds the text of the code box and the name box from the checked client entries in
        /// loCnameType. If nothing is checked, both boxes are cleared.
        /// </summary>
        private void ccboCbcode_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            var cbccodes = new List<getClientlisttable>();
            cbocodetext = string.Empty;
            cboName = string.Empty;
            cbccodes = loCnameType.Where(p => p.NSelect.Equals(true)).ToList();
            if (cbccodes != null && cbccodes.Count > 0)
            {
                foreach (getClientlisttable item in cbccodes)
                {
                    // Each value is followed by a comma, so checked codes C1 and C2 give "C1,C2,".
                    // The last character is then cut off, which leaves "C1,C2" in the box.
                    cbocodetext = cbocodetext + item.OOWNCODE + ",";
                    cboName = cboName + item.FIBSACCT + ",";
                }

                if (cbocodetext.Length > 0)
                {
                    if (cbocodetext.EndsWith(","))
                    {
                        cboCbcode.Text = cbocodetext.Substring(0, cbocodetext.Length - 1);
                        txtcbName.Text = cboName.Substring(0, cboName.Length - 1);
                    }
                    var lcdeTagsList = cbocodetext.Split(',');
                    var lcdedpNameList = cboName.Split(',');
                }
            }
            else
            {
                cboCbcode.Text = string.Empty;
                txtcbName.Text = string.Empty;
            }
        }
        #endregion
    }
}
