/*
 * Shows an element only for rows whose SelectionState is None and collapses it for every other
 * state.
 */
using DevExpress.Xpf.Grid;
using System;
using System.Globalization;
using System.Windows;
using System.Windows.Data;

namespace AppControls
{
    public class SelectionStateToVisibilityConverter : IValueConverter
    {
        public SelectionStateToVisibilityConverter() { }
        public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            // The unboxing cast throws if the bound value is null or not a SelectionState.
            return (SelectionState)value == SelectionState.None ? Visibility.Visible : Visibility.Collapsed;
        }
        public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
}
