/*
 * Builds SpreadsheetML-style XML text for an Excel export. FormatField and NumberFormatField turn
 * one value into a cell element according to a format code. BuildStringOfRow appends column
 * widths, header cells and rows to a StringBuilder shared with the caller. In the "in-place"
 * branch it writes "</row>" after the header cells without opening a row, so the caller must
 * already have opened one.
 */
using System;
using System.Collections.Generic;
using System.Text;
using DevExpress.Xpf.Grid;

namespace TalteTra
{
  public partial class ExportToExcel
  {
 /// <summary>
 /// Removes every angle bracket so the value cannot open or close markup inside the cell;
 /// "a&lt;b&gt;" becomes "ab".
 /// </summary>
 private static string SanitiseString(string sData){
  return sData.Replace("<", "").Replace(">", "");
 }

    /// <summary>
    /// Format codes other than FVALUE and DATE return data unchanged. lcString fills the ss:Type
    /// attribute and defaults to String.
    /// </summary>
    public static string FormatField(string data, string format, string lcStyle, string lcString = "String")
    {
      switch (format)
      {
       // The value is trimmed and then stripped of brackets, while lcStyle and lcString are
       // inserted as given.
       case "FVALUE":return string.Format((@"<cell ss:StyleID=""" + lcStyle + @""" ss:Type=""" + lcString + @""">{0}</cell>" ), SanitiseString( data.Trim()));
       // Slashes become hyphens, and a time part of " 00:00:00" or " 12:00:00" is removed. The
       // style is always sD.
       case "DATE" :return string.Format(@"<cell ss:StyleID=""sD""><Data ss:Type=""DateTime"">{0}</Data></cell>", data.Replace("/","-").Replace(" 00:00:00","").Replace(" 12:00:00", ""));
      }

      return data;
    }

    /// <summary>
    /// Works like FormatField, except the cell type is always Number and brackets are not stripped.
    /// </summary>
    public static string NumberFormatField(string data, string format, string lcStyle)
    {
      switch (format)
      {
        case "FVALUE":return string.Format(@"<cell ss:StyleID=""" + lcStyle + @""" ss:Type=""Number"">{0}</cell>", data.Trim());
        case "DATE": return string.Format(@"<cell ss:StyleID=""sD""><Data ss:Type=""DateTime"">{0}</Data></cell>", data.Replace("/", "-").Replace(" 00:00:00", "").Replace(" 12:00:00", ""));
      }

      return data;
    }



    public static void BuildStringOfRow(StringBuilder strBuilder,List<string> lstFields,string strFormat, string lcStyle, 
                                         string ColorField, string ColorSet, string lcReportHeader, List<double> colwidth ,
                                         string lcTelnoFen, GridControl dGrid, List<string> ListNames,string ddpMktDate = "")
    {
      
       switch (strFormat)
        {
        case "FVALUE":if (lcStyle == "in-place")
                      {
                        // Writes one column element per field. ListNames and colwidth are read at
                        // the same index, so each needs at least lstFields.Count entries.
                        for (int i = 0; i <= lstFields.Count-1; i++)//loop through the columns to set columns width
                        {
                            // For names containing Tgt or Spt, the width is used as stored and
                            // auto-fit is off.
                            if (ListNames[i].Contains("Tgt")||ListNames[i].Contains("Spt"))
                            {
                                strBuilder.AppendLine(@"<column ss:AutoFitWidth=""0"" ss:Width=""" + colwidth.ToArray().GetValue(i) + @"""/>");
                            }
                            else
                            {
                                // Other columns use 100 when the width is "AUTO" in any case;
                                // otherwise the width is converted, so "85" gives 85.
                                int lnwidth = 100;
                                if (Convert.ToString(colwidth.ToArray().GetValue(i)).ToUpper() != "AUTO")
                                    lnwidth = Convert.ToInt32(colwidth.ToArray().GetValue(i));
                                strBuilder.AppendLine(@"<column ss:AutoFitWidth=""1"" ss:Width=""" + lnwidth+ @"""/>");                   
                                
                            }
                        }

                         strBuilder.AppendLine(@"  <cell ss:StyleID=""s21""><Data ss:Type=""String"">" + lcTelnoFen + @"</Data></cell>");

                        for (int i = 0; i <= lcReportHeader.Split('|').Length-1; i++)
                        {
                            // A blank header splits to one element, so the loop runs once and the
                            // check stops any cell from being written.
                            if (!string.IsNullOrWhiteSpace( lcReportHeader))
                                strBuilder.AppendLine(@"  <cell ss:StyleID=""s21""><Data ss:Type=""String"">" + lcReportHeader.Split('|').GetValue(i) + "</Data></cell>");                      
                        }
                        strBuilder.AppendLine(@"<cell ss:StyleID=""s105""/>" + "\r\n" + @"</row>");

                        strBuilder.AppendLine(@"<row  ss:AutoFitHeight=""0"">");
                        strBuilder.AppendLine(string.Join("</cell>\r\n,", lstFields.ToArray()));
                        
                        strBuilder.AppendLine("</row>");
                      }
                      else
                      {
                        strBuilder.AppendLine(@"<row  ss:AutoFitHeight=""0"">");
                        strBuilder.AppendLine(string.Join("</cell>\r\n,", lstFields.ToArray()));
                        strBuilder.AppendLine("</row>");
                      }
               //write the formated fields into the excel workbook row element 
               break;
        // For DATE, the joined fields are appended without any row element.
        case "DATE"  :
               strBuilder.AppendLine(string.Join("</cell>\r\n,", lstFields.ToArray()));
               break;
        }
      
    }
  }
}
