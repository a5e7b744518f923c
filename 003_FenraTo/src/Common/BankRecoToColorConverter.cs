using System;
using System.Windows.Data;
using System.Windows.Media;
using DevExpress.Xpf.Core;

namespace FenraTo.Common
{
        public class BankRecoToColorConverter : IValueConverter
        {
            public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
            {
                SolidColorBrush officeGreen = new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 0, 255, 0));
                SolidColorBrush white = new SolidColorBrush(System.Windows.Media.Colors.White);
                SolidColorBrush black = new SolidColorBrush(System.Windows.Media.Colors.Black);

                // The bound value is expected as "flag|voucherType", for example "0|PY123". With
                // no '|' there is no second element, and a type shorter than two characters makes
                // Substring throw.
                string[] _recoData = System.Convert.ToString(value).Split('|');
                
                // Green background only when the flag is 0 and the type starts with PY or RE, and
                // only if the parameter is "BackGr".
                if (System.Convert.ToInt32(_recoData[0]) == 0 && (System.Convert.ToString(_recoData[1]).Substring(0, 2) == "PY" || System.Convert.ToString(_recoData[1]).Substring(0, 2) == "RE") && parameter != null && parameter.ToString() == "BackGr") return officeGreen;
                
                
                else if (parameter != null && parameter.ToString() == "ForGr")
                {
                    // Only under this theme is foreground overridden: black on green rows, white
                    // elsewhere.
                    if (ThemeManager.ApplicationThemeName == "Metropolis Dark")
                    {
                        if (System.Convert.ToInt32(_recoData[0]) == 0 && (System.Convert.ToString(_recoData[1]).Substring(0,2) == "PY" || System.Convert.ToString(_recoData[1]).Substring(0, 2) == "RE")) return (black);
                        else return (white);
                    }
                    
                }
                
                else return value;

                return value;




            }

            public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
            {
                // One-way converter; binding back is not supported.
                throw new NotSupportedException();
            }
        }
}
