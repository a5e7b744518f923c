using System;

namespace AppControls.Properties
{
    /// <summary>
    /// Stand-in: MyKeyBoardManager takes these action names from the project's resources, which
    /// are not part of the source, so every member throws NotSupportedException.
    /// </summary>
    internal static class Resources
    {
        const string NotInSource = "AppControls.Properties.Resources: the hidden resource table is not part of the source.";

        internal static string ShortCutSearch { get { throw new NotSupportedException(NotInSource); } }
        internal static string ActionFilter { get { throw new NotSupportedException(NotInSource); } }
        internal static string Voice { get { throw new NotSupportedException(NotInSource); } }
        internal static string Shortcut { get { throw new NotSupportedException(NotInSource); } }
    }
}
