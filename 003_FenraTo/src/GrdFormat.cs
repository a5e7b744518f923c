/*
 * Holds two sets of twelve bindable values and supplies a converter that picks brushes for grid
 * cells. GrdHeader derives from SettingsBase and exposes twelve numeric and twelve string
 * properties. Every setter stores the new value and then calls NotifyPropertyChanged with that
 * property's name, so listeners hear of each assignment. MarkInactiveClientConverter is a one-way
 * IValueConverter: the binding's converter parameter selects a background or foreground rule, and
 * the bound value's string form, compared with "0", decides which brush comes back.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Media;
using AppControls;
using DevExpress.Data.Filtering;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Docking.Base;
using DevExpress.Xpf.Grid;
using AppControls.Helpers;
using Xceed.Wpf.Toolkit;

namespace FenraTo
{
    /// <summary>
    /// The tnTotaldays properties come in two widths: the first three are short and the rest int,
    /// so values given to tnTotaldays1 to 3 must fit in -32768 to 32767. The tcTotaldays properties
    /// are strings. They start as null and are never set inside this class.
    /// </summary>
    public class GrdHeader : SettingsBase
    {
        /// <summary>
        /// Backing field, read and written only through the property below so that every write goes
        /// through the notifying setter.
        /// </summary>
        private short _tnTotaldays1;

        public short tnTotaldays1
        {
            get => _tnTotaldays1;
            set
            {
                // No equality check comes first, so assigning the value it already holds still
                // raises a notification.
                _tnTotaldays1 = value;
                // The name string must match the property name exactly, because it is passed to
                // NotifyPropertyChanged as the property that changed. The same pattern repeats for
                // every property in this class.
                NotifyPropertyChanged("tnTotaldays1");
            }
        }

        private short _tnTotaldays2;

        public short tnTotaldays2
        {
            get => _tnTotaldays2;
            set
            {
                _tnTotaldays2 = value;
                NotifyPropertyChanged("tnTotaldays2");
            }
        }

        private short _tnTotaldays3;

        public short tnTotaldays3
        {
            get => _tnTotaldays3;
            set
            {
                _tnTotaldays3 = value;
                NotifyPropertyChanged("tnTotaldays3");
            }
        }

        /// <summary>
        /// From here on the numeric properties are int rather than short.
        /// </summary>
        private int _tnTotaldays4;

        public int tnTotaldays4
        {
            get => _tnTotaldays4;
            set
            {
                _tnTotaldays4 = value;
                NotifyPropertyChanged("tnTotaldays4");
            }
        }

        private int _tnTotaldays5;

        public int tnTotaldays5
        {
            get => _tnTotaldays5;
            set
            {
                _tnTotaldays5 = value;
                NotifyPropertyChanged("tnTotaldays5");
            }
        }

        private int _tnTotaldays6;

        public int tnTotaldays6
        {
            get => _tnTotaldays6;
            set
            {
                _tnTotaldays6 = value;
                NotifyPropertyChanged("tnTotaldays6");
            }
        }

        private int _tnTotaldays7;

        public int tnTotaldays7
        {
            get => _tnTotaldays7;
            set
            {
                _tnTotaldays7 = value;
                NotifyPropertyChanged("tnTotaldays7");
            }
        }

        private int _tnTotaldays8;

        public int tnTotaldays8
        {
            get => _tnTotaldays8;
            set
            {
                _tnTotaldays8 = value;
                NotifyPropertyChanged("tnTotaldays8");
            }
        }

        private int _tnTotaldays9;

        public int tnTotaldays9
        {
            get => _tnTotaldays9;
            set
            {
                _tnTotaldays9 = value;
                NotifyPropertyChanged("tnTotaldays9");
            }
        }

        private int _tnTotaldays10;

        public int tnTotaldays10
        {
            get => _tnTotaldays10;
            set
            {
                _tnTotaldays10 = value;
                NotifyPropertyChanged("tnTotaldays10");
            }
        }

        private int _tnTotaldays11;

        public int tnTotaldays11
        {
            get => _tnTotaldays11;
            set
            {
                _tnTotaldays11 = value;
                NotifyPropertyChanged("tnTotaldays11");
            }
        }

        private int _tnTotaldays12;

        public int tnTotaldays12
        {
            get => _tnTotaldays12;
            set
            {
                _tnTotaldays12 = value;
                NotifyPropertyChanged("tnTotaldays12");
            }
        }

        /// <summary>
        /// String counterparts of the numeric properties; like them, each setter notifies
        /// unconditionally.
        /// </summary>
        private string _tcTotaldays1;

        public string tcTotaldays1
        {
            get => _tcTotaldays1;
            set
            {
                _tcTotaldays1 = value;
                NotifyPropertyChanged("tcTotaldays1");
            }
        }

        private string _tcTotaldays2;

        public string tcTotaldays2
        {
            get => _tcTotaldays2;
            set
            {
                _tcTotaldays2 = value;
                NotifyPropertyChanged("tcTotaldays2");
            }
        }

        private string _tcTotaldays3;

        public string tcTotaldays3
        {
            get => _tcTotaldays3;
            set
            {
                _tcTotaldays3 = value;
                NotifyPropertyChanged("tcTotaldays3");
            }
        }

        private string _tcTotaldays4;

        public string tcTotaldays4
        {
            get => _tcTotaldays4;
            set
            {
                _tcTotaldays4 = value;
                NotifyPropertyChanged("tcTotaldays4");
            }
        }

        private string _tcTotaldays5;

        public string tcTotaldays5
        {
            get => _tcTotaldays5;
            set
            {
                _tcTotaldays5 = value;
                NotifyPropertyChanged("tcTotaldays5");
            }
        }

        private string _tcTotaldays6;

        public string tcTotaldays6
        {
            get => _tcTotaldays6;
            set
            {
                _tcTotaldays6 = value;
                NotifyPropertyChanged("tcTotaldays6");
            }
        }

        private string _tcTotaldays7;

        public string tcTotaldays7
        {
            get => _tcTotaldays7;
            set
            {
                _tcTotaldays7 = value;
                NotifyPropertyChanged("tcTotaldays7");
            }
        }

        private string _tcTotaldays8;

        public string tcTotaldays8
        {
            get => _tcTotaldays8;
            set
            {
                _tcTotaldays8 = value;
                NotifyPropertyChanged("tcTotaldays8");
            }
        }

        private string _tcTotaldays9;

        public string tcTotaldays9
        {
            get => _tcTotaldays9;
            set
            {
                _tcTotaldays9 = value;
                NotifyPropertyChanged("tcTotaldays9");
            }
        }

        private string _tcTotaldays10;

        public string tcTotaldays10
        {
            get => _tcTotaldays10;
            set
            {
                _tcTotaldays10 = value;
                NotifyPropertyChanged("tcTotaldays10");
            }
        }

        private string _tcTotaldays11;

        public string tcTotaldays11
        {
            get => _tcTotaldays11;
            set
            {
                _tcTotaldays11 = value;
                NotifyPropertyChanged("tcTotaldays11");
            }
        }

        private string _tcTotaldays12;

        public string tcTotaldays12
        {
            get => _tcTotaldays12;
            set
            {
                _tcTotaldays12 = value;
                NotifyPropertyChanged("tcTotaldays12");
            }
        }
    }

    /// <summary>
    /// Used from bindings with a ConverterParameter of "BackGr" or "ForGr"; any other parameter
    /// passes the value through unchanged.
    /// </summary>
    public class MarkInactiveClientConverter : IValueConverter
    {
        #region IValueConverter Members

        /// <summary>
        /// The result depends only on value, parameter and the current application theme name;
        /// targetType and culture are not read.
        /// </summary>
        public object Convert(object value, Type targetType, object parameter,
            System.Globalization.CultureInfo culture)
        {
            // Brushes are created fresh on every call. This one is fully opaque pure green, with
            // alpha, red, green and blue of FF, 00, FF, 00.
            var brush = new SolidColorBrush(Color.FromArgb(0xFF, 0x00, 0xFF, 0x00));
            var whitebrush = new SolidColorBrush(Colors.White);
            var blackbrush = new SolidColorBrush(Colors.Black);
            var blackopacitybrush = new SolidColorBrush(Colors.Transparent);
            // Dispatch depends on the exact, case-sensitive parameter text.
            switch (parameter.ToString())
            {
                case "BackGr":
                    // A value whose string form is "0" is returned as is rather than as a brush.
                    // Anything else, for example 5 giving "5", yields the green brush.
                    if (System.Convert.ToString(value) == "0" || parameter == null)
                        return value;

                    return brush;
                case "ForGr":

                    // Only the theme named "MetropolisDark" distinguishes values: there a "0"
                    // value gets a white foreground and any other value black.
                    if (parameter != null && ThemeManager.ApplicationThemeName == "MetropolisDark")
                    {
                        if (System.Convert.ToString(value) == "0") return whitebrush;
                        return blackbrush;
                    }

                    // Under every other theme the foreground is black whatever the value.
                    return blackbrush;



            }
            // Reached only for parameters matching neither case.
            return value;
        }

        /// <summary>
        /// Reverse conversion is not supported, so bindings using this converter must be one-way.
        /// </summary>
        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotSupportedException();
        }

        #endregion
    }
}
