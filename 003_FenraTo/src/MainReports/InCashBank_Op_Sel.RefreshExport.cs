using System;
using System.Collections.Generic;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Documents;
using System.Windows.Input;

using TalteTra;
using FenraTo.MainReportProxy;
using System.Windows.Threading;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Grid;
using Model;
using AppControls;

using FenraTo.QueryDataProxy;
using System.Reflection;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.XtraPrinting.ViewInfo;

namespace FenraTo.MainReports
{
    public partial class InCashBank_Op_Sel : BaseControl, IBaseControl
    {        
        private void ExcelHeaderFunc()
        {
            // Any exception is written to the error log and not rethrown, so sRepHdr and the views
            // keep whatever header they had before.
            try
            {
                if (this.MenuName == "brcashbkreg1160")
                {
                    // ZomForTrial is set to 1 by ZoomRefresh, so a zoomed register gets the short
                    // header with no filter details.
                    if (this.ZomForTrial == 0)
                    {
                        string lcZon = string.Empty;
                        string lcReg = string.Empty;
                        string lcProg = string.Empty;
                        if (ccboZone.SelectedItem != null) lcZon = (ccboZone.SelectedItem as GetZonalMaster).CZONAME;
                        if (lcRegion.SelectedItem != null) lcReg = (lcRegion.SelectedItem as GetRegionMaster).CRONAME;
                        if (ccboProductcategory.SelectedItem != null) lcProg = (ccboProductcategory.SelectedItem as GetProductMaster).CPRODUCTDESCRIPTION;
                        // The header is built from pipe-separated segments. The financial year
                        // falls back to CurrentCompany.FinancialYear when cboFinyear is empty.
                        this.sRepHdr = "Cash Bank Register for the F. Y. : " +  (string.IsNullOrEmpty(cboFinyear.Text) ? CurrentCompany.FinancialYear : cboFinyear.Text) + "|CASH : BANK CODE :" + ccboCbcode.Text + "   CASH : BANK NAME : " + ctxtCashbankname.Text + "|" +
                          ((chkentirezone.IsChecked ?? false) ? "ZONE: All Zone" : "ZONE: " + lcZon) + ",  " +
                          ((chkentireRegion.IsChecked ?? false) ? "REGION: All Region" : "REGION: " + lcReg) + ",  " +
                          ((chkentirebranch.IsChecked ?? false) ? "BRANCH: All Branch" : "BRANCH: " + leBranch.Text) + ", " +
                          ((chkentireexchange.IsChecked ?? false) ? "EXCHANGE: All Exchange" : "EXCHANGE: " + ccboExchange.Text) + ", " +
                          ((!chkentireProduct.IsChecked ?? false) ? "PRODUCT: All Product" : "PRODUCT: " + lcProg) +
                          "|Start Date : " + dtxtStartdate.DateTime.ToString("dd/MM/yyyy") +
                          "   End Date : " + dtxtEnddate.DateTime.ToString("dd/MM/yyyy") + "|";
                    }
                    else
                    {
                        this.sRepHdr = "Cash Bank Register for the Financial Year : " + CurrentCompany.FinancialYear + "|CASH : BANK CODE :" + ccboCbcode.Text + "   CASH : BANK NAME : " + ctxtCashbankname.Text;
                    }
                    this.tableView1.CustomReportHeader = this.sRepHdr;
                }
                else
                {
                    // _Title is only assigned for these two menus; any other menu keeps the _Title
                    // it already had.
                    if (this.MenuName == "brCashBankDe942") this._Title = "Cash Bank Summary";
                    else if (this.MenuName == "brCashBankDe944") this._Title = "Cash Flow";
                    this.sRepHdr = this._Title + " for the Financial Year : " + (string.IsNullOrEmpty(cboFinyear.Text) ? CurrentCompany.FinancialYear : cboFinyear.Text) 
                        + "|CASH : BANK CODE :" + cboCbcode.Text + "   CASH : BANK NAME : " + txtcbName.Text; 
                    // The monthly and daily summary views get the same header, because both are
                    // exported together.
                    this.vwCashBankSumry.CustomReportHeader = this.sRepHdr;
                    this.vwCBankSumry.CustomReportHeader = this.sRepHdr;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        } 

        private void BtnBasic_ExcelClick()
        {   
            // The header is rebuilt first so the export reflects the current selections, and
            // CommitEditing pushes any pending cell edit into the data before export.
            this.ExcelHeaderFunc();
            this.tableView1.CommitEditing();
            // The register grid takes priority: if it holds data it is exported, even when the
            // summary grids also hold data.
            if (this.grdCashBank.ItemsSource!=null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Main Report", "Cash : Bank Reg. - Normal Reg. - Excel Click, CASH BANK CODE :" + this.ccboCbcode.Text, 1160, null);

                this.Cursor = Cursors.Wait;
                GridControl exportGrid = this.grdCashBank;
                // These two pipe-separated lists are passed to ExportDataGrid together with the
                // register grid and the header.
                string excludeFeilds = "CBNUMBER|CBNAME|CREDIT|VDEBIT|";
                string color = "Yellow|Cyan|Pink|Peach|";
                string result = TalteTra.ExportToExcel.ExportDataGrid(exportGrid, "CashBank.xml", "Cash Bank", sRepHdr, CurrentCompany.Telnofen, excludeFeilds, color, FenraTo.AppResources.XLVersion, 0, ccboCbcode);

                // A non-blank result from the exporter is shown to the user as a message.
                if (!string.IsNullOrWhiteSpace(result)) AppControls.MessageHelper.Show(result, "Excel");
                this.Cursor = Cursors.Arrow;
            }
            else if (this.grdCBankSummary.ItemsSource != null && this.grdCBankSmaryDetail.ItemsSource != null)
            {
                this.Cursor = Cursors.Wait;
                List<GridControl> exportGrids = new List<GridControl>();
                List<string> exportSheets = new List<string>();
                if ((this.grdCBankSmaryDetail.ItemsSource != null)
                    && this.grdCBankSummary.ItemsSource != null)
                {
                    // The order of grids must match the order of sheet names, so the monthly
                    // summary goes to the first sheet and the daily detail to the second.
                    exportGrids.Add(this.grdCBankSummary);
                    exportGrids.Add(this.grdCBankSmaryDetail);
                    exportSheets.Add("Cash Bank Summary-Monthly");
                    exportSheets.Add("Cash Bank Summary-Daily");
                    string result = TalteTra.ExportToExcel.ExportDataGrids(exportGrids, "CashBankSummary.xml", exportSheets, sRepHdr, CurrentCompany.Telnofen,
                        string.Empty, string.Empty, string.Empty, 0);
                    if (!string.IsNullOrWhiteSpace(result)) AppControls.MessageHelper.Show(result, "Excel");
                    this.Cursor = Cursors.Arrow;
                    this.mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    // The option-history entry is tagged 944 for cash flow and 942 otherwise.
                    if (this.MenuName.Equals("brCashBankDe944"))
                        mOptionHistory.OptionHistoryAsync("Quanevo Data", "Quanevo Data - Cash : Bank Details - Cash Flow - Excel Click", 944, null);
                    else
                        mOptionHistory.OptionHistoryAsync("Quanevo Data", "Quanevo Data - Cash : Bank Details - Cash Bank Summary - Excel Click", 942, null);
                }
            }
            else
            {
                // This is reached when the register grid is empty and at least one of the two
                // summary grids is empty.
                IsLoading = false;
                AppControls.MessageHelper.Show("No records found for Export to Excel", "Export to Excel", ccboCbcode);
            }
        }

        private bool ErrorPopupFunction()
        {
            // Checks run in order and stop at the first failure, which shows a message tied to the
            // offending control. Later checks assume the earlier ones passed.
            if (dtxtEnddate.DateTime < dtxtStartdate.DateTime)
            {
                AppControls.MessageHelper.Show("End Date cannot be Less than Start Date", "End Date Problem", dtxtEnddate);
                return false;
            }
            else if (dtxtStartdate.DateTime > dtxtEnddate.DateTime || dtxtStartdate.DateTime < ldStartsysdate)
            {
                AppControls.MessageHelper.Show("Start date does not fall within the dates specified in Setup Parameters", "Transaction Problem", dtxtStartdate);
                return false;
            }
            else if (dtxtEnddate.DateTime > ldEndsysdate)
            {
                AppControls.MessageHelper.Show("End date does not fall within the dates specified in Setup Parameters", "Transaction Problem", dtxtEnddate);
                return false;
            }
            else if (string.IsNullOrEmpty(ccboZone.Text) && nchkEntZon == 0)
            {
                AppControls.MessageHelper.Show("Please Select Zone", "Zone Selection", ccboZone);
                return false;
            }
            else if (string.IsNullOrEmpty(lcRegion.Text) && nchkEntRegion == 0)
            {
                AppControls.MessageHelper.Show("Please Select Region", "Region Selection", lcRegion);
                return false;
            }
            else if (string.IsNullOrEmpty(leBranch.Text) && nchkEntBranch == 0)
            {
                AppControls.MessageHelper.Show("Please Select Branch", "Branch Selection", leBranch);
                return false;
            }
            else if (string.IsNullOrEmpty(ccboNarrationcode.Text) && nchkEntNarr == 1)
            {
                AppControls.MessageHelper.Show("Please Select Narration", "Narration Selection", ccboNarrationcode);
                return false;
            }
            else if ((chkentireProduct.IsChecked ?? false) && ccboProductcategory.SelectedItem == null)
            {
                AppControls.MessageHelper.Show("Please Select Product", "Product Selection", ccboProductcategory);
                return false;
            }

            return true;
        } 

        private void BtnBasic_RefreshClick()
        {
            // The header is rebuilt before validation, so it matches the controls even when
            // validation fails and no request is sent.
            this.ExcelHeaderFunc();
            if (ErrorPopupFunction())
            {
                // These fields are shared state: they feed the service call here and are read
                // again by other handlers in this class.
                tnParticularexchange = nchkEntExch;
                this.tcExchangecode = (chkentireexchange.IsChecked ?? false) ? string.Empty : ccboExchange.Text;
                this.tcBranchcode = (chkentirebranch.IsChecked ?? false) ? string.Empty : leBranch.Text;
                // -1 is sent as the product code when all products are meant. Otherwise the code
                // of the selected product is sent.
                this.tnProductcode = (!chkentireProduct.IsChecked ?? false) ? -1 : (ccboProductcategory.SelectedItem as GetProductMaster).NPRODUCTCODE;
                tcCashbankcode = ccboCbcode.Text;
                // The dates are parsed back from the editors' DisplayText using the current
                // culture.
                tdStartdate = Convert.ToDateTime(dtxtStartdate.DisplayText);
                tdEnddate = Convert.ToDateTime(dtxtEnddate.DisplayText);
                tncopgReportoutput = 0;
                tnEntirebranch = nchkEntBranch;
                tnEntireZone = nchkEntZon;
                tcZonefilter = ccboZone.Text;
                tnEntireregion = nchkEntRegion;
                tcRegionfilter = lcRegion.Text;
                lcXmlFileName = string.Empty;
                PreFinancialYear = cboFinyear.Text;

                if (this.MenuName == "brcashbkreg1160")
                {
                    // A new client is created and its Completed handler attached on every refresh,
                    // so each request is answered by its own client instance.
                    mClient = ServiceFactory.CreateMainReportsClient();
                    mClient.getcashbankdetailsCompleted += new EventHandler<getcashbankdetailsCompletedEventArgs>(mClient_getcashbankdetailsCompleted);
                    
                    mClient.getcashbankdetailsAsync(tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode
                                         , tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, lcXmlFileName, "", 0, "", tncopgReportoutput
                                         , PreFinancialYear, "Screen");
                    this.IsLoading = true;
                    ctxtDebitTot.Content = string.Empty;

                    // The grid is cleared while loading, so Excel export sees a null ItemsSource
                    // and refuses until new data arrives.
                    grdCashBank.ItemsSource = null;

                    this.Cursor = Cursors.Wait;                    
                }
                else
                {
                    // The summary service takes the exchange flag inverted: nchkEntExch 1 is sent
                    // as 0, and any other value as 1.
                    if (nchkEntExch == 1)
                        tnParticularexchange = 0;
                    else
                        tnParticularexchange = 1;

                    // Cash flow is requested with an empty cash/bank code. The summary sends
                    // cboCbcode.Text, which clientNameFunc fills with a comma-joined list of the
                    // selected codes.
                    if (this.MenuName.Equals("brCashBankDe944"))
                        tcCashbankcode = string.Empty;
                    else
                        tcCashbankcode = cboCbcode.Text;

                    this.objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                    objQuanevo.getCashBankRefreshCompleted += new EventHandler<getCashBankRefreshCompletedEventArgs>(objQuanevo_getCashBankRefreshCompleted);
                    objQuanevo.getCashBankRefreshAsync(tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode,
                        tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, PreFinancialYear,null);
                    this.IsLoading = true;

                    this.Cursor = Cursors.Wait;
                }
            }
        }
        
        /// <summary>
        /// Loads the register directly from the given parameters, skipping ErrorPopupFunction. It
        /// sets ZomForTrial so ExcelHeaderFunc later builds the short header, trims the cash/bank
        /// code, hides SelectGrid and calls CrudNavigation after starting the request.
        /// </summary>
        public void ZoomRefresh(string tcCashbankcode, DateTime tdStartdate, DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode,
                        int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string PreFinancialYear)
        {
            ZomForTrial = 1;
            mClient = ServiceFactory.CreateMainReportsClient();
            mClient.getcashbankdetailsCompleted += new EventHandler<getcashbankdetailsCompletedEventArgs>(mClient_getcashbankdetailsCompleted);

            mClient.getcashbankdetailsAsync(tcCashbankcode.Trim(), tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode
                                 , tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, "", "", 0, "", 0
                                 , PreFinancialYear, "Screen");
            this.IsLoading = true;
            ctxtDebitTot.Content = string.Empty;

            grdCashBank.ItemsSource = null;
            SelectGrid.Visible = false;
            this.Cursor = Cursors.Wait;
            this.CrudNavigation();
        }

        private void BtnBasic_ExportClick()
        {
                // Reconciliation marking is only allowed when the selected financial year equals
                // the company's current financial year.
                if (cboFinyear.Text != CurrentCompany.FinancialYear)
                {
                    AppControls.MessageHelper.Show("You cannot change Previous year entries", "Validation");
                    return;
                }

                if (grdCashBank.ItemsSource != null)
                {
                    // SelectedItem is set to -1 before the checked rows are read. Only rows whose
                    // ChkGrdSelect flag is set in loCashBankData are sent.
                    this.tableView1.DataControl.SelectedItem = -1;
                    List<GetCashBankDetail> checkedList = loCashBankData.Where(row => row.ChkGrdSelect).ToList();
                    List<getSeriesmaster> loSeries = null;
                    // The series list stays null when no series is selected, and otherwise holds
                    // just the selected series.
                    if (leSeries.SelectedIndex >= 0)
                    {
                        loSeries = new List<getSeriesmaster>();
                        loSeries.Add(leSeries.SelectedItem as getSeriesmaster);

                    }
                    if (checkedList.Count > 0 && checkedList != null)
                    {
                        if (ccboProductcategory.SelectedItem == null)
                        {
                            AppControls.MessageHelper.Show("Please Select Product", "Product Selection", ccboProductcategory);
                            return;
                        }
                        // Yes sends the checked rows with mode 0 and No sends them with mode 1.
                        // Cancel sends nothing.
                        ErrorWindow.Result result = AppControls.MessageHelper.Show("Shall I Auto-Mark Bank Reconciliation for Entries Reversed ?",
                                "Bank Reconciliation", (MsgBoxBtnType)MessageBoxButton.YesNoCancel);
                        // When chkentireNarration is checked, the lcNarration values replace the
                        // four loNarration values; otherwise the loNarration values are kept.
                        loNarration1 = (chkentireNarration.IsChecked ?? false) ? lcNarration1 : loNarration1;
                        loNarration2 = (chkentireNarration.IsChecked ?? false) ? lcNarration2 : loNarration2;
                        loNarration3 = (chkentireNarration.IsChecked ?? false) ? lcNarration3 : loNarration3;
                        loNarration4 = (chkentireNarration.IsChecked ?? false) ? lcNarration4 : loNarration4;
                        if (result == ErrorWindow.Result.Yes)
                        {
                            if (checkedList.Count != 0)
                            {
                                mClient = ServiceFactory.CreateMainReportsClient();
                                mClient.UpdateProcessGridCompleted += new EventHandler<UpdateProcessGridCompletedEventArgs>(mClient_UpdateProcessGridCompleted);
                                // The product code is sent as text. Completion is handled by
                                // mClient_UpdateProcessGridCompleted on the new client.
                                mClient.UpdateProcessGridAsync(checkedList, 0, nchkEntNarr, ccboCbcode.Text, loNarration1, loNarration2, loNarration3, loNarration4,
                                                             (ccboProductcategory.SelectedItem as GetProductMaster).NPRODUCTCODE.ToString(), chkRevDtEntDt.IsChecked.Value, loSeries, null);
                                this.IsLoading = true;
                                this.Cursor = Cursors.Wait;
                            }
                            else
                            {
                                AppControls.MessageHelper.Show("No Data Exist for Selected Row by You", "Incorrect Data Input", ccboCbcode);
                                return;
                            }
                        }
                        if (result == ErrorWindow.Result.No)
                        {
                            if (checkedList.Count != 0)
                            {
                                mClient = ServiceFactory.CreateMainReportsClient();
                                mClient.UpdateProcessGridCompleted += new EventHandler<UpdateProcessGridCompletedEventArgs>(mClient_UpdateProcessGridCompleted);
                                mClient.UpdateProcessGridAsync(checkedList, 1, nchkEntNarr, ccboCbcode.Text, loNarration1, loNarration2, loNarration3, loNarration4,
                                                              (ccboProductcategory.SelectedItem as GetProductMaster).NPRODUCTCODE.ToString(), chkRevDtEntDt.IsChecked.Value, loSeries, null);
                                this.IsLoading = true;
                                this.Cursor = Cursors.Wait;
                            }
                            else
                            {
                                AppControls.MessageHelper.Show("No Data Exist for Selected Row by You", "Incorrect Data Input", ccboCbcode);
                            }
                        }
                    }
                    else
                    {
                        AppControls.MessageHelper.Show("Grid Data Not Selected", "Incorrect Data Input", ccboCbcode);
                    }
                }
                else
                {

                    AppControls.MessageHelper.Show("No Data Exist for the Period Selected by You", "Incorrect Data Input", ccboCbcode);
                }
        }      

        private void clientNameFunc()
        {
            // In summary mode every ticked client row in loCnameType is joined into
            // comma-separated lists. For example, codes A and B become "A,B" after the trailing
            // comma is removed.
            if(this.MenuName == "brCashBankDe942")
            {
                List<getClientlisttable> loCname = new List<getClientlisttable>();
                cbocodetext = string.Empty;
                cboName = string.Empty;
                loCname = loCnameType.Where(p => p.NSelect.Equals(true)).ToList();

                if (loCname != null)
                {
                    if (loCname.Count > 0)
                    {
                        foreach (getClientlisttable cname in loCname)
                        {
                            cbocodetext += cname.OOWNCODE + ",";
                            cboName += cname.FIBSACCT + ",";
                        }
                        // The code and name lists are built in the same loop, so trimming one
                        // trailing character from each keeps them lined up.
                        if (cbocodetext.Length > 0 )
                        {
                            if (cbocodetext.EndsWith(","))
                            {
                                this.cboCbcode.Text = cbocodetext.Substring(0, cbocodetext.Length - 1);
                                this.txtcbName.Text = cboName.Substring(0, cboName.Length - 1);
                            }
                        }
                        loCname = null;
                    }
                    else
                    {
                        // With no ticked clients, both the code and the name boxes are cleared.
                        cboCbcode.Text = string.Empty;
                        txtcbName.Text = string.Empty;
                    }
                }
            }
            else
            {
                // In the other modes, the name box is filled from the ticked loCnameType row whose
                // OOWNCODE matches the combo's selected item.
                getClientlisttable ccboselecteditem = ccboCbcode.SelectedItem as getClientlisttable;

                getClientlisttable ccbocode = new getClientlisttable();
                if (loCnameType != null && loCnameType.Count > 0 && ccboselecteditem != null)
                {
                    ccbocode = loCnameType.Where(row => row.NSelect.Equals(true) && row.OOWNCODE.Equals(ccboselecteditem.OOWNCODE))
                      .FirstOrDefault();

                    ctxtCashbankname.Text = ccbocode.FIBSACCT;

                }
                ccboselecteditem = null;
                ccbocode = null;
            }
        }

        /// <summary>
        /// Drill-down from the monthly summary is disabled in cash-flow mode. Each monthly row is
        /// opened as a register tab covering that month.
        /// </summary>
        private void vwCashBankSumry_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            if (this.MenuName.Equals("brCashBankDe944")) return;
            if (this.grdCBankSummary.SelectedItem == null) return;
            if (this.grdCBankSummary.GetFocusedRow() != null)
            {
                GetCashBankDetail values = (GetCashBankDetail)grdCBankSummary.SelectedItem;

                string lcBankName = values.BANKNAME;
                tcloBankName = lcBankName;

                string lcBranchCode = values.BRANCHCODE;

                string lcBankCode = values.BANKCODE;
                tcloBankCode = lcBankCode;

                string lcCheque = values.CHEQUE;
                // In monthly rows CHEQUE holds the month name and BRANCHCODE a numeric value used
                // as the year. GetTxnDate turns both into the register's end date.
                this.ldEnddate = this.GetTxnDate(lcCheque, Convert.ToInt32(lcBranchCode));

                // The month name is parsed with the current culture, so "March" gives 3. With
                // BRANCHCODE Y the start date text becomes "01/3/Y", which Convert.ToDateTime then
                // parses.
                int lnMonthNum = DateTime.ParseExact(lcCheque, "MMMM", System.Globalization.CultureInfo.CurrentCulture).Month;
                string lcstartdateFormat = "01" + "/" + Convert.ToString(lnMonthNum) + "/" + Convert.ToString(lcBranchCode);
                this.ldStartdate = Convert.ToDateTime(lcstartdateFormat);

                lcZone = ccboZone.Text;
                lcRegn = lcRegion.Text;

                this.tnEntireZone = nchkEntZon;
                this.tnEntireregion = nchkEntRegion;
                this.tnEntirebranch = nchkEntBranch;
                this.tnParticularexchange = nchkEntExch;
                this.tnProductcode = (!chkentireProduct.IsChecked ?? false) ? -1 : (ccboProductcategory.SelectedItem != null ? (ccboProductcategory.SelectedItem as GetProductMaster).NPRODUCTCODE : -1);
                this.tcExchangecode = chkentireexchange.IsChecked ?? false ? string.Empty : ccboExchange.Text;
                this.tcBranchcode = chkentirebranch.IsChecked ?? false ? string.Empty : leBranch.Text;
                // The zone code set here is replaced further down by ccboZone.Text, so the zone
                // text is what the new tab receives.
                this.tcZonefilter = ((!chkentirezone.IsChecked ?? false) || ccboZone.SelectedItem == null) ? string.Empty : (ccboZone.SelectedItem as GetZonalMaster).CZOCODE;

                
                tncopgReportoutput = 0;
                this.tnEntirebranch = nchkEntBranch;
                this.tnEntireZone = nchkEntZon;
                this.tcZonefilter = ccboZone.Text; this.tnEntireregion = nchkEntRegion;
                this.tcRegionfilter = lcRegion.Text;
                this.PreFinancialYear = cboFinyear.Text;
                lcXmlFileName = string.Empty;
                ZoomOut = "N";


                // A new instance of this control is opened in register mode, seeded with the
                // clicked row, the month's date range and the current filter fields, and added as
                // a separate tab.
                InCashBank_Op_Sel objRef = new InCashBank_Op_Sel(values, "brcashbkreg1160", ldStartdate, ldEnddate, this.tnParticularexchange, this.tcExchangecode, this.tcBranchcode
                                        , this.tnEntirebranch, this.tnProductcode, this.tnEntireZone, this.tcZonefilter, this.tnEntireregion, this.tcRegionfilter,PreFinancialYear);
                objRef.Width = 1300;
                this.AddTabItem(objRef, String.Format("{0} - Cash/Bank Register View", this.TitleHint));
                // This control's register code and name boxes are then set to the clicked bank,
                // and the exchange combo goes back to its first entry.
                this.ccboCbcode.Text = lcBankCode;
                this.ctxtCashbankname.Text = lcBankName;
                this.ccboExchange.SelectedIndex = 0;
                objRef = null;
            }
        }

        /// <summary>
        /// Daily summary rows drill down to a register for one day: CBDATE is used as both the
        /// start and the end date.
        /// </summary>
        private void vwCBankSumry_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            if (this.MenuName.Equals("brCashBankDe944")) return;
            if (this.grdCBankSmaryDetail.SelectedItem == null) return;
            if (this.grdCBankSmaryDetail.GetFocusedRow() != null)
            {
                GetCashBankDetail values = (GetCashBankDetail)grdCBankSmaryDetail.SelectedItem;

                string lcBankName = values.BANKNAME;

                string lcBankCode = values.BANKCODE;

                string lcCBDate = values.CBDATE;

                this.ldEnddate = Convert.ToDateTime(lcCBDate);
                this.ldStartdate = Convert.ToDateTime(lcCBDate);

                this.tnParticularexchange = nchkEntExch;
                this.tcExchangecode = chkentireexchange.IsChecked ?? false ? string.Empty : ccboExchange.Text;
                this.tcBranchcode = chkentirebranch.IsChecked ?? false ? string.Empty : leBranch.Text;
                this.tnProductcode = (!chkentireProduct.IsChecked ?? false) ? -1 : (ccboProductcategory.SelectedItem as GetProductMaster).NPRODUCTCODE;
                tncopgReportoutput = 0;
                this.tnEntirebranch = nchkEntBranch;
                this.tnEntireZone = nchkEntZon;
                this.tcZonefilter = ccboZone.Text; this.tnEntireregion = nchkEntRegion;
                this.tcRegionfilter = lcRegion.Text;
                this.PreFinancialYear = cboFinyear.Text;
                lcXmlFileName = string.Empty;
               
                // The new tab gets the same filter fields that a refresh would use, with the day
                // as its range and register mode forced.
                InCashBank_Op_Sel cref = new InCashBank_Op_Sel(values, "brcashbkreg1160", ldStartdate, ldEnddate, this.tnParticularexchange, this.tcExchangecode,
                                        this.tcBranchcode, this.tnEntirebranch, this.tnProductcode, this.tnEntireZone, this.tcZonefilter, this.tnEntireregion, this.tcRegionfilter,
                                        PreFinancialYear);
                cref.Width = 1300;
                this.AddTabItem(cref, String.Format("{0} - Cash/Bank Register View", this.TitleHint));                
                cref = null;
                values = null;
            }
        }
         
    }
}
