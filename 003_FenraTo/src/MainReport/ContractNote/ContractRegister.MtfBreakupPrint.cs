/*
 * Event handlers of the contract register window cover settlement-date searches, the
 * exchange/book-type settlement pickers, upload of the SEBI MTF control grid rows and dispatch of
 * the print request. The three date searches share mClient and the same completion handler, and
 * each first records in PurDtOTransT which date started the call (1 transaction, 2 purchase, 3
 * demat). The settlement pickers keep NSelect flags on their entity lists: editing a row clears
 * the other rows of the same exchange, and sorting the NSelect column selects or clears every row
 * through SortingFlag. Closing a picker's popup reads which rows remain selected. The print OK
 * handler closes the options window, logs the chosen output and, after validation, calls the
 * service matching OptionTyp: through mClient for printer, file and DOS output, or through mReport
 * for Windows Preview.
 */
#region Using Directives

using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using DevExpress.Data;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Controls;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Printing;
using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;
using FenraTo.MainReportProxy;
using FenraTo.ReportDataProxy;
using Model;
using System.ServiceModel;


#endregion

namespace FenraTo.MainReport.ContractNote {
    /// <summary>
    /// Interaction logic for ContractRegister.xaml
    /// </summary>
    public partial class ContractRegister {



        #region --  SEBI MT Breakup

        /// <summary>
        /// Acts only when OptionTyp is "brVallanWise2656", the box is checked and the control grid
        /// shows rows. The visible rows are compressed and uploaded as one file, and the outcome
        /// arrives through the upload handlers.
        /// </summary>
        private void chkCalcSqOffTrd_Checked(object sender, RoutedEventArgs e) {

            //check flag for sqaring off trading transaction
            if (OptionTyp == "brVallanWise2656" && chkCalcSqOffTrd.IsChecked == true &&
               grdSebimtfctrl.VisibleRowCount > 0) {

                // Only visible rows are collected, so rows hidden by a grid filter are not
                // uploaded.
                List<ModNBFCControlSheetSC> lstBreakup = new List<ModNBFCControlSheetSC>();

                //Get all records from SEBI MTF CONTROL GRID
                for (int i = 0; i < grdSebimtfctrl.VisibleRowCount; i++) {

                    // The loop index is used as the row handle; a row that is not a
                    // ModNBFCControlSheetSC becomes null through "as".
                    ModNBFCControlSheetSC objSQtradebreak = grdSebimtfctrl.GetRow(i) as ModNBFCControlSheetSC;

                    // Rows are added even when the cast gave null.
                    lstBreakup.Add(objSQtradebreak);
                }

                // This always holds here, because VisibleRowCount was checked to be above zero and
                // every loop pass adds one entry.
                if (lstBreakup.Count > 0) {
                    //compress 
                    var BreakupZip = DeCompressor.ExecuteCompressInByte(lstBreakup);

                    //upload file name
                    var FileName = "SebiMtfSqrOff_" + Guid.NewGuid() + ".txt";

                    //upload
                    objUploader = new Uploader(FileName, BreakupZip);
                    // Handlers are attached before StartUpload so an error or completion raised by
                    // the upload reaches them.
                    objUploader.UploadError += objUploader_UploadError;
                    // Each check builds a new Uploader in objUploader; the GUID in the file name
                    // keeps repeated uploads from sharing a name.
                    objUploader.FileUploadCompleted += objUploader_FileUploadCompleted;
                    // The upload runs independently of this handler, which returns at once.
                    objUploader.StartUpload();

                }

            }

        }


