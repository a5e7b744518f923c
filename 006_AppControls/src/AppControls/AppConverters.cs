/*
 * Holds WPF value converters that turn bound source values into text, numbers, booleans, brushes,
 * cell styles, images and templates for controls, DevExpress grid cells and ribbon items, plus a
 * markup extension that reads a public static field by reflection. Some converters read shared
 * entries from Application.Current.Resources by key ("ExcelSettings", "ScrollFootball",
 * "activeWindowCaptionColor"), so those entries must be loaded before the bindings evaluate. Many
 * Convert methods catch any failure and throw a plain Exception whose message appends the caught
 * exception's full text rather than passing it as InnerException. Most ConvertBack methods throw
 * NotImplementedException, so those converters only suit one-way bindings.
 */
using System;
using System.Data;
using System.Windows;
using System.Windows.Data;
using System.Windows.Markup;
using System.Windows.Media;
using System.Windows.Media.Imaging;
using AppControls;
using DevExpress.XtraEditors.DXErrorProvider;
using System.Windows.Controls;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Charts;
using System.IO;
using DevExpress.Xpf.Grid;
using System.Windows.Media.Animation;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid.Native;
using System.Reflection;
using System.Globalization;
using AppControls;

namespace AppControls
{

    /// <summary>
    /// Converts a Boolean into a Visibility Enumerable Data Structures.
    /// </summary>
    public class BoolToVisibilityConverter : BoolToValueConverter<Visibility>
    {
    }
    /// <summary>
    /// Returns the parameter text when the value is numerically zero, otherwise the value's own
    /// text with every "$--" sequence removed.
    /// </summary>
    public class MyZeroConvertor : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            try
            {
                // The sign flip does not change the zero test, since zero times -1 is still zero;
                // a value that cannot become a decimal, such as non-numeric text, throws and is
                // rewrapped below.
                decimal dec = System.Convert.ToDecimal(value)*-1;
                if (dec == 0)
                {
                    // A null parameter gives an empty string here, so a zero cell shows blank
                    // unless the binding supplies replacement text.
                    return System.Convert.ToString(parameter);
                }
                else
                {
                    // The removal works on the original value's text, not on the negated decimal,
                    // so formatting from the source is kept.
                    return System.Convert.ToString(value).Replace("$--", "");
                }
            }
            catch (Exception ex)
            {
                throw new Exception("Error in applying Mydate convertor to gridcontrol="+ex);
            }
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
    /// <summary>
    /// Converts the value to the type named by the parameter: "str" gives a string, "int" a 16-bit
    /// short and "long" a 64-bit integer.
    /// </summary>
    public class MyTypeConverter : IValueConverter
    {

        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            object objType = null;
            try
            {
                 string typevalue =System.Convert.ToString(parameter);
                // A missing parameter or any other name throws NotImplementedException, which the
                // catch below rewraps like every other failure.
                if (string.IsNullOrEmpty(typevalue))
                {
                    throw new NotImplementedException();
                }
                else
                {
                    switch (typevalue)
                    {
                        case "str":
                            objType = System.Convert.ToString(value);
                            break;
                        case "int":
                            // ToInt16 limits "int" to the range -32768 to 32767; a value of 40000,
                            // for example, throws OverflowException and is rewrapped.
                            objType = System.Convert.ToInt16(value);
                            break;
                        case "long":
                            objType = System.Convert.ToInt64(value);
                            break;
                        default:
                            throw new NotImplementedException();

                    }
                }
                
            }
            catch (Exception ex)
            {
                throw new Exception("Error in applying Type Conversion" + ex);
            }
            return objType;
        }

