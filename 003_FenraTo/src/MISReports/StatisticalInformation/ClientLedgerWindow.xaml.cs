/*
 * Shows a client breakup as two linked DevExpress grids: a master grid of client and scrip rows,
 * and a detail grid of per-depository holdings with quantities, market values and factor values.
 * The constructor builds each grid's columns from pipe-separated spec strings and binds the lists
 * passed in. Moving focus in the master grid finds the first detail row with the same client code
 * and scrip code and focuses it in the detail grid. Each grid's column-header menu gains an Export
 * to Excel item for that grid. Every method other than the constructor catches exceptions and logs
 * them instead of rethrowing.
 */
using AppControls;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using TalteTra;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;

namespace FenraTo.MISReports.StatisticalInformation
{
    /// <summary>
    /// Interaction logic for ClientLedgerWindow.xaml
    /// </summary>
    public partial class ClientLedgerWindow : DXWindow
    {
        /// <summary>
        /// The detail grid is bound before the master, so if binding the master raises a focus
        /// change, the focus handler can already read the detail list from grDetials.ItemsSource.
        /// </summary>
        public ClientLedgerWindow(List<ClientBreakUp> mMasterList, List<ClientBreakUpDetails> mDetails)
        {
            InitializeComponent();
            GridDetailsColumnGenerator(mDetails);
            GridMasterColumnGenerator(mMasterList);
        }

