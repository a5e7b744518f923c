// Stand-in: compile-time stand-in for the DevExpress WPF library, written from the project's own uses.
// It holds values only; no rendering or behaviour.

namespace DevExpress.Mvvm
{
    public partial class BindableBase
    {
    }

    public partial class ViewModelBase : DevExpress.Mvvm.BindableBase
    {
    }
}

namespace DevExpress.Mvvm.UI
{
    public partial class EventToCommand : System.Windows.FrameworkContentElement
    {
        public string EventName { get; set; }
        public System.Windows.Input.ICommand Command { get; set; }
    }
}
