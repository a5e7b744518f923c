/*
 * Builds a bank statement screen. It loads bank codes and financial years from a report service
 * and lets the user pick codes, a year and a date range. It then fetches statement rows into a
 * grid, exports them to Excel, or sends them to print or report output. Each request creates a
 * fresh service client, attaches a completion handler that detaches itself when it runs, and sets
 * IsLoading around the call. Fields hold the chosen year, its date bounds and the loaded code and
 * year lists; completion handlers fill them and button handlers read them for validation. Dispose
 * detaches handlers, aborts the clients and releases the controls.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.ComponentModel;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using Model;
using System.Linq;
using System.Collections;
using System.Windows.Interactivity;
using AppControls;
using DevExpress.XtraPrinting;
using DevExpress.XtraReports.UI;
using Microsoft.CSharp;
using System.Xml.Linq;
using System.Data.OleDb;
using System.Security.Cryptography;
using System.IO;
using System.Windows.Threading;
using TalteTra;
using FenraTo.ReportDataProxy;
using FenraTo.MainReportProxy;
using FenraTo.AddonProxy;
using DevExpress.Mvvm.Native;
using System.Reflection;
using FenraTo.LDErrorWriter;
using System.Windows.Controls.Primitives;
using DevExpress.Spreadsheet;
using DevExpress.Xpf.Core.DataSources;
using DevExpress.Xpf.Core.Native;
using DevExpress.XtraReports.UserDesigner.DocumentExplorer;
using DevExpress.XtraRichEdit.API.Native;
using FenraTo.Web.Reports.MainReport;

namespace FenraTo.MainReport
{
	public partial class CashBankStatement : BaseControl, IBaseControl
	{
		/// <summary>
		/// Initial lower and upper bounds for date validation, parsed from the company's
		/// day/month/year strings with a British culture. Both the load completion handler and a
		/// year change overwrite them with the selected year's dates.
		/// </summary>
		DateTime ldStartsysdate = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
		DateTime ldEndsysdate = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

		/// <summary>
		/// Clients are recreated for every request; these fields keep the most recent ones so their
		/// completion handlers can detach themselves and Dispose can abort them.
		/// </summary>
		MyServiceClient _ReportDataProxy = null;
		MainReportsServiceClient mClient = null;
		/// <summary>
		/// Print options dialog built on each print click; BasicButtons_OkClick closes it after
		/// sending the request.
		/// </summary>
		BaseDXWindow dxBillPrint = null;
		AddonServiceClient mOptionHistory = null;
		
		/// <summary>
		/// Bank code list shared by the load completion handler, which fills it and pre-marks the
		/// first entry, and the popup-close handler, which reads the NSelect flags to build the
		/// code text.
		/// </summary>
		List<getClientlisttable> _CBCode;
		List<CashBankStatementSC> _BankStatm;
		/// <summary>
		/// Year text copied from cboFinyear just before each request, and read later by the report
		/// completion handler for the report's year parameter.
		/// </summary>
		string PreFinancialYear;
		/// <summary>
		/// Filled only by the initial load and searched by CFaYear when the year combo changes, so
		/// a year change before that load completes finds no entries.
		/// </summary>
		List<GetSetupParameters> listFinyear = new List<GetSetupParameters>(); 

		/// <summary>
		/// InitializeComponent must run first so the named controls exist before the button
		/// delegates, the async load and the shortcut grid use them.
		/// </summary>
		public CashBankStatement()
		{
			this.InitializeComponent();
			_CurrActionControl = BtnBasic;
			CrudNavigation();
			FillViewData();
			ShortCutBind();

			cboSlctOtput.SelectedIndexChangedHandler += new ComboSelectOutput.SlctOutputComboSelected(cboSlctOtput_SelectedIndexChangedHandler);
		}

		#region Navigation
		private void CrudNavigation()
		{
			// Each delegate runs its handler and reports true to the button bar.
			BtnBasic.RefreshFunc = () => { BtnBasic_RefreshClick(); return true; };
			BtnBasic.ExportToExcelFunc = () => { BtnBasic_ExcelClick(); return true; };
			BtnBasic.PrintFunc = () => { BtnBasic_PrintClick(); return true; };
			BtnBasic.InfoFunc = () => { InfoClick(); return true; };
			BtnBasicok.OkFunc = () => { BasicButtons_OkClick(); return true; };
		}
		#endregion

		#region ShortCutKeyInfo
		/// <summary>
		/// Sets a flag the base control uses to show the shortcut grid filled by ShortCutBind.
		/// </summary>
		void InfoClick()
		{
			ShowShortcutKeyInfo = true;
		}
		void ShortCutBind()
		{
			// Each row gives the action name, its key combination and a description, in that
			// order, for the shortcut info grid.
			List<tbllds> ltblList = new List<tbllds>();
			ltblList.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
			ltblList.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
			ltblList.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });

			ShortcutKeyInfo.FillGrid(ltblList);
		}
		#endregion

		#region Load
		/// <summary>
		/// The call carries no user state, so its completion takes the initial-load branch that
		/// also fills the financial-year list and date bounds.
		/// </summary>
		private void FillViewData()
		{
			mClient = ServiceFactory.CreateMainReportsClient();
			mClient.getCashBankStatDetailCompleted += new EventHandler<getCashBankStatDetailCompletedEventArgs>(mClient_getCashBankStatDetailCompleted);
			// Falls back to the company's current year when the year combo has no text yet.
			mClient.getCashBankStatDetailAsync(string.IsNullOrEmpty(cboFinyear.Text) ? CurrentCompany.FinancialYear : cboFinyear.Text);
			IsLoading = true;
		}
		#endregion

		#region Refresh
		/// <summary>
		/// Validates the inputs, sets column visibility for the chosen mode, then requests
		/// statement rows; the grid is filled later in mClient_getCashBankStatRefreshCompleted.
		/// </summary>
		private void BtnBasic_RefreshClick()
		{
			if (string.IsNullOrEmpty(ccboCbcode.Text))
			{
				AppControls.MessageHelper.Show("Bank Code cannot be left empty", "Bank Code Problem", dtxtEnd);
				return;
			}
			// The end date is checked against the start date first, so this message wins when both
			// checks would fail.
			if (dtxtEnd.DateTime < dtxtStart.DateTime)
			{
				AppControls.MessageHelper.Show("End Date cannot be Less than Start Date", "End Date Problem", dtxtEnd);
				return;
			}

			// The start must not precede the selected year's first day, and both editors need
			// text. For example, with bounds taken from the chosen year, a start one day before
			// that year begins is rejected here.
			if (dtxtStart.DateTime > dtxtEnd.DateTime || dtxtStart.DateTime < this.ldStartsysdate || string.IsNullOrEmpty(dtxtStart.Text) || string.IsNullOrEmpty(dtxtEnd.Text))
			{
				AppControls.MessageHelper.Show("Start date does not fall within the dates specified in Setup Parameters", "Transaction Problem", dtxtStart);
				return;
			}
			// Only the upper bound is checked here; the lower bound was covered above.
			if (dtxtEnd.DateTime > this.ldEndsysdate)
			{
				AppControls.MessageHelper.Show("End date does not fall within the dates specified in Setup Parameters", "Transaction Problem", dtxtStart);
				return;
			}
			// The chosen year is captured here and sent with the request.
			PreFinancialYear = cboFinyear.Text;

			columnsVisibility();

			mClient = ServiceFactory.CreateMainReportsClient();
			mClient.getCashBankStatRefreshCompleted += new EventHandler<getCashBankStatRefreshCompletedEventArgs>(mClient_getCashBankStatRefreshCompleted);
			// The dates sent are parsed back from the editors' display text, not taken from their
			// DateTime values.
			DateTime fromDate = Convert.ToDateTime(dtxtStart.DisplayText);
			DateTime endDate = Convert.ToDateTime(dtxtEnd.DisplayText);
			double pnMargin = Convert.ToDouble(ntxtDebitMargin.EditValue);
			// The mode is "Bank" only when the check box is explicitly unchecked; checked or
			// indeterminate (null) sends "CMS". The margin comes from the numeric editor's value.
			mClient.getCashBankStatRefreshAsync(ccboCbcode.Text, fromDate, endDate, pnMargin, chkIsCMS.IsChecked == false && chkIsCMS.IsChecked.HasValue ? "Bank" : "CMS",PreFinancialYear);
			IsLoading = true;
			#region commented ui
			// Clears the old rows right away, so they are not shown while the new request is
			// pending.
			grdCBankStatement.ItemsSource = null;
			#endregion
		}
		#endregion

		#region Column Visibility
		/// <summary>
		/// Uses the same check-box test as the refresh request: "Bank" shows the voucher, cheque
		/// and client columns, and any other state shows the reconciliation, location and remark
		/// columns instead.
		/// </summary>
		private void columnsVisibility()
		{
			if (chkIsCMS.IsChecked == false && chkIsCMS.IsChecked.HasValue) //for Bank
			{
				grdBANKRECO.Visible = grdCPIFNO.Visible = grdLocation.Visible = grdRemark.Visible = grdRemark1.Visible = grdBankName1.Visible = false;
				gridColumn9.Visible = grdVovAmt.Visible = grdBrnchCod.Visible = grdVovDt.Visible = grdChq.Visible = grdClientName.Visible = grdRecoDt.Visible = grdLastMod.Visible = true;
			}
			else //for CMS
			{
				grdBANKRECO.Visible = grdCPIFNO.Visible = grdLocation.Visible = grdRemark.Visible = grdRemark1.Visible = grdBankName1.Visible =true;
				gridColumn9.Visible = grdVovAmt.Visible = grdBrnchCod.Visible = grdVovDt.Visible = grdChq.Visible = grdClientName.Visible = grdRecoDt.Visible = grdLastMod.Visible = false;
			}
		}
 
		#endregion

		#region Client Name
		/// <summary>
		/// Looks up the _CBCode entry whose OOWNCODE matches the combo's selected item.
		/// </summary>
		private void clientNameFunc()
		{
			getClientlisttable ccboselecteditem = (getClientlisttable)(ccboCbcode.SelectedItem);
			getClientlisttable bcombocliname = new getClientlisttable();
			bcombocliname = _CBCode.Where(x => x.OOWNCODE == ccboselecteditem.OOWNCODE).FirstOrDefault();
		}
		#endregion

		#region Excel
		/// <summary>
		/// Exports only when the grid has a source; the export itself runs synchronously with a
		/// wait cursor, while the usage log call goes out asynchronously alongside it.
		/// </summary>
		private void BtnBasic_ExcelClick()
		{
			if (grdCBankStatement.ItemsSource != null)
			{
				mOptionHistory = ServiceFactory.CreateAddonServiceClient();
				mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
				// Records the action with the add-on service; the completion handler only detaches
				// itself.
				mOptionHistory.OptionHistoryAsync("MainReport", "Cash : Bank Reg. - Bank Statement - Excel Click", 1193);


				this.Cursor = Cursors.Wait;
				
				PreFinancialYear = cboFinyear.Text;

				// The header uses "|" to separate its parts. The columns to colour and their
				// colours are two "|"-separated lists of four entries each, given in matching
				// order.
				GridControl pGridname = grdCBankStatement; string LcHeaderStr = "Bank Statement for the Financial Year : " + PreFinancialYear + "|Bank Code: " + ccboCbcode.Text + "|Start Date: " + dtxtStart.DateTime.ToString("dd/MM/yyyy") + "  End Date: " + dtxtEnd.DateTime.ToString("dd/MM/yyyy") + ""; string ColumntoColor = "CCHEQUENO|CDEPOSITBRANCH|NDEBITAMOUNT|NCREDITAMOUNT"; string ColumnColor = "Cyan|Yellow|Pink|Peach";


				string msgstr = TalteTra.ExportToExcel.ExportDataGrid(pGridname, "BankStatement.xml", "BankStatement", LcHeaderStr, CurrentCompany.Telnofen,  ColumntoColor, ColumnColor, AppResources.XLVersion, 0, ccboCbcode);
				// The export call returns a message string; it is shown only when it is not blank.
				if (!string.IsNullOrWhiteSpace(msgstr))
				{
					AppControls.MessageHelper.Show(msgstr, "Excel");
				}
				this.Cursor = Cursors.Arrow;
			}
			else
			{
				AppControls.MessageHelper.Show("No records found for Export to Excel", "Export to Excel", ccboCbcode);
				return;
			}
		}

		void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
		{  
			mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
		}
		#endregion

		#region Finyear SelectedIndexChanged
		/// <summary>
		/// Runs only for a non-empty year. It finds that year's setup row, moves the date editors
		/// and validation bounds to its start and end, then reloads the bank codes. The "Finyear"
		/// user state makes the completion handler reset only the code list.
		/// </summary>
		private void cboFinyear_SelectedIndexChanged(object sender, RoutedEventArgs e)
		{
			if (!string.IsNullOrEmpty(cboFinyear.Text))
			{
				List<GetSetupParameters> dtfinyear = listFinyear.Where(p => p.CFaYear.Equals(cboFinyear.Text)).ToList<GetSetupParameters>();
				PreFinancialYear = cboFinyear.Text;
				// Reads the first matching row; the list comes from the initial load.
				dtxtStart.EditValue = dtfinyear[0].DFinancialStartDate;
				dtxtEnd.EditValue = dtfinyear[0].DFinancialEndDate;
				ldStartsysdate = dtfinyear[0].DFinancialStartDate;
				ldEndsysdate = dtfinyear[0].DFinancialEndDate;
				mClient = ServiceFactory.CreateMainReportsClient();
				mClient.getCashBankStatDetailCompleted += new EventHandler<getCashBankStatDetailCompletedEventArgs>(mClient_getCashBankStatDetailCompleted);
				mClient.getCashBankStatDetailAsync(string.IsNullOrEmpty(cboFinyear.Text) ? CurrentCompany.FinancialYear : cboFinyear.Text, "Finyear");
			}
		}
		#endregion

		#region ccboCbcode_PopupClosed
		/// <summary>
		/// Rebuilds the combo text from every _CBCode entry with NSelect set. It also enables the
		/// margin editor only when exactly one code is chosen.
		/// </summary>
		private void ccboCbcode_PopupClosed(object sender, ClosePopupEventArgs e)
		{
			List<getClientlisttable> dtBankcode = new List<getClientlisttable>();
			string BankCode = string.Empty;
			dtBankcode = _CBCode.Where(p => p.NSelect.Equals(true)).ToList();
			if (dtBankcode != null && dtBankcode.Count > 0)
			{
				foreach (getClientlisttable item in dtBankcode)
				{
					// Each code is appended with a trailing comma, so the string always ends with
					// one; the combo text drops it.
					BankCode = BankCode + item.OOWNCODE + ",";
				};
				if (BankCode.Length > 0)
				{

					if (BankCode.EndsWith(","))
					{
						ccboCbcode.Text = BankCode.Substring(0, BankCode.Length - 1);
					}

					// Splitting keeps the empty part after the final comma. For example, "B1,"
					// splits to 2 parts and leaves the margin enabled, while "B1,B2," splits to 3
					// parts, which disables it and sets it to 0.00.
					string[] strArray = BankCode.Split(',');
					if (strArray.Count() > 2)
					{
						ntxtDebitMargin.IsEnabled = false;
						ntxtDebitMargin.EditValue = "0.00";
					}
					else
					{
						ntxtDebitMargin.IsEnabled = true;
					}
				}
			}
			else
			{
				// With nothing selected the text is cleared, so a later refresh stops at the
				// empty-code check.
				ccboCbcode.Text = string.Empty;
			}
		}
		#endregion

		#region ccboCbcode_EditValueChanged
		private void ccboCbcode_EditValueChanged(object sender, EditValueChangedEventArgs e)
		{
			// SelectedIndex -1 means no item is selected, so the lookup is skipped.
			if (!(ccboCbcode.SelectedIndex == -1))
			{
				clientNameFunc();
			}
		}
		#endregion

		/// <summary>
		/// Opens the voucher behind a double-clicked row in a new tab. Rows whose voucher number
		/// starts with "OPN" are not opened; otherwise numbers starting with "PY" open the payment
		/// view and "RE" the receipt view.
		/// </summary>
		private void tblCBankStatement_RowDoubleClick(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
		{
			if (grdCBankStatement.SelectedItem == null) return;
			if (grdCBankStatement.GetFocusedRow() != null)
			{
				CashBankStatementSC drowview = (CashBankStatementSC)grdCBankStatement.SelectedItem;
				string vNo = drowview.CVOUCHERNUMBER;

				// Rows without a voucher number do nothing.
				if (string.IsNullOrEmpty(vNo)) return;
				
				string prefixVno = vNo.Substring(0, 2);
				string prefixVnoa = vNo.Substring(0, 3);
				string CBranchName = drowview.CBRANCHCODE;

				// The currently chosen year is passed to the opened form together with the voucher
				// number.
				PreFinancialYear = cboFinyear.Text;
				if ((vNo != null || CBranchName != "SYS4" || CBranchName != "SYS46" || CBranchName != "SYS47" || CBranchName != "SYS12" || CBranchName != "SYS26" || CBranchName != "SYS24" || CBranchName != "SYS25" || CBranchName != "SYS1" || CBranchName != "SYS3") && (prefixVnoa != "OPN") && (prefixVno == "RE" || prefixVno == "PY"))
				{
					if (vNo.StartsWith("PY"))
					{
						var cbNew = new DayToDay.CBPayment.CBPayManualEntry(vNo,PreFinancialYear);
						cbNew.Width=1300;
						this.AddTabItem(cbNew, string.Format("{0} - Cash/Bank Payment View", TitleHint));

					}
					else if (vNo.StartsWith("RE"))
					{
						var CBEntryForm = new DayToDay.CBReceipt.CBManualEntry(vNo, PreFinancialYear);
						CBEntryForm.Width = 1300;
						this.AddTabItem(CBEntryForm, string.Format("{0} - Cash/Bank Receipt View", TitleHint));
					}
				}
			}
		}

		#region Service
		/// <summary>
		/// Handles both detail requests. The "Finyear" user state comes from a year change and only
		/// replaces the bank code list. The initial load, which has no user state, also reads the
		/// financial-year list from the second container and selects the company's current year
		/// with its dates. Exceptions are logged with this method's name.
		/// </summary>
		void mClient_getCashBankStatDetailCompleted(object sender, getCashBankStatDetailCompletedEventArgs e)
		{
			try
			{
				IsLoading = false;
				// Detaches itself so this client's handler does not stay attached after it
				// completes.
				mClient.getCashBankStatDetailCompleted -= new EventHandler<getCashBankStatDetailCompletedEventArgs>(mClient_getCashBankStatDetailCompleted);
				List<ListContainer> ListContainer = null;
				// Containers are unpacked only when DeCompressor accepts both the error state and
				// the result.
				if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out ListContainer))
				{
					if ((e.UserState as string) == "Finyear")
					{
						// The first container always holds the bank codes.
						_CBCode = DeCompressor.Execute<List<getClientlisttable>>(ListContainer[0].ListItem);
						ccboCbcode.Focus();
						ccboCbcode.ItemsSource = _CBCode.ToList();
						// The text is cleared first, so an empty list leaves the combo blank.
						ccboCbcode.Text = string.Empty;
						if (_CBCode != null && _CBCode.Count > 0)
						{
							ccboCbcode.Text = _CBCode.FirstOrDefault().OOWNCODE;
							// Marking the first code as selected lets ccboCbcode_PopupClosed count
							// it even if the user never opens the popup.
							_CBCode.FirstOrDefault().NSelect = true;
						}
					}
					else
					{
						_CBCode = DeCompressor.Execute<List<getClientlisttable>>(ListContainer[0].ListItem);
						ccboCbcode.Focus();
						ccboCbcode.ItemsSource = _CBCode.ToList();
						if (_CBCode != null && _CBCode.Count > 0)
						{
							ccboCbcode.Text = _CBCode.FirstOrDefault().OOWNCODE;
							_CBCode.FirstOrDefault().NSelect = true;
						}
						else
							AppControls.MessageHelper.Show("No Bank Details Found");

						// Only the initial load reads the second container, the financial-year
						// setup rows.
						listFinyear = DeCompressor.Execute<List<GetSetupParameters>>(ListContainer[1].ListItem); 
						if (listFinyear.Count > 0 && listFinyear != null)
						{
							// Picks the row for the company's current year; its dates become both
							// the editors' values and the validation bounds.
							List<GetSetupParameters> dtFinyear = listFinyear.Where(p => p.CFaYear == CurrentCompany.FinancialYear).ToList<GetSetupParameters>();
							cboFinyear.ItemsSource = listFinyear;
							cboFinyear.SelectedItem = dtFinyear[0].CFaYear;
							cboFinyear.EditValue = CurrentCompany.FinancialYear;
							dtxtStart.EditValue = dtFinyear[0].DFinancialStartDate;
							dtxtEnd.EditValue = dtFinyear[0].DFinancialEndDate;
							ldStartsysdate = dtFinyear[0].DFinancialStartDate;
							ldEndsysdate = dtFinyear[0].DFinancialEndDate;
						}
					}
				}
			}
			catch (Exception ex)
			{
				IsLoading = false;
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
			}
		}
		/// <summary>
		/// Fills the grid with the returned rows, collapses the criteria panel and focuses the
		/// first column. On an empty result or an exception it clears the grid; only the exception
		/// path also logs and queues focus back to the code combo.
		/// </summary>
		void mClient_getCashBankStatRefreshCompleted(object sender, getCashBankStatRefreshCompletedEventArgs e)
		{
			try
			{
				IsLoading = false;
				mClient.getCashBankStatRefreshCompleted -= new EventHandler<getCashBankStatRefreshCompletedEventArgs>(mClient_getCashBankStatRefreshCompleted);
				List<ListContainer> ListContainer = null;
				if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out ListContainer))
				{
						_BankStatm = DeCompressor.Execute<List<CashBankStatementSC>>(ListContainer[0].ListItem);

						if (_BankStatm != null && _BankStatm.Count > 0)
						{
							// Collapsing the criteria panel gives the grid more room once rows
							// exist.
							SelectCriteriaTop.IsCollapsed = true;
							grdCBankStatement.ItemsSource = _BankStatm.ToList();
							grdCBankStatement.Focus();
							grdCBankStatement.CurrentColumn = grdCBankStatement.Columns[0];
						}
						else
						{
							grdCBankStatement.ItemsSource = null;
							AppControls.MessageHelper.Show("No Data Exist for the Code Selected by You", "No Data", ccboCbcode);
							return;
						}
					
				}
			}
			catch (Exception ex)
			{
				IsLoading = false;
				grdCBankStatement.ItemsSource = null;
				// Focus is queued on the dispatcher, so it runs after the current handler
				// finishes.
				AppControls.MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() =>
				{
					ccboCbcode.Focus();
				}));
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
			}
		}
		#endregion
		
		#region Print

		/// <summary>
		/// Logs the action, then shows the print options in a modal window with lytPrint as its
		/// content. The OK button of that window triggers BasicButtons_OkClick.
		/// </summary>
		private void BtnBasic_PrintClick()
		{
			{
				mOptionHistory = ServiceFactory.CreateAddonServiceClient();
				mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
				mOptionHistory.OptionHistoryAsync("MainReport", "Cash : Bank Reg. - Bank Statement - Print Click", 1193);
				

				dxBillPrint = new BaseDXWindow();
				dxBillPrint.Title = "Bank Statement Output Print";
				dxBillPrint.Content = lytPrint;
				dxBillPrint._CurrActionControl = BtnBasicok;

				if (((IList)cboSlctOtput.cboSelectOutput.ItemsSource).Count > 0)
				{
					List<tblld> lstItemSource = new List<tblld>();
					lstItemSource = (List<tblld>)cboSlctOtput.cboSelectOutput.ItemsSource;

					// Removes "Screen" choices from the output combo's own source and selects the
					// first remaining entry. Because the filtered list is stored back, later
					// clicks filter the already-filtered list.
					lstItemSource = lstItemSource.Where(obj => obj.Str1 != "Screen").ToList(); ;
					cboSlctOtput.cboSelectOutput.ItemsSource = lstItemSource;
					cboSlctOtput.cboSelectOutput.SelectedIndex = 0;
				}

				// ShowDialog below blocks this method, so the focus call is queued and runs once
				// the dialog's message loop processes it.
				AppControls.MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() =>
				{

					cboSlctOtput.cboSelectOutput.Focus();
				}));

				dxBillPrint.ShowDialog();
			}
		}
		/// <summary>
		/// Called by the output combo on selection change; it refreshes which print inputs are
		/// editable.
		/// </summary>
		void cboSlctOtput_SelectedIndexChangedHandler(object SelectedRecord)
		{
			IsReadOnlyControls(true);
		}
		/// <summary>
		/// The enabled and read-only states depend only on the selected item's text. "Printer"
		/// enables copies only, the two previews lock copies at "1" and disable the file name, and
		/// "File" enables both. Any other text leaves the states unchanged.
		/// </summary>
		public void IsReadOnlyControls(bool cStatus, string vControlName = "MyControl")
		{
			if (Convert.ToString(cboSlctOtput.SelectedItem) == "Printer")
			{
				cboSlctOtput.IsEnableFileName = false;
				cboSlctOtput.ReadOnlyTextFile = true;
				spnNosCopy.ReadOnlySpinNOCopies = false;
			}
			else if (Convert.ToString(cboSlctOtput.SelectedItem) == "Dos Preview" || Convert.ToString(cboSlctOtput.SelectedItem) == "Window Preview")
			{
				spnNosCopy.ReadOnlySpinNOCopies = true;
				cboSlctOtput.ReadOnlyTextFile = true;
				cboSlctOtput.IsEnableFileName = false;
				spnNosCopy.spnNoCpy.Text = "1";
			}
			else if (Convert.ToString(cboSlctOtput.SelectedItem) == "File")
			{
				cboSlctOtput.IsEnableFileName = true;
				cboSlctOtput.ReadOnlyTextFile = false;
				spnNosCopy.ReadOnlySpinNOCopies = false;
			}
		}

		/// <summary>
		/// Validates and sends the print request. Output indexes 0 and 1 need a usable file name
		/// and use the copies spinner. Index 2 goes to the report-data service for a report, and
		/// every other index goes to the main report service. Both paths close the dialog after
		/// sending.
		/// </summary>
		private void BasicButtons_OkClick()
		{
			// A blank name is rejected first; a name of just "." gets its own message.
			if ((cboSlctOtput.ComboSelectedIndex == 0 || cboSlctOtput.ComboSelectedIndex == 1) && string.IsNullOrWhiteSpace(cboSlctOtput.TextFileName))
			{
				AppControls.MessageHelper.Show("File Name cannot be left empty", "Empty File Name", cboSlctOtput.TextFileName);
				return;
			}
			else if ((cboSlctOtput.ComboSelectedIndex == 0 || cboSlctOtput.ComboSelectedIndex == 1) && cboSlctOtput.TextFileName == ".")
			{
				AppControls.MessageHelper.Show(". and extension should not be given", "File Name Problem", cboSlctOtput.TextFileName);
				return;
			}

			// Same date rules as the refresh; the messages here return focus to the output combo.
			if (dtxtEnd.DateTime < dtxtStart.DateTime)
			{
				AppControls.MessageHelper.Show("End Date cannot be Less than Start Date", "End Date Problem", cboSlctOtput);
				return;
			}

			if (dtxtStart.DateTime > dtxtEnd.DateTime || dtxtStart.DateTime < this.ldStartsysdate || string.IsNullOrEmpty(dtxtStart.Text) || string.IsNullOrEmpty(dtxtEnd.Text))
			{
				AppControls.MessageHelper.Show("Start date does not fall within the dates specified in Setup Parameters", "Transaction Problem", cboSlctOtput);
				return;
			}
			if (dtxtEnd.DateTime > this.ldEndsysdate)
			{
				AppControls.MessageHelper.Show("End date does not fall within the dates specified in Setup Parameters", "Transaction Problem", cboSlctOtput);
				return;
			}
			// Any index other than 0 and 1 always sends one copy.
			Int32 copies = ((cboSlctOtput.ComboSelectedIndex == 0 || cboSlctOtput.ComboSelectedIndex == 1)) ? Convert.ToInt32(spnNosCopy.SelectedValue) : 1;
			string poName = ccboCbcode.Text;
			PreFinancialYear = cboFinyear.Text;
			int prTo = cboSlctOtput.ComboSelectedIndex;
			// A single space is passed as the choice argument on both paths.
			string prChoice = " ";
			
			if (cboSlctOtput.ComboSelectedIndex != 2)
			{
				mClient = ServiceFactory.CreateMainReportsClient();
				mClient.getDosCBankStatementCompleted += new EventHandler<FenraTo.MainReportProxy.getDosCBankStatementCompletedEventArgs>(mDos_getDosCBankStatementCompleted);
				// Same code text, dates, margin and mode rule as the refresh, plus output index,
				// copies, company phone value, file name and year.
				mClient.getDosCBankStatementAsync(poName, Convert.ToDateTime(dtxtStart.DisplayText), Convert.ToDateTime(dtxtEnd.DisplayText), Convert.ToDouble(ntxtDebitMargin.EditValue), prChoice, chkIsCMS.IsChecked == false && chkIsCMS.IsChecked.HasValue ? "Bank" : "CMS", prTo, copies, CurrentCompany.Telnofen, cboSlctOtput.TextFileName,PreFinancialYear);
				IsLoading = true;
				dxBillPrint.Close();
			}
			else
			{
				_ReportDataProxy = ServiceFactory.CreateMyReportsClient();
				_ReportDataProxy.getDosCBankStatementCompleted += new EventHandler<ReportDataProxy.getDosCBankStatementCompletedEventArgs>(mWindow_getDosCBankStatementCompleted);
				_ReportDataProxy.getDosCBankStatementAsync(poName, Convert.ToDateTime(dtxtStart.DisplayText), Convert.ToDateTime(dtxtEnd.DisplayText), Convert.ToDouble(ntxtDebitMargin.EditValue), prChoice, chkIsCMS.IsChecked == false && chkIsCMS.IsChecked.HasValue ? "Bank" : "CMS", prTo, copies, CurrentCompany.Telnofen, cboSlctOtput.TextFileName, PreFinancialYear);
				IsLoading = true;
				dxBillPrint.Close();
			}
		}

		/// <summary>
		/// Builds the report from the returned archive. If an error is still present after
		/// ErrorHandle, it is shown as "No Data Exist". Otherwise the archive is unzipped as XML
		/// and the report's parameters are filled and hidden. Exceptions are logged.
		/// </summary>
		void mWindow_getDosCBankStatementCompleted(object sender, ReportDataProxy.getDosCBankStatementCompletedEventArgs e)
		{
			{
				try
				{
					IsLoading = false;
					_ReportDataProxy.getDosCBankStatementCompleted -= new EventHandler<ReportDataProxy.getDosCBankStatementCompletedEventArgs>(mWindow_getDosCBankStatementCompleted);
					if (DeCompressor.ErrorHandle(e.Error))
					{
						if (e.Error != null)
						{
							AppControls.MessageHelper.Show("No Data Exist", "No Data", dtxtStart);
							return;
						}
						// Unzips the result with the ".xml" extension before the report reads it
						// through the FileBankStat parameter.
						DeCompressor.UnZipFile(e.Result, ".xml", false);

						CBankStatementReport cbReport = new CBankStatementReport();

						cbReport.Parameters["FileBankStat"].Visible = false;
						cbReport.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
						cbReport.Parameters["pcTelnoFen"].Visible = false;
						// Uses the year captured at OK time, not the combo's current text.
						cbReport.Parameters["lcFinancialYear"].Value = PreFinancialYear;
						cbReport.Parameters["lcFinancialYear"].Visible = false;
						cbReport.Parameters["pcAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
						cbReport.Parameters["pcAddress"].Visible = false;
						cbReport.Parameters["lcClientCode"].Value = ccboCbcode.Text;
						cbReport.Parameters["lcClientCode"].Visible = false;
						// The client name parameter is always a single space.
						cbReport.Parameters["lcClientName"].Value = " ";
						cbReport.Parameters["lcClientName"].Visible = false;
						cbReport.Parameters["Date"].Value = dtxtStart.DateTime.ToString("dd/MM/yyyy") + " To " + dtxtEnd.DateTime.ToString("dd/MM/yyyy");
						cbReport.Parameters["Date"].Visible = false;
						// Points the report at the unzipped data by archive name. For example,
						// "stmt.zip" becomes "stmt".
						cbReport.Parameters["FileBankStat"].Value = e.Result.ZipName.Replace(".zip", "");

						// Constructing ReportModel with the report and this control is the only
						// step after the parameters are set.
						new ReportModel(cbReport, this);
					}
				}
				catch (Exception ex)
				{
					IsLoading = false;
					LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
				}
			}
		}

		/// <summary>
		/// Passes the returned archive to PrintFactory with a mode chosen by the output index: 0
		/// gives 1, 1 gives 2, and 3 gives 4. Any other index prints nothing, and a null result
		/// shows "No Data Exist". The index is read when the reply arrives, not when the request
		/// was sent.
		/// </summary>
		void mDos_getDosCBankStatementCompleted(object sender, FenraTo.MainReportProxy.getDosCBankStatementCompletedEventArgs e)
		{
			try
			{
				IsLoading = false;
				mClient.getDosCBankStatementCompleted -= new EventHandler<FenraTo.MainReportProxy.getDosCBankStatementCompletedEventArgs>(mDos_getDosCBankStatementCompleted);
				if (DeCompressor.ErrorHandle(e.Error))
				{
						if (e.Result != null)
						{
							if (cboSlctOtput.ComboSelectedIndex == 0)
							{
								PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1, dtxtStart, true);
							}
							if (cboSlctOtput.ComboSelectedIndex == 1)
							{
								PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 2, dtxtStart, true);
							}
							
							if (cboSlctOtput.ComboSelectedIndex == 3)
							{
								PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4, dtxtStart, true);
							}

						}
						else
						{
							AppControls.MessageHelper.Show("No Data Exist", "No Data", dtxtStart);
							return;
						}
				}
			}
			catch (Exception ex)
			{
				IsLoading = false;
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
			}
		}
		#endregion

		#region IBaseControl
		/// <summary>
		/// The title shows the company's current year, not the year chosen in the combo.
		/// </summary>
		public string GetTitle()
		{
			return "Bank Statement For F.Y. " + CurrentCompany.FinancialYear;
		}

		/// <summary>
		/// Focus goes to the bank code combo when the control is shown.
		/// </summary>
		public Control DefaultFocusableControl
		{
			get
			{
				return this.ccboCbcode;
			}
		}
		#endregion

		#region Dispose

		/// <summary>
		/// Detaches every completion handler before aborting each client, so no reply arrives into
		/// a disposed control. After that it nulls the controls and lists, so the control cannot be
		/// used again.
		/// </summary>
		public void Dispose()
		{
			if (mClient != null)
			{
				mClient.getCashBankStatDetailCompleted -= new EventHandler<getCashBankStatDetailCompletedEventArgs>(mClient_getCashBankStatDetailCompleted);
				mClient.getCashBankStatRefreshCompleted -= new EventHandler<getCashBankStatRefreshCompletedEventArgs>(mClient_getCashBankStatRefreshCompleted);
				mClient.getDosCBankStatementCompleted -= new EventHandler<FenraTo.MainReportProxy.getDosCBankStatementCompletedEventArgs>(mDos_getDosCBankStatementCompleted);
				mClient.Abort();
				mClient = null;
			}
			if (_ReportDataProxy != null)
			{
				_ReportDataProxy.getDosCBankStatementCompleted -= new EventHandler<ReportDataProxy.getDosCBankStatementCompletedEventArgs>(mWindow_getDosCBankStatementCompleted);
				_ReportDataProxy.Abort();
				_ReportDataProxy = null;
			}
			if (mOptionHistory != null)
			{
				mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
				mOptionHistory.Abort();
				mOptionHistory = null;
			}
			ntxtDebitMargin = null;
			// The combo handler is detached before the field is nulled, because nulling the field
			// leaves the subscription in place.
			cboSlctOtput.SelectedIndexChangedHandler -= new ComboSelectOutput.SlctOutputComboSelected(cboSlctOtput_SelectedIndexChangedHandler);
			cboSlctOtput = null;
			ccboCbcode.ItemsSource = null;
			ccboCbcode.EditValueChanged -= new EditValueChangedEventHandler(ccboCbcode_EditValueChanged);
			ccboCbcode = null;
			chkIsCMS = null;

			dtxtEnd = dtxtStart = null;

			grdCBankStatement.Columns.Clear();
			grdCBankStatement.ItemsSource = null;
			grdCBankStatement = null;
			tblCBankStatement.RowDoubleClick -= new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(tblCBankStatement_RowDoubleClick);
			tblCBankStatement.DataContext = null;
			tblCBankStatement = null;

			_BankStatm = null;
			_CBCode = null;

			BtnBasic = BtnBasicok = null;
			wndPrintCBankSt = null;
			dxBillPrint = null;

			gridUTr2 = null;
			grdClientName = null;
			grdBankName1 = null;
			gcUtrNumber = null; gridColumn9 = gridColumn8 = gridColumn7 = gridColumn6 = gridColumn5 = gridColumn4 = gridColumn3 = gridColumn2 = gridColumn1 = grdVovDt = grdVovAmt = grdRemark1 = grdRemark = grdRecoDt = grdLocation = grdLastMod = grdEntryNo = grdCPIFNO = grdClientCode = grdChq = grdBrnchCod = grdBANKRECO = grdBankName = grdBankCode = null;

			layoutItem4 = layoutItem3 = layoutItem6 = layoutItem5 = layoutItem1 = null;
			lytRepSlctn = lytNosCopy = null;
			spnNosCopy = null;

			SelectCriteriaTop = null;
			lytPrint = null;
			LayoutRoot.DataContext = null;
			LayoutRoot = null;
			this.DataContext = null;
			this.Content = null;

			// The year combo is the only control here checked for null before its handler is
			// removed.
			if (cboFinyear != null)
			{
				cboFinyear.SelectedIndexChanged -= new RoutedEventHandler(cboFinyear_SelectedIndexChanged);
				cboFinyear.DataContext = null;
				cboFinyear.ItemsSource = null;
				cboFinyear.DisplayMember = null; cboFinyear.ValueMember = null;
			}

			layoutItemfinyear.Label = null;
			layoutItemfinyear.Content = null;
			layoutItemfinyear = null;

			// The list is emptied and then released, along with the captured year text.
			if (listFinyear != null) listFinyear.Clear();
			listFinyear = null;
			PreFinancialYear = null;
		}
		#endregion
	}
}
