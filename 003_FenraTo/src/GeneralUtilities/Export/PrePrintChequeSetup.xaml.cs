/*
 * Loads bank and branch lists for pre-printed cheque layouts, lets the user tick banks and
 * branches (or a global setting that ignores the bank), fetches the stored layout for the first
 * ticked pair, and saves the bound layout for every ticked one. Each service call builds a new
 * client into mClient, attaches one completion handler, and that handler detaches itself through
 * mClient when it runs. Layout values reach the editors only through prePrintContext, which wraps
 * MainLayout.DataContext, and the Y/N flags start as "N". Refresh and Save filter lstBank and
 * lstBranch, so they rely on the list load started in the constructor having completed.
 */
using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using Model;
using FenraTo.UtilityServiceProxy;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;


namespace FenraTo.GeneralUtilities.Export
{
    public partial class PrePrintChequeSetup : BaseControl, IBaseControl
    {
        /// <summary>
        /// Holds the client of the latest service call; completion handlers and Dispose detach and
        /// abort through this field, so each new call replaces the earlier reference.
        /// </summary>
        private UtilityServiceClient mClient = null;
        /// <summary>
        /// Reading casts MainLayout.DataContext, so the context must be a PrePrintChequeSetupSC or
        /// null; assigning a new record rebinds every layout editor at once.
        /// </summary>
        public Model.PrePrintChequeSetupSC prePrintContext
        {
            get
            {
                return (Model.PrePrintChequeSetupSC)MainLayout.DataContext;
            }

            set
            {
                MainLayout.DataContext = value;
            }
        }
        /// <summary>
        /// Bank and branch rows from the list load; each row's NSelect flag records whether it is
        /// ticked in its lookup editor, and every filter in this class reads that flag.
        /// </summary>
        List<PrePrintChequeSetupSC> lstBank = null;
        List<PrePrintChequeSetupSC> lstBranch = null;
        /// <summary>
        /// Wraps the single layout record: one element when saving, the fetched rows when loading.
        /// </summary>
        List<PrePrintChequeSetupSC> lstMain = null;
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Containers from the list load; index 0 carries banks and index 1 carries branches.
        /// </summary>
        List<ListContainer> lstCont = null;

        /// <summary>
        /// Codes joined with " , " when a popup closes, then restored into the editor text when it
        /// loses focus; left empty when every row is ticked or none is.
        /// </summary>
        String SelectedBranch = string.Empty;
        String SelectedBank = string.Empty;
        int lnCount = 0;
       

        public PrePrintChequeSetup()
        {
            // Button handlers are wired and the shortcut grid filled before the asynchronous list
            // load starts; the layout context is created afterwards and does not depend on that
            // load.
            this.InitializeComponent();
            _CurrActionControl = ActControl;
            ActionFunction();
            ShortCutBind();
            getCBCode();
            prePrintContext = new Model.PrePrintChequeSetupSC();

            myTabControl.SelectedTabItem = chqSetup1;
            // Same "N" defaults as getDefault, so a fresh screen and a reset screen look alike.
            prePrintContext.cSideWays = "N";
            prePrintContext.cLineBetWrdLine = "N";
            prePrintContext.cClientAddr = "N";
            prePrintContext.cLineBetDatenAccName = "N";
            prePrintContext.cBankNmBelowChqNm = "N";
            prePrintContext.cDateNameDiffLine = "N";

            // Edit stays off until a fetch returns a stored layout and the role value allows it.
            ActControl.EnableButton(ButtonType.Edit, false);
           
        }

        #region Service Calls

        /// <summary>
        /// Result arrives in mClient_getChequeSetupCompleted, which binds the record or resets to
        /// defaults.
        /// </summary>
        private void getChequeSetup(string tcBankCode, string tcBranchCode)
        {
            IsLoading = true;
            mClient = ServiceFactory.CreateUtilityServiceClient();

            mClient.getChequeSetupCompleted += mClient_getChequeSetupCompleted;
            // With the global setting ticked the bank code is sent as an empty string, so the
            // lookup is by branch alone; Refresh_Click also passes "" in that case.
            if (chkGlobalSett.IsChecked == false)
                mClient.getChequeSetupAsync(tcBankCode, tcBranchCode);
            else
                mClient.getChequeSetupAsync("", tcBranchCode);
        }

