/*
 * Builds a cash-segment report request from the window's checkboxes, text boxes and combo boxes,
 * then hands it to one back-end call chosen by the output target and OptionType. ReportPreview
 * first settles the client filter in _objCashSegmentFilterCriteria.OOWNCODE and tnMainFilter. It
 * then sends printer, file and DOS preview output to CallCashSegDOS. PDF output for a fixed set of
 * option types goes to getCashSegmentClientPDFListAsync with a hand-built SQL filter, and all
 * other output goes to a reports-service method after validation. The fields _listParam,
 * _objCashSegmentFilterCriteria, _objSpecParam and tnReportOutput are shared with the completion
 * handlers, and _TransactionsScreen's OptionType and _ClientFilter steer several branches.
 */
using DevExpress.XtraPrinting;
using DevExpress.XtraPrinting.Preview;
using DevExpress.XtraReports.UI;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using AppControls;
using System.ServiceModel;
using System.Windows.Threading;
using System.Globalization;
using FenraTo.QuanevoData;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using System.Windows.Markup;
using System.Windows.Interactivity;
namespace FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.NetPosition
{
    /// <summary>
    /// Interaction logic for CashSegmentCumulativeFile.xaml
    /// </summary>
    public partial class CashSegmentCumulativeFile : BaseDXWindow
    {
        /// <summary>
        /// Doubles each single quote so the value can sit inside a single-quoted SQL literal, for
        /// example O'Neil becomes O''Neil. A null value comes back as null. Callers escape first
        /// and only then replace commas with "','", so the quotes added by that replacement are
        /// never doubled.
        /// </summary>
        private static string EscapeSqlLiteral(string value)
        {
            return value == null ? null : value.Replace("'", "''");
        }

