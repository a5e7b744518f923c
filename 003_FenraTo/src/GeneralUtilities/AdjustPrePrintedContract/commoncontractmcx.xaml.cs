/*
 * A WPF editor for the preprinted contract layout of exchange code "CALTATRA", set per branch. The
 * constructor asks the utility service for branches without waiting, binds an empty setup record
 * to LayoutRoot, and wires Refresh, Info and Save to the action control. Refresh loads the setup
 * of the first ticked branch into the form, and Save sends the form's record with every ticked
 * branch. Each service call creates a fresh client in mClient and subscribes its completion
 * handler, which clears IsLoading and reports the outcome. Dispose aborts the client held last,
 * detaches handlers and nulls the fields and named controls.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using Model;
using FenraTo.UtilityServiceProxy;
using AppControls;
using DevExpress.Xpf.Editors;

namespace FenraTo.GeneralUtilities.AdjustPrePrintedContract
{
    /// <summary>
    /// Interaction logic for CommonContractCALTATRA.xaml
    /// </summary>
    public partial class CommonContractCALTATRA : BaseControl, IBaseControl
    {
        /// <summary>
        /// Replaced on every service call, so Dispose can only abort and unsubscribe the client
        /// from the latest request.
        /// </summary>
        UtilityServiceClient mClient = null;
        /// <summary>
        /// Branch rows for the leBranch lookup, where NSelect holds each row's tick; null until the
        /// branch load completes.
        /// </summary>
        List<PrePrintedCommonContractMCXSC> lstBranch = null;
        /// <summary>
        /// On load, the first row becomes the form's record; on Save, it is rebuilt to hold only
        /// the current record.
        /// </summary>
        List<PrePrintedCommonContractMCXSC> lstMain = null;
        /// <summary>
        /// Created empty when branches load, then gains one "CALTATRA" entry per Save click.
        /// </summary>
        List<PrePrintedCommonContractMCXSC> lstExchange = null;
        List<tbllds> lstShortcutInfo = null;
        List<ListContainer> lstCont = null;
        /// <summary>
        /// Semicolon-joined codes of the ticked branches, rebuilt each time the lookup popup
        /// closes.
        /// </summary>
        string SelectedBranch = string.Empty;
        public PrePrintedCommonContractMCXSC prePrintCALTATRAContext
        {
            // The form's bindings read and write this object, so assigning a new record rebinds
            // every field at once.
            get { return (PrePrintedCommonContractMCXSC)LayoutRoot.DataContext; }
            set { LayoutRoot.DataContext = value; }
        }
        public CommonContractCALTATRA()
        {
            InitializeComponent();
            _CurrActionControl = ActControl;
            // The branch request runs asynchronously, so the empty record below is bound before
            // any branches arrive.
            this.getBranchCode();
            this.prePrintCALTATRAContext = new PrePrintedCommonContractMCXSC();
            ActionFunction();
            ShortCutBind();
        }

        /// <summary>
        /// Each delegate returns a bool to the action control; all three handlers here return true
        /// whatever happens.
        /// </summary>
        private void ActionFunction()
        {
            ActControl.RefreshFunc = Refresh_Click;
            ActControl.InfoFunc = Info_Click;
            ActControl.SaveFunc = Save_Click;
        }

        private void getBranchCode()
        {
            // Stays true until mClient_getBranchCodeNSDXCompleted runs.
            IsLoading = true;
            mClient = ServiceFactory.CreateUtilityServiceClient();
            mClient.getBranchCodeNSDXCompleted += new EventHandler<getBranchCodeNSDXCompletedEventArgs>(mClient_getBranchCodeNSDXCompleted);
            mClient.getBranchCodeNSDXAsync();
        }

        private bool Refresh_Click()
        {
            // Before the branch load completes the lists are null, and Refresh does nothing.
            if (lstExchange == null || lstBranch == null)
                return true;
            // Only the first ticked branch in list order is loaded; with B2 and B5 ticked,
            // lstSelected[0] is B2.
            var lstSelected = lstBranch.Where(x => x.NSelect == true).ToList();
            if (lstSelected.Count == 0)
                MessageHelper.Show("Select at least one Branch", "", leBranch);
            else
                this.getCommonContractSetup("", lstSelected[0].BRANCHCODE);
            return true;
        }

        private void getCommonContractSetup(string tcExchCode, string tcBranchCode)
        {
            IsLoading = true;
            mClient = ServiceFactory.CreateUtilityServiceClient();
            mClient.getCommonContractSetupCompleted += new EventHandler<getCommonContractSetupCompletedEventArgs>(mClient_getCommonContractSetupCompleted);
            // The exchange code is fixed as "CALTATRA". The branch sent is the code passed in
            // tcBranchCode.
            mClient.getCommonContractSetupAsync("CALTATRA",tcBranchCode);
        }

        private bool Save_Click()
        {
            if (lstExchange == null || lstBranch == null)
                return true;
            // A new "CALTATRA" entry is appended to the existing lstExchange rather than replacing the
            // list.
            this.lstExchange.Add(new PrePrintedCommonContractMCXSC { cExchCode = "CALTATRA" });
            // Unlike Refresh, Save sends every ticked branch, so one record is saved against all
            // of them.
            var lstSelected = lstBranch.Where(x => x.NSelect == true).ToList();
            this.lstMain = new List<PrePrintedCommonContractMCXSC>();
            this.lstMain.Add(prePrintCALTATRAContext);
            if (lstSelected.Count == 0)
                MessageHelper.Show("Select at least one Branch", "", leBranch);
            else
                this.SavePrePrintContractSetup(this.lstMain, this.lstExchange, lstSelected);
            return true;
        }

        /// <summary>
        /// Sends the three lists to SaveCommonContractCALTATRAAsync; the outcome arrives in
        /// mClient_SaveCommonContractCALTATRACompleted.
        /// </summary>
        public void SavePrePrintContractSetup(List<PrePrintedCommonContractMCXSC> lstData, List<PrePrintedCommonContractMCXSC> lstExchData, List<PrePrintedCommonContractMCXSC> lstBranchData)
        {
            IsLoading = false;
            mClient = ServiceFactory.CreateUtilityServiceClient();
            mClient.SaveCommonContractCALTATRACompleted += new EventHandler<SaveCommonContractCALTATRACompletedEventArgs>(mClient_SaveCommonContractCALTATRACompleted);
            mClient.SaveCommonContractCALTATRAAsync(lstData, lstExchData, lstBranchData, false);
        }

        private bool Info_Click()
        {
            // Sets the base control's flag; the rows it lists come from ShortCutBind.
            ShowShortcutKeyInfo = true;
            return true;
        }

        private void ShortCutBind()
        {
            // Each row holds the action name in STr1, its key combination in STr2 and a
            // description in STr3.
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }

        /// <summary>
        /// Clears NSelect on grid rows by row handle 0 to VisibleRowCount minus one, so only rows
        /// the grid counts as visible change.
        /// </summary>
        private void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            if (leBranch.GetGridControl() != null)
            {
                DevExpress.Xpf.Grid.GridControl selectedGrid = leBranch.GetGridControl();
                int rowcount = selectedGrid.VisibleRowCount;
                for (int i = 0; i < rowcount; i++)
                {
                    selectedGrid.SetCellValue(i, leBranch.GetGridControl().Columns["NSelect"], false);
                }
                // Setting ItemsSource to null and back makes the grid re-read its items, so the
                // tick column shows the new values.
                var Source = selectedGrid.ItemsSource;
                selectedGrid.ItemsSource = null;
                selectedGrid.ItemsSource = Source;
            }
        }

        /// <summary>
        /// Mirror of the unchecked handler, setting NSelect to true on each visible row.
        /// </summary>
        private void chkSelectAll_checked(object sender, RoutedEventArgs e)
        {
            if (leBranch.GetGridControl() != null)
            {
                DevExpress.Xpf.Grid.GridControl selectedGrid = leBranch.GetGridControl();
                int rowcount = selectedGrid.VisibleRowCount;
                for (int i = 0; i < rowcount; i++)
                {
                    selectedGrid.SetCellValue(i, leBranch.GetGridControl().Columns["NSelect"], true);
                }
                var Source = selectedGrid.ItemsSource;
                selectedGrid.ItemsSource = null;
                selectedGrid.ItemsSource = Source;
            }
        }

        /// <summary>
        /// When the first column is NSelect and the first sort entry is on NSelect, every branch is
        /// ticked and the lookup rebound. SortInfo[0] is read without a count check.
        /// </summary>
        private void PART_GridControl_StartSorting(object sender, RoutedEventArgs e)
        {
            DevExpress.Xpf.Grid.GridControl selectedGrid = (DevExpress.Xpf.Grid.GridControl)sender;
            if (selectedGrid != null)
            {
                if (selectedGrid.Columns[0].FieldName == "NSelect")
                {
                    if (selectedGrid.Columns[selectedGrid.SortInfo[0].FieldName].FieldName == "NSelect")
                    {
                        foreach (PrePrintedCommonContractMCXSC lstdata in lstBranch)
                        {
                            lstdata.NSelect = true;
                        }
                        this.leBranch.ItemsSource = this.lstBranch;
                    }
                }
            }
        }

        /// <summary>
        /// Summarises the selection as lookup text. With branches A, B and C and only A and C
        /// ticked, SelectedBranch becomes "A;C;", and the Substring drops the final semicolon to
        /// give "A;C".
        /// </summary>
        private void leBranch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            List<PrePrintedCommonContractMCXSC> lstdata = lstBranch.Where(p => p.NSelect.Equals(true)).ToList();

            if (lstdata != null && lstdata.Count > 0)
            {
                // The list count is compared, so ticking every branch shows "(All Selected)"
                // instead of the joined codes.
                if (lstdata.Count.Equals(lstBranch.Count))
                {
                    leBranch.Text = "(All Selected)";
                }
                else
                {
                    SelectedBranch = string.Empty;
                    foreach (PrePrintedCommonContractMCXSC lstevt in lstdata)
                    {
                        SelectedBranch += lstevt.BRANCHCODE + ";";
                    }
                    leBranch.Text = SelectedBranch.Substring(0, SelectedBranch.Length - 1);
                }
            }
            else
            {
                leBranch.Text = "(Not Selected)";
            }
        }

        /// <summary>
        /// For any key other than Y, N, Tab or Return, the hint appears only while the box is empty
        /// or whitespace; the key itself is not marked handled.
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
        /// Space opens a closed popup or closes an open one; every other key passes through
        /// untouched.
        /// </summary>
        private void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            Control lstControl = (Control)sender;
            if (e.Key == Key.Space)
            {
                if (lstControl is ComboBoxEdit)
                {
                    ComboBoxEdit ddlControl = (ComboBoxEdit)lstControl;
                    if (ddlControl.IsPopupOpen)
                        ddlControl.ClosePopup();
                    else
                        ddlControl.ShowPopup();
                }
                if (lstControl is LookUpEditBase)
                {
                    LookUpEditBase ddlControl = (LookUpEditBase)lstControl;
                    if (ddlControl.IsPopupOpen)
                        ddlControl.ClosePopup();
                    else
                        ddlControl.ShowPopup();
                }
            }
        }

        /// <summary>
        /// Empty lists are assigned before decoding, so after this handler runs the null guards in
        /// Refresh and Save pass even if the load failed.
        /// </summary>
        void mClient_getBranchCodeNSDXCompleted(object sender, getBranchCodeNSDXCompletedEventArgs e)
        {
            this.IsLoading = false;
            lstCont = new List<ListContainer>();
            lstExchange = new List<PrePrintedCommonContractMCXSC>();
            lstBranch = new List<PrePrintedCommonContractMCXSC>();
            // The outer && evaluates ErrorHandle first, so decoding is attempted only when
            // ErrorHandle returns true.
            if (DeCompressor.ErrorHandle(e.Error, "Error", leBranch) && DeCompressor.Execute<List<ListContainer>>(e.Result, out lstCont, true))
                if (lstCont != null)
                    if (lstCont.Count > 1)
                    {
                        // The branch rows are taken from the second container entry, lstCont[1]; a
                        // result with one entry or fewer leaves lstBranch empty.
                        this.lstBranch = DeCompressor.Execute<List<PrePrintedCommonContractMCXSC>>(lstCont[1].ListItem);
                        if (lstBranch.Count > 0)
                        {
                            this.leBranch.ItemsSource = this.lstBranch;
                            // The first branch's code is shown as text, but its NSelect flag is
                            // not set here.
                            leBranch.Text = lstBranch[0].BRANCHCODE;
                        }
                    }
        }

        /// <summary>
        /// The first returned row replaces the form's record, and an empty result binds a blank
        /// record. On an error or a failed decode, the record already bound is kept.
        /// </summary>
        void mClient_getCommonContractSetupCompleted(object sender, getCommonContractSetupCompletedEventArgs e)
        {
            this.IsLoading = false;
            this.lstMain = new List<PrePrintedCommonContractMCXSC>();
            // Errors from this load are reported against txtLengthOfContract rather than the
            // branch lookup.
            if (DeCompressor.ErrorHandle(e.Error, "Error", txtLengthOfContract) && DeCompressor.Execute<List<PrePrintedCommonContractMCXSC>>(e.Result, out lstMain, false))
            {
                if (lstMain != null)
                {
                    if (lstMain.Count > 0)
                    {
                        this.prePrintCALTATRAContext = lstMain[0];
                    }
                    else
                        this.prePrintCALTATRAContext = new PrePrintedCommonContractMCXSC();
                }
            }
        }

        /// <summary>
        /// Reports the save result against leBranch once the error check passes.
        /// </summary>
        void mClient_SaveCommonContractCALTATRACompleted(object sender, SaveCommonContractCALTATRACompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "Error", leBranch))
            {
                // "99" is the only result reported as success. Any other result, if no error
                // occurred, is reported as a failed save.
                if (e.Result == "99")
                    MessageHelper.Show("Records Inserted Successfully", "Success", leBranch);
                else
                    MessageHelper.Show("Records could not be saved", "Error", leBranch);
            }
        }

        /// <summary>
        /// Fixed caption for this screen.
        /// </summary>
        public string GetTitle()
        {
            return "Preprinted Contract Setup -> Derivatives Segment";
        }

        public Control DefaultFocusableControl
        {
            // Returning null names no control to receive focus by default.
            get { return null; }
        }

        /// <summary>
        /// Tears the control down. After this, the named controls and lists are null, so no other
        /// member of this control should be called.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                // Only the client in mClient at this moment is aborted; clients from earlier calls
                // are no longer referenced here.
                mClient.Abort();
                // Unsubscribing with a new delegate works because delegates compare equal when
                // their target and method match.
                mClient.getBranchCodeNSDXCompleted -= new EventHandler<getBranchCodeNSDXCompletedEventArgs>(mClient_getBranchCodeNSDXCompleted);
                mClient.getCommonContractSetupCompleted -= new EventHandler<getCommonContractSetupCompletedEventArgs>(mClient_getCommonContractSetupCompleted);
                mClient.SaveCommonContractCALTATRACompleted -= new EventHandler<SaveCommonContractCALTATRACompletedEventArgs>(mClient_SaveCommonContractCALTATRACompleted);
                mClient = null;
            }
            // Detaches the popup handler before leBranch is nulled below.
            this.leBranch.PopupClosed -= new ClosePopupEventHandler(leBranch_PopupClosed);
            this.SelectedBranch = string.Empty;
            this.lstBranch = null;
            this.lstMain = null;
            this.lstExchange = null;
            this.lstShortcutInfo = null;
            this.lstCont = null;
            this.leBranch.ItemsSource = null;
            this.leBranch = null;
            this.ActControl = null;
            this.myTabControl = null;
            this.contractSetup = null;
            this.txtLengthOfContract = null;
            this.txtColOrdNo = null;
            this.txtColNoTradeNo = null;
            this.txtColNoTradeTime = null;
            this.txtColNoQuantity = null;
            this.txtColNoPurchaseRate = null;
            this.txtColNoSecurity = null;
            this.txtColNoBrokerage = null;
            this.txtColNoRateBrokerage = null;
            this.txtColNoAmountMarket = null;
            this.txtColNoClosingRate = null;
            this.txtColNoNetTotal = null;
            this.txtColNoBuySell = null;
            this.txtNoOfLines = null;
            this.txtFiller1 = null;
            this.txtFiller2 = null;
            this.txtLinesAfterBillHeader = null;
            this.txtPageBreakLineNo = null;
            this.txtPositionofContractNo = null;
            this.txtPositionofContractDt = null;
            this.txtColNoofContractNumber = null;
            this.txtColumnNoofContractDt = null;
            this.txtLinesLeftYesNo = null;
            this.txtSepServiceTaxCol = null;
            this.txtConsentNotePrinted = null;
            this.txtLinesConsentNote = null;
            this.txtColNoMessersBeginAt = null;
            this.txtColNoAddressBeginAt = null;
            this.txtPrintEntireOrdNo = null;
            this.txtPrintEntireTradeNo = null;
            this.txtPrintBFDetailsContract = null;
            this.txtPrintClientNameCondense = null;
            this.txtConsentNoteHorizontalManner = null;
            this.txtPrintNetRateServiceTax = null;
            this.txtPrintFullAmtBrokCol = null;
            this.txtPlusMinusQtyRightSide = null;
            this.txtPrintTerminalCodeContract = null;
            this.txtSpecifyBrokTurnPrinted = null;
            this.txtSpecifyTaxPrinted = null;
            this.txtPrintFirmAddressonTop = null;
            this.txtSpecifyColAddPrinted = null;
            this.txtSpecifyDoubleSidedContract = null;
            this.txtColumnNoKindofSecurity = null;
            this.txtSpecifyCompGenStatPrinted = null;
            this.txtColumnNoOfSTT = null;
            // Clearing DataContext and Content releases the bound setup record and the visual tree
            // held by this control.
            this.DataContext = null;
            this.Content = null;
            this._CurrActionControl = null;
        }
    }
}
