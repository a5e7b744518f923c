/*
 * Lets the user pick branches and exchanges, load the pre-printed bill layout settings for one
 * branch and exchange pair from the utility service, edit them in the bound layout, and save them
 * back. The constructor starts an asynchronous fetch of the branch and exchange lists, and its
 * callback fills both lookups. Refresh replaces the layout's data context with the settings
 * returned for the first selected exchange and branch; Save sends that context object along with
 * the selected lists. Each service call creates a new client in the shared mClient field and
 * attaches its completion handler. Dispose aborts the client held at that moment and clears every
 * reference.
 */
#region NameSpaces
using System;
using System.Windows;
using System.Windows.Input;
using System.Windows.Controls;

using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Docking;

using DevExpress.Data.Linq;
using DevExpress.Data.Filtering;

using AppControls;
using FenraTo.UtilityServiceProxy;

using System.Collections.Generic;
using System.Linq;

using Model;
using System.ServiceModel;
#endregion
namespace FenraTo.GeneralUtilities.AdjustPrePrintedBills
{
    #region Pre Printed Bill Setup
    public partial class PrePrintedBillSetup : BaseControl, IBaseControl
    {
        /// <summary>
        /// The settings object lives as the DataContext of MainLayout, so the bound editors read
        /// and write it directly. Assigning a new object rebinds every editor. The getter yields
        /// null if the DataContext holds something of another type.
        /// </summary>
        public PrePrintedBillSetupSC prePrintContext
        {
            get { return this.MainLayout.DataContext as PrePrintedBillSetupSC; }
            set { this.MainLayout.DataContext = value; }
        }

        #region Class Level Variables
        /// <summary>
        /// Overwritten by every service call, so only the most recently created client is held;
        /// Dispose acts on whichever one is here at that time.
        /// </summary>
        FenraTo.UtilityServiceProxy.UtilityServiceClient mClient = null;
        /// <summary>
        /// Holds either the rows returned by the bill setup query or the single-item list built by
        /// Save around the current context.
        /// </summary>
        List<PrePrintedBillSetupSC> lstMain = null;
        /// <summary>
        /// Stay null until the branch code callback runs; Refresh and Save return early while
        /// either is null. The NSelect flag on each item marks it as selected.
        /// </summary>
        List<PrePrintedBillSetupSC> lstBranch = null;
        List<PrePrintedBillSetupSC> lstExchange = null;
        /// <summary>
        /// Rows for the shortcut key help grid.
        /// </summary>
        List<tbllds> lstShortcutInfo = null;
        string lcOptionType = string.Empty;
        #endregion
        /// <summary>
        /// InitializeComponent must run first because every later step touches named controls. The
        /// branch fetch is asynchronous, so the context assigned right after it is already in place
        /// when the callback fills the lookups.
        /// </summary>
        public PrePrintedBillSetup()
        {
            InitializeComponent();
            _CurrActionControl = ActControl;
            getBranchCode();
            
            prePrintContext = new PrePrintedBillSetupSC();
            ActionFunction();
            ShortCutBind();
        }

        #region Action control functions
        private void ActionFunction()
        {
            // Toolbar actions; each handler returns true on every path.
            ActControl.RefreshFunc = new Func<Boolean>(Refresh_Click);
            ActControl.InfoFunc = new Func<Boolean>(Info_Click);
            ActControl.SaveFunc = new Func<Boolean>(Save_Click);
           
        }
        #endregion

        #region get Branch Code
        private void getBranchCode()
        {
            // Cleared again by the branch code callback once the service answers.
            IsLoading = true;
            mClient = ServiceFactory.CreateUtilityServiceClient();
            mClient.getBranchCodeCompleted += new EventHandler<getBranchCodeCompletedEventArgs>(mClient_getBranchCodeCompleted);
            mClient.getBranchCodeAsync();
        }
        #endregion

        #region get Refresh
        /// <summary>
        /// Only the first selected item of each list is used. For example, with branches A and B
        /// ticked and exchange X ticked, the request uses X's CExchangeCode and A's BRANCHCODE. A
        /// missing branch selection is reported before a missing exchange selection.
        /// </summary>
        private Boolean Refresh_Click()
        {
           
            if (lstBranch == null || lstExchange == null)
                return true;
            List<PrePrintedBillSetupSC> lstBranchSelected = lstBranch.Where(x => x.NSelect == true).ToList();
            List<PrePrintedBillSetupSC> lstExchSelected = lstExchange.Where(x => x.NSelect == true).ToList();

            if (lstBranchSelected.Count == 0)
                MessageHelper.Show("Select at least one Branch", "", leBranch);
            else if (lstExchSelected.Count == 0)
                MessageHelper.Show("Select at least one Exchange", "", cbcExchange);
            else
                getBillSetup(lstExchSelected[0].CExchangeCode, lstBranchSelected[0].BRANCHCODE);
                
            return true;
        }
        #endregion

