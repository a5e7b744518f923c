/*
 * Generates the column layouts of an upper and a lower grid at construction, and keeps the two
 * grids' focused rows in step by scrip code. Each grid's layout comes from six pipe-separated
 * strings given to a new SearchBox. When focus changes in one grid, the other grid is scanned for
 * the first row whose scrip code matches: the upper grid's COMPCODE is compared with the lower
 * grid's CSCRIPCODE, and the reverse. That row is focused and selected, and the first grid's own
 * focus is put back. Dispose clears the grids' data and drops references to the grids and layout.
 */
using DevExpress.Xpf.Grid;
using System;
using System.Windows;
using System.Windows.Controls;
using AppControls;

namespace FenraTo.QuanevoData.ClientwiseDetails.DelSharesDemat
{
    /// <summary>
    /// Interaction logic for BrowseDeliveryPosition.xaml
    /// </summary>
    public partial class BrowseDeliveryPosition : BaseControl, IBaseControl
    {
        /// <summary>
        /// Column generation must follow InitializeComponent, because grdTop and grdBottom are
        /// assigned by the generated code from the XAML.
        /// </summary>
        public BrowseDeliveryPosition()
        {
            InitializeComponent();
            GridColumnGenerator();
        }

        /// <summary>
        /// Each grid is described by field names, captions, widths, type codes, read-only flags and
        /// fixed flags, passed side by side to SearchBox.Generate. Entries line up by position, so
        /// adding or moving a column means editing the same position in every string for that grid.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                // Top Grid Columns
                string gridCoulmnNamesTop = "EXCHCODE|BOOKTYPE|VALLAN|TRANSFERDATE|OOWNCODE|CLIENTNAME|COMPCODE" +
                    "|SHORTSCRIP|ISINCODE|DPCODE|DPID|RECQTY|GIVQTY|TRANSFERFLAG|EGROUP|DEMAT|DIRCLINT|DIRNAME" +
                    "|SERIAL|GIVDEPOSITORY|RECDEPOSITORY|TRFEGROUP|TRFVALLAN|POOLTOPOOL|NEWTRANSACTION|NORIGINATEDFROM" +
                    "|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode" +
                    "|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode" +
                    "|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername" +
                    "|CROCODE|CRONAME|CZOCODE|CZONAME|BrCode|CBRANCHNAME";
                // Captions follow the names one for one. For example, the seventh name, COMPCODE,
                // is shown as Scrip Code, and it is the key the focus sync matches on.
                string gridCoulmnCaptionsTop = "Exch|Book Type|Settlement|Transfer Date|Client Code|Client Name" +
                    "|Scrip Code|Scrip Name|ISIN Code|Dp Code|Dp ID|Qty Recd|Qty Given|Transfer Flag|E Group|Demat" +
                    "|Dir Client|Dir Name|Serial No.|Giv Depository|Rec Depository|TRF Group|TRF Vallan|Pool To Pool" +
                    "|New Transaction|Originated From|Family Name|Subfamily Name|Dealer Name|Teamleader Name" +
                    "|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code" +
                    "|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name" +
                    "|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name" +
                    "|Region Code|Region Name|Zonal Code|Zonal Name|Branch Code|Branch Name";
                string gridCoulmnWidthsTop = "70|100|70|100|100|200|100|200|120|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                string gridCoulmnTypesTop = "C|C|N|D|C|C|C|C|C|C|C|N2|N2|C|C|C|C|C|N|C|C|C|N|C|N|N|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                string gridCellReadonlyTop = string.Empty;
                // The first fourteen columns, EXCHCODE through TRANSFERFLAG, are flagged Y and the
                // rest N.
                gridCellReadonlyTop = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                // Y appears only at positions 12 and 13, the RECQTY and GIVQTY columns.
                string gridCellFixedTop = "N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                SearchBox cSearchBox = new SearchBox();
                // The top grid is fully generated here, before any of the shared variables are
                // reassigned for the bottom grid.
                cSearchBox.Generate(gridCoulmnCaptionsTop, gridCoulmnNamesTop, gridCellReadonlyTop, gridCoulmnWidthsTop, gridCoulmnTypesTop, gridCellFixedTop, grdTop);


