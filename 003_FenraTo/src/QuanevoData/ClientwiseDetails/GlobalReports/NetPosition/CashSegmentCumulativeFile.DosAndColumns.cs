/*
 * Builds the server request for a cash-segment DOS report, picks the service call by OptionType,
 * and turns returned file bytes into a saved, printed or previewed output. CallCashSegDOS first
 * settles the client or scrip filter in _listParam and _objCashSegmentFilterCriteria from the
 * selection checkboxes. It then sets the report order from cboOrderData, creates the service
 * client, subscribes one completed handler and starts a single async call. Some option types first
 * serialize, compress and upload the client list, and request the report only once the upload
 * reports Finished. CreateFile consumes the returned bytes, clears the busy indicator and closes
 * the window; the two grid generators lay out the Range or UDS search window columns.
 */
using DevExpress.Xpf.Controls;
using System;
using DevExpress.Xpf.Grid;
using System.Collections.Generic;
using System.Linq;

using AppControls;
using DevExpress.Xpf.Editors;
using FenraTo;
using System.IO;
using System.Windows;
using System.Windows.Controls;
using FenraTo.QueryDataProxy;
using Model;
using FenraTo.LDErrorWriter;
using System.Reflection;
using System.Data;
using Xceed.Wpf.Toolkit;
using System.Globalization;

