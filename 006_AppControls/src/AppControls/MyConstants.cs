using System;

namespace AppControls
{
    /// <summary>
    /// Stand-in: MyBackStage compares tooltips with a text from this table, which is not part of
    /// the source, so the member throws NotSupportedException.
    /// </summary>
    internal static class MyConstants
    {
        internal static string DefaultToolTip
        {
            get { throw new NotSupportedException("AppControls.MyConstants: the hidden string table is not part of the source."); }
        }
    }
}
