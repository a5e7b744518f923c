// Stand-in: compile-time stand-in for the DevExpress WPF library. A column width holds a number;
// the code writes it as a number, as "new GridColumnWidth(n)" and as a XAML string.
using System.ComponentModel;

namespace DevExpress.Xpf.Grid
{
    [TypeConverter(typeof(GridColumnWidthConverter))]
    public struct GridColumnWidth
    {
        public GridColumnWidth(double value) { Value = value; }
        public double Value { get; }
        public static implicit operator GridColumnWidth(double value) { return new GridColumnWidth(value); }
    }

    public class GridColumnWidthConverter : TypeConverter
    {
    }
}
