/*
 * Validates the statutory-report screen, turns its selections into request arguments and sends one
 * asynchronous report request per run, chosen by OptionType and the send-output choice.
 * BrokerageD2664 requests invoice numbers, and the Consent options request STT calculations,
 * client lists, DOS print-outs or Form 10 DB data files. Each completion handler clears IsLoading.
 * It then either shows an InvoiceGST preview from the unzipped XML, offers to save the returned
 * zip, or, for Form 10 DB, waits for both file results before combining them. Shared fields such
 * as _ReportProxy, pdfStatuslist and Form10DBPDFCount carry state between GetData and those
 * handlers.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.XtraReports.Parameters;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using FenraTo.AddonProxy;
using FenraTo.ReportDataProxy;
using Model;
using System.Configuration;
using System.Collections;
using FenraTo.MainReportProxy;
using DevExpress.Utils;
using DevExpress.Printing;
using DevExpress.Xpf.Printing;
using TalteTra;
using ConfigurationManager = System.Configuration.ConfigurationManager;
using FenraTo.Web.Reports;

namespace FenraTo.MainReport.StatutoryReports
{
    /// <summary>
    /// Interaction logic for ucSTTAnnexurePrintOut.xaml
    /// </summary>
    public partial class STTAnnexurePrintOut : BaseControl
    {


        #region Private Methods

        private void GetData()
        {
            int lnValue, lnAngleSelection = 0, lnClientAngleSelection = 0;
            DateTime ldfrmDate, ldToDate;

            // The checks run as one else-if chain, so only the first failing check shows a message
            // and nothing is sent. The settlement spinners double as invoice numbers for
            // BrokerageD2664, which is why the wording changes by option.
            if (ccboSendOutput.DisplayText == "File" && ctxtFileName.Text.Trim() == string.Empty)
                MessageHelper.Show("File Name cannot be left Empty" + Environment.NewLine);
            else if ((Convert.ToDouble(spnSettlement.Text) <= 0) | (Convert.ToDouble(spnSettleTo.Text) <= 0))
                if (OptionType == "BrokerageD2664")
                    MessageHelper.Show("Invoice # should be greater than Zero" + Environment.NewLine);
                else
                    MessageHelper.Show("Settlement # should be greater than Zero" + Environment.NewLine);
            else if (Convert.ToDouble(spnSettleTo.Text) < Convert.ToDouble(spnSettlement.Text))
                if (OptionType == "BrokerageD2664")
                    MessageHelper.Show("End Invoice # should be greater than Start Invoice #" + Environment.NewLine);
                else
                    MessageHelper.Show("End Settlement # should be greater than Start Settlement #" + Environment.NewLine);
            else if ((Convert.ToDateTime(dtpToDate.EditValue).CompareTo(Convert.ToDateTime(dtpFromDate.EditValue))) < 0)
                MessageHelper.Show("End Date cannot be Less than Start Date");
            else
            {
                // The account-code range is checked only when both checkboxes are explicitly
                // false. An indeterminate (null) checkbox skips these checks.
                if (chkEntireAc.IsChecked == false && chkAlphSlctn.IsChecked == false)
                {
                    if (string.IsNullOrWhiteSpace(txtFrom.Text.Trim()))
                    {
                        AppControls.MessageHelper.Show("Account From Code cannot be Left Empty." + Environment.NewLine);
                        return;
                    }
                    if (string.IsNullOrWhiteSpace(txtTo.Text.Trim()))
                    {
                        AppControls.MessageHelper.Show("Account To Code cannot be Left Empty." + Environment.NewLine);
                        return;
                    }
                    // String.CompareTo uses a culture-sensitive comparison, so "A10" against "A9"
                    // is judged character by character and not as numbers.
                    if ((lnValue = txtTo.Text.Trim().CompareTo(txtFrom.Text.Trim())) < 0)
                    {
                        AppControls.MessageHelper.Show("Account To Code cannot be Less than the Account From Code");
                        return;
                    }
                }

                // This check and the name-range check below apply only under alphabetical
                // selection, and chkRangeUDS picks which of the two applies.
                if (chkEntireAc.IsChecked == false && chkAlphSlctn.IsChecked == true && chkRangeUDS.SelectedItem == "UDS" && string.IsNullOrWhiteSpace(txtUdsSelection.Text.Trim()))
                {
                    AppControls.MessageHelper.Show("UDS Selection Range cannot be Left Empty");
                    return;
                }

                if (chkEntireAc.IsChecked == false && chkAlphSlctn.IsChecked == true && chkRangeUDS.SelectedItem == "Range")
                {
                    if (string.IsNullOrWhiteSpace(txtFromName.Text.Trim()))
                    {
                        AppControls.MessageHelper.Show("Account Name From cannot be Left Empty." + Environment.NewLine);
                        return;
                    }
                    if (string.IsNullOrWhiteSpace(txtToName.Text.Trim()))
                    {
                        AppControls.MessageHelper.Show("Account Name To cannot be Left Empty." + Environment.NewLine);
                        return;
                    }
                    if ((lnValue = txtToName.Text.Trim().CompareTo(txtFromName.Text.Trim())) < 0)
                    {
                        AppControls.MessageHelper.Show("Account Name To cannot be Less than the Account Name From");
                        return;
                    }
                }

                // Set only after every early return above, so a rejected input never leaves the
                // screen in the loading state.
                this.IsLoading = true;

                ldfrmDate = dtpFromDate.DateTime;
                ldToDate = dtpToDate.DateTime;

                lnAngleSelection = 0;
                lnClientAngleSelection = 0;

                // Maps the option and segment to the service's selection codes. For example,
                // ConsentNot1245 with segment "Cash" gives 3 and client code 1, and any other
                // segment gives 4 and 2. Options not listed keep 0 and 0.
                if (OptionType == "BrokerageD2664")
                    lnAngleSelection = 1;
                else if (OptionType == "ConsentNot1206")
                {
                    lnAngleSelection = ccboSegment.Text.Trim() == "Cash" ? 1 : 2;
                    lnClientAngleSelection = ccboSegment.Text.Trim() == "Cash" ? 1 : 2;
                }
                else if (OptionType == "ConsentNot1245")
                {
                    lnAngleSelection = ccboSegment.Text.Trim() == "Cash" ? 3 : 4;
                    lnClientAngleSelection = ccboSegment.Text.Trim() == "Cash" ? 1 : 2;
                }
                else if (OptionType == "ConsentNot1261")
                {
                    // Form 10 DB uses 6 when the global product-charge flag is 1 and 5 otherwise.
                    // The client code is always 23.
                    lnAngleSelection = lnGlobalproductcharge == 1 ? 6 : 5;
                    lnClientAngleSelection = 23;
                }

                if (OptionType == "BrokerageD2664")
                {
                    #region BrokerageD2664

                    // Starts as null so the PDF branch can assign the lambda on first use, and the
                    // lambda can then detach itself through this variable.
                    EventHandler<getInvoicenumberCompletedEventArgs> getInvoicenumberCompletedHandler = null;


                    string lcUDSFilter, tcManualUDSFilter;
                    Int64 tnSettlementFrom, tnSettlementTo;
                    lcUDSFilter = txtUdsSelection.Text.Trim() != string.Empty ? lcUDSstring : "";
                    // Comma-separated UDS codes become a quoted IN list with single quotes
                    // doubled. For example, "A1,B2" gives "and Ldfibs.Oowncode in ('A1','B2')".
                    tcManualUDSFilter = txtUdsSelection.Text.Trim() != string.Empty ? "and Ldfibs.Oowncode in ('" + txtUdsSelection.Text.Trim().Replace("'", "''").Replace(",", "','") + "')" : "";
                    tnSettlementFrom = Convert.ToInt64(spnSettlement.Text);
                    tnSettlementTo = Convert.ToInt64(spnSettleTo.Text);
                    string tcClientCodeFrom, tcClientCodeTo, tcClientNameFrom, tcClientNameTo, tcState;

                    tcClientCodeFrom = txtFrom.Text;
                    tcClientCodeTo = txtTo.Text;
                    tcClientNameFrom = txtFromName.Text;
                    tcClientNameTo = txtToName.Text;
                    tcState = cboState.Text;

                    DateTime ldfromdate, ldtodate;
                    // Unlike the Consent path, the display text is parsed as dd/MM/yyyy without
                    // Helper.year4Dig, so a two-digit year display throws here.
                    ldfromdate = DateTime.ParseExact(dtpFromDate.DisplayText, "dd/MM/yyyy", new CultureInfo("en-GB"));
                    ldtodate = DateTime.ParseExact(dtpToDate.DisplayText, "dd/MM/yyyy", new CultureInfo("en-GB"));

                    // Both "Debit Note" and "Tax Invoice" set the flag. Any other invoice type
                    // leaves it false.
                    bool llDebitNote = ccboInvoiceType.DisplayText == "Debit Note" || ccboInvoiceType.DisplayText == "Tax Invoice" ? true : false;

                    // Each later filter replaces the earlier one rather than adding to it. A UDS
                    // list wins over a name range, and a name range wins over a code range. With
                    // codes and names both filled, only the name range is sent.
                    string lcCondition = string.Empty;
                    if (!string.IsNullOrWhiteSpace(txtFrom.Text) && !string.IsNullOrWhiteSpace(txtTo.Text))
                        lcCondition = " and J1.Jvoowncode  >= '" + txtFrom.Text.Replace("'", "''") + "' and J1.Jvoowncode  <= '" + txtTo.Text.Replace("'", "''") + "' ";

                    if (!string.IsNullOrWhiteSpace(txtFromName.Text) && !string.IsNullOrWhiteSpace(txtToName.Text))
                        lcCondition = " and L.Fibsacct >= '" + txtFromName.Text.Replace("'", "''") + "' and L.Fibsacct <= '" + txtToName.Text.Replace("'", "''") + "' ";

                    if (!string.IsNullOrWhiteSpace(txtUdsSelection.Text))
                    {
                        string UDSFilter = "'" + txtUdsSelection.Text.Replace("'", "''").Replace(",", "','") + "'";
                        lcCondition = " and J1.Jvoowncode in(" + UDSFilter + ")";
                    }

                    // Window Preview and Digital share one request. Its completion goes to
                    // _ReportProxy_getInvoicenumberCompleted, which previews for Window Preview
                    // and offers a save otherwise.
                    if (ccboSendOutput.DisplayText == "Window Preview" || ccboSendOutput.DisplayText == "Digital")
                    {
                        int tnAllBranches, tnAllRegion, tnAllZone;
                        string tcBranchs, tcZone, tcRegion, tcFileNamingChoice, tcFileName;
                        // The branch flag is inverted compared with zone and region: a checked
                        // entire-branch box sends 0, while checked zone or region boxes send 1.
                        tnAllBranches = chkEntireBranch.IsChecked == true ? 0 : 1;
                        tcBranchs = ccboBranch.Text;
                        tnAllZone = chkentirezone.IsChecked == true ? 1 : 0;
                        tcZone = ccboZone.Text;
                        tnAllRegion = chkentireRegion.IsChecked == true ? 1 : 0;
                        tcRegion = lcRegion.Text;
                        tcFileNamingChoice = ccboNamingConvention.Text;
                        tcFileName = ctxtFileName.Text;

                        // The output name travels inside the condition after a "|" separator, so
                        // the service receives, for example, " and J1.Jvoowncode
                        // in('X1')|Digital".
                        lcCondition = lcCondition + "|" + ccboSendOutput.DisplayText;

                        _ReportProxy = ServiceFactory.CreateMyReportsClient();
                        _ReportProxy.getInvoicenumberCompleted += new EventHandler<getInvoicenumberCompletedEventArgs>(_ReportProxy_getInvoicenumberCompleted);
                        _ReportProxy.getInvoicenumberAsync(lnAngleSelection, lcCondition,
                                                           string.Empty, ldfromdate, ldtodate,
                                                           tnSettlementFrom, tnSettlementTo, tnAllBranches,
                                                           tcBranchs, tnAllZone, tcZone, tnAllRegion, tcRegion,
                                                           tcState, tcFileNamingChoice,
                                                           tcFileName, llDebitNote);
                    }
                    // PDF uses an inline handler that builds the InvoiceGST report in the same way
                    // as the Window Preview handler. Here, however, the output name is not
                    // appended to the condition.
                    if (ccboSendOutput.DisplayText == "PDF")
                    {
                        int tnAllBranches, tnAllRegion, tnAllZone;
                        string tcBranchs, tcZone, tcRegion, tcFileNamingChoice, tcFileName;
                        tnAllBranches = chkEntireBranch.IsChecked == true ? 0 : 1;
                        tcBranchs = ccboBranch.Text;
                        tnAllZone = chkentirezone.IsChecked == true ? 1 : 0;
                        tcZone = ccboZone.Text;
                        tnAllRegion = chkentireRegion.IsChecked == true ? 1 : 0;
                        tcRegion = lcRegion.Text;
                        tcFileNamingChoice = ccboNamingConvention.Text;
                        tcFileName = ctxtFileName.Text;

                        _ReportProxy = ServiceFactory.CreateMyReportsClient();
                        _ReportProxy.getInvoicenumberCompleted += getInvoicenumberCompletedHandler ?? (getInvoicenumberCompletedHandler = (obj, _ReportProxy_getInvoicenumberCompleted) =>
                        {
                            base.IsLoading = false;
                            // The lambda removes itself and clears the variable, so a later PDF
                            // run attaches a fresh handler instead of stacking a second one.
                            _ReportProxy.getInvoicenumberCompleted -= getInvoicenumberCompletedHandler;
                            getInvoicenumberCompletedHandler = null;
                            if (_ReportProxy_getInvoicenumberCompleted.Error != null)
                                MessageHelper.Show(_ReportProxy_getInvoicenumberCompleted.Error);
                            else
                            {
                                DeCompressor.UnZipFile(_ReportProxy_getInvoicenumberCompleted.Result, ".xml", false);
                                InvoiceGST rpt = new InvoiceGST();
                                rpt.Parameters["tcTelnoFen"].Value = CurrentCompany.Telnofen;
                                rpt.Parameters["tcClientFilterPDF"].Value = "";
                                rpt.Parameters["tcSpecialMessage"].Value = "";
                                rpt.Parameters["pAlternateColour"].Value = "N";
                                rpt.Parameters["tnOriginalCopy"].Value = chkOriginalCopy.IsChecked == true ? 1 : 0;

                                rpt.Parameters["tcDebitNote"].Value = ccboInvoiceType.DisplayText;
                                // The report reads the unzipped XML by the zip's name without its
                                // extension. For example, "INV01.zip" gives "INV01".
                                rpt.Parameters["tcXMLFileName"].Value = _ReportProxy_getInvoicenumberCompleted.Result.ZipName.Replace(".zip", "");
                                new ReportModel(rpt, this);
                            }
                        });


                        _ReportProxy.getInvoicenumberAsync(lnAngleSelection, lcCondition,
                                                           string.Empty, ldfromdate, ldtodate,
                                                           tnSettlementFrom, tnSettlementTo, tnAllBranches,
                                                           tcBranchs, tnAllZone, tcZone, tnAllRegion, tcRegion,
                                                           tcState, tcFileNamingChoice,
                                                           tcFileName, llDebitNote);
                    }
                        

                    #endregion
                

            }
                else
                {
                    // The three Consent options log the action to the option-history service with
                    // their menu code, for example 1245 and "STT Summary". No completion handler
                    // is attached here.
                    if (OptionType == "ConsentNot1206" || OptionType == "ConsentNot1245" || OptionType == "ConsentNot1261")
                    {
                        #region ConsentNot1206 or ConsentNot1245 or ConsentNot1261

                        string lcsendOption = ccboSendOutput.Text;
                        int XMLMENU = OptionType == "ConsentNot1206" ? 1206 : OptionType == "ConsentNot1245" ? 1245 : 1261;
                        string res = OptionType == "ConsentNot1206" ? "STT Client Breakup" : OptionType == "ConsentNot1245" ? "STT Summary" : "Form 10 DB";
                        mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                        mOptionHistory.OptionHistoryAsync("Main Reports", res + " - From Date :" + dtpFromDate.DateTime.ToString("dd/MM/yyyy") + " To Date : " + dtpToDate.DateTime.ToString("dd/MM/yyyy") + " - " + lcsendOption + " Click", XMLMENU);

                        #endregion
                    }

                    #region Sales, Sales REALISATION

                    string lcManualUSDSubString, lcSegment, lcExchOperation, lcSubString, lcClientFilter;
                    lcSegment = ccboSegment.Text;
                    // The client filter uses the prepared lcUDSstring only when the UDS box has
                    // text. Otherwise it is empty.
                    lcClientFilter = txtUdsSelection.Text.Trim() != string.Empty ? lcUDSstring : "";
                    lcSubString = string.Empty;
                    lcManualUSDSubString = txtUdsSelection.Text.Trim() != string.Empty ? "and Ldfibs.Oowncode in ('" + txtUdsSelection.Text.Trim().Replace("'", "''").Replace(",", "','") + "')" : "";
                    int tnReportType = 0;
                    // The report type mirrors the angle codes for 1206 and 1245, while 1261 always
                    // uses 5. It is used only by the client-search request on the PDF path.
                    if (OptionType == "ConsentNot1206")
                    {
                        tnReportType = ccboSegment.Text.Trim() == "Cash" ? 1 : 2;
                    }
                    else if (OptionType == "ConsentNot1245")
                    {
                        tnReportType = ccboSegment.Text.Trim() == "Cash" ? 3 : 4;
                    }
                    else if (OptionType == "ConsentNot1261")
                    {
                        tnReportType = 5;
                    }


                    int lnEntireExchange, lnEntireBookType, lnStartVallan, lnEndVallan, lnIgnoreconfirm;
                    string lcExchCode, lcBookTypeFilter, lcStartClientCode, lcEndClientCode, lcStartClientName, lcEndClientName;

                    DateTime ldStDate, ldEdDate;
                    lnEntireExchange = chkEntireExchange.IsChecked == true ? 1 : 0;
                    // The exchange code is sent empty when all exchanges are chosen.
                    lcExchCode = lnEntireExchange == 1 ? "" : ccboExchange.Text;
                    lnEntireBookType = chkEntireBookType.IsChecked == true ? 1 : 0;
                    // These spinner texts are converted to Int32 here, while the brokerage path
                    // converts the same values to Int64.
                    lnStartVallan = Convert.ToInt32(spnSettlement.Text);
                    lnEndVallan = Convert.ToInt32(spnSettleTo.Text);

                    lcStartClientCode = txtFrom.Text;
                    lcEndClientCode = txtTo.Text;
                    lcStartClientName = txtFromName.Text;
                    lcEndClientName = txtToName.Text;
                    lcExchOperation = cboOperationType.DisplayText;
                    ldStDate = DateTime.ParseExact(Helper.year4Dig(dtpFromDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    ldEdDate = DateTime.ParseExact(Helper.year4Dig(dtpToDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    lnIgnoreconfirm = 0;

                    // Builds a comma-joined list of the selected book-type group codes and drops
                    // the trailing comma. For example, codes 01 and 02 give "01,02". The list
                    // stays empty for entire book type or when nothing is selected.
                    lcBookTypeFilter = string.Empty;
                    if (lnEntireBookType != 1)
                    {
                        IList Booktypelist = cbcBookType.SelectedItems;
                        for (int lnBook = 0; lnBook <= Booktypelist.Count - 1; lnBook++)
                        {
                            Model.Booktype BookObj = (Model.Booktype)Booktypelist[lnBook];
                            lcBookTypeFilter = lcBookTypeFilter + BookObj.GroupCode.ToString().Trim() + ",";
                        }

                        lcBookTypeFilter = lcBookTypeFilter.Length > 0 ? lcBookTypeFilter.Substring(0, lcBookTypeFilter.Length - 1) : "";
                    }

                    // Only ConsentNot1261 sends anything for Digital File. For the other Consent
                    // options this output issues no request.
                    if (ccboSendOutput.DisplayText == "Digital File")
                    {
                        if (OptionType == "ConsentNot1261")
                        {
                            string tcFileName = ctxtFileName.Text;

                            // Sends two requests, one with "B" and one with "N", each on a new
                            // proxy. Both completions go to
                            // _ReportProxy_getForm10dbDatFilesCompleted, which waits for two
                            // results before combining them.
                            for (int i = 0; i <= 1; i++)
                            {
                                base.IsLoading = true;
                                _ReportProxy = ServiceFactory.CreateMyReportsClient();
                                _ReportProxy.getForm10dbDatFilesCompleted += new EventHandler<getForm10dbDatFilesCompletedEventArgs>(_ReportProxy_getForm10dbDatFilesCompleted);
                                _ReportProxy.getForm10dbDatFilesAsync(lnAngleSelection, 0, tcFileName, "",
                                    ldEdDate, i == 0 ? "B" : "N", "");
                            }
                        }
                    }
                    else if (ccboSendOutput.DisplayText == "Window Preview" || ccboSendOutput.DisplayText == "Export to CSV")
                    {
                        if (OptionType == "ConsentNot1261")
                        {
                            DisableAll(true);
                         
                            
                            // The selection text maps to the ignore-confirmation flag: 1 for
                            // "Ignore E-Confirmation", 2 for "Only E-Confirmation Client", and 0
                            // for anything else. Only ConsentNot1261 reads it, and every other
                            // option sends 0.
                            if (cboSelectionCriteria.Text.Contains("Ignore E-Confirmation"))
                            {
                                lnIgnoreconfirm = 1;
                            }
                            else if (cboSelectionCriteria.Text.Contains("Only E-Confirmation Client"))
                            {
                                lnIgnoreconfirm = 2;
                            }
                            else
                            {
                                lnIgnoreconfirm = 0;
                            }
                        }

                        // lcSubString starts empty, so the service receives just the output name
                        // after the separator, for example "|Export to CSV".
                        lcSubString = lcSubString + "|" + ccboSendOutput.DisplayText;
                        _ReportProxy = ServiceFactory.CreateMyReportsClient();
                        _ReportProxy.getSttcalculationCompleted += new EventHandler<getSttcalculationCompletedEventArgs>(_ReportProxy_getSttcalculationCompleted);
                        // The argument after the confirmation flag is "1" only for ConsentNot1206
                        // and "2" for the other options.
                        _ReportProxy.getSttcalculationAsync(lnAngleSelection, lnClientAngleSelection, 0, lcManualUSDSubString, lcClientFilter, lcSubString, lnEntireExchange, lcExchCode, lnEntireBookType,
                                          lcBookTypeFilter, lnStartVallan, lnEndVallan, ldStDate, ldEdDate, lcStartClientCode, lcEndClientCode, lcStartClientName, lcEndClientName, lcExchOperation, lnIgnoreconfirm, OptionType == "ConsentNot1206" ? "1" : "2", dtpFOFromDate.DateTime, dtpFOToDate.DateTime);

                    }
                    else if (ccboSendOutput.DisplayText == "PDF")
                    {
                        if (OptionType == "ConsentNot1261")
                        {
                            DisableAll(true);
                        
                            if (cboSelectionCriteria.Text.Contains("Ignore E-Confirmation"))
                            {
                                lnIgnoreconfirm = 1;
                            }
                            else if (cboSelectionCriteria.Text.Contains("Only E-Confirmation Client"))
                            {
                                lnIgnoreconfirm = 2;
                            }
                            else
                            {
                                lnIgnoreconfirm = 0;
                            }

                        }

                        // The four range texts are joined after trimming, so st is empty only when
                        // all four fields are blank.
                        string st = lcStartClientCode.Trim() + lcEndClientCode.Trim() + lcStartClientName.Trim() + lcEndClientName.Trim();
                        // The search state travels in SttClientSearchRequest, whose handlers take the
                        // client search, the client list and the PDF generation in turn.
                        SttClientSearchRequest loSearch = new SttClientSearchRequest
                        {
                            Selection = new AngleSelection { lnAngleSelection = lnAngleSelection, lnClientAngleSelection = lnClientAngleSelection, Owner = this },
                            lcSegment = lcSegment, lcClientFilter = lcClientFilter, lcSubString = lcSubString, lcManualUSDSubString = lcManualUSDSubString,
                            lnEntireExchange = lnEntireExchange, lcExchCode = lcExchCode, lnEntireBookType = lnEntireBookType, lcBookTypeFilter = lcBookTypeFilter,
                            lnStartVallan = lnStartVallan, lnEndVallan = lnEndVallan, ldStDate = ldStDate, ldEdDate = ldEdDate,
                            lcStartClientCode = lcStartClientCode, lcEndClientCode = lcEndClientCode, lcStartClientName = lcStartClientName, lcEndClientName = lcEndClientName,
                            lcExchOperation = lcExchOperation, lnIgnoreconfirm = lnIgnoreconfirm
                        };
                        // With no UDS string and no range, the PDF run first searches clients by
                        // report type. Otherwise it asks for the client list with the full filter.
                        // Both completions continue in SttClientSearchRequest with the state
                        // packed above.
                        if (string.IsNullOrEmpty(lcUDSstring) && string.IsNullOrEmpty(st))
                        {
                            _MainReport = ServiceFactory.CreateMainReportsClient();
                            _MainReport.getSttClientSearchAsync(tnReportType, lcManualUSDSubString, 0);
                            _MainReport.getSttClientSearchCompleted += loSearch.OnSttClientSearchCompleted;
                        }
                        else
                        {
                            _ReportProxy = ServiceFactory.CreateMyReportsClient();
                            _ReportProxy.getSTTClientListCompleted += loSearch.OnSttClientListCompleted;
                            _ReportProxy.getSTTClientListAsync(lnAngleSelection, lnClientAngleSelection, 0, lcManualUSDSubString, lcClientFilter, lnEntireExchange,
                                          lcExchCode, lnEntireBookType, lcBookTypeFilter, lnStartVallan, lnEndVallan, ldStDate, ldEdDate,
                                      lcStartClientCode, lcEndClientCode, lcStartClientName, lcEndClientName, lcExchOperation, lnIgnoreconfirm, dtpFOFromDate.DateTime, dtpFOToDate.DateTime);
                        }
                    }
                    else
                    {
                        if (OptionType == "ConsentNot1261")
                        {
                            if (cboSelectionCriteria.Text.Contains("Ignore E-Confirmation"))
                            {
                                lnIgnoreconfirm = 1;
                            }
                            else if (cboSelectionCriteria.Text.Contains("Only E-Confirmation Client"))
                            {
                                lnIgnoreconfirm = 2;
                            }
                            else
                            {
                                lnIgnoreconfirm = 0;
                            }
                        }
                        // The copy count is read only when the output is at index 0 or 1 of the
                        // send-output list. Any other output prints one copy.
                        int tnCopies = (ccboSendOutput.SelectedIndex == 0 || ccboSendOutput.SelectedIndex == 1) ? Convert.ToInt32(ntxtNoOfCopies.Value) : 1;
                        _ReportProxy = ServiceFactory.CreateMyReportsClient();
                        _ReportProxy.GetDosSTTAnnexurePrintOutCompleted += new EventHandler<GetDosSTTAnnexurePrintOutCompletedEventArgs>(_ReportProxy_GetDosSTTAnnexurePrintOutCompleted);
                        _ReportProxy.GetDosSTTAnnexurePrintOutAsync(lnAngleSelection, lnClientAngleSelection, 0, lcManualUSDSubString, lcClientFilter, lcSubString, lnEntireExchange,
                                                      lcExchCode, lnEntireBookType, lcBookTypeFilter, lnStartVallan, lnEndVallan, ldStDate, ldEdDate, lcStartClientCode, lcEndClientCode, lcStartClientName,
                                      lcEndClientName, ctxtFileName.Text, tnCopies, ccboSendOutput.SelectedIndex, lcSegment, lcExchOperation, lnIgnoreconfirm,
                                          dtpFOFromDate.DateTime, dtpFOToDate.DateTime, ccboSendOutput.DisplayText);
                    }


                    #endregion
                }
            }
        }

        /// <summary>
        /// Clears the loading state, detaches itself and passes any error to
        /// DeCompressor.ErrorHandle. Nothing else is done with the result.
        /// </summary>
        void _ReportProgressDuplexProxy_getInvoicenumberPDFCompleted(object sender, AsyncCompletedEventArgs e)
        {
            IsLoading = false;
            _ReportProgressDuplexProxy.getInvoicenumberPDFCompleted -= new EventHandler<AsyncCompletedEventArgs>(_ReportProgressDuplexProxy_getInvoicenumberPDFCompleted);
            DeCompressor.ErrorHandle(e.Error, "", null, "");
        }

        void _ReportProxy_getInvoicenumberCompleted(object sender, getInvoicenumberCompletedEventArgs e)
        {
            // Detaches first, so each invoice request triggers this handler once even though a new
            // subscription is added on every run.
            _ReportProxy.getInvoicenumberCompleted -= new EventHandler<getInvoicenumberCompletedEventArgs>(_ReportProxy_getInvoicenumberCompleted);
            IsLoading = false;

            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else
            {
                // Window Preview unzips the returned XML and shows it as an InvoiceGST report. Any
                // other output, such as Digital, goes to the save prompt instead.
                if (ccboSendOutput.DisplayText == "Window Preview")
                {
                    DeCompressor.UnZipFile(e.Result, ".xml", false);
                    InvoiceGST rpt = new InvoiceGST();
                    rpt.Parameters["tcTelnoFen"].Value = CurrentCompany.Telnofen;
                    rpt.Parameters["tcClientFilterPDF"].Value = "";
                    rpt.Parameters["tcSpecialMessage"].Value = "";
                    rpt.Parameters["pAlternateColour"].Value = "N";
                    rpt.Parameters["tnOriginalCopy"].Value = chkOriginalCopy.IsChecked == true ? 1 : 0;

                    rpt.Parameters["tcDebitNote"].Value = ccboInvoiceType.DisplayText;
                    rpt.Parameters["tcXMLFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                    new ReportModel(rpt, this);
                }
                else
                {
                    var res = MessageHelper.Show("Do you want to Save ?", "Save", MsgBoxBtnType.YesNo);

                    if (res == ErrorWindow.Result.Yes)
                    {
                        SaveFileDialog sd = new SaveFileDialog();
                        sd.DefaultExt = "*.zip";
                        sd.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
                        // The save path uses the digital-file zip carried in e.tcDigFileName, not
                        // e.Result.
                        sd.DefaultFileName = e.tcDigFileName.ZipName;
                        sd.FilterIndex = 1;
                        bool? op = sd.ShowDialog();
                        if (op == true)
                        {
                            // Writes the whole zip stream to the chosen file. The extraction is
                            // opened only after the user confirms the success message.
                            BinaryWriter writer = new BinaryWriter(sd.OpenFile());
                            writer.Write(e.tcDigFileName.ZipStream);
                            writer.Close();
                            var result = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.OK);
                            if (result == ErrorWindow.Result.OK)
                                DeCompressor.UnZipFileOpen(sd.FileName);
                        }
                    }
                }

            }
        }

        #endregion

        /// <summary>
        /// Runs once for each of the two Form 10 DB requests. It re-enables the screen on every
        /// call, including failed ones.
        /// </summary>
        private void _ReportProxy_getForm10dbDatFilesCompleted(object sender, getForm10dbDatFilesCompletedEventArgs e)
        {
            IsLoading = false;
            EnableAll();
            // Only results that succeed and are not null count towards the two needed. A failed
            // request leaves the count short, so the combine step never runs for that pair.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && e.Result != null)
            {
                // The count and pdfStatuslist are fields shared between the two completions, and
                // the order of arrival decides which file name comes first. For example, "B.zip"
                // then "N.zip" gives one entry "B.zip~!@#N.zip" marked Completed.
                Form10DBPDFCount += 1;
                if (Form10DBPDFCount == 1)
                    pdfStatuslist.Add(new PDFStatus { FileName = e.Result.ZipName });
                if (Form10DBPDFCount == 2)
                {
                    pdfStatuslist[0].FileStatus = "Completed";
                    pdfStatuslist[0].FileName += "~!@#" + e.Result.ZipName;
                }

                // CombineDatFiles runs only when every status entry is "Completed". After the
                // first result the single entry has no status yet, so the method waits for the
                // second.
                CheckPDFStaus = pdfStatuslist.All(x => x.FileStatus == "Completed");
                if (CheckPDFStaus)
                    CombineDatFiles();
            }
        }
    }
}
