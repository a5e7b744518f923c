/*
 * Sets up the layout of pre-printed cash bills. On construction it asks the utility service for
 * the branch and exchange lists, and the user ticks branches and exchanges in two multi-select
 * popups. Refresh loads the stored setup for the first ticked exchange and branch and binds it as
 * the form's data context. Save sends that bound record, with every ticked exchange and branch,
 * back to the service. Each service call creates a fresh client in mClient and handles its reply
 * in a matching Completed handler, and Dispose aborts the last client and releases the controls.
 */
using System;
using System.Windows;
using System.Windows.Input;
using System.Windows.Controls;
using System.Collections.Generic;
using AppControls;
using FenraTo.UtilityServiceProxy;
using Model;
using DevExpress.Xpf.Editors;
using System.Linq;

namespace FenraTo.GeneralUtilities.AdjustPrePrintedBills
{
    public partial class PrePrintedBillSetupCash : BaseControl, IBaseControl
    {
        /// <summary>
        /// Typed view of MainLayoutCash's DataContext. Setting it rebinds every setup field on the
        /// form to the given record, which is how a fetched setup is shown and how Save reads the
        /// edited values.
        /// </summary>
        public PrePrintedBillSetupCashSC prePrintContext
        {
            get
            {
                return (PrePrintedBillSetupCashSC)MainLayoutCash.DataContext;
            }
            set
            {
                MainLayoutCash.DataContext = value;
            }
        }
        /// <summary>
        /// Replaced by each service call, so it refers only to the client created most recently;
        /// that client is the one Dispose aborts and detaches.
        /// </summary>
        UtilityServiceClient mClient = null;
        List<PrePrintedBillSetupCashSC> lstMain = null;
        /// <summary>
        /// Branch and exchange items loaded from the service. The popups bind to them, and their
        /// NSelect flags record the user's ticks, which Refresh, Save and the popup summaries read.
        /// </summary>
        List<PrePrintedBillSetupCashSC> lstBranch = null;
        List<PrePrintedBillSetupCashSC> lstExchange = null;
        List<tbllds> lstShortcutInfo = null;
        String lcOptionType = String.Empty;

        public PrePrintedBillSetupCash()
        {
            this.InitializeComponent();
            _CurrActionControl = ActControl;
            // Starts the asynchronous branch and exchange load. Until
            // mClient_getBranchCodeCashCompleted runs, lstBranch and lstExchange stay null, and
            // Refresh and Save return without action.
            getBranchCode();
            // An empty record gives the form something to bind to until a setup is fetched.
            prePrintContext = new PrePrintedBillSetupCashSC();
            ActionFunction();
            ShortCutBind();
        }

        #region ActionControl
        private void ActionFunction()
        {
            // All three handlers return true on every path; messages, not the return value, tell
            // the user about a missing selection.
            ActControl.RefreshFunc = Refresh_Click;
            ActControl.InfoFunc = Info_Click;
            ActControl.SaveFunc = Save_Click;
        }

        private void getBranchCode()
        {
            // IsLoading stays true until the completed handler clears it, whether the call
            // succeeds or fails.
            IsLoading = true;
            mClient = ServiceFactory.CreateUtilityServiceClient();
            mClient.getBranchCodeCashCompleted += new EventHandler<getBranchCodeCashCompletedEventArgs>(mClient_getBranchCodeCashCompleted);
            mClient.getBranchCodeCashAsync();
        }

            private bool Refresh_Click()
            {
                // Guards against a click before the lists have loaded; lstExchange also stays null
                // if the load failed.
                if (lstBranch == null || lstExchange == null)
                    return true;

                List<PrePrintedBillSetupCashSC> lstBranchData = lstBranch.Where(x => x.NSelect == true).ToList();
                List<PrePrintedBillSetupCashSC> lstExchData = lstExchange.Where(x => x.NSelect == true).ToList();

                // The branch selection is checked first. With branches ticked but no exchange
                // ticked, nothing is requested and no message is shown. With several ticked, only
                // the first of each list is used: branches A and B with exchange X fetch the setup
                // for X and A.
                if (lstBranchData == null || lstBranchData.Count == 0)
                    MessageHelper.Show("Select at least one Branch", "", leBranch);
                else if (lstExchData != null && lstExchData.Count>0)
                    getBillSetup(lstExchData[0].CExchangeCode, lstBranchData[0].BRANCHCODE);

                return true;
            }

