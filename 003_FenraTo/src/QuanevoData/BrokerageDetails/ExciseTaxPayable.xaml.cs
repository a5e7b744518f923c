/*
 * Shows tax-payable report data in grids, and changes its columns, title and service calls
 * according to the option string given to the constructor. A top-level instance collects a date
 * range and exchange, zone, region and branch filters. Refresh_Click runs RefreshCheck, which
 * validates them and copies the chosen codes into fields, then calls one of two asynchronous
 * report services. The GST reply arrives as a list of compressed containers;
 * mReport_getGSTTaxPayableCompleted unpacks them by fixed index and shows each non-empty list as a
 * tab holding a new ExciseTaxPayable instance. The export, Excel and print paths reuse strings and
 * file names stored by those replies, so they depend on an earlier refresh, and each service
 * handler detaches itself from mReport, the field holding the most recently created client.
 */
#region Namespaces

using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows;

using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;
using TalteTra;
using FenraTo.Common;
using FenraTo.CustomControl;
using FenraTo.MainReport;
using FenraTo.MISReports;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using Model;
using FenraTo.QueryData.BrokerageDetails;
using FenraTo.AddonProxy;
using FenraTo.Web.Reports;
#endregion

namespace FenraTo.QuanevoData.BrokerageDetails
{
	/// <summary>
	/// Interaction logic for ExciseTaxPayable.xaml
	/// </summary>
	public partial class ExciseTaxPayable : AppControls.BaseControl, IBaseControl
	{
		/// <summary>
		/// Created fresh at the start of gridColumnGenerator and nulled at its end, so it exists
		/// only while one column set is being generated.
		/// </summary>
		SearchBox grdColumnGenerate = null;
		/// <summary>
		/// Client for the master-list lookups; getDetails replaces it on every call and Dispose
		/// aborts whichever one is current.
		/// </summary>
		QuanevoDataServiceClient mClient = null;
		/// <summary>
		/// Rows from the excise service reply, bound to this instance's grid by
		/// mReport_getExciseTaxPayableCompleted.
		/// </summary>
		List<ExciseTaxPayableSC> lstExcise;
		/// <summary>
		/// Master lists for the four filter combos; mClient_getDetailsForExciseCompleted rebuilds
		/// one of them when lcOption names its kind.
		/// </summary>
		List<getExchangemaster> lstExch;
		List<GetZonalMaster> lstZone;
		List<GetBranchMaster> lstBranch;
		List<GetRegionMaster> lstRegion;
		/// <summary>
		/// Names the master list the next getDetails call asks for ("Exchange", "Zone", "Region" or
		/// "Branch"). The completion handler reads this field again instead of anything in the
		/// reply, so each reply is parsed as the kind named by the most recent uncheck.
		/// </summary>
		string lcOption = string.Empty;
		/// <summary>
		/// Server-side file name: set from the excise reply's ZipName and passed to
		/// getExciseFileAsync when printing. Excel_Click also overwrites it with the CSV zip name
		/// before a download.
		/// </summary>
		string FileName = string.Empty;

		/// <summary>
		/// Report service client. Refresh, double-click, export and print each create a new one
		/// here, and each completion handler detaches from whatever client this field holds at that
		/// moment.
		/// </summary>
		MyServiceClient mReport = null;
		/// <summary>
		/// Option code chosen at construction. gridColumnGenerator, GetTitle, Excel_Click,
		/// Refresh_Click and the row double-click all branch on it, so a new option needs a case in
		/// each place that should treat it specially.
		/// </summary>
		string tcOption = string.Empty;
		/// <summary>
		/// Lists unpacked from the GST reply containers, one per report section; each non-empty one
		/// is shown in its own child tab.
		/// </summary>
		List<GSTPayableSC> lstGST;
		List<GSTPayableSC> loExtraGst;
        List<GSTPayableSC> loExtraGstSeg;
		List<GSTPayableSC> loRevInpCr;
		List<GSTPayableSC> lstClientDet;
		List<GSTPayableSC> loIGst;
		List<JVIncomeSC> loJVIncome;
		List<JVIncomeSC> loInvRevJV;
		List<Cancelinvoice> loCanInv;
		List<InTaxCrBreakup> loInTaxCrBr;

		/// <summary>
		/// Six pipe-separated column specs (header, width, data type, field, visibility, summary).
		/// One branch of gridColumnGenerator fills them, and they are handed together to
		/// SearchBox.Generate.
		/// </summary>
		string lcFieldHeader = string.Empty;
		string lnColumnWidth = string.Empty;
		string lcDataType = string.Empty;
		string lcFieldName = string.Empty;
		string lcColumnVisible = string.Empty;
		string lcColumnSummary = string.Empty;
		/// <summary>
		/// Strings carried in the GST reply event args and sent back unchanged by ClientDtlExport;
		/// they stay empty until a refresh reply supplies them.
		/// </summary>
		string lcClientDtlXML =string.Empty;
		string lcJvIncomeXML =string.Empty;
		string lcB2cXml = string.Empty;
		/// <summary>
		/// QR export names, made from the reply's client-detail string by swapping its prefix.
		/// Refresh_Click clears the matching one before each new request for that tab.
		/// </summary>
		string lcFinQRCd = string.Empty;
		string lcContQRCd = string.Empty;
		SaveFileDialog objSFD = null;
		/// <summary>
		/// Child instances of this same control. Each is built with a different option code so it
		/// gets its own columns and title, then filled with one list and added as a tab.
		/// </summary>
		ExciseTaxPayable loGSTTax = null;
		ExciseTaxPayable loExtraGSTTax = null;
		ExciseTaxPayable loExtraGSTSegTax = null;
		ExciseTaxPayable loTaxPayable = null;
		ExciseTaxPayable loExtraRevCr = null;
		ExciseTaxPayable loClientDet = null;
		ExciseTaxPayable loIGstDet = null;
		ExciseTaxPayable loJVIncomeTab = null;
		ExciseTaxPayable loInTaxCrBrTab = null;
		ExciseTaxPayable loInvRevJVTab = null;
		ExciseTaxPayable loCanInvTab = null;
		ExciseTaxPayable loFinQRCdTab = null;
		ExciseTaxPayable loContQRCdTab = null;
		/// <summary>
		/// The B2C tab is built in code from a plain grid inside a layout group instead of a child
		/// ExciseTaxPayable; Dispose clears both.
		/// </summary>
		GridControl _grdB2cDtls = null;
		LayoutGroup _GrpB2CDetails = null;
		List<B2cDetails> lstB2cDtsls;
		List<FinQRCode> lstFinQRCode;
		List<FinQRCode> lstContractQRCode;

		/// <summary>
		/// Filter codes copied from the combos by RefreshCheck, but only for filters whose entire
		/// flag is 0. Refresh_Click sets them back to null once its request is sent.
		/// </summary>
		string strExchange = string.Empty;
		string strZone = string.Empty;
		string strRegion = string.Empty;
		string strBranch = string.Empty;
		/// <summary>
		/// Name from bllBase.getFileName(). Every successful RefreshCheck makes a new one, which is
		/// passed to the GST query; Excel_Click later downloads csvZip plus ".zip" when it is not
		/// blank.
		/// </summary>
		string csvZip = string.Empty;

		/// <summary>
		/// Print options window. Print_Click replaces it with a new window each time, and OK_Click
		/// closes the current one.
		/// </summary>
		BaseDXWindow loSlipBookPrint = new BaseDXWindow();
		/// <summary>
		/// Client used to record option-history entries on Excel and print clicks.
		/// </summary>
		AddonServiceClient mOptionHistory = null;

		/// <summary>
		/// Initializes a new instance of the <see cref="ExciseTaxPayable"/> class.
		/// </summary>
		/// <param name="tcOptionType">Type of the tc option.</param>
		public ExciseTaxPayable(string tcOptionType)
		{
			// Must run first, because every statement after it touches controls declared in the
			// XAML.
			this.InitializeComponent();

			this._CurrActionControl = ActControl;
			// The bill-generation variant is rewritten to "brClientDetails" so it gets the
			// client-details columns and title. Only this variant wires the row double-click here,
			// and removing the handler before adding it keeps the constructor from subscribing
			// twice.
			if (tcOptionType == "brClientDetailsBillGen")
			{
				tcOptionType = "brClientDetails";	
				grVwExciseTaxPay.RowDoubleClick -= grVwExciseTaxPay_RowDoubleClick;
				grVwExciseTaxPay.RowDoubleClick += grVwExciseTaxPay_RowDoubleClick;
			}
			// The delegates and the shortcut grid do not depend on tcOption, so they are set up
			// before it is assigned.
			ActionControl();
			ShortCutBind();
			// tcOption has to be set before gridColumnGenerator and GetTitle below, since both
			// choose their branch from it; an unmatched option gets the final fallback column set.
			tcOption = tcOptionType;

			gridColumnGenerator();

			if (tcOption == "brPersonalAd2555")
				grVwExciseTaxPay.ReportCode = "523";

			// The main GST screen hides its own grid, stacks the selection panel vertically and
			// shows the finance-posting and tab pickers; its results appear in child tabs. Load
			// Report starts disabled, and Refresh_Click enables it only when the picked tab text
			// contains both Client Details and JV Income.
			if (tcOption == "brBrokerageD2655")
			{
				grVwExciseTaxPay.ReportCode = "524";
				lytSelection.Orientation = System.Windows.Controls.Orientation.Vertical;
				lytGrid.Visibility = Visibility.Collapsed;
				ActControl.VerticalAlignment = VerticalAlignment.Top;
				lytFP.Visibility = lytTAB.Visibility = Visibility.Visible;
				lyDateCri.Margin = new Thickness(2, 2, 0, 0);
				ActControl.ShowExport = true;
				ActControl.ShowSplit = true;
				ActControl.EnableButton(AppControls.ButtonType.LoadReport, false);
			}

			// Starts with all exchanges selected; unchecking the box sets the flag to 0 through
			// chkExch_Unchecked.
			mysearch.lnEntireExchange = 1;
			// The company dates are converted to strings, and their first ten characters are
			// parsed as dd/MM/yyyy with the en-GB culture, which drops any time part. If the
			// string form does not begin in that pattern, ParseExact throws and construction
			// fails.
			deStartDate.EditValue = DateTime.ParseExact(Convert.ToString(CurrentCompany.Startdate).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
			deEndDate.EditValue = DateTime.ParseExact(Convert.ToString(CurrentCompany.Enddate).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
			// Only unchecking is handled: each handler switches its filter from entire to a single
			// code and loads the list for that combo.
			mysearch.chkExch.Unchecked += chkExch_Unchecked;
			mysearch.chkBranch.Unchecked += chkBranch_Unchecked;
			mysearch.chkRegion.Unchecked += chkRegion_Unchecked;
			mysearch.chkZone.Unchecked += chkZone_Unchecked;
			mysearch.grpFirm.Visibility = Visibility.Collapsed;
			mysearch.grpFamily.Visibility = Visibility.Collapsed;
			mysearch.MainGroup.Orientation = System.Windows.Controls.Orientation.Horizontal;
			// Called for its side effect of renaming the first tab; the returned title is
			// discarded here.
			GetTitle();
		}
		#region Client Details Query Data
		/// <summary>
		/// Loads contract QR rows into this instance's grid straight from the report service, with
		/// main option 16 and every filter set to entire (flags 1, empty codes). The "~" prefix on
		/// the tab name matches how Refresh_Click builds its tab string.
		/// </summary>
		public void CallContQRGrid()
		{
			grConExciseTaxPay.ShowLoadingPanel = true;
			mReport = ServiceFactory.CreateMyReportsClient();
			mReport.getGSTTaxPayableCompleted += mReport_getGSTTaxPayableCompleted_1;

			mReport.getGSTTaxPayableAsync(16,
				deStartDate.DateTime
				, deEndDate.DateTime
				, 1, "", "~" + "Contract_QR code", "", 1, "", 1, "", 1, "", 0, "");
		}
		/// <summary>
		/// Reads only container 15, the contract QR list; an error or an empty list leaves the grid
		/// as it was. The handler detaches itself so a later call does not run it twice.
		/// </summary>
		void mReport_getGSTTaxPayableCompleted_1(object sender, getGSTTaxPayableCompletedEventArgs e)
		{
			base.IsLoading = false;
			grConExciseTaxPay.ShowLoadingPanel = false;
			mReport.getGSTTaxPayableCompleted -= mReport_getGSTTaxPayableCompleted_1;
			List<ListContainer> paraListcontainer = new List<ListContainer>();

			if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out paraListcontainer,
						true))
			{
				List<FinQRCode> paraListFinQRCode = DeCompressor.Execute<List<FinQRCode>>(paraListcontainer[15].ListItem);

				if (paraListFinQRCode != null && paraListFinQRCode.Count > 0)
				{
					grConExciseTaxPay.ItemsSource = null;
					grConExciseTaxPay.ItemsSource = paraListFinQRCode;
				}

			}
		}
		#endregion
		#region ActionControl
		/// <summary>
		/// Actions the control.
		/// </summary>
		public void ActionControl()
		{
			// Binds toolbar actions to local methods: Export runs CommandExport, Split runs
			// ClientDtlExport directly, and the print window's OK runs OK_Click.
			ActControl.RefreshFunc = new Func<bool>(Refresh_Click);
			ActControl.ExportToExcelFunc = new Func<bool>(Excel_Click);
			this.ActControl.InfoFunc = new Func<bool>(Info_Click);
			ActControl.PrintFunc = new Func<bool>(Print_Click);
			ActControl.ExportFunc = CommandExport;
			ActControl.SplitFunc = ClientDtlExport;
			crud.OkFunc = new Func<bool>(OK_Click);
		}

