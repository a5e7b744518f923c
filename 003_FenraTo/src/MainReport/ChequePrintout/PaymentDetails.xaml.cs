/*
 * Lets the user pick bank accounts, validate their cheque ranges and dates, and fetch matching
 * payment vouchers for each bank from the main reports service. Each bank's vouchers appear in
 * their own tab, and the collected vouchers can then be exported as a zip or printed and previewed
 * as cheques and letters. When lcOptionname is "brPersonalAd2849", the screen instead loads a
 * payment batch by number and resubmits it for reinitialization through Save. The rows are loaded
 * first by getCBCode, then Refresh_Click fills lstAllBank and FileName, and Export and Print both
 * work from those. The mClient field is replaced for each request, and every completion handler
 * detaches itself from whatever instance mClient holds at that moment.
 */
using AppControls;
using DevExpress.Xpf.Printing;
using FenraTo.Common;
using FenraTo.AddonProxy;
using FenraTo.MainReportProxy;
using Model;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Input;
using System.Windows.Threading;
using System.Windows.Controls;
using DevExpress.Xpf.Controls;

namespace FenraTo.MainReport.ChequePrintout
{
    public partial class PaymentDetails : BaseControl, IBaseControl
    {
        /// <summary>
        /// Bank selection rows bound to grConSelection. They are replaced by each getCBCode reply.
        /// NSTATE 1 marks a selected bank, and CSTATUS carries the per-row outcome text shown after
        /// a refresh.
        /// </summary>
        List<PaymentDetailsSC> _listClient = null;
        /// <summary>
        /// Vouchers from the most recent Chequedetails reply only; each reply replaces this list.
        /// </summary>
        List<PaymentDetailsSC> lstMain = null;
        /// <summary>
        /// Every voucher gathered from all successful Chequedetails replies since the last refresh.
        /// Export groups these vouchers and print filters them.
        /// </summary>
        List<PaymentDetailsSC> lstAllBank = new List<PaymentDetailsSC>();
        /// <summary>
        /// Bank codes for which vouchers came back; reset on refresh.
        /// </summary>
        List<string> strCBCode = new List<string>();
        List<string> lstChqPrint = new List<string>();
        /// <summary>
        /// Service client recreated for every request, so handlers that detach through this field
        /// act on the latest instance.
        /// </summary>
        MainReportsServiceClient mClient = null;
        AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Running number stored in each dynamic result tab's Tag; reset to zero on refresh.
        /// </summary>
        int lnTabCount = 0;
        /// <summary>
        /// Number of distinct bank/export-criteria groups found when Export was clicked;
        /// decremented as the export reply arrives.
        /// </summary>
        int lnZipCount = 0;
        /// <summary>
        /// Count of Chequedetails calls still awaiting a reply. Refresh_Click raises it once per
        /// dispatched call, and mClient_ChequedetailsCompleted lowers it and finishes up at zero.
        /// </summary>
        int lnCount = 0;
        string OptName = string.Empty;
        List<byte[]> lstByte = new List<byte[]>();
        /// <summary>
        /// Batch whose bank rows are loaded. When it is above zero, EnableDisable keeps the start
        /// and end date columns read-only.
        /// </summary>
        long BatchNumber = 0;
        string strOowncode = string.Empty;
        string strCBNumber = string.Empty;
        /// <summary>
        /// One "bankcode|voucher number" entry per voucher received; reset on refresh.
        /// </summary>
        List<string> strLstOowncode = new List<string>();
        /// <summary>
        /// Zip name from the latest successful Chequedetails reply. Every report preview in
        /// PrintOK_Click passes it as its file parameter, so after several banks it refers to the
        /// last reply.
        /// </summary>
        string FileName = string.Empty;
        Uploader objUploader = null;
        /// <summary>
        /// Print options dialog opened by Print_Click. It is closed by the report branches of
        /// PrintOK_Click and by mClient_PrintCompleted.
        /// </summary>
        BaseDXWindow loDxWidow = null;
        SearchBox grColumnGen = null;
        /// <summary>
        /// Mode switch. "brPersonalAd2849" turns the screen into batch reinitialization, and
        /// "ReversePayment" filters the bank rows and sends flag 1 with each details request.
        /// </summary>
        string lcOptionname = string.Empty;
        /// <summary>
        /// Bank code that limits the loaded rows in ReversePayment mode.
        /// </summary>
        string lcPayrevbankcode = string.Empty;
        /// <summary>
        /// XML file name returned when a batch is loaded for reinitialization; Save_Click needs it
        /// before it will send anything.
        /// </summary>
        string _BatchReInitFileName = string.Empty;
        /// <summary>
        /// Batch number parsed from txtBatchNum by the last reinitialization load; sent again by
        /// Save_Click.
        /// </summary>
        int _BatchReInitNumber = 0;

        /// <summary>
        /// Sets up one of two modes from tcOptionname. The normal mode loads bank rows for
        /// BatchNumber; the reinitialization mode rebuilds the grid with batch columns and enables
        /// Save only after a batch loads.
        /// </summary>
        public PaymentDetails(long BatchNumber = 0,string tcOptionname = "",string tcBankcode="")
        {
            InitializeComponent();
            // This runs after InitializeComponent because the tab control only exists once the
            // XAML has loaded.
            if (tcOptionname == "brPersonalAd2849")
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "Payment Batch Reinitialization";
            this.BatchNumber = BatchNumber;
            ShortCutBind();
            _CurrActionControl = ActControl;
            // lcOptionname must be assigned before ActionFunction, because that method reads it to
            // decide whether to wire Save.
            lcOptionname = tcOptionname;
            ActionFunction();
            // This is set before the asynchronous bank-row request starts, because
            // mClient_getCBCodeCompleted reads it to filter rows.
            lcPayrevbankcode = tcBankcode;
            if (lcOptionname != "brPersonalAd2849")
            {
                // Starts the asynchronous bank-row load. The grid stays empty until
                // mClient_getCBCodeCompleted binds _listClient.
                getCBCode(BatchNumber);
                FillDetails();
                // Every editable column starts locked. Pressing Space on a row calls
                // EnableDisable, which unlocks them for a selected bank.
                gcAcceptedMode.AllowEditing = gcChequeNoFrom.AllowEditing = gcChequeNoTo.AllowEditing = gcExportCriteria.AllowEditing =
            gcRTGSFormat.AllowEditing = gcPause.AllowEditing = gcPlainCheque.AllowEditing = gcPrintCliNameNo.AllowEditing =
            gcPrintoutLayout.AllowEditing = gcEncryption.AllowEditing = gcStartDate.AllowEditing = gcEndDate.AllowEditing =
            gcPhyChequeNo.AllowEditing = gcTerminal.AllowEditing = gcDomainExp.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                // Export stays disabled until a Chequedetails reply succeeds for at least one
                // bank.
                ActControl.EnableButton(ButtonType.Export, false);
                ActControl.EnableButton(ButtonType.ExportHis, false);
            }
            else
            {
                // The batch grid is read-only, so the cheque-range and Space-selection handlers
                // are detached.
                grVwSelection.CellValueChanged -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grVwSelection_CellValueChanged);
                grVwSelection.KeyDown -= new KeyEventHandler(grVwSelection_KeyDown);
                lytmargin.Visibility= System.Windows.Visibility.Collapsed;
                ActControl.ShowExport = false;
                ActControl.ShowPrint = false;
                ActControl.ShowSave = true;
                ActControl.EnableButton(ButtonType.Save, false);
                // The designer columns are replaced by five batch columns built by
                // SearchBox.Generate.
                grConSelection.Columns.Clear();
                // Each of these six strings holds one pipe-separated entry per column, matched by
                // position. For example, the third entry of each gives header "Export File", field
                // CEXPORTFILENAME, width 500 and summary type C.
                string GenericColumnHeader = "Voucher No.|Batch No.|Export File|Export By|Export Date";
                string GenericColumnOriginalHeader = "CVOUCHERNUMBER|NBATCHNUMBER|CEXPORTFILENAME|CPAYMENTEXPORTEDBY|DEXPOREDON";
                string GenericColumnWidth = "150|120|500|100|100";
                string GenericCustomSummaryType = "C|N0|C|C|D";
                string GenericEditEnable = "Y|Y|Y|Y|Y";
                string GenericColumnVisible = "N|N|N|N|N";
                grColumnGen = new SearchBox();
                grColumnGen.Generate(GenericColumnHeader, GenericColumnOriginalHeader, GenericEditEnable, GenericColumnWidth, GenericCustomSummaryType, GenericColumnVisible, grConSelection);
            }
        }

