/*
 * Builds and drives a risk-monitor screen: it lays out grid columns from parallel pipe-delimited
 * descriptor strings, fills the selection-criteria combo, and starts an asynchronous
 * exchange-details request for the transaction date. FillDetails picks one of two layouts by
 * comparing tcOption with a fixed key. When it matches, the main grid and the save, SMS and export
 * commands are hidden and a smaller grid, grdRiskFact, is shown instead. The other methods work on
 * the loaded data: one gathers visible rows for an SMS dialog, one lists shortcut keys, one saves
 * or deletes default settings keyed by tcOption without its first two characters, and one writes a
 * prepared export to a user-chosen file.
 */
#region

using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;
using DevExpress.Export;
using DevExpress.Printing.Core.Native;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Ribbon;
using DevExpress.XtraPrinting;
using DevExpress.XtraPrintingLinks;
using DevExpress.XtraRichEdit;
using DevExpress.XtraRichEdit.Layout;
using DevExpress.XtraReports.UI;
using TalteTra;
using Model;
using DevExpress.Xpf.LayoutControl;
using AppControls;
using FenraTo.Common;
#endregion

namespace FenraTo
{
    public partial class MarRiskMonitor
    {
        # region Methods

        /// <summary>
        /// Rebuilds every column of grdMarRiskMonitor from six pipe-delimited strings in which
        /// entry n of each string describes the same column. For example, the first entries give
        /// header "Client Code", field ClientCode, width 90, type C, visible Y and summary N.
        /// Adding, removing or moving a column means editing all six strings at the same position,
        /// or every later column takes the wrong field, type or summary setting.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                string lcFieldHeader = string.Empty;
                string lcFieldName = string.Empty;
                string lnColumnWidth = string.Empty;
                string lcDataType = string.Empty;
                string lcColumnVisible = string.Empty;
                string lcColumnSummary = string.Empty;

                // Existing columns are dropped first, so a repeated call replaces the layout
                // instead of appending a second set of columns.
                grdMarRiskMonitor.Columns.Clear();

                SearchBox mygrid = new SearchBox();

