/*
 * Saves and restores the settings of the BenToClient screen, which pick beneficiary accounts,
 * holding branches and firms to process, through a shared `_benoperation` object. `AssignSetting`
 * pushes a loaded `_benoperation` into the screen: it ticks matching list items, fills the
 * checkboxes, text boxes and date pickers, and enables or disables the editable controls.
 * `CommandSaveSetting` does the reverse after a Yes/No prompt. It serializes and compresses the
 * object inside a `LayoutSC` envelope and uploads it as a randomly named file. When the upload
 * finishes, `objUploader_FileUploadCompleted_1` asks the MIS report service to save that file as a
 * layout, and `_MISReportProxy_SaveLayoutGridCompleted` shows the server's reply.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;

using DevExpress.Xpf.Controls;
using AppControls;
using FenraTo.MISReportProxy;
using Model;

namespace FenraTo.DayToDay.ShareIODemat
{
    public partial class BenToClient : BaseControl, IBaseControl
    {
        /// <summary>
        /// Copies a loaded `_benoperation` into the controls, and does nothing when it is null. The
        /// lists must already be bound, because saved selections are only marked on objects already
        /// in each control's `ItemsSource`.
        /// </summary>
        private void AssignSetting()
        {
            if (_benoperation != null)
            {
                if (_benoperation.TCBENSELECTION != null)
                {
                    // Saved items are matched to bound items by account number, and the bound
                    // object's `NSelect` is overwritten in place. Saved accounts with no bound
                    // counterpart are dropped. If a number appears twice in the bound list, only
                    // the first entry is updated.
                    var _benList = (List<GetBenMaster>)leBenDp.ItemsSource;
                    foreach (GetBenMaster item in _benoperation.TCBENSELECTION)
                    {
                        var _objSelc = (from obj in _benList
                                        where obj.CBENACCNO == item.CBENACCNO
                                        select obj).FirstOrDefault();
                        if (_objSelc != null)
                            _objSelc.NSelect = item.NSelect;
                    }
                }

                if (_benoperation.TCBRANCHHOLDSELC != null)
                {
                    // This is the same matching as for beneficiaries, keyed on branch code.
                    var _branchList = (List<GetBranchMaster>)leBrHold.ItemsSource;
                    foreach (GetBranchMaster item in _benoperation.TCBRANCHHOLDSELC)
                    {
                        var _objSelc = (from obj in _branchList
                                        where obj.CBRANCH == item.CBRANCH
                                        select obj).FirstOrDefault();
                        if (_objSelc != null)
                            _objSelc.NSelect = item.NSelect;
                    }
                }
                // The firm list is read with `as` and checked for null, so this block is skipped
                // when the firm combo holds no `List<GetFirmMaster>`.
                var _firms = ccboFirm.ItemsSource as List<GetFirmMaster>;
                if (_benoperation.TCFIRMNO != null && _firms != null)
                {
                    foreach (GetFirmMaster item in _benoperation.TCFIRMNO)
                    {
                        var _objSelc = (from obj in _firms
                                        where obj.CUSERFIRMCODE == item.CUSERFIRMCODE
                                        select obj).FirstOrDefault();
                        if (_objSelc != null)
                            _objSelc.NSelect = item.NSelect;
                    }
                }
                // Joins the firm codes currently selected in the combo with commas and trims the
                // trailing comma, so codes "A1" and "B2" become "A1,B2,", then "A1,B2". An empty
                // selection leaves the string empty.
                var tags = (System.Collections.IList)ccboFirm.SelectedItems;
                string firms = string.Empty;
                foreach (GetFirmMaster firm in tags)
                    firms = firms + firm.CUSERFIRMCODE + ",";
                if (firms != "")
                    firms = firms.Substring(0, firms.Length - 1);


                txtReason.Text = _benoperation.TCREASONFORTRANS;
                chkInclMarBal.IsChecked = _benoperation.TCINCLMARBAL;
                chkAutoHold.IsChecked = _benoperation.AUTOHOLDSHAREINBEN;
                chkDisLedBal.IsChecked = _benoperation.TCDISLEDBAL;
                chkInSpanMrg.IsChecked = _benoperation.TCINSPANMRG;
                chkExclSpanTimes.IsChecked = _benoperation.TCEXCLSPANTIMES;
                chkIgnSqOff.IsChecked = _benoperation.TCIGNSQOFF;
                chkisin.IsChecked = _benoperation.TCISIN;
                chkImpDirect.IsChecked = _benoperation.TCIMPDIRECT;
                chkInclColl.IsChecked = _benoperation.TCINCLCOLL;
                chkStkHoldDrFin.IsChecked = _benoperation.TCSTKHOLDDRFIN;
                chkClBal.IsChecked = _benoperation.TCCLBAL; ;
                chkInclFOBal.IsChecked = _benoperation.TCINCLFOBAL;
                chkIgMutual.IsChecked = _benoperation.TCIGMUTUAL;
                chkAddPurchasehaircut.IsChecked = _benoperation.TCADDPURCHASEHAIRCUT;
                chkIgPurSale.IsChecked = _benoperation.TCIGPURSALE;
                chkProcReqQty.IsChecked = _benoperation.TCPROCREQQTY;
                chkZoomDrFormula.IsChecked = _benoperation.TCZOOMDRFORMULA;
                chkProdFormula.IsChecked = _benoperation.TCPRODFORMULA;
                chkIgStkValFac.IsChecked = _benoperation.TCIGSTKVALFAC;
                chkPOAEffBal.IsChecked = _benoperation.TCPOAEFFBAL;
                chkHighValFirst.IsChecked = _benoperation.TCHIGHVALFIRST;
                chkTrnModeClr.IsChecked = _benoperation.TCTRNMODECLR;
                txtIgAmt.Text = _benoperation.tnignoreamt.ToString();
                cboStatus.Text = _benoperation.tcstatus;
                txtStkHoldLedDr.Text = _benoperation.tnStkHoldLedDr.ToString();
                txtHairCut.Text = _benoperation.tnHairCut.ToString();
                chkShortAcc.IsChecked = _benoperation.tnShortAcc;

                // `DateSetting` is the pipe-joined string built in `CommandSaveSetting`, and each
                // position maps to one date picker. Position 0 holds the transaction date on save
                // but is not restored here.
                string[] Date = _benoperation.DateSetting.Split('|');
                if (Date.Count() >= 10)
                {
                    Helper.DateAssign(dtpHoldUpto, Date[1]);
                    Helper.DateAssign(dtpLastPayDt, Date[2]);
                    Helper.DateAssign(dtpTransferDt, Date[3]);
                    Helper.DateAssign(dtpExecDate, Date[4]);
                    Helper.DateAssign(dtpEffLedBalDt, Date[5]);
                    Helper.DateAssign(dtpPOADt, Date[6]);
                    Helper.DateAssign(dtpPledgeDt, Date[7]);
                    Helper.DateAssign(dtpFinDrCr, Date[8]);
                    Helper.DateAssign(dtpPOAEffBal, Date[9]);
                    Helper.DateAssign(dtxtSpandate, Date[10]);
                }
                // The last argument names controls alongside the `DisableCtrl` flag. Of those,
                // `chkAutoHold` and `chkImpDirect` are left out of the enable chain below.
                DisableCtrl(this, _benoperation.DisableCtrl, "brDematStock827", "chkAutoHold,chkFormula,chkMarkPerQty,chkImpDirect");
                // A single chained assignment gives every listed control the same `IsEnabled`
                // value, the inverse of `DisableCtrl`. The beneficiary and branch lists are not
                // part of the chain.
                ccboFirm.IsEnabled = txtReason.IsEnabled = chkInclMarBal.IsEnabled = chkDisLedBal.IsEnabled =
                    chkInSpanMrg.IsEnabled = chkExclSpanTimes.IsEnabled = chkIgnSqOff.IsEnabled = chkisin.IsEnabled =
                    chkInclColl.IsEnabled = chkStkHoldDrFin.IsEnabled = chkClBal.IsEnabled = chkInclFOBal.IsEnabled =
                    chkIgMutual.IsEnabled = chkAddPurchasehaircut.IsEnabled = chkIgPurSale.IsEnabled = chkProcReqQty.IsEnabled =
                    chkZoomDrFormula.IsEnabled = chkProdFormula.IsEnabled = chkIgStkValFac.IsEnabled = chkPOAEffBal.IsEnabled =
                    chkHighValFirst.IsEnabled = chkTrnModeClr.IsEnabled = txtIgAmt.IsEnabled = cboStatus.IsEnabled =
                    txtStkHoldLedDr.IsEnabled = txtHairCut.IsEnabled = chkShortAcc.IsEnabled = dtpHoldUpto.IsEnabled =
                    dtpLastPayDt.IsEnabled = dtpTransferDt.IsEnabled = dtpExecDate.IsEnabled = dtpEffLedBalDt.IsEnabled =
                    dtpPOADt.IsEnabled = dtpPledgeDt.IsEnabled = dtpFinDrCr.IsEnabled = dtpPOAEffBal.IsEnabled =
                    dtxtSpandate.IsEnabled = !_benoperation.DisableCtrl;
            }
        }
        /// <summary>
        /// Returns true only when the user confirms and the upload has been started. The save
        /// finishes later in the upload and service callbacks. A false result means the user
        /// declined, or a number failed to parse.
        /// </summary>
        private bool CommandSaveSetting()
        {
            ErrorWindow.Result _result;
            // Yes saves. The Cancel branch removes the stored default layout for this screen. Any
            // other answer returns false with nothing changed.
            _result = MessageHelper.Show("Do you want to Save ?", "", MsgBoxBtnType.YesNo, "");
            if (_result == ErrorWindow.Result.Yes)
            {
                // `IsLoading` stays true until the upload reports the "Uploaded" state. The
                // number-parse failure below resets it itself.
                IsLoading = true;
                // Only ticked items are stored. `AssignSetting` later restores them by key, so
                // unticked bound items keep whatever `NSelect` they already have.
                _benoperation.TCBENSELECTION = ((List<GetBenMaster>)leBenDp.ItemsSource).Where(obj => obj.NSelect).ToList();
                _benoperation.TCBRANCHHOLDSELC = ((List<GetBranchMaster>)leBrHold.ItemsSource).Where(obj => obj.NSelect).ToList();
                _benoperation.TCFIRMNO = ((List<GetFirmMaster>)ccboFirm.ItemsSource).Where(obj => obj.NSelect).ToList();

                _benoperation.TCREASONFORTRANS = txtReason.Text;
                _benoperation.TCINCLMARBAL = chkInclMarBal.IsChecked == true;
                _benoperation.AUTOHOLDSHAREINBEN = chkAutoHold.IsChecked == true;
                _benoperation.TCDISLEDBAL = chkDisLedBal.IsChecked == true;
                _benoperation.TCINSPANMRG = chkInSpanMrg.IsChecked == true;
                _benoperation.TCEXCLSPANTIMES = chkExclSpanTimes.IsChecked == true;
                _benoperation.TCIGNSQOFF = chkIgnSqOff.IsChecked == true;
                _benoperation.TCISIN = chkisin.IsChecked == true;
                _benoperation.TCIMPDIRECT = chkImpDirect.IsChecked == true;
                _benoperation.TCINCLCOLL = chkInclColl.IsChecked == true;
                _benoperation.TCSTKHOLDDRFIN = chkStkHoldDrFin.IsChecked == true;
                _benoperation.TCCLBAL = chkClBal.IsChecked == true;
                _benoperation.TCINCLFOBAL = chkInclFOBal.IsChecked == true;
                _benoperation.TCIGMUTUAL = chkIgMutual.IsChecked == true;
                _benoperation.TCADDPURCHASEHAIRCUT = chkAddPurchasehaircut.IsChecked == true;
                _benoperation.TCIGPURSALE = chkIgPurSale.IsChecked == true;
                _benoperation.TCPROCREQQTY = chkProcReqQty.IsChecked == true;
                _benoperation.TCPRODFORMULA = chkProdFormula.IsChecked == true;
                _benoperation.TCIGSTKVALFAC = chkIgStkValFac.IsChecked == true;
                _benoperation.TCPOAEFFBAL = chkPOAEffBal.IsChecked == true;
                _benoperation.TCHIGHVALFIRST = chkHighValFirst.IsChecked == true;
                _benoperation.TCTRNMODECLR = chkTrnModeClr.IsChecked == true;

                _benoperation.TCINCLMARBAL = chkInclMarBal.IsChecked == true;
                _benoperation.AUTOHOLDSHAREINBEN = chkAutoHold.IsChecked == true;
                _benoperation.TCDISLEDBAL = chkDisLedBal.IsChecked == true;
                _benoperation.TCINSPANMRG = chkInSpanMrg.IsChecked == true;
                _benoperation.TCEXCLSPANTIMES = chkExclSpanTimes.IsChecked == true;
                _benoperation.TCIGNSQOFF = chkIgnSqOff.IsChecked == true;
                _benoperation.TCISIN = chkisin.IsChecked == true;
                _benoperation.TCIMPDIRECT = chkImpDirect.IsChecked == true;
                _benoperation.TCINCLCOLL = chkInclColl.IsChecked == true;
                _benoperation.TCSTKHOLDDRFIN = chkStkHoldDrFin.IsChecked == true;
                _benoperation.TCCLBAL = chkClBal.IsChecked == true;
                _benoperation.TCINCLFOBAL = chkInclFOBal.IsChecked == true;
                _benoperation.TCIGMUTUAL = chkIgMutual.IsChecked == true;
                _benoperation.TCADDPURCHASEHAIRCUT = chkAddPurchasehaircut.IsChecked == true;
                _benoperation.TCIGPURSALE = chkIgPurSale.IsChecked == true;
                _benoperation.TCPROCREQQTY = chkProcReqQty.IsChecked == true;
                _benoperation.TCZOOMDRFORMULA = chkZoomDrFormula.IsChecked == true;
                _benoperation.TCPRODFORMULA = chkProdFormula.IsChecked == true;
                _benoperation.TCIGSTKVALFAC = chkIgStkValFac.IsChecked == true;
                _benoperation.TCPOAEFFBAL = chkPOAEffBal.IsChecked == true;
                _benoperation.TCHIGHVALFIRST = chkHighValFirst.IsChecked == true;
                _benoperation.TCTRNMODECLR = chkTrnModeClr.IsChecked == true;
                _benoperation.tcstatus = cboStatus.Text;
                // Going through double accepts decimal input such as "12.5". Convert.ToInt32 then
                // rounds half to even, so 2.5 becomes 2 and 3.5 becomes 4. Text that is empty or
                // not numeric throws a FormatException, which the catch below reports.
                try
                {
                    _benoperation.tnignoreamt = Convert.ToInt32(Convert.ToDouble(txtIgAmt.Text));
                    // Unlike the other two values, this one is kept as a double, so its fractional
                    // part survives.
                    _benoperation.tnStkHoldLedDr = Convert.ToDouble(txtStkHoldLedDr.Text);
                    _benoperation.tnHairCut = Convert.ToInt32(Convert.ToDouble(txtHairCut.Text));
                }
                catch (FormatException)
                {
                    IsLoading = false;
                    MessageHelper.Show("Please enter a valid number.", "Layout Window");
                    return false;
                }
                _benoperation.tnShortAcc = chkShortAcc.IsChecked == true;

                // Eleven dates are joined with '|' in a fixed order: transaction date first, then
                // the ten pickers that `AssignSetting` reads from positions 1 to 10. Reordering
                // the arguments here would shift every restored date.
                _benoperation.DateSetting = string.Format("{0}|{1}|{2}|{3}|{4}|{5}|{6}|{7}|{8}|{9}|{10}", Helper.DateFormat(dtpTranDate),
                    Helper.DateFormat(dtpHoldUpto), Helper.DateFormat(dtpLastPayDt), Helper.DateFormat(dtpTransferDt), Helper.DateFormat(dtpExecDate),
                    Helper.DateFormat(dtpEffLedBalDt), Helper.DateFormat(dtpPOADt), Helper.DateFormat(dtpPledgeDt), Helper.DateFormat(dtpFinDrCr),
                    Helper.DateFormat(dtpPOAEffBal), Helper.DateFormat(dtxtSpandate));
                // The envelope carries the serialized settings as `LayoutStream`. The envelope
                // itself is then serialized again and compressed before upload.
                LayoutSC _LayoutSC = new LayoutSC();
                _LayoutSC.cSoftwaretype = "AS";
                _LayoutSC.gcUserName = (Application.Current as App).gcUserid;
                _LayoutSC.NReportCode = 1;
                // The same layout name is used by the delete call in the Cancel branch, so saving
                // and deleting target one stored layout per option.
                _LayoutSC.LayoutName = lcOption == "brDematStock2890" ? "brDematStock2890" : "BenToClient";
                _LayoutSC.Status = "S";
                _LayoutSC.LayoutStream = ServerSerialization.Client.Serialize(_benoperation);
                Byte[] Array = ServerSerialization.Client.Serialize(_LayoutSC);
                byte[] zipFileBytes = DeCompressor.GetCompressedByteArray(Array);
                Random rnd = new Random();
                // The file name is a random number from 1 to 999999 followed by the UTC time of
                // day with ':' and '.' removed. For example, 4821 at 13:05:22.1234567 gives
                // "48211305221234567.txt".
                string gcFileName = string.Format("{0}{1}", rnd.Next(1, 1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";
                objUploader = new Uploader(gcFileName, zipFileBytes);
                objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted_1);
                // The upload runs asynchronously. `true` is returned before it completes, and the
                // result reaches the user only through the event handlers attached above.
                objUploader.StartUpload();
                
                return true;
            }
            else if (_result == ErrorWindow.Result.Cancel)
            {
                new CommonAsyncMethods().DeleteeDefSetting(lcOption == "brDematStock2890" ? "brDematStock2890" : "BenToClient");
                return false;

            }


            return false;
        }
        /// <summary>
        /// Acts only when the upload state's text is "Uploaded". It then passes the uploaded file's
        /// name to the report service, which saves the layout from that file.
        /// </summary>
        void objUploader_FileUploadCompleted_1(object sender, UploadItemEventArgs e)
        {
            if (Convert.ToString(e.ItemInfo.State) == "Uploaded")
            {
                IsLoading = false;
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                // A new proxy is created for each save. The handler attached here is detached in
                // `_MISReportProxy_SaveLayoutGridCompleted` once the reply arrives.
                _MISReportProxy = ServiceFactory.CreateMISReportsClient();
                _MISReportProxy.SaveLayoutGridCompleted += new EventHandler<SaveLayoutGridCompletedEventArgs>(_MISReportProxy_SaveLayoutGridCompleted);
                _MISReportProxy.SaveLayoutGridAsync(Convert.ToString(e.ItemInfo.Name), null);
            }
        }
        /// <summary>
        /// Shows the server's result text, but only when `DeCompressor.ErrorHandle` returns true
        /// for the call's `Error`.
        /// </summary>
        void _MISReportProxy_SaveLayoutGridCompleted(object sender, SaveLayoutGridCompletedEventArgs e)
        {
            _MISReportProxy.SaveLayoutGridCompleted -= new EventHandler<SaveLayoutGridCompletedEventArgs>(_MISReportProxy_SaveLayoutGridCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                MessageHelper.Show(e.Result, "Layout Window");
            }
        }
    }
}
