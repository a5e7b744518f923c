/*
 * Shows payment-import rows handed in by the caller, lets the user pick a JV series and exchange,
 * and saves the rows as JV entries. PageLoad builds the grid columns, routes the action control's
 * save to CommandSave and fetches the series and exchange lists asynchronously. When they arrive
 * it fills both combos, binds the rows and sets the JV number. Saving runs in a chain: confirm,
 * compress the grid rows, upload them as a file, then pass the uploaded file's name with the
 * chosen series, number and exchange to the service. The returned rows replace the grid source so
 * their status shows. IsLoading is set at each async start and cleared on each ending path.
 */
using System;
using System.Collections.Generic;
using AppControls;
using System.Windows;
using FenraTo.DayToDayProxy;
using Model;
using FenraTo;
using FenraTo.LDErrorWriter;
using System.Reflection;
using DevExpress.Xpf.Controls;


namespace FenraTo.DayToDay.BankReconcilationDetails
{
	/// <summary>
	/// Interaction logic for ChequeBounceStatus.xaml
	/// </summary>
	public partial class ChequeBounceStatus : BaseControl
	{
		#region 'Constructor'
		/// <summary>
		/// Replaced by a fresh client for the save call; Dispose sets it to null, which the load
		/// callback checks.
		/// </summary>
		DayToDayProxy.DayToDayServiceClient _DayToDayProxy = null;

		/// <summary>
		/// Rows from the caller; they are bound to the grid only once the lookup lists have
		/// arrived.
		/// </summary>
		List<Model.SCPaymentImport> _AutoBankReconcilation = null;

		/// <summary>
		/// Kept in a field so both upload handlers and Dispose can unsubscribe from it.
		/// </summary>
		Uploader objUploader = null;

		public ChequeBounceStatus(List<Model.SCPaymentImport> loAutoBankReconcilation)
		{
			InitializeComponent();

			_CurrActionControl = myActCtrl;

			_AutoBankReconcilation = loAutoBankReconcilation;
			
			// Runs after InitializeComponent because it uses the named XAML controls.
			PageLoad();
		}

		#endregion

		#region 'GridFormatting'
		private void GridColumnGenerator()
		{
			gridChequeBounceStatus.Columns.Clear();

			SearchBox searchBox = new SearchBox();

			string sCaptions = string.Empty;
			string sFields = string.Empty;
			string sWidths = string.Empty;
			string sDataTypes = string.Empty;
			string sVisiables = string.Empty;
			string sReadOnlys = string.Empty;

			// The six pipe strings are parallel, so each must keep nine entries in the same order;
			// e.g. the third entry of each gives "Voucher Date", bound to idvoucherdate, width
			// 100, type D.
			sCaptions = "Selection|Voucher No|Voucher Date|Client Code|Posting A/c|Amount|Narration 1|Narration 2|Status";

			sFields = "inSelected|icvoucherno|idvoucherdate|icclientcode|iccFiller4|Charges|icnarration1|icnarration2|icstatus";

			sWidths = "80|100|100|100|100|90|250|250|250";

			sDataTypes = "K|C|D|C|C|N2|C|C|C";

			sVisiables = "Y|Y|Y|Y|Y|Y|Y|Y|Y";

			sReadOnlys = "N|N|N|N|N|N|N|N|N";

			searchBox.Generate(sCaptions, sFields, sVisiables, sWidths, sDataTypes, sReadOnlys, gridChequeBounceStatus, "", false, "", "");
		}
		#endregion

		#region SelectedIndexChanged
		/// <summary>
		/// Keeps the JV number in step with the chosen series by showing that series' LASTSERIESNO.
		/// </summary>
		private void cbJvSeries_SelectedIndexChanged(object sender, RoutedEventArgs e)
		{
			if (cbJvSeries.SelectedItem != null)

				nTxtJVNumber.Text = (cbJvSeries.SelectedItem as Model.getSeriesmaster).LASTSERIESNO;
		}
		#endregion

		private void PageLoad()
		{

			IsLoading = true;

			GridColumnGenerator();

			myActCtrl.SaveFunc = CommandSave;

			_DayToDayProxy = ServiceFactory.CreateDayToDayClient();

			// The result holds one container per lookup: index 0 is the series list, index 1 the
			// exchange list.
			_DayToDayProxy.getJvDetailsCompleted += (s1, e1) =>
			{
				// Returns early if Dispose cleared the proxy before the response arrived.
				if (_DayToDayProxy == null)
					return;

				List<Model.ListContainer> _ListContainer = new List<Model.ListContainer>();

				// Cleared before the result check so a failed call also ends the busy state.
				IsLoading = false;

				if (DeCompressor.ErrorHandle(e1.Error) && DeCompressor.Execute(e1.Result, out _ListContainer))
				{ 

					cbJvSeries.ItemsSource = DeCompressor.Execute<List<Model.getSeriesmaster>>(_ListContainer[0].ListItem);

					cbJvExch.ItemsSource = DeCompressor.Execute<List<Model.getExchangemaster>>(_ListContainer[1].ListItem);

					gridChequeBounceStatus.ItemsSource = _AutoBankReconcilation;

					// Defaults both combos to their first entries and takes the JV number from the
					// first series.
					cbJvExch.SelectedIndex = 0;

					cbJvSeries.SelectedIndex = 0;

					nTxtJVNumber.Text = (cbJvSeries.SelectedItem as Model.getSeriesmaster).LASTSERIESNO;
				}
			};
			_DayToDayProxy.getJvDetailsAsync(null);
		}

