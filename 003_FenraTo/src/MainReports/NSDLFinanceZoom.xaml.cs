/*
 * Shows one depository voucher or bill for NSDL or CDSL, with its header fields, a detail grid and
 * debit and credit totals. Each constructor copies its arguments into fields, makes one layout
 * visible, then starts one asynchronous service call. The matching completion handler decompresses
 * two lists, header rows and detail rows, and binds them to that same layout. Because of this, the
 * constructor's branches and the handler's branches must choose the same case for a given source
 * flag and voucher prefix. Double-clicking a bill row opens a new instance of this control in
 * bill-zoom mode in another tab. Dispose detaches the handlers from the current service client and
 * empties the grids.
 */
using AppControls;
using DevExpress.Xpf.Grid;
using Model;
using FenraTo.ReportDataProxy;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Controls;

namespace FenraTo.MainReports
{
    public partial class  NSDLFinanceZoom : BaseControl,IBaseControl
    {
        /// <summary>
        /// Public state filled by the constructors and read later by the completion handlers, so it
        /// must be set before the service call starts. The first two letters of lcVoucherNo (RE,
        /// PY, JV or anything else) choose the layout.
        /// </summary>
        public string lcFinYear = string.Empty;
        public string lcVoucherNo = string.Empty;
        public string lcClientCode = string.Empty;
        public string lcNSDL_CDSL= string.Empty;
        public string lcClientName = string.Empty;
        /// <summary>
        /// Bill date used in the non-zoom path. The row double-click handlers overwrite it with the
        /// selected row's date before they open a zoom tab.
        /// </summary>
        public DateTime ldBillDt;
        /// <summary>
        /// Fee code sent to the service in the zoom path only. FillDetails always sends zero
        /// instead.
        /// </summary>
        public int lnGFees = 0;

        /// <summary>
        /// ldZoomBillDt fills the zoom bill-date box. ldGStDt and ldGEndDt are the transaction
        /// range sent with the zoom request and shown in its date editors.
        /// </summary>
        public DateTime ldZoomBillDt;
        public DateTime ldGStDt;
        public DateTime ldGEndDt;

        public NSDLFinanceZoom()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Zoom constructor, reached from the row double-click handlers. It fetches data only when
        /// the flag is NSDL_CBZOOM or CDSL_CBZOOM. With any other flag the fields are stored but no
        /// layout is shown and no request is sent.
        /// </summary>
        public NSDLFinanceZoom(string tcNSDL_CDSL, string tcFinYear, string tcVoucherNo, string tcClientCode, string tcClientName, DateTime tdBillDate, int tnFees,DateTime tdStartDt,DateTime tdEndDt)
        {
            InitializeComponent();
            lcFinYear = tcFinYear;
            lcVoucherNo = tcVoucherNo;
            lcClientCode = tcClientCode;
            lcNSDL_CDSL = tcNSDL_CDSL;
            lcClientName = tcClientName;
            ldZoomBillDt = tdBillDate;
            ldGStDt = tdStartDt;
            ldGEndDt = tdEndDt;
            lnGFees = tnFees;
            if (tcNSDL_CDSL == "NSDL_CBZOOM" || tcNSDL_CDSL == "CDSL_CBZOOM")
            {
                LytZoomClientBill.Visibility = System.Windows.Visibility.Visible;
                FillZoomDetails(tcNSDL_CDSL);
            }
        }

