/*
 * Turns the choices made in a print-options dialog into a report request for the beneficiary
 * holding screen. The OK handler checks the company and account selections, builds an SQL WHERE
 * fragment in tcBeneficiaryfilter from the checked grid rows and the range or code inputs, and
 * escapes every quoted value through EscapeSqlLiteral. It then picks a service call based on the
 * output type (window preview, printer/file/DOS file, or the summary fallback) and on OptionName.
 * The call is made on a new proxy client, and the result arrives later in the matching Completed
 * handler. The search-window handlers open a lookup window for code selection and detach its
 * events when it closes.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Grid;
using AppControls;
using Model;
using FenraTo.QueryDataProxy;
using System.Windows.Controls;
using DevExpress.Xpf.Grid.LookUp;
using System.Globalization;
using DevExpress.Printing.Core;
using System.IO;
using DevExpress.Printing;
using FenraTo.ReportDataProxy;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.DocumentViewer;

namespace FenraTo.QuanevoData.DpPool_Details.HoldingDetails
{
    public partial class BeneficiaryAccounts : BaseControl
    {
        /// <summary>
        /// Doubles each single quote so that a value can sit inside a single-quoted SQL literal, so
        /// O'Neil becomes O''Neil. A null value is returned unchanged.
        /// </summary>
        private static string EscapeSqlLiteral(string value)
        {
            return value == null ? value : value.Replace("'", "''");
        }

        /// <summary>
        /// Runs when the print dialog's OK is pressed. The validation steps come first, and each
        /// failure shows a message, clears IsLoading and returns before any service call is made.
        /// </summary>
        private void usrBillPrintOption_OkClickEvent(object sender, EventArgs e)
        {
            try
            {
                // The sender must be the dialog's PrintOptionsSC. Any other type throws here, and
                // the catch at the end logs it.
                _PrintOptionsSC = (PrintOptionsSC)sender;
                // Maps OutputIndex to a label: 0 gives Printer, 1 File, 2 Window Preview and 3 Dos
                // Preview. Any other index gives an empty string, which is not null, so it passes
                // the check below and reaches the summary request in the final else.
                _PrintOptionsSC.PrintOption = _PrintOptionsSC.OutputIndex == 0 ? "Printer" : _PrintOptionsSC.OutputIndex == 1 ? "File" : _PrintOptionsSC.OutputIndex == 2 ? "Window Preview" : _PrintOptionsSC.OutputIndex == 3 ? "Dos Preview" : "";

                // A company range is only checked when the entire-company box is unticked and the
                // range radio is chosen. If either bound is blank, the request is blocked.
                if (usrBillPrintOption.chkEntComp.IsChecked == false &&
                    usrBillPrintOption.rdCompRange.IsChecked == true)
                {
                    if (usrBillPrintOption.ctxtCompNamFrom.Text.ToString().Trim() == string.Empty |
                           usrBillPrintOption.ctxtCompNamTo.Text.ToString().Trim() == string.Empty)
                    {
                        MessageHelper.Show("Start or End Account Names cannot be Left Empty", "Account Name Problem");

                        this.IsLoading = false;
                        return;
                    }
                }

                // In code-selection mode without the entire-company box, the company code list
                // must not be blank.
                if (usrBillPrintOption.chkEntComp.IsChecked == false &&
                    usrBillPrintOption.rdCompUds.IsChecked == true)
                {
                    if (usrBillPrintOption.ctxtCompUdsSel.Text.ToString().Trim() == string.Empty)
                    {
                        MessageHelper.Show("Uds Codes cannot be Left Empty", "Uds Problem");
                        this.IsLoading = false;
                        return;
                    }
                }

                // The account range and code checks only apply to these two report options. Other
                // options skip account validation.
                if (OptionName.Equals("brMISReports1367") || OptionName.Equals("brHoldingDet1625"))
                {
                    if (usrBillPrintOption.chkEntAcc.IsChecked == false &&
                       usrBillPrintOption.rdRange.IsChecked == true)
                    {
                        if (usrBillPrintOption.ctxtClientFrom.Text.ToString().Trim() == string.Empty |
                               usrBillPrintOption.ctxtClientTo.Text.ToString().Trim() == string.Empty)
                        {
                            MessageHelper.Show("Account Start or End Account Names cannot be Left Empty", "Account Name Problem");
                            this.IsLoading = false;
                            return;
                        }
                    }
                    else if (usrBillPrintOption.chkEntAcc.IsChecked == false &&
                             usrBillPrintOption.rdUds.IsChecked == true)
                    {
                        if (usrBillPrintOption.ctxtUdsSel.Text.ToString().Trim() == string.Empty)
                        {
                            MessageHelper.Show("Account Uds Codes cannot be Left Empty", "Account Uds Problem");
                            this.IsLoading = false;
                            return;
                        }
                    }
                }

                // The timer starts only once validation has passed, and it is stopped again right
                // after the request is sent, not when results arrive.
                myFlipper.StartTimer();
                if (_PrintOptionsSC.PrintOption != null)
                {
                    this.IsLoading = true;
                    Enabledisablecontrol(true);
                    // The filter is reset on each click so that clauses from an earlier run are
                    // not carried over.
                    tcBeneficiaryfilter = string.Empty;

                    // Beneficiary rows the user ticked. If all rows or none are ticked, the DP
                    // filter stays empty and does not restrict the query.
                    var Checked = _Benid.Where(f => f.NSelect.Equals(true)).ToList();
                    if (Checked.Count > 0)
                    {
                        if (Checked.Count.Equals(_Benid.Count))
                            tcBeneficiaryfilter = string.Empty;
                        else
                        {
                            // Builds one OR group of DP code/id pairs. With two of three rows
                            // ticked, the result is " and (  ( Demat.Dpcode='X'  and
                            // Demat.Dpid='Y' ) or ( Demat.Dpcode='P'  and Demat.Dpid='Q' )  ) ".
                            // The last pair gets no trailing "or".
                            tcBeneficiaryfilter = " and ( ";
                            for (int i = 0; i <= (Checked.Count - 1); i++)
                            {
                                OrCond = (i == (Checked.Count - 1)) ? "" : "or";
                                tcBeneficiaryfilter += " ( Demat.Dpcode='" + EscapeSqlLiteral(Checked[i].CBENDPCODE) + "' " +
                                                   " and Demat.Dpid='" + EscapeSqlLiteral(Checked[i].CBENDPID) +
                                                   "' ) " + OrCond + "";
                            }
                            tcBeneficiaryfilter += " ) ";
                        }
                    }

                    // A company code list takes priority over a company range. Only one of the two
                    // clauses is appended.
                    if (!string.IsNullOrWhiteSpace(usrBillPrintOption.ctxtCompUdsSel.Text))
                    {
                        string[] CompUdsSelection = usrBillPrintOption.ctxtCompUdsSel.Text.ToString().Split(',');
                        if (CompUdsSelection.Count() > 0)
                        {
                            // The whole comma-separated text is escaped, then each comma becomes
                            // an OR between equality tests. For example, "A,B" gives " and
                            // (Demat.compcode = 'A' Or Demat.compcode='B') ".
                            tcBeneficiaryfilter += " and (Demat.compcode = '" + EscapeSqlLiteral(usrBillPrintOption.ctxtCompUdsSel.Text.ToString()).Replace(",", "' Or Demat.compcode='") + "') ";

                        }
                    }
                    else if (!string.IsNullOrWhiteSpace(usrBillPrintOption.ctxtCompNamFrom.Text) && !string.IsNullOrWhiteSpace(usrBillPrintOption.ctxtCompNamTo.Text))
                    {
                        // The range bounds come from the strFrom and strTo fields. The two text
                        // boxes only decide whether this branch runs.
                        tcBeneficiaryfilter += " and (Demat.compcode >= '" + EscapeSqlLiteral(strFrom.ToString()) + "' ";
                        tcBeneficiaryfilter += " and Demat.compcode <= '" + EscapeSqlLiteral(strTo.ToString()) + "') ";

                    }

                    // Account clauses are added only for the stock-ageing option, and only when at
                    // least one beneficiary row is ticked.
                    if (OptionName.Equals("brMISReports1367") && Checked.Count > 0)
                    {
                        if (!string.IsNullOrWhiteSpace(usrBillPrintOption.ctxtUdsSel.Text))
                        {
                            string[] UdsSelection = usrBillPrintOption.ctxtUdsSel.Text.ToString().Split(',');
                            if (UdsSelection.Count() > 0)
                            {
                                tcBeneficiaryfilter += " and (Demat.Clientocode = '" + EscapeSqlLiteral(usrBillPrintOption.ctxtUdsSel.Text.ToString()).Replace(",", "' Or Demat.Clientocode='") + "') ";

                            }
                        }
                        else if (!string.IsNullOrWhiteSpace(usrBillPrintOption.ctxtClientFrom.Text) && !string.IsNullOrWhiteSpace(usrBillPrintOption.ctxtClientTo.Text))
                        {
                            // As with the company range, the bounds come from the strAccountFrom
                            // and strAccountTo fields rather than from the text boxes.
                            tcBeneficiaryfilter += " and (Demat.Clientocode >= '" + EscapeSqlLiteral(strAccountFrom) + "' ";
                            tcBeneficiaryfilter += " and Demat.Clientocode <= '" + EscapeSqlLiteral(strAccountTo) + "') ";
                        }
                    }

                    // The holding date display text is passed through Helper.year4Dig and must
                    // then match dd/MM/yyyy exactly. Otherwise ParseExact throws, and the catch
                    // logs the error.
                    DateTime tHoldDate = DateTime.ParseExact(Helper.year4Dig(dtDateUpto.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    if (_PrintOptionsSC.PrintOption.Equals("Window Preview"))
                    {
                        // Preview requests go to the reports service. A new client is created for
                        // each click, and the handler is attached before the async call so the
                        // result is delivered.
                        loWebSrv = ServiceFactory.CreateMyReportsClient();
                        if (OptionName.Equals("brMISReports1367"))
                        {
                            loWebSrv.getStockAgeingCompleted += new EventHandler<FenraTo.ReportDataProxy.getStockAgeingCompletedEventArgs>(loWebSrv_getStockAgeingCompleted);

                            // Only the stock-ageing preview request carries the output label,
                            // appended to the filter after a "|" separator.
                            tcBeneficiaryfilter += "|" + _PrintOptionsSC.PrintOption;

                            // Each "entire" checkbox sends 1 and an empty name when it is ticked.
                            // When it is unticked or null, it sends 0 and the lookup's text. The
                            // exchange flag works the same way but always sends leExch.Text.
                            loWebSrv.getStockAgeingAsync(chkExch.IsChecked.GetValueOrDefault() && chkExch.IsChecked != null ? 1 : 0, leExch.Text, tHoldDate, tcBeneficiaryfilter, chkBranchSelection.IsChecked.GetValueOrDefault() && chkBranchSelection.IsChecked != null ? 1 : 0, chkBranchSelection.IsChecked.GetValueOrDefault() && chkBranchSelection.IsChecked != null ? "" : leBranch.Text, chkEntireRegion.IsChecked.GetValueOrDefault() && chkEntireRegion.IsChecked != null ? 1 : 0, chkEntireRegion.IsChecked.GetValueOrDefault() && chkEntireRegion.IsChecked != null ? "" : leRegion.Text, chkEntireZone.IsChecked.GetValueOrDefault() && chkEntireZone.IsChecked != null ? 1 : 0, chkEntireZone.IsChecked.GetValueOrDefault() && chkEntireZone.IsChecked != null ? "" : leZone.Text, dtDateMarketDt.DateTime, _PrintOptionsSC.PrintOption);
                        }


                        else if (OptionName.Equals("brHoldingDet1625"))
                        {
                            loWebSrv.getPledgeHoldingCompleted += new EventHandler<FenraTo.ReportDataProxy.getPledgeHoldingCompletedEventArgs>(loWebSrv_getPledgeHoldingCompleted);
                            // tdMarketdate is used as the field currently holds it. This method
                            // only assigns it in the pledge file branch further down.
                            loWebSrv.getPledgeHoldingAsync(tHoldDate, tdMarketdate, tcBeneficiaryfilter, chkBranchSelection.IsChecked.GetValueOrDefault() && chkBranchSelection.IsChecked != null ? 1 : 0, chkBranchSelection.IsChecked.GetValueOrDefault() && chkBranchSelection.IsChecked != null ? "" : leBranch.Text, chkEntireRegion.IsChecked.GetValueOrDefault() && chkEntireRegion.IsChecked != null ? 1 : 0, chkEntireRegion.IsChecked.GetValueOrDefault() && chkEntireRegion.IsChecked != null ? "" : leRegion.Text, chkEntireZone.IsChecked.GetValueOrDefault() && chkEntireZone.IsChecked != null ? 1 : 0, chkEntireZone.IsChecked.GetValueOrDefault() && chkEntireZone.IsChecked != null ? "" : leZone.Text, _PrintOptionsSC.PrintOption);
                        }

                        else
                        {
                            loWebSrv.getBeneficiaryholdingCompleted += new EventHandler<FenraTo.ReportDataProxy.getBeneficiaryholdingCompletedEventArgs>(loWebSrv_getBeneficiaryholdingCompleted);
                            loWebSrv.getBeneficiaryholdingAsync(chkExch.IsChecked.GetValueOrDefault() && chkExch.IsChecked != null ? 1 : 0, leExch.Text, tHoldDate, tcBeneficiaryfilter, chkBranchSelection.IsChecked.GetValueOrDefault() && chkBranchSelection.IsChecked != null ? 1 : 0, chkBranchSelection.IsChecked.GetValueOrDefault() && chkBranchSelection.IsChecked != null ? "" : leBranch.Text, chkEntireRegion.IsChecked.GetValueOrDefault() && chkEntireRegion.IsChecked != null ? 1 : 0, chkEntireRegion.IsChecked.GetValueOrDefault() && chkEntireRegion.IsChecked != null ? "" : leRegion.Text, chkEntireZone.IsChecked.GetValueOrDefault() && chkEntireZone.IsChecked != null ? 1 : 0, chkEntireZone.IsChecked.GetValueOrDefault() && chkEntireZone.IsChecked != null ? "" : leZone.Text, dtDateMarketDt.DateTime, _PrintOptionsSC.PrintOption);
                        }
                    }

                    else if (_PrintOptionsSC.PrintOption.Equals("Printer") ||
                            _PrintOptionsSC.PrintOption.Equals("File") ||
                            _PrintOptionsSC.PrintOption.Equals("Dos Preview"))
                    {
                        // The printer, file and DOS preview outputs go to the data service rather
                        // than the reports service.
                        loData = ServiceFactory.CreateQuanevoDataClient();

                        lcBendpdet = string.Empty;

                        // Builds a short label for the DP selection. "(All Selected)" is kept as
                        // is. More than three ';'-separated entries are cut to the first three
                        // plus ",...", so "a;b;c;d" becomes "a,b,c,...". Three or fewer entries
                        // keep the trimmed original text, semicolons included.
                        if (leDpdetails.Text.ToString().Equals("(All Selected)"))
                            lcBendpdet = "(All Selected)";
                        else
                        {
                            string[] Selected = leDpdetails.Text.ToString().Split(';');
                            if (Selected.Count() > 3)
                            {
                                lcBendpdet = Selected[0] + "," +
                                            Selected[1] + "," +
                                               Selected[2] + ",...";
                            }
                            else
                            {
                                lcBendpdet = leDpdetails.Text.ToString().Trim();
                            }
                        }

                        if (OptionName.Equals("brMISReports1367"))
                        {


                            loData.getStockAgeingDosfileCompleted +=
                              new EventHandler<FenraTo.QueryDataProxy.getStockAgeingDosfileCompletedEventArgs>(loData_getStockAgeingDosfileCompleted);

                            // This call takes the file name from the dialog's ctxtFilename text,
                            // converts NoofCopies to int, and also sends the company run date and
                            // time. It uses dtDateMarket where the other calls use dtDateMarketDt.
                            loData.getStockAgeingDosfileAsync(chkExch.IsChecked.GetValueOrDefault() && chkExch.IsChecked != null ? 1 : 0, leExch.Text, tHoldDate, tcBeneficiaryfilter,
                                usrBillPrintOption.ctxtFilename.Text.ToString(), Convert.ToInt32(_PrintOptionsSC.NoofCopies),
                                _PrintOptionsSC.PrintOption,
                          lcBendpdet,
                     CurrentCompany.CRUNDATE,
                     CurrentCompany.CRUNTIME,
                                chkBranchSelection.IsChecked.GetValueOrDefault() && chkBranchSelection.IsChecked != null ? 1 : 0, chkBranchSelection.IsChecked.GetValueOrDefault() && chkBranchSelection.IsChecked != null ? "" : leBranch.Text, chkEntireRegion.IsChecked.GetValueOrDefault() && chkEntireRegion.IsChecked != null ? 1 : 0, chkEntireRegion.IsChecked.GetValueOrDefault() && chkEntireRegion.IsChecked != null ? "" : leRegion.Text, chkEntireZone.IsChecked.GetValueOrDefault() && chkEntireZone.IsChecked != null ? 1 : 0, chkEntireZone.IsChecked.GetValueOrDefault() && chkEntireZone.IsChecked != null ? "" : leZone.Text, dtDateMarket.DateTime, null);



                        }

                        else if (OptionName.Equals("brHoldingDet1625"))
                        {
                            // The pledge report replaces the filter with pairs from
                            // listPledgeDetails against tblBenCollpledgedetails columns, in the
                            // same OR-group shape as above. If every pledge row is ticked, the
                            // filter is cleared, including any company clause added earlier. If
                            // none are ticked, the Demat-based filter built earlier is kept.
                            var PCPrintChoosen = listPledgeDetails.Where(f => f.NSelect.Equals(true)).ToList();
                            if (PCPrintChoosen.Count > 0)
                            {
                                if (PCPrintChoosen.Count.Equals(listPledgeDetails.Count))
                                    tcBeneficiaryfilter = string.Empty;
                                else
                                {
                                    tcBeneficiaryfilter = " and ( ";
                                    for (int i = 0; i <= (PCPrintChoosen.Count - 1); i++)
                                    {
                                        string pledgeOrCond = (i == (PCPrintChoosen.Count - 1)) ? "" : "or";
                                        tcBeneficiaryfilter += " ( tblBenCollpledgedetails.cBendpcode='" + EscapeSqlLiteral(PCPrintChoosen[i].CDPCODE) + "' " +
                                                           " and tblBenCollpledgedetails.cBendpid='" + EscapeSqlLiteral(PCPrintChoosen[i].CDPID) +
                                                           "' ) " + pledgeOrCond + "";
                                    }
                                    tcBeneficiaryfilter += " ) ";
                                }
                            }
                            // Both dates are parsed again in the same way as the holding date. The
                            // market date is stored in the tdMarketdate field as well as being
                            // passed to the call.
                            DateTime tHoldDate1 = DateTime.ParseExact(Helper.year4Dig(dtDateUpto.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                            tdMarketdate = DateTime.ParseExact(Helper.year4Dig(dtDateMarket.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                            // A new client replaces the one created above, so the handler is
                            // attached to the client that actually makes the request.
                            loData = ServiceFactory.CreateQuanevoDataClient();
                            loData.getPledgeDetailsDosFileCompleted +=
                           new EventHandler<FenraTo.QueryDataProxy.getPledgeDetailsDosFileCompletedEventArgs>(loData_getPledgeDetailsDosFileCompleted);
                            loData.getPledgeDetailsDosFileAsync(tHoldDate1, tdMarketdate,
                                tcBeneficiaryfilter,
                chkBranchSelection.IsChecked.GetValueOrDefault() && chkBranchSelection.IsChecked != null ? 1 : 0, chkBranchSelection.IsChecked.GetValueOrDefault() && chkBranchSelection.IsChecked != null ? "" : leBranch.Text, chkEntireRegion.IsChecked.GetValueOrDefault() && chkEntireRegion.IsChecked != null ? 1 : 0, chkEntireRegion.IsChecked.GetValueOrDefault() && chkEntireRegion.IsChecked != null ? "" : leRegion.Text, chkEntireZone.IsChecked.GetValueOrDefault() && chkEntireZone.IsChecked != null ? 1 : 0, chkEntireZone.IsChecked.GetValueOrDefault() && chkEntireZone.IsChecked != null ? "" : leZone.Text,
                                _PrintOptionsSC.cFileName,
                                _PrintOptionsSC.NoofCopies, _PrintOptionsSC.PrintOption, null);
                        }
                        else
                        {
                            // The default holding file request. It passes the dialog's cFileName,
                            // the copy count and the DP label built above.
                            loData.getBenholdingdosfileCompleted +=
                              new EventHandler<FenraTo.QueryDataProxy.getBenholdingdosfileCompletedEventArgs>(loData_getBenholdingdosfileCompleted);
                            loData.getBenholdingdosfileAsync(chkExch.IsChecked.GetValueOrDefault() && chkExch.IsChecked != null ? 1 : 0, leExch.Text, tHoldDate, tcBeneficiaryfilter,
                                _PrintOptionsSC.cFileName,
                                _PrintOptionsSC.NoofCopies, _PrintOptionsSC.PrintOption,
                          lcBendpdet,
                chkBranchSelection.IsChecked.GetValueOrDefault() && chkBranchSelection.IsChecked != null ? 1 : 0, chkBranchSelection.IsChecked.GetValueOrDefault() && chkBranchSelection.IsChecked != null ? "" : leBranch.Text, chkEntireRegion.IsChecked.GetValueOrDefault() && chkEntireRegion.IsChecked != null ? 1 : 0, chkEntireRegion.IsChecked.GetValueOrDefault() && chkEntireRegion.IsChecked != null ? "" : leRegion.Text, chkEntireZone.IsChecked.GetValueOrDefault() && chkEntireZone.IsChecked != null ? 1 : 0, chkEntireZone.IsChecked.GetValueOrDefault() && chkEntireZone.IsChecked != null ? "" : leZone.Text, dtDateMarketDt.DateTime, _PrintOptionsSC.PrintOption);
                        }
                    }
                    else
                    {
                        // Summary request, reached when the output label is none of the four known
                        // values, such as the empty string produced for an unknown OutputIndex. It
                        // sends an empty string where the other calls send the output label.
                        loData = ServiceFactory.CreateQuanevoDataClient();
                        loData.getBenholdingsumCompleted +=
                          new EventHandler<FenraTo.QueryDataProxy.getBenholdingsumCompletedEventArgs>(loData_getBenholdingsumCompleted);
                        loData.getBenholdingsumAsync(chkExch.IsChecked.GetValueOrDefault() && chkExch.IsChecked != null ? 1 : 0, leExch.Text, tHoldDate, tcBeneficiaryfilter,
                            chkBranchSelection.IsChecked.GetValueOrDefault() && chkBranchSelection.IsChecked != null ? 1 : 0, chkBranchSelection.IsChecked.GetValueOrDefault() && chkBranchSelection.IsChecked != null ? "" : leBranch.Text, chkEntireRegion.IsChecked.GetValueOrDefault() && chkEntireRegion.IsChecked != null ? 1 : 0, chkEntireRegion.IsChecked.GetValueOrDefault() && chkEntireRegion.IsChecked != null ? "" : leRegion.Text, chkEntireZone.IsChecked.GetValueOrDefault() && chkEntireZone.IsChecked != null ? 1 : 0, chkEntireZone.IsChecked.GetValueOrDefault() && chkEntireZone.IsChecked != null ? "" : leZone.Text, dtDateMarketDt.DateTime, "", null);
                    }

                    // The zoom panel is emptied and closed as soon as the request has been sent.
                    // The async result is handled later, separately from this method.
                    dxZoom.Content = null;
                    dxZoom.Close();


                }
                else
                    MessageHelper.Show("Output Type not Selected");

                myFlipper.StopTimer();
            }

            catch (Exception Ex)
            {
                // Any exception, including cast and date-parse failures, is only written to the
                // error log with its message, stack trace and this method's name. No message is
                // shown to the user.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The sender is the string naming which selection the search is for, stored in
        /// OptionCalledFor for the search handlers. A new search window is created on each click,
        /// its three events are wired, and its grid columns are set up from the dialog's
        /// CommonCalledOption before it is shown.
        /// </summary>
        private void usrBillPrintOption_UDSClickEvent(object sender, EventArgs e)
        {

            OptionCalledFor = (string)sender;
            mSearchBox = new LDSearchWindow();
            mSearchBox.RadioButtonChecked += new EventHandler(UdsSearch_RadioButtonChecked);
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            mSearchBox.Closed += new EventHandler(UdsSearch_Closed);
            GridSearchColumnGenerator(usrBillPrintOption.CommonCalledOption);
            // The title depends only on the account range radio, even when the search is for
            // company codes.
            mSearchBox.Title = usrBillPrintOption.rdRange.IsChecked == true ? "Range Search Window" : "Uds Search Window";
            mSearchBox.Show();

        }

        /// <summary>
        /// Removing a new delegate for the same method and target detaches the matching earlier
        /// subscription. This releases the window's references to this control after it closes.
        /// </summary>
        private void UdsSearch_Closed(object sender, EventArgs e)
        {
            mSearchBox.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            mSearchBox.Closed -= new EventHandler(UdsSearch_Closed);
        }



    }
}
