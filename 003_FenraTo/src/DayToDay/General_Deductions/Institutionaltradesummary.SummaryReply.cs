/*
 * Handles each completed asynchronous institutional summary reply. A reply is error-checked and
 * decompressed, filtered by the display and STP criteria, then appended to the rows already bound
 * to the grid. LnReccount is decremented per reply, and once it reaches zero the form either stops
 * the timer and restores focus, buttons and loading state, or reports that no rows were found. The
 * partial class also supplies the form title and the default focus control.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using FenraTo.LDErrorWriter;
using FenraTo.DayToDayProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Diagnostics;
using System.Linq;
using System.Reflection;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Threading;

namespace FenraTo.DayToDay.General_Deductions {
    public partial class Institutionaltradesummary : BaseControl, IBaseControl {

        #region "DB Events"

        /// <summary>
        /// LnReccount is decremented before anything else, so a reply that fails still counts
        /// toward zero. If it starts at 2, the first reply leaves 1 and only merges rows, while the
        /// second reaches 0 and runs the finishing steps below.
        /// </summary>
        private void locontract_GetInstitutionalsummaryCompleted(object sender, GetInstitutionalsummaryCompletedEventArgs e) {
            bllBase.FileWrite("InstTrdSumm", "End : " + DateTime.Now.ToLongTimeString() + Environment.NewLine);
            try {
                LnReccount--;
                List<Model.Institutionalsumm> result = null;

                // Rows are merged only when error handling passes and decompression yields a
                // result, with dtpTransactiondate passed to the error handler.
                if (DeCompressor.ErrorHandle(e.Error, "", dtpTransactiondate)
                                && DeCompressor.Execute(e.Result, out result)) {
                    List<Model.Institutionalsumm> lorecordSet = new List<Institutionalsumm>();
                    // Rows whose icContract is "0" count as un-prepaired and all other rows as
                    // prepaired. An empty or unmatched filter value keeps every row.
                    if (ccbodisplayfiltercrit != null && !string.IsNullOrWhiteSpace(Convert.ToString(ccbodisplayfiltercrit.EditValue)) && ccbodisplayfiltercrit.EditValue.Equals("Prepaired Contracts")) {
                        lorecordSet = (from p in result
                                       where p.icContract != "0"
                                       select p).ToList();
                    } else if (ccbodisplayfiltercrit != null && !string.IsNullOrWhiteSpace(Convert.ToString(ccbodisplayfiltercrit.EditValue)) && ccbodisplayfiltercrit.EditValue.Equals("Un-prepaired Contracts")) {
                        lorecordSet = (from p in result
                                       where p.icContract.Equals("0")
                                       select p).ToList();
                    } else {
                        lorecordSet = result;
                    }

                    result = new List<Institutionalsumm>();
                    // "Only Unexported" keeps only rows whose icSTPstatus is "N". Any other value
                    // keeps the filtered set unchanged.
                    if (ccboSTPcriterai != null && ccboSTPcriterai.EditValue != null && ccboSTPcriterai.EditValue.Equals("Only Unexported")) {
                        result = (from p in lorecordSet
                                  where p.icSTPstatus.Equals("N")
                                  select p).ToList();
                    } else {
                        result = lorecordSet;
                    }

                    // Rows from earlier replies are copied first and the new rows are appended. A
                    // fresh collection is then bound, so each reply extends the grid rather than
                    // replacing it.
                    List<Model.Institutionalsumm> DSmerge = new List<Model.Institutionalsumm>(loInstSumm);
                    DSmerge.AddRange(result);

                    loInstSumm = null;
                    loInstSumm = new ObservableCollection<Institutionalsumm>(DSmerge);
                    loInstSumm.OrderBy(p => p.icContract);
                    grConInstTradesummary.ItemsSource = loInstSumm;

                    // Rebinding resets the grid, so the focused and selected row is restored from
                    // CurrRowId.
                    grConInstTradesummary.View.FocusedRowHandle = CurrRowId;
                    grConInstTradesummary.SelectedItem = grConInstTradesummary.GetRow(CurrRowId);
                }

                // These steps run only after the last reply and only when rows exist.
                if (LnReccount == 0 && loInstSumm.Count > 0) {
                    myFlipper.StopTimer();
                    setRecordcount();
                    // The first row's exchange code drives setcontractparam.
                    String lcExchCode = Convert.ToString(grConInstTradesummary.GetCellValue(0, "icExchCode"));
                    setcontractparam(lcExchCode);
                    // Queuing Focus through the dispatcher lets it run after the current handler
                    // finishes updating the grid.
                    this.Dispatcher.BeginInvoke(() => {
                        grConInstTradesummary.Focus();
                    });

                    tcUseraction = String.Empty;
                    EnableDisableButtons(true, true);
                    EnableControls();
                    base.IsLoading = false;

                    // For this option name only, scrip codes of rows with a blank ISIN are
                    // reported.
                    if (tcOptionname == "britsmbreak1435") {
                        List<Institutionalsumm> loblankisin = new List<Institutionalsumm>();
                        loblankisin = (from p in loInstSumm
                                       where String.IsNullOrWhiteSpace(p.icIsincode)
                                       select p).ToList();

                        if (loblankisin.Count > 0) {
                            List<Institutionalsumm> loexchandscriprec = null;
                            // Grouping by exchange and scrip lists each pair once. Three blank
                            // rows for scrip A and one for B yield "A,B,", and the trailing comma
                            // is cut at the message.
                            var lorecordSet = loblankisin.GroupBy((Institutionalsumm x) => new { icExchCode = x.icExchCode, icScripcode = x.icScripcode })
                               .Select(y => new Institutionalsumm() { icExchCode = y.Key.icExchCode, icScripcode = y.Key.icScripcode });

                            loexchandscriprec = lorecordSet.ToList();
                            String loscripname = String.Empty;
                            foreach (Institutionalsumm objres in loexchandscriprec) {
                                loscripname = loscripname + objres.icScripcode + ",";
                            }

                            MessageHelper.Show("ISIN Code is Blank for Scrip " + loscripname.Substring(0, loscripname.Length - 1), "Refresh");
                            loexchandscriprec = null;
                        }
                        loblankisin = null;
                    }
                }

                // The handler is unsubscribed here, and the second flag passed to
                // EnableDisableButtons is false rather than true.
                if (LnReccount == 0 && loInstSumm.Count == 0) {
                    MessageHelper.Show("No Details for selected criteria", "Refresh", dtpTransactiondate);
                    locontract.GetInstitutionalsummaryCompleted -= new EventHandler<GetInstitutionalsummaryCompletedEventArgs>(locontract_GetInstitutionalsummaryCompleted);
                    myFlipper.StopTimer();
                    EnableDisableButtons(true, false);
                    EnableControls();
                    base.IsLoading = false;
                }
            } catch (Exception ex) {
                // Failures are logged with the method name, and the form is unlocked the same way
                // as in the empty case.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                base.IsLoading = false;
                EnableControls();
                EnableDisableButtons(true, false);
                myFlipper.StopTimer();
            }
        }

        #endregion "DB Events"

        #region "Required Members"

        public string GetTitle() {
            return "Institutional Transaction Details";
        }

        /// <summary>
        /// The transaction date picker also receives focus from the error and empty-result messages
        /// above.
        /// </summary>
        public Control DefaultFocusableControl {
            get { return dtpTransactiondate; }
        }

        #endregion "Required Members"
    }
}
