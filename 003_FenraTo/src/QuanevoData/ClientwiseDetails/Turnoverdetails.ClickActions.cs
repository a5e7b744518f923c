/*
 * Drives the print, Excel, refresh and OK actions of a turnover screen that serves several report
 * options, switching on the value of OptionName. PrintClick and OkAction both fetch a client list
 * through a new QuanevoData service client, tagging the request "UDS" or "Ok". RefreshAction
 * checks the inputs and fills the shared _Turnover parameter object through GetTurnoversParam
 * before requesting grid data. ExcelHeaderFunc builds the sRepHdr header text that both the grid
 * print headers and the Excel export use. For brCglobal1469, the Excel export waits for an address
 * lookup and runs in mClient_getAccountaddressCompleted.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using FenraTo.QueryDataProxy;
using DevExpress.Xpf.Grid;
using Model;
using System.Windows.Input;
using TalteTra;
using System.ServiceModel;
using System.Data;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.DocumentViewer;

namespace FenraTo.QuanevoData.ClientwiseDetails
{
    public partial class Turnoverdetails
    {

        #region General Click Functions
        /// <summary>
        /// Sets up the BillPrintOption dialog and its events. If _ClientUDS already holds clients,
        /// the dialog opens modally at once. Otherwise a client list request tagged "UDS" is sent,
        /// and this method does not open the dialog in that path.
        /// </summary>
        private void PrintClick( )
        {
            // Only brVyajBadlaS2680 passes its option name to the dialog constructor; every other
            // option passes a single space.
            if ( OptionName.Equals( "brVyajBadlaS2680" ) )
                ReportClientDematConf = new BillPrintOption( OptionName );
            else
                ReportClientDematConf = new BillPrintOption( " " );

            // The filtering runs in Loaded because ccboOutput and the "ComboFill" resource are
            // read from the dialog after it has loaded. For every option except brVyajBadlaS2680,
            // the output list is rebuilt without the ExportToPDF and Email entries. Select(Y => Y)
            // copies items unchanged, and ToList turns the result into a new list.
            ReportClientDematConf.Loaded += ( Src, ex ) =>
            {
                if ( !OptionName.Equals( "brVyajBadlaS2680" ) )
                    ( ReportClientDematConf.ccboOutput as DevExpress.Xpf.Editors.LookUpEditBase ).ItemsSource = Enumerable.ToList( (
                                            Enumerable.Where( Enumerable.Select( ( ( ReportClientDematConf.Resources[ "ComboFill" ] as PrintComboSC ).PrintOutputSC ), ( Y => Y ) ),
                                            ( Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString( ) &&
                                                    Z.CValueMember != PrintOutputSC.Email.ToString( ) ) ) ) );
            };

            ReportClientDematConf.UDSClickEvent += ReportClientDematConf_UDSClickEvent;

            ReportClientDematConf.OkClickEvent += ReportClientDematConf_OkClickEvent;

            // Only the client group and the select-client item are shown; the report output,
            // brokerage and company groups are collapsed.
            ReportClientDematConf.lytGrpReportOutput.Visibility = Visibility.Collapsed;
            ReportClientDematConf.lytGrpClient.Visibility = Visibility.Visible;
            ReportClientDematConf.lytitmBrokageA.Visibility = Visibility.Collapsed;
            ReportClientDematConf.lytitmBrokageB.Visibility = Visibility.Collapsed;
            ReportClientDematConf.lytGrpCompany.Visibility = Visibility.Collapsed;
            ReportClientDematConf.ctxtFilename.Text = OptionName.Equals( "brCglobal1469" ) ? "GLBBILL" : "TURNOVER";

            ReportClientDematConf.lytitmSeleClient.Visibility = Visibility.Visible;
            // The select-client box starts ticked when either cboAccount or ctxtAccCode has
            // non-blank text. When both are blank, the item is disabled, so no client preselection
            // can be made.
            if ( string.IsNullOrWhiteSpace( cboAccount.Text ) == false || string.IsNullOrWhiteSpace( ctxtAccCode.Text ) == false )
                ReportClientDematConf.chkSelectClient.IsChecked = true;
            else
                ReportClientDematConf.lytitmSeleClient.IsEnabled = false;

            // _CurrActionControl is set to the dialog's navPrintOk control, and the window title
            // is the screen title followed by " Report".
            dxWindow = new BaseDXWindow { _CurrActionControl = ReportClientDematConf.navPrintOk, Title = _Title + " Report", Content = ReportClientDematConf };


            dxWindow.Closed += dxBillPrint_Closed;



            // A list with zero entries is treated like a null list, so a fresh client list is
            // requested.
            if ( _ClientUDS != null && _ClientUDS.Count > 0 ) dxWindow.ShowDialog( );
            else
            {
                mClient = ServiceFactory.CreateQuanevoDataClient( );


                // brCglobal1469 checks the exchange before sending anything. If chkExch is
                // unticked and cboExch is empty, a message is shown and the method returns. The
                // client created just above is then left without a request, and IsLoading is not
                // set.
                if ( OptionName.Equals( "brCglobal1469" ) )
                {
                    if ( chkExch.IsChecked == false && string.IsNullOrEmpty( cboExch.Text ) )
                    {
                        MessageHelper.Show( "Exchange Code cannot be left empty", "Exchange Code Problem", ( System.Windows.Controls.Control )cboExch );
                        return;
                    }

                    mClient.getCashSegClientListCompleted += mClient_getCashSegClientListCompleted;

                    // The final "UDS" argument is the same tag that OkAction replaces with "Ok",
                    // so the two callers share one request and one completion handler.
                    mClient.getCashSegClientListAsync( tnClieAngleselection, string.Empty, " and Substr(Ldfibs.Code,1,2)='In' ", string.Empty, "UDS" );
                }
                else if ( OptionName.Equals( "brVyajBadlaS2680" ) )
                {
                    mClient.getSEBIMTFClientlistCompleted += mClient_getSEBIMTFClientlistCompleted;

                    mClient.getSEBIMTFClientlistAsync( getClientAsyn( string.Empty ), "UDS" );
                }
                else
                {
                    mClient.getTurnovrClientCompleted += mClient_getTurnovrClientCompleted;

                    // This casts cboSort.SelectedItem to FinancialSorting, so a sort choice must
                    // be selected before this branch runs.
                    mClient.getTurnovrClientAsync( tnClieAngleselection, ( ( FinancialSorting )cboSort.SelectedItem ).SortingField, string.Empty, string.Empty, string.Empty, string.Empty, string.Empty, null, "UDS" );
                }


                IsLoading = true;

            }
        }
        /// <summary>
        /// Rebuilds the columns of the search grid for the current OptionCalledFor. Each argument
        /// to Generate is a '|'-separated list, and column i takes the i-th entry from every list.
        /// For example, "Account Name" pairs with FIBSACCT, colour flag Y, width 250 and alignment
        /// C. All six lists must therefore have the same number of entries.
        /// </summary>
        private void GridSearchColumnGenerator( )
        {
            // Clearing the columns and the filter first stops columns or a filter left from the
            // previous search mode carrying over. If OptionCalledFor is neither "UDS" nor a range
            // value, this clearing is all the method does.
            mSearchBox.Columns.Clear( );

            mSearchBox.GridControl.FilterString = string.Empty;


            string lcFieldName = string.Empty;
            string lcVisibility = string.Empty;
            string lcWidth = string.Empty;
            string lcAlignment = string.Empty;
            string lcColorStyle = string.Empty;
            string sRestict = string.Empty;

            if ( OptionCalledFor == "UDS" )
            {
                mSearchBox.Title = "Uds Search window";

                // brStockExcha175 labels the first columns as company rather than account fields
                // and sets the last two colour flags to N. All other options use Y for every
                // colour flag.
                if ( OptionName.Equals( "brStockExcha175" ) )
                    lcFieldName = "Select|Company Code|Company Name|Branch Code|Terminal Code";
                else
                    lcFieldName = "Select|Account Code|Account Name|Branch Code|Terminal Code";

                // The UDS layout has five columns: a leading "Select" column (NSelect, width 110,
                // alignment K) followed by the same four columns the range layout uses.
                lcVisibility = "NSelect|OOWNCODE|FIBSACCT|BRCODE|CTERMCODE";

                if ( OptionName.Equals( "brStockExcha175" ) )
                    lcColorStyle = "Y|Y|Y|N|N";
                else
                    lcColorStyle = "Y|Y|Y|Y|Y";
                lcWidth = "110|105|250|100|100";

                lcAlignment = "K|C|C|C|C";

                sRestict = "N|N|N|N|N";

                mGridGenrater.Generate( lcFieldName, lcVisibility, lcColorStyle, lcWidth, lcAlignment, sRestict, mSearchBox.GridControl, "", false, "", "" );
            }

            // "ClientFrom" and "ClientTo" share one four-column layout without the select column,
            // so both ends of a range are searched the same way.
            if ( OptionCalledFor == "ClientFrom" || OptionCalledFor == "ClientTo" )
            {
                mSearchBox.Title = "Range Search Window";

                if ( OptionName.Equals( "brStockExcha175" ) )
                    lcFieldName = "Company Code|Company Name|Branch Code|Terminal Code";
                else
                    lcFieldName = "Account Code|Account Name|Branch Code|Terminal Code";
                lcVisibility = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE";
                if ( OptionName.Equals( "brStockExcha175" ) )
                    lcColorStyle = "Y|Y|N|N";
                else
                    lcColorStyle = "Y|Y|Y|Y";
                lcWidth = "105|250|100|100";

                lcAlignment = "C|C|C|C";

                sRestict = "N|N|N|N";

                mGridGenrater.Generate( lcFieldName, lcVisibility, lcColorStyle, lcWidth, lcAlignment, sRestict, mSearchBox.GridControl, "", false, "", "" );
            }
        }
        /// <summary>
        /// Builds sRepHdr as '|'-separated segments ending in a trailing '|'. The first segment
        /// holds the report title and financial year, the next holds the code and name from
        /// cboAccount and ctxtAccount, and the rest hold dates in dd/MM/yyyy form, so the 5th of
        /// March is written as 05/03 plus the year. If OptionName matches none of the five
        /// branches, sRepHdr keeps its earlier value.
        /// </summary>
        private void ExcelHeaderFunc( string ExcelCk = null )
        {
            if ( OptionName == "brClientWise208" )
            {
                sRepHdr = "Client Wise Turnover for the Financial Year : " + CurrentCompany.FinancialYear + "|Client Code: "
                    + cboAccount.Text.ToString( ) + " Client Name: " + ctxtAccount.Text.ToString( ) + "|Start Date: " + dtStart.DateTime.ToString( "dd/MM/yyyy" )
                    + " End Date: " + dtEnd.DateTime.ToString( "dd/MM/yyyy" ) + "|";
            }
            else if ( OptionName == "brStockExcha175" )
            {
                sRepHdr = "Exchange Wise Turnover for the Financial Year : " + CurrentCompany.FinancialYear + "|Company Code: "
                    + cboAccount.Text.ToString( ) + " Company Name: " + ctxtAccount.Text.ToString( ) + "|Start Date: " + dtStart.DateTime.ToString( "dd/MM/yyyy" )
                    + " End Date: " + dtEnd.DateTime.ToString( "dd/MM/yyyy" ) + "|";
            }
            else if ( OptionName == "brScripWiseD265" )
            {

                sRepHdr = "Company Wise Turnover for the Financial Year : " + CurrentCompany.FinancialYear + "|Scrip Code: "
                   + cboAccount.Text.ToString( ) + " Scrip Name: " + ctxtAccount.Text.ToString( ) + "|Start Date: " + dtStart.DateTime.ToString( "dd/MM/yyyy" )
                   + " End Date: " + dtEnd.DateTime.ToString( "dd/MM/yyyy" ) + "|";
            }
            else if ( OptionName == "brCglobal1469" )
            {

                // brCglobal1469 puts both date ranges on one line: the cash range from
                // dtStart/dtEnd, then the Fo range from dtFoStart/dtFoEnd.
                sRepHdr = "Client Wise Bill + Ledger Details for the Financial Year : " + CurrentCompany.FinancialYear + "|Account Code: "
                   + cboAccount.Text.ToString( ) + " Account Name: " + ctxtAccount.Text.ToString( ) +
                   "|Cash From: " + dtStart.DateTime.ToString( "dd/MM/yyyy" ) + " To: "
                   + dtEnd.DateTime.ToString( "dd/MM/yyyy" ) + " Fo From: " + dtFoStart.DateTime.ToString( "dd/MM/yyyy" ) +
                   " To: " + dtFoEnd.DateTime.ToString( "dd/MM/yyyy" ) + "|";
            }
            else if ( OptionName == "brVyajBadlaS2680" )
            {

                // brVyajBadlaS2680 uses its own four date pickers instead of dtStart/dtEnd and
                // spreads them across two lines.
                sRepHdr = "Sebi MTF Client Details for the F. Y. : " + CurrentCompany.FinancialYear + "|Client Code: "
                   + cboAccount.Text.ToString( ) + " Client Name: " + ctxtAccount.Text.ToString( ) +
                   "|Transaction Date: " + dtTrans.DateTime.ToString( "dd/MM/yyyy" ) + " Finance Date: "
                   + dtFin.DateTime.ToString( "dd/MM/yyyy" ) + "|Var. Date: " + dtVar.DateTime.ToString( "dd/MM/yyyy" ) +
                   " Market Date: " + dtMkt.DateTime.ToString( "dd/MM/yyyy" ) + "|";
            }

            // With no argument, as in RefreshAction, the header is also pushed into the grid
            // views' CustomReportHeader. ExcelClick passes "Excel", so there only sRepHdr is
            // refreshed and the views are left unchanged.
            if ( ExcelCk == null )
            {
                // brVyajBadlaS2680 shows four grids, and each gets the same header. Every other
                // option has only tblTurnover.
                if ( OptionName == "brVyajBadlaS2680" )
                {
                    tblSebimtf.CustomReportHeader = sRepHdr;
                    tblFundedstkmtm.CustomReportHeader = sRepHdr;
                    tblCollateral.CustomReportHeader = sRepHdr;
                    tblTdaysell.CustomReportHeader = sRepHdr;
                }
                else
                    tblTurnover.CustomReportHeader = sRepHdr;
            }
        }

        /// <summary>
        /// Rebuilds sRepHdr, records an option-history entry, and exports the grid for the current
        /// option. Three options export straight from grdTurnover. brCglobal1469 first fetches the
        /// account address and exports in the completion handler. brVyajBadlaS2680 exports several
        /// grids into one workbook.
        /// </summary>
        private void ExcelClick( )
        {
            ExcelHeaderFunc( "Excel" );

            // A new add-on service client is created on every click, and the history call is sent
            // asynchronously without a completion handler.
            mOptionHistory = ServiceFactory.CreateAddonServiceClient( );

            if ( OptionName == "brClientWise208" )
            {

                mOptionHistory.OptionHistoryAsync( "QuanevoData", "Client Wise-Turnover Details - Excel Click, Client Code: " + Convert.ToString( cboAccount.Text ), 208, null );

                lcExcelName = "ClientTurnover.xml";
                lcExcelSheetName = "Client Turnover";
            }
            else if ( OptionName == "brStockExcha175" )
            {
                mOptionHistory.OptionHistoryAsync( "QuanevoData", "Exchange Wise-Turnover Details - Excel Click, Company Code: " + Convert.ToString( cboAccount.Text ), 175, null );
                lcExcelName = "ExchTurnover.xml";
                lcExcelSheetName = "Exch Turnover";

            }
            else if ( OptionName == "brScripWiseD265" )
            {
                mOptionHistory.OptionHistoryAsync( "QuanevoData", "Scrip Wise-Turnover Details - Excel Click, Scrip Code: " + Convert.ToString( cboAccount.Text ), 265, null );
                lcExcelName = "CompanyTurnover.xml";
                lcExcelSheetName = "Company Turnover";
            }
            else if ( OptionName == "brCglobal1469" )
            {
                mOptionHistory.OptionHistoryAsync( "QuanevoData", "Client Wise-GlobalReport-Bill Details + Ledger Details - Excel Click, Client Code: "
                    + Convert.ToString( cboAccount.Text ), 1469, null );
                // The address is looked up by cboAccount when it has non-blank text, otherwise by
                // ctxtAccCode, because only one of the two is visible depending on whether OK was
                // used.
                mClient = ServiceFactory.CreateQuanevoDataClient( );
                mClient.getAccountaddressCompleted += mClient_getAccountaddressCompleted;
                mClient.getAccountaddressAsync( string.Empty, ( string.IsNullOrWhiteSpace( cboAccount.Text.Trim( ) ) ? ctxtAccCode.Text : cboAccount.Text ), null );
                IsLoading = true;
            }
            else if ( OptionName == "brVyajBadlaS2680" )
            {
                mOptionHistory.OptionHistoryAsync( "QuanevoData", "Client Wise - Broking Statement - Sebi MTF Client Report - Excel Click, Client Code: " + Convert.ToString( cboAccount.Text ), 2680, null );

                // listViews and listViewsHeaders are parallel lists. Each grid is added only when
                // its source list is non-null and non-empty, together with its sheet title. So if
                // only _listTodaySell has rows, the export gets a single "Sell Details" sheet.
                var listViews = new List<DevExpress.Xpf.Grid.GridControl>( );
                var listViewsHeaders = new List<string>( );

                if ( _listSebimtf != null && _listSebimtf.Count > 0 )
                {
                    listViews.Add( grdtblSebimtf );
                    listViewsHeaders.Add( "Sebi MTF Details" );

                }

                if ( _listTodaySell != null && _listTodaySell.Count > 0 )
                {
                    listViews.Add( grdtblTdaysell );
                    listViewsHeaders.Add( "Sell Details" );
                }
                if ( _listFundMTM != null && _listFundMTM.Count > 0 )
                {
                    listViews.Add( grdtblFundedstkmtm );
                    listViewsHeaders.Add( "Funded Stocks MTM" );
                }
                if ( _listColl != null && _listColl.Count > 0 )
                {
                    listViews.Add( grdtblCollateral );
                    listViewsHeaders.Add( "Collateral" );
                }

                lcExcelName = "SebiMtfCl.xml";

                var lcStr1 = ExportToExcel.ExportDataGrids( listViews, "ExcSebiMtfCl", listViewsHeaders, sRepHdr, CurrentCompany.Telnofen, string.Empty, string.Empty, string.Empty, 0 );


                listViews = null;
                listViewsHeaders = null;
            }

            // Only these three options reach the shared grdTurnover export. brCglobal1469 exports
            // later in the address handler, and brVyajBadlaS2680 exported above.
            if ( OptionName.Equals( "brClientWise208" ) || OptionName.Equals( "brStockExcha175" ) || OptionName.Equals( "brScripWiseD265" ) )
            {
                // lcFieldname and lcColorStyle are parallel '|' lists, so CSCRIPCODE pairs with
                // Cyan and NNETBROKERAGE with Pink.
                lcFieldname = "CSCRIPCODE|NTOTPER|NNETTOTPER|NNETBROKERAGE";
                lcColorStyle = "Cyan|Peach|Yellow|Pink";
                lcStr = ExportToExcel.ExportDataGrid( grdTurnover, lcExcelName, lcExcelSheetName, sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0 );

                // A non-blank string returned by the export is shown as a message; a blank one
                // shows nothing.
                if ( string.IsNullOrWhiteSpace( lcStr ) == false )
                    MessageHelper.Show( lcStr, "Excel" );
                this.Cursor = Cursors.Arrow;
            }
        }


        /// <summary>
        /// Completes the brCglobal1469 Excel export once the address lookup returns. The locals
        /// declared here have the same names as the fields ExcelClick sets, so those fields keep
        /// their values.
        /// </summary>
        void mClient_getAccountaddressCompleted( object sender, getAccountaddressCompletedEventArgs e )
        {
            IsLoading = false;
            var lcExcelName = "BillLedg.xml";
            var lcExcelSheetName = "BillLedg";
            var lcFieldname = "NTOTALVOL|NMARKETRATE|NFINAL_RAT1|NRUNNINGBALANCE";
            var lcColorStyle = "Cyan|Peach|Yellow|Pink";
            // The address is appended only when the call succeeded and returned non-blank text;
            // otherwise the export goes ahead with the plain header. The header does not grow
            // across clicks, because ExcelClick rebuilds sRepHdr before every lookup.
            if ( e.Error == null && string.IsNullOrWhiteSpace( e.Result ) == false )
                sRepHdr += "| Add : " + e.Result;
            var lcStr = ExportToExcel.ExportDataGrid( grdTurnover, lcExcelName, lcExcelSheetName, sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0 );

            if ( string.IsNullOrWhiteSpace( lcStr ) == false )
                MessageHelper.Show( lcStr, "Excel" );
            this.Cursor = Cursors.Arrow;
        }

        /// <summary>
        /// Checks the screen inputs and requests report data. The first failing check shows a
        /// message focused on the offending control, and nothing is sent. brVyajBadlaS2680 requires
        /// only an account code. The other options check, in order: account, end not before start,
        /// start within ldStartsysdate, end within ldEndsysdate, then the extra FO date and
        /// exchange checks for brCglobal1469.
        /// </summary>
        private void RefreshAction( )
        {
            mClient = ServiceFactory.CreateQuanevoDataClient( );

            if ( OptionName.Equals( "brVyajBadlaS2680" ) )
            {
                if ( string.IsNullOrEmpty( cboAccount.Text ) )
                {
                    MessageHelper.Show( "Account Code cannot be left empty", "Account Code Problem", cboAccount );
                }
                else
                {
                    // After OK, the code and branch come from the selected row in cboAccount;
                    // otherwise they come from ctxtAccCode and the BrCode field. The filter has
                    // the form "code,branch". In this branch the parts are not trimmed, unlike in
                    // the other branch.
                    if ( IsOKClick )
                        _Turnover.tcClientFilter = cboAccount.Text.Trim( ) + "," + ( (getClientlisttable)( cboAccount.SelectedItem ) ).BRCODE;
                    else
                        _Turnover.tcClientFilter = ctxtAccCode.Text.Trim( ) + "," + BrCode;

                    GetTurnoversParam( );
                    mClient.SebimtfclientreportCompleted += mClient_SebimtfclientreportCompleted;

                    mClient.SebimtfclientreportAsync( _Turnover, "Grid" );

                    // The four MTF grids are emptied so that rows from the previous client are not
                    // shown while the new request runs.
                    grdtblTdaysell.ItemsSource = grdtblFundedstkmtm.ItemsSource = grdtblCollateral.ItemsSource = grdtblSebimtf.ItemsSource = null;

                    IsLoading = true;
                }
            }
            else
            {
                if ( string.IsNullOrEmpty( cboAccount.Text ) )
                {
                    MessageHelper.Show( "Account Code cannot be left empty", "Account Code Problem", cboAccount );
                }
                else if ( dtEnd.DateTime < dtStart.DateTime )
                {
                    MessageHelper.Show( "End Date cannot be Less than Start Date", "End Date Problem", dtStart );
                }
                else if ( dtStart.DateTime < ldStartsysdate )
                {
                    MessageHelper.Show( "Start date does not fall within the dates specified in Setup Parameters", "Transaction Problem", dtStart );
                }
                else if ( dtEnd.DateTime > ldEndsysdate )
                {
                    MessageHelper.Show( "End date does not fall within the dates specified in Setup Parameters", "Transaction Problem", dtEnd );
                }
                else
                {
                    if ( OptionName.Equals( "brCglobal1469" ) )
                    {
                        if ( dtFoStart.DateTime < ldStartsysdate )
                        {
                            MessageHelper.Show( "FO Start date does not fall within the dates specified in Setup Parameters", "Transaction Problem", dtFoStart );
                            return;
                        }
                        else if ( dtFoEnd.DateTime > ldEndsysdate )
                        {
                            MessageHelper.Show( "FO End date does not fall within the dates specified in Setup Parameters", "Transaction Problem", dtFoEnd );
                            return;
                        }
                    }
                    if ( ( OptionName.Equals( "brCglobal1469" ) && chkExch.IsChecked == false ) && string.IsNullOrEmpty( cboExch.Text ) )
                    {
                        MessageHelper.Show( "Exchange Code cannot be left empty", "Exchange Code Problem", cboExch );
                    }
                    else
                    {
                        grdTurnover.ItemsSource = null;
                        IsLoading = true;

                        // GetTurnoversParam must run before the filter is built, because for
                        // brCglobal1469 it sets the tnAngleselection value read just below. For
                        // other options, tnAngleselection keeps whatever value it already had.
                        GetTurnoversParam( );

                        // Angle selections 1 and 2 send "code,branch" with both parts trimmed.
                        // Selection 3 sends the code alone. Any other value leaves tcClientFilter
                        // as it was.
                        if ( _Turnover.tnAngleselection == 1 || _Turnover.tnAngleselection == 2 )
                        {
                            if ( IsOKClick )
                                _Turnover.tcClientFilter = cboAccount.Text.Trim( ) + "," + ( ( getClientlisttable )( cboAccount.SelectedItem ) ).BRCODE.Trim( );
                            else
                                _Turnover.tcClientFilter = ctxtAccCode.Text.Trim( ) + "," + BrCode.Trim( );

                        }
                        else if ( _Turnover.tnAngleselection == 3 )
                        {
                            if ( IsOKClick )
                                _Turnover.tcClientFilter = cboAccount.Text.Trim( );
                            else
                                _Turnover.tcClientFilter = ctxtAccCode.Text.Trim( );
                        }

                        mClient.getClientTurnplusbrokCompleted += mClient_getClientTurnplusbrokCompleted;
                        mClient.getClientTurnplusbrokAsync( _Turnover, "TurnoverGrid" );

                        // Called with no argument, so the grid's print header is refreshed
                        // together with the data request.
                        ExcelHeaderFunc( );

                        IsLoading = true;


                    }
                }
            }
        }
        /// <summary>
        /// Fills _Turnover with request parameters. Most are fixed, such as settlement numbers 1 to
        /// 9999999 and 1 for every entire-zone, region, branch and product flag. The rest come from
        /// the screen. brVyajBadlaS2680 maps its own pickers onto the shared date fields.
        /// </summary>
        private void GetTurnoversParam( )
        {
            // Only brCglobal1469 can limit exchanges. Ticking chkExch sends 1 with an empty code.
            // Unticking it sends 0 with cboExch's text, with ';' changed to ',', so "A;B" becomes
            // "A,B". If IsChecked is null, the flag is 0 and the code is empty, because neither
            // comparison matches null.
            _Turnover.tnEntireexchange = ( OptionName.Equals( "brCglobal1469" ) ? ( ( chkExch.IsChecked == true ) ? 1 : 0 ) : 1 );

            _Turnover.tcExchangecode = ( OptionName.Equals( "brCglobal1469" ) && chkExch.IsChecked == false ) ? cboExch.Text.Replace( ';', ',' ) : string.Empty;
            _Turnover.tnEntirebooktype = 1;
            _Turnover.tcBooktypecode = string.Empty;
            _Turnover.tnStartsettlement = 1;
            _Turnover.tnEndSettlement = 9999999;
            // For brVyajBadlaS2680, dtTrans and dtFin become the start and end dates, and dtMkt
            // and dtVar become the FO pay-in and pay-out dates. The other options use
            // dtStart/dtEnd and dtFoStart/dtFoEnd.
            _Turnover.tdStartdate = OptionName.Equals( "brVyajBadlaS2680" ) ? dtTrans.DateTime : dtStart.DateTime;
            _Turnover.tdEnddate = OptionName.Equals( "brVyajBadlaS2680" ) ? dtFin.DateTime : dtEnd.DateTime;
            _Turnover.tnIgnorefirmnumber = 1;
            _Turnover.tnDatasessionid = 0;
            _Turnover.tcMainstring = string.Empty;
            _Turnover.tcSubstring = string.Empty;
            _Turnover.tnIgnoreexchange = 0;
            _Turnover.tnSebiturnover = 0;
            _Turnover.tnAdjustrefund = 0;
            _Turnover.tcFirmFilter = CurrentCompany.Firmnumber;
            _Turnover.tnEntireZone = 1;
            _Turnover.tcZonefilter = string.Empty;
            _Turnover.tnEntireregion = 1;
            _Turnover.tcRegionfilter = string.Empty;
            _Turnover.tnEntirebranch = 1;
            _Turnover.tcBranchfilter = string.Empty;
            _Turnover.tnEntireproduct = 1;
            _Turnover.tcProductfilter = string.Empty;
            _Turnover.tnEconfirmflag = 0;
            _Turnover.tnPrintonlybounced = 0;
            _Turnover.tnPrintonlyFailures = 0;
            _Turnover.tcClientfilter = "";
            _Turnover.tcClientnamefilter = "";
            _Turnover.tdTransactiondate = dtTrans.DateTime;
            _Turnover.tcStartclientcode = string.Empty;
            _Turnover.tcEndclientcode = string.Empty;
            _Turnover.tcStartclientname = string.Empty;
            _Turnover.tcEndclientname = string.Empty;
            _Turnover.tnTurnonStrike = chkOptTurnover.IsChecked == true ? 1 : 0;
            _Turnover.tdFoPayindate = OptionName.Equals( "brVyajBadlaS2680" ) ? dtMkt.DateTime : dtFoStart.DateTime;
            _Turnover.tdFopayoutdate = OptionName.Equals( "brVyajBadlaS2680" ) ? dtVar.DateTime : dtFoEnd.DateTime;
            _Turnover.tdFundedstockdate = dtFundDt.DateTime;
            _Turnover.tdSqoffdate = dtSqOffDt.DateTime;
            // chkDetRpt gives 1 when ticked and 2 when unticked or null. For other options
            // tnAngleselection is not touched here.
            if ( OptionName.Equals( "brCglobal1469" ) )
                _Turnover.tnAngleselection = ( chkDetRpt.IsChecked == true ) ? 1 : 2;
            // With no product selected, tnProductcode and tcProducttype keep their earlier values
            // rather than being reset.
            if ( cboProduct.SelectedItem != null )
            {
                _Turnover.tnProductcode = ( ( ProductMaster )cboProduct.SelectedItem ).NPRODUCTCODE;
                _Turnover.tcProducttype = ( ( ProductMaster )cboProduct.SelectedItem ).CPRODTYPE;
            }
            _Turnover.tnManualvalfactor = Convert.ToDouble( spnValFact.Value );
            _Turnover.tnRiskpercentage = Convert.ToDouble( spnRiskPer.Value );
            if ( OptionName.Equals( "brVyajBadlaS2680" ) )
            {
                // Each flag is 1 when its caption appears anywhere in the combo's text. Any
                // separator between the selected captions therefore works, as long as the caption
                // spelling matches exactly.
                _Turnover.tnIncludemarginaccount = ccboIncludeCriteria.Text.Contains( "Include Margin A/c" ) ? 1 : 0;
                _Turnover.tnIncludefobalance = ccboIncludeCriteria.Text.Contains( "Include FO Balance" ) ? 1 : 0;
                _Turnover.tnTransfermodeclearance = ccboIncludeCriteria.Text.Contains( "Transfer Mode Clearance" ) ? 1 : 0;
                _Turnover.tnClearbalance = ccboIncludeCriteria.Text.Contains( "Clear Balance" ) ? 1 : 0;
                _Turnover.tnFundedstockatcost = ccboIncludeCriteria.Text.Contains( "Funded Stock at Cost" ) ? 1 : 0;
                _Turnover.tnIgnoreelm = ccboIncludeCriteria.Text.Contains( "Ignore ELM" ) ? 1 : 0;
                _Turnover.tnUseAgreementnumber = ccboIncludeCriteria.Text.Contains( "Use Agreement Number" ) ? 1 : 0;
            }
        }
        /// <summary>
        /// Marks the screen as OK-driven and swaps the visible code editor, which is what makes
        /// RefreshAction and ExcelClick read cboAccount. It then requests the same client lists as
        /// PrintClick, tagged "Ok".
        /// </summary>
        private void OkAction( )
        {
            IsOKClick = true;
            cboAccount.Visibility = Visibility.Visible;
            ctxtAccCode.Visibility = Visibility.Collapsed;

            // The buttons are enabled and IsOKClick is set before the exchange check. If the check
            // fails and returns, the screen stays in OK mode without a client list request.
            EnableButtons( true );
            mClient = ServiceFactory.CreateQuanevoDataClient( );

            if ( OptionName.Equals( "brCglobal1469" ) )
            {
                if ( chkExch.IsChecked == false && string.IsNullOrEmpty( cboExch.Text ) )
                {
                    MessageHelper.Show( "Exchange Code cannot be left empty", "Exchange Code Problem", cboExch );
                    return;
                }

                mClient.getCashSegClientListCompleted += mClient_getCashSegClientListCompleted;
                mClient.getCashSegClientListAsync( tnClieAngleselection, string.Empty, " and Substr(Ldfibs.Code,1,2)='In' ", string.Empty, "Ok" );
            }
            else if ( OptionName.Equals( "brVyajBadlaS2680" ) )
            {
                mClient.getSEBIMTFClientlistCompleted += mClient_getSEBIMTFClientlistCompleted;

                mClient.getSEBIMTFClientlistAsync( getClientAsyn( string.Empty ), "Ok" );

            }
            else
            {
                mClient.getTurnovrClientCompleted += mClient_getTurnovrClientCompleted;
                mClient.getTurnovrClientAsync( tnClieAngleselection, ( ( FinancialSorting )cboSort.SelectedItem ).SortingField, string.Empty, string.Empty, string.Empty, string.Empty, string.Empty, null, "Ok" );
            }
            IsLoading = true;

        }


        #endregion

        /// <summary>
        /// Builds the ModClientlist request from the current tnClieAngleselection, with every
        /// string blank except tcMainstring. Both callers pass string.Empty, so tcMainstring is
        /// empty too.
        /// </summary>
        public ModClientlist getClientAsyn( string tcMainstring )
        {
            return new ModClientlist
            {
                tnAngleselection = tnClieAngleselection,
                tcFirmFilter = string.Empty,
                tcMainstring = tcMainstring,
                tcOrdercriteria = string.Empty,
                tcSubstring = string.Empty
            };
        }

    }
}
