/*
 * Handles edits in the receipt's voucher grid and tidies the screen when it closes. Every cell
 * change goes through one handler. It locks the header fields once the first row holds an account.
 * It rejects an account that matches the chosen cash/bank code. It keeps each row's debit and
 * credit amounts exclusive, limits bank choices to the row's client and pins the account number.
 * It starts an asynchronous duplicate-cheque check. The amount totals are recomputed on the
 * row-level changes that touch them. Dispose aborts the service clients, detaches the event
 * handlers and drops the control and data references.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.ServiceModel;
using System.Windows.Forms;
using System.Data;
using System.Globalization;

using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using AppControls;
using FenraTo.LDErrorWriter;
using DevExpress.XtraReports.UI;
using Model;
using DevExpress.Xpf.LayoutControl;
using FenraTo.DayToDayProxy;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.Bars;
using TalteTra;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Layout.Core;
using DevExpress.Xpf.Core;
using System.Reflection;
using System.Windows.Threading;
using DevExpress.Data.Filtering;

using DevExpress.Data.Async;
using DevExpress.Xpf.Controls;
using dtResult = System.Object;

namespace FenraTo.DayToDay.CBReceipt
{
    public partial class CBManualEntry
    {
        #region Refresh
        /// <summary>
        /// Central handler for every grid cell change. It first adjusts the header locks by row,
        /// then branches on the edited column's field name. Only one column branch runs per change.
        /// </summary>
        private void grvwAutoCashBank_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            // Scratch value that holds the amount being moved between the debit and credit sides
            // when DrCr flips.
            double lnDrAmount;
            // While lShowDtls is set, the grid is being filled from existing data, so edits are
            // not validated or propagated.
            if (lShowDtls)
                return;
            // The first row controls the header. Once it is valid, series and branch can no longer
            // change for this voucher.
            if (e.RowHandle == 0)
            {
                if (leSeries.IsEnabled)
                {
                    // Validates the voucher date. The result comes back through lcErrorOccured,
                    // which is read on the next line.
                    JVDateCheck();
                    // Series and branch are locked only when the date passed and the first row
                    // already has an account name resolved.
                    if (!lcErrorOccured && !string.IsNullOrWhiteSpace(loBrowse22[0].AcName))
                    {
                        leSeries.IsEnabled = leBranchMaster.IsEnabled = false;
                        // Branch is reopened only for a non-correlated entry, with a code present
                        // that does not begin with "In", and when branch selection is enabled.
                        // Otherwise both stay locked.
                        if (lnCorrelate == 0 && !string.IsNullOrWhiteSpace(lcCode))
                        {
                            if (lcCode.Substring(0, 2) != "In" && BranchEnable)
                                leBranchMaster.IsEnabled = true;
                        }
                    }
                    else
                        if (lcErrorOccured)
                            return;
                }
            }
            else if (e.RowHandle > 0)
            {
                // Adding or editing any later row freezes the branch, because rows below the first
                // must share its branch.
                if (leBranchMaster.IsEnabled)
                    leBranchMaster.IsEnabled = false;
            }

            if (e.Column.FieldName == "AcCode")
            {
                // A blank code goes to the else branch, which flags an error and resets the row.
                if (e.Value != null && !(e.Value.Equals(string.Empty)))
                {
                    // The account cannot be the same ledger as the selected cash/bank. Both codes
                    // are trimmed before comparing, so "B01 " and "B01" count as equal.
                    if ((leCashbank.SelectedItem as getClientlisttable).OOWNCODE.Trim() == (e.Value.ToString().Trim()))
                    {
                        grAutoCashBank.SetCellValue(e.RowHandle, colAcName.FieldName, string.Empty);
                        loBrowse22[e.RowHandle].AcName = string.Empty;
                        AppControls.MessageHelper.Show("Account Code and Bank code can not be same", "Message", true, grAutoCashBank,
                            grAutoCashBank.Columns["AcCode"]);
                        return;
                    }
                    // CellValChanged marks that the code came from a cell edit.
                    // CallfnVoucherClient then validates the code for this row.
                    CellValChanged = true;
                    CallfnVoucherClient(e.RowHandle, e.Value.ToString());
                }
                else
                {
                    // The error flag also makes the first-row date branch above return early on
                    // the next change.
                    lcErrorOccured = true;
                    AppControls.MessageHelper.Show("Account Code can not be left Empty", "Message", true, grAutoCashBank,
                        grAutoCashBank.Columns["AcCode"]);
                    // With no account, DrCr and the debit amount are locked and only the credit
                    // amount stays editable. Both amounts are zeroed so the row adds nothing to
                    // the totals.
                    colDrCr.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    colDrAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    colCrAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    loBrowse22[e.RowHandle].AcName = string.Empty;
                    loBrowse22[e.RowHandle].DrAmount = 0.00;
                    loBrowse22[e.RowHandle].CrAmount = 0.00;
                }
            }
            else if (e.Column.FieldName == "DrCr")
            {
                // Switching to Dr moves any credit already typed to the debit side. Example: a row
                // with Cr 500 switched to Dr ends with DrAmount 500 and CrAmount 0, and the totals
                // are recomputed.
                if ("Dr".Equals(e.Value))
                {
                    colDrAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    colCrAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    lnDrAmount = Convert.ToDouble(grAutoCashBank.GetCellValue(e.RowHandle, "CrAmount"));
                    if (lnDrAmount != 0)
                    {
                        loBrowse22[e.RowHandle].DrAmount = lnDrAmount;
                        loBrowse22[e.RowHandle].CrAmount = 0.00;
                        CalcSummary();
                    }
                    //Assign Cr as Dr case - cell value changed not fired so wrote it separately
                }
                else if ("Cr".Equals(e.Value))
                {
                    // Mirror of the Dr case. Switching to Cr moves a typed debit into CrAmount,
                    // clears DrAmount and recomputes.
                    colDrAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    colCrAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    lnDrAmount = Convert.ToDouble(grAutoCashBank.GetCellValue(e.RowHandle, "DrAmount"));
                    if (lnDrAmount != 0)
                    {
                        loBrowse22[e.RowHandle].CrAmount = lnDrAmount;
                        loBrowse22[e.RowHandle].DrAmount = 0.00;
                        CalcSummary();
                    }
                }
            }
            else if (e.Column.FieldName == "DrAmount")
            {
                //Check here whether Dr/Cr is changed and Cr value is zero then should be allowed to edit
                if (grAutoCashBank.GetCellValue(e.RowHandle, "DrCr").ToString() == "Cr")
                {
                    loBrowse22[e.RowHandle].DrAmount = 0;
                    e.Column.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    CalcSummary();
                    return;
                }
                // If the credit side is empty, the new debit only needs a recalculation. Otherwise
                // the credit is cleared so that only one side holds a value; that clearing step
                // does not call CalcSummary itself.
                if (Convert.ToDouble(grAutoCashBank.GetCellValue(e.RowHandle, "CrAmount")) == 0)
                    CalcSummary();
                else
                {
                    loBrowse22[e.RowHandle].CrAmount = 0;
                }
            }
            else if (e.Column.FieldName == "CrAmount")
            {
                //Check here whether Dr/Cr is changed and Cr value is zero then should be allowed to edit
                if (grAutoCashBank.GetCellValue(e.RowHandle, "DrCr").ToString() == "Dr")
                {
                    loBrowse22[e.RowHandle].CrAmount = 0;
                    e.Column.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    CalcSummary();
                    return;
                }
                if (Convert.ToDouble(grAutoCashBank.GetCellValue(e.RowHandle, "DrAmount")) == 0)
                    CalcSummary();
                else
                {
                    loBrowse22[e.RowHandle].DrAmount = 0;
                }
            }
            else if (e.Column.FieldName == "ValMember") //Allocate Bankname & BankCode
            {
                // Finds the chosen bank record by its ValMember key. If none matches, neither
                // branch below runs and the row is left unchanged.
                BankDetails ldrBankdetl = BankNameSC.Where(i => i.ValMember == Convert.ToString(e.Value)).FirstOrDefault();
                //Check if Account no exists with client code
                if (ldrBankdetl != null && !string.IsNullOrWhiteSpace(loBrowse22[e.RowHandle].AcCode) && (ldrBankdetl.ClientCode == loBrowse22[e.RowHandle].AcCode.Trim() || ThirdpartychqAccept))
                {
                    loBrowse22[e.RowHandle].Bankcode = ldrBankdetl.Bankcode;
                    loBrowse22[e.RowHandle].BankName = ldrBankdetl.BankName;
                    loBrowse22[e.RowHandle].Account = ldrBankdetl.Account;
                    grAutoCashBank.SetCellValue(e.RowHandle, colAcNo.FieldName, ldrBankdetl.Account);
                    grAutoCashBank.RefreshRow(e.RowHandle);
                }
                else if (!ThirdpartychqAccept && ldrBankdetl != null)
                {
                    // A bank that belongs to another client is rejected. The row then falls back
                    // to the first bank listed for its own client; if the client has none, the row
                    // keeps its previous bank fields.
                    AppControls.MessageHelper.Show("Selected Bank not available for this client");
                    BankDetails bank = BankNameSC.Where(i => i.ClientCode == loBrowse22[e.RowHandle].AcCode.Trim()).FirstOrDefault();
                    if (bank != null)
                    {
                        loBrowse22[e.RowHandle].ValMember = bank.ValMember;
                        loBrowse22[e.RowHandle].Bankcode = bank.Bankcode;
                        loBrowse22[e.RowHandle].BankName = bank.BankName;
                        loBrowse22[e.RowHandle].Account = bank.Account;
                        grAutoCashBank.SetCellValue(e.RowHandle, colAcNo.FieldName, bank.Account);
                    }
                }
            }
            else if (e.Column.FieldName == "Account" && !ThirdpartychqAccept && e.OldValue != e.Value) //Reset the Acc code to its actual one if changed
            {
                // A hand-edited account number is put back to the one stored for the row's chosen
                // bank record, or to the number the cell held before when no bank is chosen. The
                // number can only change through the bank selection.
                BankDetails ldrBankdetl = BankNameSC.Where(i => i.ValMember == loBrowse22[e.RowHandle].ValMember).FirstOrDefault();
                string lcAccount = ldrBankdetl != null ? ldrBankdetl.Account : Convert.ToString(e.OldValue);
                loBrowse22[e.RowHandle].Account = lcAccount;
                grAutoCashBank.SetCellValue(e.RowHandle, colAcNo.FieldName, lcAccount);
                AppControls.MessageHelper.Show("You cannot change the Bank Account Number");
            }
            else if (e.Column.FieldName == "Cheque" && !string.IsNullOrWhiteSpace(Convert.ToString(e.Value)))
            {
                // A new add-on service client is created for each non-blank cheque entry and
                // stored in loWebAddonSrv, which Dispose later aborts.
                loWebAddonSrv = ServiceFactory.CreateAddonServiceClient();

                // IsLoading stays set until the asynchronous duplicate check completes.
                IsLoading = true;

                loWebAddonSrv.DuplClientChqNoCompleted += loWebAddonSrv_DuplClientChqNoCompleted;
                // Sends the row's bank code, the cheque number and the document number. The row
                // handle is passed as the call's user state.
                loWebAddonSrv.DuplClientChqNoAsync(loBrowse22[e.RowHandle].Bankcode, Convert.ToString(e.Value),
                    txtDoc.Text, e.RowHandle);
            }
        }
        #endregion


        /// <summary>
        /// Stores the bank lookup that was clicked so that its popup can be filtered when it opens.
        /// Clicks after the screen starts closing are ignored.
        /// </summary>
        private void leBankName_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            if (sender != null && !isClosing)
            {
                mLookUpEdit = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                if (mLookUpEdit != null)
                    mLookUpEdit.PopupOpened += new RoutedEventHandler(mLookUpEdit_PopupOpened);
            }
        }

        /// <summary>
        /// When the bank popup opens, its ClientCode column is auto-filtered to the focused row's
        /// trimmed account code, so the list starts with that client's banks.
        /// </summary>
        void mLookUpEdit_PopupOpened(object sender, RoutedEventArgs e)
        {
            DevExpress.Xpf.Grid.GridControl clientGrid = mLookUpEdit.GetGridControl();
            clientGrid.Columns["ClientCode"].AutoFilterValue = loBrowse22[grvwAutoCashBank.FocusedRowHandle].AcCode.Trim();
            
        }


        /// <summary>
        /// Recomputes the two footer totals from the header amount and the grid rows. Only rows
        /// whose CBGCOLOR is "N" are counted.
        /// </summary>
        private void CalcSummary()
        {
            try
            {
                // Nothing is recomputed when there are no rows or when the header amount is blank,
                // so the labels keep their last values.
                if (loBrowse22 != null && loBrowse22.Count > 0 && !string.IsNullOrWhiteSpace(txtAmount.Text))
                {
                    // Example: header amount 1000 and counted rows with Dr 200 and Cr 50. txtPrchs
                    // shows "1,200.00" and txtSale shows "50.00". The invariant culture keeps the
                    // comma grouping and the dot decimal whatever the machine's locale.
                    double lfSale = Convert.ToDouble(txtAmount.Text) + loBrowse22.Where(y => y.CBGCOLOR == "N").Sum(x => x.DrAmount);
                    double lfPrchs = loBrowse22.Where(y => y.CBGCOLOR == "N").Sum(x => x.CrAmount);

                    txtPrchs.Content = lfSale.ToString("0,0.00", CultureInfo.InvariantCulture);
                    txtSale.Content = lfPrchs.ToString("0,0.00", CultureInfo.InvariantCulture);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                                              System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        public string GetTitle()
        {
            return "Cash Bank Receipt";
        }

        /// <summary>
        /// The series lookup is the control that takes focus first when the screen opens.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return (this.leSeries);
            }
        }

        /// <summary>
        /// Tears the screen down. Any member used after this call is null.
        /// </summary>
        public void Dispose()
        {
            // FormDispose is set before anything else is released.
            FormDispose = true;

            // Each service client is aborted before its completed handlers are removed, so pending
            // calls are dropped rather than left to finish.
            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.CashBankProcedureCompleted -= loWebSrv_CashBankProcedureCompleted;
                loWebSrv.CashBankPayDetailsCompleted -= loWebSrv_CashBankPayDetailsCompleted;
                loWebSrv.fnVoucherClientValidateCompleted -= loWebSrv_fnVoucherClientValidateCompleted;
                loWebSrv.getCashBankEditCompleted -= loWebSrv_getCashBankEditCompleted;
                loWebSrv = null;
            }

            if (loWebAddonSrv != null)
            {
                loWebAddonSrv.Abort();
                loWebAddonSrv.DuplClientChqNoCompleted -= loWebAddonSrv_DuplClientChqNoCompleted;
                loWebAddonSrv = null;
            }

            // Event handlers are detached while the controls are still referenced. The controls
            // are set to null further down.
            _NarrationMaster.GridDoubleClickHandler -= _NarrationMaster_GridDoubleClickHandler;
            grvwAutoCashBank.KeyDown -= grvwAutoCashBank_KeyDown;
            gcUds.SearchDone -= gcUds_SearchDone;
            gcUds.Closed -= gcUds_Closed;
            leSeries.SelectedIndexChanged -= leSeries_SelectedIndexChanged;

            grvwAutoCashBank.ShowingEditor -= grvwAutoCashBank_ShowingEditor;
            grvwAutoCashBank.CellValueChanging -= grvwAutoCashBank_CellValueChanging;
            grvwAutoCashBank.CellValueChanged -= grvwAutoCashBank_CellValueChanged;
            grAutoCashBank.CurrentColumnChanged -= grAutoCashBank_CurrentColumnChanged;

            grvwAutoCashBank.PreviewKeyPressed -= grvwAutoCashBank_PreviewKeyPressed;

            txtAmount.Validate -= txtAmount_Validate;
            chkAutoVoucher.Validate -= chkAutoVoucher_Validate;
            txtAmount.LostFocus -= txtAmount_LostFocus;
            leCashbank.SelectedIndexChanged -= leCashbank_SelectedIndexChanged;

            grvwAutoCashBank.ShowGridMenu -= grvwAutoCashBank_ShowGridMenu;
            addRowItem.ItemClick -= addRowItem_ItemClick;
            deleteRowItem.ItemClick -= deleteRowItem_ItemClick;
            leBankName.DefaultButtonClick -= leBankName_DefaultButtonClick;

            // Lookups and grids lose their items source and columns before their references are
            // dropped.
            if (leSeries != null)
            {
                leSeries.ItemsSource = null;
                if (leSeries.GetGridControl() != null)
                    leSeries.GetGridControl().Columns.Clear();
                leSeries = null;
            }


            txtvoucher.Text = null;
            txtvoucher = null;
            dtpVchrDt = null;
            if (leBranchMaster != null)
            {
                leBranchMaster.ItemsSource = null;
                leBranchMaster = null;
            }

            if (cboExchange != null)
            {
                cboExchange.ItemsSource = null;
                cboExchange.DisplayMember = null;
                cboExchange.ValueMember = null;
                cboExchange = null;
            }

            if (leCashbank != null)
            {
                leCashbank.ItemsSource = null;
                if (leCashbank.GetGridControl() != null)
                    leCashbank.GetGridControl().Columns.Clear();
                leCashbank = null;
            }

            txtDoc.Text = null;
            txtDoc = null;
            if (cboProduct != null)
            {
                cboProduct.ItemsSource = null;
                cboProduct.DisplayMember = null;
                cboProduct.ValueMember = null;
                cboProduct = null;
            }

            txtAmount.Text = null;
            txtAmount = null;
            chkAutoVoucher = null;
            txtNet = null;
            txtPrchs = null;
            txtSale = null;
            if (grAutoCashBank != null)
            {
                grAutoCashBank.TotalSummary.Clear();
                grAutoCashBank.ItemsSource = null;
                grAutoCashBank.Columns.Clear();
                grAutoCashBank = null;
                grvwAutoCashBank = null;
            }
            if (leBankName != null)
            {
                leBankName.ItemsSource = null;
                leBankName = null;
            }
            if (lePurpose != null)
            {
                lePurpose.ItemsSource = null;
                lePurpose = null;
            }

            if (grIndExchBal != null)
            {
                grIndExchBal.TotalSummary.Clear();
                grIndExchBal.ItemsSource = null;
                grIndExchBal.Columns.Clear();
                grIndExchBal = null;
                grvwIndExchBal = null;
            }

            if (grIndFirmBal != null)
            {
                grIndFirmBal.TotalSummary.Clear();
                grIndFirmBal.ItemsSource = null;
                grIndFirmBal.Columns.Clear();
                grIndFirmBal = null;
                grvwIndFirmBal = null;
            }

            OpenPrintWindow = null;

            loBrowse22 = null;
            // Working strings for voucher numbers, codes, narration and the scanned cheque file
            // are all cleared in one chained assignment.
            tcSubString = lcVoucherNo = lcCode = lcMode = lcString = lcSeriesBrCode =
                    LastSavedVoucher = FirstSavedVoucher = CurrentNarration = ScanChqFileName = null;

            if (gcUds != null)
            {
                gcUds.SearchDone -= gcUds_SearchDone;
                gcUds.Closed -= gcUds_Closed;
                gcUds.RadioButtonChecked -= gcUds_RadioButtonChecked;
                gcUds.ItemsSource = null;
                gcUds.GridControl.Columns.Clear();
                gcUds = null;
            }
            if (_NarrationMaster != null)
            {
                _NarrationMaster.GridControl.ItemsSource = null;
                _NarrationMaster.GridControl.Columns.Clear();
                _NarrationMaster = null;
            }

            BankNameSC = null;
            CashBanklist = null;
            listProduct = null;
            _Narration = null;

            if (SelCri != null)
            {
                SelCri.Clear();
                SelCri = null;
            }
            cboMode = null;
            // The stored bank lookup is released only when it still has a grid control; otherwise
            // its reference is kept.
            if (mLookUpEdit != null)
            {
                if (mLookUpEdit.GetGridControl() != null)
                {
                    mLookUpEdit.PopupOpened -= mLookUpEdit_PopupOpened;
                    mLookUpEdit.ItemsSource = null;
                    mLookUpEdit.GetGridControl().Columns.Clear();
                    mLookUpEdit = null;
                }
            }
            // The uploader's handlers are removed before it is disposed.
            if (objUploader != null)
            {
                objUploader.UploadError -= objUploader_UploadError;
                objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;
                objUploader.Dispose();
                objUploader = null;
            }
            colAcCode = colAcName = colAcNo = colBankName = colCheque = colCrAmount = colDrAmount = colDrCr = colNarrat2 = colNarrat3 = colNarrat4 = colNarration = null;
            addRowItem = null;
            app = null;
            crud = null;
            deleteRowItem = null;
            layoutItems = null;
            lyoutGrid = lyoutGridBott = lyoutTop = null;
        }
    }
}
