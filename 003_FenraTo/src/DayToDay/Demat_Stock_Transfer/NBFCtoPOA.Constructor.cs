/*
 * Sets up one screen that serves five variants, chosen by the string passed to the constructor:
 * NBFC to POA, exchange beneficiary transfer, exchange margin transfer, margin pledge to SEBI MTF,
 * and a default beneficiary to beneficiary transfer. Field initializers run first, including the
 * strict parsing of the company start and end dates. The constructor then picks the tab header,
 * loads the XAML, sets the report code and appends a shared set of hidden column-chooser columns
 * to gridnbfctopoa. It resets the param object and runs one branch per variant. Each branch shows
 * or hides layout items, resizes and shifts controls, adds columns only that variant uses, and
 * wires popup and grid events. Every variant that gets past the licence check ends with the same
 * navigation, shortcut, combo and enable calls, and the two margin variants also call CheckRole.
 */
using System;
using System.Collections.Generic;
using System.Drawing.Printing;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Media;
using Microsoft.Win32;
using AppControls;
using Model;
using System.Data.OleDb;
using System.Globalization;
using FenraTo.MainReportProxy;
using System.Windows.Automation;
using System.Security.Policy;
using System.Windows.Media.Converters;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Core;
using System.Data.SqlClient;


namespace FenraTo.DayToDay.Demat_Stock_Transfer
{
    /// <summary>
    /// Interaction logic for NBFCtoPOA.xaml
    /// </summary>
    public partial class NBFCtoPOA : BaseControl, IBaseControl
    {
        /// <summary>
        /// These service clients start as null; none of them is created in the constructor, so each
        /// must be created before it is used.
        /// </summary>
        MainReportProxy.MainReportsServiceClient loMainWebSrv2 = null;
        SystemSupportProxy.SystemSupportServiceClient _proxySys = null;
        MISReportProxy.MISReportsServiceClient mclient = null;

        AddonProxy.AddonServiceClient mOptionHistory = null;
        List<ListContainer> mContainer = new List<ListContainer>();
        /// <summary>
        /// Casts the running WPF application to App when the control is built; if
        /// Application.Current is not an App this throws InvalidCastException and the control
        /// cannot be created.
        /// </summary>
        App app = (App)Application.Current;
        List<exchben> listexchben = new List<exchben>();
        ComboBoxSource lstOpnType = new ComboBoxSource();
        ComboBoxSource lstOpnTypeStauts = new ComboBoxSource();

        List<GetBenMaster> _Benid = new List<GetBenMaster>();
        List<GetBenMaster> _BenSelcnlist = new List<GetBenMaster>();



        /// <summary>
        /// Created only in the NBFC branch of the constructor; for every other form type it stays
        /// null after construction.
        /// </summary>
        DayToDayProxy.DayToDayServiceClient _proxyday = null;

        QueryDataProxy.QuanevoDataServiceClient loData = null;

        List<PledgeUnpledgeSC> lstCode = new List<PledgeUnpledgeSC>();

        bool SortingFlag = true;
        bool SortingFlag2 = true;

        /// <summary>
        /// Created with the control so the exchange beneficiary branch can set its grid's report
        /// code during construction.
        /// </summary>
        SearchBox generateCol = new SearchBox();

        List<getSettlementMaster> _ListFilled = new List<getSettlementMaster>();
        MainReportProxy.MainReportsServiceClient loMainWebSrv = null;
        int _TotalCount = 0;
        List<getSettlementMaster> lstStlemntMstr = new List<getSettlementMaster>();
        List<getSettlementMaster> lstStlemntMstr2 = new List<getSettlementMaster>();
        List<getSettlementMaster> _listselected = new List<getSettlementMaster>();
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        string exch = string.Empty;

        int _settlement = 0;
        DXTabItem dttab = new DXTabItem();
        GridControl gdexp = new GridControl();

        List<ListContainer> mList = new List<ListContainer>();

        List<GetFirmMaster> listFirm = new List<GetFirmMaster>();
        List<modNBFCtoPOAdetails> listnbfctopoa = new List<modNBFCtoPOAdetails>();
        List<GetBenMaster> mTempDpidCd = new List<GetBenMaster>();
        List<GetBenMaster> mTemp = new List<GetBenMaster>();
        GetBenMaster selectditem = new GetBenMaster();
        List<ExchMargPledg> loExchMargPl = new List<ExchMargPledg>();

