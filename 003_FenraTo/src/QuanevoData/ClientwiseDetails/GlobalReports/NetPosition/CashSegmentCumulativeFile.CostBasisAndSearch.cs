/*
 * Handles the completion callbacks of the asynchronous report requests behind the cash segment
 * cumulative window, plus the client search controls that choose which accounts those requests
 * cover. Most completion handlers detach themselves from the proxy and check e.Error through
 * DeCompressor.ErrorHandle. They then either download and unzip an XML file and pass it to the
 * transactions screen or a report, or write a returned zip stream through CreateFile, and close
 * the window. The client list decompressed into _listClients is shared state: the search grid
 * filters it, and UploadList and the bill summary request send it on. Search results come back
 * through frmSearch events and are written into the From/To name boxes, which the range and
 * user-defined-selection check boxes switch between modes.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using AppControls;
using FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.NetPosition;
using FenraTo.LDErrorWriter;

using System.Windows.Markup;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using FenraTo.Web.Reports.QueryData.ClientwiseDetails.GlobalReports.NetPosition;


namespace FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.NetPosition
{
    /// <summary>
    /// Interaction logic for CashSegmentCumulative.xaml
    /// </summary>
    public partial class CashSegmentCumulativeFile : AppControls.BaseDXWindow
    {
        /// <summary>
        /// Completion of the cost basis request. e.FileExt is the file name stem:
        /// "&lt;stem&gt;.xml" is downloaded and unzipped, and the extracted file is renamed to
        /// "&lt;stem&gt;.xml" in the download path. For example, with ZipName "r1.xml" the file
        /// "&lt;path&gt;r1.zip" is moved to "&lt;path&gt;r1.xml". The handler is detached first, so
        /// a later request on the same proxy does not run it again.
        /// </summary>
        private void objservice_getCashSegmentCostBasisRptCompleted(object sender, getCashSegmentCostBasisRptCompletedEventArgs e)
        {
            try
            {
                objservice.getCashSegmentCostBasisRptCompleted -= new EventHandler<getCashSegmentCostBasisRptCompletedEventArgs>(objservice_getCashSegmentCostBasisRptCompleted);
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    Model.clsZipFile _list;
                    _list = objservice.DownloadFile(e.FileExt + ".xml");
                    if (_list != null)
                    {
                        DeCompressor.UnZipFile(_list, ".xml", false);
                        File.Move(bllBase.getDownloadPath() + _list.ZipName.Replace(".xml", ".zip"), bllBase.getDownloadPath() + e.FileExt + ".xml");
                    }
                    // ShowReport runs whenever ErrorHandle passes, even when DownloadFile returned
                    // null and no file was extracted.
                    _TransactionsScreen.ShowReport(_listParam, _objCashSegmentFilterCriteria, _objSpecParam, e.FileExt, chkPageSkip.IsChecked, lcClientFilter);
                }
                // The busy indicator is cleared and the window closed on every path, including a
                // reported error. The catch block does the same and then logs the exception.
                biNotioanlPrint.IsBusy = false;
                this.Close();
            }
            catch (Exception ex)
            {
                biNotioanlPrint.IsBusy = false;
                this.Close();
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Completion of the main cash segment report. e.Result holds the file name stem. The file
        /// is downloaded only when the stem is not blank. A GlobalTransaction report is then filled
        /// with company details, the serialized filter and the print selections, and opened on the
        /// transactions screen through ReportModel.
        /// </summary>
        private void objQuery_GetCashSegmentReportCompleted(object sender, GetCashSegmentReportCompletedEventArgs e)
        {
            try
            {
                objservice.GetCashSegmentReportCompleted -= new EventHandler<GetCashSegmentReportCompletedEventArgs>(objQuery_GetCashSegmentReportCompleted);
                biNotioanlPrint.IsBusy = false;
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    string lcFilename = e.Result;
                    Model.clsZipFile _list;
                    if (!string.IsNullOrWhiteSpace(lcFilename))
                    {
                        _list = objservice.DownloadFile(lcFilename + ".xml");
                        if (_list != null)
                        {
                            DeCompressor.UnZipFile(_list, ".xml", false);
                            File.Move(bllBase.getDownloadPath() + _list.ZipName.Replace(".xml", ".zip"), bllBase.getDownloadPath() + lcFilename + ".xml");
                        }
                    }
                    string lcFileType = string.Empty;
                    // The transaction type is chosen only for option "Cglobal229". The Contains
                    // tests run in order, so the first matching word decides: text containing
                    // "Normal" gives tcFoTransactiontype, "Futures" gives tcCashTransactiontype,
                    // and text with none of the words gives "All". Other options leave the type
                    // empty.
                    if (OptionType == "Cglobal229")
                    {
                        if (cmbTransactionType.Text.Contains("AS") || cmbTransactionType.Text.Contains("EX") || cmbTransactionType.Text.Contains("Normal"))
                            lcFileType = _listParam.tcFoTransactiontype;
                        else if (cmbTransactionType.Text.Contains("Futures") || cmbTransactionType.Text.Contains("Options") || cmbTransactionType.Text.Contains("EXAS"))
                            lcFileType = _listParam.tcCashTransactiontype;
                        else
                            lcFileType = "All";
                    }
                    GlobalTransaction grepord = new GlobalTransaction(); //Create a report instance

                    grepord.Parameters["TelnoFen"].Value = CurrentCompany.Telnofen;
                    grepord.Parameters["FinYear"].Value = CurrentCompany.FinancialYear;
                    grepord.Parameters["Address1"].Value = CurrentCompany.address1.Trim() + " " + CurrentCompany.address2.Trim();
                    // The whole filter object is serialized to bytes and passed to the report as a
                    // Base64 string, because report parameters here carry text.
                    byte[] Ser = Serialization.Server.Serialize(_objCashSegmentFilterCriteria);
                    grepord.Parameters["CustomeParameter"].Value = Convert.ToBase64String(Ser);
                    // The report receives the stem and the type joined by a comma, e.g.
                    // "rpt01,All", or "rpt01," when no type was chosen.
                    grepord.Parameters["FileName"].Value = lcFilename + "," + lcFileType;

                    // on screen print selection put
                    var lstFirm = lcPrnFirm.Split(';');
                    // The printed selections are passed as the semicolon-separated strings held in
                    // the lcPrn fields.
                    grepord.Parameters["hdFirmSelected"].Value = lcPrnFirm == "All" ? "All" : lcPrnFirm;
                    var lstExchg = lcPrnExchange.Split(';');
                    grepord.Parameters["hdExchange"].Value = lcPrnExchange == "All" ? "All" : lcPrnExchange;
                    var lstBookType = lcPrnBookType.Split(';');
                    grepord.Parameters["hdBookType"].Value = lcPrnBookType == "All" ? "All" : lcPrnBookType;

                    var lstProduct = lcPrnProduct.Split(';');
                    grepord.Parameters["hdProduct"].Value = lcPrnProduct == "All" ? "All" : lcPrnProduct;
                    grepord.Parameters["hdSettlement"].Value = lcPrnSettlementFrom;
                    grepord.Parameters["hdSettlementTo"].Value = lcPrnSettlementTo;
                    grepord.Parameters["hdFromDate"].Value = ldPrnFromDate;
                    grepord.Parameters["hdToDate"].Value = ldPrnDateTo;                  
                    
                    biNotioanlPrint.IsBusy = false;

                    // The report title depends on OptionType: "SubBrokerW431" gets the remisier
                    // title, and every other option gets the yearly transaction title.
                    if (OptionType == "SubBrokerW431")
                        new ReportModel(grepord, _TransactionsScreen, "Remissier's Details");
                    else
                        new ReportModel(grepord, _TransactionsScreen, "Transaction Details for the year");

                    // After the report opens, a blank owner code, or one longer than 10 characters
                    // such as "C001,C002,C003", is replaced with lcClientFilter. The new value is
                    // copied into the transactions screen's account box only if that box is
                    // enabled.
                    if (string.IsNullOrWhiteSpace(_objCashSegmentFilterCriteria.OOWNCODE) || _objCashSegmentFilterCriteria.OOWNCODE.Length > 10)
                    {
                        _objCashSegmentFilterCriteria.OOWNCODE = lcClientFilter;
                        if (_TransactionsScreen.ctxtAccCode.IsEnabled)
                            _TransactionsScreen.ctxtAccCode.EditValue = _objCashSegmentFilterCriteria.OOWNCODE;
                    }

                }
                this.Close();
            }
            catch (Exception ex)
            {
                biNotioanlPrint.IsBusy = false;
                this.Close();
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Completion of the client list load. This handler stays subscribed. It clears the search
        /// grid and re-enables controls before checking the error, then decompresses the result
        /// into _listClients and refreshes it through GetClientList. When the load was not started
        /// from the search button (loSearchClicked false), it goes straight on to ReportPreview.
        /// </summary>
        private void objquery_getCashSegClientListCompleted(object sender, getCashSegClientListCompletedEventArgs e)
        {
            try
            {
                frmSearch.GridControl.ShowLoadingPanel = false;
                frmSearch.ItemsSource = null;
                EnableControls(true);
                biNotioanlPrint.IsBusy = false;
                if (DeCompressor.ErrorHandle(e.Error, "") && e.Result != null)
                {
                    if (DeCompressor.Execute(e.Result, out _listClients))
                    {
                        GetClientList();
                        if (!loSearchClicked)
                            ReportPreview();
                    }
                }
            }
            catch (Exception ex)
            {
                biNotioanlPrint.IsBusy = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The returned zip is written through CreateFile under "Global Reports", and a null result
        /// shows "No Data Found.". The window closes only when ErrorHandle passes, so on an error
        /// it stays open with controls enabled.
        /// </summary>
        private void objquery_getDosActualprofitlossCompleted(object sender, getDosActualprofitlossCompletedEventArgs e)
        {
            EnableControls(true);
            objquery.getDosActualprofitlossCompleted -= new EventHandler<getDosActualprofitlossCompletedEventArgs>(objquery_getDosActualprofitlossCompleted);
            if (DeCompressor.ErrorHandle(e.Error, ""))
            {
                if (e.Result != null) 
                    CreateFile(e.Result.ZipName, e.Result.ZipStream, "Global Reports");
                else
                {
                    biNotioanlPrint.IsBusy = false;
                    MessageHelper.Show("No Data Found.");
                }
                this.Close();
            }
        }

        private void objquery_getCashSegCostBasisDosReportCompleted(object sender, getCashSegCostBasisDosReportCompletedEventArgs e)
        {
            // Detaches, then writes the cost basis DOS output under "Global Reports".
            objquery.getCashSegCostBasisDosReportCompleted -= new EventHandler<getCashSegCostBasisDosReportCompletedEventArgs>(objquery_getCashSegCostBasisDosReportCompleted);
            EnableControls(true);
            // Without braces, the else pairs with the inner if, so "No Data Found." appears only
            // for a null result with no error. The Close after it runs in every case.
            if (DeCompressor.ErrorHandle(e.Error, ""))
                if (e.Result != null) CreateFile(e.Result.ZipName, e.Result.ZipStream, "Global Reports");
                else
                {
                    biNotioanlPrint.IsBusy = false;
                    MessageHelper.Show("No Data Found.");
                }
            this.Close();
        }

        /// <summary>
        /// Completion of the details request. After the result decompresses, the filter's FileName
        /// becomes "&lt;stem&gt;|&lt;user file name&gt;": ZipName "cs01.txt" with txtFileName "out"
        /// gives "cs01|out". It then hands _listClients to UploadList. This handler is not
        /// detached.
        /// </summary>
        private void objquery_getCashSegmentDetailsCompleted(object sender, FenraTo.QueryDataProxy.getCashSegmentDetailsCompletedEventArgs e)
        {
            try
            {
                List<Model.clsZipFile> _list = null;
                if (DeCompressor.ErrorHandle(e.Error, "") && e.Result != null)
                {
                    if (DeCompressor.Execute(e.Result, out _list))
                    {
                        string FileName = e.Result.ZipName.ToString().Replace(".txt", "");
                        _objCashSegmentFilterCriteria.FileName = FileName + "|" + txtFileName.Text;
                        UploadList(_listClients);
                    }
                }
            }
            catch (Exception ex)
            {
                biNotioanlPrint.IsBusy = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// The busy indicator and the transactions screen's loading flag are cleared before the
        /// error check, so both are reset even when the request failed.
        /// </summary>
        private void objquery_getCashSegmentDosReportCompleted(object sender, getCashSegmentDosReportCompletedEventArgs e)
        {
            EnableControls(true);
            biNotioanlPrint.IsBusy = false;
            _TransactionsScreen.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, ""))
                if (e.Result != null) 
                    CreateFile(e.Result.ZipName, e.Result.ZipStream, "Global Reports");
                else
                {
                    biNotioanlPrint.IsBusy = false;
                    MessageHelper.Show("No Data Found.");
                }
            this.Close();
        }



        /// <summary>
        /// Net position output is filed under "Remissier Details" for option "SubBrokerW431" and
        /// under "Global Reports" otherwise. As in the other DOS handlers, the else belongs to the
        /// null check and Close always runs.
        /// </summary>
        private void objservice_getGlobalNetPostionDosReportCompleted(object sender, getGlobalNetPostionDosReportCompletedEventArgs e)
        {
            objquery.getGlobalNetPostionDosReportCompleted -= new EventHandler<getGlobalNetPostionDosReportCompletedEventArgs>(objservice_getGlobalNetPostionDosReportCompleted);
            EnableControls(true);
            if (DeCompressor.ErrorHandle(e.Error, ""))
            if (e.Result != null)
            {
                if (OptionType == "SubBrokerW431")
                    CreateFile(e.Result.ZipName, e.Result.ZipStream, "Remissier Details");
                else
                    CreateFile(e.Result.ZipName, e.Result.ZipStream, "Global Reports");
            }
            else
            {
                biNotioanlPrint.IsBusy = false;
                MessageHelper.Show("No Data Found.");
            }
            this.Close();
        }

        /// <summary>
        /// The first step of a two-step bill summary request. On success it detaches, stores
        /// "&lt;stem&gt;|&lt;user file name&gt;" in the filter, and starts
        /// getBillSummaryDosReportAsync with the owner code, filter, parameters and client list.
        /// That call's own completion handler carries on from there. An exception only clears the
        /// busy indicator and is not logged.
        /// </summary>
        private void objquery_getBillsummaryInformationCompleted(object sender, FenraTo.QueryDataProxy.getBillsummaryInformationCompletedEventArgs e)
        {
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    objquery.getBillsummaryInformationCompleted -= new EventHandler<FenraTo.QueryDataProxy.getBillsummaryInformationCompletedEventArgs>(objquery_getBillsummaryInformationCompleted);
                    string FileName = e.Result.ZipName.ToString().Replace(".txt", "");
                    _objCashSegmentFilterCriteria.FileName = FileName + "|" + txtFileName.Text;
                    objquery.getBillSummaryDosReportCompleted += new EventHandler<getBillSummaryDosReportCompletedEventArgs>(objquery_getBillSummaryDosReportCompleted);
                    objquery.getBillSummaryDosReportAsync(_objCashSegmentFilterCriteria.OOWNCODE, _objCashSegmentFilterCriteria, _listParam, _listClients, "", null);
                }
            }
            catch (Exception)
            {
                biNotioanlPrint.IsBusy = false;
            }
        }

        /// <summary>
        /// Writes the portfolio DOS output under "Portfolio Position". Braceless nesting again ties
        /// the else to the null check.
        /// </summary>
        private void objquery_getPortfolioDosFileCompleted(object sender, FenraTo.QueryDataProxy.getPortfolioDosFileCompletedEventArgs e)
        {
            objquery.getPortfolioDosFileCompleted -= new EventHandler<FenraTo.QueryDataProxy.getPortfolioDosFileCompletedEventArgs>(objquery_getPortfolioDosFileCompleted);
            EnableControls(true);
            if (DeCompressor.ErrorHandle(e.Error, ""))
            if (e.Result != null) CreateFile(e.Result.ZipName, e.Result.ZipStream, "Portfolio Position");
            else
            {
                biNotioanlPrint.IsBusy = false;
                MessageHelper.Show("No Data Found.");
            }
            this.Close();
        }

        /// <summary>
        /// Receives the search window's result. In range mode, the focused row's account name fills
        /// From or To depending on IsRangeFromSelected, and the order is checked with
        /// string.Compare. For example, with To "MEHTA" and a selected From of "PATEL", Compare
        /// returns less than zero, so a message appears and From is cleared. In UDS mode the
        /// selected codes are appended to the From boxes.
        /// </summary>
        private void frmSearch_SearchDone(bool completedWork)
        {
            try
            {

                if (completedWork)
                {
                    if (chkRange.IsChecked == true)
                    {
                        if (frmSearch.GridControl.IsValidRowHandle(frmSearch.TableView.FocusedRowHandle))
                        {
                            Model.getClientlisttable selectedcashitem = frmSearch.GridControl.SelectedItem as Model.getClientlisttable;


                            if (IsRangeFromSelected)
                            {
                                if (butNameTo.Text.Trim() != string.Empty)
                                {
                                    if (string.Compare(butNameTo.Text,selectedcashitem.FIBSACCT) < 0)
                                    {
                                        MessageHelper.Show("Start Account Name Should be small than End Account Name");
                                        butNameFrom.Text = string.Empty;


                                    }
                                    else
                                    {
                                        butNameFrom.Text = selectedcashitem.FIBSACCT;
                                        txtFromClientCode.Text = selectedcashitem.OOWNCODE;

                                    }
                                }
                                else
                                {
                                    butNameFrom.Text = selectedcashitem.FIBSACCT;
                                    txtFromClientCode.Text = selectedcashitem.OOWNCODE;

                                }

                            }
                            else
                            {                               
                                // To is filled only when From already holds a name. A selection
                                // that would sort before From is rejected, and To is cleared.
                                if (butNameFrom.Text.Trim() != string.Empty)
                                {
                                    if (string.Compare(butNameFrom.Text, selectedcashitem.FIBSACCT) > 0)
                                    {
                                        MessageHelper.Show("End Account Name Should be greater than Start Account Name");
                                        butNameTo.Text = string.Empty;
                                    }
                                    
                                    else
                                    {
                                        butNameTo.Text = selectedcashitem.FIBSACCT;
                                        txtToClientCode.Text = selectedcashitem.OOWNCODE;
                                    }
                                }

                            }                            
                        }
                    }
                    else if (chkUDS.IsChecked == true)
                    {
                        // molSelectedItems maps keys to IList<object> values of selected rows.
                        // Every row from every entry is flattened into one list before it is
                        // processed.
                        var cashclients = new List<Model.getClientlisttable>();
                        string ClientCodeList = "";
                        for (short i = 0; i < frmSearch.molSelectedItems.Count; i++)
                        {
                            var item = frmSearch.molSelectedItems.ElementAt(i);
                            foreach (object it in (item.Value as IList<object>))
                            {
                                cashclients.Add(it as Model.getClientlisttable);
                            }
                        }

                        foreach (Model.getClientlisttable itnew in cashclients)
                        {// if already selected nothing should be appended
                            // A row flagged NSelect has its code collected unless the From text,
                            // split on commas, already contains that exact code. A row not flagged
                            // clears both From boxes, but codes already collected are still
                            // appended afterwards.
                            if (itnew.NSelect == true)
                            {
                                // Codes already present in the From text are skipped to avoid
                                // duplicates. The check matches whole comma-separated codes.
                                bool CheckFlagClients = this.butNameFrom.Text.Split(',').Contains(itnew.OOWNCODE);
                                if (CheckFlagClients == false)
                                {
                                    ClientCodeList = ClientCodeList + itnew.OOWNCODE + ",";
                                    if (OptionType != "brInspection2758")
                                    {
                                        // Except for option "brInspection2758", the filter's
                                        // account name is overwritten for each added row, so it
                                        // ends up as the last one added.
                                        _objCashSegmentFilterCriteria.FIBSACCT = itnew.FIBSACCT;
                                    }
                                   
                                }
                            }
                            else
                            {
                                butNameFrom.Text = string.Empty;
                                butNameFrom2.Text = string.Empty;
                            }
                        }

                        if (ClientCodeList.Length > 0)
                        {
                            var existFrom = string.Empty;
                            if (butNameFrom.Text != "")
                            {
                                existFrom = butNameFrom.Text + ",";
                            }
                            // The trailing comma is dropped when the codes are appended. With From
                            // "C1" and new codes "C2,C3," both boxes become "C1,C2,C3".
                            butNameFrom.Text = existFrom + ClientCodeList.Substring(0, ClientCodeList.Length - 1);
                            butNameFrom2.Text = existFrom + ClientCodeList.Substring(0, ClientCodeList.Length - 1);

                        }

                    }
                    // Resetting loSearchClicked lets the next completed client list load go on to
                    // ReportPreview.
                    frmSearch.Hide(); loSearchClicked = false;
                    completedWork = false;

                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        void model_CreateDocumentError(object sender, DevExpress.Xpf.Printing.FaultEventArgs e)
        {

        }

        /// <summary>
        /// Filters the search grid by the radio button's caption. When the client list is in
        /// memory, it filters locally: "All" sorts everything; "0-9" keeps names whose first
        /// character is outside codes 65–90 ('A'–'Z'), so lowercase initials also land here; and a
        /// letter keeps names starting with it. "Confirm" skips filtering.
        /// </summary>
        private void frmSearch_RadioButtonChecked(object sender, EventArgs e)
        {
                      
            try
            {
                string lcFilter = ((System.Windows.Controls.ContentControl)(sender)).Content.ToString();
                frmSearch.GridControl.ShowLoadingPanel = true;
                if (lcFilter != "Confirm")
                {
                    if (!IsClientListEmpty)
                    {
                        frmSearch.GridControl.ShowLoadingPanel = false;
                        if (lcFilter == "All")
                        {
                            var lo = from p in _listClients orderby p.FIBSACCT select p;
                            frmSearch.ItemsSource = lo.ToList();
                        }
                        else if (lcFilter == "0-9")
                        {
                        // The first character of FIBSACCT is taken with Substring. An empty name
                        // throws there, and the catch below logs it.
                        var lo = from p in _listClients
                                 let firstChar = p.FIBSACCT.Substring(0, 1).ToCharArray().First()
                                     where (firstChar < 65 || firstChar > 90) // non-alphabetic
                                     orderby p.FIBSACCT
                                     select p;

                            frmSearch.ItemsSource = lo.ToList();
                        }
                        else
                        {
                            var lo = from p in _listClients where p.FIBSACCT.StartsWith(lcFilter) orderby p.FIBSACCT select p;
                            frmSearch.ItemsSource = lo.ToList();
                        }
                    }
                    else
                    {

                        // Without a loaded list, the caption becomes a SQL condition for
                        // LoadClientList. "All" becomes a single space, "0-9" becomes an ASCII
                        // range test, and "M" becomes " And Ldfibs.Fibsacct like 'M%' ". Quotes in
                        // the caption are doubled.
                        if (lcFilter == "All")
                            lcFilter = " ";
                        else if (lcFilter.Trim() != string.Empty)
                        {

                            if (lcFilter == "0-9")
                                lcFilter = @" And ASCII(Ldfibs.Fibsacct) NOT BETWEEN 65 and 90  ";
                            else
                                lcFilter = " And Ldfibs.Fibsacct like '" + lcFilter.Replace("'", "''") + @"%' ";

                        }
                        LoadClientList(lcFilter);
                    }
                    // The cast expects ItemsSource to be a List of getClientlisttable or null. An
                    // empty list shows "No Detail Found." and hides the loading panel.
                    var lfrmSearch = (List<Model.getClientlisttable>)frmSearch.ItemsSource;
                    if (lfrmSearch != null)
                    {
                        if (lfrmSearch.Count == 0)
                        {
                            frmSearch.GridControl.ShowLoadingPanel = false;
                            MessageHelper.Show("No Detail Found.", "No Data");
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The From search button. It sets the From side and marks the search as user-started. In
        /// UDS mode it builds a new search window keyed on OOWNCODE. From is cleared first, except
        /// for the listed options, where earlier codes are kept so new ones are appended to them.
        /// </summary>
        private void ButtonInfo_Click(object sender, RoutedEventArgs e)
        {
            IsRangeFromSelected = true;
            loSearchClicked = true;
            if (chkUDS.IsChecked == true && chkUDS.IsEnabled)
            {
                if (OptionType != "glnocade2594" && OptionType != "glnocade239" && OptionType != "glnocade2936" && OptionType != "glnocade241" && OptionType != "Famgobnet385")
                {
                    butNameFrom.Text = string.Empty;
                }                
                frmSearch = new AppControls.LDSearchWindow();
                frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
                frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                frmSearch.msUniqueColumn = "OOWNCODE";
                if (frmSearch.molSelectedItems.Count == 0)
                    frmSearch.molSelectedItems = new Dictionary<string, object>();
                
            }

            // Option "Sglobal1006" gets scrip columns, and every other option gets client columns,
            // before the dialog opens.
            if (OptionType == "Sglobal1006")
                GridColumnGeneratorForScrip();
            else
                GridColumnGenerator();

            frmSearch.ShowDialog();
        }

        /// <summary>
        /// The To search button. It selects the To side and reuses the frmSearch instance already
        /// held in the field; it does not create one.
        /// </summary>
        private void ButtonInfo_Click_1(object sender, RoutedEventArgs e)
        {

            IsRangeFromSelected = false;
            if (OptionType == "Sglobal1006")
                GridColumnGeneratorForScrip();
            else
                GridColumnGenerator();

            frmSearch.ShowDialog();
        }

        /// <summary>
        /// The file name box is enabled only for FILE output, and the copies spinner is disabled
        /// for the two preview outputs. Texts are compared upper-cased, so case does not matter.
        /// </summary>
        private void cboSendOutputto_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (cboSendOutputto.Text.ToUpperInvariant() == "FILE")
                txtFileName.IsEnabled = true;
            else
                txtFileName.IsEnabled = false;
            if (cboSendOutputto.Text.ToUpperInvariant() == "DOS PREVIEW" || cboSendOutputto.Text.ToUpperInvariant() == "WINDOW PREVIEW")
                spNoOfCopies.IsEnabled = false;
            else
                spNoOfCopies.IsEnabled = true;
        }
        /// <summary>
        /// The Space key toggles the output combo's drop-down.
        /// </summary>
        private void cboSendOutputto_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (cboSendOutputto.IsPopupOpen == false)
                    cboSendOutputto.IsPopupOpen = true;
                else
                    cboSendOutputto.IsPopupOpen = false;
            }
        }

        /// <summary>
        /// Keeps the check box in a field and disables the dependent controls. It then detaches, so
        /// this runs only on the first Loaded event even if the control is loaded again.
        /// </summary>
        private void chkAlphabeticalSelects_Loaded(object sender, RoutedEventArgs e)
        {
            chkAlphabeticalSelect = (DevExpress.Xpf.Editors.CheckEdit)sender;
            DisabledAllControls();
            chkAlphabeticalSelect.Loaded -= chkAlphabeticalSelects_Loaded;
        }

        /// <summary>
        /// Checking switches to name-based selection. The text range boxes are turned off and
        /// cleared, the range/UDS check boxes are enabled, and the name boxes are cleared and
        /// enabled. The null checks guard the two check boxes.
        /// </summary>
        private void chkAlphabeticalSelects_Checked(object sender, RoutedEventArgs e)
        {
            txtFrom.IsEnabled = false;
            txtTo.IsEnabled = false;
            if (chkRange != null) chkRange.IsEnabled = true;
            if (chkUDS != null) chkUDS.IsEnabled = true;
            butNameFrom.Text = string.Empty;
            butNameFrom2.Text = string.Empty;
            butNameTo.Text = string.Empty;
            txtFrom.Text = string.Empty;
            txtTo.Text = string.Empty;
            butNameFrom.IsEnabled = true;
            butNameFrom2.IsEnabled = true;
            butNameTo.IsEnabled = true;
        }

        /// <summary>
        /// Unchecking reverses this: the text range boxes are enabled, and the name boxes are
        /// cleared and disabled.
        /// </summary>
        private void chkAlphabeticalSelects_Unchecked(object sender, RoutedEventArgs e)
        {
            txtFrom.IsEnabled = true;
            txtTo.IsEnabled = true;
            if (chkRange != null) chkRange.IsEnabled = false;
            if (chkUDS != null) chkUDS.IsEnabled = false;
            butNameFrom.Text = string.Empty;
            butNameFrom2.Text = string.Empty;
            butNameTo.Text = string.Empty;
            butNameFrom.IsEnabled = false;
            butNameFrom2.IsEnabled = false;
            butNameTo.IsEnabled = false;
        }

        /// <summary>
        /// Range mode excludes UDS mode, so UDS is unchecked. The To row is shown, all names are
        /// cleared, and the From boxes are made read-only so they can be filled only through the
        /// search window.
        /// </summary>
        private void chkRange_Checked(object sender, RoutedEventArgs e)
        {
            chkUDS.IsChecked = false;
            layItemTo.Visibility = Visibility.Visible;
           
            layItemFrom.Label = "From";
            butNameFrom.Text = string.Empty;
            butNameFrom2.Text = string.Empty;
            butNameTo.Text = string.Empty;

            butNameFrom.IsTextEditable = false;
            butNameFrom.IsReadOnly = true;
            butNameFrom2.IsTextEditable = false;
            butNameFrom2.IsReadOnly = true;
        }

    }
}
