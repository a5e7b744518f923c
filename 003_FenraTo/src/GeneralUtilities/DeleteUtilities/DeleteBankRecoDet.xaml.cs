/*
 * Lets the user tick banks in a grid, give each a transaction type and a date range, and ask the
 * utility service to delete their bank reconciliation details. The constructor fills the
 * transaction-type list, wires the Save and Info actions and starts an asynchronous bank-list
 * fetch, whose completion handler fills lstBankName and binds it to the grid. Save sets tlCMS from
 * the checkbox and calls DeleteBankReco, which checks each selected row against its own dates and
 * the company's financial year and sends one asynchronous delete per valid row. lnRecordcount
 * counts the replies still awaited, and lcUseraction stays "U" until the last one arrives, pausing
 * the column editing rules meanwhile.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;

using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;

using AppControls;

using FenraTo;
using FenraTo.LDErrorWriter;
using FenraTo.UtilityServiceProxy;

using Model;

namespace FenraTo.GeneralUtilities.DeleteUtilities
{
    public partial class DeleteBankRecoDet : BaseControl, IBaseControl
    {
        /// <summary>
        /// Holds the latest service client; GetBankName and each delete request create a new one
        /// and overwrite this reference, so Dispose and the unsubscribe steps in the completion
        /// handlers act on the latest client only.
        /// </summary>
        UtilityServiceClient mClient = null;
        /// <summary>
        /// Rows shown in the grid; replaced when the bank list arrives, and updated in place with
        /// each row's Status after a delete.
        /// </summary>
        List<DeleteBankRecoDetSc> lstBankName = new List<DeleteBankRecoDetSc>();
        List<tblld> Ecode = null;
        private List<tbllds> lstShortcutInfo = null;
        private List<DeleteBankRecoDetSc> lstTemp = null;
        /// <summary>
        /// Replies still awaited. DeleteBankReco sets it to the number of ticked rows and subtracts
        /// one per row that fails validation; each reply subtracts one more. Example: 3 ticked, 1
        /// invalid gives 2, and the two replies take it to 1 and then 0.
        /// </summary>
        private int lnRecordcount = 0;
        /// <summary>
        /// Set in Save to the inverse of chkIsCMS and sent as the first argument of
        /// DeleteBankRecoAsync.
        /// </summary>
        private bool tlCMS = false;
        /// <summary>
        /// Value the next select-all click gives every row; it starts true and flips after each
        /// click, so clicks alternate between ticking and clearing all rows.
        /// </summary>
        bool SortingFlag = true;
        bool flag = false;
        /// <summary>
        /// Read once when the control is created, so a later change of CurrentCompany.Firmnumber is
        /// not seen here.
        /// </summary>
        string Firmnumber = CurrentCompany.Firmnumber;
        /// <summary>
        /// "U" while a save is in progress, empty otherwise; ColumnEnableDisable does nothing
        /// unless it is empty.
        /// </summary>
        private string lcUseraction = string.Empty;

        #region Constructor
        public DeleteBankRecoDet()
        {
            // Must come first, since the calls below use the named controls it creates.
            InitializeComponent();
            _CurrActionControl = ActControl;
            LoadData();
            ActionFunction();
            ShortCutBind();
            // The bank list arrives asynchronously, so the grid stays empty until
            // mClient_getBankmasterCompleted runs.
            GetBankName();
        }

        #endregion Constructor

        #region EventsRegion

        /// <summary>
        /// Re-applies the column editing rules, and when the edited row is no longer ticked clears
        /// its Status so a stale result is not shown.
        /// </summary>
        private void grVwDelBankRecon_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            ColumnEnableDisable();
            DeleteBankRecoDetSc lChild = ((RowEventArgs)e).Row as DeleteBankRecoDetSc;

            if (lChild != null)
            {
                if (!lChild.NSelect)
                {
                    lChild.Status = "";
                    // Setting ItemsSource to null and back to the same list makes the grid rebuild
                    // its rows from the list's current values; the same pattern is used after
                    // every change below.
                    grConDelBankRecon.ItemsSource = null;
                    grConDelBankRecon.ItemsSource = lstBankName;
                }
            }
            lChild = null;
        }

        private void grConDelBankRecon_CurrentItemChanged(object sender, CurrentItemChangedEventArgs e)
        {
            ColumnEnableDisable();
        }

        private void grVwDelBankRecon_ShowingEditor(object sender, EditorEventArgs e)
        {
            ColumnEnableDisable();
        }


        private void chkIsCMS_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // The request carries no argument; the checkbox value itself is read only in Save.
            GetBankName();
        }

        /// <summary>
        /// Ignores the checkbox's own state and uses SortingFlag instead; does nothing before the
        /// bank list has been set.
        /// </summary>
        private void chkSelectAll_checked(object sender, RoutedEventArgs e)
        {
            if (lstBankName != null)
            {
                lstBankName.ForEach(x => x.NSelect = SortingFlag);
                grConDelBankRecon.ItemsSource = null;
                grConDelBankRecon.ItemsSource = lstBankName;
                SortingFlag = !SortingFlag;
            }
        }

        private void BaseControl_KeyDown(object sender, KeyEventArgs e)
        {
            // A change of check state also reloads the bank list through
            // chkIsCMS_EditValueChanged.
            if (e.Key == Key.B)
                chkIsCMS.IsChecked = true;
            else if (e.Key == Key.C)
                chkIsCMS.IsChecked = false;
        }

        #endregion EventsRegion

        #region LD Common member implementation

        #region OtherMethodsRegion

        /// <summary>
        /// Reads the CMS flag from the tlCMS field. For each ticked row the checks stop at the
        /// first failure, which shows one message, marks the row Failed and lowers lnRecordcount,
        /// so only requests actually sent are counted.
        /// </summary>
        public void DeleteBankReco(bool b)
        {
            // Pushes a value still held in an open cell editor into its row, so a just-ticked box
            // or just-typed date is included.
            grVwDelBankRecon.CommitEditing();
            lstTemp = new List<DeleteBankRecoDetSc>();
            // The cast holds as long as only lstBankName is bound to the grid.
            List<DeleteBankRecoDetSc> llstLlds = (List<DeleteBankRecoDetSc>)grConDelBankRecon.ItemsSource;
            lstTemp = llstLlds.Where(x => x.NSelect == true).ToList();
            lnRecordcount = lstTemp.Count;
            // ParseExact needs the financial-year dates as day/month/year; any other form throws
            // here.
            DateTime lfromdate = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new CultureInfo("en-GB")).Date;
            DateTime ltodate = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new CultureInfo("en-GB")).Date;
            if (lstTemp != null)
            {
                if (lstTemp.Count > 0)
                {
                    foreach (var item in lstTemp)
                    {

                        if (item.StartDate > item.EndDate)
                        {
                            lnRecordcount = lnRecordcount - 1;
                            MessageHelper.Show("End Date should be greater than Start Date.");
                            item.Status = "Failed";
                        }

                        else if (item.TransactionType.Trim().ToUpper() != "ALL" && item.TransactionType.Trim().ToUpper() != "UNRECONCILED")
                        {
                            lnRecordcount = lnRecordcount - 1;
                            MessageHelper.Show("Select Proper Transaction Type.");
                            item.Status = "Failed";
                        }

                        else if (DateTime.Compare(lfromdate, item.StartDate.Date) > 0)
                        {
                            lnRecordcount = lnRecordcount - 1;
                            MessageHelper.Show("Start date does not fall within the dates specified in Setup Parameters", "Start Date problem");
                            item.Status = "Failed";
                        }

                        else if (DateTime.Compare(item.EndDate.Date, ltodate) > 0)
                        {
                            lnRecordcount = lnRecordcount - 1;
                            MessageHelper.Show("End date does not fall within the dates specified in Setup Parameters", "End Date problem");

                            item.Status = "Failed";
                        }

                        else
                        {

                            // Each valid row gets its own client and handler; the Oowncode passed
                            // last comes back as e.UserState, which the completion handler uses to
                            // find the row.
                            IsLoading = true;
                            mClient = ServiceFactory.CreateUtilityServiceClient();
                            mClient.DeleteBankRecoCompleted += new EventHandler<DeleteBankRecoCompletedEventArgs>(mClient_DeleteBankRecoCompleted);
                            mClient.DeleteBankRecoAsync(tlCMS, Firmnumber, item.Oowncode, item.TransactionType, item.StartDate, item.EndDate, item.Oowncode);
                        }
                    }
                }
                else
                {
                    // Reached when no row is ticked.
                    MessageHelper.Show("Select at least one Bank", "Error", grConDelBankRecon);
                }
            }
            else
                MessageHelper.Show("Select at least one Bank", "Error", grConDelBankRecon);
            lstTemp = null;

        }

        public void GetBankName()
        {
            IsLoading = true;

            mClient = ServiceFactory.CreateUtilityServiceClient();
            mClient.getBankmasterCompleted += new EventHandler<getBankmasterCompletedEventArgs>(mClient_getBankmasterCompleted);
            mClient.getBankmasterAsync(null);
        }

        /// <summary>
        /// Offers exactly the two values DeleteBankReco accepts; value and display both use Str1,
        /// so the stored value is the shown text.
        /// </summary>
        private void LoadData()
        {
            Ecode = new List<tblld>();
            Ecode.Add(new tblld { Str1 = "Unreconciled" });
            Ecode.Add(new tblld { Str1 = "All" });
            cbTransactionType.ValueMember = "Str1";
            cbTransactionType.DisplayMember = "Str1";
            cbTransactionType.ItemsSource = Ecode;
        }

        private void ActionFunction()
        {
            // The toolbar's Save and Info buttons call these methods.
            ActControl.SaveFunc = Save;
            ActControl.InfoFunc = Info_Click;
        }

        private bool Info_Click()
        {
            ShowShortcutKeyInfo = true;
            return true;
        }

        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save", STr4 = "CMSRECEIPTREQUEST" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
            lstShortcutInfo = null;
        }

        /// <summary>
        /// Clears every Status first so only this run's results show. True when chkIsCMS is
        /// unchecked or null. Returns true in every case.
        /// </summary>
        private bool Save()
        {
            lcUseraction = "U";

            lstBankName.ForEach(x => x.Status = "");
            if (chkIsCMS.IsChecked == true)
                tlCMS = false;
            else
                tlCMS = true;

            DeleteBankReco(tlCMS);
            // No request was sent, so no completion handler will clear lcUseraction; it is cleared
            // here instead.
            if (lnRecordcount <= 0)
                lcUseraction = string.Empty;
            return true;
        }


        /// <summary>
        /// Lets the transaction type and dates of the focused row be edited only when it is ticked;
        /// Convert.ToInt16 turns true into 1.
        /// </summary>
        public void ColumnEnableDisable()
        {
            try
            {
                if (string.IsNullOrWhiteSpace(lcUseraction) == true)
                {
                    if (grConDelBankRecon.View.FocusedRowHandle >= 0)
                    {
                        if (grConDelBankRecon.CurrentItem as DeleteBankRecoDetSc != null)
                        {
                            if (Convert.ToInt16((grConDelBankRecon.CurrentItem as DeleteBankRecoDetSc).NSelect).Equals(1))
                            {
                                gcTrntype.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                gcStartDate.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                gcEndDate.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            }
                            else
                            {
                                gcTrntype.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                gcStartDate.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                gcEndDate.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
            }
        }
        #endregion OtherMethodsRegion

        #region MethodInvocationCompletedRegion
        void mClient_getBankmasterCompleted(object sender, getBankmasterCompletedEventArgs e)
        {
            // Detaches first, so a later reload with a new client does not call this handler
            // twice.
            mClient.getBankmasterCompleted -= new EventHandler<getBankmasterCompletedEventArgs>(mClient_getBankmasterCompleted);
            IsLoading = false;
            try
            {
                lstBankName = new List<DeleteBankRecoDetSc>();
                // When either check fails the grid keeps its previous ItemsSource and Save keeps
                // its state.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out lstBankName, true, "", ""))
                {

                    // The first RoleButton entry decides whether Save is enabled.
                    var lButnEnbl = Convert.ToBoolean(e.RoleButton[0]);

                    grConDelBankRecon.ItemsSource = null;
                    grConDelBankRecon.ItemsSource = lstBankName;
                    // Queued on the dispatcher so it runs after this handler returns, once the
                    // rebinding has been processed.
                    Dispatcher.BeginInvoke(() =>
                    {
                        grVwDelBankRecon.ShowEditor("colSelect");
                    });
                    ActControl.EnableButton(ButtonType.Save, lButnEnbl);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
            }
        }

        /// <summary>
        /// Each reply lowers lnRecordcount and writes e.Result, or the error text, into the Status
        /// of each row whose Oowncode matches e.UserState.
        /// </summary>
        void mClient_DeleteBankRecoCompleted(object sender, DeleteBankRecoCompletedEventArgs e)
        {
            try
            {
                lnRecordcount = lnRecordcount - 1;
                // A reply that takes the count below zero changes nothing.
                if (lnRecordcount >= 0)
                {
                    foreach (var item in lstBankName)
                    {
                        if (item.Oowncode == Convert.ToString(e.UserState))
                        {
                            if (e.Error == null)
                                item.Status = e.Result;
                            else
                                item.Status = Convert.ToString(e.Error);
                        }
                    }
                    grConDelBankRecon.ItemsSource = null;
                    grConDelBankRecon.ItemsSource = lstBankName;
                    // Last reply: ends loading, re-enables the column rules and detaches the
                    // handler from the latest client.
                    if (lnRecordcount == 0)
                    {
                        IsLoading = false;
                        lcUseraction = string.Empty;
                        mClient.DeleteBankRecoCompleted -= new EventHandler<DeleteBankRecoCompletedEventArgs>(mClient_DeleteBankRecoCompleted);
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
            }
        }

        #endregion MethodInvocationCompletedRegion
        #endregion

        #region IBaseControl Members

        public string GetTitle()
        {
            return "Delete Bank Reconciliation Details";
        }

        public Control DefaultFocusableControl
        {
            // The grid takes the focus when the control opens.
            get { return grConDelBankRecon; }
        }

        #endregion IBaseControl Members

        #region IDisposable Members

        public void Dispose()
        {

            //Service
            if (mClient != null)
            {
                // Only the latest client is aborted and detached; see mClient.
                mClient.Abort();
                mClient.getBankmasterCompleted -= new EventHandler<getBankmasterCompletedEventArgs>(mClient_getBankmasterCompleted);
                mClient.DeleteBankRecoCompleted -= new EventHandler<DeleteBankRecoCompletedEventArgs>(mClient_DeleteBankRecoCompleted);
                mClient = null;
            }

            //Events
            grVwDelBankRecon.CellValueChanged -= new CellValueChangedEventHandler(grVwDelBankRecon_CellValueChanged);
            grConDelBankRecon.CurrentItemChanged -= new CurrentItemChangedEventHandler(grConDelBankRecon_CurrentItemChanged);
            grVwDelBankRecon.ShownEditor -= new EditorEventHandler(grVwDelBankRecon_ShowingEditor);
            chkIsCMS.EditValueChanged -= new EditValueChangedEventHandler(chkIsCMS_EditValueChanged);
            baseCtrl.KeyDown -= new KeyEventHandler(BaseControl_KeyDown);

            Firmnumber = null;
            lcUseraction = null;
            lstBankName = null;
            Ecode = null;
            lstShortcutInfo = null;
            lstTemp = null;
            // Drops references to the data and named controls so the closed control holds as
            // little as possible.
            this.DataContext = null;
            this.MainLayout = null;
            this.Content = null;
            this.chkIsCMS = null;
            this.ActControl = null;
            this.grConDelBankRecon = null;
            this.colSelect = null;
            this.gcBankcode = null;
            this.gcBankname = null;
            this.gcTrntype = null;
            this.cbTransactionType = null;
            this.gcStartDate = null;
            this.gcEndDate = null;
            this.EndDate = null;
            this.gcStatus = null;
            this.grVwDelBankRecon = null;
            _CurrActionControl = null;
        }
        #endregion
    }

}
