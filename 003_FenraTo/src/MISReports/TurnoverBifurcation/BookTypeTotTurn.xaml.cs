/*
 * Shows client-wise turnover, brokerage and charges filtered by exchange/group, product and date
 * range, with data coming from the MIS reports service. The constructor lays out the grid columns
 * from parallel pipe-delimited lists, connects the action bar's Excel, Refresh and Info commands,
 * and starts the asynchronous exchange load. That load's completion handler ticks the first
 * exchange. Refresh_Click turns the ticked exchanges into an SQL condition and sends it, with the
 * date, product and premium flags, to getBooktypeTurnAsync; its completion handler binds the rows
 * and sets the grid's print header. Excel_Click logs an option-history entry and exports whatever
 * the grid currently holds. The exchange, product and report calls share one service-client field
 * that each call overwrites, and Dispose aborts the clients it still holds before unhooking
 * handlers.
 */
using AppControls;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.MISReportProxy;
using Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Globalization;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using Microsoft.Win32;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using System.Data;
using DevExpress.Xpf.Printing;

namespace FenraTo.MISReports.TurnoverBifurcation
{
    public partial class BookTypeTotTurn : BaseControl, IBaseControl
    {
        #region Initialization

        /// <summary>
        /// Order matters: InitializeComponent must run before any named control is touched, and the
        /// columns are generated before getExch starts, so the grid has its columns before data can
        /// arrive. The date editors and the product combo start disabled;
        /// chkEntireDate_EditValueChanged and chkProduct_Unchecked enable them again. Products are
        /// not fetched here, only once the product check box is cleared.
        /// </summary>
        public BookTypeTotTurn()
        {
            InitializeComponent();
            // Hands the action bar to the base control field before ActionFunction assigns its
            // callbacks.
            _CurrActionControl = ActControl;
            ActionFunction();
            ShortCutBind();
            gridColumnGenerator();
            // Asynchronous: the exchange combo is filled later in
            // mClient_getExchForBooktypeCompleted, and lstExchange stays null until then.
            getExch();
            deStartDate.IsEnabled = cboProduct.IsEnabled = deEndDate.IsEnabled = false;
            // Placeholder text shown until a product list is fetched; nProductCode stays 0
            // meanwhile.
            cboProduct.Text = "(All Selected)";
            // Both dates default to the company's financial year bounds, which must be stored as
            // dd/MM/yyyy; any other layout makes ParseExact throw a FormatException while the
            // control is being built.
            deStartDate.EditValue = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            deEndDate.EditValue = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            grVwBooktype.ReportCode = "1002";
        }

