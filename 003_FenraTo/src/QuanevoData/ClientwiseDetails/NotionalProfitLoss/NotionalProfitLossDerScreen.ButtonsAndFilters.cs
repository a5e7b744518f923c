/*
 * Sets up a notional profit/loss or demat share I/O filter screen and drives its toolbar actions.
 * AddDefaultValues fills the combos, adapts labels and lookups to FormType, and creates
 * objNotPrfLossFilterCriteria as the layout's DataContext; later methods read and write that
 * shared object. OK leads to getClientList, which either requests a demat client list or validates
 * the exchange-booktype text, turns it into cash and F&O SQL clauses through
 * PrepareExchangeOption, and asks the service for the client list asynchronously. Refresh, record
 * navigation, Excel and SMS then work on the selected code and the rows loaded into the grid.
 */
#region Using Directives

using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

using AppControls;
using DevExpress.Data;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using TalteTra;
using FenraTo.LDErrorWriter;
using FenraTo.QueryDataProxy;
using Microsoft.Win32;
using Model;

#endregion

namespace FenraTo.QuanevoData.ClientwiseDetails.NotionalProfitLoss
{
	public partial class NotionalProfitLossDerScreen : BaseControl, IBaseControl
	{
		#region Constructor

		#endregion

		#region Add Default Values
		/// <summary>
		/// Order matters here: the combos are filled first, then the criteria object is built, and
		/// it is set as DataContext last so bindings pick up the finished defaults.
		/// </summary>
		private void AddDefaultValues()
		{
			_listFinancialSorting = new List<FinancialSorting>();
			_listFinancialSorting.Add(new FinancialSorting { SortingBy = "Alphabetical", SortingField = "FIBSACCT" });
			_listFinancialSorting.Add(new FinancialSorting { SortingBy = "Codewise", SortingField = "OOWNCODE" });
            // The Branchwise sort is offered only on Client and StockExchange forms; the Scrip
            // form hides the sorting control below anyway.
            if (FormType == FormTypeName.Client || FormType==FormTypeName.StockExchange) _listFinancialSorting.Add(new FinancialSorting { SortingBy = "Branchwise", SortingField = "BRCODE" });
			cboSorting.ItemsSource = _listFinancialSorting;
			cboOutputCriteria.ItemsSource = new OutputCriteriaList();
			// A new list is created rather than cleared, because cboSorting still holds the
			// previous instance as its ItemsSource and would lose its items.
			_listFinancialSorting = new List<FinancialSorting>();
			_listFinancialSorting.Add(new FinancialSorting { SortingBy = "Both", SortingField = "Both" });
			_listFinancialSorting.Add(new FinancialSorting { SortingBy = "Buy", SortingField = "Buy" });
			_listFinancialSorting.Add(new FinancialSorting { SortingBy = "Sell", SortingField = "Sell" });
			cboBS.ItemsSource = _listFinancialSorting;
			

			// Per form type, the code label, name placeholder, lookup template and popup width are
			// adjusted; Client keeps the default label and template and only widens the popup.
			if (FormType == FormTypeName.StockExchange)
			{
                lcOperatorCriteria.Visibility = Visibility.Collapsed;
				lcAcccode.Label = "Stock Exchange Code";
				txtAccName.NullText = "Stock Exchange Name";
				txtAccCode.ShowTemplate = MyLookUp.TemplateList.SE_getClientlist;
				txtAccCode.PopupMaxWidth = 450;
			}
			else if (FormType == FormTypeName.Scrip)
			{
				lcSortingBy.Visibility = Visibility.Collapsed;
				lcAcccode.Label = "Scrip Code";
				txtAccName.NullText = "Scrip Name";
				txtAccCode.ShowTemplate = MyLookUp.TemplateList.getScriplisttable;

				txtAccCode.PopupMaxWidth = 300;
			}
			else if(FormType==FormTypeName.Client)
			{
				txtAccCode.PopupMaxWidth = 750;
			}

			objNotPrfLossFilterCriteria = new NotionalPrfLossFilterCriteria();
			objNotPrfLossFilterCriteria.BuySell = "Both";
			// Options 218 and 273 are the demat share I/O variants (see the report header text);
			// they show the demat panel and need a start-to-end date range, while the other
			// options use a single transaction date.
			if (tcOptionType == TraceControl.brClientWise218 || tcOptionType == TraceControl.brScripWiseD273)
			{
				lytExchangeDtls.Visibility = Visibility.Collapsed;  
				lytDematDtls.Visibility = Visibility.Visible;
				// ParseExact requires the company start date as day/month/four-digit year and
				// throws a FormatException otherwise, which would abort the rest of the setup.
				objNotPrfLossFilterCriteria.StartDate = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
				objNotPrfLossFilterCriteria.EndDate = DateTime.Now;
				objNotPrfLossFilterCriteria.TransactionDate = DateTime.Now; 
			}
			else
			{
				objNotPrfLossFilterCriteria.TransactionDate = DateTime.Now;
				// FIBSACCT is the field behind the Alphabetical sort entry, so the non-demat
				// default matches the first sorting option.
				objNotPrfLossFilterCriteria.SortingBy = "FIBSACCT";
				objNotPrfLossFilterCriteria.OperatorCriteria = "Product Level";
			}

			objNotPrfLossFilterCriteria.FormType = FormType;
			objNotPrfLossFilterCriteria.FileName = "CLDNOPLL";
			objNotPrfLossFilterCriteria.ReportType = "File";
			objNotPrfLossFilterCriteria.PageSkipPerClient = 0;


			LayoutRoot.DataContext = objNotPrfLossFilterCriteria;
		}
		#endregion

