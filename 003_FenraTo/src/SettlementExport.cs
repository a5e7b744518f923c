/*
 * Writes the rows of a DevExpress GridControl to a file picked in a save dialog, either as an
 * Excel XML (SpreadsheetML) workbook or as comma-separated text, depending on the extension the
 * user picks. The constructor stores the grid, the caption, the account name, the file name and a
 * SettlementClose, whose exchange, book type, settlement and market date fill the title rows.
 * ExportData reads the header captions and then each visible row into a list of cells, formatting
 * each value with FormatField or NumberFormatField. It passes each list to BuildStringOfRow, which
 * appends one row to a shared StringBuilder. Only after every row is buffered does it open the
 * file and write, in order, the workbook preamble and styles, the buffered rows, a SUM total row
 * and the frozen-pane options.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Windows;
using Microsoft.Win32;
using System.IO;
using DevExpress.Xpf.Grid;
using DevExpress.Data;
using System.Windows.Media;
using System.Windows.Controls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Expressions;
using System.IO.Compression;
using SolvoRa;
using AppControls;
using FenraTo.Common;
using FenraTo.ServiceReference1;
using Model;
using DevExpress.Xpf.Ribbon;
using DevExpress.Xpf.NavBar;
using DevExpress.Xpf.Charts;
using DevExpress.Mvvm.Native;

namespace FenraTo
{
    /// <summary>
    /// Keeps its settings in public properties, so a caller may also create it empty and set them
    /// one at a time. dGrid must be set before ExportData runs, and for XML output so must
    /// _oSettlementClose, because the header and row code read both directly.
    /// </summary>
    public class SettlementExport
    {
        public ServiceReference1.Service1Client loSvc1 = new ServiceReference1.Service1Client();
        /// <summary>
        /// Supplies the exchange, book type, settlement, market date and ShowMismatch flag printed
        /// in the XML title rows. The parameterless constructor leaves it null.
        /// </summary>
        public SettlementClose _oSettlementClose = null;
        private string _lcExcelFileName;
        private GridControl _dGrid;
        private string _lcFromDate;
        private string _lcToDate;
        private string _lcWorkSheetName;
        private string _lcHeading;
        private string _lcActName;
        /// <summary>
        /// Printed as an "Operator :" title row only when lcActName is null. The constructor never
        /// sets it, so a caller must assign it through the property.
        /// </summary>
        private string _lcOpeartor;

        /// <summary>
        /// The running application cast to App. Its gcFinancialYear goes into the second title row,
        /// and its gcTelnofen becomes the workbook Author and Company.
        /// </summary>
        public App app = (App)Application.Current;

        public string lcExcelFileName
        {
            get { return _lcExcelFileName; }
            set { _lcExcelFileName = value; }
        }

        public GridControl dGrid
        {
            get { return _dGrid; }
            set { _dGrid = value; }
        }

        public string lcFromDate
        {
            get { return _lcFromDate; }
            set { _lcFromDate = value; }
        }

        public string lcToDate
        {
            get { return _lcToDate; }
            set { _lcToDate = value; }
        }

        public string lcWorkSheetName
        {
            get { return _lcWorkSheetName; }
            set { _lcWorkSheetName = value; }
        }

        public string lcHeading
        {
            get { return _lcHeading; }
            set { _lcHeading = value; }
        }

        public string lcActName
        {
            get { return _lcActName; }
            set { _lcActName = value; }
        }

        public string lcOpeartor
        {
            get { return _lcOpeartor; }
            set { _lcOpeartor = value; }
        }

        public SettlementExport()
        {
        }

        /// <summary>
        /// The caption serves as both the worksheet name and the heading in the second title row.
        /// Both dates start as the current date in day, abbreviated month, year form.
        /// </summary>
        public SettlementExport(GridControl lGridControl, string Caption, string Act, string FileName, SettlementClose oSettlementClose)
        {
            lcExcelFileName = FileName;
            dGrid = lGridControl;
            lcHeading = lcWorkSheetName = Caption;
            lcFromDate = DateTime.Now.ToString("dd-MMM-yyyy");
            lcToDate = DateTime.Now.ToString("dd-MMM-yyyy");
            lcActName = Act;
            _oSettlementClose = oSettlementClose;
        }

        /// <summary>
        /// Returns an empty string on every path: when the dialog is cancelled, when the grid has
        /// no ItemsSource, and after a finished export. All rows are built in memory before the
        /// file is opened, so cancelling, or confirming with an unbound grid, leaves no file on
        /// disk.
        /// </summary>
        public string ExportData()
        {
            #region Variable Declaration:
            // Flips between 0 and 1 after each data row. Row 0, 2, 4 and so on get the white
            // ItemStyle and NumberItemStyle, and rows 1, 3, 5 get the grey s73 and
            // Number2ItemStyle.
            int iRalt =0;
            SaveFileDialog dlg = new SaveFileDialog();
            dlg.DefaultExt = "*.xls";
            dlg.Filter = "Excel Xml (*.xml)|*.xml|All files (*.*)|*.*";
            // The constructor's file name is only a suggestion. The extension the user finally
            // picks decides the format.
            dlg.FileName = lcExcelFileName;
            dlg.FilterIndex = 1;
            string llSqlResult = "";
            string strFormat;
            StringBuilder strData;
            List<string> lstFields;
            string lstFinancial = app.gcFinancialYear;
            string strDocDate = lcFromDate;
            string strToDate = lcToDate;
            string p_Financialyear = app.gcFinancialYear;
            #endregion
            if(dlg.ShowDialog() == true)
            {
                StreamWriter swFile;
               // The output format is the extension of the chosen file name, in upper case. For
               // example, "close.xml" gives "XML". Only "XML" gets the workbook wrapper, styles and
               // total row. For any other extension the cells are written bare.
               strFormat =  System.IO.Path.GetExtension(dlg.SafeFileName).TrimStart('.').ToUpper();
               strData = new StringBuilder();
                lstFields = new List<string>();

                // This check runs after the dialog has been confirmed, so a user who picked a file
                // gets neither a file nor a success message when the grid is unbound.
                if (dGrid.ItemsSource == null)
                    return "";

                #region Header Bulding
                // Only visible columns whose caption is not "Token" become header cells. The data
                // rows and the total row repeat the same filter, which keeps all three aligned
                // column by column.
                foreach (GridColumn gcColumn in dGrid.Columns)
                {
                    if (gcColumn.HeaderCaption.Equals("Token") || gcColumn.Visible == false)
                        continue;
                    lstFields.Add(FormatField((dynamic)gcColumn.HeaderCaption, strFormat, "HeaderStyle"));
                }
                #endregion

                strDocDate = lcFromDate;
                strToDate = lcToDate;
                p_Financialyear = app.gcFinancialYear;

                // Passing "HeaderStyle" makes BuildStringOfRow write the column widths and the
                // title rows first, then open a taller row for these captions. The data rows below
                // pass an empty style instead.
                BuildStringOfRow(strData, lstFields, strFormat, "HeaderStyle", lcFromDate, lcToDate, p_Financialyear, lcHeading, lcActName, lcOpeartor);

                #region Data Row Building :
                // Walks the visible rows from 0 to VisibleRowCount - 1. The same lstFields list is
                // cleared and refilled for each row.
                for (int i = 0; i <= dGrid.VisibleRowCount - 1; i++)
                {
                    lstFields.Clear();
                    for (int j = 0; j <= dGrid.Columns.Count - 1; j++)
                    {
                        // In data rows, the same columns as in the header row are skipped.
                        if (dGrid.Columns[j].Visible && !dGrid.Columns[j].HeaderCaption.Equals("Token"))
                        {
                            // A null cell becomes a single space, so every kept column still
                            // yields a cell and later cells do not shift left.
                            var val = dGrid.GetCellValue(i, dGrid.Columns[j]) == null ? " " : dGrid.GetCellValue(i, dGrid.Columns[j]).ToString();
                            // A column whose FieldName contains "nInt" is treated as an amount and
                            // written as a Number cell, so its style's ss:Format shows it with two
                            // decimals; for example, 1250.5 is shown as 1,250.50. Only the exact
                            // text "0" after trimming is blanked to an empty String cell; "0.00"
                            // stays a Number cell.
                            if (dGrid.Columns[j].FieldName.Contains("nInt"))
                            {
                                if (iRalt == 0)
                                {
                                    if (val.Trim() == "0")
                                        lstFields.Add(FormatField("", strFormat, "ItemStyle"));
                                    else
                                        lstFields.Add(NumberFormatField(string.Format(val, "##,##,##,###,##0.00"), strFormat, "NumberItemStyle"));
                                }
                                else
                                {
                                    if (val.Trim() == "0")
                                        lstFields.Add(FormatField("", strFormat, "s73"));
                                    else
                                        lstFields.Add(NumberFormatField(string.Format(val, "##,##,##,###,##0.00"), strFormat, "Number2ItemStyle"));
                                }
                            }
                            else
                            {
                                if (iRalt == 0)
                                    lstFields.Add(FormatField(val, strFormat, "ItemStyle"));
                                else
                                    lstFields.Add(FormatField(val, strFormat, "s73"));
                            }

                        }

                    }
                    // Each data row is appended with an empty style, so BuildStringOfRow opens it
                    // with the s156 row style and writes no title rows.
                    BuildStringOfRow(strData, lstFields, strFormat, "", strDocDate, strToDate, p_Financialyear, lcHeading, lcActName, lcOpeartor);
                    if (iRalt == 0)
                        iRalt = 1;
                    else
                        iRalt = 0;
                }
                #endregion

                #region Filling Data to Excel:
                // The file is opened only now, after the grid has been read. dlg.OpenFile creates
                // the chosen file, or overwrites it if it already exists.
                swFile = new StreamWriter(dlg.OpenFile());
                // The mso-application instruction and the spreadsheet namespaces make Excel open
                // this .xml file as a workbook. Non-XML exports skip straight to the buffered
                // text.
                if (strFormat == "XML")
                {
                    swFile.WriteLine("<?xml version=\"1.0\" encoding=\"utf-8\"?>");
                    swFile.WriteLine("<?mso-application progid=\"Excel.Sheet\"?>");
                    swFile.WriteLine("<Workbook xmlns=\"urn:schemas-microsoft-com:office:spreadsheet\"");
                    swFile.WriteLine(" xmlns:o=\"urn:schemas-microsoft-com:office:office\"");
                    swFile.WriteLine(" xmlns:x=\"urn:schemas-microsoft-com:office:excel\"");
                    swFile.WriteLine(" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\"");
                    swFile.WriteLine(" xmlns:html=\"http://www.w3.org/TR/REC-html40\">");
                    swFile.WriteLine("<DocumentProperties xmlns=\"urn:schemas-microsoft-com:office:office\">");
                    // Author and Company are escaped with SecurityElement.Escape, so characters
                    // such as & or < in gcTelnofen keep the XML well formed.
                    swFile.WriteLine("<Author>" + System.Security.SecurityElement.Escape(app.gcTelnofen) + "</Author>");
                    swFile.WriteLine("<Created>" + DateTime.Now.ToLocalTime().ToLongDateString() + "</Created>");
                    swFile.WriteLine("<LastSaved>" + DateTime.Now.ToLocalTime().ToLongDateString() + "</LastSaved>");
                    swFile.WriteLine("<Font ss:FontName=\"Merriweather-Regular.ttf\" ss:Size=\"8\" ss:Color=\"#000000\" ss:Bold=\"1\"/>");
                    swFile.WriteLine("<Company>" + System.Security.SecurityElement.Escape(app.gcTelnofen) + "</Company>");
                    swFile.WriteLine("<Version>12.00</Version>");
                    swFile.WriteLine("</DocumentProperties>");
                    // Cells refer to these styles by ID string: HeaderStyle for captions and the
                    // "Total" label, ItemStyle and NumberItemStyle for even rows, s73 and
                    // Number2ItemStyle for odd rows, s70 for title rows, s79 for total formulas
                    // and s156 for data rows. Renaming an ID here means changing the matching
                    // literal where cells are built.
                    swFile.WriteLine("<Styles>");
                    swFile.WriteLine("<Style ss:ID=\"Default\" ss:Name=\"Normal\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                    swFile.WriteLine("<Alignment ss:Horizontal=\"Left\" ss:Vertical=\"Center\" />");
                    swFile.WriteLine("<Borders />");
                    swFile.WriteLine("<Font ss:FontName=\"Merriweather-Regular.ttf\" ss:Size=\"10\" ss:Color=\"#000000\" />");
                    swFile.WriteLine("<Interior ss:Color=\"#FFFFFF\" ss:Pattern=\"Solid\" />");
                    swFile.WriteLine("<NumberFormat/>");
                    swFile.WriteLine("<Protection />");
                    swFile.WriteLine("</Style>");

                    // The grey-filled twin of ItemStyle, used for text cells and zero-amount cells
                    // of odd data rows.
                    swFile.WriteLine("<Style ss:ID=\"s73\">");
                    swFile.WriteLine("<Alignment ss:Horizontal=\"Left\" ss:Vertical=\"Center\" ss:WrapText=\"1\"/>");
                    swFile.WriteLine("<Borders>");
                    swFile.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    swFile.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    swFile.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    swFile.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    swFile.WriteLine("</Borders>");
                    swFile.WriteLine("<Font ss:FontName=\"Merriweather-Regular.ttf\" ss:Size=\"8\" ss:Color=\"#000000\"/>");
                    swFile.WriteLine("<Interior ss:Color=\"#D9D9D9\" ss:Pattern=\"Solid\"/>");
                    swFile.WriteLine("<NumberFormat/>");
                    swFile.WriteLine("<Protection/>");
                    swFile.WriteLine("</Style>");

                    // An empty style set on each data Row element. The cells inside carry their
                    // own StyleID, which overrides it.
                    swFile.WriteLine("<Style ss:ID=\"s156\">");
                    swFile.WriteLine("</Style>");


                    swFile.WriteLine("<Style ss:ID=\"s65\" >");
                    swFile.WriteLine("<Alignment ss:Horizontal=\"Left\" ss:Vertical=\"Center\" ss:WrapText=\"1\"/>");
                    swFile.WriteLine("<Borders>");
                    swFile.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    swFile.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    swFile.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    swFile.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    swFile.WriteLine("</Borders>");
                    swFile.WriteLine("<Font ss:FontName=\"Merriweather-Regular.ttf\" ss:Size=\"8\" ss:Color=\"#000000\"/>");
                    swFile.WriteLine("<Interior ss:Color=\"#66FFFF\" ss:Pattern=\"Solid\"/>");
                    swFile.WriteLine("<NumberFormat/>");
                    swFile.WriteLine("<Protection/>");
                    swFile.WriteLine("</Style>");

                    swFile.WriteLine("<Style ss:ID=\"s66\" >");
                    swFile.WriteLine("<Alignment ss:Horizontal=\"Left\" ss:Vertical=\"Center\" ss:WrapText=\"1\"/>");
                    swFile.WriteLine("<Borders>");
                    swFile.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    swFile.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    swFile.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    swFile.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    swFile.WriteLine("</Borders>");
                    swFile.WriteLine("<Font ss:FontName=\"Merriweather-Regular.ttf\" ss:Size=\"8\" ss:Color=\"#000000\"/>");
                    swFile.WriteLine("<NumberFormat/>");
                    swFile.WriteLine("<Interior ss:Color=\"#FFFF00\" ss:Pattern=\"Solid\"/>");
                    swFile.WriteLine("<Protection/>");
                    swFile.WriteLine("</Style>");


                    // The larger bold font used for every title row built in BuildStringOfRow.
                    swFile.WriteLine("<Style ss:ID=\"s70\">");
                    swFile.WriteLine("<Font ss:FontName=\"Goudy Old Style\" ss:Size=\"12\" ss:Color=\"#000000\" ss:Bold=\"1\"/>");
                    swFile.WriteLine("</Style>");

                    swFile.WriteLine("<Style ss:ID=\"s62\">");
                    swFile.WriteLine("<Font ss:FontName=\"Merriweather-Regular.ttf\" ss:Size=\"8\" ss:Color=\"#000000\" ss:Bold=\"1\"/>");
                    swFile.WriteLine("</Style>");

                    // Right-aligned, bold, two-decimal style with borders, used for the SUM
                    // formula cells of the total row.
                    swFile.WriteLine("<Style ss:ID=\"s79\">");
                    swFile.WriteLine("<Alignment ss:Horizontal=\"Right\" ss:Vertical=\"Center\"/>");
                    swFile.WriteLine("<Font ss:FontName=\"Merriweather-Regular.ttf\" ss:Size=\"8\" ss:Color=\"#000000\" ss:Bold=\"1\"/>");
                    swFile.WriteLine("<NumberFormat ss:Format=\"##,###,###,##0.00\"/>");
                    swFile.WriteLine("<Borders>");
                    swFile.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    swFile.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    swFile.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    swFile.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    swFile.WriteLine("</Borders>");
                    swFile.WriteLine("</Style>");


                    swFile.WriteLine("<Style ss:ID=\"s67\" >");
                    swFile.WriteLine("<Alignment ss:Horizontal=\"Left\" ss:Vertical=\"Center\" ss:WrapText=\"1\"/>");
                    swFile.WriteLine("<Borders>");
                    swFile.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    swFile.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    swFile.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    swFile.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    swFile.WriteLine("</Borders>");
                    swFile.WriteLine("<Font ss:FontName=\"Merriweather-Regular.ttf\" ss:Size=\"8\" ss:Color=\"#000000\"/>");
                    swFile.WriteLine("<NumberFormat/>");
                    swFile.WriteLine("<Interior ss:Color=\"#FF8FF0\" ss:Pattern=\"Solid\"/>");
                    swFile.WriteLine("<Protection/>");
                    swFile.WriteLine("</Style>");


                    //Header Style
                    swFile.WriteLine("<Style ss:ID=\"HeaderStyle\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                    swFile.WriteLine("<Alignment ss:Horizontal=\"Center\" ss:Vertical=\"Center\" ss:WrapText=\"1\" />");
                    swFile.WriteLine("<Borders>");
                    swFile.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    swFile.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    swFile.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    swFile.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    swFile.WriteLine("</Borders>");
                    swFile.WriteLine("<Font ss:FontName=\"Merriweather-Regular.ttf\" ss:Size=\"8\" ss:Color=\"#000000\" ss:Bold=\"1\" />");
                    swFile.WriteLine("<Interior ss:Color=\"#BFBFBF\" ss:Pattern=\"Solid\" />");
                    swFile.WriteLine("<NumberFormat />");
                    swFile.WriteLine("<Protection />");
                    swFile.WriteLine("</Style>");

                    //Item Style
                    swFile.WriteLine("<Style ss:ID=\"ItemStyle\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                    swFile.WriteLine("<Alignment ss:Horizontal=\"Left\" ss:Vertical=\"Center\" ss:WrapText=\"1\" />");
                    swFile.WriteLine("<Borders>");
                    swFile.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    swFile.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    swFile.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    swFile.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    swFile.WriteLine("</Borders>");
                    swFile.WriteLine("<Font ss:FontName=\"Merriweather-Regular.ttf\" ss:Size=\"8\" ss:Color=\"#000000\" />");
                    swFile.WriteLine("<Interior ss:Color=\"#FFFFFF\" ss:Pattern=\"Solid\" />");
                    swFile.WriteLine("<NumberFormat />");
                    swFile.WriteLine("<Protection />");
                    swFile.WriteLine("</Style>");

                    //Number Item Style
                    swFile.WriteLine("<Style ss:ID=\"NumberItemStyle\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                    swFile.WriteLine("<Alignment ss:Horizontal=\"Right\" ss:Vertical=\"Center\" ss:WrapText=\"1\" />");
                    swFile.WriteLine("<Borders>");
                    swFile.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    swFile.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    swFile.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    swFile.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    swFile.WriteLine("</Borders>");
                    swFile.WriteLine("<Font ss:FontName=\"Merriweather-Regular.ttf\" ss:Size=\"8\" ss:Color=\"#000000\" />");
                    swFile.WriteLine("<Interior ss:Color=\"#FFFFFF\" ss:Pattern=\"Solid\" />");
                    swFile.WriteLine("<NumberFormat ss:Format=\"##,###,###,##0.00\"/>");
                    swFile.WriteLine("<Protection />");
                    swFile.WriteLine("</Style>");

                    //Style2
                    swFile.WriteLine("<Style ss:ID=\"Number2ItemStyle\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                    swFile.WriteLine("<Alignment ss:Horizontal=\"Right\" ss:Vertical=\"Center\" ss:WrapText=\"1\" />");
                    swFile.WriteLine("<Borders>");
                    swFile.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    swFile.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    swFile.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    swFile.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    swFile.WriteLine("</Borders>");
                    swFile.WriteLine("<Font ss:FontName=\"Merriweather-Regular.ttf\" ss:Size=\"8\" ss:Color=\"#000000\" />");
                    swFile.WriteLine("<Interior ss:Color=\"#D9D9D9\" ss:Pattern=\"Solid\"/>");
                    swFile.WriteLine("<NumberFormat ss:Format=\"##,###,###,##0.00\"/>");
                    swFile.WriteLine("<Protection />");
                    swFile.WriteLine("</Style>");


                    swFile.WriteLine("</Styles>");
                    // The sheet takes its name from the caption passed to the constructor, which
                    // is written here as is.
                    swFile.WriteLine("<Worksheet ss:Name=\"" + lcWorkSheetName + "\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                  
                    // strData begins with the Column width elements and the title rows, so the
                    // Column elements come before any Row inside Table.
                    swFile.WriteLine("<Table>");
                }
                // Writes the buffered rows unchanged. For CSV this is the whole file. For an
                // extension other than XML or CSV, BuildStringOfRow appended nothing, so the file
                // is created empty.
                swFile.Write(strData.ToString());
                if (strFormat == "XML")
                {
                    // In XML output this total row is always opened and closed. It stays an empty
                    // Row when the grid has no total summaries.
                    swFile.WriteLine("<Row ss:Height=\"18\">");
                    // tcCellLine is indexed by position in dGrid.Columns, including hidden and
                    // Token columns, and every slot starts as an empty string.
                    string[] tcCellLine = new string[dGrid.Columns.Count];
                    //Pad the empty values
                    for (int i = 0; i <= tcCellLine.Length - 1; i++)
                    {
                        tcCellLine[i] = "";
                    }

                    //Fill in available values
                    if (dGrid.TotalSummary.Count == 0)
                    {
                        
                    }
                    else if (dGrid.TotalSummary.Count != 0)
                    {
                        // Each visible summary puts a relative SUM formula in the slot of the
                        // column named by its FieldName, whatever summary type the grid uses. The
                        // total row follows the last data row directly, so with 25 data rows the
                        // formula =SUM(R[-25]C:R[-1]C) covers exactly those rows. A negative
                        // column index places no formula.
                        for (int x = 0; x <= dGrid.TotalSummary.Count -1; x++)
                        {
                            if (dGrid.TotalSummary [x].Visible)
                            {
                                int  iPos = (dGrid.Columns.IndexOf(dGrid.Columns[dGrid.TotalSummary[x].FieldName]));
                                if (iPos >= 0)
                                    tcCellLine[dGrid.Columns.IndexOf(dGrid.Columns[dGrid.TotalSummary[x].FieldName])] = "=SUM(R[-" + Convert.ToString(dGrid.VisibleRowCount ) + "]C:R[-1]C)";
                            }
                        }
                        #region Total Row Building
                        // A slot with a formula gets style s79 and an empty Number Data element,
                        // so Excel works out the value when it opens the file. An empty slot at
                        // grid index 0 gets the "Total" label. If the first grid column is hidden
                        // or Token, it is skipped and no label is written.
                        for (int y = 0; y <= tcCellLine.Length - 1; y++)
                        {
                            // Hidden and Token columns are skipped, matching the data rows, so
                            // each total lands under its own column.
                            if (dGrid.Columns[y].Visible && !dGrid.Columns[y].HeaderCaption.Equals("Token"))
                            {
                                if (tcCellLine[y] != "")
                                {
                                    swFile.WriteLine(string.Concat(("<Cell ss:StyleID='s79' ss:Formula=\""
                                                    + (tcCellLine[y] + ("\"><Data ss:Type=\"Number\"></Data></Cell>")))));
                                }
                                else
                                {
                                    if (y == 0)
                                        swFile.WriteLine("<Cell ss:StyleID='HeaderStyle'><Data ss:Type=\"String\">Total</Data></Cell>");
                                    else
                                        swFile.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                                }
                            }
                        }
                        #endregion
                    }
                    swFile.WriteLine("</Row>");
                    swFile.WriteLine("</Table>");
                    swFile.WriteLine("<WorksheetOptions xmlns=\"urn:schemas-microsoft-com:office:excel\">");
                    swFile.WriteLine("<Selected/>");
                    swFile.WriteLine("<FreezePanes/>");
                    swFile.WriteLine("<FrozenNoSplit/>");
                    // Freezes the panes below row 6. With an account or operator name, the three
                    // title rows, the name row, the spacer row and the caption row make six rows,
                    // so the captions stay in view while the data scrolls. When both names are
                    // null, only five rows come before the data, so the first data row is frozen
                    // too.
                    swFile.WriteLine("<SplitHorizontal>6</SplitHorizontal>");
                    swFile.WriteLine("<TopRowBottomPane>6</TopRowBottomPane>");
                    swFile.WriteLine("<ActivePane>2</ActivePane>");
                    swFile.WriteLine("<Panes>");
                    swFile.WriteLine("<Pane>");
                    swFile.WriteLine("<Number>3</Number>");
                    swFile.WriteLine("</Pane>");
                    swFile.WriteLine("<Pane>");
                    swFile.WriteLine("<Number>2</Number>");
                    swFile.WriteLine("<ActiveRow>5</ActiveRow>");
                    swFile.WriteLine("</Pane>");
                    swFile.WriteLine("</Panes>");
                    swFile.WriteLine("<ProtectObjects>False</ProtectObjects>");
                    swFile.WriteLine("<ProtectScenarios>False</ProtectScenarios>");
                    swFile.WriteLine("</WorksheetOptions>");
                    swFile.WriteLine("</Worksheet>");
                    swFile.WriteLine("</Workbook>");
                }
                // Disposing the writer flushes and closes the file before the success message is
                // shown.
                swFile.Dispose();
                MessageHelper.Show( "Excel File Generated Successfully");
            }
            #endregion
            // Never assigned after its declaration, so the caller always receives an empty string.
            return llSqlResult;
        }

        /// <summary>
        /// Wraps one value as a String cell for XML, as a quoted field for CSV, or returns it
        /// unchanged for any other format. The XML value is escaped.
        /// </summary>
        public static string FormatField(string data, string format, string lcStyle)
        {
            string Val = format;
            switch (Val)
            {
                case "XML":
                    // The style ID is joined into the pattern, while the escaped value goes in
                    // through {0}. So &, < and > in grid text become entities; for example, A&B is
                    // written as A&amp;B.
                    return string.Format("<Cell ss:StyleID='" + lcStyle + "'><Data ss:Type=\"String\">{0}</Data></Cell>", System.Security.SecurityElement.Escape(data));
                case "CSV":
                    // Each field is wrapped in quotes and its line breaks are removed, so every
                    // record stays on one line of the file.
                    return string.Format("\"{0}\"", data.Replace("\"", "\"\"\"").Replace("\n", "").Replace("\r", ""));
                default:
                    // Any other format returns the raw value. BuildStringOfRow then appends
                    // nothing for such a row.
                    return data;
            }
        }

        /// <summary>
        /// Works like FormatField, but the XML cell is typed Number and the text is not escaped.
        /// The value must already be plain numeric text for the file to stay well formed and for
        /// Excel to read it as a number.
        /// </summary>
        public static string NumberFormatField(string data, string format, string lcStyle)
        {
            string Val = format;
            switch (Val)
            {
                case "XML":
                    return string.Format("<Cell ss:StyleID='" + lcStyle + "'><Data ss:Type=\"Number\">{0}</Data></Cell>", data);
                case "CSV":
                    return string.Format("\"{0}\"", data.Replace("\"", "\"\"\"").Replace("\n", "").Replace("\r", ""));

                default:
                    return data;
            }
        }

        /// <summary>
        /// Appends one row to strBuilder in the format named by strFormat. For XML with lcStyle
        /// "HeaderStyle", it first writes a Column element for each grid column and the title rows,
        /// then opens a 34-high row; any other style opens an 18-high row with style s156. For CSV
        /// it appends the fields joined by commas. Other formats append nothing.
        /// </summary>
        public void BuildStringOfRow(StringBuilder strBuilder, List<string> lstFields, string strFormat, string lcStyle, string ddpFromDate, string ddpToDate, string p_Financialyear, string lcHeading, string lcActName, string lcOperator)
        {
            
            switch (strFormat)
            {
                case "XML":
                    if (lcStyle == "HeaderStyle")
                    {
                        foreach (GridColumn gcColumn in dGrid.Columns)
                        {
                            // Width.Value goes into ss:Width unchanged, once for each column in
                            // dGrid.Columns, including hidden and Token columns.
                            double dColWidth = (double)gcColumn.Width.Value;
                            strBuilder.AppendLine(string.Format("<Column ss:Width=\"{0}\"/>", dColWidth));
                        }

                        String lcMsg = "";
                        // ShowMismatch only adds the words "Showing Mismatch" to the end of the
                        // third title row.
                        if (_oSettlementClose.ShowMismatch)
                            lcMsg = "Showing Mismatch";
                        strBuilder.AppendLine("<Row ss:Height=\"18\"><Cell ss:StyleID='s70'><Data ss:Type=\"String\">SAMPLE SECURITIES COMPANY</Data></Cell></Row>");
                        strBuilder.AppendLine("<Row ss:Height=\"18\"><Cell ss:StyleID='s70'><Data ss:Type=\"String\">" + lcHeading + " for the Financial Year " + p_Financialyear + "</Data></Cell></Row>");
                        strBuilder.AppendLine("<Row ss:Height=\"18\"><Cell ss:StyleID='s70'><Data ss:Type=\"String\">Exchange : " + _oSettlementClose.Exchange + "  Book Type : " + _oSettlementClose.BookType + "  Settlement : " + _oSettlementClose.Settlement + "  Market Date : " + _oSettlementClose.Marketdt.ToString ("dd/MM/yyyy") + "  " + lcMsg  + "</Data></Cell></Row>");
                        string strHeader = "";

                            // The account name takes priority over the operator name. When both
                            // are null, strHeader stays empty and AppendLine writes only a line
                            // break with no Row, so the title block is one row shorter.
                            if (lcActName != null)
                            {
                                strHeader = "<Row ss:Height=\"18\"><Cell ss:StyleID='s70'><Data ss:Type=\"String\">" + lcActName + " </Data></Cell></Row>";
                            }
                            else
                                if (lcOperator != null)
                                {
                                    strHeader = "<Row ss:Height=\"18\"><Cell ss:StyleID='s70'><Data ss:Type=\"String\">Operator : " + lcOperator + " </Data></Cell></Row>";
                                }

                        strBuilder.AppendLine(strHeader);
                        // A one-space spacer row separates the title block from the column
                        // captions.
                        strBuilder.AppendLine("<Row ss:Height=\"18\"><Cell ss:StyleID='s70'><Data ss:Type=\"String\"> </Data></Cell></Row>");
                        // The caption row is 34 high, against 18 for every other row, and
                        // HeaderStyle wraps its text.
                        strBuilder.AppendLine("<Row ss:Height=\"34\">");
                    }
                    else
                        strBuilder.AppendLine("<Row ss:Height=\"18\" ss:StyleID=\"s156\">");

                    // The cells are joined with CRLF. Whitespace between Cell elements does not
                    // change the sheet.
                    strBuilder.AppendLine(string.Join("\r\n", lstFields.ToArray()));

                    strBuilder.AppendLine("</Row>");
                    break;
                case "CSV":
                    // A CSV file gets no title rows, no column widths and no total row, only the
                    // comma-joined caption row and data rows.
                    strBuilder.AppendLine(string.Join(",", lstFields.ToArray()));
                    break;
            }
        }
    }
}
