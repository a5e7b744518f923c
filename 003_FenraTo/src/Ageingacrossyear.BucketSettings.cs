/*
 * Loads a saved ageing setting into this screen's filter controls and runs the twelve
 * ageing-bucket spin editors, grid key handling and lookup popups. Assignsetting copies a
 * normalageingsetting into check boxes, combos and text boxes, writes its twelve day values into
 * _GrdHeader and rebinds grdDebtCredtAnalysis so the spin editors pick them up.
 * nchkSebiAge_Checked replaces the same twelve values with fixed presets and rebinds in the same
 * way. The spin handlers copy each editor's value into the control's own tnTotaldays fields and
 * the matching column header or tooltip. ChangeHeaderTL is shared state: it is true only while
 * DataContext is cleared, and it turns off the below-1 check in nSpn_EditValueChanged. The lb
 * fields hold flags set by Assignsetting until the check boxes' Loaded handlers apply them, so the
 * setting has to be assigned before those boxes load.
 */
using AppControls;
using FenraTo.LDErrorWriter;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Model;
using System.ComponentModel;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Utils;
using System.Linq.Expressions;

namespace FenraTo
{
    /// <summary>
    /// Interaction logic for Ageingacrossyear.xaml
    /// </summary>
    public partial class Ageingacrossyear : BaseControl, IBaseControl
    {
        /// <summary>
        /// Applies a saved setting only when tcOption is one of the two codes below and the setting
        /// is not null; otherwise the method only sets isSaveSetting. Inside that branch every
        /// check box is overwritten. Text settings that are blank or whitespace leave the current
        /// control text unchanged.
        /// </summary>
        private void Assignsetting(normalageingsetting _normalAgeing)
        {
            // Set before the option and null checks, so it becomes true even when nothing else is
            // applied.
            isSaveSetting = true;
            if (tcOption == "brDebtorsCre1834" || tcOption == "brDebtorsCre1837")
            {
                if (_normalAgeing != null)
                {
                    if (_normalAgeing.lnEntireExchange)
                    {
                        lbnchkEntireExch = _normalAgeing.lnEntireExchange;
                        ccboExchange.IsEnabled = false;
                    }
                    else
                    {
                        lbnchkEntireExch = _normalAgeing.lnEntireExchange;
                        ccboExchange.IsEnabled = true;
                        // Each pass writes the same text, so the combo ends up as the stored
                        // string with ";" added, for example "ABC" becomes "ABC;". An empty string
                        // skips the loop and leaves the old text.
                        foreach (char word in _normalAgeing.lnExchange)
                            ccboExchange.Text = _normalAgeing.lnExchange + ";";
                    }
                    lbnchkEntireExch = _normalAgeing.lnEntireExchange;
                    nchkIgnoreOffsetEntries.IsChecked = _normalAgeing.ignoreoffsetentries;
                    nchkInclPrvYear.IsChecked = _normalAgeing.ignorepreviousyear;
                    nchkSebiAge.IsChecked = _normalAgeing.sebiageing;
                    nchkIgProvider.IsChecked = _normalAgeing.ignoreCTClprovider;

                    if (_normalAgeing.Entirebranch)
                    {
                        lbnchkEntireBr = _normalAgeing.Entirebranch;
                        leBranch.IsEnabled = false;
                    }
                    else
                    {
                        lbnchkEntireBr = _normalAgeing.Entirebranch;
                        leBranch.IsEnabled = true;

                        if (_normalAgeing.branch != null)
                        {
                            // Precondition: leBranch.ItemsSource must already hold the loaded
                            // List<GetBranchMaster>. The saved NSelect flags are written onto
                            // those list objects themselves.
                            List<GetBranchMaster> Source = (List<GetBranchMaster>)leBranch.ItemsSource;    
                            foreach (var item in _normalAgeing.branch)
                            {
                                // Saved branch codes that are not in the list are skipped. List
                                // entries that have no saved match keep whatever NSelect they
                                // already had.
                                GetBranchMaster itemsCheck = Source.Where(x => x.BRANCHCODE == item.BRANCHCODE).FirstOrDefault();
                                if (itemsCheck != null)
                                    itemsCheck.NSelect = item.NSelect;
                            }
                            // Shows the selected codes in list order, joined by commas, for
                            // example selected codes "01" and "05" give "01,05".
                            leBranch.Text = string.Join(",", Source.Where(x => x.NSelect).Select(y => y.BRANCHCODE));
                        }
                    }
                    lbnchkEntireBr = _normalAgeing.Entirebranch;


                    nchkIgnoreSpanMargin.IsChecked = _normalAgeing.ignorespan;
                    nchkRunBalMethod.IsChecked = _normalAgeing.runningbalmethod;
                    nchkExclInst.IsChecked = _normalAgeing.excludeinstitution;
                    nchkTermCd.IsChecked = _normalAgeing.terminalcode;

                    if (_normalAgeing.productselection)
                    {
                        lbnchkProd = _normalAgeing.productselection;
                        ccboProdCat.IsEnabled = true;
                        foreach (char word in _normalAgeing.product)
                            ccboProdCat.Text = _normalAgeing.product + ";";
                    }
                    else
                    {
                        lbnchkProd = _normalAgeing.productselection;
                        ccboProdCat.IsEnabled = false;
                    }
                    lbnchkProd = _normalAgeing.productselection;


                    nchkMergeMarginAccount.IsChecked = _normalAgeing.mergemargin;
                    nchkIgBouncedChq.IsChecked = _normalAgeing.ignorebouncecheque;
                    nchkRecEntr.IsChecked = _normalAgeing.onlyreconciledentries;
                    nchkSetupAcc.IsChecked = _normalAgeing.includesetupacc;



                    // A null amount leaves the amount box unchanged rather than writing an empty
                    // string.
                    if (_normalAgeing.amt != null)
                        ntxtAmount.Text = _normalAgeing.amt.ToString();

                    if (string.IsNullOrWhiteSpace(_normalAgeing.datacriteria) == false)
                    {
                        ccboDataCriteria.Text = _normalAgeing.datacriteria;
                    }

                    if (string.IsNullOrWhiteSpace(_normalAgeing.segmentselect) == false)
                    {
                        ccboSegmentSelect.Text = _normalAgeing.segmentselect;
                    }

                    if (string.IsNullOrWhiteSpace(_normalAgeing.firmselection) == false)
                    {
                        ccboFirm.Text = _normalAgeing.firmselection;
                    }

                    if (string.IsNullOrWhiteSpace(_normalAgeing.cashpayindate) == false)
                    {
                        ntxtCashPayinDt.Text = _normalAgeing.cashpayindate;
                    }

                    if (string.IsNullOrWhiteSpace(_normalAgeing.fopayindate) == false)
                    {
                        ntxtFoPayinDt.Text = _normalAgeing.fopayindate;
                    }

                    nchkTrnDt.IsChecked = _normalAgeing.ontransdate;
                    nchkTplus.IsChecked = _normalAgeing.drcr;
                    nchkCreateDt.IsChecked = _normalAgeing.createdate;
                    nchkDefaultSqOff.IsChecked = _normalAgeing.defaultsqoff;

                    if (string.IsNullOrWhiteSpace(_normalAgeing.beneficiary) == false)
                    {
                        leBenDp.Text = _normalAgeing.beneficiary;
                    }
                    if (_normalAgeing.markclientinactiveabove != null)
                        ntxtActiveClients.Text = _normalAgeing.markclientinactiveabove.ToString();
                    // This overwrites the value set from ignorebouncecheque above, so
                    // includeBouncedCheques decides the final state of the box.
                    nchkIgBouncedChq.IsChecked = _normalAgeing.includeBouncedCheques;

                    // The grid's header object carries the twelve bucket day counts, and the grid
                    // shows them only after it is rebound below.
                    _GrdHeader.tnTotaldays1 = _normalAgeing.tntotaldays1;
                    _GrdHeader.tnTotaldays2 = _normalAgeing.tntotaldays2;
                    _GrdHeader.tnTotaldays3 = _normalAgeing.tntotaldays3;
                    _GrdHeader.tnTotaldays4 = _normalAgeing.tntotaldays4;
                    _GrdHeader.tnTotaldays5 = _normalAgeing.tntotaldays5;
                    _GrdHeader.tnTotaldays6 = _normalAgeing.tntotaldays6;
                    _GrdHeader.tnTotaldays7 = _normalAgeing.tntotaldays7;
                    _GrdHeader.tnTotaldays8 = _normalAgeing.tntotaldays8;
                    _GrdHeader.tnTotaldays9 = _normalAgeing.tntotaldays9;
                    _GrdHeader.tnTotaldays10 = _normalAgeing.tntotaldays10;
                    _GrdHeader.tnTotaldays11 = _normalAgeing.tntotaldays11;
                    _GrdHeader.tnTotaldays12 = _normalAgeing.tntotaldays12;

                    // Clearing DataContext forces the grid to rebind to _GrdHeader. ChangeHeaderTL
                    // is true only while the context is null, so any value changes that clearing
                    // causes skip the below-1 check in nSpn_EditValueChanged. It is reset before
                    // the real header is assigned, so values coming from _GrdHeader are checked
                    // normally.
                    ChangeHeaderTL = true;
                    grdDebtCredtAnalysis.DataContext = null;
                    ChangeHeaderTL = false;

                    grdDebtCredtAnalysis.DataContext = _GrdHeader;

                    // DateSetting is a "|"-separated string. Part 1 is the market date and part 2
                    // the POA date, and part 0 is not used here. For "x|d1|d2", d1 goes to
                    // dtxtMarketDate and d2 to dtxtPOADate. With fewer than three parts both dates
                    // stay as they were.
                    string[] ArrDate = _normalAgeing.DateSetting.Split('|');
                    if (ArrDate.Count() >= 3)
                    {
                        Helper.DateAssign(dtxtMarketDate, ArrDate[1]);
                        Helper.DateAssign(dtxtPOADate, ArrDate[2]);
                    }

                    DisableCtrl(this, _normalAgeing.DisableCtrl, tcOption, "dtxtFinDate,ccboDataCriteria,ccboSegmentSelect");
                    // Runs after the branches above and overrides their enable states, so the
                    // exchange, branch and product editors follow only the saved DisableCtrl flag.
                    // For example, entire-branch true with DisableCtrl false still leaves leBranch
                    // enabled.
                    ccboExchange.IsEnabled = ccboExchange.IsEnabled = leBranch.IsEnabled = ccboProdCat.IsEnabled = _normalAgeing.DisableCtrl ? false : true;
                    leBenDp.IsEnabled = true;
                }
            }
        }

