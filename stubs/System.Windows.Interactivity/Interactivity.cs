// Stand-in: compile-time stand-in for System.Windows.Interactivity, written from the project's own uses.
// It holds values only; nothing attaches or fires an action.
namespace System.Windows.Interactivity
{
    public abstract class TriggerAction<T> : DependencyObject where T : DependencyObject
    {
        protected T AssociatedObject { get; }
        protected abstract void Invoke(object parameter);
    }
}
