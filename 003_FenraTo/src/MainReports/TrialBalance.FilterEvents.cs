/*
 * Turns the report's filter controls into the state fields that the trial-balance report reads
 * when it runs. FirmHeading and ExchSelection fill fixed heading slots (four firms, six exchanges)
 * and comma-joined lists for anything past those slots. ExcelSelection builds the grid header and
 * the export file and sheet names from the filter strings and lcReportNo. The refresh and Excel
 * buttons both call it before producing output, and CallOptionHistory logs each use through an
 * addon service client. Checkbox handlers switch the zone, branch, exchange and product pickers
 * between "all" and manual selection, setting flags such as chkZoneFlag to false while "all" is
 * ticked.
 */
#region NameSpaces
using System;
using System.Linq;
using System.Windows;
using System.Collections.Generic;
using System.ServiceModel;
using System.Reflection;
using System.Windows.Controls;

using DevExpress.Data;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Charts;
using DevExpress.Xpf.Editors;
using DevExpress.XtraPrinting;
using DevExpress.XtraReports.UI;
using DevExpress.Xpf.PdfViewer;
using System.Data;
using DevExpress.Xpf.Grid.LookUp;

using FenraTo.LDErrorWriter;
using TalteTra;
using AppControls;

#endregion

namespace FenraTo.MainReports
{
    public partial class TrialBalance : BaseControl
    {
        #region FirmLoad

