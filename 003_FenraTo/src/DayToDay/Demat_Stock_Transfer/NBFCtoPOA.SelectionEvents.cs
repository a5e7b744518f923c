/*
 * Handles the selection events of a demat stock transfer screen and turns what the user picks into
 * numeric and "Y"/"N" flags on the shared `param` object that later service calls read. The
 * multi-select option combo is checked by substring tests on its text, and the code removes
 * entries from it by index in `lstOpnType` when a combination is not allowed. Date, firm and
 * settlement lookups start asynchronous web service calls, and their completion handlers fill the
 * lookups back in. File upload completion picks a save service by `FormType` and by the uploaded
 * file name. Each completion handler subscribes right before its call and unsubscribes inside
 * itself, so a repeated call never runs the handler twice.
 */
using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using FenraTo.AddonProxy;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Input;
using System.Windows.Threading;
using FenraTo.MainReportProxy;
using Model;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid.LookUp;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Charts;
using System.Windows.Controls;
using DevExpress.Xpf.Layout.Native;
using System.Windows.Controls.Primitives;
using DevExpress.Data;
using DevExpress.Data.Filtering;
using DevExpress.Xpf.PdfViewer;
using DevExpress.Xpf.Docking.Base;
using DevExpress.XtraReports.UI;
using System.IO;
using DevExpress.XtraReports.Native;
using FenraTo.DayToDayProxy;
using FenraTo.MISReportProxy;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.Controls;

namespace FenraTo.DayToDay.Demat_Stock_Transfer
{
    public partial class NBFCtoPOA : BaseControl, IBaseControl
    {


        /// <summary>
        /// Selects or clears every beneficiary in `_Benid` at once and shows the result in the
        /// `leDpdetails` lookup.
        /// </summary>
        private void chkSelcnt_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            // When `_Benid` is null or empty the checkbox change is ignored and the lookup is left
            // as it is.
            if (_Benid != null && _Benid.Count > 0)
            {
                if (((bool)e.NewValue) == true)
                {
                    // Sets the flag on the objects in the list itself, so the lookup rows, which
                    // are the same objects, show the change.
                    _Benid.ForEach(x => x.NSelect = true);
                    // This is display text only; the selection itself lives in each item's
                    // NSelect.
                    leDpdetails.Text = "(All Selected)";
                }
                else
                {
                    _Benid.ForEach(x => x.NSelect = false);
                    leDpdetails.Text = string.Empty;
                }
                // Assigning the list again makes the lookup show the changed NSelect values.
                leDpdetails.ItemsSource = _Benid;
            }
        }

