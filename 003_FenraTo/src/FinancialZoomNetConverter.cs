/*
 * Picks a text brush for amount columns in a financial view. The parameter names the column:
 * "DrAmt" columns draw non-zero amounts in blue, other columns in red, and zero amounts in white
 * or black depending on whether the MetropolisDark theme is active. For "NetAmt" the sign decides,
 * with negatives red and positives blue. The chosen brush is kept in the myColor field between
 * calls, and a null value gives black.
 */
using System;
using System.Windows.Data;
using System.Windows.Markup;
using System.Windows.Media;
using DevExpress.Xpf.Core;

namespace FenraTo
{
    public class FinancialZoomNetConverter : MarkupExtension, IValueConverter
    {
        public override object ProvideValue(IServiceProvider serviceProvider)
        {
            return this;
        }

        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            // Both branches assign myColor before anything reads it, so a brush left by an earlier
            // call does not carry over.
            if (parameter.ToString() == "DrAmt")
            {
                myColor = new SolidColorBrush(Colors.Blue);
            }
            else
            {
                myColor = new SolidColorBrush(Colors.Red);
            }

            if (value != null)
            {
                if (parameter.ToString() != "NetAmt")
                {
                    // The value is unboxed as Double, so the binding has to supply a boxed double;
                    // zero falls to the theme-dependent default.
                    if (!((Double)value == 0))
                    {
                        return myColor;
                    }
                    else
                    {
                        // "MetropolisDark", with no space, is the DevExpress theme's name; the other
                        // converters compare with the same name.
                        if (ThemeManager.ApplicationThemeName == "MetropolisDark")
                            return new SolidColorBrush(Colors.White);
                        else
                            return new SolidColorBrush(Colors.Black);
                    }
                }
                else if (parameter.ToString() == "NetAmt")
                {
                    // The sign is read from the first character of the value's text, e.g. -150.5
                    // formats as "-150.5" and returns the red myColor, while 150.5 takes the blue
                    // branch below; the non-short-circuit & evaluates both sides.
                    if (!((Double)value == 0) & value.ToString().Substring(0, 1) == "-")
                    {
                        return myColor;
                    }
                    else if (!((Double)value == 0) & value.ToString().Substring(0, 1) != "-")
                    {
                        myColor = new SolidColorBrush(Colors.Blue);
                        return myColor;
                    }
                    else
                    {
                        if (ThemeManager.ApplicationThemeName == "MetropolisDark")
                            return new SolidColorBrush(Colors.White);
                        else
                            return new SolidColorBrush(Colors.Black);
                    }
                }
            }
            return new SolidColorBrush(Colors.Black);
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Holds the brush chosen at the top of Convert; each call overwrites it before reading it.
        /// </summary>
        private SolidColorBrush myColor = new SolidColorBrush(Colors.Blue);
    }
}
