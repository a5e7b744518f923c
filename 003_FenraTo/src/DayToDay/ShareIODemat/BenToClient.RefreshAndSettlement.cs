/*
 * Loads and checks the inputs for a demat stock transfer screen and requests its holdings. The
 * screen runs in one of several modes chosen by lcOption, and "brDematStock2890" (margin pledge)
 * follows different rules from the others. Leaving the transaction date loads the settlement list
 * through CallSettlement and its completion handler, which fill leExchBookType. A refresh then
 * runs DateCheck, builds SQL filter fragments from the selected DPs, branches and firms, and calls
 * beneficiarytoclientAsync. Its result is handled by loWebSrv_beneficiarytoclientCompleted. Edits
 * to PERMITQTY in the holdings grid are capped and can be copied into the selected rows of the
 * branch grid.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Data;
using Model;
using DevExpress.Xpf.Grid;
using System.Reflection;
using AppControls;
using System.Globalization;
using DevExpress.Xpf.Printing;
using FenraTo.LDErrorWriter;
using FenraTo.DayToDayProxy;
using FenraTo.MainReportProxy;
using FenraTo.AddonProxy;

namespace FenraTo.DayToDay.ShareIODemat
{
    public partial class BenToClient : BaseControl, IBaseControl
    {
        /// <summary>
        /// Caps an edited PERMITQTY at the quantity available and, when chkProcReqQty is set,
        /// copies it to every branch row ticked in _SEL. The first block handles margin pledge and
        /// the second handles every other mode. The branch grid's row type must match the cast used
        /// in each block.
        /// </summary>
        private void grVwBenToClient_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            try
            {
                if ((lcOption == "brDematStock2890") && (((CellValueEventArgs)e).Column).FieldName == "PERMITQTY" && e.OldValue.ToString() != ((CellValueEventArgs)e).Value.ToString())
                {

                    // The grid's selected item is taken to be the row being edited.
                    BenToClientSC _BentoCl = grBenToClient.SelectedItem as BenToClientSC;
                    List<GrossNotionalDel> _Grossl;

                    // Margin pledge headroom is the total less the stock already held. For
                    // example, QUANTITY 500 with NSTOCKHELD 350 gives 150.
                    double Quantity = bllBase.Double(this.grBenToClient.GetCellValue(e.RowHandle, grBenToClient.Columns["QUANTITY"])) - bllBase.Double(this.grBenToClient.GetCellValue(e.RowHandle, grBenToClient.Columns["NSTOCKHELD"]));
                    // The sign is stripped before the compare, so an entry of -200 is treated as
                    // 200. A "{0:0.00}" format applied to a string argument leaves it unchanged.
                    double ConvQuat = Convert.ToDouble((string.Format("{0:0.00}", ((CellValueEventArgs)e).Value.ToString().Replace("-", ""))));
                    // In clearing mode (chkTrnModeClr checked) there is no cap. With 150 headroom,
                    // an entry of 200 is written back as 150.
                    if ((chkTrnModeClr.IsChecked == false) && ConvQuat > Quantity)
                    {
                        this.grBenToClient.SetCellValue(e.RowHandle, grBenToClient.Columns["PERMITQTY"], Convert.ToDouble(Quantity));
                        var loAlert = AppControls.MessageHelper.Show("Transfer Quantity cannot be greater than Permissible Quantity");
                        if (loAlert == AppControls.ErrorWindow.Result.OK)
                        {
                            Dispatcher.BeginInvoke(() => { });
                        }
                    }
                    else if (chkProcReqQty.IsChecked == true)
                    {

                        // This cast only works while the branch grid holds GrossNotionalDel rows.
                        // Any other type throws and ends in the catch below.
                        _Grossl = (List<GrossNotionalDel>)this.grBenToClientBranch.ItemsSource;
                        // Every ticked branch row gets the same quantity, with no match on scrip
                        // or client.
                        foreach (var _Gross in _Grossl.Where(p => p._SEL == true))
                        {
                            _Gross.NQUANTITYGIVEN = _BentoCl.PERMITQTY;
                        }

                        grBenToClientBranch.RefreshData();
                    }

                }
                // Every mode other than margin pledge uses the full QUANTITY as its cap and needs
                // a giving depository.
                if ((lcOption != "brDematStock2890") && ((((CellValueEventArgs)e).Column).FieldName == "PERMITQTY") && e.OldValue.ToString() != ((CellValueEventArgs)e).Value.ToString())
                {
                    List<modDematdelReq> _modDematdelReq;

                    BenToClientSC _BentoCl = grBenToClient.SelectedItem as BenToClientSC;

                    // With no giving depository the quantity is zeroed and a message is shown, but
                    // the cap check below still runs on the entered value.
                    if (string.IsNullOrWhiteSpace(_BentoCl.CGIVDEPOSITORY))
                    {
                        _BentoCl.PERMITQTY = 0;
                        MessageHelper.Show("Give Depository not defined for this Client");
                    }

              // Unlike margin pledge, held stock is not subtracted here. For example, QUANTITY 500
              // allows up to 500.
              double Quantity = bllBase.Double(this.grBenToClient.GetCellValue(e.RowHandle, grBenToClient.Columns["QUANTITY"]));
              double ConvQuat = Convert.ToDouble((string.Format("{0:0.00}", ((CellValueEventArgs)e).Value.ToString().Replace("-", ""))));
                    if (ConvQuat > Quantity)
                    {
                        this.grBenToClient.SetCellValue(e.RowHandle, grBenToClient.Columns["PERMITQTY"], Convert.ToDouble(Quantity));
                        var loAlert = AppControls.MessageHelper.Show("Transfer Quantity cannot be greater than Permissible Quantity");
                        if (loAlert == AppControls.ErrorWindow.Result.OK)
                        {
                            Dispatcher.BeginInvoke(() => { });
                        }
                    }
                    else if (chkFormula.IsChecked == true && chkProcReqQty.IsChecked == true)
                    {
                        // Copying happens only when both chkFormula and chkProcReqQty are checked.
                        // With chkFormula set, the branch grid holds modDematdelReq rows.
                        _modDematdelReq = (List<modDematdelReq>)this.grBenToClientBranch.ItemsSource;
                        foreach (var _MDDR in _modDematdelReq.Where(p => p._SEL == true))
                        {
                            _MDDR.NQUANTITYGIVEN = _BentoCl.PERMITQTY;
                        }

                        grBenToClientBranch.RefreshData();

                    }
                }
            }
            catch (Exception ex)
            {
                // Errors are only logged, with the method name, and the user sees no message.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// When the date editor loses focus, an empty date is set to now and the date is checked
        /// against the company range. Settlements are then reloaded if none are loaded yet, or if
        /// none of the loaded ones opens on this date.
        /// </summary>
        private void dtpTranDate_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                // Focus that is still inside the editor, for example in its drop-down, does not
                // count as leaving.
                if (dtpTranDate != null && !((UIElement)(dtpTranDate)).IsKeyboardFocusWithin)
                {
                    // The handler expects its sender to be a DateEdit.
                    var loTranDate = sender as DevExpress.Xpf.Editors.DateEdit;
                    if (loTranDate.EditValue == null)
                        loTranDate.DateTime = DateTime.Now;
                    if (Helper.DateCheck(dtpTranDate, FenraTo.CurrentCompany.Startdate, FenraTo.CurrentCompany.Enddate))
                    {
                        if (leExchBookType.ItemsSource == null)
                            CallSettlement();
                        else
                        {
                            var _Exchbook = leExchBookType.ItemsSource as List<getSettlementMaster>;
                            // Counts loaded settlements in groups NM, NN or RN whose opening date
                            // equals the new date. If an NM settlement opens on that day, no
                            // reload is made.
                            int i = _Exchbook.Where(p => p.OP_DATE.Equals(dtpTranDate.DateTime.Date) && (p.GROUPCODE == "NM" || p.GROUPCODE == "NN" || p.GROUPCODE == "RN")).Count();
                            if (i == 0)
                                CallSettlement();
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Clearing the busy flag keeps a failure from leaving the loading indicator on.
                base.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Marks the screen busy and requests the settlement master for the transfer date from a
        /// new client each time. Every mode except margin pledge sends the name "BenToClient".
        /// </summary>
        private void CallSettlement()
        {
            base.IsLoading = true;
            loMainWebSrv = ServiceFactory.CreateMainReportsClient();
            loMainWebSrv.getSettlementmasterCompleted += new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(loWebSrv_getSettlementmasterCompleted);
            loMainWebSrv.getSettlementmasterAsync(9, lcOption == "brDematStock2890" ? "brDematStock2890" : "BenToClient", "", 0, dtpTranDate.DateTime);
        }

        private void loWebSrv_getSettlementmasterCompleted(object sender, MainReportProxy.getSettlementmasterCompletedEventArgs e)
        {
            // The handler is removed first so a later CallSettlement on the same client does not
            // run it twice.
            loMainWebSrv.getSettlementmasterCompleted -= new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(loWebSrv_getSettlementmasterCompleted);
            base.IsLoading = false;
            List<getSettlementMaster> _Exchbook = new List<getSettlementMaster>();
            List<ListContainer> _list = null;
            // Only a result with no error that decompresses goes on. The first container holds the
            // settlement list and the second holds optional serialized settings.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out _list))
            {
                _Exchbook = DeCompressor.Execute<List<getSettlementMaster>>(_list[0].ListItem);
                // An empty list leaves the lookup as it was.
                getSettlement(_Exchbook);

                // Settings are deserialized into _benoperation and applied only when the second
                // container has bytes.
                if (_list[1].ListItem != null && _list[1].ListItem.Length > 0)
                {
                    _benoperation = ServerSerialization.Client.Deserialize(_list[1].ListItem) as benoperation;
                    AssignSetting();
                }
            }

        }
        /// <summary>
        /// Binds a non-empty settlement list, selects its first entry and moves focus to the
        /// lookup.
        /// </summary>
        private void getSettlement(List<getSettlementMaster> lstStlemntMstr)
        {
            if (lstStlemntMstr.Count > 0)
            {
                leExchBookType.ItemsSource = lstStlemntMstr;
                leExchBookType.SelectedIndex = 0;
                leExchBookType.Focus();
            }
        }
        /// <summary>
        /// Checks the rules in order, so only the first failing one shows its message and returns
        /// false. Company dates are parsed as dd/MM/yyyy in en-GB. Margin pledge skips the
        /// settlement and financial-year rules.
        /// </summary>
        private bool DateCheck()
        {
            if (lcOption != "brDematStock2890" && leExchBookType.SelectedIndex < 0)
            {
                AppControls.MessageHelper.Show("Settlement details does not exist");
                return false;
            }

            else if ((lcOption != "brDematStock2890") && DateTime.Compare((leExchBookType.SelectedItem as getSettlementMaster).OP_DATE.Date, dtpTranDate.DateTime.Date) > 0 | DateTime.Compare(dtpTranDate.DateTime.Date, (leExchBookType.SelectedItem as getSettlementMaster).PAYOUT_DATE_S.Date) > 0)
            {
                // This is reached when the transfer date is before the settlement's opening date
                // or after its payout date. For example, with an opening date of the 10th and a
                // payout date of the 14th, a transfer on the 15th fails.
                AppControls.MessageHelper.Show("Transfer Date should fall between the Opening and Payout Date");
                return false;
            }

            else if (dtpEffLedBalDt.DateTime.Date > dtpFinDrCr.DateTime.Date)
            {
                AppControls.MessageHelper.Show("Effective Date Should be less than the Financial Date");
                return false;
            }

            else if (lcOption == "brDematStock2890" && dtpEffLedBalDtMarg.DateTime.Date > dtpFinDrCrMarg.DateTime.Date)
            {
                AppControls.MessageHelper.Show("Effective Date Should be less than the Financial Date");
                return false;
            }
            else if (dtpLastPayDt.DateTime.Date < DateTime.Now.AddDays(-3))
            {
                // The date at midnight is compared with now minus three days, time included.
                // Logged in on the 20th at 10:00, a payout on the 17th is still rejected because
                // 17th 00:00 is before 17th 10:00.
                AppControls.MessageHelper.Show("Payout Date Cannot be less than 3 days of login date");
                return false;
            }
            else if ((lcOption != "brDematStock2890") && (dtpFinDrCr.DateTime.Date < DateTime.ParseExact(FenraTo.CurrentCompany.FinStartdate, "dd/MM/yyyy", new CultureInfo("en-GB")) | dtpFinDrCr.DateTime.Date > DateTime.ParseExact(FenraTo.CurrentCompany.FinEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"))))
            {
                AppControls.MessageHelper.Show("Financial Date Should fall between the Dates Specified in Setup Parameter");
                return false;
            }
            else if (dtpHoldUpto.DateTime.Date < DateTime.ParseExact(FenraTo.CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB")) | dtpHoldUpto.DateTime.Date > DateTime.ParseExact(FenraTo.CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB")))
            {
                AppControls.MessageHelper.Show("Holding Date Should fall between the Dates Specified in Setup Parameter");
                return false;
            }
            else if (dtpExecDate.DateTime.Date < DateTime.ParseExact(FenraTo.CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB")) | dtpExecDate.DateTime.Date > DateTime.ParseExact(FenraTo.CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB")))
            {
                AppControls.MessageHelper.Show("Holding Date Should fall between the Dates Specified in Setup Parameter");
                return false;
            }
            else if (dtpLastPayDt.DateTime.Date < DateTime.ParseExact(FenraTo.CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB")) | dtpLastPayDt.DateTime.Date > DateTime.ParseExact(FenraTo.CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB")))
            {
                AppControls.MessageHelper.Show("Payout Date should fall between the Dates Specified in Setup Parameter");
                return false;
            }
            else if (dtpTranDate.DateTime.Date < DateTime.ParseExact(FenraTo.CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB")) | dtpTranDate.DateTime.Date > DateTime.ParseExact(FenraTo.CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB")))
            {
                AppControls.MessageHelper.Show("Transaction Date Should fall between the Dates Specified in Setup Parameter");
                return false;
            }
            else if (ccboFirm.SelectedIndex == -1)
            {
                // At least one firm must be picked in the firm combo.
                AppControls.MessageHelper.Show("Please select the Firm Number");
                return false;
            }
            else return true;
        }
        /// <summary>
        /// Records the click, validates the inputs, gathers every parameter and requests the
        /// holdings. The response is handled by loWebSrv_beneficiarytoclientCompleted.
        /// </summary>
        private void CommandRefresh()
        {
            try
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                if (lcOption == "brDematStock827")
                    _AddonProxy.OptionHistoryAsync("Day-To-Day", "Demat Stock Transfer - Beneficiary To Client - Refresh Click", 827);

                if (lcOption == "brDematStock2890")
                    _AddonProxy.OptionHistoryAsync("Day-To-Day", "Demat Stock Transfer - Margin Pledge To Client - Refresh Click", 2890);

                if (lcOption == "brDematStock2713")
                    _AddonProxy.OptionHistoryAsync("Day-To-Day", "Demat Stock Transfer - Beneficiary to OFS Participation - Refresh Click", 2713);

                DisableControl(false);
                if (!DateCheck())
                    return;
                // With no settlement selected, which DateCheck allows only for margin pledge, the
                // exchange and group are empty and the settlement number is 0.
                string lcExchcode = ((leExchBookType.SelectedItem as getSettlementMaster) == null ? "" : (leExchBookType.SelectedItem as getSettlementMaster).EXCHCODE);

                string lcGroup = ((leExchBookType.SelectedItem as getSettlementMaster) == null ? "" : (leExchBookType.SelectedItem as getSettlementMaster).GROUPCODE);
                int lcsettno = ((leExchBookType.SelectedItem as getSettlementMaster) == null ? 0 : (leExchBookType.SelectedItem as getSettlementMaster).VALLAN);
                int lnReportType = 0;
                // The transfer type starts at 1. The licence or Helper.MyCondition sets it to 50,
                // 2713 sets 2 and margin pledge sets 3. Any selected account with NCMACCOUNT 3
                // then forces 50, so margin pledge with such an account ends at 50.
                int lcTrantype = 1;
                if (((App)(Application.Current)).lcLicVal == "CSL-000001" || Helper.MyCondition())
                    lcTrantype = 50;
                if (lcOption == "brDematStock2713") lcTrantype = 2;
                DateTime lcEffLedBalDt = dtpEffLedBalDt.DateTime;
                DateTime lcFinDrCr = dtpFinDrCr.DateTime;
                if (lcOption == "brDematStock2890")
                {
                    lcTrantype = 3;
                    // Margin pledge takes its effective and financial dates from its own pair of
                    // pickers.
                    lcEffLedBalDt = dtpEffLedBalDtMarg.DateTime;
                    lcFinDrCr = dtpFinDrCrMarg.DateTime;
                }

                // Text that is not an integer throws here, and the catch logs it without a
                // message.
                int lcIGAmt = Convert.ToInt32(txtIgAmt.Text);
                int lcHairCut = Convert.ToInt32(txtHairCut.Text);
                DateTime lcTransferDt = dtpTransferDt.DateTime;
                DateTime lcLastPayDt = dtpLastPayDt.DateTime;
                // The transaction date sent is the current clock time, not dtpTranDate.
                DateTime lcTranDate = DateTime.Now;
                DateTime lctHoldUpto = dtpHoldUpto.DateTime;
                DateTime lctExecDate = dtpExecDate.DateTime;
                string Where = string.Empty;
                List<GetBenMaster> _GetBenMastersWhere = ((List<GetBenMaster>)(leBenDp.ItemsSource)).Where(Obj => Obj.NSelect == true).ToList();
                if (_GetBenMastersWhere.Count < 1)
                {
                    AppControls.MessageHelper.Show("DP detail has not been selected");
                    return;
                }

                List<GetBenMaster> _GetBenMaster1Where = ((List<GetBenMaster>)(leBenDp.ItemsSource)).Where(Obj => Obj.NSelect == true && Obj.NCMACCOUNT == 3).ToList();

                // Accounts with NCMACCOUNT 3 cannot be mixed with normal ones. If 3 DPs are
                // selected and 1 of them is such an account, 3 > 1 and the refresh is rejected.
                if (_GetBenMaster1Where.Count() > 0)
                {
                    if (_GetBenMastersWhere.Count() > _GetBenMaster1Where.Count())
                    {
                        AppControls.MessageHelper.Show("You cannot select CUSA account with Normal Ben A/c");
                        return;
                    }
                }
                foreach (var _GetLedger in _GetBenMastersWhere)
                {
                    if (_GetLedger.NCMACCOUNT == 3)
                        lcTrantype = 50;
                    // Each selected DP adds "Or (code And id) " with its single quotes doubled.
                    Where = Where + "Or (tblBenmaster.cBenDPCode='" + (_GetLedger.CBENDPCODE ?? "").Replace("'", "''") + "' And tblBenmaster.cBenDPId = '" + (_GetLedger.CBENDPID ?? "").Replace("'", "''") + "') ";

                }
                // Drops the leading "Or " and wraps the rest. Two DPs X and Y give " And ((X) Or
                // (Y) )".
                if (!(string.IsNullOrWhiteSpace(Where)) && Where.Length > 3)
                    Where = " And (" + Where.Substring(3) + ")";
                string lcBranch = "";
                // Branches left unticked are the ones sent, and ticked branches are held. If none
                // are ticked, lcBranch stays empty. For branches A, B and C with B ticked,
                // lcBranch is "A,C".
                List<GetBranchMaster> _lstBranch = ((List<GetBranchMaster>)(leBrHold.ItemsSource)).Where(Obj => Obj.NSelect == false).ToList();
                if (_lstBranch.Count != ((List<GetBranchMaster>)(leBrHold.ItemsSource)).Count)
                {
                    if (_lstBranch.Count == 0)
                    {
                        AppControls.MessageHelper.Show("You cannot hold the all the Branch");
                        return;
                    }
                    foreach (var _objBranch in _lstBranch)
                        lcBranch = lcBranch + "," + _objBranch.BRANCHCODE;
                    lcBranch = lcBranch.Substring(1);
                }

                string lcDataBaseType = "Oracle";
                int lcInclMarBal = Helper.CheckBoxValue(chkInclMarBal);
                short lcDisLedBal = Helper.CheckBoxValue(chkDisLedBal);
                short lcClBal = Helper.CheckBoxValue(chkClBal);
                short lcInclRRBal = 0;
                short lcInclFOBal = Helper.CheckBoxValue(chkInclFOBal);
                string lcStatus = (cboStatus.DisplayText);
                short lcProcReqQty = Helper.CheckBoxValue(chkProcReqQty);
                // The same DP filter is retargeted to other tables by replacing text, so the
                // column text in Where must stay exactly as built above.
                string lcWhereledDemat = Where.Replace("tblBenmaster.cBenDPCode", "Demat.Dpcode").Replace("tblBenmaster.cBenDPId", "Demat.Dpid");
                // The DP id comes from the lookup's current item, not from the rows ticked with
                // NSelect.
                string lcbenDpId = (leBenDp.SelectedItem as GetBenMaster).CBENDPID;
                string lcWhere1 = Where.Replace("tblBenmaster.cBenDPCode", "tblClimarpledge.cPledgeedpcode").Replace("tblBenmaster.cBenDPId", "tblClimarpledge.cpledgeedpid");
                int lcFormula = Helper.CheckBoxValue(chkFormula);
                int lcTrnModeClr = Helper.CheckBoxValue(chkTrnModeClr);
                int lcIgnSqOff = Helper.CheckBoxValue(chkIgnSqOff);
                int lcShortAcc = Helper.CheckBoxValue(chkShortAcc);
                string lcWhere2 = Where.Replace("tblBenmaster.cBenDPCode", "tblDematdelreq.cBendpcode").Replace("tblBenmaster.cBenDPId", "tblDematdelreq.cBendpid");

                chkAutoHold.IsChecked = false;

                List<GetFirmMaster> lstFirm = ccboFirm.ItemsSource as List<GetFirmMaster>;
                // The cast assumes the combo exposes its selections as an ObservableCollection of
                // objects.
                System.Collections.IList CV = (System.Collections.ObjectModel.ObservableCollection<object>)ccboFirm.SelectedItems;
                string lcFirmnumber = string.Empty;
                foreach (object obj in CV)
                {
                    lcFirmnumber = lcFirmnumber + ((GetFirmMaster)obj).CUSERFIRMCODE + ",";

                }
                // The trailing comma is trimmed, so "F1,F2," becomes "F1,F2".
                if (lcFirmnumber != "")
                    lcFirmnumber = lcFirmnumber.Substring(0, lcFirmnumber.Length - 1);
                if (string.IsNullOrWhiteSpace(lcFirmnumber))
                {
                    AppControls.MessageHelper.Show("Firm Filter cannot left empty");
                    return;
                }
                // The new GUID is sent to the server and kept in ExcelFileName, which ExcelCompl
                // later downloads with ".zip" added.
                ExcelFileName = Guid.NewGuid().ToString();
                base.IsLoading = true;
                // The timer started here is stopped by the completion handler or by the catch
                // below.
                myFlipper.StartTimer();
                int lcIsInoperative = Helper.CheckBoxValue(chkisin);
                loWebSrv = ServiceFactory.CreateDayToDayClient();
                loWebSrv.beneficiarytoclientCompleted += new EventHandler<DayToDayProxy.beneficiarytoclientCompletedEventArgs>(loWebSrv_beneficiarytoclientCompleted);
                // Arguments are passed by position, so their order must match the service's
                // parameter list.
                loWebSrv.beneficiarytoclientAsync(lnReportType, lcExchcode, lcGroup, lcsettno,
                           lcTrantype, lcEffLedBalDt, lcFinDrCr, lcIGAmt, lcHairCut, lcTransferDt,
                           lcLastPayDt, lcTranDate, lctHoldUpto, lctExecDate, Where, lcDataBaseType,
                           lcDisLedBal, lcClBal, lcInclRRBal, lcInclFOBal, lcBranch, lcStatus, lcProcReqQty,
                           lcWhereledDemat, lcbenDpId, lcWhere1,
                           lcWhere2, lcInclMarBal, lcFirmnumber, lcFormula, ExcelFileName, lcIsInoperative,
                           dtpPledgeDt.DateTime, lcTrnModeClr,lcOption,tcBenidxmlfile,lcIgnSqOff,lcShortAcc);
            }
            catch (Exception ex)
            {
                // On failure the busy flag and timer are reset before logging.
                base.IsLoading = false;
                myFlipper.StopTimer();
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
    }
}
