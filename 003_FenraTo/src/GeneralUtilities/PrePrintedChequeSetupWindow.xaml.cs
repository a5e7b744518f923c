/*
 * Lets a user edit pre-printed cheque layout settings for a bank and branch, loading and saving
 * them through asynchronous service calls. The constructor binds an empty context object to
 * MainLayout, then starts the bank and branch lookup, wires the action bar's Refresh, Info and
 * Save functions, fills the shortcut grid and asks for the user's rights. The bank and branch
 * lists from the lookup are later sent back with the edited context on save, and Refresh replaces
 * the bound context with the first record returned for the current bank code. The save and rights
 * handlers detach themselves when they run, while the lookup and refresh handlers stay attached
 * until Dispose, which aborts open clients, unhooks events and clears fields.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;

using AppControls;
using FenraTo.UtilityServiceProxy;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using FenraTo.AddonProxy;

namespace FenraTo.GeneralUtilities
{
    public partial class PrePrintedChequeSetupWindow : BaseControl, IBaseControl
    {
        /// <summary>
        /// The context lives only in MainLayout.DataContext, so assigning it rebinds every editor
        /// under that layout, and the cast on get throws if some other type was placed there.
        /// </summary>
        public PrePrintedChqWinSC prePrintContext
        {
            get { return (PrePrintedChqWinSC)MainLayout.DataContext; }
            set { MainLayout.DataContext = value; }
        }

        /// <summary>
        /// Replaced by a new client on every lookup, refresh and save, so Dispose can only abort
        /// and unhook the most recent one.
        /// </summary>
        UtilityServiceClient mClient = null;
        AddonServiceClient _proxyaddon = null;
        /// <summary>
        /// lstBank and lstBranch are filled by the lookup callback and are passed in full to the
        /// save call; lstMain holds refresh results.
        /// </summary>
        List<PrePrintedChqWinSC> lstBank = null;
        List<PrePrintedChqWinSC> lstMain = null;
        List<PrePrintedChqWinSC> lstBranch = null;
        List<tbllds> lstShortcutInfo = null;
        List<Model.ListContainer> lstCont = null;
        string SelectedBank = string.Empty;
        public PrePrintedChequeSetupWindow()
        {
            InitializeComponent();
            _CurrActionControl = ActControl;
            prePrintContext = new PrePrintedChqWinSC();
            // Starts the bank and branch lookup with IsLoading set; the lists stay null until its
            // callback runs.
            getExchangeBranchCode();
            ActionFunction();
            ShortCutBind();
            CheckRole();
        }

        #region Rights
        private void CheckRole()
        {
            _proxyaddon = ServiceFactory.CreateAddonServiceClient();
            _proxyaddon.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(_proxyaddon_GetRolesDetailsCompleted);
            // The key "CHEQUEWINDOW" is the same one tagged on the Save shortcut row; the callback
            // enables or disables Save from the first returned value.
            _proxyaddon.GetRolesDetailsAsync("CHEQUEWINDOW", "", "");
        }
        #endregion

        #region Action of All Option

        private void ActionFunction()
        {
            // Each lambda wraps a void click handler and returns true; null sender and args are
            // passed because the handlers do not read them.
            ActControl.RefreshFunc = () => { Refresh_Click(null, null); return true; };
            ActControl.InfoFunc = Info_Click;
            ActControl.SaveFunc = () => { Save_Click(null, null); return true; };
        }

        private void getExchangeBranchCode()
        {
            IsLoading = true;
            mClient = ServiceFactory.CreateUtilityServiceClient();
            mClient.getCBCodeForPrePrintWinCompleted += new EventHandler<getCBCodeForPrePrintWinCompletedEventArgs>(mClient_getCBCodeForPrePrintWinCompleted);
            mClient.getCBCodeForPrePrintWinAsync();

        }
        private bool Info_Click()
        {
            ShowShortcutKeyInfo = true;
            return true;
        }

        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            // Only the Save row carries the rights key in STr4, tying that shortcut to the role
            // check.
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "CHEQUEWINDOW" });


            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }
        #endregion

        /// <summary>
        /// EditValue is the lookup's ValueMember, here cBankCode, so the trimmed code is written
        /// straight into the context.
        /// </summary>
        private void leBank_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (e.EditValue != null && prePrintContext != null)
                prePrintContext.cBankCode = e.EditValue.ToString().Trim();
        }

        /// <summary>
        /// Keeps the context in step when the selection changes without the popup closing; the null
        /// checks skip the case where nothing is selected.
        /// </summary>
        private void leBank_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            PrePrintedChqWinSC _value = leBank.SelectedItem as PrePrintedChqWinSC;
            if (_value != null && prePrintContext != null)
                prePrintContext.cBankCode = _value.cBankCode.Trim();
        }

        /// <summary>
        /// Branch lookups use BRANCHCODE as both value and display member, so EditValue is the
        /// branch code itself.
        /// </summary>
        private void leBranch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (e.EditValue != null && prePrintContext != null)
                prePrintContext.BRANCHCODE = e.EditValue.ToString().Trim();
            
        }

        private void leBranch_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            PrePrintedChqWinSC _value = leBranch.SelectedItem as PrePrintedChqWinSC;
            if (_value != null && prePrintContext != null)
                prePrintContext.BRANCHCODE = _value.BRANCHCODE.Trim();
        }

        /// <summary>
        /// Sends the bound context, both full lookup lists and the global flag in one call; the
        /// result arrives in mClient_SaveChequeSetupWinCompleted.
        /// </summary>
        private void Save_Click(object sender, BasicButtonArgs e)
        {
            IsLoading = true;
            mClient = ServiceFactory.CreateUtilityServiceClient();
            bool bIsGlobalChkd = false;
            // IsChecked is a nullable bool, so an indeterminate (null) state counts as not global.
            bIsGlobalChkd = (chkGlobalSett.IsChecked == true && chkGlobalSett.IsChecked != null) ? true : false;
            mClient.SaveChequeSetupWinCompleted += new EventHandler<SaveChequeSetupWinCompletedEventArgs>(mClient_SaveChequeSetupWinCompleted);
            mClient.SaveChequeSetupWinAsync(prePrintContext, lstBank, lstBranch, bIsGlobalChkd);
        }

        /// <summary>
        /// With global settings on, the bank choice is locked; the successful save callback unlocks
        /// it again.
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
        /// Queries by the context's current bank code with an empty second argument; only the first
        /// returned record is kept.
        /// </summary>
        private void Refresh_Click(object sender, BasicButtonArgs e)
        {
            IsLoading = true;
            mClient = ServiceFactory.CreateUtilityServiceClient();
            mClient.getChequeSetupWinCompleted += new EventHandler<getChequeSetupWinCompletedEventArgs>(mClient_getChequeSetupWinCompleted);
            mClient.getChequeSetupWinAsync(prePrintContext.cBankCode,string.Empty);
        }

        /// <summary>
        /// Marks every bank item as selected and reassigns ItemsSource so the editor shows the
        /// change; lstBank must already be set by the lookup callback.
        /// </summary>
        private void chkSelectAll_checkedBank(object sender, RoutedEventArgs e)
        {
            lstBank.ForEach(x => x.NSelect = true);
            leBank.ItemsSource = lstBank;
        }

        private void chkSelectAll_UncheckedBank(object sender, RoutedEventArgs e)
        {
            lstBank.ForEach(x => x.NSelect = false);
            leBank.ItemsSource = lstBank;
        }

        /// <summary>
        /// Only Y, N, Tab and Return pass quietly; any other key shows the hint, but e.Handled is
        /// never set, so the keystroke still reaches the editor.
        /// </summary>
        private void CheckYesNo_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Y || e.Key == Key.N || e.Key == Key.Tab || e.Key == Key.Return)
            {

            }
            else
            {
                TextEdit _control = (TextEdit)sender;
                MessageHelper.Show("Specify Y for Yes and N for No", "Message", _control);
            }
        }


        void _proxyaddon_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            // Removing a freshly created delegate works because delegates compare equal by target
            // and method, so the handler runs once per request.
            _proxyaddon.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(_proxyaddon_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
            {
                // The first result value, converted to bool, drives the Save button; when it is
                // false a no-access message is also shown.
                ActControl.EnableButton(ButtonType.EnableSave, Convert.ToBoolean(e.Result[0]));
                if (!Convert.ToBoolean(e.Result[0]))
                {
                    MessageHelper.Show("You do not have rights to access this option");
                }
            }
        }

        void mClient_SaveChequeSetupWinCompleted(object sender, SaveChequeSetupWinCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.SaveChequeSetupWinCompleted -= new EventHandler<SaveChequeSetupWinCompletedEventArgs>(mClient_SaveChequeSetupWinCompleted);
            // The success branch runs when ErrorHandle returns true for the given error; it then
            // unlocks the bank choice, enables Refresh and disables Save.
            if (DeCompressor.ErrorHandle(e.Error, "Error"))
            {
                MessageHelper.Show("Records Inserted Successfully", "Success");
                leBank.IsEnabled = true;
                ActControl.EnableButton(ButtonType.EnableRefresh, true);
                ActControl.EnableButton(ButtonType.EnableSave, false);
            }
        }
        void mClient_getCBCodeForPrePrintWinCompleted(object sender, getCBCodeForPrePrintWinCompletedEventArgs e)
        {
            IsLoading = false;
            lstCont = new List<Model.ListContainer>();
            lstBank = new List<PrePrintedChqWinSC>();
            lstBranch = new List<PrePrintedChqWinSC>();
            // The decompressed container list is read by position: index 0 holds the banks and
            // index 1 the branches.
            if (DeCompressor.ErrorHandle(e.Error, "Error", leBank) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out lstCont))
            {
                if (lstCont != null)
                {
                    if (lstCont.Count > 0)
                    {
                        lstBank = DeCompressor.Execute<List<PrePrintedChqWinSC>>(lstCont[0].ListItem);
                        lstBranch = DeCompressor.Execute<List<PrePrintedChqWinSC>>(lstCont[1].ListItem);
                        if (lstBank.Count > 0)
                        {
                            // Banks show cBankName but carry cBankCode as value, so the preset
                            // Text is the first bank's code, not its name.
                            leBank.ItemsSource = lstBank;
                            leBank.ValueMember = "cBankCode";
                            leBank.DisplayMember = "cBankName";
                            leBank.Text = lstBank[0].cBankCode;
                        }
                        if (lstBranch.Count > 0)
                        {
                            leBranch.ItemsSource = lstBranch;
                            leBranch.DisplayMember = "BRANCHCODE";
                            leBranch.ValueMember = "BRANCHCODE";
                            leBranch.Text = lstBranch[0].BRANCHCODE;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Keeps this handler attached, so the callback fires for each refresh run on the same
        /// client.
        /// </summary>
        void mClient_getChequeSetupWinCompleted(object sender, getChequeSetupWinCompletedEventArgs e)
        {
            IsLoading = false;
            lstMain = new List<PrePrintedChqWinSC>();
            if (DeCompressor.ErrorHandle(e.Error, "Error") && DeCompressor.Execute<List<PrePrintedChqWinSC>>(e.Result, out lstMain))
            {
                if (lstMain != null)
                {
                    if (lstMain.Count > 0)
                    {
                        // Assigning the first record replaces the bound context, so every editor
                        // shows the loaded settings and later saves send this object.
                        prePrintContext = lstMain[0];
                    }
                }
            }
        }
        #region IBaseControl Members

        public string GetTitle()
        {
            return "Preprinted Cheque Setup";
        }

        /// <summary>
        /// Returns null, so no control is named for initial focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return null; }
        }
        #endregion IBaseControl Members


        /// <summary>
        /// Aborts pending calls first so no completion handler runs against the fields cleared
        /// below.
        /// </summary>
        public void Dispose()
        {

            if (_proxyaddon != null)
            {
                _proxyaddon.Abort();
                _proxyaddon.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(_proxyaddon_GetRolesDetailsCompleted);
                _proxyaddon = null;
            }
            if (mClient != null)
            {
                mClient.Abort();
                mClient.SaveChequeSetupWinCompleted -= new EventHandler<SaveChequeSetupWinCompletedEventArgs>(mClient_SaveChequeSetupWinCompleted);
                mClient.getCBCodeForPrePrintWinCompleted -= new EventHandler<getCBCodeForPrePrintWinCompletedEventArgs>(mClient_getCBCodeForPrePrintWinCompleted);
                mClient.getChequeSetupWinCompleted -= new EventHandler<getChequeSetupWinCompletedEventArgs>(mClient_getChequeSetupWinCompleted);
                mClient = null;
            }
            lstBank = null;
            lstMain = null;
            lstBranch = null;
            lstShortcutInfo = null;
            lstCont = null;
            leBank.ItemsSource = null;
            leBranch.ItemsSource = null;
            SelectedBank = null;
            // Control events are unhooked while leBank, leBranch and chkGlobalSett still hold
            // their controls; nulling those fields first would make these lines throw.
            leBank.PopupClosed -= new ClosePopupEventHandler(leBank_PopupClosed);
            leBank.SelectedIndexChanged -= new RoutedEventHandler(leBank_SelectedIndexChanged);
            leBranch.PopupClosed -= new ClosePopupEventHandler(leBranch_PopupClosed);
            leBranch.SelectedIndexChanged -= new RoutedEventHandler(leBranch_SelectedIndexChanged);
            chkGlobalSett.Checked -= new RoutedEventHandler(chkGlobalSett_Checked);
            chkGlobalSett.Unchecked -= new RoutedEventHandler(chkGlobalSett_Unchecked);
            // Drops references to the layout, action bar and every coordinate editor so the window
            // holds no more control objects once disposed.
            MainLayout = null;
            chkGlobalSett = null;
            leBranch = null;
            leBank = null;
            ActControl = null;
            _CurrActionControl = null;
            txtChequeHeight = null;
            txtChequeWidth = null;
            txtChequeDtXPosition = null;
            txtChequeDtYPosition = null;
            txtChequePayeeXPosition = null;
            txtChequePayeeYPosition = null;
            txtChequeAmtXPosition = null;
            txtChequeAmtYPosition = null;
            txtChequeAmtinWordXPosition = null;
            txtChequeAmtinWordYPosition = null;
            txtChequeAmtinWordXPosition1 = null;
            txtChequeAmtinWordYPosition1 = null;
            txtChequeBearerXPosition = null;
            txtChequeBearerYPosition = null;
            txtAccountPayableXPosition = null;
            txtAccountPayableYPosition = null;
            txtAccountPayablePrint = null;
            txtChequeBearerPrint = null;
        }
    }
}
