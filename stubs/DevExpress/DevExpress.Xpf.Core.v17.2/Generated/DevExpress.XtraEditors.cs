// Stand-in: compile-time stand-in for the DevExpress WPF library, written from the project's own uses.
// It holds values only; no rendering or behaviour.

namespace DevExpress.XtraEditors.DXErrorProvider
{
    public enum ErrorType { Critical, Information, None, Default, Warning }
}
