using System;

namespace AppControls
{
    /// <summary>
    /// Stand-in: BaseControl and its helpers read these texts from the Constants table, which is not
    /// part of the source, so every member throws NotSupportedException.
    /// </summary>
    internal static class Constants
    {
        const string NotInSource = "AppControls.Constants: the hidden string table is not part of the source.";

        internal static string InternalError_On_BaseControl_BackEndInterface { get { throw new NotSupportedException(NotInSource); } }
        internal static string LoadingIndicatorText { get { throw new NotSupportedException(NotInSource); } }
    }
}