        /// <summary>
        /// Voucher or bill constructor. The nested branches only decide which layout is visible and
        /// how some grid columns are set up. FillDetails then runs in every case, and its handler
        /// repeats the same prefix tests to choose where the data goes.
        /// </summary>
        public NSDLFinanceZoom(string tcNSDL_CDSL, string tcFinYear, string tcVoucherNo, string tcClientCode, string tcClientName, DateTime tdEntryDt)
        {
            InitializeComponent();
            lcFinYear = tcFinYear;
            lcVoucherNo = tcVoucherNo;
            lcClientCode = tcClientCode;
            lcNSDL_CDSL = tcNSDL_CDSL;
            lcClientName = tcClientName;
            ldBillDt = tdEntryDt;
            if (tcNSDL_CDSL == "NSDL")
            {
                // For NSDL, a receipt (RE) or payment (PY) disables the opposite voucher button.
                // JV shows the journal layout, and any other prefix, including an empty voucher
                // number, shows the client bill.
                if (!string.IsNullOrWhiteSpace(lcVoucherNo) && lcVoucherNo.Substring(0, 2).ToUpper() == "RE")
                {
                    btnGetVoucher2.IsEnabled = false;
                    LytCashBankReceipts.Visibility = System.Windows.Visibility.Visible;
                }
                else if (!string.IsNullOrWhiteSpace(lcVoucherNo) && lcVoucherNo.Substring(0, 2).ToUpper() == "PY")
                {
                    btnGetVoucher.IsEnabled = false;
                    LytCashBankPayment.Visibility = System.Windows.Visibility.Visible;
                }
                else if (!string.IsNullOrWhiteSpace(lcVoucherNo) && lcVoucherNo.Substring(0, 2).ToUpper() == "JV")
                    LytJournalVoucher.Visibility = System.Windows.Visibility.Visible;
                else
                    LytClientBill.Visibility = System.Windows.Visibility.Visible;
            }
            else
            {
                // For CDSL, receipts, payments and journals share one layout and differ only in
                // which parts and columns are shown.
                if (lcVoucherNo.Substring(0, 2).ToUpper() == "RE" || lcVoucherNo.Substring(0, 2).ToUpper() == "PY" || lcVoucherNo.Substring(0, 2).ToUpper() == "JV")
                {
                    LytCDSLJournalVoucher.Visibility = System.Windows.Visibility.Visible;
                    if (lcVoucherNo.Substring(0, 2).ToUpper() == "JV")
                    {
                        // A journal has no balance, cash or bank details, so those panels and the
                        // bank columns are hidden and the first description box is used.
                        lytBalAmt.Visibility = System.Windows.Visibility.Collapsed;
                        lytRepCash.Visibility = System.Windows.Visibility.Collapsed;
                        txtDesc1.Visibility = System.Windows.Visibility.Visible;
                        txtDesc2.Visibility = System.Windows.Visibility.Collapsed;
                        this.grcolCBANKCODE.Visible = false;
                        this.grcolCBANKACCOUNTNUMBER.Visible = false;
                        this.grcolCRECEIPTCHEQUENO.Visible = false;
                    }
                    else
                    {
                        txtDesc1.Visibility = System.Windows.Visibility.Collapsed;
                        txtDesc2.Visibility = System.Windows.Visibility.Visible;
                        // Receipts and payments bind the shared debit/credit columns to the
                        // cash-bank fields. Journals keep the column bindings set in the XAML.
                        this.grcolCDEBITCREDIT.FieldName = "CDEBITCREDIT";
                        this.grcolNDEBITAMOUNT.FieldName = "NDEBITAMOUNT";
                        this.grcolNCREDITAMOUNT.FieldName = "NCREDITAMOUNT";

                    }
                }
                else
                {
                    // Any other CDSL voucher is a client bill, which hides the from and to date
                    // labels.
                    LblFromdate.Visibility = System.Windows.Visibility.Collapsed;
                    LblToDate.Visibility = System.Windows.Visibility.Collapsed;
                    LytCDSLClientBill.Visibility = System.Windows.Visibility.Visible;
                }
            }
            FillDetails();
        }

        /// <summary>
        /// One service client is shared by FillZoomDetails and FillDetails. Each call replaces it
        /// with a new client, so Dispose can only detach handlers from the latest one.
        /// </summary>
        ReportDataProxy.MyServiceClient objReport = null;
        /// <summary>
        /// Decompressed result. Index 0 holds the header rows and index 1 holds the detail rows.
        /// </summary>
        List<ListContainer> mListContainer = null;

        /// <summary>
        /// nNSDLVoucher holds the header or bill rows and supplies the layout's DataContext.
        /// nNSDLVoucherGrid holds the detail rows for the voucher grids.
        /// </summary>
        List<NSDLVoucherDetails> nNSDLVoucher = null;
        List<NSDLVoucherDetails> nNSDLVoucherGrid= null;
        List<NSDLVoucherDetails> nDummy = null;

