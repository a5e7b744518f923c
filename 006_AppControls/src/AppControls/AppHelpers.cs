/*
 * Supplies WPF helpers for bindings and application code. They load a byte array as an image and
 * convert a hex colour string, a tile-size word or a pinned flag into a brush, a DevExpress tile
 * size, button text or an image path. They also read a spreadsheet's active worksheet into a
 * DataTable and append error entries to a log file under the application folder. The types share
 * no state and need no call order. Each converter works one way only: its ConvertBack returns null
 * or throws NotSupportedException.
 */
using Model;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Data;
using System.Windows.Media;
using System.Windows.Media.Imaging;


namespace AppControls
{
    public class AppHelpers
    {
        /// <summary>
        /// Returns null when data is null; otherwise it decodes the whole array into a BitmapImage.
        /// </summary>
        internal static System.Windows.Media.ImageSource BinaryToImage(byte[] data)
        {
            BitmapImage image = null;
            if (data != null)
            {
                image = new BitmapImage();
                using (var mem = new MemoryStream(data, 0, data.Length))
                {
                    image.BeginInit();
                    // OnLoad makes the bitmap read and decode the stream inside EndInit, so the
                    // image stays usable after the using block disposes the MemoryStream.
                    image.CacheOption = BitmapCacheOption.OnLoad;
                    image.StreamSource = mem;
                    image.EndInit();
                }
            }
           
            return image;
        }
    }

    public class HexaCodeToSolidColor : IValueConverter
    {
        /// <summary>
        /// The value is turned into a string first. Null, empty or whitespace gives a white brush;
        /// any other string goes to MyMethods.HexaCodeToColor and is wrapped in a new
        /// SolidColorBrush.
        /// </summary>
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            if (string.IsNullOrWhiteSpace(System.Convert.ToString(value)))
                return new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.White);

