/*
 * Loads date-category choices from the MIS reports service at construction, then on Refresh checks
 * the chosen transaction date and category and fetches settlement rows asynchronously into the
 * grid. Both constructors call GetSettlementDetails, whose completion handler fills the category
 * combo; RefreshClick creates a client, subscribes loWeb_getSettlementDetailsCompleted, and that
 * handler unsubscribes, clears the busy state and re-enables the inputs. lRefreshedClicked blocks
 * a second Refresh while a request is pending. Excel export logs an option-history call and
 * exports the grid under a financial-year header. Dispose aborts the clients, detaches handlers
 * and releases lists and controls.
 */
#region Namespaces
using System;
using System.Collections.Generic;

using System.Windows;
using System.Windows.Controls;

using System.Windows.Input;
using DevExpress.Xpf.Editors;

using Model;
using AppControls;
using TalteTra;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Printing;
using DevExpress.XtraPrinting;
using System.Windows.Threading;
using FenraTo.MISReportProxy;
using DevExpress.Data.Filtering;
using System.Reflection;
using System.Globalization;
using FenraTo.LDErrorWriter;
using FenraTo.AddonProxy;
#endregion

namespace FenraTo.MISReports.QuanevoFinder
{
    public partial class SettlementDetails : BaseControl, IBaseControl
    {
        /// <summary>
        /// Shared by the category load and the settlement fetch; RefreshClick replaces it with a
        /// new client on each refresh, so Dispose reaches only the most recent one.
        /// </summary>
        MISReportsServiceClient loSrv = null;
        AddonServiceClient mOptionHistory = null;

        #region Declaration
        BaseDXWindow objWindowOpen;
        SettlemenCloseReport _oSettlementClose;

        /// <summary>
        /// True from the moment a settlement request starts until its completion handler runs or
        /// RefreshClick throws; both refresh entry points test it before calling RefreshClick.
        /// </summary>
        bool lRefreshedClicked = false;

        string lcDataCriteria = string.Empty;
        string sRepHdr = string.Empty;
        string lcStr = string.Empty;

        List<DataCategory> loDataCategory = null;
        /// <summary>
        /// Holds the rows decoded from the last settlement response; it is reset to null before
        /// each decode.
        /// </summary>
        List<SCSettlementDetails> FillSettlementDetails = null;
        List<tbllds> lstShortcutInfo = null;
        #endregion

