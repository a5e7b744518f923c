/*
 * Wraps a DevExpress zone combo in a layout item, exposing its items, selection and index directly
 * and binding the item's label and the combo's width to two string dependency properties on the
 * control. A listener registered through SelectedIndexChangedHandler is notified on each selection
 * change. In single-selection mode the listener receives the selected item; once MultipleSelection
 * has switched the combo to checked-list style it receives the editor's Text instead.
 */
namespace AppControls
{
    using System.Windows;
    using System.Windows.Controls;
    using DevExpress.Xpf.LayoutControl;using DevExpress.Xpf.Editors;
    using System.Windows.Data;
    
    /// <summary>
    /// Interaction logic for ComboZonalMaster.xaml
    /// </summary>
    public partial class ComboZonalMaster : System.Windows.Controls.UserControl 
    {
        #region "Constructor"
        public ComboZonalMaster()
        {
            this.InitializeComponent();
            // TwoWay bindings with the control as source let LabelComboZone and WidthComboZone be
            // set from XAML or code and reach the layout item's label and the combo's width; WPF
            // converts the width string into a double.
            this.layoutItemZone.SetBinding(LayoutItem.LabelProperty, new Binding(PropertyLabel) { Source = this, Mode = BindingMode.TwoWay });
            this.cboZone.SetBinding(ComboBoxEdit.WidthProperty, new Binding(PropertyWidth) { Source = this, Mode = BindingMode.TwoWay });
        }
        #endregion
        #region "Properties"

        /// <summary>
        /// Backing delegate for SelectedIndexChangedHandler; with no listener attached, the
        /// selection handler returns without doing anything.
        /// </summary>
        private ZoneComboSelected SelectedIndexChanged;

        public const string PropertyLabel = "LabelComboZone";
        public const string PropertyWidth = "WidthComboZone";
        public static readonly DependencyProperty LabelComboZoneProperty = DependencyProperty.Register(PropertyLabel, typeof(string), typeof(ComboZonalMaster),
                                                                new PropertyMetadata(string.Empty));
        public static readonly DependencyProperty WidthComboZoneProperty = DependencyProperty.Register(PropertyWidth, typeof(string), typeof(ComboZonalMaster),
                                                                new PropertyMetadata(string.Empty));

        public int SelectedIndex
        {
            get { return this.cboZone.SelectedIndex; }
            set { this.cboZone.SelectedIndex = value; }
        }

        /// <summary>
        /// Reports true whenever StyleSettings is non-null. Setting true installs checked-list
        /// style settings, but setting false does nothing, so once enabled it stays enabled.
        /// </summary>
        public bool MultipleSelection
        {
            get { return (this.cboZone.StyleSettings == null) ? false : true; }
            set
            {
                if (value == true)
                {
                    this.cboZone.StyleSettings = new CheckedComboBoxStyleSettings();
                }
            }

        }
        public System.Collections.IEnumerable ItemsSource
        {
            get { return (System.Collections.IEnumerable)this.cboZone.ItemsSource; }
            set { this.cboZone.ItemsSource = value; }
        }
        public object SelectedItem
        {
            get { return this.cboZone.SelectedItem; }
            set { this.cboZone.SelectedItem = value; }
        }
        public event ZoneComboSelected SelectedIndexChangedHandler
        {
            add {  this.SelectedIndexChanged += value; }
            remove {  this.SelectedIndexChanged -= value; }
        }
        /// <summary>
        /// Label Combo
        /// </summary>
        public string LabelComboZone
        {
            get
            {
                return (string)this.GetValue(LabelComboZoneProperty);
            }
            set
            {
                this.SetValue(LabelComboZoneProperty, value);
            }
        }
        public string WidthComboZone
        {
            get
            {
                return (string)this.GetValue(WidthComboZoneProperty);
            }
            set
            {
                this.SetValue(WidthComboZoneProperty, value);
            }
        }
        /// <summary>
        /// delegate defining structure of the event to be declared
        /// </summary>
        /// <param name="SelectedRecordNo"></param>
        public delegate void ZoneComboSelected(object SelectedRecordNo);
        #endregion

        #region "Private Methods"
        /// <summary>
        /// Method to be called when something is selected from the combo box
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>

        private void cbcZone_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (SelectedIndexChanged != null)
            {
                this.SelectedItem = this.cboZone.SelectedItem;
                // The argument type depends on the mode: the selected item object in single mode
                // and the editor's display Text string in checked mode, so listeners must handle
                // both.
                if (cboZone.StyleSettings == null)
                {
                    this.SelectedIndexChanged(cboZone.SelectedItem);
                }
                else
                {
                    this.SelectedIndexChanged(cboZone.Text);
                }
            }
        }
        #endregion
    }
}
