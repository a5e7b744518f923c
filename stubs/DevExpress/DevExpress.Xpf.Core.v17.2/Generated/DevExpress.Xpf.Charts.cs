// Stand-in: compile-time stand-in for the DevExpress WPF library, written from the project's own uses.
// It holds values only; no rendering or behaviour.

namespace DevExpress.Xpf.Charts
{
    public partial class ChartControl : System.Windows.Controls.Control
    {
        public object DataSource { get; set; }
        public System.Collections.ObjectModel.ObservableCollection<object> Titles { get; } = new System.Collections.ObjectModel.ObservableCollection<object>();
        /// <summary>
        /// Always returns null in this stub, so reading SeriesPoint from the result throws;
        /// DevExpress returns a hit-info object for the point.
        /// </summary>
        public DevExpress.Xpf.Charts.ChartHitInfo CalcHitInfo(System.Windows.Point point) { return default(DevExpress.Xpf.Charts.ChartHitInfo); }
        public DevExpress.Xpf.Charts.Diagram Diagram { get; set; }
        public DevExpress.Xpf.Charts.Legend Legend { get; set; }
        /// <summary>
        /// Never raised by this stub; DevExpress raises it so handlers can set the cursor shown
        /// over the chart.
        /// </summary>
        public event System.EventHandler<DevExpress.Xpf.Charts.QueryChartCursorEventArgs> QueryChartCursor;
        public DevExpress.Xpf.Charts.ToolTipOptions ToolTipOptions { get; set; }
        /// <summary>
        /// The export methods here ignore their arguments and write nothing, where DevExpress
        /// writes the chart to the given file or stream.
        /// </summary>
        public void ExportToHtml(params object[] args) { }
        public System.Collections.ObjectModel.ObservableCollection<object> AnimationRecords { get; } = new System.Collections.ObjectModel.ObservableCollection<object>();
        /// <summary>
        /// Empty in this stub; in DevExpress it plays the chart's animations.
        /// </summary>
        public void Animate() { }
        public void ExportToPdf(params object[] args) { }
        public void ExportToImage(params object[] args) { }
        public void ExportToDocx(params object[] args) { }
        public void ExportToXlsx(params object[] args) { }
    }

    public partial class PieSeries3D : DevExpress.Xpf.Charts.PieSeries
    {
        public string ValueDataMember { get; set; }
        public string ArgumentDataMember { get; set; }
        public bool LabelsVisibility { get; set; }
        public string LegendTextPattern { get; set; }
        public DevExpress.Xpf.Charts.ScaleType ArgumentScaleType { get; set; }
        public DevExpress.Xpf.Charts.Pie3DModel Model { get; set; }
        public DevExpress.Xpf.Charts.SeriesLabel Label { get; set; }
        public double HoleRadiusPercent { get; set; }
        public double DepthTransform { get; set; }
    }

    public partial class SeriesLabel : System.Windows.Controls.Control
    {
        public string TextPattern { get; set; }
        public DevExpress.Xpf.Charts.LabelRenderMode RenderMode { get; set; }
        public DevExpress.Xpf.Charts.ResolveOverlappingMode ResolveOverlappingMode { get; set; }
        public int Indent { get; set; }
    }

    public partial class ChartHitInfo
    {
        public DevExpress.Xpf.Charts.SeriesPoint SeriesPoint { get; set; }
    }

    public partial class PieSeries : DevExpress.Xpf.Charts.Series
    {
        /// <summary>
        /// Null here, where DevExpress registers a real attached property, so passing this field to
        /// SetValue or a binding fails.
        /// </summary>
        public static readonly System.Windows.DependencyProperty ExplodedDistanceProperty = null;
        public static void SetLabelPosition(DevExpress.Xpf.Charts.SeriesLabel label, DevExpress.Xpf.Charts.PieLabelPosition position) { }
        /// <summary>
        /// Ignores what SetLabelPosition was given and always returns TwoColumns, the enum's first
        /// member.
        /// </summary>
        public static DevExpress.Xpf.Charts.PieLabelPosition GetLabelPosition(DevExpress.Xpf.Charts.SeriesLabel label) { return default(DevExpress.Xpf.Charts.PieLabelPosition); }
        /// <summary>
        /// Always 0 here, whatever distance was set on the point.
        /// </summary>
        public static double GetExplodedDistance(DevExpress.Xpf.Charts.SeriesPoint point) { return default(double); }
    }