        /// <summary>
        /// Describes each grid column as one position in six pipe-delimited lists (caption, bound
        /// field, width, data type, visibility, summary flag) and passes them to SearchBox.Generate
        /// for grConBooktype. The lists must stay in step: adding a column means adding one entry
        /// at the same position in each list. For example, the first position pairs caption Client
        /// Code with field cClientcode, width 80, type C and visibility Y.
        /// </summary>
        public void gridColumnGenerator()
        {
            grColumnGen = new SearchBox();

            // Captions shown in the grid headers, in column order.
            lcFileHeader =      "Client Code" +
                                "|Client Name" +
                                "|Jobbing Turn" +
                                "|Jobbing Brok" + 
                                "|Delivery Turn" +
                                "|Delivery Brok" +
                                "|Future Turn" +
                                "|Future Brok" +
                                "|Option Turn" +
                                "|Option Brok" +
                                "|Currency Fu. Turn" +
                                "|Currency Fu. Brok" +
                                "|Currency Opt. Turn" +
                                "|Currency Opt. Brok" +
                                "|Total Turn" +
                                "|Total Brok" +
                                "|Charges" +
                                "|Branch Code" +
                                "|Branch Name" +
                                "|Team Leader" +
                                "|Relationship Code" +
                                "|Family" +
                                "|Sub Family" +
                                "|Dealer Code" +
                                "|Introducer Code" +
                                "|Terminal Code" + 
                                "|Sub Group" +
                                "|Region Code" +
                                "|Region Name" +
                                "|Zonal Code" +
                                "|Zonal Name" +
                                "|Family Name" +
                                "|Subfamily Name" +
                                 "|Dealer Name" +
                                "|Teamleader Name" +
                                "|Introducer Name" +
                                "|Relationship Name" +
                                "|Nationalhead Code" +
                                "|Nationalhead Name" +
                                "|Regionalhead Code" +
                                "|Regionalhead Name" +
                                "|Regionalmanager Code" +
                                "|Regionalmanager Name" +
                                "|Areamanager Code" +
                                "|Areamanager Name" +
                                "|Branchmanager Code" +
                                "|Branchmanager Name" +
                                "|Clusterhead Code" +
                                "|Clusterhead Name" +
                                "|Teammanager Code" +
                                "|Teammanager Name" +
                                "|State"
    
                                ;

            // Names of the row properties each column binds to, matching the caption at the same
            // position.
            lcFieldNames =    "cClientcode" +
                                 "|cClientname" +
                                 "|nJobbturn" +
                                 "|nJobbbrok" +
                                 "|nDelturn" +
                                 "|nDelbrok" +
                                 "|nFutturn" +
                                 "|nFutbrok" +
                                 "|nOptturn" +
                                 "|nOptbrok" +
                                 "|nCurFutturn" +
                                 "|nCurFutbrok" +
                                 "|nCurOptturn" +
                                 "|nCurOptbrok" +
                                 "|nTotturn" +
                                 "|nTotbrok" +
                                 "|nCharges" +
                                 "|CBRANCHCODE" +
                                 "|CBRANCHNAME" +
                                 "|CTEAMLEADER" +
                                 "|CRELATIONSHIP" +
                                 "|CFAMILY" +
                                 "|CSUBFAMILY" +
                                 "|CDEALERCODE" +
                                 "|CINTRODUCERCODE" +
                                 "|CTERMINALCODE" +
                                 "|CSUBGROUP" +
                                 "|CREGIONCODE" +
                                 "|CREGIONNAME" +
                                 "|CZONALCODE" +
                                 "|CZONALNAME" +
                                 "|Cfamilyname" +
                                 "|Csubfamilyname" +
                                 "|Cdealername" +
                                 "|Cteamleadername" +
                                 "|Cintroducername" +
                                 "|Crelationshipname" +
                                 "|Cnationalheadcode" +
                                 "|Cnationalheadname" +
                                 "|Cregionalheadcode" +
                                 "|Cregionalheadname" +
                                 "|Cregionalmanagercode" +
                                 "|Cregionalmanagername" +
                                 "|Careamanagercode" +
                                 "|Careamanagername" +
                                 "|Cbranchmanagercode" +
                                 "|Cbranchmanagername" +
                                 "|Cclusterheadcode" +
                                 "|Cclusterheadname" +
                                 "|Cteammanagercode" +
                                 "|Cteammanagername" +
                                 "|CState"
                                 ;


            // Column widths, in the same column order.
            lnWidth =        "80" +
                               "|200" +
                               "|90" +
                               "|90" +
                               "|90" +
                               "|90" +
                               "|90" +
                               "|90" +
                               "|90" +
                               "|90" +
                               "|90" +
                               "|90" +
                               "|90" +
                               "|90" +
                               "|90" +
                               "|100" +
                               "|100" +
                               "|90" +
                               "|100" +
                               "|200" +
                               "|100" +
                               "|100" +
                               "|100" +
                               "|100" +
                               "|100" +
                               "|100" +
                               "|100" +
                               "|100" +
                               "|100" +
                               "|100" +
                               "|100" +
                               "|200" +
                               "|100" +
                               "|100" +
                               "|100" +
                               "|100" +
                               "|100" +
                               "|100" +
                               "|100" +
                               "|100" +
                               "|100" +
                               "|100" +
                               "|100" +
                               "|100" +
                               "|100" +
                               "|100" +
                               "|100" +
                               "|100" +
                               "|100" +
                               "|100" +
                               "|100" +
                               "|100" +
                               "|100"
                               ;


            // Type codes: the client code and name and the branch and hierarchy columns are C,
            // while the turnover, brokerage and charges columns between them are N2.
            lcDataType =  "C" +
                           "|C" +
                           "|N2" +
                           "|N2" +
                           "|N2" +
                           "|N2" +
                           "|N2" +
                           "|N2" +
                           "|N2" +
                           "|N2" +
                           "|N2" +
                           "|N2" +
                           "|N2" +
                           "|N2" +
                           "|N2" +
                           "|N2" +
                           "|N2" +
                           "|C" +
                           "|C" +
                           "|C" +
                           "|C" +
                           "|C" +
                           "|C" +
                           "|C" +
                           "|C" +
                           "|C" +
                           "|C" +
                           "|C" +
                           "|C" +
                           "|C" +
                           "|C" +
                           "|C" +
                           "|C" +
                           "|C" +
                           "|C" +
                           "|C" +
                           "|C" +
                           "|C" +
                           "|C" +
                           "|C" +
                           "|C" +
                           "|C" +
                           "|C" +
                           "|C" +
                           "|C" +
                           "|C" +
                           "|C" +
                           "|C" +
                           "|C" +
                           "|C" +
                           "|C" +
                           "|C"
                           
                           ;

            // Y marks a column shown at first: the client, turnover, brokerage and charges columns
            // are Y, and every column from Branch Code onward starts hidden.
            lcVisible =     "Y" +
                          "|Y" +
                          "|Y" +
                          "|Y" +
                          "|Y" +
                          "|Y" +
                          "|Y" +
                          "|Y" +
                          "|Y" +
                          "|Y" +
                          "|Y" +
                          "|Y" +
                          "|Y" +
                          "|Y" +
                          "|Y" +
                          "|Y" +
                          "|Y" +
                          "|N" +
                          "|N" +
                          "|N" +
                          "|N" +
                          "|N" +
                          "|N" +
                          "|N" +
                          "|N" +
                          "|N" +
                          "|N" +
                          "|N" +
                          "|N" +
                          "|N" +
                          "|N" +
                          "|N" +
                          "|N" +
                          "|N" +
                          "|N" +
                          "|N" +
                          "|N" +
                          "|N" +
                          "|N" +
                          "|N" +
                          "|N" +
                          "|N" +
                          "|N" +
                          "|N" +
                          "|N" +
                          "|N" +
                          "|N" +
                          "|N" +
                          "|N" +
                          "|N" +
                          "|N" +
                          "|N" 
                         
                          
                          ;

            

            // Summary flags per column, in the same column order.
            lcColSumm =    "N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|NN" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" +
                         "|N" 
                        
                         ;
       
            

            // Builds the columns on grConBooktype from the lists above; this runs once, from the
            // constructor, before any rows are bound.
            grColumnGen.Generate(lcFileHeader, lcFieldNames, lcVisible, lnWidth, lcDataType, lcColSumm, grConBooktype, "", false,"","");
        }
        #endregion

