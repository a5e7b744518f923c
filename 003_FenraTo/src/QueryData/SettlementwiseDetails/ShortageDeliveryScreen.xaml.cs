/*
 * Drives a WPF screen that works in one of two modes chosen by the constructor argument: a
 * shortage-delivery report, or a probable-shortage report with two extra breakup grids. On load it
 * fetches the settlement list for the transaction date and preselects rows with certain group
 * codes. It then turns the chosen exchange, book-type and settlement entries into SQL filter
 * fragments stored on a ShortageDeliveryEntity, which is also the form's data context. Refresh
 * sends that entity to the query service asynchronously, and each completion handler detaches
 * itself, clears the busy state and binds its rows to a grid. Excel, export, print and SMS actions
 * reuse the last results and the GUID file name made by the last refresh, so they depend on a
 * refresh having run first.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.IO;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.ComponentModel;
using AppControls;
using FenraTo.QueryDataProxy;
using Model;
using System.Diagnostics;
using System.Reflection;
using FenraTo.DayToDayProxy;
using FenraTo.AddonProxy;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;

namespace FenraTo.QueryData.SettlementwiseDetails
{
	public partial class ShortageDeliveryScreen : BaseControl, IBaseControl
	{
		/// <summary>
		/// Menu id sent with the option-history record in Excelclick; it is set to one of two fixed
		/// values depending on the mode.
		/// </summary>
		private int lnUniqID;

		/// <summary>
		/// Query-service client, replaced by every settlement load and refresh; CommandExport
		/// reuses whichever instance the last refresh left here.
		/// </summary>
		private QuanevoDataServiceClient objQuanevo = null;

		/// <summary>
		/// Day-to-day service client, created only in probable mode to fetch the firm list.
		/// </summary>
		private DayToDayServiceClient _proxyday = null;

		private AddonServiceClient mOptionHistory = null;

		/// <summary>
		/// Entity that is both the layout root's data context and the request sent to the service;
		/// FormatString and CreateFilter rewrite its selection and filter fields before each query.
		/// </summary>
		protected internal ShortageDeliveryEntity _objShortageDeliveryEntity = null;

		/// <summary>
		/// SMS dialog, rebuilt by SMSInitialize each time SMS is clicked.
		/// </summary>
		private LDSendSMS gcSMS = null;

		private SearchBox generateProbCol = null;

		/// <summary>
		/// Print window used in probable mode (opened modally).
		/// </summary>
		private ShortageDeliveryFile objShortageDeliveryFile2 = null;

		/// <summary>
		/// Print window used in shortage-delivery mode (opened modelessly).
		/// </summary>
		private ShortageDeliveryFile objShortageDeliveryFile = null;

		private SaveFileDialog objSFD = null;

		/// <summary>
		/// Settlement rows for the current transaction date; rows with NSelect true are the user's
		/// current selection, read by FormatComboString, ValidateControls, the popup handler and
		/// RefreshClick.
		/// </summary>
		private List<getSettlementMaster> _listSettlementEntity = null;

		/// <summary>
		/// Rows of the last shortage-delivery result; the SMS list builder, the print window and
		/// the expand/collapse toggle read from it.
		/// </summary>
		protected internal List<ShortageDeliveryGrid> _listShortageDeliveryGrid = null;

		private List<SMSSEND> _listSMS = null;

		/// <summary>
		/// Rows of the last probable-shortage result; the SMS list builder reads from it.
		/// </summary>
		protected internal List<ProbableShortageDeliveryGrid> listprobable = new List<ProbableShortageDeliveryGrid>();

		/// <summary>
		/// Snapshot of the exchange combo's items; LoadExchangeBookType uses it only to decide
		/// whether a reload is needed.
		/// </summary>
		private List<getSettlementMaster> _ListFilled = null;

		/// <summary>
		/// NBFC firms shown in the firm combo, plus the blank entry added after loading.
		/// </summary>
		private List<GetFirmMaster> listFirm = null;

		private List<tbllds> lstShortcutInfo = null;

		/// <summary>
		/// A new GUID on each refresh, passed to the service; Excelclick downloads this name plus
		/// ".zip", so an empty value means no query has run yet.
		/// </summary>
		private string CsvFileName = string.Empty;

		/// <summary>
		/// Firm number of the current company, passed with the shortage-delivery query.
		/// </summary>
		private string lcFirmFilter = string.Empty;

		/// <summary>
		/// Mode flag from the constructor: "ProbableShortage" selects the probable layout and
		/// service calls, and any other value selects shortage delivery.
		/// </summary>
		private string shortagetype = string.Empty;

		/// <summary>
		/// FieldHeader through ColumnSummary are parallel pipe-separated column definitions filled
		/// by the two column generators and passed to SearchBox.Generate.
		/// </summary>
		private string FieldHeader = string.Empty;

		private string FieldName = string.Empty;

		private string ColumnVisible = string.Empty;

		private string ColumnWidth = string.Empty;

		private string DataType = string.Empty;

		private string ColumnSummary = string.Empty;

		/// <summary>
		/// Copy of the entity's MultipleExchange text, which CreateFilter splits into exchange,
		/// book-type and settlement triples.
		/// </summary>
		private string _MultipleExchanges = string.Empty;

		/// <summary>
		/// _Nodel, _Physical, _Demat and _Settlement hold the four filter fragments built by
		/// CreateFilter; each is reset at its start and copied to the entity at its end.
		/// </summary>
		private string _Nodel = string.Empty;

		private string _Physical = string.Empty;

		private string _Demat = string.Empty;

		private string _Settlement = string.Empty;

		/// <summary>
		/// Table alias put into the settlement fragment; CreateFilter picks one of four values from
		/// the future-group and from/to-exchange flags.
		/// </summary>
		private string _SettlementAlias = string.Empty;

		/// <summary>
		/// Validation message; an empty string means the selection is valid.
		/// </summary>
		private string _Error = string.Empty;

		private string FileName = string.Empty;

		private string MenuName = string.Empty;

		private string sRepHdr = string.Empty;

		private LDSearchWindow frmSearchShort { get; set; }

		/// <summary>
		/// Sets the tab header and layout for the requested mode, then sets up defaults, grid
		/// columns and toolbar actions before starting the settlement load. AddDefaultEntry must
		/// run before LoadExchangeBookType, because the load's completion handler writes into the
		/// entity that AddDefaultEntry creates.
		/// </summary>
		public ShortageDeliveryScreen(string shortage)
		{
			if (shortage == "ProbableShortage")
			{
				base.TabHeader = "Probable Shortage";
			}
			else
			{
				base.TabHeader = "Shortage Delivery";
			}
			this.InitializeComponent();
			this.shortagetype = shortage;
			// Probable mode shows the date, margin and NBFC firm controls, hides the shortage
			// group, narrows the exchange combo and fills the selection-criteria list.
			if (this.shortagetype == "ProbableShortage")
			{
				this.navCrud.ShowExport = true;
				this.lyRePledExeDt.Visibility = (this.lblpayoutdt.Visibility = (this.lbltrasdt.Visibility = (this.lblMrgnStk.Visibility = (this.lyNBFCFirm.Visibility = System.Windows.Visibility.Visible))));
				this.lgshortagedel.Visibility = System.Windows.Visibility.Collapsed;
				this.lgshortagebr.Visibility = System.Windows.Visibility.Visible;
				this.lblMarketRtDt.Visibility = (this.layoutItem4.Visibility = (this.layoutItem5.Visibility = System.Windows.Visibility.Collapsed));
				this.cboExchangeBooktype.Width = 100.0;
				this.layoutGroup3.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
				this.layoutItem2.Label = "Exch/Book";
				this.layoutItem2.Width = 200.0;
				this.lyRePledExeDt.Width = 200.0;
				this.lyNBFCFirm.Width = 200.0;
				// These captions are later matched by substring against the combo's Text in
				// RefreshClick, CommandExport, the popup check and the export handler, so renaming
				// one here means renaming it in each Contains check as well.
				this.cboSelectionCriteria.Items.Add("Include Margin Stock");
				this.cboSelectionCriteria.Items.Add("Add UnPledge Stock to POA");
				this.cboSelectionCriteria.Items.Add("Use Agreement Number");
				this.cboSelectionCriteria.Items.Add("Ascending Order");
				this.cboSelectionCriteria.Items.Add("Include NON-Poa Stock");
				this.cboSelectionCriteria.Items.Add("Market Hours Payin");
				this.cboSelectionCriteria.Items.Add("Encryption Flag");
				this.cboSelectionCriteria.Items.Add("Gross Level RRQ");
				this.cboSelectionCriteria.Items.Add("Deduct Repledge Stocks");
				this.cboSelectionCriteria.Items.Add("Export Notional Early Payin File");
				// Preselects index 7, the eighth caption ("Gross Level RRQ"), so that option is on
				// until the user clears it.
				this.cboSelectionCriteria.SelectedItems.Add(this.cboSelectionCriteria.Items[7]);
				// Handler is attached only in probable mode, where the selection-criteria combo is
				// filled.
				this.cboSelectionCriteria.PopupClosed += this.cboSelectionCriteria_PopupClosed;
				this.dttraas.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
				// The firm list is requested only in probable mode, and its completion fills the
				// NBFC firm combo.
				this._proxyday = ServiceFactory.CreateDayToDayClient();
				this._proxyday.GetFirmMasterCompleted += this._proxyday_GetFirmMasterCompleted;
				this._proxyday.GetFirmMasterAsync(null);
			}
			// ShortCutBind reads shortagetype, so it must run after the field is assigned.
			this.ShortCutBind();
			this._CurrActionControl = this.navCrud;
			this._listSettlementEntity = new List<getSettlementMaster>();
			this._listShortageDeliveryGrid = new List<ShortageDeliveryGrid>();
			this._listSMS = new List<SMSSEND>();
			this.frmSearchShort = new LDSearchWindow();
			this.AddDefaultEntry();
			// Probable mode builds columns for its three grids; the other mode builds the single
			// shortage-delivery grid.
			if (this.shortagetype == "ProbableShortage")
			{
				this.ProbableGridColumnGenerator("Client", this.gridprobableshortage);
				this.ProbableGridColumnGenerator("Breakupdt", this.gridprobablebreakup);
				this.ProbableGridColumnGenerator("Breakupdt2", this.gridprobablebreakup2);
			}
			else
			{
				this.GridColumnGenerator();
			}
			this.ButtonCrudActions();
			// Actions stay disabled until a settlement load succeeds and re-enables New and Save.
			this.EnableButtons(false);
			this.LoadExchangeBookType();
		}

		/// <summary>
		/// Allows "Use Agreement Number" only when output criteria is "Product Level"; otherwise it
		/// warns and takes the item out of the selection. The check runs each time the popup
		/// closes, so changing output criteria afterwards is not caught here.
		/// </summary>
		private void cboSelectionCriteria_PopupClosed(object sender, ClosePopupEventArgs e)
		{
			if (this.cboOutputCriteria.Text != "Product Level" && this.cboSelectionCriteria.Text.Contains("Use Agreement Number"))
			{
				MessageHelper.Show("Use Agreement Number only for Product Level Selection");
				this.cboSelectionCriteria.SelectedItems.Remove("Use Agreement Number");
			}
		}

		/// <summary>
		/// Detaches itself, clears the busy flag and fills the firm combo from the result.
		/// </summary>
		private void _proxyday_GetFirmMasterCompleted(object sender, FenraTo.DayToDayProxy.GetFirmMasterCompletedEventArgs e)
		{
			this._proxyday.GetFirmMasterCompleted -= this._proxyday_GetFirmMasterCompleted;
			base.IsLoading = false;
			this.listFirm = new List<GetFirmMaster>();
			// On an error or empty result the combo's ItemsSource keeps whatever it had before.
			if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<GetFirmMaster>>(e.Result, out this.listFirm, true, "", string.Empty))
			{
				if (this.listFirm.Count > 0)
				{
					// Keeps only firms flagged NNBFCFIRM == 1, then appends an entry whose
					// CUSERFIRMCODE is a single space, so the combo always offers an item with no
					// firm code.
					this.listFirm = (from p in this.listFirm
					where p.NNBFCFIRM == 1
					select p).ToList<GetFirmMaster>();
					this.listFirm.Add(new GetFirmMaster
					{
						CUSERFIRMCODE = " "
					});
					this.ccboFirm.ItemsSource = this.listFirm;
				}
			}
		}

		/// <summary>
		/// Completion of the shortage-delivery query started by RefreshClick. It stops the flip
		/// timer and busy state before checking the result, so the screen is released on both
		/// success and failure.
		/// </summary>
		private void objQuanevo_getShortageDeliveryCompleted(object sender, getShortageDeliveryCompletedEventArgs e)
		{
			this.objQuanevo.getShortageDeliveryCompleted -= this.objQuanevo_getShortageDeliveryCompleted;
			try
			{
				this.myFlipper.StopTimer();
				base.IsLoading = false;
				// Excel and Print are enabled before the result is checked and turned off again in
				// the failure branch.
				this.navCrud.EnableButton(ButtonType.Excel, true);
				this.navCrud.EnableButton(ButtonType.Print, true);
				// On success it sets the printable header, stores the returned zip name on the
				// entity and binds the rows with every row collapsed and nothing selected.
				if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ShortageDeliveryGrid>>(e.Result, out this._listShortageDeliveryGrid, true, "", string.Empty))
				{
					this.dgvShortageDelivery.CustomReportHeader = this.GenReportHeader();
					this._objShortageDeliveryEntity.ZipFileName = e.Result.ZipName;
					this._listShortageDeliveryGrid.ForEach(delegate(ShortageDeliveryGrid x)
					{
						x.GridExpand = false;
					});
					this.gridShortageDelivery.ItemsSource = this._listShortageDeliveryGrid;
					this.gridShortageDelivery.SelectedItem = null;
				}
				else
				{
					this.gridShortageDelivery.ItemsSource = null;
					this.navCrud.EnableButton(ButtonType.Excel, false);
					this.navCrud.EnableButton(ButtonType.Print, false);
				}
			}
			catch (Exception ex)
			{
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
			}
		}

		/// <summary>
		/// One handler serves two calls: the refresh passes a null user state and binds the rows,
		/// while CommandExport passes "Export" and saves the returned zip. The user state alone
		/// decides which path runs.
		/// </summary>
		private void objQuanevo_getProbableShortageCompleted(object sender, getProbableShortageCompletedEventArgs e)
		{
			this.objQuanevo.getProbableShortageCompleted -= this.objQuanevo_getProbableShortageCompleted;
			try
			{
				this.myFlipper.StopTimer();
				base.IsLoading = false;
				this.gridprobableshortage.ShowLoadingPanel = false;
				this.navCrud.EnableButton(ButtonType.Excel, true);
				this.navCrud.EnableButton(ButtonType.Print, true);
				if (DeCompressor.ErrorHandle(e.Error, "", null, "") && e.UserState != null && e.UserState == "Export")
				{
					byte[] result = e.Result.ZipStream;
					// With "Encryption Flag" chosen, the zip is written out through PrintFactory.
					// Its folder, found by replacing ".zip" in the returned path with a backslash,
					// is scanned, and the method returns without showing the save dialog.
					if (this.cboSelectionCriteria.Text.Contains("Encryption Flag"))
					{
						string text = PrintFactory.WriteTextFile(e.Result.ZipStream, e.Result.ZipName, true);
						// Encryption runs only when Encrypt.exe is in the Windows system
						// directory; without it nothing more happens after the file is written.
						if (File.Exists(Environment.SystemDirectory + "\\Encrypt.exe"))
						{
							string[] files = Directory.GetFiles((text.Replace(".zip", "\\") ?? ""));
							foreach (string current in files)
							{
								int num2 = 0;
								// Only files whose extension parses as a positive integer go to
								// the encryptor. Example: "a.001" gives 1 and is encrypted, while
								// "a.txt" fails to parse, leaves 0 and is skipped. Each file and
								// its number are logged first.
								int.TryParse(Path.GetExtension(current).Replace(".", ""), out num2);
								bllBase.FileWrite("ecrypt", current + " - " + num2);
								if (num2 > 0)
								{
									ProcessStartInfo processStartInfo = new ProcessStartInfo(Environment.SystemDirectory + "\\Encrypt.exe");
									string arguments = "\"" + current + "\"";
									processStartInfo.Arguments = arguments;
									Process loProcess = Process.Start(processStartInfo);
									loProcess.EnableRaisingEvents = true;
									// Each encryptor run gets up to 60,000 ms (one minute) before
									// the loop moves on to the next file.
									loProcess.WaitForExit(60000);
									loProcess.Exited += delegate(object sender1, EventArgs e1)
									{
										loProcess.Close();
									};
								}
							}
							// After the loop it tells the user which folder holds the files and
							// opens the folder of the first one.
							if (files != null && files.Length > 0)
							{
								MessageHelper.Show("Encrypted file save on this folder " + Path.GetDirectoryName(files[0]));
								Process.Start(Path.GetDirectoryName(files[0]) ?? "");
							}
						}
						return;
					}
					// Without encryption, the raw zip bytes are offered through a save dialog, and
					// the user can open the saved file straight away.
					MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.OK);
					try
					{
						this.objSFD = new SaveFileDialog();
						this.objSFD.DefaultExt = "*.*";
						this.objSFD.Filter = "All files (*.*)|*.*";
						this.objSFD.DefaultFileName = e.Result.ZipName;
						this.objSFD.FilterIndex = 1;
						bool? flag = this.objSFD.ShowDialog();
						// ShowDialog returns a nullable bool; only an explicit true (OK) writes
						// the file.
						if (flag != null && flag.GetValueOrDefault())
						{
							BinaryWriter binaryWriter = new BinaryWriter(this.objSFD.OpenFile());
							binaryWriter.Write(result);
							binaryWriter.Close();
							if (MessageHelper.Show("Files Saved successfully", "Saved Completed", MsgBoxBtnType.YesNo) == ErrorWindow.Result.Yes)
							{
								DeCompressor.UnZipFileOpen(this.objSFD.FileName);
							}
						}
					}
					catch (Exception ex)
					{
						// A save failure re-enables the Export button that CommandExport disabled
						// and shows the error.
						this.navCrud.EnableButton(ButtonType.Export, true);
						MessageHelper.Show(ex.Message, "Error");
					}
				}
				else if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ProbableShortageDeliveryGrid>>(e.Result, out this.listprobable, true, "", string.Empty))
				{
					this.navCrud.EnableButton(ButtonType.Export, true);
					this.dgvShortage.CustomReportHeader = this.GenReportHeader();
					this._objShortageDeliveryEntity.ZipFileName = e.Result.ZipName;
					this.listprobable.ForEach(delegate(ProbableShortageDeliveryGrid x)
					{
						x.GridExpand = false;
					});
					this.gridprobableshortage.ItemsSource = this.listprobable;
					this.gridprobableshortage.SelectedItem = null;
				}
				else
				{
					this.gridprobableshortage.ItemsSource = null;
				}
			}
			catch (Exception ex2)
			{
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex2.Message, ex2.StackTrace, MethodInfo.GetCurrentMethod().Name);
			}
		}

		/// <summary>
		/// Completion of the date-search settlement load; service errors are reported against the
		/// transaction-date control.
		/// </summary>
		private void objQuanevo_getSettlementDetailsCompleted(object sender, FenraTo.QueryDataProxy.getSettlementDetailsCompletedEventArgs e)
		{
			this.objQuanevo.getSettlementDetailsCompleted -= this.objQuanevo_getSettlementDetailsCompleted;
			try
			{
				if (DeCompressor.ErrorHandle(e.Error, "Transaction Date problem", this.dtTransaction, "") && DeCompressor.Execute<List<getSettlementMaster>>(e.Result, out this._listSettlementEntity, true, "", string.Empty))
				{
					if (this._listSettlementEntity.Count > 0)
					{
						// Keeps rows whose SEGMENTPERMITTED is "C", or is "D" with OPERATION "MS";
						// & binds tighter than ||, so the OPERATION test applies only to the "D"
						// case.
						this._listSettlementEntity = (from p in this._listSettlementEntity
						where p.SEGMENTPERMITTED.Equals("C") || p.SEGMENTPERMITTED.Equals("D") & p.OPERATION.Equals("MS")
						select p).ToList<getSettlementMaster>();
					}
					if (this._listSettlementEntity.Count > 0)
					{
						foreach (getSettlementMaster current in this._listSettlementEntity)
						{
							// Rows in this fixed set of group codes start selected; all others
							// start unselected.
							if (current.GROUPCODE.Equals("C") || current.GROUPCODE.Equals("NN") || current.GROUPCODE.Equals("NM") || current.GROUPCODE.Equals("AF") || current.GROUPCODE.Equals("NW") || current.GROUPCODE.Equals("FS") || current.GROUPCODE.Equals("LB") || current.GROUPCODE.Equals("TW") || current.GROUPCODE.Equals("O") || current.GROUPCODE.Equals("TN") || current.GROUPCODE.Equals("TM"))
							{
								current.NSelect = true;
							}
						}
					}
					// The combo is bound before FormatComboString because that helper passes the
					// combo itself to Helper.ExchBookSettle.
					this.cboExchangeBooktype.ItemsSource = this._listSettlementEntity;
					this.FormatComboString();
					// FormatString reads index 0, so it runs only on a non-empty list;
					// CreateFilter then turns the new selection into filters.
					if (this._listSettlementEntity.Count > 0)
					{
						this.FormatString(this._listSettlementEntity);
						this.CreateFilter(this._objShortageDeliveryEntity);
					}
					this.navCrud.EnableButton(ButtonType.New, true);
					this.navCrud.EnableButton(ButtonType.Save, true);
				}
				else
				{
					this.cboExchangeBooktype.ItemsSource = null;
					this.cboExchangeBooktype.Text = string.Empty;
					this._listShortageDeliveryGrid = new List<ShortageDeliveryGrid>();
					this.gridShortageDelivery.ItemsSource = this._listShortageDeliveryGrid;
					this.EnableButtons(false);
				}
			}
			catch (Exception ex)
			{
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
			}
		}

		/// <summary>
		/// Startup variant of the handler above, used by CallSettlementDetailsLoad. It clears the
		/// busy flag at once, checks e.Error for null instead of calling ErrorHandle, and passes
		/// false to Execute.
		/// </summary>
		private void objQuanevo_getSettlementDetailsCompleted1(object sender, FenraTo.QueryDataProxy.getSettlementDetailsCompletedEventArgs e)
		{
			this.objQuanevo.getSettlementDetailsCompleted -= this.objQuanevo_getSettlementDetailsCompleted1;
			base.IsLoading = false;
			try
			{
				if (e.Error == null && DeCompressor.Execute<List<getSettlementMaster>>(e.Result, out this._listSettlementEntity, false, "", string.Empty))
				{
					if (this._listSettlementEntity.Count > 0)
					{
						this._listSettlementEntity = (from p in this._listSettlementEntity
						where p.SEGMENTPERMITTED.Equals("C") || (p.SEGMENTPERMITTED.Equals("D") && p.OPERATION.Equals("MS"))
						select p).ToList<getSettlementMaster>();
					}
					if (this._listSettlementEntity.Count > 0)
					{
						foreach (getSettlementMaster current in this._listSettlementEntity)
						{
							if (current.GROUPCODE.Equals("C") || current.GROUPCODE.Equals("NN") || current.GROUPCODE.Equals("NM") || current.GROUPCODE.Equals("AF") || current.GROUPCODE.Equals("NW") || current.GROUPCODE.Equals("FS") || current.GROUPCODE.Equals("LB") || current.GROUPCODE.Equals("O") || current.GROUPCODE.Equals("TN") || current.GROUPCODE.Equals("TM") || current.GROUPCODE.Equals("TW"))
							{
								current.NSelect = true;
							}
						}
					}
					this.cboExchangeBooktype.ItemsSource = this._listSettlementEntity;
					this.FormatComboString();
					// Filters are built only when at least one row ended up preselected, which
					// also keeps FormatString's index-0 read in range.
					if ((from x in this._listSettlementEntity
					where x.NSelect
					select x).Count<getSettlementMaster>() > 0)
					{
						this.FormatString(this._listSettlementEntity);
						this.CreateFilter(this._objShortageDeliveryEntity);
					}
					this.navCrud.EnableButton(ButtonType.New, true);
					this.navCrud.EnableButton(ButtonType.Save, true);
				}
				else
				{
					this.cboExchangeBooktype.ItemsSource = null;
					this.cboExchangeBooktype.Text = string.Empty;
					this._listShortageDeliveryGrid = new List<ShortageDeliveryGrid>();
					this.gridShortageDelivery.ItemsSource = this._listShortageDeliveryGrid;
					this.EnableButtons(false);
				}
			}
			catch (Exception ex)
			{
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
			}
		}

		/// <summary>
		/// Saves the zip that Excelclick downloaded; a null result only clears the busy flag.
		/// </summary>
		private void mOptionHistory_DownloadFileCompleted(object sender, DownloadFileCompletedEventArgs e)
		{
			base.IsLoading = false;
			if (e.Result == null)
			{
				return;
			}
			byte[] result = e.Result.ZipStream;
			MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.OK);
			try
			{
				this.objSFD = new SaveFileDialog();
				// The dialog defaults to a zip filter, unlike the export path, which offers all
				// files.
				this.objSFD.DefaultExt = "*.zip";
				this.objSFD.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
				this.objSFD.DefaultFileName = e.Result.ZipName;
				this.objSFD.FilterIndex = 1;
				bool? flag = this.objSFD.ShowDialog();
				if (flag != null && flag.GetValueOrDefault())
				{
					BinaryWriter binaryWriter = new BinaryWriter(this.objSFD.OpenFile());
					binaryWriter.Write(result);
					binaryWriter.Close();
					if (MessageHelper.Show("Files Saved successfully", "Saved Completed", MsgBoxBtnType.YesNo) == ErrorWindow.Result.Yes)
					{
						DeCompressor.UnZipFileOpen(this.objSFD.FileName);
					}
				}
			}
			catch (Exception ex)
			{
				MessageHelper.Show(ex.Message, "Error");
			}
		}

		/// <summary>
		/// Detaches itself and does nothing else with the option-history result.
		/// </summary>
		private void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
		{
			this.mOptionHistory.OptionHistoryCompleted -= this.mOptionHistory_OptionHistoryCompleted;
		}

		/// <summary>
		/// Reloads the settlements for the date currently in the transaction-date control.
		/// </summary>
		private void DateSearchClick_Click(object sender, MouseButtonEventArgs e)
		{
			try
			{
				this.CallSettlementDetails();
			}
			catch (Exception ex)
			{
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
			}
		}

		/// <summary>
		/// Rebuilds the entity's selection text from the ticked rows, or clears the combo text when
		/// none are ticked.
		/// </summary>
		private void cboExchangeBooktype_PopupClosed(object sender, ClosePopupEventArgs e)
		{
			List<getSettlementMaster> list = (from p in this._listSettlementEntity
			where p.NSelect.Equals(true)
			select p).ToList<getSettlementMaster>();
			if (list != null && list.Count > 0)
			{
				int num = (from p in list
				where p.GROUPCODE.Equals("FU") || p.GROUPCODE.Equals("YF") || p.GROUPCODE.Equals("YE")
				select p).Count<getSettlementMaster>();
				// Warns, but does not block, when group codes FU, YF or YE are mixed with other
				// groups. Example: three rows ticked, one of them FU, gives num = 1; since 0 < 1 <
				// 3, the warning shows. All three ticked as FU gives num = 3 and no warning.
				if (num > 0 && num < list.Count)
				{
					MessageHelper.Show("Different group Selected.");
				}
				this.FormatString(list);
				return;
			}
			this.cboExchangeBooktype.Text = string.Empty;
		}

		/// <summary>
		/// Double-clicking a row and pressing Enter both toggle expansion through GridExpander.
		/// </summary>
		private void dgvShortageDelivery_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
		{
			this.GridExpander();
		}

		private void gridShortageDelivery_PreviewKeyDown(object sender, KeyEventArgs e)
		{
			if (e.Key == Key.Return)
			{
				this.GridExpander();
			}
		}

		/// <summary>
		/// Builds the printable header from the mode and the transaction date, formatted as
		/// two-digit day, two-digit month and four-digit year, and keeps it in sRepHdr.
		/// </summary>
		private string GenReportHeader()
		{
			if (this.shortagetype == "ProbableShortage")
			{
				this.sRepHdr = "Probable Shortage for Transaction Date :" + this.dtTransaction.DateTime.ToString("dd/MM/yyyy");
			}
			else
			{
				this.sRepHdr = "Shortage Delivery for Transaction Date :" + this.dtTransaction.DateTime.ToString("dd/MM/yyyy");
			}
			return this.sRepHdr;
		}

		/// <summary>
		/// Sets the busy flag and fetches settlements when the combo is empty. When the combo has
		/// items, it fetches only if none of them is for the transaction date with group NM, NN or
		/// RN.
		/// </summary>
		public void LoadExchangeBookType()
		{
			base.IsLoading = true;
			if (this.cboExchangeBooktype.ItemsSource != null)
			{
				this._ListFilled = (List<getSettlementMaster>)this.cboExchangeBooktype.ItemsSource;
				if (this._ListFilled.Count > 0)
				{
					if ((from p in this._ListFilled
					where p.OP_DATE.Equals(this.dtTransaction.DateTime.Date) && (p.GROUPCODE == "NM" || p.GROUPCODE == "NN" || p.GROUPCODE == "RN")
					select p).Count<getSettlementMaster>() == 0)
					{
						this.CallSettlementDetailsLoad();
						return;
					}
				}
			}
			else
			{
				this.CallSettlementDetailsLoad();
			}
		}

		/// <summary>
		/// Startup load that routes its result to the ...Completed1 handler; the numeric and flag
		/// arguments are passed to the service unchanged.
		/// </summary>
		private void CallSettlementDetailsLoad()
		{
			try
			{
				this.objQuanevo = ServiceFactory.CreateQuanevoDataClient();
				this.objQuanevo.getSettlementDetailsCompleted += this.objQuanevo_getSettlementDetailsCompleted1;
				this.objQuanevo.getSettlementDetailsAsync(0, 9, string.Empty, string.Empty, 0, this.dtTransaction.DateTime, "", false);
			}
			catch (Exception ex)
			{
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
			}
		}

		/// <summary>
		/// Builds the SMS recipients from the current mode's last result and shows a fresh send
		/// dialog.
		/// </summary>
		private void SMSClick()
		{
			this.SMSInitialize();
			if (this.shortagetype == "ProbableShortage")
			{
				// Probable mode keeps rows flagged CSENDSMS "Y" whose mobile is neither empty nor
				// ten zeros.
				List<ProbableShortageDeliveryGrid> _listProbableShortage = (from p in this.listprobable
				where p.CSENDSMS.Equals("Y") && p.CMOBILE != "0000000000" && p.CMOBILE != ""
				select p).ToList<ProbableShortageDeliveryGrid>();
				this.FillProbableSMSList(_listProbableShortage);
			}
			else
			{
				// Shortage mode uses the same mobile rules and also needs a non-blank SMS text, so
				// rows without a message are left out.
				List<ShortageDeliveryGrid> _listShortageGrid = (from p in this._listShortageDeliveryGrid
				where p.SendSMS.Equals("Y") && p.Mobile != "0000000000" && p.Mobile != "" && !string.IsNullOrWhiteSpace(p.SMSMsg)
				select p).ToList<ShortageDeliveryGrid>();
				this.FillSMSList(_listShortageGrid);
			}
			// The list is given to the dialog made by SMSInitialize just above, so earlier dialog
			// state does not carry over.
			this.gcSMS.GridControl.ItemsSource = this._listSMS;
			this.gcSMS.Show();
		}

		/// <summary>
		/// Opens the print window with this screen as owner. Probable mode passes 3 and shows it
		/// modally; the other mode passes 1 and shows it modelessly.
		/// </summary>
		private void PrintClick()
		{
			if (this.shortagetype == "ProbableShortage")
			{
				this.objShortageDeliveryFile2 = new ShortageDeliveryFile(this, 3);
				this.objShortageDeliveryFile2.ShowDialog();
			}
			else
			{
				this.objShortageDeliveryFile = new ShortageDeliveryFile(this, 1);
				this.objShortageDeliveryFile.Show();
			}
		}

		/// <summary>
		/// Wires the toolbar callbacks. Each lambda returns true whatever its action does, and
		/// Export calls CommandExport directly, which also returns true.
		/// </summary>
		private void ButtonCrudActions()
		{
			this.navCrud.RefreshFunc = delegate()
			{
				this.RefreshClick();
				return true;
			};
			this.navCrud.ExportToExcelFunc = delegate()
			{
				this.Excelclick();
				return true;
			};
			this.navCrud.PrintFunc = delegate()
			{
				this.PrintClick();
				return true;
			};
			this.navCrud.SMSFunc = delegate()
			{
				this.SMSClick();
				return true;
			};
			this.navCrud.InfoFunc = delegate()
			{
				this.InfoClick();
				return true;
			};
			this.navCrud.ExportFunc = new Func<bool>(this.CommandExport);
		}

		private void InfoClick()
		{
			base.ShowShortcutKeyInfo = true;
		}

		/// <summary>
		/// Fills the shortcut help list: STr1 is the caption, STr2 the key, STr3 the description.
		/// Refresh and Excel carry the probable tag in STr4 only in probable mode, and SMS always
		/// carries its own tag.
		/// </summary>
		private void ShortCutBind()
		{
			this.lstShortcutInfo = new List<tbllds>();
			this.lstShortcutInfo.Add(new tbllds
			{
				STr1 = "Refresh",
				STr2 = "Alt + R",
				STr3 = "Refresh Data",
				STr4 = ((this.shortagetype == "ProbableShortage") ? "PROBABLESHORTAGE" : "")
			});
			this.lstShortcutInfo.Add(new tbllds
			{
				STr1 = "Excel",
				STr2 = "Alt + X",
				STr3 = "Export to Excel",
				STr4 = ((this.shortagetype == "ProbableShortage") ? "PROBABLESHORTAGE" : "")
			});
			this.lstShortcutInfo.Add(new tbllds
			{
				STr1 = "Print",
				STr2 = "Alt + P",
				STr3 = "Print Option"
			});
			this.lstShortcutInfo.Add(new tbllds
			{
				STr1 = "SMS",
				STr2 = "Alt + M",
				STr3 = "Send Sms",
				STr4 = "SENDSMS"
			});
			ShortcutKeyInfo.FillGrid(this.lstShortcutInfo, true);
		}

		/// <summary>
		/// Switches New, Excel, Save and Print together; Export and SMS are not affected.
		/// </summary>
		private void EnableButtons(bool IsTrue)
		{
			this.navCrud.EnableButton(ButtonType.New, IsTrue);
			this.navCrud.EnableButton(ButtonType.Excel, IsTrue);
			this.navCrud.EnableButton(ButtonType.Save, IsTrue);
			this.navCrud.EnableButton(ButtonType.Print, IsTrue);
		}

		/// <summary>
		/// Toggles the detail expansion of the selected client in the shortage-delivery grid and
		/// keeps the focus on that client's row.
		/// </summary>
		private void GridExpander()
		{
			int RowId = 0;
			int CurrentPos = 0;
			// Takes the row expanded by the previous call; SingleOrDefault throws if more than one
			// row is flagged.
			ShortageDeliveryGrid LastSelected = (from x in this._listShortageDeliveryGrid
			where x.GridExpand
			select x).SingleOrDefault<ShortageDeliveryGrid>();
			this._listShortageDeliveryGrid.ForEach(delegate(ShortageDeliveryGrid y)
			{
				y.GridExpand = false;
			});
			// Expands every row whose trimmed client code matches the selected row, unless that
			// client was the one expanded before, in which case it stays collapsed. CurrentPos
			// ends on the last matching row. Example: rows A, B, C with B selected: RowId is 2 at
			// B, so CurrentPos = 1.
			this._listShortageDeliveryGrid.ForEach(delegate(ShortageDeliveryGrid x)
			{
				RowId++;
				// Needs a selected row; with none, the cast gives null and reading ClientCode
				// throws.
				if (x.ClientCode.Trim() == (this.gridShortageDelivery.SelectedItem as ShortageDeliveryGrid).ClientCode.Trim())
				{
					x.GridExpand = true;
					if (LastSelected != null && LastSelected.ClientCode.Trim() == x.ClientCode.Trim())
					{
						x.GridExpand = false;
					}
					CurrentPos = RowId - 1;
				}
			});
			// Binds the list again through null so the grid re-reads the changed GridExpand flags,
			// then focuses the matched row.
			this.gridShortageDelivery.ItemsSource = null;
			this.gridShortageDelivery.ItemsSource = this._listShortageDeliveryGrid;
			this.gridShortageDelivery.View.FocusedRowHandle = CurrentPos;
		}

		/// <summary>
		/// Creates the SMS dialog with report code 11 and a height of 500, with both search buttons
		/// enabled and the confirm toggle unchecked.
		/// </summary>
		private void SMSInitialize()
		{
			this.gcSMS = new LDSendSMS
			{
				nReportCode = 11,
				Height = 500.0
			};
			this.gcSMS.btnSrchCnfm.IsEnabled = true;
			this.gcSMS.btnSrchCncl.IsEnabled = true;
			this.gcSMS.btnSrchCnfm.IsChecked = new bool?(false);
		}

		/// <summary>
		/// Date-search load; unlike CallSettlementDetailsLoad it routes to the handler that reports
		/// errors against the date control, and passes null as the last argument.
		/// </summary>
		private void CallSettlementDetails()
		{
			try
			{
				this.objQuanevo = ServiceFactory.CreateQuanevoDataClient();
				this.objQuanevo.getSettlementDetailsCompleted += this.objQuanevo_getSettlementDetailsCompleted;
				this.objQuanevo.getSettlementDetailsAsync(0, 9, string.Empty, string.Empty, 0, this.dtTransaction.DateTime, "", null);
			}
			catch (Exception ex)
			{
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
			}
		}

		/// <summary>
		/// Maps probable rows to SMS entries, all pre-ticked with an empty status, and sorts them
		/// by client name.
		/// </summary>
		private void FillProbableSMSList(List<ProbableShortageDeliveryGrid> _listProbableShortage)
		{
			this._listSMS = new List<SMSSEND>();
			foreach (ProbableShortageDeliveryGrid current in _listProbableShortage)
			{
				this._listSMS.Add(new SMSSEND
				{
					CCLIENTCODE = current.CCLIENTCODE,
					CCLIENTNAME = current.CCLIENTNAME,
					CMESSAGE = current.CSMSMESSAGE,
					CMOBILE = current.CMOBILE,
					CSTATUS = "",
					NSelect = true
				});
			}
			if (this._listSMS != null)
			{
				this._listSMS = (from p in this._listSMS
				orderby p.CCLIENTNAME
				select p).ToList<SMSSEND>();
			}
		}

		/// <summary>
		/// Same mapping for shortage-delivery rows, using their client, message and mobile
		/// properties.
		/// </summary>
		private void FillSMSList(List<ShortageDeliveryGrid> _listShortageGrid)
		{
			this._listSMS = new List<SMSSEND>();
			foreach (ShortageDeliveryGrid current in _listShortageGrid)
			{
				this._listSMS.Add(new SMSSEND
				{
					CCLIENTCODE = current.ClientCode,
					CCLIENTNAME = current.ClientName,
					CMESSAGE = current.SMSMsg,
					CMOBILE = current.Mobile,
					CSTATUS = "",
					NSelect = true
				});
			}
			if (this._listSMS != null)
			{
				this._listSMS = (from p in this._listSMS
				orderby p.CCLIENTNAME
				select p).ToList<SMSSEND>();
			}
		}

		/// <summary>
		/// Writes the selected settlements into the entity; the list must be non-empty because
		/// index 0 supplies the primary exchange, book type, settlement and operation.
		/// </summary>
		private void FormatString(List<getSettlementMaster> _listSettlementEntity)
		{
			// Any row with group FU, YF or YE makes FutureGroup true, which sends CreateFilter to
			// its fo... aliases.
			int num = (from p in _listSettlementEntity
			where p.GROUPCODE.Equals("FU") || p.GROUPCODE.Equals("YF") || p.GROUPCODE.Equals("YE")
			select p).Count<getSettlementMaster>();
			string text = string.Empty;
			// Joins entries as "exch,group,settlement; ". Example: two rows give "A,G1,5; B,G2,7;
			// ", and the trim below removes the final "; ".
			for (int i = 0; i < _listSettlementEntity.Count; i++)
			{
				string text2 = text;
				text = string.Concat(new string[]
				{
					text2,
					_listSettlementEntity[i].EXCHCODE,
					",",
					_listSettlementEntity[i].GROUPNAME,
					",",
					_listSettlementEntity[i].VALLAN.ToString(),
					"; "
				});
			}
			if (text.Length > 0)
			{
				text = text.Substring(0, text.Length - 2);
			}
			string text3 = string.Empty;
			int num2 = 0;
			Helper.ExchBookSettle(this.cboExchangeBooktype, out text3, out text3, out num2, "");
			this._objShortageDeliveryEntity.FutureGroup = (num > 0);
			this._objShortageDeliveryEntity.MultipleGroup = text;
			// MultipleExchange comes from the combo's display text, which CreateFilter later
			// splits on ';' and '-'.
			this._objShortageDeliveryEntity.MultipleExchange = this.cboExchangeBooktype.Text;
			this._objShortageDeliveryEntity.ExchangeCode = _listSettlementEntity[0].EXCHCODE;
			this._objShortageDeliveryEntity.BookType = _listSettlementEntity[0].GROUPCODE;
			this._objShortageDeliveryEntity.Settlement = _listSettlementEntity[0].VALLAN;
			this._objShortageDeliveryEntity.OperationName = _listSettlementEntity[0].OPERATION;
			// Transaction type is read from the combo's text, not from a bound value.
			this._objShortageDeliveryEntity.TransactionTypeName = this.cboTxnType.Text;
		}

		/// <summary>
		/// Fills the two fixed combos and binds a new entity with defaults: product-level output,
		/// both transaction types, and today for the transaction, repledge-execution and
		/// previous-transaction dates.
		/// </summary>
		private void AddDefaultEntry()
		{
			this.cboTxnType.ItemsSource = new TransactionTypeList();
			this.cboOutputCriteria.ItemsSource = new OutputCriteriaList();
			// Later code such as CreateFilter reads the entity back from LayoutRoot.DataContext,
			// so this assignment ties the form and the request object together.
			this.LayoutRoot.DataContext = (this._objShortageDeliveryEntity = new ShortageDeliveryEntity
			{
				OperatorCriteria = "Product Level",
				TransactionType = "BOTH",
				TransactionDate = new DateTime?(DateTime.Now),
				tdRepledgeexecutiondate = DateTime.Now,
				tdPrevtransactiondate = DateTime.Now
			});
			this.dtTransaction.Focus();
		}

		/// <summary>
		/// Refreshes the combo's display text from the ticked rows through Helper.ExchBookSettle,
		/// or clears the text when none are ticked.
		/// </summary>
		private void FormatComboString()
		{
			List<getSettlementMaster> list = (from p in this._listSettlementEntity
			where p.NSelect.Equals(true)
			select p).ToList<getSettlementMaster>();
			if (list.Count > 0)
			{
				string settName = string.Empty;
				int value = 0;
				Helper.ExchBookSettle(this.cboExchangeBooktype, out settName, out settName, out value, "");
				return;
			}
			this.cboExchangeBooktype.Text = string.Empty;
		}

		/// <summary>
		/// Trims and doubles single quotes for use inside an SQL string literal; example: " A'B "
		/// becomes "A''B".
		/// </summary>
		private static string SqlText(string value)
		{
			return value.Trim().Replace("'", "''");
		}

		/// <summary>
		/// Keeps only digit characters; example: " 45x" becomes "45". Input without digits gives an
		/// empty string.
		/// </summary>
		private static string SqlNumber(string value)
		{
			return new string(value.Where(char.IsDigit).ToArray());
		}

		/// <summary>
		/// Chooses the settlement alias and AngleSelection, then turns the selection text into SQL
		/// fragments stored on the entity.
		/// </summary>
		public void CreateFilter(ShortageDeliveryEntity _objShortageDeliveryEntity)
		{
			// The argument is replaced by the layout root's data context, so the form-bound entity
			// is always the one updated.
			_objShortageDeliveryEntity = (ShortageDeliveryEntity)this.LayoutRoot.DataContext;
			this._MultipleExchanges = _objShortageDeliveryEntity.MultipleExchange;
			this._Nodel = string.Empty;
			this._Physical = string.Empty;
			this._Demat = string.Empty;
			this._Settlement = string.Empty;
			this._SettlementAlias = string.Empty;
			// AngleSelection runs 1 to 8 by three tests. The non-future group takes 1–4 and the
			// future group 5–8. Within each, ShortageToFromExch 0 takes the lower pair, and
			// "Product Level" takes the even value of the pair. Example: not future, flag 0,
			// product level gives 2 with alias "sauda".
			if (!_objShortageDeliveryEntity.FutureGroup)
			{
				if (_objShortageDeliveryEntity.ShortageToFromExch == 0)
				{
					this._SettlementAlias = "sauda";
					if (_objShortageDeliveryEntity.OperatorCriteria != "Product Level")
					{
						_objShortageDeliveryEntity.AngleSelection = 1;
					}
					else
					{
						_objShortageDeliveryEntity.AngleSelection = 2;
					}
				}
				else
				{
					this._SettlementAlias = "exsauda";
					if (_objShortageDeliveryEntity.OperatorCriteria != "Product Level")
					{
						_objShortageDeliveryEntity.AngleSelection = 3;
					}
					else
					{
						_objShortageDeliveryEntity.AngleSelection = 4;
					}
				}
			}
			else if (_objShortageDeliveryEntity.ShortageToFromExch == 0)
			{
				this._SettlementAlias = "fosauda";
				if (_objShortageDeliveryEntity.OperatorCriteria != "Product Level")
				{
					_objShortageDeliveryEntity.AngleSelection = 5;
				}
				else
				{
					_objShortageDeliveryEntity.AngleSelection = 6;
				}
			}
			else
			{
				this._SettlementAlias = "foexsauda";
				if (_objShortageDeliveryEntity.OperatorCriteria != "Product Level")
				{
					_objShortageDeliveryEntity.AngleSelection = 7;
				}
				else
				{
					_objShortageDeliveryEntity.AngleSelection = 8;
				}
			}
			// Each ';'-separated entry of the combo text is split on '-' into exchange, book type
			// and settlement, then cleaned with SqlText and SqlNumber.
			string[] array = this._MultipleExchanges.Split(new char[]
			{
				';'
			});
			if (array.Length > 0)
			{
				string[] array2 = array;
				for (int i = 0; i < array2.Length; i++)
				{
					string[] array3 = array2[i].Split(new char[]
					{
						'-'
					});
					if (array3.Length > 1)
					{
						// Each entry adds one parenthesised clause ending in " or" to each of the
						// four fragments; only the settlement fragment uses the chosen alias.
						this._Nodel += string.Format(" ( Nodeliv.Exchange = '{0}' and Nodeliv.Booktype = '{1}' and Nodeliv.Vallan = {2} ) or", SqlText(array3[0]), SqlText(array3[1]), SqlNumber(array3[2]));
						this._Physical += string.Format(" ( Shrinout.Exchcode = '{0}' and Shrinout.Egroup = '{1}' and Shrinout.Vallan = {2} ) or", SqlText(array3[0]), SqlText(array3[1]), SqlNumber(array3[2]));
						this._Demat += string.Format(" ( Demat.Exchcode = '{0}' and Demat.Egroup = '{1}' and Demat.Vallan = {2} ) or", SqlText(array3[0]), SqlText(array3[1]), SqlNumber(array3[2]));
						this._Settlement += string.Format("  ( {0}.cClearexchcode = '{1}' and {2}.cClearbooktypecode = '{3}' and {4}.nClearvallan = {5} ) or", new object[]
						{
							this._SettlementAlias,
							SqlText(array3[0]),
							this._SettlementAlias,
							SqlText(array3[1]),
							this._SettlementAlias,
							SqlNumber(array3[2])
						});
					}
				}
				// Cuts the trailing "or" and wraps the clauses. Example: one entry "AB-XY-12"
				// gives " and ( ( Nodeliv.Exchange = 'AB' and Nodeliv.Booktype = 'XY' and
				// Nodeliv.Vallan = 12 ) ) ". A fragment with no entries stays empty and adds no
				// condition.
				if (!string.IsNullOrWhiteSpace(this._Nodel))
				{
					this._Nodel = string.Format(" and ({0}) ", this._Nodel.Substring(0, this._Nodel.Length - 2));
				}
				if (!string.IsNullOrWhiteSpace(this._Physical))
				{
					this._Physical = string.Format(" and ({0}) ", this._Physical.Substring(0, this._Physical.Length - 2));
				}
				if (!string.IsNullOrWhiteSpace(this._Demat))
				{
					this._Demat = string.Format(" and ({0}) ", this._Demat.Substring(0, this._Demat.Length - 2));
				}
				if (!string.IsNullOrWhiteSpace(this._Settlement))
				{
					this._Settlement = string.Format(" and ({0}) ", this._Settlement.Substring(0, this._Settlement.Length - 2));
				}
				_objShortageDeliveryEntity.NodelFilter = this._Nodel;
				_objShortageDeliveryEntity.PhysicalFilter = this._Physical;
				_objShortageDeliveryEntity.DematFilter = this._Demat;
				_objShortageDeliveryEntity.SettlementFilter = this._Settlement;
				// The POA-to-market-payin filter is the demat fragment with its three column names
				// swapped for tblPoatoMarketPayin columns.
				_objShortageDeliveryEntity.tcPoatomarketpayinsettlementfilter = this._Demat.Replace("Demat.Exchcode", "tblPoatoMarketPayin.cExchcode").Replace("Demat.Egroup", "tblPoatoMarketPayin.cBooktypecode").Replace("Demat.Vallan", "tblPoatoMarketPayin.nSettlement");
			}
		}

		/// <summary>
		/// Returns an empty string when valid, otherwise the message to show; an empty settlement
		/// list and a list with nothing ticked give different messages.
		/// </summary>
		public string ValidateControls()
		{
			this._Error = string.Empty;
			if (this._listSettlementEntity.Count > 0)
			{
				List<getSettlementMaster> list = (from p in this._listSettlementEntity
				where p.NSelect.Equals(true)
				select p).ToList<getSettlementMaster>();
				if (list.Count == 0)
				{
					this._Error = "Select at least 1 Settlement.";
				}
			}
			else
			{
				this._Error = "Settlement Details does not exist for the Criteria Selected by You.";
			}
			return this._Error;
		}

		/// <summary>
		/// Rebuilds the shortage-delivery grid columns from pipe-separated strings, where the nth
		/// entry of each string describes the nth column. Adding a column means adding one entry at
		/// the same position in all six strings, minding the pieces that begin with '|'.
		/// </summary>
		private void GridColumnGenerator()
		{
			try
			{
				this.gridShortageDelivery.Columns.Clear();
				this.FieldHeader = "Exchange|BookType|Settlement|Scrip Code|Scrip Name|ISIN Code|Client Code|Client Name|Product Code|LAS|";
				this.FieldHeader += "Delivery|Delivery Value|Physical (Inward)|Demat (Inward)|Total (Inward)|Physical (Outward)|Demat (Outward)|";
				this.FieldHeader += "Total (Outward)|Mismatch Qty|Family|Branch Code|Sub Family|Dealer Code|Team Leader|Introducer Code|";
				this.FieldHeader += "Relationship Code|Mobile|Send SMS|Indicator|STD No|Tel 1|Tel 2|City|State|Value|Buy Sell|POA|SMS Message|";
				this.FieldHeader += "Terminal Code|Demat Grade|Act Inward|Act Outward|Market Rate|Market Value";
				this.FieldHeader += "|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|";
				this.FieldHeader += "Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|";
				this.FieldHeader += "Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name";
				this.FieldName = "ExchangeCode|BookType|Settlement|ScripCode|ScripName|Isincode|ClientCode|ClientName|ProductCode|LAS|";
				this.FieldName += "DelQty|Delivery|InwardP|InwardD|InwardTotal|OutwardP|OutwardD|OutwardTotal|Mismatch|Family|BranchCode|";
				this.FieldName += "SubFamily|DealerCode|TeamLeader|IntroducerCode|RelationshipCode|Mobile|SendSMS|Indicator|STDNo|Tel1|Tel2|";
				this.FieldName += "City|State|Value|BuySell|POA|SMSMsg|Termcode|Dematgrade|ActInward|ActOutward|MarketRate|MarketValue";
				this.FieldName += "|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|";
				this.FieldName += "Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|";
				this.FieldName += "Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|CROCODE|CRONAME|CZOCODE|CZONAME|CBRANCHNAME";
				this.ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|";
				this.ColumnVisible += "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|";
				this.ColumnVisible += "N|N|N|N|Y|Y";
				this.ColumnVisible += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
				this.ColumnWidth = "80|80|80|100|200|100|100|200|80|50|100|100|100|100|100|100|100|100|100|";
				this.ColumnWidth += "100|100|100|100|100|100|170|100|100|100|100|100|100|100|100|100|100|80|150|";
				this.ColumnWidth += "100|100|100|100|100|100";
				this.ColumnWidth += "|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|80|80|80|80|80";
				this.DataType = "C|C|C|C|C|C|C|C|N|C|N3|N2|N3|N3|N3|N3|N3|N3|N3|";
				this.DataType += "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|";
				this.DataType += "C|C|N3|N3|N3|N3";
				this.DataType += "|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
				this.ColumnSummary = "N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|";
				this.ColumnSummary += "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|";
				this.ColumnSummary += "N|N|N|N|N|N";
				this.ColumnSummary += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
				// The SearchBox is used only to generate the columns and is disposed straight
				// after.
				using (SearchBox searchBox = new SearchBox())
				{
					// Errors in generation are shown to the user rather than logged.
					searchBox.Generate(this.FieldHeader, this.FieldName, this.ColumnVisible, this.ColumnWidth, this.DataType, this.ColumnSummary, this.gridShortageDelivery, "", false, "", "");
				}
			}
			catch (Exception ex)
			{
				MessageHelper.Show(ex.Message);
			}
		}

		/// <summary>
		/// Picks the column strings for one probable grid by key and clears that grid's columns,
		/// but generates into the grid passed in. An unknown key clears nothing and regenerates
		/// from whatever the strings last held.
		/// </summary>
		private void ProbableGridColumnGenerator(string GridDetails, GridControl vGridControl)
		{
			try
			{
				switch (GridDetails)
				{
					case "Client":
						this.gridprobableshortage.Columns.Clear();
						this.FieldHeader = "Exchange|BookType|Settlement|Scrip Code|Scrip Name|ISIN Code|Client Code|Client Name|Branch Code|POA Flag|POA ID|Sales Qty|ShortageQt|Funded Qty|Funded Alloc. Qty|Benf Qty|Benf AllocQt|Pledge Qty|Qty to Unpledge|POA Stock|POA AllocQty|Payout Qty|Payout AllocQty|Margin Qty|Margin Alloc. Qty|Margin Pledge|Margin Pledge Allocation|NBFC POA Stock|NBFC POA AllocQty|Final Shortage|Terminal CODE|Family|Product Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Mobile|Send SMS|Indicator|STD No|Tel 1|Tel 2|City|State|Value|Buy Sell|SMS Message|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name|BSE Scrip Code|NSE Symbol|NSE Series";
						this.FieldName = "CEXCHCODE|CBOOKTYPE|NSETTLEMENT|CSCRIPCODE|CSCRIPNAME|CISINCODE|CCLIENTCODE|CCLIENTNAME|CBRANCHCODESHORT|CPOWEROFATTORNEY|CPOADPCODEID|NSOLDQTY|NSHORTQTY|NFUNDEDQTY|NFUNDEDALLOCATEQTY|NBENQTY|NBENALLOCATEQTY|nPledgeqty|nUnpledgeqty|NPOAQTY|NPOAALLOCATEQTY|NPAYOUTQTY|NPAYOUTALLOCQTY|NMARGINQTY|NMARGINALLOCQTY|NPLEDGEPOAQTY|NPLEDGEPOAALLOCQTY|nNbfcPoaqty|nNbfcPoaAllocateqty|NFINALSHORTAGE|CTERMCODESHORT|CFAMILY|NPRODUCTCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CMOBILE|CSENDSMS|CINDICATOR|CSTDNO|CTEL1|CTEL2|CCITY|CSTATE|NVALUE|CBUYSELL|CSMSMESSAGE|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|CROCODE|CRONAME|CZOCODE|CZONAME|CBRANCHNAME|CBSECODE|CNSESYMBOL|CNSESERIES";
						this.ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
						this.ColumnWidth = "80|85|80|100|200|100|100|200|80|70|80|80|100|90|90|90|90|90|90|90|90|90|90|90|90|90|105|100|100|100|105|100|100|100|100|100|100|170|100|100|100|100|100|100|100|100|100|100|150|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|80|80|80|80|80|100|100|100";
						this.DataType = "C|C|N|C|C|C|C|C|C|C|C|N3|N3|N2|N3|N3|N3|N3|N3|N3|N3|N3|N3|N3|N3|N3|N3|N3|N3|N3|C|C|N|C|C|C|C|C|C|C|C|C|C|C|C|C|N|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
						this.ColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
						break;
					case "Breakupdt":
						this.gridprobablebreakup.Columns.Clear();
						this.FieldHeader = "Client Code|Client Name|Term Code|Exchange|Booktype Code|Booktype|Settlement|Family|Branch Code|Sub-Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Scrip Code|Scrip Name|ISIN Code|SEBI MTF|DP Code|DP ID|Pledgee DP Code|Pledgee DP Id |PSN Number|Segment Id|Product Code|Stock Available|Repledged Stocks|SEBI MTF Stock|Stock Pickup|SEBI MTF Pickup|Transaction No|PRF No.|Agreement Number|BSE Code|NSE Symbol|NSE Series";
						this.FieldName = "CCLIENTCODE|CCLIENTNAME|CTERMCODE|CEXCHCODE|CBOOKTYPECODE|CBOOKTYPE|NSETTLEMENT|CFAMILY|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSCRIPCODE|CSCRIPNAME|CISINCODE|CSEBIMTF|CDPCODE|CDPID|CPLEDGEEDPCODE|CPLEDGEEDPID|NMAINDPTRANSACTIONNO|NSEGMENTID|NPRODUCTCODE|NNORMALSTOCK|NREPLEDGESTOCK|NSEBIMTFSTOCK|NSTKPICKUP|NSEBIMTFSTKPICKUP|NTRANSACTIONNO|CPRFNUMBER|CAGREEMENTNUMBER|CBSECODE|CNSESYMBOL|CNSESERIES";
						this.ColumnVisible = "Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N";
						this.ColumnWidth = "100|120|100|50|50|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
						this.DataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|N|N|N|N|N|N|N|C|C|C|C|C";
						this.ColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
						break;
					case "Breakupdt2":
						this.gridprobablebreakup2.Columns.Clear();
						this.FieldHeader = "Client Code|Client Name|Term Code|Exchange|Booktype Code|Booktype|Settlement|Family|Branch Code|Sub-Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Scrip Code|Scrip Name|ISIN Code|SEBI MTF|DP Code|DP ID|Pledgee DP Code|Pledgee DP Id |PSN Number|Re-Pledge PSN No|Segment Id|Product Code|Stock Available|Repledged Stocks|SEBI MTF Stock|Stock Pickup|SEBI MTF Pickup|Master Transaction No|Master Sub Transaction No|PRF No.|BSE Code|NSE Symbol|NSE Series";
						this.FieldName = "CCLIENTCODE|CCLIENTNAME|CTERMCODE|CEXCHCODE|CBOOKTYPECODE|CBOOKTYPE|NSETTLEMENT|CFAMILY|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSCRIPCODE|CSCRIPNAME|CISINCODE|CSEBIMTF|CDPCODE|CDPID|CPLEDGEEDPCODE|CPLEDGEEDPID|NMAINDPTRANSACTIONNO|NREPLEDGEMAINDPTRANSACTIONNO|NSEGMENTID|NPRODUCTCODE|NNORMALSTOCK|NREPLEDGESTOCK|NSEBIMTFSTOCK|NSTKPICKUP|NSEBIMTFSTKPICKUP|NMASTERTRANSACTIONNO|NMASTERSUBTRANSACTIONNO|CPRFNUMBER|CBSECODE|CNSESYMBOL|CNSESERIES";
						this.ColumnVisible = "Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N";
						this.ColumnWidth = "100|120|100|50|50|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
						this.DataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|N|N|N|N|N|N|N|N|N|N|C|C|C";
						this.ColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
						break;
				}
				this.generateProbCol = new SearchBox();
				using (this.generateProbCol)
				{
					this.generateProbCol.Generate(this.FieldHeader, this.FieldName, this.ColumnVisible, this.ColumnWidth, this.DataType, this.ColumnSummary, vGridControl, "", false, "", "");
				}
				// The report code is set on the probable grid's view after each of the three
				// calls.
				this.dgvShortage.ReportCode = "594";
			}
			catch (Exception ex)
			{
				MessageHelper.Show(ex.Message);
			}
		}

		/// <summary>
		/// Re-reads the criteria flags, including the encryption and early-payin options that
		/// RefreshClick does not set, and asks the service for the export file. It only acts in
		/// probable mode when at least one probable grid has data.
		/// </summary>
		private bool CommandExport()
		{
			this._objShortageDeliveryEntity.OptionType = "Export";
			if (this.gridprobableshortage.ItemsSource != null || this.gridprobablebreakup.ItemsSource != null || this.gridprobablebreakup2.ItemsSource != null)
			{
				if (this.shortagetype == "ProbableShortage")
				{
					this._objShortageDeliveryEntity.MrgnStk = (this.cboSelectionCriteria.Text.Contains("Include Margin Stock") ? 1 : 0);
					this._objShortageDeliveryEntity.tnAddbacktopoa = (this.cboSelectionCriteria.Text.Contains("Add UnPledge Stock to POA") ? 1 : 0);
					this._objShortageDeliveryEntity.tnUseAgreementnumber = (this.cboSelectionCriteria.Text.Contains("Use Agreement Number") ? 1 : 0);
					this._objShortageDeliveryEntity.tnAscendingOrder = (this.cboSelectionCriteria.Text.Contains("Ascending Order") ? 1 : 0);
					this._objShortageDeliveryEntity.tnIncludeNonPoastocks = (this.cboSelectionCriteria.Text.Contains("Include NON-Poa Stock") ? 1 : 0);
					this._objShortageDeliveryEntity.tnMarketHoursPayin = (this.cboSelectionCriteria.Text.Contains("Market Hours Payin") ? 1 : 0);
					this._objShortageDeliveryEntity.tnEncyrption = (this.cboSelectionCriteria.Text.Contains("Encryption Flag") ? 1 : 0);
					this._objShortageDeliveryEntity.tnGrosslevelRRQ = (this.cboSelectionCriteria.Text.Contains("Gross Level RRQ") ? 1 : 0);
					this._objShortageDeliveryEntity.tlDeductrepledge = this.cboSelectionCriteria.Text.Contains("Deduct Repledge Stocks");
					this._objShortageDeliveryEntity.Exportearlypayinfile = (this.cboSelectionCriteria.Text.Contains("Export Notional Early Payin File") ? 1 : 0);
					this.navCrud.EnableButton(ButtonType.Export, false);
					this.myFlipper.StartTimer();
					base.IsLoading = true;
					// Uses the client left by the last refresh. OptionType "Export" is passed as
					// the user state, which sends the completion handler down its file-saving
					// path.
					this.objQuanevo.getProbableShortageCompleted += this.objQuanevo_getProbableShortageCompleted;
					this.objQuanevo.getProbableShortageAsync(this._objShortageDeliveryEntity, this._objShortageDeliveryEntity.OptionType);
				}
			}
			return true;
		}

		/// <summary>
		/// Validates the selection, rebuilds filters and starts the query for the current mode; an
		/// invalid selection only shows a message and returns focus to the date control.
		/// </summary>
		private void RefreshClick()
		{
			// The selection text is rebuilt from ticked rows before validation, so the filters
			// reflect the current ticks.
			List<getSettlementMaster> list = (from p in this._listSettlementEntity
			where p.NSelect.Equals(true)
			select p).ToList<getSettlementMaster>();
			if (list != null && list.Count > 0)
			{
				this.FormatString(list);
			}
			this._Error = this.ValidateControls();
			if (this._Error.Length == 0)
			{
				this.myFlipper.StartTimer();
				this.CreateFilter(this._objShortageDeliveryEntity);
				// A new GUID per refresh names the server-side result; Excelclick later downloads
				// this name plus ".zip".
				this.CsvFileName = Guid.NewGuid().ToString();
				this._objShortageDeliveryEntity.passCSVFile = this.CsvFileName;
				this.lcFirmFilter = CurrentCompany.Firmnumber;
				this.objQuanevo = ServiceFactory.CreateQuanevoDataClient();
				// Probable mode starts three requests: the summary, the client-level breakup and
				// the exchange-level breakup, each filling its own grid.
				if (this.shortagetype == "ProbableShortage")
				{
					this._objShortageDeliveryEntity.OptionType = "";
					this._objShortageDeliveryEntity.tcNbfcfirm = this.ccboFirm.Text;
					this._objShortageDeliveryEntity.MrgnStk = (this.cboSelectionCriteria.Text.Contains("Include Margin Stock") ? 1 : 0);
					this._objShortageDeliveryEntity.tnAddbacktopoa = (this.cboSelectionCriteria.Text.Contains("Add UnPledge Stock to POA") ? 1 : 0);
					this._objShortageDeliveryEntity.tnUseAgreementnumber = (this.cboSelectionCriteria.Text.Contains("Use Agreement Number") ? 1 : 0);
					this._objShortageDeliveryEntity.tnAscendingOrder = (this.cboSelectionCriteria.Text.Contains("Ascending Order") ? 1 : 0);
					this._objShortageDeliveryEntity.tnIncludeNonPoastocks = (this.cboSelectionCriteria.Text.Contains("Include NON-Poa Stock") ? 1 : 0);
					this._objShortageDeliveryEntity.tnMarketHoursPayin = (this.cboSelectionCriteria.Text.Contains("Market Hours Payin") ? 1 : 0);
					this._objShortageDeliveryEntity.tnGrosslevelRRQ = (this.cboSelectionCriteria.Text.Contains("Gross Level RRQ") ? 1 : 0);
					this._objShortageDeliveryEntity.tlDeductrepledge = this.cboSelectionCriteria.Text.Contains("Deduct Repledge Stocks");
					base.IsLoading = true;
					this.gridprobablebreakup.ShowLoadingPanel = (this.gridprobablebreakup2.ShowLoadingPanel = (this.gridprobableshortage.ShowLoadingPanel = true));
					this.gridprobableshortage.ItemsSource = null;
					this.objQuanevo.getProbableShortageCompleted += this.objQuanevo_getProbableShortageCompleted;
					// A null user state makes the completion handler bind the grid rather than
					// save a file.
					this.objQuanevo.getProbableShortageAsync(this._objShortageDeliveryEntity, null);
					// The two breakup requests share a second client, which is also the one
					// CommandExport later uses.
					this.objQuanevo = ServiceFactory.CreateQuanevoDataClient();
					// AngleSelection is set again here, to 1/2 for the client breakup and then to
					// 3/4 for the exchange breakup, replacing the value CreateFilter chose; each
					// value is also passed as a separate argument.
					if (this._objShortageDeliveryEntity.OperatorCriteria != "Product Level")
					{
						this._objShortageDeliveryEntity.AngleSelection = 1;
					}
					else
					{
						this._objShortageDeliveryEntity.AngleSelection = 2;
					}
					base.IsLoading = true;
					this.gridprobablebreakup.ItemsSource = null;
					this._objShortageDeliveryEntity.tccsvfilename = bllBase.getFileName();
					this.objQuanevo.getProbableBreakCompleted += this.objQuanevo_getProbableBreakCompleted;
					this.objQuanevo.getProbableBreakAsync(this._objShortageDeliveryEntity, this._objShortageDeliveryEntity.AngleSelection);
					if (this._objShortageDeliveryEntity.OperatorCriteria != "Product Level")
					{
						this._objShortageDeliveryEntity.AngleSelection = 3;
					}
					else
					{
						this._objShortageDeliveryEntity.AngleSelection = 4;
					}
					base.IsLoading = true;
					this.gridprobablebreakup2.ItemsSource = null;
					this.objQuanevo.getExchProbableBreakCompleted += this.objQuanevo_getExchProbableBreakCompleted;
					this.objQuanevo.getExchProbableBreakAsync(this._objShortageDeliveryEntity, this._objShortageDeliveryEntity.AngleSelection);
					return;
				}
				// Shortage mode sends one request carrying the filter fragments, GUID name, firm
				// filter and market date.
				this.objQuanevo.getShortageDeliveryCompleted += this.objQuanevo_getShortageDeliveryCompleted;
				this.objQuanevo.getShortageDeliveryAsync(this._objShortageDeliveryEntity.AngleSelection, 1, "Oracle", string.Empty, string.Empty, 1, this._objShortageDeliveryEntity.TransactionType, this._objShortageDeliveryEntity.ExchangeCode, this._objShortageDeliveryEntity.BookType, this._objShortageDeliveryEntity.Settlement, this._objShortageDeliveryEntity.NodelFilter, this._objShortageDeliveryEntity.PhysicalFilter, this._objShortageDeliveryEntity.DematFilter, this._objShortageDeliveryEntity.SettlementFilter, this.CsvFileName, this.lcFirmFilter, string.Empty, this._objShortageDeliveryEntity.tdMarketdate, null);
				return;
			}
			else
			{
				ErrorWindow.Result result = MessageHelper.Show(this._Error, "Invalid Data", MsgBoxBtnType.OK);
				if (result == ErrorWindow.Result.OK)
				{
					this.dtTransaction.Focus();
				}
			}
		}

		/// <summary>
		/// Binds the exchange-level breakup into the second breakup grid and records its zip name
		/// as ZipFileName_2; a failure empties that grid.
		/// </summary>
		private void objQuanevo_getExchProbableBreakCompleted(object sender, getExchProbableBreakCompletedEventArgs e)
		{
			this.objQuanevo.getExchProbableBreakCompleted -= this.objQuanevo_getExchProbableBreakCompleted;
			try
			{
				this.myFlipper.StopTimer();
				base.IsLoading = false;
				this.gridprobablebreakup2.ShowLoadingPanel = false;
				this.navCrud.EnableButton(ButtonType.Excel, true);
				this.navCrud.EnableButton(ButtonType.Print, true);
				List<ProbableShortageDeliveryGrid> listBreakup2;
				if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ProbableShortageDeliveryGrid>>(e.Result, out listBreakup2, false, "", string.Empty))
				{
					this._objShortageDeliveryEntity.ZipFileName_2 = e.Result.ZipName;
					listBreakup2.ForEach(delegate(ProbableShortageDeliveryGrid x)
					{
						x.GridExpand = false;
					});
					this.gridprobablebreakup2.ItemsSource = listBreakup2;
					this.gridprobablebreakup2.SelectedItem = null;
				}
				else
				{
					this.gridprobablebreakup2.ItemsSource = null;
				}
			}
			catch (Exception ex)
			{
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
			}
		}

		/// <summary>
		/// Binds the client-level breakup into the first breakup grid and records its zip name as
		/// ZipFileName_1; a failure empties that grid.
		/// </summary>
		private void objQuanevo_getProbableBreakCompleted(object sender, getProbableBreakCompletedEventArgs e)
		{
			this.objQuanevo.getProbableBreakCompleted -= this.objQuanevo_getProbableBreakCompleted;
			try
			{
				this.myFlipper.StopTimer();
				base.IsLoading = false;
				this.gridprobablebreakup.ShowLoadingPanel = false;
				this.navCrud.EnableButton(ButtonType.Excel, true);
				this.navCrud.EnableButton(ButtonType.Print, true);
				List<ProbableShortageDeliveryGrid> listBreakup;
				if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ProbableShortageDeliveryGrid>>(e.Result, out listBreakup, false, "", string.Empty))
				{
					this._objShortageDeliveryEntity.ZipFileName_1 = e.Result.ZipName;
					listBreakup.ForEach(delegate(ProbableShortageDeliveryGrid x)
					{
						x.GridExpand = false;
					});
					this.gridprobablebreakup.ItemsSource = listBreakup;
					this.gridprobablebreakup.SelectedItem = null;
				}
				else
				{
					this.gridprobablebreakup.ItemsSource = null;
				}
			}
			catch (Exception ex)
			{
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
			}
		}

		/// <summary>
		/// Logs the menu use through the option-history service, then downloads the zip named by
		/// the last refresh's GUID. Without a prior refresh it only shows a message.
		/// </summary>
		private void Excelclick()
		{
			try
			{
				if (!string.IsNullOrWhiteSpace(this.CsvFileName))
				{
					this.mOptionHistory = ServiceFactory.CreateAddonServiceClient();
					if (this.shortagetype == "ProbableShortage")
					{
						this.lnUniqID = 1234;
						this.MenuName = "Settlement Wise Details - Probable Shortage - Excel Click";
					}
					else
					{
						this.lnUniqID = 295;
						this.MenuName = "Settlement Wise Details - Shortage Deliveries - Excel Click";
					}
					this.mOptionHistory.OptionHistoryCompleted += this.mOptionHistory_OptionHistoryCompleted;
					// The option-history call and the download run on separate client instances,
					// and the field ends up holding the download client.
					this.mOptionHistory.OptionHistoryAsync("QuanevoData", this.MenuName, this.lnUniqID, null);
					base.IsLoading = true;
					this.FileName = this.CsvFileName + ".zip";
					this.mOptionHistory = ServiceFactory.CreateAddonServiceClient();
					this.mOptionHistory.DownloadFileCompleted += this.mOptionHistory_DownloadFileCompleted;
					this.mOptionHistory.DownloadFileAsync(this.FileName, null);
				}
				else
				{
					MessageHelper.Show("Details does not exist");
				}
			}
			catch (Exception ex)
			{
				base.IsLoading = false;
				MessageHelper.Show(ex.Message);
			}
		}

		/// <summary>
		/// Returns the same text as the tab header set in the constructor for the current mode.
		/// </summary>
		public string GetTitle()
		{
			if (this.shortagetype == "ProbableShortage")
			{
				return "Probable Shortage";
			}
			return "Shortage Delivery";
		}

		public System.Windows.Controls.Control DefaultFocusableControl
		{
			get
			{
				return this.dtTransaction;
			}
		}

		/// <summary>
		/// Aborts the three service clients and detaches their handlers, detaches control handlers,
		/// and clears lists, strings and control references. After this call the screen cannot be
		/// used again.
		/// </summary>
		public void Dispose()
		{
			if (this.objQuanevo != null)
			{
				this.objQuanevo.Abort();
				this.objQuanevo.getShortageDeliveryCompleted -= this.objQuanevo_getShortageDeliveryCompleted;
				this.objQuanevo.getProbableShortageCompleted -= this.objQuanevo_getProbableShortageCompleted;
				this.objQuanevo.getSettlementDetailsCompleted -= this.objQuanevo_getSettlementDetailsCompleted;
				this.objQuanevo.getSettlementDetailsCompleted -= this.objQuanevo_getSettlementDetailsCompleted1;
				this.objQuanevo.getProbableBreakCompleted -= this.objQuanevo_getProbableBreakCompleted;
				this.objQuanevo.getExchProbableBreakCompleted -= this.objQuanevo_getExchProbableBreakCompleted;
				this.objQuanevo = null;
			}
			this.objQuanevo = null;
			if (this._proxyday != null)
			{
				this._proxyday.Abort();
				this._proxyday.GetFirmMasterCompleted -= this._proxyday_GetFirmMasterCompleted;
				this._proxyday = null;
			}
			if (this.mOptionHistory != null)
			{
				this.mOptionHistory.Abort();
				this.mOptionHistory.OptionHistoryCompleted -= this.mOptionHistory_OptionHistoryCompleted;
				this.mOptionHistory.DownloadFileCompleted -= this.mOptionHistory_DownloadFileCompleted;
				this.mOptionHistory = null;
			}
			this.cboExchangeBooktype.PopupClosed -= this.cboExchangeBooktype_PopupClosed;
			this.dgvShortageDelivery.RowDoubleClick -= this.dgvShortageDelivery_RowDoubleClick;
			this.gridShortageDelivery.PreviewKeyDown -= this.gridShortageDelivery_PreviewKeyDown;
			this.cboSelectionCriteria.PopupClosed -= this.cboSelectionCriteria_PopupClosed;
			this._listSMS = null;
			this._listSettlementEntity = null;
			this._listShortageDeliveryGrid = null;
			this._listSMS = null;
			this.listprobable = null;
			this._ListFilled = null;
			this.listFirm = null;
			this.lstShortcutInfo = null;
			this.lcFirmFilter = null;
			this.FieldHeader = null;
			this.FieldName = null;
			this.ColumnVisible = null;
			this.ColumnWidth = null;
			this.DataType = null;
			this.ColumnSummary = null;
			this.CsvFileName = null;
			this.shortagetype = null;
			this._MultipleExchanges = null;
			this._Nodel = null;
			this._Physical = null;
			this._Demat = null;
			this._Settlement = null;
			this._SettlementAlias = null;
			this._Error = null;
			this.FileName = null;
			this.sRepHdr = null;
			this.dttraas = null;
			this.dtpauout = null;
			this.dtTransaction = null;
			this._CurrActionControl = null;
			this._CurrCRUDControl = null;
			this.cboOutputCriteria.DisplayMember = null;
			this.cboOutputCriteria.ValueMember = null;
			this.cboOutputCriteria = null;
			this.cboTxnType.DisplayMember = null;
			this.cboTxnType.ValueMember = null;
			this.cboTxnType = null;
			this.chkShortageToFromExch = null;
			this.CsvFileName = null;
			this.FocusedElement = null;
			this.shortagetype = null;
			this.ShortcutKeyInfo = null;
			this.TabControl = null;
			this.layoutItem1 = null;
			this.layoutItem2 = null;
			this.layoutItem4 = null;
			this.layoutItem5 = null;
			this.layoutItem7 = null;
			this.lblpayoutdt = null;
			this.lbltrasdt = null;
			this.layoutGroup1 = null;
			this.layoutGroup2 = null;
			this.layoutGroup3 = null;
			this.layoutGroup4 = null;
			this.layoutFlip = null;
			this.navCrud = null;
			this.generateProbCol = null;
			this._objShortageDeliveryEntity = null;
			this.gcSMS = null;
			this.frmSearchShort.Content = null;
			this.frmSearchShort = null;
			this.cboExchangeBooktype = null;
			this.myFlipper = null;
			this.listprobable = null;
			this.dgvShortageDelivery.RowIndicatorContentTemplate = null;
			this.gridShortageDelivery.ItemsSource = null;
			this.gridShortageDelivery.Resources = null;
			this.dgvShortageDelivery.Resources = null;
			this.gridShortageDelivery = null;
			this.dgvShortageDelivery = null;
			this.LayoutRoot.DataContext = null;
			this.LayoutRoot = null;
			base.DataContext = null;
			base.Content = null;
		}
	}
}
