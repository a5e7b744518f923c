/*
 * Wraps a DevExpress lookup editor, cboExchange, and its layout label Label0 in a reusable
 * control. The label text and the editor size come from string dependency properties on the
 * control itself. The constructor binds those properties to the label and editor by the names in
 * the Property constants, while the selection members read and write the editor directly.
 * Selection changes reach SelectedIndexChangedHandler, and the argument depends on whether
 * multiple selection is on. Dispose detaches handlers and clears the editor, label and layout
 * group, leaving those fields null.
 */
using System;

using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;

using DevExpress.Xpf.Editors;

namespace AppControls
{    
    public partial class ComboExchangeMaster : UserControl, IDisposable
    {
        /// <summary>
        /// These strings are used as binding paths in the constructor, so each must equal the name
        /// registered for the matching dependency property below, or the binding finds no property.
        /// </summary>
        public const string PropertyLabel = "LabelComboExchange";
        public const string PropertyWidth = "WidthComboExchange";
        public const string PropertyHeight = "HeightComboExchange";

        /// <summary>
        /// Subscribers get an untyped object: the selected item, the editor text, or whatever id
        /// was passed to cbcExchange_OnCommit.
        /// </summary>
        public delegate void ExchangeComboSelected(object SelectedRecordNo);
        public event ExchangeComboSelected SelectedIndexChangedHandler;

        public ComboExchangeMaster()
        {
            this.InitializeComponent();
            // Each binding takes this control as its source, so setting LabelComboExchange,
            // WidthComboExchange or HeightComboExchange updates Label0 and the editor. The binding
            // converts the size strings to the editor's numeric Width and Height.
            this.Label0.SetBinding(DevExpress.Xpf.LayoutControl.LayoutItem.LabelProperty, new Binding(PropertyLabel) { Source = this, Mode = BindingMode.TwoWay });
            this.cboExchange.SetBinding(DevExpress.Xpf.Editors.LookUpEditBase.WidthProperty, new Binding(PropertyWidth) { Source = this, Mode = BindingMode.TwoWay });
            this.cboExchange.SetBinding(DevExpress.Xpf.Editors.LookUpEditBase.HeightProperty, new Binding(PropertyHeight) { Source = this, Mode = BindingMode.TwoWay });
            this.Unloaded += ComboExchangeMaster_Unloaded;
        }

       
        public static readonly DependencyProperty LabelComboExchangeProperty = DependencyProperty.Register("LabelComboExchange", typeof(string), typeof(ComboExchangeMaster), new PropertyMetadata(string.Empty));
        public static readonly DependencyProperty WidthComboExchangeProperty = DependencyProperty.Register("WidthComboExchange", typeof(string), typeof(ComboExchangeMaster), new PropertyMetadata(string.Empty));
        public static readonly DependencyProperty HeightComboExchangeProperty = DependencyProperty.Register("HeightComboExchange", typeof(string), typeof(ComboExchangeMaster), new PropertyMetadata("WidthAuto"));
        public static readonly DependencyProperty ForeGroundComboExchangeProperty = DependencyProperty.Register("ForeGroundComboExchange", typeof(System.Windows.Media.SolidColorBrush), typeof(ComboExchangeMaster), new PropertyMetadata(null));
        public static readonly DependencyProperty BackGroundComboExchangeProperty = DependencyProperty.Register("BackGroundComboExchange", typeof(System.Windows.Media.SolidColorBrush), typeof(ComboExchangeMaster), new PropertyMetadata(null));

        private void ComboExchangeMaster_Unloaded(object sender, RoutedEventArgs e)
        {
            
        }

        public int SelectedIndex
        {
            set { ((LookUpEditBase)cboExchange).SelectedIndex = value; }
            get { return ((LookUpEditBase)cboExchange).SelectedIndex; }

        }
        /// <summary>
        /// Returns true whenever the editor has any StyleSettings, not only checked-combo settings.
        /// Assigning false does nothing, so once multiple selection is switched on this property
        /// cannot turn it off.
        /// </summary>
        public bool MultipleSelection
        {
            get
            {
                if (cboExchange.StyleSettings == null)
                {
                    return false;
                }
                return true;
            }
            set { if (value) cboExchange.StyleSettings = new CheckedComboBoxStyleSettings(); }
        }

