/*
 * Holds the state of a query filter control: a bindable IsCheckedQueryFilter flag, a family or
 * sub-filter code, an entire-branch flag, and start and end codes read from two text boxes. Check
 * box handlers keep the plain properties in step with the UI. Checking the entire-branch box
 * disables the branch lookup and sets the flag, unchecking reverses both, and the two family
 * handlers set the code to "0" or "001". The Loaded handler derives the branch flag again from the
 * lookup's enabled state. CheckedValueConverter negates a bool in both directions and can be used
 * inline as a markup extension.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Markup;

namespace AppControls
{
    /// <summary>
    /// Interaction logic for QueryFilter.xaml
    /// </summary>
    public partial class QueryFilter : UserControl
    {
        public QueryFilter()
        {
            InitializeComponent();
            // "001" is the same value chkSubFltr_Checked sets, so before any family handler runs
            // the code already reads as the sub-filter choice.
            this.IsCheckedFamilySub = "001";
        }
        #region --Properties--
        /// <summary>
        /// Only this property is a dependency property, with default false, so it alone can be the
        /// target of a binding in markup.
        /// </summary>
        public static readonly DependencyProperty IsCheckedQueryFilterProperty = DependencyProperty.Register(
            "IsCheckedQueryFilter", typeof(bool), typeof(QueryFilter), new PropertyMetadata(false));

        public Boolean IsCheckedQueryFilter
        {
            get { return (Boolean)GetValue(IsCheckedQueryFilterProperty); }
            set { SetValue(IsCheckedQueryFilterProperty, value);}
        }

        /// <summary>
        /// Despite its name this is a string code, not a bool. The handlers here set only "0" or
        /// "001", and no Unchecked handler resets it, so it keeps its value until the other box is
        /// checked.
        /// </summary>
        public string IsCheckedFamilySub { get; set; }

        public bool IsCheckedEntireBranch { get; set; }

        public string TextStartCode
        {
            get { return this.txtStrtCd.Text; }
            set { this.txtStrtCd.Text = value; }
        }

        public string TextEndCode
        {
            get { return this.txtEndCd.Text; }
            set { this.txtEndCd.Text = value; }
        }

        #endregion
        #region --Private Events--

        /// <summary>
        /// This handler and the Unchecked one below keep the lookup's IsEnabled as the inverse of
        /// IsCheckedEntireBranch.
        /// </summary>
        private void chkEntBrn_Checked(object sender, RoutedEventArgs e)
        {
            this.lkedBranch.IsEnabled = false;
            this.IsCheckedEntireBranch = true;
        }

        private void chkEntBrn_Unchecked(object sender, RoutedEventArgs e)
        {
            this.lkedBranch.IsEnabled = true;
            this.IsCheckedEntireBranch = false;
        }

        private void chkEntFmly_Checked(object sender, RoutedEventArgs e)
        {
            this.IsCheckedFamilySub = "0";
        }

        private void chkSubFltr_Checked(object sender, RoutedEventArgs e)
        {
            this.IsCheckedFamilySub = "001";
        }

        private void QueryFilterCriteria_Loaded(object sender, RoutedEventArgs e)
        {
            // The flag follows the current state of the check box, which the lookup mirrors.
            IsCheckedEntireBranch = !this.lkedBranch.IsEnabled;
        }
        #endregion
    }

    #region valueconvertar
    /// <summary>
    /// Both directions cast value to bool, so the bound value must be a bool.
    /// </summary>
    public class CheckedValueConverter : MarkupExtension, IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            return !(bool)value;
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            return !(bool)value;
        }

        /// <summary>
        /// Returning this lets markup use the converter inline as a markup extension, without
        /// declaring it as a resource first.
        /// </summary>
        public override object ProvideValue(IServiceProvider serviceProvider)
        {
            return this;
        }
    }
    #endregion
}