        #region get Pre Printed Bill Setup
        /// <summary>
        /// Sends a fixed third argument of "Derivatives" with the exchange and branch codes. The
        /// result arrives in mClient_getBillSetupCompleted.
        /// </summary>
        private void getBillSetup(string tcExchCode, string tcBranchCode)
        {
            mClient = ServiceFactory.CreateUtilityServiceClient();
            mClient.getBillSetupCompleted += new EventHandler<getBillSetupCompletedEventArgs>(mClient_getBillSetupCompleted);
            mClient.getBillSetupAsync(tcExchCode, tcBranchCode, "Derivatives");
        }
        #endregion

        #region  Save
        /// <summary>
        /// Only the branch selection is required here. The exchange selection is passed on as it
        /// stands, even when it is empty.
        /// </summary>
        private Boolean Save_Click()
        {
            if (lstBranch == null || lstExchange == null)
                return true;

            List<PrePrintedBillSetupSC> lstExchSelected = lstExchange.Where(x => x.NSelect == true).ToList();
            List<PrePrintedBillSetupSC> lstBranchSelected = lstBranch.Where(x => x.NSelect == true).ToList();

            // Wraps the current data context, which carries the user's edits through binding, as
            // the single row to save.
            lstMain = new List<PrePrintedBillSetupSC>();
            lstMain.Add(prePrintContext);

            if (lstBranchSelected.Count == 0)
                MessageHelper.Show("Select at least one Branch", "", leBranch);
            else
                SavePrePrintedBillSetup(lstMain, lstExchSelected, lstBranchSelected);
            return true;
        }

        #region for Save
        /// <summary>
        /// Passes false as the last argument; the outcome is reported by
        /// mClient_SaveBillSetupCompleted.
        /// </summary>
        public void SavePrePrintedBillSetup(List<PrePrintedBillSetupSC> lstData, List<PrePrintedBillSetupSC> lstExchData, List<PrePrintedBillSetupSC> lstBranchData)
        {
            IsLoading = false;
            mClient = ServiceFactory.CreateUtilityServiceClient();
            mClient.SaveBillSetupCompleted += new EventHandler<SaveBillSetupCompletedEventArgs>(mClient_SaveBillSetupCompleted);
            mClient.SaveBillSetupAsync(lstData, lstExchData, lstBranchData, false);
        }
        #endregion
        #endregion

        #region Info
        private Boolean Info_Click()
        {
            // Sets the base control's ShowShortcutKeyInfo property.
            ShowShortcutKeyInfo = true;
            return true;
        }

