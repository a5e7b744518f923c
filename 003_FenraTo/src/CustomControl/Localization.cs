// Stand-in: Localization.GetString(id) reads one of the program's hidden string tables by number, and
// that table is not part of the source. Its member throws NotSupportedException; nothing is decoded
// or put in its place.
namespace FenraTo.CustomControl
{
    internal static class Localization
    {
        internal static string GetString(int id)
        {
            throw new System.NotSupportedException("Localization.GetString(" + id + "): the hidden string table is not part of the source.");
        }
    }
}
