/*
 * Reads typed values out of DataRow columns and provides shared helpers for files, paths and
 * values. Most BLLConverter extensions hand the cell to ModelConverters, first turning it into
 * text for the nullable numeric getters and for date columns stored as string. The Try* variants
 * check that the column exists before reading, and GetColumnNames builds the name array that the
 * nullable Try* variants search. AsDynamicEnumerable lets callers read rows as dynamic objects by
 * column name. bllBase holds static helpers for blank and DBNull values, for folders under the
 * application base directory, for log appends and file names, and a Windows logon import.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Dynamic;
using System.Linq;
using Model;
using System.Drawing;
using System.IO;
using System.Drawing.Imaging;

#pragma warning disable 1591

namespace FenraTo
{

    /// <summary>
    /// Extension methods for BLL classes to extract data and convert to c# data types
    /// Mention extract type based on own type if nullable put nullable
    /// </summary>
    public static class BLLConverter
    {
        /// <summary>
        /// A date column typed as string is passed as text, so the string overload of
        /// ModelConverters.DateTime does the parsing; any other column type goes in as the raw
        /// object. The column must exist, because for an unknown name the Columns indexer returns
        /// null and reading DataType then throws.
        /// </summary>
        public static DateTime GetDateTime(this DataRow vDataRow, string vColumnName)
        {
            var columns = vDataRow.Table.Columns[vColumnName];
            if (columns.DataType == typeof(string))
            {
                return ModelConverters.DateTime(Convert.ToString(vDataRow[vColumnName]));
            }
            else
            {
                return ModelConverters.DateTime((vDataRow[vColumnName]));
            }

        }

        /// <summary>
        /// Works like the name-based overload but picks the column by position; an index outside
        /// the column count throws from the Columns indexer.
        /// </summary>
        public static DateTime GetDateTime(this DataRow vDataRow, int vColumnName)
        {
            var columns = vDataRow.Table.Columns[vColumnName];
            if (columns.DataType == typeof(string))
            {
                return ModelConverters.DateTime(Convert.ToString(vDataRow[vColumnName]));
            }
            else
            {
                return ModelConverters.DateTime((vDataRow[vColumnName]));
            }
        }

        /// <summary>
        /// Nullable counterpart of GetDateTime with the same string-or-object split. What DBNull or
        /// a blank value becomes is left to ModelConverters.NullableDateTime.
        /// </summary>
        public static DateTime? GetNullableDateTime(this DataRow vDataRow, string vColumnName)
        {
            var columns = vDataRow.Table.Columns[vColumnName];
            if (columns.DataType == typeof(string))
            {
                return ModelConverters.NullableDateTime(Convert.ToString(vDataRow[vColumnName]));
            }
            else
            {
                return ModelConverters.NullableDateTime((vDataRow[vColumnName]));
            }
        }

        public static DateTime? GetNullableDateTime(this DataRow vDataRow, int vColumnName)
        {
            var columns = vDataRow.Table.Columns[vColumnName];
            if (columns.DataType == typeof(string))
            {
                return ModelConverters.NullableDateTime(Convert.ToString(vDataRow[vColumnName]));
            }
            else
            {
                return ModelConverters.NullableDateTime((vDataRow[vColumnName]));
            }
        }

        /// <summary>
        /// The cell is turned into text before conversion, so DBNull and null both reach
        /// ModelConverters.Nullable.Int32 as an empty string.
        /// </summary>
        public static int? GetNullableInt32(this DataRow vDataRow, int vColumnName)
        {
            return ModelConverters.Nullable.Int32(Convert.ToString(vDataRow[vColumnName]));
        }

        public static int? GetNullableInt32(this DataRow vDataRow, string vColumnName)
        {
            return ModelConverters.Nullable.Int32(Convert.ToString(vDataRow[vColumnName]));
        }

        public static long? GetNullableInt64(this DataRow vDataRow, string vColumnName)
        {
            return ModelConverters.Nullable.Int64(Convert.ToString(vDataRow[vColumnName]));
        }

        public static long? GetNullableInt64(this DataRow vDataRow, int vColumnName)
        {
            return ModelConverters.Nullable.Int64(Convert.ToString(vDataRow[vColumnName]));
        }

        public static double? GetNullableDouble(this DataRow vDataRow, int vColumnName)
        {
            return ModelConverters.Nullable.Double(Convert.ToString(vDataRow[vColumnName]));
        }

        public static double? GetNullableDouble(this DataRow vDataRow, string vColumnName)
        {
            return ModelConverters.Nullable.Double(Convert.ToString(vDataRow[vColumnName]));
        }

        /// <summary>
        /// The raw cell object goes to ModelConverters.Byte as it is, with no text conversion,
        /// unlike the nullable numeric getters.
        /// </summary>
        public static byte[] GetByte(this DataRow vDataRow, string vColumnName)
        {
            return ModelConverters.Byte(vDataRow[vColumnName]);
        }

        public static byte[] GetByte(this DataRow vDataRow, int vColumnName)
        {
            return ModelConverters.Byte(vDataRow[vColumnName]);
        }

        public static string GetString(this DataRow vDataRow, string vColumnName)
        {
            return ModelConverters.String(vDataRow[vColumnName]);
        }

        public static string GetString(this DataRow vDataRow, int vColumnName)
        {
            return ModelConverters.String(vDataRow[vColumnName]);
        }

        public static double GetDouble(this DataRow vDataRow, string vColumnName)
        {
            return ModelConverters.Double(vDataRow[vColumnName]);
        }

        public static double GetDouble(this DataRow vDataRow, int vColumnName)
        {
            return ModelConverters.Double(vDataRow[vColumnName]);
        }

        public static bool GetBoolean(this DataRow vDataRow, string vColumnName)
        {
            return ModelConverters.Boolean(vDataRow[vColumnName]);
        }

        public static bool GetBoolean(this DataRow vDataRow, int vColumnName)
        {
            return ModelConverters.Boolean(vDataRow[vColumnName]);
        }

        public static string GetStringWithoutTrim(this DataRow vDataRow, int vColumnName)
        {
            return ModelConverters.StringWithoutTrim(vDataRow[vColumnName]);
        }

        public static string GetStringWithoutTrim(this DataRow vDataRow, string vColumnName)
        {
            return ModelConverters.StringWithoutTrim(vDataRow[vColumnName]);
        }

        public static int GetInt16(this DataRow vDataRow, string vColumnName)
        {
            return ModelConverters.Int16(vDataRow[vColumnName]);
        }

        public static int GetInt16(this DataRow vDataRow, int vColumnName)
        {
            return ModelConverters.Int16(vDataRow[vColumnName]);
        }

        public static int GetInt32(this DataRow vDataRow, string vColumnName)
        {
            return ModelConverters.Int32(vDataRow[vColumnName]);
        }

        public static int GetInt32(this DataRow vDataRow, int vColumnName)
        {
            return ModelConverters.Int32(vDataRow[vColumnName]);
        }

        public static long GetInt64(this DataRow vDataRow, string vColumnName)
        {
            return ModelConverters.Int64(vDataRow[vColumnName]);
        }

        public static long GetInt64(this DataRow vDataRow, int vColumnName)
        {
            return ModelConverters.Int64(vDataRow[vColumnName]);
        }

        /// <summary>
        /// Decodes the bytes into an Image and re-encodes them in imgFormat, whatever format that
        /// is. Anything other than a byte array, and any data that fails to decode or save, yields
        /// null, because every exception is caught. The source stream stays open until Save has
        /// run, since an Image read by FromStream needs its stream for as long as it is used.
        /// </summary>
        public static byte[] ConvertToJpegByte(object vByte, ImageFormat imgFormat)
        {
            byte[] array = null;
            try
            {
                byte[] data = vByte as byte[];
                if (data != null)
                {
                    using (MemoryStream ms = new MemoryStream(data))
                    {
                        Image i = Image.FromStream(ms);
                        using (MemoryStream ms1 = new MemoryStream())
                        {
                            i.Save(ms1, imgFormat);
                            array = ms1.ToArray();
                        }
                    }
                }
            }
            catch (Exception ex)
            {
            }
            return array;
        }

        /// <summary>
        /// Unlike GetString, a missing column is not an error here and yields null.
        /// DataColumnCollection.Contains matches column names without regard to case.
        /// </summary>
        public static string TryGetString(this DataRow vDataRow, string vColumnName)
        {
            if (vDataRow.Table.Columns.Contains(vColumnName))
            {
                return ModelConverters.String(vDataRow[vColumnName]);
            }
            return null;
        }

        /// <summary>
        /// A missing column yields 0 instead of throwing.
        /// </summary>
        public static int TryGetInt32(this DataRow vDataRow, string vColumnName)
        {
            if (vDataRow.Table.Columns.Contains(vColumnName))
            {
                return ModelConverters.Int32(vDataRow[vColumnName]);
            }
            return 0;
        }

        public static double TryGetdouble(this DataRow vDataRow, string vColumnName)
        {
            if (vDataRow.Table.Columns.Contains(vColumnName))
            {
                return ModelConverters.Double(vDataRow[vColumnName]);
            }
            return 0;
        }
        /// <summary>
        /// A missing column yields default(DateTime), which is DateTime.MinValue. Otherwise it uses
        /// the same string-or-object split as GetDateTime.
        /// </summary>
        public static DateTime TryGetDateTime(this DataRow vDataRow, string vColumnName)
        {
           
            if (vDataRow.Table.Columns.Contains(vColumnName))
            {
                var columns = vDataRow.Table.Columns[vColumnName];
                if (columns.DataType == typeof(string))
                {
                    return ModelConverters.DateTime(Convert.ToString(vDataRow[vColumnName]));
                }
                else
                {
                    return ModelConverters.DateTime((vDataRow[vColumnName]));
                }
            }
            return default(DateTime);
        }

        /// <summary>
        /// Membership is tested against the caller's vColumns array, such as the one GetColumnNames
        /// returns, so the name list can be built once per table instead of once per row.
        /// Enumerable.Contains on strings is case-sensitive, unlike DataColumnCollection.Contains.
        /// With a column named "Amount", asking for "AMOUNT" returns null here, although
        /// TryGetdouble would read that column.
        /// </summary>
        public static double? TryGetNullableDouble(this DataRow vDataRow, string vColumnName, string[] vColumns)
        {
            if (vColumns.Contains(vColumnName))
            {
                return ModelConverters.Nullable.Double(Convert.ToString(vDataRow[vColumnName]));
            }

            return null;
        }

        public static int? TryGetNullableInt32(this DataRow vDataRow, string vColumnName, string[] vColumns)
        {
            if (vColumns.Contains(vColumnName))
            {
                return ModelConverters.Nullable.Int32(Convert.ToString(vDataRow[vColumnName]));
            }
            return null;
        }

        public static double? TryGetNullableInt64(this DataRow vDataRow, string vColumnName, string[] vColumns)
        {
            if (vColumns.Contains(vColumnName))
            {
                return ModelConverters.Nullable.Int64(Convert.ToString(vDataRow[vColumnName]));
            }

            return null;
        }

        /// <summary>
        /// Combines the vColumns membership test of the other nullable Try* methods with the
        /// string-or-object split of GetDateTime, reading the column type from the table itself.
        /// </summary>
        public static DateTime? TryGetNullableDateTime(this DataRow vDataRow, string vColumnName, string[] vColumns)
        {
            if (vColumns.Contains(vColumnName))
            {
                if (vDataRow.Table.Columns[vColumnName].DataType == typeof(string))
                {
                    return ModelConverters.NullableDateTime(Convert.ToString(vDataRow[vColumnName]));
                }
                else
                {
                    return ModelConverters.NullableDateTime((vDataRow[vColumnName]));
                }
            }
            return null;
        }

        /// <summary>
        /// Copies the names in column order, so index i of the result matches column i; an empty
        /// table gives an empty array.
        /// </summary>
        public static string[] GetColumnNames(this DataTable vDataTable)
        {
            string[] columnNames = new string[vDataTable.Columns.Count];
            for (int i = 0; i < vDataTable.Columns.Count; i++)
            {
                columnNames[i] = vDataTable.Columns[i].ColumnName;
            }
            return columnNames;
        }

        /// <summary>
        /// Each row is wrapped only as the sequence is enumerated. Each DynamicRow holds a
        /// reference to its DataRow, not a snapshot, so values are read at the moment a member is
        /// accessed.
        /// </summary>
        public static IEnumerable<dynamic> AsDynamicEnumerable(this DataTable table)
        {
            return table.AsEnumerable().Select(row => new DynamicRow(row));
        }

        /// <summary>
        /// A member access such as row.Amount looks up a column of that name and returns the raw
        /// cell, leaving DBNull as it is. An unknown name makes TryGetMember return false, which
        /// the dynamic binder turns into a runtime exception.
        /// </summary>
        sealed class DynamicRow : DynamicObject
        {
            readonly DataRow _row;

            internal DynamicRow(DataRow row) { _row = row; }

            public override bool TryGetMember(GetMemberBinder binder, out object result)
            {
                bool success = _row.Table.Columns.Contains(binder.Name);
                result = success ? _row[binder.Name] : null;
                return success;
            }
        }
    }

    /// <summary>
    /// Base BLL Methods can Be Written Here
    /// </summary>

    public class bllBase
    {
        public static string PathCombine(string FullPath, string FileName)
        {
            // Backslashes and forward slashes are removed from the file name, and a bare ".." is
            // dropped, so that it cannot add folders below or leave FullPath.
            string name = FileName.Replace(@"\", "").Replace("/", "");
            // An emptied name makes Path.Combine return FullPath itself. For example,
            // "..\report.txt" loses its backslash and becomes "..report.txt" inside FullPath.
            return System.IO.Path.Combine(FullPath, name == ".." ? "" : name);
        }

        /// <summary>
        /// Appends one line to "&lt;_File&gt;_Log.txt" in the Download folder. getDownloadPath
        /// creates the folder first, and the append-mode StreamWriter creates the file when it is
        /// absent.
        /// </summary>
        public static void FileWrite(string _File, string Message)
        {
            using (System.IO.StreamWriter file = new System.IO.StreamWriter(string.Format("{0}{1}_Log.txt", getDownloadPath(), _File), true))
            {
                file.WriteLine(Message);
            }
        }
        public static void FolderCreater(string fileFolderPath)
        {

            if (!System.IO.Directory.Exists(fileFolderPath))
            {
                System.IO.Directory.CreateDirectory(fileFolderPath);
            }

        }

        /// <summary>
        /// Null, DBNull and whitespace-only values all become an empty string, because
        /// Convert.ToString gives an empty string for null and for DBNull. Anything else comes back
        /// trimmed, so "  ab " gives "ab".
        /// </summary>
        public static string String(object ColumnValue)
        {
            return (!(Convert.ToString(ColumnValue).Trim() != string.Empty) || ColumnValue == System.DBNull.Value) ? string.Empty : Convert.ToString(ColumnValue).Trim();
        }

        /// <summary>
        /// Uses the same blank handling as String, then title-cases the trimmed text word by word,
        /// so "GOOD mORNING" becomes "Good Morning".
        /// </summary>
        public static string StringPropCase(object ColumnValue)
        {
            return (!(Convert.ToString(ColumnValue).Trim() != string.Empty) || ColumnValue == System.DBNull.Value) ? string.Empty : TitleCaseString(Convert.ToString(ColumnValue).Trim());
        }

        /// <summary>
        /// Splits on single spaces only, so tabs stay inside a word. Each piece gets an upper-case
        /// first character and a lower-case rest.
        /// </summary>
        public static string TitleCaseString(string thestring)
        {
            string joiner = " ";
            var s = thestring.Split(' ');
            return string.Join(joiner, s.Select(i => i.Substring(0, 1).ToUpper() + i.Substring(1).ToLower()).ToArray());
        }

        /// <summary>
        /// Uses the same blank test as String, but a non-blank value keeps its surrounding spaces.
        /// </summary>
        public static string StringWithoutTrim(object ColumnValue)
        {
            return (!(Convert.ToString(ColumnValue).Trim() != string.Empty) || ColumnValue == System.DBNull.Value) ? string.Empty : (Convert.ToString(ColumnValue));
        }

        /// <summary>
        /// A single generator, created with the type and shared by every getFileName call.
        /// </summary>
        static System.Random RandomNumber = new System.Random();

        /// <summary>
        /// Blank, null or DBNull values give 0. Other values go through Convert.ToInt16, which
        /// throws on text that is not a number or that lies outside the short range.
        /// </summary>
        public static short IntShort(object ColumnValue)
        {
            return (short)((!(Convert.ToString(ColumnValue).Trim() != string.Empty) || ColumnValue == System.DBNull.Value) ? 0 : Convert.ToInt16(ColumnValue));
        }

        /// <summary>
        /// Blank, null or DBNull values give 0. Anything else goes through Convert.ToInt32, so " 42
        /// " gives 42, while the text "4.5" throws.
        /// </summary>
        public static int Int32(object ColumnValue)
        {
            return (!(Convert.ToString(ColumnValue).Trim() != string.Empty) || ColumnValue == System.DBNull.Value) ? 0 : Convert.ToInt32(ColumnValue);
        }

        public static long Int64(object ColumnValue)
        {
            return (!(Convert.ToString(ColumnValue).Trim() != string.Empty) || ColumnValue == System.DBNull.Value) ? 0 : Convert.ToInt64(ColumnValue);
        }

        /// <summary>
        /// Blank, null or DBNull values give null. Any other value is cast to byte[], which throws
        /// for anything that is not a byte array.
        /// </summary>
        public static byte[] Byte(object ColumnValue)
        {
            return (!(Convert.ToString(ColumnValue).Trim() != string.Empty) || ColumnValue == System.DBNull.Value) ? null : (byte[])ColumnValue;
        }

        public static double Double(object ColumnValue)
        {
            return (!(Convert.ToString(ColumnValue).Trim() != string.Empty) || ColumnValue == System.DBNull.Value) ? 0 : Convert.ToDouble(ColumnValue);
        }

        /// <summary>
        /// Only values whose text has a dot after the first character are rounded. For example,
        /// 3.14159 is formatted with "n2" to "3.14" and parsed back, while "5" and ".5" take the
        /// plain conversion.
        /// </summary>
        public static double Double2Dig(object ColumnValue)
        {
            if (ColumnValue.ToString().IndexOf(".") > 0)
                return (!(Convert.ToString(ColumnValue).Trim() != string.Empty) || ColumnValue == System.DBNull.Value) ? 0 : Convert.ToDouble(string.Format("{0:n2}", ColumnValue));
            else
                return (!(Convert.ToString(ColumnValue).Trim() != string.Empty) || ColumnValue == System.DBNull.Value) ? 0 : Convert.ToDouble(ColumnValue);
        }

        /// <summary>
        /// DBNull, null and unparsable text all give 0. Concatenating with string.Empty turns null
        /// into an empty string, and a failed TryParse leaves R at 0.
        /// </summary>
        public static double Double2(object vColumnname)
        {
            try
            {
                if (!System.DBNull.Value.Equals(vColumnname))
                {
                    double R = 0;
                    if (double.TryParse(string.Empty + vColumnname, out R))
                    {
                        return R;
                    }
                    return R;
                }
                return 0;
            }
            catch (Exception e)
            {
                return 0;
            }
        }

        /// <summary>
        /// DBNull gives new DateTime(), which equals DateTime.MinValue. Other values go to
        /// Convert.ToDateTime, which parses strings with the current culture and throws on text it
        /// cannot read.
        /// </summary>
        public static DateTime DateTime(object vColumnname)
        {
            if (!System.DBNull.Value.Equals(vColumnname))
            {
                return (Convert.ToDateTime(vColumnname));
            }
            return new System.DateTime();
        }

        /// <summary>
        /// Joins a random number from 1 to 999999 with the UTC time of day stripped of colons and
        /// dots. For example, 4821 at 13:05:09.1234567 gives "48211305091234567".
        /// </summary>
        public static string getFileName()
        {
            return string.Format("{0}{1}", RandomNumber.Next(1, 1000000), Convert.ToString(System.DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", ""));
        }

        /// <summary>
        /// Returns the Document folder under the application base directory, with a trailing
        /// backslash. Unlike getDownloadPath, it does not create the folder.
        /// </summary>
        public static string getDocumentPath()
        {
            return string.Format("{0}Document\\", AppDomain.CurrentDomain.BaseDirectory);
        }

        /// <summary>
        /// Creates the Download folder on first use, so callers such as FileWrite can write into it
        /// straight away.
        /// </summary>
        public static string getDownloadPath()
        {
            string mPath = string.Format("{0}Download\\", AppDomain.CurrentDomain.BaseDirectory);
            if (!System.IO.Directory.Exists(mPath))
                System.IO.Directory.CreateDirectory(mPath);
            return mPath;
        }

        /// <summary>
        /// Builds the path "&lt;FileName&gt;.txt" in the Download folder without creating the
        /// folder.
        /// </summary>
        public static string getDownloadPath(string FileName)
        {
            return string.Format("{0}Download\\{1}.txt", AppDomain.CurrentDomain.BaseDirectory, FileName);
        }

        /// <summary>
        /// The existing file is deleted first because FileMode.CreateNew throws when the path
        /// already exists.
        /// </summary>
        public static void WriteAllBytesInNewFile(string path, byte[] bytes)
        {
            if (File.Exists(path))
                File.Delete(path);
            using (FileStream stream = new FileStream(path, FileMode.CreateNew))
            {
                stream.Write(bytes, 0, bytes.Length);
            }
        }

        /// <summary>
        /// Passes the object to Serialization.Server.Serialize and returns its bytes with no
        /// further processing.
        /// </summary>
        public static byte[] SerializationWithoutZip(object Content)
        {
            return Serialization.Server.Serialize(Content);
        }

        public static string getDefSettingPath()
        {
            return string.Format("{0}DefaultSetting\\", AppDomain.CurrentDomain.BaseDirectory);
        }

        /// <summary>
        /// Strips leading zeros from integer text by round-tripping it through long, so "007" gives
        /// "7" and "-0042" gives "-42". Text that is not an integer or does not fit in a long, such
        /// as "12A", is returned unchanged.
        /// </summary>
        public static string RemvPrefZero(string val)
        {
            if (IsIntegerCheck(val))
                return Convert.ToString(Convert.ToInt64(val));
            else
                return val;
        }

        /// <summary>
        /// Accepts leading and trailing whitespace and a leading sign, using the current culture's
        /// sign symbols.
        /// </summary>
        static bool IsIntegerCheck(string val)
        {
            long dummy;
            return long.TryParse(val, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.CurrentCulture, out dummy);
        }

        /// <summary>
        /// Windows API import. With SetLastError set, Marshal.GetLastWin32Error gives the reason
        /// when the call returns false; on success, Token receives the logon token handle.
        /// </summary>
        [System.Runtime.InteropServices.DllImport("advapi32.dll", SetLastError = true)]
        public static extern bool LogonUser(string Username, string Domain, string Password, int LogonType, int LogonProvider, ref System.IntPtr Token);
        
    }
}