        public System.Collections.IEnumerable ItemsSource
        {
            get { return (System.Collections.IEnumerable)((LookUpEditBase)cboExchange).ItemsSource; }
            set { ((LookUpEditBase)cboExchange).ItemsSource = value; }
        }

        public string LabelComboExchange
        {
            set { this.SetValue(LabelComboExchangeProperty, value); }
            get { return (string)this.GetValue(LabelComboExchangeProperty); }
        }

        public string WidthComboExchange
        {
            set { this.SetValue(WidthComboExchangeProperty, value); }
            get { return (string)this.GetValue(WidthComboExchangeProperty); }
        }

        public string HeightComboExchange
        {
            set { this.SetValue(HeightComboExchangeProperty, value); }
            get { return (string)this.GetValue(HeightComboExchangeProperty); }
        }

        public System.Windows.Media.SolidColorBrush ForeGroundExchangetype
        {
            get { return (System.Windows.Media.SolidColorBrush)this.GetValue(ForeGroundComboExchangeProperty); }
            set { this.SetValue(ForeGroundComboExchangeProperty, value); }
        }

        public System.Windows.Media.SolidColorBrush BackGroundExchangetype
        {
            get { return (System.Windows.Media.SolidColorBrush)this.GetValue(BackGroundComboExchangeProperty); }
            set { this.SetValue(BackGroundComboExchangeProperty, value); }
        }

        public object SelectedItem
        {
            set {  ((LookUpEditBase)cboExchange).SelectedItem = value; }
            get { return ((LookUpEditBase)cboExchange).SelectedItem; }
        }

        /// <summary>
        /// Handlers receive the selected item in single mode, and the editor's text in multiple
        /// mode, which lists every checked entry. SelectedItem keeps the editor's own selected
        /// item, so in multiple mode it is not that text.
        /// </summary>
        private void cbcExchange_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // When no handler is subscribed, nothing is raised and SelectedItem is not reassigned.
            if (SelectedIndexChangedHandler != null)
            {
                 SelectedItem = cboExchange.SelectedItem;
                 // A null StyleSettings is the single-selection case, the same test
                 // MultipleSelection uses.
                 if (this.cboExchange.StyleSettings == null) {
                    SelectedIndexChangedHandler(((LookUpEditBase)cboExchange).SelectedItem);
                 }
                 else
                 {
                    SelectedIndexChangedHandler(((TextEditBase)cboExchange).Text);
                 }
            }
           
        }

        /// <summary>
        /// Forwards the given id unchanged to subscribers, without reading the editor.
        /// </summary>
        private void cbcExchange_OnCommit(object SelectedRecordId)
        {
            if (SelectedIndexChangedHandler != null) SelectedIndexChangedHandler(SelectedRecordId);
        }
      
        /// <summary>
        /// Tears the control down in place: afterwards cboExchange, Label0 and LayoutGroup0 are
        /// null, so no member that touches them can be used again.
        /// </summary>
        public void Dispose()
        {
            // Runs first, while cboExchange is still assigned, because this setter writes through
            // the editor.
            ItemsSource = null;
            this.Unloaded -= this.ComboExchangeMaster_Unloaded;
            // The chained assignment clears all three bound string properties in one statement,
            // from right to left.
            HeightComboExchange = WidthComboExchange =  LabelComboExchange = null;
            ForeGroundExchangetype = BackGroundExchangetype = null;
            ((LookUpEditBase)cboExchange).SelectedIndexChanged -= cbcExchange_SelectedIndexChanged;
            // Removing the event's own delegate from itself leaves the event with no subscribers
            // at all.
            SelectedIndexChangedHandler -= this.SelectedIndexChangedHandler;
            if (cboExchange != null)
            {
                cboExchange.DataContext = null; cboExchange.ItemsSource = null;
                cboExchange.DisplayMember = null; cboExchange.ValueMember = null;
            }
            cboExchange = null;
            Label0.Label = null; Label0.Content = null;
            Label0 = null;
            // The group's children are cleared once the label and editor fields are already null,
            // and the group itself is dropped last.
            LayoutGroup0.Children.Clear(); LayoutGroup0.DataContext = null;
            LayoutGroup0 = null;
        }
    }
}
