/*
 * Holds a tile's label and progress values and raises PropertyChanged when a setter changes one of
 * them, so WPF bindings refresh. ValueToWidthConverter reads a whole tile, computes its rounded
 * percentage, writes that back into Percentage, and returns a bar width scaled to at most 270 when
 * progress does not exceed the maximum. Percentage is only filled in when the converter runs.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Resources;
using System.ComponentModel;
namespace FenraTo
{
    public class MyTileClass : INotifyPropertyChanged
    {
        #region Events
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        #endregion

        #region Data_Members
        private double _Percentage;
        private double _ProgressMaxValue;
        private double _ProgressValue;
        private string _DisplayValue;
        private string _Label;

        #endregion

        #region public properties
        public string DisplayValue
        {
            get
            {
                // The text comes from _ProgressValue, not from the stored _DisplayValue, so
                // assigning DisplayValue changes only the stored field and the notification, not
                // what the getter returns.
                return _ProgressValue.ToString();
            }
            set
            {
                if (_DisplayValue == value) return;
                _DisplayValue = value;
                if (PropertyChanged != null)
                    PropertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs("DisplayValue"));
            }
        }

        public string Label
        {
            get
            {
                return _Label;
            }
            set
            {
                if (_Label == value) return;
                _Label = value;
                if (PropertyChanged != null)
                    PropertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs("Label"));
            }
        }

        public double ProgressValue
        {
            get
            {
                return _ProgressValue;
            }
            set
            {
                // Setting the same value again returns early, so no notification is raised and
                // DisplayValue is left untouched.
                if (_ProgressValue == value) return;
                _ProgressValue = value;
                // DisplayValue is set before the ProgressValue notification, so listeners see the
                // DisplayValue change first.
                DisplayValue = Convert.ToString(value);
                if (PropertyChanged != null)
                    PropertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs("ProgressValue"));
            }
        }

        public double ProgressMaxValue
        {
            get { return _ProgressMaxValue; }
            set
            {
                if (_ProgressMaxValue == value) return;
                _ProgressMaxValue = value;
                if (PropertyChanged != null)
                    PropertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs("ProgressMaxValue"));
            }
        }

        public double Percentage
        {
            get { return _Percentage; }
            set
            {
                if (_Percentage == value) return;
                _Percentage = value;
                if (PropertyChanged != null)
                    PropertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs("Percentage"));
            }
        }
        #endregion
    }

    public class ValueToWidthConverter : IValueConverter
    {
        #region IValueConverter Members

        public object Convert(object value,
                                Type targetType,
                                object parameter,
                                System.Globalization.CultureInfo culture)
        {
            // Width returned for 100 percent; 0 percent maps to 0.
            double NewMax = 270;
            if (value != null)
            {
                MyTileClass objMyTileClass = value as MyTileClass;
                // A zero maximum would make the division below infinite or NaN, so the percentage
                // is forced to 0 and the width is 0.
                if (objMyTileClass.ProgressMaxValue == 0)
                {
                    objMyTileClass.Percentage = 0;
                    return 0.0;
                }
                else
                {
                    // Example: ProgressValue 45 and ProgressMaxValue 60 give 4500 / 60 = 75, so
                    // Percentage becomes 75. Math.Round uses banker's rounding, so 12.5 becomes
                    // 12.
                    objMyTileClass.Percentage = Math.Round((objMyTileClass.ProgressValue * 100) / objMyTileClass.ProgressMaxValue);

                    // Continuing the example, 75 * 270 / 100 gives a width of 202.5.
                    return (objMyTileClass.Percentage * NewMax) / 100;

                }


            }
            return 0.0;
        }

        public object ConvertBack(object value,
                                    Type targetType,
                                    object parameter,
                                    System.Globalization.CultureInfo culture)
        {
            // Returning null means the width can't be converted back into the tile.
            return null;
        }

        #endregion
    }
}
