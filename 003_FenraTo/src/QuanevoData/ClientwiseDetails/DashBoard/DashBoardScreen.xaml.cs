/*
 * Shows one depository or margin view for a single client in one or two DevExpress grids. The form
 * kind given to the constructor picks two things: the column layouts built on Loaded, which are
 * pipe-delimited specs handed to SearchBox.Generate, and the service request GetMethodData starts.
 * GetMethodData needs ClientCode and the matching parameter object set first. It clears the grids,
 * attaches a completion handler and starts an asynchronous call. The handlers clear IsLoading and
 * bind results, mostly through SetGridSource, and the static UpdateTabIndicator callback is told
 * Loading when a fetch starts and Idel when results come back. Dispose detaches the proxy
 * handlers, aborts the service clients and releases the grids and layout containers.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows;
using AppControls;
using DevExpress.Xpf.Grid;
using TalteTra;
using FenraTo.LDErrorWriter;
using Model;

namespace FenraTo.QuanevoData.ClientwiseDetails.DashBoard
{
    public partial class DashBoardScreen : BaseControl, IBaseControl
    {
        #region << Data Member >>

        /// <summary>
        /// Cast from Application.Current when the control is constructed, so it throws if the
        /// running application object is not App.
        /// </summary>
        private readonly App app = (App)Application.Current;

        /// <summary>
        /// Created on the first GetMethodData call with a client code and reused for later fetches.
        /// Completion handlers are attached per request and detached again by each handler or by
        /// Dispose.
        /// </summary>
        private QueryDataProxy.QuanevoDataServiceClient _QuanevoProxy = null;

        /// <summary>
        /// Replaced by a new report client on every MarginPosition fetch; its completion handler is
        /// attached to that fresh instance.
        /// </summary>
        private ReportDataProxy.MyServiceClient lowebsrv = null;

        /// <summary>
        /// A new addon client is created on every GetMethodData call that has a client code; only
        /// the MarginPosition branch uses it, to log the refresh.
        /// </summary>
        private AddonProxy.AddonServiceClient mOptionHistory = null;

        /// <summary>
        /// Set once in the constructor. It decides the column layouts, the service call, the user
        /// state sent with it and how SetGridSource binds the result.
        /// </summary>
        private DashBoardForms _OptionType;
        /// <summary>
        /// Written only by GetTitle for the two holdings forms; otherwise it keeps its empty
        /// initial value.
        /// </summary>
        private String _Title = String.Empty;

        /// <summary>
        /// Created on the first column generation and then reused for every grid this screen lays
        /// out.
        /// </summary>
        private SearchBox _GridGenerator = null;

        #endregion

        #region << Public data Member >>

        /// <summary>
        /// Static, so it is shared by every DashBoardScreen; each screen calls it with its own form
        /// kind, and a null callback is skipped.
        /// </summary>
        public static Action<DashBoardForms, PageStatus> UpdateTabIndicator;

        public DashBoardForms _CurrentOptionType
        {
            get { return this._OptionType; }
            set { this._OptionType = value; }
        }

        /// <summary>
        /// Supplies dates, boid, financial year, firm number and DP number to every depository
        /// request. GetMethodData reads it without a null check, so it must be set before fetching.
        /// ClearDataContext replaces it with an empty object and Dispose sets it to null.
        /// </summary>
        public modDashBoardDPParam _DPParam
        {
            get;
            set;
        }

        /// <summary>
        /// Supplies the transaction date and selection for the MarginPosition requests; it is read
        /// without a null check.
        /// </summary>
        public moddashBoardmarginparam _Marginparam
        {
            get;
            set;
        }

        private string _ClientCode;
        /// <summary>
        /// GetMethodData does nothing while this is null, empty or whitespace; the margin requests
        /// and their log entries use it directly.
        /// </summary>
        public string ClientCode
        {
            get { return this._ClientCode; }
            set { this._ClientCode = value; }
        }

        private string _ClientName;

        public string ClientName
        {
            get { return this._ClientName; }
            set { this._ClientName = value; }
        }
        #endregion << data Member  >>

        public DashBoardScreen(DashBoardForms vOptionType)
        {
            //If Optiontype- NSDL ledger - then this will be used as tab item.
            if (vOptionType == DashBoardForms.DashBoard_DPLedger_NSDL)
            {
                this.ActAsTabControl = true;
                this.TabHeader = "NSDL Ledger";
            }

            InitializeComponent();

            // The column layout is not built here; it waits for the Loaded handler.
            _CurrentOptionType = vOptionType;                        
            
            this.Loaded += new RoutedEventHandler(DashBoardScreen_Loaded);
        }
                
        private void DashBoardScreen_Loaded(object sender, RoutedEventArgs e)
        {
            // Detaches itself first, because WPF can raise Loaded again when the control re-enters
            // the visual tree; without this the columns would be generated a second time.
            this.Loaded -= new RoutedEventHandler(DashBoardScreen_Loaded);
            // Only the NSDL transaction form links the two grids. Selection changes on the top
            // grid trigger a lookup of the bottom grid's current row.
            if (_CurrentOptionType == DashBoardForms.DashBoard_NSDL_Transaction) grdDashBoard.SelectionChanged += new GridSelectionChangedEventHandler(grdDashBoard_SelectionChanged);

            // MarginPosition passes the same form kind for both grids; GridColumnGenerator tells
            // them apart by control name. The bottom grid gets an auto-filter row, and this is the
            // only branch that changes the bottom group's visibility.
            if (_CurrentOptionType == DashBoardForms.MarginPosition)
            {
                this.GridColumnGenerator(_CurrentOptionType, grdDashBoard);
                this.GridColumnGenerator(_CurrentOptionType, grdDashBoardBottom);
                this.vwDashBoardBottom.ShowAutoFilterRow = true;
                lytGrpGridBottom.Visibility = Visibility.Visible;
            }
            else if (_CurrentOptionType == DashBoardForms.DashBoard_CDSL_Transaction)
            {
                // The transaction forms pair a transaction layout on the top grid with the
                // matching holdings layout on the bottom grid.
                this.GridColumnGenerator(_CurrentOptionType, grdDashBoard);
                this.GridColumnGenerator(DashBoardForms.DashBoard_CDSL, grdDashBoardBottom);
            }
            else if (_CurrentOptionType == DashBoardForms.DashBoard_NSDL_Transaction)
            {
                this.GridColumnGenerator(_CurrentOptionType, grdDashBoard);
                this.GridColumnGenerator(DashBoardForms.DashBoard_NSDL, grdDashBoardBottom);
            }
            else
                this.GridColumnGenerator(_CurrentOptionType, grdDashBoard);
        }

        /// <summary>
        /// Does nothing unless the bottom grid has a selected modGridDataSource row and the top
        /// grid is bound to a non-empty List of modGridDataSource. A different source type fails
        /// the cast and leaves the selection unchanged.
        /// </summary>
        private void grdDashBoard_SelectionChanged(object sender, GridSelectionChangedEventArgs e)
        {
            if (_CurrentOptionType == DashBoardForms.DashBoard_NSDL_Transaction)
            {
                if (grdDashBoardBottom != null)
                {
                    modGridDataSource CurrentRow = grdDashBoardBottom.SelectedItem as modGridDataSource;
                    var vDataSource = grdDashBoard.ItemsSource as List<modGridDataSource>;
                    if (CurrentRow != null && vDataSource != null && vDataSource.Count > 0)
                    {
                        // Selects the first top row whose CSTRING_0, converted and trimmed, equals
                        // the bottom row's trimmed CSTRING_28. FirstOrDefault leaves the selection
                        // null when no row matches.
                        if (_CurrentOptionType == DashBoardForms.DashBoard_NSDL_Transaction)
                            grdDashBoard.SelectedItem = vDataSource.Where(x => Convert.ToString(x.CSTRING_0).Trim() == CurrentRow.CSTRING_28.Trim()).FirstOrDefault();
                        else
                            grdDashBoard.SelectedItem = vDataSource.Where(x => Convert.ToString(x.CSTRING_25).Trim() == CurrentRow.CSTRING_25.Trim()).FirstOrDefault();

                        // After a match, the first selected row handle is focused only when it is
                        // greater than zero. Handle 0 and DevExpress group rows, which have
                        // negative handles, leave the focus where it was.
                        if (grdDashBoard.SelectedItem != null)
                        {
                            var vRowHandle = grdDashBoard.GetSelectedRowHandles()[0];
                            if (vRowHandle > 0) vwDashBoard.FocusedRowHandle = vRowHandle;
                        }
                    }
                }
            }
        }
        
        /// <summary>
        /// Builds the columns of one grid from six parallel pipe-delimited strings: captions, bound
        /// field names (Menudes), widths, type codes, summary flags and visibility flags. Entry i
        /// of each string describes column i, so a column added or removed must change the same
        /// position in all six. In the NSDL holdings layout, entry 4 is "Quantity", bound to
        /// NDOUBLE_0, width 120, type N2, summed and visible. A form kind with no case leaves the
        /// strings empty, and no columns are generated.
        /// </summary>
        private void GridColumnGenerator(DashBoardForms vOptionType, GridControl vGridControl)
        {
            String Caption = String.Empty,
                  Menudes = String.Empty,
                  Typ = String.Empty ,
                  Width = String.Empty,Visible = String.Empty,Summary=String.Empty;
            
            switch (vOptionType)
            {                
                case DashBoardForms.DashBoard_NSDL:

                    #region NSDL Holdings details
                    // The fourth entry, "Security Type", is column index 3, which SetGridSource
                    // shows or hides by DP number. Keep it in that position. The last column, the
                    // client boid, is hidden.
                    Caption = "ISIN Code|Scrip Name|Holding Description|Security Type|Quantity|Market Rate|Market Value|ClientBoID";
                    Menudes = "CSTRING_0|CSTRING_1|CSTRING_28|CSTRING_29|NDOUBLE_0|NDOUBLE_1|NDOUBLE_2|CSTRING_2";

                    Width = "129|400|250|120|120|120|120|120";
                    Typ = "C|C|C|C|N2|N2|N2|C";
                    Summary = "N|N|N|N|Y|N|Y|N";
                    Visible = "Y|Y|Y|Y|Y|Y|Y|N";

                    break;
                    #endregion NSDL Holdings details

                case DashBoardForms.DashBoard_NSDL_Transaction:

                    #region NSDL Transaction details
                    // 14 columns; "Transaction Description" appears twice, bound to CSTRING_6 and
                    // CSTRING_33. Credit and Debit are summed and Closing Bal is not. CSTRING_28
                    // is the ISIN column here and is also the bottom grid's grouping field.
                    Caption = "Trans Type|Tran.Date|Tran No.|ISIN Code|Transaction Description|Company Name|Credit|Debit|Closing Bal|Client BoID|Description|FirmNumber|ORD|Transaction Description";

                    Menudes = "NINT_0|DDATE_0|NINT_1|CSTRING_28|CSTRING_6|CSTRING_29|NDOUBLE_0|NDOUBLE_1|NDOUBLE_2|CSTRING_4|CSTRING_30|NINT_2|NINT_3|CSTRING_33";

                    Width = "90|90|90|90|300|300|90|90|90|90|300|90|90|150";
                    Typ = "N|D|N|C|C|C|N3|N3|N3|C|C|N|N|C";
                    Summary = "N|N|N|N|N|N|Y|Y|N|N|N|N|N|N";

                    Visible = "N|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|Y";

                    break;
                    #endregion NSDL Transaction details

                case DashBoardForms.QueryDPInstructions:
                    #region Query DP Instructions
                    // All seven columns are visible, and only Quantity is summed.
                    Caption = "Inst.Date|Ref.No.|Slip No.|ISIN|Scrip Name|Quantity|Settlement";
                    Menudes = "DDATE_0|CSTRING_5|CSTRING_16|CSTRING_9|CSTRING_13|NDOUBLE_0|CSTRING_3";

                    Width = "90|90|90|100|310|90|90";
                    Typ = "D|C|C|C|C|N2|C";
                    Summary = "N|N|N|N|N|Y|N";
                    Visible = "Y|Y|Y|Y|Y|Y|Y";

                    break;
                #endregion

                case DashBoardForms.DashBoard_DPLedger_NSDL:
                    #region NSDL Ledger details
                    // Account code and name are hidden. The debit, credit and balance columns are
                    // all summed.
                    Caption = "Account Code|Account Name|Date|Voucher No.|Bank|Cheque No.|Description|Dr.Amount|Cr.Amount|Balance|Firm Number|Entry Code";
                    Menudes = "CSTRING_0|CSTRING_1|DDATE_0|CSTRING_2|CSTRING_4|CSTRING_5|CSTRING_3|NDOUBLE_0|NDOUBLE_1|NDOUBLE_2|NINT_0|NINT_1";
                    Width = "100|250|100|100|100|110|400|110|110|110|110|100";
                    Typ = "C|C|D|C|C|C|C|N2|N2|N2|C|C";
                    Summary = "N|N|N|N|N|N|N|Y|Y|Y|N|N";
                    Visible = "N|N|Y|Y|Y|Y|Y|Y|Y|Y|N|N";

                    break;

                    #endregion
                
                case DashBoardForms.DashBoard_CDSL:

                    #region CDSL Holdings details
                    // Differs from the NSDL holdings layout: ISIN is bound to CSTRING_25, quantity
                    // to NDOUBLE_4 with type N3, and the boid to CCLIENTBOID.
                    Caption = "ISIN Code|Scrip Name|Holding Description|Quantity|Market Rate|Market Value|CLIENTBOID";
                    Menudes = "CSTRING_25|CSTRING_26|CSTRING_28|NDOUBLE_4|NDOUBLE_1|NDOUBLE_2|CCLIENTBOID";

                    Width = "129|400|250|120|120|120|150";
                    Typ = "C|C|C|N3|N2|N2|C";
                    Summary = "N|N|N|Y|N|Y|N";
                    Visible = "Y|Y|Y|Y|Y|Y|N";

                    break;

                    #endregion CDSL Holdings details
                
                case DashBoardForms.DashBoard_CDSL_Transaction:

                    #region CDSL Transaction details
                    // 47 entries per string; most client and account detail columns are hidden. Of
                    // the columns shown, only Credit and Debit (entries 43 and 44) are summed.
                    // Closing Balance is bound to NULL_DOUBLE_0.
                    Caption = "Client Name|Branch Name|Family Name|Family Code|Branch Code|Family Name1|IT Pan No.|Client Add1|Client Add2|Client Add3|Client City Pin|Client State County|Client State County Pin|Client Phone Fax No.|Client Code|Client Short Name|Client Third Name|Customer Status|Customer Sub Status|Status Description|Balance|Client POA|Guardian Name|Customer Category|Email Address|Email Address CC|Email Address BCC|Client Bo Id|FirmNumber|Trans.Date|Counter Settlement ID|DrDr|Quantity|Trans. No|ISIN Code|Scrip Name|Trans. Description|Flag|Trans. Type|DRN Number|Main Flag|Trans. Type|Free Order|Credit|Debit|Balance Qty|Closing Balance";
                    Menudes = "CSTRING_0|CSTRING_1|CSTRING_3|CSTRING_2|CSTRING_4|CSTRING_34|CSTRING_5|CSTRING_6|CSTRING_7|CSTRING_8|CSTRING_9|CSTRING_10|CSTRING_11|CSTRING_12|CSTRING_13|CSTRING_14|CSTRING_15|CSTRING_16|CSTRING_17|CSTRING_18|NDOUBLE_0|CSTRING_19|CSTRING_20|CSTRING_21|CSTRING_22|CSTRING_23|CSTRING_24|CSTRING_33|NINT_0|DDATE_0|CSTRING_26|CSTRING_27|NINT_2|NINT_3|CSTRING_25|CSTRING_29|CSTRING_30|NINT_4|NINT_5|NINT_6|NINT_7|CSTRING_31|CSTRING_32|NDOUBLE_1|NDOUBLE_2|NINT_8|NULL_DOUBLE_0";
                    Width = "100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|90|100|100|100|100|100|150|200|100|100|100|100|100|100|100|100|100|100";
                    Typ = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N3|C|C|C|C|C|C|C|N|D|C|C|N3|N|C|C|C|N|N|N|C|C|C|N3|N3|N3|N3";
                    Summary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|N";
                    Visible = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|Y|Y|Y|Y|N|N|N|N|N|N|Y|Y|N|Y";

                    #endregion CDSL Transaction details

                    break;

                case DashBoardForms.QueryCheques:
                    #region DP Statment

                    // 26 entries; only Used Slip, Stopped and Destroy (entries 10 to 12) are
                    // summed. The columns from File Type onward are hidden.
                    Caption = "Date|Book No.|Start No.|End No.|Total Slips|Operator|On Market|Off Market|Int.DP|E Pay|Used Slip|Stopped|Destroy|Balance|File Type|DES Patch Desc|DIS Patch Date|Reference|DIS Patch Code|Slip No.|DIS BookType|Start Book No.|End Book No.|Status Flag|Status Desc.|Date of Receipt";
                    Menudes = "DDATE_0|NINT_0|CSTRING_0|CSTRING_1|NINT_64_0|CSTRING_2|NDOUBLE_0|NDOUBLE_1|NDOUBLE_2|NDOUBLE_3|NINT_3|NINT_4|NINT_5|NINT_6|NINT_1|CSTRING_7|DDATE_1|CSTRING_8|NINT_2|CSTRING_9|CSTRING_10|NINT_64_2|NINT_64_3|CSTRING_11|CSTRING_12|NULL_DDATE_0";
                    Width = "90|90|120|120|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                    Typ = "D|N|C|C|N|C|N|N|N|N|N|N|N|N|N|C|D|C|N|C|C|N|N|C|C|D";
                    Summary = "N|N|N|N|N|N|N|N|N|N|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    Visible = "Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N";
                    break;
                    #endregion

                case DashBoardForms.DashBoard_DPLedger_CDSL:
                    #region DP Ledger details
                    // 41 entries. Visible are the ledger date through the credit amount (entries
                    // 29 to 35) and the final Balance; the debit and credit amounts are summed.
                    Caption = "FirmNumber|Bo ID|Client Name|Branch Name|Family Code|Family Name|Branch Code|Client Add.1|Client Add.1|Client Add.1|Client City Pin|Client State Country|Client State Country Pin|Client PhoneFax No.|LD Client Code|Client Short Name|Client Third Name|Customer Status|Customer Sub Status|Dp Status Desc.|Guardian Name|Customer Category|Email Address|Email Address CC|Email Address BCC|Pan Number|Clien Bo Id 1|Client Name1|FirmNumber1|Ledger Date|Ledger Voucher No.|Bank|Cheque No.|Description/Narration|Debit Amt|Credit Amt|Debit/Credit|Date|Bank Reco.|Bal.Qty|Balance";
                    Menudes = "NINT_0|CSTRING_0|CSTRING_1|CSTRING_2|CSTRING_3|CSTRING_4|CSTRING_5|CSTRING_6|CSTRING_7|CSTRING_8|CSTRING_9|CSTRING_10|CSTRING_11|CSTRING_12|CSTRING_13|CSTRING_14|CSTRING_15|CSTRING_16|CSTRING_17|CSTRING_18|CSTRING_19|CSTRING_20|CSTRING_21|CSTRING_22|CSTRING_23|CSTRING_24|CSTRING_25|CSTRING_26|NINT_1|DDATE_0|CSTRING_27|CSTRING_28|CSTRING_29|CSTRING_30|NDOUBLE_0|NDOUBLE_1|CSTRING_31|DDATE_1|NINT_2|NDOUBLE_2|CSTRING_32";
                    Width = "90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|120|90|90|350|90|90|90|90|90|90|110";
                    Typ = "N|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|D|C|C|C|C|N2|N2|C|D|N|N2|C";
                    Summary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|N|N|N|N";
                    Visible = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|Y";
                    break;
                #endregion

                // One form kind has two layouts, chosen by the grid's x:Name. Only "grdDashBoard"
                // gets the span margin layout and any other grid gets the var margin one, so
                // renaming the control changes which layout it receives.
                case DashBoardForms.MarginPosition:
                    #region Margin Position

                    if (vGridControl.Name == "grdDashBoard")
                    {
                        // 12 columns bound to span margin property names; every numeric column is
                        // summed.
                        Caption = "Exchange|F&O Code|F&O Underlying|Prev. Span|Span Margin|Span Diff.|Prev. MVM|MVM Margin|MVM Diff.|Prev. Total|Total Margin|Net Diff.";

                        Width = "80|100|200|100|100|100|100|100|100|100|100|100";
                        Menudes = "ExchangeName|ScripCode|ScripName|PrevSpan|SpanMargin|SpanDiff|PrevMVM|MVMMargin|MVMDiff|PrevTotal|TotalMargin|TotalDiff";

                        Visible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                        Typ = "C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                        Summary = "N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    }
                    else
                    {
                        // 41 columns bound to var margin result fields. Only the first five and
                        // MTM Margin are visible, and Var Margin and MTM Margin are summed.
                        Caption = "Txn.Date|Exchange|Scrip Code|Scrip Name|Var Margin|Total Var Margin|Family|Sub Family|Dealer Code|Teamleader|Introducer Code|Relationship Code|Branch Code|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Code|Branch Name|MTM Margin|Total MTM Margin";

                        Width = "80|70|80|200|80|80|80|80|80|80|80|80|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                        Menudes = "DTRANSACTIONDATE|CEXCHCODE|CSCRIPCODE|CSCRIPNAME|NVARMARGIN|NTOTALVAR|CFAMILY|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CBRANCHCODE|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|CROCODE|CRONAME|CZOCODE|CZONAME|BrCode|CBRANCHNAME|NMTMVALUE|NTOTALMTMVALUE";

                        Visible = "Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N";
                        Typ = "DT|C|C|C|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2";
                        Summary = "N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N";
                    }                    
                    break;
                    #endregion
            }

            // Skipped when the caption or field list is blank, which happens for form kinds
            // without a case above.
            if (!String.IsNullOrWhiteSpace(Caption) && !String.IsNullOrWhiteSpace(Menudes))
            {
                if (_GridGenerator == null) _GridGenerator = new SearchBox();
                _GridGenerator.Generate(Caption, Menudes, Visible, Width, Typ, Summary, vGridControl);
            }
        }
        
        /// <summary>
        /// IsNSDL chooses the depository flavour of the request and the form kind sent as user
        /// state; the form kind from the constructor chooses which request is made. lcPOADate only
        /// changes the title: only null drops the as-on suffix, so the default empty string still
        /// appends the label with nothing after it.
        /// </summary>
        public void GetMethodData(bool IsNSDL, string lcClntCode = "", string lcClntName = "", string lcPOADate = "")
        {
            if (!String.IsNullOrWhiteSpace(ClientCode))
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // Clears only the grids and keeps the parameters and client identity, because the
                // requests below read them.
                this.ClearGridControl(false);

                if (_QuanevoProxy == null) _QuanevoProxy = ServiceFactory.CreateQuanevoDataClient();
                // Cleared again by the completion handlers, or by the catch block of the var
                // margin handler.
                IsLoading = true;

                if (UpdateTabIndicator != null) UpdateTabIndicator(this._CurrentOptionType, PageStatus.Loading);
                switch (_CurrentOptionType)
                {
                    case DashBoardForms.DashBoard_NSDL:
                    case DashBoardForms.DashBoard_CDSL:
                        string AsonDate = (lcPOADate != null) ? "  As on Date : " + lcPOADate : "";
                        TitleHint = (IsNSDL ? "NSDL Holding" : "CDSL Holding") + " Account Name : " + lcClntName + " Account Code : " + lcClntCode + AsonDate;
                        // Each completion handler detaches itself when it runs, so a finished
                        // request leaves no subscription behind for the next fetch.
                        _QuanevoProxy.DPClientWiseHoldingCompleted += new EventHandler<QueryDataProxy.DPClientWiseHoldingCompletedEventArgs>(_QuanevoProxy_DPClientWiseHoldingCompleted);                        
                            // The last argument is the user state, and the handler receives it
                            // back. SetGridSource compares it with DashBoard_NSDL to apply
                            // grouping and the column 3 toggle.
                            _QuanevoProxy.DPClientWiseHoldingAsync(_DPParam.dStartDate, _DPParam.dEndDate, _DPParam.cBoid, _DPParam.cBoid, _DPParam.cFinancialYear, false, true, IsNSDL, _DPParam.nFirmNumber,_DPParam.cDPNumber,_DPParam.cBoidMultiple, (IsNSDL ? DashBoardForms.DashBoard_NSDL : DashBoardForms.DashBoard_CDSL));
                        break;

                    case DashBoardForms.DashBoard_DPLedger_NSDL:
                    case DashBoardForms.DashBoard_DPLedger_CDSL:
                        _QuanevoProxy.DPClientWiseLedgerCompleted += new EventHandler<QueryDataProxy.DPClientWiseLedgerCompletedEventArgs>(_QuanevoProxy_DPClientWiseLedgerCompleted);
                        // The user state is the NSDL or CDSL ledger form kind; SetGridSource binds
                        // either one as a single list on the top grid.
                        _QuanevoProxy.DPClientWiseLedgerAsync(_DPParam.dStartDate, _DPParam.dEndDate, _DPParam.cBoid, _DPParam.cBoid, 0L, _DPParam.cFinancialYear,IsNSDL, _DPParam.nFirmNumber, _DPParam.cDPNumber, (IsNSDL ? DashBoardForms.DashBoard_DPLedger_NSDL : DashBoardForms.DashBoard_DPLedger_CDSL));
                        break;

                    case DashBoardForms.QueryDPInstructions:
                    case DashBoardForms.QueryCheques:
                        _QuanevoProxy.DPClientInstructionsCompleted += new EventHandler<QueryDataProxy.DPClientInstructionsCompletedEventArgs>(_QuanevoProxy_DPClientInstructionsCompleted);
                        // NSDL maps to QueryDPInstructions and the other flavour to QueryCheques,
                        // both as the request and as the user state echoed back.
                        _QuanevoProxy.DPClientInstructionsAsync(_DPParam.cBoid, _DPParam.dStartDate, _DPParam.dEndDate, 0, 0, "", -1, _DPParam.cFinancialYear, IsNSDL, _DPParam.nFirmNumber, _DPParam.cDPNumber, (IsNSDL ? DashBoardForms.QueryDPInstructions : DashBoardForms.QueryCheques));
                        break;

                    case DashBoardForms.DashBoard_NSDL_Transaction:
                    case DashBoardForms.DashBoard_CDSL_Transaction:
                        _QuanevoProxy.DPClientWiseTransactionCompleted += new EventHandler<QueryDataProxy.DPClientWiseTransactionCompletedEventArgs>(_QuanevoProxy_DPClientWiseTransactionCompleted);
                        // A transaction form kind as user state sends SetGridSource down its
                        // two-list path, which fills both grids.
                        _QuanevoProxy.DPClientWiseTransactionAsync(_DPParam.dStartDate, _DPParam.dEndDate, _DPParam.cBoid, _DPParam.cBoid, 0, _DPParam.cFinancialYear, true, true, IsNSDL, _DPParam.nFirmNumber,_DPParam.cDPNumber, (IsNSDL ? DashBoardForms.DashBoard_NSDL_Transaction : DashBoardForms.DashBoard_CDSL_Transaction));
                        break;

                    case DashBoardForms.MarginPosition:
                        // Logs the span margin refresh, with client code and transaction date,
                        // before the request starts.
                        mOptionHistory.OptionHistoryAsync("Quanevo Data", "Client Wise - Global Dash board-Span Margin-Refresh Click, Client Code - " + ClientCode + ", Trasaction Date: " + _Marginparam.dTransactiondate, 2775, null);

                        _QuanevoProxy.getClientSpanMarginCompleted += new EventHandler<QueryDataProxy.getClientSpanMarginCompletedEventArgs>(_QuanevoProxy_getClientSpanMarginCompleted);
                        // The span margin result is bound to the top grid. DateTime.Now is passed
                        // as one of the request arguments.
                        _QuanevoProxy.getClientSpanMarginAsync(_Marginparam.dTransactiondate, _Marginparam.tnAngleselection, ClientCode, "", string.Empty, DateTime.Now, "", "", "", "",false,null);

                        lowebsrv = ServiceFactory.CreateMyReportsClient();
                        mOptionHistory.OptionHistoryAsync("Quanevo Data", "Client Wise - Global Dash board-Var Margin-Refresh Click, Client Code - " + ClientCode + ", Trasaction Date: " + _Marginparam.dTransactiondate, 2775, null);

                        lowebsrv.GetVarMarginDetailsCompleted += new EventHandler<ReportDataProxy.GetVarMarginDetailsCompletedEventArgs>(lowebsrv_GetVarMarginDetailsCompleted);
                        // Asks for var margin from the transaction date to the same date, so a
                        // single day. This request runs at the same time as the span margin
                        // request and fills the bottom grid on its own.
                        lowebsrv.GetVarMarginDetailsAsync(_Marginparam.dTransactiondate, _Marginparam.dTransactiondate, ClientCode, null);   
                        break;                    
                }
            }
        }
        #region << Completed Event Handlers>>
        /// <summary>
        /// Shared by the holding, ledger, instruction and transaction handlers. The tab indicator
        /// is reset to Idel first, whatever the outcome. The user state, compared as a string with
        /// enum names, picks the binding: transaction results carry two lists for two grids, and
        /// everything else is one list for the top grid. Errors go to DeCompressor.ErrorHandle.
        /// </summary>
        private void SetGridSource(Exception vError, clsZipFile vResult, object vUserState)
        {
            if (UpdateTabIndicator != null) UpdateTabIndicator(this._CurrentOptionType, PageStatus.Idel);
            if ((vError == null) && ((Convert.ToString(vUserState) == DashBoardForms.DashBoard_NSDL_Transaction.ToString()) || (Convert.ToString(vUserState) == DashBoardForms.DashBoard_CDSL_Transaction.ToString())))
            {
                //Will get two set of lists in the same result.
                //First entity should be of type List<modGridDataSource> and will be bound to the lower grid control.
                //Second entity should be of type List<modGridDataSource> and will be bound to the upper grid control.

                var vGridBindding = new List<ListContainer>();
                // The result is unpacked into containers whose ListItem holds each compressed
                // list.
                if (DeCompressor.Execute(vResult, out vGridBindding, false))
                {
                    if (vGridBindding != null && vGridBindding.Count > 0)
                    {
                        //First Gridbinding will be in the lower grid.
                        var vSPCALL_NSDLLEDGER = DeCompressor.Execute<List<modGridDataSource>>(vGridBindding[0].ListItem);
                        // With only one container, this empty list is never bound, and the top
                        // grid keeps the null source GetMethodData gave it.
                        var vSPCALL_NSDLLEDGERMAIN = new List<modGridDataSource>();

                        //If 2 grid sources is there then 2nd will be in upper grid.
                        if (vGridBindding.Count >= 2)
                        {
                            vSPCALL_NSDLLEDGERMAIN = DeCompressor.Execute<List<modGridDataSource>>(vGridBindding[1].ListItem);
                            grdDashBoard.ItemsSource = vSPCALL_NSDLLEDGERMAIN;
                        }

                        grdDashBoardBottom.ItemsSource = vSPCALL_NSDLLEDGER;
                        if (vSPCALL_NSDLLEDGER != null && vSPCALL_NSDLLEDGER.Count > 0)
                        {
                            // Grouping and expanding happen only when the bottom list has rows,
                            // using the same CSTRING_28 field as the layouts.
                            grdDashBoardBottom.GroupBy("CSTRING_28");
                            grdDashBoardBottom.ExpandAllGroups();
                        }
                    }
                }
            }
            else if (vError == null)
            {
                var dataSource = new List<modGridDataSource>();
                // A null result with no error shows a message and leaves both grids empty.
                if (vResult == null) MessageHelper.Show("No Details Exist for the criteria selected");
                else if (DeCompressor.ErrorHandle(vError) && DeCompressor.Execute(vResult, out dataSource, false))
                {
                    grdDashBoard.ItemsSource = dataSource;
                    // Grouping and the column 3 toggle apply only to the NSDL holdings user state
                    // with at least one row.
                    if (Convert.ToString(vUserState) == DashBoardForms.DashBoard_NSDL.ToString() && (dataSource != null && dataSource.Count > 0))
                    {
                        grdDashBoard.GroupBy("CSTRING_28");
                        // Column index 3 is addressed by position, which is "Security Type" in the
                        // NSDL holdings layout. It is shown only for the DP number compared here
                        // and hidden for every other.
                        if (_DPParam.cDPNumber == "IN301983")
                            grdDashBoard.Columns[3].Visible = true;
                        else
                            grdDashBoard.Columns[3].Visible = false;
                        grdDashBoard.ExpandAllGroups();
                    }
                }
            }
            else DeCompressor.ErrorHandle(vError);
        }

        /// <summary>
        /// GetMethodData passes false. Passing true also resets the parameters and client identity,
        /// and the next fetch then does nothing until ClientCode is set again.
        /// </summary>
        public void ClearGridControl(bool WithDataContext)
        {
            grdDashBoard.ItemsSource = null;
            grdDashBoardBottom.ItemsSource = null;

            if (WithDataContext) ClearDataContext();
        }

        /// <summary>
        /// Replaces the parameters with empty objects rather than null, so later reads of their
        /// members do not throw.
        /// </summary>
        public void ClearDataContext()
        {
            _DPParam = new modDashBoardDPParam();
            _Marginparam = new moddashBoardmarginparam();
            this.ClientName = this.ClientCode = String.Empty;
        }

        #region << Completed >>
        /// <summary>
        /// Binds the var margin rows to the bottom grid, ordered by transaction date and then
        /// client name; an empty result leaves the cleared grid as it is. An exception is written
        /// to the error log and clears IsLoading.
        /// </summary>
        void lowebsrv_GetVarMarginDetailsCompleted(object sender, ReportDataProxy.GetVarMarginDetailsCompletedEventArgs e)
        {
            try
            {
                var ResultList = new List<ChequesDishonourSC>();
                // Binding happens only when ErrorHandle accepts the error and the decompression
                // succeeds.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out ResultList, true))
                {
                    if (ResultList.Count > 0)
                        grdDashBoardBottom.ItemsSource = ResultList.OrderBy(a => a.DTRANSACTIONDATE).ThenBy(a => a.CCLIENTNAME);
                }
            }
            catch (Exception ex)
            {
                // The method name for the log comes from reflection on the running method.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
            }
        }

        /// <summary>
        /// Clears IsLoading and the tab indicator as soon as the span margin result arrives,
        /// whether or not the var margin request has returned yet.
        /// </summary>
        private void _QuanevoProxy_getClientSpanMarginCompleted(object sender, QueryDataProxy.getClientSpanMarginCompletedEventArgs e)
        {
            IsLoading = false;
            if (UpdateTabIndicator != null) UpdateTabIndicator(this._CurrentOptionType, PageStatus.Idel);
            _QuanevoProxy.getClientSpanMarginCompleted -= new EventHandler<QueryDataProxy.getClientSpanMarginCompletedEventArgs>(_QuanevoProxy_getClientSpanMarginCompleted);
            var dataSource = new List<ClientSpanMarginEntity>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out dataSource, false))
            {
                grdDashBoard.ItemsSource = dataSource;
            }
        }

        /// <summary>
        /// Like the other depository handlers below: it clears IsLoading, detaches itself, then
        /// passes the error, result and echoed user state to SetGridSource.
        /// </summary>
        void _QuanevoProxy_DPClientWiseLedgerCompleted(object sender, QueryDataProxy.DPClientWiseLedgerCompletedEventArgs e)
        {
            IsLoading = false;
            _QuanevoProxy.DPClientWiseLedgerCompleted -= new EventHandler<QueryDataProxy.DPClientWiseLedgerCompletedEventArgs>(_QuanevoProxy_DPClientWiseLedgerCompleted);
            SetGridSource(e.Error, e.Result, e.UserState);
        }

        private void _QuanevoProxy_DPClientInstructionsCompleted(object sender, QueryDataProxy.DPClientInstructionsCompletedEventArgs e)
        {
            IsLoading = false;
            _QuanevoProxy.DPClientInstructionsCompleted -= new EventHandler<QueryDataProxy.DPClientInstructionsCompletedEventArgs>(_QuanevoProxy_DPClientInstructionsCompleted);
            SetGridSource(e.Error, e.Result, e.UserState);
        }

        void _QuanevoProxy_DPClientWiseTransactionCompleted(object sender, QueryDataProxy.DPClientWiseTransactionCompletedEventArgs e)
        {
            IsLoading = false;
            _QuanevoProxy.DPClientWiseTransactionCompleted -= new EventHandler<QueryDataProxy.DPClientWiseTransactionCompletedEventArgs>(_QuanevoProxy_DPClientWiseTransactionCompleted);
            SetGridSource(e.Error, e.Result, e.UserState);
        }

        void _QuanevoProxy_DPClientWiseHoldingCompleted(object sender, QueryDataProxy.DPClientWiseHoldingCompletedEventArgs e)
        {
            IsLoading = false;
            _QuanevoProxy.DPClientWiseHoldingCompleted -= new EventHandler<QueryDataProxy.DPClientWiseHoldingCompletedEventArgs>(_QuanevoProxy_DPClientWiseHoldingCompleted);
            SetGridSource(e.Error, e.Result, e.UserState);
        }
        
        private void _QuanevoProxy_GetClientNotesCompleted(object sender, QueryDataProxy.GetClientNotesCompletedEventArgs e)
        {
            IsLoading = false;
            _QuanevoProxy.GetClientNotesCompleted -= new EventHandler<QueryDataProxy.GetClientNotesCompletedEventArgs>(_QuanevoProxy_GetClientNotesCompleted);

            var vResultImages = new modDashBoardImages();            
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out vResultImages, false))
            {
                if (vResultImages != null)
                {
                    
                }
            }
            if (vResultImages != null) vResultImages = null;
        }
        #endregion

        #endregion	<<Completed Event Handlers>>
      
        /// <summary>
        /// Only the two holdings forms set a title. Every other form kind gets the empty string
        /// _Title starts with.
        /// </summary>
        public String GetTitle()
        {
            if (_CurrentOptionType == DashBoardForms.DashBoard_NSDL) _Title = "NSDL Holding";
            else if (_CurrentOptionType == DashBoardForms.DashBoard_CDSL) _Title = "CDSL Holding";

            return _Title;
        }

        /// <summary>
        /// The grid the host focuses by default through IBaseControl.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return grdDashBoard; }
        }

        /// <summary>
        /// Call this only once. It sets the grids and layout containers to null, and a second call
        /// would dereference them. Afterwards ClientCode is null, so GetMethodData does nothing.
        /// </summary>
        public void Dispose()
        {
            this.Loaded -= new RoutedEventHandler(DashBoardScreen_Loaded);
            // Removing a handler that was never attached, as on forms other than NSDL transaction,
            // is a no-op in .NET.
            grdDashBoard.SelectionChanged -= new GridSelectionChangedEventHandler(grdDashBoard_SelectionChanged);

            if (_QuanevoProxy != null)
            {
                _QuanevoProxy.getClientSpanMarginCompleted -= new EventHandler<QueryDataProxy.getClientSpanMarginCompletedEventArgs>(_QuanevoProxy_getClientSpanMarginCompleted);
                _QuanevoProxy.DPClientWiseLedgerCompleted -= new EventHandler<QueryDataProxy.DPClientWiseLedgerCompletedEventArgs>(_QuanevoProxy_DPClientWiseLedgerCompleted);
                _QuanevoProxy.DPClientInstructionsCompleted -= new EventHandler<QueryDataProxy.DPClientInstructionsCompletedEventArgs>(_QuanevoProxy_DPClientInstructionsCompleted);
                _QuanevoProxy.DPClientWiseTransactionCompleted -= new EventHandler<QueryDataProxy.DPClientWiseTransactionCompletedEventArgs>(_QuanevoProxy_DPClientWiseTransactionCompleted);
                _QuanevoProxy.DPClientWiseHoldingCompleted -= new EventHandler<QueryDataProxy.DPClientWiseHoldingCompletedEventArgs>(_QuanevoProxy_DPClientWiseHoldingCompleted);
                _QuanevoProxy.GetClientNotesCompleted -= new EventHandler<QueryDataProxy.GetClientNotesCompletedEventArgs>(_QuanevoProxy_GetClientNotesCompleted);
                _QuanevoProxy.Abort();
                _QuanevoProxy = null;
            }

            // The if covers only Abort; the assignment to null runs in every case.
            if (mOptionHistory != null) mOptionHistory.Abort(); mOptionHistory = null;
            
            if (lowebsrv != null) { lowebsrv.GetVarMarginDetailsCompleted -= new EventHandler<ReportDataProxy.GetVarMarginDetailsCompletedEventArgs>(lowebsrv_GetVarMarginDetailsCompleted); lowebsrv.Abort(); lowebsrv = null; }

            this._DPParam = null;
            this._Marginparam = null;
            this.ClientName = this.ClientCode = null;

            // Each grid's ItemsSource is cleared before its field is set to null, and each layout
            // group's children are cleared before the group itself is released.
            grdDashBoard.ItemsSource = null;
            grdDashBoard = null;
            this.vwDashBoard = null;

            grdDashBoardBottom.ItemsSource = null;
            grdDashBoardBottom = null;
            this.vwDashBoardBottom = null;

            this.lytGrpGridBottom.Children.Clear();
            this.lytGrpGridBottom = null;

            this.lytGrpGrid.Children.Clear();
            this.lytGrpGrid = null;

            this.LayoutRoot.Children.Clear();
            this.LayoutRoot = null;
        }

    }
}
