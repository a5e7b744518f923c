/*
 * Validates the margin funding risk monitor's filter inputs, turns the selected firms, exchanges
 * and selection-criteria captions into comma lists and integer flags, and starts one of three
 * asynchronous paths: a screen query on the QuanevoData client, a compressed upload of
 * user-defined-column export rows, or an export query on the Service1 client. SaveClick follows
 * the same pattern for saving, either uploading the grid rows or calling the save service
 * directly. Both methods share the lRefreshedClicked guard, the service and uploader fields, and
 * the IsLoading/EnableDisable pairing that locks the inputs while a request is outstanding.
 * FillDates and its handler request date settings for the current transaction date and pass them
 * to setDates.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using System.Windows.Controls;
using AppControls;
using FenraTo.AddonProxy;
using Model;
using DevExpress.Xpf.Printing;
using DevExpress.PivotGrid;
using DevExpress.XtraPrinting;
using DevExpress.XtraPrintingLinks;
using DevExpress.XtraPrinting.Native.Lines;
using DevExpress.XtraPrinting.Export.Pdf;
using System.Windows.Threading;
using DevExpress.Xpf.Grid;
using System.Globalization;
using System.ComponentModel;
using DevExpress.Xpf.Controls;
using System.Collections;
using Xceed.Wpf.Toolkit;
using DevExpress.Xpf.Editors.Validation.Native;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.XtraReports.UI;
using DevExpress.Xpf.Core;
using FenraTo.LDErrorWriter;
using System.Reflection;
using DevExpress.Xpf.Editors;
using System.Text.RegularExpressions;
using System.Windows.Controls.Primitives;
using FenraTo.QueryDataProxy;
using FenraTo.ServiceReference1;
using System.IO.Compression;
using System.Xml.Serialization;

namespace FenraTo
{
    public partial class MarRiskMonitor : BaseControl
    {
        #region Events
        /// <summary>
        /// Runs validation and starts a request; p_Opt selects the path: "Screen" queries for the
        /// grid, "Export" with a loaded grid and "User Defined Column" in the criteria uploads grid
        /// values, and every other case, including any other p_Opt, calls
        /// LD_MarginFundingriskfactorAsync. When this method returns normally, IsLoading stays true
        /// and the inputs stay disabled. In this file lRefreshedClicked is cleared only in the
        /// catch blocks.
        /// </summary>
        private void RefreshClick(String p_Opt)
        {
            // Cleared first because the loops below leave the last selected code in these fields,
            // and they are passed to the services as they stand; if no exchange is looped over,
            // lcExchangecode goes out empty.
            lcExchangecode = String.Empty;
            lcFirmcode = String.Empty;

            try
            {
                // The option-history handler is attached on every call, but the history call is
                // made only for the brMultiFirmC1134 option. This happens before the date check,
                // so a click with an invalid date is still recorded.
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                _AddonProxy.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(_AddonProxy_OptionHistoryCompleted);
                if (tcOption.Equals("brMultiFirmC1134"))
                {
                    _AddonProxy.OptionHistoryAsync("QuanevoData", "Multi Firm Combined Details - Margin Funding Risk Monitoring - Refresh Click", 1134, null);
                }

                // An out-of-range date returns before any loading state is set, so nothing needs
                // to be restored here.
                if (Helper.DateCheck(dtxtTransactiondate, CurrentCompany.Startdate, CurrentCompany.Enddate) == false)
                {
                    return;
                }
                // While a previous refresh or save has set lRefreshedClicked, the click does
                // nothing past the date check.
                if (lRefreshedClicked == false)
                {
                    grdRiskFact.ItemsSource = null;
                    short tnOrderNo = 0;

                    // ParseExact throws FormatException on text that does not match dd/MM/yyyy
                    // after year4Dig, and the catch below restores the controls and logs it.
                    DateTime ldCurTransactionDate = DateTime.ParseExact(Helper.year4Dig(dtxtTransactiondate.DisplayText), "dd/MM/yyyy",
                                                      new System.Globalization.CultureInfo("en-GB"));
                    DateTime ldCashpayin = DateTime.ParseExact(Helper.year4Dig(dtxtCashPayindate.DisplayText), "dd/MM/yyyy",
                                                  new System.Globalization.CultureInfo("en-GB"));
                    DateTime ldFopayin = DateTime.ParseExact(Helper.year4Dig(dtxtFOPayindate.DisplayText), "dd/MM/yyyy",
                                                 new System.Globalization.CultureInfo("en-GB"));
                    // Days is the whole-day difference. The checks form an else-if chain, so the
                    // F&O checks run only once the cash date passes. Example: transaction
                    // 10/01/2024 with cash pay-in 11/01/2024 gives 1 and is rejected as not T+2;
                    // 12/01/2024 gives 2 and passes.
                    if ((ldCashpayin - ldCurTransactionDate).Days <= 0)
                    {
                        MessageHelper.Show("Transaction Date can not be greater than or equal to Cash Pay-in Date");
                        return;
                    }
                    else if ((ldCashpayin - ldCurTransactionDate).Days <= 1)
                    {
                        MessageHelper.Show("Cash Pay-in Date should be in T+2 Format");
                        return;
                    }

                    else if ((ldFopayin - ldCurTransactionDate).Days <= 0)
                    {
                        MessageHelper.Show("Transaction Date can not be greater than or equal to F & O Pay-in Date");
                        return;
                    }
                    else if ((ldCashpayin - ldFopayin).Days < 0)
                    {
                        MessageHelper.Show("F & O Pay-in Date can not be greater than Cash Pay-in Date");
                        return;
                    }
                    tcDatacriteria = String.Empty;
                    tcDbfalias = String.Empty;
                    int tnOpt = 0;
                    Double tnHaircut = 0;
                    tcBackend = "Oracleyn";
                    Double tnLosspercent = 0, tnProfitpercent = 0;
                    int tnShortdoc = 0;

                    bool tlHolding;
                    int tnIndex = 0;
                    int tnClearStocks = 0;

                    Double tnOSSalesPer = 0;
                    int tnPriceFull = 0;
                    lcIudsstring = string.Empty;
                    tcExchangeFilter = String.Empty;

                    lcCudsstring = string.Empty;
                    lcFirmstring = String.Empty;

                    int tnAttr21 = 0;

                    tcFormulatype = string.Empty;

                    if (ntxtlosspercentage.DisplayText != "")
                    {
                        tnLosspercent = Convert.ToDouble(ntxtlosspercentage.Text);
                        if (tnLosspercent < 0)
                        {
                            AppControls.MessageHelper.Show("Loss % should be greater than or equal to Zero");
                            return;
                        }

                    }
                    else
                    {
                        tnLosspercent = 0;
                    }
                    if (ntxtProfitpercentage.DisplayText != "")
                    {
                        tnProfitpercent = Convert.ToDouble(ntxtProfitpercentage.Text);
                        if (tnProfitpercent < 0)
                        {
                            AppControls.MessageHelper.Show("Profit % should be greater than or equal to Zero");
                            return;
                        }
                    }
                    else
                    {
                        tnProfitpercent = 0;
                    }

                    if (ntxtHaircut.DisplayText != "")
                    {
                        tnHaircut = Convert.ToDouble(ntxtHaircut.Text);
                        if (tnHaircut < 0)
                        {
                            AppControls.MessageHelper.Show("Hair Cut % should be greater than or equal to Zero");
                            return;
                        }
                    }
                    else
                    {
                        tnHaircut = 0;
                    }

                    // Only the range is checked here; the value is read again further down, where
                    // it may be forced to 0.
                    if (ntxtOssalesper.DisplayText != "")
                    {
                        Double lnOSSalesPer = Convert.ToDouble(ntxtOssalesper.Text);
                        if (Math.Abs(lnOSSalesPer) > 100)
                        {
                            AppControls.MessageHelper.Show("Range of Outstanding Sales varies from -100 to 100", "Outstanding Sales Problem", ntxtOssalesper);
                            return;
                        }
                    }

                    // From here on, every early return must set IsLoading back to false and call
                    // EnableDisable(true), as the firm and exchange checks do; otherwise the
                    // screen stays locked.
                    base.IsLoading = true;
                    this.EnableDisable(false);

                    lcIudsstring = String.Empty;
                    lcFirmstring = String.Empty;
                    if (ccboFirmnumber.SelectedItems.Count == 0)
                    {
                        AppControls.MessageHelper.Show("Please Select Firm number to Retrieve Data", "Firm Problem", ccboFirmnumber);
                        this.IsLoading = false;
                        this.EnableDisable(true);
                        return;
                    }

                    // Builds the firm list by appending each selected firm code and a comma.
                    // Example: codes "F01" and "F02" give "F01,F02," and the trim below cuts it to
                    // "F01,F02". lcIudsstring and lcFirmstring hold the same text.
                    IlstCboFirm = ccboFirmnumber.SelectedItems;
                    for (int liCounter = 0; liCounter <= IlstCboFirm.Count - 1; liCounter++)
                    {
                        this.lotblldCboFirm = (GetFirmMaster)IlstCboFirm[liCounter];
                        lcFirmcode = lotblldCboFirm.CUSERFIRMCODE.ToString().Trim();
                        lcIudsstring = lcIudsstring + lcFirmcode + ",";
                        lcFirmstring = lcFirmstring + lcFirmcode + ",";
                    }
                    if (lcIudsstring.Length > 2)
                        lcIudsstring = lcIudsstring.Substring(0, lcIudsstring.Length - 1);

                    if (lcFirmstring.Length > 2)
                        lcFirmstring = lcFirmstring.Substring(0, lcFirmstring.Length - 1);


                    // The exchange filter is skipped for brMultiFirmC453 and when Entire Exchange
                    // is ticked, leaving tcExchangeFilter empty. Because IsChecked is a nullable
                    // bool, an indeterminate box does not equal false and is treated like a ticked
                    // one.
                    if (tcOption.Equals("brMultiFirmC453") == false)
                    {
                        if (nchkEntireExchange.IsChecked == false)
                        {
                            if (ccboExchange.SelectedItems.Count == 0)
                            {
                                AppControls.MessageHelper.Show("Please Select Exchange to Retrieve Data");
                                this.IsLoading = false;
                                this.EnableDisable(true);
                                return;
                            }

                            IList lstCboExchange = ccboExchange.SelectedItems;
                            for (int liCounter = 0; liCounter <= lstCboExchange.Count - 1; liCounter++)
                            {
                                this.lotblldCboFirm1 = (ExchangeMaster)lstCboExchange[liCounter];
                                lcExchangecode = lotblldCboFirm1.CODE.ToString().Trim();
                                tcExchangeFilter = tcExchangeFilter + lcExchangecode + ",";
                            }

                        }
                    }
                    if (tcExchangeFilter.Length > 2)
                        tcExchangeFilter = tcExchangeFilter.Substring(0, tcExchangeFilter.Length - 1);



                    // Every flag below comes from a substring search of the combined criteria
                    // text, so any selected caption containing the phrase turns the flag on. "ODIN
                    // - User Defined Column", for example, also matches "User Defined Column", and
                    // "T+1 Ledger Balance" also contains "Ledger Balance".
                    if ((cboSelectionCriteria.Text).Contains("Product Group"))
                    {
                        tnOpt = tnOpt + 1;
                        tnProductgroup = 1;
                    }
                    else
                    {
                        tnOpt = 1;
                        tnProductgroup = 0;
                    }


                    if ((cboSelectionCriteria.Text).Contains("Categorized Clients"))
                    {
                        tlHolding = true;
                    }
                    else
                    {
                        tlHolding = false;
                    }

                    if ((cboSelectionCriteria.Text).Contains("Balance Margin"))
                    {
                        tnAttr21 = 1;
                    }
                    else
                    {
                        tnAttr21 = 0;
                    }

                    if ((cboSelectionCriteria.Text).Contains("Ignore Span"))
                    {
                        tnIndex = 1;
                    }
                    else
                    {
                        tnIndex = 0;
                    }

                    if ((cboSelectionCriteria.Text).Contains("Clear Financial Balance"))
                    {
                        tnClearStocks = 1;
                    }
                    else
                    {
                        tnClearStocks = 0;
                    }

                    // Outstanding-sales percent is sent as 0 whenever "T+1 Ledger Balance" is
                    // selected, even though the range check above accepted it.
                    if (ntxtOssalesper.DisplayText != "" && !((cboSelectionCriteria.Text).Contains("T+1 Ledger Balance")))
                    {
                        tnOSSalesPer = Convert.ToDouble(ntxtOssalesper.Text);
                    }
                    else
                    {
                        tnOSSalesPer = 0;
                    }
                    if ((cboSelectionCriteria.Text).Contains("Clear Stocks"))
                    {
                        tnPriceFull = 1;
                    }
                    else
                    {
                        tnPriceFull = 0;
                    }

                    int tnLoginFirmSetting = 0;
                    if ((cboSelectionCriteria.Text).Contains("Login Firm Setting"))
                        tnLoginFirmSetting = 1;

                    // These helper results are used as 0/1 flags; the export check below tests
                    // tnCboLedger against 0 and 1.
                    int tncboindex = Helper.ComboSelectedItem(cboSelectionCriteria, "Future Receipt");
                    int tnSuspensionindex = Helper.ComboSelectedItem(cboSelectionCriteria, "Exclude Suspended Scrip");

                    int tnCboLedger = Helper.ComboSelectedItem(cboSelectionCriteria, "Ledger Balance");
                    int tnCboNetMargin = Helper.ComboSelectedItem(cboSelectionCriteria, "Net Margin");

                    int nTMC = Helper.ComboSelectedItem(cboSelectionCriteria, "Transfer Mode Clearance");


                    // Export needs at least one formula source. The later ifs override earlier
                    // ones, so precedence runs "T Ledger Balance + Future Bill Debit", then "T+1
                    // Ledger Balance", then "Ledger at VAR", then Ledger Balance or Net Margin.
                    // Example: Ledger Balance and Ledger at VAR both selected give "Ledger at
                    // VAR". With only User Defined Column selected it starts as "Net Margin" and
                    // is replaced in the upload branch.
                    if (p_Opt == "Export")
                    {
                        if (tnCboLedger == 0 && tnCboNetMargin == 0 && !((cboSelectionCriteria.Text).Contains("User Defined Column")) && !((cboSelectionCriteria.Text).Contains("Ledger at VAR")))
                        {
                            AppControls.MessageHelper.Show("Please Select Ledger Balance or Net Margin or User Defined Column Or Ledger at VAR  to Export", "Selection Criteria Problem", cboSelectionCriteria);
                            this.IsLoading = false;
                            this.EnableDisable(true);
                            return;
                        }

                        if (tnCboLedger == 1)
                        {
                            tcFormulatype = "Ledger Balance";
                        }
                        else
                        {
                            tcFormulatype = "Net Margin";
                        }


                        if ((cboSelectionCriteria.Text).Contains("Ledger at VAR"))
                            tcFormulatype = "Ledger at VAR";

                        if ((cboSelectionCriteria.Text).Contains("T+1 Ledger Balance"))
                            tcFormulatype = "T+1 Ledger Balance";

                        if ((cboSelectionCriteria.Text).Contains("T Ledger Balance + Future Bill Debit"))
                            tcFormulatype = "T Ledger Balance + Future Bill Debit";
                    }

                    int tnAccruedInterest = 0;
                    // IsChecked.Value throws InvalidOperationException when the box is
                    // indeterminate; the catch handles it. The same applies to the two checkboxes
                    // read below.
                    if (nchkAccruedInterest != null && nchkAccruedInterest.IsChecked.Value)
                        tnAccruedInterest = 1;

                    int tnIntCredit = 0;
                    if (nchkCrBalInt != null && nchkCrBalInt.IsChecked.Value)
                        tnIntCredit = 1;

                    DateTime ldInterStartDate = dtxtStartDate.DateTime;
                    DateTime ldInterEndDate = dtxtEndDate.DateTime;

                    int tnExclFO = (nchkExclFO.IsChecked.Value) ? 1 : 0;
                    int tnSetOffCash = (nchkSetOffCash.IsChecked.Value) ? 1 : 0;
                    // A blank or whitespace-only field gives 0, while non-numeric text throws into
                    // the catch.
                    double tnIntAbove = !string.IsNullOrWhiteSpace(ntxtIntAbove.Text) ? Convert.ToDouble(ntxtIntAbove.Text) : 0;
                    int tnInclMargAc = (cboSelectionCriteria.Text).Contains("Include Margin A/c") ? 1 : 0;
                    int tnIgnorePOABenefit = (cboSelectionCriteria.Text).Contains("Ignore POA Benefit") ? 1 : 0;
                    int tnIgnoreAdhocAmount = (cboSelectionCriteria.Text).Contains("Ignore Adhoc Amount") ? 1 : 0;
                    int tnIgnoreCUSAAC = (cboSelectionCriteria.Text).Contains("Ignore CUSA Account") ? 1 : 0;
                    int tnIgnoreVARValDT = (cboSelectionCriteria.Text).Contains("Ignore POA Valuation") ? 1 : 0;
                    int tnDeductVarT = (cboSelectionCriteria.Text).Contains("Deduct Today VAR") ? 1 : 0;

                    int tnIgnoreCashVar = (cboSelectionCriteria.Text).Contains("Ignore Cash Var Margin") ? 1 : 0; 

                    int tnLatestMargin = Convert.ToInt32(spinage.Value);
                    // Writes the start time to the Marginlog file, so the log marks when the
                    // request is built, not when it completes.
                    bllBase.FileWrite("Marginlog", "Start : " + DateTime.Now.ToLongTimeString() + Environment.NewLine);
                    int tnColIndex = 0;
                    double tnScannrate = 0;
                    // TryParse leaves 0 on failure. Unlike tnOSSalesPer, this value is not zeroed
                    // for "T+1 Ledger Balance", and only the LD_ export call receives it.
                    double.TryParse(ntxtOssalesper.Text, out tnScannrate);

                    int tnholdingmfset = 0;

                    // Screen path: the grid is emptied and a fresh QuanevoData client replaces
                    // objService, with its completion handler attached before the async call.
                    // lcXmlFileName is reset so no earlier file name is sent.
                    if (p_Opt == "Screen")
                    {
                        grdMarRiskMonitor.ItemsSource = null;

                        lcXmlFileName = string.Empty;

                        objService = ServiceFactory.CreateQuanevoDataClient();

                        objService.MarginFundingriskfactorCompleted
                            += new EventHandler<MarginFundingriskfactorCompletedEventArgs>(objService_MarginFundingriskfactorCompleted);
                        objService.MarginFundingriskfactorAsync(tcBackend, tnOrderNo, tcDbfalias, tnHaircut, ldCurTransactionDate, tnLosspercent, tnProfitpercent, tnShortdoc, tnOpt, ldCashpayin, ldFopayin, lcIudsstring, lcCudsstring,
                            tlHolding, tnIndex, tnClearStocks, tnOSSalesPer, tnPriceFull, lcFirmstring, tcExchangeFilter, app.gcDataString, app.gcUserid, app.gcUserPass, tcDatacriteria, app.gcFirmnumber, tnAttr21, tnProductgroup, tnLoginFirmSetting, lcXmlFileName, app.gcFinancialYear, tcOption, tncboindex, tnSuspensionindex, dtxtSapn.DateTime, tnIgnorePOABenefit, tnAccruedInterest, tnIntCredit, ldInterStartDate, ldInterEndDate, tnExclFO, tnSetOffCash, lcExchangecode, tnIntAbove, tnInclMargAc, nTMC, tnIgnoreAdhocAmount, p_Error, false, "", tnIgnoreCUSAAC, tnLatestMargin, tnIgnoreVARValDT, tnDeductVarT, dtxtPOADt.DateTime, tnIgnoreCashVar, tnholdingmfset, p_Opt);
                    }
                    else if (p_Opt == "Export" && grdMarRiskMonitor.ItemsSource != null && ((cboSelectionCriteria.Text).Contains("User Defined Column")))
                    {
                        // Finds the column whose caption, upper-cased, is NUSERDEFINEDNETMARGIN
                        // and binds its FieldName to that name, so the cell values read below come
                        // from this column.
                        for (int i = 0; i < grdMarRiskMonitor.Columns.Count; i++)
                        {
                            if (grdMarRiskMonitor.Columns[i].HeaderCaption != null)
                            {
                                if (grdMarRiskMonitor.Columns[i].HeaderCaption.ToString().ToUpper() == "NUSERDEFINEDNETMARGIN")
                                {
                                    this.grdMarRiskMonitor.Columns[i].FieldName = "NUSERDEFINEDNETMARGIN";
                                    tnColIndex = i;
                                    break;
                                }
                            }
                        }
                        // With no match, tnColIndex stays 0 and column 0's caption is tested. The
                        // export stops unless column 0 is itself the user-defined column.
                        if (grdMarRiskMonitor.Columns[tnColIndex].HeaderCaption.ToString().ToUpper() != "NUSERDEFINEDNETMARGIN")
                        {
                            AppControls.MessageHelper.Show("User Defined Formal does not exist in Grid");
                            this.IsLoading = false;
                            this.EnableDisable(true);
                            return;
                        }

                        // loMarRiskMonitorData is filled elsewhere. Each export row copies the
                        // stored client fields and adds the user-defined value read from the grid
                        // cell at the same list index.
                        loExp = new List<ModelMarRiskMonitorExport>();

                        // The grid value for loMarRiskMonitorData[i] is read by list index, so
                        // sorting or filtering the grid does not change which client it belongs to.
                        for (int i = 0; i < loMarRiskMonitorData.Count; i++)
                        {
                            // ProductCode is converted with Convert.ToInt32, so a value that is
                            // not a whole number throws into the catch and aborts the whole
                            // export.
                            loExp.Add(new ModelMarRiskMonitorExport
                            {
                                cClientcode = loMarRiskMonitorData[i].ClientCode,
                                cTermcode = loMarRiskMonitorData[i].TermCode,
                                NPRODUCTCODE = Convert.ToInt32(loMarRiskMonitorData[i].ProductCode),
                                nCashmargin = loMarRiskMonitorData[i].CashMargin,
                                nCollstocks = loMarRiskMonitorData[i].CollStocks,
                                nLedbal = loMarRiskMonitorData[i].Ledbal,
                                nNetmargin = loMarRiskMonitorData[i].NetMargin,
                                nUserdefinedNetmargin = Convert.ToDouble(this.grdMarRiskMonitor.GetCellValueByListIndex(i, grdMarRiskMonitor.Columns[tnColIndex]))
                            });
                        }

                        // The ODIN variant overrides the plain caption because both contain "User
                        // Defined Column".
                        tcFormulatype = "User Defined Column";
                        if ((cboSelectionCriteria.Text).Contains("ODIN - User Defined Column"))
                            tcFormulatype = "ODIN - User Defined Column";

                        // The rows are compressed and uploaded instead of sent in a service call.
                        // The upload's completion and error handlers carry the process on from
                        // here, so no service request is started on this path.
                        byte[] bdata = DeCompressor.ExecuteCompressInByte(loExp);
                        oUpload = new Uploader(String.Empty, bdata);
                        oUpload.UploadError += new EventHandler<UploadErrorEventArgs>(oUpload_UploadError);

                        oUpload.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(oUpload_FileUploadCompleted);
                        oUpload.StartUpload();
                    }
                    else
                    {
                        // Export path without an upload: a fresh Service1 client replaces loSvc1.
                        // It sends lcExpXmlFileName, tcFormulatype and the raw criteria text, and
                        // passes p_Opt twice.
                        loSvc1 = ServiceFactory.CreateService1Client();

                        loSvc1.LD_MarginFundingriskfactorCompleted
                            += new EventHandler<LD_MarginFundingriskfactorCompletedEventArgs>(loSvc1_LD_MarginFundingriskfactorCompleted);
                        loSvc1.LD_MarginFundingriskfactorAsync(tcBackend, tnOrderNo, tcDbfalias, tnHaircut, ldCurTransactionDate, tnLosspercent, tnProfitpercent, tnShortdoc, tnOpt, ldCashpayin, ldFopayin, lcIudsstring, lcCudsstring,
                            tlHolding, tnIndex, tnClearStocks, tnOSSalesPer, tnPriceFull, lcFirmstring, tcExchangeFilter, app.gcDataString, app.gcUserid, app.gcUserPass, tcDatacriteria, app.gcFirmnumber, tnAttr21, tnProductgroup, tnLoginFirmSetting, lcExpXmlFileName, app.gcFinancialYear, p_Opt, tncboindex, p_Error, tcFormulatype, tnSuspensionindex, dtxtSapn.DateTime, tnIgnorePOABenefit, tnAccruedInterest, tnIntCredit, ldInterStartDate, ldInterEndDate, tnExclFO, tnSetOffCash, lcExchangecode, tnIntAbove, tnInclMargAc, nTMC, dtxtTransactiondate.DateTime, tnIgnoreAdhocAmount, tnIgnoreCUSAAC, tnLatestMargin, tnIgnoreVARValDT, tnDeductVarT, dtxtPOADt.DateTime, tnScannrate, cboSelectionCriteria.Text, tnIgnoreCashVar, p_Opt);
                    }

                    // These steps run after every path has been started, so the timers, the
                    // disabled buttons and the guard flag apply to the screen, upload and export
                    // requests alike.
                    myFlipper.StartTimer();
                    myFlipper1.StartTimer();

                    EnableDisableButtons(false);

                    lRefreshedClicked = true;
                }
            }
            catch (Exception ex)
            {
                // Restores the controls and clears the guard so the user can retry, then logs the
                // method name with the exception.
                this.IsLoading = false;
                this.EnableDisable(true);
                lRefreshedClicked = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sets the guard before anything else, so a refresh clicked while the save is pending
        /// stops at the lRefreshedClicked check. A date parse failure lands in the catch, which
        /// clears the guard again.
        /// </summary>
        private void SaveClick()
        {
            try
            {
                lRefreshedClicked = true;
                base.IsLoading = true;
                this.EnableDisable(false);
                DateTime ldCurTransactionDate = DateTime.ParseExact(Helper.year4Dig(dtxtTransactiondate.DisplayText), "dd/MM/yyyy",
                                                   new System.Globalization.CultureInfo("en-GB"));


                // tnProductgroup is recomputed from the current criteria text rather than taken
                // from the last refresh.
                if ((cboSelectionCriteria.Text).Contains("Product Group"))
                {
                    tnProductgroup = 1;
                }
                else
                {
                    tnProductgroup = 0;
                }

                // tcOptionType stays empty for the direct save and becomes "Save" only on the
                // upload path; the upload completion handler can use it to tell a save from an
                // export.
                tcOptionType = String.Empty;

                // The client and its save handler are set up before the branch, but only the
                // non-user-defined case calls LD_MarginFundingSaveAsync directly, passing
                // lcXmlFileName from the last screen refresh.
                loSvc1 = ServiceFactory.CreateService1Client();
                loSvc1.LD_MarginFundingSaveCompleted
                  += new EventHandler<LD_MarginFundingSaveCompletedEventArgs>(loSvc1_LD_MarginFundingSaveCompleted);


                // The user-defined case reuses the column search from RefreshClick, copies the
                // grid values into the bound rows and uploads them all instead of calling the save
                // service.
                if ((cboSelectionCriteria.Text).Contains("User Defined Column"))
                {
                    int tnColIndex = 0;
                    for (int i = 0; i < grdMarRiskMonitor.Columns.Count; i++)
                    {
                        if (grdMarRiskMonitor.Columns[i].HeaderCaption != null)
                        {
                            if (grdMarRiskMonitor.Columns[i].HeaderCaption.ToString().ToUpper() == "NUSERDEFINEDNETMARGIN")
                            {
                                this.grdMarRiskMonitor.Columns[i].FieldName = "NUSERDEFINEDNETMARGIN";
                                tnColIndex = i;
                                break;
                            }
                        }
                    }

                    // The cast throws InvalidCastException if the grid is bound to any other type,
                    // and a null ItemsSource fails on Count; both land in the catch.
                    loMarRiskMonitorData = (List<ModelMarRiskMonitor>)grdMarRiskMonitor.ItemsSource;
                    // Values are copied only when the match is at an index above 0. If the column
                    // is missing, the rows are still uploaded with their existing
                    // nUserdefinednetmargin values.
                    if (tnColIndex > 0)
                    {
                        for (int i = 0; i < loMarRiskMonitorData.Count; i++)
                            loMarRiskMonitorData[i].nUserdefinednetmargin = Convert.ToDouble(this.grdMarRiskMonitor.GetCellValueByListIndex(i, grdMarRiskMonitor.Columns[tnColIndex]));
                    }

                    tcOptionType = "Save";
                    byte[] bdata = DeCompressor.ExecuteCompressInByte(loMarRiskMonitorData);
                    oUpload = new Uploader(String.Empty, bdata);
                    oUpload.UploadError += new EventHandler<UploadErrorEventArgs>(oUpload_UploadError);

                    oUpload.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(oUpload_FileUploadCompleted);
                    oUpload.StartUpload();

                }
                else
                    loSvc1.LD_MarginFundingSaveAsync(ldCurTransactionDate, app.gcDataString, app.gcUserid, app.gcUserPass, app.gcFirmnumber, app.gcFinancialYear, lcXmlFileName, tnProductgroup, tcOptionType, p_Error, null);
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                this.EnableDisable(true);
                lRefreshedClicked = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion Events

        #region Procedures
        /// <summary>
        /// Locks the filter inputs when passed false and unlocks them when passed true. It does
        /// nothing for brMultiFirmC453, which is why RefreshClick's lock and unlock calls have no
        /// effect there.
        /// </summary>
        private void EnableDisable(bool p_Opt)
        {
            try
            {
                if (tcOption.Equals("brMultiFirmC453") == true)
                    return;

                this.dtxtTransactiondate.IsEnabled = p_Opt;
                this.dtxtCashPayindate.IsEnabled = p_Opt;
                this.dtxtFOPayindate.IsEnabled = p_Opt;
                this.ntxtlosspercentage.IsEnabled = p_Opt;
                this.ntxtProfitpercentage.IsEnabled = p_Opt;
                this.ntxtHaircut.IsEnabled = p_Opt;
                this.ntxtOssalesper.IsEnabled = p_Opt;
                this.cboSelectionCriteria.IsEnabled = p_Opt;
                nchkEntireExchange.IsEnabled = p_Opt;

                nchkEntireFirmnumber.IsEnabled = p_Opt;
                // The exchange combo follows p_Opt only while Entire Exchange is unticked. With
                // Entire Firm ticked, the firm combo is not toggled and every call selects all
                // firms again instead.
                if (nchkEntireExchange.IsChecked == false)
                {
                    ccboExchange.IsEnabled = p_Opt;
                }
                if (nchkEntireFirmnumber.IsChecked == false)
                    ccboFirmnumber.IsEnabled = p_Opt;
                else
                    this.ccboFirmnumber.SelectAll();
            }
            catch (Exception ex)
            {
                // Errors are logged only; the control states set before the failure are left as
                // they are.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Asks the service for date settings based on the transaction date. Substring(2) drops the
        /// first two characters of the option, for example "brMultiFirmC453" becomes
        /// "MultiFirmC453". There is no try block here, so a parse error or an option shorter than
        /// two characters reaches the caller.
        /// </summary>
        public void FillDates()
        {
            DateTime ldCurTransactionDate = DateTime.ParseExact(Helper.year4Dig(dtxtTransactiondate.DisplayText), "dd/MM/yyyy",
                                                   new System.Globalization.CultureInfo("en-GB"));

            objService = ServiceFactory.CreateQuanevoDataClient();
            objService.GetDatesCompleted += new EventHandler<GetDatesCompletedEventArgs>(objService_GetDatesCompleted);
            objService.GetDatesAsync(ldCurTransactionDate, tcOption.Substring(2), null);
        }

        /// <summary>
        /// Removing a new delegate with the same target and method detaches the earlier
        /// subscription. It detaches from whatever client objService references now, so this must
        /// run before another call replaces objService.
        /// </summary>
        void objService_GetDatesCompleted(object sender, GetDatesCompletedEventArgs e)
        {
            objService.GetDatesCompleted -= new EventHandler<GetDatesCompletedEventArgs>(objService_GetDatesCompleted);
            // setDates is called only when ErrorHandle reports success and the result carries a
            // ZipStream. The stream is deserialized as riskfactorsSetting and its DateSetting is
            // passed on.
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (e.Result != null)
                {
                    if (e.Result.ZipStream != null)
                    {
                        riskfactorsSetting loData = ServerSerialization.Client.Deserialize(e.Result.ZipStream) as riskfactorsSetting;
                        setDates(loData.DateSetting);
                    }
                }
            }
        }

        /// <summary>
        /// Toggles the mail, print, export, find and screen e-mail buttons together. It does
        /// nothing for brMultiFirmC453, matching EnableDisable.
        /// </summary>
        private void EnableDisableButtons(bool p_Opt)
        {
            if (tcOption.Equals("brMultiFirmC453") == true)
                return;

            navCrud.EnableButton(ButtonType.SlipMail, p_Opt);
            navCrud.EnableButton(ButtonType.Print, p_Opt);
            navCrud.EnableButton(ButtonType.Export, p_Opt);
            navCrud.EnableButton(ButtonType.Find, p_Opt);
            navCrud.EnableButton(ButtonType.ScreenEMail, p_Opt);
        }
        #endregion Procedures
    }
}
