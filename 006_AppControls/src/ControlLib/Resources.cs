using System;

namespace ControlLib
{
    /// <summary>
    /// Stand-in: MyMethods reads these colour-format strings from the ControlLib resource table,
    /// which is not part of the source, so every member throws NotSupportedException.
    /// </summary>
    internal static class Resources
    {
        const string NotInSource = "ControlLib.Resources: the hidden resource table is not part of the source.";

        internal static string FullOpacityColor { get { throw new NotSupportedException(NotInSource); } }
        internal static string RGB { get { throw new NotSupportedException(NotInSource); } }
        internal static string RGB_Transparent { get { throw new NotSupportedException(NotInSource); } }
        internal static string ConvertColorToRGB_EmptyStringAndX { get { throw new NotSupportedException(NotInSource); } }
    }
}
