/*
 * Picks a brush colour for a trial balance row from a "debit~credit" string through a WPF value
 * converter, and defines simple string holders for list and multi-select combo items. The
 * converter is one-way and keeps no state between calls.
 */
using System;
using System.Collections.Generic;
using System.Windows.Data;
using System.Windows.Markup;
using System.Windows.Media;
using AppControls;

namespace FenraTo.MainReports
{
    /// <summary>
    /// Interaction logic for TrialBalance.xaml
    /// </summary>
    public partial class TrialBalance : BaseControl, IBaseControl
    {
    }


    /// <summary>
    /// To set the colour of a trial balance row from its debit and credit amounts
    /// </summary>
    public class TrialBalanceDebitConverter : MarkupExtension, IValueConverter
    {
        /// <summary>
        /// Returning itself lets XAML use the converter inline as a markup extension, with no
        /// separate resource declaration.
        /// </summary>
        public override object ProvideValue(IServiceProvider serviceProvider)
        {
            return this;
        }

        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            // The value must contain at least one "~", or values[1] is out of range; each part is
            // parsed with the current culture.
            string[] values = value.ToString().Split(new string[] { "~" }, StringSplitOptions.None);
            double debit = System.Convert.ToDouble(values[0]);
            double credit = System.Convert.ToDouble(values[1]);

            // Debit wins when both are set: "100~50" gives red, "0~250" gives blue, and "0~0"
            // gives a colour that contrasts with the MetropolisDark theme or the default one.
            if (debit == 0 && credit == 0)
            {
                if (DevExpress.Xpf.Core.ThemeManager.ApplicationThemeName == "MetropolisDark")
                    return new SolidColorBrush(Colors.White);
                else
                    return new SolidColorBrush(Colors.Black);
            }
            else if (debit != 0)
                return new SolidColorBrush(Colors.Red);
            else
                return new SolidColorBrush(Colors.Blue);
        }

        /// <summary>
        /// Only source-to-target bindings are supported.
        /// </summary>
        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotSupportedException();
        }
    }

    /// <summary>
    /// A named, non-generic list type of tblComboVal items.
    /// </summary>
    public class MyList : List<tblComboVal>
    {
    }

    public class tblComboVal
    {
        private string mcStr1;

        public string NPREFERENCE
        {
            get { return mcStr1; }
            set
            {
                mcStr1 = value;
            }
        }
    }

    /// <summary>
    /// Holds two independent strings, Name and Str1, with no validation or change notification.
    /// </summary>
    public class MultiSelectComboBoxItem
    {
        #region Class Properties
        string _rawvalue;
        public string Name
        {
            get
            {
                return this._rawvalue;
            }
            set
            {
                this._rawvalue = value;
            }
        }

        string _sRawValue;
        public string Str1
        {
            get
            {
                return this._sRawValue;
            }
            set
            {
                this._sRawValue = value;
            }
        }
        #endregion

    }
}
