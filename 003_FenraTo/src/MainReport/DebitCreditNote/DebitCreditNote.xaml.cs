/*
 * A report-launch form that reconfigures itself from an option-type string given to its
 * constructor and then, on OK, sends the user's choices to one of several report services. The
 * constructor sets which groups are visible, and FillInitialData fills the combos and starts the
 * first asynchronous loads. BasicButtons_OkClick routes to getClientAgtsData, OK_ClientNBFC or
 * GetData, which check the inputs, build SQL condition fragments from the client, name, voucher
 * and entry-type choices, and call one service operation. Each completion handler unsubscribes
 * itself and clears the loading flag. Depending on the output choice it then opens a report
 * preview, prints or saves the returned zip, or starts a duplex PDF or email job whose per-client
 * progress updates a status grid. Client picking goes through one shared search window, and
 * Dispose aborts the proxies, detaches handlers and releases the controls.
 */
#region

using AppControls;
using DevExpress.Xpf.Editors;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using FenraTo.Web.Reports;
#endregion

namespace FenraTo.MainReport.DebitCreditNote
{
    public partial class DebitCreditNote : BaseControl, IBaseControl
    {
        /// <summary>
        /// Client rows taken from the second container of the getDebitCreditNoteDetails result.
        /// They feed the cash/bank code combo or the search window, and clientNameFunc looks up the
        /// selected code in this list to show its name.
        /// </summary>
        List<Model.getClientlisttable> loCnameType;
        List<Model.Booktype> _BookType;
        #region constructor + variables

