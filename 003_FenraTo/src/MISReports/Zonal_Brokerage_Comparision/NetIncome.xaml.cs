/*
 * Drives a report screen that loads pick lists of firms, exchanges, branches, products, regions
 * and zones from the MIS reports service, lets the user narrow them, and then fetches branch
 * income rows for a date range into a grid with income and expense totals. The constructor wires
 * the action bar, fills the shortcut help grid and starts the async pick-list load, whose
 * completion handler fills the combos with every item selected. The NSelect flags on the list
 * items are shared state: checkbox handlers set or clear them all, popup-closed handlers turn them
 * into combo text, and Refresh_Click reads both the text and the flags to build SQL filter
 * fragments for the income request. The income completion handler sums and binds the rows, and
 * Excel export logs the action before writing the bound grid to a file. Dispose aborts both
 * service clients, detaches handlers and drops its references to lists, strings and named
 * controls.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using DevExpress.Xpf.Grid;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.MISReportProxy;
using Model;
using AppControls;
using FenraTo.LDErrorWriter;

namespace FenraTo.MISReports.Zonal_Brokerage_Comparision
{
    public partial class NetIncome : BaseControl, IBaseControl
    {
        #region Variables

        /// <summary>
        /// Points at grConNetBal only while ExportToExcel_Click runs and is nulled right after the
        /// export call.
        /// </summary>
        private GridControl dgrid;
        /// <summary>
        /// One field serves both service calls; getNetIncomeDetails and each Refresh_Click replace
        /// it with a new client, so the completion handlers and Dispose act on whichever client was
        /// created last.
        /// </summary>
        MISReportsServiceClient MISClient = null;
        /// <summary>
        /// Created anew on every export to log the action; its completion handler detaches itself.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Pick-list sources for the six combos, filled by MISClient_getNetIncomeDetailsCompleted;
        /// the NSelect flag on each item records whether it is selected.
        /// </summary>
        List<getExchangemaster> lstExch = null;
        List<GetBranchMaster> lstBranch = null;
        List<GetProductMaster> lstProduct = null;
        /// <summary>
        /// Firms come back as NetIncomeSC items, the same type the income rows use, and only
        /// cFirmNum and NSelect are read from them here.
        /// </summary>
        List<NetIncomeSC> lstFirm = null;
        List<GetZonalMaster> lstZone = null;
        List<GetRegionMaster> lstRegion = null;
        /// <summary>
        /// Only holds the shortcut rows while ShortCutBind passes them to the help grid.
        /// </summary>
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Holds the decoded income rows during MISClient_getBranchIncomeCompleted; the grid keeps
        /// its own reference after binding, so nulling this field does not clear the grid.
        /// </summary>
        List<NetIncomeSC> lstBrIncome = null;
        /// <summary>
        /// Holds the decoded container of pick lists only during
        /// MISClient_getNetIncomeDetailsCompleted.
        /// </summary>
        List<ListContainer> lstCont = null;
        private String lcfilename = String.Empty;
        private String header = String.Empty;
        private String lcStr = String.Empty;
        /// <summary>
        /// Filter fragments built by Refresh_Click. They are cleared at its start because each loop
        /// appends to the field's current value, and nulled again once the request has been sent.
        /// </summary>
        private String tcMainString = String.Empty;
        private String tcSubString = String.Empty;
        private String tcFirmFilter = String.Empty;
        private String orCond = String.Empty;
        private String strExch = String.Empty;
        private String strBranch = String.Empty;
        private String strProd = String.Empty;
        private String strRegion = String.Empty;
        private String strZone = String.Empty;
        /// <summary>
        /// Scratch strings for building combo text in the popup-closed handlers.
        /// </summary>
        private String SelectedBen = String.Empty;
        private String SelectedBr = String.Empty;

        #endregion
        #region Constructor
        /// <summary>
        /// Constructor
        /// </summary>
        public NetIncome()
        {
            // Must run first so that ActControl, the date editors and the grids exist before the
            // following lines use them.
            InitializeComponent();
            _CurrActionControl = ActControl;
            ActionControl();
            // Fills the help grid that Info_Click makes visible.
            ShortCutBind();
            // Default dates from the company's financial year
            deStartDate.EditValue = Convert.ToDateTime(CurrentCompany.Startdate).ToString("dd/MMM/yyyy");
            deEndDate.EditValue = Convert.ToDateTime(CurrentCompany.Enddate).ToString("dd/MMM/yyyy");
            // Starts the async pick-list load; until it completes, the combos are empty and the
            // lists are null.
            getNetIncomeDetails();
        }
        #endregion
        #region Methods
        /// <summary>
        /// This method is Hook method of Action Control
        /// </summary>
        public void ActionControl()
        {
            // Hands these three methods to the action bar as callbacks; each one returns true to
            // the caller.
            ActControl.RefreshFunc = Refresh_Click;
            ActControl.ExportToExcelFunc = ExportToExcel_Click;
            ActControl.InfoFunc = Info_Click;
        }

        private bool Info_Click()
        {
            // Only raises the flag that shows the shortcut help grid filled by ShortCutBind.
            ShowShortcutKeyInfo = true;
            return true;
        }

        /// <summary>
        /// Method to Bind InfoGrid
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            // Each row gives a caption, the key combination and a description for the help grid.
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
            lstShortcutInfo = null;
        }
        /// <summary>
        /// Method to Export to Excel function of Action Control
        /// </summary>
        /// <returns></returns>
        private bool ExportToExcel_Click()
        {
            // Only a null ItemsSource counts as no data, so an empty bound list is still exported.
            // Before the first successful refresh, the grid has no source.
            if (grConNetBal.ItemsSource != null)
            {
                // Logs the export through the add-on service before writing the file; the log call
                // is async and its handler only detaches itself.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                string Hlog = "Zonal Brokerag Comparision - Net Income % - Excel Click";
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("MISReports", Hlog, 1927);
                IsLoading = true;

                dgrid = grConNetBal;
                // Builds the file name from "Net Income" plus today's date as eight digits (day,
                // month, year) with no separator in between.
                lcfilename = "Net Income" + DateTime.Today.ToString("ddMMyyyy");
                // Builds the sheet header as pipe-separated segments: financial year, the chosen
                // date range, and the two totals read from the labels that
                // MISClient_getBranchIncomeCompleted fills.
                header = "Zonal Income for the Financial Year " + CurrentCompany.FinancialYear + " |For Date Range From : "
                    + Convert.ToDateTime(deStartDate.EditValue).ToString("dd/MM/yyyy") + "   To : " + Convert.ToDateTime(deEndDate.EditValue).ToString("dd/MM/yyyy")
                    + " | Debit Total : " + txtPrchs.Content + "        Credit Total : " + txtSale.Content;
                // ExportDataGrid returns a message string, and a blank string means nothing is
                // shown to the user.
                lcStr = ExportToExcel.ExportDataGrid(dgrid, lcfilename, "NetIncome", header, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0);
                if (!string.IsNullOrWhiteSpace(lcStr)) MessageHelper.Show(lcStr, "Export done", cboExchange);
                dgrid = null;
                lcfilename = null;
                header = null;
                lcStr = null;
            }
            else
            {
                MessageHelper.Show("No data Exists", "", cboExchange);
            }
             // Runs on both branches, so the loading flag raised before the export is cleared once
             // the synchronous export returns.
             IsLoading = false;
            return true;
        }

        /// <summary>
        /// Method to Refresh function of Action Control
        /// </summary>
        /// <returns></returns>
        private bool Refresh_Click()
        {
            // Passed as the third and fourth request arguments. The first is set to 1 when a firm
            // filter is sent and to 0 when all firms are selected, while the second is always 1 in
            // the request.
            var n = 0;
            var n1 = 1;
            // The filter loops below append to these fields, so they must start empty or the
            // previous run's conditions would be repeated.
            tcMainString = String.Empty;
            tcSubString = String.Empty;
            tcFirmFilter = String.Empty;
            orCond = String.Empty;
            strExch = String.Empty;
            strBranch = String.Empty;
            strProd = String.Empty;
            strRegion = String.Empty;
            strZone = String.Empty;
            // Re-parses the editor's date from its default string form. This only works when that
            // form starts with a dd/MM/yyyy date, because ParseExact throws FormatException on
            // anything else, and it keeps the date part only.
            DateTime dt = DateTime.ParseExact(Convert.ToString(deStartDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            DateTime dt1 = DateTime.ParseExact(Convert.ToString(deEndDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            // A positive result means the start date is later than the end date, which is rejected
            // further down.
            int iresult = DateTime.Compare(deStartDate.DateTime, deEndDate.DateTime);
            // The checks run in this order and stop at the first failure, which shows a message;
            // no request is sent unless every check passes. A combo reads "(Not Selected)" once
            // its popup closes with nothing ticked or its checkbox is cleared.
            if (cboExchange.Text.Contains("(Not Selected)"))
                MessageHelper.Show("Please select at least one Exchange", "", cboExchange);
            else if (cboBranch.Text.Contains("(Not Selected)"))
                MessageHelper.Show("Please select at least one Branch", "", cboBranch);
            else if (cboProduct.Text.Contains("(Not Selected)"))
                MessageHelper.Show("Please select at least one Product", "", cboProduct);
            else if (cboFirm.Text.Contains("(Not Selected)"))
                MessageHelper.Show("Please select at least one Firm", "", cboFirm);
            else if (cboZone.Text.Contains("(Not Selected)"))
                MessageHelper.Show("Please select at least one Zone", "", cboZone);
            else if (cboRegion.Text.Contains("(Not Selected)"))
                MessageHelper.Show("Please select at least one Region", "", cboRegion);
            else if (string.IsNullOrWhiteSpace(deStartDate.Text))
            {
                MessageHelper.Show("Transaction Start Date cannot be blank", "Transaction Start Date problem", deStartDate);
                deStartDate.Focus();
            }
            else if (string.IsNullOrWhiteSpace(deEndDate.Text))
            {
                MessageHelper.Show("Transaction End Date cannot be blank", "Transaction End Date problem", deEndDate);
                deStartDate.Focus();
            }

            else if ((deStartDate.DateTime - DateTime.Now).Days > 0)
            {

                MessageHelper.Show("Current Transaction date cannot be greater than Today's date", "Transaction Date problem", deStartDate);
                deEndDate.Focus();
            }
            else if (iresult > 0)
            {
                MessageHelper.Show("Start Transaction date has to be Less than End Date", "Transaction Date problem", deEndDate);
                deStartDate.Focus();
            }
            else
            {
                // "(All Selected)" adds no condition. Otherwise, each item with NSelect set adds
                // an equality test, joined by " or " and wrapped in "and ( ... )". For example,
                // codes A and B give "and (  Ledger.Exchange='A'  or  Ledger.Exchange='B' )". If
                // no item is flagged, the fragment stays empty and filters nothing.
                if (!cboExchange.Text.Contains("(All Selected)"))
                {
                    foreach (var b in lstExch)
                    {
                        // The value is passed through SqlQuote because it is placed inside a
                        // single-quoted SQL literal.
                        strExch = b.NSelect == true ? (!string.IsNullOrWhiteSpace(strExch) ? strExch + " or " : "") +
                                                     " Ledger.Exchange='" + SqlQuote(b.CODE) + "' " : strExch;
                    }
                    strExch = !string.IsNullOrWhiteSpace(strExch) ? "and ( " + strExch + ")" : strExch;
                }
                if (!cboBranch.Text.Contains("(All Selected)"))
                {
                    foreach (var b in lstBranch)
                    {
                        strBranch = b.NSelect == true ? (!string.IsNullOrWhiteSpace(strBranch) ? strBranch + " or " : "") +
                                                     " Ledger.Branchcode='" + SqlQuote(b.BRANCHCODE) + "' " : strBranch;
                    }
                    // Same pattern on Ledger.Branchcode; this fragment alone starts with a space
                    // before "and".
                    strBranch = !string.IsNullOrWhiteSpace(strBranch) ? " and ( " + strBranch + ")" : strBranch;
                }
                if (!cboProduct.Text.Contains("(All Selected)"))
                {
                    foreach (var b in lstProduct)
                    {
                        // Product codes are compared on Ledger.nProductcode.
                        strProd = b.NSelect == true ? (!string.IsNullOrWhiteSpace(strProd) ? strProd + " or " : "") +
                                                     " Ledger.nProductcode='" + SqlQuote(b.NPRODUCTCODE) + "' " : strProd;
                    }
                    strProd = !string.IsNullOrWhiteSpace(strProd) ? "and ( " + strProd + ")" : strProd;
                }
                if (!cboRegion.Text.Contains("(All Selected)"))
                {
                    foreach (var b in lstRegion)
                    {
                        // The region condition tests Branch.CROCODE rather than a Ledger column.
                        strRegion = b.NSelect == true ? (!string.IsNullOrWhiteSpace(strRegion) ? strRegion + " or " : "") +
                                                     " Branch.CROCODE='" + SqlQuote(b.CROCODE) + "' " : strRegion;
                    }
                    strRegion = !string.IsNullOrWhiteSpace(strRegion) ? "and ( " + strRegion + ")" : strRegion;
                }
                
                if (!cboZone.Text.Contains("(All Selected)"))
                {
                    foreach (var b in lstZone)
                    {
                        // The zone condition tests tblregionmaster.CZOCODE.
                        strZone = b.NSelect == true ? (!string.IsNullOrWhiteSpace(strZone) ? strZone + " or " : "") +
                                                     " tblregionmaster.CZOCODE='" + SqlQuote(b.CZOCODE) + "' " : strZone;
                    }
                    strZone = !string.IsNullOrWhiteSpace(strZone) ? "and ( " + strZone + ")" : strZone;
                }
                
                // Firms are handled differently from the other lists. Their tests are joined with
                // " , " and not wrapped in "and ( )", and the result goes to the request as its
                // own tcFirmFilter argument. For example, F1 and F2 give " Ledger.cFirmNum='F1'  ,
                // Ledger.cFirmNum='F2' ".
                if (!cboFirm.Text.Contains("(All Selected)"))
                {
                    n = 1;
                    foreach (var b in lstFirm)
                    {
                        tcFirmFilter = b.NSelect == true ? (!string.IsNullOrWhiteSpace(tcFirmFilter) ? tcFirmFilter + " , " : "") +
                                                     " Ledger.cFirmNum='" + SqlQuote(b.cFirmNum) + "' " : tcFirmFilter;
                    }
                }
                else
                    n = 0;

                IsLoading = true;
                // The combined condition is the five fragments in this fixed order: exchange,
                // branch, product, region, zone. tcSubString is always sent empty.
                tcMainString = strExch + strBranch + strProd + strRegion + strZone;
                // A fresh client is created and subscribed on each refresh, and
                // MISClient_getBranchIncomeCompleted detaches the handler when the reply arrives.
                MISClient = ServiceFactory.CreateMISReportsClient();
                MISClient.getBranchIncomeCompleted += new EventHandler<getBranchIncomeCompletedEventArgs>(MISClient_getBranchIncomeCompleted);
                MISClient.getBranchIncomeAsync(dt, dt1, n, n1, 0, "", "", tcMainString, tcSubString, tcFirmFilter, null);

            }
            // The request already received the string values as arguments, so clearing the fields
            // here does not change what was sent.
            n = 0;
            n1 = 0;
            tcMainString = null;
            tcSubString = null;
            tcFirmFilter = null;
            orCond = null;
            strExch = null;
            strBranch = null;
            strProd = null;
            strRegion = null;
            strZone = null;
            iresult = 0;
            return true;
        }

        /// <summary>
        /// Escapes a value placed inside a quoted filter literal
        /// </summary>
        private static string SqlQuote(object value)
        {
            // Doubles each single quote so the value stays inside its literal; for example, AB'C
            // becomes AB''C. Convert.ToString turns a null object into an empty string.
            return Convert.ToString(value).Replace("'", "''");
        }

        /// <summary>
        /// Method to bind Dropdwon
        /// </summary>
        public void getNetIncomeDetails()
        {
            // Raises the loading flag that MISClient_getNetIncomeDetailsCompleted clears.
            IsLoading = true; ;
            // Stored in the shared MISClient field, so a later Refresh_Click replaces this client.
            MISClient = ServiceFactory.CreateMISReportsClient();
            MISClient.getNetIncomeDetailsCompleted += new EventHandler<getNetIncomeDetailsCompletedEventArgs>(MISClient_getNetIncomeDetailsCompleted);
            MISClient.getNetIncomeDetailsAsync(null);
        }

        private void cboExchange_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                // Each popup-closed handler turns the flags into combo text. All items flagged
                // gives "(All Selected)", some flagged gives their codes each followed by " ; ",
                // and none flagged gives "(Not Selected)". Refresh_Click relies on exactly these
                // markers.
                List<getExchangemaster> lststaff = lstExch.Where(p => p.NSelect.Equals(true)).ToList();
                if (lststaff != null && lststaff.Count > 0)
                {
                    if (lststaff.Count.Equals(lstExch.Count))
                    {
                        cboExchange.Text = "(All Selected)";
                    }
                    else
                    {
                        SelectedBen = string.Empty;
                        foreach (var varStaff in lststaff)
                        {
                            // For example, codes A and B produce "A ; B ; ".
                            SelectedBen = SelectedBen + varStaff.CODE + " ; ";
                        }
                        cboExchange.Text = SelectedBen;
                        SelectedBen = null;
                    }
                }
                else
                {
                    cboExchange.Text = "(Not Selected)";
                }
                lststaff = null;
            }
            catch (Exception ex)
            {
                // Errors in this handler are written to the error log rather than thrown.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void cboBranch_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            // Same three-way text rule as cboExchange_PopupClosed, using branch codes.
            List<GetBranchMaster> lststaff = lstBranch.Where(p => p.NSelect.Equals(true)).ToList();
            if (lststaff != null && lststaff.Count > 0)
            {
                if (lststaff.Count.Equals(lstBranch.Count))
                {
                    cboBranch.Text = "(All Selected)";
                }
                else
                {
                    SelectedBr = string.Empty;
                    foreach (var varStaff in lststaff)
                    {
                        SelectedBr = SelectedBr + varStaff.BRANCHCODE + " ; ";
                    }
                    cboBranch.Text = SelectedBr;
                }
            }
            else
            {
                cboBranch.Text = "(Not Selected)";
            }
            lststaff = null;
        }

        private void cboProduct_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            // Same rule using product codes; SelectedBr is reused as scratch text.
            List<GetProductMaster> lststaff = lstProduct.Where(p => p.NSelect.Equals(true)).ToList();
            if (lststaff != null && lststaff.Count > 0)
            {
                if (lststaff.Count.Equals(lstProduct.Count))
                {
                    cboProduct.Text = "(All Selected)";
                }
                else
                {
                    SelectedBr = string.Empty;
                    foreach (var varStaff in lststaff)
                    {
                        SelectedBr = SelectedBr + varStaff.NPRODUCTCODE + " ; ";
                    }
                    cboProduct.Text = SelectedBr;
                }
            }
            else
            {
                cboProduct.Text = "(Not Selected)";
            }
            lststaff = null;
        }

        private void cboFirm_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            // Same rule using firm numbers; Refresh_Click checks the resulting text before
            // building the firm filter.
            List<NetIncomeSC> lststaff = lstFirm.Where(p => p.NSelect.Equals(true)).ToList();
            if (lststaff != null && lststaff.Count > 0)
            {
                if (lststaff.Count.Equals(lstFirm.Count))
                {
                    cboFirm.Text = "(All Selected)";
                }
                else
                {
                    SelectedBr = string.Empty;
                    foreach (var varStaff in lststaff)
                    {
                        SelectedBr = SelectedBr + varStaff.cFirmNum + " ; ";
                    }
                    cboFirm.Text = SelectedBr;
                }
            }
            else
            {
                cboFirm.Text = "(Not Selected)";
            }
            lststaff = null;
        }

        private void cboRegion_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            // Same rule using region codes.
            List<GetRegionMaster> lststaff = lstRegion.Where(p => p.NSelect.Equals(true)).ToList();
            if (lststaff != null && lststaff.Count > 0)
            {
                if (lststaff.Count.Equals(lstRegion.Count))
                {
                    cboRegion.Text = "(All Selected)";
                }
                else
                {
                    SelectedBr = string.Empty;
                    foreach (var varStaff in lststaff)
                    {
                        SelectedBr = SelectedBr + varStaff.CROCODE + " ; ";
                    }
                    cboRegion.Text = SelectedBr;
                }
            }
            else
            {
                cboRegion.Text = "(Not Selected)";
            }
            lststaff = null;
        }

        private void cboZone_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            // Same rule using zone codes.
            List<GetZonalMaster> lststaff = lstZone.Where(p => p.NSelect.Equals(true)).ToList();
            if (lststaff != null && lststaff.Count > 0)
            {
                if (lststaff.Count.Equals(lstZone.Count))
                {
                    cboZone.Text = "(All Selected)";
                }
                else
                {
                    SelectedBr = string.Empty;
                    foreach (var varStaff in lststaff)
                    {
                        SelectedBr = SelectedBr + varStaff.CZOCODE + " ; ";
                    }
                    cboZone.Text = SelectedBr;
                    SelectedBr = null;
                }
            }
            else
            {
                cboZone.Text = "(Not Selected)";
            }
            lststaff = null;
        }

        private void chkBranch_Checked(object sender, System.Windows.RoutedEventArgs e)
        {
            // Checking selects every branch and disables the combo, so individual picks are only
            // possible while the box is unchecked.
            lstBranch.ForEach(x => x.NSelect = true);
            cboBranch.Text = "(All Selected)";
            cboBranch.IsEnabled = false;
        }

        private void chkBranch_Unchecked(object sender, System.Windows.RoutedEventArgs e)
        {
            // Unchecking clears every flag, so Refresh_Click rejects the branch choice until items
            // are picked in the combo.
            lstBranch.ForEach(x => x.NSelect = false);
            cboBranch.Text = "(Not Selected)";
            cboBranch.IsEnabled = true;
        }

        private void chkProduct_Checked(object sender, System.Windows.RoutedEventArgs e)
        {
            // Same select-all pattern for products.
            lstProduct.ForEach(x => x.NSelect = true);
            cboProduct.Text = "(All Selected)";
            cboProduct.IsEnabled = false;
        }

        private void chkProduct_Unchecked(object sender, System.Windows.RoutedEventArgs e)
        {
            lstProduct.ForEach(x => x.NSelect = false);
            cboProduct.Text = "(Not Selected)";
            cboProduct.IsEnabled = true;
        }

        private void chkFirm_Checked(object sender, System.Windows.RoutedEventArgs e)
        {
            // Same select-all pattern for firms; with "(All Selected)", Refresh_Click sends no
            // firm filter.
            lstFirm.ForEach(x => x.NSelect = true);
            cboFirm.Text = "(All Selected)";
            cboFirm.IsEnabled = false;
        }

        private void chkFirm_Unchecked(object sender, System.Windows.RoutedEventArgs e)
        {
            lstFirm.ForEach(x => x.NSelect = false);
            cboFirm.Text = "(Not Selected)";
            cboFirm.IsEnabled = true;
        }

        private void chkExch_Checked(object sender, System.Windows.RoutedEventArgs e)
        {
            // Same select-all pattern for exchanges.
            lstExch.ForEach(x => x.NSelect = true);
            cboExchange.Text = "(All Selected)";
            cboExchange.IsEnabled = false;
        }

        private void chkExch_Unchecked(object sender, System.Windows.RoutedEventArgs e)
        {
            lstExch.ForEach(x => x.NSelect = false);
            cboExchange.Text = "(Not Selected)";
            cboExchange.IsEnabled = true;
        }


        private void chkZone_Checked(object sender, System.Windows.RoutedEventArgs e)
        {
            // Same select-all pattern for zones.
            lstZone.ForEach(x => x.NSelect = true);
            cboZone.Text = "(All Selected)";
            cboZone.IsEnabled = false;
        }

        private void chkZone_Unchecked(object sender, System.Windows.RoutedEventArgs e)
        {
            lstZone.ForEach(x => x.NSelect = false);
            cboZone.Text = "(Not Selected)";
            cboZone.IsEnabled = true;
        }

        private void chkRegion_Checked(object sender, System.Windows.RoutedEventArgs e)
        {
            // Same select-all pattern for regions.
            lstRegion.ForEach(x => x.NSelect = true);
            cboRegion.Text = "(All Selected)";
            cboRegion.IsEnabled = false;
        }

        private void chkRegion_Unchecked(object sender, System.Windows.RoutedEventArgs e)
        {
            lstRegion.ForEach(x => x.NSelect = false);
            cboRegion.Text = "(Not Selected)";
            cboRegion.IsEnabled = true;
        }
        /// <summary>
        /// Title text for the hosting container, built from the company's financial year.
        /// </summary>
        public string GetTitle()
        {
            return "Zonal Income for the f.y." + CurrentCompany.FinancialYear;
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // The exchange combo is the control returned for default focus.
            get { return cboExchange; }
        }
        #endregion

        #region Dispose Method
        /// <summary>
        /// To clear the memory ocuupied by objects in this form
        /// </summary>
        public void Dispose()
        {
            // Dropping the lists means any later combo or checkbox handler would hit null, so
            // Dispose has to be the last call made on this control.
            lstExch = null;
            lstBranch = null;
            lstProduct = null;
            lstFirm = null;
            lstZone = null;
            lstRegion = null;
            lstShortcutInfo = null;
            lstBrIncome = null;
            lstCont = null;
            // Aborts the pending call before detaching, so a late reply does not reach the
            // completion handlers. A new delegate is removed because delegate equality compares
            // target and method.
            if (MISClient != null)
            {
                MISClient.Abort();
                MISClient.getBranchIncomeCompleted -= new EventHandler<getBranchIncomeCompletedEventArgs>(MISClient_getBranchIncomeCompleted);
                MISClient.getNetIncomeDetailsCompleted -= new EventHandler<getNetIncomeDetailsCompletedEventArgs>(MISClient_getNetIncomeDetailsCompleted);
                MISClient = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }
            // Detaches the handlers attached to the named checkboxes and combos so they stop
            // referring to this control.
            chkBranch.Checked -= new System.Windows.RoutedEventHandler(chkBranch_Checked);
            chkBranch.Unchecked -= new System.Windows.RoutedEventHandler(chkBranch_Unchecked);
            chkProduct.Checked -= new System.Windows.RoutedEventHandler(chkProduct_Checked);
            chkProduct.Unchecked -= new System.Windows.RoutedEventHandler(chkProduct_Unchecked);
            chkExch.Checked -= new System.Windows.RoutedEventHandler(chkExch_Checked);
            chkExch.Unchecked -= new System.Windows.RoutedEventHandler(chkExch_Unchecked);
            chkFirm.Checked -= new System.Windows.RoutedEventHandler(chkFirm_Checked);
            chkFirm.Unchecked -= new System.Windows.RoutedEventHandler(chkFirm_Unchecked);
            chkZone.Checked -= new System.Windows.RoutedEventHandler(chkZone_Checked);
            chkZone.Unchecked -= new System.Windows.RoutedEventHandler(chkZone_Unchecked);
            chkRegion.Checked -= new System.Windows.RoutedEventHandler(chkRegion_Checked);
            chkRegion.Unchecked -= new System.Windows.RoutedEventHandler(chkRegion_Unchecked);
            cboExchange.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cboExchange_PopupClosed);
            cboFirm.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cboFirm_PopupClosed);
            cboBranch.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cboBranch_PopupClosed);
            cboZone.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cboZone_PopupClosed);
            cboRegion.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cboRegion_PopupClosed);
            cboProduct.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cboProduct_PopupClosed);
            lcfilename = null;
            header = null;
            lcStr = null;
            tcMainString = null;
            tcSubString = null;
            tcFirmFilter = null;
            orCond = null;
            strExch = null;
            strBranch = null;
            strProd = null;
            strRegion = null;
            strZone = null;
            SelectedBen = null;
            SelectedBr = null;
            // Clears the named layout elements and grid columns, after which no other method of
            // this control may run.
            MainLayout = null;
            chkExch = null;
            lblexch = null;
            cboExchange = null;
            chkFirm = null;
            lblfirm = null;
            cboFirm = null;
            chkBranch = null;
            lblbranch = null;
            cboBranch = null;
            chkProduct = null;
            lblproduct = null;
            cboProduct = null;
            chkZone = null;
            lblzone = null;
            cboZone = null;
            chkRegion = null;
            lblregion = null;
            cboRegion = null;
            deStartDate = null;
            deEndDate = null;
            ActControl = null;
            TotalsGrp = null;
            txtPrchs = null;
            txtSale = null;
            grConNetBal = null;
            gcZonalCode = null;
            gcZonalName = null;
            gcROCode = null;
            gcROName = null;
            gcBrCode = null;
            gcBrName = null;
            gcBrType = null;
            gcTotIncome = null;
            gcTotExpences = null;
            gcNetProfitLoss = null;
            gcPartShare = null;
            gcHOShare = null;
            gcHOShareperc = null;
            vwNetBal = null;
            _CurrActionControl = null;
            DataContext = null;
            Content = null;
        }
        #endregion

        #region WCF Events
        /// <summary>
        /// Option history logged
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            // One-shot handler that only removes itself from the client it was attached to.
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        /// <summary>
        /// Zonal Income
        /// </summary>
        void MISClient_getBranchIncomeCompleted(object sender, getBranchIncomeCompletedEventArgs e)
        {
            // Cleared before anything else, so the loading state ends even when the call failed.
            IsLoading = false;
            MISClient.getBranchIncomeCompleted -= new EventHandler<getBranchIncomeCompletedEventArgs>(MISClient_getBranchIncomeCompleted);
            lstBrIncome = new List<NetIncomeSC>();
            double _totExp = 0;
            double _totIncome = 0;
            // The grid updates only when ErrorHandle returns true for the call's error and Execute
            // returns true after filling lstBrIncome through its out parameter.
            if (DeCompressor.ErrorHandle(e.Error, "Error", cboExchange) && DeCompressor.Execute(e.Result, out lstBrIncome))
            {
                // An empty result leaves the grid, totals and print header from the previous run
                // in place.
                if (lstBrIncome.Count > 0)
                {
                    // Sums expenses and income over all rows. For example, incomes of 1000.5 and
                    // 250 total 1250.5, which the format below renders as "1,250.50" with the
                    // current culture's separators.
                    foreach (NetIncomeSC _inc in lstBrIncome)
                    {
                        _totExp += _inc.NTOTEXPENCES;
                        _totIncome += _inc.NTOTINCOME;
                    }
                    // The totals group gets a new object holding only the two formatted strings.
                    TotalsGrp.DataContext = new NetIncomeSC()
                    {
                        CTOTALINCOME = (string.Format("{0:#,##0.00}", _totIncome)),
                        CTOTALEXPENCES = (string.Format("{0:#,##0.00}", _totExp)),
                    };

                    // Clearing the source before assigning the new list, then calling RefreshData,
                    // makes the grid reload its rows.
                    grConNetBal.ItemsSource = null;
                    grConNetBal.ItemsSource = lstBrIncome;
                    grConNetBal.RefreshData();
                    // Sets the print-view header to the same layout as the Excel header, with the
                    // totals read from the labels after the data context above has been set.
                    vwNetBal.CustomReportHeader = "Zonal Income for the Financial Year " + CurrentCompany.FinancialYear + " |For Date Range From : "
                        + Convert.ToDateTime(deStartDate.EditValue).ToString("dd/MM/yyyy") + " To : " + Convert.ToDateTime(deEndDate.EditValue).ToString("dd/MM/yyyy")
                        + " | Debit Total : " + txtPrchs.Content + " Credit Total : " + txtSale.Content;
                }
            }
            // Releases the field; the grid still holds the list it is bound to.
            lstBrIncome = null;
            _totExp = 0;
            _totIncome = 0;
        }

        /// <summary>
        /// Get Exchange, Branch, Product, Firm, Zone and Region
        /// </summary>
        void MISClient_getNetIncomeDetailsCompleted(object sender, getNetIncomeDetailsCompletedEventArgs e)
        {
            // Clears the flag raised by getNetIncomeDetails, whatever the outcome.
            IsLoading = false;
            MISClient.getNetIncomeDetailsCompleted -= new EventHandler<getNetIncomeDetailsCompletedEventArgs>(MISClient_getNetIncomeDetailsCompleted);

            // The lists are created empty first so the combo handlers find non-null lists even if
            // the call fails.
            lstCont = new List<ListContainer>();
            lstRegion = new List<GetRegionMaster>();
            lstZone = new List<GetZonalMaster>();
            lstExch = new List<getExchangemaster>();
            lstBranch = new List<GetBranchMaster>();
            lstFirm = new List<NetIncomeSC>();
            lstProduct = new List<GetProductMaster>();
            // Pick lists are filled only when ErrorHandle returns true for the error and the
            // container decodes.
            if (DeCompressor.ErrorHandle(e.Error, "Error", cboExchange) && DeCompressor.Execute(e.Result, out lstCont))
            {
                // The container's order is fixed: firms, exchanges, branches, products, regions,
                // zones. A container with fewer than six entries throws
                // ArgumentOutOfRangeException here.
                lstFirm = DeCompressor.Execute<List<NetIncomeSC>>(lstCont[0].ListItem, "");
                lstExch = DeCompressor.Execute<List<getExchangemaster>>(lstCont[1].ListItem, "");
                lstBranch = DeCompressor.Execute<List<GetBranchMaster>>(lstCont[2].ListItem, "");
                lstProduct = DeCompressor.Execute<List<GetProductMaster>>(lstCont[3].ListItem, "");
                lstRegion = DeCompressor.Execute<List<GetRegionMaster>>(lstCont[4].ListItem, "");
                lstZone = DeCompressor.Execute<List<GetZonalMaster>>(lstCont[5].ListItem, "");
                // Every item starts selected, matching the "(All Selected)" text set below.
                lstFirm.ForEach(x => x.NSelect = true);
                lstExch.ForEach(x => x.NSelect = true);
                lstBranch.ForEach(x => x.NSelect = true);
                lstProduct.ForEach(x => x.NSelect = true);
                lstRegion.ForEach(x => x.NSelect = true);
                lstZone.ForEach(x => x.NSelect = true);
                cboExchange.ItemsSource = lstExch;
                cboBranch.ItemsSource = lstBranch;
                cboFirm.ItemsSource = lstFirm;
                cboProduct.ItemsSource = lstProduct;
                cboRegion.ItemsSource = lstRegion;
                cboZone.ItemsSource = lstZone;
                // These markers make the first Refresh_Click send no conditions for any list and
                // send 0 as the firm-filter indicator.
                cboRegion.Text = cboZone.Text = cboProduct.Text = cboFirm.Text = cboBranch.Text = cboExchange.Text = "(All Selected)";
                // Combos start disabled, the same state the chk..._Checked handlers leave them in.
                cboZone.IsEnabled = cboRegion.IsEnabled = cboProduct.IsEnabled = cboFirm.IsEnabled = cboBranch.IsEnabled = cboExchange.IsEnabled = false;
            }
            // Releases the container; the six lists stay referenced by the fields and combos.
            lstCont = null;
        }

        #endregion
    }
}
