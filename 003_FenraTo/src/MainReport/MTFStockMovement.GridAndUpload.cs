/*
 * Builds the column layouts of this control's DevExpress grids from pipe-separated specification
 * strings, registers its shortcut keys, and handles the date, account-code and file events that
 * start server requests. Layouts go to SearchBox.Generate as six parallel strings, chosen by
 * tcoptionname and, for the client-master grids, by a section key. A picked file is sent through
 * Uploader and also read locally by getPoaflag, whose rows go to the master service in one bulk
 * request; the reply replaces _listPoanonpoaclient. The transaction-detail and bulk requests raise
 * IsLoading, attach their completed handler just before starting, and detach it when the reply
 * arrives. The _master field is shared by the bulk request and the account-code lookup.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using System.Windows.Shapes;

using AppControls;
using System.Data;
using FenraTo.LDErrorWriter;
using Xceed.Wpf.Toolkit;
using Model;
using System.IO;
using Microsoft.Win32;
using DevExpress.Xpf.Printing;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Grid;


namespace FenraTo.MainReport
{
    public partial class MTFStockMovement : BaseControl, IBaseControl
    {

        #region Global Variable





        #endregion Global Variable

        #region ConstantDeclaration


        #endregion ConstantDeclaration

        #region Constructor

        #endregion Constructor

        #region Grid column generator
        /// <summary>
        /// Lays out one client-master or statistics grid, picked by GridDetails, on the grid passed
        /// in. It acts only for two option names. Each case fills six strings of equal entry count
        /// whose entries match by position: caption, field name, width, type code, visible flag and
        /// fixed flag of the same column.
        /// </summary>
        void GridColumnGeneratorSelvetoBank(string GridDetails, GridControl vGridControl)
        {
            SearchBox vSearchBox = new SearchBox();
            string tcColumn = string.Empty;
            string tcHeading = string.Empty;
            string tcWidth = string.Empty;
            string tcDataType = string.Empty;
            string tcVisible = string.Empty;
            string tcFixed = string.Empty;

            // For any other option name nothing is generated and the grid keeps whatever columns
            // it already had.
            if (tcoptionname == "brPersonalAd2761" || tcoptionname == "brMISReports2780")
            {
                // A GridDetails value that matches no case leaves all six strings empty, and
                // Generate is still called with them.
                switch (GridDetails)
                {
                    case "Client":
                        // Position counts across the strings: the first caption, Client Code,
                        // pairs with field CCLIENTCODE, width 100, type C, visible Y and fixed N.
                        tcColumn = "Client Code|Client Name|Address Line 1|Address Line 2|Address Line 3|City|Other City|State|Other State|Country|Other Country|PIN Code|Email Address|Tel Ph.|Extension|Fax|Tel Ph1.|Tel Ph2.|Mobile|Occupation|Income|Personal Status|Tax Status|Category|Second Applicant|Third Applicant|Date Of Birth|Date Of Birth 1|Date Of Birth 2|PAN No.|PAN No.2|PAN No.3|Min No.|Min No.1|Min No.2|ECS No.|UIN No.|Father Husband Name|Guardian Name|Guardian Rel|Guardian DOB|Guardian PAN No.|Guardian Min No.|POA Flag|SUB Broker|Branch|Gender|KYC  Compliant|KYC Compliant1|KYC Compliant2|NRI Add Line1|NRI Add Line2|NRI Add Line3|NRI City|NRI State|NRI Pin Code|NRI Country|Parent Code|Aadhar No|Filler1|Filler2|Filler3|Filler4|Filler5|Filler6|Add/Modify";
                        tcHeading = "CCLIENTCODE|CCLIENTNAME|CADDRESSLINE1|CADDRESSLINE2|CADDRESSLINE3|CCITY|COTHERCITY|CSTATE|COTHERSTATE|CCOUNTRY|COTHERCOUNTRY|NPINCODE|CEMAILADDRESS|CTELEPHONE|CEXTENSION|CFAX|TELEPHONE1|CTELEPHONE2|CMOBILE|COCCUPATION|NINCOME|CPERSONALSTATUS|CTAXSTATUS|CCATEGORY|CSECONDAPPLICANT|CTHIRDAPPLICANT|CDATEOFBIRTH|CDATEOFBIRTH1|CDATEOFBIRTH2|CPANNUMBER|CPANNUMBER1|CPANNUMBER2|CMINNUMBER|CMINNUMBER1|CMINNUMBER2|CECSNUMBER|CUINNUMBER|CFATHERHUSBANDNAME|CGUARDIANNAME|CGUARDIANRELATIONSHIP|CGUARDIANDOB|CGUARDIANPANNUMBER|CGUARDIANMINNO|NPOAFLAG|CSUBBROKER|CBRANCHCODE|CGENDER|CKYCCOMPLIANT|CKYCCOMPLIANT1|CKYCCOMPLIANT2|CNRIADDRESSLINE1|CNRIADDRESSLINE2|CNRIADDRESSLINE3|CNRICITY|CNRISTATE|CNRIPINCODE|CNRICOUNTRY|CPARENTCODE|CAADHARNO|CFILLER1|CFILLER2|CFILLER3|CFILLER4|CFILLER5|CFILLER6|CADDMODIFY";
                        tcWidth = "100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                        tcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                        // Only the twenty-first entry is N, so the twenty-first column, Income
                        // (field NINCOME), is created but hidden; every other client column shows.
                        tcVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                        tcFixed = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                        break;
                    case "ClientBank":
                        // Six entries in each string; Default Bank and Active are the two columns
                        // with type N and width 80, matching NDEFAULTBANK and NACTIVE.
                        tcColumn = "Client Code|Bank Acc No|IFSC Code|Default Bank|Active|Bank Acc Type";
                        tcHeading = "CCLIENTCODE|CBANKACCOUNTNUMBER|CIFSCCODE|NDEFAULTBANK|NACTIVE|CBANKACCOUNTTYPE";
                        tcWidth = "100|100|100|80|80|100";
                        tcDataType = "C|C|C|N|N|C";
                        tcVisible = "Y|Y|Y|Y|Y|Y";
                        tcFixed = "N|N|N|N|N|N";
                        break;
                    case "DP":
                        tcColumn = "Client Code|Despository|DP Name|DP ID |DP Code|Default|Active|Filler1";
                        tcHeading = "CCLIENTCODE|CDEPOSITORY|CDPNAME|CDPID|CDPCODE|CDEFAULT|CACTIVE|CFILLER1";
                        tcWidth = "100|100|100|100|100|100|100|100";
                        tcDataType = "C|C|C|C|C|C|C|C";
                        tcVisible = "Y|Y|Y|Y|Y|Y|Y|Y";
                        tcFixed = "N|N|N|N|N|N|N|N";
                        break;
                    case "ProductDetails":
                        tcColumn = "Client Code|ipo Allowed|mf Allowed|goi Allowed|ncd Allowed|fd Allowed|portfolio Tracker Allowed|mfss Allowed|star Mf Allowed|infra Bonds Allowed|ofs Allowed|is Bse Phy Allowed|is Bse Demat Allowed|is Bse Mfi Allowed|is Bse Mfd Allowed|sgb Allowed|buy Back|ucc Mfi|ucc Mfd|fatca|ckyc Upload|image Upload";
                        tcHeading = "CCLIENTCODE|CIPOALLOWED|CMFALLOWED|CGOIALLOWED|CNCDALLOWED|CFDALLOWED|CPORTFOLIOTRACKERALLOWED|CMFSSALLOWED|CSTARMFALLOWED|CINFRABONDSALLOWED|COFSALLOWED|CISBSEPHYALLOWED|CISBSEDEMATALLOWED|CISBSEMFIALLOWED|CISBSEMFDALLOWED|CSGBALLOWED|CBUYBACK|CUCCMFI|CUCCMFD|CFATCA|CCKYCUPLOAD|CIMAGEUPLOAD";
                        tcWidth = "100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                        tcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                        tcVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                        tcFixed = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                        break;
                    case "BranchStat":
                        // The branch, region, zonal, family and introducer cases share the same
                        // trailing counter and time columns and differ only in the leading code
                        // and name columns.
                        tcColumn = "Branch Code|Branch Name|Category|Region Code|Region Name|Zone Code|Zone Name|Total Clients|Total Trades Clients|Cash Clients|Currency Client|Commodity Client|Online Client|Total Turnover|Online Total Turn|Online Trades|Offline Trades|Total Trades|Online Order|Offline Order|Total Order|Offline Total Turn|Internet Trades|Mobile Trades|Internet Order|Mobile Order|Internet Client|Mobile Client|Cash Last Trade Time|Fo Last Trade Time";
                        tcHeading = "CBRANCHCODE|CBRANCHNAME|CCATEGORY|CROCODE|CRONAME|CZOCODE|CZONAME|NTOTALCLIENTS|NTOTALTRADESCLIENTS|NCASHCLIENTS|NCURRENCYCLIENT|NCOMMODITYCLIENT|NONLINECLIENT|NTOTALTURNOVER|NONLINETOTALTURN|NONLINETRADES|NOFFLINETRADES|NTOTALTRADES|NONLINEORDER|NOFFLINEORDER|NTOTALORDER|NOFFLINETOTALTURN|NINTERNETTRADES|NMOBILETRADES|NINTERNETORDER|NMOBILEORDER|NINTERNETCLIENT|NMOBILECLIENT|CCASHLASTTRADETIME|CFOLASTTRADETIME";
                        tcWidth = "70|150|90|70|120|70|120|100|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80";
                        tcDataType = "C|C|C|C|C|C|C|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|C|C";
                        // Entries four to seven are N, so Region Code, Region Name, Zone Code and
                        // Zone Name are created but hidden in the branch view.
                        tcVisible = "Y|Y|Y|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                        // The fixed flag is Y for exactly the N0-typed counter columns and N for
                        // the code, name and two last-trade-time columns.
                        tcFixed = "N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N";
                        break;
                    case "RegionStat":
                        // Here only entries four and five, Zone Code and Zone Name, are hidden;
                        // the region code and name stay visible.
                        tcColumn = "Region Code|Region Name|Category|Zone Code|Zone Name|Total Clients|Total Trades Clients|Cash Clients|Currency Client|Commodity Client|Online Client|Total Turnover|Online Total Turn|Online Trades|Offline Trades|Total Trades|Online Order|Offline Order|Total Order|Offline Total Turn|Internet Trades|Mobile Trades|Internet Order|Mobile Order|Internet Client|Mobile Client|Cash Last Trade Time|Fo Last Trade Time";
                        tcHeading = "CROCODE|CRONAME|CCATEGORY|CZOCODE|CZONAME|NTOTALCLIENTS|NTOTALTRADESCLIENTS|NCASHCLIENTS|NCURRENCYCLIENT|NCOMMODITYCLIENT|NONLINECLIENT|NTOTALTURNOVER|NONLINETOTALTURN|NONLINETRADES|NOFFLINETRADES|NTOTALTRADES|NONLINEORDER|NOFFLINEORDER|NTOTALORDER|NOFFLINETOTALTURN|NINTERNETTRADES|NMOBILETRADES|NINTERNETORDER|NMOBILEORDER|NINTERNETCLIENT|NMOBILECLIENT|CCASHLASTTRADETIME|CFOLASTTRADETIME";
                        tcWidth = "70|150|90|70|150|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80";
                        tcDataType = "C|C|C|C|C|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|C|C";
                        tcVisible = "Y|Y|Y|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                        tcFixed = "N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N";
                        break;
                    case "ZonalStat":
                        // Zonal, family and introducer layouts show all of their columns and
                        // differ only in the leading code and name fields and the first widths.
                        tcColumn = "Zone Code|Zone Name|Category|Total Clients|Total Trades Clients|Cash Clients|Currency Client|Commodity Client|Online Client|Total Turnover|Online Total Turn|Online Trades|Offline Trades|Total Trades|Online Order|Offline Order|Total Order|Offline Total Turn|Internet Trades|Mobile Trades|Internet Order|Mobile Order|Internet Client|Mobile Client|Cash Last Trade Time|Fo Last Trade Time";
                        tcHeading = "CZOCODE|CZONAME|CCATEGORY|NTOTALCLIENTS|NTOTALTRADESCLIENTS|NCASHCLIENTS|NCURRENCYCLIENT|NCOMMODITYCLIENT|NONLINECLIENT|NTOTALTURNOVER|NONLINETOTALTURN|NONLINETRADES|NOFFLINETRADES|NTOTALTRADES|NONLINEORDER|NOFFLINEORDER|NTOTALORDER|NOFFLINETOTALTURN|NINTERNETTRADES|NMOBILETRADES|NINTERNETORDER|NMOBILEORDER|NINTERNETCLIENT|NMOBILECLIENT|CCASHLASTTRADETIME|CFOLASTTRADETIME";
                        tcWidth = "70|120|90|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80";
                        tcDataType = "C|C|C|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|C|C";
                        tcVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                        tcFixed = "N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N";
                        break;
                    case "FamilyStat":
                        tcColumn = "Family Code|Family Name|Category|Total Clients|Total Trades Clients|Cash Clients|Currency Client|Commodity Client|Online Client|Total Turnover|Online Total Turn|Online Trades|Offline Trades|Total Trades|Online Order|Offline Order|Total Order|Offline Total Turn|Internet Trades|Mobile Trades|Internet Order|Mobile Order|Internet Client|Mobile Client|Cash Last Trade Time|Fo Last Trade Time";
                        tcHeading = "CFAMILYCODE|CFAMILYNAME|CCATEGORY|NTOTALCLIENTS|NTOTALTRADESCLIENTS|NCASHCLIENTS|NCURRENCYCLIENT|NCOMMODITYCLIENT|NONLINECLIENT|NTOTALTURNOVER|NONLINETOTALTURN|NONLINETRADES|NOFFLINETRADES|NTOTALTRADES|NONLINEORDER|NOFFLINEORDER|NTOTALORDER|NOFFLINETOTALTURN|NINTERNETTRADES|NMOBILETRADES|NINTERNETORDER|NMOBILEORDER|NINTERNETCLIENT|NMOBILECLIENT|CCASHLASTTRADETIME|CFOLASTTRADETIME";
                        tcWidth = "90|150|90|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80";
                        tcDataType = "C|C|C|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|C|C";
                        tcVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                        tcFixed = "N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N";
                        break;
                    case "IntroStat":
                        tcColumn = "Introducer Code|Introducer Name|Category|Total Clients|Total Trades Clients|Cash Clients|Currency Client|Commodity Client|Online Client|Total Turnover|Online Total Turn|Online Trades|Offline Trades|Total Trades|Online Order|Offline Order|Total Order|Offline Total Turn|Internet Trades|Mobile Trades|Internet Order|Mobile Order|Internet Client|Mobile Client|Cash Last Trade Time|Fo Last Trade Time";
                        tcHeading = "CINTRODUCERCODE|CINTRODUCERNAME|CCATEGORY|NTOTALCLIENTS|NTOTALTRADESCLIENTS|NCASHCLIENTS|NCURRENCYCLIENT|NCOMMODITYCLIENT|NONLINECLIENT|NTOTALTURNOVER|NONLINETOTALTURN|NONLINETRADES|NOFFLINETRADES|NTOTALTRADES|NONLINEORDER|NOFFLINEORDER|NTOTALORDER|NOFFLINETOTALTURN|NINTERNETTRADES|NMOBILETRADES|NINTERNETORDER|NMOBILEORDER|NINTERNETCLIENT|NMOBILECLIENT|CCASHLASTTRADETIME|CFOLASTTRADETIME";
                        tcWidth = "90|150|90|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80";
                        tcDataType = "C|C|C|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|N0|C|C";
                        tcVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                        tcFixed = "N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N";
                        break;
                }
                // The same call serves every case; only the six strings differ.
                vSearchBox.Generate(tcColumn, tcHeading, tcVisible, tcWidth, tcDataType, tcFixed, vGridControl, "", false, "", "");

                // When refclick is set, the loading panel is switched on for gridCanaraclient
                // after the columns are built.
                if (refclick != false)
                    gridCanaraclient.ShowLoadingPanel = true;
            }

        }

        /// <summary>
        /// Lays out the stock movement grid with a fixed set of columns, independent of
        /// tcoptionname.
        /// </summary>
        void GridColumnGenerator5(GridControl grdmtfstock)
        {
            SearchBox vSearchBox = new SearchBox();
            // Twenty-nine entries per string, matched by position across all six.
            string tcColumn = "Trade Date|Transfer Date|Exchange Code|Segment|Group Code|Terminal Code|Client Code|Client Name|PAN No|From Mem DP ID Code|To Mem DP ID Code|From CTR  DP ID Code|To CTR  DP ID Code|Settlement No|ISIN Code|Scrip Code|Scrip Name|Del Qty|Rec Qty|Bal Qty|Pledge Qty|Remark|Sort Ord|Originated From|Transaction|POA Flag|Transaction Type|Purpose|Product";
            string tcHeading = "DTRADEDATE|TRANSFERDATE|EXCHCODE|CSEGMENT|EGROUP|CTERMCODE|CCLIENTCODE|CCLIENTNAME|PANGIR|CFROMMEMDPIDCODE|CTOMEMDPIDCODE|CFROMCTRDPIDCODE|CTOCTRDPIDCODE|VALLAN|ISINCODE|COMPCODE|CSCRIPNAME|NDELQTY|NRECQTY|NBALQTY|NPLEDGEQTY|CREMARK|NSORTORD|NORIGINATEDFROM|TRANSACTION|CPOAFLAG|CTRANTYPE|CPURPOSE|NPRODUCTCODE";
            // Client Name and Scrip Name get width 200, Product gets 50, and all other columns
            // 100.
            string tcWidth = "100|100|100|100|100|100|100|200|100|100|100|100|100|100|100|100|200|100|100|100|100|100|100|100|100|100|100|100|50";
            // The first two columns, Trade Date and Transfer Date, use type D; the four quantity
            // columns Del, Rec, Bal and Pledge Qty use N3.
            string tcDataType = "D|D|C|C|C|C|C|C|C|C|C|C|C|N|C|C|C|N3|N3|N3|N3|C|N|N|C|C|C|C|N";
            // The first twenty-two columns show; Sort Ord, Originated From and Transaction are
            // hidden, POA Flag, Transaction Type and Purpose show, and Product is hidden.
            string tcVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|Y|Y|Y|N";
            string tcFixed = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            vSearchBox.Generate(tcColumn, tcHeading, tcVisible, tcWidth, tcDataType, tcFixed, grdmtfstock, "", false, "", "");

            if (refclick != false)
                grdmtfstock.ShowLoadingPanel = true;
        }

        /// <summary>
        /// Columns of the stock movement grid for the POA / non-POA lists; the callers pass the
        /// account's POA flag, and the grid shows it in its own POA Flag column, so the columns are
        /// the same for either flag.
        /// </summary>
        void GridColumnGenerator(string tcPoaFlag)
        {
            // tcPoaFlag plays no part in the layout; the call always targets grdmtfstock.
            GridColumnGenerator5(grdmtfstock);
        }

        /// <summary>
        /// Columns of the account search window, filled by getClientList with getClientlisttable rows.
        /// </summary>
        void SearchGridColumnGenerator()
        {
            SearchBox vSearchBox = new SearchBox();
            // Clearing first means a repeat call starts from an empty column set on the search
            // grid.
            search.GridControl.Columns.Clear();
            // Maps Client Code, Client Name and Branch Code to OOWNCODE, FIBSACCT and BRCODE, the
            // same fields ctxtClientCode_LostFocus reads from _listclient.
            vSearchBox.Generate("Client Code|Client Name|Branch Code", "OOWNCODE|FIBSACCT|BRCODE", "Y|Y|Y", "150|320|100", "C|C|C", "N|N|N", search.GridControl, "", false, "", "");
        }
        #endregion Grid column generator

        #region Shortcut key

        /// <summary>
        /// Adds entries to lstShortcutInfo according to tcoptionname and then shows the list.
        /// brAsianCERCF1403 gets only Ok; brperadd22984 gets Refresh and Save; every other option
        /// gets Refresh, and brPersonalAd2850 gets Ok as well.
        /// </summary>
        private void ShortCutBind()
        {
            if (tcoptionname == "brAsianCERCF1403")
            {
                // STr4 carries a tag alongside the caption, key and description; only the Ok and
                // Save entries set it.
                lstShortcutInfo.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + K", STr3 = "OK", STr4 = "IPOAPPLICATON" });
            }
            else if (tcoptionname == "brperadd22984")
            {
                lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt+R", STr3 = "Refresh Data" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "UPDATEPOANONPOA" });
            }
            else
            {

                lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt+R", STr3 = "Refresh Data" });

            }
            // This check sits outside the chain above, so brPersonalAd2850, having already
            // received Refresh from the final branch, ends with two entries.
            if (tcoptionname == "brPersonalAd2850")
            {
                lstShortcutInfo.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + K", STr3 = "OK", STr4 = "CHQNUMBERUPDATE" });
            }
            // Entries are appended, not replaced, so the grid shows whatever the list holds when
            // this runs.
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);

        }


        #endregion Shortcut key

        #region Events

        /// <summary>
        /// Reacts to changes of the start date, only when the editor reports a value change rather
        /// than another update source.
        /// </summary>
        private void dtStart_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            try
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.ValueChanged)
                {
                    // For this option a new date loads that day's settlement list; the reply fills
                    // cboExchangeBooktype in mClient1_getTransactionDetailsCompleted.
                    if (tcoptionname == "brPersonalAd2923")
                    {
                        IsLoading = true;
                        mClient1 = ServiceFactory.CreateMainReportsClient();
                        // The handler is attached per request and detached in the handler itself,
                        // so one date change triggers exactly one fill.
                        mClient1.getTransactionDetailsCompleted += new EventHandler<MainReportProxy.getTransactionDetailsCompletedEventArgs>(mClient1_getTransactionDetailsCompleted);
                        mClient1.getTransactionDetailsAsync(dtStart.DateTime, "", null);
                    }
                    // For the POA-to-non-POA screen with the box ticked, focus moves on to
                    // lgFundedstock after the date is set.
                    if (tcoptionname == "brperadd22984")
                    {
                        if (chkPoatoNonpoa.IsChecked == true)
                        {
                            lgFundedstock.Focus();
                        }
                    }
                }
            }
            catch (Exception Ex)
            {
                // Any exception is only logged; the date change itself stands.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Picks a transfer file, uploads it and reads its account rows for the bulk POA lookup.
        /// </summary>
        private void btnPath_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // Clearing a typed account code first means the following check always holds, so a
                // picked file replaces any single-account entry.
                if (!string.IsNullOrWhiteSpace(ctxtClientCode.Text))
                {
                    ctxtClientCode.Text = string.Empty;
                }
                if (string.IsNullOrWhiteSpace(ctxtClientCode.Text))
                {
                    // lbFileImport marks that the data now comes from a file rather than a typed
                    // code.
                    lbFileImport = true;
                    // UploadFile returns an empty string when the dialog is cancelled, which
                    // leaves lcNseTranferfile empty and makes getPoaflag do nothing.
                    string Path = UploadFile();
                    lcNseTranferfile = Path;
                    txtFileName.Text = lcNseTranferfile;
                    // Runs after the upload has been started and reads the same file again from
                    // its local path.
                    getPoaflag();
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Turns each non-blank line of the transfer file into an account entry and sends the whole
        /// list to the master service in one request.
        /// </summary>
        private void getPoaflag()
        {
            if (!string.IsNullOrWhiteSpace(lcNseTranferfile))
            {
                // The whole file is read into memory at once.
                string[] lines = File.ReadAllLines(lcNseTranferfile);
                foreach (string line in lines)
                {
                    if (!string.IsNullOrWhiteSpace(line))
                    {
                        // Fields are separated by pipes; only the first three are used and any
                        // further fields are ignored.
                        string[] linecontent = line.Split(new char[] { '|' });
                        // For a line "X1|D1|P1" this adds Clientcode X1, DPID D1 and DPCode P1. A
                        // line with fewer than three fields throws, the exception reaches the
                        // catch in btnPath_Click, which logs it, and no request is sent. Rows are
                        // added to whatever the list already holds.
                        _listPoanonpoaclient.Add(new CLDetMasterSC { Clientcode = linecontent[0], DPID = linecontent[1], DPCode = linecontent[2] });
                    }
                }
                if (_listPoanonpoaclient != null)
                {
                    // A file with only blank lines gives an empty list, and no request is made.
                    if (_listPoanonpoaclient.Count > 0)
                    {
                        IsLoading = true;
                        _master = ServiceFactory.CreateMasterClient();
                        _master.getBulkBankandDpDetailsCompleted += new EventHandler<MasterProxy.getBulkBankandDpDetailsCompletedEventArgs>(_master_getBulkBankandDpDetailsCompleted);
                        // The reply handler replaces _listPoanonpoaclient with the service's list.
                        _master.getBulkBankandDpDetailsAsync(_listPoanonpoaclient, null);

                    }
                }
            }
        }

        /// <summary>
        /// Receives the bulk bank and DP details for the accounts read from the file.
        /// </summary>
        void _master_getBulkBankandDpDetailsCompleted(object sender, MasterProxy.getBulkBankandDpDetailsCompletedEventArgs e)
        {
            // Cleared before decoding so the busy state ends even when the reply fails.
            IsLoading = false;
            // Detaching here stops a later bulk request from running this handler twice.
            _master.getBulkBankandDpDetailsCompleted -= new EventHandler<MasterProxy.getBulkBankandDpDetailsCompletedEventArgs>(_master_getBulkBankandDpDetailsCompleted);
            try
            {
                List<Model.CLDetMasterSC> lst = new List<Model.CLDetMasterSC>();

                // On a reported error or a failed decode, _listPoanonpoaclient keeps the rows read
                // from the file.
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute<List<Model.CLDetMasterSC>>(e.Result, e.Error, out  lst))
                    {
                        // The decoded list replaces the file rows entirely.
                        _listPoanonpoaclient = lst;
                    }
                }
            }
            catch (Exception Ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Uploads one file and returns its name. With paraFileName empty the user picks the file;
        /// otherwise the dialog is skipped and the given name is used.
        /// </summary>
        public string UploadFile(string paraFileName = "")
        {
            string FilePath = string.Empty;
            string FileName = string.Empty;
            objDialog.Filter = "(*.*)|*.*";
            objDialog.Multiselect = false;
            // A cancelled dialog skips the upload and the method returns an empty string.
            if (string.IsNullOrWhiteSpace(paraFileName) ? objDialog.ShowDialog() == true : true)
            {
                // Writing the given name into the dialog lets the rest of the method read the path
                // from one place for both cases.
                if (!string.IsNullOrWhiteSpace(paraFileName)) objDialog.FileName = paraFileName;
                FilePath = objDialog.FileName;
                IsLoading = true;
                FileName = objDialog.FileName;
                // The whole file is loaded into memory and handed to Uploader as a byte buffer.
                var buffer = File.ReadAllBytes(FilePath);
                oUpload = new Uploader(FileName, buffer);
                // Both handlers clear IsLoading, so the busy state ends on success as well as on
                // error.
                oUpload.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(UploadVar_UploadError);
                oUpload.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(UploadVar_FileUploadCompleted);
                oUpload.StartUpload();
            }
            // The returned name is the dialog's FileName, which btnPath_Click stores and shows in
            // txtFileName.
            return FileName;
        }

        /// <summary>
        /// Ends the busy state when the upload finishes, whatever state the item reports.
        /// </summary>
        void UploadVar_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            IsLoading = false;

            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
            }
        }
        /// <summary>
        /// Ends the busy state, detaches itself from oUpload and shows the upload's error message.
        /// </summary>
        void UploadVar_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            IsLoading = false;
            oUpload.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(UploadVar_UploadError);
            MyMessageHelper.ShowError(e.Message);
        }

        /// <summary>
        /// Despite its name this handles a validation event, and acts only on value changes on the
        /// brperadd22984 screen.
        /// </summary>
        private void ctxtClientCode_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            try
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.ValueChanged)
                {
                    if (tcoptionname == "brperadd22984")
                    {
                        IsLoading = true;
                        // A fresh master client replaces _master, the same field used by the bulk
                        // request in getPoaflag.
                        _master = ServiceFactory.CreateMasterClient();

                        // The name lookup runs only while blfocus is false; blfocus is reset below
                        // once a request has been sent.
                        if (!blfocus)
                        {
                            if (!string.IsNullOrWhiteSpace(ctxtClientCode.Text))
                            {
                                if (_listclient != null && _listclient.Count > 0)
                                {
                                    List<getClientlisttable> lstclientdetails = new List<getClientlisttable>();
                                    // Matching is by prefix on OOWNCODE, so typing A1 matches A100
                                    // as well as A1B, and the name shown is the first match in
                                    // _listclient order.
                                    lstclientdetails = _listclient.Where(p => p.OOWNCODE.StartsWith(ctxtClientCode.Text)).ToList();
                                    // With no match a message is shown, but the edit request below
                                    // is still sent for the typed code.
                                    if (lstclientdetails.Count > 0)
                                        txtClName.Text = lstclientdetails[0].FIBSACCT;
                                    else
                                        MessageHelper.Show("Client does not exist for transaction date", "Client not found");
                                }

                            }
                        }

                        // The typed code, trimmed, goes to getEditRecAsync; its reply goes to
                        // _master_getEditRecCompleted.
                        if (!string.IsNullOrWhiteSpace(ctxtClientCode.Text))
                        {
                            _master.getEditRecCompleted += new EventHandler<MasterProxy.getEditRecCompletedEventArgs>(_master_getEditRecCompleted);
                            _master.getEditRecAsync(0, ctxtClientCode.Text.Trim(), null);
                            blfocus = false;
                        }
                        else
                        {
                            // With nothing typed no request is sent, so the busy state is cleared
                            // here.
                            IsLoading = false;
                        }
                    }

                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }



        /// <summary>
        /// Fills the settlement combo with the list returned for the chosen start date.
        /// </summary>
        void mClient1_getTransactionDetailsCompleted(object sender, FenraTo.MainReportProxy.getTransactionDetailsCompletedEventArgs e)
        {
            // Detached first so the next date change subscribes exactly once again.
            mClient1.getTransactionDetailsCompleted -= new EventHandler<MainReportProxy.getTransactionDetailsCompletedEventArgs>(mClient1_getTransactionDetailsCompleted);
            IsLoading = false;

            // Reset so a failed decode leaves no earlier reply in mlist.
            mlist = null;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, out mlist, true))
                {
                    // The settlement list is taken from the first container of the reply.
                    _listSettlementEntity = DeCompressor.Execute<List<getSettlementMaster>>(mlist[0].ListItem);


                    // A null or empty list leaves the combo with its previous items.
                    if (_listSettlementEntity != null && _listSettlementEntity.Count > 0)
                    {
                        cboExchangeBooktype.ItemsSource = _listSettlementEntity;
                        // Selects the first settlement before FormatComboString runs, so the combo
                        // never shows without a selection after a successful load.
                        cboExchangeBooktype.SelectedIndex = 0;
                        FormatComboString();


                    }
                }
            }
        }

        #endregion Events

        #region Methods

        #endregion Methods

    }
}
