/*
 * Drives a brokerage-slab report screen: the user picks dates, exchanges, book types, products,
 * zones, regions, branches and firms, and the choices are sent to a report service whose rows fill
 * a grid or go to printer, file, DOS or window preview output. The constructor creates the report
 * client, wires the toolbar, builds the grid columns and starts an asynchronous load of the lookup
 * lists, whose callback fills every picker from a positional list of containers. Refresh and the
 * print dialog's OK both write the selections into the shared _ReportData object through
 * AssingValue before calling the service. The completion handler branches on
 * _ReportData.OptOption: null or an unlisted index fills the grid, while 0, 1 and 3 go to
 * PrintFactory. Window preview uses a second client and builds a report object from header texts
 * prepared by AssignReportParameter. Dispose aborts the clients, detaches handlers and drops every
 * reference, so it must be the last call made on the control.
 */
using AppControls;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using FenraTo.MISReportProxy;
using Model;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using FenraTo.AddonProxy;
using System.ComponentModel;
using TalteTra;
using FenraTo.LDErrorWriter;
using DevExpress.Data;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using System.Globalization;
using System.Reflection;
using FenraTo.Web.Reports;

namespace FenraTo.MISReports
{
    public partial class ClientBrokerageSlabDetail : BaseControl, IBaseControl
    {
        /// <summary>
        /// The parameter object is the control's DataContext, so XAML bindings and this property
        /// share one instance; assigning it replaces the DataContext.
        /// </summary>
        public ClientBrokerageSlabDetailParamSC _ReportData
        {
            get { return (this.DataContext as ClientBrokerageSlabDetailParamSC); }
            set { this.DataContext = value; }
        }
        /// <summary>
        /// The grid's ItemsSource doubles as the result list; the getter yields null when the
        /// source is not a List of this type, and the Excel export treats null as "no record".
        /// </summary>
        public List<ClientBrokerageSlabDetailSC> _ClientBrokSlabDetailDataList
        {
            get { return dgvClientBrokSlabDetail.ItemsSource as List<ClientBrokerageSlabDetailSC>; }
            set { dgvClientBrokSlabDetail.ItemsSource = value; }
        }

        #region Varaibles   

        /// <summary>
        /// loWebSrv loads the lookup lists once, objService fetches data for the grid and for
        /// printer, file and DOS output, _ProxyReport serves window preview, and mOptionHistory
        /// logs which action the user took; Dispose aborts whichever of them exist.
        /// </summary>
        QuanevoDataServiceClient loWebSrv = null;
        MyServiceClient _ProxyReport = null;
        MISReportsServiceClient objService = null;
        AddonServiceClient mOptionHistory = null;
        ReportPreviewModel model = null;
        BillPrintOption usrBillPrintOption = null;
        /// <summary>
        /// Replaced by the object the print dialog passes on OK; its OutputIndex decides which
        /// client is called and which branch the completion handler takes.
        /// </summary>
        PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        BaseDXWindow dxWindow = null;




        /// <summary>
        /// Master lists kept from the lookup load: exchange and product counts are compared with
        /// selection counts to set the "entire" flags, branches are filtered by region code, and
        /// book types by exchange.
        /// </summary>
        List<Booktype> _BookType;
        List<GetRegionMaster> _Regioncode;
        List<GetBranchMaster> _Branchcode;
        List<GetZonalMaster> _ZonalMaster;
        List<GetProductMaster> _prodMaster;
        List<getExchangemaster> _ExchangMaster;
        /// <summary>
        /// Book types currently offered for the selected exchanges; stays null until the exchange
        /// popup handler has run, which keeps the book-type selection handler from comparing counts
        /// too early.
        /// </summary>
        List<Model.Booktype> TempBookTypeList;


        SearchBox mGridGenrater = null;
        ComboBoxSource mComboBoxSource = null;
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Set to 1 while the all-firm checkbox is ticked; Refresh then skips the firm check and
        /// the report header prints "All Firm".
        /// </summary>
        int isFirmChecked = 0;
        /// <summary>
        /// Header texts for the window preview, filled by AssignReportParameter from the
        /// abbreviated filter strings or an "All ..." wording.
        /// </summary>
        string lcProductMessage = string.Empty;
        string lcBookTypeMessage = string.Empty;
        string lcBranchMessage = string.Empty;
        string lcRegionMessage = string.Empty;
        string lcZoneMessage = string.Empty;
        string lcExchMessage = string.Empty;
        /// <summary>
        /// Working strings for the Excel header and export call and for the grid column layout;
        /// kept as fields and set to null in Dispose.
        /// </summary>
        string sRepHdr = string.Empty;
        string lcFieldname = string.Empty;
        string lcColorStyle = string.Empty;
        string lcStr = string.Empty;
        string lcFieldHeader = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcFieldName = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;


        /// <summary>
        /// Lists built by AssignReportParameter from the comma-separated filter strings in
        /// _ReportData.
        /// </summary>
        List<string> lcZone = null;
        List<string> lcRegion = null;
        List<string> lcBranch = null;
        List<string> lcBookType = null;
        List<string> lcProdCat = null;
        List<string> lcExchCat = null;
        #endregion

        /// <summary>
        /// The order matters: _ReportData must exist before FillDetails writes the dates into it
        /// and before the lookup callback writes the branch and region filters.
        /// </summary>
        public ClientBrokerageSlabDetail()
        {
            InitializeComponent();
            _ReportData = new ClientBrokerageSlabDetailParamSC();
            _CurrActionControl = BtnBasic; // initial key binding

            // Created here because Refresh and the print OK handler subscribe to this client
            // directly without creating it.
            objService = ServiceFactory.CreateMISReportsClient();
            CrudNavigation();
            ShortCutBind();
            // This fixed product list is only shown until the lookup load completes, when the
            // callback replaces it with the server's product master.
            FillProductComBoBox();
            FillDetails();
            GenerateBrowseWindow();
        }
        /// <summary>
        /// Returns true when the end date is not before the start date, equal dates included;
        /// otherwise it shows a message focused on a date picker and returns false. Only the print
        /// OK handler calls it.
        /// </summary>
        private bool ErrorPopupFunction()
        {
            if (ddpToDate.DateTime < ddpFromDate.DateTime)
            {
                MessageHelper.Show("End Date cannot be Less than Start Date", "End Date Problem", ddpToDate);
                return false;
            }
            if (ddpFromDate.DateTime > ddpToDate.DateTime)
            {
                MessageHelper.Show("From Date cannot be greater than Start Date", "End Date Problem", ddpFromDate);
                return false;
            }
            return true;
        }
        #region Common Function
        /// <summary>
        /// Routes the toolbar's refresh, Excel, print and info actions to this screen; each lambda
        /// returns true whatever the action did.
        /// </summary>
        private void CrudNavigation()
        {
            BtnBasic.RefreshFunc = () => { RefreshClick("Screen"); return true; };
            BtnBasic.ExportToExcelFunc = () => { BtnBasic_ExcelClick(); return true; };
            BtnBasic.PrintFunc = () => { BtnBasic_PrintClick(); return true; };
            BtnBasic.InfoFunc = () => { InfoClick(); return true; };
        }