		#region 'Save'

		/// <summary>
		/// Returns true whether the user confirms or cancels, and before the upload ends; the
		/// outcome is reported by the handlers.
		/// </summary>
		private bool CommandSave()
		{
			ErrorWindow.Result _Result = MessageHelper.Show("Would you like to Save JV Entries?", "Save", MsgBoxBtnType.OKCancel);

			if (_Result == ErrorWindow.Result.OK)
			{
				IsLoading = true;

				// Serializes whatever the grid currently shows, which after a save is the list the
				// service returned.
				byte[] lbResults = DeCompressor.ExecuteCompressInByte((List<Model.SCPaymentImport>)gridChequeBounceStatus.ItemsSource);

				// The GUID keeps each upload's file name distinct.
				string FileName = "JvSave_" + Guid.NewGuid().ToString() + ".txt";

				objUploader = new Uploader(FileName, lbResults);

				objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);

				objUploader.FileUploadCompleted += objUploader_FileUploadCompleted;

				objUploader.StartUpload();
			}

			return true;
			

		}

		/// <summary>
		/// Detaches itself, clears the busy state and shows the uploader's message.
		/// </summary>
		private void objUploader_UploadError(object sender, UploadErrorEventArgs e)
		{
			objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);

			IsLoading = false;

			MessageHelper.Show(e.Message);
		}

		/// <summary>
		/// Detaches first, then goes on only if the item's state text is exactly "Uploaded".
		/// </summary>
		private void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
		{
			objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;

			try
			{
				if (e.ItemInfo.State.ToString() == "Uploaded")
				{
					_DayToDayProxy = ServiceFactory.CreateDayToDayClient();

					_DayToDayProxy.JvSaveDetailsCompleted += new EventHandler<JvSaveDetailsCompletedEventArgs>(_DayToDayProxy_JvSaveDetailsCompleted);

					// The rows travel in the uploaded file; the service gets only its name, with
					// series code, current time, JV number and exchange code.
					_DayToDayProxy.JvSaveDetailsAsync(e.ItemInfo.Name,
													 (cbJvSeries.SelectedItem as Model.getSeriesmaster).SERIESCODE,
													   DateTime.Now,
													   nTxtJVNumber.Text, 
													   (cbJvExch.SelectedItem as Model.getExchangemaster).CODE, null);
				}
				else
				{
					IsLoading = false;

					MessageHelper.Show("File has not been uploaded");
				}
			}
			catch (Exception ex)
			{
				IsLoading = false;

				// Any exception is only logged; no message is shown to the user.
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
			}
		}

		/// <summary>
		/// On success the grid shows the returned rows so their status can be checked; on failure
		/// the grid is left unchanged.
		/// </summary>
		void _DayToDayProxy_JvSaveDetailsCompleted(object sender, JvSaveDetailsCompletedEventArgs e)
		{
			IsLoading = false;

			List<Model.SCPaymentImport> lst = null;

			if (DeCompressor.ErrorHandle(e.Error) &&  DeCompressor.Execute(e.Result, out lst))
			{
				gridChequeBounceStatus.ItemsSource = lst;

				MessageHelper.Show("JV Entries saved successfully please check the Status details");
			}
			
		}
		#endregion

		public string GetTitle()
		{
			return null;
		}

		public System.Windows.Controls.Control DefaultFocusableControl
		{
			get
			{
				return cbJvSeries;
			}
		}

		/// <summary>
		/// Aborts any pending call, detaches handlers and drops control references; the load
		/// callback then sees a null proxy and returns.
		/// </summary>
		public void Dispose()
		{
			if (objUploader != null)
			{
				objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);

				objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;

				objUploader = null;
			}

			if (_DayToDayProxy != null)
			{
				_DayToDayProxy.Abort();

				_DayToDayProxy.JvSaveDetailsCompleted-=new EventHandler<JvSaveDetailsCompletedEventArgs>(_DayToDayProxy_JvSaveDetailsCompleted);

				_DayToDayProxy = null;
			}

			_AutoBankReconcilation = null;

			cbJvSeries = null;

			nTxtJVNumber = null;

			cbJvExch = null;

			myActCtrl = null;

			gridChequeBounceStatus = null;

		}
	}
}
