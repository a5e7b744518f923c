/*
 * Shows one e-KYC record for review, with header text, a PDF document and four tabs that each
 * receive the same REkycSC instance. The constructor calls PageLoad, which starts an asynchronous
 * PDF fetch and then builds the tabs without waiting for it. When the fetch completes, the handler
 * writes or unzips the file into the download path and points the viewer at the PDF name. Approve
 * saves the record straight away. Reject only opens a fifth tab, where RejectionDetails does the
 * save.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.IO;
using AppControls;
using TalteTra;
using FenraTo.MasterProxy;
using Model;

namespace FenraTo.Master.ClientMaster.R_Ekyc
{
	public partial class REkycContainer : BaseControl, IBaseControl
	{
		#region ExitHandler Implementation
		public delegate void ExitCancelHandler(object sender, EventArgs e);
		// Define the event
		public event EventHandler btnExit_Click;
		#endregion ExitHandler Implementation
		/// <summary>
		/// Replaced by a new client on every PDF fetch and every Approve click.
		/// </summary>
		MasterServiceClient _MasterProxy = null;
		private System.Collections.Generic.List<DocUploadedSC> _listDocUploaded = new System.Collections.Generic.List<DocUploadedSC>();
		ProfileInformation _profileinfo = null;
		public FormDetail _FormDetail = null;
		DocumentUploaded _DocUploaded = null;
		CertificateInformation _CertInfo = null;
		RejectionDetails _RejectionDetails = null;
		/// <summary>
		/// This is the instance handed to every tab and sent by Approve.
		/// </summary>
		public REkycSC _EkycSC = null;


		public REkycContainer(REkycSC _EkycSCDetails)
		{
			InitializeComponent();
			_EkycSC = _EkycSCDetails;
			PageLoad(_EkycSC);
		}


		private void PageLoad(REkycSC _EkycSC)
		{
			txtClientcode.Text = _EkycSC.CCLIENTCODE;
			txtClientname.Text = _EkycSC.FIBSACCT;
			
			// The fetch runs asynchronously, so the tabs below are built before any PDF arrives.
			FillPdf(_EkycSC);

			_profileinfo = new ProfileInformation(_EkycSC);
			_FormDetail = new FormDetail(_EkycSC);
			_DocUploaded = new DocumentUploaded(_EkycSC);
			_CertInfo = new CertificateInformation(_EkycSC);

			tabDefault1.Content = _profileinfo;
			tabDefault2.Content = _FormDetail;
			tabDefault3.Content = _DocUploaded;
			tabDefault4.Content = _CertInfo;
		}

		private void FillPdf(REkycSC _EkycSC)
		{
			_MasterProxy = ServiceFactory.CreateMasterClient();
			// Subscribing before the async call ensures the completion is not missed.
			_MasterProxy.getEkycpdfDocDetailsCompleted += new EventHandler<getEkycpdfDocDetailsCompletedEventArgs>(_MasterProxy_getEkycpdfDocDetailsCompleted);
			_MasterProxy.getEkycpdfDocDetailsAsync(_EkycSC.CCLIENTCODE, _EkycSC.NEKYCDOUCMENTNO, "DocPDF");
		}

		private void _MasterProxy_getEkycpdfDocDetailsCompleted(object sender, getEkycpdfDocDetailsCompletedEventArgs e)
		{
			_MasterProxy.getEkycpdfDocDetailsCompleted -= new EventHandler<getEkycpdfDocDetailsCompletedEventArgs>(_MasterProxy_getEkycpdfDocDetailsCompleted);
			// The result is processed only when ErrorHandle returns true and the result carries a
			// ZipName.
			if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
				if (e.Result != null && e.Result.ZipName != null)
				{
					// ToLower makes the check case-insensitive, so "Doc.ZIP" is unzipped. Any
					// other name is written as raw bytes under the download path.
					if (e.Result.ZipName.ToLower().Contains(".zip"))

						DeCompressor.UnZip(e.Result, true, ".txt");
					else
					{
						File.WriteAllBytes(bllBase.getDownloadPath() + e.Result.ZipName, e.Result.ZipStream);
					}

					// ".zip" is swapped for ".pdf" case-insensitively: "A.ZIP" becomes download
					// path plus "A.pdf", while "A.pdf" stays unchanged.
					DisplayPDF(bllBase.getDownloadPath() + System.Text.RegularExpressions.Regex.Replace(e.Result.ZipName, @"\.zip", ".pdf", System.Text.RegularExpressions.RegexOptions.IgnoreCase));
				}
		}

		/// <summary>
		/// A blank path is ignored. Otherwise the Uri constructor needs an absolute path and throws
		/// on a relative one.
		/// </summary>
		private void DisplayPDF(string Url)
		{
			if (!string.IsNullOrWhiteSpace(Url))
			{
				Uri uri = new Uri(Url);
				pdfViewer.DocumentSource = uri;
			}
		}
		#region IBaseControl Members
		public string GetTitle()
		{
			return "R-Ekyc";
		}
		public System.Windows.Controls.Control DefaultFocusableControl
		{
			get { return null; }
		}
		public void Dispose()
		{

		}
		#endregion
		/// <summary>
		/// No service call happens here. Each click builds a fresh RejectionDetails, replacing any
		/// reason already typed.
		/// </summary>
		private void btnReject_Click(object sender, RoutedEventArgs e)
		{
			tabDefault5.Visibility = System.Windows.Visibility.Visible; 
			_RejectionDetails = new RejectionDetails(_EkycSC);
			tabDefault5.Content = _RejectionDetails;
		}
		/// <summary>
		/// Approve sends an empty reason string.
		/// </summary>
		private void btnApprove_Click(object sender, RoutedEventArgs e)
		{
			_MasterProxy = ServiceFactory.CreateMasterClient();
			_MasterProxy.SaveREkycDetailsCompleted += new EventHandler<SaveREkycDetailsCompletedEventArgs>(_MasterProxy_SaveREkycDetailsCompleted);
			_MasterProxy.SaveREkycDetailsAsync("Approve", _EkycSC, string.Empty);
		}
		private void _MasterProxy_SaveREkycDetailsCompleted(object sender, SaveREkycDetailsCompletedEventArgs e)
		{
			// The handler detaches through sender, the exact client that completed, rather than
			// through the field.
			this.IsLoading = false;
			((MasterServiceClient)sender).SaveREkycDetailsCompleted -= new EventHandler<SaveREkycDetailsCompletedEventArgs>(_MasterProxy_SaveREkycDetailsCompleted);
			if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
			{
				// Shows the service's returned text as the message.
				MessageHelper.Show(e.Result, "Save Data");
			}
		}
		/// <summary>
		/// This requires the control to be hosted in a Window, because GetWindow returns null
		/// otherwise.
		/// </summary>
		private void btnCancel_Click(object sender, RoutedEventArgs e)
		{
			Window _window = Window.GetWindow(this);
			_window.Close();
		}

	}
}
