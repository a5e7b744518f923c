/*
 * Splits a file or stream into in-memory chunks of at most CHUNKSIZE bytes and uploads them one
 * WCF call at a time. A new chunk is sent only when the previous call's completion handler fires.
 * UploadFileChunk fills an UploadFile, stores it in _files and calls SendFile, which posts the
 * head chunk and removes it. The completion handler finds the file by the name echoed in the
 * result and repeats SendFile with append true until Contents is empty. It then clears _files and
 * raises UploadCompleted. The service name given to the constructor chooses between the error-mail
 * client and a BasicHttpBinding upload client.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.IO;
using System.Linq;
using System.ServiceModel;
using System.ServiceModel.Channels;
using FenraTo.ErrorMailProxy;
using FenraTo.UploadProxy;
using System.Windows;

namespace FenraTo
{
    public class GarnoTo
    {
        #region FileTransfer Members
        /// <summary>
        /// Files in flight, looked up by Name both for the duplicate check and in the completion
        /// handlers, so names must be unique here; cleared when an upload finishes or fails.
        /// </summary>
        ObservableCollection<UploadFile> _files = new ObservableCollection<UploadFile>();
        /// <summary>
        /// Chunk count of the most recently queued file, set just before its first chunk is sent.
        /// </summary>
        int _TotalChunks = 0;
        private string _UploadServiceName = string.Empty;
        /// <summary>
        /// Bytes per chunk: a 45,000,000-byte stream yields chunks of 20,000,000, 20,000,000 and
        /// 5,000,000 bytes.
        /// </summary>
        const int CHUNKSIZE = 20000000;

        public delegate void _UploadEventArgs(object sender, UploadEventArgs e);
        /// <summary>
        /// Raised with the sender set to a boxed bool equal to the success flag in the event args.
        /// </summary>
        public event _UploadEventArgs UploadCompleted;
        Uri _WebHandlerUri;

        public GarnoTo(string vUploadServiceName)
        {
            _UploadServiceName = vUploadServiceName;
        }

        public Uri WebHandlerUri
        {
            get { return _WebHandlerUri; }
            set { _WebHandlerUri = value; }
        }

        public void UploadFileChunk(Stream vFileStream, string vFileName)
        {
            // A name already in _files means that file is still uploading, so the call does
            // nothing.
            var file = _files.SingleOrDefault(m => m.Name == vFileName);
            // skip duplicates
            if (file != null) { return; }
            file = new UploadFile();
            file.Name = System.IO.Path.GetFileName(vFileName);
            Stream s = vFileStream;

            // Integer division by 1000, so 45,000,000 bytes gives 45000 and anything under 1000
            // bytes gives 0.
            file.Size = s.Length / 1000;
            int chunkSize = (int)s.Length;
            file.Contents = new List<byte[]>();

            // Reads from the stream's current position to its end; each pass takes a full
            // CHUNKSIZE or the smaller remainder, and a zero-length stream adds no chunk.
            while (s.Position > -1 && s.Position < s.Length)
            {
                if ((s.Length - s.Position) >= CHUNKSIZE)
                    chunkSize = CHUNKSIZE;
                else
                    chunkSize = (int)(s.Length - s.Position);

                byte[] buffer = new byte[chunkSize];

                int bytesRead = s.Read(buffer, 0, chunkSize);

                file.Contents.Add(buffer);
            }

            // The stream is closed here, so the caller cannot reuse it afterwards.
            s.Close();
            // Added before sending so the completion handler can find the file by name.
            _files.Add(file);
            _TotalChunks = file.Contents.Count;
            SendFile(file, false);
        }

        /// <summary>
        /// Same chunking as the stream overload, but the method opens the file itself from the
        /// FileInfo.
        /// </summary>
        public void UploadFileChunk(FileInfo vFileInfo)
        {
            var file = _files.SingleOrDefault(m => m.Name == vFileInfo.Name);
            // skip duplicates
            if (file != null) { return; }
            file = new UploadFile();
            file.Name = System.IO.Path.GetFileName(vFileInfo.Name);
            Stream s = vFileInfo.OpenRead();
            
            file.Size = s.Length / 1000;
            int chunkSize = (int)s.Length;
            file.Contents = new List<byte[]>();

            while (s.Position > -1 && s.Position < s.Length)
            {
                if ((s.Length - s.Position) >= CHUNKSIZE)
                    chunkSize = CHUNKSIZE;
                else
                    chunkSize = (int)(s.Length - s.Position);

                byte[] buffer = new byte[chunkSize];

                int bytesRead = s.Read(buffer, 0, chunkSize);

                file.Contents.Add(buffer);
            }

            s.Close();
            _files.Add(file);
            _TotalChunks = file.Contents.Count;
            SendFile(file, false);
        }
        /// <summary>
        /// Sends only Contents[0]. The next chunk is sent from the completion handler, so chunks go
        /// in order with one call outstanding per file.
        /// </summary>
        private void SendFile(UploadFile file, bool append)
        {
            // Exact, case-sensitive comparison against the error-mail service path.
            if (_UploadServiceName == "../Services/ErrorMailService.svc")
            {
                ErrorMailProxy.ErrorMailServiceClient service = ServiceFactory.CreateErrorMailClient();
                service.SendErrorMailCompleted += new EventHandler<SendErrorMailCompletedEventArgs>(loErrSrv_SendErrorMailCompleted);
                service.SendErrorMailAsync(file.Name, file.Contents[0], append);
            }
            else
            {
                if (string.IsNullOrWhiteSpace(_UploadServiceName))
                    _UploadServiceName = "DalneMex.svc";
                
                BasicHttpBinding binding = new BasicHttpBinding();
                // Raised limits so a 20,000,000-byte chunk fits in one message.
                binding.MaxReceivedMessageSize = int.MaxValue;
                binding.MaxBufferSize = int.MaxValue;
                // Plain string concatenation of Host and the service name, with no separator
                // added.
                EndpointAddress endpointAddress = new EndpointAddress(new Uri(((App)Application.Current).Host + _UploadServiceName), new AddressHeader[0]);
                string lcHost = ((App)Application.Current).Host.ToLower();
                // Any occurrence of "https" in the lower-cased Host switches the binding to
                // transport security.
                if (lcHost.Contains("https"))
                {
                    binding.Security.Mode = BasicHttpSecurityMode.Transport;
                }
                DalneMexClient client = new DalneMexClient(binding, endpointAddress);
                client.DoUploadCompleted += new EventHandler<DoUploadCompletedEventArgs>(fs_DoUploadCompleted);
                client.DoUploadAsync(file.Name, file.Contents[0], append);
            }
            // After removal Contents.Count is the number of chunks still to send, which the
            // handlers test to spot the last one.
            file.Contents.RemoveAt(0);
        }

        void loErrSrv_SendErrorMailCompleted(object sender, SendErrorMailCompletedEventArgs e)
        {
            if (e.Error == null)
            {
                if (!string.IsNullOrEmpty(e.vErrorSC))
                {
                    if (UploadCompleted != null)
                    {
                        UploadCompleted(false, new UploadEventArgs(false, e.vErrorSC));
                    }
                }
                else
                {
                    // Single throws if the name is not in _files.
                    var file = _files.Single(m => m.Name == e.Result.Name);
                    // was that the last chunk?
                    if (file.Contents.Count == 0)
                    {
                        // remove all file displays
                        _files.Clear();
                        if (UploadCompleted != null)
                        {
                            // Success is reported with a null message; the upload handler reports
                            // the file name instead.
                            UploadCompleted(true, new UploadEventArgs(true, null));
                        }
                    }
                    else // send next chunk
                    {
                        SendFile(file, true);
                    }
                    file.FileStoreUrl = e.Result.FileStoreUrl;
                }
            }
        }

        void fs_DoUploadCompleted(object sender, DoUploadCompletedEventArgs e)
        {
            if (e.Error == null)
            {
                if (!string.IsNullOrEmpty(e.vErrorSC))
                {
                    if (UploadCompleted != null)
                    {
                        UploadCompleted(false, new UploadEventArgs(false, e.vErrorSC));
                    }
                }
                else
                {
                    var file = _files.Single(m => m.Name == e.Result.Name);
                    // was that the last chunk?
                    if (file.Contents.Count == 0)
                    {
                        // remove all file displays
                        _files.Clear();
                        if (UploadCompleted != null)
                        {
                            UploadCompleted(true, new UploadEventArgs(true, e.Result.Name));
                        }
                    }
                    else // send next chunk
                    {
                        SendFile(file, true);
                    }
                    file.FileStoreUrl = e.Result.FileStoreUrl;
                }
            }
            else
            {
                // Clearing on a call error also lets the same file name be queued again.
                _files.Clear();
                if (UploadCompleted != null)
                {
                    UploadCompleted(false, new UploadEventArgs(false, e.Error.Message));
                }
            }
        }
        #endregion
    }
}