        BentoBendetails currentBenRow = new BentoBendetails();

        string _Nodel = string.Empty;
        string _Physical = string.Empty;
        string _Demat = string.Empty;
        string _Settlement = string.Empty;
        string _SettlementAlias = "sauda";
        string text = string.Empty;
        /// <summary>
        /// Built during field initialization with a fixed key string, so its constructor runs for
        /// every form type, including the NBFC instance that returns early.
        /// </summary>
        SystemSupport.ImportDataFile.POABeneficiaryStock poaobj = new SystemSupport.ImportDataFile.POABeneficiaryStock("brAddonUtili1400");
        string ErrMesg = string.Empty;
        ListContainerObj mListContainerobj = new ListContainerObj();

        List<BranchHoldDetails> _Branchcode = new List<BranchHoldDetails>();
        GridControl brgrid = new GridControl();
        EvraNex brtable = new EvraNex();



        string lcBenificiaryFilter = string.Empty;
        string lcBenificiaryFilter2 = string.Empty;
        string sRepHdr = string.Empty;
        string lcStr = string.Empty;
        string FormType = string.Empty;

        bool tlProductwiseentry = false;
        bool tlSaveRole = false;
        int tnTrfProduct = 0;
        /// <summary>
        /// DateTime.Today is read once, when the control is constructed, and holds no time part; it
        /// does not move forward if the screen stays open past midnight.
        /// </summary>
        DateTime ldTranDate = DateTime.Today;

        /// <summary>
        /// Parses the company start date strictly as day/month/year with en-GB culture. ParseExact
        /// throws FormatException on any other shape, including an empty string or a month-first
        /// value, and because this is a field initializer the whole construction fails. With this
        /// format, 05/04 reads as day 5 of month 4, not month 5.
        /// </summary>
        DateTime StartDate = DateTime.ParseExact(CurrentCompany.Startdate,"dd/MM/yyyy",new CultureInfo("en-GB")).Date;
        /// <summary>
        /// Parsed in the same way as StartDate; the two margin forms copy both values into their
        /// start and end date pickers.
        /// </summary>
        DateTime EndDate = DateTime.ParseExact(CurrentCompany.Enddate,"dd/MM/yyyy",new CultureInfo("en-GB")).Date;