        /// <summary>
        /// Builds the print option dialog with every section hidden except the number of copies,
        /// then shows it modally; the flow continues in the OK handler, and the Closed handler
        /// drops the window reference.
        /// </summary>
        private void BtnBasic_PrintClick()
        {
            usrBillPrintOption = new BillPrintOption(" ");
            usrBillPrintOption.Loaded += usrBillPrintOption_Loaded;
            usrBillPrintOption.lytNoofCopies.Visibility = Visibility.Visible;
            usrBillPrintOption.lytGrpClient.Visibility = Visibility.Collapsed;
            usrBillPrintOption.lytItemEntAcc.Visibility = Visibility.Collapsed;
            usrBillPrintOption.lytitmBrokageA.Visibility = Visibility.Collapsed;
            usrBillPrintOption.lytitmBrokageB.Visibility = Visibility.Collapsed;
            usrBillPrintOption.lytGrpCompany.Visibility = Visibility.Collapsed;
            usrBillPrintOption.lytGrpSubClient.Visibility = Visibility.Collapsed;
            usrBillPrintOption.lytGrpReportOutput.Visibility = Visibility.Collapsed;
            // Default file name, copied into _ReportData.cFileName when the user confirms the
            // dialog.
            usrBillPrintOption.ctxtFilename.Text = "CLIENTBROKSLABDETAIL";
            usrBillPrintOption.OkClickEvent += usrBillPrintOption_OkClickEvent;
            SetFocus(usrBillPrintOption);
            // The dialog's OK navigation control becomes the window's action control, so its key
            // bindings act on the dialog rather than on this screen.
            dxWindow = new BaseDXWindow { _CurrActionControl = usrBillPrintOption.navPrintOk, Title = "Client Brok. Slab Details", Content = usrBillPrintOption };
            dxWindow.Closed += dxWindow_Closed;
            dxWindow.ShowDialog();
        }

        /// <summary>
        /// Exports the grid as currently shown whenever a result list exists, even an empty one; a
        /// null list, as left after a failed fetch, only shows a message. The option history call
        /// is fired first and its result is not awaited.
        /// </summary>
        private void BtnBasic_ExcelClick()
        {
            if (_ClientBrokSlabDetailDataList != null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("MISReports", "Client Brokerage Compare - Brokerage Slab Comparison - Refresh Click", 1756, null);
                this.Cursor = Cursors.Wait;
                var _gridToExport = dgvClientBrokSlabDetail;
                // The header reflects whatever _ReportData holds at export time.
                sRepHdr = GenReportHeader();
                lcFieldname = string.Empty;
                lcColorStyle = string.Empty;
                lcStr = ExportToExcel.ExportDataGrid(_gridToExport,
                                                            "ClientBrokSlabDetails",
                                                            "ClientBrokSlabDetails",
                                                            sRepHdr,
                                                            CurrentCompany.Telnofen,
                                                            lcFieldname,
                                                            lcColorStyle,
                                                            AppResources.XLVersion);
                // The export returns a message string, which is shown only when it is not blank;
                // the cursor is reset either way.
                if (!string.IsNullOrWhiteSpace(lcStr))
                    MessageHelper.Show(lcStr, "Excel");
                this.Cursor = Cursors.Arrow;
            }
            else
            {
                MessageHelper.Show("No Record to Export", "No Record Found");
            }
        }

