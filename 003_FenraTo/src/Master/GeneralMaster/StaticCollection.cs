/*
 * Supplies fixed lists of option strings: export output modes, file types, a Yes/No buy-sell flag
 * and date format patterns. Each public property calls its private builder on every get, so each
 * read returns a new list, and a caller that changes its list does not affect later reads.
 */
using System.Collections.Generic;

namespace FenraTo.Master.GeneralMaster
{
    public class StaticCollection
    {
        #region mExchnageOutputFile
        public List<string> ExChangeOutputFile
        {
            get { return getExChangeOutputFileCollection(); }
        }

        private List<string> getExChangeOutputFileCollection()
        {
            // Each entry begins with its own number from 1 to 4, so list index 0 holds option "1",
            // index 3 holds option "4".
            return new List<string> { "1 All Together", "2 One File Exch Wise Sheet,", "3 Exch Wise Different File", "4 Exchange Wise Buy Sell Separate File" };
        }
        #endregion

        #region mFileType
        public List<string> FileTypeList
        {
            get { return getFileTypeCollection(); }
        }

        private List<string> getFileTypeCollection()
        {
            return new List<string> { "Xlsx", "Xls", "Csv", "Txt" };
        }
        #endregion

        #region mBuySellFlag
        public List<string> BuySellList
        {
            get { return getBuySellCollection(); }
        }

        private List<string> getBuySellCollection()
        {
            return new List<string> { "Yes", "No" };
        }
        #endregion

        #region mFormat
        public List<string> FormatList
        {
            get { return getFormatCollection(); }
        }

        private List<string> getFormatCollection()
        {
            // The first entry is an empty string, so the date patterns start at index 1 of the
            // returned list.
            return new List<string> {
                string.Empty,
                "DD-MM-YYYY",
                "DDMMYYYY",
                "YYYYMMDD",
                "MMDDYYYY",
                "DD/MM/YYYY",
                "MM-DD-YYYY",
                "MM/DD/YYYY",
                "YYYY-DD-MM",
                "YYYY/MM/DD",
                "YYYY-MM-DD",
                "DD-MON-YYYY",
                "MON-DD-YYYY",
                "YYYY-DD-MON",
                "YYYY-MON-DD",
                "DDMMYY",
                "DD-MM-YY",
                "DD/MM/YY",
                "MMYY"
            };
        }
        #endregion
    }
}
