/*
 * Writes the visible rows of a DevExpress GridControl to a file, either as RTF markup when
 * fileType is "TXT" or as plain row output when it is "XLS", and can then hand the file to Excel.
 * ExportToExl gathers the visible columns' captions, widths and field types. It passes the
 * captions to BuildStringOfRow as a header row, then formats every cell of every visible row
 * through FormatField or NumberFormatField, picking a style or colour from the column type, the
 * edit mask and the colour lists. Each row is appended to one shared StringBuilder by
 * BuildStringOfRow. Only after all rows are built is the file opened and written, with an RTF
 * header, totals, AddCustomSummary output and a closing table added for text output. The static
 * openInExcel flag decides between the save dialog and a fixed Documents path followed by
 * launching Excel.
 */
using System;
using System.IO;
using System.Windows;
using DevExpress.Xpf.Grid;
using System.Globalization;
using Microsoft.Win32;
using AppControls;
using DevExpress.Xpf.Editors.Settings;
using System.Collections.Generic;
using System.Text;

namespace TalteTra
{
    public partial class ExportToExcel
    {
        /// <summary>
        /// Nothing sets it, so ExportToExl shows the save dialog; a failure to open the file in
        /// Excel turns it off.
        /// </summary>
        static bool openInExcel = false;

        /// <summary>
        /// Returns a status string instead of throwing: "There are no records to Export",
        /// "Processed with No Errors", an empty string when the dialog is cancelled or a handled
        /// error was already shown, or the message of any other exception. strSheetName set to "Y"
        /// turns on date rewriting of plain text cells. strTelnoFen and strVersion go into the RTF
        /// header. strReport only sets the right edge of the closing RTF table row.
        /// </summary>
        private static String ExportToExl(GridControl grdData, string fileName, string strSheetName, string strReport, string strTelnoFen, string strColorField,
            string strColorSet, string strVersion, int flag)
        {
            var skip = 0;
            try
            {
                // The dialog object is created even when it is never shown, because later steps
                // read its FileName and fall back to fileName when that is blank.
                var saveFileDialog = new SaveFileDialog();
                var s = string.Empty;
                if (!openInExcel)
                {
                    // The test is a substring test on the passed name, so "Report.txt" gets the
                    // text filter, and any name without ".txt" gets the .xls filter.
                    if (fileName.Contains(".txt"))
                    {
                        saveFileDialog.DefaultExt = ".txt";
                        saveFileDialog.Filter = "Grid Data File (*.txt)|*.txt";
                    }
                    else
                    {
                        saveFileDialog.DefaultExt = ".xls";
                        saveFileDialog.Filter = "Excel Files (*.xls)|*.xls";
                    }
                    // Pre-filling the dialog means a user who accepts the suggestion saves under
                    // fileName itself.
                    saveFileDialog.FileName = fileName;
                }
                // When openInExcel is true the short-circuit skips the dialog entirely. When the
                // dialog is cancelled, the final else returns an empty string without writing
                // anything.
                if (openInExcel || saveFileDialog.ShowDialog() == true)
                {
                    string fileType = string.Empty;
                    // The output format follows the fileName argument, not the name the user picks
                    // in the dialog. Only a name containing ".xls" gives "XLS"; every other name,
                    // including one with neither extension, gives "TXT".
                    if (fileName.Contains(".xls")) fileType = "XLS"; else fileType = "TXT";

                    // With the dialog skipped, FileName is still blank, so the passed name is
                    // copied in.
                    if (string.IsNullOrWhiteSpace(saveFileDialog.FileName)) saveFileDialog.FileName = fileName;
                    if (!string.IsNullOrWhiteSpace(saveFileDialog.FileName))
                    {
                        string filename = saveFileDialog.SafeFileName.Substring(saveFileDialog.SafeFileName.IndexOf('.') + 1).ToUpper();
                    }

                    StringBuilder appendLineStatement = new StringBuilder();
                    // This check runs after the dialog but before any stream is opened, so an
                    // empty grid creates no file.
                    if (grdData.ItemsSource == null)
                    {
                        return "There are no records to Export";
                    }

                    // lstData first holds the header captions and is later cleared and refilled
                    // for each data row. lstTypes collects column widths, and colFieldNames the
                    // full type names of the columns. All three stay aligned by index for
                    // BuildStringOfRow.
                    List<string> lstData = new List<string>();
                    var colFieldNames = new List<string>();
                    var lstTypes = new List<double>();
                    // emptyStyleId stays an empty string. It is passed as the style for the header
                    // cells, for "d"-masked numbers and for the status words further down.
                    var emptyStyleId = "";
                    foreach (var col in grdData.Columns)
                    {
                        // Hidden columns and the "PANEL:SEL" column contribute no header, width or
                        // type entry.
                        if (col.HeaderCaption.Equals("PANEL:SEL") || !(col.Visible)) continue;
                        // The caption is held as dynamic, so the FormatField overload is chosen at
                        // run time.
                        dynamic lc1 = col.HeaderCaption;

                        lstTypes.Add(col.Width.Value);
                        lstData.Add(FormatField(lc1, fileType, emptyStyleId));
                        colFieldNames.Add(col.FieldType.FullName);
                    }

                    var colorField = strColorField;

                    var colorSet = strColorSet;

                    int intSep = 0;
                    // Counts the '|'-separated parts of strReport and adds 3. For example, "A|B|C"
                    // gives 3 + 3 = 6, which becomes the last \cellx value of the closing RTF
                    // table row. An empty strReport leaves 0.
                    if (strReport.Length != 0)
                    {
                        intSep = strReport.Split('|').Length + 3;
                    }

                    // The header row goes into the builder before any data row, so it is always
                    // the first line of the output.
                    BuildStringOfRow(appendLineStatement, lstData, fileType, emptyStyleId, colorField, colorSet, strReport,
                                     lstTypes, strTelnoFen, grdData, colFieldNames, "");

                    // j runs from 0 to VisibleRowCount − 1 and is passed straight to GetCellValue
                    // for every column of that row.
                    for (var j = 0; j <= grdData.VisibleRowCount - 1; j++) //records
                    {
                        lstData.Clear();

                        // Unlike the header loop, this loop walks every column. The colour lookup
                        // below runs before the visibility test, and hidden columns are dropped
                        // only at the continue further on.
                        for (var i = 0; i <= grdData.Columns.Count - 1; i++)
                        {
                            // strColorField and strColorSet are parallel "###"-separated lists: the
                            // k-th field name pairs with the k-th colour name, so both lists need
                            // the same count.
                            var aryFieldNos = strColorField.Split(new[] { "###" }, StringSplitOptions.None);
                            // The lists are split again for every cell. A strColorField of
                            // "Qty###Price" with a strColorSet of "BLUE###GREEN" pairs Qty with
                            // BLUE and Price with GREEN.
                            var aryCaptionNos = strColorSet.Split(new[] { "###" }, StringSplitOptions.None);

                            // These per-cell defaults apply whenever the column is not named in
                            // strColorField or its colour is not one of the four handled names.
                            var cellStyleId = "WHITE";
                            var captionFontColor = "BLACK";

                            //--font color for caption - start
                            if (aryCaptionNos.Length != 1 || !string.IsNullOrWhiteSpace(aryCaptionNos[0]))
                            {
                                // A strColorSet that is blank or whitespace splits into one blank
                                // item, and then the whole lookup is skipped.
                                for (var k = 0; k <= aryFieldNos.Length - 1; k++)
                                {
                                    if (grdData.Columns[i].FieldName == aryFieldNos.GetValue(k).ToString())
                                    {
                                        var camCapCellColor = Convert.ToString(aryCaptionNos.GetValue(k));
                                        // For string-typed columns, the colour becomes an RTF
                                        // colour switch kept in captionFontColor: \cf3 for BLUE,
                                        // \cf4 for ORANGE, \cf5 for GREEN and \cf6 for BROWN. For
                                        // any other type, all four colours set cellStyleId to
                                        // "215" instead. Colour names outside these four leave
                                        // both defaults unchanged.
                                        switch (camCapCellColor)
                                        {
                                            case "BLUE":
                                            case "ORANGE":
                                            case "GREEN":
                                            case "BROWN":
                                                {
                                                    if (aryCaptionNos.GetValue(k).ToString() == "BLUE")
                                                    {
                                                        if (grdData.Columns[i].FieldType.FullName.Contains("String"))
                                                            captionFontColor = "\\cf3 ";
                                                        else
                                                            cellStyleId = "215";
                                                    }
                                                    else if (aryCaptionNos.GetValue(k).ToString() == "ORANGE")
                                                    {
                                                        if (grdData.Columns[i].FieldType.FullName.Contains("String"))
                                                            captionFontColor = "\\cf4 ";
                                                        else
                                                            cellStyleId = "215";
                                                    }
                                                    else if (aryCaptionNos.GetValue(k).ToString() == "GREEN")
                                                    {
                                                        if (grdData.Columns[i].FieldType.FullName.Contains("String"))
                                                            captionFontColor = "\\cf5 ";
                                                        else
                                                            cellStyleId = "215";
                                                    }
                                                    else if (aryCaptionNos.GetValue(k).ToString() == "BROWN")
                                                    {
                                                        if (grdData.Columns[i].FieldType.FullName.Contains("String"))
                                                            captionFontColor = "\\cf6 ";
                                                        else
                                                            cellStyleId = "215";
                                                    }
                                                    // The break leaves only the switch; the k loop goes
                                                    // on. If a field name appears twice in
                                                    // strColorField, the later pairing overwrites the
                                                    // earlier one.
                                                    break;
                                                }
                                        }
                                    }
                                }
                            }

                            // The visibility test comes only here, so hidden columns still pay for
                            // the colour lookup but add no cell.
                            if (!grdData.Columns[i].Visible) continue;
                            var strPadded = "";

                            // A null cell value becomes an empty string before any type-specific
                            // handling.
                            if (grdData.Columns[i] != null)
                                strPadded = grdData.GetCellValue(j, grdData.Columns[i]) == null ? "" : grdData.GetCellValue(j, grdData.Columns[i]).ToString();

                            // Type matching is by substring of the type's full name, so
                            // System.Object columns take this branch as well as System.String
                            // ones.
                            if (grdData.Columns[i].FieldType.FullName.Contains("String")
                                || grdData.Columns[i].FieldType.FullName.Contains("Object"))
                            {
                                // A blank or whitespace value is normalised to a single space
                                // before formatting.
                                strPadded = string.IsNullOrWhiteSpace(strPadded) ? " " : strPadded;
                                if (grdData.Columns[i].EditSettings != null)
                                {
                                    // EditSettings is cast to TextEditSettings, so any other
                                    // settings type throws and ends up in the outer catch. Masks
                                    // are compared case-sensitively, so "p" and "P" take different
                                    // branches. The third argument sent to NumberFormatField is
                                    // emptyStyleId for "d", captionFontColor for "n", "WHITE" for
                                    // "p", "BLACK" for "c", and "DARKMAGENTA" for "P" and "X".
                                    if (((TextEditSettings)grdData.Columns[i].EditSettings).Mask == "d")
                                    {
                                        {
                                            if (strPadded.Trim() == " ")
                                            {
                                                lstData.Add(NumberFormatField(string.Format("   0", strPadded),
                                                                              fileType, emptyStyleId)
                                                    );
                                            }
                                            else
                                            {
                                                lstData.Add(NumberFormatField(string.Format("{0:###,##0}", strPadded),
                                                                              fileType, emptyStyleId)
                                                    );
                                            }
                                        }
                                    }
                                    else if (((TextEditSettings)grdData.Columns[i].EditSettings).Mask == "n")
                                    {
                                        {
                                            if (strPadded.Trim() == " ")
                                            {
                                                lstData.Add(NumberFormatField(string.Format("  0.00", strPadded),
                                                                              fileType, captionFontColor)
                                                    );
                                            }
                                            else
                                            {
                                                lstData.Add(NumberFormatField(string.Format("{0:###,##0.00}", strPadded),
                                                                              fileType, captionFontColor)
                                                    );
                                            }
                                        }
                                    }
                                    else if (((TextEditSettings)grdData.Columns[i].EditSettings).Mask == "p")
                                    {
                                        {
                                            if (strPadded.Trim() == " ")
                                            {
                                                lstData.Add(NumberFormatField(
                                                                string.Format("    0.00 %", strPadded),
                                                                fileType, "WHITE")
                                                    );
                                            }
                                            else
                                            {
                                                lstData.Add(NumberFormatField(
                                                                string.Format("{0:##0.00 %}", strPadded),
                                                                fileType, "WHITE")
                                                    );
                                            }
                                        }
                                    }
                                    else if (((TextEditSettings)grdData.Columns[i].EditSettings).Mask == "c")
                                    {
                                        {
                                            if (strPadded.Trim() == " ")
                                            {
                                                lstData.Add(NumberFormatField(string.Format("    $0.00", strPadded),
                                                                              fileType, "BLACK")
                                                    );
                                            }
                                            else
                                            {
                                                lstData.Add(NumberFormatField(string.Format("{0:##0.00}", strPadded),
                                                                              fileType, "BLACK")
                                                    );
                                            }
                                        }
                                    }
                                    else if (((TextEditSettings)grdData.Columns[i].EditSettings).Mask == "P")
                                    {
                                        {
                                            if (strPadded.Trim() == " ")
                                            {
                                                lstData.Add(NumberFormatField(
                                                                string.Format("   0.00 %", strPadded),
                                                                fileType, "DARKMAGENTA")
                                                    );
                                            }
                                            else
                                            {
                                                lstData.Add(NumberFormatField(
                                                                string.Format("{0:##0.00 %}", strPadded),
                                                                fileType, "DARKMAGENTA")
                                                    );
                                            }
                                        }
                                    }
                                    else if (((TextEditSettings)grdData.Columns[i].EditSettings).Mask == "X")
                                    {
                                        {
                                            if (strPadded.Trim() == " ")
                                            {
                                                lstData.Add(NumberFormatField(string.Format("    0", strPadded),
                                                                              fileType, "DARKMAGENTA")
                                                    );
                                            }
                                            else
                                            {
                                                lstData.Add(NumberFormatField(string.Format("{0:##0}", strPadded),
                                                                              fileType, "DARKMAGENTA")
                                                    );
                                            }
                                        }
                                    }
                                    else
                                    {
                                        // Any mask not listed above gets "BLACK" as the third
                                        // argument.
                                        lstData.Add(NumberFormatField(string.Format("{0:###,##0.00}", strPadded),
                                                                      fileType, "BLACK")
                                            );
                                    }
                                }
                                else
                                {
                                    // Without EditSettings the column's captionFontColor is passed
                                    // on. This is the path by which the strColorSet colour reaches
                                    // ordinary string columns.
                                    if (strPadded.Trim() == " ")
                                    {
                                        lstData.Add(NumberFormatField(string.Format("  0.00", strPadded),
                                                                      fileType, captionFontColor)
                                            );
                                    }
                                    else
                                    {
                                        lstData.Add(NumberFormatField(string.Format("{0:###,##0.00}", strPadded),
                                                                      fileType, captionFontColor)
                                            );
                                    }
                                }
                            }
                            else if (grdData.Columns[i].FieldType.FullName.Contains("Int32")
                                    | grdData.Columns[i].FieldType.FullName.Contains("Int64")
                                    | grdData.Columns[i].FieldType.FullName.Contains("Int16"))
                            {
                                // The name match also catches unsigned and nullable integer types,
                                // since "System.UInt32" and the nullable type's full name both
                                // contain "Int32". The | operator evaluates all three Contains
                                // calls.
                                strPadded = string.IsNullOrWhiteSpace(strPadded) ? " " : strPadded;
                                lstData.Add(NumberFormatField(string.Format("{0:###,##0.00}", strPadded),
                                                              fileType, "BLACK")
                                    );
                            }
                            else if (grdData.Columns[i].FieldType.FullName.Contains("DateTime"))
                            {
                                // This branch reads the value's text with the year at characters
                                // 6–9, as in "01/01/1900 00:00:00". Text over 10 characters whose
                                // first ten contain "1900", or whose year digits parse to 1900 or
                                // less, is written as an empty NONBOLD cell. When "1900" is found,
                                // the short-circuit skips the parse; non-digit characters at that
                                // position throw into the outer catch.
                                if (strPadded.Length > 10 && (strPadded.Substring(0, 10).Contains("1900")
                                    || Convert.ToInt32(strPadded.Substring(6, 4)) <= 1900))
                                {
                                    strPadded = "";
                                    lstData.Add(FormatField(strPadded, fileType, cellStyleId, "NONBOLD"));
                                }
                                else
                                {
                                    // Long text containing "000" in its first 19 characters has
                                    // its first ten characters read as dd/MM/yyyy. For example,
                                    // "15/03/2000 10:30:00" becomes "15-Mar-2000" with style
                                    // "d-MMMM-yyyy" and PHOTOBLUE.
                                    if (strPadded.Length > 10 && strPadded.Substring(0, Math.Min(19, strPadded.Length)).Contains("000"))
                                    {
                                        cellStyleId = "d-MMMM-yyyy";
                                        var dt = DateTime.ParseExact(strPadded.Substring(0, 10),
                                                                        "dd/MM/yyyy",
                                                                        CultureInfo.InvariantCulture);
                                        var strDate = dt.ToString("dd-MMM-yyyy");
                                        lstData.Add(FormatField(strDate, fileType,
                                                                cellStyleId, "PHOTOBLUE")
                                            );
                                    }
                                    else
                                    {
                                        // Other non-blank text must match dd-MMM-yy exactly, or
                                        // ParseExact throws into the outer catch. For example,
                                        // "05-Jan-24" becomes "05-Jan-2024" under the invariant
                                        // culture's two-digit-year rule.
                                        if (!string.IsNullOrWhiteSpace(strPadded))
                                        {
                                            cellStyleId = "d-MMMM-yyyy";
                                            var dt = DateTime.ParseExact(strPadded, "dd-MMM-yy",
                                                                            CultureInfo.InvariantCulture);
                                            var strDate = dt.ToString("dd-MMM-yyyy");
                                            lstData.Add(FormatField(strDate, fileType,
                                                                    cellStyleId, "PHOTOBLUE")
                                                );
                                        }
                                        else
                                        {
                                            // A blank date keeps whatever cellStyleId the colour
                                            // lookup left, "WHITE" or "215", and is written
                                            // NONBOLD.
                                            strPadded = "";
                                            lstData.Add(FormatField(strPadded, fileType, cellStyleId, "NONBOLD"));
                                        }
                                    }
                                }
                            }
                            else
                            {
                                // The listed status words, and anything containing "Stat", bypass
                                // date detection and are written with the empty style as NONBOLD.
                                if (strPadded != "Yes" && strPadded != "Open" && strPadded != "No" && !strPadded.Contains("Stat") && strPadded != "Pending" && strPadded != "Deactive" && strPadded != "Active")
                                {
                                    // Only with strSheetName "Y" is text that CommonMethod.IsDate
                                    // accepts rewritten as a date.
                                    if (strSheetName == "Y" && CommonMethod.IsDate(strPadded))
                                    {
                                        cellStyleId = "d-MMMM-yyyy";
                                        var strDate = "";
                                        var stringFormat = "dd/MM/yyyy";
                                        // The text length picks the pattern: 10 uses dd/MM/yyyy, 9
                                        // uses d/MM/yyyy, 11 uses dd-MMM-yyyy.
                                        if (strPadded.Length == 10 || strPadded.Length == 9 || strPadded.Length == 11)
                                        {
                                            // For example, "5/03/2024" has 9 characters and uses
                                            // d/MM/yyyy, while "05-Mar-2024" has 11 and uses
                                            // dd-MMM-yyyy.
                                            if (strPadded.Length == 9) stringFormat = "d/MM/yyyy";
                                            else if (strPadded.Length == 11) stringFormat = "dd-MMM-yyyy";
                                            var dt = DateTime.ParseExact(strPadded, stringFormat,
                                                                            CultureInfo.InvariantCulture);
                                            // Adding 1901 − Year lands exactly on 1901. For
                                            // example, 1850 gets 51 years added.
                                            if (dt.Year < 1901)
                                                dt = dt.AddYears(1901 - dt.Year);
                                            strDate = dt.ToString("dd-MMM-yyyy");
                                        }
                                        else
                                        {
                                            // Any other length is read as a two-digit-year date. A
                                            // slash in the text switches the pattern to dd/MMM/yy,
                                            // so "05/Mar/24" parses.
                                            stringFormat = "dd-MMM-yy";
                                            if (strPadded.Contains("/"))
                                                stringFormat = stringFormat.Replace("-", "/");
                                            var dt = DateTime.ParseExact(strPadded, stringFormat,
                                                                            CultureInfo.InvariantCulture);
                                            if (dt.Year < 1901)
                                                dt.AddYears(1901 - dt.Year + dt.Year);
                                            strDate = dt.ToString("dd-MMM-yyyy");
                                        }
                                        // Converted dates share the date style and the PHOTOBLUE
                                        // argument used for DateTime columns.
                                        lstData.Add(FormatField(strDate, fileType, cellStyleId, "PHOTOBLUE"));
                                    }
                                    else
                                        lstData.Add(FormatField(strPadded, fileType, cellStyleId, "NONBOLD"));
                                }
                                else
                                {
                                    lstData.Add(FormatField(strPadded, fileType, emptyStyleId, "NONBOLD"));
                                }
                            }
                        } //end col for - Data

                        // Each finished row is appended to the same builder right after the header
                        // and the earlier rows, so the output order follows the visible row order.
                        BuildStringOfRow(appendLineStatement, lstData, fileType, "", colorField, colorSet, strReport,
                                         lstTypes, strTelnoFen, grdData, colFieldNames, "");

                        if (skip == 0)
                            skip = 1;
                        else
                            skip = 0;
                    }

                    // The output target depends on openInExcel: a file under the Documents folder
                    // when it is set, otherwise the stream returned by the dialog's OpenFile.
                    StreamWriter writer = null;
                    if (openInExcel)
                    {
                        try
                        {
                            // SpecialFolder.Personal is the user's Documents folder. The FCCMS
                            // subfolder is created on first use, and fileName is appended to form
                            // the full path in s.
                            s = Environment.GetFolderPath(Environment.SpecialFolder.Personal) + @"\FCCMS\";

                            if (!Directory.Exists(s))
                            {
                                var directoryInfo = Directory.CreateDirectory(s);
                            }
                            s += fileName;
                            writer = new StreamWriter(s);
                        }
                        catch (Exception exception)
                        {
                            // Failures are told apart by text in the exception message. The in-use
                            // and access-denied cases show a message and return an empty string.
                            if (exception.Message.Contains("used by another"))
                            {
                                MessageBox.Show(exception.Message.Replace("used by another", "used by Contoso Tools, Please Close the File and run"));
                                return "";
                            }
                            else if (exception.Message.Contains("denied"))
                            {
                                MessageBoxResult result = MessageBox.Show("No rights, please close LIVE and run in MINE \n");
                                return "";
                            }
                            else
                            {
                                // Any other failure clears openInExcel, so every later export in
                                // this process goes through the save dialog.
                                openInExcel = false;
                                MessageBox.Show("Can't Open the File - " + exception.Message);
                            }
                        }
                    }
                    else
                        writer = new StreamWriter(saveFileDialog.OpenFile());

                    // The RTF header (font table, colour table, landscape page, date lines, TelnoFen
                    // and version) has to come before the rows, and the closing brace after them.
                    if (fileType == "TXT")
                    {
                        writer.WriteLine("{\\rtf1\\ansi \\deff0  " + "{\\fonttbl" + "{\\f0 Times New Roman;}\\ {\\f1 Arial;}}");
                        // RTF numbers colour-table entries from 0, the empty entry before the
                        // first semicolon. Here \cf1 to \cf5 select the five RGB entries in the
                        // order written.
                        writer.WriteLine("{\\colortbl;\\red0\\green0\\blue0; " + "\\red0\\green0\\blue128;" + "\\red255\\green0\\blue0;" + "\\red0\\green128\\blue0; " + "\\red128\\green0\\blue128;");
                        // Page size is in twips: 17400 / 1440 ≈ 12.1 inches wide and 12240 / 1440
                        // = 8.5 inches high, in landscape.
                        writer.WriteLine("\\paperw17400 \\paperh12240 \\landscape");
                        // The right, top and bottom section margins are 1440 twips, one inch each.
                        writer.WriteLine("\\sectd \\linex0 \\endnhere \\facingp \\linemod0 \\linebetcol \\linemod0 \\marglsxn1000 \\headery720 \\footery720 \\marglsxn1440 \\margrsxn1440 \\margtsxn1440 \\margbsxn1440");
                        writer.WriteLine("{\\footer \\pard \\plain \\fs16 \\f1 \\par  \\par} ");
                        writer.WriteLine("\\tab Date : " + DateTime.Now.ToLocalTime().ToLongDateString() + "");
                        writer.WriteLine(" \\tab\\tab Time : " + DateTime.Now.ToLocalTime().ToLongDateString() + "");
                        writer.WriteLine("\\par");
                        // \fs counts half-points, so \fs24 sets strTelnoFen in 12-point bold
                        // Arial.
                        writer.WriteLine("\\pard\\plain \\b \\f1 \\fs24 \\tx600 {{\\fs24 " + strTelnoFen + "}} \\par");
                        // \fs30 prints strVersion at 15 points.
                        writer.WriteLine("\\par " + "{{\\fs30 " + strVersion + "}}");
                        writer.WriteLine("\\par");
                    }
                    // For "XLS" output, these built rows are the only content written to the file.
                    writer.Write(appendLineStatement.ToString());
                    if (fileType == "TXT")
                    {
                        writer.WriteLine("}");

                        //---------Footer - Start -----------show total at the bottom of the formu

                        var ttlLbl = new string[grdData.Columns.Count];
                        // One label slot per grid column, hidden ones included, so the slots line
                        // up with grdData.Columns indices. An empty string means that column gets
                        // no total.
                        for (var j = 0; j <= ttlLbl.Length - 1; j++)
                        {
                            ttlLbl[j] = "";
                        }

                        if (grdData.TotalSummary.Count != 0 && grdData.TotalSummary.Count != 0)
                        {
                            for (var j = 0; j <= grdData.TotalSummary.Count - 1; j++)
                            {
                                // Each visible total summary whose FieldName names an existing
                                // column labels that column with the visible row count, not the
                                // summary's value. For example, 42 visible rows gives "(42) rows".
                                if (grdData.TotalSummary[j].Visible) if (grdData.Columns[grdData.TotalSummary[j].FieldName] != null)
                                        ttlLbl[grdData.Columns.IndexOf(grdData.Columns[grdData.TotalSummary[j].FieldName])] = "(" + Convert.ToString(grdData.VisibleRowCount) + ") rows";
                            }

                            // For visible columns, a labelled column writes a bold TOTAL line in
                            // colour 2. The first column without a label writes only a line break
                            // with formatting switches. All other columns write only \f1 \b \cf1.
                            for (var j = 0; j <= grdData.Columns.Count - 1; j++)
                            {
                                if (grdData.Columns[j].Visible)
                                {
                                    if (ttlLbl[j] != "")
                                    {
                                        writer.WriteLine(" \\f0 \\b \\fs24 \\line \\cf2 \\f1 \\b \\tab TOTAL: " + ttlLbl[j] + "  \\fs16" + "\\cf1 \\f1 \\par \\par");
                                    }
                                    else if (j == 0)
                                    {
                                        writer.WriteLine("\\f0 \\b \\fs24  \\line \\cf2 \\f1 \\b \\fs16  \\cf1 ");
                                    }
                                    else
                                    {
                                        writer.WriteLine("\\f1 \\b \\cf1 ");
                                    }
                                }
                            }
                        }
                        // Closes the totals paragraph before the custom summary is written.
                        writer.WriteLine("\\par\\pard");
                        // AddCustomSummary writes after the totals, inside the same writer.
                        AddCustomSummary(grdData, writer);
                        //---------Footer - End -----------show total at the bottom of the form
                        writer.WriteLine(" ");
                        // Starts a one-row RTF table with a 108-twip cell gap at the left margin.
                        writer.WriteLine("{ " + "\\trowd \\trgaph108 \\trleft0");

                        // \trhdr marks the row as a header row and \trcbpat2 uses colour-table
                        // entry 2. The cell right edges are 3150, 5850 and 8550 twips, then intSep
                        // as computed from strReport.
                        writer.WriteLine("\\trcbpat2"
                                            + "  \\trhdr " + "\\cellx" + "3150" + "  " + "\\cellx" + "5850"
                                            + " " + "\\cellx" + "8550" + "  " + "\\cellx" + intSep + " " + "\\row } ");

                        // Closes the group opened for the closing table block.
                        writer.WriteLine("} ");
                    }
                    // Disposing flushes and closes the file. Excel must not open the path at s
                    // before this point, or it may read an incomplete or locked file.
                    writer.Dispose();

                    if (openInExcel)
                    {
                        try
                        {
                            // Creates the COM object from its CLSID at run time and casts it to
                            // the Excel interop Application, then makes the window visible before
                            // loading the file.
                            var excel = (Microsoft.Office.Interop.Excel.Application)Activator.CreateInstance(Type.GetTypeFromCLSID(new Guid("00024500-0000-0000-C000-000000000046")));
                            excel.Visible = true;
                            var workbooks = excel.Workbooks;
                            // Type.Missing fills every optional parameter after the path, so
                            // Excel's own defaults apply.
                            workbooks.Open(s, System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing, System.Type.Missing);
                            return "Processed with No Errors";
                        }
                        catch (Exception ex)
                        {
                            // Uses the same message-text triage as the file-creation step.
                            if (ex.Message.Contains("used by another"))
                            {
                                MessageBoxResult result = MessageBox.Show(ex.Message.Replace("used by another", " used!!!?\nPlease CloseMS-Excel \nthen Try from here"));
                                return "";
                            }
                            else if (ex.Message.Contains("denied"))
                            {
                                MessageBox.Show("No rights, please close LIVE and run in MINE \n");
                                return "";
                            }
                            else
                            {
                                // Clearing the flag makes later exports use the save dialog. The
                                // message tells the user the saved path in s so the file can be
                                // opened by hand.
                                openInExcel = false;
                                MessageBox.Show("Your file is saved as " + s + "\nTo show result Open and Reload the file - ");
                                return "";
                            }
                        }
                    }
                    else
                        return "Processed with No Errors";
                }
                else return "";

            }
            catch (Exception ex)
            {
                // Any exception not handled above is turned into its message and returned, so
                // callers must inspect the returned string rather than catch errors.
                return ex.Message;
            }
        }
    }
}
