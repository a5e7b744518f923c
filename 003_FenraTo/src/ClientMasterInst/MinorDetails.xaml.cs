/*
 * Manages a form section holding a client's nominee details and the minor's guardian details, each
 * bound through its own data context on a layout root. Lookup lists for prefixes, countries,
 * states and cities arrive from one asynchronous master-details call, and stored records from a
 * second asynchronous call. Each completion handler either fills the combos or replaces the
 * contexts. The nominee and guardian combos cascade: a chosen country narrows the states and a
 * chosen state narrows the cities, unless the shared _chkSelectedindex flag is set. Address
 * checkboxes copy the client's permanent or correspondence address into either context, raising
 * that flag first so the copied country, state and city don't trigger the cascade.
 */
using System;
using System.Linq;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using Microsoft.VisualBasic;
using FenraTo.ClientMaster.Helper;
using AppControls;
using FenraTo.MasterProxy;
using Model;

namespace FenraTo.ClientMasterInst
{
    public partial class MinorDetails : BaseControl, IBaseControl
    {
        #region constructor
        /// <summary>
        /// Class constructor.
        /// </summary>
        /// <param name="ClientinformationDataContext">ClientinformationDataContext</param>
        public MinorDetails(ClientInformationSC ClientinformationDataContext)
        {
            // Build the XAML tree first: the context setters below write to LayoutRoot and
            // LayoutRoot1, which exist only after this call.
            InitializeComponent();
            // Keep the client record, because the address checkboxes copy its permanent and
            // correspondence fields.
            ClientDataContext = ClientinformationDataContext;
            // Start with empty contexts so the bound fields and the null checks in AddClick have
            // objects to work on before any record is loaded.
            MinorNomineeContext = new MinorandNomineeDetailsSC();
            MinorGuardianContext = new MinorGuardianDetailsSC();
        }
        #endregion constructor

        #region declaration
        /// <summary>
        /// The nominee context is not held in a field: it is the DataContext of LayoutRoot, so
        /// assigning it rebinds every control under that root, and assigning null clears them. The
        /// getter casts, so a DataContext of another type would throw.
        /// </summary>
        public MinorandNomineeDetailsSC MinorNomineeContext
        {
            get { return (MinorandNomineeDetailsSC)LayoutRoot.DataContext; }
            set { LayoutRoot.DataContext = value; }
        }
        /// <summary>
        /// Same pattern for the guardian details, stored as the DataContext of LayoutRoot1.
        /// </summary>
        public MinorGuardianDetailsSC MinorGuardianContext
        {
            get { return (MinorGuardianDetailsSC)LayoutRoot1.DataContext; }
            set { LayoutRoot1.DataContext = value; }
        }
        App app = (App)Application.Current;
        /// <summary>
        /// Replaced with a new client on every FillDetails or getRecord call; Dispose aborts
        /// whichever one is current.
        /// </summary>
        MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// Supplies the prefix list and the popup-opened handling.
        /// </summary>
        StaticCollection _static = new StaticCollection();
        ClientInformationSC ClientDataContext = null;
        /// <summary>
        /// Full, unfiltered city list from the lookup result; the nominee and guardian state
        /// handlers filter it by Cstate.
        /// </summary>
        List<getCityStateLookupSC> _cityper = new List<getCityStateLookupSC>();
        /// <summary>
        /// Full, unfiltered state list; the nominee and guardian country handlers filter it by
        /// Ccountry.
        /// </summary>
        List<getCityStateLookupSC> _citystate = new List<getCityStateLookupSC>();
        /// <summary>
        /// While true, the four selection handlers skip their cascade. The address checkbox
        /// handlers set it before copying, and PerManentAddress or CorresPondenceAddress clear it
        /// afterwards, so copied country, state and city values are not overwritten by a first-item
        /// selection.
        /// </summary>
        bool _chkSelectedindex = false;
        #endregion declaration

        #region events

        #region save_edit_new

