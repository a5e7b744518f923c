/*
 * Wraps the leNarration lookup editor as a narration picker whose width and edit value are string
 * dependency properties, so a host can bind the chosen or typed text. The constructor two-way
 * binds both to the editor and subscribes to its SelectedIndexChanged event. That event forwards
 * each new selection to SelectedIndexChangedHandler subscribers. SelectedIndex, ItemsSource and
 * SelectedItem read and write the editor directly.
 */
using DevExpress.Xpf.Editors;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;

namespace AppControls.UserControls
{
    /// <summary>
    /// Interaction logic for LookupEditNarrationMaster.xaml
    /// </summary>
    public partial class LookupEditNarrationMaster : UserControl
    {
        /// <summary>
        /// These strings serve both as registered property names and as binding paths in the
        /// constructor, and they match the CLR wrapper properties below.
        /// </summary>
        public const string PropertyWidth = "WidthLookupEditNarration";
        public const string PropertyEditValue = "EditValueLookupEditNarration";

        public static readonly DependencyProperty WidthLookupEidtNarrationProperty = DependencyProperty.Register
            (PropertyWidth, typeof(string), typeof(LookupEditNarrationMaster), new PropertyMetadata(string.Empty));
        public static readonly DependencyProperty EditValueLookupEditNarrationProperty = DependencyProperty.Register
            (PropertyEditValue, typeof(string), typeof(LookupEditNarrationMaster), new PropertyMetadata(string.Empty));

        public delegate void NarrLookupEditRowSelected(object SelectedRecordNo);
        public event NarrLookupEditRowSelected SelectedIndexChangedHandler;

        public int SelectedIndex {
            get { return this.leNarration.SelectedIndex; }
            set { this.leNarration.SelectedIndex = value; }
        }
        public System.Collections.IEnumerable ItemsSource {
            get { return (System.Collections.IEnumerable)this.leNarration.ItemsSource; }
            set { this.leNarration.ItemsSource = value; }
        }
        public object SelectedItem {
            get { return this.leNarration.SelectedItem; }
            set { this.leNarration.SelectedItem = value; }
        }
        public string WidthLookupEditNarration
        {
            get { return (string)GetValue(WidthLookupEidtNarrationProperty); }
            set { SetValue(WidthLookupEidtNarrationProperty, value); }
        }
        public string EditValueLookupEditNarration
        {
            get { return (string)GetValue(EditValueLookupEditNarrationProperty); }
            set { SetValue(EditValueLookupEditNarrationProperty, value); }
        }
        public LookupEditNarrationMaster()
        {
            InitializeComponent();
            leNarration.SetBinding(WidthProperty, new System.Windows.Data.Binding(PropertyWidth) { Source = this, Mode = BindingMode.TwoWay });
            // Because the EditValue binding is two-way, text chosen or entered in the editor flows
            // out to EditValueLookupEditNarration, and a value the host sets flows into the
            // editor. The default is an empty string.
            leNarration.SetBinding(BaseEdit.EditValueProperty, new System.Windows.Data.Binding(PropertyEditValue) { Source = this, Mode = BindingMode.TwoWay });
            this.leNarration.SelectedIndexChanged += leNarration_SelectedIndexChanged;
            
        }

        /// <summary>
        /// Runs on every index change. Without subscribers nothing happens; otherwise the current
        /// item is written back through SelectedItem and handed to the event.
        /// </summary>
        private void leNarration_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {

            if (SelectedIndexChangedHandler != null)
            {
                SelectedItem = leNarration.SelectedItem;
                SelectedIndexChangedHandler(leNarration.SelectedItem);
            }
        }
    }
}