		/// <summary>
		/// For the QR tabs, export goes straight to the zip export and the method returns false.
		/// Otherwise it validates the filters and opens a PrintingCharges tab for the same range
		/// and filters, with the exchange fixed to "BSE"/"B" and the date group hidden.
		/// </summary>
		private bool CommandExport()
		{
			if (cboTab.Text.Contains("Contract_QR code") || cboTab.Text.Contains("Finance_QR code"))
			{
				ClientDtlExport();
			}

			else if (RefreshCheck())
			{
				PrintingCharges rep = new PrintingCharges(tcOption);
				rep.dtstartdate.DateTime = deStartDate.DateTime;
				rep.dtenddate.DateTime = deEndDate.DateTime;
				rep.lcExchange = "BSE";
				rep.lcExchOperation = "B";
				rep.lygDate.Visibility = System.Windows.Visibility.Collapsed;
				// RefreshCheck has just updated the str* codes for filters whose entire flag is 0;
				// codes for entire filters keep whatever value they last held.
				rep.lnEntireExchange = mysearch.lnEntireExchange;
				rep.lnEntireZone = mysearch.lnEntireZone;
				rep.strZone = strZone ;
				rep.lnEntireBranch = mysearch.lnEntireBranch;
				rep.strBranch = strBranch;
				rep.lnEntireRegion = mysearch.lnEntireRegion;
				rep.strRegion = strRegion;
				rep.lnFinancePosting = chkFinancePosting.IsChecked == true ? 1 : 0;
				rep.TabHeader = "JV for Stamp Charges";
				AddTabItem(rep, "JV for Stamp Charges");
				return true;
			}
			return false;
		}
		/// <summary>
		/// Asks the report service to build a zip from the stored strings. For the contract or
		/// finance QR tab it uses main option 16 or 15 and overwrites lcClientDtlXML with the
		/// matching QR name, which stays until a later reply for a Client Details tab replaces it.
		/// With option 1, at least one of the three stored strings must be non-empty.
		/// </summary>
		private bool ClientDtlExport()
		{
			// IsLoading is set before any check, so the early return below has to clear it again.
			base.IsLoading = true;
			mReport = ServiceFactory.CreateMyReportsClient();
			var tnMainOption = 1;
			if (cboTab.Text.Contains("Contract_QR code"))
			{
				tnMainOption = 16;
				lcClientDtlXML = lcContQRCd;
			}
			else if (cboTab.Text.Contains("Finance_QR code"))
			{
				tnMainOption = 15;
				lcClientDtlXML = lcFinQRCd;
			}
			else if (string.IsNullOrEmpty(lcClientDtlXML) && string.IsNullOrEmpty(lcJvIncomeXML) && string.IsNullOrEmpty(lcB2cXml))
			{
				MessageHelper.Show("Client or JV Income or B2C details acn not be empty");
				base.IsLoading = false;
				return false;
			}
			// Subscribes before the async call so the completion cannot be missed; the handler
			// removes itself.
			mReport.getGSTTaxExportCompleted += mReport_getGSTTaxExportCompleted;
			mReport.getGSTTaxExportAsync(tnMainOption, lcClientDtlXML, lcJvIncomeXML, lcB2cXml);
			return true;
		}
		/// <summary>
		/// Unsubscribes first. If the reply has no error, it asks for confirmation before saving;
		/// the confirmation delegate captures the reply, so its zip name and bytes are still there
		/// when the user answers.
		/// </summary>
		void mReport_getGSTTaxExportCompleted(object sender, getGSTTaxExportCompletedEventArgs e)
		{
			base.IsLoading = false;
			mReport.getGSTTaxExportCompleted -= mReport_getGSTTaxExportCompleted;

			if (DeCompressor.ErrorHandle(e.Error))
			{
				var child = new ConfirmationWindow("Export the Client Details", "Confirmation Window");
				child.WorkDone += delegate(bool paraFlag)
				{
					if (paraFlag)
					{
						objSFD = new SaveFileDialog();
						objSFD.DefaultExt = "*.Zip";
						objSFD.Filter = "All files (*.Zip)|*.Zip";
						// The save dialog proposes the server's zip name. The bytes in ZipStream
						// are written out through a BinaryWriter, and choosing Open hands the
						// saved path to DeCompressor.UnZipFileOpen.
						objSFD.DefaultFileName = e.Result.ZipName;
						if (objSFD.ShowDialog() == true)
						{
							BinaryWriter writer = new BinaryWriter(objSFD.OpenFile());
							writer.Write(e.Result.ZipStream);
							writer.Close();
                            var MessageResult = MessageHelper.Show("File Downloaded Successfully", "Download Data", MsgBoxBtnType.OkOpen);
                            if (MessageResult == ErrorWindow.Result.Open)
                                DeCompressor.UnZipFileOpen(objSFD.FileName);
						}
					}
				};

				child.Show();
			}
		}

		/// <summary>
		/// Picks the file name and sheet header from tcOption, records an option-history entry,
		/// then exports this instance's grid. A GST screen whose csvZip is set downloads the
		/// server-built zip instead; filename stays empty in that case, so the grid export below is
		/// skipped.
		/// </summary>
		private bool Excel_Click()
		{
			this.IsLoading = true;
			mOptionHistory = ServiceFactory.CreateAddonServiceClient();
		
			string filename = string.Empty;
			string headertext = string.Empty;
			if (tcOption == "brBrokerageD348")
			{
				mOptionHistory.OptionHistoryAsync("QuanevoData", "Brokerage Details - Excise Tax Payable - Excel Click", 348);
				filename = "ExciseTaxPay" + System.DateTime.Today.ToString("ddMMyyyy");
				// The header takes the first 11 characters of each date editor's text, so a
				// shorter text makes Substring throw.
				headertext = "Excise Tax Payable for the Financial Year " + CurrentCompany.FinancialYear + " |For Date Range From : " + deStartDate.Text.Substring(0, 11) + "   To : " + deEndDate.Text.Substring(0, 11);

			}
			else if (tcOption == "brBrokerageD2655" || tcOption == "brGSTTaxPayableZoom")
			{
				mOptionHistory.OptionHistoryAsync("QuanevoData", "Brokerage Details - GST Tax Payable - Excel Click", 2655);
				// csvZip is set only by RefreshCheck. Child tabs start with it empty and fall
				// through to the grid export unless they are refreshed themselves, while the
				// top-level GST screen downloads the zip named at its last refresh.
				if (!string.IsNullOrWhiteSpace(csvZip))
				{
					if (MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.Ok) == ErrorWindow.Result.Ok)
					{
						// Exceptions from creating the engine, showing the dialog or starting the
						// download are caught and shown in a message.
						try
						{
							DownloadEngine objDLE = new DownloadEngine();
							// Download completion is reported through
							// DownloadEngine_DownloadFileCompleted, which clears the loading
							// state. The download starts only after the user confirms a save
							// location.
							objDLE.DownloadFileCompleted += DownloadEngine_DownloadFileCompleted;

							// The name is the csvZip base plus ".zip". The same name goes to the
							// server and into the save dialog, and FileName keeps it afterwards.
							FileName = csvZip + ".zip";
							SaveFileDialog dlg = new SaveFileDialog();
							dlg.DefaultFileName = FileName;
							bool? result = dlg.ShowDialog();
							if (result == true)
							{
								objDLE.fileStream = dlg.OpenFile();
								objDLE.fileDialog = dlg;
								objDLE.DownloadReportFile(FileName, dlg.FileName);
								StartLoadingPanel("Downloading Files..");
							}
						}
						catch (Exception excep)
						{
							MessageHelper.Show(excep.Message, "Error");
						}
					}
				}
				else
				{
					filename = "GSTTaxPay" + System.DateTime.Today.ToString("ddMMyyyy");
					headertext = "GST Tax Payable for the Financial Year " + CurrentCompany.FinancialYear + " |For Date Range From : " + deStartDate.Text.Substring(0, 11) + "   To : " + deEndDate.Text.Substring(0, 11);
				}
			}
			else
			{
				// Every option other than the three named above lands here, child tab options
				// included, and uses the breakup file name and header.
				mOptionHistory.OptionHistoryAsync("PersonalAddonII", "Excise Tax Payable Breakup - Excel Click", 2555);
				filename = "ExcTaxPayBrk" + System.DateTime.Today.ToString("ddMMyyyy");
				headertext = "Excise Tax Payable Breakup for the Financial Year " + CurrentCompany.FinancialYear + " |For Date Range From : " + deStartDate.Text.Substring(0, 11) + "   To : " + deEndDate.Text.Substring(0, 11);
			}

			if(!string.IsNullOrEmpty(filename))
			{
				// ExportDataGrid returns a message string, which is shown only when it is not
				// blank.
				string strResult = TalteTra.ExportToExcel.ExportDataGrid(grConExciseTaxPay, filename, "ExciseTaxPay", headertext, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0, null);

				if (!string.IsNullOrWhiteSpace(strResult))
					MessageHelper.Show(strResult, "Export done");
			}
			filename = null;
			headertext = null;
			// IsLoading is cleared here even while a zip download is still running; the download
			// path shows its own loading panel instead.
			this.IsLoading = false;
			return true;
		}

