/*
 * Colours grid cells by a trimmed text code. With the "BackGr" parameter, "PO" gets bright green,
 * "CO" and "* NET - DELIVERY *" get yellow, and anything else is transparent. With "ForeWhite",
 * those three codes get black text; under MetropolisDark other values get white text, and under
 * other themes every value gets black. Any other parameter returns the value unchanged.
 */
using System;
using System.Windows.Data;
using System.Windows.Markup;
using System.Windows.Media;
using DevExpress.Xpf.Core;

namespace FenraTo
{
    public class GlbalvalToClrConverter : MarkupExtension, IValueConverter
    {
        public override object ProvideValue(IServiceProvider serviceProvider)
        {
            return this;
        }

        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            SolidColorBrush g, b, y, k, t;


            g = new SolidColorBrush(Color.FromArgb(255, 0, 255, 0));
            b = new SolidColorBrush(Colors.White);
            y = new SolidColorBrush(Colors.Yellow);
            k = new SolidColorBrush(Colors.Black);
            // Transparent lets unmatched cells show whatever background lies beneath them.
            t = new SolidColorBrush(Colors.Transparent);

            if (parameter != null && parameter.ToString() == "BackGr")
            {
                // Convert.ToString turns null into an empty string, so a null value does not throw
                // on Trim and ends up transparent.
                if (System.Convert.ToString(value).Trim() == "PO")
                {
                    return g;
                }
                else
                {
                    if (System.Convert.ToString(value).Trim() == "CO")
                    {
                        return y;
                    }
                    else if (System.Convert.ToString(value).Trim() == "* NET - DELIVERY *")
                    {
                        return y;
                    }
                    else
                    {
                        return t;
                    }
                }
            }
            else if (parameter != null && parameter.ToString() == "ForeWhite")
            {
                if (ThemeManager.ApplicationThemeName == "MetropolisDark")
                {
                    if (System.Convert.ToString(value).Trim() == "PO")
                        {
                            return k;
                        }
                        else
                        {
                            if (System.Convert.ToString(value).Trim() == "CO")
                            {
                                return k;
                            }
                            else if (System.Convert.ToString(value).Trim() == "* NET - DELIVERY *")
                            {
                                return k;
                            }
                            else
                            {
                                return b;
                            }
                        }
                }
                else
                {
                    // Outside MetropolisDark the code is not inspected at all.
                    return k;
                }
            }
            else
            {
                return value;
            }
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
}
