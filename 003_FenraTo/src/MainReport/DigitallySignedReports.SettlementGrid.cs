/*
 * Drives a grid of report rows and the settlement data behind it. ShowingEditor decides which
 * cells may be edited. Editing a row's Transdt goes through getsettlement and CallSettlement,
 * which send an asynchronous getSettlementmaster request; the completion handler then fills
 * lstStlemntMstr and the lists derived from it and records PreviousCall. prepareexch writes
 * lstStlemntMstrpassmain into the exch string, and PrepareExchangeOption turns that string into an
 * OR-joined filter clause. The check-box handlers set param flags and enable or disable the
 * matching combo boxes.
 */
#region Namespaces

using AppControls;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using SolvoRa;
using FenraTo.MainReportProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;

#endregion

namespace FenraTo.MainReport
{
    /// <summary>
    /// Interaction logic for DigitallySignedReports.xaml
    /// </summary>
    public partial class DigitallySignedReports : BaseControl
    {
        #region Private Variable Defenition

        /// <summary>
        /// Holds the Multiselection value of the last edited RPT-000005 row;
        /// EvraNex_CellValueChanged replaces it on each edit of that column.
        /// </summary>
        object dailymultidata = new object();


        #endregion Private Variable Defenition

        /// <summary>
        /// The checks are separate ifs, not an else chain, so a row is blocked if any of them
        /// matches. For example, a checked RPT-009998 row still refuses Transdt, Strtfinancial and
        /// Endfinancial.
        /// </summary>
        private void EvraNex_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            if (e.Row != null)
            {
                GridColumn col = e.Column;
                Reportdetails row = e.Row as Reportdetails;

                // An unticked row refuses every column except CheckSelctn, so the user must tick
                // the row before editing any of its fields.
                if (!row.CheckSelctn)
                {
                    if (col.FieldName != "CheckSelctn")
                    {
                        e.Cancel = true;
                        e.Handled = true;
                    }
                }
                // The remaining checks lock date columns by report code. Most lock Transdt, or
                // both Strtfinancial and Endfinancial; RPT-000027 locks only Endfinancial.
                if (row.ReportCode == "RPT-000004" && col.FieldName == "Transdt")
                {
                    e.Cancel = true;
                    e.Handled = true;
                }
                if (row.ReportCode == "RPT-000005" && (col.FieldName == "Strtfinancial" || col.FieldName == "Endfinancial"))
                {
                    e.Cancel = true;
                    e.Handled = true;
                }
                if (row.ReportCode == "RPT-000006" && (col.FieldName == "Strtfinancial" || col.FieldName == "Endfinancial"))
                {
                    e.Cancel = true;
                    e.Handled = true;
                }
                if (row.ReportCode == "RPT-000008" && col.FieldName == "Transdt")
                {
                    e.Cancel = true;
                    e.Handled = true;
                }
                if (row.ReportCode == "RPT-000014" && (col.FieldName == "Strtfinancial" || col.FieldName == "Endfinancial"))
                {
                    e.Cancel = true;
                    e.Handled = true;
                }
                if (row.ReportCode == "RPT-000027" && col.FieldName == "Endfinancial")
                {
                    e.Cancel = true;
                    e.Handled = true;
                }
                if (row.ReportCode == "RPT-000022" && col.FieldName == "Transdt")
                {
                    e.Cancel = true;
                    e.Handled = true;
                }
                if (row.ReportCode == "RPT-009998" && (col.FieldName == "Transdt" || col.FieldName == "Strtfinancial" || col.FieldName == "Endfinancial"))
                {
                    e.Cancel = true;
                    e.Handled = true;
                }
                if (row.ReportCode == "RPT-009999" && (col.FieldName == "Strtfinancial" || col.FieldName == "Endfinancial"))
                {
                    e.Cancel = true;
                    e.Handled = true;
                }
            }
        }

