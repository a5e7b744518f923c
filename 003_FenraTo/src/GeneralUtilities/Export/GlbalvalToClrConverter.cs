/*
 * Maps a bound string to a brush for WPF bindings, choosing the mapping by the converter
 * parameter: "BackGr" turns "PE" into opaque green, "CE" into yellow and anything else into
 * transparent, while "ForGr" gives black.
 */
using DevExpress.Xpf.Core;
using System;
using System.Globalization;
using System.Windows.Data;
using System.Windows.Media;
namespace FenraTo.GeneralUtilities.Export
{
    
public class GlbalvalToClrConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            SolidColorBrush ClrBack = new SolidColorBrush(Color.FromArgb(255, 0, 255, 0));
            SolidColorBrush ClrBack1 = new SolidColorBrush(Colors.White);
            SolidColorBrush ClrBack2 = new SolidColorBrush(Colors.Yellow);
            SolidColorBrush ClrFore = new SolidColorBrush(Colors.Black);
            SolidColorBrush ClrTrans = new SolidColorBrush(Colors.Transparent);
            // The value is compared via Convert.ToString, so a null value matches neither code and
            // gets transparent.
            if (parameter != null && parameter.ToString() == "BackGr")
            { if (System.Convert.ToString(value) == "PE") return ClrBack; else if (System.Convert.ToString(value) == "CE") return ClrBack2; else return ClrTrans; }
            else if (parameter != null && parameter.ToString() == "ForGr")
            { if (ThemeManager.ApplicationThemeName.ToString() == "MetropolisDark") return ClrFore; else return ClrFore; }
            // Reached when the parameter is null or neither keyword, passing the input through
            // unchanged.
            return value;
        }
        /// <summary>
        /// Bindings must stay one-way, since any write-back throws.
        /// </summary>
        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture) { throw new NotSupportedException(); }
    }
}