        /// <summary>
        /// _FormType is compared by exact, case-sensitive equality with NBFC, exben,
        /// brDematStock2889 and brDematStock2893; any other value, including null or empty, falls
        /// through to the beneficiary to beneficiary layout.
        /// </summary>
        public NBFCtoPOA(string _FormType)
        {
            if (_FormType == "NBFC")
            {

                TabHeader = "NBFC to POA";
                // For the NBFC form only, a licence value equal to this fixed string shows a
                // message and leaves the constructor at once. This happens before
                // InitializeComponent, so none of the layout, grid, param or service setup below
                // runs for that instance.
                if (((App)App.Current).lcLicVal == "TBS-000001")
                {
                    AppControls.MessageHelper.Show("NBFC Product has been disabled at your end");
                    return;
                }
            }
            else if (_FormType == "exben")
            {
                TabHeader = "Exchange Beneficiary Transfer";
            }
            else if (_FormType == "brDematStock2889")
            {
                TabHeader = "Exchange Margin Transfer";
            }
            else if (_FormType == "brDematStock2893")
                TabHeader = "Margin Pledge to SEBI MTF";
            else
                TabHeader = "Beneficiary to Beneficiary";

            // Every step after this one touches XAML-named elements, so it has to follow
            // InitializeComponent; only the header selection above can run before it.
            InitializeComponent();
            // The default code is set first and then overridden: NBFC ends with 596 and exben with
            // 955, while the two margin forms and the default form keep 595.
            viewnbfctopoa.ReportCode = "595";

            if (_FormType == "NBFC")
                viewnbfctopoa.ReportCode = "596";

            if (_FormType == "exben")
                viewnbfctopoa.ReportCode = "955";

            // Stored for later use; the branches below test either FormType or the parameter,
            // which hold the same value at this point.
            FormType = _FormType;

            // These columns are added for every form, all hidden but offered in the column
            // chooser. Columns.Add appends them after any columns declared in XAML, which matters
            // for the positional indexes used further down.
            gridnbfctopoa.Columns.Add(new GridColumn()
            {
                Header = "Isin Code",
                FieldName = "CISINCODE",
                ShowInColumnChooser = true,
                Visible = false,
                Width = 90
            });

            gridnbfctopoa.Columns.Add(new GridColumn()
            {
                Header = "Terminal Code",
                FieldName = "CTERMCODE",
                ShowInColumnChooser = true,
                Visible = false,
                Width = 90
            });

            gridnbfctopoa.Columns.Add(new GridColumn()
            {
                Header = "Family",
                FieldName = "CFAMILY",
                ShowInColumnChooser = true,
                Visible = false,
                Width = 90
            });

            gridnbfctopoa.Columns.Add(new GridColumn()
            {
                Header = "Branch code",
                FieldName = "CBRANCHCODE",
                ShowInColumnChooser = true,
                Visible = false,
                Width = 90
            });

            gridnbfctopoa.Columns.Add(new GridColumn()
            {
                Header = "Sub Family",
                FieldName = "CSUBFAMILY",
                ShowInColumnChooser = true,
                Visible = false,
                Width = 90
            });

            gridnbfctopoa.Columns.Add(new GridColumn()
            {
                Header = "Dealer",
                FieldName = "CDEALERCODE",
                ShowInColumnChooser = true,
                Visible = false,
                Width = 110
            });

            gridnbfctopoa.Columns.Add(new GridColumn()
            {
                Header = "Introducer",
                FieldName = "CINTRODUCERCODE",
                ShowInColumnChooser = true,
                Visible = false,
                Width = 90
            });

            gridnbfctopoa.Columns.Add(new GridColumn()
            {
                Header = "Team Leader",
                FieldName = "CTEAMLEADER",
                ShowInColumnChooser = true,
                Visible = false
            });

            gridnbfctopoa.Columns.Add(new GridColumn()
            {
                Header = "Relationship Code",
                FieldName = "CRELATIONSHIPCODE",
                ShowInColumnChooser = true,
                Visible = false,
                Width = 120
            });

            gridnbfctopoa.Columns.Add(new GridColumn()
            {
                Header = "Mobile",
                FieldName = "CMOBILE",
                ShowInColumnChooser = true,
                Visible = false,
                Width = 90
            });

            gridnbfctopoa.Columns.Add(new GridColumn()
            {
                Header = "Send SMS",
                FieldName = "CSENDSMS",
                ShowInColumnChooser = true,
                Visible = false,
                Width = 90
            });

            gridnbfctopoa.Columns.Add(new GridColumn()
            {
                Header = "Indicator",
                FieldName = "CINDICATOR",
                ShowInColumnChooser = true,
                Visible = false,
                Width = 90
            });

            gridnbfctopoa.Columns.Add(new GridColumn()
            {
                Header = "Value",
                FieldName = "NVALUE",
                ShowInColumnChooser = true,
                Visible = false,
                Width = 90
            });

            gridnbfctopoa.Columns.Add(new GridColumn()
            {
                Header = "Std #",
                FieldName = "CSTDNO",
                ShowInColumnChooser = true,
                Visible = false,
                Width = 90
            });

            gridnbfctopoa.Columns.Add(new GridColumn()
            {
                Header = "Tel (1)",
                FieldName = "CTEL1",
                ShowInColumnChooser = true,
                Visible = false,
                Width = 90
            });

            gridnbfctopoa.Columns.Add(new GridColumn()
            {
                Header = "Tel (2)",
                FieldName = "CTEL2",
                ShowInColumnChooser = true,
                Visible = false,
                Width = 90
            });

            gridnbfctopoa.Columns.Add(new GridColumn()
            {
                Header = "City",
                FieldName = "CCITY",
                ShowInColumnChooser = true,
                Visible = false,
                Width = 90
            });

            gridnbfctopoa.Columns.Add(new GridColumn()
            {
                Header = "State",
                FieldName = "CSTATE",
                ShowInColumnChooser = true,
                Visible = false,
                Width = 90
            });

            gridnbfctopoa.Columns.Add(new GridColumn()
            {
                Header = "SMS Message",
                FieldName = "CSMSMESSAGE",
                ShowInColumnChooser = true,
                Visible = false,
                Width = 90
            });

            gridnbfctopoa.Columns.Add(new GridColumn()
            {
                Header = "Product Code",
                FieldName = "NPRODUCTCODE",
                ShowInColumnChooser = true,
                Visible = false,
                Width = 90
            });

            gridnbfctopoa.Columns.Add(new GridColumn()
            {
                Header = "B/S",
                FieldName = "CBUYSELL",
                ShowInColumnChooser = true,
                Visible = false,
                Width = 90
            });

            gridnbfctopoa.Columns.Add(new GridColumn()
            {
                Header = "Sold Qty",
                FieldName = "NSOLDQTY",
                ShowInColumnChooser = true,
                Visible = false,
                Width = 90
            });

            gridnbfctopoa.Columns.Add(new GridColumn()
            {
                Header = "Short Qty",
                FieldName = "NSHORTQTY",
                ShowInColumnChooser = true,
                Visible = false,
                Width = 90
            });

            gridnbfctopoa.Columns.Add(new GridColumn()
            {
                Header = "POA Flag",
                FieldName = "CPOWEROFATTORNEY",
                ShowInColumnChooser = true,
                Visible = false,
                Width = 110
            });

            gridnbfctopoa.Columns.Add(new GridColumn()
            {
                Header = "POA Qty",
                FieldName = "NPOAQTY",
                ShowInColumnChooser = true,
                Visible = false,
                Width = 90
            });

            gridnbfctopoa.Columns.Add(new GridColumn()
            {
                Header = "POA Pick Qty",
                FieldName = "NPOAALLOCATEQTY",
                ShowInColumnChooser = true,
                Visible = false,
                Width = 100
            });

            gridnbfctopoa.Columns.Add(new GridColumn()
            {
                Header = "Expected Payout",
                FieldName = "NPAYOUTQTY",
                ShowInColumnChooser = true,
                Visible = false,
                Width = 90
            });

            gridnbfctopoa.Columns.Add(new GridColumn()
            {
                Header = "Payout Allocation",
                FieldName = "NPAYOUTALLOCQTY",
                ShowInColumnChooser = true,
                Visible = false,
                Width = 110
            });

            gridnbfctopoa.Columns.Add(new GridColumn()
            {
                Header = "Margin Qty",
                FieldName = "CMARGINACCOUNT",
                ShowInColumnChooser = true,
                Visible = false,
                Width = 100
            });

            gridnbfctopoa.Columns.Add(new GridColumn()
            {
                Header = "Trf. Depository",
                FieldName = "CGIVDEPOSITORY",
                ShowInColumnChooser = true,
                Visible = false,
                Width = 100
            });

            gridnbfctopoa.Columns.Add(new GridColumn()
            {
                Header = "Sum Short Qty",
                FieldName = "NSUMSHORTQTY",
                ShowInColumnChooser = true,
                Visible = false,
                Width = 100
            });

            gridnbfctopoa.Columns.Add(new GridColumn()
            {
                Header = "Run Short Qty",
                FieldName = "NRUNSHORTQTY",
                ShowInColumnChooser = true,
                Visible = false,
                Width = 100
            });

            gridnbfctopoa.Columns.Add(new GridColumn()
            {
                Header = "POA DP Code ID",
                FieldName = "CPOADPCODEID",
                ShowInColumnChooser = true,
                Visible = false,
                Width = 110
            });
            // Replaces param with a new object whose date fields all hold the current moment. This
            // has to come before the branches, because the margin forms set tnSebimtfmarkup and
            // tnApplyelmrate on this same object.
            param = new modNBFCtoPOAparam()
            {
                Trasdt = DateTime.Now,
                Execdt = DateTime.Now,
                PoaHldgdt = DateTime.Now,
                Transferdt = DateTime.Now,
                Poadate = DateTime.Now,
                tdPledgedate = DateTime.Now,
                Startdt = DateTime.Now,
                Enddt = DateTime.Now,
                tdFinupto = DateTime.Now,
                Marketdt = DateTime.Now,
                Vardt = DateTime.Now,
                tdTranplus2date = DateTime.Now,
                tdSpandate = DateTime.Now
            };
            if (FormType == "NBFC")
            {
                // NBFC hides the beneficiary selection, branch holding selection, status and start
                // and end date items, and widens the settlement and POA labels into the freed
                // space.
                lytItmBenSelctn.Visibility = lytbrholdselectn.Visibility = lytStatus.Visibility = lblstartdt.Visibility = lblenddt.Visibility = Visibility.Collapsed;

                lblsett2.Width = 510;
                lblpoa.Width = 380;
                dtpoadt.HorizontalAlignment = HorizontalAlignment.Stretch;
                // Column 14 is addressed by position, so the column it reaches depends on every
                // XAML-declared and previously added column. Adding or removing an earlier column
                // changes which one is touched, and the same applies to indexes 0, 1, 2, 12 and 13
                // in the other branches.
                gridnbfctopoa.Columns[14].ShowInColumnChooser = true;
                gridnbfctopoa.Columns[14].Visible = false;
                // The two Ben quantity columns exist only on the NBFC grid and are appended after
                // the shared set.
                gridnbfctopoa.Columns.Add(new GridColumn()
                {
                    Header = "Ben Qty",
                    FieldName = "NBENQTY",
                    ShowInColumnChooser = true,
                    Visible = false,
                    Width = 90
                });
                gridnbfctopoa.Columns.Add(new GridColumn()
                {
                    Header = "Ben Allocate Qty",
                    FieldName = "NBENALLOCATEQTY",
                    ShowInColumnChooser = true,
                    Visible = false,
                    Width = 110
                });
                gpermissible.HeaderTemplate = null;

                // IsLoading is raised before the firm master request starts. The completion
                // handler is subscribed before GetFirmMasterAsync is called, so the reply cannot
                // arrive unobserved. The handler runs later, when the service answers, not within
                // this call.
                IsLoading = true;
                _proxyday = ServiceFactory.CreateDayToDayClient();
                _proxyday.GetFirmMasterCompleted += new EventHandler<DayToDayProxy.GetFirmMasterCompletedEventArgs>(_proxyday_GetFirmMasterCompleted);
                _proxyday.GetFirmMasterAsync(null);

            }
            else if (FormType == "exben")
            {
                // exben shows the min amount, date, pledge, finance upto, fund, future date and
                // span date items, then sets their widths and alignments; lblfutdate.Width is
                // assigned twice and ends at 213.
                lblMinAmt.Visibility = lydate.Visibility = lypledge.Visibility = lblFinUpto.Visibility = lblfund.Visibility = lblfutdate.Visibility = lblSpandate.Visibility = Visibility.Visible;
                dtpoadt.Width = 100;
                dtFinUpto.HorizontalAlignment = HorizontalAlignment.Left;
                dtFinUpto.Width = 172;
                lblFinUpto.Width = 250;
                lblfutdate.Width = 220;
                dtfutdate.HorizontalAlignment = HorizontalAlignment.Right; 
                lblfutdate.Width = 213;
                lblvardt.Width = 330;
                lblpledgedate.HorizontalAlignment = HorizontalAlignment.Left;
                lblpledgedate.Width = 170;
                dtpledgedate.Width = 99;
                // The SearchBox grid gets its own report code, separate from the 955 set on the
                // main grid.
                generateCol.GridView.ReportCode = "963";
                dtMarket.HorizontalAlignment = HorizontalAlignment.Left;
                dtMarket.Width = 178;
                lblpoadate.HorizontalAlignment = HorizontalAlignment.Left;
                // Hides lyaddper, lyDpCode, lytbrholdselectn and lytStatus; lyDpCode1 is made
                // visible a few lines later in their place.
                lyaddper.Visibility = lyDpCode.Visibility = lytbrholdselectn.Visibility = lytStatus.Visibility = Visibility.Collapsed;
                // listBentoBen is given a fresh empty list here and in the default branch, before
                // FillDetails is called.
                listBentoBen = new List<BentoBendetails>();
                lblfund.Margin = new Thickness(-70, 0, 0, 0);
                lblfund.Width = 210;
                lblpoa.Label = " Holding Upto";
                FillDetails();
                // exben hides the clear-data and export buttons here, and import and print further
                // down, unlike the default form, which shows import and print.
                btnbasic.ShowClearData = btnbasic.ShowExportToExcel = false;                
                dtVar.Width = 135;
                dtSpandate.HorizontalAlignment = HorizontalAlignment.Left;
                dtSpandate.Width = 105;
                FillPledgecode();
                lyDpCode1.Visibility = Visibility.Visible;
                // Columns 0 to 2 are hidden but kept in the chooser, and columns 12 and 13 are
                // relabelled as the transfer-to-ben DP fields; these positions must match the
                // grid's actual column order.
                gridnbfctopoa.Columns[0].ShowInColumnChooser = true;
                gridnbfctopoa.Columns[1].ShowInColumnChooser = true;
                gridnbfctopoa.Columns[2].ShowInColumnChooser = true;
                gridnbfctopoa.Columns[0].Visible = false;
                gridnbfctopoa.Columns[1].Visible = false;
                gridnbfctopoa.Columns[2].Visible = false;
                gridnbfctopoa.Columns[12].Header = "Trf. To Ben DPID";
                gridnbfctopoa.Columns[13].Header = "Trf. To Ben Dp Code";
                // Payout status and the two product code columns are added only for exben and the
                // default form, after the shared set, so they sit at the end of the grid.
                gridnbfctopoa.Columns.Add(new GridColumn()
                {
                    Header = "Payout Status",
                    FieldName = "CPAYOUTSTATUSQUO",
                    ShowInColumnChooser = true,
                    Visible = false,
                    Width = 110
                });
                gridnbfctopoa.Columns.Add(new GridColumn()
                {
                    Header = "Trf Productcode",
                    FieldName = "NPOAPRODUCTCODE",
                    ShowInColumnChooser = true,
                    Visible = false,
                    Width = 110
                });
                gridnbfctopoa.Columns.Add(new GridColumn()
                {
                    Header = "Rec Productcode",
                    FieldName = "NRECPRODUCTCODE",
                    ShowInColumnChooser = true,
                    Visible = false,
                    Width = 110
                });
                lytItmCompSelctn.Visibility = lyunkwn.Visibility = Visibility.Collapsed;
                lblpoadate.Visibility = Visibility.Visible;
                lblpledgedate.Visibility = Visibility.Visible;
                // Row indicators use the greenBackgroundTemplateRow resource; if that key is
                // missing or is not a DataTemplate, the as cast yields null and no indicator
                // template is applied.
                viewnbfctopoa.RowIndicatorContentTemplate = this.Resources["greenBackgroundTemplateRow"] as DataTemplate;
                btnbasic.ShowImport = btnbasic.ShowPrint = false;
                // Popup close on the multi-select combo is wired for exben, both margin forms and
                // the default form, but not for NBFC.
                cmbmultislctn.PopupClosed += new ClosePopupEventHandler(cmbmultislctn_PopupClosed);               
            }
            else if (_FormType == "brDematStock2889" || _FormType == "brDematStock2893")
            {
                // Import is offered only for brDematStock2889; nothing in this constructor turns
                // it on for brDematStock2893.
                if (_FormType == "brDematStock2889")
                    btnbasic.ShowImport = true;
                btnbasic.ShowClearData = false;
                // Both flags start at 0 for the margin forms. brDematStock2893 later sets
                // tnSebimtfmarkup to 1, so the pair ends as 0 and 0 for 2889 and as 1 and 0 for
                // 2893.
                param.tnSebimtfmarkup = 0;
                param.tnApplyelmrate = 0;
                // The two DP lookups are relabelled Pledgee DP and Pledgor DP, reusing layout
                // items that the other forms use for different inputs.
                lyDpCode1.Label = "Pledgee DP";
                lyDpCode1.Width = 170;
                // Collapses the settlement, transaction date, DP code, company selection, date and
                // finance groups used by the other forms, then shows the margin segment, start
                // date, second grid, DP and fund items.
                lyGrid1.Visibility = lySettle.Visibility = lyTranDt.Visibility = lyDpCode.Visibility = lytItmCompSelctn.Visibility = lySelec.Visibility = lyTransDt.Visibility = lyDateGr.Visibility = lyFinGr.Visibility = lytReason.Visibility = lblpledgedate.Visibility = Visibility.Collapsed;
                lyToMargin.Visibility = lyStartDt.Visibility = lyMargin.Visibility = lyGrid2.Visibility = lyDpCode1.Visibility = lydate.Visibility = lblfund.Visibility = Visibility.Visible;
                lytItmBenSelctn.Label = "Pledgor DP";
                lytItmBenSelctn.Width = 170;
                
                lydate.Margin = new Thickness(190, -30, 0, 0);
                lblvardt.Margin = new Thickness(-25, 0, 0, 0);
                lblfund.Label = "Fund Req.";
                lblvardt.Label = "End Dt";
               
                // The start and end pickers take the company period parsed during field
                // initialization, and the payment date starts at the current moment.
                dtStartdt.DateTime = StartDate;
                dtVar.DateTime = EndDate;

                dtPaydt.DateTime = DateTime.Now;
                
                // Negative margins pull items left into the space freed by the collapsed groups.
                // The 2893 and 2889 blocks below overwrite several of these margins, so a change
                // here may have no effect for either form.
                btnbasic.Margin = new Thickness(-370, 0, 0, 0);
                lySelec.Visibility = Visibility.Visible;
                dtMarket.Width = dtVar.Width = 100;
                lblmarketdt.Width = 200;
                lySelec.Width = 160;
                lySelec.Margin = new Thickness(510, -30, 0, 0);
                lytItmBenSelctn.Margin = new Thickness(-1590, 0, 0, 0);
                lblfund.Margin = new Thickness(2, 0, 0, 0);                
                lyMargin.Margin = new Thickness(0, -28, 0, 0);
                lyToMargin.Margin = new Thickness(-68, 0, 0, 0);
                txtfund.HorizontalAlignment = HorizontalAlignment.Left;                
                dtMarket.HorizontalAlignment = HorizontalAlignment.Left;

                // The popup-open handlers on both DP lookups, popup close on the multi-select
                // combo and cell changes on viewEx are wired before the grid columns and combos
                // are filled.
                leDpdetails1.PopupOpened += new RoutedEventHandler(leDpdetails1_PopupOpened);
                leBenSelctndetails.PopupOpened += new RoutedEventHandler(leBenSelctndetails_PopupOpened);
                cmbmultislctn.PopupClosed += new ClosePopupEventHandler(cmbmultislctn_PopupClosed);
                viewEx.CellValueChanged += new CellValueChangedEventHandler(viewEx_CellValueChanged);
                // gridEx is emptied first so gridcolumngen builds its columns from nothing, which
                // drops any columns declared for it in XAML.
                gridEx.Columns.Clear();
                gridcolumngen(gridEx);
                // Seven segment choices are built into one list instance that serves as the item
                // source of both margin combos. CDPCODE is both the value and the display text,
                // and index 0 selects All Segment on each combo.
                List<PledgeUnpledgeSC> lstCode = new List<PledgeUnpledgeSC>();
                lstCode.Add(new PledgeUnpledgeSC() { CDPCODE = "All Segment" });
                lstCode.Add(new PledgeUnpledgeSC() { CDPCODE = "Cash Segment" });
                lstCode.Add(new PledgeUnpledgeSC() { CDPCODE = "Derivatives Segment" });
                lstCode.Add(new PledgeUnpledgeSC() { CDPCODE = "Currency Segment" });
                lstCode.Add(new PledgeUnpledgeSC() { CDPCODE = "SLB Segment" });
                lstCode.Add(new PledgeUnpledgeSC() { CDPCODE = "Commodity Segment" });
                lstCode.Add(new PledgeUnpledgeSC() { CDPCODE = "DEBT Segment" });
                cmbMargin.ItemsSource = cmbToMargin.ItemsSource = lstCode;
                cmbMargin.ValueMember = cmbToMargin.ValueMember = "CDPCODE";
                cmbMargin.DisplayMember = cmbToMargin.DisplayMember = "CDPCODE";
                cmbMargin.SelectedIndex = cmbToMargin.SelectedIndex = 0;
                leDpdetails1.SelectedIndexChanged += new RoutedEventHandler(leDpdetails1_SelectedIndexChanged);
                // Called after the combos and the DP lookup handler are in place, as in the exben
                // and default branches, where FillDetails is also called.
                FillDetails();
                // brDematStock2893 hides the start date, end date and from-margin items, shows the
                // additional margin field with a minimum of 5, and makes the pledgor lookup
                // read-only.
                if (_FormType == "brDematStock2893")
                {
                    param.tnSebimtfmarkup = 1;
                    lyStartDt.Visibility = lblvardt.Visibility = lyMargin.Visibility = Visibility.Collapsed;
                    lblAddMarg.Visibility = Visibility.Visible;
                    lySelec.Width = 170;
                    lySelec.Margin = new Thickness(395, -30, 0, 0);
                    lytItmBenSelctn.Margin = new Thickness(-1310, 0, 0, 0);
                    lblAddMarg.Margin = new Thickness(15, -30, 0, 0);
                    lblAddMarg.Width = 160;
                    nspAddMarg.MinValue = 5;
                    leBenSelctndetails.IsReadOnly = true;
                }
                // brDematStock2889 shows the re-pledge label and payment date, narrows both DP
                // lookups to 155 and both margin combos to 100, and replaces several margins set
                // above.
                if (_FormType == "brDematStock2889")
                {
                    lblRePled.Visibility = lyPayDt.Visibility = Visibility.Visible;
                    lyDpCode1.Width = 155;
                    lytItmBenSelctn.Width = 155;
                    lyToMargin.Width = lyMargin.Width = 200;
                    cmbMargin.Width = cmbToMargin.Width = 100;
                    lySelec.Width = 480;
                    cmbmultislctn.HorizontalAlignment = HorizontalAlignment.Left;
                    lblRePled.Margin = new Thickness(-50, 0, 0, 0);
                    lblmarketdt.Margin = new Thickness(-10, -0, 0, 0);
                    lblmarketdt.Margin = new Thickness(-11, -0, 0, 0);
                    cmbmultislctn.Width = 100;
                    lyMargin.Margin = new Thickness(-110, -28, 0, 0);                    
                    lyToMargin.Margin = new Thickness(-30, 0, 0, 0);
                    lblfund.Margin = new Thickness(8, 0, 0, 0);
                    lytItmBenSelctn.Margin = new Thickness(-1998, -2, 0, 0);                    
                    lyPayDt.Margin = new Thickness(-380, -30, 0, 0);                 
                }
            }
            else
            {
                // The default form shows the date group, sets up the same chooser columns and
                // extra columns as exben, calls FillStatus and turns import and print on.
                lydate.Visibility = Visibility.Visible;
                dtpoadt.Width = 100;
                listBentoBen = new List<BentoBendetails>();
                lblpoa.Label = " Holding Upto";
                FillDetails();

                

                gridnbfctopoa.Columns[0].ShowInColumnChooser = true;
                gridnbfctopoa.Columns[1].ShowInColumnChooser = true;
                gridnbfctopoa.Columns[2].ShowInColumnChooser = true;
                gridnbfctopoa.Columns[0].Visible = false;
                gridnbfctopoa.Columns[1].Visible = false;
                gridnbfctopoa.Columns[2].Visible = false;
                gridnbfctopoa.Columns[12].Header = "Trf. To Ben DPID";
                gridnbfctopoa.Columns[13].Header = "Trf. To Ben Dp Code";
                gridnbfctopoa.Columns.Add(new GridColumn()
                {
                    Header = "Payout Status",
                    FieldName = "CPAYOUTSTATUSQUO",
                    ShowInColumnChooser = true,
                    Visible = false,
                    Width = 110
                });
                gridnbfctopoa.Columns.Add(new GridColumn()
                {
                    Header = "Trf Productcode",
                    FieldName = "NPOAPRODUCTCODE",
                    ShowInColumnChooser = true,
                    Visible = false,
                    Width = 110
                });
                gridnbfctopoa.Columns.Add(new GridColumn()
                {
                    Header = "Rec Productcode",
                    FieldName = "NRECPRODUCTCODE",
                    ShowInColumnChooser = true,
                    Visible = false,
                    Width = 110
                });
                lytItmCompSelctn.Visibility = Visibility.Collapsed;
                lblpoadate.Visibility = Visibility.Visible;
                lblpledgedate.Visibility = Visibility.Visible;
                viewnbfctopoa.RowIndicatorContentTemplate = this.Resources["greenBackgroundTemplateRow"] as DataTemplate;
                FillStatus();
                btnbasic.ShowImport = btnbasic.ShowPrint = true;
                // The default form is the only variant that subscribes to Loaded in this
                // constructor.
                this.Loaded += new RoutedEventHandler(NBFCtoPOA_Loaded);
                cmbmultislctn.PopupClosed += new ClosePopupEventHandler(cmbmultislctn_PopupClosed);

            }
            // Every form that passes the licence check reaches this point; btnbasic becomes the
            // current action control before CrudNavigation, ShortCutBind, FillMultiCombo and
            // EnableControls(true) run.
            _CurrActionControl = btnbasic;
            CrudNavigation();            
            ShortCutBind();
            FillMultiCombo();
            EnableControls(true);
            // The editor and cell-change handlers on the main view are attached last, for every
            // form type, after all the fill calls have been made.
            viewnbfctopoa.ShowingEditor += new ShowingEditorEventHandler(viewnbfctopoa_ShowingEditor);
            viewnbfctopoa.CellValueChanged += new CellValueChangedEventHandler(viewnbfctopoa_CellValueChanged);
            // Only the two margin forms call CheckRole, and they do so after the controls have
            // been enabled.
            if (_FormType == "brDematStock2889" || _FormType == "brDematStock2893")
                CheckRole();
        }
    }
}
