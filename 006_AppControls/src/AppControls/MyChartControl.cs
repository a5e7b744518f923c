/*
 * Builds a 3D pie (donut) or bar chart with a side panel of settings, fixed by the MyChartType
 * passed to the constructor. The constructor builds the chart first (diagram, series, titles,
 * legend, intro animation), then the layout that places the chart next to a settings panel, so the
 * panel can hold references to the series. Most handlers branch on _MyChartType, and many fields
 * stay null for one chart type. For pies, a short click on a slice animates it out or back, and a
 * storyboard plays the zoom-and-rotate intro. The Chart Tool editor steps through _ItemsOfList and
 * exports the chart in the chosen format. Dispose detaches the handlers and empties the visual
 * tree.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.Windows.Media;
using System.Windows.Shapes;

using DevExpress.Xpf.Charts;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.LayoutControl;

using Model;

namespace AppControls
{
    public partial class MyChartControl : UserControl, IDisposable
    {
        /// <summary>
        /// Longest press in milliseconds that still counts as a click on a pie slice; IsMenuClick
        /// compares the time between MouseDown and MouseUp against it.
        /// </summary>
        private const int ExplodeDelay = 200;
        private MyChartType _MyChartType;
        /// <summary>
        /// Set on each chart MouseDown (pie only) and read by IsMenuClick on the following MouseUp.
        /// </summary>
        private DateTime _LastMouseDown;
        /// <summary>
        /// Both explode animations are built once for pie charts and reused for every clicked
        /// slice; each click sets their target to the new point.
        /// </summary>
        private DoubleAnimation _ExplodeAnimationUndo;
        private DoubleAnimation _ExplodeAnimation;
        private string _DefaultArgument;
        /// <summary>
        /// Backing delegate for the BarChart_Click event, raised when the bar-chart icon grid is
        /// clicked.
        /// </summary>
        private BarChartClick_EventHandler _BarChart_Click;

        private ChartControl _ChartControl = null;
        private PieSeries3D _PieSeries3D = null;
        private XYDiagram3D _XYDiagram3D = null;
        private BarSeries3D _BarSeries3D = null;
        private SeriesLabel _SeriesLabel = null;
        private Title _Title = null;
        private ComboBoxEdit _ComboBoxLabel = null;
        private ComboBoxEdit _ComboBoxTopArgument = null;
        private ListBoxEdit _ListBoxModel = null;
        private ButtonEdit _ButtonEditItems = null;
        private ButtonInfo _ButtonLeft = null;
        private ButtonInfo _ButtonRight = null;
        private ButtonInfo _ButtonApply = null;
        private CheckEdit _CheckVisible = null;
        private CheckEdit _CheckLegend = null;
        /// <summary>
        /// Icon grid shown in the pie layout; it is created lazily by Create_BarChartButton, either
        /// from Create_Layout or from the ShowBarChartButton setter.
        /// </summary>
        Grid _BarChartGrid = null;
        /// <summary>
        /// Position in _ItemsOfList shown in the Chart Tool editor; written only through
        /// _ChartItemsIndex, which keeps it between 0 and Count - 1.
        /// </summary>
        private int _IndexItem = 0;
        /// <summary>
        /// Export choices for the Chart Tool editor; the strings must match the case labels in
        /// _ButtonApply_Click exactly, or the click falls back to the JPEG filter and exports
        /// nothing.
        /// </summary>
        private List<string> _ItemsOfList = new List<string>()
        {
            "initial size"
            , "Pdf"
            , "Word"
            , "Jpg"
            , "Html"
        };
        public MyChartControl(MyChartType ChartType)
        {
            // The type must be stored first because Init_ChartControl and Create_Layout both
            // branch on it.
            _MyChartType = ChartType;
            // Loaded is used for checks that need the caller's property values, which are only set
            // after construction.
            this.Loaded += MyPie3DDonut_Loaded;
            _ChartControl = new ChartControl();
            // The chart must be fully built before Create_Layout adds _ChartControl to the layout.
            Init_ChartControl();
            _ChartControl.QueryChartCursor += _ChartControl_QueryChartCursor;
            Create_Layout();
            // Slice explode animations, click detection and the intro storyboard apply to pie
            // charts only.
            if (_MyChartType == MyChartType.Pie)
            {
                _ExplodeAnimationUndo = new DoubleAnimation()
                {
                    To = 0,                    
                    Duration = new System.TimeSpan(0, 0, 0, 0, 500)
                };
                _ExplodeAnimation = new DoubleAnimation()
                {
                    To = 0.2,                    
                    Duration = new System.TimeSpan(0, 0, 0, 0, 500)
                };
                _ChartControl.MouseDown += _ChartControl_MouseDown;
                _ChartControl.MouseUp += _ChartControl_MouseUp;
                // The intro storyboard drives the Progress of the "Animation" record registered in
                // Create_Animation, so the pie zooms and rotates into place when it appears.
                Storyboard storyboard = CreateStoryBoard();
                if (storyboard != null)
                    storyboard.Begin(_ChartControl);
            }
        }
        public PieLabelPosition LabelPosition
        {
            // Reads the position attached to the shared series label; _SeriesLabel is set for both
            // chart types in Create_Diagram.
            get { return PieSeries.GetLabelPosition(_SeriesLabel); }
            set
            {
                if (_SeriesLabel != null)
                    PieSeries.SetLabelPosition(_SeriesLabel, value);                
            }
        }
        public List<ComboBoxData> ArgumentSource
        {
            // Returns null when the items source is not a List<ComboBoxData>.
            get { return this._ComboBoxTopArgument.ItemsSource as List<ComboBoxData>; }
            set
            {
                // A non-null list fills the Argument selector; null turns the selector into a
                // read-only box with no drop-down button.
                if (value != null)
                {
                    if (_ComboBoxTopArgument != null)
                    {
                        // Each non-null assignment attaches the handler again before the items are
                        // set, so the selection made next already reaches the pie series and
                        // title.
                        _ComboBoxTopArgument.SelectedIndexChanged += _ComboBoxTopArgument_SelectedIndexChanged;
                        _ComboBoxTopArgument.ItemsSource = value;
                        // DefaultArgument must be set before ArgumentSource for it to take effect;
                        // it is matched against the items' ValueMember. Without it, the first item
                        // is selected.
                        if (!String.IsNullOrWhiteSpace(DefaultArgument))
                            _ComboBoxTopArgument.EditValue = DefaultArgument;
                        else
                            _ComboBoxTopArgument.SelectedIndex = 0;
                    }
                }
                else
                {
                    if (_ComboBoxTopArgument != null)
                    {
                        _ComboBoxTopArgument.AllowDefaultButton = false;
                        _ComboBoxTopArgument.IsReadOnly = true;
                    }
                }
            }
        }
        public object ChartSource
        {
            get { return _ChartControl.DataSource; }
            set
            {                
                // Null is ignored, so assigning null keeps the previous data source.
                if (value != null)
                {
                    _ChartControl.DataSource = value;
                }
            }
        }
        public string ChartSeriesDataMember
        {
            // Only bar charts create _XYDiagram3D; on a pie chart this property dereferences null.
            get { return this._XYDiagram3D.SeriesDataMember; }
            set { this._XYDiagram3D.SeriesDataMember = value; }
        }
        public string ChartArgumentDataMember
        {
            get
            {
                // Pie charts use the pie series; every other type reads the bar series.
                if (this._MyChartType == MyChartType.Pie)
                    return this._PieSeries3D.ArgumentDataMember;
                else
                    return this._BarSeries3D.ArgumentDataMember;
            }
            set
            {
                // The setter ignores chart types other than Pie and Bar.
                if (this._MyChartType == MyChartType.Pie)
                    this._PieSeries3D.ArgumentDataMember = value;
                else if (this._MyChartType == MyChartType.Bar)
                    this._BarSeries3D.ArgumentDataMember = value;
            }
        }
        public string ChartValueMember
        {
            get
            {
                if (this._MyChartType == MyChartType.Pie)
                    return this._PieSeries3D.ValueDataMember;
                else
                    return this._BarSeries3D.ValueDataMember;
            }
            set
            {
                // For pie charts this value is replaced whenever the Argument selector changes
                // (see _ComboBoxTopArgument_SelectedIndexChanged).
                if (this._MyChartType == MyChartType.Pie)
                    this._PieSeries3D.ValueDataMember = value;
                else if (this._MyChartType == MyChartType.Bar)
                    this._BarSeries3D.ValueDataMember = value;
            }
        }
        public string ChartTitle
        {
            // Convert.ToString gives an empty string when Content is null.
            get { return Convert.ToString(this._Title.Content); }
            set { this._Title.Content = value; }
        }
        public string BarChartToolTipPointPattern
        {
            get
            {
                // Pie charts have no bar series, so the getter returns an empty string and the
                // setter does nothing.
                if (this._BarSeries3D != null)
                    return _BarSeries3D.ToolTipPointPattern;
                else
                    return "";
            }
            set
            {
                if (this._BarSeries3D != null)
                    _BarSeries3D.ToolTipPointPattern = value;
            }
        }
        public string DefaultArgument
        {
            get
            {
                return _DefaultArgument;
            }
            set
            {
                _DefaultArgument = value;
            }
        }
        public Visibility ShowBarChartButton
        {
            get
            {
                // Requires the grid to exist: it exists for pie charts from Create_Layout, and for
                // other types only after the setter has run once.
                return _BarChartGrid.Visibility;
            }
            set
            {
                // The grid joins the layout only in Create_Layout's pie branch.
                if (_BarChartGrid == null) Create_BarChartButton();
                _BarChartGrid.Visibility = value;
            }
        }
        private int _ChartItemsIndex
        {
            get { return _IndexItem; }
            set
            {
                // Routed through Set_ChartItemsIndex, which clamps the value and refreshes the
                // editor text and arrow buttons.
                Set_ChartItemsIndex(value);
            }
        }
        //**********************************************
        public event BarChartClick_EventHandler BarChart_Click
        {
            // Handlers receive the icon grid as sender and the mouse event args.
            add { _BarChart_Click += value; }
            remove { _BarChart_Click -= value; }
        }

        void MyPie3DDonut_Loaded(object sender, RoutedEventArgs e)
        {
            // Unsubscribing first makes this run only once, even if the control is unloaded and
            // loaded again.
            this.Loaded -= MyPie3DDonut_Loaded;
            // SizeChanged is attached only after load, so the automatic label position starts
            // working once the control is shown.
            this.SizeChanged += MyChartControl_SizeChanged;
            // Brings the Chart Tool editor text and arrow states in line with _IndexItem.
            Refresh_DataItems();
            string Message = String.Empty;
            // Builds a warning for each missing mapping. With both missing, the text is "No
            // Argument Setting", a newline, then "No Value Setting".
            if (String.IsNullOrWhiteSpace(ChartArgumentDataMember)) Message = "No Argument Setting" + Environment.NewLine;
            if (String.IsNullOrWhiteSpace(ChartValueMember)) Message += "No Value Setting";
            if (!String.IsNullOrWhiteSpace(Message))
            {
                // The returned box is not used further; only the message matters.
                MyMessageBox msg = MyMessageHelper.ShowMessage(Message, null);
            }
        }
        void MyChartControl_SizeChanged(object sender, SizeChangedEventArgs e)
        {
            // Each resize overrides the label position the user picked: 700 or less selects index
            // 2 (Inside), wider selects index 0 (TwoColumns), following the item order set in
            // Create_Layout.
            double Width = this.ActualWidth;
            if (Width <= 700)
                _ComboBoxLabel.SelectedIndex = 2;
            else
                _ComboBoxLabel.SelectedIndex = 0;
        }
        void _ComboBoxLabel_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Null checks cover the time during Dispose and the moment before the items are set.
            if (_ComboBoxLabel != null && _ComboBoxLabel.SelectedItem != null)
                this.LabelPosition = (PieLabelPosition)_ComboBoxLabel.SelectedItem;
        }
        /// <summary>
        /// Applies the 3D model picked in the model list to the chart's series (the list holds
        /// the predefined pie or bar models, see Create_Layout). Written from its subscriptions;
        /// the source holds no body for it.
        /// </summary>
        void _ListBoxModel_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Nothing is selected while the items source is being replaced or cleared.
            if (_ListBoxModel == null || _ListBoxModel.SelectedItem == null) return;
            // The type check picks the series that matches the selected model, so a pie model
            // never reaches the bar series or the other way round.
            if (_PieSeries3D != null && _ListBoxModel.SelectedItem is Pie3DModel)
                this._PieSeries3D.Model = (Pie3DModel)_ListBoxModel.SelectedItem;
            else if (_BarSeries3D != null && _ListBoxModel.SelectedItem is Bar3DModel)
                this._BarSeries3D.Model = (Bar3DModel)_ListBoxModel.SelectedItem;
        }
        void _ComboBoxTopArgument_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Only pie charts react; selecting an argument redirects the pie's values to another
            // data member.
            if (_ComboBoxTopArgument != null && _ComboBoxTopArgument.SelectedItem != null && _PieSeries3D != null)
            {
                ComboBoxData Argument = _ComboBoxTopArgument.SelectedItem as ComboBoxData;
                // The series reads CValueMember, while the selector itself is keyed by ValueMember
                // (see Create_ComboBoxTopArgument).
                this._PieSeries3D.ValueDataMember = Argument.CValueMember;
                if (_Title != null)
                    this._Title.Content = "Total " + Argument.DisplayMember;
            }
        }
        private void _ButtonApply_Click(object sender, RoutedEventArgs e)
        {
            if (this._ButtonEditItems == null)
                return;
            // Default used when the editor text matches none of the cases below; the second switch
            // then matches nothing either, so no export happens.
            string Filter = "initial size|*.jpeg";
            switch (_ButtonEditItems.Text)
            {
                case "initial size":
                {
                    Filter = "initial size|*.jpeg";
                    break;
                }
                case "Pdf":
                {
                    Filter = "Pdf|*.pdf";
                    break;
                }
                case "Word":
                {
                    Filter = "Word|*.doc";
                    break;
                }
                case "Jpg":
                {
                    Filter = "Jpg|*.jpg";
                    break;
                }
                case "Html":
                {
                    Filter = "Html|*.html";
                    break;
                }
            }
            Microsoft.Win32.SaveFileDialog Save = new Microsoft.Win32.SaveFileDialog();
            // DefaultExt takes the first four characters of the filter; for example, "Word|*.doc"
            // gives "Word" and "Html|*.html" gives "Html".
            Save.DefaultExt = Filter.Substring(0, 4).Trim();
            Save.Filter = Filter;
            // The suggested file name is the current chart title.
            Save.FileName = Convert.ToString(this._Title.Content);
            // ShowDialog returns a nullable bool, so comparing with true treats a cancelled or
            // closed dialog as no export.
            if (Save.ShowDialog() == true)
            {                
                switch (_ButtonEditItems.Text)
                {                        
                    case "initial size":
                        {
                            // "initial size" and "Jpg" both write a JPEG scaled with
                            // ProportionalZoom.
                            _ChartControl.ExportToImage(Save.FileName, new DevExpress.XtraPrinting.ImageExportOptions() { Format = System.Drawing.Imaging.ImageFormat.Jpeg }, PrintSizeMode.ProportionalZoom);
                            break;
                        }
                    case "Pdf":
                        {
                            _ChartControl.ExportToPdf(Save.FileName, PrintSizeMode.ProportionalZoom);
                            break;
                        }
                    case "Word":
                        {
                            _ChartControl.ExportToDocx(Save.FileName, PrintSizeMode.ProportionalZoom);
                            break;
                        }
                    case "Jpg":
                        {
                            DevExpress.XtraPrinting.ImageExportOptions imageOptions = new DevExpress.XtraPrinting.ImageExportOptions();
                            imageOptions.Format = System.Drawing.Imaging.ImageFormat.Jpeg;
                            _ChartControl.ExportToImage(Save.FileName, imageOptions, PrintSizeMode.ProportionalZoom);
                            break;
                        }
                    case "Html":
                        {
                            _ChartControl.ExportToHtml(Save.FileName, PrintSizeMode.ProportionalZoom);
                            break;
                        }
                }
            }
            // Clears the dialog's settings after the export; the dialog is not reused.
            Save.FileName = null;
            Save.Filter = null;
            Save.DefaultExt = null;
            Save = null;
        }
        private void _ButtonRight_Click(object sender, RoutedEventArgs e)
        {
            // The clamp in Set_ChartItemsIndex stops the index at the last item. With 5 items, 4 +
            // 1 gives min(max(0, 5), 4) = 4.
            this._ChartItemsIndex = this._ChartItemsIndex + 1;
        }
        private void _ButtonLeft_Click(object sender, RoutedEventArgs e)
        {
            // The clamp stops the index at 0, so 0 - 1 stays 0.
            this._ChartItemsIndex = this._ChartItemsIndex - 1;
        }
        void _ChartControl_QueryChartCursor(object sender, QueryChartCursorEventArgs e)
        {
            if (_ChartControl == null)
                return;
            // A hand cursor only appears over a series point while the left button is up; during a
            // press the chart keeps its default cursor.
            ChartHitInfo hi = _ChartControl.CalcHitInfo(e.Position);
            if (hi != null && hi.SeriesPoint != null && System.Windows.Input.Mouse.PrimaryDevice.LeftButton == MouseButtonState.Released)
                e.Cursor = System.Windows.Input.Cursors.Hand;
        }
        void _ChartControl_MouseDown(object sender, System.Windows.Input.MouseButtonEventArgs e)
        {
            _LastMouseDown = DateTime.Now;
        }
        public void _ChartControl_MouseUp(object sender, MouseButtonEventArgs e)
        {
            // Hit testing uses a position relative to the chart, because CalcHitInfo works in
            // chart coordinates.
            ChartHitInfo hi = _ChartControl.CalcHitInfo(e.GetPosition(_ChartControl));
            // Only a release within ExplodeDelay of the last press toggles a slice. A press and
            // release 150 ms apart passes, while 250 ms apart is ignored.
            if (hi == null || hi.SeriesPoint == null || !IsMenuClick(DateTime.Now))
                return;
            // The slice's current distance decides the direction: any distance above 0 animates
            // back to 0, and 0 animates out to 0.2.
            double Distance = PieSeries.GetExplodedDistance(hi.SeriesPoint);
            Storyboard storyboard = new Storyboard();
            var To_MouseClick = Distance > 0 ? this._ExplodeAnimationUndo : this._ExplodeAnimation;
            storyboard.Children.Add(To_MouseClick);
            // The shared animation is pointed at the clicked point, and its ExplodedDistance
            // attached property becomes the animated value.
            Storyboard.SetTarget(To_MouseClick, hi.SeriesPoint);
            Storyboard.SetTargetProperty(To_MouseClick, new PropertyPath(PieSeries.ExplodedDistanceProperty));
            storyboard.Begin();
        }
        void _CheckVisible_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // Shows or hides series labels for the chart's type. The label-position combo follows,
            // since positions mean nothing without labels.
            if (_MyChartType == MyChartType.Pie && _PieSeries3D != null) this._PieSeries3D.LabelsVisibility = (bool)e.NewValue;
            else if (_MyChartType == MyChartType.Bar && _BarSeries3D != null) this._BarSeries3D.LabelsVisibility = (bool)e.NewValue;
            if (_ComboBoxLabel != null) this._ComboBoxLabel.IsEnabled = (bool)e.NewValue;
        }
        void _CheckLegend_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // Checked shows the legend, unchecked collapses it; Create_Legend starts it collapsed.
            if (_ChartControl != null) this._ChartControl.Legend.Visibility = (bool)e.NewValue ? Visibility.Visible : Visibility.Collapsed;
        }
        private void grdBarChart_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            // Raises BarChart_Click only when there are subscribers.
            if (_BarChart_Click != null) _BarChart_Click(sender, e);
        }
        private void Init_ChartControl()
        {
            // Replaces the instance made in the constructor, so every setting below goes to this
            // new chart.
            this._ChartControl = new ChartControl()
            {
                Background = null
            };
            try
            {
                // A name scope on the control lets Create_Animation register the animation record
                // by name, so the intro storyboard can find it through Storyboard.SetTargetName.
                NameScope.SetNameScope(this, new NameScope());
                _ChartControl.BorderThickness = new Thickness(0);
                this.IsManipulationEnabled = true;
                // Create_Title and Create_Legend fill the titles and legend; Create_Diagram must
                // run before anything that reads _PieSeries3D, _BarSeries3D or _SeriesLabel.
                Create_Optins();
                Create_Animation();
                Create_Diagram();
                Create_Title();
                Create_Legend();
            }
            catch (Exception ex)
            {
                // A failure while building is shown in a message box, and construction continues
                // with whatever parts were already created.
                MessageBoxResult result = MessageBox.Show(ex.Message);
            }
        }
        private void Create_Layout()
        {
            // Layout: a horizontal group puts the chart on the left and a settings column of at
            // most 200 pixels on the right. The column holds the optional icon, the check boxes,
            // the label position, the argument, the models and the chart tool.
            LayoutControl _LayoutControl = new LayoutControl();
            LayoutGroup _LayoutGroup_Main = new LayoutGroup()
            {
                Orientation = Orientation.Horizontal,                
            };
            LayoutGroup _LayoutGroup_Chart = new LayoutGroup();
            LayoutGroup _LayoutGroup_Left = new LayoutGroup()
            {
                Orientation = Orientation.Vertical,
                MaxWidth = 200
            };
            LayoutGroup _LayoutGroup_InLeft = new LayoutGroup()
            {
                VerticalAlignment = System.Windows.VerticalAlignment.Top
            };
            _LayoutGroup_Chart.Children.Add(this._ChartControl);
            _LayoutGroup_Main.Children.Add(_LayoutGroup_Chart);
            _LayoutGroup_Main.Children.Add(_LayoutGroup_Left);
            _LayoutControl.Children.Add(_LayoutGroup_Main);
            this.Content = _LayoutControl;
            if (_MyChartType == MyChartType.Pie)
            {
                // Pie charts put the bar-chart icon at the top of the settings column, followed by
                // an 8-pixel separator.
                if (_BarChartGrid == null)
                    Create_BarChartButton();
                GroupSeparator gp = new GroupSeparator()
                {
                    Height = 8,
                    VerticalAlignment = System.Windows.VerticalAlignment.Top
                };
                _LayoutGroup_Left.Children.Add(_BarChartGrid);
                _LayoutGroup_Left.Children.Add(gp);
            }
            //CheckVisible
            _CheckVisible = new CheckEdit()
            {
                Name = "CheckVisible"
                , Content = "Show Label"
                , Margin = new Thickness(0, 0, 0, 2)                
                , IsChecked = true
            };
            _CheckVisible.EditValueChanged += _CheckVisible_EditValueChanged;
            //CheckLegend
            _CheckLegend = new CheckEdit()
            {
                Name = "CheckLegend"
                , Content = "Show Legend"
                , Margin = new Thickness(5, 0, 0, 0)                
                , IsChecked = false
            };
            _CheckLegend.EditValueChanged += _CheckLegend_EditValueChanged;
            _LayoutGroup_InLeft.Children.Add(_CheckVisible);
            _LayoutGroup_InLeft.Children.Add(_CheckLegend);
            _LayoutGroup_Left.Children.Add(_LayoutGroup_InLeft);
            //Label Position
            GroupFrame _GroupFrame_PieLabel = new GroupFrame()
            {
                Name = "GroupFrame_PieLabel"                
                , Header = "Label Position"
                , Margin = new Thickness(0, 2, 0, 10)
                , VerticalAlignment = System.Windows.VerticalAlignment.Top
            };
            _ComboBoxLabel = new ComboBoxEdit()
            {
                StyleSettings = new RadioComboBoxStyleSettings()
            };
            // The handler is attached before the items and selection are set, so the first
            // selection (TwoColumns) already goes through LabelPosition.
            _ComboBoxLabel.SelectedIndexChanged += _ComboBoxLabel_SelectedIndexChanged;
            // Index order matters: MyChartControl_SizeChanged chooses index 0 (TwoColumns) or
            // index 2 (Inside).
            _ComboBoxLabel.ItemsSource = new List<PieLabelPosition>() { PieLabelPosition.TwoColumns, PieLabelPosition.Outside, PieLabelPosition.Inside };            
            _ComboBoxLabel.SelectedIndex = 0;
            _GroupFrame_PieLabel.Content = _ComboBoxLabel;
            _LayoutGroup_Left.Children.Add(_GroupFrame_PieLabel);
            //Argument
            GroupFrame _GroupFrame_ArgCV = new GroupFrame()
            {
                Name = "GroupFrame_ArgCV"                
                , Header = "Argument"
                , Margin = new Thickness(0, 2, 0, 10)
                , VerticalAlignment = System.Windows.VerticalAlignment.Top
            };
            // Creates the selector only once; its items come later through ArgumentSource.
            Create_ComboBoxTopArgument();
            _GroupFrame_ArgCV.Content = this._ComboBoxTopArgument;
            _LayoutGroup_Left.Children.Add(_GroupFrame_ArgCV);
            //App Models
            GroupFrame _GroupFrame_Model = new GroupFrame()
            {
                Name = "GroupFrame_Model"                
                , Header = "Models"
                , Margin = new Thickness(0, 2, 0, 10)
                , VerticalAlignment = System.Windows.VerticalAlignment.Top
            };
            _ListBoxModel = new ListBoxEdit()
            {
                ShowBorder = false,
                DisplayMember = "Name",
                StyleSettings = new RadioListBoxEditStyleSettings()
            };
            // Attached before the items are set, so the initial selection below already applies
            // its model to the series.
            _ListBoxModel.SelectedIndexChanged += _ListBoxModel_SelectedIndexChanged;

            switch (_MyChartType)
            {
                case MyChartType.Pie:
                    {
                        Pie3DModelsProvider _Pie3DModelsProvider = new Pie3DModelsProvider();
                        _ListBoxModel.ItemsSource = _Pie3DModelsProvider.Predefined3DModels;
                        // The pie starts with the third predefined model, which replaces the
                        // pentagon model set in Create_Diagram.
                        _ListBoxModel.SelectedIndex = 2;
                        break;
                    }
                case MyChartType.Bar:
                    {
                        // Bar charts hide the label-position and argument frames, start with
                        // labels unchecked and the legend checked, and select the first predefined
                        // bar model.
                        _GroupFrame_PieLabel.Visibility = _GroupFrame_ArgCV.Visibility = System.Windows.Visibility.Collapsed;
                        _CheckVisible.IsChecked = false;
                        _CheckLegend.IsChecked = true;
                        Bar3DModelsProvider _Bar3DModelsProvider = new Bar3DModelsProvider();
                        _ListBoxModel.ItemsSource = _Bar3DModelsProvider.Predefined3DModels;
                        _ListBoxModel.SelectedIndex = 0;
                        break;
                    }
            }
            _GroupFrame_Model.Content = _ListBoxModel;
            _LayoutGroup_Left.Children.Add(_GroupFrame_Model);
            //Save
            GroupFrame _GroupFrame_Toolbar = new GroupFrame()
            {
                Name = "GroupFrame_Toolbar",
                Header = "Chart Tool",
                Margin = new Thickness(0, 2, 0, 10)
                , VerticalAlignment = System.Windows.VerticalAlignment.Top
            };
            this._ButtonEditItems = new ButtonEdit()
            {
                IsTextEditable = false,
                AllowDefaultButton = false
            };
            this._ButtonLeft = new ButtonInfo()
            {
                ButtonKind = ButtonKind.Repeat,
                IsLeft = true,
                GlyphKind = GlyphKind.Left,
                ToolTip = "Left"
            };
            this._ButtonRight = new ButtonInfo()
            {
                ButtonKind = ButtonKind.Repeat,
                IsLeft = false,
                GlyphKind = GlyphKind.Right,
                ToolTip = "Right"
            };
            this._ButtonApply = new ButtonInfo()
            {
                ButtonKind = ButtonKind.Repeat,
                IsLeft = false,
                GlyphKind = GlyphKind.Apply,
                ToolTip = "Save"
            };
            // Refresh_ButtonState depends on this order: Buttons[0] is Left and Buttons[1] is
            // Right.
            _ButtonLeft.Click += _ButtonLeft_Click;
            _ButtonRight.Click += _ButtonRight_Click;
            _ButtonApply.Click += _ButtonApply_Click;
            _ButtonEditItems.Buttons.Add(_ButtonLeft);
            _ButtonEditItems.Buttons.Add(_ButtonRight);
            _ButtonEditItems.Buttons.Add(_ButtonApply);
            _GroupFrame_Toolbar.Content = _ButtonEditItems;
            _LayoutGroup_Left.Children.Add(_GroupFrame_Toolbar);
            // Shows "initial size" and disables Left, since the index starts at 0.
            Refresh_DataItems();
        }
        private void Create_BarChartButton()
        {
            // Clickable grid in the top right: a 24-by-24 white square with a path drawn over it,
            // scaled uniformly to the same size.
            _BarChartGrid = new Grid()
            {
                ToolTip = "BarChart",
                Cursor = System.Windows.Input.Cursors.Hand,
                VerticalAlignment = System.Windows.VerticalAlignment.Top,
                HorizontalAlignment = System.Windows.HorizontalAlignment.Right,
                Margin = new Thickness(0, 10, 25, 0)
            };
            // Clicking the grid raises BarChart_Click through grdBarChart_MouseLeftButtonDown.
            _BarChartGrid.MouseLeftButtonDown += grdBarChart_MouseLeftButtonDown;
            Rectangle rectangle = new Rectangle()
            {
                Fill = new SolidColorBrush(Colors.White)
            };
            Grid grid = new Grid()
            {
                Width = 24,
                Height = 24,
            };
            grid.Children.Add(rectangle);
            Path path = new Path()
            {
                Stretch = Stretch.Uniform,
                Fill = new SolidColorBrush(Colors.Black),
                Width = 24,
                Height = 24,
                RenderTransformOrigin = new Point(0.5, 0.5),                
            };
            path.Data = Geometry.Parse("F1 M 35.4165,45.9589L 41.0411,45.9589L 41.0411,59L 35.4165,59L 35.4165,45.9589 Z M 27.417,49.7057L 33.0415,49.7057L 33.0415,59L 27.417,59L 27.417,49.7057 Z M 19.4544,53.7831L 25.0789,53.7831L 25.0789,59L 19.4544,59L 19.4544,53.7831 Z M 11.5,55.2794L 17.1245,55.2794L 17.1245,59L 11.5,59L 11.5,55.2794 Z M 35.5663,21.7482L 41.1909,21.7482L 41.1909,36L 35.5663,36L 35.5663,21.7482 Z M 27.4171,25.9993L 33.0416,25.9993L 33.0416,36L 27.4171,36L 27.4171,25.9993 Z M 19.4502,30.6733L 25.0747,30.6733L 25.0747,36L 19.4502,36L 19.4502,30.6733 Z M 11.5171,32.683L 17.1416,32.683L 17.1416,36L 11.5171,36L 11.5171,32.683 Z M 35.5,12.9999L 41.1245,12.9999L 41.1245,20.5557L 35.5,12.9999 Z M 27.4171,17.2188L 33.0416,22.9999L 33.0416,24.2396L 27.4171,18.4366L 27.4171,17.2188 Z M 19.5,22.9999L 25.0833,17.3494L 25.0833,18.9999L 19.5,24.5102L 19.5,22.9999 Z M 11.5,24.9999L 17.1533,19.2366L 17.1533,20.9999L 11.5,26.5002L 11.5,24.9999 Z ");            
            _BarChartGrid.Children.Add(grid);
            _BarChartGrid.Children.Add(path);
        }
        private void Create_ComboBoxTopArgument()
        {
            // Repeated calls keep the existing selector.
            if (this._ComboBoxTopArgument == null)
            {
                this._ComboBoxTopArgument = new ComboBoxEdit()
                {
                    StyleSettings = new RadioComboBoxStyleSettings(),
                    DisplayMember = "DisplayMember",
                    ValueMember = "ValueMember"
                };
            }
        }
        private void Create_Optins()
        {
            if (this._ChartControl == null)
                return;
            // Only pie charts get relative tooltip positioning; bar charts keep the chart's
            // default tooltip options.
            if (this._MyChartType == MyChartType.Pie)
            {
                ToolTipOptions _ToolTipOptions = new ToolTipOptions();
                _ToolTipOptions.ToolTipPosition = new ToolTipRelativePosition();
                this._ChartControl.ToolTipOptions = _ToolTipOptions;
            }
        }
        private void Create_Animation()
        {
            if (this._MyChartType == MyChartType.Pie)
            {
                // Progress starts at 0 and is driven to 1 by the storyboard from CreateStoryBoard,
                // which finds the record by the registered name "Animation".
                ChartAnimationRecord animationRecord = new ChartAnimationRecord()
                {
                    Name = "Animation",
                    Progress = 0
                };

                RegisterName(animationRecord.Name, animationRecord);
                // The intro starts at 1% zoom, rotated -50 degrees about Y in YZX order, then
                // zooms to 100% and turns to X -40, Y 210 as Progress goes from 0 to 1.
                Diagram3DAnimation diagramAnimation = new Diagram3DAnimation()
                {
                    InitialZoomPercent = 1,
                    InitialRotation = new AnimationRotation() { Order = AnimationRotationOrder.YZX, AngleX = 0, AngleY = -50 }
                };
                Diagram3DZoomAction zoomAction = new Diagram3DZoomAction()
                {
                    FinalZoomPercent = 100
                };
                Diagram3DRotationAction rotationAction = new Diagram3DRotationAction()
                {
                    Rotation = new AnimationRotation() { AngleX = -40, AngleY = 210 }
                };
                diagramAnimation.Actions.Add(zoomAction);
                diagramAnimation.Actions.Add(rotationAction);
                animationRecord.Animations.Add(diagramAnimation);
                this._ChartControl.AnimationRecords.Add(animationRecord);
            }
            else if (this._MyChartType == MyChartType.Bar)
            {
                ChartAnimationRecord _ChartAnimationRecord = new ChartAnimationRecord();
                SeriesAnimation _SeriesAnimation = new SeriesAnimation();
                SeriesSeriesPointsAction _SeriesSeriesPointsAction = new SeriesSeriesPointsAction
                {
                    EqualSpeed = true,
                    Sequential = true,
                    DelayPercentage = 30
                };
                _SeriesAnimation.TargetSeries = this._BarSeries3D;
                _SeriesAnimation.Actions.Add(_SeriesSeriesPointsAction);
                _ChartAnimationRecord.Animations.Add(_SeriesAnimation);
            }
        }
        private void Create_Diagram()
        {
            if (this._MyChartType == MyChartType.Pie)
            {
                // A starting zoom of 1% matches the intro animation's initial zoom, so the pie
                // does not show full size before the intro starts.
                SimpleDiagram3D _SimpleDiagram3D = new SimpleDiagram3D()
                {
                    ZoomPercent = 1,
                };
                this._PieSeries3D = new PieSeries3D()
                {
                    Name = "PieChart",
                    ArgumentScaleType = ScaleType.Qualitative,
                    HoleRadiusPercent = 50,
                    DepthTransform = 1,
                    LabelsVisibility = true,
                    LegendTextPattern = "{A}"
                };
                Pie3DModelsProvider _Pie3DModelsProvider = new Pie3DModelsProvider();
                IEnumerable<Pie3DModel> Predefined3DModels = _Pie3DModelsProvider.Predefined3DModels;
                this._PieSeries3D.Model = _Pie3DModelsProvider.PredefinedPentagonPie3DModel;
                this._SeriesLabel = new SeriesLabel()
                {
                    Indent = 20,
                    RenderMode = LabelRenderMode.RectangleConnectedToCenter,
                    Name = "LabelSeries",
                    ResolveOverlappingMode = ResolveOverlappingMode.JustifyAllAroundPoint,
                    TextPattern = "{A}: {V}"
                };
                this._PieSeries3D.Label = this._SeriesLabel;
                _SimpleDiagram3D.Series.Add(this._PieSeries3D);
                this._ChartControl.Diagram = _SimpleDiagram3D;
                // Starts labels in two columns, matching index 0 of the label-position combo.
                PieSeries.SetLabelPosition(this._SeriesLabel, PieLabelPosition.TwoColumns);
            }
            else if (this._MyChartType == MyChartType.Bar)
            {
                // Bar charts use a series template, so the diagram creates one bar series per
                // distinct value of ChartSeriesDataMember. _BarSeries3D is that template, which is
                // why the data-member properties write to it.
                this._XYDiagram3D = new XYDiagram3D()
                {
                    Name = "XYDiagram3D",
                    SeriesPadding = 0.5,
                    SeriesDistance = 1,
                    ZoomPercent = 130,
                    VerticalScrollPercent = 10
                };
                this._SeriesLabel = new SeriesLabel()
                {
                    RenderMode = LabelRenderMode.CustomShape,
                    Name = "LabelSeries",
                    ResolveOverlappingMode = ResolveOverlappingMode.JustifyAllAroundPoint,
                    TextPattern = "{A}: {V}"
                };
                this._BarSeries3D = new BarSeries3D()
                {
                    Name = "BarSeries",
                    ArgumentScaleType = ScaleType.Qualitative,
                    LabelsVisibility = true,
                    Label = this._SeriesLabel
                };
                this._XYDiagram3D.SeriesTemplate = this._BarSeries3D;
                this._ChartControl.Diagram = this._XYDiagram3D;
            }
        }
        private void Create_Title()
        {
            if (this._MyChartType == MyChartType.Pie)
            {
                // Pie charts show a centred title, set by ChartTitle or the Argument selector, and
                // a silver subtitle docked at the bottom right.
                this._Title = new Title()
                {
                    HorizontalAlignment = System.Windows.HorizontalAlignment.Center,
                    FontSize = 24,
                    Name = "MyTitle"
                };
                Title _SubTitle = new Title()
                {
                    HorizontalAlignment = System.Windows.HorizontalAlignment.Right,
                    Dock = System.Windows.Controls.Dock.Bottom,
                    FontSize = 12,
                    Name = "MyTitle",
                    Foreground = new SolidColorBrush(Colors.Silver),
                    Margin = new Thickness(0, 10, 0, 0),
                    Content = "SubTitle"
                };
                this._ChartControl.Titles.Add(this._Title);
                this._ChartControl.Titles.Add(_SubTitle);
            }
            else if (this._MyChartType == MyChartType.Bar)
            {
                // For bar charts, _Title is not added to the chart's Titles, but it still backs
                // ChartTitle and the save dialog's default file name.
                this._Title = new Title()
                {
                    HorizontalAlignment = System.Windows.HorizontalAlignment.Center,
                    FontSize = 24,
                    Name = "MyTitle"
                };
            }
        }
        private void Create_Legend()
        {
            if (this._MyChartType == MyChartType.Pie || this._MyChartType == MyChartType.Bar)
            {
                // The legend starts collapsed, matching the unchecked Show Legend box of pie
                // charts.
                Legend legend = new Legend()
                {
                    Name = "Legend",
                    Background = new SolidColorBrush(Colors.Transparent),
                    HorizontalPosition = HorizontalPosition.Right,
                    Visibility = System.Windows.Visibility.Collapsed,
                    VerticalPosition = VerticalPosition.Bottom,
                    Orientation = Orientation.Vertical
                };
                this._ChartControl.Legend = legend;
            }
        }
        private Storyboard CreateStoryBoard()
        {
            Storyboard storyboard = new Storyboard();
            // Moves the animation record's Progress from 0.1 to 1 over two seconds, which plays
            // the pie's zoom and rotation intro.
            DoubleAnimation animation = new DoubleAnimation()
            {
                From = 0.1,
                To = 1,
                Duration = new Duration(TimeSpan.FromSeconds(2))
            };
            Storyboard.SetTargetName(animation, "Animation");
            Storyboard.SetTargetProperty(animation, new PropertyPath(ChartAnimationRecord.ProgressProperty));
            storyboard.Children.Add(animation);
            return storyboard;
        }
        private bool IsMenuClick(DateTime eventDateTime)
        {
            // Elapsed time since the last MouseDown. Pie charts only attach MouseDown, so it is
            // recorded only for them.
            return (eventDateTime - this._LastMouseDown).TotalMilliseconds < ExplodeDelay;
        }
        private void Set_ChartItemsIndex(int _Index)
        {
            // Clamps into [0, Count - 1] before refreshing. With 5 items, -1 becomes 0 and 7
            // becomes 4.
            this._IndexItem = Math.Min(Math.Max(0, _Index), this._ItemsOfList.Count - 1);
            Refresh_DataItems();
        }
        private void Refresh_DataItems()
        {
            Refresh_ButtonText();
            Refresh_ButtonState();
        }
        private void Refresh_ButtonText()
        {
            // Shows the current export choice; this text is what _ButtonApply_Click switches on.
            this._ButtonEditItems.EditValue = this._ItemsOfList[this._ChartItemsIndex];
        }
        private void Refresh_ButtonState()
        {
            (this._ButtonEditItems.Buttons[0] as ButtonInfo).IsEnabled = this._ChartItemsIndex > 0;
            (this._ButtonEditItems.Buttons[1] as ButtonInfo).IsEnabled = this._ChartItemsIndex < this._ItemsOfList.Count - 1;
        }
        /// <summary>
        /// Detaches every handler, then clears sources, templates and children, so the control
        /// cannot be used afterwards; property calls that reach the cleared fields will fail.
        /// </summary>
        public void Dispose()
        {
            this.SizeChanged -= MyChartControl_SizeChanged;
            if (this._ComboBoxLabel != null)
                this._ComboBoxLabel.SelectedIndexChanged -= _ComboBoxLabel_SelectedIndexChanged;
            if (this._ComboBoxTopArgument != null)
                this._ComboBoxTopArgument.SelectedIndexChanged -= _ComboBoxTopArgument_SelectedIndexChanged;
            if (this._ListBoxModel != null)
                this._ListBoxModel.SelectedIndexChanged -= _ListBoxModel_SelectedIndexChanged;
            if (this._ButtonLeft != null)
                this._ButtonLeft.Click -= _ButtonLeft_Click;
            if (this._ButtonRight != null)
                this._ButtonRight.Click -= _ButtonRight_Click;
            if (this._ButtonApply != null)
                this._ButtonApply.Click -= _ButtonApply_Click;
            if (this._ChartControl != null)
            {
                this._ChartControl.QueryChartCursor -= _ChartControl_QueryChartCursor;
                this._ChartControl.MouseDown -= _ChartControl_MouseDown;
                this._ChartControl.MouseUp -= _ChartControl_MouseUp;                
            }
            if (this._CheckVisible != null)
                this._CheckVisible.EditValueChanged -= _CheckVisible_EditValueChanged;
            if (this._CheckLegend != null)
                this._CheckLegend.EditValueChanged -= _CheckLegend_EditValueChanged;
            // Setting ArgumentSource to null while the selector still exists makes it read-only
            // and removes its drop-down button.
            this.ArgumentSource = null;
            this._DefaultArgument = null;
            this.DefaultArgument = null;
            if (this._ItemsOfList != null) this._ItemsOfList.Clear();
            this._ItemsOfList = null;
            this.ArgumentSource = null;
            if (this._ChartControl != null)
            {
                // _Title is cleared before ChartTitle is set, and both happen before the titles
                // list is emptied; these run only while the chart still exists.
                this._Title.Content = null;
                this._ChartControl.Titles.Clear();
                this.ChartTitle = null;
                this._PieSeries3D = null;
                this._XYDiagram3D = null;
                this._BarSeries3D = null;
                this._SeriesLabel = null;
                this._ChartControl.Legend = null;
                this._ChartControl.DataSource = null;
                this._ChartControl.Diagram.Series.Clear();
            }
            if (this._ComboBoxTopArgument != null)
            {
                this._ComboBoxTopArgument.ItemsSource = null;
                this._ComboBoxTopArgument.DisplayMember = null;
                this._ComboBoxTopArgument.ValueMember = null;
                this._ComboBoxTopArgument.DataContext = null;
                this._ComboBoxLabel.StyleSettings = null;
            }
            this._ComboBoxTopArgument = null;
            if (this._ComboBoxLabel != null)
            {
                this._ComboBoxLabel.ItemsSource = null;
                this._ComboBoxLabel.DisplayMember = null;
                this._ComboBoxLabel.ValueMember = null;
                this._ComboBoxLabel.DataContext = null;
                this._ComboBoxLabel.SelectedItem = null;
                this._ComboBoxLabel.StyleSettings = null;
            }
            this._ComboBoxLabel = null;
            if (this._ListBoxModel != null)
            {
                this._ListBoxModel.ItemsSource = null;
                this._ListBoxModel.DisplayMember = null;
                this._ListBoxModel.ValueMember = null;
                this._ListBoxModel.DataContext = null;
                this._ListBoxModel.SelectedItem = null;
                this._ListBoxModel.StyleSettings = null;
            }
            this._ListBoxModel = null;
            this._ButtonEditItems = null;
            this._ExplodeAnimationUndo = null;
            this._ExplodeAnimation = null;
            this._ButtonLeft = null;
            this._ButtonRight = null;
            this._ButtonApply = null;
            this._CheckVisible = null;
            this._CheckLegend = null;
            this._ChartControl = null;
            if (this._BarChartGrid != null)
                this._BarChartGrid.Children.Clear();
            this._BarChartGrid = null;
            // The control's content is found by walking its own visual tree, every GroupFrame's
            // content is detached, then the layout's children are removed.
            LayoutControl LayoutControlContent = MyExtendedMethods.FindControlByType<LayoutControl>(this);
            foreach (GroupFrame item in ControlFinder.FindAllChildren<GroupFrame>(this, null))
                item.Content = null;
            if (LayoutControlContent != null)
            {
                LayoutControlContent.DataContext = null;
                LayoutControlContent.Children.Clear();
            }
            LayoutControlContent = null;
        }

        /// <summary>
        /// Signature of the BarChart_Click event: the clicked grid as sender and the mouse event
        /// args.
        /// </summary>
        public delegate void BarChartClick_EventHandler(object sender, EventArgs e);
    }
}