        #region Bind Short cut data
        /// <summary>
        /// STr1 holds the action name, STr2 the key combination and STr3 the description. The rows
        /// are handed to the ShortcutKeyInfo grid once, at construction.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds
            {
                STr1 = "Refresh",
                STr2 = "Alt + R",
                STr3 = "Refresh Data"
            });
            lstShortcutInfo.Add(new tbllds
            {
                STr1 = "Save",
                STr2 = "Alt + S",
                STr3 = "Save Data"
            });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }
        #endregion
        #endregion

        #region Select None Event
        /// <summary>
        /// Clears NSelect on every branch and reassigns the list as the lookup's source. This
        /// relies on lstBranch already being loaded.
        /// </summary>
        private void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            lstBranch.ForEach(x => x.NSelect = false);
            this.leBranch.ItemsSource = lstBranch;
        }
        #endregion

        #region Select All Event
        /// <summary>
        /// Sets NSelect on every branch and reassigns the list, mirroring the unchecked handler.
        /// </summary>
        private void chkSelectAll_checked(object sender, RoutedEventArgs e)
        {
            lstBranch.ForEach(x => x.NSelect = true);
            this.leBranch.ItemsSource = lstBranch;
        }
        #endregion

        #region Exchange Lookup Event
        /// <summary>
        /// Builds the summary text shown in the closed exchange box. If every exchange is selected
        /// it shows "(All Selected)"; if none are, "(Not Selected)". Otherwise it joins the
        /// selected codes with ";" and trims the trailing separator, so selecting X1 and X2 out of
        /// three gives "X1;X2".
        /// </summary>
        private void cbcExchange_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            List<PrePrintedBillSetupSC> ltEx = lstExchange.Where(p => p.NSelect.Equals(true)).ToList();
            if (ltEx != null && ltEx.Count > 0)
            {
                if (ltEx.Count.Equals(lstExchange.Count))//------------ After closed have Partly
                    cbcExchange.Text = "(All Selected)";
                else
                {
                    string childVales1 = string.Empty;
                    foreach (var autocollection in ltEx) { childVales1 += autocollection.CExchangeCode + ";"; }
                    cbcExchange.Text = childVales1.Substring(0, childVales1.Length - 1);
                }
            }
            else { cbcExchange.Text = "(Not Selected)"; }
        }
        #endregion

        #region Branch Lookup Event
        /// <summary>
        /// Same summary logic as the exchange lookup, using BRANCHCODE. For example, two of five
        /// branches selected, B1 and B3, gives "B1;B3".
        /// </summary>
        private void leBranch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            List<PrePrintedBillSetupSC> lstBr = lstBranch.Where(p => p.NSelect.Equals(true)).ToList();
            if (lstBr != null && lstBr.Count > 0)
            {
                if (lstBr.Count.Equals(lstBranch.Count))//------------ After closed have Partly
                    leBranch.Text = "(All Selected)";
                else
                {
                    string childVales1 = string.Empty;
                    foreach (var autocollection in lstBr) { childVales1 += autocollection.BRANCHCODE + ";"; }
                    leBranch.Text = childVales1.Substring(0, childVales1.Length - 1);
                }
            }
            else { leBranch.Text = "(Not Selected)"; }
        }
        #endregion

        #region CheckYesNo

        /// <summary>
        /// Any key other than Y, N, Tab or Enter shows a prompt on the sending TextEdit. The event
        /// is not marked handled, so the key still reaches the editor.
        /// </summary>
        private void CheckYesNo_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key != Key.Y && e.Key != Key.N && e.Key != Key.Tab && e.Key != Key.Return)
            {
                MessageHelper.Show("Specify Y for Yes and N for No", "Message", (TextEdit)sender);
                return;
            }
        }

        #endregion

        #region Combo Key Event
        /// <summary>
        /// Space toggles the popup of a combo box or lookup editor: it closes the popup if open and
        /// opens it otherwise. All other keys are ignored.
        /// </summary>
        private void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            Control ctrl = (Control)sender;
            if (e.Key == Key.Space)
            {
                if (ctrl is ComboBoxEdit)
                {
                    ComboBoxEdit cmb = (ComboBoxEdit)ctrl;
                    if (cmb.IsPopupOpen) cmb.ClosePopup();
                    else cmb.ShowPopup();
                }
                if (ctrl is LookUpEditBase)
                {
                    LookUpEditBase le = (LookUpEditBase)ctrl;
                    if (le.IsPopupOpen) le.ClosePopup();
                    else le.ShowPopup();

                }
            }

        }
        #endregion

        #region Call back Event

        #region getBranchCode Call back
        /// <summary>
        /// Both lists are reset to empty first, so Refresh and Save stop returning early even when
        /// the call fails or returns nothing.
        /// </summary>
        void mClient_getBranchCodeCompleted(object sender, getBranchCodeCompletedEventArgs e)
        {
            IsLoading = false;
            List<ListContainer> lstContainer = new List<ListContainer>();
            lstExchange = new List<PrePrintedBillSetupSC>();
            lstBranch = new List<PrePrintedBillSetupSC>();
            // Decoding continues only when ErrorHandle accepts e.Error; otherwise it reports
            // against leBranch.
            if (DeCompressor.ErrorHandle(e.Error, "Error", leBranch))
            {
                if (DeCompressor.Execute(e.Result, out lstContainer, true))
                {
                    if (lstContainer != null)
                    {
                        if (lstContainer.Count > 0)
                        {

                            // Container item 0 holds the branches and item 1 the exchanges.
                            lstBranch = DeCompressor.Execute<List<PrePrintedBillSetupSC>>(lstContainer[0].ListItem);
                            lstExchange = DeCompressor.Execute<List<PrePrintedBillSetupSC>>(lstContainer[1].ListItem);

                            if (lstExchange.Count > 0)
                            {
                                this.cbcExchange.ItemsSource = lstExchange;
                                // Shows the first code as the initial display text. Until a popup
                                // closes, this text does not reflect the NSelect flags.
                                this.cbcExchange.Text = lstExchange[0].CExchangeCode;
                            }
                            if (lstBranch.Count > 0)
                            {
                                this.leBranch.ItemsSource = lstBranch;
                                this.leBranch.Text = lstBranch[0].BRANCHCODE;
                            }
                        }
                    }
                }
            }
        }
        #endregion

        #region mClient_getBillSetupCompleted
        /// <summary>
        /// Replaces the bound context with the first returned row, so every editor shows the loaded
        /// values. An error or an empty result leaves the previous context in place.
        /// </summary>
        void mClient_getBillSetupCompleted(object sender, getBillSetupCompletedEventArgs e)
        {
            IsLoading = false;
            lstMain = new List<PrePrintedBillSetupSC>();

            if (DeCompressor.ErrorHandle(e.Error, "Error", txtLengthOfContract))
            {
                // The out argument can replace the empty list created above, including with null,
                // which the next check covers.
                if (DeCompressor.Execute(e.Result, out lstMain, false))
                {
                    if (lstMain != null)
                    {                        
                        if (lstMain.Count > 0)
                        {                            
                            this.prePrintContext = lstMain[0];


                        }
                    }
                }
            }
        }
        #endregion

        #region SaveBillSetupCompleted
         /// <summary>
         /// A success message appears only when the service returns "99". Any other result produces
         /// no message.
         /// </summary>
         void mClient_SaveBillSetupCompleted(object sender, SaveBillSetupCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "Error", leBranch))
            {
                if (e.Result == "99")
                    MessageHelper.Show("Records Inserted Successfully", "Success", leBranch);
            }  
        }
        #endregion
        #endregion

        public string GetTitle()
        {
            // Title for the hosting tab.
            return "Preprinted Bill Setup";
        }

        public Control DefaultFocusableControl
        {
            // No control is offered for initial focus.
            get { return null; }
        }

        #region Dispose
        /// <summary>
        /// Aborts the held client and detaches its three completion handlers so late callbacks no
        /// longer reach this control.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.getBranchCodeCompleted -= new EventHandler<getBranchCodeCompletedEventArgs>(mClient_getBranchCodeCompleted);
                mClient.getBillSetupCompleted -= new EventHandler<getBillSetupCompletedEventArgs>(mClient_getBillSetupCompleted);               
                mClient.SaveBillSetupCompleted -= new EventHandler<SaveBillSetupCompletedEventArgs>(mClient_SaveBillSetupCompleted);
                mClient = null;
            }
            // Detaches the popup handlers, then drops the lists and control references.
            leBranch.PopupClosed -= new ClosePopupEventHandler(leBranch_PopupClosed);
            cbcExchange.PopupClosed -= new ClosePopupEventHandler(cbcExchange_PopupClosed);
            lstMain = null;
            lstBranch = null;
            lstExchange = null;
            lstShortcutInfo = null;
            leBranch.ItemsSource = null;
            lcOptionType = null; 
           
            // Nulling each named element, then DataContext and Content, leaves the control
            // unusable afterwards; no member should be called after Dispose.
            MainLayout = null;
            cbcExchange=null;
            leBranch = null;
            ActControl = null;
            _CurrActionControl = null;
            myTabControl = null;
            BillSetup = null;
            txtLengthOfContract = null;
            txtColoftheBillDt = null;
            txtColoftheCreditCol = null;
            txtColoftheCreditQty = null;
            txtColoftheCreditRate = null;
            txtLenoftheScrip = null;
            txtColPosofScrip = null;
            txtColofMultiplier = null;
            txtColoftheOptType = null;
            txtColoftheStrikePrice = null;
            txtColoftheExpiryDt = null;
            txtColoftheDebitAmt = null;
            txtColOfDebitQty = null;
            txtColOfDebitRate = null;
            txtColOfBeginCredit = null;
            txtColOfBeginDebit = null;
            txthowmanytimesrepeated = null;
            txttoplinestobeleft = null;
            txtposofthebillnumber = null;
            txtposofthebilldate = null;
            txtcolofthebillnumber = null;
            txtcolofthebilldate =null;
            BillSetup1 = null;
            txtpagebreakatlinenumber = null;
            txtlinesleftafterbillheader = null;
            txtlinesbetnumberdate = null;
            txtcolnoofmessbeginat = null;
            txtcolnoofaddressbeginat = null;
            txtcharstringtobeused = null;
            txtrefnametobeprinted = null;
            txtscripwisetottoappear = null;
            txtprintexchtopbillnumber = null;
            txtprinttelnofentopbill = null;
            txtprintvbdetailsinbill = null;
            txtconsentbillnotprinted = null;
            txtlinestobeleftconsentnote = null;
            txtprintpayinoutdateonbill = null;
            txtprintdtinfullbill = null;
            txtcolofmarketrate = null;
            txtprintconsentnotehorizontal = null;
            txtspecifycolnoclientcode = null;
            txtspecifycolnodateonconsent =null;
           
            this.DataContext = null;
            this.Content = null;
            


        }
        #endregion

    }

    #endregion

}
