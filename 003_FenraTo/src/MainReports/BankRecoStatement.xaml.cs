/*
 * Builds a bank reconciliation statement for one cash or bank account as of a chosen date. The
 * constructor asynchronously loads the account list and the financial years. Refresh then fetches
 * five result lists into _Table1 to _Table5, which fill four grids, the book balance label and the
 * net balance label. Excel export rebuilds a flat list of rows with running balances from those
 * same lists, so it reflects only the last completed refresh. Print opens a dialog whose OK button
 * sends the request to one of two service clients, chosen by output index. PreFinancialYear and
 * the financial start and end date strings are set by the load and year-change paths, and both
 * Refresh and Print read them to validate the date.
 */
#region

using System;
using System.Collections.Generic;
using System.Linq;
using System.ServiceModel;
using System.Windows.Controls;
using System.Windows.Markup;
using System.Windows.Threading;
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Controls;
using DevExpress.Xpf.Grid;
using DevExpress.XtraReports.UI;
using TalteTra;
using Model;
using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;
using FenraTo.MainReportProxy;

using FenraTo.ReportDataProxy;
using MessageBoxButton = System.Windows.MessageBoxButton;

#endregion

namespace FenraTo.MainReports
{
    /// <summary>
    /// Interaction logic for BankRecoStatement.xaml
    /// </summary>
    public partial class BankRecoStatement : BaseControl, IBaseControl, IComponentConnector
    {
        #region Variables

        /// <summary>
        /// When true, the bank code is read from the ctxtCbcode text box instead of the ccboCbcode
        /// combo. The load handler then leaves the combo and year list unfilled and disables Print.
        /// </summary>
        public bool llZoom = false;
        /// <summary>
        /// Accounts returned by the first service load; clientNameFunc looks up the selected code
        /// here to fill the bank name box.
        /// </summary>
        private List<getClientlisttable> _Clientlist = new List<getClientlisttable>();
        /// <summary>
        /// Results of the last refresh, decoded in fixed order from result slots 0 to 4. Both the
        /// grids and the Excel export read them, so the export matches whatever the last completed
        /// refresh returned.
        /// </summary>
        private List<getBankrecostatementSC1> _Table1 = new List<getBankrecostatementSC1>();
        private List<getBankrecostatementSC2> _Table2 = new List<getBankrecostatementSC2>();
        private List<getBankrecostatementSC3> _Table3 = new List<getBankrecostatementSC3>();
        private List<getBankrecostatementSC4> _Table4 = new List<getBankrecostatementSC4>();
        private List<getBankrecostatementSC5> _Table5 = new List<getBankrecostatementSC5>();
        /// <summary>
        /// Parsed once when the control is constructed, using exact "dd/MM/yyyy" British format. A
        /// company date string in any other shape makes ParseExact throw, so the control cannot be
        /// built.
        /// </summary>
        private DateTime ldStartsysdate = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
        /// <summary>
        /// Flat rows for the Excel browse grid; excelFunc clears and rebuilds it on each export.
        /// </summary>
        private List<NewExcelClass> testExcel = new List<NewExcelClass>();
        private DateTime ldEndsysdate = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
        /// <summary>
        /// Created anew on each export by GenerateBrowseWindow; Dispose clears its grid if one
        /// exists.
        /// </summary>
        private SearchBox mSearchBox = null;
        /// <summary>
        /// Financial year sent to the service. It is empty on the first load, which selects the
        /// company's current year; after that it holds the year chosen in cboFinyear.
        /// </summary>
        public string PreFinancialYear;
        /// <summary>
        /// Date bounds in "dd/MM/yyyy" text that Helper.DateCheck receives. They are set from the
        /// selected year row in the load handler and in the year-change handler, and the zoom path
        /// skips both.
        /// </summary>
        public string DfinancialStartdate;
        public string DfinancialEnddate;
        public string Recdate;
        /// <summary>
        /// The latest reports client. Each load, refresh or DOS print replaces it with a new
        /// instance, so Dispose reaches only the most recent one.
        /// </summary>
        private MainReportsServiceClient mClient = null;
        private MyServiceClient mWindow = null;
        /// <summary>
        /// Dialog that hosts the print layout; OK closes it after sending the request.
        /// </summary>
        private BaseDXWindow loSlipBookPrint = null;
        private AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Financial year rows from result slot 1 of the load call; the year-change handler
        /// searches it by CFaYear.
        /// </summary>
        public List<GetSetupParameters> listFinyear = new List<GetSetupParameters>();

        #endregion

        #region Initialization

        /// <summary>
        /// Order matters: button callbacks and shortcuts are wired before the async load starts,
        /// and the output-combo handler is attached last.
        /// </summary>
        public BankRecoStatement()
        {
            InitializeComponent();
            // Marks the toolbar as the control that receives this screen's button actions.
            _CurrActionControl = BtnBasic;
            CrudNavigation();
            ShortCutBind();
           
            // Starts the asynchronous load of accounts and years; IsLoading stays true until the
            // completion handler runs.
            FillViewData();
            tblBankreco.getDefaultStream();
            // Each change of output type reapplies the read-only rules for the file name and copy
            // count.
            cboSlctOtput.SelectedIndexChangedHandler += cboSlctOtput_SelectedIndexChangedHandler;
        
        }

        #endregion

        #region Basic Button

        /// <summary>
        /// Binds toolbar actions to the screen's handlers. Each lambda returns true after calling
        /// its handler.
        /// </summary>
        private void CrudNavigation()
        {
            BtnBasic.RefreshFunc = () => { BtnBasic_RefreshClick(); return true; };
            BtnBasic.ExportToExcelFunc = () => { BtnBasic_ExcelClick(); return true; };
            BtnBasic.PrintFunc = () => { BtnBasic_PrintClick(); return true; };
            BasicButtons.OkFunc = () => { BasicButtons_OkClick(); return true; };
            BtnBasic.InfoFunc = () => { InfoClick(); return true; };
        }