        /// <summary>
        /// Resets to a blank record on the first tab with every Y/N flag "N"; the fetch handler
        /// calls this whenever no usable record comes back.
        /// </summary>
        public void getDefault()
        {
            myTabControl.SelectedTabItem = chqSetup1;
            prePrintContext = new Model.PrePrintChequeSetupSC();
            prePrintContext.cSideWays = "N";
            prePrintContext.cLineBetWrdLine = "N";
            prePrintContext.cClientAddr = "N";
            prePrintContext.cLineBetDatenAccName = "N";
            prePrintContext.cBankNmBelowChqNm = "N";
            prePrintContext.cDateNameDiffLine = "N";
        }

        /// <summary>
        /// Get Bank and Branch List  
        /// </summary>
        public void getCBCode()
        {
            IsLoading = true;
            mClient = ServiceFactory.CreateUtilityServiceClient();
            // The handler fills lstBank and lstBranch, which the selection, Refresh and Save code
            // all read.
            mClient.getCBCodeForPrePrintCompleted += new EventHandler<getCBCodeForPrePrintCompletedEventArgs>(mClient_getCBCodeForPrePrintCompleted);
            mClient.getCBCodeForPrePrintAsync();
        }
        #endregion

        #region Action Controls
        /// <summary>
        /// Only Refresh, Info and Save are mapped; Edit is toggled elsewhere but has no handler
        /// here.
        /// </summary>
        private void ActionFunction()
        {
            ActControl.RefreshFunc = Refresh_Click;
            ActControl.InfoFunc = Info_Click;
            ActControl.SaveFunc = Save_Click;
          
        }    
        
