/*
 * Handles the client master screen's lookups and service callbacks. A client code typed in
 * seClientBOID, a terminal code in seTerminalBOID, or a row returned by the client search ends in
 * GetCurrRecord for the matching client code. A dummy client code fetches another client's
 * settings, copies them onto the current ClientInformationContext, and then requests that client's
 * edit record. Charge-flag events on the information tab lock or unlock columns in the contract
 * parameter grid, and Ctrl plus a digit zooms the focused brokerage grid. The handlers share
 * _CtrlPressed, base.IsLoading, CurrCRUDState and the _ClientProxy field, which is replaced by a
 * fresh service client before each asynchronous call.
 */
using DevExpress.XtraReports.UI;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.Data;
using System.Windows.Markup;
using System.IO;
using DevExpress.Utils;
using FenraTo;
using System.ComponentModel;
using Model;
using FenraTo.MasterProxy;
using FenraTo.ClientMaster.Helper;
using DevExpress.Xpf.Editors;
using DevExpress.Data;
using AppControls;

namespace FenraTo.ClientMasterInst
{
    /// <summary>
    /// Interaction logic for ClientContainer.xaml
    /// </summary>
    public partial class ClientContainer : BaseControl, IBaseControl
    {
        /// <summary>
        /// Builds a new Derivatives instance on every click and hands it to GenerateForm, so no
        /// state carries over from one opening to the next.
        /// </summary>
        private void bbDerivatives_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {            
            GenerateForm(FormName.Derivatives, new Derivatives());
        }

        private void bbSegmentDetails_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            // Unlike Derivatives, the segment form is created once and kept in _ProductDetails, so
            // later clicks reuse the same instance and whatever it already holds.
            if (_ProductDetails == null) _ProductDetails = new ProductSegment();

            GenerateForm(FormName.SegmentProduct, _ProductDetails);

            // In Inserted or Updated state the segment form is driven from the container's CRUD
            // state, and the method returns so the plain record load further down is skipped.
            if (CurrCRUDState == "Inserted" | CurrCRUDState == "Updated")
            {
                // Inserted puts the segment form into add mode with the state text, and Updated
                // reloads it for the current client. Any other state is handled by the code after
                // this block.
                if (CurrCRUDState == "Inserted")
                    _ProductDetails.AddClick(CurrCRUDState.ToString());
                else if (CurrCRUDState == "Updated")
                    _ProductDetails.getRecord(0, string.IsNullOrEmpty(seClientBOID.Text) ?
                        ClientInformationContext.Backofficeid : seClientBOID.Text.ToString());

                return;
            }

            // Uses the same fallback as above. When both the box and Backofficeid are empty, no
            // load is made and the segment form keeps whatever it already shows.
            string _Climasterid = string.IsNullOrEmpty(seClientBOID.Text) ? ClientInformationContext.Backofficeid : seClientBOID.Text.ToString();

            if (!string.IsNullOrEmpty(_Climasterid)) _ProductDetails.getRecord(0, string.IsNullOrEmpty(seClientBOID.Text) ?
                         ClientInformationContext.Backofficeid : seClientBOID.Text.ToString());
        }

        public void IntializeCRUD()
        {
        }

        #region MDI
        
        void seClientBOID_GotFocus(object sender, RoutedEventArgs e)
        {
        }
        #endregion

        #region New Logic

