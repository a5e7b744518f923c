/*
 * Handles the server reply to a request for one cash/bank voucher and loads that voucher into the
 * manual-entry screen. A successful reply carries compressed grid rows plus a "~"-separated header
 * string (e.vCBDetail), whose fields are read by position to fill the date, amount, exchange,
 * product, branch, cash/bank account, mode and purpose selectors. After the header is loaded, the
 * grid columns and buttons are locked or unlocked according to lcMode ("EDIT" or "DEL"), the zoom
 * flag, reconciliation state and the import source. An attached image or PDF is shown in the
 * matching viewer. A "View" user state then makes the grid read-only, whether the call succeeded
 * or failed.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid.LookUp;
using FenraTo.DayToDayProxy;
using Model;
using System;
using System.Collections.Generic;
using System.IO;
using System.Collections.ObjectModel;
using System.Data;
using System.Globalization;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Threading;

namespace FenraTo.DayToDay.CBReceipt
{
    #region CBManualEntry
    public partial class CBManualEntry : BaseControl
    {
        void loWebSrv_getCashBankEditCompleted(object sender, getCashBankEditCompletedEventArgs e)
        {
            // The handler removes itself so it runs once per request; the caller has to subscribe
            // it again before the next getCashBankEdit call.
            loWebSrv.getCashBankEditCompleted -= new EventHandler<getCashBankEditCompletedEventArgs>(loWebSrv_getCashBankEditCompleted);
            // Stays null on a server error or a failed decompression, so the View block below must
            // guard against a null list.
            List<CashBankFillGrid> lists = null;
            if (e.Error != null)
            {
                // On error in zoom mode, the header, series and voucher number are unlocked again
                // so the user can pick another voucher.
                if (ZoomFlag)
                {
                    DisableHead(false);
                    leSeries.IsEnabled = true;
                    txtvoucher.IsEnabled = true;
                    // A voucher from a financial year other than the current company's gets all
                    // five buttons disabled.
                    if (!string.IsNullOrEmpty(lcFinyear) && lcFinyear != CurrentCompany.FinancialYear)
                    {
                        BtnEnableDissable(false, false, false, false, false);
                    }
                }
                MessageHelper.Show(e.Error.Message, "Message ", txtvoucher);
                // Focus is queued on the dispatcher so it happens after the message box has been
                // handled, not while it is open.
                this.Dispatcher.BeginInvoke(new Action(() => { txtvoucher.Focus(); }));
            }
            else if (DeCompressor.Execute<List<CashBankFillGrid>>(e.Result, out lists, true, "", ""))
            {
                // Header fields by index: 0 date, 1 exchange code, 2 amount, 4 product code, 5
                // branch code, 6 contra flag "Y", 7 cash/bank own code, 8 bank reco number, 9
                // entry number, 10 mode criteria, 11 purpose code, 12 to 15 numeric flags.
                string lcCBDetail = e.vCBDetail;
                string[] items = lcCBDetail.Split(new string[] { "~" }, StringSplitOptions.None);
                if (ZoomFlag)
                {
                    DisableHead(false);
                    leBranchMaster.IsEnabled = false;
                    if (!string.IsNullOrEmpty(lcFinyear) && lcFinyear != CurrentCompany.FinancialYear)
                    {
                        BtnEnableDissable(false, false, false, false, false);
                    }
                    // The date is parsed as day-first dd/MM/yyyy with en-GB culture, so
                    // "05/03/2024" means 5 March. ParseExact throws if the text has any other
                    // shape.
                    dtpVchrDt.EditValue = DateTime.ParseExact(items[0], "dd/MM/yyyy", new CultureInfo("en-GB"));
                    // Zoom mode makes every grid column read-only here, but colAcCode is turned
                    // back on further down.
                    colAcCode.AllowEditing = colAcName.AllowEditing = colDrCr.AllowEditing =
                    colDrAmount.AllowEditing = colCrAmount.AllowEditing = colNarration.AllowEditing =
                    colNarrat2.AllowEditing = colNarrat3.AllowEditing = colNarrat4.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
                // lcCode is cleared for a normal voucher and is set to "BANKACCTS" later only for
                // contra entries in edit mode.
                lcCode = string.Empty;
                if (!ZoomFlag)
                    crud.SetEnable(ButtonType.Save, true);
                leSeries.IsEnabled = false;
                txtvoucher.IsEnabled = false;
                this.loBrowse22 = new ObservableCollection<CashBankFillGrid>(lists);
                // The last row's Temp value becomes the highest row number, which sets the
                // starting point for rows added later.
                this.EditRowMaxNo = Convert.ToInt32(this.loBrowse22[this.loBrowse22.Count - 1].Temp);
                // Any row whose InCode starts with "In" turns off BranchEnable, which keeps the
                // branch selector locked below.
                if (this.loBrowse22.Where(x => x.InCode.Substring(0, 2) == "In").FirstOrDefault() != null)
                    this.BranchEnable = false;
                grAutoCashBank.ItemsSource = loBrowse22;
                // When third-party cheques are not accepted, the bank list is rebuilt from this
                // voucher only; otherwise rows are added to the existing list.
                if (!this.ThirdpartychqAccept)
                    BankNameSC = new List<BankDetails>();
                foreach (var item in loBrowse22)
                {
                    #region Bank Name
                    // The UTR box is overwritten on every row, so the last row's value is the one
                    // left showing.
                    txtUTRNo.Text = item.cutrnumber;
                    // Bank entries are de-duplicated by client code plus the trimmed bank code and
                    // account joined together; for example, "SBI " + " 123" gives "SBI123".
                    BankDetails Clientbanksc = BankNameSC.Where(p => p.ClientCode == item.AcCode && p.ValMember == item.Bankcode.Trim() + item.Account.Trim()).FirstOrDefault();
                    if (Clientbanksc == null)
                        BankNameSC.Add(new BankDetails
                        {
                            ClientCode = item.AcCode,
                            Bankcode = item.Bankcode,
                            BankName = item.BankName,
                            Account = item.Account,
                            ValMember = (item.Bankcode.Trim() + item.Account.Trim()),
                        });
                    #endregion                   
                }
                (colBankName.EditSettings as LookUpEditSettings).ItemsSource = BankNameSC;
                #region Header Details

                // Each selector is matched by a linear scan over its ItemsSource, and the scan
                // stops at the first matching code. If nothing matches, the selection is left
                // unchanged.
                IEnumerable<getExchangemaster> exchangeList = (IEnumerable<getExchangemaster>)cboExchange.ItemsSource;
                for (int i = 0; i < exchangeList.Count(); i++)
                {
                    if (items[1].Trim() == exchangeList.ToList()[i].CODE)
                    {
                        cboExchange.SelectedIndex = i;
                        break;
                    }
                }

                IEnumerable<GetProductMaster> productList = (IEnumerable<GetProductMaster>)cboProduct.ItemsSource;
                for (int i = 0; i < productList.Count(); i++)
                {
                    if (items[4].Trim() == productList.ToList()[i].NPRODUCTCODE.ToString())
                    {
                        cboProduct.SelectedIndex = i;
                        break;
                    }
                }
                IEnumerable<GetBranchMaster> branchList = (IEnumerable<GetBranchMaster>)leBranchMaster.ItemsSource;
                for (int i = 0; i < branchList.Count(); i++)
                {
                    if (items[5].Trim() == branchList.ToList()[i].BRANCHCODE)
                    {
                        leBranchMaster.SelectedIndex = i;
                        // The branch is locked only when it matches and BranchEnable is false;
                        // with no match the enabled state set above stays as it was.
                        leBranchMaster.IsEnabled = BranchEnable;
                        break;
                    }
                }

                 var crougpList = leCashbank.ItemsSource as List<getClientlisttable>;
                for (int i = 0; i < crougpList.Count; i++)
                {
                    if (items[7].Trim() == crougpList[i].OOWNCODE.Trim())
                    {
                        leCashbank.SelectedIndex = i;
                        break;
                    }
                }


                txtAmount.Text = items[2];
                // The amount's LostFocus handler is called directly so that its handling of a
                // newly entered amount also runs for the loaded value.
                txtAmount_LostFocus(new object(), new RoutedEventArgs());
                // The debit total includes the header amount; for example, rows with Dr 100 and 50
                // and an amount of "250" show 400.00.
                txtPrchs.Content = (lists.Sum(CashBankFillGrid => CashBankFillGrid.DrAmount) + Convert.ToDouble(txtAmount.Text)).ToString("n2");
                txtSale.Content = lists.Sum(CashBankFillGrid => CashBankFillGrid.CrAmount).ToString("n2");
                colAcCode.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                dtpVchrDt.EditValue = DateTime.ParseExact(items[0], "dd/MM/yyyy", new CultureInfo("en-GB"));
                #region Mode
                // This loop has no break, so if several criteria match, the last one wins.
                for (int j = 0; j < SelCri.Count; j++)
                {
                    if (SelCri[j].Criteria.Trim() == Convert.ToString(items[10]).Trim())
                        cboMode.SelectedIndex = j;
                }
                #endregion

                #region Purpose Code
                IEnumerable<Purposecode> PurposeList = lePurpose.ItemsSource as IEnumerable<Purposecode>;
                for (int i = 0; i < PurposeList.Count(); i++)
                {
                    if (items[11] == PurposeList.ToList()[i].NCODE.ToString())
                    {
                        lePurpose.SelectedIndex = i;
                        break;
                    }
                }
                #endregion

                // These four header fields must be numeric text, or Convert throws.
                this.ChequBounce = Convert.ToInt16(items[12]);
                this.EntryType = Convert.ToInt16(items[13]);
                this.AutoVoucherNo = Convert.ToInt64(items[14]);
                this.nImportFrom = Convert.ToInt16(items[15]);

                #region Image Display
                // The attachment counts as a PDF when bpdf has a .pdf extension in either case.
                // The bytes are written under a generated name in the download folder, and the
                // viewer then loads that file. Any other extension is shown as an image.
                if (lists != null && lists.Count > 0 && lists[0].bImage != null)
                {
                    if (Path.GetExtension(lists[0].bpdf) == ".pdf" || (Path.GetExtension(lists[0].bpdf) ?? "").ToUpper() == ".PDF")
                    {
                        this.lcFileName = bllBase.getFileName() + ".PDF";
                        File.WriteAllBytes(bllBase.getDownloadPath() + lcFileName, lists[0].bImage);
                        this.pdfViewer.DocumentSource = new Uri(bllBase.getDownloadPath() + lcFileName);
                        this.lyImage.Visibility = System.Windows.Visibility.Collapsed;
                    }
                    else
                    {
                        ImageCtrl.bImage = lists[0].bImage;
                        imagebox1.ImageByte = lists[0].bImage;
                        this.lypdf.Visibility = System.Windows.Visibility.Collapsed;
                    }
                }
                #endregion
                #endregion
                #region Edit \Delete \Delete
                // Edit mode: the exchange (and for correlated series also the cash/bank account)
                // is locked when the selected series has NCORRELATE "Y".
                if (lcMode == "EDIT")
                {
                    if ((leSeries.SelectedItem as getSeriesmaster).NCORRELATE == "Y")
                        cboExchange.IsEnabled = leCashbank.IsEnabled = false;
                    else
                        cboExchange.IsEnabled = true;
                    string[] items2;

                    // For a contra voucher (field 6 "Y"), the contra detail's fields 2 and 3
                    // supply the contra reco and entry numbers.
                    if (items[6] == "Y" && !string.IsNullOrWhiteSpace(e.ContraDetail))
                    {
                        string contraItems = e.ContraDetail;
                        items2 = contraItems.Split(new string[] { "~" }, StringSplitOptions.None);
                        ContraBankReco = Convert.ToInt32(items2[2]);
                        ContraEntryNumber = Convert.ToInt32(items2[3]);
                    }
                    // A voucher counts as reconciled when its own reco number is not "0" or its
                    // contra side is reconciled. Only narrations (and the account code on
                    // non-contra vouchers) stay editable. The early return skips the rest of the
                    // edit setup, the DEL block and the View block.
                    if (items[8] != "0" || this.ContraBankReco != 0)
                    {
                        BankReco = Convert.ToInt32(items[8]);
                        EntryNumber = Convert.ToInt32(items[9]);
                        ReconcileEntry = true;
                        DisableHead(false);
                        lePurpose.IsEnabled= cboExchange.IsEnabled = true;
                        cboExchange.IsReadOnly = false;
                        colAcName.AllowEditing = colDrCr.AllowEditing = colDrAmount.AllowEditing =
                            colCrAmount.AllowEditing = colBankName.AllowEditing = colAcNo.AllowEditing =
                            colCheque.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        colAcCode.AllowEditing = colNarration.AllowEditing = colNarrat2.AllowEditing =
                           colNarrat3.AllowEditing = colNarrat4.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        if (items[6] == "Y")
                        {
                            lcCode = "BANKACCTS";
                            colAcCode.AllowEditing = colDrCr.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            MessageHelper.Show("This is Reconciled Contra Entry so you can able to edit only Narrations", "Message", true, grAutoCashBank, colNarration);
                        }
                        else
                            MessageHelper.Show("This is Reconcile Entry so you can edit only Narrations", "Message", true, grAutoCashBank, colNarration);
                        return;
                    }
                    BtnEnableDissable(false, false, false, true, true);
                    AllowEditGrid();
                    // The Dr/Cr column gets a two-item combo built from plain rows whose DrCr is
                    // "Dr" or "Cr", using that property as both display and value.
                    List<CashBankFillGrid> lists1 = new List<CashBankFillGrid>();
                    lists1.Add(new CashBankFillGrid { DrCr = "Dr" });
                    lists1.Add(new CashBankFillGrid { DrCr = "Cr" });

                    ComboBoxEditSettings DrCrCbo = new ComboBoxEditSettings();
                    DrCrCbo.DisplayMember = DrCrCbo.ValueMember = "DrCr";
                    DrCrCbo.ItemsSource = lists1;
                    DrCrCbo.ImmediatePopup = DrCrCbo.AutoComplete = true;
                    colDrCr.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    colDrCr.EditSettings = DrCrCbo;
                    // The first row's side decides which amount column can be edited: a "Cr" first
                    // row allows only credit amounts, and "Dr" allows only debit amounts.
                    if (loBrowse22[0].DrCr == "Cr")
                    {
                        colDrAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        colCrAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    }
                    else if (loBrowse22[0].DrCr == "Dr")
                    {
                        colDrAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        colCrAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }

                    colBankName.AllowEditing = colCheque.AllowEditing = colNarration.AllowEditing =
                        colNarrat2.AllowEditing = colNarrat3.AllowEditing =
                        colNarrat4.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    colAcNo.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    lcCode = items[6] == "Y" ? "BANKACCTS" : "";
                    // On a contra voucher, the account, side, bank, cheque and account number stay
                    // locked even in edit mode.
                    if (items[6] == "Y")
                    {
                        lcCode = "BANKACCTS";
                        colAcCode.AllowEditing = colDrCr.AllowEditing = colBankName.AllowEditing =
                            colCheque.AllowEditing = colAcNo.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }
                    #region Image
                    // A new image control is created before the attachment is loaded, so an image
                    // from an earlier voucher does not carry over.
                    ImageCtrl = new ImageCtrl();
                    if (lists != null && lists.Count > 0 && lists[0].bImage != null)
                    {
                        if (Path.GetExtension(lists[0].bpdf) == ".pdf" || (Path.GetExtension(lists[0].bpdf) ?? "").ToUpper() == ".PDF")
                        {
                            this.lcPdfFile = bllBase.getFileName() + ".PDF";
                            File.WriteAllBytes(bllBase.getDownloadPath() + lcPdfFile, lists[0].bImage);
                            this.pdfViewer.DocumentSource = new Uri(bllBase.getDownloadPath() + lcPdfFile);
                            this.lgimagepdf.Visibility = System.Windows.Visibility.Collapsed;
                        }
                        else
                        {
                            ImageCtrl.bImage = lists[0].bImage;
                            imagebox1.ImageByte = lists[0].bImage;
                            this.lgpdf.Visibility = System.Windows.Visibility.Collapsed;
                        }
                    }
                    #endregion
                    // Vouchers with import source 1 lock the amount and every grid column except
                    // the cheque number.
                    if (nImportFrom == 1)
                    {
                        txtAmount.IsEnabled = false;
                        colCheque.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        colCrAmount.AllowEditing = colDrAmount.AllowEditing = colAcCode.AllowEditing =
                        colDrCr.AllowEditing = colAcNo.AllowEditing = colBankName.AllowEditing = colNarration.AllowEditing =
                        colNarrat2.AllowEditing = colNarrat3.AllowEditing = colNarrat4.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }
                    #endregion
                }
                #region Del
                // Delete mode leaves only the last button enabled and makes the grid read-only.
                if (lcMode == "DEL")
                {
                    BtnEnableDissable(false, false, false, false, true);
                    colAcCode.AllowEditing = colAcName.AllowEditing = colDrCr.AllowEditing =
                        colDrAmount.AllowEditing = colCrAmount.AllowEditing = colNarration.AllowEditing =
                        colNarrat2.AllowEditing = colNarrat3.AllowEditing = colNarrat4.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
                #endregion
            }
            #region View
            // This block runs after both the success and error paths. The "View" state is the user
            // state passed with the request, and in this state the grid is read-only.
            if (e.UserState.ToString() == "View")
            {

                if (lists != null && lists.Count > 0 && lists[0].bImage != null)
                {
                    if (Path.GetExtension(lists[0].bpdf) == ".pdf" || (Path.GetExtension(lists[0].bpdf) ?? "").ToUpper() == ".PDF")
                    {
                        this.lcPdfFile = bllBase.getFileName() + ".pdf";
                        File.WriteAllBytes(bllBase.getDownloadPath() + lcPdfFile, lists[0].bImage);
                        this.pdfViewer.DocumentSource = new Uri(bllBase.getDownloadPath() + lcPdfFile);
                        this.lgimagepdf.Visibility = System.Windows.Visibility.Collapsed;
                    }
                    else
                    {
                        ImageCtrl = new ImageCtrl();
                        ImageCtrl.bImage = lists[0].bImage;
                        imagebox1.ImageByte = lists[0].bImage;
                        this.lgpdf.Visibility = System.Windows.Visibility.Collapsed;
                    }
                }

                colAcCode.AllowEditing = colAcName.AllowEditing = colDrCr.AllowEditing = colDrAmount.AllowEditing = 
                    colCrAmount.AllowEditing =colNarration.AllowEditing = colNarrat2.AllowEditing = 
                    colNarrat3.AllowEditing = colNarrat4.AllowEditing = DevExpress.Utils.DefaultBoolean.False;

                // A maker-checker message from the server is shown, and the last two buttons are
                // enabled.
                if (!string.IsNullOrWhiteSpace(e.CheckerMaker))
                {
                    BtnEnableDissable(false, false, false, true, true);
                    MessageHelper.Show(e.CheckerMaker);
                }
            }
            #endregion
        }
    }
    #endregion
}
