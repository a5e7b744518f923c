/*
 * A report screen that loads position square-off data from a report service and shows it in a grid
 * whose columns come from pipe-separated definition strings. The constructor sets the default
 * dates, builds a placeholder grid, wires the toolbar, fills the criteria and product lists, then
 * asks the add-on service for role rights that switch Export on or off. Refresh sends the four
 * dates, three criteria flags and a product code. The reply carries two lists: the first supplies
 * the bucket dates used to rebuild gcSquareOff's column headers, and the second becomes its rows.
 * Import uploads a chosen file and then asks the service to insert it against the current date;
 * Dispose aborts the clients, unhooks handlers and clears the grids and layout items.
 */
using System; 
using System.Collections.Generic; 
using System.Linq; 
using System.Windows; 
using System.Windows.Controls; 
using DevExpress.Xpf.Core;
using System.Windows.Input;
using AppControls;
using FenraTo.MainReportProxy;
using TalteTra;
using System.Windows.Interactivity;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using Microsoft.Win32;
using FenraTo.AddonProxy;

namespace FenraTo.MainReport
{
    public partial class PositionSquareOff : BaseControl, IBaseControl
    {
        #region Declaration
        /// <summary>
        /// Report service client. The product load, refresh and upload-completion paths each
        /// replace it with a new instance, so Dispose only aborts and unhooks whichever instance
        /// was created last.
        /// </summary>
        MainReportsServiceClient mclient = null;
        UploadControl objUploader;
        /// <summary>
        /// Add-on service client used for the role lookup and for option-history logging; it is
        /// also replaced on each use.
        /// </summary>
        AddonServiceClient mOptionHistory = null;

        /// <summary>
        /// First holds the bucket-date list that GridColumnGenerator reads through _listDates[0],
        /// then is reassigned to the row list bound to gcSquareOff.
        /// </summary>
        List<Model.GetPositionSquareOff> _listDates = null;
        List<Model.GetProductMaster> _Prodlist = null;
        List<Model.GetMarRiskMonitor> SelCri = null;
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Containers returned by PositionSquareOff: index 0 carries the bucket dates and index 1
        /// the rows.
        /// </summary>
        List<Model.ListContainer> _listSquare = null;

        DXWindow dxZoom = null;
        /// <summary>
        /// Turns the parallel pipe-separated strings below into grid columns; the same instance
        /// serves both grids.
        /// </summary>
        SearchBox grdColumnGenerate = new SearchBox();
        OpenFileDialog objOFD = null;

        /// <summary>
        /// Content of the modal window opened by Export; disposed in Dispose.
        /// </summary>
        AutoSqaureOffValues oSquareOffValues = null;
        /// <summary>
        /// Column definition strings. Entry n of every string describes the same column, so an edit
        /// to one string must be made at the same position in all of them.
        /// </summary>
        string lcFieldHeader = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcFieldName = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        string sRepHdr = string.Empty;
        string lcStr = string.Empty;

        #endregion

        public PositionSquareOff()
        {
            InitializeComponent();

            _CurrActionControl = btnBasic;

            // All four date pickers start at the current local date and time.
            dtCurrentDate.EditValue = dtMarketDate.EditValue = dtLiquidDate.EditValue = dtPOADate.EditValue = System.DateTime.Now;

            // Only the gcTemp branch can run at construction, because the other branch reads
            // _listDates[0], which stays null until a refresh returns.
            GridColumnGenerator(gcTemp);
            Actionfunction();
            // Excel-to-grid stays disabled until a refresh has bound rows to gcSquareOff.
            btnBasic.EnableButton(ButtonType.Basic_ExcelToGrid, false);
            ShortCutBind();
            PageLoad();
            // Export is enabled or disabled later, when the asynchronous role reply arrives in
            // mOptionHistory_GetRolesDetailsCompleted.
            CheckRole();
        }

