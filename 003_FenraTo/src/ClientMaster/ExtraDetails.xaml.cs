/*
 * Drives a WPF panel that edits a client's extra details, WAP service password and client access
 * password, each bound through its own layout DataContext. AddClick prepares the editors for
 * insert or update and can call FillDetails, whose async master-details reply fills the domicile,
 * state and shortfall combo boxes. getRecord starts an async fetch whose reply replaces the three
 * contexts and sets their read-only state from UserAction.CrudState. The edit and validation
 * handlers act only in the "Inserted" or "Updated" states, parse dates as dd/MM/yyyy in en-GB and
 * compare them with CurrentCompany.sysDate or the agreement date, and the funds-date handlers
 * share _CheckDateFlag with the closure and reactivation checks. Dispose aborts the proxy, unhooks
 * the handlers and nulls the controls and contexts.
 */
using System;
using System.Windows;
using System.Collections.Generic;
using AppControls;
using Model;
using FenraTo.ClientMaster.Helper;
using FenraTo.MasterProxy;
using System.ServiceModel;
using System.Windows.Controls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.NavBar;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Grid;
using System.Windows.Input;
using TalteTra;

namespace FenraTo.ClientMaster
{
    public partial class ExtraDetails : BaseControl, IBaseControl
    {
        /// <summary>
        /// Reads and writes LayoutRoot.DataContext directly, so assigning a new object rebinds
        /// every control under the root that has no DataContext of its own; the cast throws if the
        /// DataContext holds some other type.
        /// </summary>
        public ExtraDetailsSC ExtraDetailContext
        {
            get
            {
                return (ExtraDetailsSC)LayoutRoot.DataContext;
            }
            set
            {
                LayoutRoot.DataContext = value;
            }
        }
        /// <summary>
        /// Bound to lytEnableWap, so replacing this object, as chkWapService_Checked does on
        /// uncheck, drops whatever was typed into the WAP fields.
        /// </summary>
        public WapServiceDetailsSC EnableWapServiceContext
        {
            get
            {
                return (WapServiceDetailsSC)lytEnableWap.DataContext;
            }
            set
            {
                lytEnableWap.DataContext = value;
            }
        }

        /// <summary>
        /// Bound to lytClientAcess; chkEnableAccess_Checked replaces it on uncheck in the same way,
        /// clearing the client access password fields.
        /// </summary>
        public ClientAccessPasswordSC EnableClientAcessContext
        {
            get
            {
                return (ClientAccessPasswordSC)lytClientAcess.DataContext;
            }
            set
            {
                lytClientAcess.DataContext = value;
            }
        }
        App app = (App)Application.Current;
        /// <summary>
        /// Holds the most recent service client only: FillDetails and getRecord each replace it
        /// with a new one from ServiceFactory, and Dispose aborts whichever client it holds at that
        /// moment.
        /// </summary>
        MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// Supplies the SpanInterest list that both the insert setup in AddClick and the
        /// update-mode load bind to cbcSpanInterest.
        /// </summary>
        StaticCollection _static = new StaticCollection();
        /// <summary>
        /// Set to true when the funds date is later than the system date. While it is true, both
        /// the closure and reactivation checks are skipped. Only the funds-date handlers set it
        /// back to false.
        /// </summary>
        bool _CheckDateFlag = false;
        /// <summary>
        /// The contexts are created after InitializeComponent because their setters write into
        /// LayoutRoot, lytEnableWap and lytClientAcess, which are assigned only while the XAML
        /// loads.
        /// </summary>
        public ExtraDetails()
        {
            InitializeComponent();
            ExtraDetailContext = new ExtraDetailsSC();
            EnableWapServiceContext = new WapServiceDetailsSC();
            EnableClientAcessContext = new ClientAccessPasswordSC();
        }

