using System;

namespace A
{
    /// <summary>
    /// Stand-in: SearchBox reads its separators and names from this hidden string table by number.
    /// The table is not part of the source, so the member throws NotSupportedException.
    /// </summary>
    internal static class c93c9090fce146c51ea49e0e5f6e5008f
    {
        internal static string ccd1c3805b5781de7957985d36787f8bd(int id)
        {
            throw new NotSupportedException("The hidden string table (A.c93c9090fce146c51ea49e0e5f6e5008f) is not part of the source.");
        }
    }
}