        /// <summary>
        /// Replaces all twelve bucket day counts with fixed presets. Each odd slot is one less than
        /// the next even slot, and the pairs descend. In the nTplus2ageing set, every slot except
        /// slot 11 is one higher than in the other set; slot 11 is 1 in both. The grid is then
        /// rebound as in Assignsetting.
        /// </summary>
        private void nchkSebiAge_Checked(object sender, System.Windows.RoutedEventArgs e)
        {
            if (nTplus2ageing)
            {
                _GrdHeader.tnTotaldays1 = 6;
                _GrdHeader.tnTotaldays2 = 7;
                _GrdHeader.tnTotaldays3 = 5;
                _GrdHeader.tnTotaldays4 = 6;
                _GrdHeader.tnTotaldays5 = 4;
                _GrdHeader.tnTotaldays6 = 5;
                _GrdHeader.tnTotaldays7 = 3;
                _GrdHeader.tnTotaldays8 = 4;
                _GrdHeader.tnTotaldays9 = 2;
                _GrdHeader.tnTotaldays10 = 3;
                _GrdHeader.tnTotaldays11 = 1;
                _GrdHeader.tnTotaldays12 = 2;
            }
            else
            {
                _GrdHeader.tnTotaldays1 = 5;
                _GrdHeader.tnTotaldays2 = 6;
                _GrdHeader.tnTotaldays3 = 4;
                _GrdHeader.tnTotaldays4 = 5;
                _GrdHeader.tnTotaldays5 = 3;
                _GrdHeader.tnTotaldays6 = 4;
                _GrdHeader.tnTotaldays7 = 2;
                _GrdHeader.tnTotaldays8 = 3;
                _GrdHeader.tnTotaldays9 = 1;
                _GrdHeader.tnTotaldays10 = 2;
                _GrdHeader.tnTotaldays11 = 1;
                _GrdHeader.tnTotaldays12 = 1;
            }
            // Same rebind sequence as in Assignsetting: with ChangeHeaderTL set, changes raised
            // while the context is null are not rejected as below 1.
            ChangeHeaderTL = true;
            grdDebtCredtAnalysis.DataContext = null;
            ChangeHeaderTL = false;

            grdDebtCredtAnalysis.DataContext = _GrdHeader;
        }