        private void CheckRole()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            // Rights are requested under the "POSITIONSQUAREOFF" key; the reply's first element
            // decides Export.
            mOptionHistory.GetRolesDetailsAsync("POSITIONSQUAREOFF", "", "");
        }

        #region Procedure(s)
        void PageLoad()
        {
            // Helper.ComboSelectedItem matches these Criteria texts in the refresh and export
            // handlers, and the popup handler removes SelCri[1] by index, so order and wording
            // must stay in step.
            SelCri = new List<Model.GetMarRiskMonitor>();

            SelCri.Add(new Model.GetMarRiskMonitor { Criteria = "Previous year" });
            SelCri.Add(new Model.GetMarRiskMonitor { Criteria = "Ignore SEBI MTF" });
            SelCri.Add(new Model.GetMarRiskMonitor { Criteria = "Only SEBI MTF" });

            cboSelectionCriteria.ItemsSource = SelCri;
            FillDetails();

            // The product combo starts read-only; cboSelectionCriteria_PopupClosed unlocks it when
            // "Ignore SEBI MTF" is selected.
            cboProduct.IsReadOnly = true;
        }

        void Actionfunction()
        {
            // Toolbar actions call the click handlers with null sender and args, and each delegate
            // returns true whatever the handler did.
            btnBasic.RefreshFunc = delegate() { btnBasic_RefreshClick(null, null); return true; };
            btnBasic.ExportFunc = delegate() { btnBasic_ExportClick(null, null); return true; };
            btnBasic.ImportFunc = delegate() { btnBasic_ImportClick(null, null); return true; };
            btnBasic.ExportToExcelFunc = delegate() { btnBasic_ExcelClick(null, null); return true; };
            btnBasic.InfoFunc = delegate() { InfoClick(); return true; };
        }

        void InfoClick()
        {
            // Setting this inherited flag brings up the shortcut-key help filled by ShortCutBind.
            ShowShortcutKeyInfo = true;
        }

