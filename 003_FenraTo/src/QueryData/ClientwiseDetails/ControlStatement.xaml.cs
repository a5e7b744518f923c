/*
 * Checks the query form's filters and, if they pass, starts an asynchronous client-control
 * request. The checks run in a fixed order: firm, zone, start date against the financial start,
 * empty end date, start after end, and start code after end code. The first check that fails shows
 * a message, moves focus back to that field and returns without any service call. Once every check
 * passes, the method turns the controls into flags, comma-joined filter lists and range strings.
 * It then sends them either to the on-screen query client or to the report client, whose
 * completion handlers receive the results.
 */
using AppControls;
using System;
using System.Windows;
using FenraTo.LDErrorWriter;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;

namespace FenraTo.QueryData.ClientwiseDetails
{
    /// <summary>
    /// Interaction logic for ControlStatement.xaml
    /// </summary>
    public partial class ControlStatement : BaseControl
    {
        /// <summary>
        /// optionName "Screen" sends the query for on-screen display; any other value, including
        /// null, takes the report-output path.
        /// </summary>
        void DataCall(string optionName)
        {
            try
            {
                // The firm selection is required only when the query is not company-wide and
                // lcFirmFilter differs from the current company's firm number; when they match, an
                // empty selection is accepted and lcFirmFilter is used later.
                if ((IsEntireCompany == false) && (!(lcFirmFilter == CurrentCompany.Firmnumber)))
                {
                    if (cbcFirm.SelectedItems.Count == 0)
                    {
                        AppControls.ErrorWindow.Result result = (AppControls.MessageHelper.Show("Please Select FirmCode to Retrieve Data"));

                        // Focus goes back to the control that failed so the user can correct it;
                        // each validation below repeats this pattern before returning.
                        AppControls.MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(
                        delegate()
                            {
                                cbcFirm.Focus();
                            }));

                        // Returning here stops all later checks, so the user sees only one message
                        // per attempt.
                        return;
                    }
                }
                if (IsEntireZone == false)
                {
                    if (cbcZone.SelectedItems.Count == 0)
                    {
                        AppControls.ErrorWindow.Result result = (AppControls.MessageHelper.Show("Please Select Zone to Retrieve Data"));

                        AppControls.MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(
                        delegate()
                        {
                            cbcZone.Focus();
                        }));

                        return;
                    }
                }

                // Convert.ToDateTime turns a null EditValue into DateTime.MinValue, so an empty
                // start date fails this check whenever the financial start date is later than
                // that.
                if (Convert.ToDateTime(ddpStartDate.EditValue) < Convert.ToDateTime(DfinancialStartdate))
                {
                    AppControls.ErrorWindow.Result result = (AppControls.MessageHelper.Show("Start Date cannot be Less than the date specified in Setup Parameters"));

                    AppControls.MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(
                    delegate()
                    {
                        ddpStartDate.Focus();
                    }));
                    return;
                }

