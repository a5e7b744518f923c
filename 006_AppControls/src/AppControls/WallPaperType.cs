/*
 * Four values; None is zero, so an unset field means None.
 */
namespace AppControls
{
    public enum WallPaperType
    {
        None,
        WallPaper1,
        WallPaper2,
        WallPaper3
    }
}
