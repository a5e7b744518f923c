/*
 * Maintains the link between an extra charge code and a posting account for the current firm. The
 * form has a charge-code lookup, a description box and a posting-account box, driven by a shared
 * CRUD toolbar and a record pager. The constructor starts GetPostingAccountDetail, which fills the
 * lookup and the button permissions, and FillRecords, whose row count sizes the pager; paging or a
 * browse double-click calls FetchingRecord, and the returned row becomes LayoutRoot's DataContext.
 * Saving first checks the typed account against Ldfibs through a SQL query on a second service,
 * and only when a row comes back sends Assign's payload to GetPostAccountDtlUpdate. CurrCRUDState,
 * set by the toolbar callbacks, picks the operation number and what the update callback does
 * afterwards.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Linq;
using System.Windows.Threading;
using System.Xaml;
using System.Xml.Linq;
using System.IO;
using Model;
using DevExpress.Xpf.Editors;
using AppControls;
using FenraTo.CustomControl;
using DevExpress.Xpf.Data;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.Editors.DataPager;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.RichEdit;
using DevExpress.Utils;
using System.Data.Common;
using System.ServiceModel;
using FenraTo.MasterProxy;
using System.Windows.Controls.Primitives;
using TalteTra;
using DevExpress.Xpf.Printing;
using DevExpress.XtraPrinting;
using DevExpress.XtraPrinting.Drawing;
using FenraTo.ServiceReference1;
using ButtonType = AppControls.ButtonType;
namespace FenraTo.Master.ExtraChargesMaster
{
    public partial class PostAccountDetail : BaseControl, IBaseControl
    {
        /// <summary>
        /// Permission flags for the toolbar. Add, Edit and Delete start false and are overwritten
        /// from the first tilde-separated field of vCBDetail in the detail callback; Search stays
        /// true until Dispose.
        /// </summary>
        private bool Add = false;
        private bool Edit = false;
        private bool Delete = false;
        private bool Search = true;
        /// <summary>
        /// Current record number for the pager. It is reset to 1 on cancel and set from the pager
        /// index or from a browse row's NRECORDNO.
        /// </summary>
        private int? ln_RecNo = 1;
        /// <summary>
        /// Total count (vCount) from the last non-empty GetPostingAccount result. It is passed to
        /// the pager only for Normal loads.
        /// </summary>
        private int ln_MaxRecNo = 0;
        /// <summary>
        /// Holds Inserted, Updated or Deleted, set by the toolbar callbacks before each handler
        /// runs. Assign maps it to an option number, and the update callback branches on it and
        /// puts it in the success message.
        /// </summary>
        string CurrCRUDState = string.Empty;

        /// <summary>
        /// Rows from the latest GetPostingAccount response. FillRecords reads its Count without a
        /// null check, so Browse and Excel rely on an earlier load having filled it.
        /// </summary>
        public List<Model.GetPostingAccount> loPostingAccount;
        string lcSql = string.Empty;
        string p_Error = string.Empty;
        string lcPostingCode = string.Empty;
        string lcChargeCode = string.Empty;
        string sRepHdr = string.Empty;
        string lcFieldname = string.Empty;
        string lcColorStyle = string.Empty;
        string lcStr = string.Empty;
        string lcPostingAccount = string.Empty;
        string lo_MsgStr = string.Empty;

        List<tbllds> lstShortcutInfo = new List<tbllds>();
        PostingAccountDetailSC PostingAccountDetlSC = null;

        /// <summary>
        /// Decompressed container from the detail response; its first entry carries the charge-code
        /// list.
        /// </summary>
        List<ListContainer> mListContainer = null;
        /// <summary>
        /// Rows parsed from the posting-code check; a non-empty list means the account was found.
        /// </summary>
        List<Model.tblld> pics1 = null;

        /// <summary>
        /// mExcelBox serves as both the browse window and the export source. ExportPostingAccounts
        /// reads its grid, so the grid must hold the rows before an export.
        /// </summary>
        SearchBox mBrowseBox = new SearchBox();
        SearchBox mExcelBox = new SearchBox();
        LDSearchWindow mSearchBox = new LDSearchWindow();

        /// <summary>
        /// Service clients are created anew for each call, and the field keeps only the latest one,
        /// which Dispose aborts and detaches.
        /// </summary>
        FenraTo.MasterProxy.MasterServiceClient mClient = null;
        ServiceReference1.Service1Client loWebSrv = null;

        /// <summary>
        /// Order matters here. The controls must exist before ShortCutBind and EnableDisable touch
        /// them, GetBasicDetails and FillRecords start async loads whose callbacks fill the lookup
        /// and the pager, and CrudNavigation wires the toolbar last.
        /// </summary>
        public PostAccountDetail()
        {
            AllowMultipleInstance=false;
            this.InitializeComponent();
            ShortCutBind();
            EnableDisable(false);
            GetBasicDetails();
            FillRecords("Normal");
            MyControlManager.SetIsRequired(leChargesCode, true);
            CrudNavigation();
        }


        /// <summary>
        /// Builds the eight rows of the shortcut help grid that InfoClick brings up; only Add, Edit
        /// and Delete carry an STr4 code.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "POSTACCOUNTDETAILADD" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "POSTACCOUNTDETAILEDIT" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "POSTACCOUNTDETAILDELETE" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }

        /// <summary>
        /// Handles only the Space key. For a ComboBoxEdit it closes an open popup and opens a
        /// closed one; other keys are left to the control.
        /// </summary>
        private void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            Control myobj = (Control)sender;
            if (e.Key == Key.Space)
            {
                if (myobj is ComboBoxEdit)
                {
                    ComboBoxEdit mycombo = (ComboBoxEdit)myobj;
                    if (mycombo.IsPopupOpen) mycombo.ClosePopup(); else mycombo.ShowPopup();
                }
                if (myobj is LookUpEditBase)
                {
                    LookUpEditBase mycombo1 = (LookUpEditBase)myobj;
                    if (mycombo1.IsPopupOpen) mycombo1.ShowPopup(); else mycombo1.ClosePopup();
                }
            }
        }

        /// <summary>
        /// Sets five toolbar buttons in one call. Every caller in this form passes the permission
        /// fields and false for Save.
        /// </summary>
        private void BtnEnableDissable(bool Add, bool Edit, bool Delete, bool Search, bool Save)
        {
            crud.SetEnable(ButtonType.Add, Add);
            crud.SetEnable(ButtonType.Edit, Edit);
            crud.SetEnable(ButtonType.Delete, Delete);
            crud.SetEnable(ButtonType.Search, Search);
            crud.SetEnable(ButtonType.Save, Save);
        }

        /// <summary>
        /// First step of a save. It asks the data-table service whether the typed posting account
        /// exists in Ldfibs for the current firm with group code 'CL '. The reply arrives in
        /// loWebSrv_LD_DataTableCompleted with the tag PostingCodeExist.
        /// </summary>
        private void CheckPostingCodeExist()
        {
            lcSql = string.Empty;
            p_Error = string.Empty;
            lcPostingCode = ctxtPostingAccount.Text;
            Int16 lnFinCurYear = 0;
            // Takes the first four characters of FinancialYear as a number; a shorter or
            // non-numeric value throws here, before any query is sent.
            lnFinCurYear = Convert.ToInt16(CurrentCompany.FinancialYear.Substring(0, 4));
            // Single quotes in the posting code are doubled so the literal stays intact. The query
            // text is then sent as UTF-16 bytes.
            lcSql += " Select Ldfibs.Oowncode as Str1 from Ldfibs Ldfibs Where Ldfibs.Firmnumber = '" + CurrentCompany.Firmnumber + "' and Ldfibs.Oowncode = '" + (lcPostingCode ?? string.Empty).Replace("'", "''") + "' and (Ldfibs.Groupcode='CL ')";
            loWebSrv = ServiceFactory.CreateService1Client();
            // The callback detaches this handler, so each fresh client carries exactly one
            // subscription.
            loWebSrv.LD_DatatableCompleted += new EventHandler<FenraTo.ServiceReference1.LD_DatatableCompletedEventArgs>(loWebSrv_LD_DataTableCompleted);
            loWebSrv.LD_DatatableAsync(System.Text.Encoding.Unicode.GetBytes(lcSql), p_Error, "PostingCodeExist");
        }

        /// <summary>
        /// Loads one record by its number. The Fetching tag sends the callback to its default
        /// branch, which binds the first returned row as DataContext.
        /// </summary>
        public void FetchingRecord(int? nRecordNo)
        {
            try
            {
                // The inputs are disabled while the record is loading; the callback does not
                // re-enable them.
                EnableDisable(false);
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetPostingAccountCompleted += new EventHandler<MasterProxy.GetPostingAccountCompletedEventArgs>(mClient_GetPostingAccountCompleted);
                mClient.GetPostingAccountAsync(nRecordNo, false, false, "", "", "Fetching");
            }
            catch (Exception aex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(aex.Message, aex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Hooks the toolbar to this form. Each changing action records CurrCRUDState before
        /// calling its handler, because Assign and the update callback read that state later.
        /// </summary>
        private void CrudNavigation()
        {
            _CurrCRUDControl = crud;
            crud.control = leChargesCode;
            crud.AddFunc = () => { CurrCRUDState = "Inserted"; BasicButtons_AddClick(null, null); return true; };
            crud.EditFunc = () => { CurrCRUDState = "Updated"; BasicButtons_EditClick(null, null); return true; };
            crud.DeleteFunc = () => { CurrCRUDState = "Deleted"; BasicButtons_DeleteClick(null, null); return true; };
            crud.ExcelFunc = () => { BasicButtons_ExcelClick(null, null); return true; };
            crud.BrowseFunc = () => { BasicButtons_BrowseClick(null, null); return true; };
            crud.SaveFunc = () => { BasicButtons_SaveClick(null, null); return true; };
            crud.InfoFunc = () => { InfoClick(); return true; };
            // Validation goes through CommandValidate, which runs the validation rules over this
            // whole control.
            crud.ValidateFunc = CommandValidate;
            // Cancel drops the edits by reloading with Normal, puts the pager back on record 1 and
            // restores the permission-based buttons with Save off. Focus is queued on the
            // dispatcher so it runs after the current work.
            crud.CancelFunc = () =>
            {
                EnableDisable(false);
                FillRecords("Normal");
                ln_RecNo = 1;
                myPager._CurrRec = 1;
                myPager.IsEnabled = true;
                BtnEnableDissable(Add, Edit, Delete, Search, false);
                MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() => leChargesCode.Focus()));
                return true;
            };
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Requests posting-account rows for the Normal, Browse, Excel and Search flows. For Browse
        /// and Excel, a cached list with more than one row is shown or exported at once and no
        /// request is made. Otherwise lbSelect is set and the server is asked, with cCalledFor as
        /// the callback tag. Example: after a load of 5 rows, Browse shows those 5 in a tab; with 1
        /// row it queries again with lbSelect true.
        /// </summary>
        public void FillRecords(string cCalledFor)
        {
            try
            {
                lcSql = string.Empty;
                bool lbBrowse = false;
                bool lbSelect = false;
                lcChargeCode = string.Empty;
                IsLoading = true;
                EnableDisable(false);
                if (cCalledFor == "Browse" || cCalledFor == "Excel")
                {
                    if (loPostingAccount.Count > 1)
                    {
                        IsLoading = false;
                        if (cCalledFor == "Browse")
                        {
                            IsLoading = false;
                            mExcelBox.GridControl.ShowLoadingPanel = false;
                            mExcelBox.GridControl.ItemsSource = loPostingAccount;
                            mExcelBox.GridView.ReportCode = "744";
                            // The cached rows open in a new tab titled from TitleHint.
                            AddTabItem(mExcelBox.GridControl, String.Format("{0}-Browse Window", TitleHint));
                        }
                        else if (cCalledFor == "Excel")
                        {
                            mExcelBox.GridControl.ShowLoadingPanel = false;
                            mExcelBox.GridControl.ItemsSource = loPostingAccount;
                            ExportPostingAccounts();
                        }
                        // The early return skips the service call; IsLoading has already been
                        // reset above.
                        return;
                    }
                    else
                    {
                        if (cCalledFor == "Browse")
                        {
                            mExcelBox.GridControl.ShowLoadingPanel = true;
                        }
                        else if (cCalledFor == "Excel")
                        {
                            mExcelBox.GridControl.ShowLoadingPanel = true;
                        }
                        lbSelect = true;
                    }
                }
                else if (cCalledFor == "Search" || cCalledFor == "Browse" || cCalledFor == "Excel")
                {
                    lbSelect = true;
                }
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetPostingAccountCompleted += new EventHandler<MasterProxy.GetPostingAccountCompletedEventArgs>(mClient_GetPostingAccountCompleted);
                // The record number is null and lcChargeCode was just cleared, so no single record
                // or charge code is asked for; lbBrowse is always false here.
                mClient.GetPostingAccountAsync(default(int?), lbSelect, lbBrowse, lcChargeCode, cCalledFor, cCalledFor);
               
            }
            catch (Exception ex)
            {
                // The message text starts with the 01~ prefix that MessageHelper receives
                // elsewhere for error texts.
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Entry point for export. With several cached rows it exports at once. With exactly one
        /// row it builds a fresh SearchBox grid and calls FillRecords with Excel. With no rows or a
        /// null list it shows a message. Example: Count 1 reaches FillRecords, whose Count &gt; 1
        /// test fails, so it queries again and the callback's Excel branch exports.
        /// </summary>
        public void GenerateExcelFile()
        {
            try
            {
                if (loPostingAccount != null && loPostingAccount.Count == 1)
                {
                    mExcelBox = new SearchBox();
                    if (mExcelBox.GridControl.ItemsSource == null)
                    {
                        CreateBrowseGrid();
                        mExcelBox.Open(true);
                        FillRecords("Excel");
                    }
                }
                else if (loPostingAccount != null && loPostingAccount.Count > 1)
                {
                    ExportPostingAccounts();
                }
                else MessageHelper.Show("No record found for Export to Excel.");
            }
            catch (Exception aex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(aex.Message, aex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Exports whatever mExcelBox's grid holds, under a header naming the financial year. The
        /// field names and colour names are pipe-separated lists paired by position, so SCODE goes
        /// with Cyan and SNAME with Yellow. A non-blank result string is shown as a message.
        /// </summary>
        void ExportPostingAccounts()
        {
            sRepHdr = "Scrip Charges Exception for Financial Year : " + CurrentCompany.FinancialYear;
            lcFieldname = "SCODE" + "|" + "SNAME" + "|";
            lcColorStyle = "Cyan" + "|" + "Yellow" + "|";
            lcStr = TalteTra.ExportToExcel.ExportDataGrid(mExcelBox.GridControl, "ScripChgException", "ScripChgException", sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0, null);
            if (!string.IsNullOrWhiteSpace(lcStr)) MessageHelper.Show(lcStr, "Export Done", "");
        }

        /// <summary>
        /// Defines three columns for the browse and export grid. The six arrays are parallel, one
        /// entry per column, so a new column needs an entry in every array.
        /// </summary>
        public void CreateBrowseGrid()
        {
            try
            {
                mExcelBox.SearchTitle = "Browse Posting Account Detail Master";
                mExcelBox.SetFieldHeader(new string[] { "Extra Charge Code", "Extra Charge Description", "Posting Account" });
                mExcelBox.SetDataType(new string[] { "C", "C", "C" });
                mExcelBox.SetFieldName(new string[] { "CHARGECODE", "INTERNALDESCRIPTION", "POSTINGACCOUNT" });
                mExcelBox.SetColumnVisible(new string[] { "Y", "Y", "Y" });
                mExcelBox.SetColumnWidth(new string[] { "120", "250", "120" });
                mExcelBox.SetColumnSummary(new string[] { "N", "N", "N" });
                mExcelBox.ShowColumnChooser(false);
            }
            catch (Exception aex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(aex.Message, aex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Builds the update payload from the trimmed lookup text and posting-account text. The
        /// option number is 1 for Inserted, 2 for Updated and 3 for anything else, including
        /// Deleted and an empty state.
        /// </summary>
        private PostingAccountDetailSC Assign()
        {
            lcChargeCode = leChargesCode.Text.Trim();
            lcPostingAccount = ctxtPostingAccount.Text.Trim();
            int lnopt = CurrCRUDState == "Inserted" ? 1 : CurrCRUDState == "Updated" ? 2 : 3;
            PostingAccountDetlSC = new PostingAccountDetailSC()
            {
                icFirmnumber = CurrentCompany.Firmnumber,
                icChargeCode = lcChargeCode,
                icPostingAccount = lcPostingAccount,
                inOptionselected = lnopt
            };
            return PostingAccountDetlSC;
        }

        /// <summary>
        /// Checks the two required fields. On failure it cancels the pending toolbar transaction,
        /// shows a message and queues focus to the field at fault. A posting account of one
        /// character also fails, e.g. 'A' is rejected and 'AB' passes; the length test uses the
        /// untrimmed text, so ' A' passes.
        /// </summary>
        public bool ValidateControls()
        {
            bool lbRetStatus = false;
            AppControls.ErrorWindow.Result dr;
            lo_MsgStr = string.Empty;
            p_Error = string.Empty;
            lbRetStatus = true;
            if (leChargesCode.Text.Trim() == string.Empty)
            {
                crud.CancelTransaction();
                dr = MessageHelper.Show("Extra Charges Code cannot be Left Empty", "Charges Code Problem");
                MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() => leChargesCode.Focus()));
                return false;
            }
            else if (ctxtPostingAccount.Text.Trim() == string.Empty || ctxtPostingAccount.Text.Length<=1)
            {
                crud.CancelTransaction();
                dr = MessageHelper.Show("Posting Account cannot be Left Empty", "Posting Account Problem");
                MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() => ctxtPostingAccount.Focus()));
                return false;
            }
            return lbRetStatus;
        }

        /// <summary>
        /// Toggles only the charge-code lookup and the posting-account box; the description box is
        /// not changed here.
        /// </summary>
        public void EnableDisable(bool status)
        {
            leChargesCode.IsEnabled = ctxtPostingAccount.IsEnabled = status;
        }

        /// <summary>
        /// Shows the validation errors and returns false when any validation rule on this control
        /// fails.
        /// </summary>
        private bool CommandValidate()
        {
            if (MyValidationHelper.IsValid(this, this) == false) { { ShowValidationError(); return false; } }
            return true;
        }
        /// <summary>
        /// Asks for the charge-code list and the permission string, passing POST as the first
        /// argument. The response lands in mClient_GetPostingAccountDetailCompleted.
        /// </summary>
        private void GetBasicDetails()
        {

            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetPostingAccountDetailCompleted += new EventHandler<GetPostingAccountDetailCompletedEventArgs>(mClient_GetPostingAccountDetailCompleted);
            mClient.GetPostingAccountDetailAsync("POST", null);
        }

        #region Mouse Events
        /// <summary>
        /// Save only validates and starts the existence check. The insert or update itself is sent
        /// from the check's callback once the account is found.
        /// </summary>
        private void BasicButtons_SaveClick(object sender, BasicButtonArgs e)
        {
            if (ValidateControls())
            {
                IsLoading = true;
                CheckPostingCodeExist();
            }
        }

        /// <summary>
        /// Opens a browse window when a record is bound. A fresh SearchBox gets the double-click
        /// handler each time, and FillRecords then fills it from the cache or from the server.
        /// </summary>
        private void BasicButtons_BrowseClick(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                IsLoading = true;
                mExcelBox = new SearchBox();
                mExcelBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mExcelBox_GridDoubleClickHandler);
                CreateBrowseGrid();
                mExcelBox.Open(true);
                mExcelBox.GridControl.ShowLoadingPanel = true;
                FillRecords("Browse");
            }
            else
            {
                MessageHelper.Show("No data found.");
            }
        }

        /// <summary>
        /// A double-click on a browse row switches to the first tab and loads that row into the
        /// form, using the record number read from its NRECORDNO cell.
        /// </summary>
        private void mExcelBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            TabControl.SelectedIndex = 0;
            int lnextension = Convert.ToInt32(mExcelBox.GridControl.GetCellValue(SelectedRecordNo, "NRECORDNO"));
            ln_RecNo = lnextension;
            FetchingRecord(lnextension);
        }



        /// <summary>
        /// Clears and enables the fields for a new entry. The pager is disabled so paging can't
        /// replace the form during entry.
        /// </summary>
        private void BasicButtons_AddClick(object sender, BasicButtonArgs e)
        {
            EnableDisable(true);
            leChargesCode.Text = string.Empty;
            ctxtChargeDescription.Text = string.Empty;
            ctxtPostingAccount.Text = string.Empty;
            myPager.IsEnabled = false;
            leChargesCode.Focus();
        }

        /// <summary>
        /// EnableDisable(true) turns on both inputs, then the charge code and description are
        /// locked again, so an edit can change only the posting account.
        /// </summary>
        private void BasicButtons_EditClick(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                myPager.IsEnabled = false;
                EnableDisable(true);
                leChargesCode.IsEnabled = false;
                ctxtChargeDescription.IsEnabled = false;
                ctxtPostingAccount.Focus();
            }
            else
            {
                MessageHelper.Show("No Record to Edit.");
            }
        }

        /// <summary>
        /// Delete skips validation and the existence check and sends Assign's payload straight to
        /// the update service. With CurrCRUDState set to Deleted, Assign gives option 3.
        /// </summary>
        private void BasicButtons_DeleteClick(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                myPager.IsEnabled = false;
                mClient = ServiceFactory.CreateMasterClient();
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetPostAccountDtlUpdateCompleted += new EventHandler<GetPostAccountDtlUpdateCompletedEventArgs>(mClient_GetPostAccountDtlUpdateCompleted);
                mClient.GetPostAccountDtlUpdateAsync(Assign(), CurrCRUDState, null);
            }
            else
            {
                MessageHelper.Show("Tables does not contain any record for Deletion.");
            }
        }

        private void BasicButtons_ExcelClick(object sender, BasicButtonArgs e)
        {
            GenerateExcelFile();
        }

    #endregion

        /// <summary>
        /// When the lookup popup closes, the description box is filled from the selected
        /// GetExtraCodeMaster's INTERNALDESCRIPTION.
        /// </summary>
        private void leChargesCode_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                if (leChargesCode.SelectedItem != null)
                {
                    string aaa = (leChargesCode.SelectedItem as Model.GetExtraCodeMaster).CHARGECODE;
                    ctxtChargeDescription.Text = (leChargesCode.SelectedItem as Model.GetExtraCodeMaster).INTERNALDESCRIPTION;
                }
            }
            catch (Exception aex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(aex.Message, aex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Repeats the PopupClosed fill when focus leaves the lookup.
        /// </summary>
        private void leChargesCode_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                if (leChargesCode.SelectedItem != null)
                {
                    string aaa = (leChargesCode.SelectedItem as Model.GetExtraCodeMaster).CHARGECODE;
                    ctxtChargeDescription.Text = (leChargesCode.SelectedItem as Model.GetExtraCodeMaster).INTERNALDESCRIPTION;
                }
            }
            catch (Exception aex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(aex.Message, aex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #region CustomPagerHandling
        /// <summary>
        /// Each pager move loads the chosen record number through FetchingRecord.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue;
            FetchingRecord(ln_RecNo);
        }

        #endregion

        #region ResponseHandling

        /// <summary>
        /// Fills the charge-code lookup from the first container entry and reads permissions from
        /// vCBDetail. Its first pipe field, when it has a tilde after position 0, is split into the
        /// Add, Edit and Delete flags. Example: 'True~False~True|...' enables Add and Delete but
        /// not Edit.
        /// </summary>
        private void mClient_GetPostingAccountDetailCompleted(object sender, MasterProxy.GetPostingAccountDetailCompletedEventArgs e)
        {
            // Returns early when the client field is null, as after Dispose.
            if (mClient == null) return;
            mClient.GetPostingAccountDetailCompleted -= new EventHandler<GetPostingAccountDetailCompletedEventArgs>(mClient_GetPostingAccountDetailCompleted);
            mListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error, "")==true && DeCompressor.Execute(e.Result, out mListContainer) == true)
            {
                leChargesCode.ItemsSource = DeCompressor.Execute<List<Model.GetExtraCodeMaster>>(mListContainer[0].ListItem);
                leChargesCode.AutoPopulateColumns = false;
                leChargesCode.PopupWidth=360;
                leChargesCode.PopupHeight=440;
                // Only the first pipe-separated field of vCBDetail is used.
                string[] lcComboValue = e.vCBDetail.Split('|');
                if (!string.IsNullOrWhiteSpace(lcComboValue[0]) && lcComboValue[0].IndexOf("~") > 0)
                {
                    string[] lcPagerValue = lcComboValue[0].Split('~');
                    Add = Convert.ToBoolean(lcPagerValue[0]);
                    Edit = Convert.ToBoolean(lcPagerValue[1]);
                    Delete = Convert.ToBoolean(lcPagerValue[2]);
                }
                BtnEnableDissable(Add, Edit, Delete, Search, false);
            }
        }


        /// <summary>
        /// Routes GetPostingAccount results by the tag passed as user state. Normal also sets up
        /// the pager with the reported count. Browse fills the browse grid when rows exist. Excel
        /// fills the grid and exports. Every other tag, including Normal and Fetching, binds the
        /// first row as DataContext, or clears the lookup text when the result is empty.
        /// </summary>
        private void mClient_GetPostingAccountCompleted(object sender, MasterProxy.GetPostingAccountCompletedEventArgs e)
        {
            if (DeCompressor.ErrorHandle(e.Error, "")==true && DeCompressor.Execute(e.Result, out loPostingAccount) == true)
            {
                // An empty result leaves ln_MaxRecNo at its previous value.
                if (loPostingAccount.Count > 0) ln_MaxRecNo = e.vCount;
                if (e.UserState.Equals("Normal")) myPager.InitializePager(ln_MaxRecNo);
                if (e.UserState.Equals("Browse"))
                {
                    if (loPostingAccount.Count > 0)
                    {
                        IsLoading = false;
                        mExcelBox.GridControl.ItemsSource = loPostingAccount;
                        mExcelBox.GridView.ReportCode = "375";
                        AddTabItem(mExcelBox.GridControl, String.Format("{0}-Browse Window", TitleHint));
                    }
                }
                else if (e.UserState.Equals("Excel"))
                {
                    mExcelBox.GridControl.ItemsSource = loPostingAccount;
                    ExportPostingAccounts();
                }
                else
                {
                    if (loPostingAccount.Count() > 0)
                    {
                        LayoutRoot.DataContext = loPostingAccount[0];
                    }
                    else
                    {
                        leChargesCode.Text = string.Empty;
                    }
                }
            }
            // The loading state and the grid's loading panel are cleared whether or not the
            // response decoded, so a failed call doesn't leave the form busy.
            IsLoading = false;
            if (e.UserState.Equals("Browse"))
            {
                mExcelBox.GridControl.ShowLoadingPanel = false;
            }
            else
            {
                mExcelBox.GridControl.ShowLoadingPanel = false;
            }
        }


        /// <summary>
        /// Handles the posting-code check. It goes on only when p_Error begins with 99. A result
        /// whose ZipName starts with 01~ is shown as a message; otherwise the zipped XML is
        /// unpacked and the STR1 of each Ldtbl element becomes a row. One row or more sends the
        /// update with Assign's payload. No rows, or a null result, shows the not-found message,
        /// locks the pager and cancels the transaction. Any other p_Error is shown as it is.
        /// </summary>
        private void loWebSrv_LD_DataTableCompleted(object sender, FenraTo.ServiceReference1.LD_DatatableCompletedEventArgs e)
        {
            try
            {
                p_Error = string.Empty;
                loWebSrv.LD_DatatableCompleted -= new EventHandler<FenraTo.ServiceReference1.LD_DatatableCompletedEventArgs>(loWebSrv_LD_DataTableCompleted);
                IsLoading = false;
                // Substring(0, 2) throws on a p_Error shorter than two characters; the catch below
                // then only logs it.
                if (e.p_Error.Substring(0, 2) == "99")
                {
                    if (e.Result != null)
                    {
                        p_Error = e.p_Error;
                        string scomp = e.Result.ZipName;
                        if (scomp.Substring(0, 3) == "01~")
                        {
                            MessageHelper.Show(scomp);
                            return;
                        }
                        MemoryStream memSrmReportOut = new MemoryStream(DeCompressor.UnZip(e.Result, true, ".xml"));
                        StreamReader sr = new StreamReader(memSrmReportOut);
                        p_Error = e.p_Error;
                        if (Convert.ToString(e.UserState) == "PostingCodeExist")
                        {
                            pics1 = null;
                            pics1 = (from xmldata in XDocument.Load(sr).Root.Descendants("Ldtbl")
                                     select new Model.tblld
                                     {
                                         // A missing STR1 element becomes a single space, so the
                                         // row still counts as found.
                                         Str1 = (string)xmldata.Element("STR1") ?? " "
                                     }).ToList<Model.tblld>();
                            if (pics1.Count() > 0)
                            {
                                // A fresh master client carries the update, and its reply goes to
                                // mClient_GetPostAccountDtlUpdateCompleted.
                                mClient = ServiceFactory.CreateMasterClient();
                                mClient.GetPostAccountDtlUpdateCompleted += new EventHandler<GetPostAccountDtlUpdateCompletedEventArgs>(mClient_GetPostAccountDtlUpdateCompleted);
                                mClient.GetPostAccountDtlUpdateAsync(Assign(), CurrCRUDState, null);
                            }
                            else
                            {
                                MessageHelper.Show("Posting Account Code does not Exist or does not belong to Current Liability");
                                myPager.IsEnabled = false;
                                crud.CancelTransaction();
                            }
                        }
                    }
                    else
                    {
                        MessageHelper.Show("Posting Account Code does not Exist or does not belong to Current Liability");
                        myPager.IsEnabled = false;
                        crud.CancelTransaction();
                    }
                }
                else
                {
                    MessageHelper.Show(e.p_Error);
                }
            }
            catch (Exception aex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(aex.Message, aex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Finishes an insert, update or delete. A service error is shown, the transaction is
        /// cancelled and the pager is enabled again. On success, after OK: Deleted reloads with
        /// Normal; Inserted clears the form for the next entry, cancels the toolbar transaction and
        /// keeps the pager off; Updated disables the fields, commits and restores the buttons. Any
        /// answer other than OK leaves the form as it is.
        /// </summary>
        private void mClient_GetPostAccountDtlUpdateCompleted(object sender, MasterProxy.GetPostAccountDtlUpdateCompletedEventArgs e)
        {
            // Detaching first keeps one subscription per request on the client.
            mClient.GetPostAccountDtlUpdateCompleted -= mClient_GetPostAccountDtlUpdateCompleted;
            IsLoading = false;

            if (e.Error != null)
            {
                MessageHelper.Show(e.Error);
                myPager.IsEnabled = true;
                crud.CancelTransaction();
            }
            else
            {
                ErrorWindow.Result dr = MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully");
                if (dr == AppControls.ErrorWindow.Result.OKButton)
                {
                    if (CurrCRUDState.ToString() == "Deleted")
                    {
                        FillRecords("Normal");
                        myPager.IsEnabled = true;
                    }
                    else if (CurrCRUDState.ToString() == "Inserted")
                    {
                        ctxtChargeDescription.Text = string.Empty;
                        ctxtPostingAccount.Text = string.Empty;
                        // Index 0 puts the lookup back on the first charge code, ready for another
                        // insert.
                        leChargesCode.SelectedIndex = 0;
                        crud.CancelTransaction();
                        myPager.IsEnabled = false;
                        MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() => leChargesCode.Focus()));
                    }
                    else
                    {
                        EnableDisable(false);
                        crud.CommitTransaction();
                        myPager.IsEnabled = true;
                        BtnEnableDissable(Add, Edit, Delete, Search, false);
                    }
                }
            }
        }
        #endregion

        public string GetTitle()
        {
            return "Post Account Detail";
        }
        public Control DefaultFocusableControl
        {
            get { return leChargesCode; }
        }

       
        /// <summary>
        /// Aborts both service clients and detaches every handler this form attaches. It then
        /// resets the flags, counters and strings and nulls every list and search box, so a late
        /// detail callback finds mClient null and returns.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetPostAccountDtlUpdateCompleted -= mClient_GetPostAccountDtlUpdateCompleted;
                mClient.GetPostingAccountCompleted -= mClient_GetPostingAccountCompleted;
                mClient.GetPostingAccountDetailCompleted -= mClient_GetPostingAccountDetailCompleted;
                mClient = null;
            }
            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.LD_DatatableCompleted -= loWebSrv_LD_DataTableCompleted;
                loWebSrv = null;
            }

            myPager.PagerIndexChanged -= myPager_PagerIndexChanged;
            leChargesCode.PopupClosed -= leChargesCode_PopupClosed;
            leChargesCode.LostFocus -= leChargesCode_LostFocus;


            // Search is cleared here as well; everywhere else it stays true.
            Add = Edit = Delete = Search = false;
            ln_RecNo = ln_MaxRecNo = 0;
            CurrCRUDState = lcSql =p_Error = lcPostingCode = lcChargeCode = sRepHdr = lcFieldname = lcColorStyle = lcStr = lcPostingAccount = lo_MsgStr = null;

            loPostingAccount = null;

            lstShortcutInfo = null;
            PostingAccountDetlSC = null;

            mListContainer = null;
            pics1 = null;

            mBrowseBox = null;
            if (mExcelBox != null)
            {
                mExcelBox.GridDoubleClickHandler -= mExcelBox_GridDoubleClickHandler;
                mExcelBox = null;
            }
            mSearchBox = null;
        }

    }
}
