/*
 * Builds an inspection-of-books report screen that fetches up to sixteen result sets from the MIS
 * report service and shows each in its own grid. The constructor sets up the date parameters, the
 * report selector, the toolbar callbacks, the shortcut list and every grid's columns, in that
 * order. A refresh checks the dates and the selection, clears all grids, and sends one async
 * request per selected report name, passing the name as the user state. Each completion decodes a
 * container of lists and binds each non-empty list to its grid. Excel export gathers only grids
 * that have a source, and Dispose aborts both service clients and releases the controls.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using AppControls;
using FenraTo.MISReportProxy;
using System.Windows.Controls;
using Model;
using DevExpress.Xpf.Grid;
using TalteTra;
using DevExpress.Xpf.Ribbon;
using System.ServiceModel;
using DevExpress.Xpf.Layout.Core;
using FenraTo.AddonProxy;
namespace FenraTo.MISReports
{
    public partial class InspectionOfBooks : BaseControl, IBaseControl
    {
        private GridControl grid1;
        private MISReportsServiceClient _proxy = null;
        /// <summary>
        /// Stored as the DataContext of Layoutroot rather than in a field, so the XAML bindings on
        /// the date pickers and selector read and write the same object; reading it after
        /// Layoutroot.DataContext is replaced or cleared yields null.
        /// </summary>
        private modInspOfBooksparam param
        {
            get { return Layoutroot.DataContext as modInspOfBooksparam; }
            set { Layoutroot.DataContext = value; }
        }
        /// <summary>
        /// Result buffers, one per report type; the completion handler replaces them with decoded
        /// lists and they are bound to grids as ItemsSource.
        /// </summary>
        List<modClientDetails> _modClDetail = new List<modClientDetails>();
        List<modClDetwithDPnBk> listmodClDetwithDPnBk = new List<modClDetwithDPnBk>();
        List<DVPTradeDetails> listDVPTradeDetails = new List<DVPTradeDetails>();
        List<RegdofficeDetails> listRegdofficeDetails = new List<RegdofficeDetails>();
        List<RegdoffoceandbranchDetails> listRegdoffoceandbranchDetails = new List<RegdoffoceandbranchDetails>();
        List<Top25Clientsdet> listTop25Clientsdet = new List<Top25Clientsdet>();
        List<Top25Commoditydet> listTop25Commoditydet = new List<Top25Commoditydet>();
        List<turnoverofall> listturnoverofall = new List<turnoverofall>();
        List<turnoverofcommoditymembers> listturnoverofcommoditymembers = new List<turnoverofcommoditymembers>();
        List<UccCatgrywseClcountdel> listUccCatgrywseClcountdel = new List<UccCatgrywseClcountdel>();
        List<unutilisedbalance> listunutilisedbalance = new List<unutilisedbalance>();
        List<CashSegment> listCashSegment = new List<CashSegment>();
        List<DeriavativeSeg> listDeriavativeSeg = new List<DeriavativeSeg>();
        List<Top25Clientsdet> listCategoryClients = new List<Top25Clientsdet>();
        List<Top25Span> listTop25Span = new List<Top25Span>();
        List<BrokDPC> listBrokDPC = new List<BrokDPC>();
        List<ListContainer> mContainer = null;
        List<tbllds> lstShortcutInfo = null;
        List<GridControl> ListGrid = null;
        List<String> ListsheetNames = null;
        AppControls.SearchBox grdColumnGenerate = null;
        ComboBoxSource fillcombo = null;
        int i = 0;
        /// <summary>
        /// Pipe-delimited column specifications reused by GridColumnGenerator for each grid in
        /// turn; each string must have the same number of segments as the others for a given grid.
        /// </summary>
        private string lcFieldHeader = string.Empty;
        private string lnColumnWidth = string.Empty;
        private string lcDataType = string.Empty;
        private string lcFieldName = string.Empty;
        private string lcColumnVisible = string.Empty;
        private string lcColumnSummary = string.Empty;
        /// <summary>
        /// Logging client created on each Excel click; Dispose aborts and unhooks whichever
        /// instance is current.
        /// </summary>
        FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;
        public InspectionOfBooks()
        {
            // InitializeComponent must run first because the param setter writes to Layoutroot and
            // the following calls use named controls such as cmbSelection and the grids.
            this.InitializeComponent();
            base._CurrActionControl = btnbasic;
            // Both dates start at the current date and time, so a refresh with no changes passes
            // the date checks because the two values are equal.
            param = new modInspOfBooksparam() { FromDate = DateTime.Now, ToDate = DateTime.Now };
            // FillCombo runs before any refresh can happen and selects the first report, so the
            // selection check in Myvalidation passes by default.
            FillCombo();
            CrudNavigation();
            ShortCutBind();
            // Columns are defined once here, before any data is bound, so every grid already has
            // its layout when the first result arrives.
            GridColumnGenerator();
        }
        /// <summary>
        /// Returns false and shows a message focused on the offending control at the first failed
        /// check; the selection fails only when both the selector text and param.ComboSelct are
        /// blank or whitespace.
        /// </summary>
        private bool Myvalidation()
        {
             // Example: from 10 Apr and to 5 Apr fails here and focus moves to the to-date picker;
             // equal dates pass.
             if (dtToDate.DateTime < dtFromDate.DateTime)
            {
                AppControls.MessageHelper.Show("End Date cannot be Less than Start Date", "End Date Problem", dtToDate);
                
                return false;
            }
             else if (dtFromDate.DateTime > dtToDate.DateTime)
             {
                 
                 AppControls.MessageHelper.Show("From Date cannot be greater than Start Date", "End Date Problem", dtFromDate);
                   
                   return false;
             }

            else if (String.IsNullOrWhiteSpace(cmbSelection.Text) && String.IsNullOrWhiteSpace(param.ComboSelct))
            {
                AppControls.MessageHelper.Show("Please Select Option", "option Selection", cmbSelection);
                return false;
            }
            return true;
        }
        void ShortCutBind()
        {
            // Each entry holds the action name, the key combination and a description, in that
            // order.
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Copy ", STr2 = "Alt + C", STr3 = "Copy Multiple Rows" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Capture Text ", STr2 = "Shift + C", STr3 = "Capture Text on Grid" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Paste ", STr2 = "Alt + V", STr3 = "Paste on Clipboard" });

            // Passes the list to the ShortcutKeyInfo control; InfoClick later turns on its
            // display.
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }
        private void CrudNavigation()
        {
            // The toolbar expects functions returning bool; each wrapper runs its handler and
            // always reports true.
            btnbasic.RefreshFunc = () => { BtnBasic_RefreshClick(); return true; };
            btnbasic.ExportToExcelFunc = () => { BtnBasic_ExcelClick(); return true; };
            btnbasic.InfoFunc = () => { InfoClick(); return true; };
        }
        void FillCombo()
        {
            // Value members 1 to 15 are stored, but the refresh sends the display text to the
            // service, so each DisplayMember must match a case in LoadingPan and the name the
            // service expects.
            fillcombo = new ComboBoxSource();
            fillcombo.Add(new ComboBoxData { DisplayMember = "Client Details", CValueMember = "1" });
            fillcombo.Add(new ComboBoxData { DisplayMember = "Client Details with DP and Bank", CValueMember = "2" });
            fillcombo.Add(new ComboBoxData { DisplayMember = "Client DVP Trade Details", CValueMember = "3" });
            fillcombo.Add(new ComboBoxData { DisplayMember = "Regd Office Details", CValueMember = "4" });
            fillcombo.Add(new ComboBoxData { DisplayMember = "Regd Office and Branch Details", CValueMember = "5" });
            fillcombo.Add(new ComboBoxData { DisplayMember = "Segmentwise Details", CValueMember = "6" });
            fillcombo.Add(new ComboBoxData { DisplayMember = "Top25Clients", CValueMember = "7" });
            fillcombo.Add(new ComboBoxData { DisplayMember = "Top25Commodity", CValueMember = "8" });
            fillcombo.Add(new ComboBoxData { DisplayMember = "Turnover of All", CValueMember = "9" });
            fillcombo.Add(new ComboBoxData { DisplayMember = "Turnover of Commodity Members", CValueMember = "10" });
            fillcombo.Add(new ComboBoxData { DisplayMember = "UCC Categorywise Client count", CValueMember = "11" });
            fillcombo.Add(new ComboBoxData { DisplayMember = "Unutilised Balance", CValueMember = "12" });
            fillcombo.Add(new ComboBoxData { DisplayMember = "Category Count Clients", CValueMember = "13" });

            fillcombo.Add(new ComboBoxData { DisplayMember = "Top 25 Span Margin Clients", CValueMember = "14" });
            fillcombo.Add(new ComboBoxData { DisplayMember = "Brokerage + DPC", CValueMember = "15" });
            cmbSelection.ItemsSource = fillcombo;
            // Preselecting the first item means a report is always chosen unless the user clears
            // the selector.
            cmbSelection.SelectedItem = fillcombo[0];
        }
       
        void BtnBasic_RefreshClick()
        {
            // Nothing is cleared or requested when validation fails, so the grids keep their
            // previous results.
            if (Myvalidation())
            {
                // Every grid is emptied before the request so a report not chosen this time does
                // not keep data from an earlier refresh, which also keeps it out of the Excel
                // export.
                loGridclDetails.ItemsSource = null;
                loGridclDetWithDp.ItemsSource = null;
                loGridDVPTradeDet.ItemsSource = null;
                loGridRegdofficeDet.ItemsSource = null;
                loGridRegdoffocebranchDet.ItemsSource = null;
                loGridTop25Clientsdet.ItemsSource = null;
                loGridTop25Commoditydet.ItemsSource = null;
                loGridturnoverofall.ItemsSource = null;
                loGridturnoverofcommoditymembers.ItemsSource = null;
                loGridUccCatgrywseClcountdel.ItemsSource = null;
                loGridunutilisedbalance.ItemsSource = null;
                loGridCashSegment.ItemsSource = null;
                loGridDeriavativeSeg.ItemsSource = null;
                loGridcategoryclients.ItemsSource = null;


                grdT25SpnMarg.ItemsSource = null;
                grdBrokDPC.ItemsSource = null;
                // Issued only after the grids are cleared, so late results land in emptied grids.
                getClDetails();
            }

        }
        void BtnBasic_ExcelClick()
        {
            // The usage log call is sent whenever Export to Excel is clicked, before checking
            // whether any grid has data.
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();

            string sOption = "Inspection Book of Accounts - Excel Click";
            mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
            // Fire-and-forget: the completion handler only unhooks itself, and the export below
            // does not wait for this call.
            mOptionHistory.OptionHistoryAsync("MIS-Reports", sOption, 2756, null);

            // The grid list and sheet name list are filled in step, so the sheet name at a given
            // index labels the grid at the same index.
            ListGrid = new List<GridControl>();
            ListsheetNames = new List<String>();

            // A grid is exported only if its ItemsSource is set; the completion handler sets it
            // only for non-empty results, so reports that returned no rows produce no sheet.
            if (loGridclDetails.ItemsSource != null)
            {
                ListGrid.Add(loGridclDetails);
                ListsheetNames.Add("Client Details");
            }
            if (loGridclDetWithDp.ItemsSource != null)
            {
                ListGrid.Add(loGridclDetWithDp);
                ListsheetNames.Add("Client Details with Dp and Bank");
            }
            if (loGridDVPTradeDet.ItemsSource != null)
            {
                ListGrid.Add(loGridDVPTradeDet);
                ListsheetNames.Add("DVP Trade Details");
            }
            if (loGridRegdofficeDet.ItemsSource != null)
            {
                ListGrid.Add(loGridRegdofficeDet);
                ListsheetNames.Add("Regd Office Details");
            }
            if (loGridRegdoffocebranchDet.ItemsSource != null)
            {
                ListGrid.Add(loGridRegdoffocebranchDet);
                ListsheetNames.Add("Regd Office and Branch Details");
            }
            if (loGridTop25Clientsdet.ItemsSource != null)
            {
                ListGrid.Add(loGridTop25Clientsdet);
                ListsheetNames.Add("Top 25 Clients Details");
            }
            if (loGridTop25Commoditydet.ItemsSource != null)
            {
                ListGrid.Add(loGridTop25Commoditydet);
                ListsheetNames.Add("Top 25 Commodity Details");
            }
            if (loGridturnoverofall.ItemsSource != null)
            {
                ListGrid.Add(loGridturnoverofall);
                ListsheetNames.Add("Turnover of All");
            }
            if (loGridturnoverofcommoditymembers.ItemsSource != null)
            {
                ListGrid.Add(loGridturnoverofcommoditymembers);
                ListsheetNames.Add("Turnover of Commodity Members");
            }
            if (loGridUccCatgrywseClcountdel.ItemsSource != null)
            {
                ListGrid.Add(loGridUccCatgrywseClcountdel);
                ListsheetNames.Add("UCC Category Details");
            }
            if (loGridunutilisedbalance.ItemsSource != null)
            {
                ListGrid.Add(loGridunutilisedbalance);
                ListsheetNames.Add("Unutilised Balance");
            }
            if (loGridCashSegment.ItemsSource != null)
            {
                ListGrid.Add(loGridCashSegment);
                ListsheetNames.Add("Cash Segment Details");
            }
            if (loGridDeriavativeSeg.ItemsSource != null)
            {
                ListGrid.Add(loGridDeriavativeSeg);
                ListsheetNames.Add("Deriavative  Details");
            }
            if (loGridcategoryclients.ItemsSource != null)
            {
                ListGrid.Add(loGridcategoryclients);
                ListsheetNames.Add("Category  Count Clients");
            }
            
            if (grdT25SpnMarg.ItemsSource != null)
            {
                ListGrid.Add(grdT25SpnMarg);
                ListsheetNames.Add("Top 25 Span Margin Clients");
            }
            if (grdBrokDPC.ItemsSource != null)
            {
                ListGrid.Add(grdBrokDPC);
                ListsheetNames.Add("Brokerage + DPC");
            }
           


            // Stops with a message when no grid holds data, so ExportDataGrids is never called
            // with an empty list.
            if (ListGrid.Count == 0)
            {
                MessageHelper.Show("No Record to Export", "No Record Found");
                return;
            }

            // Example: with FinancialYear "2023-24" and dates shown as 01/04/2023 and 31/03/2024,
            // the title reads "Inspection of Books of Accounts Details for the Financial Year :
            // 2023-24 |From Date :01/04/2023 To:31/03/2024".
            string ldTitle = "Inspection of Books of Accounts Details for the Financial Year : " + CurrentCompany.FinancialYear +
                 " |From Date :" + dtFromDate.DisplayText +
             " To:" + dtToDate.DisplayText;

           

            // Writes one workbook named InspectionofBooks, one sheet per collected grid, using the
            // title, the company's Telnofen value and the configured Excel version.
            TalteTra.ExportToExcel.ExportDataGrids(ListGrid, "InspectionofBooks", ListsheetNames, ldTitle, CurrentCompany.Telnofen, "", "",  AppResources.XLVersion);
        }
        /// <summary>
        /// Defines the columns of each grid by setting the six pipe-delimited strings and handing
        /// them with the target grid to SearchBox.Generate; any exception is logged and stops the
        /// remaining grids from being set up.
        /// </summary>
        void GridColumnGenerator()
        {
            try
            {
                // Reset so no value from an earlier run of this method carries into the first
                // grid.
                lcFieldHeader = string.Empty;
                lnColumnWidth = string.Empty;
                lcDataType = string.Empty;
                lcFieldName = string.Empty;
                lcColumnVisible = string.Empty;
                lcColumnSummary = string.Empty;
                
                //Client Details
                lcFieldHeader = "Client Code|Client Name|Address|PAN No|Institute|Ucc Category|DP Name|Demat Acc|Bank Name|Bank Accno|A/c Opening Date|Income Details|Networth Details|Email Address|Status|POA Flag|Transaction Turn|FO Transaction Turn|Total Turn|Risk Profile";
                // Twenty segments here match the twenty headers, field names, types, visibility
                // and summary flags; adding a column means adding a segment to every one of these
                // strings at the same position.
                lnColumnWidth = "90|150|150|100|100|100|150|100|100|90|90|90|90|120|70|60|100|100|100|100";
                lcDataType = "C|C|C|C|C|C|C|C|C|C|D|N2|N2|C|C|C|N2|N2|N2|C";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CADDRESS|CPANNUMBER|CINSTITUTE" +
                    "|CUCCCATEGORY|CDPNAME|CDEMATACCOUNT|CBANKNAME|CBANKACNUMBER" +
                    "|DBUSINESSDATE|NINCOME|NNETWORTH|CEMAILADDRESS|CSTATUS|CPOWEROFATTORNEY" +
                    "|NSAUDATURN|NFOSAUDATURN|NTOTALTURN|CRISKPROFILE";
                lcColumnVisible = "Y|Y|Y|Y|Y" +
                    "|Y|Y|Y|Y|Y" +
                    "|Y|Y|Y|Y|Y" +
                    "|Y|Y|Y|Y|Y";
                // Only the nineteenth column, Total Turn, is flagged Y for a summary.
                lcColumnSummary = "N|N|N|N|N" +
                "|N|N|N|N|N" +
                "|N|N|N|N|N" +
                "|N|N|N|Y|N";
                // A new SearchBox is created for each grid and disposed by the using block as soon
                // as Generate returns; the field only holds the latest instance.
                using (grdColumnGenerate = new AppControls.SearchBox())
                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, loGridclDetails, "", false);


                //Client Details with DP and Bank
                lcFieldHeader = "Client Code|Client Name|Terminal Code|PAN No|Ucc Category|Registered by|Bank Name|DP Row|Main Row|Bank Accno|DP Name|Demat Acc|POA given";
                lnColumnWidth = "90|150|100|100|100|100|100|80|80|90|150|100|100";
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CTERMINALCODE|CPANNUMBER|CUCCCATEGORY|CREGISTEREDBY|CBANKNAME|CDPROW|CMAINROW|CBANKACCOUNTNUMBER|CDPNAME|CDEMATACCOUNT|CPOAGIVEN";
                // DP Row and Main Row are defined but flagged N, so they are hidden.
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|N|N|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N";

                using (grdColumnGenerate = new AppControls.SearchBox())
                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, loGridclDetWithDp, "", false);

                // Client DVP Trade Details
                lcFieldHeader = "Transaction Date|Client Code|Client Name|Scrip Code|Scrip Name|Buy Sell|Quantity|Market Rate|Institutional Marker"; 
                lnColumnWidth = "90|90|180|100|180|100|90|90|90"; 
                lcDataType = "D|C|C|C|C|C|N2|N4|N2";
                lcFieldName = "DTRANSACTIONDATE|CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|CBUYSELL|NQUANTITY|NMARKETRATE|NINSTITUTIONALMARKER";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
                // Quantity, Market Rate and Institutional Marker are the three columns flagged for
                // summaries.
                lcColumnSummary = "N|N|N|N|N|N|Y|Y|Y";

                using (grdColumnGenerate = new AppControls.SearchBox())
                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, loGridDVPTradeDet, "", false);


                //Regd Office Details
                lcFieldHeader = "Address|Authorised Person|Designation|Leased/Rented/Owned|No of Terminals|BR Turnover";
                lnColumnWidth = "100|100|100|150|90|90";
                lcDataType = "C|C|C|C|N2|N4";
                lcFieldName = "CADDRESS|CAUTHORIZEDPERSON|CDESIGNATION|CLEASEDRENTEDOROWNED|NNOOFTERMINALS|NBRTURNOVER";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y";
                // No of Terminals and BR Turnover are flagged for summaries.
                lcColumnSummary = "N|N|N|N|Y|Y";

                using (grdColumnGenerate = new AppControls.SearchBox())
                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, loGridRegdofficeDet, "", false);

                    //Regd office and Branch Details
                lcFieldHeader = "Branch Code|Address|Authorized Person|Designation|Leased/Rented/Owned|No of Terminals|BR Turnover";
                lnColumnWidth = "90|150|100|150|100|90|90";
                lcDataType = "C|C|C|C|C|N2|N4";
                lcFieldName = "CBRANCHCODE|CADDRESS|CAUTHORIZEDPERSON|CDESIGNATION|CLEASEDRENTEDOROWNED|NNOOFTERMINALS|NBRTURNOVER";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|Y|Y";

                using (grdColumnGenerate = new AppControls.SearchBox())
                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, loGridRegdoffocebranchDet, "", false);


                //Cash Segment Details
                lcFieldHeader = "Client Code|Client Name|Terminal Code|Mobile|Email|Address|Bank Name|DP Row|Main Row|Bank Accno|Bank Branch|Depository Name|Demat Acc";
                lnColumnWidth = "90|150|100|90|100|100|150|100|100|100|100|150|150";
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CTERMINALCODE|CMOBILE|CEMAIL|CADDRESS|CBANKNAME|CDPROW|CMAINROW|CBANKACCOUNTNUMBER|CBANKBRANCH|CDPNAME|CDEMATACCOUNT";
                // As in the DP and Bank grid, DP Row and Main Row are defined but hidden.
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|N|N|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N";

                using (grdColumnGenerate = new AppControls.SearchBox())
                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, loGridCashSegment, "", false);

                // Deriavative Details
                lcFieldHeader = "Client Code|Exch Operation|Client Name|Terminal Code|Mobile|Email|Address|Bank Name|Dp Row|Main Row|Bank Accno|Bank Branch|Depository Name|Demat Acc";
                lnColumnWidth = "90|90|150|100|90|100|150|150|100|100|100|100|150|150";
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                lcFieldName = "CCLIENTCODE|CEXCHOPERATION|CCLIENTNAME|CTERMINALCODE|CMOBILE|CEMAIL|CADDRESS" +
                    "|CBANKNAME|CDPROW|CMAINROW|CBANKACCOUNTNUMBER|CBANKBRANCH|CDPNAME|CDEMATACCOUNT";
                // With Exch Operation inserted as the second column, the hidden DP Row and Main
                // Row sit at positions nine and ten here.
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|N|N|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                using (grdColumnGenerate = new AppControls.SearchBox())
                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, loGridDeriavativeSeg, "", false);


                //Top25Clientsdet
                lcFieldHeader = "Client Code|Client Name|Branch|Turnover";
                lnColumnWidth = "100|200|80|100";
                lcDataType = "C|C|C|N2";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|NTURNOVER";
                lcColumnVisible = "Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|Y";

                using (grdColumnGenerate = new AppControls.SearchBox())
                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, loGridTop25Clientsdet, "", false);

                //Top25Commoditydet
                lcFieldHeader = "Scrip Code|Scrip Name|Total";
                lnColumnWidth = "100|200|100";
                lcDataType = "C|C|N2";
                lcFieldName = "CSCRIPCODE|CSCRIPNAME|NTOTAL";
                lcColumnVisible = "Y|Y|Y";
                lcColumnSummary = "N|N|Y";

                using (grdColumnGenerate = new AppControls.SearchBox())
                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, loGridTop25Commoditydet, "", false);

                //turnoverofall


                lcFieldHeader = "UCC Category|Cash Tot Vol.|Deriv Tot Vol.|Curr Tot Vol|Comm. Tot Vol.";
                lnColumnWidth = "100|100|100|100|100";
                lcDataType = "C|N2|N2|N2|N2";
                // Headers and field names pair by position, so Cash Tot Vol. shows NINSTTOTAL,
                // Deriv Tot Vol. shows NFIITOTAL, Curr Tot Vol shows NPROTOTAL and Comm. Tot Vol.
                // shows NRETAILTOTAL.
                lcFieldName = "UCCCLIENTCATEGORY|NINSTTOTAL|NFIITOTAL|NPROTOTAL|NRETAILTOTAL";
                lcColumnVisible = "Y|Y|Y|Y|Y";
                lcColumnSummary = "N|Y|Y|Y|Y";

                using (grdColumnGenerate = new AppControls.SearchBox())
                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, loGridturnoverofall, "", false);

                //turnoverofcommoditymembers
                lcFieldHeader = "Pur Client Vol|Pur Own Vol|Sell Client Vol|Sell Own Vol";
                lnColumnWidth = "90|90|90|90";
                lcDataType = "N4|N2|N2|N2";
                lcFieldName = "NPURCLIENTVOL|NPUROWNVOL|NSELLCLIENTVOL|NSELLOWNVOL";
                lcColumnVisible = "Y|Y|Y|Y";
                // Every column in this grid is flagged for a summary.
                lcColumnSummary = "Y|Y|Y|Y";

                using (grdColumnGenerate = new AppControls.SearchBox())
                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, loGridturnoverofcommoditymembers, "", false);


                //UccCatgrywseClcount
                lcFieldHeader = "FO Corp Total|FO Indt Total|FO Huf Total|FO NRI Total|FO Trust Total|FO FII Total|FO Domeins Total|FO Other CL Total|Curr Corp Total|Curr IND Total|Curr Huf Total|Curr NRI Total|Curr Trust Total|Curr FII Total|Curr Domein ST Total|Curr Other CL Total|Cash Corp Total|Cash IND Total|Cash Huf Total|Cash NRI Total|Cash Trust Total|Cash FII Total|Cash Domein ST Total|Cash Other CL Total";
                // Twenty-four columns: eight FO, eight Curr and eight Cash totals, each in the
                // same category order.
                lnColumnWidth = "90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                lcDataType = "N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcFieldName = "NFOCORPTOTAL|NFOINDTOTAL|NFOHUFTOTAL|NFONRITOTAL|NFOTRUSTTOTAL|NFOFIITOTAL|NFODOMEINSTTOTAL|NFOOTHERCLTOTAL|NCURRCORPTOTAL|NCURRINDTOTAL|NCURRHUFTOTAL|NCURRNRITOTAL|NCURRTRUSTTOTAL|NCURRFIITOTAL|NCURRDOMEINSTTOTAL|NCURROTHERCLTOTAL|NCASHCORPTOTAL|NCASHINDTOTAL|NCASHHUFTOTAL|NCASHNRITOTAL|NCASHTRUSTTOTAL|NCASHFIITOTAL|NCASHDOMEINSTTOTAL|NCASHOTHERCLTOTAL";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                // Only the first ten columns, the eight FO totals and the first two Curr totals,
                // are flagged for summaries.
                lcColumnSummary = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                using (grdColumnGenerate = new AppControls.SearchBox())
                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, loGridUccCatgrywseClcountdel, "", false);

                
                // Columns for the Unutilised Balance grid; the debit and credit pairs follow the
                // day ranges in the headers.
                lcFieldHeader = "Client Code|Cient Name|Branch|PAN No|UCC Category|Opening Dt|Current Bal.|Below 30 Days Dr|Below 30 Days Cr|30 to 60 Days Dr|30 to 60 Days Cr|60 to 90 Days Dr|60 to 90 Days Cr|Above 90 Days Dr|Above 90 Days Cr";
                lnColumnWidth = "90|150|90|90|90|90|90|90|90|90|90|90|90|90|90";
                lcDataType = "C|C|C|C|C|D|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CBRCODE|CPANGIR|CUCCCLIENTCATEGORY|DOPENINGDATE|NCURRBALANCE|NDAY30DR|NDAY30CR|NDAY60DR|NDAY60CR|NDAY90DR|NDAY90CR|NABOVEDR|NABOVECR";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                // Current Bal. and the eight aged debit and credit columns are flagged for
                // summaries.
                lcColumnSummary = "N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y";

                using (grdColumnGenerate = new AppControls.SearchBox())
                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, loGridunutilisedbalance, "", false);

                //CategoryClients
                lcFieldHeader = "UCC Category|Active Clients|Traded Active Clients|Non Active Clients|Traded Non-Active Clients|Traded High Risk Clients|High Risk Clients";
                lnColumnWidth = "120|100|90|100|90|90|100";
                lcDataType = "C|N|N|N|N|N|N";
                lcFieldName = "CUCCCATEGORY|NACTIVECLIENTS|NTRADEDACTIVECLIENTS|NNONACTIVECLIENTS|NTRADEDNONACTIVECLIENTS|NTRADEDHIGHRISKCLIENTS|NHIGHRISKCLIENTS";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y";
                // No column in the category count grid is flagged for a summary.
                lcColumnSummary = "N|N|N|N|N|N|N";

                using (grdColumnGenerate = new AppControls.SearchBox())
                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, loGridcategoryclients, "", false);

                //Top 25 Span Margin Clients
                lcFieldHeader = "Client Code|Client Name|Total Margin|Rank";
                lnColumnWidth = "100|200|90|90";
                lcDataType = "C|C|N2|N0";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|NTOTALMARGIN|NRANK";
                lcColumnVisible = "Y|Y|Y|Y";
                // Total Margin and Rank are both flagged for summaries.
                lcColumnSummary = "N|N|Y|Y";

                using (grdColumnGenerate = new AppControls.SearchBox())
                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdT25SpnMarg, "", false);

                //Brokerage + DPC
                lcFieldHeader = "Client Code|Client Name|Branch Code|UCC Category|PAN No,|Brokerage|DPC Income";
                lnColumnWidth = "100|200|70|70|100|90|90";
                lcDataType = "C|C|C|C|C|N2|N2";
                // The brokerage column binds to BROKERAGE, the one field name in this method
                // without a type letter prefix.
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CUCCCLIENTCATEGORY|CPANNUMBER|BROKERAGE|NDPCINCOME";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|Y|Y";

                using (grdColumnGenerate = new AppControls.SearchBox())
                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdBrokDPC, "", false);
            }


            catch (Exception ex)
            {
                // Failures are logged with the method name and not shown to the user.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }
        private void InfoClick()
        {
            // Turns on ShowShortcutKeyInfo for the list that ShortCutBind passed to
            // ShortcutKeyInfo.
            ShowShortcutKeyInfo = true;
        }
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // The from-date picker is the control offered as the default focus target.
            get { return dtFromDate; }
        }
        public string GetTitle()
        {
            return "Inspection of Books of Accounts";
        }
        /// <summary>
        /// Aborts and unhooks both service clients, then releases result lists, grid sources, tab
        /// contents and controls; after this the control cannot be used again.
        /// </summary>
        public void Dispose()
        {
            if (mOptionHistory != null)
            {
                // Aborting before unhooking means a late OptionHistory completion has no handler
                // to run against the cleared fields.
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);

                mOptionHistory = null;
            }

            if (_proxy != null)
            {
                // Aborting the report client stops outstanding requests, and removing the handler
                // keeps any late completion from touching grids that are nulled below.
                _proxy.Abort();
                _proxy.getClientDetailsCompleted -= new EventHandler<FenraTo.MISReportProxy.getClientDetailsCompletedEventArgs>(_proxy_getClientDetailsCompleted);
                _proxy = null;
            }


                _modClDetail = null;
                _CurrActionControl = null;
                _CurrCRUDControl = null;
                _modClDetail = null;
                btnbasic = null;
                cmbSelection.DisplayMember = null;
                cmbSelection.ValueMember = null;
                cmbSelection = null;
                Command = null;
                dtFromDate = null;
                dtToDate = null;
                i = 0;
                listmodClDetwithDPnBk = null;
                listDVPTradeDetails = null;
                listRegdofficeDetails = null;
                listRegdoffoceandbranchDetails = null;
                listCashSegment = null;
                listDeriavativeSeg = null;
                listturnoverofall = null;
                listturnoverofcommoditymembers = null;
                listUccCatgrywseClcountdel = null;
                listunutilisedbalance = null;
                listTop25Clientsdet = null;
                listTop25Commoditydet = null;
                listCategoryClients = null;

                // Grid sources are cleared before the grid references are dropped, since once the
                // fields are null the grids can no longer be reached.
                loGridcategoryclients.ItemsSource = null;
                loGridunutilisedbalance.ItemsSource = null;
                loGridUccCatgrywseClcountdel.ItemsSource = null;
                loGridturnoverofcommoditymembers.ItemsSource = null;
                loGridturnoverofall.ItemsSource = null;
                loGridTop25Commoditydet.ItemsSource = null;
                loGridTop25Clientsdet.ItemsSource = null;
                loGridDeriavativeSeg.ItemsSource = null;
                loGridCashSegment.ItemsSource = null;
                loGridRegdoffocebranchDet.ItemsSource = null;
                loGridRegdofficeDet.ItemsSource = null;
                loGridDVPTradeDet.ItemsSource = null;
                loGridclDetWithDp.ItemsSource = null;
                loGridclDetails.ItemsSource = null;

                loGridcategoryclients = null;
                loGridunutilisedbalance = null;
                loGridUccCatgrywseClcountdel = null;
                loGridturnoverofcommoditymembers = null;
                loGridturnoverofall = null;
                loGridTop25Commoditydet = null;
                loGridTop25Clientsdet = null;
                loGridDeriavativeSeg = null;
                loGridCashSegment = null;
                loGridRegdoffocebranchDet = null;
                loGridRegdofficeDet = null;
                loGridDVPTradeDet = null;
                loGridclDetWithDp = null;
                loGridclDetails = null;

                // Each tab's content is cleared before its field is nulled, for the same reason.
                dxcldet.Content = null;
                dxcldp.Content = null;
                dxcldvp.Content = null;
                dxregd.Content = null;
                dxregdbrch.Content = null;
                dxcash.Content = null;
                dxder.Content = null;
                dxtop25.Content = null;
                dxtop25comm.Content = null;
                dxturnal.Content = null;
                dxturncomm.Content = null;
                dxucc.Content = null;
                dxunbal.Content = null;
                dxcategoryclients.Content = null;

                dxcategoryclients = null;
                dxunbal = null;
                dxucc = null;
                dxturncomm = null;
                dxturnal = null;
                dxtop25comm = null;
                dxtop25 = null;
                dxder = null;
                dxcash = null;
                dxregdbrch = null;
                dxregd = null;
                dxcldvp = null;
                dxcldp = null;
                dxcldet = null;

                // Tabs are removed while dxInspTabControl is still referenced; it is nulled a few
                // lines later.
                dxInspTabControl.Items.Clear();

                mContainer = null;
                grid1 = null;
                grdColumnGenerate = null;
                cmbSelection = null;
                dxInspTabControl = null;
                // Setting param to null writes through to Layoutroot.DataContext, so this must run
                // before Layoutroot is set to null.
                param = null;
                Layoutroot.DataContext = null;
                this.DataContext = null;
                this.Content = null;
                Layoutroot = null;

                // The column specification strings are only needed by GridColumnGenerator and are
                // released here.
                lcFieldHeader =null;
                lnColumnWidth= null;
                lcDataType = null;
                lcFieldName = null;
                lcColumnVisible = null;
                lcColumnSummary = null;
                lstShortcutInfo = null;
                fillcombo = null;
        }
        /// <summary>
        /// Shows or hides the loading panel of the grid that belongs to a report name; the name
        /// must match a selector display text exactly, and any other name falls to default and
        /// changes nothing.
        /// </summary>
        void LoadingPan(string lcprocessname, bool LoadingFlag)
        {
            switch (lcprocessname)
            {
                case "Client Details":

                    loGridclDetails.ShowLoadingPanel = LoadingFlag;


                    break;
                case "Client Details with DP and Bank":

                    loGridclDetWithDp.ShowLoadingPanel = LoadingFlag;

                    break;
                case "Client DVP Trade Details":

                    loGridDVPTradeDet.ShowLoadingPanel = LoadingFlag;

                    break;
                case "Regd Office Details":

                    loGridRegdofficeDet.ShowLoadingPanel = LoadingFlag;

                    break;
                case "Regd Office and Branch Details":

                    loGridRegdoffocebranchDet.ShowLoadingPanel = LoadingFlag;

                    break;
                case "Segmentwise Details":

                    // Segmentwise Details feeds two grids, so both panels are toggled together.
                    loGridCashSegment.ShowLoadingPanel = LoadingFlag;
                    loGridDeriavativeSeg.ShowLoadingPanel = LoadingFlag;


                    break;
                case "Top25Clients":

                    loGridTop25Clientsdet.ShowLoadingPanel = LoadingFlag;

                    break;
                case "Top25Commodity":

                    loGridTop25Commoditydet.ShowLoadingPanel = LoadingFlag;

                    break;
                case "Turnover of All":

                    loGridturnoverofall.ShowLoadingPanel = LoadingFlag;

                    break;
                case "Turnover of Commodity Members":

                    loGridturnoverofcommoditymembers.ShowLoadingPanel = LoadingFlag;

                    break;
                case "UCC Categorywise Client count":

                    loGridUccCatgrywseClcountdel.ShowLoadingPanel = LoadingFlag;

                    break;
                case "Unutilised Balance":

                    loGridunutilisedbalance.ShowLoadingPanel = LoadingFlag;

                    break;
                case "Category Count Clients":

                    loGridcategoryclients.ShowLoadingPanel = LoadingFlag;

                    break;
                case "Top 25 Span Margin Clients":

                    grdT25SpnMarg.ShowLoadingPanel = LoadingFlag;

                    break;
                case "Brokerage + DPC":

                    grdBrokDPC.ShowLoadingPanel = LoadingFlag;

                    break;
                default:
                    break;
            }


        }
        /// <summary>
        /// Starts one service request per report name in the selector text, after showing that
        /// report's loading panel.
        /// </summary>
        void getClDetails()
        {
            // Set once for the whole batch; the completion handler clears it on the first response
            // that arrives.
            base.IsLoading = true;
            // A new client is created on every refresh and kept in _proxy so Dispose can abort it.
            _proxy = ServiceFactory.CreateMISReportsClient();
            // Removing and then adding the handler leaves exactly one subscription on this new
            // client, so each response is handled once.
            _proxy.getClientDetailsCompleted -= new EventHandler<FenraTo.MISReportProxy.getClientDetailsCompletedEventArgs>(_proxy_getClientDetailsCompleted);
            // Example: a selector text of "Top25Clients,Unutilised Balance" splits into two names
            // and yields two requests; a single choice yields one.
            string[] lcprocessname = cmbSelection.DisplayText.Split(',');
                _proxy.getClientDetailsCompleted += new EventHandler<FenraTo.MISReportProxy.getClientDetailsCompletedEventArgs>(_proxy_getClientDetailsCompleted);
            for (int i = 0; i < lcprocessname.Count(); i++)
            {
                LoadingPan(lcprocessname[i], true);

                
                // The report name is sent as the selection and also as the user state, so the
                // completion handler can tell which grid's loading panel to hide.
                _proxy.getClientDetailsAsync(param.FromDate, param.ToDate, lcprocessname[i], lcprocessname[i]);
            }
        }
        void CreateSegTab()
        {

            GridColumnGenerator();

            grid1 = new GridControl
            {
                Name = "Tab2",
                HorizontalAlignment = System.Windows.HorizontalAlignment.Stretch,
                VerticalAlignment = System.Windows.VerticalAlignment.Stretch,
                AutoGenerateColumns = DevExpress.Xpf.Grid.AutoGenerateColumnsMode.AddNew,
            };
            var tv1 = new EvraNex { ShowTotalSummary = true, ShowGroupPanel = false };

        }

        /// <summary>
        /// Runs when the usage log call finishes and only removes itself from the client.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }
        /// <summary>
        /// Handles one report response: hides that report's loading panel, decodes the result
        /// container and binds every non-empty list to its grid.
        /// </summary>
        private void _proxy_getClientDetailsCompleted(object sender, FenraTo.MISReportProxy.getClientDetailsCompletedEventArgs e)     
        {
            try
            {
                 // Cleared on the first response even if more requests from the same batch are
                 // still pending.
                 base.IsLoading = false;

                // e.UserState carries the report name sent in getClDetails, which LoadingPan
                // matches to a grid.
                LoadingPan(Convert.ToString(e.UserState), false);


                List<ListContainer> ListContainer = new List<ListContainer>();
                // These lists are rebuilt empty before decoding, so if the error check or decoding
                // fails they are left empty and no grid is assigned.
                _modClDetail = new List<modClientDetails>();
                listmodClDetwithDPnBk = new List<modClDetwithDPnBk>();
                listDVPTradeDetails = new List<DVPTradeDetails>();
                listRegdofficeDetails = new List<RegdofficeDetails>();
                listRegdoffoceandbranchDetails = new List<RegdoffoceandbranchDetails>();
                listTop25Clientsdet = new List<Top25Clientsdet>();
                listTop25Commoditydet = new List<Top25Commoditydet>();
                listturnoverofall = new List<turnoverofall>();
                listturnoverofcommoditymembers = new List<turnoverofcommoditymembers>();
                listUccCatgrywseClcountdel = new List<UccCatgrywseClcountdel>();
                listunutilisedbalance = new List<unutilisedbalance>();
                listCashSegment = new List<CashSegment>();
                listDeriavativeSeg = new List<DeriavativeSeg>();
                // Short-circuit order matters: decoding runs only after ErrorHandle accepts
                // e.Error, and the if body runs only when decoding into the list of containers
                // succeeds.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out  ListContainer))
                {
                    // The container is read by fixed position from 0 to 15, and this order differs
                    // from the selector values: Cash Segment is 5, Derivative is 6 and Top 25
                    // Clients is 7, so the service must keep exactly this layout.
                    _modClDetail = DeCompressor.Execute<List<modClientDetails>>(ListContainer[0].ListItem);
                    listmodClDetwithDPnBk = DeCompressor.Execute<List<modClDetwithDPnBk>>(ListContainer[1].ListItem);
                    listDVPTradeDetails = DeCompressor.Execute<List<DVPTradeDetails>>(ListContainer[2].ListItem);
                    listRegdofficeDetails = DeCompressor.Execute<List<RegdofficeDetails>>(ListContainer[3].ListItem);
                    listRegdoffoceandbranchDetails = DeCompressor.Execute<List<RegdoffoceandbranchDetails>>(ListContainer[4].ListItem);
                    listCashSegment = DeCompressor.Execute<List<CashSegment>>(ListContainer[5].ListItem);
                    listDeriavativeSeg = DeCompressor.Execute<List<DeriavativeSeg>>(ListContainer[6].ListItem);
                    listTop25Clientsdet = DeCompressor.Execute<List<Top25Clientsdet>>(ListContainer[7].ListItem);
                    listTop25Commoditydet = DeCompressor.Execute<List<Top25Commoditydet>>(ListContainer[8].ListItem);
                    listturnoverofall = DeCompressor.Execute<List<turnoverofall>>(ListContainer[9].ListItem);
                    listturnoverofcommoditymembers = DeCompressor.Execute<List<turnoverofcommoditymembers>>(ListContainer[10].ListItem);
                    listUccCatgrywseClcountdel = DeCompressor.Execute<List<UccCatgrywseClcountdel>>(ListContainer[11].ListItem);
                    listunutilisedbalance = DeCompressor.Execute<List<unutilisedbalance>>(ListContainer[12].ListItem);
                    // Category count rows decode into the same Top25Clientsdet type as the top 25
                    // client rows.
                    listCategoryClients = DeCompressor.Execute<List<Top25Clientsdet>>(ListContainer[13].ListItem);
                    listTop25Span = DeCompressor.Execute<List<Top25Span>>(ListContainer[14].ListItem);
                    listBrokDPC = DeCompressor.Execute<List<BrokDPC>>(ListContainer[15].ListItem);



                    // A grid is assigned only when its list has rows; a null or empty list leaves
                    // the grid as Refresh cleared it, so one response does not blank out another
                    // report's grid already filled in the same batch.
                    if (_modClDetail != null && _modClDetail.Count > 0)
                        loGridclDetails.ItemsSource = _modClDetail;

                    if (listmodClDetwithDPnBk != null && listmodClDetwithDPnBk.Count > 0)
                        loGridclDetWithDp.ItemsSource = listmodClDetwithDPnBk;

                    if (listDVPTradeDetails != null && listDVPTradeDetails.Count > 0)
                        loGridDVPTradeDet.ItemsSource = listDVPTradeDetails;

                    if (listRegdofficeDetails != null && listRegdofficeDetails.Count > 0)
                        loGridRegdofficeDet.ItemsSource = listRegdofficeDetails;

                    if (listRegdoffoceandbranchDetails != null && listRegdoffoceandbranchDetails.Count > 0)
                        loGridRegdoffocebranchDet.ItemsSource = listRegdoffoceandbranchDetails;

                    if (listCashSegment != null && listCashSegment.Count > 0)
                        loGridCashSegment.ItemsSource = listCashSegment;

                    if (listDeriavativeSeg != null && listDeriavativeSeg.Count > 0)
                        loGridDeriavativeSeg.ItemsSource = listDeriavativeSeg;

                    if (listTop25Clientsdet != null && listTop25Clientsdet.Count > 0)
                        loGridTop25Clientsdet.ItemsSource = listTop25Clientsdet;

                    if (listTop25Commoditydet != null && listTop25Commoditydet.Count > 0)
                        loGridTop25Commoditydet.ItemsSource = listTop25Commoditydet;

                    if (listturnoverofall != null && listturnoverofall.Count > 0)
                        loGridturnoverofall.ItemsSource = listturnoverofall;

                    if (listturnoverofcommoditymembers != null && listturnoverofcommoditymembers.Count > 0)
                        loGridturnoverofcommoditymembers.ItemsSource = listturnoverofcommoditymembers;

                    if (listUccCatgrywseClcountdel != null && listUccCatgrywseClcountdel.Count > 0)
                        loGridUccCatgrywseClcountdel.ItemsSource = listUccCatgrywseClcountdel;

                    if (listunutilisedbalance != null && listunutilisedbalance.Count > 0)
                        loGridunutilisedbalance.ItemsSource = listunutilisedbalance;

                    if (listCategoryClients != null && listCategoryClients.Count > 0)
                        loGridcategoryclients.ItemsSource = listCategoryClients;

                    if (listTop25Span != null && listTop25Span.Count > 0)
                        grdT25SpnMarg.ItemsSource = listTop25Span;
                    if (listBrokDPC!=null && listBrokDPC.Count >0)
                        grdBrokDPC.ItemsSource = listBrokDPC;

                }
            }
            catch (Exception ex)
            {
                // Clears the busy flag before logging so the screen is not left in a loading state
                // after a failure.
                base.IsLoading = false;

                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
    }
}
