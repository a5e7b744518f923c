/*
 * Edits the second and third joint holders of a client record in a form built from DevExpress
 * editors. getRecord asks the master service for a client's joint-holder rows and binds the first
 * row of each list to its own layout root. FillDetails asks for the lookup lists and fills every
 * combo box, and both replies arrive asynchronously on their completed handlers. The shared
 * UserAction.CrudState decides whether editing and validation apply, while AddClick and the reply
 * handlers set IsReadOnly on both records. Choosing a country swaps state and city between
 * filtered combos (INDIA) and free text boxes and sets the mobile length; Dispose aborts the proxy
 * and releases the controls for good.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Controls;
using FenraTo.MasterProxy;
using System.ServiceModel;
using AppControls;
using Model;

namespace FenraTo.ClientMaster
{
    public partial class JointHolders :BaseControl, IBaseControl
    {
        /// <summary>
        /// Current application object, cast to the project's App type; the cast throws if Current
        /// is some other Application subclass.
        /// </summary>
        private App app = (App)System.Windows.Application.Current;
        /// <summary>
        /// Holds only the most recently created service client. FillDetails and getRecord each
        /// replace it with a new one, and Dispose aborts and unhooks just that one.
        /// </summary>
        private MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// Source of the fixed gender, marital status and prefix lists; their items expose
        /// DisplayMember for the shown text and CValueMember for the stored value.
        /// </summary>
        private Helper.StaticCollection _static = new Helper.StaticCollection();
        /// <summary>
        /// Full city list read from position 27 of the master-details reply. It is kept so the
        /// state and country handlers can narrow cities by Cstate without another service call, and
        /// it stays empty until that reply has arrived.
        /// </summary>
        private List<getCityStateLookupSC> _cityper = new List<getCityStateLookupSC>();
        /// <summary>
        /// Full state list from position 26 of the same reply; the country handlers narrow it by
        /// Ccountry.
        /// </summary>
        private List<getCityStateLookupSC> _citystate = new List<getCityStateLookupSC>();
        private bool _chkSelectedindex = false;

        /// <summary>
        /// Second holder's record, kept as the DataContext of LayoutRoot so the editors bound
        /// inside it show and edit it. The getter casts, so it returns null when nothing is set and
        /// throws InvalidCastException if another type was assigned.
        /// </summary>
        public SejointHolderDetailsSC SecondHolderContext
        {
            get
            {
              return  (SejointHolderDetailsSC) LayoutRoot.DataContext;
            }
            set
            {
                LayoutRoot.DataContext = value;
            }
        }

        /// <summary>
        /// Third holder's record, kept as LayoutRoot1's DataContext in the same way as the second
        /// holder's.
        /// </summary>
        public ThirdJointHolderDetailsSC ThirdHolderContext
        {
            get 
            {
               return  (ThirdJointHolderDetailsSC)LayoutRoot1.DataContext;
            }
            set 
            {
              LayoutRoot1.DataContext = value;
            }
        }
        
        /// <summary>
        /// InitializeComponent must run first because both context setters write to LayoutRoot and
        /// LayoutRoot1, which it creates. The two empty records then give the bindings non-null
        /// sources before any data is loaded.
        /// </summary>
        public JointHolders()
        {
            InitializeComponent();
            SecondHolderContext = new SejointHolderDetailsSC();
            ThirdHolderContext = new ThirdJointHolderDetailsSC();
           
        }
        
        /// <summary>
        /// Prepares the form for a user action named by its first letter: 'I' and 'U' make both
        /// records editable, and any other letter leaves IsReadOnly as it was. The exact words
        /// Inserted or Updated also start FillDetails, whose reply arrives after this method
        /// returns. Example: "Updated" reloads the lookups and takes the 'U' branch; "Deleted"
        /// reloads nothing and changes nothing.
        /// </summary>
        public void AddClick(string UserAction)
        {
            if (UserAction != null)
                if (UserAction == "Inserted" || UserAction == "Updated")
                    FillDetails();
            if (UserAction.Substring(0, 1) == "I")
            {
                // Null records are replaced only when the tab container isn't active. With an
                // active tab the existing contexts are kept, and they must already be non-null for
                // the two IsReadOnly lines that follow.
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
        /// Creates a fresh client, subscribes the completion handler and starts the lookup request.
        /// The reply is handled by _MasterProxy_getMasterDetailsCompleted, and any earlier client
        /// is no longer referenced by _MasterProxy.
        /// </summary>
        public void FillDetails()
        {
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getMasterDetailsCompleted += new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
            // The reply is a compressed container list that the handler reads by fixed position,
            // so those positions depend on this request.
            _MasterProxy.getMasterDetailsAsync(32, null);
        }

        /// <summary>
        /// Binds every lookup combo for both holders from the master-details reply. Positions in
        /// the decompressed container list are fixed: 15 nationality, 25 country, 26 state and 27
        /// city. The state and city lists are also cached for the cascading filters, and Execute is
        /// called again for each combo instead of reusing one result, except nationality, whose
        /// single list is shared by both holders.
        /// </summary>
        private void _MasterProxy_getMasterDetailsCompleted(object sender, getMasterDetailsCompletedEventArgs e)
        {
            List<ListContainer> _Err;
            // The loading indicator is cleared before the error check, so it goes away even when
            // the call failed.
            IsLoading = false;
            // ErrorHandle returns false when the reply carries an error; the handler then stops
            // and no combo is changed.
            if (!DeCompressor.ErrorHandle(e.Error, "")) return;

            // Execute unpacks e.Result into _Err. When it reports failure the combos keep whatever
            // sources they already had.
            if (DeCompressor.Execute(e.Result, out _Err,false ,"",""))
            {
                //gender second holder
                cbcGenderseholder.ItemsSource = _static.CGender;
                cbcGenderseholder.DisplayMember = "DisplayMember";
                cbcGenderseholder.ValueMember = "CValueMember";

                //marital status second holder
                cbcMaritalseholder.ItemsSource = _static.MaritalStatus;
                cbcMaritalseholder.DisplayMember = "DisplayMember";
                cbcMaritalseholder.ValueMember = "CValueMember";

                //prefix second holder
                cbcseholderprefix.ItemsSource = _static.Prefix;
                cbcseholderprefix.DisplayMember = "DisplayMember";
                cbcseholderprefix.ValueMember = "CValueMember";

                //country second holder

                cbcseholdercountry.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(_Err[25].ListItem);   //25
                // The country combo shows Ccountry but stores Ccountry25 as its value.
                cbcseholdercountry.DisplayMember = "Ccountry";
                cbcseholdercountry.ValueMember = "Ccountry25";
                
                //state second holder
                cbcseholderState.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(_Err[26].ListItem) ;  //26
                cbcseholderState.DisplayMember = "Cstate";
                cbcseholderState.ValueMember = "Cstate";
                // A second Execute on position 26 fills the cache that the country handlers
                // filter. The combo keeps its own unfiltered list until a country is chosen.
                _citystate = DeCompressor.Execute<List<getCityStateLookupSC>>(_Err[26].ListItem);
                
                //city second holder
                cbcseholdercity.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(_Err[27].ListItem) ;    //27
                cbcseholdercity.DisplayMember = "Ccity";
                cbcseholdercity.ValueMember = "Ccity";
                // City cache from position 27, read again in the same way; the state handlers
                // narrow it to one state.
                _cityper = DeCompressor.Execute<List<getCityStateLookupSC>>(_Err[27].ListItem);

                //nationality lookup second holder
                List<getNationilitylookupSC> _Nationilitylookup = DeCompressor.Execute<List<getNationilitylookupSC>>(_Err[15].ListItem);   //15
                // One nationality list backs the nationality combos of both holders.
                cbcNationalityseholder.ItemsSource = _Nationilitylookup ;
                cbcNationalityseholder.DisplayMember   = "Cnationalitydesc";
                cbcNationalityseholder.ValueMember = "Cnationalitycode";
                
                //prefix third holder
                cbcthirdholderprefix.ItemsSource = _static.Prefix;
                // The third holder's prefix combo reuses the same static Prefix collection as the
                // second holder's.
                cbcthirdholderprefix.DisplayMember = "DisplayMember";
                cbcthirdholderprefix.ValueMember = "CValueMember";
                  
                //country third holder
                cbcthirdholdercountry.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(_Err[25].ListItem);     //25
                // The third holder's country, state and city come from positions 25 to 27 like the
                // second holder's. Only the lines above fill the caches, and the third holder's
                // handlers filter those same caches.
                cbcthirdholdercountry.DisplayMember="Ccountry";
                cbcthirdholdercountry.ValueMember = "Ccountry25";
                   
                  //state third holder
                cbcthirdholderState.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(_Err[26].ListItem);   //26
                 cbcthirdholderState.DisplayMember="Cstate";
                 cbcthirdholderState.ValueMember = "Cstate";

                  //city third holder
                cbcthirdholdercity.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(_Err[27].ListItem);    //27
                  cbcthirdholdercity.ValueMember = "Ccity";
                  cbcthirdholdercity.DisplayMember="Ccity";
                 
                  //gender third holder
                 cbcGenderthirdholder.ItemsSource = _static.CGender;
                 cbcGenderthirdholder.DisplayMember = "DisplayMember";
                 cbcGenderthirdholder.ValueMember = "CValueMember";

                  //marital status third holder
                 cbcMaritalthirdholder.ItemsSource = _static.MaritalStatus;
                 cbcMaritalthirdholder.DisplayMember = "DisplayMember";
                 cbcMaritalthirdholder.ValueMember = "CValueMember";

                  //nationality lookup third holder
                cbcNationalitythirdholder.ItemsSource = _Nationilitylookup;
                cbcNationalitythirdholder.DisplayMember = "Cnationalitydesc";
                cbcNationalitythirdholder.ValueMember = "Cnationalitycode";
                
                // For a new record both pin codes are emptied and the first nationality is picked
                // for each holder. In every other mode the bound values stay as they are.
                if (UserAction.CrudState != null)
                {
                    if (UserAction.CrudState.ToString() == "Inserted")
                    {
                        nseholderpincode.Text = string.Empty;
                        npincodethirdholder.Text = string.Empty;
                        cbcNationalitythirdholder.SelectedIndex = 0;
                        cbcNationalityseholder.SelectedIndex = 0;
                    }
                }

               
            }           

        }

        /// <summary>
        /// Loads the joint-holder details for one client; nothing happens when Clientcode is null
        /// or empty. Both records are replaced by empty ones first so the form clears while the
        /// reply is pending, and the reply goes to _MasterProxy_getJointHolderDetailsCompleted.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
            if (!string.IsNullOrEmpty(Clientcode))
            {
                // The loading indicator is shown only when the tab container isn't active.
                if (!_TabContainer.TabActive)
                    IsLoading = true;

                SecondHolderContext = new SejointHolderDetailsSC();
                ThirdHolderContext = new ThirdJointHolderDetailsSC();
                
                _MasterProxy = ServiceFactory.CreateMasterClient();
                _MasterProxy.getJointHolderDetailsCompleted += new EventHandler<getJointHolderDetailsCompletedEventArgs>(_MasterProxy_getJointHolderDetailsCompleted);
                // RecordNo and Clientcode are passed to the service unchanged.
                _MasterProxy.getJointHolderDetailsAsync(RecordNo, Clientcode);
            }
        }

        /// <summary>
        /// Binds the first second-holder and third-holder rows from positions 0 and 1 of the reply
        /// and sets each holder's state and city layout from its country. If a list comes back
        /// empty, that holder keeps the empty record set in getRecord. Example: a second-holder row
        /// whose CSeHolCountry is "INDIA" shows the combos, while "India" or null shows the text
        /// boxes, because the comparison is exact and case-sensitive.
        /// </summary>
        private void _MasterProxy_getJointHolderDetailsCompleted(object sender, getJointHolderDetailsCompletedEventArgs e)
        {
            List<ListContainer> _Err;
            IsLoading = false;

            // Same early return as in the lookup handler when the service reports an error.
            if (!DeCompressor.ErrorHandle(e.Error, "")) return;

            if (DeCompressor.Execute(e.Result, out _Err,false,"",""))
            {
                List<SejointHolderDetailsSC> _sejointholderdetails = DeCompressor.Execute<List<SejointHolderDetailsSC>>(_Err[0].ListItem);

                List<ThirdJointHolderDetailsSC> _thirdjointholderdetails = DeCompressor.Execute<List<ThirdJointHolderDetailsSC>>(_Err[1].ListItem);

                if (_sejointholderdetails != null)
                {
                    // Only the first row is used; any further rows are ignored.
                    if (_sejointholderdetails.Count > 0)
                        SecondHolderContext = _sejointholderdetails[0];

                    // Any country other than exactly INDIA uses free-text state and city boxes,
                    // and INDIA uses the filtered combos.
                    if (SecondHolderContext.CSeHolCountry != "INDIA")
                    {
                        lytseholderCitycmb.Visibility = System.Windows.Visibility.Collapsed;
                        lytseholderCitytxt.Visibility = System.Windows.Visibility.Visible;

                        lytSeHlStatecmb.Visibility = System.Windows.Visibility.Collapsed;
                        lytSeHlStatetxt.Visibility = System.Windows.Visibility.Visible;
                    }
                    else
                    {
                        lytseholderCitycmb.Visibility = System.Windows.Visibility.Visible;
                        lytseholderCitytxt.Visibility = System.Windows.Visibility.Collapsed;

                        lytSeHlStatecmb.Visibility = System.Windows.Visibility.Visible;
                        lytSeHlStatetxt.Visibility = System.Windows.Visibility.Collapsed;
                    }
                }

                if (_thirdjointholderdetails != null)
                {
                    if (_thirdjointholderdetails.Count > 0)
                        ThirdHolderContext = _thirdjointholderdetails[0];

                    // Same country rule for the third holder, read from CThirdHolCountry.
                    if (ThirdHolderContext.CThirdHolCountry != "INDIA")
                    {
                        lytthirdholderCitycmb.Visibility = System.Windows.Visibility.Collapsed;
                        lytthirdholderCitytxt.Visibility = System.Windows.Visibility.Visible;

                        lytthholderStatecmb.Visibility = System.Windows.Visibility.Collapsed;
                        lytthholderStatetxt.Visibility = System.Windows.Visibility.Visible;
                    }
                    else
                    {
                        lytthirdholderCitycmb.Visibility = System.Windows.Visibility.Visible;
                        lytthirdholderCitytxt.Visibility = System.Windows.Visibility.Collapsed;

                        lytthholderStatecmb.Visibility = System.Windows.Visibility.Visible;
                        lytthholderStatetxt.Visibility = System.Windows.Visibility.Collapsed;
                    }
                }

                // The non-short-circuit | makes this block run when at least one of the two lists
                // came back. In Updated mode both records become editable and the lookups are
                // reloaded for editing. In every other mode both records are locked for viewing.
                if (_sejointholderdetails != null | _thirdjointholderdetails!=null)
                {
                    if (UserAction.CrudState == "Updated")
                    {
                        SecondHolderContext.IsReadOnly = false;
                        ThirdHolderContext.IsReadOnly = false;                        
                        // FillDetails starts another async request, and its reply rebinds the
                        // combos after this handler has returned.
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
        /// Locks both records. Both contexts must be non-null, which holds after the constructor
        /// and getRecord unless a caller assigned null.
        /// </summary>
        public void IsReadOnly()
        {
            SecondHolderContext.IsReadOnly = true;
            ThirdHolderContext.IsReadOnly = true;
        }

        /// <summary>
        /// Reacts to a change of the second holder's country only in Inserted or Updated mode, and
        /// only when the selection is a getCityStateLookupSC. INDIA narrows the cached states to
        /// that country, selects the first, narrows the cached cities by the state combo's shown
        /// text and limits the mobile box to 10 digits. Any other country switches state and city
        /// to text boxes and allows 12 digits.
        /// </summary>
        private void cbcseholdercountry_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    getCityStateLookupSC _objCountry = cbcseholdercountry.SelectedItem as getCityStateLookupSC;
                    if (_objCountry != null)
                    {
                        if (_objCountry.Ccountry == "INDIA")
                        {
                            // Deferred query over the state cache. ToList and AddRange copy the
                            // matches into a new list, so the combo gets its own list and not the
                            // cache.
                            var _filteredState = from i in _citystate
														where i.Ccountry == _objCountry.Ccountry
                                                        select i;
                            List<getCityStateLookupSC> _liststatename = new List<getCityStateLookupSC>();
                            _liststatename.AddRange(_filteredState.ToList());
                            cbcseholderState.ItemsSource = _liststatename;
                            // Selecting index 0 sets the state combo's text, and the city filter
                            // below reads that text.
                            cbcseholderState.SelectedIndex = 0;

                            
                            _liststatename = new List<getCityStateLookupSC>();
                            // Cities are matched on cbcseholderState.Text, which here is the
                            // display text of the first filtered state.
                            var _filteredcity = from i in _cityper
                                                where i.Cstate == cbcseholderState.Text
                                                select i;
                            _liststatename.AddRange(_filteredcity.ToList());
                            cbcseholdercity.ItemsSource = _liststatename;
                            cbcseholdercity.SelectedIndex = 0;
                            // Ten digits here, together with the LostFocus check that refuses
                            // fewer than 10, means Indian mobile numbers must be exactly 10 digits
                            // long.
                            ctxtseholderMobile.MaxLength = 10;
                            ctxtseholderMobile.Mask = @"\d{0,10}";
                            ctxtseholderMobile.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;

                           
                            lytseholderCitycmb.Visibility = System.Windows.Visibility.Visible;
                            lytseholderCitytxt.Visibility = System.Windows.Visibility.Collapsed;
                            lytSeHlStatecmb.Visibility = System.Windows.Visibility.Visible;
                            lytSeHlStatetxt.Visibility = System.Windows.Visibility.Collapsed;
                        
                        }
                        else
                        {
                            // State and city text is cleared only when the record holds no value,
                            // so a foreign state or city already stored stays in place.
                            if (String.IsNullOrWhiteSpace(SecondHolderContext.CSeHolState))
                                cbcseholderState.Text = string.Empty;

                            if (String.IsNullOrWhiteSpace(SecondHolderContext.CSeHolCity))
                                cbcseholdercity.Text = string.Empty;

                            // Foreign numbers may have 10 to 12 digits: the mask allows up to 12,
                            // and the LostFocus check refuses fewer than 10.
                            ctxtseholderMobile.MaxLength = 12;
                            ctxtseholderMobile.Mask = @"\d{0,12}";
                            ctxtseholderMobile.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;

                            
                            lytseholderCitycmb.Visibility = System.Windows.Visibility.Collapsed;
                            lytseholderCitytxt.Visibility = System.Windows.Visibility.Visible;
                            lytSeHlStatecmb.Visibility = System.Windows.Visibility.Collapsed;
                            lytSeHlStatetxt.Visibility = System.Windows.Visibility.Visible;
                        }

                    }
                }
            }
        }

        /// <summary>
        /// Refills the second holder's city combo with the cached cities whose Cstate equals the
        /// chosen state's Cstate, then selects the first. It uses the same mode and type checks as
        /// the country handler.
        /// </summary>
        private void cbcseholderState_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    getCityStateLookupSC _objState = cbcseholderState.SelectedItem as getCityStateLookupSC;
                    // A null result means nothing is selected or the item isn't a lookup row; the
                    // city list is then left unchanged.
                    if (_objState != null)
                    {
                        var _filteredcity = from i in _cityper
                                            where i.Cstate == _objState.Cstate
                                            select i;

                        List<getCityStateLookupSC> _listcityname = new List<getCityStateLookupSC>();
                        _listcityname.AddRange(_filteredcity.ToList());
                        cbcseholdercity.ItemsSource = _listcityname;
                        cbcseholdercity.SelectedIndex = 0;
                    }
                }
            }

        }

        /// <summary>
        /// Third-holder counterpart of cbcseholdercountry_EditValueChanged. It works on the same
        /// cached state and city lists and sets the mask on Mobile2thirdholder.
        /// </summary>
        private void cbcthirdholdercountry_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            
            if (UserAction.CrudState != null)
            {
                // The | evaluates both comparisons, and the result is the same as with ||.
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    getCityStateLookupSC _objCorCountry = cbcthirdholdercountry.SelectedItem as getCityStateLookupSC;
                    if (_objCorCountry != null)
                    {
                        if (_objCorCountry.Ccountry == "INDIA")
                        {
                            var _filteredState = from i in _citystate
                                                        where i.Ccountry == _objCorCountry.Ccountry
                                                        select i;

                            List<getCityStateLookupSC> _liststatename = new List<getCityStateLookupSC>();
                            _liststatename.AddRange(_filteredState.ToList());
                            cbcthirdholderState.ItemsSource = _liststatename;
                            cbcthirdholderState.SelectedIndex = 0;

                            
                            _liststatename = new List<getCityStateLookupSC>();
                            // The city filter reads the third holder's state combo text after
                            // index 0 has been selected above.
                            var _filteredcity = from i in _cityper
                                                where i.Cstate == cbcthirdholderState.Text
                                                select i;

                            _liststatename.AddRange(_filteredcity.ToList());
                            cbcthirdholdercity.ItemsSource = _liststatename;
                            cbcthirdholdercity.SelectedIndex = 0;
                            Mobile2thirdholder.MaxLength = 10;
                            Mobile2thirdholder.Mask = @"\d{0,10}";
                            Mobile2thirdholder.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;

                           
                            lytthirdholderCitycmb.Visibility = System.Windows.Visibility.Visible;
                            lytthirdholderCitytxt.Visibility = System.Windows.Visibility.Collapsed;
                            lytthholderStatecmb.Visibility = System.Windows.Visibility.Visible;
                            lytthholderStatetxt.Visibility = System.Windows.Visibility.Collapsed;
                        
                        }
                        else
                        {
                            // Same 12-digit allowance for foreign numbers as for the second
                            // holder.
                            Mobile2thirdholder.MaxLength = 12;
                            Mobile2thirdholder.Mask = @"\d{0,12}";
                            Mobile2thirdholder.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;

                            // As for the second holder, stored state and city values survive the
                            // switch to text boxes.
                            if (String.IsNullOrWhiteSpace(ThirdHolderContext.CThirdHolState))
                                cbcthirdholderState.Text = string.Empty;

                            if (String.IsNullOrWhiteSpace(ThirdHolderContext.CThirdHolCity))
                            cbcthirdholdercity.Text = string.Empty;
                            
                            lytthirdholderCitycmb.Visibility = System.Windows.Visibility.Collapsed;
                            lytthirdholderCitytxt.Visibility = System.Windows.Visibility.Visible;
                            lytthholderStatecmb.Visibility = System.Windows.Visibility.Collapsed;
                            lytthholderStatetxt.Visibility = System.Windows.Visibility.Visible;
                        }
                    }
                }
            }

           
		}
		
		/// <summary>
		/// Third-holder counterpart of the state handler: cities are narrowed to the chosen state
		/// and the first one is selected.
		/// </summary>
		private void cbcthirdholderState_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {

            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    getCityStateLookupSC _objState = cbcthirdholderState.SelectedItem as getCityStateLookupSC;
                    if (_objState != null)
                    {
                        var _filteredcity = from i in _cityper
                                            where i.Cstate == _objState.Cstate
                                            select i;

                        List<getCityStateLookupSC> _listcityname = new List<getCityStateLookupSC>();
                        _listcityname.AddRange(_filteredcity.ToList());
                        cbcthirdholdercity.ItemsSource = _listcityname;
                        cbcthirdholdercity.SelectedIndex = 0;
                    }
                }
            }


        }

        /// <summary>
        /// Validate handler (Dispose unhooks it from Validate) that compares the second holder's
        /// passport issue and expiry dates. A date is parsed only when the update came from
        /// LostFocus and its box has text; otherwise it stays default(DateTime), the minimum value.
        /// Example: expiry one day before issue gives Days = -1 and the message. A blank expiry
        /// with a filled issue date also gives a negative span, while a blank issue date gives a
        /// positive span and no message.
        /// </summary>
        private void dtofpassportexpiryseholder_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            DateTime _txtdtfrom = new DateTime();
            // Helper.year4Dig is applied to the display text before ParseExact with dd/MM/yyyy
            // under en-GB culture. ParseExact throws FormatException if the result doesn't match
            // that pattern.
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus && !string.IsNullOrWhiteSpace(dtofpassportissueseholder.DisplayText))
                _txtdtfrom = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtofpassportissueseholder.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

            DateTime _txtdtTo = new DateTime();
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus && !string.IsNullOrWhiteSpace(dtofpassportexpiryseholder.DisplayText))
                _txtdtTo = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtofpassportexpiryseholder.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

            // Only shows a message anchored to the expiry editor; the event arguments are left
            // unchanged.
            if ((_txtdtTo - _txtdtfrom).Days < 0)
            {
                MessageHelper.Show("Passport Issue Date can not be greater than Expiry Date", "Alert Message", dtofpassportexpiryseholder);
                return;
            }
        }

        /// <summary>
        /// Same passport date check for the third holder's issue and expiry editors, with the same
        /// handling of blank boxes.
        /// </summary>
        private void dtofpassportexpirythirdholder_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            DateTime _txtdtfrom = new DateTime();
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus && !string.IsNullOrWhiteSpace(dtofpassportissuethirdholder.DisplayText))
                _txtdtfrom = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtofpassportissuethirdholder.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

            DateTime _txtdtTo = new DateTime();
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus && !string.IsNullOrWhiteSpace(dtofpassportexpirythirdholder.DisplayText))
                _txtdtTo = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtofpassportexpirythirdholder.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

            if ((_txtdtTo - _txtdtfrom).Days < 0)
            {
                MessageHelper.Show("Passport Issue Date can not be greater than Expiry Date", "Alert Message", dtofpassportexpirythirdholder);
                return;
            }

        }

        /// <summary>
        /// In Inserted or Updated mode, when the update source's name is LostFocus, an empty or
        /// whitespace state box triggers a message pointing at that box; nothing else is done.
        /// </summary>
        private void txtseholderState_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if ((UserAction.CrudState.ToString() == "Inserted") | (UserAction.CrudState.ToString() == "Updated"))
                {
                    // Compares the enum's name as text, so only the LostFocus source passes.
                    if(string.Equals(e.UpdateSource.ToString(),"LostFocus"))
                    {
                        if (string.IsNullOrWhiteSpace(txtseholderState.Text))
                        {
                            MessageHelper.Show("State not found in selected Country","Message Box",txtseholderState);
                            return;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same LostFocus rule for the second holder's city text box, with its own message.
        /// </summary>
        private void txtseholderCity_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {

            if (UserAction.CrudState != null)
            {
                if ((UserAction.CrudState.ToString() == "Inserted") | (UserAction.CrudState.ToString() == "Updated"))
                {
                    if (string.Equals(e.UpdateSource.ToString(), "LostFocus"))
                    {
                        if (string.IsNullOrWhiteSpace(txtseholderCity.Text))
                        {
                            MessageHelper.Show("Please Select City","Message Box",txtseholderCity);
                            return;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same state rule for the third holder's state text box.
        /// </summary>
        private void txtThHolderState_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if ((UserAction.CrudState.ToString() == "Inserted") | (UserAction.CrudState.ToString() == "Updated"))
                {
                    if (string.Equals(e.UpdateSource.ToString(), "LostFocus"))
                    {
                        if (string.IsNullOrWhiteSpace(txtThHolderState.Text))
                        {
                            MessageHelper.Show("State not found in selected Country","Message Box",txtThHolderState);
                            return;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same city rule for the third holder's city text box.
        /// </summary>
        private void txtthirdholderCity_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if ((UserAction.CrudState.ToString() == "Inserted") | (UserAction.CrudState.ToString() == "Updated"))
                {
                    if (string.Equals(e.UpdateSource.ToString(), "LostFocus"))
                    {
                        if (string.IsNullOrWhiteSpace(txtthirdholderCity.Text))
                        {
                            MessageHelper.Show("Please Select City","Message Box",txtthirdholderCity);
                            return;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Validates and stores the second holder's PAN when CrudState is set and non-empty. The
        /// condition below groups as (Inserted | Updated) &amp;&amp; LostFocus, because | binds
        /// tighter than &amp;&amp;.
        /// </summary>
        private void ctxtseholderpanno_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null && UserAction.CrudState != "")
            {
                string _CPan = string.Empty;
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated" && e.UpdateSource.ToString() == "LostFocus")
                {
                    // A '*' at index 1 or later means the box shows a masked value, so the PAN
                    // stored in the record is validated instead. Example: "AB***" has its first
                    // '*' at 2 and uses CSeHolPanNo, while a '*' at index 0 gives 0 and the text
                    // itself is checked.
                    if (ctxtseholderpanno.Text.IndexOf("*") > 0)
                        _CPan = SecondHolderContext.CSeHolPanNo;
                    else
                        _CPan = ctxtseholderpanno.Text;

                    if (FenraTo.Helper.Panvalidation(_CPan))
                    {
                        // Only a value that passes Helper.Panvalidation is written back to the
                        // record.
                        SecondHolderContext.CSeHolPanNo = (_CPan);
                    }
                    else
                    {
                        MessageHelper.Show("Invalid PAN Number", "Messagebox", ctxtseholderpanno);
                        // A failed value is removed from the box after the message.
                        ctxtseholderpanno.Text = string.Empty;
                    }
                }
            }
        }

        /// <summary>
        /// Third-holder PAN with the same rules, reading and writing CThirdHolPanNo.
        /// </summary>
        private void ctxtthirdholderpanno_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null && UserAction.CrudState != "")
            {
                string _CthirdPan = string.Empty;
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated" && e.UpdateSource.ToString() == "LostFocus")
                {
                    if (ctxtthirdholderpanno.Text.IndexOf("*") > 0)
                        _CthirdPan = ThirdHolderContext.CThirdHolPanNo;
                    else
                        _CthirdPan = ctxtthirdholderpanno.Text;

                    if (FenraTo.Helper.Panvalidation(_CthirdPan))
                    {
                        ThirdHolderContext.CThirdHolPanNo = (_CthirdPan);
                    }
                    else
                    {
                        MessageHelper.Show("Invalid PAN Number", "Messagebox", ctxtthirdholderpanno);
                        ctxtthirdholderpanno.Text = string.Empty;
                    }
                }
            }
        }

        /// <summary>
        /// Checks and stores the second holder's mobile number on LostFocus when CrudState is
        /// Inserted or Updated. A "**" at index 1 or later marks a masked number, so the stored
        /// CSeHolMobile is used instead. Fewer than 10 characters shows a message and returns
        /// before writing, while blank values skip the length check and are written as they are.
        /// Example: "98765" has length 5 and is refused; 10 digits pass.
        /// </summary>
        private void ctxtseholderMobile_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null && UserAction.CrudState != "")
            {
                string _CMobile = string.Empty;
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        if (ctxtseholderMobile.Text.IndexOf("**") > 0)
                        {
                            _CMobile = SecondHolderContext.CSeHolMobile;
                        }
                        else
                        {
                             _CMobile = ctxtseholderMobile.Text;
                        }

                        if (!string.IsNullOrWhiteSpace(_CMobile))
                        {
                            string strMobile = Convert.ToString(_CMobile);
                            int leng = strMobile.Length;
                            if (leng < 10)
                            {
                                MessageHelper.Show("Mobile Number has to be 10 digits in length", "Messagebox", ctxtseholderMobile);
                                // Returns without clearing the box, so the short number stays on
                                // screen but isn't copied into the record by this handler.
                                return;
                            }
                        }

                        // Reached for blank values and for values of at least 10 characters.
                        SecondHolderContext.CSeHolMobile = _CMobile;
                    }
                }
            }

        }

        /// <summary>
        /// Third-holder mobile with the same rules, except that a short number is also removed from
        /// the box.
        /// </summary>
        private void Mobile2thirdholder_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null && UserAction.CrudState != "")
            {
                string _CMobilethird = string.Empty;
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        if (Mobile2thirdholder.Text.IndexOf("**") > 0)
                        {
                            _CMobilethird = ThirdHolderContext.CThirdHolMobile;
                        }
                        else
                        {
                            _CMobilethird = Mobile2thirdholder.Text;
                        }

                        if (!string.IsNullOrWhiteSpace(_CMobilethird))
                        {
                            string strMobile = Convert.ToString(_CMobilethird);
                            int leng = strMobile.Length;
                            if (leng < 10)
                            {

                                MessageHelper.Show("Mobile Number has to be 10 digits in length", "Messagebox", Mobile2thirdholder);
                                // The box is emptied before returning, so the refused number
                                // doesn't stay on screen.
                                Mobile2thirdholder.Text = string.Empty;
                                return;
                            }
                        }

                        ThirdHolderContext.CThirdHolMobile = _CMobilethird;
                    }
                }
            }
        }

        /// <summary>
        /// Checks the second holder's email on LostFocus whenever CrudState is set, non-empty and
        /// not Deleted, so it also runs in modes other than Inserted and Updated. A "**" at index 1
        /// or later selects the stored CSeHolEmail. The chosen value goes through
        /// Helper.EmailValidation; it is stored on success, and on failure the box is emptied after
        /// a message.
        /// </summary>
        private void txtEmailAddseholder_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus && txtEmailAddseholder.Text != null)
            {
                if (UserAction.CrudState != null && UserAction.CrudState.ToString() != "Deleted" && UserAction.CrudState != "")
                {
                    string _CEmail = string.Empty;
                    if (txtEmailAddseholder.Text.IndexOf("**") > 0)
                        _CEmail = SecondHolderContext.CSeHolEmail;
                    else
                        _CEmail = txtEmailAddseholder.Text;

                    // Only a value accepted by Helper.EmailValidation reaches the record.
                    if (FenraTo.Helper.EmailValidation(_CEmail))
                    {
                        SecondHolderContext.CSeHolEmail = (_CEmail);
                        return;
                    }
                    else
                    {
                        MessageHelper.Show("Invalid Email ID", "Error", txtEmailAddseholder);
                        txtEmailAddseholder.Text = string.Empty;
                        return;
                    }
                }
            }
        }

        /// <summary>
        /// Third-holder email with the same rules, reading and writing CThirdHolEmail.
        /// </summary>
        private void txtEmailthirdholder_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus && txtEmailthirdholder.Text != null)
            {
                if (UserAction.CrudState != null && UserAction.CrudState.ToString() != "Deleted" && UserAction.CrudState != "")
                {
                    string _Cthirdemail = string.Empty;
                    if (txtEmailthirdholder.Text.IndexOf("**") > 0)
                        _Cthirdemail = ThirdHolderContext.CThirdHolEmail;
                    else
                        _Cthirdemail = txtEmailthirdholder.Text;

                    if (FenraTo.Helper.EmailValidation(_Cthirdemail))
                    {
                        ThirdHolderContext.CThirdHolEmail = (_Cthirdemail);
                        return;
                    }
                    else
                    {
                        MessageHelper.Show("Invalid Email ID", "Error", txtEmailthirdholder);
                        txtEmailthirdholder.Text = string.Empty;
                        return;
                    }
                }
            }
        }

        #region IgetTitle

        /// <summary>
        /// Returns a fixed title string.
        /// </summary>
        public string GetTitle()
        {
            return "Joint Holder Details";
        }

        #endregion

        /// <summary>
        /// The second holder's name box is the one to focus first. After Dispose this returns null,
        /// because Dispose clears the field.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return ctxtseholdername;
            }
        }

        /// <summary>
        /// Tears the control down in order. The proxy goes first, so a late completion can't run
        /// against controls that are about to be nulled. Then come the editor event handlers,
        /// tooltips, masks and text, the editor fields, the combo bindings, and finally the layout
        /// groups, caches and both layout roots. Afterwards the control can't be used again, since
        /// the holder context properties dereference LayoutRoot and LayoutRoot1, which end up null.
        /// </summary>
        public void Dispose()
        {
            if (_MasterProxy != null)
            {
                // Abort closes the client at once without waiting for pending calls. The
                // completion handlers are removed right after, so no further reply reaches this
                // control.
                _MasterProxy.Abort();
                _MasterProxy.getMasterDetailsCompleted -= new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                _MasterProxy.getJointHolderDetailsCompleted -= new EventHandler<getJointHolderDetailsCompletedEventArgs>(_MasterProxy_getJointHolderDetailsCompleted);
                _MasterProxy = null;
            }
            // Handlers are detached before the fields are nulled because each -= dereferences its
            // editor, which would throw once the field is null.
            cbcseholdercountry.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(cbcseholdercountry_EditValueChanged);
            cbcseholderState.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(cbcseholderState_EditValueChanged);
            txtseholderState.Validate -= new  DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtseholderState_Validate);
            txtseholderCity.Validate -= new  DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtseholderCity_Validate);
            dtofpassportexpiryseholder.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(dtofpassportexpiryseholder_LostFocus);
            cbcthirdholderState.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(cbcthirdholderState_EditValueChanged);
            txtThHolderState .Validate -= new  DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtThHolderState_Validate);
            txtthirdholderCity.Validate -= new  DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtthirdholderCity_Validate);
            dtofpassportexpirythirdholder.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(dtofpassportexpirythirdholder_LostFocus);
            ctxtseholderpanno.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(ctxtseholderpanno_LostFocus);
            ctxtseholderMobile.Validate -= new  DevExpress.Xpf.Editors.Validation.ValidateEventHandler(ctxtseholderMobile_LostFocus);
            Mobile2thirdholder.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(Mobile2thirdholder_LostFocus);
            ctxtthirdholderpanno.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(ctxtthirdholderpanno_LostFocus);
            // Tooltips, masks and text are cleared while the references still exist; the same
            // fields are set to null further down.
            this.cbcseholderprefix.ToolTip = null;
            this.cbcseholdercountry.ToolTip = null;
            this.cbcseholderState.ToolTip = null;
            this.ctxtseholdername.ToolTip = null;
            this.ctxtseholderrelationship.ToolTip = null;
            this.ctxtseholderpanno.ToolTip = null;
            this.ctxtseholderadd1.ToolTip = null;
            this.ctxtseholderadd2.ToolTip = null;
            this.ctxtseholderadd3.ToolTip = null;
            this.txtseholderState.ToolTip = null;
            this.txtseholderCity.ToolTip = null;
            this.nseholderpincode.ToolTip = null;
            this.ctxtseholderMobile.ToolTip = null;
            this.ctxtseholderTel1.ToolTip = null;
            this.ctxtseholderTel2.ToolTip = null;
            this.ctxtseholderTel3.ToolTip = null;
            this.ctxtseholderfax.ToolTip = null;
            this.txtEmailAddseholder.ToolTip = null;
            this.ctxtPassportNoseholder.ToolTip = null;
            this.txtplaceofpassportseholder.ToolTip = null;
            this.ctxtthirdholdername.ToolTip = null;
            this.ctxtthrdholderrelationship.ToolTip = null;
            this.ctxtthirdholderpanno.ToolTip = null;
            this.ctxtadd1thirdholder.ToolTip = null;
            this.ctxtadd2thirdholder.ToolTip = null;
            this.ctxtadd3thirdholder.ToolTip = null;
            this.txtThHolderState.ToolTip = null;
            this.cbcthirdholdercity.ToolTip = null;
            this.txtthirdholderCity.ToolTip = null;
            this.npincodethirdholder.ToolTip = null;
            this.cthirdholderpager.ToolTip = null;
            this.Mobile2thirdholder.ToolTip = null;
            this.Tel1thirdholder.ToolTip = null;
            this.Tel3thirdholder.ToolTip = null;
            this.ctxtfaxthirdholder.ToolTip = null;
            this.Tel2thirdholder.ToolTip = null;
            this.txtEmailthirdholder.ToolTip = null;
            this.ctxtPassportNothirdholder.ToolTip = null;
            this.txtpassportthirdholder.ToolTip = null;
            this.ctxtseholdername.Mask = null;
            this.ctxtseholderrelationship.Mask = null;
            this.ctxtseholderpanno.Mask = null;
            this.ctxtseholderadd1.Mask = null;
            this.ctxtseholderadd2.Mask = null;
            this.ctxtseholderadd3.Mask = null;
            this.txtseholderState.Mask = null;
            this.txtseholderCity.Mask = null;
            this.nseholderpincode.Mask = null;
            this.ctxtseholderMobile.Mask = null;
            this.ctxtseholderTel1.Mask = null;
            this.ctxtseholderTel2.Mask = null;
            this.ctxtseholderTel3.Mask = null;
            this.ctxtseholderfax.Mask = null;
            this.txtEmailAddseholder.Mask = null;
            this.ctxtPassportNoseholder.Mask = null;
            this.txtplaceofpassportseholder.Mask = null;
            this.ctxtthirdholdername.Mask = null;
            this.ctxtthrdholderrelationship.Mask = null;
            this.ctxtthirdholderpanno.Mask = null;
            this.ctxtadd1thirdholder.Mask = null;
            this.ctxtadd2thirdholder.Mask = null;
            this.ctxtadd3thirdholder.Mask = null;
            this.txtThHolderState.Mask = null;
            this.cbcthirdholdercity.Mask = null;
            this.txtthirdholderCity.Mask = null;
            this.npincodethirdholder.Mask = null;
            this.cthirdholderpager.Mask = null;
            this.Mobile2thirdholder.Mask = null;
            this.Tel1thirdholder.Mask = null;
            this.Tel2thirdholder.Mask = null;
            this.Tel3thirdholder.Mask = null;
            this.ctxtfaxthirdholder.Mask = null;
            this.txtEmailthirdholder.Mask = null;
            this.ctxtPassportNothirdholder.Mask = null;
            this.txtpassportthirdholder.Mask = null;
            this.ctxtseholdername.Text = null;
            this.ctxtseholderrelationship.Text = null;
            this.ctxtseholderpanno.Text = null;
            this.ctxtseholderadd1.Text = null;
            this.ctxtseholderadd2.Text = null;
            this.ctxtseholderadd3.Text = null;
            this.txtseholderState.Text = null;
            this.txtseholderCity.Text = null;
            this.nseholderpincode.Text = null;
            this.ctxtseholderMobile.Text = null;
            this.ctxtseholderTel1.Text = null;
            this.ctxtseholderTel2.Text = null;
            this.ctxtseholderfax.Text = null;
            this.txtEmailAddseholder.Text = null;
            this.ctxtPassportNoseholder.Text = null;
            this.txtplaceofpassportseholder.Text = null;
            this.ctxtthirdholdername.Text = null;
            this.ctxtthrdholderrelationship.Text = null;
            this.ctxtthirdholderpanno.Text = null;
            this.ctxtadd1thirdholder.Text = null;
            this.ctxtadd2thirdholder.Text = null;
            this.ctxtadd3thirdholder.Text = null;
            this.txtThHolderState.Text = null;
            this.cbcthirdholdercity.Text = null;
            this.txtthirdholderCity.Text = null;
            this.npincodethirdholder.Text = null;
            this.cthirdholderpager.Text = null;
            this.Mobile2thirdholder.Text = null;
            this.Tel1thirdholder.Text = null;
            this.Tel2thirdholder.Text = null;
            this.Tel3thirdholder.Text = null;
            this.ctxtfaxthirdholder.Text = null;
            this.txtEmailthirdholder.Text = null;
            this.ctxtPassportNothirdholder.Text = null;
            this.txtpassportthirdholder.Text = null;
            this.ctxtseholdername = null;
            this.ctxtseholderrelationship = null;
            this.ctxtseholderpanno = null;
            this.ctxtseholderadd1 = null;
            this.ctxtseholderadd2 = null;
            this.ctxtseholderadd3 = null;
            this.txtseholderState = null;
            this.txtseholderCity = null;
            this.nseholderpincode = null;
            this.ctxtseholderMobile = null;
            this.ctxtseholderTel1 = null;
            this.ctxtseholderTel2 = null;
            this.ctxtseholderTel3 = null;
            this.ctxtseholderfax = null;
            this.txtEmailAddseholder = null;
            this.ctxtPassportNoseholder = null;
            this.txtplaceofpassportseholder = null;
            this.ctxtthirdholdername = null;
            this.ctxtthrdholderrelationship = null;
            this.ctxtthirdholderpanno = null;
            this.ctxtadd1thirdholder = null;
            this.ctxtadd2thirdholder = null;
            this.ctxtadd3thirdholder = null;
            this.Tel1thirdholder = null;
            this.Tel2thirdholder = null;
            this.Tel3thirdholder = null;
            this.ctxtfaxthirdholder = null;
            this.txtEmailthirdholder = null;
            this.ctxtPassportNothirdholder = null;
            this.txtpassportthirdholder = null;
            this.txtthirdholderCity = null;
            this.npincodethirdholder = null;
            this.cthirdholderpager = null;
            this.Mobile2thirdholder = null;
            this.txtThHolderState = null;
            // The date-of-birth value is cleared before dtseholderdob itself is set to null below.
            this.dtseholderdob.EditValue = null;
            this.dtofpassportissueseholder = null;
            this.dtofpassportexpiryseholder = null;
            this.dtdobthirdholder = null;
            this.dtofpassportissuethirdholder = null;
            this.dtofpassportexpirythirdholder = null;
            this.dtseholderdob = null;
            // Combo bindings are cleared in the order DataContext, ItemsSource, DisplayMember,
            // ValueMember, and only then are the combo fields released.
            this.cbcNationalityseholder.PopupContentTemplate = null;
            this.cbcseholderprefix.DataContext = null;
            this.cbcseholdercountry.DataContext = null;
            this.cbcseholderState.DataContext = null;
            this.cbcseholdercity.DataContext = null;
            this.cbcGenderseholder.DataContext = null;
            this.cbcMaritalseholder.DataContext = null;
            this.cbcNationalityseholder.DataContext = null;
            this.cbcthirdholderprefix.DataContext = null;
            this.cbcthirdholderState.DataContext = null;
            this.cbcGenderthirdholder.DataContext = null;
            this.cbcMaritalthirdholder.DataContext = null;
            this.cbcNationalitythirdholder.DataContext = null;
            this.cbcseholderprefix.ItemsSource = null;
            this.cbcseholdercountry.ItemsSource = null;
            this.cbcseholderState.ItemsSource = null;
            this.cbcseholdercity.ItemsSource = null;
            this.cbcGenderseholder.ItemsSource = null;
            this.cbcMaritalseholder.ItemsSource = null;
            this.cbcNationalityseholder.ItemsSource = null;
            this.cbcthirdholderprefix.ItemsSource = null;
            this.cbcthirdholdercountry.ItemsSource = null;
            this.cbcthirdholderState.ItemsSource = null;
            this.cbcGenderthirdholder.ItemsSource = null;
            this.cbcMaritalthirdholder.ItemsSource = null;
            this.cbcNationalitythirdholder.ItemsSource = null;
            this.cbcseholderprefix.DisplayMember = null;
            this.cbcseholdercountry.DisplayMember = null;
            this.cbcseholderState.DisplayMember = null;
            this.cbcseholdercity.DisplayMember = null;
            this.cbcGenderseholder.DisplayMember = null;
            this.cbcMaritalseholder.DisplayMember = null;
            this.cbcNationalityseholder.DisplayMember = null;
            this.cbcthirdholderprefix.DisplayMember = null;
            this.cbcthirdholdercountry.DisplayMember = null;
            this.cbcthirdholderState.DisplayMember = null;
            this.cbcGenderthirdholder.DisplayMember = null;
            this.cbcMaritalthirdholder.DisplayMember = null;
            this.cbcNationalitythirdholder.DisplayMember = null;
            this.cbcseholderprefix.ValueMember = null;
            this.cbcseholdercountry.ValueMember = null;
            this.cbcseholderState.ValueMember = null;
            this.cbcseholdercity.ValueMember = null;
            this.cbcGenderseholder.ValueMember = null;
            this.cbcMaritalseholder.ValueMember = null;
            this.cbcNationalityseholder.ValueMember = null;
            this.cbcthirdholderprefix.ValueMember = null;
            this.cbcthirdholdercountry.ValueMember = null;
            this.cbcthirdholderState.ValueMember = null;
            this.cbcGenderthirdholder.ValueMember = null;
            this.cbcMaritalthirdholder.ValueMember = null;
            this.cbcNationalitythirdholder.ValueMember = null;
            this.cbcseholderprefix = null;
            this.cbcseholdercountry = null;
            this.cbcseholderState = null;
            this.cbcseholdercity = null;
            this.cbcGenderseholder = null;
            this.cbcMaritalseholder = null;
            this.cbcthirdholderprefix = null;
            this.cbcthirdholdercity = null;
            this.cbcthirdholdercountry = null;
            this.cbcthirdholderState = null;
            this.cbcGenderthirdholder = null;
            this.cbcMaritalthirdholder = null;
            this.cbcNationalityseholder = null;
            this.cbcNationalitythirdholder = null;
            // The layout group fields are released after all editors and combos.
            this.laygrp1 = null;
            this.laygrp2 = null;
            this.laygrp3 = null;
            this.laygrp4 = null;
            this.laygrp5 = null;
            this.laygrp6 = null;
            this.laygrp7 = null;
            this.laygrp8 = null;
            this.laygrp9 = null;
            this.laygrp10 = null;
            this.laygrp11 = null;
            this.laygrp12 = null;
            this.laygrp13 = null;
            this.laygrp14 = null;
            this.laygrp15 = null;
            this.laygrp16 = null;
            this.laygrp17 = null;
            this.laygrp18 = null;
            this.laygrp19 = null;
            this.laygrp20 = null;
            this.laygrp21 = null;
            this.laygrp22 = null;
            this.laygrp23 = null;
            this.laygrp24 = null;
            this.laygrp25 = null;
            _chkSelectedindex = false;
            // Clear empties the cached lists before the fields let go of them.
            _cityper.Clear();
            _citystate.Clear();
            _cityper = null;
            _citystate = null;
            // Both DataContexts are cleared before LayoutRoot and LayoutRoot1 are nulled, because
            // the context properties can't reach them afterwards.
            LayoutRoot1.DataContext = null;
            LayoutRoot.DataContext = null;
            LayoutRoot = null;
            LayoutRoot1 = null;
        }

    }
}