        /// <summary>
        /// Handles the client search reply. It unpacks the result, keeps only rows whose code
        /// exactly equals the text in seClientBOID, and loads the first of those rows. The
        /// comparison is case-sensitive, so "ab1" does not match "AB1". IsLoading is cleared on
        /// every path that reaches the end of the method.
        /// </summary>
        void _ClientSearch_getSearchClientCompleted(object sender, FenraTo.MasterProxy.getSearchClientCompletedEventArgs e)
        {
            List<Model.getSearchData> ServiceOutput = new List<getSearchData>();
            List<Model.getSearchData> ServiceInput = new List<getSearchData>();
            
            // ErrorHandle runs first, and because && short-circuits, Execute only tries to unpack
            // e.Result into ServiceOutput when the error check passes. If either step fails, the
            // else branch treats the code as unknown.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.getSearchData>>(e.Result, e.Error, out ServiceOutput))
            {
                ServiceInput = ServiceOutput.Where(x => x.CCLIENTCODE == seClientBOID.Text).ToList();

                // The name is cleared before the match test, so when no row matches, the name box
                // is left empty and no message is shown.
                ctxtclientname.Text = string.Empty;

                if (ServiceInput.Count > 0)
                {
                    // Switches to the first tab before loading, so the loaded record is shown on
                    // the main client page.
                    MDIContainer.SelectedTabIndex = 0;

                    ctxtclientname.Text = ServiceInput.FirstOrDefault().CCLIENTNAME;

                    string sClientCode = ServiceInput.FirstOrDefault().CCLIENTCODE;

                    GetCurrRecord(null, sClientCode);
                }
            }
            else
            {
                MessageHelper.Show("Client code does not exist", "Message", seClientBOID);

                seClientBOID.Text = string.Empty;
            }
            base.IsLoading = false;
        }

