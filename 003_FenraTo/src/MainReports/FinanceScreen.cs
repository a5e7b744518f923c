/*
 * Builds the financial-statement screen's filtering, totals and data loading for one account.
 * FillComboBox resets the screen's lists and requests selection data from the reports service.
 * FillGridData checks the chosen dates against the financial year and copies the on-screen
 * criteria into objFilterOfGrid. CallFinancialStatement then settles the query mode
 * (AngleSelection) and starts an asynchronous service call whose result arrives in a completion
 * handler. ApplyFilterForFinancial narrows the rows held in _listFinanceStatement by voucher type
 * and rebinds the grid with a running balance. CheckEnteredCode and LoadFirstRecord decide whether
 * an account change can be served from those rows or needs a new fetch.
 */
#region NameSpaces

using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Reflection;
using System.Windows.Threading;
using System.ServiceModel;

using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.LayoutControl;

using AppControls;
using Model;

#endregion

namespace FenraTo.MainReports
{
    public partial class FinanceScreen : BaseControl, IBaseControl
    {
        #region Execute Query

        /// <summary>
        /// Creates the filtered opening balance Entry in grid
        /// </summary>
        private void ApplyFilterForFinancial()
        {
            // Starts empty, so a null source list or criteria text that matches no case below
            // binds an empty grid.
            List<FinancialStatementEntity> _listNew = new List<FinancialStatementEntity>();
            if (_listFinanceStatement != null)
            {
                // Each case keys on the voucher prefix (JV, RE, PY, OPN) and, for bills, on
                // SpecialString "N" with non-empty book type, exchange and settlement.
                switch (cboCriteriaType.Text)
                {
                    case "Bills":
                        // The single & does not short-circuit, so every condition is evaluated for
                        // every row even after one has already failed.
                        _listNew = _listFinanceStatement.Where(p => !p.Voucher.StartsWith("JV") & !p.Voucher.StartsWith("RE") & !p.Voucher.StartsWith("PY") & p.SpecialString.Equals("N") & !p.BookType.Equals("") & !p.ExchangeName.Equals("") & !p.Settlement.Equals("")).ToList();
                        break;
                    case "Other than Bill":
                        // This is the only case that also admits OPN-prefixed rows; they stand
                        // beside the journal, receipt and payment rows.
                        _listNew = _listFinanceStatement.Where(p => p.Voucher.StartsWith("JV") || p.Voucher.StartsWith("RE") || p.Voucher.StartsWith("PY") || p.Voucher.StartsWith("OPN")).ToList();
                        break;
                    case "Receipt+Payment":
                        _listNew = _listFinanceStatement.Where(p => p.Voucher.StartsWith("RE") || p.Voucher.StartsWith("PY")).ToList();
                        break;
                    case "Payment+Journal":
                        _listNew = _listFinanceStatement.Where(p => p.Voucher.StartsWith("JV") || p.Voucher.StartsWith("PY")).ToList();
                        break;
                    case "Receipt+Journal":
                        _listNew = _listFinanceStatement.Where(p => p.Voucher.StartsWith("JV") || p.Voucher.StartsWith("RE")).ToList();
                        break;
                    case "Receipt+Bill":
                        // Because & binds tighter than ||, this reads as "any RE voucher, or a
                        // bill row that is not JV or PY"; the Payment+Bill and Journal+Bill cases
                        // follow the same shape.
                        _listNew = _listFinanceStatement.Where(p => p.Voucher.StartsWith("RE") || p.SpecialString.Equals("N") & !p.BookType.Equals("") & !p.ExchangeName.Equals("") & !p.Settlement.Equals("") &  !p.Voucher.StartsWith("JV") & !p.Voucher.StartsWith("PY")).ToList();

                        break;
                    case "Payment+Bill":
                        _listNew = _listFinanceStatement.Where(p => p.Voucher.StartsWith("PY") || p.SpecialString.Equals("N") & !p.BookType.Equals("") & !p.ExchangeName.Equals("") & !p.Settlement.Equals("") &  !p.Voucher.StartsWith("JV") & !p.Voucher.StartsWith("RE")).ToList();

                        break;
                    case "Journal+Bill":
                        // This case tests BookTypeCode where the other bill cases test BookType.
                        _listNew = _listFinanceStatement.Where(p => p.Voucher.StartsWith("JV") || p.SpecialString.Equals("N") & !p.BookTypeCode.Equals("") & !p.ExchangeName.Equals("") & !p.Settlement.Equals("") &  !p.Voucher.StartsWith("PY") & !p.Voucher.StartsWith("RE")).ToList();
                        
                        break;
                    case "Journal":
                        _listNew = _listFinanceStatement.Where(p => p.Voucher.StartsWith("JV")).ToList();
                        break;
                    case "Receipt":
                        _listNew = _listFinanceStatement.Where(p => p.Voucher.StartsWith("RE")).ToList();
                        break;
                    case "Payment":
                        _listNew = _listFinanceStatement.Where(p => p.Voucher.StartsWith("PY")).ToList();
                        break;
                    case "All":
                        // Builds a new list holding the same entity objects, so the FinalAmt
                        // values written below land on the rows of _listFinanceStatement too.
                        _listNew = _listFinanceStatement.Select(p => p).ToList();
                        break;
                    case "UnCleared Cheque":
                        // Uncleared and cleared cheques are receipts split on BankReco: exactly 0
                        // is uncleared and greater than 0 is cleared.
                        _listNew = _listFinanceStatement.Where(p => p.Voucher.StartsWith("RE") & p.BankReco == 0).ToList();
                        break;
                    case "Cleared Cheque":
                        _listNew = _listFinanceStatement.Where(p => p.Voucher.StartsWith("RE") & p.BankReco > 0).ToList();
                        break;
                    case "Clear Balance":
                        // && binds before ||, so every row that is neither PY nor RE is kept, and
                        // PY/RE rows are kept only when BankReco is non-zero.
                        _listNew = _listFinanceStatement.Where(p => p.BankReco != 0 && (p.Voucher.StartsWith("PY") || p.Voucher.StartsWith("RE")) || !(p.Voucher.StartsWith("PY") || p.Voucher.StartsWith("RE"))).ToList();
                        break;
                }
            }
            // Totals are worked out from the filtered rows before the running balance is written.
            CalculateOpeningTotal(_listNew);
            // Running balance carried down the rows in list order.
            double dblCredit = 0;
            foreach (var item in _listNew)
            {
                // Example: rows Dr 100 and then Cr 40 give FinalAmt 100 and then 60; an all-credit
                // list goes negative.
                dblCredit = dblCredit + (item.DrAmt - (item.CrAmt));
                item.FinalAmt =dblCredit;
            }
            // RefreshData makes the grid redraw with the new FinalAmt values.
            gridFinanceStatement.ItemsSource = _listNew;
            gridFinanceStatement.RefreshData();
            if (IsDashBoard && _listFinanceStatement != null)
            {
                // The row index comes from the unfiltered list's count, and the row is set as both
                // the selected and the current item.
                gridFinanceStatement.SelectedItem = gridFinanceStatement.CurrentItem = gridFinanceStatement.GetRow(_listFinanceStatement.Count - 1);
            }
            // Clears only the local reference; the grid still holds the list through ItemsSource.
            _listNew = null;
        }

