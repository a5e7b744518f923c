// Stand-in: compile-time stand-in for the DevExpress WPF library. Forwards the types XAML looks up in
// this assembly to DevExpress.Xpf.Core.v17.2, where the stand-in types live.
using System.Runtime.CompilerServices;

[assembly: TypeForwardedTo(typeof(DevExpress.Xpf.RichEdit.RichEditControl))]
[assembly: TypeForwardedTo(typeof(DevExpress.Xpf.RichEdit.RichEditControlProvider))]
[assembly: TypeForwardedTo(typeof(DevExpress.Xpf.RichEdit.RichEditUICommand))]
[assembly: TypeForwardedTo(typeof(DevExpress.Xpf.RichEdit.UI.GalleryStyleItem))]
[assembly: TypeForwardedTo(typeof(DevExpress.Xpf.RichEdit.UI.InsertMergeFieldsBarSubItem))]
[assembly: TypeForwardedTo(typeof(DevExpress.Xpf.Office.UI.BarButtonColorEditItem))]
[assembly: TypeForwardedTo(typeof(DevExpress.Xpf.Office.UI.BarSplitButtonColorEditItem))]
