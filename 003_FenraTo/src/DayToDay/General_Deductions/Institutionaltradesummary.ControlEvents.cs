/*
 * Handles the user events of the institutional trade summary screen and turns them into loads,
 * exports and per-row actions. The settlement picker, transaction date picker, zoom combo
 * (ccbozoomin) and summary grid share members of the partial class: _listSettlementEntity, whose
 * NSelect flags mark ticked settlements; loInstSumm, the rows behind the grid; and flags such as
 * _Shift and lbtabkey. A refresh checks the transaction date against LDStartDate and LDEndDate,
 * fills details when no settlement text is set, then clears the grid and calls Createfilter to
 * reload it. Double-click, Space and Shift+Enter on a grid row branch on the zoom text to open
 * child windows or run stored procedures for the focused row. The child windows opened here reload
 * the grid through RefreshMainScreen when they close.
 */
namespace FenraTo.DayToDay.General_Deductions {
    using AppControls;
    using Model;
    using System;
    using System.Collections.Generic;
    using System.Collections.ObjectModel;
    using System.Globalization;
    using System.Linq;
    using System.Windows;
    using System.Windows.Input;
    using DevExpress.Xpf.Core;
    using DevExpress.Xpf.Editors;
    using DevExpress.Xpf.Grid;
    using FenraTo.AddonProxy;


    /// <summary>
    /// Interaction logic for Institutionaltradesummary.xaml
    /// </summary>
    public partial class Institutionaltradesummary : BaseControl, IBaseControl, System.Windows.Markup.IComponentConnector {
        /// <summary>
        /// Runs when the settlement drop-down closes. It refreshes _listselectedSettle from the
        /// ticked rows, refuses a selection that mixes the four listed group codes with other
        /// codes, and otherwise passes the combo to Helper.ExchBookSettle.
        /// </summary>
        private void cboExchangeBooktype_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            GetSelectedSettle();

            if (_listselectedSettle != null && _listselectedSettle.Count > 0)
            {
                // Counts the selected settlements whose GROUPCODE is one of the four listed codes.
                // The comparison below uses this count to tell whether all, none or only some of
                // the selection belong to that set.
                int lnGroupCount = _listselectedSettle.Where(p => p.GROUPCODE.Equals("FU") || p.GROUPCODE.Equals("YF")
                || p.GROUPCODE.Equals("YE") || p.GROUPCODE.Equals("FB")).Count();

                // Only a partial overlap is refused. A count of 0 (none match) and a count equal
                // to the total (all match) both pass. Example: 3 ticked with 1 matching gives 0 <
                // 1 < 3, so the message shows and the method returns before ExchBookSettle runs.
                if (lnGroupCount > 0 && lnGroupCount<_listselectedSettle.Count)
                {
                    MessageHelper.Show("Different group Selected.");
                    return;
                }

                #region Show SelectedExchange
                string lcSelectedexchGrp = string.Empty;
                foreach (var lvSettle in _listselectedSettle)
                {
                    // Each selected settlement adds one "exchange,group name,VALLAN; " segment.
                    // For example, two settlements give two semicolon-terminated segments in a
                    // single string.
                    lcSelectedexchGrp += string.Format("{0},{1},{2}; ", lvSettle.EXCHCODE, lvSettle.GROUPNAME, lvSettle.VALLAN);
                }
                #endregion Show SelectedExchange

                var loDate = string.Empty;
                int TnMode = 0;
                Helper.ExchBookSettle(cboExchangeBooktype, out loDate, out loDate, out TnMode, "");
                lnGroupCount = 0;
            }
            else
            {
               // With nothing ticked the combo text is blanked. btnRefresh_click then sees empty
               // text and calls FillDetails before it tries to load.
               cboExchangeBooktype.Text = string.Empty;
            }
        }

        /// <summary>
        /// Space toggles the popup of whichever ComboBoxEdit raised the event, so one handler can
        /// serve several combo boxes.
        /// </summary>
        private void ccboTransactiontype_keydown(object sender, KeyEventArgs e)
        {
            if(e.Key.Equals(Key.Space))
            {
                if(((ComboBoxEdit)sender).IsPopupOpen)
                    ((ComboBoxEdit)sender).IsPopupOpen = false;
                else
                    ((ComboBoxEdit)sender).IsPopupOpen = true;
            }
        }

