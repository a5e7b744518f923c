/*
 * Wraps the leSeries lookup editor as a series picker. Its label, width and edit value are
 * dependency properties, and the constructor binds them two-way to the editor.
 * JV_EnabledLookupEdit swaps the popup between two templates taken from the control's resources.
 * Each change of the editor's selected index copies the selected item to SelectedItem. It also
 * forwards that item through SelectedIndexChangedHandler, but only while a subscriber is attached.
 */
using System.Collections;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.LayoutControl;

namespace AppControls
{
    public partial class LookupEditSeriesMaster : UserControl
    {
        /// <summary>
        /// Property names matching the Register calls, for callers that refer to these properties
        /// by string.
        /// </summary>
        public const string PropertyLabel = "LabelLookupEditSeries";
        public const string PropertyWidth = "WidthLookupEditSeries";
        public const string PropertyEditValue = "EditValueLookupEditSeries";

        #region Dependancy Properties 

        public static readonly DependencyProperty LabelLookupEditSeriesProperty =
          DependencyProperty.Register("LabelLookupEditSeries", typeof(string),
          typeof(LookupEditSeriesMaster), new PropertyMetadata(string.Empty));

        public static readonly DependencyProperty WidthLookupEidtSeriesProperty =
              DependencyProperty.Register("WidthLookupEditSeries", typeof(string),
              typeof(LookupEditSeriesMaster), new PropertyMetadata(string.Empty));

        public static readonly DependencyProperty EditValueLookupEditSeriesProperty =
              DependencyProperty.Register("EditValueLookupEditSeries", typeof(string),
              typeof(LookupEditSeriesMaster), new PropertyMetadata(string.Empty));

        #endregion Dependancy Properties

        #region PublicVariables

        /// <summary>
        /// Starts false without applying the PCTAllLookupEditSeries template; only the setter below
        /// assigns a template from code.
        /// </summary>
        private bool _jvEnabledLookupEdit = false;

        public bool JV_EnabledLookupEdit
        {
            get { return this._jvEnabledLookupEdit; }
            set
            {
                // True selects the PCTLookupEditSeries resource and false selects
                // PCTAllLookupEditSeries; a missing key gives null from the Resources indexer,
                // which clears the template.
                if (value)
                {
                    leSeries.SetValue(LookUpEdit.PopupContentTemplateProperty, this.Resources["PCTLookupEditSeries"]);
                    _jvEnabledLookupEdit = true;
                }
                else
                {
                    leSeries.SetValue(LookUpEdit.PopupContentTemplateProperty, this.Resources["PCTAllLookupEditSeries"]);
                    _jvEnabledLookupEdit = false;
                }
            }
        }
        public int SelectedIndex
        {
            get { return leSeries.SelectedIndex; }
            set { leSeries.SelectedIndex = value; }
        }

        public IEnumerable ItemsSource
        {
            get { return ((IEnumerable)leSeries.ItemsSource); }
            // Unlike the region control, the source is passed through with no cast and no default
            // text.
            set { leSeries.ItemsSource = value; }
        }
        public object SelectedItem
        {
            get { return leSeries.SelectedItem; }
            set { leSeries.SelectedItem = value; }
        }
        #endregion PublicVariables
        public LookupEditSeriesMaster()
        {
            InitializeComponent();
            // Label and width flow from the dependency properties into the layout item and the
            // editor, through bindings whose source is this control.
            layoutItemLookUpEdit.SetBinding(LayoutItem.LabelProperty, new Binding("LabelLookupEditSeries") { Source = this, Mode = BindingMode.TwoWay });
            leSeries.SetBinding(LookUpEdit.WidthProperty, new Binding("WidthLookupEditSeries") { Source = this, Mode = BindingMode.TwoWay });
            // Subscribes the forwarder below, which re-raises selection changes to callers.
            leSeries.SelectedIndexChanged += leSeries_SelectedIndexChanged;
            // The binding is two-way, so writing EditValueLookupEditSeries sets the editor value,
            // and user edits flow back into the property.
            leSeries.SetBinding(LookUpEdit.EditValueProperty, new Binding("EditValueLookupEditSeries") { Source = this, Mode = BindingMode.TwoWay });
        }

        public delegate void SeriesLookupEditRowSelected(dynamic SelectedRecordNo);

        public event SeriesLookupEditRowSelected SelectedIndexChangedHandler;

        public string LabelLookupEditSeries
        {
            get
            {
                return (string)GetValue(LabelLookupEditSeriesProperty);
            }
            set
            {
                SetValue(LabelLookupEditSeriesProperty, value);
            }
        }

        public string WidthLookupEditSeries
        {
            get
            {
                return (string)GetValue(WidthLookupEidtSeriesProperty);
            }
            set
            {
                SetValue(WidthLookupEidtSeriesProperty, value);
            }
        }

        public string EditValueLookupEditSeries
        {
            get
            {
                return (string)GetValue(EditValueLookupEditSeriesProperty);
            }
            set
            {
                SetValue(EditValueLookupEditSeriesProperty, value);
            }
        }

        /// <summary>
        /// SelectedItem is reassigned from the editor first, so both match when subscribers run;
        /// the handler gets the item as dynamic, so callers must know its type.
        /// </summary>
        private void leSeries_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (SelectedIndexChangedHandler != null)
            {
                SelectedItem = leSeries.SelectedItem;
                SelectedIndexChangedHandler(leSeries.SelectedItem);
            }
        }
    }
}
