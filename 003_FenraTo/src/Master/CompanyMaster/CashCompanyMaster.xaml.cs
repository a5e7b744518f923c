/*
 * Maintains cash company master records: it loads, displays, adds, edits, deletes, searches,
 * browses, prints and exports them through asynchronous service calls. Each operation creates a
 * new client from ServiceFactory, attaches a completion handler and starts an Async call. The
 * completion handlers unpack a compressed ListContainer list and fill form controls, the exchange
 * grid or a search window. The crud lambdas set CurrCRUDState before they call the button
 * handlers, because the details, update and Assign code all branch on that state.
 * loCashCompanyHeader keeps the latest view result and decides whether browse and export reuse it
 * or fetch again.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.IO;

using AppControls;
using FenraTo.MasterProxy;
using FenraTo.ReportDataProxy;

using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Docking;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.Printing;
using Model;
using System.Reflection;
using DevExpress.Xpf.Core;
using System.IO.Compression;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.DataPager;
using DevExpress.Xpf.PdfViewer;
using FenraTo.LDErrorWriter;
using TalteTra;
using FenraTo;
using FenraTo.Web.Reports;

namespace FenraTo.Master.CompanyMaster
{
    public partial class CashCompanyMaster : BaseControl,IBaseControl
    {
        /// <summary>
        /// Hosts the print-options dialog while it is open. dxBillPrint_Closed sets it back to
        /// null, so only code that runs while the dialog is open can use it.
        /// </summary>
        BaseDXWindow dxWindow = null;
        /// <summary>
        /// Replaced by the sender when OK is clicked. The report completion handler later reads the
        /// range and Uds values from it, so it must keep those values until the report data
        /// returns.
        /// </summary>
        PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        public App app = (App)Application.Current;
        string p_Error = string.Empty;
        /// <summary>
        /// Replaced by a new SearchBox for each browse and export. SearchColumnGenerator also calls
        /// its Generate method to build columns into mSearchBox's grid, so it must never be null.
        /// </summary>
        SearchBox mBrowseBox = new SearchBox();
        /// <summary>
        /// Shared by the account search and the Uds selection of the print dialog. The two flows
        /// swap its SearchDone, Closed and RadioButtonChecked handlers.
        /// </summary>
        LDSearchWindow mSearchBox = new LDSearchWindow();
        /// <summary>
        /// Holds the rows from the most recent view response. A count of one means a single record
        /// is shown; more than one means the full list is cached for browse or Excel.
        /// </summary>
        private List<GetCashCompanyMaster> loCashCompanyHeader;
        BillPrintOption usrReportCashCompanyMaster = null;
        /// <summary>
        /// One-based pager positions. The cancel path resets ln_RecNo to 1 and the browse
        /// double-click sets both to the chosen record number.
        /// </summary>
        private int? ln_RecNo = 1,CurrentRecordNumber = 1;
        /// <summary>
        /// Total record count reported by the service (vCount). Only a "Normal" response uses it to
        /// size the pager.
        /// </summary>
        private int ln_MaxRecNo = 0;
        private string lcFirmumber = string.Empty, lcFinancialYear = string.Empty, lcInternalCode = string.Empty;
        private string lcAccountGroupCode = string.Empty, lcBranchCode = string.Empty, OptionCalledFor = string.Empty;
        private string lcAnalystCode = string.Empty, lcSegmentdetail = string.Empty;
        private int lnSectorCode = 0;
        /// <summary>
        /// CurrCRUDState holds "Inserted", "Updated", "Deleted" or "Print", and Assign sends its
        /// first letter to the service. Assign calls Substring(0,1) on it, so it must be non-empty
        /// before any save or delete.
        /// </summary>
        private string lcOowncode = String.Empty, CurrCRUDState = String.Empty;
        /// <summary>
        /// Counts detail responses, so role-based button rights are read from the first response
        /// only.
        /// </summary>
        private int lnFormLoaded = 0;
        /// <summary>
        /// Pipe-separated column specs that SearchColumnGenerator fills and hands to Generate.
        /// Entries are matched by position across the strings.
        /// </summary>
        string lcSearchCode = string.Empty, FieldHeader = string.Empty, FieldName = string.Empty, ColumnVisible = string.Empty;
        string ColumnWidth = string.Empty, DataType = string.Empty, ColumnSummary = string.Empty, lcOwnCd = String.Empty;
        /// <summary>
        /// Filter clause and the radio-button label most recently chosen in the Uds search window.
        /// </summary>
        string tcMainstring = string.Empty, lcFilter = string.Empty;

        /// <summary>
        /// Reassigned before each service call. Every completion handler detaches itself from
        /// whatever client this field refers to when it runs.
        /// </summary>
        MasterServiceClient mClient = null;
        MyServiceClient mDos = null;
        List<string> RolesDet = new List<string>();
        /// <summary>
        /// The account-search row picked in the search window; its COMPANYCODE drives a quick
        /// search.
        /// </summary>
        GetCashCompanySearch obj1 = null;
        List<ListContainer> mListContainer = null;
        List<GetCashCompanySearch> ListSearchComp = null;
        /// <summary>
        /// The browse row picked by double-click; its NRECORDNO moves the pager to that record.
        /// </summary>
        GetCashCompanyMaster objdeab = null;
        

        /// <summary>
        /// Builds the form. It asks for the lookup lists (sectors, analysts, exchanges) first, then
        /// wires the search window, shortcut list and search columns. FillRecords("Normal") then
        /// loads the first record and the record count, and the crud bindings are set up last.
        /// CurrCRUDState is still empty at this point, so the details response only fills lookups
        /// and does not switch to edit mode.
        /// </summary>
        public CashCompanyMaster()
        {
            InitializeComponent();
            this.AllowMultipleInstance = false;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetCashCompanyMasterDetailsCompleted += new EventHandler<GetCashCompanyMasterDetailsCompletedEventArgs>(mCashCoDtls_GetCashCompanyMasterDetailsCompleted);
            mClient.GetCashCompanyMasterDetailsAsync(null);
            mSearchBox.Closed += new EventHandler(mSearchBox_Closed);
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            ShortCutBind();
            ClearControls();
            SearchColumnGenerator();
            FillRecords("Normal");
            MyControlManager.SetIsRequired(ctxtCompanyCode, true);
            MyControlManager.SetIsRequired(ctxtTelnoFen, true);
            MyControlManager.SetIsRequired(ntxtFaceValue, true);
            MyControlManager.SetIsRequired(ntxtMarketLot, true);
            CrudAction();
            
        }
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Connects the crud toolbar to this form. Add, Edit, Delete and Print set CurrCRUDState
        /// before they call their handlers, because
        /// mCashCoDtls_GetCashCompanyMasterDetailsCompleted,
        /// mClient_CashCompanyMasterUpdateCompleted and Assign all read it. Save and validation do
        /// not change the state, so Save sends whichever of Insert or Update was started last.
        /// </summary>
        private void CrudAction()
        {
             _CurrCRUDControl = crud;
            crud.control = this.ctxtTelnoFen;
             crud.AddFunc = () => { CurrCRUDState = "Inserted"; btnAdd_Click(null, null); return true; };
             crud.EditFunc = () => { CurrCRUDState = "Updated"; btnEdit_Click(null, null); return true; };
             crud.DeleteFunc = () => { CurrCRUDState = "Deleted"; btnDelete_Click(null, null); return true; };
             crud.ValidateFunc = () => ValidateControls();
             crud.SaveFunc = () => { btnSave_Click(null, null); return true; };
             crud.PrintFunc = () => { CurrCRUDState = "Print"; btnPrnt_Click(null, null); return true; };
             crud.ExcelFunc = () => { btnExcel_Click(null, null); return true; };
             crud.SearchFunc = () => { btnFind_Click(null, null); return true; };
             crud.BrowseFunc = () => { btnBrws_Click(null, null); return true; };
             crud.InfoFunc = () => { InfoClick(); return true; };
             // Cancel reloads the first record in read-only mode and returns the pager to record
             // 1, discarding whatever was typed.
             crud.CancelFunc = () =>
             {
                 FillRecords("Normal");
                 EnableDisableControls(true);
                 ln_RecNo = 1;
                 myPager._CurrRec = 1;
                 myPager.IsEnabled = true;
                 return true;
             };

        }
        /// <summary>
        /// Sets ShowShortcutKeyInfo so the shortcut grid filled by ShortCutBind is shown.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Closes the window and turns the pager back on after a search is abandoned.
        /// </summary>
        private void mSearchBox_Closed(object sender, EventArgs e)
        {
            mSearchBox.Close();
            myPager.IsEnabled = true;
        }
        /// <summary>
        /// When the user confirms a row, it looks the record up by that row's trimmed company code
        /// in quick-search mode. The view completion then moves the pager to the record number the
        /// service returns.
        /// </summary>
        private void mSearchBox_SearchDone(bool completedWork)
        {
            if (completedWork)
            {
                obj1 = mSearchBox.GridControl.SelectedItem as GetCashCompanySearch;
                if (obj1 != null)
                {
                    lcSearchCode = obj1.COMPANYCODE.Trim();
                    FetchingRecord(0, true, lcSearchCode, true);
                    myPager.IsEnabled = true;
                }
                mSearchBox.Hide();
            }
        }

        /// <summary>
        /// Runs a server-side search for the letter tab the user picked. "All" sends no filter.
        /// "0-9" keeps Fibsacct values whose first character has an ASCII code outside 65..90
        /// (A-Z). Any other label becomes a prefix LIKE with single quotes doubled, so "B" becomes
        /// " and Company.Fibsacct like 'B%' ". The labels "Refresh" and "Confirm" start no search
        /// here.
        /// </summary>
        private void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            mClient = ServiceFactory.CreateMasterClient();
            string lcMainstring = string.Empty;
            SearchColumnGenerator();
            string LCfilter = (sender as RadioButton).Content.ToString();
            if (LCfilter != "Refresh" && LCfilter != "Confirm")
            {
                if (LCfilter == "All")
                    lcMainstring = string.Empty;
                else if (LCfilter == "0-9")
                    lcMainstring = " and (ascii(Substr(Company.Fibsacct, 1,1)) < 65 or ascii(Substr(Company.Fibsacct, 1,1)) > 90)";
                else
                    lcMainstring = " and Company.Fibsacct like '" + LCfilter.Replace("'", "''") + "%' ";

                // The lambda is attached to the client created at the top of this method, so each
                // click's client has one handler. Results are sorted by TELNOFEN before binding,
                // and an empty result clears the grid and shows "No Data Found".
                mClient.SearchCashCompanyMasterCompleted += (src, eE) =>
                   {
                       mListContainer = null;
                       if (DeCompressor.ErrorHandle(eE.Error, "") == true && DeCompressor.Execute<List<ListContainer>>(eE.Result, out mListContainer) == true)
                       {
                           ListSearchComp = DeCompressor.Execute<List<GetCashCompanySearch>>(mListContainer[0].ListItem);

                           mSearchBox.Columns.Clear();
                           SearchColumnGenerator();
                           if (ListSearchComp.Count > 0)
                           {
                               mSearchBox.ItemsSource = ListSearchComp.OrderBy(f => f.TELNOFEN);
                           }
                           else
                           {
                               mSearchBox.ItemsSource = null;
                               MessageHelper.Show("No Data Found", "Data");
                           }
                           mSearchBox.GridControl.ShowLoadingPanel = false;
                       }
                   };
                 // The loading panel is shown after the call starts. Only the success branch of
                 // the completion lambda hides it again.
                 mClient.SearchCashCompanyMasterAsync("", lcMainstring, "Button");
                mSearchBox.GridControl.ShowLoadingPanel = true; 
            }
        }

        /// <summary>
        /// Switches back to the first tab and loads the double-clicked browse row by its record
        /// number. The pager text is updated first, and rows whose NRECORDNO is not positive are
        /// ignored.
        /// </summary>
        void mBrowseBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            TabControl.SelectedIndex = 0;
            objdeab = mBrowseBox.GridControl.SelectedItem as GetCashCompanyMaster;
            if (objdeab != null)
            {
                int lnRecNo = objdeab.NRECORDNO;
                lcOwnCd = objdeab.COMPANYCODE;
                ln_RecNo = lnRecNo;
                if (lnRecNo > 0)
                {
                    CurrentRecordNumber = lnRecNo;
                    myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                    FetchingRecord(lnRecNo, false, lcOwnCd, false);
                }
            }
        }

        /// <summary>
        /// Copies the firm number and financial year from CurrentCompany. Assign sends these two
        /// values, so they are empty until the control has loaded.
        /// </summary>
        private void BaseControl_Loaded(object sender, RoutedEventArgs e)
        {
            lcFirmumber = CurrentCompany.Firmnumber;
            lcFinancialYear = CurrentCompany.FinancialYear;
        }

        /// <summary>
        /// Starts an insert. It disables the pager and clears the form; the exchange grid is kept
        /// because CurrCRUDState is already "Inserted". It then reloads the lookup lists, and their
        /// completion blanks the exchange codes, applies defaults and enables editing.
        /// </summary>
        private void btnAdd_Click(object sender, BasicButtonArgs e)
        {
            myPager.IsEnabled = false;
            ClearControls();
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetCashCompanyMasterDetailsCompleted += new EventHandler<GetCashCompanyMasterDetailsCompletedEventArgs>(mCashCoDtls_GetCashCompanyMasterDetailsCompleted);
            mClient.GetCashCompanyMasterDetailsAsync(null);
        }

        /// <summary>
        /// A null DataContext means no record is loaded. In that case it reports this and commits
        /// the crud transaction so the toolbar leaves edit mode. Otherwise it reloads the lookups,
        /// and the "Updated" branch of the details handler unlocks the fields but keeps the company
        /// code read-only.
        /// </summary>
        private void btnEdit_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result result = MessageHelper.Show("No Detail Found for Editing.", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                this.ctxtCompanyCode.Focus();
            }
            else
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetCashCompanyMasterDetailsCompleted += new EventHandler<GetCashCompanyMasterDetailsCompletedEventArgs>(mCashCoDtls_GetCashCompanyMasterDetailsCompleted);
                mClient.GetCashCompanyMasterDetailsAsync(null);
            }
        }

        /// <summary>
        /// Uses the same no-record check as edit. Otherwise it sends the displayed record through
        /// Assign with state "Deleted", so the service receives user action "D".
        /// </summary>
        private void btnDelete_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result result = MessageHelper.Show("No Detail Found for Deletion", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                this.ctxtCompanyCode.Focus();
            }
            else
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetCashCompanyMasterUpdateCompleted += new EventHandler<GetCashCompanyMasterUpdateCompletedEventArgs>(mClient_CashCompanyMasterUpdateCompleted);
                mClient.GetCashCompanyMasterUpdateAsync(Assign(), CurrCRUDState);
            }
        }

        /// <summary>
        /// Clears OptionCalledFor so SearchColumnGenerator builds the range columns without the
        /// checkbox. The grid stays empty until a letter tab is chosen, because ShowDialog opens
        /// the window modally with no items.
        /// </summary>
        private void btnFind_Click(object sender, BasicButtonArgs e)
        {
            OptionCalledFor = string.Empty;
            SearchColumnGenerator();
            mSearchBox.ItemsSource = null;
            mSearchBox.Title = "Account Search";
            mSearchBox.ShowDialog();
        }

        /// <summary>
        /// Browsing needs at least one cached row. It builds a new browse box and its columns, then
        /// calls FillRecords("Browse"). That call binds the cached list when it holds more than one
        /// row, and otherwise fetches the full list from the service.
        /// </summary>
        private void btnBrws_Click(object sender, BasicButtonArgs e)
        {
            if (loCashCompanyHeader != null && loCashCompanyHeader.Count > 0)
            {
                IsLoading = true;
                mBrowseBox = new SearchBox();
                GenerateBrowseWindow();
                mBrowseBox.Open(true);
                mBrowseBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mBrowseBox_GridDoubleClickHandler);
                mBrowseBox.GridControl.ShowLoadingPanel = true;
                FillRecords("Browse");
             }
            else
            {
                MessageHelper.Show("No Data For Browse", "No Data");
            }
        }
        
        /// <summary>
        /// Sends the form through Assign. Whether the server inserts or updates depends on the
        /// first letter of CurrCRUDState set by the crud Add or Edit lambda.
        /// </summary>
        private void btnSave_Click(object sender, BasicButtonArgs e)
        {
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetCashCompanyMasterUpdateCompleted += new EventHandler<GetCashCompanyMasterUpdateCompletedEventArgs>(mClient_CashCompanyMasterUpdateCompleted);
            mClient.GetCashCompanyMasterUpdateAsync(Assign(), Convert.ToString(CurrCRUDState));
        }

        /// <summary>
        /// Builds and opens the print-options dialog modally. The client group is hidden, the
        /// default file name is "COMPANY", and the range name boxes are read-only so they are
        /// filled only by picks from the Uds search window. OK and the Uds button are routed to the
        /// handlers below.
        /// </summary>
        private void btnPrnt_Click(object sender, BasicButtonArgs e)
        {
            usrReportCashCompanyMaster = new BillPrintOption(" ");
            usrReportCashCompanyMaster.Loaded += (Src, ex) =>
            {
                // The output list is filtered once the dialog has loaded, removing the PDF export
                // and email entries from the options offered.
                usrReportCashCompanyMaster.ccboOutput.ItemsSource = (usrReportCashCompanyMaster.Resources["ComboFill"] as PrintComboSC).PrintOutputSC.Select(Y => Y).Where(Z => Z.CValueMember != (PrintOutputSC.ExportToPDF).ToString()).Where(Z => Z.CValueMember != (PrintOutputSC.Email).ToString()).ToList();
            };
            usrReportCashCompanyMaster.UDSClickEvent += new EventHandler(usrReportCashCompanyMaster_UDSClickEvent);
            usrReportCashCompanyMaster.OkClickEvent += new System.EventHandler(usrReportCashCompanyMaster_OkClickEvent);
            dxWindow = new BaseDXWindow();
            dxWindow.Title = "Cash Company Master Report";
            usrReportCashCompanyMaster.lytGrpClient.Visibility = Visibility.Collapsed;
            // Preselects the third entry of the output combo before the filtered list is applied
            // on Loaded.
            usrReportCashCompanyMaster.ccboOutput.SelectedIndex = 2;

            usrReportCashCompanyMaster.ctxtFilename.Text = "COMPANY";

            usrReportCashCompanyMaster.ctxtCompNamFrom.IsReadOnly = true;
            usrReportCashCompanyMaster.ctxtCompNamTo.IsReadOnly = true;
            dxWindow.Closed += new EventHandler(dxBillPrint_Closed);
            dxWindow._CurrActionControl = usrReportCashCompanyMaster.navPrintOk;
            dxWindow.Content = usrReportCashCompanyMaster;
            dxWindow.ShowDialog();
        }
        /// <summary>
        /// Queues focus to the output combo through DelayedExecute, so it runs after the window has
        /// finished opening.
        /// </summary>
        void dxBillPrint_Opened(object sender, EventArgs e)
        {
            DevExpress.Data.DelayedExecutionExtension.DelayedExecute(this, () =>
            {
                usrReportCashCompanyMaster.ccboOutput.Focus();
            });
        }
        /// <summary>
        /// Opens a new, non-modal search window for Uds selection. The sender string becomes
        /// OptionCalledFor, so a "CompUDS" value gives the grid a leading Select checkbox column.
        /// msUniqueColumn and molSelectedItems let the window track ticked rows by COMPANYCODE.
        /// </summary>
        void usrReportCashCompanyMaster_UDSClickEvent(object sender, EventArgs e)
        {
            OptionCalledFor = (string)sender;
            mSearchBox = new LDSearchWindow();
            usrReportCashCompanyMaster.ctxtUdsSel.Text = string.Empty;
            mSearchBox.msUniqueColumn = "COMPANYCODE";
            mSearchBox.molSelectedItems = new Dictionary<string, object>();

            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            mSearchBox.Closed += new EventHandler(UdsSearch_Closed);
            mSearchBox.RadioButtonChecked += new EventHandler(UdsSearch_RadioButtonChecked);
            SearchColumnGenerator();
            mSearchBox.Show();
        }
        /// <summary>
        /// When the Uds window closes, it removes the Uds handlers and attaches the account-search
        /// handlers to this same window instance. The next Find then reuses this window with normal
        /// search behaviour.
        /// </summary>
        private void UdsSearch_Closed(object sender, EventArgs e)
        {
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            mSearchBox.Closed -= new EventHandler(UdsSearch_Closed);
            mSearchBox.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.Closed += new EventHandler(mSearchBox_Closed);
        }
        /// <summary>
        /// Applies picks from the Uds search window to the print dialog. In range mode the first
        /// pick fills the From box and later picks fill the To box. In Uds mode every ticked row's
        /// company code is appended to the Uds text. Exceptions are written to the error log
        /// instead of being shown.
        /// </summary>
        private void UdsSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    if (usrReportCashCompanyMaster.rdCompRange.IsChecked == true)
                    {
                        // Uses the focused row (CurrentItem), not SelectedItem, as the picked
                        // range bound.
                        GetCashCompanySearch obj = mSearchBox.GridControl.CurrentItem as GetCashCompanySearch;
                        if (obj != null)
                        {
                            if (usrReportCashCompanyMaster.rdCompRange.IsChecked == true)
                            {
                                if (usrReportCashCompanyMaster.ctxtCompNamFrom.Text == string.Empty)
                                {
                                    usrReportCashCompanyMaster.ctxtCompNamFrom.Text = obj.TELNOFEN;
                                }
                                else if (usrReportCashCompanyMaster.ctxtCompNamFrom.Text != string.Empty)
                                {
                                    // A later pick becomes the To bound only if it does not sort
                                    // before From. For example, with From "BETA", picking "ALPHA"
                                    // makes string.Compare return a positive value, so the To box
                                    // is cleared and a message is shown.
                                    if (string.Compare(usrReportCashCompanyMaster.ctxtCompNamFrom.Text, obj.TELNOFEN) > 0)
                                    {
                                        MessageHelper.Show("End Account Name Should be greater than Start Account Name");
                                        usrReportCashCompanyMaster.ctxtCompNamTo.Text = string.Empty;
                                    }
                                    else
                                    {
                                        usrReportCashCompanyMaster.ctxtCompNamTo.Text = obj.TELNOFEN;
                                    }
                                }

                            }
                        }
                    }

                    if (usrReportCashCompanyMaster.rdCompUds.IsChecked == true)
                    {
                        // Keeps earlier Uds text and adds a separator when it is non-empty. The
                        // selected codes are then collected from every list stored in
                        // molSelectedItems.
                        String lcUdsSelString = usrReportCashCompanyMaster.ctxtCompUdsSel.Text + ((usrReportCashCompanyMaster.ctxtCompUdsSel.Text.Trim() == string.Empty) ? "" : ",");
                        List<GetCashCompanySearch> loView = new List<GetCashCompanySearch>();
                        for (short ii = 0; ii < mSearchBox.molSelectedItems.Count; ii++)
                        {
                            KeyValuePair<string, object> item = mSearchBox.molSelectedItems.ElementAt(ii);
                            foreach (var li in item.Value as IList<object>)
                            {
                                loView.Add(li as GetCashCompanySearch);
                            }
                        }
                        foreach (GetCashCompanySearch obj in loView)
                        {
                            if (obj.NSelect == true)
                            {
                                // Only rows with NSelect true are appended, each followed by a
                                // comma.
                                lcUdsSelString = lcUdsSelString + (obj.COMPANYCODE) + ",";
                            }
                        }

                        if (lcUdsSelString.Length > 0)
                        {
                            // Drops the trailing comma. For example, existing "C1" plus ticked C2
                            // and C3 builds "C1,C2,C3," and stores "C1,C2,C3".
                            usrReportCashCompanyMaster.ctxtCompUdsSel.Text = lcUdsSelString.Substring(0, lcUdsSelString.Length - 1); ;
                        }
                    }
                }

                mSearchBox.Hide();
                completedWork = false;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Works like the account-search filter, but for the Uds window, and stores the clause in
        /// tcMainstring. "Refresh" also reloads the full list with no filter. "Confirm" starts no
        /// search.
        /// </summary>
        void UdsSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                tcMainstring = string.Empty;
                SearchColumnGenerator();
                mSearchBox.Columns.Clear();
                mSearchBox.DataContext = null;
                lcFilter = (sender as RadioButton).Content.ToString();
                if (lcFilter != "Refresh" && lcFilter != "Confirm")
                {
                    if (lcFilter == "All")
                        tcMainstring = "";
                    else if (lcFilter == "0-9")
                        tcMainstring = " and (ascii(Substr(Company.Fibsacct, 1,1)) < 65 or ascii(Substr(Company.Fibsacct, 1,1)) > 90)";
                    else
                        tcMainstring = " and Company.Fibsacct like '" + lcFilter.Replace("'", "''") + "%' ";

                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.SearchCashCompanyMasterCompleted += (src, eE) =>
                       {
                           mListContainer = null;
                           if (DeCompressor.ErrorHandle(eE.Error, "") == true && DeCompressor.Execute<List<ListContainer>>(eE.Result, out mListContainer) == true)
                           {
                               ListSearchComp = DeCompressor.Execute<List<GetCashCompanySearch>>(mListContainer[0].ListItem);

                               mSearchBox.Columns.Clear();
                               SearchColumnGenerator();
                               if (ListSearchComp.Count > 0)
                               {
                                   mSearchBox.ItemsSource = ListSearchComp.OrderBy(f => f.TELNOFEN);
                               }
                               else
                               {
                                   mSearchBox.ItemsSource = null;
                                   MessageHelper.Show("No Data Found", "Data");
                               }
                               mSearchBox.GridControl.ShowLoadingPanel = false;
                           }
                       };
                     mClient.SearchCashCompanyMasterAsync("", tcMainstring, "Button");
                    mSearchBox.GridControl.ShowLoadingPanel = true; 
                }
                 // lcFilter is a field, so this check uses the label just assigned above.
                 // "Refresh" clears the filter before calling the service.
                 if (lcFilter == "Refresh")
                {
                    tcMainstring = "";
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.SearchCashCompanyMasterCompleted += (src, eE) =>
                       {
                           mListContainer = null;
                           if (DeCompressor.ErrorHandle(eE.Error, "") == true && DeCompressor.Execute<List<ListContainer>>(eE.Result, out mListContainer) == true)
                           {
                               ListSearchComp = DeCompressor.Execute<List<GetCashCompanySearch>>(mListContainer[0].ListItem);

                               mSearchBox.Columns.Clear();
                               SearchColumnGenerator();
                               if (ListSearchComp.Count > 0)
                               {
                                   mSearchBox.ItemsSource = ListSearchComp.OrderBy(f => f.TELNOFEN);
                               }
                               else
                               {
                                   mSearchBox.ItemsSource = null;
                                   MessageHelper.Show("No Data Found", "Data");
                               }
                               mSearchBox.GridControl.ShowLoadingPanel = false;
                           }
                       };
                   mClient.SearchCashCompanyMasterAsync("", tcMainstring, "Button");
                    mSearchBox.GridControl.ShowLoadingPanel = true; 
               }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Validates the print dialog and requests report data. When the whole-company box is
        /// unchecked and selection is on, range mode needs both names and Uds mode needs at least
        /// one code. A failed check returns with the dialog still open; otherwise the dialog is
        /// closed and the request starts.
        /// </summary>
        void usrReportCashCompanyMaster_OkClickEvent(object sender, EventArgs e)
        {
            string lcOrderBy = string.Empty;
            string lcOrderBy1 = string.Empty;
            string lcWhere = string.Empty;
            _PrintOptionsSC = (PrintOptionsSC)sender;
            if (usrReportCashCompanyMaster.chkEntComp.IsChecked == false && usrReportCashCompanyMaster.chkAlphaSel.IsChecked == true && usrReportCashCompanyMaster.rdCompRange.IsChecked == true)
            {
                // Both sides of the non-short-circuit | are evaluated; either blank bound stops
                // the print.
                if (usrReportCashCompanyMaster.ctxtCompNamFrom.Text.ToString().Trim() == string.Empty | usrReportCashCompanyMaster.ctxtCompNamTo.Text.ToString().Trim() == string.Empty)
                {
                    MessageHelper.Show("Start or End Account Names cannot be Left Empty", "Account Name Problem");
                    IsLoading = false;
                    return;
                }

            }
            if (usrReportCashCompanyMaster.chkEntComp.IsChecked == false && usrReportCashCompanyMaster.chkAlphaSel.IsChecked == true && usrReportCashCompanyMaster.rdCompUds.IsChecked == true)
            {
                if (usrReportCashCompanyMaster.ctxtCompUdsSel.Text.ToString().Trim() == string.Empty)
                {
                    MessageHelper.Show("Uds Codes cannot be Left Empty", "Uds Problem");
                    IsLoading = false;
                    return;
                }

            }

            // The dialog content is detached and the window closed before the request.
            // dxBillPrint_Closed then sets dxWindow to null.
            dxWindow.Content = null;
            dxWindow.Close();
           
            IsLoading = true;
            // Maps OutputIndex 0..3 to "Printer", "File", "Window Preview" and "Dos Preview"; any
            // other index gives an empty string. This text is sent as the last argument of the
            // request, and the completion handler compares UserState with the same strings.
            _PrintOptionsSC.PrintOption = _PrintOptionsSC.OutputIndex == 0 ? "Printer" : _PrintOptionsSC.OutputIndex == 1 ? "File" : _PrintOptionsSC.OutputIndex == 2 ? "Window Preview" : _PrintOptionsSC.OutputIndex == 3 ? "Dos Preview" : "";
            if (_PrintOptionsSC.PrintOption != null)
            {
                // Alphabetic ordering sorts by FIBSACCT; otherwise rows are sorted by OOWNCODE.
                if (_PrintOptionsSC.IsReportOrderAlpha == true)
                {
                    lcOrderBy1 = " Order by FIBSACCT ";
                   
                }
                else
                {
                    lcOrderBy1 = " Order by OOWNCODE ";
                }

                // Each matching block below replaces lcWhere, so the last one that applies wins. A
                // Uds list beats a FIBSACCT range, which beats an OOWNCODE range, and each clause
                // carries its own ORDER BY.
                if (_PrintOptionsSC.AlphaSelFrom.Trim() != string.Empty & _PrintOptionsSC.AlphaSelTo.Trim() != string.Empty)
                {
                    lcWhere = "and OOWNCODE >= '" + _PrintOptionsSC.AlphaSelFrom.Replace("'", "''") + "' and OOWNCODE <= '" + _PrintOptionsSC.AlphaSelTo.Replace("'", "''") + "'" + lcOrderBy1 + "";
                }

                if (_PrintOptionsSC.AlphaSelFrom.Trim() != string.Empty & _PrintOptionsSC.AlphaSelTo.Trim() != string.Empty)
                {
                     lcWhere = "and FIBSACCT >= '" + _PrintOptionsSC.AlphaSelFrom.Trim().Replace("'", "''") + 
                                "' and FIBSACCT <= '" + _PrintOptionsSC.AlphaSelTo.Trim().Replace("'", "''") + "'" + lcOrderBy1 + "";
                }
                if (_PrintOptionsSC.UdsSelTxt.Trim() != string.Empty)
                {
                    // Turns the comma list into an IN list with quotes doubled. For example,
                    // "C1,C2" becomes "('C1','C2')", giving "and OOWNCODE IN ('C1','C2')  Order by
                    // FIBSACCT ".
                    string lcUdsStr = _PrintOptionsSC.UdsSelTxt.Replace("'", "''").Replace(",", "','");
                    lcUdsStr = "('" + lcUdsStr + "')";
                    lcWhere = "and OOWNCODE IN " + lcUdsStr + " " + lcOrderBy1 + "";
                }
               
                mDos = ServiceFactory.CreateMyReportsClient();
                // The copy count applies only to printer and file output; previews always request
                // one copy. NoofCopies goes through Convert.ToInt32, so it must hold a whole
                // number.
                int iLoopCnt = _PrintOptionsSC.OutputIndex == 0 || _PrintOptionsSC.OutputIndex == 1 ? Convert.ToInt32(_PrintOptionsSC.NoofCopies) : 1;
                mDos.GetDosCashCompanyMasterCompleted += new EventHandler<ReportDataProxy.GetDosCashCompanyMasterCompletedEventArgs>(mDos_GetDosCashCompanyMasterCompleted);
                // The same From and To bounds are sent for both pairs of range parameters the
                // service expects.
                mDos.GetDosCashCompanyMasterAsync(lcWhere,_PrintOptionsSC.cFileName, iLoopCnt, _PrintOptionsSC.OutputIndex, CurrentCompany.Telnofen, lcOrderBy1, _PrintOptionsSC.AlphaSelFrom, _PrintOptionsSC.AlphaSelTo,
                                                    _PrintOptionsSC.AlphaSelFrom, _PrintOptionsSC.AlphaSelTo, _PrintOptionsSC.PrintOption);
               }
                else MessageHelper.Show("Output Type not Selected");

        }

        /// <summary>
        /// Drops the reference so nothing uses the closed dialog.
        /// </summary>
        void dxBillPrint_Closed(object sender, EventArgs e)
        {
            dxWindow = null;
        }
        /// <summary>
        /// Export goes through GenerateExcelFile, which either exports the cached list or fetches
        /// the full list first.
        /// </summary>
        private void btnExcel_Click(object sender, BasicButtonArgs e)
        {
            GenerateExcelFile();
        }

        /// <summary>
        /// Space opens the combo's drop-down, so the list can be reached from the keyboard. Dispose
        /// also detaches this handler from cbCompulsoryDemat.
        /// </summary>
        private void cbCompulsoryDemat_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                (sender as ComboBoxEdit).ShowPopup();
            }
        }
        /// <summary>
        /// Same Space-to-open behaviour. Dispose also detaches this handler from cboActive and
        /// cboDPActive.
        /// </summary>
        private void cboNBFCEligible_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                (sender as ComboBoxEdit).ShowPopup();
            }
        }
        /// <summary>
        /// In add or edit mode, the max limit field can be edited only when NBFC eligibility is
        /// "Y". EnableDisableControls applies the same lock when the value is "N".
        /// </summary>
        private void cboNBFCEligible_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                if (cboNBFCEligible.Text == "Y")
                    ntxtMaxLimit.IsReadOnly = false;
                else
                    ntxtMaxLimit.IsReadOnly = true;
            }
        }
        /// <summary>
        /// In add or edit mode, shows the chosen analyst's name and stores the code that Assign
        /// sends as icanalystcode.
        /// </summary>
        private void lkpAnalystCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                GetAnalystmaster obj = lkpAnalystCode.SelectedItem as GetAnalystmaster;
                if (obj != null)
                {
                    ctxtAnalystName.Text = obj.ANALYSTNAME;
                    lcAnalystCode = obj.ANALYSTCODE;
                }
            }
        }

        /// <summary>
        /// Decides per row which exchange-grid cells may be edited. The code column opens only for
        /// rows with CODETYPE "Singular" and SEGMENTPERMITTED "C". The symbol and series columns
        /// open only for "Multiple" rows with "C". For example, a "Multiple"/"C" row refuses an
        /// edit of the code column.
        /// </summary>
        private void grVwCashCompany_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            // Negative row handles are special grid rows, so they are left to the grid's default
            // behaviour.
            if (e.RowHandle < 0)
                return;
            if (GrConrCashCompany.View.FocusedRowHandle >= 0)
            {
                if (GrConrCashCompany.GetFocusedRowCellValue("CODETYPE") != null)
                {
                    string tcCodeType = ((GrConrCashCompany.GetFocusedRowCellValue("CODETYPE"))).ToString();
                    string tcSegmentPermitted = ((GrConrCashCompany.GetFocusedRowCellValue("SEGMENTPERMITTED"))).ToString();
                    if (e.Column.Name == this.colCode.Name && tcCodeType == "Singular" && tcSegmentPermitted == "C")
                    {
                        e.Cancel = false;
                        // Removing the cell template makes the column use its plain editor while
                        // editing is allowed.
                        e.Column.CellTemplate = null;
                    }
                    else if (e.Column.Name == this.colSymbol.Name && tcCodeType == "Multiple" && tcSegmentPermitted == "C")
                    {
                        e.Cancel = false;
                        e.Column.CellTemplate = null;
                    }
                    else if (e.Column.Name == this.colSr.Name && tcCodeType == "Multiple" && tcSegmentPermitted == "C")
                    {
                        e.Cancel = false;
                        e.Column.CellTemplate = null;
                    }
                    else
                    {
                        e.Cancel = true;
                    }

                }
                else
                {
                    // Rows with no CODETYPE value are never editable.
                    e.Cancel = true;
                }
            }
        }
        /// <summary>
        /// Rows can be removed only in add or edit mode, and the row at handle 0 is always kept.
        /// </summary>
        private void deleteRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                if (grVwCashCompany.FocusedRowHandle == 0)
                {
                    MessageHelper.Show("First Slab Details Cannot be Deleted");
                }
                else
                {
                    grVwCashCompany.DeleteRow(grVwCashCompany.FocusedRowHandle);
                }
            }
        }
        /// <summary>
        /// On every key press the grid's current column moves to index 1, so keyboard entry starts
        /// at the second column.
        /// </summary>
        private void GrNormalBrok_PreviewKeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            GridControl grid = sender as GridControl;
            TableView tableView = grid.View as TableView;
            grid.CurrentColumn = grid.Columns[1];
        }

        /// <summary>
        /// In add or edit mode, stores the chosen sector number as an int. Assign reads the sector
        /// from the lookup itself, not from this field.
        /// </summary>
        private void cbScripSector_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                GetSectorLookup obj = lkpSectorCode.SelectedItem as GetSectorLookup;
                if (obj != null)
                    lnSectorCode = int.Parse(obj.NSECTOR.ToString());
            }
        }

        /// <summary>
        /// Hides the fifth and sixth entries of the column header menu only. Any exception, such as
        /// the menu having fewer items, is shown to the user.
        /// </summary>
        private void grVwCashCompany_ShowGridMenu(object sender, GridMenuEventArgs e)
        {
            try
            {
                if (e.MenuType != GridMenuType.Column)
                    return;
                e.Items[5].IsVisible = false;
                e.Items[4].IsVisible = false;
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        private void spnValuationFactor_LostFocus(object sender, RoutedEventArgs e)
        {
            if (Convert.ToDouble(spnValuationFactor.Text.Trim() == string.Empty ? "0" : spnValuationFactor.Text.Trim()) < 0 ||
                    Convert.ToDouble(spnValuationFactor.Text.Trim() == string.Empty ? "0" : spnValuationFactor.Text.Trim()) > 1)
            {
                MessageHelper.Show("Nifty Valuation Factor Should be in the RANGE : 0 To 1", "Data Error");
                spnValuationFactor.Text = "0";
                spnValuationFactor.Focus();
            }
        }
        /// <summary>
        /// Applies the same 0..1 rule and reset to the MTF valuation factor.
        /// </summary>
        private void spnMtfValFac_LostFocus(object sender, RoutedEventArgs e)
        {
            if (Convert.ToDouble(spnMtfValFac.Text.Trim() == string.Empty ? "0" : spnMtfValFac.Text.Trim()) < 0 ||
                    Convert.ToDouble(spnMtfValFac.Text.Trim() == string.Empty ? "0" : spnMtfValFac.Text.Trim()) > 1)
            {
                MessageHelper.Show("MTF Valuation Factor Should be in the RANGE : 0 To 1", "Data Error");
                spnMtfValFac.Text = "0";
                spnMtfValFac.Focus();
            }
        }

        /// <summary>
        /// Closes the date picker's popup as soon as it opens while the field is read-only, so a
        /// viewed record cannot be changed through the calendar. The handlers below do the same for
        /// the other pickers and combos.
        /// </summary>
        private void ddpBook_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (ddpBookClosureDate.IsReadOnly == true)
            {
                ddpBookClosureDate.IsPopupOpen = false;
            }
            else
            {
                ddpBookClosureDate.IsPopupOpen = true;
            }
        }
        private void ddpRecord_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (ddpRecordDate.IsReadOnly == true)
            {
                ddpRecordDate.IsPopupOpen = false;
            }
            else
            {
                ddpRecordDate.IsPopupOpen = true;
            }
        }
        private void ddpCutOff_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (ddpCutOffDate.IsReadOnly == true)
            {
                ddpCutOffDate.IsPopupOpen = false;
            }
            else
            {
                ddpCutOffDate.IsPopupOpen = true;
            }
        }
        /// <summary>
        /// Same read-only popup guard for the sector lookup.
        /// </summary>
        private void Sector_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (lkpSectorCode.IsReadOnly == true)
            {
                lkpSectorCode.IsPopupOpen = false;
            }
            else
            {
                lkpSectorCode.IsPopupOpen = true;
            }
        }
        /// <summary>
        /// Same read-only popup guard for the NBFC eligibility combo.
        /// </summary>
        private void NBFCEligible_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (cboNBFCEligible.IsReadOnly == true)
            {
                cboNBFCEligible.IsPopupOpen = false;
            }
            else
            {
                cboNBFCEligible.IsPopupOpen = true;
            }
        }
        private void Active_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (cboActive.IsReadOnly == true)
            {
                cboActive.IsPopupOpen = false;
            }
            else
            {
                cboActive.IsPopupOpen = true;
            }
        }

        /// <summary>
        /// Same read-only popup guard for the DP active combo.
        /// </summary>
        private void DPActive_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (cboDPActive.IsReadOnly == true)
            {
                cboDPActive.IsPopupOpen = false;
            }
            else
            {
                cboDPActive.IsPopupOpen = true;
            }
        }

        /// <summary>
        /// Same read-only popup guard for the analyst lookup.
        /// </summary>
        private void Analyst_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (lkpAnalystCode.IsReadOnly == true)
            {
                lkpAnalystCode.IsPopupOpen = false;
            }
            else
            {
                lkpAnalystCode.IsPopupOpen = true;
            }
        }
        private void CompulsoryDemat_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (cbCompulsoryDemat.IsReadOnly == true)
            {
                cbCompulsoryDemat.IsPopupOpen = false;
            }
            else
            {
                cbCompulsoryDemat.IsPopupOpen = true;
            }
        }

        /// <summary>
        /// Same read-only popup guard for the security type combo.
        /// </summary>
        private void cbSecurityType_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (cbSecurityType.IsReadOnly == true)
            {
                cbSecurityType.IsPopupOpen = false;
            }
            else
            {
                cbSecurityType.IsPopupOpen = true;
            }
        }

        /// <summary>
        /// Looks up the typed company code in quick-search mode. Both the button and leaving the
        /// box run this lookup, and blank text is ignored.
        /// </summary>
        private void csSearchAccountCode_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(ctxtSearchAccountCode.Text))
            {
                string code = ctxtSearchAccountCode.Text;
                FetchingRecord(0, true, code, true);
            }
        }
        private void csSearchAccountCode_LostFocus(object sender, RoutedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(ctxtSearchAccountCode.Text))
            {
                string code = ctxtSearchAccountCode.Text;
                FetchingRecord(0, true, code, true);
            }
        }

        /// <summary>
        /// The pager supplies a record number, so the lookup runs in "Fetching" mode with no code.
        /// The pager is then neither re-initialised nor moved by the completion.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue;
            FetchingRecord(ln_RecNo, false, "");
        }
        /// <summary>
        /// Fills the shortcut help grid. Only Add, Edit and Delete carry a fourth value (STr4); the
        /// other entries leave it unset.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();

            lstShortcutInfo.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data",STr4="COMPANYADD" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "COMPANYEDIT" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "COMPANYDEL" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }
        /// <summary>
        /// Loads one record, either by record number (pager, browse) or by company code
        /// (SearchRecord true). The form goes read-only before the request. The mode string is
        /// passed as the last argument, and "QuickSearch" makes the completion move the pager to
        /// the returned record number.
        /// </summary>
        public void FetchingRecord(int? nRecordNo, bool SearchRecord, string lcOowncode, bool lQuickSearch = false)
        {
            try
            {
                string FetchingMode = (lQuickSearch == true) ? "QuickSearch" : "Fetching";
                EnableDisableControls(true);
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetCashCompanyMasterViewCompleted += new EventHandler<GetCashCompanyMasterViewCompletedEventArgs>(mClient_GetCashCompanyMasterViewCompleted);
                mClient.GetCashCompanyMasterViewAsync(nRecordNo, false, SearchRecord, lcOowncode, "View", FetchingMode);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
         
        /// <summary>
        /// Builds the save/delete parameter from the form. Blank numbers become "0", blank codes a
        /// single space, the valuation factors default to "1" and the NBFC ratio to "100".
        /// Checkboxes become 1/0 or Y/N. Several values are fixed here: category "EQUITY", the
        /// numerators and denominators "1", nphysical 0. The exchange grid is flattened into
        /// lcSegmentdetail.
        /// </summary>
        CashCompanyMasterParam Assign()
        {
            string tcInternalCode = lcInternalCode;
            string tcTelnoFen = ctxtTelnoFen.Text;
            string tcShortScrip = (string.IsNullOrWhiteSpace(ctxtShortScrip.Text)) ? " " : ctxtShortScrip.Text;
            string tcCompanyCode = ctxtCompanyCode.Text;
            string tnFaceValue = ntxtFaceValue.Text;
            string tnMarketLot = ntxtMarketLot.Text;
            // A date is sent as "" when the first ten characters of EditValue match the
            // placeholder text written on insert; otherwise it is sent as dd-MMM-yyyy. EditValue
            // must be non-null with at least ten characters when this runs.
            string tdBookClosureDate = ddpBookClosureDate.EditValue.ToString().Substring(0, 10) == "01/01/0001" ? "" : ddpBookClosureDate.DateTime.ToString("dd-MMM-yyyy");
            string tdRecordDate = ddpRecordDate.EditValue.ToString().Substring(0, 10) == "01/01/0001" ? "" : ddpRecordDate.DateTime.ToString("dd-MMM-yyyy");
            string tdCutOffDate = ddpCutOffDate.EditValue.ToString().Substring(0, 10) == "01/01/0001" ? "" : ddpCutOffDate.DateTime.ToString("dd-MMM-yyyy");
            string tnDividend = ntxtDividend.Text.Trim() == string.Empty ? "0" : ntxtDividend.Text.Trim();
            string tnRights1 = ntxtRightsRatio1.Text.Trim() == string.Empty ? "0" : ntxtRightsRatio1.Text.Trim();
            string tnRights2 = ntxtRightsRatio2.Text.Trim() == string.Empty ? "0" : ntxtRightsRatio2.Text.Trim();
            string tnBonus1 = ntxtBonusRatio1.Text.Trim() == string.Empty ? "0" : ntxtBonusRatio1.Text.Trim();
            string tnBonus2 = ntxtBonusRatio2.Text.Trim() == string.Empty ? "0" : ntxtBonusRatio2.Text.Trim();
            string tnRate = ntxtRightsRate.Text.Trim() == string.Empty ? "0" : ntxtRightsRate.Text.Trim();
            string tnPremium = ntxtPremium.Text.Trim() == string.Empty ? "0" : ntxtPremium.Text.Trim();
            string tcDemat = cbCompulsoryDemat.Text.Trim() == string.Empty ? "N" : cbCompulsoryDemat.Text.Trim();
            string tcScripType = cbSecurityType.Text.Trim() == string.Empty ? " " : cbSecurityType.Text.Trim();
            string tcCorporateAction = " ";
            string tcCategory = "EQUITY";
            string tcCashSearchCode = " ";
            string tnHairCut = ntxtHairCut.Text.Trim() == string.Empty ? "0" : ntxtHairCut.Text.Trim();
            string tnSValuation = spnValuationFactor.Text.Trim() == string.Empty ? "1" : spnValuationFactor.Text.Trim();
            int ncashapprovedscrip = (chkNCASHAPPROVEDSCRIP.IsChecked == true) ? 1 : 0;
            int nT1Scrip = (chkNT1SCRIP.IsChecked == true) ? 1 : 0;
            int nwarrantscrip = (chkNWARRANTSCRIP.IsChecked == true) ? 1 : 0;

            string nMtfvalfact = spnMtfValFac.Text.Trim() == string.Empty ? "1" : spnMtfValFac.Text.Trim();

            string exclSTT = (chkExcludeSTT.IsChecked == true) ? "Y" : "N";
            string bondcompany = (chkBondCompany.IsChecked == true) ? "Y" : "N";
            int lnExchangeScrip = (chkExchScrip.IsChecked == true) ? 1 : 0;
            int lnDPScrip = (chkDPScrip.IsChecked == true) ? 1 : 0;
            int nphysical = 0;
            int lnGILTScrip = (chkGILTScrip.IsChecked == true) ? 1 : 0;
            int lnRightscrip = (chkRightscrip.IsChecked == true) ? 1 : 0;
            int lnExcludescrip = (chkexcludestamp.IsChecked == true) ? 1 : 0;
            string loInternaltradeablelot = "1";
            string lcBuyPriceNumerator = "1";
            string loBuyPriceDenominator = "1";
            string lcSellPriceNumerator = "1";
            string lcSellPriceDenominator = "1";
            string lcNbfceligible = (cboNBFCEligible.Text.Trim() == string.Empty ? "N" : cboNBFCEligible.Text.Trim());
            // The stored flags are inverted: a combo reading "N" sends 1 and anything else sends
            // 0.
            int lnInactive = cboActive.Text.Trim() == "N" ? 1 : 0;
            int lnDPActive = cboDPActive.Text.Trim() == "N" ? 1 : 0;
            string lcNBFCRatio = ntxtNBFCRatio.Text.Trim() == string.Empty ? "100" : ntxtNBFCRatio.Text.Trim();
            string lcBloomberg = ctxtBloomberg.Text.Trim() == string.Empty ? " " : ctxtBloomberg.Text.Trim();
            string lcClearingCode = ctxtClearingCode.Text.Trim() == string.Empty ? " " : ctxtClearingCode.Text.Trim();
            string lcCUSIP = ctxtCUSIP.Text.Trim() == string.Empty ? " " : ctxtCUSIP.Text.Trim();
            string lcSEEDOL = ctxtSEEDOL.Text.Trim() == string.Empty ? " " : ctxtSEEDOL.Text.Trim();
            string lcReuters = ctxtReuters.Text.Trim() == string.Empty ? " " : ctxtReuters.Text.Trim();
            string lcCountry = CurrentCompany.Countryname;
            // The sector comes from the lookup's selected value, or "0" when nothing is selected.
            string lcSectorCode = (lkpSectorCode.SelectedItemValue == null) ? "0" : ((GetSectorLookup)lkpSectorCode.SelectedItemValue).NSECTOR.ToString();
            // Sends one letter: "Inserted" gives "I", "Updated" gives "U", "Deleted" gives "D".
            String tcUserAction = Convert.ToString(CurrCRUDState).Substring(0,1);
            string tnMaxPositionLimit = ntxtMaxLimit.Text.Trim() == string.Empty ? "0" : ntxtMaxLimit.Text.Trim();
            string tnEqOriented = (chkEqOriented.IsChecked == true) ? "1" : "0";
            string tnNiftyScrip = (chkNiftyScrip.IsChecked == true) ? "1" : "0";
            string tnNiftyFactor = spnNiftyFactor.Text.Trim() == string.Empty ? "0" : spnNiftyFactor.Text.Trim();
            string talphaSel = string.Empty;
            string lcipaddress = "0";
            string lcBondCompany = (chkBondCompany.IsChecked == true) ? "1" : "0";
            // The grid filter is cleared first, so VisibleRowCount covers every exchange row.
            GrConrCashCompany.FilterString = String.Empty;
            lcSegmentdetail = string.Empty;
            // Each row with any code adds "EXCHANGE~STKCODE~SYMBOL~SERIES~EQUITY ~OLDRECORD~|",
            // with blank parts as a single space. For example, exchange NSE, no code, symbol ABC,
            // series EQ and OLDRECORD 1 give "NSE~ ~ABC~EQ~EQUITY ~1~|".
            for (int n = 0; n <= GrConrCashCompany.VisibleRowCount - 1; n++)
            {
                talphaSel = GrConrCashCompany.GetCellValue(n, "STKCODE").ToString().Trim() + GrConrCashCompany.GetCellValue(n, "SYMBOL").ToString().Trim() + GrConrCashCompany.GetCellValue(n, "SERIES").ToString().Trim();
                if (!string.IsNullOrWhiteSpace(talphaSel))
                {
                    lcSegmentdetail = lcSegmentdetail + GrConrCashCompany.GetCellValue(n, "EXCHANGE").ToString().Trim() + "~";
                    if (GrConrCashCompany.GetCellValue(n, "STKCODE").ToString().Trim() == string.Empty)
                    {
                        lcSegmentdetail += " ~";
                    }
                    else
                    {
                        lcSegmentdetail = lcSegmentdetail + GrConrCashCompany.GetCellValue(n, "STKCODE").ToString().Trim() + "~";
                    }
                    if (GrConrCashCompany.GetCellValue(n, "SYMBOL").ToString().Trim() == string.Empty)
                    {
                        lcSegmentdetail += " ~";
                    }
                    else
                    {
                        lcSegmentdetail = lcSegmentdetail + GrConrCashCompany.GetCellValue(n, "SYMBOL").ToString().Trim() + "~";
                    }
                    if (GrConrCashCompany.GetCellValue(n, "SERIES").ToString().Trim() == string.Empty)
                    {
                        lcSegmentdetail += " ~";
                    }
                    else
                    {
                        lcSegmentdetail = lcSegmentdetail + GrConrCashCompany.GetCellValue(n, "SERIES").ToString().Trim() + "~";
                    }
                    lcSegmentdetail = lcSegmentdetail + "EQUITY ~" + GrConrCashCompany.GetCellValue(n, "OLDRECORD").ToString().Trim() + "~|";
                }
                else if (GrConrCashCompany.GetCellValue(n, "STKCODE").ToString().Trim() != GrConrCashCompany.GetCellValue(n, "OLDSTKCODE").ToString().Trim() && string.IsNullOrWhiteSpace(GrConrCashCompany.GetCellValue(n, "OLDSTKCODE").ToString().Trim()) == false ||
                         GrConrCashCompany.GetCellValue(n, "SYMBOL").ToString().Trim() != GrConrCashCompany.GetCellValue(n, "OLDSYMBOL").ToString().Trim() && string.IsNullOrWhiteSpace(GrConrCashCompany.GetCellValue(n, "OLDSYMBOL").ToString().Trim()) == false &&
                         GrConrCashCompany.GetCellValue(n, "SERIES").ToString().Trim() != GrConrCashCompany.GetCellValue(n, "OLDSERIES").ToString().Trim() && string.IsNullOrWhiteSpace(GrConrCashCompany.GetCellValue(n, "OLDSERIES").ToString().Trim()) == false
                        )
                {
                    lcSegmentdetail = lcSegmentdetail + GrConrCashCompany.GetCellValue(n, "EXCHANGE").ToString().Trim() + "~";
                    if (GrConrCashCompany.GetCellValue(n, "STKCODE").ToString().Trim() == string.Empty)
                    {
                        lcSegmentdetail += " ~";
                    }
                    else
                    {
                        lcSegmentdetail = lcSegmentdetail + GrConrCashCompany.GetCellValue(n, "STKCODE").ToString().Trim() + "~";
                    }
                    if (GrConrCashCompany.GetCellValue(n, "SYMBOL").ToString().Trim() == string.Empty)
                    {
                        lcSegmentdetail += " ~";
                    }
                    else
                    {
                        lcSegmentdetail = lcSegmentdetail + GrConrCashCompany.GetCellValue(n, "SYMBOL").ToString().Trim() + "~";
                    }
                    if (GrConrCashCompany.GetCellValue(n, "SERIES").ToString().Trim() == string.Empty)
                    {
                        lcSegmentdetail += " ~";
                    }
                    else
                    {
                        lcSegmentdetail = lcSegmentdetail + GrConrCashCompany.GetCellValue(n, "SERIES").ToString().Trim() + "~";
                    }
                    lcSegmentdetail = lcSegmentdetail + "EQUITY ~" +"3~|";
                   
                }
            }

            // This local shares its name with the field and hides it here. The cached list is not
            // changed by building the parameter.
            CashCompanyMasterParam loCashCompanyHeader = new CashCompanyMasterParam() { icfirmnumber = lcFirmumber, icfinancialyear = lcFinancialYear, icinternalcode = tcInternalCode, ictelnofen = tcTelnoFen, CSHORTNAME = tcShortScrip, icsearchcode = tcCompanyCode, icinternalscripcode = tcInternalCode, icscripcode = tcCompanyCode, infacevalue = tnFaceValue, inmarketlot = tnMarketLot, idbookdate = tdBookClosureDate, idrecorddate = tdRecordDate, idcutoffdate = tdCutOffDate, individend = tnDividend, inrights1 = tnRights1, inrights2 = tnRights2, inbonus1 = tnBonus1, inbonus2 = tnBonus2, inrate = tnRate, inpremium = tnPremium, icdemat = tcDemat, iccorporateaction = tcCorporateAction, iccategory = tcCategory, iccashsearchcode = tcCashSearchCode, inhaircut = tnHairCut, invaluationfactor = tnSValuation, icbondscrip = exclSTT, intradeablelot = loInternaltradeablelot, inpricenumerator = lcBuyPriceNumerator, inpricedenominator = loBuyPriceDenominator, ingeneralnumerator = lcSellPriceNumerator, ingeneraldenominator = lcSellPriceDenominator, icnbfceligible = lcNbfceligible, innbfcratio = lcNBFCRatio, icbloombergcode = lcBloomberg, iccusipcode = lcCUSIP, icseedolcode = lcSEEDOL, icreuterscode = lcReuters, insectorcode = lcSectorCode, icanalystcode = lcAnalystCode, iccountryname = lcCountry, icsegmentdetails = lcSegmentdetail, icuseraction = tcUserAction, inmaxpositionlimit = tnMaxPositionLimit, inequityoriented = tnEqOriented, inniftyscrip = tnNiftyScrip, inniftyfactor = tnNiftyFactor, ininactive = lnInactive, indpinactive = lnDPActive, inrmsfee = lcipaddress, inbondcompanyscrip = lcBondCompany,
                                                                                 lnExchangeScrip = lnExchangeScrip, indpscrip = lnDPScrip,
                                                                                 nphysical = nphysical, icscriptype = tcScripType, icclearingcode = lcClearingCode,
                                                                                 ingiltscrip = lnGILTScrip, inrightscrip = lnRightscrip, inexcludestamp = lnExcludescrip, inmtfvalfactor = nMtfvalfact,
                                                                                 incashapprovedscrip = ncashapprovedscrip, inT1scrip = nT1Scrip, inwarrantscrip = nwarrantscrip };
            return loCashCompanyHeader;
        }

        #region "Fill the records from the table"

       
        /// <summary>
        /// Requests the record list. "Normal" asks for one record plus the count. "Browse" and
        /// "Excel" reuse the cache when it holds more than one row, and otherwise ask for the full
        /// list, as "Search" does. The mode is sent both as the service mode and as the value that
        /// comes back to the completion as UserState.
        /// </summary>
        public void FillRecords(string cCalledFor)
        {
            try
            {
                string tcMainString = string.Empty;
                bool fetch = false;
                bool mForSingleRecord = false;
                string OwnCode = string.Empty;
                IsLoading = true;
                EnableDisableControls(true);
                if (cCalledFor == "Browse" || cCalledFor == "Excel")
                {
                    // A cache of more than one row means the full list was already loaded, so it
                    // is bound straight to the browse grid and no request is made. With "Excel" it
                    // is also bound to the search window grid.
                    if (loCashCompanyHeader.Count > 1)
                    {
                        IsLoading = false;
                        mBrowseBox.GridControl.ShowLoadingPanel = false;
                        mBrowseBox.GridControl.ItemsSource = loCashCompanyHeader;
                        if (cCalledFor == "Browse")
                        {
                            mBrowseBox.GridView.ReportCode = "746";
                            if (!ContainsTab(string.Format("{0}-Browse Window", TitleHint))) AddTabItem(mBrowseBox.GridControl, string.Format("{0}-Browse Window", TitleHint));
                        }
                        else if (cCalledFor == "Excel")
                        {
                            mSearchBox.GridControl.ShowLoadingPanel = false;
                            mSearchBox.GridControl.ItemsSource = loCashCompanyHeader;
                        }
                        return;
                    }
                    // Only one cached row (the single-record view) is available, so the full list
                    // is fetched and the completion binds it.
                    mBrowseBox.GridControl.ShowLoadingPanel = true;
                    fetch = true;
                }

                else if(cCalledFor=="Search" ||  cCalledFor == "Browse" || cCalledFor == "Excel")
                {
                    fetch = true;
                }
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetCashCompanyMasterViewCompleted += new EventHandler<GetCashCompanyMasterViewCompletedEventArgs>(mClient_GetCashCompanyMasterViewCompleted);
                mClient.GetCashCompanyMasterViewAsync(null, fetch, mForSingleRecord, OwnCode, cCalledFor, cCalledFor);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region "SearchColumnGenerator"
        /// <summary>
        /// Builds the search window columns as parallel pipe-separated lists that must have the
        /// same number of entries. With OptionCalledFor "CompUDS" a leading Select column bound to
        /// NSelect is added; UdsSearch_SearchDone reads that flag to collect ticked codes. Any
        /// other value gives the six range-search columns.
        /// </summary>
        public void SearchColumnGenerator()
        {
            try
            {
                if (OptionCalledFor == "CompUDS")
                {
                    mSearchBox.Columns.Clear();
                    mSearchBox.Title = "Uds Search Window";
                    FieldHeader = "Select|Company Code|Company Name|BSE Code|NSE Symbol|NSE Series|Demat";
                    FieldName = "NSelect|COMPANYCODE|TELNOFEN|CBSECODE|CNSECODE|CNSESERIES|COMPULSORYDEMAT";
                    ColumnVisible = "Y|Y|Y|Y|Y|Y|Y";
                    ColumnWidth = "60|100|250|100|100|100|80";
                    DataType = "K|C|C|C|C|C|C";
                    ColumnSummary = "N|N|N|N|N|N|N";
                    mBrowseBox.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, mSearchBox.GridControl, "", false, "", "");

                }
                else
                {
                    mSearchBox.Columns.Clear();
                    mSearchBox.Title = "Range Search Window";
                    FieldHeader = "Company Code|Company Name|BSE Code|NSE Symbol|NSE Series|Demat";
                    FieldName = "COMPANYCODE|TELNOFEN|CBSECODE|CNSECODE|CNSESERIES|COMPULSORYDEMAT";
                    ColumnVisible = "Y|Y|Y|Y|Y|Y";
                    ColumnWidth = "100|250|100|100|100|100";
                    DataType = "C|C|C|C|C|C";
                    ColumnSummary = "N|N|N|N|N|N";
                    mBrowseBox.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, mSearchBox.GridControl, "", false, "", "");

                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        /// <summary>
        /// Sets up a new browse box. The header, width, data type, field name, visibility and
        /// summary lists are matched by position, so adding a column means adding one entry to each
        /// list.
        /// </summary>
        private void GenerateBrowseWindow()
        {
            mBrowseBox = new SearchBox();
            mBrowseBox.SetTitle("Browse Cash Company Master");
            mBrowseBox.SetFieldHeader("Company Name|Short Scrip Name|Search Code|BSE Code|NSE Symbol|NSE Series|Issue Size|FV|M Lot|Bk.Cl.Date|Rec.Date|Cut Off.Dt.|Dividend|R1|R2|Rate|Premium|B1|B2|Sector Code|Sector Name|C Demat|Max Limit|Hair Cut|Val *|Exclude STT|NBFC Eligible|NBFC Ratio|BLOOMBERG|CUSIP|SEEDOL|REUTERS|Eq.Oriented|Active|DP Active|NIFT Scrip|NIFTY Val Fact|Analyst Code|Analyst Name|Exchange Scrip|DP Scrip|Security Type|GILT Scrip|Rights Scrip|Exclude Scrip|MTF Val Factor|Cash Aproved scrip|T1 Scrip|Warrant Scrip");
            mBrowseBox.SetColumnWidth("200|150|90|90|90|90|70|40|70|90|90|90|90|50|50|90|90|50|50|80|150|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|150|50|50|50|50|50|50|80|80|80|80");
            mBrowseBox.SetDataType("C|C|C|C|C|C|C|C|C|D|D|D|C|C|C|C|C|C|C|C|C|C|C|N2|N4|C|C|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N4|N|N|N");
            mBrowseBox.SetFieldName("TELNOFEN|CSHORTNAME|COMPANYCODE|CBSECODE|CNSECODE|CNSESERIES|ISSUESIZE|FACEVALUE|MARKETLOT|BOOKDATE|RECORDDATE|CUTDATE|DIVIDEND|RIGHTS1|RIGHTS2|RIGHTSRATE|PREMIUM|BONUSRATIO1|BONUSRATIO2|SECTORCODE|SECTORNAME|COMPULSORYDEMAT|MAXLIMIT|HAIRCUT|VALFACTOR|EXCLUDESTT|NBFCELIGIBLE|NBFCRATIO|BLOOMBERGCODE|CUSIPCODE|SEEDOLCODE|REUTERSCODE|CEQUITYORIENTED|INACTIVE|DPINACTIVE|CNIFITYSCRIP|NIFTYSVALFACTOR|ANALYSTCODE|ANALYSTNAME|LNEXCHANGESCRIP|LNDPSCRIP|CSCRIPTYPE|LNGILTSCRIP|LNRIGHTSSCRIP|nexcludestamp|nMtfValFact|NCASHAPPROVEDSCRIP|NT1SCRIP|NWARRANTSCRIP");
            mBrowseBox.SetColumnVisible("Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y");
            mBrowseBox.SetColumnSummary("N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N");
        }
        #region "GenerateExcelFile"
        /// <summary>
        /// Exports the company list to Excel. With only one cached row it opens a browse box and
        /// fetches the full list in "Excel" mode, and the view completion does the export. With
        /// more than one row it exports mBrowseBox's grid directly, so that grid must hold rows
        /// from an earlier browse.
        /// </summary>
        public void GenerateExcelFile()
        {
            try
            {
                if (loCashCompanyHeader != null && loCashCompanyHeader.Count == 1)
                {
                    mBrowseBox = new SearchBox();
                    if (mBrowseBox.GridControl.ItemsSource == null)
                    {
                        GenerateBrowseWindow();
                        mBrowseBox.Open(true);
                        FillRecords("Excel");
                    }
                }
                else if (loCashCompanyHeader != null && loCashCompanyHeader.Count > 1)
                {
                    string tcReportTitle = "Cash Company Master Details For F.Y." + CurrentCompany.FinancialYear;
                    string tcExcelFormatFor = "TELNOFEN|MARKETLOT|";
                    string tcExcelColor = "Cyan|Yellow|";
                    string loErrorMessage = ExportToExcel.ExportDataGrid(mBrowseBox.GridControl, "CashCompanyMaster", "CashCompanyMaster", tcReportTitle, CurrentCompany.Telnofen, tcExcelFormatFor, tcExcelColor, AppResources.XLVersion);
                    // The grid filter is cleared after the export; any error text returned by
                    // ExportDataGrid is shown.
                    mBrowseBox.GridControl.FilterString = String.Empty;
                    if (!String.IsNullOrWhiteSpace(loErrorMessage)) MessageHelper.Show(loErrorMessage, "Export Done","");
                }
                else MessageHelper.Show("No Record Found for Export to Excel.");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region "Enable & Disable Controls"
        /// <summary>
        /// true makes the fields read-only and false makes them editable. The analyst name is
        /// always read-only, and the max limit stays locked while NBFC eligibility is "N". The
        /// exchange grid's first column is never editable; columns 1..3 open only when the argument
        /// is false. The method always returns null.
        /// </summary>
        public object EnableDisableControls(bool tcEnable)
        {
            ctxtTelnoFen.IsReadOnly = tcEnable;
            ctxtShortScrip.IsReadOnly = tcEnable;
            ctxtCompanyCode.IsReadOnly = tcEnable;
            ntxtIssueSize.IsReadOnly = tcEnable;
            ntxtFaceValue.IsReadOnly = tcEnable;
            ntxtMarketLot.IsReadOnly = tcEnable;
            ddpBookClosureDate.IsReadOnly = tcEnable;
            ddpRecordDate.IsReadOnly = tcEnable;
            ddpCutOffDate.IsReadOnly = tcEnable;
            ntxtDividend.IsReadOnly = tcEnable;
            ntxtRightsRatio1.IsReadOnly = tcEnable;
            ntxtRightsRatio2.IsReadOnly = tcEnable;
            ntxtRightsRate.IsReadOnly = tcEnable;
            ntxtBonusRatio1.IsReadOnly = tcEnable;
            ntxtBonusRatio2.IsReadOnly = tcEnable;
            ntxtPremium.IsReadOnly = tcEnable;
            lkpSectorCode.IsReadOnly = tcEnable;
            ntxtMaxLimit.IsReadOnly = tcEnable;
            cbCompulsoryDemat.IsReadOnly = tcEnable;
            cbSecurityType.IsReadOnly = tcEnable;
            ntxtHairCut.IsReadOnly = tcEnable;
            spnValuationFactor.IsReadOnly = tcEnable;
            spnMtfValFac.IsReadOnly = tcEnable;
            chkExcludeSTT.IsReadOnly = tcEnable;
            chkBondCompany.IsReadOnly = tcEnable;
            chkExchScrip.IsReadOnly = tcEnable;
            chkDPScrip.IsReadOnly = tcEnable;
            chkGILTScrip.IsReadOnly = tcEnable;
            chkRightscrip.IsReadOnly = tcEnable;
            chkNCASHAPPROVEDSCRIP.IsReadOnly = tcEnable;
            chkNT1SCRIP.IsReadOnly = tcEnable;
            chkNWARRANTSCRIP.IsReadOnly = tcEnable;
            chkEqOriented.IsReadOnly = tcEnable;
            cboNBFCEligible.IsReadOnly = tcEnable;
            cboActive.IsReadOnly = tcEnable;
            ntxtNBFCRatio.IsReadOnly = tcEnable;
            ctxtBloomberg.IsReadOnly = tcEnable;
            ctxtClearingCode.IsReadOnly = tcEnable;
            ctxtCUSIP.IsReadOnly = tcEnable;
            ctxtSEEDOL.IsReadOnly = tcEnable;
            ctxtReuters.IsReadOnly = tcEnable;
            lkpAnalystCode.IsReadOnly = tcEnable;
            ctxtAnalystName.IsReadOnly = true;
            chkNiftyScrip.IsReadOnly = tcEnable;
            chkexcludestamp.IsReadOnly = tcEnable;
            spnNiftyFactor.IsReadOnly = tcEnable;
            cboDPActive.IsReadOnly = tcEnable;
            if (cboNBFCEligible.Text.Trim() != string.Empty && cboNBFCEligible.Text.Equals("N"))
            {
                ntxtMaxLimit.IsReadOnly = true;
            }
            if (tcEnable == true)
            {
                GrConrCashCompany.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConrCashCompany.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConrCashCompany.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConrCashCompany.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            }
            else
            {
                GrConrCashCompany.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConrCashCompany.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConrCashCompany.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConrCashCompany.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }
            return null;
        }
        #endregion
        #region "Clear Controls"
        /// <summary>
        /// Blanks the form fields. The exchange grid is kept during an insert because the details
        /// completion merges the current grid rows into the exchange list it receives. Errors are
        /// written to the error log.
        /// </summary>
        public void ClearControls()
        {
            try
            {
                if (CurrCRUDState != "Inserted")
                {
                    this.GrConrCashCompany.ItemsSource = null;
                }
                ctxtTelnoFen.Text = string.Empty;
                ctxtShortScrip.Text = string.Empty;
                ctxtCompanyCode.Text = string.Empty;
                ntxtFaceValue.Text = string.Empty;
                ntxtMarketLot.Text = string.Empty;
                ddpBookClosureDate.EditValue = null;
                ddpRecordDate.EditValue = null;
                ddpCutOffDate.EditValue = null;
                ntxtDividend.Text = string.Empty;
                ntxtRightsRatio1.Text = string.Empty;
                ntxtRightsRatio2.Text = string.Empty;
                ntxtBonusRatio1.Text = string.Empty;
                ntxtBonusRatio2.Text = string.Empty;
                ntxtRightsRate.Text = string.Empty;
                ntxtPremium.Text = string.Empty;
                cbCompulsoryDemat.SelectedIndex = 0;
                cbSecurityType.SelectedIndex = 0;
                ntxtHairCut.Text = string.Empty;
                spnValuationFactor.Text = string.Empty;
                spnMtfValFac.Text = string.Empty;
                chkExcludeSTT.IsChecked = false;
                chkBondCompany.IsChecked = false;
                chkExchScrip.IsChecked = false;
                chkDPScrip.IsChecked = false;
                chkGILTScrip.IsChecked = false;

                chkEqOriented.IsChecked = false;
                cboNBFCEligible.Text = string.Empty;
                cboActive.Text = string.Empty;
                ntxtNBFCRatio.Text = string.Empty;
                ctxtBloomberg.Text = string.Empty;
                ctxtClearingCode.Text = string.Empty;
                ctxtCUSIP.Text = string.Empty;
                ctxtSEEDOL.Text = string.Empty;
                ctxtReuters.Text = string.Empty;
                ntxtIssueSize.Text = string.Empty;
                lkpSectorCode.SelectedIndex = 0;
                lkpAnalystCode.Text = string.Empty;
                ctxtAnalystName.Text = string.Empty;
                chkNiftyScrip.IsChecked = false;
                chkexcludestamp.IsChecked = false;
                spnNiftyFactor.Text = string.Empty;

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }
        #endregion
        #region "Validate Controls"
        /// <summary>
        /// Collects every failed rule into one message and shows it once, returning false if any
        /// rule failed. Face value, market lot, and the rights and bonus ratios go through
        /// Convert.ToInt32, so they must hold whole numbers. Blank numeric fields count as 0.
        /// </summary>
        public bool ValidateControls()
        {

            bool isValid = false;
            string tcErrorMessage = string.Empty;

            isValid = true;

            if (ctxtTelnoFen.Text.Trim() == string.Empty)
            {
                tcErrorMessage = "Company Name Cannot be Left Empty" + System.Environment.NewLine; ;
            }
            if (ctxtCompanyCode.Text.Trim() == string.Empty)
            {
                tcErrorMessage = tcErrorMessage + "Company Search Code Cannot be Left Empty" + System.Environment.NewLine; ;
            }
            if (Convert.ToInt32(ntxtFaceValue.Text.Trim() == string.Empty ? "0" : ntxtFaceValue.Text) <= 0)
            {
                tcErrorMessage = tcErrorMessage + "FaceValue Cannot be Less than or Equal to Zero" + System.Environment.NewLine; ;
            }
            if (Convert.ToInt32(ntxtMarketLot.Text.Trim() == string.Empty ? "0" : ntxtMarketLot.Text) <= 0)
            {
                tcErrorMessage = tcErrorMessage + "Market Lot Cannot be Less than Zero" + System.Environment.NewLine; ;
            }
            if (Convert.ToDouble(ntxtDividend.Text.Trim() == string.Empty ? "0" : ntxtDividend.Text) < 0)
            {
                tcErrorMessage = tcErrorMessage + "Dividend Rate cannot be Less than Zero" + System.Environment.NewLine; ;
            }
            if ((Convert.ToInt32(ntxtRightsRatio1.Text.Trim() == string.Empty ? "0" : ntxtRightsRatio1.Text) < 0) ||
                 (Convert.ToInt32(ntxtRightsRatio2.Text.Trim() == string.Empty ? "0" : ntxtRightsRatio2.Text) < 0))
            {
                tcErrorMessage = tcErrorMessage + "Rights Ratio cannot be Less than Zero" + System.Environment.NewLine; ;
            }
            // Both rights ratio values must be zero or both positive. For example, 2 and 0 give
            // "Invalid Rights Ratio entered by You", as do 0 and 5.
            if ((Convert.ToInt32(ntxtRightsRatio1.Text.Trim() == string.Empty? "0" : ntxtRightsRatio1.Text) > 0) &&
                 (Convert.ToInt32(ntxtRightsRatio2.Text.Trim() == string.Empty ? "0" : ntxtRightsRatio2.Text) == 0))
            {
                tcErrorMessage = tcErrorMessage + "Invalid Rights Ratio entered by You" + System.Environment.NewLine; ;
            }
            if ((Convert.ToInt32(ntxtRightsRatio1.Text.Trim() == string.Empty ? "0" : ntxtRightsRatio1.Text) == 0) &&
                 (Convert.ToInt32(ntxtRightsRatio2.Text.Trim() == string.Empty ? "0" : ntxtRightsRatio2.Text) > 0))
            {
                tcErrorMessage = tcErrorMessage + "Invalid Rights Ratio entered by You" + System.Environment.NewLine; ;
            }
            if (Convert.ToDouble(ntxtRightsRate.Text.Trim() == string.Empty ? "0" : ntxtRightsRate.Text) < 0)
            {
                tcErrorMessage = tcErrorMessage + "Rights Rate cannot be Less than Zero" + System.Environment.NewLine; ;
            }
            if (Convert.ToDouble(ntxtPremium.Text.Trim() == string.Empty ? "0" : ntxtPremium.Text) < 0)
            {
                tcErrorMessage = tcErrorMessage + "Premium Rate cannot be Less than Zero" + System.Environment.NewLine; ;
            }
            // A premium above zero needs a rights rate above zero.
            if (Convert.ToDouble(ntxtRightsRate.Text.Trim() == string.Empty ? "0" : ntxtRightsRate.Text) == 0 && Convert.ToDouble(ntxtPremium.Text.Trim() == string.Empty ? "0" : ntxtPremium.Text) > 0)
            {
                tcErrorMessage = tcErrorMessage + "Premium Rate without Rights Rate is not possible" + System.Environment.NewLine; ;
            }
            if (Convert.ToInt32(ntxtBonusRatio1.Text.Trim() == string.Empty ? "0" : ntxtBonusRatio1.Text) == 0 && Convert.ToInt32(ntxtBonusRatio2.Text.Trim() == string.Empty ? "0" : ntxtBonusRatio2.Text) > 0)
            {
                tcErrorMessage = tcErrorMessage + "Bonus Ratio cannot be Less than Zero" + System.Environment.NewLine; ;
            }
            if (Convert.ToDouble(ntxtBonusRatio1.Text.Trim() == string.Empty ? "0" : ntxtBonusRatio1.Text) == 0 && Convert.ToDouble(ntxtBonusRatio2.Text.Trim() == string.Empty ? "0" : ntxtBonusRatio2.Text) > 0)
            {
                tcErrorMessage = tcErrorMessage + "Invalid Bonus Ratio entered by the User" + System.Environment.NewLine; ;
            }
            if (Convert.ToDouble(ntxtBonusRatio1.Text.Trim() == string.Empty ? "0" : ntxtBonusRatio1.Text) > 0 && Convert.ToDouble(ntxtBonusRatio2.Text.Trim() == string.Empty ? "0" : ntxtBonusRatio2.Text) == 0)
            {
                tcErrorMessage = tcErrorMessage + "Invalid Bonus Ratio entered by the User" + System.Environment.NewLine; ;
            }
            // The hair cut must lie in 0 up to but not including 100; for example, 100 fails.
            if (Convert.ToDouble(ntxtHairCut.Text.Trim() == string.Empty ? "0" : ntxtHairCut.Text) < 0 || Convert.ToDouble(ntxtHairCut.Text.Trim() == string.Empty ? "0" : ntxtHairCut.Text) >= 100)
            {
                tcErrorMessage = tcErrorMessage + "Hair cut should be greater than or equal to zero and less than 100 %" + System.Environment.NewLine; ;
            }
            // Only the upper bound of 1 is checked here; the LostFocus handlers reject values
            // below 0.
            if (Convert.ToDouble(spnValuationFactor.Text.Trim() == string.Empty ? "0" : spnValuationFactor.Text) > 1)
            {
                tcErrorMessage = tcErrorMessage + "Valuation Factor should be between 0-1" + System.Environment.NewLine; ;
            }
            if (Convert.ToDouble(spnMtfValFac.Text.Trim() == string.Empty ? "0" : spnMtfValFac.Text) > 1)
            {
                tcErrorMessage = tcErrorMessage + "MTF Valuation Factor should be between 0-1" + System.Environment.NewLine; ;
            }
            if (Convert.ToDouble(ntxtNBFCRatio.Text.Trim() == string.Empty ? "0" : ntxtNBFCRatio.Text) < 0 || Convert.ToDouble(ntxtNBFCRatio.Text.Trim() == string.Empty ? "0" : ntxtNBFCRatio.Text) > 100)
            {
                tcErrorMessage = tcErrorMessage + "NBFC Funding Ratio cannot be less than Zero or Greater than 100" + System.Environment.NewLine; ;
            }
            // At least one exchange row must exist before saving.
            if (this.GrConrCashCompany.VisibleRowCount == 0)
            {
                tcErrorMessage = tcErrorMessage + "Company download code is not specified for any of the exchanges" + System.Environment.NewLine; ;
            }

            if (tcErrorMessage != string.Empty)
            {
                MessageHelper.Show(tcErrorMessage);
                isValid = false;
            }

            else
            {
                isValid = true;
            }
            return isValid;
        }
        #endregion
        /// <summary>
        /// Handles the report data. "Window Preview" unzips the XML, fills the report's hidden
        /// parameters from CurrentCompany and the saved print options, and shows the report. The
        /// other outputs pass the zip stream to PrintFactory with a numeric output code.
        /// </summary>
        void mDos_GetDosCashCompanyMasterCompleted(object sender, ReportDataProxy.GetDosCashCompanyMasterCompletedEventArgs e)
        {

            
            IsLoading = false;
            mDos.GetDosCashCompanyMasterCompleted -= new EventHandler<ReportDataProxy.GetDosCashCompanyMasterCompletedEventArgs>(mDos_GetDosCashCompanyMasterCompleted);
            if (e.UserState.Equals("Window Preview") && DeCompressor.ErrorHandle(e.Error, "") == true)
            {
                    DeCompressor.UnZipFile(e.Result, ".xml", false);
                    FenraTo.Web.Reports.CashCompanyMaster Cd = new FenraTo.Web.Reports.CashCompanyMaster();
                    Cd.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                    Cd.Parameters["pcTelnoFen"].Visible = false;
                    Cd.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    Cd.Parameters["lcFinancialYear"].Visible = false;
                    Cd.Parameters["cPrCompanyAddress"].Value = CurrentCompany.address1;
                    Cd.Parameters["cPrCompanyAddress"].Visible = false;
                    Cd.Parameters["cPrCompanyAddress1"].Value = CurrentCompany.address2;
                    Cd.Parameters["cPrCompanyAddress1"].Visible = false;

                    Cd.Parameters["FromCode"].Value = _PrintOptionsSC.AlphaSelFrom;
                    Cd.Parameters["FromCode"].Visible = false;
                    Cd.Parameters["ToCode"].Value = _PrintOptionsSC.AlphaSelTo;
                    Cd.Parameters["ToCode"].Visible = false;
                    Cd.Parameters["FromFamilyName"].Value = _PrintOptionsSC.AlphaSelFrom;
                    Cd.Parameters["FromFamilyName"].Visible = false;
                    Cd.Parameters["ToFamilyName"].Value = _PrintOptionsSC.AlphaSelTo;
                    Cd.Parameters["ToFamilyName"].Visible = false;
                    Cd.Parameters["UDS_String"].Value = _PrintOptionsSC.UdsSelTxt;
                    Cd.Parameters["UDS_String"].Visible = false;
                    Cd.Parameters["OrderBy"].Value = _PrintOptionsSC.IsReportOrderAlpha ? "Alpha" : "Code";
                    Cd.Parameters["OrderBy"].Visible = false;
                    // The report is given the zip name without ".zip"; for example,
                    // "Report_123.zip" becomes "Report_123".
                    Cd.Parameters["IMXMLFile"].Value = e.Result.ZipName.Replace(".zip", "");

                    new ReportModel(Cd, this, null,true);
            }
           
            if (e.UserState.Equals("Dos Preview") | e.UserState.Equals("File") | e.UserState.Equals("Printer"))
            {
                if (DeCompressor.ErrorHandle(e.Error, "") == true)
                {
                    // Maps the output to a code: "File" gives 2, "Printer" gives 1, and "Dos
                    // Preview" gives 4.
                    int iOut = e.UserState.Equals("File") ? 2 : e.UserState.Equals("Printer") ? 1 : 4;
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, iOut);
                }
            }
            

           
        }
        /// <summary>
        /// Handles every view request. Container 0 holds the company rows and container 1 the
        /// exchange rows. A "Normal" response sizes the pager and a "QuickSearch" response moves it
        /// to SearchRecNo. The first row's company code and internal code are kept, and Assign
        /// sends the internal code. Then the list goes to the browse grid, to an Excel export, or
        /// its first row is bound to the form.
        /// </summary>
        private void mClient_GetCashCompanyMasterViewCompleted(object sender, GetCashCompanyMasterViewCompletedEventArgs e)
        {
            mClient.GetCashCompanyMasterViewCompleted -= new EventHandler<GetCashCompanyMasterViewCompletedEventArgs>(mClient_GetCashCompanyMasterViewCompleted);
            List<ListContainer> mListContainer = null;

            if (DeCompressor.ErrorHandle(e.Error, "") == true && DeCompressor.Execute<List<ListContainer>>(e.Result, out mListContainer) == true)
            {

                loCashCompanyHeader = DeCompressor.Execute<List<GetCashCompanyMaster>>(mListContainer[0].ListItem);
                List<GetCashCompanyDetails> loClientMasterDetails = DeCompressor.Execute<List<GetCashCompanyDetails>>(mListContainer[1].ListItem);
                if (loCashCompanyHeader.Count > 0)
                    ln_MaxRecNo = e.vCount;

                if (e.UserState.Equals("Normal"))
                    myPager.InitializePager(ln_MaxRecNo);

                if (ln_MaxRecNo > 0)
                    ctxtSearchAccountCode.IsReadOnly = false;

                if (e.UserState.Equals("QuickSearch"))
                {
                    CurrentRecordNumber = e.SearchRecNo;
                    myPager._CurrRec = (int)CurrentRecordNumber;
                    myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                }
                if (loCashCompanyHeader.Count > 0)
                {
                    lcOowncode = loCashCompanyHeader[0].COMPANYCODE;
                    lcInternalCode = loCashCompanyHeader[0].INTERNALCODE;
                }

                if (e.UserState.Equals("Browse"))
                {
                    IsLoading = false;
                    mBrowseBox.GridControl.ShowLoadingPanel = false;
                    // The EXCLUDESTT text is rewritten only when the first row's COMPANYCODE is
                    // exactly "Y" or "N". SingleOrDefault throws if two rows share a company code.
                    if (loCashCompanyHeader.FirstOrDefault().COMPANYCODE == "Y" || loCashCompanyHeader.FirstOrDefault().COMPANYCODE == "N")
                    {
                        foreach (var item in loCashCompanyHeader)
                        {
                            loCashCompanyHeader.SingleOrDefault(itm => itm.COMPANYCODE == item.COMPANYCODE).EXCLUDESTT = item.EXCLUDESTT == "Y" ? "True" : "False";
                        }
                    }
                    mBrowseBox.GridControl.ItemsSource = loCashCompanyHeader;
                    mBrowseBox.GridView.ReportCode = "378";
                    if (!ContainsTab(string.Format("{0}-Browse Window", TitleHint))) AddTabItem(mBrowseBox.GridControl, string.Format("{0}-Browse Window", TitleHint));
                }
                else if (e.UserState.Equals("Excel"))
                {
                    if (loCashCompanyHeader.FirstOrDefault().COMPANYCODE == "Y" || loCashCompanyHeader.FirstOrDefault().COMPANYCODE == "N")
                    {
                        foreach (var item in loCashCompanyHeader)
                        {
                            loCashCompanyHeader.SingleOrDefault(itm => itm.COMPANYCODE == item.COMPANYCODE).EXCLUDESTT = item.EXCLUDESTT == "Y" ? "Y" : "N";
                        }
                    }
                    mBrowseBox.GridControl.ItemsSource = loCashCompanyHeader;
                    string tcReportTitle = "Cash Company Master Details For F.Y." + CurrentCompany.FinancialYear;
                    string tcExcelFormatFor = "TELNOFEN|MARKETLOT|";
                    string tcExcelColor = "Cyan|Yellow|";
                    string loErrorMessage = ExportToExcel.ExportDataGrid(mBrowseBox.GridControl, "CashCompanyMaster", "CashCompanyMaster", tcReportTitle, CurrentCompany.Telnofen, tcExcelFormatFor, tcExcelColor, AppResources.XLVersion);
                    if (!String.IsNullOrWhiteSpace(loErrorMessage)) MessageHelper.Show(loErrorMessage, "Export Done","");
                }
                else if (loCashCompanyHeader.Count > 0)
                {
                    // Binds the record through DataContext. Flags stored as "Y", "1" or 1 are set
                    // on the checkboxes directly, and the numeric fields are filled as text.
                    LayoutRoot.DataContext = loCashCompanyHeader[0];
                    chkExcludeSTT.IsChecked = loCashCompanyHeader[0].EXCLUDESTT == "Y" ? true : false;
                    chkBondCompany.IsChecked = loCashCompanyHeader[0].BONDCOMPANYSTAMP == "1" ? true : false;
                    chkExchScrip.IsChecked = loCashCompanyHeader[0].LNEXCHANGESCRIP == 1 ? true : false;
                    chkDPScrip.IsChecked = loCashCompanyHeader[0].LNDPSCRIP == 1 ? true : false;
                    chkGILTScrip.IsChecked = loCashCompanyHeader[0].LNGILTSCRIP == 1 ? true : false;
                    chkRightscrip.IsChecked = loCashCompanyHeader[0].LNRIGHTSSCRIP == 1 ? true : false;
                    chkNCASHAPPROVEDSCRIP.IsChecked = loCashCompanyHeader[0].NCASHAPPROVEDSCRIP == 1 ? true : false;
                    chkNT1SCRIP.IsChecked = loCashCompanyHeader[0].NT1SCRIP == 1 ? true : false;
                    chkNWARRANTSCRIP.IsChecked = loCashCompanyHeader[0].NWARRANTSCRIP == 1 ? true : false;
                    chkEqOriented.IsChecked = loCashCompanyHeader[0].EQUITYORIENTED == "1" ? true : false;
                    chkNiftyScrip.IsChecked = loCashCompanyHeader[0].NIFITYSCRIP == "1" ? true : false;
                    chkexcludestamp.IsChecked = loCashCompanyHeader[0].nexcludestamp == 1 ? true : false;
                    lkpSectorCode.Text = loCashCompanyHeader[0].CSECTOR;
                    ntxtMaxLimit.Text = loCashCompanyHeader[0].MAXLIMIT.ToString();
                    cbCompulsoryDemat.Text = loCashCompanyHeader[0].COMPULSORYDEMAT;
                    cbSecurityType.Text = loCashCompanyHeader[0].CSCRIPTYPE;
                    ntxtHairCut.Text = loCashCompanyHeader[0].HAIRCUT.ToString();
                    spnValuationFactor.Text = loCashCompanyHeader[0].VALFACTOR.ToString();
                    spnMtfValFac.Text = loCashCompanyHeader[0].nMtfValFact.ToString();

                    GrConrCashCompany.ItemsSource = loClientMasterDetails;
                }
            }
            // Runs on errors too, so the loading indicators are always cleared.
            IsLoading = false;
            mBrowseBox.GridControl.ShowLoadingPanel = false;
        }
        /// <summary>
        /// On error it cancels the crud transaction, re-enables the pager and shows the error. On
        /// success it reports the action by name, for example "Record Inserted Successfully". An
        /// insert clears the form and starts another add; an update or delete returns to read-only,
        /// and only a delete reloads the first record. The role buttons are reapplied afterwards.
        /// </summary>
        private void mClient_CashCompanyMasterUpdateCompleted(object sender, GetCashCompanyMasterUpdateCompletedEventArgs e)
        {
            mClient.GetCashCompanyMasterUpdateCompleted -= new EventHandler<GetCashCompanyMasterUpdateCompletedEventArgs>(mClient_CashCompanyMasterUpdateCompleted);
            if (e.Error != null)
            {
                crud.CancelTransaction();
                myPager.IsEnabled = true;
                MessageHelper.Show(e.Error);
            }
            else
            {
                ErrorWindow.Result result = MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully");
                if (CurrCRUDState == "Inserted")
                {
                    crud.CancelTransaction();
                    ClearControls();
                    ctxtTelnoFen.Focus(); 
                }
                if (CurrCRUDState == "Inserted")
                {
                    btnAdd_Click(null, null);
                }
                else
                {
                    if (CurrCRUDState != "Updated")
                        FillRecords("Normal");
                    EnableDisableControls(true);
                    ctxtSearchAccountCode.IsReadOnly = false;
                    myPager.IsEnabled = true;
                    crud.CommitTransaction();
                    Helper.RoleButton(crud, RolesDet);             
                }
            }

        }
        /// <summary>
        /// Fills the lookup lists and switches the form into add or edit mode. It returns at once
        /// when mClient is null, which is the case after Dispose. Role rights are read only on the
        /// first response, since lnFormLoaded is then incremented.
        /// </summary>
        private void mCashCoDtls_GetCashCompanyMasterDetailsCompleted(object sender, GetCashCompanyMasterDetailsCompletedEventArgs e)
        {
            if (mClient == null) return;
            mClient.GetCashCompanyMasterDetailsCompleted -= new EventHandler<GetCashCompanyMasterDetailsCompletedEventArgs>(mCashCoDtls_GetCashCompanyMasterDetailsCompleted);
            try
            {
                if (e.Error == null)
                {

                    List<ListContainer> mListContainer = null;
                    if (DeCompressor.ErrorHandle(e.Error, "") == true && DeCompressor.Execute<List<ListContainer>>(e.Result, out mListContainer) == true)
                    {
                        if (lnFormLoaded == 0)
                        {
                            RolesDet = e.RoleButton;
                            Helper.RoleButton(crud, RolesDet);
                            lnFormLoaded++;
                        }


                        // Fixed Y/N and security-type lists. The row classes at the end of this
                        // class supply the ValueMember and DisplayMember property names.
                        List<GetCompulsoryDemat> loDemat = new List<GetCompulsoryDemat>();
                        loDemat.Add(new GetCompulsoryDemat() { COMPULSORYDEMAT = "Y" });
                        loDemat.Add(new GetCompulsoryDemat() { COMPULSORYDEMAT = "N" });
                        cbCompulsoryDemat.ItemsSource = loDemat;
                        cbCompulsoryDemat.ValueMember = "COMPULSORYDEMAT";
                        cbCompulsoryDemat.DisplayMember = "COMPULSORYDEMAT";

                        List<GetScripType> loHolding = new List<GetScripType>();
                        loHolding.Add(new GetScripType() { CSCRIPTYPE = "EQ" });
                        loHolding.Add(new GetScripType() { CSCRIPTYPE = "MF" });
                        loHolding.Add(new GetScripType() { CSCRIPTYPE = "BOND" });
                        loHolding.Add(new GetScripType() { CSCRIPTYPE = "DEBT" });
                        loHolding.Add(new GetScripType() { CSCRIPTYPE = "PREF" });
                        loHolding.Add(new GetScripType() { CSCRIPTYPE = "IDR" });
                        loHolding.Add(new GetScripType() { CSCRIPTYPE = "WT" });
                        cbSecurityType.ItemsSource = loHolding;
                        cbSecurityType.ValueMember = "CSCRIPTYPE";
                        cbSecurityType.DisplayMember = "CSCRIPTYPE";

                        List<GetNBFCEligible> loNBFC = new List<GetNBFCEligible>();
                        loNBFC.Add(new GetNBFCEligible() { NBFCELIGIBLE = "Y" });
                        loNBFC.Add(new GetNBFCEligible() { NBFCELIGIBLE = "N" });
                        cboNBFCEligible.ItemsSource = loNBFC;
                        cboNBFCEligible.ValueMember = "NBFCELIGIBLE";
                        cboNBFCEligible.DisplayMember = "NBFCELIGIBLE";

                        List<GetActive> loActive = new List<GetActive>();
                        loActive.Add(new GetActive() { INACTIVE = "Y" });
                        loActive.Add(new GetActive() { INACTIVE = "N" });
                        cboActive.ItemsSource = loActive;
                        cboActive.ValueMember = "INACTIVE";
                        cboActive.DisplayMember = "INACTIVE";

                        List<GetDPActive> loApprovedForDP = new List<GetDPActive>();
                        loApprovedForDP.Add(new GetDPActive() { DPINACTIVE = "Y" });
                        loApprovedForDP.Add(new GetDPActive() { DPINACTIVE = "N" });
                        cboDPActive.ItemsSource = loApprovedForDP;
                        cboDPActive.ValueMember = "DPINACTIVE";
                        cboDPActive.DisplayMember = "DPINACTIVE";

                        // Container 0 holds sectors, container 1 analysts and container 2 exchange
                        // rows. Both lookups are sorted before binding.
                        List<GetSectorLookup> loSector = DeCompressor.Execute<List<GetSectorLookup>>(mListContainer[0].ListItem);
                        lkpSectorCode.ItemsSource = loSector.OrderBy(x => x.CSECTOR);
                        lkpSectorCode.PopupWidth = 420;
                        lkpSectorCode.PopupHeight = 350;

                        List<GetAnalystmaster> loAnalyst = DeCompressor.Execute<List<GetAnalystmaster>>(mListContainer[1].ListItem);
                        // An extra analyst entry with a blank code and name is added, so the
                        // lookup always offers an empty choice.
                        loAnalyst.Add(new GetAnalystmaster() { ANALYSTCODE = "          ", ANALYSTNAME = " " });
                        lkpAnalystCode.ItemsSource = loAnalyst.OrderBy(x => x.ANALYSTCODE);
                        lkpAnalystCode.ValueMember = "ANALYSTCODE";
                        lkpAnalystCode.DisplayMember = "ANALYSTCODE";
                        lkpAnalystCode.PopupWidth = 355;
                        lkpAnalystCode.PopupHeight = 350;

                        List<GetCashCompanyDetails> loExchange = DeCompressor.Execute<List<GetCashCompanyDetails>>(mListContainer[2].ListItem);
                        List<GetCashCompanyDetails> loCompExch = (List<GetCashCompanyDetails>)GrConrCashCompany.ItemsSource;
                        if (loCompExch != null)
                        {
                            foreach (var Exch in loCompExch)
                            {
                                // For each exchange already shown in the grid, that grid row
                                // replaces the matching row from the service at the same position,
                                // so the service's order is kept. For example, service rows [BSE,
                                // NSE] and a grid NSE row give [BSE from the service, NSE from the
                                // grid]. SingleOrDefault throws if the service returns an exchange
                                // twice.
                                int lnExchPos = loExchange.IndexOf(loExchange.SingleOrDefault(item => item.EXCHANGE == Exch.EXCHANGE));
                                if (lnExchPos >= 0)
                                {
                                    loExchange.RemoveAt(lnExchPos);
                                    loExchange.Insert(lnExchPos, Exch);
                                }
                            }
                        }
                        // On insert every exchange row's codes are blanked, so a new company does
                        // not inherit the previous record's codes.
                        if (CurrCRUDState == "Inserted")
                        {
                            for (int i = 0; i <= loExchange.Count() - 1; i++)
                            {
                                loExchange[i].STKCODE = "";
                                loExchange[i].SYMBOL = "";
                                loExchange[i].SERIES = "";
                            }
                        }
                        GrConrCashCompany.ItemsSource = loExchange;
                    }
                    if (CurrCRUDState == "Inserted")
                    {

                        EnableDisableControls(false);
                        // In these Y/N lists index 1 is "N" and index 0 is "Y", so a new company
                        // starts with demat "N", NBFC "N" and active "Y".
                        cbCompulsoryDemat.SelectedIndex = 1;
                        lkpAnalystCode.SelectedIndex = 0;
                        cboNBFCEligible.SelectedIndex = 1;
                        cboActive.SelectedIndex = 0;
                        lkpSectorCode.SelectedIndex = 0;
                        spnValuationFactor.IsEnabled = true;
                        spnMtfValFac.IsEnabled = true;
                        ntxtIssueSize.IsEnabled = false;
                        ctxtAnalystName.IsEnabled = false;
                        ctxtSearchAccountCode.IsReadOnly = true;
                        ntxtIssueSize.Text = "0";
                        ntxtDividend.Text = "0";
                        ntxtRightsRatio1.Text = "0";
                        ntxtRightsRatio2.Text = "0";
                        ntxtBonusRatio1.Text = "0";
                        ntxtBonusRatio2.Text = "0";
                        ntxtRightsRate.Text = "0";
                        ntxtPremium.Text = "0";
                        ntxtHairCut.Text = "0";
                        spnValuationFactor.Text = "0";
                        spnMtfValFac.Text = "0";
                        ntxtNBFCRatio.Text = "0";
                        // The dates get the placeholder text that Assign turns back into an empty
                        // string when saving.
                        ddpBookClosureDate.EditValue = "01/01/0001";
                        ddpRecordDate.EditValue = "01/01/0001";
                        ddpCutOffDate.EditValue = "01/01/0001";
                        lkpSectorCode.Text = "UNKNOWN-SECTOR";
                        chkNCASHAPPROVEDSCRIP.IsChecked = false;
                        chkNT1SCRIP.IsChecked = false;
                        chkNWARRANTSCRIP.IsChecked = false;
                        ctxtTelnoFen.Focus();
                    }
                    else if (CurrCRUDState == "Updated")
                    {
                        EnableDisableControls(false);
                        myPager.IsEnabled = false;
                        spnValuationFactor.IsEnabled = true;
                        spnMtfValFac.IsEnabled = true;
                        // In edit mode the company code stays read-only, so it cannot be changed
                        // on an existing record.
                        ctxtCompanyCode.IsReadOnly = true;
                        ntxtIssueSize.IsEnabled = false;
                        ctxtAnalystName.IsEnabled = false;
                        ctxtSearchAccountCode.IsReadOnly = true;
                        // Focus is queued through the dispatcher so it is applied after the
                        // controls finish changing state.
                        ctxtTelnoFen.Dispatcher.BeginInvoke(() => { this.ctxtTelnoFen.Focus(); });
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Returns the fixed caption "Cash Market".
        /// </summary>
        public string GetTitle()
        {
            return "Cash Market";
        }

        /// <summary>
        /// The company name box receives focus by default.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return this.ctxtTelnoFen; }
        }

        /// <summary>
        /// Single-property row types for the fixed combo lists. Their property names must match the
        /// ValueMember and DisplayMember strings set in the details handler.
        /// </summary>
        public class GetScripType
        {
            public string CSCRIPTYPE { get; set; }
        }

        public class GetCompulsoryDemat
        {
            public string COMPULSORYDEMAT { get; set; }
        }

        public class GetNBFCEligible
        {
            public string NBFCELIGIBLE { get; set; }
        }

        public class GetActive
        {
            public string INACTIVE { get; set; }
        }
        public class GetDPActive
        {
            public string DPINACTIVE { get; set; }
        }

        #region "Dispose"
        /// <summary>
        /// Releases the form. It aborts both service clients and detaches their completion
        /// handlers, unhooks the search window, print dialog and control events, and sets the
        /// cached lists, strings and counters to null or zero. After this, the details completion
        /// returns early because mClient is null.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetCashCompanyMasterDetailsCompleted -= new EventHandler<GetCashCompanyMasterDetailsCompletedEventArgs>(mCashCoDtls_GetCashCompanyMasterDetailsCompleted);
                mClient.GetCashCompanyMasterUpdateCompleted -= new EventHandler<GetCashCompanyMasterUpdateCompletedEventArgs>(mClient_CashCompanyMasterUpdateCompleted);
                mClient.GetCashCompanyMasterViewCompleted -= new EventHandler<GetCashCompanyMasterViewCompletedEventArgs>(mClient_GetCashCompanyMasterViewCompleted);
                mClient = null;
            }
            if (mDos != null)
            {
                mDos.Abort();
                mDos.GetDosCashCompanyMasterCompleted -= mDos_GetDosCashCompanyMasterCompleted;
                mDos = null;
            }
            if (mSearchBox != null)
            {
                mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
                mSearchBox.Closed -= new EventHandler(mSearchBox_Closed);
                mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
                mSearchBox = null;
            }
            if (dxWindow != null)
            {
                dxWindow.Closed -= new EventHandler(dxBillPrint_Closed);
                dxWindow.Opened -= new EventHandler(dxBillPrint_Opened);
               
            }
            RolesDet = null;
            loCashCompanyHeader = null;
            obj1 = null;
            mListContainer = null;
            ListSearchComp = null;
            objdeab = null;
            lstShortcutInfo = null;
            cboNBFCEligible.SelectedIndexChanged -= cboNBFCEligible_SelectedIndexChanged;
            lkpAnalystCode.SelectedIndexChanged -= lkpAnalystCode_SelectedIndexChanged;
            cbCompulsoryDemat.KeyDown -= new KeyEventHandler(cbCompulsoryDemat_KeyDown);
            cboNBFCEligible.KeyDown -= new KeyEventHandler(cboNBFCEligible_KeyDown);
            cbCompulsoryDemat.KeyDown -= new KeyEventHandler(cbCompulsoryDemat_KeyDown);
            cboActive.KeyDown -= new KeyEventHandler(cboNBFCEligible_KeyDown);
            cboDPActive.KeyDown -= new KeyEventHandler(cboNBFCEligible_KeyDown);
            ddpBookClosureDate.PopupOpened -= new RoutedEventHandler(ddpBook_PopupOpened);
            ddpRecordDate.PopupOpened -= new RoutedEventHandler(ddpRecord_PopupOpened);
            ddpCutOffDate.PopupOpened -= new RoutedEventHandler(ddpCutOff_PopupOpened);
            lkpSectorCode.PopupOpened -= new RoutedEventHandler(Sector_PopupOpened);
            cbCompulsoryDemat.PopupOpened -= new RoutedEventHandler(CompulsoryDemat_PopupOpened);
            cboNBFCEligible.PopupOpened -= new RoutedEventHandler(NBFCEligible_PopupOpened);
            cboActive.PopupOpened -= new RoutedEventHandler(Active_PopupOpened);
            lkpAnalystCode.PopupOpened -= new RoutedEventHandler(Analyst_PopupOpened);
            myPager.PagerIndexChanged -= myPager_PagerIndexChanged;
            grVwCashCompany.ShowGridMenu -= grVwCashCompany_ShowGridMenu;
            grVwCashCompany.ShowingEditor -= grVwCashCompany_ShowingEditor;
            this.Loaded -= new RoutedEventHandler(BaseControl_Loaded);
            dxWindow = null;
            _PrintOptionsSC = null;
            app = null;
            // Resets the pager positions and the maximum record count together.
            ln_RecNo = CurrentRecordNumber = ln_MaxRecNo = 0;
            lcFinancialYear = p_Error = lcInternalCode = lcAccountGroupCode = lcBranchCode = OptionCalledFor = lcAnalystCode = lcSegmentdetail = lcOowncode = null;
            CurrCRUDState = null;
            lnSectorCode = 0;
            loCashCompanyHeader = null;
            usrReportCashCompanyMaster = null;



        }
        #endregion

    }
}
