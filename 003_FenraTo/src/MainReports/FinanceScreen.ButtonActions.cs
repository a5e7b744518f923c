/*
 * Runs the finance-statement screen's actions: it checks the selection criteria, builds SQL filter
 * text, starts report-service calls, and handles export, print, sorting and zoom tabs. OKClick
 * takes the criteria object from the selection panel's DataContext. If ValidateControls returns
 * nothing, ExcuteQuery builds two fragments, one on Ldfibs columns and one on tblFintable columns,
 * and passes them to getClientlisttableAsync. The e-mail and print paths build registration text
 * with CreateSebiNo and send objFilterCriteria and objFilterOfGrid to the report service. Many
 * methods here change those two shared objects. The isZoomWind flag decides which account-code box
 * is read and which toolbar buttons stay enabled.
 */
using AppControls;
using FenraTo.ReportDataProxy;
using Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Linq;
using System.ServiceModel;
using TalteTra;
using DevExpress.Xpf.PdfViewer;
using System.Windows.Media;
using System.Windows.Input;
using System.Windows;
using DevExpress.Xpf.Editors.Helpers;
using DevExpress.Xpf.Docking;
using System.Reflection;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Grid;
using Xceed.Wpf.Toolkit.Core.Utilities;
using DevExpress.Xpf.Editors;
using System.Windows.Controls;
using FenraTo.MainReportProxy;

namespace FenraTo.MainReports
{
    public partial class FinanceScreen : BaseControl, IBaseControl
    {
        #region Mehods