                // The end date needs its own null test because the start-date check above does not
                // look at it.
                if (ddpEndDate.EditValue == null)
                {
                    AppControls.ErrorWindow.Result result = (AppControls.MessageHelper.Show("End Date cannot be Left Empty"));

                    AppControls.MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(
                    delegate()
                    {
                        ddpEndDate.Focus();
                    }));
                    return;
                }

                // Only a strictly later start date is rejected, so a range of a single day is
                // accepted.
                if (Convert.ToDateTime(ddpStartDate.EditValue) > Convert.ToDateTime(ddpEndDate.EditValue))
                {
                    AppControls.ErrorWindow.Result result = (AppControls.MessageHelper.Show("Start Date cannot be Greater than End Date"));

                    AppControls.MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(
                    delegate()
                    {
                        ddpStartDate.Focus();
                    }));
                    return;
                }

                // The codes are compared as text, not as numbers: "A100" sorts before "A20"
                // because '1' is less than '2', so that pair passes. An empty start code is less
                // than any non-empty end code and also passes.
                var Compare = leStartCode.Text.ToString().CompareTo(leEndCode.Text);

                if (Compare > 0)
                {
                    AppControls.ErrorWindow.Result result = (AppControls.MessageHelper.Show("Start Code Cannot be Greater than End Code"));

                    AppControls.MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(
                    delegate()
                    {
                        leStartCode.Focus();
                    }));
                    return;
                }

                DateTime dtFromDate;
                DateTime dtToDate;
                int SlctCriteria;
                int QueryType;
                string Ldt_String;
                DateTime SpanDate;
                DateTime POADate;
                DateTime MarketDate;
                string strFilterFirmno;
                int InCludemkt;
                int IgnoreSubBrokerAc;
                int ApplyCrinMarginAc;
                int InCludelogicalStk;
                int StocksTillDate;
                int Onlyapprovedscrip;
                string Ls_FirmRangeFilter;
                string FilterZonal;
                int IgnoreZP;
                string FilterRegion;
                int IgnoreRegions;
                string FilterBranch;
                int IgnoreBranch;

                dtFromDate = ddpStartDate.DateTime;
                dtToDate = ddpEndDate.DateTime;

                // cboSelectionCriteria's text is searched for each option name, so several options
                // can be on at once; each flag below becomes 1 when its phrase appears anywhere in
                // that text.
                SlctCriteria = ((cboSelectionCriteria.Text.Contains("Product Classification"))) ? 2 : 1;
                // These three values are fixed for this screen and are passed to both service
                // calls unchanged.
                QueryType = (0);
                Ldt_String = ("");
                Ls_FirmRangeFilter = ("");

                // InCludemkt is 1 for a company-wide query; in that case the firm list stays
                // empty.
                InCludemkt = (IsEntireCompany) ? 1 : 0;
                IgnoreSubBrokerAc = (cboSelectionCriteria.Text.Contains("Ignore Sub-Broker A/c")) ? 1 : 0;
                ApplyCrinMarginAc = (cboSelectionCriteria.Text.Contains("Apply Credit in Margin A/c")) ? 1 : 0;
                InCludelogicalStk = (cboSelectionCriteria.Text.Contains("Include Logical Stocks")) ? 1 : 0;
                StocksTillDate = (cboSelectionCriteria.Text.Contains("Stocks Till Date")) ? 1 : 0;
                Onlyapprovedscrip = (cboSelectionCriteria.Text.Contains("Approved Scrips")) ? 1 : 0;

                // The displayed text must match dd/MM/yyyy once Helper.year4Dig has processed it;
                // otherwise ParseExact throws, the catch below logs the error and no request is
                // sent.
                SpanDate = DateTime.ParseExact(Helper.year4Dig(ddpSPANDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                POADate = DateTime.ParseExact(Helper.year4Dig(ddpPOADate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                MarketDate = DateTime.ParseExact(Helper.year4Dig(ddpMarketDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                strFilterFirmno = ("");

                // Each Ignore flag is 1 when its level is "entire"; the matching filter string
                // then stays empty.
                IgnoreZP = (IsEntireZone) ? 1 : 0;
                FilterZonal = ("");
                IgnoreRegions = (IsEntireRegion) ? 1 : 0;
                FilterRegion = ("");
                IgnoreBranch = (IsEntireBranch) ? 1 : 0;
                FilterBranch = ("");

                string ls_FromCode = string.Empty, ls_FromSubcode = string.Empty, ls_FromTeamLeader = string.Empty, ls_FromDealer = string.Empty, ls_FromIntroducer = string.Empty;
                string ls_FromRm = string.Empty;
                // Each of these six strings is "start,end" only when both codes are non-blank and
                // the sub-query criteria exactly matches its label; all the others stay empty. For
                // example, with "Dealer" and codes A1 and B9, ls_FromDealer is "A1,B9". The blank
                // test trims the codes, but the joined value uses the untrimmed text.
                ls_FromCode = (leStartCode.Text.Trim() != string.Empty && leEndCode.Text.Trim() != string.Empty && this.cboSubQueryCriteria.Text.Trim() == "Family") ? Convert.ToString(leStartCode.Text) + "," + Convert.ToString(leEndCode.Text) : "";
                ls_FromSubcode = (leStartCode.Text.Trim() != string.Empty && leEndCode.Text.Trim() != string.Empty && this.cboSubQueryCriteria.Text.Trim() == "Sub Group") ? Convert.ToString(leStartCode.Text) + "," + Convert.ToString(leEndCode.Text) : "";
                ls_FromTeamLeader = (leStartCode.Text.Trim() != string.Empty && leEndCode.Text.Trim() != string.Empty && this.cboSubQueryCriteria.Text.Trim() == "Team Leader") ? Convert.ToString(leStartCode.Text) + "," + Convert.ToString(leEndCode.Text) : "";
                ls_FromIntroducer = (leStartCode.Text.Trim() != string.Empty && leEndCode.Text.Trim() != string.Empty && this.cboSubQueryCriteria.Text.Trim() == "Introducer") ? Convert.ToString(leStartCode.Text) + "," + Convert.ToString(leEndCode.Text) : "";
                ls_FromRm = (leStartCode.Text.Trim() != string.Empty && leEndCode.Text.Trim() != string.Empty && this.cboSubQueryCriteria.Text.Trim() == "Relationship Manager") ? Convert.ToString(leStartCode.Text) + "," + Convert.ToString(leEndCode.Text) : "";
                ls_FromDealer = (leStartCode.Text.Trim() != string.Empty && leEndCode.Text.Trim() != string.Empty && this.cboSubQueryCriteria.Text.Trim() == "Dealer") ? Convert.ToString(leStartCode.Text) + "," + Convert.ToString(leEndCode.Text) : "";

                // Selected firms are joined with commas, and each firm code is trimmed first; for
                // example, codes "F1 " and "F2" give "F1,F2".
                if ((IsEntireCompany == false))
                {
                    var FilterFirmNo = this.cbcFirm.SelectedItems;
                    for (int ii = 0; ii <= FilterFirmNo.Count - 1; ii++)
                    {
                        Model.GetFirmMaster Obj = (Model.GetFirmMaster)(FilterFirmNo[ii]);
                        strFilterFirmno = strFilterFirmno + Obj.CUSERFIRMCODE.ToString().Trim() + ",";
                    }
                    if (strFilterFirmno.Length > 0)
                    {
                        // Removes the trailing comma added by the loop.
                        strFilterFirmno = strFilterFirmno.Substring(0, strFilterFirmno.Length - 1);
                    }
                    else
                    {
                        // With no firm selected, which the first check allows only when
                        // lcFirmFilter equals the company's firm number, lcFirmFilter itself
                        // becomes the filter, provided it is not blank.
                        if (lcFirmFilter.Trim() != string.Empty)
                        {
                            strFilterFirmno = lcFirmFilter;
                        }
                    }
                }

                if (IsEntireZone == false)
                {
                    var FilterZone = this.cbcZone.SelectedItems;
                    for (int i = 0; i <= FilterZone.Count - 1; i++)
                    {
                        Model.GetZonalMaster Obj = (Model.GetZonalMaster)(FilterZone[i]);
                        FilterZonal = FilterZonal + Obj.CZOCODE.ToString().Trim() + ",";
                    }
                    // The zone check above ensures at least one zone is selected when IsEntireZone
                    // is false, so there is always a trailing comma to remove.
                    FilterZonal = FilterZonal.Substring(0, FilterZonal.Length - 1);
                }

                // Region and branch filters are taken as trimmed free text; unlike firm and zone,
                // nothing checks them earlier.
                if (IsEntireRegion == false)
                {
                    FilterRegion = this.leRegion.Text.Trim();
                }

                if (IsEntireBranch == false)
                {
                    FilterBranch = this.leBranch.Text.Trim();
                }
                if (optionName == "Screen")
                {
                    // A new client is created and subscribed on each run, so each client carries
                    // only one handler; loWebSrv1_ClientControlCompleted receives the result, and
                    // IsLoading is set only on this path.
                    myFlipper.StartTimer();
                    IsLoading = true;
                    mClient = ServiceFactory.CreateQuanevoDataClient();
                    mClient.ClientControlCompleted += new EventHandler<FenraTo.QueryDataProxy.ClientControlCompletedEventArgs>(loWebSrv1_ClientControlCompleted);
                    // The on-screen call passes the literals "Oracle" and "Tbfinal" as its data
                    // source arguments and null as its last argument.
                    mClient.ClientControlAsync(dtFromDate, dtToDate,
                        SlctCriteria, QueryType, "Oracle", "Tbfinal", Ldt_String, Ls_FirmRangeFilter, InCludemkt,
                        IgnoreSubBrokerAc, SpanDate, ApplyCrinMarginAc, InCludelogicalStk, POADate, strFilterFirmno, IgnoreZP,
                        FilterZonal, IgnoreRegions, FilterRegion, IgnoreBranch, FilterBranch, ls_FromCode, ls_FromSubcode,
                        ls_FromTeamLeader, ls_FromIntroducer, ls_FromRm,ls_FromDealer,ddpMarketDate.DateTime,StocksTillDate,this.PreFinancialYear, Onlyapprovedscrip,null);
                }
                else
                {
                    // The ordering text is mapped to a column name; any other text leaves
                    // OrderByParam empty, and that empty value is sent as is.
                    string OrderByParam = string.Empty;
                    var OrderByList = cboOrderDataBy.Text.Trim();
                    if (OrderByList == "Alphabetical")
                    {
                        OrderByParam = "CCLIENTNAME";
                    }
                    else if (OrderByList == "Code Wise")
                    {
                        OrderByParam = "CCLIENTCODE";
                    }
                    else if (OrderByList == "Debit-Credit")
                    {
                        OrderByParam = "NOVERALLDRCR";
                    }

                    myFlipper.StartTimer();
                    mDos = ServiceFactory.CreateMyReportsClient();
                    // mDos_GetDosClientControlCompleted receives the report result from this new
                    // client.
                    mDos.GetDosClientControlCompleted += new EventHandler<FenraTo.ReportDataProxy.GetDosClientControlCompletedEventArgs>(mDos_GetDosClientControlCompleted);
                    // The copy count from spnCopies applies only to output choices 0 and 1; for
                    // example, choice 2 sends one copy even if the spinner shows 3.
                    var CopyVal = ((cboSlctOtput.cboSelectOutput.SelectedIndex) == 0 || (cboSlctOtput.cboSelectOutput.SelectedIndex) == 1) ? Convert.ToInt32(spnCopies.Value) : 1;
                    // The output type is sent as SelectedIndex + 1, so the first choice is sent as
                    // 1. The ascending flag is 1 only when the box is checked; an unset box counts
                    // as 0.
                    mDos.GetDosClientControlAsync(dtFromDate, dtToDate,
                     SlctCriteria, QueryType, "Oracle", "Tbfinal", Ldt_String, Ls_FirmRangeFilter, InCludemkt,
                     IgnoreSubBrokerAc, SpanDate, ApplyCrinMarginAc, InCludelogicalStk, POADate, strFilterFirmno, IgnoreZP,
                     FilterZonal, IgnoreRegions, FilterRegion, IgnoreBranch, FilterBranch, lcFirstexchange, lcSecondexchange, lcThirdexchange, lcFourthexchange,
                     OrderByParam, chkAscendingOrder.IsChecked == true ? 1 : 0, this.cboStatusSelection.Text, cboSlctOtput.TextFileName, CopyVal,
                     cboSlctOtput.cboSelectOutput.SelectedIndex + 1, CurrentCompany.Telnofen, ls_FromCode, ls_FromSubcode, ls_FromTeamLeader,
                     ls_FromIntroducer, ls_FromRm, ls_FromDealer, ddpMarketDate.DateTime, StocksTillDate, this.PreFinancialYear, Onlyapprovedscrip,
                     cboSlctOtput.cboSelectOutput.DisplayText);
                }
            }
            catch (Exception exc)
            {
                // Any exception raised while this method runs, including a parse or cast failure,
                // is logged with the method name; no message is shown to the user.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
    }
}
