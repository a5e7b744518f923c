/*
 * Builds a zoom panel of DevExpress grid tabs from a list of compressed data sets handed in
 * through AssignGridSource. Setting that property decompresses each of fourteen slots into its
 * typed row list. For each non-empty list it calls GridColumnGenerate, which picks the column
 * layout for the matching RiskMonitorZoom value, has SearchBox.Generate build the columns and
 * appends the grid to tabControl1 as a new tab. Tabs appear in the order of these calls, so an
 * empty data set simply leaves no tab. Dispose undoes this: it finds the tabs by walking the
 * visual tree with GetChildren, detaches their grids and then clears the fields it nulls.
 */
#region

using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Interactivity;
using Xceed.Wpf.Toolkit;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using AppControls;
using Model;
using static FenraTo.MarRiskMonitordashboard;

#endregion

namespace FenraTo.QuanevoData.MultiCombineFirmDetails
{
    /// <summary>
    /// Interaction logic for RelMarZoom.xaml
    /// </summary>
    public partial class RelMarZoom : BaseControl, IBaseControl
    {
        #region new portion
        /// <summary>
        /// Backing field for AssignGridSource. It stays null until a caller assigns the property,
        /// and Dispose resets it to null.
        /// </summary>
        List<ListContainer> _AssignGridSource = null;
        /// <summary>
        /// All loading happens in the setter; the getter just returns the stored list. The list is
        /// kept by reference, so clearing it in Dispose empties the caller's list instance too.
        /// </summary>
        public List<ListContainer> AssignGridSource
        {
            get { return _AssignGridSource; }
            set
            {
                // The value is stored before the check, so a null or empty list still replaces the
                // previous one but builds nothing. Tabs from an earlier assignment are never
                // removed here, so a second non-empty assignment appends another set of tabs after
                // the first.
                _AssignGridSource = value;
                if (this._AssignGridSource != null && this._AssignGridSource.Count > 0)
                {
                    // The flag is raised for the whole build and lowered again once all tabs have
                    // been added.
                    IsLoading = true;
                    // This is a static DevExpress setting, so it affects every grid in the
                    // process, not only these. It is set before any grid below is created.
                    DataControlBase.AllowInfiniteGridSize = true;
                    // 0
                    List<tblNetstock> currtblNetstock = DeCompressor.Execute<List<tblNetstock>>(this._AssignGridSource[0].ListItem, "");

                    // The list must hold at least 14 entries, indices 0 to 13, because each slot
                    // is read by index and a shorter list throws ArgumentOutOfRangeException. A
                    // slot that decompresses to null or to an empty list is skipped and gets no
                    // tab.
                    if (currtblNetstock != null && currtblNetstock.Count > 0)
                        this.GridColumnGenerate(RiskMonitorZoom.Outstanding_Sales, currtblNetstock);

                    // 2
                    List<tblOssettle> currtblOssettle = DeCompressor.Execute<List<tblOssettle>>(this._AssignGridSource[2].ListItem, "");

                    // Slot 2 is read before slot 1 and goes to Outstanding_Settlement, while slot
                    // 1 goes to Beneficiary_Stocks. For these two slots the enum value is
                    // therefore not the slot index. Tab order follows these calls: O/S Sales, O/S
                    // Settle, Ben.Stocks, then Ledger Dtls and so on.
                    if (currtblOssettle != null && currtblOssettle.Count > 0)
                        this.GridColumnGenerate(RiskMonitorZoom.Outstanding_Settlement, currtblOssettle);
                    // 1
                    List<tblNetstock> currtblNetstock1 = DeCompressor.Execute<List<tblNetstock>>(this._AssignGridSource[1].ListItem, "");

                    // Slot 1 uses tblNetstock, the same row type as slot 0, but it is shown with
                    // the 33-column Beneficiary Stocks layout instead of the 10-column Outstanding
                    // Sales one.
                    if (currtblNetstock1 != null && currtblNetstock1.Count > 0)
                        this.GridColumnGenerate(RiskMonitorZoom.Beneficiary_Stocks, currtblNetstock1);
                    // 3
                    List<tblfinance> currtblfinance = DeCompressor.Execute<List<tblfinance>>(this._AssignGridSource[3].ListItem, "");

                    if (currtblfinance != null && currtblfinance.Count > 0)
                        this.GridColumnGenerate(RiskMonitorZoom.Ledger_Details, currtblfinance);
                    // 4
                    List<tblMarfinance> currtblMarfinance = DeCompressor.Execute<List<tblMarfinance>>(this._AssignGridSource[4].ListItem, "");

                    if (currtblMarfinance != null && currtblMarfinance.Count > 0)
                        this.GridColumnGenerate(RiskMonitorZoom.Cash_Margin_Details, currtblMarfinance);
                    //5
                    List<tblMfnotional> currtblMfnotional = DeCompressor.Execute<List<tblMfnotional>>(this._AssignGridSource[5].ListItem, "");

                    if (currtblMfnotional != null && currtblMfnotional.Count > 0)
                        this.GridColumnGenerate(RiskMonitorZoom.MF_Notional, currtblMfnotional);
                    //6
                    List<tblFoposition> currtblFoposition = DeCompressor.Execute<List<tblFoposition>>(this._AssignGridSource[6].ListItem, "");

                    if (currtblFoposition != null && currtblFoposition.Count > 0)
                        this.GridColumnGenerate(RiskMonitorZoom.FO_Exposure, currtblFoposition);
                    //7
                    List<tblExspantotal> currtblExspantotal = DeCompressor.Execute<List<tblExspantotal>>(this._AssignGridSource[7].ListItem, "");

                    if (currtblExspantotal != null && currtblExspantotal.Count > 0)
                        this.GridColumnGenerate(RiskMonitorZoom.Client_Span_Margin, currtblExspantotal);
                    //8
                    List<tblSpanbreakup> currtblSpanbreakup = DeCompressor.Execute<List<tblSpanbreakup>>(this._AssignGridSource[8].ListItem, "");

                    if (currtblSpanbreakup != null && currtblSpanbreakup.Count > 0)
                        this.GridColumnGenerate(RiskMonitorZoom.Client_Span_Breakup, currtblSpanbreakup);
                    // 9
                    List<tblCollateral> currtblCollateral = DeCompressor.Execute<List<tblCollateral>>(this._AssignGridSource[9].ListItem, "");

                    // Slots 9 and 10 both hold collateral. Cash-equivalent rows and demat-share
                    // rows go to separate tabs with different layouts.
                    if (currtblCollateral != null && currtblCollateral.Count > 0)
                        this.GridColumnGenerate(RiskMonitorZoom.Collateral_Cash_Equivalents, currtblCollateral);
                    // 10
                    List<tblScripcollateral> currtblScripcollateral = DeCompressor.Execute<List<tblScripcollateral>>(this._AssignGridSource[10].ListItem, "");

                    if (currtblScripcollateral != null && currtblScripcollateral.Count > 0)
                        this.GridColumnGenerate(RiskMonitorZoom.Collateral_Demat_Shares, currtblScripcollateral);
                    // 11
                    List<tblComneg> currtblComneg = DeCompressor.Execute<List<tblComneg>>(this._AssignGridSource[11].ListItem, "");

                    if (currtblComneg != null && currtblComneg.Count > 0)
                        this.GridColumnGenerate(RiskMonitorZoom.Hair_Cut, currtblComneg);
                    // 12
                    List<loCqaccept> currloCqaccept = DeCompressor.Execute<List<loCqaccept>>(this._AssignGridSource[12].ListItem, "");

                    if (currloCqaccept != null && currloCqaccept.Count > 0)
                        this.GridColumnGenerate(RiskMonitorZoom.Cheque_Accept, currloCqaccept);
                    // 13
                    List<loInterest> currloInterest = DeCompressor.Execute<List<loInterest>>(this._AssignGridSource[13].ListItem, "");

                    // This is the last slot. If every slot was empty, no tab was added at all.
                    if (currloInterest != null && currloInterest.Count > 0)
                        this.GridColumnGenerate(RiskMonitorZoom.Interest, currloInterest);
                    // This selects whichever tab was added first. That is O/S Sales only when slot
                    // 0 had rows.
                    tabControl1.SelectedIndex = 0;

                    // Collapse the top
                    layouttop.IsCollapsed = true;
                    IsLoading = false;
                }
            }

        }
        #endregion