        /// <summary>
        /// The parameter shadows the UserAction member read by the other handlers, and the mode
        /// comes from its first character: "Inserted" or any text starting with "I" takes the
        /// insert path, text starting with "U" takes the update path, and any other value changes
        /// nothing here beyond the lookup load.
        /// </summary>
        public void AddClick(string UserAction)
        {
            // Loads the lookups once: FillDetails runs only while cbcDomicile has no ItemsSource,
            // and the master-details reply is what sets it.
            if (cbcDomicile.ItemsSource == null && UserAction != null && (UserAction == "Inserted" || UserAction == "Updated"))
                FillDetails();
            if (UserAction.Substring(0, 1) == "I")
            {
                chkWapService.IsReadOnly = false;
                chkEnableAccess.IsReadOnly = false;
                // Only while _TabContainer.TabActive is false are the interest combo rebound and
                // the contexts reset; the extra details and WAP contexts are created only when
                // missing, while the access context is always replaced with a fresh one here.
                if (!_TabContainer.TabActive)
                {
                    cbcSpanInterest.ItemsSource = _static.SpanInterest;
                    cbcSpanInterest.DisplayMember = "DisplayMember";
                    cbcSpanInterest.ValueMember = "CValueMember";
                    cbcSpanInterest.SelectedIndex = 0;
                    cbcSpanShortMaster.SelectedIndex = 0;

                    if (ExtraDetailContext == null)
                        ExtraDetailContext = new ExtraDetailsSC();

                    if (EnableWapServiceContext == null)
                        EnableWapServiceContext = new WapServiceDetailsSC();

                    EnableClientAcessContext = new ClientAccessPasswordSC();
                }
                // After insert setup the main details become editable, while the WAP and access
                // contexts stay read-only until their check boxes are checked, which
                // chkWapService_Checked and chkEnableAccess_Checked handle.
                ExtraDetailContext.IsReadOnly = false;
                ExtraDetailContext.IsEnable = true;
                EnableWapServiceContext.IsReadOnly = true;
                EnableClientAcessContext.IsReadOnly = true;
            }

            else if (UserAction.Substring(0, 1) == "U")
            {
                // The update path unlocks the main context and the two check boxes only; the WAP
                // and access contexts keep the read-only state that the record load gave them.
                ExtraDetailContext.IsReadOnly = false;
                chkEnableAccess.IsReadOnly = false;
                chkWapService.IsReadOnly = false;
            }
        }

        /// <summary>
        /// Starts an async lookup call; the combo boxes are filled later by
        /// _MasterProxy_getMasterDetailsCompleted, not by this method.
        /// </summary>
        public void FillDetails()
        {
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getMasterDetailsCompleted += new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
            _MasterProxy.getMasterDetailsAsync(32, null);
        }