        /// <summary>
        /// Binds the toolbar buttons to this control's handlers. Save is bound only in
        /// reinitialization mode, and crud.OkFunc is the OK action of the print options dialog.
        /// </summary>
        void ActionFunction()
        {
            ActControl.ExportFunc = new Func<bool>(Export_Click);
            ActControl.RefreshFunc = new Func<bool>(Refresh_Click);
            ActControl.PrintFunc = new Func<bool>(Print_Click);
            ActControl.InfoFunc = new Func<bool>(Info_Click);
            if (lcOptionname == "brPersonalAd2849")
                ActControl.SaveFunc = new Func<bool>(Save_Click);
            crud.OkFunc = new Func<bool>(PrintOK_Click);
        }

        /// <summary>
        /// Sends the loaded batch back for reinitialization with the file name and batch number
        /// kept by the earlier load. If no batch grid or file name exists, nothing is sent. It
        /// returns true in every case.
        /// </summary>
        bool Save_Click()
        {
            if (grConSelection.ItemsSource != null && !string.IsNullOrWhiteSpace(_BatchReInitFileName))
            {
                IsLoading = true;
                mClient = ServiceFactory.CreateMainReportsClient();
                mClient.SetPaymentBatchReInitilizaionCompleted += new EventHandler<SetPaymentBatchReInitilizaionCompletedEventArgs>(mClient_SetPaymentBatchReInitilizaionCompleted);
                mClient.SetPaymentBatchReInitilizaionAsync(_BatchReInitFileName, _BatchReInitNumber);
            }
            return true;
        }

        bool Info_Click()
        {
            ShowShortcutKeyInfo = true;
            return true;
        }

        /// <summary>
        /// Fills the shortcut help grid with four rows of caption, key and description. Only the
        /// Export row carries a fourth value.
        /// </summary>
        void ShortCutBind()
        {
            List<tbllds> LstDcShortcut = new List<tbllds>();
            LstDcShortcut.Add(new tbllds { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export Data", STr4 = "PAYMENTIMPORT" });
            LstDcShortcut.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            LstDcShortcut.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            LstDcShortcut.Add(new tbllds { STr1 = "Spacebar", STr2 = "", STr3 = "To Select a Bank" });
            ShortcutKeyInfo.FillGrid(LstDcShortcut, true);
            LstDcShortcut = null;
        }

        /// <summary>
        /// In normal mode it validates each selected bank row and starts one Chequedetails call per
        /// valid row, rebuilding the result tabs from scratch. In reinitialization mode it loads
        /// the batch typed in txtBatchNum.
        /// </summary>
        bool Refresh_Click()
        {
            IsLoading = true;
            // All per-refresh accumulators are cleared, so results from the previous run never mix
            // with the new ones.
            strLstOowncode = new List<string>();
            lnTabCount = 0;
            // This local counts selected rows that pass validation and only decides whether
            // loading can be cleared at the end. The this.lnCount field separately tracks
            // outstanding replies.
            int lnCount = 0;
            strCBCode = new List<string>();
            if (lcOptionname != "brPersonalAd2849")
            {
                // Old status text is cleared so that only this run's outcome shows per row.
                _listClient.ForEach(x => x.CSTATUS = "");
                lstAllBank = new List<PaymentDetailsSC>();
                // Tab 0 holds the selection grid; every later tab is a result tab from the
                // previous run, so only index 1 onward is removed.
                while (dxMyTab.Items.Count > 1)
                    dxMyTab.Items.RemoveAt(1);
                foreach (PaymentDetailsSC obj in _listClient)
                {
                    if (obj.NSTATE == 1)
                    {
                        lnCount++;
                        // A range such as from 500 to 400 fails here, the row shows the reason,
                        // and the counter increment is undone.
                        if (obj.NCHEQUEFROM > obj.NCHEQUETO)
                        {
                            obj.CSTATUS = "Failed : End Cheque # should be greater than Start Cheque # ";
                            // Setting ItemsSource to null and back forces the grid to re-read the
                            // changed CSTATUS values. The same pattern recurs wherever a status
                            // changes.
                            grConSelection.ItemsSource = null;
                            grConSelection.ItemsSource = _listClient;
                            lnCount--;
                        }
                        else if ((string.IsNullOrEmpty(Convert.ToString(obj.NCHEQUEFROM)) || string.IsNullOrEmpty(Convert.ToString(obj.NCHEQUETO))) && obj.CEXPORTCRITERIA != "RTGS-NEFT")
                        {
                            obj.CSTATUS = "Failed : Cheque # to be Printed Cannot be Left Empty";
                            grConSelection.ItemsSource = null;
                            grConSelection.ItemsSource = _listClient;
                            lnCount--;
                        }
                        else if (obj.DSTARTDATE > obj.DENDDATE)
                        {
                            obj.CSTATUS = "Failed : Start Date cannot be greater than End Date";
                            grConSelection.ItemsSource = null;
                            grConSelection.ItemsSource = _listClient;
                            lnCount--;
                        }
                        else
                        {
                            // The field, not the local, is raised here. Each reply lowers it, and
                            // the reply that brings it to zero finishes the refresh.
                            this.lnCount++;
                            mClient = ServiceFactory.CreateMainReportsClient();
                            mClient.ChequedetailsCompleted += new EventHandler<ChequedetailsCompletedEventArgs>(mClient_ChequedetailsCompleted);
                            // The user state carries the routing fields that the reply handler
                            // splits on '|' as indexes 0 to 5. For example, OOWNCODE "B1",
                            // FIBSACCT "A/C12", mode "NEFT", criteria "RTGS-NEFT", account "999"
                            // and city "X" give "B1|12-NEFT|RTGS-NEFT|A/C12|999|X".
                            mClient.ChequedetailsAsync(obj.NCHEQUEFROM.ToString(), obj.NCHEQUETO.ToString(), obj.CEXPORTCRITERIA, obj.DSTARTDATE, obj.DENDDATE, obj.NPHYCHEQUENO, obj.OOWNCODE, obj.CRTGSFORMAT, obj.CACCEPTEDMODE, obj, lcOptionname == "ReversePayment" ? 1 : 0, obj.OOWNCODE + "|" + obj.FIBSACCT.Trim().Replace("A/C", "") + "-" + obj.CACCEPTEDMODE + "|" + obj.CEXPORTCRITERIA + "|" + obj.FIBSACCT.Trim() + "|" + obj.BankAcNumber.Trim() + "|" + obj.BankCity);
                        }
                    }
                }

                // No call was dispatched, so no reply will clear the loading state; it is cleared
                // here instead.
                if (lnCount == 0)
                    IsLoading = false;
            }
            else if (lcOptionname == "brPersonalAd2849")
            {
                // The text must parse as a whole number above zero before the batch is requested.
                if (!string.IsNullOrWhiteSpace(txtBatchNum.Text) && Convert.ToInt32(txtBatchNum.Text) > 0)
                {
                    // The grid is emptied first, so a failed load does not leave the previous
                    // batch on screen.
                    grConSelection.ItemsSource = null;
                    _BatchReInitNumber = Convert.ToInt32(txtBatchNum.Text);
                    mClient = ServiceFactory.CreateMainReportsClient();
                    mClient.PaymentBatchReInitilizaionCompleted += new EventHandler<PaymentBatchReInitilizaionCompletedEventArgs>(mClient_PaymentBatchReInitilizaionCompleted);
                    mClient.PaymentBatchReInitilizaionAsync(_BatchReInitNumber);
                }
                else
                {
                    IsLoading = false;
                    MyMessageHelper.ShowMessage("Invalid Batch Number !!!", null);
                }
            }
            return true;
        }


        /// <summary>
        /// Unlocks all editable columns when the given row is selected (NSTATE 1) and locks them
        /// otherwise. With a batch number above zero, the dates stay locked even for a selected
        /// row. A null row changes nothing.
        /// </summary>
        public void EnableDisable(PaymentDetailsSC obj)
        {
           
            if (obj != null)
            {
                if (obj.NSTATE == 1)
                {
                    gcAcceptedMode.AllowEditing = gcChequeNoFrom.AllowEditing = gcChequeNoTo.AllowEditing = gcExportCriteria.AllowEditing = gcRTGSFormat.AllowEditing = gcPause.AllowEditing = gcPlainCheque.AllowEditing = gcPrintCliNameNo.AllowEditing = gcPrintoutLayout.AllowEditing = gcEncryption.AllowEditing = gcStartDate.AllowEditing = gcEndDate.AllowEditing = gcPhyChequeNo.AllowEditing = gcChequeDetails.AllowEditing = gcTerminal.AllowEditing = gcDomainExp.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    if (BatchNumber > 0)
                    {
                        gcStartDate.AllowEditing = gcEndDate.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }
                }
                else
                {
                    gcAcceptedMode.AllowEditing = gcChequeNoFrom.AllowEditing = gcChequeNoTo.AllowEditing = gcExportCriteria.AllowEditing = gcRTGSFormat.AllowEditing = gcPause.AllowEditing = gcPlainCheque.AllowEditing = gcPrintCliNameNo.AllowEditing = gcPrintoutLayout.AllowEditing = gcEncryption.AllowEditing = gcStartDate.AllowEditing = gcEndDate.AllowEditing = gcPhyChequeNo.AllowEditing = gcChequeDetails.AllowEditing = gcTerminal.AllowEditing = gcDomainExp.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
            }
        }

        /// <summary>
        /// Loads the cheque lookup list for a selected row whose start date is not after its end
        /// date. It builds a filter fragment that the service appends to its query. With from 100
        /// and to 150, the filter limits Cashrpmain.Cheque to 100 through 150; if either number is
        /// 0, it limits accepted mode to RTGS or NEFT instead.
        /// </summary>
        public void ChequeDetails(PaymentDetailsSC obj)
        {
            if (obj != null)
            {
                if (obj.NSTATE == 1)
                {
                    if (obj.DSTARTDATE <= obj.DENDDATE)
                    {
                        string querry = string.Empty;
                        IsLoading = true;
                        mClient = ServiceFactory.CreateMainReportsClient();
                        if (obj.NCHEQUEFROM != 0 && obj.NCHEQUETO != 0)
                            querry = " and Cashrpmain.Cheque>='" + obj.NCHEQUEFROM + "' and Cashrpmain.Cheque<='" + obj.NCHEQUETO + "' ";
                        else
                            querry = " and (Cashrpmain.cAcceptedmode='RTGS' or Cashrpmain.cAcceptedmode='NEFT') ";
                        // The reply fills leChequeDetails through
                        // mClient_getChequeDetailsCompleted. When the row is unselected or its
                        // dates are reversed, no request is made and loading is not raised.
                        mClient.getChequeDetailsCompleted += new EventHandler<FenraTo.MainReportProxy.getChequeDetailsCompletedEventArgs>(mClient_getChequeDetailsCompleted);
                        mClient.getChequeDetailsAsync(obj.DSTARTDATE, obj.DENDDATE, querry, obj.OOWNCODE);
                    }
                }
            }
        }

        /// <summary>
        /// Bundles the collected vouchers and the selection rows, uploads them, and on upload
        /// completion asks the service to build the export. It logs the click to option history
        /// first.
        /// </summary>
        bool Export_Click()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryAsync("Main Reports", "Cheque Printout - Payment Details - Export Click", 531);
            List<ListContainer> lstHeld = new List<ListContainer>();
            // Groups vouchers by bank code and export criteria. For example, bank B1 with two
            // criteria plus bank B2 with one gives 3 groups; no vouchers gives 0 and the message
            // below.
            var getHeld = from item in lstAllBank
                          group item by new { Key1 = item.OOWNCODE, Key2 = item.CEXPORTCRITERIA } into g
                          select new { g.Key };
            lnZipCount = getHeld.Count();
            if (lnZipCount > 0)
            {
                // The first container entry holds the compressed vouchers and the second the
                // compressed selection rows. The whole list is compressed again into one payload.
                lstHeld.Add(new ListContainer { ListItem = DeCompressor.ExecuteCompressInByte(lstAllBank) });
                lstHeld.Add(new ListContainer { ListItem = DeCompressor.ExecuteCompressInByte(_listClient) });
                byte[] getSerialize = DeCompressor.ExecuteCompressInByte(lstHeld);
                // This local name only labels the upload. A new GUID per click keeps uploads from
                // colliding, and the FileName field used by reports stays untouched.
                string FileName = "AutoHoldFormula_" + Guid.NewGuid().ToString() + ".txt";
                objUploader = new Uploader(FileName, getSerialize);
                objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.StartUpload();
                IsLoading = true;
            }
            else
                MessageHelper.Show("No Export Details found", "", grConSelection);
            return true;
        }

        /// <summary>
        /// Runs once the upload finishes. The handler detaches first so a later upload does not
        /// trigger it twice.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                // Export is disabled while the server builds the export and is re-enabled only if
                // that reply carries an error. The uploaded item's name tells the service which
                // payload to use.
                ActControl.EnableButton(ButtonType.Export, false);
                mClient.ChequeexportCompleted += new EventHandler<ChequeexportCompletedEventArgs>(mClient_ChequeexportCompleted);
                mClient.ChequeexportAsync(e.ItemInfo.Name);
            }
        }