        /// <summary>
        /// Sends the request for a zoom. It passes the caller's flag so the service receives
        /// NSDL_CBZOOM or CDSL_CBZOOM, together with the stored fee code and date range.
        /// </summary>
        private void FillZoomDetails(string lcCDSLNSDL)
        {
            // IsLoading stays true until the completion handler clears it.
            IsLoading = true;
            objReport = ServiceFactory.CreateMyReportsClient();
            objReport.getNSDLVoucherDetailsCompleted += new EventHandler<ReportDataProxy.getNSDLVoucherDetailsCompletedEventArgs>(objReport_getNSDLVoucherDetails55Completed);
            objReport.getNSDLVoucherDetailsAsync(lcCDSLNSDL, lcFinYear, lcVoucherNo, lcClientCode, lnGFees, ldGStDt, ldGEndDt);
        }
        /// <summary>
        /// Sends the request for a voucher or bill. It passes the stored source flag with zero fees
        /// and a placeholder date range.
        /// </summary>
        private void FillDetails()
        {
            IsLoading =true;
            int lnFees = 0;
            // The text 01/01/0001 reads the same day-first or month-first and gives January 1 of
            // year 1, which equals DateTime.MinValue.
            DateTime ldtStartDt = Convert.ToDateTime("01/01/0001");
            DateTime ldtEndDt = Convert.ToDateTime("01/01/0001");
            objReport = ServiceFactory.CreateMyReportsClient();
            objReport.getNSDLVoucherDetailsCompleted += new EventHandler<ReportDataProxy.getNSDLVoucherDetailsCompletedEventArgs>(objReport_getNSDLVoucherDetailsCompleted);
            objReport.getNSDLVoucherDetailsAsync(lcNSDL_CDSL, lcFinYear, lcVoucherNo, lcClientCode, lnFees, ldtStartDt, ldtEndDt);
        }