        /// <summary>
        /// Save is disabled before the prompt; only Cancel here, or a "99" save result, turns it
        /// back on.
        /// </summary>
        private bool Save_Click()
        {
            ActControl.EnableButton(ButtonType.Save, false);
            ErrorWindow.Result lnResult = MessageHelper.Show("Do you want to Save ?", "Save", AppControls.MsgBoxBtnType.OkCancel);
            if (lnResult is ErrorWindow.Result && lnResult == ErrorWindow.Result.Ok)
            {

                // Each numeric field treats an empty value as "0" and must parse to an integer of
                // zero or more, e.g. cLengthOfContract "" gives 0 and passes, "-2" fails and shows
                // the message below; text that is not an integer makes Convert.ToInt32 raise
                // FormatException.
                if (Convert.ToInt32(string.IsNullOrEmpty(prePrintContext.cLengthOfContract) ? "0" : prePrintContext.cLengthOfContract) >= 0
                    && Convert.ToInt32(string.IsNullOrEmpty(prePrintContext.cLinesToBeLeft) ? "0" : prePrintContext.cLinesToBeLeft) >= 0
                    && Convert.ToInt32(string.IsNullOrEmpty(prePrintContext.cClientName) ? "0" : prePrintContext.cClientName) >= 0
                    && Convert.ToInt32(string.IsNullOrEmpty(prePrintContext.cClientCode) ? "0" : prePrintContext.cClientCode) >= 0
                    && Convert.ToInt32(string.IsNullOrEmpty(prePrintContext.cColOfDesc) ? "0" : prePrintContext.cColOfDesc) >= 0
                    && Convert.ToInt32(string.IsNullOrEmpty(prePrintContext.cColOfChequeNo) ? "0" : prePrintContext.cColOfChequeNo) >= 0
                    && Convert.ToInt32(string.IsNullOrEmpty(prePrintContext.cLinesBefChq) ? "0" : prePrintContext.cLinesBefChq) >= 0
                    && Convert.ToInt32(string.IsNullOrEmpty(prePrintContext.cPartyName) ? "0" : prePrintContext.cPartyName) >= 0
                    && Convert.ToInt32(string.IsNullOrEmpty(prePrintContext.cChequeDate) ? "0" : prePrintContext.cChequeDate) >= 0
                    && Convert.ToInt32(string.IsNullOrEmpty(prePrintContext.cLinesBefAmtInWrds) ? "0" : prePrintContext.cLinesBefAmtInWrds) >= 0
                    && Convert.ToInt32(string.IsNullOrEmpty(prePrintContext.cAmtInWrdCol) ? "0" : prePrintContext.cAmtInWrdCol) >= 0
                    && Convert.ToInt32(string.IsNullOrEmpty(prePrintContext.cAmtInFigCol) ? "0" : prePrintContext.cAmtInFigCol) >= 0
                    && Convert.ToInt32(string.IsNullOrEmpty(prePrintContext.cLineBefSumm) ? "0" : prePrintContext.cLineBefSumm) >= 0
                    && Convert.ToInt32(string.IsNullOrEmpty(prePrintContext.cChqCol) ? "0" : prePrintContext.cChqCol) >= 0
                    && Convert.ToInt32(string.IsNullOrEmpty(prePrintContext.cVouDateCol) ? "0" : prePrintContext.cVouDateCol) >= 0
                    && Convert.ToInt32(string.IsNullOrEmpty(prePrintContext.cCliCodeNameCol) ? "0" : prePrintContext.cCliCodeNameCol) >= 0
                    && Convert.ToInt32(string.IsNullOrEmpty(prePrintContext.cBankAccCol) ? "0" : prePrintContext.cBankAccCol) >= 0
                    && Convert.ToInt32(string.IsNullOrEmpty(prePrintContext.cNotOverCol) ? "0" : prePrintContext.cNotOverCol) >= 0
                    && Convert.ToInt32(string.IsNullOrEmpty(prePrintContext.cSecondD) ? "0" : prePrintContext.cSecondD) >= 0
                    && Convert.ToInt32(string.IsNullOrEmpty(prePrintContext.cFirstM) ? "0" : prePrintContext.cFirstM) >= 0
                    && Convert.ToInt32(string.IsNullOrEmpty(prePrintContext.cSecondM) ? "0" : prePrintContext.cSecondM) >= 0
                    && Convert.ToInt32(string.IsNullOrEmpty(prePrintContext.cFirstY) ? "0" : prePrintContext.cFirstY) >= 0
                    && Convert.ToInt32(string.IsNullOrEmpty(prePrintContext.cSecondY) ? "0" : prePrintContext.cSecondY) >= 0
                    && Convert.ToInt32(string.IsNullOrEmpty(prePrintContext.cThirdY) ? "0" : prePrintContext.cThirdY) >= 0
                    && Convert.ToInt32(string.IsNullOrEmpty(prePrintContext.cFourthY) ? "0" : prePrintContext.cFourthY) >= 0)
                {
                    // Ticked rows only, taken by their NSelect flag.
                    List<PrePrintChequeSetupSC> lstBankData = lstBank.Where(x => x.NSelect == true).ToList();
                    List<PrePrintChequeSetupSC> lstBranchData = lstBranch.Where(x => x.NSelect == true).ToList();

                    // The service takes a list, so the one bound record is wrapped in a
                    // one-element list.
                    lstMain = new List<PrePrintChequeSetupSC>();
                    lstMain.Add(prePrintContext);

                    // Without the global setting at least one bank and one branch are needed; with
                    // it only a branch is checked, though the ticked banks are still sent.
                    if (chkGlobalSett.IsChecked == false)
                    {
                        if (lstBankData.Count == 0)
                        {
                            MessageHelper.Show("Select at least one Bank", "", leBank);
                        }
                        else if (lstBranchData.Count == 0)
                        {
                            MessageHelper.Show("Select at least one Branch", "", leBranch);
                        }
                        else
                        {
                            SavePrePrintSetup(lstMain, lstBankData, lstBranchData);
                        }
                    }
                    else
                    {
                        if (lstBranchData.Count == 0)
                        {
                            MessageHelper.Show("Select at least one Branch", "", leBranch);
                        }
                        else
                        {
                            SavePrePrintSetup(lstMain, lstBankData, lstBranchData);
                        }
                    }
                    // Unlocks the selectors that a loaded layout locked, whichever branch above
                    // ran.
                    chkGlobalSett.IsEnabled = true;
                    leBank.IsEnabled = true;
                    leBranch.IsEnabled = true;

                    lstBankData = null;
                    lstBranchData = null;
                }
                else
                {
                    MessageHelper.Show("Preprinted Cheque Nos. cannot be Less than Zero");

                }
            }
              
            else if (lnResult is ErrorWindow.Result && lnResult == ErrorWindow.Result.Cancel)
            {
                chkGlobalSett.IsEnabled = true;
                leBank.IsEnabled = true;
                leBranch.IsEnabled = true;
                ActControl.EnableButton(ButtonType.Save, true);
            }
            return true;
        }

