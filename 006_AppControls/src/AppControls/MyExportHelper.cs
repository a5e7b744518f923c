/*
 * Writes the rows of a DevExpress grid to an Excel XML Spreadsheet file, then opens that file in
 * Excel through COM interop. Create builds a helper from the grid and the list of export columns,
 * and ExportToExcel does the whole job in one pass. It fills a style template from the
 * ExcelSettings resource, then adds column widths, the heading rows from GetPrintHeaderDetails and
 * a header row. Next it writes either group rows with their summaries or plain data rows, then an
 * optional total row and the footer from exportFooterData. getCellValue turns each grid cell into
 * the text and style that go into the sheet, and the text is collected in a StringBuilder and
 * written to the file in pieces as it grows.
 */
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows;

namespace AppControls
{
    /// <summary>
    /// Class for custom excel export
    /// </summary>
    public class MyExportHelper
    {
        /// <summary>
        /// Style values read from the application resource ExcelSettings at construction. The as
        /// cast leaves this null when the resource is missing or of another type, and ExportToExcel
        /// then fails the first time it uses it.
        /// </summary>
        private ExcelSettings m_ExcelSetting = null;

        /// <summary>
        /// Initial capacity, in characters, of every StringBuilder that collects worksheet text.
        /// </summary>
        private const int CellBreakByte = 5000000;

        /// <summary>
        /// Capacity, in characters, at which the collected text is written to the file and a new
        /// builder is started. It is checked once per grid row.
        /// </summary>
        private const int WorkbookBreakByte = 20000000;

        /// <summary>
        /// Grid whose rows, groups and summaries are exported. ExportToExcel collapses its groups,
        /// and the grid stays collapsed afterwards.
        /// </summary>
        private DevExpress.Xpf.Grid.GridControl m_gridControl = null;

        /// <summary>
        /// Export list. Its order, FieldName, HeaderText and ColumnWidth drive the column widths,
        /// the header row and the cells of data rows. Group caption rows and total rows instead
        /// walk the grid's own visible columns.
        /// </summary>
        private List<ExcelColumnSettings> m_ExportColumns = null;


        /// <summary>
        /// Only stores its inputs and reads the settings resource. Nothing is written until
        /// ExportToExcel runs.
        /// </summary>
        public MyExportHelper(DevExpress.Xpf.Grid.GridControl vGridControl, List<ExcelColumnSettings> vExcelColumnSettings)
        {
            m_ExcelSetting = Application.Current.Resources["ExcelSettings"] as ExcelSettings;
            m_ExportColumns = vExcelColumnSettings;
            m_gridControl = vGridControl;

        }

        /// <summary>
        /// Entry point: builds a helper for the grid and exports to vDefaultFileName, taking the
        /// custom header and client id from the grid's view.
        /// </summary>
        public static void Create(DevExpress.Xpf.Grid.GridControl vGridControl, List<ExcelColumnSettings> vExcelColumnSettings, string vDefaultFileName)
        {
            try
            {
                MyExportHelper obj = new MyExportHelper(vGridControl, vExcelColumnSettings);
                // The grid's View must be an EvraNex, or this cast throws. It supplies the
                // custom header and the client id.
                obj.ExportToExcel(vDefaultFileName, ((EvraNex)vGridControl.View).CustomReportHeader, ((EvraNex)vGridControl.View).ClientIDForReport);
            }
            catch (Exception ex)
            {
                // Rethrows, so any failure that ExportToExcel does not handle itself reaches the
                // caller.
                throw ex;
            }

        }

