/*
 * Backs a form that edits a second and a third joint holder side by side, each bound through its
 * own layout root's DataContext. getRecord fetches both holders from the master service. When that
 * asynchronous reply arrives, it swaps in the returned records, switches city and state between
 * lookup combos and free text by country, and sets read-only state; in "Updated" mode it then
 * calls FillDetails. FillDetails fills the lookup combos from a second reply and keeps the full
 * state and city lists in fields, which the country and state change handlers filter to cascade
 * country to state to city. Editing depends on the shared UserAction.CrudState being "Inserted" or
 * "Updated"; in any other state the change and validation handlers do nothing.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using DevExpress.Xpf.Grid;
using FenraTo.MasterProxy;
using TalteTra;
using Model;
using DevExpress.Xpf.Grid.LookUp;
using FenraTo.ClientMaster.Helper;
using System.ServiceModel;

namespace FenraTo.ClientMasterInst
{
    public partial class JointHolders : BaseControl, IBaseControl
    {
        App app = Application.Current as App;
        /// <summary>
        /// Replaced by a fresh client on each FillDetails and getRecord call; each completion
        /// handler is attached to whichever client was created by that call.
        /// </summary>
        MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// Supplies the fixed gender, marital status and prefix lists bound to both holders'
        /// combos.
        /// </summary>
        StaticCollection _static = new StaticCollection();
        /// <summary>
        /// Full city list from reply position 27, kept so the state handlers can narrow the city
        /// combos to cities whose Cstate matches the chosen state.
        /// </summary>
        List<getCityStateLookupSC> _cityper = new List<getCityStateLookupSC>();
        /// <summary>
        /// Full state list from reply position 26, filtered by Ccountry when a country is picked.
        /// </summary>
        List<getCityStateLookupSC> _citystate = new List<getCityStateLookupSC>();
        bool _chkSelectedindex = false;
        /// <summary>
        /// The getter casts LayoutRoot's DataContext, so whatever is assigned here is the object
        /// every handler reads and writes and the object the second holder's bound controls see.
        /// </summary>
        public SejointHolderDetailsSC SecondHolderContext
        {
            get
            {
                return (SejointHolderDetailsSC)this.LayoutRoot.DataContext;
            }
            set
            {
                this.LayoutRoot.DataContext = value;
            }
        }

        /// <summary>
        /// Third holder counterpart, held in LayoutRoot1's DataContext so the two holders' panels
        /// bind to separate objects.
        /// </summary>
        public ThirdJointHolderDetailsSC ThirdHolderContext
        {
            get
            {
                return (ThirdJointHolderDetailsSC)this.LayoutRoot1.DataContext;
            }
            set
            {
                this.LayoutRoot1.DataContext = value;
            }
        }

        /// <summary>
        /// Seeds both contexts with empty records so the property getters return objects even
        /// before getRecord replaces them.
        /// </summary>
        public JointHolders()
        {
            InitializeComponent();
            SecondHolderContext = new SejointHolderDetailsSC();
            ThirdHolderContext = new ThirdJointHolderDetailsSC();
        }

        /// <summary>
        /// Lookups are requested only while the prefix combo has no items, which holds until a
        /// FillDetails reply has been bound, so repeated clicks do not reload them.
        /// </summary>
        public void AddClick(string UserAction)
        {

            if (this.cbcseholderprefix.ItemsSource == null && UserAction != null && (UserAction == "Inserted" || UserAction == "Updated"))
                FillDetails();

           
                if (UserAction.Substring(0, 1) == "I")
                {
                    // When the tab is not active, missing contexts are recreated so the unlock
                    // below has objects to write to; with an active tab the existing contexts are
                    // kept as they are.
                    if (!_TabContainer.TabActive)
                    {
                        if (SecondHolderContext == null)
                            SecondHolderContext = new SejointHolderDetailsSC();
                        if (ThirdHolderContext == null)
                            ThirdHolderContext = new ThirdJointHolderDetailsSC();
                    }
                    SecondHolderContext.IsReadOnly = false;
                    ThirdHolderContext.IsReadOnly = false;
                }
                else if (UserAction.Substring(0, 1) == "U")
                {
                    SecondHolderContext.IsReadOnly = false;
                    ThirdHolderContext.IsReadOnly = false;
                }
        
        }

        /// <summary>
        /// Requests the lookup lists with argument 32 and an empty string; the reply is bound in
        /// _MasterProxy_getMasterDetailsCompleted.
        /// </summary>
        public void FillDetails()
        {

            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getMasterDetailsAsync(32, "");
            _MasterProxy.getMasterDetailsCompleted += new System.EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);

        }
        /// <summary>
        /// Binds the lookup combos from the reply. On an error or a failed decompression the combos
        /// stay unbound, so AddClick requests the lists again on its next "Inserted" or "Updated"
        /// call.
        /// </summary>
        void _MasterProxy_getMasterDetailsCompleted(object sender, getMasterDetailsCompletedEventArgs e)
        {
           
            List<ListContainer> _masterDetailsProxy = null;
            // Cleared before the error check so a failed request does not leave the control in its
            // loading state.
            this.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _masterDetailsProxy))
            {
                // Gender, marital status and prefix combos show DisplayMember and store
                // CValueMember from the static lists.
                cbcGenderseholder.ItemsSource = _static.CGender;
                cbcGenderseholder.DisplayMember = "DisplayMember";
                cbcGenderseholder.ValueMember = "CValueMember";

                cbcMaritalseholder.ItemsSource = _static.MaritalStatus;
                cbcMaritalseholder.DisplayMember = "DisplayMember";
                cbcMaritalseholder.ValueMember = "CValueMember";

                cbcseholderprefix.ItemsSource = _static.Prefix;
                cbcseholderprefix.DisplayMember = "DisplayMember";
                cbcseholderprefix.ValueMember = "CValueMember";

                // Country combos show Ccountry but store Ccountry25 as their value; the cascade
                // handlers still compare the selected item's Ccountry against "INDIA".
                cbcseholdercountry.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(_masterDetailsProxy[25].ListItem);
                cbcseholdercountry.DisplayMember = "Ccountry";
                cbcseholdercountry.ValueMember = "Ccountry25";

                cbcseholderState.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(_masterDetailsProxy[26].ListItem);
                cbcseholderState.DisplayMember = "Cstate";
                cbcseholderState.ValueMember = "Cstate";

                // The same state list is also kept in _citystate as the unfiltered source for the
                // country handlers, because cbcseholderState.ItemsSource is later replaced by a
                // filtered list.
                _citystate = DeCompressor.Execute<List<getCityStateLookupSC>>(_masterDetailsProxy[26].ListItem);

                cbcseholdercity.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(_masterDetailsProxy[27].ListItem);
                cbcseholdercity.DisplayMember = "Ccity";
                cbcseholdercity.ValueMember = "Ccity";

                // Likewise the full city list is kept in _cityper, since the city combos' sources
                // get replaced by filtered lists in the state handlers.
                _cityper = DeCompressor.Execute<List<getCityStateLookupSC>>(_masterDetailsProxy[27].ListItem);

                // The nationality list is decompressed once and bound to both nationality combos,
                // which the third holder's nationality handler relies on when reading
                // descriptions.
                List<getKraCityStateLookupSC> getKRACountry1 = DeCompressor.Execute<List<getKraCityStateLookupSC>>(_masterDetailsProxy[33].ListItem);

                // Nationality combos store Ccountry and show Cdescription.
                cbcNationalityseholder.ItemsSource = getKRACountry1;
                cbcNationalityseholder.ValueMember = "Ccountry";
                cbcNationalityseholder.DisplayMember = "Cdescription";

                cbcthirdholderprefix.ItemsSource = _static.Prefix;
                cbcthirdholderprefix.DisplayMember = "DisplayMember";
                cbcthirdholderprefix.ValueMember = "CValueMember";

                cbcthirdholdercountry.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(_masterDetailsProxy[25].ListItem);
                cbcthirdholdercountry.DisplayMember = "Ccountry";
                cbcthirdholdercountry.ValueMember = "Ccountry25";

                cbcthirdholderState.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(_masterDetailsProxy[26].ListItem);
                cbcthirdholderState.DisplayMember = "Cstate";
                cbcthirdholderState.ValueMember = "Cstate";

                cbcthirdholdercity.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(_masterDetailsProxy[27].ListItem);
                cbcthirdholdercity.ValueMember = "Ccity";
                cbcthirdholdercity.DisplayMember = "Ccity";

                cbcGenderthirdholder.ItemsSource = _static.CGender;
                cbcGenderthirdholder.DisplayMember = "DisplayMember";
                cbcGenderthirdholder.ValueMember = "CValueMember";

                cbcMaritalthirdholder.ItemsSource = _static.MaritalStatus;
                cbcMaritalthirdholder.DisplayMember = "DisplayMember";
                cbcMaritalthirdholder.ValueMember = "CValueMember";


                cbcNationalitythirdholder.ItemsSource = getKRACountry1;
                cbcNationalitythirdholder.ValueMember = "Ccountry";
                cbcNationalitythirdholder.DisplayMember = "Cdescription";

                // For a new record, clears both pincode boxes and preselects the first nationality
                // entry for each holder.
                if (UserAction.CrudState != null)
                {
                    if (UserAction.CrudState.ToString() == "Inserted")
                    {

                        this.nseholderpincode.Text = string.Empty;
                        this.npincodethirdholder.Text = string.Empty;
                        this.cbcNationalitythirdholder.SelectedIndex = 0;
                        this.cbcNationalityseholder.SelectedIndex = 0;
                    }
                }
            }
        }


        /// <summary>
        /// Loads the joint holder records for RecordNo and Clientcode. The loading flag is raised
        /// only when the tab is not already active, and the completion handler clears it either
        /// way.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
           
            if (!_TabContainer.TabActive)
                this.IsLoading = true;
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getJointHolderDetailsAsync(RecordNo, Clientcode, null);
            _MasterProxy.getJointHolderDetailsCompleted += new System.EventHandler<getJointHolderDetailsCompletedEventArgs>(_MasterProxy_getJointHolderDetailsCompleted);
        }
        
        /// <summary>
        /// The reply holds the second holder's records at position 0 and the third holder's at
        /// position 1; only the first record of each list is used. A null list skips that holder
        /// entirely, while an empty list keeps the current context but still sets the city and
        /// state visibility from it.
        /// </summary>
        void _MasterProxy_getJointHolderDetailsCompleted(object sender, getJointHolderDetailsCompletedEventArgs e)
        {
         
            List<ListContainer> _jointdetailsproxy = null;
            this.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _jointdetailsproxy))
            {

                List<SejointHolderDetailsSC> _sejointholdercontext = DeCompressor.Execute<List<SejointHolderDetailsSC>>(_jointdetailsproxy[0].ListItem);
                List<ThirdJointHolderDetailsSC> _thirdjointholdercontext = DeCompressor.Execute<List<ThirdJointHolderDetailsSC>>(_jointdetailsproxy[1].ListItem);

                if (_sejointholdercontext != null)
                {
                    if (_sejointholdercontext.Count() > 0)
                        SecondHolderContext = _sejointholdercontext[0];
                    // Any country other than exactly "INDIA", including null or an empty string,
                    // switches city and state to free-text boxes; for India the lookup combos are
                    // shown instead.
                    if (SecondHolderContext.CSeHolCountry != "INDIA")
                    {
                        this.lytseholderCitycmb.Visibility = Visibility.Collapsed;
                        this.lytseholderCitytxt.Visibility = Visibility.Visible;

                        this.lytSeHlStatecmb.Visibility = Visibility.Collapsed;
                        this.lytSeHlStatetxt.Visibility = Visibility.Visible;
                    }
                    else
                    {
                        this.lytseholderCitycmb.Visibility = Visibility.Visible;
                        this.lytseholderCitytxt.Visibility = Visibility.Collapsed;


                        this.lytSeHlStatecmb.Visibility = Visibility.Visible;
                        this.lytSeHlStatetxt.Visibility = Visibility.Collapsed;
                    }
                }
                if (_thirdjointholdercontext != null)
                {
                    if (_thirdjointholdercontext.Count() > 0)
                        ThirdHolderContext = _thirdjointholdercontext[0];
                    if (ThirdHolderContext.CThirdHolCountry != "INDIA")
                    {
                        this.lytthirdholderCitycmb.Visibility = Visibility.Collapsed;
                        this.lytthirdholderCitytxt.Visibility = Visibility.Visible;

                        this.lytthholderStatecmb.Visibility = Visibility.Collapsed;
                        this.lytthholderStatetxt.Visibility = Visibility.Visible;
                    }
                    else
                    {
                        this.lytthirdholderCitycmb.Visibility = Visibility.Visible;
                        this.lytthirdholderCitytxt.Visibility = Visibility.Collapsed;

                        this.lytthholderStatecmb.Visibility = Visibility.Visible;
                        this.lytthholderStatetxt.Visibility = Visibility.Collapsed;
                    }
                }

                // When at least one list arrived, "Updated" unlocks both holders and loads the
                // lookups so the combos can be edited; every other state locks both holders
                // read-only.
                if (_sejointholdercontext != null || _thirdjointholdercontext != null)
                {
                    if (UserAction.CrudState == "Updated")
                    {
                        SecondHolderContext.IsReadOnly = false;
                        ThirdHolderContext.IsReadOnly = false;
                        FillDetails();
                    }
                    else
                    {
                        SecondHolderContext.IsReadOnly = true;
                        ThirdHolderContext.IsReadOnly = true;
                    }

                }
            }

        }

        /// <summary>
        /// Sets both holders read-only without touching the loaded records or the combos.
        /// </summary>
        public void IsReadOnly()
        {
            SecondHolderContext.IsReadOnly = true;
            ThirdHolderContext.IsReadOnly = true;
        }

     

        public string GetTitle()
        {
            return "Joint Holder Details";
        }

        #region IBaseControl Members

        /// <summary>
        /// Focus starts on the second holder's name box.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return this.ctxtseholdername; }
        }

     

        #endregion

        #region IDisposable Members

        public void Dispose()
        {

        }

        #endregion

        /// <summary>
        /// Cascades the second holder's address when the country changes during insert or update.
        /// For "INDIA" the state combo is narrowed to states with that Ccountry and its first entry
        /// is selected. The city combo is then narrowed to cities whose Cstate equals the state
        /// combo's displayed text, and the mobile box accepts at most 10 digits. Any other country
        /// switches to free-text state and city and allows 12 digits.
        /// </summary>
        private void cbcseholdercountry_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
           
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {

                    // No selection, or a selection that is not a getCityStateLookupSC, yields null
                    // and the handler does nothing.
                    getCityStateLookupSC _objCountry = cbcseholdercountry.SelectedItem as getCityStateLookupSC;

                    if (_objCountry != null)
                    {
                        if (_objCountry.Ccountry == "INDIA")
                        {
                            IEnumerable<getCityStateLookupSC> _objState = _citystate.Where(i => i.Ccountry == _objCountry.Ccountry);
                            List<getCityStateLookupSC> _listState = new List<getCityStateLookupSC>();
                            _listState.AddRange(_objState.ToList());
                            cbcseholderState.ItemsSource = _listState;
                            cbcseholderState.SelectedIndex = 0;

                            _listState = new List<getCityStateLookupSC>();
                            // Filters by the state combo's displayed Text rather than by a
                            // selected item, so the city list follows whatever state text the
                            // combo shows after the selection above.
                            IEnumerable<getCityStateLookupSC> _objCity = _cityper.Where(i => i.Cstate == cbcseholderState.Text);
                            _listState.AddRange(_objCity.ToList());
                            cbcseholdercity.ItemsSource = _listState;
                            cbcseholdercity.SelectedIndex = 0;

                            // The mask \d{0,10} allows zero to ten digits, so it caps the length
                            // but does not require a full number.
                            ctxtseholderMobile.MaxLength = 10;
                            ctxtseholderMobile.Mask = @"\d{0,10}";
                            ctxtseholderMobile.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;

                            this.lytseholderCitycmb.Visibility = Visibility.Visible;
                            this.lytseholderCitytxt.Visibility = Visibility.Collapsed;

                            this.lytSeHlStatecmb.Visibility = Visibility.Visible;
                            this.lytSeHlStatetxt.Visibility = Visibility.Collapsed;
                        }
                        else
                        {
                            // Combo texts are cleared only when the record holds no state or city,
                            // so stored values are kept when the country is not India.
                            if (string.IsNullOrWhiteSpace(SecondHolderContext.CSeHolState))
                                cbcseholderState.Text = string.Empty;

                            if (string.IsNullOrWhiteSpace(SecondHolderContext.CSeHolCity))
                                cbcseholdercity.Text = string.Empty;

                            // Twelve digits are allowed here, two more than for India.
                            ctxtseholderMobile.MaxLength = 12;
                            ctxtseholderMobile.Mask = @"\d{0,12}";
                            ctxtseholderMobile.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;

                            this.lytseholderCitycmb.Visibility = Visibility.Collapsed;
                            this.lytseholderCitytxt.Visibility = Visibility.Visible;

                            this.lytSeHlStatecmb.Visibility = Visibility.Collapsed;
                            this.lytSeHlStatetxt.Visibility = Visibility.Visible;
                        }
                    }
                }
        }

        }

        /// <summary>
        /// Narrows the second holder's city combo to cities whose Cstate matches the newly selected
        /// state and selects the first one. For example, with three cities stored for that state,
        /// the combo lists those three and shows the first; when none match it gets an empty list.
        /// </summary>
        private void cbcseholderState_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
           
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {

                    getCityStateLookupSC _objState = cbcseholderState.SelectedItem as getCityStateLookupSC;
                    if (_objState != null)
                    {
                        IEnumerable<getCityStateLookupSC> _objCity = _cityper.Where(i => i.Cstate == _objState.Cstate);
                        List<getCityStateLookupSC> _listCity = new List<getCityStateLookupSC>();
                        _listCity.AddRange(_objCity.ToList());
                        cbcseholdercity.ItemsSource = _listCity;
                        cbcseholdercity.SelectedIndex = 0;

                    }
                }
          }
        }

        /// <summary>
        /// Same cascade as for the second holder, applied to the third holder's state, city and
        /// mobile controls and to ThirdHolderContext.
        /// </summary>
        private void cbcthirdholdercountry_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
           
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {

                    getCityStateLookupSC _objCorCountry = cbcthirdholdercountry.SelectedItem as getCityStateLookupSC;

                    if (_objCorCountry != null)
                    {
                        if (_objCorCountry.Ccountry == "INDIA")
                        {

                            IEnumerable<getCityStateLookupSC> _objState = _citystate.Where(i => i.Ccountry == _objCorCountry.Ccountry);
                            List<getCityStateLookupSC> _listState = new List<getCityStateLookupSC>();
                            _listState.AddRange(_objState.ToList());
                            cbcthirdholderState.ItemsSource = _listState;
                            cbcthirdholderState.SelectedIndex = 0;

                            _listState = new List<getCityStateLookupSC>();
                            IEnumerable<getCityStateLookupSC> _objCity = _cityper.Where(i => i.Cstate == cbcthirdholderState.Text);
                            _listState.AddRange(_objCity.ToList());
                            cbcthirdholdercity.ItemsSource = _listState;
                            cbcthirdholdercity.SelectedIndex = 0;

                            Mobile2thirdholder.MaxLength = 10;
                            Mobile2thirdholder.Mask = @"\d{0,10}";
                            Mobile2thirdholder.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;

                            this.lytthirdholderCitycmb.Visibility = Visibility.Visible;
                            this.lytthirdholderCitytxt.Visibility = Visibility.Collapsed;

                            this.lytthholderStatecmb.Visibility = Visibility.Visible;
                            this.lytthholderStatetxt.Visibility = Visibility.Collapsed;
                        }
                        else
                        {
                            Mobile2thirdholder.MaxLength = 12;
                            Mobile2thirdholder.Mask = @"\d{0,12}";
                            Mobile2thirdholder.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;

                            if (string.IsNullOrWhiteSpace(ThirdHolderContext.CThirdHolState))
                                cbcthirdholderState.Text = string.Empty;

                            if (string.IsNullOrWhiteSpace(ThirdHolderContext.CThirdHolCity))
                                cbcthirdholdercity.Text = string.Empty;

                            this.lytthirdholderCitycmb.Visibility = Visibility.Collapsed;
                            this.lytthirdholderCitytxt.Visibility = Visibility.Visible;

                            this.lytthholderStatecmb.Visibility = Visibility.Collapsed;
                            this.lytthholderStatetxt.Visibility = Visibility.Visible;
                        }
                    }
                }
            }

        }

        /// <summary>
        /// Third holder counterpart of cbcseholderState_EditValueChanged, narrowing
        /// cbcthirdholdercity by the chosen Cstate.
        /// </summary>
        private void cbcthirdholderState_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {

                    getCityStateLookupSC _objState = cbcthirdholderState.SelectedItem as getCityStateLookupSC;
                    if (_objState != null)
                    {
                        IEnumerable<getCityStateLookupSC> _objCity = _cityper.Where(i => i.Cstate == _objState.Cstate);
                        List<getCityStateLookupSC> _listCity = new List<getCityStateLookupSC>();
                        _listCity.AddRange(_objCity.ToList());
                        cbcthirdholdercity.ItemsSource = _listCity;
                        cbcthirdholdercity.SelectedIndex = 0;

                    }
                }
            }
        }

        /// <summary>
        /// Alerts when the second holder's passport expiry falls before the issue date. Both texts
        /// are parsed as dd/MM/yyyy with en-GB, and text in any other format makes ParseExact
        /// throw; an empty box leaves its date at DateTime.MinValue. For example, issue 10/05/2020
        /// and expiry 09/05/2020 give -1 days and the alert shows. If only the issue date is
        /// filled, the expiry stays at MinValue, the difference is negative and the alert also
        /// shows.
        /// </summary>
        private void dtofpassportexpiryseholder_LostFocus(object sender, RoutedEventArgs e)
        {
            DateTime _date = default(DateTime);
            if (!string.IsNullOrWhiteSpace(this.dtofpassportissueseholder.DisplayText))
                _date = DateTime.ParseExact(this.dtofpassportissueseholder.DisplayText, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            DateTime _Tobelow = default(DateTime);
            if (!string.IsNullOrWhiteSpace(this.dtofpassportexpiryseholder.DisplayText))
                _Tobelow = DateTime.ParseExact(this.dtofpassportexpiryseholder.DisplayText, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

            // Equal dates give 0 and pass; only a strictly earlier expiry triggers the alert.
            int chkdate = (_Tobelow - _date).Days;
            if (chkdate < 0)
            {
                MessageHelper.Show("Passport Issue Date can not be greater than Expiry Date", "Alert Message", this.dtofpassportexpiryseholder);
            }
        }

        /// <summary>
        /// Same check for the third holder's passport dates.
        /// </summary>
        private void dtofpassportexpirythirdholder_LostFocus(object sender, RoutedEventArgs e)
        {
            DateTime _date = default(DateTime);
            if (!string.IsNullOrWhiteSpace(this.dtofpassportissuethirdholder.DisplayText))
                _date = DateTime.ParseExact(this.dtofpassportissuethirdholder.DisplayText, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            DateTime _Toabove = default(DateTime);
            if (!string.IsNullOrWhiteSpace(this.dtofpassportexpirythirdholder.DisplayText))
                _Toabove = DateTime.ParseExact(this.dtofpassportexpirythirdholder.DisplayText, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

            int chkdate = (_Toabove - _date).Days;
            if (chkdate < 0)
            {
                MessageHelper.Show("Passport Issue Date can not be greater than Expiry Date", "Alert Message", this.dtofpassportexpirythirdholder);
            }
        }

        /// <summary>
        /// In insert or update mode, an empty free-text state box for the second holder shows a
        /// message. This handler does not set e.IsValid or an error text; it only shows the
        /// message.
        /// </summary>
        private void txtseholderState_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
           
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    // UpdateSource is compared by its name, so only validation raised by leaving
                    // the box shows the message; other update sources are ignored.
                    if (e.UpdateSource.ToString() == "LostFocus" && string.IsNullOrWhiteSpace(this.txtseholderState.Text))
                    {
                        MessageHelper.Show("State not found in selected Country", "Message Box", this.txtseholderState);
                        return;
                    }
                }
            }
        }

        /// <summary>
        /// Same empty check for the second holder's free-text city box.
        /// </summary>
        private void txtseholderCity_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
           
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.UpdateSource.ToString() == "LostFocus" && string.IsNullOrWhiteSpace(this.txtseholderCity.Text))
                    {
                        MessageHelper.Show("Please Select City", "Message Box", this.txtseholderCity);
                        return;
                    }
                }
            }
        }

        /// <summary>
        /// Same empty check for the third holder's free-text state box.
        /// </summary>
        private void txtThHolderState_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
          
            if (UserAction.CrudState != null)
            {

                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.UpdateSource.ToString() == "LostFocus" && string.IsNullOrWhiteSpace(this.txtThHolderState.Text))
                    {
                        MessageHelper.Show("State not found in selected Country", "Message Box", this.txtThHolderState);
                        return;
                    }
                }
            }
        }

        /// <summary>
        /// Same empty check for the third holder's free-text city box.
        /// </summary>
        private void txtthirdholderCity_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
           
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.UpdateSource.ToString() == "LostFocus" && string.IsNullOrWhiteSpace(this.txtthirdholderCity.Text))
                    {
                        MessageHelper.Show("Please Select City", "Message Box", this.txtthirdholderCity);
                        return;
                    }
                }
                               
            }
        }

        /// <summary>
        /// Copies the chosen nationality code into CSeHolNationality and looks up the matching
        /// Cdescription in the combo's own item list for CSeHolNationalityDesc. When the sender is
        /// this combo, the code comes from an item of that same list, so the lookup finds it.
        /// </summary>
        private void cbcNationalityseholder_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (SecondHolderContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
                {
                    LookUpEdit lookupedit = sender as LookUpEdit;

                    if (lookupedit.SelectedItem != null)
                    {

                        string _getCountryCode = (lookupedit.SelectedItem as getKraCityStateLookupSC).Ccountry;
                        SecondHolderContext.CSeHolNationality = _getCountryCode;

                        var items = cbcNationalityseholder.ItemsSource as List<getKraCityStateLookupSC>;
                        var result = items.Where(j => j.Ccountry == _getCountryCode);
                        this.SecondHolderContext.CSeHolNationalityDesc = result.FirstOrDefault().Cdescription;

                      
                    }
                }
            }
        }

        /// <summary>
        /// Third holder counterpart: writes CThirdHolNationality and its description. The
        /// description is looked up in cbcNationalityseholder's item list, which the lookup reply
        /// binds to the same list as this combo, so the same entries are searched.
        /// </summary>
        private void cbcNationalitythirdholder_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (SecondHolderContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
                {
                    LookUpEdit lookupedit = sender as LookUpEdit;

                    if (lookupedit.SelectedItem != null)
                    {

                        string _getCountryCode = (lookupedit.SelectedItem as getKraCityStateLookupSC).Ccountry;
                        ThirdHolderContext.CThirdHolNationality = _getCountryCode;

                        var items = cbcNationalityseholder.ItemsSource as List<getKraCityStateLookupSC>;
                        var result = items.Where(j => j.Ccountry == _getCountryCode);
                        this.ThirdHolderContext.CThirdHolNationalityDesc = result.FirstOrDefault().Cdescription;

                       
                    }
                }
            }
        }
    }
}
