/*
 * Event handlers for the cash/bank report selection screen, most of them reacting to replies from
 * the report service client mClient. The register reply fills the lookup combo boxes and sets
 * starting selections. The details reply fills the grid and the opening-balance label. The import
 * reply reports its outcome and refreshes. A grid image click asks for a voucher signature and
 * shows it in a modal window. Each completion handler detaches itself from mClient first, so a
 * handler runs once per reply and has to be attached again before the next request, as the
 * signature click does. IsLoading is shared by all of them as the busy flag.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using System.Windows.Threading;
using System.Collections;
using FenraTo.MainReportProxy;
using AppControls;
using Model;


using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using Path = System.Windows.Shapes.Path;
using TalteTra;
namespace FenraTo.MainReports
{
    public partial class InCashBank_Op_Sel
    {
        void mClient_getCashBankRegiCompleted(object sender, getCashBankRegiCompletedEventArgs e)
        {
            // Detaching before any early return means a failed reply still leaves no handler
            // attached for the next request.
            mClient.getCashBankRegiCompleted -= new EventHandler<getCashBankRegiCompletedEventArgs>(mClient_getCashBankRegiCompleted);
            IsLoading = false;

            List<ListContainer> r = null;

            // If either check fails the handler stops without touching the combos; IsLoading has
            // already been cleared above, so the screen does not stay busy.
            if (!DeCompressor.ErrorHandle(e.Error, string.Empty)) return;
            if (!DeCompressor.Execute(e.Result, out r)) return;

            ccboCbcode.Focus();
            // A "Finyear" reply reloads only the account list from the first container; any other
            // reply reloads every lookup.
            if (e.UserState == "Finyear")
            {
                loCnameType = new List<getClientlisttable>();
                loCnameType = DeCompressor.Execute<List<getClientlisttable>>(r[0].ListItem);
                // For brCashBankDe942 the accounts go to cboCbcode and the first one becomes the
                // starting selection; other menus fill ccboCbcode instead.
                if (MenuName == "brCashBankDe942")
                {
                    cboCbcode.ItemsSource = loCnameType;
                    // FirstOrDefault returns null on an empty list, so the first account is
                    // set only when the reply holds at least one account.
                    if (loCnameType != null && loCnameType.Count > 0)
                    {
                        cboCbcode.Text = loCnameType.FirstOrDefault().OOWNCODE;
                        txtcbName.Text = loCnameType.FirstOrDefault().FIBSACCT;
                        loCnameType.FirstOrDefault().NSelect = true;
                    }
                }
                else
                {
                    ccboCbcode.ItemsSource = loCnameType;
                }
            }
            else
            {


                // Container positions are fixed: 0 accounts, 1 branches, 2 exchanges, 3 products,
                // 4 narrations, 5 zones, 6 regions, 8 series, 10 financial years. The reply must
                // hold at least eleven containers, and indexes 7 and 9 are not read here.
                loCnameType = DeCompressor.Execute<List<getClientlisttable>>(r[0].ListItem);
                loNarration = DeCompressor.Execute<List<getNarrationmaster>>(r[4].ListItem);
                _Regioncode = DeCompressor.Execute<List<GetRegionMaster>>(r[6].ListItem);
                _Branchcode = DeCompressor.Execute<List<GetBranchMaster>>(r[1].ListItem);
                _Exchange = DeCompressor.Execute<List<getExchangemaster>>(r[2].ListItem);
                _productcode = DeCompressor.Execute<List<GetProductMaster>>(r[3].ListItem);
                _ZoneMaster = DeCompressor.Execute<List<GetZonalMaster>>(r[5].ListItem);
                listFinyear = DeCompressor.Execute<List<GetSetupParameters>>(r[10].ListItem);  

                // A blank series goes in first, so the list always begins with an empty choice;
                // server series A and B give " ", A, B.
                List<getSeriesmaster> _Series = new List<getSeriesmaster>();
                _Series.Add(new getSeriesmaster { SERIESCODE = " " });
                _Series.AddRange(DeCompressor.Execute<List<getSeriesmaster>>(r[8].ListItem));

                leSeries.ItemsSource = _Series;

                ccboCbcode.ItemsSource = loCnameType;
                ccboExchange.ItemsSource = _Exchange;

              ccboProductcategory.ItemsSource = _productcode;
              
                cboCbcode.ItemsSource = loCnameType;
                lcRegion.ItemsSource = _Regioncode;
                leBranch.ItemsSource = _Branchcode;
                ccboZone.ItemsSource = _ZoneMaster;
             
                cboFinyear.ItemsSource = listFinyear;
                // With ZoomOut "N", selections come from the filter fields; any other value takes
                // the zoom path below.
                if (this.ZoomOut == "N")
                {
                    if (tnParticularexchange == 1)
                        ccboExchange.SelectedItem = 0;
                    if (tcRegionfilter != "")
                        lcRegion.Text = _Regioncode.FirstOrDefault().CROCODE;
                    if (tcZonefilter != "")
                        ccboProductcategory.SelectedIndex = 0;
                    if (loCnameType != null && loCnameType.Count > 0)
                        loCnameType.FirstOrDefault().NSelect = true;
                    if (loNarration != null && loNarration.Count > 0)
                        ccboNarrationcode.Text = loNarration.FirstOrDefault().CODE;
                    // Branch and financial year come straight from the stored filter values, not
                    // from the lists just loaded.
                    leBranch.Text = tcBranchcode;
                    cboFinyear.Text = PreFinancialYear;
                }
                else
                {
                    // Both combos start on their first item.
                    ccboProductcategory.SelectedIndex = ccboExchange.SelectedIndex =0;
                    if (loCnameType != null && loCnameType.Count > 0)
                    {
                        // CashBankDe946 opens on the bank code stored in _tcbankCode; the other
                        // menus start on the first account and copy its name into txtcbName.
                        if (MenuName == "CashBankDe946")
                        {
                            ccboCbcode.EditValue = _tcbankCode;
                        }
                        else
                        {
                            cboCbcode.Text = loCnameType.FirstOrDefault().OOWNCODE;
                            txtcbName.Text = loCnameType.FirstOrDefault().FIBSACCT;
                            loCnameType.FirstOrDefault().NSelect = true;
                        }
                    }
                    if (loNarration != null && loNarration.Count > 0)
                        ccboNarrationcode.Text = loNarration.FirstOrDefault().CODE;

                    // Only the last region item gets a PropertyChanged handler.
                    _Regioncode.Last().PropertyChanged += new PropertyChangedEventHandler(_Regioncode_PropertyChanged);
                    ccboCbcode.ValueMember = "OOWNCODE"; ccboCbcode.DisplayMember = "OOWNCODE";

                    // Every branch is marked selected, and the text lists all their codes;
                    // branches B1, B2 and B3 give "B1,B2,B3".
                    _Branchcode.ForEach(x => x.NSelect = true);
                    leBranch.Text = string.Join(",", _Branchcode.Where(x => x.NSelect).Select(y => y.BRANCHCODE));

                    // Zones are stored by CZONAME but shown by CZOCODE; after selecting all of
                    // them, the combo text is copied into lcZone.
                    ccboZone.ValueMember = "CZONAME"; ccboZone.DisplayMember = "CZOCODE";

                    ccboZone.SelectAllItems();
                    lcZone = ccboZone.Text;

                    if (listFinyear != null && listFinyear.Count > 0)
                    {
                        // CashBankDe946 reuses the previous year stored in tczoomprevfinyear;
                        // other menus pick the entry whose CFaYear matches the current company's
                        // financial year.
                        if (MenuName == "CashBankDe946")
                        {
                            cboFinyear.EditValue = tczoomprevfinyear;
                        }
                        else
                        {
                            List<GetSetupParameters> FinYearList = listFinyear.Where(p => p.CFaYear == CurrentCompany.FinancialYear).ToList();
                            cboFinyear.ItemsSource = listFinyear;
                            cboFinyear.SelectedItem = FinYearList[0].CFaYear;
                            cboFinyear.EditValue = CurrentCompany.FinancialYear;
                        }
                    }

                    lcRegion.Text = _Regioncode.FirstOrDefault().CROCODE;
                    lcRegion.SelectAllItems();

                    // The handler is attached only after the programmatic select-all above, so
                    // that selection does not raise it.
                    ccboZone.SelectedIndexChanged += new RoutedEventHandler(ccboZone_SelectedIndexChanged);

                    // Inside this branch ZoomOut is never "N", so clientNameFunc runs on every
                    // pass; "ZoombrCashBankDe942" also runs the refresh straight away.
                    if (ZoomOut != "N")
                        clientNameFunc();

                    if (ZoomOut == "ZoombrCashBankDe942")
                        BtnBasic_RefreshClick();
                }
            }
            IsLoading = false;
        }

        private void Image_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            // A signature is requested only when the current row has IsImage set and a non-blank
            // CBNUMBER.
            GetCashBankDetail RPFPaymtRecpt = grdCashBank.CurrentItem as GetCashBankDetail;
            if (RPFPaymtRecpt != null && RPFPaymtRecpt.IsImage && !string.IsNullOrWhiteSpace(RPFPaymtRecpt.CBNUMBER))
            {
                IsLoading = true;
                // The handler is attached just before the call and detached when the reply
                // arrives, so each click leaves exactly one subscription.
                mClient.GetVoucherSignatureCompleted += new EventHandler<GetVoucherSignatureCompletedEventArgs>(mClient_GetVoucherSignatureCompleted);
                mClient.GetVoucherSignatureAsync(RPFPaymtRecpt.CBNUMBER);
            }
        }

        void mClient_GetVoucherSignatureCompleted(object sender, MainReportProxy.GetVoucherSignatureCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.GetVoucherSignatureCompleted -= new EventHandler<GetVoucherSignatureCompletedEventArgs>(mClient_GetVoucherSignatureCompleted);

            // On success the bytes are shown; otherwise the error is displayed and no window
            // opens.
            if (e.Error == null)
                ShowSignature(e.Result);
            else MyMessageHelper.ShowError(e.Error);
        }

        private void ShowSignature(byte[] vImageSource)
        {
            // A null or empty byte array shows nothing.
            if (vImageSource != null && vImageSource.Length > 0)
            {

                MyExtendedImage loImagePreview = new MyExtendedImage
                {
                    VerticalAlignment = VerticalAlignment.Stretch,
                    HorizontalAlignment = HorizontalAlignment.Stretch
                };
                var loDXWindow = new DevExpress.Xpf.Core.DXWindow
                {
                    Width = 300,
                    Height = 300,
                    HorizontalAlignment = HorizontalAlignment.Center,
                    VerticalContentAlignment = VerticalAlignment.Top
                };

                var src = new System.Windows.Media.Imaging.BitmapImage();
                var ms = new MemoryStream(vImageSource);

                // StreamSource must be set between BeginInit and EndInit for the BitmapImage to
                // load from the stream.
                src.BeginInit();
                src.StreamSource = ms;
                src.EndInit();

                loImagePreview.ImageSource = src;
                loDXWindow.Content = loImagePreview;
                // ShowDialog blocks until the 300 by 300 preview window is closed.
                loDXWindow.ShowDialog();
            }
        }

        void mClient_getcashbankdetailsCompleted(object sender, getcashbankdetailsCompletedEventArgs e)
        {
            // Cursor, loading flag and criteria lock are reset before the error checks, so a
            // failed call still leaves the criteria panel usable.
            mClient.getcashbankdetailsCompleted -= new EventHandler<getcashbankdetailsCompletedEventArgs>(mClient_getcashbankdetailsCompleted);
            IsLoading = false;
            this.Cursor = Cursors.Arrow;
            SelectCriteriaTop.IsLocked = false;
            List<ListContainer> r = null;
            if (!DeCompressor.ErrorHandle(e.Error, string.Empty)) return;
            if (!DeCompressor.Execute(e.Result, e.Error, out r)) return;

            // Container 0 holds the detail rows for the grid; container 1 holds the summary row
            // that carries FINOPEN.
            loCashBankData = DeCompressor.Execute<List<GetCashBankDetail>>(r[0].ListItem);
            loCashBankData1 = DeCompressor.Execute<List<GetCashBankDetail1>>(r[1].ListItem);

            // For any other UserState the rows are only stored in loCashBankData and
            // loCashBankData1, and the grid is left alone.
            if (Convert.ToString(e.UserState) == "Screen")
            {
                if (r != null)
                {
                    // The criteria panel collapses whether or not any rows came back.
                    SelectCriteriaTop.IsCollapsed = true;
                    if (loCashBankData != null && loCashBankData.Count > 0)
                    {
                        grdCashBank.ItemsSource = loCashBankData;
                        BtnBasic.EnableButton(ButtonType.Print, true);
                        BtnBasic.EnableButton(ButtonType.Table, true);
                        BtnBasic.EnableButton(ButtonType.Screen, true);
                    }
                    else
                    {
                        // With no detail rows the grid is emptied and a message is shown, but the
                        // summary below is still processed.
                        grdCashBank.ItemsSource = null;
                        MessageHelper.Show("No Data Exist for the Period Selected by You", "Message", ccboCbcode);
                    }
                    if (loCashBankData1 != null && loCashBankData1.Count > 0)
                    {
                        // Print is enabled from the summary alone, even when the grid has no rows.
                        BtnBasic.EnableButton(ButtonType.Print, true);
                        // The sign picks the suffix: 12345.6 shows "12,345.60 Dr" and -2500 shows
                        // "-2,500.00 Cr". When FINOPEN is exactly zero neither branch runs, and
                        // the label keeps its earlier content.
                        if (loCashBankData1.FirstOrDefault().FINOPEN > 0)
                            ctxtDebitTot.Content = Convert.ToDouble(loCashBankData1.FirstOrDefault().FINOPEN).ToString("0,0.00;-0,0.00; ", CultureInfo.InvariantCulture) + " Dr";
                        else if (loCashBankData1.FirstOrDefault().FINOPEN < 0)
                            ctxtDebitTot.Content = Convert.ToDouble(loCashBankData1.FirstOrDefault().FINOPEN).ToString("0,0.00;-0,0.00; ", CultureInfo.InvariantCulture) + " Cr";
                    }
                    else ctxtDebitTot.Content = string.Empty;

                }
                else
                {
                    grdCashBank.ItemsSource = null;
                    ctxtDebitTot.Content = string.Empty;
                    IsLoading = false;
                }
            }
        }

        void mClient_UpdateProcessGridCompleted(object sender, UpdateProcessGridCompletedEventArgs e)
        {
            mClient.UpdateProcessGridCompleted -= new EventHandler<UpdateProcessGridCompletedEventArgs>(mClient_UpdateProcessGridCompleted);
            Cursor = Cursors.Arrow;
            IsLoading = false;

            // The narration fields are reset and nchkEntNarr is recomputed before the error check,
            // so this happens on failure too. An unset (null) checkbox state converts to false,
            // giving 0.
            loNarration1 = string.Empty; loNarration2 = string.Empty; loNarration3 = string.Empty; loNarration4 = string.Empty;
            nchkEntNarr = Convert.ToBoolean(chkentireNarration.IsChecked) ? 1 : 0;
            if (!DeCompressor.ErrorHandle(e.Error, string.Empty)) return;

            // A non-empty LcFileNamePath carries the voucher series that was not found; empty
            // means the import went through, so the data is refreshed and success is reported.
            if (e.LcFileNamePath != string.Empty)
            {
                MessageHelper.Show("Voucher Series " + e.LcFileNamePath + " does not exist in Master Table", "Voucher Aborted", ccboCbcode);
            }
            else
            {
                BtnBasic_RefreshClick();

                MessageHelper.Show("Payment / Receipt entries are imported successfully", " Payment Reverse Voucher", ccboCbcode);
            }

        }

        private void BtnBasic_PrintClick()
        {
            loSlipBookPrint = new BaseDXWindow();
            loSlipBookPrint._CurrActionControl = BasicButtons;
            loSlipBookPrint.Title = "Cash Bank Book Output Selection";
            loSlipBookPrint.Content = lyctrlprint;
            // The Screen option is removed because this dialog is only for printed output. The
            // filtered copy replaces ItemsSource, so later calls filter an already filtered list
            // and get the same result.
            if (((IList)cboSlctOtput.cboSelectOutput.ItemsSource).Count > 0)
            {
                List<tblld> loColl = new List<tblld>();
                loColl = (List<tblld>)cboSlctOtput.cboSelectOutput.ItemsSource;
                loColl = loColl.Where(obj => obj.Str1 != "Screen").ToList();
                cboSlctOtput.cboSelectOutput.ItemsSource = loColl;
                cboSlctOtput.cboSelectOutput.SelectedIndex = 0;
                // Only brCashBankDe942 gets its own title, the CASHBANKSUMMARY text file name and
                // the monthly/daily controls; every other menu hides those controls.
                if (MenuName == "brCashBankDe942")
                {
                    loSlipBookPrint.Title = "Cash Bank Summary Output Selection";

                    cboSlctOtput.TextFileName = "CASHBANKSUMMARY";

                    lyMonYear.Visibility = Visibility.Visible;
                    chkMnthlyDaily.Visibility = Visibility.Visible;
                }
                else
                {
                    chkMnthlyDaily.Visibility = Visibility.Collapsed;
                    lyMonYear.Visibility = Visibility.Collapsed;
                }
            }
            // The focus call is queued on the dispatcher, so it runs once the modal dialog's
            // message loop is up, not before the window exists.
            MyExtendedMethods.BeginInvoke(this.Dispatcher, () => { cboSlctOtput.cboSelectOutput.Focus(); });
            loSlipBookPrint.ShowDialog();
        }
    }
}
