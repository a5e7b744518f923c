/*
 * Loads used and unused cheque book details from the MIS reports service into a DevExpress grid,
 * and can export the loaded grid to Excel. The constructor builds the grid columns, connects the
 * refresh, export and info actions of the button bar to private handlers, and fills the shortcut
 * help grid. Refresh creates a new service client, subscribes to its completion event and starts
 * an asynchronous call. The completion handler then unsubscribes, clears the loading flag and
 * binds the decompressed rows. Export runs only after a refresh has set ItemsSource, and Dispose
 * aborts any live clients and drops references to fields and controls.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using System.ComponentModel;

using DevExpress.Xpf.Grid;
using Model;
using AppControls;
using FenraTo.AddonProxy;
using FenraTo.MISReportProxy;
using TalteTra;

namespace FenraTo.MISReports
{
    public partial class UsedUnusedChequeDetails : BaseControl, IBaseControl
    {
        /// <summary>
        /// Replaced on every refresh, so only the most recent client is reachable from Dispose and
        /// from the completion handler.
        /// </summary>
        MISReportsServiceClient proxy = null;
        AddonServiceClient mOptionHistory = null;
        public UsedUnusedChequeDetails()
        {
            InitializeComponent();
            _CurrActionControl = btnBasic;
            // Columns are generated before any data arrives, so the grid already has its layout
            // when a refresh sets ItemsSource.
            GridColumnGenerator();
            CrudNavigation();
            ShortCutBind();
        }
        private void CrudNavigation()
        {
            // Each callback runs its handler and then returns true; the return value does not
            // depend on the handler's outcome.
            btnBasic.RefreshFunc = () => { btnBasic_RefreshClick(); return true; };
            btnBasic.ExportToExcelFunc = () => { btnBasic_ExcelClick(); return true; };
            btnBasic.InfoFunc = () => { InfoClick(); return true; };
        }
        private void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }
        List<tbllds> lstShortcutInfo = null;
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            // STr1, STr2 and STr3 hold the action, the key combination and the description shown
            // in the shortcut help grid.
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo,true);
        }
        SearchBox grdColumnGenerate = null;
        List<ListContainer> mList = null;
        string lcFieldHeader = string.Empty;
        string lcFieldName = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        string sRepHdr = string.Empty;
        GridControl dGrid = null;
        string lcStr = string.Empty;

        #region Grid Column Generator
        private void GridColumnGenerator()
        {
            grConChequeDetails.Columns.Clear();
            grdColumnGenerate = new SearchBox();
            // These pipe-separated strings are positional: the nth entry of each describes the nth
            // column, so they must change together. Headers and names have eight entries. The data
            // type, visibility and summary strings end with a trailing pipe, and NTOTCHEQUES is
            // marked N in the visibility string.
            lcFieldHeader = "Bank Code|Bank Name|Book Number|Start Cheque #|End Cheque #|Used Cheques|Un-used Cheques|Total Cheques";
            lcFieldName = "CBANKCODE|CBANKNAME|NBOOKNUMBER|NSTARTCHEQUENO|NENDCHEQUENO|NCHEQUESUSED|NUNUSEDCHEQUES|NTOTCHEQUES";
            lnColumnWidth = "100|220|100|100|100|100|120|120";
            lcDataType = "C|C|NF|NF|NF|NF|NF|NF|";
            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|N|";
            lcColumnSummary = "N|N|N|N|N|N|N|N|";
            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grConChequeDetails);
        }
        #endregion

        #region Refresh Button Click
        private void btnBasic_RefreshClick()
        {
            // IsLoading is cleared in the completion handler, not here. An exception from creating
            // the client or starting the call is logged with this method's name.
            base.IsLoading = true;
            try
            {
                proxy = ServiceFactory.CreateMISReportsClient();
                // The handler is subscribed before the asynchronous call starts, so the completion
                // cannot be missed; the handler unsubscribes itself when it runs.
                proxy.getusedunusedchequedetailsCompleted += loWebSrv1_getusedunusedchequedetailsCompleted;
                proxy.getusedunusedchequedetailsAsync();
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Excel Button Click
        private void btnBasic_ExcelClick()
        {
            if (CheckRefresh())
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                // The option history call is not awaited: its completion handler only
                // unsubscribes, and the export below goes ahead without waiting for it.
                mOptionHistory.OptionHistoryAsync("MISReports", "Used Unused Cheques", 1520);
                dGrid = grConChequeDetails;
                sRepHdr = "Used - Unused Cheque Details for the Financial Year : " + CurrentCompany.FinancialYear;
                // ExportDataGrid returns a status text. A non-empty result is shown after the 99~
                // and 01~ markers are stripped, and an empty string shows nothing.
                lcStr = TalteTra.ExportToExcel.ExportDataGrid(dGrid, "UsedUnusedChequeDetails.xml", "UsedUnusedCheque", sRepHdr, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);
                if (lcStr != "")
                {
                    MessageHelper.Show(lcStr.Replace("99~", "").Replace("01~", ""), "Excel Generated");
                }
            }
        }
        #endregion

        #region CheckRefresh
        /// <summary>
        /// Check Refresh
        /// </summary>
        private bool CheckRefresh()
        {
            // ItemsSource stays null until a refresh completes successfully, so this check keeps
            // export from running on an unfilled grid.
            if (grConChequeDetails.ItemsSource == null)
            {
                MessageHelper.Show("Data Not Found. Please Click Refresh first");
                return false;
            }
            return true;
        }
        #endregion
        #region mOptionHistory_OptionHistoryCompleted
        void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }
        #endregion
        #region Service Event
        private void loWebSrv1_getusedunusedchequedetailsCompleted(object sender, getusedunusedchequedetailsCompletedEventArgs e)
        {
            // The handler detaches itself from the client held in proxy and clears the loading
            // flag whether or not the call succeeded.
            proxy.getusedunusedchequedetailsCompleted -= loWebSrv1_getusedunusedchequedetailsCompleted;
            base.IsLoading = false;
            mList = new List<ListContainer>();
            // Rows are bound only when ErrorHandle accepts e.Error and Execute unpacks e.Result
            // into mList. The first container's ListItem is then turned into a list of
            // UsedUnusedCheque. On failure, the grid keeps its previous ItemsSource.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mList))
            {
                grConChequeDetails.ItemsSource = DeCompressor.Execute<List<UsedUnusedCheque>>(mList[0].ListItem);
            }
        }
        #endregion

        #region IBaseControl Members
        public string GetTitle()
        {
            return "Used-unused Cheques";
        }

        public Control DefaultFocusableControl
        {
            // Returns null, so no control is named for default focus.
            get { return null; }
        }
        #endregion

        #region Dispose
        public void Dispose()
        {
            #region Service Dispose
            // Each client is aborted before its handler is detached and then set to null, so a
            // second Dispose skips these blocks.
            if (proxy != null)
            {
                proxy.Abort();
                proxy.getusedunusedchequedetailsCompleted -= loWebSrv1_getusedunusedchequedetailsCompleted;
                proxy = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }
            #endregion

            #region Variable Dispose
            lstShortcutInfo = null;
            mList = null;
            lcFieldHeader=null;
            lcFieldName=null;
            lnColumnWidth =null;
            lcDataType = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            sRepHdr = null;
            lcStr =null;
            grdColumnGenerate = null;
            #endregion

            #region Control Dispose
            // Clearing Content and DataContext and nulling the named controls releases the visual
            // tree; refresh and export cannot run on this instance afterwards.
            this.Content = null;
            this.DataContext =null;
            dGrid =null;
            lyOutCtrl = null;
            layOutBtn = null;
            btnBasic = null;
            _CurrActionControl = null;
            grConChequeDetails = null;
            grViewChequeDetails = null;
            #endregion
        }
        #endregion
    }
}
