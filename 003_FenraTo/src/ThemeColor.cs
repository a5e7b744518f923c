/*
 * Static tab colours and brushes shared by the interface; the colours start at the default Color
 * value and the brushes stay null until assigned.
 */
using System.Windows.Media;

namespace FenraTo
{
    public class ThemeColor
    {
        public static Color TabFillUnSelected;
        public static Color TabFillUnSelected1;
        public static Color TabFillSelected;
        public static Color TabSelectedFg;
        public static SolidColorBrush TabBackGroundFill;
        public static SolidColorBrush TabForeGroundFill;
    }
}
