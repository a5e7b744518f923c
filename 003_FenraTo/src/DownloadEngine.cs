/*
 * Downloads a PDF in fixed-size chunks from one of two service clients and writes each chunk into
 * a file the user picks. OnDialogClosed must run first to set fileDialog and fileStream.
 * DownloadFile or DownloadReportFile then asks for the first chunk. Each completion handler passes
 * the bytes to DownloadContent, which writes them and either requests the next chunk or closes the
 * stream and raises DownloadFileCompleted. Dispose aborts both clients and drops the handlers, the
 * stream and the subscribers.
 */
using System;
using System.Windows;
using System.IO;
using System.Windows.Controls;
using FenraTo.ReportDataProxy;
using System.ServiceModel;
using DevExpress.Xpf.Printing;
using FenraTo.MISReportProxy;
using Microsoft.Win32;

namespace FenraTo
{
    public class DownloadEngine : IDisposable
    {
        private string _DocURI = string.Empty;
        /// <summary>
        /// Bytes requested per call, which is 10 × 1024 × 1024. Only a returned chunk of exactly
        /// this length keeps the loop going.
        /// </summary>
        private int i32ChunkSize = 10485760;
        /// <summary>
        /// Byte position of the next request. It grows by the full chunk size after each written
        /// chunk, not by the number of bytes actually received.
        /// </summary>
        private long I64Offset = 0;
        /// <summary>
        /// Set by OnDialogClosed. DownloadContent writes and advances only while this is non-null.
        /// </summary>
        public SaveFileDialog fileDialog = null;
        public Stream fileStream = null;
        private MISReportsServiceClient _Proxy = null;
        private MyServiceClient _ReportDataProxy = null;
        /// <summary>
        /// Chunks keep being requested until a short chunk arrives or the offset reaches this bound.
        /// </summary>
        private  long fileSize =  6147483647;

        public delegate void DownloadCompleted(string DownloadFile);
        public event DownloadCompleted DownloadFileCompleted;

        public DownloadEngine()
        {
        }

        /// <summary>
        /// Creates a new reports client and starts the first request. Its chunks come back through
        /// _Proxy_DownloadPDFCompleted tagged "Web".
        /// </summary>
        public void DownloadFile(string DocURI, string LocalFilePath)
        {
            _DocURI = DocURI;
            this.LocalFilePath = LocalFilePath;
            _Proxy = ServiceFactory.CreateMISReportsClient();
            // The completion handler is attached after the first request has been started.
            // I64Offset is reset to 0 before each download starts.
            I64Offset = 0;
            _Proxy.DownloadPDFAsync(DocURI, I64Offset, i32ChunkSize, null);
            _Proxy.DownloadPDFCompleted += new EventHandler<FenraTo.MISReportProxy.DownloadPDFCompletedEventArgs>(_Proxy_DownloadPDFCompleted);
        }

        /// <summary>
        /// Same flow through the report-data client, whose chunks are tagged "Report".
        /// </summary>
        public void DownloadReportFile(string DocURI, string LocalFilePath)
        {
            _DocURI = DocURI;
            this.LocalFilePath = LocalFilePath;
            _ReportDataProxy = ServiceFactory.CreateMyReportsClient();
            I64Offset = 0;
            _ReportDataProxy.DownloadPDFAsync(DocURI, I64Offset, i32ChunkSize, null);
            _ReportDataProxy.DownloadPDFCompleted += new EventHandler<FenraTo.ReportDataProxy.DownloadPDFCompletedEventArgs>(_ReportDataProxy_DownloadPDFCompleted);
        }