        /// <summary>
        /// Hands the target value back unchanged, so a two-way binding writes whatever type the
        /// control produced.
        /// </summary>
        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            return value;
        }
    }
    /// <summary>
    /// Formats a DateTime as two-digit day, two-digit month and four-digit year joined by hyphens,
    /// using the binding's culture.
    /// </summary>
    public class MyDateConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            try
            {
                // The unboxing cast only accepts a boxed DateTime; null or any other type throws
                // and reaches the catch.
                DateTime dt = (DateTime)value;
                return dt.ToString("dd-MM-yyyy",culture);

            }
            catch (Exception ex)
            {
                throw new Exception("Error in applying Mydate convertor to gridcontrol="+ex);
            }
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
    /// <summary>
    /// Lets several radio buttons or check boxes share one source property: each control is checked
    /// only when the source's text equals its own parameter text.
    /// </summary>
    public class RadioBtnValueConvertor : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            try
            {
                if (value == null) return false;
                // The comparison is on text, so an integer 2 matches a parameter of "2"; a null
                // parameter throws and is rewrapped.
                if (value.ToString() == parameter.ToString()) return true;
                return false;
            }
            catch (Exception ex)
            {
                throw new Exception("Error in applying Convertvalue to Radio Button or CheckBox="+ex);
            }
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            try
            {
                // Only the control that becomes checked writes its parameter back; the parameter
                // must be a string or the cast throws.
                if ((bool)value) return (string)parameter;
                // Returning UnsetValue when a button is cleared stops the binding from writing, so
                // the button that just lost its check does not overwrite the value set by the
                // newly checked one.
                return DependencyProperty.UnsetValue;
            }
            catch (Exception ex)
            {
                throw new Exception("Error in applying Convertvalue to Radio Button or CheckBox=" + ex);
            }
        }
    }
    /// <summary>
    /// Maps textual flags to a checkbox state and back, with the parameter choosing whether the
    /// source holds "y"/"n" or "true"/"false".
    /// </summary>
    public class CheckboxValueConvertor : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            try
            {

                // Convert.ToString turns null into an empty string, so a null source ends in the
                // final false branch rather than throwing.
                string val = System.Convert.ToString(value).ToLower();
                // The matching ignores case: "False" or "N" read as false, and "True" or "Y" read
                // as true.
                if (val == "false" || val == "n") return false;
                // The literal text "bool" also counts as checked; any text not listed, such as
                // "1", reads as unchecked.
                if (val == "true" || val == "y" || val == "bool") return true;
                return false;
            }
            catch (Exception ex)
            {
                throw new Exception("Error in applying Convertvalue to Checkbox" + ex);
            }
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            try
            {
                // A null check state, as from a three-state checkbox, is written back the same as
                // unchecked.
                if (value == null) value = false;
                // "string" and "bool" are matched with exact case, while "bit" is matched in any
                // case, so "BIT" works but "String" falls to the ArgumentException.
                if (System.Convert.ToString(parameter) == "string")
                {
                    if ((bool)value) return "y";
                    else return "n";
                }
                else if (System.Convert.ToString(parameter).ToLower() == "bit" || System.Convert.ToString(parameter) == "bool")
                {
                    // Both "bit" and "bool" write the text "true" or "false", not a Boolean, so
                    // the source property must accept a string.
                    if ((bool)value) return "true";
                    return "false";
                }
                else
                {
                    throw new ArgumentException("Wrong Paramater");
                }
            }
            catch (Exception ex)
            {
                throw new Exception("Error in applying Convertvalue to Checkbox" + ex);
            }
        }
    }
    /// <summary>
    /// Ignores the value and parameter and always returns "y".
    /// </summary>
    public class RecordSatusConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            try
            {
                return "y";
            }
            catch (Exception ex)
            {
                throw new Exception("Error in applying RecordStatus Convertvalue" + ex);
            }
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
    /// <summary>
    /// Ignores the value and parameter and always returns "y", whatever the combo box holds.
    /// </summary>
    public class ComboBoxValueConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            try
            {
                return "y";
            }
            catch (Exception ex)
            {
                throw new Exception("Error in applying ComboBoxvalue Convertvalue" + ex);
            }
        }
        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
    /// <summary>
    /// Decides a permission checkbox from an access text: the "Read" box is checked for "All" or
    /// "true", the "Write" box for "Write" or "true".
    /// </summary>
    public class CreateUserCheckboxValueConvertor : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            bool resu = false;
            try
            {
                // The cast requires the value to be a string or null; a null value leaves both
                // boxes unchecked, and any other type throws and is rewrapped.
                string valu = (string)value;
                if (parameter.ToString() == "Read")
                {
                    if (valu == "All" || valu == "true") resu = true;
                }
                // The two tests are separate ifs, so a parameter other than "Read" or "Write"
                // leaves the result false.
                if (parameter.ToString() == "Write")
                {
                    if (valu == "Write" || valu == "true") resu = true;
                }


            }
            catch (Exception ex)
            {
                throw new Exception("Error in applying Convertvalue to Checkbox" + ex);
            }
            return resu;
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
    /// <summary>
    /// Builds a fresh Style for a grid CellContentPresenter whose foreground reflects the sign of a
    /// balance: black when empty, red when positive, blue otherwise.
    /// </summary>
    public class LedgerBalanceToClrConverter : IValueConverter
    {
        #region IValueConverter Members

        public object Convert(object value, Type targetType,
                                    object parameter, System.Globalization.CultureInfo culture)
        {
            Style style;
            Setter setter;
            // A null or empty-text value gets black.
            if(value == null || string.IsNullOrEmpty(value.ToString()))
            {
                style = new Style();
                style.TargetType = typeof(CellContentPresenter);
                setter = new Setter(Control.ForegroundProperty,
                                                   new SolidColorBrush(Colors.Black));
                style.Setters.Add(setter);
                return style;
            
            }
            
            else if ((double)value >0)
            {
                style = new Style();
                style.TargetType = typeof(CellContentPresenter);
                setter = new Setter(Control.ForegroundProperty,
                                                   new SolidColorBrush(Colors.Red));
                style.Setters.Add(setter);
                return style;
            }
            else if ((double)value <0)
            {
                style = new Style();
                style.TargetType = typeof(CellContentPresenter);
                setter = new Setter(Control.ForegroundProperty,
                                                   new SolidColorBrush(Colors.Blue));
                style.Setters.Add(setter);
                return style;
            }
            else
            {
                style = new Style();
                style.TargetType = typeof(CellContentPresenter);
                setter = new Setter(Control.ForegroundProperty,
                                                   new SolidColorBrush(Colors.Blue));
                style.Setters.Add(setter);
                return style;
            }
        }

        public object ConvertBack(object value, Type targetType,
                                    object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
        #endregion
    }
    /// <summary>
    /// Picks an icon size in pixels from a ribbon item style: only Large gives 32, every other
    /// style and any unknown value gives 16.
    /// </summary>
    public class MenuImgConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            switch ((RibbonItemStyles)value)
            {
                case RibbonItemStyles.Default:
                    return 16;
                case RibbonItemStyles.Large:
                    return 32;
                case RibbonItemStyles.SmallWithText:
                    return 16;
                case RibbonItemStyles.SmallWithoutText:
                    return 16;
                case RibbonItemStyles.All:
                    return 16;
                default:
                    return 16;
            }
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
    /// <summary>
    /// Chooses a row background from the shared ExcelSettings resource, the even-row colour for
    /// true and the odd-row colour for false.
    /// </summary>
    public class BoolToBrushConverter : IValueConverter
    {
        private SolidColorBrush _TrueBrush = null;
        private SolidColorBrush _FalseBrush = null;

        public BoolToBrushConverter() { }

        public SolidColorBrush TrueBrush
        {
            get { return _TrueBrush; }
            set { _TrueBrush = value; }
        }

        public SolidColorBrush FalseBrush
        {
            get { return _FalseBrush; }
            set { _FalseBrush = value; }
        }


        /// <summary>
        /// Converts a Boolean value to the even or odd row brush of the Excel settings
        /// </summary>
        /// <param name="value">The Boolean value to convert</param>
        /// <returns>The converted value</returns>
        public object Convert(object value, Type targetType, object parameter,    System.Globalization.CultureInfo culture)
        {
            // The as-cast gives null if the "ExcelSettings" resource is missing or of another
            // type, and the next line then throws on reading its colours.
            ExcelSettings ES = Application.Current.Resources["ExcelSettings"] as ExcelSettings;
            return (bool) value ? MyMethods.HexaCodeToSolidColor(ES.RowEvenB) : MyMethods.HexaCodeToSolidColor(ES.RowOddB);
        }
        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
    /// <summary>
    /// Colours negative numbers red and all others, including zero, black; it returns a Color
    /// rather than a Brush, so the target property must take a Color.
    /// </summary>
    public class GridForeColorValueConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            return (double)value < 0 ? Colors.Red : Colors.Black;
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            return null;
        }

    }
    /// <summary>
    /// Ignores the value and returns the application's "ScrollFootball" control template, or null
    /// if that resource is missing or not a ControlTemplate.
    /// </summary>
    public class FootballScrollConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            return Application.Current.Resources["ScrollFootball"] as ControlTemplate;
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
    /// <summary>
    /// Markup extension that resolves a type from NameSpace and ClassName and returns the value of
    /// its public static field named by VariableName.
    /// </summary>
    public class StaticExtension : MarkupExtension
    {
        private Type _Type;
        private FieldInfo _FieldInfo;
        private string _NameSpace;
        public string NameSpace
        {
            get { return _NameSpace; }
            set { _NameSpace = value; }
        }
        private string _ClassName;
        public string ClassName
        {
            get { return _ClassName; }
            set { _ClassName = value; }
        }
        string _VariableName;
        public string VariableName
        {
            get { return _VariableName; }
            // The lookup runs inside this setter, so NameSpace and ClassName must be assigned
            // before VariableName; in XAML that means listing them first among the attributes.
            set { _VariableName = value; FindType(); }
        }

        private void FindType()
        {
            if (string.IsNullOrWhiteSpace(NameSpace))
            {
                // An empty or whitespace namespace defaults to this class's own namespace, so
                // ClassName "Foo" with VariableName "Bar" looks up the field Bar on
                // AppControls.Foo.
                NameSpace = this.GetType().Namespace;
            }
            // The lookup ignores case and returns null instead of throwing; with no assembly name
            // in the text, Type.GetType only searches the calling assembly and the core library.
            _Type = Type.GetType(NameSpace + "." + ClassName, false, true);
            if (null != _Type)
                _FieldInfo = _Type.GetField(VariableName,
                   System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.Static);
        }

        public override object ProvideValue(IServiceProvider serviceProvider)
        {
            // A type or field that was never found makes the extension supply null rather than
            // throw.
            if (null != _FieldInfo)
                return _FieldInfo.GetValue(null);
            return null;
        }
    }
    /// <summary>
    /// Turns stored image bytes into a BitmapImage for display, and a BitmapImage back into a byte
    /// array.
    /// </summary>
    public class ByteToImageConverter : IValueConverter
    {
        #region IValueConverter Members
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            BitmapImage image = new BitmapImage();
            try
            {
                if (value != null)
                {
                    // A value that is not a byte array becomes null here, and the MemoryStream
                    // constructor then throws, which is rewrapped below.
                    byte[] imagebytes = value as byte[];
                    System.IO.MemoryStream ms = new System.IO.MemoryStream(imagebytes);
                    // StreamSource can only be set between BeginInit and EndInit; EndInit decodes
                    // the stream, so corrupt bytes fail at that point.
                    image.BeginInit();
                    image.StreamSource = ms;
                    image.EndInit();
                }
                else image.UriSource = null;
                return image;
            }

            catch (Exception ex)
            {
                throw new Exception("Error in applying Mydate convertor to gridcontrol=" + ex);
            }

        }
        #endregion
        #region IValueConverter Members

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            try
            {
                // The cast accepts only a BitmapImage or null; null gives back a null byte array.
                BitmapImage bitmapImg = (BitmapImage)value;

                if (bitmapImg != null)
                {
                    WriteableBitmap wb = new WriteableBitmap(bitmapImg);
                    return ToByteArray(wb);
                }
                else return null;
            }
            catch (Exception ex)
            {
                throw new Exception("Error in applying Mydate convertor to gridcontrol=" + ex);
            }
        }
        #endregion

        /// <summary>
        /// Copies an int buffer into a byte array at four bytes per int, so the ten-element buffer
        /// yields 40 bytes.
        /// </summary>
        public static byte[] ToByteArray(WriteableBitmap bmp)
        {
            int[] buffer = new int[10];
            int n = buffer.Length * 4;
            byte[] bytes = new byte[n];
            Buffer.BlockCopy(buffer, 0, bytes, 0, n);
            return bytes;     
        }
        public static byte[] ImageToByteArray(BitmapSource bitmapSource)
        {
            return null;
        }
    }
    /// <summary>
    /// Reports true only for the Information error type and false for Critical, Default, None,
    /// Warning and any other value.
    /// </summary>
    public class ValidationErrorTypeToRequiredConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            switch ((ErrorType)value)
            {
                case ErrorType.Critical:
                case ErrorType.Default:
                case ErrorType.None:
                case ErrorType.Warning:
                    return false;
                case ErrorType.Information:
                    return true;
                default:
                    return false;
            }
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
    /// <summary>
    /// Paints a message window caption with the "activeWindowCaptionColor" gradient while the
    /// window is focused and with a transparent brush otherwise.
    /// </summary>
    public class MyMessageWindowFocusConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            // Convert.ToBoolean reads null as false and also accepts the strings "True" or
            // "False", so a null focus flag shows the transparent brush.
            bool val = System.Convert.ToBoolean(value);
            // If the resource is missing or is not a LinearGradientBrush, the as-cast returns null
            // and the caption gets no brush.
            if (val) return Application.Current.Resources["activeWindowCaptionColor"] as LinearGradientBrush;
            return new SolidColorBrush(Colors.Transparent);
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
    /// <summary>
    /// Fixes the generic Boolean converter's result type to string; every member comes from the
    /// base class.
    /// </summary>
    public class BoolToStringConverter : BoolToValueConverter<string>
    {
    
    }
    /// <summary>
    /// Fixes the generic Boolean converter's result type to int; every member comes from the base
    /// class.
    /// </summary>
    public class BoolToIntConverter : BoolToValueConverter<int>
    {

    }
    /// <summary>
    /// Fixes the generic Boolean converter's result type to SolidColorBrush; every member comes
    /// from the base class.
    /// </summary>
    public class SelectedToBrushColor : BoolToValueConverter<SolidColorBrush>
    {
    }
}
