/*
 * Wraps a DevExpress spin editor for a number of copies, with a page-skip check box and labels, in
 * a layout group. The constructor binds the spinner's size to two string dependency properties,
 * and the plain properties read and write the child controls directly. Spinner edits reach callers
 * through EditValueChangedHandler. Dispose detaches the handler and bindings, then nulls the child
 * references, so no member that touches them may be used after it.
 */
using DevExpress.Xpf.Editors;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;

namespace AppControls
{
    public partial class SpinNoOfCopies : UserControl
    {
        public const string PropertyWidth = "WidthSpinNoOfCopy";
        public const string PropertyHeight = "HeightSpinNoOfCopy";

        public SpinNoOfCopies()
        {
            InitializeComponent();
            // The binding is two-way with this control as its source, so resizing the spinner also
            // writes back into WidthSpinNoOfCopy and HeightSpinNoOfCopy.
            this.spnNoCpy.SetBinding(SpinEdit.WidthProperty, new Binding(PropertyWidth) { Source = this, Mode = BindingMode.TwoWay });
            this.spnNoCpy.SetBinding(SpinEdit.HeightProperty, new Binding(PropertyHeight) { Source = this, Mode = BindingMode.TwoWay });
        }

        #region Delegates EventHandlers

        public delegate void NoOfCopiesSelected(object SelectedValue);
        public event NoOfCopiesSelected EditValueChangedHandler;

        #endregion

        #region Dependency Properties
        /// <summary>
        /// The value is a string that the binding must convert to the spinner's numeric Width, and
        /// it defaults to empty.
        /// </summary>
        public static readonly DependencyProperty WidthSpinNoOfCopyProperty = DependencyProperty.Register(PropertyWidth, typeof(string), typeof(SpinNoOfCopies), new PropertyMetadata(string.Empty));
        public string WidthSpinNoOfCopy { get { return (string)GetValue(WidthSpinNoOfCopyProperty); } set { SetValue(WidthSpinNoOfCopyProperty, value); } }

        public static readonly DependencyProperty HeightSpinNoOfCopyProperty = DependencyProperty.Register(PropertyHeight, typeof(string), typeof(SpinNoOfCopies), new PropertyMetadata(string.Empty));
        public string HeightSpinNoOfCopy { get { return (string)GetValue(HeightSpinNoOfCopyProperty); } set { SetValue(HeightSpinNoOfCopyProperty, value); } }

        #endregion

        #region Properties
        public Orientation OrientaionSelectOutput
        {
            // Only two outcomes are possible: any value other than Horizontal reads back as
            // Vertical.
            get { return lgrpPgNo.Orientation == Orientation.Horizontal ? Orientation.Horizontal : Orientation.Vertical; }
            set { lgrpPgNo.Orientation = value == Orientation.Horizontal ? Orientation.Horizontal : Orientation.Vertical; }
        }
        public Visibility VisiblePageSkip
        {
            get { return lpgSkipPageValue.Visibility == Visibility.Visible ? Visibility.Visible : Visibility.Collapsed; }
            // Any value other than Visible collapses the row, so setting Hidden reads back as
            // Collapsed.
            set { lpgSkipPageValue.Visibility = value == Visibility.Visible ? Visibility.Visible : Visibility.Collapsed; }
        }
        public string LabelSpin
        {
            // This is a direct cast, so a label that is neither a string nor null makes the getter
            // throw.
            get { return (string)lpgNoCopies.Label; }
            set { lpgNoCopies.Label = value; }
        }
        public string LabelPageSkip
        {
            get { return (string)lpgSkipPageValue.Label; }
            set { lpgSkipPageValue.Label = value; }
        }

        public bool ReadOnlySpinNOCopies
        {
            get { return spnNoCpy.IsReadOnly; }
            set { spnNoCpy.IsReadOnly = value; }
        }
        public decimal SelectedValue
        {
            get { return spnNoCpy.Value; }
            set { spnNoCpy.Value = value; }
        }

        public bool IsPageSkip
        {
            // An indeterminate check box, where IsChecked is null, reads as false.
            get { return chkPageSkip.IsChecked == true; }
            set { chkPageSkip.IsChecked = value; }
        }
        #endregion

        #region Event's

        private void spnNoCpy_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // Nothing runs when there are no subscribers, and subscribers receive the spinner's
            // current decimal value.
            if (EditValueChangedHandler != null)
            {
                IsPageSkip = chkPageSkip.IsChecked == true;
                SelectedValue = spnNoCpy.Value;
                EditValueChangedHandler(spnNoCpy.Value);
            }
        }

        private void OnNoOfCopiesSelected(object selectedValue)
        {
            // Raises the event with a caller-supplied value, again only when a handler is
            // attached.
            if (EditValueChangedHandler != null) EditValueChangedHandler(selectedValue);
        }

        #endregion

        public void Dispose()
        {
            // This unhooking and the binding removal must run while spnNoCpy is still non-null,
            // since it is cleared further down.
            spnNoCpy.EditValueChanged -= new EditValueChangedEventHandler(spnNoCpy_EditValueChanged);
            BindingOperations.ClearBinding(spnNoCpy, SpinEdit.WidthProperty);
            BindingOperations.ClearBinding(spnNoCpy, SpinEdit.HeightProperty);

            if (EditValueChangedHandler != null) EditValueChangedHandler -= EditValueChangedHandler;

            EditValueChangedHandler = null;

            // This must come before the fields below are nulled, because the LabelPageSkip and
            // LabelSpin setters write through lpgSkipPageValue and lpgNoCopies.
            HeightSpinNoOfCopy = WidthSpinNoOfCopy = LabelPageSkip = LabelSpin = null;
            chkPageSkip = null;
            lpgSkipPageValue.Label = null; lpgSkipPageValue.Content = null; lpgSkipPageValue = null;
            spnNoCpy.MaxValue = null; spnNoCpy.MinValue = null; spnNoCpy = null;
            lpgNoCopies.Label = null; lpgNoCopies.Content = null; lpgNoCopies = null;
            lgrpPgNo.DataContext = null;
            lgrpPgNo.Children.Clear();
            lgrpPgNo = null;
        }
    }
}
