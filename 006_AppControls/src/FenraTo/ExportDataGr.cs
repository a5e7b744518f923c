/*
 * Writes the rows of a DevExpress GridControl to a file the user picks in a save dialog. The
 * output is either a SpreadsheetML (Excel 2003 XML) workbook or a CSV file, chosen by the
 * extension of the picked name. ExportData walks the visible rows and exported columns, turns each
 * cell into text through FormatField or NumberFormatField, and hands each finished row to
 * BuildStringOfRow, which appends it to one shared StringBuilder. The file is opened only after
 * all rows are built; the XML layout then wraps that text in a fixed style block before it and a
 * totals row plus worksheet options after it. The public properties must be set before ExportData
 * is called, since it reads them all in a single pass.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Windows;

using System.Windows.Controls;
using System.Windows.Media;
using System.Drawing;
using System.Diagnostics;
using System.Windows.Threading;
using Microsoft.Win32;
using Model;
using System.IO;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.Printing;
using DevExpress.Xpf.Printing;
using DevExpress.Export;
using DevExpress.Printing;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.Core;
using DevExpress.Spreadsheet;
using System.ServiceModel;
using System.Security;

namespace FenraTo
{
    /// <summary>
    /// Holds the grid and the report labels as settable properties; one call to ExportData produces
    /// one file from their current values.
    /// </summary>
    public class ExportDataGr 
    {

        /// <summary>
        /// File name offered in the save dialog before the user edits it.
        /// </summary>
        public string lcExcelFileName { get; set; }

        /// <summary>
        /// Grid whose visible rows, columns and visible total summaries are exported; ExportData
        /// reads its ItemsSource, so it must be set before the call.
        /// </summary>
        public GridControl dGrid { get; set; }
        /// <summary>
        /// Goes into the "Selection Criteria" row of the XML header together with lcToDate; that
        /// row appears only when both are non-null.
        /// </summary>
        public string lcFromDate { get; set; }
        public string lcToDate { get; set; }

        public string lcExchSel { get; set; }
        /// <summary>
        /// The zone, region, firm and branch selections are quoted into one description row of the
        /// XML header, in that order.
        /// </summary>
        public string lcZoneSel { get; set; }
        public string lcRegionSel { get; set; }
        public string lcBookSel { get; set; }
        public string lcProdSel { get; set; }
        public string lcFirmSel { get; set; }
        public string lcBranchSel { get; set; }

        /// <summary>
        /// Becomes the ss:Name of the single worksheet in the XML layout.
        /// </summary>
        public string lcWorkSheetName { get; set; }
        /// <summary>
        /// Starts the subheading row of the XML header and is followed by the financial-year label.
        /// </summary>
        public string lcHeading { get; set; }

        public string lcOpeartor { get; set; }


        /// <summary>
        /// Shows the save dialog and, on confirmation, builds and writes the whole file, returning
        /// an empty string on every path. If the grid has no ItemsSource it returns before opening
        /// the file, and cancelling the dialog writes nothing and shows no message.
        /// </summary>
        public string ExportData()
        {
            int nLoop = 0;
            // The filters list only .xls and .xlsx; the CSV layout depends on the chosen name
            // ending in .csv.
            Microsoft.Win32.SaveFileDialog dialog = new Microsoft.Win32.SaveFileDialog();
            dialog.DefaultExt = ".xls";
            dialog.Filter = "Excel Files (*.xls)|*.xls|Excel Files (*.xlsx)|*.xlsx";
            dialog.FileName = lcExcelFileName;
            dialog.FilterIndex = 1;

            string rString = "";
            // Show save file dialog box 
            Nullable<bool> result = dialog.ShowDialog();


            // Process save file dialog box results  
            if (result == true)
            {
                // The extension of the chosen name, upper-cased, picks the output layout:
                // "report.csv" gives "CSV", and any other extension, "xls" and "xml" included,
                // gives the "XML" layout.
                string ext = System.IO.Path.GetExtension(dialog.SafeFileName).TrimStart('.').ToUpper();
                if (ext != "CSV")
                    ext = "XML";

                StringBuilder strBuilder = new StringBuilder();

                // Checked only after the dialog closes, so a user can pick a file and still get no
                // output when the grid is unbound.
                if (dGrid.ItemsSource == null)
                {
                    return "";
                }

                // Reused for the caption row and then cleared and refilled for each data row, so
                // BuildStringOfRow always receives exactly one row's cells.
                List<string> lstFields = new List<string>();

                foreach (var c in dGrid.Columns)
                {
                    if (!IsExported(c))
                        continue;

                    // Captions use the "header" style, which in the XML layout also adds the
                    // _FilterDatabase named cell.
                    lstFields.Add(FormatField((dynamic)c.HeaderCaption, ext, "header"));
                }

                var lcFromDateddp = lcFromDate;
                var lcToDateddp = lcToDate;
                var yearlbl = "2015 - 2016";
                // The "header" style makes the XML layout emit the title block before the caption
                // row; the CSV layout ignores every argument after the style and writes only the
                // captions.
                BuildStringOfRow(strBuilder, lstFields,ext,"header", lcFromDateddp, lcToDateddp, yearlbl, lcHeading, lcZoneSel, lcRegionSel, lcFirmSel, lcBranchSel);

                // Row handles run from 0 to VisibleRowCount - 1, so only the rows the grid counts
                // as visible are written; for example, 4 visible rows give handles 0, 1, 2 and 3.
                for (int rowHandle = 0; rowHandle <= dGrid.VisibleRowCount - 1; rowHandle++)
                {
                    lstFields.Clear();
                    for (int columnIndex = 0; columnIndex <= dGrid.Columns.Count - 1; columnIndex++)
                    {
                        if (!IsExported(dGrid.Columns[columnIndex]))
                            continue;

                        // A null cell becomes an empty string, so every exported column yields one
                        // field and the row stays aligned with the captions.
                        var fieldValue = dGrid.GetCellValue(rowHandle, dGrid.Columns[columnIndex]) == null ? ""
                                                    : dGrid.GetCellValue(rowHandle, dGrid.Columns[columnIndex]).ToString();
                        
                        // Columns whose field name contains "vamt" are written as Number cells
                        // with the "#,##0.00Cr" format; a blank value instead becomes an empty
                        // String cell in the plain style of the same band.
                        if (dGrid.Columns[columnIndex].FieldName.Contains("vamt"))
                        {
                            // nLoop is 0 on even rows and 1 on odd rows, so rows alternate between
                            // the plain styles and the ones with a light golden-yellow fill: row 0
                            // uses "numbersformat", row 1 "numberformatalt", and row 2
                            // "numbersformat" again.
                            if (nLoop == 0)
                            {
                                if (fieldValue.Trim() == "")
                                {
                                    lstFields.Add(FormatField("", ext, "numbers"));
                                }
                                else
                                {
                                    lstFields.Add(NumberFormatField(String.Format(fieldValue, "0.00"), ext, "numbersformat"));
                                }
                            }
                            else
                            {
                                if (fieldValue.Trim() == "")
                                {
                                    lstFields.Add(FormatField("", ext, "numbersalt"));                                   
                                }
                                else
                                {
                                    lstFields.Add(NumberFormatField(String.Format(fieldValue, "0.00"), ext, "numberformatalt"));
                                }
                            }
                        }
                        else
                        {
                            // All other columns go out as String cells that carry only the band
                            // style; "numbers" and "numbersalt" have an empty number format.
                            if (nLoop == 0)
                             lstFields.Add(FormatField(fieldValue, ext, "numbers"));
                            else
                             lstFields.Add(FormatField(fieldValue, ext, "numbersalt")); 
                        }

                    }
                    // An empty style selects the plain row branch in BuildStringOfRow.
                    BuildStringOfRow(strBuilder, lstFields, ext, "", lcFromDateddp, lcToDateddp, yearlbl, lcHeading, lcZoneSel, lcRegionSel, lcFirmSel, lcBranchSel);
                    // Flipped after each row so that the next row gets the other band.
                    if (nLoop == 0)
                        nLoop = 1;
                    else
                        nLoop = 0;   
                }

                // The file is opened only now, after every row is built in memory, so the style
                // block can be written first and the buffered rows after it.
                StreamWriter sw;
                // Open the selected file to write on   
                sw = new StreamWriter(dialog.OpenFile());

                // The style IDs defined here are the ones named by FormatField, NumberFormatField,
                // BuildStringOfRow and the totals row; a name used in a cell but missing here has
                // no definition in the file.
                if (ext == "XML")
                {
                    sw.WriteLine("<?xml version=\"1.0\"?>");
                    sw.WriteLine("<?mso-application progid=\"Excel.Sheet\"?>");
                    sw.WriteLine("<ss:Workbook xmlns:html=\"http://www.w3.org/TR/REC-html40\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\" xmlns:c=\"urn:schemas:component:spreadsheet\" xmlns:o=\"urn:schemas-microsoft-com:office:office\" xmlns:x=\"urn:schemas-microsoft-com:office:excel\" xmlns:d=\"urn:schemas-microsoft-com:office:data\">");
                    sw.WriteLine("  <ss:ExcelWorkbook>");
                    sw.WriteLine("     <o:Author></o:Author>");
                    sw.WriteLine("      <o:LastAuthor></o:LastAuthor>");
                    // Created and LastSaved both take the long date of the moment of export.
                    sw.WriteLine("      <o:Created>" + DateTime.Now.ToLocalTime().ToLongDateString() + "</o:Created>");
                    sw.WriteLine("      <o:LastSaved>" + DateTime.Now.ToLocalTime().ToLongDateString() + "</o:LastSaved>");
                    sw.WriteLine("      <o:Company>Symezo</o:Company>");
                    sw.WriteLine("      <o:Version>1.0</o:Version>");
                    sw.WriteLine("  </ss:ExcelWorkbook>");
                    sw.WriteLine("  <ss:Styles>");
                    sw.WriteLine("      <ss:Style ss:ID=\"header\">");
                    sw.WriteLine("          <ss:Font ss:Bold=\"1\" ss:Size=\"10\" />");
                    sw.WriteLine("          <ss:Alignment ss:Horizontal=\"Center\" ss:Vertical=\"Center\" />");
                    sw.WriteLine("      </ss:Style>");
                    sw.WriteLine("      <ss:Style ss:ID=\"headerframe\">");
                    sw.WriteLine("          <ss:Alignment ss:Horizontal=\"Center\" ss:Vertical=\"Center\" />");
                    sw.WriteLine("          <ss:Borders>");
                    sw.WriteLine("              <ss:Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    sw.WriteLine("              <ss:Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    sw.WriteLine("              <ss:Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    sw.WriteLine("              <ss:Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    sw.WriteLine("          </ss:Borders>");
                    sw.WriteLine("      </ss:Style> ");
                    sw.WriteLine("     <ss:Style ss:ID=\"numbers\">");
                    sw.WriteLine("          <ss:NumberFormat></ss:NumberFormat>");
                    sw.WriteLine("      </ss:Style>");
                    sw.WriteLine("      <ss:Style ss:ID=\"numbersalt\">");
                    sw.WriteLine("          <ss:Interior ss:Color=\"lightgoldenrodyellow\" ss:Pattern=\"Solid\"/>");
                    sw.WriteLine("          <ss:NumberFormat></ss:NumberFormat>");
                    sw.WriteLine("      </ss:Style>");
                    sw.WriteLine("     <ss:Style ss:ID=\"numbersformat\">");
                    // The "Cr" suffix is part of the number format itself, so 1234.5 shows as
                    // 1,234.50Cr.
                    sw.WriteLine("          <ss:NumberFormat ss:Format=\"#,##0.00Cr\"></ss:NumberFormat>");
                    sw.WriteLine("      </ss:Style> ");
                    sw.WriteLine("     <ss:Style ss:ID=\"numberformatalt\">");
                    sw.WriteLine("          <ss:Interior ss:Color=\"lightgoldenrodyellow\" ss:Pattern=\"Solid\"/>");
                    sw.WriteLine("          <ss:NumberFormat ss:Format=\"#,##0.00Cr\"></ss:NumberFormat>");
                    sw.WriteLine("      </ss:Style> ");
                    sw.WriteLine("      <ss:Style ss:ID=\"headerrow\"> ");
                    sw.WriteLine("          <ss:Alignment ss:Horizontal=\"Center\" ss:Vertical=\"Center\" />          ");
                    sw.WriteLine("          <ss:Borders> ");
                    sw.WriteLine("              <ss:Border ss:Position=\"Bottom\" ss:Weight=\"1\" ss:LineStyle=\"Continuous\" /> ");
                    sw.WriteLine("              <ss:Border ss:Position=\"Left\" ss:Weight=\"1\" ss:LineStyle=\"Continuous\" /> ");
                    sw.WriteLine("              <ss:Border ss:Position=\"Right\" ss:Weight=\"1\" ss:LineStyle=\"Continuous\" /> ");
                    sw.WriteLine("              <ss:Border ss:Position=\"Top\" ss:Weight=\"1\" ss:LineStyle=\"Continuous\" /> ");
                    sw.WriteLine("          </ss:Borders>     ");
                    sw.WriteLine("    </ss:Style>   ");
                    sw.WriteLine("      <ss:Style ss:ID=\"trow\"> ");
                    sw.WriteLine("          <ss:Alignment ss:Horizontal=\"Left\" ss:Vertical=\"Center\" />          ");
                    sw.WriteLine("          <ss:Borders> ");
                    sw.WriteLine("              <ss:Border ss:Position=\"Bottom\" ss:Weight=\"1\" ss:LineStyle=\"Continuous\" /> ");
                    sw.WriteLine("              <ss:Border ss:Position=\"Left\" ss:Weight=\"1\" ss:LineStyle=\"Continuous\" /> ");
                    sw.WriteLine("              <ss:Border ss:Position=\"Right\" ss:Weight=\"1\" ss:LineStyle=\"Continuous\" /> ");
                    sw.WriteLine("              <ss:Border ss:Position=\"Top\" ss:Weight=\"1\" ss:LineStyle=\"Continuous\" /> ");
                    sw.WriteLine("          </ss:Borders>     ");
                    sw.WriteLine("    </ss:Style>   ");
                 
                    sw.WriteLine("      <ss:Style ss:ID=\"blockColumn\" ss:Parent=\"headerrow\"> ");
                    sw.WriteLine("          <ss:Alignment ss:Horizontal=\"Center\" ss:Vertical=\"Center\" />          ");
                    sw.WriteLine("          <ss:Interior ss:Color=\"#C0C0C0\" ss:Pattern=\"Solid\"/>          ");
                    sw.WriteLine("     </ss:Style> ");
                    sw.WriteLine("     <ss:Style ss:ID=\"blockColumnData\"> ");
                    sw.WriteLine("          <ss:Alignment ss:Horizontal=\"Left\" ss:Vertical=\"Center\" />          ");
                    sw.WriteLine("          <ss:Interior ss:Color=\"#C0C0C0\" ss:Pattern=\"Solid\"/>          ");
                    sw.WriteLine("    </ss:Style> ");
                    sw.WriteLine("     <ss:Style ss:ID=\"blockColumnDataNumbers\"> ");
                    sw.WriteLine("          <ss:Alignment ss:Horizontal=\"Right\" ss:Vertical=\"Center\" />          ");
                    sw.WriteLine("          <ss:Interior ss:Color=\"#C0C0C0\" ss:Pattern=\"Solid\"/>          ");
                    sw.WriteLine("    </ss:Style> ");
                    sw.WriteLine("     <ss:Style ss:ID=\"blockColumnDataNumbersTStyle\"> ");
                    sw.WriteLine("          <ss:Alignment ss:Horizontal=\"Right\" ss:Vertical=\"Center\" />          ");
                    sw.WriteLine("          <ss:Interior ss:Color=\"#C0C0C0\" ss:Pattern=\"Solid\"/>          ");
                    // The format has three sections: positives show as 1,234.50Cr, negatives in
                    // red and in parentheses as (1,234.50Cr), and zero as 0.00Cr.
                    sw.WriteLine("          <ss:NumberFormat ss:Format=\"#,##0.00Cr;[Red](#,##0.00Cr);0.00Cr\"></ss:NumberFormat>          ");
                    sw.WriteLine("    </ss:Style> ");
                    // These three styles carry no formatting, but they are defined because the
                    // title rows from BuildStringOfRow refer to them.
                    sw.WriteLine("      <ss:Style ss:ID=\"docheader\"/>");
                    sw.WriteLine("      <ss:Style ss:ID=\"subheading\"/>");
                    sw.WriteLine("      <ss:Style ss:ID=\"description\"/>");
                    sw.WriteLine("  </ss:Styles>");
                    // The worksheet and table elements opened here are closed in the second XML
                    // block, after the buffered rows.
                    sw.WriteLine("  <ss:Worksheet ss:Name=\"" + lcWorkSheetName + "\">");
                    sw.WriteLine("  <ss:Table>");

                }


                // Written for both layouts; for CSV this text is the whole file.
                sw.Write(strBuilder.ToString());

                if (ext == "XML")
                {
                    sw.WriteLine("   <ss:Row>");
                    // Holds one slot per grid column, hidden ones included, so a slot index equals
                    // the column's index in dGrid.Columns.
                    string[] colFormula = new string[dGrid.Columns.Count];
                    for (int i = 0; i <= colFormula.Length - 1; i++)
                    {
                        colFormula[i] = "";
                    }
                    // Each visible total summary puts a SUM formula into the slot of the column
                    // with the same field name.
                    for (int titem = 0; titem <= dGrid.TotalSummary.Count - 1; titem++)
                    {
                        // The R1C1 formula is relative to the totals row: with 5 visible rows it
                        // reads =SUM(R[-5]C:R[-1]C), which adds the 5 cells directly above in the
                        // same column, so the title and caption rows farther up are left out.
                        if (dGrid.TotalSummary[titem].Visible == true)
                        { colFormula[dGrid.Columns.IndexOf(dGrid.Columns[dGrid.TotalSummary[titem].FieldName])] = "=SUM(R[-" + System.Convert.ToString(dGrid.VisibleRowCount) + "]C:R[-1]C)"; }

                    }

                    // Slots pass through the same IsExported test as the header and data rows, so
                    // each total lands under its own caption.
                    for (int i = 0; i <= colFormula.Length - 1; i++)
                    {
                        if (IsExported(dGrid.Columns[i]))
                        {
                            // A formula cell uses the red-negative "Cr" format, matching the
                            // number format of the data cells.
                            if (colFormula[i] != "")
                            {
                                sw.WriteLine("     <Cell ss:StyleID=\"blockColumnDataNumbersTStyle\" ss:Formula=\"" + colFormula[i] + "\"/>");
                            }
                            else
                            {
                                if (i == 0)
                                {
                                    // The "Total" label sits in the cell of the first column.
                                    sw.WriteLine("     <Cell ss:StyleID=\"blockColumnData\"><Data ss:Type=\"String\">Total</Data><NamedCell ss:Name=\"_FilterDatabase\"/></Cell>\r\n ");
                                }
                                else
                                {
                                    // Columns with no total get an empty String cell, so the row
                                    // keeps one cell per exported column.
                                    sw.WriteLine("     <Cell ss:StyleID=\"blockColumnDataNumbers\"><Data ss:Type=\"String\"></Data></Cell>");
                                }
                            }
                        }
                    }
                    sw.WriteLine("   </ss:Row>");
                    sw.WriteLine("   </ss:Table>");

                    // SplitHorizontal 1 and SplitVertical 2 freeze the panes below the first row
                    // and to the right of the second column.
                    sw.WriteLine("  <ss:WorksheetOptions xmlns=\"urn:schemas-microsoft-com:office:excel\">");
                    sw.WriteLine("      <x:PageSetup>");
                    sw.WriteLine("      </x:PageSetup>");
                    sw.WriteLine("      <x:FreezePanes></x:FreezePanes>");
                    sw.WriteLine("      <x:FrozenNoSplit></x:FrozenNoSplit>");
                    sw.WriteLine("      <x:SplitHorizontal>1</x:SplitHorizontal>");
                    sw.WriteLine("      <x:TopRowBottomPane>1</x:TopRowBottomPane>");
                    sw.WriteLine("      <x:SplitVertical>2</x:SplitVertical>");
                    sw.WriteLine("      <x:LeftColumnRightPane>2</x:LeftColumnRightPane>");
                    sw.WriteLine("      <x:ActivePane>0</x:ActivePane>");
                    sw.WriteLine("      <x:Panes>");
                    sw.WriteLine("          <x:Pane>");
                    sw.WriteLine("              <x:Number>3</x:Number>");
                    sw.WriteLine("              <x:ActiveCol>1</x:ActiveCol>");
                    sw.WriteLine("          </x:Pane>");
                    sw.WriteLine("      </x:Panes>");
                    sw.WriteLine("      <x:ProtectObjects>False</x:ProtectObjects>");
                    sw.WriteLine("      <x:ProtectScenarios>False</x:ProtectScenarios>");
                    sw.WriteLine("  </ss:WorksheetOptions>");
                    sw.WriteLine("  </ss:Worksheet>");
                    sw.WriteLine("</ss:Workbook>");
                }
                // Disposing the writer flushes the buffered text and closes the stream that
                // dialog.OpenFile returned.
                sw.Dispose();

                // Shown only after a file has been written.
                MessageBoxResult rr1 = MessageBox.Show("Thanks for dowloading !");
            }

            return rString;
        }

        // The header, the data rows and the totals leave out the same columns (hidden ones and
        // the one captioned "Selection"), so each value and total sits under its own caption.
        private static bool IsExported(GridColumn column)
        {
            return column.Visible && !column.HeaderCaption.Equals("Selection");
        }

        /// <summary>
        /// Turns one value into a cell for the given layout: "XML" gives a String cell with the
        /// text escaped, "CSV" gives a quoted field, and any other layout returns the text
        /// unchanged. lcStyle is placed into the StyleID attribute as given, so it needs to be one
        /// of the IDs defined in ExportData.
        /// </summary>
        public static String FormatField(String data, String format, String lcStyle)
        {
            switch (format)
            {
                case "XML":
                    // SecurityElement.Escape replaces &, <, >, the double quote and the apostrophe
                    // with entities, so a caption like "A&B" becomes "A&amp;B" and the XML stays
                    // well formed.
                    return String.Format("             <Cell ss:StyleID=\"" + lcStyle + "\"><Data ss:Type=\"String\">{0}</Data>" + (lcStyle == "header" ? "<NamedCell ss:Name=\"_FilterDatabase\"/>" : "") + "</Cell>", SecurityElement.Escape(data));

                case "CSV":
                    // Embedded quotes are doubled and line breaks removed so that each record
                    // stays on one line: He said "hi" becomes "He said ""hi""".
                    return String.Format("\"{0}\"", data.Replace("\"", "\"\"").Replace("\n", "").Replace("\r", ""));

                case "HTM":
                default:
                    return data;
            }
        }

        /// <summary>
        /// Works like FormatField, but the XML cell is typed Number, so the text has to be a plain
        /// number for Excel to read it as one.
        /// </summary>
        public static String NumberFormatField(String data, String format, String lcStyle)
        {
            switch (format)
            {
                case "XML":
                    return String.Format("             <Cell ss:StyleID=\"" + lcStyle + "\"><Data ss:Type=\"Number\">{0}</Data>" + (lcStyle == "header" ? "<NamedCell ss:Name=\"_FilterDatabase\"/>" : "") + "</Cell>", data);

                case "CSV":
                    return String.Format("\"{0}\"", data.Replace("\"", "\"\"").Replace("\n", "").Replace("\r", ""));

                case "HTM":
                default:
                    return data;
            }
        }

        /// <summary>
        /// Appends one finished row to strBuilder in the given layout. For XML, the "header" style
        /// adds the title block above the caption cells. For CSV, the fields are joined with
        /// commas, and the date, year, heading and selection arguments are not used.
        /// </summary>
        public static void BuildStringOfRow(StringBuilder strBuilder, List<String> lstFields, String strFormat, String lcStyle,  
            String ddpFromDate, String ddpToDate, String p_Financialyear, string lcHeading,string lcZoneSel, string lcRegionSel, 
            string lcFirmSel, string lcBranchSel)
        {
            switch (strFormat)
            {
                case "XML":

                    if (lcStyle == "header")
                    {
                        strBuilder.AppendLine("       <ss:Row ss:Height=\"80\">");
                        // MergeAcross 12 spans this cell over 13 columns, whatever the number of
                        // exported columns.
                        strBuilder.AppendLine("         <Cell ss:StyleID=\"docheader\" ss:MergeAcross=\"12\"> <Data ss:Type=\"String\">Business</Data><NamedCell ss:Name=\"_FilterDatabase\"/></Cell>");
                        strBuilder.AppendLine("       </ss:Row>");

                        strBuilder.AppendLine("       <ss:Row ss:Height=\"20\">");
                        strBuilder.AppendLine("         <Cell ss:StyleID=\"subheading\"> <Data ss:Type=\"String\">" + lcHeading + ", For Financial Year '" + p_Financialyear + "'</Data><NamedCell ss:Name=\"_FilterDatabase\"/></Cell>" );
                        strBuilder.AppendLine("       </ss:Row>");

                        // The date row is left out if either date is null, so the title block has
                        // three or four rows before the blank spacer row.
                        if (ddpFromDate != null && ddpToDate!=null)
                        {
                            strBuilder.AppendLine("       <ss:Row ss:Height=\"20\">");
                            strBuilder.AppendLine("         <Cell ss:StyleID=\"description\"> <Data ss:Type=\"String\">Selection Criteria is from '" + ddpFromDate + "' To '" + ddpToDate + "'</Data><NamedCell ss:Name=\"_FilterDatabase\"/></Cell>");
                            strBuilder.AppendLine("       </ss:Row>");
                        }

                        strBuilder.AppendLine("       <ss:Row ss:Height=\"20\">");
                        // A null selection shows as empty quotes, since concatenating null adds
                        // nothing.
                        strBuilder.AppendLine("         <Cell ss:StyleID=\"description\"> <Data ss:Type=\"String\">Zone - '" + lcZoneSel + "', Region - '" + lcRegionSel + "', Firm - '" + lcFirmSel + "', Gataragency - '" + lcBranchSel + "' </Data><NamedCell ss:Name=\"_FilterDatabase\"/></Cell>");
                        strBuilder.AppendLine("       </ss:Row>");

                        strBuilder.AppendLine("       <ss:Row ss:Height=\"20\">");
                        strBuilder.AppendLine("         <Cell ss:StyleID=\"description\" ss:MergeAcross=\"12\"> <Data ss:Type=\"String\"> </Data><NamedCell ss:Name=\"_FilterDatabase\"/></Cell>");
                        strBuilder.AppendLine("       </ss:Row>");

                        strBuilder.AppendLine("       <ss:Row>");
                        // The fields are joined with nothing between them because each one is
                        // already a complete Cell element.
                        strBuilder.AppendLine(String.Join("", lstFields.ToArray()));
                        strBuilder.AppendLine("       </ss:Row>");
                    }
                    else
                    {
                        strBuilder.AppendLine("       <ss:Row>");
                        strBuilder.AppendLine(String.Join("", lstFields.ToArray()));
                        strBuilder.AppendLine("       </ss:Row>");
                    }
                    break;
                case "CSV":
                    // Fields arrive already quoted by FormatField, so a comma inside a value stays
                    // within one field.
                    strBuilder.AppendLine(String.Join(",", lstFields.ToArray()));
                    break;
                // HTM and any other layout append nothing, so only "XML" and "CSV" produce rows.
                case "HTM":
                default:
                    break;
            }
        }
    }
}