        #region Action Control Code

        /// <summary>
        /// Connects the action bar's Excel, Refresh and Info commands to this screen; each of these
        /// callbacks returns true whatever happens inside it.
        /// </summary>
        private void ActionFunction()
        {
            ActControl.ExportToExcelFunc = new Func<bool>(Excel_Click);
            ActControl.RefreshFunc = new Func<bool>(Refresh_Click);
            ActControl.InfoFunc = new Func<bool>(Info_Click);
        }

        /// <summary>
        /// Held only while ShortCutBind runs; it is set back to null once the shortcut grid has
        /// been filled.
        /// </summary>
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Lists the Alt + X and Alt + R shortcuts for the shortcut help grid that Info_Click asks
        /// to show.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
            lstShortcutInfo = null;
        }

        /// <summary>
        /// Invoked by the action bar's Info command; it only raises the ShowShortcutKeyInfo flag.
        /// </summary>
        private bool Info_Click()
        {
            ShowShortcutKeyInfo = true;
            return true;
        }

        /// <summary>
        /// Fields reused across exports; Excel_Click fills the file name and header and clears both
        /// again once the export has run.
        /// </summary>
        string lcFileName = string.Empty, lcHeader = string.Empty, rslt = string.Empty;
        /// <summary>
        /// Exports the rows already bound to grConBooktype, so a refresh must have loaded data
        /// first; no new service query is made. The selection controls are read only to build the
        /// header text.
        /// </summary>
        private bool Excel_Click()
        {
            DateTime StartDate = DateTime.ParseExact(Convert.ToString(deStartDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime EndDate = DateTime.ParseExact(Convert.ToString(deEndDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));

            // Records the Excel action through the add-on service without waiting for it; its
            // completion handler only unsubscribes itself, so the export goes ahead at once.
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            string Str = "Turnover Bifurcation - Client Book Wise Bifurcation - Excel Click" + "";
            mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
            mOptionHistory.OptionHistoryAsync("MISReports", Str, 1720, null);

            // The file name is BooktypeTurn followed by today's date in yyyyddMM form, so the day
            // digits come before the month digits.
            lcFileName = "BooktypeTurn" + DateTime.Today.ToString("yyyyddMM");

            // Three header lines separated by pipes: the financial year, the date range, and the
            // product, which reads All Product when chkProduct is ticked and the combo text
            // otherwise. mClient_getBooktypeTurnCompleted builds matching text for the grid's
            // print header.
            lcHeader = "Turnover Details For F.Y. " + CurrentCompany.FinancialYear + "|From " + StartDate.ToString("dd/MM/yyyy") + " To " + EndDate.ToString("dd/MM/yyyy") + "|Product Details : " + ((chkProduct.IsChecked == true) ? "All Product" : cboProduct.Text);
            // A null or empty result counts as no export, and then no success message is shown.
            rslt = TalteTra.ExportToExcel.ExportDataGrid(grConBooktype, lcFileName, "BooktypeTurn", lcHeader, CurrentCompany.Telnofen, "cClientName", "Cyan", AppResources.XLVersion);
            lcFileName = null;
            lcHeader = null;
            if (!string.IsNullOrEmpty(rslt))
                MessageHelper.Show("Export Done", "Success", cboExchangeBooktype);
            return true;
        }

        /// <summary>
        /// str holds one exchange condition at a time and tcExchBooktypeFilter the combined clause;
        /// both are reset at the start of every refresh.
        /// </summary>
        string str = string.Empty, tcExchBooktypeFilter = string.Empty;
        /// <summary>
        /// Builds an SQL condition from the ticked exchanges and asks the service for the report
        /// rows, which arrive later in mClient_getBooktypeTurnCompleted. Nothing is requested while
        /// the combo shows (Not Selected), the text cboExchangeBooktype_PopupClosed_1 writes when
        /// no exchange is ticked.
        /// </summary>
        private bool Refresh_Click()
        {
                
                DateTime StartDate = DateTime.ParseExact(Convert.ToString(deStartDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime EndDate = DateTime.ParseExact(Convert.ToString(deEndDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
               
                str = string.Empty;
                tcExchBooktypeFilter = string.Empty;
                // Decides from the combo text rather than from lstExchange, so it depends on the
                // popup handler having updated that text.
                if (!cboExchangeBooktype.Text.ToString().Contains("(Not Selected)"))
                {
                   
                    foreach (getSettlementMaster t in lstExchange)
                    {
                        if (t.NSelect)
                        {
                            // Each ticked exchange yields one condition pairing its exchange code
                            // with its group, with any single quotes doubled by EscapeSqlLiteral.
                            str = " Sauda.Exchcode='" + EscapeSqlLiteral(t.EXCHCODE) + "' and Sauda.Egroup='" + EscapeSqlLiteral(t.GROUPCODE) + "'";
                            // The first condition is wrapped in parentheses and later ones are
                            // joined with or. Example: ticking X1/G1 and X2/G2 gives (
                            // Sauda.Exchcode='X1' and Sauda.Egroup='G1') or ( Sauda.Exchcode='X2'
                            // and Sauda.Egroup='G2').
                            if (!string.IsNullOrEmpty(tcExchBooktypeFilter))
                                tcExchBooktypeFilter = tcExchBooktypeFilter + "or (" + str + ") ";
                            else
                                tcExchBooktypeFilter = tcExchBooktypeFilter + " (" + str + ") ";
                        }
                    }
                    

                   
                    // The clause starts with and and gets one more pair of parentheses, so the or
                    // between exchanges stays inside the group.
                    tcExchBooktypeFilter = " and ( " + tcExchBooktypeFilter + " ) ";
                    IsLoading = true;
                    // Clearing the grid first means old rows do not stay on screen when the new
                    // request fails or returns nothing.
                    grConBooktype.ItemsSource = null;
                    // A new client replaces mClient, so Dispose can reach only this latest client.
                    mClient = ServiceFactory.CreateMISReportsClient();
                    mClient.getBooktypeTurnCompleted += new EventHandler<getBooktypeTurnCompletedEventArgs>(mClient_getBooktypeTurnCompleted);
                    // The check boxes go through Convert.ToInt16 on a nullable bool: ticked gives
                    // 1, cleared or undetermined gives 0. nProductCode is the last product picked,
                    // or 0 if no product list has been loaded. The start and end dates are sent
                    // even in entire-date mode.
                    mClient.getBooktypeTurnAsync(tcExchBooktypeFilter, Convert.ToInt16(chkEntireDate.IsChecked), StartDate, EndDate,
                    1, CurrentCompany.Firmnumber, Convert.ToInt16(chkProduct.IsChecked), nProductCode, Convert.ToInt16(chkOnlyPremium.IsChecked), "", "", null);
                }
                else
                {
                    MessageHelper.Show("Select at least one Exchange", "Error", cboExchangeBooktype);
                }
            
            return true;
        }

        /// <summary>
        /// Doubles every single quote, so a code such as AB'C becomes AB''C inside the quoted SQL
        /// literal; a null value becomes an empty string through Convert.ToString.
        /// </summary>
        private static string EscapeSqlLiteral(object value)
        {
            return Convert.ToString(value).Replace("'", "''");
        }

        #endregion

        #region Variable Declaration

        /// <summary>
        /// Shared by getExch, getProdForBookType and Refresh_Click; each of them creates a fresh
        /// client and overwrites this field.
        /// </summary>
        MISReportsServiceClient mClient = null;
        /// <summary>
        /// Client for the option-history entry written on each Excel export.
        /// </summary>
        AddonServiceClient mOptionHistory = null;

        SearchBox grColumnGen = null;
        List<GetProductMaster> lstProduct = null;
        /// <summary>
        /// Exchange/group rows; their NSelect flags, set through the combo or the select-all box,
        /// decide which exchanges Refresh_Click filters on.
        /// </summary>
        List<getSettlementMaster> lstExchange = null;
        List<BookTypeTotTurnSC> lstDetails = null;
        /// <summary>
        /// Product code sent with every refresh; it comes from the first loaded product or from the
        /// product picked in the combo.
        /// </summary>
        int nProductCode = 0;

        string lcFileHeader = string.Empty, lcFieldNames = string.Empty, lnWidth = string.Empty,
            lcDataType = string.Empty, lcVisible = string.Empty, lcColSumm = string.Empty;

        #endregion

        /// <summary>
        /// Runs each time chkProduct is cleared, so the product list is fetched again every time;
        /// this handler is never unsubscribed from the client it is attached to.
        /// </summary>
        public void getProdForBookType()
        {
            IsLoading = true;
            mClient = ServiceFactory.CreateMISReportsClient();
            mClient.getProdForBookTypeCompleted += new EventHandler<getProdForBookTypeCompletedEventArgs>(mClient_getProdForBookTypeCompleted);
            mClient.getProdForBookTypeAsync(null);
        }

        /// <summary>
        /// Called from the constructor; IsLoading stays true until the completion handler runs.
        /// </summary>
        public void getExch()
        {
            IsLoading = true;
            mClient = ServiceFactory.CreateMISReportsClient();
            mClient.getExchForBooktypeCompleted += new EventHandler<getExchForBooktypeCompletedEventArgs>(mClient_getExchForBooktypeCompleted);
            mClient.getExchForBooktypeAsync(null);
        }

        #region Events

        /// <summary>
        /// Detaches the handler from mOptionHistory after the log call finishes; removal with a
        /// newly built delegate works because delegates compare equal by target and method.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        /// <summary>
        /// Loads the product list and preselects the first product, whose description fills the
        /// combo and whose code becomes nProductCode. If the call fails or the list is null or
        /// empty, the combo keeps its previous items and text.
        /// </summary>
        void mClient_getProdForBookTypeCompleted(object sender, getProdForBookTypeCompletedEventArgs e)
        {
            IsLoading = false;
            lstProduct = new List<GetProductMaster>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lstProduct))
            {
                if (lstProduct != null)
                {
                    if (lstProduct.Count > 0)
                    {
                        cboProduct.ItemsSource = null;
                        // The first product is flagged before binding so that it shows as selected
                        // when the list appears.
                        lstProduct[0].NSelect = true;
                        cboProduct.ItemsSource = lstProduct;
                        cboProduct.Text = lstProduct[0].CPRODUCTDESCRIPTION.ToString();
                        nProductCode = lstProduct[0].NPRODUCTCODE;
                    }
                }
            }
        }

        /// <summary>
        /// Binds the report rows and sets the grid's print header. A null or empty list shows a No
        /// Data Found message and leaves the grid as Refresh_Click cleared it.
        /// </summary>
        void mClient_getBooktypeTurnCompleted(object sender, getBooktypeTurnCompletedEventArgs e)
        {
            IsLoading = false;
            lstDetails = new List<BookTypeTotTurnSC>();
            // Pairs with the subscription Refresh_Click makes on each new client.
            mClient.getBooktypeTurnCompleted -= new EventHandler<getBooktypeTurnCompletedEventArgs>(mClient_getBooktypeTurnCompleted);
            // Execute fills lstDetails through its out parameter, replacing the empty list created
            // above; the null check covers a result that decompresses to null.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lstDetails))
            {
                if (lstDetails != null)
                {
                    if (lstDetails.Count > 0)
                    {
                        grConBooktype.ItemsSource = lstDetails;
                        // Reads the editors' DateTime values directly, while Excel_Click parses
                        // the dates from their text.
                        grVwBooktype.CustomReportHeader = "Turnover Details For F.Y. " + CurrentCompany.FinancialYear +
                            "|From " + deStartDate.DateTime.ToString("dd/MM/yyyy") + " To " + deEndDate.DateTime.ToString("dd/MM/yyyy") + "" +
                            "|Product Details : " + ((chkProduct.IsChecked == true) ? "All Product" : cboProduct.Text);
                    }
                    else
                    {
                        MessageHelper.Show("No Details Exist for this Criteria", "No Data Found", cboExchangeBooktype);
                    }
                }
                else
                {
                    MessageHelper.Show("No Details Exist for this Criteria", "No Data Found", cboExchangeBooktype);
                }
            }
        }
        /// <summary>
        /// Fills the exchange combo and ticks the first exchange, shown as code - group, for
        /// example X1 - G1. The popup handler later writes a different form, X1-G1 ; , once the
        /// user closes the list.
        /// </summary>
        void mClient_getExchForBooktypeCompleted(object sender, getExchForBooktypeCompletedEventArgs e)
        {
            IsLoading = false;
            lstExchange = new List<getSettlementMaster>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lstExchange))
            {
                if (lstExchange != null)
                {
                    if (lstExchange.Count > 0)
                    {
                        cboExchangeBooktype.ItemsSource = null;
                        lstExchange[0].NSelect = true;
                        cboExchangeBooktype.ItemsSource = lstExchange;
                        cboExchangeBooktype.Text = lstExchange[0].EXCHCODE + " - " + lstExchange[0].GROUPCODE;
                    }
                    else
                    {
                        MessageHelper.Show("No Details Exist For This Criteria", "No Data Found", cboExchangeBooktype);
                    }
                }
                else
                {
                    MessageHelper.Show("No Details Exist For This Criteria", "No Data Found", cboExchangeBooktype);
                }
            }
        }

        /// <summary>
        /// Ticking All Product locks the combo; nProductCode keeps its last value.
        /// </summary>
        private void chkProduct_Checked(object sender, RoutedEventArgs e)
        {
            cboProduct.IsEnabled = false;
        }

        /// <summary>
        /// Clearing All Product unlocks the combo and reloads products; the reload preselects the
        /// first product and resets nProductCode to it.
        /// </summary>
        private void chkProduct_Unchecked(object sender, RoutedEventArgs e)
        {
            cboProduct.IsEnabled = true;
            getProdForBookType();
        }

        /// <summary>
        /// Copies the picked product's description and code; closing the popup without a selection
        /// leaves both unchanged.
        /// </summary>
        private void cboProduct_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (cboProduct.SelectedItem != null)
            {
                GetProductMaster objProduct = cboProduct.SelectedItem as GetProductMaster;
                cboProduct.Text = objProduct.CPRODUCTDESCRIPTION;
                nProductCode = objProduct.NPRODUCTCODE;
            }
        }

        #endregion

        public string GetTitle()
        {
            return "Booktype Wise Total Turnover";
        }

        /// <summary>
        /// Focus starts on the exchange combo, the first choice a refresh depends on.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return cboExchangeBooktype; }
        }

