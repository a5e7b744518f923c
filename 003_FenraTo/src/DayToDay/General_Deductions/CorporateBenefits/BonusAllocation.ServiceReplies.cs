/*
 * Handles the completion callbacks of the asynchronous service calls behind the corporate benefits
 * screen, and binds what they return to its grids, combos and totals. Nearly every handler follows
 * the same steps: it clears IsLoading, detaches itself from the proxy event, decodes e.Result
 * through DeCompressor and sets the buttons through EnableDisablebuttons. The tcOption string
 * picks the mode (bonus, rights, split, demerger or liquid bees, as GetTitle maps them), and the
 * mode decides the messages, the target text boxes and the default selections. The master handler
 * fills _Benidlist, _BookType and the scrip lists, and the detail handler later reconciles and
 * totals _Benidlist against the fetched allocation rows.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Automation.Peers;
using System.Windows.Automation.Provider;
using System.Windows.Media.Animation;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using System.ServiceModel;
using System.Windows.Interactivity;
using Xceed.Wpf.Toolkit.Core.Input;
using AppControls;
using System.Data;
using Microsoft.Win32;
using System.Reflection;
using System.Security.Cryptography;
using System.Windows.Threading;
using DevExpress.Xpf.Grid;
using System.Windows.Forms;
using Model;

using DevExpress.Printing;
using DevExpress.XtraReports.UI;
using DevExpress.Xpf.Printing;


using System.Diagnostics;
using System.Runtime.ExceptionServices;
using System.Security;
using Microsoft.VisualBasic.ApplicationServices;

namespace FenraTo.DayToDay.General_Deductions.CorporateBenefits
{
    public partial class BonusAllocation : BaseControl, IBaseControl
    {
        #region LiquidBeesAllocation

        /// <summary>
        /// On success this shows a confirmation and calls ClearData. On error it shows the service
        /// message and restores the button pattern (false, true, true, true, false), the same
        /// pattern used after a successful load.
        /// </summary>
        void loData_saveliquidbeesallocCompleted(object sender, DayToDayProxy.saveliquidbeesallocCompletedEventArgs e)
        {
            // The loading flag and control state are reset before the null check, so the form is
            // unlocked even when loData is gone.
            IsLoading = false;
            EnableDisableControl(true);
            if (loData == null)
                return;
            // The handler detaches itself, so the caller must attach it again before each request.
            // If it stayed attached, repeated subscriptions would run it once per subscription.
            loData.saveliquidbeesallocCompleted -= new EventHandler<DayToDayProxy.saveliquidbeesallocCompletedEventArgs>(loData_saveliquidbeesallocCompleted);

            try
            {
                if (e.Error == null)
                {
                    MessageHelper.Show("Liquid Bees Allocation Updated Successfully");
                    ClearData();
                }
                else
                {
                    MessageHelper.Show(e.Error.Message);
                    EnableDisablebuttons(false, true, true, true, false);
                }
            }
            catch (Exception _e)
            {
                // Exceptions raised while showing the result or clearing are written to the error
                // log with the method name instead of being shown to the user.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(_e.Message, _e.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                EnableDisablebuttons(false, true, true, true, false);
            }

        }
        #endregion
        #region Get Liquid Bees Allocation
        /// <summary>
        /// Loads the liquid bees rows into grConBonusAllocated and switches the buttons between the
        /// loaded and empty patterns.
        /// </summary>
        void loData_getLiquidbeesCompleted(object sender, DayToDayProxy.getLiquidbeesCompletedEventArgs e)
        {
            IsLoading = false;
            EnableDisableControl(true);

            if (loData == null)
                return;
            loData.getLiquidbeesCompleted -= new EventHandler<DayToDayProxy.getLiquidbeesCompletedEventArgs>(loData_getLiquidbeesCompleted);

            try
            {
                // If ErrorHandle returns false, the && short-circuits and Execute never runs, so
                // _Maincllist stays this empty list instead of keeping the previous result.
                _Maincllist = new List<BonusallocationSC>();
                // Both checks must pass: ErrorHandle accepts the service error state, then Execute
                // decompresses e.Result into the typed list through the out parameter.
                if (DeCompressor.ErrorHandle(e.Error, "", null,"") && DeCompressor.Execute<List<BonusallocationSC>>(e.Result, e.Error, out _Maincllist))
                {
                    grConBonusAllocated.ItemsSource = _Maincllist;

                    EnableDisablebuttons(false, true, true, true, false);

                }
                else
                {
                    // This failure pattern (true, false, false, true, true) flips every flag of
                    // the success pattern except the fourth, which stays true in both.
                    EnableDisablebuttons(true, false, false, true, true);
                    MessageHelper.Show(e.Error.Message);
                }
            }
            catch (Exception _e)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(_e.Message, _e.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                EnableDisablebuttons(true, false, false, true, true);
            }


        }
        #endregion
        #region SaveScripDemergerDetails
        /// <summary>
        /// Follows the same save-completion steps as the liquid bees save; only the confirmation
        /// text differs.
        /// </summary>
        void loData_getScripDemergerSaveCompleted(object sender, DayToDayProxy.getScripDemergerSaveCompletedEventArgs e)
        {
            IsLoading = false;
            EnableDisableControl(true);
            if (loData == null)
                return;
            loData.getScripDemergerSaveCompleted -= new EventHandler<DayToDayProxy.getScripDemergerSaveCompletedEventArgs>(loData_getScripDemergerSaveCompleted);

            try
            {
                if (e.Error == null)
                {
                    MessageHelper.Show("Scrip Demerger is Updated Successfully");
                    ClearData();
                }
                else
                {
                    MessageHelper.Show(e.Error.Message);
                    EnableDisablebuttons(false, true, true, true, false);
                }
            }
            catch (Exception _e)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(_e.Message, _e.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                EnableDisablebuttons(false, true, true, true, false);
            }
        }
        #endregion
        #region  Save Corporate Benefits(Bonus, Rights, Split Shares)  

        /// <summary>
        /// One completion handler serves the bonus, rights, split and demerger saves. tcOption only
        /// chooses the confirmation text, and an unmatched option shows nothing but still clears
        /// the form.
        /// </summary>
        void loData_getExportBonusallocCompleted(object sender, DayToDayProxy.getExportBonusallocCompletedEventArgs e)
        {
            IsLoading = false;
            EnableDisableControl(true);
            if (loData == null)
                return;
            loData.getExportBonusallocCompleted -= new EventHandler<DayToDayProxy.getExportBonusallocCompletedEventArgs>(loData_getExportBonusallocCompleted);

            try
            {
                if (e.Error == null)
                {
                    if (tcOption.Equals("brCorporateB1306"))
                    {
                        MessageHelper.Show("Bonus Allocation is updated Successfully");
                    }
                    else if (tcOption.Equals("brCorporateB1308"))
                    {
                        MessageHelper.Show("Rights Shares Allocation updated Successfully");
                    }
                    else if (tcOption.Equals("brCorporateB1310"))
                    {
                        MessageHelper.Show("Split Shares updated Successfully");
                    }
                    else if (tcOption.Equals("brCorporateB1560"))
                    {
                        MessageHelper.Show("Company De-Merger Updated Successfully");
                    }
                    ClearData();
                }
                else MessageHelper.Show(e.Error.Message);
                // This call sits outside the if/else, so the buttons return to the loaded pattern
                // after both a success and an error.
                EnableDisablebuttons(false, true, true, true, false);
            }
            catch (Exception _e)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(_e.Message, _e.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                EnableDisablebuttons(false, true, true, true, false);
            }

        }

        #endregion

        #region Get  Corporate Benefit Shares Details(Bonus, Rights, Split Shares)

        /// <summary>
        /// Fetches the allocation details for the current mode, reconciles per-account totals and
        /// fills the totals boxes. Unlike the other handlers, the control enable state is set only
        /// at the end, from whether any rows came back.
        /// </summary>
        void loData_getdetforBonusallocCompleted(object sender, DayToDayProxy.getdetforBonusallocCompletedEventArgs e)
        {
            IsLoading = false;

            if (loData == null)
                return;
            loData.getdetforBonusallocCompleted -= new EventHandler<DayToDayProxy.getdetforBonusallocCompletedEventArgs>(loData_getdetforBonusallocCompleted);

            try
            {
                double total; string clientcode = string.Empty;

                _Maincllist = new List<BonusallocationSC>();
                List<ListContainer> item = new List<ListContainer>();

                // The result is a container list that needs at least two entries: index 0 holds
                // the allocation rows and index 1 holds the imported scrip rows.
                if (DeCompressor.ErrorHandle(e.Error,"", null,"") && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out item))
                {
                    _ImportScripcode = new List<ScripDataSC>();
                    _Maincllist = DeCompressor.Execute<List<BonusallocationSC>>((item)[0].ListItem, "");
                    _ImportScripcode = DeCompressor.Execute<List<ScripDataSC>>((item)[1].ListItem, "");
                    // Applies only in bonus mode with allocate-by-quantity checked. For each
                    // beneficiary account it makes the allocated shares of the matched client rows
                    // add up exactly to the account's NTOTALSHARES.
                    if (tcOption.Equals("brCorporateB1306") && chkAllocatebyQty.IsChecked == true)
                    {
                        foreach (var loItem in _Benidlist)
                        {
                            if (loItem.NTOTALSHARES > 0)
                            {
                                // Rows are matched by substring Contains on CLIENTBENIDENTIFIER,
                                // so every row whose identifier contains the account's identifier
                                // counts toward total.
                                var mTemp = _Maincllist.Where(p => p.CLIENTBENIDENTIFIER.Contains(loItem.CLIENTBENIDENTIFIER)).ToList(); total = mTemp.Sum(p => p.NCLALLOCATEDSHARES);

                                // This is an exact double comparison, so any nonzero gap, however
                                // small, triggers an adjustment.
                                if ((loItem.NTOTALSHARES - total) != 0)
                                {
                                    clientcode = string.Empty;
                                    // The whole gap goes to the first matched row with a positive
                                    // holding. If no row has one, clientcode stays empty and only
                                    // a row with an equal client code could be adjusted.
                                    var mObj = mTemp.Where(p => p.NHOLDINGQTY > 0).ToList();
                                    if (mObj.Count > 0)
                                    {
                                        clientcode = Convert.ToString(mObj[0].CCLIENTCODE);
                                    }
                                    foreach (var loBenLst in _Maincllist)
                                    {
                                        // The first row in the full list with the same client
                                        // code, DP id and DP code takes the gap, and the break
                                        // stops after that one row.
                                        if (loBenLst.CCLIENTCODE.Equals(clientcode) && loBenLst.CBENDPID.Equals(loItem.CBENDPID) && loBenLst.CBENDPCODE.Equals(loItem.CBENDPCODE))
                                        {
                                            // Both branches add the signed gap (NTOTALSHARES -
                                            // total). For example, with NTOTALSHARES 100 and total
                                            // 98 the row gains 2; with total 103 it loses 3.
                                            if (loItem.NTOTALSHARES > total)
                                            {
                                                loBenLst.NCLALLOCATEDSHARES = loBenLst.NCLALLOCATEDSHARES + (loItem.NTOTALSHARES - total);
                                            }
                                            else
                                            {
                                                loBenLst.NCLALLOCATEDSHARES = loBenLst.NCLALLOCATEDSHARES - (total - loItem.NTOTALSHARES);
                                            }
                                            break;
                                        }
                                    }

                                }
                            }
                        }
                    }

                    // When lbScripimport is set, the dividend date column is shown.
                    if (lbScripimport)
                    {
                        grConBonusAllocated.Columns["dDivdate"].Visible = true;
                    }

                    // In split mode with both POA boxes checked, the columns are regenerated
                    // before binding. Both branches bind the same list.
                    if (tcOption == "brCorporateB1310" && chkonlyPOAstock.IsChecked == true && chkPOAstock.IsChecked == true)
                    {
                        GridColumnnGenerator();
                        grConBonusAllocated.ItemsSource = _Maincllist;
                    }
                    else
                        grConBonusAllocated.ItemsSource = _Maincllist;

                    // The scrip grid is rebound only when import rows exist; otherwise it keeps
                    // its previous rows.
                    if (_ImportScripcode.Count > 0)
                    {
                        grConScrip.ItemsSource = _ImportScripcode;
                    }
                }

                // This runs whether or not decoding succeeded. When decoding failed, _Maincllist
                // is the empty list set above, so the empty-state path is taken.
                if (_Maincllist.Count > 0)
                {
                    EnableDisablebuttons(false, true, true, true, false);
                    double TotalShares = _Maincllist.Sum(x => x.NCLALLOCATEDSHARES);
                    double TotalSharesinBenAc = _Maincllist.Sum(x => x.NHOLDINGQTY);
                    // Rights mode writes its totals to the boxes with the "1" suffix; every other
                    // mode writes to the unsuffixed boxes.
                    if (tcOption.Equals("brCorporateB1308"))
                    {
                        ntxtTotalSharesAllocated1.Text = TotalShares.ToString();
                        ntxtTotalSharesinBenAc1.Text = TotalSharesinBenAc.ToString();
                    }
                    else
                    {
                        ntxtTotalSharesAllocated.Text = TotalShares.ToString();
                        ntxtTotalSharesinBenAc.Text = TotalSharesinBenAc.ToString();
                    }

                    // Recomputes each account's allocated total after the reconciliation and
                    // stores it in NDPALLOCATEDSHARES. Accounts with NTOTALSHARES of zero or less
                    // keep their previous value, and TotalSharesinBenAc is reused only as a
                    // scratch value here.
                    foreach (var loItem in _Benidlist)
                    {
                        TotalSharesinBenAc = 0.0;
                        if (loItem.NTOTALSHARES > 0)
                        {
                            var mTemp = _Maincllist.Where(x => x.CLIENTBENIDENTIFIER.Contains(loItem.CLIENTBENIDENTIFIER)).ToList();
                            TotalSharesinBenAc = mTemp.Sum(x => x.NCLALLOCATEDSHARES);
                            loItem.NDPALLOCATEDSHARES = TotalSharesinBenAc;
                        }
                    }
                    // Clearing first makes the grid reload the same list instance, whose
                    // NDPALLOCATEDSHARES values were changed in place.
                    grConDpDetails.ItemsSource = null;
                    grConDpDetails.ItemsSource = _Benidlist;

                    // When rows are loaded, the entry controls are locked; when there are none,
                    // they are unlocked for a new query.
                    EnableDisableControl(false);
                }
                else
                {
                    EnableDisablebuttons(true, false, false, true, true);
                    EnableDisableControl(true);
                }
            }
            catch (Exception _e)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(_e.Message, _e.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                EnableDisablebuttons(true, false, false, true, true);
            }

        }

        #endregion ends region Get Details Corporate Benefit

        #region company demerger
        #region getScripDemergerList
        /// <summary>
        /// Loads the demerger rows, fills the totals and opens the scrip, ratio and valuation
        /// columns for editing once rows exist.
        /// </summary>
        void loData_getScripDemergerCompleted(object sender, DayToDayProxy.getScripDemergerCompletedEventArgs e)
        {
            IsLoading = false;
            if (loData == null)
                return;
            loData.getScripDemergerCompleted -= new EventHandler<DayToDayProxy.getScripDemergerCompletedEventArgs>(loData_getScripDemergerCompleted);

            try
            {

                _Maincllist = new List<BonusallocationSC>();
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, e.Error, out _Maincllist))
                {
                    grConBonusAllocated.ItemsSource = _Maincllist;
                }


                if (_Maincllist.Count > 0)
                {
                    EnableDisablebuttons(false, true, true, true, false);
                    double TotalShares = _Maincllist.Sum(x => x.NCLALLOCATEDSHARES);
                    double TotalSharesinBenAc = _Maincllist.Sum(x => x.NHOLDINGQTY);
                    // Demerger mode writes to the "1" suffixed totals boxes; other modes use the
                    // unsuffixed ones.
                    if (tcOption == "brCorporateB1560")
                    {
                        ntxtTotalSharesAllocated1.Text = TotalShares.ToString();
                        ntxtTotalSharesinBenAc1.Text = TotalSharesinBenAc.ToString();
                    }
                    else
                    {
                        ntxtTotalSharesAllocated.Text = TotalShares.ToString();
                        ntxtTotalSharesinBenAc.Text = TotalSharesinBenAc.ToString();
                    }
                    // The column editing flags set next undo the lock that the master handler
                    // applies in demerger mode while the grid holds only its placeholder.
                    EnableDisableControl(false);

                    //EDIT Option - the scripcode will get changed if the grid has data
                    grColScripCode.AllowEditing = grColStartRatio.AllowEditing = grColEndRatio.AllowEditing = grColValuation.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                }
                else
                {
                    EnableDisablebuttons(true, false, false, true, true);
                    EnableDisableControl(true);
                }
                // The close checkbox is enabled on both the rows and no-rows paths, but not when
                // an exception is caught.
                nchkMainCompClose.IsEnabled = true;
            }
            catch (Exception _e)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(_e.Message, _e.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                EnableDisablebuttons(true, false, false, true, true);
            }

        }
        #endregion

        #endregion

        // Common function for first dp details and Scrip details
        #region getMasterdetforBonusallocation
        void loData_getMasterdetforBonusallocCompleted(object sender, DayToDayProxy.getMasterdetforBonusallocCompletedEventArgs e)
        {
            // IsLoading is reset inside the try here, so the catch resets it again.
            try
            {
                IsLoading = false;
                if (loData == null)
                    return;
                loData.getMasterdetforBonusallocCompleted -= new EventHandler<DayToDayProxy.getMasterdetforBonusallocCompletedEventArgs>(loData_getMasterdetforBonusallocCompleted);
                List<ListContainer> item = new List<ListContainer>();
                // Five containers are expected in a fixed order: exchange master, book types,
                // scrips, beneficiary accounts and demerger scrips, at indexes 0 to 4.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out item))
                {

                    _ExchangMaster = new List<BonusallocationSC>(); _BookType = new List<BonusallocationSC>();
                    _Scripcode = new List<BonusallocationSC>(); _Benidlist = new List<BonusallocationSC>();
                    _DemergScrip = new List<BonusallocationSC>();
                    _ExchangMaster = DeCompressor.Execute<List<BonusallocationSC>>((item)[0].ListItem, "");
                    _BookType = DeCompressor.Execute<List<BonusallocationSC>>((item)[1].ListItem, "");
                    _Scripcode = DeCompressor.Execute<List<BonusallocationSC>>((item)[2].ListItem, "");
                    _Benidlist = DeCompressor.Execute<List<BonusallocationSC>>((item)[3].ListItem, "");
                    _DemergScrip = DeCompressor.Execute<List<BonusallocationSC>>((item)[4].ListItem, "");
                    _TranBooktype = new List<BonusallocationSC>();
                    // Transaction book types are narrowed to codes CA and BO. The default is the
                    // last match, and bonus mode then overrides it with the BO entry when one
                    // exists.
                    _TranBooktype = _BookType.Where(p => p.CBOOKTYPECODE.Equals("CA") || p.CBOOKTYPECODE.Equals("BO")).ToList();
                    // ItemsSource is set only for a non-empty list, but SelectedItem is assigned
                    // either way and becomes null when nothing matched.
                    if (_TranBooktype.Count > 0) cboTransBooktype.ItemsSource = _TranBooktype;
                    cboTransBooktype.SelectedItem = _TranBooktype.LastOrDefault();

                    if (tcOption.Equals("brCorporateB1306"))
                    {
                        BonusallocationSC json_var = _TranBooktype.Where(x => x.CBOOKTYPECODE.Equals("BO")).FirstOrDefault();
                        if (json_var != null) cboTransBooktype.SelectedItem = json_var;
                    }

                    _POATranBooktype = new List<BonusallocationSC>();
                    // The POA book type combo offers codes CA and OK and defaults to the first
                    // match.
                    _POATranBooktype = _BookType.Where(p => p.CBOOKTYPECODE.Equals("CA") || p.CBOOKTYPECODE.Equals("OK")).ToList();
                    cboPOATransBooktype.ItemsSource = _POATranBooktype;
                    cboPOATransBooktype.SelectedItem = _POATranBooktype.FirstOrDefault();

                    // Demerger mode seeds the detail grid with one placeholder row of blank text
                    // and zero ratios for the user to fill in. It binds the scrip lookups to
                    // _DemergScrip.
                    if (tcOption.Equals("brCorporateB1560"))
                    {
                        loScripData.Clear();
                        loScripData.Add(new BonusallocationSC
                        {
                            CSCRIPCODE = " ",
                            CSCRIPNAME = " ",
                            NSTARTRATIO = 0,
                            NENDRATIO = 0,
                            CISINCODE = " "
                        });
                        grConDpDetails.ItemsSource = "";
                        grConDpDetails.ItemsSource = loScripData;
                        //LookUpBind Scripname
                        leScripCode.ItemsSource = _DemergScrip;

                        //EDIT Option - the scripcode cannot be changed while the grid is empty
                        grColScripCode.AllowEditing = grColStartRatio.AllowEditing = grColEndRatio.AllowEditing = DevExpress.Utils.DefaultBoolean.False;

                        _DemergScrip.OrderBy(p => p.CSCRIPNAME).ToList();
                        leScrip.ItemsSource = _DemergScrip;
                        leScrip.SelectedItem = _DemergScrip.FirstOrDefault();
                        // Indexing [0] needs at least one demerger scrip. An empty list throws
                        // here, and the catch below logs it.
                        ctxtScripName.Text = _DemergScrip[0].CSCRIPNAME;
                    }
                    else
                    {
                        // The other modes show the beneficiary accounts in the detail grid and use
                        // the general scrip list.
                        grConDpDetails.ItemsSource = _Benidlist;
                        _Scripcode.OrderBy(p => p.CSCRIPNAME);

                        // In liquid bees mode, and only under this license value, the scrip list
                        // is cut down to the LIQUIDBEES code, compared after trimming.
                        if (tcOption == "brCorporateB2519" && ((App)System.Windows.Application.Current).lcLicVal == "CSL-000001")
                        {
                            _Scripcode = _Scripcode.Where(p => p.CSCRIPCODE.Trim().Equals("LIQUIDBEES")).ToList();
                        }

                        leScrip.ItemsSource = _Scripcode;
                        leScrip.SelectedItem = _Scripcode.FirstOrDefault();
                        // As in the demerger branch, an empty scrip list throws at [0], and the
                        // catch logs it.
                        ctxtScripName.Text = _Scripcode[0].CSCRIPNAME;
                    }
                    leScrip.Focus();
                }
                item = null;
            }
            catch (Exception _e)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(_e.Message, _e.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
            }


        }
        #endregion

        #region Settlement
        /// <summary>
        /// Fills the settlement combos from the settlement master. Unlike the loData handlers, it
        /// detaches from loMainWebSrv without a null check.
        /// </summary>
        void loMainWebSrv_getSettlementmasterCompleted(object sender, MainReportProxy.getSettlementmasterCompletedEventArgs e)
        {
            IsLoading = false;
            List<getSettlementMaster> loSettlementlist = new List<getSettlementMaster>();
            loMainWebSrv.getSettlementmasterCompleted -= new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(loMainWebSrv_getSettlementmasterCompleted);
            loSettlementlist = new List<getSettlementMaster>();
            try
            {
                // A service error is shown and the method returns, so the later ErrorHandle call
                // only ever sees a null error.
                if (e.Error != null)
                {
                    MessageHelper.Show(e.Error.Message, "Message Box", dtTransactionDate);
                    return;
                }
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<getSettlementMaster>>(e.Result, out loSettlementlist, true, "", ""))
                {
                    if (loSettlementlist.Count > 0)
                    {
                        // Rows with group code SQ also fill a separate settlement combo, which
                        // defaults to its first entry.
                        var loTemp = loSettlementlist.Where(x => x.GROUPCODE == "SQ").ToList();
                        if (loTemp.Count > 0)
                        {
                            cboExchangeBooktypeFudedestock.ItemsSource = loTemp;
                            cboExchangeBooktypeFudedestock.DisplayMember = "EXCHGRPVal";
                            cboExchangeBooktypeFudedestock.ValueMember = "EXCHGRPVal";
                            cboExchangeBooktypeFudedestock.SelectedIndex = 0;
                            // Focus calls are queued on the dispatcher so they run after binding.
                            // This one is queued before the call at 493, so when both run,
                            // cboExchangeBooktype receives focus last.
                            Dispatcher.BeginInvoke(() =>
                            {
                                cboExchangeBooktypeFudedestock.Focus();

                            });
                        }
                        cboExchangeBooktype.ItemsSource = loSettlementlist;
                        cboExchangeBooktype.DisplayMember = "EXCHGRPVal";
                        cboExchangeBooktype.ValueMember = "EXCHGRPVal";
                        cboExchangeBooktype.SelectedIndex = 0;
                        if (tcOption == "brCorporateB1310" || tcOption == "brCorporateB1560")
                        {
                            // Split and demerger modes show the VALLAN of the first settlement,
                            // which is the one selected by SelectedIndex 0.
                            ntxtOpenSettlemnt.Text = (cboExchangeBooktype.SelectedItem as getSettlementMaster).VALLAN.ToString();
                        }

                        Dispatcher.BeginInvoke(() =>
                        {
                            cboExchangeBooktype.Focus();
                        });

                    }
                    else
                        MessageHelper.Show("Settlement does not exist for Selected date.", "Refresh", dtTransactionDate);

                }
                else
                {
                    // On a decode failure the main settlement combo is emptied and focus goes back
                    // to the transaction date.
                    cboExchangeBooktype.ItemsSource = null;
                    Dispatcher.BeginInvoke(() =>
                    {
                        dtTransactionDate.Focus();
                    });
                }
            }
            catch (Exception _e)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(_e.Message, _e.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region COMMON METHODS
        /// <summary>
        /// Maps tcOption to the screen title; an unrecognised option returns an empty string.
        /// </summary>
        public string GetTitle()
        {
            string loTitle = string.Empty;
            if (tcOption.Equals("brCorporateB1306"))
            {
                loTitle = "Bonus Shares Allocation";//Corporate Benefits - Bonus Shares Allocation
            }   
            else if (tcOption.Equals("brCorporateB1308"))
            {
                loTitle = "Rights Shares Allocation";//Corporate Benefits - Rights Shares Allocation; 
            }
            else if (tcOption.Equals("brCorporateB1310"))
            {
                loTitle = "Holding Split Details"; //Corporate Benefits - Holding Split Details
            }
            else if (tcOption.Equals("brCorporateB1560"))
            {
                loTitle = "Company De-Merger";
            }
            else if (tcOption.Equals("brCorporateB2519"))
            {
                loTitle = "Liquid Bees Allocation";
            }
            return loTitle;
        }
        /// <summary>
        /// Returns the scrip lookup, the same control the master handler focuses after loading.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return leScrip;
            }
        }
        #endregion
    }
}