                private void getBillSetup(String tcExchCode, String tcBranchCode)
                {
                    // The reply is handled by mClient_getBillSetupCompleted, which replaces the
                    // form's record.
                    mClient = ServiceFactory.CreateUtilityServiceClient();
                    mClient.getBillSetupCompleted += new EventHandler<getBillSetupCompletedEventArgs>(mClient_getBillSetupCompleted);
                    mClient.getBillSetupAsync(tcExchCode, tcBranchCode, "Cash");
                }

            private bool Save_Click()
            {
                if (lstBranch == null || lstExchange == null)
                    return true;

                List<PrePrintedBillSetupCashSC> lstExchData = lstExchange.Where(x => x.NSelect == true).ToList();
                List<PrePrintedBillSetupCashSC> lstBranchData = lstBranch.Where(x => x.NSelect == true).ToList();
                // The save payload is a one-item list holding the record currently bound to the
                // form, so any edits made in the fields are sent. It is rebuilt on each click and
                // replaces the list kept from the last fetch.
                lstMain = new List<PrePrintedBillSetupCashSC>();
               
                lstMain.Add(prePrintContext);

                // Only the branch selection is enforced; an empty exchange selection is passed to
                // the service as an empty list.
                if (lstBranchData.Count==0)
                    MessageHelper.Show("Select at least one Branch", "", leBranch);
                else
                    SavePrePrintedBillSetup(lstMain, lstExchData, lstBranchData);


               return true;
            }

                /// <summary>
                /// Sends the bound record plus the ticked exchanges and branches in one call. The
                /// outcome arrives in mClient_SaveBillSetupCashCompleted.
                /// </summary>
                public void SavePrePrintedBillSetup(List<PrePrintedBillSetupCashSC> lstData,List<PrePrintedBillSetupCashSC>lstExchData,List<PrePrintedBillSetupCashSC> lstBranchData)
                {
                    IsLoading = false;
                    mClient = ServiceFactory.CreateUtilityServiceClient();
                    mClient.SaveBillSetupCashCompleted += new EventHandler<SaveBillSetupCashCompletedEventArgs>(mClient_SaveBillSetupCashCompleted);
                    mClient.SaveBillSetupCashAsync(lstData,lstExchData,lstBranchData,false); 
                }

            private bool Info_Click()
            {
                // Shows the shortcut grid filled by ShortCutBind.
                ShowShortcutKeyInfo = true;
                return true;
            }
        #endregion ActionControl

        #region ShortCut Key
        private void ShortCutBind()
        {
            // Rows for the shortcut help panel, holding name, key combination and description in
            // STr1 to STr3.
            lstShortcutInfo = new List<tbllds>();

            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }
        #endregion

