/*
 * Handles the events of a financial statement screen. Double-clicking a statement row, or pressing
 * F9 on it, opens a detail tab chosen by the row's exchange and voucher prefix. Combo, check box
 * and pager events refresh the filter lists and move between accounts. Branch, family, sub group,
 * introducer and dealer lists are fetched asynchronously through a main reports client: the
 * completion handler is attached before each call and detached when it fires, and the reply's
 * UserState picks which cached list is filled before the criteria combos are rebound. Account code
 * edits build an OOWNCODE condition, with single quotes doubled, for ExcuteQuery. The lZoomDtls
 * flag, set on any zoom, stops the query filter check box's Loaded handler from running
 * DefaultTask.
 */
using System;
using System.Windows;
using System.Collections.Generic;
using DevExpress.Xpf.Core;
using System.Linq;
using Model;
using DevExpress.Xpf.Accordion;
using FenraTo.MainReportProxy;
using System.Reflection;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using AppControls;
using System.Windows.Input;
using System.Data;
using DevExpress.Xpf.Ribbon;
using DevExpress.Mvvm;
using FenraTo.MainReport;
using FenraTo.MainReport.DebitCreditNote;
using FenraTo.DayToDay.CBPayment;
using FenraTo.DayToDay.CBReceipt;
using FenraTo.DayToDay;
using DevExpress.Xpf.Layout.Core;
using FenraTo.AddonProxy;

namespace FenraTo.MainReports
{
    public partial class FinanceScreen : BaseControl, IBaseControl
    {
        #region Events