                // Display captions, in the same order as the field names on the next line.
                lcFieldHeader = "Client Code|Client Name|Product|Min Date|Max Date|Total Days|Cheque Bounce|Branch Code|Family|Sub Code|Terminal Code|Sub Family|Dealer Code|TeamLeader|Introducer Code|Relationship Code|Finance Dr/Cr|UnRealized Amt|MF Notional|Stock Position|Stk.-B-Hcut|Stk.-B-Approved|Stk.-B-Non Approved|Stk. Approved|Stk. Non Approved|Stk.B-Liquid|Stk.B-Non Liquid|Stk. Liquid|Stk. Non Liquid|POA Stocks|Free POA Stocks|POA-B-Hcut|Free POA-B-Hcut|POA-B-Approved|Free POA-B-Approved|POA-B-Non-Approved|Free POA-B-Non-Approved|POA-Approved|Free POA-Approved|POA-Non Approved|Free POA-Non Approved|POA-B-Liquid|Free POA-B-Liquid|POA-B-Non Liquid|Free POA-B-Non Liquid|POA Liquid|Free POA Liquid|POA Non Liquid|Free POA Non Liquid|MF Demat Stock|MF B:HCut|MF POA Stock|Free MF POA Stock|MF POA BHcut|Free MF POA BHcut|Collaterals|Collat:B-Hcut|Collat:B-Approved|Collat:B-Non Approved|Collat: Approved|Collat:Non Approved|Collat:B-Liquid|Collat:B-Non Liquid|Collat: Liquid|Collat:Non Liquid|FD Exposure|Max Position Stock|Max Position Stock B HCut|Cash Margin|Bill Margin|F and O Notional|Net Margin as per Max Stk Pos.|Net Margin as per Max Stk Pos. B HCut|Net Margin|NM:B:HCut|F &amp; O Exposure|O/S Sales|Approved O/S Sales|Non Approved O/S Sales|Liquid O/S Sales|Non Liquid O/S Sales|Gross Exposure|G.E-BHair Cut|% of Margin as per Max Pos.|% of Margin as per Max Pos. B Cut|% of Margin|% B:HCut|BH.Level|BHB Level|Till Date Finance|Till Date Margin|Options MTM|CTCL Branch Code|ADHOC Charges|CTCL IP Address|NRI Client|Authorization Type|Ageing Client|Message|Mobile #|Send SMS|SMS Message|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Aadhar Number|Interest Amt|UCC Client Category|Branch Type|Email|Age|Margin Stocks|Margin Before Stocks|Client Status|Sebi MTF Flag|Account Opening Date|Cusa Stocks|Cusa B Stocks|T+1 Balance|Cash Var Margin|Derivatives Span|Early Payin|T-Day Cash Var|Today Dr-Cr|Pledge Stocks (After H-Cut)|Pledge Stocks (Before H-Cut)|Net Pledge Stocks|Today Span|T-Day Var|Total Stocks|Total Stocks (After H-Cut)|T Day Stock Val|T-1 Day Stock Val|T Day Stock Val BHC|T -1 Day Stock Val BHC|Total Early Payin|T-1 Book Loss|Options Pos Exposure|Mutual Fund Sell Value|Minimum Margin|Extra Charges|Brokerage|Purchase Value|Tday Intra Loss|POA Pledge (Before) Diff|POA Pledge Diff|Global Purchases|Global Spec. Loss|Global Speculation|Repledge Value|Peak Margin|Cash Brok|Cash Extra Charges|Today DrCr|Ledger Balance After Haircut|POA stk B:Eligible Val|POA stk A:Eligible Val|POA stk B:Non Eligible Val|POA stk A:Non Eligible Val|Pledge Stock";
                // Property names bound to each column, read from the ModelMarRiskMonitor rows;
                // fnSmsClick relies on CMOBILE, CSENDSMS and CSMSMESSAGE being present in this
                // list.
                lcFieldName = "ClientCode|ClientName|ProductCode|MinDate|MaxDate|TotalDays|TotalCheques|BranchCode|Family|SubCode|TermCode|SubFamily|DealerCode|TeamLeader|IntroducerCode|RelationshipCode|Ledbal|UnrealizedBal|MfNotional|BenStocks|BenbStocks|BenbApproved|BenbnonApproved|BenApproved|BennonApproved|BenbLiquid|BenbnonLiquid|BenLiquid|BennonLiquid|POAStocks|nFreePoavalue|POAbStocks|nFreePoabvalue|PoabApproved|nFreePoabApproved|PoabnonApproved|nFreePoabnonApproved|PoaApproved|nFreePoaApproved|PoanonApproved|nFreePoaNonApproved|PoabLiquid|nFreePoabLiquid|PoabnonLiquid|nFreePoabnonLiquid|PoaLiquid|nFreePoaLiquid|PoanonLiquid|nFreePoanonliquid|MfStocks|MfbStocks|MfPOAStocks|nFreeMfpoastocks|MFPOAbStocks|nFreeMfpoabstocks|CollStocks|CollbStocks|CollbApproved|CollbnonApproved|CollApproved|CollnonApproved|CollbLiquid|CollbnonLiquid|CollLiquid|CollnonLiquid|FDExposure|MaxPosStockLimit|MaxPosBHCutLimit|CashMargin|BillMargin|FONotional|NetMarginStockLimit|NetMarginStockLimitBHCut|NetMargin|NetbMargin|FOExposure|OsSales|ApprovedosSales|NonApprovedosSales|LiquidosSales|NonLiquidosSales|GrossExposure|GebHaircut|MaxStockPer|MaxStockBHCutPer|PerMargin|PerbMargin|BhLevel|BhbLevel|TillDateBal|TillMarbal|nOptProloss|CtclBranchcode|nadhoccharges|CtclIpaddress|nNriclient|CAUTHORIZATIONTYPE|NAGEINGCLIENT|CMESSAGE|CMOBILE|CSENDSMS|CSMSMESSAGE|CRocode|CRoname|CZocode|CZoname|CBrname|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|cUniqueIdentification|NINTEREST|cUccClientcategory|cBranchtype|cEmail|NAGE|NMARGINSTOCKS|NMARGINBSTOCKS|cClientstatus|cSebimtfclient|dopeningdate|NCUSASTOCKS|NCUSABSTOCKS|NTDAYLEDBAL|NCASHVARMARGIN|NFOMARGIN|NEARLYCREDIT|NTDAYCASHVAR|NTODAYDRCR|NPLEDGESTOCKS|NPLEDGEBSTOCKS|NPLEDGENETSTOCKSVALUE|NTOTALSPAN|NTDAYVAR|NTOTALSTOCK|NTOTALSTKAFHCUT|NTDAYVALUE|NTDAY1VALUE|NTDAYVALUEBHCUT|NTDAY1VALUEBHCUT|NTOTALEARLYCREDIT|NSPECVALUE|NOPTEXPOSURE|NMUTCREDITAMOUNT|NMINIMUMMARGIN|NEXTRACHARGES|NBROKERAGE|NPURCHDELVALUE|NLOSSSPECVALUE|nPoapledgebeforediff|NPOAPLEDGEDIFF|nGlobpurchdelvalue|nGlobLossspecvalue|nGlobspecvalue|nRepledgevalue|NPEAKMARGIN|NCASHBROKERAGE|NCASHEXTRACHARGES|nTodaydrcr|nTdayledbal|nPoabeligible|nPoaeligible|nPoabnoneligible|nPoanoneligible|nPledgestocks";
                lnColumnWidth = "90|150|70|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                // Per-column type codes (C, D, N, N2) passed straight to Generate, which decides
                // how each code is formatted.
                lcDataType = "C|C|C|D|D|N|N|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|N2|C|N2|C|N|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|C|C|C|N|N2|N2|C|C|D|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                // Y shows the column; N keeps it in the grid but hidden, so it stays available to
                // code that reads row properties, such as the SMS fields.
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcColumnSummary = "N|N|N|N|N|Y|Y|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|N|Y|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|Y|Y|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                // The trailing empty strings and false are passed unchanged for every call in this
                // file, including the one in FillDetails.
                mygrid.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdMarRiskMonitor, "", false, "", "");
            }
            catch (Exception exc)
            {
                // A failure is only logged under this method's name; the grid may then be left
                // with no columns, since Clear has already run.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #region Sms

        /// <summary>
        /// Opens the SMS dialog for the rows currently visible in the grid, so any filter the user
        /// has applied also narrows the SMS recipients. A new LDSendSMS instance replaces gcSMS on
        /// every call.
        /// </summary>
        private void fnSmsClick()
        {
            // A null ItemsSource means no data has been loaded yet, which is the only case that
            // shows a message; a loaded grid with zero visible rows just does nothing.
            if (grdMarRiskMonitor.ItemsSource != null)
            {
                gcSMS = new LDSendSMS();
                gcSMS.grdSMSDetails.Width = 1060;
                gcSMS.grdSMSDetails.Height = 600;
                gcSMS.nReportCode = 1;
                gcSMS.IsSizable = true;
                gcSMS.btnSrchCnfm.IsEnabled = true;
                gcSMS.btnSrchCncl.IsEnabled = true;
                gcSMS.btnSrchCnfm.IsChecked = false;
                // The loading panel is turned on before the row list is built and turned off once
                // the dialog grid has its source.
                gcSMS.GridControl.ShowLoadingPanel = true;

                List<ModelMarRiskMonitor> ardrmodel = new List<ModelMarRiskMonitor>();

                // VisibleItems, not ItemsSource, is copied here, so hidden or filtered-out rows
                // are never offered for sending.
                foreach (ModelMarRiskMonitor drcons in grdMarRiskMonitor.VisibleItems)
                {
                    ardrmodel.Add(drcons);
                }

               
                if (ardrmodel != null && ardrmodel.Count > 0)
                {

                    _lcSortedList = null;
                    // A row becomes an SMS entry only if its mobile number and SMS message are
                    // non-empty and its send flag is exactly "Y". Each entry starts with an empty
                    // status and is preselected through NSelect, and the result is sorted by
                    // client name. For example, a row with send flag "y" or an empty message is
                    // skipped.
                    _lcSortedList = ardrmodel.Where(a => a.CMOBILE != "" && a.CSENDSMS == "Y" && a.CSMSMESSAGE != "").Select(a => new SMSSEND
                    {
                        CCLIENTCODE = a.ClientCode,
                        CCLIENTNAME = a.ClientName,
                        CMOBILE = a.CMOBILE,
                        CMESSAGE = a.CSMSMESSAGE,
                        CSTATUS = "",
                        NSelect = true
                    }).OrderBy(a => a.CCLIENTNAME).ToList();

                    // The sorted list is also kept in the _lcSortedList field, so it stays
                    // reachable after this method returns.
                    gcSMS.GridControl.ItemsSource = _lcSortedList;
                    gcSMS.GridControl.ShowLoadingPanel = false;
                    // ShowDialog is only reached when at least one visible row exists; the filter
                    // above can still leave the dialog grid empty.
                    gcSMS.ShowDialog();

                }
               
            }
            else
            {
                MessageHelper.Show("Data has not been Downloaded.Please Click Refresh Button to Download the Data");
            }
        }

        #endregion

        #region Shortcut

        /// <summary>
        /// Sets ShowShortcutKeyInfo, which the panel filled by ShortCutBind is bound to.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Builds the rows of the shortcut help panel. Save and Export are listed only outside the
        /// multi-firm layout, matching FillDetails hiding those commands in that layout.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();

            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            
            if (!tcOption.Equals("brMultiFirmC453"))
            {
                // Only the Save entry carries STr4, a key passed along with the row to
                // ShortcutKeyInfo.
                lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "MARGINFUNDINGRISK" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Export", STr2 = "Alt + P", STr3 = "Export to Database" });
           
            }

            // The list is rebuilt from scratch on each call, so calling this again never
            // duplicates entries.
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        #endregion

        /// <summary>
        /// Prepares the screen for one of two layouts and then asks the service for exchange
        /// details for the transaction date. The grid layout and the criteria list must be set
        /// before the asynchronous call, because its completion handler runs later against
        /// whichever layout was chosen here.
        /// </summary>
        public void FillDetails()
        {

            // The exact string comparison is the only switch between the two layouts in this
            // method; any other tcOption value takes the full grid path.
            if (tcOption.Equals("brMultiFirmC453"))
            {
                // Save, SMS and export are switched off here, in line with ShortCutBind leaving
                // those shortcuts out for the same option.
                navCrud.ShowSave = navCrud.ShowSMS = navCrud.ShowExport = false;
                // Hidden, not Collapsed, so these elements keep their layout space; the flip panel
                // is moved with a fixed margin to sit where this layout needs it.
                layoutFlip.Visibility = lytgAccruedInterest.Visibility = grdMarRiskMonitor.Visibility = lblOSSales.Visibility = lytgExchange.Visibility = System.Windows.Visibility.Hidden;
                layoutFlip.Margin = new Thickness(950, -45, 0, 0);
                cboSelectionCriteria.Width = 465;

                // A shorter criteria list of eight entries is used in this layout; DisplayMember
                // and ValueMember both point to Criteria, so the text shown is also the selected
                // value.
                SelCri = new List<GetMarRiskMonitor> {
                              new GetMarRiskMonitor{ Criteria = "Product Group" },
                              new GetMarRiskMonitor{ Criteria = "Clear Financial Balance"},
                              new GetMarRiskMonitor{ Criteria = "Ignore Max Position"},
                              new GetMarRiskMonitor{ Criteria = "Login Firm Setting"},
                              new GetMarRiskMonitor{ Criteria = "Ledger Balance"},
                              new GetMarRiskMonitor{ Criteria = "Net Margin"},
                              new GetMarRiskMonitor{ Criteria = "Ignore POA Benefit"},
                              new GetMarRiskMonitor{ Criteria = "Ignore CUSA Account"}
                              };

                cboSelectionCriteria.DisplayMember = "Criteria";
                cboSelectionCriteria.ValueMember = "Criteria";
                cboSelectionCriteria.ItemsSource = SelCri;

                grdRiskFact.Visibility = layoutFlip1.Visibility = System.Windows.Visibility.Visible;
                grdColumnGenerate = new SearchBox();

                // Same six-string scheme as GridColumnGenerator, but for grdRiskFact. The last
                // column, for example, is "Age" bound to NAGE with width 45, type N, hidden and
                // without a summary.
                lcFieldHeader = "Client Code|Client Name|Br. Code|Family|Sub Code|TermCode|SubFamily|Dealer Code|TeamLeader|IntroducerCode|RelationshipCode|Reg. Code|Reg. Name|Zone Code|Zone Name|Br. Name|Family Name|Sub Fam. Name|Dealer Name|TL Name|Intro. Name|Relati. Name|National Head Code|National Head Name|Reg. Head Code|Reg. Head Name|Region Mgm. Code|Region Mgm. Name|C. Mgm. Code|Area. Mgm. Name|Branch Mgm. Code|Branch Mgm. Name|Clus. Head Code|Clus. Head Name|Team Mgm. Code|Team Mgm. Name|NRI Client|Prod. Code|Led Bal|Cash Margin|Fo Led Bal|MfNotional|Ben Stocks|Ben b Stocks|Bill Margin|Total Span|Fo National|Fo Expo.|OsSales|Finance available|Total Collateral|Collateral B/H.cut|Age";
                lcFieldName = "ClientCode|ClientName|BranchCode|Family|SubCode|TermCode|SubFamily|DealerCode|TeamLeader|IntroducerCode|RelationshipCode|CRocode|CRoname|CZocode|CZoname|CBrname|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|NNRICLIENT|ProductCode|Ledbal|CashMargin|NFOLEDBAL|MfNotional|BenStocks|BenbStocks|BillMargin|NTOTALSPAN|FONotional|FOExposure|OsSales|NFINANCEAVAILABLE|NCOLLATERAL|NCOLLATERALBEFORE|NAGE";
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|N|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N";
                lnColumnWidth = "90|150|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|45";
                lcColumnVisible = "Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdRiskFact, "", false, "", "");
            }
            else
            {
                // The full layout builds the main grid columns and raises IsLoading before the
                // criteria list is set and the service call starts.
                GridColumnGenerator();
                IsLoading = true;


                SelCri = new List<GetMarRiskMonitor> {
                              new GetMarRiskMonitor{ Criteria = "Clear Stocks" },
                              new GetMarRiskMonitor{ Criteria = "Product Group" },
                              new GetMarRiskMonitor{ Criteria = "Categorized Clients" },
                              new GetMarRiskMonitor{ Criteria = "Ignore Span"},
                              new GetMarRiskMonitor{ Criteria = "Clear Financial Balance"},
                              new GetMarRiskMonitor{ Criteria = "Balance Margin"},
                              new GetMarRiskMonitor{ Criteria = "Ignore Max Position"},
                              new GetMarRiskMonitor{ Criteria = "Login Firm Setting"},
                              new GetMarRiskMonitor{ Criteria = "Future Receipt"},
                              new GetMarRiskMonitor{ Criteria = "Exclude Suspended Scrip"},
                              new GetMarRiskMonitor{ Criteria = "Ledger Balance"},
                              new GetMarRiskMonitor{ Criteria = "Net Margin"},
                              new GetMarRiskMonitor{ Criteria = "Ignore POA Benefit"},
                              new GetMarRiskMonitor{ Criteria = "Include Margin A/c"},
                              new GetMarRiskMonitor{ Criteria = "User Defined Column"},
                              new GetMarRiskMonitor{ Criteria = "Transfer Mode Clearance"},
                              new GetMarRiskMonitor{ Criteria = "Ignore Adhoc Amount"},
                              new GetMarRiskMonitor{ Criteria = "Ignore CUSA Account"},
                              new GetMarRiskMonitor{ Criteria = "Ignore POA Valuation"},
                              new GetMarRiskMonitor{ Criteria = "Deduct Today VAR"},
                              new GetMarRiskMonitor{ Criteria = "Ledger at VAR"},
                              new GetMarRiskMonitor{ Criteria = "T+1 Ledger Balance"},
                              new GetMarRiskMonitor{ Criteria = "Ignore Cash Var Margin"},
                              new GetMarRiskMonitor{ Criteria = "T Ledger Balance + Future Bill Debit"},
                              new GetMarRiskMonitor{ Criteria = "ODIN - User Defined Column"}
                              };

                cboSelectionCriteria.DisplayMember = "Criteria";
                cboSelectionCriteria.ValueMember = "Criteria";
                cboSelectionCriteria.ItemsSource = SelCri;

            }

            // A new service client is created on each call, so the completed handler below is
            // attached to that client only and not stacked on an earlier one.
            objService = ServiceFactory.CreateQuanevoDataClient();

            // The displayed date is first passed through Helper.year4Dig and then must match
            // dd/MM/yyyy exactly under en-GB rules; text in any other shape throws here, before
            // the service call is made.
            DateTime tdt = DateTime.ParseExact(Helper.year4Dig(dtxtTransactiondate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

            objService.GetExchangeDetailsCompleted += objService_GetExchangeDetailsCompleted;
            // The service receives the option key without its first two characters, the same key
            // that commandsavesetting uses when it saves or deletes settings.
            objService.GetExchangeDetailsAsync(tdt, tcOption.Substring(2), null);
        }

        /// <summary>
        /// Asks whether to save the current filter settings as defaults. Yes serializes them and
        /// saves them, No deletes the stored defaults, and Cancel changes nothing. The method
        /// returns true in all three cases.
        /// </summary>
        public bool commandsavesetting()
        {
            ErrorWindow.Result csd = MessageHelper.Show("Do you want to Save ?", "", MsgBoxBtnType.YesNoCancel, "");
           
            if (csd == ErrorWindow.Result.YES)
            {
                IsLoading = true;
                _riskdefaultset = new Model.riskfactorsSetting();

                _riskdefaultset.cboSelectionCriteria = cboSelectionCriteria.Text;
                _riskdefaultset.nchkEntireFirmnumber = nchkEntireFirmnumber.IsChecked.Value;
                _riskdefaultset.tcFirmnumber = ccboFirmnumber.Text;
                // Blank numeric boxes become 0, and the age spinner becomes 70. Non-blank text is
                // converted with the current culture, so it must be a valid number or the
                // conversion throws.
                _riskdefaultset.tnlosspercentage = !string.IsNullOrWhiteSpace(ntxtlosspercentage.Text) ? Convert.ToDouble(ntxtlosspercentage.Text) : 0;
                _riskdefaultset.tnHaircut = !string.IsNullOrWhiteSpace(ntxtHaircut.Text) ? Convert.ToDouble(ntxtHaircut.Text) : 0;
                _riskdefaultset.tnProfitpercentage = !string.IsNullOrWhiteSpace(ntxtProfitpercentage.Text) ? Convert.ToDouble(ntxtProfitpercentage.Text) : 0;
                _riskdefaultset.tnspinage = !string.IsNullOrWhiteSpace(spinage.Text) ? Convert.ToInt64(spinage.Text) : 70;
                _riskdefaultset.ntxtOssalesper = ntxtOssalesper.Text;
                // These two checkboxes are null-checked before use, so a missing control leaves
                // the setting at its default value instead of failing.
                if (nchkEntireExchange != null) _riskdefaultset.nchkEntireExchange = nchkEntireExchange.IsChecked.Value;
                _riskdefaultset.ccboExchange = ccboExchange.Text;
                if (nchkAccruedInterest != null) _riskdefaultset.nchkAccruedInterest = nchkAccruedInterest.IsChecked.Value;
                _riskdefaultset.nchkCrBalInt = nchkCrBalInt.IsChecked.Value;
                _riskdefaultset.nchkSetoffBal = nchkSetoffBal.IsChecked.Value;
                _riskdefaultset.ntxtIntAbove = ntxtIntAbove.Text;
                _riskdefaultset.nchkExclFO = nchkExclFO.IsChecked.Value;
                _riskdefaultset.nchkSetOffCash = nchkSetOffCash.IsChecked.Value;

                // Five dates are joined with pipes in a fixed order: transaction, cash pay-in, F&O
                // pay-in, span, POA. Code that reads this setting back has to split it in the same
                // order.
                _riskdefaultset.DateSetting = string.Format("{0}|{1}|{2}|{3}|{4}", Helper.DateFormat(dtxtTransactiondate), Helper.DateFormat(dtxtCashPayindate), Helper.DateFormat(dtxtFOPayindate), Helper.DateFormat(dtxtSapn), Helper.DateFormat(dtxtPOADt));

                // The settings object is serialized to bytes and stored under the option key
                // without its first two characters, the same key used for the delete on No.
                byte[] cs = ServerSerialization.Client.Serialize(_riskdefaultset);

                new CommonAsyncMethods().SaveDefSetting(tcOption.Substring(2), cs);

                // The settings object is released and the busy flag cleared right after the save
                // call is made.
                _riskdefaultset = null;
                IsLoading = false;
            }
            else if (csd == ErrorWindow.Result.No) 
            {
                // Choosing No removes any saved defaults for this option, not just skipping the
                // save.
                new CommonAsyncMethods().DeleteeDefSetting(tcOption.Substring(2)); 
            }
            return true;

        }

        /// <summary>
        /// Offers to save an export prepared elsewhere. lcZipStream holds serialized data, and
        /// UserState tells the Excel export apart from other exports. Buttons and the busy
        /// indicator are reset before the prompt, so the screen is usable again even if the user
        /// declines.
        /// </summary>
        private void CallShowDialog(string lcFileName, byte[] lcZipStream, string UserState)
        {
            this.IsLoading = false;
            EnableDisableButtons(true);

            EnableDisable(true);

            // lcWord is a field, so it keeps the last wording used; "Excel" exports are worded as
            // a Csv file, and every other state as an Exported file.
            lcWord = UserState == "Excel" ? "Csv" : "Exported";

            ConfirmationWindow cmsgBox = new ConfirmationWindow("Would you Wish To Download the " + lcWord + " file ?", "Confirmation Window");

            // Everything below runs only after the user answers the confirmation window, which is
            // shown without blocking at the end of this method.
            cmsgBox.WorkDone += delegate(bool result)
            {
                // Declining discards the payload without deserializing it.
                if (result == false)
                    return;

                Stream stream;
                // The desktop program reads the bytes as the serializer wrote them (the Silverlight
                // branch of another version is dropped).
                // The deserialized payload is either text, written as UTF-8 without a
                // byte-order mark, or raw bytes in a MemoryStream, written unchanged. Any
                // other type leaves the created file empty.
                object data = ServerSerialization.Client.Deserialize(lcZipStream);

                // The filter offers tab-delimited .txt and .csv, with the file name supplied by
                // the caller as the default.
                SaveFileDialog svDialog = new SaveFileDialog
                {
                    Filter = "Tab delimted File(*.txt)|*.txt|Csv File(*.csv)|*.csv",
                    DefaultFileName = lcFileName
                };

                // Cancelling the save dialog writes nothing; data has already been deserialized by
                // then, but is simply dropped.
                if (svDialog.ShowDialog() == true)
                {
                    // File.Create overwrites any existing file of the chosen name.
                    stream = File.Create(svDialog.FileName);

                    if (data is StringBuilder)
                    {

                        var xl = data as StringBuilder;
                        // Passing false means the UTF-8 encoder writes no byte-order mark.
                        System.Text.UTF8Encoding utf8WithoutBom = new System.Text.UTF8Encoding(false);
                        StreamWriter sw = new StreamWriter(stream, utf8WithoutBom);
                        sw.Write(xl.ToString());
                        sw.Flush();
                        // Closing the writer also closes the underlying file stream, so the later
                        // stream.Close call finds it already closed, which FileStream allows.
                        sw.Close();
                    }
                    else if (data is MemoryStream)
                    {
                        MemoryStream ms = data as MemoryStream;
                        var xl = data as MemoryStream;
                        // ToArray copies the whole buffer regardless of the stream's current
                        // position, so all bytes are written even if the stream was left at its
                        // end.
                        byte[] bytes = ms.ToArray();

                        // Encoding to Base64 and decoding it straight back yields the same byte
                        // array, which is then written to the file as is.
                        byte[] cs_data = Convert.FromBase64String(Convert.ToBase64String(bytes));
                        stream.Write(cs_data, 0, cs_data.Length);
                    }
                    // Closes the file in every branch, including when data was of neither
                    // recognized type and the file stays empty.
                    stream.Close();
                }
            
            };
            // Show returns at once; the save steps above run later, from the WorkDone callback.
            cmsgBox.Show();
        }

        # endregion
    }
}
