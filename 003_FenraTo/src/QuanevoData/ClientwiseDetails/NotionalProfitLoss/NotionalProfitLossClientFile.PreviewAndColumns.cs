/*
 * Turns the filter form's choices into report-service requests and builds the search grid used to
 * pick clients or scrips. CallFile decides which code string is handed to CallNotionalForDOS.
 * CallWindowPreview picks a branch by FormName, adjusts the shared criteria object for that form,
 * subscribes a Completed handler on a freshly created report client and starts the matching async
 * call, so each result is handled in its Completed handler. The collateral handler downloads the
 * zipped XML named by the returned session id, unzips and renames it, and fills a
 * CollateralStatementRpt from company and form values. The grid generators describe columns as
 * pipe-separated lists for SearchBox.Generate, one position per column.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using FenraTo.QuanevoData.ClientwiseDetails.BrokingStatement;
using Model;
using ServiceFactory = FenraTo.ServiceFactory;
using System.Diagnostics;
using System.Reflection;
using System.Linq;
using System.Globalization;
using DevExpress.Xpf.Editors;
using FenraTo.Web.Reports.QueryData.ClientwiseDetails.BrokingStatement;


namespace FenraTo.QuanevoData.ClientwiseDetails.NotionalProfitLoss
{
    /// <summary>
    /// Interaction logic for NotionalProfitLossClientFile.xaml
    /// </summary>
    public partial class NotionalProfitLossClientFile : IBaseControl
    {
        #region CallFile
        /// <summary>
        /// The code passed on depends on two check boxes. With "selected client" checked, it is the
        /// OOWNCODE of the criteria object that belongs to the current FormName, except Collateral,
        /// which passes an empty string; a FormName outside these cases calls nothing. Otherwise,
        /// with entire accounts unchecked the supplied codes are required. With entire accounts
        /// checked an empty string is passed.
        /// </summary>
        private void CallFile(string strClientCodes)
        {
            if (chkSelectedClient.IsChecked == true)
            {
                if ((FormName == FormNameDefined.Notional) || (FormName == FormNameDefined.Transaction)) CallNotionalForDOS(_objNotionalPrfLossFilterCriteria.OOWNCODE);
                else if (FormName == FormNameDefined.UltimateStatus) CallNotionalForDOS(_objUltimateStatusDeliveryCriteria.OOWNCODE);
                else if (FormName == FormNameDefined.SpanMargin) CallNotionalForDOS(_objClientSpanMarginCriteria.OOWNCODE);
                else if ((FormName == FormNameDefined.DelSharesDemat) || (FormName == FormNameDefined.DeliveryPosition)) CallNotionalForDOS(_objDelSharesDematCriteria.OOWNCODE);
                else if (FormName == FormNameDefined.RunningBalance) CallNotionalForDOS(_objRunningBalanceCriteria.OOWNCODE);
                else if (FormName == FormNameDefined.Collateral) CallNotionalForDOS(string.Empty);
            }
            else
            {
                if (chkEntireAccounts.IsChecked == false)
                {
                    // An empty code list stops the request: a message is shown with focus target
                    // chkEntireAccounts, and the loading indicator turned on earlier is hidden.
                    if (strClientCodes != "") CallNotionalForDOS(strClientCodes);
                    else { MessageHelper.Show("No Details found.", "Invalid Data", chkEntireAccounts); ShowLoading(false); }

                }
                else CallNotionalForDOS(string.Empty);
            }
        }
        #endregion

        #region CallWindowPreview


        /// <summary>
        /// A new report client is created on every call, so a Completed handler only ever receives
        /// the request started here. Each branch subscribes its handler before starting the async
        /// call so the result cannot arrive unobserved. The Refresh button is enabled at the end
        /// whichever branch ran, including when no FormName matched.
        /// </summary>
        void CallWindowPreview()
        {
            objReport = ServiceFactory.CreateMyReportsClient();

            if (FormName == FormNameDefined.Notional)
            {
                ShowLoading(true);
                // The title must be at least 17 characters long; Substring(0, 17) throws
                // ArgumentOutOfRangeException on a shorter title.
                if (_NotionalProfitLossDerScreen.Title.Substring(0, 17) == "Shares IO (Demat)")
                {
                    objReport.GetShareIOReportNameCompleted += objReport_GetShareIOReportNameCompleted;
                    objReport.GetShareIOReportNameAsync(_objNotionalPrfLossFilterCriteria);
                }
                else
                {
                    // For the with-charges form the filter strings are rewritten before the
                    // request. "Sauda" becomes "Exsauda" in the cash string, and "Fosauda" becomes
                    // "Foexsauda" in the F&O string. Repeating the call leaves them unchanged,
                    // because neither rewritten form still contains the searched text.
                    if (_objNotionalPrfLossFilterCriteria.FormType == FormTypeName.Notional_WithCharges)
                    {
                        if (!string.IsNullOrEmpty(_objNotionalPrfLossFilterCriteria.CashString))
                        {
                            if (!_objNotionalPrfLossFilterCriteria.CashString.Contains("exSauda"))
                            {
                                _objNotionalPrfLossFilterCriteria.CashString = _objNotionalPrfLossFilterCriteria.CashString.Replace("Sauda", "Exsauda");
                            }
                        }

                        if (!string.IsNullOrEmpty(_objNotionalPrfLossFilterCriteria.FoString))
                        {
                            _objNotionalPrfLossFilterCriteria.FoString = _objNotionalPrfLossFilterCriteria.FoString.Replace("Fosauda", "Foexsauda");
                        }
                        
                        objReport.GetNotionalReportNameCompleted += objReport_GetNotionalReportNameCompleted;
                        objReport.GetNotionalReportNameAsync(_objNotionalPrfLossFilterCriteria);
                    }
                    else if (FormName == FormNameDefined.Notional && cboSendOutputto.Text == "PDF")
                    {
                        //If Selected Client Means
                        if (!string.IsNullOrWhiteSpace(butNameFrom.Text)) _objNotionalPrfLossFilterCriteria.tcClientfilter = butNameFrom.Text;
                        // This line runs after the name-box line above, so a checked "selected
                        // client" box overrides any client name typed in butNameFrom.
                        if (chkSelectedClient.IsChecked == true) _objNotionalPrfLossFilterCriteria.tcClientfilter = _objNotionalPrfLossFilterCriteria.OOWNCODE;

                        // PDF output first fetches the client list. The per-client PDF work then
                        // continues in objQuanevo_getClientListCompleted.
                        objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                        objQuanevo.getClientListCompleted += objQuanevo_getClientListCompleted;
                        // The range, sort and filter values all come from the criteria object, and
                        // the two flag arguments are passed through from it as well.
                        objQuanevo.getClientListAsync(_objNotionalPrfLossFilterCriteria.ClientListAngleSelection, _objNotionalPrfLossFilterCriteria.SortingBy, _objNotionalPrfLossFilterCriteria.CashString, _objNotionalPrfLossFilterCriteria.FoString, _objNotionalPrfLossFilterCriteria.StartCode, _objNotionalPrfLossFilterCriteria.EndCode, _objNotionalPrfLossFilterCriteria.tcStartclientname,
                        _objNotionalPrfLossFilterCriteria.tcEndclientname, _objNotionalPrfLossFilterCriteria.tcClientfilter, _objNotionalPrfLossFilterCriteria.tnPrintbouncedContract, _objNotionalPrfLossFilterCriteria.tnOnlyFailure, 0, default(DateTime), "PDF");
                    }
                    else
                    {
                        objReport.GetNotionalReportNameCompleted += objReport_GetNotionalReportNameCompleted;
                        objReport.GetNotionalReportNameAsync(_objNotionalPrfLossFilterCriteria);
                    }
                }
            }
            else if (FormName == FormNameDefined.Transaction)
            {
                // Unlike the Notional PDF path, tcClientfilter is sent as already stored on the
                // criteria, and both flag arguments are fixed at 0.
                if (cboSendOutputto.Text == "PDF")
                {
                    objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                    objQuanevo.getClientListCompleted += objQuanevo_getClientListCompleted;
                    objQuanevo.getClientListAsync(_objNotionalPrfLossFilterCriteria.ClientListAngleSelection, _objNotionalPrfLossFilterCriteria.SortingBy, _objNotionalPrfLossFilterCriteria.CashString, _objNotionalPrfLossFilterCriteria.FoString, _objNotionalPrfLossFilterCriteria.StartCode, _objNotionalPrfLossFilterCriteria.EndCode, _objNotionalPrfLossFilterCriteria.tcStartclientname, _objNotionalPrfLossFilterCriteria.tcEndclientname, _objNotionalPrfLossFilterCriteria.tcClientfilter, 0, 0, 0, default(DateTime), "PDF");
                }
                else
                {
                    // Physicalstring is set on the shared criteria object, so the value stays
                    // there for any later request that reuses the same object.
                    _objNotionalPrfLossFilterCriteria.Physicalstring = "1";
                    objReport.GetTxnReportNameCompleted += objReport_GetTxnReportNameCompleted;
                    objReport.GetTxnReportNameAsync(_objNotionalPrfLossFilterCriteria);
                }
            }
            else if (FormName == FormNameDefined.RunningBalance)
            {
                // Defaults to 2. The two form-type checks are independent and each overrides the
                // default: a commodity form gives 3, a currency form gives 4, and any other type
                // keeps 2.
                _objRunningBalanceCriteria.AngleSelection = 2;
                if (_FormTypeName == FormTypeName.RunningBalance_Commodity)
                    _objRunningBalanceCriteria.AngleSelection = 3;//Commodity RB
                if (_FormTypeName == FormTypeName.RunningBalancemaintainance_Currency)
                    _objRunningBalanceCriteria.AngleSelection = 4;//CurrencyRB
                objReport.GetRunningBalanceNameCompleted += objReport_GetRunningBalanceNameCompleted;
                objReport.GetRunningBalanceNameAsync(_objRunningBalanceCriteria);
            }
            else if (FormName == FormNameDefined.UltimateStatus)
            {
                if (_objUltimateStatusDeliveryCriteria.FormType == FormTypeName.Ultimatestatus_VF || _objUltimateStatusDeliveryCriteria.FormType == FormTypeName.Ultimatestatus_VFI)
                {
                    _objUltimateStatusDeliveryCriteria.AngleSelection = 2;//Valuation of Holdings
                }
                else
                {
                    _objUltimateStatusDeliveryCriteria.AngleSelection = 3;//Statement of Holdings
                }
                // OpCriteria 1 clears ProductCode before sending, so no product filter travels
                // with that request.
                if (_objUltimateStatusDeliveryCriteria.OpCriteria == 1) _objUltimateStatusDeliveryCriteria.ProductCode = string.Empty;
                objReport.GetUltimateReportNameCompleted += objReport_GetUltimateReportNameCompleted;
                objReport.GetUltimateReportNameAsync(_objUltimateStatusDeliveryCriteria);

            }

            else if (FormName == FormNameDefined.SpanMargin)
            {
                objReport.GetSpanMarginReportNameCompleted += objReport_GetSpanMarginReportNameCompleted;
                // The client code is sent both as a separate argument and inside the criteria
                // object.
                objReport.GetSpanMarginReportNameAsync(_objClientSpanMarginCriteria.OOWNCODE, _objClientSpanMarginCriteria, false);

            }
            else if (FormName == FormNameDefined.DelSharesDemat)
            {
                ShowLoading(true);
                // These three option types go through DeliveryPosition with explicit range
                // arguments. Every other option type instead gets an angle selection and the
                // single-criteria call below.
                if (_DelSharesDemat.OptionType.Equals("brClientWise210") || _DelSharesDemat.OptionType.Equals("brStockExcha176") || _DelSharesDemat.OptionType.Equals("brScripWiseD262"))
                {
                    var tcClientfilter = string.Empty;
                    var tcScripFilter = string.Empty;
                    var tcstartclientname = string.Empty;
                    var tcendclientname = string.Empty;
                    var tcstartClientCode = string.Empty;
                    var tcendClientCode = string.Empty;
                    var tcstartScripCode = string.Empty;
                    var tcendScripCode = string.Empty;
                    var tcstartScripName = string.Empty;
                    var tcendScripName = string.Empty;

                    tcClientfilter = _DelSharesDemat.OptionType == "brScripWiseD262" ? string.Empty : _objDelSharesDematCriteria.ClientFilter;
                    tcScripFilter = _DelSharesDemat.OptionType == "brScripWiseD262" ? _objDelSharesDematCriteria.ScripFilter : string.Empty;


                    // All ten values are out parameters, so ValidateDeliveryPosition has to assign
                    // every one of them from the option type before the call below uses them.
                    ValidateDeliveryPosition(_DelSharesDemat.OptionType, out tcClientfilter, out tcScripFilter,
                        out tcstartclientname, out tcendclientname, out tcstartClientCode, out tcendClientCode,
                        out tcstartScripCode, out tcendScripCode, out tcstartScripName, out tcendScripName);

                    // A nullable bool plus a string concatenates. A checked box with text "Net"
                    // gives "TrueNet", an unchecked box gives "FalseNet", and an indeterminate
                    // (null) box gives just "Net".
                    var tcSortOption = chkDelivery.IsChecked + cmbDeliveryType.Text;
                    // Convert.ToInt32 rounds a fractional spinner value to the nearest even
                    // integer, so 2.5 becomes 2 and 3.5 becomes 4.
                    _objDelSharesDematCriteria.NoOfCopies = Convert.ToInt32(spNoOfCopies.Value);

                    objReport.DeliveryPositionCompleted += objReport_DeliveryPositionCompleted;
                    objReport.DeliveryPositionAsync(_DelSharesDemat.objDelSharesDematCriteria.DematFilter,
                        tcClientfilter, tcScripFilter, string.Empty, string.Empty,
                        _DelSharesDemat.objDelSharesDematCriteria.NodelivFilter,
                        _DelSharesDemat.objDelSharesDematCriteria.ShrinoutFilter,
                        _DelSharesDemat.objDelSharesDematCriteria.DematFilter,
                        _DelSharesDemat.objDelSharesDematCriteria.SaudaFilter, _DelSharesDemat.OptionType.ToString(),
                        tcstartClientCode, tcendClientCode, tcstartclientname, tcendclientname,
                        tcstartScripCode, tcendScripCode, tcstartScripName, tcendScripName,
                        tcSortOption, null);
                }
                else
                {
                    // Angle values by case: maintenance forms give 22/5 for "Product Level" and
                    // 21/6 otherwise; all other forms give 23/5 and 24/6. The OperatorCriteria
                    // match is exact and case-sensitive.
                    if (_FormTypeName == FormTypeName.DematMaintanence || _FormTypeName == FormTypeName.Demat_MaintananceScripwise)
                    {
                        if (_objDelSharesDematCriteria.OperatorCriteria == "Product Level")
                        {
                            _objDelSharesDematCriteria.AngleSelection = 22;
                            _objDelSharesDematCriteria.DematAngleselection = 5;
                        }
                        else
                        {
                            _objDelSharesDematCriteria.AngleSelection = 21;
                            _objDelSharesDematCriteria.DematAngleselection = 6;
                        }

                    }
                    else
                    {
                        if (_objDelSharesDematCriteria.OperatorCriteria == "Product Level")
                        {
                            _objDelSharesDematCriteria.AngleSelection = 23;
                            _objDelSharesDematCriteria.DematAngleselection = 5;
                        }
                        else
                        {
                            _objDelSharesDematCriteria.AngleSelection = 24;
                            _objDelSharesDematCriteria.DematAngleselection = 6;
                        }
                    }

                    // The report type is taken from the combo text at call time, not from anything
                    // stored earlier.
                    _objDelSharesDematCriteria.tcReporttype = cboRptTyp.Text;
                    objReport.GetDelSharesDematNameCompleted += objReport_GetDelSharesDematNameCompleted;
                    objReport.GetDelSharesDematNameAsync(_objDelSharesDematCriteria);
                }
            }
            else if (FormName == FormNameDefined.Collateral)
            {
                int tnCriteria = 1; var tcStartclientname = string.Empty; var tcEndclientname = string.Empty;
                // Helper.year4Dig first normalises the display text, and ParseExact then requires
                // day/month/year with a four-digit year. A date box whose text does not fit this
                // pattern throws FormatException here, before any request is sent.
                DateTime tcStartdate = DateTime.ParseExact(Helper.year4Dig(dtxtDateFrom.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime tcEnddate = DateTime.ParseExact(Helper.year4Dig(dtxtDateTo.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                var tcStatus = ccboStatus.Text; var tcExchange = string.Empty;

                // The exchange filter is sent only when "entire exchange" is explicitly unchecked;
                // a checked or indeterminate box leaves it empty.
                if (nchkEntireExchange.IsChecked == false)
                {
                    tcExchange = ccboExchange.Text;
                }

                string tcStartCode = string.Empty; string tcEndCode = string.Empty;

                // IsLoading stays true until the Completed handler clears it.
                IsLoading = true;
                objReport.GetCollStatmentRptCompleted += objReport_GetCollStatmentRptCompleted;
                // The client filter and range come from the collateral fields on the class
                // (tcCollClientFilter, CollStart/End values), not from the empty locals declared
                // above.
                objReport.GetCollStatmentRptAsync(tnCriteria, tcCollClientFilter, CollStartClientName, CollEndClientName, tcStartdate, tcEnddate,
                    tcStatus, tcExchange, CollStartClientCode, CollEndClientCode);

            }

            navCrud.EnableButton(AppControls.ButtonType.Refresh);

        }

        /// <summary>
        /// Loading is cleared, the handler is detached and Refresh is re-enabled before the error
        /// check, so an error result also leaves the form usable again.
        /// </summary>
        private void objReport_GetCollStatmentRptCompleted(object sender, GetCollStatmentRptCompletedEventArgs e)
        {
            IsLoading = false;
            objReport.GetCollStatmentRptCompleted -= objReport_GetCollStatmentRptCompleted;
            navCrud.EnableButton(AppControls.ButtonType.Refresh);
            // When ErrorHandle returns false the method stops here and no report is built.
            if (!DeCompressor.ErrorHandle(e.Error, ""))
            {
                return;
            }
            var tcSessionid = e.Result;
            // A blank session id skips the download, but the report below is still built, with
            // that blank value as FileName.
            if (!string.IsNullOrWhiteSpace(tcSessionid))
            {
                Model.clsZipFile _objclsZipFile;
                // The server file name is the session id plus ".xml"; a null result skips the
                // unzip and rename.
                _objclsZipFile = objReport.DownloadFile(tcSessionid + ".xml");
                if (_objclsZipFile != null)
                {
                    DeCompressor.UnZipFile(_objclsZipFile, ".xml");
                    // After unzipping, the file named after ZipName with ".xml" replaced by ".zip"
                    // is moved to "<session id>.xml" in the download folder. For a ZipName of
                    // "abc.xml" that moves "abc.zip". File.Move throws IOException if the target
                    // already exists.
                    System.IO.File.Move(bllBase.getDownloadPath() + _objclsZipFile.ZipName.Replace(".xml", ".zip"),
                        bllBase.getDownloadPath() + tcSessionid + ".xml");
                }

            }

            // Each named parameter must exist on the report. The address lines must not be null,
            // because Trim is called on them.
            CollateralStatementRpt objCollateralRpt = new CollateralStatementRpt();
            objCollateralRpt.Parameters["TelnoFen"].Value = CurrentCompany.Telnofen;
            objCollateralRpt.Parameters["FinYear"].Value = CurrentCompany.FinancialYear;
            objCollateralRpt.Parameters["Address1"].Value = CurrentCompany.address1.Trim();
            objCollateralRpt.Parameters["Address2"].Value = CurrentCompany.address2.Trim();
            
            objCollateralRpt.Parameters["tdStartDate"].Value = dtxtDateFrom.DisplayText;
            objCollateralRpt.Parameters["tdEndDate"].Value = dtxtDateTo.DisplayText;
            // IsChecked is a bool?, which Convert.ToInt32 receives as an object: checked gives 1,
            // and both unchecked and null give 0.
            objCollateralRpt.Parameters["PageSkipPerClient"].Value = Convert.ToInt32(chkPageSkip.IsChecked);

            objCollateralRpt.Parameters["FileName"].Value = tcSessionid;
            objCollateralRpt.Parameters["ReportNumber"].Value = "";
            ReportModel rtp = new ReportModel(objCollateralRpt, this, null);
        }

        /// <summary>
        /// The null checks let this run before the XAML controls exist, for example from an early
        /// checked event; if any control is missing, nothing is changed.
        /// </summary>
        void DisabledAllControls()
        {
            if (chkAlphabeticalSelect != null && chkRange != null && chkUDS != null && butNameFrom != null && butNameTo != null && txtFrom != null && txtTo != null)
            {
                txtTo.IsEnabled = txtFrom.IsEnabled = butNameTo.IsEnabled = butNameFrom.IsEnabled = chkUDS.IsEnabled = chkRange.IsEnabled = chkAlphabeticalSelect.IsEnabled = false;
            }
        }

        /// <summary>
        /// IsTrue acts inverted while "selected client" is unchecked: true disables the selection
        /// controls and false enables them. With IsTrue false, the From/To boxes are enabled only
        /// when alphabetical select is unchecked. With IsTrue true they are left as they were. When
        /// "selected client" is checked or indeterminate, every control, the From/To boxes
        /// included, is set to IsTrue.
        /// </summary>
        void EnabledControls(bool IsTrue)
        {
            if (chkAlphabeticalSelect != null)
            {
                if (chkSelectedClient.IsChecked == false)
                {
                    if (!IsTrue)
                    {
                        if (chkAlphabeticalSelect.IsChecked == false)
                        {
                            txtTo.IsEnabled = txtFrom.IsEnabled = !IsTrue;
                        }
                        else
                        {
                            txtTo.IsEnabled = txtFrom.IsEnabled = IsTrue;
                        }

                    }
                    chkAlphabeticalSelect.IsEnabled = chkRange.IsEnabled = chkUDS.IsEnabled = butNameFrom.IsEnabled = butNameTo.IsEnabled = !IsTrue;
                }
                else
                {
                    chkAlphabeticalSelect.IsEnabled = chkRange.IsEnabled = chkUDS.IsEnabled = butNameFrom.IsEnabled = butNameTo.IsEnabled = txtFrom.IsEnabled = txtTo.IsEnabled = IsTrue;
                }
            }
        }
        #endregion

        #region GridColumnGenerator
        /// <summary>
        /// Clearing the columns and the item source first means no rows are bound while the column
        /// set changes. Range mode lists eight columns. UDS mode adds a leading "Select" column of
        /// type K, which is the only one marked read-only "Y". If neither mode applies, or the form
        /// type is not listed, colstring stays empty. Any exception is written to the error log
        /// with the method name and is not rethrown.
        /// </summary>
        public void GridColumnGenerator()
        {
            try
            {
                frmSearch.GridControl.Columns.Clear();
                frmSearch.GridControl.ItemsSource = null;
                SearchBox S = new SearchBox();
                string colstring = string.Empty;
                string idstring = string.Empty;
                string showstring = string.Empty;
                string collength = string.Empty;
                string coltype = string.Empty;
                string IsReadonly = string.Empty;
                if (chkRange.IsChecked == true && chkEntireAccounts.IsChecked == false)
                {
                    frmSearch.Title = "Range Window";
                    if (_FormTypeName == FormTypeName.NotionalP_LClientWise || _FormTypeName == FormTypeName.ClientHRHistory)
                        colstring = "Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Dealer Code|Sub Code";
                    if (_FormTypeName == FormTypeName.NotionalP_LExchWise)
                        colstring = "Stock Exch Code|Stock Exchange Name|Branch Code|Terminal Code|Sub Family|Family|Dealer Code|Sub Code";
                    idstring = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|DEALERCODE|SUBCODE";
                    collength = "100|250|100|120|100|100|100|100";
                    coltype = "C|C|C|C|C|C|C|C";
                }
                else if (chkUDS.IsChecked == true && chkEntireAccounts.IsChecked == false)
                {
                    frmSearch.Title = "UDS Window";
                    if (_FormTypeName == FormTypeName.NotionalP_LClientWise || _FormTypeName == FormTypeName.ClientHRHistory)
                        colstring = "Select|Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Dealer Code|Sub Code";
                    if (_FormTypeName == FormTypeName.NotionalP_LExchWise)
                        colstring = "Select|Stock Exch Code|Stock Exch Name|Branch Code|Terminal Code|Sub Family|Family|Dealer Code|Sub Code";
                    idstring = "NSelect|OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|DEALERCODE|SUBCODE";
                    collength = "70|100|250|100|120|100|100|100|100";
                    coltype = "K|C|C|C|C|C|C|C|C";
                }
                showstring = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
                IsReadonly = "Y|N|N|N|N|N|N|N|N";
                S.Generate(colstring, idstring, showstring, collength, coltype, IsReadonly, frmSearch.GridControl);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The scrip grid reuses the client field names, so OOWNCODE supplies the scrip code and
        /// FIBSACCT the scrip name from the _listClients rows. Range mode gives two columns and UDS
        /// mode adds a "Select" checkbox column in front.
        /// </summary>
        public void GridColumnGeneratorForScrip()
        {
            try
            {
                frmSearch.Columns.Clear();
                SearchBox S = new SearchBox();
                string colstring = string.Empty;
                string idstring = string.Empty;
                string showstring = string.Empty;
                string collength = string.Empty;
                string coltype = string.Empty;
                string IsReadonly = string.Empty;
                if (chkRange.IsChecked == true && chkEntireAccounts.IsChecked == false)
                {
                    frmSearch.Title = "Range Window";
                    colstring = "Scrip Code|Scrip Name";
                    idstring = "OOWNCODE|FIBSACCT";
                    collength = "100|250";
                    coltype = "C|C";
                }
                else if (chkUDS.IsChecked == true && chkEntireAccounts.IsChecked == false)
                {
                    frmSearch.Title = "UDS Window";
                    colstring = "Select|Scrip Code|Scrip Name";
                    idstring = "NSelect|OOWNCODE|FIBSACCT";
                    collength = "70|100|250";
                    coltype = "K|C|C";
                }
                showstring = "Y|Y|Y";
                IsReadonly = "Y|N|N";
                S.Generate(colstring, idstring, showstring, collength, coltype, IsReadonly, frmSearch.GridControl);

                // Rows are bound sorted by FIBSACCT. When the list is empty, ItemsSource is not
                // touched and keeps whatever it held before, because this method does not clear
                // it.
                if (!IsClientListEmpty)
                    frmSearch.GridControl.ItemsSource = _listClients.OrderBy(p => p.FIBSACCT).ToList();
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion        
    }
}
