/*
 * Wraps the leCashbank lookup editor as a picker whose label and width are dependency properties
 * bound into the layout in the constructor. SelectedIndex, ItemsSource and SelectedItem pass
 * straight through to leCashbank. A selection change is forwarded to SelectedIndexChangedHandler
 * subscribers with the newly selected item.
 */
using Model;
using AppControls;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using DevExpress.Xpf.Editors;

namespace AppControls
{
    /// <summary>
    /// Interaction logic for LookupEditCashBank.xaml
    /// </summary>
    public partial class LookupEditCashBank : UserControl
    {
        /// <summary>
        /// These strings both register the dependency properties and serve as binding paths in the
        /// constructor. Changing one use without the other would leave the label or width binding
        /// pointing at a name that does not exist.
        /// </summary>
        public const string PropertyLabel = "LabelLookupEditCshBnk";
        public const string PropertyWidth = "WidthLookupEditCshBnk";

        public static readonly DependencyProperty LabelLookupEditCshBnkProperty = DependencyProperty.Register
            (PropertyLabel, typeof(string), typeof(LookupEditCashBank), new PropertyMetadata(string.Empty));
        public static readonly DependencyProperty WidthLookupEidtCshBnkProperty = DependencyProperty.Register
            (PropertyWidth, typeof(string), typeof(LookupEditCashBank), new PropertyMetadata(string.Empty));


        public int SelectedIndex {
            get { return this.leCashbank.SelectedIndex; }
            set { this.leCashbank.SelectedIndex = value; }
        }
        public System.Collections.IEnumerable ItemsSource {
            get { return (System.Collections.IEnumerable)this.leCashbank.ItemsSource; }
            set { this.leCashbank.ItemsSource = value; }
        }
        public object SelectedItem {
            get { return this.leCashbank.SelectedItem; }
            set { this.leCashbank.SelectedItem = value; }
        }

        public delegate void CshBnkLookupEditRowSelected(object SelectedRecordNo);
        public event CshBnkLookupEditRowSelected SelectedIndexChangedHandler;

        public string LabelLookupEditCshBnk
        {
            get { return (string)GetValue(LabelLookupEditCshBnkProperty); }
            set { SetValue(LabelLookupEditCshBnkProperty, value); }
        }
        public string WidthLookupEditCshBnk
        {
            get { return (string)GetValue(WidthLookupEidtCshBnkProperty); }
            set { SetValue(WidthLookupEidtCshBnkProperty, value); }
        }

        public LookupEditCashBank()
        {
            InitializeComponent();
            // Two-way bindings with this control as source: the layout item's Label follows
            // LabelLookupEditCshBnk and the editor's Width follows WidthLookupEditCshBnk.
            LabelLookupEditCshBnkItem.SetBinding(DevExpress.Xpf.LayoutControl.LayoutItem.LabelProperty, new System.Windows.Data.Binding(PropertyLabel) { Source = this, Mode = BindingMode.TwoWay });
            leCashbank.SetBinding(WidthProperty, new System.Windows.Data.Binding(PropertyWidth) { Source = this, Mode = BindingMode.TwoWay });
        }

        /// <summary>
        /// Does nothing without subscribers. Otherwise it writes the editor's current item back
        /// through SelectedItem and passes that same item to the event.
        /// </summary>
        private void leCashbank_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (SelectedIndexChangedHandler != null)
            {
                SelectedItem = leCashbank.SelectedItem;
                SelectedIndexChangedHandler(leCashbank.SelectedItem);
            }
        }
    }
}