        /// <summary>
        /// Writes in a fixed order: style block, worksheet and table start, column widths, heading
        /// rows, header row, body rows, total row, footer. Only IOException is handled here, by a
        /// message; any other exception propagates.
        /// </summary>
        public void ExportToExcel(string vDefaultFileName, string vCustomHeader, string vClientCode)
        {
            try
            {
                string line = string.Empty;
                StreamWriter file = null;
                // The target folder is a fixed subfolder of the user's Personal (Documents)
                // folder, created on first use.
                string _FullPath = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) + @"\MediShield";

                if (!Directory.Exists(_FullPath))
                {
                    var dir = System.IO.Directory.CreateDirectory(_FullPath);
                }

                // The file name is appended with no separator, so it must begin with one. For
                // example, a vDefaultFileName of \Report.xls yields
                // ...\Documents\(subfolder)\Report.xls.
                _FullPath = _FullPath + vDefaultFileName;
                // StreamWriter replaces any existing file of that name. If the file is locked, for
                // example because it is open in Excel, the IOException lands in the catch at the
                // end of the method.
                file = new System.IO.StreamWriter(_FullPath);

                // All worksheet text goes through this builder and reaches the file in pieces; see
                // WorkbookBreakByte.
                StringBuilder WorksheetString = new StringBuilder(CellBreakByte);
                // The style template is read whole as text from a resource in another assembly. It
                // is written first and followed by </Styles>, and the footer closes Workbook. The
                // template must therefore supply everything up to the open Styles element,
                // including the declarations for the ss and x prefixes used below.
                Uri uri = new Uri(@"pack://application:,,,/TortaNia;component/Resources/StyleFile.txt", UriKind.Absolute);
                System.Windows.Resources.StreamResourceInfo info = Application.GetResourceStream(uri);
                StreamReader srd = new StreamReader(info.Stream);
                string strs = srd.ReadToEnd();
                List<GridColumn> GroupedCols = new List<GridColumn>();
                int GroupCnt = 0;



                // GroupedCols lists the view's grouped columns in order, so GroupedCols[k] is the
                // column grouped at level k. GroupCnt stays 0 when the grid is not grouped.
                if (m_gridControl.IsGrouped)
                {
                    GroupedCols = ((EvraNex)m_gridControl.View).GroupedColumns.ToList();
                    GroupCnt = GroupedCols.Count();
                }

                // Placeholders in the template are filled from ExcelSettings: font sizes as
                // numbers and colours converted by MyMethods.ConvertColorToRGB.
                strs = strs.Replace("##ColHFontSize##", m_ExcelSetting.HeaderFSize.ToString());
                strs = strs.Replace("##ColFontSize##", m_ExcelSetting.ColFSize.ToString());
                strs = strs.Replace("##RowFontSize##", m_ExcelSetting.RowFSize.ToString());
                strs = strs.Replace("##ColHeaderBg##", MyMethods.ConvertColorToRGB(m_ExcelSetting.ColHeaderB));
                strs = strs.Replace("##RowEvenBg##", MyMethods.ConvertColorToRGB(m_ExcelSetting.RowEvenB));
                strs = strs.Replace("##RowOddBg##", MyMethods.ConvertColorToRGB(m_ExcelSetting.RowOddB));
                strs = strs.Replace("##RowOddGroupHeaderBg##", MyMethods.ConvertColorToRGB(m_ExcelSetting.HeaderF));
                strs = strs.Replace("##RowGroupHeaderBg##", MyMethods.ConvertColorToRGB(m_ExcelSetting.ColHeaderF));

                WorksheetString.AppendLine(strs);

                WorksheetString.AppendLine("</Styles>");

                // consructing Excel document-worksheet element
                WorksheetString.AppendLine(string.Format("<Worksheet ss:Name=\"Sheet1\">" +
                                            "<Table ss:ExpandedRowCount=\"{0}\" ss:ExpandedColumnCount=\"16384\" x:FullColumns=\"1\" x:FullRows=\"1\">",
                (m_gridControl.IsGrouped ? (m_ExportColumns.Count + GroupCnt) : (m_ExportColumns.Count))));


                // One Column element per export entry that has a FieldName, in list order. A width
                // of 0 or less falls back to 100.
                for (int i = 0; i < m_ExportColumns.Count; i++)
                {
                    if (!string.IsNullOrWhiteSpace(m_ExportColumns[i].FieldName))
                    {
                        int ColW = 100;
                        if (m_ExportColumns[i].ColumnWidth > 0) ColW = m_ExportColumns[i].ColumnWidth;
                        WorksheetString.AppendLine(@"<Column ss:Width=""" + ColW + @"""/>");
                    }
                }

                // The heading rows (company, addresses, custom header or period and title, client
                // code) come before the column header row.
                WorksheetString.AppendLine(GetPrintHeaderDetails(vDefaultFileName, vCustomHeader, vClientCode));
                WorksheetString.AppendLine(@"<Row ss:AutoFitHeight=""0""  >");


                // Header row with one s90 cell per export entry. When grouped, the first header
                // merges across GroupedCols.Count - 1 extra cells so it sits above the indent
                // cells of group rows. With two grouped columns MergeAcross is 1, so the header
                // spans two cells.
                for (int i = 0; i < m_ExportColumns.Count; i++)
                {
                    if (i == 0 & m_gridControl.IsGrouped)
                    {
                        WorksheetString.AppendLine(@"<Cell ss:MergeAcross=""" + (GroupedCols.Count - 1) + @""" ss:StyleID=""s90""><Data ss:Type=""String""" + @">" + m_ExportColumns[i].HeaderText + @"</Data></Cell>");
                    }
                    else
                    {
                        WorksheetString.AppendLine(@"<Cell  ss:StyleID=""s90""><Data ss:Type=""String""" + @">" + m_ExportColumns[i].HeaderText + @"</Data></Cell>");
                    }

                }
                WorksheetString.AppendLine("</Row>");

                // Exporting cells element data
                m_gridControl.CollapseAllGroups();

                string WSBuf = WorksheetString.ToString();

                int cntr = 0;
                int visibleRowCnt = 0;
                // The count is taken after CollapseAllGroups, so it reflects the collapsed layout,
                // and both loops below walk only the rows visible at that point.
                visibleRowCnt = m_gridControl.VisibleRowCount;

                // Grouped export: each visible row is either a data row or a group row, told apart
                // by its row level.
                if (m_gridControl.IsGrouped)
                {
                    int vLevel = 0;
                    string rowstyle;
                    int RowLevel;
                    for (int i = 0; i < visibleRowCnt; i++)
                    {
                        // Capacity starts at CellBreakByte and grows as text is appended. Once it
                        // reaches WorkbookBreakByte, the text so far is written out and a fresh
                        // builder replaces it. Whatever is left is written after the loops.
                        if (WorksheetString.Capacity >= WorkbookBreakByte)
                        {
                            file.Write(WorksheetString.ToString());
                            WorksheetString = new StringBuilder(CellBreakByte);
                        }
                        // cntr counts rows from 1, so the first row gets s94 and later rows
                        // alternate s93 and s94. The total row reuses the style that matches the
                        // final cntr.
                        cntr++;
                        rowstyle = ((cntr % 2 == 0) ? "s93" : "s94");
                        dynamic HoldValue = null;
                        dynamic GroupValue = null;

                        // Level GroupCnt is the data level below all groups. With two grouped
                        // columns, levels 0 and 1 are group rows and level 2 is a data row.
                        RowLevel = m_gridControl.GetRowLevelByVisibleIndex(i);

                        try
                        {
                            HoldValue = null;
                            if (RowLevel == GroupCnt) //not Group Total Row
                            {
                                int iColcnt = 0;
                                WorksheetString.AppendLine(@"<Row ss:AutoFitHeight=""0""  >");
                                foreach (ExcelColumnSettings vColumn in m_ExportColumns)
                                {
                                    try
                                    {
                                        // getCellValue returns the cell text and may add _Total to
                                        // rowstyle for numeric values. Every cell in this branch
                                        // is still written as a String, escaped with
                                        // SecurityElement.Escape.
                                        getCellValue(vLevel, vColumn.FieldName, out HoldValue, rowstyle, out rowstyle);

                                        if (iColcnt == 0)
                                        {
                                            // The inner string.Format fills in the style, the
                                            // newline and the merge span, and turns {{0}} into
                                            // {0}. The value is therefore a format argument of
                                            // AppendFormat, and braces inside it are not parsed.
                                            // The first cell merges across GroupCnt - 1 extra
                                            // cells, never fewer than 0, to line up under the
                                            // header.
                                            WorksheetString.AppendFormat(string.Format(@"<Cell ss:MergeAcross=""{2}"" ss:StyleID=""{0}""><Data ss:Type=""String"">{{0}}</Data></Cell>{1}", rowstyle, Environment.NewLine, (GroupCnt - 1) < 0 ? 0 : GroupCnt - 1), System.Security.SecurityElement.Escape(HoldValue));
                                        }
                                        else
                                        {
                                            WorksheetString.AppendFormat(string.Format(@"<Cell ss:StyleID=""{0}""><Data ss:Type=""String"">{{0}}</Data></Cell>{1}", rowstyle, Environment.NewLine), System.Security.SecurityElement.Escape(HoldValue));
                                        }

                                        // Removes any suffix getCellValue added, so the next cell
                                        // starts from the alternating base style.
                                        rowstyle = rowstyle.Replace("_Total", string.Empty);

                                        iColcnt++;
                                    }
                                    catch (Exception ex)
                                    {
                                        throw;
                                    }


                                }//foreach (ExcelColumnSettings vColumn in m_ExportColumns)
                                WorksheetString.AppendLine(@"</Row>");
                                // vLevel counts every row this loop writes, data or group, and is
                                // the index that data rows pass to getCellValue.
                                vLevel++;
                            }
                            else
                            {
                                // Group row: RowLevel blank cells indent it, so a level-1 group
                                // row starts with one empty cell.
                                WorksheetString.AppendLine(@"<Row ss:AutoFitHeight=""0""  >");
                                // AppendFormat with an empty argument list works only because the
                                // repeated cell text contains no braces.
                                WorksheetString.AppendFormat(string.Concat(Enumerable.Repeat(string.Format(@"<Cell><Data ss:Type=""String""></Data></Cell>{0}", Environment.NewLine), RowLevel)), new object[0]);

                                // The group's value is read through its row handle from the column
                                // grouped at this level.
                                getCellValue(m_gridControl.GetRowHandleByVisibleIndex(i), GroupedCols[RowLevel].FieldName, out GroupValue, rowstyle, out rowstyle);

                                // j counts the visible columns seen before the first column that
                                // carries a group summary. matched turns true once the caption
                                // cell for the group value has been written.
                                int j = 0;
                                bool matched = false;

                                // With group summaries, the caption cell goes before the first
                                // summarised column and every summary gets its own cell. Without
                                // them, the caption alone fills the row.
                                if (m_gridControl.GroupSummary.Count > 0)
                                {
                                    // Walks the grid's visible, non-grouped columns in collection
                                    // order, not m_ExportColumns.
                                    foreach (GridColumn vCol in m_gridControl.Columns.Where(h => h.Visible && h.GroupIndex == -1))
                                    {
                                        bool Found = false;
                                        HoldValue = string.Empty;
                                        for (int l = 0; l < m_gridControl.GroupSummary.Count; l++)
                                        {

                                            if (vCol.FieldName == m_gridControl.GroupSummary[l].FieldName)
                                            {
                                                // On the first match after at least one column
                                                // without a summary, the caption "Header value" is
                                                // written, merged across the columns before.
                                                // Example: one grouped column at level 0 and a
                                                // summary only on the third column. j reaches 2 and
                                                // MergeAcross is j - 1 = 1, so the caption spans the
                                                // first two columns and the summary lands in the
                                                // third. With more than one group the span is j -
                                                // RowLevel, floored at 0.
                                                if (j > 0 && (!matched))
                                                {
                                                    rowstyle = rowstyle.Replace("_Total", string.Empty);

                                                    WorksheetString.AppendFormat(string.Format(@"<Cell ss:MergeAcross=""{2}"" ss:StyleID=""{0}""><Data ss:Type=""String"">{{0}}</Data></Cell>{1}", rowstyle, Environment.NewLine, (GroupCnt > 1 ? ((j - RowLevel) >= 0 ? (j - RowLevel) : 0) : (j - 1))), System.Security.SecurityElement.Escape(((DevExpress.Xpf.Grid.BaseColumn)(GroupedCols[RowLevel])).Header + " " + GroupValue));
                                                    j = 0;
                                                    matched = true;
                                                    // GroupValue is cleared so that later summary cells,
                                                    // which write GroupValue + HoldValue, carry only the
                                                    // summary text. If the first column itself has a
                                                    // summary, j is 0, so this block is skipped and the
                                                    // group value is prefixed to that summary's text.
                                                    GroupValue = string.Empty;
                                                }

                                                // The summary value for this group row and summary
                                                // item is turned into text, with a blank value
                                                // giving an empty string. GetGroupSummaryValue is
                                                // queried again for each type check below.
                                                HoldValue = string.IsNullOrWhiteSpace(Convert.ToString(m_gridControl.GetGroupSummaryValue(m_gridControl.GetRowHandleByVisibleIndex(i), m_gridControl.GroupSummary[l]))) ? string.Empty : Convert.ToString(m_gridControl.GetGroupSummaryValue(m_gridControl.GetRowHandleByVisibleIndex(i), m_gridControl.GroupSummary[l]));
                                                // Values that are not string, DateTime or bool, null
                                                // included, go out as Number cells with the _Total
                                                // style; the rest go out as String cells.
                                                if (!(m_gridControl.GetGroupSummaryValue(m_gridControl.GetRowHandleByVisibleIndex(i), m_gridControl.GroupSummary[l]) is string) && !(m_gridControl.GetGroupSummaryValue(m_gridControl.GetRowHandleByVisibleIndex(i), m_gridControl.GroupSummary[l]) is DateTime) && !(m_gridControl.GetGroupSummaryValue(m_gridControl.GetRowHandleByVisibleIndex(i), m_gridControl.GroupSummary[l]) is bool))
                                                {
                                                    rowstyle = rowstyle + "_Total";
                                                    WorksheetString.AppendFormat(string.Format(@"<Cell ss:StyleID=""{0}""><Data ss:Type=""Number"">{{0}}</Data></Cell>{1}", rowstyle, Environment.NewLine), GroupValue + HoldValue);
                                                }
                                                else
                                                {
                                                    WorksheetString.AppendFormat(string.Format(@"<Cell ss:StyleID=""{0}""><Data ss:Type=""String"">{{0}}</Data></Cell>{1}", rowstyle, Environment.NewLine), GroupValue + HoldValue);
                                                }
                                                rowstyle = rowstyle.Replace("_Total", string.Empty);
                                                Found = true;
                                            }



                                        }
                                        // j grows only until the first summary match. After that
                                        // it stays 0, which the blank-cell case below relies on.
                                        if (!matched)
                                        {
                                            j++;
                                        }
                                        else
                                        {
                                            // Once the caption is written, a column with no
                                            // summary still gets an empty cell, so the following
                                            // summary cells stay under their own columns.
                                            if (matched && j == 0 && (!Found))
                                            {
                                                WorksheetString.AppendFormat(string.Format(@"<Cell ss:StyleID=""{0}""><Data ss:Type=""String"">{{0}}</Data></Cell>{1}", rowstyle, Environment.NewLine), string.Empty);
                                            }
                                        }
                                    }
                                }
                                else
                                {
                                    // Without group summaries, the caption "Header value" merges
                                    // across RowLevel extra cells, for example 1 at level 1.
                                    WorksheetString.AppendFormat(string.Format(@"<Cell ss:MergeAcross=""{2}"" ss:StyleID=""{0}""><Data ss:Type=""String"">{{0}}</Data></Cell>{1}", rowstyle, Environment.NewLine, RowLevel), System.Security.SecurityElement.Escape(((DevExpress.Xpf.Grid.BaseColumn)(GroupedCols[RowLevel])).Header + " " + GroupValue));
                                }
                                // Clears any _Total left by getCellValue on the group value before
                                // the next row.
                                rowstyle = rowstyle.Replace("_Total", string.Empty);
                                vLevel++;
                                WorksheetString.AppendLine(@"</Row>");
                            }




                        }
                        catch (Exception ex)
                        {
                            // In the grouped export a failing row aborts the whole export. The
                            // plain export below instead reports the error and carries on.
                            throw;
                        }
                    }


                    // Total row for the grouped export: GroupCnt - 1 blank styled cells holding a
                    // non-breaking space, then one cell per visible non-grouped column.
                    if (m_gridControl.TotalSummary.Count > 0)
                    {
                        rowstyle = ((cntr % 2 == 0) ? "s93" : "s94");

                        WorksheetString.AppendLine(@"<Row ss:AutoFitHeight=""0""  >");
                        WorksheetString.AppendFormat(string.Concat(Enumerable.Repeat(string.Format(@"<Cell ss:StyleID=""{1}""><Data ss:Type=""String"">&#160;</Data></Cell>{0}", Environment.NewLine, rowstyle), (GroupCnt - 1) < 0 ? 0 : GroupCnt - 1)), new object[0]);

                        foreach (GridColumn vCol in m_gridControl.Columns.Where(h => h.Visible && h.GroupIndex == -1))
                        {
                            // The column with FieldName Proceed is left out of total rows.
                            if (vCol.FieldName != "Proceed")
                            {
                                string str = string.Empty;
                                str = string.IsNullOrWhiteSpace(vCol.TotalSummaryText) ? string.Empty : vCol.TotalSummaryText;

                                // Empty summary text gives an empty String cell. Any other summary
                                // text is written unchanged into a Number cell with the _Total
                                // style.
                                if (string.IsNullOrWhiteSpace(str))
                                {
                                    WorksheetString.AppendFormat(string.Format(@"<Cell ss:StyleID=""{0}""><Data ss:Type=""String"">{{0}}</Data></Cell>{1}", rowstyle, Environment.NewLine), str);
                                }
                                else
                                {
                                    rowstyle = rowstyle + "_Total";
                                    WorksheetString.AppendFormat(string.Format(@"<Cell ss:StyleID=""{0}""><Data ss:Type=""Number"">{{0}}</Data></Cell>{1}", rowstyle, Environment.NewLine), str);
                                }
                                rowstyle = rowstyle.Replace("_Total", string.Empty);
                            }

                        }
                        WorksheetString.AppendLine(@"</Row>");
                    }
                }
                else
                {
                    // Plain export: one row per visible row, with cells in m_ExportColumns order
                    // and values read by visible index i.
                    for (int i = 0; i < visibleRowCnt; i++)
                    {
                        // Same flush rule as in the grouped loop.
                        if (WorksheetString.Capacity >= WorkbookBreakByte)
                        {
                            file.Write(WorksheetString.ToString());
                            WorksheetString = new StringBuilder(CellBreakByte);
                        }
                        cntr++;

                        string rowstyle = ((cntr % 2 == 0) ? "s93" : "s94");
                        dynamic HoldValue = null;
                        int rowno = m_gridControl.GetRowHandleByVisibleIndex(i);
                        try
                        {
                            HoldValue = null;
                            WorksheetString.AppendLine(@"<Row ss:AutoFitHeight=""0""  >");
                            foreach (ExcelColumnSettings vColumn in m_ExportColumns)
                            {
                                try
                                {

                                    HoldValue = null;

                                    // An export entry with a blank FieldName writes no cell, just
                                    // as it gets no width in the column-width loop.
                                    if (!string.IsNullOrWhiteSpace(vColumn.FieldName))
                                    {

                                        getCellValue(i, vColumn.FieldName, out HoldValue, rowstyle, out rowstyle);

                                        // Underlying string, DateTime and bool values become
                                        // String cells. Everything else, including null, becomes a
                                        // Number cell. String cells are XML-escaped and Number cells
                                        // have their angle brackets escaped, so the text cannot break
                                        // the XML.
                                        if (m_gridControl.GetCellValue(i, m_gridControl.Columns[vColumn.FieldName]) != null && (m_gridControl.GetCellValue(i, m_gridControl.Columns[vColumn.FieldName]).GetType() == typeof(string)
                                                                        || m_gridControl.GetCellValue(i, m_gridControl.Columns[vColumn.FieldName]).GetType() == typeof(DateTime)
                                                                        || m_gridControl.GetCellValue(i, m_gridControl.Columns[vColumn.FieldName]).GetType() == typeof(bool)))
                                        {
                                            WorksheetString.AppendFormat(string.Format(@"<Cell ss:StyleID=""{0}""><Data ss:Type=""String"">{{0}}</Data></Cell>{1}", rowstyle, Environment.NewLine), System.Security.SecurityElement.Escape(HoldValue));
                                        }
                                        else
                                        {
                                            // An empty value, such as a null cell, also gets the
                                            // _Total style. Numeric values already carry it from
                                            // getCellValue.
                                            if (string.IsNullOrWhiteSpace(HoldValue))
                                                rowstyle = rowstyle + "_Total";
                                            WorksheetString.AppendFormat(string.Format(@"<Cell ss:StyleID=""{0}""><Data ss:Type=""Number"">{{0}}</Data></Cell>{1}", rowstyle, Environment.NewLine), HoldValue.Replace("<", "&lt;").Replace(">", "&gt;"));
                                        }
                                        // Resets the style so the next cell starts from the
                                        // alternating base style.
                                        rowstyle = rowstyle.Replace("_Total", string.Empty);
                                    }

                                }
                                catch (Exception ex)
                                {
                                    throw;
                                }


                            }//foreach (ExcelColumnSettings vColumn in m_ExportColumns)
                            WorksheetString.AppendLine(@"</Row>");

                        }
                        catch (Exception ex)
                        {
                            // The failing row's message is shown and the loop goes on with the
                            // next row.
                            MessageBoxResult mres = MessageBox.Show(ex.Message);
                        }
                    }

                    // Total row for the plain export, covering every visible column except
                    // Proceed, in grid column order.
                    if (m_gridControl.TotalSummary.Count > 0)
                    {
                        string rowstyle = ((cntr % 2 == 0) ? "s93" : "s94");

                        WorksheetString.AppendLine(@"<Row ss:AutoFitHeight=""0""  >");


                        foreach (GridColumn vCol in m_gridControl.Columns.Where(h => h.Visible))
                        {
                            if (vCol.FieldName != "Proceed")
                            {
                                string str = string.Empty;
                                double totalValue = 0;
                                str = string.IsNullOrWhiteSpace(vCol.TotalSummaryText) ? string.Empty : vCol.TotalSummaryText;
                                // Summary text that parses as a double under the current culture
                                // becomes a Number cell with the _Total style; for example, 1250.5
                                // becomes a Number cell. Text that does not parse stays a String
                                // cell.
                                bool isNumericTotal = double.TryParse(str, out totalValue);
                                if (!isNumericTotal)
                                {

                                    WorksheetString.AppendFormat(string.Format(@"<Cell ss:StyleID=""{0}""><Data ss:Type=""String"">{{0}}</Data></Cell>{1}", rowstyle, Environment.NewLine), str);
                                }
                                else
                                {
                                    rowstyle = rowstyle + "_Total";

                                    // The parsed double is written rather than the original text,
                                    // and AppendFormat formats it with the current culture.
                                    WorksheetString.AppendFormat(string.Format(@"<Cell ss:StyleID=""{0}""><Data ss:Type=""Number"">{{0}}</Data></Cell>{1}", rowstyle, Environment.NewLine), totalValue);
                                }
                                rowstyle = rowstyle.Replace("_Total", string.Empty);
                            }

                        }
                        WorksheetString.AppendLine(@"</Row>");
                    }
                }


                // Writes whatever the builder still holds after the last flush.
                if (WorksheetString.Length > 0)
                {
                    file.Write(WorksheetString.ToString());
                }

                // Closing the attributes and writing XML file footer element 
                file.Write(exportFooterData());
                // Closing flushes the writer and releases the file before Excel is asked to open
                // it.
                file.Close();

                Microsoft.Office.Interop.Excel.Application oXL;
                Microsoft.Office.Interop.Excel._Workbook oWB;
                // Starts a COM instance from the CLSID, casts it to the interop Excel Application
                // and makes it visible so the user sees the workbook.
                oXL = (Microsoft.Office.Interop.Excel.Application)Activator.CreateInstance(Type.GetTypeFromCLSID(new Guid("00024500-0000-0000-C000-000000000046")));

                oXL.Visible = true;
                Microsoft.Office.Interop.Excel.Workbooks wbs = oXL.Workbooks;
                // Opens the written file with every optional parameter passed as Missing.Value, so
                // Excel's defaults apply.
                oWB = wbs.Open(_FullPath, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value);
            }
            catch (IOException ex)
            {
                // Any IOException raised in the method ends up here and is shown with a hint that
                // the file may be open. The method then returns normally.
                ErrorWindow.Result result = MessageHelper.Show(ex.Message + " : This Excel file may be open, please close the file and then try.");

            }
        }