        /// <summary>
        /// On a failed upload it clears loading, detaches itself and shows the upload's error text.
        /// </summary>
        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            IsLoading = false;
            objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// Requests the bank rows for the given batch and raises loading until
        /// mClient_getCBCodeCompleted binds them. Both the constructor and the batch search click
        /// call it.
        /// </summary>
        void getCBCode(long BatchNumber)
        {
            IsLoading = true;
            mClient = ServiceFactory.CreateMainReportsClient();
            mClient.getCBCodeCompleted += new EventHandler<getCBCodeCompletedEventArgs>(mClient_getCBCodeCompleted);
            mClient.getCBCodeAsync(BatchNumber);
        }

        /// <summary>
        /// Fills the four grid combo editors. Each uses the text as both display and value, so a
        /// row's field receives the text itself. The "RTGS-NEFT" entry is the export criteria that
        /// Refresh_Click exempts from the empty cheque number check.
        /// </summary>
        public void FillDetails()
        {
            List<tblld> lstAcceptmode = new List<tblld>();
            lstAcceptmode.Add(new tblld { Str1 = "All" });
            lstAcceptmode.Add(new tblld { Str1 = "RTGS" });
            lstAcceptmode.Add(new tblld { Str1 = "NEFT" });
            lstAcceptmode.Add(new tblld { Str1 = "Transfer" });
            lstAcceptmode.Add(new tblld { Str1 = "PGP" });
            lstAcceptmode.Add(new tblld { Str1 = "DD" });
            lstAcceptmode.Add(new tblld { Str1 = "Cheque" });
            cboAcceptedMode.ItemsSource = lstAcceptmode;
            cboAcceptedMode.DisplayMember = "Str1";
            cboAcceptedMode.ValueMember = "Str1";
            List<tblld> lstPrintLayOut = new List<tblld>();
            lstPrintLayOut.Add(new tblld { Str1 = "Default Layout" });
            lstPrintLayOut.Add(new tblld { Str1 = "Adjusted Layout" });
            cboPrintoutLayout.ItemsSource = lstPrintLayOut;
            cboPrintoutLayout.DisplayMember = "Str1";
            cboPrintoutLayout.ValueMember = "Str1";
            List<tblld> lstExport = new List<tblld>();
            lstExport.Add(new tblld { Str1 = "HDFC CMS" });
            lstExport.Add(new tblld { Str1 = "HDFC E-PAY" });
            lstExport.Add(new tblld { Str1 = "RTGS-NEFT" });
            lstExport.Add(new tblld { Str1 = "UTI CMS" });
            lstExport.Add(new tblld { Str1 = "UTI E-Pay" });
            lstExport.Add(new tblld { Str1 = "UTI Host to Host" });
            lstExport.Add(new tblld { Str1 = "CITI CMS" });
            lstExport.Add(new tblld { Str1 = "ICICI CMS" });
            lstExport.Add(new tblld { Str1 = "ICICI E-PAY" });
            lstExport.Add(new tblld { Str1 = "BOI E-PAY" });
            lstExport.Add(new tblld { Str1 = "SBI E-PAY" });
            lstExport.Add(new tblld { Str1 = "SCB CMS" });
            lstExport.Add(new tblld { Str1 = "SCB All-In-One" });
            lstExport.Add(new tblld { Str1 = "IDBI CMS" });
            lstExport.Add(new tblld { Str1 = "YES CMS" });
            lstExport.Add(new tblld { Str1 = "ICICI CSV" });
            lstExport.Add(new tblld { Str1 = "BOB CMS Format" });
            cboExportCriteria.ItemsSource = lstExport;
            cboExportCriteria.DisplayMember = "Str1";
            cboExportCriteria.ValueMember = "Str1";
            List<tblld> lstRTCFormat = new List<tblld>();
            lstRTCFormat.Add(new tblld { Str1 = "RBI Format" });
            lstRTCFormat.Add(new tblld { Str1 = "IDBI Format" });
            lstRTCFormat.Add(new tblld { Str1 = "HDFC Format" });
            lstRTCFormat.Add(new tblld { Str1 = "Kotak Format" });
            lstRTCFormat.Add(new tblld { Str1 = "Yes Format" });
            lstRTCFormat.Add(new tblld { Str1 = "BOI Format - (Email)" });
            lstRTCFormat.Add(new tblld { Str1 = "BOI Format - (WEB)" });
            lstRTCFormat.Add(new tblld { Str1 = "UTI Format" });
            lstRTCFormat.Add(new tblld { Str1 = "ICICI Format" });
            lstRTCFormat.Add(new tblld { Str1 = "ICICI Converter" });
            lstRTCFormat.Add(new tblld { Str1 = "Canara Bank Format" });
            lstRTCFormat.Add(new tblld { Str1 = "Axis Format" });
            cboRTGSFormat.ItemsSource = lstRTCFormat;
            cboRTGSFormat.DisplayMember = "Str1";
            cboRTGSFormat.ValueMember = "Str1";
        }

