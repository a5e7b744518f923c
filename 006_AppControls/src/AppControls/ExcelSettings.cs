/*
 * Two settings types for spreadsheet output. ExcelColumnSettings is a plain per-column record with
 * auto-properties that raise no events. ExcelSettings holds header, column and row colour, font
 * family and font size values as strings and numbers, and every setter stores the value and raises
 * a change event through SettingsBase with the property's own name. Nothing here reads the values
 * or checks them.
 */
using System;

namespace AppControls
{
    /// <summary>
    /// Changing a property here notifies no one, because the class does not derive from
    /// SettingsBase.
    /// </summary>
    public class ExcelColumnSettings
    {
        /// <summary>
        /// The column kind is held in the IsColumnType property below.
        /// </summary>
        public enum ColumnType { String, Int, Date }

        public string FieldName { get; set; }
        public string HeaderText { get; set; }
        public int ColumnWidth { get; set; }
        public int ColumnIndexInGrid { get; set; }
        public bool IsAutoWidth { get; set; }
        public ColumnType IsColumnType { get; set; }
    }

    public class ExcelSettings : SettingsBase
    {
        private double _HeaderFSize;
        /// <summary>
        /// Unlike the double header and row sizes, this size is nullable, so null can stand for no
        /// value set.
        /// </summary>
        private int? _ColFSize;
        private double _RowFSize;
        private string _ColHeaderB;
        private string _RowEvenB;
        private string _HeaderF;
        private string _HeadFontFamily;
        private string _ColFontFamily;
        private string _ColHeaderF;
        private string _RowOddB;

        public ExcelSettings()
        { }

        /// <summary>
        /// Each setter raises a change event even when the new value equals the old one.
        /// </summary>
        public string ColHeaderF
        {
            get { return _ColHeaderF; }
            set { _ColHeaderF = value; NotifyPropertyChanged("ColHeaderF"); }
        }

        public string ColHeaderB
        {
            get { return _ColHeaderB; }
            set { _ColHeaderB = value; NotifyPropertyChanged("ColHeaderB"); }
        }

        public string RowOddB
        {
            get { return _RowOddB; }
            set { _RowOddB = value; NotifyPropertyChanged("RowOddB"); }
        }

        public string RowEvenB
        {
            get { return _RowEvenB; }
            set { _RowEvenB = value; NotifyPropertyChanged("RowEvenB"); }
        }

        public string HeaderF
        {
            get { return _HeaderF; }
            set { _HeaderF = value; NotifyPropertyChanged("HeaderF"); }
        }

        public string HeadFontFamily
        {
            get { return _HeadFontFamily; }
            set { _HeadFontFamily = value; NotifyPropertyChanged("HeadFontFamily"); }
        }

        public double HeaderFSize
        {
            get { return _HeaderFSize; }
            set { _HeaderFSize = value; NotifyPropertyChanged("HeaderFSize"); }
        }

        public string ColFontFamily
        {
            get { return _ColFontFamily; }
            set { _ColFontFamily = value; NotifyPropertyChanged("ColFontFamily"); }
        }

        public int? ColFSize
        {
            get { return _ColFSize; }
            set { _ColFSize = value; NotifyPropertyChanged("ColFSize"); }
        }

        public double RowFSize
        {
            get { return _RowFSize; }
            set { _RowFSize = value; NotifyPropertyChanged("RowFSize"); }
        }
    }
}
