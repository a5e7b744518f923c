/*
 * Drives the finance statement screen's asynchronous service replies and the account search popup.
 * The selection-details reply fills the filter editors and default criteria; the finance-grid
 * reply loads and filters the statement; the export reply opens a mail window, or first loads the
 * client list when the zoom view has none. Each completed handler unsubscribes itself on entry, so
 * one subscription serves one call. Account lists in `_listAccounts` are shared by the search
 * popup, the navigator and the export path, and `objFilterOfGrid` carries the chosen account into
 * `FillGridData`.
 */
#region Namespaces

using System;
using System.Collections.Generic;
using System.Globalization;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;

using AppControls;

using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;

using FenraTo.LDErrorWriter;
using FenraTo.MainReportProxy;
using FenraTo.ReportDataProxy;

using Model;

using DevExpress.Xpf.Editors.Settings;

using System.Linq;
using FenraTo.ServiceProxy;
using DevExpress.Xpf.Grid.Native;
using DevExpress.Export;

using DevExpress.XtraPrinting;
#endregion

namespace FenraTo.MainReports
{
    public partial class FinanceScreen : BaseControl, IBaseControl
    {
        void objMainReport_getSelectionDetailsCompleted(object sender, getSelectionDetailsCompletedEventArgs e)
        {
            // Detaching first means a new request must re-subscribe before it calls the service
            // again, or its reply is not handled here.
            objMainReport.getSelectionDetailsCompleted -= new EventHandler<getSelectionDetailsCompletedEventArgs>(objMainReport_getSelectionDetailsCompleted);
            List<ListContainer> loList;
            try
            {
                IsLoading = false;
                loList = null;
                // Every list is reset before decoding, so a failed reply leaves empty lists rather
                // than the previous call's data.
                listExchange = new List<getExchangemaster>();
                listProduct = new List<ProductMaster>();
                listGroup = new List<GroupMaster>();
                listFirmsWithoutCurrent = new List<AllCompanies>();
                listFirms = new List<AllCompanies>();
                listFinyear = new List<GetSetupParameters>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out loList, false))
                {
                    loSoftwareTyp = new List<tblld>();
                    // The reply is a positional bundle: slot 1 products, 2 exchanges, 3 groups, 6
                    // and 7 company lists, 12 financial years and 13 the `tblld` flags read here.
                    loSoftwareTyp = DeCompressor.Execute<List<tblld>>(loList[13].ListItem);
                    // Only under this option name are the DP balance check handlers attached, and
                    // the box is enabled when either flag of the first `tblld` row is "Y".
                    if (OptionName == "brfinasip1903")
                    {
                        chkIncldeDPBalance.Checked += chkIncldeDPBalance_Checked;
                        chkIncldeDPBalance.Unchecked += chkIncldeDPBalance_Unchecked;

                        if (loSoftwareTyp[0].Str1 == "Y" || loSoftwareTyp[0].Str2 == "Y")
                            chkIncldeDPBalance.IsEnabled = true;
                        else
                            chkIncldeDPBalance.IsEnabled = false;
                    }
                    lcDrColorIndicator = e.lcDrColorIndicator;
                    lcCrColorIndicator = e.lcCrColorIndicator;
                    listProduct = DeCompressor.Execute<List<ProductMaster>>(loList[1].ListItem);

                    if (listProduct != null && listProduct.Count > 0)
                    {
                        // Products are shown ordered by product code, and the first one in that
                        // order is preselected.
                        leProduct.ItemsSource = listProduct.OrderBy(p => p.NPRODUCTCODE);
                        leProduct.SelectedIndex = 0;
                    }

                    listExchange = DeCompressor.Execute<List<getExchangemaster>>(loList[2].ListItem);
                    cboExchange.ItemsSource = listExchange;
                    if (listExchange.Count > 0)
                        cboExchange.SelectedIndex = 0;

                    listGroup = DeCompressor.Execute<List<GroupMaster>>(loList[3].ListItem);
                    cboGroup.ItemsSource = listGroup;
                    if (listGroup.Count > 0)
                        cboGroup.SelectedIndex = 0;

                    listFirmsWithoutCurrent = DeCompressor.Execute<List<AllCompanies>>(loList[6].ListItem);

                    listFirms = DeCompressor.Execute<List<AllCompanies>>(loList[7].ListItem);

                    // Segments, criteria and sorting lists come from screen state, not from this
                    // reply, and are only bound and defaulted here.
                    cboSegment.ItemsSource = listFinancialSegments;
                    if (listFinancialSegments.Count > 0)
                        cboSegment.SelectedIndex = 0;

                    cboFamilyCriteriaType.ItemsSource = listFinancialCriteria;
                    if (listFinancialCriteria.Count > 0)
                        cboFamilyCriteriaType.SelectedIndex = 0;

                    cboSorting.ItemsSource = listSorting;
                    if (listSorting.Count > 0)
                        cboSorting.SelectedIndex = 0;

                    cboCompanies.ItemsSource = listFirms;
                    if (listFirms.Count > 0)
                    {
                        // The current company is preselected by matching firm number against the
                        // full firm list.
                        List<AllCompanies> SelPos = listFirms.Where(p => p.Firmnumber.Equals(CurrentCompany.Firmnumber)).ToList();
                        cboCompanies.SelectedItem = SelPos[0];
                    }

                    // Defaults are built only when no criteria object exists yet, so a repeated
                    // reply keeps the user's earlier choices; the company's start and end strings
                    // are parsed day-first (dd/MM/yyyy).
                    if (objFilterCriteria == null)
                    {
                        objFilterCriteria = new FinanceFilterCriteria()
                        {
                            EntireBranch = 1,
                            EntireExchange = 1,
                            GroupSelection = 0,
                            ProductSelection = 0,
                            SegmentName = "All Segment",
                            OperationName = string.Empty,
                            QueryFilterCriteria = 1,
                            Criteria = string.Empty,
                            StartCode = string.Empty,
                            EndCode = string.Empty,
                            SortingBy = "FIBSACCT",
                            StartDate = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new CultureInfo("en-GB")),
                            EndDate = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"))
                        };
                        objFilterCriteria.StartDate = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                        objFilterCriteria.EndDate = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                    }

