/*
 * Loads firm, branch and product lists from the MIS reports service into filter combos, then
 * fetches order assist charge rows for the chosen filters and date range into a grid that can be
 * exported. The constructor builds the shortcut list and grid columns, turns the Excel button off,
 * and starts the lookup load; the completion handler for that load fills the three combos.
 * RefreshClick turns the combo selections into comma-separated code lists and starts a second
 * service call, whose handler decompresses the rows, binds them and turns Excel on. Both calls
 * share the loWebSrv field, and each completion handler detaches itself from whatever client that
 * field holds. Dispose aborts the proxies and drops every list and named element.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Linq;
using Model;
using FenraTo.MISReportProxy;
using FenraTo.AddonProxy;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using System.Windows.Input;
using FenraTo.LDErrorWriter;
using TalteTra;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Core;
using System.Reflection;
using System.Collections;
using AppControls;

namespace FenraTo.MISReports
{
    public partial class OrderAssistCharges : BaseControl, IBaseControl
    {
        #region<<variable Declaration>>

        /// <summary>
        /// Shared service client; FillDetails and RefreshClick each create a new one and store it
        /// here, and the completion handlers read this field to detach themselves.
        /// </summary>
        MISReportsServiceClient loWebSrv = null;        
        AddonServiceClient mOptionHistory = null;
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Decompressed container from the charges call; DeSerializeLarge turns it into the rows
        /// held in mOrderAssistChargesSC.
        /// </summary>
        List<clsZipFile> mContainer = null;
        List<OrderAssistChargesSC> mOrderAssistChargesSC = null;
        /// <summary>
        /// Lookup payload read by position: item 0 holds firms, item 1 branches and item 2
        /// products.
        /// </summary>
        List<ListContainer> mListContainer = null;
        List<GetFirmMaster> mFirmdetails = null;

        #endregion

        /// <summary>
        /// Excel starts disabled and is enabled only after a successful data load; FillDetails runs
        /// last among the setup steps and only starts an async call, so the combos stay empty until
        /// its handler runs.
        /// </summary>
        public OrderAssistCharges()
        {
            InitializeComponent();
            ShortCutBind();
            _CurrActionControl = btnBasic;
            GridColumnGenerator();
            EnableDisablebutton(true, false);
            FillDetails();
            CurdNavigation();
        }

        public void CurdNavigation()
        {
            // Each toolbar delegate runs the matching action and returns true.
            btnBasic.RefreshFunc = () => { btnbasic_RefreshClick();return true; };
            btnBasic.ExportToExcelFunc = () => { btnbasic_ExcelClick(); return true; };
            btnBasic.InfoFunc = () => { InfoClick(); return true; };
        }
        private void InfoClick()
        {
            // Only sets the flag; the rows it lists were loaded into ShortcutKeyInfo by
            // ShortCutBind at construction.
            ShowShortcutKeyInfo = true;
        }

        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            // STr1 is the action name, STr2 its key combination and STr3 its description.
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        #region<<FillDetails>>
        private void FillDetails()
        {
            try
            {
                // Company start and end strings must be day/month/year with two-digit day and
                // month; a value in any other shape throws, the catch logs it, and the lookup call
                // below is never made, leaving the combos empty.
                dtpfromDate.EditValue = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy",
                                         new System.Globalization.CultureInfo("en-GB"));
               dtpToDate.EditValue = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy",
                                       new System.Globalization.CultureInfo("en-GB"));

                loWebSrv = ServiceFactory.CreateMISReportsClient();
                // The handler is attached before the async call starts so the completion cannot be
                // missed.
                loWebSrv.OrdAssistChrgDetailsCompleted += new EventHandler<OrdAssistChrgDetailsCompletedEventArgs>(loWebSrv_OrdAssistChrgDetailsCompleted);
                loWebSrv.OrdAssistChrgDetailsAsync();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region<<ExportToExcel>>
        private void ExportToExcel()
        {
            try
            {
                // VisibleRowCount is zero before any refresh, so exporting then only shows the
                // message.
                if (grOrdAssChrg.VisibleRowCount > 0)
                {
                    // Records the menu action through the addon service; its handler only detaches
                    // itself, so the export below does not wait for it.
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    MenuName = "Delayed Payment Charges - Order Asist Charges - Excel Click";
                    mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                    mOptionHistory.OptionHistoryAsync("PersonalAddonII", MenuName, 2085);

                    this.Cursor = Cursors.Wait;
                    // Writes the grid's current contents to a file named OrderAssistCharges.csv,
                    // between the wait and arrow cursor changes.
                    lcStr = TalteTra.ExportToExcel.ExportDataGrid(grOrdAssChrg, "OrderAssistCharges.csv", "order", "",
                                      CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0, null);
                    this.Cursor = Cursors.Arrow;
                }
                else
                {
                    MessageHelper.Show("Data does not Exist");
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region<<GridColumnGenerator>>

        private void GridColumnGenerator()
        {
            try
            {
                string lsColCaption = string.Empty;
                string lsFieldName = string.Empty;
                string lsColWidth = string.Empty;
                string lsColDataType = string.Empty;
                string lsAllowEdit = string.Empty;
                string lsIsNumeric = string.Empty;

                // Existing columns are removed so the generator rebuilds the whole layout.
                grOrdAssChrg.Columns.Clear();
                SearchBox searchbox = new SearchBox();

                // The six strings are parallel pipe-separated lists of 25 entries; position i in
                // each describes one column, e.g. position 0 is caption Date, field
                // DTRANSACTIONDATE, width 80, type D. Adding or moving a column means editing
                // every list at the same position.
                lsColCaption = "Date|Exchange|Booktype|Branch Code|Region|Zone|Client Code|Client Name|Terminal Code|Family Code|Sub Family|Dealer Code|Introducer|Branch Name|Region Name|Zone Name|Buy Offline Orders|Buy Online Orders|Sell Offline Orders|Sell Online Orders|Offline Brokerage|Online Brokerage|Online Orders|Offline Orders|Order Assistance Charges";
                lsFieldName = "DTRANSACTIONDATE|CEXCHCODE|CBOOKTYPE|CBRANCHCODE|CROCODE|CZOCODE|CCLIENTCODE|CCLIENTNAME|CTERMINALCODE|CFAMILYCODE|CSUBFAMILY|CDEALER|CINTRODUCER|CBRANCHNAME|CRONAME|CZONAME|NBUYOFFVALUE|NBUYONVALUE|NSELLOFFVALUE|NSELLONVALUE|NOFFBROKERAGE|NONBROKERAGE|NONORDERS|NOFFORDERS|NORDASSTCHG";
                lsColWidth = "80|70|110|70|70|70|90|150|80|80|80|80|80|110|110|120|100|100|100|100|100|100|100|100|100";
                lsColDataType = "D|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|NR|NR|NR|NR|NR|NR|NR|NR|NR";
                // The last nine entries, the numeric value, brokerage and order count columns, are
                // the only ones marked editable in lsAllowEdit.
                lsIsNumeric = "Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lsAllowEdit = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y";

                // Arguments go in the order caption, field, isNumeric, width, data type,
                // allow-edit, which differs from the order the strings are declared above.
                searchbox.Generate(lsColCaption, lsFieldName, lsIsNumeric, lsColWidth, lsColDataType, lsAllowEdit, grOrdAssChrg, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region<<EnableDisablebutton>>
        private void EnableDisablebutton(Boolean lbRefresh, Boolean lbExcel)
        {
            try
            {
                btnBasic.EnableButton(ButtonType.Refresh, lbRefresh);
                btnBasic.EnableButton(ButtonType.Excel, lbExcel);

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region<<Action Events>>

        private void btnbasic_RefreshClick()
        {
            RefreshClick();
        }

        private string lcStr = string.Empty;
        private string lcFirmFilter = string.Empty;
        private string lcProdFilter = string.Empty;
        private string lcBranchFilter = string.Empty;

        private void RefreshClick()
        {
            try
            {
                // The filter fields persist between clicks, so they are reset before being
                // rebuilt.
                lcFirmFilter = string.Empty;
                lcProdFilter = string.Empty;
                lcBranchFilter = string.Empty;

                // Refresh stops here when the date check fails.
                if (!Helper.DateCheck(dtpfromDate, dtpToDate, CurrentCompany.Startdate, CurrentCompany.Enddate))
                    return;

                if (ccboFirm.SelectedItems.Count == 0)
                {
                    MessageHelper.Show("Please Select Firm Number to Retrieve Data");
                    return;
                }

                // Each selected firm code is trimmed and followed by a comma, e.g. firms 1 and 2
                // give "1,2,"; no trimming step follows, so the firm filter is sent with its
                // trailing comma.
                for (int i = 0; i <= ccboFirm.SelectedItems.Count - 1; i++)
                {
                    lcFirmFilter = lcFirmFilter + (ccboFirm.SelectedItems[i] as GetFirmMaster).CUSERFIRMCODE.ToString().Trim() + ",";
                }

                if (cboProduct.SelectedItems.Count == 0)
                {
                    MessageHelper.Show("Please Select Product to Retrieve Data");
                    return;
                }

                for (int i = 0; i <= cboProduct.SelectedItems.Count - 1; i++)
                {
                    lcProdFilter = lcProdFilter + (cboProduct.SelectedItems[i] as GetProductMaster).NPRODUCTCODE.ToString().Trim() + ",";
                }

                // Drops the trailing comma when the string is longer than two characters, e.g.
                // "5,7," becomes "5,7"; a single one-character code "5," has length 2 and keeps
                // its comma.
                if (lcProdFilter.Length > 2)
                    lcProdFilter = lcProdFilter.Substring(0, lcProdFilter.Length - 1);

                if (cboBranch.SelectedItems.Count == 0)
                {
                    MessageHelper.Show("Please Select Branch to Retrieve Data");
                    return;
                }

                var lstbranch = cboBranch.ItemsSource as IEnumerable<GetBranchMaster>;
                for (int i = 0; i <= cboBranch.SelectedItems.Count - 1; i++)
                {
                    // When every branch in the source is selected, the loop breaks on its first
                    // pass and sends an empty branch filter instead of listing each code.
                    if (lstbranch.Count() == cboBranch.SelectedItems.Count)
                    {
                        lcBranchFilter = string.Empty;
                        break;
                    }

                    lcBranchFilter = lcBranchFilter + (cboBranch.SelectedItems[i] as GetBranchMaster).BRANCHCODE.ToString().Trim() + ",";
                }

                if (lcBranchFilter.Length > 2)
                    lcBranchFilter = lcBranchFilter.Substring(0, lcBranchFilter.Length - 1);

                int inclbrkg;
                // IsChecked is nullable; only a checked box gives 1, while unchecked or
                // indeterminate gives 0.
                inclbrkg = (chkInclStrkPrice.IsChecked.GetValueOrDefault() && chkInclStrkPrice.IsChecked.HasValue) ? 1 : 0;


                // Cleared again by the completion handler, in both its normal and catch paths.
                IsLoading = true;

                // A fresh client replaces the one in loWebSrv, so the handler below detaches from
                // this instance.
                loWebSrv = ServiceFactory.CreateMISReportsClient();
                loWebSrv.getOrderAssistchargesCompleted += new EventHandler<getOrderAssistchargesCompletedEventArgs>(loWebSrv_getOrderAssistchargesCompleted);
                loWebSrv.getOrderAssistchargesAsync(lcFirmFilter, dtpfromDate.DateTime, dtpToDate.DateTime, lcBranchFilter, lcProdFilter,inclbrkg);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void btnbasic_ExcelClick()
        {
            ExportToExcel();
        }

        #endregion

        #region<<Service Call Back>>

        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            // The option-history result is not used; the handler only removes itself.
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }
        string MenuName =string.Empty;

        void loWebSrv_getOrderAssistchargesCompleted(object sender, getOrderAssistchargesCompletedEventArgs e)
        {

            try
            {
                // Detaching first keeps this handler from firing twice on the same client.
                loWebSrv.getOrderAssistchargesCompleted -= new EventHandler<getOrderAssistchargesCompletedEventArgs>(loWebSrv_getOrderAssistchargesCompleted);
                mContainer = null;
                // An empty list is set up first, so if the call failed or decompression returns
                // false the grid keeps its previous rows and the buttons stay as they were.
                mOrderAssistChargesSC = new List<OrderAssistChargesSC>();
                IsLoading = false;
                this.Cursor = Cursors.Arrow;

                // Rows are bound only when ErrorHandle returns true and Execute succeeds.
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute(e.Result, out mContainer))
                    {
                        mOrderAssistChargesSC = DeCompressor.DeSerializeLarge<OrderAssistChargesSC>(mContainer);

                        grOrdAssChrg.ItemsSource = mOrderAssistChargesSC;

                        EnableDisablebutton(true, true);
                        #region<<IsCollapsed>>
                        // The selection panel collapses only after rows are bound.
                        grpSelection.IsCollapsed = true;
                        #endregion
                    }
                }
            }
            catch (Exception ex)
            {
                // Resetting here means an exception in decompression or binding does not leave the
                // loading state on.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        void loWebSrv_OrdAssistChrgDetailsCompleted(object sender, OrdAssistChrgDetailsCompletedEventArgs e)
        {
            try
            {
                loWebSrv.OrdAssistChrgDetailsCompleted -= new EventHandler<OrdAssistChrgDetailsCompletedEventArgs>(loWebSrv_OrdAssistChrgDetailsCompleted);
                mListContainer = null; mFirmdetails = null;

                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute(e.Result, out mListContainer))
                    {
                        // Firms come from container item 0 and use the firm code as both value and
                        // display text.
                        mFirmdetails = DeCompressor.Execute<List<GetFirmMaster>>(mListContainer[0].ListItem);
                        ccboFirm.ItemsSource = mFirmdetails;


                        ccboFirm.ValueMember = "CUSERFIRMCODE";
                        ccboFirm.DisplayMember = "CUSERFIRMCODE";
                        // The firm whose trimmed code equals the company firm number is selected;
                        // if several match, the last one wins, and if none match nothing is
                        // selected and Refresh asks for a firm.
                        for (int lnCounter = 0; lnCounter <= mFirmdetails.Count - 1; lnCounter++)
                        {
                            if (mFirmdetails[lnCounter].CUSERFIRMCODE.ToString().Trim() == CurrentCompany.Firmnumber)
                            {
                                ccboFirm.SelectedIndex = lnCounter;
                            }
                        }

                        // Branches and products start fully selected, so a first refresh sends
                        // every product code and an empty branch filter.
                        cboBranch.ItemsSource = DeCompressor.Execute<List<GetBranchMaster>>(mListContainer[1].ListItem);
                        cboBranch.SelectAllItems();

                        cboProduct.ItemsSource = DeCompressor.Execute<List<GetProductMaster>>(mListContainer[2].ListItem);
                        cboProduct.SelectAllItems();
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region<<Interface Methods and variables>>
        public string GetTitle()
        {
            return "Order Assist Charges";
        }

        /// <summary>
        /// Returning null leaves the screen with no default focus target.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }

        /// <summary>
        /// Both proxies are aborted so pending calls cannot complete into a disposed screen.
        /// </summary>
        public new void Dispose()
        {
            #region <<Dispose Proxy Instances>>
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }

            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.OrdAssistChrgDetailsCompleted -= new EventHandler<OrdAssistChrgDetailsCompletedEventArgs>(loWebSrv_OrdAssistChrgDetailsCompleted);
                loWebSrv = null;
            }
            #endregion

            #region <<Clear References>>
            // Each list is cleared before the reference is dropped, so other holders of the same
            // list also see it emptied.
            if (lstShortcutInfo != null) lstShortcutInfo.Clear();
            lstShortcutInfo = null;

            if (mContainer != null) mContainer.Clear();
            mContainer = null;

           if (mOrderAssistChargesSC != null) mOrderAssistChargesSC.Clear();
            mOrderAssistChargesSC = null;

            if (mListContainer != null) mListContainer.Clear();
            mListContainer = null;

            if (mFirmdetails != null) mFirmdetails.Clear();
            mFirmdetails = null;

            ccboFirm.ItemsSource = null;
            cboProduct.ItemsSource = null;
            cboBranch.ItemsSource = null;
            grOrdAssChrg.ItemsSource = null;

            MenuName = null;
            lcStr = null;
            lcFirmFilter = null;
            lcProdFilter = null;
            lcBranchFilter = null;

            // After these assignments the named elements are gone, so any later call to
            // RefreshClick, ExportToExcel or a completion handler would throw
            // NullReferenceException.
            LayoutRoot = null;
            grpSelection = null;
            lblFirm = null;
            ccboFirm = null;
            lblTransactionDate = null;
            dtpfromDate = null;
            lblEndDate = null;
            dtpToDate = null;
            lblProduct = null;
            cboProduct = null;
            lblBranch = null;
            cboBranch = null;
            chkInclStrkPrice = null;
            btnBasic = null;
            grOrdAssChrg = null;
            grVwOrdAssChrg = null;
            #endregion
        }
        #endregion
    }
}