        /// <summary>
        /// Joins the company's financial year, the date range and each filter into one string whose
        /// "|" marks separate header lines. Each filter prints "All ..." when its flag converts to
        /// 1, else its codes: NENTIREEXCHANGE 1 gives "Exchange :All Exchange", while 0 with
        /// CEXCHANGECODE "A,B" gives "Exchange :A,B". The firm part reads isFirmChecked instead of
        /// a flag in _ReportData. The result is also stored in sRepHdr.
        /// </summary>
        private string GenReportHeader()
        {
            sRepHdr = "Client Brokerage Slab Details for the Financial Year : " + CurrentCompany.FinancialYear + "|Dates :" + _ReportData.DSTARTDATE.ToString("dd/MM/yyyy") + " To :" + _ReportData.DENDDATE.ToString("dd/MM/yyyy") + "|Exchange :" + (Convert.ToInt16(_ReportData.NENTIREEXCHANGE) == 1 ? "All Exchange" : _ReportData.CEXCHANGECODE) + " -:- Book Type :" + (Convert.ToInt16(_ReportData.NENTIREBOOKTYPE) == 1 ? "All BookType" : _ReportData.CBOOKTYPECODE) + " -:- Zone :" + (Convert.ToInt16(_ReportData.NENTIREZONE) == 1 ? "All Zone" : _ReportData.CZONEFILTER) + " -:- Region :" + (Convert.ToInt16(_ReportData.NENTIREREGION) == 1 ? "All Region" : _ReportData.CREGIONFILTER) + "|Branch :" + (Convert.ToInt16(_ReportData.NENTIREBRANCH) == 1 ? "All Branch" : _ReportData.CBRANCHFILTER) + " -:- Product :" + (Convert.ToInt16(_ReportData.NENTIREPRODUCT) == 1 ? "All Product" : _ReportData.CPRODUCTNAME) + "-:-Firm :" + (Convert.ToInt16(isFirmChecked) == 1 ? "All Firm" : _ReportData.CFIRMFILTER);
            return sRepHdr;
        }
        /// <summary>
        /// Builds the grid columns from six "|"-separated strings aligned by position, each holding
        /// 29 entries; entry 15, for instance, is header "Turnover", field NJOBBTURN, width 90,
        /// type N2, visible Y, no summary. Adding or removing a column means editing all six
        /// strings at the same position.
        /// </summary>
        private void GenerateBrowseWindow()
        {
            mGridGenrater = new SearchBox();
            lcFieldHeader = string.Empty;
            lnColumnWidth = string.Empty;
            lcDataType = string.Empty;
            lcFieldName = string.Empty;
            lcColumnVisible = string.Empty;
            lcColumnSummary = string.Empty;
            lcFieldHeader = "Client Code|Client Name|Exch Code|Book Code|Book Type|Branch Code|Family Code|Sub Group|Terminal Code|Sub Family|Dealer Code|Team Leader|Introducer|Relation|Turnover|Brokerage|Date Upto|Slab Applicable|Start Date Upto|#. Days|Turnover Daily Average|Brokerage Daily Average|Turnover Inc-Dec|Brokerage Inc-Dec|Branch name|Region code|Region name|Zonal code|Zonal Name";
            lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|D|C|D|N|N2|N2|N2|N2|C|C|C|C|C";
            lcFieldName = "CCLIENTCODE|CCLIENTNAME|CEXCHCODE|CBOOKTYPECODE|CBOOKTYPE|CBRANCHCODE|CFAMILYCODE|CSUBGROUPCODE|CTERMINALCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADERCODE|CINTRODUCERCODE|CRELATIONSHIPCODE|NJOBBTURN|NJOBBBROK|DVALIDUPTO|CBROKCODE|DSTARTDATE|NNOOFDAYS|NAVGTO|NAVGBRKG|NINCDCRTO|NINCDCRBRKG|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME";
            lnColumnWidth = "80|215|90|90|90|90|90|90|90|90|90|90|90|90|90|80|90|100|90|90|90|90|90|90|120|90|90|90|90";
            lcColumnVisible = "Y|Y|Y|N|Y|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|N|N|Y|Y|Y|Y|N|N|N|N|N";
            lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            mGridGenrater.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, dgvClientBrokSlabDetail, "", false, "", "");
        }


        /// <summary>
        /// Four fixed product entries shown before the lookup load finishes; AssingValue casts
        /// selected products to GetProductMaster, so it needs the server list to have replaced
        /// these.
        /// </summary>
        private void FillProductComBoBox()
        {
            mComboBoxSource = new ComboBoxSource();
            mComboBoxSource.Add(new ComboBoxData() { CValueMember = "11", DisplayMember = "DEFAULT PRODUCT" });
            mComboBoxSource.Add(new ComboBoxData() { CValueMember = "12", DisplayMember = "JOBBING & ARTBIT" });
            mComboBoxSource.Add(new ComboBoxData() { CValueMember = "13", DisplayMember = "SQUARE OF-DORLELIO" });
            mComboBoxSource.Add(new ComboBoxData() { CValueMember = "14", DisplayMember = "SSAS" });
            {
                cbcProdCat.ItemsSource = mComboBoxSource;
            }
        }
        /// <summary>
        /// Enables the product and firm pickers and disables the zone, region and branch pickers,
        /// so the preview header reads "All Zone", "All Region" and "All Branch" until a checkbox
        /// is cleared. IsLoading stays set until the lookup callback clears it.
        /// </summary>
        public void FillDetails()
        {
            cbcProdCat.IsEnabled = true;
            leRegion.IsEnabled = false;
            leBranch.IsEnabled = false;
            cbcZone.IsEnabled = false;
            cbcFirm.IsEnabled = true;
            IsLoading = true;
            // ParseExact throws a FormatException if the company dates are not in dd/MM/yyyy form.
            _ReportData.DSTARTDATE = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            _ReportData.DENDDATE = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            loWebSrv = ServiceFactory.CreateQuanevoDataClient();
            loWebSrv.getBrokergeDetailsCompleted += loWebSrv_getBrokergeDetailsCompleted;
            loWebSrv.getBrokergeDetailsAsync(null);
        }