        /// <summary>
        /// For a 25 MiB file, chunks arrive at offsets 0, 10485760 and 20971520. The third holds 5
        /// MiB, not the full size, so the stream is closed, the offset is reset and completion is
        /// raised. A file of exactly 20 MiB needs a third request, which ends the loop once it
        /// returns fewer bytes or null.
        /// </summary>
        private void DownloadContent(byte[] FileContent, string SiteName)
        {
            if (fileDialog != null)
            {
                WriteIntoFile(FileContent);
                I64Offset += i32ChunkSize;

                if (FileContent != null && FileContent.Length == i32ChunkSize && I64Offset < fileSize)
                {
                    // "Web" selects the client from DownloadFile. Any other name selects the one
                    // from DownloadReportFile.
                    if (SiteName == "Web")
                        _Proxy.DownloadPDFAsync(_DocURI, I64Offset, i32ChunkSize, null);
                    else
                        _ReportDataProxy.DownloadPDFAsync(_DocURI, I64Offset, i32ChunkSize, null);
                }
                else
                {
                    I64Offset = 0;
                    // Closing here flushes the written chunks to the file before subscribers
                    // receive the path.
                    if (fileStream != null)
                        fileStream.Close();

                    DownloadFileCompleted(LocalFilePath);
                }
            }
            else
            {
                // Without a dialog, nothing is written and the offset stays where it is, so the
                // same chunk is requested again from the same client.
                if (SiteName == "Web")
                    _Proxy.DownloadPDFAsync(_DocURI, I64Offset, i32ChunkSize, null);
                else
                    _ReportDataProxy.DownloadPDFAsync(_DocURI, I64Offset, i32ChunkSize, null);

            }
        }

        #region LocalFilePath

        private string LocalFilePath;

        #endregion


        public void WriteIntoFile(byte[] data)
        {
            try
            {
                // Nothing is written when no stream was opened or no data came. Write failures
                // close the stream and are rethrown.
                if (fileStream != null && data != null)
                {
                    fileStream.Write(data, 0, data.Length);
                }
            }
            catch (Exception)
            {
                CloseFileStream();
                throw;
            }
        }

        /// <summary>
        /// Nulls the field after closing so that later writes and closes skip the stream.
        /// </summary>
        private void CloseFileStream()
        {
            if (fileStream != null)
                fileStream.Close();
            fileStream = null;
        }

        /// <summary>
        /// Prefills the dialog with fileName and opens the chosen file for writing. On cancel it
        /// returns false and leaves fileStream unchanged. fileDialog is assigned in either case.
        /// </summary>
        public Boolean OnDialogClosed(string fileName)
        {
            fileDialog = new SaveFileDialog();
            //To allow the user to rename the file to be downloaded
            fileDialog.FileName = fileName;

            // when the user has input the filename & clicked save
            if (fileDialog.ShowDialog() == true)
            {
                fileStream = fileDialog.OpenFile();
                return true;
            }
            else
                return false;
        }

        /// <summary>
        /// Aborts each client that exists and detaches its chunk handler, so its completions no
        /// longer reach DownloadContent. It then flushes and closes any open stream.
        /// </summary>
        public void Dispose()
        {
            if (_Proxy != null)
            {
                _Proxy.Abort();
                _Proxy.DownloadPDFCompleted -= new EventHandler<FenraTo.MISReportProxy.DownloadPDFCompletedEventArgs>(_Proxy_DownloadPDFCompleted);
                _Proxy = null;
            }
            if (_ReportDataProxy != null)
            {
                _ReportDataProxy.Abort();
                _ReportDataProxy.DownloadPDFCompleted -= new EventHandler<FenraTo.ReportDataProxy.DownloadPDFCompletedEventArgs>(_ReportDataProxy_DownloadPDFCompleted);
                _ReportDataProxy = null;
            }
            _DocURI = null;
            if (fileDialog != null)
                fileDialog.FileName = null;
            fileDialog = null;
            if (fileStream != null)
            { fileStream.Flush(); fileStream.Close(); }
            fileStream = null;
            if (DownloadFileCompleted != null)
                DownloadFileCompleted -= DownloadFileCompleted;
            DownloadFileCompleted = null;
        }
        /// <summary>
        /// On a service error, the stream is closed and the failure is rethrown as a plain
        /// Exception that carries only the message. No further chunk is requested.
        /// </summary>
        private void _Proxy_DownloadPDFCompleted(object sender, FenraTo.MISReportProxy.DownloadPDFCompletedEventArgs e)
        {
            if (e.Error == null)
            {
                byte[] FileContent = e.Result;
                DownloadContent(FileContent, "Web");
            }
            else
            {
                CloseFileStream();
                throw new Exception(e.Error.Message);
            }
        }

        private void _ReportDataProxy_DownloadPDFCompleted(object sender, FenraTo.ReportDataProxy.DownloadPDFCompletedEventArgs e)
        {
            if (e.Error == null)
            {
                byte[] FileContent = e.Result;
                DownloadContent(FileContent, "Report");

            }
            else
            {
                CloseFileStream();
                throw new Exception(e.Error.Message);
            }
        }
    }
}