        /// <summary>
        /// Resets the four heading slots to placeholder text, collects the firm master rows
        /// matching each selected firm into _leval, then fills the slots by position. For example,
        /// with firm A (blank short name, code F01) and firm B selected, ln1stFirm becomes "F01",
        /// ln2stFirm becomes B's short name, and slots three and four keep "Firm3" and "Firm4".
        /// </summary>
        public void FirmHeading()
        {
            try
            {
                string LcFirmName = string.Empty;
                string LcFirmCode = string.Empty;
                ln1stFirm = "Firm1";
                ln2stFirm = "Firm2";
                ln3stFirm = "Firm3";
                ln4stFirm = "Firm4";
                lnOthFirmCd = string.Empty;
                // This is an "as" cast, so an ItemsSource of another type gives null here. The
                // query below then throws, and the catch logs the error.
                _getsource = cbcFirm.ItemsSource as List<Model.GetFirmMaster>;

                // Each selected code pulls every master row with that code. If the source list
                // holds a code more than once, _leval gets more than one row for that firm.
                for (short i = 0; i <= cbcFirm.SelectedItems.Count - 1; i++)
                {
                    string _getFirmcode = ((Model.GetFirmMaster)(cbcFirm.SelectedItems)[i]).CUSERFIRMCODE;
                    // AddRange appends, and the loop below reads _leval by position. The slot
                    // order therefore follows the order of the selected items.
                    _leval.AddRange(from x in _getsource
                                    where x.CUSERFIRMCODE == _getFirmcode
                                    select x);
                }
                // The index j picks the destination. Positions 0 to 3 fill the four named slots
                // and their code fields; position 4 and later go to the lnOth lists.
                for (int j = 0; j <= _leval.Count - 1; j++)
                {
                    string LcFirmName1 = _leval.ElementAt(j).CSHORTNAME;
                    string LcFirmCode1 = _leval.ElementAt(j).CUSERFIRMCODE;

                    if (j == 0)
                    {
                        // A blank or whitespace short name falls back to the firm code, so the
                        // heading slot is never left empty when a code exists.
                        ln1stFirm = string.IsNullOrWhiteSpace(LcFirmName1) ? LcFirmCode1 : LcFirmName1;
                        ln1stFirmCd = LcFirmCode1;
                    }

                    if (j == 1)
                    {
                        ln2stFirm = string.IsNullOrWhiteSpace(LcFirmName1) ? LcFirmCode1 : LcFirmName1;
                        ln2stFirmCd = LcFirmCode1;
                    }
                    if (j == 2)
                    {
                        ln3stFirm = string.IsNullOrWhiteSpace(LcFirmName1) ? LcFirmCode1 : LcFirmName1;
                        ln3stFirmCd = LcFirmCode1;
                    }
                    if (j == 3)
                    {
                        ln4stFirm = string.IsNullOrWhiteSpace(LcFirmName1) ? LcFirmCode1 : LcFirmName1;
                        ln4stFirmCd = LcFirmCode1;
                    }

                    if (LcFirmName1 != null)
                    {
                        LcFirmName = LcFirmName + (LcFirmName1 + ",");
                    }

                    // Past the fourth firm, the short name is appended as it is, with no fallback
                    // to the code. A null name therefore adds only a comma.
                    if (j != 0 && j != 1 && j != 2 && j != 3)
                    {
                        lnOthFirm = lnOthFirm + (LcFirmName1 + ",");
                        // Like lnOthFirm, this is appended, so after the loop it holds every extra
                        // firm's code, each followed by a comma. With six firms picked, lnOthFirm
                        // gets names five and six and lnOthFirmCd gets codes five and six.
                        lnOthFirmCd = lnOthFirmCd + (LcFirmCode1 + ",");
                    }
                }
            }
            catch (Exception ex)
            {
                // Only the message, stack trace and method name are logged. Slots set before the
                // failure keep their new values.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion FirmLoad

        #region ExchSelected

        /// <summary>
        /// Walks every exchange in leExchRef's list, not only the selected ones, and places each by
        /// its NPREFERENCE string. For example, with preferences "1", "0", "7" on codes A, B, C:
        /// ln1stExch is "A", the display text becomes "A,C" and lnOthExch becomes ",C". The "0" row
        /// adds an empty entry to lnOthExch.
        /// </summary>
        public void ExchSelection()
        {
            try
            {
                // Casts ItemsSource directly, so a null or non-list source throws and is logged by
                // the catch.
                int _Count = ((List<Model.getExchangemaster>)leExchRef.ItemsSource).Count;
                string LcExchName = string.Empty;
                string LcExchCode = string.Empty;

                // Two spaces mark a slot with no exchange at that preference. A slot stays at two
                // spaces unless some row carries that number.
                ln1stExch = "  ";
                ln2stExch = "  ";
                ln3stExch = "  ";
                ln4stExch = "  ";
                ln5stExch = "  ";
                ln6stExch = "  ";

                lnOthExch = string.Empty;

                for (int j = 0; j <= _Count - 1; j++)
                {
                    string NPreference = ((List<Model.getExchangemaster>)leExchRef.ItemsSource)[j].NPREFERENCE;
                    string ExchName1 = ((List<Model.getExchangemaster>)leExchRef.ItemsSource)[j].CODE;
                    if (NPreference == "1")
                    {
                        ln1stExch = ExchName1;
                    }

                    if (NPreference == "2")
                    {
                        ln2stExch = ExchName1;
                    }

                    if (NPreference == "3")
                    {
                        ln3stExch = ExchName1;
                    }

                    if (NPreference == "4")
                    {
                        ln4stExch = ExchName1;
                    }

                    if (NPreference == "5")
                    {
                        ln5stExch = ExchName1;
                    }

                    if (NPreference == "6")
                    {
                        ln6stExch = ExchName1;
                    }

                    // Preference "0" or null keeps the code out of the display text. For "0",
                    // clearing ExchName1 means the step below appends just a comma to lnOthExch.
                    if (NPreference != "0" && NPreference != null)
                    {
                        LcExchName = LcExchName + (ExchName1 + ",");
                    }
                    else
                    {
                        ExchName1 = "";
                    }
                    // Any non-null preference outside "1" to "6", including "0", counts as an
                    // "other" exchange.
                    if (NPreference != "1" && NPreference != "2" && NPreference != "3" && NPreference != "4" && NPreference != "5" && NPreference != "6" && NPreference != null)
                    {
                        lnOthExch = lnOthExch + (ExchName1 + ",");
                    }
                }
                // Drops the trailing comma. When nothing qualified, leExchRef.Text keeps its
                // previous text.
                if (LcExchName.Length > 0)
                {
                    leExchRef.Text = LcExchName.Substring(0, LcExchName.Length - 1);
                }
                if (lnOthExch.Length > 0)
                {
                    lnOthExch = lnOthExch.Substring(0, lnOthExch.Length - 1);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion ExchSelected

        #region TrialBalanceFile_Opened

        /// <summary>
        /// Moves focus to the output selector through DelayedExecute when the view is opened.
        /// </summary>
        void TrialBalanceFile_Opened(object sender, EventArgs e)
        {
            this.DelayedExecute(() =>
            {
                cboOutPut.Focus();
            });
        }

        #endregion

        #region FInYear
        /// <summary>
        /// Precondition: cboFinyear.Text must match a CFaYear in listFinyear, because result[0] is
        /// read with no count check. The first match supplies the date pickers and the two date
        /// strings.
        /// </summary>
        private void cboFinyear_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            List<Model.GetSetupParameters> result;

            if (!string.IsNullOrWhiteSpace(cboFinyear.Text))
            {
                result = (from p in listFinyear where p.CFaYear.Equals(cboFinyear.Text) select p).ToList();

                PreFinancialYear = cboFinyear.Text;
                ddpdtStart.EditValue = result[0].DFinancialStartDate;
                ddpdtEndTo.EditValue = result[0].DFinancialEndDate;
                // In the "dd/MM/yyyy" format, "/" is the culture's date separator, so the stored
                // text follows the current culture's separator.
                DfinancialStartdate = result[0].DFinancialStartDate.ToString("dd/MM/yyyy");
                DfinancialEnddate = result[0].DFinancialEndDate.ToString("dd/MM/yyyy");

                // The tab heading is rebuilt after the dates change. The FinancialS202 option also
                // regenerates its grid columns to match the new year.
                GetTabHeading(OptionType);
                (this.TabControl.Items[0] as DXTabItem).Header = this.TabHeader;

                if (OptionType == "FinancialS202")
                    this.GridColumnGenerator();
            }
        }
        #endregion FInYear

        #region ZoneChange

        private void cbcZone_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                // An empty zone also clears the region and branch text, so no region or branch
                // filter is left without a zone.
                if (cbcZone.Text == "")
                {
                    MessageHelper.Show("Zone Cannot be left empty", "Message Box", cbcZone);
                    leRegion.Text = "";
                    leBranch.Text = "";
                    cbcZone.Focus();
                }
                else
                {
                    // When a zone is chosen, DataSelection narrows the region and branch pickers.
                    DataSelection.cbcZone_PopupClosed(sender, e, leRegion, leBranch, cbcZone);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion ZoneChange

        #region FirmChange

        private void cbcFirm_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
        }
        #endregion FirmChange

        #region Region

        private void leRegion_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Hands the branch and region pickers and their code lists to DataSelection, which
            // updates the branch picker from the regions chosen.
            DataSelection.leRegionPopupClosed(leBranch, leRegion, _Branchcode, _Regioncode);
        }

        #endregion

        #region Branch
        private void leBranch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            DataSelection.leBranchPopupClosed(leBranch, leRegion, _Branchcode);
        }

        #endregion Branch

        #region Refresh Report

        /// <summary>
        /// Clears the grid before reloading. ExcelSelection runs first so the header text is
        /// current when OptionSelect loads the screen output.
        /// </summary>
        private void btnRfrsh_Click(object sender, BasicButtonArgs e)
        {
            grConTrialBalance.ItemsSource = "";
            ExcelSelection();
            OptionSelect("Screen", "");
        }
        #endregion Refresh Report

        #region ExchChk1

        private void leExchRef_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            ExchSelection();
        }

        #endregion ExchChk1

        #region Form Caption

        /// <summary>
        /// Builds the report header from filter strings that are set outside this file. Each empty
        /// filter is shown as "All …", except product, which shows _loProductName rather than its
        /// filter string. Header parts are separated by "|". For example, report "266" with no
        /// filters gives "Current Financial Status for the Financial Year: &lt;year&gt;|Date :… To
        /// …|Exchange :All Exchange -:- Zone :All Zone …".
        /// </summary>
        void ExcelSelection()
        {
            // A null filter is not equal to string.Empty, so the message stays null and prints as
            // nothing in the header.
            lcExchMessage = lcExchangeFilter == string.Empty ? "All Exchange" : lcExchangeFilter;
            lcZoneMessage = lcZoneFilter == string.Empty ? "All Zone" : lcZoneFilter;
            lcRegionMessage = lcRegionFilter == string.Empty ? "All Region" : lcRegionFilter;
            lcBranchMessage = lcBranchFilter == string.Empty ? "All Branch" : lcBranchFilter;
            lcProductMessage = lcProductFilter == string.Empty ? "All Product" : _loProductName;
            lcFirmMessage = lcFirmFilter == string.Empty ? "All Firm" : lcFirmFilter;

            lcBalCheck = string.Empty;
            BalHeader = string.Empty;
            // FinancialS1203 reads the ignore-sub-broker box, and every other option reads the
            // zero-balance box. Both produce "Y" or "N".
            if (OptionType == "FinancialS1203")
            {
                lcBalCheck = chkIgnore.IsChecked == true ? "Y" : "N";
                BalHeader = "Ignore Sub-Brok : " + lcBalCheck;
            }
            else
            {
                lcBalCheck = chkBal.IsChecked == true ? "Y" : "N";
                BalHeader = "Balance = 0 : " + lcBalCheck;
            }

            sRepHdr = string.Empty;
            lcExcelFilename = string.Empty;
            lcSheetName = string.Empty;
            // An lcReportNo not listed here leaves the title empty and the file and sheet names
            // empty. The date and filter line is still appended.
            switch (lcReportNo)
            {
                case "272":
                case "355":
                case "356":
                case "400":
                    // Of the four grouped report numbers, only "272" gets a title line. All four
                    // share the same file and sheet name.
                    if (lcReportNo == "272")
                        sRepHdr = "Trial Balance Details for the Financial Year: " + PreFinancialYear + "|";
                    lcExcelFilename = "TrialBalance.xml";
                    lcSheetName = "Trial Balance";
                    break;
                case "266":
                    sRepHdr = "Current Financial Status for the Financial Year: " + PreFinancialYear + "|";
                    lcExcelFilename = "CurrentStatus.xml";
                    lcSheetName = "Current Status";
                    break;
                case "267":
                    sRepHdr = "Client Forthcoming Dr-Cr of all Clients for Financial Year: " + PreFinancialYear + "|";
                    lcExcelFilename = "CurrentForthComing.xml";
                    lcSheetName = "Current ForthComing";
                    break;
                case "269":
                    // Reports "269" and "315" take the year from CurrentCompany rather than from
                    // the year chosen in the combo.
                    sRepHdr = "Account's Financial Status for the Financial Year: " + CurrentCompany.FinancialYear + "|";
                    lcExcelFilename = "FinancialStatus.xml";
                    lcSheetName = "Financial Status";
                    break;
                case "270":
                    sRepHdr = "Banks Forthcoming Dr-Cr of all Bank for Financial Year: " + PreFinancialYear + "|";
                    lcExcelFilename = "BankForthcoming.xml";
                    lcSheetName = "Bank ForthComing";
                    break;
                case "036":
                    sRepHdr = "Current Financial Status of Exchanges for Financial Year: " + PreFinancialYear + "|";
                    lcExcelFilename = "CurrentStockExch.xml";
                    lcSheetName = "Current Financial";
                    break;
                case "268":
                    sRepHdr = "Client Exchange Wise Dr-Cr for the Period : " + PreFinancialYear + "|";
                    lcExcelFilename = "ExchwiseDrCr.xml";
                    lcSheetName = "Exchange Wise DrCr";
                    break;
                case "271":
                    sRepHdr = "Multi Firm Trial Balance for the Period : " + PreFinancialYear + "|";
                    lcExcelFilename = "MultiTrial.xml";
                    lcSheetName = "MultiTrial Trial";
                    break;
                case "315":
                    sRepHdr = "Trial Balance for the Period : " + CurrentCompany.FinancialYear + "|";
                    lcExcelFilename = "FinBal.xml";
                    lcSheetName = "Finance Bill";
                    break;
                case "447":
                    sRepHdr = "Branch Financial Status of all Client For : " + PreFinancialYear + "|";
                    lcExcelFilename = "BranchFinBal.xml";
                    lcSheetName = "Branch Finance Bill";
                    break;
                case "448":
                    sRepHdr = "Branch Financial Summary For  : " + PreFinancialYear + "|";
                    lcExcelFilename = "Branch FinBal.xml";
                    lcSheetName = "Branch Finance Bill";
                    break;
                case "467":
                    sRepHdr = "Family Wise Financial Summary Details for the Financial Year: " + PreFinancialYear + "|";
                    lcExcelFilename = "Family Financial Summary.xml";
                    lcSheetName = "Financial Summary";
                    break;
            }

            sRepHdr += "Date :" + ddpdtStart.DisplayText + "  To " + ddpdtEndTo.DisplayText + "|Exchange :" + lcExchMessage + " -:- Zone :" + lcZoneMessage + " -:- Region :" + lcRegionMessage + " -:- Branch :" + lcBranchMessage + " -:- Product :" + lcProductMessage + " -:- Firm :" + lcFirmMessage + " -:- " + BalHeader;

            grVwTrialBalanceView.CustomReportHeader = sRepHdr;
        }

        #endregion Form Caption

        #region Excel Button
        /// <summary>
        /// Exports the grid that the option shows: the group grid for TrialBalan1914, the main grid
        /// otherwise. The header and file name come from ExcelSelection. PersonalAd2670 sends a
        /// history entry of its own, and CallOptionHistory sends another.
        /// </summary>
        private void btnExcel_Click(object sender, BasicButtonArgs e)
        {
            try
            {
                if (OptionType == "PersonalAd2670")
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryAsync("Personal Addon I", "State Wise Trial Balance - Excel Click", 2670, null);
                }
                if (OptionType == "TrialBalan1914")
                    dGrid = grConGrpTrialBalance;
                else
                    dGrid = grConTrialBalance;
                string cdataColumn = "ACCTNAME";
                string cBackgroundColor = "Cyan";
                CallOptionHistory(OptionType, "Excel Click");
                // A null ItemsSource means nothing was loaded, so the user is told there is
                // nothing to export.
                if (dGrid.ItemsSource != null)
                {
                    ExcelSelection();

                    IsLoading = true;
                    // IsLoading stays true for the export. A non-empty returned string is an error
                    // text to show the user.
                    string sMsg = ExportToExcel.ExportDataGrid(dGrid, lcExcelFilename, lcSheetName, sRepHdr, CurrentCompany.Telnofen, cdataColumn, cBackgroundColor, AppResources.XLVersion);
                    if (!string.IsNullOrWhiteSpace(sMsg))
                    {
                        // A file-in-use message is replaced with a shorter message for the user.
                        if (sMsg.Contains("The process cannot access the file"))
                        {
                            sMsg = "File Already Open Cannot Save the File";
                        }
                        MessageHelper.Show(sMsg, "Excel");
                    }
                    IsLoading = false;
                }
                else
                {
                    MessageHelper.Show("No records found for Export to Excel");
                }
            }
            catch (Exception ex)
            {
                // Clears the loading state here too, so a failed export does not leave it set.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion Excel Button

        #region Options Selected
        /// <summary>
        /// Sets MainMenu, MenuName and nAspUniqueId for the matching OptionType, then sends them
        /// asynchronously through a new addon service client. MenuName carries the date range and
        /// the click label, for example "…-Date:&lt;start&gt; To:&lt;end&gt;-Excel Click". An
        /// OptionType with no branch here sends whatever values those fields already hold.
        /// </summary>
        void CallOptionHistory(string OptionType, string _Click)
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();


            if (OptionType.Equals("MainReport538")) //Main Report-Trial Balance
            {
                MainMenu = "Main Report";
                MenuName = "Main Report-Trial Balance-Date:" + ddpdtStart.DisplayText + " To:" + ddpdtEndTo.DisplayText + "-" + _Click;
                nAspUniqueId = 538;
            }
            if (OptionType.Equals("MainReport1787")) //Main Report-Finance+Bills
            {
                MainMenu = "Main Report";
                MenuName = "Main Report-Finance+Bills-Date:" + ddpdtStart.DisplayText + " To:" + ddpdtEndTo.DisplayText + "-" + _Click;
                nAspUniqueId = 1787;
            }
            if (OptionType.Equals("FinancialS200")) //Query Data-Client Wise Details-Financial Status-Current Status
            {
                MainMenu = "Query Data";
                MenuName = "Query Data-Client Wise Details-Financial Status-Current Status-Date:" + ddpdtStart.DisplayText + " To:" + ddpdtEndTo.DisplayText + "-" + _Click;
                nAspUniqueId = 200;
            }
            if (OptionType.Equals("SubBrokerW438")) //Query Data-Sub Broker Wise Details-Financial Summary
            {
                MainMenu = "Query Data";
                MenuName = "Query Data-Sub Broker Wise Details-Financial Summary-Date:" + ddpdtStart.DisplayText + " To:" + ddpdtEndTo.DisplayText + "-" + _Click;
                nAspUniqueId = 438;
            }
            if (OptionType.Equals("AccountGro441")) //Query Data-Account Group Details-Financial Status
            {
                MainMenu = "Query Data";
                MenuName = "Query Data-Account Group Details-Financial Status-Date:" + ddpdtStart.DisplayText + " To:" + ddpdtEndTo.DisplayText + "-" + _Click;
                nAspUniqueId = 441;
            }
            if (OptionType.Equals("FinancialS202")) //Query Data-Client Wise Details-Financial Status-Forthcoming Dr/Cr
            {
                MainMenu = "Query Data";
                MenuName = "Query Data-Client Wise Details-Financial Status-Forthcoming Dr/Cr-Date:" + ddpdtStart.DisplayText + " To:" + ddpdtEndTo.DisplayText + "-" + _Click;
                nAspUniqueId = 202;
            }
            if (OptionType.Equals("CashBankDe946")) //Query Data-Cash Bank Details-Bank Balances
            {
                MainMenu = "Query Data";
                MenuName = "Query Data-Cash Bank Details-Bank Balances-Date:" + ddpdtStart.DisplayText + " To:" + ddpdtEndTo.DisplayText + "-" + _Click;
                nAspUniqueId = 946;
            }
            if (OptionType.Equals("StockExcha169")) //Query Data-Stock Exchange Details-Current Status
            {
                MainMenu = "Query Data";
                MenuName = "Query Data-Stock Exchange Details-Current Status-Date:" + ddpdtStart.DisplayText + " To:" + ddpdtEndTo.DisplayText + "-" + _Click;
                nAspUniqueId = 169;
            }
            if (OptionType.Equals("FinancialS1203")) //Query Data-Client Wise Details-Financial Status-Exchange Breakup
            {
                MainMenu = "Query Data";
                MenuName = "Query Data-Client Wise Details-Financial Status-Exchange Breakup-Date:" + ddpdtStart.DisplayText + " To:" + ddpdtEndTo.DisplayText + "-" + _Click;
                nAspUniqueId = 1203;
            }
            if (OptionType.Equals("MultiFirmC1136")) //MultiFirmCombinedReport-Trial Balance
            {
                MainMenu = "Query Data";
                MenuName = "Query Data-Multip-Firm Combined Details-Trial Balance-Date:" + ddpdtStart.DisplayText + " To:" + ddpdtEndTo.DisplayText + "-" + _Click;
                nAspUniqueId = 1136;
            }
            if (OptionType.Equals("TrialBalan1914")) //Query Data-Account Group Details-Trial Balance
            {
                MainMenu = "Query Data";
                MenuName = "Query Data-Account Group Details-Trial Balance-Periodical Balance-Date:" + ddpdtStart.DisplayText + " To:" + ddpdtEndTo.DisplayText + "-" + _Click;
                nAspUniqueId = 1914;
            }
            if (OptionType.Equals("TrialBalan1916")) //Query Data-Account Group Details-Trial Balance Month Breakup
            {
                MainMenu = "Query Data";
                MenuName = "Query Data-Account Group Details-Trial Balance-Month Breakup Balance-Date:" + ddpdtStart.DisplayText + " To:" + ddpdtEndTo.DisplayText + "-" + _Click;
                nAspUniqueId = 1916;
            }
            if (OptionType.Equals("BranchWise391")) //Query Data-Branch Wise Details-Financial Status
            {
                MainMenu = "Query Data";
                MenuName = "Query Data-Branch Wise Details-Financial Balances-Date:" + ddpdtStart.DisplayText + " To:" + ddpdtEndTo.DisplayText + "-" + _Click;
                nAspUniqueId = 391;
            }
            if (OptionType.Equals("BranchWise395")) //Query Data-Branch Wise Details-Financial Status-Date Wise
            {
                MainMenu = "Query Data";
                MenuName = "Query Data-Branch Wise Details-Date Wise Financial Balances-Date:" + ddpdtStart.DisplayText + " To:" + ddpdtEndTo.DisplayText + "-" + _Click;
                nAspUniqueId = 395;
            }
            if (OptionType.Equals("FamilyWise374")) //Query Data-Family Wise Details-Financial Summary
            {
                MainMenu = "Query Data";
                MenuName = "Query Data-Family Wise Details-Financial Summary-Date:" + ddpdtStart.DisplayText + " To:" + ddpdtEndTo.DisplayText + "-" + _Click;
                nAspUniqueId = 374;
            }
            if (OptionType.Equals("PersonalAd2670")) //Personal Addon I-State Wise Trial Balance
            {
                MainMenu = "Personal Addon I";
                MenuName = "Personal Addon I-State Wise Trial Balance-Date:" + ddpdtStart.DisplayText + " To:" + ddpdtEndTo.DisplayText + "-" + _Click;
                nAspUniqueId = 2670;
            }
            if (OptionType.Equals("PeriodicBlZoom")) // Main Report //  Balance sheet  //  Periodical balance(zoom window-Print click)
            {
                MainMenu = "Main Report";
                MenuName = "Main Report-Balance sheet-Periodical balance(zoom window-Print click)Date:" + ddpdtStart.DisplayText + " To:" + ddpdtEndTo.DisplayText + "-" + _Click;
                // This option's id is given directly, since the OptionType text has no numeric
                // suffix.
                nAspUniqueId = 1923;
            }

            mOptionHistory.OptionHistoryAsync(MainMenu, MenuName, nAspUniqueId, null);
            _Click = string.Empty;
        }
        #endregion Options Selected

        #region Branch Checked
        /// <summary>
        /// Refreshes the region and branch lists from the zones now selected, through
        /// DataSelection.
        /// </summary>
        private void cbcZone_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            DataSelection.cbcZoneSelectedValue(cbcZone, leRegion, _Regioncode, _Branchcode, leBranch, _ZonalMaster);
        }

