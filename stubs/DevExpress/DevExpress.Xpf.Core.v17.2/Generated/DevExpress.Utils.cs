// Stand-in: compile-time stand-in for the DevExpress WPF library, written from the project's own uses.
// It holds values only; no rendering or behaviour.

namespace DevExpress.Utils
{
    public enum DefaultBoolean { True, False, Default }

    public partial class PointFloat
    {
        public PointFloat() { }
        public PointFloat(float x, float y) { }
    }
}