        /// <summary>
        /// Opens the focused row's voucher or bill in a new tab. The zooming permission is checked
        /// before anything else, and an invalid focused row handle returns without a message.
        /// </summary>
        private void dgvFinancialStatement_RowDoubleClick(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
        {
            if (!CurrentCompany.AllowZooming)
            {
                MessageHelper.Show("Zooming has been disabled in profile setting");
                return;
            }
            if (!gridFinanceStatement.IsValidRowHandle(dgvFinancialStatement.FocusedRowHandle)) return;
            // chkQueryFilter_Loaded reads this flag and skips DefaultTask while it is true.
            lZoomDtls = true;
            Model.FinancialStatementEntity _objSinlgeLane = (Model.FinancialStatementEntity)gridFinanceStatement.SelectedItem;
              string scrName = " ";
            // Maps the voucher prefix to a view title: PY gives the payment view, RE the receipt
            // view and JV the JV view, and any other prefix, including OP, gives the bill view.
            // For example, "RE0042" yields "Cash/Bank Receipt View". The title is used in the
            // history text and in the NSDL/CDSL tab header.
            if (_objSinlgeLane.ExchangeName == "NSDL" || _objSinlgeLane.ExchangeName == "CDSL")
                scrName = _objSinlgeLane.Voucher.StartsWith("PY") ? "Cash/Bank Payment View" : _objSinlgeLane.Voucher.StartsWith("RE") ? "Cash/Bank Receipt View" : _objSinlgeLane.Voucher.StartsWith("JV") ? "Cash/Bank JV View" : "Cash/Bank Bill View";
            else
                scrName = _objSinlgeLane.Voucher.StartsWith("PY") ? "Cash/Bank Payment View" : _objSinlgeLane.Voucher.StartsWith("RE") ? "Cash/Bank Receipt View" : _objSinlgeLane.Voucher.StartsWith("JV") ? "Cash/Bank JV View" : "Cash/Bank Bill View";

                // Sends the option history entry without waiting for a reply. Trim is called on
                // objFilterOfGrid.OOWNCODE, so the filter and its code must be set when a row is
                // zoomed.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MainReport", "Main Report - Financial statement - Normal Ledger - Zoom Click - " + scrName + " for A/C Code : " + objFilterOfGrid.OOWNCODE.Trim() + " Start Date: " + objFilterOfGrid.StartDate.ToString("dd/MM/yyyy") + " End Date : " + objFilterOfGrid.EndDate.ToString("dd/MM/yyyy"), 1903);

            DXTabItem _objTabItem = new DXTabItem();
            // NSDL and CDSL rows skip the prefix dispatch below and always open NSDLFinanceZoom.
            // They pass the financial year combo text as it stands, with no fallback to the
            // company year, and take the client name from txtAccName.
            if (_objSinlgeLane.ExchangeName == "NSDL" || _objSinlgeLane.ExchangeName == "CDSL")
            {
                string finyear = cboFinyear.Text;
                string voucher = _objSinlgeLane.Voucher;
                string clientcode = _objSinlgeLane.ClientCode;
                string exchange = _objSinlgeLane.ExchangeName;
                string clientname = txtAccName.Text;
                DateTime entrydate = _objSinlgeLane.EntryDate;
                NSDLFinanceZoom _objNSDLReceipt = new NSDLFinanceZoom(exchange, finyear, voucher, clientcode, clientname, entrydate);
                AddTabItem(_objNSDLReceipt, string.Format("{0} - " + scrName, TitleHint));
                return;
            }
            else
            {
                // Payment vouchers open a payment entry for that voucher. The financial year falls
                // back to CurrentCompany.FinancialYear when the combo is blank.
                if (_objSinlgeLane.Voucher.StartsWith("PY"))
                {
                    CBPayManualEntry _objCbPayManualEntry = new CBPayManualEntry(_objSinlgeLane.Voucher, string.IsNullOrWhiteSpace(cboFinyear.Text) ? CurrentCompany.FinancialYear : cboFinyear.Text);
                    // On a dashboard the opened screen starts with its selection criteria
                    // collapsed.
                    if (IsDashBoard) _objCbPayManualEntry.CollapseSelecionCriteria = true;
                    // When the opened entry asks to print, a voucher printout tab covers its first
                    // to last saved voucher. The lambda reads dtFrom, dtTo and cboFinyear when the
                    // event fires, so it uses the dates shown at that moment, not those present at
                    // zoom time.
                    _objCbPayManualEntry.OpenPrintWindow += (s1, e1) =>
                    {
                        DebitCreditNote d = new DebitCreditNote("VoucherPri492Zoom", ((CBPayManualEntry)s1).FirstSavedVoucher,
                            ((CBPayManualEntry)s1).LastSavedVoucher, dtFrom.DateTime.ToString("dd/MM/yyyy"),
                            dtTo.DateTime.ToString("dd/MM/yyyy"), cboFinyear.Text);
                        AddTabItem(d, "Cash / Bank Payments Voucher Printout");
                    };
                    _objCbPayManualEntry.Width = 1300;
                    AddTabItem(_objCbPayManualEntry, string.Format("{0} - Cash/Bank Payment View", TitleHint));
                    return;
                }
                else if (_objSinlgeLane.Voucher.StartsWith("RE"))
                {
                    // Receipt vouchers follow the same pattern as payments, with their own
                    // printout option name and tab title.
                    CBManualEntry _objCBManageEntry = new CBManualEntry(_objSinlgeLane.Voucher, string.IsNullOrWhiteSpace(cboFinyear.Text) ? CurrentCompany.FinancialYear : cboFinyear.Text);
                    if (IsDashBoard) _objCBManageEntry.CollapseSelecionCriteria = true;
                    _objCBManageEntry.OpenPrintWindow += (s1, e1) =>
                    {
                        DebitCreditNote d = new DebitCreditNote("VoucherPri490Zoom", ((CBManualEntry)s1).FirstSavedVoucher,
                            ((CBManualEntry)s1).LastSavedVoucher, dtFrom.DateTime.ToString("dd/MM/yyyy"),
                            dtTo.DateTime.ToString("dd/MM/yyyy"), cboFinyear.Text);
                        AddTabItem(d, "Cash / Bank Receipt Voucher Printout");
                    };
                    _objCBManageEntry.Width = 1300;
                    AddTabItem(_objCBManageEntry, string.Format("{0} - Cash/Bank Receipt View", TitleHint));
                    return;
                }
                else if (_objSinlgeLane.Voucher.StartsWith("JV"))
                {
                    // Journal vouchers also pass the row's settlement, converted with
                    // Convert.ToInt32, so the settlement must hold an integer value.
                    JVManualEntry _objJVManageEntry = new JVManualEntry(_objSinlgeLane.Voucher, Convert.ToInt32(_objSinlgeLane.Settlement), string.IsNullOrWhiteSpace(cboFinyear.Text) ? CurrentCompany.FinancialYear : cboFinyear.Text);
                    if (IsDashBoard) _objJVManageEntry.CollapseSelecionCriteria = true;
                    _objJVManageEntry.OpenPrintWindow += (s1, e1) =>
                    {
                        DebitCreditNote d = new DebitCreditNote("VoucherPri494Zoom", ((JVManualEntry)s1).FirstSavedVoucher,
                            ((JVManualEntry)s1).LastSavedVoucher, dtFrom.DateTime.ToString("dd/MM/yyyy"),
                            dtTo.DateTime.ToString("dd/MM/yyyy"), cboFinyear.Text);
                        AddTabItem(d, "Journal Voucher Printout");
                    };
                    _objJVManageEntry.Width = 1300;
                    AddTabItem(_objJVManageEntry, string.Format("{0} - Cash/Bank JV View", TitleHint));
                    return;
                }
                else if (!_objSinlgeLane.Voucher.StartsWith("OP") && !_objSinlgeLane.Voucher.StartsWith("JV"))
                {
                    if (!string.IsNullOrWhiteSpace(_objSinlgeLane.ClientCode))
                    {
                        List<getSettlementMaster> _listExchange = new List<getSettlementMaster>();

                        // Builds a single, pre-selected settlement entry from the row. EXCHGRPVal
                        // joins exchange, book type code and book type with commas; for example,
                        // "A", "01" and "Cash" give "A,01,Cash".
                        var x = new getSettlementMaster();
                        x.EXCHCODE = _objSinlgeLane.ExchangeName;
                        x.VALLAN = Convert.ToInt32(_objSinlgeLane.Settlement);
                        x.EXCHGRPValSelectedDetails = "";
                        x.GROUPCODE = _objSinlgeLane.BookTypeCode;
                        x.GROUPNAME = _objSinlgeLane.BookType;
                            x.EXCHGRPVal = _objSinlgeLane.ExchangeName + "," + _objSinlgeLane.BookTypeCode + "," + _objSinlgeLane.BookType;
                        x.NSelect = true;
                        _listExchange.Add(x);

                        // objFilterOfGrid is this screen's own filter object and is also handed to
                        // ClientBill as its DataContext, so this sorting change stays on the
                        // filter this screen uses.
                        objFilterOfGrid.SortingBy = "Alphabetical";
                        ClientBill _objClientBill = new ClientBill("MainReport513", _listExchange, objFilterOfGrid, objFilterCriteria, _listAccounts,
                            true, tlStockexchange, string.IsNullOrWhiteSpace(cboFinyear.Text) ? CurrentCompany.FinancialYear : cboFinyear.Text);
                        if (IsDashBoard) _objClientBill.CollapseSelecionCriteria = true;
                        _objClientBill.objClientBillFilterCriteria = new NotionalPrfLossFilterCriteria();
                        // Swaps the bill screen's account field: the txtAccCode lookup is hidden
                        // and the ctxtAccCode text box is shown and filled below.
                        _objClientBill.txtAccCode.Visibility = Visibility.Hidden;
                        _objClientBill.ctxtAccCode.Visibility = Visibility.Visible;

                        // Uses the filter's account code, or the zoom code box when the filter
                        // code is blank. The same value is copied into the bill filter criteria on
                        // the next line.
                        _objClientBill.ctxtAccCode.Text = string.IsNullOrWhiteSpace(objFilterOfGrid.OOWNCODE) ? txtAccCodeZoom.Text : objFilterOfGrid.OOWNCODE;
                        _objClientBill.objClientBillFilterCriteria.OOWNCODE = string.IsNullOrWhiteSpace(objFilterOfGrid.OOWNCODE) ? txtAccCodeZoom.Text : objFilterOfGrid.OOWNCODE;
                        _objClientBill.objClientBillFilterCriteria.FIBSACCT = objFilterOfGrid.FIBSACCT;
                        _objClientBill.objClientBillFilterCriteria.tnProductcode = _objSinlgeLane.Product;
                        _objClientBill.objClientBillFilterCriteria.preFinancialyear = string.IsNullOrWhiteSpace(cboFinyear.Text) ? CurrentCompany.FinancialYear : cboFinyear.Text;
                        _objClientBill.txtAccName.Text = objFilterOfGrid.FIBSACCT;
                        _objClientBill.DataContext = objFilterOfGrid;
                        _objClientBill._listGetClientBillEntity = new List<GetClientBill>();

                        // The row's transaction date goes through Convert.ToDateTime and is set
                        // both in the bill criteria and in the bill screen's date editor.
                        _objClientBill.objClientBillFilterCriteria.TransactionDate = Convert.ToDateTime(_objSinlgeLane.TransactionDate);

                        _objClientBill.dtTransaction.EditValue = Convert.ToDateTime(_objSinlgeLane.TransactionDate);
                        AddTabItem(_objClientBill, string.Format("{0} - Cash/Bank Bill View", TitleHint));

                    }
                }
            }
        }
        #endregion Events

        #region Instance

        #region SelectionChanged

        /// <summary>
        /// Stores the check box from sender, runs DefaultTask once, then detaches itself so later
        /// Loaded events do not repeat the setup. While lZoomDtls is true, nothing runs and the
        /// handler stays attached.
        /// </summary>
        private void chkQueryFilter_Loaded(object sender, RoutedEventArgs e)
        {
            if (!lZoomDtls)
            {
                chkQueryFilter = (CheckEdit)sender;
                DefaultTask();
                this.chkQueryFilter.Loaded -= new RoutedEventHandler(chkQueryFilter_Loaded);
            }
        }

        /// <summary>
        /// Ignored while the screen is closing. The "Branch" user state sends the reply to the
        /// branch branch of the completion handler.
        /// </summary>
        private void chkEntireBranch_Checked(object sender, RoutedEventArgs e)
        {
            if (isClosing) return;
            IsLoading = true;
            // Each request replaces objMainReport with a new client and attaches the completion
            // handler to that client.
            objMainReport = ServiceFactory.CreateMainReportsClient();
            objMainReport.getSelctDetailsCompleted += new EventHandler<getSelctDetailsCompletedEventArgs>(objMainReport_getSelctDetailsCompleted);
            objMainReport.getSelctDetailsAsync("Branch", "Branch");
        }

        private void cboCriteriaType_SelectedIndexChanged_1(object sender, RoutedEventArgs e)
        {
            // Requests a list only when the cache for the chosen criteria type is still null;
            // otherwise the cached list is bound at once. Sub group text has its spaces removed
            // before comparison, so "Sub Group" matches the SubGroup name.
            if (cboFamilyCriteriaType.Text == Convert.ToString(ClientCriteria.Family) && listFamily == null
             || cboFamilyCriteriaType.Text.Replace(" ", "") == Convert.ToString(ClientCriteria.SubGroup) && listSubFamily == null
             || cboFamilyCriteriaType.Text == Convert.ToString(ClientCriteria.Introducer) && listIntroducer == null
             || cboFamilyCriteriaType.Text == Convert.ToString(ClientCriteria.Dealer) && listDealer == null)
            {
                IsLoading = true;
                objMainReport = ServiceFactory.CreateMainReportsClient();
                objMainReport.getSelctDetailsCompleted += new EventHandler<getSelctDetailsCompletedEventArgs>(objMainReport_getSelctDetailsCompleted);
                // The combo text is passed both as the request argument and as the user state. The
                // completion handler compares that state to "Family", "Sub Group", "Introducer"
                // and "Dealer" as written.
                objMainReport.getSelctDetailsAsync(cboFamilyCriteriaType.Text, cboFamilyCriteriaType.Text);
            }
            else
            {
                SetCriCombo();
            }
        }
        /// <summary>
        /// Binds the start and end code combos to the same sequence of the selected list, ordered
        /// by FIBSACCT, and clears both for any other type. The list for the selected type must
        /// already be loaded, because OrderBy is called on it directly.
        /// </summary>
        private void SetCriCombo()
        {
            if (cboFamilyCriteriaType.Text == Convert.ToString(ClientCriteria.Family))
            {
                cboStartCode.ItemsSource = cboEndCode.ItemsSource = listFamily.OrderBy(p => p.FIBSACCT);
            }
            else if (cboFamilyCriteriaType.Text.Replace(" ", "") == Convert.ToString(ClientCriteria.SubGroup))
            {
                cboEndCode.ItemsSource = cboStartCode.ItemsSource = listSubFamily.OrderBy(p => p.FIBSACCT);
            }

            else if (cboFamilyCriteriaType.Text == Convert.ToString(ClientCriteria.Introducer))
            {
                cboEndCode.ItemsSource = cboStartCode.ItemsSource = listIntroducer.OrderBy(p => p.FIBSACCT);
            }
            else if (cboFamilyCriteriaType.Text == Convert.ToString(ClientCriteria.Dealer))
            {
                cboStartCode.ItemsSource = cboEndCode.ItemsSource = listDealer.OrderBy(p => p.FIBSACCT);
            }
            else
            {
                cboStartCode.ItemsSource = null;
                cboEndCode.ItemsSource = null;
            }

        }


        void objMainReport_getSelctDetailsCompleted(object sender, getSelctDetailsCompletedEventArgs e)
        {
            // Drops replies that arrive after the client was cleared or while the screen is
            // closing.
            if (objMainReport == null || isClosing) return;
            // Detaches the handler so a later request on a client does not run it twice.
            objMainReport.getSelctDetailsCompleted -= new EventHandler<getSelctDetailsCompletedEventArgs>(objMainReport_getSelctDetailsCompleted);
            List<Model.ListContainer> _objListContainer = null;
            IsLoading = false;
            // Processes the reply only when both the error check and the decompression succeed.
            // The first container item carries the compressed list.
            if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, out _objListContainer))
            {
                string _objstate = e.UserState.ToString();
                if (_objstate == "Branch")
                {
                    listBranch = new List<GetBranchMaster>();
                    listBranch = DeCompressor.Execute<List<Model.GetBranchMaster>>(_objListContainer[0].ListItem);
                    // The lookup shows the branches sorted by BRANCHCODE but selects the first
                    // item in returned order, which can differ from the first row displayed.
                    if (leBranch != null && listBranch != null && listBranch.Count > 0)
                    {
                        leBranch.ItemsSource = listBranch.OrderBy(p => p.BRANCHCODE);
                        leBranch.SelectedItem = listBranch.First();
                        leBranch.Text = listBranch.FirstOrDefault().BRANCHCODE;
                    }
                }
                else
                {
                    // Replies for the four criteria types each fill their own cache, and a reply
                    // with any other state fills nothing.
                    if (_objstate == "Family")
                    {
                        listFamily = new List<GetFamilyMaster>();
                        listFamily = DeCompressor.Execute<List<Model.GetFamilyMaster>>(_objListContainer[0].ListItem);


                    }
                    else if (_objstate == "Sub Group")
                    {
                        listSubFamily = new List<GetSubfamily>();
                        listSubFamily = DeCompressor.Execute<List<Model.GetSubfamily>>(_objListContainer[0].ListItem);

                    }
                    else if (_objstate == "Introducer")
                    {
                        listIntroducer = new List<GetIntroducerMaster>();
                        listIntroducer = DeCompressor.Execute<List<Model.GetIntroducerMaster>>(_objListContainer[0].ListItem);
                    }
                    else if (_objstate == "Dealer")
                    {
                        listDealer = new List<GetDealerMaster>();
                        listDealer = DeCompressor.Execute<List<Model.GetDealerMaster>>(_objListContainer[0].ListItem);

                    }

                    // SetCriCombo rebinds from the combo's current text, not from the reply state,
                    // so it follows whatever type is selected when the reply arrives.
                    SetCriCombo();
                }
            }
        }



