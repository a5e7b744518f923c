/*
 * Pairs a DevExpress lookup editor named Combo with the layout label Label0, binding the label
 * text and editor width by name to string dependency properties on the control. The selection
 * members pass straight through to the editor. Selection changes reach SelectedIndexChangedHandler
 * as the selected item in single mode, or as the editor text when style settings are present.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;

using DevExpress.Xpf.Editors;

namespace AppControls
{
    public partial class ComboProductMaster : UserControl
    {
        /// <summary>
        /// These are used as binding paths in the constructor. They match the nameof values
        /// registered below only while each constant is renamed together with its wrapper property.
        /// </summary>
        public const string PropertyLabel = "LabelComboProduct";
        public const string PropertyWidth = "WidthComboProduct";

        public delegate void ProductComboSelected(object SelectedRecord);
        public event ProductComboSelected SelectedIndexChangedHandler;

        public ComboProductMaster()
        {
            this.InitializeComponent();
            // The bindings take this control as their source, so the label and width follow
            // LabelComboProduct and WidthComboProduct. The binding converts the width string to
            // the editor's numeric Width.
            this.Label0.SetBinding(DevExpress.Xpf.LayoutControl.LayoutItem.LabelProperty, new Binding(PropertyLabel) { Source = this, Mode = BindingMode.TwoWay });
            this.Combo.SetBinding(DevExpress.Xpf.Editors.LookUpEditBase.WidthProperty, new Binding(PropertyWidth) { Source = this, Mode = BindingMode.TwoWay });
        }

        public static readonly DependencyProperty LabelComboProductProperty = DependencyProperty.Register(nameof(LabelComboProduct), typeof(string), typeof(ComboProductMaster), new PropertyMetadata(string.Empty));
        public static readonly DependencyProperty WidthComboProductProperty = DependencyProperty.Register(nameof(WidthComboProduct), typeof(string), typeof(ComboProductMaster), new PropertyMetadata(string.Empty));

        public int SelectedIndex
        {
            set { ((LookUpEditBase)Combo).SelectedIndex = value; }
            get { return ((LookUpEditBase)Combo).SelectedIndex; }

        }
        /// <summary>
        /// Returns true for any non-null StyleSettings. Assigning false leaves the current settings
        /// in place.
        /// </summary>
        public bool MultipleSelection
        {
            get
            {
                if (Combo.StyleSettings == null)
                {
                    return false;
                }
                return true;
            }
            set { if (value) Combo.StyleSettings = new CheckedComboBoxStyleSettings(); }
        }
        
        public System.Collections.IEnumerable ItemsSource
        {
            get { return (System.Collections.IEnumerable)((LookUpEditBase)Combo).ItemsSource; }
            set { ((LookUpEditBase)Combo).ItemsSource = value; }
        }

        public object SelectedItem
        {
            set { ((LookUpEditBase)Combo).SelectedItem = value; }
            get {   return ((LookUpEditBase)Combo).SelectedItem; }
        }

        public string LabelComboProduct
        {
            set { this.SetValue(LabelComboProductProperty, value); }
            get { return (string)this.GetValue(LabelComboProductProperty); }
        }

        public string WidthComboProduct
        {
            set { this.SetValue(WidthComboProductProperty, value); }
            get { return (string)this.GetValue(WidthComboProductProperty); }
        }

        private void cboProduct_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // With no subscriber nothing happens, including the SelectedItem write-back.
            if (SelectedIndexChangedHandler != null)
            {
                SelectedItem = Combo.SelectedItem;
                // Single mode passes the selected object; otherwise the editor's Text, which lists
                // the checked entries, is passed instead.
                if (this.Combo.StyleSettings == null)
                {
                    SelectedIndexChangedHandler(((LookUpEditBase)Combo).SelectedItem);
                }
                else
                {
                    SelectedIndexChangedHandler(((TextEditBase)Combo).Text);
                }
            }
        }

        /// <summary>
        /// Passes the supplied record to subscribers as it is.
        /// </summary>
        private void cbcProduct_OnCommit(object SelectedRecord)
        {
            if (SelectedIndexChangedHandler != null) SelectedIndexChangedHandler(SelectedRecord);
        }
    }
}