        #endregion


        #region Private Methods

        /// <summary>
        /// IsTrue toggles the sorting, date and account-code editors together; FillGridData passes
        /// false while a query runs.
        /// </summary>
        private void EnableAccountControls(bool IsTrue)
        {
            cboSorting.IsEnabled = dtTo.IsEnabled = dtFrom.IsEnabled = txtAccCode.IsEnabled = IsTrue;
            // The ! is lifted over bool?, so only an explicitly unchecked box gives true; checked
            // or indeterminate leaves EnableExchange untouched.
            if (!chkEntireExchange.IsChecked ?? false)
            {
                objFilterCriteria.EnableExchange = true;
            }
        }

        /// <summary>
        /// Requires at least one entry, and only the first entry is read.
        /// </summary>
        private void SetClientcode(List<Model.getClientlisttable> listClientCode, bool _UpdateDate = true)
        {
            // The code and name go into objFilterOfGrid, the object later sent to the service,
            // while the internal code goes into objFilterCriteria.
            objFilterOfGrid.OOWNCODE = listClientCode[0].OOWNCODE;
            objFilterOfGrid.FIBSACCT = listClientCode[0].FIBSACCT;
            objFilterCriteria.InternalCode = listClientCode[0].CODE;
            tlStockexchange = listClientCode[0].StockExchange;

                // Rebinding the details layout makes the account code and name shown on screen
                // follow the new values.
                layAccDetails.DataContext = objFilterOfGrid;
            CurrentRecordNumber = listClientCode[0].RECORDNUMBER;
        }