        /// <summary>
        /// Requests the master lookup data; _MasterProxy_getMasterDetailsCompleted handles the
        /// reply and fills every combo on this control.
        /// </summary>
        public void FillDetails()
        {
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getMasterDetailsAsync(32, ""); // static item which is like global layout item            
            // The handler is attached to this fresh client, so handlers on earlier clients don't
            // carry over to it.
            _MasterProxy.getMasterDetailsCompleted += new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
        }
        /// <summary>
        /// Prepares the section for a dashboard action. Only the first letter of UserAction picks
        /// the mode: 'I' makes the nominee fields editable, and 'U' makes both contexts and the two
        /// nominee address checkboxes editable. Other values change nothing beyond storing the
        /// client record and possibly loading the lookups.
        /// </summary>
        public void AddClick(string UserAction, ClientInformationSC ClientinformationDataContext)
        {
            ClientDataContext = ClientinformationDataContext;
            // Load lookups only once: a non-null country source shows the combos are already
            // filled. For example, a second 'Updated' call after the first load skips the request.
            if (cbcnomineecountry.ItemsSource == null && UserAction != null && (UserAction == "Inserted" || UserAction == "Updated"))
                this.FillDetails();

            if (UserAction.Substring(0, 1) == "I")//For DashBoard
            {
                // The contexts are recreated here only when the tab container is inactive;
                // otherwise the existing ones are used as they are.
                if (!_TabContainer.TabActive) 
                {
                    if (MinorNomineeContext == null)
                        MinorNomineeContext = new MinorandNomineeDetailsSC();
                    if (MinorGuardianContext == null)
                        MinorGuardianContext = new MinorGuardianDetailsSC();
                }
                // Insert mode leaves the guardian context's read-only state alone;
                // chkminor_Checked and the lookup completion decide it.
                MinorNomineeContext.IsReadOnly = false;
                MinorNomineeContext.IsEnable = true;
            }
            else if (UserAction.Substring(0, 1) == "U")//For DashBoard
            {
                MinorNomineeContext.IsReadOnly = false;
                MinorGuardianContext.IsReadOnly = false;
                chkCorrNomAddress.IsReadOnly = false;
                chkSameNomPermanent.IsReadOnly = false;
            }
        }

