/*
 * Four values, Rotate0 to Rotate270; Rotate0, as zero, is the default.
 */
namespace System.Windows.Media.Imaging
{
    public enum Rotation
    {
        Rotate0,
        Rotate90,
        Rotate180,
        Rotate270
    }
}