        /// <summary>
        /// Fills all the filter related combo boxes
        /// </summary>
        private void FillComboBox()
        {
            try
            {
                // Every list is replaced before the service call, so earlier contents are dropped
                // even if the call fails.
                listFinancialSegments = new FinancialSegmentsList();
                _listFinanceStatement = new List<FinancialStatementEntity>();
                listFinancialCriteria = new FinancialCriteriaList();
                // The two criteria entries are added locally; the remaining lists stay empty here.
                listFinancialCriteria.Add(new FinancialCriteria() { Criteria = "Introducer" });
                listFinancialCriteria.Add(new FinancialCriteria() { Criteria = "Dealer" });
                listFinanceGridCriteria = new FinanceGridCriteriaList();
                listSorting = new FinancialSortingList();
                listFinyear = new List<GetSetupParameters>();
                // IsLoading stays set until the code that handles the service reply changes it.
                IsLoading = true;


                objMainReport = ServiceFactory.CreateMainReportsClient();
                // The handler is attached before the async call so the completion event cannot be
                // missed; null is the user-state argument.
                objMainReport.getSelectionDetailsCompleted += new EventHandler<MainReportProxy.getSelectionDetailsCompletedEventArgs>(objMainReport_getSelectionDetailsCompleted);
                objMainReport.getSelectionDetailsAsync(null);
                
            }
            catch (Exception exc)
            {
                // Errors are logged and swallowed, leaving the screen with the empty lists created
                // above.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message,exc.StackTrace,MethodBase.GetCurrentMethod().Name);
               
            }

        }


        private void leProduct_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Both checks guard against selection events fired before the criteria object exists
            // or after the selection is cleared.
            if (leProduct.SelectedItem != null && objFilterCriteria!=null)
                objFilterCriteria.ProductCode = (leProduct.SelectedItem as Model.ProductMaster).NPRODUCTCODE;
        }

        private void ShowEmptyTotals()
        {
            // With the "#,##0.00" format, each zero total shows as "0.00", and both amount types
            // are blank.
            laygrpAccDetails.DataContext = new Model.FinancialStatementTotals()
                                               {
                                                   DrAmtTotal = string.Format("{0:#,##0.00}", 0),
                                                   CrAmtTotal = string.Format("{0:#,##0.00}", 0),
                                                   AmtType = string.Empty,
                                                   FinalCrDrAmtTotal = string.Format("{0:#,##0.00}", 0),
                                                   OpeningCrDrAmtTotal = string.Format("{0:#,##0.00}", 0),
                                                   OpeningAmtType = string.Empty
                                               };
        }


