using System;
using System.Collections.Generic;
using System.IO;
using System.Windows;
using AppControls;
using DevExpress.Export;
using DevExpress.XtraPrinting;
using DevExpress.XtraPrinting.Export;
using DevExpress.XtraPrinting.Localization;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;

namespace TalteTra
{
    /// <summary>
    /// Export To Excel, CSV and PDF
    /// </summary>
    public partial class ExportToExcel
    {
        /// <summary>
        /// Export Grids With Same Columns To Excel
        /// </summary>
        /// <param name="ListGrid"></param>
        /// <param name="_ExcelFileName"></param>
        /// <param name="_ReportHeader"></param>
        /// <param name="_TelnoFen"></param>
        /// <param name="_VerticalFreezeColumnNo"></param>
        public static string ExportDataGrids(List<GridControl> ListGrid, string _ExcelFileName, List<string> ListsheetNames, string _ReportHeader, string _TelnoFen, string _ColorField, string _ColorSet, string _Version, int _VerticalFreezeColumnNo = 0)
        {
            // Any exception from the export is returned as its message instead of being thrown, so
            // callers check the returned string rather than catching.
            try
            {
                string ErrorMsg = string.Empty;

                ErrorMsg = ExportGridToExcel(ListGrid, _ExcelFileName, ListsheetNames, _ReportHeader, _TelnoFen, _ColorField, _ColorSet, _Version, _VerticalFreezeColumnNo);
                // A dialog appears only for a non-blank message, and an empty string comes back
                // with no dialog.
                if (!string.IsNullOrWhiteSpace(ErrorMsg))
                    MessageHelper.Show(ErrorMsg);

                return ErrorMsg;
            }
            catch (Exception ex)
            {
                return ex.Message;
            }
        }

        /// <summary>
        /// Each grid goes through ExportToExl with its own sheet name, in list order. The first
        /// result other than "Processed with No Errors" (a cancelled dialog gives "") stops the run
        /// and is returned.
        /// </summary>
        static string ExportGridToExcel(List<GridControl> ListGrid, string _ExcelFileName, List<string> ListsheetNames, string _ReportHeader, string _TelnoFen, string _ColorField, string _ColorSet, string _Version, int _VerticalFreezeColumnNo)
        {
            string ErrorMsg = string.Empty;
            for (int i = 0; i < ListGrid.Count; i++)
            {
                ErrorMsg = ExportToExl(ListGrid[i], _ExcelFileName, ListsheetNames[i], _ReportHeader, _TelnoFen, _ColorField, _ColorSet, _Version, _VerticalFreezeColumnNo);
                if (ErrorMsg != "Processed with No Errors")
                    break;
            }
            return ErrorMsg;
        }

        public static bool ShouldOpenExportedFile()
        {
            // Only a Yes answer returns true. The question and caption come from the DevExpress
            // preview localizer.
            return DXMessageBox.Show(PreviewLocalizer.GetString(PreviewStringId.Msg_OpenFileQuestion), PreviewLocalizer.GetString(PreviewStringId.Msg_OpenFileQuestionCaption), MessageBoxButton.YesNo, System.Windows.MessageBoxImage.Question) == MessageBoxResult.Yes;
        }

        //Add custom report footer of the grid
        static void AddCustomSummary(GridControl grid, StreamWriter writer)
        {
            if (grid != null && grid.ItemsSource != null)
            {
                // Only an EvraNex with a non-blank CustomReportFooter writes a footer. Any
                // other view, a null grid or an empty source writes nothing.
                if (grid.View is AppControls.EvraNex && !string.IsNullOrWhiteSpace((grid.View as AppControls.EvraNex).CustomReportFooter))
                {
                    string footer = (grid.View as AppControls.EvraNex).CustomReportFooter;
                    writer.WriteLine(TalteTra.LDStringManager.Grid_SummaryHeader);
                    writer.WriteLine(TalteTra.LDStringManager.Grid_SummarySpacer);
                    writer.WriteLine(TalteTra.LDStringManager.Grid_SummaryRowHeader);
                    // Each '|'-separated part becomes one summary row, wrapped in the pre- and
                    // post-row text. For example, "A|B" writes two rows after the three header
                    // lines.
                    for (int i = 0; i < (footer.Split('|').Length); i++)
                    {
                        if (!string.IsNullOrWhiteSpace(footer))
                            writer.WriteLine(TalteTra.LDStringManager.Grid_SummaryPreRow + footer.Split('|').GetValue(i).ToString() + TalteTra.LDStringManager.Grid_SummaryPostRow);
                    }
                }
            }
        }
    }
}
