/*
 * Turns a "#RRGGBB" string into an opaque Color in one direction only; the parameter "Lormeren"
 * overrides the value with a fixed dark grey.
 */
using System;
using System.Windows.Data;
using System.Globalization;
using System.Windows;
using System.Windows.Media;

namespace FenraTo
{
    public class ValToClrConverter : IValueConverter
    {
        public object Convert(object value, System.Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            if (System.Convert.ToString(parameter) == "Lormeren")
                return Color.FromArgb(255, 32, 32, 32);
            else
            {
                if (value != null)
                {
                    string s = value.ToString();
                    // Example: "#1E90FF" becomes "0x1E90FF", which base-16 parsing accepts, giving
                    // r 30, g 144 and b 255; only the low 24 bits are used, so alpha is always
                    // 255.
                    int i = System.Convert.ToInt32(s.Replace("#", "0x"), 16);
                    byte r = (byte)((i & 0xFF0000) >> 0x10);
                    byte g = (byte)((i & 0xFF00) >> 8);
                    byte b = (byte)(i & 0xFF);
                    return Color.FromArgb(255, r, g, b);
                }
                else
                {
                    return null;
                }
            }
        }

        public object ConvertBack(object value, System.Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
}
