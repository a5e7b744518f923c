/*
 * Provides a report output picker: a DevExpress combo offering five fixed choices (Preview, Print
 * Report, Excel, Excel (Formatted), CSV) beside a file-name text editor, both laid out in one
 * layout group. The constructor binds the editors' width and height to four string dependency
 * properties on the control itself, fills the option list and selects the first entry. When the
 * combo's selection changes and a listener is registered through SelectedIndexChangedHandler, the
 * handler enables the file-name item only for the plain Excel choice and then raises the event
 * with the selected item. The remaining properties pass straight through to the child editors and
 * layout items. Dispose detaches events, clears bindings and nulls the child references, so no
 * member that touches them may be used afterward.
 */
namespace AppControls
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;

    using Model;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Data;
    using DevExpress.Xpf.LayoutControl;using DevExpress.Xpf.Editors;

    /// <summary>
    /// Interaction logic for ComboSelectOutput.xaml
    /// </summary>
    public partial class ComboSelectOutput : System.Windows.Controls.UserControl, IDisposable
    {
        #region "Constructor"
        public ComboSelectOutput()
        {
            this.InitializeComponent();
            // Each binding uses the control as source and a dependency property name as path, so a
            // string set on, for example, WidthComboSlctOutput is converted by WPF into the
            // editor's double Width; TwoWay also writes size changes on the editor back into the
            // string property.
            this.cboSelectOutput.SetBinding(ComboBoxEdit.WidthProperty, new Binding(PropertyComboWidth) { Source = this, Mode = BindingMode.TwoWay });
            this.txtFileName.SetBinding(TextEdit.WidthProperty, new Binding(PropertyTextWidth) { Source = this, Mode = BindingMode.TwoWay });
            this.cboSelectOutput.SetBinding(ComboBoxEdit.HeightProperty, new Binding(PropertyComboHeight) { Source = this, Mode = BindingMode.TwoWay });
            this.txtFileName.SetBinding(TextEdit.HeightProperty, new Binding(PropertyTextHeight) { Source = this, Mode = BindingMode.TwoWay });
            // Each option is a tblld whose Str1 carries the display text; the selection handler
            // compares Str1 against the literal "Excel", so renaming that entry changes which
            // choice enables the file-name box.
            outputOptions.Add(new Model.tblld() { Str1 = "Preview" });
            outputOptions.Add(new Model.tblld() { Str1 = "Print Report" });
            outputOptions.Add(new Model.tblld() { Str1 = "Excel" });
            outputOptions.Add(new Model.tblld() { Str1 = "Excel (Formatted)" });
            outputOptions.Add(new Model.tblld() { Str1 = "CSV (Comma Delimited)" });
            cboSelectOutput.ItemsSource = outputOptions;
            // Index 0 makes Preview the initial choice; the SelectedItem getter casts the current
            // item, so the list has to be filled before that getter is read.
            cboSelectOutput.SelectedIndex = 0;
            Unloaded += ComboSelectOutput_Unloaded;
        }

        #endregion
        #region "Private Properties"

        /// <summary>
        /// Backing delegate for SelectedIndexChangedHandler; while it is null the selection handler
        /// does nothing at all, not even the enabling or disabling of the file-name item.
        /// </summary>
        private SlctOutputComboSelected SelectedIndexChanged;
        private List<tblld> outputOptions = new List<tblld>();

        #endregion

        #region" Public Properties"

        /// <summary>
        /// These names serve both as the registration names of the dependency properties below and
        /// as the binding paths used in the constructor, so each path and its registered property
        /// always match.
        /// </summary>
        public const string PropertyComboWidth = "WidthComboSlctOutput";
        public const string PropertyTextWidth = "WidthTextFileName";
        public const string PropertyComboHeight = "HeightComboSlctOutput";
        public const string PropertyTextHeight = "HeightTextFileName";

        /// <summary>
        /// Registered as strings with an empty default rather than as doubles; WPF's type
        /// conversion turns a value such as "120" into the editor size when the binding transfers
        /// it.
        /// </summary>
        public static readonly DependencyProperty WidthComboSlctOutputProperty = DependencyProperty.Register(PropertyComboWidth, typeof(string), typeof(ComboSelectOutput),
                                                                new PropertyMetadata(string.Empty));
        public static readonly DependencyProperty WidthTextFileNameProperty = DependencyProperty.Register(PropertyTextWidth, typeof(string), typeof(ComboSelectOutput),
                                                                new PropertyMetadata(string.Empty));

        public static readonly DependencyProperty HeightComboSlctOutputProperty = DependencyProperty.Register(PropertyComboHeight, typeof(string), typeof(ComboSelectOutput),
                                                                new PropertyMetadata(string.Empty));

        public static readonly DependencyProperty HeightTextFileNameProperty = DependencyProperty.Register(PropertyTextHeight, typeof(string), typeof(ComboSelectOutput),
                                                                new PropertyMetadata(string.Empty));

        /// <summary>
        /// Any value other than Horizontal, including an out-of-range enum cast, is applied as
        /// Vertical.
        /// </summary>
        public Orientation OrientaionSelectOutput
        {
            get
            {
                return (layoutGroupSelectOutput.Orientation == Orientation.Horizontal) ? Orientation.Horizontal : Orientation.Vertical;
            }
            set
            {
                if (value == Orientation.Horizontal)
                {
                    layoutGroupSelectOutput.Orientation = Orientation.Horizontal;
                }
                else
                {
                    layoutGroupSelectOutput.Orientation = Orientation.Vertical;
                }
            }
        }

        /// <summary>
        /// Only Visible shows the file-name item; Hidden is turned into Collapsed, so the item
        /// never keeps its layout space while not shown, and the getter then reports Collapsed.
        /// </summary>
        public Visibility VisibleTextFileName
        {
            get
            {
                return (layoutItemFileName.Visibility == Visibility.Visible) ? Visibility.Visible : Visibility.Collapsed;
            }
            set
            {
                if (value == Visibility.Visible)
                {
                    layoutItemFileName.Visibility = Visibility.Visible;
                }
                else
                {
                    layoutItemFileName.Visibility = Visibility.Collapsed;
                }
            }
        }

        public bool ReadOnlyTextFile
        {
            get
            {
                return this.txtFileName.IsReadOnly;
            }
            set
            {
                this.txtFileName.IsReadOnly = value;
            }
        }

        public string TextFileName
        {
            get
            {
                return this.txtFileName.Text;
            }
            set
            {
                this.txtFileName.Text = value;
            }
        }

        /// <summary>
        /// The getter returns the Str1 text of the current tblld (for example "Excel"), while the
        /// setter expects a tblld item from the option list.
        /// </summary>
        public object SelectedItem
        {
            get { return (this.cboSelectOutput.SelectedItem as tblld).Str1; }
            set { this.cboSelectOutput.SelectedItem = value; }
        }

        public string LabelCombo
        {
            get
            {
                return (string)this.layoutItemCombo.Label;
            }
            set
            {
                this.layoutItemCombo.Label = value;
            }
        }

        public string LabelText
        {
            get
            {
                return (string)layoutItemFileName.Label;
            }
            set
            {
                layoutItemFileName.Label = value;
            }
        }

        public string TextFileToolTip
        {
            get
            {
                return (string)System.Windows.Controls.ToolTipService.GetToolTip(this.txtFileName);
            }
            set
            {
                System.Windows.Controls.ToolTipService.SetToolTip(txtFileName, value);
            }
        }

        /// <summary>
        /// Custom accessors forward to the private delegate, which lets the selection handler test
        /// it for null before doing any work.
        /// </summary>
        public event SlctOutputComboSelected SelectedIndexChangedHandler
        {
            add
            {
                this.SelectedIndexChanged += value;
            }
            remove
            {
                this.SelectedIndexChanged -= value;
            }
        }

        public string WidthComboSlctOutput
        {
            get
            {
                return (string)GetValue(WidthComboSlctOutputProperty);
            }
            set
            {
                SetValue(WidthComboSlctOutputProperty, value);
            }
        }

        public string WidthTextFileName
        {
            get
            {
                return (string)GetValue(WidthTextFileNameProperty);
            }
            set
            {
                SetValue(WidthTextFileNameProperty, value);
            }
        }

        public string HeightComboSlctOutput
        {
            get
            {
                return (string)GetValue(HeightComboSlctOutputProperty);
            }
            set
            {
                // Null, empty or whitespace input falls back to "20", giving the combo a height of
                // 20; because WPF bindings and XAML set the dependency property directly, this
                // fallback applies only to assignments made through this wrapper.
                if (string.IsNullOrWhiteSpace(value))
                {
                    SetValue(HeightComboSlctOutputProperty, "20");
                }
                else
                {
                    SetValue(HeightComboSlctOutputProperty, value);
                }
            }
        }

        public int ComboSelectedIndex
        {
            get { return this.cboSelectOutput.SelectedIndex; }
            set { this.cboSelectOutput.SelectedIndex = value; }
        }

        public string HeightTextFileName
        {
            get
            {
                return (string)GetValue(HeightTextFileNameProperty);
            }
            set
            {
                SetValue(HeightTextFileNameProperty, value);
            }
        }

        /// <summary>
        /// Property to Enable Disable File Name Text Editor
        /// </summary>
        public bool IsEnableFileName
        {
            // The selection handler overwrites this on every change while a listener is
            // registered, so a value set here lasts only until the next selection.
            set
            {
                this.layoutItemFileName.IsEnabled = value;
            }
            get
            {
                return this.layoutItemFileName.IsEnabled;
            }
        }
        /// <summary>
        /// delegate defining structure of the event to be declared
        /// </summary>
        /// <param name="SelectedRecord"></param>
        public delegate void SlctOutputComboSelected(object SelectedRecord);
        #endregion

        #region "Private Methods"

        /// <summary>
        /// Runs on each selection change of the combo. For example, choosing "Excel" enables the
        /// file-name item, while "Excel (Formatted)" or "CSV (Comma Delimited)" disable it, because
        /// the comparison on Str1 is exact.
        /// </summary>
        private void cboSelectOutput_SelectedIndexChanged(object sender, System.Windows.RoutedEventArgs e)
        {
            if (SelectedIndexChanged != null)
            {
                if ((this.cboSelectOutput.SelectedItem as tblld).Str1 == "Excel")
                {
                    this.layoutItemFileName.IsEnabled = true;
                }
                else
                {
                    this.layoutItemFileName.IsEnabled = false;
                }

                this.TextFileName = this.txtFileName.Text;
                SelectedItem = cboSelectOutput.SelectedItem;
                // Listeners receive the tblld item itself, not the Str1 text that the SelectedItem
                // property returns.
                SelectedIndexChanged(cboSelectOutput.SelectedItem);
            }
        }

        private void ComboSelectOutput_Unloaded(object sender, RoutedEventArgs e)
        {

        }

        /// <summary>
        /// To dipose the object
        /// </summary>
        public void Dispose()
        {
            // Event handlers are detached first, so clearing ItemsSource and the other state below
            // cannot run the selection handler against a half-disposed control.
            this.Unloaded -= ComboSelectOutput_Unloaded;
            this.cboSelectOutput.SelectedIndexChanged -= this.cboSelectOutput_SelectedIndexChanged;

            // Bindings are cleared before the source properties are nulled on the next lines, so
            // those nulls are not pushed into the editors' Width and Height.
            BindingOperations.ClearBinding(this.cboSelectOutput, ComboBoxEdit.WidthProperty);
            BindingOperations.ClearBinding(this.cboSelectOutput, ComboBoxEdit.HeightProperty);
            BindingOperations.ClearBinding(this.txtFileName, TextEdit.WidthProperty);
            BindingOperations.ClearBinding(this.txtFileName, TextEdit.HeightProperty); 
            
            if (this.outputOptions != null)
                this.outputOptions.Clear();
            this.outputOptions = null;
            // The chained assignment runs right to left and passes null to each wrapper;
            // HeightComboSlctOutput's setter stores "20" instead, while HeightTextFileName still
            // receives null, because the chain passes along the assigned value rather than
            // rereading it.
            HeightTextFileName = HeightComboSlctOutput = WidthTextFileName = WidthComboSlctOutput = TextFileToolTip = LabelText = LabelCombo = TextFileName = null;

            // Text Edit Dispose
            this.txtFileName.Text = null;
            this.txtFileName.Mask = null;
            this.txtFileName.EditValue = null;

            // File Name Item
            this.layoutItemFileName.Label = null;
            this.layoutItemFileName.Content = null;
            // Once the layout items and editors are set to null, any property of this control that
            // reaches them throws, so Dispose has to be the final call on an instance.
            this.layoutItemFileName = null;

            //Complete Event Disposal
            if (this.SelectedIndexChanged != null)
                this.SelectedIndexChangedHandler -= this.SelectedIndexChanged;

            this.SelectedIndexChanged = null;
            
            if (this.cboSelectOutput != null)
            {
                this.cboSelectOutput.SelectedIndexChanged -= this.cboSelectOutput_SelectedIndexChanged;
                this.cboSelectOutput.DataContext = null;
                this.cboSelectOutput.ItemsSource = null;
                this.cboSelectOutput.DisplayMember = null;
                this.cboSelectOutput.ValueMember = null;
            }
            this.cboSelectOutput = null;

            //ComboBox Group
            this.layoutItemCombo.Label = null;
            this.layoutItemCombo.Content = null;
            this.layoutItemCombo = null;


            //Layout Group Dispose
            this.layoutGroupSelectOutput.DataContext = null;
            // Removing the children detaches the combo and file-name items from the group before
            // the group reference is dropped.
            this.layoutGroupSelectOutput.Children.Clear();
            this.layoutGroupSelectOutput = null;
        }
        #endregion
    }
}