        private void cboSorting_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            SortAccountList();
        }

        /// <summary>
        /// Copies the matching year's start and end dates into the filter. The combo text must
        /// match a CFaYear in listFinyear, because res[0] is read without a count check.
        /// </summary>
        private void cboFinyear_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(cboFinyear.Text))
            {
                var res = listFinyear.Where(p => p.CFaYear.Equals(cboFinyear.Text)).ToList(); ;
                if (objFilterOfGrid != null)
                {
                    objFilterOfGrid.PreFinancialYear = cboFinyear.Text;
                    objFilterOfGrid.StartDate = res[0].DFinancialStartDate;
                    objFilterOfGrid.EndDate = res[0].DFinancialEndDate;
                }
            }
        }


        /// <summary>
        /// Only applies when more than one account is loaded. The selected account's RECORDNUMBER
        /// becomes the current record, and the pager index is set only when it differs from that
        /// record.
        /// </summary>
        private void txtAccCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (_listAccounts != null && _listAccounts.Count > 1 && txtAccCode.SelectedItem != null)
            {
                getClientlisttable _objClientCodeDetail = (getClientlisttable)txtAccCode.SelectedItem;
                CurrentRecordNumber = _objClientCodeDetail.RECORDNUMBER;
                if (CurrentRecordNumber != navCrud.ActiveIndex) navCrud.ActiveIndex = CurrentRecordNumber;
                SetControlAccCounter(CurrentRecordNumber);

            }
        }
        /// <summary>
        /// In the single-account case, re-queries when the typed code differs from the selected
        /// account's OOWNCODE.
        /// </summary>
        private void txtAccCode_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                if (_listAccounts != null && _listAccounts.Count == 1)
                {

                    getClientlisttable _objClientCodeDetail = (getClientlisttable)txtAccCode.SelectedItem;
                    if (_objClientCodeDetail != null)
                    {
                        System.Windows.Controls.TextBox txt = (System.Windows.Controls.TextBox)e.OriginalSource;
                        if (txt.Text != _objClientCodeDetail.OOWNCODE)
                        {
                            IsLoading = true;
                            // Doubles single quotes before embedding the code, so O'K becomes O''K
                            // inside the condition.
                            string strCondtion = string.Format(" and Ldfibs.OOWNCODE ='{0}' ", (txt.Text ?? string.Empty).Replace("'", "''"));
                            ExcuteQuery(true, strCondtion);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Any failure clears the loading state and is written to the error log rather than
                // rethrown.
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

            }
        }

        /// <summary>
        /// Runs a query for the zoom code box whenever it holds text when it loses focus.
        /// </summary>
        private void txtAccCodeZoom_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                if (!string.IsNullOrWhiteSpace(txtAccCodeZoom.Text))
                {
                    // Marks the zoom window for every option name except "brfinasip1903".
                    if (OptionName != "brfinasip1903") isZoomWind = true;
                    IsLoading = true;
                    string strCondtion = string.Format(" and Ldfibs.OOWNCODE ='{0}' ", txtAccCodeZoom.Text.Replace("'", "''"));
                    if (objFilterOfGrid != null)
                    {
                        // Clears strMain and strSub so the query uses only the account condition
                        // built above.
                        objFilterOfGrid.strMain = string.Empty;
                        objFilterOfGrid.strSub = string.Empty;
                    }
                    ExcuteQuery(true, strCondtion);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion SelectionChanged

        #region Lost Focus


        private void cboSorting_LostFocus(object sender, RoutedEventArgs e)
        {
            // Queues the focus change on the dispatcher so it runs after the current lost-focus
            // handling has finished.
            MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() =>
            {
                this.cboCriteriaType.Focus();
            }));
        }
        #endregion Lost Focus

        #region Paging

        /// <summary>
        /// Moves the account counter to the pager's new index and reloads the grid unless
        /// lSearchDone is set.
        /// </summary>
        private void navCrud_PagerIndexChanged(object sender, int e)
        {
            CurrentRecordNumber = e;
            SetControlAccCounter(CurrentRecordNumber);
            if (!lSearchDone)
            {
                FillGridData();
            }
        }
        #endregion


        #endregion Instance

        private void chkQueryFilter_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // chkQueryFilter is assigned in its Loaded handler, so edit events raised before that
            // are ignored.
            if (chkQueryFilter != null) EnableQueryFilterCriteria(Convert.ToBoolean(chkQueryFilter.IsChecked));
        }

        private void leBranch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Delegates the branch selection to DataSelection, passing leBranch as both arguments
            // together with the cached branch list. Marking the event handled stops further
            // processing of the close.
            DataSelection.leBranchPopupClosed(leBranch, leBranch, listBranch);
            e.Handled = true;
        }

        private void leBranch_KeyDown(object sender, KeyEventArgs e)
        {
            // The space key opens the branch popup.
            if (e.Key == Key.Space)
            {
                leBranch.ShowPopup();

            }
        }

        /// <summary>
        /// F9 opens payment and receipt vouchers. JV rows open nothing. For bill rows a settlement
        /// entry is built but no screen is opened. The zooming check runs only for F9, before the
        /// row is read.
        /// </summary>
        private void gridFinanceStatement_KeyUp(object sender, KeyEventArgs e)
        {
            if (e.Key.Equals(Key.F9) && !CurrentCompany.AllowZooming)
            {
                MessageHelper.Show("Zooming has been disabled in profile setting");
                return;
            }
            if (e.Key.Equals(Key.F9))
            {
                if (!gridFinanceStatement.IsValidRowHandle(dgvFinancialStatement.FocusedRowHandle)) return;
                lZoomDtls = true;
                Model.FinancialStatementEntity _objSinlgeLane = (Model.FinancialStatementEntity)gridFinanceStatement.SelectedItem;

                DXTabItem _objTabItem = new DXTabItem();
                // Unlike the double-click path, F9 has no NSDL/CDSL branch, no dashboard collapse
                // and no print handler.
                if (_objSinlgeLane.Voucher.StartsWith("PY"))
                {
                    CBPayManualEntry _objCbPayManualEntry = new CBPayManualEntry(_objSinlgeLane.Voucher, string.IsNullOrWhiteSpace(cboFinyear.Text) ? CurrentCompany.FinancialYear : cboFinyear.Text);
                    _objCbPayManualEntry.Width = 1300;
                    AddTabItem(_objCbPayManualEntry, string.Format("{0} - Cash/Bank Payment View", TitleHint));
                    return;
                }
                else if (_objSinlgeLane.Voucher.StartsWith("RE"))
                {
                    CBManualEntry _objCBManageEntry = new CBManualEntry(_objSinlgeLane.Voucher, string.IsNullOrWhiteSpace(cboFinyear.Text) ? CurrentCompany.FinancialYear : cboFinyear.Text);
                    _objCBManageEntry.Width = 1300;
                    AddTabItem(_objCBManageEntry, string.Format("{0} - Cash/Bank Receipt View", TitleHint));
                    return;
                }
                else if (_objSinlgeLane.Voucher.StartsWith("JV"))
                {
                    return;
                }
                else if (!_objSinlgeLane.Voucher.StartsWith("OP") && !_objSinlgeLane.Voucher.StartsWith("JV"))
                {
                    if (!string.IsNullOrWhiteSpace(_objSinlgeLane.ClientCode))
                    {


                        List<getSettlementMaster> _listExchange = new List<getSettlementMaster>();
                        _listExchange.Add(new getSettlementMaster()
                        {
                            EXCHCODE = _objSinlgeLane.ExchangeName,
                            VALLAN = Convert.ToInt32(_objSinlgeLane.Settlement),
                            EXCHGRPValSelectedDetails = "",
                            GROUPCODE = _objSinlgeLane.BookTypeCode,
                            GROUPNAME = _objSinlgeLane.BookType,
                            EXCHGRPVal = _objSinlgeLane.ExchangeName + "," + _objSinlgeLane.BookTypeCode + "," + _objSinlgeLane.BookType,
                            NSelect = true
                        });

                    }
                }
            }
        }

        public string GetTitle()
        {
            // Returns the family-wise title only for option "brFamilyWise380", and the general
            // title for every other option.
            if (OptionName == "brFamilyWise380") return "Family wise Financial Statement "; else return "Financial Statement Details";
        }
        /// <summary>
        /// The account code lookup is the control that receives default focus.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl { get { return this.txtAccCode; } }
    }
}
