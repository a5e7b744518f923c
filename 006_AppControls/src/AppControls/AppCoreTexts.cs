using System;

namespace AppControls
{
    /// <summary>
    /// Stand-in: MemoryMethods reads control names from this numbered text table, which is not
    /// part of the source, so the member throws NotSupportedException.
    /// </summary>
    internal static class AppCoreTexts
    {
        internal static string GetCoreText(int id)
        {
            throw new NotSupportedException("AppControls.AppCoreTexts: the hidden text table is not part of the source.");
        }
    }
}
