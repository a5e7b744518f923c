/*
 * A screen that re-posts one kind of voucher (journal, receipt or payment, picked by the menu
 * option string) through the add-on service and reports how it went. OK sends the voucher type and
 * the re-initialize flag to the server. The rows the server sends back fill the grid, and their
 * count is kept. A second call then fetches the total voucher count, from which the labels derive
 * the successful count and percentage. GetTitle must run before OK, because it is what sets
 * VoucherType and ExcelReportType. Excel export logs the option in the history and writes out the
 * grid.
 */
namespace FenraTo.GeneralUtilities.Export.VoucherReinitilization
{
    using System;
    using System.ComponentModel;
    using System.Reflection;
    using System.Windows;
    using System.Windows.Controls;

    using DevExpress.Xpf.Editors;
    using DevExpress.Xpf.Grid;

    using TalteTra;

    using AddonProxy;
    using AppControls;
    using Model;
    using System.Collections.Generic;

    public partial class JournalVoucher : BaseControl, IBaseControl
    {
        #region Disposing Proxy and clearing Static Variables
        /// <summary>
        /// Shared service proxy. Each request replaces it with a new client, and the completion
        /// handlers detach themselves through this field. Dispose aborts whichever client it holds
        /// last.
        /// </summary>
        private AddonServiceClient loClient = null;
        private int iTotalRecords = 0;
        /// <summary>
        /// Number of rows the last reinitialization returned to the grid. It is subtracted from the
        /// total to give the successful count.
        /// </summary>
        private long iCorrectCount = 0;
        private long iVoucherDr = 0;
        private long iVoucherCr = 0;
        private int iMenuID = 0;
        private string OptionName = string.Empty;
        /// <summary>
        /// Re-initialize flag sent to the server, "Y" or "N".
        /// </summary>
        private string chkVoucherRein = "N"; 
        /// <summary>
        /// Server-side voucher code ("JV", "R" or "P"), assigned in GetTitle.
        /// </summary>
        private string VoucherType = string.Empty;
        private string ExcelReportType = string.Empty;
        private string lcFilter = string.Empty;
        private string sRepHdr = string.Empty;
        private string lcStr = string.Empty;
        private string MenuName = string.Empty;
        #endregion
        /// <summary>
        /// Decompressed response wrapper. Element 0 carries the compressed voucher rows.
        /// </summary>
        private List<ListContainer> mContainer = null;
        private List<JournalVoucherData> lstJournalVoucher = null;
        private List<JournalVoucherData> lstTotal = null;
        private List<tbllds> lstShortcutInfo = null;

        public JournalVoucher(string MenuOption)
        {
            OptionName = MenuOption;
            this.InitializeComponent();
            // IsLoading is held true while buttons and shortcuts are wired, then cleared once
            // construction ends.
            base.IsLoading = true; 
            this._CurrActionControl = this.btnbasic;          
            this.prgrBar.StyleSettings = new ProgressBarMarqueeStyleSettings();
            this.Actionfunction();
            this.ShortCutBind();
            base.IsLoading = false; 
        }
        private void Actionfunction()
        {
            // Each lambda returns true after running its handler, matching the Func<bool> shape
            // the button expects.
            btnbasic.OkFunc = () => { basicButton_OKClick(); return true; };
            btnbasic.InfoFunc = () => { this.InfoClick(); return true; };
            btnbasic.ExportToExcelFunc = () => { ExportExcel(); return true; };
        }
        private void ExportExcel()
        {
            // Export does nothing until a reinitialization has put a source on the grid.
            if (grdJournalVoucher.ItemsSource != null)
            {
                this.FillDataExcel();
            }
        }
        private void FillDataExcel()
        {
            lcStr = string.Empty;
            // Example header: "ReceiptVoucher Initialization  for Financial Year : " followed by
            // the company's year. The double space comes from the literal.
            sRepHdr = this.ExcelReportType + " Initialization  for Financial Year : " + CurrentCompany.FinancialYear;

            if (grdJournalVoucher.ItemsSource != null)
            {
                loClient = ServiceFactory.CreateAddonServiceClient();
                // Any option string other than the 772 and 774 ones falls to the payment branch
                // (776). GetTitle and ShortCutBind use the same mapping.
                if (OptionName == "brvoureinit772")
                {
                    MenuName = "Export Utilities - Voucher Reconcilation - Journal Voucher Reinitilization - Excel Click";
                    iMenuID = 772;
                }
                else if (OptionName == "brvoureinit774")
                {
                    MenuName = "Export Utilities - Voucher Reconcilation - Receipt Voucher Reinitilization - Excel Click";
                    iMenuID = 774;
                }
                else
                {
                    MenuName = "Export Utilities - Voucher Reconcilation - Payment Voucher Reinitilization - Excel Click";
                    iMenuID = 776;
                }               
                loClient.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(loClient_OptionHistoryCompleted);
                // The history log is fire-and-forget. Its handler only detaches itself, and the
                // export below runs without waiting for it.
                loClient.OptionHistoryAsync("GeneralUtilities", MenuName, iMenuID, null);
                // The returned text, when not blank, is shown as the completion message.
                lcStr = ExportToExcel.ExportDataGrid(grdJournalVoucher, ExcelReportType, ExcelReportType, sRepHdr, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);
            }
            if (!string.IsNullOrWhiteSpace(lcStr))
            {
                MessageHelper.Show(lcStr, "Export Done", "Voucher ReInitialization");
            }
            base.IsLoading = false;
        }   
        