        /// <summary>
        /// As each spin editor loads, its current value is copied into the matching tnTotaldays
        /// field and the column tooltip becomes "T - value", for example 5 gives "T - 5". The
        /// column Header itself is not changed here. nSpn1–nSpn6 map to Col13–Col18 and
        /// nSpn7–nSpn12 to ColNORBENO19–ColNORBENO24. Other names do nothing, and any exception is
        /// logged rather than thrown.
        /// </summary>
        private void nSpn_Loaded(object sender, RoutedEventArgs e)
        {
            try
            {
                MySpin nSpinEdt = sender as MySpin;
                this.IsTabStop = true;
                switch (nSpinEdt.Name)
                {
                    case "nSpn1":
                        {
                            // Convert.ToInt16 turns a null EditValue into 0 and throws for a value
                            // outside the Int16 range. Convert.ToString turns null into an empty
                            // string, which gives the tooltip "T - ".
                            tnTotaldays1 = Convert.ToInt16(nSpinEdt.EditValue);
                            lcSpinHead1 = "T - " + Convert.ToString(nSpinEdt.EditValue);
                            Col13.HeaderToolTip = lcSpinHead1;
                            break;
                        }
                    case "nSpn2":
                        {
                            tnTotaldays2 = Convert.ToInt16(nSpinEdt.EditValue);
                            lcSpinHead2 = "T - " + Convert.ToString(nSpinEdt.EditValue);
                            Col14.HeaderToolTip = lcSpinHead2;
                            break;
                        }
                    case "nSpn3":
                        {
                            tnTotaldays3 = Convert.ToInt16(nSpinEdt.EditValue);
                            lcSpinHead3 = "T - " + Convert.ToString(nSpinEdt.EditValue);
                            Col15.HeaderToolTip = lcSpinHead3;
                            break;
                        }
                    case "nSpn4":
                        {
                            tnTotaldays4 = Convert.ToInt16(nSpinEdt.EditValue);
                            lcSpinHead4 = "T - " + Convert.ToString(nSpinEdt.EditValue);
                            Col16.HeaderToolTip = lcSpinHead4;
                            break;
                        }
                    case "nSpn5":
                        {
                            tnTotaldays5 = Convert.ToInt16(nSpinEdt.EditValue);
                            lcSpinHead5 = "T - " + Convert.ToString(nSpinEdt.EditValue);
                            Col17.HeaderToolTip = lcSpinHead5;
                            break;
                        }
                    case "nSpn6":
                        {
                            tnTotaldays6 = Convert.ToInt16(nSpinEdt.EditValue);
                            lcSpinHead6 = "T - " + Convert.ToString(nSpinEdt.EditValue);
                            Col18.HeaderToolTip = lcSpinHead6;
                            break;
                        }
                    case "nSpn7":
                        {
                            tnTotaldays7 = Convert.ToInt16(nSpinEdt.EditValue);
                            lcSpinHead7 = "T - " + Convert.ToString(nSpinEdt.EditValue);
                            ColNORBENO19.HeaderToolTip = lcSpinHead7;
                            break;
                        }
                    case "nSpn8":
                        {
                            tnTotaldays8 = Convert.ToInt16(nSpinEdt.EditValue);
                            lcSpinHead8 = "T - " + Convert.ToString(nSpinEdt.EditValue);
                            ColNORBENO20.HeaderToolTip = lcSpinHead8;
                            break;
                        }
                    case "nSpn9":
                        {
                            tnTotaldays9 = Convert.ToInt16(nSpinEdt.EditValue);
                            lcSpinHead9 = "T - " + Convert.ToString(nSpinEdt.EditValue);
                            ColNORBENO21.HeaderToolTip = lcSpinHead9;
                            break;
                        }
                    case "nSpn10":
                        {
                            tnTotaldays10 = Convert.ToInt16(nSpinEdt.EditValue);
                            lcSpinHead10 = "T - " + Convert.ToString(nSpinEdt.EditValue);
                            ColNORBENO22.HeaderToolTip = lcSpinHead10;
                            break;
                        }
                    case "nSpn11":
                        {
                            tnTotaldays11 = Convert.ToInt16(nSpinEdt.EditValue);
                            lcSpinHead11 = "T - " + Convert.ToString(nSpinEdt.EditValue);
                            ColNORBENO23.HeaderToolTip = lcSpinHead11;
                            break;
                        }
                    case "nSpn12":
                        {
                            tnTotaldays12 = Convert.ToInt16(nSpinEdt.EditValue);
                            lcSpinHead12 = "T - " + Convert.ToString(nSpinEdt.EditValue);
                            ColNORBENO24.HeaderToolTip = lcSpinHead12;
                            break;
                        }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void nSpn_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            try
            {
                // Ignores changes while the screen is closing.
                if (isClosing) return;
                MySpin nSpinEdt = sender as MySpin;
                // Outside a rebind, a new value below 1 is rejected. A null value also counts,
                // because it converts to 0. The editor is reset to 1, the user is told, and
                // nothing else is updated on this pass. While ChangeHeaderTL is true, 0 passes and
                // the header would read "T - 0".
                if (!ChangeHeaderTL && Convert.ToInt16(e.NewValue) < 1)
                {
                    nSpinEdt.EditValue = 1;
                    e.Handled = true;
                    MessageHelper.Show("You cannot enter less than 1 Day");
                    return;
                }
                // The check above uses e.NewValue, but the branches below read nSpinEdt.EditValue.
                // Unlike nSpn_Loaded, each branch updates the column Header as well as the
                // tooltip.
                switch (nSpinEdt.Name)
                {

                    case "nSpn1":
                        {
                            tnTotaldays1 = Convert.ToInt16(nSpinEdt.EditValue);
                            Col13.Header = "T - " + nSpinEdt.EditValue.ToString();
                            lcSpinHead1 = "T - " + Convert.ToString(nSpinEdt.EditValue);
                            Col13.HeaderToolTip = lcSpinHead1;
                            break;
                        }
                    case "nSpn2":
                        {
                            tnTotaldays2 = Convert.ToInt16(nSpinEdt.EditValue);
                            Col14.Header = "T - " + nSpinEdt.EditValue.ToString();
                            lcSpinHead2 = "T - " + Convert.ToString(nSpinEdt.EditValue);
                            Col14.HeaderToolTip = lcSpinHead2;
                            break;
                        }
                    case "nSpn3":
                        {
                            tnTotaldays3 = Convert.ToInt16(nSpinEdt.EditValue);
                            Col15.Header = "T - " + nSpinEdt.EditValue.ToString();
                            lcSpinHead3 = "T - " + Convert.ToString(nSpinEdt.EditValue);
                            Col15.HeaderToolTip = lcSpinHead3;
                            break;
                        }
                    case "nSpn4":
                        {
                            tnTotaldays4 = Convert.ToInt16(nSpinEdt.EditValue);
                            Col16.Header = "T - " + nSpinEdt.EditValue.ToString();
                            lcSpinHead4 = "T - " + Convert.ToString(nSpinEdt.EditValue);
                            Col16.HeaderToolTip = lcSpinHead4;
                            break;
                        }
                    case "nSpn5":
                        {
                            tnTotaldays5 = Convert.ToInt16(nSpinEdt.EditValue);
                            Col17.Header = "T - " + nSpinEdt.EditValue.ToString();
                            lcSpinHead5 = "T - " + Convert.ToString(nSpinEdt.EditValue);
                            Col17.HeaderToolTip = lcSpinHead5;
                            // Only the fifth editor also sets the control's TabIndex.
                            this.TabIndex = 5;
                            break;
                        }
                    case "nSpn6":
                        {
                            tnTotaldays6 = Convert.ToInt16(nSpinEdt.EditValue);
                            Col18.Header = "T - " + nSpinEdt.EditValue.ToString();
                            lcSpinHead6 = "T - " + Convert.ToString(nSpinEdt.EditValue);
                            Col18.HeaderToolTip = lcSpinHead6;
                            break;
                        }
                    case "nSpn7":
                        {
                            tnTotaldays7 = Convert.ToInt16(nSpinEdt.EditValue);
                            ColNORBENO19.Header = "T - " + nSpinEdt.EditValue.ToString();
                            lcSpinHead7 = "T - " + Convert.ToString(nSpinEdt.EditValue);
                            ColNORBENO19.HeaderToolTip = lcSpinHead7;
                            break;
                        }
                    case "nSpn8":
                        {
                            tnTotaldays8 = Convert.ToInt16(nSpinEdt.EditValue);
                            ColNORBENO20.Header = "T - " + nSpinEdt.EditValue.ToString();
                            lcSpinHead8 = "T - " + Convert.ToString(nSpinEdt.EditValue);
                            ColNORBENO20.HeaderToolTip = lcSpinHead8;
                            break;
                        }
                    case "nSpn9":
                        {
                            tnTotaldays9 = Convert.ToInt16(nSpinEdt.EditValue);
                            ColNORBENO21.Header = "T - " + nSpinEdt.EditValue.ToString();
                            lcSpinHead9 = "T - " + Convert.ToString(nSpinEdt.EditValue);
                            ColNORBENO21.HeaderToolTip = lcSpinHead9;
                            break;
                        }
                    case "nSpn10":
                        {
                            tnTotaldays10 = Convert.ToInt16(nSpinEdt.EditValue);
                            ColNORBENO22.Header = "T - " + nSpinEdt.EditValue.ToString();
                            lcSpinHead10 = "T - " + Convert.ToString(nSpinEdt.EditValue);
                            ColNORBENO22.HeaderToolTip = lcSpinHead10;
                            break;
                        }
                    case "nSpn11":
                        {
                            tnTotaldays11 = Convert.ToInt16(nSpinEdt.EditValue);
                            ColNORBENO23.Header = "T - " + nSpinEdt.EditValue.ToString();
                            lcSpinHead11 = "T - " + Convert.ToString(nSpinEdt.EditValue);
                            ColNORBENO23.HeaderToolTip = lcSpinHead11;
                            break;
                        }
                    case "nSpn12":
                        {
                            tnTotaldays12 = Convert.ToInt16(nSpinEdt.EditValue);
                            ColNORBENO24.Header = "T - " + nSpinEdt.EditValue.ToString();
                            lcSpinHead12 = "T - " + Convert.ToString(nSpinEdt.EditValue);
                            ColNORBENO24.HeaderToolTip = lcSpinHead12;
                            break;
                        }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Only negative amounts are rejected, so 0 is accepted. A null value converts to 0 and is
        /// accepted too.
        /// </summary>
        private void ntxtActiveClients_Validate(object sender, ValidationEventArgs e)
        {
            if (Convert.ToDecimal(e.Value) < 0)
            {
                e.IsValid = false;
                e.ErrorContent = "Marking of Clients for Inactive should be above Particular Amount";
            }
        }

        /// <summary>
        /// A change in the Inactive column is committed at once and its row redrawn, so the row
        /// object and the display agree. Changes in other columns are ignored here.
        /// </summary>
        private void grvwDebtCredtAgeing_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            try
            {
                if (e.Column.FieldName == "Inactive")
                {
                    grvwDebtCredtAgeing.CommitEditing();
                    grdDebtCredtAnalysis.RefreshRow(e.RowHandle);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void ccboExchange_KeyDown(object sender, KeyEventArgs e)
        {
            // The handler removes itself before checking the key, so only the first key press
            // after it is attached is examined. A Space pressed later does not open the popup
            // through this handler.
            ccboExchange.KeyDown -= ccboExchange_KeyDown;
            if (e.Key == Key.Space)
            {
                ccboExchange.ShowPopup();
            }
        }

        private void leBranch_KeyDown(object sender, KeyEventArgs e)
        {
            // Same one-shot pattern as ccboExchange_KeyDown, applied to the branch lookup.
            leBranch.KeyDown -= leBranch_KeyDown;
            if (e.Key == Key.Space)
            {
                leBranch.ShowPopup();
            }
        }

        private void ccboProdCat_KeyDown(object sender, KeyEventArgs e)
        {
            // Same one-shot pattern as ccboExchange_KeyDown, applied to the product-category
            // combo.
            ccboProdCat.KeyDown -= ccboProdCat_KeyDown;
            if (e.Key == Key.Space)
            {
                ccboProdCat.ShowPopup();
            }
        }

        /// <summary>
        /// Space toggles the Inactive flag of the focused row, but only when the grid has an
        /// ItemsSource and the focused row is an AgeingAcrossYearSC.
        /// </summary>
        private void grvwDebtCredtAgeing_KeyDown(object sender, KeyEventArgs e)
        {
            if (grdDebtCredtAnalysis.ItemsSource != null)
            {
                if (e.Key == Key.Space)
                {
                    loRow = new AgeingAcrossYearSC();
                    // The object created on the line above is replaced at once by the focused
                    // row's data, which may be null.
                    loRow = grvwDebtCredtAgeing.FocusedRowData.Row as AgeingAcrossYearSC;
                    if (loRow == null)
                        return;

                    // The column is marked editable but read-only, so the cell cannot be typed
                    // into and this Space toggle is how the flag changes.
                    grdDebtCredtAnalysis.Columns["Inactive"].AllowEditing = DefaultBoolean.True;
                    grdDebtCredtAnalysis.Columns["Inactive"].ReadOnly = true;

                    // Any value other than 1 becomes 1, so 0 and, for example, 2 both switch to 1.
                    if (loRow.Inactive == 1)
                    {
                        loRow.Inactive = 0;

                    }
                    else
                    {
                        loRow.Inactive = 1;
                    }
                }
            }
        }

        /// <summary>
        /// Captures the check box and applies the entire-branch flag that Assignsetting stored. It
        /// then unsubscribes itself, so it acts only on the first load. If Assignsetting runs after
        /// that load, its flag is not applied through this handler.
        /// </summary>
        private void nchkEntireBranch_Loaded(object sender, RoutedEventArgs e)
        {
            nchkEntireBr = (CheckEdit)sender;
            nchkEntireBr.IsChecked = lbnchkEntireBr;
            nchkEntireBr.Loaded -= nchkEntireBranch_Loaded;
        }

        /// <summary>
        /// Same first-load pattern as nchkEntireBranch_Loaded, using the product flag stored by
        /// Assignsetting.
        /// </summary>
        private void nchkProduct_Loaded(object sender, RoutedEventArgs e)
        {
            nchkProd = (CheckEdit)sender;
            nchkProd.IsChecked = lbnchkProd;
            nchkProd.Loaded -= nchkProduct_Loaded;
        }
        /// <summary>
        /// _BranchName is recomputed from leBranch only after DataSelection.leBranchPopupClosed has
        /// run with _listBranch, so it reflects the lookup state that call leaves.
        /// </summary>
        private void leBranch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            DataSelection.leBranchPopupClosed(leBranch, leBranch, _listBranch);
            _BranchName = Helper.BranchCode(leBranch);
            e.Handled = true;
        }
    }
}