        /// <summary>
        /// Adds one result tab holding a new grid bound to lstDet and titled lcGridName. Each
        /// successful Chequedetails reply calls this once, so the tab count grows with the number
        /// of banks answered.
        /// </summary>
        public void GridColumnGenerator(string lcGridName, List<PaymentDetailsSC> lstDet)
        {
            lnTabCount++;
            DevExpress.Xpf.Grid.GridControl grd=new DevExpress.Xpf.Grid.GridControl();
            // Each generated grid gets a name from bllBase.getFileName, so grids created in the
            // same run are not given one fixed name.
            grd.Name = "grd" + bllBase.getFileName();
            grd.View = new EvraNex();
            grd.Columns.Clear();
            grColumnGen = new SearchBox();
            // Headers, field names, widths, summary types, visibility and summary flags are
            // parallel pipe lists in which position N describes column N. Adding a column means
            // adding an entry at the same position in every list.
            string GenericColumnHeader = "Tran Date|Voucher Number|Cheque Number|Account Code|Account Name|Account Number|Accepted Mode|Term Code|Family|Sub Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Client Bank Code|Bank Name|Main Bank Number|Branch Code|Debit Amount|IFSC Code|MICR Code|Main Bank No.";
            GenericColumnHeader += "|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|";
            GenericColumnHeader += "Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|";
            GenericColumnHeader += "Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name";
            GenericColumnHeader += "|Region Code|Region Name|Zonal Code|Zonal Name|Promoter Flag|Email Address|Mobile No";
            string GenericColumnOriginalHeader = "DTRANSACTIONDATE|CVOUCHERNUMBER|CCHEQUENO|CACCOUNTCODE|CACCOUNTNAME|CACCOUNTNUMBER|CACCEPTEDMODE|CTERMCODE|CFAMILY|CSUBCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CBANKCLIENTCODE|CBANKNAME|CMAINBANKNUMBER|CBRANCHCODE|NDEBITAMOUNT|CIFSCCODE|CMICRBANKCODE|CMAINBANKNUMBER";
            GenericColumnOriginalHeader += "|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|";
            GenericColumnOriginalHeader += "Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|";
            GenericColumnOriginalHeader += "Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|Cregioncode|Cregionname|Czonalcode|Czonalname|cPromoterflag|CEMAILADDRESS|CMOBILE";

            string GenericColumnWidth = "80|110|80|80|150|80|100|80|80|80|80|90|80|80|80|80|150|150|80|80|100|100|100|100";
            GenericColumnWidth += "|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|120|150|100";

            string GenericCustomSummaryType = "D|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|C|C|C";
            GenericCustomSummaryType += "|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";

            string GenericColumnVisible = "Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|N";
            GenericColumnVisible += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

            string GenericCustomSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            GenericCustomSummary += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            grColumnGen.Generate(GenericColumnHeader, GenericColumnOriginalHeader, GenericColumnVisible, GenericColumnWidth, GenericCustomSummaryType, GenericCustomSummary, grd);
            grd.ItemsSource = lstDet;

            DevExpress.Xpf.Core.DXTabItem newDynamicDXTab = new DevExpress.Xpf.Core.DXTabItem();
            // The tag records the running tab number from lnTabCount.
            newDynamicDXTab.Tag = lnTabCount;
            DevExpress.Xpf.LayoutControl.LayoutControl newControl = new DevExpress.Xpf.LayoutControl.LayoutControl();
            newControl.Orientation = Orientation.Horizontal;
            newControl.Children.Add(grd);
            newDynamicDXTab.Content = newControl;
            newDynamicDXTab.Header = lcGridName;
            dxMyTab.Items.Add(newDynamicDXTab);

            #region Memory Cleaner
            // Only the local references are dropped; the grid and tab stay alive through dxMyTab.
            grd = null;
            GenericColumnHeader = null;
            GenericColumnWidth = null;
            GenericCustomSummary = null;
            GenericCustomSummaryType = null;
            GenericColumnOriginalHeader = null;
            GenericColumnVisible = null;
            grColumnGen = null;
            newDynamicDXTab = null;
            newControl = null;
            #endregion
        }

        /// <summary>
        /// Unpacks a service zip into a "zipfiles" folder under the user's personal folder. It
        /// copies the first extracted file matching the first set of name fragments into folder
        /// lstStr[1], and the first matching the second set into lstStr[2]. It returns the copied
        /// paths, each followed by a comma, such as "D:\a\x.txt,D:\b\y.txt,".
        /// </summary>
        string FileCopyLocal(List<string> lstStr, clsZipFile getZip)
        {
            string getFileSource = string.Empty;
            string Temppath = string.Empty;
            try
            {
                Temppath = Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\zipfiles";
                bllBase.FolderCreater(Temppath);
                List<string> myZipFile = DeCompressor.ExtractZipFile(new MemoryStream(getZip.ZipStream), Temppath, "");
                string getSubFileSource = string.Empty;
                // Index 0 is never read. A destination is used only when the list is long enough
                // and that entry is not blank.
                if (lstStr != null && lstStr.Count > 1 && !string.IsNullOrWhiteSpace(lstStr[1]))
                {
                    bllBase.FolderCreater(lstStr[1]);
                    getSubFileSource = myZipFile.Where(x => x.Contains("RTGS-NEFT") || x.Contains("_AI37_") || x.Contains("_AT04_") || x.Contains("OBRIRIA_LAM00RBI_LAM00RBI")).FirstOrDefault();
                    if (getSubFileSource != null)
                    {
                        // The folder and file name are joined by plain concatenation, so the
                        // folder entry must already end with a path separator.
                        File.Copy(getSubFileSource, lstStr[1] + Path.GetFileName(getSubFileSource));
                        getFileSource = lstStr[1] + Path.GetFileName(getSubFileSource) + ",";
                    }
                }

                if (lstStr != null && lstStr.Count > 2 && !string.IsNullOrWhiteSpace(lstStr[2]))
                {
                    bllBase.FolderCreater(lstStr[2]);
                    getSubFileSource = myZipFile.Where(x => x.Contains("E-PAY") || x.Contains("_A737_") || x.Contains("_ABC4_")).FirstOrDefault();
                    if (getSubFileSource != null)
                    {
                        File.Copy(getSubFileSource, lstStr[2] + Path.GetFileName(getSubFileSource));
                        getFileSource = getFileSource + lstStr[2] + Path.GetFileName(getSubFileSource) + ",";
                    }
                }

                return getFileSource;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
                return getFileSource;
            }

        }

