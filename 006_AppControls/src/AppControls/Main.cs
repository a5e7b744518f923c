using System;

namespace AppControls
{
    /// <summary>
    /// Stand-in: ButtonCollection reads the link button's tooltip from the Main resource table,
    /// which is not part of the source, so the member throws NotSupportedException.
    /// </summary>
    internal static class Main
    {
        internal static string Tooltip_CreateCopyLink
        {
            get { throw new NotSupportedException("AppControls.Main: the hidden resource table is not part of the source."); }
        }
    }
}
