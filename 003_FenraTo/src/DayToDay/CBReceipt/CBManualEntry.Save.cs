/*
 * Saves, deletes, clears and reloads a manual cash/bank receipt voucher, and fills the
 * personal-balance grids and the net-amount label. CommandSave branches on lcMode. ADD and EDIT
 * build tilde-separated voucher records, attach either a PDF or an image, and call
 * CashBankProcedureAsync, which loWebSrv_CashBankProcedureCompleted handles. DEL sends only the
 * firm and voucher numbers. The methods share the service client loWebSrv, the crud toolbar, the
 * IsLoading flag and the UploadVar uploader. Exceptions are written to the error log with the
 * method name rather than rethrown.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using System.Windows.Resources;
using System.Windows.Controls.Primitives;
using Model;
using AppControls;
using DevExpress.Xpf.Printing;
using System.Windows.Markup;
using System.ServiceModel;
using FenraTo.DayToDayProxy;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Bars;
using System.Collections.Generic;
using DevExpress.Xpf.Controls;
using System.Reflection;
using System.IO;
using DevExpress.Xpf.PdfViewer;

namespace FenraTo.DayToDay.CBReceipt
{
    public partial class CBManualEntry : BaseControl
    {
        #region Command for Save
        private void CommandSave()
        {
            try
            {
                if (lcMode == "ADD" || lcMode == "EDIT")
                {
                    // A second, contra record is appended only when lcCode is BANKACCTS or CASH,
                    // and the same Y/N flag is also written inside each record.
                    string lcUpdateRemarks = (lcCode == "BANKACCTS" || lcCode == "CASH") ? "Y" : "N";
                    // The "as" cast followed by member access throws when nothing is selected; the
                    // catch below then logs the exception and nothing is sent.
                    string lcBranchCode = (leBranchMaster.SelectedItem as GetBranchMaster).BRANCHCODE.ToString();
                    string lcChecker = "NCHECKER";
                    string lcBranchId = CurrentCompany.BranchId;
                    // Builds the debit record: fields are joined by "~" and the record ends with
                    // "~|". Commas are stripped from the amount, so "1,250.00" is sent as
                    // "1250.00". The cheque comes from the first row of loBrowse22, and the side
                    // and type are "Dr" and "R".
                    string JVMain = dtpVchrDt.DisplayText + "~" + txtDoc.Text + "~" +
                            (leCashbank.SelectedItem as getClientlisttable).OOWNCODE + "~" + (cboExchange.SelectedItem as getExchangemaster).CODE + "~" + lcBranchCode + "~" + MinSpace(loBrowse22[0].Cheque) + "~" +
                            txtAmount.Text.Replace(",", "") + "~Dr~" + "R" + "~" + lcUpdateRemarks + "~" + BankReco + "~" + EntryNumber + "~" + ChequBounce + "~" + lcChecker + "~" +
                            "N" + "~" + (cboProduct.SelectedItem as GetProductMaster).NPRODUCTCODE + "~" + EntryType + "~" + AutoVoucherNo + "~" + cboMode.Text + "~" + lcBranchId + "~" +
                            Convert.ToString((lePurpose.SelectedItem as Purposecode).NCODE) + "~" + nImportFrom + "~|";

                    if (lcUpdateRemarks == "Y")
                    {
                        // Builds the contra credit record for the same amount. It takes the
                        // account from the first row's AcCode cell of grAutoCashBank, leaves the
                        // cheque field as a single space, uses side "Cr" and type "P", and uses
                        // ContraBankReco and ContraEntryNumber in place of the debit's
                        // reconciliation values.
                        JVMain += dtpVchrDt.DisplayText + "~" + txtDoc.Text + "~" +
                                grAutoCashBank.GetCellValue(0, grAutoCashBank.Columns["AcCode"]) + "~" + (cboExchange.SelectedItem as getExchangemaster).CODE + "~" + lcBranchCode + "~ ~" +
                                txtAmount.Text.Replace(",", "") + "~Cr~" + "P" + "~" + lcUpdateRemarks + "~" + ContraBankReco + "~" + ContraEntryNumber + "~" + ChequBounce + "~" +
                                 lcChecker + "~" + "N" + "~" + (cboProduct.SelectedItem as GetProductMaster).NPRODUCTCODE + "~" + EntryType +
                                 "~" + AutoVoucherNo + "~" + cboMode.Text + "~" + lcBranchId + "~" + Convert.ToString((lePurpose.SelectedItem as Purposecode).NCODE) + "~" + nImportFrom + "~|";
                    }

                    IsLoading = true;

                    // Detail rows are passed as lcString in its current state; the user action is
                    // "I" for ADD and "U" for EDIT.
                    var loVchDet = new CashBankParam
                    {
                        icfirmnumber = CurrentCompany.Firmnumber,
                        icfinancialyear = CurrentCompany.FinancialYear,
                        iccashbankvouchernumber = txtDoc.Text,
                        iccashbankmain = JVMain,
                        iccashbankdetail = lcString,
                        icAutoVoucher = chkAutoVoucher.IsChecked.Value,
                        icuseraction = lcMode == "ADD" ? "I" : "U",  
                        iccheckermaker = CurrentUser.Userid
                    };

                    // An image and a PDF together are rejected. Both are cleared, IsLoading is
                    // reset and the transaction is cancelled before any service call.
                    if (imagebox1.ImageName != null && pdfViewer.Document != null)
                    {

                        MessageHelper.Show("You should be select either image or pdf", "Mssage", (Control)imagebox1);
                        ImageCtrl = new ImageCtrl();
                        this.imagebox1.ImageName = null;
                        this.pdfViewer.DocumentSource =null;
                        IsLoading = false;
                        crud.CancelTransaction();
                        return;
                    }
                    // A loaded PDF is used in preference to the image box; the image is sent only
                    // when no PDF source is set.
                    if (this.pdfViewer.DocumentSource != null)
                    {
                        // The document source's string form is treated as a file path. If no file
                        // exists there, nothing is attached.
                        this.lcFileName = this.pdfViewer.DocumentSource.ToString();
                        if (File.Exists(this.lcFileName))
                        {
                            var byteData = File.ReadAllBytes(this.lcFileName);
                            // The upload runs alongside the save call below, and the save does not
                            // wait for it to finish.
                            UploadVar = new Uploader(lcFileName, byteData);
                            UploadVar.UploadError += UploadVar_UploadError;
                            UploadVar.FileUploadCompleted += UploadVar_FileUploadCompleted;
                            UploadVar.StartUpload();
                            // In both branches, bImage carries the file bytes and bPdf carries the
                            // file name.
                            loVchDet.bImage = byteData;
                            loVchDet.bPdf = this.lcFileName;
                        }
                    }
                    else
                    {
                        if (imagebox1.ImageByte != null)
                        {
                            loVchDet.bImage = imagebox1.ImageByte;
                            loVchDet.bPdf = imagebox1.ImageName;
                        }
                    }

                    loWebSrv = ServiceFactory.CreateDayToDayClient();
                    loWebSrv.CashBankProcedureCompleted += loWebSrv_CashBankProcedureCompleted;
                    // Parsing the enum's own name yields Inserted for ADD and Updated for EDIT.
                    // The second argument returns as e.UserState in the completion handler, as the
                    // DEL handler below reads it.
                    loWebSrv.CashBankProcedureAsync(loVchDet, (CRUDString)Enum.Parse(typeof(CRUDString), lcMode == "ADD" ? CRUDString.Inserted.ToString() : CRUDString.Updated.ToString(), true));
                }
                else if (lcMode == "DEL")
                {
                    // A blank voucher number shows a message and makes no service call.
                    if (!string.IsNullOrWhiteSpace(txtDoc.Text))
                    {
                            var loVchDet = new CashBankParam
                            {
                                icfirmnumber = CurrentCompany.Firmnumber,
                                iccashbankvouchernumber = txtDoc.Text,
                                icuseraction = "D"
                            };

                            loWebSrv = ServiceFactory.CreateDayToDayClient();
                            loWebSrv.CashBankProcedureCompleted += (src, e) =>
                            {
                                // ErrorHandle returning true means the call succeeded; otherwise
                                // the transaction is cancelled.
                                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                                {
                                    var loEntryCd = MessageHelper.Show("Receipt Entry " + e.UserState.ToString() + " Successfully");
                                    // Outside zoom mode, confirming the message resets the toolbar
                                    // and then runs CommandDelete. In zoom mode only Save is
                                    // disabled. The grid is cleared in both cases.
                                    if (loEntryCd == ErrorWindow.Result.OK && !ZoomFlag)
                                        crud.AfterSaveButtonSetting((CRUDString)e.UserState);
                                    if (ZoomFlag) crud.SetEnable(ButtonType.Save, false);
                                    ClearGrid();
                                    if (!ZoomFlag)
                                        CommandDelete();
                                }
                                else
                                {
                                    crud.CancelTransaction();
                                }
                            };
                            loWebSrv.CashBankProcedureAsync(loVchDet, crud.getCRUDString());
                      
                    }
                    else {
                        MessageHelper.Show("Receipt Number does not exist", "Message", (Control)this.txtvoucher);
                    }
                }
            }
            catch (Exception exp)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #region Upload Completed
        /// <summary>
        /// Handles the completion event of the uploader started in CommandSave.
        /// </summary>
        private void UploadVar_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
            }
        }
        #endregion
        #region Upload failed
        private void UploadVar_UploadError(object sender, UploadErrorEventArgs e)
        {
            // Unsubscribing here means this Uploader instance shows at most one error message.
            UploadVar.UploadError -= UploadVar_UploadError;
            MyMessageHelper.ShowError(e.Message);
        }
        #endregion
        #endregion

        #region Clear

        private void ClearClick()
        {
            try
            {
                // Clearing goes ahead only when the dialog result is OK.
                ErrorWindow.Result loRes = MessageHelper.Show("Would you like to Clear the Receipt Entry ?", "Clear Data", MsgBoxBtnType.YesNo);
                if (loRes == ErrorWindow.Result.OK)
                {
                    DisableHead(true);
                    ClearGrid();
                    // Add, Edit and Delete keep their current field values, while Search and Save
                    // are turned off and Print is turned on by BtnEnableDissable.
                    BtnEnableDissable(Add, Edit, Delete, false, false);
                    colAcCode.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
            }
            catch (Exception e)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        /// <summary>
        /// Resets the reconciliation markers, then requests the voucher's saved data; the result
        /// arrives in loWebSrv_getCashBankEditCompleted.
        /// </summary>
        private void JVEdit(string Mode = "")
        {
            try
            {
                ReconcileEntry = false;
                BankReco = EntryNumber = 0;

                // The guard tests txtvoucher, while the request below sends txtDoc.Text as the
                // voucher number.
                if (!string.IsNullOrWhiteSpace(txtvoucher.Text))
                {
                    loWebSrv = ServiceFactory.CreateDayToDayClient();
                    loWebSrv.getCashBankEditCompleted += loWebSrv_getCashBankEditCompleted;
                    // Mode is passed twice, and the financial year falls back to the company's
                    // year when lcFinyear is null or empty.
                    loWebSrv.getCashBankEditAsync(txtDoc.Text, Mode, String.IsNullOrEmpty(lcFinyear) ? CurrentCompany.FinancialYear : lcFinyear, Mode);
                }
            }
            catch (Exception e)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        //Personal bal grid update
        private void GetPersonalDetail(string p_ClientCode, int p_Pos)
        {
            try
            {
                loWebSrv = ServiceFactory.CreateDayToDayClient();
                loWebSrv.PersonalbalanceCompleted += (src, e) =>
                    {
                        // A reply that arrives after the control has started closing is ignored.
                        if (isClosing == true)
                            return;
                        List<ListContainer> loList;
                        if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out loList))
                        {
                            // The decompressed list is positional: item 0 fills the exchange-wise
                            // balance grid and item 1 fills the firm-wise grid.
                            grIndExchBal.ItemsSource = DeCompressor.Execute<List<PersonalBalGrid>>(loList[0].ListItem);
                            grIndFirmBal.ItemsSource = DeCompressor.Execute<List<PersonalBalGrid>>(loList[1].ListItem);
                        }
                    };
                loWebSrv.PersonalbalanceAsync(p_ClientCode, p_Pos, null);
            }
            catch (Exception e)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void PersonalBalGridColumnGenerator()
        {
            // Each spec string is pipe-separated with one entry per column, giving four columns.
            // Types Str1/Str2/Dbl1/Dbl2 bind the fields, and formats C and N2 apply to them. Some
            // strings carry a trailing pipe.
            try
            {
                //grIndExchBal undate
                string fieldname = "Account Code|Exchange|Final Bal.|Clear Bal.";
                string fieldtype = "Str1|Str2|Dbl1|Dbl2";
                string filledvalue = "Y|Y|Y|Y";
                string colwidth = "100|80|105|105|";
                string fieldformat = "C|C|N2|N2";
                string isbold = "N|N|N|N|";
                string istotal = "N|N|N|N|";
                SearchBox search = new SearchBox();
                // Columns are cleared before Generate so that repeated calls do not add duplicate
                // columns.
                grIndExchBal.Columns.Clear();
                search.Generate(fieldname, fieldtype, filledvalue, colwidth, fieldformat, isbold, grIndExchBal, istotal);

                //grIndFirmBal.update
                grIndFirmBal.Columns.Clear();
                // The firm grid reuses the field types, formats and flags, and changes only the
                // headers and widths.
                fieldname = "Account Code|Firm Number|Final Bal.|Clear Bal.";
                colwidth = "100|100|110|110|";
                search.Generate(fieldname, fieldtype, filledvalue, colwidth, fieldformat, isbold, grIndFirmBal, istotal);
            }
            catch (Exception e)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Print is enabled on every call regardless of the arguments; the other four buttons
        /// follow their parameters.
        /// </summary>
        private void BtnEnableDissable(bool Add, bool Edit, bool Delete, bool Search, bool Save)
        {
            try
            {
                crud.SetEnable(ButtonType.Add, Add);
                crud.SetEnable(ButtonType.Edit, Edit);
                crud.SetEnable(ButtonType.Delete, Delete);
                crud.SetEnable(ButtonType.ZoomClick, Search);
                crud.SetEnable(ButtonType.Save, Save);
                crud.SetEnable(ButtonType.Print, true);
            }
            catch (Exception e)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void NetValueSetting(string NetValue)
        {
            try
            {
                // Null or whitespace input leaves txtNet unchanged.
                if (!string.IsNullOrWhiteSpace(NetValue))
                {
                    // A minus sign after the first character is treated as a trailing sign and
                    // dropped, so "1500-" is shown as "1,500.00" under the current culture's n2
                    // format. A leading minus has index 0 and takes the else branch.
                    if (NetValue.IndexOf("-") > 0)
                    {
                        txtNet.Content = Convert.ToDouble(NetValue.Replace("-", "")).ToString("n2");
                    }
                    else
                    {
                        double NetValue1 = 0.0;
                        // A failed parse leaves 0, so "abc" is shown as "0.00", while "-1500" is
                        // shown as "-1,500.00".
                        double.TryParse(NetValue, out NetValue1);
                        txtNet.Content = NetValue1.ToString("n2");
                    }
                }
            }
            catch (Exception)
            {
            }
        }
    }
}
