using System;

namespace AppControls
{
    /// <summary>
    /// Stand-in: MyUploadControl reads the upload handler address formats and the server root from
    /// this table, which is not part of the source, so every member throws NotSupportedException.
    /// </summary>
    internal static class UploadInfo
    {
        const string NotInSource = "AppControls.UploadInfo: the hidden table of upload handlers is not part of the source.";

        internal static class PhotoImageDB
        {
            internal static string handler { get { throw new NotSupportedException(NotInSource); } }
            internal static string root { get { throw new NotSupportedException(NotInSource); } }
        }

        internal static class FilePhotoImageDB
        {
            internal static string handler { get { throw new NotSupportedException(NotInSource); } }
        }
    }
}
