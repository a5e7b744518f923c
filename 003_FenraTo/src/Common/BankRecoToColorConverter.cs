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

                bool _isReco = IsReco(value);
                
                // Green background only when the flag is 0 and the type starts with PY or RE, and
                // only if the parameter is "BackGr".
                if (_isReco && parameter != null && parameter.ToString() == "BackGr") return officeGreen;
                
                
                else if (parameter != null && parameter.ToString() == "ForGr")
                {
                    // Only under this theme is foreground overridden: black on green rows, white
                    // elsewhere.
                    if (ThemeManager.ApplicationThemeName == "MetropolisDark")
                    {
                        if (_isReco) return (black);
                        else return (white);
                    }
                    
                }
                
                else return value;

                return value;




            }

            /// <summary>
            /// The bound value is expected as "flag|voucherType", for example "0|PY123"; it is a
            /// reconciled row when the flag is 0 and the type starts with PY or RE. With no '|'
            /// there is no second element, and a type shorter than two characters cannot match.
            /// </summary>
            internal static bool IsReco(object value)
            {
                string[] _recoData = System.Convert.ToString(value).Split('|');
                int _flag;
                return _recoData.Length > 1 && _recoData[1].Length >= 2 && int.TryParse(_recoData[0], out _flag) && _flag == 0 && (_recoData[1].Substring(0, 2) == "PY" || _recoData[1].Substring(0, 2) == "RE");
            }

            public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
            {
                // One-way converter; binding back is not supported.
                throw new NotSupportedException();
            }
        }
}
