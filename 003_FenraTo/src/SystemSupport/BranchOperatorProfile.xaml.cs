/*
 * Edits one branch operator's profile settings, loading and saving them through asynchronous
 * service calls. On construction it wires the action bar's Refresh, Info and Save to local methods
 * and asks one service for the operator, exchange and beneficiary DP lists. It asks another
 * service for the BRANCHPROFILE role, whose first result decides whether Save is enabled. Refresh
 * fetches the profile of the operator shown in cboOperator and either loads the first returned row
 * or fills defaults; Save confirms, gathers every editor into one parameter object through Assign
 * and sends it. The two DP lookups share one close handler, which reads lnFirst to know which
 * lookup was opened and stores the chosen DP ID and code in fields that Assign sends.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using System;
using System.Collections.Generic;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;
using FenraTo.MISReportProxy;
using Model;

namespace FenraTo.SystemSupport
{
    /// <summary>
    /// Interaction logic for BranchOperatorProfile.xaml
    /// </summary>
    public partial class BranchOperatorProfile : BaseControl, IBaseControl
    {
        /// <summary>
        /// Reads and writes the record held by MainLayout; the getter casts DataContext, so a value
        /// other than null or a modBranchOperatorProfile there throws InvalidCastException.
        /// </summary>
        public Model.modBranchOperatorProfile prePrintContext { get { return (Model.modBranchOperatorProfile)MainLayout.DataContext; } set { MainLayout.DataContext = value; } }

        App app = (App)Application.Current;
        /// <summary>
        /// Created lazily in CheckRole and pointed at app.Current_Url; Dispose aborts it.
        /// </summary>
        AddonServiceClient _AddonProxy = null;
        /// <summary>
        /// Holds only the client of the most recent MIS call: getBasicDetails, Save_Click and
        /// Refresh_Click each create a new client and overwrite this field, and Dispose aborts just
        /// the one held here.
        /// </summary>
        MISReportsServiceClient mClient = null;
        /// <summary>
        /// Result containers from the basic-details call, read by position: 0 operators, 1
        /// exchanges, 2 beneficiary DP rows.
        /// </summary>
        List<ListContainer> mList = null;
        List<tblOperatorSC> _getOpDetails = null;
        /// <summary>
        /// Which DP lookup last opened its popup: 1 for leDpdetails, 2 for leDpdetails2, and 0 once
        /// the shared close handler has run.
        /// </summary>
        int lnFirst = 0;
        /// <summary>
        /// The lookup text holds a formatted "Dp ID : ... Dp Code : ..." string, so the raw DP ID
        /// and code for each account are kept in these four fields, and Assign sends these rather
        /// than the text.
        /// </summary>
        string lcFirstDpId = string.Empty;
        string lcFirstDpCode = string.Empty;
        string lcSecondDpId = string.Empty;
        string lcSecondDpCode = string.Empty;
        /// <summary>
        /// First result of the role check; each Refresh reapplies it to the Save button, so Save
        /// stays disabled after a refresh until the role check has returned true.
        /// </summary>
        bool lOptionEnable = false;

        /// <summary>
        /// Order matters: ActionFunction wires the action bar before Save is disabled, and Save
        /// stays off until the role check answers. getBasicDetails and CheckRole both run
        /// asynchronously, so their completed handlers may arrive in either order.
        /// </summary>
        public BranchOperatorProfile()
        {
            InitializeComponent();
            _CurrActionControl = ActControl;
            ActionFunction();
            ShortCutBind();
            ActControl.EnableButton(ButtonType.Save, false);
            getBasicDetails();
            // Five fixed status codes; the last is two spaces, the same value SetDefaultValue puts
            // in the combo, so a blank status still matches an item.
            List<getPayDematStatus> lst = new List<getPayDematStatus>() { new getPayDematStatus() { CDEMATPAYOUTSTATUSQUO = "AR" },
            new getPayDematStatus() { CDEMATPAYOUTSTATUSQUO = "AH"} ,    
            new getPayDematStatus() { CDEMATPAYOUTSTATUSQUO = "AF"} , 
            new getPayDematStatus() { CDEMATPAYOUTSTATUSQUO = "CH"} ,
            new getPayDematStatus() { CDEMATPAYOUTSTATUSQUO = "  "}
            };
            cboDematpayoutstatusquo.ItemsSource = lst;
            cboDematpayoutstatusquo.ValueMember = "CDEMATPAYOUTSTATUSQUO";
            cboDematpayoutstatusquo.DisplayMember = "CDEMATPAYOUTSTATUSQUO";
            cboDematpayoutstatusquo.IsReadOnly = false;

            CheckRole();
        }

        private void CheckRole()
        {
            // Reuses an existing proxy; otherwise creates one and points it at the current
            // application URL.
            if (_AddonProxy == null)
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                EndpointAddress endpointAddress = new EndpointAddress(app.Current_Url);
                _AddonProxy.Endpoint.Address = endpointAddress;
            }
            // The handler is added on each call and removed when it fires, so repeated calls get
            // one callback each instead of stacking handlers.
            _AddonProxy.GetRolesDetailsCompleted += _AddonProxy_GetRolesDetailsCompleted;
            _AddonProxy.GetRolesDetailsAsync("BRANCHPROFILE", "", "");
        }

        private void _AddonProxy_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            // Detached first so a later CheckRole receives exactly one callback.
            _AddonProxy.GetRolesDetailsCompleted -= _AddonProxy_GetRolesDetailsCompleted;
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
            {
                    // Only the first element counts; it is both stored for later refreshes and
                    // applied to Save right away. An empty or null result leaves Save disabled as
                    // set in the constructor.
                    lOptionEnable = Convert.ToBoolean(e.Result[0]);
                    ActControl.EnableButton(ButtonType.Save, Convert.ToBoolean(e.Result[0]));
            }
        }

        private void getBasicDetails()
        {
            // IsLoading stays true until the completed handler clears it.
            IsLoading = true;
            mClient = ServiceFactory.CreateMISReportsClient();
            mClient.getBrOprProfileBasicDtlsCompleted += mClient_getBrOprProfileBasicDtlsCompleted;
            mClient.getBrOprProfileBasicDtlsAsync();
        }

        void mClient_getBrOprProfileBasicDtlsCompleted(object sender, MISReportProxy.getBrOprProfileBasicDtlsCompletedEventArgs e)
        {
            mClient.getBrOprProfileBasicDtlsCompleted -= this.mClient_getBrOprProfileBasicDtlsCompleted;
            IsLoading = false;
            mList = new List<ListContainer>();
            // Lists are filled only when DeCompressor reports no error and unpacks the result;
            // otherwise every combo and lookup stays without items.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mList))
            {
                // Relies on at least three containers in fixed order; fewer would make the mList
                // indexing throw ArgumentOutOfRangeException.
                _getOpDetails = DeCompressor.Execute<List<tblOperatorSC>>(mList[0].ListItem);
                cboOperator.ItemsSource = _getOpDetails;
                cboOperator.SelectAllItems();
                // Setting index 0 last leaves the first operator as the current item, so
                // cboOperator.Text names an operator before the first Refresh.
                cboOperator.SelectedIndex = 0;
                // Both exchange combos and both DP lookups draw from the same containers, so each
                // account section offers the same choices.
                cboExchange.ItemsSource = DeCompressor.Execute<List<Model.ExchangeMaster>>(mList[1].ListItem);
                cboExchange2.ItemsSource = DeCompressor.Execute<List<Model.ExchangeMaster>>(mList[1].ListItem);
                leDpdetails.ItemsSource = DeCompressor.Execute<List<Model.GetBenMaster>>(mList[2].ListItem);
                leDpdetails2.ItemsSource = DeCompressor.Execute<List<Model.GetBenMaster>>(mList[2].ListItem);
                // Both beneficiary sections start unchecked, disabled and empty until Refresh
                // loads a profile or the user ticks them.
                chkExchange.IsChecked = false;
                cboExchange.IsEnabled = false;
                cboExchange.Text = string.Empty;
                leDpdetails.IsEnabled = false;
                leDpdetails.Text = string.Empty;
                chkExchange2.IsChecked = false;
                cboExchange2.IsEnabled = false;
                cboExchange2.Text = string.Empty;
                leDpdetails2.IsEnabled = false;
                leDpdetails2.Text = string.Empty;
            }
        }

        /// <summary>
        /// Marks the first lookup as the one being edited, so the shared close handler writes into
        /// leDpdetails and the first-account fields.
        /// </summary>
        private void leDpdetails_PopupOpened(object sender, RoutedEventArgs e)
        {
            lnFirst = 1;
        }

        /// <summary>
        /// Marks the second lookup, which sends the close handler into its else branch.
        /// </summary>
        private void leDpdetails2_PopupOpened(object sender, RoutedEventArgs e)
        {
            lnFirst = 2;
        }

        /// <summary>
        /// lnFirst picks the target, and any value other than 1 goes to the second lookup. A null
        /// EditValue, as when the popup closes without a pick, leaves text and fields unchanged.
        /// Example: picking a row with CBENDPID "A" and CBENDPCODE "B" in the first lookup sets the
        /// text to "Dp ID : A   Dp Code : B", lcFirstDpId to "A" and lcFirstDpCode to "B".
        /// </summary>
        private void leDpdetails_popupclosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                if (e.EditValue != null)
                {
                    if (lnFirst == 1)
                    {
                        leDpdetails.Text = "Dp ID : " + ((GetBenMaster)e.EditValue).CBENDPID.ToString() + "   Dp Code : " + ((GetBenMaster)e.EditValue).CBENDPCODE.ToString();
                        lcFirstDpId = ((GetBenMaster)e.EditValue).CBENDPID.ToString();
                        lcFirstDpCode = ((GetBenMaster)e.EditValue).CBENDPCODE.ToString();
                    }
                    else
                    {
                        leDpdetails2.Text = "Dp ID : " + ((GetBenMaster)e.EditValue).CBENDPID.ToString() + "   Dp Code : " + ((GetBenMaster)e.EditValue).CBENDPCODE.ToString();
                        lcSecondDpId = ((GetBenMaster)e.EditValue).CBENDPID.ToString();
                        lcSecondDpCode = ((GetBenMaster)e.EditValue).CBENDPCODE.ToString();
                    }
                }
                // Cleared on every close, whether or not a row was picked.
                lnFirst = 0;
            }
            catch (Exception ex)
            {
                // Exceptions, such as an EditValue that is not a GetBenMaster or a null CBENDPID,
                // are only logged and not shown to the user.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void cboDematpayoutstatusquo_KeyDown(object sender, KeyEventArgs e)
        {
            // Space opens the status list from the keyboard; other keys pass through untouched.
            if (e.Key == Key.Space)
            {
                ComboBoxEdit combobox = (ComboBoxEdit)sender;
                combobox.ShowPopup();
            }
        }

        private void cboDematpayoutstatusquo_PopupOpened(object sender, RoutedEventArgs e)
        {
            // Closes the list as soon as it opens when the combo is read-only; the constructor
            // sets IsReadOnly false, so by default the list opens.
            if (cboDematpayoutstatusquo.IsReadOnly)
            {
                cboDematpayoutstatusquo.IsPopupOpen = false;
            }
            else
            {
                cboDematpayoutstatusquo.IsPopupOpen = true;
            }
        }

        private void txtLineBetWrdLine_KeyDown(object sender, KeyEventArgs e)
        {
            // Warns on any key other than Y, N, Tab or either Ctrl. Key is the physical key, so y
            // and n pass in either case. e.Handled is not set, so the key still reaches the box
            // after the warning.
            if (e.Key != Key.Y && e.Key != Key.N && e.Key != Key.Tab && e.Key != Key.LeftCtrl && e.Key != Key.RightCtrl)
            {
                MessageHelper.Show("Specify Y for Yes and N for No", "", (Control)sender);
            }
        }

        /// <summary>
        /// Action Function Refresh,Save
        /// </summary>
        void ActionFunction()
        {
            // Refresh and Save return true to the action bar at once; their real work finishes
            // later in the completed handlers.
            ActControl.RefreshFunc = Refresh_Click;
            // The lambda wraps InfoClick, which returns nothing, to fit a function that must
            // return bool.
            ActControl.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            ActControl.SaveFunc = Save_Click;

        }

        private bool Save_Click()
        {
            // Nothing is sent unless the user answers Yes; true is returned either way.
            var verify = MessageHelper.Show("Do you want to Save the Details", "Save Details", MsgBoxBtnType.YesNo);
            if (verify == ErrorWindow.Result.Yes)
            {
                IsLoading = true;
                mClient = ServiceFactory.CreateMISReportsClient();
                mClient.BranchOptProfileUpdateCompleted += mClient_BranchOptProfileUpdateCompleted;
                // Assign runs here, so the request reflects the editors as they stand when the
                // user confirms.
                mClient.BranchOptProfileUpdateAsync(Assign(), "Save");
            }
            return true;
        }

        private void mClient_BranchOptProfileUpdateCompleted(object sender, BranchOptProfileUpdateCompletedEventArgs e)
        {
            IsLoading = false;
            if (e.Error != null)
            { MessageHelper.Show(e.Error); }
            else
            {
                // Save is disabled only once the success message returns OK; the next Refresh
                // re-enables it according to lOptionEnable.
                ErrorWindow.Result msgresult = MessageHelper.Show("Record Saved Successfully");
                if (msgresult == ErrorWindow.Result.OK)
                {
                    ActControl.EnableButton(ButtonType.Save, false);
                }
            }
        }

        private bool Refresh_Click()
        {            
                IsLoading = true;
                // The operator's displayed text is the key sent to the service. Assign uses the
                // same text as COPERATOR, so changing the operator and saving without a refresh
                // sends the form's current values under the new operator.
                string cOperator = cboOperator.Text;
                mClient = ServiceFactory.CreateMISReportsClient();
                mClient.getBranchOptProfileCompleted += mClient_getBranchOptProfileCompleted;
                mClient.getBranchOptProfileAsync(cOperator);            
            return true;
        }

        private void mClient_getBranchOptProfileCompleted(object sender, getBranchOptProfileCompletedEventArgs e)
        {
            mClient.getBranchOptProfileCompleted -= mClient_getBranchOptProfileCompleted;
            IsLoading = false;
            List<Model.modBranchOperatorProfile> databranch = new List<modBranchOperatorProfile>();
            // When the call fails or the result cannot be unpacked, nothing on the form changes
            // and Save keeps its current state.
            if (DeCompressor.ErrorHandle(e.Error, "Error") && DeCompressor.Execute(e.Result, out databranch, false))
            {
                if (databranch != null)
                {
                    // An empty list means the operator has no saved profile yet, so the form gets
                    // defaults instead.
                    if (databranch.Count > 0)
                    {
                        // The row is handed to MainLayout as its DataContext; the status combo,
                        // check boxes, exchange combos and lookup texts are then set explicitly
                        // from the same row.
                        prePrintContext = databranch[0];
                        cboDematpayoutstatusquo.Text = databranch[0].CDEMATPAYOUTSTATUSQUO;
                        // Only a stored 1 checks the box. Changing IsChecked raises Checked or
                        // Unchecked, whose handlers enable or disable the matching exchange combo
                        // and DP lookup.
                        chkExchange.IsChecked = databranch[0].NUSEFIRSTBENACCOUNT == 1 ? true : false;
                        cboExchange.Text = databranch[0].CBENFIRSTEXCHANGE;
                        // The display text and lcFirstDpId and lcFirstDpCode are filled from the
                        // loaded row, so a save without reopening the lookup keeps the saved account.
                        leDpdetails.Text = "Dp ID : " + databranch[0].CBENDPID + "   Dp Code : " + databranch[0].CBENDPCODE;
                        lcFirstDpId = Convert.ToString(databranch[0].CBENDPID);
                        lcFirstDpCode = Convert.ToString(databranch[0].CBENDPCODE);
                        chkExchange2.IsChecked = databranch[0].NUSESECBENACCOUNT == 1 ? true : false;
                        cboExchange2.Text = databranch[0].CBENSECEXCHANGE;
                        // As with the first account, lcSecondDpId and lcSecondDpCode are
                        // filled from the loaded row.
                        leDpdetails2.Text = "Dp ID : " + databranch[0].CSECBENDPID + "   Dp Code : " + databranch[0].CSECBENDPCODE;
                        lcSecondDpId = Convert.ToString(databranch[0].CSECBENDPID);
                        lcSecondDpCode = Convert.ToString(databranch[0].CSECBENDPCODE);
                        // Save follows the role result, not the outcome of the load.
                        ActControl.EnableButton(ButtonType.Save, lOptionEnable);
                    }
                    else
                    {
                        SetDefaultValue();
                        ActControl.EnableButton(ButtonType.Save, lOptionEnable);
                    }
                }
            }
        }

        /// <summary>
        /// Spin texts that are blank after trimming become 0, e.g. "" gives "0" and then 0, while
        /// "15" gives 15; text that is not a whole number makes Convert.ToInt32 throw
        /// FormatException before any service call. Blank e-mail boxes are sent as a single space,
        /// and blank DP IDs and codes as an empty string. A check box that is null or false gives
        /// 0, and true gives 1. DP IDs and codes come from the lc fields and are sent even when
        /// their section is unchecked.
        /// </summary>
        private BranchOperatorProfileParam Assign()
        {
            return new BranchOperatorProfileParam
            {
                COPERATOR = cboOperator.Text,
                CMARKCLIENTACTIVE = txtMarkclientactive.Text,
                CALLOWCLIENTBROKEDIT = txtAllowclientbrokedit.Text,
                CALLOWNAMECHANGE = txtAllownamechange.Text,
                CALLOWSUBBROKDETAILSCHANGE = txtAllowsubbrokdetailschange.Text,
                CALLOWDPCODEIDADD = txtAllowdpcodeidadd.Text,
                NSUBBROKERAGELEVEL = System.Convert.ToInt32(string.IsNullOrWhiteSpace(spnSubbrokeragelevel.Text.Trim()) ? "0" : spnSubbrokeragelevel.Text),
                CALLOWCHEQUEPRINTNAME = txtAllowchequeprintname.Text,
                CRESTRICTDERIVATIVESOPTION = txtRestrictderivativesoption.Text,
                CALLOWBANKDETAILS = txtAllowbankdetails.Text,
                CUCCCOMPULSORY = txtUcccompulsory.Text,
                NUSEFIRSTBENACCOUNT = chkExchange.IsChecked.GetValueOrDefault() && chkExchange.IsChecked.HasValue ? 1 : 0,
                CBENFIRSTEXCHANGE = cboExchange.Text,
                CBENDPCODE = string.IsNullOrWhiteSpace(lcFirstDpCode) ? "" : lcFirstDpCode,
                CBENDPID = string.IsNullOrWhiteSpace(lcFirstDpId) ? "" : lcFirstDpId,
                CEMAILTO = string.IsNullOrWhiteSpace(txtCEmailto.Text.Trim()) ? " " : txtCEmailto.Text,
                CEMAILCC = string.IsNullOrWhiteSpace(txtCEmailcc.Text.Trim()) ? " " : txtCEmailcc.Text,
                CEMAILBC = string.IsNullOrWhiteSpace(txtCEmailbc.Text.Trim()) ? " " : txtCEmailbc.Text,
                CNEWCLIENTADDED = txtNewclientadded.Text,
                CCLIENTSLABCHANGE = txtClientslabchange.Text,
                CSAUDARATECHANGE = txtSaudaratechange.Text,
                CCLIENTCODECHANGE = txtClientcodechange.Text,
                CDEMATTRANSFERFLAG = txtCdemattransferflag.Text,
                CBENTOCLIENTID = txtCbentoclientid.Text,
                CCASHBANKRECEIPTEDIT = txtCashbankreceiptedit.Text,
                CCASHBANKRECEIPTDELETE = txtCashbankreceiptdelete.Text,
                CCASHBANKPAYMENTEDIT = txtCashbankpaymentedit.Text,
                CCASHBANKPAYMENTDELETE = txtCashbankpaymentdelete.Text,
                CJOURNALEDIT = txtJournaledit.Text,
                CJOURNALDELETE = txtJournaldelete.Text,
                NBILLDATEPRINT = System.Convert.ToInt32(string.IsNullOrWhiteSpace(spnBilldateprint.Text.Trim()) ? "0" : spnBilldateprint.Text),
                CALLOWONLYUPTOCRBALANCE = txtAllowonlyuptocrbalance.Text,
                NRECEIPTDAYSADD = System.Convert.ToInt32(string.IsNullOrWhiteSpace(spnReceiptdaysadd.Text.Trim()) ? "0" : spnReceiptdaysadd.Text),
                NRECEIPTDAYSEDIT = System.Convert.ToInt32(string.IsNullOrWhiteSpace(spnReceiptdaysedit.Text.Trim()) ? "0" : spnReceiptdaysedit.Text),
                NRECEIPTDAYSDELETE = System.Convert.ToInt32(string.IsNullOrWhiteSpace(spnReceiptdaysdelete.Text.Trim()) ? "0" : spnReceiptdaysdelete.Text),
                NPAYMENTDAYSADD = System.Convert.ToInt32(string.IsNullOrWhiteSpace(spnPaymentdaysadd.Text.Trim()) ? "0" : spnPaymentdaysadd.Text),
                NPAYMENTDAYSEDIT = System.Convert.ToInt32(string.IsNullOrWhiteSpace(spnPaymentdaysedit.Text.Trim()) ? "0" : spnPaymentdaysedit.Text),
                NPAYMENTDAYSDELETE = System.Convert.ToInt32(string.IsNullOrWhiteSpace(spnPaymentdaysdelete.Text.Trim()) ? "0" : spnPaymentdaysdelete.Text),
                NJOURNALDAYSADD = System.Convert.ToInt32(string.IsNullOrWhiteSpace(spnJournaldaysadd.Text.Trim()) ? "0" : spnJournaldaysadd.Text),
                NJOURNALDAYSEDIT = System.Convert.ToInt32(string.IsNullOrWhiteSpace(spnJournaldaysedit.Text.Trim()) ? "0" : spnJournaldaysedit.Text),
                NJOURNALDAYSDELETE = System.Convert.ToInt32(string.IsNullOrWhiteSpace(spnJournaldaysdelete.Text.Trim()) ? "0" : spnJournaldaysdelete.Text),
                NCONTRACTDAYPRINT = System.Convert.ToInt32(string.IsNullOrWhiteSpace(spnContractdayprint.Text.Trim()) ? "0" : spnContractdayprint.Text),
                NUSESECBENACCOUNT = chkExchange2.IsChecked.GetValueOrDefault() && chkExchange2.IsChecked.HasValue ? 1 : 0,
                CBENSECEXCHANGE = cboExchange2.Text,
                CSECBENDPCODE = string.IsNullOrWhiteSpace(lcSecondDpCode) ? "" : lcSecondDpCode,
                CSECBENDPID = string.IsNullOrWhiteSpace(lcSecondDpId) ? "" : lcSecondDpId,
                CDISALLOWTHIRDPARTYCHEQUE = txtDisallowthirdpartycheque.Text,
                CCASHBANKRECEIPTCHECKERMAKER = txtCashbankreceiptcheckermaker.Text,
                CCASHBANKPAYMENTCHECKERMAKER = txtCashbankpaymentcheckermaker.Text,
                CALLOWCLIENTMASTEREXCEL = txtAllowclientmasterexcel.Text,
                CDEMATPAYOUTSTATUSQUO = cboDematpayoutstatusquo.Text,
                CALLOWTRAVERSEINCLIENTMASTER = txtTraversalClientMasterEdit.Text,
                CDEMATDPIDALLOWTOEDIT = txtClientMasterDpIdEdit.Text,
                CALLOWSERIESACROSSBRANCH = txtAllowseriesacrossbranch.Text,
                CCONTRACTPRINTOUT = txtContractprintout.Text,
            };
        }

        void InfoClick()
        {
            // Sets ShowShortcutKeyInfo on the base control; ShortCutBind has already filled
            // ShortcutKeyInfo's grid.
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Shortcut Key info binding
        /// </summary>
        void ShortCutBind()
        {
            List<tbllds> lst = new List<tbllds>();
            lst.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            // The Save row carries the same BRANCHPROFILE key that CheckRole sends for the role
            // lookup.
            lst.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "BRANCHPROFILE" });
            ShortcutKeyInfo.FillGrid(lst);
            lst = null;
        }

        /// <summary>
        /// Combo box key event
        /// </summary>
        void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            // The cast requires a Control sender; any other sender throws InvalidCastException.
            Control control = (Control)sender;
            if (e.Key == Key.Space)
            {
                if (control is ComboBoxEdit)
                {
                    // For a ComboBoxEdit, Space toggles the popup: it closes the popup when open
                    // and opens it when closed.
                    ComboBoxEdit cboedit = (ComboBoxEdit)control;
                    if (cboedit.IsPopupOpen)
                        cboedit.ClosePopup();
                    else
                        cboedit.ShowPopup();
                }
                if (control is LookUpEditBase)
                {
                    LookUpEditBase lookupedit = (LookUpEditBase)control;
                    if (lookupedit.IsPopupOpen)
                        lookupedit.ShowPopup();
                    else
                        lookupedit.ClosePopup();
                }
            }
        }

        void DXTabItem_GotFocus(object sender, RoutedEventArgs e)
        {

        }

        void DXTabItem_GotFocus_1(object sender, RoutedEventArgs e)
        {

        }

        private void cboOperator_KeyDown(object sender, KeyEventArgs e)
        {
            // The handler removes itself on its first call whatever the key, so only the first key
            // press in cboOperator can open the popup this way.
            cboOperator.KeyDown -= cboOperator_KeyDown;
            if (e.Key == Key.Space)
            {
                cboOperator.ShowPopup();
            }
        }

        #region IBaseControl Members

        public string GetTitle()
        {
            return "Branch Operator Profile";
        }

        public Control DefaultFocusableControl
        {
            get
            {
                // The operator combo takes focus first, since the operator chosen there drives
                // both Refresh and Save.
                return cboOperator;
            }
        }

        #endregion

        #region IDisposable Members

        /// <summary>
        /// Aborts the open clients before detaching their handlers, then drops references to fields
        /// and named controls. Each control is tested for null before use, so calling Dispose a
        /// second time does not throw.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.BranchOptProfileUpdateCompleted -= mClient_BranchOptProfileUpdateCompleted;
                mClient.getBranchOptProfileCompleted -= mClient_getBranchOptProfileCompleted;
                mClient.getBrOprProfileBasicDtlsCompleted -= mClient_getBrOprProfileBasicDtlsCompleted;
                mClient = null;
            }
            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                _AddonProxy.GetRolesDetailsCompleted -= _AddonProxy_GetRolesDetailsCompleted;
                _AddonProxy = null;
            }
            lcFirstDpCode = lcFirstDpId = lcSecondDpCode = lcSecondDpId = null;
            txtAllowdpcodeidadd = txtAllowclientmasterexcel = txtAllowclientbrokedit = txtAllowchequeprintname = txtAllowbankdetails = txtCashbankpaymentcheckermaker =
            txtAllowsubbrokdetailschange = txtAllowseriesacrossbranch = txtAllowonlyuptocrbalance = txtAllownamechange = txtCashbankreceiptedit = txtCashbankreceiptdelete =
            txtCashbankreceiptcheckermaker = txtCashbankpaymentedit = txtCashbankpaymentdelete = txtCEmailto = txtCEmailcc = txtCEmailbc = txtCdemattransferflag = txtCbentoclientid =
            txtDisallowthirdpartycheque = txtContractprintout = txtClientslabchange = txtClientMasterDpIdEdit = txtClientcodechange = txtRestrictderivativesoption = txtNewclientadded = txtMarkclientactive
                 = txtJournaledit = txtJournaldelete = txtUcccompulsory = txtTraversalClientMasterEdit = txtSaudaratechange = null;
            spnJournaldaysedit = spnJournaldaysdelete = spnJournaldaysadd = spnContractdayprint = spnBilldateprint = spnReceiptdaysdelete = spnReceiptdaysadd = spnPaymentdaysedit = spnPaymentdaysdelete = spnPaymentdaysadd = spnReceiptdaysedit = spnSubbrokeragelevel = null;
            ActControl = null;
            lblExchange2 = lblExchange = lyDpCode2 = lyDpCode = null; lytExchange = lytExchange2 = null; MainLayout = null;
            mList = null; myTabControl = null;
            if (cboDematpayoutstatusquo != null)
            {
                cboDematpayoutstatusquo.ItemsSource = null;
                cboDematpayoutstatusquo.ValueMember = null;
                cboDematpayoutstatusquo.DisplayMember = null;
                cboDematpayoutstatusquo.KeyDown -= cboDematpayoutstatusquo_KeyDown;
                cboDematpayoutstatusquo.PopupOpened -= cboDematpayoutstatusquo_PopupOpened;
                cboDematpayoutstatusquo = null;
            }
            if (cboExchange != null)
            {
                cboExchange.ItemsSource = null;
                cboExchange = null;
            }
            if (cboExchange2 != null)
            {
                cboExchange2.ItemsSource = null;
                cboExchange2 = null;
            }
            if (cboOperator != null)
            {
                cboOperator.ItemsSource = null;
                cboOperator.KeyDown -= new KeyEventHandler(cboOperator_KeyDown);
                cboOperator = null;
            }
            chqSetup5 = chqSetup4 = chqSetup3 = chqSetup2 = chqSetup1 = null;
            cdExchange2 = cdExchange = null;
            if (chkExchange != null)
            {
                chkExchange.Checked -= chkExchange_Checked;
                chkExchange.Unchecked -= chkExchange_Unchecked;
                chkExchange = null;
            }
            if (chkExchange2 != null)
            {
                chkExchange2.Checked -= chkExchange2_Checked;
                chkExchange2.Unchecked -= chkExchange2_Unchecked;
                chkExchange2 = null;
            }
            // The operator list is emptied as well as dropped; cboOperator's ItemsSource has
            // already been set to null above.
            if (_getOpDetails != null)
                _getOpDetails.Clear();
            _getOpDetails = null;
            if (leDpdetails != null)
            {
                leDpdetails.ItemsSource = null;
                leDpdetails.PopupOpened -= leDpdetails_PopupOpened;
                leDpdetails.PopupClosed -= leDpdetails_popupclosed;
                leDpdetails = null;
            }
            if (leDpdetails2 != null)
            {
                leDpdetails2.ItemsSource = null;
                leDpdetails2.PopupOpened -= leDpdetails2_PopupOpened;
                leDpdetails2 = null;
            }
        }

        private void chkExchange_Checked(object sender, RoutedEventArgs e)
        {
            // The check box enables its exchange combo and DP lookup together. Unchecking disables
            // them but keeps their text and the stored DP fields, which Assign still sends.
            cboExchange.IsEnabled = true;
            leDpdetails.IsEnabled = true;
        }

        private void chkExchange_Unchecked(object sender, RoutedEventArgs e)
        {
            cboExchange.IsEnabled = false;
            leDpdetails.IsEnabled = false;
        }

        private void chkExchange2_Checked(object sender, RoutedEventArgs e)
        {
            // Same pairing for the second account: chkExchange2 gates cboExchange2 and
            // leDpdetails2.
            cboExchange2.IsEnabled = true;
            leDpdetails2.IsEnabled = true;
        }

        private void chkExchange2_Unchecked(object sender, RoutedEventArgs e)
        {
            cboExchange2.IsEnabled = false;
            leDpdetails2.IsEnabled = false;
        }

        #endregion IDisposable Members

        /// <summary>
        /// Row type for the status combo; its one property serves as both value and display member,
        /// so the combo text is the code itself.
        /// </summary>
        public class getPayDematStatus
        {
            public string CDEMATPAYOUTSTATUSQUO { get; set; }
        }

        /// <summary>
        /// Fills the form for an operator with no saved profile. The flag boxes get fixed Y or N
        /// letters, the day-count spins are left empty, which Assign turns into 0, and the
        /// bill-date and contract-day spins are set to 365.
        /// </summary>
        private void SetDefaultValue()
        {
            txtMarkclientactive.Text = "N";
            txtAllowclientbrokedit.Text = "N";
            txtAllownamechange.Text = "N";
            txtAllowsubbrokdetailschange.Text = "N";
            txtAllowdpcodeidadd.Text = "Y";
            spnSubbrokeragelevel.Text = string.Empty;
            txtAllowchequeprintname.Text = "Y";
            txtRestrictderivativesoption.Text = "N";
            txtAllowbankdetails.Text = "Y";
            txtUcccompulsory.Text = "N";
            // Both account sections are unchecked, disabled and cleared, matching the reset done
            // after basic details load.
            chkExchange.IsChecked = false;
            cboExchange.IsEnabled = false;
            cboExchange.Text = string.Empty;
            leDpdetails.IsEnabled = false;
            leDpdetails.Text = string.Empty;
            txtCEmailto.Text = string.Empty;
            txtCEmailcc.Text = string.Empty;
            txtCEmailbc.Text = string.Empty;
            txtNewclientadded.Text = "N";
            txtClientslabchange.Text = "N";
            txtSaudaratechange.Text = "N";
            txtClientcodechange.Text = "N";
            txtCdemattransferflag.Text = "N";
            txtCbentoclientid.Text = "N";
            txtCashbankreceiptedit.Text = "N";
            txtCashbankreceiptdelete.Text = "N";
            txtCashbankpaymentedit.Text = "N";
            txtCashbankpaymentdelete.Text = "N";
            txtJournaledit.Text = "N";
            txtJournaldelete.Text = "N";
            spnBilldateprint.Text = "365";
            txtAllowonlyuptocrbalance.Text = "N";
            spnReceiptdaysadd.Text = string.Empty;
            spnReceiptdaysedit.Text = string.Empty;
            spnReceiptdaysdelete.Text = string.Empty;
            spnPaymentdaysadd.Text = string.Empty;
            spnPaymentdaysedit.Text = string.Empty;
            spnPaymentdaysdelete.Text = string.Empty;
            spnJournaldaysadd.Text = string.Empty;
            spnJournaldaysedit.Text = string.Empty;
            spnJournaldaysdelete.Text = string.Empty;
            spnContractdayprint.Text = "365";
            chkExchange2.IsChecked = false;
            cboExchange2.IsEnabled = false;
            cboExchange2.Text = string.Empty;
            leDpdetails2.IsEnabled = false;
            leDpdetails2.Text = string.Empty;
            // The DP fields are cleared too, so a save after defaults sends empty DP IDs and codes
            // instead of those of the previous operator.
            lcFirstDpId = lcFirstDpCode = lcSecondDpId = lcSecondDpCode = string.Empty;
            txtDisallowthirdpartycheque.Text = "N";
            txtCashbankreceiptcheckermaker.Text = "N";
            txtCashbankpaymentcheckermaker.Text = "N";
            txtAllowclientmasterexcel.Text = "N";
            // Two spaces, matching the last item of the status list built in the constructor.
            cboDematpayoutstatusquo.Text = "  ";
            txtTraversalClientMasterEdit.Text = "Y";
            txtClientMasterDpIdEdit.Text = "N";
            txtAllowseriesacrossbranch.Text = "N";
            txtContractprintout.Text = "Y";
        }
    }
}