        void GridMasterColumnGenerator(List<ClientBreakUp> mMasterList)
        {
            try
            {
                grMaster.Columns.Clear();
                SearchBox GridColumn = new SearchBox();
                // C, W, Y, A, J and K are parallel pipe-separated lists, seven entries each here,
                // matched by position: C is the caption, W the bound property name and Y the
                // width. To change a column, edit the same position in all six lists.
                string C = "Client Code|Client Name|Scrip Code|Scrip Name|Illiquid Scrip|To-Deliver Stocks|Market Rate";
                string W = "CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|NILLIQUID|NTODEL|NMARKETRATE";
                string Y = "100|220|100|200|120|100|100";
                string A = "C|C|C|C|C|N2|N2";
                string J = "Y|Y|Y|Y|Y|Y|Y";
                string K = "N|N|N|N|N|N|N";
                GridColumn.Generate(C, W, J, Y, A, K, grMaster, string.Empty, false, string.Empty, string.Empty);
                grMaster.ItemsSource = mMasterList;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        void GridDetailsColumnGenerator(List<ClientBreakUpDetails> mDetails)
        {
            try
            {
                grMaster.Columns.Clear();
                SearchBox GridColumn = new SearchBox();
                // Same layout as the master spec, with eleven entries per list; COMPCODE is the
                // field compared with the master's CSCRIPCODE when focus moves.
                string C = "Client Code|Scrip Code|Scrip Name|DP Code|DP Id|Quantity|Market Rate|Market Value|VAL Factor|Factor Value|Stock Pickup";
                string W = "CCLIENTCODE|COMPCODE|SCRIPNAME|DPCODE|DPID|QUANTITY|NMARKETRATE|NMARKETVALUE|NVALFACTOR|NFACTORVALUE|NSTOCKPICKUP";
                string Y = "100|100|200|100|100|100|100|100|100|100|100";
                string A = "C|C|C|C|C|C|N2|N2|N2|N2|N2";
                string J = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                string K = "N|N|N|N|N|N|N|N|N|N|N";

                GridColumn.Generate(C, W, J, Y, A, K, grDetials, string.Empty, false, string.Empty, string.Empty);
                grDetials.ItemsSource = mDetails;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void grMasterView_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
            try
            {
                ClientBreakUp mClientBreakup = new ClientBreakUp();
                // The cast yields null when the focused row's data isn't a ClientBreakUp, and the
                // detail grid is then left unchanged.
                mClientBreakup = grMasterView.FocusedRowData.Row as ClientBreakUp;

                if (mClientBreakup != null)
                {
                    List<ClientBreakUpDetails> mBreakupDetails = new List<ClientBreakUpDetails>();
                    // The detail list is read back from the grid's own ItemsSource, so IndexOf
                    // below searches the same list that supplied the matched items.
                    mBreakupDetails = (List<ClientBreakUpDetails>)grDetials.ItemsSource;

                    GridSortInfoCollection sortInfo = grDetials.SortInfo;

                    List<ClientBreakUpDetails> detailRow = new List<ClientBreakUpDetails>();
                    detailRow = getFocusRow(mClientBreakup, mBreakupDetails, sortInfo);

                    // With no match the index stays 0, so the detail grid focuses the first item
                    // of the source list.
                    int rowFocus = 0;
                    if (detailRow != null && detailRow.Count > 0)
                    {
                        // Example: for master client C1 and scrip S1, with details
                        // [(C2,S1),(C1,S1),(C1,S1)], the matches sit at list positions 1 and 2,
                        // and the first one, index 1, is used.
                        rowFocus = mBreakupDetails.IndexOf(detailRow.ElementAt(0));
                    }

                    // GetRowHandleByListIndex converts the position in the source list to the
                    // grid's row handle, so the matching row gets focus even when the grid shows
                    // rows in a different sorted order.
                    grDetials.View.FocusedRowHandle = grDetials.GetRowHandleByListIndex(rowFocus);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Returns the detail rows whose CCLIENTCODE equals the master's client code and whose
        /// COMPCODE equals its CSCRIPCODE, in source-list order. The result is an empty list when
        /// nothing matches, and null when the detail list is null or an exception is logged.
        /// </summary>
        public List<ClientBreakUpDetails> getFocusRow(ClientBreakUp mClientBreakup, List<ClientBreakUpDetails> mBreakupDetails, GridSortInfoCollection sortInfo)
        {
            try
            {
                List<ClientBreakUpDetails> insert = null;

                if (mBreakupDetails != null)
                    insert = mBreakupDetails.Where(c => c.CCLIENTCODE == mClientBreakup.CCLIENTCODE && c.COMPCODE == mClientBreakup.CSCRIPCODE).ToList();

                return insert;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }
        protected void sortList(ref List<ClientBreakUpDetails> mBreakupDetails, GridSortInfoCollection sortInfo)
        {
            try
            {
                if (sortInfo.Count > 0)
                {
                    foreach (GridSortInfo item in sortInfo)
                    {
                        System.Reflection.PropertyInfo obj = typeof(ClientBreakUpDetails).GetProperty(item.FieldName);

                        if (item.SortOrder == System.ComponentModel.ListSortDirection.Ascending)
                            mBreakupDetails = mBreakupDetails.OrderBy(x => obj.GetValue(x, null)).ToList();
                        else
                            mBreakupDetails = mBreakupDetails.OrderByDescending(x => obj.GetValue(x, null)).ToList();
                    }

                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void grMasterView_ShowGridMenu(object sender, GridMenuEventArgs e)
        {
            try
            {
                // Only column header menus get the export item; other menu types are left as the
                // grid builds them.
                if (e.MenuType != GridMenuType.Column)
                {
                    return;
                }

                // A fresh item is created each time the menu opens, so click handlers don't
                // accumulate on one item.
                BarButtonItem menuItem = new BarButtonItem();
                menuItem.Content = "Export to Excel";
                menuItem.ItemClick += ExportToExcel_ItemClick;

                e.Customizations.Add(menuItem);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void grDetailsView_ShowGridMenu(object sender, GridMenuEventArgs e)
        {
            try
            {
                if (e.MenuType != GridMenuType.Column)
                {
                    return;
                }

                BarButtonItem menuItem = new BarButtonItem();
                menuItem.Content = "Export to Excel";
                // Same as the master menu handler, except that this item exports the detail grid.
                menuItem.ItemClick += ExportToExcelDetails_ItemClick;

                e.Customizations.Add(menuItem);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #region Export
        private void ExportToExcel_ItemClick(object sender, ItemClickEventArgs e)
        {
            try
            {
                Cursor = System.Windows.Input.Cursors.Wait;

                GridControl grd = grMaster;
                // The sheet header text carries the current company's financial year.
                string defaultHeaderData = "Client BreakUp Details: " + CurrentCompany.FinancialYear;

                string FinalMsg = TalteTra.ExportToExcel.ExportDataGrid(grd, "ClientBreakUpMaster.xml", "Client BreakUp Details", defaultHeaderData, CurrentCompany.Telnofen, null, null, AppResources.XLVersion, 0, null);
                // ExportDataGrid returns a message string, and its "99~" and "01~" markers are
                // removed before it is shown to the user.
                MessageHelper.Show(FinalMsg.Replace("99~", "").Replace("01~", ""));

                Cursor = System.Windows.Input.Cursors.Arrow;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void ExportToExcelDetails_ItemClick(object sender, ItemClickEventArgs e)
        {
            try
            {
                Cursor = System.Windows.Input.Cursors.Wait;

                GridControl grd = grMaster;
                String defaultHeaderData = "Client BreakUp Details: " + CurrentCompany.FinancialYear;

                // Writes the detail grid to its own file, ClientBreakUpDetails.xml, with the same
                // sheet title and header text as the master export.
                String FinalMsg = TalteTra.ExportToExcel.ExportDataGrid(grDetials, "ClientBreakUpDetails.xml", "Client BreakUp Details", defaultHeaderData, CurrentCompany.Telnofen, null, null, AppResources.XLVersion, 0, null);
                MessageHelper.Show(FinalMsg.Replace("99~", "").Replace("01~", ""));

                Cursor = System.Windows.Input.Cursors.Arrow;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
    }
}