        /// <summary>
        /// Runs when FillDetails' request completes. When the error check passes and the result
        /// decompresses, it splits the two lists. The nested branches then repeat the constructor's
        /// source-and-prefix choice and fill only that layout's controls.
        /// </summary>
        private void objReport_getNSDLVoucherDetailsCompleted(object sender, ReportDataProxy.getNSDLVoucherDetailsCompletedEventArgs e)
        {
            IsLoading =false;
            mListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mListContainer))
            {
                nNSDLVoucher = DeCompressor.Execute<List<NSDLVoucherDetails>>(mListContainer[0].ListItem);
                nNSDLVoucherGrid = DeCompressor.Execute<List<NSDLVoucherDetails>>(mListContainer[1].ListItem);
                // An empty header list leaves every control unbound. The [0] indexing inside the
                // branches depends on this check.
                if (nNSDLVoucher.Count != 0)
                {
                    if (lcNSDL_CDSL == "NSDL")
                    {
                        if (!string.IsNullOrWhiteSpace(lcVoucherNo) && lcVoucherNo.Substring(0, 2).ToUpper() == "RE")
                        {
                            dtVoucherDate2.IsEnabled = false;
                            if (nNSDLVoucher.Count > 0) LayoutRoot.DataContext = nNSDLVoucher[0];
                            gridReceiptsaymentDetail.ItemsSource = nNSDLVoucherGrid;
                        }
                        else if (!string.IsNullOrWhiteSpace(lcVoucherNo) && lcVoucherNo.Substring(0, 2).ToUpper() == "PY")
                        {
                            dtVoucherDate.IsEnabled = false;
                            if (nNSDLVoucher.Count > 0) LayoutRoot.DataContext = nNSDLVoucher[0];
                            gridPaymentDetail.ItemsSource = nNSDLVoucherGrid;
                            // Grid totals are summed in code. Payments use the cash-bank amount
                            // fields and journals use the journal debit/credit fields.
                            Double debitValue = nNSDLVoucherGrid.Sum(item => item.NDEBITAMOUNT);
                            Double creditValue = nNSDLVoucherGrid.Sum(item => item.NCREDITAMOUNT);
                            // The three format sections cover positive, negative and zero values.
                            // For example, 1234.5 shows "1,234.50", -20 shows "20.00" without a
                            // sign, 0 shows an empty string, and 0.5 shows ".50".
                            txtDr.Text = string.Format("{0:#,#.00;#.00;''}", debitValue);
                            txtCr.Text = string.Format("{0:#,#.00;#.00;''}", creditValue);
                        }
                        else if (!string.IsNullOrWhiteSpace(lcVoucherNo) && lcVoucherNo.Substring(0, 2).ToUpper() == "JV")
                        {
                            if (nNSDLVoucher.Count > 0) LayoutRoot.DataContext = nNSDLVoucher[0];
                            gridVoucherDetail.ItemsSource = nNSDLVoucherGrid;
                            Double debitValue = nNSDLVoucherGrid.Sum(item => item.NJOURNALDEBIT);
                            Double creditValue = nNSDLVoucherGrid.Sum(item => item.NJOURNALCREDIT);
                            txtDrAmount.Text = string.Format("{0:#,#.00;#.00;''}", debitValue);
                            txtCrAmount.Text = string.Format("{0:#,#.00;#.00;''}", creditValue);
                        }
                        else
                        {
                            // NSDL client bill. The date range editors become read-only, and the
                            // rows are sorted by fee code before they are bound. The first sorted
                            // row supplies both the DataContext and the account code, while the
                            // name, bill number and date come from the constructor's fields.
                            txtFromDt.IsEnabled = false;
                            txtToDt.IsEnabled = false;
                            nNSDLVoucher = nNSDLVoucher.OrderBy(y => y.NFEESCODE).ToList();
                            gridBillDetail.ItemsSource = nNSDLVoucher;
                            if (nNSDLVoucher.Count > 0) LayoutRoot.DataContext = nNSDLVoucher[0];
                            txtAccCode.Text = nNSDLVoucher[0].CCLIENTBOID;
                            txtAccountName.Text = lcClientName;
                            txtBillNo.Text = lcVoucherNo;
                            txtBillDt.DateTime = ldBillDt;
                        }
                    }
                    else
                    {
                        // CDSL payments and receipts fill the same grid and total boxes with the
                        // same cash-bank fields. The voucher number and date boxes are cleared
                        // through EditValue and then set from the first header row.
                        if (!string.IsNullOrWhiteSpace(lcVoucherNo) && lcVoucherNo.Substring(0, 2).ToUpper() == "PY")
                        {
                            if (nNSDLVoucher.Count > 0) LayoutRoot.DataContext = nNSDLVoucher[0];
                            DgvCB.ItemsSource = nNSDLVoucherGrid;
                            Double debitValue = nNSDLVoucherGrid.Sum(item => item.NDEBITAMOUNT);
                            Double creditValue = nNSDLVoucherGrid.Sum(item => item.NCREDITAMOUNT);
                            txtDebitAmt.Text = string.Format("{0:#,#.00;#.00;''}", debitValue);
                            txtCreditAmt.Text = string.Format("{0:#,#.00;#.00;''}", creditValue);
                            txtDocVoucherNo.EditValue = "";
                            txtDocVoucherNo.Text = nNSDLVoucher[0].CVOUCHERNUMBER;
                            txtDtBill.EditValue = "";
                            txtDtBill.DateTime = nNSDLVoucher[0].DCASHBANKDATE;
                        }
                        else if (!string.IsNullOrWhiteSpace(lcVoucherNo) && lcVoucherNo.Substring(0, 2).ToUpper() == "RE")
                        {
                            if (nNSDLVoucher.Count > 0) LayoutRoot.DataContext = nNSDLVoucher[0];
                            DgvCB.ItemsSource = nNSDLVoucherGrid;
                            Double debitValue = nNSDLVoucherGrid.Sum(item => item.NDEBITAMOUNT);
                            Double creditValue = nNSDLVoucherGrid.Sum(item => item.NCREDITAMOUNT);
                            txtDebitAmt.Text = string.Format("{0:#,#.00;#.00;''}", debitValue);
                            txtCreditAmt.Text = string.Format("{0:#,#.00;#.00;''}", creditValue);
                            txtDocVoucherNo.EditValue = "";
                            txtDocVoucherNo.Text = nNSDLVoucher[0].CVOUCHERNUMBER;
                            txtDtBill.EditValue = "";
                            txtDtBill.DateTime = nNSDLVoucher[0].DCASHBANKDATE;
                        }
                        else if (!string.IsNullOrWhiteSpace(lcVoucherNo) && lcVoucherNo.Substring(0, 2).ToUpper() == "JV")
                        {
                            // A CDSL journal uses the journal voucher number, journal date and
                            // journal amounts in the same boxes.
                            if (nNSDLVoucher.Count > 0) LayoutRoot.DataContext = nNSDLVoucher[0];
                            DgvCB.ItemsSource = nNSDLVoucherGrid;
                            txtDocVoucherNo.EditValue = "";
                            txtDocVoucherNo.Text = nNSDLVoucher[0].CJOURNALVOUCHER;
                            txtDtBill.EditValue = "";
                            txtDtBill.DateTime = nNSDLVoucher[0].DJOURNALDATE;
                            Double debitValue = nNSDLVoucherGrid.Sum(item => item.NJOURNALDEBIT);
                            Double creditValue = nNSDLVoucherGrid.Sum(item => item.NJOURNALCREDIT);
                            txtDebitAmt.Text = string.Format("{0:#,#.00;#.00;''}", debitValue);
                            txtCreditAmt.Text = string.Format("{0:#,#.00;#.00;''}", creditValue);
                        }
                        else
                        {
                            // CDSL client bill. The rows are sorted by fee code, and the client
                            // code and name are taken from the constructor.
                            nNSDLVoucher = nNSDLVoucher.OrderBy(y => y.NFEESCODE).ToList();
                            dgvBillZoom.ItemsSource = nNSDLVoucher;
                            if (nNSDLVoucher.Count > 0) LayoutRoot.DataContext = nNSDLVoucher[0];
                            txtClientCdx.Text = lcClientCode;
                            txtClientNm.Text = lcClientName;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Runs when FillZoomDetails' request completes. It binds the bill rows to the zoom layout
        /// and computes four totals over those rows. The detail list is decompressed here, but this
        /// handler does not bind it.
        /// </summary>
        private void objReport_getNSDLVoucherDetails55Completed(object sender, ReportDataProxy.getNSDLVoucherDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            mListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mListContainer))
            {
                nNSDLVoucher = DeCompressor.Execute<List<NSDLVoucherDetails>>(mListContainer[0].ListItem);
                nNSDLVoucherGrid = DeCompressor.Execute<List<NSDLVoucherDetails>>(mListContainer[1].ListItem);
                // The XAML defaults to NSDL. A CDSL zoom switches the label, the scrip-name column
                // and the charges column to the CDSL fields. The charges total below sums the
                // matching field.
                if (lcNSDL_CDSL == "CDSL_CBZOOM")
                {
                    lytNSDLCDSLchgs.Label = "CDSL Charges";
                    this.grcolISINName.Header = "Scrip Name"; this.grcolISINName.FieldName = "CISINSHORTNAME";
                    this.grcolNSDLCDSLChgs.Header = "CDSL Charges"; this.grcolNSDLCDSLChgs.FieldName = "NCDSLCHARGES";
                }
                // The zoom range is fixed, so its date boxes become read-only and show the range
                // passed in.
                txtFromDt5.IsEnabled = false;
                txtToDt5.IsEnabled = false;
                nNSDLVoucher = nNSDLVoucher.OrderBy(y => y.NFEESCODE).ToList();
                gridZoomBillDetail.ItemsSource = nNSDLVoucher;
                if (nNSDLVoucher.Count > 0) LayoutRoot.DataContext = nNSDLVoucher[0];
                dtStDate.DateTime = ldGStDt;
                dtEdDate.DateTime = ldGEndDt;
                txtAccCode5.Text = lcClientCode;
                txtAccountName5.Text = lcClientName;
                txtBillNo5.Text = lcVoucherNo;
                txtBillDt5.DateTime = ldZoomBillDt;
                // Quantity is shown with three decimals and money with two. For example, rows with
                // quantities 10 and 2.5 show "12.500".
                Double qty = nNSDLVoucher.Sum(item => item.NQUANTITY);
                Double value = nNSDLVoucher.Sum(item => item.NVALUE);
                Double chg = nNSDLVoucher.Sum(item => item.NCHARGES);
                // The depository charge total follows the column switch above, so a CDSL zoom sums
                // NCDSLCHARGES and an NSDL zoom sums NSDLCHARGE.
                Double nsdlCDSLchg = lcNSDL_CDSL == "CDSL_CBZOOM" ? nNSDLVoucher.Sum(item => item.NCDSLCHARGES) : nNSDLVoucher.Sum(item => item.NSDLCHARGE);

                txtNetQty5.Text = string.Format("{0:#,#.000;#.000;''}", qty);
                txtNetValue5.Text = string.Format("{0:#,#.00;#.00;''}", value);
                txtNetChgs5.Text = string.Format("{0:#,#.00;#.00;''}", chg);
                txtNSDLChgs5.Text = string.Format("{0:#,#.00;#.00;''}", nsdlCDSLchg);
            }
        }

        /// <summary>
        /// NSDL bill grid double-click. It opens a zoom tab for the selected row unless the row's
        /// fee code appears in the fixed list of codes that have no breakdown.
        /// </summary>
        private void viewBillDetail_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            NSDLVoucherDetails lofeesClient = (NSDLVoucherDetails)gridBillDetail.SelectedItem;
            if (lofeesClient == null) return;
            string LcValidFees = "900_901_902_903_904_905_906_991_992_993_994_995_0_1_2_26_33_34_35_36_37_38_43_44_45_47_48_";
            // Both the list and the probe are wrapped in underscores so that only whole codes
            // match. Fee 1 becomes "_1_", which is found in the list, so nothing opens. Fee 11
            // becomes "_11_", which is not found, so a zoom opens.
            string lcFees = Convert.ToString(lofeesClient.NFEESCODE).Trim() + "_";
            int lnFees = Convert.ToInt32(lofeesClient.NFEESCODE);
            // This local shadows the field, so the zoom gets the row's beneficiary id rather than
            // the client code this control was built with.
            string lcClientCode = lofeesClient.CCLIENTBOID;
            // Assigns the field, so this control's own stored bill date also changes to the row's
            // date.
            ldBillDt = lofeesClient.BILLDATE;
            if (!("_" + LcValidFees).Contains("_" + lcFees))
            {
                // The zoom receives the row's fee code and transaction date range, which it sends
                // to the service, and it appears as a new tab titled from TitleHint.
                NSDLFinanceZoom nCommon = new NSDLFinanceZoom("NSDL_CBZOOM", lcFinYear, lcVoucherNo, lcClientCode, lcClientName, ldBillDt, lnFees, lofeesClient.DSTARTTRANSACTIONDATE, lofeesClient.DENDTRANSACTIONDATE);
                AddTabItem(nCommon, string.Format("{0} - Client Wise Bill Summary", TitleHint));
            }
        }

        /// <summary>
        /// CDSL bill grid double-click. It keeps the text of the fee code before any decimal point.
        /// For example, 26.0 gives 26, which is under 900, so a CDSL zoom opens. Codes of 900 or
        /// more never open a zoom.
        /// </summary>
        private void DgvBillDetailView_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            NSDLVoucherDetails lofeesClient = (NSDLVoucherDetails)dgvBillZoom.SelectedItem;
            string LcValidFees = "900_901_902_903_904_905_906_991_992_993_994_995_0_1_2_26_33_34_35_36_37_38_43_44_45_47_48_";
            string lcFees = Convert.ToString(lofeesClient.NFEESCODE).Trim();
            string[] temp1 = lcFees.ToString().Split('.').ToArray();
            string lcClientCode = lofeesClient.CCLIENTBOID;
            string lcFees1 = temp1[0];
            int lnFees = Convert.ToInt32(lcFees1);
            lcFees1 = temp1[0] + "_";
            ldBillDt = lofeesClient.BILLDATE;
            if (lnFees < 900)
            {
                NSDLFinanceZoom nCommon = new NSDLFinanceZoom("CDSL_CBZOOM", lcFinYear, lcVoucherNo, lcClientCode, lcClientName, ldBillDt, lnFees, lofeesClient.DSTARTTRANSACTIONDATE,lofeesClient.DENDTRANSACTIONDATE);
                AddTabItem(nCommon, string.Format("{0} - Client Wise Bill Summary", TitleHint));
            }
        }