        /// <summary>
        /// Calculates dr,cr and also opening cr/dr total amount by separating 'Opening total'
        /// with Final total (item.Voucher.Substring(0, 4) != "OPNG" will skip opening
        /// item.Voucher.Substring(0, 4) == "OPNG" will return only opening Dr/Cr
        /// </summary>
        /// <param name="_listFinanceStatement"></param>
        private void CalculateTotal(List<FinancialStatementEntity> _listFinanceStatement)
        {
            try
            {
                // Rows whose first four voucher characters are "OPNG" are opening balances and are
                // left out of the period debit and credit sums; a voucher shorter than four
                // characters makes Substring throw, which the catch logs.
                var dblDebit = _listFinanceStatement.Where(p => p.Voucher.Substring(0, 4) != "OPNG").Select(p => p.DrAmt).Sum();
                var dblCredit = _listFinanceStatement.Where(p => p.Voucher.Substring(0, 4) != "OPNG").Select(p => p.CrAmt).Sum();
                // Opening balance is signed debit minus credit, so an opening row of Cr 300
                // contributes -300.
                var dblOpeningAmt = _listFinanceStatement.Where(p => p.Voucher.Substring(0, 4) == "OPNG").Select(p => (p.CrAmt * -1) + (p.DrAmt)).Sum();

                // Each total is rounded to two places before the final figure is derived from
                // them.
                var dblTotDebitAmt = Math.Round(dblDebit, 2);
                var dblTotCreditAmt = Math.Round(dblCredit, 2);
                var dbTotOpeningAmt = Math.Round(dblOpeningAmt, 2);
                // Example: debit 1000, credit 250 and opening -300 give (1000 - 250) + (-300) =
                // 450, shown as "450.00 Dr".
                double dblFinalTotalAmt = (dblTotDebitAmt - dblTotCreditAmt) + dbTotOpeningAmt;

                // A positive figure is Dr, a negative one is Cr, and exactly zero leaves the type
                // blank.
                var tcAmtType = dblFinalTotalAmt > 0 ? "Dr" : dblFinalTotalAmt < 0 ? "Cr" : "";
                var tcOpeningAmtType = dbTotOpeningAmt > 0 ? "Dr" : dbTotOpeningAmt < 0 ? "Cr" : "";

                // Signed values are shown as absolute amounts followed by Dr or Cr, so the opening
                // of -300 shows as "300.00 Cr"; the debit total is shown as is, not through
                // Math.Abs.
                laygrpAccDetails.DataContext = new Model.FinancialStatementTotals()
                                                   {
                                                       DrAmtTotal = string.Format("{0:#,##0.00}", dblTotDebitAmt),
                                                       CrAmtTotal = string.Format("{0:#,##0.00}", Math.Abs(dblTotCreditAmt)),
                                                       AmtType = tcAmtType,
                                                       FinalCrDrAmtTotal = string.Format("{0:#,##0.00} {1}", Math.Abs(dblFinalTotalAmt), tcAmtType),
                                                       OpeningCrDrAmtTotal = string.Format("{0:#,##0.00} {1}", Math.Abs(dbTotOpeningAmt), tcOpeningAmtType),
                                                       OpeningAmtType = tcOpeningAmtType
                                                   };
            }
            catch (Exception exc)
            {
                // On an exception the totals bound before the failure stay on screen.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message,exc.StackTrace,MethodBase.GetCurrentMethod().Name);
            }
        }

