/*
 * Completion handlers for the asynchronous service calls behind this transfer screen, whose layout
 * and title change with FormType. Most handlers detach themselves from their proxy event, clear
 * IsLoading and pass e.Error to DeCompressor.ErrorHandle. They then unpack the reply into shared
 * fields such as lstStlemntMstr, listBentoBen, listnbfctopoa and _Benid, and bind those lists to
 * lookups or grids. A successful load generally locks the entry controls and opens the
 * gpermissible column, while a save reply starting with "99" unlocks them and empties the grid.
 * For the "Beneficiary" form, the beneficiary reply starts a branch-code request, and that reply's
 * handler then calls GetFormDefaultSettings.
 */
#region Namespaces

using FenraTo.DayToDayProxy;
using FenraTo.LDErrorWriter;
using FenraTo.MainReportProxy;
using FenraTo.MISReportProxy;
using FenraTo.QueryDataProxy;
using FenraTo.SystemSupportProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using DevExpress.Xpf.Grid;

#endregion Namespaces

namespace FenraTo.DayToDay.Demat_Stock_Transfer
{
    /// <summary>
    /// Interaction logic for NBFCtoPOA.xaml
    /// </summary>
    public partial class NBFCtoPOA : BaseControl, IBaseControl
    {
        #region WCF-Events

        /// <summary>
        /// Handles the settlement master reply for the chosen transaction date. The unpacked
        /// container list carries settlement rows at index 0 and, optionally, serialized saved
        /// parameters at index 1.
        /// </summary>
        private void loMainWebSrv_getSettlementmasterCompleted(object sender, FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs e)
        {
            try
            {
                // Removing the handler means one subscription serves one reply; if it stayed
                // attached and were added again before the next call, it would run once per
                // attachment.
                loMainWebSrv.getSettlementmasterCompleted -= new EventHandler<FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs>(loMainWebSrv_getSettlementmasterCompleted);
                IsLoading = false;
                // In the "NBFC" form, the second book-type lookup is emptied whatever the reply,
                // so it never keeps rows from an earlier date.
                if (FormType == "NBFC") { leExchBookType2.ItemsSource = null; leExchBookType2.Text = string.Empty; }
                List<ListContainer> loContainer = null;
                // Both the error check and the unpack must succeed. If either fails, the else
                // branch disables the lookup and sends focus back to the date picker that was
                // passed to ErrorHandle.
                if (DeCompressor.ErrorHandle(e.Error, "Transaction Date problem", dttrasdate) && DeCompressor.Execute(e.Result, out loContainer, true))
                {

                    // The container entry holds its own packed payload, so ListItem is unpacked a
                    // second time into the typed settlement list.
                    lstStlemntMstr = DeCompressor.Execute<List<getSettlementMaster>>(loContainer[0].ListItem);

                    // With rows, the first one is preselected and Ok is enabled. With none, the
                    // lookup is disabled and focus goes back to the date picker.
                    if (lstStlemntMstr.Count > 0)
                    {

                        leExchBookType.ItemsSource = lstStlemntMstr;
                        leExchBookType.SelectedIndex = 0;
                        leExchBookType.IsEnabled = true;
                        leExchBookType.Focus();
                        btnbasic.EnableButton(ButtonType.Ok, true);
                    }
                    else
                    {
                        leExchBookType.IsEnabled = false;
                        leExchBookType.ItemsSource = null;
                        leExchBookType.Text = string.Empty;
                        // BeginInvoke queues the focus change on the dispatcher, so it runs after
                        // the current handler finishes instead of inside it.
                        Dispatcher.BeginInvoke(() =>
                        {
                            dttrasdate.Focus();
                        });
                    }

                    // This reads index 1 with no count check, so a reply holding only one
                    // container throws here and ends in the catch below. Saved settings are
                    // applied only when that payload is present and non-empty.
                    if (loContainer[1].ListItem != null && loContainer[1].ListItem.Length > 0)
                    {
                        modNBFCtoPOAparam loParam = ServerSerialization.Client.Deserialize(loContainer[1].ListItem) as modNBFCtoPOAparam;
                        AssignSetting(loParam);
                        // Set after AssignSetting, so param.Trasdt comes from ldTranDate whatever
                        // AssignSetting may have written into param.
                        param.Trasdt = ldTranDate;

                        // Stepping through -1 before 0 forces a real selection change even when
                        // row 0 was already selected, so selection handlers run again now that the
                        // settings have been applied.
                        leExchBookType.SelectedIndex = -1;
                        leExchBookType.SelectedIndex = 0;

                    }


                }

                else
                {
                    leExchBookType.IsEnabled = false;
                    leExchBookType.ItemsSource = null;
                    leExchBookType.Text = string.Empty;
                    Dispatcher.BeginInvoke(() =>
                    {
                        dttrasdate.Focus();
                    });
                }
            }
            catch (Exception ec)
            {
                // Any exception still clears the loading state and returns focus to the date
                // picker; the log entry is tagged with this method's name.
                IsLoading = false;
                Dispatcher.BeginInvoke(() =>
                {
                    dttrasdate.Focus();
                });
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ec.Message, ec.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Firm master reply. This handler has no try/catch, so an exception thrown while unpacking
        /// or binding escapes the handler.
        /// </summary>
        private void _proxyday_GetFirmMasterCompleted(object sender, GetFirmMasterCompletedEventArgs e)
        {

            _proxyday.GetFirmMasterCompleted -= new EventHandler<GetFirmMasterCompletedEventArgs>(_proxyday_GetFirmMasterCompleted);
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out listFirm, true))
            {
                // FillDetails runs on every successful reply, before the firm count is checked, so
                // it also runs when no firms came back.
                FillDetails();
                if (listFirm.Count > 0)
                {
                    // The current company's own firm code is filtered out, leaving only other
                    // firms to choose. The lookup shows CUSERFIRMCODE and yields CFIRMNAME as its
                    // value.
                    leFirm.ItemsSource = listFirm.Where(p => p.CUSERFIRMCODE != CurrentCompany.Firmnumber).ToList();
                    leFirm.DisplayMember = "CUSERFIRMCODE";
                    leFirm.ValueMember = "CFIRMNAME";
                }
            }

        }

