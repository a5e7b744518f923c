// Stand-in: compile-time stand-in for the DevExpress WPF library: members the code of 003 uses.
// They hold values only.
using System;
using System.Windows;

namespace DevExpress.Xpf.Editors
{
    public partial class TextEdit
    {
        public object Content { get; set; }
    }

    public partial class SpinEdit
    {
        public bool AllowRoundOutOfRangeValue { get; set; }
    }

    public partial class ProgressBarEdit
    {
        public bool ShowText { get; set; }
    }
}

namespace DevExpress.Xpf.Grid
{
    public class BaseContainerValidateEditorEventArgs : EventArgs
    {
        public object Value { get; set; }
        public bool IsValid { get; set; }
    }
}

namespace DevExpress.Xpf.Editors.DataPager
{
    // The view a DataPager pages through: the items of the list it was made from.
    public class PagedCollectionView : System.Collections.Generic.IEnumerable<object>
    {
        private readonly System.Collections.Generic.List<object> items = new System.Collections.Generic.List<object>();

        public PagedCollectionView(System.Collections.IEnumerable source)
        {
            if (source != null)
                foreach (object item in source) items.Add(item);
        }

        public System.Collections.Generic.IEnumerator<object> GetEnumerator() { return items.GetEnumerator(); }
        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() { return items.GetEnumerator(); }
    }
}

namespace DevExpress.Xpf.Docking
{
    public partial class BaseLayoutItem
    {
        public object Caption { get; set; }
        public object TabCaption { get; set; }
    }

    public partial class DocumentGroup
    {
        public event DevExpress.Xpf.Docking.Base.SelectedItemChangedEventHandler SelectedItemChanged;
    }
}

namespace DevExpress.Xpf.Ribbon
{
    public partial class RibbonControl
    {
        public bool IsMinimized { get; set; }
    }
}

namespace DevExpress.Xpf.Charts
{
    public partial class Series
    {
        public System.Collections.ObjectModel.ObservableCollection<SeriesPoint> Points { get; } = new System.Collections.ObjectModel.ObservableCollection<SeriesPoint>();
    }
}

namespace DevExpress.Xpf.Grid
{
    public partial class GridControl
    {
        /// <summary>
        /// Returns the list index unchanged in this stub, whereas in DevExpress a row handle
        /// follows the grid's current sorting and grouping, so the two can differ.
        /// </summary>
        public int GetHandleByListIndex(int listIndex) { return listIndex; }
    }
}

namespace DevExpress.XtraReports.UI
{
    public partial class XtraReport : DevExpress.XtraReports.IReport
    {
        public DevExpress.XtraReports.Parameters.ParameterCollection Parameters { get; } = new DevExpress.XtraReports.Parameters.ParameterCollection();
        /// <summary>
        /// Ignores its arguments and builds nothing here, whereas DevExpress generates the report's
        /// pages.
        /// </summary>
        public void CreateDocument(params object[] args) { }
    }
}

namespace DevExpress.XtraReports.UI
{
    public class XRControlCollection : System.Collections.ObjectModel.Collection<XRControl>
    {
        public void AddRange(XRControl[] controls)
        {
            foreach (XRControl control in controls) Add(control);
        }
    }
}

namespace DevExpress.Xpf.Printing
{
    public partial class ReportServicePreviewModel
    {
        public string ServiceUri { get; set; }
    }
}

namespace DevExpress.XtraReports.Parameters
{
    public class Parameter
    {
        public string Name { get; set; }
        public object Value { get; set; }
        public bool Visible { get; set; }
    }

    // A report's parameters by name; a name not held yet is added, so callers may set its value.
    public class ParameterCollection : System.Collections.ObjectModel.Collection<Parameter>
    {
        public Parameter this[string name]
        {
            get
            {
                foreach (Parameter p in this)
                    if (p.Name == name) return p;
                Parameter added = new Parameter { Name = name, Visible = true };
                Add(added);
                return added;
            }
        }
    }
}