        private void GridColumnGenerator()
        {
            try
            {
                this.frmSearch.Columns.Clear();
                frmSearch.Title = "Account Search";
                // These pipe-separated strings line up by position; for example the second entry
                // of each gives caption "Client Name", field FIBSACCT, visible, width 250 and type
                // C.
                string ColumnHeaderCaption = "Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Dealer Code|Sub Code";
                string strColFieldName = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|DEALERCODE|SUBCODE";
                string strIsVisible = "Y|Y|Y|Y|Y|Y|Y|Y";
                string ColWidth = "100|250|100|120|100|100|100|100";
                string ColType = "C|C|C|C|C|C|C|C";
                string IsSortable = "N|N|N|N|N|N|N|N|N";
                SearchBox objSearchBox = new SearchBox();
                // The search grid's columns were cleared first, so each call rebuilds the column
                // set rather than adding to it.
                objSearchBox.Generate(ColumnHeaderCaption, strColFieldName, strIsVisible, ColWidth, ColType, IsSortable, frmSearch.GridControl, "", false, "", "");
                objSearchBox = null;
            }
            catch (Exception exc)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message,exc.StackTrace,MethodBase.GetCurrentMethod().Name);
                
            }
        }

        private void CheckLedgerUsed()
        {
            // Plain string equality is used, so trailing spaces count: "SYS1      " matches only
            // with its exact padding, while codes such as "SYS61" must match with none.
            if ("SYS1      " == objFilterOfGrid.OOWNCODE ||
                "SYS3      " == objFilterOfGrid.OOWNCODE ||
                "SYS12     " == objFilterOfGrid.OOWNCODE ||
                "SYS24     " == objFilterOfGrid.OOWNCODE ||
                "SYS25     " == objFilterOfGrid.OOWNCODE ||
                "SYS26     " == objFilterOfGrid.OOWNCODE ||
                "SYS4      " == objFilterOfGrid.OOWNCODE ||
                "SYS46     " == objFilterOfGrid.OOWNCODE ||
                "SYS47     " == objFilterOfGrid.OOWNCODE ||
                "SYS51     " == objFilterOfGrid.OOWNCODE ||
                "SYS57     " == objFilterOfGrid.OOWNCODE ||
                "SYS61" == objFilterOfGrid.OOWNCODE ||
                "SYSEXBROK" == objFilterOfGrid.OOWNCODE ||
                "SYSEXCTURN" == objFilterOfGrid.OOWNCODE ||
                "SYSEXCFUT" == objFilterOfGrid.OOWNCODE ||
                "SYSEXCOPT" == objFilterOfGrid.OOWNCODE ||
                "SYSEXCSTR" == objFilterOfGrid.OOWNCODE ||
                "SYSEXCPRE" == objFilterOfGrid.OOWNCODE ||
                "SYSDELFRM" == objFilterOfGrid.OOWNCODE ||
                "SYSDELTO" == objFilterOfGrid.OOWNCODE ||
                "SYSCASHTR" == objFilterOfGrid.OOWNCODE ||
                "SYSCASHDEL" == objFilterOfGrid.OOWNCODE ||
                "SYSFUTTR" == objFilterOfGrid.OOWNCODE ||
                "SYSCESS" == objFilterOfGrid.OOWNCODE ||
                "SYSDMPDEL" == objFilterOfGrid.OOWNCODE ||
                "SYSDMSDEL" == objFilterOfGrid.OOWNCODE ||
                "SYSPROCCHG" == objFilterOfGrid.OOWNCODE
                )
                IsLedgerTableUsed = false;
            else
                IsLedgerTableUsed = true;

        }
        

        /// <summary>
        /// Validates dates, prepares objFilterOfGrid from the screen and hands off to
        /// CallFinancialStatement; any early return leaves the controls enabled and no query
        /// running.
        /// </summary>
        public void FillGridData()
        {
            List<GetSetupParameters> objFilteredFinyear;
            try
            {
                if (listFinyear != null)
                {
                    // The setup entry is picked by the financial-year text shown in cboFinyear;
                    // when listFinyear is null the date checks are skipped.
                    objFilteredFinyear = listFinyear.Where
                        (p => p.CFaYear.Equals(cboFinyear.Text)).ToList();
                    if (objFilteredFinyear != null && objFilteredFinyear.Count > 0)
                    {
                        // The setup start date is reduced to its date part, but dtFrom is compared
                        // with its time, so a from date on the start day with a time of day
                        // passes.
                        if (DateTime.Compare(objFilteredFinyear[0].DFinancialStartDate.Date, dtFrom.DateTime) > 0)
                        {
                            MessageHelper.Show("From date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", dtFrom);
                            return;
                        }
                        if (DateTime.Compare(dtTo.DateTime, objFilteredFinyear[0].DFinancialEndDate.Date) > 0)
                        {
                            MessageHelper.Show("To date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", dtTo);
                            return;
                        }
                    }
                    else
                    {
                        // Reached when no setup entry matches the selected year; the query is not
                        // started.
                        MessageHelper.Show("From/To date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", dtFrom);
                        return;
                    }
                }

                if (!IsLoading)
                    IsLoading = true;

                // Must run before AngleSelection is chosen, because that choice and the service
                // call both read IsLedgerTableUsed.
                CheckLedgerUsed();

                // The account editors are disabled while the query is in progress.
                EnableAccountControls(false);

                if (!String.IsNullOrWhiteSpace(cboFinyear.Text))
                {
                    objFilterOfGrid.PreFinancialYear = cboFinyear.Text;
                }


                // The criteria are copied from the screen unless this is a zoom window with the
                // selection panel hidden; in that case objFilterOfGrid keeps the values it was
                // given.
                if (!isZoomWind || laySelectCri.Visibility == Visibility.Visible)
                {
                    objFilterOfGrid.IgnoreExchange = 0;
                    // The service expects the opposite flag: EntireExchange 1 becomes
                    // PerticularExchange 0, and any other value becomes 1; the branch flag works
                    // the same way.
                    objFilterOfGrid.PerticularExchange = (objFilterCriteria.EntireExchange == 1 ? 0 : 1);//Entire exchange will be 0 by default
                    objFilterOfGrid.ExchangeName = objFilterCriteria.ExchangeName;
                    objFilterOfGrid.PerticularBranch = (objFilterCriteria.EntireBranch == 1 ? 0 : 1);//Entire exchange will be 0 by default
                    objFilterOfGrid.BranchCode = objFilterCriteria.BranchCode;
                    objFilterOfGrid.FirmCodes = cboCompanies.Text;
                    objFilterOfGrid.strSub = string.Empty;
                    objFilterOfGrid.tnIncldeDPBalance = chkIncldeDPBalance.IsChecked == true ? 1 : 0;
                    // Only the first software-type entry is read: Str1 gives the CDSL flag and
                    // Str2 the NSDL flag.
                    if (loSoftwareTyp != null)
                    {
                        objFilterOfGrid.tcCDSL_Software = loSoftwareTyp[0].Str1;
                        objFilterOfGrid.tcNSDL_Software = loSoftwareTyp[0].Str2;
                    }
                    // With the DP balance included, Y/Y picks mode 203, Y/N picks 205 and N/Y
                    // picks 204; otherwise ledger use picks 3 or 10.
                    if (objFilterOfGrid.tnIncldeDPBalance == 1 && (objFilterOfGrid.tcCDSL_Software == "Y" && objFilterOfGrid.tcNSDL_Software == "Y"))
                        objFilterOfGrid.AngleSelection = 203;
                    else if (objFilterOfGrid.tnIncldeDPBalance == 1 && (objFilterOfGrid.tcCDSL_Software == "Y" && objFilterOfGrid.tcNSDL_Software == "N"))
                        objFilterOfGrid.AngleSelection = 205;
                    else if (objFilterOfGrid.tnIncldeDPBalance == 1 && (objFilterOfGrid.tcCDSL_Software == "N" && objFilterOfGrid.tcNSDL_Software == "Y"))
                        objFilterOfGrid.AngleSelection = 204;
                    else 
                        objFilterOfGrid.AngleSelection = IsLedgerTableUsed ? 3 : 10;//3 is for with ledger , 10 is for ledger using ledgerhist and dbftbl1 tables check sp

                    // The firm number is honoured (0) only when exactly one company is selected
                    // and it is the current company; any other selection sets IgnoreFirmNumber to
                    // 1.
                    if (cboCompanies.SelectedItems.Count == 1)
                    {
                        if (cboCompanies.Text == CurrentCompany.Firmnumber)
                        {
                            objFilterCriteria.IgnoreFirmNumber = 0;
                            objFilterOfGrid.IgnoreFirmNumber = 0;
                        }
                        else
                        {
                            objFilterCriteria.IgnoreFirmNumber = 1;
                            objFilterOfGrid.IgnoreFirmNumber = 1;
                        }
                    }
                    else
                    {
                        objFilterCriteria.IgnoreFirmNumber = 1;
                        objFilterOfGrid.IgnoreFirmNumber = 1;
                    }
                }
                else
                {
                    // On the first zoom call the firm list is built by splitting the
                    // comma-separated FirmCodes already held, so "01,02" becomes two entries.
                    if (listFirms == null)
                    {
                        listFirms = new List<AllCompanies>();
                        var str = objFilterOfGrid.FirmCodes.Split(',');
                        for (int i = 0; i < str.Count(); i++)
                        {
                            listFirms.Add(new AllCompanies() { Firmnumber = str[i] });
                        }
                    }
                    else
                    {
                        // Later zoom calls take the firm codes from the companies combo instead.
                        objFilterOfGrid.FirmCodes = cboCompanies.Text;
                    }
                }
                // The service call itself is started in CallFinancialStatement.
                CallFinancialStatement();
            }
            catch (Exception exc)
            {
                // IsLoading is cleared on failure so the screen does not stay in its loading
                // state.
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message,exc.StackTrace,MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Calls the service layer to get the report result in data table form
        /// then binds it to the  grid
        /// </summary>
       private void CallFinancialStatement()
        {
            // A fresh client is created for each request, and the completion handler is attached
            // to that new instance below.
            objMainReport = ServiceFactory.CreateMainReportsClient();
            if (!IsLoading)
                IsLoading = true;

            // AngleSelection is decided again here and overrides the value set in FillGridData.
            // The non-ledger path keeps a DP variant chosen there, and otherwise uses 10.
            if (IsLedgerTableUsed)
            {
                // Margin mode 13 applies when margin is requested and either all accounts are
                // chosen or a single account's internal code does not begin with "Fa" or "Br".
                if (objFilterCriteria.IncludeMargin == 1 && ((objFilterCriteria.EntireAccounts == 0 && !string.IsNullOrWhiteSpace(objFilterCriteria.InternalCode) && (objFilterCriteria.InternalCode.Substring(0, 2) != "Fa" && objFilterCriteria.InternalCode.Substring(0, 2) != "Br")) || objFilterCriteria.EntireAccounts == 1))
                {
                    objFilterOfGrid.AngleSelection = 13;//with margin
                }
                else
                {
                    if (objFilterOfGrid.tnIncldeDPBalance == 1 && (objFilterOfGrid.tcCDSL_Software == "Y" && objFilterOfGrid.tcNSDL_Software == "Y"))
                        objFilterOfGrid.AngleSelection = 203;
                    else if (objFilterOfGrid.tnIncldeDPBalance == 1 && (objFilterOfGrid.tcCDSL_Software == "Y" && objFilterOfGrid.tcNSDL_Software == "N"))
                        objFilterOfGrid.AngleSelection = 205;
                    else if (objFilterOfGrid.tnIncldeDPBalance == 1 && (objFilterOfGrid.tcCDSL_Software == "N" && objFilterOfGrid.tcNSDL_Software == "Y"))
                        objFilterOfGrid.AngleSelection = 204;
                    else
                        objFilterOfGrid.AngleSelection = 3;
                }
            }
            else if (objFilterOfGrid.tnIncldeDPBalance != 1)
                objFilterOfGrid.AngleSelection = 10;//using ledgerhist and dbftbl1 tables

            // In a zoom window the date-criteria panel is bound to the same filter object being
            // sent.
            if (isZoomWind)
                lytgDateCriteria.DataContext = objFilterOfGrid;
            // A null segment is sent as "All Segment".
            if (objFilterCriteria.SegmentName == null)
                objFilterCriteria.SegmentName = "All Segment";

            // When a tab indicator is attached, the grid is emptied and the tab is marked Loading
            // until the reply arrives.
            if (UpdateTabIndicator != null)
            {
                gridFinanceStatement.ItemsSource = null;
                UpdateTabIndicator(DashBoardForms.FinanceAccount, PageStatus.Loading);
            }
            objFilterOfGrid.PreFinancialYear = cboFinyear.Text;
            // The reply is handled in objMainReport_getFinanceGridCompleted; IsLedgerTableUsed is
            // also passed so the service knows which table set applies.
            objMainReport.getFinanceGridCompleted += new EventHandler<MainReportProxy.getFinanceGridCompletedEventArgs>(objMainReport_getFinanceGridCompleted);
            objMainReport.getFinanceGridAsync(objFilterCriteria, objFilterOfGrid, IsLedgerTableUsed, null);
        }

        /// <summary>
        /// Decides whether an account change can be served by refiltering rows already in the grid
        /// or needs a new query; IsRefreshClick forces a new query.
        /// </summary>
        private void CheckEnteredCode(bool IsRefreshClick)
        {
            List<getClientlisttable> CheckAccList;
            List<FinancialStatementEntity> objstmnt;
            if (!string.IsNullOrWhiteSpace(txtAccCode.Text))
            {
                // The lookup runs only when more than one account is loaded; otherwise the query
                // is rebuilt through ExcuteQuery.
                if (_listAccounts != null && _listAccounts.Count > 1)
                {
                    // The match is on objFilterOfGrid.OOWNCODE, the code already held for the
                    // grid, not on the raw textbox text.
                    CheckAccList = _listAccounts.Where(p => p.OOWNCODE.Equals(objFilterOfGrid.OOWNCODE)).ToList();
                    if (CheckAccList != null && CheckAccList.Count > 0)
                    {
                        SetClientcode(CheckAccList, false);
                        objstmnt = gridFinanceStatement.ItemsSource as List<FinancialStatementEntity>;
                        if (objstmnt != null && objstmnt.Count > 0)
                        {
                            // Without a refresh the loaded rows are filtered again, and the server
                            // is asked only when none of them belong to the chosen client.
                            if (!IsRefreshClick)
                            {
                                // The client's rows are counted before ApplyFilterForFinancial
                                // replaces the grid's ItemsSource.
                                var _listobj = objstmnt.Where(p => p.ClientCode.Equals(objFilterOfGrid.OOWNCODE)).ToList();
                                ApplyFilterForFinancial();
                                if (_listobj.Count == 0)
                                    FillGridData();
                            }
                            else
                                FillGridData();
                        }
                        else
                            FillGridData();
                    }
                    else
                        LoadFirstRecord();
                }
                else
                {
                    // With one account or none loaded there is nothing to match against, so the
                    // full query path runs instead.
                    ExcuteQuery(false, "");
                }
            }
            else
                LoadFirstRecord();
        }

        /// <summary>
        /// Fallback when the entered code is blank or not found: after the user confirms the
        /// message, the first loaded account is shown.
        /// </summary>
        private void LoadFirstRecord()
        {
            try
            {
                var result = AppControls.MessageHelper.Show("No such Account found for selected Criteria", "Wrong Code");
                // Only an OK result with a non-empty account list goes on to load data; any other
                // result leaves the screen as it is.
                if (result == ErrorWindow.Result.OK)
                    if (_listAccounts != null && _listAccounts.Count > 0)
                    {
                        SetClientcode(_listAccounts);
                        // The navigator count is set to the number of loaded accounts before the
                        // grid is refilled for the first one.
                        navCrud.TotalCount = _listAccounts.Count;
                        FillGridData();
                    }
            }
            catch (Exception exc)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, MethodBase.GetCurrentMethod().Name);

            }
        }
        #endregion
       
    }
}
