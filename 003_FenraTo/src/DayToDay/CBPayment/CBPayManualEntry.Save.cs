/*
 * Validates and saves manual cash or bank payment vouchers, with the form's state held in shared
 * fields. BuildVoucherNo builds the document number from the selected series and the voucher
 * number. SaveCheck and JVDateCheck test that number and the voucher date against the series type,
 * the company period and a lock date, and report failure through lcErrorOccured. CommandValidate
 * runs those checks, requires equal debit and credit totals and turns the grid rows into the
 * tilde-and-pipe string lcString. CommandSave must run after it, because it sends lcString with a
 * header string and an optional image or PDF to the DayToDay service.
 */
#region Namespaces
using System;
using System.Windows;
using System.Collections.Generic;
using System.Windows.Data;
using AppControls;
using FenraTo.DayToDayProxy;
using System.Collections.ObjectModel;
using System.Reflection;
using Model;
using System.Windows.Controls;
using System.Globalization;
using DevExpress.Xpf.Controls;
using System.Linq;
using System.IO;
using DevExpress.Xpf.PdfViewer;
using DevExpress.Xpf.DocumentViewer;
#endregion

namespace FenraTo.DayToDay.CBPayment
{
    public partial class CBPayManualEntry : BaseControl
    {
        /// <summary>
        /// Builds the document number in txtDoc from a "PY" prefix, the series code padded to five
        /// characters and the voucher number zero-padded to seven. For example, series "AB" with
        /// voucher 42 gives "PYAB   0000042".
        /// </summary>
        private void BuildVoucherNo()
        {
            try
            {
                // When lShowDtls is set, txtDoc keeps its current number and only the button state
                // below may change.
                if (!lShowDtls)
                {
                    //Changing the series code to PY
                    String voucherNo = "PY";
                    // Without a selected series the code part is left out, so the number becomes
                    // "PY" followed by the seven padded digits.
                    if (leSeries.SelectedItem != null) { voucherNo += Convert.ToString((leSeries.SelectedItem as getSeriesmaster).SERIESCODE).Trim().PadRight(5, ' '); }
                    voucherNo += txtvoucher.Text.Trim().PadLeft(7, '0');
                    txtDoc.Text = voucherNo;
                }
                // In add mode every CRUD button except Save is disabled (Clear is always enabled
                // by BtnEnableDissable).
                if (lcMode == "ADD") BtnEnableDissable(false, false, false, false, true);
            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Checks the voucher date against the selected series, the company's start and end dates
        /// and ldLockDate. It reports the result only through lcErrorOccured and a message box, and
        /// it stops at the first failed check.
        /// </summary>
        private void JVDateCheck()
        {
            try
            {
                String lcSeriesType = string.Empty;

                // The displayed date is parsed strictly as day/month/year. Text in any other shape
                // throws, and the catch block below then sets the error flag.
                DateTime loJvDate = DateTime.ParseExact(Helper.year4Dig(dtpVchrDt.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                Int32 lnJVMonth = loJvDate.Month;
                Int32 lnSeriesMonth = 0;
                // With no series selected the method returns before the flag reset below, so
                // lcErrorOccured keeps whatever value it had before.
                if (leSeries.SelectedItem == null) return;
                lcSeriesType = (leSeries.SelectedItem as getSeriesmaster).SERIESTYPE;
                lcErrorOccured = false;

                if (lcSeriesType.Trim() != null)
                {
                    // A monthly series compares only the month number. For example, a voucher
                    // dated 15/03 against series month 4 fails, while any day in March passes.
                    if (lcSeriesType.Trim() == "Monthly")
                    {
                        lnSeriesMonth = Convert.ToInt32((leSeries.SelectedItem as getSeriesmaster).SERIESMONTH);
                        if (lnJVMonth != lnSeriesMonth)
                        {
                            lcErrorOccured = true;

                            MessageHelper.Show("Series not available for the Series Month Selected", "Series Selection", leSeries);
                            return;
                        }
                    }
                    else if (lcSeriesType.Trim() == "Daily")
                    {
                        Object DyObj = (leSeries.SelectedItem as getSeriesmaster).SERIESDATE;
                        // A daily series must carry a date. The stored value is unboxed as a
                        // nullable DateTime and compared in full with the voucher date.
                        DateTime DyDate = (DyObj as DateTime?).Value;
                        if (loJvDate != DyDate)
                        {
                            lcErrorOccured = true;

                            MessageHelper.Show("Series not available for the Series Date Selected", "Series Selection", leSeries);
                            return;
                        }
                    }
                    else if (lcSeriesType.Trim() == "Yearly")
                    {
                    }
                }
                else
                    lcErrorOccured = true;

                //Series Checking Completed
                DateTime loJvDateVar = DateTime.ParseExact(Helper.year4Dig(dtpVchrDt.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                // The company period bounds use the same fixed format, so both CurrentCompany
                // strings must be dd/MM/yyyy.
                DateTime loSetupFromDateVar = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime loSetupToDateVar = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                // A negative day count here means the voucher falls before the period start. A
                // positive count in the next line means it falls after the period end.
                Int32 loSetupFromDate = (loJvDateVar - loSetupFromDateVar).Days;
                Int32 loSetupToDate = (loJvDateVar - loSetupToDateVar).Days;
                // A count of zero or less means the voucher date is on or before the lock date, so
                // dates up to and including ldLockDate are refused.
                Int32 lnDayDiff = (loJvDateVar - ldLockDate).Days;

                if (loSetupFromDate < 0) { lcErrorOccured = true; MessageHelper.Show("Voucher Date can not be Less than Setup Date", "Voucher Date", dtpVchrDt); return; }
                if (loSetupToDate > 0) { lcErrorOccured = true; MessageHelper.Show("Voucher Date can not be Greater than Setup Date", "Voucher Date", dtpVchrDt); return; }

                if (lnDayDiff <= 0)
                {
                    lcErrorOccured = true; MessageHelper.Show("File has been Locked by System Administrator", "Voucher Date", dtpVchrDt);
                }
            }
            catch (Exception loEx)
            {
                // Any exception, including a bad date string, counts as a validation failure.
                lcErrorOccured = true;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Returns true when the voucher should not be saved, after showing the reason. Returns
        /// false when every check passes.
        /// </summary>
        private Boolean SaveCheck()
        {
            try
            {
                if (String.IsNullOrWhiteSpace(txtvoucher.Text))
                {
                    MessageHelper.Show("Voucher Number cannot left empty", "Message", txtvoucher);
                    return true;
                }
                if (!String.IsNullOrWhiteSpace(txtvoucher.Text))
                {
                    // The voucher text is read as a number, so "0" or "-5" is rejected here. The
                    // Convert call throws on text that is not numeric.
                    if(Convert.ToDouble(txtvoucher.Text) <= 0)
                    {
                        MessageHelper.Show("Voucher Number should be Greater than Zero", "Message", txtvoucher);
                        return true;
                    }
                }
                if (String.IsNullOrWhiteSpace(txtDoc.Text))
                {
                    MessageHelper.Show("Voucher Number does not exist", "Message", txtvoucher);
                    return true;
                }
                // The date checks run last and report only through the shared flag, which is read
                // straight after the call.
                JVDateCheck(); if (lcErrorOccured) return true;
                return false;
            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return false;
            }
        }

        /// <summary>
        /// Replaces a null, empty or blank value with a single space, so that field between the
        /// tildes is never empty. For example, a null cheque number becomes " ".
        /// </summary>
        private string MinSpace(string _Value)
        {
            return (string.IsNullOrWhiteSpace(_Value)) ? " " : _Value;
        }

        /// <summary>
        /// Returns true only when lcString holds at least one detail row and the totals balance.
        /// CommandSave depends on lcString, so this must run first.
        /// </summary>
        private Boolean CommandValidate()
        {
            if (string.IsNullOrWhiteSpace(lcMode)) return false;
            lcString = string.Empty;
            // The grid's pending cell edit is committed first, so the rows and totals read below
            // include the value the user is still typing.
            grvwAutoCashBank.CommitEditing();
            // CalcSummary runs before the totals in txtPrchs and txtSale are compared below.
            CalcSummary();
            int lcSno = 1;
            // In edit mode, new rows get serial numbers after the highest existing one, so they do
            // not clash with rows already saved.
            if (lcMode == "EDIT") lcSno = EditRowMaxNo + 1;
            if (SaveCheck()) return false;

            #region Checking the AccountCode
            // The first grid row must have an account name, or there is nothing to save.
            if (!(loBrowse22.Count > 0 && !string.IsNullOrWhiteSpace(loBrowse22[0].AcName)))
            {
                MessageHelper.Show("No Details exist", "Message", true, grAutoCashBank, grAutoCashBank.Columns["AcCode"]);
                return false;
            }
            #endregion

            #region Debit Credit Total check
            // Both totals must be present, greater than zero and exactly equal. For example, debit
            // 1000 and credit 1000 passes, while 1000 and 999.5 goes to the else branch further
            // down.
            if (!String.IsNullOrWhiteSpace(Convert.ToString(txtPrchs.Content)) && Convert.ToDouble(txtPrchs.Content) > 0 &
                !String.IsNullOrWhiteSpace(Convert.ToString(txtSale.Content)) && Convert.ToDouble(txtSale.Content) > 0 &&
                Convert.ToDouble(txtPrchs.Content) == Convert.ToDouble(txtSale.Content))
            {
            #endregion

                String lcDivisionCode = (leBranchMaster.SelectedItem as GetBranchMaster).BRANCHCODE.ToString();
                // Bank and cash account types get an extra contra row for every detail row.
                String lcBankCashFlag = (lcCode == "BANKACCTS" || lcCode == "CASH") ? "Y" : "N";

            for (int i = 0; i <= loBrowse22.Count - 1; i++)
            {
                #region Checking the details grid Data and generate LcString

                // Rows flagged "A" may lack an account code or name. Every other row needs both.
                if (loBrowse22[i].CBGCOLOR != "A" &&(string.IsNullOrWhiteSpace(loBrowse22[i].AcCode) || string.IsNullOrWhiteSpace(loBrowse22[i].AcName)))
                {
                    MessageHelper.Show("Account Code does not exist in the Master", "Message", true, grAutoCashBank, grAutoCashBank.Columns["AcCode"]);
                    lcErrorOccured = true;
                    return false;
                }

                // In edit mode a row whose amounts were both set to zero is flagged "A" and still
                // sent, carrying the "Y" marker in its fourteenth field.
                if (lcMode == "EDIT" && loBrowse22[i].DrAmount == 0 && loBrowse22[i].CrAmount == 0) loBrowse22[i].CBGCOLOR = "A";

                if (loBrowse22[i].DrAmount > 0 || loBrowse22[i].CrAmount > 0 || (lcMode == "EDIT" && loBrowse22[i].CBGCOLOR == "A"))
                {
                    // Each row becomes fifteen tilde-separated fields ending in "~|": account,
                    // debit, credit, side, "P", cheque, bank code, account, four narrations,
                    // serial, the A-flag as Y or N, and cutrnumber.
                    lcString = lcString + loBrowse22[i].AcCode + "~";
                    lcString = lcString + loBrowse22[i].DrAmount + "~";
                    lcString = lcString + loBrowse22[i].CrAmount + "~";
                    lcString = lcString + loBrowse22[i].DrCr + "~P~";
                    lcString = lcString + MinSpace(loBrowse22[i].Cheque) + "~";
                    lcString = lcString + MinSpace(loBrowse22[i].Bankcode) + "~";
                    lcString = lcString + MinSpace(loBrowse22[i].Account) + "~";
                    lcString = lcString + loBrowse22[i].Narration + "~";
                    lcString = lcString + loBrowse22[i].Narrat2 + "~";
                    lcString = lcString + loBrowse22[i].Narrat3 + "~";
                    lcString = lcString + loBrowse22[i].Narrat4 + "~";
                    // An existing Temp value is kept as the serial. Only rows without one use and
                    // advance lcSno.
                    lcString += (string.IsNullOrWhiteSpace(loBrowse22[i].Temp)) ? lcSno.ToString() : loBrowse22[i].Temp;
                    lcString = lcString + "~" + ((loBrowse22[i].CBGCOLOR == "A") ? "Y" : "N") + "~" + loBrowse22[i].cutrnumber + "~|";
                    if (string.IsNullOrWhiteSpace(loBrowse22[i].Temp)) lcSno++;
                    if (lcBankCashFlag == "Y")
                    {
                        // The contra row uses the own code of the selected cash or bank account
                        // and swaps the amounts. For example, a row with debit 500 and credit 0
                        // gives "code~0~500~Cr~R~..." with serial 0 and flag N.
                        String lcStringTemp = (leCashbank.SelectedItem as getClientlisttable).OOWNCODE +"~";
                        lcStringTemp = lcStringTemp + loBrowse22[i].CrAmount + "~";
                        lcStringTemp = lcStringTemp + loBrowse22[i].DrAmount + "~Cr~R~";
                        lcStringTemp = lcStringTemp + MinSpace(loBrowse22[i].Cheque) + "~";
                        lcStringTemp = lcStringTemp + MinSpace(loBrowse22[i].Bankcode) + "~";
                        lcStringTemp = lcStringTemp + MinSpace(loBrowse22[i].Account) + "~";
                        lcStringTemp = lcStringTemp + loBrowse22[i].Narration + "~";
                        lcStringTemp = lcStringTemp + loBrowse22[i].Narrat2 + "~";
                        lcStringTemp = lcStringTemp + loBrowse22[i].Narrat3 + "~";
                        lcStringTemp = lcStringTemp + loBrowse22[i].Narrat4 + "~";
                        lcStringTemp = lcStringTemp + "0~N~" + loBrowse22[i].cutrnumber + "~|";
                        // The contra row is put in front of the string, so contra rows come out in
                        // reverse grid order ahead of all detail rows.
                        lcString = lcStringTemp + lcString;
                    }
                }

                else
                {
                    // A row with no positive amount is checked only for negatives. In add mode a
                    // row with both amounts at zero is left out of lcString without a message.
                    if (loBrowse22[i].DrAmount < 0)
                    {
                        MessageHelper.Show("Debit Amount can not be less than or equal to zero", "Message", true, grAutoCashBank, grAutoCashBank.Columns["DrAmount"]);
                        lcErrorOccured = true;
                        return false;
                    }
                    if (loBrowse22[i].CrAmount < 0)
                    {
                        MessageHelper.Show("Credit Amount can not be less than or equal to zero", "Message", true, grAutoCashBank, grAutoCashBank.Columns["CrAmount"]);
                        lcErrorOccured = true;
                        return false;
                    }
                }

                #endregion
            }
            }
            else
            {
                //Excuting the condition when total debit or Credit is not more than or Equal to Zero
                if (String.IsNullOrWhiteSpace(Convert.ToString(txtPrchs.Content)) || String.IsNullOrWhiteSpace(Convert.ToString(txtSale.Content)))
                {
                    // One of the totals is blank, as against present but unequal or not positive.
                    MessageHelper.Show("Debit & Credit Totals does not completed in Payment Voucher", "Message", true, grAutoCashBank, grAutoCashBank.Columns["DrAmount"]);
                    return false;
                }
                else
                {
                    MessageHelper.Show("Debit & Credit Totals do not tally Payment Voucher Entry", "Message", true, grAutoCashBank, grAutoCashBank.Columns["DrAmount"]);
                    return false;
                }
            }
            // This catches the case where every row was skipped for having zero amounts in add
            // mode.
            if (String.IsNullOrEmpty(lcString))
            {
                MessageHelper.Show("Details does not completed for Saving", "Message", true, grAutoCashBank, grAutoCashBank.Columns["AcCode"]);
                return false;
            }
            return true;
        }

        /// <summary>
        /// Sends the voucher to the service. Add and edit send the header string, lcString and an
        /// optional attachment. Delete sends only the firm and voucher number. The results arrive
        /// in completion handlers.
        /// </summary>
        private void CommandSave()
        {
            try
            {
                #region vairable and defination
                String lcBankCashFlag = (lcCode == "BANKACCTS" || lcCode == "CASH") ? "Y" : "N";
                // A fixed user name goes into the header string. The acting user id is sent
                // separately in iccheckermaker.
                string lcUserName = "NCHECKER";
                var lcDivisionCode = (leBranchMaster.SelectedItem as GetBranchMaster).BRANCHCODE.ToString();
                #endregion

                if (lcMode == "ADD" | lcMode == "EDIT")
                {
                    var lcCompanyBranch = CurrentCompany.BranchId;

                    // The header record uses the same "~" and "~|" layout as the details. Commas
                    // are stripped from the amount, so "1,250.00" is sent as "1250.00". Optional
                    // lookups without a selection send an empty field, or 0 for the product.
                    string lcMainString = dtpVchrDt.DisplayText + "~"
                        + txtDoc.Text + "~"
                        + ((leCashbank.SelectedItem != null) ?
                                (leCashbank.SelectedItem as getClientlisttable).OOWNCODE : "") + "~"
                        + ((cboExchange.SelectedItem != null)
                                ? (cboExchange.SelectedItem as getExchangemaster).CODE : "")
                                + "~" + lcDivisionCode + "~"
                        + txtCheque.Text + "~"
                        + txtAmount.Text.ToString().Replace(",", "") + "~Cr~P~"
                        + lcBankCashFlag + "~"
                        + BankReco + "~" + EntryNumber + "~"
                        + ChequBounce + "~"
                        + lcUserName + "~N~"
                        + ((this.cboProduct.SelectedItem != null) ?
                                (this.cboProduct.SelectedItem as GetProductMaster).NPRODUCTCODE : 0) + "~"
                                + EntryType + "~" + AutoVoucherNo + "~"
                            + this.cboMode.Text + "~"
                                + lcCompanyBranch + "~"
                                + ((lePurpose.SelectedItem != null) ?
                                System.Convert.ToString((lePurpose.SelectedItem as Purposecode).NCODE) : "") + "~"
                                + nImportFrom + "~|";

                    // Bank and cash vouchers get a second header record on the debit side, using
                    // the first grid row's account and the contra reconciliation and entry
                    // numbers.
                    if (lcBankCashFlag == "Y")
                    {
                        lcMainString = (lcMainString + dtpVchrDt.DisplayText + "~"
                        + txtDoc.Text + "~"
                        + grAutoCashBank.GetCellValue(0, grAutoCashBank.Columns["AcCode"]) + "~"
                        + (cboExchange.SelectedItem as getExchangemaster).CODE + "~"
                        + lcDivisionCode + "~"
                        + txtCheque.Text + "~"
                        + txtAmount.Text.ToString().Replace(",", "") + "~Dr~R~"
                        + lcBankCashFlag + "~"
                        + ContraBankReco + "~" + ContraEntryNumber + "~"
                        + ChequBounce + "~"
                        + lcUserName + "~N~"
                        + (cboProduct.SelectedItem as GetProductMaster).NPRODUCTCODE + "~"
                        + EntryType + "~" + AutoVoucherNo + "~"
                        + this.cboMode.Text + "~"
                        + lcCompanyBranch  + "~"
                        + Convert.ToString((lePurpose.SelectedItem as Purposecode).NCODE)
                        + "~" + nImportFrom + "~|");
                    }

                    int lnAssetAmount = 0;
                    int.TryParse(txtCheque.Text, out lnAssetAmount);
                    // IsLoading is set before the service call. It is cleared here only when the
                    // attachment check below cancels the save.
                    IsLoading = true;

                    #region Binding the value to the SP
                    CashBankParam lcParams = new CashBankParam();

                    lcParams.icfirmnumber = CurrentCompany.Firmnumber;
                    lcParams.icfinancialyear = CurrentCompany.FinancialYear;
                    lcParams.iccashbankvouchernumber = txtDoc.Text;
                    lcParams.icAutoVoucher = chkAutoVoucher.IsChecked.Value;
                    lcParams.iccashbankmain = lcMainString;
                    lcParams.iccashbankdetail = lcString;
                    lcParams.icuseraction = (lcMode == "ADD") ? "I" : "U";
                    lcParams.iccheckermaker = CurrentUser.Userid;

                    // An image and a PDF together are refused. Both are cleared and the
                    // transaction is cancelled before any service call.
                    if (imagebox1.ImageName != null && pdfViewer.Document != null)
                    {
                        MessageHelper.Show("You should be select either image or pdf", "Mssage", imagebox1);
                        ImageCtrl = new ImageCtrl();
                        imagebox1.ImageName = null;
                        pdfViewer.DocumentSource = null;
                        IsLoading = false;
                        crud.CancelTransaction(); return;
                    }

                    if (pdfViewer.DocumentSource != null)
                    {
                        // The PDF source's string form is used as a local file path. Nothing is
                        // attached unless that file exists.
                        lcFileName = (pdfViewer.DocumentSource).ToString();
                        if (File.Exists(lcFileName))
                        {
                            // The same bytes are both uploaded through Uploader and sent in the
                            // parameters, with the path in bPdf.
                            byte[] image = File.ReadAllBytes(lcFileName);
                            UploadVar = new Uploader(lcFileName, image);
                            UploadVar.UploadError += UploadVar_UploadError;
                            UploadVar.FileUploadCompleted += UploadVar_FileUploadCompleted;
                            UploadVar.StartUpload();
                            lcParams.bImage = image;
                            lcParams.bPdf = lcFileName;
                        }
                    }
                    else
                    {
                        // Without a PDF, a loaded image supplies the bytes and its name in the
                        // same two fields.
                        if (imagebox1.ImageByte != null)
                        {
                            lcParams.bImage = imagebox1.ImageByte;
                            lcParams.bPdf = imagebox1.ImageName;
                        }
                    }


                    loWebSrv = ServiceFactory.CreateDayToDayClient();
                    loWebSrv.CashBankProcedureCompleted += new EventHandler<FenraTo.DayToDayProxy.CashBankProcedureCompletedEventArgs>(loWebSrv_CashBankProcedureCompleted);
                    // The user state is "Inserted" or "Updated", parsed into CRUDString, so the
                    // completion handler can tell add from edit.
                    loWebSrv.CashBankProcedureAsync(lcParams, (CRUDString)Enum.Parse(typeof(CRUDString), (lcMode == "ADD") ? "Inserted" : "Updated", true));
                    #endregion
                }
                else if (lcMode == "DEL")
                {
                    // Deletion needs an existing document number. The voucher number box only gets
                    // the message.
                    if (!String.IsNullOrWhiteSpace(txtDoc.Text))
                    {
                        CashBankParam lcParams = new CashBankParam();
                        lcParams.icfirmnumber = CurrentCompany.Firmnumber;
                        lcParams.iccashbankvouchernumber = txtDoc.Text;
                        lcParams.icuseraction = "D";

                        loWebSrv = ServiceFactory.CreateDayToDayClient();
                        loWebSrv.CashBankProcedureCompleted += new EventHandler<DayToDayProxy.CashBankProcedureCompletedEventArgs>((src, e) =>
                        {
                            // ErrorHandle returns true when the call succeeded. The result text is
                            // then built from the user state passed to the async call.
                            if (DeCompressor.ErrorHandle(e.Error))
                            {
                                ErrorWindow.Result loResult = MessageHelper.Show("Payment Entry " + e.UserState + " Successfully");
                                if (loResult == ErrorWindow.Result.OK && !ZoomFlag) crud.AfterSaveButtonSetting((CRUDString)e.UserState);
                                if (ZoomFlag) crud.SetEnable(ButtonType.Save, false);
                                ClearGrid();
                                txtCheque.Text = string.Empty;
                                // In zoom view only Save is disabled. Otherwise the buttons are
                                // reset and CommandDelete runs after the grid and cheque are
                                // cleared.
                                if (!ZoomFlag) CommandDelete();
                            }
                            else crud.CancelTransaction();
                        });
                        // The current CRUD state is passed as the user state and read back as
                        // e.UserState in the handler above.
                        loWebSrv.CashBankProcedureAsync(lcParams, crud.getCRUDString());
                    }
                    else
                    {
                        MessageHelper.Show("Payment Voucher Number does not exist", "Message", txtvoucher);
                    }
                }
            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void UploadVar_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
            }
        }

        private void UploadVar_UploadError(object sender, UploadErrorEventArgs e)
        {
            // The handler removes itself, so this uploader shows at most one error message.
            UploadVar.UploadError -= UploadVar_UploadError;
            MyMessageHelper.ShowError(e.Message);
        }

        /// <summary>
        /// Asks for confirmation and then resets the header, grid and cheque, restoring the button
        /// states held in the Add, Edit and Delete members.
        /// </summary>
        private void ClearClick()
        {
            try
            {
                ErrorWindow.Result loResult = MessageHelper.Show("Would you like to Clear the Payment Entry", "Clear Data", MsgBoxBtnType.YesNo);
                if (loResult == ErrorWindow.Result.OK)
                {
                    DisableHead(true); ClearGrid(); txtCheque.Text = string.Empty;
                    BtnEnableDissable(Add, Edit, Delete, false, false);
                    // The account code column is locked again after clearing.
                    colAcCode.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Loads an existing voucher for editing or viewing. Mode is captured by the lambda and
        /// handed to GetCashBankEdit_Completed when the result arrives.
        /// </summary>
        private void JVEdit(string Mode = "")
        {
            try
            {
                // The reconciliation markers are reset before loading, so values from the previous
                // voucher never carry into the header string of a later save.
                ReconcileEntry = false;
                BankReco = EntryNumber = 0;
                // The voucher number box only decides whether to load. The lookup itself uses the
                // document number in txtDoc.
                if (!String.IsNullOrWhiteSpace(txtvoucher.Text))
                {
                    String lcDocNumber = string.Empty;
                    loWebSrv = ServiceFactory.CreateDayToDayClient();
                    loWebSrv.getCashBankEditCompleted += new EventHandler<FenraTo.DayToDayProxy.getCashBankEditCompletedEventArgs>((operationSrc, result) => GetCashBankEdit_Completed(Mode, operationSrc, result));
                    // An empty lcFinyear falls back to the company's current financial year. The
                    // last argument is always an empty string here.
                    loWebSrv.getCashBankEditAsync(txtDoc.Text, Mode, string.IsNullOrEmpty(lcFinyear) ? CurrentCompany.FinancialYear : lcFinyear, lcDocNumber);
                }
            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Fetches balances for a client and fills two grids when the result arrives. Each call
        /// creates a new client and handler.
        /// </summary>
        private void GetPersonalDetail(string p_ClientCode, int p_Pos)
        {
            try
            {
                loWebSrv = ServiceFactory.CreateDayToDayClient();
                loWebSrv.PersonalbalanceCompleted += new EventHandler<FenraTo.DayToDayProxy.PersonalbalanceCompletedEventArgs>((src, e) =>
                {
                    List<ListContainer> loFillFields;
                    // The result must decompress to a list whose first item holds exchange
                    // balances and whose second holds firm balances.
                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out loFillFields))
                    {
                        grIndExchBal.ItemsSource = DeCompressor.Execute<List<PersonalBalGrid>>(loFillFields[0].ListItem);
                        // The sort is set before the rows are assigned, so the firm grid appears
                        // ordered by Str2.
                        grIndFirmBal.SortBy("Str2");
                        grIndFirmBal.ItemsSource = DeCompressor.Execute<List<PersonalBalGrid>>(loFillFields[1].ListItem);
                    }

                });
                loWebSrv.PersonalbalanceAsync(p_ClientCode, p_Pos, null);
            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Builds the columns of both balance grids from pipe-separated specs, where each position
        /// in one spec matches the same position in the others. Both grids share the field names,
        /// types and flags, and differ only in headers and widths.
        /// </summary>
        private void PersonalBalGridColumnGenerator()
        {
            try
            {
                
                string lcHeaderText = "Account Code|Exchange|Final Bal.|Clear Bal.",
                   lcFieldName = "Str1|Str2|Dbl1|Dbl2",
                   lcEditType = "Y|Y|Y|Y", lcWidth = "100|80|105|105|",
                   lcAlignment = "C|C|N2|N2",
                   lcVisible = "N|N|N|N|",
                   lcTotalSummary = "N|N|N|N|";
                SearchBox loColGen = new SearchBox();
                grIndExchBal.Columns.Clear();
                loColGen.Generate(lcHeaderText, lcFieldName,
                    lcEditType, lcWidth,
                     lcAlignment, lcVisible, grIndExchBal, lcTotalSummary, false, "", "");

                // The same SearchBox is reused for the firm grid, with only the header text and
                // widths replaced.
                grIndFirmBal.Columns.Clear();
                lcHeaderText = "Account Code|Firm Number|Final Bal.|Clear Bal.";
                lcWidth = "100|100|110|110|";
                loColGen.Generate(lcHeaderText, lcFieldName,
                    lcEditType, lcWidth,
                     lcAlignment, lcVisible, grIndFirmBal, lcTotalSummary, false, "", "");

            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Sets the five CRUD buttons from the arguments and always leaves Clear enabled.
        /// </summary>
        private void BtnEnableDissable(Boolean Add, Boolean Edit, Boolean Delete, Boolean Search, Boolean Save)
        {
            crud.SetEnable(ButtonType.Add, Add);
            crud.SetEnable(ButtonType.Edit, Edit);
            crud.SetEnable(ButtonType.Delete, Delete);
            crud.SetEnable(ButtonType.Search, Search);
            crud.SetEnable(ButtonType.Save, Save);
            crud.SetEnable(ButtonType.Clear, true);
        }

        /// <summary>
        /// Switches the form to add mode, unlocks the header and grid, and leaves only Save and
        /// Clear enabled.
        /// </summary>
        private void CommandAdd()
        {
            try
            {
                ZoomFlag = false;
                lcMode = "ADD";
                // Only FillData depends on lShowDtls. The flag reset and DisableHead run every
                // time.
                if (lShowDtls) FillData("PageLoad"); lShowDtls = false; DisableHead(true);
                grvwAutoCashBank.AllowSorting = false;
                AllowEditGrid();
                BtnEnableDissable(false, false, false, false, true);
                // With no series selected, the first one is chosen so that the number and date
                // checks have a series to test.
                if (leSeries.SelectedIndex == -1) leSeries.SelectedIndex = 0;
                leSeries.Focus();
                SeriesTagSetting();
                BranchEnable = VouIncFirst = true;
            }
            catch (Exception loEx)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
    }
}