        /// <summary>
        /// Shows the shortcut list that ShortCutBind loaded into ShortcutKeyInfo.
        /// </summary>
        private bool InfoClick()
        {
            ShowShortcutKeyInfo = true;
            return true;

        }
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
        /// <summary>
        /// Checks book type text, then exchange text, then, unless all firms are ticked, firm text;
        /// the first empty one shows a message and returns without calling the service. Both
        /// passing paths do the same: copy selections, show the loading state, start the timer and
        /// request data.
        /// </summary>
        private void RefreshClick(string p_Opt)
        {
            try
            {
                if (string.IsNullOrEmpty(cbcBookType.Text))
                {
                    MessageHelper.Show("BookType Cannot Left Empty"); return;
                }
                else
                    if (string.IsNullOrEmpty(cbcExchange.Text))
                {
                    MessageHelper.Show("Exchange Cannot Left Empty"); return;
                }
                else
                {
                    if (isFirmChecked == 0)
                    {
                        if (!string.IsNullOrEmpty(cbcFirm.Text))
                        {
                            AssingValue();
                            IsLoading = true;
                            myFlipper.StartTimer();
                            // A null OptOption routes the completion handler to its default
                            // branch, which fills the grid instead of printing.
                            _ReportData.OptOption = null;
                            // The handler detaches itself when it runs, so it is attached again on
                            // every request.
                            objService.getclientbrokslabdtlCompleted += new EventHandler<MISReportProxy.getclientbrokslabdtlCompletedEventArgs>(objService_getclientbrokslabdtlCompleted);
                            objService.getclientbrokslabdtlAsync(_ReportData, null);
                        }
                        else
                        {
                            MessageHelper.Show("FirmNumber Cannot Left Empty"); return;
                        }
                    }
                    else
                    {
                        AssingValue();
                        IsLoading = true;
                        myFlipper.StartTimer();
                        _ReportData.OptOption = null;
                        objService.getclientbrokslabdtlCompleted += new EventHandler<MISReportProxy.getclientbrokslabdtlCompletedEventArgs>(objService_getclientbrokslabdtlCompleted);
                        objService.getclientbrokslabdtlAsync(_ReportData, null);
                    }
                }

            }
            catch (Exception ex)
            {
                // Exceptions are logged but not shown, and IsLoading is left as it was.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Comma-joined product and book-type codes built by AssingValue.
        /// </summary>
        string mproduct = string.Empty;
        string mBookType = string.Empty;
        /// <summary>
        /// Copies the selections into _ReportData. NENTIREEXCHANGE and NENTIREPRODUCT become 1 when
        /// every master item is selected, e.g. 3 of 3 exchanges, else 0. Selected product codes 1
        /// and 3 become "1,3," and then "1,3"; an empty selection yields an empty string. It needs
        /// the lookup load to have set _ExchangMaster and _prodMaster.
        /// </summary>
        private void AssingValue()
        {
            _ReportData.CTRANSACTIONTYPE = Convert.ToString(cmboType.SelectedItemValue);
            if (_ExchangMaster.Count == cbcExchange.SelectedItems.Count)
            {
                _ReportData.NENTIREEXCHANGE = 1;
            }
            else
            {
                _ReportData.NENTIREEXCHANGE = 0;
            }
            if (_prodMaster.Count == cbcProdCat.SelectedItems.Count)
            {
                _ReportData.NENTIREPRODUCT = 1;
            }
            else
            {
                _ReportData.NENTIREPRODUCT = 0;
            }
            mproduct = string.Empty;
            var lcArray = cbcProdCat.SelectedItems;

            for (int i = 0; i <= lcArray.Count - 1; i++)
            {
                // Each selected item must be a GetProductMaster, which holds once the lookup
                // callback has replaced the fixed product list.
                var lcList = (GetProductMaster)lcArray[i];
                mproduct = mproduct + lcList.NPRODUCTCODE + ",";
            }
            // Drops the trailing comma left by the loop; the length test keeps an empty selection
            // from calling Substring with a negative length.
            if (mproduct.Length > 0)
                mproduct = mproduct.Substring(0, mproduct.Length - 1);
            _ReportData.CTEMPPRODUCTTYPE = mproduct;

            mBookType = string.Empty;
            var lcArray1 = cbcBookType.SelectedItems;
            for (int i = 0; i <= lcArray1.Count - 1; i++)
            {
                // Book types are passed to the service by GroupCode, not by their display text.
                var BookType = (Booktype)lcArray1[i];
                mBookType = mBookType + BookType.GroupCode + ",";

            }
            if (mBookType.Length > 0)
                mBookType = mBookType.Substring(0, mBookType.Length - 1);
            _ReportData.CTEMPBOOOKTYPE = mBookType;
        }
        /// <summary>
        /// Shortened filter texts for the window-preview header, set by AssignReportParameter.
        /// </summary>
        string lcSelZone = string.Empty; string lcSelRegion = string.Empty; string lcSelBranch = string.Empty; string lcBookTypSel = string.Empty; string lcProdCatSel = string.Empty; string lcExchCatSel = string.Empty;
        /// <summary>
        /// Shortens each comma-separated filter for the preview header. Zone, region and branch
        /// keep three items and add "..." when there are more than two, so "Z1,Z2,Z3,Z4" becomes
        /// "Z1,Z2,Z3..."; book type, product and exchange keep two and add "..." when there is more
        /// than one, so "N,F,C" becomes "N,F...". Split throws if any of the six strings is null.
        /// </summary>
        private void AssignReportParameter()
        {
            // Report Selection criteria


            string[] lcZone = _ReportData.CZONEFILTER.Split(',');
            // The local array shadows the list field of the same name; "this." selects the field.
            this.lcZone = new List<string>(lcZone);
            lcSelZone = string.Empty;
            if (this.lcZone.Count > 2)
            {
                this.lcSelZone = lcZone[0] + "," + lcZone[1] + "," + lcZone[2] + "...";
            }
            else
            {
                lcSelZone = _ReportData.CZONEFILTER;
            }

            string[] lcRegion = _ReportData.CREGIONFILTER.Split(',');
            this.lcRegion = new List<string>(lcRegion);
            lcSelRegion = string.Empty;
            if (this.lcRegion.Count > 2)
            {
                this.lcSelRegion = lcRegion[0] + "," + lcRegion[1] + "," + lcRegion[2] + "...";
            }
            else
            {
                lcSelRegion = _ReportData.CREGIONFILTER;
            }

            string[] lcBranch = _ReportData.CBRANCHFILTER.Split(',');
            this.lcBranch = new List<string>(lcBranch);
            lcSelBranch = string.Empty;
            if (this.lcBranch.Count > 2)
            {
                this.lcSelBranch = lcBranch[0] + "," + lcBranch[1] + "," + lcBranch[2] + "...";
            }
            else
            {
                lcSelBranch = _ReportData.CBRANCHFILTER;
            }

            string[] lcBookType = _ReportData.CBOOKNAME.Split(',');
            this.lcBookType = new List<string>(lcBookType);
            lcBookTypSel = string.Empty;
            if (this.lcBookType.Count > 1)
            {
                lcBookTypSel = lcBookType[0] + "," + lcBookType[1] + "...";
            }
            else
            {
                lcBookTypSel = _ReportData.CBOOKNAME;
            }

            string[] lcProdCat = _ReportData.CPRODUCTNAME.Split(',');
            this.lcProdCat = new List<string>(lcProdCat);
            lcProdCatSel = string.Empty;
            if (this.lcProdCat.Count > 1)
            {
                lcProdCatSel = lcProdCat[0] + "," + lcProdCat[1] + "...";
            }
            else
            {
                lcProdCatSel = _ReportData.CPRODUCTNAME;
            }

            string[] lcExchCat = _ReportData.CEXCHANGECODE.Split(',');
            this.lcExchCat = new List<string>(lcExchCat);
            lcExchCatSel = string.Empty;
            if (this.lcExchCat.Count > 1)
            {
                lcExchCatSel = lcExchCat[0] + "," + lcExchCat[1] + "...";
            }
            else
            {
                lcExchCatSel = _ReportData.CEXCHANGECODE;
            }

            // Exchange, book type and product choose "All ..." from their flags, while zone,
            // region and branch choose it from whether their picker is disabled, which the
            // checkboxes control.
            lcExchMessage = _ReportData.NENTIREEXCHANGE == 1 ? "All Exchange" : lcExchCatSel;
            lcZoneMessage = cbcZone.IsEnabled == false ? "All Zone" : lcSelZone;
            lcRegionMessage = leRegion.IsEnabled == false ? "All Region" : lcSelRegion;
            lcBranchMessage = leBranch.IsEnabled == false ? "All Branch" : lcSelBranch;
            lcBookTypeMessage = _ReportData.NENTIREBOOKTYPE == 1 ? "All Book Type" : lcBookTypSel;
            lcProductMessage = _ReportData.NENTIREPRODUCT == 1 ? "All Product" : lcProdCatSel;


        }

        #endregion
        #region ShortCutKeys For BillPrintOption
        /// <summary>
        /// Removes the PDF export and e-mail entries from the dialog's output choices, leaving the
        /// rest in their original order.
        /// </summary>
        void usrBillPrintOption_Loaded(object sender, RoutedEventArgs e)
        {
            usrBillPrintOption.ccboOutput.ItemsSource = (usrBillPrintOption.Resources["ComboFill"] as PrintComboSC).PrintOutputSC.Select(Y => Y).Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString() && Z.CValueMember != PrintOutputSC.Email.ToString()).ToList();
        }
        void dxWindow_Closed(object sender, EventArgs e)
        {
            dxWindow = null;
        }
        /// <summary>
        /// Closes the dialog, logs the chosen output, then copies the output index, file name and
        /// the product and book-type display texts into _ReportData. OutputIndex 2 goes to the
        /// preview client; any other index goes to objService, whose handler prints for 0, 1 and 3.
        /// The request is sent only when the dates pass ErrorPopupFunction.
        /// </summary>
        void usrBillPrintOption_OkClickEvent(object sender, EventArgs e)
        {
            // The dialog raises OK with its PrintOptionsSC as sender.
            _PrintOptionsSC = (PrintOptionsSC)sender;
            dxWindow.Content = null;
            dxWindow.Close();
            usrBillPrintOption = null;
            // Maps 0 to "Printer", 1 to "File", 2 to "Window Preview", 3 to "Dos Preview" and any
            // other index to an empty string.
            _PrintOptionsSC.PrintOption = _PrintOptionsSC.OutputIndex == 0 ? "Printer" : _PrintOptionsSC.OutputIndex == 1 ? "File" : _PrintOptionsSC.OutputIndex == 2 ? "Window Preview" : (_PrintOptionsSC.OutputIndex == 3) ? "Dos Preview" : "";
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
            mOptionHistory.OptionHistoryAsync("MISReports", "Client Brokerage Compare - Brokerage Slab Comparison - Print Click ( " + _PrintOptionsSC.PrintOption + " )", 1756, null);
            _ReportData.OptOption = _PrintOptionsSC.OutputIndex;
            _ReportData.cFileName = _PrintOptionsSC.cFileName;
            // These display texts, not codes, are what AssignReportParameter splits for the
            // preview header.
            _ReportData.CPRODUCTNAME = cbcProdCat.Text;
            _ReportData.CBOOKNAME = cbcBookType.Text;
            if (ErrorPopupFunction())
                if (_PrintOptionsSC.PrintOption != null)
                {

                    IsLoading = true;
                    AssingValue();
                    if (_PrintOptionsSC.OutputIndex != 2)
                    {
                        objService.getclientbrokslabdtlCompleted += new EventHandler<MISReportProxy.getclientbrokslabdtlCompletedEventArgs>(objService_getclientbrokslabdtlCompleted);
                        objService.getclientbrokslabdtlAsync(_ReportData, null);
                    }
                    else if (_PrintOptionsSC.OutputIndex == 2)
                    {
                        _ProxyReport = ServiceFactory.CreateMyReportsClient();
                        _ProxyReport.getclientbrokslabdtlCompleted += new EventHandler<ReportDataProxy.getclientbrokslabdtlCompletedEventArgs>(_ProxyReport_getclientbrokslabdtlCompleted);
                        _ProxyReport.getclientbrokslabdtlAsync(_ReportData, null);
                    }
                    else
                        MessageHelper.Show("Output Type not Selected");
                }
        }
        #endregion
        /// <summary>
        /// Sets NENTIREBOOKTYPE to 1 when every offered book type is selected, e.g. 4 of 4, else 0;
        /// it does nothing until the exchange popup handler has set TempBookTypeList.
        /// </summary>
        private void cbcBookType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (TempBookTypeList != null)
            {
                if (TempBookTypeList.Count == cbcBookType.SelectedItems.Count)
                {
                    _ReportData.NENTIREBOOKTYPE = 1;
                }
                else
                {
                    _ReportData.NENTIREBOOKTYPE = 0;
                }
            }
        }
        /// <summary>
        /// Checked selects every zone, disables the picker and sets NENTIREZONE to 1; unchecked
        /// re-enables it and sets 0 but keeps the current selection. A null value is ignored.
        /// </summary>
        private void chkZone_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (e.NewValue != null)
            {
                bool isChkbox = (bool)e.NewValue;
                if (isChkbox == true)
                {
                    _ReportData.NENTIREZONE = 1;
                    cbcZone.SelectAllItems();
                    cbcZone.IsEnabled = false;
                }
                else
                {
                    cbcZone.IsEnabled = true;
                    _ReportData.NENTIREZONE = 0;
                }
            }
        }
        /// <summary>
        /// Checked sets NENTIREREGION to 1, disables the region picker, clears each region's
        /// NSelect flag and rebuilds the branch list as the branches of every region in region
        /// order. Regions R1 with B1, B2 and R2 with B3 give B1, B2, B3 and branch text "B1"; no
        /// matches give empty text. If the region list is not loaded, objl is null, and the
        /// exception is caught and logged.
        /// </summary>
        private void chkRegion_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (e.NewValue != null)
            {
                bool isChkbox = (bool)e.NewValue;
                if (isChkbox == true)
                {
                    try
                    {
                        _ReportData.NENTIREREGION = 1;
                        leRegion.IsEnabled = false;
                        object objl = leRegion.ItemsSource;
                        if (!string.IsNullOrWhiteSpace(objl.ToString()))
                        {
                            mobj = new List<GetBranchMaster>();
                            foreach (GetRegionMaster obj in objl as IEnumerable<GetRegionMaster>)
                            {
                                obj.NSelect = false;
                                GetRegionMaster leRegionSelectedItem = obj;
                                mobj.AddRange(_Branchcode.Where(x => x.CROCODE == leRegionSelectedItem.CROCODE).ToList<GetBranchMaster>());
                                leBranch.ItemsSource = mobj;
                                leBranch.Text = mobj.Count == 0 ? "" : (mobj.FirstOrDefault().BRANCHCODE);
                            }
                        }

                    }
                    catch (Exception ex)
                    {
                        LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                    }

                }
                else
                {
                    leRegion.IsEnabled = true;
                    _ReportData.NENTIREREGION = 0;
                }
            }
        }

        /// <summary>
        /// Checked disables the firm picker, selects all firms, clears its text and sets
        /// isFirmChecked, so Refresh skips the firm check. Unchecked re-enables it and resets
        /// CFIRMFILTER to the current company's firm number.
        /// </summary>
        private void chkFirm_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (e.NewValue != null)
            {
                bool isChkbox = (bool)e.NewValue;
                if (isChkbox == true)
                {
                    cbcFirm.IsEnabled = false;
                    isFirmChecked = 1;
                    cbcFirm.SelectAllItems();
                    cbcFirm.Text = string.Empty;
                }
                else
                {
                    cbcFirm.IsEnabled = true;
                    isFirmChecked = 0;
                    _ReportData.CFIRMFILTER = CurrentCompany.Firmnumber.ToString();
                }
            }
        }
        /// <summary>
        /// Sets NENTIREBRANCH and enables or disables the branch picker; the branch selection
        /// itself is left unchanged.
        /// </summary>
        private void chkBranch_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (e.NewValue != null)
            {
                bool isChkbox = (bool)e.NewValue;
                if (isChkbox == true)
                {
                    _ReportData.NENTIREBRANCH = 1;
                    leBranch.IsEnabled = false;
                }
                else
                {
                    leBranch.IsEnabled = true;
                    _ReportData.NENTIREBRANCH = 0;
                }
            }
        }
        /// <summary>
        /// Also called with null arguments by the lookup callback. An empty exchange selection is
        /// replaced by the first exchange, so one is always chosen; otherwise DataSelection
        /// receives the exchange combo, the book-type combo and the master book types, and
        /// NENTIREBOOKTYPE is set from the count of book types it leaves offered.
        /// </summary>
        private void cbcExchange_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (cbcExchange.SelectedItems != null)
            {
                if (cbcExchange.SelectedItems.Count >= 0)
                {
                    if (cbcExchange.SelectedItems.Count == 0)
                        cbcExchange.SelectedIndex = 0;
                    else
                    {
                        DataSelection.cbcExchangeSelectedValue(cbcExchange, cbcBookType, this._BookType);
                        TempBookTypeList = cbcBookType.ItemsSource as List<Model.Booktype>;
                        if (TempBookTypeList != null)
                        {
                            if (TempBookTypeList.Count == cbcBookType.SelectedItems.Count)
                            {
                                _ReportData.NENTIREBOOKTYPE = 1;
                            }
                            else
                            {
                                _ReportData.NENTIREBOOKTYPE = 0;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Space toggles a ComboBoxEdit's popup: an open popup closes, a closed one opens.
        /// </summary>
        private void cbcExchange_KeyDown(object sender, KeyEventArgs e)
        {
            Control control = (Control)sender;

            if (e.Key == Key.Space)
            {
                if (control is ComboBoxEdit)
                {
                    ComboBoxEdit comboEdit = (ComboBoxEdit)control;
                    if (comboEdit.IsPopupOpen)
                        comboEdit.ClosePopup();
                    else
                        comboEdit.ShowPopup();
                }
                if (control is LookUpEditBase)
                {
                    LookUpEditBase lookUpEdit = (LookUpEditBase)control;
                    if (lookUpEdit.IsPopupOpen)
                        lookUpEdit.ShowPopup();
                    else
                        lookUpEdit.ClosePopup();
                }

            }

        }

        /// <summary>
        /// The region filter becomes the comma-joined CROCODE of regions whose NSelect is true,
        /// e.g. "R1,R3"; with none ticked it becomes an empty string.
        /// </summary>
        private void leRegion_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (leRegion.ItemsSource == null) return;
            listRegion = leRegion.ItemsSource as List<GetRegionMaster>;
            string str = string.Join(",", listRegion.Where(x => x.NSelect == true).Select(y => y.CROCODE));
            _ReportData.CREGIONFILTER = str;
        }

        /// <summary>
        /// Same as the region handler: ticked branches joined by BRANCHCODE, or an empty string
        /// when none are ticked.
        /// </summary>
        private void leBranch_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (leBranch.ItemsSource == null) return;
            listBranch = leBranch.ItemsSource as List<GetBranchMaster>;
            string str = string.Join(",", listBranch.Where(x => x.NSelect == true).Select(y => y.BRANCHCODE));
            _ReportData.CBRANCHFILTER = str;
        }
        /// <summary>
        /// Focus is deferred so it is applied after the window has finished opening.
        /// </summary>
        private void dxWindow_Opened(object sender, EventArgs e)
        {
            this.DelayedExecute(delegate
            {
                usrBillPrintOption.ccboOutput.Focus();
            });
        }
        #region Method As well as Function event
        List<GetBranchMaster> mobj = null;
        List<GetRegionMaster> listRegion = null;
        List<GetBranchMaster> listBranch = null;
        List<ListContainer> mList = null;
        List<Model.Booktype> lstBookType = null;
        List<GetFirmMaster> lstcboFirmSelection = null;
        List<ClientBrokerageSlabDetailSC> mClientBrokerageSlabDetailSC = null;
        /// <summary>
        /// Only detaches itself; the option history result is not inspected.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
        }


        /// <summary>
        /// Detaches itself first, then decompresses a list of containers whose positions are fixed:
        /// 0 exchanges, 1 book types, 2 products, 3 firms, 4 branches, 5 regions, 6 zones. Each
        /// list is decompressed a second time to fill the matching master field. Any exception is
        /// logged and the pickers after the failing step stay unfilled.
        /// </summary>
        void loWebSrv_getBrokergeDetailsCompleted(object sender, getBrokergeDetailsCompletedEventArgs e)
        {
            loWebSrv.getBrokergeDetailsCompleted -= loWebSrv_getBrokergeDetailsCompleted;
            try
            {
                IsLoading = false;
                mList = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out mList))
                {
                    cbcExchange.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(mList[0].ListItem);
                    _ExchangMaster = DeCompressor.Execute<List<getExchangemaster>>(mList[0].ListItem);
                    cbcExchange.DisplayMember = "CODE";
                    cbcExchange.ValueMember = "CODE";
                    _BookType = DeCompressor.Execute<List<Booktype>>(mList[1].ListItem);
                    // Preselects the first exchange so book types can be filtered for it.
                    cbcExchange.SelectedIndex = 0;
                    for (int i = 0; i <= cbcExchange.SelectedItems.Count - 1; i++)
                    {
                        Model.getExchangemaster cbcExchSelectedItem = (Model.getExchangemaster)cbcExchange.SelectedItems[i];
                        lstBookType = new List<Model.Booktype>();
                        lstBookType.AddRange(_BookType.Where(BookType => BookType.Code == cbcExchSelectedItem.CODE).ToList<Booktype>());
                        cbcBookType.ItemsSource = lcBookType;
                        cbcBookType.DisplayMember = "BookType";
                        cbcBookType.ValueMember = "BookType";
                        cbcBookType.SelectedIndex = 0;
                    }
                    // Runs the exchange popup logic directly so the book-type list and
                    // TempBookTypeList match the preselected exchange.
                    cbcExchange_PopupClosed(null, null);
                    cbcProdCat.ItemsSource = DeCompressor.Execute<List<GetProductMaster>>(mList[2].ListItem);
                    _prodMaster = DeCompressor.Execute<List<GetProductMaster>>(mList[2].ListItem);
                    cbcProdCat.DisplayMember = "CPRODUCTDESCRIPTION";
                    cbcProdCat.ValueMember = "NPRODUCTCODE";
                    // Preselects the product with code 0; when there is none, IndexOf(null) gives
                    // -1 and nothing is selected, and SingleOrDefault throws if two products have
                    // code 0.
                    cbcProdCat.SelectedIndex = _prodMaster.IndexOf(_prodMaster.Where(x => x.NPRODUCTCODE == 0).SingleOrDefault());

                    cbcFirm.ItemsSource = DeCompressor.Execute<List<GetFirmMaster>>(mList[3].ListItem);
                    cbcFirm.DisplayMember = "CUSERFIRMCODE";
                    cbcFirm.ValueMember = "CFIRMNAME";
                    lstcboFirmSelection = (List<GetFirmMaster>)cbcFirm.ItemsSource;
                    // Selects the firm whose CUSERFIRMCODE text equals the company's firm number;
                    // with several matches the last one wins, with none nothing is selected.
                    for (int i = 0; i <= lstcboFirmSelection.Count - 1; i++)
                    {
                        if (lstcboFirmSelection[i].CUSERFIRMCODE.ToString() == CurrentCompany.Firmnumber)
                        {
                            cbcFirm.SelectedIndex = i;
                        }
                    }
                    leBranch.ItemsSource = DeCompressor.Execute<List<GetBranchMaster>>(mList[4].ListItem);
                    _Branchcode = DeCompressor.Execute<List<GetBranchMaster>>(mList[4].ListItem);
                    // The default branch filter is the first branch's code; an empty list makes
                    // FirstOrDefault return null, and the resulting exception lands in the catch
                    // below.
                    _ReportData.CBRANCHFILTER = _Branchcode.FirstOrDefault().BRANCHCODE;

                    leRegion.ItemsSource = DeCompressor.Execute<List<GetRegionMaster>>(mList[5].ListItem);
                    _Regioncode = DeCompressor.Execute<List<GetRegionMaster>>(mList[5].ListItem);
                    _ReportData.CREGIONFILTER = _Regioncode.FirstOrDefault().CROCODE;

                    cbcZone.ItemsSource = DeCompressor.Execute<List<GetZonalMaster>>(mList[6].ListItem);
                    _ZonalMaster = DeCompressor.Execute<List<GetZonalMaster>>(mList[6].ListItem);
                    cbcZone.DisplayMember = "CZOCODE";
                    cbcZone.ValueMember = "CZONAME";
                    // Selects the first zone and then all zones, matching the disabled zone picker
                    // set up in FillDetails.
                    cbcZone.SelectedIndex = 0;
                    cbcZone.SelectAllItems();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Detaches itself and clears the loading state. OptOption 0, 1 and 3 pass the zipped
        /// result to PrintFactory with modes 1, 2 and 4; any other value, including the null set by
        /// Refresh, stops the timer and fills the grid. On a service error the grid source becomes
        /// null, so a later Excel export reports no record.
        /// </summary>
        void objService_getclientbrokslabdtlCompleted(object sender, MISReportProxy.getclientbrokslabdtlCompletedEventArgs e)
        {
            try
            {
                objService.getclientbrokslabdtlCompleted -= objService_getclientbrokslabdtlCompleted;
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    switch (_ReportData.OptOption)
                    {
                        case 0:
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1);
                            break;
                        case 1:
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 2);
                            break;
                        case 3:
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4);
                            break;
                        default:
                            myFlipper.StopTimer();
                            mList = new List<ListContainer>();
                            // The grid is emptied before decompressing, so a failed decompression
                            // leaves no rows instead of those from the previous run.
                            _ClientBrokSlabDetailDataList = new List<ClientBrokerageSlabDetailSC>();
                            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mList))
                            {
                                mClientBrokerageSlabDetailSC = DeCompressor.Execute<List<ClientBrokerageSlabDetailSC>>(mList[0].ListItem);
                                _ClientBrokSlabDetailDataList = mClientBrokerageSlabDetailSC;
                            }
                            break;
                    }
                }
                else
                {
                    myFlipper.StopTimer();
                    _ClientBrokSlabDetailDataList = null;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Prepares the header texts, unpacks the zipped result as .txt, and fills a report
        /// object's parameters, hiding the file, phone, year and address ones; the report is then
        /// handed to ReportModel along with this control. Exceptions are logged and clear the grid.
        /// </summary>
        void _ProxyReport_getclientbrokslabdtlCompleted(object sender, ReportDataProxy.getclientbrokslabdtlCompletedEventArgs e)
        {
            _ProxyReport.getclientbrokslabdtlCompleted -= _ProxyReport_getclientbrokslabdtlCompleted;
            try
            {
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (e.Result != null)
                    {
                        // Needs the six filter strings in _ReportData to be non-null; CPRODUCTNAME
                        // and CBOOKNAME were set by the OK handler just before this request.
                        AssignReportParameter();
                        DeCompressor.UnZipFile(e.Result, ".txt", false);
                        {
                            RptClientBrokerageSlabDetail_old report = new RptClientBrokerageSlabDetail_old();
                            // The zip name without its extension, e.g. "SLAB.zip" becomes "SLAB".
                            report.Parameters["lcFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                            report.Parameters["lcFileName"].Visible = false;
                            report.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                            report.Parameters["pcTelnoFen"].Visible = false;
                            report.Parameters["pcFinancialYear"].Value = CurrentCompany.FinancialYear;
                            report.Parameters["pcFinancialYear"].Visible = false;
                            report.Parameters["pcCompanyAdd"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2; ;
                            report.Parameters["pcCompanyAdd"].Visible = false;
                            report.Parameters["hdExchange"].Value = lcExchMessage;
                            report.Parameters["hdBookType"].Value = lcBookTypeMessage;
                            report.Parameters["hdZone"].Value = lcZoneMessage;
                            report.Parameters["hdRegion"].Value = lcRegionMessage;
                            report.Parameters["hdBranch"].Value = lcBranchMessage;
                            report.Parameters["Type"].Value = _ReportData.CTYPE;
                            new ReportModel(report, this);

                        }

                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                _ClientBrokSlabDetailDataList = null;
            }
        }

        #endregion
        /// <summary>
        /// Aborts each live client and detaches its handler, unhooks control events, clears item
        /// sources and nulls every field and named control. Any later method or handler that
        /// touches a control will throw NullReferenceException.
        /// </summary>
        public void Dispose()
        {
            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.getBrokergeDetailsCompleted -= loWebSrv_getBrokergeDetailsCompleted;
                loWebSrv = null;
            }
            if (objService != null)
            {
                objService.Abort();
                objService.getclientbrokslabdtlCompleted -= objService_getclientbrokslabdtlCompleted;
                objService = null;
            }
            if (_ProxyReport != null)
            {
                _ProxyReport.Abort();
                _ProxyReport.getclientbrokslabdtlCompleted -= _ProxyReport_getclientbrokslabdtlCompleted;
                _ProxyReport = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
                mOptionHistory = null;
            }
            leBranch.PopupClosed -= leBranch_PopupClosed;
            cbcExchange.KeyDown -= cbcExchange_KeyDown;
            cbcExchange.PopupClosed -= cbcExchange_PopupClosed;
            cbcBookType.SelectedIndexChanged -= cbcBookType_SelectedIndexChanged;
            leRegion.PopupClosed -= leRegion_PopupClosed;
            leBranch.PopupClosed -= leBranch_PopupClosed;

            dgvClientBrokSlabDetail.ItemsSource = null;
            cbcProdCat.ItemsSource = null;
            leRegion.ItemsSource = null;
            leBranch.ItemsSource = null;
            cbcBookType.ItemsSource = null;
            cbcExchange.ItemsSource = null;
            cbcBookType.ItemsSource = null;
            cbcProdCat.ItemsSource = null;
            cbcFirm.ItemsSource = null;
            cbcZone.ItemsSource = null;
            _BookType = null;
            _Regioncode = null;
            _Branchcode = null;
            _ZonalMaster = null;
            _prodMaster = null;
            _ExchangMaster = null;
            TempBookTypeList = null;

            mGridGenrater = null;
            mComboBoxSource = null;
            lstShortcutInfo = null;




            lcZone = null;
            lcRegion = null;
            lcBranch = null;
            lcBookType = null;
            lcProdCat = null;
            lcExchCat = null;
            mobj = null;
            listRegion = null;
            listBranch = null;
            mList = null;
            lstBookType = null;
            lstcboFirmSelection = null;
            mClientBrokerageSlabDetailSC = null;
            lcProductMessage = null;
            lcBookTypeMessage = null;
            lcBranchMessage = null;
            lcRegionMessage = null;
            lcZoneMessage = null;
            lcExchMessage = null;
            sRepHdr = null;
            lcFieldname = null;
            lcColorStyle = null;
            lcStr = null;
            lcFieldHeader = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcFieldName = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            mproduct = null;
            mBookType = null;
            lcSelZone = null;
            lcSelRegion = null;
            lcSelBranch = null;
            lcBookTypSel = null;
            lcProdCatSel = null;
            lcExchCatSel = null;
            usrBillPrintOption = null;
            model = null;
            _PrintOptionsSC = null;
            dxWindow = null;
            _ReportData = null;
            BtnBasic = null;
            cbcBookType = null;
            cbcExchange = null;
            cbcFirm = null;
            cbcProdCat = null;
            cbcZone = null;
            cmboType = null;
            ddpFromDate = null;
            ddpToDate = null;
            dgvClientBrokSlabDetail = null;
            dgvClientBrokSlabDetailView = null;
            lblBranch = null;
            lblFirm = null;
            lblProd = null;
            lblRegion = null;
            leBranch = null;
            leRegion = null;
            lytLegDate = null;
            lytTxnDate = null;
            lytZone = null;
            myFlipper = null;
        }


        /// <summary>
        /// Besides returning the title, pushes the current report header into the grid view's
        /// custom header and sets the tab header.
        /// </summary>
        public string GetTitle()
        {
            dgvClientBrokSlabDetailView.CustomReportHeader = GenReportHeader();
            TabHeader = "Brokerage Slab Comparison Details";
            return "Brokerage Slab Comparison Details";
        }
        /// <summary>
        /// The start-date picker is the control that receives focus first.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return ddpFromDate; }
        }
    }
}