        /// <summary>
        /// Only sets the base-class flag; displaying the shortcut panel is left to BaseControl.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Fills the shortcut help grid with three rows: action name, key combination and
        /// description.
        /// </summary>
        private void ShortCutBind()
        {

            var lst = new List<tbllds>();
            lst.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });  //0
            lst.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });  //1
            lst.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            ShortcutKeyInfo.FillGrid(lst, true);
        }

        #endregion

        #region get datas from service
        /// <summary>
        /// Passes the chosen year together with the user state "FinYear" once a year has been
        /// picked. The completion handler then skips reloading the year list, which would otherwise
        /// reset the combo back to the company's current year.
        /// </summary>
        private void FillViewData()
        {
            mClient = ServiceFactory.CreateMainReportsClient();
            mClient.getBankRecoClientCompleted += mClient_getBankRecoClientCompleted;
            // Empty PreFinancialYear sends the company year with an empty user state, so the first
            // load also returns and applies the year list.
            mClient.getBankRecoClientAsync(string.IsNullOrEmpty(PreFinancialYear) ? CurrentCompany.FinancialYear : PreFinancialYear, string.IsNullOrEmpty(PreFinancialYear) ? "" : "FinYear");
            IsLoading = true;
        }

        #region Clientname Function
        /// <summary>
        /// Copies the bank name of the selected account into ctxtCashbankname by matching OOWNCODE
        /// against the loaded list.
        /// </summary>
        private void clientNameFunc()
        {
            var ccboselecteditem = (getClientlisttable)(ccboCbcode).SelectedItem;
            getClientlisttable lResult = _Clientlist.Where((x) => x.OOWNCODE == ccboselecteditem.OOWNCODE).FirstOrDefault();
            ctxtCashbankname.Text = lResult.FIBSACCT;
        }
        #endregion

        /// <summary>
        /// Validates the reconciliation date against the selected year's bounds, then requests the
        /// five result lists. The grids are emptied first so rows from an earlier account or date
        /// are not left showing. The completion handler fills only the grids that receive rows.
        /// </summary>
        public void BtnBasic_RefreshClick()
        {
            if (Helper.DateCheck(dtxtRecon, DfinancialStartdate, DfinancialEnddate, dtxtRecon).Equals(true))
            {
                grdlessRecipt.ItemsSource = null;
                grdBanlreco.ItemsSource = null;
                grdAddDirctBankDep.ItemsSource = null;
                grdLessDirctBankpy.ItemsSource = null;
                mClient = ServiceFactory.CreateMainReportsClient();
                mClient.getBankrecoCompleted += new EventHandler<getBankrecoCompletedEventArgs>(mClient_getBankrecoCompleted);
                // In zoom mode the code comes from the text box, because the combo is never filled
                // in that mode.
                var BankIbs = llZoom == true ? ctxtCbcode.Text : ccboCbcode.Text;
                var recday = dtxtRecon.DateTime;
                // The date is also sent as an eight-digit yyyyMMdd integer, i.e. year*10000 +
                // month*100 + day.
                var recdate = Convert.ToInt32(dtxtRecon.DateTime.ToString("yyyyMMdd"));
                // The year sent is taken from the combo text at click time, so it follows the
                // user's last year choice.
                PreFinancialYear = cboFinyear.Text;
                // Flag sent as 1 or 0 according to the value-date check box; a null
                // (indeterminate) state counts as 0.
                bool isValue = (chkUseValueDate.IsChecked == true);
                mClient.getBankrecoAsync(BankIbs, recday, recdate, PreFinancialYear, isValue ? 1 : 0);
                IsLoading = true;
            }
            else
            {
                return;
            }
        }

        #region Excel Functions

        /// <summary>
        /// The header, width, type, field-name, visibility and summary arrays are parallel and hold
        /// twelve entries each. Changing a column means editing every array at the same index, and
        /// each field name must match a NewExcelClass property.
        /// </summary>
        private void GenerateBrowseWindow()
        {
            mSearchBox = new SearchBox
            {
                GridControl = { FilterString = string.Empty },
                GridView = { ShowGroupPanel = false },
                Width = 350,
                KeepPosition = false
            };
            mSearchBox.SetTitle("Browse Bank Reco Statement");
            mSearchBox.SetFieldHeader(new[] { "Date", "Value Date", "Voucher", "Client Code", "Client Name", "Cheque", "Description", "Dep. Branch", "Entry No.", "Amount", "Sub Totals", "FinalAmount" });
            mSearchBox.SetColumnWidth(new[] { "140", "90", "100", "90", "150", "70", "180", "90", "80", "120", "120", "130" });
            mSearchBox.SetDataType(new[] { "C", "C", "C", "C", "C", "C", "C", "C", "N", "N2", "N2", "N2" });
            mSearchBox.SetFieldName(new[] { "Date", "VDate", "Voucher", "ClientCode", "ClientName", "Cheque", "Description", "DBranch", "EntryNo", "Amount", "SubTotals", "FinalAmount" });
            mSearchBox.SetColumnVisible(new[] { "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y" });
            mSearchBox.SetColumnSummary(new[] { "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N" });
            mSearchBox.GridControl.ShowLoadingPanel = true;
        }
        #endregion

        /// <summary>
        /// One export row. A row is either a section heading (text in Date), a detail line, a month
        /// total (text in ClientName with SubTotals and FinalAmount) or the closing balance. The
        /// numeric properties default to 0 on heading rows.
        /// </summary>
        public class NewExcelClass
        {
            /// <summary>
            /// VDate and DBranch start as empty strings rather than null; only the direct deposit
            /// and payment rows set them.
            /// </summary>
            private string _VDate = string.Empty;

            public string Date { get; set; }

            public string VDate
            {
                get { return _VDate; }
                set { _VDate = value; }
            }

            public string Voucher { get; set; }

            public string ClientCode { get; set; }

            public string ClientName { get; set; }

            public string Cheque { get; set; }

            public string Description { get; set; }

            private string _DBranch = string.Empty;
            public string DBranch
            {
                get { return _DBranch; }
                set { _DBranch = value; }
            }


            /// <summary>
            /// Ledger rows always get 0 here; only the direct deposit and payment rows carry a real
            /// entry number.
            /// </summary>
            public long EntryNo { get; set; }


            public double Amount { get; set; }

            public double SubTotals { get; set; }

            public double FinalAmount { get; set; }

        }
        /// <summary>
        /// Logs the export action through the add-on service, then builds the export right away
        /// without waiting for the log call to complete.
        /// </summary>
        private void BtnBasic_ExcelClick()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
            mOptionHistory.OptionHistoryAsync("MainReport", "Main Report-Bank Reconciliation-Bank Statement - Excel Click, Bank Code:" + ctxtCbcode.Text, 1193);
            excelFunc();
        }

        /// <summary>
        /// Builds the statement in four sections: payments not cleared, receipts not cleared,
        /// direct bank deposits and direct bank payments. Each section is grouped by calendar
        /// month. After each month it adds a total row whose FinalAmount is the running balance up
        /// to that point. It then shows the rows in a SearchBox grid and exports that grid to
        /// Excel.
        /// </summary>
        private void excelFunc()
        {
            // Proceeds when the book balance label has text or any of the four grids has a source;
            // otherwise it shows the no-records message.
            if (!string.IsNullOrEmpty(Convert.ToString(ctxtDebitTot.Content)) || grdBanlreco.ItemsSource != null || grdlessRecipt.ItemsSource != null || grdAddDirctBankDep.ItemsSource != null || grdLessDirctBankpy.ItemsSource != null)
            {
                // Accumulators: lsTotaladd sums payments not cleared, lssubtotaldbp sums receipts
                // not cleared, lsDBdttotal sums direct deposits and lsDBptotal sums direct
                // payments. lssubtotal is reset for each month.
                testExcel.Clear();
                double lsTotaladd = 0;
                double lsTotalCondition1 = 0;
                double lsaddtotal = 0;
                double lssubtotal = 0;
                double lsDBdttotal = 0;
                double lsDBptotal = 0;
                double lsfinalcond = 0;
                double lssubtotaldbp = 0;
                double lsFinalCond = 0;
                // The running balances read only the first row of _Table3. With an empty
                // _Table3 the book balance counts as zero, since the guard above lets an
                // export through when only a grid has data.
                double lsBookBalance = _Table3.Select(x => x.FINCLOSE).FirstOrDefault();

                // Adds one opening-balance row for every row in _Table3, while the running
                // balances use only the first row's FINCLOSE.
                foreach (var item in _Table3)
                {
                    testExcel.Add(new NewExcelClass
                    {
                        Date = "Balance as Per Our Bank Book",
                        FinalAmount = item.FINCLOSE
                    });
                }
                // Section heading row; payments issued but not yet cleared are added back to the
                // book balance.
                testExcel.Add(new NewExcelClass
                    {
                        Date = "Add: Payment not Cleared",
                    });


                // Sorts by DBDATE, then groups by month and year, so each month appears once in
                // date order. The grouping reads DBDATE.Value, so every row needs a DBDATE. Detail
                // rows still show the CBDATE text.
                var grouped = _Table2.OrderBy(x => x.DBDATE).GroupBy(x => new { x.DBDATE.Value.Month, x.DBDATE.Value.Year }).ToList();
                foreach (var item in grouped)
                {
                    lssubtotal = 0;
                    foreach (var item1 in item)
                    {
                        testExcel.Add(new NewExcelClass
                        {
                            Date = item1.CBDATE,
                            Voucher = item1.CBNUMBER,
                            ClientCode = item1.CLIENTOCODE,
                            ClientName = item1.CLIENTNAME,
                            Cheque = item1.CHEQUE,
                            Description = item1.DESC1,
                            EntryNo = 0,
                            Amount = item1.VOUAMT
                        });
                    }
                    // lssubtotal was reset to 0 above, so it ends up holding this month's sum
                    // alone.
                    lssubtotal = lssubtotal + item.Sum(x => x.VOUAMT);
                    lsTotaladd = lsTotaladd + item.Sum(x => x.VOUAMT);
                    // Running balance after this month, e.g. a book balance of 1000 with months of
                    // 200 and 300 gives FinalAmount values of 1200 and then 1500.
                    lsTotalCondition1 = lsBookBalance + lsTotaladd;
                    // Month label uses "MMMyyyy": a three-letter month name followed by the
                    // four-digit year, with no space.
                    testExcel.Add(new NewExcelClass
                    {
                        ClientName = "Total for " + item.FirstOrDefault().DBDATE.Value.ToString("MMMyyyy"),
                        SubTotals = lssubtotal,
                        FinalAmount = lsTotalCondition1
                    });
                }


                testExcel.Add(new NewExcelClass
                {
                    Date = "Less: Receipts not Cleared",
                });
                // Receipts not cleared use the same month grouping and are subtracted. Continuing
                // the example, 400 of receipts takes the running balance from 1500 to 1100.
                var grouped1 = _Table1.OrderBy(x => x.DBDATE).GroupBy(x => new { x.DBDATE.Value.Month, x.DBDATE.Value.Year }).ToList();
                foreach (var item in grouped1)
                {
                    lssubtotal = 0;
                    foreach (var item1 in item)
                    {
                        testExcel.Add(new NewExcelClass
                        {
                            Date = item1.CBDATE,
                            Voucher = item1.CBNUMBER,
                            ClientCode = item1.CLIENTOCODE,
                            ClientName = item1.CLIENTNAME,
                            Cheque = item1.CHEQUE,
                            Description = item1.DESC1,
                            EntryNo = 0,
                            Amount = item1.VOUAMT
                        });
                    }
                    lssubtotal = lssubtotal + item.Sum(x => x.VOUAMT);
                    lssubtotaldbp = lssubtotaldbp + item.Sum(x => x.VOUAMT);
                    // Each month's FinalAmount carries the whole payments total forward, so this
                    // section continues from where the previous one ended.
                    lsFinalCond = lsBookBalance + lsTotaladd - lssubtotaldbp;
                    testExcel.Add(new NewExcelClass
                    {
                        ClientName = "Total for " + item.FirstOrDefault().DBDATE.Value.ToString("MMMyyyy"),
                        SubTotals = lssubtotal,
                        FinalAmount = lsFinalCond
                    });
                }
                testExcel.Add(new NewExcelClass
                {
                    Date = "Add: Direct Bank Deposits",
                });
                // Direct deposits are grouped by TRANDATE, while their detail rows print the
                // DTRANDATE and DVALUEDATE values through default ToString. Continuing the
                // example, 50 of deposits gives 1150.
                var grouped2 = _Table5.OrderBy(x => x.TRANDATE).GroupBy(x => new { x.TRANDATE.Value.Month, x.TRANDATE.Value.Year }).ToList();
                foreach (var item in grouped2)
                {
                    lssubtotal = 0;
                    foreach (var item1 in item)
                    {
                        // The voucher, client code and client name columns get a single space
                        // because these bank-side entries have no ledger voucher.
                        testExcel.Add(new NewExcelClass
                        {
                            Date = item1.DTRANDATE.ToString(),
                            VDate = item1.DVALUEDATE.ToString(),
                            Voucher = " ",
                            ClientCode = " ",
                            ClientName = " ",
                            Cheque = item1.CCHEQUENO,
                            Description = item1.CPARTICULARS,
                            DBranch = item1.CDEPOSITBRANCH,
                            EntryNo = item1.NENTRYNUMBER,
                            Amount = item1.NCREDITAMOUNT,
                        });
                    }
                    lssubtotal = lssubtotal + item.Sum(x => x.NCREDITAMOUNT);
                    lsDBdttotal = lsDBdttotal + item.Sum(x => x.NCREDITAMOUNT);
                    // Running balance with deposits added: book balance + payments not cleared −
                    // receipts not cleared + deposits so far.
                    lsaddtotal = lsBookBalance + lsTotaladd - lssubtotaldbp + lsDBdttotal;
                    testExcel.Add(new NewExcelClass
                    {
                        ClientName = "Total for " + item.FirstOrDefault().TRANDATE.Value.ToString("MMMyyyy"),
                        SubTotals = lssubtotal,
                        FinalAmount = lsaddtotal
                    });
                }
                testExcel.Add(new NewExcelClass
                {
                    Date = "Less: Direct Bank Payments",
                });
                // Direct payments are subtracted last. Continuing the example, 100 of payments
                // gives 1050.
                var grouped3 = _Table4.OrderBy(x => x.TRANDATE).GroupBy(x => new { x.TRANDATE.Value.Month, x.TRANDATE.Value.Year }).ToList();
                foreach (var item in grouped3)
                {
                    lssubtotal = 0;
                    foreach (var item1 in item)
                    {
                        testExcel.Add(new NewExcelClass
                        {
                            Date = item1.DTRANDATE.ToString(),
                            VDate = item1.DVALUEDATE.ToString(),
                            Voucher = " ",
                            ClientCode = " ",
                            ClientName = " ",
                            Cheque = item1.CCHEQUENO,
                            Description = item1.CPARTICULARS,
                            DBranch = item1.CDEPOSITBRANCH,
                            EntryNo = item1.NENTRYNUMBER,
                            Amount = item1.NDEBITAMOUNT,
                        });
                    }
                    lssubtotal = lssubtotal + item.Sum(x => x.NDEBITAMOUNT);
                    lsDBptotal = lsDBptotal + item.Sum(x => x.NDEBITAMOUNT);
                    // Running balance after every adjustment up to this month.
                    lsfinalcond = lsBookBalance + lsTotaladd - lssubtotaldbp + lsDBdttotal - lsDBptotal;
                    testExcel.Add(new NewExcelClass
                    {
                        ClientName = "Total for " + item.FirstOrDefault().TRANDATE.Value.ToString("MMMyyyy"),
                        SubTotals = lssubtotal,
                        FinalAmount = lsfinalcond
                    });
                }

                // Same formula that mClient_getBankrecoCompleted uses for txtNet, so the closing
                // row, 1050 in the example, matches the on-screen net figure when the same data is
                // shown.
                double lsBankStmt = lsBookBalance + lsTotaladd - lssubtotaldbp + lsDBdttotal - lsDBptotal;
                testExcel.Add(new NewExcelClass
                    {
                        ClientName = "Balance as Per Bank Statement",
                        FinalAmount = lsBankStmt
                    });
                // The grid must exist and be open before ItemsSource is set and before the export
                // reads it.
                GenerateBrowseWindow();
                mSearchBox.Open();
                // The list object is handed to the grid, so the next export's Clear and rebuild
                // changes this same list.
                mSearchBox.GridControl.ItemsSource = testExcel;

                string title = string.Empty;

                // The title takes the bank code from the same source Refresh uses: the text box in
                // zoom mode, the combo otherwise.
                if (llZoom == true)
                {
                    title = "Bank Reconciliation Statement |Bank Code: " + ctxtCbcode.Text + " Bank Name: " + ctxtCashbankname.Text + " As On Date: " + dtxtRecon.DateTime.ToString("dd/MM/yyyy");
                }
                else
                {
                    title = "Bank Reconciliation Statement |Bank Code: " + ccboCbcode.Text + " Bank Name: " + ctxtCashbankname.Text + " As On Date: " + dtxtRecon.DateTime.ToString("dd/MM/yyyy");
                }
                // Two pipe-separated lists of three entries each, passed together to the exporter
                // and matched by position.
                string blockHeight = "Voucher|Description|FinalAmount";
                string colBytch = "Cyan|Yellow|Pink";
                // A non-blank return value is shown to the user as a message; a blank one shows
                // nothing.
                string msgResult = ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "BakRecStm", "BankRecoStatement", title, CurrentCompany.Telnofen, blockHeight, colBytch, AppResources.XLVersion, 0);
                if (!string.IsNullOrWhiteSpace(msgResult))
                    MessageHelper.Show(msgResult, "Excel");

            }
            else
            {
                // Shown when no balance text and no grid source exist, which is the state before
                // any successful refresh.
                MessageHelper.Show("No records found for Export to Excel", "Excel");
                return;
            }

        }

        #region Print Click

        /// <summary>
        /// Hosts the shared lytprint layout in a new dialog each time. It drops the "Screen" choice
        /// from the output list and selects the first remaining entry. Focus is queued through the
        /// dispatcher so it moves to the output combo once the dialog is up.
        /// </summary>
        private void BtnBasic_PrintClick()
        {
            loSlipBookPrint = new BaseDXWindow();
            loSlipBookPrint._CurrActionControl = BasicButtons;
            loSlipBookPrint.Title = "Bank Reconciliation Statement Print";
            // The same layout element is placed as content of each new dialog.
            loSlipBookPrint.Content = lytprint;
            // The cast assumes the output combo's source is a List<tblld>. After filtering, the
            // indexes that OK reads refer to the shortened list.
            if (cboSlctOtput.cboSelectOutput.ItemsSource != null && ((List<tblld>)cboSlctOtput.cboSelectOutput.ItemsSource).Count > 0)
            {
                var ress = new List<tblld>();
                ress = (List<tblld>)cboSlctOtput.cboSelectOutput.ItemsSource;
                ress = ress.Where(obj => obj.Str1 != "Screen").ToList();
                cboSlctOtput.cboSelectOutput.ItemsSource = ress;
                cboSlctOtput.cboSelectOutput.SelectedIndex = 0;
            }
            // Queued rather than called directly because ShowDialog blocks until the dialog
            // closes.
            MyExtendedMethods.BeginInvoke(this.Dispatcher, new System.Action(() => { cboSlctOtput.cboSelectOutput.Focus(); }));

            loSlipBookPrint.ShowDialog();

        }

        /// <summary>
        /// Validates the file name for output indexes 0 and 1 and logs the choice. It checks the
        /// date range, then sends the print request: index 2 goes to the report-data client, every
        /// other index to the reports client. The dialog closes once the request is sent.
        /// </summary>
        private void BasicButtons_OkClick()
        {
            // Indexes 0 and 1 require a file name; a blank or whitespace-only name stops here.
            if ((cboSlctOtput.ComboSelectedIndex == 0 || cboSlctOtput.ComboSelectedIndex == 1) && string.IsNullOrWhiteSpace(cboSlctOtput.TextFileName))
            {
                MessageHelper.Show("File Name cannot be left empty", "Empty File Name", cboSlctOtput);
                return;
            }

            // Rejects a name made of a single dot.
            if ((cboSlctOtput.ComboSelectedIndex == 0 || cboSlctOtput.ComboSelectedIndex == 1) && cboSlctOtput.TextFileName == ".")
            {
                MessageHelper.Show(". and extension should not be given", "File Name Problem", cboSlctOtput);
                return;
            }

            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            // This log call has no completion handler attached, and the request continues without
            // waiting for it.
            mOptionHistory.OptionHistoryAsync("MainReport", "Main Report - Bank Reconciliation - Reconcilation Statement - Print Click - " + cboSlctOtput.cboSelectOutput.DisplayText + " Selected", 1673);

            // Same date-range check as Refresh; an invalid date returns without sending a request
            // and leaves the dialog open.
            if (Helper.DateCheck(dtxtRecon, DfinancialStartdate, DfinancialEnddate, dtxtRecon).Equals(true))
            {
                var BankIbs = llZoom == true ? ctxtCbcode.Text : ccboCbcode.Text;
                var recday = dtxtRecon.DateTime;
                var recdate = Convert.ToInt32(dtxtRecon.DateTime.ToString("yyyyMMdd"));
                var sel = cboSlctOtput.ComboSelectedIndex;
                var cbname = ctxtCashbankname.Text;
                PreFinancialYear = cboFinyear.Text;
                // Copy count comes from the spinner only for indexes 0 and 1; any other output
                // sends 1.
                var iNoOfCopies = cboSlctOtput.ComboSelectedIndex == 0 || cboSlctOtput.ComboSelectedIndex == 1 ? Convert.ToInt16(spnNosCopy.SelectedValue) : 1;
                // Every index other than 2 is answered in mDos_getDosBankrecoCompleted, which acts
                // only on 0, 1 and 3.
                if (cboSlctOtput.ComboSelectedIndex != 2)
                {
                    mClient = ServiceFactory.CreateMainReportsClient();
                    mClient.getDosBankrecoCompleted += new EventHandler<FenraTo.MainReportProxy.getDosBankrecoCompletedEventArgs>(mDos_getDosBankrecoCompleted);
                    mClient.getDosBankrecoAsync(BankIbs, cbname, recday, recdate, cboSlctOtput.TextFileName, iNoOfCopies, sel, CurrentCompany.Telnofen, CurrentCompany.CRUNDATE, CurrentCompany.CRUNTIME, PreFinancialYear);
                    loSlipBookPrint.Close();
                    IsLoading = true;
                }
                else
                {
                    // Index 2 uses the report-data client, whose handler builds a report object
                    // locally.
                    mWindow = ServiceFactory.CreateMyReportsClient();
                    mWindow.getDosBankrecoCompleted += new EventHandler<FenraTo.ReportDataProxy.getDosBankrecoCompletedEventArgs>(mWindow_getDosBankrecoCompleted);
                    mWindow.getDosBankrecoAsync(BankIbs, cbname, recday, recdate, cboSlctOtput.TextFileName, iNoOfCopies, sel, CurrentCompany.Telnofen, CurrentCompany.CRUNDATE, CurrentCompany.CRUNTIME, PreFinancialYear);
                    loSlipBookPrint.Close();
                    IsLoading = true;
                }


            }
            else
                return;


        }

        /// <summary>
        /// To Set Readonly to Controls in Printing
        /// </summary>
        /// <param name="cStatus">Provide the Status as Bool (True, False)</param>
        /// <param name="vControlName">Provide the Control Name as String ("MyControl")</param>
        public void IsReadOnlyControls(bool cStatus, string vControlName = "MyControl")
        {
            // Parameters are not read; the selected output text alone decides the state. An output
            // text that matches none of the three branches leaves the controls as they were.
            if (cboSlctOtput.SelectedItem.ToString() == "Printer")
            {
                cboSlctOtput.IsEnableFileName = false;
                cboSlctOtput.ReadOnlyTextFile = true;
                spnNosCopy.ReadOnlySpinNOCopies = false;
            }
            else if (cboSlctOtput.SelectedItem.ToString() == "Dos Preview" | cboSlctOtput.SelectedItem.ToString() == "Window Preview")
            {
                // Both preview outputs lock the copy count and force it to 1.
                spnNosCopy.ReadOnlySpinNOCopies = true;
                cboSlctOtput.ReadOnlyTextFile = true;
                cboSlctOtput.IsEnableFileName = false;
                spnNosCopy.spnNoCpy.Text = "1";
            }
            else if (cboSlctOtput.SelectedItem.ToString() == "File")
            {
                cboSlctOtput.IsEnableFileName = true;
                cboSlctOtput.ReadOnlyTextFile = false;
                spnNosCopy.ReadOnlySpinNOCopies = false;
            }

        }

        #endregion

        #region Events

        /// <summary>
        /// Handles the initial load and every year-change reload. Slot 0 holds the accounts and
        /// slot 1 the financial years, and slot 1 is read only when the user state is not
        /// "FinYear". Nothing after the decode runs unless both ErrorHandle and Execute succeed.
        /// </summary>
        private void mClient_getBankRecoClientCompleted(object sender, getBankRecoClientCompletedEventArgs e)
        {
            try
            {
                // Detaches itself because each load creates a new client and subscribes again.
                mClient.getBankRecoClientCompleted -= new EventHandler<getBankRecoClientCompletedEventArgs>(mClient_getBankRecoClientCompleted);
                IsLoading = false;
                List<ListContainer> lstOutput = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lstOutput))
                {
                    // The list comes back compressed and is decoded into account rows.
                    _Clientlist = DeCompressor.Execute<List<getClientlisttable>>(lstOutput[0].ListItem);
                    ccboCbcode.Focus();
                    // Outside zoom mode the combo is refilled, its first account selected and the
                    // reconciliation date reset to now. This also happens on every year-change
                    // reload.
                    if (_Clientlist != null && _Clientlist.Count > 0 && !llZoom)
                    {
                        ccboCbcode.ItemsSource = _Clientlist.ToList();
                        ccboCbcode.SelectedIndex = 0;
                        dtxtRecon.EditValue = DateTime.Now;
                    }
                    // Skipped on year-change reloads, so the user's chosen year is not overwritten
                    // by the current-year default below.
                    if (e.UserState != "FinYear")
                    {
                        listFinyear = DeCompressor.Execute<List<GetSetupParameters>>(lstOutput[1].ListItem);
                        if (listFinyear != null && listFinyear.Count > 0 && !llZoom)
                        {
                            // Expects the company's current year to be present in the list, since
                            // element 0 of the match is read directly.
                            var selectedData = listFinyear.Where(p => p.CFaYear == CurrentCompany.FinancialYear).ToList();
                            cboFinyear.ItemsSource = listFinyear;
                            cboFinyear.SelectedItem = selectedData[0].CFaYear;
                            cboFinyear.EditValue = CurrentCompany.FinancialYear;
                            // These strings become the bounds that Refresh and Print check
                            // against.
                            DfinancialStartdate = selectedData[0].DFinancialStartDate.ToString("dd/MM/yyyy");
                            DfinancialEnddate = selectedData[0].DFinancialEndDate.ToString("dd/MM/yyyy");
                        }
                    }
                    // In zoom mode Print stays disabled, while Refresh and Excel remain available.
                    if (llZoom)
                        BtnBasic.EnableButton(ButtonType.Print, false);
                }

            }
            catch (Exception ex)
            {
                IsLoading = false;
                // Failures are written to the error log together with the handler's method name,
                // and IsLoading is cleared so the screen does not stay busy.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);

            }
        }

        /// <summary>
        /// Handles output index 2: unpacks the returned data, fills the report's hidden parameters
        /// from company and screen values, and hands the report to ReportModel for display.
        /// </summary>
        private void mWindow_getDosBankrecoCompleted(object sender, FenraTo.ReportDataProxy.getDosBankrecoCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                if (e.Error != null)
                    MessageHelper.Show(e.Error);
                else
                {
                    var outputType = e.p_OutputType;
                    // Unpacks the returned archive, passing the ".xml" extension to UnZipFile.
                    DeCompressor.UnZipFile(e.Result, ".xml", false);
                    var report = new Web.Reports.MainReport.BankrecoRep();
                    // Every parameter is set with Visible false so the report does not prompt the
                    // user for it.
                    report.Parameters["Bankreco"].Value = outputType;
                    report.Parameters["Bankreco"].Visible = false;
                    report.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                    report.Parameters["pcTelnoFen"].Visible = false;
                    report.Parameters["lcFinancialYear"].Value = PreFinancialYear;
                    report.Parameters["lcFinancialYear"].Visible = false;
                    report.Parameters["pcAddress"].Value = CurrentCompany.address1+" "+CurrentCompany.address2;
                    report.Parameters["pcAddress"].Visible = false;
                    report.Parameters["lcClientCode"].Value = ccboCbcode.Text;
                    report.Parameters["lcClientCode"].Visible = false;
                    report.Parameters["lcClientName"].Value = ctxtCashbankname.Text;
                    report.Parameters["lcClientName"].Visible = false;
                    report.Parameters["DateAson"].Value = dtxtRecon.DateTime.ToString("dd/MM/yyyy");
                    report.Parameters["DateAson"].Visible = false;
                    report.Parameters["Bankreco"].Value = e.Result.ZipName.Replace(".zip", "");
                  
                    // The new ReportModel receives the report and this control; the instance
                    // itself is not stored.
                    ReportModel obj = new ReportModel(report, this,null, true);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);

            }
        }

        /// <summary>
        /// Handles the reports-client print result and maps the output index to a PrintFactory
        /// mode: 0 to 1, 1 to 2 and 3 to 4. Any other index does nothing.
        /// </summary>
        private void mDos_getDosBankrecoCompleted(object sender, FenraTo.MainReportProxy.getDosBankrecoCompletedEventArgs e)
        {
            try
            {
                // Detaches from the current client because a new one is created for each print.
                mClient.getDosBankrecoCompleted -= new EventHandler<FenraTo.MainReportProxy.getDosBankrecoCompletedEventArgs>(mDos_getDosBankrecoCompleted);
                IsLoading = false;
                // ErrorHandle returns false for an error result, and the handler then stops.
                if (!(DeCompressor.ErrorHandle(e.Error)))
                    return;

                // A null result is reported as no data for the chosen code.
                if (e.Result != null)
                {
                    if (cboSlctOtput.ComboSelectedIndex == 0)    // Printer 
                    {


                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1, dtxtRecon);
                    }

                    else if (cboSlctOtput.ComboSelectedIndex == 1)  //Dos Viewer
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 2, dtxtRecon);
                    }
                    else if (cboSlctOtput.ComboSelectedIndex == 3)  //File
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4, dtxtRecon);
                    }
                }
                else
                {
                    MessageHelper.Show("No Data Exist for the Code Selected by You", "Incorrect Data Input", dtxtRecon);
                    return;
                }

            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);

            }
        }

        /// <summary>
        /// Decodes the five result lists and fills the grids and the balance labels. The book
        /// balance label shows the absolute FINCLOSE with Dr for positive and Cr for negative.
        /// txtNet shows the same net formula the Excel export ends with.
        /// </summary>
        private void mClient_getBankrecoCompleted(object sender, getBankrecoCompletedEventArgs e)
        {
            try
            {
                // Detaches itself because each refresh creates a new client.
                mClient.getBankrecoCompleted -= new EventHandler<getBankrecoCompletedEventArgs>(mClient_getBankrecoCompleted);
                IsLoading = false;
                List<ListContainer> lstOutput = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lstOutput))
                {
                    // Slot order is fixed: 0 receipts not cleared, 1 payments not cleared, 2 book
                    // balance, 3 direct payments, 4 direct deposits.
                    _Table1 = DeCompressor.Execute<List<getBankrecostatementSC1>>(lstOutput[0].ListItem);
                    _Table2 = DeCompressor.Execute<List<getBankrecostatementSC2>>(lstOutput[1].ListItem);
                    _Table3 = DeCompressor.Execute<List<getBankrecostatementSC3>>(lstOutput[2].ListItem);
                    _Table4 = DeCompressor.Execute<List<getBankrecostatementSC4>>(lstOutput[3].ListItem);
                    _Table5 = DeCompressor.Execute<List<getBankrecostatementSC5>>(lstOutput[4].ListItem);
                    // A grid is assigned only when its list has rows. Refresh set all four to null
                    // first, so an empty result leaves that grid empty. ToList hands each grid its
                    // own list.
                    if (_Table1 != null && _Table1.Count > 0)
                        grdlessRecipt.ItemsSource = _Table1.ToList();
                    if (_Table2 != null && _Table2.Count > 0)
                        grdBanlreco.ItemsSource = _Table2.ToList();
                    if (_Table3 != null && _Table3.Count > 0)
                    {
                        // Only the first row's FINCLOSE is used. The sign picks the Dr or Cr
                        // header and the amount is shown without its sign, e.g. -2500 shows as
                        // 2,500.00 with Cr. Zero blanks both the amount and the header.
                        if (_Table3.FirstOrDefault().FINCLOSE > 0)
                        {
                            ctxtDebitTot.Content = Math.Abs(_Table3.FirstOrDefault().FINCLOSE).ToString("0,0.00;", System.Globalization.CultureInfo.InvariantCulture);
                            ctxtDCr.Header = "Dr";
                        }
                        else if (_Table3.FirstOrDefault().FINCLOSE < 0)
                        {
                            double convDebitTotal = 0;
                            convDebitTotal = Convert.ToDouble(_Table3.FirstOrDefault().FINCLOSE);
                            ctxtDebitTot.Content = Math.Abs(convDebitTotal).ToString("0,0.00;", System.Globalization.CultureInfo.InvariantCulture);
                            ctxtDCr.Header = "Cr";
                        }
                        else
                        {
                            ctxtDebitTot.Content = string.Empty;
                            ctxtDCr.Header = string.Empty;
                        }

                        // tsumSC1 sums _Table2 and tsumSC2 sums _Table1, so the suffix does not
                        // match the table number. An empty or null list counts as 0.
                        double tsumSC1 = (_Table2 != null && _Table2.Count > 0) ? _Table2.Sum(x => x.VOUAMT) : 0;
                        double tsumSC2 = (_Table1 != null && _Table1.Count > 0) ? _Table1.Sum(x => x.VOUAMT) : 0;
                        double tsumSC5 = (_Table5 != null && _Table5.Count > 0) ? _Table5.Sum(x => x.NCREDITAMOUNT) : 0;
                        double tsumSC4 = (_Table4 != null && _Table4.Count > 0) ? _Table4.Sum(x => x.NDEBITAMOUNT) : 0;
                        // Net = FINCLOSE + payments not cleared − receipts not cleared + direct
                        // deposits − direct payments, e.g. 1000 + 500 − 400 + 50 − 100 = 1050.
                        double tfinalSum = ((_Table3 != null && _Table3.Count > 0) ? _Table3.FirstOrDefault().FINCLOSE + tsumSC1 - tsumSC2 + tsumSC5 - tsumSC4 : 0);
                        // This whole block runs only when _Table3 has rows; otherwise txtNet and
                        // the book balance label keep their earlier content.
                        if (tfinalSum > 0)
                            txtNet.Content = tfinalSum.ToString("0,0.00;-0,0.00; ", System.Globalization.CultureInfo.InvariantCulture);
                        else if (tfinalSum < 0)
                            txtNet.Content = tfinalSum.ToString("0,0.00;-0,0.00; ", System.Globalization.CultureInfo.InvariantCulture);
                        else
                            txtNet.Content = "0.00";
                    }
                    if (_Table4 != null && _Table4.Count > 0)
                        grdLessDirctBankpy.ItemsSource = _Table4.ToList();
                    if (_Table5 != null && _Table5.Count > 0)
                        grdAddDirctBankDep.ItemsSource = _Table5.ToList();

                }

            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);

            }
        }

        /// <summary>
        /// Only detaches itself; the logging result is not inspected.
        /// </summary>
        private void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        #endregion

        #region

        /// <summary>
        /// Switches the year used for later requests. Outside zoom mode it also updates the date
        /// bounds, then reloads the accounts with the "FinYear" state so the year list and
        /// selection stay as chosen.
        /// </summary>
        private void cboFinyear_SelectedIndexChanged(object sender, System.Windows.RoutedEventArgs e)
        {
            if (!string.IsNullOrEmpty(cboFinyear.Text))
            {
                List<GetSetupParameters> selectedData = listFinyear.Where(p => p.CFaYear.Equals(cboFinyear.Text)).ToList();
                // Stored before the reload because FillViewData reads it to choose both the year
                // and the user state.
                PreFinancialYear = cboFinyear.Text;
                // Expects the combo text to match a CFaYear in listFinyear, since element 0 of the
                // match is read.
                if (!llZoom)
                {
                    DfinancialStartdate = selectedData[0].DFinancialStartDate.ToString("dd/MM/yyyy");
                    DfinancialEnddate = selectedData[0].DFinancialEndDate.ToString("dd/MM/yyyy");
                }
                // The reload also resets the account combo to its first entry and the date to now
                // when not in zoom mode.
                FillViewData();
            }
        }

        #endregion

        /// <summary>
        /// A selection index of -1, meaning nothing is selected, leaves the bank name unchanged.
        /// </summary>
        private void ccboCbcode_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (ccboCbcode.SelectedIndex == -1)
            {
                return;
            }
            else
                clientNameFunc();
        }

        #endregion

        /// <summary>
        /// Passes fixed arguments; the output rules depend only on the combo's current text.
        /// </summary>
        void cboSlctOtput_SelectedIndexChangedHandler(object SelectedRecord)
        {
            IsReadOnlyControls(true, "MyControl");
        }

        /// <summary>
        /// Sends focus back to the output combo when the copy spinner loses it.
        /// </summary>
        private void spnNosCopy_LostFocus(object sender, System.Windows.RoutedEventArgs e)
        {
            cboSlctOtput.Focus();
        }

        #region
        /// Define a method that returns Title of the Window. 
        public string GetTitle()
        {
            // Fixed window title text returned to the hosting frame.
            return "Bank Reconcilation Statement";
        }

        #endregion

        #region IBaseControl Members
        /// <summary>
        /// Control that receives focus by default: the account combo, also in zoom mode.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return ccboCbcode;
            }
        }
        #endregion

        #region IDisposable Member

        /// <summary>
        /// Detaches handlers from the latest service clients and aborts them, then clears the data
        /// lists and releases controls, templates and layout references. After this runs, every
        /// released field is null and any later use of this control throws.
        /// </summary>
        public void Dispose()
        {
            // Only the most recent client of each kind is reached; earlier ones were replaced when
            // new requests were made.
            if (mClient != null)
            {
                mClient.getBankRecoClientCompleted -= mClient_getBankRecoClientCompleted;
                mClient.getBankrecoCompleted -= mClient_getBankrecoCompleted;
                mClient.getDosBankrecoCompleted -= mDos_getDosBankrecoCompleted;
                // Abort closes the WCF channel at once without waiting for pending calls to
                // finish, so late completions are not raised on this screen.
                mClient.Abort();
                mClient = null;

            }
            if (mWindow != null)
            {
                mWindow.getDosBankrecoCompleted -= mWindow_getDosBankrecoCompleted;
                mWindow.Abort();
                mWindow = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
                mOptionHistory.Abort();
                mOptionHistory = null;
            }

            // Event detachment is done before the controls are set to null below, while the
            // references are still valid.
            cboFinyear.SelectedIndexChanged -= cboFinyear_SelectedIndexChanged;
            ccboCbcode.EditValueChanged -= ccboCbcode_EditValueChanged;
            spnNosCopy.LostFocus -= new System.Windows.RoutedEventHandler(spnNosCopy_LostFocus);
            cboSlctOtput.SelectedIndexChangedHandler -= new AppControls.ComboSelectOutput.SlctOutputComboSelected(cboSlctOtput_SelectedIndexChangedHandler);
            // Clear empties each shared list before its reference is dropped; the grids hold their
            // own ToList copies.
            if (_Clientlist != null)
                _Clientlist.Clear();
            _Clientlist = null;

            if (_Table1 != null)
                _Table1.Clear();
            _Table1 = null;

            if (_Table2 != null)
                _Table2.Clear();
            _Table2 = null;

            if (_Table3 != null)
                _Table3.Clear();
            _Table3 = null;

            if (_Table4 != null)
                _Table4.Clear();
            _Table4 = null;

            if (_Table5 != null)
                _Table5.Clear();
            _Table5 = null;

            if (testExcel != null)
                testExcel.Clear();
            testExcel = null;

            if (listFinyear != null)
                listFinyear.Clear();
            listFinyear = null;


            // Clears the export grid's columns and data before dropping the search box.
            if (mSearchBox != null)
            {
                mSearchBox.GridControl.Columns.Clear();
                mSearchBox.GridControl.ItemsSource = null;
                mSearchBox.DataContext = null;
            }
            mSearchBox = null;

            // The output combo and the toolbars are disposed through their own Dispose methods
            // before their references are dropped.
            if (cboSlctOtput != null)
                cboSlctOtput.Dispose();
            cboSlctOtput = null;

            if (spnNosCopy != null)
                spnNosCopy = null;
            if (grpFrm1 != null)
                grpFrm1.Content = null;
            grpFrm1 = null;
            lytGrp2.Children.Clear();
            lytGrp2.Header = null;
            lytGrp2 = null;
            if (loSlipBookPrint != null)
                loSlipBookPrint.Dispose();
            loSlipBookPrint = null;
            if (cboFinyear != null)
            {
                cboFinyear.ItemTemplate = null;
                cboFinyear.StyleSettings = null;
                cboFinyear.DataContext = null;
                cboFinyear.ItemsSource = null;
                cboFinyear.DisplayMember = null;
                cboFinyear.ValueMember = null;
            }
            cboFinyear = null;


            // Label contents are cleared while the label references still exist; the same fields
            // are set to null further down.
            ctxtDebitTot.Content=null;
            ctxtDCr.Content=null;
            txtNet.Content=null;

            gridAddpyclldate.EditSettings = null;
            gridAddpyclamt.EditSettings = null;
            
            gridAddpyclVov.CellTemplate = null;
            gridAddpyclaccode.CellTemplate = null;
            gridAddpyclacname.CellTemplate = null;
            gridAddpyclnarrtion.CellTemplate = null;
            
            gridRCdate.EditSettings = null;
            gridRCVamt.EditSettings = null;
            
            gridRCVovno.CellTemplate = null;
            gridRCAcode.CellTemplate = null;
            gridRCnarration.CellTemplate = null;
            
            gridAdDepdate.EditSettings = null;
            gridAdDepValudate.EditSettings = null;
            gc3EntryNo.EditSettings = null;
            gridAdDepVovAmt.EditSettings = null;
            gridAdDrVovAmt.EditSettings = null;
            
            gridAdDepCheq.CellTemplate = null;
            gridAdDepnarrt.CellTemplate = null;
            
            gridLesDepdate.EditSettings = null;
            gridLesDepValudate.EditSettings = null;
            gc4EntryNo.EditSettings = null;
            gridLesDepVovAmt.EditSettings = null;
            gridLesCrVovAmt.EditSettings = null;
            
            gridLesDepCheq.CellTemplate = null;
            gridLesDepnarrt.CellTemplate = null;
            gridAddpyclldate = null;
            gridAddpyclVov = null;
            gridAddpyclaccode = null;
            gridAddpyclacname = null;
            gridAddpyclcheq = null;
            gridAddpyclnarrtion = null;
            gridAddpyclamt = null;
            gridAddpyclFAMILY = null;
            gridAddpyclSUBFAMILY = null;
            gridAddpyclSUBCODE = null;
            gridAddpyclCTERMCODE = null;
            gridAddpyclDEALERCODE = null;
            gridAddpyclCINTRODUCERCODE = null;
            gridAddpyclCTEAMLEADER = null;
            gridAddpyclCRELATION = null;
            gridAddpycRECPAY = null;
            gridAddpycCBPOS = null;
            gridAddpyNCASHBANKTYPE = null;
            // Grid columns and layout items are released by setting their fields to null; the
            // grids first have their summaries, sources and columns cleared.
            tblBankreco = null;
            if (grdBanlreco != null)
            {
                grdBanlreco.DataContext = null;
                grdBanlreco.TotalSummary.Clear();
                grdBanlreco.GroupSummary.Clear();
                grdBanlreco.ItemsSource = null;
                grdBanlreco.Columns.Clear();
            }
            grdBanlreco = null;
            lytRepSlctn = null;
            lytNosCopy = null;
            layoutItemDRCR = null;
            layoutItem6 = null;
            layoutItem5 = null;
            layoutItem4 = null;
            layoutItem3 = null;
            layoutItem2 = null;
            layoutItem1 = null;
            lytprint = null;
            SelectCriteriaTop = null;
            gridRCdate = null;
            gridRCVovno = null;
            gridRCAcode = null;
            gridRCAname = null;
            gridRCcheque = null;
            gridRCnarration = null;
            gridRCVamt = null;
            gridRCVlFAMILY = null;
            gridRCVlSUBFAMILY = null;
            gridRCVlSUBCODE = null;
            gridRCVlCTERMCODE = null;
            gridRCVlDEALERCODE = null;
            gridRCVlCINTRODUCERCODE = null;
            gridRCVclCTEAMLEADER = null;
            gridRCVlCRELATION = null;
            gridRCVlRECPAY = null;
            gridCBPOS = null;
            gridNCASHBANKTYPE = null;
            if (grdlessRecipt != null)
            {
                grdlessRecipt.DataContext = null;
                grdlessRecipt.TotalSummary.Clear();
                grdlessRecipt.GroupSummary.Clear();
                grdlessRecipt.ItemsSource = null;
                grdlessRecipt.Columns.Clear();
            }
            tblLessRecipt = null;
            grdlessRecipt = null;
            gridAdDepdate = null;
            gridAdDepValudate = null;
            gridAdDepCheq = null;
            gridAdDepnarrt = null;
            gc3EntryNo = null;
            gridAdDepDepBr = null;
            gridAdDepVovAmt = null;
            gridAdDrVovAmt = null;
            gridLesDepdate = null;
            gridLesDepValudate = null;
            gridLesDepCheq = null;
            gridLesDepnarrt = null;
            gc4EntryNo = null;
            gridLesDepDepBr = null;
            gridLesDepVovAmt = null;
            gridLesCrVovAmt = null;
            gridUTr1 = null;
            gridUTr2 = null;
            gridUTr3 = null;
            gridUTr4 = null;
            if (grdAddDirctBankDep != null)
            {
                grdAddDirctBankDep.DataContext = null;
                grdAddDirctBankDep.TotalSummary.Clear();
                grdAddDirctBankDep.GroupSummary.Clear();
                grdAddDirctBankDep.ItemsSource = null;
                grdAddDirctBankDep.Columns.Clear();
            }
            tblAddDirctBankDep = null;
            grdAddDirctBankDep = null;
            if (grdLessDirctBankpy != null)
            {
                grdLessDirctBankpy.DataContext = null;
                grdLessDirctBankpy.TotalSummary.Clear();
                grdLessDirctBankpy.GroupSummary.Clear();
                grdLessDirctBankpy.ItemsSource = null;
                grdLessDirctBankpy.Columns.Clear();
            }
            tblLessDirctBankpy = null;
            grdLessDirctBankpy = null;
            ctxtCashbankname = null;
            ctxtCbcode = null;
            ctxtDCr = null;
            dtxtRecon = null;
            ctxtDebitTot = null;
            if (TabAddDirctBankDep != null)
            {
                TabAddDirctBankDep.Content = null;
                TabAddDirctBankDep.Style = null;
            }
            TabAddDirctBankDep = null;
            if (Tabaddpayment != null)
            {
                Tabaddpayment.Content = null;
                Tabaddpayment.Style = null;
            }
            Tabaddpayment = null;
            if (TabLessDirctBankpy != null)
            {
                TabLessDirctBankpy.Content = null;
                TabLessDirctBankpy.Style = null;
            }
            TabLessDirctBankpy = null;
            if (TabLessRecipt != null)
            {
                TabLessRecipt.Content = null;
                TabLessRecipt.Style = null;
            }
            TabLessRecipt = null;
            if (tabControl != null)
            {
                tabControl.Items.Clear();
                tabControl.Style = null;
            }
            tabControl = null;

            if (wndPrintBankRecoSt != null)
                wndPrintBankRecoSt.Content = null;
            wndPrintBankRecoSt = null;
            // Toolbars are disposed near the end because the earlier steps no longer need them.
            BasicButtons.Dispose();
            BasicButtons = null;
            BtnBasic.Dispose();
            BtnBasic = null;
            PreFinancialYear = null;
            DfinancialStartdate = null;
            DfinancialEnddate = null;
            LayoutRoot.DataContext = null;
            LayoutRoot = null;
            this.DataContext = null;
            // Drops the control's data context and visual content last, after all named parts have
            // been released.
            this.Content = null;     
        }
        #endregion

        
    }
}
