/*
 * Describes one upload item: a name, an optional stream whose length and, for a FileStream, path
 * are captured at construction, and a generated identifier. Setting Progress derives State and
 * notifies listeners, and Dispose clears the fields and disposes the stream.
 */
using System;
using System.ComponentModel;
using System.IO;

namespace DevExpress.Xpf.Controls {
    public class ItemInfo : INotifyPropertyChanged {
        string name;
        long size;
        UploadDataState state;
        Stream stream;
        string fullFileName;
        string vContent;
        int progress = 0;
        public ItemInfo(string name, Stream stream, string vContent = null) {
            this.name = name;
            if (stream != null) {
                this.stream = stream;
                // Length is read once here, so Size stays 0 without a stream and doesn't follow
                // later changes to it.
                this.size = stream.Length;
                if (stream is FileStream)
                    this.fullFileName = ((FileStream)stream).Name;
            }
            this.vContent = vContent;
            // Each instance gets a fresh GUID string, which the public setter can replace.
            this.UID = Convert.ToString(Guid.NewGuid());
        }

        public string UID { get; set; }
        public int Progress {
            get { return progress; }
            set {
                progress = value;
                // Only exactly 100 means Uploaded, so 99 or 101 both give Uploading. The
                // notification names State, not Progress.
                state = (progress == 100) ? UploadDataState.Uploaded : UploadDataState.Uploading;
                OnPropertyChanged(nameof(State));
            }
        }
        public string Name { get { return name; } }
        public long Size { get { return size; } }
        public UploadDataState State { get { return state; } }
        public Stream Stream { get { return stream; } }
        public string FullFileName { get { return fullFileName; } }
        public string CContent { get { return vContent; } }
        public void Dispose() {
            Stream disposeStream = stream;
            try {
                this.name = null;
                this.size = 0;
                this.state = UploadDataState.Normal;
                this.fullFileName = null;
                this.vContent = null;
            }
            finally {
                // Disposing in finally releases the stream even if clearing a field throws.
                // Dispose raises no PropertyChanged.
                disposeStream?.Dispose();
            }
            this.stream = null;
        }

        public event PropertyChangedEventHandler PropertyChanged;
        protected virtual void OnPropertyChanged(string propertyName) {
            // The local copy stops the delegate becoming null between the check and the call if
            // the last handler unsubscribes.
            PropertyChangedEventHandler handler = PropertyChanged;
            if (handler != null) {
                handler(this, new PropertyChangedEventArgs(propertyName));
            }
        }
    }
}