        /// <summary>
        /// Records the chosen beneficiary and its product code; the upload handler later compares
        /// that code with the selected beneficiaries.
        /// </summary>
        private void leBenSelctndetails_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {


                // `as` gives null when nothing is selected or the item is of another type, and the
                // product code is then kept from the last selection.
                selectditem = leBenSelctndetails.SelectedItem as GetBenMaster;

                if (selectditem != null)
                    tnTrfProduct = selectditem.NPRODUCTCODE;


            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Checks the options ticked in `cmbmultislctn` when its popup closes, drops combinations
        /// that are not allowed, and sets the matching flags on `param` for the current `FormType`.
        /// </summary>
        private void cmbmultislctn_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (FormType == "brDematStock2889" && cmbmultislctn.Text.Contains("Only Unpledge"))
            {

                // The pledgor comes from `leDpdetails1` and the pledgee from `leBenSelctndetails`.
                Model.GetBenMaster selcscrp = leDpdetails1.SelectedItem as GetBenMaster;
                Model.GetBenMaster selben = leBenSelctndetails.SelectedItem as GetBenMaster;

                // Only Unpledge is allowed only when the pledgee and pledgor share both the DP
                // code and the DP id; if either differs the option is removed again. The check
                // runs only once both lookups have a selection.
                if (selcscrp != null && selben != null && (selcscrp.CBENDPCODE != selben.CBENDPCODE || selcscrp.CBENDPID != selben.CBENDPID))
                {
                    // Removes the entry at index 4 of `lstOpnType`, so the index must match the
                    // order in which that list was built.
                    cmbmultislctn.SelectedItems.Remove(lstOpnType[4]);
                    MessageHelper.Show("For Only Unpledge selection  Pledgee/Pledgor DP details should be same DP");
                }
            }

            // The "exben" form resets its flags and sets them again from `param.multicombo`, then
            // handles the three formula options, which cannot be combined.
            if (FormType == "exben")
            {
                // All flags are cleared first, so an option the user unticked does not keep its
                // old value.
                param.tnIncludemargin = param.tnIncludebenmargin = param.tnClearbalance = param.tnIncludecashvar = 0;
                param.tcIncludesebimtf = "N";
                param.tcPledgeecode = param.tcFromdpid = string.Empty;

                // Matching is by substring, and none of these option names contains another, so
                // each test matches only its own option.
                if (param.multicombo.Contains("Include Margin")) param.tnIncludemargin = 1;
                if (param.multicombo.Contains("Include Ben Margin")) param.tnIncludebenmargin = 1;
                if (param.multicombo.Contains("Include SEBI MTF")) param.tcIncludesebimtf = "Y";
                if (param.multicombo.Contains("Clear Balance")) param.tnClearbalance = 1;
                if (param.multicombo.Contains("Include Cash Margin")) param.tnIncludecashvar = 1;


                // Any two of the three formula options count as a clash. For example, Auto
                // Beneficiary Transfer with Exchange Pledge Formula removes the entries at indexes
                // 3, 6 and 7 and returns before `param.Formula` is set.
                if ((cmbmultislctn.Text.Contains("Auto Beneficiary Transfer")
                    && cmbmultislctn.Text.Contains("Exchange Pledge Formula"))
                || (cmbmultislctn.Text.Contains("Auto Beneficiary Transfer")
                    && cmbmultislctn.Text.Contains("Exchange UnPledge Formula"))
                || (cmbmultislctn.Text.Contains("Exchange UnPledge Formula")
                    && cmbmultislctn.Text.Contains("Exchange Pledge Formula")))
                {
                    // Entries at indexes 3, 6 and 7 of `lstOpnType` are taken as the three formula
                    // options; removing all three clears the clash without having to guess which
                    // one the user meant.
                    cmbmultislctn.SelectedItems.Remove(lstOpnType[3]);
                    cmbmultislctn.SelectedItems.Remove(lstOpnType[6]);
                    cmbmultislctn.SelectedItems.Remove(lstOpnType[7]);
                    MessageHelper.Show("You can select only any one of this 1. Auto Beneficiary Transfer 2. Exchange Pledge Formula 3. Exchange UnPledge Formula");
                    // The flags set above stay in place; only the formula choice and the export
                    // are skipped.
                    return;

                }



                else if (cmbmultislctn.Text.Contains("Auto Beneficiary Transfer")
                    || cmbmultislctn.Text.Contains("Exchange Pledge Formula")
                    || cmbmultislctn.Text.Contains("Exchange UnPledge Formula"))
                {

                    // At most one formula option can be here, so the else-if order only decides
                    // the code: 1 for Auto Beneficiary Transfer, 2 for Exchange Pledge, 3 for
                    // Exchange UnPledge.
                    if (cmbmultislctn.Text.Contains("Auto Beneficiary Transfer")) param.Formula = 1;
                    else if (cmbmultislctn.Text.Contains("Exchange Pledge Formula")) param.Formula = 2;
                    else if (cmbmultislctn.Text.Contains("Exchange UnPledge Formula")) param.Formula = 3;

                    // The export works on rows already loaded in `gridnbfctopoa`, so a grid that
                    // is null or empty stops here with a message.
                    if (gridnbfctopoa.ItemsSource == null || (gridnbfctopoa.ItemsSource as List<BentoBendetails>).Count == 0)
                    {
                        MessageHelper.Show("You are not Refresh the Grid");
                        return;

                    }
                    else
                    {
                        // `Refresh("export")` runs only on Ok; on Cancel the method goes on to log
                        // the option use and return.
                        ErrorWindow.Result loResult = MessageHelper.Show("Do you want to run " + cmbmultislctn.Text, cmbmultislctn.Text, MsgBoxBtnType.OkCancel);
                        if (loResult == ErrorWindow.Result.Ok)
                            Refresh("export");
                        // A new Addon client is created for each run, and the use is logged under
                        // option id 2774 whether the user confirmed or not.
                        mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                        mOptionHistory.OptionHistoryAsync("DaytoDay", "Demat Stock Trf. - Exchange Beneficiary Transfer - Export Click", 2774);

                        return;
                    }
                }
            }

            else if ((FormType == "brDematStock2889" || FormType == "brDematStock2893")
                && cmbmultislctn.Text.Contains("Mark Zero All Quantity"))
            {
                // Zeroes the entered quantity only for rows of `gridEx` that are visible now, so
                // rows hidden by a filter keep their values.
                List<ExchMargPledg> lstVisibleSelected = new List<ExchMargPledg>();

                // `GetRow` walks visible row handles from 0 to `VisibleRowCount - 1`, which follow
                // the grid's current filter and sort.
                for (int i = 0; i < gridEx.VisibleRowCount; i++)
                    lstVisibleSelected.Add(gridEx.GetRow(i) as ExchMargPledg);

                // `Select(x => x).ToList()` goes over a copy, while the fields are changed on the
                // shared row objects.
                foreach (ExchMargPledg loitem in loExchMargPl.Select(x => x).ToList())
                {
                    // `List.Contains` compares with the row type's `Equals`, which matches these
                    // rows because both lists hold rows from the same `loExchMargPl` source.
                    if (lstVisibleSelected.Contains(loitem))
                    {
                        loitem.NENTEREDQTY = 0;

                        // The "brDematStock2889" form also zeroes the entered value;
                        // "brDematStock2893" keeps it.
                        if (FormType == "brDematStock2889")
                            loitem.NENTEREDVALUE = 0;

                    }
                    else
                        loitem.NENTEREDQTY = loitem.NENTEREDQTY;

                }
                // Setting the source again and calling `RefreshData` redraws the grid with the
                // changed quantities.
                gridEx.ItemsSource = loExchMargPl;
                gridEx.RefreshData();

            }
            else
            {
                // When `param.DisableCtrl` is set, a selection that has neither "Normal Transfer"
                // nor "SEBI MTF Shortage" is refused and the saved criteria are written back.
                if (param.DisableCtrl)
                {
                    if (!cmbmultislctn.Text.Contains("Normal Transfer")
                        && !cmbmultislctn.Text.Contains("SEBI MTF Shortage"))
                    {
                        MessageHelper.Show("You Can not able to change selection criteria");

                        // The text is set once for each saved criterion, so the last criterion's
                        // DisplayMember is the one left in the combo.
                        if (param.SelectedCriteria != null && param.SelectedCriteria.Count > 0)
                        {
                            foreach (var loitem in param.SelectedCriteria)
                            {
                                cmbmultislctn.Text = loitem.DisplayMember;
                            }
                        }

                    }
                }

                // Every flag is reset first and then set again from the current selection.
                param.tnDonotSquareoff = param.tnIgnoreelm = param.tnSebimtfdisapprovedscrips = param.tnSebimtfcredit = param.tnSebimtfshortageMovement = param.tnSebimtfshortage = 0;
                // Reset together with the flags above, so every flag is built again from the
                // current selection.
                param.tnReverseTransfer = 0;

                // Because of substring matching, ticking only "SEBI MTF Shortage movement" also
                // passes the "SEBI MTF Shortage" test here.
                if (param.multicombo.Contains("SEBI MTF Shortage") && param.multicombo.Contains("Normal Transfer"))
                    param.tnSebimtfshortage = 1;
                else if (param.multicombo.Contains("SEBI MTF Shortage") && !param.multicombo.Contains("Normal Transfer"))
                {
                    // The entry at index 4 of `lstOpnType` is removed when shortage is chosen
                    // without Normal Transfer, and `tnSebimtfshortage` stays 0.
                    cmbmultislctn.SelectedItems.Remove(lstOpnType[4]);
                    MessageHelper.Show("SEBI MTF Shortage Click only we you select the Normal Transfer");
                }

                // The movement flag needs Normal Transfer and SEBI MTF Shortage as well; if either
                // is missing, the entry at index 5 is removed and the flag stays 0.
                if (param.multicombo.Contains("SEBI MTF Shortage movement") && param.multicombo.Contains("Normal Transfer") && param.multicombo.Contains("SEBI MTF Shortage"))
                    param.tnSebimtfshortageMovement = 1;
                else if (param.multicombo.Contains("SEBI MTF Shortage movement") && (!param.multicombo.Contains("Normal Transfer") || !param.multicombo.Contains("SEBI MTF Shortage")))
                {
                    cmbmultislctn.SelectedItems.Remove(lstOpnType[5]);
                    MessageHelper.Show("SEBI MTF Shortage Click only we you select the Normal Transfer");
                }

                // These options need no other option, so each one only sets its own flag to 1.
                if (param.multicombo.Contains("SEBI MTF Credit")) param.tnSebimtfcredit = 1;
                if (param.multicombo.Contains("Only SEBI MTF Disapproved Scrips")) param.tnSebimtfdisapprovedscrips = 1;
                if (param.multicombo.Contains("SEBI MTF Reverse Transfer")) param.tnReverseTransfer = 1;
                if (param.multicombo.Contains("Ignore ELM")) param.tnIgnoreelm = 1;
                if (param.multicombo.Contains("Ignore Square Off")) param.tnDonotSquareoff = 1;

            }
        }