            var clr = MyMethods.HexaCodeToColor(System.Convert.ToString(value));
            return new System.Windows.Media.SolidColorBrush(clr);
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            return null;
        }
    }

    public class TileSizeConverter : IValueConverter
    {
        /// <summary>
        /// Maps a size word to a TileSize by exact, case-sensitive comparison. For example,
        /// "Plus200" gives ExtraLarge, "Wide" gives Large and "Small" gives ExtraSmall, while blank
        /// input and any other string give Small.
        /// </summary>
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            if (string.IsNullOrWhiteSpace(System.Convert.ToString(value)))
                return DevExpress.Xpf.LayoutControl.TileSize.Small;
            if (System.Convert.ToString(value) == "Plus200")
                return DevExpress.Xpf.LayoutControl.TileSize.ExtraLarge;
            if (System.Convert.ToString(value) == "Wide")
                return DevExpress.Xpf.LayoutControl.TileSize.Large;
            if (System.Convert.ToString(value) == "Small")
                return DevExpress.Xpf.LayoutControl.TileSize.ExtraSmall;
            if (System.Convert.ToString(value) == "Wide")
                return DevExpress.Xpf.LayoutControl.TileSize.Small;
            return DevExpress.Xpf.LayoutControl.TileSize.Small;
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            return null;
        }
    }

    public class PinUnpinTextConverter : IValueConverter
    {
        /// <summary>
        /// Convert.ToBoolean maps null to false, so null or false shows "PIN" and true shows
        /// "UNPIN". The label names the action that would toggle the current state.
        /// </summary>
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            bool pinned = System.Convert.ToBoolean(value);
            if (pinned)
            {
                return "UNPIN";
            }
            else
            {
                return "PIN";
            }
        }
        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotSupportedException();
        }
    }

    public class PinUnpinImageConverter : IValueConverter
    {
        /// <summary>
        /// Uses the same boolean test as the text converter and returns a path string: the unpin
        /// picture for true, the pin picture for false or null.
        /// </summary>
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            bool pinned = System.Convert.ToBoolean(value);
            if (pinned) return "/Images/thumb dark unpin_2.png";
            else return "Images/thumb dark pin_2.png";

        }
        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotSupportedException();
        }
    }

    public class ExcelRead
    {
        /// <summary>
        /// Loads the file into an offscreen SpreadsheetControl and takes the active worksheet's
        /// data range. It builds a DataTable shaped by that range, using the first row as column
        /// names when ColHeader is true, and the exporter then fills the rows.
        /// </summary>
        public System.Data.DataTable ConvertExcelToDataTable(string SheetPath, bool ColHeader)
        {
            DevExpress.Xpf.Spreadsheet.SpreadsheetControl mybook = new DevExpress.Xpf.Spreadsheet.SpreadsheetControl();
            bool dd = mybook.LoadDocument(SheetPath);
            DevExpress.Spreadsheet.Worksheet mysheet = mybook.ActiveWorksheet;
            DevExpress.Spreadsheet.Range datarange = mysheet.GetDataRange();

            System.Data.DataTable dt = new System.Data.DataTable();
            dt.TableName = mysheet.Name;

            // The table and the exporter are built from the same sheet, range and header flag, so
            // the exported columns line up with the table's columns.
            dt = DevExpress.Spreadsheet.WorksheetExtensions.CreateDataTable(mysheet, datarange, ColHeader);
            DevExpress.Spreadsheet.Export.DataTableExporter exporter = DevExpress.Spreadsheet.WorksheetExtensions.CreateDataTableExporter(mysheet, datarange, dt, ColHeader);
            DevExpress.Spreadsheet.Export.DataTableExporterExtensions.Export(exporter);

            return dt;
        }
    }

    public class LDErrorWriter
    {
        /// <summary>
        /// Each call appends one dashed block to ErrLogs\ALLlogs.csv, creating the ErrLogs folder
        /// first if needed. The file is opened for append with FileShare.ReadWrite, so another
        /// process holding it open for reading or writing does not block the write. Exceptions
        /// raised while opening or writing the file are caught and not rethrown.
        /// </summary>
        public static void WriteToErrorLog(string tcMessage, string tcStkTrace, string tcTitle)
        {
            string lcMessage = cleanupErrorMessage(tcMessage);

            // BaseDirectory normally ends with a path separator, so plain concatenation places
            // ErrLogs inside the application directory.
            DirectoryInfo dirInfo = new DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory + "ErrLogs");
            if (!dirInfo.Exists) dirInfo.Create();
            string tcFileName, tcFormName, tcTimeStamp;
            int tnLineNo;
            long tnLastStackFrame;
            try
            {
                // These fields are written as placeholders: the file and form names are always
                // empty, and the line and frame numbers are always zero.
                tcFileName = "";
                tnLineNo = 0;
                tcFormName = "";
                tnLastStackFrame = 0;
                using (FileStream fl = new FileStream(AppDomain.CurrentDomain.BaseDirectory + "ErrLogs\\ALLlogs.csv", System.IO.FileMode.Append, FileAccess.Write, FileShare.ReadWrite))
                {
                    using (StreamWriter Errlog = new StreamWriter(fl))
                    {
                        Errlog.WriteLine("-------------------------------------------------------------------------------------------------------------");
                        Errlog.WriteLine("TITLE                  : " + tcTitle);
                        Errlog.WriteLine("Error Message          : " + tcMessage);
                        Errlog.WriteLine("STack Trace            : " + tcStkTrace);
                        Errlog.WriteLine("File Name              : " + tcFileName);
                        Errlog.WriteLine("Program Line No        : " + tnLineNo);
                        Errlog.WriteLine("Form/Exe that caused   : " + tcFormName);
                        Errlog.WriteLine("Last Stack Frame       : " + tnLastStackFrame);
                        // DateTime.Now.ToString() uses the current culture, so the timestamp
                        // layout depends on machine settings.
                        Errlog.WriteLine("Time Stamp             : " + DateTime.Now.ToString());
                        Errlog.WriteLine("-------------------------------------------------------------------------------------------------------------");
                        Errlog.Close();
                    }
                }
            }
            catch (Exception ex)
            {
                int lnLine = 0;
                //Regex delimiters for csharp
                if (System.Text.RegularExpressions.Regex.IsMatch(ex.StackTrace, ":line"))
                {
                    if (System.Text.RegularExpressions.Regex.Match(ex.StackTrace, ":line").Index > 0)
                    {
                        lnLine = System.Convert.ToInt32(ex.StackTrace.Substring(ex.StackTrace.IndexOf(":line", 0) + 6));
                    }
                }
            }
        }

        /// <summary>
        /// Upper-cases the text so the matches ignore case. A message containing "SKIP FILTER" or
        /// "LOCAL MESSAGE" is replaced whole with a relogin hint, and the second check wins when
        /// both appear. Any other message is returned unchanged, and a null message throws at
        /// ToUpper.
        /// </summary>
        private static string cleanupErrorMessage(string tcMessage)
        {
            if (tcMessage.ToUpper().Contains("SKIP FILTER"))
                tcMessage = "Remote network message : \r\n Possibility your session timeout. Please relogin to this window and try saving again \r\n" +
                                "\r\n Original Message : \r\n ";
            if (tcMessage.ToUpper().Contains("LOCAL MESSAGE"))
                tcMessage = "Local network message : \r\n Possibility your session timeout. Please relogin to this window and try saving again \r\n" +
                                "\r\n Original Message : \r\n ";
            return tcMessage;
        }
    }

   
}