        /// <summary>
        /// Decides whether a new request is needed. If the cached list has no entry on the chosen
        /// day, it fetches. It also fetches when entries exist but the last completed call was for
        /// a different report code. When both the day and the report code match, no request is
        /// sent.
        /// </summary>
        private void getsettlement(DateTime trasdate, string reportcode)
        {
            int input = 0; ;
            try
            {
                bool IsdbLogin = 0 == 0;
                // _ListFilled refers to the same list object as lstStlemntMstr, the result of the
                // last completed call.
                _ListFilled = lstStlemntMstr;


                // Comparing .Date on both sides ignores the time of day, so any entry on the same
                // calendar day counts.
                input = _ListFilled.Where(x => x.TRADEDATE.Date == trasdate.Date).Count();
                if (input == 0)
                    CallSettlement(trasdate, reportcode);
                else if (PreviousCall != reportcode)
                {
                    CallSettlement(trasdate, reportcode);
                }

            }
            catch (Exception ex)
            {
                // Clears IsLoading so the busy state does not stay set, then logs the message,
                // stack trace and method name.
                IsLoading = false;

                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                    System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// For RPT-000005 it reads the multiselection and checks the combination of choices. Any
        /// rule broken shows a message and returns before IsLoading is set or a request is sent.
        /// </summary>
        private void CallSettlement(DateTime trasdate, string reportcode)
        {
            // Flags are reset before checking so an earlier selection does not carry over;
            // tnEnableclearcorp is reset here as well.
            GSTclicked = mutualclicked = mergeclicked = false;
            tnEnableclearcorp = 0;

            // test is sent as the first argument of getSettlementmasterAsync: 89 for RPT-000005,
            // 88 once Mutual Fund is among its selections, and 9 for any other code.
            int test = 0;
            if (reportcode == "RPT-000005")
            {
                test = 89;
                // The selection is read from row handle 1 of gridselection, not from the row that
                // was edited. Its items are cast to ComboBoxData below.
                multidata = gridselection.GetCellValue(1, "Multiselection");

                if (multidata != null)
                {
                    multiDailydata = (List<object>)multidata;
                    for (var i = 0; i < multiDailydata.Count; i++)
                    {
                        var outType = multiDailydata[i] as ComboBoxData;

                        // Items are matched by DisplayMember text. Any other text sets no flag.
                        if (outType.DisplayMember == "Merge Contract")
                            mergeclicked = true;
                        else if (outType.DisplayMember == "Mutual Fund")
                        {
                            mutualclicked = true;
                            test = 88;
                        }
                        else if (outType.DisplayMember == "GST Implementation")
                            GSTclicked = true;
                        else if (outType.DisplayMember == "Enable Clear Corp")
                            tnEnableclearcorp = 1;

                        // Checked inside the loop, so it returns as soon as both Merge Contract
                        // and Mutual Fund have been seen, without looking at later items.
                        if (mergeclicked && mutualclicked)
                        {
                            MessageHelper.Show("You can select either Merge Contract or Mutual Fund", "Selection Problem");
                            return;
                        }
                    }

                    // GST Implementation needs Merge Contract or Enable Clear Corp, and either of
                    // those needs GST Implementation. So Merge plus GST passes, Clear Corp alone
                    // fails, GST alone fails, and Mutual Fund alone passes with test set to 88.
                    if (GSTclicked)
                    {
                        if (!mergeclicked && tnEnableclearcorp == 0)
                        {
                            MessageHelper.Show("You can select GST Implementation only when you have selected Merge Contract or Enable Clear Corp", "Selection Problem");
                            return;
                        }
                    }
                    else
                    {
                        if (mergeclicked || tnEnableclearcorp == 1)
                        {
                            MessageHelper.Show("You will have to Select GST Implementation When you have Selected Merge Contract or Enable Clear Corp", "Selection Problem");
                            return;
                        }
                    }
                }
            }
            else
                test = 9;

            // Set only after validation passes. The completion handler or its catch clears it.
            IsLoading = true;


            // A new client is created for each request and stored in the field, and the completion
            // handler detaches itself from the client that raised the event.
            loMainWebSrv = ServiceFactory.CreateMainReportsClient();
            loMainWebSrv.getSettlementmasterCompleted += new EventHandler<getSettlementmasterCompletedEventArgs>(loMainWebSrv_getSettlementmasterCompleted);
            // The completion handler reads e.UserState as the report code, both to record
            // PreviousCall and to choose which derived list to refresh.
            loMainWebSrv.getSettlementmasterAsync(test, "", "", 0, trasdate, reportcode);

        }

        /// <summary>
        /// Detaches itself, clears the loading state, records the report code, and decodes the
        /// result into lstStlemntMstr. During form load all three derived lists are rebuilt;
        /// otherwise only the list for the requesting code is rebuilt. On error the cached list is
        /// emptied.
        /// </summary>
        void loMainWebSrv_getSettlementmasterCompleted(object sender, getSettlementmasterCompletedEventArgs e)
        {
            try
            {
                ((MainReportsServiceClient)sender).getSettlementmasterCompleted -= new EventHandler<getSettlementmasterCompletedEventArgs>(loMainWebSrv_getSettlementmasterCompleted);
                IsLoading = false;
                // Recorded before the result is checked, so a failed call still counts as the last
                // report code.
                PreviousCall = e.UserState.ToString();
                // Because && short-circuits, Execute runs only when ErrorHandle returns true.
                // Execute writes lstStlemntMstr through its out parameter.
                if (DeCompressor.ErrorHandle(e.Error, "Transaction Date problem") && DeCompressor.Execute<List<getSettlementMaster>>(e.Result, out lstStlemntMstr, true))
                {

                    if (Formloadcalled)
                    {
                        if (lstStlemntMstr != null && lstStlemntMstr.Count > 0)
                        {
                            // lstStlemntMstrpass keeps rows with positive VALLAN outside groups
                            // OF, F and ZZ; lstStlemntMstrClientBill is a new list holding every
                            // row; lstStlemntMstrIntlMargn keeps only group FU. For example, with
                            // rows (3,N), (0,N), (5,F) and (2,FU), the pass list gets (3,N) and
                            // (2,FU), and the FU list gets (2,FU).
                            lstStlemntMstrpass = lstStlemntMstr.Where(x => (((x.VALLAN > 0)) && x.GROUPCODE != "OF" && x.GROUPCODE != "F" && x.GROUPCODE != "ZZ")).ToList();
                            lstStlemntMstrClientBill = lstStlemntMstr.ToList();
                            lstStlemntMstrIntlMargn = lstStlemntMstr.Where(p => p.GROUPCODE == "FU").ToList();
                        }

                    }
                    else
                    {
                        if (lstStlemntMstr != null && lstStlemntMstr.Count > 0)
                        {
                            // Outside form load only the list for the requesting code is replaced,
                            // and the other two keep their earlier contents. Codes are distinct,
                            // so at most one branch runs.
                            if (e.UserState.ToString() == "RPT-000005")
                                lstStlemntMstrpass = lstStlemntMstr.Where(x => (((x.VALLAN > 0)) && x.GROUPCODE != "OF" && x.GROUPCODE != "F" && x.GROUPCODE != "ZZ")).ToList();
                            if (e.UserState.ToString() == "RPT-000006")
                                lstStlemntMstrClientBill = lstStlemntMstr.ToList();
                            else if (e.UserState.ToString() == "RPT-000014")
                                lstStlemntMstrIntlMargn = lstStlemntMstr.Where(p => p.GROUPCODE == "FU").ToList();
                        }
                    }

                }
                else
                {
                    // Clear empties the list object in place, so _ListFilled, which refers to the
                    // same object, also sees it empty.
                    if (lstStlemntMstr != null)
                        lstStlemntMstr.Clear();
                }
                // Form-load mode ends only after a response whose UserState is blank or
                // whitespace. A reply carrying a real report code leaves Formloadcalled unchanged.
                if (string.IsNullOrWhiteSpace(e.UserState.ToString()))
                    Formloadcalled = false;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                    System.Reflection.MethodBase.GetCurrentMethod().Name);

            }
        }

        /// <summary>
        /// Writes each entry as "EXCHCODE - GROUPCODE - VALLAN;". For example, (AA, N, 3) and (BB,
        /// FU, 7) give "AA - N - 3;BB - FU - 7;", with a trailing semicolon. An empty list gives an
        /// empty string.
        /// </summary>
        private void prepareexch()
        {
            exch = string.Empty;
            foreach (var m in lstStlemntMstrpassmain)
            {
                exch += m.EXCHCODE + " - " + m.GROUPCODE + " - " + m.VALLAN + ";";
            }

        }
        /// <summary>
        /// Parses the format built by prepareexch. Each exchange, group and VALLAN triple becomes a
        /// bracketed condition on _Alias, with column names and group filters chosen by alias. The
        /// conditions are OR-joined, wrapped as " and (...) ", and the result is also left in
        /// strInnerQuery.
        /// </summary>
        private string PrepareExchangeOption(string _Alias, string exch)
        {
            strInnerQuery = string.Empty;
            // The trailing semicolon produces an empty last segment. Splitting it on '-' gives a
            // single part, so the Length > 1 check skips it.
            _Exchanges = exch.Split(';');
            if (_Exchanges.Length > 0)
            {
                string[] _Exchange;
                foreach (string t in _Exchanges)
                {
                    // Parts keep their surrounding spaces. The exchange and group are trimmed and
                    // upper-cased, but part [2], the VALLAN, is inserted as it is, leading space
                    // included.
                    _Exchange = t.Split('-');

                    if (_Exchange.Length > 1)
                    {
                        // The alias is compared upper-cased. SAUDA, DBILL and CBILL exclude groups
                        // FU, YE, YF and FB; FODBILL, FOCBILL and FOSAUDA keep only those four;
                        // BILLSUM excludes YF, YE, YC and YA. The remaining aliases keep every
                        // group and differ only in column names.
                        if (_Alias.ToUpperInvariant() == "SAUDA")
                        {
                            if (_Exchange[1].Trim().ToUpperInvariant() != "FU" && _Exchange[1].Trim().ToUpperInvariant() != "YE" && _Exchange[1].Trim().ToUpperInvariant() != "YF" && _Exchange[1].Trim().ToUpperInvariant() != "FB")
                                strInnerQuery += string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", new object[] { _Alias, _Exchange[0].Trim().ToUpperInvariant(), _Alias, _Exchange[1].Trim().ToUpperInvariant(), _Alias, _Exchange[2] });
                        }
                        else if (_Alias.ToUpperInvariant() == "DBILL" || _Alias.ToUpperInvariant() == "CBILL")
                        {
                            if (_Exchange[1].Trim().ToUpperInvariant() != "FU" && _Exchange[1].Trim().ToUpperInvariant() != "YE" && _Exchange[1].Trim().ToUpperInvariant() != "YF" && _Exchange[1].Trim().ToUpperInvariant() != "FB")
                                strInnerQuery += string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", new object[] { _Alias, _Exchange[0].Trim().ToUpperInvariant(), _Alias, _Exchange[1].Trim().ToUpperInvariant(), _Alias, _Exchange[2] });
                        }
                        else if (_Alias.ToUpperInvariant() == "FODBILL" || _Alias.ToUpperInvariant() == "FOCBILL")
                        {
                            if (_Exchange[1].Trim().ToUpperInvariant() == "FU" || _Exchange[1].Trim().ToUpperInvariant() == "YE" || _Exchange[1].Trim().ToUpperInvariant() == "YF" || _Exchange[1].Trim().ToUpperInvariant() == "FB")
                                strInnerQuery += string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", new object[] { _Alias, _Exchange[0].Trim().ToUpperInvariant(), _Alias, _Exchange[1].Trim().ToUpperInvariant(), _Alias, _Exchange[2] });
                        }
                        else if (_Alias.ToUpperInvariant() == "BILLSUM")
                        {
                            // Uses the non-short-circuit &, so all four comparisons are evaluated;
                            // on bools the result is the same as with &&.
                            if (_Exchange[1].Trim().ToUpperInvariant() != "YF" & _Exchange[1].Trim().ToUpperInvariant() != "YE" & _Exchange[1].Trim().ToUpperInvariant() != "YC" & _Exchange[1].Trim().ToUpperInvariant() != "YA")
                                strInnerQuery += string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", new object[] { _Alias, _Exchange[0].Trim().ToUpperInvariant(), _Alias, _Exchange[1].Trim().ToUpperInvariant(), _Alias, _Exchange[2] });
                        }
                        else if (_Alias.ToUpperInvariant() == "FOSAUDA")
                        {
                            if (_Exchange[1].Trim().ToUpperInvariant() == "FU" || _Exchange[1].Trim().ToUpperInvariant() == "YE" || _Exchange[1].Trim().ToUpperInvariant() == "YF" || _Exchange[1].Trim().ToUpperInvariant() == "FB")
                                strInnerQuery += string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", new object[] { _Alias, _Exchange[0].Trim().ToUpperInvariant(), _Alias, _Exchange[1].Trim().ToUpperInvariant(), _Alias, _Exchange[2] });
                        }
                        else if (_Alias.ToUpperInvariant() == "SETTLE")
                            strInnerQuery += string.Format(" ( {0}.Exchcode = '{1}' and {2}.GroupCode = '{3}' and {4}.Vallan = {5} ) or", new object[] { _Alias, _Exchange[0].Trim().ToUpperInvariant(), _Alias, _Exchange[1].Trim().ToUpperInvariant(), _Alias, _Exchange[2] });
                        else if (_Alias.ToUpperInvariant() == "TBLDIGITALREPORTS")
                            strInnerQuery += string.Format(" ( {0}.CEXCHANGE = '{1}' and {2}.CBOOKTYPECODE = '{3}' and {4}.NVALLAN = {5} ) or", new object[] { _Alias, _Exchange[0].Trim().ToUpperInvariant(), _Alias, _Exchange[1].Trim().ToUpperInvariant(), _Alias, _Exchange[2] });

                        //task # 14105 - DIGITAL SIGN-UP REPORT FOR PARTICULAR BOOK TYPE
                        else if (_Alias.ToUpperInvariant() == "CONTRACT")
                            strInnerQuery += string.Format(" ( {0}.EXCHANGE = '{1}' and {2}.EGROUP = '{3}' and {4}.VALLAN = {5} ) or", new object[] { _Alias, _Exchange[0].Trim().ToUpperInvariant(), _Alias, _Exchange[1].Trim().ToUpperInvariant(), _Alias, _Exchange[2] });
                        else if (_Alias.ToUpperInvariant() == "LEDGER")
                            strInnerQuery += string.Format(" ( {0}.EXCHANGE = '{1}' and {2}.BOOKTYPE = '{3}' and {4}.VALLAN = {5} ) or", new object[] { _Alias, _Exchange[0].Trim().ToUpperInvariant(), _Alias, _Exchange[1].Trim().ToUpperInvariant(), _Alias, _Exchange[2] });
                        else
                            strInnerQuery += string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", new object[] { _Alias, _Exchange[0].Trim().ToUpperInvariant(), _Alias, _Exchange[1].Trim().ToUpperInvariant(), _Alias, _Exchange[2] });
                    }
                }

                // Every fragment ends in " or", and dropping the last two characters removes the
                // final "or". For example, SETTLE with "AA - N - 3;" gives " and ( (
                // SETTLE.Exchcode = 'AA' and SETTLE.GroupCode = 'N' and SETTLE.Vallan =  3 ) ) ".
                // If no triple passes the alias filter, the result is an empty string.
                if (strInnerQuery.Length > 0)
                    strInnerQuery = string.Format(" and ({0}) ", strInnerQuery.Substring(0, strInnerQuery.Length - 2));
            }
            return strInnerQuery;

        }

        /// <summary>
        /// A Transdt edit on RPT-000005, RPT-000006 or RPT-000014 triggers a settlement fetch for
        /// that date. A Multiselection edit on RPT-000005 checks the choices using the same rules
        /// as CallSettlement.
        /// </summary>
        private void EvraNex_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            if (e.Row != null)
            {
                Reportdetails row = e.Row as Reportdetails;
                if (e.Cell.Property == "Transdt")
                {
                    if (row.ReportCode == "RPT-000005")
                    {
                        getsettlement(Convert.ToDateTime(e.Cell.Value), "RPT-000005");
                        // Stored after getsettlement returns; the request itself is still pending
                        // at that point.
                        passingdate = Convert.ToDateTime(e.Cell.Value);
                    }
                    else if (row.ReportCode == "RPT-000006")
                    {
                        getsettlement(Convert.ToDateTime(e.Cell.Value), "RPT-000006");
                    }
                    else if (row.ReportCode == "RPT-000014")
                    {
                        getsettlement(Convert.ToDateTime(e.Cell.Value), "RPT-000014");
                    }

                }
                else if (e.Cell.Property == "Multiselection")
                {
                    if (row.ReportCode == "RPT-000005")
                    {
                        GSTclicked = mutualclicked = mergeclicked = false;
                        tnEnableclearcorp = 0;

                        dailymultidata = new object();
                        // Unlike CallSettlement, which reads row handle 1 of gridselection, this
                        // uses the edited row's own Multiselection value.
                        dailymultidata = row.Multiselection;

                        if (dailymultidata != null)
                        {
                            multiDailydata = (List<object>)dailymultidata;
                            for (var i = 0; i < multiDailydata.Count; i++)
                            {
                                var outType = multiDailydata[i] as ComboBoxData;

                                if (outType.DisplayMember == "Merge Contract")
                                {
                                    mergeclicked = true;
                                    // Uses the book-type combo text when it is not blank;
                                    // otherwise it falls back to a fixed comma-separated list of
                                    // book types.
                                    if (!string.IsNullOrWhiteSpace(cmbBookType.Text))
                                        param.MergeBookType = this.cmbBookType.Text;
                                    else
                                        param.MergeBookType = "FUTURES,DEPOSITORY,ODD LOT,DEPOSITORY (O),ROLLING,NORMAL,OFFER FOR BUY,OFFER FOR SALE,OFS (T1)";
                                }//task#18094

                                else if (outType.DisplayMember == "Mutual Fund")
                                    mutualclicked = true;
                                else if (outType.DisplayMember == "GST Implementation")
                                    GSTclicked = true;
                                else if (outType.DisplayMember == "Enable Clear Corp")
                                    tnEnableclearcorp = 1;

                                // Same rules as in CallSettlement. Here a violation only shows the
                                // message and leaves the flags as they were set; this branch never
                                // sends a request.
                                if (mergeclicked && mutualclicked)
                                {
                                    MessageHelper.Show("You can select either Merge Contract or Mutual Fund", "Selection Problem");
                                    return;
                                }
                            }

                            if (GSTclicked)
                            {
                                if (!mergeclicked && tnEnableclearcorp == 0)
                                {
                                    MessageHelper.Show("You can select GST Implementation only when you have selected Merge Contract or Enable Clear Corp", "Selection Problem");
                                    return;
                                }
                            }
                            else
                            {
                                if (mergeclicked || tnEnableclearcorp == 1)
                                {
                                    MessageHelper.Show("You will have to Select GST Implementation When you have Selected Merge Contract or Enable Clear Corp", "Selection Problem");
                                    return;
                                }
                            }
                        }
                    }
                }
            }


        }