		#region Create And Call Service

		#endregion

		#region Shortcut Key Link
		/// <summary>
		/// Each toolbar slot gets a lambda that runs the void handler and always returns true, so
		/// the toolbar never receives a failure result from these actions.
		/// </summary>
		private void ButtonFuncCall()
		{
			navCrud.BrowseFunc = new Func<bool>(() => { BrowseClick(); return true; });
			navCrud.RefreshFunc = new Func<bool>(() => { RefreshClick(); return true; });
			navCrud.PrintFunc = new Func<bool>(() => { PrintClick(); return true; });
			navCrud.ExportToExcelFunc = new Func<bool>(() => { ExcelClick(); return true; });
			navCrud.SendMailFunc = new Func<bool>(() => { EmailClick(); return true; });
			navCrud.InfoFunc = new Func<bool>(() => { InfoClick(); return true; });
			navCrudOK.OkFunc = new Func<bool>(() => { OkClick(); return true; });
            navCrud.SMSFunc = new Func<bool>(() => { fnSmsClick(); return true; });
		}

        /// <summary>
        /// Requires the grid to have been loaded by Refresh. An option-history entry is logged only
        /// for option 211; then more than one distinct client opens the bulk SMS dialog, while a
        /// single client goes back through the notional details call in SMS mode.
        /// </summary>
        private void fnSmsClick()
        {
            if (gridNationalProfitLossDer.ItemsSource != null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                switch (tcOptionType)
                {
                    case TraceControl.brClientWise211:
                        mOptionHistory.OptionHistoryAsync("QuanevoData", "Client Wise Details - Notional Profit / Loss - SMS Click, Client Code: " + Convert.ToString(objNotPrfLossFilterCriteria.OOWNCODE), 211, null);
                        break;
                }
                // Counts distinct client codes in the loaded rows; for example rows for codes A, A
                // and B give 2, which selects the bulk dialog.
                if ((from x in _listNotionalProfitLossDerEntity select x.ClientCode).Distinct().Count() > 1)
                {
                    CallSMS = false;
                    gcSMS = new LDSendSMS();
                    gcSMS.Width = 1060;
                    gcSMS.Height = 600;
                    gcSMS.nReportCode = 1;
                    gcSMS.IsSizable = true;
                    gcSMS.btnSrchCnfm.IsEnabled = true;
                    gcSMS.btnSrchCncl.IsEnabled = true;
                    gcSMS.btnSrchCnfm.IsChecked = false;
                    gcSMS.GridControl.ShowLoadingPanel = true;
                    var datasend = new List<SMSSEND>();
                    // Only rows with a mobile number, SendSMS equal to "Y" and a message are
                    // offered. The message is split into two 65000-character columns: padding to
                    // 65000 and 130000 keeps both Substring calls in range, so a 100-character
                    // text gives the text plus spaces in CMESSAGE and 65000 spaces in CMESSAGE1,
                    // and anything past 130000 characters is dropped.
                    datasend = (from a in _listNotionalProfitLossDerEntity
                                where (a.Mobile != "" && a.SendSMS == "Y" && a.SMSMessage!="")
                                select new SMSSEND()
                                {
                                    CCLIENTCODE = a.ClientCode,
                                    CCLIENTNAME = a.ClientName,
                                    CMOBILE = a.Mobile,
                                    CMESSAGE = a.SMSMessage.PadRight(65000).Substring(0, 65000),
                                    CMESSAGE1 = a.SMSMessage.PadRight(130000).Substring(65000, 65000),
                                    CSTATUS = "",
                                    NSelect = true
                                }).ToList();
                    gcSMS.GridControl.ItemsSource = datasend;
                    gcSMS.GridControl.ShowLoadingPanel = false;
                    // ShowDialog blocks until the dialog closes, after which the local row list is
                    // released.
                    gcSMS.ShowDialog();
                    datasend = null;
                }
                else
                {
                    // CallSMS tells the details call that its result is meant for sending SMS
                    // rather than just display.
                    CallSMS = true;
                    CallNotaionalDetailsForClient(true);
                }
            }
            else
            {
                AppControls.MessageHelper.Show("Data has not been Downloaded.Please Click Refresh Button to Download the Data");
            }
        }
		#endregion

