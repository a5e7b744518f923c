/*
 * Drives the payment-determination screen's events: fetching pay-in dates, loading and
 * recalculating margin-funding rows, checking inputs, and opening the DP-charges and JV-import
 * tabs. Most server calls are async service-client calls, and their completed handlers fill grids
 * and editors. Several checkboxes are captured into fields from their Loaded handlers, and the
 * enable/disable logic depends on those fields. The user-chosen selection criteria text decides
 * whether demat-charge settings are collected, whether an RTGS cheque number is fetched, and
 * whether the Pre Adhoc DP-charges tab is opened after loading.
 */
using TalteTra;
using AppControls;
using FenraTo.DayToDay.HoldingTransactionCharges;
using FenraTo.DayToDayProxy;
using FenraTo.Import;
using FenraTo.QuanevoData;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Windows;
using System.Windows.Input;
using System.Xml.Linq;
using Model;
using FenraTo.ServiceReference1;
using System.Reflection;
using LD;
using System.Linq;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors.Validation.Native;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using System.Windows.Controls;
using System.Data;
using DevExpress.Data.Linq;

namespace FenraTo.DayToDay.CBPayment
{
    public partial class PaymentDetermination : BaseControl
    {
        /// <summary>
        /// To Get The Dates;
        /// </summary>
        public void FillDates()
        {
            // Each call creates a fresh client in loSvc1, subscribes the completed handler and
            // asks for the dates that belong to the current transaction date.
            try
            {
                loSvc1 = ServiceFactory.CreateService1Client();
                loSvc1.GetDateCompleted += new EventHandler<GetDateCompletedEventArgs>(loSvc1_GetDateCompleted);
                loSvc1.GetDateAsync(dtxtTransactiondate.DateTime);
            }
            catch (Exception ex)
            {
                // Only creating the client or starting the call can fail here, so the grid's
                // loading panel is hidden and the screen is re-enabled before logging.
                grdRelRiskFact.ShowLoadingPanel = false;
                EnableDisable(true);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        void loSvc1_GetDateCompleted(object sender, GetDateCompletedEventArgs e)
        {
            try
            {
                // Both dates arrive as en-GB "dd/MM/yyyy" strings, for example "05/03/2024"
                // meaning 5 March, and a blank string leaves its editor unchanged.
                if (e.Error == null && e.Result != null)
                {
                    if (!string.IsNullOrWhiteSpace(e.Result))
                        if (dtxtCashPayindate != null)
                            dtxtCashPayindate.DateTime = DateTime.ParseExact(e.Result, "dd/MM/yyyy", new CultureInfo("en-GB"));
                    // If the cash date fails to parse, the catch below logs it and the F&O date is
                    // not set either.
                    if (!string.IsNullOrWhiteSpace(e.FOPayindate))
                        if (dtxtFOPayindate != null)
                            dtxtFOPayindate.DateTime = DateTime.ParseExact(e.FOPayindate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #region EnableOnAccured

        /// <summary>
        /// Enables or disables every accrued-interest sub-option together; nchkDelayPay is
        /// null-checked because it is assigned only when its own Loaded handler runs.
        /// </summary>
        private void EnableOnAccured(bool isTrue)
        {
            nchkCrBalInt.IsEnabled = isTrue;
            nchkSetOffCash.IsEnabled = isTrue;

            if (nchkDelayPay != null)
                nchkDelayPay.IsEnabled = isTrue;
            ntxtIntAbove.IsEnabled = isTrue;
            nchkExclFO.IsEnabled = isTrue;
            nchkSetoffBal.IsEnabled = isTrue;
            dtxtStartDate.IsEnabled = isTrue;
            dtxtEndDate.IsEnabled = isTrue;
        }

        #endregion EnableOnAccured

        void objService_PaytoreleasenormalCompleted(object sender, PaytoreleasenormalCompletedEventArgs e)
        {
            // The handler detaches itself first, so later re-subscription on the same objService
            // client does not run it twice for one reply.
            objService.PaytoreleasenormalCompleted -= new EventHandler<PaytoreleasenormalCompletedEventArgs>(objService_PaytoreleasenormalCompleted);
            try
            {
                IsLoading = false;
                myFlipper.StopTimer();
                List<ListContainer> se = null;
                // The reply is a compressed list of containers: entry 0 holds the fund-transfer
                // bank rows and entry 1 holds the margin-funding rows.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out se))
                {
                    grdFundTrans.ItemsSource = DeCompressor.Execute<List<PayDetFundTransBankSel>>(se[0].ListItem);

                    #region GetData

                    // If this list is null or empty, grdRelRiskFact keeps whatever source it had
                    // before.
                    List<MarginFunding> _lst = DeCompressor.Execute<List<MarginFunding>>(se[1].ListItem);
                    if (_lst != null && _lst.Count > 0)
                    {
                        // Only rows with a positive requested amount get an approved amount
                        // computed and shown in grdRelRiskFact.
                        List<MarginFunding> Lst_CRAmt = _lst.Where(obj => obj.NAMTREQUEST > 0).ToList();
                        Lst_CRAmt.ForEach(obj =>
                        {
                            // Taxable path: tax is the ad hoc charge times the user's NTAXRATE
                            // when CTAXCODE is "NA", otherwise times 14, divided by 100. Example
                            // with rate 18: charges 1000 give tax 180, so approved is 1180 when
                            // the request is at least 1180, else 0.
                            if (objUTGENPRODCUST.CPARAMETER13 < 6 && obj.lTaxable == true)
                            {
                                obj.NSERVICETAX = obj.NADHOCCHARGES * ((user.CTAXCODE == "NA") ? Convert.ToDouble(user.NTAXRATE) : 14) / 100.00;
                                obj.NCRAPPROVED = obj.NADHOCCHARGES + Math.Round(obj.NSERVICETAX, 2) <= obj.NAMTREQUEST ? obj.NADHOCCHARGES + Math.Round(obj.NSERVICETAX, 2) : 0;
                            }
                            else
                            {
                                // Non-tax path: approved starts as the ad hoc charge when it fits
                                // within the request, else 0. Example: charges 500, request 800,
                                // credit balance 300 gives 500 here.
                                obj.NCRAPPROVED = obj.NADHOCCHARGES <= obj.NAMTREQUEST ? obj.NADHOCCHARGES : 0;
                                // With this parameter text, a positive credit balance replaces the
                                // approved amount outright, even when it is larger.
                                if (GetParameterValue("CPARAMETER18") == "Transfer Limit - Equal to Credit Balance")
                                {
                                    if (obj.NCRBAL > 0)
                                    {
                                        obj.NCRAPPROVED = obj.NCRBAL;
                                    }
                                    else
                                    {
                                        obj.NCRAPPROVED = obj.NCRAPPROVED;
                                    }
                                }
                                else
                                {
                                    // Under any other parameter value, approved is capped at the
                                    // credit balance: in the example above, 500 becomes 300.
                                    if (obj.NCRAPPROVED > obj.NCRBAL)
                                    {
                                        obj.NCRAPPROVED = obj.NCRBAL;
                                    }
                                }

                            }
                        });
                        grdRelRiskFact.ItemsSource = Lst_CRAmt;
                    }

                    // Approved amount and transfer mode become editable unless the license value
                    // equals this string.
                    if (app.lcLicVal != "CSL-000001")
                    {
                        grdRelRiskFact.Columns["NCRAPPROVED"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    }
                    // Approved amounts are edited through a numeric mask with grouping separators
                    // and two decimals.
                    TextEditSettings r_objusernumeric = new TextEditSettings()
                    {
                        MaskType = DevExpress.Xpf.Editors.MaskType.Numeric,
                        Mask = "#,##,##,##,##0.00;",
                        DisplayFormat = "n"
                    };
                    grdRelRiskFact.Columns["NCRAPPROVED"].EditSettings = r_objusernumeric;

                    // The transfer-mode dropdown offers six fixed modes, and each mode string
                    // serves as both the display text and the stored value.
                    List<MarginFunding> lstTransferMode = new List<MarginFunding>();
                    lstTransferMode.Add(new MarginFunding() { CMODEOFTRANSFER = "PGP" });
                    lstTransferMode.Add(new MarginFunding() { CMODEOFTRANSFER = "Cheque" });
                    lstTransferMode.Add(new MarginFunding() { CMODEOFTRANSFER = "Transfer" });
                    lstTransferMode.Add(new MarginFunding() { CMODEOFTRANSFER = "DD" });
                    lstTransferMode.Add(new MarginFunding() { CMODEOFTRANSFER = "RTGS" });
                    lstTransferMode.Add(new MarginFunding() { CMODEOFTRANSFER = "NEFT" });

                    ComboBoxEditSettings settings = new ComboBoxEditSettings();
                    settings.DisplayMember = "CMODEOFTRANSFER";
                    settings.ValueMember = "CMODEOFTRANSFER";
                    settings.ItemsSource = lstTransferMode;
                    settings.AutoComplete = true;
                    settings.ImmediatePopup = true;

                    if (app.lcLicVal != "CSL-000001")
                    {
                        grdRelRiskFact.Columns["CMODEOFTRANSFER"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    }
                    grdRelRiskFact.Columns["CMODEOFTRANSFER"].EditSettings = settings;

                    navCrud.EnableButton(AppControls.ButtonType.Slipdetails, true);
                    navCrud.EnableButton(AppControls.ButtonType.FundTrans, true);
                    // grdMarginFund gets the full unfiltered list, including rows whose request is
                    // not positive.
                    grdMarginFund.ItemsSource = _lst;

                    #endregion

                    #region Navigation code
                    // The DP-charges tab is opened only when the criteria text contains "Pre Adhoc
                    // Logic" and either the license value matches or Helper.MyCondition() returns
                    // true.
                    if ((app.lcLicVal == "SSL-000001"|| Helper.MyCondition()) && cboSelectionCriteria.Text.Contains("Pre Adhoc Logic"))
                    {
                        int tnCrstransalso = cboSelectionCriteria.Text.Contains("Pre Adhoc Logic") ? 1 : 0;
                        // A row qualifies only when its ad hoc charge is positive, its charge plus
                        // approved amount is positive, and its approved amount without ad hoc is
                        // positive.
                        List<MarginFunding> lst_nonzero = _lst.Where(x => x.NADHOCCHARGES > 0 && ((x.NADHOCCHARGES + x.NCRAPPROVED) > 0) && x.NCRAPPROVEDWITHOUTADHOC > 0).ToList();
                        if (lst_nonzero == null || lst_nonzero.Count == 0)
                        {
                            MessageHelper.Show("Details does not exist on Pre Adhoc Logic");
                            // Returning here keeps the grids and buttons that were already set
                            // above and skips only the tab.
                            return;
                        }
                        DpChargesZoom = new HoldingTra2476("DpChargesZoom", null,null, lst_nonzero, tnCrstransalso);
                        // The DP-charges view takes its entry date from the voucher date, and its
                        // importJV event leads to the JV import tab below.
                        DpChargesZoom.dtEntryDt.DateTime = dtxtVouchDt.DateTime;
                        DpChargesZoom.importJV += DpChargesZoom_importJV;
                        // When a DP Charges tab is already open, every tab except "Payment
                        // Determination" is removed, so only one set of child tabs exists at a
                        // time.
                        if (ContainsTab("DP Charges"))
                        {
                            var lstDPC = TabControl.Items.Cast<DXTabItem>().Where(x => !x.Header.Equals("Payment Determination"));
                            foreach (var lstDPCItem in lstDPC.ToList())
                                TabControl.Items.Remove(lstDPCItem);
                        }
                        AddTabItem(DpChargesZoom, "DP Charges");
                    }

                    #endregion
                }
            }
            catch (Exception ex)
            {
                // Clears the loading state and stops the timer again before logging, so a failure
                // part-way through does not leave the screen busy.
                IsLoading = false;
                myFlipper.StopTimer();
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #region Navigation code for payment import option
        /// <summary>
        /// Raised by the DP-charges view once its JV output is ready; the sender has to be that
        /// HoldingTra2476 view, because the cast reads its JvOutFile.
        /// </summary>
        void DpChargesZoom_importJV(object sender, System.EventArgs e)
        {
            clsZipFile fileData = ((DayToDay.HoldingTransactionCharges.HoldingTra2476)sender).JvOutFile;
            // The import tab opens only when the output has a non-blank name and a stream;
            // otherwise nothing happens.
            if (!string.IsNullOrWhiteSpace(fileData.ZipName) && fileData.ZipStream != null)
            {
                pymentImport = new PaymentImport(fileData.ZipStream, "ImportUtil742", true, (byte[])null, "DpChargesZoom", fileData.ZipName);
                AddTabItem(pymentImport, "JV Import-DP Charges");
            }
        }
        #endregion
        void loSvc1_LD_DatatableCompleted(object sender, LD_DatatableCompletedEventArgs e)
        {
            // Detaches itself like the other completed handlers, so each request gets exactly one
            // response.
            loSvc1.LD_DatatableCompleted -= new EventHandler<LD_DatatableCompletedEventArgs>(loSvc1_LD_DatatableCompleted);
            try
            {
                // Only an error code starting with "99" continues; any other code is shown to the
                // user as it is.
                if (e.p_Error.Substring(0, 2) == "99")
                {
                    if (e.Result != null)
                    {
                        string returnValue = e.Result.ZipName;
                        // A zip name starting with "01~" carries a message rather than data, so it
                        // is shown and nothing is unzipped.
                        if (returnValue.Substring(0, 3) == "01~")
                        {
                            MessageHelper.Show(returnValue);
                            return;
                        }
                        clsZipFile zipFile = new clsZipFile();
                        zipFile.ZipName = e.Result.ZipName;
                        zipFile.ZipStream = e.Result.ZipStream;
                        List<tblld> lstFund = null;
                        // The unzipped payload is XML whose Ldtbl elements each carry STR1 and
                        // STR2 children.
                        lstFund = (from xmldata in XDocument.Load(DeCompressor.UnZipFile(zipFile)).Root.Descendants("Ldtbl")
                                   select new tblld
                                   {
                                       Str1 = xmldata.Element("STR1").Value == null ? " " : xmldata.Element("STR1").Value,
                                       Str2 = xmldata.Element("STR2").Value == null ? " " : xmldata.Element("STR2").Value,
                                   }
                                   ).ToList();
                        // Only the first row is used: STR2 goes to the cash pay-in date and STR1
                        // to the F&O pay-in date.
                        dtxtCashPayindate.Text = lstFund[0].Str2;
                        dtxtFOPayindate.Text = lstFund[0].Str1;
                    }
                }
                else
                {
                    MessageHelper.Show(e.p_Error);
                    return;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Pressing Space opens the purpose lookup's popup; the exchange and firm-number editors
        /// below do the same.
        /// </summary>
        private void lePurpose_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                lePurpose.ShowPopup();
            }
        }

        private void cboSelectionCriteria_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // For demat charges, the settings dialog is shown; its OK handler copies the dialog's
            // values into the tn/td/tc fields.
            if (cboSelectionCriteria.Text.Contains("Demat Charges"))
            {
                sDelayedPayCharges.OkClickRaised += sDelayedPayCharges_OkClickRaised;
                dxFinZoom.Show();
            }
            else if (cboSelectionCriteria.Text.Contains("Generate Cheque No for RTGS"))
            {
                // For RTGS, the last cheque number is fetched and written into the first row of
                // leBankNEFT's list; this needs that list to have at least one row.
                objService = ServiceFactory.CreateDayToDayClient();
                objService.getRTGSLastCheqNoCompleted += (src, e1) => {
                    if (DeCompressor.ErrorHandle(e1.Error) && !string.IsNullOrWhiteSpace(e1.Result))
                    {
                        List<DefaultBankDetails> lstSeries = leBankNEFT.ItemsSource as List<DefaultBankDetails>;
                        lstSeries[0].chequeno = Convert.ToDouble(e1.Result);
                        // The list is assigned back to ItemsSource so the editor shows the updated
                        // cheque number.
                        leBankNEFT.ItemsSource = lstSeries;
                    }
                };
                objService.getRTGSLastCheqNoAsync();
            }
        }

        /// <summary>
        /// Stamps the selected series code on every bank-detail row, then asks the service for the
        /// last cheque number with that series.
        /// </summary>
        private void leSeries_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            List<DefaultBankDetails> lstDefDet;
            lstDefDet = leBank.ItemsSource as List<DefaultBankDetails>;
            if (lstDefDet != null)
            {
                if (leSeries.EditValue != null)
                {
                    lstDefDet.ForEach(x => x.SERIESCODE = leSeries.EditValue.ToString());
                    objService = ServiceFactory.CreateDayToDayClient();
                    objService.getPayDetLastChqNoCompleted += new EventHandler<getPayDetLastChqNoCompletedEventArgs>(objService_getPayDetLastChqNoCompleted);
                    objService.getPayDetLastChqNoAsync(lstDefDet);
                    IsLoading = true;
                }
            }
        }

        /// <summary>
        /// Replaces the bank list with the rows the service returns, which carry the last cheque
        /// numbers; on error the old list stays.
        /// </summary>
        void objService_getPayDetLastChqNoCompleted(object sender, getPayDetLastChqNoCompletedEventArgs e)
        {
            IsLoading = false;
            List<DefaultBankDetails> lstBankList = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<DefaultBankDetails>>(e.Result, out lstBankList))
            {
                leBank.ItemsSource = lstBankList;
            }
        }

        /// <summary>
        /// Valid range is 1 to 30; a value outside it resets to 1 and shows a message. The three
        /// handlers below use the same range with defaults 3, 2 and 4.
        /// </summary>
        private void nspnClTypeforComp_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (Convert.ToInt16(nspnClTypeforComp.Text) < 1)
            {
                nspnClTypeforComp.EditValue = 1;
                e.Handled = true;
                AppControls.MessageHelper.Show("Client Type for Company can not be Less than 1", "Message Box", nspnClTypeforComp);
            }
            else
                if (Convert.ToInt16(nspnClTypeforComp.Text) > 30)
                {
                    nspnClTypeforComp.EditValue = 1;
                    e.Handled = true;
                    AppControls.MessageHelper.Show("Client Type for Company can not be greater than 30", "Message Box", nspnClTypeforComp);
                }

        }

        private void nspnBDRCode_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {

            if (Convert.ToInt16(nspnBDRCode.Text) < 1)
            {
                nspnBDRCode.EditValue = 3;
                e.Handled = true;
                AppControls.MessageHelper.Show("BDR Code can not be Less than 1", "Message Box", nspnBDRCode);
            }
            else
                if (Convert.ToInt16(nspnBDRCode.Text) > 30)
                {
                    nspnBDRCode.EditValue = 3;
                    e.Handled = true;
                    AppControls.MessageHelper.Show("BDR Code can not be greater than 30", "Message Box", nspnBDRCode);
                }

        }

        private void nspnProdTypeforComp_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (Convert.ToInt16(nspnProdTypeforComp.Text) < 1)
            {
                nspnProdTypeforComp.EditValue = 2;
                e.Handled = true;
                AppControls.MessageHelper.Show("Product Type of Company Name can not be Less than 1", "Message Box", nspnProdTypeforComp);
            }
            else
                if (Convert.ToInt16(nspnProdTypeforComp.Text) > 30)
                {
                    nspnProdTypeforComp.EditValue = 2;
                    e.Handled = true;
                    AppControls.MessageHelper.Show("Product Type of Company Name can not be greater than 30", "Message Box", nspnProdTypeforComp);
                }
        }

        private void nspnClientCategory_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (Convert.ToInt16(nspnClientCategory.Text) < 1)
            {
                nspnClientCategory.EditValue = 4;
                e.Handled = true;
                AppControls.MessageHelper.Show("Client Category can not be Less than 1", "Message Box", nspnClientCategory);
            }
            else
                if (Convert.ToInt16(nspnClientCategory.Text) > 30)
                {
                    nspnClientCategory.EditValue = 4;
                    e.Handled = true;
                    AppControls.MessageHelper.Show("Client Category can not be greater than 30", "Message Box", nspnClientCategory);
                }
        }

        /// <summary>
        /// Checking accrued interest enables its sub-options, and unchecking disables them; the
        /// unchecked handler also clears the delayed-payment box.
        /// </summary>
        private void nchkAccruedInterest_Checked(object sender, RoutedEventArgs e)
        {
            nchkCrBalInt.IsEnabled = true;
            nchkSetOffCash.IsEnabled = true;
            nchkDelayPay.IsEnabled = true;
            ntxtIntAbove.IsEnabled = true;
            nchkExclFO.IsEnabled = true;
            nchkSetoffBal.IsEnabled = true;
            dtxtStartDate.IsEnabled = true;
            dtxtEndDate.IsEnabled = true;
        }

        private void nchkAccruedInterest_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkCrBalInt.IsEnabled = false;
            nchkSetOffCash.IsEnabled = false;
            nchkDelayPay.IsEnabled = false;
            nchkDelayPay.IsChecked = false;
            ntxtIntAbove.IsEnabled = false;
            nchkExclFO.IsEnabled = false;
            nchkSetoffBal.IsEnabled = false;
            dtxtStartDate.IsEnabled = false;
            dtxtEndDate.IsEnabled = false;
        }

        /// <summary>
        /// Copies the demat-charge dialog's dates and numeric charges into fields; each Y/N combo's
        /// Str1 becomes 1 for "Y" and 0 for anything else.
        /// </summary>
        private void sDelayedPayCharges_OkClickRaised(object src, EventArgs dpchg)
        {
            tdDpStartdate = sDelayedPayCharges.dtStartDt.DateTime;
            tdDpenddate = sDelayedPayCharges.dtToDate.DateTime;
            tdMarketdate = sDelayedPayCharges.dtMktRateDt.DateTime;
            tnBentopoolcharge = Convert.ToDouble(sDelayedPayCharges.txtBenToPool.Text);
            tnIntercharge = Convert.ToDouble(sDelayedPayCharges.txtInterSettle.Text);
            tnOffmarket = Convert.ToDouble(sDelayedPayCharges.txtOffmarket.Text);
            tnInpercentage = ((Model.tblld)sDelayedPayCharges.cboValutaion.SelectedItem).Str1 == "Y" ? 1 : 0;
            tnBothside = ((Model.tblld)sDelayedPayCharges.cboBothSide.SelectedItem).Str1 == "Y" ? 1 : 0;
            tnPerscriponlyonce = ((Model.tblld)sDelayedPayCharges.cbopScripOnce.SelectedItem).Str1 == "Y" ? 1 : 0;
            tnExcludepoa = ((Model.tblld)sDelayedPayCharges.cbopExcludePOA.SelectedItem).Str1 == "Y" ? 1 : 0;
            // The temporary-settlement filter comes straight from the dialog, and the dialog is
            // hidden only after all values are read.
            tcDematfilter = sDelayedPayCharges.tcTempSettlement;
            dxFinZoom.Hide();
        }

        /// <summary>
        /// Dates are re-fetched only when the edited date differs from tdTransactiondate by at
        /// least one whole day; TimeSpan.Days truncates, so a 23-hour gap gives 0 and no fetch.
        /// </summary>
        private void dtxtTransactiondate_LostFocus(object sender, RoutedEventArgs e)
        {
            if (!(dtxtTransactiondate.EditValue is DateTime)) return;
            int difdate = (tdTransactiondate - (DateTime)dtxtTransactiondate.EditValue).Days;
            if (difdate != 0) FillDates();
        }

        private void ccboExchange_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ccboExchange.ShowPopup();
            }
        }
        private void ccboFirmnumber_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ccboFirmnumber.ShowPopup();
            }
        }
        /// <summary>
        /// Both display texts go through Helper.year4Dig and must then parse as "dd/MM/yyyy",
        /// before the checks that run only on lost focus.
        /// </summary>
        private void dtxtCashPayindate_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            DateTime tdtraDt = DateTime.ParseExact(Helper.year4Dig(dtxtTransactiondate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime tdpayDt = DateTime.ParseExact(Helper.year4Dig(dtxtCashPayindate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

            if (e.UpdateSource == UpdateEditorSource.LostFocus)
            {
                // The pay-in date must be at least two days after the transaction date. Example:
                // transaction 10/03 and pay-in 11/03 gives 1 day, which passes the first check and
                // fails the T+2 check.
                if (!((tdpayDt - tdtraDt).Days > 0))
                {
                    AppControls.MessageHelper.Show("Cash Pay-in Date can not be less than or equal to Transaction Date");
                    return;
                }

                if (!((tdpayDt - tdtraDt).Days > 1))
                {
                    AppControls.MessageHelper.Show("Cash Pay-in Date should be in T+2 Format");
                    return;
                }
            }
        }

        /// <summary>
        /// Checking "entire firm" disables the firm-number selector, and unchecking enables it
        /// again; both read the nchkEntireFirm field set when the box loads.
        /// </summary>
        private void nchkEntireFirmnumber_Checked(object sender, RoutedEventArgs e)
        {
            if (nchkEntireFirm.IsChecked == true)
            {
                ccboFirmnumber.IsEnabled = false;
            }
        }

        private void nchkEntireFirmnumber_Unchecked(object sender, RoutedEventArgs e)
        {
            if (nchkEntireFirm.IsChecked == false)
            {
                ccboFirmnumber.IsEnabled = true;
            }
        }

        /// <summary>
        /// Stores the checkbox in nchkAccrInt, defaults it to checked, and detaches itself, so a
        /// later Loaded (WPF can raise it again when the control reappears) does not reset the
        /// user's choice.
        /// </summary>
        private void nchkAccruedInterest_Loaded(object sender, RoutedEventArgs e)
        {
            nchkAccrInt = sender as CheckEdit;
            nchkAccrInt.IsChecked = true;
            nchkAccrInt.Loaded -= new RoutedEventHandler(nchkAccruedInterest_Loaded);
        }

        /// <summary>
        /// Reads the nchkAccrInt field captured on Loaded and switches all accrued-interest
        /// sub-options to match.
        /// </summary>
        private void nchkAccruedInterest_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (nchkAccrInt.IsChecked == true)
                EnableOnAccured(true);
            else
                EnableOnAccured(false);
        }

        /// <summary>
        /// Stores the delayed-payment checkbox in nchkDelayPay and defaults it to checked;
        /// detaching the handler keeps that default to the first load only.
        /// </summary>
        private void nchkDelayPayChrg_Loaded(object sender, RoutedEventArgs e)
        {
            nchkDelayPay = sender as CheckEdit;
            nchkDelayPay.IsChecked = true;
            nchkDelayPay.Loaded -= new RoutedEventHandler(nchkDelayPayChrg_Loaded);
        }

        /// <summary>
        /// Stores the entire-firm checkbox in a field; its final state on first load comes from
        /// lbchkentirefirm.
        /// </summary>
        private void nchkEntireFirmnumber_Loaded(object sender, RoutedEventArgs e)
        {
            nchkEntireFirm = sender as CheckEdit;
            nchkEntireFirm.IsChecked = !AppResources.LDDalvezo;
            nchkEntireFirm.Loaded -= new RoutedEventHandler(nchkEntireFirmnumber_Loaded);
            nchkEntireFirm.IsChecked = lbchkentirefirm;
        }
    }
}
