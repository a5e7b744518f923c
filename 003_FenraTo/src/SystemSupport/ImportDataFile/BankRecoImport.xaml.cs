/*
 * Lists the bank accounts that can be imported for reconciliation. The user ticks rows, picks a
 * bank and file type, and uploads a statement file for each row; the ticked rows are then sent to
 * the system-support service for import. Loading runs through FillData and its completed handler,
 * which bind three decompressed lists. Submitting runs through BtnBasic_OkClick, which checks
 * dates and required fields before calling the import service; its completed handler gathers two
 * result lists into mGrid1 and mGrid2. Grid event handlers keep column editability, the shared
 * file-type combo and the sample-file flag in step with the focused row. The result grids always
 * show only the entries whose BANKCODE matches the focused row's OOWNCODE.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using FenraTo;
using FenraTo.LDErrorWriter;
using FenraTo.SystemSupportProxy;
using Microsoft.Win32;
using Model;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;

namespace FenraTo.SystemSupport.ImportDataFile
{
    public partial class BankRecoImport : BaseControl, IBaseControl
    {
        #region Private Variables

        /// <summary>
        /// Reused popup grid that lists distinct import error texts; GridGenerator configures it
        /// each time errors are shown.
        /// </summary>
        SearchBox mSearchBox = new SearchBox();
        /// <summary>
        /// Rows bound to the main grid, one per account; selection, bank, file type and file name
        /// are edited on these objects directly.
        /// </summary>
        List<BankRecoImportSC> _Client;
        /// <summary>
        /// Bank code to bank name lookup, used both as the bank combo's source and to resolve
        /// CSOURCEBANK in ShowingEditor.
        /// </summary>
        List<BankrecolookupSC> _BankLookupName;
        /// <summary>
        /// Accumulated result rows from the last import, cleared at the start of every submit and
        /// filtered by BANKCODE for display.
        /// </summary>
        List<BankImportFiledsGridTable1> mGrid1 = new List<BankImportFiledsGridTable1>();
        /// <summary>
        /// Second result list from the last import; its ERROR values feed the error popup.
        /// </summary>
        List<BankImportFiledsGridTable2> mGrid2 = new List<BankImportFiledsGridTable2>();
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// File types offered for the most recent bank passed to fillFileType; the combo is
        /// column-wide, so it reflects the last row filled.
        /// </summary>
        List<BankRecoImportSC> lstFileType = null;
        List<ListContainer> mContainer = null, mList1 = null, mList2 = null;
        /// <summary>
        /// Holds the bare file name returned by the last UploadFile call.
        /// </summary>
        string lcSpanInterestOnFile = string.Empty;
        /// <summary>
        /// Service proxy; replaced with a new client for each load or submit, and the handler is
        /// detached again inside each completed callback.
        /// </summary>
        SystemSupportServiceClient mClient = null;
        /// <summary>
        /// Sample file catalogue from the initial load, matched by FindSampleFiles on bank name and
        /// file format.
        /// </summary>
        List<SampleFiles> loSampleFiles = null;
        BaseDXWindow dxWin = null;
        /// <summary>
        /// Zero until the apply-to-all prompt has been answered Yes or No; reset to zero by each
        /// submit so the prompt can appear once per import round.
        /// </summary>
        int mssgCount = 0;
        /// <summary>
        /// Set to "Apply" only while the bulk bank and file type copy rebinds the grid;
        /// FocusedRowChanged skips unlocking columns and refilling file types while it is set.
        /// </summary>
        string ApplyVar = string.Empty;

        #endregion

        #region Constructor
        /// <summary>
        /// The action buttons are wired before FillData, so the toolbar works while the
        /// asynchronous load is still pending; the grid stays unbound until the load completes.
        /// </summary>
        public BankRecoImport()
        {
            this.InitializeComponent();
            _CurrActionControl = BtnBasic;
            CrudNavigation();
            this.FillData();
            ShortCutBind();
            this.tblBankRecoImport.RowDoubleClick += tblBankRecoImport_RowDoubleClick;
        }
        #endregion

        #region Methods.

        #region Initial Loading Details
        /// <summary>
        /// Starts the asynchronous load of rows, bank lookup and sample files for the company's
        /// country. The grid is unbound and the loading flag set until
        /// mClient_getBankrecoimportDetailCompleted runs.
        /// </summary>
        private void FillData()
        {

            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.getBankrecoimportDetailCompleted += mClient_getBankrecoimportDetailCompleted;
            mClient.getBankrecoimportDetailAsync(CurrentCompany.Countryname, null);
            grdBankRecoImp.ItemsSource = null;
            IsLoading = true;

            // ShowingEditor is attached here rather than in markup, and Dispose detaches it again.
            tblBankRecoImport.ShowingEditor += new ShowingEditorEventHandler(tblBankRecoImport_ShowingEditor);
        }

        private void CrudNavigation()
        {
            // Both delegates return true after running their action; the import delegate starts
            // validation and submission.
            BtnBasic.ImportFunc = () => { BtnBasic_OkClick(); return true; };
            BtnBasic.InfoFunc = () => { InfoClick(); return true; };
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        private void ShortCutBind()
        {
            // One entry describing the import shortcut, shown in the shortcut help grid when
            // InfoClick sets ShowShortcutKeyInfo.
            lstShortcutInfo.Add(new tbllds() { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = "BANKRECONCILIATION" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        /// <summary>
        /// Sets up the error popup as a single wide character column bound to the ERROR field, with
        /// no summary; the filter is cleared so earlier filtering does not hide new errors.
        /// </summary>
        private void GridGenerator()
        {
            mSearchBox.GridControl.FilterString = string.Empty;
            mSearchBox.Width = 1100;
            mSearchBox.KeepPosition = false;
            mSearchBox.SetTitle("Error List Window");
            mSearchBox.SetFieldHeader("Error Description");
            mSearchBox.SetFieldName("ERROR");
            mSearchBox.SetColumnWidth("1080");
            mSearchBox.SetDataType("C");
            mSearchBox.SetColumnVisible("Y");
            mSearchBox.SetColumnSummary("N");
        }
        #endregion

        #region Submit Event
        /// <summary>
        /// Validates the ticked rows and submits them for import. Checks run in a fixed order and
        /// stop at the first failure: financial year range per row, valuation date range, file
        /// type, account number, then file name.
        /// </summary>
        private void BtnBasic_OkClick()
        {
            // Old results and the error popup source are cleared first, so a failed validation
            // also leaves the result grids empty.
            mGrid1.Clear();
            mGrid2.Clear();
            mSearchBox.GridControl.ItemsSource = null;
            grdBanlrecoImpgrid1.ItemsSource = null; grdBanlrecoImpgrid2.ItemsSource = null;
            // Commits any open cell edit so a just-ticked checkbox or typed value is already on
            // the row before the selection is read.
            tblBankRecoImport.CommitEditing();
            List<BankRecoImportSC> BankrecoDetails = _Client.Where(row => row.NSelect == true).ToList();

            if (BankrecoDetails != null && BankrecoDetails.Count > 0)
            {
                // The financial year bounds are parsed strictly as day/month/year. A string in any
                // other layout throws here instead of being misread.
                DateTime StartDate = DateTime.ParseExact(CurrentCompany.FinStartdate, ("dd/MM/yyyy"), new CultureInfo("en-GB")).Date;
                DateTime EndDate = DateTime.ParseExact(CurrentCompany.FinEnddate, ("dd/MM/yyyy"), new CultureInfo("en-GB")).Date;

                // The first ticked row whose import date is before the start or after the end
                // stops the whole submit, and the message names that row's code and account.
                foreach (BankRecoImportSC x in BankrecoDetails)
                {
                    if (DateTime.Compare(StartDate, x.DBANKRECOIMPORTDATE) > 0)
                    {
                        MessageHelper.Show("Start date does not fall within the dates specified in Setup Parameters for " + x.OOWNCODE + '-' + x.CACCOUNTNO, "Date problem");
                        return;
                    }
                    else if (DateTime.Compare(x.DBANKRECOIMPORTDATE, EndDate) > 0)
                    {
                        MessageHelper.Show("End date does not fall within the dates specified in Setup Parameters for " + x.OOWNCODE + '-' + x.CACCOUNTNO, " Date problem");
                        return;
                    }
                }

                // Second range check against the company's start and end dates. These use
                // Convert.ToDateTime, so they are parsed with the current culture, not the fixed
                // format above.
                List<BankRecoImportSC> CheckValueDate = BankrecoDetails.Where(x => x.DBANKRECOIMPORTDATE < Convert.ToDateTime(CurrentCompany.Startdate) || x.DBANKRECOIMPORTDATE > Convert.ToDateTime(CurrentCompany.Enddate)).ToList();
                if (CheckValueDate.Count > 0)
                {
                    MessageHelper.Show("Valuation Date has to be between the dates specified in the Setup Parameters", "Value Date Problem", grdBankRecoImp);
                }
                else
                {
                    List<BankRecoImportSC> chckfileName = BankrecoDetails.Where(x => string.IsNullOrEmpty(x.FileType)).ToList();
                    if (chckfileName.Count > 0) MessageHelper.Show("Please Select File Type", "File Type Problem", grdBankRecoImp);
                    else
                    {
                        List<BankRecoImportSC> ChckACCNo = BankrecoDetails.Where(x => string.IsNullOrEmpty(x.CACCOUNTNO)).ToList();
                        if (ChckACCNo.Count > 0) MessageHelper.Show("Bank Account Number cannot be Left Empty", "Bank Account Problem", grdBankRecoImp);
                        else
                        {
                            List<BankRecoImportSC> CheckFileAvailbility = BankrecoDetails.Where(x => string.IsNullOrEmpty(x.CFILENAME)).ToList();
                            if (CheckFileAvailbility.Count > 0) MessageHelper.Show("Please Enter File Name", "File Name Problem", grdBankRecoImp);
                            else
                            {
                                // A fresh client is created for the import call. The completed
                                // handler unsubscribes itself, so each submit wires exactly one
                                // handler.
                                mClient = ServiceFactory.CreateSystemSupportClient();
                                mClient.BankstmtimpoCompleted += mClient_BankstmtimpoCompleted;

                                mClient.BankstmtimpoAsync(BankrecoDetails, null);

                                IsLoading = true;
                                // Resetting the prompt counter lets the apply-to-all question be
                                // asked again for the next round of edits.
                                mssgCount = 0;
                            }
                        }
                    }
                }
            }
            else MessageHelper.Show("Select Grid Data", "Data Selection Problem", grdBankRecoImp);
        }

        #endregion

        #region fill file Type
        /// <summary>
        /// Fills the shared file-type combo with the formats offered for a bank name and writes the
        /// first offered format into the row's FileType cell. Several cases list a short code and a
        /// full name together so both spellings get the same list. An unrecognised name, including
        /// an empty one, falls to the default and gets the single choice "None".
        /// </summary>
        private void fillFileType(string bankName, int Row)
        {
            lstFileType = new List<BankRecoImportSC>();
            ccboFiletype.DisplayMember = "FileType";
            ccboFiletype.ValueMember = "FileType";
            switch (bankName)
            {
                case "ABN Bank":
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Text Import" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Tab Import" });
                    // A copy of the list is bound, so lstFileType can be rebuilt on the next call
                    // without altering the combo's current items.
                    ccboFiletype.ItemsSource = lstFileType.ToList();
                    break;

                case "Andhra Bank":
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Xls Tab Delimited" });
                    ccboFiletype.ItemsSource = lstFileType.ToList();
                    break;

                case "Axis Bank":
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Csv File" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Csv File (Individual)" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Tab Delimited" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Text File" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Xls Tab Delimited" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Email CSV" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "CMS File" });
                    ccboFiletype.ItemsSource = lstFileType.ToList();
                    break;

                case "BOB":
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Report File" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Text File" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Xls Tab Delimited" });
                    ccboFiletype.ItemsSource = lstFileType.ToList();
                    break;

                case "BOI":
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Net File" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Text File" });
                    ccboFiletype.ItemsSource = lstFileType.ToList();
                    break;

                case "Canara Bank":
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Csv File" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Text File" });
                    ccboFiletype.ItemsSource = lstFileType.ToList();
                    break;

                case "ObreTro":
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Csv File" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Xls Tab Delimited" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "xlsb Format" });
                    ccboFiletype.ItemsSource = lstFileType.ToList();
                    break;

                case "Corporation Bank":
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Csv File" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Tab Import" });
                    ccboFiletype.ItemsSource = lstFileType.ToList();
                    break;

                case "Federal Bank":
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Tab Import" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Xls Tab Delimited" });
                    ccboFiletype.ItemsSource = lstFileType.ToList();
                    break;

                case "HDFC":
                    lstFileType.Add(new BankRecoImportSC() { FileType = "CMS File" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Csv File" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Csv Portal" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Delimited" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Main File" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Ms Money" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Pipe Delimited" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Stmt File" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Tab Delimited" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Text File" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Xls Tab Delimited" });
                    ccboFiletype.ItemsSource = lstFileType.ToList();
                    break;

                case "ICICI Bank":
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Tab Delimited" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Pipe Delimited" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Xls Tab Delimited" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "CSV File" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Text File" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Email CSV" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "CMS File" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Razor Pay" });
                    ccboFiletype.ItemsSource = lstFileType.ToList();
                    break;

                case "IDBI":
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Tab Delimited" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Xls Tab Delimited" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "IPAY Format" });
                    ccboFiletype.ItemsSource = lstFileType.ToList();
                    break;
                case "IDFC First Bank":
                    lstFileType.Add(new BankRecoImportSC() { FileType = "CSV File" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Xls Tab Delimited" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "RTF Format" });
                    ccboFiletype.ItemsSource = lstFileType.ToList();
                    break;

                case "Indus Ind Bank":
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Csv" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Csv File (Individual)" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Monthly" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Txt" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Xls Tab Delimited" });
                    ccboFiletype.ItemsSource = lstFileType.ToList();
                    break;

                case "ING Vysya":
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Xls Tab Delimited" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "CSV File" });
                    ccboFiletype.ItemsSource = lstFileType.ToList();
                    break;
                case "KVBANK":
                case "Karur Vysya":
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Csv File" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Pipe Delimited" });
                    ccboFiletype.ItemsSource = lstFileType.ToList();
                    break;

                case "KOTAK":
                case "Kotak Bank":
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Csv File" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Email File" });

                    ccboFiletype.ItemsSource = lstFileType.ToList();
                    break;

                case "OBC":
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Tab Delimited" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Text Import" });
                    ccboFiletype.ItemsSource = lstFileType.ToList();
                    break;

                case "PNB":
                    lstFileType.Add(new BankRecoImportSC() { FileType = "RTF Format" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Xls Tab Delimited" });
                    ccboFiletype.ItemsSource = lstFileType.ToList();
                    break;

                case "StanChart":
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Csv File" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "None" });
                    ccboFiletype.ItemsSource = lstFileType.ToList();
                    break;

                case "SBI":
                case "State Bank of India":
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Csv" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Xls Tab Delimited" });
                    ccboFiletype.ItemsSource = lstFileType.ToList();
                    break;

                case "SIB":
                case "South Indian Bank":
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Text File" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Xls Tab Delimited" });
                    ccboFiletype.ItemsSource = lstFileType.ToList();
                    break;

                case "UBI":
                case "Union Bank of India":
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Tab Delimited" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Xls Tab Delimited" });
                    ccboFiletype.ItemsSource = lstFileType.ToList();
                    break;

                case "YESBANK":
                case "Yes Bank":
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Csv File" });
                    lstFileType.Add(new BankRecoImportSC() { FileType = "Pipe Delimited" });
                    ccboFiletype.ItemsSource = lstFileType.ToList();
                    break;

                default:
                    lstFileType.Add(new BankRecoImportSC() { FileType = "None" });
                    ccboFiletype.ItemsSource = lstFileType.ToList();
                    break;
            }

            // Every branch adds at least one entry, so index zero always exists; this overwrites
            // any FileType the row already had with the bank's first format.
            grdBankRecoImp.SetCellValue(Row, gridClsFileType, lstFileType[0].FileType);
        }
        #endregion

        /// <summary>
        /// Sets IsFileExists on the selected row: true only when a sample file is catalogued with
        /// type "BankReco-" plus the row's bank name and the same internal format as the row's
        /// FileType.
        /// </summary>
        private void FindSampleFiles()
        {
            BankRecoImportSC obj = grdBankRecoImp.SelectedItem as BankRecoImportSC;
            if (obj == null) return;

            obj.IsFileExists = false;
            SampleFiles _file = loSampleFiles.Where(x => x.cFileType == "BankReco-" + obj.CBANKNAME && x.cInternalFileFormat == obj.FileType).FirstOrDefault();
            if (_file != null) obj.IsFileExists = true;
        }
        #endregion

        #region Event and Event Handler
        /// <summary>
        /// Handles the initial load. The result container holds three packed lists by position:
        /// rows, bank lookup, then sample files.
        /// </summary>
        private void mClient_getBankrecoimportDetailCompleted(object sender, getBankrecoimportDetailCompletedEventArgs e)
        {
            try
            {
                // Detaching first keeps a later reuse of the same client from running this handler
                // twice.
                mClient.getBankrecoimportDetailCompleted -= mClient_getBankrecoimportDetailCompleted;
                IsLoading = false;
                List<ListContainer> mContainer = null;
                // ErrorHandle must pass before the payload is unpacked, and the row loop below
                // runs only when at least one row came back.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mContainer, true))
                {
                    _Client = DeCompressor.Execute<List<BankRecoImportSC>>(mContainer[0].ListItem);
                    _BankLookupName = DeCompressor.Execute<List<BankrecolookupSC>>(mContainer[1].ListItem);
                    loSampleFiles = DeCompressor.Execute<List<SampleFiles>>(mContainer[2].ListItem);

                    if (_Client != null && _Client.Count > 0)
                    {
                        try
                        {
                            grdBankRecoImp.ItemsSource = _Client;
                            ccboBankSelct.ItemsSource = _BankLookupName;

                            // Rows that already name a file on this machine are preselected and
                            // their upload starts at once. Because the file exists,
                            // InitializeUpload skips the open dialog and uploads that path
                            // directly.
                            foreach (var x in _Client.Where(x => !string.IsNullOrWhiteSpace(x.CFILENAME)))
                            {
                                if (File.Exists(x.CFILENAME))
                                {
                                    x.NSelect = true;
                                    grdBankRecoImp.CurrentItem = grdBankRecoImp.SelectedItem = x;
                                    // A row with a source bank gets that value in CBANKNAME before
                                    // the upload runs, so the bank is already fixed on the row.
                                    if (!string.IsNullOrWhiteSpace(x.CSOURCEBANK)) (grdBankRecoImp.SelectedItem as BankRecoImportSC).CBANKNAME = x.CSOURCEBANK;
                                    ctxtFileName_DefaultButtonClick(null, null);
                                    // Unlocks bank selection for the preselected row, since it was
                                    // ticked here rather than through the checkbox handler.
                                    gridBankselection.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                }
                                else x.CFILENAME = "";
                            }
                        }
                        catch (Exception ex)
                        {
                            throw ex;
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
        /// Handles the import result. The container holds two lists of packed lists, and entry i of
        /// the first is paired with entry i of the second; both are appended into mGrid1 and
        /// mGrid2.
        /// </summary>
        private void mClient_BankstmtimpoCompleted(object sender, BankstmtimpoCompletedEventArgs e)
        {
            try
            {
                mClient.BankstmtimpoCompleted -= mClient_BankstmtimpoCompleted;
                mContainer = new List<ListContainer>();
                mList1 = new List<ListContainer>();
                mList2 = new List<ListContainer>();

                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mContainer, true))
                {
                    mList1 = DeCompressor.Execute<List<ListContainer>>(mContainer[0].ListItem);
                    mList2 = DeCompressor.Execute<List<ListContainer>>(mContainer[1].ListItem);
                    for (int i = 0; i <= mList1.Count - 1; i++)
                    {

                        List<BankImportFiledsGridTable1> item1 = DeCompressor.Execute<List<BankImportFiledsGridTable1>>(mList1[i].ListItem);
                        mGrid1.AddRange(item1);
                        List<BankImportFiledsGridTable2> item2 = DeCompressor.Execute<List<BankImportFiledsGridTable2>>(mList2[i].ListItem);
                        mGrid2.AddRange(item2);
                    }

                    // When both lists are empty, only the not-found message is shown and the
                    // success message below is skipped.
                    if ((mGrid1.Count == 0 && mGrid2.Count == 0) || (mGrid1 == null && mGrid2 == null))
                    {
                        MessageHelper.Show("Bank Rconciliation Details Not Found", "No Details", grdBankRecoImp);
                    }

                    if ((mGrid1.Count != 0 && mGrid1 != null) || (mGrid2.Count != 0 && mGrid2 != null))
                    {
                        // Duplicate error texts are collapsed through ListComparer. Rows with a
                        // null or empty ERROR are filtered out first, so the comparer never hashes
                        // a null.
                        IEqualityComparer<BankImportFiledsGridTable2> compare = new ListComparer();
                        List<BankImportFiledsGridTable2> ErrGrid = mGrid2.Where(a => a.ERROR != string.Empty && a.ERROR != null).Distinct(compare).ToList();
                        if (ErrGrid != null && ErrGrid.Count > 0)
                        {
                            // Any error opens a modal window hosting the popup grid; otherwise a
                            // success message is shown. dxWin_Closed releases the window and grid
                            // when it closes.
                            dxWin = new BaseDXWindow();
                            dxWin.AnimationType = WindowAnimationType.Slide;
                            dxWin.Title = "Error Report";
                            GridGenerator();
                            this.mSearchBox.GridControl.ShowLoadingPanel = true;
                            this.mSearchBox.Open(true);
                            this.mSearchBox.GridControl.ItemsSource = ErrGrid.ToList();
                            dxWin.Content = this.mSearchBox.GridControl;
                            this.mSearchBox.GridControl.ShowLoadingPanel = false;

                            ErrGrid.Clear();
                            dxWin.Closed += new EventHandler(dxWin_Closed);
                            dxWin.ShowDialog();

                        }
                        else
                        {
                            MessageHelper.Show("File Imported successfully", "File Imported", grdBankRecoImp);
                        }
                    }

                    // After import, the result grids show only entries whose BANKCODE equals the
                    // focused row's OOWNCODE. For a focused code X with any match, the tabs read
                    // "X Report Success" and "X Report failure"; with no match they revert to the
                    // plain titles.
                    var TextSelected = grdBankRecoImp.GetCellValue(grdBankRecoImp.View.FocusedRowHandle, grdBankRecoImp.Columns["OOWNCODE"]);
                    if (TextSelected != null)
                    {
                        var MERGEBANK1_Grid = mGrid1.Where(p => p.BANKCODE == TextSelected.ToString()).ToList();
                        if (MERGEBANK1_Grid != null)
                        {
                            grdBanlrecoImpgrid1.ItemsSource = MERGEBANK1_Grid.ToList();
                        }
                        else
                        {
                            grdBanlrecoImpgrid1.ItemsSource = null;
                        }

                        var MERGEBANK2_Grid = mGrid2.Where(p => p.BANKCODE == TextSelected.ToString()).ToList();
                        if (MERGEBANK2_Grid != null)
                        {
                            grdBanlrecoImpgrid2.ItemsSource = MERGEBANK2_Grid.ToList();
                        }
                        else
                        {
                            grdBanlrecoImpgrid2.ItemsSource = null;
                        }

                        if (MERGEBANK1_Grid.Count > 0 || MERGEBANK2_Grid.Count > 0)
                        {
                            Tabaddpayment.Header = TextSelected + " Report Success";
                            TabFail.Header = TextSelected + " Report failure";
                        }
                        else if (MERGEBANK1_Grid.Count == 0 && MERGEBANK2_Grid.Count == 0)
                        {
                            Tabaddpayment.Header = "Report Success";
                            TabFail.Header = "Report failure";
                        }
                    }
                }

                IsLoading = false;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Unbinds and closes the popup grid and drops the window, so the next error report builds
        /// a new window around the same mSearchBox.
        /// </summary>
        void dxWin_Closed(object sender, EventArgs e)
        {
            mSearchBox.GridControl.ItemsSource = null;
            mSearchBox.Close();
            dxWin.Content = null;
            dxWin = null;
        }

        /// <summary>
        /// Runs before a cell editor opens. For the bank name or select column on a row with a
        /// source bank, it resolves the bank name from the lookup and refills file types for that
        /// row.
        /// </summary>
        private void tblBankRecoImport_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            if (e.RowHandle < 0) return;
            if (grdBankRecoImp.ItemsSource == null) return;
            if (e.Column.FieldName == "CBANKNAME" || e.Column.FieldName == "NSelect")
            {
                var row = e.Row as BankRecoImportSC;
                if (!string.IsNullOrWhiteSpace(row.CSOURCEBANK))
                {
                    string _bankName = string.Empty;
                    // The first lookup entry whose code matches wins. With no match the name
                    // becomes empty, and fillFileType then offers only "None".
                    foreach (BankrecolookupSC item in _BankLookupName)
                    {
                        if (row.CSOURCEBANK == item.CBANKCode)
                        {
                            _bankName = item.CBANKNAME;
                            break;
                        }
                    }

                    row.CBANKNAME = _bankName;
                    grdBankRecoImp.SetCellValue(e.RowHandle, grdBankRecoImp.Columns["CBANKNAME"], _bankName);
                    fillFileType(_bankName, e.RowHandle);
                    // Only the bank name editor is cancelled, so a row with a source bank keeps
                    // the looked-up name, while its select checkbox can still be toggled.
                    if (e.Column.FieldName == "CBANKNAME") e.Cancel = true;
                }
            }
        }

        /// <summary>
        /// Reacts after a cell value is committed. A true value on a row with a bank name copies
        /// OOWNCODE into CACCOUNTNO and refills file types; the column switch then adjusts
        /// editability or refills. FindSampleFiles runs for every change.
        /// </summary>
        void tblBankRecoImport_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            if (e.RowHandle < 0) return;

            var row = (BankRecoImportSC)grdBankRecoImp.CurrentItem;
            if (e.Column == null || row == null) return;

            // This check is not limited to NSelect, so any boolean cell set to true, such as
            // CMSFlag, also refreshes the account number and file types.
            if (object.Equals(e.Value, true) && !string.IsNullOrWhiteSpace(row.CBANKNAME))
            {
                grdBankRecoImp.SetCellValue(e.RowHandle, grdBankRecoImp.Columns["CACCOUNTNO"], row.OOWNCODE);
                fillFileType(row.CBANKNAME, e.RowHandle);
            }

            switch (e.Column.FieldName)
            {
                case "NSelect":
                    if (Convert.ToBoolean(grdBankRecoImp.GetCellValue(grdBankRecoImp.View.FocusedRowHandle, grdBankRecoImp.Columns["NSelect"])))
                    {
                        // AllowEditing belongs to the column, not the row, so these settings
                        // follow whichever row was changed last; FocusedRowChanged sets them again
                        // when focus moves.
                        gridValueDate.AllowEditing = gridCMSBank.AllowEditing = gridignorecms.AllowEditing = gridBankselection.AllowEditing = gridClsFileType.AllowEditing = gridClsBankAccNo.AllowEditing = gridClsFileName.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    }
                    else
                    {
                        // Unticking a row locks its detail columns and clears the file type,
                        // account, file name and both CMS flags.
                        gridValueDate.AllowEditing = gridCMSBank.AllowEditing = gridignorecms.AllowEditing = gridBankselection.AllowEditing = gridClsFileType.AllowEditing = gridClsBankAccNo.AllowEditing = gridClsFileName.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        grdBankRecoImp.SetCellValue(grdBankRecoImp.View.FocusedRowHandle, grdBankRecoImp.Columns["FileType"], string.Empty);
                        grdBankRecoImp.SetCellValue(grdBankRecoImp.View.FocusedRowHandle, grdBankRecoImp.Columns["CACCOUNTNO"], string.Empty);
                        grdBankRecoImp.SetCellValue(grdBankRecoImp.View.FocusedRowHandle, grdBankRecoImp.Columns["CFILENAME"], string.Empty);
                        grdBankRecoImp.SetCellValue(grdBankRecoImp.View.FocusedRowHandle, grdBankRecoImp.Columns["CMSFlag"], false);
                        grdBankRecoImp.SetCellValue(grdBankRecoImp.View.FocusedRowHandle, grdBankRecoImp.Columns["tcIgnoreCMS"], false);
                    }
                    break;

                case "CBANKNAME":
                    fillFileType(row.CBANKNAME, e.RowHandle);
                    break;

                // CMSFlag and tcIgnoreCMS exclude each other: ticking one locks the other's
                // column, and unticking unlocks it.
                case "CMSFlag":
                    if (Convert.ToBoolean(grdBankRecoImp.GetCellValue(grdBankRecoImp.View.FocusedRowHandle, grdBankRecoImp.Columns["CMSFlag"])))
                    {
                        gridignorecms.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }
                    else gridignorecms.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    break;

                case "tcIgnoreCMS":
                    if (Convert.ToBoolean(grdBankRecoImp.GetCellValue(grdBankRecoImp.View.FocusedRowHandle, grdBankRecoImp.Columns["tcIgnoreCMS"])))
                    {
                        gridCMSBank.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }
                    else gridCMSBank.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    break;

                default:
                    break;
            }

            FindSampleFiles();
        }

        /// <summary>
        /// Re-applies column editability for the newly focused row and filters the result grids to
        /// its OOWNCODE. An unticked row has its file type, account and CMS flags cleared but keeps
        /// its file name.
        /// </summary>
        private void tblBankRecoImport_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
            grdBanlrecoImpgrid1.ItemsSource = null; grdBanlrecoImpgrid2.ItemsSource = null;
            BankRecoImportSC SelectedRow = e.NewRow as BankRecoImportSC;
            if (SelectedRow == null) return;

            if (SelectedRow.NSelect == false)
            {
                gridValueDate.AllowEditing = gridCMSBank.AllowEditing = gridignorecms.AllowEditing = gridBankselection.AllowEditing = gridClsFileType.AllowEditing = gridClsBankAccNo.AllowEditing = gridClsFileName.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                grdBankRecoImp.SetCellValue(grdBankRecoImp.View.FocusedRowHandle, grdBankRecoImp.Columns["FileType"], string.Empty);
                grdBankRecoImp.SetCellValue(grdBankRecoImp.View.FocusedRowHandle, grdBankRecoImp.Columns["CACCOUNTNO"], string.Empty);
                grdBankRecoImp.SetCellValue(grdBankRecoImp.View.FocusedRowHandle, grdBankRecoImp.Columns["CMSFlag"], false);
                grdBankRecoImp.SetCellValue(grdBankRecoImp.View.FocusedRowHandle, grdBankRecoImp.Columns["tcIgnoreCMS"], false);
            }

            if (SelectedRow.NSelect == true)
            {
                if (!ApplyVar.Equals("Apply"))
                {
                    gridValueDate.AllowEditing = gridCMSBank.AllowEditing = gridignorecms.AllowEditing = gridBankselection.AllowEditing = gridClsFileType.AllowEditing = gridClsBankAccNo.AllowEditing = gridClsFileName.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    // File types are filled for the first selected row handle. During the bulk
                    // apply the ApplyVar guard skips this, so the copied FileType is not replaced
                    // by the bank's first format.
                    fillFileType(SelectedRow.CBANKNAME, grdBankRecoImp.GetSelectedRowHandles().FirstOrDefault());
                }
            }

            // Both filters compare BANKCODE with the focused row's OOWNCODE, matching the headers
            // set after import.
            var MERGEBANK1_Grid = mGrid1.Where(p => p.BANKCODE == SelectedRow.OOWNCODE.ToString()).ToList<BankImportFiledsGridTable1>();
            if (MERGEBANK1_Grid != null) grdBanlrecoImpgrid1.ItemsSource = MERGEBANK1_Grid.ToList(); else grdBanlrecoImpgrid1.ItemsSource = null;

            var MERGEBANK2_Grid = mGrid2.Where(p => p.BANKCODE == SelectedRow.OOWNCODE.ToString()).ToList<BankImportFiledsGridTable2>();
            if (MERGEBANK2_Grid != null) grdBanlrecoImpgrid2.ItemsSource = MERGEBANK2_Grid.ToList(); else grdBanlrecoImpgrid2.ItemsSource = null;

            if (MERGEBANK2_Grid.Count > 0 || MERGEBANK1_Grid.Count > 0)
            {
                Tabaddpayment.Header = SelectedRow.OOWNCODE + " Report Success";
                TabFail.Header = SelectedRow.OOWNCODE + " Report failure";
            }
            else if (MERGEBANK1_Grid.Count == 0 && MERGEBANK2_Grid.Count == 0)
            {
                Tabaddpayment.Header = "Report Success";
                TabFail.Header = "Report failure";
            }
        }

        /// <summary>
        /// For ticked rows with a bank name, an empty file type or file name is displayed as a
        /// single space instead of the column's default text.
        /// </summary>
        private void grdBankRecoImp_CustomColumnDisplayText(object sender, CustomColumnDisplayTextEventArgs e)
        {
            BankRecoImportSC row = e.Row as BankRecoImportSC; if (row == null) return;
            if (e.Column.FieldName == "FileType")
            {
                if (row.NSelect && row.CBANKNAME != null) e.DisplayText = string.IsNullOrWhiteSpace(row.FileType) ? " " : row.FileType;
            }
            if (e.Column.FieldName == "CFILENAME")
            {
                if (row.NSelect && row.CBANKNAME != null) e.DisplayText = string.IsNullOrWhiteSpace(row.CFILENAME) ? " " : row.CFILENAME;
            }
        }

        /// <summary>
        /// When FileType is edited and more than one row is ticked, offers once per submit round to
        /// copy this row's bank and file type to the other ticked rows. Yes or No sets mssgCount so
        /// the question is not repeated; Cancel leaves it at zero so it returns on the next edit.
        /// </summary>
        void tblBankRecoImport_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            if (e.RowHandle < 0) return;
            var obj = (BankRecoImportSC)grdBankRecoImp.CurrentItem;
            if (obj == null) return;

            if (e.Column == null) return;

            if ((e.Column.FieldName == "Nselect")) tblBankRecoImport.CommitEditing();

            if ((e.Column.FieldName.Equals("FileType")))
            {
                tblBankRecoImport.CommitEditing();
                /* Check For Multiple Selection*/
                List<BankRecoImportSC> checkSelectedItemsFromTble = _Client.Where(row => row.NSelect == true).ToList();
                if (checkSelectedItemsFromTble.Count > 1)
                {
                    if (mssgCount == 0)
                    {
                        ErrorWindow.Result _Msgstatus = MessageHelper.Show("Apply same Bank and FileType to all selected Bank Code ?", "Bank Selection", AppControls.MsgBoxBtnType.YesNoCancel);
                        if (_Msgstatus == ErrorWindow.Result.Yes)
                        {
                            ApplyVar = "Apply";
                            // Only ticked rows without a source bank are changed; rows whose bank
                            // is fixed by CSOURCEBANK keep their own bank and file type.
                            _Client.Where(p => p.NSelect && string.IsNullOrWhiteSpace(p.CSOURCEBANK)).Select(x => x).ToList().ForEach(y =>
                            {
                                y.CBANKNAME = obj.CBANKNAME;
                                y.FileType = obj.FileType;
                            });

                            // Rebinding refreshes the grid with the bulk-edited objects; ApplyVar
                            // is set during the rebind and cleared straight after.
                            grdBankRecoImp.ItemsSource = null;
                            grdBankRecoImp.ItemsSource = _Client;
                            ApplyVar = string.Empty;
                            tblBankRecoImport.CommitEditing(true, false);
                            mssgCount = 1;
                        }
                        if (_Msgstatus == ErrorWindow.Result.No) mssgCount = 1;
                    }
                }
            }
        }

        private void tblBankRecoImport_FocusedColumnChanged(object sender, FocusedColumnChangedEventArgs e)
        {

        }

        /// <summary>
        /// Select-all checkbox. Ticking marks every row, fills its file types and copies OOWNCODE
        /// into CACCOUNTNO; unticking clears selection, file type, account, file name and the new
        /// upload name on every row.
        /// </summary>
        private void chkSelect_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            int i = 0;
            if ((bool)e.NewValue && grdBankRecoImp.ItemsSource != null)
            {
                foreach (var item in _Client)
                {
                    var obj = item;
                    obj.NSelect = true;
                    // The running index i is passed as the row handle, so each row in list order
                    // gets its own first file type.
                    fillFileType(obj.CBANKNAME, i++);
                    obj.CACCOUNTNO = obj.OOWNCODE;
                }
            }
            else
            {
                foreach (var item in _Client)
                {
                    var obj = item;
                    obj.NSelect = false;
                    obj.FileType = obj.CACCOUNTNO = obj.CFILENAME = obj.NEWFILENAME = string.Empty;
                }
            }
            // The bound objects were changed directly, so the grid is unbound and rebound to show
            // the new values.
            grdBankRecoImp.ItemsSource = null;
            grdBankRecoImp.ItemsSource = _Client;
        }

        /// <summary>
        /// Double-clicking the file name cell of a ticked row starts file selection and upload;
        /// other cells and unticked rows do nothing.
        /// </summary>
        void tblBankRecoImport_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            if (tblBankRecoImport.FocusedRowHandle < 0) return;
            var obj = (BankRecoImportSC)grdBankRecoImp.CurrentItem;
            if (obj == null) return;
            if (obj.NSelect && grdBankRecoImp.CurrentColumn.FieldName == "CFILENAME") InitializeUpload();
        }

        /// <summary>
        /// Picks the statement file for the selected row and starts its upload. An existing
        /// remembered path short-circuits the condition, so the open dialog appears only when the
        /// row has no usable file.
        /// </summary>
        private void InitializeUpload()
        {
            try
            {
                BankRecoImportSC objs = tblBankRecoImport.DataControl.SelectedItem as BankRecoImportSC;
                if (objs == null) return;

                Microsoft.Win32.OpenFileDialog FileDialog = new Microsoft.Win32.OpenFileDialog();
                UploadControl UploadProgressBar = new UploadControl();

                FileDialog.Filter = "(*.*)|*.*";
                FileDialog.Multiselect = false;

                if ((!string.IsNullOrWhiteSpace(objs.CFILENAME) && File.Exists(objs.CFILENAME))

                    || FileDialog.ShowDialog() == true)
                {

                    if (!string.IsNullOrWhiteSpace(objs.CFILENAME) && File.Exists(objs.CFILENAME))
                        FileDialog.FileName = objs.CFILENAME;

                    // The upload name is OOWNCODE, then the import date as eight digits
                    // day-month-year, then "BankReco", then the source extension; for code AB1 and
                    // a .csv file it is AB1 plus those digits plus BankReco.csv.
                    objs.NEWFILENAME = objs.OOWNCODE + objs.DBANKRECOIMPORTDATE.ToString("ddMMyyyy") + "BankReco" + Path.GetExtension(FileDialog.FileName);
                    objs.tcOrignalfilename = FileDialog.FileName;
                    lcSpanInterestOnFile = this.UploadFile(new FileInfo(FileDialog.FileName), objs.NEWFILENAME, UploadProgressBar, "btnPath1");

                    // Focus moves to the account column after both a successful pick and a cancel,
                    // so the user continues there.
                    tblBankRecoImport.DataControl.CurrentColumn = grdBankRecoImp.Columns["CACCOUNTNO"];

                }
                else
                {
                    // On cancel, the row's upload name and file name are cleared, so the file-name
                    // check on submit stops this row.
                    MessageHelper.Show("No Download File Selected by You", "Download File Selection", grdBankRecoImp);
                    objs.NEWFILENAME = string.Empty;
                    grdBankRecoImp.SetCellValue(grdBankRecoImp.View.FocusedRowHandle, grdBankRecoImp.Columns["CFILENAME"], string.Empty);
                    tblBankRecoImport.DataControl.CurrentColumn = grdBankRecoImp.Columns["CACCOUNTNO"];
                    return;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void ctxtFileName_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            InitializeUpload();
        }

        /// <summary>
        /// Streams the chosen file to a web handler. The handler address is built from the app's
        /// service address by swapping the service file for the handler path. The row's CFILENAME
        /// cell receives only the bare file name, without its folder, and that name is returned.
        /// </summary>
        public string UploadFile(FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar, string tcButton)
        {
            UploadProgressBar.Items.Clear();
            Stream fs = null;

            fs = vFileInfo.OpenRead();
            // The upload item is named with FileName, the generated NEWFILENAME, not the file's
            // own name.
            UploadProgressBar.Items.Add(new DevExpress.Xpf.Controls.ItemInfo(FileName, fs, null));
            UploadProgressBar.WebHandlerUri = new Uri(((App)App.Current).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));
            UploadProgressBar.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(UploadProgressBar_UploadError);

            grdBankRecoImp.SetCellValue(grdBankRecoImp.View.FocusedRowHandle, grdBankRecoImp.Columns["CFILENAME"], vFileInfo.Name);
            UploadProgressBar.Visibility = Visibility.Visible;
            // StartUpload returns before the transfer finishes; failures arrive later through
            // UploadProgressBar_UploadError as a message box.
            UploadProgressBar.StartUpload();

            return vFileInfo.Name;
        }

        private void UploadProgressBar_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
        }

        #endregion

        #region Interface

        public string GetTitle()
        {
            return ("Bank Reconciliation Import");
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return tblBankRecoImport;
            }
        }

        /// <summary>
        /// Detaches both service handlers and aborts the client before dropping it, then detaches
        /// the grid events and clears the lists, grids and named controls, so the control must not
        /// be used after this.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.BankstmtimpoCompleted -= mClient_BankstmtimpoCompleted;
                mClient.getBankrecoimportDetailCompleted -= mClient_getBankrecoimportDetailCompleted;
                mClient.Abort();
                mClient = null;
            }
            tblBankRecoImport.CellValueChanged -= tblBankRecoImport_CellValueChanged;
            tblBankRecoImport.CellValueChanging -= tblBankRecoImport_CellValueChanging;
            tblBankRecoImport.FocusedRowChanged -= tblBankRecoImport_FocusedRowChanged;
            tblBankRecoImport.ShowingEditor -= tblBankRecoImport_ShowingEditor;

            grdBankRecoImp.CustomColumnDisplayText -= grdBankRecoImp_CustomColumnDisplayText;
            tblBankRecoImport.FocusedColumnChanged -= tblBankRecoImport_FocusedColumnChanged;
            if (ctxtFileName != null)
            {
                ctxtFileName.DefaultButtonClick -= ctxtFileName_DefaultButtonClick;
                ctxtFileName = null;
            }

            grdBankRecoImp.ItemsSource = grdBanlrecoImpgrid1.ItemsSource = grdBanlrecoImpgrid2.ItemsSource = null;
            grdBanlrecoImpgrid2 = grdBanlrecoImpgrid1 = grdBankRecoImp = null;
            _BankLookupName = null; _Client = null;

            mGrid1 = null; mGrid2 = null;
            mSearchBox = null; lcSpanInterestOnFile = null;
            ApplyVar = null;
            BtnBasic = null; BtnLayout = null;
            ccboBankSelct = ccboFiletype = null;
            chkCMS = null;
            ctxtBankAccNo = null; dtValueDate = null;
            grid2Dramt = grid2Description = grid2date = grid2Cramt = grid2Cheque = grid1date = grid1Cheque = null;
            gridClsFileType = gridClsFileName = gridClsBankAccNo = gridBankselection = grid2reson = grid2Flg = null;
            gridUTR = gridreson = gridDramt = gridDescription = gridCramt = gridColumn3 = gridColumn2 = gridignorecms = gridCMSBank = gridSF = gridValueDate = null;
            LayoutRoot = null; SelectRow = null; Tabaddpayment = null;
            tabControl = null; TabFail = null; tblBankreco = null; tblBankRecoImport = null; tblBankrecotab2 = null;
            lstFileType = null; mContainer = null; mList1 = null; mList2 = null; lstShortcutInfo = null;
            dxWin = null;
        }
        #endregion

        #region Object List Comparer
        /// <summary>
        /// Treats two result rows as equal when their ERROR texts match, so Distinct keeps one row
        /// per distinct error message.
        /// </summary>
        public class ListComparer : IEqualityComparer<BankImportFiledsGridTable2>
        {
            public bool Equals(BankImportFiledsGridTable2 obj1, BankImportFiledsGridTable2 obj2)
            {
                if (obj1.ERROR == obj2.ERROR)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }

            /// <summary>
            /// The hash comes from ERROR alone, in line with Equals; a null ERROR would throw here,
            /// so callers filter those rows out first.
            /// </summary>
            public int GetHashCode(BankImportFiledsGridTable2 obj1)
            {
                return obj1.ERROR.GetHashCode();
            }
        }
        #endregion
    }
}