        /// <summary>
        /// Fixed tab caption for this control.
        /// </summary>
        public string GetTitle()
        {
            return "NSDL Zooming";
        }

        /// <summary>
        /// Returns null, so no control is named for initial focus.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl { get { return null; } }

        /// <summary>
        /// Detaches both completion handlers from the current client. Removing a newly built
        /// delegate works because delegates to the same method on the same instance compare equal.
        /// It then clears the lists, the stored strings and the voucher grids.
        /// </summary>
        public void Dispose()
        {
            if (objReport != null) 
            {
               objReport.getNSDLVoucherDetailsCompleted -= new EventHandler<ReportDataProxy.getNSDLVoucherDetailsCompletedEventArgs>(objReport_getNSDLVoucherDetailsCompleted);
               objReport.getNSDLVoucherDetailsCompleted -= new EventHandler<ReportDataProxy.getNSDLVoucherDetailsCompletedEventArgs>(objReport_getNSDLVoucherDetails55Completed);
               objReport = null;
            }
            // Only Clear depends on the null check. The null assignment after it runs in every
            // case.
            if (mListContainer != null) mListContainer.Clear(); mListContainer = null;
            if (nNSDLVoucher != null) nNSDLVoucher.Clear(); nNSDLVoucher = null;
            lcClientCode = lcVoucherNo = lcFinYear = lcNSDL_CDSL = null;
            // Each grid has its data, summaries and columns removed before its field is set to
            // null.
            if (gridBillDetail != null)
            {
                gridBillDetail.DataContext = null;
                gridBillDetail.TotalSummary.Clear(); gridBillDetail.GroupSummary.Clear();
                gridBillDetail.ItemsSource = null; gridBillDetail.Columns.Clear();
                gridBillDetail = null; gridBillDetail = null;
            }
            if (gridPaymentDetail != null)
            {
                gridPaymentDetail.DataContext = null;
                gridPaymentDetail.TotalSummary.Clear(); gridPaymentDetail.GroupSummary.Clear();
                gridPaymentDetail.ItemsSource = null; gridPaymentDetail.Columns.Clear();
                gridPaymentDetail = null; gridPaymentDetail = null;
            }
            if (gridReceiptsaymentDetail != null)
            {
                gridReceiptsaymentDetail.DataContext = null;
                gridReceiptsaymentDetail.TotalSummary.Clear(); gridReceiptsaymentDetail.GroupSummary.Clear();
                gridReceiptsaymentDetail.ItemsSource = null; gridReceiptsaymentDetail.Columns.Clear();
                gridReceiptsaymentDetail = null; gridReceiptsaymentDetail = null;
            }
            if (gridVoucherDetail != null)
            {
                gridVoucherDetail.DataContext = null;
                gridVoucherDetail.TotalSummary.Clear(); gridVoucherDetail.GroupSummary.Clear();
                gridVoucherDetail.ItemsSource = null; gridVoucherDetail.Columns.Clear();
                gridVoucherDetail = null; gridVoucherDetail = null;
            }
            if (DgvCB != null)
            {
                DgvCB.DataContext = null;
                DgvCB.TotalSummary.Clear(); DgvCB.GroupSummary.Clear();
                DgvCB.ItemsSource = null; DgvCB.Columns.Clear();
                DgvCB = null; DgvCB = null;
            }

        }
    }
}