        /// <summary>
        /// Sends the layout, the ticked banks, the ticked branches and the global flag;
        /// Convert.ToBoolean turns an unset (null) check state into false.
        /// </summary>
        public void SavePrePrintSetup(List<PrePrintChequeSetupSC> lstData, List<PrePrintChequeSetupSC> lstBankData, List<PrePrintChequeSetupSC> lstBranchData)
        {
            IsLoading = false;
            mClient = ServiceFactory.CreateUtilityServiceClient();
            mClient.SaveChequeSetupCompleted += new EventHandler<SaveChequeSetupCompletedEventArgs>(mClient_SaveChequeSetupCompleted);
            mClient.SaveChequeSetupAsync(lstData, lstBankData, lstBranchData, Convert.ToBoolean(chkGlobalSett.IsChecked));
        }

        /// <summary>
        /// Applies the same selection rules as Save but fetches for only the first ticked bank and
        /// first ticked branch in list order, e.g. with banks A and B ticked only A is looked up.
        /// </summary>
        private bool Refresh_Click()
        {
            List<PrePrintChequeSetupSC> lstBankData = lstBank.Where(x => x.NSelect == true).ToList();
            List<PrePrintChequeSetupSC> lstBranchData = lstBranch.Where(x => x.NSelect == true).ToList();
            if (chkGlobalSett.IsChecked == false)
            {
                if (lstBankData.Count == 0)
                {
                    MessageHelper.Show("Select at least one Bank", "", leBank);
                }
                else if (lstBranchData.Count == 0)
                {
                    MessageHelper.Show("Select at least one Branch", "", leBranch);
                }
                else
                {
                    // Indexing [0] is safe here because the Count checks above rule out an empty
                    // list.
                    getChequeSetup(lstBankData[0].cBankCode, lstBranchData[0].BRANCHCODE);
                }
            }
            else
            {
                if (lstBranchData.Count == 0)
                {
                    MessageHelper.Show("Select at least one Branch", "", leBranch);
                }
                else
                {
                    getChequeSetup("", lstBranchData[0].BRANCHCODE);
                }
            }

            lstBankData = null;
            lstBranchData = null;
            return true;
        }

        /// <summary>
        /// Shows the grid that ShortCutBind filled with the Refresh and Save entries.
        /// </summary>
        private bool Info_Click()
        {
            ShowShortcutKeyInfo = true;
            return true;
        }
        #endregion
        #region Function call

        /// <summary>
        /// Builds the shortcut help rows once at construction and passes them to the shortcut grid;
        /// the local list is dropped after FillGrid.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();

            lstShortcutInfo.Add(new AppControls.tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new AppControls.tbllds
            {
                STr1 = "Save",
                STr2 = "Alt + S",
                STr3 = "Save Data",
                STr4 = "CHEQUESETUP"
            });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
            lstShortcutInfo = null;

        }
        #endregion
        #region Controls Action