        /// <summary>
        /// Editing either end of the cheque range reloads the cheque lookup list for that row.
        /// Changes to other columns are ignored.
        /// </summary>
        void grVwSelection_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            PaymentDetailsSC objRow = e.Row as PaymentDetailsSC;
            if (objRow == null)
                return;
            if (e.Column.FieldName == "NCHEQUEFROM" || e.Column.FieldName == "NCHEQUETO")
                ChequeDetails(objRow);
        }

        /// <summary>
        /// Space toggles selection for the focused bank. Every row sharing its bank code flips
        /// together, so one bank with several export rows is selected or cleared as a unit. Any
        /// exception is written to the error log instead of propagating.
        /// </summary>
        void grVwSelection_KeyDown(object sender, KeyEventArgs e)
        {
            try
            {
                if (grConSelection.ItemsSource != null)
                {
                    if (e.Key == Key.Space && grVwSelection.FocusedRowHandle >= 0)
                    {
                        PaymentDetailsSC objSlct = new PaymentDetailsSC();
                        // The focused row is the same object held in _listClient, so the loop
                        // below also flips its NSTATE before EnableDisable reads it.
                        objSlct = grVwSelection.FocusedRowData.Row as PaymentDetailsSC;
                        if (objSlct == null)
                            return;

                        int lnRowHandle = grVwSelection.FocusedRowHandle;
                        if (objSlct.NSTATE == 0)
                        {
                            foreach (PaymentDetailsSC obj in _listClient)
                            { if (obj.OOWNCODE == objSlct.OOWNCODE) obj.NSTATE = 1; }
                            // Rebinding refreshes the toggled values but resets focus, so the
                            // saved handle is restored afterwards.
                            grConSelection.ItemsSource = null;
                            grConSelection.ItemsSource = _listClient;
                            grVwSelection.FocusedRowHandle = lnRowHandle;
                        }
                        else
                        {
                            foreach (PaymentDetailsSC obj in _listClient)
                            { if (obj.OOWNCODE == objSlct.OOWNCODE) obj.NSTATE = 0; }
                            grConSelection.ItemsSource = null;
                            grConSelection.ItemsSource = _listClient;
                            grVwSelection.FocusedRowHandle = lnRowHandle;
                        }
                        EnableDisable(objSlct);
                    }
                }
            }
            catch(Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Reloads the bank rows for the batch number typed by the user, or asks for one when the
        /// box is blank.
        /// </summary>
        void DateSearchClick_Click(object sender, MouseButtonEventArgs e)
        {
            if (!string.IsNullOrEmpty(txtBatchNum.Text.Trim()))
                getCBCode(Convert.ToInt32(txtBatchNum.Text));
            else
                MessageHelper.Show("Enter Batch Number", "Batch Number Problem", txtBatchNum);
        }

        /// <summary>
        /// Handles the server's finished export. It re-enables Export on error so the user can
        /// retry, reports any batch message, and offers to save the returned zip under
        /// "PaymentDetails" plus today's date in yyyyMMdd form.
        /// </summary>
        void mClient_ChequeexportCompleted(object sender, ChequeexportCompletedEventArgs e)
        {
            lnZipCount--;
            mClient.ChequeexportCompleted -= new EventHandler<ChequeexportCompletedEventArgs>(mClient_ChequeexportCompleted);
            IsLoading = false;
            if (e.Error != null)
                ActControl.EnableButton(ButtonType.Export, true);
            // Everything below runs only when DeCompressor.ErrorHandle accepts the reply.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                clsZipFile saveLst = new clsZipFile();
                string FileName = "PaymentDetails" + DateTime.Today.ToString("yyyyMMdd");
                saveLst = e.Result;
                IsLoading = false;
                List<string> FilePath = e.FilePath;
                if (!string.IsNullOrWhiteSpace(e.vBatchResult))
                    MyMessageHelper.ShowMessage(e.vBatchResult, null);
                ErrorWindow.Result result = MessageHelper.Show("Do you want to Save ?", "", MsgBoxBtnType.YesNo);
                if (result == ErrorWindow.Result.Yes)
                {
                    SaveFileDialog fileDialog = new SaveFileDialog();
                    fileDialog.DefaultExt = "*.zip";
                    fileDialog.Filter = "All files (*.zip)|*.zip";
                    fileDialog.DefaultFileName = FileName;
                    if (File.Exists(fileDialog.DefaultFileName))
                    {
                        File.Delete(fileDialog.DefaultFileName);
                    }
                    if (fileDialog.ShowDialog() == true)
                    {
                        // The dialog's stream receives the raw zip bytes from the reply.
                        BinaryWriter writer = new BinaryWriter(fileDialog.OpenFile());
                        writer.Write(saveLst.ZipStream);
                        writer.Close();

                        ErrorWindow.Result res = MessageHelper.Show("Payment Detail File " + FileName + " Downloaded Successfully ", "Saved Completed", MsgBoxBtnType.OkCancel);
                        // Choosing Cancel on the success message opens the saved zip through
                        // DeCompressor.UnZipFileOpen; OK just closes the message.
                        if (res == ErrorWindow.Result.Cancel)
                            DeCompressor.UnZipFileOpen(fileDialog.FileName);
                        #region Memory Claener
                        writer = null;
                        #endregion
                    }
                    #region Memory Claener
                    fileDialog = null;
                    #endregion
                }
            }
        }

        /// <summary>
        /// Strips spaces and the characters [ - _ ( &amp; from a value used in a tab title. For
        /// example, "12-NEFT" becomes "12NEFT".
        /// </summary>
        string RemChar(string _Value)
        {
            return _Value.Replace(" ", "").Replace("[", "").Replace("-", "").Replace("_", "").Replace("(", "").Replace("&", "");
        }

        /// <summary>
        /// Handles one bank's voucher reply. Replies can arrive in any order, so the bank is
        /// identified by the user state, not by call order. On success it adds a tab, stamps
        /// routing fields and marks the matching row; otherwise it marks the bank's row as failed.
        /// </summary>
        void mClient_ChequedetailsCompleted(object sender, ChequedetailsCompletedEventArgs e)
        {
            lnCount--;
            lstMain = new List<PaymentDetailsSC>();
            // The string splits into six parts: bank code, account-mode label, export criteria,
            // account, bank account number and city.
            string[] lstStr = e.UserState.ToString().Split('|');
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lstMain))
            {
                // Each successful reply overwrites this, so the reports opened later use the last
                // reply's zip name.
                FileName = e.Result.ZipName;
                if (lstMain != null)
                {
                    if (lstMain.Count > 0)
                    {
                        foreach (PaymentDetailsSC obj in lstMain)
                        {
                            strLstOowncode.Add(lstStr[0] + "|" + obj.CVOUCHERNUMBER);
                        }
                        // With the user state "B1|12-NEFT|..." from above, the tab title becomes
                        // "G12NEFT".
                        GridColumnGenerator("G" + RemChar(lstStr[1]), lstMain);
                        foreach (PaymentDetailsSC obj in lstMain)
                        {
                            // Vouchers are stamped with their bank's routing fields so that Export
                            // can group them by bank and criteria.
                            obj.OOWNCODE = obj.CBANKCODE = lstStr[0];
                            obj.CEXPORTCRITERIA = lstStr[2];
                            obj.FIBSACCT = lstStr[3];
                            obj.BankAcNumber = lstStr[4];
                            obj.BankCity = lstStr[5];
                        }
                        lstAllBank.AddRange(lstMain);
                        strCBCode.Add(lstStr[0]);


                        // Only the first row matching both bank code and export criteria receives
                        // the success status. Its range is replaced by the first and last voucher
                        // cheque numbers, so vouchers with cheques 101, 102 and 105 give 101 to
                        // 105.
                        foreach (PaymentDetailsSC obj in _listClient)
                        {
                            if (obj.OOWNCODE == lstStr[0] && obj.CEXPORTCRITERIA == lstStr[2])
                            {
                                obj.CSTATUS = "Success : Refer Details from tab.";
                                obj.NCHEQUEFROM = Convert.ToInt32(lstMain[0].CCHEQUENO);
                                obj.NCHEQUETO = Convert.ToInt32(lstMain[lstMain.Count - 1].CCHEQUENO);
                                grConSelection.ItemsSource = null;
                                grConSelection.ItemsSource = _listClient;
                                // One successful bank is enough to enable both Export buttons.
                                ActControl.EnableButton(ButtonType.Export, true);
                                ActControl.EnableButton(ButtonType.ExportHis, true);
                                break;
                            }
                        }

                    }
                    else
                    {
                        // For an empty result, matching is by bank code alone, so the first row of
                        // that bank is marked failed whatever its criteria.
                        foreach (PaymentDetailsSC obj in _listClient)
                        {
                            if (obj.OOWNCODE == lstStr[0])
                            {
                                obj.CSTATUS = "Failed : Details does not Exist for this Criteria";
                                grConSelection.ItemsSource = null;
                                grConSelection.ItemsSource = _listClient;
                                break;
                            }
                        }
                    }
                }
                else
                {
                    foreach (PaymentDetailsSC obj in _listClient)
                    {
                        if (obj.OOWNCODE == lstStr[0])
                        {
                            obj.CSTATUS = "Failed : Details does not Exist for this Criteria";
                            grConSelection.ItemsSource = null;
                            grConSelection.ItemsSource = _listClient;
                            break;
                        }
                    }
                }
            }
            else
            {
                // When the reply errors or cannot be unpacked, the first row of the bank shows the
                // service's p_error text. If that text contains "99", the row shows the exception
                // text instead.
                foreach (PaymentDetailsSC obj in _listClient)
                {
                    if (obj.OOWNCODE == lstStr[0])
                    {
                        if (!e.p_error.Contains("99"))
                            obj.CSTATUS = "Failed :" + e.p_error;
                        else
                            obj.CSTATUS = "Failed :" + e.Error;
                        grConSelection.ItemsSource = null;
                        grConSelection.ItemsSource = _listClient;
                        break;
                    }
                }
            }
            // The last outstanding reply clears loading, detaches the handler and switches to the
            // first result tab if any was added.
            if (lnCount == 0)
            {
                IsLoading = false;
                mClient.ChequedetailsCompleted -= new EventHandler<ChequedetailsCompletedEventArgs>(mClient_ChequedetailsCompleted);
                if (dxMyTab.Items.Count > 1)
                    dxMyTab.SelectedIndex = 1;
            }
            #region Memory Cleaner
            lstStr = null;
            #endregion
            // Loading is cleared after every reply, not only after the last one.
            IsLoading = false;
        }

        /// <summary>
        /// Binds the bank selection rows for the requested batch, or reports that none exist.
        /// </summary>
        void mClient_getCBCodeCompleted(object sender, getCBCodeCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.getCBCodeCompleted -= new EventHandler<getCBCodeCompletedEventArgs>(mClient_getCBCodeCompleted);
            _listClient = new List<PaymentDetailsSC>();
            if (DeCompressor.ErrorHandle(e.Error, "Error", grConSelection) && DeCompressor.Execute(e.Result, out _listClient, true))
            {
                if (_listClient.Count > 0)
                {
                    if (lcOptionname == "ReversePayment")
                    {
                        // In ReversePayment mode only rows for lcPayrevbankcode are kept. If no
                        // row matches, the full list stays.
                        List<PaymentDetailsSC> getList = _listClient.Where(p => p.OOWNCODE.Equals(lcPayrevbankcode)).ToList();
                        if (getList.Count > 0)
                            _listClient = new List<PaymentDetailsSC>(getList);
                    }
                    grConSelection.ItemsSource = _listClient;
                }
                else
                    MessageHelper.Show("No Details Exist For This Criteria", "", grConSelection);
            }
        }

        /// <summary>
        /// Fills the cheque lookup editor with the returned cheques. It then shows the focused
        /// cell's editor again so the new items are available.
        /// </summary>
        void mClient_getChequeDetailsCompleted(object sender, FenraTo.MainReportProxy.getChequeDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            List<PaymentDetailsSC> Temp = new List<PaymentDetailsSC>();
            mClient.getChequeDetailsCompleted -= new EventHandler<FenraTo.MainReportProxy.getChequeDetailsCompletedEventArgs>(mClient_getChequeDetailsCompleted);
            if (DeCompressor.ErrorHandle(e.Error, "Error", grConSelection) && DeCompressor.Execute(e.Result, out Temp))
            {
                leChequeDetails.ItemsSource = Temp;
                grVwSelection.ShowEditor();
            }
            Temp = null;
        }

        /// <summary>
        /// Shows the loaded batch and keeps the XML file name that Save_Click needs. Save is
        /// enabled only when at least one row came back.
        /// </summary>
        void mClient_PaymentBatchReInitilizaionCompleted(object sender, PaymentBatchReInitilizaionCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.PaymentBatchReInitilizaionCompleted -= new EventHandler<PaymentBatchReInitilizaionCompletedEventArgs>(mClient_PaymentBatchReInitilizaionCompleted);
            List<PaymentBatchReInit> lstHeld = new List<PaymentBatchReInit>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lstHeld))
            {
                _BatchReInitFileName = e.tcXmlfilename;
                if (lstHeld != null && lstHeld.Count>0)
                {
                    grConSelection.ItemsSource = lstHeld;
                    ActControl.EnableButton(ButtonType.Save, true);
                }
                else
                    ActControl.EnableButton(ButtonType.Save, false);
            }
        }

        /// <summary>
        /// Shows the server's reinitialization result text when the reply has no error.
        /// </summary>
        void mClient_SetPaymentBatchReInitilizaionCompleted(object sender, SetPaymentBatchReInitilizaionCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.SetPaymentBatchReInitilizaionCompleted -= new EventHandler<SetPaymentBatchReInitilizaionCompletedEventArgs>(mClient_SetPaymentBatchReInitilizaionCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
                MyMessageHelper.ShowMessage(e.Result, null);
        }

        /// <summary>
        /// Returns the window title for the current mode.
        /// </summary>
        public string GetTitle()
        {
            if (lcOptionname == "brPersonalAd2849")
                return "Payment Batch Reinitialization";
            else
                return "Cheque Printout";
        }

        public Control DefaultFocusableControl { get { return grConSelection; } }

        /// <summary>
        /// Aborts both service clients, detaches handlers from the current mClient and the grid and
        /// print controls, then empties the lists and drops UI references. After this the control
        /// is unusable.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.ChequeexportCompleted -= new EventHandler<ChequeexportCompletedEventArgs>(mClient_ChequeexportCompleted);
                mClient.ChequedetailsCompleted -= new EventHandler<ChequedetailsCompletedEventArgs>(mClient_ChequedetailsCompleted);
                mClient.getCBCodeCompleted -= new EventHandler<getCBCodeCompletedEventArgs>(mClient_getCBCodeCompleted);
                mClient.getChequeDetailsCompleted -= new EventHandler<FenraTo.MainReportProxy.getChequeDetailsCompletedEventArgs>(mClient_getChequeDetailsCompleted);
                mClient.PaymentBatchReInitilizaionCompleted -= new EventHandler<PaymentBatchReInitilizaionCompletedEventArgs>(mClient_PaymentBatchReInitilizaionCompleted);
                mClient.SetPaymentBatchReInitilizaionCompleted -= new EventHandler<SetPaymentBatchReInitilizaionCompletedEventArgs>(mClient_SetPaymentBatchReInitilizaionCompleted);
                mClient.PrintCompleted -= new EventHandler<PrintCompletedEventArgs>(mClient_PrintCompleted);
            }
            mClient = null;
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }

            chkConfirmationLetter.Checked -= chkConf_Checked;
            chkConfirmationAddress.Checked -= chkAdd_Checked;
            grVwSelection.CellValueChanged -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grVwSelection_CellValueChanged);
            grVwSelection.KeyDown -= new KeyEventHandler(grVwSelection_KeyDown);
            cboSlctOtput.SelectedIndexChangedHandler -= new ComboSelectOutput.SlctOutputComboSelected(cboSlctOtput_SelectedIndexChangedHandler);
            spnNosCopy.LostFocus -= spnNosCopy_LostFocus;

            // Only Clear is guarded by the null check; the null assignment after it runs in every
            // case.
            if (_listClient != null) _listClient.Clear(); _listClient = null;
            if (lstMain != null) lstMain.Clear(); lstMain = null;
            if (lstAllBank != null) lstAllBank.Clear(); lstAllBank = null;
            if (strCBCode != null) strCBCode.Clear(); strCBCode = null;
            if (lstChqPrint != null) lstChqPrint.Clear(); lstChqPrint = null;
            if (lstByte != null) lstByte.Clear(); lstByte = null;
            if (strLstOowncode != null) strLstOowncode.Clear(); strLstOowncode = null;
            lcOptionname = OptName = FileName = strCBNumber = strOowncode = lcPayrevbankcode = _BatchReInitFileName= null;
            if (objUploader != null) objUploader.Dispose(); objUploader = null;
            if (grColumnGen != null)
            {
                grColumnGen.GridControl.Columns.Clear();
                grColumnGen.GridControl.ItemsSource = null;
                grColumnGen.DataContext = null;
            }
            grColumnGen = null;
            chkConfirmationLetter = null;
            spnNosCopy = null;
            lytNosCopy.Label = null;
            lytNosCopy.Content = null;
            lytNosCopy = null;
            cboSlctOtput = null;
            crud = null;
            lytRepSlctn.Label = null;
            lytRepSlctn.Content = null;
            lytRepSlctn = null;
            lytPrntWndCntnr.Children.Clear();
            lytPrntWndCntnr = null;
            biPrintPropertiesView.Content = null;
            biPrintPropertiesView = null;
            wndPrintOption.Content = null;
            wndPrintOption = null;
            if (grConSelection != null)
            {
                // Column edit settings are released before the column references are nulled,
                // because the references are needed to reach them.
                gcStartDate.EditSettings = gcEndDate.EditSettings = gcChequeNoFrom.EditSettings = gcChequeNoTo.EditSettings = gcChequeDetails.EditSettings = gcPhyChequeNo.EditSettings = gcAcceptedMode.EditSettings = gcPrintoutLayout.EditSettings = gcRTGSFormat.EditSettings = gcExportCriteria.EditSettings = gcPause.EditSettings = gcPlainCheque.EditSettings = gcPrintCliNameNo.EditSettings = gcEncryption.EditSettings = gcTerminal.EditSettings = gcDomainExp.EditSettings = null;
                gcBankCode = gcBankName = gcStartDate = gcEndDate = gcChequeNoFrom = gcChequeNoTo = gcChequeDetails = gcPhyChequeNo = gcAcceptedMode = gcState = null;
                gcPrintoutLayout = gcRTGSFormat = gcExportCriteria = gcPause = gcPlainCheque = gcPrintCliNameNo = gcEncryption = gcTerminal = gcDomainExp = gcRemark = null;
                grConSelection.DataContext = null;
                grConSelection.TotalSummary.Clear();
                grConSelection.GroupSummary.Clear();
                grConSelection.ItemsSource = null;
                grConSelection.Columns.Clear();
            }
            grVwSelection = null;
            grConSelection = null;
            dxMyTab.Items.Clear(); dxMyTab = null;
            txtBatchNum.Text = null;
            txtBatchNum = null;
            lytmargin.Label = null;
            lytmargin.Content = null;
            lytmargin = null;
            lytGrpSelection.Children.Clear();
            lytGrpSelection = null;
            _CurrActionControl = null;
            this.Resources["GridRunTimeStatusConverter"]=null;
            MainLayout.DataContext = null;
            MainLayout.Children.Clear();
            MainLayout = null;

        }

        /// <summary>
        /// Opens the print options dialog with the output list minus "Screen". Under the licence
        /// value or Helper.MyCondition, it adds the three letter outputs if they are missing.
        /// Output index 1 is preselected and the file name is fixed to "CQPRINT".
        /// </summary>
        bool Print_Click()
        {
            loDxWidow = new BaseDXWindow();
            loDxWidow._CurrActionControl = crud;
            loDxWidow.Title = "Cheque Printout";
            loDxWidow.Content = biPrintPropertiesView;
            if ((cboSlctOtput.cboSelectOutput.ItemsSource as List<tblld>).Count > 0)
            {
                List<tblld> lstGetOut = new List<tblld>();
                lstGetOut = cboSlctOtput.cboSelectOutput.ItemsSource as List<tblld>;
                lstGetOut = lstGetOut.Where(obj => obj.Str1 != "Screen").ToList();
                string lcLicVal = ((App)Application.Current).lcLicVal;
                if (lcLicVal == "CSL-000001" || Helper.MyCondition())
                {
                    var getList1 = lstGetOut.Where(i => i.Str1 == "Covering Letter").ToList();
                    var getList2 = lstGetOut.Where(i => i.Str1 == "NEFT Letter").ToList();
                    var getList3 = lstGetOut.Where(i => i.Str1 == "RTGS Letter").ToList();
                    if (getList1.Count == 0)
                        lstGetOut.Add(new tblld { Str1 = "Covering Letter" });
                    if (getList2.Count == 0)
                        lstGetOut.Add(new tblld { Str1 = "NEFT Letter" });
                    if (getList3.Count == 0)
                        lstGetOut.Add(new tblld { Str1 = "RTGS Letter" });
                }
                cboSlctOtput.cboSelectOutput.ItemsSource = lstGetOut;
                lstGetOut = null;
            }
            cboSlctOtput.IsEnableFileName = cboSlctOtput.ReadOnlyTextFile = true;
            cboSlctOtput.ComboSelectedIndex = 1;
            cboSlctOtput.TextFileName = "CQPRINT";
            // Focus is requested now and again through the dispatcher, so it still reaches the
            // combo after the dialog has rendered.
            MyExtendedMethods.BeginInvoke(Dispatcher, () =>
            {
                cboSlctOtput.Focus();
            });
            cboSlctOtput.Focus();
            // ShowDialog blocks here until the dialog closes; PrintOK_Click and
            // mClient_PrintCompleted are what close it.
            loDxWidow.ShowDialog();
            return true;
        }

        /// <summary>
        /// Adjusts the dialog for the chosen output. Printer allows a copy count, the two previews
        /// force and lock 1 copy, and File unlocks both name and copy count. The letter outputs
        /// leave the settings unchanged.
        /// </summary>
        void cboSlctOtput_SelectedIndexChangedHandler(object SelectedRecord)
        {
            if (cboSlctOtput.SelectedItem.Equals("Printer"))
            {
                cboSlctOtput.IsEnableFileName = spnNosCopy.ReadOnlySpinNOCopies = false;
                cboSlctOtput.ReadOnlyTextFile = true;
                spnNosCopy.IsTabStop = false;
            }
            else if ((cboSlctOtput.SelectedItem.Equals("Dos Preview") | cboSlctOtput.SelectedItem.Equals("Window Preview")))
            {
                cboSlctOtput.ReadOnlyTextFile = spnNosCopy.ReadOnlySpinNOCopies = true;
                cboSlctOtput.IsEnableFileName = false;
                spnNosCopy.spnNoCpy.Text = "1";
                spnNosCopy.IsTabStop = true;
            }
            else if (cboSlctOtput.SelectedItem.Equals("File"))
            {
                cboSlctOtput.IsEnableFileName = true;
                cboSlctOtput.ReadOnlyTextFile = spnNosCopy.ReadOnlySpinNOCopies = false;
                spnNosCopy.IsTabStop = false;
            }
        }

        /// <summary>
        /// Runs when OK is pressed in the print dialog and asks for confirmation first. Printer,
        /// File, Dos Preview and any other output not named below go to the print service. The
        /// three letters and Window Preview open server reports using FileName.
        /// </summary>
        bool PrintOK_Click()
        {
            IsLoading = true;
            lstByte = new List<byte[]>();
            int loopCtr = 0;
            lstChqPrint = new List<string>();
            // An empty file name stops here with loading cleared.
            if (string.IsNullOrEmpty(cboSlctOtput.TextFileName.ToString()))
            {
                MessageHelper.Show("File Name cannot be left empty.");
                IsLoading = false;
            }
            else
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Main Reports", "Cheque Printout - Payment Details - Print Click - "+cboSlctOtput.SelectedItem.ToString()+" Selected", 531);
                string getQuery = string.Empty;
                if (cboSlctOtput.SelectedItem.ToString() == "Dos Preview")
                    getQuery = "Do you want to Create DOS Preview?";
                else if (cboSlctOtput.SelectedItem.ToString() == "File")
                    getQuery = "Do you want to Create a File?";
                else if (cboSlctOtput.SelectedItem.ToString() == "Printer")
                    getQuery = "Do you want to Print?";
                else if (cboSlctOtput.SelectedItem.ToString() == "Covering Letter")
                    getQuery = "Do you want to Print Covering Letter?";
                else if (cboSlctOtput.SelectedItem.ToString() == "NEFT Letter")
                    getQuery = "Do you want to Print NEFT Letter?";
                else if (cboSlctOtput.SelectedItem.ToString() == "RTGS Letter")
                    getQuery = "Do you want to Print RTGS Letter?";
                else if (cboSlctOtput.SelectedItem.ToString() == "Window Preview")
                    getQuery = "Do you want to Open Preview?";
                ErrorWindow.Result result = MessageHelper.Show(getQuery, "Payment Details", MsgBoxBtnType.YesNoCancel);
                if (result == ErrorWindow.Result.Yes)
                {
                    List<PaymentDetailsSC> lstCode;
                    if (cboSlctOtput.SelectedItem.ToString() != "Window Preview" && cboSlctOtput.SelectedItem.ToString() != "Covering Letter" && cboSlctOtput.SelectedItem.ToString() != "NEFT Letter" && cboSlctOtput.SelectedItem.ToString() != "RTGS Letter")
                    {
                        IsLoading = true;
                        // Only collected vouchers with NSTATE 1 and an empty CSTATUS are sent for
                        // printing.
                        lstCode = lstAllBank.Where(x => x.NSTATE == 1 && x.CSTATUS == "").ToList();
                        #region Web Service Printing Process
                        mClient = ServiceFactory.CreateMainReportsClient();
                        mClient.PrintCompleted += new EventHandler<PrintCompletedEventArgs>(mClient_PrintCompleted);
                        // The file name gets the counter appended. loopCtr is still 0 at this
                        // point, so "CQPRINT" is sent as "CQPRINT0".
                        mClient.PrintAsync(lstCode, "", false, false, false, "", cboSlctOtput.SelectedItem.ToString(), cboSlctOtput.TextFileName.ToString() + loopCtr, Convert.ToInt32(spnNosCopy.SelectedValue));
                        lstCode = null;
                        #region Looping Counter
                        loopCtr++;
                        #endregion
                        #endregion
                    }
                    // The letter and preview branches close the dialog themselves, because no
                    // print reply follows to close it.
                    if (cboSlctOtput.SelectedItem.ToString() == "Covering Letter")
                    {
                        loDxWidow.Close();
                        #region Report Preview Window Forcasting
                        ReportPreviewModel repPreview = new ReportPreviewModel
                        {
                            ReportName = "FenraTo.Web.Reports.RptFundTransferLetter",
                            ServiceClientFactory = ReportServiceFactory.Instance
                        };
                        repPreview.Parameters["lcFileName"].Value = FileName;
                        repPreview.AutoShowParametersPanel = false;
                        ReportProgressBar.ShowReport(repPreview, this, "FundTransferLetter", true);
                        IsLoading = false;
                        #endregion
                    }
                    if (cboSlctOtput.SelectedItem.ToString() == "NEFT Letter")
                    {
                        loDxWidow.Close();
                        #region Report Preview Window Forcasting
                        ReportPreviewModel repPreview = new ReportPreviewModel
                        {
                            ReportName = "FenraTo.Web.Reports.RptNeftRtgsLetter",
                            ServiceClientFactory = ReportServiceFactory.Instance
                        };
                        repPreview.Parameters["lcFileName"].Value = FileName;
                        // The NEFT and RTGS letters share one report; lcOptionType selects which
                        // letter it renders.
                        repPreview.Parameters["lcOptionType"].Value = "NEFT";
                        repPreview.AutoShowParametersPanel = false;
                        ReportProgressBar.ShowReport(repPreview, this, "NEFT Transfer Letter", true);
                        IsLoading = false;
                        #endregion
                    }
                    if (cboSlctOtput.SelectedItem.ToString() == "RTGS Letter")
                    {
                        loDxWidow.Close();
                        #region Report Preview Window Forcasting
                        ReportPreviewModel repPreview = new ReportPreviewModel
                        {
                            ReportName = "FenraTo.Web.Reports.RptNeftRtgsLetter",
                            ServiceClientFactory = ReportServiceFactory.Instance
                        };
                        repPreview.Parameters["lcFileName"].Value = FileName;
                        repPreview.Parameters["lcOptionType"].Value = "RTGS";
                        repPreview.AutoShowParametersPanel = false;
                        ReportProgressBar.ShowReport(repPreview, this, "RTGS Transfer Letter", true);
                        IsLoading = false;
                        #endregion
                    }
                    if (cboSlctOtput.SelectedItem.ToString() == "Window Preview")
                    {
                        // The confirmation letter is checked first, then the confirmation address,
                        // and otherwise the plain cheque report is shown. The two checkboxes clear
                        // each other, so at most one applies.
                        if (chkConfirmationLetter.IsChecked == true)
                        {
                            loDxWidow.Close();
                            #region Report Preview Window Forcasting
                            ReportPreviewModel repPreview = new ReportPreviewModel
                            {
                                ReportName = "FenraTo.Web.Reports.ChequePrintConfRpt",
                                ServiceClientFactory = ReportServiceFactory.Instance
                            };
                            repPreview.Parameters["pComponyName"].Value = CurrentCompany.Telnofen;
                            repPreview.Parameters["pFileName"].Value = FileName;
                            repPreview.AutoShowParametersPanel = false;
                            ReportProgressBar.ShowReport(repPreview, this, "Cheque Preview", true);
                            IsLoading = false;
                            #endregion
                        }
                        else if (chkConfirmationAddress.IsChecked == true)
                        {
                            loDxWidow.Close();
                            #region Report Preview Window Forcasting
                            ReportPreviewModel repPreview = new ReportPreviewModel
                            {
                                ReportName = "FenraTo.Web.Reports.ChequePrintConfSYNERO",
                                ServiceClientFactory = ReportServiceFactory.Instance
                            };
                            repPreview.Parameters["pComponyName"].Value = CurrentCompany.Telnofen;
                            repPreview.Parameters["pFileName"].Value = FileName;
                            repPreview.AutoShowParametersPanel = false;
                            ReportProgressBar.ShowReport(repPreview, this, "Cheque Preview", true);
                            IsLoading = false;
                            #endregion
                        }
                        else
                        {
                            loDxWidow.Close();
                            #region Report Preview Window Forcasting
                            ReportPreviewModel repPreview = new ReportPreviewModel
                            {
                                ReportName = "FenraTo.Web.Reports.ChequePrintRpt",
                                ServiceClientFactory = ReportServiceFactory.Instance
                            };
                            repPreview.Parameters["pFileName"].Value = FileName;
                            repPreview.AutoShowParametersPanel = false;
                            ReportProgressBar.ShowReport(repPreview, this, "Cheque Preview", true);
                            IsLoading = false;
                            #endregion
                        }
                    }
                }
                else
                    IsLoading = false;
            }
            return true;
        }

        /// <summary>
        /// Reapplies the output rules when the copy spinner loses focus. Unlike the selection
        /// handler, it leaves Window Preview and tab stops unchanged.
        /// </summary>
        void spnNosCopy_LostFocus(object sender, RoutedEventArgs e)
        {
            if (cboSlctOtput.SelectedItem.Equals("Printer"))
            {
                cboSlctOtput.IsEnableFileName = spnNosCopy.ReadOnlySpinNOCopies = false;
                cboSlctOtput.ReadOnlyTextFile = true;
            }
            else if (cboSlctOtput.SelectedItem.Equals("Dos Preview"))
            {
                cboSlctOtput.ReadOnlyTextFile = spnNosCopy.ReadOnlySpinNOCopies = true;
                cboSlctOtput.IsEnableFileName = false;
                spnNosCopy.spnNoCpy.Text = "1";
            }
            else if (cboSlctOtput.SelectedItem.Equals("File"))
            {
                cboSlctOtput.IsEnableFileName = true;
                cboSlctOtput.ReadOnlyTextFile = spnNosCopy.ReadOnlySpinNOCopies = false;
            }
        }

        /// <summary>
        /// Checking the confirmation letter clears the address option, so only one confirmation
        /// report variant can be chosen.
        /// </summary>
        void chkConf_Checked(object sender, RoutedEventArgs e)
        {
            chkConfirmationAddress.IsChecked = false;
        }

        /// <summary>
        /// This is the mirror of chkConf_Checked: checking the address option clears the
        /// confirmation letter.
        /// </summary>
        void chkAdd_Checked(object sender, RoutedEventArgs e)
        {
            chkConfirmationLetter.IsChecked = false;
        }

        /// <summary>
        /// Handles the print service reply by closing the dialog and passing each returned file to
        /// PrintFactory with a mode. File maps to 2, Printer to 1 and every other output to 4.
        /// </summary>
        void mClient_PrintCompleted(object sender, PrintCompletedEventArgs e)
        {
            loDxWidow.Close();
            IsLoading = false;
            string getError = string.Empty;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Result != null)
                {
                    int printCtrl = cboSlctOtput.cboSelectOutput.Text.Equals("File") ? 2 : (cboSlctOtput.cboSelectOutput.Text.Equals("Printer") ? 1 : 4);
                    foreach (clsZipFile lstFile in e.Result)
                    {
                        // Entries whose name says the cheque setup is missing are printed as no
                        // file. Their names, minus ".xml", are joined into one error message shown
                        // after the loop.
                        if (lstFile.ZipName.Contains("Cheque Setup has not been done"))
                            getError = getError + lstFile.ZipName.Replace(".xml", string.Empty);
                        else
                        {
                            // In File mode only zip entries are handed to PrintFactory; in every
                            // other mode only the non-zip entries are.
                            if (printCtrl == 2)
                            {
                                if (lstFile.ZipName.Contains(".zip"))
                                    PrintFactory.PrintData(lstFile.ZipName, lstFile.ZipStream, printCtrl);
                            }
                            else
                            {
                                if (!lstFile.ZipName.Contains(".zip"))
                                    PrintFactory.PrintData(lstFile.ZipName, lstFile.ZipStream, printCtrl);
                            }
                        }
                    }
                    if (!string.IsNullOrWhiteSpace(getError))
                        MessageHelper.Show(getError, "Error", crud);
                }
            }
            IsLoading = false;
        }
    }
}