        //view sqaure off trad details
        private void tblSebimtfctrl_RowDoubleClick(object sender, RowDoubleClickEventArgs e) {

            // With no rows bound to the control grid there is nothing to drill into.
            if (grdSebimtfctrl.ItemsSource == null) return;

            // Drill-down needs the breakup list to be loaded and non-empty. The selected row's
            // client code goes into the first column of the breakup grid's focused row, its editor
            // is opened, and Tab2 is selected through BeginInvoke so the tab switch runs after the
            // double-click event has finished.
            if (_SebiMTBreakup != null && _SebiMTBreakup.Count > 0) {


                //aLIAS
                var objSQbreak = grdSebimtfctrl.SelectedItem as ModNBFCControlSheetSC;

                //client code
                grdSebimtfBreak.SetFocusedRowCellValue(grdSebimtfBreak.Columns[0], objSQbreak.CCLIENTCODE);

                //show cell editor
                grdSebimtfBreak.View.ShowEditor();

                //tab 2
                this.Dispatcher.BeginInvoke(() => myTabControl.SelectedItem = Tab2);

            }

        }


        #endregion --  SEBI MT Breakup


        /// <summary>
        /// Demat settlement date search, tagged 3 in PurDtOTransT. The demat date must be strictly
        /// later than the transaction date, for example transaction 10th and demat 10th is
        /// rejected, while demat 11th is sent.
        /// </summary>
        private void DematDateSearchClick_Click(object sender, MouseButtonEventArgs e) {
            // Only these two option types check the demat date against the company's start and end
            // dates; a false result stops the search before any service call.
            if (OptionTyp.Equals("brInternalMa1272") || OptionTyp.Equals("brInternalMa1148")) {
                if (Helper.DateCheck(dtDematTransaction, dtDematTransaction, CurrentCompany.Startdate, CurrentCompany.Enddate, null, true) == false) return;
            }

            // Equal dates are rejected as well, because the test is <= and not <.
            if (dtDematTransaction.DateTime <= dtTransaction.DateTime) {
                MessageHelper.Show("Demat settlement date cannot be less than or Equal to Transaction Date", "Demat Settlement", dtDematTransaction);
                return;
            }

            // Set before the call so the shared completion handler runs with the demat tag in
            // place.
            PurDtOTransT = 3;
            // A fresh client is created per search, and the handler is attached to that new
            // instance.
            mClient = ServiceFactory.CreateMainReportsClient();
            IsLoading = true;
            mClient.getTransactionDetailsCompleted += mClient_getTransactionDetailsCompleted;
            // The chosen date is sent with an empty string and a null user state.
            mClient.getTransactionDetailsAsync(dtDematTransaction.DateTime, String.Empty, null);
        }
        /// <summary>
        /// Runs when the demat settlement popup closes. The rows still flagged NSelect are
        /// gathered, the combo is passed to Helper.ExchBookSettle when any row is selected, and the
        /// combo text is cleared when none is. Any exception is logged with the method name and not
        /// rethrown.
        /// </summary>
        private void cboDematExchangeBooktype_PopupClosed(object sender, ClosePopupEventArgs e) {
            List<getSettlementMaster> selectedSettlements = new List<getSettlementMaster>();
            try {
                // If _listDemSettlementEntity is null, Where throws ArgumentNullException, which
                // the catch below logs.
                selectedSettlements = _listDemSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();
                if (selectedSettlements != null && selectedSettlements.Count > 0) {
                    string test = String.Empty;
                    for (int i = 0; i < selectedSettlements.Count; i++) {
                        // Each selected row adds "exchange,group,vallan; ", so two rows give
                        // "E1,G1,5; E2,G2,7; ".
                        test += String.Format("{0},{1},{2}; ", selectedSettlements[i].EXCHCODE, selectedSettlements[i].GROUPNAME, selectedSettlements[i].VALLAN);

                    }
                    // Removes the trailing "; " from the last row, leaving "E1,G1,5; E2,G2,7".
                    if (test.Length > 0)
                        test = test.Substring(0, test.Length - 2);
                    string entryvallarexobk = string.Empty;
                    int intBookType = 0;
                    Helper.ExchBookSettle(cboDematExchangeBooktype, out entryvallarexobk, out entryvallarexobk, out intBookType, "");
                }
                else {
                    // When no row is selected, the combo shows no text.
                    cboDematExchangeBooktype.Text = string.Empty;
                }
            }
            catch (Exception ex) {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Each popup opening fetches the combo's inner grid and, when its view is an EvraNex,
        /// allows cell editing with cell navigation and listens for value changes.
        /// </summary>
        private void cboDematExchangeBooktype_PopupOpened(object sender, RoutedEventArgs e) {
            brgrid = new GridControl();
            brgrid = cboDematExchangeBooktype.GetGridControl();
            // "as" gives null for any other view type, in which case the grid is left as it is.
            brtable = brgrid.View as EvraNex;
            if (brtable != null) {
                brtable.NavigationStyle = GridViewNavigationStyle.Cell;
                brtable.AllowEditing = true;
                brtable.CellValueChanging += new CellValueChangedEventHandler(brtable_CellValueChanging);
            }
        }

        /// <summary>
        /// Keeps one selected settlement per exchange in the demat list. Every row sharing the
        /// edited row's EXCHCODE is cleared first, then the edited row is set, whatever the new
        /// cell value is. With rows E1/1 (selected), E1/2 and E2/1 (selected), editing E1/2 leaves
        /// E1/2 and E2/1 selected.
        /// </summary>
        void brtable_CellValueChanging(object sender, CellValueChangedEventArgs e) {
            var InvoiceRow = e.Row as getSettlementMaster;
            if (InvoiceRow == null) return;
            // Compares by exchange code only, so rows of other exchanges keep their flags.
            foreach (getSettlementMaster cSettlementMaster in _listDemSettlementEntity) {
                if (cSettlementMaster.EXCHCODE == InvoiceRow.EXCHCODE)
                    cSettlementMaster.NSelect = false;
            }
            InvoiceRow.NSelect = true;
            // Setting null first makes the combo rebind when the same list is assigned again, so
            // the changed flags are shown.
            cboDematExchangeBooktype.ItemsSource = null;
            cboDematExchangeBooktype.ItemsSource = _listDemSettlementEntity;
        }

        /// <summary>
        /// Same flow as the demat handler, applied to the exchange combo and _listSettlementEntity.
        /// </summary>
        private void cboExchangeBooktype_PopupClosed(object sender, ClosePopupEventArgs e) {
            List<getSettlementMaster> selectedSettlements = new List<getSettlementMaster>();
            try {
                // A null _listSettlementEntity makes Where throw, and the catch below logs it.
                selectedSettlements = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();
                if (selectedSettlements != null && selectedSettlements.Count > 0) {
                    string test = String.Empty;
                    for (int i = 0; i < selectedSettlements.Count; i++) {
                        test += String.Format("{0},{1},{2}; ", selectedSettlements[i].EXCHCODE, selectedSettlements[i].GROUPNAME, selectedSettlements[i].VALLAN);

                    }
                    // Drops the final "; " separator from the built text.
                    if (test.Length > 0)
                        test = test.Substring(0, test.Length - 2);
                    string entryvallarexobk = string.Empty;
                    int intBookType = 0;
                    Helper.ExchBookSettle(cboExchangeBooktype, out entryvallarexobk, out entryvallarexobk, out intBookType, "");
                }
                else {
                    // No selected settlement leaves the exchange combo blank.
                    cboExchangeBooktype.Text = string.Empty;
                }
            }
            catch (Exception ex) {
                // Errors are only logged, so the popup still closes normally.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Same flow as the demat handler, applied to the purchase combo and
        /// _listPurSettlementEntity.
        /// </summary>
        private void cboPurExchangeBooktype_PopupClosed(object sender, ClosePopupEventArgs e) {
            List<getSettlementMaster> selectedSettlements = new List<getSettlementMaster>();
            try {
                // A null _listPurSettlementEntity makes Where throw, and the catch below logs it.
                selectedSettlements = _listPurSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();
                if (selectedSettlements != null && selectedSettlements.Count > 0) {
                    string test = String.Empty;
                    for (int i = 0; i < selectedSettlements.Count; i++) {
                        test += String.Format("{0},{1},{2}; ", selectedSettlements[i].EXCHCODE, selectedSettlements[i].GROUPNAME, selectedSettlements[i].VALLAN);

                    }
                    if (test.Length > 0)
                        test = test.Substring(0, test.Length - 2);
                    string entryvallarexobk = string.Empty;
                    int intBookType = 0;
                    Helper.ExchBookSettle(cboPurExchangeBooktype, out entryvallarexobk, out entryvallarexobk, out intBookType, "");
                }
                else {
                    // No selected purchase settlement leaves the combo blank.
                    cboPurExchangeBooktype.Text = string.Empty;
                }
            }
            catch (Exception ex) {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void PART_GridControl_StartSorting(object sender, RoutedEventArgs e) {
            GridControl grid = (GridControl)sender;
            // Sorting on the NSelect column works as a select-all or clear-all toggle. It reads
            // SortInfo[0] only when a sort is active.
            if (grid.SortInfo.Count == 0) return;
            // Looks up the sorted column by its field name and acts only for the NSelect column.
            if (grid.Columns[grid.SortInfo[0].FieldName].FieldName == "NSelect") {
                var itemSource = (List<getSettlementMaster>)cboExchangeBooktype.ItemsSource;
                // Nothing is toggled when the combo's list is empty.
                if (_listSettlementEntity != null && itemSource.Count > 0) {
                    // With SortingFlag true every row is selected and the text reads "(All
                    // Selected)"; with false every row is cleared and the text is blank.
                    _listSettlementEntity.ForEach(x => x.NSelect = SortingFlag);
                    cboExchangeBooktype.ItemsSource = _listSettlementEntity;
                    if (SortingFlag) {
                        cboExchangeBooktype.Text = "(All Selected)";
                    }
                    else {
                        cboExchangeBooktype.Text = "";
                    }
                    // Flipping the flag makes the next sort of NSelect do the opposite, so sorts
                    // alternate between select-all and clear-all.
                    SortingFlag = !SortingFlag;
                }
            }
        }
        /// <summary>
        /// Purchase version of the select-all toggle. It shares SortingFlag with the exchange
        /// picker, so a toggle in one picker sets the starting direction of the other.
        /// </summary>
        private void PART_PurcGridControl_StartSorting(object sender, RoutedEventArgs e) {
            GridControl grid = (GridControl)sender;
            // No active sort means SortInfo[0] does not exist, so the handler leaves.
            if (grid.SortInfo.Count == 0) return;
            if (grid.Columns[grid.SortInfo[0].FieldName].FieldName == "NSelect") {
                var itemSource = (List<getSettlementMaster>)cboPurExchangeBooktype.ItemsSource;
                if (_listPurSettlementEntity != null && itemSource.Count > 0) {
                    _listPurSettlementEntity.ForEach(x => x.NSelect = SortingFlag);
                    cboPurExchangeBooktype.ItemsSource = _listPurSettlementEntity;
                    if (SortingFlag) {
                        cboPurExchangeBooktype.Text = "(All Selected)";
                    }
                    else {
                        cboPurExchangeBooktype.Text = "";
                    }
                    // Flips the shared flag after the purchase list has been updated.
                    SortingFlag = !SortingFlag;
                }

            }
        }

        /// <summary>
        /// Purchase settlement date search, tagged 2. It needs a date strictly later than the
        /// transaction date and checks the company date range only for "brInternalMa1272".
        /// </summary>
        private void PurDateSearchClick_Click(object sender, MouseButtonEventArgs e) {
            if (OptionTyp.Equals("brInternalMa1272")) {
                if (Helper.DateCheck(dtPurTransaction, dtPurTransaction, CurrentCompany.Startdate, CurrentCompany.Enddate, null, true) == false) return;
            }

            // Equal dates are rejected; purchase on the 10th with transaction on the 10th shows
            // the message.
            if (dtPurTransaction.DateTime <= dtTransaction.DateTime) {
                MessageHelper.Show("Purchase settlement date cannot be less than or Equal to Transaction Date", "Purchase Settlement", dtPurTransaction);
                return;
            }
            // Set before the call so the shared completion handler sees the purchase tag.
            PurDtOTransT = 2;
            mClient = ServiceFactory.CreateMainReportsClient();
            IsLoading = true;
            mClient.getTransactionDetailsCompleted += mClient_getTransactionDetailsCompleted;
            mClient.getTransactionDetailsAsync(dtPurTransaction.DateTime, String.Empty, null);
        }

        /// <summary>
        /// Transaction date search, tagged 1. It has no date-order check because the other two
        /// dates are compared against this one.
        /// </summary>
        private void DateSearchClick_Click(object sender, MouseButtonEventArgs e) {
            if (OptionTyp.Equals("brInternalMa1272")) {
                // A false DateCheck result stops the search before the service client is created.
                if (Helper.DateCheck(dtTransaction, dtTransaction, CurrentCompany.Startdate, CurrentCompany.Enddate, null, true) == false) return;
            }
            PurDtOTransT = 1;
            mClient = ServiceFactory.CreateMainReportsClient();
            IsLoading = true;
            mClient.getTransactionDetailsCompleted += mClient_getTransactionDetailsCompleted;
            mClient.getTransactionDetailsAsync(dtTransaction.DateTime, String.Empty, null);
            IsLoading = true;
        }

        /// <summary>
        /// The focus call is handed to DelayedExecute rather than run straight away in Opened.
        /// </summary>
        private void dxWindow_Opened(object sender, EventArgs e) {
            this.DelayedExecute(new Action(() => {
                ReportContrReg.ccboOutput.Focus(); //To Set Focus on FormType control
            }));
        }


        #region --------  OnClickAndPrint  ---- ---

        /// <summary>
        /// OK handler of the print options control. OutputIndex selects the route: 0 printer, 1
        /// file, 3 DOS preview through mClient, and 2 Windows Preview through mReport. Both routes
        /// choose the service call by OptionTyp.
        /// </summary>
        private void ReportContrReg_OkClickEvent(object sender, EventArgs e) {
            #region ---- Print --------


            // The sender must be a PrintOptionsSC; any other type makes this cast throw.
            _PrintOptionsSC = (PrintOptionsSC)sender;
            // Maps 0 to "Printer", 1 to "File", 2 to "Windows Preview" and any other index to "DOS
            // Preview" for the history text.
            string hl = _PrintOptionsSC.OutputIndex == 0 ? "Printer" : _PrintOptionsSC.OutputIndex == 1 ? "File" : _PrintOptionsSC.OutputIndex == 2 ? "Windows Preview" : "DOS Preview";
            _OptionHistory = ServiceFactory.CreateAddonServiceClient();
            _OptionHistory.OptionHistoryAsync("Main Reports", "Contract Details - Contract Register - Print - " + hl + " Click", 2885, null);
            // The options control and window are released and closed before the report request
            // starts.
            ReportContrReg = null;
            this.dxWindow.Content = null;
            dxWindow.Close();
            IsLoading = true;
            // Printer and file pass their index (0 or 1); both previews pass 1. So OutputIndex 3
            // gives optshowempty 1.
            int optshowempty = (_PrintOptionsSC.OutputIndex == 0 || _PrintOptionsSC.OutputIndex == 1) ? Convert.ToInt32(_PrintOptionsSC.OutputIndex) : 1;
            string Booktype = string.Empty;
            // Only this option type uses book types. The check box means all book types and sends
            // an empty string; otherwise the selected GroupCodes are joined.
            if (OptionTyp.Equals("brzonebrok1931")) {
                if (chkBookType.IsChecked == true) {
                    Booktype = string.Empty;
                }
                else {
                    string opt = string.Empty;
                    string mBooktype = string.Empty;
                    for (int i = 0; i <= cbcBookType.SelectedItems.Count - 1; i++) {
                        // Two selected groups A and B build "A,B," here.
                        opt = opt + ((Model.Booktype)(cbcBookType.SelectedItems[i])).GroupCode + ",";
                    }
                    // Trimming the trailing comma gives "A,B"; with nothing selected Booktype
                    // stays empty.
                    if (opt.Length > 0) mBooktype = opt.Substring(0, opt.Length - 1);
                    Booktype = mBooktype;
                }
            }
            // Every output other than Windows Preview (2) goes through the main reports client.
            if (_PrintOptionsSC.OutputIndex != 2) {
                // The request is sent only when ValidationError returns true; otherwise loading is
                // cleared and nothing is sent.
                if (ValidationError() == true) {
                    System.Collections.IList mfirms = cbcFirm.SelectedItems;
                    for (int i = 0; i <= mfirms.Count - 1; i++) {
                        var mFirm = (GetFirmMaster)(mfirms[i]);
                    }

                    int mselect = 0;
                    // 1 when the number of selected firms equals the size of _Firm, for example 5
                    // of 5 gives 1 and 4 of 5 gives 0.
                    if (mfirms.Count == _Firm.Count)
                        mselect = 1;
                    else
                        mselect = 0;

                    mClient = ServiceFactory.CreateMainReportsClient();
                    // The reply arrives in the matching handler attached just before each
                    // asynchronous call.
                    if (OptionTyp.Equals("brContractNo1708")) {
                        mClient.getDosContractregisterCompleted += mClient_getDosContractregisterCompleted;
                        this.mClient.getDosContractregisterAsync(dtFrm.DateTime, dtTo.DateTime, _PrintOptionsSC.OutputIndex, optshowempty, _PrintOptionsSC.cFileName, _PrintOptionsSC.IsReportOrderAlpha == true ? 1 : 0);
                    }
                    else if (OptionTyp.Equals("brzonebrok1931")) {
                        mClient.getdosbrokdatecompareCompleted += mClient_getdosbrokdatecompareCompleted;
                        // Each checked box is sent as 1; an entire-exchange request sends an empty
                        // exchange text instead of cbcExchange.Text.
                        this.mClient.getdosbrokdatecompareAsync(chkEntireExch.IsChecked == true ? 1 : 0, chkEntireExch.IsChecked == true ? string.Empty : cbcExchange.Text, chkBookType.IsChecked == true ? 1 : 0, Booktype, Convert.ToInt32(spnSettlement.Value), Convert.ToInt32(spnSettleTo.Value), dtCurrFrm.DateTime, dtCurrTo.DateTime, dtPrvFrm.DateTime, dtPrvTo.DateTime, mselect, 1, 0, string.Empty, string.Empty, string.Empty, cboTranTyp.Text, cboMethod.Text, chkSubBrok.IsChecked == true ? 1 : 0, chkPY.IsChecked == true ? 1 : 0, cbcFirm.Text, _PrintOptionsSC.OutputIndex, optshowempty, _PrintOptionsSC.cFileName, _PrintOptionsSC.IsReportOrderAlpha == true ? 1 : 0);
                    }
                    else if (OptionTyp.Equals("brVallanWise1780")) {
                        // Each flag is 1 when the stock-balance text contains the given phrase, so
                        // a text holding several phrases sets several flags.
                        int attachsqroff = cboStockBal.Text.Contains("Transfer Mode Clearance") ? 1 : 0;
                        mClient.DosNbfcctrlCompleted += mClient_DosNbfcctrlCompleted;
                        mClient.DosNbfcctrlAsync(Convert.ToInt32(cboStockBal.Text.Contains("Clear Fin. Balance")), Convert.ToInt32(cboStockBal.Text.Contains("Clear Stocks")), cbcFirm.Text, cboTranTyp.Text, dtCurrTo.DateTime, dtCurrFrm.DateTime, dtPrvFrm.DateTime, _PrintOptionsSC.OutputIndex, optshowempty, _PrintOptionsSC.cFileName, _PrintOptionsSC.IsReportOrderAlpha == true ? 1 : 0, attachsqroff);

                    }
                    else {
                        // An OptionTyp with no print route sends nothing and clears loading.
                        IsLoading = false;
                    }
                }
                else {
                    IsLoading = false;
                }
            }
            else {
                // Windows Preview repeats the same validation, firm count and arguments, but uses
                // the my-reports client and its own completion handlers.
                if (ValidationError() == true) {
                    System.Collections.IList mfirms = cbcFirm.SelectedItems;
                    for (int i = 0; i <= mfirms.Count - 1; i++) {
                        var mFirm = (GetFirmMaster)(mfirms[i]);
                    }

                    int mselect = 0;
                    // All firms selected gives 1, the same rule as the non-preview branch.
                    if (mfirms.Count == _Firm.Count) {
                        mselect = 1;
                    }
                    else {
                        mselect = 0;
                    }
                    // A new reports client per print, with the handler attached to that instance.
                    mReport = ServiceFactory.CreateMyReportsClient();
                    if (OptionTyp.Equals("brContractNo1708")) {
                        mReport.getDosContractregisterCompleted += mReport_getDosContractregisterCompleted;
                        this.mReport.getDosContractregisterAsync(dtFrm.DateTime, dtTo.DateTime, _PrintOptionsSC.OutputIndex, optshowempty, _PrintOptionsSC.cFileName, _PrintOptionsSC.IsReportOrderAlpha == true ? 1 : 0);
                    }
                    else if (OptionTyp.Equals("brzonebrok1931")) {
                        mReport.getdosbrokdatecompareCompleted += mReport_getdosbrokdatecompareCompleted;
                        this.mReport.getdosbrokdatecompareAsync(chkEntireExch.IsChecked == true ? 1 : 0, chkEntireExch.IsChecked == true ? String.Empty : cbcExchange.Text, chkBookType.IsChecked == true ? 1 : 0, Booktype, Convert.ToInt32(spnSettlement.Value), Convert.ToInt32(spnSettleTo.Value), dtCurrFrm.DateTime, dtCurrTo.DateTime, dtPrvFrm.DateTime, dtPrvTo.DateTime, mselect, 1, 0, string.Empty, String.Empty, String.Empty, cboTranTyp.Text, cboMethod.Text, chkSubBrok.IsChecked == true ? 1 : 0, chkPY.IsChecked == true ? 1 : 0, cbcFirm.Text, _PrintOptionsSC.OutputIndex, optshowempty, _PrintOptionsSC.cFileName, _PrintOptionsSC.IsReportOrderAlpha == true ? 1 : 0);

                    }
                    else if (OptionTyp.Equals("brVallanWise1780")) {
                        int attachsqroff = cboStockBal.Text.Contains("Transfer Mode Clearance") ? 1 : 0;
                        mReport.DosNbfcctrlCompleted += mReport_DosNbfcctrlCompleted;
                        mReport.DosNbfcctrlAsync(Convert.ToInt32(cboStockBal.Text.Contains("Clear Fin. Balance")), Convert.ToInt32(cboStockBal.Text.Contains("Clear Stocks")), cbcFirm.Text, cboTranTyp.Text, dtCurrTo.DateTime, dtCurrFrm.DateTime, dtPrvFrm.DateTime, _PrintOptionsSC.OutputIndex, optshowempty, _PrintOptionsSC.cFileName, _PrintOptionsSC.IsReportOrderAlpha == true ? 1 : 0, attachsqroff);

                    }
                    else {
                        // No matching report for this option type, so loading is switched off.
                        IsLoading = false;
                    }
                }
                else {
                    IsLoading = false;
                }
            }


            #endregion ---- Print --------


        }


        #endregion --------  Onclick And Print Event ----

        /// <summary>
        /// Clearing dxWindow once the window has closed leaves no reference to a closed window.
        /// </summary>
        private void dxBillPrint_Closed(object sender, EventArgs e) {
            dxWindow = null;
        }

    }
}
