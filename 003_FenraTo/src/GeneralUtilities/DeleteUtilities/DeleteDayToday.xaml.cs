/*
 * Loads a range of day data rows from the utility service and deletes the rows the user ticks.
 * Refresh checks the terminal, a settlement span of at most five days and the company date range.
 * It then fetches rows by firm number and option into mTransactionDet, which the grid binds to. Ok
 * asks for confirmation, gathers the ticked rows, turns the chosen transaction type into a short
 * code and sends rows, session date, terminal and code to the service. The returned rows, each
 * with its own status, replace the list. mcUact records the stage reached, and Ok sends nothing
 * until a Refresh has set it.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using FenraTo;
using FenraTo.LDErrorWriter;
using FenraTo.UtilityServiceProxy;
using Model;
using DevExpress.Utils;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;

namespace FenraTo.GeneralUtilities.DeleteUtilities
{
    public partial class DeleteDayToDay : BaseControl, IBaseControl
    {
        /// <summary>
        /// Service client; a new one is created for each fetch or delete call, and its completion
        /// handler is detached once that call finishes.
        /// </summary>
        private UtilityServiceClient mClient = null;
        /// <summary>
        /// Rows shown in the grid. The fetch fills it through DeCompressor.Execute, and the delete
        /// result replaces it.
        /// </summary>
        private List<tblDeleteDay> mTransactionDet = null;
        List<DeleteDayParam> lcSql = null;
        private List<DeleteTrType> mTrType = null;
        private List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Number of ticked rows in the last delete request; zero means nothing is sent.
        /// </summary>
        private int mnTotalrecs = 0;
        private int lnreccount = 0;
        /// <summary>
        /// Action stage: "R" once a refresh has started, "U" once a delete has started, empty
        /// before any refresh.
        /// </summary>
        private string mcUact = string.Empty;
        private string lcError = string.Empty;
        /// <summary>
        /// Passed to the fetch call, and also decides whether FillCombo adds the two extra
        /// transaction types.
        /// </summary>
        private string gcoption = string.Empty;
        private string lcTransactionType = string.Empty;
        private string lcGroup = string.Empty;
        private string lcexch = string.Empty, lcstr = string.Empty, lcgroupcode = string.Empty;
        public DeleteDayToDay()
        {
            // InitializeComponent must run first, because every later step reads or sets the named
            // controls.
            InitializeComponent();
            _CurrActionControl = btnBasic;
            this.ShortCutBind();
            // Wires the toolbar delegates and disables Ok, so no delete can start before data is
            // loaded.
            this.Actionfunction();
            this.FillCombo();
            // Both dates start at today and the whole terminal is selected, which leaves the
            // terminal box locked and empty.
            this.SetRecord();
        }
        #region IBaseControl

        public string GetTitle()
        {
            return "Delete Day Data";
        }
        public Control DefaultFocusableControl
        {
            get { return ddpsettlementfromdt; }
        }

        #endregion
        #region Event

        private void chkEntireTerminal_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // Unticking opens the terminal box for input. Ticking locks it and clears it, so a
            // terminal number from earlier is not left in place while the whole terminal is
            // selected.
            if ((bool)e.NewValue == false)
            {
                ctxtterminal.IsReadOnly = false;
            }
            else
            {
                ctxtterminal.IsReadOnly = true;
                ctxtterminal.Text = string.Empty;
            }
        }

        private void nchkSelectAll_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // Ticking selects every visible row, but only after a refresh has run and the grid has
            // a source. Any other case, including unticking, clears the selection on every visible
            // row.
            if ((bool)e.NewValue==true && grConTrDetails.ItemsSource != null && !string.IsNullOrWhiteSpace(mcUact))
            {
                foreach (var lnitem in grConTrDetails.VisibleItems)
                {
                    var lnitems = (tblDeleteDay)lnitem;
                    lnitems._NSEL = true;
                }
            }
            else
            {
                foreach (var lnitem in grConTrDetails.VisibleItems)
                {
                    var lnitems = (tblDeleteDay)lnitem;
                    lnitems._NSEL = false;
                }
            }
            // Setting the source to null and back makes the grid rebind and redraw the changed
            // _NSEL values.
            grConTrDetails.ItemsSource = null;
            grConTrDetails.ItemsSource = mTransactionDet;
        }

        private void CcboTransactionType_KeyDown(object sender, KeyEventArgs e)
        {
            // Space opens the dropdown unless the combo is locked during a delete. Tab clears the
            // grid, so a new type must be refreshed before Ok can act on it.
            if (e.Key == Key.Space && !CcboTransactionType.IsReadOnly)
            {
                CcboTransactionType.ShowPopup();
            }
            else if (e.Key == Key.Tab)
            {
                ClearData();
            }
        }

        private void ddpsettlementfromdt_keydown(object sender, KeyEventArgs e)
        {
            try
            {
                // Any key in the from date moves the grid cursor to the first column and item. A
                // failure, for example when the grid has no columns yet, is only logged.
                grConTrDetails.CurrentColumn = grConTrDetails.Columns[0];
                grConTrDetails.CurrentItem = 0;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void ddpsettlementtodt_keydown(object sender, KeyEventArgs e)
        {
            // Any key in the to date drops the loaded rows and disables Ok, because they may no
            // longer match the range.
            ClearData();
        }
        private void grVwTrDetails_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            try
            {
                // While the grid has no source, the edited column is made read-only and the change
                // goes no further.
                if (grConTrDetails.ItemsSource == null)
                {
                    e.Column.AllowEditing = DefaultBoolean.False;
                    return;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion
        #region Action

        private void btnBasic_RefreshClick()
        {
            lcError = string.Empty;
            try
            {
                mcUact = string.Empty;
                // A terminal number is needed only when the whole terminal is not selected.
                if (chkEntireTerminal.IsChecked == false)
                {
                    bool lbTerminal = string.IsNullOrEmpty(ctxtterminal.Text);
                    if (lbTerminal)
                    {
                        MessageHelper.Show("Terminal # cannot be Left Empty", "", ctxtterminal);
                        return;
                    }
                }

                if (string.IsNullOrWhiteSpace(ddpsettlementfromdt.Text))
                {
                    MessageHelper.Show("Settlement From date cannot be blank", "Settlement From Date", ddpsettlementfromdt);
                    return;
                }

                if (string.IsNullOrWhiteSpace(ddpsettlementtodt.Text))
                {
                    MessageHelper.Show("Settlement End date cannot be blank", "Settlement End Date", ddpsettlementtodt);
                    return;
                }
                // A positive Compare result means the from date falls after the to date.
                int DateV = DateTime.Compare(ddpsettlementfromdt.DateTime, ddpsettlementtodt.DateTime);
                if (DateV > 0)
                {
                    MessageHelper.Show("Settlement From Date is greater than To Date", "Settlement From Date", ddpsettlementfromdt);
                    return;
                }

                TimeSpan ts1 = ddpsettlementtodt.DateTime - ddpsettlementfromdt.DateTime;
                // Spans longer than five days are refused: the 1st to the 6th (5.0 days) passes,
                // but the 1st to the 7th (6.0 days) is rejected.
                if (ts1.TotalDays > 5)
                {
                    MessageHelper.Show("Settlement From date must be atleast 5 days earlier", "Settlement From Date Problem", ddpsettlementfromdt);
                    return;
                }
                // The range must also pass Helper.DateCheck against the company's start and end
                // dates; a false result stops here with no service call.
                if (!Helper.DateCheck(ddpsettlementfromdt, ddpsettlementtodt, CurrentCompany.Startdate, CurrentCompany.Enddate, null, true)) return;
                IsLoading = true;
                if (!String.IsNullOrWhiteSpace(mcUact))
                {
                    return;
                }

                // Marks the refresh stage before the async fetch starts; Select All and Ok need
                // this value to be non-empty.
                mcUact = "R";
                Refreshdata();
            }
            catch (Exception ex)
            {
                // Any exception is logged and the busy state is cleared, so the form does not stay
                // in loading mode.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
            }
            if (!string.IsNullOrWhiteSpace(lcError))
            {
                MessageHelper.Show(lcError.Substring(1, lcError.Length - 1)); IsLoading = false;
            }

        }

        private void btnBasic_OkClick()
        {
            try
            {
                // Clears earlier status text and rebinds, so the grid shows no old results while
                // the user confirms.
                foreach (var lstlist in mTransactionDet)
                    lstlist.STATUS = string.Empty;
                grConTrDetails.ItemsSource = null;
                grConTrDetails.ItemsSource = mTransactionDet;
                lcTransactionType = string.Empty;
                if (MessageHelper.Show("Do you want to Delete selected Transactions? ", "Delete",MsgBoxBtnType.YesNo) == AppControls.ErrorWindow.Result.Yes)
                {
                    // Stops when no refresh has set mcUact, even after the user confirms.
                    if (string.IsNullOrWhiteSpace(mcUact))
                    {
                        return;
                    }
                    mcUact = "U";
                    IsLoading = true;
                    lcGroup = string.Empty;
                    mTransactionDet = (List<tblDeleteDay>)grConTrDetails.ItemsSource;
                    // Only rows with _NSEL ticked are sent; mnTotalrecs keeps their count.
                    var result = mTransactionDet.Where(x => x._NSEL.Equals(true)).ToList();
                    mnTotalrecs = result.Count;

                    if (mnTotalrecs > 0)
                    {
                        // Locks dates, type and the terminal tick until the service replies; the
                        // completion handler unlocks them.
                        EnableDisableControl(true);
                        // Normal and Custodian become their first letter, "N" and "C". Other types
                        // become their first two letters in upper case: "B/F" gives "B/",
                        // "Exercise" gives "EX". "All" would give "AL", so the next line sets it
                        // back to "All".
                        lcTransactionType = (CcboTransactionType.DisplayText == "Normal" || CcboTransactionType.DisplayText == "Custodian") ? CcboTransactionType.DisplayText.Substring(0, 1) : CcboTransactionType.DisplayText.Substring(0, 2).ToUpper();
                        if (CcboTransactionType.DisplayText == "All") lcTransactionType = "All";
                        mClient = ServiceFactory.CreateUtilityServiceClient();
                        lcSql = new List<DeleteDayParam>();
                        // The session date comes from the first ten characters of the first ticked
                        // row's _OPDATE, which must read as dd/MM/yyyy. Any other form throws, and
                        // the catch below logs it and unlocks the inputs.
                        DateTime lcsessiondate = DateTime.ParseExact(Convert.ToString(result[0]._OPDATE).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        // The handler is attached before the async call starts, so the completion
                        // cannot arrive with no handler attached.
                        mClient.ExProcDelDayDataCompleted += new EventHandler<ExProcDelDayDataCompletedEventArgs>(mClient_ExProcDelDayDataCompleted);
                        mClient.ExProcDelDayDataAsync(result, lcsessiondate, ctxtterminal.Text, lcTransactionType, null);
                    }
                    else
                    {
                        MessageHelper.Show("No Data is selected for Deletion");
                        IsLoading = false;
                    }
                }
            }
            catch (Exception ex)
            {
                // On failure the cursor is reset, the error is logged and shown, and the inputs
                // are unlocked so the user can try again.
                this.Cursor = Cursors.Arrow;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
                EnableDisableControl(false);
                MessageHelper.Show(ex.Message);
            }
        }
        #endregion
       
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            // Two shortcut entries fill the help grid; only the Ok entry carries a fourth value.
            lstShortcutInfo.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = "SAUDADELETE" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        private void Actionfunction()
        {
            // Each toolbar delegate runs its action and returns true whatever the action did.
            btnBasic.RefreshFunc = delegate
            {
                btnBasic_RefreshClick();
                return true;
            };

            btnBasic.OkFunc = delegate
            {
                btnBasic_OkClick();
                return true;
            };
            btnBasic.InfoFunc = delegate
            {
                btnBasic_Info();
                return true;
            };
            btnBasic.EnableButton(ButtonType.Ok, false);
        }

        #region Function

        private void btnBasic_Info()
        {
            ShowShortcutKeyInfo = true;
        }

        private void ClearData()
        {
            // Disables Ok, enables Refresh and empties the grid, so a fresh refresh is needed
            // before a delete.
            EnabledisableButtons(false, true);
            grConTrDetails.ItemsSource = null;
            grConTrDetails.RefreshData();
            grConTrDetails.ItemsSource = null;

        }

        private void FillCombo()
        {
            mTrType = new List<DeleteTrType>();
            mTrType.Add(new DeleteTrType() { TrType = "Normal" });
            mTrType.Add(new DeleteTrType() { TrType = "Custodian" });
            mTrType.Add(new DeleteTrType() { TrType = "AS" });
            mTrType.Add(new DeleteTrType() { TrType = "EX" });
            mTrType.Add(new DeleteTrType() { TrType = "B/F" });
            mTrType.Add(new DeleteTrType() { TrType = "All" });
            // Exercise and Assign are offered only when gcoption equals this exact value;
            // otherwise the list has six entries.
            if (gcoption == "DeleteaDay699")
            {
                mTrType.Add(new DeleteTrType() { TrType = "Exercise" });
                mTrType.Add(new DeleteTrType() { TrType = "Assign" });
            }

            CcboTransactionType.ValueMember = "TrType"; CcboTransactionType.DisplayMember = "TrType";
            // Index 0 selects "Normal" as the default type.
            CcboTransactionType.ItemsSource = mTrType; CcboTransactionType.SelectedIndex = 0;
        }
        private void Setstatus(string lcExchGrpVallan, string lcError)
        {
            int lnIndex = 0;
            int lnVallan = 0;
            tblDeleteDay lctrdet = null;
            lnIndex = lcExchGrpVallan.IndexOf(",", 0);
            lcexch = lcExchGrpVallan.Substring(0, lnIndex);
            lcstr = lcExchGrpVallan.Substring(lnIndex + 1, lcExchGrpVallan.Length - (lnIndex + 1));
            lnIndex = lcstr.IndexOf(",", 0);
            lnVallan = Convert.ToInt32(Convert.ToInt32(lcstr.Substring(0, lnIndex)));
            lcgroupcode = lcstr.Substring(lnIndex + 1, lcstr.Length - (lnIndex + 1));
            lctrdet = mTransactionDet.Where(obj => obj._VALLAN == lnVallan && obj._EXCHCODE == lcexch && obj._GROUPCODE == lcgroupcode).SingleOrDefault();
            if (lctrdet != null)
                if (lcError == null)
                {
                    lctrdet.STATUS += " Deleted Successfully";
                }
                else { lctrdet.STATUS += lcError; }
            grConTrDetails.ItemsSource = null;
            grConTrDetails.ItemsSource = mTransactionDet;
        }
        private void EnableDisableControl(bool lbBool)
        {
            // true locks the input controls during a delete; false unlocks them.
            ddpsettlementfromdt.IsReadOnly = lbBool;
            ddpsettlementtodt.IsReadOnly = lbBool;
            CcboTransactionType.IsReadOnly = lbBool;
            chkEntireTerminal.IsReadOnly = lbBool;
        }

        private void EnabledisableButtons(bool lbOk, bool lbRefresh)
        {
            btnBasic.EnableButton(ButtonType.Ok, lbOk);
            btnBasic.EnableButton(ButtonType.Refresh, lbRefresh);
        }

        private void Refreshdata()
        {
            // Each refresh gets a new client, and its handler is detached when the reply arrives.
            mClient = ServiceFactory.CreateUtilityServiceClient();
            mClient.getDeletDayDataCompleted += new EventHandler<getDeletDayDataCompletedEventArgs>(mClient_getDeletDayDataCompleted);
            // The date text goes through Helper.year4Dig before it is parsed as dd/MM/yyyy in
            // en-GB, so the text must match that pattern or ParseExact throws.
            DateTime lcfromdate = DateTime.ParseExact(Helper.year4Dig(ddpsettlementfromdt.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime lctodate = DateTime.ParseExact(Helper.year4Dig(ddpsettlementtodt.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            mClient.getDeletDayDataAsync(CurrentCompany.Firmnumber, gcoption, lcfromdate, lctodate, null);
        }
        private void SetRecord()
        {
            ddpsettlementtodt.DateTime = System.DateTime.Now;
            ddpsettlementfromdt.DateTime = System.DateTime.Now;
            ctxtterminal.IsReadOnly = true;
            chkEntireTerminal.IsChecked = true;
            mcUact = string.Empty;
            mTransactionDet = new List<tblDeleteDay>();
            mTrType = new List<DeleteTrType>();
        }
        #endregion

        #region Events

        private void mClient_getDeletDayDataCompleted(object sender, getDeletDayDataCompletedEventArgs e)
        {
            try
            {
                // The handler is detached before anything else, so a later refresh on a new client
                // does not fire it again.
                mClient.getDeletDayDataCompleted -= mClient_getDeletDayDataCompleted;
                IsLoading = false;
                // Rows are taken only when DeCompressor reports no error and Execute succeeds;
                // Execute writes the unpacked rows into mTransactionDet.
                if (DeCompressor.ErrorHandle(e.Error, String.Empty, null, String.Empty) && DeCompressor.Execute(e.Result, out mTransactionDet, true))
                {
                    if (mTransactionDet.Count > 0)
                    {
                        grConTrDetails.ItemsSource = mTransactionDet;
                        // Once rows are loaded, Ok is enabled and Refresh disabled, so the next
                        // step is a delete.
                        EnabledisableButtons(true, false);
                        // BeginInvoke delays the focus change until after the current dispatcher
                        // work, when the grid has its new rows.
                        this.Dispatcher.BeginInvoke(() =>
                        {
                            grConTrDetails.Focus();
                        });
                    }
                }
                // With no rows bound, the inputs are unlocked, only Refresh stays enabled and
                // focus goes back to the from date.
                if (grConTrDetails.ItemsSource == null)
                {
                    EnableDisableControl(false);
                    EnabledisableButtons(false, true);
                    this.Dispatcher.BeginInvoke(() =>
                        {
                            ddpsettlementfromdt.Focus();
                        });
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                // A failed reply leaves the form in the same state as an empty one: inputs
                // unlocked, Refresh enabled, focus on the from date.
                this.Dispatcher.BeginInvoke(() =>
                {
                    ddpsettlementfromdt.Focus();
                });
                EnableDisableControl(false);
                EnabledisableButtons(false, true);
            }
        }

        private void mClient_ExProcDelDayDataCompleted(object sender, ExProcDelDayDataCompletedEventArgs e)
        {
            // The form is unlocked and both buttons enabled before the result is read, so an error
            // reply still leaves the form usable.
            mClient.ExProcDelDayDataCompleted -= mClient_ExProcDelDayDataCompleted;
            EnableDisableControl(false);
            EnabledisableButtons(true, true);
            IsLoading = false;
            try
            {
                // The list is replaced only when there is no error and at least one row comes
                // back; otherwise the grid keeps the rows it had.
                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && e.Result != null && e.Result.Count > 0)
                {
                    // The grid shows the returned list, and mTransactionDet holds the same rows.
                    mTransactionDet = e.Result.ToList();
                    grConTrDetails.ItemsSource = mTransactionDet;
                    // Each returned row carries its own outcome in the status column, and this
                    // prompt points the user there.
                    MessageHelper.Show("Status column is updated in Grid. Please Check");
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
            }
        }

        #endregion

        #region IDisposable Members

        public void Dispose()
        {
            // Aborts any call still running and detaches both completion handlers, so a late reply
            // does not reach this disposed control.
            if (mClient != null)
            {
                mClient.Abort();
                mClient.ExProcDelDayDataCompleted -= mClient_ExProcDelDayDataCompleted;
                mClient.getDeletDayDataCompleted -= mClient_getDeletDayDataCompleted;
                mClient = null;
            }
            // Detaches the control event handlers wired to this instance, then clears the lists
            // and drops references to strings and named elements.
            CcboTransactionType.KeyDown -= CcboTransactionType_KeyDown;
            ddpsettlementfromdt.KeyDown -= ddpsettlementfromdt_keydown;
            ddpsettlementtodt.KeyDown -= ddpsettlementtodt_keydown;
            chkEntireTerminal.EditValueChanged -= chkEntireTerminal_EditValueChanged;
            grVwTrDetails.CellValueChanging -= grVwTrDetails_CellValueChanging;
            grConTrDetails.ItemsSource = null;
            if (mTransactionDet != null)
                mTransactionDet.Clear();
            mTransactionDet = null;
            if (mTrType != null)
                mTrType.Clear();
            mTrType = null;
            if (lcSql != null)
                lcSql.Clear();
            lcSql = null;
            if (lstShortcutInfo != null)
                lstShortcutInfo.Clear();
            lstShortcutInfo = null;
            mcUact = null;
            lcError = null;
            gcoption = null;
            lcTransactionType = null;
            lcGroup = null;
            lcexch = null; lcstr = null; lcgroupcode = null;
            grpMainlayout = null;
            gettlementdetails = null;
            lblsettlementfromdt = null;
            ddpsettlementfromdt = null;
            lblsettlementtodt = null;
            ddpsettlementtodt = null;
            grpterminaldetails = null;
            chkEntireTerminal = null;
            lblterminal = null;
            ctxtterminal = null;
            grpTransactionType = null;
            lblTransactionType = null;
            CcboTransactionType = null;
            grpButton = null;
            btnBasic = null;
            grConTrDetails = null;
            Select = null;
            gcStatus = null;
            grVwTrDetails = null;
        }
        #endregion

    }
}
