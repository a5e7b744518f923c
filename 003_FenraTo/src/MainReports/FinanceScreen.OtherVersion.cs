/*
 * Drives a finance statement report screen: it checks the filter selections, switches the layout
 * from the filter page to the results page, and binds rows from ReportHelper into
 * gridFinanceStatement. Account-ledger totals are fetched asynchronously through dataProxyMain and
 * copied into the opening, debit, credit and closing boxes by refresh_accLedgerdata. onClickOk
 * passes CheckValidations as a delegate to ReportBusiness.validate, where a null result means the
 * input is valid. The fields _listAccounts, _accLedgerData, _status and _currRecord are shared
 * between the pager handler, the email flow and the ledger reload.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.LayoutControl;
using Model;
using TalteTra;
using FenraTo.ReportDataProxy;
using FenraTo.Common;

namespace FenraTo.MainReports
{
    public partial class FinanceScreen : BaseControl, IBaseControl
    {

        /// <summary>
        /// Returns null when every check passes, otherwise the first message found. The checks form
        /// one else-if chain, so only one group runs: with the entire-exchange box unchecked, only
        /// the exchange checks run, and the criteria-wise, group and product checks are skipped.
        /// </summary>
        public string CheckValidations()
        {
            string input = null;

            // An empty EditText means nothing was typed, while a null EditValue with text present
            // means the typed text matched no lookup item; in that second case the text is cleared
            // so the unmatched entry does not remain.
            if (leBranch.EditText.Length == 0)
            {
                input = "Branch is Mandatory";
                leBranch.Focus();
            }
            else if (leBranch.EditValue == null)
            {
                input = "Select a Branch";
                leBranch.EditText = "";
                leBranch.Focus();
            }
            else if (cboFamilyCriteriaType.EditText.Length == 0)
            {
                input = "Criteria is Mandatory";
                cboFamilyCriteriaType.Focus();
            }
            else if (cboFamilyCriteriaType.SelectedItem == null)
            {
                input = "Select a Criteria";
                cboFamilyCriteriaType.EditText = "";
            }
            else if (cboCompanies.EditText.Length == 0)
            {
                input = "Company is Mandatory";
                cboCompanies.Focus();
            }
            else if (cboCompanies.SelectedItem == null)
            {
                input = "Select a Company";
                cboCompanies.EditText = "";
                cboCompanies.Focus();
            }
            else if (!chkEntireExchange.IsChecked.Value)
            {
                if (cboExchange.Text.Length == 0)
                {
                    input = "Exchange is Mandatory";
                    cboExchange.Focus();
                }
                else if (cboExchange.SelectedItem == null)
                {
                    input = "Select a Exchange Or Check for Entire Exchange";
                    cboExchange.EditText = "";
                }
            }
            else if ((cboFamilyCriteriaType.SelectedIndex == 3))
            {
                // At least one of the two codes is required, and each code that is filled must
                // resolve to an EditValue.
                if (string.IsNullOrEmpty(cboStartCode.Text) && string.IsNullOrEmpty(cboEndCode.Text))
                {
                    input = "Either start code or end code should be filled to do a criterwise filter";
                }
                else
                {
                    if (cboStartCode.Text.Length != 0)
                    {
                        if (cboStartCode.EditValue == null)
                        {
                            input = "Select a valid start Code";
                            cboStartCode.EditText = "";
                        }
                    }

                    if (cboEndCode.Text.Length != 0)
                    {
                        if (cboEndCode.EditValue == null)
                        {
                            input = "Select a valid end code";
                            cboEndCode.EditText = "";
                        }
                    }

                    // The range is compared only when both codes are filled and both resolved.
                    // Each EditValue goes through Convert.ToDateTime, so its string must parse as
                    // a date or a FormatException is raised; for example, a start of 2021-01-01
                    // and an end of 2020-01-01 sets the message.
                    if (input == null && cboStartCode.Text.Length != 0 && cboEndCode.Text.Length != 0)
                    {
                        // here we have to check which has lower range like start code should be lesser than end code
                        DateTime dateFrom = Convert.ToDateTime(cboStartCode.EditValue.ToString());
                        DateTime dateTo = Convert.ToDateTime(cboEndCode.EditValue.ToString());
                        if (dateFrom > dateTo)
                            input = "Start code Year should be higher than end code";
                    }
                }
            }
            else if (!chkGroupSelection.IsChecked.Value)
            {
                if (cboGroup.EditText.Length == 0)
                {
                    input = "Group is Mandatory";
                    cboGroup.Focus();
                }
                else if (cboGroup.SelectedItem == null)
                {
                    input = "Select a Group Or Check for Entire Group";
                    cboGroup.EditText = "";
                }
            }
            else if (!chkProductSelect.IsChecked.Value)
            {
                if (leProduct.Text.Length == 0)
                {
                    input = "Product is Mandatory";
                    leProduct.Focus();
                }
                else if (leProduct.SelectedItem == null)
                {
                    input = "Select a Product Or Check for All Products";
                    leProduct.EditText = "";
                }
            }

            // The date-range check runs after the chain and only if nothing else failed; index 4
            // is "Account Ledger With Date". A missing date falls back to DateTime.Now, so an
            // empty From with To set to yesterday makes From later than To, and the check fails.
            if (input == null)
            {
                if (cboFamilyCriteriaType.SelectedIndex == 4)
                {
                    DateTime dtpFrom = dtFrom.EditValue != null ? Convert.ToDateTime(dtFrom.EditValue.ToString()) : DateTime.Now;
                    DateTime dtpTo = dtTo.EditValue != null ? Convert.ToDateTime(dtTo.EditValue.ToString()) : DateTime.Now;
                    if (dtpFrom > dtpTo)
                    {
                        input = "From date should be earlier than To Date";
                    }
                }
            }
            return input;
        }





        /// <summary>
        /// Index 3 is the default segment selection applied on every screen reset.
        /// </summary>
        private void loadSegment()
        {
            cboSegment.SelectedIndex = 3;
        }

        private void loadSortByOptions()
        {
            cboSorting.Items.Add("Transaction Date");
            cboSorting.Items.Add("Entry Date");
            cboSorting.Items.Add("Settlement Number");

        }

        /// <summary>
        /// The item order fixes the indexes that CheckValidations (3 and 4) and
        /// gridFinanceStatement_MouseDoubleClick (4) test against.
        /// </summary>
        private void loadCriteriaType()
        {
            cboFamilyCriteriaType.Items.Add("All Vouchers");
            cboFamilyCriteriaType.Items.Add("Debit Entries");
            cboFamilyCriteriaType.Items.Add("Credit Entries");
            cboFamilyCriteriaType.Items.Add("Criteria Wise");
            cboFamilyCriteriaType.Items.Add("Account Ledger With Date");
            cboFamilyCriteriaType.SelectedIndex = 0;
        }

        /// <summary>
        /// Puts the filters back to their defaults and clears the grid's DataContext, the account
        /// list and the four total boxes.
        /// </summary>
        private void clearScreen()
        {
            dgvFinancialStatement.DataContext = null;
            cboFinyear.Visibility = System.Windows.Visibility.Hidden;
            cboFamilyCriteriaType.SelectedIndex = 0;
            loadSegment();
            loadSortByOptions();
            // Selects the last financial-year item; with no items, Count - 1 is -1, which leaves
            // nothing selected.
            cboFinyear.SelectedIndex = cboFinyear.Items.Count - 1;
            _listAccounts.Clear();
            leBranch.SelectedIndex = -1;
            leBranch.EditText = "";
            cboFamilyCriteriaType.SelectedIndex = -1;
            cboFamilyCriteriaType.EditText = "";
            // With exactly one branch, that branch is auto-selected and its name is looked up by
            // the company code from cboFinyear and the branch code. With any other count, the
            // entire-branch box is checked instead.
            if(_BranchData.Count!=1)
                chkEntireBranch.IsChecked = true;
            else
            {
                chkEntireBranch.IsChecked = false; 
                leBranch.SelectedIndex = 0;
                leBranch.EditText = GeneralFunctions.GetTableInfo(LdDataGeneric.getBranchmaster, p => p.TCOMPANYCODE == cboFinyear.SelectedValue.ToString() && p.TBRANCHCODE == leBranch.SelectedValue.ToString()).TBRANCHNAME;
            }
            chkGroupSelection.IsChecked = true;
            chkEntireExchange.IsChecked = true;
            chkProductSelect.IsChecked = true;
            // Totals start at zero and are filled again only by refresh_accLedgerdata.
            txtOpeningAmt.EditValue = 0;
            txtPrchs.EditValue = 0;
            txtCrTotal.EditValue = 0;
            txtFinal.EditValue = 0;
        }

        /// <summary>
        /// The base focus handling runs first, then refreshData, then clearScreen, so the screen
        /// always reopens with default filters.
        /// </summary>
        public void FocusOnTop()
        {
            base.FocusOnTop();
            refreshData();
            clearScreen();
        }

        /// <summary>
        /// Binds _BranchData to the branch lookup. The entire-branch box is shown only when
        /// GetCount finds a record with warehouse "M" for the selected company.
        /// </summary>
        private void setBranchListFill()
        {
            leBranch.LookupItemsSource = _BranchData;
            leBranch.ReLoadLookupItems();
            if (GeneralFunctions.GetCount(p => p.TCOMPANYCODE == cboCompanies.SelectedValue.ToString() && p.TWAREHOUSE == "M") > 0)
                chkEntireBranch.Visibility = System.Windows.Visibility.Visible;
            else
                chkEntireBranch.Visibility = System.Windows.Visibility.Hidden;
            leBranch.ClearSelection();
        }
        void refreshData()
        {
        }



        /// <summary>
        /// refreshNavIcons supplies the target page; Pages.None means the screen stays where it is.
        /// </summary>
        private void navCrudOk_BtnBackClicked(object sender, RoutedEventArgs e)
        {
            AppEnums.Pages _page = refreshNavIcons();
            if (_page != AppEnums.Pages.None)
                ParentWindow.ProcessNavigation((int)_page);
        }

        private void navCrudOk_BtnOkClicked(object sender, RoutedEventArgs e)
        {
            onClickOk();
        }

        /// <summary>
        /// After validation passes, the visible layout page is hidden, Items[1] is shown as the
        /// results page, and the navigator switches to pagination. The grid is filled only when
        /// ReportHelper.ReportReady is true.
        /// </summary>
        void onClickOk()
        {
            ValidateControls okval = new ValidateControls(CheckValidations);
            ReportBusiness reportBusiness = new ReportBusiness();
            if (reportBusiness.validate(okval))
            {
                // Every item of laygrpMain must be a LayoutGroup, or Cast throws
                // InvalidCastException while enumerating.
                LayoutGroup activePage = laygrpMain.Items.Cast<LayoutGroup>().Where(p => p.Visibility == System.Windows.Visibility.Visible).FirstOrDefault();
                if (activePage != null)
                {
                    activePage.Visibility = System.Windows.Visibility.Hidden;
                }
                this.navCrud.NavAction = AppEnums.NavActions.Pagination;
                this.navCrud.BtnBackEnabled = true;
                laygrpMain.Items[1].Visibility = System.Windows.Visibility.Visible;

                if (ReportHelper.ReportReady)
                {
                    DataRowCollection datarows = null;
                    // The filter and the source are cleared before rebinding so that rows and
                    // filters from the previous run do not carry over.
                    this.gridFinanceStatement.FilterString = "";     // reset filters
                    this.gridFinanceStatement.ItemsSource = null;
                    // For AccountLedger, datarows stays null and the grid ends up empty; every
                    // other criteria type loads rows through LoadFinalDataSet.
                    switch (ReportHelper.FilterOptions.criteriatype)
                    {
                        case AppEnums.ReportCriteriaType.AccountLedger:
                            break;
                        default:
                            datarows = ReportHelper.LoadFinalDataSet(ReportHelper.FilterOptions.criteriatype, null);
                            break;
                    }

                    this.gridFinanceStatement.ItemsSource = datarows;
                    // Caps the outer control at the grid's current width plus 15.
                    dgvFinancialStatement.MaxWidth = gridFinanceStatement.ActualWidth + 15;
                    LDGridUtilities.ApplyGridLayout(dgvFinancialStatement, dgvFinancialStatement);
                    dgvFinancialStatement.DataRefreshTime = DateTime.Now;
                    gridFinanceStatement.Focus();
                }
            }
        }




        /// <summary>
        /// Clears the DataContext, then navigates to the page that GetPage returns for the
        /// trial-balance key, unless that page is None.
        /// </summary>
        void navCrudOk_BtnCloseClicked(object sender, RoutedEventArgs e)
        {
            this.DataContext = null;
            AppEnums.Pages _page = ParentWindow.GetPage(AppEnums.FinanceStatement_TrailBalance);
            if (_page != AppEnums.Pages.None)
                ParentWindow.ProcessNavigation((int)_page);
        }



        /// <summary>
        /// Record number compared against the selected account in the pager handler; within this
        /// code it is only read.
        /// </summary>
        int _currRecord = 0;

        /// <summary>
        /// Shift+Up and Shift+Down routed commands, both in the "Search" category.
        /// </summary>
        private System.Windows.Input.RoutedUICommand upCommand =
                new System.Windows.Input.RoutedUICommand("Search Up",
                    "Search", typeof(FinanceScreen),
                    new System.Windows.Input.InputGestureCollection(
                        new System.Windows.Input.InputGesture[]{
                                    new System.Windows.Input.KeyGesture(System.Windows.Input.Key.Up, System.Windows.Input.ModifierKeys.Shift),
                            }));
        private System.Windows.Input.RoutedUICommand downCommand =
                new System.Windows.Input.RoutedUICommand("Search Down",
                    "Search", typeof(FinanceScreen),
                    new System.Windows.Input.InputGestureCollection(
                        new System.Windows.Input.InputGesture[]{
                                    new System.Windows.Input.KeyGesture(System.Windows.Input.Key.Down, System.Windows.Input.ModifierKeys.Shift),
                            }));



        /// <summary>
        /// When the pager leaves index 0, nothing reloads if there is no selected account or its
        /// RECORDNUMBER equals _currRecord, or if _listAccounts has no entry for _currRecord. Any
        /// other old index reloads directly.
        /// </summary>
        void navCrud_PagerIndexChanged(object sender, LDPageIndexEventArgs e)
        {
            if (e.OldRecordIndex == 0)
            {
                getClientlisttable record = txtAccCode.SelectedItem as getClientlisttable;
                if (record == null || record.RECORDNUMBER == _currRecord) { return; }
                IEnumerable<getClientlisttable> locals = from p in _listAccounts where p.RECORDNUMBER.Equals(_currRecord) select p;
                if (!locals.Any()) { return; }
                // The closing balance is truncated through Convert.ToInt64, so a balance of 0.4
                // becomes 0 and counts as no balance. In that case the information message is
                // shown before the reload.
                if (Convert.ToInt64(locals.First().FICLOSINGBALANCE) != 0 || navCrud.CurrentRecordIndex==0 || record.RECORDNUMBER== _currRecord)
                {
                    reload_accLedger();
                    return;
                }
                System.Windows.MessageBoxResult msgBR = System.Windows.MessageBox.Show("No closing balance found for the previous month", "LDExch", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Information);
            }
            reload_accLedger();
        }

        /// <summary>
        /// Chains two asynchronous steps. ExportFinancialReportAsync runs first; if it succeeds,
        /// OnGetClientlisttableData fetches the accounts, and its completion opens the email window
        /// with the report status. IsLoading is set here and cleared only in the inner callback.
        /// </summary>
        void SendEmail(string lcAccountcode)
        {
            IsLoading = true;
            ReportCredientials objReportUserInput = ReportUsersBusiness.GetFilterOptions(AppEnums.ReportType.FinanceReports, AppEnums.LedgerOption.AccLedger);
            // IncludeMargin is false when the checkbox has no EditValue; otherwise it takes the
            // IsChecked value.
            objReportUserInput.IncludeMargin = chkIncludeMargin.EditValue == null ? false : (bool)chkIncludeMargin.IsChecked;
            objReportUserInput.AccountCode = txtAccCode.SelectedItem as getClientlisttable;
            // Missing dates default to today through a short-date string, whereas reload_accLedger
            // passes EditValue with no default.
            objReportUserInput.TransactionDate = dtFrom.EditValue != null ? Conversion.toDate(dtFrom.EditValue.ToString()) : Conversion.toDate(DateTime.Now.ToShortDateString());
            objReportUserInput.ToDate = dtTo.EditValue != null ? Conversion.toDate(dtTo.EditValue.ToString()) : Conversion.toDate(DateTime.Now.ToShortDateString());
            objReportUserInput.Debit = Conversion.toDecimal(txtPrchs.EditValue);
            objReportUserInput.Credit = Conversion.toDecimal(txtCrTotal.EditValue);
            objReportUserInput.Language = "EN";

            // The completion handler is attached before the asynchronous call starts, so the
            // completion cannot be missed.
            dataProxyMain.ExportFinancialReportCompleted += (src, e) =>
            {
                if (DeCompressor.ErrorHandle(e.Error, e.GetType().Name, DataContext, "obj_ExportFinancialReportCompleted")
                    && DeCompressor.Execute<ReportStatus>(e.Result, out _status, false, e.GetType().Name, "obj_ExportFinancialReportCompleted")
                    )
                {
                    getClientlisttableCompleted += (src1, e1) =>
                    {
                        IsLoading = false;
                        if (DeCompressor.ErrorHandle(e1.Error, "", DataContext, "obj_ExportFinancialReportCompleted")
                            && DeCompressor.Execute<List<getClientlisttable>>(e1.Result, out _listAccounts, false, "", "obj_ExportFinancialReportCompleted"))
                        {
                            this.CreateEmailWindow(lcAccountcode, _status);
                        }
                        // The account list is emptied after the email step whether or not the
                        // fetch succeeded.
                        _listAccounts = new List<getClientlisttable>();
                    };
                    OnGetClientlisttableData();
                }
            };
            dataProxyMain.ExportFinancialReportAsync(objReportUserInput);

        }

        /// <summary>
        /// The ledger reloads only when a previous value existed, so the first value set on the
        /// product lookup does not trigger a fetch.
        /// </summary>
        private void leProduct_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (e.OldValue != null)
            {
                reload_accLedger();
            }
        }

        /// <summary>
        /// Needs a selected account, or it returns without fetching. On completion it stores the
        /// result in _accLedgerData and then calls refresh_accLedgerdata to update the boxes.
        /// </summary>
        private void reload_accLedger()
        {
            getClientlisttable record = txtAccCode.SelectedItem as getClientlisttable;
            if (record == null) { return; }
            ReportCredientials credientials = ReportUsersBusiness.GetFilterOptions(AppEnums.ReportType.FinanceReports, AppEnums.LedgerOption.AccLedger);
            credientials.IncludeMargin = chkIncludeMargin.EditValue == null ? false : (bool)chkIncludeMargin.IsChecked;
            credientials.AccountCode = record as getClientlisttable;
            credientials.TransactionDate = Conversion.toDate(dtFrom.EditValue);
            credientials.ToDate = Conversion.toDate(dtTo.EditValue);
            dataProxyMain.GetFinanceAccBalanceFilteredCompleted += (src, e) =>
            {
                if (DeCompressor.ErrorHandle(e.Error, "", DataContext) && DeCompressor.Execute<getDay2Day_AccData_Result>(e.Result, out _accLedgerData, false, "", "reload_accLedger"))
                {
                    this.refresh_accLedgerdata();
                }
            };
            dataProxyMain.GetFinanceAccBalanceFilteredAsync(credientials);
        }


        /// <summary>
        /// The entire-branch box is shown when the selected company has a warehouse "M" record.
        /// Otherwise it is hidden and also unchecked, so a hidden box cannot stay checked.
        /// </summary>
        private void cboCompanies_SelectedTextChanged(object sender, EventArgs e)
        {
            if (cboCompanies.SelectedValue != null && GeneralFunctions.GetCount(p => p.TCOMPANYCODE == cboCompanies.SelectedValue.ToString() && p.TWAREHOUSE == "M") > 0)
            {
                chkEntireBranch.Visibility = System.Windows.Visibility.Visible;
            }
            else
            {
                chkEntireBranch.Visibility = System.Windows.Visibility.Hidden;
                chkEntireBranch.IsChecked = false;
            }
        }

        /// <summary>
        /// Must run after _accLedgerData has been filled; it shows the details group and copies the
        /// four amounts into their boxes.
        /// </summary>
        private void refresh_accLedgerdata()
        {
            laygrpAccDetails.Visibility = System.Windows.Visibility.Visible;
            txtFinal.EditValue = _accLedgerData.fiClosingBalance;
            txtPrchs.EditValue = _accLedgerData.fidebitamt;
            txtCrTotal.EditValue = _accLedgerData.ficreditamt;
            txtOpeningAmt.EditValue = _accLedgerData.fiOpenBalance;
        }


        /// <summary>
        /// With criteria index 4 ("Account Ledger With Date"), the double click opens the
        /// account-ledger dialog; every other index opens the transaction dialog.
        /// </summary>
        private void gridFinanceStatement_MouseDoubleClick(object sender, System.Windows.Input.MouseButtonEventArgs e)
        {
            AppEnums.Pages _page = cboFamilyCriteriaType.SelectedIndex == 4 ?
                AppEnums.Pages.Day2DayAccLedger : AppEnums.Pages.Day2DayFinanceTransaction;
            _AppLoader.LoadLDDialogWin(_page);
        }

    }
}