        /// <summary>
        /// Ticking "all branches" locks the branch picker and clears any manual branch picks.
        /// chkBranchFlag is false while the box is ticked.
        /// </summary>
        private void chkBranch_Checked(object sender, RoutedEventArgs e)
        {
            leBranch.IsEnabled = false;
            leBranch.IsReadOnly = true;


            // The count only decides whether there are picks to clear and text to reset.
            int counter = _Branchcode.Where(x => x.NSelect == true).ToList().Count();
            if (counter > 0)
            {
                // Select is deferred, so the assignment inside it runs only when string.Join
                // enumerates the sequence. That enumeration is what sets NSelect to false on each
                // picked branch; the joined string itself is not used.
                string.Join(" ", _Branchcode.Where(x => x.NSelect == true).Select(y => y.NSelect = false));
                leBranch.Text = string.Empty;
            }
            chkBranchFlag = false;
        }

        private void chkBranch_Unchecked(object sender, RoutedEventArgs e)
        {
            // Unticking reopens the branch picker for manual choice and sets chkBranchFlag back to
            // true.
            leBranch.IsEnabled = true;
            leBranch.IsReadOnly = false;
            chkBranchFlag = true;
        }

        #endregion Branch Checked

        #region chk Exch All
        /// <summary>
        /// Ticking "all exchanges" locks the exchange combo and selects every item. chkExchFlag is
        /// false while ticked.
        /// </summary>
        private void chkExchange_Checked(object sender, RoutedEventArgs e)
        {
            cbcExchange.IsEnabled = false;
            chkExchFlag = false;
            cbcExchange.SelectAllItems();
        }
        private void chkExchange_Unchecked(object sender, RoutedEventArgs e)
        {
            cbcExchange.IsEnabled = true;
            chkExchFlag = true;
        }
        #endregion chk Exch All