		/// <summary>
		/// Runs when the zip download finishes and offers to open the saved file.
		/// </summary>
		private void DownloadEngine_DownloadFileCompleted(string DownloadFile)
		{
			this.IsLoading = false;
			var result = MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.OkOpen);
			if (result == ErrorWindow.Result.Open)
				DeCompressor.UnZipFileOpen(DownloadFile);
		}
		/// <summary>
		/// Validates the screen in a fixed order and stops at the first failure with a message,
		/// returning false. On success it makes a new csvZip and copies the selected codes of
		/// non-entire filters into the str* fields, which the calling request then reads.
		/// </summary>
		private bool RefreshCheck()
		{
			// The financial-year bounds are parsed the same way as the constructor's default
			// dates, from the first ten characters as dd/MM/yyyy.
			DateTime FinancialYearStartDate = DateTime.ParseExact(Convert.ToString(CurrentCompany.GlobalStartdate).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
			DateTime FinancialYearEndDate = DateTime.ParseExact(Convert.ToString(CurrentCompany.GlobalEnddate).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

			int StartDateCheck = DateTime.Compare(deStartDate.DateTime, deEndDate.DateTime);
			int checkFinancialStartDate = DateTime.Compare(deStartDate.DateTime, FinancialYearStartDate);
			int checkFinancialEndDate = DateTime.Compare(deEndDate.DateTime, FinancialYearEndDate);

			// TimeSpan.Days truncates toward zero, so a start date later today gives 0 and passes;
			// only a start at least one full day after now is rejected.
			if ((deStartDate.DateTime - DateTime.Now).Days > 0)
			{
				MessageHelper.Show("Start Transaction date cannot be greater than Today's date", "Transaction Date problem", deStartDate);
				deEndDate.Focus();
			}
				 
			else if (StartDateCheck > 0)
			{
				// Compare is positive only when the start is after the end, so equal start and end
				// dates pass.
				MessageHelper.Show("Start Transaction date has to be Less than End Date", "Transaction Date problem", deEndDate);
				deStartDate.Focus();
			}
			else if (checkFinancialStartDate < 0)
			{
				// The range must lie inside the global financial year: the start no earlier than
				// its first day and the end no later than its last.
				MessageHelper.Show("Start Transaction date has to be Less than Greater than or equal to Financial Start Date", "Transaction Date problem", deEndDate);
				deStartDate.Focus();
			}
			else if (checkFinancialEndDate > 0)
			{
				MessageHelper.Show("End Transaction date has to be Less than or equal to Financial End Date", "Transaction Date problem", deEndDate);
				deStartDate.Focus();
			}
			else if (mysearch.cboExchange.Text == "(Not Selected)")
			{
				// A combo still showing "(Not Selected)" blocks the request; the four filters are
				// checked in the order exchange, zone, region, branch.
				MessageHelper.Show("Select at least one Exchange");
			}
			else if (mysearch.cboZone.Text == "(Not Selected)")
			{
				MessageHelper.Show("Select at least one Zone");
			}
			else if (mysearch.cboRegion.Text == "(Not Selected)")
			{
				MessageHelper.Show("Select at least one Region");
			}
			else if (mysearch.cboBranch.Text == "(Not Selected)")
			{
				MessageHelper.Show("Select at least one Branch");
			}
			else
			{
				// Each successful check makes a new name, including the one CommandExport
				// triggers, so the next GST refresh and Excel download use the new name.
				csvZip = bllBase.getFileName();

				// With the entire flag at 1, the code field is left untouched, not cleared.
				if (mysearch.lnEntireExchange == 0)
					strExchange = mysearch.cboExchange.Text;

				if (mysearch.lnEntireZone == 0)
					strZone = mysearch.cboZone.Text;
				if (mysearch.lnEntireRegion == 0)
					strRegion = mysearch.cboRegion.Text;
				if (mysearch.lnEntireBranch == 0)
					strBranch = mysearch.cboBranch.Text;
				return true;
			}
			return false;
		}
		private bool Refresh_Click()
		{
			// The DateTime goes to a string and back: its first ten characters are parsed as
			// dd/MM/yyyy, which drops the time. This assumes the current culture writes dates
			// day-first in that form; otherwise ParseExact throws.
			DateTime lstartdate = DateTime.ParseExact(Convert.ToString(deStartDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
			DateTime lenddate = DateTime.ParseExact(Convert.ToString(deEndDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
			
			if (RefreshCheck())
			{
				
				// Main option 2 for the breakup screen, 1 for every other option.
				var tnMainOption = (tcOption == "brPersonalAd2555") ? 2 : 1;

				IsLoading = true;

				// 1 when finance posting is ticked, otherwise 0; sent with the GST query.
				var FP = chkFinancePosting.IsChecked == true ? 1 : 0;
				mReport = ServiceFactory.CreateMyReportsClient();
				if(tcOption == "brBrokerageD2655")
				{
					if (string.IsNullOrWhiteSpace(cboTab.Text))
					{
						IsLoading = false;
						MessageHelper.Show("Please Select Tab Selection", "Tab Selection", cboTab);
						return false;
					}
					// Removes every tab except the one headed "GST Tax Payable", so a repeated
					// refresh replaces the child tabs instead of adding more. ToList takes a
					// snapshot first because the collection is changed inside the loop.
					foreach (var dxTabItem in (from DXTabItem obj in TabControl.Items where !obj.Header.Equals("GST Tax Payable") select obj).ToList())
						TabControl.Items.Remove(dxTabItem);

					// The picked tab text is sent with a leading "~". Only text containing both
					// "Client Details" and "JV Income" enables Load Report.
					string tabString = "~" + cboTab.Text;
					if (tabString.Contains("Client Details") && tabString.Contains("JV Income"))
						ActControl.EnableButton(AppControls.ButtonType.LoadReport, true);
					else
						ActControl.EnableButton(AppControls.ButtonType.LoadReport, false);
					// Old QR names are cleared before the request so an export cannot pick up a
					// name from an earlier run.
					if (tabString.Contains("Finance_QR code"))
						lcFinQRCd = string.Empty;
					if (tabString.Contains("Contract_QR code"))
						lcContQRCd = string.Empty;

					// UserState "Refresh" tells the completion handler to build the full tab set,
					// not the single zoom tab.
					mReport.getGSTTaxPayableCompleted += mReport_getGSTTaxPayableCompleted;
					mReport.getGSTTaxPayableAsync(tnMainOption,
					lstartdate
					, lenddate
					, mysearch.lnEntireExchange, strExchange, (tabString), "", mysearch.lnEntireZone, strZone, mysearch.lnEntireBranch, strBranch, mysearch.lnEntireRegion, strRegion, FP, csvZip, "Refresh");
			
				}
				else
				{
					// The excise path returns one flat list for this instance's own grid; the tab
					// text and the next argument are sent empty.
					mReport.getExciseTaxPayableAsync(tnMainOption,
					lstartdate
					, lenddate
					, mysearch.lnEntireExchange, strExchange, "", "", mysearch.lnEntireZone, strZone, mysearch.lnEntireBranch, strBranch, mysearch.lnEntireRegion, strRegion);

					mReport.getExciseTaxPayableCompleted += mReport_getExciseTaxPayableCompleted;
				}
				// The codes are cleared once sent, so a later row double-click passes empty codes
				// together with the current entire flags.
				strExchange = null;
				strZone = null;
				strRegion = null;
				strBranch = null;
				return true;
			}
			return true;
		}
		
		/// <summary>
		/// Unpacks the GST reply by fixed container index: 0 GST, 1 extra GST, 2 reverse input
		/// credit, 3 zipped client details, 4 IGST, 5 to 7 JV income with its column names and
		/// details, 8 input tax credit breakup, 9 to 11 invoice reversal JV likewise, 12 cancelled
		/// invoices, 13 B2C, 14 finance QR, 15 contract QR, 16 GST by segment. A successful reply
		/// therefore needs at least 17 containers.
		/// </summary>
		void mReport_getGSTTaxPayableCompleted(object sender, getGSTTaxPayableCompletedEventArgs e)
		{

			base.IsLoading = false;
			mReport.getGSTTaxPayableCompleted -= mReport_getGSTTaxPayableCompleted;
			var paraListcontainer = new List<ListContainer>();
			// The lists are reset before decoding, so an error reply leaves them empty.
			// lstClientDet is not reset and keeps its previous value when container 3 is empty.
			lstGST = new List<GSTPayableSC>();
			loExtraGst = new List<GSTPayableSC>();
			loExtraGstSeg = new List<GSTPayableSC>();
			loRevInpCr = new List<GSTPayableSC>();
			loIGst = new List<GSTPayableSC>();
			loJVIncome = new List<JVIncomeSC>();
			loInTaxCrBr = new List<InTaxCrBreakup>();
			loInvRevJV = new List<JVIncomeSC>();
			loCanInv = new List<Cancelinvoice>();

			if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out paraListcontainer,
						true))
			{
				// The client-detail and JV income strings are replaced only when Client Details
				// was picked; otherwise ClientDtlExport keeps using the values from an earlier
				// reply.
				if (cboTab.Text.Contains("Client Details"))
				{
					ActControl.EnableButton(AppControls.ButtonType.LoadReport, true);
					lcClientDtlXML = e.lcClientDtlXML;
					lcJvIncomeXML = e.lcJvIncomeXML;
				}
				 if (cboTab.Text.Contains("Finance_QR code"))
				{
					// The QR names reuse the client-detail string with its "GstExp_" prefix
					// swapped; for example, "GstExp_abc" becomes "FinQRCode_abc".
					lcFinQRCd = e.lcClientDtlXML.Replace("GstExp_", "FinQRCode_");
				}
				if (cboTab.Text.Contains("Contract_QR code"))
				{
					lcContQRCd = e.lcClientDtlXML.Replace("GstExp_", "ContQRCode_");
				}
				// The B2C string is replaced on every successful reply, whatever tabs were picked.
				lcB2cXml = e.lcB2cXml;
				lstGST = DeCompressor.Execute<List<GSTPayableSC>>(paraListcontainer[0].ListItem);
				loExtraGst = DeCompressor.Execute<List<GSTPayableSC>>(paraListcontainer[1].ListItem);
				loRevInpCr = DeCompressor.Execute<List<GSTPayableSC>>(paraListcontainer[2].ListItem);
				loIGst = DeCompressor.Execute<List<GSTPayableSC>>(paraListcontainer[4].ListItem);
				loJVIncome = DeCompressor.Execute<List<JVIncomeSC>>(paraListcontainer[5].ListItem);
				loInTaxCrBr = DeCompressor.Execute<List<InTaxCrBreakup>>(paraListcontainer[8].ListItem);
				loInvRevJV = DeCompressor.Execute<List<JVIncomeSC>>(paraListcontainer[9].ListItem);
				loCanInv = DeCompressor.Execute<List<Cancelinvoice>>(paraListcontainer[12].ListItem);
				lstB2cDtsls = DeCompressor.Execute<List<B2cDetails>>(paraListcontainer[13].ListItem);
				lstFinQRCode = DeCompressor.Execute<List<FinQRCode>>(paraListcontainer[14].ListItem);
				lstContractQRCode = DeCompressor.Execute<List<FinQRCode>>(paraListcontainer[15].ListItem);
				loExtraGstSeg = DeCompressor.Execute<List<GSTPayableSC>>(paraListcontainer[16].ListItem);
				// Container 3 holds the client rows as zipped chunks; DeSerializeLarge turns them
				// back into GSTPayableSC rows.
				var loClientDetails = DeCompressor.Execute<List<clsZipFile>>(paraListcontainer[3].ListItem);
				if (loClientDetails != null && loClientDetails.Count > 0)
					lstClientDet = DeCompressor.DeSerializeLarge<GSTPayableSC>(loClientDetails);

				// A row double-click reply adds only one zoom tab built from container 0; any
				// other reply builds one child tab per non-empty list.
				if (e.UserState == "DoubleClick")
				{
					if (lstGST != null && lstGST.Count > 0)
					{
						loGSTTax = new ExciseTaxPayable("brGSTTaxPayableZoom");
						loGSTTax.lytSelection.Visibility = System.Windows.Visibility.Collapsed;
						loGSTTax.grConExciseTaxPay.ItemsSource = null;
						loGSTTax.grConExciseTaxPay.ItemsSource = lstGST;
						loGSTTax.grVwExciseTaxPay.ReportCode = "887";
						loGSTTax.TabHeader = "Client Transactions";
						AddTabItem(loGSTTax, "Client Transactions");
					}
				}
				else
				{
					if (lstGST != null && lstGST.Count > 0)
					{
						// A child created with the main GST option hides its grid in its
						// constructor, so here the grid is shown again and the selection panel
						// hidden.
						loTaxPayable = new ExciseTaxPayable("brBrokerageD2655");
						loTaxPayable.lytSelection.Visibility = System.Windows.Visibility.Collapsed;
						loTaxPayable.lytGrid.Visibility = Visibility.Visible;
						loTaxPayable.grConExciseTaxPay.ItemsSource = null;
						loTaxPayable.grConExciseTaxPay.ItemsSource = lstGST;
						loTaxPayable.grVwExciseTaxPay.ReportCode = "888";
						AddTabItem(loTaxPayable, "Tax Payable");
					}
					if (loExtraGst != null && loExtraGst.Count > 0)
					{
						loExtraGSTTax = new ExciseTaxPayable("brExtraGSTTaxPayable");
						loExtraGSTTax.lytSelection.Visibility = System.Windows.Visibility.Collapsed;
						loExtraGSTTax.grConExciseTaxPay.ItemsSource = null;
						loExtraGSTTax.grConExciseTaxPay.ItemsSource = loExtraGst;
						loExtraGSTTax.grVwExciseTaxPay.ReportCode = "889";
						AddTabItem(loExtraGSTTax, "GST Details");
					}

                    if (loExtraGstSeg != null && loExtraGstSeg.Count > 0)
                    {
                        loExtraGSTSegTax = new ExciseTaxPayable("brExtraGSTSegTaxPayable");
                        loExtraGSTSegTax.lytSelection.Visibility = System.Windows.Visibility.Collapsed;
                        loExtraGSTSegTax.grConExciseTaxPay.ItemsSource = null;
                        loExtraGSTSegTax.grConExciseTaxPay.ItemsSource = loExtraGstSeg;
                        loExtraGSTSegTax.grVwExciseTaxPay.ReportCode = "889";
                        AddTabItem(loExtraGSTSegTax, "GST Details - Segment");
                    }

					if (loRevInpCr != null && loRevInpCr.Count > 0)
					{
						loExtraRevCr = new ExciseTaxPayable("brRevInpCr");
						loExtraRevCr.lytSelection.Visibility = System.Windows.Visibility.Collapsed;
						loExtraRevCr.grConExciseTaxPay.ItemsSource = null;
						loExtraRevCr.grConExciseTaxPay.ItemsSource = loRevInpCr;
						loExtraRevCr.grVwExciseTaxPay.ReportCode = "890";
						AddTabItem(loExtraRevCr, "Rev. Input Credit");
					}
					if (lstClientDet != null && lstClientDet.Count > 0)
					{
						loClientDet = new ExciseTaxPayable("brClientDetails");
						loClientDet.lytSelection.Visibility = System.Windows.Visibility.Collapsed;
						loClientDet.grConExciseTaxPay.ItemsSource = null;
						loClientDet.grConExciseTaxPay.ItemsSource = lstClientDet;
						loClientDet.grVwExciseTaxPay.ReportCode = "891";
						// The handler attached here is this instance's method, so it runs with
						// this instance's tcOption and grid, not the child's.
						loClientDet.grVwExciseTaxPay.RowDoubleClick += grVwExciseTaxPay_RowDoubleClick;
						AddTabItem(loClientDet, "Client Details");
						
					}
					if (loIGst != null && loIGst.Count > 0)
					{
						loIGstDet = new ExciseTaxPayable("brExtraIGSTPayable");
						loIGstDet.lytSelection.Visibility = System.Windows.Visibility.Collapsed;
						loIGstDet.grConExciseTaxPay.ItemsSource = null;
						loIGstDet.grConExciseTaxPay.ItemsSource = loIGst;
						loIGstDet.grVwExciseTaxPay.ReportCode = "892";
						AddTabItem(loIGstDet, "IGST Details");
					}

					if (loJVIncome != null && loJVIncome.Count > 0)
					{
						loJVIncomeTab = new ExciseTaxPayable("brJVIncome");
						loJVIncomeTab.lytSelection.Visibility = System.Windows.Visibility.Collapsed;
						loJVIncomeTab.grConExciseTaxPay.ItemsSource = null;
						loJVIncomeTab.grConExciseTaxPay.ItemsSource = loJVIncome;
						loJVIncomeTab.grVwExciseTaxPay.ReportCode = "893";
						// Containers 6 and 7 carry the dynamic income column names and their
						// details. The names go into grid columns starting at index 7, which in
						// the brJVIncome spec are Income Code1 onward; for example, three names
						// relabel and show columns 7, 8 and 9. The tab is added only when the
						// details list is non-empty.
						var JVcolName = DeCompressor.Execute<List<string>>(paraListcontainer[6].ListItem);
						var JVcolDetails = DeCompressor.Execute<List<Dictionary<string, object>>>(paraListcontainer[7].ListItem);
						if (JVcolDetails.Count > 0)
						{
							int i = 0;
							for (int j = 7; j < JVcolName.Count + 7; j++)
							{
								loJVIncomeTab.grConExciseTaxPay.Columns[j].Header = JVcolName[i++];
								loJVIncomeTab.grConExciseTaxPay.Columns[j].Visible = true;
							}
							loJVIncomeTab.grConExciseTaxPay.Focus();
							loJVIncomeTab.grConExciseTaxPay.CurrentColumn = loJVIncomeTab.grConExciseTaxPay.Columns[0];
							AddTabItem(loJVIncomeTab, "JV Income Details");
							loJVIncomeTab.TabHeader = "JV Income Details";
							// Keeps the first tab selected after the new tab is added.
							SelectedTabIndex = 0;
						}
					}
					if (loInvRevJV != null && loInvRevJV.Count > 0)
					{
						loInvRevJVTab = new ExciseTaxPayable("brInvRevJV");
						loInvRevJVTab.lytSelection.Visibility = System.Windows.Visibility.Collapsed;
						loInvRevJVTab.grConExciseTaxPay.ItemsSource = null;
						loInvRevJVTab.grConExciseTaxPay.ItemsSource = loInvRevJV;
						loInvRevJVTab.grVwExciseTaxPay.ReportCode = "956";
						// Same scheme as the JV income tab, but starting at column 8, because the
						// reversal spec has an extra original-invoice column at index 3 that moves
						// Income Code1 to index 8.
						var InvRevJV = DeCompressor.Execute<List<string>>(paraListcontainer[10].ListItem);
						var JVcolDetails = DeCompressor.Execute<List<Dictionary<string, object>>>(paraListcontainer[11].ListItem);
						if (JVcolDetails.Count > 0)
						{
							int i = 0;
							for (int j = 8; j < InvRevJV.Count + 8; j++)
							{
								loInvRevJVTab.grConExciseTaxPay.Columns[j].Header = InvRevJV[i++];
								loInvRevJVTab.grConExciseTaxPay.Columns[j].Visible = true;
							}
							loInvRevJVTab.grConExciseTaxPay.Focus();
							loInvRevJVTab.grConExciseTaxPay.CurrentColumn = loInvRevJVTab.grConExciseTaxPay.Columns[0];
							AddTabItem(loInvRevJVTab, "Invoice Reversal JV Details");
							loInvRevJVTab.TabHeader = "Invoice Revesal JV Details";
							SelectedTabIndex = 0;
						}
					}
					if (loInTaxCrBr != null && loInTaxCrBr.Count > 0)
					{
						loInTaxCrBrTab = new ExciseTaxPayable("brInTaxCrBreakup");
						loInTaxCrBrTab.lytSelection.Visibility = System.Windows.Visibility.Collapsed;
						loInTaxCrBrTab.grConExciseTaxPay.ItemsSource = null;
						loInTaxCrBrTab.grConExciseTaxPay.ItemsSource = loInTaxCrBr;
						loInTaxCrBrTab.grVwExciseTaxPay.ReportCode = "894";
						AddTabItem(loInTaxCrBrTab, "Input Tax Credit Breakup");

					}
					if (loCanInv != null && loCanInv.Count > 0)
					{
						loCanInvTab = new ExciseTaxPayable("brCanInv");
						loCanInvTab.lytSelection.Visibility = System.Windows.Visibility.Collapsed;
						loCanInvTab.grConExciseTaxPay.ItemsSource = null;
						loCanInvTab.grConExciseTaxPay.ItemsSource = loCanInv;
						loCanInvTab.grVwExciseTaxPay.ReportCode = "989";
						AddTabItem(loCanInvTab, "Cancel Invoice");

					}

					if (lstB2cDtsls != null && lstB2cDtsls.Count > 0)
					{
						// B2C rows are shown in a grid created in code; the explicit branch of
						// gridColumnGenerator builds the columns on that grid instead of this
						// control's own grid.
						_GrpB2CDetails = new LayoutGroup();
						_grdB2cDtls = new GridControl();
						var tableView = new AppControls.EvraNex();
						_grdB2cDtls.View = tableView;
						gridColumnGenerator("B2CDetails", _grdB2cDtls);
						_grdB2cDtls.ItemsSource = lstB2cDtsls;
						_GrpB2CDetails.Children.Add(_grdB2cDtls);
						(_grdB2cDtls.View as EvraNex).ReportCode = "1026";
						AddTabItem(_GrpB2CDetails, "B2C Details");
					}
					if (lstFinQRCode != null && lstFinQRCode.Count > 0)
					{
						loFinQRCdTab = new ExciseTaxPayable("brFinQRCode");
						loFinQRCdTab.lytSelection.Visibility = System.Windows.Visibility.Collapsed;
						loFinQRCdTab.grConExciseTaxPay.ItemsSource = null;
						loFinQRCdTab.grConExciseTaxPay.ItemsSource = lstFinQRCode;
						loFinQRCdTab.grVwExciseTaxPay.ReportCode = "1066";
						AddTabItem(loFinQRCdTab, "Finance QR Code");

					}
					if (lstContractQRCode != null && lstContractQRCode.Count > 0)
					{
						// The contract QR tab uses "brContQRBillGen", which shares the finance QR
						// column set but has its own title.
						loContQRCdTab = new ExciseTaxPayable("brContQRBillGen");
						loContQRCdTab.lytSelection.Visibility = System.Windows.Visibility.Collapsed;
						loContQRCdTab.grConExciseTaxPay.ItemsSource = null;
						loContQRCdTab.grConExciseTaxPay.ItemsSource = lstContractQRCode;
						loContQRCdTab.grVwExciseTaxPay.ReportCode = "1067";
						AddTabItem(loContQRCdTab, "Contract QR Code");

					}
				}

			}
		}
		/// <summary>
		/// Binds the excise rows to this instance's grid and keeps the reply's zip name in FileName
		/// for the later print request; an error or empty reply leaves the grid unchanged.
		/// </summary>
		void mReport_getExciseTaxPayableCompleted(object sender, getExciseTaxPayableCompletedEventArgs e)
		{

			base.IsLoading = false;
			lstExcise = new List<ExciseTaxPayableSC>();
			mReport.getExciseTaxPayableCompleted -= mReport_getExciseTaxPayableCompleted;
			if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ExciseTaxPayableSC>>(e.Result, out lstExcise,
						true))
			{

				if (lstExcise != null && lstExcise.Count > 0)
				{
					FileName = e.Result.ZipName;
					grConExciseTaxPay.ItemsSource = null;
					grConExciseTaxPay.ItemsSource = lstExcise;

				}
				
			}
		}
		#endregion
		#region grdMainValuation_Load
		/// <summary>
		/// Grids the column generator.
		/// </summary>
		public void gridColumnGenerator(string vOptionName ="", GridControl vGridControl = null)
		{
			// Builds the grid columns from six pipe-separated strings. Given an option name and a
			// grid, it targets that grid; otherwise it picks the column set by tcOption and
			// targets this control's grid.
			grdColumnGenerate = new SearchBox();
			// Only "B2CDetails" fills the specs in this branch. Because the spec fields are nulled
			// at the end of every call, any other name reaches Generate with null specs.
			if (!string.IsNullOrWhiteSpace(vOptionName) && vGridControl != null )
			{
				if (vOptionName =="B2CDetails")
				{
					// Each spec string lists its columns in the same order, so the k-th entries
					// all describe one column. For example, the first B2C column has header "Place
					// Supply", field CPLACEOFSUPPLY, type C, width 200, visible Y and summary N.
					// Adding or moving a column means editing all six strings at the same
					// position.
					lcFieldHeader = "Place Supply|Brok.|Excl. Brok.|Incl. CGST|Incl. SGST|Incl. IGST|Incl. UGST|Incl. Stamp|Incl. Other|Incl. STT|Net Brok.|Pro. Fee|Other Charges|S Tax Others|GST Applicable|CGST %|SGST %|IGST %|UGST %|CGST Payable|SGST Payable|IGST Payable|UGST Payable|Chg.CGST payable|Chg.SGST payable|Chg.IGST payable|Chg.UGST payable";
					lcFieldName = "CPLACEOFSUPPLY|NBROKERAGE|NEXCLBROKERAGE|NINCLCGST|NINCLSGST|NINCLIGST|NINCLUGST|NINCLSTAMP|NINCLOTHER|NINCLSTT|NNETBROK|NPROFEE|NOTHERCHARGES|NSTAXONOTHERS|NGSTAPPLICABLE|NCGSTPERCENT|NSGSTPERCENT|NIGSTPERCENT|NUGSTPERCENT|NCGSTPAYABLE|NSGSTPAYABLE|NIGSTPAYABLE|NUGSTPAYABLE|NCHGCGSTPAYABLE|NCHGSGSTPAYABLE|NCHGIGSTPAYABLE|NCHGUGSTPAYABLE";
					lcDataType = "C|N|N|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
					lnColumnWidth = "200|90|90|90|90|90|90|90|90|90|90|90|90|90|90|60|60|60|60|90|90|90|90|90|90|90|90";
					lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
					lcColumnSummary = "N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y";
				}
				
				grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, vGridControl);
			}
			else
			{
				if (tcOption == "brBrokerageD348")
				{
					// Per-date columns for the main excise screen.
					lcFieldHeader = "Tran Date|Gross Brokerage|Incl. S-Tax|Incl. Cess|Incl. KK Cess|Incl. Stamp|Incl. T.Tax|Incl. STT|Net Brokerage|Exclude Brokerage|Processing Fee|Other Income|Service Tax Applicable|Other Charges|Service Tax %|Cess %|KKC Cess %|Service Tax Payable|Cess Tax Payable|KKC Cess Tax Payable|Service Tax Payable on Other Charges|Cess Tax Payable on Other Charges|KKC Cess Tax Payable on Other Charges|S.Tax Charged|Cess charged|S.Tax Difference|Cess Difference";
					lnColumnWidth = "80|100|90|90|90|90|90|100|100|90|100|100|100|90|90|100|90|100|100|100|90|90|90|90|90|90|90";

					lcDataType = "D|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
					lcFieldName = "TRDATE|NBROKERAGE|NINCLSTAX|NINCLCESS|NINCLKKCESS|NINCLSTAMP|NINCLOTHER|NINCLSTT|NNETBROK|NEXCLBROKERAGE|NPROFEE|NOTHERCHARGES|NSTAXAPPLICABLE|NSTAXONOTHERS|NSERVICETAX|NEXCISE|NKKEXCISE|NSTAXPAYABLE|NEXCISEPAYABLE|NKKEXCISEPAYABLE|NCHGSTAXPAYABLE|NCHGEXCISEPAYABLE|NCHGKKEXCISEPAYABLE|NTOTALSTAXAMOUNT|NTOTALCESSAMOUNT|NSTAXDIFFERENCE|NCESSDIFFERENCE";
					lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";

					lcColumnSummary = "N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
				}
				else if (tcOption == "brBrokerageD2655")
				{
					// Columns for the main GST screen; the tax columns at the front are visible,
					// and the later charge columns are marked N in lcColumnVisible.
					lcFieldHeader = "Tran Date|Gross Brokerage|Incl. CGST|Incl. SGST|Incl. IGST|Incl. UGST|Incl. Stamp|Incl. T.Tax|Incl. STT|Net Brokerage|Exclude Brokerage|Processing Fee|Other Income|GST Tax Applicable|Other Charges|CGST %|SGST %|IGST %|UGST %|CGST On Brok Payable |SGST On Brok Payable|IGST On Brok Payable|UGST On Brok Payable|CGST On Charges Payable|SGST  On Charges Payable|IGST  On Charges Payable|UGST  On Charges Payable|Total CGST Charged|Total SGST Charged|Total IGST Charged|Total UGST Charged|CGST Diff.|SGST Diff.|IGST Diff.|UGST Diff.|CGST Brok.|SGST Brok.|IGST Brok.|UGST Brok.|CGST Income|SGST Income|IGST Income|UGST Income|Turnover Chg|Other Charges|Ser Tax Charges|Ser Tax 1 Charges|Ser Tax 2 Charges|Del To Chg|Del To 1 Chg|Cash turn Sale |Future Turn Chg|Option Turn Chg|STT Future Chg|STT Exercised |STT Exercised Prem | Cash Jobbing Turn|Der Turn + Chg.|Future Sale Turn Chg.|Option Sale Turn + Chg.|STT Trading Cash |STT Trading cash Eq ori|STT Trd Der seg|Demat chg Pur|Cash Turn Chg|Cash Jobbing Turn|Option Turn /  Chg|Cess Tax|Cash Turn Buy Chg|Demat Chg Sale|Der Turn premium Chg|Option Buy Turn + Chg|Option Sale Turn / Chg|Option Turn premimum|STT Trading Option|Option Buy Turn / Chg|Option Buy Premium Turn Chg|Future Turn Buy Chg|Option Turn Sale Pre chg|Del From Chg|Del From 1 Chg|STT Delivery Cash |Flat Contract Chg|SMS Charges|KKC Cess|Cash Jobb Turn 2 Chg|Demat Chg sale 1 |Future Turn 1 Chg|Option Turn + Chg|Option Turn Pre 2 Chg|Der turn Pre 2 GST|Der Turn + 2 Chg|Active Turn Chg|Passive Turn Chg|VAT Charges|CNF Charges|Order Charges|RMS Fees Charges|Commodity Stamp Chg|Cash Jobb Turn 3 Chg|Future Turn 3 Chg|Option Turn Pre 2 Chg|Del From 2 Chg|Del To 2 Chg|Cash Turn 2 Chg|Del From 3 Chg|Del To 3 Chg|Option Turn Premium 4 Chg|Agri Fut Turn Chg|Non Agri Fut Turn Chg|Processing Fee Chg|Physical Print Chg|Extra Trad Chg|Clearing Charge";
					lnColumnWidth = "80|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
					lcDataType = "D|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
					lcFieldName = "DTRANSACTIONDATE|NBROKERAGE|NINCLCGST|NINCLSGST|NINCLIGST|NINCLUGST|NINCLSTAMP|NINCLOTHER|NINCLSTT|NNETBROK|NEXCLBROKERAGE|NPROFEE|NOTHERCHARGES|NGSTAPPLICABLE|NSTAXONOTHERS|NCGSTPERCENT|NSGSTPERCENT|NIGSTPERCENT|NUGSTPERCENT|NCGSTPAYABLE|NSGSTPAYABLE|NIGSTPAYABLE|NUGSTPAYABLE|NCHGCGSTPAYABLE|NCHGSGSTPAYABLE|NCHGIGSTPAYABLE|NCHGUGSTPAYABLE|NTOTALCGSTAMOUNT|NTOTALSGSTAMOUNT|NTOTALIGSTAMOUNT|NTOTALUGSTAMOUNT|NCGSTDIFF|NSGSTDIFF|NIGSTDIFF|NUGSTDIFF|NCGSTAPPLICABLE|NSGSTAPPLICABLE|NIGSTAPPLICABLE|NUGSTAPPLICABLE|NCGSTINCOME|NSGSTINCOME|NIGSTINCOME|NUGSTINCOME|NTURNGSTAPPLY|NOTHERGSTAPPLY|NBROKGSTAPPLY|NBROKGSTAPPLY1|NBROKGSTAPPLY2|NDELTOGSTAPPLY|NDELTO1GSTAPPLY|NCASHTURNSALEGSTAPPLY|NFUTTURNGSTAPPLY|NOPTTURNGSTAPPLY|NSTTTRDFUTUREGSTAPPLY|NSTTEXERCISEDGSTAPPLY|NSTTEXERPREMGSTAPPLY|NCASHJOBBTURNGSTAPPLY|NDERTURNPRICEPLUSGSTAPPLY|NFUTTURNSELLGSTAPPLY|NOPTIONSELLPRICEPLUSGSTAPPLY|NSTTTRADINGCASHGSTAPPLY|NSTTTRADINGCASHEQGSTAPPLY|NSTTTRDINGDERSEGGSTAPPLY|NDEMATCHGPURGSTAPPLY|NCASHTURNOVERGSTAPPLY|NCASHJOBTURNOVERGSTAPPLY|NOPTIONTURNPRICEGSTAPPLY|NCESSTAXAPPLYGSTAPPLY|NCASHTURNBUYGSTAPPLY|NDEMATCHGSALEGSTAPPLY|NDERTURNOVERPREGSTAPPLY|NOPTIONBUYTURNPRPLUSGSTAPPLY|NOPTIONSALETURNPRICEGSTAPPLY|NOPTIONTURNPREMIUMGSTAPPLY|NSTTTRADINGOPTIONGSTAPPLY|NOPTIONBUYTURNPRICEGSTAPPLY|NOPTIONBUYTURNPREMIUMGSTAPPLY|NFUTURNOVERBUYGSTAPPLY|NOPTIONTURNSALEPREGSTAPPLY|NDELFROMGSTAPPLY|NDELFROM1GSTAPPLY|NSTTDELIVERYCASHGSTAPPLY|NFLATCHARGESGSTAPPLY|NSMSCHARGESGSTAPPLY|NKKCESSGSTAPPLY|NCASHJOBBTURN2GSTAPPLY|NDEMATCHGSALE1GSTAPPLY|NFUTURETURNOVER1GSTAPPLY|NOPTIONTURNPRICEPLUSGSTAPPLY|NOPTIONTURNPREMIUM2GSTAPPLY|NDERTURNPREMIUM2GSTAPPLY|NDERTURNPRICEPLUS2GSTAPPLY|NACTIVETURNOVERGSTAPPLY|NPASSIVETURNOVERGSTAPPLY|NVATCHARGESGSTAPPLY|NCNFCHARGEGSTAPPLY|NORDERCHARGGSTAPPLY|NRMSFEEGSTAPPLY|NCOMMODITYSTAMPGSTAPPLY|NCASHJOBBTURN3GSTAPPLY|NFUTTURN3GSTAPPLY|NOPTIONTURNPREMIUMGSTAPPLY2|NDELIVERYFROM2GSTAPPLY|NDELIVERY2GSTAPPLY|NCASHTURNOVER2GSTAPPLY|NDELFROM3GSTAPPLY|NDELTO3GSTAPPLY|NOPTIONTURNPREMIUM4GSTAPPLY|NAGREEFUTTURNGSTAPPLY|NNONAGREETURNGSTAPPLY|NPROCESSINGFEEGSTAPPLY|NPHYSICALPRINTGSTAPPLY|NEXTRDCHARGEGSTAPPLY|NCLEARINGCHARGEGSTAPPLY";
					lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
					lcColumnSummary = "N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
				}
				else if (tcOption == "brGSTTaxPayableZoom")
				{
					// Zoom tab columns for client rows, with the hierarchy code and name columns
					// near the end hidden.
					lcFieldHeader = "Tran Date|Client Code|Client Name|Invoice No|Client GST No.|GST number|Client State|GST Payable State|Gross Brokerage|Incl. CGST|Incl. SGST|Incl. IGST|Incl. UGST|Incl. Stamp|Incl. T.Tax|Incl. STT|Net Brokerage|Exclude Brokerage|Processing Fee|Other Income|GST Tax Applicable|Other Charges|CGST %|SGST %|IGST %|UGST %|CGST On Brok Payable |SGST On Brok Payable|IGST On Brok Payable|UGST On Brok Payable|CGST On Charges Payable|SGST On Charges Payable|IGST On Charges Payable|UGST On Charges Payable|Total CGST Charged|Total SGST Charged|Total IGST Charged|Total UGST Charged|CGST Diff.|SGST Diff.|IGST Diff.|UGST Diff.|Branch Code|Branch Name|Family Code|Family Name|Sub Group Code|Terminal Code|Sub Family|Sub Family Name|Dealer Code|Dealer Name|Teamleader Code|Teamleader Name|Introducer Code|Introducer Name|Relationship Code|Relationship Name|Ro Code|Ro Name|Zo Code|Zo Name|National Head Code|National Head Name|Regional Head Code|Regional Head Name|Regional Manager Code|Regional Manager Name|Area Manager Code|Area Manager Name|Branch Manager Code|Branch Manager Name|Cluster Head Code|Cluster Head Name|Team Manager Code|Team Manager Name|CGST Income|SGST Income|IGST Income|UGST Income";
					lnColumnWidth = "80|90|220|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|100|90|100|90|100|90|100|90|100|90|100|90|100|90|100|90|100|90|100|90|100|90|100|90|100|90|100|90|100|90|100|90|100|90|90|90|90";
					lcDataType = "D|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2";
					lcFieldName = "DTRANSACTIONDATE|CCLIENTCODE|CCLIENTNAME|CINVOICENUMBER|cClientgstnumber|CGSTNUMBER|CCLIENTSTATE|cGstPayablestate|NBROKERAGE|NINCLCGST|NINCLSGST|NINCLIGST|NINCLUGST|NINCLSTAMP|NINCLOTHER|NINCLSTT|NNETBROK|NEXCLBROKERAGE|NPROFEE|NOTHERCHARGES|NGSTAPPLICABLE|NSTAXONOTHERS|NCGSTPERCENT|NSGSTPERCENT|NIGSTPERCENT|NUGSTPERCENT|NCGSTPAYABLE|NSGSTPAYABLE|NIGSTPAYABLE|NUGSTPAYABLE|NCHGCGSTPAYABLE|NCHGSGSTPAYABLE|NCHGIGSTPAYABLE|NCHGUGSTPAYABLE|NTOTALCGSTAMOUNT|NTOTALSGSTAMOUNT|NTOTALIGSTAMOUNT|NTOTALUGSTAMOUNT|NCGSTDIFF|NSGSTDIFF|NIGSTDIFF|NUGSTDIFF|CBRANCHCODE|CBRANCHNAME|CFAMILYCODE|CFAMILYNAME|CSUBGROUPCODE|CTERMINALCODE|CSUBFAMILY|CSUBFAMILYNAME|CDEALERCODE|CDEALERNAME|CTEAMLEADERCODE|CTEAMLEADERNAME|CINTRODUCERCODE|CINTRODUCERNAME|CRELATIONSHIPCODE|CRELATIONSHIPNAME|CROCODE|CRONAME|CZOCODE|CZONAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANGERCODE|CTEAMMANAGERNAME|NCGSTINCOME|NSGSTINCOME|NIGSTINCOME|NUGSTINCOME";
					lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
					lcColumnSummary = "N|Y|Y|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y";
				}
				else if (tcOption == "brExtraGSTTaxPayable")
				{
					lcFieldHeader = "GST Number|Mini Invoice No|Max Invoice No|Gross Brokerage|Incl. CGST|Incl. SGST|Incl. IGST|Incl. UGST|Incl. Stamp|Incl. T.Tax|Incl. STT|Net Brokerage|Exclude Brokerage|Processing Fee|Other Income|GST Tax Applicable|Other Charges|CGST %|SGST %|IGST %|UGST %|CGST On Brok Payable |SGST On Brok Payable|IGST On Brok Payable|UGST On Brok Payable|CGST On Charges Payable|SGST On Charges Payable|IGST On Charges Payable|UGST On Charges Payable|Input CGST Cr.|Input SGST Cr.|Input IGST Cr.|Input UGST Cr.|Rev. CGST Calc|Rev. SGST Calc|Rev. IGST Calc|Rev. UGST Calc";
					lnColumnWidth = "80|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
					lcDataType = "C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
					lcFieldName = "CGSTNUMBER|CMININVOICENUMBER|CMAXINVOICENUMBER|NBROKERAGE|NINCLCGST|NINCLSGST|NINCLIGST|NINCLUGST|NINCLSTAMP|NINCLOTHER|NINCLSTT|NNETBROK|NEXCLBROKERAGE|NPROFEE|NOTHERCHARGES|NGSTAPPLICABLE|NSTAXONOTHERS|NCGSTPERCENT|NSGSTPERCENT|NIGSTPERCENT|NUGSTPERCENT|NCGSTPAYABLE|NSGSTPAYABLE|NIGSTPAYABLE|NUGSTPAYABLE|NCHGCGSTPAYABLE|NCHGSGSTPAYABLE|NCHGIGSTPAYABLE|NCHGUGSTPAYABLE|NINPUTCGSTCREDIT|NINPUTSGSTCREDIT|NINPUTIGSTCREDIT|NINPUTUGSTCREDIT|NREVCGSTCALC|NREVSGSTCALC|NREVIGSTCALC|NREVUGSTCALC";
					lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
					lcColumnSummary = "N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";

				}
				else if (tcOption == "brExtraGSTSegTaxPayable")
				{
					lcFieldHeader = "GST Number|Clear Exchange|Mini Invoice No|Max Invoice No|Gross Brokerage|Incl. CGST|Incl. SGST|Incl. IGST|Incl. UGST|Incl. Stamp|Incl. T.Tax|Incl. STT|Net Brokerage|Exclude Brokerage|Processing Fee|Other Income|GST Tax Applicable|Other Charges|CGST %|SGST %|IGST %|UGST %|CGST On Brok Payable |SGST On Brok Payable|IGST On Brok Payable|UGST On Brok Payable|CGST On Charges Payable|SGST On Charges Payable|IGST On Charges Payable|UGST On Charges Payable|Input CGST Cr.|Input SGST Cr.|Input IGST Cr.|Input UGST Cr.|Rev. CGST Calc|Rev. SGST Calc|Rev. IGST Calc|Rev. UGST Calc";
					lnColumnWidth = "80|50|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
					lcDataType = "C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
					lcFieldName = "CGSTNUMBER|cClearexchange|CMININVOICENUMBER|CMAXINVOICENUMBER|NBROKERAGE|NINCLCGST|NINCLSGST|NINCLIGST|NINCLUGST|NINCLSTAMP|NINCLOTHER|NINCLSTT|NNETBROK|NEXCLBROKERAGE|NPROFEE|NOTHERCHARGES|NGSTAPPLICABLE|NSTAXONOTHERS|NCGSTPERCENT|NSGSTPERCENT|NIGSTPERCENT|NUGSTPERCENT|NCGSTPAYABLE|NSGSTPAYABLE|NIGSTPAYABLE|NUGSTPAYABLE|NCHGCGSTPAYABLE|NCHGSGSTPAYABLE|NCHGIGSTPAYABLE|NCHGUGSTPAYABLE|NINPUTCGSTCREDIT|NINPUTSGSTCREDIT|NINPUTIGSTCREDIT|NINPUTUGSTCREDIT|NREVCGSTCALC|NREVSGSTCALC|NREVIGSTCALC|NREVUGSTCALC";
					lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
					lcColumnSummary = "N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";

				}

				else if (tcOption == "brExtraIGSTPayable")
				{
					lcFieldHeader = "GST Number|Client State|GST Payable State|Gross Brokerage|Incl. CGST|Incl. SGST|Incl. IGST|Incl. UGST|Incl. Stamp|Incl. T.Tax|Incl. STT|Net Brokerage|Exclude Brokerage|Processing Fee|Other Income|GST Tax Applicable|Other Charges|CGST %|SGST %|IGST %|UGST %|CGST On Brok Payable |SGST On Brok Payable|IGST On Brok Payable|UGST On Brok Payable|CGST On Charges Payable|SGST On Charges Payable|IGST On Charges Payable|UGST On Charges Payable|Input CGST Cr.|Input SGST Cr.|Input IGST Cr.|Input UGST Cr.|Rev. CGST Calc|Rev. SGST Calc|Rev. IGST Calc|Rev. UGST Calc";
					lnColumnWidth = "80|120|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
					lcDataType = "C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
					lcFieldName = "CGSTNUMBER|CCLIENTSTATE|cGstPayablestate|NBROKERAGE|NINCLCGST|NINCLSGST|NINCLIGST|NINCLUGST|NINCLSTAMP|NINCLOTHER|NINCLSTT|NNETBROK|NEXCLBROKERAGE|NPROFEE|NOTHERCHARGES|NGSTAPPLICABLE|NSTAXONOTHERS|NCGSTPERCENT|NSGSTPERCENT|NIGSTPERCENT|NUGSTPERCENT|NCGSTPAYABLE|NSGSTPAYABLE|NIGSTPAYABLE|NUGSTPAYABLE|NCHGCGSTPAYABLE|NCHGSGSTPAYABLE|NCHGIGSTPAYABLE|NCHGUGSTPAYABLE|NINPUTCGSTCREDIT|NINPUTSGSTCREDIT|NINPUTIGSTCREDIT|NINPUTUGSTCREDIT|NREVCGSTCALC|NREVSGSTCALC|NREVIGSTCALC|NREVUGSTCALC";
					lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
					lcColumnSummary = "N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";

				}
				else if (tcOption == "brRevInpCr")
				{
					// Reverse input credit columns per voucher; the hierarchy code and address
					// columns are hidden.
					lcFieldHeader = "Tran. Date|Client Code|Client Name|GST State Code|GST State |Voucher No.|HSN/SAC Code|Voucher Amt.|Invoice #|Invoice dt|Br. Code|Family Code|Sub Grp. Code|Terminal Code|Sub Family|Dealer Code|Team Leader Code|Introducer Code|Relationship Code|Total CGST Amt.|Total SGST Amt.|Total IGST Amt.|Total UGST Amt.|GST No|Address 1|Address 2|Address 3|State|City|Pincode|Country|Total TDS|Total Taxable Amount|Total Voucher Credit";
					lnColumnWidth = "90|90|180|110|110|100|100|100|80|100|60|60|60|60|60|60|60|60|60|90|90|90|90|90|150|150|150|100|100|70|100|90|90|90";
					lcDataType = "D|C|C|C|C|C|C|N2|C|D|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|C|C|C|C|C|C|N|C|N|N|N";
					lcFieldName = "DTRANSACTIONDATE|CCLIENTCODE|CCLIENTNAME|CGSTSTATECODE|CGSTSTATE|CVOUCHERNUMBER|CHSNSACCODE|NVOUCHERAMOUNT|CINVOICENUMBER|DINVOICEDATE|CBRANCHCODE|CFAMILYCODE|CSUBGROUPCODE|CTERMINALCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADERCODE|CINTRODUCERCODE|CRELATIONSHIPCODE|NTOTALCGSTAMOUNT|NTOTALSGSTAMOUNT|NTOTALIGSTAMOUNT|NTOTALUGSTAMOUNT|CGSTNO|CADDRESS1|CADDRESS2|CADDRESS3|CSTATE|CCITY|NPINCODE|CCOUNTRY|NTOTALTDS|nTotalTaxableamount|nTotalcreditamt";
					lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y";
					lcColumnSummary = "N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y";
				}
				else if (tcOption == "brClientDetails")
				{
					lcFieldHeader = "Tran Date|Client Code|Client Name|Contract No.|Invoice No|Client GST No.|GST number|Client State|GST Payable State|Gross Brokerage|Incl. CGST|Incl. SGST|Incl. IGST|Incl. UGST|Incl. Stamp|Incl. T.Tax|Incl. STT|Net Brokerage|Exclude Brokerage|Processing Fee|Other Income|GST Tax Applicable|Other Charges|CGST %|SGST %|IGST %|UGST %|CGST On Brok Payable |SGST On Brok Payable|IGST On Brok Payable|UGST On Brok Payable|CGST On Charges Payable|SGST On Charges Payable|IGST On Charges Payable|UGST On Charges Payable|Total CGST Charged|Total SGST Charged|Total IGST Charged|Total UGST Charged|CGST Diff.|SGST Diff.|IGST Diff.|UGST Diff.|Branch Code|Branch Name|Family Code|Family Name|Sub Group Code|Terminal Code|Sub Family|Sub Family Name|Dealer Code|Dealer Name|Teamleader Code|Teamleader Name|Introducer Code|Introducer Name|Relationship Code|Relationship Name|Ro Code|Ro Name|Zo Code|Zo Name|National Head Code|National Head Name|Regional Head Code|Regional Head Name|Regional Manager Code|Regional Manager Name|Area Manager Code|Area Manager Name|Branch Manager Code|Branch Manager Name|Cluster Head Code|Cluster Head Name|Team Manager Code|Team Manager Name|Turnover Chg|Other Charges|Ser Tax Charges|Ser Tax 1 Charges|Ser Tax 2 Charges|Del To Chg|Del To 1 Chg|Cash turn Sale |Future Turn Chg|Option Turn Chg|STT Future Chg|STT Exercised |Cash Jobbing Turn|Der Turn + Chg.|Future Sale Turn Chg.|Option Sale Turn + Chg.|STT Trading Cash |STT Trading cash Eq ori|STT Trd Der seg|Demat chg Pur|Cash Turn Chg|Cash Jobbing Turn|Option Turn /  Chg|Cess Tax|Cash Turn Buy Chg|Demat Chg Sale|Der Turn premium Chg|Option Buy Turn + Chg|Option Sale Turn / Chg|Option Turn premimum|STT Trading Option|Option Buy Turn / Chg|Option Buy Premium Turn Chg|Future Turn Buy Chg|Option Turn Sale Pre chg|Del From Chg|Del From 1 Chg|STT Delivery Cash |Flat Contract Chg|SMS Charges|KKC Cess|Cash Jobb Turn 2 Chg|Demat Chg sale 1 |Future Turn 1 Chg|Option Turn + Chg|Option Turn Pre 2 Chg|Der turn Pre 2 GST|Der Turn + 2 Chg|Active Turn Chg|Passive Turn Chg|VAT Charges|CNF Charges|Order Charges|RMS Fees Charges|Commodity Stamp Chg|Cash Jobb Turn 3 Chg|Future Turn 3 Chg|Option Turn Pre 2 Chg|Del From 2 Chg|Del To 2 Chg|Cash Turn 2 Chg|Del From 3 Chg|Del To 3 Chg|Option Turn Premium 4 Chg|Agri Fut Turn Chg|Non Agri Fut Turn Chg|Processing Fee Chg|Physical Print Chg|Extra Trad Chg|Clearing Charge|Place of Supply";
					lnColumnWidth = "80|90|220|100|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|100|90|100|90|100|90|100|90|100|90|100|90|100|90|100|90|100|90|100|90|100|90|100|90|100|90|100|90|100|90|100|90|100|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
					lcDataType = "D|C|C|N|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C";
					lcFieldName = "DTRANSACTIONDATE|CCLIENTCODE|CCLIENTNAME|NCONTRACTNUMBER|CINVOICENUMBER|cClientgstnumber|CGSTNUMBER|CCLIENTSTATE|cGstPayablestate|NBROKERAGE|NINCLCGST|NINCLSGST|NINCLIGST|NINCLUGST|NINCLSTAMP|NINCLOTHER|NINCLSTT|NNETBROK|NEXCLBROKERAGE|NPROFEE|NOTHERCHARGES|NGSTAPPLICABLE|NSTAXONOTHERS|NCGSTPERCENT|NSGSTPERCENT|NIGSTPERCENT|NUGSTPERCENT|NCGSTPAYABLE|NSGSTPAYABLE|NIGSTPAYABLE|NUGSTPAYABLE|NCHGCGSTPAYABLE|NCHGSGSTPAYABLE|NCHGIGSTPAYABLE|NCHGUGSTPAYABLE|NTOTALCGSTAMOUNT|NTOTALSGSTAMOUNT|NTOTALIGSTAMOUNT|NTOTALUGSTAMOUNT|NCGSTDIFF|NSGSTDIFF|NIGSTDIFF|NUGSTDIFF|CBRANCHCODE|CBRANCHNAME|CFAMILYCODE|CFAMILYNAME|CSUBGROUPCODE|CTERMINALCODE|CSUBFAMILY|CSUBFAMILYNAME|CDEALERCODE|CDEALERNAME|CTEAMLEADERCODE|CTEAMLEADERNAME|CINTRODUCERCODE|CINTRODUCERNAME|CRELATIONSHIPCODE|CRELATIONSHIPNAME|CROCODE|CRONAME|CZOCODE|CZONAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANGERCODE|CTEAMMANAGERNAME|NTURNGSTAPPLY|NOTHERGSTAPPLY|NBROKGSTAPPLY|NBROKGSTAPPLY1|NBROKGSTAPPLY2|NDELTOGSTAPPLY|NDELTO1GSTAPPLY|NCASHTURNSALEGSTAPPLY|NFUTTURNGSTAPPLY|NOPTTURNGSTAPPLY|NSTTTRDFUTUREGSTAPPLY|NSTTEXERCISEDGSTAPPLY|NCASHJOBBTURNGSTAPPLY|NDERTURNPRICEPLUSGSTAPPLY|NFUTTURNSELLGSTAPPLY|NOPTIONSELLPRICEPLUSGSTAPPLY|NSTTTRADINGCASHGSTAPPLY|NSTTTRADINGCASHEQGSTAPPLY|NSTTTRDINGDERSEGGSTAPPLY|NDEMATCHGPURGSTAPPLY|NCASHTURNOVERGSTAPPLY|NCASHJOBTURNOVERGSTAPPLY|NOPTIONTURNPRICEGSTAPPLY|NCESSTAXAPPLYGSTAPPLY|NCASHTURNBUYGSTAPPLY|NDEMATCHGSALEGSTAPPLY|NDERTURNOVERPREGSTAPPLY|NOPTIONBUYTURNPRPLUSGSTAPPLY|NOPTIONSALETURNPRICEGSTAPPLY|NOPTIONTURNPREMIUMGSTAPPLY|NSTTTRADINGOPTIONGSTAPPLY|NOPTIONBUYTURNPRICEGSTAPPLY|NOPTIONBUYTURNPREMIUMGSTAPPLY|NFUTURNOVERBUYGSTAPPLY|NOPTIONTURNSALEPREGSTAPPLY|NDELFROMGSTAPPLY|NDELFROM1GSTAPPLY|NSTTDELIVERYCASHGSTAPPLY|NFLATCHARGESGSTAPPLY|NSMSCHARGESGSTAPPLY|NKKCESSGSTAPPLY|NCASHJOBBTURN2GSTAPPLY|NDEMATCHGSALE1GSTAPPLY|NFUTURETURNOVER1GSTAPPLY|NOPTIONTURNPRICEPLUSGSTAPPLY|NOPTIONTURNPREMIUM2GSTAPPLY|NDERTURNPREMIUM2GSTAPPLY|NDERTURNPRICEPLUS2GSTAPPLY|NACTIVETURNOVERGSTAPPLY|NPASSIVETURNOVERGSTAPPLY|NVATCHARGESGSTAPPLY|NCNFCHARGEGSTAPPLY|NORDERCHARGGSTAPPLY|NRMSFEEGSTAPPLY|NCOMMODITYSTAMPGSTAPPLY|NCASHJOBBTURN3GSTAPPLY|NFUTTURN3GSTAPPLY|NOPTIONTURNPREMIUMGSTAPPLY2|NDELIVERYFROM2GSTAPPLY|NDELIVERY2GSTAPPLY|NCASHTURNOVER2GSTAPPLY|NDELFROM3GSTAPPLY|NDELTO3GSTAPPLY|NOPTIONTURNPREMIUM4GSTAPPLY|NAGREEFUTTURNGSTAPPLY|NNONAGREETURNGSTAPPLY|NPROCESSINGFEEGSTAPPLY|NPHYSICALPRINTGSTAPPLY|NEXTRDCHARGEGSTAPPLY|NCLEARINGCHARGEGSTAPPLY|CPLACEOFSUPPLY";
					lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
					lcColumnSummary = "N|Y|Y|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
				}
				else if (tcOption == "brJVIncome")
				{
					// Income Code1 to Income Code20 sit at indices 7 to 26 and start hidden;
					// mReport_getGSTTaxPayableCompleted renames and shows as many of them as the
					// reply has names.
					lcFieldHeader = "Account Code|Account Name|Invoice No.|Branch Code|Invoice Date|Client State|Client GST No.|Income Code1|Income Code2|Income Code3|Income Code4|Income Code5|Income Code6|Income Code7|Income Code8|Income Code9|Income Code10|Income Code11|Income Code12|Income Code13|Income Code14|Income Code15|Income Code16|Income Code17|Income Code18|Income Code19|Income Code20|Invoice Amt.|CGST Amt.|SGST Amt.|IGST Amt.|UGST Amt.|Journal Type";
					lnColumnWidth = "90|200|150|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|70";
					lcDataType = "C|C|C|C|D|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|C";
					lcFieldName = "CACCOUNTCODE|CACCOUNTNAME|NINVOICENUMBER|CBRANCHCODE|DINVOICEDATE|CCLIENTSTATE|CCLIENTGSTNO|CINCOMECODE1|CINCOMECODE2|CINCOMECODE3|CINCOMECODE4|CINCOMECODE5|CINCOMECODE6|CINCOMECODE7|CINCOMECODE8|CINCOMECODE9|CINCOMECODE10|CINCOMECODE11|CINCOMECODE12|CINCOMECODE13|CINCOMECODE14|CINCOMECODE15|CINCOMECODE16|CINCOMECODE17|CINCOMECODE18|CINCOMECODE19|CINCOMECODE20|NINCOMEAMOUNT|NCGSTAMOUNT|NSGSTAMOUNT|NIGSTAMOUNT|NUGSTAMOUNT|cJvtype";
					lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|N";
					lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
				}
				else if (tcOption == "brInvRevJV")
				{
					// Like the JV income set plus an original-invoice column at index 3, which
					// moves Income Code1 to index 8, the offset the reversal tab uses.
					lcFieldHeader = "Account Code|Account Name|Invoice No.|Orignal Invoice #|Branch Code|Invoice Date|Client State|Client GST No.|Income Code1|Income Code2|Income Code3|Income Code4|Income Code5|Income Code6|Income Code7|Income Code8|Income Code9|Income Code10|Income Code11|Income Code12|Income Code13|Income Code14|Income Code15|Income Code16|Income Code17|Income Code18|Income Code19|Income Code20|Invoice Amt.|CGST Amt.|SGST Amt.|IGST Amt.|UGST Amt.|Journal Type";
					lnColumnWidth = "90|200|150|120|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|70";
					lcDataType = "C|C|C|N|C|D|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|C";
					lcFieldName = "CACCOUNTCODE|CACCOUNTNAME|NINVOICENUMBER|nRevInvoicenumber|CBRANCHCODE|DINVOICEDATE|CCLIENTSTATE|CCLIENTGSTNO|CINCOMECODE1|CINCOMECODE2|CINCOMECODE3|CINCOMECODE4|CINCOMECODE5|CINCOMECODE6|CINCOMECODE7|CINCOMECODE8|CINCOMECODE9|CINCOMECODE10|CINCOMECODE11|CINCOMECODE12|CINCOMECODE13|CINCOMECODE14|CINCOMECODE15|CINCOMECODE16|CINCOMECODE17|CINCOMECODE18|CINCOMECODE19|CINCOMECODE20|NINCOMEAMOUNT|NCGSTAMOUNT|NSGSTAMOUNT|NIGSTAMOUNT|NUGSTAMOUNT|cJvtype";
					lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|N";
					lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
				}
				else if (tcOption == "brInTaxCrBreakup")
				{
					lcFieldHeader = "Account Code|Account Name|Branch Code|Branch Name|JV Date|JV No.|Client GST No.|Client State|GST Payable State|Firm GST No.|Firm State|Debit Code|Debit Name|Voucher Amt.|CGST Amt.|SGST Amt.|IGST Amt.|UGST Amt.|Invoice No.|Invoice Date";
					lnColumnWidth = "90|200|90|200|90|150|120|110|120|110|100|100|150|100|100|100|100|100|80|80";
					lcDataType = "C|C|C|C|D|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|C|D";
					lcFieldName = "AccountCode|AccountName|cBrCode|cBrName|Jvdate|Jvnumber|cClientGstno|cClientState|cGstPayablestate|cFirmGstno|cfirmstate|cDebitcode|cDebitname|nVOucheramt|nCgstamt|nSgstamt|nIgstamt|nUgstamt|Cinvoicenumber|Dinvoicedate";
					lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
					lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
				}
				else if (tcOption == "brCanInv")
				{
					lcFieldHeader = "Client Code|Client Name|Scrip Code|Scrip Name|Exch|Book Type Code|Book Type|Settlement|Contract No|Invoice No|Institutional Marker|Order No";
					lnColumnWidth = "100|200|100|150|70|70|120|100|100|100|100|100";
					lcDataType = "C|C|C|C|C|C|C|N|N|N|N|C";
					lcFieldName = "CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|CEXCHCODE|CBOOKTYPECODE|CBOOKTYPE|NSETTLEMENT|NCONTRACTNO|NINVOICENUMBER|NINSTITUTIONALMARKER|CORDERNUMBER";
					lcColumnVisible = "Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y";
					lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N";
				}
				else if (tcOption == "brFinQRCode" || tcOption == "brContQRBillGen")
				{
					// Shared by the finance and contract QR tabs; only the last column is hidden.
					lcFieldHeader = "Tax Code|Cancel Reason|Cancel Remarks|Supply Type|Document Category|Document Type|Invoice No|Transaction Date|Revarse Charge Flag|Supplier GST No|Supplier Trade Name|Firm Creation Name|Branch Address 1|Branch Address 2|Branch Address 3|Branch Pincode|Supplier State Code|Supplier Phone|Supplier Email|Client GST No|Customer Trade Name|Client Name|Client Address 1|Client Address 2|Client State|Client Pincode|Customer State Code|GST Payable State|Item Serial|IS Service|CHSN Code|Taxable Amt|Taxable Amt 1|Taxable Amt 3|IGST %|IGST Amt|CGST %|CGST Amt|SGST %|SGST Amt|Total Amt|Taxable Amt 2|IGST Amt 1|CGST Amt 2|SGST Amt 3|Total Amt 2|Tran. Date 1|Tran. Date 2|Return Period|Name as Per PAN";
					lcFieldName = "CTAXCODE|CCANCELREASON|CCANCELREMARKS|CSUPPLYTYPE|CDOCCATEGORY|CDOCTYPE|CINVOICENUMBER|DTRANSACTIONDATE|CREVCHGFLAG|CSUPPLIERGSTNUMBER|CSUPPLIERTRDNAME|TBLFIRMCREATIONNAME|BRANCH_ADDRESS1|BRANCH_ADDRESS2|BRANCH_ADDRESS3|NBRANCH_PINCODE|CSUPPLIERSTATECODE|CSUPPLIERPHONE|CSUPPLIEREMAIL|CCLIENTGSTNUMBER|CCUSTOMERTRADENAME|CCLIENTNAME|ADDRESS1|ADDRESS2|CCLIENTSTATE|PINCODE|CCUSTOMERSTATECODE|CGSTPAYABLESTATE|NITEMSERIAL|ISSERVICE|CHSNCODE|NTAXABLEAMOUNT|NTAXABLEAMOUNT1|NTAXABLEAMOUNT3|NIGSTPERCENT|NIGSTAMOUNT|NCGSTPERCENT|NCGSTAMOUNT|NSGSTPERCENT|NSGSTAMOUNT|NTOTALAMOUNT|NTAXABLEAMOUNT2|NIGSTAMOUNT1|NCGSTAMOUNT2|NSGSTAMOUNT3|NTOTALAMOUNT2|DTRANSACTIONDATE1|DTRANSACTIONDATE2|NRETURNPERIOD|cNameasPerpan";
					lcDataType = "C|C|C|C|C|C|C|D|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N0|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|D|D|C|C";
					lnColumnWidth = "80|80|100|80|90|70|80|90|60|80|150|80|100|100|100|100|100|90|120|90|150|150|120|120|90|80|90|90|80|70|80|90|90|90|60|90|60|90|60|90|90|90|90|90|90|90|90|90|90|90";
					lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N";
					lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|N|Y|N|Y|N|Y|Y|Y|Y|Y|Y|Y|N|N|N|N";
				}
				else
				{
					// Fallback set for any option not matched above, including the breakup screen.
					lcFieldHeader = "Tran Date|Client Code|Client Name|Gross Brokerage|Incl. S-Tax|Incl. Stamp|Incl. T.Tax|Incl. STT|Net Brokerage|Processing Fee|Other Income|Service Tax Applicable|Other Charges|Service Tax %|Cess %|KKC Cess %|Service Tax Payable|Cess Tax Payable|KKC Cess Tax Payable|Service Tax Payable on Other Charges|Cess Tax Payable on Other Charges|KKC Cess Tax Payable on Other Charges|S.Tax Charged|Cess charged|S.Tax Difference|Cess Difference";
					lnColumnWidth = "80|100|220|100|90|90|90|100|100|90|100|100|90|90|100|90|100|100|100|90|90|90|90|90|90|90";

					lcDataType = "D|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
					lcFieldName = "TRDATE|CCLIENTCODE|CCLIENTNAME|NBROKERAGE|NINCLSTAX|NINCLSTAMP|NINCLOTHER|NINCLSTT|NNETBROK|NPROFEE|NOTHERCHARGES|NSTAXAPPLICABLE|NSTAXONOTHERS|NSERVICETAX|NEXCISE|NKKEXCISE|NSTAXPAYABLE|NEXCISEPAYABLE|NKKEXCISEPAYABLE|NCHGSTAXPAYABLE|NCHGEXCISEPAYABLE|NCHGKKEXCISEPAYABLE|NTOTALSTAXAMOUNT|NTOTALCESSAMOUNT|NSTAXDIFFERENCE|NCESSDIFFERENCE";
					lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
					lcColumnSummary = "N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
				}
				// Generate adds the columns to this control's own grid.
				grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grConExciseTaxPay);
			}
			// Clearing the specs after use means the next call sees only the values set by its own
			// branch.
			lcFieldHeader = null;
			lnColumnWidth= null;
			lcDataType= null;
			lcFieldName= null;
			lcColumnVisible= null;
			lcColumnSummary = null;
			grdColumnGenerate = null;
		}
		#endregion

		/// <summary>
		/// Turns on the shortcut-key info panel; returns true in every case.
		/// </summary>
		private bool Info_Click()
		{
			base.ShowShortcutKeyInfo = true;
			return true;
		}

		private void ShortCutBind()
		{
			// Fills the shortcut info grid with three rows of display text, each holding an
			// action, its key and a description.
			List<tbllds> shortCuts = new List<tbllds>();
			shortCuts.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
			shortCuts.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
			shortCuts.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
			ShortcutKeyInfo.FillGrid(shortCuts, true);
			shortCuts = null;
		}
		#region Default Date
		/// <summary>
		/// Gets the details.
		/// </summary>
		private void getDetails()
		{
			// Requests the master list named by lcOption. The reply goes to
			// mClient_getDetailsForExciseCompleted, which clears IsLoading.
			IsLoading = true;
			mClient = ServiceFactory.CreateQuanevoDataClient();
			mClient.getDetailsForExciseCompleted += mClient_getDetailsForExciseCompleted;
			mClient.getDetailsForExciseAsync(lcOption);
		}
		#endregion

		private void chkExch_Unchecked(object sender, RoutedEventArgs e)
		{
			// Turning off "entire exchange" sets the flag to 0, enables the combo and loads its
			// list; RefreshCheck later reads the combo's text.
			lcOption = "Exchange";
			mysearch.lnEntireExchange = 0;
			mysearch.cboExchange.IsEnabled = true;
			getDetails();
		}

		private void chkZone_Unchecked(object sender, RoutedEventArgs e)
		{
			// Same flow as the exchange handler, for the zone combo; region and branch below
			// follow it too.
			lcOption = "Zone";
			mysearch.lnEntireZone = 0;
			mysearch.cboZone.IsEnabled = true;
			getDetails();
		}
		private void chkRegion_Unchecked(object sender, RoutedEventArgs e)
		{
			lcOption = "Region";
			mysearch.lnEntireRegion = 0;
			mysearch.cboRegion.IsEnabled = true;
			getDetails();
		}
		private void chkBranch_Unchecked(object sender, RoutedEventArgs e)
		{
			lcOption = "Branch";
			mysearch.lnEntireBranch = 0;
			mysearch.cboBranch.IsEnabled = true;
			getDetails();

		}
		/// <summary>
		/// The double-click result depends on this instance's tcOption: the main GST screen drills
		/// into one day, and the client-details screen opens the GST client detail tab; other
		/// options do nothing.
		/// </summary>
		private void grVwExciseTaxPay_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
		{
			if (tcOption == "brBrokerageD2655")
			{
				if (grConExciseTaxPay.IsValidRowHandle(grVwExciseTaxPay.FocusedRowHandle))
				{
					// Queries main option 2 with the row's date as both start and end, and tags
					// the request "DoubleClick" so the completion handler adds only the zoom tab.
					// Blank filter codes are sent as empty strings.
					var paraGSTPayable = (GSTPayableSC)grConExciseTaxPay.SelectedItem;
					IsLoading = true;

					var FP = chkFinancePosting.IsChecked == true ? 1 : 0;
					mReport = ServiceFactory.CreateMyReportsClient();
					mReport.getGSTTaxPayableCompleted += mReport_getGSTTaxPayableCompleted;
					mReport.getGSTTaxPayableAsync(2, paraGSTPayable.DTRANSACTIONDATE, paraGSTPayable.DTRANSACTIONDATE
					, mysearch.lnEntireExchange, string.IsNullOrWhiteSpace(strExchange) ? string.Empty : strExchange, "", "", mysearch.lnEntireZone, string.IsNullOrWhiteSpace(strZone) ? string.Empty : strZone, mysearch.lnEntireBranch, string.IsNullOrWhiteSpace(strBranch) ? string.Empty : strBranch, mysearch.lnEntireRegion, string.IsNullOrWhiteSpace(strRegion) ? string.Empty : strRegion, FP, "", "DoubleClick");
				}
			}
			else if (tcOption == "brClientDetails")
			{
				var paraClientDetails = grConExciseTaxPay.SelectedItem as GSTPayableSC;
				// Uses every row in the grid, not just the clicked one. It keeps rows where any of
				// the four GST differences is non-zero, then the first such row per client code.
				// For example, client A with rows (0,0,0,0) and (0,5,0,0) and client B with only
				// zero rows give one entry, for A, taken from its second row.
				var paraDelChkSC = (grConExciseTaxPay.ItemsSource as List<GSTPayableSC>).Where(z => !(z.NCGSTDIFF == 0 && z.NSGSTDIFF == 0 && z.NIGSTDIFF == 0) || z.NUGSTDIFF!= 0).GroupBy(x => x.CCLIENTCODE).Select(y => y.FirstOrDefault()).ToList();
				if (paraDelChkSC != null && paraDelChkSC.Count > 0)
				{
					var paraModMarginMoney = new List<ModMarginMoneySC>();
					foreach (GSTPayableSC oneLcMarginDet in paraDelChkSC)
					{
						var oneModMarginMoney = new ModMarginMoneySC();
						// Copies the address and contact fields of each kept row into a
						// ModMarginMoneySC for the Delchk tab.
						paraModMarginMoney.Add(new ModMarginMoneySC
						{
							CCLIENTCODE = oneLcMarginDet.CCLIENTCODE,
							CCLIENTNAME = oneLcMarginDet.CCLIENTNAME,
							CADDRESS1 = oneLcMarginDet.CADDRESS1,
							CADDRESS2 = oneLcMarginDet.CADDRESS2,
							CADDRESS3 = oneLcMarginDet.CADDRESS3,
							CCOUNTRY = oneLcMarginDet.CCOUNTRY,
							CSTATE = oneLcMarginDet.CSTATE,
							CCITY = oneLcMarginDet.CCITY,
							NPINCODE = oneLcMarginDet.NPINCODE,
							CSTDNO = oneLcMarginDet.CSTDNO,
							TEL1 = oneLcMarginDet.TEL1,
							TEL2 = oneLcMarginDet.TEL2,
							TEL3 = oneLcMarginDet.TEL3,
							FAX = oneLcMarginDet.FAX,
							MOBILE = oneLcMarginDet.MOBILE,
							PAGER = oneLcMarginDet.PAGER,
							REFERRED = oneLcMarginDet.REFERRED,
							CCORRADDRESS1 = oneLcMarginDet.CCORRADDRESS1,
							CCORRADDRESS2 = oneLcMarginDet.CCORRADDRESS2,
							CCORRADDRESS3 = oneLcMarginDet.CCORRADDRESS3,
							CCORRCITY = oneLcMarginDet.CCORRCITY,
							CCORRCOUNTRY = oneLcMarginDet.CCORRCOUNTRY,
							CCORRSTATE = oneLcMarginDet.CCORRSTATE,
							NCORRPINCODE = oneLcMarginDet.NCORRPINCODE
						});
					}

					// The tab opens only when at least one client has a difference.
					AddTabItem(new Delchk(null, paraModMarginMoney, "ClGSTDet"), "GST Client detail");
				}
			}
		}

		#region Service Completed

		/// <summary>
		/// Handles the getDetailsForExciseCompleted event of the mClient control.
		/// </summary>
		private void mClient_getDetailsForExciseCompleted(object sender, getDetailsForExciseCompletedEventArgs e)
		{
			// Fills the combo named by lcOption and preselects the first item's code; an error or
			// empty reply leaves that combo as it was. Since lcOption holds one value, one block
			// at most runs per reply.
			base.IsLoading = false;
			if (lcOption == "Exchange")
			{
				lstExch = new List<getExchangemaster>();
				if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<getExchangemaster>>(e.Result, out lstExch,
						true))
				{

					if (lstExch != null && lstExch.Count > 0)
					{
						mysearch.cboExchange.ItemsSource = null;
						mysearch.cboExchange.ItemsSource = lstExch;
						// Setting Text to the first code means RefreshCheck sees a real code
						// instead of "(Not Selected)" once the list has arrived.
						mysearch.cboExchange.Text = lstExch[0].CODE;
					}

				}
			}

			if (lcOption == "Zone")
			{
				lstZone = new List<GetZonalMaster>();
				if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<GetZonalMaster>>(e.Result, out lstZone,
						true))
				{

					if (lstZone != null && lstZone.Count > 0)
					{
						mysearch.cboZone.ItemsSource = null;
						mysearch.cboZone.ItemsSource = lstZone;
						mysearch.cboZone.Text = lstZone[0].CZOCODE;
					}

				}
			}
			if (lcOption == "Region")
			{
				lstRegion = new List<GetRegionMaster>();
				if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<GetRegionMaster>>(e.Result, out lstRegion,
						true))
				{

					if (lstRegion != null && lstRegion.Count > 0)
					{
						mysearch.cboRegion.ItemsSource = null;
						mysearch.cboRegion.ItemsSource = lstRegion;
						mysearch.cboRegion.Text = lstRegion[0].CROCODE;
					}

				}
			}
			if (lcOption == "Branch")
			{
				lstBranch = new List<GetBranchMaster>();
				if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<GetBranchMaster>>(e.Result, out lstBranch,
						true))
				{

					if (lstBranch != null && lstBranch.Count > 0)
					{
						mysearch.cboBranch.ItemsSource = null;
						mysearch.cboBranch.ItemsSource = lstBranch;
						mysearch.cboBranch.Text = lstBranch[0].BRANCHCODE;
					}

				}
			}
		}
		#endregion

		#region GetTitle
		/// <summary>
		/// Names the first tab after tcOption and returns the title. For brBrokerageD348 the
		/// returned title and the tab header differ, and an option with no case leaves the header
		/// alone and returns an empty string. The first tab must already exist, since each case
		/// reads Items[0].
		/// </summary>
		public string GetTitle()
		{
			string result = string.Empty;
			if (tcOption == "brPersonalAd2555")
			{
				result = "Excise Tax Payable Breakup";
				((DXTabItem)TabControl.Items[0]).Header = result;
			}
			else if (tcOption == "brBrokerageD2655")
			{
				result = "GST Tax Payable";
				((DXTabItem)TabControl.Items[0]).Header = result;
			}
			else if (tcOption == "brGSTTaxPayableZoom")
			{
				result = "GST Tax Payable Zoom";
				((DXTabItem)TabControl.Items[0]).Header = result;
			}
			else if (tcOption == "brJVIncome")
			{
				result = "JV Income Details";
				((DXTabItem)TabControl.Items[0]).Header = result;
			}
			else if (tcOption == "brInvRevJV")
			{
				result = "Invoice Reversal JV Details";
				((DXTabItem)TabControl.Items[0]).Header = result;
			}
			else if (tcOption == "brBrokerageD348")
			{
				result = "Excise Tax Payable";
				((DXTabItem)TabControl.Items[0]).Header = "Excise Tax Payable Details";
			}
			else if (tcOption == "brExtraGSTTaxPayable")
			{
				result = "GST Details";
				((DXTabItem)TabControl.Items[0]).Header = "GST Details";
			}
            else if (tcOption == "brExtraGSTSegTaxPayable")
            {
                result = "GST Details - Segment";
                ((DXTabItem)TabControl.Items[0]).Header = "GST Details - Segment";
            }
			else if (tcOption == "brRevInpCr")
			{
				result = "Rev. Input Credit";
				((DXTabItem)TabControl.Items[0]).Header = "Rev. Input Credit";
			}
			else if (tcOption == "brClientDetails")
			{
				result = "Client Details";
				((DXTabItem)TabControl.Items[0]).Header = "Client Details";
			}
			else if (tcOption == "brExtraIGSTPayable")
			{
				result = "IGST Details";
				((DXTabItem)TabControl.Items[0]).Header = "IGST Details";
			}
			else if (tcOption == "brInTaxCrBreakup")
			{
				result = "Input Tax Credit Breakup";
				((DXTabItem)TabControl.Items[0]).Header = "Input Tax Credit Breakup";
			}
			else if (tcOption =="brCanInv")
			{
				result = "Cancel Invoice";
				((DXTabItem)TabControl.Items[0]).Header = "Cancel Invoice";
			}
			else if(tcOption == "brFinQRCode")
			{
				result = "Finance QR Code";
				((DXTabItem)TabControl.Items[0]).Header = "Finance QR Code";
			}
			else if (tcOption == "brContQRBillGen")
			{
				result = "Contract QR Code";
				((DXTabItem)TabControl.Items[0]).Header = "Contract QR Code";
			}
			return result;
		}
		#endregion

		public System.Windows.Controls.Control DefaultFocusableControl
		{
			get
			{
				// The zone combo receives the initial focus.
				return mysearch.cboZone;
			}
		}

		#region IDisposable Members
		/// <summary>
		/// Releases the screen. It aborts the live service clients and detaches their handlers
		/// before dropping the references, unhooks the filter checkbox events and clears the
		/// code-built B2C grid.
		/// </summary>
		public void Dispose()
		{

			grdColumnGenerate = null;
			this.DataContext = null;
			this.Content = null;
			this._CurrActionControl = null;
			if (loSlipBookPrint != null)
				loSlipBookPrint = null;
			if (mClient != null)
			{
				mClient.Abort();
				mClient.getDetailsForExciseCompleted -= mClient_getDetailsForExciseCompleted;
				mClient = null;
			}
			if (mReport != null)
			{
				mReport.Abort();
				mReport.getExciseTaxPayableCompleted -= mReport_getExciseTaxPayableCompleted;
				mReport.getExciseFileCompleted -= mReport_getExciseFileCompleted;
				mReport.getGSTTaxPayableCompleted -= mReport_getGSTTaxPayableCompleted;
				mReport = null;
			}
			// The filter panel's child controls are released before mysearch itself, and each
			// checkbox has its Unchecked handler removed first.
			if (mysearch.cboZone != null)
			{
				mysearch.cboZone.ItemsSource = null;
				mysearch.cboZone.PopupContentTemplate = null;
				mysearch.cboZone = null;
			}
			if (mysearch.chkExch != null)
			{
				mysearch.chkExch.Unchecked -= chkExch_Unchecked;
				mysearch.chkExch = null;
			}
			if (mysearch.chkBranch != null)
			{
				mysearch.chkBranch.Unchecked -= chkBranch_Unchecked;
				mysearch.chkBranch = null;
			}
			if (mysearch.chkRegion != null)
			{
				mysearch.chkRegion.Unchecked -= chkRegion_Unchecked;
				mysearch.chkRegion = null;
			}
			mysearch = null;
			lstExcise = null;
			lstExch = null;
			lstZone = null;
			lstBranch = null;
			lstRegion = null;
			lcOption = null;
			FileName = null;
			
			lyDateCri = null;
			lstFinQRCode = lstContractQRCode = null;
			lcFieldHeader = null;
			lnColumnWidth = null;
			lcDataType = null;
			lcFieldName = null;
			lcColumnVisible = null;
			lcColumnSummary = null;
			MainLayout = null;
			mysearch = null;
			deStartDate = null;
			deEndDate = null;
			ActControl = null;
			grConExciseTaxPay = null;
			grVwExciseTaxPay = null;
			wndPrintOption = null;
			lytRepSlctn = null;
			lytNosCopy = null;
			// These two controls are disposed, not only dereferenced.
			if (cboSlctOtput != null)
				cboSlctOtput.Dispose();
			cboSlctOtput = null;
			if (spnNosCopy != null)
				spnNosCopy.Dispose();
			spnNosCopy = null;
			crud = null;
			cboTab.ItemsSource = null;
			cboTab = null;
			chkFinancePosting = null;
			csvZip = null;
			loClientDet = null;
			lstClientDet = null;
			lytCont = null;
			lytFP = null;
			lytGrid = null;
			lytSelection = null;
			lytTAB = null;
			tcOption = null;
			this.Content = null;
			this.DataContext = null;
			// The B2C grid is emptied of summaries, data, columns and view before it and its
			// layout group are released.
			if (_grdB2cDtls != null)
			{
				_grdB2cDtls.DataContext = null;
				_grdB2cDtls.TotalSummary.Clear();
				_grdB2cDtls.GroupSummary.Clear();
				_grdB2cDtls.ItemsSource = null;
				_grdB2cDtls.Columns.Clear();
				_grdB2cDtls.View = null;
			}
			_grdB2cDtls = null;

			if (_GrpB2CDetails != null)
				_GrpB2CDetails.Children.Clear();
			_GrpB2CDetails = null;
		}
		#endregion
		#region EventsForBillPrint
		/// <summary>
		/// Opens the print options window over lytCont when the grid has data. The output list has
		/// its "Screen" entry filtered out, the text file name is fixed to "EXPAY" and made
		/// read-only, and index 1 is preselected; crud's OK then calls OK_Click.
		/// </summary>
		private bool Print_Click()
		{

			if (grConExciseTaxPay.ItemsSource != null)
			{

				// Only the breakup screen records a print entry in option history.
				if (tcOption == "brPersonalAd2555")
				{
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryAsync("PersonalAddonII", "Excise Tax Payable Breakup - Print Click", 2555);
				}
				loSlipBookPrint = new BaseDXWindow();
				loSlipBookPrint._CurrActionControl = this.crud;
				loSlipBookPrint.Title = "Stamp Charges Report";

				loSlipBookPrint.Content = lytCont;

				// Filtering by Str1 leaves an already filtered list unchanged, so repeated prints
				// remove nothing more.
				if (((System.Collections.IList)cboSlctOtput.cboSelectOutput.ItemsSource).Count > 0)
				{
					var lstRemoveScreen = new List<Model.tblld>();
					lstRemoveScreen = (List<Model.tblld>)cboSlctOtput.cboSelectOutput.ItemsSource;
					lstRemoveScreen = (from obj in lstRemoveScreen where obj.Str1 != "Screen" select obj).ToList();
					cboSlctOtput.cboSelectOutput.ItemsSource = lstRemoveScreen;
					lstRemoveScreen = null;
				}
				cboSlctOtput.IsEnableFileName = cboSlctOtput.ReadOnlyTextFile = true;
				cboSlctOtput.ComboSelectedIndex = 1;
				cboSlctOtput.TextFileName = "EXPAY";
				// The focus call is queued on the dispatcher instead of run now, so it happens on
				// a later pass than this handler and the ShowDialog call below.
				Dispatcher.BeginInvoke(() =>
				{
					cboSlctOtput.Focus();
				});
				loSlipBookPrint.ShowDialog();
			}
			else
				MessageHelper.Show("No Data found for Print.");
			return true;
		}

		private bool OK_Click()
		{
			// Closes the options window and asks the server for the excise report file with the
			// chosen name, copy count and output mode.
			this.IsLoading = true;
			loSlipBookPrint.Close();
			getExciseReport(cboSlctOtput.TextFileName.ToString(), Convert.ToInt32(spnNosCopy.SelectedValue), cboSlctOtput.SelectedItem.ToString());

			return true;
		}
		#endregion

		/// <summary>
		/// Gets the excise report.
		/// </summary>
		/// <param name="cOutputFileName">Name of the c output file.</param>
		/// <param name="tnNoOfCopies">The tn no of copies.</param>
		/// <param name="tcAction">The tc action.</param>
		private void getExciseReport(string cOutputFileName, int tnNoOfCopies, string tcAction)
		{
			// An empty name stops here with a message. Otherwise the request carries the run date
			// and time joined as "<run date>|<run time>" as terminal id, FileName from the last
			// excise reply, and the screen dates.
			if (string.IsNullOrEmpty(cOutputFileName))
			{
				MessageHelper.Show("File Name cannot be left empty.");
				this.IsLoading = false;
			}
			else
			{
				string paraTerminalId = Convert.ToString(CurrentCompany.CRUNDATE) + "|" + Convert.ToString(CurrentCompany.CRUNTIME);
				mReport = ServiceFactory.CreateMyReportsClient();
				mReport.getExciseFileAsync(cOutputFileName, paraTerminalId, tnNoOfCopies, CurrentCompany.Telnofen, tcAction,
					FileName, deStartDate.DateTime, deEndDate.DateTime);
				mReport.getExciseFileCompleted += mReport_getExciseFileCompleted;
			}
		}

		/// <summary>
		/// Handles the getExciseFileCompleted event of the mReport control.
		/// </summary>
		private void mReport_getExciseFileCompleted(object sender, getExciseFileCompletedEventArgs e)
		{

			// Closes the print window, then acts on the chosen output. "Window Preview" unzips the
			// text and opens a report with firm, year, file and date parameters; "Dos Preview",
			// "File" and "Printer" hand the zip to PrintFactory; any other choice only clears the
			// loading flag.
			wndPrintOption.Close();
			this.mReport.getExciseFileCompleted -= mReport_getExciseFileCompleted;
			if (cboSlctOtput.SelectedItem.ToString().Equals("Window Preview") && DeCompressor.ErrorHandle(e.Error))
			{
				this.IsLoading = false;
				DeCompressor.UnZipFile(e.Result, ".txt", false);
 
                ExciseTaxPayRPT ExciseTaxPaybleRPT = new ExciseTaxPayRPT();
                ExciseTaxPaybleRPT.Parameters["cFirmName"].Value = CurrentCompany.Telnofen;
                ExciseTaxPaybleRPT.Parameters["cFinYear"].Value = CurrentCompany.FinancialYear;
                // The report's file parameter is the zip name with ".zip" removed; for example,
                // "report1.zip" gives "report1".
                ExciseTaxPaybleRPT.Parameters["cFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                ExciseTaxPaybleRPT.Parameters["cAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                ExciseTaxPaybleRPT.Parameters["cStartDate"].Value = deStartDate.DateTime.ToString("dd/MM/yyyy");
                ExciseTaxPaybleRPT.Parameters["cEndDate"].Value = deEndDate.DateTime.ToString("dd/MM/yyyy");
				ExciseTaxPaybleRPT.Parameters["cRunDate"].Value = CurrentCompany.CRUNDATE.ToString();
				ExciseTaxPaybleRPT.Parameters["cRunTime"].Value = CurrentCompany.CRUNTIME.ToString();
                new ReportModel(ExciseTaxPaybleRPT, this);
                ExciseTaxPaybleRPT = null;
			}

			else if (cboSlctOtput.SelectedItem.ToString().Equals("Dos Preview") || cboSlctOtput.SelectedItem.ToString().Equals("File") || cboSlctOtput.SelectedItem.ToString().Equals("Printer"))
			{
				if (DeCompressor.ErrorHandle(e.Error))
				{

					// Printer mode number: "File" gives 2, "Printer" gives 1, and the remaining
					// case, "Dos Preview", gives 4.
					var nPrinterOption = cboSlctOtput.SelectedItem.ToString().Equals("File") ? 2 : cboSlctOtput.SelectedItem.ToString().Equals("Printer") ? 1 : 4;
					PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, nPrinterOption);

				}
			}
			this.IsLoading = false;
		}
		#region chkBoxEvents
		/// <summary>
		/// Sets the editors when focus leaves the print window. "Printer" makes the copy count
		/// editable and the file name read-only; the preview modes set copies to "1" and make both
		/// read-only; "File" enables the file name and makes both editable. The copy editor's tab
		/// stop is set per mode too.
		/// </summary>
		private void wndPrintOption_LostFocus(object sender, RoutedEventArgs e)
		{
			if (cboSlctOtput.SelectedItem.Equals("Printer"))
			{
				cboSlctOtput.IsEnableFileName = spnNosCopy.ReadOnlySpinNOCopies = false;
				cboSlctOtput.ReadOnlyTextFile = true;
				spnNosCopy.IsTabStop = false;
			}

			else if (cboSlctOtput.SelectedItem.Equals("Dos Preview") | cboSlctOtput.SelectedItem.Equals("Window Preview"))
			{
				spnNosCopy.ReadOnlySpinNOCopies = cboSlctOtput.ReadOnlyTextFile = true;
				cboSlctOtput.IsEnableFileName = false;
				spnNosCopy.spnNoCpy.Text = "1";
				spnNosCopy.IsTabStop = true;
			}

			else if (cboSlctOtput.SelectedItem.Equals("File"))
			{
				cboSlctOtput.IsEnableFileName = true;
				spnNosCopy.ReadOnlySpinNOCopies = cboSlctOtput.ReadOnlyTextFile = false;
				spnNosCopy.IsTabStop = false;
			}
		}

		/// <summary>
		/// Same mode rules as wndPrintOption_LostFocus, applied when the copy editor loses focus,
		/// but without touching its tab stop.
		/// </summary>
		private void spnNosCopy_LostFocus(object sender, RoutedEventArgs e)
		{
			if (cboSlctOtput.SelectedItem.Equals("Printer"))
			{
				cboSlctOtput.IsEnableFileName = spnNosCopy.ReadOnlySpinNOCopies = false;
				cboSlctOtput.ReadOnlyTextFile = true;
			}

			else if (cboSlctOtput.SelectedItem.Equals("Dos Preview") || cboSlctOtput.SelectedItem.Equals("Window Preview"))
			{
				spnNosCopy.ReadOnlySpinNOCopies = cboSlctOtput.ReadOnlyTextFile = true;
				cboSlctOtput.IsEnableFileName = false;
				spnNosCopy.spnNoCpy.Text = "1";
			}

			else if (cboSlctOtput.SelectedItem.Equals("File"))
			{
				cboSlctOtput.IsEnableFileName = true;
				spnNosCopy.ReadOnlySpinNOCopies = cboSlctOtput.ReadOnlyTextFile = false;
			}
		}
		#endregion
	}
}