                    // Binding the criteria object to the selection layout makes the editors read
                    // and write its properties.
                    laygrpSelectionCriteria.DataContext = objFilterCriteria;

                    objFilterCriteria.ProductCode = (leProduct.SelectedItem as ProductMaster).NPRODUCTCODE;
                    // The handler is attached after index 0 was set, so the initial product
                    // selection does not trigger it.
                    leProduct.SelectedIndexChanged += leProduct_SelectedIndexChanged;

                    listFinyear = DeCompressor.Execute<List<GetSetupParameters>>(loList[12].ListItem);
                    // The financial-year row matching the company's current year supplies the year
                    // shown and the from/to dates.
                    List<GetSetupParameters> SelectedFY = listFinyear.Where(p => p.CFaYear == CurrentCompany.FinancialYear).ToList();
                    cboFinyear.ItemsSource = listFinyear;
                    cboFinyear.SelectedItem = SelectedFY[0].CFaYear;
                    cboFinyear.EditValue = CurrentCompany.FinancialYear;
                    dtFrom.EditValue = SelectedFY[0].DFinancialStartDate;
                    dtTo.EditValue = SelectedFY[0].DFinancialEndDate;
                }

                // Focus is queued on the dispatcher so it runs after the bindings above have been
                // applied.
                Dispatcher.BeginInvoke(() =>
                {
                    txtAccCodeZoom.Focus();
                });
            }
            catch (Exception ex)
            {
                IsLoading = false;
                // Load failures are shown to the user with the stack trace instead of being
                // written to the error log.
                MessageBox.Show(ex.Message + Environment.NewLine + ex.StackTrace);
            }
        }

        /// <summary>
        /// Unchecking the DP balance option gives branch selection back to the user.
        /// </summary>
        private void chkIncldeDPBalance_Unchecked(object sender, RoutedEventArgs e)
        {
            chkEntireBranch.IsEnabled = true;
            leBranch.IsEnabled = true;
        }

        private void chkIncldeDPBalance_Checked(object sender, RoutedEventArgs e)
        {
            // While DP balance is included, branch selection is locked.
            chkEntireBranch.IsEnabled = false;
            leBranch.IsEnabled = false;
        }

        void objMainReport_getFinanceGridCompleted(object sender, getFinanceGridCompletedEventArgs e)
        {
            objMainReport.getFinanceGridCompleted -= new EventHandler<getFinanceGridCompletedEventArgs>(objMainReport_getFinanceGridCompleted);
            try
            {
                // The tab indicator and control state are reset before the result is checked, so
                // the screen leaves its loading state even when the call failed.
                if (UpdateTabIndicator != null)
                    UpdateTabIndicator(DashBoardForms.FinanceScreen, PageStatus.View);
                lZoomDtls = true;
                IsLoading = false;
                EnableAccountControls(true);
                lSearchDone = false;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    // The decode result is not checked; a failed decode leaves the statement list
                    // null and falls to the empty-grid branch below.
                    DeCompressor.Execute(e.Result, out _listFinanceStatement, false);
                    EnableButtons(true);
                    GenerateExcelHeader();
                    // Collapsing the selection panel gives the grid the space once a result
                    // arrives.
                    laySelectCri.IsCollapsed = true;
                    // In the zoom view the criteria combo gets its source and defaults to the
                    // first criterion, and a blank owner code is taken from the zoom account box.
                    if (isZoomWind)
                    {
                        cboCriteriaType.ItemsSource = listFinanceGridCriteria;
                        if (cboCriteriaType.SelectedIndex < 0)
                            cboCriteriaType.SelectedItem = listFinanceGridCriteria[0];
                        if (string.IsNullOrWhiteSpace(objFilterOfGrid.OOWNCODE))
                        {
                            objFilterOfGrid.OOWNCODE = txtAccCodeZoom.Text;
                        }
                    }
                    if (_listFinanceStatement != null)
                    {
                        // `ApplyFilterForFinancial` puts the statement into the grid through the
                        // chosen criterion instead of binding the raw list.
                        ApplyFilterForFinancial();
                    }
                    else
                    {
                        gridFinanceStatement.ItemsSource = _listFinanceStatement;
                        // A null statement clears the grid and zeroes the totals.
                        ShowEmptyTotals();
                    }

                    Dispatcher.BeginInvoke(() =>
                    {
                        txtAccCode.Focus();
                    });
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        void objReport_ExportFinancialReportCompleted(object sender, ExportFinancialReportCompletedEventArgs e)
        {
            objReport.ExportFinancialReportCompleted -= new EventHandler<ExportFinancialReportCompletedEventArgs>(objReport_ExportFinancialReportCompleted);
            try
            {
                // The subject field is cleared on every export reply, before success is checked.
                objFilterOfGrid.strSub = string.Empty;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    string lcAccountcode = string.Empty;
                    if (isZoomWind)
                    {
                        lcAccountcode = txtAccCodeZoom.Text;
                        // Without loaded accounts the mail window is not opened here; instead the
                        // client list is requested for the zoom account.
                        if (_listAccounts == null)
                        {
                            objMainReport = ServiceFactory.CreateMainReportsClient();
                            string lcSortColumn = string.Empty;
                            string lcSortDir;
                            // Single quotes are doubled so the account code can sit inside the
                            // single-quoted literal of the condition below.
                            string lcQueryCode = (lcAccountcode ?? string.Empty).Replace("'", "''");
                            IsLoading = true;
                            lcSortColumn = string.Empty;
                            // Despite its name, `lcSortDir` carries an extra filter condition on
                            // the owner code, passed as the fifth argument.
                            lcSortDir = " and Ldfibs.oowncode = '" + lcQueryCode + "'";
                            int lcOption = 18;
                            // The family-wise option switches to query option 118 and filters on
                            // the family column instead of the owner code.
                            if (OptionName == "brFamilyWise380")
                            {
                                lcOption = 118;
                                lcSortDir = " and Ldfibs.Family = '" + lcQueryCode + "'";
                            }
                            objMainReport.getClientlisttableCompleted += new EventHandler<getClientlisttableCompletedEventArgs>(objMainReport_getClientlisttableCompleted);
                            objMainReport.getClientlisttableAsync(lcOption, 0, string.Empty, lcSortColumn, lcSortDir, string.Empty, "Oracle", null);
                        }
                        else
                        {
                            // With accounts loaded, the mail window gets the zoom account code and
                            // the exported result.
                            CreateEmailWindow(lcAccountcode, e.Result);
                        }
                    }
                    else
                    {
                        // Outside the zoom view, the account comes from the main account box.
                        lcAccountcode = txtAccCode.Text;
                        CreateEmailWindow(lcAccountcode, e.Result);
                    }
                }
                IsLoading = false;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        void objMainReport_getClientlisttableCompleted(object sender, getClientlisttableCompletedEventArgs e)
        {
            objMainReport.getClientlisttableCompleted -= new EventHandler<getClientlisttableCompletedEventArgs>(objMainReport_getClientlisttableCompleted);
            IsLoading = false;
            // Success needs both a clean service result and a successful decode into
            // `_listAccounts`.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _listAccounts, false))
            {
                if (_listAccounts != null && _listAccounts.Count > 0)
                {
                    // After OK the list feeds the account box and the navigator count; otherwise
                    // the typed code is validated against the fresh list.
                    if (lOkClicked)
                    {
                        txtAccCode.ItemsSource = _listAccounts;
                        // The navigator's total count equals the number of accounts returned.
                        navCrud.TotalCount = _listAccounts.Count;
                        if (isZoomWind)
                            Dispatcher.BeginInvoke(() =>
                            {
                                dgvFinancialStatement.Focus();
                            });
                    }
                    else
                    {
                        CheckEnteredCode(true);
                    }

                }
                else
                {
                    // For an empty list or a failed call, the grid is cleared and the user is told
                    // only when a client code was entered; otherwise nothing is shown.
                    if (!string.IsNullOrWhiteSpace(tcClientCode))
                    {
                        gridFinanceStatement.ItemsSource = null;
                        ShowEmptyTotals();
                        MessageHelper.Show("Details does not exists for entered Client.", "Message", txtAccCode);
                    }
                }
            }
            else
            {
                if (!string.IsNullOrWhiteSpace(tcClientCode))
                {
                    gridFinanceStatement.ItemsSource = null;
                    ShowEmptyTotals();
                    MessageHelper.Show("Details does not exists for entered Client.", "Message", txtAccCode);
                }
            }
        }

        #region Filter Code Search

        private void frmSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                frmSearch.GridControl.ShowLoadingPanel = true;
                // The clicked radio button's content is the filter key: "Confirm" does nothing,
                // "All", "0-9", or a starting character.
                var lcFilter = (sender as ContentControl).Content.ToString();
                if (lcFilter != "Confirm")
                {
                    if (lcFilter == "All")
                    {
                        var result = _listAccounts.OrderBy(p => p.FIBSACCT);
                        frmSearch.ItemsSource = result.ToList();
                    }
                    else if (lcFilter == "0-9")
                    {
                        // The "0-9" bucket keeps codes whose first character falls outside
                        // 'A'..'Z': for "5AB" the code is 53, below 65, so it is kept, and a
                        // lowercase "a" (97) is kept too.
                        var result = from a in _listAccounts.Select(p => new { p, i = (int)p.FIBSACCT.Substring(0, 1).ToCharArray().First() })
                                     where a.i < Convert.ToInt32('A') || a.i > Convert.ToInt32('Z')
                                     orderby a.p.FIBSACCT ascending
                                     select a.p;
                        frmSearch.ItemsSource = result.ToList();
                    }
                    else
                    {
                        // Any other key keeps accounts whose code starts with that text, in code
                        // order.
                        var result = from p in _listAccounts
                                     where p.FIBSACCT.StartsWith(lcFilter)
                                     orderby p.FIBSACCT ascending
                                     select p;
                        frmSearch.ItemsSource = result.ToList();
                    }
                    frmSearch.GridControl.ShowLoadingPanel = false;

                    // The cast holds because each branch above assigns a `List` built by `ToList`.
                    List<getClientlisttable> lstItemsSource = (List<getClientlisttable>)frmSearch.ItemsSource;
                    if (lstItemsSource.Count == 0)
                        MessageHelper.Show("No Detail Found.", "No Data", MsgBoxBtnType.Ok);
                    lstItemsSource = null;
                }
            }
            catch (Exception ex)
            {
                // The loading panel is turned off on failure too, so the popup does not stay in
                // its busy state.
                frmSearch.GridControl.ShowLoadingPanel = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void frmSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    // A choice counts only when the focused row handle is valid; otherwise the
                    // popup just closes.
                    if (frmSearch.GridControl.IsValidRowHandle(frmSearch.TableView.FocusedRowHandle))
                    {
                        // The flag marks the account as picked from search, and the grid-finish
                        // handler clears it again.
                        lSearchDone = true;
                        var _dr = (frmSearch.GridControl.SelectedItem as getClientlisttable);
                        frmSearch.Hide();
                        objFilterOfGrid.OOWNCODE = _dr.OOWNCODE;
                        objFilterOfGrid.FIBSACCT = _dr.FIBSACCT;
                        // The navigator and `CurrentRecordNumber` move to the record number of the
                        // chosen row, so paging continues from that account.
                        navCrud.ActiveIndex = CurrentRecordNumber = _dr.RECORDNUMBER;
                        layAccDetails.DataContext = objFilterOfGrid;

                        // The statement is reloaded for the chosen account after the details panel
                        // is rebound.
                        FillGridData();
                    }
                    else
                        frmSearch.Hide();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region E-Mail Send Clicked Event

        void objSendMailForm_ClickedOK(object sender, BasicButtonArgs e)
        {
            var result = MessageHelper.Show("E-Mail Sent Successfully.", "E-Mail Sent", MsgBoxBtnType.Ok);
            // Focus returns and the subject is cleared only when the message box returns `Yes`.
            if (result == ErrorWindow.Result.Yes)
            {
                txtAccCode.Focus();
                objFilterOfGrid.strSub = string.Empty;
            }
        }

        #endregion

        private void cboCriteriaType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                // Changes are ignored while the grid's column chooser is open.
                if (!dgvFinancialStatement.IsColumnChooserVisible)
                {
                    // The index is kept in `CboPos` so a reloaded combo can restore it.
                    CboPos = cboCriteriaType.SelectedIndex;
                    ApplyFilterForFinancial();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void cboCriteriaType_Loaded(object sender, RoutedEventArgs e)
        {
            // The field is pointed at the editor that raised the event, so later code works on the
            // loaded instance, and its stored index is restored when criteria exist.
            cboCriteriaType = (ComboBoxEdit)sender;
            cboCriteriaType.ItemsSource = listFinanceGridCriteria;
            if (listFinanceGridCriteria != null && listFinanceGridCriteria.Count > 0)
                cboCriteriaType.SelectedIndex = CboPos;
        }
    }
}
