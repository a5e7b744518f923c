/*
 * Runs in one of two modes, picked by the string passed to the constructor. In "bryearend646" mode
 * it loads exchange and book-type lists from the utility service and filters the book types by the
 * chosen exchange. It also asks the addon service whether the OK button may be enabled, and OK
 * sends a demat balance request. In any other mode it shows the margin panel, sets the transaction
 * date from the company start date, and looks up settlement rows whenever the date field loses
 * focus. Each async call attaches its completion handler just before it starts, and the handler
 * detaches it. Dispose aborts any client still held, detaches handlers and nulls fields.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using AppControls;
using FenraTo.LDErrorWriter;
using FenraTo.QueryDataProxy;
using DevExpress.Xpf.Grid;
using FenraTo.SystemSupportProxy;
using Model;
using System.ServiceModel;
using FenraTo.AddonProxy;
using DevExpress.Xpf.Editors;
using System.Windows.Threading;
using System.Reflection;
using FenraTo.UtilityServiceProxy;

namespace FenraTo.SystemSupport.YearEndFiles
{
	public partial class DematBalances : BaseControl, IBaseControl
	{
		#region Variable Declaration
		
		/// <summary>
		/// Set by GetBooktype from the CdslBook of the book type that matches both the exchange and
		/// book type texts.
		/// </summary>
		private string lcCdslBooktype = string.Empty;
		/// <summary>
		/// GroupCode of the matched book type, sent as the book type argument of the demat request;
		/// it stays empty until a match is found.
		/// </summary>
		private string lcBooktypecode = string.Empty;
		SystemSupportServiceClient mClient = null;
		/// <summary>
		/// Full exchange list from GetExchBooktype; its first CODE becomes the default exchange
		/// text.
		/// </summary>
		private List<getExchangemaster> _listExch;
		/// <summary>
		/// Every book type for every exchange, kept sorted by BookType; SetBooktypeAsperExch
		/// filters it per exchange.
		/// </summary>
		private List<Booktype> _listBooktype;
		QuanevoDataServiceClient objQuanevo = null;
		private List<getSettlementMaster> loSettleMast = null;
		UtilityServiceClient mUtilClient = null;
		/// <summary>
		/// Settlement rows from the last settlement details reply; every row gets NSelect set to
		/// true.
		/// </summary>
		private List<getSettlementMaster> _listSettlementEntity;
		/// <summary>
		/// Mode switch: "bryearend646" means demat import, and any other value means the margin
		/// screen.
		/// </summary>
		private string OptionType = null;
		/// <summary>
		/// GROUPNAME of the row picked in the settlement popup.
		/// </summary>
		private string lcBooktype = string.Empty;
		App app = (App)Application.Current;
		
		AddonServiceClient _AddonProxy = null;
		#endregion
		#region Constructor and Events

		public DematBalances(string tcOptionType)
		{
			InitializeComponent();
			OptionType = tcOptionType;
			_CurrActionControl = ActControl;
			ActionControl();
			ShortCutBind();
			// In demat mode the lists start empty, so a filter that runs before the service
			// replies finds no rows.
			if (OptionType == "bryearend646")
			{
				lblExchange.Visibility = Visibility.Visible;
				lblBooktype.Visibility = Visibility.Visible;
				lytUseInternalCode.Visibility = Visibility.Visible;
				lygmain.Header = "Import Criteria";
				_listExch = new List<getExchangemaster>();
				_listBooktype = new List<Booktype>();
			}
			else
			{
				lytgMarinDetails.Visibility = Visibility.Visible;
			}
			// Role checking happens only in demat mode, after the service load has begun.
			FillDetails();
			if (OptionType == "bryearend646") CheckRole();
		}

		#region General Events
		public void FillDetails()
		{
			if (OptionType == "bryearend646")
			{
				// Cleared in loObj_GetExchBooktypeCompleted, which also detaches the handler
				// attached here.
				this.IsLoading = true;
				mUtilClient = ServiceFactory.CreateUtilityServiceClient();
				mUtilClient.GetExchBooktypeCompleted += new EventHandler<GetExchBooktypeCompletedEventArgs>(loObj_GetExchBooktypeCompleted);
				mUtilClient.GetExchBooktypeAsync(null);
			}
			else
			{
				// ParseExact needs a dd/MM/yyyy string and throws if Startdate has any other form.
				dtxtTransactionDate.EditValue = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
			}
		}

		private void GetBooktype()
		{
			try
			{
				if (ccboBooktype.ItemsSource != null)
				{
					// Both texts must match, and the first match wins; with no match the two codes
					// keep their earlier values.
					List<Booktype> loEntity = _listBooktype.Where(p => p.BookType.Equals(ccboBooktype.Text) && p.Code.Equals(ccboExchange.Text)).ToList();
					if (loEntity.Count > 0)
					{
						lcBooktypecode = loEntity[0].GroupCode;
						lcCdslBooktype = loEntity[0].CdslBook;
					}
				}
			}
			catch (Exception ex)
			{				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
			}
		}
		private void SetBooktypeAsperExch()
		{
			// Filters by exchange, then sorts by BookType and rebinds; nulling ItemsSource first
			// forces the combo to rebind. The first entry's BookType becomes the text.
			List<Booktype> _listBook = _listBooktype.Where(p => p.Code.Equals(ccboExchange.Text)).ToList();
			if (_listBook.Count > 0)
			{
				_listBook = _listBook.OrderBy(p => p.BookType).ToList();
				ccboBooktype.ItemsSource = null;
				ccboBooktype.ItemsSource = _listBook;
				ccboBooktype.SelectedItem = _listBook.FirstOrDefault().GroupCode;
				ccboBooktype.Text = _listBook[0].BookType;
			}
			else
			{
				// No book types for this exchange: the list is cleared, so the book type change
				// handler skips GetBooktype.
				ccboBooktype.ItemsSource = null;
				ccboBooktype.Text = string.Empty;
			}
			_listBook = null;
		}
		#endregion
		#region Action Buttons
		public void ActionControl()
		{
			// The action control calls these delegates for its OK and Info buttons.
			ActControl.OkFunc = new Func<bool>(Ok_Click);
			ActControl.InfoFunc = new Func<bool>(Info_Click);
		}

		private bool Info_Click()
		{
			ShowShortcutKeyInfo = true;
			return true;
		}

		private void ShortCutBind()
		{
			// One shortcut row; STr4 carries the role key "DEMATBALANCES" in demat mode and is
			// empty otherwise.
			List<tbllds> loEntity = new List<tbllds>()
				{
				 new tbllds () { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok",STr4=OptionType == "bryearend646"?"DEMATBALANCES":""}			
				};
			ShortcutKeyInfo.FillGrid(loEntity, true);
			loEntity = null;
		}

		private bool Ok_Click()
		{
			// Loading is cleared only in the demat completion handler, so it is set only in
			// demat mode.
			mClient = ServiceFactory.CreateSystemSupportClient();
			if (OptionType == "bryearend646")
			{
				this.IsLoading = true;
				// 1 only when the box is checked; unchecked or indeterminate send 0.
				Int16 lnUseInternalCode = 0;
				if (chkUseIntCode.IsChecked == true) lnUseInternalCode = 1;
				mClient.getDematBalCompleted += new EventHandler<getDematBalCompletedEventArgs>(mClient_getDematBalCompleted);
				// Convert.ToDateTime parses Startdate with the current culture, unlike the fixed
				// en-GB pattern in FillDetails. Each click creates a new client and replaces
				// mClient.
				mClient.getDematBalAsync(ccboExchange.Text, lcBooktypecode, Convert.ToDateTime(CurrentCompany.Startdate), lnUseInternalCode);
			}
			return true;
		}
		#endregion

		#region Service Events
		private void CheckRole()
		{
			// The proxy is created once and pointed at app.Current_Url; later calls reuse it.
			if (_AddonProxy == null)
			{
				_AddonProxy = ServiceFactory.CreateAddonServiceClient();
				EndpointAddress endpointAdd = new EndpointAddress(app.Current_Url);
				_AddonProxy.Endpoint.Address = endpointAdd;
			}
			_AddonProxy.GetRolesDetailsCompleted += new EventHandler<AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
			_AddonProxy.GetRolesDetailsAsync(OptionType == "bryearend646" ? "DEMATBALANCES" : "", "", "");
		}

		void _AddonProxy_GetRolesDetailsCompleted(object sender, AddonProxy.GetRolesDetailsCompletedEventArgs e)
		{
			_AddonProxy.GetRolesDetailsCompleted -= new EventHandler<AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
			// The first result, converted to bool, enables or disables OK; an empty result leaves
			// the button as it was.
			if (e.Error != null) MessageHelper.Show(e.Error);
			else if (e.Result != null && e.Result.Count > 0)
				ActControl.EnableButton(ButtonType.OKButton, Convert.ToBoolean(e.Result[0]));
		}
		private void ccboExchange_SelectedIndexchanged(object sender, RoutedEventArgs e)
		{
			try
			{
				SetBooktypeAsperExch();
			}
			catch (Exception ex)
			{				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
			}
		}
		private void ccboBooktype_SelectedIndexchanged(object sender, RoutedEventArgs e)
		{
			// ItemsSource is null when the current exchange has no book types.
			if (ccboBooktype.ItemsSource != null)
			{
				GetBooktype();
			}
		}
		private void ccboBooktype_KeyDown(object sender, KeyEventArgs e)
		{
			// Space opens the dropdown, so it can be used from the keyboard.
			if (e.Key == Key.Space)
			{
				ccboBooktype.ShowPopup();
			}
		}

		private void ccboExchange_KeyDown(object sender, KeyEventArgs e)
		{
			if (e.Key == Key.Space)
			{
				ccboExchange.ShowPopup();
			}
		}
		private void cboExchangeBooktype_PopupClosed(object sender, ClosePopupEventArgs e)
		{
			if (cboExchangeBooktype.SelectedItem != null)
			{
				var lnRow = cboExchangeBooktype.SelectedItem as getSettlementMaster;
				// Text shows EXCHCODE;GROUPCODE;VALLAN, the same form the settlement handler uses
				// for the first row.
				if (lnRow != null) cboExchangeBooktype.Text = lnRow.EXCHCODE + ";" + lnRow.GROUPCODE + ";" + lnRow.VALLAN;
				lcBooktype = lnRow.GROUPNAME;
			}
		}

		private void dtxtTransactionDate_LostFocus(object sender, RoutedEventArgs e)
		{
			// Takes the first ten characters of the date's current-culture string and parses them
			// as dd/MM/yyyy; the request below passes dtxtTransactionDate.DateTime directly.
			DateTime ldtSystemDate = DateTime.ParseExact(Convert.ToString(dtxtTransactionDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
			this.IsLoading = true;
			// Every focus loss starts a fresh request on a new client.
			objQuanevo = ServiceFactory.CreateQuanevoDataClient();
			objQuanevo.getSettlementDetailsCompleted += new EventHandler<getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
			objQuanevo.getSettlementDetailsAsync(0, 9, string.Empty, string.Empty, 0, dtxtTransactionDate.DateTime, "", false);
		}

		#endregion

		#region Services
		void mClient_getDematBalCompleted(object sender, getDematBalCompletedEventArgs e)
		{
			((SystemSupportServiceClient)sender).getDematBalCompleted -= new EventHandler<getDematBalCompletedEventArgs>(mClient_getDematBalCompleted);
			// Cleared here to match Ok_Click, which sets IsLoading only in demat mode.
			this.IsLoading = false;
			if (DeCompressor.ErrorHandle(e.Error))
			{
				// A message appears only for the result "99"; any other result shows nothing.
				if (e.Result == "99") MessageHelper.Show("Completed Successfully");

			}



		}
		#endregion
		#region Utility Events
		private void loObj_GetExchBooktypeCompleted(object sender, GetExchBooktypeCompletedEventArgs e)
		{
			try
			{
				IsLoading = false;
				mUtilClient.GetExchBooktypeCompleted -= new EventHandler<GetExchBooktypeCompletedEventArgs>(loObj_GetExchBooktypeCompleted);
				List<ListContainer> loRetList = null;
				// The reply holds two packed lists: index 0 is exchanges and index 1 is book
				// types.
				if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out loRetList))
				{
					_listExch = DeCompressor.Execute<List<getExchangemaster>>(loRetList[0].ListItem);
					ccboExchange.ItemsSource = _listExch;
					// An empty exchange list throws here; the catch below logs the error.
					ccboExchange.Text = _listExch[0].CODE;
					_listBooktype = DeCompressor.Execute<List<Booktype>>(loRetList[1].ListItem);
					_listBooktype = _listBooktype.OrderBy(p => p.BookType).ToList();
					// Fills the book type combo for the default exchange just set.
					SetBooktypeAsperExch();
					// BeginInvoke queues the focus so that it runs after this handler returns.
					this.Dispatcher.BeginInvoke(() =>
					{
						ccboExchange.Focus();
					});
				}
				loRetList = null;
			}
			catch (Exception ex)
			{				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
			}
		}

		private void objQuanevo_getSettlementDetailsCompleted(object sender, getSettlementDetailsCompletedEventArgs e)
		{
			((QuanevoDataServiceClient)sender).getSettlementDetailsCompleted -= new EventHandler<getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
			this.IsLoading = false;
			try
			{
				if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _listSettlementEntity))
				{
					if (_listSettlementEntity.Count > 0)
					{
						// Marks every returned row as selected before filtering.
						foreach (var lloRow in _listSettlementEntity) lloRow.NSelect = true;
					}
					// Only rows with group code FU or FB are offered, and the first becomes the
					// displayed text.
					List<getSettlementMaster> loEntity = _listSettlementEntity.Where(p => p.GROUPCODE == "FU" || p.GROUPCODE == "FB").ToList();
					if (loEntity.Count > 0)
					{
						cboExchangeBooktype.ItemsSource = loEntity;
						cboExchangeBooktype.Text = loEntity[0].EXCHCODE + ";" + loEntity[0].GROUPCODE + ";" + loEntity[0].VALLAN;
					}
					else
					{
						// Rows came back, but none had an FU or FB group code.
						MessageHelper.Show("Data does not exists for criteria selected", "Exchange Problem", dtxtTransactionDate);
					}
				}
				else
				{
					// A service error or a failed decode clears the combo.
					cboExchangeBooktype.ItemsSource = null;
					cboExchangeBooktype.Text = string.Empty;
				}
			}
			catch (Exception ex)
			{				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
			}
		}
		#endregion
		#endregion
		#region Custom Event

		/// <summary>
		/// Title depends only on the mode string.
		/// </summary>
		public string GetTitle()
		{
			string lcTitle = string.Empty;
			if (OptionType == "bryearend646")
			{
				lcTitle = "Import Demat Details";
			}
			else
			{
				lcTitle = "Export / Import of Margin Details";
			}
			return lcTitle;
		}


		/// <summary>
		/// The exchange combo gets first focus in both modes.
		/// </summary>
		public System.Windows.Controls.Control DefaultFocusableControl
		{
			get
			{
				return ccboExchange;
			}
		}
		#endregion


		#region IDisposable Members
		/// <summary>
		/// Each client is aborted before its handler is detached, so no reply arrives afterwards.
		/// All fields and controls are then nulled, and the control cannot be used after this.
		/// </summary>
		public void Dispose()
		{
			ccboExchange.SelectedIndexChanged -= ccboExchange_SelectedIndexchanged;
			ccboBooktype.SelectedIndexChanged -= ccboBooktype_SelectedIndexchanged;
			ccboBooktype.KeyDown -= ccboBooktype_KeyDown;
			ccboExchange.KeyDown -= ccboExchange_KeyDown;
			if (mClient != null)
			{
				mClient.Abort();
				mClient.getDematBalCompleted -= new EventHandler<getDematBalCompletedEventArgs>(mClient_getDematBalCompleted);
				mClient = null;
			}
			if (mUtilClient != null)
			{
				mUtilClient.Abort();
				mUtilClient.GetExchBooktypeCompleted -= new EventHandler<GetExchBooktypeCompletedEventArgs>(loObj_GetExchBooktypeCompleted);
				mUtilClient = null;
			}
			if (objQuanevo != null)
			{
				objQuanevo.Abort();
				objQuanevo.getSettlementDetailsCompleted -= new EventHandler<getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
				objQuanevo = null;
			}
			if (_AddonProxy != null)
			{
				_AddonProxy.Abort();
				_AddonProxy.GetRolesDetailsCompleted -= new EventHandler<AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
				_AddonProxy = null;
			}
			if (cboExchangeBooktype != null)
			{
				cboExchangeBooktype.ItemsSource = null;
				cboExchangeBooktype = null;
			}
			dtxtTransactionDate = null;
			lblexchandbooktype = null;
			lcBooktype = null;
			lytgMarinDetails = null;
			lyTransDate = null;
			lytSettlement = null;
			lytUseInternalCode = null;
			ntxtSettlement = null;
			OptionType = null;
			lcCdslBooktype = null;
			lcBooktypecode = null;
			_listExch = null;
			_listBooktype = null;
			loSettleMast = null;
			MainLayout = null;
			DataContext = null;
			Content = null;
			_CurrActionControl = null;
			ActControl = null;
			lblExchange = null;
			ccboExchange = null;
			lblBooktype = null;
			ccboBooktype = null;
			chkUseIntCode = null;
			
		}
		#endregion
	}
}