        /// <summary>
        /// Sets flags on `param` from `param.multicombo` each time the combo selection changes,
        /// while the popup-closed handler checks and cleans up the combination afterwards.
        /// </summary>
        private void cmbmultislctn_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // `tnNormalTransfer` is cleared on every change; when `multicombo` is empty or
            // whitespace, the other flags keep their earlier values.
            param.tnNormalTransfer = 0;

            if (!string.IsNullOrWhiteSpace(param.multicombo))
            {
                // Only the "exben" form reads the margin, clear balance and cash options here;
                // other forms read the transfer options below.
                if (FormType == "exben")
                {
                    if (param.multicombo.Contains("Include Margin"))
                        param.tnIncludemargin = 1;
                    else
                        param.tnIncludemargin = 0;

                    if (param.multicombo.Contains("Clear Balance"))
                        param.tnClearbalance = 1;
                    else
                        param.tnClearbalance = 0;

                    if (param.multicombo.Contains("Include Cash Margin"))
                        param.tnIncludecashvar = 1;
                    else
                        param.tnIncludecashvar = 0;

                }
                else
                {
                    // `tnNormalTransfer` has no else because it was already set to 0 at the top.
                    if (param.multicombo.Contains("Normal Transfer")) param.tnNormalTransfer = 1;
                    if (param.multicombo.Contains("POA with NBFC")) param.nPoawithnbfc = 1;
                    else
                        param.nPoawithnbfc = 0;

                    if (param.multicombo.Contains("Include Expected Payout")) param.nIncludeExpectpayout = 1;
                    else
                        param.nIncludeExpectpayout = 0;

                    if (param.multicombo.Contains("Ben. Approved Scrips"))
                        param.tnNbfceligiblescrips = 1;
                    else
                        param.tnNbfceligiblescrips = 0;

                    if (param.multicombo.Contains("Product Shortage"))
                        param.tnProductshortage = 1;
                    else
                        param.tnProductshortage = 0;

                }

            }


        }

        /// <summary>
        /// Loads the settlement master of the chosen firm for the transaction date; the result
        /// comes back in the completed handler registered here.
        /// </summary>
        private void leFirm_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // SelectedIndex is -1 when the lookup is cleared, and then no call is made.
            if (leFirm.SelectedIndex != -1)
            {
                IsLoading = true;

                // A new client is created for each selection, so each handler is attached to a
                // fresh client.
                loMainWebSrv = ServiceFactory.CreateMainReportsClient();
                loMainWebSrv.getOtherFirmSettlementmasterCompleted += new EventHandler<getOtherFirmSettlementmasterCompletedEventArgs>(loMainWebSrv_getOtherFirmSettlementmasterCompleted);
                // Sends 9 as the first argument with empty strings and zero, along with
                // `param.Trasdt` converted to a DateTime and `param.FirmCode`.
                loMainWebSrv.getOtherFirmSettlementmasterAsync(9, "", "", 0, Convert.ToDateTime(param.Trasdt), param.FirmCode);
            }
        }

        /// <summary>
        /// Rebuilds the combo's display text after the user changes the ticked settlements.
        /// </summary>
        private void leExchBookType2_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            FormatComboString();
        }

        /// <summary>
        /// Loads settlements for the transaction date, unless the loaded list already has an NM, NN
        /// or RN entry for that date.
        /// </summary>
        private void DateSearchClick_Click(object sender, MouseButtonEventArgs e)
        {
            try
            {

                // Stops with a message while the date is empty, because the conversion below needs
                // a value.
                if (param.Trasdt == null)
                {
                    MessageHelper.Show("Date can not be left Empty", "Transaction Date problem", dttrasdate);
                    return;
                }

                ldTranDate = Convert.ToDateTime(param.Trasdt);


                // With no list loaded yet, settlements are always fetched, and both lookups are
                // cleared so they don't keep old selections.
                if (leExchBookType.ItemsSource == null)
                {
                    CallSettlement();
                    leExchBookType.EditValue = null;
                    leFirm.EditValue = null;
                }
                else
                {
                    // `as` assumes the loaded source is a `List<getSettlementMaster>`.
                    _ListFilled = leExchBookType.ItemsSource as List<getSettlementMaster>;

                    // Counts entries whose OP_DATE equals the date part of the date editor and
                    // whose group is NM, NN or RN. For example, a list holding only the previous
                    // day's entries gives 0 and leads to a reload.
                    _TotalCount = _ListFilled.Where(p => p.OP_DATE.Equals(dttrasdate.DateTime.Date) && (p.GROUPCODE == "NM" || p.GROUPCODE == "NN" || p.GROUPCODE == "RN")).ToList().Count;


                    if (_TotalCount == 0)
                    {
                        CallSettlement();
                        leExchBookType.EditValue = null;
                        leFirm.EditValue = null;
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Uses a sort on the NSelect column as a select-all toggle for `leDpdetails`; for "exben"
        /// it loads `_Benid` into `leDpdetails1` again instead.
        /// </summary>
        private void PART_GridControl_StartSorting(object sender, RoutedEventArgs e)
        {
            // The sender is the grid being sorted, and `SortInfo[0]` is its first sort column.
            GridControl grid = (GridControl)sender;

            if (FormType == "exben")
            {
                List<GetBenMaster> lstben;
                lstben = leDpdetails1.ItemsSource as List<GetBenMaster>;

                // The beneficiary list is loaded again only when `_Benid` exists and the lookup
                // already holds items; the typed text is cleared.
                if (_Benid != null && lstben.Count > 0)
                {
                    leDpdetails1.ItemsSource = _Benid;
                    leDpdetails1.Text = "";
                }
            }
            else
            {
                // Only a sort on the NSelect column changes the selection; a sort on any other
                // column is left alone.
                if (grid.Columns[grid.SortInfo[0].FieldName].FieldName == "NSelect")
                {
                    List<GetBenMaster> lstben = leDpdetails.ItemsSource as List<GetBenMaster>;

                    if (_Benid != null && lstben.Count > 0)
                    {

                        // Each NSelect is set to the current `SortingFlag`. For example, with the
                        // flag true every beneficiary is selected and the text becomes "(All
                        // Selected)".
                        _Benid.ForEach(x => x.NSelect = SortingFlag);
                        leDpdetails.ItemsSource = _Benid;
                        if (SortingFlag)
                        {
                            leDpdetails.Text = "(All Selected)";
                        }
                        else
                        {
                            leDpdetails.Text = "";
                        }
                        // Flipping the flag makes the next NSelect sort do the opposite, so
                        // repeated sorts switch between all selected and none selected.
                        SortingFlag = !SortingFlag;
                    }
                }
            }
        }

        /// <summary>
        /// After the DP lookup popup closes, shows the chosen BEN id for "exben" or updates the DP
        /// code details for "Beneficiary".
        /// </summary>
        private void leDpdetails_popupclosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                if (FormType == "exben")
                {
                    // The text is replaced with CBENIDCode so the closed lookup shows the id.
                    if (leDpdetails1.SelectedItem != null)
                        leDpdetails1.Text = (leDpdetails1.SelectedItem as GetBenMaster).CBENIDCode;
                }

                if (FormType == "Beneficiary")
                    UpdateDpCodeDetails();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Keeps the selected BSE settlement on `param` by index.
        /// </summary>
        private void leExchBookType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // The index is used on `lstStlemntMstr`, so this is right only while the lookup's
            // items are in the same order as that list.
            if (leExchBookType.SelectedIndex != -1)
                param.SelectedBseEXchItem = lstStlemntMstr[leExchBookType.SelectedIndex];
        }

        #region Standard Select All / Unselect All Code

        #region Alt_Click CheckBox

        /// <summary>
        /// Ticks the Hold cell of every visible row in the grid of `lebrdetails`; rows hidden by a
        /// filter are not changed.
        /// </summary>
        private void chkSelectAll_Checked(object sender, RoutedEventArgs e)
        {
            if (lebrdetails.GetGridControl() != null)
            {
                // The loading panel is shown only while the loop writes the cells.
                lebrdetails.GetGridControl().ShowLoadingPanel = true;
                // `SetCellValue` takes visible row handles, which is why the loop stops at
                // `VisibleRowCount`.
                for (int lop_index = 0; lop_index < lebrdetails.GetGridControl().VisibleRowCount; lop_index++)
                {
                    (lebrdetails.GetGridControl()).SetCellValue(lop_index, (lebrdetails.GetGridControl()).Columns["Hold"], true);
                }
                lebrdetails.GetGridControl().ShowLoadingPanel = false;
            }
        }
        private void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            if (lebrdetails.GetGridControl() != null)
            {
                lebrdetails.GetGridControl().ShowLoadingPanel = true;
                for (int lop_index = 0; lop_index < lebrdetails.GetGridControl().VisibleRowCount; lop_index++)
                {

                    (lebrdetails.GetGridControl()).SetCellValue(lop_index, (lebrdetails.GetGridControl()).Columns["Hold"], false);
                }
                lebrdetails.GetGridControl().ShowLoadingPanel = false;
            }
        }

        #endregion

        #region Option History

        /// <summary>
        /// Reads the role check result and keeps it in `tlSaveRole`.
        /// </summary>
        void mOptionHistory_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            // A new delegate for the same method and the same instance is equal to the one added,
            // so this removes it.
            mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);

            if (e.Error != null)
                MessageHelper.Show(e.Error);

            else if (e.Result != null && e.Result.Count > 0)
            {
                // Only the first element is used, converted to a boolean; false also shows a
                // no-rights message.
                tlSaveRole = Convert.ToBoolean(e.Result[0]);

                if (!Convert.ToBoolean(e.Result[0]))
                {
                    MessageHelper.Show("You do not have rights to access this option");
                    return;
                }
            }
        }


        #endregion

        #region To Get Settlement for Filled Results
        /// <summary>
        /// Fills `leExchBookType2` with settlements found between two dates and ticks the listed
        /// groups beforehand.
        /// </summary>
        void loMainWebSrv2_getSettlementmasterwithtwodatesCompleted(object sender, getSettlementmasterwithtwodatesCompletedEventArgs e)
        {//NN,RN

            try
            {
                // Unsubscribes first, so the next request adds exactly one handler again.
                loMainWebSrv2.getSettlementmasterwithtwodatesCompleted -= new EventHandler<getSettlementmasterwithtwodatesCompletedEventArgs>(loMainWebSrv2_getSettlementmasterwithtwodatesCompleted);


                // The loading state and the lookup are cleared before the result is checked, so an
                // error leaves the lookup empty and not stale.
                IsLoading = false;
                leExchBookType2.ItemsSource = null;
                leExchBookType2.Text = string.Empty;
                // `ErrorHandle` must pass before `Execute` unpacks the result into
                // `lstStlemntMstr2`; if either fails, the lookup is disabled.
                if (DeCompressor.ErrorHandle(e.Error, "Transaction Date problem", dtend) &&
                    DeCompressor.Execute(e.Result, out lstStlemntMstr2))
                {
                    if (lstStlemntMstr2.Count > 0)
                    {
                        // Preselects settlements in groups NN, RN, C, NW, NM, TN, O, TW and TM;
                        // any other group stays unticked.
                        lstStlemntMstr2.ForEach(x => { if (x.GROUPCODE == "NN" || x.GROUPCODE == "RN" || x.GROUPCODE == "C" || x.GROUPCODE == "NW" || x.GROUPCODE == "NM" || x.GROUPCODE == "TN" || x.GROUPCODE == "O" || x.GROUPCODE == "TW" || x.GROUPCODE == "TM") x.NSelect = true; });
                        // Search is enabled only when at least one settlement came back.
                        btnbasic.EnableButton(ButtonType.Search, true);
                        leExchBookType2.ItemsSource = lstStlemntMstr2;
                        // Selects the first item, moves focus to the lookup, then builds its
                        // display text from the ticked items.
                        leExchBookType2.SelectedIndex = 0;
                        leExchBookType2.IsEnabled = true;
                        leExchBookType2.Focus();
                        FormatComboString();
                    }
                    else
                    {
                        leExchBookType2.IsEnabled = false;
                        leExchBookType2.ItemsSource = null;

                        leExchBookType2.Text = string.Empty;
                        // `BeginInvoke` puts the focus change in the dispatcher queue, so it runs
                        // after this handler has finished.
                        this.Dispatcher.BeginInvoke(() => { dttrasdate.Focus(); });
                    }
                }
                else
                {
                    leExchBookType2.IsEnabled = false;
                    leExchBookType2.ItemsSource = null;

                    leExchBookType2.Text = string.Empty;
                    this.Dispatcher.BeginInvoke(() => { dttrasdate.Focus(); });
                }
            }

            catch (Exception ex)
            {
                IsLoading = false;
                this.Dispatcher.BeginInvoke(() => { dttrasdate.Focus(); });
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Save Excel File
        /// <summary>
        /// After a file is uploaded, picks the save service from `FormType` and the file name and
        /// passes the uploaded name to it.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            // Unsubscribed at once, so one upload causes one save call.
            objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);

            try
            {
                // Any state other than "Uploaded" only clears the loading flag.
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {

                    _proxyday = ServiceFactory.CreateDayToDayClient();

                    // These three forms save through `SaveNBFCtoPOA` with only the file name.
                    if (FormType == "NBFC" || FormType == "brDematStock2889" || FormType == "brDematStock2893")
                    {
                        _proxyday.SaveNBFCtoPOACompleted += new EventHandler<SaveNBFCtoPOACompletedEventArgs>(_proxyday_SaveNBFCtoPOACompleted);
                        _proxyday.SaveNBFCtoPOAAsync(e.ItemInfo.Name.ToString());
                    }
                    else
                    {
                        // A name starting with "Ben2Ben_Settings_" is a grid layout file and goes
                        // to the MIS layout save.
                        if (Convert.ToString(e.ItemInfo.Name).StartsWith("Ben2Ben_Settings_"))
                        {
                            this.IsLoading = true;
                            // The MIS client is created once and then reused.
                            if (mclient == null) mclient = ServiceFactory.CreateMISReportsClient();
                            mclient.SaveLayoutGridCompleted += new EventHandler<SaveLayoutGridCompletedEventArgs>(mclient_SaveLayoutGridCompleted);
                            mclient.SaveLayoutGridAsync(Convert.ToString(e.ItemInfo.Name));

                        }
                        else
                        {
                            // Reads the product again from the beneficiary lookup, in case its
                            // popup was not closed after the last change.
                            selectditem = leBenSelctndetails.SelectedItem as GetBenMaster;

                            if (selectditem != null)
                                tnTrfProduct = selectditem.NPRODUCTCODE;

                            // If any selected beneficiary has a product code other than the chosen
                            // transfer product, the save is sent as product-wise.
                            // tlProductwiseentry is cleared first, so each upload is judged on its own.
                            tlProductwiseentry = false;
                            // Only beneficiaries with NSelect true are compared.
                            List<GetBenMaster> Benselectd = _Benid.Where(p => p.NSelect.Equals(true)).ToList();

                            if (Benselectd.Count > 0)
                            {
                                foreach (var x in Benselectd)
                                {
                                    // For example, with transfer product 5 and selected
                                    // beneficiaries of products 5 and 7, the loop stops at 7 and
                                    // the save is sent as product-wise.
                                    if (x.NPRODUCTCODE != tnTrfProduct)
                                    {
                                        tlProductwiseentry = true;
                                        break;
                                    }
                                }
                            }
                            // `SaveBentoBen` gets the file name and the product-wise flag worked
                            // out above.
                            _proxyday.SaveBentoBenCompleted += new EventHandler<SaveBentoBenCompletedEventArgs>(_proxyday_SaveBentoBenCompleted);
                            _proxyday.SaveBentoBenAsync(e.ItemInfo.Name.ToString(), tlProductwiseentry);
                        }

                    }
                }
                else
                    IsLoading = false;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Ends the layout save: clears the loading state, unsubscribes, and shows the server's
        /// message when there was no error.
        /// </summary>
        void mclient_SaveLayoutGridCompleted(object sender, SaveLayoutGridCompletedEventArgs e)
        {
            this.IsLoading = false;
            mclient.SaveLayoutGridCompleted -= new EventHandler<SaveLayoutGridCompletedEventArgs>(mclient_SaveLayoutGridCompleted);

            // The error check passes an empty title; `e.Result` is shown as the message text.
            if (DeCompressor.ErrorHandle(e.Error, string.Empty))
                MessageHelper.Show(e.Result, "Layout Window");
        }

        /// <summary>
        /// Shows the upload error message and clears the loading state.
        /// </summary>
        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            // Unsubscribed before the work starts, so a later upload attaches its own handler
            // once.
            objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            try
            {
                IsLoading = false;
                MessageHelper.Show(e.Message);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        #endregion

        #endregion

    }

}