        #region Constructor
        /// <summary>
        /// InitializeComponent must run first, because the setter and Dispose use the named XAML
        /// elements it creates: tabControl1, layouttop, layout1, and the text boxes and labels.
        /// </summary>
        public RelMarZoom()
        {
            InitializeComponent();
        }
        #endregion

        /// <summary>
        /// Lazy depth-first walk of the visual tree below d that yields each descendant of type T
        /// in child order. A matching child is returned and its own subtree is not searched, so a T
        /// nested inside another T is never yielded. A null d yields nothing. Because evaluation is
        /// deferred, the tree is read only while the caller enumerates.
        /// </summary>
        public System.Collections.Generic.IEnumerable<T> GetChildren<T>(DependencyObject d) where T : DependencyObject
        {
            if (d != null)
            {
                int childrenCount = System.Windows.Media.VisualTreeHelper.GetChildrenCount(d);
                for (int i = 0; i < childrenCount; i++)
                {
                    System.Windows.DependencyObject obj = System.Windows.Media.VisualTreeHelper.GetChild(d, i);
                    if (obj is T)
                    {
                        yield return (T)obj;
                    }
                    else
                    {
                        // Non-matching elements are searched recursively. For example, a tab item
                        // inside a panel inside layout1 is still found, at any depth.
                        foreach (T childItem in GetChildren<T>(obj))
                        {
                            yield return childItem;
                        }
                    }
                }
            }
        }


