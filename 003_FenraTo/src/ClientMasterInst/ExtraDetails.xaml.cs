/*
 * Shows and edits the extra-details tab of a client record, with three separate data contexts
 * (extra details, WAP service, client access password) bound to three layout regions. getRecord
 * fetches the record through a new master service client. Its completion handler takes the first
 * item from each of containers 0, 1 and 2 into those contexts and sets read-only state by CRUD
 * mode. AddClick switches the tab into insert or update editing, and FillDetails loads the
 * domicile and state lookups from entries 25 and 26 of master list 32. LostFocus and
 * EditValueChanged handlers check dd/MM/yyyy dates against the company system date and against
 * each other, and _CheckDateFlag links the funds POA check to the closure-date check.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using FenraTo.MasterProxy;
using FenraTo.ClientMaster.Helper;
using Model;
using System.Globalization;
using DevExpress.Xpf.Editors;

namespace FenraTo.ClientMasterInst
{
    public partial class ExtraDetails : BaseControl, IBaseControl
    {
        #region"Variables"
        App app = (App)Application.Current;
        /// <summary>
        /// FillDetails, getRecord and Dispose all use this one client; each request replaces it
        /// with a new client, so Dispose only reaches the most recent one.
        /// </summary>
        MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// Supplies the span-interest choices bound to cbcSpanInterest; Dispose sets it to null.
        /// </summary>
        StaticCollection _static = new StaticCollection();
        /// <summary>
        /// Set when the funds POA date is found to lie after the system date. While it is set, the
        /// closure-date check is skipped.
        /// </summary>
        bool _CheckDateFlag = false;
        #endregion

        #region "Properties"
        /// <summary>
        /// Each getter casts its region's DataContext, so it returns null when nothing is assigned
        /// and throws InvalidCastException if an object of another type was assigned.
        /// </summary>
        public ExtraDetailsSC ExtraDetailContext
        {
            get { return (ExtraDetailsSC)LayoutRoot.DataContext; }
            set { LayoutRoot.DataContext = value; }
        }
        public WapServiceDetailsSC EnableWapServiceContext
        {
            get { return (WapServiceDetailsSC)lytEnableWap.DataContext; }
            set { lytEnableWap.DataContext = value; }
        }
        public ClientAccessPasswordSC EnableClientAcessContext
        {
            get { return (ClientAccessPasswordSC)lytClientAcess.DataContext; }
            set { lytClientAcess.DataContext = value; }
        }
        #endregion

        /// <summary>
        /// Each context gets an empty instance up front, so handlers that set IsReadOnly on them
        /// can run before any record is loaded.
        /// </summary>
        public ExtraDetails()
        {
            InitializeComponent();
            ExtraDetailContext = new ExtraDetailsSC();
            EnableWapServiceContext = new WapServiceDetailsSC();
            EnableClientAcessContext = new ClientAccessPasswordSC();
        }

        /// <summary>
        /// UserAction is read by its first letter: "I..." prepares a blank insert and "U..." only
        /// unlocks fields; any other value changes nothing beyond the possible lookup load.
        /// </summary>
        public void AddClick(string UserAction)
        {
            // Lookups are fetched only while the domicile combo has no items and the action is
            // exactly "Inserted" or "Updated", so a second call does not request them again.
            if (cbcDomicile.ItemsSource == null && UserAction != null && (UserAction == "Inserted" || UserAction == "Updated"))
                FillDetails();

            if (UserAction.Substring(0, 1) == "I")
            {
                chkWapService.IsReadOnly = false;
                chkEnableAccess.IsReadOnly = false;

                // While the tab is not active, span interest is reset to its first choice and
                // missing contexts are created; the client-access context is replaced with a new
                // empty one here even when it already exists.
                if (_TabContainer.TabActive == false)
                {
                    cbcSpanInterest.ItemsSource = _static.SpanInterest;
                    cbcSpanInterest.DisplayMember = "DisplayMember";
                    cbcSpanInterest.ValueMember = "CValueMember";
                    cbcSpanInterest.SelectedIndex = 0;
                    if (ExtraDetailContext == null) ExtraDetailContext = new ExtraDetailsSC();
                    if (EnableWapServiceContext == null) EnableWapServiceContext = new WapServiceDetailsSC();
                    EnableClientAcessContext = new ClientAccessPasswordSC();
                }
                // In insert mode the main details open for editing, while WAP and client access
                // stay read-only until their checkboxes are ticked (see chkWapService_Checked and
                // chkEnableAccess_Checked).
                ExtraDetailContext.IsReadOnly = false;
                ExtraDetailContext.IsEnable = true;
                EnableWapServiceContext.IsReadOnly = true;
                EnableClientAcessContext.IsReadOnly = true;
            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                // Update mode unlocks only the main details and both checkboxes; the WAP and
                // access contexts keep their read-only state until a checkbox changes.
                ExtraDetailContext.IsReadOnly = false;
                chkEnableAccess.IsReadOnly = false;
                chkWapService.IsReadOnly = false;
            }
        }

        #region "Fill Static"
        /// <summary>
        /// Starts an asynchronous request for master list 32; the results arrive in
        /// _MasterProxy_getMasterDetailsCompleted.
        /// </summary>
        public void FillDetails()
        {
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getMasterDetailsAsync(32, "");
            _MasterProxy.getMasterDetailsCompleted += new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);

        }

        /// <summary>
        /// Runs only when ErrorHandle accepts e.Error and the result decompresses; entry 25 fills
        /// the domicile combo and entry 26 the state combo, and each combo uses the same field for
        /// display and value.
        /// </summary>
        void _MasterProxy_getMasterDetailsCompleted(object sender, getMasterDetailsCompletedEventArgs e)
        {
            List<ListContainer> _getDetails = null;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, out _getDetails))
                {
                    cbcDomicile.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(_getDetails[25].ListItem);
                    cbcDomicile.DisplayMember = "Ccountry";
                    cbcDomicile.ValueMember = "Ccountry";
                    cbcState.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(_getDetails[26].ListItem); ;
                    cbcState.ValueMember = "Cstate";
                    cbcState.DisplayMember = "Cstate";
                }
            }
        }
        #endregion

        #region"GetRecord"
        /// <summary>
        /// Shows the loading indicator only while the tab is not active, detaches the handler from
        /// any previous client, then starts a fetch for the given record number and client code on
        /// a new client.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
            if (_TabContainer.TabActive == false) IsLoading = true;
            if (_MasterProxy != null)
                _MasterProxy.getExtraDetailsCompleted -= new EventHandler<getExtraDetailsCompletedEventArgs>(_MasterProxy_getExtraDetailsCompleted);
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getExtraDetailsAsync(RecordNo, Clientcode);
            _MasterProxy.getExtraDetailsCompleted += new EventHandler<getExtraDetailsCompletedEventArgs>(_MasterProxy_getExtraDetailsCompleted);
        }
        /// <summary>
        /// Locks all three contexts; the checkboxes and the WAP password boxes are set elsewhere.
        /// </summary>
        public void IsReadOnly()
        {
            ExtraDetailContext.IsReadOnly = true;
            EnableWapServiceContext.IsReadOnly = true;
            EnableClientAcessContext.IsReadOnly = true;
        }

        /// <summary>
        /// IsLoading is cleared before the error check, so the indicator goes away even when the
        /// call failed.
        /// </summary>
        void _MasterProxy_getExtraDetailsCompleted(object sender, getExtraDetailsCompletedEventArgs e)
        {
            List<ListContainer> _getDetails = null;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, out _getDetails))
                {
                    // Containers 0 to 2 each hold a list whose first element is taken as the
                    // record; replacing the contexts switches the bindings to the loaded objects.
                    List<ExtraDetailsSC> ExtraDetailContextResult = DeCompressor.Execute<List<ExtraDetailsSC>>(_getDetails[0].ListItem);
                    List<WapServiceDetailsSC> EnableWapServiceContextResult = DeCompressor.Execute<List<WapServiceDetailsSC>>(_getDetails[1].ListItem);
                    List<ClientAccessPasswordSC> EnableClientAcessContextResult = DeCompressor.Execute<List<ClientAccessPasswordSC>>(_getDetails[2].ListItem);
                    ExtraDetailContext = ExtraDetailContextResult[0];
                    EnableWapServiceContext = EnableWapServiceContextResult[0];
                    EnableClientAcessContext = EnableClientAcessContextResult[0];

                    if (ExtraDetailContext != null)
                    {
                        // In update mode the span-interest combo resets to its first entry, and
                        // that entry's text is used only when no value was loaded.
                        if (UserAction.CrudState == "Updated")
                        {
                            // The loaded value is kept before the combo is reset, so a stored span
                            // interest survives the reset to index 0.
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
                            // Any other CRUD state shows the loaded record read-only, including
                            // both WAP password boxes.
                            ExtraDetailContext.IsReadOnly = true;
                            EnableWapServiceContext.IsReadOnly = true;
                            txtwappassword.IsReadOnly = true;
                            txtwapconfirmpassword.IsReadOnly = true;
                        }
                    }
                }
            }
        }
        #endregion

        #region "Title"
        public string GetTitle()
        {
            return "Extra Details";
        }
        #endregion

        #region "Default Control"
        public Control DefaultFocusableControl
        {
            // The WAP password box is the control offered for initial focus in this tab.
            get { return txtwappassword; }
        }
        #endregion

        #region "Dispose"
        public void Dispose()
        {
            // Aborts any pending call on the current client and detaches the details handler
            // before the references are dropped.
            if (_MasterProxy != null)
            {
                _MasterProxy.Abort();
                _MasterProxy.getExtraDetailsCompleted -= new EventHandler<getExtraDetailsCompletedEventArgs>(_MasterProxy_getExtraDetailsCompleted);
                _MasterProxy = null;
            }
            _static = null;

        }
        #endregion
        #region "CURD Command"
        /// <summary>
        /// Left empty; the IBaseControl contract requires it.
        /// </summary>
        public void IntializeCRUD()
        {
        } 
        #endregion

        #region "chkWapService Checked or unchecked"
        private void chkWapService_Checked(object sender, RoutedEventArgs e)
        {
            // Acts only in insert or update mode. Ticking unlocks the WAP fields; unticking locks
            // them and replaces the context with an empty one, discarding any WAP details already
            // entered. The single | evaluates both comparisons but gives the same result as ||.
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
        #endregion

        #region"chkEnableAccess checked or unchecked"
        private void chkEnableAccess_Checked(object sender, RoutedEventArgs e)
        {
            // Same rule as the WAP checkbox: unticking in insert or update mode swaps in an empty
            // ClientAccessPasswordSC, so typed access passwords are lost.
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
        #endregion

        #region"Validation For dates"
        /// <summary>
        /// Empty handler.
        /// </summary>
        private void DateEdit_LostFocus(object sender, RoutedEventArgs e)
        {
        }

        private void dtpoadatefunds_LostFocus(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    // Empty text is skipped, so only entered text is parsed. The text must match
                    // dd/MM/yyyy exactly, so 5/3/2024 fails.
                    if (!string.IsNullOrWhiteSpace(dtpoadatefunds.DisplayText))
                    {
                        // ParseExact with "dd/MM/yyyy" under en-GB accepts only two-digit day and
                        // month and a four-digit year; any other form throws FormatException.
                        DateTime poafunds = DateTime.ParseExact(dtpoadatefunds.DisplayText, "dd/MM/yyyy", new CultureInfo("en-GB"));
                        // The company sysDate string must also be in dd/MM/yyyy form, or this
                        // parse throws.
                        DateTime sysdate = DateTime.ParseExact(CurrentCompany.sysDate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                        // Both values parse to midnight, so Days is negative only when the entry
                        // falls on a later day: an entry one day after sysDate gives -1 and is
                        // rejected, while the same day gives 0 and passes.
                        if ((sysdate - poafunds).Days < 0)
                        {
                            MessageHelper.Show("Date cannot be greater than Today's Date", "Message Box", dtpoadatefunds);
                            _CheckDateFlag = true;
                            return;
                        }
                        // Only a date on or before the system date reaches the model; a rejected
                        // entry leaves the previous Dpoadatefunds in place and keeps the flag set.
                        ExtraDetailContext.Dpoadatefunds = poafunds;
                        _CheckDateFlag = false;
                    }
                }
            }
        }

        /// <summary>
        /// The securities POA date is parsed and stored with no comparison against the system date.
        /// </summary>
        private void dtpoadatesec_LostFocus(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (!string.IsNullOrWhiteSpace(dtpoadatesec.DisplayText))
                    {
                        DateTime poasec = DateTime.ParseExact(dtpoadatesec.DisplayText, "dd/MM/yyyy", new CultureInfo("en-GB"));
                        ExtraDetailContext.Dpoadatesecs = poasec;
                    }
                }
            }
        }

        /// <summary>
        /// A future agreement date only raises a message. Unlike the funds POA date, this check
        /// does not set _CheckDateFlag, and the date is not written to the model here.
        /// </summary>
        private void dtAgreementDate_LostFocus(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (dtAgreementDate != null && !string.IsNullOrWhiteSpace(dtAgreementDate.DisplayText))
                    {
                        DateTime Agmaredate = DateTime.ParseExact(dtAgreementDate.DisplayText, "dd/MM/yyyy", new CultureInfo("en-GB"));
                        DateTime sysdate = DateTime.ParseExact(CurrentCompany.sysDate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                        if ((sysdate - Agmaredate).Days < 0)
                        {
                            MessageHelper.Show("Date cannot be greater than Today's Date", "Message Box", dtAgreementDate);
                        }
                    }
                }
            }
        }

        //Re-confirm password must be same as Wap password
        private void txtwapconfirmpassword_LostFocus(object sender, RoutedEventArgs e)
        {
            // Checks only when the confirm box has text, and compares it with the WAP password by
            // exact, case-sensitive string equality.
            if (UserAction.CrudState != null)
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

        /// <summary>
        /// Runs only while _CheckDateFlag is clear and both date boxes have text. An agreement date
        /// one day after the closure date gives Days of 1 and raises the message; equal dates give
        /// 0 and pass.
        /// </summary>
        private void dtClosureDate_LostFocus(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (dtClosureDate != null && !_CheckDateFlag
                        && !string.IsNullOrWhiteSpace(dtClosureDate.DisplayText) && !string.IsNullOrWhiteSpace(dtAgreementDate.DisplayText))
                    {
                        DateTime ClosureDate = DateTime.ParseExact(dtClosureDate.DisplayText, "dd/MM/yyyy", new CultureInfo("en-GB"));
                        DateTime Agmaredate = DateTime.ParseExact(dtAgreementDate.DisplayText, "dd/MM/yyyy", new CultureInfo("en-GB"));
                        if ((Agmaredate - ClosureDate).Days > 0)
                        {
                            MessageHelper.Show("Closure Date cannot be less than Agreement Date", "Message Box", dtClosureDate);
                            return;
                        }
                    }
                }
            }
        }

        private void ClientLevelConfirmPwd_LostFocus(object sender, RoutedEventArgs e)
        {
            // Unlike the other checks, this one runs regardless of CRUD state.
            if (!string.IsNullOrWhiteSpace(ClientLevelConfirmPwd.Text))
            {
                if (Clientlevelpwd.Text != ClientLevelConfirmPwd.Text)
                    MessageHelper.Show("Re-Confirm password must be same as client password", "Message Box", ClientLevelConfirmPwd);
            } 
        }
        #endregion

        #region"Indian Or Foreign Entities"
        /// <summary>
        /// Copies the combo's display text into the model; because DisplayMember and ValueMember
        /// are both Ccountry, that text is the country value.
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
        #endregion

        #region"POA dates changed"
        /// <summary>
        /// Acts only once the model already holds a funds POA date. It converts EditValue directly
        /// instead of parsing text, then applies the same system-date rule and flag handling as the
        /// LostFocus handler.
        /// </summary>
        private void dtpoadatefunds_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (ExtraDetailContext.Dpoadatefunds != null)
                    {
                        DateTime poafunds = Convert.ToDateTime(dtpoadatefunds.EditValue);
                        DateTime sysdate = DateTime.ParseExact(CurrentCompany.sysDate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                        if ((sysdate - poafunds).Days < 0)
                        {
                            MessageHelper.Show("Date cannot be greater than Today's Date", "Message Box", dtpoadatefunds);
                            _CheckDateFlag = true;
                            return;
                        }
                        ExtraDetailContext.Dpoadatefunds = poafunds;
                        _CheckDateFlag = false;
                    }
                }
            }
        }

        /// <summary>
        /// Acts only when the model already holds a securities date; the new EditValue is stored
        /// without any range check.
        /// </summary>
        private void dtpoadatesec_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (ExtraDetailContext.Dpoadatesecs != null)
                    {
                        DateTime poasec = Convert.ToDateTime(dtpoadatesec.EditValue);
                        ExtraDetailContext.Dpoadatesecs = poasec;
                    }
                }
            }
        }
        #endregion

    }
}
