/*
 * Lets a user pick branches and edit the preprinted contract layout for the NCDX exchange, loading
 * that layout from a utility service and saving it back. The constructor starts an asynchronous
 * branch request, and its reply fills lstBranch and the leBranch lookup. Refresh loads the setup
 * of the first ticked branch into prePrintContext, which the form edits through MainLayout's
 * DataContext. Save sends that context, the exchange rows and every ticked branch. Each request
 * builds a new client in mClient and hooks only its own completion handler, and Dispose aborts
 * that client and releases the lists and controls.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Input;

namespace FenraTo.GeneralUtilities.AdjustPrePrintedContract
{
    public partial class CommonContractNCDX : AppControls.BaseControl, AppControls.IBaseControl
    {
        /// <summary>
        /// The form's editors bind to MainLayout.DataContext, so assigning a new model here swaps
        /// everything they show. The getter casts, so that DataContext must hold this model type or
        /// be null.
        /// </summary>
        public Model.PrePrintedCommonContractNCDEXSC prePrintContext
        {
            get { return (Model.PrePrintedCommonContractNCDEXSC)MainLayout.DataContext; }
            set { MainLayout.DataContext = value; }
        }
        /// <summary>
        /// Holds the client of the latest request, because each request method overwrites it with a
        /// newly created one.
        /// </summary>
        private FenraTo.UtilityServiceProxy.UtilityServiceClient mClient = null;
        /// <summary>
        /// Branch rows from the service, each with an NSelect flag that the lookup grid sets. The
        /// field stays null until the branch reply arrives.
        /// </summary>
        private List<Model.PrePrintedCommonContractNCDEXSC> lstBranch = null;
        /// <summary>
        /// The setup records. Save rebuilds this list with the edited context as its only item, and
        /// the load reply refills it from the service.
        /// </summary>
        private List<Model.PrePrintedCommonContractNCDEXSC> lstMain = null;
        /// <summary>
        /// Created empty by the branch reply. Save appends a row carrying only the exchange code
        /// and passes the list to the service.
        /// </summary>
        private List<Model.PrePrintedCommonContractNCDEXSC> lstExchange = null;
        private List<AppControls.tbllds> lstShortcutInfo = null;
        /// <summary>
        /// The service call starts before a model is bound. Until its reply arrives, Refresh and
        /// Save return without doing anything, and txtPrintEntireOrdNo starts as "N".
        /// </summary>
        public CommonContractNCDX()
        {
            InitializeComponent();
            _CurrActionControl = ActControl;
            getExchangeBranchCode();
            prePrintContext = new Model.PrePrintedCommonContractNCDEXSC();
            ActionFunction();
            ShortCutBind();
            txtPrintEntireOrdNo.Text="N";
        }
        #region Functions
        /// <summary>
        /// Connects the shared action bar's Refresh, Info and Save buttons to this control's
        /// handlers, each of which returns true.
        /// </summary>
        private void ActionFunction()
        {
            ActControl.RefreshFunc = new Func<bool>(Refresh_Click);
            ActControl.InfoFunc = new Func<bool>(Info_Click);
            ActControl.SaveFunc = new Func<bool>(Save_Click);
        }
        private void getExchangeBranchCode()
        {
            // IsLoading stays set until mClient_getBranchCodeNSDXCompleted clears it.
            IsLoading = true;
            mClient = ServiceFactory.CreateUtilityServiceClient();
            mClient.getBranchCodeNSDXCompleted += new EventHandler<UtilityServiceProxy.getBranchCodeNSDXCompletedEventArgs>(mClient_getBranchCodeNSDXCompleted);
            mClient.getBranchCodeNSDXAsync(null);
        }
        private bool Refresh_Click()
        {
            List<Model.PrePrintedCommonContractNCDEXSC> lstTemp = new List<Model.PrePrintedCommonContractNCDEXSC>();
            // Refresh needs the branch list from getExchangeBranchCode. Before that reply arrives,
            // lstBranch is null and Refresh does nothing.
            if (lstExchange == null || lstBranch == null)
                return true;
            // Only the first ticked branch is loaded. For example, with branches B1 and B3 ticked
            // in that order, the setup for B1 is requested.
            lstTemp = (from x in lstBranch where x.NSelect == true select x).ToList();
            if (lstTemp.Count == 0)
                AppControls.MessageHelper.Show("Select at least one Branch", "", leBranch);
            else
                getCommonContractSetup("", lstTemp[0].BRANCHCODE);
            return true;
        }

        private void getCommonContractSetup(string tcExchCode, string tcBranchCode)
        {
            IsLoading = true;
            mClient = ServiceFactory.CreateUtilityServiceClient();
            mClient.getCommonContractSetupCompleted += new EventHandler<UtilityServiceProxy.getCommonContractSetupCompletedEventArgs>(mClient_getCommonContractSetupCompleted);
            // The request uses the fixed exchange code "NCDX" and the tcBranchCode parameter.
            // tcExchCode is not used.
            mClient.getCommonContractSetupAsync("NCDX", tcBranchCode, null);
        }
        /// <summary>
        /// Unlike Refresh, Save passes every ticked branch to the service, not just the first.
        /// </summary>
        private bool Save_Click()
        {
            if (lstExchange == null || lstBranch == null)
                return true;
            lstExchange.Add(new Model.PrePrintedCommonContractNCDEXSC()
            {
                cExchCode = "NCDX"
            });
            List<Model.PrePrintedCommonContractNCDEXSC> lstTemp = new List<Model.PrePrintedCommonContractNCDEXSC>();
            lstTemp = (from x in lstBranch where x.NSelect == true select x).ToList();
            // lstMain is rebuilt here so that the request carries only the record currently bound
            // to the form.
            lstMain = new List<Model.PrePrintedCommonContractNCDEXSC>();
            lstMain.Add(prePrintContext);
            if (lstTemp.Count == 0)
                AppControls.MessageHelper.Show("Select at least one Branch", "", leBranch);
            else
                SavePrePrintContractSetup(lstMain, lstExchange, lstTemp);
            return true;
        }
        /// <summary>
        /// Sends the setup list, exchange list and branch list with a false flag. The reply is
        /// handled in mClient_SaveCommonContractNSDEXSetupCompleted.
        /// </summary>
        public void SavePrePrintContractSetup(List<Model.PrePrintedCommonContractNCDEXSC> lstData, List<Model.PrePrintedCommonContractNCDEXSC> lstExchData, List<Model.PrePrintedCommonContractNCDEXSC> lstBranchData)
        {
            IsLoading = false;
            mClient = ServiceFactory.CreateUtilityServiceClient();
            mClient.SaveCommonContractNSDEXSetupCompleted += new EventHandler<UtilityServiceProxy.SaveCommonContractNSDEXSetupCompletedEventArgs>(mClient_SaveCommonContractNSDEXSetupCompleted);
            mClient.SaveCommonContractNSDEXSetupAsync(lstData, lstExchData, lstBranchData, false, null);
            
        }
        private bool Info_Click()
        {
            // Shows the grid that ShortCutBind filled.
            ShowShortcutKeyInfo = true;
            return true;
        }

        private void ShortCutBind()
        {
            lstShortcutInfo = new List<AppControls.tbllds>();
            // Each row gives the action name, its key combination and a description, for display
            // in the shortcut grid.
            lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }

        /// <summary>
        /// If the branch grid's first column is NSelect and sorting starts on that column, every
        /// branch gets ticked and the lookup is rebound so the new values show.
        /// </summary>
        private void PART_GridControl_StartSorting(object sender, RoutedEventArgs e)
        {
            DevExpress.Xpf.Grid.GridControl senderFilter = (DevExpress.Xpf.Grid.GridControl)sender;
            if (senderFilter != null)
            {
                if (senderFilter.Columns[0].FieldName == "NSelect")
                {
                    if (senderFilter.Columns[(senderFilter.SortInfo[0].FieldName)].FieldName == "NSelect")
                    {
                        foreach (Model.PrePrintedCommonContractNCDEXSC item in lstBranch)
                        {
                            item.NSelect = true;
                        }
                        leBranch.ItemsSource = lstBranch;
                    }
                }
            }
        }
        /// <summary>
        /// Sets the lookup's text from the ticked branches once its popup closes.
        /// </summary>
        private void leBranch_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            List<Model.PrePrintedCommonContractNCDEXSC> lstTemp = new List<Model.PrePrintedCommonContractNCDEXSC>();
            lstTemp = (from p in lstBranch where p.NSelect.Equals(true) select p).ToList();
            if (lstTemp != null && lstTemp.Count > 0)
            {
                // When every branch is ticked the text reads "(All Selected)". Otherwise the codes
                // are joined with semicolons, so B1 and B3 give "B1;B3" after Substring drops the
                // trailing separator.
                if (lstTemp.Count.Equals(lstBranch.Count))
                {
                    leBranch.Text = "(All Selected)";
                }
                else
                {
                    string lstTempData = string.Empty;
                    foreach (Model.PrePrintedCommonContractNCDEXSC item in lstTemp)
                    {
                        lstTempData = lstTempData + item.BRANCHCODE + ";";
                    }
                    leBranch.Text = lstTempData.Substring(0, lstTempData.Length - 1);
                }
            }
            else
            {
                // Shown when no branch is ticked.
                leBranch.Text = "(Not Selected)";
            }
        }
        /// <summary>
        /// Shows a hint only when the key is not Y, N, Tab or Return and the box is still blank.
        /// The key press is not cancelled.
        /// </summary>
        private void CheckYesNo_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key != Key.Y && e.Key != Key.N && e.Key != Key.Tab && e.Key != Key.Return)
            {
                if (string.IsNullOrWhiteSpace(((DevExpress.Xpf.Editors.TextEdit)sender).Text))
                    AppControls.MessageHelper.Show("Specify Y for Yes and N for No", "Message", (DevExpress.Xpf.Editors.TextEdit)sender);
            }
        }
        /// <summary>
        /// Space opens the editor's popup when it is closed and closes it when it is open.
        /// </summary>
        private void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            System.Windows.Controls.Control senderFilter = (System.Windows.Controls.Control)sender;
            if (e.Key == Key.Space)
            {
                if (senderFilter is DevExpress.Xpf.Editors.ComboBoxEdit)
                {
                    DevExpress.Xpf.Editors.ComboBoxEdit cmbbox = (DevExpress.Xpf.Editors.ComboBoxEdit)senderFilter;
                    if (cmbbox.IsPopupOpen)
                            cmbbox.ClosePopup();
                    else
                            cmbbox.ShowPopup();
                }
                if (senderFilter is DevExpress.Xpf.Editors.LookUpEditBase)
                {
                    DevExpress.Xpf.Editors.LookUpEditBase lkpTemp = (DevExpress.Xpf.Editors.LookUpEditBase)senderFilter;
                    if (lkpTemp.IsPopupOpen)
                        lkpTemp.ClosePopup();
                    else
                        lkpTemp.ShowPopup();
                }
            }
        }
        /// <summary>
        /// Clears NSelect in each visible row by writing grid cells. Rows hidden by a filter keep
        /// their value.
        /// </summary>
        private void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            if (leBranch.GetGridControl() != null)
            {
                DevExpress.Xpf.Grid.GridControl gridControl = leBranch.GetGridControl();
                int x = gridControl.VisibleRowCount;
                for (int i = 0; i < x; i++)
                    gridControl.SetCellValue(i, leBranch.GetGridControl().Columns["NSelect"], false);

                // Setting ItemsSource to null and back makes the grid redisplay the changed
                // values.
                object itemSource = gridControl.ItemsSource;
                gridControl.ItemsSource = null;
                gridControl.ItemsSource = itemSource;
            }
        }
        /// <summary>
        /// Ticks NSelect in each visible row, mirroring chkSelectAll_Unchecked, and rebinds the
        /// grid in the same way.
        /// </summary>
        private void chkSelectAll_checked(object sender, RoutedEventArgs e)
        {
            if (leBranch.GetGridControl() != null)
            {
                DevExpress.Xpf.Grid.GridControl gridControl = leBranch.GetGridControl();
                int x = gridControl.VisibleRowCount;
                for (int i = 0; i < x; i++)
                    gridControl.SetCellValue(i, leBranch.GetGridControl().Columns["NSelect"], true);

                object itemSource = gridControl.ItemsSource;
                gridControl.ItemsSource = null;
                gridControl.ItemsSource = itemSource;
            }
        }
        #endregion

        #region Service Completed

        /// <summary>
        /// Handles the branch reply.
        /// </summary>
        private void mClient_getBranchCodeNSDXCompleted(object sender, UtilityServiceProxy.getBranchCodeNSDXCompletedEventArgs e)
        {
            IsLoading = false;
            List<Model.ListContainer> lstContainer = new List<Model.ListContainer>();
            // Both lists are created before the reply is checked. This means Refresh and Save stop
            // returning early even when the reply reports an error or holds no branches.
            lstExchange = new List<Model.PrePrintedCommonContractNCDEXSC>();
            lstBranch = new List<Model.PrePrintedCommonContractNCDEXSC>();
            // Decoding goes on only when ErrorHandle and then Execute return true. The branch list
            // is read from the first container's ListItem.
            if (DeCompressor.ErrorHandle(e.Error, "Error", leBranch, ""))
            {
                if (DeCompressor.Execute(e.Result, out lstContainer, true, "", ""))
                {
                    if (lstContainer != null)
                    {
                        if (lstContainer.Count > 0)
                        {
                            lstBranch = DeCompressor.Execute<List<Model.PrePrintedCommonContractNCDEXSC>>(lstContainer[0].ListItem, "");
                            if (lstBranch.Count > 0)
                            {
                                leBranch.ItemsSource = lstBranch;
                                // The first branch's code is shown as the lookup text, but no
                                // NSelect flag is set by this step.
                                leBranch.Text = lstBranch[0].BRANCHCODE;
                            }
                        }
                    }
                }
            }

        }
        private void mClient_SaveCommonContractNSDEXSetupCompleted(object sender, UtilityServiceProxy.SaveCommonContractNSDEXSetupCompletedEventArgs e)
        {
            // Clears the loading flag before the result is checked, whatever the outcome.
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "Error", leBranch, ""))
            {
                // The reply "99" means success. Any other reply is reported as a failed save.
                if (e.Result == "99")
                    AppControls.MessageHelper.Show("Records Inserted Successfully", "Success", leBranch);
                else
                    AppControls.MessageHelper.Show("Records could not be saved", "Error", leBranch);
            }
        }
        /// <summary>
        /// Handles the load reply. A non-empty result binds its first record, and an empty one
        /// binds a new blank model. If the reply fails a check, or the decoded list is null, the
        /// current model stays bound.
        /// </summary>
        private void mClient_getCommonContractSetupCompleted(object sender, UtilityServiceProxy.getCommonContractSetupCompletedEventArgs e)
        {
            IsLoading = false;
            lstMain = new List<Model.PrePrintedCommonContractNCDEXSC>();
            // Error messages from this reply are attached to txtLengthOfContract rather than to
            // leBranch.
            if (DeCompressor.ErrorHandle(e.Error, "Error", txtLengthOfContract, ""))
            {
                if (DeCompressor.Execute(e.Result, out lstMain, false, "", ""))
                {
                    if (lstMain != null)
                    {
                        if (lstMain.Count > 0)
                        {
                            prePrintContext = lstMain[0];
                        }
                        else
                            prePrintContext = new Model.PrePrintedCommonContractNCDEXSC();
                    }
                }
            }
        }
        #endregion
        #region Out Side the Partial Class

        public string GetTitle()
        {
            // A fixed title string, the same for every instance.
            return "Preprinted Contract Setup -> Derivatives Segment";
        }
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // Returning null names no control to receive focus first.
            get { return null; }
        }

        /// <summary>
        /// Releases the control.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                // Only the client held in mClient, the most recently created one, is aborted and
                // unhooked. Removing a new delegate works because delegates with the same target
                // and method compare equal.
                mClient.Abort();
                mClient.getBranchCodeNSDXCompleted -= new EventHandler<UtilityServiceProxy.getBranchCodeNSDXCompletedEventArgs>(mClient_getBranchCodeNSDXCompleted);
                mClient.SaveCommonContractNSDEXSetupCompleted -= new EventHandler<UtilityServiceProxy.SaveCommonContractNSDEXSetupCompletedEventArgs>(mClient_SaveCommonContractNSDEXSetupCompleted);
                mClient.getCommonContractSetupCompleted -= new EventHandler<UtilityServiceProxy.getCommonContractSetupCompletedEventArgs>(mClient_getCommonContractSetupCompleted);
                mClient = null;
            }
            // Dropping the lists and element references below leaves the control holding none of
            // its data or child controls after this method.
            lstBranch = null;
            lstMain = null;
            lstExchange = null;
            lstShortcutInfo = null;
            leBranch.ItemsSource = null;
            // Unhooks the popup handler before the lookup reference is dropped.
            leBranch.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leBranch_PopupClosed);
            leBranch = null;
            ActControl = null;
            _CurrActionControl = null;
            myTabControl = null;
            contractSetup = null;
            txtLengthOfContract = null;
            txtColOrdNo = null;
            txtColNoTradeNo = null;
            txtColNoTradeTime = null;
            txtColNoQuantity = null;
            txtColNoPurchaseRate = null;
            txtColNoSecurity = null;
            txtColNoBrokerage = null;
            txtColNoRateBrokerage = null;
            txtColNoAmountMarket = null;
            txtColNoClosingRate = null;
            txtColNoNetTotal = null;
            txtColNoBuySell = null;
            txtNoOfLines = null;
            txtFiller1 = null;
            txtFiller2 = null;
            txtLinesAfterBillHeader = null;
            txtPageBreakLineNo = null;
            txtPositionofContractNo = null;
            txtPositionofContractDt = null;
            txtColNoofContractNumber = null;
            txtColumnNoofContractDt = null;
            contractSetup2 = null;
            txtLinesLeftYesNo = null;
            txtSepServiceTaxCol = null;
            txtConsentNotePrinted = null;
            txtLinesConsentNote = null;
            txtColNoMessersBeginAt = null;
            txtColNoAddressBeginAt = null;
            txtPrintEntireOrdNo = null;
            txtPrintEntireTradeNo = null;
            txtPrintBFDetailsContract = null;
            txtPrintClientNameCondense = null;
            txtConsentNoteHorizontalManner = null;
            txtPrintNetRateServiceTax = null;
            txtPrintFullAmtBrokCol = null;
            txtPlusMinusQtyRightSide = null;
            txtPrintTerminalCodeContract = null;
            txtSpecifyBrokTurnPrinted = null;
            txtSpecifyTaxPrinted = null;
            txtPrintFirmAddressonTop = null;
            txtSpecifyColAddPrinted = null;
            txtSpecifyDoubleSidedContract = null;
            txtColumnNoKindofSecurity = null;
            txtSpecifyCompGenStatPrinted = null;
            txtColumnNoOfSTT = null;
            // Clearing DataContext and Content detaches the whole visual tree from this control.
            DataContext = null;
            Content = null;
        }
        #endregion
    }
}
