// Stand-in: compile-time stand-in for Xceed.Wpf.Toolkit. Namespaces the project imports but takes no
// type from: one internal marker each, so the imports resolve.
namespace Xceed { internal static class NamespaceMarker { } }
namespace Xceed.Wpf { internal static class NamespaceMarker { } }
namespace Xceed.Wpf.Toolkit.Core { internal static class NamespaceMarker { } }
namespace Xceed.Wpf.Toolkit.Core.Input { internal static class NamespaceMarker { } }
namespace Xceed.Wpf.Toolkit.Core.Utilities { internal static class NamespaceMarker { } }
namespace Xceed.Wpf.Toolkit.Primitives { internal static class NamespaceMarker { } }
namespace Xceed.Wpf.Toolkit.PropertyGrid { internal static class NamespaceMarker { } }
