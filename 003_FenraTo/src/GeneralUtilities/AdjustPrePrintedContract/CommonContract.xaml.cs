/*
 * Loads, edits and saves the pre-printed contract layout settings for a chosen exchange and
 * branch, or for a branch alone when contracts are merged. The constructor starts an async fetch
 * of the exchange and branch lists, and its completion handler fills the two selectors and turns
 * merge mode on. Refresh and Save, wired to the action toolbar, read the NSelect flags on those
 * lists and call the utility service. The loaded settings object becomes the DataContext of
 * MainLayout, so every bound field on the form edits that one object, and Save sends that same
 * object back. Each service call creates a new client in mClient, subscribes the matching
 * completion handler and clears IsLoading when the result arrives.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using FenraTo.UtilityServiceProxy;
using Model;
using AppControls;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;


namespace FenraTo.GeneralUtilities.AdjustPrePrintedContract
{
    public partial class CommonContract : AppControls.BaseControl, AppControls.IBaseControl
    {
        /// <summary>
        /// Client for the call in flight; each request method replaces it with a freshly created
        /// client before subscribing its completion handler.
        /// </summary>
        UtilityServiceClient mClient = null;

        //Model
        List<PrePrintedCommonContractSC> lstBranch = null;
        /// <summary>
        /// Settings rows from or to the service; only element 0 is used, both for loading and
        /// saving.
        /// </summary>
        List<PrePrintedCommonContractSC> lstMain = null;
        /// <summary>
        /// Exchange and branch rows use the same model type; their NSelect flag records whether the
        /// row is ticked in its selector.
        /// </summary>
        List<PrePrintedCommonContractSC> lstExchange = null;
        /// <summary>
        /// Rows shown in the shortcut key panel, built once by ShortCutBind.
        /// </summary>
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Raw service result for the exchange/branch request, read by position in the completion
        /// handler.
        /// </summary>
        List<ListContainer> lstCont = null;

        /// <summary>
        /// Every bound field reads and writes through MainLayout's DataContext, so assigning a new
        /// object here rebinds the whole form at once.
        /// </summary>
        public PrePrintedCommonContractSC prePrintContext
        {
            get { return (PrePrintedCommonContractSC)MainLayout.DataContext; }
            set { MainLayout.DataContext = value; }
        }

        public string GetTitle()
        {
            return "Preprinted Contract Setup";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return null;
            }
        }

        /// <summary>
        /// InitializeComponent must run first because every later step touches named controls. The
        /// list request is only started here; its results arrive later in
        /// mClient_getExchangeBranchCodeCompleted, so the blank settings object assigned next is
        /// what the form shows until the user refreshes.
        /// </summary>
        public CommonContract()
        {
            InitializeComponent();
            _CurrActionControl = ActControl;

            getExchangeBranchCode();

            prePrintContext = new PrePrintedCommonContractSC();

            ActionFunction();

            ShortCutBind();
        }

        /// <summary>
        /// Abort drops any call still in flight before the completion handlers are detached. The
        /// named controls and lists are then set to null, so this control must not be used after
        /// Dispose.
        /// </summary>
        public void Dispose()
        {

            if (mClient != null)
            {
                mClient.Abort();
                mClient.getExchangeBranchCodeCompleted -= new EventHandler<getExchangeBranchCodeCompletedEventArgs>(mClient_getExchangeBranchCodeCompleted);
                mClient.getCommonContractSetupCompleted -= new EventHandler<FenraTo.UtilityServiceProxy.getCommonContractSetupCompletedEventArgs>(mClient_getCommonContractSetupCompleted);
                mClient.SaveCommonContractSetupCompleted -= new EventHandler<SaveCommonContractSetupCompletedEventArgs>(mClient_SaveCommonContractSetupCompleted);
                mClient = null;
            }

            lstBranch = null;
            lstMain = null;
            lstExchange = null;
            lstShortcutInfo = null;
            lstCont = null;

            // Clearing ItemsSource releases the selector bindings to the branch and exchange lists
            // before the controls themselves are dropped.
            leBranch.ItemsSource = null;
            cbcExchange.ItemsSource = null;

            chkMergeContract.Checked -= new System.Windows.RoutedEventHandler(chkMergeContract_Checked);
            chkMergeContract.Unchecked -= new System.Windows.RoutedEventHandler(chkMergeContract_Unchecked);
            leBranch.PopupClosed -= new ClosePopupEventHandler(leBranch_PopupClosed);
            cbcExchange.PopupClosed -= new ClosePopupEventHandler(cbcExchange_PopupClosed);

            chkMergeContract = null;
            leBranch = null;
            cbcExchange = null;
            ActControl = null;
            myTabControl = null;
            contractSetup = null;
            txtLengthOfContract = null;
            txtColOrdNo = null;
            txtColNoOrdTime = null;
            txtColNoTradeNo = null;
            txtColNoTradeTime = null;
            txtColNoQuantity = null;
            txtColNoSecurity = null;
            txtColNoPurchaseRate = null;
            txtColNoBrokerage = null;
            txtColNoRateBrokerage = null;
            txtColNoAmountMarket = null;
            txtColNoClosingRate = null;
            txtColNoNetTotal = null;
            txtColNoBuySell = null;
            txtNoOfLines = null;
            txtFiller1 = null;
            txtFiller2 = null;
            txtTopLinesLeft = null;
            txtLinesAfterBillHeader = null;
            txtPageBreakLineNo = null;
            txtPositionofContractNo = null;
            txtPositionofContractDt = null;
            txtPositionofSettlementNo = null;
            txtPositionofSettlementPeriod = null;
            contractSetup2 = null;
            txtColNoOfContractNo = null;
            txtColNoOfContractDt = null;
            txtColNoOfSettlementNo = null;
            txtColNoOfSettlementPeriod = null;
            txtLinesLeftYesNo = null;
            txtSepServiceTaxCol = null;
            txtConsentNotePrinted = null;
            txtLinesConsentNote = null;
            txtColNoMessersBeginAt = null;
            txtColNoAddressBeginAt = null;
            txtPrintEntireOrdNo = null;
            txtPrintEntireTradeNo = null;
            txtPrintAvgRateEndEveryScrip = null;
            txtDoubleSidedContract = null;
            txtPrintDPDetailsOnContract = null;
            txtPrintBFDetailsContract = null;
            txtPrintClientNameCondense = null;
            txtPrintNoDelStatusContract = null;
            txtConsentNoteHorizontalManner = null;
            txtPrintFirmsAddTopContract = null;
            txtPrintContractplusBillHeader = null;
            txtSpecifyPrintNetTotalsConsentNote = null;
            txtSpecifyDPDetailsPrintSideways = null;
            txtSpecifyPayInAndPayout = null;
            contractSetup3 = null;
            txtSpecifySideBoxPrintDates = null;
            txtSpecifyColNoAddPrinted = null;
            txtSpecifyTerminalCodePrinted = null;
            txtSpecifyBrokTurnTotalPrinted = null;
            txtSpecifyTaxPrintedContract = null;
            txtSpecifyVallanPrintedDepository = null;
            txtSpecifyComputerStationaryPrint = null;
            txtSpecifyExtraLeviesPrinted = null;
            txtSpecifyExtraLeviesLineLeftPrint = null;
            txtLengthScripPurSide = null;
            txtLengthScripSalesSide = null;
            txtPrintCrDrAmountCol = null;
            txtPrintSTTAnnexPartContract = null;
            txtPrintImpInfoBold = null;
            txtPrintNetAmtDelItem = null;
            txtBuySellProblem = null;
            txtBrokPerShareColumn = null;
            txtTelNumbersContract = null;
            txtPrintClientCodeInspite = null;
            txtPrintExtraInformInstClients = null;
            txtPrintOrdAnnexConsContract = null;
            txtSpecifyColClientCodeConsentNote = null;
            txtSpecifyColDateConsentNote = null;
            txtCalBrokasPer01Method = null;

            this.DataContext = null;
            this.Content = null;
            _CurrActionControl = null;
        }

        /// <summary>
        /// The toolbar calls these delegates; each returns true whether or not the action went
        /// ahead.
        /// </summary>
        private void ActionFunction()
        {
            ActControl.RefreshFunc = new Func<bool>(Refresh_Click);
            ActControl.InfoFunc = new Func<bool>(Info_Click);
            ActControl.SaveFunc = new Func<bool>(Save_Click);
        }

        /// <summary>
        /// Sets IsLoading before starting the request; the completion handler clears it.
        /// </summary>
        void getExchangeBranchCode()
        {
            IsLoading = true;
            mClient = ServiceFactory.CreateUtilityServiceClient();
            mClient.getExchangeBranchCodeCompleted += new EventHandler<getExchangeBranchCodeCompletedEventArgs>(mClient_getExchangeBranchCodeCompleted);
            mClient.getExchangeBranchCodeAsync();
        }

        /// <summary>
        /// Only the first ticked exchange and the first ticked branch are sent, even when several
        /// are ticked. For example, with branches B1 and B2 ticked and merge off, the settings for
        /// the first ticked exchange and B1 are loaded.
        /// </summary>
        bool Refresh_Click()
        {
            // lstExchange and lstBranch are null until mClient_getExchangeBranchCodeCompleted has
            // run, so invoking Refresh before the first load completes does nothing.
            if (lstExchange == null || lstBranch == null)
                return true;
            var lstSelectedExchAll = lstExchange.Where(x => x.NSelect == true).ToList();
            var lstSelectedBranchAll = lstBranch.Where(x => x.NSelect == true).ToList();

            // Without merge both an exchange and a branch are required, and a message names
            // whichever is missing and focuses its selector; in merge mode only a branch is
            // checked.
            if (chkMergeContract.IsChecked == false)
            {
                if (lstSelectedExchAll.Count == 0)
                    MessageHelper.Show("Select at least one Exchange", "", cbcExchange);
                else if (lstSelectedBranchAll.Count == 0)
                    MessageHelper.Show("Select at least one Branch", "", leBranch);
                else
                    getCommonContractSetup(lstSelectedExchAll[0].cExchCode, lstSelectedBranchAll[0].BRANCHCODE);
            }
            else
            {
                if (lstSelectedBranchAll.Count == 0)
                    MessageHelper.Show("Select at least one Branch", "", leBranch);
                else
                    getCommonContractSetup("", lstSelectedBranchAll[0].BRANCHCODE);
            }

            return true;
        }

        /// <summary>
        /// The result arrives in mClient_getCommonContractSetupCompleted, which replaces the form's
        /// DataContext.
        /// </summary>
        void getCommonContractSetup(string tcExchCode, string tcBranchCode)
        {
            IsLoading = true;
            mClient = ServiceFactory.CreateUtilityServiceClient();
            mClient.getCommonContractSetupCompleted += new EventHandler<getCommonContractSetupCompletedEventArgs>(mClient_getCommonContractSetupCompleted);
            // In merge mode the exchange is sent as an empty string and the branch is the
            // selected branch code passed in.
            if(chkMergeContract.IsChecked == false)          
                mClient.getCommonContractSetupAsync(tcExchCode,tcBranchCode);
            else 
                mClient.getCommonContractSetupAsync("", tcBranchCode);
        }

        /// <summary>
        /// Unlike Refresh, Save passes every ticked exchange and branch to the service together
        /// with the single settings object currently on the form.
        /// </summary>
        private bool Save_Click()
        {
            if (lstExchange == null || lstBranch == null)
                return true;
            var lstSelectedExchAll = lstExchange.Where(x => x.NSelect == true).ToList();
            var lstSelectedBranchAll = lstBranch.Where(x => x.NSelect == true).ToList();

            // lstMain is rebuilt so the service always receives exactly one settings row: the
            // object the form is bound to.
            lstMain = new List<PrePrintedCommonContractSC>();
            lstMain.Add(prePrintContext);

            // The same selection checks as Refresh apply; in merge mode the exchange list is sent
            // as it stands, possibly empty, because the selector is disabled.
            if (chkMergeContract.IsChecked == false)
            {
                if (lstSelectedExchAll.Count == 0)
                    MessageHelper.Show("Select at least one Exchange", "", cbcExchange);
                else if (lstSelectedBranchAll.Count == 0)
                    MessageHelper.Show("Select at least one Branch", "", leBranch);
                else
                    SavePrePrintContractSetup(lstMain, lstSelectedExchAll, lstSelectedBranchAll);
            }
            else
            {
                if (lstSelectedBranchAll.Count == 0)
                    MessageHelper.Show("Select at least one Branch", "", leBranch);
                else
                    SavePrePrintContractSetup(lstMain, lstSelectedExchAll, lstSelectedBranchAll);
            }

            return true;
        }

        /// <summary>
        /// The merge flag is sent as a bool; Convert.ToBoolean turns an unset (null) IsChecked into
        /// false.
        /// </summary>
        public void SavePrePrintContractSetup(List<PrePrintedCommonContractSC> lstData, List<PrePrintedCommonContractSC> lstExchData, List<PrePrintedCommonContractSC> lstBranchData)
        {
            IsLoading = false;
            mClient = ServiceFactory.CreateUtilityServiceClient();
            mClient.SaveCommonContractSetupCompleted += new EventHandler<SaveCommonContractSetupCompletedEventArgs>(mClient_SaveCommonContractSetupCompleted);
            mClient.SaveCommonContractSetupAsync(lstData, lstExchData, lstBranchData, Convert.ToBoolean(chkMergeContract.IsChecked));
        }

        bool Info_Click()
        {
            ShowShortcutKeyInfo = true;
            return true;
        }

        /// <summary>
        /// Two fixed entries describe the Alt+R and Alt+S shortcuts in the shortcut info grid.
        /// </summary>
        void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }

        /// <summary>
        /// In merge mode the exchange is not used for loading, so its selector is disabled while
        /// the box is ticked.
        /// </summary>
        private void chkMergeContract_Checked(object sender, RoutedEventArgs e)
        {
            cbcExchange.IsEnabled = false;
        }

        private void chkMergeContract_Unchecked(object sender, RoutedEventArgs e)
        {
            cbcExchange.IsEnabled = true;
        }

        /// <summary>
        /// Clears NSelect row by row over the visible rows only, so rows hidden by a grid filter
        /// keep their flag. Resetting ItemsSource to the same list forces the grid to redraw the
        /// changed cells.
        /// </summary>
        private void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            if (leBranch.GetGridControl() != null)
            {
                GridControl gridControl = leBranch.GetGridControl();
                int rowCount = gridControl.VisibleRowCount;

                for (int rowHandle = 0; rowHandle < rowCount; rowHandle++)
                    gridControl.SetCellValue(rowHandle, leBranch.GetGridControl().Columns["NSelect"], false);

                var temp = gridControl.ItemsSource;
                gridControl.ItemsSource = null;
                gridControl.ItemsSource = temp;
   
            }
        }

        /// <summary>
        /// Mirror of chkSelectAll_Unchecked: sets NSelect on each visible row, then rebinds the
        /// grid to show the change.
        /// </summary>
        private void chkSelectAll_checked(object sender, RoutedEventArgs e)
        {
            if (leBranch.GetGridControl() != null)
            {
                GridControl gridControl = leBranch.GetGridControl();
                int rowCount = gridControl.VisibleRowCount;

                for (int rowHandle = 0; rowHandle < rowCount; rowHandle++)
                    gridControl.SetCellValue(rowHandle, leBranch.GetGridControl().Columns["NSelect"], true);

                var temp = gridControl.ItemsSource;
                gridControl.ItemsSource = null;
                gridControl.ItemsSource = temp;
            }
        }

        /// <summary>
        /// Acts only when the grid's first column is the NSelect column and the first sort entry is
        /// on NSelect; sorting by that column then ticks every branch in lstBranch and rebinds the
        /// selector, instead of leaving the rows only sorted.
        /// </summary>
        private void PART_GridControl_StartSorting(object sender, RoutedEventArgs e)
        {
            GridControl gridControl = sender as GridControl;
            if (gridControl != null)
            {
                if (gridControl.Columns[0].FieldName == "NSelect")
                {
                    if (gridControl.Columns[gridControl.SortInfo[0].FieldName].FieldName == "NSelect")
                    {
                        foreach (var collection in lstBranch)
                        {
                            collection.NSelect = true;
                        }
                        leBranch.ItemsSource = lstBranch;
                    }
                }
            }
        }

        /// <summary>
        /// Builds the selector text from the ticked branches. With three branches and A and B
        /// ticked, the loop gives "A;B;" and Substring drops the trailing separator to show "A;B";
        /// all three ticked shows "(All Selected)" and none shows "(Not Selected)".
        /// </summary>
        private void leBranch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            var SelectedCol = lstBranch.Where(p => p.NSelect.Equals(true)).ToList();
            if (SelectedCol != null && SelectedCol.Count > 0)
            {
                if (SelectedCol.Count.Equals(lstBranch.Count))
                {
                    leBranch.Text = "(All Selected)";
                }

                else
                {
                    string filter = string.Empty;
                    foreach (var cols in SelectedCol)
                    {
                        filter = filter + cols.BRANCHCODE + ";";
                    }

                    leBranch.Text = filter.Substring(0, filter.Length - 1);
                }
            }
            else
            {
                leBranch.Text = "(Not Selected)";
            }
        }

        /// <summary>
        /// Same summary as leBranch_PopupClosed, built from exchange codes; for example exchanges X
        /// and Y ticked out of three shows "X;Y".
        /// </summary>
        private void cbcExchange_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            var SelectedCol = lstExchange.Where(p => p.NSelect.Equals(true)).ToList();
            if (SelectedCol != null && SelectedCol.Count > 0)
            {
                if (SelectedCol.Count.Equals(lstExchange.Count))
                {
                    cbcExchange.Text = "(All Selected)";
                }

                else
                {
                    string filter = string.Empty;
                    foreach (var cols in SelectedCol)
                    {
                        filter = filter + cols.cExchCode + ";";
                    }

                    cbcExchange.Text = filter.Substring(0, filter.Length - 1);
                }
            }
            else
            {
                cbcExchange.Text = "(Not Selected)";
            }
        }

        /// <summary>
        /// A message appears only when the pressed key is not Y, N, Tab or Return and the box is
        /// still blank; the keystroke itself is left to the editor.
        /// </summary>
        private void CheckYesNo_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key != Key.Y && e.Key != Key.N && e.Key != Key.Tab && e.Key != Key.Return)
            {
                if (string.IsNullOrWhiteSpace(((TextEdit)sender).Text))
                    MessageHelper.Show("Specify Y for Yes and N for No", "Message", (TextEdit)sender);
            }
        }

        /// <summary>
        /// Space toggles the popup of a combo box: an open popup is closed and a closed one is
        /// shown.
        /// </summary>
        private void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            Control control = sender as Control;
            if (e.Key == Key.Space)
            {
                // if it is combobox open or close the popup
                if (control is ComboBoxEdit)
                {
                    ComboBoxEdit cmb = (ComboBoxEdit)control;
                    if (cmb.IsPopupOpen)
                        cmb.ClosePopup();
                    else
                        cmb.ShowPopup();
                }
                // if it is lookup open ShowPopup
                if (control is LookUpEditBase)
                {
                    LookUpEditBase lookUpEditBase = (LookUpEditBase)control;
                    if (lookUpEditBase.IsPopupOpen)
                        lookUpEditBase.ShowPopup();
                    else
                        lookUpEditBase.ClosePopup();
                }
            }
        }

        //Exchange/Branch Code
        void mClient_getExchangeBranchCodeCompleted(object sender, getExchangeBranchCodeCompletedEventArgs e)
        {
            IsLoading = false;
            lstCont = new List<ListContainer>();
            lstExchange = new List<PrePrintedCommonContractSC>();
            lstBranch = new List<PrePrintedCommonContractSC>();

            // Setting IsChecked here also raises the Checked event, whose handler disables the
            // exchange selector as the next line does.
            chkMergeContract.IsChecked = true;
            cbcExchange.IsEnabled = false;

            if (DeCompressor.ErrorHandle(e.Error, "Error", leBranch))
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, out lstCont, true))
                    if (lstCont != null)
                    {
                        if (lstCont.Count > 1)
                        {
                            // The service result is read by position: element 0 holds the
                            // exchanges and element 1 holds the branches. A result with a single
                            // element loads neither list.
                            lstExchange = DeCompressor.Execute<List<PrePrintedCommonContractSC>>(lstCont[0].ListItem);
                            lstBranch = DeCompressor.Execute<List<PrePrintedCommonContractSC>>(lstCont[1].ListItem);

                            // The first exchange and first branch codes are only written into the
                            // selector text; their NSelect flags are not changed, so Refresh still
                            // needs rows ticked with NSelect.
                            if (lstExchange.Count > 0)
                            {
                                cbcExchange.ItemsSource = lstExchange;
                                cbcExchange.Text = lstExchange[0].cExchCode;
                            }
                            if (lstBranch.Count > 0)
                            {
                                leBranch.ItemsSource = lstBranch;
                                leBranch.Text = lstBranch[0].BRANCHCODE;
                            }
                        }
                    }
        }

        //Refresh Button
        void mClient_getCommonContractSetupCompleted(object sender, FenraTo.UtilityServiceProxy.getCommonContractSetupCompletedEventArgs e)
        {
            IsLoading = false;
            lstMain = new List<PrePrintedCommonContractSC>();
            if (DeCompressor.ErrorHandle(e.Error, "Error", txtLengthOfContract, ""))
            { 
                if(DeCompressor.Execute<List<PrePrintedCommonContractSC>>(e.Result, out lstMain))
                    if (lstMain != null)
                    {
                        if (lstMain.Count > 0)
                        {
                            // Only the first row is shown; any further rows in the result are
                            // ignored.
                            prePrintContext = lstMain[0];
                        }
                        else
                            prePrintContext = new PrePrintedCommonContractSC();
                    }
            }
        }

        //Save Button
        void mClient_SaveCommonContractSetupCompleted(object sender, FenraTo.UtilityServiceProxy.SaveCommonContractSetupCompletedEventArgs e)
        {
            IsLoading = false;

            if (DeCompressor.ErrorHandle(e.Error, "Error", chkMergeContract))
            { 
                // The service reports success with the string "99". Any other result is reported
                // as a failed save.
                if (e.Result == "99")
                    MessageHelper.Show("Records Inserted Successfully", "Success", chkMergeContract);
                else
                    MessageHelper.Show("Records could not be saved", "Error", chkMergeContract);
            }
        }
    }
}
