/*
 * Builds a portfolio export from filters the user picks (segment, software type, date range,
 * clients, product, branch and option flags), sends them to the utility service, and can show the
 * prepared rows in a cash grid and a derivatives grid. The OptionName given to the constructor
 * selects the report codes, the heading, the software types offered, the default dates and the
 * numeric segment code sent with the request. A successful export reply enables the Export button,
 * which saves the zip returned with that reply. When grid display is on, the reply lists zip parts
 * that are fetched one at a time through the addon service, deserialized, and bound first to the
 * cash grid and then to the derivatives grid. A search window lets the user pick clients by
 * leading letter, and the chosen codes are merged into the client box as a comma list. Excel
 * export switches each filled grid to a shorter column layout and writes one sheet per grid.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.PdfViewer;
using FenraTo.AddonProxy;
using FenraTo.UtilityServiceProxy;
using Model;
using System.Reflection;
using System.Globalization;
using System.Windows.Markup;
using DevExpress.Xpf.Grid.LookUp;
using Microsoft.Win32;
using TalteTra;
using System.Windows.Controls.Primitives;
using FenraTo.LDErrorWriter;

namespace FenraTo.GeneralUtilities.Export.PortfolioExport
{
    public partial class MilesSoftwareExport : BaseControl, IBaseControl
    {
        /// <summary>
        /// OptionName must be stored before FillInitialData runs, because that method reads it to
        /// choose the software types and the default dates. The grid columns are built before any
        /// data can arrive. SearchDone and Closed on the shared search window are subscribed once
        /// here; search_Closed unsubscribes them again.
        /// </summary>
        public MilesSoftwareExport(string OptionName)
        {
            InitializeComponent();
            this.OptionName = OptionName;
            grVWDrevSegment.ReportCode = @"839";
            grVWCashSegment.ReportCode = @"840";
            // For "brPortfolioE1747" both grids get other report codes and lcHeading is replaced.
            // lcHeading feeds GetTitle and the Excel report header; otherwise it keeps its field
            // default "Other Software".
            if (this.OptionName == "brPortfolioE1747")
            {
                grVWDrevSegment.ReportCode = @"838";
                grVWCashSegment.ReportCode = @"841";
                lcHeading = @"Miles Software";
            }
            _CurrActionControl = navCrud;
            ShortCutBind();
            ButtonFuncCall();
            lytSoftwareType.Visibility = System.Windows.Visibility.Visible;
            GridColumnGenerator(grConCashSegment, "C");
            GridColumnGenerator(grConDrevSegment, "D");
            FillInitialData();
            search.Closed += new EventHandler(search_Closed);
            search.SearchDone += new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            // The focus call is queued on the dispatcher, so it runs after the constructor has
            // finished instead of while the control is still being set up.
            Dispatcher.BeginInvoke(() => ccboSegment.Focus());
        }

        /// <summary>
        /// Applies one of four column layouts to grid1: "C" and "D" are the on-screen cash and
        /// derivative layouts, and "CEXCEL" and "DEXCEL" are the shorter layouts used for Excel
        /// export. Any other code leaves the grid unchanged. The six pipe-delimited strings are
        /// read by position, so entry i of each string describes the same column, and every string
        /// must have the same number of entries. In the "C" layout, for example, entry 23 is header
        /// "Quantity", field NQUANTITY, type N, summary Y. The shared FieldHeader to ColumnSummary
        /// fields are overwritten on each call.
        /// </summary>
        private void GridColumnGenerator(GridControl grid1, string tcSegment)
        {
            if (tcSegment == "C")
            {
                FieldHeader = @"Client Code|Client Name|Term Code|Scrip Code|Scrip Name|BSE Code|Symbol|Series|ISIN Code|Exchange|Segment|Operation|Regn.No.|Dt. of Tran.|Payin Dt.|PayOut Dt.|Payin Sec. Dt.|PayOut Sec. Dt.|Order No.|Order Time|Trade Number|Trade Time|Quantity|Buy/Sell|Market Rate|Net Rate|Contract|Final Chgs.|Other Chgs.|Stt Chg.|Stax chg.|SBC+KKC|TurnOver|Brokerage";
                FieldName = @"CCLIENTCODE|CCLIENTNAME|CTERMINALCODE|CSCRIPCODE|CSCRIPNAME|CBSECODE|CNSESYMBOL|CNSESERIES|CISINCODE|CEXCHCODE|CSEGMENT|COPERATION|CSEBIREGISTRATIONNUMBER|DTRANSACTIONDATE|DPAYINDATEFINANCE|DPAYOUTDATEFINANCE|DPAYINDATESECURITIES|DPAYOUTDATESECURITIES|CORDERNUMBER|CORDERTIME|CTRADENUMBER|CTRADETIME|NQUANTITY|CBUYSELL|NMARKET|NNETRATE|CCONTRACT|NFINALCHARGE|NOTHERCHGALLOC|NSTTCHGALLOC|NSTAXCHGALLOC|NCESSCHGALLOC|NTURNCHGALLOC|NRUNNINGBROKERAGE";
                ColumnVisible = @"Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                ColumnWidth = @"80|150|80|80|120|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80";
                DataType = @"C|C|C|C|C|C|C|C|C|C|C|C|C|D|D|D|D|D|C|C|C|C|N|C|N2|N2|C|N2|N2|N2|N2|N2|N2|N2";
                ColumnSummary = @"N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|Y|Y|N|Y|Y|Y|Y|Y|Y|Y";

                // The SearchBox exists only to generate the columns and is disposed when the using
                // block ends. The generateCol field still refers to it afterwards, and the
                // parameterless GridColumnGenerator reads that field.
                using (generateCol = new SearchBox())
                {
                    generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, grid1, "", false, "", "");
                    generateCol.ShowColumnChooser(false);
                }
            }
            else if (tcSegment == "CEXCEL")
            {
                FieldHeader = @"Contract No.|Exchange|Tran. Dt.|Segment|BSE Code|Symbol|Series|ISIN Code|Scrip Name|Quantity|Market Rate|Net Rate|Final Chgs.|Other Chgs.|STT Chgs.|STAX Chgs.|Payin Dt.|PayOut Dt.|Payin Sec.|PayOut Sec.|Order No.|Order Time";
                FieldName = @"CCONTRACT|CEXCHCODE|DTRANSACTIONDATE|CSEGMENT|CBSECODE|CNSESYMBOL|CNSESERIES|CISINCODE|CSCRIPNAME|NQUANTITY|NMARKET|NNETRATE|NFINALCHARGE|NOTHERCHGALLOC|NSTTCHGALLOC|NSTAXCHGALLOC|DPAYINDATEFINANCE|DPAYOUTDATEFINANCE|DPAYINDATESECURITIES|DPAYOUTDATESECURITIES|CORDERNUMBER|CORDERTIME";
                ColumnVisible = @"Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                ColumnWidth = @"80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80";
                DataType = @"C|C|D|C|C|C|C|C|C|N|N2|N2|N2|N2|N2|N2|D|D|D|D|C|C";
                ColumnSummary = @"N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N";

                using (generateCol = new SearchBox())
                {
                    generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, grid1, "", false, "", "");
                    generateCol.ShowColumnChooser(false);
                }
            }
            else if (tcSegment == "D")
            {
                FieldHeader = @"Client Code|Client Name|Terminal Code|Scrip Code|scrip Name|BSE Code|Symbol|Series|Strike Price|Option Type|Expiry Date|Exchange|Segment|Booktype|Settlement|Operation|unique No.|Regn. No.|Membership Cd.|Tran. Dt.|Payin Dt.|Payout Dt.|Payin Sec. Dt.|Payout Sec. Dt.|Order No.|Order Time|Trade Number|Trade Time|Quantity|Buy/Sell|Market|Net Rate|Saubrok|Contract|Finan Chgs.|Other Chgs.|STT Chgs.|Stax chgs.|TurnOver|Brokerage|ISIN|Multiplier";
                FieldName = @"CCLIENTCODE|CCLIENTNAME|CTERMINALCODE|CSCRIPCODE|CSCRIPNAME|CBSECODE|CNSESYMBOL|CNSESERIES|NSTRIKEPRICE|COPTIONTYPE|DEXPIRYDATE|CEXCHCODE|CSEGMENT|CBOOKTYPE|NSETTLEMENT|COPERATION|NUNIQUENO|CSEBIREGISTRATIONNUMBER|CMEMBERSHIPCODE|DTRANSACTIONDATE|DPAYINDATEFINANCE|DPAYOUTDATEFINANCE|DPAYINDATESECURITIES|DPAYOUTDATESECURITIES|CORDERNUMBER|CORDERTIME|CTRADENUMBER|CTRADETIME|NQUANTITY|CBUYSELL|NMARKET|NNETRATE|NSAUBROK|CCONTRACT|NFINALCHARGE|NOTHERCHGALLOC|NSTTCHGALLOC|NSTAXCHGALLOC|NRUNNINGTURNOVER|NRUNNINGBROKERAGE|CISINCODE|NMULTIPLIER";
                ColumnVisible = @"Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N";
                ColumnWidth = @"80|150|80|80|120|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|110|80";
                DataType = @"C|C|C|C|C|C|C|C|N2|C|D|C|C|C|N|C|N|C|C|D|D|D|D|D|C|C|C|C|N|C|N2|N2|N|C|N2|N2|N2|N2|N2|N2|C|N";
                ColumnSummary = @"N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|C|Y|Y|Y|C|Y|Y|Y|Y|Y|Y|N|N";

                using (generateCol = new SearchBox())
                {
                    generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, grid1, "", false, "", "");
                    generateCol.ShowColumnChooser(false);
                }
            }
            else if (tcSegment == "DEXCEL")
            {
                FieldHeader = @"BSE Code|Symbol|Expiry Dt.|Option Type|Strike Price|Tran.Dt.|BuySell|Market Rate|Net Rate|Quantity|Fianal Chgs.|Other Chgs.|STT Chgs.|Stax Chgs.|Contract|Order No.|Trade No.";
                FieldName = @"CBSECODE|CNSESYMBOL|DEXPIRYDATE|COPTIONTYPE|NSTRIKEPRICE|DTRANSACTIONDATE|CBUYSELL|NMARKET|NNETRATE|NQUANTITY|NFINALCHARGE|NOTHERCHGALLOC|NSTTCHGALLOC|NSTAXCHGALLOC|CCONTRACT|CORDERNUMBER|CTRADENUMBER";
                ColumnVisible = @"Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                ColumnWidth = @"80|150|80|80|120|80|80|80|80|80|80|80|80|80|80|80|80";
                DataType = @"C|C|D|C|N2|D|C|N2|N2|N|N2|N2|N2|N2|C|C|C";
                ColumnSummary = @"N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|N|N|N";

                using (generateCol = new SearchBox())
                {
                    generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, grid1, "", false, "", "");
                    generateCol.ShowColumnChooser(false);
                }
            }
        }

        /// <summary>
        /// Fills the shortcut help list that becomes visible when InfoClick sets
        /// ShowShortcutKeyInfo.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }

        /// <summary>
        /// Sets up the selection lists and the date range, then starts the asynchronous product and
        /// branch load. The software types are "I" and "II", plus "III", "IV" and "V" for
        /// "brPortfolioE1749". The segment list always holds "Cash" and "Derivatives", and index 0
        /// is selected in both combos.
        /// </summary>
        private void FillInitialData()
        {
            loSoftType = new List<GetSoftType>();

            loSoftType.Add(new GetSoftType() { SOFTWARETYPE = "I" });
            loSoftType.Add(new GetSoftType() { SOFTWARETYPE = "II" });
            if (OptionName == "brPortfolioE1749")
            {
                loSoftType.Add(new GetSoftType() { SOFTWARETYPE = "III" });
                loSoftType.Add(new GetSoftType() { SOFTWARETYPE = "IV" });
                loSoftType.Add(new GetSoftType() { SOFTWARETYPE = "V" });
            }

            cbSoftwareType.ItemsSource = loSoftType;
            cbSoftwareType.ValueMember = "SOFTWARETYPE";
            cbSoftwareType.DisplayMember = "SOFTWARETYPE";
            cbSoftwareType.SelectedIndex = 0;


            loSegmentType = new List<GetSegmentType>();
            loSegmentType.Add(new GetSegmentType() { SEGMENT = "Cash" });
            loSegmentType.Add(new GetSegmentType() { SEGMENT = "Derivatives" });

            ccboSegment.ItemsSource = loSegmentType;
            ccboSegment.ValueMember = "SEGMENT";
            ccboSegment.DisplayMember = "SEGMENT";
            ccboSegment.SelectedIndex = 0;

            // "brPortfolioE1747" defaults both dates to the current date and time. Every other
            // option uses the company's financial year bounds.
            if (OptionName == "brPortfolioE1747")
            {
                dtpFromDate.DateTime = System.DateTime.Now;
                dtpToDate.DateTime = System.DateTime.Now;
            }
            else {
                // ParseExact needs exactly two-digit day, two-digit month and four-digit year
                // separated by slashes, and throws FormatException for any other text in
                // FinStartdate or Enddate.
                dtpFromDate.DateTime = System.DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                dtpToDate.DateTime = System.DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            }

            // The reply is handled by mUtility_getPortfolioProductCompleted, which fills the
            // product and branch pickers. Later client-list requests assign new clients to
            // mUtility, so Dispose only reaches the most recent one.
            mUtility = ServiceFactory.CreateUtilityServiceClient();
            mUtility.getPortfolioProductCompleted += new EventHandler<getPortfolioProductCompletedEventArgs>(mUtility_getPortfolioProductCompleted);
            mUtility.getPortfolioProductAsync(null);
        }

        /// <summary>
        /// Only "ProductMaster" does anything; it stores the product code that Helper.ProductCode
        /// derives from cboProduct in tcProductDetails.
        /// </summary>
        private void TextLoadDetails(string OptionFor)
        {
            switch (OptionFor)
            {
                case "ProductMaster":
                    this.tcProductDetails = Helper.ProductCode(cboProduct);
                    break;
                default:
                    break;
            }
        }

        /// <summary>
        /// Export starts disabled. In this class it is enabled only by
        /// mUtility_getPortfolioexportCompleted after a successful reply, and that is the point
        /// where _FileExport is set. Each delegate returns true to navCrud.
        /// </summary>
        private void ButtonFuncCall()
        {
            navCrud.EnableButton(AppControls.ButtonType.Export, false);
            navCrud.OkFunc = () => { BasicButtons_OkClick(); return true; };
            navCrud.ExportToExcelFunc = () => { BasicButtons_ExcelClick(); return true; };
            navCrud.ExportFunc = new Func<bool>(CommandExport);
            navCrud.InfoFunc = () => { InfoClick(); return true; };

        }

        /// <summary>
        /// Saves the zip held in _FileExport to a file the user picks. It depends on a successful
        /// export reply having set _FileExport, which is what enables the button. It returns true
        /// whether the user declines, cancels the dialog or saves.
        /// </summary>
        private bool CommandExport()
        {
            var rlo = MessageHelper.Show("Would you like to Download File ?", "File Download", MsgBoxBtnType.YesNo);
            if (rlo == ErrorWindow.Result.Yes)
            {
                objSFD = new SaveFileDialog();
                objSFD.DefaultExt = "*.zip";
                objSFD.Filter = "All files (*.Zip)|*.Zip";
                objSFD.FileName = _FileExport.ZipName;
                objSFD.FilterIndex = 1;
                if (objSFD.ShowDialog() == true)
                {
                    // The bytes are written straight to the stream that the dialog opens. Closing
                    // the BinaryWriter also closes that file stream.
                    BinaryWriter bw = new BinaryWriter(objSFD.OpenFile());
                    bw.Write(_FileExport.ZipStream);
                    bw.Close();
                    var rlo1 = MessageHelper.Show("File Saved Successfully", "File Saved", MsgBoxBtnType.Ok);
                    if (rlo1 == ErrorWindow.Result.Yes)
                        DeCompressor.UnZipFileOpen(objSFD.FileName);
                }
            }
            return true;
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        #region Events
        void BasicButtons_OkClick()
        {
            GetData();

        }

        /// <summary>
        /// Writes the grids that have visible rows as separate sheets, in the order cash then
        /// derivatives. The header is a pipe-separated set of lines. With lcHeading "Other
        /// Software" the first part reads "Portfolio Export - Other Software : " followed by the
        /// financial year and " |". When both grids have rows, "Cash Segment" and "Derivatives
        /// Segment" are appended one after the other after the last pipe. Any exception is shown to
        /// the user as a message.
        /// </summary>
        void BasicButtons_ExcelClick()
        {
            try
            {
                // The non-short-circuit | evaluates both counts; the result is the same as ||.
                if ((grConCashSegment.VisibleRowCount > 0) | (grConDrevSegment.VisibleRowCount > 0))
                {
                    strReoprtHeader = string.Format("Portfolio Export - {1} : {0} |", CurrentCompany.FinancialYear, lcHeading);
                    strReoprtHeader += string.Format("From Date : {0}|", dtpFromDate.DateTime.ToString("dd/MM/yyyy"));
                    strReoprtHeader += string.Format("To Date : {0}|", dtpToDate.DateTime.ToString("dd/MM/yyyy"));

                    lcSegmentDetails = string.Empty;

                    ListGrid = new List<GridControl>();
                    ListsheetNames = new List<string>();
                    if (grConCashSegment.VisibleRowCount > 0)
                    {
                        // The grid is switched to the export layout before ExportDataGrids reads
                        // its columns, so the sheet gets the shorter set of columns.
                        GridColumnGenerator(grConCashSegment, "CEXCEL");

                        lcSegmentDetails = "Cash Segment";
                        strReoprtHeader += lcSegmentDetails;

                        ListGrid.Add(grConCashSegment);
                        ListsheetNames.Add("Cash Segment");
                    }

                    if (grConDrevSegment.VisibleRowCount > 0)
                    {
                        GridColumnGenerator(grConDrevSegment, "DEXCEL");

                        lcSegmentDetails = "Derivatives Segment";
                        strReoprtHeader += lcSegmentDetails;

                        ListGrid.Add(grConDrevSegment);
                        ListsheetNames.Add("Derivatives Segment");
                    }

                    // ExportDataGrids returns a message string, and it is shown only when it is
                    // not blank.
                    lcStr = ExportToExcel.ExportDataGrids(ListGrid, "PortFolioExport", ListsheetNames, strReoprtHeader, CurrentCompany.Telnofen, "Description", "Cyan", AppResources.XLVersion);

                    if (!string.IsNullOrWhiteSpace(lcStr))
                        MessageHelper.Show(lcStr, "Export Done");
                }
                else
                {
                    MessageHelper.Show("No records found for Export to Excel", "Export to Excel");
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        void ButtonInfo_Click(object sender, RoutedEventArgs e)
        {
            ShowSearch(true);
        }

        /// <summary>
        /// Rebuilds the client-picker columns and opens the search window modally.
        /// RadioButtonChecked is subscribed on every opening and removed again in search_Closed.
        /// </summary>
        private void ShowSearch(bool RangeSelected)
        {
            GridColumnGenerator();
            search.RadioButtonChecked += new EventHandler(search_RadioButtonChecked);
            search.ShowDialog();
        }

        /// <summary>
        /// When the user confirms, every value in molSelectedItems is treated as an
        /// IList&lt;object&gt; of client rows and flattened into listClients. The OOWNCODE of each
        /// row with NSelect set is joined with a trailing comma. For example, selected codes A1 and
        /// B2 give "A1,B2,", which FormatUDSFiled merges into leClAccount. The window is hidden on
        /// both paths, and exceptions are swallowed.
        /// </summary>
        private void search_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    listClients = new List<getClientlisttable>();
                    string lstrClient = string.Empty;
                    // ElementAt walks the selection in its enumeration order. Each value is cast
                    // with "as", so a value that is not an IList<object> gives null to the
                    // foreach.
                    for (short i = 0; i < search.molSelectedItems.Count; i++)
                    {
                        KeyValuePair<string, object> kvp = search.molSelectedItems.ElementAt(i);
                        foreach (object item in kvp.Value as IList<object>)
                            listClients.Add(item as getClientlisttable);
                    }

                    foreach (getClientlisttable item in listClients)
                        if (item.NSelect)
                            lstrClient = lstrClient + item.OOWNCODE + ",";

                    if (lstrClient != "")
                        leClAccount.Text = FormatUDSFiled(leClAccount.Text.Replace(" ", " "), lstrClient.Replace(" ", ""));

                    search.Hide();
                    completedWork = false;
                    IsLoading = false;
                }
                else
                {
                    IsLoading = false;
                    search.Hide();
                    completedWork = false;
                }
            }
            catch (Exception ex)
            {

            }
        }

        /// <summary>
        /// Appends each non-blank token of _NewString that does not already occur in _OldString,
        /// each prefixed with a comma, then drops one leading comma. Example: old "" and new
        /// "A1,B2," give ",A1,B2" and then "A1,B2". Old "A1" and new "A1,C3," give "A1,C3". The
        /// presence check is a substring test, so "B1" is not added when the old text is "AB12".
        /// </summary>
        private string FormatUDSFiled(string _OldString, string _NewString)
        {
            string strfinal = _OldString;
            string[] strlist = _NewString.Split(',');
            foreach (string str in strlist)
            {
                if (str.Trim() != string.Empty)
                {
                    if (!(_OldString.Contains(str)))
                    {
                        strfinal = strfinal + string.Format(",{0}", str);
                    }
                }
            }
            // The leading comma appears when _OldString was empty, because every token added is
            // given its own leading comma.
            if (strfinal.Length > 0)
            {
                if (strfinal.Substring(0, 1).Contains(","))
                {
                    strfinal = strfinal.Substring(1, strfinal.Length - 1);
                }
            }
            return strfinal;
        }

        /// <summary>
        /// Removes the Closed and SearchDone handlers subscribed in the constructor and the
        /// RadioButtonChecked handler added by ShowSearch.
        /// </summary>
        private void search_Closed(object sender, EventArgs e)
        {
            search.Closed -= new EventHandler(search_Closed);
            search.RadioButtonChecked -= new EventHandler(search_RadioButtonChecked);
            search.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
        }

        /// <summary>
        /// Defines the 13 client-picker columns on the search window's grid, with a leading Select
        /// column of type K bound to NSelect. It uses the generateCol field set by the last
        /// segment-layout call. Failures are written to the error log, not shown to the user.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                string FieldHeader = @"Select|Client Code|Client Name|Segment|Br. Code|Family Code|Sub Family|Remisser Code|Terminal Code|Dealer Code|Introducer Code|Teamleader Code|Relationship Code";
                string FieldName = @"NSelect|OOWNCODE|FIBSACCT|CSEGMENT|BRCODE|FAMILY|SUBFAMILY|SUBCODE|CTERMCODE|DEALERCODE|CINTRODUCERCODE|CTEAMLEADER|CRELATIONSHIPCODE";
                string ColumnWidth = @"70|100|250|60|100|100|100|100|100|100|100|100|100";
                string DataType = @"K|C|C|C|C|C|C|C|C|C|C|C|C";
                string ColumnVisible = @"Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                string ColumnSummary = @"Y|N|N|N|N|N|N|N|N|N|N|N|N";

                generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, search.GridControl, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Reloads the search list for the letter button the user pressed. "All" adds no filter.
        /// "0-9" keeps accounts whose first character code is outside 65 to 90, the range of
        /// uppercase A to Z, and excludes the Bank and Cash types. Any other text becomes a LIKE
        /// prefix filter that excludes Bank, with quotes doubled, so O'B becomes 'O''B%'. The
        /// request is always sent with segment 1.
        /// </summary>
        private void search_RadioButtonChecked(object sender, EventArgs e)
        {
            int segment = 1;//cash
            lcSegment = ccboSegment.Text;
            int lnOnlyNBFC = chkOnlyNBFC.IsChecked.Value ? 1 : 0;
            // The sender's Content text is the label of the pressed button, such as "All", "0-9"
            // or a single letter.
            string selectedChar = ((ContentControl)sender).Content.ToString();
            if (selectedChar == "All")
                lcMainstring = string.Empty;
            else if (selectedChar == "0-9")
                lcMainstring = @" and (ascii(substr(FIBSACCT, 1,1)) < 65 or ascii(substr(FIBSACCT, 1,1)) > 90) and (Ldfibs.Fibstype!='Bank' and Ldfibs.Fibstype!='Cash')";
            else
                lcMainstring = " and FIBSACCT like '" + selectedChar.Replace("'", "''") + "%' and (Ldfibs.Fibstype!='Bank' )";

            mUtility = ServiceFactory.CreateUtilityServiceClient();
            mUtility.getMilesClientListTableCompleted += ((src, ex) =>
            {

                IsLoading = false;
                listClients = new List<getClientlisttable>();
                if (DeCompressor.ErrorHandle(ex.Error) && DeCompressor.Execute(ex.Result, out listClients))
                {

                    // The search grid is bound to the whole list before the segment filter below,
                    // so the filter changes only listClients and the text placed in leClAccount.
                    search.ItemsSource = listClients;

                    if (listClients.Count > 0)
                    {
                        foreach (getClientlisttable item in listClients)
                        {
                            item.NSelect = false;
                        }
                    }

                    // With lcSegment "Cash" only rows with CSEGMENT "C" are kept, and with
                    // "Derivatives" only "D". The first remaining client's OOWNCODE is then
                    // written into leClAccount. The third branch runs only when the segment text
                    // contains both words.
                    if (lcSegment.Contains("Cash") & !lcSegment.Contains("Derivatives"))
                    {
                        listClients = listClients.Where(p => p.CSEGMENT == "C").ToList();
                        leClAccount.Text = listClients[0].OOWNCODE;
                    }
                    else if (lcSegment.Contains("Derivatives") & !lcSegment.Contains("Cash"))
                    {
                        listClients = listClients.Where(p => p.CSEGMENT == "D").ToList();
                        leClAccount.Text = listClients[0].OOWNCODE;
                    }
                    else if (lcSegment.Contains("Cash") & lcSegment.Contains("Derivatives"))
                    {
                        leClAccount.Text = listClients[0].OOWNCODE;
                    }
                    IsLoading = false;
                }
            });
            mUtility.getMilesClientListTableAsync(segment, "FIBSACCT", lcMainstring, "", lnOnlyNBFC);
        }
        #endregion

        /// <summary>
        /// Checks that a segment is chosen, clears both grids and builds the request. The numeric
        /// segment code starts at 1, or 2 for "brPortfolioE1747", and is then overridden from the
        /// software type.
        /// </summary>
        private void GetData()
        {
            if (string.IsNullOrWhiteSpace(ccboSegment.Text))
            {
                MessageHelper.Show("Segment Not Selected", "Segment Error");
                return;
            }
            grConCashSegment.ItemsSource = null;
            grConDrevSegment.ItemsSource = null;
            lcCashClientFilter = string.Empty;
            lcDervClientFilter = string.Empty;

            // The text is null when chkEntireClient_Checked has cleared the box, and then the
            // filter stays empty.
            if (leClAccount.Text != null)
            {
                lcCashClientFilter = leClAccount.Text;
            }

            IsLoading = true;
            int segment = 1; // Cash
            if (OptionName == "brPortfolioE1747")
                segment = 2; // derivative
            lcSegment = string.Empty;
            // "Cash" gives "Cash", "Derivatives" gives "Derivatives", and text containing both
            // words gives "Cash|Derivatives".
            if (ccboSegment.Text.Trim().Contains("Cash"))
                lcSegment = "Cash";
            if (ccboSegment.Text.Trim().Contains("Derivatives"))
                lcSegment += (string.IsNullOrWhiteSpace(lcSegment))
                    ? "Derivatives"
                    : "|Derivatives";

            // Traces for "brPortfolioE1749": Cash with "II" gives 3 and "Cash Segment". Cash with
            // "III" first matches here, because "III" contains "II", then becomes 5 below while
            // lcSegment stays "Cash Segment". "IV" gives 6. "V" gives 7 and must match exactly,
            // because "IV" also contains "V".
            if (OptionName == "brPortfolioE1749" && ccboSegment.Text.Trim().Contains("Cash") && cbSoftwareType.Text.Trim().Contains("II"))
            {
                segment = 3; // Cash Miles AMC
                lcSegment = "Cash Segment";
            }

            // For "brPortfolioE1747", types "II" gives 4 and "I" keeps 2.
            if (OptionName == "brPortfolioE1747" && cbSoftwareType.Text.Trim().Contains("II"))
            {
                segment = 4; // dervative Miles AMC
            }

            if (OptionName == "brPortfolioE1749" && cbSoftwareType.Text.Trim().Contains("III"))
                segment = 5;

            if (OptionName == "brPortfolioE1749" && cbSoftwareType.Text.Trim().Contains("IV"))
                segment = 6;

            if (OptionName == "brPortfolioE1749" && cbSoftwareType.Text.Trim() == "V")
                segment = 7;

            // The check boxes are sent as 1 or 0. chkOnlyNBFC is read through .Value, so it needs
            // a non-null IsChecked, while the others compare with true.
            int lcAll = (chkEntireProduct.IsChecked == true) ? 1 : 0;
            tcProduct = cboProduct.Text;
            int lcTerminalCode = (chkExportTerminal.IsChecked == true) ? 1 : 0;
            int lcOnlyNBFC = chkOnlyNBFC.IsChecked.Value ? 1 : 0;
            int lcAllBranch = (chkEntireBranch.IsChecked == true) ? 1 : 0;
            tcBranchfilter = leBranch.Text;

            UtilityServiceClient objService = ServiceFactory.CreateUtilityServiceClient();
            if (lcSegment.Contains("Cash") || lcSegment.Contains("Derivatives"))
            {
                // The guards stop "Cash Segment" from becoming "Cash Segment Segment". Example:
                // "Cash|Derivatives" becomes "Cash Segment|Derivatives Segment".
                if (!lcSegment.Contains("Cash Segment"))
                    lcSegment = lcSegment.Replace("Cash", "Cash Segment");
                if (!lcSegment.Contains("Derivatives Segment"))
                    lcSegment = lcSegment.Replace("Derivatives", "Derivatives Segment");

                objService.getPortfolioexportCompleted += new EventHandler<getPortfolioexportCompletedEventArgs>(mUtility_getPortfolioexportCompleted);
                // The reply goes to mUtility_getPortfolioexportCompleted. This client is held only
                // in the local objService, not in mUtility. lcSegment is passed twice, and
                // ShowDataGrid tells the service whether grid parts are wanted.
                objService.getPortfolioexportAsync(dtpFromDate.DateTime, dtpToDate.DateTime, lcCashClientFilter, lcSegment, segment, ShowDataGrid, lcAll, tcProduct, lcTerminalCode, lcOnlyNBFC, lcAllBranch, tcBranchfilter, lcSegment);
            }
        }

        /// <summary>
        /// The second container entry lists the derivative zip parts. When it has any, the second
        /// tab is selected and the parts are loaded with CurrGrid set to "Derivative". When it is
        /// empty, nothing changes and the derivatives grid stays cleared.
        /// </summary>
        private void DerivativeGridCall()
        {
            var _lo = DeCompressor.Execute<List<clsZipFile>>(_ListContainer[1].ListItem);
            if (_lo.Count > 0)
            {
                myTabControl.SelectedIndex = 1;
                CurrGrid = "Derivative";
                FileList = _lo.Select(x => x.ZipName).ToList();
                FillGridDataCall();
            }
        }

        /// <summary>
        /// Loads the prepared zip parts one at a time. Each completed download removes the head of
        /// FileList and calls this method again. When the list is empty, the rows collected in
        /// ReportGrid are bound to the grid that CurrGrid names; after the cash grid, the
        /// derivative parts are loaded into a fresh ReportGrid.
        /// </summary>
        private void FillGridDataCall()
        {
            IsLoading = true;
            if (FileList != null && FileList.Count > 0)
            {
                // The handler is attached for each part and detached in
                // _AddonProxy_FiletoClszipCompleted, so only one handler is attached while a
                // request is pending.
                _AddonProxy.FiletoClszipCompleted += new EventHandler<FiletoClszipCompletedEventArgs>(_AddonProxy_FiletoClszipCompleted);
                _AddonProxy.FiletoClszipAsync(FileList[0]);
            }
            else
            {
                IsLoading = false;

                if (CurrGrid == "Cash")
                {
                    grConCashSegment.ItemsSource = ReportGrid;
                    // A new list is created so that derivative rows are not mixed into the list
                    // now bound to the cash grid.
                    ReportGrid = new List<getMilesSoftwareExport>();
                    DerivativeGridCall();
                }
                else if (CurrGrid == "Derivative")
                {
                    grConDrevSegment.ItemsSource = ReportGrid;
                }
            }
        }

        /// <summary>
        /// Each completed part is deserialized with the "Protobuf" setting and appended to
        /// ReportGrid, and the head of FileList is then removed before the next request. If the
        /// reply reports an error, the chain stops: the head stays in FileList and no grid is
        /// bound.
        /// </summary>
        void _AddonProxy_FiletoClszipCompleted(object sender, FiletoClszipCompletedEventArgs e)
        {
            IsLoading = false;
            _AddonProxy.FiletoClszipCompleted -= new EventHandler<FiletoClszipCompletedEventArgs>(_AddonProxy_FiletoClszipCompleted);

            if (DeCompressor.ErrorHandle(e.Error))
            {
                _lo = new List<clsZipFile>();
                _lo.Add(e.Result);
                ReportGrid.AddRange(DeCompressor.DeSerializeLarge<getMilesSoftwareExport>(_lo, true, "Protobuf"));
                if (FileList != null)
                    if (FileList.Count > 0)
                        FileList.RemoveAt(0);
                FillGridDataCall();
            }
        }

        /// <summary>
        /// On success the first container entry holds the cash zip parts and the second the
        /// derivative parts. _FileExport is kept for CommandExport. When ShowDataGrid is on, the
        /// cash parts load first, or the derivative parts directly if there are no cash parts. When
        /// it is off, the user is only told to use Export. The Export button is enabled in both
        /// cases.
        /// </summary>
        void mUtility_getPortfolioexportCompleted(object sender, getPortfolioexportCompletedEventArgs ex)
        {
            IsLoading = false;
            lstMilesExport = new List<getMilesSoftwareExport>();
            ReportGrid = new List<getMilesSoftwareExport>();
            _ListContainer = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(ex.Error) && DeCompressor.Execute(ex.Result, out _ListContainer, true))
            {
                _FileExport = ex._FileExport;
                if (ShowDataGrid)
                {
                    var _lo = DeCompressor.Execute<List<clsZipFile>>(_ListContainer[0].ListItem);

                    // A new addon client is created for each export reply, and it serves every
                    // part request in the following chain.
                    _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                    if (_lo.Count > 0)
                    {
                        CurrGrid = "Cash";
                        FileList = _lo.Select(x => x.ZipName).ToList();
                        FillGridDataCall();
                    }
                    else
                        DerivativeGridCall();
                }
                else
                    MessageHelper.Show("Portfolio details generated please click Export Button to download the data");

                navCrud.EnableButton(AppControls.ButtonType.Export, true);
            }
        }

        /// <summary>
        /// The first container entry holds the product master and the second the branch master. On
        /// an error reply both pickers keep their previous sources.
        /// </summary>
        void mUtility_getPortfolioProductCompleted(object sender, getPortfolioProductCompletedEventArgs e)
        {
            listProduct = new List<GetProductMaster>();
            listBranch = new List<GetBranchMaster>();
            mListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mListContainer, true))
            {
                listProduct = DeCompressor.Execute<List<GetProductMaster>>(mListContainer[0].ListItem);
                cboProduct.ItemsSource = listProduct;

                listBranch = DeCompressor.Execute<List<GetBranchMaster>>(mListContainer[1].ListItem);
                leBranch.ItemsSource = listBranch;
            }
        }

        /// <summary>
        /// A read-only combo closes its popup as soon as it opens. Any other combo is kept open.
        /// </summary>
        private void ccboSendOutput_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (((ComboBoxEdit)sender).IsReadOnly)
                ((ComboBoxEdit)sender).IsPopupOpen = false;
            else
                ((ComboBoxEdit)sender).IsPopupOpen = true;
        }

        private void cbSoftwareType_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (cbSoftwareType.IsReadOnly)
            {
                cbSoftwareType.IsPopupOpen = false;
                return;
            }
            else
            {
                cbSoftwareType.IsPopupOpen = true;
                return;
            }
        }

        /// <summary>
        /// The Space key opens the software-type popup.
        /// </summary>
        private void cbSoftwareType_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ((ComboBoxEdit)sender).ShowPopup();
            }
        }

        private void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            Control control = (Control)sender;
            if (e.Key == Key.Space)
            {
                if (control is ComboBoxEdit)
                {
                    ComboBoxEdit combobox = ((ComboBoxEdit)control);
                    if (combobox.IsPopupOpen)
                        combobox.ClosePopup();
                    else
                        combobox.ShowPopup();
                }


                if (control is LookUpEditBase)
                {
                    LookUpEditBase lookUp = ((LookUpEditBase)control);
                    if (lookUp.IsPopupOpen)
                        lookUp.ShowPopup();
                    else
                        lookUp.ClosePopup();
                }
            }
        }


        /// <summary>
        /// Disabling the picker does not clear it: GetData still sends cboProduct.Text, together
        /// with lcAll set to 1.
        /// </summary>
        private void chkEntireProduct_Checked(object sender, RoutedEventArgs e)
        {
            if (chkEntireProduct.IsChecked == true)
            {
                cboProduct.IsEnabled = false;
            }
        }

        private void chkEntireProduct_UnChecked(object sender, RoutedEventArgs e)
        {
            if (chkEntireProduct.IsChecked == false)
            {
                cboProduct.IsEnabled = true;
            }
        }

        /// <summary>
        /// Clearing the text leaves GetData with an empty client filter.
        /// </summary>
        private void chkEntireClient_Checked(object sender, RoutedEventArgs e)
        {
            if (chkEntireClient.IsChecked == true)
            {
                leClAccount.Text = null;
                leClAccount.IsEnabled = false;
            }
        }

        private void chkEntireClient_Unchecked(object sender, RoutedEventArgs e)
        {
            leClAccount.IsEnabled = true;
        }
        private void ccboOutputFormat_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ((ComboBoxEdit)sender).ShowPopup();
            }
        }


        /// <summary>
        /// For "brPortfolioE1749" the software types are rebuilt: Derivatives offers "I", "III",
        /// "IV" and "V", with no "II", and Cash offers all five. The inner OptionName checks always
        /// hold here. When the client box is enabled, the full client list is requested with client
        /// type 1 and no filter, and the first client of the matching segment is written into
        /// leClAccount.
        /// </summary>
        private void ccboSegment_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                #region load msoftsoft type
                if (OptionName == "brPortfolioE1749")
                {
                    if (ccboSegment.Text.Trim() == "Derivatives")
                    {
                        loSoftType = new List<GetSoftType>();

                        loSoftType.Add(new GetSoftType() { SOFTWARETYPE = "I" });
                        if (OptionName == "brPortfolioE1749")
                        {
                            loSoftType.Add(new GetSoftType() { SOFTWARETYPE = "III" });
                            loSoftType.Add(new GetSoftType() { SOFTWARETYPE = "IV" });
                            loSoftType.Add(new GetSoftType() { SOFTWARETYPE = "V" });
                        }

                        cbSoftwareType.ItemsSource = loSoftType;
                        cbSoftwareType.SelectedIndex = 0;
                    }
                    else
                    {
                        loSoftType = new List<GetSoftType>();

                        loSoftType.Add(new GetSoftType() { SOFTWARETYPE = "I" });
                        loSoftType.Add(new GetSoftType() { SOFTWARETYPE = "II" });
                        if (OptionName == "brPortfolioE1749")
                        {
                            loSoftType.Add(new GetSoftType() { SOFTWARETYPE = "III" });
                            loSoftType.Add(new GetSoftType() { SOFTWARETYPE = "IV" });
                            loSoftType.Add(new GetSoftType() { SOFTWARETYPE = "V" });
                        }

                        cbSoftwareType.ItemsSource = loSoftType;
                        cbSoftwareType.SelectedIndex = 0;
                    }
                }
                #endregion

                // A disabled client box, set by chkEntireClient_Checked, skips the client lookup.
                if (leClAccount.IsEnabled)
                {
                    IsLoading = true;
                    int clientType = 1;
                    lcMainstring = string.Empty;
                    lcSegment = ccboSegment.Text;
                    int lnOnlyNBFC = chkOnlyNBFC.IsChecked.Value ? 1 : 0;
                    this.mUtility = ServiceFactory.CreateUtilityServiceClient();
                    this.mUtility.getMilesClientListTableCompleted += ((src, ex) =>
                    {

                        IsLoading = false;
                        listClients = new List<getClientlisttable>();
                        if (DeCompressor.ErrorHandle(ex.Error) && DeCompressor.Execute(ex.Result, out listClients))
                        {
                            if (listClients.Count > 0)
                            {
                                foreach (getClientlisttable item in listClients)
                                {
                                    item.NSelect = false;
                                }
                            }

                            if (lcSegment.Contains("Cash") & !lcSegment.Contains("Derivatives"))
                            {
                                listClients = listClients.Where(p => p.CSEGMENT == "C").ToList();
                                leClAccount.Text = listClients[0].OOWNCODE;
                            }
                            else if (lcSegment.Contains("Derivatives") & !lcSegment.Contains("Cash"))
                            {
                                listClients = listClients.Where(p => p.CSEGMENT == "D").ToList();
                                leClAccount.Text = listClients[0].OOWNCODE;
                            }
                            else if (lcSegment.Contains("Cash") & lcSegment.Contains("Derivatives"))
                            {
                                leClAccount.Text = listClients[0].OOWNCODE;
                            }
                        }
                    });
                    this.mUtility.getMilesClientListTableAsync(clientType, "FIBSACCT", lcMainstring, "", lnOnlyNBFC);
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }



        #region Report Files

        /// <summary>
        /// The check box drives ShowDataGrid, which GetData sends to the service and
        /// mUtility_getPortfolioexportCompleted reads to choose between loading the grids and only
        /// offering the Export button.
        /// </summary>
        private void nchkAccruedInterest_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            ShowDataGrid = ((CheckEdit)sender).IsChecked.Value;
        }
        #endregion

        private void FloatingWindow_Loaded(object sender, RoutedEventArgs e)
        {
            _IsPageLoaded = true;
        }

        #region "ProductMaster Events"

        /// <summary>
        /// When products are loaded, closing the popup stores the chosen product code through
        /// TextLoadDetails.
        /// </summary>
        private void leProduct_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (cboProduct.ItemsSource != null)
                TextLoadDetails("ProductMaster");
            else
                MessageHelper.Show("Prodcut Master Details not Selected");
        }
        #endregion

        /// <summary>
        /// Dispose shows that this handler is also attached to Unchecked, so the else branch
        /// re-enables the branch box when the check is cleared.
        /// </summary>
        private void chkEntireBranch_Checked(object sender, RoutedEventArgs e)
        {
            if (chkEntireBranch.IsChecked == true)
            {
                leBranch.IsEnabled = false;
                leBranch.Text = string.Empty;
                leBranch.IsReadOnly = true;
            }
            else
            {
                leBranch.IsEnabled = true;
                leBranch.IsReadOnly = false;
            }
        }

        /// <summary>
        /// DataSelection.leBranchPopupClosed receives leBranch twice along with listBranch from the
        /// product reply.
        /// </summary>
        private void leBranch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            DataSelection.leBranchPopupClosed(leBranch, leBranch, listBranch);
        }

        #region Variables

        App app = (App)Application.Current;
        AddonServiceClient _AddonProxy = null;
        UtilityServiceClient mUtility = null;
        bool _IsPageLoaded = false;

        private bool SortingFlag = false;
        /// <summary>
        /// The default true means parts are downloaded and shown until the check box turns it off.
        /// </summary>
        private bool ShowDataGrid = true;
        /// <summary>
        /// Holds "Cash" or "Derivative" while parts load, and tells FillGridDataCall which grid
        /// receives ReportGrid.
        /// </summary>
        private string CurrGrid = string.Empty;
        private string tcProductDetails = string.Empty;
        private string OptionName = string.Empty;
        private string lcHeading = "Other Software";
        /// <summary>
        /// Collects deserialized rows across all parts of one segment, and is replaced before each
        /// segment's load.
        /// </summary>
        List<getMilesSoftwareExport> ReportGrid = new List<getMilesSoftwareExport>();
        /// <summary>
        /// Shared buffers for GridColumnGenerator(GridControl, string), overwritten on every call.
        /// </summary>
        string FieldHeader = string.Empty, FieldName = string.Empty, ColumnVisible = string.Empty, ColumnWidth = string.Empty, DataType = string.Empty, ColumnSummary = string.Empty;
        List<ListContainer> _ListContainer = null;
        /// <summary>
        /// Names of the zip parts still to be fetched, with the head being the part currently
        /// requested.
        /// </summary>
        List<string> FileList = null;

        protected internal List<getClientlisttable> listClients = null;
        #endregion

        string strReoprtHeader = string.Empty;
        string lcSegmentDetails = string.Empty;
        string lcStr = string.Empty;

        List<Clientlist> lstClientlist = new List<Clientlist>();

        /// <summary>
        /// Row type for the software-type combo. SOFTWARETYPE is both its value member and its
        /// display member.
        /// </summary>
        public class GetSoftType
        {
            string SoftType;
            public string SOFTWARETYPE
            {
                get { return SoftType; }
                set { SoftType = value; }

            }
        }
        List<GetSoftType> loSoftType = new List<GetSoftType>();

        List<getMilesSoftwareExport> lstMilesExport = new List<getMilesSoftwareExport>();
        List<tbllds> lstShortcutInfo = null;

        List<GetProductMaster> listProduct = null;
        List<GetBranchMaster> listBranch = null;

        /// <summary>
        /// Row type for the segment combo. SEGMENT holds "Cash" or "Derivatives" and is shown
        /// as-is.
        /// </summary>
        public class GetSegmentType
        {
            string nSegment;
            public string SEGMENT
            {
                get { return nSegment; }
                set { nSegment = value; }

            }
        }
        List<GetSegmentType> loSegmentType = null;

        #region Fields
        /// <summary>
        /// A single search window is reused for every client search.
        /// </summary>
        private LDSearchWindow search = new LDSearchWindow();
        #endregion

        SearchBox generateCol = null;
        List<GridControl> ListGrid = null;
        List<string> ListsheetNames = null;
        List<clsZipFile> _lo = null;
        List<ListContainer> mListContainer = null;
        /// <summary>
        /// Set from the export reply, and used by CommandExport for the zip name and its bytes.
        /// </summary>
        private clsZipFile _FileExport = null;
        SaveFileDialog objSFD = null;

        string lcCashClientFilter = string.Empty;
        string lcDervClientFilter = string.Empty;
        string lcSegment = string.Empty;
        string tcProduct = string.Empty;

        string lcMainstring = string.Empty;
        string lcleClAccount = string.Empty;
        string tcBranchfilter = string.Empty;

        /// <summary>
        /// The segment combo, which the constructor also focuses.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return ccboSegment;
            }
        }

        /// <summary>
        /// Gives "Portfolio Export - Other Software", or the "brPortfolioE1747" heading set in the
        /// constructor.
        /// </summary>
        public string GetTitle()
        {
            return "Portfolio Export - " + lcHeading;
        }
        #region IDisposable Members
        /// <summary>
        /// Aborts the addon and utility clients and detaches their handlers, drops every list and
        /// string field, and detaches the control event handlers. The named controls are set to
        /// null only after their handlers are removed, because detaching needs the references. The
        /// local client created in GetData is not reached here.
        /// </summary>
        public void Dispose()
        {
            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                _AddonProxy.FiletoClszipCompleted -= new EventHandler<FiletoClszipCompletedEventArgs>(_AddonProxy_FiletoClszipCompleted);
                _AddonProxy = null;
            }

            if (mUtility != null)
            {
                mUtility.Abort();
                mUtility.getPortfolioexportCompleted -= new EventHandler<getPortfolioexportCompletedEventArgs>(mUtility_getPortfolioexportCompleted);
                mUtility.getPortfolioProductCompleted -= new EventHandler<getPortfolioProductCompletedEventArgs>(mUtility_getPortfolioProductCompleted);
                mUtility.getMilesClientListTableCompleted -= ((src, ex) =>
                {
                    
                });
                mUtility = null;
            }

            listClients = null;

            lstClientlist = null;
            lstMilesExport = null;
            ReportGrid = null;
            _ListContainer = null;
            FileList = null;
            listProduct = null;

            lstClientlist = null;
            loSoftType = null;
            lstShortcutInfo = null;
            loSegmentType = null;

            ListGrid = null;
            ListsheetNames = null;

            _lo = null;

            mListContainer = null;

            cbSoftwareType.ItemsSource = null;

            cboProduct.ItemsSource = null;

            listBranch = null;

            //Fields
            CurrGrid = null;
            tcProductDetails = null;
            OptionName = null;
            lcHeading = null;
            FieldHeader = null;
            FieldName = null;
            ColumnVisible = null;
            ColumnWidth = null;
            DataType = null;
            ColumnSummary = null;
            strReoprtHeader = null;
            lcSegmentDetails = null;
            lcStr = null;
            lcCashClientFilter = null;
            lcDervClientFilter = null;
            lcSegment = null;
            tcProduct = null;
            lcMainstring = null;
            lcleClAccount = null;
            tcBranchfilter = null;

            ccboSegment.PopupOpened -= new RoutedEventHandler(ccboSendOutput_PopupOpened);
            ccboSegment.SelectedIndexChanged -= new RoutedEventHandler(ccboSegment_SelectedIndexChanged);
            ccboSegment.KeyDown -= new KeyEventHandler(ccboOutputFormat_KeyDown);

            cbSoftwareType.KeyDown -= new KeyEventHandler(cbSoftwareType_KeyDown);
            cbSoftwareType.PopupOpened -= new RoutedEventHandler(cbSoftwareType_PopupOpened);

            chkEntireProduct.Checked -= new RoutedEventHandler(chkEntireProduct_Checked);
            chkEntireProduct.Unchecked -= new RoutedEventHandler(chkEntireProduct_UnChecked);
            chkEntireClient.Checked -= new RoutedEventHandler(chkEntireClient_Checked);
            chkEntireClient.Unchecked -= new RoutedEventHandler(chkEntireClient_Unchecked);

            cboProduct.PopupClosed -= new ClosePopupEventHandler(leProduct_PopupClosed);

            chkEntireBranch.Checked -= new RoutedEventHandler(chkEntireBranch_Checked);
            // Detaches chkEntireBranch_Checked from Unchecked, where it is attached as well as to
            // Checked.
            chkEntireBranch.Unchecked -= new RoutedEventHandler(chkEntireBranch_Checked);
            if (leBranch != null)
            {
                leBranch.PopupClosed -= new ClosePopupEventHandler(leBranch_PopupClosed);
                leBranch.ItemsSource = null;
                leBranch.PopupContentTemplate = null;
                leBranch = null;
            }
            this.Loaded -= new RoutedEventHandler(FloatingWindow_Loaded);

            _FileExport = null;

            //Object
            generateCol = null;
            objSFD = null;
            LayoutRoot = null;
            lytGrpMain = null;
            lblSegment = null;
            ccboSegment = null;
            dtpFromDate = null;
            dtpToDate = null;
            chkEntireClient = null;
            leClAccount = null;
            lytSoftwareType = null;
            cbSoftwareType = null;
            chkEntireProduct = null;
            cboProduct = null;
            chkExportTerminal = null;
            chkOnlyNBFC = null;
            navCrud = null;
            _CurrActionControl = null;
            myTabControl = null;
            grConCashSegment = null;
            grVWCashSegment = null;
            grConDrevSegment = null;
            grVWDrevSegment = null;
            this.Content = null;
            chkEntireBranch = null;
            lblBranch = null;

            this.DataContext = null;
        }
        #endregion
    }
}
