/*
 * Event data carrying an upload error message, which handlers can also overwrite.
 */
using System;

namespace DevExpress.Xpf.Controls
{
    public class UploadErrorEventArgs : EventArgs
    {
        public UploadErrorEventArgs(string message)
        {
            Message = message;
        }

        public string Message { get; set; }
    }
}