        /// <summary>
        /// Clears every branch flag and reassigns ItemsSource so the lookup editor picks up the
        /// changed flags; the three sibling handlers below follow the same pattern for checking and
        /// for banks.
        /// </summary>
        private void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            lstBranch.ForEach(x => x.NSelect = false);
            leBranch.ItemsSource = lstBranch;
        }

        private void chkSelectAll_UncheckedBank(object sender, RoutedEventArgs e)
        {
            lstBank.ForEach(x => x.NSelect = false);
            leBank.ItemsSource = lstBank;
        }


        /// <summary>
        /// Rebuilds the bank text from the flags: all ticked gives "(All Selected)", none gives
        /// "(Not Selected)", otherwise codes are trimmed and joined, e.g. "B1 " and "B2" give "B1 ,
        /// B2 , " with a trailing separator.
        /// </summary>
        private void leBank_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            SelectedBank = string.Empty;
            List<PrePrintChequeSetupSC> lstData = lstBank.Where(p => p.NSelect.Equals(true)).ToList();
            if (lstData != null && lstData.Count > 0)
            {
                if (lstData.Count.Equals(lstBank.Count))
                {
                    leBank.Text = "(All Selected)";
                }
                else
                {
                    foreach (PrePrintChequeSetupSC lstDataTemp in lstData)
                    {
                        SelectedBank += lstDataTemp.cBankCode.Trim() + " , ";
                    }
                    leBank.Text = SelectedBank;
                }
            }
            else
            {
                leBank.Text = "(Not Selected)";
            }

            lstData = null;
        }

        /// <summary>
        /// Same rules as the bank popup, using BRANCHCODE and SelectedBranch.
        /// </summary>
        private void leBranch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            SelectedBranch = string.Empty;
            List<PrePrintChequeSetupSC> lstData = lstBranch.Where(p => p.NSelect.Equals(true)).ToList();
            if (lstData != null && lstData.Count > 0)
            {
                if (lstData.Count.Equals(lstBranch.Count))
                {
                    leBranch.Text = "(All Selected)";
                }
                else
                {
                    foreach (PrePrintChequeSetupSC lstDataTemp in lstData)
                    {
                        SelectedBranch += lstDataTemp.BRANCHCODE.Trim() + " , ";
                    }
                    leBranch.Text = SelectedBranch;
                }
            }
            else
            {
                leBranch.Text = "(Not Selected)";
            }
            lstData = null;
        }

        /// <summary>
        /// Any key other than Y, N, Tab or either Ctrl shows a reminder; the key event itself is
        /// not marked handled here.
        /// </summary>
        private void txtLineBetWrdLine_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key != Key.Y && e.Key != Key.N && e.Key != Key.Tab && e.Key != Key.RightCtrl && e.Key != Key.LeftCtrl)
            {
                MessageHelper.Show("Specify Y for Yes and N for No", "", (TextEdit)sender);
            }
        }

        #endregion

        private void chkSelectAll_checkedBank(object sender, RoutedEventArgs e)
        {
            lstBank.ForEach(x => x.NSelect = true);
            leBank.ItemsSource = lstBank;
        }

        private void chkSelectAll_checked(object sender, RoutedEventArgs e)
        {
            lstBranch.ForEach(x => x.NSelect = true);
            leBranch.ItemsSource = lstBranch;
        }

        /// <summary>
        /// With the global setting the bank choice is not used for fetching, so the bank picker is
        /// disabled; unticking enables it again.
        /// </summary>
        private void chkGlobalSett_Checked(object sender, RoutedEventArgs e)
        {
            leBank.IsEnabled = false;
        }

        private void chkGlobalSett_Unchecked(object sender, RoutedEventArgs e)
        {
            leBank.IsEnabled = true;
        }

        /// <summary>
        /// Each tab moves focus to its first editor when it gains focus; chqSetup2 leads to the
        /// amount-in-figures column and chqSetup3 to the bank-name flag, as the handler detaching
        /// in Dispose shows.
        /// </summary>
        private void DXTabItem_GotFocus(object sender, RoutedEventArgs e)
        {
            txtAmtInFitxtol.Focus();
        }

        private void DXTabItem_GotFocus_1(object sender, RoutedEventArgs e)
        {
            txtBankNmBelowChqNm.Focus();
        }

        /// <summary>
        /// Replaces whatever the editor shows with the string saved at popup close, or "(Not
        /// Selected)" when that string is empty.
        /// </summary>
        private void leBranch_LostFocus(object sender, RoutedEventArgs e)
        {
            leBranch.Text = string.Empty;
            if (!string.IsNullOrEmpty(SelectedBranch))
                leBranch.Text = SelectedBranch;
            else
                leBranch.Text = "(Not Selected)";
        }

        private void leBank_LostFocus(object sender, RoutedEventArgs e)
        {
            leBank.Text = string.Empty;
            if (!string.IsNullOrEmpty(SelectedBank))
                leBank.Text = SelectedBank;
            else
                leBank.Text = "(Not Selected)";
        }

        private void chqSetup1_GotFocus(object sender, RoutedEventArgs e)
        {
            txtLengthOfContract.Focus();
        }

        #region WCF proxy events

        /// <summary>
        /// Detaches itself, then sets both lists to empty before decoding, so the later Where
        /// filters have a list to work on even when the call fails.
        /// </summary>
        private void mClient_getCBCodeForPrePrintCompleted(object sender, getCBCodeForPrePrintCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.getCBCodeForPrePrintCompleted -= new System.EventHandler<getCBCodeForPrePrintCompletedEventArgs>(mClient_getCBCodeForPrePrintCompleted);
            lstCont = new List<ListContainer>();
            lstBank = new List<PrePrintChequeSetupSC>();
            lstBranch = new List<PrePrintChequeSetupSC>();
            // Decoding runs only when the error check passes; the first bank and first branch code
            // become the initial editor text.
            if (DeCompressor.ErrorHandle(e.Error, "Error", leBranch, "") && DeCompressor.Execute(e.Result, out lstCont))
            {
                if (lstCont != null)
                {
                    if (lstCont.Count > 0)
                    {
                        lstBank = DeCompressor.Execute<List<PrePrintChequeSetupSC>>(lstCont[0].ListItem,"");
                        lstBranch = DeCompressor.Execute<List<PrePrintChequeSetupSC>>(lstCont[1].ListItem,"");
                        
                        if (lstBank.Count > 0)
                        {
                            leBank.ItemsSource = lstBank;
                            leBank.Text = lstBank[0].cBankCode;
                        }

                        if (lstBranch.Count > 0)
                        {
                            leBranch.ItemsSource = lstBranch;
                            leBranch.Text = lstBranch[0].BRANCHCODE;
                        }
                    }
                }
            }
            lstCont = null;
        }

        /// <summary>
        /// Only a result of "99" counts as success; it unlocks the selectors and Save and turns
        /// Edit off.
        /// </summary>
        private void mClient_SaveChequeSetupCompleted(object sender, SaveChequeSetupCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.SaveChequeSetupCompleted -= new EventHandler<SaveChequeSetupCompletedEventArgs>(mClient_SaveChequeSetupCompleted);


            if (DeCompressor.ErrorHandle(e.Error, "Error", chkGlobalSett, ""))
            {
                if (e.Result == "99")
                {
                    MessageHelper.Show("Records Inserted Successfully", "Success", chkGlobalSett);
                    leBank.IsEnabled = true;
                    leBranch.IsEnabled = true;
                    chkGlobalSett.IsEnabled = true;
                    ActControl.EnableButton(ButtonType.Save, true);
                    ActControl.EnableButton(ButtonType.Edit, false);
                }
            }
        }

        /// <summary>
        /// Any decoded list turns Save off and Edit on; a list with a record then sets Edit from
        /// the first RoleButton value, binds that record and locks the selectors until Save or
        /// Cancel unlocks them.
        /// </summary>
        private void mClient_getChequeSetupCompleted(object sender, getChequeSetupCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.getChequeSetupCompleted -= new System.EventHandler<getChequeSetupCompletedEventArgs>(mClient_getChequeSetupCompleted);
            lstMain = new List<PrePrintChequeSetupSC>();
            if (DeCompressor.ErrorHandle(e.Error, "Error", txtLengthOfContract, "") && DeCompressor.Execute(e.Result, out lstMain,false,"",""))
            {

                if (lstMain != null)
                {
                    ActControl.EnableButton(ButtonType.Save, false);
                    ActControl.EnableButton(ButtonType.Edit, true);
                    if (lstMain.Count > 0)
                    {
                        bool lbEdit = Convert.ToBoolean(e.RoleButton[0]);
                        ActControl.EnableButton(ButtonType.Edit, lbEdit);
                        prePrintContext = lstMain[0];
                        chkGlobalSett.IsEnabled = false;
                        leBank.IsEnabled = false;
                        leBranch.IsEnabled = false;
                    }
                    else
                        getDefault();
                }
                else
                    getDefault();


            }
            else
                getDefault();
        }

        #endregion



        #region interface
        public string GetTitle()
        {
            return "Pre Print Cheque Setup";
        }

        /// <summary>
        /// The global setting check box takes initial focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return chkGlobalSett; }
        }

        /// <summary>
        /// Aborts the latest client and detaches all three completion handlers, then unhooks
        /// control events and clears lists, bindings and named controls.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.getChequeSetupCompleted -= new System.EventHandler<getChequeSetupCompletedEventArgs>(mClient_getChequeSetupCompleted);
                mClient.getCBCodeForPrePrintCompleted -= new System.EventHandler<getCBCodeForPrePrintCompletedEventArgs>(mClient_getCBCodeForPrePrintCompleted);
                mClient.SaveChequeSetupCompleted -= new System.EventHandler<SaveChequeSetupCompletedEventArgs>(mClient_SaveChequeSetupCompleted);
                mClient = null;
            }
            leBank.PopupClosed -= leBank_PopupClosed;
            leBranch.PopupClosed -= leBranch_PopupClosed;
            txtLineBetWrdLine.KeyDown -= new KeyEventHandler(txtLineBetWrdLine_KeyDown);
            chkGlobalSett.Checked -= new RoutedEventHandler(chkGlobalSett_Checked);
            chkGlobalSett.Unchecked -= new RoutedEventHandler(chkGlobalSett_Unchecked);
            leBranch.LostFocus -= new RoutedEventHandler(leBranch_LostFocus);
            leBank.LostFocus -= new RoutedEventHandler(leBank_LostFocus);
            chqSetup1.GotFocus -= new RoutedEventHandler(chqSetup1_GotFocus);

            chqSetup2.GotFocus -= new RoutedEventHandler(DXTabItem_GotFocus);
            chqSetup3.GotFocus -= new RoutedEventHandler(DXTabItem_GotFocus_1);

            lstBank = null;
            lstBranch = null;
            lstMain = null;
            lstShortcutInfo = null;
            lstCont = null;
            SelectedBranch = null;
            SelectedBank = null;
            // Runs before MainLayout is nulled, because the prePrintContext setter writes through
            // MainLayout.
            prePrintContext = null;
            MainLayout.DataContext = null;
            this.DataContext = null;
            this.Content = null;
            _CurrActionControl = null;

            MainLayout = null;
            chkGlobalSett = null;
            leBranch = null;
            leBank = null;
            myTabControl = null;
            chqSetup1 = null;
            txtLengthOfContract = null;
            txtLinesToBeLeft = null;
            txtClientName = null;
            txtClientCode = null;
            txtColOfDesc = null;
            txtColOfChequeNo = null;
            txtLinesBefChq = null;
            txtPartyName = null;
            txtChequeDate = null;
            txtLinesBefAmtInWrds = null;
            txtAmtInWrdCol = null;
            txtAmtInFitxtol = null;
            txtLineBefSumm = null;
            txtChqCol = null;
            txtVouDateCol = null;
            txtCliCodeNameCol = null;
            txtSideWays = null;
            txtLineBetWrdLine = null;
            txtClientAddr = null;
            txtLineBetDatenAccName = null;
            txtBankAccCol = null;
            txtNotOverCol = null;
            txtBankNmBelowChqNm = null;
            txtDateNameDiffLine = null;
            txtSecondD = null;
            txtFirstM = null;
            txtSecondM = null;
            txtFirstY = null;
            txtSecondY = null;
            txtThirdY = null;
            txtFourthY = null;
            ActControl = null;
        }
        #endregion
    } //END OF CLASS
} // END OF NAMESPACE