        /// <summary>
        /// Runs the whole request in one pass. The early returns happen after a no-data marker or a
        /// failed empty-field check, and each of them re-enables the controls. Every path that
        /// reaches the service starts an async call, so the report arrives later through the
        /// subscribed completion handler rather than from this method.
        /// </summary>
        private void ReportPreview()
        {
            // A new parameter object is made on every run, so values set by an earlier preview do
            // not carry into this request.
            _listParam = new Model.CashSegListParam();
            string tnMainFilter = string.Empty;
            string isValid = ValidateData();
            // IsChecked is a nullable bool here, so GetValueOrDefault() false together with
            // HasValue means the box is explicitly unchecked. An indeterminate (null) box does not
            // enter this branch. The branch runs only when neither Selected Client nor Entire
            // Accounts is ticked.
            if (!chkSelectedClient.IsChecked.GetValueOrDefault() && chkSelectedClient.IsChecked.HasValue && !chkEntireAccounts.IsChecked.GetValueOrDefault() && chkEntireAccounts.IsChecked.HasValue)
            {
                _objCashSegmentFilterCriteria.OOWNCODE = string.Empty;
                if (string.IsNullOrWhiteSpace(_objCashSegmentFilterCriteria.OOWNCODE))
                {
                    // For ShortTermL2559 and ShortTermL2561 sent to PDF, no print list is prepared
                    // here. tnMainFilter stays empty, and the filter is built later in the PDF
                    // branch.
                    if ((this.OptionType == "ShortTermL2559" || this.OptionType == "ShortTermL2561") && cboSendOutputto.DisplayText == "PDF")
                    {
                        _objCashSegmentFilterCriteria.EntireAccounts = 0;
                    }
                    else
                    {
                        _objCashSegmentFilterCriteria.EntireAccounts = 0;
                        // The chained assignment stores the result of PrepareListForPrinting in
                        // both OOWNCODE and tnMainFilter, so later branches can read either one.
                        tnMainFilter = _objCashSegmentFilterCriteria.OOWNCODE = PrepareListForPrinting();
                    }
                }
                if (tnMainFilter != "")
                {
                    // A result starting with "01~" is treated as the no-data marker. The user is
                    // told, the controls are re-enabled and the method stops before any output
                    // call.
                    if (tnMainFilter.Substring(0, 3) == "01~")
                    {
                        MessageHelper.Show("Data does not exist for criteria specified", "No Data");
                        EnableControls(true);
                        // When alphabetical selection is explicitly unchecked, the range, UDS and
                        // name buttons are switched back off after EnableControls(true) turned
                        // everything on.
                        if (!chkAlphabeticalSelect.IsChecked.GetValueOrDefault() && chkAlphabeticalSelect.IsChecked.HasValue)
                        {
                            chkRange.IsEnabled = false;
                            chkUDS.IsEnabled = false;
                            butNameFrom.IsEnabled = false;
                            butNameFrom2.IsEnabled = false;
                            butNameTo.IsEnabled = false;
                        }
                        return;
                    }
                }
            }
            if(chkSelectedClient.IsChecked.GetValueOrDefault())
            {
                if(!string.IsNullOrWhiteSpace(_objCashSegmentFilterCriteria.OOWNCODE))
                {
                    _objCashSegmentFilterCriteria.EntireAccounts = 0;
                    // Assignment runs right to left, so OOWNCODE, tnMainFilter and ClientFilter
                    // all receive the same combined text. For example, OOWNCODE "C01" and BrCode
                    // "B2" give "C01,B2".
                    _objCashSegmentFilterCriteria.ClientFilter = _objCashSegmentFilterCriteria.OOWNCODE = tnMainFilter = _objCashSegmentFilterCriteria.OOWNCODE + "," + _objCashSegmentFilterCriteria.BrCode;
                }
            }
            // Upper-casing makes these three targets match regardless of case. Any other target,
            // including PDF, falls to the else branch below.
            if (cboSendOutputto.Text.ToUpperInvariant() == "PRINTER" || cboSendOutputto.Text.ToUpperInvariant() == "FILE" || cboSendOutputto.Text.ToUpperInvariant() == "DOS PREVIEW")
            {
                if (txtFileName.Text.Trim() != "")
                {
                    // A selected client passes the combined code list. An explicit "not entire
                    // accounts" needs a non-empty list. Otherwise an empty filter is passed, which
                    // stands for all accounts.
                    if (chkSelectedClient.IsChecked.GetValueOrDefault())
                        CallCashSegDOS(tnMainFilter);
                    else if (!chkEntireAccounts.IsChecked.GetValueOrDefault() && chkEntireAccounts.IsChecked.HasValue)
                    {
                        if (tnMainFilter != string.Empty)
                            CallCashSegDOS(tnMainFilter);
                        else
                        {
                            ErrorWindow.Result result = MessageHelper.Show("No Details found.", "Invalid Data", MsgBoxBtnType.OK);
                            // Focus returns to the Entire Accounts box only when the user closes
                            // the message with OK.
                            if (result == ErrorWindow.Result.Ok)
                                chkEntireAccounts.Focus();
                        }

                    }
                    else
                        CallCashSegDOS("");
                }

                else
                {
                    MessageHelper.Show("File name can not be blank.", "Required Data", MsgBoxBtnType.OK);
                    // The focus call is queued on the dispatcher, so it runs after the current
                    // handler finishes instead of immediately.
                    this.Dispatcher.BeginInvoke( () => txtFileName.Focus());
                }
            }
            else
            {
                // Only these option types with a PDF target take the SQL-filter path. For any
                // other combination the exact-text match fails, and control goes to the
                // reports-service branch.
                if ((OptionType == "ShortTermL2559" || OptionType == "ShortTermL2561" || OptionType == "glnocade237" || OptionType == "glnocade1577" || OptionType == "PersonalAd2764" || OptionType == "Famgobnet2742" || OptionType == "glnocade235" || OptionType == "glnocade1575" || OptionType == "glnocade239" || OptionType == "glnocade2936" || OptionType == "Famgobnet385" || OptionType == "glnocade1453") && (cboSendOutputto.DisplayText == "PDF"))
                {
                    GetobjSpecParam();
                    string filter = string.Empty;

                    // lcClientcode wins over OOWNCODE when both are set, and only the first
                    // comma-separated entry is used in the filter. For example, "C01,B2" filters
                    // on Oowncode = 'C01'.
                    if (chkSelectedClient.IsChecked.GetValueOrDefault() && (!string.IsNullOrWhiteSpace(_objCashSegmentFilterCriteria.OOWNCODE) || !string.IsNullOrWhiteSpace(lcClientcode)))
                    {
                        string[] tmpClient = !string.IsNullOrWhiteSpace(lcClientcode) ? lcClientcode.Split(',') : _objCashSegmentFilterCriteria.OOWNCODE.Split(',');
                        filter = " and Ldfibs.Oowncode = '" + EscapeSqlLiteral(tmpClient[0]) + "' ";
                        _objCashSegmentFilterCriteria.OOWNCODE = !string.IsNullOrWhiteSpace(lcClientcode) ? lcClientcode : _objCashSegmentFilterCriteria.OOWNCODE;
                    }
                    else
                    {
                        
                        // These three checks run in sequence, and each match replaces filter
                        // rather than adding to it. A UDS selection therefore beats a range, and a
                        // range beats an alphabetical from-to pair. If none applies, filter stays
                        // empty.
                        if (!string.IsNullOrWhiteSpace(txtFrom.Text) && !string.IsNullOrWhiteSpace(txtTo.Text))
                        {
                            filter = " and Ldfibs.Oowncode >= '" + EscapeSqlLiteral(txtFrom.Text) + "' and Ldfibs.Oowncode <= '" + EscapeSqlLiteral(txtTo.Text) + "' ";
                        }

                        if (chkRange.IsChecked.GetValueOrDefault() && !string.IsNullOrWhiteSpace(txtFromClientCode.Text) && !string.IsNullOrWhiteSpace(txtToClientCode.Text))
                        {
                            filter = " and Ldfibs.Fibsacct >= '" + EscapeSqlLiteral(butNameFrom.Text) + "' and Ldfibs.Fibsacct <= '" + EscapeSqlLiteral(butNameTo.Text) + "' ";
                        }

                        if (chkUDS.IsChecked.GetValueOrDefault() && !string.IsNullOrWhiteSpace(butNameFrom.Text))
                        {
                            if (!string.IsNullOrWhiteSpace(lcUDShugeStr) && (OptionType == "glnocade235" || OptionType == "glnocade1575" || OptionType == "glnocade239" || OptionType == "glnocade2936" || OptionType == "Famgobnet385" || OptionType == "glnocade1453"))
                                filter = " and Ldfibs.Oowncode in ('" + EscapeSqlLiteral(lcUDShugeStr).Replace(",", "','") + "') ";
                            else if (OptionType == "glnocade235" || OptionType == "glnocade239" || OptionType == "glnocade2936" || OptionType == "glnocade1575" || OptionType == "glnocade1453")
                                filter = " and Ldfibs.Oowncode in ('" + EscapeSqlLiteral(butNameFrom2.Text).Replace(",", "','") + "') ";
                            else
                                filter = " and Ldfibs.Oowncode in ('" + EscapeSqlLiteral(butNameFrom.Text).Replace(",", "','") + "') ";
                        }
                    }
                    // The firm combo text on the main screen is passed as the ledger filter of the
                    // PDF list call.
                    string lcLedgerfilter = _TransactionsScreen.cbcFirm.Text;
                    objquery = ServiceFactory.CreateQuanevoDataClient();

                    // The spec parameters take the filter as it stands now. The chunked or
                    // butNameFrom2 filter built further down replaces the local variable only, and
                    // that newer value is what goes to the async call.
                    _objSpecParam.tcClientFilterString = filter;
                    string lcScripfilter = string.Empty;
                    // Report type is 20 for ShortTermL2559 and 18 otherwise. The next line
                    // overrides it with 22 for glnocade1453, glnocade239 and glnocade2936.
                    int lcReportType = this.OptionType == "ShortTermL2559" ? 20 : 18;
                    lcReportType = (this.OptionType == "glnocade1453" || this.OptionType == "glnocade239" || this.OptionType == "glnocade2936") ? 22 : lcReportType;
                    if (OptionType == "glnocade235" || OptionType == "glnocade1575" || OptionType == "glnocade237" || OptionType == "glnocade1577" || OptionType == "PersonalAd2764" || OptionType == "Famgobnet2742" || OptionType == "glnocade239" || OptionType == "glnocade2936" || OptionType == "Famgobnet385" || OptionType == "glnocade1453")
                    {
                        ScreenSelectionCriteria();
                        if ((OptionType == "glnocade235" || OptionType == "glnocade239" || OptionType == "glnocade1575" || OptionType == "glnocade2936" || OptionType == "glnocade1453") && !string.IsNullOrWhiteSpace(butNameFrom2.Text))
                        {
                            string[] lcTempArr = butNameFrom2.Text.Split(',');
                            // Lists longer than 1000 codes are split into groups of at most 1000,
                            // each in its own IN list joined by OR. With exactly 1000 codes the
                            // single-IN-list branch below is used.
                            if (lcTempArr.Count() > 1000)
                            {
                                // With 2500 codes, count is 2500 / 1000 + 1 = 3, and the groups
                                // hold 1000, 1000 and 500 codes. With exactly 2000 codes, count is
                                // also 3, but the third slot is never filled and stays null.
                                int count = (lcTempArr.Count() / 1000) + 1;
                                string[] tmpClientArr = new string[count];
                                string tmpArray = "";
                                int I = 0;
                                int tmpI = 0;
                                for (int i = 0; i < lcTempArr.Count(); i++)
                                {
                                    tmpArray = tmpArray + "'" + EscapeSqlLiteral(lcTempArr[i]) + "',";
                                    if (I == 999)
                                    {
                                        tmpClientArr[tmpI] = tmpArray.Substring(0, tmpArray.Length - 1);
                                        tmpArray = "";
                                        I = 0;
                                        tmpI += 1;
                                    }
                                    else
                                    {
                                        I += 1;
                                    }
                                }
                                // Whatever remains after the last full group becomes the final
                                // entry. An exact multiple of 1000 leaves the buffer empty, so
                                // nothing is stored.
                                if (!string.IsNullOrWhiteSpace(tmpArray))
                                    tmpClientArr[tmpI] = tmpArray.Substring(0, tmpArray.Length - 1);
                                for (int j = 0; j < tmpClientArr.Count(); j++)
                                {
                                    if (j == 0)
                                    {
                                        filter = " and (Ldfibs.Oowncode in (" + tmpClientArr[j] + ") ";
                                    }
                                    else if (!string.IsNullOrWhiteSpace(tmpClientArr[j]))
                                    {
                                        filter = filter + " or Ldfibs.Oowncode in (" + tmpClientArr[j] + ") ";
                                    }
                                }
                                filter = filter + ")";
                            }
                            else
                            {
                                filter = " and Ldfibs.Oowncode in ('" + EscapeSqlLiteral(butNameFrom2.Text).Replace(",", "','") + "') ";
                            }
                        }
                        // For these option types, the client filter for both the list parameters
                        // and the criteria is taken from the main screen's _ClientFilter after
                        // ScreenSelectionCriteria has run.
                        _listParam.tcClientfilter = _TransactionsScreen._ClientFilter;
                        _objCashSegmentFilterCriteria.OOWNCODE = _TransactionsScreen._ClientFilter;
                    }
                    // For ShortTermL2561, this window hides and the main screen's grid shows its
                    // loading panel while the PDF list is fetched.
                    if (OptionType == "ShortTermL2561")
                    {
                        if (_TransactionsScreen != null)
                        {
                            Hide();
                            _TransactionsScreen.grConCashSegCul.ShowLoadingPanel = true;
                        }
                    }
                    // objquery is created afresh just above, so this handler is attached once to
                    // the client that makes this call.
                    objquery.getCashSegmentClientPDFListCompleted += new EventHandler<getCashSegmentClientPDFListCompletedEventArgs>(objquery_getCashSegmentClientPDFListCompleted);
                    objquery.getCashSegmentClientPDFListAsync(lcReportType, lcScripfilter, filter, lcLedgerfilter, "Ok");
                }
                else
                {
                    // The busy indicator is set before validation. Each empty-field failure below
                    // clears it and re-enables the controls before returning.
                    biNotioanlPrint.IsBusy = true;

                    if (!chkEntireAccounts.IsChecked.GetValueOrDefault() && chkEntireAccounts.IsChecked.HasValue)
                    {
                        if (!chkAlphabeticalSelect.IsChecked.GetValueOrDefault() && chkAlphabeticalSelect.IsChecked.HasValue)
                        {
                            if (txtFrom.Text == string.Empty || txtTo.Text == string.Empty)
                            {
                                MessageHelper.Show("Start or End Alphabet Code cannot be Left Empty");
                                EnableControls(true);
                                biNotioanlPrint.IsBusy = false;
                                return;
                            }
                        }
                        else if (chkRange.IsChecked.GetValueOrDefault() && chkRange.IsChecked.HasValue)
                        {
                            if (txtFromClientCode.Text == string.Empty || txtToClientCode.Text == string.Empty)
                            {
                                MessageHelper.Show("Start or End Account Names cannot be Left Empty");
                                EnableControls(true);
                                biNotioanlPrint.IsBusy = false;
                                return;
                            }
                        }
                        else if (chkUDS.IsChecked.GetValueOrDefault() && chkUDS.IsChecked.HasValue)
                        {
                            // For these glnocade types, UDS reads its codes from butNameFrom2. The
                            // other types read them from butNameFrom, which matches the filter
                            // choice in the PDF branch above.
                            if (OptionType == "glnocade235" || OptionType == "glnocade239" || OptionType == "glnocade2936" || OptionType == "glnocade1575" || OptionType == "glnocade1453")
                            {
                                if (butNameFrom2.Text == string.Empty)
                                {
                                    MessageHelper.Show("UDS - Account Code Cannot be Left Empty");
                                    EnableControls(true);
                                    biNotioanlPrint.IsBusy = false;
                                    return;
                                }
                            }
                            else
                            {
                                if (butNameFrom.Text == string.Empty)
                                {
                                    MessageHelper.Show("Start or End Account Code cannot be Left Empty");
                                    EnableControls(true);
                                    biNotioanlPrint.IsBusy = false;
                                    return;
                                }
                            }
                        }

                        // For these scnofo main-screen types, the account selection is passed as
                        // the scrip filter instead of the client filter.
                        if (_TransactionsScreen.OptionType == "scnofo281" || _TransactionsScreen.OptionType == "scnofo285" || _TransactionsScreen.OptionType == "scnofo283" || _TransactionsScreen.OptionType == "scnofo287")
                            _listParam.tcScripFilter = _objCashSegmentFilterCriteria.OOWNCODE;
                        else
                            _listParam.tcClientfilter = _objCashSegmentFilterCriteria.OOWNCODE;
                    }
                    else
                    {
                        // Entire Accounts explicitly ticked with Selected Client explicitly
                        // unticked clears the relevant filter and sets EntireAccounts to 1. The
                        // scrip or client filter is chosen by the main screen's OptionType.
                        if (chkEntireAccounts.IsChecked.GetValueOrDefault() && chkEntireAccounts.IsChecked.HasValue && !chkSelectedClient.IsChecked.GetValueOrDefault() && chkSelectedClient.IsChecked.HasValue)
                        {
                            if (_TransactionsScreen.OptionType == "scnofo281" || _TransactionsScreen.OptionType == "scnofo285" || _TransactionsScreen.OptionType == "scnofo283" || _TransactionsScreen.OptionType == "scnofo2485" || _TransactionsScreen.OptionType == "scnofo2483" || _TransactionsScreen.OptionType == "scnofo287")
                            {
                                _listParam.tcScripFilter = "";
                                _objCashSegmentFilterCriteria.EntireAccounts = 1;
                            }
                            else
                            {
                                _listParam.tcClientfilter = "";
                                _objCashSegmentFilterCriteria.EntireAccounts = 1;
                            }
                        }
                        else
                        {
                            // With no explicit entire-accounts choice, the filter comes from the
                            // main screen. The scrip filter is used for scrip-type screens, the
                            // existing OOWNCODE for ClientWise226 and StockExcha181, and
                            // _ClientFilter for all others.
                            if (_TransactionsScreen.OptionType == "scnofo281" || _TransactionsScreen.OptionType == "scnofo285" || _TransactionsScreen.OptionType == "scnofo283" || _TransactionsScreen.OptionType == "Scgcade276" || _TransactionsScreen.OptionType == "scnofo287")
                            {
                                _listParam.tcScripFilter = _TransactionsScreen.tcScripFilter;
                                _objCashSegmentFilterCriteria.OOWNCODE = _TransactionsScreen.tcScripFilter;
                            }
                            else if (this.OptionType == "ClientWise226" || this.OptionType == "StockExcha181")
                            {
                                _listParam.tcClientfilter = _objCashSegmentFilterCriteria.OOWNCODE;
                            }
                            else
                            {
                                if (_TransactionsScreen.OptionType == "GlobalRepo184" || _TransactionsScreen.OptionType == "stglnopos2463" || _TransactionsScreen.OptionType == "stglnopos2465" || _TransactionsScreen.OptionType == "stglnopos2467" || _TransactionsScreen.OptionType == "scnofo2485" || _TransactionsScreen.OptionType == "scnofo2483")
                                {
                                    _listParam.tcClientfilter = _TransactionsScreen._ClientFilter;
                                    _objCashSegmentFilterCriteria.OOWNCODE = _TransactionsScreen._ClientFilter;
                                }
                                else
                                {
                                    _listParam.tcClientfilter = _TransactionsScreen._ClientFilter;
                                    _objCashSegmentFilterCriteria.OOWNCODE = _TransactionsScreen._ClientFilter;
                                }
                            }
                        }
                    }
                    ScreenSelectionCriteria();
                    // The order combo's first three positions select the report output layout. Any
                    // other index leaves tnReportOutput holding whatever value it had before this
                    // run.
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
                    if (_TransactionsScreen.OptionType == "GlobalRepo184" && string.IsNullOrWhiteSpace(_objCashSegmentFilterCriteria.OOWNCODE))
                        _objCashSegmentFilterCriteria.OOWNCODE = " ";
                    objservice = ServiceFactory.CreateMyReportsClient();

                    if (_TransactionsScreen.OptionType == "Cglobal229" || _TransactionsScreen.OptionType == "GlobalRepo184" || _TransactionsScreen.OptionType == "Scgcade276" || _TransactionsScreen.OptionType == "SubBrokerW431")
                    {
                        if (_TransactionsScreen.OptionType == "GlobalRepo184" && string.IsNullOrWhiteSpace(_objCashSegmentFilterCriteria.OOWNCODE))
                        {
                            // Without an account code, GlobalRepo184 runs only when Entire
                            // Accounts is explicitly ticked and Selected Client explicitly
                            // unticked. Otherwise "Account Not Selected" is shown and nothing is
                            // requested.
                            if (!chkSelectedClient.IsChecked.GetValueOrDefault() && chkSelectedClient.IsChecked.HasValue && chkEntireAccounts.IsChecked.GetValueOrDefault() && chkEntireAccounts.IsChecked.HasValue)
                            {
                                objservice.GetCashSegmentReportCompleted += new EventHandler<GetCashSegmentReportCompletedEventArgs>(objQuery_GetCashSegmentReportCompleted);
                                objservice.GetCashSegmentReportAsync(_objCashSegmentFilterCriteria, _listParam, tnReportOutput);
                            }
                            else
                            {
                                biNotioanlPrint.IsBusy = false;
                                MessageHelper.Show("Account Not Selected", "Error");
                            }
                        }
                        else
                        {
                            if (OptionType == "Cglobal229")
                            {
                                // Both transaction-type fields are cleared, then at most one is
                                // filled from the combo text. The substring tests run in order, so
                                // any text containing AS, EX or Normal goes to the Fo field before
                                // the Futures, Options or EXAS test is reached.
                                _listParam.tcCashTransactiontype = string.Empty;
                                _listParam.tcFoTransactiontype = string.Empty;
                                if (cmbTransactionType.Text.Contains("AS") || cmbTransactionType.Text.Contains("EX") || cmbTransactionType.Text.Contains("Normal"))
                                    _listParam.tcFoTransactiontype = cmbTransactionType.Text;
                                else if (cmbTransactionType.Text.Contains("Futures") || cmbTransactionType.Text.Contains("Options") || cmbTransactionType.Text.Contains("EXAS"))
                                    _listParam.tcCashTransactiontype = cmbTransactionType.Text;
                            }
                            if (string.IsNullOrWhiteSpace(_objCashSegmentFilterCriteria.OOWNCODE))
                            {
                                biNotioanlPrint.IsBusy = false;
                                MessageHelper.Show("Account Not Selected", "Error");
                            }
                            else
                            {
                                objservice.GetCashSegmentReportCompleted += new EventHandler<GetCashSegmentReportCompletedEventArgs>(objQuery_GetCashSegmentReportCompleted);
                                objservice.GetCashSegmentReportAsync(_objCashSegmentFilterCriteria, _listParam, tnReportOutput);
                            }
                        }
                    }
                    else if (this.OptionType == "glnocade1315" || this.OptionType == "PersonalAd2566" || this.OptionType == "ShortTermL2559" || OptionType == "scnofo2483" || OptionType == "ShortTermL2561")
                    {
                        // Only the ShortTermL types refresh the spec parameters here. The
                        // cost-basis call itself reads _listParam and takes the back-end from
                        // CurrentCompany.BackEnd.
                        if (this.OptionType == "ShortTermL2559" || this.OptionType == "ShortTermL2561") GetobjSpecParam();
                        objservice.getCashSegmentCostBasisRptCompleted += new EventHandler<getCashSegmentCostBasisRptCompletedEventArgs>(objservice_getCashSegmentCostBasisRptCompleted);
                        objservice.getCashSegmentCostBasisRptAsync(_listParam.tnEntireExchange, _listParam.tcEXchangeCode, _listParam.tnEntirebooktype, _listParam.tcBooktypeCode, _listParam.tnStartsettlement,
                            _listParam.tnEndsettlement, _listParam.tdStartdate, _listParam.tdEnddate, _listParam.tnIgnorefirmnumber, _listParam.tnAngleselection, _listParam.tnDatasessionid, CurrentCompany.BackEnd,
                            _listParam.tcMainstring, _listParam.tcSubstring, _listParam.tnIgnoreexchange, _listParam.tchavingfilter, _listParam.tcCashTransactiontype, _listParam.tlIgnorebroughtforward, _listParam.tcClientfilter,
                            _listParam.tnIgnoreExtra, _listParam.tnMarkethistory, _listParam.tdMarketDate, _listParam.tcFirmFilter,
                            _listParam.tcProductfilter, _listParam.tcScripFilter, _listParam.OptType, _objCashSegmentFilterCriteria.EntireAccounts, _listParam.tnShowPendingTrades);
                    }
                    else if (this.OptionType == "alcader251" || this.OptionType == "alcader253" || this.OptionType == "alcader1375" || this.OptionType == "Sglobal290"
                        || this.OptionType == "gltrcader1334" || this.OptionType == "gltrcader1336" || this.OptionType == "glnocade1338" || OptionType == "scnofo2485")
                    {
                        GetobjSpecParam();
                        // gltrcader1334 and gltrcader1336 use the preview variant of the actual
                        // profit-and-loss call. The other types in this group use the plain
                        // variant, and both receive the refreshed _objSpecParam.
                        if (this.OptionType == "gltrcader1334" || this.OptionType == "gltrcader1336")
                        {
                            objservice.getWinActualprofitloss4PreviewCompleted += new EventHandler<getWinActualprofitloss4PreviewCompletedEventArgs>(objservice_getWinActualprofitloss4PreviewCompleted);
                            objservice.getWinActualprofitloss4PreviewAsync(_objSpecParam, this.OptionType, false);
                        }
                        else
                        {
                            objservice.getWinActualprofitlossCompleted += new EventHandler<getWinActualprofitlossCompletedEventArgs>(objservice_getWinActualprofitlossCompleted);
                            objservice.getWinActualprofitlossAsync(_objSpecParam, this.OptionType, false);
                        }
                    }
                    else if (OptionType == "ClientWise226" || OptionType == "StockExcha181")
                    {
                        string lcClientfilter = string.Empty;
                        // The client list is escaped, wrapped in quotes and has its commas turned
                        // into "','". For example, "C01,C02" gives " and Ldfibs.oowncode in
                        // ('C01','C02')". StockExcha181 also adds the nStockexchange=1 condition
                        // in front.
                        if (!string.IsNullOrEmpty(_listParam.tcClientfilter))
                        {
                            string lctemp = EscapeSqlLiteral(_listParam.tcClientfilter);
                            lctemp = "'" + lctemp + "'";
                            lctemp = lctemp.Replace(",", "','");
                            lcClientfilter = " and Ldfibs.oowncode in (" + lctemp + ")";
                            lcClientfilter = (OptionType.Equals("StockExcha181")) ? " and Ldfibs.nStockexchange=1 " + lcClientfilter : lcClientfilter;
                        }
                        else if (_TransactionsScreen.leAccCode.SelectedItem != null)
                        {
                            if (chkSelectedClient.IsChecked.GetValueOrDefault() && chkSelectedClient.IsChecked.HasValue)
                            {
                                lcClientfilter = " and Ldfibs.oowncode = '" + EscapeSqlLiteral(((Model.getClientlisttable)_TransactionsScreen.leAccCode.SelectedItem).OOWNCODE) + "'";
                                lcClientfilter = (OptionType.Equals("StockExcha181")) ? " and Ldfibs.nStockexchange=1 " + lcClientfilter : lcClientfilter;
                            }
                        }

                        // Both global dates must be exact dd/MM/yyyy text. ParseExact throws a
                        // FormatException on anything else, before the service call is made.
                        DateTime lcStartdate = DateTime.ParseExact(CurrentCompany.GlobalStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                        DateTime lcEnddate = DateTime.ParseExact(CurrentCompany.GlobalEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                        objservice.getBillsummaryInformationCompleted += new EventHandler<FenraTo.ReportDataProxy.getBillsummaryInformationCompletedEventArgs>(objservice_getBillsummaryInformationCompleted);
                        // "All" becomes an entire-flag of 1 with an empty code, and any other
                        // value becomes 0 with the code. For the book type, the code passed is
                        // lcBookTypeCode, not the display text lcPrnBookType. Both settlement
                        // bounds must convert to Int32.
                        objservice.getBillsummaryInformationAsync((lcPrnExchange == "All") ? 1 : 0, (lcPrnExchange == "All") ? string.Empty : lcPrnExchange,
                            (lcPrnBookType == "All") ? 1 : 0, (lcPrnBookType == "All") ? string.Empty : lcBookTypeCode,
                            Convert.ToInt32(lcPrnSettlementFrom), Convert.ToInt32(lcPrnSettlementTo), lcClientfilter,
                            lcStartdate, lcEnddate, OptionType);
                    }

                    else if (OptionType == "Cglobal255" || OptionType == "Sglobal1006")
                    {
                        // For Cglobal255 with the main screen's manual-stock box ticked, the angle
                        // selection is multiplied by ten before the call.
                        if (OptionType == "Cglobal255" && _TransactionsScreen.chkManStk.IsChecked.GetValueOrDefault() && _TransactionsScreen.chkManStk.IsChecked.HasValue)
                            _listParam.tnAngleselection = _listParam.tnAngleselection * 10;
                        // The spinner value is passed through only when it is 0 or 1, and any
                        // other value becomes 1. For example, 3 copies are sent as 1.
                        int copies = (spNoOfCopies.Value == 0) || (spNoOfCopies.Value == 1) ? Convert.ToInt32(spNoOfCopies.Value) : 1;
                        objservice.getPortfolioDosFileCompleted += new EventHandler<FenraTo.ReportDataProxy.getPortfolioDosFileCompletedEventArgs>(objservice_getPortfolioDosFileCompleted);
                        objservice.getPortfolioDosFileAsync(_listParam.tdStartdate, _listParam.tdEnddate, _listParam.tnIgnorefirmnumber, _listParam.tnAngleselection, CurrentCompany.BackEnd,
                            _listParam.tcMainstring, _listParam.tcSubstring, _listParam.tcClientfilter, _listParam.tnMarkethistory, _listParam.tdMarketDate, _listParam.tcFirmFilter,
                            cboSendOutputto.SelectedIndex, copies, txtFileName.Text, OptionType, cboOrderData.Text, false);

                    }
                    else
                    {
                        // These exact-case targets override the angle selection for the listed
                        // glnocade types. Other types, and other targets, keep the value already
                        // in _listParam.
                        if (cboSendOutputto.Text == "File" || cboSendOutputto.Text == "Dos Preview")
                        {
                            if (OptionType == "glnocade235")
                                _listParam.tnAngleselection = -1;
                            else if (OptionType == "glnocade1575")
                                _listParam.tnAngleselection = 40;
                            else if (OptionType == "glnocade239")
                                _listParam.tnAngleselection = -42;
                            else if (OptionType == "glnocade2936")
                                _listParam.tnAngleselection = 23;
                            else if (OptionType == "glnocade1453")
                                _listParam.tnAngleselection = -32;
                            else if (OptionType == "glnocade2594")
                                _listParam.tnAngleselection = 1;
                        }
                        // Everything not matched above goes to the cash-segment details call. It
                        // passes the chosen tnReportOutput order, and the main screen's pickup
                        // checkbox is sent as 1 when ticked and 0 otherwise.
                        objservice.getCashSegmentDetailsCompleted += new EventHandler<FenraTo.ReportDataProxy.getCashSegmentDetailsCompletedEventArgs>(objQuery_getCashSegmentDetailsCompleted);
                        objservice.getCashSegmentDetailsAsync(_listParam.tnEntireExchange, _listParam.tcEXchangeCode, _listParam.tnEntirebooktype, _listParam.tcBooktypeCode, _listParam.tnStartsettlement,
                            _listParam.tnEndsettlement, _listParam.tdStartdate, _listParam.tdEnddate, _listParam.tnIgnorefirmnumber, _listParam.tnAngleselection, _listParam.tnDatasessionid, _listParam.tcBackend,
                            _listParam.tcMainstring, _listParam.tcSubstring, _listParam.tnIgnoreexchange, _listParam.tchavingfilter, _listParam.tcCashTransactiontype, _listParam.tlIgnorebroughtforward, _listParam.tcClientfilter,
                            _listParam.tnIgnoreExtra, _listParam.tnMarkethistory, _listParam.tdMarketDate, _listParam.tcFirmFilter,
                            _listParam.tcProductfilter, _listParam.tcScripFilter, _listParam.OptType,
                            _objCashSegmentFilterCriteria.EntireAccounts, tnReportOutput, _TransactionsScreen.chkinclude.IsChecked.GetValueOrDefault(),
                            _TransactionsScreen.chkpickup.IsChecked.GetValueOrDefault() ? 1 : 0);
                    }
                }
            }
        }
    }
}
