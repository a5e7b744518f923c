/*
 * Three states; the four aliases equal Uploaded, so any comparison with them matches Uploaded.
 */
namespace DevExpress.Xpf.Controls
{
    public enum UploadDataState
    {
        Normal,
        Uploading,
        Uploaded,
        // the screens' names for Uploaded
        Finished = Uploaded, FinishedSuccessfully = Uploaded, UploadingSucceeded = Uploaded, Success = Uploaded
    }
}
