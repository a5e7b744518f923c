/*
 * A WPF binding converter that maps transaction status codes to brushes. With parameter "BackGr",
 * each of the codes EX, AS, CO and PO gets its own background brush. With "ForGr", the text colour
 * depends on the DevExpress application theme and on whether the value is one of those four codes.
 * In every other case the bound value is returned unchanged, so a BackGr binding on an unknown
 * code receives the original object rather than a brush. New brushes are created on every call.
 */
namespace FenraTo.MainReport
{
    public class StringToColorConvertTxn : System.Windows.Markup.MarkupExtension, System.Windows.Data.IValueConverter
    {
        public override object ProvideValue(System.IServiceProvider serviceProvider)
        {
            return this;
        }
        #region IValueConverter Members
        public object Convert(object value, System.Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            // Color.FromArgb takes alpha first, so this brush is partly transparent and the one
            // built further down is fully opaque.
            System.Windows.Media.SolidColorBrush goldenBgBrush = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromArgb(120, 255, 128, 255));
            System.Windows.Media.SolidColorBrush orangeBgBrush = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Orange);
            System.Windows.Media.SolidColorBrush whiteBrush = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.White);
            System.Windows.Media.SolidColorBrush blackBrush = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Black);
            System.Windows.Media.SolidColorBrush coBgBrush = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Yellow);
            System.Windows.Media.SolidColorBrush poBgBrush = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 0, 255, 0));

            // Codes are compared exactly and case-sensitively after System.Convert.ToString, so a
            // null value matches none of them and falls through.
            if (System.Convert.ToString(value) == "EX" && parameter != null && parameter.ToString() == "BackGr")
                return goldenBgBrush;
            else if (System.Convert.ToString(value) == "AS" && parameter != null && parameter.ToString() == "BackGr")
                return orangeBgBrush;
            else if (System.Convert.ToString(value) == "CO" && parameter != null && parameter.ToString() == "BackGr")
                return coBgBrush;
            else if (System.Convert.ToString(value) == "PO" && parameter != null && parameter.ToString() == "BackGr")
                return poBgBrush;
            else if (parameter != null && parameter.ToString() == "ForGr")
            {
                if (DevExpress.Xpf.Core.ThemeManager.ApplicationThemeName.ToString() == "MetropolisDark")
                {
                    // Under MetropolisDark the four coloured codes keep black text while other
                    // values get white, e.g. value "CO" with "ForGr" gives black and "XY" gives
                    // white; other themes always get black.
                    if (System.Convert.ToString(value) == "EX" || System.Convert.ToString(value) == "AS" || System.Convert.ToString(value) == "CO" || System.Convert.ToString(value) == "PO")
                        return blackBrush;
                    else
                        return whiteBrush;
                }
                else
                    return blackBrush;
            }
            return value;

        }

        public object ConvertBack(object value, System.Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            // Any attempt to convert back, such as through a TwoWay binding, throws.
            throw new System.NotImplementedException();
        }
        #endregion
    }
}
