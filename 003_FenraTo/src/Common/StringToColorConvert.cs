/*
 * Two WPF value converters turn a short code string into a brush, steered by the converter
 * parameter. With "BackGr" each class returns a fixed background brush for the codes it knows.
 * With "ForGr" it returns black or white text, depending on whether the DevExpress application
 * theme is "MetropolisDark". Any other value and parameter combination returns the input value
 * unchanged, and neither converter supports converting back.
 */
using System;
using System.Windows.Data;
using System.Windows.Media;
using System.Windows;

using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Core;

namespace FenraTo.Common {
    public class StringToColorConverNotional : IValueConverter {

        /// <summary>
        /// Brushes are created afresh on every call. The value goes through Convert.ToString, so a
        /// null value becomes an empty string and matches no code; with "BackGr" it falls through
        /// to the last branch, which returns null.
        /// </summary>
        public object  Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)  {
            SolidColorBrush PurBrush = new SolidColorBrush(Color.FromArgb(255, 0, 255, 0));
            SolidColorBrush CceBrush = new SolidColorBrush(Colors.Yellow);
            SolidColorBrush DefBrush = new SolidColorBrush(Colors.White);
            SolidColorBrush DefFore = new SolidColorBrush(Colors.Black);

            if ((System.Convert.ToString(value) == "PO") && (parameter != null) && (parameter.ToString() == "BackGr") )
                return PurBrush;

            else if ((System.Convert.ToString(value) == "CO") && (parameter != null) && (parameter.ToString() == "BackGr"))
                return CceBrush;

            else if ((System.Convert.ToString(value) == "EX") && (parameter != null) && (parameter.ToString() == "BackGr"))
                return new SolidColorBrush{Color= Color.FromArgb(255, 255, 0, 255)};

            else if ((System.Convert.ToString(value) == "AS") && (parameter != null) && (parameter.ToString() == "BackGr"))
                return new SolidColorBrush{Color= Color.FromArgb(255, 255, 128, 0)}; 

            else if ((parameter != null) && (parameter.ToString() == "ForGr")) {
                // Under the dark theme only CO and PO, whose backgrounds here are yellow and
                // green, get black text, while EX and AS get white. For example, value "PO" with
                // "ForGr" gives black and value "EX" gives white; under any other theme both give
                // black.
                if (ThemeManager.ApplicationThemeName == "MetropolisDark") {
                    if ((System.Convert.ToString(value) == "CO") || (System.Convert.ToString(value) == "PO") )
                        return DefFore;
                    else
                        return DefBrush;
                }
                else
                    return DefFore ;
            }
            else
                return value;

        }
        /// <summary>
        /// Only one-way bindings work, because any conversion back throws NotSupportedException.
        /// </summary>
        public object  ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)  {
            throw new NotSupportedException();
        }

    }

    public class StringToColorConvertTxn : IValueConverter {

        public object  Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)  {
            // Alpha 120 of 255 makes the EX background partly transparent, unlike the opaque
            // orange used for AS.
            SolidColorBrush ExBrush = new SolidColorBrush(Color.FromArgb(120, 255,128,255));
            SolidColorBrush AsBrush = new SolidColorBrush(Colors.Orange);
            SolidColorBrush DefBrush = new SolidColorBrush(Colors.White);
            SolidColorBrush DefFore = new SolidColorBrush(Colors.Black);
            if ((System.Convert.ToString(value) == "EX") && (parameter != null) && (parameter.ToString() == "BackGr")) 
                return ExBrush;
            else if ((System.Convert.ToString(value) == "AS") && (parameter != null) && (parameter.ToString() == "BackGr")) 
                return AsBrush;
            else if ((parameter != null) && (parameter.ToString() == "ForGr")) {
                if (ThemeManager.ApplicationThemeName == "MetropolisDark") {
                    // Here the codes that get black text under the dark theme are EX and AS, the
                    // two this class colors, so the rule differs from the one in
                    // StringToColorConverNotional.
                    if ((System.Convert.ToString(value) == "EX") || (System.Convert.ToString(value) == "AS")) 
                        return DefFore;
                    else
                        return DefBrush;
                }
                else
                    return DefFore;
            }
            else
                return value;

        }
        public object  ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)  {
            throw new NotSupportedException();
        }

    }
}