		#region Info
		/// <summary>
		/// Used to shortcut info when info button is clicked
		/// </summary>
		private void InfoClick()
		{
			ShowShortcutKeyInfo = true;
		}
		/// <summary>
		/// Used To Create Shortcut Colll ection 
		/// </summary>
		private void ShortCutBind()
		{
			// In zoom mode only Excel, Print and zoom are listed; otherwise the full toolbar set
			// is listed, with zoom left out for the demat variants and SMS added only for option
			// 211, tagged SENDSMS in STr4.
			lstShortcutInfo = new List<tbllds>();
			if (lZoomOp || lZoomClick)
			{
				lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
				lstShortcutInfo.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Option" });
				lstShortcutInfo.Add(new tbllds() { STr1 = "Client Wise Zoom", STr2 = "F9", STr3 = "Grid Dbl click + Zooming Opt" });
			}
			else
			{
				lstShortcutInfo.Add(new tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
				lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
				lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
				lstShortcutInfo.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Option" });
				lstShortcutInfo.Add(new tbllds() { STr1 = "Send Email", STr2 = "Alt + A", STr3 = "Send Email" });

                if (tcOptionType == TraceControl.brScripWiseD264)
					lstShortcutInfo.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok" });
				else
					lstShortcutInfo.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok" });

				lstShortcutInfo.Add(new tbllds() { STr1 = "First Record", STr2 = "Alt + F", STr3 = "View First Record" });
				lstShortcutInfo.Add(new tbllds() { STr1 = "Previous Record", STr2 = "Alt + U", STr3 = "View Previous Record" });
				lstShortcutInfo.Add(new tbllds() { STr1 = "Next Record", STr2 = "Alt + N", STr3 = "View Next Record" });
				lstShortcutInfo.Add(new tbllds() { STr1 = "Last Record", STr2 = "Alt + L", STr3 = "View Last Record" });
				if (tcOptionType != TraceControl.brClientWise218 && tcOptionType != TraceControl.brScripWiseD273)
				{
					lstShortcutInfo.Add(new tbllds() { STr1 = "Client Wise Zoom", STr2 = "F9", STr3 = "Grid Dbl click + Zooming Opt" });
				}
                if(tcOptionType == TraceControl.brClientWise211) 
                {
                    lstShortcutInfo.Add(new tbllds() { STr1 = "SMS", STr2 = "Alt + M", STr3 = "Send SMS",STr4="SENDSMS" });
                }
			}

			// The collected shortcuts replace the info grid's contents each time this runs.
			ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
		}
		#endregion

		#region Shortcut Button Function
		/// <summary>
		/// Used To Check Validation And Call Data To Service
		/// </summary>
		public void RefreshClick()
		{
			// Demat variants clear the grid and notify the dashboard tab only when a listener is
			// attached, but still reload through CallShareIODemat; other options reload notional
			// details with the SMS flag off.
			if (tcOptionType == TraceControl.brClientWise218 || tcOptionType == TraceControl.brScripWiseD273)
			{
				if (UpdateTabIndicator != null)
				{
					gridNationalProfitLossDer.ItemsSource = null;
					UpdateTabIndicator(DashBoardForms.DematIO, PageStatus.Refresh);
				}
				CallShareIODemat(false);
			}
			else
			{
				CallNotaionalDetailsForClient(false);
			}
		}
		/// <summary>
		/// This function is used to set export report header
		/// </summary>
		private void SetReportHeader()
		{
			// Any other FormType leaves strReoprtHeader unchanged before the exchange text is
			// appended.
			if (FormType == FormTypeName.Client)
				strReoprtHeader = GetReportHeader("Client");
			else if (FormType == FormTypeName.StockExchange)
				strReoprtHeader = GetReportHeader("Stock Exchange");
			else if (FormType == FormTypeName.Scrip)
				strReoprtHeader = GetReportHeader("Scrip");

            // The exchange-booktype selection is part of the header only for the notional
            // variants, since the demat variants hide the exchange panel.
            if (tcOptionType != TraceControl.brClientWise218 && tcOptionType != TraceControl.brScripWiseD273)
			{
				strReoprtHeader += "Exchange-BookType-Settlement : " + cboExchangeBooktype.Text;
			}
            dgvNationalProfitLossDer.CustomReportHeader = strReoprtHeader;
		}
		/// <summary>
		///  This function is used to get report header
		/// </summary>
		/// <param name="_TypeName">passes headers</param>
		/// <returns>return headers</returns>
		private string GetReportHeader(string _TypeName)
		{
			// Builds '|'-separated header segments into the shared strReoprtHeader field and
			// returns it, so callers that assign the result back to the field overwrite it rather
			// than appending. For a Client notional report the result reads "Client Wise Notional
			// Profit Loss for the Financial Year : FY |Client Name : N |Client Code : C |Date :
			// dd/MM/yyyy|".
			strReoprtHeader = string.Empty;
			if (tcOptionType == TraceControl.brClientWise218 || tcOptionType == TraceControl.brScripWiseD273)
			{
				strReoprtHeader = string.Format("{0} Wise Shares IO (Demat) for the Financial Year : {1} |", _TypeName, CurrentCompany.FinancialYear);
			}
			else
			{
				strReoprtHeader = string.Format("{0} Wise Notional Profit Loss for the Financial Year : {1} |", _TypeName, CurrentCompany.FinancialYear);
			}
			strReoprtHeader += string.Format("{0} Name : {1} |", _TypeName, objNotPrfLossFilterCriteria.FIBSACCT);
			strReoprtHeader += string.Format("{0} Code : {1} |", _TypeName, objNotPrfLossFilterCriteria.OOWNCODE);
			if (tcOptionType == TraceControl.brClientWise218 || tcOptionType == TraceControl.brScripWiseD273)
			{
				// Pickup Ltp reads "Yes" only when the checkbox is checked; an unchecked or null
				// state gives "No".
				strReoprtHeader += string.Format("Start Date : {0}   End Date : {1}   Market Date : {2}  Pickup Ltp : {3}|", objNotPrfLossFilterCriteria.StartDate.ToString("dd/MM/yyyy"), objNotPrfLossFilterCriteria.EndDate.ToString("dd/MM/yyyy"), objNotPrfLossFilterCriteria.TransactionDate.ToString("dd/MM/yyyy"), chkpickup.IsChecked.GetValueOrDefault() && chkpickup.IsChecked.HasValue ? "Yes" : "No");
			}
			else
			{
                strReoprtHeader += string.Format("Date : {0}|", objNotPrfLossFilterCriteria.TransactionDate.ToString("dd/MM/yyyy"));
			}
			return strReoprtHeader;
		}
		/// <summary>
		/// Used To Export To XL
		/// </summary>
		private void ExcelClick()
		{
			// Logs an option-history entry for the five known option codes (others log nothing),
			// rebuilds the header the same way SetReportHeader does, picks the sheet name by
			// variant and exports the grid; any exception is shown to the user instead of being
			// rethrown.
			try
			{
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                switch (tcOptionType)
                {
                    case TraceControl.brClientWise211:
                        mOptionHistory.OptionHistoryAsync("QuanevoData", "Client Wise Details - Notional Profit / Loss - Excel Click, Client Code: " + Convert.ToString(objNotPrfLossFilterCriteria.OOWNCODE), 211, null);
                        break;
                    case TraceControl.brStockExcha165:
                        mOptionHistory.OptionHistoryAsync("QuanevoData", "Exchange Wise Details - Notional Profit / Loss - Excel Click, Client Code: " + Convert.ToString(objNotPrfLossFilterCriteria.OOWNCODE), 165, null);
                        break;
                    case TraceControl.brScripWiseD264:
                        mOptionHistory.OptionHistoryAsync("QuanevoData", "Scrip Wise Details - Notional Profit / Loss - Excel Click, Scrip Code: " + Convert.ToString(objNotPrfLossFilterCriteria.OOWNCODE), 264, null);
                        break;
                    case TraceControl.brClientWise218:
                        mOptionHistory.OptionHistoryAsync("QuanevoData", "Client Wise Details - Share I/O (Demat) - Excel Click, Client Code: " + Convert.ToString(objNotPrfLossFilterCriteria.OOWNCODE), 218, null);
                        break;
                    case TraceControl.brScripWiseD273:
                        mOptionHistory.OptionHistoryAsync("QuanevoData", "Scrip Wise Details - Share I/O (Demat) - Excel Click, Scrip Code: " + Convert.ToString(objNotPrfLossFilterCriteria.OOWNCODE), 273, null);
                        break;
                }
                strReoprtHeader = string.Empty;
				string strSheet = string.Empty;

				if (FormType == FormTypeName.Client)
					strReoprtHeader = GetReportHeader("Client");
				else if (FormType == FormTypeName.StockExchange)
					strReoprtHeader = GetReportHeader("Stock Exchange");
				else if (FormType == FormTypeName.Scrip)
					strReoprtHeader = GetReportHeader("Scrip");
				// The sheet name follows the variant, and only the notional sheet carries the
				// exchange-booktype text in its header.
				if (tcOptionType == TraceControl.brClientWise218 || tcOptionType == TraceControl.brScripWiseD273)
				{
					strSheet = "DematStockIO";
				}
				else
				{
					strSheet = "NotionalProfitLoss";
					strReoprtHeader += "Exchange-BookType-Settlement : " + cboExchangeBooktype.Text;
				}
				// Three specific firm numbers get a fixed disclaimer footer on the grid view
				// before export; other firms export with whatever footer the view already has.
				if (CurrentCompany.Firmnumber == "MCS-000001" || CurrentCompany.Firmnumber == "MCL-000001" || CurrentCompany.Firmnumber == "MAG-000001")
					(gridNationalProfitLossDer.View as EvraNex).CustomReportFooter=    "Disclaimer :- This report has been prepared based only on the transactions (both buy and sell legs) done by you through " +
																						" us as your broker for the relevant report period. |This Report does not contain the transactions undertaken with any other broker(s), stocks\u00A0" +
																						"not purchased through us/allotted under IPO, corporate actions, if any, \u00A0in your |account. The report may show negative quantities which could be due to only sale transaction with us or due to the sale for which purchase transactions executed, |if any, with us ,is in the period before the report date. Due to all of this and other scenarios, the P&L  column cannot be relied upon. You should consult your own |qualified accountant to compute and audit your P&L for\u00A0any purpose considering contract notes/bills, other documents supplied to you from to time as per the rules and |regulations of exchange(s). SAMPLE SECURITIES CO. \u00A0or its employees/directors/authorized persons shall not be held accountable for any inaccuracy of this report.";
				// The export result is kept in lcString; the grid passed here is the one on
				// screen, so current column layout and filtering apply.
				lcString = TalteTra.ExportToExcel.ExportDataGrid(gridNationalProfitLossDer, strSheet, strSheet, strReoprtHeader, CurrentCompany.Telnofen, "ScripName|StrikePrice", "Cyan|Yellow", AppResources.XLVersion);
			}
			catch (Exception Ex)
			{
				AppControls.MessageHelper.Show(Ex.Message);
			}
		}
		/// <summary>
		/// This function is used to validate controls
		/// </summary>
		/// <returns></returns>
		private string ValidateControls()
		{
			// An empty return means valid; the only rule checked is that an exchange-booktype
			// selection exists.
			strError = string.Empty;
			if (cboExchangeBooktype.Text == string.Empty)
				strError = "Exchange BookType cannot be blank.";
			return strError;
		}
		/// <summary>
		/// Function to ok click
		/// </summary>
		private void OkClick()
		{
			try
			{

				// Marks the run as an OK (not print) request, swaps the plain code lookup back
				// into view and locks the filter controls before the client list is requested; a
				// failure clears the loading state and is logged rather than shown.
				ISOkClick = true;
				IsPrintClick = false;
				txtAccCode.Visibility = Visibility.Visible;
				ctxtAccCode.Visibility = Visibility.Collapsed;
				EnableControls(false);
				getClientList();
			}
			catch (Exception ex)
			{
				this.IsLoading = false;
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
			}
		}

		/// <summary>
		/// Each path creates a fresh service client and subscribes its completion handler before
		/// the async call, so exactly one handler is attached per client instance.
		/// </summary>
		private void getClientList()
		{
			if (tcOptionType == TraceControl.brClientWise218 || tcOptionType == TraceControl.brScripWiseD273)
			{
				// Demat client lists take 1 for the Client form and 2 for every other form type.
				int _Client = 0;
				if (FormType == FormTypeName.Client)
				{
					_Client = 1;
				}
				else
				{
					_Client = 2;
				}
				this.IsLoading = true;
				objQuanevo = ServiceFactory.CreateQuanevoDataClient();
				objQuanevo.getDematClientLstCompleted += new EventHandler<getDematClientLstCompletedEventArgs>(objQuanevo_getDematClientLstCompleted);
				objQuanevo.getDematClientLstAsync(_Client, string.Empty, string.Empty, string.Empty, null);
			}
			else
			{
				// Settlement details are split out of the combo only when at least one settlement
				// row is ticked.
				_listselected = _listSettlementEntity.Where((p) => p.NSelect.Equals(true)).ToList();
				if (_listselected.Count > 0)
				{
					exch = string.Empty;
					_settlement = 0;
					Helper.ExchBookSettle(cboExchangeBooktype, out exch, out exch, out _settlement);
				}
				// On a validation failure the controls and the OK button are re-enabled, since
				// OkClick disabled them before calling here.
				strError = ValidateControls();
				if (strError == string.Empty)
				{
					this.IsLoading = true;
					navCrudOK.EnableButton(ButtonType.DetailClick, false);
					objQuanevo = ServiceFactory.CreateQuanevoDataClient();
					if (FormType == FormTypeName.Client)
					{
						// Client and Scrip forms filter on the Sauda/Fosauda aliases,
						// StockExchange on exSauda/Foexsauda; ClientListAngleSelection (1, 2 or 3)
						// tells the service which list to build.
						objNotPrfLossFilterCriteria.CashString = PrepareExchangeOption("Sauda");
						objNotPrfLossFilterCriteria.FoString = PrepareExchangeOption("Fosauda");
						objNotPrfLossFilterCriteria.ClientListAngleSelection = 1;
					}
					else if (FormType == FormTypeName.StockExchange)
					{
						objNotPrfLossFilterCriteria.CashString = PrepareExchangeOption("exSauda");
						objNotPrfLossFilterCriteria.FoString = PrepareExchangeOption("Foexsauda");
						objNotPrfLossFilterCriteria.ClientListAngleSelection = 2;
					}
					else if (FormType == FormTypeName.Scrip)
					{
						objNotPrfLossFilterCriteria.CashString = PrepareExchangeOption("Sauda");
						objNotPrfLossFilterCriteria.FoString = PrepareExchangeOption("Fosauda");
						objNotPrfLossFilterCriteria.ClientListAngleSelection = 3;
					}

					objQuanevo.getClientListCompleted += new EventHandler<getClientListCompletedEventArgs>(objQuanevo_getClientListCompleted);
					// The range and filter fields come straight from the bound criteria object;
					// the trailing zero, default date and null user state are passed unchanged.
					objQuanevo.getClientListAsync(objNotPrfLossFilterCriteria.ClientListAngleSelection, objNotPrfLossFilterCriteria.SortingBy, objNotPrfLossFilterCriteria.CashString, objNotPrfLossFilterCriteria.FoString,
													objNotPrfLossFilterCriteria.tcStartclientcode,
													objNotPrfLossFilterCriteria.tcEndclientcode,
													objNotPrfLossFilterCriteria.tcStartclientname,
													objNotPrfLossFilterCriteria.tcEndclientname,
													objNotPrfLossFilterCriteria.tcClientfilter,
													objNotPrfLossFilterCriteria.tnPrintbouncedContract,
													objNotPrfLossFilterCriteria.tnOnlyFailure,
													0, default(DateTime), null);
				}
				else
				{
					// The same message helper is given dtTransaction, which it receives as a third
					// argument alongside the text and title.
					EnableControls(true);
					navCrudOK.EnableButton(ButtonType.DetailClick, true);
					AppControls.MessageHelper.Show(strError, "Invalid Data", dtTransaction);
				}
			}
		}

		#endregion


		#region Get Filter

		#endregion

		#region Methods

		/// <summary>
		/// This Function is used to clear Earlier Client List
		/// </summary>
		private void ClearClient()
		{
			// Resets the lookup, the navigation list, the selected code and name, and binds the
			// grid and _listNotionalProfitLossDerEntity to the same new empty list so both stay in
			// step.
			txtAccCode.IsEnabled = false;
			txtAccCode.ItemsSource = listClients = new List<getClientlisttable>();
			objNotPrfLossFilterCriteria.OOWNCODE = objNotPrfLossFilterCriteria.FIBSACCT = string.Empty;
			gridNationalProfitLossDer.ItemsSource = _listNotionalProfitLossDerEntity = new List<NotionalProfitLossDerEntity>();
		}
		/// <summary>
		/// This function is used to set ClientListcounter
		/// </summary>
		/// <param name="_currRecord">passes integer value for navigation</param>
		private void SetControlAccCounter(int _currRecord)
		{
			// Looks up the client whose SRNO equals the requested record number, for example 3
			// picks the row with SRNO 3, then selects it and reloads; a null or empty list or no
			// match does nothing, and exceptions are only logged.
			try
			{
				if (listClients != null)
					if (listClients.Count > 0)
					{
						listPerCounter = listClients.Where(per => per.SRNO == _currRecord).ToList();
						if (listPerCounter.Count > 0)
						{
							SetClientcode(listPerCounter[0]);
							RefreshClick();
						}

					}
			}
			catch (Exception Ex)
			{
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
			}
		}
		/// <summary>
		/// This function is used to set client code 
		/// </summary>
		/// <param name="PerClientCode">object of clientlist table</param>
		private void SetClientcode(getClientlisttable PerClientCode)
		{
			// Only the code and name are copied; RefreshClick reads them from the criteria object
			// afterwards.
			objNotPrfLossFilterCriteria.OOWNCODE = PerClientCode.OOWNCODE;
			objNotPrfLossFilterCriteria.FIBSACCT = PerClientCode.FIBSACCT;
		}



		#endregion


		#region Prepare Filter
		/// <summary>
		/// Prepare Sorting Option.
		/// 
		/// </summary>
		/// <returns>_sortingField</returns>
		private string PrepareSortingOption()
		{
			// With no sort text chosen the sort falls back to OOWNCODE; otherwise the combo's
			// EditValue is used.
			_sortingField = Convert.ToString(cboSorting.Text) == string.Empty ? "OOWNCODE" : Convert.ToString(cboSorting.EditValue);
			return _sortingField;
		}

		/// <summary>
		/// Splits the combo text on ';' into entries and each entry on '-' into exchange, group and
		/// settlement number. Groups FU, YF, YE and FB belong to the F&amp;O alias, all others to
		/// the Sauda or exSauda alias; each match adds one "( alias.Exchcode = 'X' and alias.Egroup
		/// = 'G' and alias.Vallan = N ) or" term. Entries without a '-' are skipped, and if nothing
		/// matches an empty string is returned so no clause is added.
		/// </summary>
		private string PrepareExchangeOption(string _Alias)
		{
			strInnerQuery = string.Empty;
			_Exchanges = cboExchangeBooktype.Text.Split(';');
			if (_Exchanges.Length > 0)
			{
				foreach (string _L in _Exchanges)
				{
					_Values = _L.Split('-');
					if (_Values.Length > 1)
					{
						// For Client and Scrip forms the cash alias is recognised as SAUDA; for
						// StockExchange it is EXSAUDA, and any other alias is treated as F&O.
						if (FormType == FormTypeName.Client || FormType == FormTypeName.Scrip)
							if (_Alias.ToUpperInvariant() == "SAUDA")
							{
								if (_Values[1].Trim().ToUpperInvariant().ToUpperInvariant() != "FU" && _Values[1].Trim().ToUpperInvariant() != "YF" && _Values[1].Trim().ToUpperInvariant() != "YE" && _Values[1].Trim().ToUpperInvariant() != "FB")
								{
									strInnerQuery += string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, EscapeSqlText(_Values[0].Trim().ToUpperInvariant()), _Alias, EscapeSqlText(_Values[1].Trim().ToUpperInvariant()),_Alias,ToSqlNumber(_Values[2]));
								}
							}
							else
							{
								if (_Values[1].Trim().ToUpperInvariant() == "FU" || _Values[1].Trim().ToUpperInvariant() == "YF" || _Values[1].Trim().ToUpperInvariant() == "YE" || _Values[1].Trim().ToUpperInvariant() == "FB")
								{
									strInnerQuery += string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, EscapeSqlText(_Values[0].Trim().ToUpperInvariant()), _Alias, EscapeSqlText(_Values[1].Trim().ToUpperInvariant()),_Alias, ToSqlNumber(_Values[2]));


								}
							}
						else if (FormType == FormTypeName.StockExchange)
							if (_Alias.ToUpperInvariant() == "EXSAUDA")
							{
								if (_Values[1].Trim().ToUpperInvariant() != "FU" & _Values[1].Trim().ToUpperInvariant() != "YF" & _Values[1].Trim().ToUpperInvariant() != "YE" && _Values[1].Trim().ToUpperInvariant() != "FB")
								{
									strInnerQuery += string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, EscapeSqlText(_Values[0].Trim().ToUpperInvariant()), _Alias, EscapeSqlText(_Values[1].Trim().ToUpperInvariant()),_Alias, ToSqlNumber(_Values[2]));
								}
							}
							else
							{
								if (_Values[1].Trim().ToUpperInvariant() == "FU" || _Values[1].Trim().ToUpperInvariant() == "YF" || _Values[1].Trim().ToUpperInvariant() == "YE" || _Values[1].Trim().ToUpperInvariant() == "FB")
								{
									strInnerQuery += string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, EscapeSqlText(_Values[0].Trim().ToUpperInvariant()), _Alias, EscapeSqlText(_Values[1].Trim().ToUpperInvariant()), _Alias, ToSqlNumber(_Values[2]));
								}
							}
					}
				}
				// Drops the trailing "or" and wraps the terms: "AA-RN-5" with alias Sauda gives "
				// and ( ( Sauda.Exchcode = 'AA' and Sauda.Egroup = 'RN' and Sauda.Vallan = 5 ) )
				// ".
				if (strInnerQuery.Length > 0)
					strInnerQuery = string.Format(" and ({0}) ", strInnerQuery.Substring(0, strInnerQuery.Length - 2));
			}
			return strInnerQuery;
		}

		private static string EscapeSqlText(string value)
		{
			// Doubles each single quote so the value cannot end the SQL literal early, for example
			// O'K becomes O''K.
			return value.Replace("'", "''");
		}

		private static string ToSqlNumber(string value)
		{
			decimal number;
			// Parses with the invariant culture, allowing sign, spaces and thousands separators,
			// and writes the number back in invariant form: " 12 " gives 12, "1,000" gives 1000,
			// and unparseable text gives the SQL keyword NULL.
			return decimal.TryParse(value.Trim(), NumberStyles.Number, CultureInfo.InvariantCulture, out number) ? number.ToString(CultureInfo.InvariantCulture) : "NULL";
		}

		#endregion

		#region Load ExchangeBook Type
		/// <summary>
		/// Used To Load ExchangeBook Type When Do Not Have Any Items
		/// </summary>
		public void LoadExchangeBookType()
		{
			// Reloads the settlement list only when needed: a null ItemsSource always reloads, and
			// a filled list is reused when it already holds an NM, NN or RN settlement dated on
			// the chosen transaction date.
			this.IsLoading = true;
			if (cboExchangeBooktype.ItemsSource != null)
			{
				_ListFilled = (List<getSettlementMaster>)cboExchangeBooktype.ItemsSource;
				if (_ListFilled.Count > 0)
				{
					// IsLoading is set to true before this check, and it is cleared here when no
					// reload is needed.
					int Count = _ListFilled.Where(p => p.OP_DATE.Equals(dtTransaction.DateTime.Date) && 
                                           (p.GROUPCODE == "NM" 
                                        || p.GROUPCODE == "NN" 
                                        || p.GROUPCODE == "RN" )).Count();
					// No such settlement for the selected date means the cached list does not
					// cover that date, so it is fetched again; otherwise the loading flag set
					// above is cleared here.
					if (Count == 0)
						CallSettlementDetailsLoad();
					else
						this.IsLoading = false;
				}
			}
			else
				CallSettlementDetailsLoad();
		}


		#endregion
	}
}
