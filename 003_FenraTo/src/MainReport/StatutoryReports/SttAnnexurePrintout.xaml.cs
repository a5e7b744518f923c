/*
 * Shows a statutory report selection screen whose visible filters depend on the option string
 * given to the constructor, and loads its lookup lists from services asynchronously. For
 * "BrokerageD2664" the settlement range becomes an invoice-number range and FillViewData requests
 * the branch, zone, region and state lists, which the completion handler binds to the combos
 * before wiring the zone and region change handlers. For "ConsentNot1261" it also asks for firm
 * behaviour to read a global product charge value. WinClose turns the current selections into one
 * tilde-separated string.
 */
namespace FenraTo.MainReport.StatutoryReports
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Linq;
    using System.Windows;
    using AppControls;
    using DayToDayProxy;
    using DevExpress.Xpf.Editors;
    using Model;
    using FenraTo.AddonProxy;
    using FenraTo.CustomControl;
    using FenraTo.DayToDayProxy;
    using FenraTo.MainReportProxy;
    using FenraTo.QueryDataProxy;
    using FenraTo.ReportDataProxy;
    using FenraTo.ReportProgressDuplexProxy;
    using tblld = Model.tblld;
    public partial class STTAnnexurePrintOut : BaseControl, IBaseControl
    {
        private List<Booktype> _BookType;
        private List<getExchangemaster> loExchange;
        private bool CheckPDFStaus;
        private ErrorWindow.Result lcMsgType;
        #region "Constructor BrokerageD2664"
        /// <summary>
        /// Wires the UDS range and search-window events, binds shortcuts and buttons, then shows or
        /// hides filter groups by OptionType. Only "BrokerageD2664" loads data through
        /// FillViewData; every other option, including both consent options, goes through
        /// FillInitialData.
        /// </summary>
        public STTAnnexurePrintOut(string pOptionType)
        {
            InitializeComponent();
            this.OptionType = pOptionType;
            chkRangeUDS.SelectedIndexChangedHandler += new CheckboxRangeUDS.RangeUDSChangedEventHandler(chkRangeUDS_SelectedIndexChangedHandler);
            lo_UdsWnd.Closed += new EventHandler(lo_UdsWnd_Closed);
            lo_UdsWnd.SearchDone += new LDSearchWindow.WorkDoneEventHandler(lo_UdsWnd_SearchDone);
            _CurrActionControl = navCrud;
            ShortCutBind();
            ButtonFuncCall();
            // The brokerage option hides segment, exchange and book type filters and shows
            // zone/region/branch, state, file name, original and type, so the screen selects by
            // invoice number instead of settlement.
            if (OptionType == "BrokerageD2664")
            {
                grSegment.Visibility = System.Windows.Visibility.Collapsed;
                grEntireExchange.Visibility = System.Windows.Visibility.Collapsed;
                grExchange.Visibility = System.Windows.Visibility.Collapsed;
                grEntireBookType.Visibility = System.Windows.Visibility.Collapsed;
                grBookType.Visibility = System.Windows.Visibility.Collapsed;
                lytZnRgBr.Visibility = System.Windows.Visibility.Visible;
                lyState.Visibility = System.Windows.Visibility.Visible;
                lyFileNm.Visibility = System.Windows.Visibility.Visible;
                lytOriginal.Visibility = System.Windows.Visibility.Visible;
                lyType.Visibility = System.Windows.Visibility.Visible;
                lxFromSettlement.Label = "From Invoice No.";
                lxToSettlement.Label = "To Invoice No.";
                // Invoice numbers take up to 16 digits; 9999999999999999 is sixteen nines and
                // still fits in a long, which WinClose needs when it converts these texts with
                // Convert.ToInt64.
                spnSettlement.MaxLength = spnSettleTo.MaxLength= 16;
                spnSettlement.MaxValue = spnSettleTo.MaxValue = 9999999999999999;
                spnSettlement.Mask = spnSettleTo.Mask = "################";
                // Starting the upper bound at the maximum makes the default range cover every
                // invoice number.
                spnSettleTo.Text = "9999999999999999";

                loNamingConvention.Add(new GetNamingConvention { NAMINGCONVENTION = "Ft" });
                loNamingConvention.Add(new GetNamingConvention { NAMINGCONVENTION = "NseIt" });
                loNamingConvention.Add(new GetNamingConvention { NAMINGCONVENTION = "Others" });
                ccboNamingConvention.ValueMember = "NAMINGCONVENTION";
                ccboNamingConvention.DisplayMember = "NAMINGCONVENTION";
                ccboNamingConvention.ItemsSource = loNamingConvention;
                // Index 0 selects "Ft", the first of the three fixed naming conventions added
                // above.
                ccboNamingConvention.SelectedIndex = 0;

                loInvoiceType.Add(new GetInvoiceType { TYPE = "Debit Note" });
                loInvoiceType.Add(new GetInvoiceType { TYPE = "Credit Note" });
                loInvoiceType.Add(new GetInvoiceType { TYPE = "Tax Invoice" });
                ccboInvoiceType.ValueMember = "TYPE";
                ccboInvoiceType.DisplayMember = "TYPE";
                ccboInvoiceType.ItemsSource = loInvoiceType;
                // Index 0 selects "Debit Note" as the default invoice type.
                ccboInvoiceType.SelectedIndex = 0;
            }
            else if (OptionType== "ConsentNot1245" || OptionType== "ConsentNot1261")
            {
                grEntireBookType.Visibility = System.Windows.Visibility.Collapsed;
                grBookType.Visibility = System.Windows.Visibility.Collapsed;
                grSettlement.Visibility = System.Windows.Visibility.Collapsed;
                ccboSegment.IsEnabled = true;

                // Beyond the shared consent settings, 1261 also hides segment, exchange and
                // settlement, shows operation type, selection criteria and F&O dates, and relabels
                // the main date range as the cash range.
                if (OptionType== "ConsentNot1261")
                {
                    navCrud.ShowWhatsApp = true;
                    grSegment.Visibility = grEntireExchange.Visibility = System.Windows.Visibility.Collapsed;
                    grExchange.Visibility = System.Windows.Visibility.Collapsed;
                    grEntireBookType.Visibility = System.Windows.Visibility.Collapsed;
                    grBookType.Visibility = System.Windows.Visibility.Collapsed;
                    grSettlement.Visibility = System.Windows.Visibility.Collapsed;
                    lytOperationType.Visibility = System.Windows.Visibility.Visible;
                    lytSelectionCrt.Visibility = lyFoDate.Visibility = System.Windows.Visibility.Visible;
                    lxFromDate.Label = "Cash From Date";
                    lxToDate.Label = "Cash To Date";

                    // Two fixed criteria; no SelectedIndex is set here, so the combo starts with
                    // nothing selected.
                    SelCri = new List<GetMarRiskMonitor>();
                    SelCri.Add(new GetMarRiskMonitor { Criteria = "Ignore E-Confirmation" });
                    SelCri.Add(new GetMarRiskMonitor { Criteria = "Only E-Confirmation Client" });
                    cboSelectionCriteria.DisplayMember = "Criteria";
                    cboSelectionCriteria.ValueMember = "Criteria";
                    cboSelectionCriteria.ItemsSource = SelCri;

                    // The reply arrives later in loWebSrv_GetfirmBehaviourCompleted; until then
                    // lnGlobalproductcharge keeps its initial 0.
                    this.loWebSrv = ServiceFactory.CreateDayToDayClient();
                    loWebSrv.GetfirmBehaviourCompleted += new EventHandler<GetfirmBehaviourCompletedEventArgs>(loWebSrv_GetfirmBehaviourCompleted);
                    loWebSrv.GetfirmBehaviourAsync();
                }
            }
            if (OptionType == "BrokerageD2664")
                FillViewData();
            else
                FillInitialData();
        }
        #endregion

        #region "Constructor"
        /// <summary>
        /// Only builds the visual tree: OptionType stays empty, no event handlers are wired and no
        /// data is requested.
        /// </summary>
        public STTAnnexurePrintOut()
        {
            this.InitializeComponent();
        }
        #endregion

        #region "Declaration"
        protected internal List<getClientlisttable> listClients = null;
        public string OptionType = string.Empty;
        private List<EmailLogGrid> mlist
        {
            get;
            set;
        }
        private bool _IsPageLoaded = false;
        #endregion

        #region "Variables"
        private MainReportsServiceClient _MainReport = null;
        private MyServiceClient _ReportProxy = null;
        private QuanevoDataServiceClient mClient = null;
        private DayToDayServiceClient loWebSrv = null;
        private AddonServiceClient mOptionHistory = null;
       
        private string lcPreviousUDS = string.Empty;
        private string DigDownLocation = "d:\\ldoutput\\";
        private string tcMainstring = String.Empty, tcSubString = String.Empty, lcUDSstring = String.Empty;
        private bool WhatsAppCall = false;
        List<GetNamingConvention> loNamingConvention = new List<GetNamingConvention>();
        List<GetInvoiceType> loInvoiceType = new List<GetInvoiceType>();
        private List<StateSC> _StateSC = new List<StateSC>();
        private List<GetRegionMaster> _Regioncode = new List<GetRegionMaster>();
        private List<GetBranchMaster> _Branchcode = new List<GetBranchMaster>();
        private List<GetZonalMaster> _ZoneMaster = new List<GetZonalMaster>();
        private int nchkBranch = 0;
        private int nchkEntRegion = 1;
        private int nchkEntZon = 1;
        /// <summary>
        /// Copied from the first firm behaviour record; stays 0 if the request fails or returns no
        /// rows.
        /// </summary>
        private int lnGlobalproductcharge = 0;

        private bool lSendOuputTo = false;
        private bool lFileName = false;
        private bool lNoOfCopies = false;
        private bool lPageSkip = false;
        private bool lEntireAccounts = false;
        private bool lAlphabeticalSelection = false;
        private bool lAccountFrom = false;
        private bool lAccountTo = false;
        private bool lUds = false;
        private string lcRangeUDS = string.Empty;

        private bool lFromName = false;
        private bool lToName = false;
        private bool lUdsSelection = false;
        private List<GetMarRiskMonitor> SelCri = null;

        /// <summary>
        /// Output destinations filled by FillViewData; each call appends six more entries, and the
        /// constructor calls it only once.
        /// </summary>
        private List<tblld> lstSlctOutput = new List<tblld>();
        List<GetSegmentType> loSegmentType = new List<GetSegmentType>();
        AppControls.LDSearchWindow lo_UdsWnd = new AppControls.LDSearchWindow();

        private ReportProgressServiceClient _ReportProgressDuplexProxy = null;
        private MainReportsServiceClient _proxymain = null;
        int Form10DBPDFCount = 0;
        List<PDFStatus> pdfStatuslist = new List<PDFStatus>(); 
        #endregion

        #region "Close"
        /// <summary>
        /// Packs the selections into fourteen tilde-separated fields: entire-exchange flag,
        /// exchange (empty when entire is checked), entire-book-type flag, book type, from and to
        /// numbers, from and to dates, then 0 and five single spaces. For example, with entire
        /// exchange checked and range 1 to 9999999999999999 the string starts "1~~" and carries
        /// "~1~9999999999999999~".
        /// </summary>
        public string WinClose()
        {
            int tnEntireExc = (this.chkEntireExchange.IsChecked == true) ? 1 : 0;
            string  tcExchg = (tnEntireExc == 1) ? "" : this.ccboExchange.Text;
            int tnEntireBT = (this.chkEntireBookType.IsChecked == true) ? 1 : 0;
            string tcBkType = this.cbcBookType.Text;
            // Convert.ToInt64 throws a FormatException if either spin box text is empty or not a
            // whole number, and an OverflowException if it is beyond the long range.
            long nFrmStlNo = Convert.ToInt64(spnSettlement.Text);
            long nToStlNo = Convert.ToInt64(spnSettleTo.Text);
           
            return (tnEntireExc + "~" + tcExchg + "~" + tnEntireBT + "~" + tcBkType + "~" + nFrmStlNo + "~" + nToStlNo + "~" + Helper.year4Dig(this.dtpFromDate.DisplayText)
                + "~" + Helper.year4Dig(this.dtpToDate.DisplayText) + "~" + 0 + "~" + " " + "~" + " " + "~" + " " + "~" + " " + "~" + " ");
        } 
        #endregion

        /// <summary>
        /// Sets file name and output choices, fills all four date pickers from the company year,
        /// then starts the lookup request; the combos are populated later by
        /// mClient_getJournalRegisterCompleted.
        /// </summary>
        private void FillViewData()
        {
            ctxtFileName.Text = "INVOICE";
            lstSlctOutput.Add(new tblld { Str1 = "Printer" });
            lstSlctOutput.Add(new tblld { Str1 = "File" });
            lstSlctOutput.Add(new tblld { Str1 = "DOS Preview" });
            lstSlctOutput.Add(new tblld { Str1 = "Window Preview" });
            lstSlctOutput.Add(new tblld { Str1 = "PDF" });
            lstSlctOutput.Add(new tblld { Str1 = "Digital" });

            ccboSendOutput.ItemsSource = lstSlctOutput;
            // Index 3 is "Window Preview" in the six-item list built above.
            ccboSendOutput.SelectedIndex = 3;
            ccboSendOutput.DisplayMember = "Str1";
            ccboSendOutput.ValueMember = "Str1";
            // CurrentCompany dates must be exactly dd/MM/yyyy, since ParseExact throws a
            // FormatException on any other form.
            dtpFromDate.DateTime= DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            dtpToDate.DateTime = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            dtpFOFromDate.DateTime = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            dtpFOToDate.DateTime = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            IsReadOnlyControls(true, "Printing");
            _MainReport = ServiceFactory.CreateMainReportsClient();
            _MainReport.getJournalRegisterCompleted += new EventHandler<getJournalRegisterCompletedEventArgs>(mClient_getJournalRegisterCompleted);
            _MainReport.getJournalRegisterAsync("");
            // Stays true until the completion handler clears it.
            this.IsLoading = true;
        }

        #region "loWebSrv_GetfirmBehaviourCompleted"
        private void loWebSrv_GetfirmBehaviourCompleted(object sender, GetfirmBehaviourCompletedEventArgs e)
        {
            // Detaching first means the shared client never runs this handler twice for a later
            // call.
            loWebSrv.GetfirmBehaviourCompleted -= new EventHandler<GetfirmBehaviourCompletedEventArgs>(loWebSrv_GetfirmBehaviourCompleted);
            List<FirmBehaviour> loVE = null;
            // The charge is read only when ErrorHandle and Execute both return true.
            if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, out loVE))
            {
                if (loVE != null && loVE.Count > 0)
                    lnGlobalproductcharge = loVE[0].nGlobalproductcharge;
            }
        }
        #endregion

        #region "GetCombodata"
        /// <summary>
        /// Receives one list of containers and reads them by position: 0 branches, 3 zones, 4
        /// regions, 6 states.
        /// </summary>
        private void mClient_getJournalRegisterCompleted(object sender, getJournalRegisterCompletedEventArgs e)
        {
            // Detaches itself so repeated requests on the same client do not stack handlers.
            _MainReport.getJournalRegisterCompleted -= new EventHandler<getJournalRegisterCompletedEventArgs>(mClient_getJournalRegisterCompleted);
            // Cleared before the result is checked, so the loading state also ends when the call
            // fails.
            this.IsLoading = false;

            List<ListContainer> ListCont = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, out ListCont))
            {
                this._Branchcode = DeCompressor.Execute<List<GetBranchMaster>>(ListCont[0].ListItem);
                this._ZoneMaster = DeCompressor.Execute<List<GetZonalMaster>>(ListCont[3].ListItem);
                this._Regioncode = DeCompressor.Execute<List<GetRegionMaster>>(ListCont[4].ListItem);
                this._StateSC = DeCompressor.Execute<List<StateSC>>(ListCont[6].ListItem);
                this.ccboBranch.ItemsSource = this._Branchcode;
                // Needs at least one branch, because BRANCHCODE is read straight from the first
                // entry; SelectAllItems then checks every branch.
                this.ccboBranch.Text = this._Branchcode.FirstOrDefault().BRANCHCODE;
                this.ccboBranch.SelectAllItems();

                this.ccboExchange.SelectedIndex = 0;

                this.ccboZone.ItemsSource = this._ZoneMaster;
                this.ccboZone.SelectAllItems();
                // Attached only after the zones are bound and all selected, so that setup step
                // does not reach the cascade handler.
                this.ccboZone.SelectedIndexChanged +=new RoutedEventHandler(ccboZone_SelectedIndexChanged);
                this.lcRegion.ItemsSource = this._Regioncode;
                // Like the branch list, this needs at least one region, since CROCODE is read from
                // the first entry.
                this.lcRegion.Text = this._Regioncode.FirstOrDefault().CROCODE;
                this.lcRegion.SelectAllItems();
                // Only the last region entry gets this PropertyChanged subscription, so only its
                // changes reach _Regioncode_PropertyChanged.
                this._Regioncode.Last().PropertyChanged += new PropertyChangedEventHandler(_Regioncode_PropertyChanged);

                this.cboState.ItemsSource = this._StateSC;
                this.cboState.DisplayMember = "cstate";
                this.cboState.ValueMember = "cstate";
                // Index 0 preselects the first state in the returned list.
                this.cboState.SelectedIndex = 0;
            }

        }

        /// <summary>
        /// Hands the zone, region and branch combos with their lists to
        /// DataSelection.cbcZoneSelectedValue whenever the zone selection changes.
        /// </summary>
        private void ccboZone_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            DataSelection.cbcZoneSelectedValue(ccboZone, lcRegion, _Regioncode, _Branchcode, ccboBranch, _ZoneMaster);
        }

        private void _Regioncode_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            // Finds the region whose CROCODE matches the sender and copies the sender's NSelect
            // onto it; SingleOrDefault throws an InvalidOperationException if two regions share a
            // code, and a code with no match leaves indexOld null.
            var indexOld = this._Regioncode.SingleOrDefault(itr => itr.CROCODE ==((GetRegionMaster)sender).CROCODE);
            indexOld.NSelect = ((GetRegionMaster)sender).NSelect;
        }
        #endregion
    }
}