                // Bottom Grid Columns
                string gridCoulmnNamesBottom = "EXCHCODE|CBOOKTYPECODE|BOOKTYPE|VALLAN|OOWNCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|ISINCODE|CNDEL" +
                    "|NPRODUCTCODE|NDELQTY|NPURCHQTY|NPURCHVALUE|NSALESQTY|NSALESVALUE|NNETQTY|NNETVALUE|NDELVALUE|NPHYSICALRECQTY|NNSDLRECQTY|NCDSLRECQTY" +
                    "|NRECTOTAL|NPHYSICALGIVQTY|NNSDLGIVQTY|NCDSLGIVQTY|NPAYTOTAL|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname" +
                    "|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername" +
                    "|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|CROCODE|CRONAME|CZOCODE" +
                    "|CZONAME|BrCode|CBRANCHNAME";
                // Some pieces end with the separator instead of starting with it, for example
                // after Delivery and Introducer Name. Joined, they still give exactly one pipe
                // between entries, and edits must keep it that way.
                string gridCoulmnCaptionsBottom = "Exch|Booktype Code|Booktype|Settlement|Client Code|Client Name|Scrip Code|Scrip Name|ISIN Code|Delivery|" +
                    "Product Code|Delivery Qty|Purch Qty|Purch Value|Sales Qty|Sales Value|Net Qty|Net Value|Delivery Value|Physical Rec Qty|NSDL Rec Qty|CDSL Rec Qty" +
                    "|Rec Total|Physical Giv Qty|NSDL Giv Qty|CDSL Giv Qty|Pay Total|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|" +
                    "Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name" +
                    "|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code" +
                    "|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Code|Branch Name";
                string gridCoulmnWidthsBottom = "70|100|100|70|100|200|100|200|120|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                // The bottom grid reuses the Top variables for its read-only flags, type codes and
                // fixed flags. Reassigning them leaves the top grid untouched, because its
                // Generate call has already run and strings are immutable.
                gridCellReadonlyTop = "Y|N|Y|Y|Y|Y|Y|Y|N|N|Y|Y|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                gridCoulmnTypesTop = "C|C|C|N|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                // Positions 12 to 27, NDELQTY through NPAYTOTAL, are flagged Y. These are the same
                // positions that get type N2 above.
                gridCellFixedTop = "N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                cSearchBox = new SearchBox();
                cSearchBox.Generate(gridCoulmnCaptionsBottom, gridCoulmnNamesBottom, gridCellReadonlyTop, gridCoulmnWidthsBottom,
                    gridCoulmnTypesTop, gridCellFixedTop, grdBottom);

