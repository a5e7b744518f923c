/*
 * Validation and header-state helpers for a manual receipt voucher screen. Choosing a series
 * (SeriesTagSetting) selects its branch; in ADD mode it also proposes the next voucher number and
 * builds the document number, and for a correlated series CorrelateSetting selects and locks the
 * exchange, cash/bank account and branch. Before saving, CommandValidate commits the grid and runs
 * SaveCheck, which calls JVDateCheck and reads its outcome from the shared lcErrorOccured flag.
 * CommandValidate then walks the grid rows and builds lcString, a pipe-separated list of
 * tilde-separated entry records. The two upload handlers detach themselves after their first
 * event.
 */
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using System;
using System.Collections.Generic;
using System.Windows;
using TalteTra;
using AppControls;
using Model;
using System.Collections.ObjectModel;
using System.Reflection;
using System.Windows.Controls;
using DevExpress.Xpf.Controls;
using System.Globalization;

namespace FenraTo.DayToDay.CBReceipt
{
    using LDErrorWriter = FenraTo.LDErrorWriter.LDErrorWriter;

    /// <summary>
    /// Interaction logic for CBManualEntry.xaml
    /// </summary>
    public partial class CBManualEntry : BaseControl
    {
        #region Function
        /// <summary>
        /// Turns the header fields on or off together; the null checks let it run before every
        /// control exists, and any exception is only logged, never rethrown.
        /// </summary>
        private void DisableHead(bool pFlag)
        {
            try
            {
                if (this.leSeries != null) this.leSeries.IsEnabled = pFlag;
                if (this.txtvoucher != null) this.txtvoucher.IsEnabled = pFlag;
                if (this.leBranchMaster != null) this.leBranchMaster.IsEnabled = pFlag;
                if (this.cboProduct != null) this.cboProduct.IsEnabled = pFlag;
                if (this.dtpVchrDt != null) this.dtpVchrDt.IsEnabled = pFlag;
                if (this.leCashbank != null) this.leCashbank.IsEnabled = pFlag;
                if (this.lePurpose != null) this.lePurpose.IsEnabled = pFlag;
                if (this.txtAmount != null) this.txtAmount.IsEnabled = pFlag;
                // Mode and exchange are never disabled here; they are switched through IsReadOnly,
                // set to the opposite of pFlag.
                if (pFlag == true)
                {
                    if (this.cboMode != null) this.cboMode.IsReadOnly = false;
                    if (this.cboExchange != null) this.cboExchange.IsReadOnly = false;
                }
                else
                {
                    if (this.cboMode != null) this.cboMode.IsReadOnly = true;
                    if (this.cboExchange != null) this.cboExchange.IsReadOnly = true;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Walks the branch list in order, counting positions, and selects the first entry whose
        /// BRANCHCODE equals the argument exactly (no trimming); with no match, or no list, the
        /// selection stays as it was. The direct cast throws if ItemsSource is not a
        /// List&lt;GetBranchMaster&gt;, and there is no catch here.
        /// </summary>
        private void BranchSelecion(string Branchcode)
        {
            var LVar22 = (List<GetBranchMaster>)this.leBranchMaster.ItemsSource;
            int Branchcount = 0;
            if (LVar22 != null)
            {
                foreach (GetBranchMaster objbranch in LVar22)
                {
                    if (objbranch.BRANCHCODE == Branchcode)
                    {
                        this.leBranchMaster.SelectedIndex = Branchcount;
                        break;
                    };
                    Branchcount += 1;
                }
            }
        }
        /// <summary>
        /// Applies the selected series to the header: its branch is always selected, and in ADD
        /// mode the next voucher number is derived. Nothing happens when no series is selected.
        /// </summary>
        private void SeriesTagSetting()
        {
            try
            {
                if (this.leSeries != null)
                {
                    if (this.leSeries.SelectedItem != null)
                    {
                        // These codes are trimmed before use; a null EXCHCODE, BANKCODE or BRCODE
                        // makes Trim throw, and the catch only logs it, leaving the rest of the
                        // setup undone.
                        string Exchance = (this.leSeries.SelectedItem != null) ? (this.leSeries.SelectedItem as getSeriesmaster).EXCHCODE.Trim() : "";
                        string BankCode = (this.leSeries.SelectedItem != null) ? (this.leSeries.SelectedItem as getSeriesmaster).BANKCODE.Trim() : "";
                        // lcSeriesBrCode is a field, so the series branch code stays available to
                        // other members after this call.
                        lcSeriesBrCode = (this.leSeries.SelectedItem != null) ? (this.leSeries.SelectedItem as getSeriesmaster).BRCODE.ToString().Trim() : "";
                        BranchSelecion(lcSeriesBrCode);
                        if (lcMode == EnumList.LDMode.ADD.ToString())
                        {
                            // Next number is LASTSERIESNO + 1, e.g. a stored 41 gives lnSeries 42
                            // and, unless lShowDtls is set, txtvoucher shows "42".
                            int Getlastseriesno = 0;
                            Getlastseriesno = Convert.ToInt32((this.leSeries.SelectedItem as getSeriesmaster).LASTSERIESNO);
                            lnCorrelate = ((this.leSeries.SelectedItem as getSeriesmaster).NCORRELATE == "Y" ? 1 : 0);
                            lnSeries = Getlastseriesno + 1;
                            if (lShowDtls == false)
                            {
                                this.txtvoucher.Text = lnSeries.ToString();
                            }
                            // These fields are enabled before CorrelateSetting runs, because a
                            // correlated series disables them again; reversing the order would
                            // leave them unlocked.
                            this.cboExchange.IsEnabled = true;
                            this.leCashbank.IsEnabled = this.lePurpose.IsEnabled = true;
                            this.leBranchMaster.IsEnabled = true;
                            if (this.lnCorrelate == 1) CorrelateSetting(Exchance, BankCode, lcSeriesBrCode);
                            BuildVoucherNo();
                        }
                        else if (lcMode == EnumList.LDMode.EDIT.ToString())
                        {
                            this.cboExchange.IsEnabled = true;
                            this.lnCorrelate = ((this.leSeries.SelectedItem as getSeriesmaster).NCORRELATE == "Y" ? 1 : 0);
                            if (this.lnCorrelate == 1) CorrelateSetting(Exchance, BankCode, lcSeriesBrCode);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Selects the exchange, cash/bank account and branch that match the given codes, then
        /// locks all three. The third argument, Bankcode, is compared with BRANCHCODE;
        /// SeriesTagSetting passes the series branch code there. List entries are trimmed before
        /// comparing, but the arguments are used as given.
        /// </summary>
        private void CorrelateSetting(string Exchange, string BankCode, string Bankcode)
        {
            try
            {
                if (this.cboExchange.ItemsSource != null)
                {
                    List<getExchangemaster> cltableLC;
                    cltableLC = (List<getExchangemaster>)this.cboExchange.ItemsSource;
                    // Picks the first exchange whose trimmed CODE matches; with no match the
                    // earlier selection is kept.
                    for (int flc_ind = 0; flc_ind <= cltableLC.Count - 1; flc_ind++)
                    {
                        if (cltableLC[flc_ind].CODE.Trim() == Exchange)
                        {
                            this.cboExchange.SelectedIndex = flc_ind;
                            break;
                        }
                    }
                }
                if (this.leCashbank.ItemsSource != null)
                {
                    List<getClientlisttable> cltable;
                    cltable = (List<getClientlisttable>)this.leCashbank.ItemsSource;
                    for (int flc_ind = 0; flc_ind <= cltable.Count - 1; flc_ind++)
                    {
                        if (cltable[flc_ind].OOWNCODE.Trim() == BankCode)
                        {
                            this.leCashbank.SelectedIndex = flc_ind;
                            break;
                        }
                    }
                }
                if (leBranchMaster.ItemsSource != null)
                {
                    {
                        List<GetBranchMaster> cltable;
                        cltable = (List<GetBranchMaster>)this.leBranchMaster.ItemsSource;
                        for (int flc_ind = 0; flc_ind <= cltable.Count - 1; flc_ind++)
                        {
                            if (cltable[flc_ind].BRANCHCODE.Trim() == Bankcode)
                            {
                                this.leBranchMaster.SelectedIndex = flc_ind;
                                this.leBranchMaster.IsEnabled = false;
                                break;
                            }
                        }
                    }
                }
                // The three fields are locked whether or not a match was found, so they keep
                // whatever selection they already had.
                this.cboExchange.IsEnabled = false;
                this.leCashbank.IsEnabled = false;
                this.leBranchMaster.IsEnabled = false;
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Builds the document number as "RE", the series code padded right to 5 characters, then
        /// the voucher number padded left with zeros to 7. Example: series "CB1" and voucher "42"
        /// give "RECB1  0000042". Longer values are not cut, so the result can exceed 14
        /// characters.
        /// </summary>
        private void BuildVoucherNo()
        {
            try
            {
                if (lShowDtls == false)
                {
                    if (this.leSeries.SelectedItem != null)
                    {
                        string lcDocNo;
                        lcDocNo = "RE";
                        lcDocNo = lcDocNo + (this.leSeries.SelectedItem as getSeriesmaster).SERIESCODE.ToString().Trim().PadRight(5, ' ');
                        lcDocNo = lcDocNo + this.txtvoucher.Text.Trim().PadLeft(7, '0');
                        txtDoc.Text = lcDocNo;
                    }
                }
                // Runs in ADD mode even when lShowDtls skipped rebuilding the number.
                if (lcMode == EnumList.LDMode.ADD.ToString()) BtnEnableDissable(false, false, false, false, true);
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Checks the voucher date against the selected series type, the company period and the
        /// lock date, reporting through lcErrorOccured rather than a return value. The date is read
        /// from the picker's display text in dd/MM/yyyy form after Helper.year4Dig.
        /// </summary>
        private void JVDateCheck()
        {
            try
            {
                string lctype = null;
                DateTime SECTorDT = DateTime.ParseExact(Helper.year4Dig(this.dtpVchrDt.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                int m = SECTorDT.Month;
                int int_month = 0;
                DateTime sdt;
                if (this.leSeries.ItemsSource != null && this.leSeries.SelectedItem != null)
                {
                    lctype = (this.leSeries.SelectedItem as getSeriesmaster).SERIESTYPE;
                    // The flag is cleared only when a series is selected; otherwise it keeps the
                    // value from the previous check.
                    lcErrorOccured = false;
                    if (lctype != null)
                    {
                        // A Monthly series accepts only dates in its SERIESMONTH, e.g. SERIESMONTH
                        // 4 rejects any date whose month is not 4, whatever the year.
                        if (lctype.Trim() == "Monthly")
                        {
                            int_month = Convert.ToInt32((this.leSeries.SelectedItem as getSeriesmaster).SERIESMONTH);
                            if (m != int_month)
                            {
                                lcErrorOccured = true;
                                MessageHelper.Show("Series not available for the Series Month Selected", "Series Selection", leSeries);
                                return;
                            }
                        }
                        else if (lctype.Trim() == "Daily")
                        {
                            // A Daily series needs an exact DateTime match with SERIESDATE, so a
                            // stored time of day would never equal the parsed midnight date; a
                            // null SERIESDATE makes Value throw, which the catch turns into an
                            // error with no message.
                            sdt = ((DateTime?)(this.leSeries.SelectedItem as getSeriesmaster).SERIESDATE).Value;
                            if (SECTorDT != sdt)
                            {
                                lcErrorOccured = true;
                                MessageHelper.Show("Series not available for the Series Date Selected", "Series Selection", leSeries);
                                return;
                            }
                        }
                        else if (lctype.Trim() == "Yearly")
                        {
                        }
                    }
                    else lcErrorOccured = true;

                }
                DateTime dt = DateTime.ParseExact(Helper.year4Dig(this.dtpVchrDt.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime cmpstdt = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime cmpeddt = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB"));

                // TimeSpan.Days truncates toward zero; a voucher the day before the company start
                // gives days1 = -1 and is rejected.
                int days1 = (dt - cmpstdt).Days;
                int days2 = (dt - cmpeddt).Days;
                int days = (dt - ldLockDate).Days;

                if (days1 < 0)
                {
                    lcErrorOccured = true;
                    MessageHelper.Show("Voucher Date can not be Less than Setup Date", "Voucher Date", dtpVchrDt); 
                    return;
                }
                if (days2 > 0)
                {
                    lcErrorOccured = true;
                    MessageHelper.Show("Voucher Date can not be Greater than Setup Date", "Voucher Date", dtpVchrDt); 
                    return;
                }

                // A voucher dated on or before ldLockDate gives days <= 0 and is refused; the day
                // after it gives 1 and passes.
                if (days <= 0) 
                {
                    lcErrorOccured = true;
                    MessageHelper.Show("File has been Locked by System Administrator", "Voucher Date", dtpVchrDt); 
                    
                    return;
                }
            }
            catch (Exception ex)
            {
                // A date that cannot be parsed lands here, and setting the flag makes SaveCheck
                // block the save.
                lcErrorOccured = true;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Turns null, empty or blank values into a single space, so a missing cheque number
        /// becomes "~ ~" and no field between tildes is empty.
        /// </summary>
        private string MinSpace(string _Value)
        {
            if (string.IsNullOrWhiteSpace(_Value))
            {
                _Value = " ";
            }
            return _Value;
        }
        /// <summary>
        /// Returns true only when the voucher passes every check and lcString holds the entry
        /// records; each failure shows its message and returns false.
        /// </summary>
        private bool CommandValidate()
        {
            if (string.IsNullOrWhiteSpace(lcMode))
            {
                return false;
            }
            else
            {
                
                lcString = string.Empty;
                // Committing first pushes a cell still being edited into loBrowse22 before
                // CalcSummary runs and the rows are read.
                grvwAutoCashBank.CommitEditing();
                CalcSummary();
                if (SaveCheck())
                {
                    return false;
                }
                else
                {
                    int row = 1;
                    // Rows without a stored Temp number are numbered from 1 in ADD mode, and from
                    // EditRowMaxNo + 1 in EDIT mode so they follow the existing rows.
                    if (lcMode == EnumList.LDMode.EDIT.ToString()) row = EditRowMaxNo + 1;
                    if (loBrowse22.Count <= 0 || string.IsNullOrWhiteSpace(loBrowse22[0].AcName))
                    {
                        MessageHelper.Show("No Details exist", "Message", true, grAutoCashBank, grAutoCashBank.Columns["AcCode"]);
                        return false;
                    }
                    else
                    {
                        // A null branch selection throws here, and nothing in this method catches
                        // it.
                        string Branchcode = ((GetBranchMaster)leBranchMaster.SelectedItem).BRANCHCODE.ToString();
                        // Records are built only when both totals are present, above zero and
                        // exactly equal as doubles: 1500 and 1500 pass, while 1500 and 1499.99 go
                        // to the else branch.
                        if (txtPrchs.Content != null && !string.IsNullOrWhiteSpace(Convert.ToString(txtPrchs.Content)) && Convert.ToDouble(txtPrchs.Content) > 0 && txtSale.Content != null && !string.IsNullOrWhiteSpace(Convert.ToString(txtSale.Content)) && Convert.ToDouble(txtSale.Content) > 0 && Convert.ToDouble(txtPrchs.Content) == Convert.ToDouble(txtSale.Content))
                        {
                            // For lcCode BANKACCTS or CASH each written row also gets a contra
                            // record against the selected cash/bank account.
                            string Chequeymst =  "N";
                            if (lcCode == "BANKACCTS" || lcCode == "CASH")
                            {
                                Chequeymst = "Y";
                                
                            }
                            // The loop is bounded by the grid's visible row count but reads
                            // loBrowse22 by the same index, so the two must line up one to one.
                            for (int j = 0; j <= grAutoCashBank.VisibleRowCount - 1; j++)
                            {
                                // Rows marked "A" are exempt from the account check.
                                if (loBrowse22[j].CBGCOLOR != "A" && (string.IsNullOrWhiteSpace(loBrowse22[j].AcCode) || string.IsNullOrWhiteSpace(loBrowse22[j].AcName)))
                                {
                                    MessageHelper.Show("Account Code does not exist in the Master", "Message", true, grAutoCashBank, grAutoCashBank.Columns["AcCode"]);
                                    lcErrorOccured = true;
                                    return false;
                                }
                                // When third-party cheques are not accepted, rows whose InCode
                                // starts with "In" and have ClientBankDet set need bank, account
                                // and cheque for PGP, Cheque, Transfer or DD. An InCode shorter
                                // than two characters makes Substring throw.
                                if (!ThirdpartychqAccept && loBrowse22[j].InCode.Substring(0, 2) == "In" && loBrowse22[j].ClientBankDet == true)
                                {
                                    if ((string.IsNullOrWhiteSpace(loBrowse22[j].Bankcode) || string.IsNullOrWhiteSpace(loBrowse22[j].Account) || string.IsNullOrWhiteSpace(loBrowse22[j].Cheque)) && (cboMode.Text == "PGP" || cboMode.Text == "Cheque" || cboMode.Text == "Transfer" || cboMode.Text == "DD" ))
                                    {
                                        MessageHelper.Show("Client Bank/Client A/c No / Cheque No details does not leave empty", "Message", true, grAutoCashBank, grAutoCashBank.Columns["ValMember"]);
                                        return false;
                                    }
                                }
                                // Marking a zero row "A" in EDIT mode lets it pass the next test
                                // and be written with "Y" in its flag field.
                                if (lcMode == EnumList.LDMode.EDIT.ToString() && loBrowse22[j].DrAmount==0 && loBrowse22[j].CrAmount==0) loBrowse22[j].CBGCOLOR = "A";
                                // Only rows with an amount, or rows marked "A" in edit mode,
                                // become entries. Any other row falls to the else branch, where
                                // the checks below it only fire on negative amounts, so an empty
                                // row is skipped.
                                if (loBrowse22[j].DrAmount > 0 || loBrowse22[j].CrAmount > 0 || (lcMode == EnumList.LDMode.EDIT.ToString() && loBrowse22[j].CBGCOLOR == "A"))
                                {
                                    // Record layout:
                                    // AcCode~Dr~Cr~DrCr~R~Cheque~Bankcode~Account~Narration~Narrat2~Narrat3~Narrat4~row~Y/N~UTR~|,
                                    // e.g. "C01~0~500~Cr~R~ ~ ~ ~ ~ ~ ~ ~1~N~UTR~|" for a credit
                                    // of 500 with blank details.
                                    lcString = lcString + loBrowse22[j].AcCode + "~"; //Account id in Trans
                                    lcString = lcString + loBrowse22[j].DrAmount + "~";
                                    lcString = lcString + loBrowse22[j].CrAmount + "~";
                                    lcString = lcString + loBrowse22[j].DrCr + "~R~";
                                        lcString = lcString + MinSpace(loBrowse22[j].Cheque) + "~"; //Cheque no from Cash Book
                                        lcString = lcString + MinSpace(loBrowse22[j].Bankcode) + "~"; //client bank
                                        lcString = lcString + MinSpace(loBrowse22[j].Account) + "~"; //cheque Account number
                                        lcString = lcString + MinSpace(loBrowse22[j].Narration) + "~";
                                        lcString = lcString + MinSpace(loBrowse22[j].Narrat2) + "~";
                                        lcString = lcString + MinSpace(loBrowse22[j].Narrat3) + "~";
                                        lcString = lcString + MinSpace(loBrowse22[j].Narrat4) + "~";
                                    // A stored Temp number is kept as the row number; only rows
                                    // without one use the running counter.
                                    if (string.IsNullOrWhiteSpace(loBrowse22[j].Temp)) lcString = lcString + row;
                                    else lcString = lcString + loBrowse22[j].Temp;
                                    lcString =lcString + "~" + (loBrowse22[j].CBGCOLOR == "A" ? "Y" : "N") + "~" + txtUTRNo.Text + "~|";
                                // The counter advances only when this row consumed it, so
                                // numbering stays consecutive.
                                if (string.IsNullOrWhiteSpace(loBrowse22[j].Temp)) row += 1;
                                // The contra record uses the cash/bank OOWNCODE, swaps the row's
                                // amounts, fixes "Dr" and "P", uses row 0 and flag "N". A row
                                // crediting 500 yields "BANK~500~0~Dr~P~…~0~N~UTR~|".
                                if (Chequeymst == "Y") //bankacc or cash trans from here
                                    {
                                        string crX;
                                        crX = (leCashbank.SelectedItem as getClientlisttable).OOWNCODE + "~"; //bank account id
                                        crX = crX + loBrowse22[j].CrAmount + "~"; //cr amount and dr amount flips
                                        crX = crX + loBrowse22[j].DrAmount + "~Dr~P~";
                                        crX = crX + MinSpace(loBrowse22[j].Cheque) + "~";
                                        crX = crX + MinSpace(loBrowse22[j].Bankcode) + "~";
                                        crX = crX + MinSpace(loBrowse22[j].Account) + "~";
                                        crX = crX + MinSpace(loBrowse22[j].Narration) + "~";
                                        crX = crX + MinSpace(loBrowse22[j].Narrat2) + "~";
                                        crX = crX + MinSpace(loBrowse22[j].Narrat3) + "~";
                                        crX = crX + MinSpace(loBrowse22[j].Narrat4) + "~";
                                        crX = crX + "0~N~" + txtUTRNo.Text + "~|";
                                       
                                        // Contra records are put in front, so they gather at the
                                        // start of lcString in reverse row order; a null cash/bank
                                        // selection throws above.
                                        lcString = crX + lcString;
                                    }
                                }
                                else
                                {
                                    // Reached only for rows without a positive amount; zero rows
                                    // are skipped and negative amounts stop validation.
                                    if (loBrowse22[j].DrAmount < 0)
                                    {
                                        MessageHelper.Show("Debit Amount can not be less than or equal to zero", "Message", true, grAutoCashBank, grAutoCashBank.Columns["DrAmount"]);
                                        lcErrorOccured = true;
                                        return false;
                                    }
                                    if (loBrowse22[j].CrAmount < 0)
                                    {
                                        MessageHelper.Show("Credit Amount can not be less than or equal to zero", "Message", true, grAutoCashBank, grAutoCashBank.Columns["CrAmount"]);
                                        lcErrorOccured = true;
                                        return false;
                                    }
                                }
                            }
                        }
                        else
                        {
                            // Blank totals and unequal totals get different messages; both end the
                            // validation.
                            if (string.IsNullOrWhiteSpace(Convert.ToString(txtPrchs.Content)) | string.IsNullOrWhiteSpace(Convert.ToString(txtSale.Content)))
                            {
                                MessageHelper.Show("Debit & Credit Totals does not completed in Receipt Voucher", "Message", true, grAutoCashBank, grAutoCashBank.Columns["DrAmount"]);
                                return false;
                            }
                            else
                            {
                                MessageHelper.Show("Debit & Credit Totals do not tally Receipt Voucher Entry", "Message", true, grAutoCashBank, grAutoCashBank.Columns["DrAmount"]);
                                return false;
                            }
                        }

                        // lcString is empty when no row carried an amount.
                        if (string.IsNullOrEmpty(lcString))
                        {
                            MessageHelper.Show("Details does not completed for Saving", "Message", true, grAutoCashBank, grAutoCashBank.Columns["AcCode"]);
                            return false;
                        }
                        else
                        {
                            // Only for this exact licence value, the user is asked about a scanned
                            // cheque and a file picker opens; choosing a file sets ScanChqFileName
                            // to "JvSave_" plus a new GUID plus ".txt", and validation returns
                            // true in any case.
                            if (app.lcLicVal == "QUANENO-00001")
                            {
                                ErrorWindow.Result result = MessageHelper.Show("Would you like to Save Scan Cheque ?", "Import Completed", MsgBoxBtnType.YesNo);
                                Microsoft.Win32.OpenFileDialog sfd = new Microsoft.Win32.OpenFileDialog();
                                sfd.Filter = "All files (*.*)|*.*";
                                sfd.Multiselect = false;
                                if (sfd.ShowDialog() == true)
                                {
                                    ScanChqFileName = "JvSave_" + Guid.NewGuid().ToString() + ".txt";
                                }
                            }



                            return true;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Removes itself before reporting, so each subscription shows at most one upload error.
        /// </summary>
        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            MessageHelper.Show(e.Message);
        }
        /// <summary>
        /// Also removes itself on first call; IsLoading is cleared only when the item state is not
        /// "Uploaded" or an exception occurs.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            try
            {
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    MessageHelper.Show("Voucher Image has been uploaded");
                }
                else
                {
                    IsLoading = false;
                    MessageHelper.Show("File has not been uploaded");
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        bool SaveCheck()
        {
            try
            {
                if (string.IsNullOrWhiteSpace(this.txtvoucher.Text))
                {
                    MessageHelper.Show("Voucher Number cannot left empty", "Message", txtvoucher);
                    return true;
                }

                if (!string.IsNullOrWhiteSpace(this.txtvoucher.Text) && Convert.ToDouble(this.txtvoucher.Text) <= 0)
                {
                    MessageHelper.Show("Voucher Number should be Greater than Zero", "Message", txtvoucher);
                    return true;
                }

                if (string.IsNullOrWhiteSpace(this.txtDoc.Text))
                {
                    MessageHelper.Show("Voucher Number does not exist", "Message", txtvoucher);
                    return true;
                }
                // JVDateCheck returns nothing; its outcome is read only from lcErrorOccured.
                JVDateCheck();
                if (lcErrorOccured) return true;
                return false;
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return true;
            }
        }
        #endregion
    }
}
