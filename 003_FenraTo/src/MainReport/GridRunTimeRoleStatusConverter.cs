/*
 * A WPF binding converter that picks grid cell colours from a role status string. With parameter
 * "BackGr", the exact text "* NET - DELIVERY *" gets a yellow background. With "ForGr", the text
 * colour depends on the DevExpress application theme. Every other combination hands the bound
 * value back unchanged.
 */
namespace FenraTo.MainReport
{
    public class GridRunTimeRoleStatusConverter : System.Windows.Markup.MarkupExtension, System.Windows.Data.IValueConverter
    {
        public override object ProvideValue(System.IServiceProvider serviceProvider)
        {
            // Returning the instance lets XAML use the converter directly as a markup extension,
            // with no separate resource declaration.
            return this;
        }
        #region IValueConverter Members
        public object Convert(object value, System.Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {

            System.Windows.Media.SolidColorBrush whiteGrbrush = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.White);
            System.Windows.Media.SolidColorBrush blackGrbrush = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Black);
            // The match is exact and case-sensitive after System.Convert.ToString, so a null value
            // never matches and falls through to the later checks.
            if (System.Convert.ToString(value) == "* NET - DELIVERY *" && parameter != null && parameter.ToString() == "BackGr")
                return new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Yellow);
            else if (parameter != null && parameter.ToString() == "ForGr")
            {
                // Under MetropolisDark the delivery status gets black text and every other value
                // white, e.g. "* NET - DELIVERY *" gives black and "OTHER" gives white; any other
                // theme gives black for all values.
                if (DevExpress.Xpf.Core.ThemeManager.ApplicationThemeName.ToString() == "MetropolisDark")
                {
                    if (System.Convert.ToString(value) == "* NET - DELIVERY *")
                        return blackGrbrush;
                    else
                        return whiteGrbrush;
                }
                else
                    return blackGrbrush;
            }
            // Reached when parameter is null or neither tag, or when it is "BackGr" with a
            // different value.
            return value;

        }

        public object ConvertBack(object value, System.Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new System.NotImplementedException();
        }
        #endregion
    }
}