        /// <summary>
        /// Each failed check adds a message, and an empty result means the input is valid. Checks
        /// after the branch check put a newline before their text, so the result can begin with a
        /// newline; OKClick tests it with IsNullOrWhiteSpace, so that still counts as an error. For
        /// example, EntireBranch 0 with no branch and no start or end code gives two messages.
        /// </summary>
        private string ValidateControls()
        {

            string _retResult = string.Empty;
            try
            {

                if (objFilterCriteria.EntireBranch == 0)
                    if (string.IsNullOrWhiteSpace(objFilterCriteria.BranchCode))
                        _retResult = "Either Select Entire Branch or Select at Least 1 Branch.";

          
                // The start and end code checks do not apply to the OOWNCODE criterion.
                if (objFilterCriteria.CriteriaEnum != ClientCriteria.OOWNCODE)
                {

                    // The checks are tried in order, so only the first one that applies adds a
                    // message. The range check compares the codes with culture-aware
                    // string.Compare: start "B100" and end "A200" compare greater than zero and
                    // are rejected.
                    if (string.IsNullOrWhiteSpace(objFilterCriteria.StartCode) && string.IsNullOrWhiteSpace(objFilterCriteria.EndCode))
                        _retResult = _retResult + string.Format("{0}Select Start {1} Code & End {2} Code.", System.Environment.NewLine, objFilterCriteria.Criteria, objFilterCriteria.Criteria);
                    else if (string.IsNullOrWhiteSpace(objFilterCriteria.StartCode))
                        _retResult = _retResult + string.Format("{0}Select Start {1} Code.", System.Environment.NewLine, objFilterCriteria.Criteria);
                    else if (string.IsNullOrWhiteSpace(objFilterCriteria.EndCode))
                        _retResult = _retResult + string.Format("{0}Select End {1} Code.", System.Environment.NewLine, objFilterCriteria.Criteria);
                    else if (!string.IsNullOrWhiteSpace(objFilterCriteria.StartCode) && !string.IsNullOrWhiteSpace(objFilterCriteria.EndCode))
                        if (string.Compare(objFilterCriteria.StartCode, objFilterCriteria.EndCode) > 0)
                            _retResult = _retResult + string.Format("{0}End Code Should be greater than Start Code.", System.Environment.NewLine);
                }

                // When EntireExchange is 0, at least one exchange name must be set.
                if (objFilterCriteria.EntireExchange == 0)
                    if (string.IsNullOrWhiteSpace(objFilterCriteria.ExchangeName))
                        _retResult = _retResult + string.Format("{0}Either Select Entire Exchange or Select at Least 1 Exchange.", System.Environment.NewLine);

                // A group name is required only when group selection is 1.
                if (objFilterCriteria.GroupSelection == 1)
                    if (string.IsNullOrWhiteSpace(objFilterCriteria.GroupName))
                        _retResult = _retResult + string.Format("{0}Select Group Name.", System.Environment.NewLine);

                // Product selection is read from the lookup control itself, not from the criteria
                // object.
                if (objFilterCriteria.ProductSelection == 1)
                    if (leProduct.SelectedItem == null)
                        _retResult = _retResult + string.Format("{0}Select Product Name.", System.Environment.NewLine);

            }
            catch (Exception ex)
            {
                // On an exception, the messages gathered so far are returned. If that text is
                // empty, the caller goes on as if the input were valid.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

            return _retResult;

        }

        /// <summary>
        /// When isTrue is set, the entire-branch checkbox is enabled and the branch lookup is
        /// disabled. When it is not set, both are disabled and the checkbox is forced on, so the
        /// query covers all branches.
        /// </summary>
        private void EnableQueryFilterCriteria(bool isTrue)
        {
            if (isTrue)
            {
                chkEntireBranch.IsEnabled = isTrue;
                leBranch.IsEnabled = !isTrue;
            }
            else
            {
                leBranch.IsEnabled = chkEntireBranch.IsEnabled = isTrue;
                chkEntireBranch.IsChecked = !isTrue;
            }

            // These combos and the filter OK button follow the flag in both cases.
            chkGroupSelection.IsEnabled = cboGroup.IsEnabled = cboFamilyCriteriaType.IsEnabled = cboStartCode.IsEnabled = cboEndCode.IsEnabled = cboCompanies.IsEnabled = isTrue;
            navCrudOk.EnableButton(ButtonType.FilterOk, isTrue);

            // Even when the filters are enabled, the company picker stays disabled when
            // AppResources.LDDalvezo is set.
            if (cboCompanies.IsEnabled)
                cboCompanies.IsEnabled = !AppResources.LDDalvezo;
        }

        /// <summary>
        /// Doubles every single quote so the value can sit inside a quoted SQL literal; for example
        /// O'Neil becomes O''Neil. Null is returned as null.
        /// </summary>
        private static string EscapeSqlValue(string value)
        {
            return value == null ? value : value.Replace("'", "''");
        }

        /// <summary>
        /// Adds a comparison on the column for the chosen criterion to the caller's inner query,
        /// through ref. Nothing is added for OOWNCODE.
        /// </summary>
        private void PrepareQueryFilter(ref string strInnerQuery)
        {
            string _strFilter = string.Empty;
          
            if (objFilterCriteria.CriteriaEnum != ClientCriteria.OOWNCODE)
            {

                // For any other enum value _strFilter stays empty, and the appended text then has
                // no column name.
                if (objFilterCriteria.CriteriaEnum == ClientCriteria.Family)
                    _strFilter = " and Ldfibs.Family ";
                else if (objFilterCriteria.CriteriaEnum == ClientCriteria.Dealer)
                    _strFilter = " and Ldfibs.DEALERCODE ";
                else if (objFilterCriteria.CriteriaEnum == ClientCriteria.Introducer)
                    _strFilter = " and Ldfibs.CINTRODUCERCODE ";
                else if (objFilterCriteria.CriteriaEnum == ClientCriteria.Subfamily)
                    _strFilter = " and Ldfibs.subfamily ";

                // With both codes and Family, "F01" and "F09" give "and Ldfibs.Family >= 'F01' and
                // Ldfibs.Family <= 'F09'". With only a start code, a LIKE on the code exactly as
                // typed is added, with no wildcard. With only an end code, nothing is added.
                if (!string.IsNullOrWhiteSpace(objFilterCriteria.StartCode) && !string.IsNullOrWhiteSpace(objFilterCriteria.EndCode))
                    strInnerQuery = strInnerQuery + string.Format("{0} >= '{1}' {2} <= '{3}' ", _strFilter, EscapeSqlValue(objFilterCriteria.StartCode), _strFilter, EscapeSqlValue(objFilterCriteria.EndCode));
                else if (!string.IsNullOrWhiteSpace(objFilterCriteria.StartCode))
                    strInnerQuery = strInnerQuery + string.Format("{0} like '{1}' ", _strFilter, EscapeSqlValue(objFilterCriteria.StartCode));
            }
       
        }

        /// <summary>
        /// The optional client-code text becomes the start of the inner query and is kept in
        /// tcClientCode. lOkClicked records whether the OK button started the call.
        /// </summary>
        private void ExcuteQuery(bool IsOkClicked, string strClientcode = "")
        {
            string _strFilter = string.Empty;
            string _strInnerQuery = strClientcode;
            tcClientCode = strClientcode;
            string _strFilterCompany = string.Empty;
            lOkClicked = IsOkClicked;

            try
            {
                // If one company is selected and it is the current firm, IgnoreFirmNumber becomes
                // 0 and the filter is on that firm. If one other company is selected, the flag
                // becomes 1 and the filter is on the selected firm. If several are selected, the
                // flag becomes 1 and no company filter is added. With no selection, both flags
                // keep their earlier values.
                if (cboCompanies.SelectedItems != null && cboCompanies.SelectedItems.Count >= 1)
                {
                    if (cboCompanies.SelectedItems.Count == 1)
                    {
                        if (cboCompanies.Text == CurrentCompany.Firmnumber)
                        {
                            objFilterCriteria.IgnoreFirmNumber = 0;
                            objFilterOfGrid.IgnoreFirmNumber = 0;
                            _strFilterCompany = string.Format(" and tblFintable.cFirmnumber = '{0}'", CurrentCompany.Firmnumber);
                        }
                        else
                        {
                            objFilterCriteria.IgnoreFirmNumber = 1;
                            objFilterOfGrid.IgnoreFirmNumber = 1;
                            _strFilterCompany = string.Format(" and tblFintable.cFirmnumber = '{0}'", EscapeSqlValue(Convert.ToString(cboCompanies.SelectedItem)));
                        }
                    }
                    else
                    {
                        objFilterCriteria.IgnoreFirmNumber = 1;
                        objFilterOfGrid.IgnoreFirmNumber = 1;
                    }
                }


                // A comma-separated BranchCode such as "B1,B2" becomes IN ('B1','B2'). Otherwise
                // the text shown in the branch lookup is used as a single value.
                if (objFilterCriteria.EntireBranch == 0)
                {
                    if (objFilterCriteria != null && !string.IsNullOrWhiteSpace(objFilterCriteria.BranchCode) && objFilterCriteria.BranchCode.Contains(","))
                    {
                        string dat = string.Empty;
                        string[] _TradBRcode = objFilterCriteria.BranchCode.Split(',');
                        foreach (string pr in _TradBRcode)
                            dat = dat + string.Format("'{0}',", EscapeSqlValue(pr));
                        // Drops the trailing comma left after the last quoted code.
                        dat = dat.Substring(0, dat.Length - 1);
                        _strFilterCompany = _strFilterCompany + string.Format(" and tblFintable.cBranchcode IN ({0})", dat);
                    }
                    else
                        _strFilterCompany = _strFilterCompany + "and tblFintable.cBranchcode= '" + EscapeSqlValue(leBranch.Text) + "' ";
                }


                // The Ldfibs firm filter is added only when the current firm alone is selected,
                // that is, when IgnoreFirmNumber is 0.
                if (objFilterCriteria.IgnoreFirmNumber == 0)
                    _strInnerQuery = _strInnerQuery + string.Format(" and Ldfibs.Firmnumber = '{0}' ", CurrentCompany.Firmnumber);

                if (objFilterCriteria.GroupSelection == 1)
                    _strInnerQuery = _strInnerQuery + string.Format(" and Ldfibs.Fibstype = '{0}' ", EscapeSqlValue(objFilterCriteria.GroupName));

                // The criterion range is added after the firm and group filters.
                PrepareQueryFilter(ref _strInnerQuery);

                // A new client is created on each call, so the completion handler belongs to that
                // instance only.
                objMainReport = ServiceFactory.CreateMainReportsClient();
                // The default report is 18. The brFamilyWise380 option uses 118 and rewrites any
                // OOWNCODE column reference to Family.
                int reportId = 18;

                if (OptionName == "brFamilyWise380")
                {
                    reportId = 118;
                    _strInnerQuery = _strInnerQuery.Replace("Ldfibs.OOWNCODE", "Ldfibs.Family");
                }



                // The handler is attached before the async call starts, so the call's completion
                // reaches it.
                objMainReport.getClientlisttableCompleted += new EventHandler<getClientlisttableCompletedEventArgs>(objMainReport_getClientlisttableCompleted);
                // The inner query is sent with the grid's sort setting and the company and branch
                // fragment.
                objMainReport.getClientlisttableAsync(reportId, 0, string.Empty, objFilterOfGrid.SortingBy, _strInnerQuery, _strFilterCompany, "Oracle", false);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Finds the account whose 1-based RECORDNUMBER equals _currRecord and passes it to
        /// SetClientcode. If the criteria combo is still empty, it also fills that combo and
        /// selects its first entry.
        /// </summary>
        private void SetControlAccCounter(int _currRecord)
        {
            try
            {

                if (_listAccounts != null && _listAccounts.Count > 0)
                {
                    var selectedFIBSType = from p in _listAccounts where p.RECORDNUMBER == _currRecord select p;
                    if (selectedFIBSType.ToList().Count > 0)
                        SetClientcode(selectedFIBSType.ToList(), false);

                    if (string.IsNullOrWhiteSpace(cboCriteriaType.Text))
                    {
                        cboCriteriaType.ItemsSource = listFinanceGridCriteria;
                        cboCriteriaType.SelectedIndex = 0;
                    }
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Wraps CalculateTotal so that any exception is logged instead of being thrown.
        /// </summary>
        private void CalculateOpeningTotal(List<FinancialStatementEntity> ListFinDetails)
        {
            try
            {

                CalculateTotal(ListFinDetails);
            }

            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sorts only when an option is chosen and there are at least two accounts. Text that
        /// matches none of the four options leaves the order as it is, but the list is still
        /// renumbered and rebound.
        /// </summary>
        private void SortAccountList()
        {
            try
            {

                if (_listAccounts != null)
                    if (cboSorting.SelectedItem != null && _listAccounts.Count > 1)
                    {
                        if (cboSorting.Text == "Alphabetical")
                            _listAccounts = _listAccounts.OrderBy(p => p.FIBSACCT).ToList();
                        else if (cboSorting.Text == "Codewise")
                            _listAccounts = _listAccounts.OrderBy(p => p.OOWNCODE).ToList();
                        else if (cboSorting.Text == "Branchwise")
                            _listAccounts = _listAccounts.OrderBy(p => p.BRCODE).ToList();
                        else if (cboSorting.Text == "Groupwise")
                            _listAccounts = _listAccounts.OrderBy(p => p.GROUPCODE).ToList();

                        // update the record number after sorting
                        UpdateRecordNumber(_listAccounts);

                        // Clearing ItemsSource first makes the lookup rebind even when the same
                        // list instance is assigned again.
                        txtAccCode.ItemsSource = null;
                        txtAccCode.ItemsSource = _listAccounts;
                        // The whole renumbered list is passed, so the account shown follows the
                        // new order.
                        SetClientcode(_listAccounts, false);

                    }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Numbers the accounts 1..n in their current order. For example, after an alphabetical
        /// sort of three accounts, the first gets 1 and the last gets 3, and SetControlAccCounter
        /// looks records up by these numbers.
        /// </summary>
        private void UpdateRecordNumber(List<getClientlisttable> listAccounts)
        {
            for (int i = 0; i < listAccounts.Count; i++)
            { _listAccounts[i].RECORDNUMBER = i + 1; }
        }

        /// <summary>
        /// Print, Email, Excel, WhatsApp, Search, Refresh and both row-navigation buttons follow
        /// the flag.
        /// </summary>
        private void EnableButtons(bool TrueFalse)
        {
            navCrud.EnableButton(ButtonType.Print, TrueFalse);
            navCrud.EnableButton(ButtonType.Email, TrueFalse);
            navCrud.EnableButton(ButtonType.Excel, TrueFalse);
            navCrud.EnableButton(ButtonType.WhatsApp, TrueFalse);
          
            navCrud.EnableButton(ButtonType.Search, TrueFalse);
            navCrud.EnableButton(ButtonType.Refresh, TrueFalse);
            navCrud.EnableButton(ButtonType.SRowForward, TrueFalse);
            navCrud.EnableButton(ButtonType.SRowBack, TrueFalse);

            // In the zoom view the four output buttons and Refresh are forced off, while Search
            // and row navigation still follow the flag.
            if (isZoomWind)
            {
                navCrud.EnableButton(ButtonType.Print, false);
                navCrud.EnableButton(ButtonType.Email, false);
                navCrud.EnableButton(ButtonType.Excel, false);
                navCrud.EnableButton(ButtonType.WhatsApp, false);
                navCrud.EnableButton(ButtonType.Refresh, false);
            }
        }

        #endregion

        /// <summary>
        /// Leaves zoom mode and shows the main account box. It then reloads the criteria from the
        /// panel and clears any earlier per-account sub-filter, so the new query is not narrowed by
        /// the last account.
        /// </summary>
        void OKClick()
        {
            try
            {
                isZoomWind = false;
                txtAccCode.Visibility = Visibility.Visible;
                txtAccCodeZoom.Visibility = Visibility.Hidden;

                // A DataContext that is not a FinanceFilterCriteria makes this cast throw, and the
                // catch clears IsLoading.
                objFilterCriteria = (FinanceFilterCriteria)laygrpSelectionCriteria.DataContext;
                objFilterOfGrid.strSub = string.Empty;

                string strValidateMessage = ValidateControls();

                if (string.IsNullOrWhiteSpace(strValidateMessage))
                {
                    // On valid input the criteria panel collapses and the query runs with no
                    // client-code prefix.
                    laySelectCri.IsCollapsed = true;
                    IsLoading = true;
                    ExcuteQuery(true);
                }
                else
                {
                    // Shows the joined messages and passes cboStartCode to MessageHelper.Show.
                    MessageHelper.Show(strValidateMessage, "Invalid Data", cboStartCode);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void SearchClick()
        {
            frmSearch.ShowDialog();
        }

        /// <summary>
        /// Runs CheckEnteredCode again with true.
        /// </summary>
        private void RefreshClick()
        {
            CheckEnteredCode(true);
        }

        /// <summary>
        /// Nothing happens when the statement list is null. An empty list shows a message and puts
        /// focus back on the account code.
        /// </summary>
        private void EmailClick()
        {
            try
            {
               
                        if (_listFinanceStatement != null)
                        {
                            if (_listFinanceStatement.Count > 0)
                            {

                                IsLoading = true;
                                // The registration text depends on the current exchange selection
                                // in objFilterCriteria.
                                objFilterCriteria.SebiNumber = CreateSebiNo();

                                // The account code comes from the zoom box in zoom mode and from
                                // the main box otherwise.
                                if (isZoomWind)
                                {
                                    objFilterOfGrid.strSub = string.Format(" and Ldfibs.Oowncode = '{0}' ", EscapeSqlValue(txtAccCodeZoom.Text));
                                }
                                else
                                {
                                    objFilterOfGrid.strSub = string.Format(" and Ldfibs.Oowncode = '{0}' ", EscapeSqlValue(txtAccCode.Text));
                                }

                                objReport = ServiceFactory.CreateMyReportsClient();
                                // The financial year in the combo travels with the grid filter to
                                // the export call.
                                objFilterOfGrid.PreFinancialYear = cboFinyear.Text;

                                objReport.ExportFinancialReportCompleted += new EventHandler<ExportFinancialReportCompletedEventArgs>(objReport_ExportFinancialReportCompleted);
                                objReport.ExportFinancialReportAsync(objFilterCriteria, objFilterOfGrid, null);

                            }
                            else
                            {
                                ErrorWindow.Result _msgResult = MessageHelper.Show("No Data Found.", "No Data");
                                if (_msgResult == ErrorWindow.Result.Ok)
                                    txtAccCode.Focus();
                            }
                        } 

            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Builds a header of pipe-separated parts: the period, then the account code, then the
        /// account name. For example: "Financial Statement for the Period : 01/04/2023 To
        /// 31/03/2024 |Account Code : A1|Account Name : X|". The family-wise option replaces all of
        /// it with family wording. The header is also stored on the statement grid as a side
        /// effect.
        /// </summary>
        private string GenerateExcelHeader()
        {
            string _pHeader = string.Format("Financial Statement for the Period : {0} To {1} |", objFilterOfGrid.StartDate.ToString("dd/MM/yyyy"), objFilterOfGrid.EndDate.ToString("dd/MM/yyyy"));
            _pHeader = _pHeader + string.Format("Account Code : {0}|", objFilterOfGrid.OOWNCODE);
            _pHeader = _pHeader + string.Format("Account Name : {0}|", objFilterOfGrid.FIBSACCT);

            if (OptionName == "brFamilyWise380")
            {
                _pHeader = string.Format("Family wise Financial Statement for the Period : {0} To {1} |", objFilterOfGrid.StartDate.ToString("dd/MM/yyyy"), objFilterOfGrid.EndDate.ToString("dd/MM/yyyy"));
                _pHeader = _pHeader + string.Format("Family Code : {0}|", objFilterOfGrid.OOWNCODE);
                _pHeader = _pHeader + string.Format("Family Name : {0}|", objFilterOfGrid.FIBSACCT);

            }
            dgvFinancialStatement.CustomReportHeader = _pHeader;
            return _pHeader;
        }

        /// <summary>
        /// The option-history entry is sent before the row check, so a click is recorded even when
        /// there is no data.
        /// </summary>
        private void ExcelClick()
        {
            try
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MainReport", "Main Report - Financial statement - Normal Ledger - Excel Click - A/C Code : " + objFilterOfGrid.OOWNCODE.Trim() + " Start Date: " + objFilterOfGrid.StartDate.ToString("dd/MM/yyyy") + " End Date : " + objFilterOfGrid.EndDate.ToString("dd/MM/yyyy"), 1903, null);

                string lResult;

                if (gridFinanceStatement.VisibleRowCount > 0)
                {
                    // Export runs only when the grid shows at least one row; the header comes from
                    // GenerateExcelHeader.
                    lResult = ExportToExcel.ExportDataGrid(gridFinanceStatement, "FinancialStatement", "FinancialStatement", GenerateExcelHeader(), CurrentCompany.Telnofen,
                                             "Voucher|Description"
                                             , "Yellow|Cyan", AppResources.XLVersion);
                    // A non-blank result from the export is shown to the user.
                    if (!(string.IsNullOrWhiteSpace(lResult)))
                        MessageHelper.Show(lResult, "Export Done");
                }
                else
                    MessageHelper.Show("No Data found for Excel sheet generation !!!", "Export Option");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Shows the given content in a modal DXWindow with the given title; the call blocks until
        /// that window closes.
        /// </summary>
        private void OpenPopupForm(Object _objForm, string _TitleName)
        {
            DevExpress.Xpf.Core.DXWindow win = new DevExpress.Xpf.Core.DXWindow
            {
                VerticalContentAlignment = System.Windows.VerticalAlignment.Center,
                HorizontalContentAlignment = System.Windows.HorizontalAlignment.Left,
                Content = _objForm,
                Title = _TitleName,
            };
            win.ShowDialog();
        }

        /// <summary>
        /// In zoom mode, the account code is taken from the zoom box if the filter has none, and
        /// the year combo is reset to the stored year. Outside zoom, an empty stored year is filled
        /// from the combo.
        /// </summary>
        private void PrintClick()
        {
            bool _PrintBYZoomWinwo = false;
            if (isZoomWind)
            {
                _PrintBYZoomWinwo = true;
                if (string.IsNullOrWhiteSpace(objFilterOfGrid.OOWNCODE))
                {
                    objFilterOfGrid.OOWNCODE = txtAccCodeZoom.Text;
                }
                cboFinyear.Text = objFilterOfGrid.PreFinancialYear;
            }

            if (string.IsNullOrWhiteSpace(objFilterOfGrid.PreFinancialYear))
            {
                objFilterOfGrid.PreFinancialYear = cboFinyear.Text;
            }
            // Without a year in the combo no print window opens.
            if (!String.IsNullOrWhiteSpace(cboFinyear.Text))
            {
                List<GetSetupParameters> _listFinYears;
                // Keeps only the setup rows for the chosen year; this list goes to FinancePrint.
                _listFinYears = listFinyear.Where(p => p.CFaYear.Equals(cboFinyear.Text)).ToList();

                // FinancePrint receives this screen and later calls PrintStatement with the output
                // the user chose.
                objFinPrint = new FinancePrint(this, _PrintBYZoomWinwo, "PPT-000002", txtAccCode.Text, cboFinyear.Text, _listFinYears, WhatsAppCall);
                
                objFinPrint.Title = "Financial Statement Print";
                objFinPrint.AnimationType = WindowAnimationType.Both;
                objFinPrint.cboSendOutputto.IsEnabled = true;
                objFinPrint.cboSendOutputto.Focus();
                objFinPrint.ShowDialog();
            }
        }

        /// <summary>
        /// Called by FinancePrint with the output chosen there: the report service names the
        /// statement files for the grid filter, and ShowReport sends them to that output.
        /// </summary>
        public void PrintStatement(string OptType, bool chkSingleLine, bool blwhatsappcall)
        {
            // IsLoading is cleared in the completion handler whatever the outcome.
            this.IsLoading = true;
            // As for the e-mail, the registration numbers follow the current exchange selection.
            objFilterCriteria.SebiNumber = CreateSebiNo();
            objReport = ServiceFactory.CreateMyReportsClient();
            // The handler is attached to a fresh client on each call, so each print request gets
            // one callback.
            objReport.GetFinancialReportNameCompleted += (s, e) =>
            {
                this.IsLoading = false;
                // ShowReport runs only when DeCompressor.ErrorHandle returns true and the service
                // returned at least one name.
                if (DeCompressor.ErrorHandle(e.Error) && e.Result != null && e.Result.Count > 0)
                    ShowReport(e.Result, objFilterOfGrid, objFilterCriteria, objFilterOfGrid.StartDate, objFilterOfGrid.EndDate, chkSingleLine, OptType, e._ClientDet, blwhatsappcall);
            };
            objReport.GetFinancialReportNameAsync(objFilterCriteria, objFilterOfGrid, IsLedgerTableUsed, OptType);
        }

       
        /// <summary>
        /// Space opens the lookup popup when it is closed and closes it when it is open; other keys
        /// are ignored. The sender must be a MyLookUp, or the cast throws.
        /// </summary>
        private void LookUpKeyDown(object sender, KeyEventArgs e)
        {
            MyLookUp _comboBox = (MyLookUp)sender;

            if (e.Key == Key.Space)
                if (_comboBox.IsPopupOpen)
                    _comboBox.IsPopupOpen = false;
                else
                    _comboBox.IsPopupOpen = true;
        }
        /// <summary>
        /// The same Space toggle as LookUpKeyDown, for ComboBoxEdit senders.
        /// </summary>
        private void ComboKeyDown(object sender, KeyEventArgs e)
        {
            ComboBoxEdit _comboBox = (ComboBoxEdit)sender;

            if (e.Key == Key.Space)
                if (_comboBox.IsPopupOpen)
                    _comboBox.IsPopupOpen = false;
                else
                    _comboBox.IsPopupOpen = true;
        }

        /// <summary>
        /// Builds lines of the form "Exchange: CODE SEBI Regn #: NUMBER". Each code is padded or
        /// cut to 4 characters and each number to 20, so the columns line up. For example, "NSE"
        /// becomes "NSE " followed by a 20-character number field.
        /// </summary>
        private string CreateSebiNo()
        {
            string _wholeSEBIRegNo = string.Empty;
            if (objFilterCriteria.EntireExchange == 0)
            
                if (objFilterCriteria.ExchangeName.Contains(';'))
                {
                    string[] _exchangeDetails = objFilterCriteria.ExchangeName.Split(';');

                    // For a name such as "NSE;..." only the part before the first ';' is used as
                    // the code.
                    string EXCODE = _exchangeDetails[0];

                    var _SEBIRegNo = listExchange.Where(p => p.CODE.Equals(EXCODE));
                    getExchangemaster _Exchange = _SEBIRegNo.First();
                    if (_Exchange == null)
                        _Exchange = new getExchangemaster();


                    _wholeSEBIRegNo = _wholeSEBIRegNo + string.Format("Exchange: {0} SEBI Regn #: {1}  ", EXCODE.PadRight(4).Substring(0, 4), Convert.ToString(_Exchange.SEBINO).PadRight(20).Substring(0, 20));
                }
                else
                {
                    // Without ';' the whole exchange name is the code. If no exchange has that
                    // code, the number part is empty.
                    var _SEBIRegNo = listExchange.Where(p => p.CODE.Equals(objFilterCriteria.ExchangeName));
                    string _strSEBIRegNo1 = "";

                    if (_SEBIRegNo != null)
                    {
                        getExchangemaster _Exchange = _SEBIRegNo.FirstOrDefault();
                        if (_Exchange != null)
                            _strSEBIRegNo1 = Convert.ToString(_Exchange.SEBINO).PadRight(20).Substring(0, 20);
                    }


                    _wholeSEBIRegNo = _wholeSEBIRegNo + string.Format("Exchange: {0} SEBI Regn #: {1}  ", objFilterCriteria.ExchangeName.PadRight(4).Substring(0, 4), _strSEBIRegNo1);
                }
            else
            {
                int count = 0;
                // With the entire exchange option on, EntireOperation 1 lists every exchange.
                // Otherwise only the exchanges whose OPERATION equals the selected operation are
                // listed.
                if (objFilterCriteria.EntireOperation == 1 && listExchange != null)

                {
                    foreach (var ex in listExchange)
                    {
                        getExchangemaster _Exchange = ex;
                        count = count + 1;
                        _wholeSEBIRegNo = _wholeSEBIRegNo + string.Format("Exchange: {0} SEBI Regn #: {1}  ", _Exchange.CODE.PadRight(4).Substring(0, 4), string.IsNullOrWhiteSpace(_Exchange.SEBINO) ? string.Empty : _Exchange.SEBINO.PadRight(20).Substring(0, 20));

                        if (count == 3)
                            count = 0;
                        // Each entry ends with a newline, so every exchange is on its own line.
                        _wholeSEBIRegNo = _wholeSEBIRegNo + System.Environment.NewLine;
                    }
                }
                else
                {
                    List<getExchangemaster> _SEBIRegNo = listExchange.Where(p => p.OPERATION.Equals(objFilterCriteria.OperationName)).ToList();
                    foreach (var ex in _SEBIRegNo)
                    {
                        getExchangemaster _Exchange = ex;
                        count = count + 1;
                        _wholeSEBIRegNo = _wholeSEBIRegNo + string.Format("Exchange: {0} SEBI Regn #: {1}  ", _Exchange.CODE.PadRight(4).Substring(0, 4), string.IsNullOrWhiteSpace(_Exchange.SEBINO) ? string.Empty : _Exchange.SEBINO.PadRight(20).Substring(0, 20));

                        if (count == 3)
                            count = 0;
                        _wholeSEBIRegNo = _wholeSEBIRegNo + System.Environment.NewLine;
                    }
                    _SEBIRegNo = null;
                }
            }
            return _wholeSEBIRegNo;
        }



        /// <summary>
        /// Tab 0 is kept. The contents of tabs 1 onward are disposed and detached, unless they are
        /// a FinanceScreen. Every one of those tabs is then removed.
        /// </summary>
        public void ClearZoomWindows()
        {
            if (TabControl.Items.Count > 1)
            {
                int i = TabControl.Items.Count;
                for (int j = 1; j < i; j++)
                {
                    DevExpress.Xpf.Core.DXTabItem _tabItem = (DevExpress.Xpf.Core.DXTabItem)TabControl.Items[j];
                    if (_tabItem != null)
                    {
                        BaseControl _BCtrl = ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[j]).Content as BaseControl;
                        if (_BCtrl != null)
                            if (_BCtrl.GetType().Name != "FinanceScreen")
                            {
                                _BCtrl.Dispose();
                                _tabItem.Content = null;
                            }
                    }
                }
                // Removing from the last index down keeps the lower indices valid while items are
                // removed.
                for (int j = i - 1; j > 0; j--)
                {
                    TabControl.Items.RemoveAt(j);
                }
            }
        }

        private Color getColur(string lcColor)
        {
            // Colour text is expected as "R,G,B"; with fewer than three parts the result is
            // all-zero. A parsed R,G,B colour is fully opaque.
            string[] _rgb = lcColor.Split(',');
            // Each part goes through Convert.ToByte, so text that is not numeric or lies outside
            // 0–255 throws. For example, "255,0,0" gives opaque red.
            if (_rgb.Length > 2)
                return Color.FromArgb(255, Convert.ToByte(_rgb[0]), Convert.ToByte(_rgb[1]), Convert.ToByte(_rgb[2]));
            else
                return Color.FromArgb(0, 0, 0, 0);
        }

        /// <summary>
        /// Builds a grid FormatCondition that colours the field's text with the parsed colour when
        /// the expression holds. A colour string with fewer than three parts gives a transparent
        /// foreground.
        /// </summary>
        private FormatCondition getFormatCond(string Fieldname, string Expression, string Colour)
        {
            FormatCondition _fCond = new FormatCondition();
            _fCond.FieldName = Fieldname;
            _fCond.Expression = Expression;
            DevExpress.Xpf.Core.ConditionalFormatting.Format fmt = new DevExpress.Xpf.Core.ConditionalFormatting.Format();
            fmt.Foreground = new SolidColorBrush(getColur(Colour));
            _fCond.Format = fmt;
            return _fCond;
        }
    }
}
