/*
 * Wraps a GarnoTo upload to "DalneMex.svc". Either constructor passes the data and a file name to
 * UploadFileChunk, then subscribes to its UploadCompleted event. That event is translated into
 * FileUploadCompleted with progress 100 on success, or into UploadError carrying the error text on
 * failure. Dispose unhooks the handler and drops the references, which ends the instance's use.
 */
using System;
using System.Net;
using System.Windows.Controls;
using System.IO;
using System.Windows.Interop;
using DevExpress.Xpf.Controls;

namespace FenraTo {  
    public class Uploader : ItemsControl {
        Random RandomNumber = new Random();
        WebClient _WebClient = null;
        GarnoTo mGarnoTo = null;
        public event EventHandler<UploadItemEventArgs> FileUploadCompleted;
        public event EventHandler<UploadErrorEventArgs> UploadError;
        public event EventHandler TotalUploadCompleted;
        public event EventHandler<AppControls.UploadControlProgressChangedArgs> UploadControlProgressChanged ;
        private object _DataContext;

        /// <summary>
        /// The new modifier hides the inherited DataContext with a plain field, so this one neither
        /// inherits from parents nor notifies bindings. Code that reads the property through a
        /// FrameworkElement reference gets the inherited property instead.
        /// </summary>
        public new object DataContext {
            get { return _DataContext; }
            set { _DataContext = value; }
        }

        public Uploader(string fileName, byte[] UploadStream)
        {
            // An empty or null name is replaced by a random number from 1 to 999999, followed by
            // the UTC time of day with colons and dots removed. For instance, 4821 at
            // 13:05:07.1234567 gives "48211305071234567.txt".
            if (string.IsNullOrEmpty(fileName))
                fileName = String.Format("{0}{1}", RandomNumber.Next(1,1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";
            mGarnoTo = new GarnoTo("DalneMex.svc");
            // The byte array is wrapped in a MemoryStream, so this constructor and the Stream one
            // reach GarnoTo through the same call.
            mGarnoTo.UploadFileChunk(new MemoryStream(UploadStream), fileName);
            mGarnoTo.UploadCompleted += mGarnoTo_UploadCompleted;                
        }

        //Added for Desktop use
        public Uploader(string fileName, Stream UploadStream) {
            if (string.IsNullOrEmpty(fileName))
                fileName = String.Format("{0}{1}", RandomNumber.Next(1, 1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";
            mGarnoTo = new GarnoTo("DalneMex.svc");
            mGarnoTo.UploadFileChunk(UploadStream, fileName);
            mGarnoTo.UploadCompleted += mGarnoTo_UploadCompleted;
        }

        private void mGarnoTo_UploadCompleted(object sender, UploadEventArgs e) {
            if (e.IsFileUploaded) {
                // The completion message becomes the item's first argument and progress is set to
                // 100, so listeners see a finished item carrying the service's message.
                UploadItemEventArgs ErrorArgs = new UploadItemEventArgs(new ItemInfo(e.Message, null, null) { Progress = 100 });
                if (FileUploadCompleted != null)
                    FileUploadCompleted(sender, ErrorArgs);
            }
            else {
                string strgError = "Error in Upload";
                if (e != null)
                   strgError = e.ErrorText;
                if (UploadError != null)
                    UploadError(sender, new UploadErrorEventArgs(strgError));
            }
        }

        public void UploadFile(string fileName, byte[] StreamBytes) {
        }

        public void StartUpload() {

        }

        /// <summary>
        /// This clears events and references, so the instance cannot be used afterwards. A second
        /// call would throw, because mGarnoTo is already null.
        /// </summary>
        public void Dispose() {
            mGarnoTo.UploadCompleted -= mGarnoTo_UploadCompleted;
            mGarnoTo.WebHandlerUri = null;
            RandomNumber = null;
            _WebClient = null;
            DataContext = null;
            UploadControlProgressChanged = null;
            TotalUploadCompleted = null;
            mGarnoTo = null;
        }
    }
}
