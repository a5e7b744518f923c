/*
 * Shows a report tab's name and a progress bar. At first the bar is bound to this header's own
 * ProgressVisibility, ProgressMaximum and ProgressValue properties. Once ReportPreviewModel is
 * set, those three bindings are replaced with bindings to the same-named properties of the model,
 * and the header's own values no longer drive the bar. TabName changes are copied straight into
 * TextBlockTabName.
 */
using System.Windows;
using System.Windows.Controls.Primitives;
using System.Windows.Data;
using DevExpress.Xpf.Printing;

namespace AppControls
{
    /// <summary>
    /// MyReportTabHeader.xaml 的互動邏輯
    /// </summary>
    public partial class MyReportTabHeader
    {
        public MyReportTabHeader()
        {
            InitializeComponent();
            //初始Binding
            this.ProgressBar.SetBinding(VisibilityProperty, new Binding("ProgressVisibility") { Source = this, Converter = new BoolToVisibilityConverter() });
            // The bar starts from the registered defaults: Maximum 0 and Value 0, with visibility
            // taken from false through BoolToVisibilityConverter.
            this.ProgressBar.SetBinding(RangeBase.MaximumProperty, new Binding("ProgressMaximum") { Source = this });
            // OneWay overrides RangeBase.Value's two-way default, so the bar's clamping of Value
            // is not written back. With Maximum 0 and ProgressValue 5, the bar shows 0 while
            // ProgressValue stays 5.
            this.ProgressBar.SetBinding(RangeBase.ValueProperty, new Binding("ProgressValue") { Source = this,Mode = System.Windows.Data.BindingMode.OneWay });
        }

        /// <summary>
        /// ReportPreviewModelProperty 依赖属性
        /// </summary>
        public static readonly DependencyProperty ReportPreviewModelProperty =
            DependencyProperty.Register("ReportPreviewModel", typeof (ReportServicePreviewModel), typeof (MyReportTabHeader), new PropertyMetadata(null, OnLinkPreviewModelChanged));

        /// <summary>
        /// TabNameProperty 依赖属性
        /// </summary>
        public static readonly DependencyProperty TabNameProperty =
            DependencyProperty.Register("TabName", typeof (string), typeof (MyReportTabHeader), new PropertyMetadata(null, OnTabNameChanged));

        /// <summary>
        /// ProgressValueProperty 依赖属性
        /// </summary>
        public static readonly DependencyProperty ProgressValueProperty =
            DependencyProperty.Register("ProgressValue", typeof (int), typeof (MyReportTabHeader), new PropertyMetadata(0));

        /// <summary>
        /// ProgressMaximumProperty 依赖属性
        /// </summary>
        public static readonly DependencyProperty ProgressMaximumProperty =
            DependencyProperty.Register("ProgressMaximum", typeof (int), typeof (MyReportTabHeader), new PropertyMetadata(0));

        /// <summary>
        /// ProgressVisibilityProperty 依赖属性
        /// </summary>
        public static readonly DependencyProperty ProgressVisibilityProperty =
            DependencyProperty.Register("ProgressVisibility", typeof (bool), typeof (MyReportTabHeader), new PropertyMetadata(false));

        /// <summary>
        /// Each assignment triggers OnLinkPreviewModelChanged, which moves the progress bar's
        /// source to this model.
        /// </summary>
        public ReportServicePreviewModel ReportPreviewModel
        {
            get { return (ReportServicePreviewModel) GetValue(ReportPreviewModelProperty); }
            set { SetValue(ReportPreviewModelProperty, value); }
        }

        public string TabName
        {
            get { return (string) GetValue(TabNameProperty); }
            set { SetValue(TabNameProperty, value); }
        }

        /// <summary>
        /// Reads and writes go through the dependency property, so bindings on the bar see every
        /// change.
        /// </summary>
        public int ProgressValue
        {
            get { return (int) GetValue(ProgressValueProperty); }
            set { SetValue(ProgressValueProperty, value); }
        }

        public int ProgressMaximum
        {
            get { return (int) GetValue(ProgressMaximumProperty); }
            set { SetValue(ProgressMaximumProperty, value); }
        }

        public bool ProgressVisibility
        {
            get { return (bool) GetValue(ProgressVisibilityProperty); }
            set { SetValue(ProgressVisibilityProperty, value); }
        }

        #region PropertiesChanged

        /// <summary>
        /// The static callbacks cast the changed object back to the header and forward to its
        /// instance method of the same name.
        /// </summary>
        private static void OnLinkPreviewModelChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((MyReportTabHeader) d).OnLinkPreviewModelChanged();
        }

        private static void OnTabNameChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((MyReportTabHeader) d).OnTabNameChanged();
        }

        #endregion

        #region PropertiesChanged

        /// <summary>
        /// Runs on every change of ReportPreviewModel, including a change to null. SetBinding
        /// replaces the earlier binding on each bar property, so only the latest model drives the
        /// bar.
        /// </summary>
        private void OnLinkPreviewModelChanged()
        {
            this.ProgressBar.SetBinding(VisibilityProperty, new Binding("ProgressVisibility") { Source = ReportPreviewModel, Converter = new BoolToVisibilityConverter() });
            this.ProgressBar.SetBinding(RangeBase.MaximumProperty, new Binding("ProgressMaximum") { Source = ReportPreviewModel });
            // OneWay for the same reason as in the constructor: the bar's clamped value must not
            // be written back into the model.
            this.ProgressBar.SetBinding(RangeBase.ValueProperty, new Binding("ProgressValue") { Source = ReportPreviewModel, Mode = System.Windows.Data.BindingMode.OneWay });
        }

        private void OnTabNameChanged()
        {
            // The name is copied rather than bound, so the text block changes only through this
            // callback.
            this.TextBlockTabName.Text = TabName;
        }

        #endregion
    }
}
