/*
 * Exports a DevExpress grid to a file, choosing the route from a static flag and from whether the
 * grid is grouped. The flag either exports straight away or first asks the user whether this is a
 * master grid. Flat grids go through ExportToExl, and grouped grids go through their view's own
 * export or a save dialog. Failures come back as a message string rather than being thrown.
 */
using AppControls;
using Microsoft.Win32;
using System;
using System.IO;
using System.Windows.Controls;
using System.Linq;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Grid;
using ICSharpCode.SharpZipLib.Zip;

namespace TalteTra
{
    public partial class ExportToExcel
    {
        #region variables
        /// <summary>
        /// When true, export happens without any prompt; when false, the user is first asked a
        /// yes/no question.
        /// </summary>
        static bool isColourGridFromCodesSet = true;
        #endregion
        /// <summary>
        /// Returns an empty string when nothing is reported, otherwise a message from ExportToExl
        /// or an exception's text.
        /// </summary>
        public static string ExportDataGrid(DevExpress.Xpf.Grid.GridControl dGrid, string lcExcelFileName, string lcExcelSheetName, string lcReportHeader,
            string lcTelnoFen, string lcColorField, string lcColorSet, string lcVersion, int lnVerticalFreezeColumnNo = 0, System.Windows.Controls.Control ctrl = null)
        {
            try
            {
                // Colons are stripped so the time can sit in a file name, e.g. "10:15:30 AM"
                // becomes "101530 AM".
                string tsOverwrite = System.DateTime.Now.ToLongTimeString().Replace(":", ""); ;
                string tsFileName = string.Empty;
                // The marker is removed, the time appended and the marker put back, so
                // "Sales[extension]" becomes "Sales101530 AM[extension]" and repeated exports get
                // distinct names. A null name throws here and is returned by the catch.
                if (lcExcelFileName.Contains("."))
                    tsFileName = lcExcelFileName.Replace("[extension]", "") + tsOverwrite + "[extension]";
                else
                    tsFileName = lcExcelFileName.Replace("[default extension]", "") + tsOverwrite + "[default extension]";

                string exMsg = string.Empty;
                if (isColourGridFromCodesSet)
                {
                    // A grouped grid uses its view's own export, which leaves exMsg empty.
                    if (dGrid.IsGrouped)
                    {
                        ExportGroupedGridToExcelFormatted(dGrid);
                    }
                    else
                        exMsg = ExportToExl(dGrid, tsFileName, lcExcelSheetName, lcReportHeader, lcTelnoFen, lcColorField, lcColorSet, lcVersion, lnVerticalFreezeColumnNo);
                }
                else
                {
                    // Answering No skips every export and returns an empty message.
                    ErrorWindow.Result lResult = MessageHelper.Show("IS IT A MASTER GRID ? \n if yes then data will be printed as grid", "Is Master Grid", MsgBoxBtnType.YesNo);
                    if (lResult == ErrorWindow.Result.Yes)
                    {
                        // Printing only expanded groups, with summaries aligned under their
                        // columns, is set before the user picks a file.
                        if (dGrid.IsGrouped)
                        {
                            ((TableView)dGrid.View).PrintAllGroups = false;
                            ((TableView)dGrid.View).PrintGroupSummaryDisplayMode = GroupSummaryDisplayMode.AlignByColumns;

                            SaveFileDialog dlg = new SaveFileDialog();
                            dlg.DefaultExt = ".xlsx";
                            dlg.Filter = "Excel Sheets|*.xlsx| CSV Files|*.csv| HTML Pages|*.html";
                            dlg.FileName = lcExcelFileName;
                            // FilterIndex is 1-based, so the .xlsx entry is preselected.
                            dlg.FilterIndex = 1;
                            // ShowDialog returns a nullable bool, so cancel and null are handled
                            // the same way.
                            if (dlg.ShowDialog() == true)
                            {
                                Stream stream = dlg.OpenFile();
                                DocumentPreview documentPreview = new DocumentPreview();
                                PrintableControlLink link = new PrintableControlLink(((TableView)dGrid.View));
                                LinkPreviewModel model = new LinkPreviewModel(link);
                            }
                        }
                        else
                        {
                            // Unlike the first branch, this passes the name without the time
                            // suffix and shows any message as well as returning it.
                            exMsg = ExportToExl(dGrid, lcExcelFileName, lcExcelSheetName, lcReportHeader, lcTelnoFen, lcColorField, lcColorSet, lcVersion, lnVerticalFreezeColumnNo);
                            if (!string.IsNullOrWhiteSpace(exMsg))
                                MessageHelper.Show(exMsg, "Is Master Grid", ctrl);
                        }
                    }//if (lResult == ErrorWindow.Result.Yes)
                }
                return exMsg;
            }
            catch (Exception ex)
            {
                // Callers must read the returned text to learn of any failure, since exceptions do
                // not propagate.
                return ex.Message;
            }
        }

        /// <summary>
        /// Casts to EvraNex, so a grid with any other view type throws InvalidCastException.
        /// </summary>
        static void ExportGroupedGridToExcelFormatted(DevExpress.Xpf.Grid.GridControl dGrid) { ((EvraNex)dGrid.View).ExportToExcel(false); }

        /// <summary>
        /// Applies the same group print settings and save dialog as the grouped master-grid branch,
        /// but with fixed dialog values.
        /// </summary>
        static void ExportGroupedGridToFile(DevExpress.Xpf.Grid.GridControl dGrid)
        {
            ((TableView)dGrid.View).PrintAllGroups = false;
            ((TableView)dGrid.View).PrintGroupSummaryDisplayMode = GroupSummaryDisplayMode.AlignByColumns;

            SaveFileDialog dlg = new SaveFileDialog();
            dlg.DefaultExt = "[default extension]";
            dlg.Filter = "[filter]|*.*";
            dlg.FileName = "[file name]";
            dlg.FilterIndex = 1;
            if (dlg.ShowDialog() == true)
            {
                Stream stream = dlg.OpenFile();
                DocumentPreview documentPreview = new DocumentPreview();
                PrintableControlLink link = new PrintableControlLink(((TableView)dGrid.View));
                LinkPreviewModel model = new LinkPreviewModel(link);
            }
        }
    }
}//namespace TalteTra