        #region Enum

        /// <summary>
        /// Risk Monitoring Zoom
        /// </summary>
        enum RiskMonitorZoom
        {
            /// <summary>
            /// These values only select a layout inside GridColumnGenerate. The setter pairs slots
            /// with values explicitly, and it pairs slots 1 and 2 with Beneficiary_Stocks and
            /// Outstanding_Settlement, the reverse of the numbers here.
            /// </summary>
            Outstanding_Sales = 0,      //0
            Outstanding_Settlement,     //1
            Beneficiary_Stocks,         //2
            Ledger_Details,             //3
            Cash_Margin_Details,        //4
            MF_Notional,                //5
            FO_Exposure,                //6
            Client_Span_Margin,         //7
            Client_Span_Breakup,        //8
            Collateral_Cash_Equivalents,//9
            Collateral_Demat_Shares,    //10
            Hair_Cut,                   //11
            Cheque_Accept,              //12
            Interest                    //13
        }
        #endregion
        #region Generate Grid

        /// <summary>
        /// Picks the column layout for Option, builds a GridControl bound to GridSource, has
        /// SearchBox.Generate create its columns and adds it to tabControl1 as a new tab. Each
        /// layout string is pipe-separated with one entry per column. Entries at the same position
        /// across headers, IDs, widths, alignments, visibilities and lock flags describe one
        /// column. Adding a column therefore means adding an entry at the same place in every
        /// string.
        /// </summary>
        void GridColumnGenerate(RiskMonitorZoom Option, object GridSource)
        {
            // Every layout string starts empty and only the cases below fill it. An empty header
            // list, ID list or tab header means no tab is built.
            string strStockImbalanceColumnsHeaders = string.Empty;

            string strColumnIds = string.Empty;

            string strColumnWidths = string.Empty;

            string strColumnAlignments = string.Empty;

            string strColumnFormats = string.Empty;

            string strColumnsVisibilities = string.Empty;

            string strlockSortColumn = string.Empty;

            string strcontrolTitle = string.Empty;

            // Becomes the tab header text, and the guard below requires it to be non-blank.
            string ddGridControl = string.Empty;

            // No case assigns strGridName, so it stays empty and becomes the grid's Name as an
            // empty string.
            string strGridName = string.Empty;

            switch (Option)
            {
                // Ten columns. As a worked example, position 9 has ID NOSSALES with header O/S
                // Sales, width 100, alignment N2, visibility Y and lock flag Y, the only Y in this
                // lock list.
                case RiskMonitorZoom.Outstanding_Sales:
                    {
                        strStockImbalanceColumnsHeaders = "Client Code|Scrip Code|Security Name|Approved|IL Liquid|Mutual Scrip|Stk. Qty|Market Rate|O/S Sales|Val Factor";
                        strColumnIds = "CCLIENTCODE|CSCRIPCODE|CSCRIPNAME|NAPPROVED|NILLIQUID|NMUTUALSCRIP|NNETSTOCKS|NMARKETRATE|NOSSALES|NVALFACTOR";
                        strColumnWidths = "90|100|250|100|100|100|100|90|100|100";
                        strColumnAlignments = "C|C|C|C|C|C|N0|N2|N2|N4";
                        strColumnsVisibilities = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                        strlockSortColumn = "N|N|N|N|N|N|N|N|Y|N";
                        ddGridControl = "_O/S Sales";
                        strcontrolTitle = "Outstanding Sales";
                    }
                    break;
                // Seven columns. These rows come from slot 2 of the source list, not slot 1.
                case RiskMonitorZoom.Outstanding_Settlement:
                    {
                        strStockImbalanceColumnsHeaders = "Exchange|Booktype|Settlement|Scrip Code|Security Name|Quantity|Amount";
                        strColumnIds = "CEXCHCODE|CBOOKTYPE|NSETTLEMENT|CSCRIPCODE|CSCRIPNAME|NQUANTITY|NFINAMT";
                        strColumnWidths = "90|100|100|100|250|100|100";
                        strColumnAlignments = "C|C|C|C|C|C|N2";
                        strColumnsVisibilities = "Y|Y|Y|Y|Y|Y|Y";
                        strlockSortColumn = "N|N|N|N|N|N|N";
                        ddGridControl = "O/_S Settle";
                        strcontrolTitle = "Outstanding Settlement";
                    }
                    break;
                // The widest layout, with 33 entries in every string, some split across
                // concatenated literals. A miscount in any one string shifts every later column of
                // that string against the IDs.
                case RiskMonitorZoom.Beneficiary_Stocks:
                    {
                        strStockImbalanceColumnsHeaders = "Client Code|Scrip Code|Security Name|Approved|IL Liquid|Mutual Scrip|Stk. Qty|Stk.B.H:C-Value|" +
              "Stk.Value|Stk. Qty as per Limit|Stk.B.H:C-Value as per Limit|Stk.Value as per Limit|POA Qty|Free POA Qty|POA B.H:C-Value|Free POA B.H:C-Value|Free POA B.H:C-Value(Rel)|" +
              "POA Value|Free POA Value|Free POA Value(Rel)|POA Qty as per Limit|POA B.H:C-Value as per Limit|POA Value as per Limit|Margin Qty|Margin Qty. as per Limit|Market Rate|Coll Value|" +
              "Coll B.H:C-Value|Coll Value as per Limit|Coll B.H:C-Value as per Limit|O/S Settlement|O/S Sales|Val Factor";
                        strColumnIds = "CCLIENTCODE|CSCRIPCODE|CSCRIPNAME|NAPPROVED|NILLIQUID|NMUTUALSCRIP|NBENBSTOCKS|NBENBVALUE|" +
                                        "NBENVALUE|NBENBRELSTOCKS|NBENBRELVALUE|NBENRELVALUE|NPOAQTY|NFREEPOAQTY|NPOABVALUE|NFREEPOABVALUE|NFREEPOABRELVALUE|" +
                                        "NPOAVALUE|NFREEPOAVALUE|NFREEPOARELVALUE|NPOARELQTY|NPOABRELVALUE|NPOARELVALUE|NMARGINQTY|NMARGINRELQTY|NMARKETRATE|NCOLLVALUE|" +
                                        "NCOLLBVALUE|NCOLLRELVALUE|NCOLLBRELVALUE|NOSSETTLEMENT|NOSSALES|NVALFACTOR";
                        strColumnWidths = "90|100|250|90|90|90|100|100|100|100|100|100|100|100|105|105|100|100|100|100|100|105|100|100|100|90|100|105|100|105|100|100|100";
                        strColumnAlignments = "C|C|C|C|C|C|C|N2|N2|C|N2|N2|C|N2|N2|N2|N2|C|N2|N2|C|N2|N2|C|C|N2|N2|N2|N2|N2|N0|N0|N4";
                        strColumnsVisibilities = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                        strlockSortColumn = "N|N|N|N|N|N|N|Y|Y|N|Y|Y|N|N|Y|Y|Y|Y|Y|Y|N|Y|Y|N|N|N|Y|Y|Y|Y|N|N|N";
                        ddGridControl = "_Ben.Stocks";
                        strcontrolTitle = "Beneficiary Stocks";
                    }
                    break;
                // The lock flags mark every amount column except Fin Amount, NFINAMT, which gets
                // N.
                case RiskMonitorZoom.Ledger_Details:
                    {
                        strStockImbalanceColumnsHeaders = "Client Code|Un Rel Amount|Fin Amount|FO Amount|Till Un-Rel Amount|Till Fin Amount|Till FO Amount";
                        strColumnIds = "CCLIENTCODE|NUNRELAMT|NFINAMT|NFOAMT|NTILLUNRELAMT|NTILLFINAMT|NTILLFOAMT";
                        strColumnWidths = "90|100|90|100|120|100|100";
                        strColumnAlignments = "C|N2|N2|N2|N2|N2|N2";
                        strColumnsVisibilities = "Y|Y|Y|Y|Y|Y|Y";
                        strlockSortColumn = "N|Y|N|Y|Y|Y|Y";
                        ddGridControl = "_Ledger Dtls.";
                        strcontrolTitle = "Ledger Details";
                    }
                    break;
                case RiskMonitorZoom.Cash_Margin_Details:
                    {
                        strStockImbalanceColumnsHeaders = "Client Code|Un Rel Amount|Margin Balance|Till Mar Balance";
                        strColumnIds = "CCLIENTCODE|NUNRELAMT|NMARGINBALANCE|NTILLMARBAL";
                        strColumnWidths = "90|100|110|100";
                        strColumnAlignments = "C|N2|N2|N2";
                        strColumnsVisibilities = "Y|Y|Y|Y";
                        strlockSortColumn = "N|Y|Y|Y";
                        ddGridControl = "_Cash Mar.Dtls.";
                        strcontrolTitle = "Cash Margin Details";
                    }
                    break;
                case RiskMonitorZoom.MF_Notional:
                    {
                        strStockImbalanceColumnsHeaders = "Client Code|Exchange|Group Name|Booktype|Settlement|MF Notional";
                        strColumnIds = "CCLIENTCODE|CEXCHCODE|CGROUPNAME|CBOOKTYPECODE|NSETTLEMENT|NMFNOTIONAL";
                        strColumnWidths = "90|90|90|90|90|100";
                        strColumnAlignments = "C|C|C|C|C|N2";
                        strColumnsVisibilities = "Y|Y|Y|Y|Y|Y";
                        strlockSortColumn = "N|N|N|N|N|Y";
                        ddGridControl = "_MF Notional";
                        strcontrolTitle = "MF Notional";
                    }
                    break;
                // The D alignment at position 4 lines up with DDTOFTRAN. The Settlement header at
                // position 3 is bound to NVALLAN.
                case RiskMonitorZoom.FO_Exposure:
                    {
                        strStockImbalanceColumnsHeaders = "Client Code|Exchange|Settlement|Transaction Dt.|Scrip Code|Strike Price|Option Type|Scrip Name|Gross Qty|Net Qty|Net Value|Market Rate|Gross Exposure|Profit Loss";
                        strColumnIds = "CCLIENTCODE|CEXCHCODE|NVALLAN|DDTOFTRAN|CSCRIPCODE|NSTRIKEPRICE|COPTIONTYPE|CSCRIPNAME|NGROSSQTY|NNETQTY|NNETVALUE|NMARKETRATE|NGRSEXPOSURE|NPROLOSS";
                        strColumnWidths = "90|90|90|90|100|100|90|250|90|100|100|100|100|100";
                        strColumnAlignments = "C|C|C|D|C|N2|C|C|N2|N2|N2|N2|N2|N2";
                        strColumnsVisibilities = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                        strlockSortColumn = "N|N|N|N|N|N|N|N|Y|Y|Y|N|Y|Y";
                        ddGridControl = "_FO Expo.";
                        strcontrolTitle = "FO Exposure";
                    }
                    break;
                case RiskMonitorZoom.Client_Span_Margin:
                    {
                        strStockImbalanceColumnsHeaders = "Client Code|Exchange|Span Margin|MVM Margin|Curr Margin";
                        strColumnIds = "CCLIENTCODE|CEXCHCODE|NSPANMARGIN|NMVMMARGIN|NCURRMARGIN";
                        strColumnWidths = "90|90|90|100|100";
                        strColumnAlignments = "C|C|N2|N2|N2";
                        strColumnsVisibilities = "Y|Y|Y|Y|Y";
                        strlockSortColumn = "N|N|Y|Y|Y";
                        ddGridControl = "C_l.Sp.Margin";
                        strcontrolTitle = "Client Span Margin";
                    }
                    break;
                case RiskMonitorZoom.Client_Span_Breakup:
                    {
                        strStockImbalanceColumnsHeaders = "Client Code|Exchange|Scrip Code|Scrip Name|Span Margin|MVM Margin|Curr Margin";
                        strColumnIds = "CCLIENTCODE|CEXCHCODE|CSCRIPCODE|CSCRIPNAME|NSPANMARGIN|NMVMMARGIN|NCURRMARGIN";
                        strColumnWidths = "90|70|100|250|90|100|100";
                        strColumnAlignments = "C|C|C|C|N2|N2|N2";
                        strColumnsVisibilities = "Y|Y|Y|Y|Y|Y|Y";
                        strlockSortColumn = "N|N|N|N|Y|Y|Y";
                        ddGridControl = "Cl.S_p.Breakup";
                        strcontrolTitle = "Client Span Breakup";
                    }
                    break;
                // The two date IDs, RECDATE and EXPIRYDATE, take the D alignment at positions 2
                // and 8.
                case RiskMonitorZoom.Collateral_Cash_Equivalents:
                    {
                        strStockImbalanceColumnsHeaders = "Client Code|Rec. Date|Instrument Type|Inst. Number|Collateral Before|Collateral Remarks|Collateral|Expiry Date";
                        strColumnIds = "CCLIENTCODE|RECDATE|INSTRUMENTTYPE|INSTNUMBER|NCOLLATERALBEFORE|COLLATERALREMARKS|NCOLLATERAL|EXPIRYDATE";
                        strColumnWidths = "90|90|90|90|90|90|100|90";
                        strColumnAlignments = "C|D|C|C|N2|C|N2|D";
                        strColumnsVisibilities = "Y|Y|Y|Y|Y|Y|Y|Y";
                        strlockSortColumn = "N|N|N|N|Y|N|Y|N";
                        ddGridControl = "Coll.:Cash E_qu.";
                        strcontrolTitle = "Collateral : Cash Equivalents";
                    }
                    break;
                // strcontrolTitle is empty here, so the grid and its view get an empty tooltip.
                // The tab is still built, because the guard checks only headers, IDs and
                // ddGridControl.
                case RiskMonitorZoom.Collateral_Demat_Shares:
                    {
                        strStockImbalanceColumnsHeaders = "Client Code|Scrip Code|Scrip Name|Quantity|Market Rate|Hair Cut|Collateral Before|Collateral";
                        strColumnIds = "CCLIENTCODE|CSCRIPCODE|CSCRIPNAME|NQUANTITY|NMARKETRATE|NHAIRCUT|NCOLLATERALBEFORE|NCOLLATERAL";
                        strColumnWidths = "90|100|250|90|90|100|100|100";
                        strColumnAlignments = "C|C|C|N0|N2|N2|N2|N2";
                        strColumnsVisibilities = "Y|Y|Y|Y|Y|Y|Y|Y";
                        strlockSortColumn = "N|N|N|N|N|Y|Y|Y";
                        ddGridControl = "Collateral : Demat Shares";
                        strcontrolTitle = "";
                    }
                    break;
                // The smallest layout, with two columns: the client code and one amount with a
                // lock flag of Y.
                case RiskMonitorZoom.Hair_Cut:
                    {
                        strStockImbalanceColumnsHeaders = "Client Code|Net Margin B H-Cut";
                        strColumnIds = "CCLIENTCODE|NNETMARGINBHCUT";
                        strColumnWidths = "90|90";
                        strColumnAlignments = "C|N2";
                        strColumnsVisibilities = "Y|Y";
                        strlockSortColumn = "N|Y";
                        ddGridControl = "Ha_ir Cut";
                        strcontrolTitle = "Hair Cut";
                    }
                    break;
                case RiskMonitorZoom.Cheque_Accept:
                    {
                        strStockImbalanceColumnsHeaders = "Client Code|Voucher|Cheque|Amount|Running Amount";
                        strColumnIds = "CCLIENTCODE|CVOUCHER|CCHEQUE|NAMOUNT|NRUNAMT";
                        strColumnWidths = "90|90|90|90|100";
                        strColumnAlignments = "C|C|C|N2|N2";
                        strColumnsVisibilities = "Y|Y|Y|Y|Y";
                        strlockSortColumn = "N|N|N|Y|N";
                        ddGridControl = "C_heque Accept";
                        strcontrolTitle = "Cheque Accept";
                    }
                    break;
                // Seven columns. Only Trans. Date takes D; # of Days uses N2 like the amounts.
                case RiskMonitorZoom.Interest:
                    {
                        strStockImbalanceColumnsHeaders = "Client Code|Trans. Date|Ledger Balance|# of Days|Dr. Interest|Cr. Interest|Interest";
                        strColumnIds = "CCLIENTCODE|DTRANDATE|NLEDBALANCE|NNOOFDAYS|NDEBITINTEREST|NCREDITINTEREST|NINTEREST";
                        strColumnWidths = "90|90|110|90|90|90|90";
                        strColumnAlignments = "C|D|N2|N2|N2|N2|N2";
                        strColumnsVisibilities = "Y|Y|Y|Y|Y|Y|Y";
                        strlockSortColumn = "N|N|Y|N|Y|Y|Y";
                        ddGridControl = "In_terest";
                        strcontrolTitle = "Interest";
                    }
                    break;
                // The setter never reaches this case, because it passes only listed values. The
                // blanks here make the guard below skip building a tab.
                default:
                    {
                        strStockImbalanceColumnsHeaders = "";
                        strColumnIds = "";
                        strColumnWidths = "";
                        strColumnAlignments = "";
                        strColumnsVisibilities = "";
                        strlockSortColumn = "";
                        ddGridControl = "";
                        strcontrolTitle = "";
                        strGridName = "";
                    }
                    break;
            }
            // A blank header list, ID list or tab header skips the grid entirely. This is how the
            // default case ends up with no tab.
            if (!string.IsNullOrWhiteSpace(strStockImbalanceColumnsHeaders) &&
                strStockImbalanceColumnsHeaders.Split('|').Length > 0 &&
                !string.IsNullOrWhiteSpace(strColumnIds) &&
                strColumnIds.Split('|').Length > 0 && !string.IsNullOrWhiteSpace(ddGridControl))
            {
                // A fresh SearchBox is created for each grid and is used only for the Generate
                // call below.
                SearchBox objSearchbox = new SearchBox();
                // The grid is bound to the row list before any columns exist. Its columns come
                // from Generate, matched to the rows through the IDs.
                GridControl ggGridControl = new GridControl { MinHeight = 180, ToolTip = strcontrolTitle, Name = strGridName, ItemsSource = GridSource };
                // Row navigation, the auto-filter row and the total summary row are on, and the
                // group panel is off. A Height of NaN is WPF's automatic size, so the view sizes
                // to its content instead of a fixed height.
                TableView tblSourceGrid = new TableView
                {
                    NavigationStyle = GridViewNavigationStyle.Row,
                    ShowGroupedColumns = false,
                    AllowBestFit = true,
                    ShowAutoFilterRow = true,
                    ShowTotalSummary = true,
                    GroupSummaryDisplayMode = GroupSummaryDisplayMode.AlignByColumns,
                    ShowGroupPanel = false,
                    RowMinHeight = 29,
                    Height = double.NaN,
                    IndicatorWidth = 27,
                    ToolTip = strcontrolTitle,
                    HeaderPanelMinHeight = 40
                };

                ggGridControl.View = tblSourceGrid;
                bool isLock = false;
                // The layout strings are passed in the order headers, IDs, visibilities, widths,
                // alignments, lock flags. Visibilities come before widths here, unlike the order
                // they are set above. The grid and isLock false follow.
                objSearchbox.Generate(strStockImbalanceColumnsHeaders, strColumnIds, strColumnsVisibilities,
                    strColumnWidths, strColumnAlignments, strlockSortColumn, ggGridControl, "", isLock, "", "");

                // The tab takes ddGridControl as its header and the grid as its content. Dispose
                // later finds these tabs and detaches their grids.
                var clItem = new DXTabItem { Header = ddGridControl, Content = ggGridControl };
                tabControl1.Items.Add(clItem);

                strGridName = null;
                strcontrolTitle = null;
                ddGridControl = null;
                strlockSortColumn = null;
                strColumnsVisibilities = null;
                strColumnAlignments = null;
                strColumnWidths = null;
                strColumnIds = null;
                strStockImbalanceColumnsHeaders = null;
                objSearchbox = null;
            }
        }

