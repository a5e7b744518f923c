/*
 * Maps a column's editing permission to a Visibility: shown when editing is False or Default,
 * collapsed when it is True.
 */
using DevExpress.Utils;
using DevExpress.Xpf.Grid;

using System;
using System.Globalization;
using System.Windows;
using System.Windows.Data;

namespace AppControls
{
    public class MyGridColumnAllowEditingConverter : IValueConverter
    {
        public MyGridColumnAllowEditingConverter() { }

        public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            GridColumnData gridColumn = value as GridColumnData;
            // The value may be a GridColumnData, whose column's AllowEditing is read, or a boxed
            // DefaultBoolean; anything else makes the unboxing cast throw.
            DefaultBoolean isAllowedEdit = (null == gridColumn ? (DefaultBoolean)value : gridColumn.Column.AllowEditing);
            switch (isAllowedEdit) {
                case DefaultBoolean.True: return Visibility.Collapsed;
                case DefaultBoolean.False: return Visibility.Visible;
                case DefaultBoolean.Default: return Visibility.Visible;
                // An undefined enum value collapses.
                default:
                    return Visibility.Collapsed;
            }
        }

        public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
}