    public partial class BarSeries3D : DevExpress.Xpf.Charts.Series
    {
        public bool LabelsVisibility { get; set; }
        public string ArgumentDataMember { get; set; }
        public string ValueDataMember { get; set; }
        public string ToolTipPointPattern { get; set; }
        public DevExpress.Xpf.Charts.SeriesLabel Label { get; set; }
        public DevExpress.Xpf.Charts.ScaleType ArgumentScaleType { get; set; }
        public DevExpress.Xpf.Charts.Bar3DModel Model { get; set; }
    }

    public partial class ChartAnimationRecord
    {
        public System.Collections.ObjectModel.ObservableCollection<object> Animations { get; } = new System.Collections.ObjectModel.ObservableCollection<object>();
        public string Name { get; set; }
        public double Progress { get; set; }
        public static readonly System.Windows.DependencyProperty ProgressProperty = null;
    }

    public enum PieLabelPosition { TwoColumns, Inside, Outside }

    public partial class XYDiagram3D : DevExpress.Xpf.Charts.Diagram
    {
        public string SeriesDataMember { get; set; }
        public double SeriesPadding { get; set; }
        public DevExpress.Xpf.Charts.Series SeriesTemplate { get; set; }
        public double ZoomPercent { get; set; }
        public double SeriesDistance { get; set; }
        public double VerticalScrollPercent { get; set; }
    }

    public partial class Diagram3DAnimation
    {
        public System.Collections.ObjectModel.ObservableCollection<object> Actions { get; } = new System.Collections.ObjectModel.ObservableCollection<object>();
        public DevExpress.Xpf.Charts.AnimationRotation InitialRotation { get; set; }
        public double InitialZoomPercent { get; set; }
    }

    public partial class QueryChartCursorEventArgs : System.Windows.RoutedEventArgs
    {
        public System.Windows.Input.Cursor Cursor { get; set; }
        public System.Windows.Point Position { get; set; }
    }

    public partial class SimpleDiagram3D : DevExpress.Xpf.Charts.Diagram
    {
        public double ZoomPercent { get; set; }
        public System.Collections.ObjectModel.ObservableCollection<object> Series { get; } = new System.Collections.ObjectModel.ObservableCollection<object>();
    }

    public partial class SeriesAnimation
    {
        public DevExpress.Xpf.Charts.Series TargetSeries { get; set; }
        public System.Collections.ObjectModel.ObservableCollection<object> Actions { get; } = new System.Collections.ObjectModel.ObservableCollection<object>();
    }

    public enum ResolveOverlappingMode { JustifyAllAroundPoint }

    public partial class Diagram3DRotationAction
    {
        public DevExpress.Xpf.Charts.AnimationRotation Rotation { get; set; }
    }

    public partial class Bar3DModelsProvider
    {
        public object Predefined3DModels { get; set; }
    }

    public partial class PieSeries2D : DevExpress.Xpf.Charts.PieSeries
    {
        public string ValueDataMember { get; set; }
        public string ArgumentDataMember { get; set; }
    }

    public enum ScaleType { Qualitative }

    public partial class ToolTipOptions
    {
        public object ToolTipPosition { get; set; }
    }

    public enum LabelRenderMode { CustomShape, RectangleConnectedToCenter }

    public partial class Diagram3DZoomAction
    {
        public double FinalZoomPercent { get; set; }
    }

    public partial class Pie3DModel
    {
    }

    public partial class PentagonPie3DModel : DevExpress.Xpf.Charts.Pie3DModel
    {
    }

    public enum ToolTipRelativePosition { None }

    [System.Windows.Markup.ContentProperty("Series")]
    public partial class SimpleDiagram2D : DevExpress.Xpf.Charts.Diagram
    {
        public System.Collections.ObjectModel.ObservableCollection<object> Series { get; } = new System.Collections.ObjectModel.ObservableCollection<object>();
    }

    public partial class AxisX2D : System.Windows.Controls.Control
    {
    }

    public partial class BarStackedSeries2D : DevExpress.Xpf.Charts.Series
    {
    }

    public partial class AxisY2D : System.Windows.Controls.Control
    {
    }

    public partial class Bar2DSlideFromLeftAnimation : System.Windows.FrameworkContentElement
    {
    }

    public partial class XYDiagram2D : DevExpress.Xpf.Charts.Diagram
    {
    }

    public partial class Diagram : System.Windows.Controls.Control
    {
    }

    public partial class Legend : System.Windows.Controls.Control
    {
    }

    public partial class Title : System.Windows.Controls.ContentControl
    {
    }

    public partial class Series : System.Windows.Controls.Control
    {
    }

    public partial class SeriesPoint
    {
    }

    public partial class Bar3DModel
    {
    }
}
