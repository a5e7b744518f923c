// Stand-in: compile-time stand-in for the DevExpress WPF library. Forwards the types XAML looks up in
// this assembly to DevExpress.Xpf.Core.v17.2, where the stand-in types live.
using System.Runtime.CompilerServices;

[assembly: TypeForwardedTo(typeof(DevExpress.Xpf.LayoutControl.DataLayoutControl))]
[assembly: TypeForwardedTo(typeof(DevExpress.Xpf.LayoutControl.FlowLayoutControl))]
[assembly: TypeForwardedTo(typeof(DevExpress.Xpf.LayoutControl.GroupBox))]
[assembly: TypeForwardedTo(typeof(DevExpress.Xpf.LayoutControl.GroupSeparator))]
[assembly: TypeForwardedTo(typeof(DevExpress.Xpf.LayoutControl.LayoutControl))]
[assembly: TypeForwardedTo(typeof(DevExpress.Xpf.LayoutControl.LayoutControlItem))]
[assembly: TypeForwardedTo(typeof(DevExpress.Xpf.LayoutControl.LayoutGroup))]
[assembly: TypeForwardedTo(typeof(DevExpress.Xpf.LayoutControl.LayoutGroupCollection))]
[assembly: TypeForwardedTo(typeof(DevExpress.Xpf.LayoutControl.LayoutGroupView))]
[assembly: TypeForwardedTo(typeof(DevExpress.Xpf.LayoutControl.LayoutItem))]
[assembly: TypeForwardedTo(typeof(DevExpress.Xpf.LayoutControl.LayoutItemLabelPosition))]
[assembly: TypeForwardedTo(typeof(DevExpress.Xpf.LayoutControl.LayoutItemLabelsAlignment))]
[assembly: TypeForwardedTo(typeof(DevExpress.Xpf.LayoutControl.Tile))]
[assembly: TypeForwardedTo(typeof(DevExpress.Xpf.LayoutControl.TileLayoutControl))]
[assembly: TypeForwardedTo(typeof(DevExpress.Xpf.LayoutControl.TileSize))]
