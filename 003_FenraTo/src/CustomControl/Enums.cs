/*
 * Button kinds and pager sizes for custom controls, numbered explicitly so each value stays fixed
 * if the members are reordered.
 */
namespace FenraTo.CustomControl
{
    public enum ButtonType
    {
        None = 0,
        Add = 1,
        Save = 2,
        Edit = 3,
        Delete = 4,
        Search = 5,
        Excel = 6,
        Cancel = 7,
        Mail = 8,
        Refresh = 9,
        Print = 10,
        Export = 11,
        Browse = 12
    }

    public enum PagerSize
    {
        Normal = 0,
        Small = 1,
        Large = 2
    }
}
