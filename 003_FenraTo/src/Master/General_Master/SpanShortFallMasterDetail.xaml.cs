/*
 * Screen for viewing and maintaining span shortfall records: a charge code, a cash percent, a
 * collateral percent and an include-POA-stock flag. Toolbar actions wired in CrudCall record the
 * current action in CurrCRUDState and call the matching button handler. Reads go through FillData,
 * which stores its option in lcCallingfrom; the GetDetail reply then either fills the form and
 * pager or fills a browse grid, which is shown as a tab or exported to Excel. Saves and deletes
 * send SetSpanshortper, and its reply decides, from CurrCRUDState, whether to clear the form or
 * reload the first record.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;
using System.Collections.Generic;
using FenraTo.MasterProxy;
using AppControls;
using FenraTo;
using TalteTra;
using Model;
using FenraTo.LDErrorWriter;

namespace FenraTo.Master.General_Master
{
	public partial class SpanShortFallMasterDetail :BaseControl,IBaseControl
	{
		#region Declaration and Constructor..
		MasterServiceClient mClient = null;	
		SearchBox lo_BrwsGrid = new SearchBox();
		LDSearchWindow mSearchBox = new LDSearchWindow();
		/// <summary>
		/// Current pager position, starting at 1; the pager handler and the cancel action both
		/// update it.
		/// </summary>
		int? ln_RecNo = 1;
		/// <summary>
		/// Last toolbar action ("Inserted", "Updated", "Deleted", "Excel", "Search", "Browse"); the
		/// save reply and the GetDetail reply branch on it.
		/// </summary>
		string CurrCRUDState = string.Empty;
		/// <summary>
		/// Option of the most recent FillData call, read later by the GetDetail reply and by
		/// GenerateBrowseWindow.
		/// </summary>
		string lcCallingfrom = string.Empty;
		string sRepHdr = string.Empty;
		string lcStr = string.Empty;
		ShortFallMasterSC Spanshrtfalldet = null;//New Model
		List<ShortFallMasterSC> _list = null;
		List<string> RolesDet = null;
		List<tbllds> lstShortcutInfo = null;
		ShortFallMasterSC _List = null;
		List<ListContainer> mListContainer = null;
		List<ShortFallMasterSC> _Datalist = null;

		public SpanShortFallMasterDetail()
		{
			this.AllowMultipleInstance = false;
			InitializeComponent();
			// Spanshrtfalldet is still null at this point; the form gets a record only when the
			// first GetDetail reply arrives.
			this.LayoutRoot.DataContext = Spanshrtfalldet;
			IsLoading = true;
			CrudCall();
			ShortCutBind();
			FillData("Normal", 0);  //Normal-fetch 1st record
			this.mSearchBox.Closed += new EventHandler(this.mSearchBox_Closed);
			this.mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(this.mSearchBox_SearchDone);
		}
		#endregion

		#region User Defined Function
		void CrudCall()
		{
			// Each toolbar delegate sets CurrCRUDState before calling its handler, because the
			// save and GetDetail replies decide their follow-up from it. Save sets no state, so it
			// keeps the "Inserted" or "Updated" left by Add or Edit.
			_CurrCRUDControl = crud;
			crud.AddFunc = () =>
			{
				CurrCRUDState = "Inserted";
				btnAdd_Click(null, null);
				return true;
			};
			crud.EditFunc = () =>
			{
				CurrCRUDState = "Updated";
				btnEdit_Click(null, null);
				return true;
			};
			crud.DeleteFunc = () =>
			{
				CurrCRUDState = "Deleted";
				btnDelete_Click(null, null);
				return true;
			};
			crud.ExcelFunc = () =>
			{
				CurrCRUDState = "Excel";
				btnExcel_Click(null, null);
				return true;
			};
			crud.SearchFunc = () =>
			{
				CurrCRUDState = "Search";
				btnFind_Click(null, null);
				return true;
			};
			crud.BrowseFunc = () =>
			{
				CurrCRUDState = "Browse";
				btnBrws_Click(null, null);
				return true;
			};
			crud.SaveFunc = () =>
			{
				btnSave_Click(null, null);
				return true;
			};
			crud.InfoFunc = () =>
			{
				InfoClick();
				return true;
			};
			crud.ValidateFunc = Validate;
			// Cancel locks the inputs, reloads the first record and puts the pager back on record
			// 1, dropping any unsaved edits.
			crud.CancelFunc = () =>
			{
				IsReadOnlyControls(true);
				FillData("Normal", 0);  //Normal-fetch 1st record
				ln_RecNo = 1;
				myPager._CurrRec = 1;
				myPager.IsEnabled = true;
				this.Dispatcher.BeginInvoke(() => { txtChargeCode.Focus(); });
				return true;
			};
		}
		private void InfoClick()
		{
			ShowShortcutKeyInfo = true;
		}
		/// <summary>
		/// Fills the shortcut-key grid that InfoClick shows when the Info action runs.
		/// </summary>
		void ShortCutBind()
		{
			lstShortcutInfo = new List<tbllds>();
			lstShortcutInfo.Add(new tbllds() { STr1 = "Add", STr2 = "Ctrl + A", STr3 = "Add new Data" ,STr4= "SPANSHORTFALLMASTER"});
			lstShortcutInfo.Add(new tbllds() { STr1 = "Edit", STr2 = "Ctrl + E", STr3 = "Edit Previous Data" , STr4 = "SPANSHORTFALLMASTER"});
			lstShortcutInfo.Add(new tbllds() { STr1 = "Delete", STr2 = "Ctrl + X", STr3 = "Delete Data" , STr4 = "SPANSHORTFALLMASTER"});
			lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Ctrl + S", STr3 = "Save Data" });
			lstShortcutInfo.Add(new tbllds() { STr1 = "Search", STr2 = "Ctrl + F", STr3 = "Search Data" });
			lstShortcutInfo.Add(new tbllds() { STr1 = "Cancel", STr2 = "Ctrl + C", STr3 = "Cancel Data" });
			lstShortcutInfo.Add(new tbllds() { STr1 = "Browse", STr2 = "Ctrl + B", STr3 = "Browse Data" });
			lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Ctrl + Q", STr3 = "Export to Excel" });
			ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
		}
		public bool Validate()
		{
			// Validates the whole control; on failure the errors are shown and the toolbar gets
			// false.
			if (MyValidationHelper.IsValid(this, new FrameworkElement[] { this }) == false)
			{
				ShowValidationError();
				return false;
			}
			else
				return true;
		}

		/// <summary>
		/// To Handle save/edit/cance mode
		/// </summary>
		/// <param name="p"></param>
		void IsReadOnlyControls(bool p)
		{
			// The inputs are read-only and disabled together when p is true, and editable and
			// enabled when p is false.
			chkIncludePOAStock.IsReadOnly = txtChargeCode.IsReadOnly = txtCashPercent.IsReadOnly = txtColltralPercent.IsReadOnly = p;
			chkIncludePOAStock.IsEnabled = txtChargeCode.IsEnabled = txtCashPercent.IsEnabled = txtColltralPercent.IsEnabled = !p;
		}

		/// <summary>
		/// To Clear Control
		/// </summary>
		void ClearControls()
		{
			txtChargeCode.Text = string.Empty;
			txtCashPercent.Text = string.Empty;
			txtColltralPercent.Text = string.Empty;
			chkIncludePOAStock.IsChecked = false;
		}

		void GenerateBrowseWindow()
		{
			// The header, width, data type, field name, visibility and summary arrays are matched
			// by position, so all must stay four entries long and in the same column order.
			lo_BrwsGrid.GridControl.FilterString = string.Empty;
			lo_BrwsGrid.GridView.ShowGroupPanel = false;
			mSearchBox.Width = 1500;
			lo_BrwsGrid.KeepPosition = false;
			lo_BrwsGrid.SetTitle("Browse Span ShortFall Master");
			lo_BrwsGrid.SetFieldHeader(new string[] { "Charge Code", "Cash Percent", "Collateral Percent", "Include POA Stock" });
			lo_BrwsGrid.SetColumnWidth(new string[] { "120", "100", "100", "100" });
			// lcCallingfrom still holds the option of the previous FillData call here, because
			// btnExcel_Click calls FillData only after this method. The last column uses type "N"
			// when that option was "Excel" and "X" otherwise.
			if (lcCallingfrom == "Excel")
				lo_BrwsGrid.SetDataType(new string[] { "C", "N4", "N4", "N" });
			else
				lo_BrwsGrid.SetDataType(new string[] { "C", "N4", "N4", "X" });
			lo_BrwsGrid.SetFieldName(new string[] { "cChargeCode", "nCashPercent", "nCollatralPercent", "nIncludePOAStock" });
			lo_BrwsGrid.SetColumnVisible(new String[] { "Y", "Y", "Y", "Y" });
			lo_BrwsGrid.SetColumnSummary(new String[] { "N", "N", "N", "N" });
			lo_BrwsGrid.GridControl.ShowLoadingPanel = true;
		}

		void Searchrecord()
		{
			mSearchBox.ItemsSource = null;
			mSearchBox.Title = "Account Search";
			// Removing the handler before adding it keeps repeated opens from subscribing it
			// twice.
			mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
			mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
			mSearchBox.ShowDialog();
		}
		/// <summary>
		/// To fetch span shortfall detail records
		/// </summary>
		/// <param name="tcOption"></param>
		/// <param name="tnRowNum"></param>
		void FillData(string tcOption, double tnRowNum)
		{
			// lcCallingfrom keeps the caller's option while the service gets a blank option for
			// "Browse", "Find", "Normal" and "Excel". For example, FillData("Browse", 0) sends
			// ("", 0, "Browse"), and FillData("Fetching", 3) sends ("Fetching", 3, "Fetching").
			lcCallingfrom = tcOption;
			if (tcOption == "Browse" || tcOption == "Find" || tcOption == "Normal" || tcOption == "Excel")
				tcOption = "";
			IsLoading = true;
			// Inputs stay locked while a read is running.
			IsReadOnlyControls(true);
			// A new client is created per request and the handler is attached to that client. The
			// completion handler detaches itself from the client that raised it, so a second
			// request started before the first completes keeps its own handler.
			mClient = ServiceFactory.CreateMasterClient();
			mClient.GetDetailCompleted += new EventHandler<GetDetailCompletedEventArgs>(mClient_GetDetailCompleted);
			mClient.GetDetailAsync(tcOption, tnRowNum, lcCallingfrom, null);
		}
		#endregion

		#region Button Click
		/// <summary>
		/// To Handle add mode
		/// </summary>
		public void btnAdd_Click(object sender, BasicButtonArgs e)
		{
			// The pager is disabled during entry; the save reply turns it back on.
			myPager.IsEnabled = false;
			ClearControls();
			IsReadOnlyControls(false);
		}
		/// <summary>
		/// To Handle Edit mode
		/// </summary>
		public void btnEdit_Click(object sender, BasicButtonArgs e)
		{
			myPager.IsEnabled = false;
			IsReadOnlyControls(false);
			// Charge code stays disabled while editing; a delete request carries only the charge
			// code.
			txtChargeCode.IsEnabled = false;
			this.Dispatcher.BeginInvoke(() => { txtCashPercent.Focus(); });
		}
		/// <summary>
		/// To Delete Selected record
		/// </summary>
		public void btnDelete_Click(object sender, BasicButtonArgs e)
		{
			// With no record loaded the action does nothing.
			if (LayoutRoot.DataContext != null)
			{
				_List = new ShortFallMasterSC();
				_List.cChargeCode = txtChargeCode.Text;
				mClient = ServiceFactory.CreateMasterClient();
				mClient.SetSpanshortperCompleted += new EventHandler<SetSpanshortperCompletedEventArgs>(mClient_SetSpanshortperCompleted);
				// CurrCRUDState ("Deleted" here) is passed as both state arguments.
				mClient.SetSpanshortperAsync(_List, CurrCRUDState, CurrCRUDState);
			}
		}
		/// <summary>
		/// btnExcel
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		public void btnExcel_Click(object sender, BasicButtonArgs e)
		{
			try
			{
				if (LayoutRoot.DataContext != null)
				{
					// A fresh grid is built for each export. The GetDetail reply for "Excel" loads
					// the data into it and then exports from it, so the grid must be set up and
					// opened before FillData runs.
					lo_BrwsGrid = new SearchBox();
					GenerateBrowseWindow();
					lo_BrwsGrid.Open(true);
					FillData("Excel", 0);
				}
				else
					MessageHelper.Show("No record found for Export to Excel.");
			}
			catch (Exception exc)
			{
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
			}
		}
		/// <summary>
		/// To Find selected record
		/// </summary>
		public void btnFind_Click(object sender, BasicButtonArgs e)
		{
			lo_BrwsGrid = new SearchBox();
			lo_BrwsGrid.GridControl.ItemsSource = null;
			// The browse grid is replaced and cleared before the charge-code request and the
			// "Find" read run. The GetDetail reply for "Find" matches neither of its branches, so
			// it only refreshes the role buttons.
			mClient.ChargecodedetCompleted +=new EventHandler<ChargecodedetCompletedEventArgs>(mClient_ChargecodedetCompleted);
			mClient.ChargecodedetAsync("", null);
			FillData("Find", 0);
		}
		/// <summary>
		/// To Save New/Update
		/// </summary>
		public void btnSave_Click(object sender, BasicButtonArgs e)
		{
			try
			{
				Spanshrtfalldet = new ShortFallMasterSC();
				Spanshrtfalldet.cChargeCode = txtChargeCode.Text;
				Spanshrtfalldet.nCashPercent = Convert.ToDouble(txtCashPercent.Text);
				Spanshrtfalldet.nCollatralPercent = Convert.ToDouble(txtColltralPercent.Text);
				// The check box is stored as 1 or 0.
				Spanshrtfalldet.nIncludePOAStock = Convert.ToDouble(chkIncludePOAStock.IsChecked == true ? 1 : 0);
				mClient = ServiceFactory.CreateMasterClient();
				mClient.SetSpanshortperCompleted += new EventHandler<SetSpanshortperCompletedEventArgs>(mClient_SetSpanshortperCompleted);
				mClient.SetSpanshortperAsync(Spanshrtfalldet, CurrCRUDState, CurrCRUDState);

				// The inputs stay editable after an insert request so the next record can be
				// typed, but are locked again after an update request, before the reply arrives.
				IsReadOnlyControls(false);
				if (CurrCRUDState == "Updated")
				{
					IsReadOnlyControls(true);
				}
			}
			catch (Exception exc)
			{
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
			}
		}

		void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
		{
			// Moving to page 5, for example, shows 5 in the pager box and sends
			// FillData("Fetching", 5), and the reply shows the first item it returns.
			ln_RecNo = e.NewValue;
			myPager.TxtTop.Text = Convert.ToString(ln_RecNo);
			myPager._CurrRec = ln_RecNo.Value;
			FillData("Fetching", Convert.ToDouble(ln_RecNo));  //Fetching -To fetch Perticular Page
		}
		/// <summary>
		/// btnBrws
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		public void btnBrws_Click(object sender, BasicButtonArgs e)
		{
			// Browse needs a loaded record; otherwise only a message is shown.
			if (LayoutRoot.DataContext != null)
			{
				IsLoading = true;
				if (lo_BrwsGrid == null)
					lo_BrwsGrid = new SearchBox();
				// The double-click handler is added each time browse opens, on the same grid
				// object when it already exists.
				lo_BrwsGrid.GridDoubleClickHandler += new SearchBox.GridRowSelected(lo_BrwsGrid_GridDoubleClickHandler);
				GenerateBrowseWindow();
				lo_BrwsGrid.Open(true);
				// The chained assignment sets all three properties to false, turning off the
				// loading panel that GenerateBrowseWindow switched on.
				lo_BrwsGrid.GridControl.ShowLoadingPanel = lo_BrwsGrid.KeepPosition = lo_BrwsGrid.GridView.ShowGroupPanel = false;
				lo_BrwsGrid.HorizontalAlignment = System.Windows.HorizontalAlignment.Center;
				lo_BrwsGrid.VerticalAlignment = System.Windows.VerticalAlignment.Center;
				lo_BrwsGrid.Height = 400;
				lo_BrwsGrid.GridView.ShowFilterPanelMode = DevExpress.Xpf.Grid.ShowFilterPanelMode.Never;
				FillData("Browse", 0);
			}
			else
				MessageHelper.Show("No data found.");
		}

		#endregion
		#region Event
		void mSearchBox_Closed(object sender, EventArgs e)
		{
			// SearchDone is removed and added again, and the radio-button handler is removed;
			// Searchrecord adds that one back on the next open.
			mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(this.mSearchBox_SearchDone);
			mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
			mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(this.mSearchBox_SearchDone);
		}
		void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
		{
			try
			{
				_List = new ShortFallMasterSC();
				mSearchBox.GridControl.ShowLoadingPanel = true;
				mSearchBox.GridControl.ItemsSource = null;
				// The clicked button's caption becomes a pattern: "All" becomes empty, "0-9" is
				// kept as is, and any other caption such as "A" becomes "A%".
				string lcContent = ((ContentControl)sender).Content.ToString();
				if (lcContent.Equals("All"))
					lcContent = string.Empty;
				else if (!lcContent.Equals("0-9"))
				{
					lcContent = lcContent + "%";
				}
				mClient = ServiceFactory.CreateMasterClient();
				mClient.ChargecodedetAsync("", null);
				mClient.ChargecodedetCompleted +=new EventHandler<ChargecodedetCompletedEventArgs>(mClient_ChargecodedetCompleted);
				
			}
			catch (Exception exc)
			{
				mSearchBox.GridControl.ShowLoadingPanel = false;
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
			}
		}
		void mSearchBox_SearchDone(bool completedWork)
		{
			try
			{
				if (completedWork)
				{
					// When no row is selected, lo_Row is null, and the next line throws; the catch
					// logs the error.
					getSearchData lo_Row = mSearchBox.GridControl.SelectedItem as getSearchData;
					txtCashPercent.Text = lo_Row.CCLIENTCODE;
					txtColltralPercent.Text = lo_Row.CCLIENTNAME;
					mSearchBox.Hide();
					completedWork = false;
					return;
				}
			}
			catch (Exception exc)
			{
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
			}
		}
		/// <summary>
		/// To show the record selected in the browse grid
		/// </summary>
		/// <param name="SelectedRecordNo"></param>
		void lo_BrwsGrid_GridDoubleClickHandler(int SelectedRecordNo)
		{
			// Negative row handles are skipped, so a record is loaded only when a data row has
			// focus.
			if (lo_BrwsGrid.GridControl.View.FocusedRowHandle >= 0)
			{
				_List = lo_BrwsGrid.GridControl.SelectedItem as ShortFallMasterSC;
				// The selected row becomes the data context, and its values are copied into the
				// inputs; a flag of 1 checks the box, and any other value clears it.
				LayoutRoot.DataContext = _List;
				txtChargeCode.Text = _List.cChargeCode;
				txtCashPercent.Text = Convert.ToString(_List.nCashPercent);
				txtColltralPercent.Text = Convert.ToString(_List.nCollatralPercent);
				chkIncludePOAStock.IsChecked = _List.nIncludePOAStock == 1 ? true : false;
				// The tab switch is queued on the dispatcher so it runs after the double-click has
				// been handled.
				this.Dispatcher.BeginInvoke(new Action(() => { TabControl.SelectedIndex = 0; }));
			}
		}
		#endregion

		#region Service Methods
		void mClient_ChargecodedetCompleted(object sender, ChargecodedetCompletedEventArgs e)
		{
			IsLoading = false;
			// The handler is detached from whichever client mClient currently holds.
			mClient.ChargecodedetCompleted -= new EventHandler<ChargecodedetCompletedEventArgs>(mClient_ChargecodedetCompleted);
			try
			{
				_list = new List<ShortFallMasterSC>();
				// The reply is decompressed into _list only when ErrorHandle accepts e.Error.
				if (DeCompressor.ErrorHandle(e.Error))
				{
					if (DeCompressor.Execute<List<ShortFallMasterSC>>(e.Result, e.Error, out _list))
					{
						if (_list.Count > 0)
						{
						}
					}
				}
			}
			catch (Exception exc)
			{

				LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
			}
		}
		/// <summary>
		/// To Fill Data
		/// </summary>
		void mClient_GetDetailCompleted(object sender, GetDetailCompletedEventArgs e)
		{
			IsLoading = false;
			((MasterServiceClient)sender).GetDetailCompleted -= new EventHandler<GetDetailCompletedEventArgs>(mClient_GetDetailCompleted);
			try
			{
				mListContainer = null;
				if (DeCompressor.ErrorHandle(e.Error))
				{
					// The reply is a container list; the records are taken only from its first
					// container, and the role buttons are refreshed from the same reply.
					if (DeCompressor.Execute<List<ListContainer>>(e.Result, out mListContainer, true))
					{
						RolesDet = e.RoleButton;
						Helper.RoleButton(crud, RolesDet);
						_Datalist = DeCompressor.Execute<List<ShortFallMasterSC>>(mListContainer[0].ListItem, "");
						if (_Datalist.Count > 0)
						{
							// "Normal" sizes the pager from the row count, for example 12 rows
							// give 12 pages. "Fetching" keeps the pager as it is. Both show only
							// the first row returned.
							if (lcCallingfrom == "Normal" || lcCallingfrom == "Fetching")
							{
								if (lcCallingfrom != "Fetching")
									myPager.InitializePager(_Datalist.Count);

								Spanshrtfalldet = _Datalist[0];
								// Setting the data context to null first makes the bindings
								// refresh even when the new record is the same object.
								LayoutRoot.DataContext = null;
								LayoutRoot.DataContext = Spanshrtfalldet;
								txtChargeCode.Text = _Datalist[0].cChargeCode;
								txtCashPercent.Text = Convert.ToString(_Datalist[0].nCashPercent);
								txtColltralPercent.Text = Convert.ToString(_Datalist[0].nCollatralPercent);
								chkIncludePOAStock.IsChecked = _Datalist[0].nIncludePOAStock == 1 ? true : false;
							}
							else if (lcCallingfrom == "Browse" || lcCallingfrom == "Excel")
							{
								lo_BrwsGrid.GridControl.ItemsSource = _Datalist;
								lo_BrwsGrid.GridControl.ShowLoadingPanel = false;
								// A browse tab is added only when the Browse action started the
								// read; an Excel read goes on to the export instead, since the
								// Excel action leaves CurrCRUDState at "Excel".
								if (CurrCRUDState.ToString() == "Browse")
								{
									AddTabItem(lo_BrwsGrid.GridControl, string.Format("{0} - Browse Window", TitleHint));
								}
								else if (lcCallingfrom == "Excel")
								{
									sRepHdr = "Span ShortFall Master Details for Financial Year : " + CurrentCompany.FinancialYear;
									lcStr = ExportToExcel.ExportDataGrid(lo_BrwsGrid.GridControl, "SpanShortFallMaster", "SpanShortFallMaster", sRepHdr, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0, null);
									// A non-empty export result is shown as the completion
									// message. An empty result cancels the toolbar transaction.
									if (!string.IsNullOrWhiteSpace(lcStr))
										MessageHelper.Show(lcStr, "Export Done", "");
									else
										crud.CancelTransaction();
									// The report header and result text are cleared after each
									// export.
									sRepHdr = null;
									lcStr = null;
								}
							}
						}
					}
				}
			}
			catch (Exception exc)
			{
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
			}
		}
		void mClient_SetSpanshortperCompleted(object sender, SetSpanshortperCompletedEventArgs e)
		{
			IsLoading = false;
			mClient.SetSpanshortperCompleted -= new EventHandler<SetSpanshortperCompletedEventArgs>(mClient_SetSpanshortperCompleted);
			// The pager is turned back on when any save or delete reply arrives, whether it
			// succeeded or failed.
			myPager.IsEnabled = true;
			if (DeCompressor.ErrorHandle(e.Error))
			{
				// Only this exact result string counts as success. Any other result string, when
				// ErrorHandle accepts e.Error, shows nothing and leaves the toolbar transaction
				// open.
				if (e.Result == "99~")
				{
					// CurrCRUDState completes the message, for example "Record Inserted
					// Successfully".
					ErrorWindow.Result res = MessageHelper.Show("Record " + CurrCRUDState + " Successfully"); //To Show MEssage
					crud.SetEnable(ButtonType.CancelButton, true);
					if (res == ErrorWindow.Result.Ok)
					{
						this.Dispatcher.BeginInvoke(() => { txtChargeCode.Focus(); });
						// After an insert, the form is cleared and left editable for the next
						// entry, and the transaction is cancelled. After an update or delete, the
						// first record is reloaded, the inputs are locked and the transaction is
						// committed. Nothing of this runs unless the message is closed with Ok.
						if (CurrCRUDState.ToString() == "Inserted")
						{
							ClearControls();
							IsReadOnlyControls(false);
							crud.CancelTransaction();
						}
						else if (CurrCRUDState.ToString() == "Updated")
						{
							this.Dispatcher.BeginInvoke(() => { txtChargeCode.Focus(); });
							FillData("Normal", 0);   //Normal - to fetch 1st record
							IsReadOnlyControls(true);
							crud.CommitTransaction();
						}
						else if (CurrCRUDState.ToString() == "Deleted")
						{
							crud.CommitTransaction();
							FillData("Normal", 0);    //Normal - to fetch 1st record
							IsReadOnlyControls(true);
						}

					}

				}
			}
			else
			{
				// When ErrorHandle rejects e.Error, the error is shown and the toolbar transaction
				// is cancelled.
				MessageHelper.Show(e.Error);
				crud.CancelTransaction();
			}
		}
		#endregion
		public string GetTitle()
		{
			return "Span Shortfall Master Details";
		}

		public System.Windows.Controls.Control DefaultFocusableControl
		{
			get { return txtChargeCode; }
		}

		/// <summary>
		/// Aborts the current client and detaches every service, pager, search and browse handler
		/// this control added, then drops its references so the screen can be released.
		/// </summary>
		public void Dispose()
		{
			if (mClient != null)
			{
				// Abort is called before the handlers are detached.
				mClient.Abort();
				mClient.GetDetailCompleted -= new EventHandler<GetDetailCompletedEventArgs>(mClient_GetDetailCompleted);
				mClient.SetSpanshortperCompleted -= new EventHandler<SetSpanshortperCompletedEventArgs>(mClient_SetSpanshortperCompleted);
				mClient.ChargecodedetCompleted -= new EventHandler<ChargecodedetCompletedEventArgs>(mClient_ChargecodedetCompleted);
				mClient = null;
			}
			CurrCRUDState = null;
			lcCallingfrom = null;
			sRepHdr = null;
			lcStr = null;
			Spanshrtfalldet = null;
			_list = null;
			RolesDet = null;
			lstShortcutInfo = null;
			_List = null;
			mListContainer = null;
			_Datalist = null;

			// Pager
			myPager.PagerIndexChanged -= new FenraTo.CustomControl.MyPager.PageIndexhandler(myPager_PagerIndexChanged);
			// Searchbox
			if (mSearchBox != null)
			{
				mSearchBox.Closed -= new EventHandler(mSearchBox_Closed);
				mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
				mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
				mSearchBox = null;
			}
			// Browse
			if (lo_BrwsGrid != null)
			{
				lo_BrwsGrid.GridDoubleClickHandler -= new SearchBox.GridRowSelected(lo_BrwsGrid_GridDoubleClickHandler);
				lo_BrwsGrid = null;
			}
			 
			txtCashPercent = null;
			txtChargeCode = null;
			txtColltralPercent = null;
			chkIncludePOAStock = null;
			_CurrCRUDControl = null;
			this.DataContext = null;
		}
	}
}