        /// <summary>
        /// Aborts any pending calls on the clients currently held before removing their handlers,
        /// then drops lists, strings and control references. Handlers are removed with newly built
        /// delegates, which works because delegate equality compares target and method. Clients
        /// that mClient or mOptionHistory held earlier are not reached here.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.getProdForBookTypeCompleted -= new EventHandler<getProdForBookTypeCompletedEventArgs>(mClient_getProdForBookTypeCompleted);
                mClient.getBooktypeTurnCompleted -= new EventHandler<getBooktypeTurnCompletedEventArgs>(mClient_getBooktypeTurnCompleted);
                mClient.getExchForBooktypeCompleted -= new EventHandler<getExchForBooktypeCompletedEventArgs>(mClient_getExchForBooktypeCompleted);
                mClient = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }

            grConBooktype.ItemsSource = null;
            lstProduct = null;
            lstExchange = null;
            lstDetails = null;
            lstShortcutInfo = null;

            lcFileHeader = null;
            lcFieldNames = null;
            lnWidth = null;
            lcDataType = null;
            lcVisible = null;
            lcColSumm = null;
            lcFileName = null;
            lcHeader = null;
            rslt = null;
            str = null;
            tcExchBooktypeFilter = null;

            chkProduct.Checked -= new RoutedEventHandler(chkProduct_Checked);
            chkProduct.Unchecked -= new RoutedEventHandler(chkProduct_Unchecked);
            cboProduct.PopupClosed -= cboProduct_PopupClosed;
            cboExchangeBooktype.PopupClosed -= cboExchangeBooktype_PopupClosed_1;
            chkEntireDate.EditValueChanged -= chkEntireDate_EditValueChanged;

            grColumnGen = null;

            MainLayout = null;
            lblexchandbooktype = null;

            chkOnlyPremium = null;
            chkEntireDate = null;
            deStartDate = null;
            deEndDate = null;
            chkProduct = null;
            lblproduct = null;

            ActControl = null;
            grConBooktype = null;
            grVwBooktype = null;
            _CurrActionControl = null;

            this.Content = null;
            this.DataContext = null;
            cboExchangeBooktype = cboProduct = null;
        }

        /// <summary>
        /// Summarises the ticked exchanges in the combo text after the popup closes. All ticked
        /// gives All Selected, some give a list such as X1-G1 ; X2-G2 ; , and none gives (Not
        /// Selected), which Refresh_Click checks before querying.
        /// </summary>
        private void cboExchangeBooktype_PopupClosed_1(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            List<getSettlementMaster> objTemp = lstExchange.Where(p => p.NSelect.Equals(true)).ToList();
            if (objTemp.Count > 0)
            {
                // Compares counts, so All Selected means every loaded exchange is ticked.
                if (objTemp.Count.Equals(lstExchange.Count))
                {
                    cboExchangeBooktype.Text = "All Selected";
                }
                else
                {
                    string str = string.Empty;
                    foreach (getSettlementMaster t in objTemp)
                    {
                        str += t.EXCHCODE + "-" + t.GROUPCODE + " ; ";
                    }
                    cboExchangeBooktype.Text = str;
                    str = null;
                }
            }
            else
            {
                cboExchangeBooktype.Text = "(Not Selected)";
            }
            objTemp = null;
        }

        /// <summary>
        /// Clears every NSelect flag; setting ItemsSource to null and back makes the combo rebuild
        /// its items so the cleared ticks appear.
        /// </summary>
        private void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            lstExchange.ForEach(x => x.NSelect = false);
            cboExchangeBooktype.ItemsSource = null;
            cboExchangeBooktype.ItemsSource = lstExchange;
        }

        /// <summary>
        /// Ticks every exchange the same way; the combo text is not changed here but when the popup
        /// closes.
        /// </summary>
        private void chkSelectAll_checked(object sender, RoutedEventArgs e)
        {
            lstExchange.ForEach(x => x.NSelect = true);
            cboExchangeBooktype.ItemsSource = null;
            cboExchangeBooktype.ItemsSource = lstExchange;
        }

        /// <summary>
        /// Entire-date mode disables both date editors. Their values are still sent with each
        /// refresh, alongside the chkEntireDate flag.
        /// </summary>
        private void chkEntireDate_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (chkEntireDate.IsChecked == true)
            {
                deStartDate.IsEnabled = deEndDate.IsEnabled = false;
            }
            else
            {
                deStartDate.IsEnabled = deEndDate.IsEnabled = true;
            }
        }
    }
}