        void basicButton_OKClick()
        {
            // IsChecked is a nullable bool, so an indeterminate (null) state counts as unchecked
            // and sends "N".
            if (nchkReinitialize.IsChecked == true)
            {
                chkVoucherRein = "Y";
            }
            else
            {
                chkVoucherRein = "N";
            }
            loClient = ServiceFactory.CreateAddonServiceClient();
            loClient.JournalVoucherReinitilizeCompleted += new EventHandler<JournalVoucherReinitilizeCompletedEventArgs>(loClient_JournalVoucherReinitilizeCompleted);
            // Reinitialization runs on the server for the type GetTitle chose. Completion is
            // handled in loClient_JournalVoucherReinitilizeCompleted.
            loClient.JournalVoucherReinitilizeAsync(VoucherType, chkVoucherRein);
        }
        #region Callback
        void loClient_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            // Detaches through the current loClient field, which by now may point to a client
            // created by a later request.
            loClient.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(loClient_OptionHistoryCompleted);
        }

        void loClient_JournalVoucherReinitilizeCompleted(object sender, JournalVoucherReinitilizeCompletedEventArgs e)
        {
            loClient.JournalVoucherReinitilizeCompleted -= new EventHandler<JournalVoucherReinitilizeCompletedEventArgs>(loClient_JournalVoucherReinitilizeCompleted);
            base.IsLoading = false;
            mContainer = null;
            // Fresh empty lists and a cleared grid make sure rows from an earlier run never
            // survive a failed or empty response.
            lstJournalVoucher = new List<JournalVoucherData>();
            lstTotal = new List<JournalVoucherData>();
            grdJournalVoucher.ItemsSource = null;
            iCorrectCount = 0;
            // mContainer[0] is read only when both error handling and decompression succeed. On
            // failure the grid is left empty, but the total is still fetched.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mContainer, true))
            {
                // The inner list is decompressed a second time from the first container's
                // ListItem.
                lstJournalVoucher = DeCompressor.Execute<List<JournalVoucherData>>(mContainer[0].ListItem);
                if (lstJournalVoucher.Count > 0)
                {
                    grdJournalVoucher.ItemsSource = null;
                    grdJournalVoucher.Visibility = Visibility.Visible;
                    grdJournalVoucher.ItemsSource = lstJournalVoucher;
                    grdJournalVoucher.Visibility = Visibility.Visible;
                    // Set only when the server returns at least one row. On an empty list
                    // iCorrectCount stays 0, which feeds the successful count below.
                    iCorrectCount = lstJournalVoucher.Count;
                }
            }
            // The total is requested even when the reinitialization response failed, so the
            // summary labels are refreshed on every run.
            loClient = ServiceFactory.CreateAddonServiceClient();
            loClient.GetTotalVoucherCompleted += new EventHandler<GetTotalVoucherCompletedEventArgs>(loClient_GetTotalVoucherCompleted);
            loClient.GetTotalVoucherAsync();
        }
        void loClient_GetTotalVoucherCompleted(object sender, GetTotalVoucherCompletedEventArgs e)
        {
            try
            {
                loClient.GetTotalVoucherCompleted -= new EventHandler<GetTotalVoucherCompletedEventArgs>(loClient_GetTotalVoucherCompleted);
                base.IsLoading = false;
                // ErrorHandle decides whether e.Result can be read. When it returns false, the
                // labels keep their earlier values and no completion message appears.
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    // Example: a total of 200 with 15 returned rows gives 185 successful and
                    // 185*100/200 = 92 percent, because integer division drops the .5.
                    iTotalRecords = e.Result; 
                    ntxtTotalRec.Content = iTotalRecords;
                    ntxtSuccessRec.Content = iTotalRecords - iCorrectCount;
                    // A total of zero would divide by zero, so the percentage is forced to 0 in
                    // that case.
                    ntxtSuccessPerc.Content = iTotalRecords > 0 ? Convert.ToInt64(ntxtSuccessRec.Content) * 100 / iTotalRecords : 0L;
                    ntxtVoucherDr.Content = iVoucherDr;
                    ntxtVoucherCr.Content = iVoucherCr;
                    MessageHelper.Show("Voucher Reinitialization Completed", "Voucher Reinitialization");                   
                }
            }
            catch (Exception Ex)
            {
                // Exceptions from the label updates are logged with this method's name. The user
                // sees no message.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        public Control DefaultFocusableControl
        {
            // The re-initialize checkbox receives focus when the screen opens. GetTitle also
            // focuses it.
            get { return this.nchkReinitialize; }
        }       
        public void Dispose()
        {
            if (loClient != null)
            {
                // Abort stops any pending call before the handlers are detached and the proxy is
                // released.
                loClient.Abort(); 
                loClient.JournalVoucherReinitilizeCompleted -= new EventHandler<JournalVoucherReinitilizeCompletedEventArgs>(loClient_JournalVoucherReinitilizeCompleted);
                loClient.GetTotalVoucherCompleted -= new EventHandler<GetTotalVoucherCompletedEventArgs>(loClient_GetTotalVoucherCompleted);  
                loClient.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(loClient_OptionHistoryCompleted);  
                loClient = null;
            }
               // Clearing fields and named controls drops this control's references so they can be
               // collected after the screen closes.
               OptionName =  null;
               chkVoucherRein = null;
               VoucherType = null;
               ExcelReportType = null;
               lcFilter = null;
               sRepHdr = null;
               lcStr =   null;
               mContainer = null;
               lstJournalVoucher = null;
               lstTotal = null;
               lstShortcutInfo = null;
               grdJournalVoucher.ItemsSource = null;   
               LayoutRoot = null;
               lyGrpTiles = null;
               ntxtTotalRec = null;
               ntxtSuccessRec = null;
               ntxtSuccessPerc = null;
               ntxtVoucherDr = null;
               ntxtVoucherCr = null;
               nchkReinitialize = null;
               btnbasic = null;
               prgrBar = null;
               grdJournalVoucher = null;
               grVwJournalVoucher = null;
               gcVoucher = null;
               gcDesc = null;
               gcIncorrectValue = null;
        }

        public string GetTitle()
        {
            string lsFinanceYear = string.Empty;
            // Besides building the title, this sets VoucherType and ExcelReportType, which later
            // OK and export calls read.
            if (OptionName == "brvoureinit772")
            {
                lsFinanceYear = "Journal Voucher Reinitialization - Reposting";
                VoucherType = "JV";
                ExcelReportType = "JournalVoucher";
            }
            else if (OptionName == "brvoureinit774")
            {
                lsFinanceYear = "Receipt Voucher Reinitialization - Reposting";
                VoucherType = "R";
                ExcelReportType = "ReceiptVoucher";
            }
            else
            {
                lsFinanceYear = "Payment Voucher Reinitialization - Reposting";
                VoucherType = "P";
                ExcelReportType = "PaymentVoucher";
            }
            nchkReinitialize.Focus(); 
            return lsFinanceYear;
        }
        private void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }

        private void ShortCutBind()
        {
            // Builds the one-row shortcut help list (action, key, screen caption) for the chosen
            // voucher type.
            lstShortcutInfo = new List<tbllds>();
            if (OptionName == "brvoureinit772")
            {
                lstShortcutInfo.Add(new tbllds { STr1 = "OK", STr2 = "Alt + O", STr3 = "JOURNAL VOUCHER REINITIALIZATION" });
            }
            else if (OptionName == "brvoureinit774")
            {
                lstShortcutInfo.Add(new tbllds { STr1 = "OK", STr2 = "Alt + O", STr3 = "RECEIPT VOUCHER REINITIALIZATION" });
            }
            else
            {
                lstShortcutInfo.Add(new tbllds { STr1 = "OK", STr2 = "Alt + O", STr3 = "PAYMENT VOUCHER REINITIALIZATION" });
            }  
            // Passes the list to the shared shortcut-help grid. InfoClick then displays it by
            // setting ShowShortcutKeyInfo.
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
      
    }
}