        /// <summary>
        /// Fills the combos only when DeCompressor.ErrorHandle accepts e.Error and
        /// DeCompressor.Execute yields the container list through its out parameter; otherwise the
        /// combos stay empty, and AddClick will call FillDetails again on the next insert or
        /// update.
        /// </summary>
        void _MasterProxy_getMasterDetailsCompleted(object sender, getMasterDetailsCompletedEventArgs e)
        {
            List<ListContainer> l = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out l))
            {
                // Entries 25, 40 and 26 of the container list feed domicile, shortfall and state;
                // domicile and state set the same property as display and value member, so the
                // selected value equals the shown text.
                cbcDomicile.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(l[25].ListItem);
                cbcDomicile.DisplayMember = "Ccountry";
                cbcDomicile.ValueMember = "Ccountry";
                cbcSpanShortMaster.ItemsSource = DeCompressor.Execute<List<ShortFallMasterSC>>(l[40].ListItem);
                cbcSpanShortMaster.DisplayMember = "cChargeCode";
                cbcSpanShortMaster.ValueMember = "cChargeCode";
                cbcState.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(l[26].ListItem);
                cbcState.ValueMember = "Cstate";
                cbcState.DisplayMember = "Cstate";
            }
        }

        /// <summary>
        /// A null or empty Clientcode does nothing and keeps the current contexts; otherwise all
        /// three contexts are reset to empty objects so the previous client's values do not show
        /// while the reply is pending.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
            if (!string.IsNullOrEmpty(Clientcode))
            {
                // The loading indicator is raised only when the tab is not active, but the reply
                // clears it in every case.
                if (!_TabContainer.TabActive)
                    base.IsLoading = true;

                ExtraDetailContext = new ExtraDetailsSC();
                EnableWapServiceContext = new WapServiceDetailsSC();
                EnableClientAcessContext = new ClientAccessPasswordSC();
                // The handler is removed from the older client before the new one is created, so a
                // reply still pending on that client no longer reaches
                // _MasterProxy_getExtraDetailsCompleted.
                if (_MasterProxy != null)
                    _MasterProxy.getExtraDetailsCompleted -= new EventHandler<getExtraDetailsCompletedEventArgs>(_MasterProxy_getExtraDetailsCompleted);
                _MasterProxy = ServiceFactory.CreateMasterClient();
                _MasterProxy.getExtraDetailsCompleted += new EventHandler<getExtraDetailsCompletedEventArgs>(_MasterProxy_getExtraDetailsCompleted);
                _MasterProxy.getExtraDetailsAsync(RecordNo, Clientcode, null);
            }
        }

        void _MasterProxy_getExtraDetailsCompleted(object sender, getExtraDetailsCompletedEventArgs e)
        {
            List<ListContainer> l = null;
            // Cleared before the error check so the loading state also ends when the call fails.
            base.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out l))
            {
                // Entries 0, 1 and 2 of the container list hold the extra details, WAP and access
                // rows; only the first row of each is used, and a null or empty list leaves the
                // empty object set by getRecord in place.
                List<ExtraDetailsSC> _ExtraDetailsList = DeCompressor.Execute<List<ExtraDetailsSC>>(l[0].ListItem);
                List<WapServiceDetailsSC> _EnableWapService = DeCompressor.Execute<List<WapServiceDetailsSC>>(l[1].ListItem);
                List<ClientAccessPasswordSC> _EnableClientAccess = DeCompressor.Execute<List<ClientAccessPasswordSC>>(l[2].ListItem);
                if (_ExtraDetailsList != null && _ExtraDetailsList.Count > 0)
                    ExtraDetailContext = _ExtraDetailsList[0];
                if (_EnableWapService != null && _EnableWapService.Count > 0)
                    EnableWapServiceContext = _EnableWapService[0];
                if (_EnableClientAccess != null && _EnableClientAccess.Count> 0)
                    EnableClientAcessContext = _EnableClientAccess[0];
                if (ExtraDetailContext != null)
                {
                    // In update mode the interest basis list is reloaded and its first item is
                    // written into Spanintereston only when the loaded record carried no value.
                    if (UserAction.CrudState == "Updated")
                    {
                        // The loaded value is taken before the combo is rebound and reset, because
                        // changing the selection of a bound combo can change the bound property as
                        // well.
                        string loadedSpan = ExtraDetailContext.Spanintereston;
                        cbcSpanInterest.ItemsSource = _static.SpanInterest;
                        cbcSpanInterest.DisplayMember = "DisplayMember";
                        cbcSpanInterest.ValueMember = "CValueMember";
                        cbcSpanInterest.SelectedIndex = 0;
                        ExtraDetailContext.Spanintereston = string.IsNullOrEmpty(loadedSpan) ? cbcSpanInterest.Text : loadedSpan;
                        ExtraDetailContext.IsReadOnly = false;
                        EnableWapServiceContext.IsReadOnly = false;
                        txtwappassword.IsReadOnly = false;
                        txtwapconfirmpassword.IsReadOnly = false;
                        
                    }
                    else
                    {
                        // Any state other than "Updated", including "Inserted" and null, locks the
                        // main and WAP contexts and both WAP password boxes; the access context is
                        // left as loaded.
                        ExtraDetailContext.IsReadOnly = true;
                        EnableWapServiceContext.IsReadOnly = true;
                        txtwappassword.IsReadOnly = true;
                        txtwapconfirmpassword.IsReadOnly = true;
                    }


                }
            }

        }

        /// <summary>
        /// Locks all three contexts through their IsReadOnly properties; unlike the record load, it
        /// does not set the password boxes directly.
        /// </summary>
        public void IsReadOnly()
        {
            ExtraDetailContext.IsReadOnly = true;
            EnableWapServiceContext.IsReadOnly = true;
            EnableClientAcessContext.IsReadOnly = true;
        }

        public void IntializeCRUD()
        {

        }

        #region IBaseControl Members

        public string GetTitle()
        {
            return "Extra Details";
        }

        /// <summary>
        /// Returns the WAP password box, which stays read-only outside update mode; after Dispose
        /// this field is null, so the property returns null.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return txtwappassword;
            }
        }

        /// <summary>
        /// The proxy is aborted before its handlers are removed, so a pending call is ended first;
        /// removing by a new delegate instance works because delegates compare equal when target
        /// and method match.
        /// </summary>
        public void Dispose()
        {
            if (_MasterProxy != null)
            {
                _MasterProxy.Abort();
                _MasterProxy.getExtraDetailsCompleted -= new EventHandler<getExtraDetailsCompletedEventArgs>(_MasterProxy_getExtraDetailsCompleted);
                _MasterProxy.getMasterDetailsCompleted -= new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                _MasterProxy = null;
            }


            // Removes the handlers attached in the XAML; Checked and Unchecked of each check box
            // share a single handler, so both must be removed.
            chkWapService.Checked -= new System.Windows.RoutedEventHandler(this.chkWapService_Checked);
            chkWapService.Unchecked -= new System.Windows.RoutedEventHandler(this.chkWapService_Checked);
            txtwapconfirmpassword.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(this.txtwapconfirmpassword_LostFocus);
            cbcDomicile.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(this.cbcDomicile_SelectedIndexChanged);
            dtpoadatefunds.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(this.dtpoadatefunds_EditValueChanged);
            dtpoadatefunds.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(this.dtpoadatefunds_LostFocus);
            dtpoadatesec.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(this.dtpoadatesec_EditValueChanged);
            dtpoadatesec.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(this.dtpoadatesec_LostFocus);
            dtAgreementDate.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(this.dtAgreementDate_LostFocus);
            dtClosureDate.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(this.dtClosureDate_LostFocus);
            chkEnableAccess.Checked -= new System.Windows.RoutedEventHandler(this.chkEnableAccess_Checked);

            chkEnableAccess.Unchecked -= new System.Windows.RoutedEventHandler(this.chkEnableAccess_Checked);
            ClientLevelConfirmPwd.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(this.ClientLevelConfirmPwd_LostFocus);
            cbcSpanShortMaster.KeyDown -= new System.Windows.Input.KeyEventHandler(this.cbcSpanShortMaster_keydown);
            // Clears each combo's tooltip, DataContext, member paths and items, while the combo
            // fields themselves stay assigned.
            cbcState.ToolTip = cbcDomicile.ToolTip = cbcSpanInterest.ToolTip = cbcSpanShortMaster.ToolTip = null;
            cbcSpanInterest.DataContext = cbcDomicile.DataContext = cbcState.DataContext = cbcSpanShortMaster.DataContext = null;
            cbcSpanInterest.DisplayMember = cbcDomicile.DisplayMember = cbcState.DisplayMember = cbcSpanShortMaster.DisplayMember = null;
            cbcSpanInterest.ValueMember = cbcDomicile.ValueMember = cbcState.ValueMember = cbcSpanShortMaster.ValueMember = null;
            cbcSpanInterest.ItemsSource = cbcDomicile.ItemsSource = cbcState.ItemsSource = cbcSpanShortMaster.ItemsSource = null;
            // Edit values are cleared before the date editor fields are set to null, since they
            // can no longer be reached through those fields afterwards.
            dtpoadatefunds.EditValue = dtpoadatesec.EditValue = dtAgreementDate.EditValue = dtClosureDate.EditValue = null;
            dtClosureDate = null;
            dtAgreementDate = null;
            dtpoadatesec = null;
            dtpoadatefunds = null;
            chkEnableAccess = chkActiveClient = chkOmegoAuto = chkMarginPlus = chkPTSTClient = chkMarginClient = chkAgingClient = chkIBTTabletClient = chkIBTMobileClient = chkIBTWebPortal = chkIBTDietClient = chkEnableCompany = chkSendStock = chkWapService = null;
            ctxtNameofContactPerson.Mask = ctxtNameofNonindclient.Mask = null;
            txtwappassword.ToolTip = txtwapconfirmpassword.ToolTip = ctxtNameofNonindclient.ToolTip = ctxtNameofContactPerson.ToolTip = Clientlevelpwd.ToolTip = ClientLevelConfirmPwd.ToolTip = null;
            txtwappassword.Text = txtwapconfirmpassword.Text = ctxtNameofNonindclient.Text = ctxtNameofContactPerson.Text = Clientlevelpwd.Text = ClientLevelConfirmPwd.Text = null;
            txtwappassword = txtwapconfirmpassword = Clientlevelpwd = ClientLevelConfirmPwd = null;
            ctxtNameofNonindclient = ctxtNameofContactPerson = null;

            // Nulls lytEnableWap and lytClientAcess among the groups, so after this the WAP and
            // access context properties can no longer be read or set.
            laygrp35 = laygrp34 = lytClientAcess = laygrp31 = laygrp30 = lytEnableWap = laygrp28 = laygrp27 = laygrp26 = laygrp25 = laygrp24 = laygrp23 = laygrp22 = laygrp21 = laygrp20 = laygrp18 = laygrp17 = laygrp16 = laygrp15 = laygrp14 = laygrp13 = laygrp12 = laygrp11 = laygrp10 = laygrp9 = laygrp8 = laygrp7 = laygrp6 = laygrp5 = laygrp4 = laygrp3 = laygrp2 = laygrp1 = null;

            _static = null;
            // The generated InitializeComponent checks _contentLoaded, so resetting it lets the
            // XAML load again on a later call.
            _contentLoaded = false;
            _CurrActionControl = _CurrActionControl1 = null;
            _CurrCRUDControl = null;
            // Cleared through the property before LayoutRoot is nulled, because the setter writes
            // LayoutRoot.DataContext.
            ExtraDetailContext = null;
            LayoutRoot = null;
        }

        #endregion

        /// <summary>
        /// Handles both Checked and Unchecked, only in insert or update: checking unlocks the WAP
        /// context, unchecking locks it and swaps in a fresh empty context so typed WAP passwords
        /// are dropped; an indeterminate state (null) changes nothing.
        /// </summary>
        private void chkWapService_Checked(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState == "Inserted" | UserAction.CrudState == "Updated")
            {
                if (chkWapService.IsChecked == true)
                {
                    EnableWapServiceContext.IsReadOnly = false;
                }
                else if (chkWapService.IsChecked == false)
                {
                    EnableWapServiceContext.IsReadOnly = true;
                    EnableWapServiceContext = new WapServiceDetailsSC();
                }
            }
        }

        /// <summary>
        /// Same rule as the WAP check box for the client access context: checked unlocks it,
        /// unchecked locks it and replaces it with an empty ClientAccessPasswordSC.
        /// </summary>
        private void chkEnableAccess_Checked(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState == "Inserted" | UserAction.CrudState == "Updated")
            {
                if (chkEnableAccess.IsChecked == true)
                {
                    EnableClientAcessContext.IsReadOnly = false;
                }
                else if (chkEnableAccess.IsChecked == false)
                {
                    EnableClientAcessContext.IsReadOnly = true;
                    EnableClientAcessContext = new ClientAccessPasswordSC();
                }
            }
        }

        /// <summary>
        /// Acts only for validation raised by EditValueChanging, in insert or update, with
        /// non-blank text. Example: a funds date three days after sysDate gives (currentDate -
        /// startDate).Days = -3, so the message shows, _CheckDateFlag is set and the context keeps
        /// its old value; the same day gives 0, which stores the date and clears the flag.
        /// </summary>
        private void dtpoadatefunds_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditValueChanging)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                    {
                        System.DateTime startDate, currentDate;
                        if (!string.IsNullOrWhiteSpace(dtpoadatefunds.DisplayText))
                        {
                            // DateTime.ParseExact throws FormatException when the text does not
                            // match dd/MM/yyyy; the en-GB culture fixes day-first order and the
                            // slash separator.
                            startDate = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtpoadatefunds.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                            currentDate = DateTime.ParseExact(CurrentCompany.sysDate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                            if ((currentDate - startDate).Days < 0)
                            {
                                MessageHelper.Show("Date cannot be greater than Today's Date", "Message Box", dtpoadatefunds);
                                _CheckDateFlag = true;
                                return;
                            }
                            else
                            {
                                ExtraDetailContext.Dpoadatefunds = startDate;
                                _CheckDateFlag = false;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Stores the parsed date with no range check and leaves _CheckDateFlag untouched.
        /// </summary>
        private void dtpoadatesec_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditValueChanging)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                    {
                        System.DateTime startDate;
                        if (!string.IsNullOrWhiteSpace(dtpoadatesec.DisplayText))
                        {
                            startDate = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtpoadatesec.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                            ExtraDetailContext.Dpoadatesecs = startDate;
                        }
                    }
                }
            }
        }


        /// <summary>
        /// Only warns when the agreement date is later than sysDate; it neither writes the context
        /// nor changes _CheckDateFlag, so the closure and reactivation checks still compare against
        /// the shown date.
        /// </summary>
        private void dtAgreementDate_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditValueChanging)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        if (dtAgreementDate != null)
                        {
                            System.DateTime startDate = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtAgreementDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                            System.DateTime currentDate = DateTime.ParseExact(CurrentCompany.sysDate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                            if ((currentDate - startDate).Days < 0)
                            {
                                MessageHelper.Show("Date cannot be greater than Today's Date", "Message Box", dtAgreementDate);
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// A blank confirmation skips the check; a mismatch only shows the message and does not
        /// mark the validation event as failed.
        /// </summary>
        private void txtwapconfirmpassword_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditValueChanging)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        if (!string.IsNullOrWhiteSpace(txtwapconfirmpassword.Text))
                        {
                            if (txtwappassword.Text != txtwapconfirmpassword.Text)
                                MessageHelper.Show("Re-Confirm password must be same as wap password", "Message Box", txtwapconfirmpassword);
                        }
                    }
                }
            }
        }

        private void dtClosureDate_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditValueChanging)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        // Skipped while _CheckDateFlag is set; passing this check does not set it, so
                        // later closure and reactivation checks still run.
                        if (dtClosureDate != null && !_CheckDateFlag && !string.IsNullOrWhiteSpace(dtAgreementDate.DisplayText))
                        {
                            System.DateTime closureDate = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtClosureDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                            System.DateTime agreementDate = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtAgreementDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                            // A positive difference means the closure date comes first: an
                            // agreement ten days after closure gives Days = 10 and the message
                            // shows, while the same day gives 0 and passes.
                            if ((agreementDate - closureDate).Days > 0)
                            {
                                MessageHelper.Show("Closure Date cannot be less than Agreement Date", "Message Box", dtClosureDate);
                                return;
                            }
                        }
                    }
                }
            }
        }

        private void dtReactivationDate_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditValueChanging)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        // Shares _CheckDateFlag with the closure check. A date that has passed
                        // turns neither check off.
                        if (dtReactivationDate != null && !_CheckDateFlag && !string.IsNullOrWhiteSpace(dtAgreementDate.DisplayText))
                        {
                            // Applies the same rule as the closure check, using
                            // dtReactivationDate; parsing requires the reactivation text to be in
                            // dd/MM/yyyy form.
                            System.DateTime reactiveationDate = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtReactivationDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                            System.DateTime agreementDate = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtAgreementDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                            if ((agreementDate - reactiveationDate).Days > 0)
                            {
                                MessageHelper.Show("Re-Activation Date cannot be less than Agreement Date", "Message Box", dtReactivationDate);
                                return;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Unlike the other handlers, this check runs whatever the CrudState is, including null.
        /// </summary>
        private void ClientLevelConfirmPwd_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditValueChanging)
            {
                if (!string.IsNullOrWhiteSpace(ClientLevelConfirmPwd.Text))
                {
                    if (Clientlevelpwd.Text != ClientLevelConfirmPwd.Text)
                        MessageHelper.Show("Re-Confirm password must be same as client password", "Message Box", ClientLevelConfirmPwd);
                }
            }
        }

        /// <summary>
        /// Copies the combo text into Cdomicile only in insert or update; in other states the
        /// context is left unchanged.
        /// </summary>
        private void cbcDomicile_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    ExtraDetailContext.Cdomicile = cbcDomicile.Text;
                }
            }
        }

        /// <summary>
        /// Mirrors the funds-date validation but reads EditValue through Convert.ToDateTime, and it
        /// runs only when the bound Dpoadatefunds already holds a value, so the first entry into an
        /// empty field is checked by the validate handler alone.
        /// </summary>
        private void dtpoadatefunds_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    System.DateTime startDate, currentDate;
                    if (ExtraDetailContext.Dpoadatefunds != null)
                    {
                        startDate = Convert.ToDateTime(dtpoadatefunds.EditValue);
                        currentDate = DateTime.ParseExact(CurrentCompany.sysDate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        if ((currentDate - startDate).Days < 0)
                        {
                            MessageHelper.Show("Date cannot be greater than Today's Date", "Message Box", dtpoadatefunds);
                            _CheckDateFlag = true;
                            return;
                        }
                        else
                        {
                            ExtraDetailContext.Dpoadatefunds = startDate;
                            _CheckDateFlag = false;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Stores the new value only when Dpoadatesecs already holds one; there is no range check
        /// and _CheckDateFlag is not involved.
        /// </summary>
        private void dtpoadatesec_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    System.DateTime startDate;
                    if (ExtraDetailContext.Dpoadatesecs != null)
                    {
                        startDate = Convert.ToDateTime(dtpoadatesec.EditValue);
                        ExtraDetailContext.Dpoadatesecs = startDate;
                    }
                }
            }
        }

        /// <summary>
        /// With any non-null CrudState, Space toggles the shortfall combo popup: it closes when
        /// open and opens when closed; other keys pass through unchanged, and the key event is not
        /// marked handled.
        /// </summary>
        private void cbcSpanShortMaster_keydown(object sender, KeyEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.Key == Key.Space)
                {
                    if (cbcSpanShortMaster.IsPopupOpen)
                    {
                        cbcSpanShortMaster.ClosePopup();
                    }
                    else
                        cbcSpanShortMaster.ShowPopup();
                }
            }

        }
    }
}