                // Memory Flush
                gridCellFixedTop = null;
                gridCellReadonlyTop = null;
                gridCoulmnCaptionsBottom = null;
                gridCoulmnCaptionsTop = null;
                gridCoulmnNamesBottom = null;
                gridCoulmnNamesTop = null;
                cSearchBox = null;
            }
            catch (Exception ex)
            {
                // Any exception only has its message shown, and construction still completes. If
                // it is raised in the bottom block, the top grid keeps its columns while the
                // bottom grid may be left without them.
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Moves Grid2 to the first row whose CSCRIPCODE equals Grid1's focused COMPCODE. It does
        /// nothing if either grid is null or Grid2 has no visible rows. The loop counter, from 0 up
        /// to VisibleRowCount, is used directly as the row handle. For example, if the top row's
        /// COMPCODE is 500 and bottom rows 0 to 2 hold 300, 500, 500, row 1 is chosen.
        /// </summary>
        private void subFocusGridRowSecond(GridControl Grid1, GridControl Grid2)
        {
            if (Grid1 != null && Grid2 != null && Grid2 != null && Grid2.VisibleRowCount != 0)
            {
                var safeFocusedRow = Grid1.View.FocusedRowHandle;
                for (int dataSourceRowHandle = 0; dataSourceRowHandle < Grid2.VisibleRowCount; dataSourceRowHandle++)
                {
                    // Both values go through Convert.ToString, so matching is by text, not by the
                    // type of the underlying values.
                    string compare1 = Convert.ToString(Grid1.GetCellValue(Grid1.View.FocusedRowHandle, "COMPCODE"));
                    string compare2 = Convert.ToString(Grid2.GetCellValue(dataSourceRowHandle, "CSCRIPCODE"));
                    if (Grid1.VisibleRowCount > 0)
                    {
                        if (compare1 == compare2)
                        {
                            // Grid1's focus is reset to the handle saved before the loop, so Grid1
                            // stays on the user's row whatever runs in response to Grid2's focus
                            // change.
                            Grid2.View.FocusedRowHandle = dataSourceRowHandle;
                            Grid1.View.FocusedRowHandle = safeFocusedRow;
                            Grid2.SelectItem(dataSourceRowHandle);
                            Grid1.SelectItem(safeFocusedRow);
                            // Only the first match is used; later rows with the same code are
                            // ignored.
                            break;

                        }
                    }
                }
            }
        }

        /// <summary>
        /// Mirror of subFocusGridRowSecond with the keys swapped: Grid1's focused CSCRIPCODE is
        /// looked up against Grid2's COMPCODE, with the same null and empty checks, first-match
        /// rule and focus restore.
        /// </summary>
        private void subFocusGridFirst(GridControl Grid1, GridControl Grid2)
        {
            if (Grid1 != null && Grid2 != null && Grid2 != null && Grid2.VisibleRowCount != 0)
            {
                var safeFocusedRow = Grid1.View.FocusedRowHandle;
                for (int dataSourceRowHandle = 0; dataSourceRowHandle < Grid2.VisibleRowCount; dataSourceRowHandle++)
                {
                    string compare1 = Convert.ToString(Grid1.GetCellValue(Grid1.View.FocusedRowHandle, "CSCRIPCODE"));
                    string compare2 = Convert.ToString(Grid2.GetCellValue(dataSourceRowHandle, "COMPCODE"));
                    if (Grid1.VisibleRowCount > 0)
                    {
                        if (compare1 == compare2)
                        {
                            Grid2.View.FocusedRowHandle = dataSourceRowHandle;
                            Grid1.View.FocusedRowHandle = safeFocusedRow;
                            Grid2.SelectItem(dataSourceRowHandle);
                            Grid1.SelectItem(safeFocusedRow);
                            break;

                        }
                    }
                }
            }
        }

        /// <summary>
        /// Syncs the bottom grid to the top grid's newly focused row.
        /// </summary>
        private void grvTop_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
            subFocusGridRowSecond(grdTop, grdBottom);
        }

        /// <summary>
        /// Syncs the top grid to the bottom grid's newly focused row. Because a sync in either
        /// direction moves focus in the other grid, these two handlers can invoke each other.
        /// </summary>
        private void grvBottom_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
            subFocusGridFirst(grdBottom, grdTop);
        }
        /// <summary>
        /// Title text for this screen.
        /// </summary>
        public string GetTitle()
        {
            return "Delivery Position";
        }

        /// <summary>
        /// Returns null, so no control is named for initial focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return null; }
        }

        public void Dispose()
        {
            // Detaches both grids' data before their fields are nulled. Afterwards the sync
            // helpers get null grids and their null checks turn them into no-ops.
            grdTop.ItemsSource = grdBottom.ItemsSource = null;
            grdTop = grdBottom = null;
            Content = null;
            DataContext = null;
            LayoutRoot = null;
        }
    }
}