        /// <summary>
        /// Offers to copy settings from the dummy client code when focus leaves a non-blank dummy
        /// box. On Yes, the info request is tagged with the user state "Dummy", which
        /// _ClientProxy_ClientMasterInfoCompleted uses to route the reply into its copying branch.
        /// </summary>
        void seDummyClient_LostFocus(object sender, RoutedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(seDummyClient.Text))
            {

                ErrorWindow.Result _msg = AppControls.MessageHelper.Show("Would you like to apply the Dummy Client setting", "Dummy Setting", MsgBoxBtnType.YesNo);

                if (_msg == ErrorWindow.Result.Yes)
                {
                    // IsLoading is set here and cleared in the completed handler. On the dummy
                    // path, that happens only after the chained edit-record request has been
                    // started.
                    base.IsLoading = true;
                    // A new proxy is created for each request, so the Completed handler below is
                    // attached to that instance alone and is not stacked on an earlier proxy.
                    _ClientProxy = ServiceFactory.CreateMasterClient();
                    _ClientProxy.ClientMasterInfoCompleted += new EventHandler<ClientMasterInfoCompletedEventArgs>(_ClientProxy_ClientMasterInfoCompleted);
                    _ClientProxy.ClientMasterInfoAsync(null, seDummyClient.Text, "INST", "Dummy"); 
                }

            }
        }

        /// <summary>
        /// Leaving the client code box with text loads that client straight away through
        /// GetCurrRecord, on the first tab. Leaving it empty clears the client name and sets
        /// _CtrlPressed to true.
        /// </summary>
        void seClientBOID_LostFocus(object sender, RoutedEventArgs e)
        {
            if (!string.IsNullOrEmpty(seClientBOID.Text.ToString()))
            {
                string _Climasterid = seClientBOID.Text.ToString();

                // Resets the Ctrl flag so a digit typed after the lookup is not read as a Ctrl
                // shortcut by Form_Keydown.
                _CtrlPressed = false;

                base.IsLoading = true;

                MasterProxy.MasterServiceClient _ClientSearch = ServiceFactory.CreateMasterClient();

                MDIContainer.SelectedTabIndex = 0;

                GetCurrRecord(null, seClientBOID.Text);
            }
            else
            {
                ctxtclientname.Text = string.Empty;
                _CtrlPressed = true;
            }

        }

        /// <summary>
        /// Pressing Enter in the client code box does the same load as losing focus. Enter on an
        /// empty box does nothing here and does not touch the name or the Ctrl flag.
        /// </summary>
        void seClientBOID_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Return)
            {
                if (!string.IsNullOrEmpty(seClientBOID.Text.ToString()))
                {
                    string _Climasterid = seClientBOID.Text.ToString();

                    _CtrlPressed = false;

                    base.IsLoading = true;

                    MasterProxy.MasterServiceClient _ClientSearch = ServiceFactory.CreateMasterClient();

                    MDIContainer.SelectedTabIndex = 0;

                    GetCurrRecord(null, seClientBOID.Text.ToString());
                }
            }
        }

        /// <summary>
        /// Resolves a terminal code to a client asynchronously, and the reply is handled in
        /// _ClientProxy_getClientCodeTermcodeCompleted. A blank or whitespace-only box makes no
        /// request and only sets _CtrlPressed to true.
        /// </summary>
        void seTerminalBOID_LostFocus(object sender, RoutedEventArgs e)
        {
            string _CliBOID = seTerminalBOID.Text;

            if (!string.IsNullOrWhiteSpace(_CliBOID))
            {
                _CtrlPressed = false;

                base.IsLoading = true;

                _ClientProxy = ServiceFactory.CreateMasterClient();

                _ClientProxy.getClientCodeTermcodeCompleted += new EventHandler<getClientCodeTermcodeCompletedEventArgs>(_ClientProxy_getClientCodeTermcodeCompleted);

                _ClientProxy.getClientCodeTermcodeAsync(_CliBOID, null);
            }
            else
            {
                _CtrlPressed = true;
            }
        }

        /// <summary>
        /// Handles the terminal lookup reply. IsLoading is cleared before the result is checked, so
        /// the busy state ends even when the error check fails. In that failure case nothing else
        /// happens here.
        /// </summary>
        void _ClientProxy_getClientCodeTermcodeCompleted(object sender, getClientCodeTermcodeCompletedEventArgs e)
        {
            List<Model.getClientDetailsSC> _ServiceOutput = new List<Model.getClientDetailsSC>();

            base.IsLoading = false;

            if (DeCompressor.ErrorHandle(e.Error, "", null, "") &&
                DeCompressor.Execute<List<Model.getClientDetailsSC>>(e.Result, e.Error, out _ServiceOutput))
            {
                // Only the first returned row is used. It supplies the PAN card text and the
                // client code passed to GetCurrRecord. An empty list means the terminal code is
                // unknown, so the box is cleared.
                if (_ServiceOutput.Count > 0)
                {
                    Model.getClientDetailsSC _CliDetails = _ServiceOutput[0];

                    ctxtpancardno.Text = _CliDetails.CPanCard;

                    GetCurrRecord(null, _CliDetails.CClientCode.ToString());
                }
                else
                {
                    MessageHelper.Show("Terminal code does not exist", "Message", seTerminalBOID);
                    seTerminalBOID.Text = string.Empty;
                }
            }
        }

        /// <summary>
        /// The selected item is cast directly to ClientBranchMasterSC, so the combo's items must be
        /// of that type. With no selection, the branch name box keeps its old text.
        /// </summary>
        private void cbcBranchCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            Model.ClientBranchMasterSC objBranch = (Model.ClientBranchMasterSC)cbcBranchCode.SelectedItem;

            if (objBranch != null)
                txtBranchName.Text = objBranch.Branchname;
        }

        /// <summary>
        /// Works the same way as the branch combo: the family name box is filled only when an item
        /// is selected, and an empty selection leaves it as it was.
        /// </summary>
        private void cbcFamily_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            Model.ClientFamilyMasterSC objFamily = (Model.ClientFamilyMasterSC)cbcFamily.SelectedItem;

            if (objFamily != null)
                txtFamilyName.Text = objFamily.Familyname;

        }

        /// <summary>
        /// Runs the same save routine as the normal save action.
        /// </summary>
        private void Test_Click(object sender, RoutedEventArgs e)
        {
            SaveClick();
        }

        /// <summary>
        /// Forwards the popup-opened event, with its sender and args unchanged, to
        /// _static.PopupOpened.
        /// </summary>
        private void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            _static.PopupOpened(sender, e);
        }

        /// <summary>
        /// Shows the shortcut key panel through InfoClick, the same as cnvsLgndBtn_Click.
        /// </summary>
        private void cnvsLgndBtn1_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            InfoClick();
        }


        /// <summary>
        /// When service tax charging changes, every contract parameter row gets Cincludestax set to
        /// "N". The grid is then refreshed so the rows show the new value, and the service tax
        /// column is locked. With no parameter control, or an empty row list, nothing changes and
        /// the column stays editable.
        /// </summary>
        private void _ClientInformation_ServiceChargesStateChanged(object sender, RoutedEventArgs e)
        {
            if (_InstParameter != null && _InstParameter.ContractParameterContext != null
                && _InstParameter.ContractParameterContext.Count > 0)
            {
                _InstParameter.ContractParameterContext.ForEach(x => x.Cincludestax = "N");

                _InstParameter.grdContaram.RefreshData();

                _InstParameter.colServiceTax.ReadOnly = true;
            }
        }

        /// <summary>
        /// Follows the same pattern for turnover tax: Cinclttchar is set to "N" on all rows, and
        /// colTT becomes read-only.
        /// </summary>
        private void _ClientInformation_TurnoverTaxStateChanged(object sender, RoutedEventArgs e)
        {
            if (_InstParameter != null && _InstParameter.ContractParameterContext != null
                && _InstParameter.ContractParameterContext.Count > 0)
            {
                _InstParameter.ContractParameterContext.ForEach(x => x.Cinclttchar = "N");

                _InstParameter.grdContaram.RefreshData();

                _InstParameter.colTT.ReadOnly = true;
            }
        }

        /// <summary>
        /// Follows the same pattern for stamp charges: Cincludestmp is set to "N", and colStampTax
        /// is locked.
        /// </summary>
        private void _ClientInformation_StampChargesStateChanged(object sender, RoutedEventArgs e)
        {
            if (_InstParameter != null && _InstParameter.ContractParameterContext != null
                && _InstParameter.ContractParameterContext.Count > 0)
            {
                _InstParameter.ContractParameterContext.ForEach(x => x.Cincludestmp = "N");

                _InstParameter.grdContaram.RefreshData();

                _InstParameter.colStampTax.ReadOnly = true;
            }
        }

        /// <summary>
        /// Follows the same pattern for other charges: Cinculdeother is set to "N", and
        /// colOtherCharges is locked.
        /// </summary>
        private void _ClientInformation_OtherChargesStateChanged(object sender, RoutedEventArgs e)
        {
            if (_InstParameter != null && _InstParameter.ContractParameterContext != null
                && _InstParameter.ContractParameterContext.Count > 0)
            {
                _InstParameter.ContractParameterContext.ForEach(x => x.Cinculdeother = "N");

                _InstParameter.grdContaram.RefreshData();

                _InstParameter.colOtherCharges.ReadOnly = true;
            }
        }

        /// <summary>
        /// Follows the same pattern for STT: Cincludestt is set to "N", and colSTTCharges is
        /// locked.
        /// </summary>
        private void _ClientInformation_STTTaxesStateChanged(object sender, RoutedEventArgs e)
        {
            if (_InstParameter != null && _InstParameter.ContractParameterContext != null
                && _InstParameter.ContractParameterContext.Count > 0)
            {
                _InstParameter.ContractParameterContext.ForEach(x => x.Cincludestt = "N");

                _InstParameter.grdContaram.RefreshData();

                _InstParameter.colSTTCharges.ReadOnly = true;
            }
        }
        /// <summary>
        /// Sets the read-only state of a single charge column chosen by name, without touching row
        /// values. For example, ("TurnoverTax", false) unlocks colTT, and a name that matches none
        /// of the five strings changes nothing.
        /// </summary>
        private void _ClientInformation_ChargesStateChanged(string ChargesType, bool IsReadOnly)
        {
            if (ChargesType == "ServiceTax" && _InstParameter != null)
            {
                _InstParameter.colServiceTax.ReadOnly = IsReadOnly;
            }

            if (ChargesType == "TurnoverTax" && _InstParameter != null)
            {
                _InstParameter.colTT.ReadOnly = IsReadOnly;
            }

            if (ChargesType == "StampCharges" && _InstParameter != null)
            {
                _InstParameter.colStampTax.ReadOnly = IsReadOnly;
            }

            if (ChargesType == "OtherCharges" && _InstParameter != null)
            {
                _InstParameter.colOtherCharges.ReadOnly = IsReadOnly;
            }

            if (ChargesType == "STTTaxes" && _InstParameter != null)
            {
                _InstParameter.colSTTCharges.ReadOnly = IsReadOnly;
            }
        }
        /// <summary>
        /// Handles Ctrl shortcuts in two steps. A Ctrl key press sets _CtrlPressed, and a later
        /// digit key triggers a zoom when the right tab is active and a grid row is focused. After
        /// a zoom the flag is reset. Any exception is written to the error log rather than raised.
        /// </summary>
        private void Form_Keydown(object sender, KeyEventArgs e)
        {
            try
            {
                // When the key is Ctrl itself, the flag is set and the code falls through the
                // checks below. None of them match a Ctrl key, so nothing else runs.
                if (e.Key == Key.LeftCtrl || e.Key == Key.RightCtrl)
                    _CtrlPressed = true;

                if (!_CtrlPressed) return;

                // Tabs are identified by their exact caption text, so renaming a tab caption
                // silently turns off its shortcuts.
                if ("Jobbing and Delivery Brokerage".Equals(MDIContainer.SelectedItem.TabCaption))
                {
                    // A focused row in either grid enables both Ctrl+1 and Ctrl+2. A negative
                    // FocusedRowHandle means no ordinary data row is focused.
                    if ((_BrokerageI.grVwJobbing.FocusedRowHandle >= 0 && _BrokerageI.grdJobbing != null)
                        || (_BrokerageI.grVwDelivery.FocusedRowHandle >= 0 && _BrokerageI.grdDelivery != null))
                    {

                        switch (e.Key)
                        {

                            // Key.D1 and the other Dn values are the top-row digit keys, so number
                            // pad digits do not trigger these zooms.
                            case Key.D1:
                                _BrokerageI.ShortCutBrokIZoom();

                                _CtrlPressed = false;
                                return;

                            case Key.D2:
                                _BrokerageI.ShortCutBrokIIZoom();

                                _CtrlPressed = false;
                                return;
                        }
                    }
                }

                // On the turnover and carry-forward tab, Ctrl+3 zooms turnover and Ctrl+4 zooms
                // carry forward, when either grid has a focused row.
                if ("Turnover and Carry Forward Brokerage".Equals(MDIContainer.SelectedItem.TabCaption))
                {
                    if ((_BrokerageII.grvwCarryFwd.FocusedRowHandle >= 0 && _BrokerageII.grdCarryForward != null)
                        || (_BrokerageII.grvwTurnover.FocusedRowHandle >= 0 && _BrokerageII.grdTurnover != null))
                    {
                        switch (e.Key)
                        {

                            case Key.D3:
                                _BrokerageII.ShortCutTurnZoom();

                                _CtrlPressed = false;
                                return;

                            case Key.D4:
                                _BrokerageII.ShortCutCarryZoom();

                                _CtrlPressed = false;
                                return;
                        }
                    }
                }

                // On the extra brokerage tab only Ctrl+5 is handled, and it requires a focused row
                // in the extra levies grid.
                if ("Extra Brokerage".Equals(MDIContainer.SelectedItem.TabCaption))
                {
                    if (_BrokerageIII.grvwExtraLevies.FocusedRowHandle >= 0 && _BrokerageIII.grdExtraLevies != null)
                    {
                        switch (e.Key)
                        {

                            case Key.D5:
                                _BrokerageIII.ShortCutExtraZoom();

                                _CtrlPressed = false;
                                return;
                        }
                    }
                }

            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }

        }
        /// <summary>
        /// Opening the shortcut panel is done by setting ShowShortcutKeyInfo on the base control.
        /// </summary>
        void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }

        private void cnvsLgndBtn_Click(object sender, RoutedEventArgs e)
        {
            InfoClick();
        }

        /// <summary>
        /// Builds the rows shown in the shortcut key panel. STr1 is the action, STr2 the key
        /// combination and STr3 the description, and STr4 is filled only for Add, Edit and Delete.
        /// These rows are display only. The Ctrl+1 to Ctrl+5 entries describe the zooms handled in
        /// Form_Keydown and have to be edited together with it.
        /// </summary>
        void ShortCutBind()
        {
            List<AppControls.tbllds> _Key = new List<tbllds>();

            _Key.Add(new tbllds { STr1 = "Add", STr2 = "Ctrl + A", STr3 = "Add New Record",STr4 = "CLIENTADD" });
            _Key.Add(new tbllds { STr1 = "Edit", STr2 = "Ctrl + E", STr3 = "Update Record", STr4 = "CLIENTEDT" });
            _Key.Add(new tbllds { STr1 = "Delete", STr2 = "Ctrl + X", STr3 = "Delete Record", STr4 = "CLIENTDEL" });
            _Key.Add(new tbllds { STr1 = "Cancel", STr2 = "Ctrl + C", STr3 = "Cancel"});
            _Key.Add(new tbllds { STr1 = "Excel", STr2 = "Ctrl + Q", STr3 = "Export to Excel" });
            _Key.Add(new tbllds { STr1 = "Save", STr2 = "Ctrl + S", STr3 = "Save Record" });
            _Key.Add(new tbllds { STr1 = "Zoom", STr2 = "Ctrl + 1", STr3 = "Normal Brokerage" });
            _Key.Add(new tbllds { STr1 = "Zoom", STr2 = "Ctrl + 2", STr3 = "Delivery Brokerage" });
            _Key.Add(new tbllds { STr1 = "Zoom", STr2 = "Ctrl + 3", STr3 = "Turnover Brokerage" });
            _Key.Add(new tbllds { STr1 = "Zoom", STr2 = "Ctrl + 4", STr3 = "Carry Forward Brokerage" });
            _Key.Add(new tbllds { STr1 = "Zoom", STr2 = "Ctrl + 5", STr3 = "Extra Levies Brokerage" });

            ShortcutKeyInfo.FillGrid(_Key, true);
            
        }
        #endregion

        #region ClientMaster-Services-Methods-EventHandlers

        /// <summary>
        /// Handles the search reply for the search grid. The grid source is cleared and the loading
        /// panel hidden first, so stale rows do not stay visible. An empty result shows a message
        /// and leaves the grid empty. Exceptions are written to the error log.
        /// </summary>
        void _ClientProxy_getSearchClientCompleted(object sender, getSearchClientCompletedEventArgs e)
        {
            try
            {
                gcSearch.GridControl.ItemsSource = "";
                gcSearch.GridControl.ShowLoadingPanel = false;

                List<Model.getSearchData> _ServiceOutput = new List<Model.getSearchData>();

                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.getSearchData>>(e.Result, e.Error, out _ServiceOutput))
                {
                    if (_ServiceOutput.Count == 0) { MessageHelper.Show("No Data Found for Selection"); gcSearch.GridControl.ShowLoadingPanel = false; gcSearch.ItemsSource = ""; return; }
                    gcSearch.ItemsSource = _ServiceOutput;
                }

            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Handles the client info reply, which serves two kinds of request told apart by
        /// e.UserState. With "Dummy", the dummy client's settings are copied onto the current
        /// client and its edit record is then requested. Any other state passes the unpacked
        /// containers to GetData and marks the record as unchanged.
        /// </summary>
        void _ClientProxy_ClientMasterInfoCompleted(object sender, ClientMasterInfoCompletedEventArgs e)
        {
            
            if (e.Error == null)
            {
                List<Model.ListContainer> _ServiceOutput = null;

                if (DeCompressor.ErrorHandle(e.Error, "", null, "") &&
                    DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out _ServiceOutput, false, "", ""))
                { 
                     // Convert.ToString returns an empty string for a null UserState, so requests
                     // sent without a state take the else branch.
                     if (Convert.ToString(e.UserState) == "Dummy")
                    {
                        // The dummy client's details are read from the ListItem of the first
                        // container, so the reply must hold at least one container.
                        List<Model.ClientInformationSC> _DummyDetails = DeCompressor.Execute<List<Model.ClientInformationSC>>(_ServiceOutput[0].ListItem, "");                        

                        // Fields are copied only when the information control exists and at least
                        // one dummy row came back. The edit-record request below is sent either
                        // way.
                        if (_ClientInformation != null && _DummyDetails != null && _DummyDetails.Count > 0)
                        {
                            _ClientInformation.ClientInformationContext.Inpersonveri = _DummyDetails[0].Inpersonveri;
                            _ClientInformation.ClientInformationContext.Contacttype = _DummyDetails[0].Contacttype;
                            _ClientInformation.ClientInformationContext.Personverificationdate = _DummyDetails[0].Personverificationdate;

                            // Corr Details
                            _ClientInformation.ClientInformationContext.Address1cor = _DummyDetails[0].Address1cor;
                            _ClientInformation.ClientInformationContext.Address2cor = _DummyDetails[0].Address2cor;
                            _ClientInformation.ClientInformationContext.Address3cor = _DummyDetails[0].Address3cor;

                            _ClientInformation.ClientInformationContext.Address1per = _DummyDetails[0].Address1per;
                            _ClientInformation.ClientInformationContext.Address2per = _DummyDetails[0].Address2per;
                            _ClientInformation.ClientInformationContext.Address3per = _DummyDetails[0].Address3per;

                            _ClientInformation.ClientInformationContext.Countrycor = _DummyDetails[0].Countrycor;
                            _ClientInformation.ClientInformationContext.Countryper = _DummyDetails[0].Countryper;
                             
                            _ClientInformation.ClientInformationContext.Statecor = _DummyDetails[0].Statecor;
                            _ClientInformation.ClientInformationContext.Stateper = _DummyDetails[0].Stateper;
                            // StateperTxt and CityperTxt receive the same values as Stateper and
                            // Cityper, so the text fields and the code fields carry matching
                            // permanent state and city.
                            _ClientInformation.ClientInformationContext.StateperTxt = _DummyDetails[0].Stateper;
                            
                            _ClientInformation.ClientInformationContext.Citycor = _DummyDetails[0].Citycor;
                            _ClientInformation.ClientInformationContext.Cityper = _DummyDetails[0].Cityper;
                            _ClientInformation.ClientInformationContext.CityperTxt = _DummyDetails[0].Cityper;

                            _ClientInformation.ClientInformationContext.Isdnocor = _DummyDetails[0].Isdnocor;
                            _ClientInformation.ClientInformationContext.Isdnoper = _DummyDetails[0].Isdnoper;

                            _ClientInformation.ClientInformationContext.Pincodecor = _DummyDetails[0].Pincodecor;
                            _ClientInformation.ClientInformationContext.Pincodeper = _DummyDetails[0].Pincodeper;

                            _ClientInformation.ClientInformationContext.Telphone1cor = _DummyDetails[0].Telphone1cor;
                            _ClientInformation.ClientInformationContext.Telphone2cor = _DummyDetails[0].Telphone2cor;
                            
                            _ClientInformation.ClientInformationContext.Telphone1per = _DummyDetails[0].Telphone1per; 
                            _ClientInformation.ClientInformationContext.Telphone2per = _DummyDetails[0].Telphone2per;
                            _ClientInformation.ClientInformationContext.Telphone3per = _DummyDetails[0].Telphone3per;
                            _ClientInformation.ClientInformationContext._CorrSameasper = _DummyDetails[0]._CorrSameasper;

                            _ClientInformation.ClientInformationContext.Faxnoper = _DummyDetails[0].Faxnoper;
                            _ClientInformation.ClientInformationContext.PagerNo = _DummyDetails[0].PagerNo;
                            _ClientInformation.ClientInformationContext.Mobilenocor = _DummyDetails[0].Mobilenocor;
                            _ClientInformation.ClientInformationContext.Mobilenoper = _DummyDetails[0].Mobilenoper;

                            _ClientInformation.ClientInformationContext.cservicestate = _DummyDetails[0].cservicestate;
                            _ClientInformation.ClientInformationContext.cgstnumber = _DummyDetails[0].cgstnumber;
                            
                            // Brkerage - I
                            _ClientInformation.ClientInformationContext.Cinstitutionclient = _DummyDetails[0].Cinstitutionclient;

                            _ClientInformation.ClientInformationContext.Conesidebrok = _DummyDetails[0].Conesidebrok;
                            _ClientInformation.ClientInformationContext.Cfiiclient = _DummyDetails[0].Cfiiclient;
                            _ClientInformation.ClientInformationContext.Cdeliverybrok = _DummyDetails[0].Cdeliverybrok;
                            _ClientInformation.ClientInformationContext.Cwarehousingclient = _DummyDetails[0].Cwarehousingclient;

                            // Brkerage - II
                            _ClientInformation.ClientInformationContext.Cashturnoverbrok = _DummyDetails[0].Cashturnoverbrok;
                            _ClientInformation.ClientInformationContext.Nriclient = _DummyDetails[0].Nriclient;

                            _ClientInformation.ClientInformationContext.Cfobrokerage = _DummyDetails[0].Cfobrokerage;
                            _ClientInformation.ClientInformationContext.CMarginclient = _DummyDetails[0].CMarginclient;
                            _ClientInformation.ClientInformationContext.Nstorenetratein4Digit = _DummyDetails[0].Nstorenetratein4Digit;

                            _ClientInformation.ClientInformationContext.Cmaintainportfolio = _DummyDetails[0].Cmaintainportfolio;

                            // Brokerage -- III
                            _ClientInformation.ClientInformationContext.Chargeservicetax = _DummyDetails[0].Chargeservicetax;

                            _ClientInformation.ClientInformationContext.Chargeturnovertax = _DummyDetails[0].Chargeturnovertax;
                            _ClientInformation.ClientInformationContext.Cstampcharges = _DummyDetails[0].Cstampcharges;
                            _ClientInformation.ClientInformationContext.Cothercharges = _DummyDetails[0].Cothercharges;
                            _ClientInformation.ClientInformationContext.Chargestttax = _DummyDetails[0].Chargestttax;

                            _ClientInformation.ClientInformationContext.cInstitutionalpagebreak = _DummyDetails[0].cInstitutionalpagebreak;
                            _ClientInformation.ClientInformationContext.Cpassonlotwisebrok = _DummyDetails[0].Cpassonlotwisebrok;
                            
                        }


                        // Chains a second request for the dummy client's edit record, tagged
                        // "Dummy". The return below skips the final IsLoading = false, so the busy
                        // state stays on while this request runs.
                        base.IsLoading = true;
                        _ClientProxy = ServiceFactory.CreateMasterClient();

                        _ClientProxy.getEditRecCompleted += new EventHandler<getEditRecCompletedEventArgs>(_ClientProxy_getEditRecCompleted);
                        _ClientProxy.getEditRecAsync(0, seDummyClient.Text, "Dummy");

                        return;
                    } 
                    else
                    {
                        GetData(_ServiceOutput);
                       // Clears the change flag after GetData fills the screen, so the freshly
                       // loaded record does not count as edited.
                       _RecordChange = false;
                    }
                }
                 
            }
            else
            {
                // On a service error the message is shown, and a non-blank client code is cleared
                // along with the client name, so a failed lookup does not leave a code on screen
                // without its client.
                MessageHelper.Show(e.Error.Message);
                if (!string.IsNullOrWhiteSpace(seClientBOID.Text) && seClientBOID != null)
                {
                    seClientBOID.Text = string.Empty;
                    ctxtclientname.Text = string.Empty;
                }
            }
            // Reached after a normal load and after an error. The dummy path has already returned
            // above.
            base.IsLoading = false;
        }
        
        /// <summary>
        /// Runs after the file upload finishes. Only when the item's state reads "Uploaded" is
        /// ClientMasterUpdateAsync called, with the uploaded item's name and the current CRUD
        /// state. Its reply is handled in _ClientProxy_ClientMasterUpdateCompleted. Exceptions are
        /// written to the error log.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            try
            {
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    // The loading text follows the CRUD state: "Deleted" shows the deleting
                    // message, and any other state shows the saving message.
                    if (!string.IsNullOrWhiteSpace(CurrCRUDState) && CurrCRUDState.ToString() == "Deleted")
                        StartLoadingPanel("Deleting Data Please Wait");
                    else
                        StartLoadingPanel("Saving Data Please Wait");

                    _ClientProxy = ServiceFactory.CreateMasterClient();
                    _ClientProxy.ClientMasterUpdateCompleted += new EventHandler<ClientMasterUpdateCompletedEventArgs>(_ClientProxy_ClientMasterUpdateCompleted);
                    _ClientProxy.ClientMasterUpdateAsync(e.ItemInfo.Name, CurrCRUDState.ToString(), true, null);

                }
                else
                {
                    MessageHelper.Show("File has not been uploaded");
                }
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        #endregion
    }
}