        /// <summary>
        /// Sets OptionType, wires the search window and range selector, and applies mode-specific
        /// visibility. It then calls FillInitialData, and only after that handles the voucher
        /// "Zoom" variants. The voucher range, the dates and tcPreFinancialYear are read only for
        /// those Zoom variants. Because the "Zoom" suffix is stripped after FillInitialData, that
        /// method still sees the suffixed value, while GetData and every completion handler see the
        /// plain voucher mode name.
        /// </summary>
        public DebitCreditNote(string pOptionType, string VoucherFromNo = "", string VoucherToNo = "", string startdate = "", string enddate = "", string tcPreFinancialYear = "")
        {
            InitializeComponent();

            // Stays empty for every mode except MainReport495, which fills it with the entry-type
            // choices that Filter later maps to numeric entry types.
            List<FilterCrit> CritList = new List<FilterCrit>();
            
            OptionType = pOptionType;

            // These subscriptions must exist before the user opens the search window. SearchDone
            // fills the name or UDS boxes from the rows picked there, and Dispose removes all
            // three subscriptions again.
            chkRangeUDS.SelectedIndexChangedHandler += chkRangeUDS_SelectedIndexChangedHandler;
            lo_UdsWnd.Closed += lo_UdsWnd_Closed;
            lo_UdsWnd.SearchDone += lo_UdsWnd_SearchDone;
            _CurrActionControl = navCrud;

            ShortCutBind();
            ButtonFuncCall();

            // Voucher modes show the alternate-colour option, whose checkbox becomes the
            // tcBlackColour report parameter, and hide the debit/credit choice, which those modes
            // do not send.
            if (OptionType == "VoucherPri490" || OptionType == "VoucherPri492" || OptionType == "VoucherPri494")
            {
                lblAlternateColour.Visibility = System.Windows.Visibility.Visible;
                grDrCrSelection.Visibility = System.Windows.Visibility.Collapsed;
            }


            // Cheque modes need a cash/bank code (GetData refuses to continue without one).
            // Product, page length, debit/credit and export-status groups are hidden because the
            // cheque requests do not use them.
            if (OptionType == "ChequePrin533" || OptionType == "ChequePrin535")
            {
                grProductCategory.Visibility = System.Windows.Visibility.Collapsed;
                tbExportStatus.Visibility = System.Windows.Visibility.Collapsed;
                grPageLength.Visibility = System.Windows.Visibility.Collapsed;
                grDrCrSelection.Visibility = System.Windows.Visibility.Collapsed;
                grProductSelection.Visibility = System.Windows.Visibility.Collapsed;
                lblAlternateColour.Visibility = System.Windows.Visibility.Collapsed;
                grCashBankCode.Visibility = System.Windows.Visibility.Visible;
            }
            else if (OptionType == "MainReport495" || OptionType == "SEBIInspec2675")
            {
                // MainReport495 and SEBIInspec2675 share the hiding of the voucher-number groups
                // below. Only MainReport495 gets the entry-type filter list and the mail-body
                // field, whose text becomes the tcSpecialMessage parameter of the debit/credit
                // note preview.
                if (OptionType == "MainReport495")
                {
                    lyFilter.Visibility = System.Windows.Visibility.Visible;
                    lyMailBody.Visibility = System.Windows.Visibility.Visible;

                    CritList.Add(new FilterCrit { FilterData = "All Entries" });
                    CritList.Add(new FilterCrit { FilterData = "Dividend Entries" });
                    CritList.Add(new FilterCrit { FilterData = "Sub-Brokerage Entries" });
                    CritList.Add(new FilterCrit { FilterData = "Offsetting Entries" });
                    CritList.Add(new FilterCrit { FilterData = "Demat Charges" });
                    CritList.Add(new FilterCrit { FilterData = "Interest Charges" });
                    CritList.Add(new FilterCrit { FilterData = "Cdsl Transfer" });
                    CritList.Add(new FilterCrit { FilterData = "Nsdl Transfer" });
                    CritList.Add(new FilterCrit { FilterData = "Manual Entries" });
                    CritList.Add(new FilterCrit { FilterData = "Subscription Charges" });
                    CritList.Add(new FilterCrit { FilterData = "CCM Opening Charges" });
                    CritList.Add(new FilterCrit { FilterData = "Span Margin Penalty" });
                    CritList.Add(new FilterCrit { FilterData = "FM Journal" });
                    CritList.Add(new FilterCrit { FilterData = "Order Sub-Brokerage" });
                    CritList.Add(new FilterCrit { FilterData = "Turnover Charges Refund" });
                    CritList.Add(new FilterCrit { FilterData = "Exchange Refund" });
                    CritList.Add(new FilterCrit { FilterData = "Cheque Bounce Charges" });
                    CritList.Add(new FilterCrit { FilterData = "Contract Charges" });
                    CritList.Add(new FilterCrit { FilterData = "CTCL Charges" });
                    CritList.Add(new FilterCrit { FilterData = "Upfront Margin" });
                    CritList.Add(new FilterCrit { FilterData = "ASM Margin" });
                    CritList.Add(new FilterCrit { FilterData = "State Stamp Charges" });
                    CritList.Add(new FilterCrit { FilterData = "State GST Charges" });
                    CritList.Add(new FilterCrit { FilterData = "Franking Charges" });
                    CritList.Add(new FilterCrit { FilterData = "Reversal JV" });
                    CritList.Add(new FilterCrit { FilterData = "Physical Printing Charges" });
                    CritList.Add(new FilterCrit { FilterData = "Pledge Charges" });
                    CritList.Add(new FilterCrit { FilterData = "Prepaid Reversal" });
                    CritList.Add(new FilterCrit { FilterData = "FAR-Month Dr/Cr" });



                    // The list is sorted by its text before binding, so SelectedIndex 0 selects
                    // whichever entry sorts first under the default string comparer, not the first
                    // one added. GetData skips Filter whenever the combo text contains "All
                    // Entries".
                    ccboFiltercrit.ItemsSource = CritList.OrderBy(x => x.FilterData).ToList();
                    ccboFiltercrit.DisplayMember = "FilterData";
                    ccboFiltercrit.SelectedIndex = 0;
                }
                grVoucherSelection.Visibility = System.Windows.Visibility.Collapsed;
                grVoucherFromTo.Visibility = System.Windows.Visibility.Collapsed;
                lytVoucherNoFrom.Visibility = System.Windows.Visibility.Collapsed;
                lytVoucherNoTo.Visibility = System.Windows.Visibility.Collapsed;

                if (OptionType == "SEBIInspec2675")
                {
                    // The company start and end dates must be strings in dd/MM/yyyy form.
                    // ParseExact throws FormatException for any other layout, and the constructor
                    // does not catch it.
                    ddpFromDate.DateTime = Convert.ToDateTime(DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")));
                    ddpToDate.DateTime = Convert.ToDateTime(DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")));
                    lytAGTSData.Visibility = System.Windows.Visibility.Visible;
                    lytVoucherDate.Visibility = System.Windows.Visibility.Collapsed;
                    grProductSelection.Visibility = System.Windows.Visibility.Visible;
                    // The product-selection checkbox is reused with a different caption in this
                    // mode. Its checked state is sent as the Checkallproduct argument of the AGTS
                    // report request.
                    lblProductSelection.Label = "Empty Email ID Clients";
                    chkProductSelection.IsChecked = false;
                    grProductCategory.Visibility = System.Windows.Visibility.Collapsed;
                    lblPageSkip.Visibility = System.Windows.Visibility.Collapsed;
                    lblPageLength.Visibility = System.Windows.Visibility.Collapsed;
                    // The same combo carries segment choices in this mode. FillInitialData fills
                    // it with "Cash Segment" and "Derivative Segment", and GetData reads its text
                    // to choose the document number.
                    lblDrCrSelection.Label = "Segment Selection";
                    LytgpBasis.Visibility = System.Windows.Visibility.Visible;
                    // The name boxes are made editable so that a name range can be typed as well
                    // as picked through the search window.
                    txtToName.IsReadOnly = txtFromName.IsReadOnly = false;
                    txtToName.IsEnabled = txtFromName.IsEnabled = true;
                }
            }
            else if (OptionType.Equals("PersonalAd2737"))
            {
                // PersonalAd2737 uses a firm pair and a transaction date instead of account and
                // voucher ranges. Nearly every selection group is collapsed, and only the firm and
                // margin groups are shown.
                ctxtFileName.Text = "NBFCSTMT";
                grPageLength.Visibility = grDrCrSelection.Visibility = grProductSelection.Visibility = LytgpBasis.Visibility = grProductCategory.Visibility = grVoucherSelection.Visibility = grVoucherFromTo.Visibility = lytVoucherDate.Visibility = lytEntireAc.Visibility = lytAlphSlctn.Visibility = lytFromToAcc.Visibility = lytRangeUDS.Visibility = lytFromName.Visibility = lytToName.Visibility = lytUdsRange.Visibility = Visibility.Collapsed;
                lytAGTSData.Visibility = LgFirm.Visibility = Visibility.Visible;
                lytAGTSData.Visibility = LgMargin.Visibility = Visibility.Visible;
                lblDateFrom.Label = "Transaction Date";
                ddTo.Label = "Fin. UpTo Date";
                // The transaction date and the financial-upto date both start at the current time.
                // OK_ClientNBFC sends them as tdTransaction and tdFinancialupto.
                ddpFromDate.DateTime = ddpToDate.DateTime = DateTime.Now;


                // Loads the firm master list asynchronously with an empty argument.
                // _AddonProxy_GetFirmMasterCompleted binds the result to both firm combos and
                // clears the loading flag set here.
                _AddonProxy = new AddonProxy.AddonServiceClient();
                _AddonProxy.GetFirmMasterCompleted += _AddonProxy_GetFirmMasterCompleted;
                _AddonProxy.GetFirmMasterAsync("");
                IsLoading = true;
            }

            // Runs for every mode, after the visibility choices above, because several of its
            // defaults (file name, selection and output lists) depend on OptionType.
            FillInitialData();

            // A Zoom variant opens the form pre-filled for one voucher range. The suffix is
            // removed so that the rest of the control treats it as the ordinary voucher mode.
            if (OptionType == "VoucherPri490Zoom" || OptionType == "VoucherPri492Zoom" || OptionType == "VoucherPri494Zoom")
            {
                OptionType = OptionType.Replace("Zoom", "");
                chkEntireVoucherNo.IsChecked = false;
                // When the first five characters of the two voucher numbers differ, From is
                // replaced by To, so the request covers only the To voucher. For example, From
                // "ABCDE0001" and To "ABCDX0009" give a From of "ABCDX0009". Both numbers must
                // have at least five characters for this comparison.
                if (!string.IsNullOrWhiteSpace(VoucherFromNo) && !string.IsNullOrWhiteSpace(VoucherToNo) && string.Compare(VoucherFromNo.Substring(0, 5), VoucherToNo.Substring(0, 5)) != 0)
                    VoucherFromNo = VoucherToNo;
                txtVoucherNoFrom.Text = VoucherFromNo;
                txtVoucherNoTo.Text = VoucherToNo;

                tdenddate = enddate;

                // Dates from the caller must be dd/MM/yyyy; a blank value leaves the default set
                // by FillInitialData.
                if (!string.IsNullOrWhiteSpace(startdate)) dtpFromDate.EditValue = DateTime.ParseExact(startdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                if (!string.IsNullOrWhiteSpace(enddate)) dtpToDate.EditValue = DateTime.ParseExact(enddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                // Passed to getVoucherdetailsAsync and getDosJournalVoucherDetailsAsync as their
                // last data argument.
                PreFinancialYear = tcPreFinancialYear;
            }

            // Focus is queued on the dispatcher so it is applied after construction finishes and
            // the control can take focus.
            Dispatcher.BeginInvoke(() => ccboSendOutput.Focus());
        }

        /// <summary>
        /// Only builds the visual tree. No handlers are wired, OptionType stays empty and no data
        /// is loaded, so OK does nothing useful on an instance made this way.
        /// </summary>
        public DebitCreditNote()
        {
            InitializeComponent();
        }

        #endregion

      
        /// <summary>
        /// Appends an entry-type condition to lcIudsstring, one "Journal.nEntrytype" test for each
        /// selected filter item, joined by " Or " inside " and ( ... ) ". For example, selecting
        /// "Dividend Entries" and "Demat Charges" appends " and (  Journal.nEntrytype='1' Or
        /// Journal.nEntrytype='4' ) ". The finished string is sent separately from tcFilter to the
        /// journal voucher requests.
        /// </summary>
        private void Filter(string Filter)
        {
            lcIudsstring = lcIudsstring + " and ( ";
            foreach (FilterCrit item in ccboFiltercrit.SelectedItems)
            {
                switch (item.FilterData)
                {
                    case "Dividend Entries":
                        lnEntrytype = 1;
                        lcIudsstring = lcIudsstring + " Journal.nEntrytype='" + lnEntrytype + "'" ;
                        break;
                    case "Sub-Brokerage Entries":
                        lnEntrytype = 2;
                        lcIudsstring = lcIudsstring + " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Offsetting Entries":
                        lnEntrytype = 3;
                        lcIudsstring = lcIudsstring + " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Demat Charges":
                        lnEntrytype = 4;
                        lcIudsstring = lcIudsstring + " Journal.nEntrytype='" + lnEntrytype + "'" ;
                        break;
                    case "Interest Charges":
                        lnEntrytype = 5;
                        lcIudsstring = lcIudsstring + " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;

                    case "Cdsl Transfer":
                        lnEntrytype = 6;
                        lcIudsstring = lcIudsstring + " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Nsdl Transfer":
                        lnEntrytype = 7;
                        lcIudsstring = lcIudsstring + " Journal.nEntrytype=" + lnEntrytype + "";
                        break;
                    case "Subscription Charges":
                        lnEntrytype = 8;
                        lcIudsstring = lcIudsstring + " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "CCM Opening Charges":
                        lnEntrytype = 10;
                        lcIudsstring = lcIudsstring + " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Span Margin Penalty":
                        lnEntrytype = 12;
                        lcIudsstring = lcIudsstring + " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "FM Journal":
                        lnEntrytype = 13;
                        lcIudsstring = lcIudsstring + " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Order Sub-Brokerage":
                        lnEntrytype = 14;
                        lcIudsstring = lcIudsstring + " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Turnover Charges Refund":
                        lnEntrytype = 15;
                        lcIudsstring = lcIudsstring + " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Exchange Refund":
                        lnEntrytype = 16;
                        lcIudsstring = lcIudsstring + " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Manual Entries":
                        lnEntrytype = 0;
                        lcIudsstring = lcIudsstring + " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Cheque Bounce Charges":
                        lnEntrytype = 17;
                        lcIudsstring = lcIudsstring + " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Contract Charges":
                        lnEntrytype = 18;
                        lcIudsstring = lcIudsstring + " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "CTCL Charges":
                        lnEntrytype = 19;
                        lcIudsstring = lcIudsstring + " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Upfront Margin":
                        lnEntrytype = 20;
                        lcIudsstring = lcIudsstring + " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "ASM Margin":
                        lnEntrytype = 21;
                        lcIudsstring = lcIudsstring + " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "State Stamp Charges":
                        lnEntrytype = 22;
                        lcIudsstring = lcIudsstring + " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "State GST Charges":
                        lnEntrytype = 23;
                        lcIudsstring = lcIudsstring + " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Franking Charges":
                        lnEntrytype = 24;
                        lcIudsstring = lcIudsstring + " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Reversal JV":
                        lnEntrytype = 25;
                        lcIudsstring = lcIudsstring + " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Physical Printing Charges":
                        lnEntrytype = 26;
                        lcIudsstring = lcIudsstring + " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Pledge Charges":
                        lnEntrytype = 27;
                        lcIudsstring = lcIudsstring + " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Prepaid Reversal":
                        lnEntrytype = 28;
                        lcIudsstring = lcIudsstring + " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "FAR-Month Dr/Cr":
                        lnEntrytype = 29;
                        lcIudsstring = lcIudsstring + " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    default:
                        return;
                }

                lcIudsstring = lcIudsstring + " Or ";
            }

            // Drops the trailing " Or " (four characters) left by the last item and closes the
            // group with " ) ".
            if (lcIudsstring.EndsWith(" Or "))
            {
                lcIudsstring = lcIudsstring.Substring(0, lcIudsstring.Length - 4) + " ) ";
            }
        }

        /// <summary>
        /// Prepares text for use inside a single-quoted SQL literal. Null becomes an empty string
        /// and each single quote is doubled, so "AB'C" becomes "AB''C".
        /// </summary>
        private static string SqlValue(string value)
        {
            return (value ?? string.Empty).Replace("'", "''");
        }

        /// <summary>
        /// Unsubscribes first, so a later firm-master call does not run this handler twice. On
        /// success both firm combos share one list and start on its first entry. OK_ClientNBFC
        /// rejects two equal firm texts, so the user must change one of them before running the
        /// report. On an error or a failed decompression both combos stay empty.
        /// </summary>
        private void _AddonProxy_GetFirmMasterCompleted(object sender, AddonProxy.GetFirmMasterCompletedEventArgs e)
        {
            _AddonProxy.GetFirmMasterCompleted -= _AddonProxy_GetFirmMasterCompleted;
            IsLoading = false;
            List<GetFirmMaster> lstFirms = new List<GetFirmMaster>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<GetFirmMaster>>(e.Result, out lstFirms))
            {
                cbcSecFirm.ItemsSource = lstFirms;
                cbcSecFirm.SelectedIndex = 0;
                cbcNBFCFirm.ItemsSource = lstFirms;
                cbcNBFCFirm.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Set only by FloatingWindow_Loaded. OK and the checkbox and range handlers do nothing
        /// until it is true, so changes made while the form is being built do not clear the
        /// selections.
        /// </summary>
        bool _IsPageLoaded = false;
        /// <summary>
        /// Selects the mode of the whole form. Every branch compares it to fixed strings, so any
        /// other value falls into the "else" or default paths.
        /// </summary>
        public string OptionType = string.Empty;
        protected internal List<getClientlisttable> listClients = null;
        ReportDataProxy.MyServiceClient _ReportProxy = null;
        MainReportProxy.MainReportsServiceClient mClient = null;
        QueryDataProxy.QuanevoDataServiceClient loQuanevo = null;
        MISReportProxy.MISReportsServiceClient _MISReportProxy = null;
        /// <summary>
        /// tcMainstring holds the SQL fragment for the current search or cheque request. It is
        /// rewritten by lo_UdsWnd_RadioButtonChecked and by the cheque branches of GetData, so its
        /// value depends on which of them ran last.
        /// </summary>
        string lcPreviousUDS = string.Empty,tcMainstring = string.Empty, tcSubString = string.Empty,  PreFinancialYear = string.Empty;
        /// <summary>
        /// lcUDSstring collects "code,branch;" pairs each time UDS rows are confirmed in the search
        /// window. lcIudsstring receives the entry-type condition built by Filter.
        /// </summary>
        string lcUDSstring = string.Empty, lcIudsstring = string.Empty;
        int lnEntrytype = 0;
        /// <summary>
        /// This and the booleans below are the enabled states saved by DisableAll(true), which
        /// DisableAll(false) puts back.
        /// </summary>
        bool lSendOuputTo = false;
        bool lFileName = false;
        bool lNoOfCopies = false;
        bool lPageSkip = false;
        bool lEntireAccounts = false;
        bool lAlphabeticalSelection = false;
        bool lAccountFrom = false;
        bool lAccountTo = false;
        string lcRangeUDS = string.Empty;
        bool lFromName = false;
        bool lToName = false;
        bool lUdsSelection = false;
        /// <summary>
        /// Items of the send-output combo. Their positions matter: the default index and the
        /// number-of-copies rule in GetData read SelectedIndex rather than the text.
        /// </summary>
        List<tblld> lstSlctOutput = new List<tblld>();
        /// <summary>
        /// One search window is reused for every client search. LoadUDSWindow adds a
        /// RadioButtonChecked handler on each open, and lo_UdsWnd_SearchDone removes it.
        /// </summary>
        LDSearchWindow lo_UdsWnd = new LDSearchWindow();
        ReportPreviewModel dxReport = null;
        ReportProgressDuplexProxy.ReportProgressServiceClient _loReportProgressServiceClient = null;
        DownloadEngine dwnldEng = null;
        /// <summary>
        /// Per-client rows for a PDF or email run. They are filled from the service result, updated
        /// in place by the progress events, and finally written out by InsertEmailLog.
        /// </summary>
        List<EmailLogGrid> _EmailLogStatus = new List<EmailLogGrid>();

        string tdenddate = string.Empty;
        Uploader objUploader = null;
        string _StrClientcodes = string.Empty;
        string tcStartVouchernumber = string.Empty;
        string tcEndvouchernumber = string.Empty;
        AddonProxy.AddonServiceClient _AddonProxy = null;

        #region 299-DrCrNoteBook Codings

        /// <summary>
        /// Row types that exist only to give the page-length and debit/credit combos a named
        /// property to display and return as value.
        /// </summary>
        public class GetPageLength { public string PAGELENGTH { get; set; } }
        public class GetDebitCreditSelection { public string SELECTION { get; set; } }

        #endregion 

        #region FillInitialData
        List<GetProductMaster> listProduct = null;
        List<GetFirmMaster> listFirmDetails = null;
        /// <summary>
        /// Sets the default file name, the page lengths, the debit/credit or segment choices and
        /// the output choices, then starts the product and cash/bank load. The file-name mapping
        /// gives MainReport495 "DEBCRED " (with a trailing space), VoucherPri490 "RVOUCHER",
        /// VoucherPri492 "PVOUCHER", and every other mode "JVOUCHER", including the Zoom-suffixed
        /// values it sees here. SEBIInspec2675 later overrides the name with "CLAGTS".
        /// </summary>
        private void FillInitialData()
        {
            IsLoading = true;
            if (!OptionType.Equals("PersonalAd2737"))
                ctxtFileName.Text = OptionType == "MainReport495" ? "DEBCRED " : (OptionType == "VoucherPri490" ? "RVOUCHER" : (OptionType == "VoucherPri492" ? "PVOUCHER" : "JVOUCHER"));

            // GetData converts the selected text with Convert.ToInt32 and sends it as the page
            // length of the DOS voucher request, so every entry must be numeric text.
            var PageLength = new List<GetPageLength>();
            PageLength.Add(new GetPageLength { PAGELENGTH = "36" });
            PageLength.Add(new GetPageLength { PAGELENGTH = "48" });
            PageLength.Add(new GetPageLength { PAGELENGTH = "72" });
            ccboPageLength.ItemsSource = PageLength;
            ccboPageLength.ValueMember = "PAGELENGTH";
            ccboPageLength.DisplayMember = "PAGELENGTH";
            ccboPageLength.SelectedIndex = 0;

            var DrCrSelection = new List<GetDebitCreditSelection>();
            // IsLoading is cleared here for SEBIInspec2675 because this mode makes no
            // getDebitCreditNoteDetails call below, so no completion handler would clear it.
            if (OptionType == "SEBIInspec2675")
            {
                IsLoading = false;
                ctxtFileName.Text = "CLAGTS";
                DrCrSelection.Add(new GetDebitCreditSelection { SELECTION = "Cash Segment" });
                DrCrSelection.Add(new GetDebitCreditSelection { SELECTION = "Derivative Segment" });
            }
            else
            {
                DrCrSelection.Add(new GetDebitCreditSelection { SELECTION = "Debit Note" });
                DrCrSelection.Add(new GetDebitCreditSelection { SELECTION = "Credit Note" });
                DrCrSelection.Add(new GetDebitCreditSelection { SELECTION = "Both" });
            }

            ccboDrCrSelection.ItemsSource = DrCrSelection;
            ccboDrCrSelection.ValueMember = "SELECTION";
            ccboDrCrSelection.DisplayMember = "SELECTION";
            ccboDrCrSelection.SelectedIndex = 0;


            // Standard modes get Printer, File, DOS Preview and Window Preview, at indexes 0 to 3.
            // PersonalAd2737 gets only Window Preview and PDF, the two outputs its completion
            // handler handles.
            if (OptionType == "PersonalAd2737")
            {
                lstSlctOutput.Add(new tblld { Str1 = "Window Preview" });
                lstSlctOutput.Add(new tblld { Str1 = "PDF" });
            }
            else
            {
                lstSlctOutput.Add(new tblld { Str1 = "Printer" });
                lstSlctOutput.Add(new tblld { Str1 = "File" });
                lstSlctOutput.Add(new tblld { Str1 = "DOS Preview" });
                lstSlctOutput.Add(new tblld { Str1 = "Window Preview" });
            }

            // For SEBIInspec2675 the list is rebuilt as Window Preview, Entire PDF, Digital File,
            // Email and PDF. These are the outputs GetData and the AGTS completion handler expect
            // in this mode.
            if (OptionType == "SEBIInspec2675")
            {
                if (OptionType == "SEBIInspec2675")
                {
                    lstSlctOutput.Clear();
                    lstSlctOutput.Add(new tblld { Str1 = "Window Preview" });
                    lstSlctOutput.Add(new tblld { Str1 = "Entire PDF" });
                    lstSlctOutput.Add(new tblld { Str1 = "Digital File" });
                }
                lstSlctOutput.Add(new tblld { Str1 = "Email" });
                lstSlctOutput.Add(new tblld { Str1 = "PDF" });
            }

            ccboSendOutput.ItemsSource = lstSlctOutput;
            ccboSendOutput.DisplayMember = "Str1";
            ccboSendOutput.ValueMember = "Str1";
            // Both choices start on "Window Preview": index 0 in the SEBI and PersonalAd lists,
            // and index 3 in the standard list.
            if (OptionType == "SEBIInspec2675" || OptionType == "PersonalAd2737")
            {
                ccboSendOutput.SelectedIndex = 0;
            }
            else
            {
                ccboSendOutput.SelectedIndex = 3;
            }

            // Passing "Window Preview" rather than "Printing" makes IsReadOnlyControls take its
            // non-printer branch, so dates and the debit/credit combo start enabled.
            IsReadOnlyControls(false, "Window Preview");

            dtpFromDate.DateTime = Convert.ToDateTime(DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")));
            dtpToDate.DateTime = Convert.ToDateTime(DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")));

            // Range is the default way of choosing accounts, so the name boxes rather than the UDS
            // box are the ones enabled when alphabetical selection is on.
            chkRangeUDS.SelectedItem = "Range";

            // Loads the product list and the cash/bank code list. No user state is passed, so
            // mClient_getDebitCreditNoteDetailsCompleted takes its non-search branch and binds the
            // combos instead of the search window.
            if (OptionType != "SEBIInspec2675")
            {
                mClient = ServiceFactory.CreateMainReportsClient();
                mClient.getDebitCreditNoteDetailsCompleted += mClient_getDebitCreditNoteDetailsCompleted;
                mClient.getDebitCreditNoteDetailsAsync("", "");
            }
        }
        #endregion

        #region ButtonFuncCall
        /// <summary>
        /// The navigation bar calls these delegates; each returns true after doing its work.
        /// </summary>
        private void ButtonFuncCall()
        {
            navCrud.OkFunc = () => { this.BasicButtons_OkClick(); return true; };
            navCrud.InfoFunc = () => { InfoClick(); return true; };

        }
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Routes OK by mode: SEBIInspec2675 first makes sure the client cache exists,
        /// PersonalAd2737 runs the NBFC request, and every other mode goes straight to GetData.
        /// Clicks before the Loaded event are ignored.
        /// </summary>
        void BasicButtons_OkClick()
        {
            if (_IsPageLoaded)
            {
                if (OptionType == "SEBIInspec2675")
                {
                    // The status rows of any previous run are dropped so that progress events from
                    // this run only update rows of this run.
                    _EmailLogStatus = new List<EmailLogGrid>();
                    getClientAgtsData();
                }
                else  if (OptionType.Equals("PersonalAd2737"))
                {
                    OK_ClientNBFC();
                }
                else
                {
                    GetData();
                }
            }
        }

        /// <summary>
        /// Checks the file name and the firm pair, then sends the NBFC ledger/stock request. The
        /// two checkboxes become "Y" or "N" flags. The two firms are compared by their displayed
        /// text, so two entries that show the same text count as the same firm.
        /// </summary>
        private void OK_ClientNBFC()
        {
            // The single & evaluates both sides, so the file-name text is always trimmed even when
            // the output is not "File".
            if (ccboSendOutput.DisplayText == "File" & ctxtFileName.Text.Trim() == string.Empty)
            {
                MessageHelper.Show("File Name cannot be left Empty", "Message", ccboSendOutput);
            }
            else if (cbcSecFirm.Text == cbcNBFCFirm.Text)
            {
                MessageHelper.Show("Both Security Firm and NBFC Firm cannot be Same", "Firm Selection", cbcSecFirm);
            }
            else
            {
                var mdlLedgerStock = new ModBankSumParamSC()
                {
                    tdTransaction = ddpFromDate.DateTime,
                    tdFinancialupto = ddpToDate.DateTime,
                    tcSecurityFirmnumber = cbcSecFirm.Text,
                    tcNbfcFirmnumber = cbcNBFCFirm.Text,
                    tcOption = ccboSendOutput.Text,
                    tcIncludeMarginaccount = chkInclueMargin.IsChecked == true ? "Y" : "N",
                    tcClearbalance = chkClearBalance.IsChecked == true ? "Y" : "N"
                };

                IsLoading = true;
                _ReportProxy = ServiceFactory.CreateMyReportsClient();
                _ReportProxy.getNBFCLedgerStockCompleted += _ReportProxy_getNBFCLedgerStockCompleted;
                _ReportProxy.getNBFCLedgerStockAsync(mdlLedgerStock, "PersonalAd2737");

            }
        }

        /// <summary>
        /// Handles the NBFC result by output type. Window Preview unzips the XML and opens the NBFC
        /// stock report. PDF reads the email-log rows from the third result container and, if there
        /// are any, starts duplex PDF generation with the XML file name returned by the first call.
        /// The DOS, File and Printer outputs hand the zip to PrintFactory.
        /// </summary>
        private void _ReportProxy_getNBFCLedgerStockCompleted(object sender, ReportDataProxy.getNBFCLedgerStockCompletedEventArgs e)
        {
            _ReportProxy.getNBFCLedgerStockCompleted -= _ReportProxy_getNBFCLedgerStockCompleted;
            IsLoading = false;

            if (ccboSendOutput.DisplayText == "Window Preview")
            {
                DeCompressor.UnZipFile(e.Result, ".xml");
                var NBCStockStmt = new FenraTo.Web.Reports.NBCStockStmt();

                NBCStockStmt.Parameters["tcTelnoFen"].Value = CurrentCompany.Telnofen;
                NBCStockStmt.Parameters["tcfinanceyear"].Value = CurrentCompany.FinancialYear;
                NBCStockStmt.Parameters["tcCompanyAddress1"].Value = CurrentCompany.address1;
                NBCStockStmt.Parameters["tcCompanyAddress2"].Value = CurrentCompany.address2;
                NBCStockStmt.Parameters["hdFromDate"].Value = dtpFromDate.DateTime;
                NBCStockStmt.Parameters["hdToDate"].Value = dtpToDate.DateTime;
                NBCStockStmt.Parameters["pcFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                new ReportModel(NBCStockStmt, this, "NBFC Stock");
            }
            else if (DeCompressor.ErrorHandle(e.Error))
            {
                if (ccboSendOutput.DisplayText == "PDF")
                {
                    List<ListContainer> loList = null;
                    // Index 2 assumes the result holds at least three containers; the other
                    // handlers in this control read their rows from index 1.
                    if (DeCompressor.ErrorHandle(e.Error) && e.Result != null && DeCompressor.Execute<List<ListContainer>>(e.Result, out loList))
                    {
                        _EmailLogStatus = DeCompressor.Execute<List<EmailLogGrid>>(loList[2].ListItem);

                        if (_EmailLogStatus != null && _EmailLogStatus.Count > 0)
                        {
                            IsLoading = false;
                            DuplexExpStatus.IntializeValue();
                            DuplexExpStatus.grSendStatus.ItemsSource = null;
                            DuplexExpStatus.myFlipper.StartTimer();
                            DuplexExpStatus.IntializeGrid(_EmailLogStatus);
                            var ModLedger = new ModBankSumParamSC()
                            {
                                tdTransaction = ddpFromDate.DateTime,
                                tdFinancialupto = ddpToDate.DateTime,
                                tcSecurityFirmnumber = cbcSecFirm.Text,
                                tcNbfcFirmnumber = cbcNBFCFirm.Text,
                                tcOption = ccboSendOutput.Text,
                            };
                            // Switches to the second tab, where the export status grid shows
                            // per-client progress while the duplex service runs.
                            tbCntlMain.SelectedIndex = 1;
                            IsLoading = true;
                            _loReportProgressServiceClient = ServiceFactory.CreateReportProgressServiceClient();
                            // The progress event is static on ServiceFactory. The PDFCompleted
                            // lambda below detaches it again, so later forms do not keep receiving
                            // this form's updates.
                            ServiceFactory.PdfGeneratedCountReceived += _loReportProgressServiceClient_PdfGeneratedCountReceived;
                            _loReportProgressServiceClient.getNBFCLedgerStockPDFCompleted += _loReportProgressServiceClient_getNBFCLedgerStockPDFCompleted;
                            _loReportProgressServiceClient.getNBFCLedgerStockPDFAsync(e.tcXMLFileName, ModLedger);
                            DuplexExpStatus.PDFCompleted += (s1, e1) =>
                            {
                                IsLoading = false;
                                ServiceFactory.PdfGeneratedCountReceived -= _loReportProgressServiceClient_PdfGeneratedCountReceived;
                            };
                        }
                        else
                        {
                            MessageHelper.Show("No Data Found", "No Data", ccboSendOutput);
                        }
                    }
                }
                else if (ccboSendOutput.DisplayText == "DOS Preview" || ccboSendOutput.DisplayText == "File" || ccboSendOutput.DisplayText == "Printer")
                {
                    if (DeCompressor.ErrorHandle(e.Error))
                    {
                        // File maps to print mode 2, Printer to 1 and anything else, which here
                        // means DOS Preview, to 4. The mode is passed unchanged to
                        // PrintFactory.PrintData.
                        var PrintMode = e.UserState.Equals("File") ? 2 : e.UserState.Equals("Printer") ? 1 : 4;

                        if (e.UserState.Equals("DOS Preview"))
                        {
                            ErrorWindow.Result Resultobj = MessageHelper.Show("Do you want to open DOS Preview?", "Message Box", MsgBoxBtnType.YESNO);

                            if (Resultobj == ErrorWindow.Result.Yes)
                            {
                                PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, PrintMode);
                            }
                        }
                        else
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, PrintMode);
                    }
                }
            }
        }
        /// <summary>
        /// Only clears the loading flag. Per-client results arrive earlier through the
        /// PdfGeneratedCountReceived event.
        /// </summary>
        private void _loReportProgressServiceClient_getNBFCLedgerStockPDFCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            IsLoading = false;
        }
        #endregion

        #region Control-Events + Methods
        #region Common-Methods

        /// <summary>
        /// When specific accounts are chosen and the client cache is empty, the full client list is
        /// loaded first. Its completion handler stores the list in _lstClients and calls GetData,
        /// so PrepareListForPrinting has data to filter. Later clicks reuse the cache. With entire
        /// accounts checked no list is needed. The value 18 is sent for "Cash Segment" and 22 for
        /// anything else.
        /// </summary>
        private void getClientAgtsData()
        {
            if (chkEntireAc.IsChecked == false)
            {
                if (_lstClients == null || _lstClients.Count == 0)
                {
                    var det = 22;
                    if (ccboDrCrSelection.Text == "Cash Segment") det = 18;
                    IsLoading = true;
                    loQuanevo = ServiceFactory.CreateQuanevoDataClient();
                    loQuanevo.getCashSegClientListCompleted += loQuanevo_getCashSegClientListCompleted;
                    loQuanevo.getCashSegClientListAsync(det, string.Empty, string.Empty, CurrentCompany.Firmnumber, "Search");
                }
                else
                {
                    GetData();
                }
            }
            else
            {
                GetData();
            }
        }

        /// <summary>
        /// Validates the inputs, builds client and debit/credit condition strings, and issues
        /// exactly one report request chosen by OptionType and the send-output text. The first
        /// block handles Window Preview and Entire PDF. The next if/else handles PDF, Email and
        /// Digital File, and its else handles DOS Preview, File and Printer. Window Preview and
        /// Entire PDF also reach that else, but each branch there either excludes them or skips its
        /// call for Window Preview.
        /// </summary>
        private void GetData()
        {
            if (ccboSendOutput.DisplayText == "File" & ctxtFileName.Text.Trim() == string.Empty)
            {
                MessageHelper.Show("File Name cannot be left Empty", "Message", ccboSendOutput);
            }
            else if (Convert.ToDateTime(dtpToDate.EditValue) < Convert.ToDateTime(dtpFromDate.EditValue))
            {
                MessageHelper.Show("End Date cannot be Less than Start Date", "Message", dtpToDate);
            }
            else
            {
                // An explicit code range is required when neither entire accounts nor alphabetical
                // selection is on. The codes are compared as strings, so To "A050" against From
                // "A100" gives a negative result and is rejected.
                if (chkEntireAc.IsChecked == false && chkAlphSlctn.IsChecked == false)
                {
                    if (string.IsNullOrWhiteSpace(txtFrom.Text.Trim()))
                    {
                        MessageHelper.Show("Account From Code cannot be Left Empty.", "Message", txtFrom);
                        return;
                    }

                    if (string.IsNullOrWhiteSpace(txtTo.Text.Trim()))
                    {
                        MessageHelper.Show("Account To Code cannot be Left Empty.", "Message", txtTo);
                        return;
                    }

                    var loCompareCode = txtTo.Text.Trim().CompareTo(txtFrom.Text.Trim());

                    if (loCompareCode < 0)
                    {
                        MessageHelper.Show("Account To Code cannot be Less than the Account From Code", "Message", txtTo);
                        return;
                    }
                }

                // UDS mode needs at least one code in the UDS box. The range/UDS choice is read
                // from SelectedItem as the strings "UDS" and "Range".
                if (chkEntireAc.IsChecked == false && chkAlphSlctn.IsChecked == true && chkRangeUDS.SelectedItem == "UDS")
                {
                    if (string.IsNullOrWhiteSpace(txtUdsSelection.Text.Trim()))
                    {
                        MessageHelper.Show("UDS Selection Range cannot be Left Empty", "Message", txtUdsSelection);
                        return;
                    }
                }

                // Range mode needs both names, and To must not sort before From, using the same
                // string comparison as the code range above.
                if (chkEntireAc.IsChecked == false && chkAlphSlctn.IsChecked == true && chkRangeUDS.SelectedItem == "Range")
                {
                    if (string.IsNullOrWhiteSpace(txtFromName.Text.Trim()))
                    {
                        MessageHelper.Show("Account Name From cannot be Left Empty.", "Message", txtFromName);
                        return;
                    }

                    if (string.IsNullOrWhiteSpace(txtToName.Text.Trim()))
                    {
                        MessageHelper.Show("Account Name To cannot be Left Empty.", "Message", txtToName);
                        return;
                    }

                    var loCompareName = txtToName.Text.Trim().CompareTo(txtFromName.Text.Trim());

                    if (loCompareName < 0)
                    {
                        MessageHelper.Show("Account Name To cannot be Less than the Account Name From", "Message", txtToName);
                        return;
                    }
                }

                if (OptionType == "ChequePrin533" || OptionType == "ChequePrin535")
                {
                    if (string.IsNullOrWhiteSpace(ccboCbcode.Text.Trim()))
                    {
                        MessageHelper.Show("C.B Code cannot be empty", "Message", ccboCbcode);
                        return;
                    }
                }

                // These modes need either all products or at least one chosen product, and either
                // the entire voucher range or both voucher numbers.
                if (OptionType == "MainReport495" || OptionType == "VoucherPri490" || OptionType == "VoucherPri492" || OptionType == "VoucherPri494")
                {
                    if (chkProductSelection.IsChecked == false && string.IsNullOrWhiteSpace(cbcProduct.Text.Trim()))
                    {
                        MessageHelper.Show("No Product Selected", "Message", chkProductSelection);
                        return;
                    }
                    if (chkEntireVoucherNo.IsChecked == false && (string.IsNullOrWhiteSpace(txtVoucherNoFrom.Text.Trim()) || string.IsNullOrWhiteSpace(txtVoucherNoTo.Text.Trim())))
                    {
                        MessageHelper.Show("From/To Voucher No. Cannot be Left Empty", "Message", txtVoucherNoFrom);
                        return;
                    }
                }


                // The loading flag is set before any request. The completion handlers clear it,
                // and the SEBI no-data path below clears it itself before returning.
                IsLoading = true;
                DateTime tdFrom = dtpFromDate.DateTime;
                DateTime tdTo = dtpToDate.DateTime;
                int tnDocument = 0;
                bool lnPageSkip = chkPageSkip.IsChecked == true;
                string tcSelected = string.Empty;
                string tcDrCr = string.Empty;
                string tcProductCode = string.Empty;
                string tcFilter = string.Empty;
                // 1 means the entire voucher range; the voucher numbers are still sent as typed.
                int tnUdsAll = (chkEntireVoucherNo.IsChecked == true ? 1 : 0);
                string tcVoucherno1 = txtVoucherNoFrom.Text;
                string tcVoucherno2 = txtVoucherNoTo.Text;
                // A blank box becomes an empty string, but a non-blank value is passed untrimmed.
                string tcClientCodes = string.IsNullOrWhiteSpace(txtUdsSelection.Text.Trim())? "" : txtUdsSelection.Text;
                string tcClientCodeFrom = string.IsNullOrWhiteSpace(txtFrom.Text.Trim())? "" : txtFrom.Text;
                string tcClientCodeTo = string.IsNullOrWhiteSpace(txtTo.Text.Trim())? "" : txtTo.Text;
                string tcClientNameFrom = string.IsNullOrWhiteSpace(txtFromName.Text.Trim())? "" : txtFromName.Text;
                string tcClientNameTo = string.IsNullOrWhiteSpace(txtToName.Text.Trim())? "" : txtToName.Text;

                // Dates are re-parsed from the editors' display text after Helper.year4Dig. The
                // result must be dd/MM/yyyy, or ParseExact throws FormatException.
                DateTime tdFromDate = DateTime.ParseExact(Helper.year4Dig(dtpFromDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                DateTime tdToDate = DateTime.ParseExact(Helper.year4Dig(dtpToDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                // If "All Entries" appears anywhere in the combo text, no entry-type condition is
                // built at all, even when other entries are also selected.
                if (!ccboFiltercrit.Text.Contains("All Entries"))
                {
                    Filter(ccboFiltercrit.Text);
                }

                if (OptionType != "SEBIInspec2675")
                {
                    // "Both" and any other text leave tcDrCr empty, so the request is not limited
                    // to one side.
                    if (ccboDrCrSelection.Text == "Debit Note")
                    {
                        tcDrCr = " and Jvpos='Dr'";
                    }
                    else if (ccboDrCrSelection.Text == "Credit Note")
                    {
                        tcDrCr = " and Jvpos='Cr'";
                    }
                    else
                    {
                        tcDrCr = "";
                    }

                    if (chkProductSelection.IsChecked == true)
                    {
                        var items = cbcProduct.SelectedItems;
                        for (int i = 0; i <= items.Count - 1; i++)
                        {
                            var item = (GetProductMaster)items[i];
                            tcProductCode = tcProductCode + item.NPRODUCTCODE.ToString().Trim() + ",";
                        }
                        tcProductCode = (tcProductCode.Trim() != string.Empty ? "and nProductcode in (" + tcProductCode.Trim() + ")" : "");
                    }
                }


                // For SEBIInspec2675 with a UDS list, the codes are replaced by "code,branch;"
                // pairs built from the cached client list. PrepareListForPrinting returns a
                // sentinel text when nothing matches, and the request is abandoned with a message.
                if (OptionType == "SEBIInspec2675")
                {
                    if (chkEntireAc.IsChecked == false && chkRangeUDS.SelectedItem == "UDS") tcClientCodes = PrepareListForPrinting();
                    if (tcClientCodes.Contains("Data does not exist for criteria specified"))
                    {
                        IsLoading = false;
                        MessageHelper.Show("Data does not exist for criteria specified");
                        return;
                    }
                }
                else
                {
                    // These assignments run in order, so a later one replaces an earlier one: a
                    // UDS list beats a name range, which beats a code range. For example, UDS
                    // "A1,B2" gives "and CACCOUNTCODE in ('A1','B2')". Spaces after commas are
                    // kept, so "A1, B2" becomes 'A1',' B2'.
                    if (!string.IsNullOrWhiteSpace(txtFrom.Text.Trim()) & !string.IsNullOrWhiteSpace(txtTo.Text.Trim()))
                    {
                        tcClientCodes = " and CACCOUNTCODE >= '" + SqlValue(txtFrom.Text) + "' and CACCOUNTCODE <= '" + SqlValue(txtTo.Text) + "'";
                    }
                    if (!string.IsNullOrWhiteSpace(txtFromName.Text.Trim()) & !string.IsNullOrWhiteSpace(txtToName.Text.Trim()))
                    {
                        tcClientCodes = " and Fibsacct >= '" + SqlValue(txtFromName.Text) + "' and Fibsacct <= '" + SqlValue(txtToName.Text) + "'";
                    }
                    if (!string.IsNullOrWhiteSpace(txtUdsSelection.Text.Trim()))
                    {
                        tcClientCodes = "and CACCOUNTCODE in ('" + SqlValue(txtUdsSelection.Text.Trim()).Replace(",", "','") + "')";
                    }
                }

                if (ccboSendOutput.DisplayText == "Window Preview" || ccboSendOutput.DisplayText == "Entire PDF")
                {
                    
                    // Cheque modes build their own fragment on Cashrepa.Cboowncode, with the same
                    // precedence as above: UDS list, then name range, then code range.
                    // ChequePrin533 sends document 5 and ChequePrin535 sends 4. The last argument
                    // is null, so the completion handler opens the preview from the output text
                    // alone.
                    if (OptionType == "ChequePrin533" || OptionType == "ChequePrin535")
                    {
                        if (!string.IsNullOrWhiteSpace(txtFrom.Text.Trim()) && !string.IsNullOrWhiteSpace(txtTo.Text.Trim()))
                        {
                            tcMainstring = " and Cashrepa.Cboowncode >= '" + SqlValue(txtFrom.Text) + "' and Cashrepa.Cboowncode <= '" + SqlValue(txtTo.Text) + "'";
                        }
                        if (!string.IsNullOrWhiteSpace(txtFromName.Text.Trim()) & !string.IsNullOrWhiteSpace(txtToName.Text.Trim()))
                        {
                            tcMainstring = " and Fibsacct >= '" + SqlValue(txtFromName.Text) + "' and Fibsacct <= '" + SqlValue(txtToName.Text) + "'";
                        }
                        if (!string.IsNullOrWhiteSpace(txtUdsSelection.Text.Trim()))
                        {
                            tcMainstring = "and Cashrepa.Cboowncode in ('" + SqlValue(txtUdsSelection.Text.Trim()).Replace(",", "','") + "')";
                        }
                        string lctrans = ccboCbcode.Text;
                        var tnudsall = chkEntireVoucherNo.IsChecked == true ? 1 : 0;
                        string tcvoucherno1 = txtVoucherNoFrom.Text;
                        string tcvoucherno2 = txtVoucherNoTo.Text;
                        tcSubString = "Window Preview";
                        tnDocument = (OptionType == "ChequePrin533") ? 5 : 4;
                        _ReportProxy = ServiceFactory.CreateMyReportsClient();
                        _ReportProxy.getHighLowChequeDtlsCompleted += _ReportProxy_getHighLowChequeDtlsCompleted;
                        _ReportProxy.getHighLowChequeDtlsAsync(lctrans, tdFrom, tdTo, tnDocument, tcMainstring, tcSubString, tnudsall, tcvoucherno1, tcvoucherno2, null);

                    }
                    else if (OptionType == "MainReport495")
                    {
                        // Saves the enabled state of the selection controls and locks them.
                        // _ReportProxy_getJournalVoucherCompleted calls DisableAll(false) to put
                        // them back.
                        DisableAll(true);
                        tnDocument = 1;
                        // The client condition was built on CACCOUNTCODE, and here it is rewritten
                        // to Ldfibs.OOWNCODE. The entry-type condition travels separately as
                        // lcIudsstring.
                        tcFilter = tcDrCr + " " + tcClientCodes.Replace("CACCOUNTCODE", "Ldfibs.OOWNCODE");
                        tcSelected = "Window Preview";

                        _ReportProxy = ServiceFactory.CreateMyReportsClient();
                        _ReportProxy.getJournalVoucherCompleted += _ReportProxy_getJournalVoucherCompleted;
                        _ReportProxy.getJournalVoucherAsync(tnDocument, tcSelected, tcFilter, tdFromDate, tdToDate, lcIudsstring, null);
                    }
                    else if (OptionType == "SEBIInspec2675")
                    {
                        DisableAll(true);
                        // "Cash Segment" sends document 1 and any other segment sends 2. A company
                        // with Commodity equal to 1 always sends 3. The remaining level, group and
                        // balance arguments are fixed values.
                        if (ccboDrCrSelection.Text == "Cash Segment") tnDocument = 1; else tnDocument = 2;
                        if (CurrentCompany.Commodity == 1) tnDocument = 3;
                        int tnLevel = 1, tnLevelAccount = 1, tnLevel1 = 1, tnLevelAccount1 = 9999999, tnOpening = 0, tnOutstanding = 0, OLevel = 0, PrintDetail = 0;
                        string CAccountGroup = string.Empty, lcCenter = string.Empty, cPrintBalance = string.Empty, GroupSelected = string.Empty, myloc = string.Empty, myname = string.Empty;
                        bool AccountChk = false;
                        int Checkallproduct = (chkProductSelection.IsChecked == true ? 1 : 0);
                        DateTime date_effectivefrom = DateTime.Now;
                        tcSelected = ccboSendOutput.DisplayText; tcFilter = ccboDrCrSelection.Text;

                        _ReportProxy = ServiceFactory.CreateMyReportsClient();
                        _ReportProxy.getClientAGTSReportCompleted += _ReportProxy_getClientAGTSReportCompleted;
                        _ReportProxy.getClientAGTSReportAsync(tnLevel, CAccountGroup, tnLevelAccount, lcCenter, tnLevel1, tnLevelAccount1, ddpFromDate.DateTime, ddpToDate.DateTime, tnOpening, tnDocument, tcSelected, tcFilter, tnOutstanding, cPrintBalance, GroupSelected, AccountChk, tcClientCodes, OLevel, PrintDetail, date_effectivefrom, myloc, myname, Checkallproduct, txtFrom.Text, txtTo.Text, txtFromName.Text, txtToName.Text);
                    }
                    else
                    {
                        if (!string.IsNullOrWhiteSpace(txtUdsSelection.Text.Trim()))
                        {
                            tcClientCodes = txtUdsSelection.Text;
                        }
                        if (!string.IsNullOrWhiteSpace(tcClientNameFrom.Trim()) || !string.IsNullOrWhiteSpace(tcClientNameTo.Trim()))
                        {
                            tcClientCodes = string.Empty;
                        }

                        // Records an option-history entry that names the voucher kind, the date
                        // range and the chosen output before the report request.
                        if (OptionType == "VoucherPri490" || OptionType == "VoucherPri492" || OptionType == "VoucherPri494")
                        {
                            var lcoption = ccboSendOutput.Text;
                            var lnOption = OptionType == "VoucherPri490" ? 490 : (OptionType == "VoucherPri492") ? 492 : 494;
                            var lValue = OptionType == "VoucherPri490" ? "Cash / Bank Receipts" : (OptionType == "VoucherPri492") ? "Cash / Bank Payments" : "Journal Entry";

                            _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                            _AddonProxy.OptionHistoryAsync("Main Reports", lValue + " - From Date :" + tdFromDate.ToString("dd/MM/yyyy") + " To Date : " + tdToDate.ToString("dd/MM/yyyy") + " - " + lcoption + " Click", lnOption);
                        }
                        tnDocument = (OptionType == "VoucherPri490") ? 1 : (OptionType == "VoucherPri492") ? 2 : 3;
                        if (!string.IsNullOrWhiteSpace(tcClientCodeFrom) & !string.IsNullOrWhiteSpace(tcClientCodeTo))
                        {
                            tcClientCodes = string.Empty;
                        }

                        _ReportProxy = ServiceFactory.CreateMyReportsClient();
                        _ReportProxy.getVoucherdetailsCompleted += _ReportProxy_getVoucherdetailsCompleted;
                        _ReportProxy.getVoucherdetailsAsync(tnDocument,tcSelected, tcFilter, tdFromDate, tdToDate, tnUdsAll, tcVoucherno1, tcVoucherno2, tcClientCodes, tcClientCodeFrom, tcClientCodeTo, tcClientNameFrom, tcClientNameTo, PreFinancialYear);
                    }
                }
                // MainReport495 and SEBIInspec2675 both switch to the export-status tab and reset
                // the status grid right after sending the request. The grid rows arrive later from
                // the completion handler.
                if (ccboSendOutput.DisplayText == "PDF" || ccboSendOutput.DisplayText == "Email" || ccboSendOutput.DisplayText == "Digital File")
                {
                    if (OptionType == "MainReport495")
                    {
                        DisableAll(true);
                        tnDocument = 1;
                        tcFilter = tcDrCr + " " + tcClientCodes.Replace("CACCOUNTCODE", "Ldfibs.OOWNCODE");

                        _ReportProxy = ServiceFactory.CreateMyReportsClient();
                        _ReportProxy.getJournalVoucherCompleted += _ReportProxy_getJournalVoucherCompleted;
                        // The output text ("PDF" or "Email") goes to the server as tcSelected, and
                        // the completion handler uses the same text to decide whether to mail.
                        tcSelected = ccboSendOutput.Text;
                        _ReportProxy.getJournalVoucherAsync(tnDocument, tcSelected, tcFilter, tdFromDate, tdToDate, lcIudsstring, null);

                        DuplexExpStatus.IntializeValue();
                        DuplexExpStatus.gceBranchName.Visible = false;
                        tbExportStatus.IsSelected = true;
                        DuplexExpStatus.grSendStatus.ItemsSource = null;
                        DuplexExpStatus.myFlipper.StartTimer();
                    }
                    else if (OptionType == "SEBIInspec2675")
                    {
                        DisableAll(true);
                        if (ccboDrCrSelection.Text == "Cash Segment") tnDocument = 1; else tnDocument = 2;
                        if (CurrentCompany.Commodity == 1) tnDocument = 3;
                        int tnLevel = 1, tnLevelAccount = 1, tnLevel1 = 1, tnLevelAccount1 = 9999999, tnOpening = 0, tnOutstanding = 0, OLevel = 0, PrintDetail = 0;
                        string CAccountGroup = string.Empty, lcCenter = string.Empty, cPrintBalance = string.Empty, GroupSelected = string.Empty, myloc = string.Empty, myname = string.Empty;
                        bool AccountChk = false;
                        int Checkallproduct = (chkProductSelection.IsChecked == true ? 1 : 0);
                        DateTime date_effectivefrom = DateTime.Now;
                        tcSelected = ccboSendOutput.DisplayText; tcFilter = ccboDrCrSelection.Text;

                        tcSelected = this.ccboSendOutput.Text;
                        _ReportProxy = ServiceFactory.CreateMyReportsClient();
                        _ReportProxy.getClientAGTSReportCompleted += _ReportProxy_getClientAGTSReportCompleted;
                        _ReportProxy.getClientAGTSReportAsync(tnLevel, CAccountGroup, tnLevelAccount, lcCenter, tnLevel1, tnLevelAccount1, ddpFromDate.DateTime, ddpToDate.DateTime, tnOpening, tnDocument, tcSelected, tcFilter, tnOutstanding, cPrintBalance, GroupSelected, AccountChk, tcClientCodes, OLevel, PrintDetail, date_effectivefrom, myloc, myname, Checkallproduct, txtFrom.Text, txtTo.Text, txtFromName.Text, txtToName.Text);

                        DuplexExpStatus.IntializeValue();
                        DuplexExpStatus.gceBranchName.Visible = false;
                        tbExportStatus.IsSelected = true;
                        DuplexExpStatus.grSendStatus.ItemsSource = null;
                        DuplexExpStatus.myFlipper.StartTimer();
                    }
                }
                else
                {
                    // Copies are read only at output positions 0 and 1 (Printer and File in the
                    // standard list). Every other output uses one copy. The box text must then be
                    // an integer, or Convert.ToInt32 throws.
                    var intNoOfCopies = ((ccboSendOutput.SelectedIndex == 0 || ccboSendOutput.SelectedIndex == 1) ? Convert.ToInt32(ntxtNoOfCopies.Text) : 1);

                    if ((OptionType == "ChequePrin533" || OptionType == "ChequePrin535") && ccboSendOutput.DisplayText == "File")
                    {
                        if (!string.IsNullOrWhiteSpace(txtFrom.Text.Trim()) & !string.IsNullOrWhiteSpace(txtTo.Text.Trim()))
                        {
                            tcMainstring = " and Cashrepa.Cboowncode >= '" + SqlValue(txtFrom.Text) + "' and Cashrepa.Cboowncode <= '" + SqlValue(txtTo.Text) + "'";
                        }
                        if (!string.IsNullOrWhiteSpace(txtFromName.Text.Trim()) & !string.IsNullOrWhiteSpace(txtToName.Text.Trim()))
                        {
                            tcMainstring = " and Fibsacct >= '" + SqlValue(txtFromName.Text) + "' and Fibsacct <= '" + SqlValue(txtToName.Text) + "'";
                        }
                        if (!string.IsNullOrWhiteSpace(txtUdsSelection.Text.Trim()))
                        {
                            tcMainstring = "and Cashrepa.Cboowncode in ('" + SqlValue(txtUdsSelection.Text.Trim()).Replace(",", "','") + "')";
                        }
                        string lctrans = ccboCbcode.Text;
                        var tnudsall = chkEntireVoucherNo.IsChecked == true ? 1 : 0;
                        string tcvoucherno1 = txtVoucherNoFrom.Text;
                        string tcvoucherno2 = txtVoucherNoTo.Text;
                        tcSubString = ccboSendOutput.DisplayText;
                        tnDocument = (OptionType == "ChequePrin533") ? 5 : 4;
                        _ReportProxy = ServiceFactory.CreateMyReportsClient();
                        _ReportProxy.getHighLowChequeDtlsCompleted += _ReportProxy_getHighLowChequeDtlsCompleted;
                        // The output text is passed twice. As the final argument it comes back as
                        // e.UserState, from which the completion handler picks the print mode.
                        _ReportProxy.getHighLowChequeDtlsAsync(lctrans, tdFrom, tdTo, tnDocument, tcMainstring, tcSubString, tnudsall, tcvoucherno1, tcvoucherno2, tcSubString);
                    }
                    else if (OptionType == "MainReport495" && ccboSendOutput.DisplayText != "Window Preview")
                    {
                        // MainReport495 sends DOS Preview, File and Printer output through the DOS
                        // journal operation. The output text goes last, and the completion handler
                        // compares e.UserState against the same three strings.
                        tnDocument = 1; tcFilter = tcDrCr + " " + tcClientCodes.Replace("CACCOUNTCODE", "Ldfibs.OOWNCODE");
                        _ReportProxy = ServiceFactory.CreateMyReportsClient();
                        _ReportProxy.getDosJournalVoucherCompleted += _ReportProxy_getDosJournalVoucherCompleted;
                        _ReportProxy.getDosJournalVoucherAsync(tnDocument, tcSelected, tcFilter, tdFromDate, tdToDate, ctxtFileName.Text, intNoOfCopies, ccboSendOutput.SelectedIndex, lcIudsstring, ccboSendOutput.DisplayText);
                    }
                    else if (OptionType != "SEBIInspec2675" && OptionType != "ChequePrin533" && OptionType != "ChequePrin535")
                    {
                        // VoucherPri494 gets the UDS codes as a quoted list body without the outer
                        // quotes, so "A1,B2" becomes "A1','B2". The other voucher modes get the
                        // raw text. Any code range clears the list.
                        if (OptionType == "VoucherPri494")
                        {
                            if (string.IsNullOrWhiteSpace(tcClientCodeFrom.Trim()) && string.IsNullOrWhiteSpace(tcClientCodeTo.Trim()))
                            {
                                tcClientCodes = SqlValue(txtUdsSelection.Text.Trim()).Replace(",", "','");
                            }
                            else
                            {
                                tcClientCodes = string.Empty;
                            }
                        }
                        else
                        {
                            if (string.IsNullOrWhiteSpace(tcClientCodeFrom.Trim()) && string.IsNullOrWhiteSpace(tcClientCodeTo.Trim()))
                            {
                                if (!string.IsNullOrWhiteSpace(txtUdsSelection.Text.Trim()))
                                {
                                    tcClientCodes = txtUdsSelection.Text;
                                }
                                if (!string.IsNullOrWhiteSpace(tcClientNameFrom.Trim()) || !string.IsNullOrWhiteSpace(tcClientNameTo.Trim()))
                                {
                                    tcClientCodes = string.Empty;
                                }
                            }
                            else
                            {
                                tcClientCodes = string.Empty;
                            }
                        }

                        tnDocument = (OptionType == "VoucherPri490") ? 1 : (OptionType == "VoucherPri492") ? 2 : 3;
                        // For VoucherPri490 a UDS list is moved out of tcClientCodes into
                        // tcSelected as a Cashrepa.Cboowncode condition, so it is sent only in
                        // that form.
                        if (OptionType == "VoucherPri490" && !string.IsNullOrWhiteSpace(txtUdsSelection.Text))
                        {
                            tcClientCodes = string.Empty;
                            tcSelected = " and (Cashrepa.Cboowncode in ('" + SqlValue(txtUdsSelection.Text.Trim()).Replace(",", "','") + "')) ";
                        }

                        // Window Preview was already handled in the first block, so this branch
                        // only serves the DOS, File and Printer outputs. Its completion is handled
                        // by the overload that takes
                        // getDosJournalVoucherDetailsCompletedEventArgs.
                        if (ccboSendOutput.DisplayText != "Window Preview")
                        {
                            _ReportProxy = ServiceFactory.CreateMyReportsClient();
                            _ReportProxy.getDosJournalVoucherDetailsCompleted += _ReportProxy_getVoucherdetailsCompleted;
                            _ReportProxy.getDosJournalVoucherDetailsAsync(tnDocument, tcSelected, tcFilter, tdFromDate, tdToDate, tnUdsAll, tcVoucherno1, tcVoucherno2, tcClientCodes, tcClientCodeFrom, tcClientCodeTo, tcClientNameFrom, tcClientNameTo, ctxtFileName.Text, intNoOfCopies, ccboSendOutput.SelectedIndex, lnPageSkip, Convert.ToInt32(ccboPageLength.Text), PreFinancialYear, ccboSendOutput.DisplayText);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Opening from the From button clears both names, so a new range starts with the next
        /// pick. The grid is emptied and its rows load only after a letter button is pressed, which
        /// raises RadioButtonChecked. The handler subscribed here is removed in
        /// lo_UdsWnd_SearchDone.
        /// </summary>
        private void LoadUDSWindow(string vButtonName)
        {
            if (vButtonName == "From")
            {
                txtFromName.Text = string.Empty;
                txtToName.Text = string.Empty;
            }

            lo_UdsWnd.ItemsSource = null;
            lo_UdsWnd.RadioButtonChecked += lo_UdsWnd_RadioButtonChecked;
            UDSGridColumnGenerator();
            lo_UdsWnd.ShowDialog();
        }

        /// <summary>
        /// Rebuilds the search grid's columns for the current Range or UDS mode. The pipe-separated
        /// captions, widths, fields and flags are read position by position, so every string in a
        /// set must have the same number of entries: eight in UDS mode, which adds the NSelect
        /// column, and seven in Range mode. Errors are logged rather than thrown.
        /// </summary>
        public void UDSGridColumnGenerator()
        {
            try
            {
                string Captions = string.Empty;
                string Field = string.Empty;
                string Join = string.Empty;
                string Where = string.Empty;
                string Data = string.Empty;
                string GroupBy = string.Empty;

                SearchBox SearchBox = new SearchBox();
                lo_UdsWnd.Columns.Clear();
                SearchBox.GridView.ShowGroupPanel = false;

                if (chkRangeUDS.SelectedItem == "UDS")
                {
                    lo_UdsWnd.Title = "UDS Search Window";

                    Captions = "Select|Account Code|Account Name|Branch Code|Terminal Code|Family Code|Sub Family|Relationship";

                    Data = "70|90|300|100|100|100|100|100";

                    Field = "NSelect|OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|FAMILY|SUBFAMILY|CRELATIONSHIPCODE";

                    GroupBy = "Y|Y|Y|Y|Y|Y|Y|Y";
                    Join = "N|N|N|N|N|N|N|N";

                    Where = "K|C|C|C|C|C|C|C";
                }
                if (chkRangeUDS.SelectedItem == "Range")
                {
                    lo_UdsWnd.Title = "Range Search Window";

                    Captions = "Account Code|Account Name|Branch Code|Terminal Code|Family Code|Sub Family|Relationship";

                    Data = "90|300|100|100|100|100|100";

                    Field = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|FAMILY|SUBFAMILY|CRELATIONSHIPCODE";

                    GroupBy = "Y|Y|Y|Y|Y|Y|Y";
                    Join = "N|N|N|N|N|N|N";

                    Where = "C|C|C|C|C|C|C";
                }
                SearchBox.Generate(Captions, Field, GroupBy, Data, Where, Join, lo_UdsWnd.GridControl, "", false);

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Reapplies the enable rules in a fixed order, because later rules read states set by
        /// earlier ones. Printer output forces entire accounts, which then forces alphabetical
        /// selection and turns off the range selector, which then disables the name and UDS boxes.
        /// Setting IsChecked here can raise the checkbox handlers, which call this method and
        /// ClearControls again once the page is loaded.
        /// </summary>
        public void IsReadOnlyControls(bool cStatus, string vControlName = "MyControl")
        {
            try
            {
                // Printer output prints entire accounts with the current dates and debit/credit
                // choice locked. Page skip and product selection stay changeable.
                if (ccboSendOutput.DisplayText == "Printer" || vControlName == "Printing")
                {
                    ctxtFileName.IsEnabled = (ccboSendOutput.DisplayText == "File" ? true : false);
                    ntxtNoOfCopies.IsEnabled = (ccboSendOutput.DisplayText == "Digital" || ccboSendOutput.DisplayText == "Window Preview" ? false : true);
                    lytFileName.Label = "File Name";
                    chkPageSkip.IsEnabled = true;

                    chkEntireAc.IsChecked = true;
                    chkEntireAc.IsEnabled = false;

                    chkAlphSlctn.IsEnabled = true;
                    
                    dtpFromDate.IsEnabled = false;
                    dtpToDate.IsEnabled = false;

                    chkProductSelection.IsEnabled = true;
                    cbcProduct.IsEnabled = (chkProductSelection.IsChecked == true ? false : true);
                    ccboDrCrSelection.IsEnabled = false;
                }
                else
                {
                    ctxtFileName.IsEnabled = (ccboSendOutput.DisplayText == "File" ? true : false);
                    ntxtNoOfCopies.IsEnabled = (ccboSendOutput.DisplayText == "Digital" || ccboSendOutput.DisplayText == "Window Preview" ? false : true);
                    ccboDrCrSelection.IsEnabled = true;
                    dtpFromDate.IsEnabled = true;
                    dtpToDate.IsEnabled = true;
                }
                if (ccboSendOutput.DisplayText == "Printer")
                {
                    chkEntireAc.IsChecked = true;
                    chkEntireAc.IsEnabled = false;
                }
                else
                {
                    chkEntireAc.IsEnabled = true;

                }

                // With the entire voucher range the voucher boxes are disabled. Their text is not
                // cleared here; chkEntireVoucher_Checked does that.
                if (chkEntireVoucherNo.IsChecked == true)
                {
                    txtVoucherNoFrom.IsEnabled = false;
                    txtVoucherNoTo.IsEnabled = false;
                }
                else
                {
                    txtVoucherNoFrom.IsEnabled = true;
                    txtVoucherNoTo.IsEnabled = true;
                }

                if (chkEntireAc.IsChecked == true)
                {
                    chkAlphSlctn.IsChecked = true;
                    chkAlphSlctn.IsEnabled = false;
                    chkRangeUDS.IsEnabledRangeUDS = false;
                }
                else
                {
                    chkAlphSlctn.IsEnabled = true;
                    chkRangeUDS.IsEnabledRangeUDS = true;
                    chkAlphSlctn.Focus();
                }

                if (chkAlphSlctn.IsChecked == true)
                {
                    txtFrom.IsEnabled = false;
                    txtTo.IsEnabled = false;

                    if (chkEntireAc.IsChecked == true)
                        chkRangeUDS.IsEnabledRangeUDS = false;
                    else
                    {
                        chkRangeUDS.IsEnabledRangeUDS = true;
                        chkRangeUDS.Focus();
                    }
                }
                else
                {
                    txtFrom.IsEnabled = true;
                    txtTo.IsEnabled = true;
                    chkRangeUDS.IsEnabledRangeUDS = false;
                    txtFrom.Focus();
                }

                // When the range selector is disabled, the name and UDS boxes are all disabled.
                // Otherwise only the boxes for the chosen Range or UDS mode are enabled.
                if (!chkRangeUDS.IsEnabledRangeUDS)
                {
                    txtUdsSelection.IsEnabled = false;
                    txtFromName.IsEnabled = false;
                    txtToName.IsEnabled = false;
                }
                else
                {
                    if (chkRangeUDS.SelectedItem == "UDS")
                    {

                        txtUdsSelection.IsEnabled = true;
                        txtFromName.IsEnabled = false;
                        txtToName.IsEnabled = false;

                    }
                    else
                    {
                        txtUdsSelection.IsEnabled = false;
                        txtFromName.IsEnabled = true;
                        txtToName.IsEnabled = true;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Empties the account, name and UDS boxes, and the voucher numbers except in the modes
        /// listed. It resets copies to 1 and turns page skip on. Dates are reset only when the To
        /// date is blank: From becomes yesterday and To becomes now.
        /// </summary>
        public void ClearControls(bool IsPrinting = false)
        {
            try
            {
                txtFrom.Text = string.Empty;
                txtFrom.Text = string.Empty;
                txtTo.Text = string.Empty;
                txtFromName.Text = string.Empty;
                txtToName.Text = string.Empty;
                txtUdsSelection.Text = string.Empty;
                if (OptionType != "VoucherPri490Zoom" && OptionType != "VoucherPri492Zoom" && OptionType != "VoucherPri494Zoom"  && OptionType != "VoucherPri494" )
                {
                    txtVoucherNoFrom.Text = string.Empty;
                    txtVoucherNoTo.Text = string.Empty;
                }
                ntxtNoOfCopies.Text = "1";
                chkPageSkip.IsChecked = true;
                if (dtpToDate.Text == string.Empty)
                {
                    dtpFromDate.DateTime = DateTime.Today.AddDays(-1);
                    dtpToDate.DateTime = DateTime.Now;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            Control loCbo = (Control)sender;
            if (e.Key == System.Windows.Input.Key.Space)
            {
                if (loCbo is ComboBoxEdit)
                {
                    ComboBoxEdit cboProductCode = (ComboBoxEdit)loCbo;
                    if (cboProductCode.IsPopupOpen)
                        cboProductCode.ClosePopup();
                    else
                        cboProductCode.ShowPopup();
                }
                if (loCbo is LookUpEditBase)
                {
                    LookUpEditBase lookUpEditBase = (LookUpEditBase)loCbo;
                    if (lookUpEditBase.IsPopupOpen)
                        lookUpEditBase.ShowPopup();
                    else
                        lookUpEditBase.ClosePopup();
                }
            }
        }

        #endregion

        #region 299-DrCrNoteBook Codings

        #region chkEntireAc_Checked

        /// <summary>
        /// With true, records the enabled state of each selection control and disables them. With
        /// false, puts those states back, except that entire accounts is always re-enabled and the
        /// UDS box is enabled whenever UDS mode is chosen. Calls must alternate: a second true
        /// before false would record the already-disabled states.
        /// </summary>
        private void DisableAll(bool lDisableAll)
        {
            if (lDisableAll)
            {
                lSendOuputTo = ccboSendOutput.IsEnabled;
                lFileName = ctxtFileName.IsEnabled;
                lNoOfCopies = ntxtNoOfCopies.IsEnabled;
                lPageSkip = chkPageSkip.IsEnabled;
                lEntireAccounts = chkEntireAc.IsEnabled;
                lAlphabeticalSelection = chkAlphSlctn.IsEnabled;
                lAccountFrom = txtFrom.IsEnabled;
                lAccountTo = txtTo.IsEnabled;
                lcRangeUDS = (chkRangeUDS.SelectedItem == "UDS" ? "UDS" : "Range");
                lFromName = txtFromName.IsEnabled;
                lToName = txtToName.IsEnabled;
                lUdsSelection = txtUdsSelection.IsEnabled;

                ctxtFileName.IsEnabled = false;
                ntxtNoOfCopies.IsEnabled = false;
                chkPageSkip.IsEnabled = false;
                chkEntireAc.IsEnabled = false;
                chkAlphSlctn.IsEnabled = false;
                txtFrom.IsEnabled = false;
                txtTo.IsEnabled = false;
                chkRangeUDS.SelectedItem = (lcRangeUDS == "UDS" ? "UDS" : "Range");
                txtFromName.IsEnabled = false;
                txtToName.IsEnabled = false;
                txtUdsSelection.IsEnabled = false;
            }
            else
            {
                ctxtFileName.IsEnabled = lFileName;
                ntxtNoOfCopies.IsEnabled = lNoOfCopies;
                chkPageSkip.IsEnabled = lPageSkip;
                chkEntireAc.IsEnabled = true;
                chkAlphSlctn.IsEnabled = lAlphabeticalSelection;
                txtFrom.IsEnabled = lAccountFrom;
                txtTo.IsEnabled = lAccountTo;
                chkRangeUDS.SelectedItem = lcRangeUDS;
                txtFromName.IsEnabled = lFromName;
                txtToName.IsEnabled = lToName;
                if (lcRangeUDS == "UDS")
                    txtUdsSelection.IsEnabled = true;
                else
                    txtUdsSelection.IsEnabled = lUdsSelection;
            }
        }
        #endregion
        #endregion

        #region Shortcut keyInfo
        /// <summary>
        /// Fills the shortcut-help grid with the single Alt + O entry for the OK action.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> tList = new List<tbllds>();
            tList.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok To Proceed" });
            ShortcutKeyInfo.FillGrid(tList);

        }
        #endregion

        #endregion

        #region Client Selection

        /// <summary>
        /// Filters the cached _lstClients for the AGTS request and returns "code,branch" pairs
        /// joined by ";". Range mode keeps names between From and To inclusive. UDS mode keeps, in
        /// input order, the first cached row whose trimmed code equals each trimmed entry and
        /// ignores unmatched entries. With entire accounts it returns an empty string. A missing
        /// cache throws inside the try, is logged, and returns whatever _StrClientcodes holds at
        /// that point.
        /// </summary>
        private string PrepareListForPrinting()
        {
            List<getClientlisttable> lstSelectedClients = new List<getClientlisttable>();
            _StrClientcodes = string.Empty;
            string strStartClientName = string.Empty;
            string strEndClientName = string.Empty;
            try
            {
                if (chkEntireAc.IsChecked == false)
                {
                    if (chkAlphSlctn.IsChecked == true)
                    {
                        if (chkRangeUDS.SelectedItem == "Range")
                        {
                            strStartClientName = txtFromName.Text;
                            strEndClientName = txtToName.Text;
                            lstSelectedClients = _lstClients.Where(x => x.FIBSACCT.CompareTo(strStartClientName) >= 0 && x.FIBSACCT.CompareTo(strEndClientName) <= 0).ToList();
                        }
                        if (chkRangeUDS.SelectedItem == "UDS")
                        {
                            _StrClientcodes = txtUdsSelection.Text;
                            string[] lcUdsClients = _StrClientcodes.Split(',');
                            for (int i = 0; i < lcUdsClients.Count(); i++)
                            {
                                var lstMatched = _lstClients.Where(x => x.OOWNCODE.Trim().Equals(lcUdsClients[i].Trim())).ToList();
                                if (lstMatched.Count > 0)
                                {
                                    lstSelectedClients.Add(lstMatched[0]);
                                }
                            }
                        }
                    }
                    else
                    {
                        strStartClientName = txtFrom.Text;
                        strEndClientName = txtTo.Text;
                        // A "%" anywhere in From turns the code range into a prefix match: every
                        // "%" is removed and To is ignored. For example, "A1%" keeps every code
                        // starting with "A1".
                        if (strStartClientName.Contains("%"))
                        {
                            strStartClientName = strStartClientName.Replace("%", "");
                            lstSelectedClients = _lstClients.Where(x => x.OOWNCODE.StartsWith(strStartClientName)).ToList();
                        }
                        else
                        {
                            lstSelectedClients = _lstClients.Where(x => x.OOWNCODE.Trim().CompareTo(strStartClientName) >= 0 && x.OOWNCODE.Trim().CompareTo(strEndClientName) <= 0).ToList();
                        }
                    }
                    // When nothing matched, a sentinel text is returned instead of an empty
                    // string. GetData looks for its message part and stops with that message.
                    if (lstSelectedClients.Count > 0)
                        _StrClientcodes = PrepareClinetBrCodeString(lstSelectedClients);
                    else
                        _StrClientcodes = "01~Data does not exist for criteria specified";
                    return _StrClientcodes;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            return _StrClientcodes;
        }

        /// <summary>
        /// Joins each client as "code,branch;" and drops the final ";". For example, codes A1 and
        /// B2 in branches 01 and 02 give "A1,01;B2,02". An empty list gives an empty string.
        /// </summary>
        private string PrepareClinetBrCodeString(List<getClientlisttable> _listSelectedClients)
        {
            string lcCodes = string.Empty;
            if (_listSelectedClients.Count > 0)
            {
                foreach (getClientlisttable item in _listSelectedClients)
                    lcCodes += string.Format("{0},{1};", item.OOWNCODE, item.BRCODE);
                if (lcCodes.Length > 0)
                    lcCodes = lcCodes.Substring(0, lcCodes.Length - 1);
            }
            return lcCodes;
        }

        #endregion

        #region Email Status

        /// <summary>
        /// Runs for each progress batch from the duplex service. Every reported client updates the
        /// matching rows of _EmailLogStatus in place, matched by trimmed client ID, and the grid is
        /// refreshed once per reported client. The finish text says "Send Email Completed" when the
        /// output is Email and "PDF File Generation Completed" otherwise.
        /// </summary>
        private void _loReportProgressServiceClient_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {
            StartLoadingPanel("Loading");
            Model.ReportStatusByre loStatus = e.ReportStatusn;
            List<Model.ReportStatus> lstStatus = (List<Model.ReportStatus>)Serialization.Server.Deserialize(loStatus.ClientDetails);
            foreach (Model.ReportStatus item in lstStatus)
            {
                List<EmailLogGrid> lstMatched = _EmailLogStatus.Where(X => X.CCLIENTCODE.Trim() == item.ClientID.Trim()).Select(Y => Y).ToList();
                lstMatched.ForEach(Z =>
                {
                    Z.CSENDSTATUS = item.Status;
                    Z.ErrorDescription = item.ErrorDescription;
                    Z.FILENAME = item.FileName;
                    Z.FILELOCATION = item.FileLocation;
                    Z.CEMAIL = item.CEMAIL;
                    Z.CEMAILCC = item.CEMAILCC;
                    Z.CEMAILBCC = item.CEMAILBCC;
                });
                DuplexExpStatus.StatusUpdate(_EmailLogStatus, item.Status, ccboSendOutput.Text == "Email" ? "Send Email Completed" : "PDF File Generation Completed");
            }
        }

        /// <summary>
        /// Turns the status rows into email-log records and uploads them as a compressed serialized
        /// file. The server is asked to insert them only after the upload succeeds. Category and
        /// report code depend on the mode and are empty for modes other than the two listed. A send
        /// status of "Success" is stored as "Y", "Failed" as "N", and anything else as "C". The
        /// three dates are written as dd/MM/yyyy text.
        /// </summary>
        private void InsertEmailLog(List<EmailLogGrid> mList)
        {
            List<EmailLogger> lstEmailLog = mList.Select(a => new EmailLogger
            {
                CCATEGORY = OptionType.Equals("SEBIInspec2675") ? "AGTS" : OptionType.Equals("MainReport495") ? "DrCr" : string.Empty,
                CCLIENTCODE = a.CCLIENTCODE,
                CENTRYID = "",
                CFILENAME = a.FILENAME,
                CFIRMNUMBER = CurrentCompany.Firmnumber,
                CREADSTATUS = "N",
                CREADTIME = "",
                CREPORTCODE = OptionType.Equals("SEBIInspec2675") ? "RPT-000025" : OptionType.Equals("MainReport495") ? "RPT-000026" : string.Empty,
                CSENDER = CurrentUser.Userid,
                CSENDSTATUS = a.CSENDSTATUS == "Success" ? "Y" : a.CSENDSTATUS == "Failed" ? "N" : "C",
                CVERIFY = "",
                DMAILERDATE = DateTime.Today.ToString("dd/MM/yyyy"),
                DREADDATE = "",
                DSENDDATE = DateTime.Today.ToString("dd/MM/yyyy"),
                DTRANSACTIONDATE = ddpFromDate.DateTime.ToString("dd/MM/yyyy"),
                CEMAIL = a.CEMAIL,
                CEMAILCC = a.CEMAILCC,
                CEMAILBCC = a.CEMAILBCC
            }).ToList();
            string lcFileName = bllBase.getFileName() + ".txt";
            byte[] lbSerialized = ServerSerialization.Client.Serialize(lstEmailLog);
            byte[] lbCompressed = DeCompressor.GetCompressedByteArray(lbSerialized);
            objUploader = new Uploader(lcFileName, lbCompressed);
            objUploader.UploadError += objUploader_UploadError;
            objUploader.FileUploadCompleted += objUploader_FileUploadCompletedForInsertMail;
            objUploader.StartUpload();
        }

        private void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            IsLoading = false;
            MessageHelper.Show(e.Message);
            objUploader.UploadError -= objUploader_UploadError;
        }

        /// <summary>
        /// Acts only when the item state reads "Uploaded". The handler is removed only then, so
        /// other states leave it attached for a later item.
        /// </summary>
        private void objUploader_FileUploadCompletedForInsertMail(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                objUploader.FileUploadCompleted -= objUploader_FileUploadCompletedForInsertMail;
                _MISReportProxy = ServiceFactory.CreateMISReportsClient();
                _MISReportProxy.InsertEmailLogAsync(bllBase.getDownloadPath(), e.ItemInfo.Name);
            }
        }

        private void dwnldEng_DownloadFileCompleted(string DownloadFile)
        {
            dwnldEng.DownloadFileCompleted -= dwnldEng_DownloadFileCompleted;
            IsLoading = false;
            MessageHelper.Show("File Downloaded Successfully");
        }

        #endregion

        /// <summary>
        /// From here on OK and the checkbox and range handlers act on user input.
        /// </summary>
        private void FloatingWindow_Loaded(object sender, RoutedEventArgs e)
        {
            _IsPageLoaded = true;
        }

        #region KeyDown

        /// <summary>
        /// Space opens the drop-down of the send-output combo. The two handlers below behave the
        /// same for their combos.
        /// </summary>
        private void ccboSendOutput_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ((ComboBoxEdit)sender).ShowPopup();
            }
        }

        private void ccboOutputFormat_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ((ComboBoxEdit)sender).ShowPopup();
            }
        }

        private void ccboExchangeSelection_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ((ComboBoxEdit)sender).ShowPopup();
            }
        }

        private void AllLook_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                DevExpress.Xpf.Grid.LookUp.LookUpEdit loLookUp = new DevExpress.Xpf.Grid.LookUp.LookUpEdit();
                if (loLookUp.IsPopupOpen)
                {
                    loLookUp.ClosePopup();
                }
                else
                {
                    loLookUp.ShowPopup();
                }
                MyLookUp loMyLookUp = new MyLookUp();
                if (loMyLookUp.IsPopupOpen)
                {
                    loMyLookUp.ClosePopup();
                }
                else
                {
                    loMyLookUp.ShowPopup();
                }
            }
        }

        private void txtMailBody_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                txtMailBody.ShowPopup();
            }
        }

        #endregion

        #region chkSendOutput_SelectedIndexChanged

        /// <summary>
        /// Printer output takes the "Printing" path of IsReadOnlyControls, and every other output
        /// the normal path. A null selection changes nothing.
        /// </summary>
        private void ccboSendOutput_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                if (ccboSendOutput.SelectedItem != null)
                    if (ccboSendOutput.DisplayText == "Printer")
                        IsReadOnlyControls(true, "Printing");
                    else
                        IsReadOnlyControls(false);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region EntireAC

        /// <summary>
        /// Each selection change reapplies the enable rules and then clears the typed ranges, so
        /// values typed under the old rules are not sent.
        /// </summary>
        private void chkEntireAc_Checked(object sender, RoutedEventArgs e)
        {
            if (_IsPageLoaded)
            {
                IsReadOnlyControls(false, "MyControl");
                ClearControls(true);
            }
        }

        private void chkEntireAc_Unchecked(object sender, RoutedEventArgs e)
        {
            if (_IsPageLoaded)
            {
                IsReadOnlyControls(false, "MyControl");
                ClearControls(true);

                chkAlphSlctn.Focus();
            }
        }

        #endregion

        #region UDS

        private void chkAlphSlctn_Checked(object sender, RoutedEventArgs e)
        {
            if (_IsPageLoaded)
            {
                IsReadOnlyControls(false, "MyControl");
                ClearControls(true);
            }
        }

        private void chkAlphSlctn_Unchecked(object sender, RoutedEventArgs e)
        {
            if (_IsPageLoaded)
            {
                IsReadOnlyControls(false, "MyControl");
                ClearControls(true);
            }
        }

        private void ctxtFileName_LostFocus(object sender, RoutedEventArgs e)
        {
        }


        private void btnFromName_Click(object sender, RoutedEventArgs e)
        {
            LoadUDSWindow("From");
        }

        private void btnToName_Click(object sender, RoutedEventArgs e)
        {
            LoadUDSWindow("To");
        }

        /// <summary>
        /// Keeps the UDS text as it was before the search window opens.
        /// </summary>
        private void btnUDS_Click(object sender, RoutedEventArgs e)
        {
            lcPreviousUDS = txtUdsSelection.Text.Trim();
            LoadUDSWindow("UDS");
        }

        /// <summary>
        /// Copies the rows confirmed in the search window into the boxes. In Range mode the first
        /// pick fills From and the next fills To, unless that name sorts before From, in which case
        /// To is cleared with a message. In UDS mode the selected groups are flattened, checked
        /// rows are appended to the UDS text, and "code,branch;" pairs are added to lcUDSstring.
        /// For example, "A1" plus B2 and C3 gives "A1,B2,C3", and "A1," gives the same result.
        /// </summary>
        private void lo_UdsWnd_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    if (chkRangeUDS.SelectedItem == "Range")
                    {
                        getClientlisttable loSelected = lo_UdsWnd.GridControl.SelectedItem as getClientlisttable;
                        if (txtFromName.Text == string.Empty)
                        {
                            txtFromName.Text = loSelected.FIBSACCT;
                        }
                        else if (txtFromName.Text != null)
                        {
                            if (string.Compare(txtFromName.Text, loSelected.FIBSACCT) > 0)
                            {
                                MessageHelper.Show("End Account Name Should be greater than Start Account Name");
                                txtToName.Text = string.Empty;
                            }
                            else
                            {
                                txtToName.Text = loSelected.FIBSACCT;
                            }
                        }
                    }
                    else if (chkRangeUDS.SelectedItem == "UDS")
                    {
                        string lcCodes = "";
                        IList<getClientlisttable> lstSelected = new List<getClientlisttable>();
                        for (short i = 0; i < lo_UdsWnd.molSelectedItems.Count; i++)
                        {
                            KeyValuePair<string, object> loPair = lo_UdsWnd.molSelectedItems.ElementAt(i);
                            foreach (object item in loPair.Value as IList<object>)
                            {
                                lstSelected.Add(item as getClientlisttable);
                            }
                        }
                        foreach (getClientlisttable item in lstSelected)
                        {
                            if (item.NSelect)
                            {
                                lcUDSstring = lcUDSstring + item.OOWNCODE + "," + item.BRCODE + ";";
                                lcCodes = lcCodes + item.OOWNCODE + ",";
                            }
                        }
                        if (lcCodes.Length > 0)
                        {
                            if (txtUdsSelection.Text == string.Empty)
                            {
                                txtUdsSelection.Text = lcCodes.Substring(0, lcCodes.Length - 1);
                            }
                            else if (txtUdsSelection.Text.EndsWith(","))
                            {
                                txtUdsSelection.Text = txtUdsSelection.Text + lcCodes.Substring(0, lcCodes.Length - 1);
                            }
                            else
                            {
                                txtUdsSelection.Text = txtUdsSelection.Text + "," + lcCodes.Substring(0, lcCodes.Length - 1);
                            }
                        }
                    }
                    // Hiding the window and removing the per-open RadioButtonChecked handler lets
                    // the next LoadUDSWindow add it again without a second subscription.
                    lo_UdsWnd.Hide();
                    lo_UdsWnd.DataContext = null;
                    lo_UdsWnd.RadioButtonChecked -= lo_UdsWnd_RadioButtonChecked;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void chkRangeUDS_SelectedIndexChangedHandler(object SelectedOption)
        {
            if (_IsPageLoaded)
            {
                IsReadOnlyControls(false, "MyControl");
                ClearControls(true);
            }
        }

        /// <summary>
        /// Loads the search rows for the letter button pressed. "All" adds no condition. "0-9"
        /// keeps names whose first character's ASCII code is outside 65–90, the uppercase letters A
        /// to Z. Any other letter becomes a like 'X%' condition. "Refresh" and "Confirm" send
        /// nothing. The service used depends on the mode; each completion handler hides the grid's
        /// loading panel and binds the rows.
        /// </summary>
        private void lo_UdsWnd_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                int lnSearchType = 1;
                tcMainstring = string.Empty;
                tcSubString = string.Empty;
                lo_UdsWnd.DataContext = null;
                string lcContent = ((ContentControl)sender).Content.ToString();
                lo_UdsWnd.GridControl.ShowLoadingPanel = true;
                if (lcContent != "Refresh" && lcContent != "Confirm")
                {
                    if (lcContent == "All")
                        tcMainstring = string.Empty;
                    else if (lcContent == "0-9")
                        tcMainstring = " And (ascii(substr(Ldfibs.Fibsacct, 1,1)) < 65 or ascii(substr(Ldfibs.Fibsacct, 1,1)) > 90) ";
                    else
                        tcMainstring = tcMainstring + "And Ldfibs.Fibsacct like '" + lcContent.Trim() + "%'";

                    if (OptionType == "MainReport495")
                    {
                        mClient = ServiceFactory.CreateMainReportsClient();
                        mClient.getSttClientSearchAsync(lnSearchType, tcMainstring, 0);
                        mClient.getSttClientSearchCompleted += mClient_getSttClientSearchCompleted;
                    }
                    else if (OptionType == "ChequePrin533" || OptionType == "ChequePrin535")
                    {
                        // The "Search" user state makes mClient_getDebitCreditNoteDetailsCompleted
                        // fill the search window instead of the product and cash/bank combos.
                        mClient = ServiceFactory.CreateMainReportsClient();
                        mClient.getDebitCreditNoteDetailsCompleted += mClient_getDebitCreditNoteDetailsCompleted;
                        mClient.getDebitCreditNoteDetailsAsync(OptionType + "Search", tcMainstring, "Search");
                    }
                    else if (OptionType == "SEBIInspec2675")
                    {
                        int det = 22;
                        if (ccboDrCrSelection.Text == "Cash Segment")
                        {
                            det = 18;
                        }
                        loQuanevo = ServiceFactory.CreateQuanevoDataClient();
                        loQuanevo.getCashSegClientListCompleted += loQuanevo_getCashSegClientListCompleted;
                        // "Ok" rather than "Search" makes loQuanevo_getCashSegClientListCompleted
                        // bind the window instead of caching the list and running GetData.
                        loQuanevo.getCashSegClientListAsync(det, string.Empty, tcMainstring, CurrentCompany.Firmnumber, "Ok");
                    }
                    else
                    {
                        mClient = ServiceFactory.CreateMainReportsClient();
                        mClient.getCashBankClientCompleted += mClient_getCashBankClientCompleted;
                        // The condition and the mode travel in one string, separated by "|".
                        mClient.getCashBankClientAsync(tcMainstring + "|" + OptionType);
                    }
                }
            }
            catch (Exception ex)
            {
                lo_UdsWnd.GridControl.ShowLoadingPanel = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region chkAlphSlct_KeyDown
        /// <summary>
        /// A plain Tab from a checked alphabetical-selection box jumps straight to the range/UDS
        /// selector; Shift+Tab keeps the normal order.
        /// </summary>
        private void chkAlphSlctn_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Tab && chkAlphSlctn.IsChecked == true && (Keyboard.Modifiers & ModifierKeys.Shift) == 0)
                chkRangeUDS.Focus();

        }
        #endregion

        #region Product204
        /// <summary>
        /// With all products selected the product picker is disabled, and GetData then skips its
        /// product check.
        /// </summary>
        private void chkEntireProduct_Checked(object sender, RoutedEventArgs e)
        {
            if (chkProductSelection.IsChecked == true)
                cbcProduct.IsEnabled = false;
        }

        private void chkEntireProduct_Unchecked(object sender, RoutedEventArgs e)
        {
            if (chkProductSelection.IsChecked == false)
                cbcProduct.IsEnabled = true;
        }
        #endregion

        #region VoucherNo
        /// <summary>
        /// Choosing the entire voucher range empties and locks both voucher boxes, so no stale
        /// numbers are sent.
        /// </summary>
        private void chkEntireVoucher_Checked(object sender, RoutedEventArgs e)
        {
            if (chkEntireVoucherNo.IsChecked == true)
            {
                txtVoucherNoFrom.Text = string.Empty;
                txtVoucherNoTo.Text = string.Empty;
                txtVoucherNoFrom.IsEnabled = false;
                txtVoucherNoTo.IsEnabled = false;
            }
        }

        private void chkEntireVoucher_Unchecked(object sender, RoutedEventArgs e)
        {
            if (chkEntireVoucherNo.IsChecked == false)
            {
                txtVoucherNoFrom.IsEnabled = true;
                txtVoucherNoTo.IsEnabled = true;
            }
        }

        #endregion

        #region PopupOpened
        /// <summary>
        /// A read-only combo keeps its drop-down closed.
        /// </summary>
        private void ccboSendOutput_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (((ComboBoxEdit)sender).IsReadOnly)
            {
                ((ComboBoxEdit)sender).IsPopupOpen = false;
            }
            else
                ((ComboBoxEdit)sender).IsPopupOpen = true;
        }
        #endregion

        #region tabKeyPress
        /// <summary>
        /// A plain Tab moves focus to the send-output combo. The move is queued on the dispatcher
        /// so it runs after the key's default handling.
        /// </summary>
        private void txtUdsSelection_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Tab && (Keyboard.Modifiers & ModifierKeys.Shift) == 0)
                Dispatcher.BeginInvoke(() => ccboSendOutput.Focus());
        }

        /// <summary>
        /// Jumps to the send-output combo only when nothing further down the form can take input.
        /// </summary>
        private void txtTo_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Tab && (Keyboard.Modifiers & ModifierKeys.Shift) == 0 && !chkRangeUDS.IsEnabledRangeUDS && !txtFromName.IsEnabled && !txtToName.IsEnabled && !txtUdsSelection.IsEnabled)
                Dispatcher.BeginInvoke(() => ccboSendOutput.Focus());
        }

        private void txtToName_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Tab && (Keyboard.Modifiers & ModifierKeys.Shift) == 0 && !txtUdsSelection.IsEnabled)
                Dispatcher.BeginInvoke(() => ccboSendOutput.Focus());
        }
        #endregion


        #region 299-DrCrNoteBook Codings

        /// <summary>
        /// Container 0 holds products and container 1 holds client rows, so the result must contain
        /// at least two containers. A "Search" request fills the search window. The first load
        /// binds the products with every item selected and binds the cash/bank code combo.
        /// </summary>
        private void mClient_getDebitCreditNoteDetailsCompleted(object sender, MainReportProxy.getDebitCreditNoteDetailsCompletedEventArgs e)
        {
            mClient.getDebitCreditNoteDetailsCompleted -= mClient_getDebitCreditNoteDetailsCompleted;
            List<ListContainer> loList = null;
            lo_UdsWnd.GridControl.ShowLoadingPanel = false;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out loList))
            {
                loCnameType = DeCompressor.Execute<List<getClientlisttable>>(loList[1].ListItem, "");

                if (e.UserState != null && Convert.ToString(e.UserState) == "Search")
                {
                    lo_UdsWnd.ItemsSource = loCnameType;
                }
                else
                {
                    cbcProduct.ItemsSource = DeCompressor.Execute<List<GetProductMaster>>(loList[0].ListItem, "");
                    cbcProduct.DisplayMember = "CPRODUCTDESCRIPTION";
                    cbcProduct.ValueMember = "NPRODUCTCODE";
                    cbcProduct.SelectedIndex = 0;
                    cbcProduct.SelectAllItems();
                    ccboCbcode.ItemsSource = loCnameType;
                }
            }
        }
        /// <summary>
        /// DOS journal output: the user state from the request picks the print mode, as in the
        /// other print branches, and DOS Preview asks for confirmation before anything is shown.
        /// </summary>
        private void _ReportProxy_getDosJournalVoucherCompleted(object sender, ReportDataProxy.getDosJournalVoucherCompletedEventArgs e)
        {
            _ReportProxy.getDosJournalVoucherCompleted -= _ReportProxy_getDosJournalVoucherCompleted;
            IsLoading = false;
            if (e.UserState.Equals("DOS Preview") | e.UserState.Equals("File") | e.UserState.Equals("Printer"))
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    var PrintMode = e.UserState.Equals("File") ? 2 : e.UserState.Equals("Printer") ? 1 : 4;

                    if (e.UserState.Equals("DOS Preview"))
                    {
                        ErrorWindow.Result Resultobj = MessageHelper.Show("Do you want to open DOS Preview?", "Message Box", MsgBoxBtnType.YESNO);

                        if (Resultobj == ErrorWindow.Result.Yes)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, PrintMode);
                        }
                    }
                    else
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, PrintMode);
                }
            }
        }
        /// <summary>
        /// Completion for the DOS voucher-details request. It works like the journal handler above,
        /// choosing the print mode from the user state that GetData passed.
        /// </summary>
        private void _ReportProxy_getVoucherdetailsCompleted(object sender, ReportDataProxy.getDosJournalVoucherDetailsCompletedEventArgs e)
        {
            _ReportProxy.getDosJournalVoucherDetailsCompleted -= _ReportProxy_getVoucherdetailsCompleted;
            IsLoading = false;
            if (e.UserState.Equals("DOS Preview") | e.UserState.Equals("File") | e.UserState.Equals("Printer"))
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    var PrintMode = e.UserState.Equals("File") ? 2 : e.UserState.Equals("Printer") ? 1 : 4;

                    if (e.UserState.Equals("DOS Preview"))
                    {
                        ErrorWindow.Result Resultobj = MessageHelper.Show("Do you want to open DOS Preview?", "Message Box", MsgBoxBtnType.YESNO);

                        if (Resultobj == ErrorWindow.Result.Yes)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, PrintMode);
                        }
                    }
                    else
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, PrintMode);
                }
            }
        }
        /// <summary>
        /// Completion for the voucher preview request. VoucherPri494 uses JournalPrint and the
        /// other voucher modes use VoucherPrint. Both get the same parameters, including the option
        /// label RECEIPTS, PAYMENTS or JOURNAL, page skip and the Y/N alternate-colour flag. The
        /// window title follows the same mapping by mode.
        /// </summary>
        private void _ReportProxy_getVoucherdetailsCompleted(object sender, ReportDataProxy.getVoucherdetailsCompletedEventArgs e)
        {
            _ReportProxy.getVoucherdetailsCompleted -= _ReportProxy_getVoucherdetailsCompleted;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (ccboSendOutput.DisplayText == "Window Preview")
                {
                    if (OptionType == "VoucherPri494")
                    {
                        DeCompressor.UnZipFile(e.Result, ".xml");
                        var print = new JournalPrint();
                        print.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        print.Parameters["tcfinanceyear"].Value = CurrentCompany.FinancialYear;
                        print.Parameters["tcCompanyAddress1"].Value = CurrentCompany.address1;
                        print.Parameters["tcCompanyAddress2"].Value = CurrentCompany.address2;
                        print.Parameters["pcOptionType"].Value = (OptionType == "VoucherPri490" ? "RECEIPTS" : (OptionType == "VoucherPri492" ? "PAYMENTS" : "JOURNAL"));
                        print.Parameters["hdFromDate"].Value = dtpFromDate.DateTime;
                        print.Parameters["hdToDate"].Value = dtpToDate.DateTime;
                        print.Parameters["pcFileName"].Value = e.tcXMLFileName.Replace(".zip", "");
                        print.Parameters["hdSkipPage"].Value = chkPageSkip.IsChecked == true;
                        print.Parameters["tcBlackColour"].Value = chkAlternateColour.IsChecked == true ? "Y" : "N";
                        new ReportModel(print, this, OptionType == "MainReport495" ? "Debit Credit Note" : (OptionType == "VoucherPri490" ? "Cash / Bank Receipts Voucher" : (OptionType == "VoucherPri492" ? "Cash / Bank Payments Voucher" : "Journal Voucher")));
                    }
                    else
                    {
                        DeCompressor.UnZipFile(e.Result, ".xml");
                        var print = new VoucherPrint();
                        print.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        print.Parameters["tcfinanceyear"].Value = CurrentCompany.FinancialYear;
                        print.Parameters["tcCompanyAddress1"].Value = CurrentCompany.address1;
                        print.Parameters["tcCompanyAddress2"].Value = CurrentCompany.address2;
                        print.Parameters["pcOptionType"].Value = (OptionType == "VoucherPri490" ? "RECEIPTS" : (OptionType == "VoucherPri492"?"PAYMENTS":"JOURNAL"));
                        print.Parameters["hdFromDate"].Value = dtpFromDate.DateTime;
                        print.Parameters["hdToDate"].Value = dtpToDate.DateTime;
                        print.Parameters["pcFileName"].Value = e.tcXMLFileName.Replace(".zip", "");
                        print.Parameters["hdSkipPage"].Value = chkPageSkip.IsChecked == true;
                        print.Parameters["tcBlackColour"].Value = chkAlternateColour.IsChecked == true ? "Y" : "N"; 
                        new ReportModel(print, this, OptionType == "MainReport495" ? "Debit Credit Note" : (OptionType == "VoucherPri490" ? "Cash / Bank Receipts Voucher" : (OptionType == "VoucherPri492" ? "Cash / Bank Payments Voucher" : "Journal Voucher")));
                    }
                }
                else if (ccboSendOutput.DisplayText == "DOS Preview" || ccboSendOutput.DisplayText == "File" || ccboSendOutput.DisplayText == "Printer")
                {
                    if (DeCompressor.ErrorHandle(e.Error))
                    {
                        var PrintMode = e.UserState.Equals("File") ? 2 : e.UserState.Equals("Printer") ? 1 : 4;

                        if (e.UserState.Equals("DOS Preview"))
                        {
                            ErrorWindow.Result Resultobj = MessageHelper.Show("Do you want to open DOS Preview?", "Message Box", MsgBoxBtnType.YESNO);

                            if (Resultobj == ErrorWindow.Result.Yes)
                            {
                                PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, PrintMode);
                            }
                        }
                        else
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, PrintMode);
                    }
                }
            }
        }

        /// <summary>
        /// Completion for the AGTS request. It first gives back the controls locked by
        /// DisableAll(true). Preview picks the cash or derivative layout from the segment text.
        /// Entire PDF sends a second request with the returned XML name. PDF and Email start the
        /// duplex job over the rows from container 1. Digital File offers to save the returned zip.
        /// </summary>
        private void _ReportProxy_getClientAGTSReportCompleted(object sender, ReportDataProxy.getClientAGTSReportCompletedEventArgs e)
        {
            _ReportProxy.getClientAGTSReportCompleted -= _ReportProxy_getClientAGTSReportCompleted;
            IsLoading = false;
            DisableAll(false);
            if (ccboSendOutput.DisplayText == "Window Preview")
            {
                if (ccboDrCrSelection.Text == "Cash Segment")
                {
                    DeCompressor.UnZipFile(e.Result, ".xml");
                    var print = new ClientATGSRpt();
                    print.Parameters["tcTelnoFen"].Value = cboBasis.Text;
                    print.Parameters["tcFinYear"].Value = CurrentCompany.FinancialYear;
                    print.Parameters["RunDate"].Value = Convert.ToString(CurrentCompany.CRUNDATE);
                    print.Parameters["RunTime"].Value = Convert.ToString(CurrentCompany.CRUNTIME);
                    print.Parameters["lcFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                    print.Parameters["ldTransDateFrom"].Value = ddpFromDate.DateTime.ToString("dd/MM/yyyy");
                    print.Parameters["ldTransDateTo"].Value = ddpToDate.DateTime.ToString("dd/MM/yyyy");
                    new ReportModel(print, this, "Client AGTS Report");
                }
                else
                {
                    DeCompressor.UnZipFile(e.Result, ".xml");
                    var print = new ClientATGSDerRpt();
                    print.Parameters["tcTelnoFen"].Value = cboBasis.Text;
                    print.Parameters["tcFinYear"].Value = CurrentCompany.FinancialYear;
                    print.Parameters["RunDate"].Value = Convert.ToString(CurrentCompany.CRUNDATE);
                    print.Parameters["RunTime"].Value = Convert.ToString(CurrentCompany.CRUNTIME);
                    print.Parameters["lcFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                    print.Parameters["ldTransDateFrom"].Value = ddpFromDate.DateTime.ToString("dd/MM/yyyy");
                    print.Parameters["ldTransDateTo"].Value = ddpToDate.DateTime.ToString("dd/MM/yyyy");
                    new ReportModel(print, this, "Client AGTS Report");
                }
            }
            else if (ccboSendOutput.DisplayText == "Entire PDF")
            {
                _ReportProxy = ServiceFactory.CreateMyReportsClient();
                _ReportProxy.getClientATGSEntirePDFCompleted += _ReportProxy_getClientATGSEntirePDFCompleted;
                _ReportProxy.getClientATGSEntirePDFAsync(e.tcXMLFileName, ccboDrCrSelection.Text, dtpFromDate.DateTime, dtpToDate.DateTime, cboBasis.Text);
                IsLoading = true;
            }
            else if (ccboSendOutput.DisplayText == "PDF" || ccboSendOutput.DisplayText == "Email")
            {
                List<ListContainer> loList = null;
                if (DeCompressor.ErrorHandle(e.Error) && e.Result != null && DeCompressor.Execute<List<ListContainer>>(e.Result, out loList))
                {
                    _EmailLogStatus = DeCompressor.Execute<List<EmailLogGrid>>(loList[1].ListItem);

                    if (_EmailLogStatus != null && _EmailLogStatus.Count > 0)
                    {
                        DuplexExpStatus.IntializeGrid(_EmailLogStatus);
                        _loReportProgressServiceClient = ServiceFactory.CreateReportProgressServiceClient();
                        _loReportProgressServiceClient.getClientATGSCompleted += _loReportProgressServiceClient_getClientATGSCompleted;
                        // Live progress events and the completion hook are attached only when the
                        // "EnableNetTcpSrv" app setting is missing or equals "1". With any other
                        // value, the status grid still gets its rows but no live updates, and the
                        // email log is not written.
                        if (System.Configuration.ConfigurationManager.AppSettings["EnableNetTcpSrv"] == null || System.Configuration.ConfigurationManager.AppSettings["EnableNetTcpSrv"] == "1")
                        {
                            ServiceFactory.PdfGeneratedCountReceived += _loReportProgressServiceClient_PdfGeneratedCountReceived;
                            DuplexExpStatus.PDFCompleted += DuplexExpStatus_PDFCompleted;
                        }

                        _loReportProgressServiceClient.getClientATGSAsync(e.tcXMLFileName,
                            ccboDrCrSelection.Text, ddpFromDate.DateTime.Date
                            , ddpToDate.DateTime.Date, cboBasis.Text
                            , ccboSendOutput.DisplayText == "Email");

                    }
                    else
                    {
                        MessageHelper.Show("No Data Found", "No Data", ccboSendOutput);
                    }
                }
            }
            else if (ccboSendOutput.DisplayText == "Digital File" && DeCompressor.ErrorHandle(e.Error))
            {
                tbCntlMain.SelectedItem = tbItmPage;

                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    byte[] rslt = e.Result.ZipStream;
                    var rslt1 = MessageHelper.Show("Would you like to Download File ?", "File Download", MsgBoxBtnType.YESNO);
                    if (rslt1 == ErrorWindow.Result.Yes)
                    {
                        // The zip bytes already in the result are written to the file the user
                        // picks, and the file is opened after the confirmation message.
                        SaveFileDialog sfd = new SaveFileDialog();
                        
                        sfd.DefaultExt = "*.zip";
                        sfd.Filter = "All files (*.Zip)|*.Zip";
                        sfd.DefaultFileName = e.Result.ZipName;
                        sfd.FilterIndex = 1;
                        if (sfd.ShowDialog() == true)
                        {
                            System.IO.BinaryWriter binaryWriter = new System.IO.BinaryWriter(sfd.OpenFile());
                            binaryWriter.Write(rslt);
                            binaryWriter.Close();
                        
                            var rslt2 = MessageHelper.Show("File Saved Successfully", "File Saved", MsgBoxBtnType.Ok);
                            if (rslt2 == ErrorWindow.Result.Ok)
                                DeCompressor.UnZipFileOpen(sfd.FileName);
                        }
                    }
                }
            }
            else if (ccboSendOutput.DisplayText == "DOS Preview" || ccboSendOutput.DisplayText == "File" || ccboSendOutput.DisplayText == "Printer")
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    var PrintMode = e.UserState.Equals("File") ? 2 : e.UserState.Equals("Printer") ? 1 : 4;

                    if (e.UserState.Equals("DOS Preview"))
                    {
                        ErrorWindow.Result Resultobj = MessageHelper.Show("Do you want to open DOS Preview?", "Message Box", MsgBoxBtnType.YESNO);

                        if (Resultobj == ErrorWindow.Result.Yes)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, PrintMode);
                        }
                    }
                    else
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, PrintMode);
                }
            }
        }

        /// <summary>
        /// Runs once when the status panel reports the run finished. It detaches itself and the
        /// static progress handler, and for Email output records the send results through
        /// InsertEmailLog.
        /// </summary>
        private void DuplexExpStatus_PDFCompleted(object sender, EventArgs e)
        {
            IsLoading = false;
            DuplexExpStatus.PDFCompleted -= DuplexExpStatus_PDFCompleted;
            ServiceFactory.PdfGeneratedCountReceived -= _loReportProgressServiceClient_PdfGeneratedCountReceived;
            if (ccboSendOutput.Text == "Email") InsertEmailLog(_EmailLogStatus);
        }

        /// <summary>
        /// Completion for the Entire PDF request. After the message the user picks a file, and
        /// DownloadEngine streams the server file named in the result into it; the loading panel
        /// stays up until DownloadEngine_DownloadFileCompleted.
        /// </summary>
        private void _ReportProxy_getClientATGSEntirePDFCompleted(object sender, ReportDataProxy.getClientATGSEntirePDFCompletedEventArgs e)
        {
            IsLoading = false;
            _ReportProxy.getClientATGSEntirePDFCompleted -= _ReportProxy_getClientATGSEntirePDFCompleted;
            if (DeCompressor.ErrorHandle(e.Error) && e.Result != null)
            {
                ErrorWindow.Result loResult = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.OKCANCEL);
                try
                {
                    DownloadEngine loDownloadEngine = new DownloadEngine();
                    loDownloadEngine.DownloadFileCompleted += DownloadEngine_DownloadFileCompleted;
                    string saveFile = e.Result.ZipName;
                    SaveFileDialog dialog1 = new SaveFileDialog();
                    dialog1.DefaultFileName = saveFile;
                    bool? loResult1 = dialog1.ShowDialog();
                    if (loResult1 == true)
                    {
                        loDownloadEngine.fileStream = dialog1.OpenFile();
                        loDownloadEngine.fileDialog = dialog1;
                        loDownloadEngine.DownloadReportFile(saveFile, dialog1.FileName);
                        StartLoadingPanel("Downloading Files..");
                    }
                }
                catch (Exception loEx)
                {
                    MessageHelper.Show(loEx.Message, "Error");
                }
            }
        }
        private void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            IsLoading = false;
            var Result = MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.Ok);
            if (Result == ErrorWindow.Result.Ok)
                DeCompressor.UnZipFileOpen(DownloadFile);
        }
        /// <summary>
        /// Stops the status panel's animation timer and reports a service error if there was one.
        /// </summary>
        private void _loReportProgressServiceClient_getClientATGSCompleted(object sender, ReportProgressDuplexProxy.getClientATGSCompletedEventArgs e)
        {
            IsLoading = false;
            DuplexExpStatus.myFlipper.StopTimer();
            if (e.Error != null)
                MessageHelper.Show("Error in  getClientATGSCompleted :-" + e.Error.Message);
        }

        /// <summary>
        /// Completion for the cheque request. A service error is shown as is. Window Preview opens
        /// the cheque-deposit report with the raw mode string as its option parameter and a title
        /// chosen by mode. The DOS, File and Printer outputs take the print mode from the user
        /// state.
        /// </summary>
        private void _ReportProxy_getHighLowChequeDtlsCompleted(object sender, ReportDataProxy.getHighLowChequeDtlsCompletedEventArgs e)
        {
            _ReportProxy.getHighLowChequeDtlsCompleted -= _ReportProxy_getHighLowChequeDtlsCompleted;
            IsLoading = false;
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else
            {
                if (ccboSendOutput.DisplayText == "Window Preview")
                {
                    DeCompressor.UnZipFile(e.Result, ".xml");
                    var print = new HighChequeDep();
                    print.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                    print.Parameters["tcCompanyAddress1"].Value = CurrentCompany.address1;
                    print.Parameters["tcCompanyAddress2"].Value = CurrentCompany.address2;
                    print.Parameters["hdFromDate"].Value = dtpFromDate.DateTime;
                    print.Parameters["hdToDate"].Value = dtpToDate.DateTime;
                    print.Parameters["pcOptionType"].Value = OptionType;
                    print.Parameters["hdSkipPage"].Value = chkPageSkip.IsChecked == true;
                    print.Parameters["tcPickupLocation"].Value = CurrentCompany.BranchId;
                    print.Parameters["pcFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                    new ReportModel(print, this, OptionType == "ChequePrin533" ? " High Value Cheque Deposit" : "Low Value Cheque Deposits");
                }
                else if (ccboSendOutput.DisplayText == "DOS Preview" || ccboSendOutput.DisplayText == "File" || ccboSendOutput.DisplayText == "Printer")
                {
                    if (DeCompressor.ErrorHandle(e.Error))
                    {
                        var PrintMode = e.UserState.Equals("File") ? 2 : e.UserState.Equals("Printer") ? 1 : 4;
                        if (e.UserState.Equals("DOS Preview"))
                        {
                            ErrorWindow.Result Resultobj = MessageHelper.Show("Do you want to open DOS Preview?", "Message Box", MsgBoxBtnType.YESNO);
                            if (Resultobj == ErrorWindow.Result.Yes)
                            {
                                PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, PrintMode);
                            }
                        }
                        else
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, PrintMode);
                    }
                }
            }
        }

        /// <summary>
        /// Completion for the debit/credit note request. It first gives back the controls locked by
        /// DisableAll(true), and any service error is reported as "No Data Found". The preview maps
        /// the debit/credit choice to DEBITNOTE, CREDITNOTE or BOTH and prints the mail-body text
        /// as a special message. PDF and Email start the duplex job over the rows from container 1.
        /// </summary>
        private void _ReportProxy_getJournalVoucherCompleted(object sender, ReportDataProxy.getJournalVoucherCompletedEventArgs e)
        {
            _ReportProxy.getJournalVoucherCompleted -= _ReportProxy_getJournalVoucherCompleted;
            IsLoading = false;
            DisableAll(false);
            if (e.Error != null)
                MessageHelper.Show("No Data Found");
            else if (ccboSendOutput.DisplayText == "Window Preview")
            {

                DeCompressor.UnZipFile(e.Result, ".xml");
                var print = new DrCrNoteVoucher();
                print.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                print.Parameters["tcfinanceyear"].Value = CurrentCompany.FinancialYear;
                print.Parameters["tcCompanyAddress1"].Value = CurrentCompany.address1;
                print.Parameters["tcCompanyAddress2"].Value = CurrentCompany.address2;
                print.Parameters["pcOptionType"].Value = (ccboDrCrSelection.Text == "Debit Note" ? "DEBITNOTE" : (ccboDrCrSelection.Text == "Credit Note" ? "CREDITNOTE" : (ccboDrCrSelection.Text == "Both" ? "BOTH" : string.Empty)));
                print.Parameters["hdFromDate"].Value = dtpFromDate.DateTime;
                print.Parameters["hdToDate"].Value = dtpToDate.DateTime;
                print.Parameters["tcSpecialMessage"].Value = txtMailBody.Text;
                print.Parameters["pcFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                new ReportModel(print, this, OptionType == "MainReport495" ? "Debit Credit Note" : (OptionType == "VoucherPri490" ? "Cash / Bank Receipts Voucher" : (OptionType == "VoucherPri492" ? "Cash / Bank Payments Voucher" : "Journal Voucher")));
            }
            else if (ccboSendOutput.DisplayText == "PDF" || ccboSendOutput.DisplayText == "Email")
            {
                List<ListContainer> loList = null;
                if (DeCompressor.ErrorHandle(e.Error) && e.Result != null && DeCompressor.Execute<List<ListContainer>>(e.Result, out loList))
                {
                    _EmailLogStatus = DeCompressor.Execute<List<EmailLogGrid>>(loList[1].ListItem);

                    if (_EmailLogStatus != null && _EmailLogStatus.Count > 0)
                    {
                        DuplexExpStatus.IntializeGrid(_EmailLogStatus);
                        _loReportProgressServiceClient = ServiceFactory.CreateReportProgressServiceClient();
                        _loReportProgressServiceClient.getDrCrDupCompleted += _loReportProgressServiceClient_getDrCrDupCompleted;
                        _loReportProgressServiceClient.getDrCrDupAsync(e.tcXMLFileName,
                            ccboDrCrSelection.Text, dtpFromDate.DateTime
                            , dtpToDate.DateTime, ccboSendOutput.DisplayText == "Email");
                        ServiceFactory.PdfGeneratedCountReceived += _loReportProgressServiceClient_PdfGeneratedCountReceived;
                        DuplexExpStatus.PDFCompleted += (s1, e1) =>
                        {
                            ServiceFactory.PdfGeneratedCountReceived -= _loReportProgressServiceClient_PdfGeneratedCountReceived;
                        };
                        IsLoading = true;
                    }
                    else
                    {
                        MessageHelper.Show("No Data Found", "No Data", ccboSendOutput);
                    }
                }
            }
            else if (ccboSendOutput.DisplayText == "DOS Preview" || ccboSendOutput.DisplayText == "File" || ccboSendOutput.DisplayText == "Printer")
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    var PrintMode = e.UserState.Equals("File") ? 2 : e.UserState.Equals("Printer") ? 1 : 4;

                    if (e.UserState.Equals("DOS Preview"))
                    {
                        ErrorWindow.Result Resultobj = MessageHelper.Show("Do you want to open DOS Preview?", "Message Box", MsgBoxBtnType.YESNO);

                        if (Resultobj == ErrorWindow.Result.Yes)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, PrintMode);
                        }
                    }
                    else
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, PrintMode);
                }
            }
        }



        /// <summary>
        /// Completion of the duplex debit/credit run: detaches itself, clears the loading flag, and
        /// reports any error.
        /// </summary>
        private void _loReportProgressServiceClient_getDrCrDupCompleted(object sender, ReportProgressDuplexProxy.getDrCrDupCompletedEventArgs e)
        {
            _loReportProgressServiceClient.getDrCrDupCompleted -= _loReportProgressServiceClient_getDrCrDupCompleted;
            IsLoading = false;
            DeCompressor.ErrorHandle(e.Error);
        }

        /// <summary>
        /// Both search completions bind the rows from the first result container to the search
        /// window.
        /// </summary>
        private void mClient_getSttClientSearchCompleted(object sender, MainReportProxy.getSttClientSearchCompletedEventArgs e)
        {
            mClient.getSttClientSearchCompleted -= mClient_getSttClientSearchCompleted;
            List<ListContainer> loList = null;
            IsLoading = false;
            lo_UdsWnd.GridControl.ShowLoadingPanel = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out loList))
            {
                lo_UdsWnd.ItemsSource = DeCompressor.Execute<List<getClientlisttable>>(loList[0].ListItem, "");
            }
        }

        private void mClient_getCashBankClientCompleted(object sender, MainReportProxy.getCashBankClientCompletedEventArgs e)
        {
            mClient.getCashBankClientCompleted -= mClient_getCashBankClientCompleted;
            List<ListContainer> loList = null;
            IsLoading = false;
            lo_UdsWnd.GridControl.ShowLoadingPanel = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out loList))
            {
                lo_UdsWnd.ItemsSource = DeCompressor.Execute<List<getClientlisttable>>(loList[0].ListItem, "");
            }
        }

        private void ccboCbcode_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (ccboCbcode.SelectedIndex != -1)
            {
                clientNameFunc();
            }
        }

        /// <summary>
        /// Looks up the selected cash/bank code in loCnameType to show its account name, and writes
        /// the code back as the combo text.
        /// </summary>
        private void clientNameFunc()
        {
            getClientlisttable ccboselecteditem = (getClientlisttable)ccboCbcode.SelectedItem;
            getClientlisttable loClient = new getClientlisttable();
            if (loCnameType != null && loCnameType.Count > 0)
            {
                loClient = loCnameType.Where(x => x.OOWNCODE == ccboselecteditem.OOWNCODE).FirstOrDefault();
                ctxtCashbankname.Text = loClient.FIBSACCT;
                ccboCbcode.Text = loClient.OOWNCODE;
            }
        }

        List<getClientlisttable> _lstClients = null;
        private void AutoAlpSele()
        {
            GetData();
        }

        /// <summary>
        /// A "Search" request comes from getClientAgtsData: the list is cached in _lstClients and
        /// GetData continues the OK action. Any other request fills the search window.
        /// </summary>
        private void loQuanevo_getCashSegClientListCompleted(object sender, QueryDataProxy.getCashSegClientListCompletedEventArgs e)
        {
            loQuanevo.getCashSegClientListCompleted -= loQuanevo_getCashSegClientListCompleted;
            List<getClientlisttable> list = new List<getClientlisttable>();
            IsLoading = false;

            lo_UdsWnd.GridControl.ShowLoadingPanel = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<getClientlisttable>>(e.Result, out list, false))
            {
                if (Convert.ToString(e.UserState) == "Search")
                {
                    _lstClients = list;
                    GetData();
                }
                else
                    lo_UdsWnd.ItemsSource = list;
            }
        }

        /// <summary>
        /// Hides and closes the search window.
        /// </summary>
        private void lo_UdsWnd_Closed(object sender, EventArgs e)
        {
            lo_UdsWnd.Hide();
            lo_UdsWnd.Close();
        }
        #endregion

        #region Title + Dispose

        /// <summary>
        /// Maps the mode to the window title. VoucherPri494Zoom and any unknown mode fall to
        /// "Journal Voucher Printout".
        /// </summary>
        public string GetTitle()
        {
            string lcTitle = string.Empty;
            if (OptionType == "MainReport495")
                lcTitle = "Debit Credit Note Printout";
            else if (OptionType == "VoucherPri490" || OptionType == "VoucherPri490Zoom")
                lcTitle = "Cash / Bank Receipts Voucher Printout";
            else if (OptionType == "VoucherPri492" || OptionType == "VoucherPri492Zoom")
                lcTitle = "Cash / Bank Payments Voucher Printout";
            else if (OptionType == "SEBIInspec2675")
                lcTitle = "Client Wise AGTS Report";
            else if (OptionType == "ChequePrin533")
                lcTitle = "High Value Cheque Deposit";
            else if (OptionType == "ChequePrin535")
                lcTitle = "Low Value Cheque Deposits";
            else if (OptionType == "PersonalAd2737")
                lcTitle = "Client NBFC Statement";
            else
                lcTitle = "Journal Voucher Printout";
            return lcTitle;
        }

        public Control DefaultFocusableControl
        {
            get { return ccboSendOutput; }
        }

        /// <summary>
        /// Aborts the three proxies that may still have requests in flight and detaches every
        /// completion handler this control added. It then removes the control's event hookups and
        /// nulls its fields and child controls. After this the instance must not be used again;
        /// handlers that still fire would find null controls.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.getDebitCreditNoteDetailsCompleted -= mClient_getDebitCreditNoteDetailsCompleted;
                mClient.getSttClientSearchCompleted -= mClient_getSttClientSearchCompleted;
                mClient.getCashBankClientCompleted -= mClient_getCashBankClientCompleted;
                mClient = null;
            }
            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                _AddonProxy.GetFirmMasterCompleted -= _AddonProxy_GetFirmMasterCompleted;
                _AddonProxy = null;
            }
            if (_ReportProxy != null)
            {
                _ReportProxy.Abort();
                _ReportProxy.getJournalVoucherCompleted -= _ReportProxy_getJournalVoucherCompleted;
                _ReportProxy.getVoucherdetailsCompleted -= _ReportProxy_getVoucherdetailsCompleted;
                _ReportProxy.getDosJournalVoucherCompleted -= _ReportProxy_getDosJournalVoucherCompleted;
                _ReportProxy.getDosJournalVoucherDetailsCompleted -= _ReportProxy_getVoucherdetailsCompleted;
                _ReportProxy.getClientAGTSReportCompleted -= _ReportProxy_getClientAGTSReportCompleted;
                _ReportProxy.getHighLowChequeDtlsCompleted -= _ReportProxy_getHighLowChequeDtlsCompleted;
                _ReportProxy.getNBFCLedgerStockCompleted -= _ReportProxy_getNBFCLedgerStockCompleted;
                _ReportProxy = null;
            }
            if (_loReportProgressServiceClient != null)
            {
                _loReportProgressServiceClient.getDrCrDupCompleted -= _loReportProgressServiceClient_getDrCrDupCompleted;
                _loReportProgressServiceClient.getClientATGSCompleted -= _loReportProgressServiceClient_getClientATGSCompleted;
                _loReportProgressServiceClient = null;
            }
            if (loQuanevo != null)
            {
                loQuanevo.getCashSegClientListCompleted -= loQuanevo_getCashSegClientListCompleted;
                loQuanevo = null;
            }
            if (objUploader != null)
            {
                objUploader.UploadError -= objUploader_UploadError;
                objUploader.FileUploadCompleted -= objUploader_FileUploadCompletedForInsertMail;
                objUploader = null;
            }
            ccboSendOutput.KeyDown -= ccboSendOutput_KeyDown;
            ccboSendOutput.PopupOpened -= ccboSendOutput_PopupOpened;
            ccboSendOutput.SelectedIndexChanged -= ccboSendOutput_SelectedIndexChanged;
            ccboSendOutput = null;
            ctxtFileName.LostFocus -= ctxtFileName_LostFocus;
            ctxtFileName = null;
            ccboDrCrSelection.KeyDown -= ccboOutputFormat_KeyDown;
            ccboDrCrSelection = null;
            chkEntireAc.Checked -= chkEntireAc_Checked;
            chkEntireAc.Unchecked -= chkEntireAc_Unchecked;
            chkAlphSlctn.Checked -= chkAlphSlctn_Checked;
            chkAlphSlctn.Unchecked -= chkAlphSlctn_Unchecked;
            chkAlphSlctn.KeyDown -= chkAlphSlctn_KeyDown;
            Loaded -= FloatingWindow_Loaded;
            chkRangeUDS.SelectedIndexChangedHandler -= chkRangeUDS_SelectedIndexChangedHandler;
            lo_UdsWnd.Closed -= lo_UdsWnd_Closed;
            lo_UdsWnd.SearchDone -= lo_UdsWnd_SearchDone;
            _StrClientcodes = null;
            _IsPageLoaded = false;
            tcStartVouchernumber = null;
            tcEndvouchernumber = null;
            lblDrCrSelection = null;
            lblEntireVoucherNo = null;
            lblPageLength = null;
            lblProductCategory = null;
            lblProductSelection = null;
            cbcProduct = null;
            ccboPageLength.DataContext = null;
            ccboPageLength = null;
            chkAlphSlctn = null;
            chkEntireAc = null;
            chkEntireVoucherNo = null;
            chkPageSkip = null;
            chkProductSelection = null;
            chkRangeUDS = null;
            dtpFromDate = null;
            dtpToDate = null;
            grDrCrSelection = null;
            grPageLength = null;
            grProductCategory = null;
            grProductSelection = null;
            grVoucherFromTo = null;
            grVoucherSelection = null;
            lcPreviousUDS = null;
            lcRangeUDS = null;
            lcUDSstring = null;
            lEntireAccounts = false;
            lFileName = false;
            lFromName = false;
            listClients = null;
            lNoOfCopies = false;
            lo_UdsWnd = null;
            lPageSkip = false;
            lSendOuputTo = false;
            lstSlctOutput = null;
            lToName = false;
            lUdsSelection = false;
            lxFromDate = null;
            lxToDate = null;
            lytAlphSlctn = null;
            lytEntireAc = null;
            lytFileName = null;
            lytFrom = null;
            lytFromName = null;
            lytGrpMain = null;
            lytGrpTop = null;
            lytRangeUDS = null;
            lytRepSlctn = null;
            lytTo = null;
            lytToName = null;
            lytUdsRange = null;
            lytVoucherNoFrom = null;
            lytVoucherNoTo = null;
            navCrud = null;
            ntxtNoOfCopies = null;
            OptionType = null;
            prgrBarPrint = null;
            tbCntlMain = null;
            tbItmPage = null;
            tcMainstring = null;
            tcSubString = null;
            txtFrom = null;
            txtFromName = null;
            txtTo = null;
            txtToName = null;
            txtUdsSelection = null;
            txtVoucherNoFrom = null;
            txtVoucherNoTo = null;
            btnFromName = null;
            btnToName = null;
            btnUDS = null;
            ddpFromDate = null;
            ddpToDate = null;
            DuplexExpStatus = null;
            lblAlternateColour = null;
            lblDateFrom = null;
            lblPageSkip = null;
            lytAGTSData = null;
            lytVoucherDate = null;
            tbExportStatus = null;
            chkAlternateColour = null;
            cbcSecFirm = null;
            cbcNBFCFirm = null;
            _CurrCRUDControl = null;
            LayoutRoot = null;
            DataContext = null;
            Content = null;
            dxReport = null;
            dwnldEng = null;
            _EmailLogStatus = null;
        }

        #endregion

        /// <summary>
        /// One entry of the filter combo; FilterData is the text shown and compared.
        /// </summary>
        public class FilterCrit
        {
            public string FilterData { get; set; }
        }
    }
}
