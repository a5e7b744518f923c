/*
 * Compares bill data with financial ledger data for a chosen date range, shows the results in a
 * bill-level grid and a client-level grid, and offers Excel export and printing. The constructor
 * builds both grids' columns, wires the navigation buttons and starts a role lookup. Refresh asks
 * the report service for the data; its completion handler unpacks two lists into the grids, keeps
 * the returned zip name in FileName and enables Print and Excel. Print opens an output-options
 * dialog whose OK calls getBill, which asks for a print file using that stored FileName. Its
 * completion handler then shows a preview report or passes the returned stream to PrintFactory.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using AppControls;
using FenraTo.ReportDataProxy;
using TalteTra;
using Model;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Grid;
using System.Windows.Controls;
using System.ComponentModel;
using FenraTo.AddonProxy;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.LayoutControl;
using SolvoRa.Report.Report.MISReports;

namespace FenraTo.MISReports
{
  public partial class BillPlusFinancialDataCheck : BaseControl, IBaseControl
  {
    /// <summary>
    /// Report service client. A new one is created on every Refresh and every print OK, and each
    /// completion handler detaches itself from whichever client is in this field when it runs.
    /// </summary>
    MyServiceClient mReport = null;
    /// <summary>
    /// Add-on service client shared by the role lookup and option-history logging. Print OK and
    /// Excel each replace it with a new client.
    /// </summary>
    AddonServiceClient mOptionHistory = null;
    /// <summary>
    /// Output-options window. It starts as an empty instance so that OKClick always has something
    /// to close. PrintClick replaces it each time it opens the dialog.
    /// </summary>
    BaseDXWindow loSlipBookPrint = new BaseDXWindow();

    SearchBox generateCol = null;
    SearchBox generateClinet = null;

    /// <summary>
    /// FileName is set only by a successful refresh and is sent with every print request, so
    /// printing relies on an earlier refresh. RunDateTime is the pipe-joined request string built
    /// in getBill.
    /// </summary>
    string FileName = string.Empty, RunDateTime = string.Empty, strReoprtHeader = string.Empty, lcFilter = string.Empty;
    /// <summary>
    /// Pipe-delimited column specs in which position N of every string describes column N.
    /// GridColumnGenerator fills them once for the bill grid and then again for the client grid.
    /// </summary>
    string FieldHeader = string.Empty, FieldName = string.Empty, ColumnVisible = string.Empty;
    string ColumnWidth = string.Empty, DataType = string.Empty, ColumnSummary = string.Empty;

    /// <summary>
    /// Output choices left after "Screen" is filtered out in PrintClick.
    /// </summary>
    private List<tblld> _MainList = null;

    List<string> ListsheetNames = null;
    List<GridControl> ListGrid = null;
    List<tbllds> lstShortcutInfo = null;
    List<ListContainer> _listContainer = null;
    /// <summary>
    /// Rows for the bill-level grid and the client-level grid, taken from containers 0 and 1 of the
    /// refresh result.
    /// </summary>
    List<modBillFinancialDataCheck> _listBillFinancial = null;
    List<modBillFinancialDataCheck> _listClientBillFinancial = null;

    /// <summary>
    /// Columns must exist before any data is bound. Print and Excel stay disabled until a refresh
    /// succeeds. CheckRole starts an asynchronous lookup whose result enables or disables the Info
    /// button later.
    /// </summary>
    public BillPlusFinancialDataCheck()
    {
      InitializeComponent();
      _CurrActionControl = navCrud;
      // Both date pickers default to the current date.
      dtStartDate.DateTime = dtEndDate.DateTime = DateTime.Now;
      GridColumnGenerator();
      navCrud.RefreshFunc = () => { RefreshClick(); return true; };
      navCrud.PrintFunc = () => { PrintClick(); return true; };
      navCrud.ExportToExcelFunc = () => { ExcelClick(); return true; };
      navCrud.InfoFunc = () => { InfoClick(); return true; };
      crud.OkFunc = () => { OKClick(); return true; };
      navCrud.EnableButton(ButtonType.Print, false);
      navCrud.EnableButton(ButtonType.ExportToExcel, false);
      ShortCutBind();
      CheckRole();
    }

    /// <summary>
    /// Switches the dialog fields to match the chosen output. Printer allows a copy count. Either
    /// preview locks the copy count at 1 and the file name. File allows the file name to be edited.
    /// Any other value leaves the fields as they are.
    /// </summary>
    private void wndPrintOption_LostFocus(object sender, RoutedEventArgs e)
    {
      if (cboSlctOtput.SelectedItem.Equals("Printer"))
      {
        cboSlctOtput.IsEnableFileName = false;
        cboSlctOtput.ReadOnlyTextFile = true;
        spnNosCopy.ReadOnlySpinNOCopies = false;
      }
      else if (cboSlctOtput.SelectedItem.Equals("Dos Preview") || cboSlctOtput.SelectedItem.Equals("Window Preview"))
      {
        spnNosCopy.ReadOnlySpinNOCopies = true;
        cboSlctOtput.ReadOnlyTextFile = true;
        cboSlctOtput.IsEnableFileName = false;
        spnNosCopy.spnNoCpy.Text = "1";
      }
      else if (cboSlctOtput.SelectedItem.Equals("File"))
      {
        cboSlctOtput.IsEnableFileName = true;
        cboSlctOtput.ReadOnlyTextFile = false;
        spnNosCopy.ReadOnlySpinNOCopies = false;
      }
    }

    /// <summary>
    /// The dialog closes before the request is made. IsLoading is cleared by getBill when the file
    /// name is empty, or otherwise by the file completion handler.
    /// </summary>
    public void OKClick()
    {
      IsLoading = true;
      this.loSlipBookPrint.Close();
      getBill(cboSlctOtput.TextFileName.ToString(), Convert.ToInt32(spnNosCopy.SelectedValue), cboSlctOtput.SelectedItem.ToString());
    }

    /// <summary>
    /// Logs the print action through option history, then asks the service for the print file.
    /// RunDateTime takes the form rundate|runtime|dd/MM/yyyy|dd/MM/yyyy|output|True-or-False. The
    /// summary flag also goes as a number: checked gives 1, unchecked 0.
    /// </summary>
    private void getBill(string cOutputFileName, int tnNoOfCopies, string tcAction)
    {
      try
      {
        // An empty file name stops here with a message and no service call.
        if (string.IsNullOrEmpty(cOutputFileName))
        {
          MessageHelper.Show("File Name cannot be left empty.");
          IsLoading = false;
        }
        else
        {
          mOptionHistory = ServiceFactory.CreateAddonServiceClient();
          mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
          mOptionHistory.OptionHistoryAsync("MISReports", "Bill + Financial Data Check - Print Click", 572);

          mReport = ServiceFactory.CreateMyReportsClient();

          // The dates are formatted dd/MM/yyyy regardless of culture, so the request string keeps
          // a fixed layout.
          RunDateTime = Convert.ToString(CurrentCompany.CRUNDATE) + "|" + Convert.ToString(CurrentCompany.CRUNTIME) + "|" +
                        dtStartDate.DateTime.ToString("dd/MM/yyyy") + "|" + dtEndDate.DateTime.ToString("dd/MM/yyyy") + "|" +
                        cboSlctOtput.SelectedItem.ToString() + "|" + Convert.ToString(chkSummaryReport.IsChecked);

          mReport.getBillFinancialFileCompleted += new EventHandler<getBillFinancialFileCompletedEventArgs>(mReport_getBillFinancialFileCompleted);
          mReport.getBillFinancialFileAsync(cOutputFileName, RunDateTime, tnNoOfCopies, CurrentCompany.Telnofen, tcAction, Convert.ToInt32(chkSummaryReport.IsChecked), FileName);
        }
      }
      catch (Exception ex)
      {
        LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
      }
    }

    /// <summary>
    /// Opens the dialog only when the bill grid has rows. The client grid alone does not enable
    /// printing. Each time, the output combo is reset to index 1 and the file name to "BLFICOMP".
    /// </summary>
    private void PrintClick()
    {
      if (gcBillData.ItemsSource != null)
      {
        cboSlctOtput.IsEnableFileName = cboSlctOtput.ReadOnlyTextFile = true;
        cboSlctOtput.ComboSelectedIndex = 1;
        cboSlctOtput.TextFileName = "BLFICOMP";

        loSlipBookPrint = new BaseDXWindow();
        loSlipBookPrint._CurrActionControl = crud;
        loSlipBookPrint.Title = "Bill + Financial Data Check Printing";
        loSlipBookPrint.Content = biPrintPropertiesView;
        // Removes "Screen" from the output choices and selects the first one that remains. The
        // focus call is queued on the dispatcher, so it runs once the modal dialog's message loop
        // is processing.
        if (((System.Collections.IList)cboSlctOtput.cboSelectOutput.ItemsSource).Count > 0)
        {
          _MainList = new List<tblld>();
          _MainList = (List<tblld>)cboSlctOtput.cboSelectOutput.ItemsSource;
          _MainList = _MainList.Where(obj => obj.Str1 != "Screen").ToList();
          cboSlctOtput.cboSelectOutput.ItemsSource = _MainList;
          cboSlctOtput.cboSelectOutput.SelectedIndex = 0;
          Dispatcher.BeginInvoke(() => cboSlctOtput.cboSelectOutput.Focus());
        }
        // Blocks until the dialog closes. The crud OK button runs OKClick through the OkFunc set
        // in the constructor.
        loSlipBookPrint.ShowDialog();
      }
      else
        AppControls.MessageHelper.Show("No Data found for Print.");
    }

    /// <summary>
    /// Setting ShowShortcutKeyInfo is all the Info button does here.
    /// </summary>
    private bool InfoClick()
    {
      ShowShortcutKeyInfo = true;
      return true;
    }

    /// <summary>
    /// Fills the shortcut help grid with three rows. Only the first row carries STr4.
    /// </summary>
    private void ShortCutBind()
    {
      lstShortcutInfo = new List<tbllds>();
      lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data", STr4 = "BILLFINANCIALDATACHECK" });
      lstShortcutInfo.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
      lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
      ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
    }

    /// <summary>
    /// Exports whichever grids currently hold data, one sheet per grid, bill grid first.
    /// ListsheetNames is built in step with ListGrid, so each sheet name pairs with the grid at the
    /// same index.
    /// </summary>
    private void ExcelClick()
    {
      if (gcBillData.ItemsSource != null || gcClientWise.ItemsSource != null)
      {
        try
        {
          mOptionHistory = ServiceFactory.CreateAddonServiceClient();
          mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
          mOptionHistory.OptionHistoryAsync("MISReports", "Bill + Financial Data Check - Excel Click", 572);

          lcFilter = string.Empty;
          ListGrid = new List<GridControl>();
          ListsheetNames = new List<string>();

          if (gcBillData.ItemsSource != null)
          {
            ListGrid.Add(gcBillData);
            ListsheetNames.Add("BillFinan");
          }

          if (gcClientWise.ItemsSource != null)
          {
            ListGrid.Add(gcClientWise);
            ListsheetNames.Add("ClientFinan");
          }

          // The header is rebuilt from the current date pickers, which may differ from the dates
          // used by the last refresh.
          strReoprtHeader = string.Format("Bill Data + Financial Data Check for Financial Year : {0} |", CurrentCompany.FinancialYear);
          strReoprtHeader += string.Format("Start Date : {0}    End Date : {1} ", dtStartDate.DateTime.ToString("dd/MM/yyyy"), dtEndDate.DateTime.ToString("dd/MM/yyyy"));

          ExportToExcel.ExportDataGrids(ListGrid, "BillPlusFinancial", ListsheetNames, strReoprtHeader, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);
        }
        catch (Exception ex)
        {
          LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
        }
      }
      else
        MessageHelper.Show("No Details Exists.");
    }

    /// <summary>
    /// Each spec string must have one entry per column: 12 for the bill grid and 22 for the client
    /// grid. For example, position 2 of the bill strings gives "Book Type Code", CBooktypeCode,
    /// hidden (N), width 100, type C, and no summary.
    /// </summary>
    private void GridColumnGenerator()
    {
      try
      {
        gcBillData.Columns.Clear();
        FieldHeader = "Exchange|Book Type Code|Book Type|Settlement|Bill Date|Customers Dr|Customers Cr|Exchange Dr|Exchange Cr|Ledger Dr|Ledger Cr|Net Difference";
        FieldName = "CExchCode|CBooktypeCode|CBooktype|NSettlement|DTranDate|NDebitValue|NCreditValue|NExDebitValue|NExCreditValue|NLedgerDr|NLedgerCr|NDifference";

        ColumnVisible = "Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
        ColumnWidth = "100|100|100|100|100|120|120|120|120|120|120|120";
        DataType = "C|C|C|C|D|N2|N2|N2|N2|N2|N2|N2";
        ColumnSummary = "N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y";
        // The using block disposes generateCol once the bill grid's columns are generated.
        // generateClinet is created without a using block and stays assigned until Dispose.
        using (generateCol = new SearchBox())
        {
          generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, gcBillData, "", false, "", "");
        }
        gcClientWise.Columns.Clear();
        // Clears the shared spec strings before they are refilled for the client grid.
        FieldHeader = FieldName = ColumnVisible = ColumnWidth = DataType = ColumnSummary = string.Empty;
        FieldHeader = "Exchange|Book Type Code|Book Type|Settlement|Client Code|Client Name|Bill Date|Customer Dr|Customer Cr|Exchange Dr|Exchange Cr|Ledger Dr|Ledger Cr|Net Difference|Family Code|Branch Code|Term Code|Dealer Code|Team Leader|Introducer Code|Relationship Code|Sub Family";
        FieldName = "CExchCode|CBooktypeCode|CBooktype|NSettlement|CClientCode|CClientName|DTranDate|NDebitValue|NCreditValue|NExDebitValue|NExCreditValue|NLedgerDr|NLedgerCr|NDifference|CFamilyName|CBranchCode|CTermCode|CDealerCode|CTeamLeader|CIntroducerCode|CRelationshipCode|CSubFamily";

        ColumnVisible = "Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N";
        ColumnWidth = "100|100|100|100|100|200|100|120|120|120|120|120|120|120|100|100|100|100|100|100|100|100";
        DataType = "C|C|C|N|C|C|D|N2|N2|N2|N2|N2|N4|N2|C|C|C|C|C|C|C|C";
        ColumnSummary = "N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N";

        generateClinet = new SearchBox();
        generateClinet.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, gcClientWise, "", false, "", "");
      }
      catch (Exception ex)
      {
        // Column setup errors go to a message box rather than the error log.
        MessageHelper.Show(ex.Message);
      }
    }

    /// <summary>
    /// Sends the current picker dates. The completion handler detaches itself, so each client gets
    /// one subscription.
    /// </summary>
    private void RefreshClick()
    {
      IsLoading = true;
      mReport = ServiceFactory.CreateMyReportsClient();
      mReport.billplusfinanceCompleted += new EventHandler<billplusfinanceCompletedEventArgs>(mReport_billplusfinanceCompleted);
      mReport.billplusfinanceAsync(dtStartDate.DateTime, dtEndDate.DateTime);
    }

    /// <summary>
    /// Reuses the add-on client if one already exists. At construction time it is always null, so a
    /// new one is created.
    /// </summary>
    private void CheckRole()
    {
      if (mOptionHistory == null)
        mOptionHistory = ServiceFactory.CreateAddonServiceClient();
      mOptionHistory.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
      mOptionHistory.GetRolesDetailsAsync("BILLFINANCIALDATACHECK", "", "");
    }

    /// <summary>
    /// Unsubscribes from the client currently held in mOptionHistory, which may have been replaced
    /// since the call was made.
    /// </summary>
    private void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
    {
      mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
    }

    #region Completed

    /// <summary>
    /// Both the error check and the unpacking into _listContainer must succeed. If either fails,
    /// the grids, buttons and FileName keep their previous state.
    /// </summary>
    private void mReport_billplusfinanceCompleted(object sender, billplusfinanceCompletedEventArgs e)
    {
      IsLoading = false;
      mReport.billplusfinanceCompleted -= new EventHandler<billplusfinanceCompletedEventArgs>(mReport_billplusfinanceCompleted);
      _listContainer = new List<ListContainer>();
      if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out _listContainer, true))
      {
        navCrud.EnableButton(ButtonType.Print, true);
        navCrud.EnableButton(ButtonType.ExportToExcel, true);
        // Stored for getBill, which sends it with the print-file request.
        FileName = e.Result.ZipName;

        // Container 0 holds bill-level rows and container 1 holds client-level rows.
        _listBillFinancial = DeCompressor.Execute<List<modBillFinancialDataCheck>>(_listContainer[0].ListItem);
        _listClientBillFinancial = DeCompressor.Execute<List<modBillFinancialDataCheck>>(_listContainer[1].ListItem);

        // An empty list leaves the grid without an ItemsSource. The null checks in PrintClick and
        // ExcelClick then treat that grid as having no data.
        if (_listBillFinancial.Count > 0)
          gcBillData.ItemsSource = _listBillFinancial;
        else
          gcBillData.ItemsSource = null;

        if (_listClientBillFinancial.Count > 0)
          gcClientWise.ItemsSource = _listClientBillFinancial;
        else
          gcClientWise.ItemsSource = null;

        strReoprtHeader = string.Format("Bill Data + Financial Data Check for Financial Year : {0} |", CurrentCompany.FinancialYear);
        strReoprtHeader += string.Format("Start Date : {0}    End Date : {1} ", dtStartDate.DateTime.ToString("dd/MM/yyyy"), dtEndDate.DateTime.ToString("dd/MM/yyyy"));
        // Both grids share one report header built from the picker dates at completion time.
        grBillData.CustomReportHeader = grClientWise.CustomReportHeader = strReoprtHeader;

        // Shows the message when either list is empty, even if the other one has rows.
        if (_listBillFinancial.Count == 0 || _listClientBillFinancial.Count == 0)
        {
          MessageHelper.Show("No Details exists for criteria Selected by you.");
        }
      }
    }

    /// <summary>
    /// Uses the output currently selected in the combo, not the tcAction sent with the request.
    /// </summary>
    private void mReport_getBillFinancialFileCompleted(object sender, getBillFinancialFileCompletedEventArgs e1)
    {
      IsLoading = false;

      mReport.getBillFinancialFileCompleted -= new EventHandler<getBillFinancialFileCompletedEventArgs>(mReport_getBillFinancialFileCompleted);

      // Any service error is reported as "No Data Found".
      if (e1.Error != null)
        AppControls.MessageHelper.Show("No Data Found");
      else
      {
        BillPlusFinancialRPT rep;
        ClientWiseFinancialRPT rep1;
        int lnStatus;

        if (cboSlctOtput.SelectedItem.ToString().Equals("Window Preview"))
        {
          // Window Preview unzips the XML and opens a report. A checked summary box gives
          // BillPlusFinancialRPT; otherwise ClientWiseFinancialRPT. Both reports get the same
          // seven parameters.
          if (chkSummaryReport.IsChecked.Value)
          {
            DeCompressor.UnZipFile(e1.Result, ".xml");

            rep = new BillPlusFinancialRPT();
            rep.Parameters["FirmName"].Value = CurrentCompany.Telnofen;
            rep.Parameters["FinancialYear"].Value = CurrentCompany.FinancialYear;
            rep.Parameters["RunDate"].Value = Convert.ToString(CurrentCompany.CRUNDATE);
            rep.Parameters["RunTime"].Value = Convert.ToString(CurrentCompany.CRUNTIME);
            // Removes ".zip" from the returned name, so "BLFICOMP.zip" becomes "BLFICOMP".
            rep.Parameters["FileName"].Value = e1.Result.ZipName.Replace(".zip", "");
            rep.Parameters["StartDate"].Value = dtStartDate.DateTime.ToString("dd/MM/yyyy");
            rep.Parameters["EndDate"].Value = dtEndDate.DateTime.ToString("dd/MM/yyyy");
            new ReportModel(rep, this);
          }
          else
          {
            DeCompressor.UnZipFile(e1.Result, ".xml");

            rep1 = new ClientWiseFinancialRPT();
            rep1.Parameters["FirmName"].Value = CurrentCompany.Telnofen;
            rep1.Parameters["FinancialYear"].Value = CurrentCompany.FinancialYear;
            rep1.Parameters["RunDate"].Value = Convert.ToString(CurrentCompany.CRUNDATE);
            rep1.Parameters["RunTime"].Value = Convert.ToString(CurrentCompany.CRUNTIME);
            rep1.Parameters["FileName"].Value = e1.Result.ZipName.Replace(".zip", "");
            rep1.Parameters["StartDate"].Value = dtStartDate.DateTime.ToString("dd/MM/yyyy");
            rep1.Parameters["EndDate"].Value = dtEndDate.DateTime.ToString("dd/MM/yyyy");
            new ReportModel(rep1, this);
          }
        }
        else if (cboSlctOtput.SelectedItem.ToString().Equals("Dos Preview") || cboSlctOtput.SelectedItem.ToString().Equals("File") || cboSlctOtput.SelectedItem.ToString().Equals("Printer"))
        {
          if (DeCompressor.ErrorHandle(e1.Error, "", null, ""))
          {
            // Maps the output to a PrintFactory status: File gives 2, Printer gives 1, and Dos
            // Preview gives 4.
            lnStatus = cboSlctOtput.SelectedItem.ToString().Equals("File") ? 2 : cboSlctOtput.SelectedItem.ToString().Equals("Printer") ? 1 : 4;
            PrintFactory.PrintData(e1.Result.ZipName, e1.Result.ZipStream, lnStatus);
          }
        }
      }
    }

    /// <summary>
    /// When a result exists, its first entry converted to a bool decides whether Info is enabled. A
    /// null or empty result leaves the button unchanged, and an error is shown in a message box.
    /// </summary>
    private void mOptionHistory_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
    {
      mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
      if (e.Error != null)
        AppControls.MessageHelper.Show(e.Error);
      else
      {
        if (e.Result != null && e.Result.Count > 0)
          navCrud.EnableButton(ButtonType.Info, Convert.ToBoolean(e.Result[0]));
      }
    }

    #endregion

    #region IBaseControl Members

    /// <summary>
    /// Title text for the host.
    /// </summary>
    public string GetTitle()
    {
      return "Bill + Financial Data Check";
    }

    /// <summary>
    /// The start date picker receives the first focus.
    /// </summary>
    public System.Windows.Controls.Control DefaultFocusableControl
    {
      get { return dtStartDate; }
    }

    /// <summary>
    /// Aborts both service clients and detaches every handler before releasing them, so a late
    /// completion cannot reach this control. It then drops the data and spec fields and the named
    /// controls. cboSlctOtput and spnNosCopy are disposed before being released.
    /// </summary>
    public void Dispose()
    {
      if (mReport != null)
      {
        mReport.Abort();
        mReport.billplusfinanceCompleted -= new EventHandler<billplusfinanceCompletedEventArgs>(mReport_billplusfinanceCompleted);
        mReport.getBillFinancialFileCompleted -= new EventHandler<getBillFinancialFileCompletedEventArgs>(mReport_getBillFinancialFileCompleted);
      }
      mReport = null;

      if (mOptionHistory != null)
      {
        mOptionHistory.Abort();
        mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
        mOptionHistory = null;
      }
      wndPrintOption.LostFocus -= new RoutedEventHandler(wndPrintOption_LostFocus);
      _MainList = null;
      lstShortcutInfo = null;

      ListGrid = null;

      ListsheetNames = null;

      _listContainer = null;

      _listBillFinancial = null; _listClientBillFinancial = null;

      FileName = null;
      RunDateTime = null;
      strReoprtHeader = null;
      lcFilter = null;
      FieldHeader = null;
      FieldName = null;
      ColumnVisible = null;
      ColumnWidth = null;
      DataType = null;
      ColumnSummary = null;
      FileName = null;
      this.DataContext = null;
      this.Content = null;
      dtStartDate = null;
      dtEndDate = null;
      navCrud = null;
      tabControl = null;
      TabBillData = null;
      gcBillData = null;
      grBillData = null;
      TabClientWise = null;
      gcClientWise = null;
      grClientWise = null;
      wndPrintOption = null;
      biPrintPropertiesView = null;
      lytRepSlctn = null;
      lytNosCopy = null;
      generateClinet = generateCol = null;
      if (cboSlctOtput != null) cboSlctOtput.Dispose();
      cboSlctOtput = null;
      if (spnNosCopy != null) spnNosCopy.Dispose();
      spnNosCopy = null;
      chkSummaryReport = null;
      crud = null;
      loSlipBookPrint = null;
    }

    #endregion
  }
}