        #region servies completed
        /// <summary>
        /// Runs when the lookup request finishes. Items 25, 26 and 27 of the result list serve as
        /// the country, state and city lists for both the nominee and the guardian combos, and each
        /// combo gets the result of its own Execute call.
        /// </summary>
        private void _MasterProxy_getMasterDetailsCompleted(object sender, getMasterDetailsCompletedEventArgs e)
        {
            List<ListContainer> list = null;

            // A zero minor flag on the nominee record locks the guardian fields. This runs before
            // the error check, so it applies even when the request failed.
            if (MinorNomineeContext.Nnmonineeminorflag == 0)
                MinorGuardianContext.IsReadOnly = true;

            // Clear the busy state before error handling so that a failed call still releases it.
            IsLoading = false;
            // ErrorHandle gates on the call's error and Execute gates on unpacking the result; the
            // combos are filled only when both return true.
            if (DeCompressor.ErrorHandle(e.Error))
                if (DeCompressor.Execute(e.Result, out list))
                {
                    cbcnomineeprefix.ItemsSource = _static.Prefix;
                    cbcnomineeprefix.DisplayMember = "DisplayMember";
                    cbcnomineeprefix.ValueMember = "CValueMember";

                    // nominee statename
                    cbcnomineecountry.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(list[25].ListItem);
                    cbcnomineecountry.DisplayMember = "Ccountry";
                    cbcnomineecountry.ValueMember = "Ccountry";
                    cbcnomineeState.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(list[26].ListItem);
                    cbcnomineeState.DisplayMember = "Cstate";
                    cbcnomineeState.ValueMember = "Cstate";
                    // Keep the full state list aside: once a country handler replaces a state
                    // combo's source with a filtered list, this copy is the only complete one.
                    _citystate = DeCompressor.Execute<List<getCityStateLookupSC>>(list[26].ListItem);
                    cbcnomineecity.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(list[27].ListItem);
                    cbcnomineecity.DisplayMember = "Ccity";
                    cbcnomineecity.ValueMember = "Ccity";
                    // Likewise keep the full city list, because the state handlers replace the
                    // city source with a filtered subset.
                    _cityper = DeCompressor.Execute<List<getCityStateLookupSC>>(list[27].ListItem);

                    //gurdian State & City
                    ctxtguardianprefix.DisplayMember = "DisplayMember";
                    ctxtguardianprefix.ValueMember = "CValueMember";

                    cbcguardiancountry.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(list[25].ListItem);
                    cbcguardiancountry.DisplayMember = "Ccountry";
                    cbcguardiancountry.ValueMember = "Ccountry";
                    cbcguardianstate.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(list[26].ListItem);
                    cbcguardianstate.DisplayMember = "Cstate";
                    cbcguardianstate.ValueMember = "Cstate";
                    cbcguardiancity.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(list[27].ListItem);
                    cbcguardiancity.ValueMember = "Ccity";
                    cbcguardiancity.DisplayMember = "Ccity";
                    // Detach before attaching so that repeated lookup loads leave a single
                    // date-of-birth handler instead of stacking duplicates.
                    dtdob.LostFocus -= new RoutedEventHandler(dtdob_LostFocus);
                    dtdob.LostFocus += new RoutedEventHandler(dtdob_LostFocus);
                    // On a new record both pincode boxes are emptied after the combos are filled.
                    if (UserAction.CrudState != null)
                    {
                        if (UserAction.CrudState.ToString() == "Inserted")
                        {
                            nguardianpincode.Text = string.Empty;
                            npincode.Text = string.Empty;
                        }
                    }
                }

        }
        /// <summary>
        /// Validates the nominee date of birth when the box loses focus. A past or current date
        /// checks the minor box when fewer than 6575 days separate it from today, and unchecks it
        /// otherwise. A future date is wiped and a message is shown. For example, a date exactly
        /// 6575 days ago gives a difference of 6575, which is not below the limit, so the box is
        /// unchecked.
        /// </summary>
        private void dtdob_LostFocus(object sender, RoutedEventArgs e)
        {
            // The date text must be in dd/MM/yyyy form. Any other text, including an empty box,
            // is ignored.
            DateTime D1;
            if (!DateTime.TryParseExact(dtdob.DisplayText, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"), System.Globalization.DateTimeStyles.None, out D1))
                return;
            if (D1 <= System.DateTime.Today)
            {
                // DateDiff with "d" counts days from D1 to today; a D1 equal to today gives 0, so
                // today's date counts as a minor.
                if (DateAndTime.DateDiff("d", D1, System.DateTime.Today, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 6575)
                {
                    chkminor.IsChecked = true;
                }
                else
                {
                    chkminor.IsChecked = false;
                }
            }
            else
            {
                // Clearing both the text and the checkbox keeps a rejected date from leaving the
                // minor state set.
                dtdob.Text = "";
                chkminor.IsChecked = false;
                MessageHelper.Show("Date of Birth can not be greater than Today");
            }
        }
        #endregion servies completed
        #endregion save_edit_new

        #region others

        /// <summary>
        /// Loads a stored minor and nominee record by number and client code;
        /// _MasterProxy_getMinorCompleted handles the reply.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
            // The busy indicator is shown only when the tab container is inactive.
            if (!_TabContainer.TabActive) IsLoading = true;
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getMinorAsync(RecordNo, Clientcode, null);
            _MasterProxy.getMinorCompleted += new EventHandler<getMinorCompletedEventArgs>(_MasterProxy_getMinorCompleted);
        }

        #endregion  others
        /// <summary>
        /// Replaces both contexts with the first row of result lists 0 and 1. Both contexts are
        /// nulled first, so the form shows no data if the call fails or the result can't be
        /// unpacked.
        /// </summary>
        private void _MasterProxy_getMinorCompleted(object sender, getMinorCompletedEventArgs e)
        {
            List<ListContainer> list = null;
            MinorNomineeContext = null;
            MinorGuardianContext = null;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
                if (DeCompressor.Execute(e.Result, out list))
                {
                    List<MinorandNomineeDetailsSC> ttlb = DeCompressor.Execute<List<MinorandNomineeDetailsSC>>(list[0].ListItem);
                    List<MinorGuardianDetailsSC> _AttdanceRuleViewSC = DeCompressor.Execute<List<MinorGuardianDetailsSC>>(list[1].ListItem);
                    
                    // Only the first row of each list is used; any further rows are ignored.
                    MinorNomineeContext = ttlb[0];
                    MinorGuardianContext = _AttdanceRuleViewSC[0];
                    // In update mode the nominee fields become editable and the lookups are
                    // loaded. The lookup completion then re-evaluates the guardian lock from the
                    // loaded minor flag. In every other mode the record is shown read-only.
                    if (UserAction.CrudState == "Updated")
                    {
                        MinorNomineeContext.IsReadOnly = false;
                        this.FillDetails();
                    }
                    else
                        MinorNomineeContext.IsReadOnly = true;
                }
        }
        /// <summary>
        /// Forwards popup-open events to the shared collection's handler.
        /// </summary>
        private void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            _static.PopupOpened(sender, e);
        }
        /// <summary>
        /// To Set the Control as ReadOnly Mode
        /// </summary>
        public void IsReadOnly()
        {
            MinorNomineeContext.IsReadOnly = true;
            MinorGuardianContext.IsReadOnly = true;
        }
        /// <summary>
        /// To Get the Tabcontrol Title Name
        /// </summary>
        /// <returns>Tab ccontrol Header</returns>
        public String GetTitle()
        {
            return "Minor & Nominee Details";
        }
        /// <summary>
        /// used to set the focus for control
        /// </summary>
        public Control DefaultFocusableControl
        {
            // Returned to the host as the first control to focus: the nominee prefix combo.
            get { return cbcnomineeprefix; }
        }
        /// <summary>
        /// used to finalize managed and unmanaged resources
        /// </summary>
        public void Dispose()
        {
            // Aborting ends any pending call before the completion handlers are detached. Using -=
            // with a new delegate works because delegates with the same target and method compare
            // equal.
            if (_MasterProxy != null)
            {
                _MasterProxy.Abort();
                _MasterProxy.getMasterDetailsCompleted -= new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                _MasterProxy.getMinorCompleted -= new EventHandler<getMinorCompletedEventArgs>(_MasterProxy_getMinorCompleted);
                _MasterProxy = null;
            }
            // Detach the date and cascade handlers. The guardian date handler is removed even if
            // chkminor never attached it, and -= on an absent handler simply does nothing.
            this.dtdob.LostFocus -= new RoutedEventHandler(this.dtdob_LostFocus);
            this.dtguardiandob.LostFocus -= new RoutedEventHandler(this.dtguardiandob_LostFocus);
            this.cbcguardiancountry.SelectedIndexChanged -= new RoutedEventHandler(this.cbcguardiancountry_SelectedIndexChanged);
            this.cbcguardianstate.SelectedIndexChanged -= new RoutedEventHandler(this.cbcguardianstate_SelectedIndexChanged);
            this.cbcnomineecountry.SelectedIndexChanged -= new RoutedEventHandler(this.cbcnomineecountry_SelectedIndexChanged);
            this.cbcnomineeState.SelectedIndexChanged -= new RoutedEventHandler(this.cbcnomineeState_SelectedIndexChanged);
            // Drop the lookup lists and the client record, and return the cascade flag to its
            // initial value.
            _static = null;
            ClientDataContext = null;
            _cityper = null;
            _citystate = null;
            _chkSelectedindex = false;
        }

        #region IBaseControl Members

        public void IntializeCRUD() { }
        #endregion

        /// <summary>
        /// Cascades a nominee country choice to the state combo: rows of the full state list with a
        /// matching Ccountry become its source. For example, with rows for countries A, A and B,
        /// choosing A leaves two states. This is skipped while an address is being copied.
        /// </summary>
        private void cbcnomineecountry_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            getCityStateLookupSC _objCountry = cbcnomineecountry.SelectedItem as getCityStateLookupSC;
            if (_objCountry != null && !_chkSelectedindex)
            {
                var obj = from i in _citystate where i.Ccountry == _objCountry.Ccountry select i;
                List<getCityStateLookupSC> list = new List<getCityStateLookupSC>();
                list.AddRange(obj.ToList());
                cbcnomineeState.ItemsSource = list;
                // Selecting the first state lets the state handler narrow the cities in turn.
                cbcnomineeState.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Cascades a nominee state choice to the city combo by filtering the full city list on
        /// Cstate, then selects the first city.
        /// </summary>
        private void cbcnomineeState_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            getCityStateLookupSC _objState = cbcnomineeState.SelectedItem as getCityStateLookupSC;
            if (_objState != null && !_chkSelectedindex)
            {
                var obj = from i in _cityper where i.Cstate == _objState.Cstate select i;
                List<getCityStateLookupSC> list = new List<getCityStateLookupSC>();
                list.AddRange(obj.ToList());
                cbcnomineecity.ItemsSource = list;
                this.cbcnomineecity.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Guardian counterpart of the nominee country cascade, filtering the same full state list.
        /// </summary>
        private void cbcguardiancountry_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            getCityStateLookupSC _objCountry = cbcguardiancountry.SelectedItem as getCityStateLookupSC;
            if (_objCountry != null && !_chkSelectedindex)
            {
                var obj = from i in _citystate where i.Ccountry == _objCountry.Ccountry select i;
                List<getCityStateLookupSC> list = new List<getCityStateLookupSC>();
                list.AddRange(obj.ToList());
                (cbcguardianstate).ItemsSource = list;
                (cbcguardianstate).SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Guardian counterpart of the nominee state cascade, filtering the same full city list.
        /// </summary>
        private void cbcguardianstate_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            getCityStateLookupSC _objState = cbcguardianstate.SelectedItem as getCityStateLookupSC;
            if (_objState != null && !_chkSelectedindex)
            {
                var obj = from I in _cityper
                          where I.Cstate == _objState.Cstate
                          select I;
                List<getCityStateLookupSC> list = new List<getCityStateLookupSC>();
                list.AddRange(obj.ToList());
                (cbcguardiancity).ItemsSource = list;
                (cbcguardiancity).SelectedIndex = 0;
            }
        }

        #region checboox events

        /// <summary>
        /// Handles the minor checkbox. It always starts the guardian context afresh, discarding any
        /// guardian data already entered. Checked makes the guardian fields and address boxes
        /// editable and starts the guardian age check; unchecked locks them and stops the check. A
        /// null IsChecked only resets the context.
        /// </summary>
        private void chkminor_Checked(object sender, RoutedEventArgs e)
        {
            MinorGuardianContext = new MinorGuardianDetailsSC();
            if ((chkminor.IsChecked).GetValueOrDefault() && (chkminor.IsChecked).HasValue)
            {
                MinorGuardianContext.IsReadOnly = false;
                chkSameMinorPermanent.IsReadOnly = false;
                chkCorrMinorAddress.IsReadOnly = false;
                // Added on each checked event; the unchecked branch removes one subscription.
                dtguardiandob.LostFocus += new RoutedEventHandler(dtguardiandob_LostFocus);
            }
            else if (!(chkminor.IsChecked).GetValueOrDefault() && (chkminor.IsChecked).HasValue)
            {
                MinorGuardianContext.IsReadOnly = true;
                chkSameMinorPermanent.IsReadOnly = true;
                chkCorrMinorAddress.IsReadOnly = true;
                dtguardiandob.LostFocus -= new RoutedEventHandler(dtguardiandob_LostFocus);
            }
        }

        /// <summary>
        /// Checks the guardian date of birth when the box loses focus, using the same dd/MM/yyyy
        /// en-GB parse and 6575-day limit as the nominee date. Unparsable text is ignored. A
        /// guardian under the limit gets a warning but the date is kept, and a future date is
        /// cleared with a warning.
        /// </summary>
        private void dtguardiandob_LostFocus(object sender, RoutedEventArgs e)
        {
            DateTime D1;
            if (!DateTime.TryParseExact(dtguardiandob.DisplayText, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"), System.Globalization.DateTimeStyles.None, out D1))
                return;
            if (D1 <= System.DateTime.Today)
            {
                if (DateAndTime.DateDiff("d", D1, System.DateTime.Today, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 6575)
                {
                    MessageHelper.Show("Guardian can not be Minor", "Alert", dtguardiandob);
                }
            }
            else
            {
                dtguardiandob.Text = "";
                MessageHelper.Show("Date of Birth can not be greater than Today", "Alert", dtguardiandob);
            }
        }

        /// <summary>
        /// Fills the nominee address from the client's permanent address when checked, and clears
        /// it when unchecked. The flag is raised first so the cascades stay idle while country,
        /// state and city are written. When IsChecked is null, neither branch runs and the flag
        /// stays raised.
        /// </summary>
        private void chkSameNomPermanent_Checked(object sender, RoutedEventArgs e)
        {
            _chkSelectedindex = true;
            if ((chkSameNomPermanent.IsChecked).GetValueOrDefault() && (chkSameNomPermanent.IsChecked).HasValue)
            {
                // The permanent and correspondence boxes exclude each other. The other box is
                // unchecked before copying, so the permanent values are the last ones written,
                // whatever that box's handler does.
                if ((chkCorrNomAddress.IsChecked).GetValueOrDefault() && (chkCorrNomAddress.IsChecked).HasValue)
                {
                    // The flag is raised again around the uncheck so that it is set when the copy
                    // starts, even if the other box's handler has already cleared it.
                    _chkSelectedindex = true;
                    this.chkCorrNomAddress.IsChecked = false;
                    _chkSelectedindex = true;
                }
                this.PerManentAddress(true, "Nominee");
            }
            else if (!(chkSameNomPermanent.IsChecked).GetValueOrDefault() && (chkSameNomPermanent.IsChecked).HasValue)
            {
                this.PerManentAddress(false, "Nominee");
            }
        }

        /// <summary>
        /// Same pattern as the nominee permanent box, but the client's permanent address goes into
        /// the guardian context.
        /// </summary>
        private void chkSameMinorPermanent_Checked(object sender, RoutedEventArgs e)
        {
            _chkSelectedindex = true;
            if ((chkSameMinorPermanent.IsChecked).GetValueOrDefault() && (chkSameMinorPermanent.IsChecked).HasValue)
            {
                if ((chkCorrMinorAddress.IsChecked).GetValueOrDefault() && (chkCorrMinorAddress.IsChecked).HasValue)
                {
                    _chkSelectedindex = true;
                    this.chkCorrMinorAddress.IsChecked = false;
                    _chkSelectedindex = true;
                }
                this.PerManentAddress(true, "Minor");
            }
            else if (!(chkSameMinorPermanent.IsChecked).GetValueOrDefault() && (chkSameMinorPermanent.IsChecked).HasValue)
            {
                this.PerManentAddress(false, "Minor");
            }
        }

        /// <summary>
        /// Fills the guardian address from the client's correspondence address, unchecking the
        /// guardian permanent box first so the two stay exclusive.
        /// </summary>
        private void chkCorrMinorAddress_Checked(object sender, RoutedEventArgs e)
        {
            _chkSelectedindex = true;
            if ((chkCorrMinorAddress.IsChecked).GetValueOrDefault() && (chkCorrMinorAddress.IsChecked).HasValue)
            {
                if ((chkSameMinorPermanent.IsChecked).GetValueOrDefault() && (chkSameMinorPermanent.IsChecked).HasValue)
                {
                    _chkSelectedindex = true;
                    this.chkSameMinorPermanent.IsChecked = false;
                    _chkSelectedindex = true;
                }
                this.CorresPondenceAddress(true, "Minor");
            }
            else if (!(chkCorrMinorAddress.IsChecked).GetValueOrDefault() && (chkCorrMinorAddress.IsChecked).HasValue)
            {
                this.CorresPondenceAddress(false, "Minor");
            }
        }

        /// <summary>
        /// Nominee counterpart of the correspondence box, unchecking the nominee permanent box
        /// first.
        /// </summary>
        private void chkCorrNomAddress_Checked(object sender, RoutedEventArgs e)
        {
            _chkSelectedindex = true;
            if ((chkCorrNomAddress.IsChecked).GetValueOrDefault() && (chkCorrNomAddress.IsChecked).HasValue)
            {
                if ((chkSameNomPermanent.IsChecked).GetValueOrDefault() && (chkSameNomPermanent.IsChecked).HasValue)
                {
                    _chkSelectedindex = true;
                    this.chkSameNomPermanent.IsChecked = false;
                    _chkSelectedindex = true;
                }
                this.CorresPondenceAddress(true, "Nominee");
            }
            else if (!(chkCorrNomAddress.IsChecked).GetValueOrDefault() && (chkCorrNomAddress.IsChecked).HasValue)
            {
                this.CorresPondenceAddress(false, "Nominee");
            }
        }

        /// <summary>
        /// Writes the client's permanent address, pincode, telephones, mobile and fax into the
        /// nominee context ("Nominee") or the guardian context ("Minor") when _chkFlag is true.
        /// When it is false, the same twelve fields are set to null and the pincode to 0. Any other
        /// Option changes nothing and leaves the cascade flag as it was.
        /// </summary>
        private void PerManentAddress(bool _chkFlag, string Option)
        {
            if (Option == "Nominee")
            {
                if (_chkFlag)
                {
                    MinorNomineeContext.Cnomineeaddress1 = ClientDataContext.Address1per;
                    MinorNomineeContext.Cnomineeaddress2 = ClientDataContext.Address2per;
                    MinorNomineeContext.Cnomineeaddress3 = ClientDataContext.Address3per;
                    MinorNomineeContext.Nnomineepincode = ClientDataContext.Pincodeper;
                    MinorNomineeContext.Cnomineecity = ClientDataContext.Cityper;
                    MinorNomineeContext.Cnomineecountry = ClientDataContext.Countryper;
                    MinorNomineeContext.Cnomineestate = ClientDataContext.Stateper;
                    MinorNomineeContext.Cnomineetel1 = ClientDataContext.Telphone1per;
                    MinorNomineeContext.Cnomineetel2 = ClientDataContext.Telphone2per;
                    MinorNomineeContext.Cnomineetel3 = ClientDataContext.Telphone3per;
                    MinorNomineeContext.Cnomineemobile1 = ClientDataContext.Mobilenoper;
                    MinorNomineeContext.Cnomineefaxno = ClientDataContext.Faxnoper;
                    // Re-enable the cascades only after every field, including country, state and
                    // city, has been written.
                    _chkSelectedindex = false;
                }
                else if (!_chkFlag)
                {
                    MinorNomineeContext.Cnomineeaddress1 = null;
                    MinorNomineeContext.Cnomineeaddress2 = null;
                    MinorNomineeContext.Cnomineeaddress3 = null;
                    // The pincode is numeric, so 0 is the cleared value.
                    MinorNomineeContext.Nnomineepincode = 0;
                    MinorNomineeContext.Cnomineecity = null;
                    MinorNomineeContext.Cnomineecountry = null;
                    MinorNomineeContext.Cnomineestate = null;
                    MinorNomineeContext.Cnomineetel1 = null;
                    MinorNomineeContext.Cnomineetel2 = null;
                    MinorNomineeContext.Cnomineetel3 = null;
                    MinorNomineeContext.Cnomineemobile1 = null;
                    MinorNomineeContext.Cnomineefaxno = null;
                    _chkSelectedindex = false;
                }
            }
            else if (Option == "Minor")
            {
                if (_chkFlag)
                {
                    // The "Minor" option targets the guardian fields, not the nominee ones.
                    MinorGuardianContext.Cguardianaddress1 = ClientDataContext.Address1per;
                    MinorGuardianContext.Cguardianaddress2 = ClientDataContext.Address2per;
                    MinorGuardianContext.Cguardianaddress3 = ClientDataContext.Address3per;
                    MinorGuardianContext.Cguardianpincode = ClientDataContext.Pincodeper;
                    MinorGuardianContext.Cguardiancity = ClientDataContext.Cityper;
                    MinorGuardianContext.Cguardiancountry = ClientDataContext.Countryper;
                    MinorGuardianContext.Cguardianstate = ClientDataContext.Stateper;
                    MinorGuardianContext.Cguardiantel1 = ClientDataContext.Telphone1per;
                    MinorGuardianContext.Cguardiantel2 = ClientDataContext.Telphone2per;
                    MinorGuardianContext.Cguardiantel3 = ClientDataContext.Telphone3per;
                    MinorGuardianContext.Cguardianmobile1 = ClientDataContext.Mobilenoper;
                    MinorGuardianContext.Cguardianfaxno = ClientDataContext.Faxnoper;
                    _chkSelectedindex = false;
                }
                else if (!_chkFlag)
                {
                    MinorGuardianContext.Cguardianaddress1 = null;
                    MinorGuardianContext.Cguardianaddress2 = null;
                    MinorGuardianContext.Cguardianaddress3 = null;
                    MinorGuardianContext.Cguardianpincode = 0;
                    MinorGuardianContext.Cguardiancity = null;
                    MinorGuardianContext.Cguardiancountry = null;
                    MinorGuardianContext.Cguardianstate = null;
                    MinorGuardianContext.Cguardiantel1 = null;
                    MinorGuardianContext.Cguardiantel2 = null;
                    MinorGuardianContext.Cguardiantel3 = null;
                    MinorGuardianContext.Cguardianmobile1 = null;
                    MinorGuardianContext.Cguardianfaxno = null;
                    _chkSelectedindex = false;
                }
            }
        }

        /// <summary>
        /// Works like PerManentAddress but copies from the client's correspondence fields and
        /// covers ten fields. The third telephone and the fax are neither copied nor cleared, so
        /// they keep whatever they held.
        /// </summary>
        private void CorresPondenceAddress(bool _chkFlag, string Option)
        {
            if (Option == "Nominee")
            {
                if (_chkFlag)
                {
                    MinorNomineeContext.Cnomineeaddress1 = ClientDataContext.Address1cor;
                    MinorNomineeContext.Cnomineeaddress2 = ClientDataContext.Address2cor;
                    MinorNomineeContext.Cnomineeaddress3 = ClientDataContext.Address3cor;
                    MinorNomineeContext.Nnomineepincode = ClientDataContext.Pincodecor;
                    MinorNomineeContext.Cnomineecity = ClientDataContext.Citycor;
                    MinorNomineeContext.Cnomineecountry = ClientDataContext.Countrycor;
                    MinorNomineeContext.Cnomineestate = ClientDataContext.Statecor;
                    MinorNomineeContext.Cnomineetel1 = ClientDataContext.Telphone1cor;
                    MinorNomineeContext.Cnomineetel2 = ClientDataContext.Telphone2cor;
                    MinorNomineeContext.Cnomineemobile1 = ClientDataContext.Mobilenocor;
                    // The cascades resume only after the full copy.
                    _chkSelectedindex = false;
                }
                else if (!_chkFlag)
                {
                    MinorNomineeContext.Cnomineeaddress1 = null;
                    MinorNomineeContext.Cnomineeaddress2 = null;
                    MinorNomineeContext.Cnomineeaddress3 = null;
                    MinorNomineeContext.Nnomineepincode = 0;
                    MinorNomineeContext.Cnomineecity = null;
                    MinorNomineeContext.Cnomineecountry = null;
                    MinorNomineeContext.Cnomineestate = null;
                    MinorNomineeContext.Cnomineetel1 = null;
                    MinorNomineeContext.Cnomineetel2 = null;
                    MinorNomineeContext.Cnomineemobile1 = null;
                    _chkSelectedindex = false;
                }
            }
            else if (Option == "Minor")
            {
                if (_chkFlag)
                {
                    // Under the "Minor" option the guardian fields take the correspondence values.
                    MinorGuardianContext.Cguardianaddress1 = ClientDataContext.Address1cor;
                    MinorGuardianContext.Cguardianaddress2 = ClientDataContext.Address2cor;
                    MinorGuardianContext.Cguardianaddress3 = ClientDataContext.Address3cor;
                    MinorGuardianContext.Cguardianpincode = ClientDataContext.Pincodecor;
                    MinorGuardianContext.Cguardiancity = ClientDataContext.Citycor;
                    MinorGuardianContext.Cguardiancountry = ClientDataContext.Countrycor;
                    MinorGuardianContext.Cguardianstate = ClientDataContext.Statecor;
                    MinorGuardianContext.Cguardiantel1 = ClientDataContext.Telphone1cor;
                    MinorGuardianContext.Cguardiantel2 = ClientDataContext.Telphone2cor;
                    MinorGuardianContext.Cguardianmobile1 = ClientDataContext.Mobilenocor;
                    _chkSelectedindex = false;
                }
                else if (!_chkFlag)
                {
                    MinorGuardianContext.Cguardianaddress1 = null;
                    MinorGuardianContext.Cguardianaddress2 = null;
                    MinorGuardianContext.Cguardianaddress3 = null;
                    // The pincode is reset to 0 here as well, matching the nominee branch.
                    MinorGuardianContext.Cguardianpincode = 0;
                    MinorGuardianContext.Cguardiancity = null;
                    MinorGuardianContext.Cguardiancountry = null;
                    MinorGuardianContext.Cguardianstate = null;
                    MinorGuardianContext.Cguardiantel1 = null;
                    MinorGuardianContext.Cguardiantel2 = null;
                    MinorGuardianContext.Cguardianmobile1 = null;
                    _chkSelectedindex = false;
                }
            }
        }
        #endregion
        #endregion
    }
}
