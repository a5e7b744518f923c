/*
 * Uploads the head item of Items to WebHandlerUri in chunks, with one WebClient.UploadDataAsync
 * call per chunk. StartUpload resets the counters, puts the server path, file name, package id and
 * mode into the client's query string, and sends the first chunk. The UploadDataCompleted handler
 * then sends the next chunk from the same stream until the running byte total reaches the item
 * size. After that it raises the completion events and drops the item. The client, running total
 * and chunk counter are shared fields, so a second StartUpload replaces them even if a transfer is
 * under way.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Net;
using System.IO;
using DevExpress.Xpf.Controls;
using System.Collections.Specialized;

namespace AppControls
{
	public class UploadControl : ItemsControl, IDisposable
	{
		public UploadControl()
		{
			this.Items = new List<ItemInfo>();
		}

		private string _UploadServerPath;

        private List<ItemInfo> _Items;
		private System.Uri _eWebHandlerUri;
		private int _fPackageSize;

		/// <summary>
		/// Holds the item being uploaded, set by StartUpload and cleared by Dispose.
		/// </summary>
		public static readonly DependencyProperty ItemInfoProperty = DependencyProperty.Register("ItemInfo", typeof(ItemInfo), typeof(UploadControl), new PropertyMetadata(null));
		public ItemInfo ItemInfo {
			get { return (ItemInfo)GetValue(ItemInfoProperty); }
			set { SetValue(ItemInfoProperty, value); }
		}

		/// <summary>
		/// Defaults to false; both subclasses set it to true.
		/// </summary>
		public static readonly DependencyProperty ShowTotalUploadProgressProperty = DependencyProperty.Register("ShowTotalUploadProgress", typeof(bool), typeof(UploadControl), new PropertyMetadata(false));

		private WebClient _oWebClient = null;
		/// <summary>
		/// Chunk size is 10 MiB (10,485,760 bytes). Chunking uses this value, not PackageSize.
		/// </summary>
		private int _iBufferSize = 1024 * 1024 * 10;
		private long _iTotalUploadedSize = 0;
		/// <summary>
		/// Numbers the chunks of the current item. Each chunk writes the current value into upPkgId
		/// and then increments it.
		/// </summary>
		private int _EventCounter = 0;

        /// <summary>
        /// The queue head is always the item being uploaded. It is null when Items is null or
        /// empty, which makes StartUpload do nothing.
        /// </summary>
        private ItemInfo CurrItemInfo {
            get {
                if ((Items != null) && Items.Count > 0)
                    return Items[0];
                else
                    return null;
            }
        }

		public string UploadServerPath {
            get { return _UploadServerPath; }
            set { _UploadServerPath = value; }
        }
		public List<ItemInfo> Items {
            get { return _Items; }
            set { _Items = value; }
        }
		public System.Uri WebHandlerUri {
            get { return _eWebHandlerUri; }
            set { _eWebHandlerUri = value; }
        }
		protected int PackageSize {
            get { return _fPackageSize; }
            set { _fPackageSize = value; }
        }
		public bool ShowTotalUploadProgress {
			get { return (bool)GetValue(ShowTotalUploadProgressProperty); }
            set { SetValue(ShowTotalUploadProgressProperty, value);  }
		}

		public void AddFile(string fileName, Stream stream)
		{
			Items.Add(new ItemInfo(fileName, stream));
		}

		public void StartUpload()
		{
			if ((CurrItemInfo != null)) {
				ItemInfo = CurrItemInfo;

				Tuple<ItemInfo, long, int> Arguments = null;
				long PackageOffset = 0;
				int PackageId = 0;

				_EventCounter = 0;
				_iTotalUploadedSize = 0;

				_oWebClient = new WebClient();
				NameValueCollection data = new NameValueCollection();
				data.Add("upServer", UploadServerPath);
				data.Add("upFile", Path.GetFileName(CurrItemInfo.Name));
				// Starts at 0 and is overwritten with the same value by GetNextFileTransferBuffer
				// before the first request.
				data.Add("upPkgId", Convert.ToString(PackageId));
				data.Add("upMode", "POST");

				_oWebClient.QueryString = data;
			
				_oWebClient.UploadProgressChanged += _WebClient_UploadProgressChanged;
                _oWebClient.UploadDataCompleted += _WebClient_UploadDataCompleted;
                // The buffer argument is evaluated before the call, so upPkgId and the running
                // total are already updated when the request starts. The item is passed as user
                // state, which both handlers read back.
                _oWebClient.UploadDataAsync(WebHandlerUri, null, GetNextFileTransferBuffer(CurrItemInfo.Stream), CurrItemInfo);
            }
        }

		private void _WebClient_UploadFileCompleted(object sender, UploadFileCompletedEventArgs e)
		{

			WebClient client = sender as WebClient;
			Tuple<ItemInfo, long, int> data = e.UserState as Tuple<ItemInfo, long, int>;
			ItemInfo itemInfo = data.Item1;

			if ((e.Error != null)) {
				using (client) {
					Items.Remove(itemInfo);
					itemInfo.Dispose();

					client.UploadProgressChanged -= _WebClient_UploadProgressChanged;
					client.UploadFileCompleted -= _WebClient_UploadFileCompleted;
				}

				if ((UploadError != null))
					UploadError(this, new UploadErrorEventArgs(e.Error.Message));
				else {
                    MyMessageBox messageBox = MyMessageHelper.ShowError("¾÷·Îµå°¡ ½ÇÆÐÇÏ¿´½À´Ï´Ù.", e.Error);
				}
			}
			else {
				if ((FileUploadCompleted != null))
					FileUploadCompleted(this, new DevExpress.Xpf.Controls.UploadItemEventArgs(itemInfo));

				if ((TotalUploadCompleted != null))
					TotalUploadCompleted(this, EventArgs.Empty);

				itemInfo.Dispose();

				using (client) {
					client.UploadProgressChanged -= _WebClient_UploadProgressChanged;
					client.UploadFileCompleted -= _WebClient_UploadFileCompleted;
				}
			}
		}


		private byte[] GetNextFileTransferBuffer(Stream stream)
		{
			byte[] buffer = new byte[_iBufferSize];
			// Read can return fewer bytes than requested, so only count bytes are copied into an
			// array of exactly that size. For example, a 25 MiB stream yields chunks of 10, 10 and
			// 5 MiB with upPkgId 0, 1 and 2.
			int count = stream.Read(buffer, 0, buffer.Length);
			byte[] data = null;

			using (MemoryStream ms = new MemoryStream()) {
				ms.Write(buffer, 0, count);
				data = ms.ToArray();
			}

			_oWebClient.QueryString["upPkgId"] = Convert.ToString(_EventCounter++);

			// Counts bytes read for sending, not bytes confirmed by the server. The completion
			// handler compares this total with the item size.
			_iTotalUploadedSize += count;
			return data;
		}

		private void _WebClient_UploadProgressChanged(object sender, UploadProgressChangedEventArgs e)
		{
			ItemInfo itemInfo = e.UserState as ItemInfo;
            // For an item smaller than one chunk, the client's own percentage is the item's
            // progress and is forwarded as is.
            if (itemInfo != null && (_iBufferSize > itemInfo.Size))
            {
				itemInfo.Progress = e.ProgressPercentage;

				if ((UploadControlProgressChanged != null))
					UploadControlProgressChanged(this, new UploadControlProgressChangedArgs() { _bytesReceived = e.BytesReceived, _bytesSent = e.BytesSent, _totalBytesToReceive = e.TotalBytesToReceive, _totalBytesToSend = e.TotalBytesToSend });
			}

			if ((itemInfo != null) && e.ProgressPercentage == 100) {
				// At the end of each chunk, the item's progress is recomputed from the running
				// total. For example, after two chunks of a 25 MiB item, 20 * 100 / 25 gives 80.
				itemInfo.Progress = Convert.ToInt32((_iTotalUploadedSize * 100) / itemInfo.Size);

				if ((UploadControlProgressChanged != null))
					UploadControlProgressChanged(this, new UploadControlProgressChangedArgs() { _bytesReceived = e.BytesReceived, _bytesSent = e.BytesSent, _totalBytesToReceive = e.TotalBytesToReceive, _totalBytesToSend = e.TotalBytesToSend });

			}

		}

		/// <summary>
		/// Chains the next chunk until the running total reaches the item size, then raises the
		/// completion events before taking the item off the queue and disposing it.
		/// </summary>
		private void _WebClient_UploadDataCompleted(object sender, UploadDataCompletedEventArgs e)
		{
			// On failure only UploadError is raised. The item stays at the head of Items and no
			// further chunk is sent.
			if ((e.Error != null)) {
				if ((UploadError != null))
					UploadError(this, new UploadErrorEventArgs(e.Error.Message));
			}
			else {
				ItemInfo itemInfo = e.UserState as ItemInfo;
				// Another chunk is sent while fewer bytes than the item's Size have been read.
				if ((itemInfo != null) && _iTotalUploadedSize < CurrItemInfo.Size) {
					_oWebClient.UploadDataAsync(WebHandlerUri, null, GetNextFileTransferBuffer(itemInfo.Stream), itemInfo);
				}
				else {
					if ((FileUploadCompleted != null))
						FileUploadCompleted(this, new DevExpress.Xpf.Controls.UploadItemEventArgs(CurrItemInfo));

					if ((TotalUploadCompleted != null))
						TotalUploadCompleted(this, EventArgs.Empty);

					// Removed only after TotalUploadCompleted, whose handlers check that the control
					// still holds the item.
					if (itemInfo != null) {
						Items.Remove(itemInfo);
						itemInfo.Dispose();
					}
				}
			}
		}

		public bool IsAddAllowed { get; set; }
		public bool IsUploadCancelAllowed { get; set; }
		public bool ShowDataTransferRate { get; set; }
		public DevExpress.Xpf.Controls.UploadDataState State { get; set; }

		#region Dispose
		/// <summary>
		/// Empties and releases the queue, the client's handlers and all event subscribers.
		/// Afterwards Items is null, so StartUpload does nothing.
		/// </summary>
		public void Dispose()
		{
			if ((Items != null))
				Items.Clear();
			Items = null;

			if ((_oWebClient != null)) {
				_oWebClient.QueryString = null;
				_oWebClient.UploadProgressChanged -= _WebClient_UploadProgressChanged;
				_oWebClient.UploadFileCompleted -= _WebClient_UploadFileCompleted;
			}
			_oWebClient = null;

			ItemInfo = null;

			FileUploadCompleted = null;
			TotalUploadCompleted = null;
			UploadCancelled = null;
			UploadControlProgressChanged = null;
			UploadError = null;

			UploadServerPath = null;
			WebHandlerUri = null;
		}
		#endregion
		#region Events

		public event EventHandler<UploadItemEventArgs> FileUploadCompleted;

		public event EventHandler TotalUploadCompleted;

		public event EventHandler UploadCancelled;

        public event EventHandler<UploadControlProgressChangedArgs> UploadControlProgressChanged;

        public event EventHandler<UploadErrorEventArgs> UploadError;
		#endregion
	}

    #region UploadControlProgressChangedArgs
    /// <summary>
    /// Copies the client's byte counters for one progress event. The fields are internal, so only
    /// this assembly fills them in.
    /// </summary>
    public class UploadControlProgressChangedArgs : EventArgs
    {
        public UploadControlProgressChangedArgs()
        {
        }

        internal long _bytesReceived;
        public long BytesReceived
        {
            get { return _bytesReceived; }
        }
        internal long _bytesSent;
        public long BytesSent
        {

            get { return _bytesSent; }
        }
        internal long _totalBytesToReceive;
        public long TotalBytesToReceive
        {
            get { return _totalBytesToReceive; }
        }
        internal long _totalBytesToSend;
        public long TotalBytesToSend
        {
            get { return _totalBytesToSend; }
        }
    }
    #endregion
}
