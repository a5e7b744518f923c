using System;

namespace AppControls
{
    /// <summary>
    /// Stand-in: PrintPopup reads its messages and captions from this table, which is not part of
    /// the source, so every member throws NotSupportedException.
    /// </summary>
    internal static class LibraryMessages
    {
        const string NotInSource = "AppControls.LibraryMessages: the hidden message table is not part of the source.";

        internal static string IDS_EXCHANGE_REQUIRED { get { throw new NotSupportedException(NotInSource); } }
        internal static string IDS_FILENAME_REQUIRED_TO_PRINT { get { throw new NotSupportedException(NotInSource); } }
        internal static string IDS_LEDGERLINK { get { throw new NotSupportedException(NotInSource); } }
        internal static string IDS_SCREEN { get { throw new NotSupportedException(NotInSource); } }
        internal static string IDS_UDS { get { throw new NotSupportedException(NotInSource); } }
    }
}
