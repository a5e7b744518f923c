// Stand-in: compile-time stand-in for the DevExpress WPF library: more members and types the trial compile
// of the project's code (and the requests of the parts using it) asked for. They hold values only.
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;

namespace DevExpress.Xpf.Grid
{
    public partial class DataViewBase
    {
        public void MovePrevRow() { }
        public bool HasValidationError { get; set; }
    }

    public class GridColumnData : DependencyObject
    {
        public ColumnBase Column { get; set; }
        public object Value { get; set; }
    }

    public class CellContentPresenter : ContentControl
    {
    }
}

namespace DevExpress.Xpf.Editors
{
    public partial class TextEdit
    {
        public string EditText { get; set; }
        public string SelectedText { get; set; }
    }

    public partial class DateEdit
    {
        public bool ShowClearButton { get; set; }
    }
}

namespace DevExpress.Xpf.Editors.Settings
{
    public partial class LookUpEditSettingsBase
    {
        public System.Windows.Controls.ControlTemplate PopupContentTemplate { get; set; }
        public double PopupMinHeight { get; set; }
        public double PopupMinWidth { get; set; }
        public bool IsPopupAutoWidth { get; set; }
        public VerticalAlignment VerticalContentAlignment { get; set; }
    }
}

namespace DevExpress.Xpf.Ribbon
{
    public partial class BackstageViewControl
    {
        protected virtual void OnTabKeyDown() { }
    }
}

namespace DevExpress.Xpf.Bars
{
    public partial class GalleryItem
    {
        public object Caption { get; set; }
    }
}

namespace DevExpress.Xpf.Core
{
    public partial class ThemeChangedRoutedEventArgs
    {
        public ThemeChangedRoutedEventArgs() { }
        public ThemeChangedRoutedEventArgs(string themeName) { ThemeName = themeName; }
        public string ThemeName { get; }
    }

    public partial class DXWindow
    {
        public bool ShowTitle { get; set; }
    }

    public interface IWorkspaceManager
    {
        TransitionEffect TransitionEffect { get; set; }
        void ApplyWorkspace(string name);
    }
}

namespace DevExpress.Xpf.Charts
{
    public enum PredefinedElementKind { }

    public abstract class Base3DModelsProvider<T>
    {
        public IEnumerable<T> Predefined3DModels { get { return new T[0]; } }
        protected virtual IEnumerable<PredefinedElementKind> GetPredefinedKinds() { return new PredefinedElementKind[0]; }
    }

    public partial class Pie3DModel
    {
        public static IEnumerable<PredefinedElementKind> GetPredefinedKinds() { return new PredefinedElementKind[0]; }
    }
}

namespace DevExpress.DocumentServices.ServiceModel
{
    public partial interface IClientParameter
    {
        bool Visible { get; set; }
    }
}

namespace DevExpress.DocumentServices.ServiceModel.Client
{
    public class ReportServiceClient : IReportServiceClient
    {
        public ReportServiceClient(IAsyncReportService channel) { }
    }
}
