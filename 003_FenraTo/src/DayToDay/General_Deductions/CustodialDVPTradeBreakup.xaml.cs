/*
 * Records a custodial DVP trade split for one client and security under a chosen exchange and
 * settlement. Leaving the transaction date loads settlement entries into the exchange combo and
 * selects the first one. Each exchange selection then requests the client and security lists,
 * which fill both lookups and are kept in fields. Save checks the typed codes against those fields
 * before sending the request. Each request builds a new service client in a shared field, and
 * Dispose detaches every handler and aborts the clients so that late responses do nothing.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using Model;
using FenraTo.DayToDayProxy;
using FenraTo.LDErrorWriter;
using AppControls;
using System.ServiceModel;
using FenraTo.MainReportProxy;
using System.Reflection;

namespace FenraTo.DayToDay.General_Deductions
{
    public partial class CustodialDVPTradeBreakup : AppControls.BaseControl,IBaseControl
    {
        #region Private Variables And Constructor
        string CurrCRUDState = string.Empty;

        /// <summary>
        /// Replaced with a new client on every exchange change and every save. The client-list
        /// handler compares its sender with this field to discard replies to earlier requests.
        /// </summary>
        DayToDayServiceClient loWebSrv = null;
        /// <summary>
        /// Created for each settlement lookup; the completion handler unsubscribes itself through
        /// this field.
        /// </summary>
        MainReportsServiceClient loMainWebSrv = null;
        
        /// <summary>
        /// Both lists stay null until the first client-list reply arrives. SaveClick refuses to
        /// save while either is null and matches the typed codes against them.
        /// </summary>
        private List<Clientlist> _listClient = null;
        private List<Scriplist> _listScrip = null;
 
        /// <summary>
        /// Only the exchange combo's handler is wired here. Dispose removes it together with the
        /// popup and date handlers.
        /// </summary>
        public CustodialDVPTradeBreakup()
        {
            InitializeComponent();
            cboExchangeBooktype.SelectedIndexChanged += new RoutedEventHandler(cboExchangeBooktype_SelectedIndexChanged);
            this._CurrActionControl = navCrud;
            this.dtTransactionDate.DateTime = DateTime.Now;
            // Queued on the dispatcher so focus is requested after construction has finished
            // rather than during it.
            this.Dispatcher.BeginInvoke(() => { this.dtTransactionDate.Focus(); });
            // Returns true whether or not validation in SaveClick passed or the user confirmed.
            this.navCrud.SaveFunc = () =>
            {
                this.CurrCRUDState = "Save";
                this.SaveClick();
                return true;
            };
            this.navCrud.InfoFunc = () =>
            {
                this.InfoClick();
                return true;
            };
            ShortCutBind();
        }

        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Fills the shortcut help grid. The second row carries text in STr3 and STr4 instead of a
        /// key combination.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> lstSC = new List<tbllds>();
            lstSC.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstSC.Add(new tbllds() { STr3 = "Add/Modify Role", STr4 = "DVPTRADESPLIT" });
            ShortcutKeyInfo.FillGrid(lstSC, true);
        }

        #endregion

        #region Web Service Calls
        /// <summary>
        /// Guard order matters: a null field means the control was disposed. The handler detaches
        /// from the sender so a reused client cannot call it twice. A sender that is no longer the
        /// current client belongs to an older exchange selection, so its data is dropped and
        /// clearing the loading flag is left to the newer reply.
        /// </summary>
        void loWebSrv_getCustodialClientlisttableCompleted(object sender, getCustodialClientlisttableCompletedEventArgs e)
        {
            if (loWebSrv == null) return;
            DayToDayServiceClient loSender = sender as DayToDayServiceClient;
            if (loSender != null)
                loSender.getCustodialClientlisttableCompleted -= new EventHandler<getCustodialClientlisttableCompletedEventArgs>(loWebSrv_getCustodialClientlisttableCompleted);
            if (loSender != loWebSrv) return;
            try
            {
                this.IsLoading = false;
                List<ListContainer> arrListCont = new List<ListContainer>();
                // Both the error check and the decompression must succeed. Otherwise the lookups
                // keep their previous items.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out arrListCont))
                {
                    if (arrListCont != null)
                    {
                        // Detaches the old list from the lookup before the field is replaced.
                        leClAccount.ItemsSource = _listClient = null;
                        _listClient = new List<Clientlist>();
                        _listScrip = new List<Scriplist>();
                        
                        // The first container holds the clients and the second holds the
                        // securities.
                        _listClient = DeCompressor.Execute<List<Clientlist>>(arrListCont[0].ListItem);
                        if (_listClient.Count > 0)
                        {
                            leClAccount.ItemsSource = _listClient;
                            leClAccount.DisplayMember = "CLIENTCODE";
                            leClAccount.ValueMember = "CLIENTCODE";
                        }
                        else
                        {
                            // An empty list also clears the shown client name, so a name from the
                            // previous exchange does not remain.
                            leClAccount.ItemsSource = null;
                            ctxtClientName.Text = string.Empty;
                        }

                        _listScrip = DeCompressor.Execute<List<Scriplist>>(arrListCont[1].ListItem);
                        if (_listScrip.Count > 0)
                        {
                            leScrip.ItemsSource = _listScrip;
                            leScrip.DisplayMember = "SCRIPCODE";
                            leScrip.ValueMember = "SCRIPCODE";
                        }
                        else
                        {
                            leScrip.ItemsSource = null;
                            ctxtSecurityName.Text = string.Empty;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        /// <summary>
        /// Checks run in a fixed order, and only the first failure is shown. The order is: an
        /// exchange is selected, its OPERATION is "N" or "B", client text is present, both lists
        /// are loaded, the client code exists, the security code exists, and the user confirms. The
        /// security text has no separate empty check and is only validated by the existence lookup.
        /// </summary>
        private void SaveClick()
        {
            getSettlementMaster loExchBooktype = cboExchangeBooktype.SelectedItem as getSettlementMaster;
            if (loExchBooktype == null)
                MessageHelper.Show("Exchange details has not been selected");
            else if (loExchBooktype.OPERATION != "N" && loExchBooktype.OPERATION != "B")
                MessageHelper.Show("Custodial Markup is not allowed for Exchange Selected", "Custodial Markup Problem", cboExchangeBooktype);
            else if (string.IsNullOrEmpty(leClAccount.Text))
                MessageHelper.Show("Client Code cannot be Left Empty", "Client Code Problem", leClAccount);
            else if (_listClient == null || _listScrip == null)
                MessageHelper.Show("Client and Security lists are not loaded", "Client Code Problem");
            else
            {
                // string.Equals is ordinal and case-sensitive, so typing "abc" does not match a
                // stored "ABC".
                List<Clientlist> lstDummyClient = _listClient.Where(p => p.CLIENTCODE.Equals(leClAccount.Text)).ToList();

                int liCountClientCode = 0;
                if (lstDummyClient != null)
                    liCountClientCode = lstDummyClient.Count();

                if (liCountClientCode == 0)
                    MessageHelper.Show("Client Code does not exist in the Client Master", "Clienwt Code Problem");
                else
                {
                    int liCountScrip = _listScrip.Where(q => q.SCRIPCODE.Equals(leScrip.Text)).ToList().Count();

                    if (liCountScrip == 0)
                        MessageHelper.Show("Security Code does not exist in the Company Master", "Security Code Problem");
                    else
                    {
                        // Nothing is sent unless the save prompt returns Ok.
                        ErrorWindow.Result lResult = MessageHelper.Show("Do you want to Save  ?", "Save", MsgBoxBtnType.Save);

                        if (lResult == ErrorWindow.Result.Ok)
                        {
                            IsLoading = true;
                            loWebSrv = ServiceFactory.CreateDayToDayClient();
                            
                            loWebSrv.SetCustodialDVPBreakupCompleted += new EventHandler<SetCustodialDVPBreakupCompletedEventArgs>(loWebSrv_SetCustodialDVPBreakupCompleted);
                            // Sends the exchange code, group code and VALLAN from the selected
                            // settlement entry, then the typed client and security codes, then the
                            // entry's OPERATION.
                            loWebSrv.SetCustodialDVPBreakupAsync(loExchBooktype.EXCHCODE, loExchBooktype.GROUPCODE, loExchBooktype.VALLAN, leClAccount.Text, leScrip.Text, loExchBooktype.OPERATION);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// A null Result means success, and any non-null Result is shown to the user as the
        /// message. On success only the client and security selections and their names are cleared,
        /// while the date and exchange stay set for the next entry.
        /// </summary>
        void loWebSrv_SetCustodialDVPBreakupCompleted(object sender, SetCustodialDVPBreakupCompletedEventArgs e)
        {
            this.IsLoading = false;
            this.loWebSrv.SetCustodialDVPBreakupCompleted -= new EventHandler<SetCustodialDVPBreakupCompletedEventArgs>(loWebSrv_SetCustodialDVPBreakupCompleted);

            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (e.Result == null)
                {
                    MessageHelper.Show("Custodial - DVP Trade Split up permanently saved", "Record");
                    leClAccount.SelectedIndex = leScrip.SelectedIndex = -1;
                    ctxtClientName.Text = ctxtSecurityName.Text = string.Empty;
                }
                else
                    MessageHelper.Show(e.Result,"Message");
            }
        }

        /// <summary>
        /// Runs whenever the exchange selection changes, including when the settlement handler
        /// selects the first entry.
        /// </summary>
        void cboExchangeBooktype_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            string lsExch = string.Empty;
            string lsGroupcode = string.Empty;
            string lsSegment = string.Empty;
            string lsBooktype = string.Empty;
            string lsCommon = string.Empty;
            int lsUptoExchOrGroup = 0;

            getSettlementMaster lExchcode = cboExchangeBooktype.SelectedItem as getSettlementMaster;
            if (lExchcode == null)
                return;

            lExchcode.NSelect = true;

            // The helper reads the combo with the "POAPAYIN" key. Only the segment and book type
            // it returns are passed on, together with the fixed arguments 1 and 8.
            Helper.ExchBookSettleSepCashFO(this.cboExchangeBooktype, out lsExch, out lsGroupcode, out lsUptoExchOrGroup, out lsSegment, out lsBooktype, "POAPAYIN");

            // The new client replaces the field, so a reply to an earlier exchange request fails
            // the sender check in its handler.
            loWebSrv = ServiceFactory.CreateDayToDayClient();
            IsLoading = true;
            loWebSrv.getCustodialClientlisttableCompleted += new EventHandler<getCustodialClientlisttableCompletedEventArgs>(loWebSrv_getCustodialClientlisttableCompleted);
            loWebSrv.getCustodialClientlisttableAsync(lsSegment, lsBooktype, 1, 8);
        }

        /// <summary>
        /// When the popup closes with nothing selected, the name box keeps its previous text.
        /// </summary>
        private void leClAccount_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            Clientlist lCurrClient = leClAccount.SelectedItem as Clientlist;
            if (lCurrClient != null)
                ctxtClientName.Text = lCurrClient.CLIENTNAME;
        }

        private void leScrip_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            Scriplist lCurrScrip = leScrip.SelectedItem as Scriplist;
            if (lCurrScrip != null)
                ctxtSecurityName.Text = lCurrScrip.SCRIPNAME;
        }

        /// <summary>
        /// Reloads settlements only when needed. Suppose the combo was loaded for date D and holds
        /// NM entries with OP_DATE D. Tabbing out unchanged finds a match and skips the call, while
        /// changing to D+1 finds no NM, NN or RN entry for that date and reloads. A combo with a
        /// source but zero entries is never reloaded from here.
        /// </summary>
        private void dtTransactionDate_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                if (cboExchangeBooktype.ItemsSource != null)
                {
                    // The cast relies on ItemsSource being the List assigned by the settlement
                    // handler.
                    List<getSettlementMaster> objSettList = (List<getSettlementMaster>)cboExchangeBooktype.ItemsSource;
                
                    if (objSettList.Count>0)
                    {
                        // Only the time-free date part is compared, and only entries in groups NM,
                        // NN and RN count.
                        int liCountOPDate = objSettList.Where(p => p.OP_DATE.Equals(this.dtTransactionDate.DateTime.Date) && (p.GROUPCODE == "NM" || p.GROUPCODE == "NN" || p.GROUPCODE == "RN")).ToList().Count();
                        
                        if (liCountOPDate == 0)
                            CallSettlementDetails();
                    }
                }
                else
                    CallSettlementDetails();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void CallSettlementDetails()
        {
            try
            {
                // When Helper.DateCheck rejects the date against the company's start and end
                // dates, no request is made.
                if (!Helper.DateCheck(this.dtTransactionDate, this.dtTransactionDate, CurrentCompany.Startdate, CurrentCompany.Enddate))
                    return;

                loMainWebSrv = ServiceFactory.CreateMainReportsClient();
                loMainWebSrv.getSettlementmasterCompleted +=new EventHandler<getSettlementmasterCompletedEventArgs>(loWebSrv_getSettlementmasterCompleted);
                // The numeric and string arguments are fixed for this screen; only the transaction
                // date varies.
                loMainWebSrv.getSettlementmasterAsync(9, "brGeneralDed1562", "", 0, this.dtTransactionDate.DateTime);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The first RoleButton value enables or disables Save, and it is applied even when the
        /// settlement data fails to load.
        /// </summary>
        void loWebSrv_getSettlementmasterCompleted(object sender, getSettlementmasterCompletedEventArgs e)
        {
            List<getSettlementMaster> lstScheme = new List<getSettlementMaster>();
            loMainWebSrv.getSettlementmasterCompleted -= new EventHandler<getSettlementmasterCompletedEventArgs>(loWebSrv_getSettlementmasterCompleted);

            lstScheme = new List<getSettlementMaster>();
            try
            {
                if (e.RoleButton != null && e.RoleButton.Count > 0)
                    this.navCrud.EnableButton(ButtonType.Save, Convert.ToBoolean(e.RoleButton[0]));

                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out lstScheme))
                {
                    // Client and security lists belong to the previous exchange, so all three
                    // sources and both names are cleared before refilling.
                    cboExchangeBooktype.ItemsSource = leClAccount.ItemsSource = leScrip.ItemsSource = null;
                    ctxtClientName.Text = ctxtSecurityName.Text = string.Empty;
                    if (lstScheme.Count>0)
                    {
                        // Keeps only the nine listed group codes; entries in other groups cannot
                        // be chosen on this screen.
                        lstScheme = lstScheme.Where(obj => obj.GROUPCODE == "NM" || obj.GROUPCODE == "C" || obj.GROUPCODE == "NN" || obj.GROUPCODE == "NW" || obj.GROUPCODE == "RN" || obj.GROUPCODE == "TM" || obj.GROUPCODE == "O" || obj.GROUPCODE == "TN" || obj.GROUPCODE == "TW").ToList<getSettlementMaster>();
                        
                        cboExchangeBooktype.ItemsSource = lstScheme;
                        cboExchangeBooktype.DisplayMember = "EXCHGRPVal";
                        cboExchangeBooktype.ValueMember = "EXCHGRPVal";
                        // Selecting the first entry raises SelectedIndexChanged, which starts the
                        // client and security load.
                        cboExchangeBooktype.SelectedIndex = 0;
                    }
                }
                else
                {
                    cboExchangeBooktype.ItemsSource = leClAccount.ItemsSource = leScrip.ItemsSource = null;
                    ctxtClientName.Text = ctxtSecurityName.Text = string.Empty;
                    // On failure focus goes back to the date, so the user can correct it and
                    // trigger another load on leaving.
                    this.Dispatcher.BeginInvoke(() => { this.dtTransactionDate.Focus(); });
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #region IBaseControl Members
        public string GetTitle()
        {
            return "Custodial - DVP Trade Split";
        }

        public Control DefaultFocusableControl
        {
            get { return this.dtTransactionDate; }
        }
        #endregion

        #region IDisposable Members
        /// <summary>
        /// Handlers are detached before Abort so that a reply arriving later cannot reach this
        /// control. The client-list handler additionally returns early once loWebSrv is null.
        /// </summary>
        public void Dispose()
        {
            if (loWebSrv != null)
            {
                     loWebSrv.getCustodialClientlisttableCompleted -= new EventHandler<getCustodialClientlisttableCompletedEventArgs>(loWebSrv_getCustodialClientlisttableCompleted);    
                loWebSrv.SetCustodialDVPBreakupCompleted -= new EventHandler<SetCustodialDVPBreakupCompletedEventArgs>(loWebSrv_SetCustodialDVPBreakupCompleted);    
                loWebSrv.Abort();
                loWebSrv = null;
            }

            if (loMainWebSrv != null)
            {
                loMainWebSrv.getSettlementmasterCompleted -= new EventHandler<getSettlementmasterCompletedEventArgs>(loWebSrv_getSettlementmasterCompleted);
                loMainWebSrv.Abort();
                loMainWebSrv = null;
            }
 
            cboExchangeBooktype.SelectedIndexChanged -= new RoutedEventHandler(cboExchangeBooktype_SelectedIndexChanged);
            leClAccount.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leClAccount_PopupClosed);
            leScrip.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leScrip_PopupClosed);
            this.dtTransactionDate.LostFocus -= new RoutedEventHandler(dtTransactionDate_LostFocus);

            // Only Clear is guarded by the null check; the assignment to null runs every time.
            if (_listClient != null) _listClient.Clear(); _listClient = null;
            if (_listScrip != null) _listScrip.Clear(); _listScrip = null;
            CurrCRUDState = null;
            dtTransactionDate = null;
            ctxtClientName.Text = null;
            ctxtClientName = null;
            ctxtSecurityName.Text = null; ;
            ctxtSecurityName = null;
            navCrud = null;

            if (cboExchangeBooktype != null)
            {
                cboExchangeBooktype.DataContext = null;
                cboExchangeBooktype.ItemsSource = null;
                cboExchangeBooktype.DisplayMember = null;
                cboExchangeBooktype.ValueMember = null;
                cboExchangeBooktype = null;
            }
            // The lookup is released only when its grid control exists; otherwise the field keeps
            // its reference.
            if (this.leClAccount != null && leClAccount.GetGridControl() != null)
            {
                leClAccount.ItemsSource = null;
                leClAccount.GetGridControl().Columns.Clear();
                leClAccount = null;
            }
            if (this.leScrip != null && leScrip.GetGridControl() != null)
            {
                leScrip.ItemsSource = null;
                leScrip.GetGridControl().Columns.Clear();
                leScrip = null;
            }

            this.DataContext = null;
            this.Content = null;
            LayoutRoot = null;
        }
        #endregion
    }
}
