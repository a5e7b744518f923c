// Stand-in: compile-time stand-in for the DevExpress WPF library, written from the project's own uses.
// It holds values only; no rendering or behaviour.

namespace DevExpress.Office.Services
{
    public partial interface IUriStreamService
    {
        void RegisterProvider(DevExpress.Office.Services.IUriStreamProvider provider);
    }

    public partial interface IUriStreamProvider
    {
    }
}
