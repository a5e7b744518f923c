/*
 * Shows a client's miscellaneous dashboard: settlement batches, income, client and margin
 * balances, SMS and email logs, access and IVR call logs, plus an on-demand SEBI quarterly tab.
 * Column layouts are built once, on the first Loaded event, by GridColumnGenerator. It feeds
 * pipe-delimited specifications to one shared SearchBox generator. GetMethodData clears the grids
 * and sends two asynchronous requests on a lazily created data proxy; their completion handlers
 * decode ListContainer lists into the grids by position. Double-clicking a settlement row builds
 * the SEBI tab if needed and requests fund-release data for that batch, which GetSetGridSource
 * routes into the grids created at run time. Dispose detaches handlers, aborts both proxies and
 * empties every grid and layout group.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using AppControls;
using FenraTo;
using FenraTo.QueryDataProxy;
using FenraTo.MainReportProxy;
using Model;
using System.Windows.Threading;
using System.Reflection;
using DevExpress.Xpf.Grid;
using AppControls;
using TalteTra;
using System.ServiceModel;
using DevExpress.Xpf;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Docking.Base;
using System.Windows.Controls.Primitives;
using System.ComponentModel;
using System.Xml.Linq;
using System.Globalization;
using DevExpress.Xpf.Core;

namespace FenraTo.QuanevoData.ClientwiseDetails.DashBoard
{
    public partial class DashBoardMISC : AppControls.BaseControl, AppControls.IBaseControl
    {
        /// <summary>
        /// Created on the first GetMethodData call that has a client code, then reused; its two
        /// completion handlers stay attached until Dispose.
        /// </summary>
        private QueryDataProxy.QuanevoDataServiceClient _QuanevoProxy = null;
        /// <summary>
        /// Created on the first row double-click and then reused; its completion handler is
        /// attached for each request and removes itself when the reply arrives.
        /// </summary>
        private MainReportProxy.MainReportsServiceClient _MainReportProxy = null;

        private string _ClientCode;
        private string _Title = string.Empty;
       
        /// <summary>
        /// Both codes go unchanged into the IVR log request, so callers must set them before
        /// GetMethodData for them to take effect.
        /// </summary>
        public string CDSLCode = string.Empty;
        public string NSDLCode = string.Empty;
      
        /// <summary>
        /// Static, so every instance of this control shares one callback. It receives Opening when
        /// a load starts and Opened when the misc reply arrives, and each call is skipped while it
        /// is null.
        /// </summary>
        public static Action<DashBoardForms, PageStatus> UpdateTabIndicator;
        
        /// <summary>
        /// GetMethodData sends no request while this is null or whitespace.
        /// </summary>
        public string ClientCode
        {
            get
            {
                return _ClientCode;
            }
            set
            {
                _ClientCode = value;
            }
        }

        

        string gridOption = string.Empty;
        /// <summary>
        /// Working buffers for GridColumnGenerator: each branch overwrites them before calling
        /// Generate, so their values only matter within one call. Entry i of every string describes
        /// column i, so all strings in a branch must hold the same number of pipe-separated
        /// entries.
        /// </summary>
        string lcFieldHeader = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcFieldName = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;


        /// <summary>
        /// Created by the first GridColumnGenerator branch that reaches Generate, then reused for
        /// every grid, including the SEBI grids built later.
        /// </summary>
        SearchBox _GridGenerator = null;

        MISCDetails _MISCDataContext = new MISCDetails();
        /// <summary>
        /// Only the setter pushes the value into the control's DataContext, so the instance created
        /// at field initialisation is returned by the getter but not bound until something is
        /// assigned. The row double-click reads its date range from this object, and GetMethodData
        /// passes it with the misc request.
        /// </summary>
        public MISCDetails MISCDataContext
        {
            get
            {
                return _MISCDataContext;
            }
            set
            {
                this.DataContext = _MISCDataContext = value;
            }
        }

        /// <summary>
        /// Column generation waits for Loaded so the grids declared in the XAML already exist; no
        /// data is fetched here, only when GetMethodData is called.
        /// </summary>
        public DashBoardMISC()
        {
            InitializeComponent();
            this.Loaded += new RoutedEventHandler(DashBoardScreen_Loaded);
        }
        #region"Grid Setting"

        /// <summary>
        /// Unhooking first means the columns are generated once, even though WPF raises Loaded
        /// again whenever the control is reattached to a visual tree.
        /// </summary>
        void DashBoardScreen_Loaded(object sender, RoutedEventArgs e)
        {
            this.Loaded -= new RoutedEventHandler(DashBoardScreen_Loaded);

            // The empty option falls into the default branch and builds the settlement-batch
            // columns of grdDashBoardMisc.
            GridColumnGenerator("");
            GridColumnGenerator("Income");
            GridColumnGenerator("CLientDet");
            GridColumnGenerator("MarginDet");

            // SMS and EMAIL pass through the default branch of the first chain before their own
            // block, so grdDashBoardMisc is rebuilt on each of these calls; the same happens for
            // the four log calls below.
            GridColumnGenerator("SMS");
            GridColumnGenerator("EMAIL");
            
            // These layouts are applied only to the grid passed as the second argument;
            // ClientLevelLog and MobileLog share one layout.
            GridColumnGenerator("ClientLevelLog", grdClientLevel);
            GridColumnGenerator("MobileLog", grdMobileMisc);

            GridColumnGenerator("IvrInLog", grdIvrIn);
            GridColumnGenerator("IvrOutLog", grdIvrOut);


        }

        /// <summary>
        /// Reads the focused row from the grid, not from the event arguments; nothing happens when
        /// no row is focused or the item is not a MISCDetails.
        /// </summary>
        private void vwDashBoardMisc_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            MISCDetails vMisc = grdDashBoardMisc.CurrentItem as MISCDetails;

            if (vMisc != null)
            {
                 // ParseExact throws a FormatException if a company date is not
                 // day/month/four-digit year separated by slashes, which ends the handler before
                 // any request is sent.
                 DateTime lcStDate = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                 DateTime lcEdDate = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB"));

                 
                 // The window is widened to cover both ranges: vStart takes the earlier start and
                 // VEndDat the later end. For example, say the data context starts ten days before
                 // the company year and ends inside it. The request then runs from the data
                 // context start to the company end.
                 DateTime vStart =  this.MISCDataContext.DFinStdate < lcStDate ? this.MISCDataContext.DFinStdate : lcStDate;
                 DateTime VEndDat = lcEdDate > this.MISCDataContext.DFinEnddate ? lcEdDate : this.MISCDataContext.DFinEnddate;

                 // Passed as the batch argument of the fund-release request.
                 int lBatchnumber = vMisc.nBatchnumber;

                 // The tab must exist before the request goes out so the completion handler can
                 // find its grids by name; an already open tab is reused and its grids are
                 // refilled.
                 CreateZoomWindow();
                 GetSebiQtrylyDetails(vStart, VEndDat, lBatchnumber);
            }
           

        }
        /// <summary>
        /// Builds columns for one named layout. The first if-chain handles Income and
        /// CLientDet/MarginDet; every other option goes to the settlement-batch grid. EMAIL and SMS
        /// then apply their own layouts. The last block runs only when a grid is passed and the
        /// option is one of the SEBI or log layouts. Options outside all lists only rebuild
        /// grdDashBoardMisc.
        /// </summary>
        private void GridColumnGenerator(string gridOption, GridControl vGridControl = null)
        {
            if (gridOption == "Income")
            {
                // Three columns: the two amount columns carry the N2 type code, and no column has
                // a summary.
                lcFieldHeader = "Description|Dr.Amount|Cr.Amount";
                lcFieldName = "cDescription|NDEMAMOUNT|NAMOUNT";
                lnColumnWidth = "200|100|100";
                lcDataType = "C|N2|N2";
                lcColumnSummary = "N|N|N";
                lcColumnVisible = "Y|Y|Y";

                if (!string.IsNullOrWhiteSpace(lcFieldHeader) && !string.IsNullOrWhiteSpace(lcFieldName))
                {
                    if (_GridGenerator == null) _GridGenerator = new SearchBox();
                    // Every Generate call passes the same four trailing arguments; only the
                    // specification strings and the target grid differ between layouts.
                    _GridGenerator.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdMiscIncome, "", false, "", "");
                }
            }
            else if (gridOption == "CLientDet" || gridOption == "MarginDet")
            {
                // Client and margin details share one seven-column layout and differ only in the
                // target grid.
                lcFieldHeader = "Exch.|Prod. Code|Product Desc.|UnRealized Amount|Ledger Bal.|Last Rec.Date|Last Payment Date";
                lcFieldName = "cExchange|nProductCode|cProductDesc|nUnRealizedAmt|nTillFinamt|dLastRectpDate|dLastPayDate";
                lnColumnWidth = "60|40|150|100|100|90|90";
                lcDataType = "C|C|C|N2|N2|D|D";
                lcColumnSummary = "N|N|N|N|N|N|N";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y";

                if (!string.IsNullOrWhiteSpace(lcFieldHeader) && !string.IsNullOrWhiteSpace(lcFieldName))
                {
                    if (_GridGenerator == null) _GridGenerator = new SearchBox();
                    if (gridOption == "CLientDet")
                        _GridGenerator.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdCLientDet, "", false, "", "");
                    else
                        _GridGenerator.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdMarginDet, "", false, "", "");
                }
            }
            else
            {
                // Settlement-batch layout; the nBatchnumber column listed here is the value the
                // row double-click reads to request SEBI data.
                lcFieldHeader = "Date of Settle|Batch No|Finance Settle|Stock Settle";
                lcFieldName = "DFINSETTLEDATE|nBatchnumber|NAMOUNT|NDEMAMOUNT";
                lnColumnWidth = "100|100|100|100";
                lcDataType = "D|N|N2|N2";
                lcColumnSummary = "N|N|N|N";
                lcColumnVisible = "Y|Y|Y|Y";

                if (!string.IsNullOrWhiteSpace(lcFieldHeader) && !string.IsNullOrWhiteSpace(lcFieldName))
                {

                    if (_GridGenerator == null) _GridGenerator = new SearchBox();

                    _GridGenerator.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdDashBoardMisc, "", false, "", "");
                }
            }


            // Eleven columns; the client code column is hidden by the N in the second position of
            // lcColumnVisible.
            if (gridOption == "EMAIL")
            {
                lcFieldHeader = "Mail Date|Client Code|Report Code|Report Name|Sender|Tran.Date|File Name|Category|Email ID|Email CC|Email BCC";
                lcFieldName = "dMailerDate|cClientCode|cReportCode|cReportName|cSender|dTransactionDate|cFileName|cCategory|cEmail|cEmailCc|cEmailBcc";
                lnColumnWidth = "90|100|100|200|200|90|100|100|200|200|200";
                lcDataType = "D|C|C|C|C|D|C|C|C|C|C";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N";
                lcColumnVisible = "Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y";

                if (!string.IsNullOrWhiteSpace(lcFieldHeader) && !string.IsNullOrWhiteSpace(lcFieldName))
                {
                    if (_GridGenerator == null) _GridGenerator = new SearchBox();

                    _GridGenerator.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdEmail, "", false, "", "");
                }
            }

            // Seven columns, all visible and without summaries.
            if (gridOption == "SMS")
            {
                lcFieldHeader = "SMS Date|Mobile No.|SMS Status|Description|Report Name|Message Type|Send By User";
                lcFieldName = "dSmsDate|cMobileNo|cSmsStatus|cMessageDesc|cReportName|nMessageType|cSendByUser";
                lnColumnWidth = "90|120|150|300|300|90|100";
                lcDataType = "D|C|C|C|C|N|C";
                lcColumnSummary = "N|N|N|N|N|N|N";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y";

                if (!string.IsNullOrWhiteSpace(lcFieldHeader) && !string.IsNullOrWhiteSpace(lcFieldName))
                {
                    if (_GridGenerator == null) _GridGenerator = new SearchBox();

                    _GridGenerator.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdSms, "", false, "", "");
                }
            }

            // Without a grid argument none of these layouts is applied, so CreateZoomWindow and
            // the Loaded handler pass the target grid explicitly.
            if (vGridControl != null)
                if (gridOption == "SebliFinanceReport" || gridOption == "SebiClient" || gridOption == "SebiClientStock"
                  || gridOption == "ClientLevelLog"
                  || gridOption == "MobileLog"
                  || gridOption == "IvrInLog"
                  || gridOption == "IvrOutLog")
                {
                    if (gridOption == "SebliFinanceReport")
                    {
                        // From Cash Bank Type onward, the hierarchy codes and names are generated
                        // as hidden columns. So are the codes from Branch Code through
                        // Relationship Code. Users can still reveal them through the grid if its
                        // view allows it.
                        lcFieldHeader = "Voucher #|Batch No.|Bank Code|Bank Name|Account Code|Account Name|Branch Code|Family Code|Dealer Code|Introducer Code|Terminal Code|Sub-Family|Relationship Code|Exchange|Tran. Date|Cheque#|Voucher Amt.|Voucher Indicator|Dr. Amt|Cr. Amt.|Desc1.|Desc2.|Desc3.|Desc4.|Cash Bank Type|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name";
                        lnColumnWidth = "100|80|100|120|100|120|80|80|80|80|80|80|80|80|80|100|100|60|100|100|100|100|100|100|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                        lcDataType = "C|N|C|C|C|C|C|C|C|C|C|C|C|C|DT|C|N2|C|N2|N2|C|C|C|C|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                        lcFieldName = "cVouchernumber|nBatchNumber|cBankcode|cBankname|cAccountcode|cAccountname|cBranchcode|cFamilycode|cDealercode|cIntroducercode|cTermcode|cSubfamily|cRelationshipcode|cExchange|dTransactiondate|cChequeno|nVoucheramount|cVoucherindicator|nVoucherdr|nVouchercr|cDescript1|cDescript2|cDescript3|cDescript4|nCashbanktype|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|Crocode|Croname|Czocode|Czoname|Cbranchname";
                        lcColumnVisible = "Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                        lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    }
                    else if (gridOption == "SebiClient")
                    {
                        // The branch-to-relationship codes and every column from File Name onward
                        // are hidden; chkImage has its own K type code.
                        lcFieldHeader = "Tran. Date|Batch No.|Client Code|Client Name|Branch Code|Family Code|Dealer Code|Introducer Code|Terminal Code|Sub-Family|Relationship Code|Financial Bal.|Current Bal.|Collateral|Security Bal.|Total Bal.|Demat Margin|O/S Bal.|Stock Pay-In|Turnover|Fund Retention|Fund Settle|Securities Settle|Int. Amt.|Bounced Records|Remarks|Image|File Name|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name";
                        lnColumnWidth = "80|80|100|220|80|80|80|80|80|80|80|100|100|100|100|100|100|100|100|100|100|100|100|100|110|80|50|90|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                        lcDataType = "DT|N|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|K|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                        lcFieldName = "dTransactiondate|nBatchNumber|cClientcode|cClientname|cBranchcode|cFamilycode|cDealercode|cIntroducercode|cTermcode|cSubfamily|cRelationshipcode|nFinancialbalance|nCurfinbalance|nCollateral|nSecuritybalance|nTotalbalance|nDematmargin|nOsbalance|nStockpayin|nTurnover|nFundretention|nFundsettle|nSecuritiessettle|nInterestamount|cbouncestatus|cremarks|chkImage|cFileName|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|Crocode|Croname|Czocode|Czoname|Cbranchname";
                        lcColumnVisible = "Y|Y|Y|Y|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                        lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    }
                    else if (gridOption == "SebiClientStock")
                    {
                        // Same hidden ranges as SebiClient, with depository, scrip and quantity
                        // columns in place of the balance columns.
                        lcFieldHeader = "Tran. Date|Batch No.|Client Code|Client Name|Branch Code|Family Code|Dealer Code|Introducer Code|Terminal Code|Sub-Family|Relationship Code|Ben. DP ID|Ben. DP Code|Scrip Code|Scrip Name|Given To DP ID|Given To DP Code|Quantity|Pledge Quantity|Total Quantity|Total Value|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name";
                        lnColumnWidth = "80|80|100|120|80|80|80|80|80|80|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                        lcDataType = "DT|N|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                        lcFieldName = "dTransactiondate|nBatchNumber|cClientcode|cClientname|cBranchcode|cFamilycode|cDealercode|cIntroducercode|cTermcode|cSubfamily|cRelationshipcode|cBendpid|cBendpcode|cScripcode|cScripname|cGiventodpid|cGiventodpcode|nQuantity|nPledgequantity|nTotalquantity|nTotalvalue|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|Crocode|Croname|Czocode|Czoname|Cbranchname";
                        lcColumnVisible = "Y|Y|Y|Y|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                        lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    }
                    else if (gridOption == "ClientLevelLog" || gridOption == "MobileLog")
                    {
                        // One layout serves both the client-level and the mobile access logs,
                        // since both grids are filled with modDailyHitView rows.
                        lcFieldName = "CFIRMNUMBER|CMENUNAME|CBRANCHSTATUS|COPERATOR|DLDDATETIME|CACCESSEDFROM|CLOGINCOMPUTER";
                        lcFieldHeader = "Firm Number|Menu Name|Fired From|Operator|Time Accessed|Accessed From|Computer";
                        lnColumnWidth = "100|400|100|100|150|120|200";
                        lcDataType = "C|C|C|C|D|C|C";
                        lcColumnSummary = "N|N|N|N|N|N|N";
                        lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y";
                    }
                    else if (gridOption == "IvrInLog")
                    {
                        // Client code and name, the second and third columns, are generated but
                        // hidden.
                        lcFieldName = "CallDate|ClientCode|ClientName|Cbackoffice|Description|StartTime|CallingNumber";
                        lcFieldHeader = "Dialed Date|Client code|Client Name|Software Type|Description|Start Time|Dialed Number";
                        lnColumnWidth = "110|100|250|100|250|120|120";
                        lcDataType = "D|C|C|C|C|C|C";
                        lcColumnVisible = "Y|N|N|Y|Y|Y|Y";
                        lcColumnSummary = "N|N|N|N|N|N|N";
                    }
                    else if (gridOption == "IvrOutLog")
                    {
                        // Client code and name, the first two columns, are generated but hidden.
                        lcFieldName = "ClientCode|ClientName|Cbackoffice|callreceivedon|reportdate|optionselected|telephoneno|starttime|endtime|status";
                        lcFieldHeader = "Client Code|Client Name|Software Type|Call Received On|Report Date|Option Selected|Telephone No|Start Time|End Time|Status";
                        lnColumnWidth = "100|250|100|110|100|120|110|100|100|300";
                        lcDataType = "C|C|C|D|D|C|C|C|C|C";
                        lcColumnVisible = "N|N|Y|Y|Y|Y|Y|Y|Y|Y";
                        lcColumnSummary = "N|N|N|N|N|N|N|N|N|N";
                    }

                    // Any option that reaches this point has had all six strings set by one of the
                    // branches above, so Generate applies that layout to vGridControl.
                    if (!string.IsNullOrWhiteSpace(lcFieldHeader) && !string.IsNullOrWhiteSpace(lcFieldName))
                    {
                        if (_GridGenerator == null) _GridGenerator = new SearchBox();
                        _GridGenerator.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, vGridControl, "", false, "", "");
                    }
                }
        }
        #endregion
      
        /// <summary>
        /// Starts a full refresh: signals Opening, empties every grid, then, when a client code is
        /// present, sends the misc request and the IVR log request on the same proxy. Without a
        /// client code the grids stay empty and Opened is never signalled, because only the misc
        /// reply sends it.
        /// </summary>
        public void GetMethodData()
        {
            if (UpdateTabIndicator != null) UpdateTabIndicator(DashBoardForms.Misc, PageStatus.Opening);
            ClearControls();
            if (!string.IsNullOrWhiteSpace(ClientCode))
            {
                if (_QuanevoProxy == null)
                {
                    _QuanevoProxy = ServiceFactory.CreateQuanevoDataClient();
                    // The misc and IVR handlers are attached once per proxy and detached in Dispose, so a
                    // second load before the first reply cannot run them twice and drop the newer reply.
                    _QuanevoProxy.getMiscDetailsCompleted += new EventHandler<getMiscDetailsCompletedEventArgs>(_QuanevoProxy_getMiscDetailsCompleted);
                    _QuanevoProxy.IVRLogDetailsCompleted += new EventHandler<IVRLogDetailsCompletedEventArgs>(_QuanevoProxy_IVRLogDetailsCompleted);
                }

                // Cleared only by the misc reply; the IVR reply leaves it as it is.
                base.IsLoading = true;
                _QuanevoProxy.getMiscDetailsAsync(ClientCode, MISCDataContext, null);

                // The IVR log covers the company's start and end dates, parsed in the same format
                // as in the double-click handler. A malformed date throws here, after the misc
                // request has already been sent.
                DateTime lcStDate = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime lcEdDate = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB"));

                _QuanevoProxy.IVRLogDetailsAsync(lcStDate, lcEdDate, ClientCode, CDSLCode, NSDLCode, null);
            }
        }

        /// <summary>
        /// Expects at least two containers: index 0 fills the incoming-call grid and index 1 the
        /// outgoing one. The &amp;&amp; short-circuits, so decoding runs only when ErrorHandle
        /// accepts e.Error. This handler has no try block, so a decoding or indexing exception
        /// propagates out of it.
        /// </summary>
        void _QuanevoProxy_IVRLogDetailsCompleted(object sender, IVRLogDetailsCompletedEventArgs e)
        {
            
            List<ListContainer> contractResult = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out contractResult, false))
            {
                grdIvrIn.ItemsSource = DeCompressor.Execute<List<modDashIvr>>(contractResult[0].ListItem);
                grdIvrOut.ItemsSource = DeCompressor.Execute<List<modDashIvr>>(contractResult[1].ListItem);
            }
        }

        /// <summary>
        /// Each call attaches a fresh completion handler, which removes itself on the reply. Note
        /// the argument order: start date, today's date, batch, client, and only then the end date.
        /// </summary>
        private void GetSebiQtrylyDetails(DateTime vStartDate, DateTime vEndDate,int vBatchNumber)
        {
            if (_MainReportProxy == null) _MainReportProxy = ServiceFactory.CreateMainReportsClient();

            base.IsLoading = true;


            _MainReportProxy.getFundReleaseClientCompleted += new EventHandler<getFundReleaseClientCompletedEventArgs>(_MainReportProxy_getFundReleaseClientCompleted);
            _MainReportProxy.getFundReleaseClientAsync(vStartDate, DateTime.Today, vBatchNumber, ClientCode, vEndDate, false, null);
        }
        public void ClearControls()
        {
            // One chained assignment nulls the ItemsSource of every grid declared in the XAML that
            // the misc reply fills.
            grdDashBoardMisc.ItemsSource = grdMiscIncome.ItemsSource = grdCLientDet.ItemsSource = grdMarginDet.ItemsSource = grdGlTranProLoss.ItemsSource = grdSms.ItemsSource = grdEmail.ItemsSource = grdMobileMisc.ItemsSource = grdClientLevel.ItemsSource = null;
            // The three SEBI grids are reached through GetSetGridSource, which does nothing while
            // the SEBI tab has not been created.
            GetSetGridSource(null, "grdSebiClient", true, false);
            GetSetGridSource(null, "grdSebiClientStock", true, false);
            GetSetGridSource(null, "grdSebliFinanceReport", true, false); 
        }

        /// <summary>
        /// Builds the SEBI quarterly tab only once: if the lookup by the name tbItmSebi finds an
        /// existing tab, nothing is rebuilt. Each GridControl gets a fixed Name so GetSetGridSource
        /// can find it later, and its columns are generated before it enters the layout.
        /// </summary>
        private void CreateZoomWindow()
        {
         
                DXTabItem vTab = AppControls.MyExtendedMethods.FindControlByType<DXTabItem>(LayoutRoot, "tbItmSebi");

                if (vTab == null)
                {

                    LayoutControl vLytPartner = new LayoutControl() { Name = "lytGrp0", Orientation = Orientation.Vertical, Padding = new Thickness(5) };

                    LayoutGroup vLytSubgroupFull = new LayoutGroup() { Name = "lytGrp1", Header = "Sebi Client", View = LayoutGroupView.GroupBox };
                    LayoutGroup vLytSubgroupTrading = new LayoutGroup() { Name = "lytGrp2", Header = "Sebi Client Stock", View = LayoutGroupView.GroupBox };
                    LayoutGroup vLytSubgroupPFClient = new LayoutGroup() { Name = "lytGrp3", Header = "Sebi Finance Report", View = LayoutGroupView.GroupBox };

                    // Only the first two groups get vertical sizing; the finance report group does
                    // not receive this setting.
                    LayoutControl.SetAllowVerticalSizing(vLytSubgroupFull, true);
                    LayoutControl.SetAllowVerticalSizing(vLytSubgroupTrading, true);


                    // Each view shows a total summary row, though every SEBI layout marks all
                    // columns N for summaries.
                    EvraNex vwSebiClient = new EvraNex() { Name = "vwSebiClient", ShowTotalSummary = true };
                    EvraNex vwSebiClientStock = new EvraNex() { Name = "vwSebiClientStock", ShowTotalSummary = true };
                    EvraNex vwSebliFinanceReport = new EvraNex() { Name = "vwSebliFinanceReport", ShowTotalSummary = true };

                    GridControl grdSebiClient = new GridControl() { Name = "grdSebiClient", View = vwSebiClient, Margin = new Thickness(-11, -11, -11, 0) };
                    GridColumnGenerator("SebiClient", grdSebiClient);

                    GridControl grdSebiClientStock = new GridControl() { Name = "grdSebiClientStock", View = vwSebiClientStock, Margin = new Thickness(-11, 0, -11, 0) };
                    GridColumnGenerator("SebiClientStock", grdSebiClientStock);

                    GridControl grdSebliFinanceReport = new GridControl() { Name = "grdSebliFinanceReport", View = vwSebliFinanceReport, Margin = new Thickness(-11, 0, -11, -11) };
                    GridColumnGenerator("SebliFinanceReport", grdSebliFinanceReport);

                    vLytSubgroupFull.Children.Add(grdSebiClient);
                    vLytSubgroupTrading.Children.Add(grdSebiClientStock);
                    vLytSubgroupPFClient.Children.Add(grdSebliFinanceReport);



                    vLytPartner.Children.Add(vLytSubgroupFull);
                    vLytPartner.Children.Add(vLytSubgroupTrading);
                    vLytPartner.Children.Add(vLytSubgroupPFClient);


                    // The tab is added after the XAML tabs of tbMis; Dispose clears tbMis, so the
                    // tab lives at most as long as the control.
                    DXTabItem tbItem = new DXTabItem() { Header = "SEBI Quaterly Details", Name = "tbItmSebi", Content = vLytPartner };
                    tbMis.Items.Add(tbItem);
                }
        
           

        }


        /// <summary>
        /// Works in three modes on the SEBI grids inside the tbItmSebi tab. With IsDispose, it
        /// tears down the grid whose Name matches vGridName and then removes the tab. Otherwise,
        /// IsSet true assigns vItemSource to that grid, and IsSet false returns its current
        /// ItemsSource. If the tab does not exist or no grid matches, nothing changes and null is
        /// returned.
        /// </summary>
        private object GetSetGridSource(object vItemSource, string vGridName, bool IsSet, bool IsDispose)
        {
            object vreturnItemsource = null;
            DXTabItem vTab = AppControls.MyExtendedMethods.FindControlByType<DXTabItem>(LayoutRoot, "tbItmSebi");

            if (vTab != null)
            {
                LayoutGroup vLytclient = (LayoutGroup)((LayoutControl)vTab.Content).Children[4];
                LayoutGroup vLytclientStock = (LayoutGroup)((LayoutControl)vTab.Content).Children[5];
                LayoutGroup vLytclientPfclient = (LayoutGroup)((LayoutControl)vTab.Content).Children[6];


                if (vLytclient != null)
                {
                    GridControl vGrdClient = AppControls.MyExtendedMethods.FindControlByType<GridControl>(vLytclient, "grdSebiClient");

                    GridControl vGrdClienttab = AppControls.MyExtendedMethods.FindControlByType<GridControl>(vTab, "grdSebiClient");
                    // Only the grid whose Name equals vGridName is touched, so one call affects at
                    // most one of the three grids.
                    if (vGrdClient != null && vGridName == vGrdClient.Name)
                    {
                        // Teardown drops the grid's DataContext, both summary collections, its
                        // rows and its columns.
                        if (IsDispose)
                        {

                            vGrdClient.DataContext = null;

                            vGrdClient.TotalSummary.Clear();
                            vGrdClient.GroupSummary.Clear();
                            vGrdClient.ItemsSource = null;
                            vGrdClient.Columns.Clear();
                            vGrdClient = null;

                        }
                        else
                        {

                            if (IsSet) vGrdClient.ItemsSource = vItemSource; else vreturnItemsource = vGrdClient.ItemsSource;
                        }
                    }

                }

                if (vLytclientStock != null)
                {
                    GridControl vGrdClientStock = AppControls.MyExtendedMethods.FindControlByType<GridControl>(vLytclientStock, "grdSebiClientStock");

                    if (vGrdClientStock != null && vGridName == vGrdClientStock.Name)
                    {
                        if (IsDispose)
                        {

                            vGrdClientStock.DataContext = null;

                            vGrdClientStock.TotalSummary.Clear();
                            vGrdClientStock.GroupSummary.Clear();
                            vGrdClientStock.ItemsSource = null;
                            vGrdClientStock.Columns.Clear();
                            vGrdClientStock = null;

                        }
                        else
                        {

                            if (IsSet) vGrdClientStock.ItemsSource = vItemSource; else vreturnItemsource = vGrdClientStock.ItemsSource;
                        }
                    }
                }


                if (vLytclientPfclient != null)
                {
                    GridControl vGrdPfClient = AppControls.MyExtendedMethods.FindControlByType<GridControl>(vLytclientPfclient, "grdSebliFinanceReport");

                    if (vGrdPfClient != null && vGridName == vGrdPfClient.Name)
                    {
                        if (IsDispose)
                        {

                            vGrdPfClient.DataContext = null;

                            vGrdPfClient.TotalSummary.Clear();
                            vGrdPfClient.GroupSummary.Clear();
                            vGrdPfClient.ItemsSource = null;
                            vGrdPfClient.Columns.Clear();
                            vGrdPfClient = null;

                        }
                        else
                        {

                            if (IsSet) vGrdPfClient.ItemsSource = vItemSource; else vreturnItemsource = vGrdPfClient.ItemsSource;
                        }
                    }
                }

                // The tab is removed by the first disposing call that finds it, whichever grid
                // name that call targets.
                if (IsDispose)
                {
                    vTab.Content = null;
                    tbMis.Items.Remove(vTab);
                    vTab = null;
                }
            }
            return vreturnItemsource;
        }
        #region "EventProxy"
        /// <summary>
        /// Turns off the busy state before the try block, so it is cleared even when decoding
        /// fails. The reply must hold at least nine containers in a fixed order: batches, income,
        /// client details, margin details, grdGlTranProLoss, SMS, email, mobile log, client-level
        /// log. With fewer, the indexer throws and the catch logs the exception. Grids assigned
        /// before the missing index keep their new data.
        /// </summary>
        void _QuanevoProxy_getMiscDetailsCompleted(object sender, getMiscDetailsCompletedEventArgs e)
        {
            base.IsLoading = false;

            try
            {
                // Opened is signalled before decoding, so the indicator changes even when the
                // reply carries an error.
                if (UpdateTabIndicator != null) UpdateTabIndicator(DashBoardForms.Misc, PageStatus.Opened);

                List<ListContainer> contractResult = new List<ListContainer>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out contractResult, false))
                {
                    // Unlike the fund-release handler, this branch checks only for null, not for
                    // the number of containers.
                    if (contractResult != null)
                    {

                        // Only these two grids are nulled first; the others are overwritten
                        // directly below.
                        grdDashBoardMisc.ItemsSource = null;
                        grdMiscIncome.ItemsSource = null;

                        grdDashBoardMisc.ItemsSource = DeCompressor.Execute<List<MISCDetails>>(contractResult[0].ListItem);
                        grdMiscIncome.ItemsSource = DeCompressor.Execute<List<MISCDetails>>(contractResult[1].ListItem);
                        grdCLientDet.ItemsSource = DeCompressor.Execute<List<MISCDetails>>(contractResult[2].ListItem);
                        grdMarginDet.ItemsSource = DeCompressor.Execute<List<MISCDetails>>(contractResult[3].ListItem);
                        grdGlTranProLoss.ItemsSource = DeCompressor.Execute<List<MISCDetails>>(contractResult[4].ListItem);

                        // The SMS, email and two log lists decode into their own model types
                        // rather than MISCDetails, matching the fields named in their layouts.
                        grdSms.ItemsSource = DeCompressor.Execute<List<modMiscSMSLog>>(contractResult[5].ListItem);
                        grdEmail.ItemsSource = DeCompressor.Execute<List<modMiscEmailLog>>(contractResult[6].ListItem);

                        grdMobileMisc.ItemsSource = DeCompressor.Execute<List<modDailyHitView>>(contractResult[7].ListItem);

                        grdClientLevel.ItemsSource = DeCompressor.Execute<List<modDailyHitView>>(contractResult[8].ListItem);

                    }
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Removes itself first, so the next GetSebiQtrylyDetails call attaches the only handler.
        /// Index 0 is read whenever the list is non-empty. The stock and finance lists are applied
        /// only when the reply holds a second or third container, so a shorter reply leaves those
        /// grids with their earlier data.
        /// </summary>
        void _MainReportProxy_getFundReleaseClientCompleted(object sender, getFundReleaseClientCompletedEventArgs e)
        {
            base.IsLoading = false;
            _MainReportProxy.getFundReleaseClientCompleted -= new EventHandler<getFundReleaseClientCompletedEventArgs>(_MainReportProxy_getFundReleaseClientCompleted);

            List<ListContainer> contractResult = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out contractResult, false))
            {
                if (contractResult != null && contractResult.Count > 0)
                {
                    List<ModSebiFlushClient> vSebiClient = DeCompressor.Execute<List<ModSebiFlushClient>>(contractResult[0].ListItem);
                    // GetSetGridSource finds the grid by name inside the SEBI tab, so this depends
                    // on CreateZoomWindow having run before the request was sent.
                    GetSetGridSource(vSebiClient, "grdSebiClient", true, false);

                    if (contractResult.Count > 1)
                    {
                        List<ModSebiFlushClientStock> vSebiClientStock = DeCompressor.Execute<List<ModSebiFlushClientStock>>(contractResult[1].ListItem);
                        GetSetGridSource(vSebiClientStock, "grdSebiClientStock", true, false);
                    }

                    if (contractResult.Count > 2)
                    {
                        List<ModSebliFinanceReport> vSebliFinanceReport = DeCompressor.Execute<List<ModSebliFinanceReport>>(contractResult[2].ListItem);
                        GetSetGridSource(vSebliFinanceReport, "grdSebliFinanceReport", true, false);
                    }
                }

            }

        }
        #endregion
        public string GetTitle()
        {
            return "Dash Board MISC";
        }

        /// <summary>
        /// Returning null means this control names no element to receive focus by default.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return null; }
        }

        /// <summary>
        /// Releases everything in a fixed order: event hooks, both proxies, the XAML grids, the
        /// shared generator, the SEBI tab and finally the layout tree. Many fields are set to null
        /// along the way and later lines dereference them without checks, so the method is meant to
        /// run once.
        /// </summary>
        public void Dispose()
        {
            this.Loaded -= new RoutedEventHandler(DashBoardScreen_Loaded);
            vwDashBoardMisc.RowDoubleClick -= new RowDoubleClickEventHandler(vwDashBoardMisc_RowDoubleClick);
            ClientCode = null;
            _MISCDataContext = null;
            // Assigning through the setter clears the control's DataContext as well as the backing
            // field.
            MISCDataContext = null;


            #region "Release Proxy"

            // Handlers are detached before Abort so any completion raised while the channel shuts
            // down finds no handler on this control.
            if (_QuanevoProxy != null)
            {
                _QuanevoProxy.getMiscDetailsCompleted -= new EventHandler<getMiscDetailsCompletedEventArgs>(_QuanevoProxy_getMiscDetailsCompleted);
                _QuanevoProxy.IVRLogDetailsCompleted -= new EventHandler<IVRLogDetailsCompletedEventArgs>(_QuanevoProxy_IVRLogDetailsCompleted);
                _QuanevoProxy.Abort();
            }
            _QuanevoProxy = null;

            if (_MainReportProxy != null)
            {
                _MainReportProxy.getFundReleaseClientCompleted -= new EventHandler<getFundReleaseClientCompletedEventArgs>(_MainReportProxy_getFundReleaseClientCompleted);
                _MainReportProxy.Abort();
            }
            _MainReportProxy = null;
            #endregion

            #region"DashBoard Grid"
            // Each grid is emptied of context, summaries, rows and columns before the field is
            // nulled; its view field is nulled alongside.
            if (grdDashBoardMisc != null)
            {
                grdDashBoardMisc.DataContext = null;
                grdDashBoardMisc.TotalSummary.Clear();
                grdDashBoardMisc.GroupSummary.Clear();
                grdDashBoardMisc.ItemsSource = null;
                grdDashBoardMisc.Columns.Clear();
            }
            vwDashBoardMisc = null;
            grdDashBoardMisc = null;
            #endregion


            #region "Profit Loss"

            if (grdMiscIncome != null)
            {
                grdMiscIncome.DataContext = null;
                grdMiscIncome.TotalSummary.Clear();
                grdMiscIncome.GroupSummary.Clear();
                grdMiscIncome.ItemsSource = null;
                grdMiscIncome.Columns.Clear();
            }
            vwMiscIncome = null;
            grdMiscIncome = null;
            #endregion

            #region "Bounked Client"

            if (grdGlTranProLoss != null)
            {
                grdGlTranProLoss.DataContext = null;
                grdGlTranProLoss.TotalSummary.Clear();
                grdGlTranProLoss.GroupSummary.Clear();
                grdGlTranProLoss.ItemsSource = null;
                grdGlTranProLoss.Columns.Clear();
            }
            vwGlTranProLoss = null;
            grdGlTranProLoss = null;

            #endregion

            #region "Client Details"

            if (grdCLientDet != null)
            {
                grdCLientDet.DataContext = null;
                grdCLientDet.TotalSummary.Clear();
                grdCLientDet.GroupSummary.Clear();
                grdCLientDet.ItemsSource = null;
                grdCLientDet.Columns.Clear();
            }
            vwCLientDet = null;
            grdCLientDet = null;
            #endregion

            #region "Margin Holding  Details"

            if (grdMarginDet != null)
            {
                grdMarginDet.DataContext = null;
                grdMarginDet.TotalSummary.Clear();
                grdMarginDet.GroupSummary.Clear();
                grdMarginDet.ItemsSource = null;
                grdMarginDet.Columns.Clear();
            }
            vwMarginDet = null;
            grdMarginDet = null;
            #endregion

            #region "Email Details"
            

            if (grdEmail != null)
            {
                grdEmail.DataContext = null;
                grdEmail.TotalSummary.Clear();
                grdEmail.GroupSummary.Clear();
                grdEmail.ItemsSource = null;
                grdEmail.Columns.Clear();
            }
            vwEmail = null;
            grdEmail = null;       
            #endregion

            #region "SMS Details"
            

            if (grdSms != null)
            {
                grdSms.DataContext = null;
                grdSms.TotalSummary.Clear();
                grdSms.GroupSummary.Clear();
                grdSms.ItemsSource = null;
                grdSms.Columns.Clear();
            }
            vwSms = null;
            grdSms = null;        
            #endregion

            #region "IVR Usupported Mobile"
            

            if (grdMobileMisc != null)
            {
                grdMobileMisc.DataContext = null;
                grdMobileMisc.TotalSummary.Clear();
                grdMobileMisc.GroupSummary.Clear();
                grdMobileMisc.ItemsSource = null;
                grdMobileMisc.Columns.Clear();
            }
            vwMobileMisc = null;
            grdMobileMisc = null;        
            #endregion

            #region"IVR Access Log"
            

            if (grdClientLevel != null)
            {
                grdClientLevel.DataContext = null;
                grdClientLevel.TotalSummary.Clear();
                grdClientLevel.GroupSummary.Clear();
                grdClientLevel.ItemsSource = null;
                grdClientLevel.Columns.Clear();
            }
            vwClientLevel = null;
            grdClientLevel = null;
            #endregion

            #region "Shared Grid"
            // The generator's GridControl and its own DataContext are cleared before the shared
            // instance is dropped.
            if (_GridGenerator != null)
            {
                _GridGenerator.GridControl.Columns.Clear();
                _GridGenerator.GridControl.ItemsSource = null;
                _GridGenerator.DataContext = null;
            }
            _GridGenerator = null;
            #endregion

            #region"Sebi Details"
            // When the SEBI tab was never opened these calls find no tab and do nothing.
            GetSetGridSource(null, "grdSebiClient", true, true);
            GetSetGridSource(null, "grdSebiClientStock", true, true);
            GetSetGridSource(null, "grdSebliFinanceReport", true, true);
            #endregion

            #region "Layout"
            // The named layout groups are emptied of children and context, then the selection
            // tabs, tbMis and finally LayoutRoot, each field being nulled after it is cleared.
            lytGrpMisc3B.DataContext = null;
            lytGrpMisc3B.Children.Clear();
            lytGrpMisc3B = null;

            lytGrpMisc3A.DataContext = null;
            lytGrpMisc3A.Children.Clear();
            lytGrpMisc3A = null;

            lytMisc2Bottom.DataContext = null;
            lytMisc2Bottom.Children.Clear();
            lytMisc2Bottom = null;

            lytMisc2Top.DataContext = null;
            lytMisc2Top.Children.Clear();
            lytMisc2Top = null;

            lyMarDet.DataContext = null;
            lyMarDet.Children.Clear();
            lyMarDet = null;

            lyCliDet.DataContext = null;
            lyCliDet.Children.Clear();
            lyCliDet = null;

            lytsubGrpMisc.DataContext = null;
            lytsubGrpMisc.Children.Clear();
            lytsubGrpMisc = null;

            lytGrpMisc.DataContext = null;
            lytGrpMisc.Children.Clear();
            lytGrpMisc = null;

            tbSelction.Content = tbSelction1.Content = tbSelction2.Content = null;
            tbSelction = tbSelction1 = tbSelction2 = null;

            // Clearing tbMis also drops the SEBI tab if it is still present.
            tbMis.Items.Clear();
            tbMis = null;

            LayoutRoot.DataContext = null;
            LayoutRoot.Children.Clear();
            LayoutRoot = null;
            #endregion

        }
    }
}