        #region Constructor
        /// <summary>
        /// Sets navCrud as the active action control, wires the toolbar delegates and the shortcut
        /// list, and leaves Excel disabled until a refresh has run.
        /// </summary>
        public SettlementDetails()
        {
            try
            {
                InitializeComponent();
                ShortCutBind();
                _CurrActionControl = navCrud; setDetails(); ButtonFuncCall();
                navCrud.EnableButton(ButtonType.Refresh, true);
                navCrud.EnableButton(ButtonType.Excel, false);
                GetSettlementDetails();
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }
        #endregion

        /// <summary>
        /// Variant that keeps a SettlemenCloseReport reference; while it is non-null, RefreshClick
        /// adds a filter excluding group code 'FU'. It does not call ButtonFuncCall or
        /// ShortCutBind, so the toolbar delegates and shortcut grid are not set up here.
        /// </summary>
        public SettlementDetails(BaseDXWindow objDXWindow, SettlemenCloseReport oSettlementCloseOut)
        {
            try
            {
                InitializeComponent();
                navCrud.EnableButton(ButtonType.Excel, false);
                setDetails();
                objWindowOpen = objDXWindow;
                _oSettlementClose = oSettlementCloseOut;
                navCrud.ShowExportToExcel = false;
                grvwSettlementDetails.getDefaultStream();
                GetSettlementDetails();
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }

        #region Whenever Clicks
        private void ButtonFuncCall()
        {
            // Each delegate returns true; Refresh returns true even when it skipped the call
            // because a request is still pending.
            navCrud.RefreshFunc = () =>
                {
                    if (!lRefreshedClicked) RefreshClick(); return true;
                };
            navCrud.ExportToExcelFunc = () =>
                {
                    ExcelClick(); return true;
                };
            navCrud.InfoFunc = () =>
                {
                    InfoClick(); return true;
                };
        }

        /// <summary>
        /// Sets the grid's custom print header as well as returning the text, so calling it before
        /// a fetch keeps the header in step with the current financial year.
        /// </summary>
        private string GenerateReportHeader()
        {
            string headerText = string.Format("SETTLEMENT MASTER GENERAL QUERY FOR YEAR : {0}", CurrentCompany.FinancialYear);
            grvwSettlementDetails.CustomReportHeader = headerText; return headerText;
        }

        /// <summary>
        /// Creates the client only when none exists yet; the completion handler removes this
        /// subscription, so repeated calls do not stack handlers.
        /// </summary>
        void GetSettlementDetails()
        {
            if (loSrv == null)
                loSrv = ServiceFactory.CreateMISReportsClient();

            IsLoading = true;
            loSrv.getDataCategoryCompleted += new EventHandler<getDataCategoryCompletedEventArgs>(loSrv_getDataCategoryCompleted);
            loSrv.getDataCategoryAsync(null);
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
        #endregion

        #region SetVisiblity
        protected void setDetails()
        {
            try
            {
                // Formatting and reparsing with the same "dd/MM/yyyy" pattern and en-GB culture
                // yields today's date with no time part.
                dtxtTransactionDate.EditValue = System.DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB", true));
                BindingProperties oSetVisiblity = new BindingProperties();
                oSetVisiblity.setAccruedInt = true;
                
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }
        #endregion

        #region Get Functions

        /// <summary>
        /// Returns false and shows a prompt only when the grid has no ItemsSource at all; an
        /// exception is logged and also yields false.
        /// </summary>
        private bool CheckRefresh()
        {
            try
            {
                if (grdSettlementDetails.ItemsSource == null)
                {
                    MessageHelper.Show("Data Does Not Exist. Please Click Import first");
                    return false;
                }
                else
                    return true;
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); return false; }

        }

        /// <summary>
        /// Toggles both criteria inputs together; RefreshClick turns them off for a request, and
        /// each of its exit paths turns them back on.
        /// </summary>
        private void EnableDisable(bool p_Opt)
        {
            ccboDateCategory.IsEnabled = p_Opt;
            dtxtTransactionDate.IsEnabled = p_Opt;
        }
        #endregion

        #region RefreshClick
        private void RefreshClick()
        {
            try
            {
                // Inputs and buttons are locked and the grid emptied before validation, so each
                // early return below must restore them itself.
                lcDataCriteria = string.Empty;
                EnableDisable(false);
                grdSettlementDetails.ItemsSource = "";
                navCrud.EnableButton(ButtonType.Refresh, false);
                navCrud.EnableButton(ButtonType.Excel, false);

                GenerateReportHeader();

                // GlobalStartdate must be in dd/MM/yyyy form; any other text makes ParseExact
                // throw, and the catch block unlocks the controls.
                System.DateTime _setupDate = System.DateTime.ParseExact(CurrentCompany.GlobalStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB", true));
                System.DateTime fromDate = dtxtTransactionDate.DateTime;

                // Days counts whole days only: a from date one day before the setup date gives
                // Days = 1 and is rejected, while the same day gives 0 and passes.
                if ((_setupDate - fromDate).Days > 0)
                {
                    MessageHelper.Show("From Date can not be Less than Setup Date");
                    EnableDisable(true); navCrud.EnableButton(ButtonType.Refresh, true); navCrud.EnableButton(ButtonType.Excel, true);
                    return;
                }

                // The criteria come from the combo's display text; with no categories loaded the
                // text is empty and the request is refused.
                if (ccboDateCategory.Text != "")
                    lcDataCriteria = ccboDateCategory.Text;
                else
                {
                    MessageHelper.Show("Date Criteria can not be Left Empty");
                    EnableDisable(true); navCrud.EnableButton(ButtonType.Refresh, true); navCrud.EnableButton(ButtonType.Excel, true);
                    return;
                }

                // The completion handler is attached to this new client and removes itself when
                // the response arrives.
                loSrv = ServiceFactory.CreateMISReportsClient();
                IsLoading = true; lRefreshedClicked = true;
                loSrv.getSettlementDetailsCompleted += new EventHandler<getSettlementDetailsCompletedEventArgs>(loWeb_getSettlementDetailsCompleted);
                // The extra filter text is sent only when the control was opened with a
                // SettlemenCloseReport; otherwise an empty string is passed.
                loSrv.getSettlementDetailsAsync(lcDataCriteria, fromDate, ((_oSettlementClose != null) ? " and Settle.Groupcode!='FU' " : ""), null);
            }
            catch (Exception ex)
            {
                // Resetting the flag lets the next Refresh go through after a failed start.
                lRefreshedClicked = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false; EnableDisable(true); navCrud.EnableButton(ButtonType.Refresh, true); navCrud.EnableButton(ButtonType.Excel, true);
            }
        }

        #endregion

        #region ExcelClick
        private void ExcelClick()
        {
            try
            {
                // The usage log is sent without a completion handler, so the export goes ahead
                // without waiting for it.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MISReports", "Quanevo Finder - Settlement Details - Excel Click", 597, null);

                sRepHdr = "SETTLEMENT MASTER GENERAL QUERY FOR YEAR : " + CurrentCompany.FinancialYear;
                lcStr = ExportToExcel.ExportDataGrid(grdSettlementDetails, "SettlementDetails", "SettlementDetails", sRepHdr, CurrentCompany.Telnofen, "Exchcode|Groupname", "Cyan|Yellow", AppResources.XLVersion);

                // ExportDataGrid returns a message string, which is shown only when it has visible
                // text.
                if (!string.IsNullOrWhiteSpace(lcStr))
                    MessageHelper.Show(lcStr, "Export Done", "");
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }

        #endregion

        #region ccboDateCategory_KeyDown

        /// <summary>
        /// Space toggles the category popup open or closed instead of typing into the combo.
        /// </summary>
        private void ccboDateCategory_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (ccboDateCategory.IsPopupOpen)
                    ccboDateCategory.ClosePopup();
                else
                    ccboDateCategory.ShowPopup();
            }
        }

        #endregion

        #region btnBasic_RefreshClick

        /// <summary>
        /// Shares the pending-request guard with the toolbar Refresh delegate.
        /// </summary>
        private void btnBasic_RefreshClick(object sender, BasicButtonArgs e)
        {
            if (!lRefreshedClicked) RefreshClick();
        }

        #endregion

        #region btnBasic_ExcelClick

        private void btnBasic_ExcelClick(object sender, BasicButtonArgs e)
        {
            ExcelClick();
        }

        #endregion

        #region loWeb_getSettlementDetailsCompleted

        /// <summary>
        /// Unsubscribes and unlocks the UI before decoding, so a failed or empty response still
        /// leaves the inputs usable.
        /// </summary>
        void loWeb_getSettlementDetailsCompleted(object sender, getSettlementDetailsCompletedEventArgs e)
        {
            try
            {
                loSrv.getSettlementDetailsCompleted -= new EventHandler<getSettlementDetailsCompletedEventArgs>(loWeb_getSettlementDetailsCompleted);
                lRefreshedClicked = false;
                IsLoading = false;
                EnableDisable(true); navCrud.EnableButton(ButtonType.Refresh, true); navCrud.EnableButton(ButtonType.Excel, true);
                FillSettlementDetails = null;

                // Rows are bound only when the error check and the decode both succeed; an empty
                // list binds nothing, shows no message and leaves Excel enabled.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<SCSettlementDetails>>(e.Result, out FillSettlementDetails, false))
                {
                    if (FillSettlementDetails.Count > 0) grdSettlementDetails.ItemsSource = FillSettlementDetails;
                }
                else
                {
                    // On failure Excel is disabled again; after OK, focus returns to the date
                    // picker through the dispatcher queue rather than directly.
                    navCrud.EnableButton(ButtonType.Excel, false);
                    ErrorWindow.Result res = MessageHelper.Show("Data does not exist for Criteria Selected by you.");
                    if (res == ErrorWindow.Result._Ok)
                        Dispatcher.BeginInvoke(() => { dtxtTransactionDate.Focus(); });
                }
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }

        #endregion

        /// <summary>
        /// Unsubscribes itself; on success both display and value use STR1, and SelectedIndex 0
        /// makes the first category the default criteria text. On failure the combo stays empty.
        /// </summary>
        private void loSrv_getDataCategoryCompleted(object sender, getDataCategoryCompletedEventArgs e)
        {
            IsLoading = false;
            loSrv.getDataCategoryCompleted -= new EventHandler<getDataCategoryCompletedEventArgs>(loSrv_getDataCategoryCompleted);
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<DataCategory>>(e.Result, out loDataCategory))
            {
                ccboDateCategory.DisplayMember = "STR1";
                ccboDateCategory.ValueMember = "STR1";
                ccboDateCategory.ItemsSource = loDataCategory;
                ccboDateCategory.SelectedIndex = 0;
            }
        }

        public string GetTitle() { return "Settlement Details"; }
        public Control DefaultFocusableControl { get { return dtxtTransactionDate; } }
        /// <summary>
        /// Aborting the clients and detaching their handlers first keeps late completions from
        /// running against controls that are set to null below.
        /// </summary>
        public void Dispose()
        {
            if (loSrv != null)
            {
                loSrv.Abort();
                loSrv.getSettlementDetailsCompleted -= new EventHandler<getSettlementDetailsCompletedEventArgs>(loWeb_getSettlementDetailsCompleted);
                loSrv.getDataCategoryCompleted -= new EventHandler<getDataCategoryCompletedEventArgs>(loSrv_getDataCategoryCompleted);
                loSrv = null;
            }

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }

            lRefreshedClicked = false;
            lcDataCriteria = null;
            sRepHdr = null;
            lcStr = null;

            if (loDataCategory != null)
                loDataCategory.Clear();
            loDataCategory = null;

            if (FillSettlementDetails != null)
                FillSettlementDetails.Clear();
            FillSettlementDetails = null;

            if (lstShortcutInfo != null)
                lstShortcutInfo.Clear();
            lstShortcutInfo = null;

            ccboDateCategory.KeyDown -= new KeyEventHandler(ccboDateCategory_KeyDown);
            lyoutGrid.Children.Clear();
            lyoutGrid.Header = null;
            lyoutGrid = null;

            layouttop.Children.Clear();
            layouttop.Header = null;
            layouttop = null;

            layoutitems.Children.Clear();
            layoutitems.Header = null;
            layoutitems = null;

            lblDateCategory.Label = null;
            lblDateCategory.Content = null;
            lblDateCategory = null;

            lblTransactionDate.Label = null;
            lblTransactionDate.Content = null;
            lblTransactionDate = null;

            if(lytCntlSelection != null)
                lytCntlSelection.Children.Clear();
            lytCntlSelection = null;

            if (ccboDateCategory != null)
            {
                ccboDateCategory.ItemTemplate = null;
                ccboDateCategory.DataContext = null;
                ccboDateCategory.ItemsSource = null;
                ccboDateCategory.DisplayMember = null;
                ccboDateCategory.ValueMember = null;
            }
            ccboDateCategory = null;

            navCrud = null;

            dtxtTransactionDate = null;

            ColBookType = null; ColExchcode = null;
            ColSettleIn = null; ColSettlement = null;
            
            // Summaries, rows and columns are cleared while the grid is still referenced, before
            // both grid references are dropped.
            if (grdSettlementDetails != null)
            {
                grdSettlementDetails.DataContext = null;
                grdSettlementDetails.TotalSummary.Clear();
                grdSettlementDetails.GroupSummary.Clear();
                grdSettlementDetails.ItemsSource = null;
                grdSettlementDetails.Columns.Clear();
            }
            grvwSettlementDetails = null;
            grdSettlementDetails = null;

            objWindowOpen = null; _oSettlementClose = null; _CurrActionControl = null;
            layoutitems = null;
            DataContext = null;
            Content = null;

        }
    }
}
