/*
 * Collects a rejection reason and submits the record to the master service with the action
 * "Reject", then shows the service's reply. The handler detaches itself from the client that
 * raised the completion.
 */
using System.Windows;
using AppControls;
using Model;
using TalteTra;
using FenraTo.MasterProxy;

namespace FenraTo.Master.ClientMaster.R_Ekyc
{
	public partial class RejectionDetails : BaseControl, IBaseControl
	{MasterServiceClient _MasterProxy = null;
		/// <summary>
		/// The constructor overwrites this default with the caller's record, which is the same
		/// instance the container holds.
		/// </summary>
		private REkycSC _EkycSC = new REkycSC();

		public RejectionDetails(REkycSC _EkycSC)
		{
			InitializeComponent();
			this._EkycSC = _EkycSC;
		}

		#region IBaseControl Members
		public string GetTitle()
		{
			return "Rejection Details";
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
		/// Each click creates a new client. The reason text is sent exactly as typed, and an empty
		/// reason is not blocked.
		/// </summary>
		private void btnSave_Click(object sender, RoutedEventArgs e)
		{
			_MasterProxy = ServiceFactory.CreateMasterClient();
			_MasterProxy.SaveREkycDetailsCompleted += new System.EventHandler<SaveREkycDetailsCompletedEventArgs>(_MasterProxy_SaveREkycDetailsCompleted);
			_MasterProxy.SaveREkycDetailsAsync("Reject", _EkycSC, txtRejectionreaon.Text);
		}
		private void _MasterProxy_SaveREkycDetailsCompleted(object sender, SaveREkycDetailsCompletedEventArgs e)
		{
			this.IsLoading = false;
			((MasterServiceClient)sender).SaveREkycDetailsCompleted -= new System.EventHandler<SaveREkycDetailsCompletedEventArgs>(_MasterProxy_SaveREkycDetailsCompleted);
			// The reply is shown only when ErrorHandle returns true.
			if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
			{
				MessageHelper.Show(e.Result, "Save Data");
			}
		}

	}
}