        void ShortCutBind()
        {
            // Each help row holds the action name, key combination and description; the Import row
            // also carries the "POSITIONSQUAREOFF" key in STr4.
            lstShortcutInfo = new List<tbllds>();

            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import", STr4 = "POSITIONSQUAREOFF" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        void FillDetails()
        {
            #region To Get the Product Details

            // The product combo is filled asynchronously in mclient_getproductCompleted.
            mclient = ServiceFactory.CreateMainReportsClient();
            mclient.getproductCompleted += new EventHandler<getproductCompletedEventArgs>(mclient_getproductCompleted);
            mclient.getproductAsync();

            #endregion
        }

        /// <summary>
        /// The placeholder grid gcTemp gets fixed bucket headers. Any other grid gets headers
        /// stamped with dates from _listDates[0], and that branch always generates into
        /// gcSquareOff, whatever grid is passed in.
        /// </summary>
        void GridColumnGenerator(GridControl Grd)
        {
            if (Grd.Name == "gcTemp")
            {
                // Worked example at position 16: header "IN Transaction Fund", field NINTRANSFUND,
                // width 120, type N, visible Y, summary Y. Positions 8 to 14 (Family to Team
                // Leader) are hidden.
                lcFieldHeader = "Client Code|Client Name|Branch Code|Branch Name|RO Code|Branch Type|Service Branch|Family|Sub Family|Sub Code|Terminal Code|Dealer Code|Introducer Code|Team Leader|Relationship Code|IN Transaction Fund|BSE NSE Bal.|NSE Future Bal.|Span Margin|Debit|Uncleared Receipt|Uncleared Count|Bucket 1|Bucket 2|Bucket 3|Bucket 4|Bucket 5|Bucket 6|Bucket 7|Bucket 8TO10|Bucket 11TO20|Bucket 21TO30|Bucket 31TO60|Bucket 61TO90|Bucket 91TO109|Bucket 110TO120|Bucket 121TO150|Bucket 151TO180|Bucket 181TOPLUSE|Net Debit|Beneficiary Stocks Before Hair Cut|Beneficiary Stocks After Hair Cut|POA Stocks Before Hair Cut|POA Stocks After Hair Cut|Outstanding Sales|Collateral Stock Before Hair Cut|Collateral Stock|Stock Before Hair Cut|Stock After Hair Cut|Coverage Before Hair Cut|Coverage After Hair Cut|Stock to Collateral";
                lnColumnWidth = "60|150|100|100|100|100|100|80|100|80|100|80|100|120|80|120|90|90|80|80|90|90|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|120|120|120|120|90|120|90|120|100|100|100|100";
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                lcFieldName = "OOWNCODE|CCLIENTNAME|CBRCODE|CBRANCHNAME|CROCODE|CBRANCHTYPE|CSERVICEBRANCH|CFAMILY|CSUBFAMILY|CSUBCODE|CTERMCODE|CDEALERCODE|CINTRODUCERCODE|CTEAMLEADER|CRELATIONSHIPCO|NINTRANSFUND|BSENSEBAL|NSEFUTBAL|SPANMARGIN|DEBIT|NUNCLEAREDREC|NUNCLEAREDCOUNT|BUK1|BUK2|BUK3|BUK4|BUK5|BUK6|BUK7|BUK8TO10|BUK11_20|BUK21_30|BUK31_60|BUK61_90|BUK91_109|BUK110_120|BUK121_150|BUK151_180|BUK181_PLUS|NNETDEBIT|NBENBSTOCKS|NBENSTOCKS|NPOABSTOCKS|NPOASTOCKS|NOSSALES|NCOLLBSTOCK|NCOLLSTOCK|NSTOCKBHI|NSTOCKAHI|NCOVERBH|NCOVERAH|NSH2COLL";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, gcTemp, "", false, "", "");
            }
            else
            {
                // Each bucket header gets a line break and a date from _listDates[0]. Bucket 1
                // keeps the text before the first space, Buckets 2 to 7 keep the first 10
                // characters, and later buckets use the whole string. A BUK1Date without a space,
                // or a BUK2Date to BUK7Date shorter than 10 characters, makes Substring throw
                // ArgumentOutOfRangeException.
                lcFieldHeader = "Client Code|Client Name|Branch Name|R.O. Code|Branch Type|Service Branch|Branch Code|Family|Sub Family|Sub Code|Terminal Code|Dealer Code|Introducer Code|Team Leader|Relationship Code|IN Transaction Fund|BSE NSE Bal.|NSE Future Bal.|Span Margin|Debit|Uncleared Receipt|Uncleared Count|Bucket 1 \n" + _listDates[0].BUK1Date.Substring(0, _listDates[0].BUK1Date.IndexOf(" "))
                    + "|Bucket 2 \n" + _listDates[0].BUK2Date.Substring(0, 10) + "|Bucket 3 \n" + _listDates[0].BUK3Date.Substring(0, 10) + "|Bucket 4 \n" + _listDates[0].BUK4Date.Substring(0, 10) + "|Bucket 5 \n" + _listDates[0].BUK5Date.Substring(0, 10) + "|Bucket 6 \n" + _listDates[0].BUK6Date.Substring(0, 10) + "|Bucket 7 \n" + _listDates[0].BUK7Date.Substring(0, 10) + "|Bucket 8TO10 \n"
                    + _listDates[0].BUK8TO10Date + "|Bucket 11TO20 \n" + _listDates[0].BUK11TO20Date + "|Bucket BUK21TO30 \n" + _listDates[0].BUK21TO30Date + "|Bucket BUK31TO60 \n" + _listDates[0].BUK31TO60Date + "|Bucket BUK61TO90 \n" + _listDates[0].BUK61TO90Date + "|Bucket BUK91TO109 \n" + _listDates[0].BUK91TO109Date + "|Bucket BUK110TO120 \n" + _listDates[0].BUK110TO120Date
                    + "|Bucket BUK121TO150 \n" + _listDates[0].BUK121TO150Date + "|Bucket BUK151TO180 \n" + _listDates[0].BUK151TO180Date + "|Bucket BUK181TOPLUS \n" + _listDates[0].BUK181TOPLUSDate + "|Net Debit|Beneficiary Stocks Before Hair Cut|Beneficiary Stocks After Hair Cut|POA Stocks Before Hair Cut|POA Stocks After Hair Cut|Outstanding Sales|Collateral Stock Before Hair Cut|Collateral Stock|Stock Before Hair Cut|Stock After Hair Cut|Coverage Before Hair Cut|Coverage After Hair Cut|Stock to Collateral";
                lnColumnWidth = "100|200|100|100|100|100|100|100|100|100|100|100|100|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120";
                // Here the bucket columns are typed C rather than N2 as in the placeholder, while
                // the summary flags are unchanged.
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                // Branch Code moves from third place to seventh in this branch, and its header
                // moves with it, so the headers still line up with the fields.
                lcFieldName = "OOWNCODE|CCLIENTNAME|CBRANCHNAME|CROCODE|CBRANCHTYPE|CSERVICEBRANCH|CBRCODE|CFAMILY|CSUBFAMILY|CSUBCODE|CTERMCODE|CDEALERCODE|CINTRODUCERCODE|CTEAMLEADER|CRELATIONSHIPCO|NINTRANSFUND|BSENSEBAL|NSEFUTBAL|SPANMARGIN|DEBIT|NUNCLEAREDREC|NUNCLEAREDCOUNT|BUK1|BUK2|BUK3|BUK4|BUK5|BUK6|BUK7|BUK8TO10|BUK11_20|BUK21_30|BUK31_60|BUK61_90|BUK91_109|BUK110_120|BUK121_150|BUK151_180|BUK181_PLUS|NNETDEBIT|NBENBSTOCKS|NBENSTOCKS|NPOABSTOCKS|NPOASTOCKS|NOSSALES|NCOLLBSTOCK|NCOLLSTOCK|NSTOCKBHI|NSTOCKAHI|NCOVERBH|NCOVERAH|NSH2COLL";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, gcSquareOff, "", false, "", "");
            }
        }

        private void cboSelectionCriteria_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // The two MTF criteria exclude each other. When the combo text holds both, SelCri[1]
            // ("Ignore SEBI MTF") is deselected, leaving "Only SEBI MTF".
            if (cboSelectionCriteria.Text.Contains("Ignore SEBI MTF") && cboSelectionCriteria.Text.Contains("Only SEBI MTF"))
            {
                cboSelectionCriteria.SelectedItems.Remove(SelCri[1]);
                MessageHelper.Show("You cannot select any one of Ignore SEBI MTF , Only SEBI MTF");
            }
            // A return of 1 unlocks the product combo; nothing in this handler sets it back to
            // read-only.
            int returnValue = Helper.ComboSelectedItem(cboSelectionCriteria, "Ignore SEBI MTF");
            if ( returnValue == 1)
            {
                cboProduct.IsReadOnly = false;
            }
        }

        #endregion

        #region Complete(s)

        private void btnBasic_RefreshClick(object sender, BasicButtonArgs e)
        {
            // The flipper timer and loading flag are stopped in mclient_PositionSquareOffCompleted
            // on both the success and the failure path.
            myFlipper.StartTimer();
            IsLoading = true;
            // A fresh client per refresh. The completion handler detaches itself from this
            // instance, so repeated refreshes do not stack handlers.
            mclient = ServiceFactory.CreateMainReportsClient();
            var CheckPreyear = Helper.ComboSelectedItem(cboSelectionCriteria, "Previous year");
            var checkselmtf = Helper.ComboSelectedItem(cboSelectionCriteria, "Ignore SEBI MTF");
            var checkonlymtf = Helper.ComboSelectedItem(cboSelectionCriteria, "Only SEBI MTF");
            // Product code 0 is sent when no product is selected.
            int PCode = cboProduct.SelectedItem != null ? ((Model.GetProductMaster)(cboProduct.SelectedItem)).NPRODUCTCODE : 0;
            mclient.PositionSquareOffCompleted += new EventHandler<PositionSquareOffCompletedEventArgs>(mclient_PositionSquareOffCompleted);
            // Argument order is current, market, liquid, then POA date, then the previous-year
            // flag, the ignore flag, the product code and, last, the only-MTF flag.
            mclient.PositionSquareOffAsync(dtCurrentDate.DateTime, dtMarketDate.DateTime, dtLiquidDate.DateTime, dtPOADate.DateTime, CheckPreyear, checkselmtf, PCode, checkonlymtf);
        }

        private void btnBasic_ExcelClick(object sender, BasicButtonArgs e)
        {
            // Nothing happens until a refresh has bound rows to gcSquareOff.
            if (gcSquareOff.ItemsSource != null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // Usage is logged without a completion handler, so the result of this call is not
                // examined.
                mOptionHistory.OptionHistoryAsync("Personal Addon II", "Position Square Off - Excel Click", 2186);

                Cursor = Cursors.Wait;
                // Any filter the user applied to gcSquareOff is removed before export and stays
                // removed afterwards.
                gcSquareOff.FilterString = null;
                sRepHdr = "Position Square Off for Financial Year : " + CurrentCompany.FinancialYear;
                // ExportDataGrid returns a message string, and it is shown only when it is not
                // blank.
                lcStr = ExportToExcel.ExportDataGrid(gcSquareOff, "PositionSquareOff", "PositionSquareOff", sRepHdr, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0);
               
                if (!string.IsNullOrWhiteSpace(lcStr))
                {
                    MessageHelper.Show(lcStr, "Export Done");
                }
                
                Cursor = Cursors.Arrow;
                
            }
        }

        private void btnBasic_ImportClick(object sender, BasicButtonArgs e)
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryAsync("Personal Addon II", "Position Square Off - Import Click", 2186);

            // One file of any extension may be chosen; cancelling the dialog skips the upload.
            objOFD = new OpenFileDialog();
            objOFD.Multiselect = false;
            objOFD.Filter = "All files (*.*)|*.*";
            if (objOFD.ShowDialog() == true)
            {
                try
                {
                    // The loading panel is cleared by objUploader_UploadError, by
                    // mclient_InsertTransiFundsCompleted, or by the catch below.
                    StartLoadingPanel("Importing File..");
                    objUploader = new UploadControl();
                    // The uploader reads the file through the stream returned by OpenFile.
                    objUploader.Items.Add(new DevExpress.Xpf.Controls.ItemInfo(objOFD.FileName, objOFD.OpenFile(), null));
                    // The handler address is derived from the service URL by replacing
                    // "/service1.svc" with "../UploadHandler.ashx"; if that segment is absent,
                    // Replace leaves the URL unchanged.
                    objUploader.WebHandlerUri = new Uri(((App)Application.Current).Current_Url.Replace("/service1.svc", "../UploadHandler.ashx"));
                    objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                    objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                    objUploader.StartUpload();
                }
                catch (Exception ex)
                {
                    IsLoading = false;
                    // Failures from opening the file, building the Uri or starting the upload all
                    // end here.
                    MessageHelper.Show(ex.Message, "Invalid Input File");
                }

            }

        }

        private void btnBasic_ExportClick(object sender, BasicButtonArgs e)
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            // Logs this click through the add-on client before the dialog opens.
            mOptionHistory.OptionHistoryAsync("Personal Addon II", "Position Square Off - Excel Click", 2186);

            var CheckPreyear = Helper.ComboSelectedItem(cboSelectionCriteria, "Previous year");
            var checkselmtf = Helper.ComboSelectedItem(cboSelectionCriteria, "Ignore SEBI MTF");
            int PCode = cboProduct.SelectedItem != null ? ((Model.GetProductMaster)(cboProduct.SelectedItem)).NPRODUCTCODE : 0;
            // The dialog gets each date's display text instead of a DateTime, in the order market,
            // liquid, POA, current, which differs from the refresh call, and it gets no only-MTF
            // flag.
            oSquareOffValues = new AutoSqaureOffValues(dtMarketDate.DisplayText, dtLiquidDate.DisplayText, dtPOADate.DisplayText, dtCurrentDate.DisplayText, CheckPreyear, checkselmtf, PCode);

            dxZoom = new DXWindow();
            dxZoom.Content = oSquareOffValues;
            dxZoom.Top = 0; dxZoom.Left = 0; dxZoom.HorizontalAlignment = HorizontalAlignment.Left;
            dxZoom.Height = 600; dxZoom.Title = "Auto Position Square-Off"; dxZoom.Width = 1350;
            // ShowDialog blocks until the 1350 by 600 window, placed at the top left, is closed.
            dxZoom.ShowDialog();
        }

        void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            // Clears loading and shows the message, then detaches only this error handler; the
            // completion handler stays attached.
            IsLoading = false;
            MessageHelper.Show(e.Message);
            objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
        }

        private void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            try
            {
                // The state is compared by its enum name. Any state other than "Uploaded" does
                // nothing here, and no message is shown.
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    mclient = ServiceFactory.CreateMainReportsClient();
                    mclient.InsertTransiFundsCompleted += new EventHandler<InsertTransiFundsCompletedEventArgs>(mclient_InsertTransiFundsCompleted);
                    // Sends the uploaded item's name together with the current date; the service's
                    // reply text is shown in mclient_InsertTransiFundsCompleted.
                    mclient.InsertTransiFundsAsync(e.ItemInfo.Name, dtCurrentDate.DateTime);
                }
            }
             catch (Exception cd)
             {
                 // Exceptions are logged with the method name instead of being shown to the user.
                 FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(cd.Message, cd.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
             }

        }

        #endregion

        # region Complete(s)

        void mOptionHistory_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            // The handler detaches first, so it runs once per role request.
            mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
            {
                // The first result element, converted to bool, enables or disables Export, and
                // false also shows the no-rights message. A null or empty result leaves the button
                // unchanged.
                btnBasic.EnableButton(ButtonType.Basic_Export, Convert.ToBoolean(e.Result[0]));
                if (!Convert.ToBoolean(e.Result[0]))
                {
                    MessageHelper.Show("You do not have rights to access this option");
                }
            }
        }

        void mclient_getproductCompleted(object sender, getproductCompletedEventArgs e)
        {
            _Prodlist = new List<Model.GetProductMaster>();
            // The list is bound only when ErrorHandle passes, Execute succeeds and the list is
            // non-empty. The first product is then preselected.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.GetProductMaster>>(e.Result, out _Prodlist))
            {
                if (_Prodlist != null && _Prodlist.Count > 0)
                {
                    cboProduct.ItemsSource = _Prodlist;
                    cboProduct.SelectedIndex = 0;
                }
            }
        }

        void mclient_PositionSquareOffCompleted(object sender, PositionSquareOffCompletedEventArgs e)
        {
            // Detached on arrival, matching the attach done on each refresh.
            mclient.PositionSquareOffCompleted -= new EventHandler<PositionSquareOffCompletedEventArgs>(mclient_PositionSquareOffCompleted);
            _listSquare = new List<Model.ListContainer>();
            // Both the error check and the decompression must succeed; otherwise only the loading
            // state is cleared.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out _listSquare))
            {
                _listDates = new List<Model.GetPositionSquareOff>();
                // The bucket dates must be in _listDates before GridColumnGenerator(gcSquareOff)
                // reads _listDates[0]. The reply must hold at least two containers.
                _listDates = DeCompressor.Execute<List<Model.GetPositionSquareOff>>(_listSquare[0].ListItem);
                // Swaps the placeholder layout out for the real grid's layout.
                lyoutGridtemp.Visibility = Visibility.Hidden;
                lyoutGrid.Visibility = Visibility.Visible;
                GridColumnGenerator(gcSquareOff);
                // _listDates is then replaced with the row list, so after this point _listDates[0]
                // is the first data row, not the date row.
                _listDates = DeCompressor.Execute<List<Model.GetPositionSquareOff>>(_listSquare[1].ListItem);
                gcSquareOff.ItemsSource = _listDates;
                btnBasic.EnableButton(ButtonType.Basic_ExcelToGrid, true);
                IsLoading = false;
                myFlipper.StopTimer();
                // Report header used by the grid view, matching the Excel export header.
                gvSquareOff.CustomReportHeader = "Position Square Off for Financial Year : " + CurrentCompany.FinancialYear;
            }
            else
            {
                IsLoading = false;
                myFlipper.StopTimer();
            }
        }

        void mclient_InsertTransiFundsCompleted(object sender, InsertTransiFundsCompletedEventArgs e)
        {
            // Loading is cleared even when the call failed; the result text is shown only when
            // ErrorHandle passes.
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
                MessageHelper.Show(e.Result, "Completed");
        }

        #endregion

        #region Misc(s)
        public string GetTitle()
        {
            // Fixed caption, presumably shown wherever the host lists this screen.
            return "Position Square Off";
        }

        public Control DefaultFocusableControl
        {
            // The current-date picker receives default focus.
            get { return dtCurrentDate; }
        }
        #endregion

        public void Dispose()
        {
            // Only the most recent mclient and mOptionHistory instances are aborted and unhooked
            // here.
            if (mclient != null)
            {
                mclient.Abort();
                mclient.InsertTransiFundsCompleted -= new EventHandler<InsertTransiFundsCompletedEventArgs>(mclient_InsertTransiFundsCompleted);
                mclient.PositionSquareOffCompleted -= new EventHandler<PositionSquareOffCompletedEventArgs>(mclient_PositionSquareOffCompleted);
                mclient.getproductCompleted -= new EventHandler<getproductCompletedEventArgs>(mclient_getproductCompleted);
                mclient = null;
            }

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
                mOptionHistory = null;
            }

            // Detaches the criteria popup handler.
            this.cboSelectionCriteria.PopupClosed -= new ClosePopupEventHandler(cboSelectionCriteria_PopupClosed);

            // Each list is emptied before its field is set to null.
            if (_listDates != null) _listDates.Clear();
            _listDates = null;

            if (_Prodlist != null) _Prodlist.Clear();
            _Prodlist = null;

            if (SelCri != null) SelCri.Clear();
            SelCri = null;

            if (lstShortcutInfo != null) lstShortcutInfo.Clear();
            lstShortcutInfo = null;

            if (_listSquare != null) _listSquare.Clear();
            _listSquare = null;

            // Both upload handlers are detached before the uploader is disposed.
            if (objUploader != null)
            {
                objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.Dispose();
            }
            objUploader = null;

            // Clears the columns and rows of the grid the generator is attached to, then drops the
            // generator.
            if (grdColumnGenerate != null)
            {
                grdColumnGenerate.GridControl.Columns.Clear();
                grdColumnGenerate.GridControl.ItemsSource = null;
                grdColumnGenerate.DataContext = null;
            }
            grdColumnGenerate = null;

            if (objOFD != null) objOFD.Filter = null;
            objOFD = null;

            if (oSquareOffValues != null) oSquareOffValues.Dispose();
            oSquareOffValues = null;

            // Resets every column definition and export string at once.
            this.lcFieldHeader = this.lnColumnWidth = this.lcDataType = this.lcFieldName = this.lcColumnVisible = this.lcColumnSummary = this.sRepHdr = this.lcStr = null;

            // From here on, layout items, editors and grids are cleared and their fields set to
            // null, so the control cannot be used again after Dispose.
            this.lygSel.Children.Clear();
            this.lygSel.Header = null;
            this.lygSel = null;

            this.lytPoaDate.Label = null;
            this.lytPoaDate.Content = null;
            this.lytPoaDate = null;

            this.lytIliquid.Label = null;
            this.lytIliquid.Content = null;
            this.lytIliquid = null;

            this.lytMktdate.Label = null;
            this.lytMktdate.Content = null;
            this.lytMktdate = null;

            this.lytDate.Label = null;
            this.lytDate.Content = null;
            this.lytDate = null;

            this.dtPOADate.Mask = null;
            this.dtPOADate = null;

            this.dtLiquidDate.Mask = null;
            this.dtLiquidDate = null;

            this.dtMarketDate.Mask = null;
            this.dtMarketDate = null;

            this.dtCurrentDate.Mask = null;
            this.dtCurrentDate = null;

            this.lytSelection.Label = null;
            this.lytSelection.Content = null;
            this.lytSelection = null;

            if (this.cboSelectionCriteria != null)
            {
                this.cboSelectionCriteria.DataContext = null;
                this.cboSelectionCriteria.ItemsSource = null;
                this.cboSelectionCriteria.DisplayMember = null;
                this.cboSelectionCriteria.ValueMember = null;
                this.cboSelectionCriteria.StyleSettings = null;
            }
            this.cboSelectionCriteria = null;

            this.lytProd.Label = null;
            this.lytProd.Content = null;
            this.lytProd = null;

            // Product combo columns are cleared only when the combo exposes a grid control.
            if (this.cboProduct != null && this.cboProduct.GetGridControl() != null)
            {
                this.cboProduct.ItemsSource = null;
                this.cboProduct.PopupContentTemplate = null;
                this.cboProduct.GetGridControl().Columns.Clear();
            }
            this.cboProduct = null;

            this.lytBtn.Label = null;
            this.lytBtn.Content = null;
            this.lytBtn = null;

            this.btnBasic = null;

            this.lytFlipper.Label = null;
            this.lytFlipper.Content = null;
            this.lytFlipper = null;

            this.myFlipper = null;

            this.lyoutGridtemp.Children.Clear();
            this.lyoutGridtemp.Header = null;
            this.lyoutGridtemp = null;

            // Summaries, rows and columns of the placeholder grid are cleared before its view and
            // grid fields are set to null.
            if (this.gcTemp != null)
            {
                this.gcTemp.DataContext = null;
                this.gcTemp.TotalSummary.Clear();
                this.gcTemp.GroupSummary.Clear();
                this.gcTemp.ItemsSource = null;
                this.gcTemp.Columns.Clear();
            }
            this.gvSquareOfftemp = null;
            this.gcTemp = null;

            this.lyoutGrid.Children.Clear();
            this.lyoutGrid.Header = null;
            this.lyoutGrid = null;

            // The result grid is cleared the same way as the placeholder grid.
            if (this.gcSquareOff != null)
            {
                this.gcSquareOff.DataContext = null;
                this.gcSquareOff.TotalSummary.Clear();
                this.gcSquareOff.GroupSummary.Clear();
                this.gcSquareOff.ItemsSource = null;
                this.gcSquareOff.Columns.Clear();
            }
            this.gvSquareOff = null;
            this.gcSquareOff = null;

            // The outer layout container is released last, after all of its children have been
            // cleared.
            this.layoutItems.DataContext = null;
            this.layoutItems.Children.Clear();
            this.layoutItems = null;
        }
    }
}