namespace FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.NetPosition
{
    /// <summary>
    /// Interaction logic for CashSegmentCumulativeFile.xaml
    /// </summary>
    public partial class CashSegmentCumulativeFile : BaseDXWindow
    {
        /// <summary>
        /// Calls Cash Segment Dos Reports
        /// </summary>
        private void CallCashSegDOS(string _Clientcode)
        {
            // The user's own code is captured here because the branches below may overwrite
            // OOWNCODE; GlobalRepo184 with chkSelectedClient ticked restores this value further
            // down.
            string cashSegClientfilter = _objCashSegmentFilterCriteria.OOWNCODE;
            // IsChecked is a nullable bool, so only an explicit false takes this branch and a null
            // state falls to the entire-accounts branch. Here the user's selection goes to the
            // scrip filter for the four scnofo option types and to the client filter for all
            // others.
            if (chkEntireAccounts.IsChecked == false)
            {
                if (_TransactionsScreen.OptionType == "scnofo281" || _TransactionsScreen.OptionType == "scnofo285" || _TransactionsScreen.OptionType == "scnofo283" || _TransactionsScreen.OptionType == "scnofo287")
                    _listParam.tcScripFilter = _objCashSegmentFilterCriteria.OOWNCODE;
                else
                    _listParam.tcClientfilter = _objCashSegmentFilterCriteria.OOWNCODE;
            }
            else
            {
                // With entire accounts, the scnofo types take the scrip filter from the
                // transactions screen and mirror it into OOWNCODE so both parameter objects agree.
                if (_TransactionsScreen.OptionType == "scnofo281" || _TransactionsScreen.OptionType == "scnofo285" || _TransactionsScreen.OptionType == "scnofo283" || _TransactionsScreen.OptionType == "scnofo287")
                {
                    _listParam.tcScripFilter = _TransactionsScreen.tcScripFilter;
                    _objCashSegmentFilterCriteria.OOWNCODE = _TransactionsScreen.tcScripFilter;
                }
                else if (OptionType == "GlobalRepo184" || OptionType == "stglnopos2463" || OptionType == "stglnopos2465" || OptionType == "stglnopos2467")
                {
                    // Joins every loaded client code with a trailing comma, e.g. clients A and B
                    // give "A,B,"; an empty _listClients gives an empty filter.
                    string cashClntfilter = string.Empty;
                    foreach (var client in _listClients)
                    {
                        cashClntfilter += client.OOWNCODE + ",";
                    }
                    _listParam.tcClientfilter = cashClntfilter;
                    _objCashSegmentFilterCriteria.OOWNCODE = cashClntfilter;
                }
                else
                {
                    // Entire accounts without a selected client clears the filter. Only the scnofo
                    // branch also clears OOWNCODE; the other branch leaves OOWNCODE as it was.
                    if (chkEntireAccounts.IsChecked == true && chkSelectedClient.IsChecked == false)
                    {
                        if (_TransactionsScreen.OptionType == "scnofo281" || _TransactionsScreen.OptionType == "scnofo285" || _TransactionsScreen.OptionType == "scnofo283" || _TransactionsScreen.OptionType == "scnofo287")
                        {
                            _listParam.tcScripFilter = string.Empty;
                            _objCashSegmentFilterCriteria.OOWNCODE = string.Empty;
                        }
                        else
                        {
                            _listParam.tcClientfilter = string.Empty;
                        }
                    }
                    else
                    {
                        if (chkEntireAccounts.IsChecked == true)
                        {
                            // Scgcade276 keeps whatever client filter was already in _listParam
                            // and OOWNCODE.
                            if (OptionType != "Scgcade276")
                            {
                                _listParam.tcClientfilter = _TransactionsScreen._ClientFilter;
                                _objCashSegmentFilterCriteria.OOWNCODE = _TransactionsScreen._ClientFilter;
                            }
                        }
                    }
                }
            }

            // Runs after the filters above are settled and before the report order and service
            // call are chosen.
            ScreenSelectionCriteria();
            // Maps the order combo index to the report output name; any other index leaves
            // tnReportOutput at its previous value.
            if (cboOrderData.SelectedIndex == 0)
            {
                tnReportOutput = "CompanyWiseDate";
            }
            else if (cboOrderData.SelectedIndex == 1)
            {
                tnReportOutput = "DateCompanyWise";
            }
            else if (cboOrderData.SelectedIndex == 2)
            {
                tnReportOutput = "ExchBookSettle";
            }

            // A fresh service client is made on each call, so the completed handlers below are
            // attached to this instance only.
            objquery = ServiceFactory.CreateQuanevoDataClient();

            AppErrorWriter.WriteContent("CshSegDos_Log.txt", "1- " + objquery.Endpoint.Address.Uri.OriginalString, false);
            // The busy indicator stays on until CreateFile switches it off.
            biNotioanlPrint.IsBusy = true;
            // Each branch below subscribes its completed handler before starting its async call,
            // so the completion event is not raised before a handler is attached.
            if (OptionType == "Cglobal229" || OptionType == "GlobalRepo184" || OptionType == "Scgcade276" || OptionType == "SubBrokerW431")
            {
                if (OptionType == "GlobalRepo184")
                {
                    if (chkSelectedClient.IsChecked == true)
                    {
                        // Restores the code captured at the top of the method, undoing any
                        // comma-joined list built earlier for GlobalRepo184 when a single client
                        // is selected.
                        _listParam.tcClientfilter = cashSegClientfilter;
                        _objCashSegmentFilterCriteria.ClientFilter = cashSegClientfilter;
                        _objCashSegmentFilterCriteria.OOWNCODE = cashSegClientfilter;
                    }
                }

                if (OptionType == "Cglobal229")
                {
                    // Both transaction types are cleared first, so at most one is sent. The first
                    // Contains test that matches wins; text matching neither leaves both empty.
                    _listParam.tcCashTransactiontype = string.Empty;
                    _listParam.tcFoTransactiontype = string.Empty;

                    if (cmbTransactionType.Text.Contains("AS") || cmbTransactionType.Text.Contains("EX") || cmbTransactionType.Text.Contains("Normal"))
                        _listParam.tcFoTransactiontype = cmbTransactionType.Text;
                    else if (cmbTransactionType.Text.Contains("Futures") || cmbTransactionType.Text.Contains("Options") || cmbTransactionType.Text.Contains("EXAS"))
                        _listParam.tcCashTransactiontype = cmbTransactionType.Text;
                }
                objquery.getGlobalNetPostionDosReportCompleted += new EventHandler<FenraTo.QueryDataProxy.getGlobalNetPostionDosReportCompletedEventArgs>(objservice_getGlobalNetPostionDosReportCompleted);
                objquery.getGlobalNetPostionDosReportAsync(_listParam.tcClientfilter, _objCashSegmentFilterCriteria, _listParam, tnReportOutput, null);
            }
            else if (OptionType == "glnocade1315" || OptionType == "PersonalAd2566" || OptionType == "ShortTermL2559" || OptionType == "ShortTermL2561" || OptionType == "scnofo2483")
            {
                objquery.getCashSegCostBasisDosReportCompleted += new EventHandler<getCashSegCostBasisDosReportCompletedEventArgs>(objquery_getCashSegCostBasisDosReportCompleted);
                objquery.getCashSegCostBasisDosReportAsync(_listParam.tcClientfilter, _objCashSegmentFilterCriteria, _listParam, _listClients, null);
            }
            else if (OptionType == "Cglobal255" || OptionType == "Sglobal1006")
            {
                if (OptionType == "Cglobal255" && _TransactionsScreen.chkManStk.IsChecked == true)
                {
                    // With the manual-stock box ticked, Cglobal255 scales the angle by ten, e.g. 3
                    // becomes 30.
                    _listParam.tnAngleselection = _listParam.tnAngleselection * 10;
                }

                // A copy count of 0 or 1 becomes 1; any other value is converted as is, e.g. 3
                // stays 3.
                int liCopies = (spNoOfCopies.Value == 0 || spNoOfCopies.Value == 1) ? 1 : Convert.ToInt32(spNoOfCopies.Value);
                objquery.getPortfolioDosFileCompleted += new EventHandler<getPortfolioDosFileCompletedEventArgs>(objquery_getPortfolioDosFileCompleted);

                objquery.getPortfolioDosFileAsync(_listParam.tdStartdate, _listParam.tdEnddate, _listParam.tnIgnorefirmnumber, _listParam.tnAngleselection, CurrentCompany.BackEnd, _listParam.tcMainstring, _listParam.tcSubstring, _listParam.tcClientfilter, _listParam.tnMarkethistory, _listParam.tdMarketDate, _listParam.tcFirmFilter, cboSendOutputto.SelectedIndex, liCopies, txtFileName.Text, OptionType, cboOrderData.Text, null);
            }

            else if (OptionType == "alcader251" || OptionType == "alcader1375" || OptionType == "alcader253" || OptionType == "Sglobal290" || OptionType == "gltrcader1334" || OptionType == "gltrcader1336" || OptionType == "glnocade1338" || OptionType == "scnofo2485")
            {
                // Fills _objSpecParam from the print fields; it must run before the
                // profit-and-loss call, which sends that object.
                GetobjSpecParam();

                int liCopies = (spNoOfCopies.Value == 0 || spNoOfCopies.Value == 1) ? 1 : Convert.ToInt32(spNoOfCopies.Value);
                objquery.getDosActualprofitlossCompleted += new EventHandler<getDosActualprofitlossCompletedEventArgs>(objquery_getDosActualprofitlossCompleted);
                objquery.getDosActualprofitlossAsync(_objSpecParam, txtFileName.Text, liCopies, cboSendOutputto.SelectedIndex, OptionType, null);
            }
            else if (OptionType == "ClientWise226" || OptionType == "StockExcha181")
            {
                // Builds an extra condition fragment that is appended to the bill-summary query;
                // it stays empty when there is neither a client filter nor a selected account.
                string lcConditionText = string.Empty;
                if (!string.IsNullOrEmpty(_listParam.tcClientfilter))
                {
                    // Single quotes in codes are doubled, then each comma-separated code is
                    // quoted: "A,B" becomes "'A','B'" and the fragment " and Ldfibs.oowncode in
                    // ('A','B')". A trailing comma, as in "A,B,", adds an empty '' entry.
                    string lcChosenClients = _listParam.tcClientfilter.Replace("'", "''");
                    lcChosenClients = "'" + lcChosenClients + "'";
                    lcChosenClients = lcChosenClients.Replace(",", "','");
                    lcConditionText = " and Ldfibs.oowncode in (" + lcChosenClients + ")";
                    // StockExcha181 prefixes an exchange condition ahead of the client condition.
                    lcConditionText = OptionType.Equals("StockExcha181") ? " and Ldfibs.nStockexchange=1 " + lcConditionText : lcConditionText;
                }
                else
                {
                    if (_TransactionsScreen.leAccCode.SelectedItem != null)
                    {
                        // With no client filter, the single account picked on the transactions
                        // screen is used, with its quotes doubled the same way; a null code
                        // becomes an empty string.
                        lcConditionText = " and Ldfibs.oowncode = '" + (((getClientlisttable)_TransactionsScreen.leAccCode.SelectedItem).OOWNCODE ?? string.Empty).Replace("'", "''") + "'";
                        lcConditionText = OptionType.Equals("StockExcha181") ? " and Ldfibs.nStockexchange=1 " + lcConditionText : lcConditionText;
                    }
                }

                // The displayed dates are normalised by Helper.year4Dig and then parsed strictly
                // as dd/MM/yyyy; ParseExact throws a FormatException on any other shape.
                DateTime ldFromDate = DateTime.ParseExact(Helper.year4Dig(_TransactionsScreen.ddpFromDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime ldDtTo = DateTime.ParseExact(Helper.year4Dig(_TransactionsScreen.ddpToDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                if (OptionType == "StockExcha181")
                {
                    // "All" sends the entire flag 1 with an empty code; otherwise the flag is 0
                    // and the named exchange or book type is sent. The book type code comes from
                    // lcBookTypeCode, not lcPrnBookType.
                    _listParam.tnEntireExchange = lcPrnExchange == "All" ? 1 : 0;
                    _listParam.tcEXchangeCode = lcPrnExchange == "All" ? "" : lcPrnExchange;
                    _listParam.tnEntirebooktype = lcPrnBookType == "All" ? 1 : 0;
                    _listParam.tcBooktypeCode = lcPrnBookType == "All" ? "" : lcBookTypeCode;
                    // StockExcha181 replaces the parsed screen dates with the print dates. The
                    // parsing above still runs first and can still throw.
                    ldFromDate = ldPrnFromDate;
                    ldDtTo = ldPrnDateTo;
                }
                objquery.getBillsummaryInformationCompleted += new EventHandler<getBillsummaryInformationCompletedEventArgs>(objquery_getBillsummaryInformationCompleted);
                objquery.getBillsummaryInformationAsync(_listParam.tnEntireExchange, _listParam.tcEXchangeCode, _listParam.tnEntirebooktype, _listParam.tcBooktypeCode, _listParam.tnStartsettlement, _listParam.tnEndsettlement, lcConditionText, ldFromDate, ldDtTo, OptionType, null);
            }
            else
            {
                // These angle overrides apply only when the output goes to File or Dos Preview;
                // other outputs keep the angle already in _listParam.
                if (cboSendOutputto.Text == "File" || cboSendOutputto.Text == "Dos Preview")
                {
                    switch (OptionType)
                    {
                        case "glnocade235":
                            _listParam.tnAngleselection = -1;
                            break;
                        case "glnocade1575":
                            _listParam.tnAngleselection = 40;
                            break;
                        case "glnocade2594":
                            _listParam.tnAngleselection = 1;
                            break;
                        case "glnocade1453":
                            _listParam.tnAngleselection = -32;
                            break;
                    }
                }

                // These option types send the client list through an upload instead of as call
                // arguments. The report request is made later, in oUploader_FileUploadCompleted.
                if (OptionType == "glnocade239" || OptionType == "glnocade2936" || OptionType == "Famgobnet385" || OptionType == "glnocade241" || OptionType == "glnocade235" || OptionType == "glnocade1575" || OptionType == "glnocade237" || OptionType == "glnocade1577" || OptionType == "PersonalAd2764" || OptionType == "Famgobnet2742" || OptionType == "ArbitrageO1253")
                {
                    AppErrorWriter.WriteContent("CshSegDos_Log.txt", "2- getCashSegmentDosReportAsync", false);
                    _objCashSegmentFilterCriteria.tcFileName = txtFileName.Text;
                    UploadList(_listClients);
                }
                else
                {
                    if (OptionType == "stglnopos2467")
                    {
                        // A null scrip filter becomes an empty string before the call, while an
                        // existing value is kept; the inner assignment also stores the empty
                        // string in _listParam.
                        _listParam.tcScripFilter = _listParam.tcScripFilter ?? (_listParam.tcScripFilter = "");
                        _listParam.tnAngleselection = 5032;
                    }

                    objquery.getCashSegmentDetailsCompleted += new EventHandler<getCashSegmentDetailsCompletedEventArgs>(objquery_getCashSegmentDetailsCompleted);
                    // The include and pickup boxes are sent in different forms: include as a bool
                    // and pickup as 1 or 0.
                    objquery.getCashSegmentDetailsAsync(_listParam.tnEntireExchange,
                                                        _listParam.tcEXchangeCode,
                                                        _listParam.tnEntirebooktype,
                                                        _listParam.tcBooktypeCode,
                                                        _listParam.tnStartsettlement,
                                                        _listParam.tnEndsettlement,
                                                        _listParam.tdStartdate,
                                                        _listParam.tdEnddate,
                                                        _listParam.tnIgnorefirmnumber,
                                                        _listParam.tnAngleselection,
                                                        _listParam.tnDatasessionid,
                                                        _listParam.tcBackend,
                                                        _listParam.tcMainstring,
                                                        _listParam.tcSubstring,
                                                        _listParam.tnIgnoreexchange,
                                                        _listParam.tchavingfilter,
                                                        _listParam.tcCashTransactiontype,
                                                        _listParam.tlIgnorebroughtforward,
                                                        _listParam.tcClientfilter,
                                                        _listParam.tnIgnoreExtra,
                                                        _listParam.tnMarkethistory,
                                                        _listParam.tdMarketDate,
                                                        _listParam.tcFirmFilter,
                                                        _listParam.tcProductfilter,
                                                        _listParam.tcScripFilter,
                                                        _listParam.OptType,
                                                        _objCashSegmentFilterCriteria.EntireAccounts,
                                                        tnReportOutput,
                                                        _TransactionsScreen.chkinclude.IsChecked == true,
                                                        _TransactionsScreen.chkpickup.IsChecked == true ? 1 : 0,
                                                        null);
                }
            }
        }

        private void GetobjSpecParam()
        {
            // A new parameter object is built on every call, so no values carry over from an
            // earlier report.
            _objSpecParam = new ModTurnoverSC();
            _objSpecParam.tnAngleselection = _objCashSegmentFilterCriteria.AngleSelection;
            // "All" maps to entire-exchange flag 1 with an empty code; any other value gives 0 and
            // that exchange code.
            _objSpecParam.tnEntireexchange = (lcPrnExchange == "All") ? 1 : 0;
            _objSpecParam.tcExchangecode = (lcPrnExchange == "All") ? "" : lcPrnExchange;
            if (OptionType == "Sglobal290")
            {
                // Sglobal290 always sends lcBookTypeCode, even when the book type is "All"; other
                // types send an empty code for "All" and lcPrnBookType otherwise.
                _objSpecParam.tnEntirebooktype = (lcPrnBookType == "All") ? 1 : 0;
                _objSpecParam.tcBooktypecode = lcBookTypeCode;
            }
            else
            {
                _objSpecParam.tnEntirebooktype = (lcPrnBookType == "All") ? 1 : 0;
                _objSpecParam.tcBooktypecode = (lcPrnBookType == "All") ? "" : lcPrnBookType;
            }


            // For glnocade1338 with any of these four outputs, the angle from the filter criteria
            // is replaced by 41. The output text is compared case-insensitively.
            if (OptionType == "glnocade1338" && (cboSendOutputto.Text.ToUpperInvariant() == "WINDOW PREVIEW" || cboSendOutputto.Text.ToUpperInvariant() == "DOS PREVIEW" || cboSendOutputto.Text.ToUpperInvariant() == "FILE" || cboSendOutputto.Text.ToUpperInvariant() == "PRINTER"))
                _objSpecParam.tnAngleselection = 41;

            // The settlement range comes from the print fields; Convert.ToInt32 throws if a value
            // cannot be read as a number.
            _objSpecParam.tnStartsettlement = Convert.ToInt32(lcPrnSettlementFrom);
            _objSpecParam.tnEndSettlement = Convert.ToInt32(lcPrnSettlementTo);
            _objSpecParam.tdStartdate = ldPrnFromDate;
            _objSpecParam.tdEnddate = ldPrnDateTo;
            // With a selected client, the transactions screen's filter is used; otherwise the
            // filter already in _listParam is used.
            _objSpecParam.tcClientFilter = chkSelectedClient.IsChecked == true ? _TransactionsScreen._ClientFilter : _listParam.tcClientfilter;
            _objSpecParam.tnIgnorefirmnumber = (lcPrnFirm == "All") ? 1 : 0;
            _objSpecParam.tcFirmFilter = _TransactionsScreen.cbcFirm.Text;
            _objSpecParam.tcStartclientname = string.Empty;
            _objSpecParam.tcEndclientname = string.Empty;
            _objSpecParam.tcStartclientcode = string.Empty;
            _objSpecParam.tcEndclientcode = string.Empty;
            _objSpecParam.tnClientAngleselection = _objCashSegmentFilterCriteria.ClientAngleSelection;
            // Checkbox states are sent as 1 or 0; a null checkbox state counts as 0.
            _objSpecParam.tnPageSkip = chkPageSkip.IsChecked == true ? 1 : 0;
            _objSpecParam.tnTradePending = tnTradePending;
            if (OptionType == "ShortTermL2559")
                _listParam.tcProductfilter = _TransactionsScreen.tcProductfilter;
        }

        /// <summary>
        /// Creates the File to be shown as Output.
        /// </summary>
        private void CreateFile(string gcFileName, byte[] gcFileStream, string _FormName)
        {
            // Controls are re-enabled first, so the form is usable again whichever output path
            // follows.
            EnableControls(true);
            // A bare ".XML" name is taken as an empty result, e.g. " .xml " also matches after
            // Trim and ToUpperInvariant; in that case only a message is shown.
            if (gcFileName.Trim().ToUpperInvariant() == ".XML")
                MessageHelper.Show("No Details Found", "No Records", MsgBoxBtnType.Ok);
            else
            {
                ErrorWindow.Result lrResult;
                // The output target is compared case-insensitively; a target other than File,
                // Printer or DOS Preview produces no output.
                if (cboSendOutputto.Text.ToUpperInvariant() == "FILE")
                {
                    lrResult = MessageHelper.Show("Do you want to save File?", _FormName, MsgBoxBtnType.YesNoCancel);
                    if (lrResult == ErrorWindow.Result.Yes)
                    {
                        // The save dialog offers a zip named after the file name box, e.g.
                        // "report" becomes "report.zip".
                        SaveFileDialog saveFile1 = new SaveFileDialog();
                        saveFile1.DefaultExt = "*.zip";
                        saveFile1.Filter = "All files (*.Zip)|*.Zip";
                        saveFile1.DefaultFileName = txtFileName.Text + ".zip";
                        saveFile1.FilterIndex = 1;

                        if (saveFile1.ShowDialog() == true)
                        {
                            // Writes the returned bytes unchanged; closing the writer also closes
                            // the stream opened from the dialog.
                            BinaryWriter bw = new BinaryWriter(saveFile1.OpenFile());
                            bw.Write(gcFileStream);
                            bw.Close();
                            lrResult = MessageHelper.Show("File Saved Successfully", "File Saved", MsgBoxBtnType.OkOpen);
                            // Choosing Open unzips the saved file and opens it.
                            if (lrResult == ErrorWindow.Result.Open) DeCompressor.UnZipFileOpen(saveFile1.FileName);
                        }
                    }
                }
                else if (cboSendOutputto.Text.ToUpperInvariant() == "PRINTER")
                    PrintFactory.PrintData(gcFileName, gcFileStream, 1, cboSendOutputto, true);
                else if (cboSendOutputto.Text.ToUpperInvariant() == "DOS PREVIEW")
                {
                    lrResult = MessageHelper.Show("Do you want to open DOS Preview?", _FormName, MsgBoxBtnType.YesNoCancel);
                    if (lrResult == ErrorWindow.Result.Yes) PrintFactory.PrintData(gcFileName, gcFileStream, 4, cboSendOutputto, true);
                }
            }
            // Reached on every path, including no details, No, Cancel or a cancelled dialog, so
            // the busy indicator is cleared and the window always closes.
            biNotioanlPrint.IsBusy = false;
            this.Close();
        }

        /// <summary>
        /// Generates the Searchbox for the Range window selection
        /// </summary>
        public void GridColumnGenerator()
        {
            try
            {
                // Existing columns are cleared so repeated calls do not add duplicate columns.
                frmSearch.Columns.Clear();
                SearchBox objSearchBox = new SearchBox();
                string headerText = string.Empty;
                string fieldName = string.Empty;
                string columnWidth = string.Empty;
                string fieldType = string.Empty;
                string visibleText = string.Empty;
                string isSortable = string.Empty;

                // Range layout has eight pipe-separated columns; each of the header, field, width
                // and type strings must hold the same number of entries. Only the header wording
                // differs for GlobalRepo184.
                if (chkRange.IsChecked == true && chkEntireAccounts.IsChecked == false)
                {
                    if (OptionType == "GlobalRepo184")
                    {
                        frmSearch.Title = "Range Window";
                        headerText = "Account Code|Account Name|Branch Code|Terminal Code|Sub Family|Family|Dealer Code|Sub Code";
                        fieldName = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|DEALERCODE|SUBCODE";
                        columnWidth = "100|250|100|120|100|100|100|100";
                        fieldType = "C|C|C|C|C|C|C|C";
                    }
                    else
                    {
                        frmSearch.Title = "Range Window";
                        headerText = "Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Dealer Code|Sub Code";
                        fieldName = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|DEALERCODE|SUBCODE";
                        columnWidth = "100|250|100|120|100|100|100|100";
                        fieldType = "C|C|C|C|C|C|C|C";
                    }
                    visibleText = "Y|Y|Y|Y|Y|Y|Y|Y";
                    // Only the first column is marked sortable.
                    isSortable = "Y|N|N|N|N|N|N|N";
                }
                else if (chkUDS.IsChecked == true && chkEntireAccounts.IsChecked == false)
                {
                    if (OptionType == "GlobalRepo184")
                    {
                        frmSearch.Title = "UDS Window";
                        headerText = "Select|Account Code|Account Name|Branch Code|Terminal Code|Sub Family|Family|Dealer Code|Sub Code";
                        fieldName = "NSelect|OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|DEALERCODE|SUBCODE";
                        columnWidth = "70|100|250|100|120|100|100|100|100";
                        fieldType = "K|C|C|C|C|C|C|C|C";
                    }
                    else if (OptionType == "Sglobal1006")
                    {
                        frmSearch.Title = "UDS Window";
                        headerText = "Select|Scrip Code|Scrip Name|Branch Code|Terminal Code|Sub Family|Family|Dealer Code|Sub Code";
                        fieldName = "NSelect|SCRIPCODE|SCRIPNAME|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|DEALERCODE|SUBCODE";
                        columnWidth = "70|100|250|100|120|100|100|100|100";
                        fieldType = "K|C|C|C|C|C|C|C|C";
                    }
                    else
                    {
                        frmSearch.Title = "UDS Window";
                        headerText = "Select|Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Dealer Code|Sub Code";
                        fieldName = "NSelect|OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|DEALERCODE|SUBCODE";
                        columnWidth = "70|100|250|100|120|100|100|100|100";
                        fieldType = "K|C|C|C|C|C|C|C|C";
                    }
                    visibleText = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    isSortable = "Y|N|N|N|N|N|N|N|N";
                }

                // If neither Range nor UDS applies together with unticked entire accounts, all
                // layout strings stay empty when passed to Generate. Exceptions are logged and not
                // rethrown.
                objSearchBox.Generate(headerText, fieldName, visibleText, columnWidth, fieldType, isSortable, frmSearch.GridControl, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Generates the Searchbox for the Range window selection of Scrips
        /// </summary>
        public void GridColumnGeneratorForScrip()
        {
            try
            {
                frmSearch.Columns.Clear();
                SearchBox objSearchBox = new SearchBox();
                string headerText = string.Empty;
                string fieldName = string.Empty;
                string columnWidth = string.Empty;
                string fieldType = string.Empty;
                string visibleText = string.Empty;
                string isSortable = string.Empty;

                if (chkRange.IsChecked == true && chkEntireAccounts.IsChecked == false)
                {
                    frmSearch.Title = "Range Window";
                    headerText = "Scrip Code|Scrip Name";
                    // Scrip code and name are read from the OOWNCODE and FIBSACCT fields, the same
                    // fields the client list items carry, so _listClients can be bound to this
                    // grid below.
                    fieldName = "OOWNCODE|FIBSACCT";
                    columnWidth = "100|250";
                    fieldType = "C|C";
                }
                else if (chkUDS.IsChecked == true && chkEntireAccounts.IsChecked == false)
                {
                    frmSearch.Title = "UDS Window";
                    headerText = "Select|Scrip Code|Scrip Name";
                    fieldName = "NSelect|OOWNCODE|FIBSACCT";
                    columnWidth = "70|100|250";
                    fieldType = "K|C|C";
                }
                visibleText = "Y|Y|Y";
                isSortable = "Y|N|N";

                objSearchBox.Generate(headerText, fieldName, visibleText, columnWidth, fieldType, isSortable, frmSearch.GridControl, "", false, "", "");
                // A non-empty list is shown sorted ascending by FIBSACCT.
                if (!IsClientListEmpty)
                    frmSearch.GridControl.ItemsSource = _listClients.OrderBy(p => p.FIBSACCT).ToList();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Used to enable/Disable controls.
        /// </summary>
        private void EnableControls(bool llStatus)
        {
            // Once the window is closing, the controls are left untouched.
            if (IsClosing) return;

            cboSendOutputto.IsEnabled = llStatus;
            txtFileName.IsEnabled = llStatus;
            spNoOfCopies.IsEnabled = llStatus;
            chkPageSkip.IsEnabled = llStatus;
            chkSelectedClient.IsEnabled = llStatus;
            // The From and To boxes follow the alphabetical-select checkbox rather than llStatus,
            // so they are enabled whenever that box is not ticked.
            txtFrom.IsEnabled = chkAlphabeticalSelect.IsChecked == false;
            txtTo.IsEnabled = chkAlphabeticalSelect.IsChecked == false;
            // These two checkboxes are null-checked before use; the other controls are used
            // directly.
            if (chkRange != null) chkRange.IsEnabled = llStatus;
            if (chkUDS != null) chkUDS.IsEnabled = llStatus;
            butNameFrom.IsEnabled = llStatus;
            butNameFrom2.IsEnabled = llStatus;
            txtFromClientCode.IsEnabled = llStatus;
            butNameTo.IsEnabled = llStatus;
            txtToClientCode.IsEnabled = llStatus;
            chkEntireAccounts.IsEnabled = llStatus;
        }

        /// <summary>
        /// Method to upload the List to server.
        /// </summary>
        private bool UploadList(object vSourceList)
        {
            // Marks the transactions screen as loading; this method does not clear the flag.
            if (_TransactionsScreen != null) _TransactionsScreen.IsLoading = true;
            bool lbError = true;
            Random lrRand = new Random();
            // Builds a file name from a random number in 1 to 999999 followed by the UTC time of
            // day with colons and dots removed, e.g. 4521 at 13:05:09.1234567 gives
            // "45211305091234567.txt".
            string lcFilename = string.Format("{0}{1}", lrRand.Next(1, 1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";
            // The list is serialized and then compressed, and only the compressed bytes are
            // uploaded.
            byte[] byteStream = ServerSerialization.Client.Serialize(vSourceList);

            byte[] compStream = DeCompressor.GetCompressedByteArray(byteStream);
            objUploader = new Uploader(lcFilename, compStream);
            // Both handlers are attached before StartUpload so neither outcome is missed.
            objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(oUploader_UploadError);
            objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(oUploader_FileUploadCompleted);
            objUploader.StartUpload();
            return lbError;
        }

        /// <summary>
        /// Handles the error occurance in Uploading.
        /// </summary>
        private void oUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            // Removing a handler with a new delegate for the same method unsubscribes it, so a
            // later error does not raise a second message from this handler.
            objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(oUploader_UploadError);
            MessageHelper.Show(e.Message, "Error");
        }

        void oUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            // Only the Finished state continues; any other state is ignored and the handler stays
            // subscribed for the next notification.
            if (e.ItemInfo.State == UploadDataState.Finished)
            {
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(oUploader_FileUploadCompleted);
                _objCashSegmentFilterCriteria.tcFileName = txtFileName.Text;
                objquery.getCashSegmentDosReportCompleted += new EventHandler<getCashSegmentDosReportCompletedEventArgs>(objquery_getCashSegmentDosReportCompleted);
                // The uploaded file's name is passed to the report call, so the server receives
                // the client list through that file rather than as an argument.
                objquery.getCashSegmentDosReportAsync(_objCashSegmentFilterCriteria.OOWNCODE, _objCashSegmentFilterCriteria, _listParam, null, e.ItemInfo.Name, null);
            }
        }
    }
}