        /// <summary>
        /// Builds the heading rows in this order: the company name, each non-blank address line,
        /// the custom header split into lines, and the client code if given. Only when there is no
        /// custom header are the period and the DefaultFilName title added. Every cell uses style
        /// s62 and merges across 8 extra columns and down 2 extra rows.
        /// </summary>
        static string GetPrintHeaderDetails(string DefaultFilName, string CustomHeader, string ClientCode)
        {

            // <br> markers become line breaks, so a custom header of "Line A<br>Line B" later
            // yields two rows.
            if (!string.IsNullOrWhiteSpace(CustomHeader))
                CustomHeader = CustomHeader.Replace("<br>", Environment.NewLine);

            StringBuilder str = new StringBuilder();
            str.AppendLine(@"<Row ss:AutoFitHeight=""0""  >");


            //use Customer Report Header if exists, else use the default header.
            str.AppendLine(string.Format(@"<Cell ss:MergeAcross=""8"" ss:MergeDown=""2"" ss:StyleID=""s62""><Data ss:Type=""String"">{0}</Data></Cell>", MySettings.CurrCompany));
            str.AppendLine(@"</Row>");

            // An address row is written only when its setting is non-blank, so anywhere from none
            // to all three can appear.
            if (!string.IsNullOrWhiteSpace(MySettings.CurrCompanyAddress1))
            {
                str.AppendLine(@"<Row ss:AutoFitHeight=""0""  >");
                str.AppendLine(string.Format(@"<Cell ss:MergeAcross=""8"" ss:MergeDown=""2"" ss:StyleID=""s62""><Data ss:Type=""String"">{0}</Data></Cell>", MySettings.CurrCompanyAddress1));
                str.AppendLine(@"</Row>");
            }

            if (!string.IsNullOrWhiteSpace(MySettings.CurrCompanyAddress2))
            {
                str.AppendLine(@"<Row ss:AutoFitHeight=""0""  >");
                str.AppendLine(string.Format(@"<Cell ss:MergeAcross=""8"" ss:MergeDown=""2"" ss:StyleID=""s62""><Data ss:Type=""String"">{0}</Data></Cell>", MySettings.CurrCompanyAddress2));
                str.AppendLine(@"</Row>");
            }

            if (!string.IsNullOrWhiteSpace(MySettings.CurrCompanyAddress3))
            {
                str.AppendLine(@"<Row ss:AutoFitHeight=""0""  >");
                str.AppendLine(string.Format(@"<Cell ss:MergeAcross=""8"" ss:MergeDown=""2"" ss:StyleID=""s62""><Data ss:Type=""String"">{0}</Data></Cell>", MySettings.CurrCompanyAddress3));
                str.AppendLine(@"</Row>");
            }


            if (!string.IsNullOrWhiteSpace(CustomHeader))
            {
                // Splitting on \n gives one heading row per line of the custom header.
                string[] sPrts = CustomHeader.Split('\n');
                foreach (string sHeader in sPrts)
                {
                    str.AppendLine(@"<Row ss:AutoFitHeight=""0""  >");
                    str.AppendLine(string.Format(@"<Cell ss:MergeAcross=""8"" ss:MergeDown=""2"" ss:StyleID=""s62""><Data ss:Type=""String"">{0}</Data></Cell>", sHeader));
                    str.AppendLine(@"</Row>");
                }
            }

            if (!string.IsNullOrWhiteSpace(ClientCode))
            {
                str.AppendLine(@"<Row ss:AutoFitHeight=""0""  >");
                str.AppendLine(string.Format(@"<Cell ss:MergeAcross=""8"" ss:MergeDown=""2"" ss:StyleID=""s62""><Data ss:Type=""String"">Client #/HIN #/SSN # : {0}</Data></Cell>", ClientCode));
                str.AppendLine(@"</Row>");
            }


            // The period and title rows appear only when no custom header was given.
            if (string.IsNullOrWhiteSpace(CustomHeader))
            {
                str.AppendLine(@"<Row ss:AutoFitHeight=""0""  >");
                str.AppendLine(string.Format(@"<Cell ss:MergeAcross=""8"" ss:MergeDown=""2"" ss:StyleID=""s62""><Data ss:Type=""String"">Period : {0}</Data></Cell>", MySettings.CurrFinancialYear));
                str.AppendLine(@"</Row>");
            }

            if (string.IsNullOrWhiteSpace(CustomHeader))
            {
                str.AppendLine(@"<Row ss:AutoFitHeight=""0""  >");
                str.AppendLine(string.Format(@"<Cell ss:MergeAcross=""8"" ss:MergeDown=""2"" ss:StyleID=""s62""><Data ss:Type=""String"">{0}</Data></Cell>", DefaultFilName));
                str.AppendLine(@"</Row>");

            }


            return str.ToString();
        }