        /// <summary>
        /// Ticking sets param.EntireExch to 1 and disables cmbexchselc; unticking sets it to 0 and
        /// re-enables the combo.
        /// </summary>
        private void CheckEdit_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue)
            {
                param.EntireExch = 1;
                this.cmbexchselc.IsEnabled = false;
            }
            else
            {
                param.EntireExch = 0;
                this.cmbexchselc.IsEnabled = true;
            }
        }

        /// <summary>
        /// Same pattern for param.ComnEntireExch and cmbExchange.
        /// </summary>
        private void chkEntireFirm_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue)
            {
                param.ComnEntireExch = 1;
                this.cmbExchange.IsEnabled = false;
            }
            else
            {
                param.ComnEntireExch = 0;
                this.cmbExchange.IsEnabled = true;
            }
        }

        /// <summary>
        /// Same pattern for param.EntrSegmnt and cmbSegment.
        /// </summary>
        private void chkEntrSegmnt_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue)
            {
                param.EntrSegmnt = 1;
                this.cmbSegment.IsEnabled = false;
            }
            else
            {
                param.EntrSegmnt = 0;
                this.cmbSegment.IsEnabled = true;
            }
        }

        /// <summary>
        /// Sets CheckSelctn on every entry of listreport, then calls IsActive with the same value.
        /// Once all rows are unticked, ShowingEditor lets only the CheckSelctn column be edited.
        /// </summary>
        private void chkSelcnt_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue)
            {
                this.listreport.ForEach(x => x.CheckSelctn = true);
                IsActive(true);
            }
            else
            {
                this.listreport.ForEach(x => x.CheckSelctn = false);
                IsActive(false);
            }
        }
    }
}