        /// <summary>
        /// Loads settlement rows for the firm chosen in leFirm. Errors are reported against leFirm,
        /// and every failure path sends focus back to it.
        /// </summary>
        private void loMainWebSrv_getOtherFirmSettlementmasterCompleted(object sender, getOtherFirmSettlementmasterCompletedEventArgs e)
        {
            try
            {
                loMainWebSrv.getOtherFirmSettlementmasterCompleted -= new EventHandler<getOtherFirmSettlementmasterCompletedEventArgs>(loMainWebSrv_getOtherFirmSettlementmasterCompleted);
                IsLoading = false;

                if (DeCompressor.ErrorHandle(e.Error, "Company Code problem", leFirm) &&
                    DeCompressor.Execute(e.Result, out lstStlemntMstr2, true))
                {
                    if (lstStlemntMstr2.Count > 0)
                    {
                        // Rows are preselected only when GROUPCODE is one of nine listed codes.
                        // For example, a row with "NN" gets NSelect = true, while a row with "X"
                        // keeps whatever NSelect the service sent.
                        lstStlemntMstr2.ForEach(x => { if ((x.GROUPCODE == "NN" || x.GROUPCODE == "RN" || x.GROUPCODE == "C" || x.GROUPCODE == "NW" || x.GROUPCODE == "NM" || x.GROUPCODE == "TN" || x.GROUPCODE == "O" || x.GROUPCODE == "TW" || x.GROUPCODE == "TM")) x.NSelect = true; });
                        leExchBookType2.ItemsSource = lstStlemntMstr2;
                        leExchBookType2.SelectedIndex = 0;
                        leExchBookType2.IsEnabled = true;
                        // Runs after the NSelect flags and ItemsSource are set, so it works on the
                        // preselected rows.
                        FormatComboString();
                        txtreason.Focus();

                        // Ok is enabled only on this path, when the firm has at least one
                        // settlement row.
                        btnbasic.EnableButton(ButtonType.Ok, true);


                    }
                    else
                    {
                        leExchBookType2.IsEnabled = false;
                        leExchBookType2.ItemsSource = null;
                        leExchBookType2.Text = string.Empty;
                        Dispatcher.BeginInvoke(() =>
                        {
                            leFirm.Focus();
                        });
                    }
                }
                else
                {
                    leExchBookType2.IsEnabled = false;
                    leExchBookType2.ItemsSource = null;
                    leExchBookType2.Text = string.Empty;
                    Dispatcher.BeginInvoke(() =>
                    {
                        leFirm.Focus();
                    });
                }
            }
            catch (Exception ec)
            {
                IsLoading = false;
                Dispatcher.BeginInvoke(() =>
                {
                    leFirm.Focus();
                });
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ec.Message, ec.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }
        #endregion WCF-event


        /// <summary>
        /// The loading flag and the unsubscribe come before the try, so they happen even if
        /// unpacking throws. mList[0] holds the beneficiary transfer rows; in export mode, mList[1]
        /// holds the exchange beneficiary rows.
        /// </summary>
        private void _proxyday_getBentoBendetailsCompleted(object sender, getBentoBendetailsCompletedEventArgs e)
        {
            IsLoading = false;
            _proxyday.getBentoBendetailsCompleted -= new EventHandler<getBentoBendetailsCompletedEventArgs>(_proxyday_getBentoBendetailsCompleted);
            try
            {
                
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mList,true))
                {

                    // In export mode, the gdexp columns are generated and its tab is added before
                    // any rows are read, so the tab appears even when listexchben comes back
                    // empty.
                    if (param.tcoption == "export")
                    {
                        gridcolumngen(gdexp);
                        AddTabItem(gdexp, "Exchange Ben Formula");
                        listBentoBen = DeCompressor.Execute<List<BentoBendetails>>(mList[0].ListItem);
                        listexchben = DeCompressor.Execute<List<exchben>>(mList[1].ListItem);
                        // With rows, the entry controls are locked and gpermissible is opened, but
                        // gridnbfctopoa is not rebound here. Only the empty case binds the grid,
                        // to the empty list.
                        if (listBentoBen.Count > 0)
                        {
                            EnableControls(false);
                            gpermissible.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        }
                        else
                        {
                            gpermissible.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            gridnbfctopoa.ItemsSource = listBentoBen;
                        }

                        if (listexchben.Count > 0)
                        {
                            gdexp.ItemsSource = listexchben;
                        }

                    }
                    else
                    {
                        listBentoBen = DeCompressor.Execute<List<BentoBendetails>>(mList[0].ListItem);
                        // Every grid column is locked first. The gpermissible setting below runs
                        // afterwards, so for that column it is the value left in force.
                        foreach (GridColumn gc in gridnbfctopoa.Columns)
                            gc.AllowEditing = DevExpress.Utils.DefaultBoolean.False;

                        if (listBentoBen.Count > 0)
                        {
                            EnableControls(false);
                            gpermissible.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        }
                        else
                        {
                            gpermissible.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            gridnbfctopoa.RefreshData();
                        }
                        // The multi-selection combo is enabled on the non-export path whether or
                        // not any rows came back.
                        cmbmultislctn.IsEnabled = true;
                    }
                }
            }
            catch (Exception eg)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(eg.Message, eg.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void _proxyday_getNBFCtoPOAdetailsCompleted(object sender, getNBFCtoPOAdetailsCompletedEventArgs e)
        {
            // tcXmlfile is emptied as soon as the reply arrives, before the result is checked.
            param.tcXmlfile = "";
            IsLoading = false;
            _proxyday.getNBFCtoPOAdetailsCompleted -= new EventHandler<getNBFCtoPOAdetailsCompletedEventArgs>(_proxyday_getNBFCtoPOAdetailsCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mList,true))
                {
                    // The two margin forms show ExchMargPledg rows in gridEx instead of
                    // gridnbfctopoa. Save is enabled according to tlSaveRole, and NENTEREDQTY is
                    // opened for editing.
                    if (FormType == "brDematStock2889" || FormType == "brDematStock2893")
                    {
                        btnbasic.EnableButton(ButtonType.Save, tlSaveRole);
                        // The chained assignment stores the list in loExchMargPl and binds gridEx
                        // to that same list.
                        gridEx.ItemsSource = loExchMargPl = DeCompressor.Execute<List<ExchMargPledg>>(mList[0].ListItem);
                        gridEx.Columns["NENTEREDQTY"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    }
                    else
                    {
                        listnbfctopoa = DeCompressor.Execute<List<modNBFCtoPOAdetails>>(mList[0].ListItem);
                        foreach (GridColumn gc in gridnbfctopoa.Columns)
                            gc.AllowEditing = DevExpress.Utils.DefaultBoolean.False;

                        // For other forms, rows lock the entry controls and open gpermissible. An
                        // empty result unbinds the grid and keeps gpermissible read-only.
                        if (listnbfctopoa.Count > 0)
                        {
                            EnableControls(false);
                            gridnbfctopoa.ItemsSource = listnbfctopoa;
                            gpermissible.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        }
                        else
                        {
                            gridnbfctopoa.ItemsSource = null;
                            gpermissible.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        }
                    }

                }
            }
            catch (Exception eg)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(eg.Message, eg.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// A save counts as successful only when the result string starts with "99". Any other code
        /// shows nothing, and a null or one-character result throws in Substring and is logged.
        /// </summary>
        private void _proxyday_SaveBentoBenCompleted(object sender, SaveBentoBenCompletedEventArgs e)
        {
            IsLoading = false;
            _proxyday.SaveBentoBenCompleted -= new EventHandler<SaveBentoBenCompletedEventArgs>(_proxyday_SaveBentoBenCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {

                    if (e.Result.Substring(0, 2) == "99")
                    {
                        EnableControls(true);
                        // The list is cleared in place and the grid refreshed, so a grid still
                        // bound to listBentoBen shows no rows without being rebound.
                        listBentoBen.Clear();
                        gridnbfctopoa.RefreshData();
                        MessageHelper.Show(@"Transfer Details updated to Sql Server", "Successful");
                    }
                }
            }
            catch (Exception eg)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(eg.Message, eg.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Uses the same "99" prefix rule as the other save reply. Success turns Save off, unlocks
        /// the controls and clears the loaded rows.
        /// </summary>
        private void _proxyday_SaveNBFCtoPOACompleted(object sender, SaveNBFCtoPOACompletedEventArgs e)
        {
            IsLoading = false;
            _proxyday.SaveNBFCtoPOACompleted -= new EventHandler<SaveNBFCtoPOACompletedEventArgs>(_proxyday_SaveNBFCtoPOACompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (e.Result.Substring(0, 2) == "99")
                    {
                        btnbasic.EnableButton(ButtonType.Save, false);
                        EnableControls(true);
                        gridnbfctopoa.ItemsSource = null;
                        // gridEx is cleared only for the "brDematStock2889" form;
                        // "brDematStock2893" keeps its rows.
                        if (FormType == "brDematStock2889") gridEx.ItemsSource = null;
                        listnbfctopoa.Clear();
                        MessageHelper.Show(@"Transfer Details updated to Sql Server", "Successful");

                        // After a successful save, a tab is added only when the chosen
                        // multi-selection options include this exact text and ContainsTab reports
                        // no tab with that title.
                        if (param.multicombo.Contains("Auto Add POA in Transit Stock"))
                        {
                            if (!ContainsTab("POA-In-Stock Transit"))
                            {
                                AddTabItem(poaobj, "poa-in-stock transit");
                            }
                        }
                    }
                }
            }
            catch (Exception eg)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(eg.Message, eg.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Beneficiary DP reply. The lookups are filled according to FormType, and nothing changes
        /// when the list is null or empty.
        /// </summary>
        private void loData_GetBenidCompleted(object sender, GetBenidCompletedEventArgs e)
        {
            IsLoading = false;
            loData.GetBenidCompleted -= new EventHandler<GetBenidCompletedEventArgs>(loData_GetBenidCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _Benid ,true))
                {
                    if (_Benid != null && _Benid.Count > 0)
                    {
                        // The selection lookup gets _Benid.copy() while leDpdetails gets _Benid
                        // itself. IsLoading is then set again, because the branch-code request
                        // continues the load.
                        if (FormType == "Beneficiary")
                        {
                            _BenSelcnlist = _Benid.copy();
                            leBenSelctndetails.ItemsSource = _BenSelcnlist;
                            leDpdetails.ItemsSource = _Benid;
                            IsLoading = true;
                            _proxySys = ServiceFactory.CreateSystemSupportClient();
                            _proxySys.getBranchCodeCompleted += new EventHandler<FenraTo.SystemSupportProxy.getBranchCodeCompletedEventArgs>(_proxySys_getBranchCodeCompleted);
                            _proxySys.getBranchCodeAsync(null);
                        }
                        else if (FormType == "brDematStock2889" || FormType == "brDematStock2893")
                        {
                            leDpdetails1.ItemsSource = _Benid;
                            // With SelectedIndex 0 on a filtered list that is empty, there is no
                            // row to select.
                            if (FormType == "brDematStock2893")
                                leBenSelctndetails.ItemsSource = _Benid;
                            else
                                leBenSelctndetails.ItemsSource = _Benid.Where(x => x.nexchangemargin == 1).ToList();

                            leDpdetails1.DisplayMember = "CBENDPCODE";
                            leBenSelctndetails.DisplayMember = "CBENDPCODE";

                            leDpdetails1.SelectedIndex = 0;
                            leBenSelctndetails.SelectedIndex = 0;

                        }
                        else
                        {
                            if (FormType == "exben")
                            {
                                _BenSelcnlist = _Benid.copy();
                                leBenSelctndetails.ItemsSource = _BenSelcnlist;
                                leDpdetails1.ItemsSource = _Benid;
                            }
                            else
                            {
                                // Any remaining form marks every beneficiary as selected and shows
                                // "(All Selected)" as the lookup text.
                                foreach (GetBenMaster gbm in _Benid)
                                {
                                    gbm.NSelect = true;
                                }
                                leDpdetails.ItemsSource = _Benid;
                                leDpdetails.Text = "(All Selected)";
                            }
                        }
                    }


                }
            }
            catch (Exception eg)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(eg.Message, eg.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Pledge code reply. Unlike the other handlers it does not detach itself, and it uses the
        /// Execute overload that also takes e.Error.
        /// </summary>
        private void mclient_getPledgeCodeCompleted(object sender, FenraTo.MISReportProxy.getPledgeCodeCompletedEventArgs e)
        {
            IsLoading = false;
            try
            {
                List<PledgeUnpledgeSC> loClientMaster = new List<PledgeUnpledgeSC>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out loClientMaster))
                {
                    if (loClientMaster != null && loClientMaster.Count > 0)
                    {
                        // The code column serves as both the display and the value, and the first
                        // code is preselected.
                        cmbPledgeCode.ItemsSource = loClientMaster;
                        cmbPledgeCode.DisplayMember = "CPLEDGEECODE";
                        cmbPledgeCode.ValueMember = "CPLEDGEECODE";
                        cmbPledgeCode.SelectedIndex = 0;
                    }
                }
            }
            catch (Exception eg)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(eg.Message, eg.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Branch code reply, which the "Beneficiary" path of the beneficiary reply starts.
        /// GetFormDefaultSettings runs whether or not the reply held data, unless an exception is
        /// thrown first.
        /// </summary>
        private void _proxySys_getBranchCodeCompleted(object sender, FenraTo.SystemSupportProxy.getBranchCodeCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                _proxySys.getBranchCodeCompleted -= new EventHandler<FenraTo.SystemSupportProxy.getBranchCodeCompletedEventArgs>(_proxySys_getBranchCodeCompleted);
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer ,true))
                {
                    if (mContainer != null)
                    {
                        _Branchcode = DeCompressor.Execute<List<BranchHoldDetails>>(mContainer[0].ListItem);
                        if (_Branchcode.Count > 0)
                            lebrdetails.ItemsSource = _Branchcode;
                    }
                }
                GetFormDefaultSettings();
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        #region interface
        /// <summary>
        /// Maps FormType to the screen title. Any value not listed, including "Beneficiary", falls
        /// through to "Beneficiary to Beneficiary"; the "exben" title ends with a space.
        /// </summary>
        public string GetTitle()
        {
            if (FormType == "NBFC")
            {
                return "NBFC to POA";
            }
            else if (FormType == "exben")
            {
                return "Exchange Beneficiary Transfer ";
            }
            else if (FormType == "brDematStock2889")
            {
                return "Exchange Margin Transfer";
            }
            else if (FormType == "brDematStock2893")
                return "Margin Pledge to SEBI MTF";
            else
                return "Beneficiary to Beneficiary";
        }
        #endregion

        /// <summary>
        /// lyDpCode is the control exposed for initial focus through IBaseControl.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl { get { return lyDpCode; } }


    }
}
