using System;

namespace AppControls
{
    /// <summary>
    /// BaseControl's texts. The internal-error text is not part of the source, so it throws
    /// NotSupportedException. The loading text is empty: MyLoadingPanel then shows its own default
    /// message, which is the text BaseControl restores when a screen leaves its loading state.
    /// </summary>
    internal static class Constants
    {
        const string NotInSource = "AppControls.Constants: the hidden string table is not part of the source.";

        internal static string InternalError_On_BaseControl_BackEndInterface { get { throw new NotSupportedException(NotInSource); } }
        internal static string LoadingIndicatorText { get { return string.Empty; } }
    }
}