        /// <summary>
        /// Tab runs FillDetails with lbtabkey raised. dtpTransactiondate_Validate checks lbtabkey,
        /// so the same date change does not call FillDetails a second time from validation.
        /// </summary>
        private void dtpTransactiondate_keydown(object sender, KeyEventArgs e)
        {
            try
            {
                if (e.Key.Equals(Key.Tab))
                {
                    lbtabkey = true;
                    FillDetails();
                    lbtabkey = false;
                }
            }
            catch (Exception lEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(lEx.Message, lEx.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void btnRefresh_click()
        {
            try
            {
                // Both bounds are inclusive. Compare must return more than 0 to reject the date,
                // so a date equal to LDStartDate or LDEndDate passes.
                if (DateTime.Compare(LDStartDate, dtpTransactiondate.DateTime) > 0)
                {
                    MessageHelper.Show("Transaction date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", dtpTransactiondate);
                    return;
                }
                else if (DateTime.Compare(dtpTransactiondate.DateTime, LDEndDate) > 0)
                {
                    MessageHelper.Show("Transaction date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", dtpTransactiondate);
                    return;
                }
               

                // The two text checks are separate because FillDetails can fill
                // cboExchangeBooktype.Text. The second check then sees the new value, and the load
                // continues in the same click.
                if (string.IsNullOrWhiteSpace(cboExchangeBooktype.Text))
                {
                    FillDetails();
                }
               
                if (!string.IsNullOrWhiteSpace(cboExchangeBooktype.Text))
                {
                    // The collection and the grid are emptied before validation. A failed
                    // validation therefore leaves an empty grid, and EnableDisableButtons(true,
                    // false) gives control back to the user.
                    loInstSumm = new ObservableCollection<Institutionalsumm>();
                    grConInstTradesummary.ItemsSource = null;
                    DisableControls();
                    ClearExchparam();
                    string loMessage = ValidateControls();
                    if (string.IsNullOrWhiteSpace(loMessage))
                    {
                        // Createfilter is reached only when at least one settlement in
                        // _listSettlementEntity is ticked.
                        List<getSettlementMaster> loExch = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();
                        if (loExch.Count > 0)
                        {
                            Createfilter();
                        }
                    }
                    else
                    {
                        MessageHelper.Show(loMessage);
                        EnableDisableButtons(true, false);
                    }
                }
            }
            catch (Exception lEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(lEx.Message, lEx.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                EnableDisableButtons(true, false);
            }
        }

        /// <summary>
        /// Exports the filled grid to Excel. It first logs an option-history entry whose text and
        /// id depend on tcOptionname. The export runs with controls disabled and IsLoading set, and
        /// both the success path and the catch restore IsLoading and the controls.
        /// </summary>
        private void btnExcel_Click()
        {
            try
            {
                if (grConInstTradesummary.ItemsSource != null)
                {
                    // Option britsmbreak1435 logs id 1435 with the Cash Segment text. Any other
                    // option name logs id 1437 with the Derivatives Segment text.
                    if (tcOptionname == "britsmbreak1435")
                    {
                        mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                        mOptionHistory.OptionHistoryAsync("DaytoDay", "General Deduction - Institutional Trade Summary - Cash Segment - Excel Click", 1435);
                    }
                    else
                    {
                        mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                        mOptionHistory.OptionHistoryAsync("DaytoDay", "General Deduction - Institutional Trade Summary - Derivatives Segment - Excel Click", 1437);
                    }
                    DisableControls();
                    IsLoading = true;
                    EnableDisableButtons(false, false);

                    string _filterstring = string.Format("Institutional Cash Trades Summary for the Financial Year : {0} |", CurrentCompany.FinancialYear);


                    // ExportDataGrid returns a message string. Only a non-empty result is shown to
                    // the user, under the Export Done caption.
                    string loRetVal = TalteTra.ExportToExcel.ExportDataGrid(grConInstTradesummary, "InstitutionalSumm", "InstitutionalSumm", _filterstring, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0, null);

                    if (!string.IsNullOrWhiteSpace(loRetVal))
                    {
                        MessageHelper.Show(loRetVal, "Export Done", "");

                    }
                    IsLoading = false;
                    EnableControls();
                    EnableDisableButtons(true, true);
                }
                else
                    MessageHelper.Show("No Details to Export in Excel", "");
            }
            catch (Exception lEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(lEx.Message, lEx.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
                EnableControls();
                EnableDisableButtons(true, true);
            }
        }

        private void InfoWindow_Click()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Key-down on the summary grid acts only when a data row is focused and the grid has rows.
        /// Shift is recorded in _Shift so that a later Enter key-up in grConInstTradesummary_Keyup
        /// can run the Shift hot keys.
        /// </summary>
        private void grConInstTradesummary_keydown(object sender, KeyEventArgs e)
        {
            if (grVwInstTradesummary.FocusedRowHandle >= 0 && grConInstTradesummary.ItemsSource != null)
            {
                if (Keyboard.Modifiers.HasFlag(ModifierKeys.Shift))
                {
                    _Shift = true;
                }

                List<Institutionalsumm> loContrSumm = new List<Institutionalsumm>(loInstSumm);
                Institutionalsumm loRowSelt = new Institutionalsumm();
                loRowSelt = grVwInstTradesummary.FocusedRowData.Row as Institutionalsumm;

                // Under option britsmbreak1435, a row with a blank ISIN code stops every key
                // action for that row, Space included, and names the scrip in the message.
                if (tcOptionname == "britsmbreak1435" && loRowSelt != null)
                {
                    if (string.IsNullOrWhiteSpace(loRowSelt.icIsincode))
                    {
                        MessageHelper.Show("ISIN Code is blank for " + loRowSelt.icScripcode);
                        return;
                    }
                }
                if (Keyboard.Modifiers.HasFlag(ModifierKeys.Shift))
                {
                    _Shift = true;
                }
                switch (e.Key)
                {
                    // Space opens Contractselection in LotWise mode only when the zoom is Lotwise
                    // Brokerage and the row's nPassonlotwise is non-zero. With nPassonlotwise at 0
                    // that zoom stops with a message, and every other zoom value opens Contract
                    // mode.
                    case Key.Space:
                        if (loRowSelt != null)
                        {
                            // If no zoom option is chosen, the contract selection is opened.
                            if ("Lotwise Brokerage".Equals(ccbozoomin.EditValue))
                            {
                                if (loRowSelt.nPassonlotwise == 0)
                                {
                                    MessageHelper.Show("Lot Wise Brokerage is not enabled in Client Master");
                                    return;
                                }
                                Contractselection(loRowSelt.icClientcode,"LotWise", loRowSelt);
                            }
                            else
                                Contractselection(loRowSelt.icClientcode, "Contract", loRowSelt);
                        }
                       
                        break;
                }
                loContrSumm = null;
            }
        }

        /// <summary>
        /// Enter with _Shift set opens the zoom window that matches ccbozoomin. The Bse 6a-7a form
        /// needs no row, while Trade Breakup needs a focused Institutionalsumm row and passes the
        /// displayed transaction date and the family settings.
        /// </summary>
        private void grConInstTradesummary_Keyup(object sender, KeyEventArgs e)
        {
            try
            {
                if (grVwInstTradesummary.FocusedRowHandle >= 0 && grConInstTradesummary.ItemsSource != null)
                {
                    Institutionalsumm loRowSelt = new Institutionalsumm();
                    loRowSelt = grVwInstTradesummary.FocusedRowData.Row as Institutionalsumm;

                    #region Hot keys
                    if (e.Key.Equals(Key.Return))
                    {
                        if (_Shift && ccbozoomin.EditValue.Equals("Bse 6a-7a"))
                        {
                            Bsea6a7aformopen();
                        }
                        else if (_Shift && ccbozoomin.EditValue.Equals("Trade Breakup") && loRowSelt != null)
                        {
                            Instbrakupopen(loRowSelt, dtpTransactiondate.DisplayText, tnEntireFamily, tcFamily);
                        }
                    }
                     #endregion Hot keys
                    loRowSelt = null;
                }
            }
            catch (Exception lEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(lEx.Message, lEx.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Runs the action named by the zoom combo for the focused row. Handles of 0 or more are
        /// data rows in the DevExpress grid, and negative handles are skipped.
        /// </summary>
        private void GridRow_Doubleclick(object sender, RowDoubleClickEventArgs e)
        {
            try
            {
                if (grVwInstTradesummary.FocusedRowHandle > 0 || grVwInstTradesummary.FocusedRowHandle == 0)
                {
                    #region Contract Printing

                    // CurrRowId is updated before any zoom branch runs, so whatever action follows
                    // sees the handle of the double-clicked row.
                    CurrRowId = grVwInstTradesummary.FocusedRowHandle;

                    List<Institutionalsumm> loContrSumm = new List<Institutionalsumm>(loInstSumm);
                    // The Omgeo export choices run before the ISIN check. Their texts match none
                    // of the later branches, so after the export only the ISIN message can follow.
                    // tbOmgeoCTM picks the CTM form of the export.
                    if (ccbozoomin.EditValue.Equals("Omgeo File Export") || ccbozoomin.EditValue.Equals("Omgeo CTM Export"))
                    {
                        if (ccbozoomin.EditValue.Equals("Omgeo File Export"))
                        {
                            tbOmgeoCTM = false;
                        }
                        else
                        {
                            tbOmgeoCTM = true;
                        }
                        OmgeoExport();
                    }
                    else if (ccbozoomin.EditValue.Equals("Omgeo Block Breakup"))
                    {
                        OmgeoBreakload();
                    }

                    Institutionalsumm loRowSelt = new Institutionalsumm();
                    loRowSelt = grVwInstTradesummary.FocusedRowData.Row as Institutionalsumm;

                    if (tcOptionname == "britsmbreak1435")
                    {
                        if (string.IsNullOrWhiteSpace(loRowSelt.icIsincode))
                        {
                            MessageHelper.Show("ISIN Code is blank for " + loRowSelt.icScripcode);
                            return;
                        }
                    }

                    
                    if (ccbozoomin.EditValue.Equals("Bse 6a-7a"))
                    {
                        Bsea6a7aformopen();
                    }
                    else if (ccbozoomin.EditValue.Equals("Trade Breakup"))
                    {
                        Instbrakupopen(loRowSelt, dtpTransactiondate.DisplayText, tnEntireFamily, tcFamily);
                    }
                    else if (ccbozoomin.EditValue.Equals("Contract Printing"))
                    {
                        // Both contract printing choices call the same ContractPrinting with a
                        // copy of the whole summary list, not just the focused row. tbContplusstp
                        // tells it whether to include STP.
                        tbContplusstp = false;
                        ContractPrinting(loContrSumm);
                    }
                    else if(ccbozoomin.EditValue.Equals("Contract+STP"))
                    {
                        tbContplusstp = true;
                        ContractPrinting(loContrSumm);
                    }
                    else if (ccbozoomin.EditValue.Equals("Basket Report"))
                    {
                        BasketReport(loRowSelt);
                    }
                    else if (ccbozoomin.EditValue.Equals("Direct STP") || ccbozoomin.EditValue.Equals("Stp Export"))
                        STPExport();
                    else if (ccbozoomin.EditValue.Equals("Contract Cancellation"))
                    {
                        // Cancellation runs only after a Yes answer. Any other answer leaves the
                        // contract untouched.
                        ErrorWindow.Result loRes = MessageHelper.Show("Do you want to Cancel the Contract? ", "", MsgBoxBtnType.YesNo);
                        if (loRes == ErrorWindow.Result.Yes)
                        {
                            ContractCancellation();
                        }
                    }

                    else if (ccbozoomin.EditValue.Equals("Restore Market"))
                    {
                        string restoreMkt = string.Empty;
                        if (ccbozoomin.EditValue.Equals("Turnover Brokerage"))
                        {
                            restoreMkt = "Update " + ccbozoomin.EditValue;
                        }
                        else
                        {
                            restoreMkt = "Restore Market Rate";
                        }
                        ErrorWindow.Result loRes = MessageHelper.Show("Do you want to " + restoreMkt + " ? ", ccbozoomin.EditValue.ToString(), MsgBoxBtnType.YesNo);
                        if (loRes == ErrorWindow.Result.Yes)
                        {

                            // The sign of inQuantity picks the side passed to the procedure.
                            // Example: 500 gives B, while 0 or -500 gives S.
                            if (loRowSelt.inQuantity > 0)
                            {
                                tcBuySell = "B";
                            }
                            else
                            {
                                tcBuySell = "S";
                            }
                            // The lot and block-deal values go through Convert.ToInt16, which
                            // throws OverflowException outside -32768..32767. The catch below logs
                            // that, and no procedure runs.
                            tninstitutionlot = Convert.ToInt16(loRowSelt.ininstlot);
                            tnInstitutionalmarker = loRowSelt.inInstMark;
                            tnBlockdeal = Convert.ToInt16(loRowSelt.inBlockdeal);
                            StartLoadingPanel("Processing");
                            // Option britsmbreak1437 runs sp_forestoremarket. Every other option
                            // name runs sp_cashrestoremarket.
                            if(tcOptionname.Equals("britsmbreak1437"))
                                Executeprocedure("sp_forestoremarket", loRowSelt);
                            else
                                Executeprocedure("sp_cashrestoremarket", loRowSelt);
                        }
                    }

                    else if (ccbozoomin.EditValue.Equals("Run Lotwise Brokerage"))
                    {
                        // These four parameters are set before any row check. They change even
                        // when the row is rejected or the prompt is declined.
                        tnOnlyInst = 1;
                        tnIgnorecustodiantrad = 0;
                        tnOptionpremiumcheck = 0;
                        tnManualoverride = 1;
                        // Only rows whose icContract is "0" are processed. Other rows do nothing
                        // and show no message.
                        if (loRowSelt.icContract.Equals("0"))
                        {
                            if (loRowSelt.nPassonlotwise == 0)
                            {
                                MessageHelper.Show("Lot Wise Brokerage is not enabled in Client Master");
                                return;
                            }
                            ErrorWindow.Result loRes = MessageHelper.Show("Do you want to Run Lotwise Brokerage? ", "", MsgBoxBtnType.YesNo);
                            if (loRes == ErrorWindow.Result.Yes)
                            {
                                StartLoadingPanel("Processing");
                                tnInstitutionalmarker = loRowSelt.inInstMark;

                                if (tcOptionname.Equals("britsmbreak1437"))
                                {
                                    Executeprocedure("SP_FOMINIMUM", loRowSelt);
                                }
                            }
                        }
                    }

                    else if (ccbozoomin.EditValue.Equals("Turnover Brokerage"))
                    {
                        tnOnlyInst = 1;
                        tnIgnorecustodiantrad = 0;
                        tnOptionpremiumcheck = 0;
                        tnManualoverride = 1;
                        // Turnover brokerage needs both icTurnbrok "Y" and icContract "0". Failing
                        // either condition skips the prompt silently.
                        if (loRowSelt.icTurnbrok.Equals("Y") && loRowSelt.icContract.Equals("0"))
                        {
                            ErrorWindow.Result loRes = MessageHelper.Show("Do you want to Update Turnover Brokerage? ", "", MsgBoxBtnType.YesNo);
                            if (loRes == ErrorWindow.Result.Yes)
                            {
                                StartLoadingPanel("Processing");
                                tnInstitutionalmarker = loRowSelt.inInstMark;
                                
                                // The procedure follows the option name: SP_FOTURNBROK for
                                // britsmbreak1437, SP_CASHTURNBROK otherwise.
                                if (tcOptionname.Equals("britsmbreak1437"))
                                {
                                    Executeprocedure("SP_FOTURNBROK", loRowSelt);
                                }
                                else
                                {
                                    Executeprocedure("SP_CASHTURNBROK", loRowSelt);
                                }

                            }
                        }
                    }
                    else if (ccbozoomin.EditValue.Equals("Custodial Markup"))
                    {
                        CustodialMarkup();
                    }
                    else if (ccbozoomin.EditValue.Equals("Total Brokerage Truncation"))
                    {
                        // Truncation opens only for a row whose inInstMark is at least 1.
                        if (loRowSelt != null && loRowSelt.inInstMark >= 1)
                        {
                            BrokerageTuncation(loRowSelt);
                        }
                    }
                    else if (ccbozoomin.EditValue.Equals("Custodial Unmark"))
                    {
                        Executeprocedure("", loRowSelt);
                    }
                    else if (ccbozoomin.EditValue.Equals("Lotwise Brokerage"))
                    {
                        // Same Client Master check as the Space key path, applied before
                        // Lotwisebrok runs.
                        if (loRowSelt.nPassonlotwise == 0)
                        {
                            MessageHelper.Show("Lot Wise Brokerage is not enabled in Client Master");
                            return;
                        }
                        Lotwisebrok();
                    }
                    else if (ccbozoomin.EditValue.Equals("Bulk Brokerage"))
                    {
                        BulkBrokerage();
                    }
                    #endregion Contract Printing
                    loContrSumm = null;
                }
            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The provider tabs fill their grid from loInstSumm when they get focus, matching the
        /// trimmed icProvider. When no row matches, the assignment is skipped and the tab keeps the
        /// rows it showed before.
        /// </summary>
        private void tbFTBreakup_Gotfocus(object sender, RoutedEventArgs e)
        {
            try
            {
                List<Institutionalsumm> loFT = loInstSumm.Where(p => p.icProvider.Trim().Equals("FTIL")).ToList();
                if (loFT.Count > 0)
                {
                    grConFTInstTradesummary.ItemsSource = loFT;
                }

            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void tbNSDLBreakup_Gotfocus(object sender, RoutedEventArgs e)
        {
            try
            {
                // Same as the FTIL tab, but the grid is filled with rows whose provider is NSDL.
                List<Institutionalsumm> loFT = loInstSumm.Where(p => p.icProvider.Trim().Equals("NSDL")).ToList();
                if (loFT.Count > 0)
                {
                    grConNSDLInstTradesummary.ItemsSource = loFT;
                }

            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void tbHeirarchyMonth_Gotfocus(object sender, RoutedEventArgs e)
        {
            try
            {
                // Same as the FTIL tab, but the grid is filled with rows whose provider is NSE.IT.
                List<Institutionalsumm> loFT = loInstSumm.Where(p => p.icProvider.Trim().Equals("NSE.IT")).ToList();
                if (loFT.Count > 0)
                {
                    grConNSEITInstTradesummary.ItemsSource = loFT;
                }

            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void dtpTransactiondate_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            try
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditValue)
                {
                    // The date is written with the current culture's default format, and its first
                    // 10 characters are parsed as dd/MM/yyyy. This requires that format to begin
                    // with a two-digit day, month and four-digit year; any other layout throws,
                    // and the catch logs it.
                    DateTime loDate = DateTime.ParseExact(Convert.ToString(dtpTransactiondate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));

                    DateTime loCurDate = DateTime.ParseExact(DateTime.Now.ToString().Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));

                    // FillDetails runs only when validation was not started by Tab and the new
                    // date is not today. It must also differ from oldtrndate, so re-entering the
                    // same date does not reload.
                    if (!lbtabkey && loDate != loCurDate)
                    {
                        newtrndate = loDate;
                        if (oldtrndate != newtrndate)
                        {
                            FillDetails();
                        }
                    }
                }
            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void dtpTransactiondate_Gotfocus(object sender, RoutedEventArgs e)
        {
            // Captures the date on focus with the same 10-character dd/MM/yyyy parsing used in
            // validation.
            newtrndate = DateTime.ParseExact(Convert.ToString(dtpTransactiondate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
        }

        /// <summary>
        /// Turns the ticked items of cboSelectionCriteria, read from its display text, into 0/1
        /// flags by substring matching.
        /// </summary>
        private void GetOtherSelectionCriteria()
        {
            tndisplayclientwithpartcode = SelectedItem("Display Clients with Participant Code only");
            // The hot-key phrase is removed first because "Manual Turnover Value Brokerage Ignore"
            // is part of it. Without this, ticking only the hot-key item would also set
            // tnmanualturnbrokignore to 1.
            tnmanualturnbrokignore = cboSelectionCriteria.Text.Replace("Hot Key Manual Turnover Value Brokerage Ignore", string.Empty).Contains("Manual Turnover Value Brokerage Ignore") ? 1 : 0;
            tnseldeselallclientsforcontprint = SelectedItem("Select-Deselect all Clients for Contract Printing");
            tnmultiplescripsele = SelectedItem("Multiple Scrip Selection");
            tnseldeselallclientsfordirstp = SelectedItem("Select-Deselect all Clients for Direct STP");
            tnbrokredby01paisa = SelectedItem("Brokerage Reduction by 0.01 Paisa");
            tnTurnoverautorein = SelectedItem("Turnover Auto-Reinitialize");
            tnhotkeymanturnbrok = SelectedItem("Hot Key Manual Turnover Value Brokerage Ignore");
        }

        /// <summary>
        /// This is a plain Contains test, so any ticked item whose text includes _selected also
        /// returns 1.
        /// </summary>
        private int SelectedItem(string _selected)
        {
            if (cboSelectionCriteria.Text.Contains(_selected))
            {
                return 1;
            }
            else
            {
                return 0;
            }
        }

        /// <summary>
        /// Closing handlers of the child windows call this method to reload the grid through
        /// Createfilter. Nothing is reloaded while tbCloseMainform is set. lbFunctionkey is cleared
        /// and the buttons are disabled before the reload starts.
        /// </summary>
        private void RefreshMainScreen()
        {
            try
            {
                if (!tbCloseMainform)
                {
                    lbFunctionkey = false;
                    EnableDisableButtons(false, false);
                    Createfilter();
                }
            }
            catch (Exception lsEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(lsEx.Message, lsEx.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        private void GetSelectedSettle()
        {
            // Rebuilt from the NSelect flags on every call, so the list matches the ticks at the
            // moment the popup closes.
            _listselectedSettle = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();
        }

        #region PopupCall
        /// <summary>
        /// Opens the Total Brokerage Truncation window for one row, passing the transaction date,
        /// the settlement display text and an exchange id taken from the settlement list.
        /// </summary>
        private void BrokerageTuncation(Institutionalsumm loRowSelt)
        {
            try
            {
                dxZoom = new BaseDXWindow { Top = 0, Left = 0, KeepPosition = false, Height = 1000, HorizontalAlignment = HorizontalAlignment.Left, Title = "Total Brokerage Truncation", AnimationType = WindowAnimationType.FromTop };
                // Sorting by NSelect descending puts ticked settlements first, so index 0 prefers
                // a ticked one.
                List<getSettlementMaster> loListsettlements = _listSettlementEntity.Where(p => p.GROUPCODE.Equals("FU") || p.GROUPCODE.Equals("YF")
                        || p.GROUPCODE.Equals("YE") || p.GROUPCODE.Equals("FB")).OrderByDescending(p => p.NSelect).ToList();

                // This takes the first ticked settlement with one of the four group codes, or the
                // first such settlement when none is ticked. If none exists, indexing [0] throws,
                // the catch logs it, and no window opens.
                int lnExchangeid = loListsettlements[0].VALLAN;

                // The flag passed to AutoBrTransTransfer is true only for option britsmbreak1435.
                bool lbodccheck = tcOptionname == "britsmbreak1435" ? true : false;
                AutoBrTransTransfer loInstBrok = new AutoBrTransTransfer("brInstutionZoom", loRowSelt, dtpTransactiondate.DateTime, cboExchangeBooktype.DisplayText, lnExchangeid, lbodccheck);

                dxZoom.Content = loInstBrok;
                // gcClose and tcChildform are set before Show, which records which child window is
                // open.
                gcClose = false;
                tcChildform = "Total Brokerage Truncation";
                dxZoom.Show();
                // The Closing handler is attached after Show. When the window closes, the main
                // grid reloads through RefreshMainScreen.
                dxZoom.Closing += (src, e1) =>
                {
                    RefreshMainScreen();
                };
            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Opens the custodial markup window. It passes the ticked settlements, the transaction
        /// date and the rows to work on.
        /// </summary>
        private void CustodialMarkup()
        {
            try
            {
                // Rows with RowState "U" are sent to the window. When none have that state, the
                // whole summary list is sent instead.
                List<Institutionalsumm> loFT = loInstSumm.Where(p => p.RowState.Equals("U")).ToList();
                if (loFT.Count == 0)
                {
                    loFT = new List<Institutionalsumm>(loInstSumm);
                }
                List<getSettlementMaster> loExch = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();
                
                dxZoom = new BaseDXWindow { Top = 0, Left = 0, KeepPosition = false, Height = 500, HorizontalAlignment = HorizontalAlignment.Left, Title = "Custodial Transactions Markup/Unmark Transactions", AnimationType = WindowAnimationType.FromTop };
                // The last argument is false only when the zoom text is Custodial Unmark, and true
                // for every other zoom value.
                CustMarkupSum loInstBrok = new CustMarkupSum(loExch, dtpTransactiondate.DisplayText, loFT, ccbozoomin.EditValue.Equals("Custodial Unmark") == false);

                dxZoom.Content = loInstBrok;
                gcClose = false;
                tcChildform = "Custodial Transactions Markup/Unmark Transactions";
                dxZoom.Show();
                dxZoom.Closing += (src, e1) =>
                {
                    RefreshMainScreen();
                };
            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion PopupCal
    }
}
