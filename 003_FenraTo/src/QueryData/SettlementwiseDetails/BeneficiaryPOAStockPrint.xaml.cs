/*
 * Collects the filters for a beneficiary POA stock report, sends them to the data service, and can
 * show the result as an on-screen report. The constructor starts asynchronous loads of exchanges,
 * products, DP records and companies. The company callback creates the BeneficiaryPOAStockEntity,
 * binds it as LayoutRoot.DataContext and is the only place that enables OK. OkClick validates the
 * form and copies control state into that entity. It appends SQL filter fragments to its
 * PerPOAString, POAString and DematString, then calls getBeneficiaryPOADosFileAsync. That call's
 * completion closes the window and, for Window Preview only, unzips the XML and opens a
 * BeneficiaryPOAStocksReport. The popup's IsLoading flag is set and cleared along this path.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using TalteTra;
using Model;
using DevExpress.Xpf.Editors;
using DevExpress.XtraReports.UI;
using System.Diagnostics;
using AppControls;
using FenraTo.QueryDataProxy;
using FenraTo.MasterProxy;
using FenraTo.Web.Reports;

namespace FenraTo.QueryData.SettlementwiseDetails
{
    /// <summary>
    /// Interaction logic for BeneficiaryPOAStockPrint.xaml
    /// </summary>
    public partial class BeneficiaryPOAStockPrint : BaseDXWindow, IDisposable
    {

        #region Global Variable
        /// <summary>
        /// Check boxes captured from their Loaded events rather than used directly, so each stays
        /// null until its control has loaded; the methods that touch them check for null first.
        /// </summary>
        CheckEdit chkAlphabeticalSelect = null;
        CheckEdit chkRange = null;
        CheckEdit chkUDS = null;
        CheckEdit chkEntireAccounts = null;
        #endregion

        #region Declaration
        /// <summary>
        /// One search window serves both the Range and UDS pickers. It is created once in the
        /// constructor, hidden rather than closed after each pick, and its columns are rebuilt
        /// before each display.
        /// </summary>
        private LDSearchWindow frmSearch = null;
        private SearchBox grdColumnGenerate = null;
        /// <summary>
        /// Set by Showsearch: true when the From button opened the search, false for To.
        /// frmSearch_SearchDone reads it to decide which end of the range a picked row fills.
        /// </summary>
        private bool IsRangeFromSelected { get; set; }

        /// <summary>
        /// Lookup lists filled by the service callbacks; _listAllCompanies is also used to reselect
        /// the current company whenever the Entire Companies box changes.
        /// </summary>
        private List<BenMaster> _listBenMaster = null;
        private List<ExchangeMaster> _listExchange = null;
        private List<ProductMaster> _listProductMaster = null;
        private List<getClientlisttable> listClient = null;
        private List<AllCompanies> _listAllCompanies = null;
        /// <summary>
        /// The same instance is set as LayoutRoot.DataContext in AddDefaultValues; OkClick and the
        /// report callback read it back through DataContext.
        /// </summary>
        private BeneficiaryPOAStockEntity objBeneficiaryPOAStockEntity = null;
        IList<getClientlisttable> loSelectedList = null;
        private MasterServiceClient objMaster = null;
        /// <summary>
        /// Replaced by a new client in OkClick (non-preview path) and in
        /// frmSearch_RadioButtonChecked, so Dispose aborts and detaches whichever instance is held
        /// at that moment.
        /// </summary>
        private QuanevoDataServiceClient objQuanevo = null;
        private BenefetPOAStocksPopup _BenefetPOAStocksPopup = null;

        /// <summary>
        /// Pipe-separated column specifications passed to SearchBox.Generate; GridColumnGenerator
        /// resets and refills them for each search.
        /// </summary>
        string lcFieldHeader = string.Empty;
        string lcFieldName = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        /// <summary>
        /// 1 means all products, 0 means only the selected ones; set by the product check box
        /// handlers and passed to the service together with tcProductcode.
        /// </summary>
        int tnEntireproduct = 1;
        /// <summary>
        /// Comma-separated product codes; OkClick clears and rebuilds it from the selected products
        /// before each service call.
        /// </summary>
        String tcProductcode = string.Empty;
        string _FinalString = string.Empty;
        string strError = string.Empty;
        string SelectedText = string.Empty;
        string lcFilter = string.Empty;
        string gcFileName = string.Empty;
        #endregion

        #region Constructor
        /// <summary>
        /// The popup must be stored before FillComboBox runs, because FillComboBox sets the popup's
        /// IsLoading flag.
        /// </summary>
        public BeneficiaryPOAStockPrint(BenefetPOAStocksPopup objBenefetPOAStocksPopup)
        {
            InitializeComponent();
            _CurrActionControl = navCrud;

            _BenefetPOAStocksPopup = objBenefetPOAStocksPopup;
            // OK runs OkClick and always returns true; the outcome is handled inside OkClick by
            // disabling or re-enabling the button.
            navCrud.OkFunc = () => { OkClick(); return true; };
            // OK stays disabled until the company list arrives and AddDefaultValues enables it, so
            // the entity bound to the form exists before OkClick can read it.
            navCrud.EnableButton(ButtonType.OK, false);

            FillComboBox();
            frmSearch = new LDSearchWindow();
            frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            cboSendOutputto.Focus();
        }
        #endregion

        #region Methods
        /// <summary>
        /// Merges comma-separated codes into an existing list. Each non-blank item of _NewString is
        /// appended only if its trimmed value is not already in _OldString. Example: old "A1,B2",
        /// new "B2,C3," gives "A1,B2,C3"; B2 is skipped and the trailing empty item is ignored.
        /// Items are compared only with the old string, so a code repeated inside _NewString is
        /// added each time. The result is also kept in _FinalString.
        /// </summary>
        private string FormatUDSFiled(string _OldString, string _NewString)
        {
            _FinalString = _OldString;
            string[] ArrayNewString = _NewString.Split(',');

            foreach (string item in ArrayNewString)
            {
                // Appended items keep their original spacing; only the comparison is trimmed.
                if (item.Trim() != string.Empty)
                    if (!_OldString.Split(',').Any(p => p.Trim() == item.Trim()))
                        _FinalString += string.Format(",{0}", item);
            }

            // When the old string was empty, the first append leaves a leading comma, e.g. ",C3";
            // this removes exactly one leading comma to give "C3".
            if (_FinalString.Length > 0)
                if (_FinalString.Substring(0, 1).Contains(","))
                    _FinalString = _FinalString.Substring(1, _FinalString.Length - 1);

            return _FinalString;
        }

        /// <summary>
        /// Called only from the company-list callback. It builds a fresh entity seeded from the
        /// popup's stored settings and date editors, with fixed defaults: OrderData 1, "Code Wise"
        /// ordering, output to "File". Binding it as DataContext means later edits on the form
        /// write into this entity.
        /// </summary>
        private void AddDefaultValues()
        {
            cboSendOutputto.ItemsSource = new ReportOutputTypeList();
            cboAscendingdata.ItemsSource = new OrderBeneficiaryList();
            LayoutRoot.DataContext = objBeneficiaryPOAStockEntity = new BeneficiaryPOAStockEntity()
            {
                EntireExchange = _BenefetPOAStocksPopup.objBeneficiaryPOAStock.EntireExchange,
                EntireDP = _BenefetPOAStocksPopup.objBeneficiaryPOAStock.EntireDP,
                EntireDate = _BenefetPOAStocksPopup.objBeneficiaryPOAStock.EntireDate,
                ProductSelected = _BenefetPOAStocksPopup.objBeneficiaryPOAStock.ProductSelected,
                ProductCode = "",
                OrderData = 1,
                IlliquidCriteria = 0,
                EntireCompanies = _BenefetPOAStocksPopup.objBeneficiaryPOAStock.EntireCompanies,
                EntireClients = _BenefetPOAStocksPopup.objBeneficiaryPOAStock.EntireClients,
                StartDate = _BenefetPOAStocksPopup.dtstart.DateTime,
                EndDate = _BenefetPOAStocksPopup.dtEnd.DateTime,
                POADate = _BenefetPOAStocksPopup.dtPOA.DateTime,
                MarketRateDate = _BenefetPOAStocksPopup.dtMArketRate.DateTime,
                IlliquidDate = _BenefetPOAStocksPopup.dtIlliquid.DateTime,
                OrderBy = "Code Wise",
                SendOptionTo = "File",
                StartCode = string.Empty,
                EndCode = string.Empty,
                CompanySelected = string.Empty,
            };

            // Checking these boxes can fire their Checked handlers, which reset the
            // account-selection controls to the Entire Accounts state. chkEntireAccounts is used
            // here without its own null check.
            if (chkAlphabeticalSelect != null)
                chkEntireAccounts.IsChecked = chkAlphabeticalSelect.IsChecked = chkRange.IsChecked = true;
            dtIlliquid.IsEnabled = false;

            // This is the only line that enables OK after the constructor disables it; if the
            // company load fails, OK stays disabled.
            navCrud.EnableButton(ButtonType.OK, true);

            // Replaces the first-item selection made in the callback with the company whose
            // Firmnumber matches the current company; with no match the first company stays
            // selected.
            if (_listAllCompanies != null)
                if (_listAllCompanies.Count > 0)
                {
                    List<AllCompanies> _List = _listAllCompanies.Where(p => p.Firmnumber.Equals(CurrentCompany.Firmnumber)).ToList();
                    if (_List.Count > 0)
                        cboCompanies.SelectedItem = _List[0];
                }
            cboSendOutputto.Focus();
        }

        /// <summary>
        /// Called from the chkRange and chkUDS Loaded handlers. It acts only once all three check
        /// boxes have been captured, so whichever of those loads last does the disabling.
        /// </summary>
        private void DisabledAllControls()
        {
            if (chkAlphabeticalSelect != null && chkRange != null && chkUDS != null)
                chkAlphabeticalSelect.IsEnabled = chkRange.IsEnabled = chkUDS.IsEnabled = butNameFrom.IsEnabled = butNameTo.IsEnabled = txtFrom.IsEnabled = txtTo.IsEnabled = false;
        }

        /// <summary>
        /// IsTrue means Entire Accounts is checked. The else pairs with the inner if, so when
        /// IsTrue is true the text boxes are left as they are. When false, txtFrom and txtTo are
        /// enabled only if alphabetical selection is unchecked.
        /// </summary>
        private void EnabledControls(bool IsTrue)
        {
            chkAlphabeticalSelect.IsEnabled = !IsTrue;
            if (!IsTrue)
                if (!chkAlphabeticalSelect.IsChecked.Value)
                    txtFrom.IsEnabled = txtTo.IsEnabled = !IsTrue;
                else
                    txtFrom.IsEnabled = txtTo.IsEnabled = IsTrue;

            // The range/UDS boxes and name buttons follow Entire Accounts alone. When it is
            // cleared they are enabled even if alphabetical selection is off.
            chkRange.IsEnabled = chkUDS.IsEnabled = butNameFrom.IsEnabled = butNameTo.IsEnabled = !IsTrue;
        }

        /// <summary>
        /// Starts the lookup loads; each completion handler detaches itself when it runs. IsLoading
        /// is set here and cleared only in the company callback, which also triggers
        /// AddDefaultValues.
        /// </summary>
        private void FillComboBox()
        {

            _BenefetPOAStocksPopup.IsLoading = true;
            _listBenMaster = new List<BenMaster>();
            _listExchange = new List<ExchangeMaster>();
            _listProductMaster = new List<ProductMaster>();
            _listAllCompanies = new List<AllCompanies>();

            // Each handler is attached before its async call starts so the completion cannot be
            // missed.
            objMaster = ServiceFactory.CreateMasterClient();
            objMaster.getExchangeDetailsCompleted += new EventHandler<getExchangeDetailsCompletedEventArgs>(objMaster_getExchangeDetailsCompleted);
            objMaster.getExchangeDetailsAsync(null);

            objMaster.getProductMasterCompleted += new EventHandler<getProductMasterCompletedEventArgs>(objMaster_getProductMasterCompleted);
            objMaster.getProductMasterAsync("", null);

            objQuanevo = ServiceFactory.CreateQuanevoDataClient();
            objQuanevo.getBenMasterCompleted += new EventHandler<getBenMasterCompletedEventArgs>(objQuanevo_getBenMasterCompleted);
            objQuanevo.getBenMasterAsync(null);

            objQuanevo.getAllCompaniesCompleted += new EventHandler<getAllCompaniesCompletedEventArgs>(objQuanevo_getAllCompaniesCompleted);
            objQuanevo.getAllCompaniesAsync(null);

            objQuanevo.getAllCompaniesCompleted += new EventHandler<getAllCompaniesCompletedEventArgs>(objQuanevo_getAllCompaniesCompleted);
            objQuanevo.getAllCompaniesAsync(null);

            // The three criteria texts are matched with Contains against the combo's text in
            // OkClick, so renaming one here means changing the matching strings there too.
            var selCriteria = new List<GetMarRiskMonitor>();
            selCriteria.Add(new GetMarRiskMonitor { Criteria = "Only LAS Client" });
            selCriteria.Add(new GetMarRiskMonitor { Criteria = "LAS Valuations" });
            selCriteria.Add(new GetMarRiskMonitor { Criteria = "SEBI MTF Clients" });

            cboSelectionCriteria.DisplayMember = "Criteria";
            cboSelectionCriteria.ValueMember = "Criteria";
            cboSelectionCriteria.ItemsSource = selCriteria;
        }

        /// <summary>
        /// Rebuilds the search grid's columns for the current mode. Range gives eight client
        /// columns; UDS adds a leading "Select" column of type "K" for ticking several clients.
        /// When neither branch applies, for example with Entire Accounts checked, the header, name,
        /// width and type strings stay empty before Generate is called. Any exception is logged and
        /// swallowed, so Showsearch still opens the window.
        /// </summary>
        public void GridColumnGenerator()
        {
            try
            {

                frmSearch.Columns.Clear();
                grdColumnGenerate = new SearchBox();
                lcFieldHeader = string.Empty; lcFieldName = string.Empty; lnColumnWidth = string.Empty; lcDataType = string.Empty; lcColumnVisible = string.Empty; lcColumnSummary = string.Empty;
                // Range is tested first, so it wins if both Range and UDS are checked.
                if (chkRange.IsChecked.GetValueOrDefault() && chkRange.IsChecked == true && chkEntireAccounts.IsChecked == false)
                {
                    frmSearch.Title = "Range Window";
                    lcFieldHeader = "Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Dealer Code|Sub Code";
                    lcFieldName = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|DEALERCODE|SUBCODE";
                    lnColumnWidth = "100|250|100|120|100|100|100|100";
                    lcDataType = "C|C|C|C|C|C|C|C";
                }
                else if (chkUDS.IsChecked.GetValueOrDefault() && chkUDS.IsChecked == true && chkEntireAccounts.IsChecked == false)
                {
                    frmSearch.Title = "UDS Window";
                    lcFieldHeader = "Select|Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Dealer Code|Sub Code";
                    lcFieldName = "NSelect|OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|DEALERCODE|SUBCODE";
                    lnColumnWidth = "70|100|250|100|120|100|100|100|100";
                    lcDataType = "K|C|C|C|C|C|C|C|C";
                }
                // Visibility and summary settings are shared by both modes, with nine entries
                // each.
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "Y|N|N|N|N|N|N|N|N";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, frmSearch.GridControl, "");
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The flag must be set before the dialog opens because the SearchDone callback reads it.
        /// ShowDialog blocks until the search window is hidden. Grid rows come from
        /// frmSearch_RadioButtonChecked, not from here.
        /// </summary>
        private void Showsearch(bool RangeSelect)
        {
            IsRangeFromSelected = RangeSelect;
            GridColumnGenerator();
            frmSearch.ShowDialog();
        }

        /// <summary>
        /// Returns an empty string when the form is valid, otherwise one message. Some checks
        /// return at once, while others only set strError, and a later check can replace that. With
        /// an empty file name and no exchange selected, the exchange message is returned.
        /// </summary>
        private string ValidateData()
        {
            strError = string.Empty;

            if (txtFileName.Text.Trim() == string.Empty)
                strError = "Enter File Name";
            // Dates are checked only when Entire Date is unchecked. Both must be filled, start
            // must not be after end, and Helper.DateCheck is then given the company's start and
            // end dates; a false result gives "Not a valid date".
            if (chkEntireDate != null)
                if (chkEntireDate.IsChecked == false)
                {
                    if (dtStart.Text != string.Empty && dtEnd.Text != string.Empty)
                    {
                        if (dtStart.DateTime > dtEnd.DateTime)
                        {
                            strError = "Start Date can not be greater than End date.";
                            return strError;
                        }
                        else
                        {
                            if (!Helper.DateCheck(dtStart, dtEnd, CurrentCompany.Startdate, CurrentCompany.Enddate, null, true))
                                strError = "Not a valid date";
                        }
                    }
                    else
                        strError = "Enter Valid Date.";

                    if (strError.Length > 0)
                        return strError;
                }

            // Account checks depend on mode. With alphabetical selection off, the typed code boxes
            // txtFrom and txtTo are required. With it on, Range needs both name buttons and UDS
            // needs the From box.
            if (chkEntireAccounts.IsChecked == false)
            {
                if (chkAlphabeticalSelect.IsChecked == false)
                {
                    if (txtFrom.Text != null && txtTo.Text != null)
                    {
                        if (txtFrom.Text.Trim() == string.Empty && txtTo.Text.Trim() == string.Empty)
                        {
                            strError = "Enter From Client code & To Client Code";
                            return strError;
                        }
                        else if (txtFrom.Text.Trim() == string.Empty)
                        {
                            strError = "Enter From Client code";
                            return strError;
                        }
                        else if (txtTo.Text.Trim() == string.Empty)
                        {
                            strError = "Enter To Client Code";
                            return strError;
                        }
                    }
                    else
                    {
                        strError = "Enter From Client code & To Client Code";
                        return strError;
                    }
                }

                else if (chkRange.IsChecked == true)
                {
                    if (butNameFrom.Text != null && butNameFrom.Text != null)
                    {
                        if (butNameFrom.Text.Trim() == string.Empty && butNameTo.Text.Trim() == string.Empty)
                        {
                            strError = "Enter From Client code & To Client Code";
                            return strError;
                        }
                        else if (butNameFrom.Text.Trim() == string.Empty)
                        {
                            strError = "Enter From Client code";
                            return strError;
                        }
                        else if (butNameTo.Text.Trim() == string.Empty)
                        {
                            strError = "Enter To Client Code";
                            return strError;
                        }
                    }
                    else
                        strError = "Enter From Client code & To Client Code";

                }
                else if (chkUDS.IsChecked == true)
                {
                    if (butNameFrom.Text != null)
                    {
                        if (butNameFrom.Text.Trim() == string.Empty)
                            strError = "Enter UDS Client";
                    }
                    else
                        strError = "Enter UDS Client";

                }
            }



            // Runs last, after the non-returning checks, so its message overwrites any earlier
            // one.
            if (chkEntireExchange.IsChecked == false)
                if (cboExchange.SelectedItem == null)
                    strError = "Either Select Entire Exchange or Select at Least 1 Exchange.";

            return strError;
        }

        /// <summary>
        /// Handles OK. It validates, disables OK, copies control state into the bound entity,
        /// appends filter fragments and starts the report service call. The service callback closes
        /// the window. On a product-selection failure or a declined preview, the saved fragments
        /// are put back and OK is re-enabled so the user can retry.
        /// </summary>
        private void OkClick()
        {
            try
            {
                strError = ValidateData();

                if (strError == string.Empty)
                {
                    navCrud.EnableButton(ButtonType.OK, false);

                    var poastckpa = (BeneficiaryPOAStockEntity)LayoutRoot.DataContext;
                    // The fragments are appended to below. Restoring these saved values on the
                    // early-exit paths keeps a retry from adding the same clauses twice.
                    string lcPerPOA = poastckpa.PerPOAString, lcPOA = poastckpa.POAString, lcDemat = poastckpa.DematString;
                    poastckpa.tnEntirescrips = _BenefetPOAStocksPopup.objBeneficiaryPOAStock.tnEntirescrips;
                    poastckpa.tcStartscripcode = _BenefetPOAStocksPopup.objBeneficiaryPOAStock.tcStartscripcode;
                    poastckpa.tcEndscripcode = _BenefetPOAStocksPopup.objBeneficiaryPOAStock.tcEndscripcode;

                    // Each flag is 1 when its criterion text appears anywhere in the combo's text,
                    // so several criteria can be on together.
                    poastckpa.LASClients = cboSelectionCriteria.Text.Contains("Only LAS Client") ? 1 : 0;
                    poastckpa.LASValuations = cboSelectionCriteria.Text.Contains("LAS Valuations") ? 1 : 0;
                    poastckpa.tnSebimtfclients = cboSelectionCriteria.Text.Contains("SEBI MTF Clients") ? 1 : 0;

                    int lcInt = 0;

                    // Exchange filter only affects PerPOAString, the tblPersonalstocks clause;
                    // POAString and DematString get no exchange clause.
                    if (chkEntireExchange.IsChecked == true)
                    {
                        poastckpa.EntireExchange = 1;
                        poastckpa.ExchangeName = string.Empty;
                    }
                    else
                    {
                        poastckpa.EntireExchange = 0;
                        poastckpa.ExchangeName = cboExchange.Text;

                        // Several exchanges show as ';'-separated text and become one OR group.
                        // Single quotes are doubled so each value stays inside its quoted literal.
                        if (cboExchange.Text.Contains(";"))
                        {
                            String[] ArrayString = cboExchange.Text.Split(';');

                            if (ArrayString.Length > 0)
                            {
                                // This assigns rather than appends, so anything PerPOAString held
                                // before is replaced; the single-exchange branch below appends
                                // instead.
                                poastckpa.PerPOAString = " and ( ";
                                foreach (string item in ArrayString)
                                {
                                    poastckpa.PerPOAString += String.Format(" tblPersonalstocks.cExchangecode= '{0}' or", item.Replace("'", "''"));
                                }
                                // Strips the trailing "or" left by the loop and closes the group.
                                // Example for "A;B": " and (  tblPersonalstocks.cExchangecode= 'A'
                                // or tblPersonalstocks.cExchangecode= 'B'  ) ".
                                poastckpa.PerPOAString = poastckpa.PerPOAString.Remove(poastckpa.PerPOAString.Length - 2, 2) + " ) ";
                            }
                        }
                        else
                        {
                            poastckpa.PerPOAString += String.Format(" and tblPersonalstocks.cExchangecode= '{0}' ", cboExchange.Text.Replace("'", "''"));
                        }

                    }

                    // With all products selected no product clause is added; ProductName is set to
                    // 0.
                    if (chkProductSelect.IsChecked == true)
                    {
                        poastckpa.ProductSelected = 1;
                        poastckpa.ProductName = 0;

                    }
                    else
                    {
                        poastckpa.ProductSelected = 0;



                        // Split always returns at least one element, so this block runs whenever
                        // the product box is cleared; the clauses come from SelectedItems, not
                        // from the split text.
                        String[] ArrayString = leProduct.Text.Split(';');

                        if (ArrayString.Length > 0)
                        {
                            // With no selected items the three strings still get this opener,
                            // which is why the product check further down restores the saved
                            // fragments and returns before any call.
                            poastckpa.PerPOAString += " and ( ";
                            poastckpa.POAString += " and ( ";
                            poastckpa.DematString += " and ( ";

                            var products = leProduct.SelectedItems;

                            for (int i = 0; i <= products.Count - 1; i++)
                            {
                                var pmaster = (ProductMaster)products[i];
                                lcInt = pmaster.NPRODUCTCODE;
                                tcProductcode = tcProductcode + "," + pmaster.NPRODUCTCODE.ToString();
                                // Each product adds one clause per table alias. For codes 3 and 7,
                                // POAString ends as " and (  Poastocks.nProductcode= 3 or
                                // Poastocks.nProductcode= 7  ) " after the trim below.
                                poastckpa.PerPOAString += String.Format(" tblPersonalstocks.nProductcode= {0} or", lcInt);
                                poastckpa.POAString += String.Format(" Poastocks.nProductcode= {0} or", lcInt);
                                poastckpa.DematString += String.Format(" Demat.nProductcode= {0} or", lcInt);
                            }

                            poastckpa.PerPOAString = poastckpa.PerPOAString.Remove(poastckpa.PerPOAString.Length - 2, 2) + " ) ";
                            poastckpa.POAString = poastckpa.POAString.Remove(poastckpa.POAString.Length - 2, 2) + " ) ";
                            poastckpa.DematString = poastckpa.DematString.Remove(poastckpa.DematString.Length - 2, 2) + " ) ";
                        }
                    }

                    // Entire DP clears both DP fields; otherwise the code comes from the combo and
                    // the ID from txtDPID, which cboDPCode_EditValueChanged keeps in step.
                    if (chkentireDP.IsChecked == true)
                    {
                        poastckpa.EntireDP = 1;
                        poastckpa.DPID = poastckpa.DPCode = string.Empty;
                    }
                    else
                    {
                        poastckpa.DPCode = cboDPCode.Text;
                        poastckpa.DPID = txtDPID.Text;
                        poastckpa.EntireDP = 0;
                    }

                    // Only the not-entire case is written here. When Entire Accounts is checked,
                    // EntireClients, StartCode and EndCode keep whatever the entity already holds.
                    if (chkEntireAccounts.IsChecked == false)
                    {
                        poastckpa.EntireClients = 0;
                        if (chkAlphabeticalSelect.IsChecked == false)
                        {
                            poastckpa.StartCode = chkEntireAccounts.IsChecked == false ? txtFrom.Text : string.Empty;
                            poastckpa.EndCode = chkEntireAccounts.IsChecked == false ? txtTo.Text : string.Empty;
                        }
                        else
                        {
                            // Range uses the client codes stored alongside the picked names, not
                            // the names shown. UDS sends the whole comma list from the From box as
                            // both start and end code.
                            if (chkRange.IsChecked == true)
                            {
                                poastckpa.StartCode = txtFromClientCode.Text;
                                poastckpa.EndCode = txtToClientCode.Text;
                            }
                            else if (chkUDS.IsChecked == true)
                            {
                                poastckpa.EndCode = poastckpa.StartCode = butNameFrom.Text;
                            }
                        }
                    }

                    poastckpa.EntireDate = chkEntireDate.IsChecked.GetValueOrDefault() && chkEntireDate.IsChecked == true ? 1 : 0;

                    // Unlike exchanges, the company filter is appended to all three fragments,
                    // using cFirmnumber for tblPersonalstocks and Firmnumber for the other two
                    // aliases.
                    if (chkEntireCompanies.IsChecked == true)
                    {
                        poastckpa.EntireCompanies = 1;
                        poastckpa.CompanySelected = string.Empty;
                    }
                    else
                    {
                        poastckpa.EntireCompanies = 0;
                        // Several companies become an OR group per fragment, with the trailing
                        // "or" removed as for exchanges; a single company adds one plain "and"
                        // clause to each.
                        if (cboCompanies.Text.Contains(";"))
                        {
                            String[] ArrayString = cboCompanies.Text.Split(';');

                            if (ArrayString.Length > 0)
                            {
                                poastckpa.PerPOAString += " and ( ";
                                poastckpa.POAString += " and ( ";
                                poastckpa.DematString += " and ( ";
                                foreach (string item in ArrayString)
                                {
                                    poastckpa.PerPOAString += String.Format(" tblPersonalstocks.cFirmnumber= '{0}' or", item.Replace("'", "''"));


                                    poastckpa.POAString += String.Format(" Poastocks.Firmnumber= '{0}' or", item.Replace("'", "''"));


                                    poastckpa.DematString += String.Format(" Demat.Firmnumber= '{0}' or", item.Replace("'", "''"));


                                }
                                poastckpa.PerPOAString = poastckpa.PerPOAString.Remove(poastckpa.PerPOAString.Length - 2, 2) + " ) ";
                                poastckpa.POAString = poastckpa.POAString.Remove(poastckpa.POAString.Length - 2, 2) + " ) ";
                                poastckpa.DematString = poastckpa.DematString.Remove(poastckpa.DematString.Length - 2, 2) + " ) ";
                            }
                        }
                        else
                        {
                            poastckpa.PerPOAString += String.Format(" and tblPersonalstocks.cFirmnumber= '{0}' ", cboCompanies.Text.Replace("'", "''"));


                            poastckpa.POAString += String.Format(" and Poastocks.Firmnumber= '{0}' ", cboCompanies.Text.Replace("'", "''"));


                            poastckpa.DematString += String.Format(" and Demat.Firmnumber= '{0}' ", cboCompanies.Text.Replace("'", "''"));


                        }
                    }

                    poastckpa.IlliquidCriteria = chkIlliquid.IsChecked.GetValueOrDefault() && chkIlliquid.IsChecked == true ? 1 : 0;
                    // Rebuilds the product list from the current selection, so earlier appends to
                    // tcProductcode do not reach the service. Codes 3 and 7 give "3,7," here and
                    // "3,7" after the trim below.
                    tcProductcode = string.Empty;
                    for (int i = 0; i < leProduct.SelectedItems.Count; i++)
                    {
                        tcProductcode += (leProduct.SelectedItems[i] as ProductMaster).NPRODUCTCODE + ",";
                    }
                    // Only blocks when specific products are required (tnEntireproduct 0) and none
                    // are selected. The saved fragments are restored and OK re-enabled so the form
                    // can be corrected.
                    if (tnEntireproduct == 0 && string.IsNullOrWhiteSpace(tcProductcode))
                    {
                        MessageHelper.Show("Product has not been selected");
                        poastckpa.PerPOAString = lcPerPOA; poastckpa.POAString = lcPOA; poastckpa.DematString = lcDemat;
                        navCrud.EnableButton(ButtonType.OK, true);
                        return;
                    }
                    if (!string.IsNullOrWhiteSpace(tcProductcode) && tcProductcode.Length > 0)
                        tcProductcode = tcProductcode.Substring(0, tcProductcode.Length - 1);

                    // Window Preview asks for confirmation and reuses the current objQuanevo;
                    // every other output type creates a new client. Both send the same arguments,
                    // including the entity itself alongside its separate fields.
                    if (poastckpa.SendOptionTo.ToUpperInvariant() == "WINDOW PREVIEW")
                    {
                        ErrorWindow.Result dlgResult = MessageHelper.Show("Do you want to open Window Preview?", "Confirmation", AppControls.MsgBoxBtnType.YesNo);
                        if (dlgResult == ErrorWindow.Result.Yes)
                        {
                            _BenefetPOAStocksPopup.IsLoading = true;
                            // The file name sent is the box text plus "|WINDOW PREVIEW", and the
                            // suffix is written into the box itself.
                            txtFileName.Text = txtFileName.Text + "|" + "WINDOW PREVIEW";
                            objQuanevo.getBeneficiaryPOADosFileCompleted += new EventHandler<getBeneficiaryPOADosFileCompletedEventArgs>(objQuanevo_getBeneficiaryPOADosFileCompleted);
                            objQuanevo.getBeneficiaryPOADosFileAsync(txtFileName.Text, poastckpa.SendOptionTo, System.Convert.ToInt32(spNoOfCopies.EditValue), CurrentCompany.Telnofen, poastckpa.ExchangeName, poastckpa.DPCode, poastckpa.DPID, poastckpa.StartDate, poastckpa.EndDate, poastckpa.POADate, poastckpa.MarketRateDate, poastckpa.StartCode, poastckpa.EndCode, " ", 1, 0, " ", poastckpa.POAString, poastckpa.DematString, poastckpa.EntireExchange, poastckpa.EntireDP, poastckpa.EntireDate, poastckpa.EntireClients, poastckpa.LASClients, poastckpa.LASValuations, poastckpa.IlliquidCriteria, poastckpa.IlliquidDate, poastckpa.PerPOAString, poastckpa, poastckpa.tnEntirescrips, poastckpa.tcStartscripcode, poastckpa.tcEndscripcode, tnEntireproduct, tcProductcode, poastckpa.tnSebimtfclients, null);
                        }
                        else
                        {
                            // Declining the preview undoes the appended fragments and re-enables
                            // OK without calling the service.
                            poastckpa.PerPOAString = lcPerPOA; poastckpa.POAString = lcPOA; poastckpa.DematString = lcDemat;
                            navCrud.EnableButton(ButtonType.OK, true);
                        }
                    }
                    else
                    {
                        _BenefetPOAStocksPopup.IsLoading = true;
                        // A new client is created, and the completion handler is attached to that
                        // new instance before the call starts.
                        objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                        objQuanevo.getBeneficiaryPOADosFileCompleted += new EventHandler<getBeneficiaryPOADosFileCompletedEventArgs>(objQuanevo_getBeneficiaryPOADosFileCompleted);
                        objQuanevo.getBeneficiaryPOADosFileAsync(txtFileName.Text, poastckpa.SendOptionTo, System.Convert.ToInt32(spNoOfCopies.EditValue), CurrentCompany.Telnofen, poastckpa.ExchangeName, poastckpa.DPCode, poastckpa.DPID, poastckpa.StartDate, poastckpa.EndDate, poastckpa.POADate, poastckpa.MarketRateDate, poastckpa.StartCode, poastckpa.EndCode, " ", 1, 0, " ", poastckpa.POAString, poastckpa.DematString, poastckpa.EntireExchange, poastckpa.EntireDP, poastckpa.EntireDate, poastckpa.EntireClients, poastckpa.LASClients, poastckpa.LASValuations, poastckpa.IlliquidCriteria, poastckpa.IlliquidDate, poastckpa.PerPOAString, poastckpa, poastckpa.tnEntirescrips, poastckpa.tcStartscripcode, poastckpa.tcEndscripcode, tnEntireproduct, tcProductcode, poastckpa.tnSebimtfclients, null);
                    }

                }
                else
                {
                    // Validation failure clears the loading flag and shows the message; focus goes
                    // back to the output combo after OK is pressed.
                    _BenefetPOAStocksPopup.IsLoading = false;
                    ErrorWindow.Result dlgResult = MessageHelper.Show(strError, "Invalid Data", AppControls.MsgBoxBtnType.OK);
                    if (dlgResult == ErrorWindow.Result.OK)
                        cboSendOutputto.Focus();
                }
            }
            catch (Exception ex)
            {
                // Any exception in building the request is logged and swallowed after clearing the
                // loading flag.
                _BenefetPOAStocksPopup.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Events
        #region Load
        /// <summary>
        /// Stores the sender into the generated field and detaches itself, so the assignment
        /// happens on the first load only; chkEntireDate_Loaded below does the same.
        /// </summary>
        private void chkentireDP_Loaded(object sender, RoutedEventArgs e)
        {
            this.chkentireDP = (DevExpress.Xpf.Editors.CheckEdit)sender;
            this.chkentireDP.Loaded -= this.chkentireDP_Loaded;
        }

        private void chkEntireDate_Loaded(object sender, RoutedEventArgs e)
        {
            this.chkEntireDate = (DevExpress.Xpf.Editors.CheckEdit)sender;
            this.chkEntireDate.Loaded -= this.chkEntireDate_Loaded;
        }
        #endregion

        #region Search
        /// <summary>
        /// Runs when the search window reports a result; nothing happens unless completedWork is
        /// true. In Range mode one focused row fills the From or To end. In UDS mode all ticked
        /// rows are merged into the From box. The window is then hidden so it can be shown again.
        /// </summary>
        private void frmSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    getClientlisttable lsearch;
                    Int16 lnI;
                    if (chkRange.IsChecked.GetValueOrDefault() && chkRange.IsChecked == true)
                    {
                        if (frmSearch.GridControl.IsValidRowHandle(frmSearch.TableView.FocusedRowHandle))
                        {
                            lsearch = frmSearch.GridControl.SelectedItem as getClientlisttable;

                            // The From pick stores the displayed name in butNameFrom and the
                            // client code in txtFromClientCode; OkClick sends the code.
                            if (IsRangeFromSelected)
                            {
                                butNameFrom.Text = lsearch.FIBSACCT;
                                txtFromClientCode.Text = lsearch.OOWNCODE;
                            }
                            else
                            {
                                // A To pick is ignored when no From name is set. Names are
                                // compared with string.Compare, so picking "Arora" after a From of
                                // "Mehta" gives a positive result; the warning is shown and To is
                                // cleared.
                                if (butNameFrom.Text.Trim() != string.Empty)
                                {
                                    if (string.Compare(butNameFrom.Text, lsearch.FIBSACCT) > 0)
                                    {
                                        MessageHelper.Show("End Account Name Should be greater than Start Account Name");
                                        butNameTo.Text = string.Empty;
                                    }
                                    else
                                    {
                                        butNameTo.Text = lsearch.FIBSACCT;
                                        txtToClientCode.Text = lsearch.OOWNCODE;
                                    }
                                }
                            }
                        }
                    }

                    else if (chkUDS.IsChecked.GetValueOrDefault() && chkUDS.IsChecked == true)
                    {
                        // molSelectedItems holds lists of rows; every row is gathered, then only
                        // rows with NSelect set contribute their code. Ticking C1 and C2 gives
                        // "C1,C2,", which FormatUDSFiled merges into the existing box text without
                        // repeating codes already there.
                        loSelectedList = new List<getClientlisttable>();
                        SelectedText = string.Empty;

                        for (lnI = 0; lnI < frmSearch.molSelectedItems.Count; lnI++)
                        {
                            KeyValuePair<string, object> loSelectedPair = frmSearch.molSelectedItems.ElementAt(lnI);
                            foreach (object o in loSelectedPair.Value as IList<Object>)
                                this.loSelectedList.Add(o as getClientlisttable);
                        }

                        foreach (getClientlisttable item in this.loSelectedList)
                        {
                            if (item.NSelect)
                                SelectedText = SelectedText + item.OOWNCODE + ",";
                        }

                        butNameFrom.Text = FormatUDSFiled(butNameFrom.Text.Trim(), SelectedText);
                    }
                    // Hidden, not closed, because the same window instance is reused for later
                    // picks.
                    frmSearch.Hide();
                    completedWork = false;
                    return;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The clicked radio button's content is the filter text, with "All" sent as an empty
        /// filter. A new client fetches the matching clients, and its callback fills the search
        /// grid and hides the loading panel.
        /// </summary>
        private void frmSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                lcFilter = ((ContentControl)(sender)).Content.ToString();
                if (lcFilter == "All")
                    lcFilter = string.Empty;

                objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                frmSearch.GridControl.ShowLoadingPanel = true;
                objQuanevo.getClientAccFilterCompleted += new EventHandler<getClientAccFilterCompletedEventArgs>(objQuanevo_getClientAccFilterCompleted);
                objQuanevo.getClientAccFilterAsync(33, lcFilter, null);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Must defined Events
        /// <summary>
        /// Captures the check box reference and detaches itself. The other Loaded handlers in this
        /// region work the same way; the chkRange and chkUDS handlers also call
        /// DisabledAllControls.
        /// </summary>
        private void chkEntireAccounts_Loaded(object sender, RoutedEventArgs e)
        {
            chkEntireAccounts = (CheckEdit)sender;
            chkEntireAccounts.Loaded -= chkEntireAccounts_Loaded;
        }

        private void chkAlphabeticalSelects_Loaded(object sender, RoutedEventArgs e)
        {
            chkAlphabeticalSelect = (CheckEdit)sender;
            chkAlphabeticalSelect.Loaded -= chkAlphabeticalSelects_Loaded;
        }

        /// <summary>
        /// Range and UDS exclude each other. Checking Range clears UDS, shows the To field, and
        /// makes the From box read-only so names come only from the search window.
        /// </summary>
        private void chkRange_Checked(object sender, RoutedEventArgs e)
        {
            chkUDS.IsChecked = false;

            layItemTo.Visibility = System.Windows.Visibility.Visible;
            layItemFrom.Label = "From";
            butNameFrom.Text = butNameTo.Text = string.Empty;
            butNameFrom.IsTextEditable = false;
            butNameFrom.IsReadOnly = true;
        }

        private void chkRange_Loaded(object sender, RoutedEventArgs e)
        {
            chkRange = (CheckEdit)sender;
            DisabledAllControls();
            chkRange.Loaded -= chkRange_Loaded;
        }

        /// <summary>
        /// UDS hides the To field and makes the From box editable, so codes can be typed as well as
        /// picked.
        /// </summary>
        private void chkUDS_Checked(object sender, RoutedEventArgs e)
        {
            chkRange.IsChecked = false;

            layItemTo.Visibility = System.Windows.Visibility.Collapsed;
            layItemFrom.Label = "Selection :";
            butNameFrom.Text = butNameTo.Text = string.Empty;
            butNameFrom.IsTextEditable = true;
            butNameFrom.IsReadOnly = false;
        }

        private void chkUDS_Loaded(object sender, RoutedEventArgs e)
        {
            chkUDS = (CheckEdit)sender;
            DisabledAllControls();
        }

        /// <summary>
        /// If setting alphabetical selection fires its Checked handler, that handler enables the
        /// range controls. Calling EnabledControls(true) afterwards disables them again, so this
        /// order must be kept.
        /// </summary>
        private void chkEntireAccounts_Checked(object sender, RoutedEventArgs e)
        {
            if (chkAlphabeticalSelect != null)
                chkAlphabeticalSelect.IsChecked = true;
            EnabledControls(true);
            butNameFrom.Text = butNameTo.Text = txtFrom.Text = txtTo.Text = string.Empty;
        }

        private void chkEntireAccounts_Unchecked(object sender, RoutedEventArgs e)
        {
            EnabledControls(false);
        }

        /// <summary>
        /// Clearing either UDS or Range checks the other, so turning one off always turns the other
        /// on.
        /// </summary>
        private void chkUDS_Unchecked(object sender, RoutedEventArgs e)
        {
            this.chkRange.IsChecked = true;
        }

        private void chkRange_Unchecked(object sender, RoutedEventArgs e)
        {
            this.chkUDS.IsChecked = true;
        }

        /// <summary>
        /// Alphabetical selection switches from the typed code boxes to the Range/UDS name pickers,
        /// clearing all four value boxes.
        /// </summary>
        private void chkAlphabeticalSelects_Checked(object sender, RoutedEventArgs e)
        {
            txtFrom.IsEnabled = txtTo.IsEnabled = false;
            butNameFrom.Text = butNameTo.Text = txtFrom.Text = txtTo.Text = string.Empty;

            butNameFrom.IsEnabled = butNameTo.IsEnabled = chkUDS.IsEnabled = chkRange.IsEnabled = true;
        }

        private void chkAlphabeticalSelects_Unchecked(object sender, RoutedEventArgs e)
        {
            txtFrom.IsEnabled = txtTo.IsEnabled = true;
            butNameFrom.IsEnabled = butNameTo.IsEnabled = chkUDS.IsEnabled = chkRange.IsEnabled = false;
            butNameFrom.Text = butNameTo.Text = string.Empty;
        }

        /// <summary>
        /// Keeps txtDPID matching the selected DP record; OkClick reads both values.
        /// </summary>
        private void cboDPCode_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            BenMaster loBenMaster = (BenMaster)cboDPCode.SelectedItem;
            if (loBenMaster != null)
                txtDPID.Text = loBenMaster.BenDPID;
        }

        /// <summary>
        /// The file name box is enabled only for "FILE"; the two preview modes disable the copies
        /// spinner.
        /// </summary>
        private void cboSendOutputto_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (cboSendOutputto.Text.ToUpperInvariant() == "FILE")
                txtFileName.IsEnabled = true;
            else
                txtFileName.IsEnabled = false;

            if (cboSendOutputto.Text.ToUpperInvariant() == "DOS PREVIEW" || cboSendOutputto.Text.ToUpperInvariant() == "WINDOW PREVIEW")
                spNoOfCopies.IsEnabled = false;

        }

        private void butNameFrom_Click(object sender, RoutedEventArgs e)
        {
            Showsearch(true);
        }

        private void butNameTo_Click(object sender, RoutedEventArgs e)
        {
            Showsearch(false);
        }

        /// <summary>
        /// Space toggles the popup of whichever combo raised the key event.
        /// </summary>
        private void ComboKeyDownClicked(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ComboBoxEdit lcColumnName = (ComboBoxEdit)sender;
                if (!lcColumnName.IsPopupOpen)
                    lcColumnName.IsPopupOpen = true;
                else
                    lcColumnName.IsPopupOpen = false;
            }
        }

        /// <summary>
        /// Entire Date disables the date editors; ValidateData skips the date checks in that state.
        /// </summary>
        private void chkEntireDate_Checked(object sender, RoutedEventArgs e)
        {
            dtStart.IsEnabled = dtEnd.IsEnabled = false;
        }

        private void chkEntireDate_Unchecked(object sender, RoutedEventArgs e)
        {
            dtStart.IsEnabled = dtEnd.IsEnabled = true;
        }

        private void chkentireDP_Checked(object sender, RoutedEventArgs e)
        {
            cboDPCode.IsEnabled = false;
        }

        private void chkentireDP_Unchecked(object sender, RoutedEventArgs e)
        {
            cboDPCode.IsEnabled = true;
        }

        private void chkEntireExchange_Checked(object sender, RoutedEventArgs e)
        {
            cboExchange.IsEnabled = false;
        }

        private void chkEntireExchange_Unchecked(object sender, RoutedEventArgs e)
        {
            cboExchange.IsEnabled = true;
        }

        /// <summary>
        /// Checked means all products: tnEntireproduct 1 and the product list disabled. Unchecking
        /// sets tnEntireproduct to 0, so OkClick then requires at least one selected product.
        /// </summary>
        private void chkProductSelect_Checked(object sender, RoutedEventArgs e)
        {
            tnEntireproduct = 1;
            tcProductcode = "";
            leProduct.IsEnabled = false;
        }

        private void chkProductSelect_Unchecked(object sender, RoutedEventArgs e)
        {
            tnEntireproduct = 0;
            tcProductcode = "0,";
            leProduct.IsEnabled = true;
        }

        /// <summary>
        /// Both checking and clearing reselect the current company when the list is loaded; only
        /// the enabled state of the combo differs. The null check covers the combo not being
        /// assigned yet when this fires.
        /// </summary>
        private void chkEntireCompanies_Checked(object sender, RoutedEventArgs e)
        {
            if (cboCompanies != null)
                cboCompanies.IsEnabled = false;
            if (_listAllCompanies != null)
                if (_listAllCompanies.Count > 0)
                {
                    List<AllCompanies> _List = _listAllCompanies.Where(p => p.Firmnumber.Equals(CurrentCompany.Firmnumber)).ToList();
                    if (_List.Count > 0)
                        cboCompanies.SelectedItem = _List[0];
                }
        }

        private void chkEntireCompanies_Unchecked(object sender, RoutedEventArgs e)
        {
            cboCompanies.IsEnabled = true;
            if (_listAllCompanies != null)
                if (_listAllCompanies.Count > 0)
                {
                    List<AllCompanies> _List = _listAllCompanies.Where(p => p.Firmnumber.Equals(CurrentCompany.Firmnumber)).ToList();
                    if (_List.Count > 0)
                        cboCompanies.SelectedItem = _List[0];
                }
        }
        #endregion

        #region Callbacks
        /// <summary>
        /// The only load callback that clears IsLoading. On success it fills the company combo,
        /// selects the first entry, then calls AddDefaultValues, which creates the bound entity and
        /// enables OK.
        /// </summary>
        private void objQuanevo_getAllCompaniesCompleted(object sender, getAllCompaniesCompletedEventArgs e)
        {
            _BenefetPOAStocksPopup.IsLoading = false;
            objQuanevo.getAllCompaniesCompleted -= new EventHandler<getAllCompaniesCompletedEventArgs>(objQuanevo_getAllCompaniesCompleted);
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
                if (DeCompressor.Execute<List<AllCompanies>>(e.Result, out _listAllCompanies))
                {
                    cboCompanies.ItemsSource = _listAllCompanies;
                    cboCompanies.SelectedItem = _listAllCompanies[0];
                    AddDefaultValues();
                }
        }

        /// <summary>
        /// Closes the window first, then detaches, clears the loading flag and re-enables OK. For
        /// any output except Window Preview, or on error, nothing more happens. For Window Preview
        /// the result is unzipped as XML and a BeneficiaryPOAStocksReport is filled from the bound
        /// entity. ReportModel shows it with the popup as owner.
        /// </summary>
        private void objQuanevo_getBeneficiaryPOADosFileCompleted(object sender, getBeneficiaryPOADosFileCompletedEventArgs e)
        {
            this.Close();
            objQuanevo.getBeneficiaryPOADosFileCompleted -= new EventHandler<getBeneficiaryPOADosFileCompletedEventArgs>(objQuanevo_getBeneficiaryPOADosFileCompleted);
            _BenefetPOAStocksPopup.IsLoading = false;
            navCrud.EnableButton(ButtonType.OK, true);

            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && cboSendOutputto.Text.ToUpperInvariant() == "WINDOW PREVIEW")
            {
                var poastocks = (BeneficiaryPOAStockEntity)LayoutRoot.DataContext;
                DeCompressor.UnZipFile(e.Result, ".xml");
                BeneficiaryPOAStocksReport xtraTradeReport = new BeneficiaryPOAStocksReport();
                // Parameter names must exist on the report, and dates are passed as dd/MM/yyyy
                // text.
                xtraTradeReport.Parameters["Address1"].Value = CurrentCompany.address1;
                xtraTradeReport.Parameters["Address2"].Value = CurrentCompany.address2;
                xtraTradeReport.Parameters["TelnoFen"].Value = CurrentCompany.Telnofen;
                xtraTradeReport.Parameters["FinYear"].Value = CurrentCompany.FinancialYear;
                xtraTradeReport.Parameters["ReportNumber"].Value = 402;
                xtraTradeReport.Parameters["OrderData"].Value = poastocks.OrderBy;
                xtraTradeReport.Parameters["EntireExchange"].Value = poastocks.EntireExchange.ToString();
                xtraTradeReport.Parameters["EntireDP"].Value = poastocks.EntireDP.ToString();
                xtraTradeReport.Parameters["tcDPCodeV"].Value = poastocks.DPCode;
                xtraTradeReport.Parameters["tcProductV"].Value = string.IsNullOrWhiteSpace(poastocks.ProductCode) ? "All" : poastocks.ProductCode;
                xtraTradeReport.Parameters["OrderBy"].Value = poastocks.OrderBy;
                xtraTradeReport.Parameters["LASClient"].Value = poastocks.LASClients == 1 ? "Yes" : "No";
                xtraTradeReport.Parameters["LASValuations"].Value = poastocks.LASValuations == 1 ? "Yes" : "No";
                xtraTradeReport.Parameters["IlliquidCriteria"].Value = "1";
                xtraTradeReport.Parameters["IlliquidDate"].Value = poastocks.IlliquidDate.ToString("dd/MM/yyyy");
                xtraTradeReport.Parameters["tcStartDate"].Value = poastocks.StartDate.ToString("dd/MM/yyyy");
                xtraTradeReport.Parameters["tcEndDate"].Value = poastocks.EndDate.ToString("dd/MM/yyyy");
                xtraTradeReport.Parameters["tcPOADate"].Value = poastocks.POADate.ToString("dd/MM/yyyy");
                xtraTradeReport.Parameters["tcMarketRateDate"].Value = poastocks.MarketRateDate.ToString("dd/MM/yyyy");
                // The report gets the zip name without its extension, e.g. "abc.zip" becomes
                // "abc".
                xtraTradeReport.Parameters["IMXMLFile"].Value = e.Result.ZipName.Replace(".zip", "");
                new ReportModel(xtraTradeReport, _BenefetPOAStocksPopup);
            }
        }

        /// <summary>
        /// Fills the exchange combo and selects the first exchange, so ValidateData's exchange
        /// check passes unless the user clears it.
        /// </summary>
        private void objMaster_getExchangeDetailsCompleted(object sender, getExchangeDetailsCompletedEventArgs e)
        {
            objMaster.getExchangeDetailsCompleted -= new EventHandler<getExchangeDetailsCompletedEventArgs>(objMaster_getExchangeDetailsCompleted);
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
                if (DeCompressor.Execute<List<ExchangeMaster>>(e.Result, out _listExchange))
                {
                    cboExchange.ItemsSource = _listExchange;
                    if (_listExchange.Count > 0)
                        cboExchange.SelectedItem = _listExchange[0];
                }
        }

        /// <summary>
        /// DP records are sorted by DP code; the first is selected and its DPID copied, because
        /// setting SelectedItem here does not itself fill txtDPID.
        /// </summary>
        private void objQuanevo_getBenMasterCompleted(object sender, getBenMasterCompletedEventArgs e)
        {
            objQuanevo.getBenMasterCompleted -= new EventHandler<getBenMasterCompletedEventArgs>(objQuanevo_getBenMasterCompleted);
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
                if (DeCompressor.Execute<List<BenMaster>>(e.Result, out _listBenMaster))
                {
                    cboDPCode.ItemsSource = _listBenMaster = _listBenMaster.OrderBy(p => p.BenDPCode).ToList();
                    if (_listBenMaster.Count > 0)
                    {
                        cboDPCode.SelectedItem = _listBenMaster[0];
                        txtDPID.Text = _listBenMaster[0].BenDPID;
                    }
                    cboSendOutputto.Focus();
                }
        }

        /// <summary>
        /// Fills the product list and selects the first product when one exists.
        /// </summary>
        private void objMaster_getProductMasterCompleted(object sender, getProductMasterCompletedEventArgs e)
        {
            objMaster.getProductMasterCompleted -= new EventHandler<getProductMasterCompletedEventArgs>(objMaster_getProductMasterCompleted);
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
                if (DeCompressor.Execute<List<ProductMaster>>(e.Result, out _listProductMaster))
                {
                    leProduct.ItemsSource = _listProductMaster;
                    if (_listProductMaster.Count > 0)
                    {
                        leProduct.SelectedItem = _listProductMaster[0];
                        leProduct.CaretIndex = 0;
                    }
                }
        }

        /// <summary>
        /// Detaches itself and hides the grid's loading panel. On success, clients are sorted by
        /// name before binding. A null result shows "No Detail Found." and is still bound, leaving
        /// the grid empty.
        /// </summary>
        private void objQuanevo_getClientAccFilterCompleted(object sender, getClientAccFilterCompletedEventArgs e)
        {
            objQuanevo.getClientAccFilterCompleted -= new EventHandler<getClientAccFilterCompletedEventArgs>(objQuanevo_getClientAccFilterCompleted);
            try
            {
                frmSearch.GridControl.ShowLoadingPanel = false;
                listClient = new List<getClientlisttable>();

                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, String.Empty))
                {
                    DeCompressor.Execute(e.Result, e.Error, out listClient);
                    if (listClient != null)
                        listClient = listClient.OrderBy(p => p.FIBSACCT).ToList();
                    else
                        MessageHelper.Show("No Detail Found.", "No Data");

                    frmSearch.ItemsSource = listClient;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #endregion

        #region Implementation of BaseControl

        /// <summary>
        /// Members expected by the window base: an empty title and the output combo as the default
        /// focus target.
        /// </summary>
        public string GetTitle()
        {
            return string.Empty;
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return cboSendOutputto; }
        }

        #endregion

        #region IDisposable Members

        /// <summary>
        /// Aborts both service clients and detaches their callbacks first, so a late completion
        /// does not run against controls nulled further down. Removing a newly created delegate
        /// works because delegates for the same target and method compare equal. Lists, strings,
        /// handlers and named controls are then released, ending with Content and DataContext.
        /// </summary>
        public void Dispose()
        {
            if (objMaster != null)
            {
                objMaster.Abort();
                objMaster.getExchangeDetailsCompleted -= new EventHandler<getExchangeDetailsCompletedEventArgs>(objMaster_getExchangeDetailsCompleted);
                objMaster.getProductMasterCompleted -= new EventHandler<getProductMasterCompletedEventArgs>(objMaster_getProductMasterCompleted);
                objMaster = null;
            }
            if (objQuanevo != null)
            {
                objQuanevo.Abort();
                objQuanevo.getBeneficiaryPOADosFileCompleted -= new EventHandler<getBeneficiaryPOADosFileCompletedEventArgs>(objQuanevo_getBeneficiaryPOADosFileCompleted);
                objQuanevo.getBenMasterCompleted -= new EventHandler<getBenMasterCompletedEventArgs>(objQuanevo_getBenMasterCompleted);
                objQuanevo.getClientAccFilterCompleted -= new EventHandler<getClientAccFilterCompletedEventArgs>(objQuanevo_getClientAccFilterCompleted);
                objQuanevo.getAllCompaniesCompleted -= new EventHandler<getAllCompaniesCompletedEventArgs>(objQuanevo_getAllCompaniesCompleted);
                objQuanevo = null;
            }
            lcFieldHeader = null;
            lcFieldName = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            tcProductcode = null;
            _FinalString = null;
            strError = null;
            SelectedText = null;
            lcFilter = null;
            gcFileName = null;

            _listBenMaster = null;
            _listExchange = null;
            _listProductMaster = null;
            listClient = null;
            _listAllCompanies = null;
            objBeneficiaryPOAStockEntity = null;
            loSelectedList = null;

            cboSendOutputto.ItemsSource = null;
            cboExchange.ItemsSource = null;
            leProduct.ItemsSource = null;
            cboCompanies.ItemsSource = null;
            cboAscendingdata.ItemsSource = null;
            cboSendOutputto.SelectedIndexChanged -= new RoutedEventHandler(cboSendOutputto_SelectedIndexChanged);


            // Only chkAlphabeticalSelect and chkEntireExchange are null-checked here; the check
            // boxes detached below are dereferenced directly.
            if (chkAlphabeticalSelect != null)
            {
                chkAlphabeticalSelect.Checked -= new RoutedEventHandler(chkAlphabeticalSelects_Checked);
                chkAlphabeticalSelect.Loaded -= new RoutedEventHandler(chkAlphabeticalSelects_Loaded);
                chkAlphabeticalSelect.Unchecked -= new RoutedEventHandler(chkAlphabeticalSelects_Unchecked);
                chkAlphabeticalSelect = null;
            }

            cboDPCode.EditValueChanged -= new EditValueChangedEventHandler(cboDPCode_EditValueChanged);

            if (chkEntireExchange != null)
            {
                chkEntireExchange.Checked -= new RoutedEventHandler(chkEntireExchange_Checked);
                chkEntireExchange.Unchecked -= new RoutedEventHandler(chkEntireExchange_Unchecked);
                chkEntireExchange = null;
            }

            chkentireDP.Checked -= new RoutedEventHandler(chkentireDP_Checked);
            chkentireDP.Unchecked -= new RoutedEventHandler(chkentireDP_Unchecked);

            chkEntireDate.Checked -= new RoutedEventHandler(chkEntireDate_Checked);
            chkEntireDate.Unchecked -= new RoutedEventHandler(chkEntireDate_Unchecked);

            chkProductSelect.Checked -= new RoutedEventHandler(chkProductSelect_Checked);
            chkProductSelect.Unchecked -= new RoutedEventHandler(chkProductSelect_Unchecked);

            chkEntireAccounts.Checked -= new RoutedEventHandler(chkEntireAccounts_Checked);
            chkEntireAccounts.Unchecked -= new RoutedEventHandler(chkEntireAccounts_Unchecked);
            chkEntireAccounts.Loaded -= new RoutedEventHandler(chkEntireAccounts_Loaded);

            chkUDS.Checked -= new RoutedEventHandler(chkUDS_Checked);
            chkUDS.Unchecked -= new RoutedEventHandler(chkUDS_Unchecked);
            chkUDS.Loaded -= new RoutedEventHandler(chkUDS_Loaded);

            chkRange.Checked -= new RoutedEventHandler(chkRange_Checked);
            chkRange.Unchecked -= new RoutedEventHandler(chkRange_Unchecked);
            chkRange.Loaded -= new RoutedEventHandler(chkRange_Loaded);

            chkEntireCompanies.Checked -= new RoutedEventHandler(chkEntireCompanies_Checked);
            chkEntireCompanies.Unchecked -= new RoutedEventHandler(chkEntireCompanies_Unchecked);

            objBeneficiaryPOAStockEntity = null;
            frmSearch = null;

            chkRange = null;
            chkUDS = null;
            chkEntireAccounts = null;
            chkAlphabeticalSelect = null;

            grdColumnGenerate = null;

            // After this point every named control is null, so no handler of this window may run
            // once Dispose has returned.
            LayoutRoot = null;
            layoutGroup1 = null;
            layoutGroup2 = null;
            layoutGroup3 = null;
            layoutItem1 = null;
            cboSendOutputto = null;
            layoutItem2 = null;
            txtFileName = null;
            layoutItem3 = null;
            spNoOfCopies = null;
            layoutGroup4 = null;
            layoutGroup5 = null;
            layoutItem4 = null;
            chkEntireExchange = null;
            layoutItem5 = null;
            cboExchange = null;
            layoutGroup10 = null;
            layoutItem16 = null;
            chkProductSelect = null;
            layoutItem17 = null;
            leProduct = null;
            laygrpComp = null;
            layoutItemfirm = null;
            chkEntireCompanies = null;
            layoutfirm = null;
            cboCompanies = null;
            layoutGroup9 = null;
            layoutItem14 = null;
            chkOrderData = null;
            layoutItem15 = null;
            cboAscendingdata = null;
            layoutGroup7 = null;
            layoutItem9 = null;
            chkIlliquid = null;
            layoutItem10 = null;
            dtIlliquid = null;
            layoutGroup15 = null;
            layoutGroup8 = null;
            layoutItem11 = null;
            chkEntireDate = null;
            layoutItem12 = null;
            dtStart = null;
            layoutItem13 = null;
            dtEnd = null;
            layoutGroup6 = null;
            layoutItem6 = null;
            chkentireDP = null;
            layoutItem7 = null;
            cboDPCode = null;
            layoutItem8 = null;
            txtDPID = null;
            layoutGroup17 = null;
            layoutItem20 = null;
            layoutItem24 = null;
            dtPOA = null;
            layoutItem54 = null;
            layoutGroup18 = null;

            layoutGroup11 = null;
            layoutItem18 = null;
            txtFrom = null;
            layoutItem19 = null;
            txtTo = null;
            layGroupRangeUDS = null;
            layItemFrom = null;
            butNameFrom = null;
            layoutItem22 = null;
            txtFromClientCode = null;
            layItemTo = null;
            butNameTo = null;
            layoutItem23 = null;
            layoutGroup16 = null;
            navCrud = null;

            _CurrActionControl = null;
            Content = null;
            DataContext = null;
        }

        #endregion
    }
}