        #endregion

        /// <summary>
        /// Returns a fixed title, whatever data has been loaded.
        /// </summary>
        public string GetTitle()
        {
            return "Margin Funding Zoom";
        }
        /// <summary>
        /// Returns the financial position text box. After Dispose that field is null, so this
        /// returns null.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return ntxtFinancialPosition;
            }
        }

        /// <summary>
        /// Releases UI references and data in a fixed order. It clears and nulls the five text
        /// boxes and five labels, drops the source list, then detaches every grid tab. Call it at
        /// most once: the fields are nulled here and dereferenced at the top without checks, so a
        /// second call throws NullReferenceException.
        /// </summary>
        public void Dispose()
        {
            ntxtFinancialPosition.Text = null;
            ntxtFinancialPosition.Mask = null;
            ntxtFinancialPosition = null;

            ntxtOsSales.Text = null;
            ntxtOsSales.Mask = null;
            ntxtOsSales = null;

            ntxtOsSettlement.Text = null;
            ntxtOsSettlement.Mask = null;
            ntxtOsSettlement = null;

            ntxtTaxes.Text = null;
            ntxtTaxes.Mask = null;
            ntxtTaxes = null;

            ntxtNetFinancialDr.Text = null;
            ntxtNetFinancialDr.Mask = null;
            ntxtNetFinancialDr = null;

            lblFinancialPosition.Label = null;
            lblFinancialPosition = null;

            lblOsSales.Label = null;
            lblOsSales = null;

            lblOsSettlement.Label = null;
            lblOsSettlement = null;

            lblTaxes.Label = null;
            lblTaxes = null;

            lblNetFinancialDr.Label = null;
            lblNetFinancialDr = null;

            // Clears the list object itself, which is the same instance the caller assigned.
            if (_AssignGridSource != null)
                _AssignGridSource.Clear();

            _AssignGridSource = null;

            // The field was nulled just above, so the getter returns null and this Clear is
            // skipped. Assigning null then runs the setter, whose null check stops it from
            // building anything.
            if (AssignGridSource != null)
                AssignGridSource.Clear();

            AssignGridSource = null;

            // The results are copied into a new list first. GetChildren is lazy, and removing tabs
            // during the walk would change the tree it is still reading. Only DXTabItems reachable
            // in layout1's visual tree are visited here; the Items.Clear below removes any tab
            // left over.
            foreach (var item in new List<DXTabItem>(GetChildren<DXTabItem>(layout1)))
            {
                if (item != null && item.Content != null)
                {
                    GridControl grd = item.Content as GridControl;
                    if (grd != null)
                    {
                        // Drops the data context, summaries, row source and columns, so the grid
                        // no longer refers to the decompressed row lists.
                        grd.DataContext = null;
                        grd.TotalSummary.Clear();
                        grd.GroupSummary.Clear();
                        grd.ItemsSource = null;
                        grd.Columns.Clear();
                    }
                    grd.View = null;
                    grd = null;
                }

                item.Content = null;
                item.Header = null;

                tabControl1.Items.Remove(item);
            }

            // Clears any remaining tabs, then nulls tabControl1 and empties layout1. After this
            // the control cannot be loaded again.
            tabControl1.Items.Clear();
            tabControl1 = null;
            layout1.Children.Clear();
        }
    }
}