        #region chk Prod All
        /// <summary>
        /// Same pattern for products: the combo is locked, every item is selected, and chkProdFlag
        /// goes false.
        /// </summary>
        private void chkProduct_Checked(object sender, RoutedEventArgs e)
        {
            cbcProduct.IsEnabled = false;
            chkProdFlag = false;
            cbcProduct.SelectAllItems();
        }

        private void chkProduct_Unchecked(object sender, RoutedEventArgs e)
        {
            cbcProduct.IsEnabled = true;
            chkProdFlag = true;
        }
        #endregion chk Prod All

        #region Zone

        /// <summary>
        /// The isClosing guard keeps a tick raised while the view closes from resetting selections.
        /// Otherwise every zone is selected and every region is marked NSelect, and the rebound
        /// region list shows "(All Selected)".
        /// </summary>
        private void chkZone_Checked(object sender, RoutedEventArgs e)
        {
            if (isClosing)
                return;

            cbcZone.IsEnabled = false;
            chkZoneFlag = false;
            cbcZone.SelectAllItems();
            foreach (var x in _Regioncode)
            {
                x.NSelect = true;
            }
            leRegion.ItemsSource = _Regioncode;
            leRegion.Text = "(All Selected)";
        }


        /// <summary>
        /// Reopens the zone combo and sets chkZoneFlag back to true. It also wires zone selection
        /// changes to cbcZone_SelectedIndexChanged, so changing zones refreshes the region and
        /// branch lists.
        /// </summary>
        private void chkZone_Unchecked(object sender, RoutedEventArgs e)
        {
            cbcZone.IsEnabled = true;
            chkZoneFlag = true;
            cbcZone.SelectedIndexChanged += new RoutedEventHandler(cbcZone_SelectedIndexChanged);
        }

        #endregion Zone

    }
}