        #region Event Methods
        private void cbcExchange_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Builds the text shown in the closed exchange popup from the NSelect flags.
            List<PrePrintedBillSetupCashSC> lstExch = lstExchange.Where(p => p.NSelect.Equals(true)).ToList();
            if (lstExch != null && lstExch.Count > 0)
            {
                // Example: with exchanges A, B and C and only A and C ticked, the loop builds
                // "A;C;" and Substring drops the last character, giving "A;C". With all three
                // ticked, the text is "(All Selected)" instead.
                if (lstExch.Count.Equals(lstExchange.Count))
                {
                    cbcExchange.Text = "(All Selected)";
                }
                else
                {
                    String tcselcode = string.Empty;
                    foreach (PrePrintedBillSetupCashSC dr in lstExch)
                    {
                        tcselcode += dr.CExchangeCode + ";";
                    }
                    cbcExchange.Text = tcselcode.Substring(0, tcselcode.Length - 1);
                }
            }
            else { cbcExchange.Text = "(Not Selected)"; }
        }
        private void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            // Clears every branch tick; leBranch's text summary is rebuilt only by
            // leBranch_PopupClosed.
            lstBranch.ForEach(x => x.NSelect = false);
            leBranch.ItemsSource = lstBranch;
        }

        private void chkSelectAll_checked(object sender, RoutedEventArgs e)
        {
            // Ticks every branch, so a following Refresh or Save uses all of them, with Refresh
            // still taking only the first.
            lstBranch.ForEach(x => x.NSelect = true);
            leBranch.ItemsSource = lstBranch;
        }

        /// <summary>
        /// Uses the same summary rules as the exchange popup, with branch codes in place of
        /// exchange codes.
        /// </summary>
        private void leBranch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            List<PrePrintedBillSetupCashSC> lstSelected = lstBranch.Where(p => p.NSelect.Equals(true)).ToList();
            if (lstSelected != null && lstSelected.Count > 0)
            {
                if (lstSelected.Count.Equals(lstBranch.Count))
                {
                    leBranch.Text = "(All Selected)";
                }
                else
                {
                    String tcselcode = string.Empty;
                    foreach (PrePrintedBillSetupCashSC dr in lstSelected)
                    {
                        tcselcode += dr.BRANCHCODE + ";";
                    }
                    leBranch.Text = tcselcode.Substring(0, tcselcode.Length - 1);
                }
            }
            else { leBranch.Text = "(Not Selected)"; }
        }

        private void CheckYesNo_KeyDown(object sender, KeyEventArgs e)
        {
            // Y, N, Tab and Return pass without a message; any other key shows the prompt anchored
            // on the sending TextEdit. e.Handled is not set here.
            if (e.Key != Key.Y && e.Key != Key.N && e.Key != Key.Tab && e.Key != Key.Return)
            {
                AppControls.MessageHelper.Show("Specify Y for Yes and N for No", "Message", (sender as TextEdit));
                return;
            }
        }// End of Method CheckYesNo_KeyDown

        #region combo Box
        void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            Control cbType = sender as Control;
            // For a ComboBoxEdit, Space toggles its popup open or closed.
            if (e.Key == Key.Space)
            {
                if (cbType is ComboBoxEdit)
                {
                    ComboBoxEdit c1 = (ComboBoxEdit)cbType;
                    if (c1.IsPopupOpen)
                        c1.ClosePopup();
                    else
                        c1.ShowPopup();
                }
                if (cbType is LookUpEditBase)
                {
                    LookUpEditBase l1 = (LookUpEditBase)cbType;
                    if (l1.IsPopupOpen)
                        l1.ShowPopup();
                    else
                        l1.ClosePopup();
                }
            }
        }
        
        #endregion combo Box
        #endregion

        #region Events
        private void mClient_getBranchCodeCashCompleted(object sender, getBranchCodeCashCompletedEventArgs e)
        {
            IsLoading = false;
            List<ListContainer> lstResult = new List<ListContainer>();
            // Reset to an empty list so that a failed load leaves lstBranch empty instead of null;
            // lstExchange gets no such reset and stays null.
            lstBranch = new List<PrePrintedBillSetupCashSC>();

            if (DeCompressor.ErrorHandle(e.Error, "Error", leBranch, "") && DeCompressor.Execute(e.Result, out lstResult, true, "", ""))
            {
                if (lstResult != null)
                {
                    // The result is read by position: item 0 holds the branches and item 1 the
                    // exchanges, each decompressed into its own list.
                    if (lstResult.Count > 0)
                    {
                        lstBranch = DeCompressor.Execute<List<PrePrintedBillSetupCashSC>>(lstResult[0].ListItem, "");
                        lstExchange = DeCompressor.Execute<List<PrePrintedBillSetupCashSC>>( lstResult[1].ListItem, "");

                        if (lstExchange.Count > 0)
                        {
                            cbcExchange.ItemsSource = lstExchange;
                            // Only the displayed text is set to the first code. No NSelect flag
                            // changes here, so Refresh and Save use the flags as the service
                            // delivered them.
                            cbcExchange.Text = lstExchange[0].CExchangeCode;
                        }

                        if (lstBranch.Count > 0)
                        {
                            leBranch.ItemsSource = lstBranch;
                            leBranch.Text = lstBranch[0].BRANCHCODE;
                        }
                        
                    }
                }
            }
        }

        private void mClient_getBillSetupCompleted(object sender, getBillSetupCompletedEventArgs e)
        {
            IsLoading = false;
            lstMain = new List<PrePrintedBillSetupCashSC>();

            // On success, the first record returned replaces the form's data context and rebinds
            // all fields. An empty or failed result leaves the previous record on screen.
            if (DeCompressor.ErrorHandle(e.Error, "Error", txtLengthOfBillCash, "") && DeCompressor.Execute(e.Result, out lstMain,false, "", ""))
            {
                if (lstMain != null)
                {
                    if (lstMain.Count > 0)
                    {
                        prePrintContext = lstMain[0];
                    }
                }
            }
        }

        private void mClient_SaveBillSetupCashCompleted(object sender, SaveBillSetupCashCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "Error", leBranch, ""))
            {
                // Only a result of "99" produces a message; any other result ends silently.
                if (e.Result == "99")
                    MessageHelper.Show("Records Inserted Successfully", "Success", leBranch);
            }
        }
        #endregion Events

        public string GetTitle()
        {
            return "Preprinted Bill Setup";
        }

        /// <summary>
        /// Returns null, so no control is named to receive initial focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return null; }
            
        }

        #region Dispose
        public void Dispose()
        {
            // Handlers are removed with new delegate instances. C# delegate removal matches by
            // target and method, so these detach the handlers added earlier. Only the client held
            // in mClient is reached.
            if (mClient != null)
            {
                mClient.Abort();
                mClient.getBranchCodeCashCompleted -= new EventHandler<getBranchCodeCashCompletedEventArgs>(mClient_getBranchCodeCashCompleted);
                mClient.getBillSetupCompleted -= new EventHandler<getBillSetupCompletedEventArgs>(mClient_getBillSetupCompleted);
                mClient.SaveBillSetupCashCompleted -= new EventHandler<SaveBillSetupCashCompletedEventArgs>(mClient_SaveBillSetupCashCompleted);
                   
                mClient = null;
            }

            leBranch.PopupClosed -= leBranch_PopupClosed;
            cbcExchange.PopupClosed -= cbcExchange_PopupClosed;

            // Item sources are cleared while leBranch and cbcExchange still refer to their
            // controls, because those fields are set to null just after.
            lstMain = null;
            lstBranch = null;
            lstExchange = null;
            lstShortcutInfo = null;
            leBranch.ItemsSource = null;
            cbcExchange.ItemsSource = null;
            lcOptionType = null;

            // From here the named form controls are released one by one, ending with the data
            // context and content so the view no longer holds the bound record.
            cbcExchange = null;
            leBranch = null;
            ActControl = null;
            _CurrActionControl  = null;
           
            BillSetupCash =null;

            txtLengthOfBillCash = null;
            txtPosofCrAmtCol = null;
            txtPosofCrQtyCol = null;
            txtPosofCrRateCol = null;
            txtPosofCrDateCol = null;
            txtPosofCrMktRateCol = null;
            txtPosofCrBrokRateCol = null;

            txtColof1stPos = null;
            txtColof2ndPos = null;
            txtColof3rdPos = null;
            txtColof4thPos = null;
            txtColof5thPos = null;
            txtColof6thPos = null;
            txtlengthofscrip = null;
            txtColPosoftheScrip = null;

            txtPosofDrAmtCol = null;
            txtPosofDrQtyCol = null;
            txtPosofDrRateCol = null;
            txtPosofDrDateCol = null;
            txtPosofDrMktRateCol = null;
            txtPosofDrBrokRateCol = null;
            txtColof1stDrPos = null;


            BillSetup2Cash = null;
            txtColof2ndDrPos=null;
            txtColof3rdDrPos=null;
            txtColof4thDrPos=null;
            txtColof5thDrPos=null;
            txtColof6thDrPos=null;


            txtColofbeginatCredit = null;
            txtColofbeingatDebit = null;

            txthowmanytimesrepeatedcash = null;
            txthowmanylinesleft = null;

            txtPosoftheBillNumber =null;
            txtPosoftheBillDate =null;
            txtPosoftheStartDate =null;
            txtPosoftheEndDate = null;

            txtColoftheBillNumber = null;
            txtColoftheBillDate = null;
            txtColoftheStartDate = null;
            txtColoftheEndDate = null;
            txtPageBreakAtLineNumber = null;
            txtLinestobeleftBillHeader = null;
            txtLinesBetweenNumberDate = null;
            txtColNoofMessersBeginAt = null;
            txtColNoofAddressBeginAt = null;
            BillSetup3Cash = null;
            txtCharStringUsed = null;
            txtRefNamePrinted = null;
            txtScripwiseTotalAppear = null;
            txtPrintExchTopBillNumber = null;
            txtPrintTelnoFenTopBill = null;
            txtPrintVBDetailintheBill = null;
            txtConsentBillNotePrinted = null;
            txtLinestobeLeftConsentNote = null;
            txtPrintPayinPayoutDateBill = null;
            txtPrintDateinFullBill = null;
            txtPrintFullTotalConsBill = null;
            txtPrintContractNoinsteadBillNo = null;
            txtPrintCompStationSignStatemen = null;

            this.DataContext = null;
            this.Content = null;
        }
        #endregion
    }
}
