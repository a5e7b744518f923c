/*
 * Loads a saved cash/bank payment voucher, returned by a service call, into the manual entry
 * screen. The callback decompresses the rows into loBrowse22 and binds them to the grid. It
 * rebuilds the bank lookup list and restores the header controls from a "~"-separated detail
 * string. In edit mode it then sets which grid columns stay editable, based on the reconcile and
 * contra flags. ShowAttachment shows the first row's stored PDF or image, and the small predicates
 * match BankDetails entries against grid rows or edited cells.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Collections.ObjectModel;
using System.Windows.Markup;
using System.Globalization;
using DevExpress.Xpf.Editors;
using AppControls;
using Model;
using System.Windows.Threading;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Utils;
using FenraTo.DayToDayProxy;

namespace FenraTo.DayToDay.CBPayment
{
    public partial class CBPayManualEntry : BaseControl
    {
        /// <summary>
        /// Only Mode "View" is checked here; edit and delete handling is chosen by the lcMode
        /// field.
        /// </summary>
        private void GetCashBankEdit_Completed(string Mode, object src, getCashBankEditCompletedEventArgs e)
        {
            List<CashBankFillGrid> loData = null;

            // On error loData stays null, so the View block at the end still runs, but
            // ShowAttachment returns at once.
            if (e.Error != null)
            {
                if (ZoomFlag)
                {
                    DisableHead(false);
                    leSeries.IsEnabled = true;
                    txtvoucher.IsEnabled = true;
                    // When a financial year is loaded and differs from the company's current year,
                    // all five toolbar buttons are disabled.
                    if (!string.IsNullOrEmpty(lcFinyear) && lcFinyear != CurrentCompany.FinancialYear)
                    {
                        BtnEnableDissable(false, false, false, false, false);
                    }
                }
                MessageHelper.Show(e.Error.Message, "Message", txtvoucher);
            }
            else if (DeCompressor.Execute<List<CashBankFillGrid>>(e.Result, out loData, true, "", ""))
            {
                // Positions used below: 0 date, 1 exchange code, 2 amount, 3 cheque, 4 product
                // code, 5 branch code, 6 contra flag "Y", 7 cash/bank own code, 8 bank reco, 9
                // entry number, 10 mode criteria, 11 purpose code, 12 cheque bounce, 13 entry
                // type, 14 auto voucher number.
                string[] lsDetail = e.vCBDetail.Split(new string[] { "~" }, StringSplitOptions.None);

                if (ZoomFlag)
                {
                    DisableHead(false);
                    leBranchMaster.IsEnabled = false;
                    if (!string.IsNullOrEmpty(lcFinyear) && lcFinyear != CurrentCompany.FinancialYear)
                    {
                        BtnEnableDissable(false, false, false, false, false);
                    }
                    // The date must be exactly dd/MM/yyyy, or ParseExact throws.
                    dtpVchrDt.EditValue = DateTime.ParseExact(lsDetail[0], "dd/MM/yyyy", new CultureInfo("en-GB"));
                    colAcCode.AllowEditing = colAcName.AllowEditing = colDrCr.AllowEditing = colDrAmount.AllowEditing = colCrAmount.AllowEditing
                        = colNarration.AllowEditing = colNarrat2.AllowEditing = colNarrat3.AllowEditing = colNarrat4.AllowEditing = DefaultBoolean.False;
                }

                lcCode = string.Empty;
                leSeries.IsEnabled = false;
                txtvoucher.IsEnabled = false;

                // EditRowMaxNo is taken from the last row's Temp, so a last row with Temp "7"
                // gives 7; with no rows it keeps its previous value.
                loBrowse22 = new ObservableCollection<CashBankFillGrid>(loData);
                if (loBrowse22 != null && loBrowse22.Count > 0)
                    EditRowMaxNo = Convert.ToInt32(loBrowse22[loBrowse22.Count - 1].Temp);

                // If any row's InCode starts with "In", the branch is locked. Every InCode needs
                // at least two characters, or Substring throws.
                if (loBrowse22.Where(x => x.InCode.Substring(0, 2) == "In").FirstOrDefault() != null)
                    BranchEnable = false;

                grAutoCashBank.ItemsSource = loBrowse22;

                // When third-party cheques are not accepted, the list is rebuilt from scratch;
                // otherwise new banks are appended to the existing list.
                if (!ThirdpartychqAccept)
                    BankNameSC = new List<BankDetails>();

                foreach (CashBankFillGrid item in loBrowse22)
                {
                    // Entries are de-duplicated on client code plus ValMember. A new entry's
                    // ValMember joins the trimmed bank code and account, so "B01 " and "123" give
                    // "B01123".
                    BankDetails loBank = BankNameSC.Where(x => x.ClientCode == item.AcCode && x.ValMember == item.ValMember).FirstOrDefault();
                    if (loBank == null)
                    {
                        BankNameSC.Add(new BankDetails
                        {
                            ClientCode = item.AcCode,
                            Bankcode = item.Bankcode,
                            BankName = item.BankName,
                            Account = item.Account,
                            ValMember = item.Bankcode.Trim() + item.Account.Trim()
                        });
                    }
                }
                ((LookUpEditSettings)colBankName.EditSettings).ItemsSource = BankNameSC;

                // Each lookup loop below selects the first item whose code matches; if nothing
                // matches, the control keeps its current selection.
                List<getExchangemaster> loExchange = (List<getExchangemaster>)cboExchange.ItemsSource;
                for (int j = 0; j < loExchange.Count; j++)
                {
                    if (lsDetail[1].Trim() == loExchange[j].CODE)
                    {
                        cboExchange.SelectedIndex = j;
                        break;
                    }
                }

                List<GetProductMaster> loProduct = (List<GetProductMaster>)cboProduct.ItemsSource;
                for (int j = 0; j < loProduct.Count; j++)
                {
                    if (lsDetail[4].Trim() == loProduct[j].NPRODUCTCODE.ToString())
                    {
                        cboProduct.SelectedIndex = j;
                        break;
                    }
                }

                List<GetBranchMaster> loBranch = (List<GetBranchMaster>)leBranchMaster.ItemsSource;
                for (int j = 0; j < loBranch.Count; j++)
                {
                    if (lsDetail[5].Trim() == loBranch[j].BRANCHCODE)
                    {
                        leBranchMaster.SelectedIndex = j;
                        // Branch editability is only applied when a matching branch is found.
                        leBranchMaster.IsEnabled = BranchEnable;
                        break;
                    }
                }

                List<getClientlisttable> loCashBank = leCashbank.ItemsSource as List<getClientlisttable>;
                for (int n = 0; n < loCashBank.Count; n++)
                {
                    if (lsDetail[7].Trim() == loCashBank[n].OOWNCODE.Trim())
                    {
                        leCashbank.SelectedIndex = n;
                        break;
                    }
                }

                List<Purposecode> loPurpose = lePurpose.ItemsSource as List<Purposecode>;
                for (int p = 0; p < loPurpose.Count; p++)
                {
                    // Unlike the other lookups, the purpose code is compared without trimming.
                    if (lsDetail[11] == loPurpose[p].NCODE.ToString())
                    {
                        lePurpose.SelectedIndex = p;
                        break;
                    }
                }

                // These conversions throw if the detail fields are not numeric.
                ChequBounce = Convert.ToInt16(lsDetail[12]);
                EntryType = Convert.ToInt16(lsDetail[13]);
                AutoVoucherNo = Convert.ToInt64(lsDetail[14]);

                txtAmount.Text = lsDetail[2];
                // Runs the amount field's lost-focus handler directly, as if the user had left the
                // field.
                txtAmount_LostFocus(new object(), null);
                txtCheque.Text = lsDetail[3].Trim();

                // The purchase label is the sum of the debit amounts. The sale label is the credit
                // sum plus the header amount, so credits of 200 and an amount of 600 show
                // "800.00".
                txtPrchs.Content = loData.Sum(CashBankFillGrid => CashBankFillGrid.DrAmount).ToString("n2");
                txtSale.Content = (loData.Sum(CashBankFillGrid => CashBankFillGrid.CrAmount) + Convert.ToDouble(txtAmount.Text)).ToString("n2");

                colAcCode.AllowEditing = DefaultBoolean.True;
                // The date is set again here so the non-zoom path also gets it.
                dtpVchrDt.EditValue = DateTime.ParseExact(lsDetail[0], "dd/MM/yyyy", new CultureInfo("en-GB"));

                // There is no break, so if several criteria match, the last match wins.
                for (int q = 0; q < SelCri.Count; q++)
                {
                    if (SelCri[q].Criteria.Trim() == Convert.ToString(lsDetail[10]).Trim())
                        cboMode.SelectedIndex = q;
                }

                ShowAttachment(loData, ".PDF", false);

                if (lcMode == "EDIT")
                {
                    // A series with NCORRELATE "Y" locks both the exchange and the cash/bank
                    // selectors.
                    if ((leSeries.SelectedItem as getSeriesmaster).NCORRELATE == "Y")
                    {
                        cboExchange.IsEnabled = leCashbank.IsEnabled = false;
                    }
                    else
                    {
                        cboExchange.IsEnabled = true;
                    }

                    if (lsDetail[6] == "Y" && !string.IsNullOrWhiteSpace(e.ContraDetail))
                    {
                        // Only fields 2 and 3 of the contra detail are read, as the contra reco
                        // flag and the contra entry number.
                        string[] lsContra = e.ContraDetail.Split(new string[] { "~" }, StringSplitOptions.None);
                        ContraBankReco = Convert.ToInt32(lsContra[2]);
                        ContraEntryNumber = Convert.ToInt32(lsContra[3]);
                    }

                    // An entry counts as reconciled when its own reco field is not "0" or its
                    // contra side is reconciled. This branch returns early, so the grid setup, the
                    // Print enabling and the View block below are skipped.
                    if (lsDetail[8] != "0" || ContraBankReco != 0)
                    {
                        BankReco = Convert.ToInt32(lsDetail[8]);
                        EntryNumber = Convert.ToInt32(lsDetail[9]);
                        ReconcileEntry = true;
                        DisableHead(false);
                        lePurpose.IsEnabled = cboExchange.IsEnabled = true;
                        cboExchange.IsReadOnly = false;

                        colAcName.AllowEditing = colDrCr.AllowEditing = colDrAmount.AllowEditing = colCrAmount.AllowEditing
                            = colBankName.AllowEditing = colAcNo.AllowEditing = colCheque.AllowEditing = DefaultBoolean.False;
                        colAcCode.AllowEditing = colNarration.AllowEditing = colNarrat2.AllowEditing = colNarrat3.AllowEditing
                            = colNarrat4.AllowEditing = DefaultBoolean.True;

                        if (!ZoomFlag)
                            BtnEnableDissable(false, false, false, false, true);

                        // A reconciled contra entry also locks account code and Dr/Cr, so only the
                        // narrations remain editable.
                        if (lsDetail[6] == "Y")
                        {
                            lcCode = "BANKACCTS";
                            colAcCode.AllowEditing = colDrCr.AllowEditing = DefaultBoolean.False;
                            MessageHelper.Show("This is Reconciled Contra Entry so you can able to edit only Narrations", "Message", true, grAutoCashBank, colNarration);
                        }
                        else
                        {
                            MessageHelper.Show("This is Reconcile Entry so you can able to edit Account Code & Narrations", "Message", true, grAutoCashBank, colAcCode);
                        }
                        return;
                    }

                    // Unreconciled edit: the grid is opened up column by column below.
                    if (!ZoomFlag)
                        BtnEnableDissable(false, false, false, true, true);

                    AllowEditGrid();

                    // The Dr/Cr column editor is backed by two rows that carry only the "Dr" and
                    // "Cr" values.
                    List<CashBankFillGrid> loDrCr = new List<CashBankFillGrid>();
                    loDrCr.Add(new CashBankFillGrid { DrCr = "Dr" });
                    loDrCr.Add(new CashBankFillGrid { DrCr = "Cr" });

                    ComboBoxEditSettings loDrCrSettings = new ComboBoxEditSettings();
                    loDrCrSettings.DisplayMember = loDrCrSettings.ValueMember = "DrCr";
                    loDrCrSettings.ItemsSource = loDrCr;
                    loDrCrSettings.AutoComplete = loDrCrSettings.ImmediatePopup = true;
                    loDrCrSettings.IncrementalFiltering = true;

                    colDrCr.AllowEditing = DefaultBoolean.True;
                    colDrCr.EditSettings = loDrCrSettings;

                    // Amount column editability follows the side of the first row only, so at
                    // least one row must exist.
                    if (loBrowse22[0].DrCr == "Cr")
                    {
                        colDrAmount.AllowEditing = DefaultBoolean.False;
                        colCrAmount.AllowEditing = DefaultBoolean.True;
                    }
                    else if (loBrowse22[0].DrCr == "Dr")
                    {
                        colDrAmount.AllowEditing = DefaultBoolean.True;
                        colCrAmount.AllowEditing = DefaultBoolean.False;
                    }

                    colBankName.AllowEditing = colAcNo.AllowEditing = colCheque.AllowEditing = colNarration.AllowEditing
                        = colNarrat2.AllowEditing = colNarrat3.AllowEditing = colNarrat4.AllowEditing = DefaultBoolean.True;

                    // An unreconciled contra entry still locks account, side, bank, cheque and
                    // account number.
                    if (lsDetail[6] == "Y")
                    {
                        lcCode = "BANKACCTS";
                        colAcCode.AllowEditing = colDrCr.AllowEditing = colBankName.AllowEditing = colCheque.AllowEditing
                            = colAcNo.AllowEditing = DefaultBoolean.False;
                    }

                    // A fresh ImageCtrl is created first, because ShowAttachment is called with
                    // false and reuses whatever control exists.
                    ImageCtrl = new Model.ImageCtrl();
                    ShowAttachment(loData, ".PDF", false);
                }

                if (lcMode == "DEL")
                {
                    // Delete mode makes the grid read-only and leaves only the last toolbar button
                    // enabled.
                    BtnEnableDissable(false, false, false, false, true);
                    colAcCode.AllowEditing = colAcName.AllowEditing = colDrCr.AllowEditing = colDrAmount.AllowEditing = colCrAmount.AllowEditing
                        = colNarration.AllowEditing = colNarrat2.AllowEditing = colNarrat3.AllowEditing = colNarrat4.AllowEditing = DefaultBoolean.False;
                }

                if (!ZoomFlag)
                    crud.SetEnable(ButtonType.Print, true);
            }

            // View mode runs whether or not the call failed, and makes the grid read-only.
            if (Mode == "View")
            {
                ShowAttachment(loData, ".pdf", true);

                colAcCode.AllowEditing = colAcName.AllowEditing = colDrCr.AllowEditing = colDrAmount.AllowEditing = colCrAmount.AllowEditing
                    = colNarration.AllowEditing = colNarrat2.AllowEditing = colNarrat3.AllowEditing = colNarrat4.AllowEditing = DefaultBoolean.False;

                // The checker/maker message is shown only when the call succeeded and the text is
                // non-blank.
                if (e.Error == null && !string.IsNullOrWhiteSpace(e.CheckerMaker))
                {
                    if (!ZoomFlag)
                        BtnEnableDissable(false, false, false, true, true);
                    MessageHelper.Show(e.CheckerMaker);
                }
            }
        }

        /// <summary>
        /// Only the first row's attachment is shown, and only when its image bytes are present. The
        /// extension of bpdf picks the viewer, and lcExtension is appended to a generated file
        /// name.
        /// </summary>
        private void ShowAttachment(List<CashBankFillGrid> loData, string lcExtension, bool newImageCtrl)
        {
            if (loData == null || loData.Count == 0 || loData[0].bImage == null)
                return;

            // The second test alone already matches ".pdf" in any letter case; the ?? "" keeps
            // ToUpper from running on null.
            if (Path.GetExtension(loData[0].bpdf) == ".pdf" || (Path.GetExtension(loData[0].bpdf) ?? "").ToUpper() == ".PDF")
            {
                // The bytes are written to the download folder first, so the PDF viewer can load
                // them from that path; the image layout is then hidden.
                lcFileName = bllBase.getFileName() + lcExtension;
                File.WriteAllBytes(bllBase.getDownloadPath() + lcFileName, loData[0].bImage);
                pdfViewer.DocumentSource = new Uri(bllBase.getDownloadPath() + lcFileName);
                lyImage.Visibility = Visibility.Collapsed;
            }
            else
            {
                // With newImageCtrl false, an ImageCtrl must already exist; the PDF layout is
                // hidden once the image is shown.
                if (newImageCtrl)
                    ImageCtrl = new Model.ImageCtrl();
                ImageCtrl.bImage = loData[0].bImage;
                imagebox1.ImageByte = loData[0].bImage;
                lypdf.Visibility = Visibility.Collapsed;
            }
        }

        /// <summary>
        /// Both branch codes are trimmed before comparing.
        /// </summary>
        private bool IsDefaultBranch(GetBranchMaster x, CashBankPayDetailsCompletedEventArgs e)
        {
            return x.BRANCHCODE.Trim() == e.DefBranch.Trim();
        }

        private bool IsRowBank(BankDetails p, string[] BankCol, int lnRowId)
        {
            // Bank columns 0 and 2 are joined in the same way ValMember is built. The client code
            // must also equal the trimmed account code of loBrowse22 at lnRowId.
            return p.ValMember != null && p.ValMember.Trim() == BankCol[0].Trim() + BankCol[2].Trim()
                && p.ClientCode == loBrowse22[lnRowId].AcCode.Trim();
        }

        private bool IsEditorRowBank(BankDetails p, ShowingEditorEventArgs e)
        {
            // The editor's row handle is used directly as an index into loBrowse22, and the row's
            // ValMember goes through TrimFunc.
            return p.ValMember != null && p.ValMember.Trim() == TrimFunc(loBrowse22[e.RowHandle].ValMember);
        }

        private bool IsChangedBank(BankDetails p, CellValueChangedEventArgs e)
        {
            // Equals compares as objects, so the edited value, which is not trimmed, must be a
            // string with the same characters.
            return p.ValMember != null && Equals(p.ValMember.Trim(), e.Value);
        }

        private bool IsChangedRowClient(BankDetails p, CellValueChangedEventArgs e)
        {
            // Only the client code is matched, against the trimmed account code of the edited row.
            return p.ClientCode == loBrowse22[e.RowHandle].AcCode.Trim();
        }
    }
}