        /// <summary>
        /// Turns one grid cell into export text in mHoldValue, passes the style through to
        /// mRowStyle and adds _Total for numeric cells. index goes to GetCellValue unchanged;
        /// callers pass a visible index, a row handle or vLevel. The resulting text is never null.
        /// </summary>
        private void getCellValue(int index, string Columnname, out dynamic mHoldValue, string rowstyle, out string mRowStyle)
        {


            mHoldValue = null;
            mRowStyle = rowstyle;
            // DateTime values are written as yyyy-MM-dd, and the default DateTime value becomes
            // empty. This check comes before the check-box branch.
            if (m_gridControl.GetCellValue(index, m_gridControl.Columns[Columnname]) != null && m_gridControl.GetCellValue(index, m_gridControl.Columns[Columnname]).GetType() == typeof(DateTime))
            {
                var dtVal = Convert.ToDateTime(m_gridControl.GetCellValue(index, m_gridControl.Columns[Columnname]));
                mHoldValue = dtVal.ToString("yyyy-MM-dd");
                if (mHoldValue.Length == 10 && mHoldValue.Substring(0, 10).Equals("0001-01-01")) mHoldValue = "";

            }

            else if (((BaseColumn)m_gridControl.Columns[Columnname]).EditSettings != null && ((BaseEditSettings)((BaseColumn)m_gridControl.Columns[Columnname]).EditSettings).GetType() == typeof(DevExpress.Xpf.Editors.Settings.CheckEditSettings))
            {

                // Check-box column, meaning its EditSettings type is exactly CheckEditSettings: a
                // numeric value yields 0. A string yields 1 only for TRUE in any case or for 1,
                // and a bool maps true to 1. A null value or any other type leaves the result
                // empty.
                if (m_gridControl.GetCellValue(index, m_gridControl.Columns[Columnname]) != null)
                {
                    if (m_gridControl.GetCellValue(index, m_gridControl.Columns[Columnname]).GetType() ==
                                typeof(decimal) || m_gridControl.GetCellValue(index, m_gridControl.Columns[Columnname]).GetType() ==
                                typeof(double) || m_gridControl.GetCellValue(index, m_gridControl.Columns[Columnname]).GetType() ==
                                typeof(Int32) || m_gridControl.GetCellValue(index, m_gridControl.Columns[Columnname]).GetType() ==
                                typeof(Int32) || m_gridControl.GetCellValue(index, m_gridControl.Columns[Columnname]).GetType() ==
                                typeof(Int64))
                    {
                        mHoldValue = Convert.ToString(m_gridControl.GetCellValue(index, m_gridControl.Columns[Columnname])).Trim() == "" ? "" : "0";
                    }


                    else if (m_gridControl.GetCellValue(index, m_gridControl.Columns[Columnname]).GetType() == typeof(string))
                    {
                        var str = Convert.ToString(m_gridControl.GetCellValue(index, m_gridControl.Columns[Columnname]));
                        if (!string.IsNullOrWhiteSpace(str))
                        {
                            if (str.ToUpper() == "TRUE" || str.ToUpper() == "1")
                                mHoldValue = "1";
                            else
                                mHoldValue = "0";
                        }
                        else
                            mHoldValue = "0";


                    }
                    else if (m_gridControl.GetCellValue(index, m_gridControl.Columns[Columnname]).GetType() == typeof(bool))
                    {
                        mHoldValue = Convert.ToBoolean(m_gridControl.GetCellValue(index, m_gridControl.Columns[Columnname])) ? "1" : "0";
                    }

                }
            }

            else
            {
                // For other columns, decimal, double, Int32 and Int64 values get exactly one
                // _Total on the style, because any existing suffix is stripped first.
                if (m_gridControl.GetCellValue(index, m_gridControl.Columns[Columnname]) != null && (m_gridControl.GetCellValue(index, m_gridControl.Columns[Columnname]).GetType() == typeof(decimal)
                                                                         || m_gridControl.GetCellValue(index, m_gridControl.Columns[Columnname]).GetType() == typeof(double)
                                                                         || m_gridControl.GetCellValue(index, m_gridControl.Columns[Columnname]).GetType() == typeof(Int32)
                                                                         || m_gridControl.GetCellValue(index, m_gridControl.Columns[Columnname]).GetType() == typeof(Int32)
                                                                         || m_gridControl.GetCellValue(index, m_gridControl.Columns[Columnname]).GetType() == typeof(Int64)))
                {
                    mRowStyle = mRowStyle.Replace("_Total", string.Empty);
                    mRowStyle = mRowStyle + "_Total";

                    // EditSettings is cast to TextEditSettings, so a numeric column with another
                    // kind of edit settings throws here.
                    if (((BaseColumn)m_gridControl.Columns[Columnname]).EditSettings != null)
                    {
                        if (((TextEditSettings)((BaseColumn)m_gridControl.Columns[Columnname]).EditSettings).Mask != null)
                        {
                            // A mask containing n, C, G, F, E or P gives two decimals, so 1234.5
                            // becomes 1234.50 and 7 becomes 7.00. Any other mask, or no mask, uses
                            // Convert.ToString.
                            if (((TextEditSettings)((BaseColumn)m_gridControl.Columns[Columnname]).EditSettings).Mask.LastIndexOf("n") >= 0 || ((TextEditSettings)((BaseColumn)m_gridControl.Columns[Columnname]).EditSettings).Mask == "N")
                                mHoldValue = string.Format("{0:0.00}", m_gridControl.GetCellValue(index, m_gridControl.Columns[Columnname]));

                            else if (((TextEditSettings)((BaseColumn)m_gridControl.Columns[Columnname]).EditSettings).Mask.LastIndexOf("C") >= 0 || ((TextEditSettings)((BaseColumn)m_gridControl.Columns[Columnname]).EditSettings).Mask == "C")
                                mHoldValue = string.Format("{0:0.00}", m_gridControl.GetCellValue(index, m_gridControl.Columns[Columnname]));

                            else if (((TextEditSettings)((BaseColumn)m_gridControl.Columns[Columnname]).EditSettings).Mask.LastIndexOf("G") >= 0 || ((TextEditSettings)((BaseColumn)m_gridControl.Columns[Columnname]).EditSettings).Mask == "G")
                                mHoldValue = string.Format("{0:0.00}", m_gridControl.GetCellValue(index, m_gridControl.Columns[Columnname]));

                            else if (((TextEditSettings)((BaseColumn)m_gridControl.Columns[Columnname]).EditSettings).Mask.LastIndexOf("F") >= 0 || ((TextEditSettings)((BaseColumn)m_gridControl.Columns[Columnname]).EditSettings).Mask == "F")
                                mHoldValue = string.Format("{0:0.00}", m_gridControl.GetCellValue(index, m_gridControl.Columns[Columnname]));

                            else if (((TextEditSettings)((BaseColumn)m_gridControl.Columns[Columnname]).EditSettings).Mask.LastIndexOf("E") >= 0 || ((TextEditSettings)((BaseColumn)m_gridControl.Columns[Columnname]).EditSettings).Mask == "E")
                                mHoldValue = string.Format("{0:0.00}", m_gridControl.GetCellValue(index, m_gridControl.Columns[Columnname]));

                            else if (((TextEditSettings)((BaseColumn)m_gridControl.Columns[Columnname]).EditSettings).Mask.LastIndexOf("P") >= 0 || ((TextEditSettings)((BaseColumn)m_gridControl.Columns[Columnname]).EditSettings).Mask == "P")
                                mHoldValue = string.Format("{0:0.00}", m_gridControl.GetCellValue(index, m_gridControl.Columns[Columnname]));

                            else
                                mHoldValue = Convert.ToString(m_gridControl.GetCellValue(index, m_gridControl.Columns[Columnname]));
                        }
                        else
                            mHoldValue = Convert.ToString(m_gridControl.GetCellValue(index, m_gridControl.Columns[Columnname]));
                    }
                    else
                        mHoldValue = Convert.ToString(m_gridControl.GetCellValue(index, m_gridControl.Columns[Columnname]));
                }

                else
                    mHoldValue = Convert.ToString(m_gridControl.GetCellValue(index, m_gridControl.Columns[Columnname]));

            }

            // Blank results become an empty string so that callers can call Replace and Escape on
            // them.
            if (string.IsNullOrWhiteSpace(mHoldValue))
                mHoldValue = string.Empty;
        }

        /// <summary>
        /// Closes the table and adds worksheet options (selected sheet, a pane selection, no
        /// protection), then closes the worksheet and workbook. Each newline in the literal is
        /// replaced by ExportSalesHelper.NewLineChar.
        /// </summary>
        string exportFooterData()
        {
            return @"</Table>
                        <WorksheetOptions xmlns=""urn:schemas-microsoft-com:office:excel"">
                        <Selected/>
                        <Panes>
                        <Pane>
                        <Number>3</Number>
                        <RangeSelection>R1C3:R6C3</RangeSelection>
                        </Pane>
                        </Panes>
                        <ProtectObjects>False</ProtectObjects>
                        <ProtectScenarios>False</ProtectScenarios>
                        </WorksheetOptions>
                        </Worksheet>
                        </Workbook>".Replace("\n",ExportSalesHelper.NewLineChar);
        }
    }
}
