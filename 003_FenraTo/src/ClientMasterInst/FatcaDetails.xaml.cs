/*
 * Drives a tab that edits one FATCA record (a FatcaDetailsSC bound as LayoutRoot's DataContext)
 * for a client. Lookup lists come from the master service in FillDetails. The record itself comes
 * from getRecord, and its completion handler turns stored codes back into display texts. Almost
 * every handler first checks that UserAction.CrudState is "Inserted" or "Updated", and only then
 * copies the chosen lookup value into the matching code property of the record. AddClick must run
 * for an insert or update before those handlers can do anything. The lookups have to be loaded
 * before selection handlers can find descriptions, and the country and state handlers need the
 * unfiltered lists in _citystate and _cityper.
 */
using FenraTo;
using FenraTo.ClientMaster.Helper;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;
using System.Windows;
using System.Windows.Controls;
using AppControls;
namespace FenraTo.ClientMasterInst
{
    [DataContract]
    public partial class FatcaDetails : BaseControl, IBaseControl
    {
        #region Application Objects Declaration

        App app = (App)Application.Current;

        /// <summary>
        /// Service client, replaced with a new instance on every FillDetails and getRecord call;
        /// each new instance gets its own completion handler subscription.
        /// </summary>
        MasterProxy.MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// Source of the fixed combo lists AddressType, CorpServices and ExchangeName, and of the
        /// shared PopupOpened handler; used when a code is saved and when it is turned back into
        /// display text.
        /// </summary>
        StaticCollection _static = new StaticCollection();
        /// <summary>
        /// Unfiltered city rows from container index 27; cbcCountry_EditValueChanged and
        /// cbcState_EditValueChanged filter them by state to rebuild cbcForeignCity. It stays empty
        /// until the lookup load completes.
        /// </summary>
        List<getCityStateLookupSC> _cityper = new List<getCityStateLookupSC>();
        /// <summary>
        /// Unfiltered state rows from container index 36; cbcCountry_EditValueChanged filters them
        /// by country to rebuild cbcForeignState.
        /// </summary>
        List<getCityStateLookupSC> _citystate = new List<getCityStateLookupSC>();
        #endregion
        /// <summary>
        /// Starts with an empty FatcaDetailsSC so handlers and bindings that read
        /// FatcaDetailsContext have an object before any record loads. Lookups load here only when
        /// no CRUD state is set yet; otherwise AddClick loads them on demand.
        /// </summary>
        public FatcaDetails()
        {
            // Must come first, because the FatcaDetailsContext setter writes to LayoutRoot, which
            // exists only after the XAML is loaded.
            InitializeComponent();
            FatcaDetailsContext = new FatcaDetailsSC();
            if (UserAction.CrudState == null)
                FillDetails();
        }

        #region DataContext
        /// <summary>
        /// This the BussinessModel Object in ViewModel
        /// </summary>
        public FatcaDetailsSC FatcaDetailsContext
        {
            // Direct cast: a null DataContext returns null, and a DataContext of another type
            // throws InvalidCastException instead of returning null.
            get { return (FatcaDetailsSC)LayoutRoot.DataContext; }
            set { LayoutRoot.DataContext = value; }
        }
        #endregion

        #region EventRegion

        /// <summary>
        /// Creates a fresh client, starts the asynchronous lookup request with the fixed arguments
        /// shown, and subscribes _MasterProxy_getMasterDetailsCompleted, which binds every lookup
        /// control when the reply arrives.
        /// </summary>
        public void FillDetails()
        {
            //KRA Service
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getMasterDetailsAsync(38, "");
            _MasterProxy.getMasterDetailsCompleted += new EventHandler<MasterProxy.getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
        }
        /// <summary>
        /// Turns the compressed reply into a list of ListContainer and fills each lookup from a
        /// fixed index: ID proofs from 24, countries from 33, source of wealth from 34, tax
        /// exemption from 35, states from 36 and cities from 27. Execute is called separately for
        /// each control, so every control is given its own list object.
        /// </summary>
        void _MasterProxy_getMasterDetailsCompleted(object sender, MasterProxy.getMasterDetailsCompletedEventArgs e)
        {
            
            List<ListContainer> _listcontainer = null;
            // Cleared before the error checks, so the busy state also ends when the request fails.
            IsLoading = false;
            // When ErrorHandle or Execute returns false, nothing is bound, and the lookups and the
            // two city/state caches stay as they were.
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                // The false argument and the empty strings are passed to Execute as given; a true
                // result means _listcontainer was filled.
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, out _listcontainer, false, "", ""))
                {
                    //IDProof
                    leIDProof1.ItemsSource = DeCompressor.Execute<List<getKraIDProofSC>>(_listcontainer[24].ListItem, "");
                    
                    // Shows the description but uses the code as the value, so EditValue in the ID
                    // proof popup handlers is a Cidproofcode and the PopupClosed lookup compares
                    // it against Cidproofcode.
                    leIDProof1.DisplayMember = "Cidproofdesc";
                    leIDProof1.ValueMember = "Cidproofcode";

                    // Each of the four ID proof slots gets its own list from the same container
                    // entry, so a change to one slot's ItemsSource does not affect the others.
                    leIDProof2.ItemsSource = DeCompressor.Execute<List<getKraIDProofSC>>(_listcontainer[24].ListItem, "");
                    leIDProof2.DisplayMember = "Cidproofdesc";
                    leIDProof2.ValueMember = "Cidproofcode";

                    leIDProof3.ItemsSource = DeCompressor.Execute<List<getKraIDProofSC>>(_listcontainer[24].ListItem, "");
                    leIDProof3.DisplayMember = "Cidproofdesc";
                    leIDProof3.ValueMember = "Cidproofcode";

                    leIDProof4.ItemsSource = DeCompressor.Execute<List<getKraIDProofSC>>(_listcontainer[24].ListItem, "");
                    leIDProof4.DisplayMember = "Cidproofdesc";
                    leIDProof4.ValueMember = "Cidproofcode";


                    //Country
                    cbcCountryBirth.ItemsSource = DeCompressor.Execute<List<getKraCityStateLookupSC>>(_listcontainer[33].ListItem, "");
                    // Countries are valued by Ccountry and shown by Cdescription; the tax
                    // residence handlers match EditValue against Ccountry and put Cdescription
                    // back as the text.
                    cbcCountryBirth.ValueMember = "Ccountry";
                    cbcCountryBirth.DisplayMember = "Cdescription";

                    // The four tax residence combos share the country entry at index 33, each with
                    // its own list, just like the country of birth combo.
                    cbcTaxResi1.ItemsSource = DeCompressor.Execute<List<getKraCityStateLookupSC>>(_listcontainer[33].ListItem, "");
                    cbcTaxResi1.ValueMember = "Ccountry";
                    cbcTaxResi1.DisplayMember = "Cdescription";


                    cbcTaxResi2.ItemsSource = DeCompressor.Execute<List<getKraCityStateLookupSC>>(_listcontainer[33].ListItem, "");
                    cbcTaxResi2.ValueMember = "Ccountry";
                    cbcTaxResi2.DisplayMember = "Cdescription";




                    cbcTaxResi3.ItemsSource = DeCompressor.Execute<List<getKraCityStateLookupSC>>(_listcontainer[33].ListItem, "");
                    cbcTaxResi3.ValueMember = "Ccountry";
                    cbcTaxResi3.DisplayMember = "Cdescription";


                    cbcTaxResi4.ItemsSource = DeCompressor.Execute<List<getKraCityStateLookupSC>>(_listcontainer[33].ListItem, "");
                    cbcTaxResi4.ValueMember = "Ccountry";
                    cbcTaxResi4.DisplayMember = "Cdescription";



                    //Source of wealth
                    leSourceWealth.ItemsSource = DeCompressor.Execute<List<getSourceWealthSC>>(_listcontainer[34].ListItem, "");
                    // Source of wealth is valued by CCode and shown by CSWealth;
                    // leSourceWealth_PopupClosed and leSourceWealth_SelectedIndexChanged both
                    // match on CCode.
                    leSourceWealth.DisplayMember = "CSWealth";
                    leSourceWealth.ValueMember = "CCode";


                    //Tax Exempt Code
                    leTaxExmptCode.ItemsSource = DeCompressor.Execute<List<getTaxExemptionSC>>(_listcontainer[35].ListItem, "");
                    // Tax exemption is valued by CTaxCode and shown by CTaxDescription; the two
                    // leTaxExmptCode handlers store CTaxCode in cTaxexemptcode.
                    leTaxExmptCode.DisplayMember = "CTaxDescription";
                    leTaxExmptCode.ValueMember = "CTaxCode";

                    //Foreign Country
                    cbcForeignCountry.ItemsSource = DeCompressor.Execute<List<getKraCityStateLookupSC>>(_listcontainer[33].ListItem, "");
                    // The foreign country combo uses the same country rows as the others; the
                    // country handler below reads its SelectedItem, not this text.
                    cbcForeignCountry.ValueMember = "Ccountry";
                    cbcForeignCountry.DisplayMember = "Cdescription";
                    // Pre-fills the foreign country text with "India" when the lookups finish
                    // loading, before any user choice.
                    cbcForeignCountry.Text = "India";

                    // States are both shown and valued by Cstate. The full list is also kept in
                    // _citystate so that a later country change can filter it and assign it back.
                    cbcForeignState.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(_listcontainer[36].ListItem, "");
                    cbcForeignState.ValueMember = "Cstate";
                    cbcForeignState.DisplayMember = "Cstate";
                    // A separate Execute call fills the cache, so filtering cbcForeignState's
                    // ItemsSource later never shrinks _citystate.
                    _citystate = DeCompressor.Execute<List<getCityStateLookupSC>>(_listcontainer[36].ListItem, "");

                    // Cities are both shown and valued by Ccity; a second copy goes to _cityper
                    // for filtering by state.
                    cbcForeignCity.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(_listcontainer[27].ListItem, "");
                    cbcForeignCity.ValueMember = "Ccity";
                    cbcForeignCity.DisplayMember = "Ccity";
                    _cityper= DeCompressor.Execute<List<getCityStateLookupSC>>(_listcontainer[27].ListItem, "");

                    // The GIIN box starts read-only. AddClick unlocks it on insert, and on update
                    // it is editable unless the FFI flag is "NA" (AddClick and
                    // cbcFIIFlag_SelectedIndexChanged).
                    txtGIINno.IsReadOnly = true;
                }
            }
        }
        /// <summary>
        /// Switches the foreign address block between India and other countries, only during insert
        /// or update. For India, the state combo is limited to that country's states and the city
        /// combo to the first state's cities, the combos replace the text boxes, and mobile input
        /// is capped at 10 digits. For any other country, free-text city and state boxes are shown
        /// and emptied, and mobile allows 12 digits.
        /// </summary>
        private void cbcCountry_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    // Reads the selected row rather than EditValue. A null result, when nothing is
                    // chosen or the item is of another type, skips all changes.
                    getKraCityStateLookupSC _objCountry = cbcForeignCountry.SelectedItem as getKraCityStateLookupSC;
                    if (_objCountry != null)
                    {
                        if (_objCountry.Ccountry == "India")
                        {
                            // The comparison with "India" is case-sensitive.
                            // nForeignmobile_LostFocus and nForeignpincode_LostFocus instead
                            // compare FatcaDetailsContext.ForeignCountry with "INDIA", ignoring case.
                            IEnumerable<getCityStateLookupSC> _type = _citystate.Where(i => i.Ccountry == _objCountry.Ccountry);

                            // Wraps the filtered rows in a new List so the combo gets a new
                            // ItemsSource instance, leaving the _citystate cache unchanged.
                            List<getCityStateLookupSC> _disallowValues = new List<getCityStateLookupSC>();
                            _disallowValues.AddRange(_type.ToList());
                            cbcForeignState.ItemsSource = _disallowValues;
                            // Picking the first state gives cbcForeignState.Text a value, which
                            // the city filter on the next step reads.
                            cbcForeignState.SelectedIndex = 0;

                            // Filters cities by the state combo's Text, which equals Cstate
                            // because Cstate is the display member; it depends on Text having
                            // updated after SelectedIndex was set.
                            IEnumerable<getCityStateLookupSC> _type1 = _cityper.Where(i => i.Cstate == cbcForeignState.Text);
                            
                            List<getCityStateLookupSC> _disallowValues1 = new List<getCityStateLookupSC>();
                            _disallowValues1.AddRange(_type1.ToList());
                            cbcForeignCity.ItemsSource = _disallowValues1;
                            cbcForeignCity.SelectedIndex = 0;

                            // Combos for city and state become visible and the free-text boxes
                            // collapse, so only one input of each pair is shown.
                            lytForeignCitycmb.Visibility = Visibility.Visible;
                            lytCitytxt.Visibility = Visibility.Collapsed;
                            lytForeignStatecmb.Visibility = Visibility.Visible;
                            lytForeignStatetxt.Visibility = Visibility.Collapsed;

                            // MaxLength and the RegEx mask \d{0,10} both cap the entry at 10
                            // digits; nForeignmobile_LostFocus checks the lower bound.
                            nForeignmobile.MaxLength = 10;
                            nForeignmobile.Mask = @"\d{0,10}";
                            nForeignmobile.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                        }
                        else
                        {
                            // Clears the free-text city and state when showing them, so no text
                            // from an earlier entry stays in the boxes after the country changes.
                            lytForeignCitycmb.Visibility = Visibility.Collapsed;
                            lytCitytxt.Visibility = Visibility.Visible;
                            txtForeignCity.Text = string.Empty;
                            lytForeignStatecmb.Visibility = Visibility.Collapsed;
                            lytForeignStatetxt.Visibility = Visibility.Visible;
                            txtForeignState.Text = string.Empty;
                            // Outside India the cap rises to 12 digits with the matching mask
                            // \d{0,12}; no lower bound is checked for these countries.
                            nForeignmobile.MaxLength = 12;
                            nForeignmobile.Mask = @"\d{0,12}";
                            nForeignmobile.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                        }
                    }

                }
            }
        }

        /// <summary>
        /// After a state is chosen during insert or update, rebuilds the city combo from _cityper
        /// rows whose Cstate matches, runs them through Distinct, and selects the first city.
        /// Nothing happens when no getCityStateLookupSC is selected.
        /// </summary>
        private void cbcState_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    getCityStateLookupSC _objState = cbcForeignState.SelectedItem as getCityStateLookupSC;
                    if (_objState != null)
                    {
                        // Distinct uses getCityStateLookupSC's own equality, so rows are removed
                        // only if that type treats them as equal.
                        IEnumerable<getCityStateLookupSC> _type1 = _cityper.Where(i => i.Cstate == _objState.Cstate).Distinct();
                        List<getCityStateLookupSC> _disallowValues1 = new List<getCityStateLookupSC>();
                        _disallowValues1.AddRange(_type1.ToList());
                        cbcForeignCity.ItemsSource = _disallowValues1;
                        cbcForeignCity.SelectedIndex = 0;
                    }
                }
            }
        }

        #endregion


        /// <summary>
        /// Runs when the first ID proof popup closes during insert or update. It stores the chosen
        /// code in IDtype1Code, with whitespace-only values stored as an empty string, then finds
        /// the row with that Cidproofcode in the control's own list and shows its Cidproofdesc as
        /// the text. The same steps are used by the other ID proof, wealth, tax residence and tax
        /// exemption popup handlers.
        /// </summary>
        private void leIDProof1_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null || e.EditValue != null)
                    {
                        if (e.EditValue != null)
                            FatcaDetailsContext.IDtype1Code = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        if (leIDProof1 != null && e.EditValue != null)
                        {
                            // Casts back to the list type FillDetails assigned, so the lookup
                            // searches the same rows the popup showed.
                            var _items = (((DevExpress.Xpf.Editors.LookUpEditBase)(leIDProof1)).ItemsSource as List<getKraIDProofSC>);
                            var _temps = from j in _items where j.Cidproofcode == e.EditValue.ToString() select j;
                            if (_temps != null)
                                leIDProof1.Text = _temps.FirstOrDefault().Cidproofdesc;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same steps as leIDProof1_PopupClosed, for the second ID proof slot, writing IDtype2Code.
        /// </summary>
        private void leIDProof2_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null || e.EditValue != null)
                    {
                        if (e.EditValue != null)
                            FatcaDetailsContext.IDtype2Code = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        if (leIDProof2 != null && e.EditValue != null)
                        {
                            var _items = (((DevExpress.Xpf.Editors.LookUpEditBase)(leIDProof2)).ItemsSource as List<getKraIDProofSC>);
                            var _temps = from j in _items where j.Cidproofcode == e.EditValue.ToString() select j;
                            if (_temps != null)
                                leIDProof2.Text = _temps.FirstOrDefault().Cidproofdesc;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same steps as leIDProof1_PopupClosed, for the third ID proof slot, writing IDtype3Code.
        /// </summary>
        private void leIDProof3_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null || e.EditValue != null)
                    {
                        if (e.EditValue != null)
                            FatcaDetailsContext.IDtype3Code = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        if (leIDProof3 != null && e.EditValue != null)
                        {
                            var _items = (((DevExpress.Xpf.Editors.LookUpEditBase)(leIDProof3)).ItemsSource as List<getKraIDProofSC>);
                            var _temps = from j in _items where j.Cidproofcode == e.EditValue.ToString() select j;
                            if (_temps != null)
                                leIDProof3.Text = _temps.FirstOrDefault().Cidproofdesc;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same steps as leIDProof1_PopupClosed, for the fourth ID proof slot, writing IDtype4Code.
        /// </summary>
        private void leIDProof4_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null || e.EditValue != null)
                    {
                        if (e.EditValue != null)
                            FatcaDetailsContext.IDtype4Code = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        if (leIDProof4 != null && e.EditValue != null)
                        {
                            var _items = (((DevExpress.Xpf.Editors.LookUpEditBase)(leIDProof4)).ItemsSource as List<getKraIDProofSC>);
                            var _temps = from j in _items where j.Cidproofcode == e.EditValue.ToString() select j;
                            if (_temps != null)
                                leIDProof4.Text = _temps.FirstOrDefault().Cidproofdesc;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Stores the chosen source of wealth code in SourceofwealthCode, then shows the CSWealth
        /// text of the row whose CCode matches.
        /// </summary>
        private void leSourceWealth_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null || e.EditValue != null)
                    {
                        if (e.EditValue != null)
                            FatcaDetailsContext.SourceofwealthCode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        if (leSourceWealth != null && e.EditValue != null)
                        {
                            var _items = (((DevExpress.Xpf.Editors.LookUpEditBase)(leSourceWealth)).ItemsSource as List<getSourceWealthSC>);
                            var _temps = from j in _items where j.CCode == e.EditValue.ToString() select j;
                            if(_temps!=null)
                            leSourceWealth.Text = _temps.FirstOrDefault().CSWealth;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Stores the chosen country code in Taxresidence1Code and shows the Cdescription of the
        /// country row whose Ccountry matches.
        /// </summary>
        private void cbcTaxResi1_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null || e.EditValue != null)
                    {
                        if (e.EditValue != null)
                            FatcaDetailsContext.Taxresidence1Code = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        if (cbcTaxResi1 != null && e.EditValue != null)
                        {
                            var _items = (((DevExpress.Xpf.Editors.LookUpEditBase)(cbcTaxResi1)).ItemsSource as List<getKraCityStateLookupSC>);
                            var _temps = from j in _items where j.Ccountry == e.EditValue.ToString() select j;
                            if(_temps!=null)
                            cbcTaxResi1.Text = _temps.FirstOrDefault().Cdescription;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same steps as cbcTaxResi1_PopupClosed, writing Taxresidence2Code.
        /// </summary>
        private void cbcTaxResi2_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null || e.EditValue != null)
                    {
                        if (e.EditValue != null)
                            FatcaDetailsContext.Taxresidence2Code = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        if (cbcTaxResi2 != null && e.EditValue != null)
                        {
                            var _items = (((DevExpress.Xpf.Editors.LookUpEditBase)(cbcTaxResi2)).ItemsSource as List<getKraCityStateLookupSC>);
                            var _temps = from j in _items where j.Ccountry == e.EditValue.ToString() select j;
                            if(_temps!=null)
                            cbcTaxResi2.Text = _temps.FirstOrDefault().Cdescription;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same steps as cbcTaxResi1_PopupClosed, writing Taxresidence3Code.
        /// </summary>
        private void cbcTaxResi3_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null || e.EditValue != null)
                    {
                        if (e.EditValue != null)
                            FatcaDetailsContext.Taxresidence3Code = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        if (cbcTaxResi3 != null && e.EditValue != null)
                        {
                            var _items = (((DevExpress.Xpf.Editors.LookUpEditBase)(cbcTaxResi3)).ItemsSource as List<getKraCityStateLookupSC>);
                            var _temps = from j in _items where j.Ccountry == e.EditValue.ToString() select j;
                            if(_temps!=null)
                            cbcTaxResi3.Text = _temps.FirstOrDefault().Cdescription;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same steps as cbcTaxResi1_PopupClosed, writing Taxresidence4Code.
        /// </summary>
        private void cbcTaxResi4_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null || e.EditValue != null)
                    {
                        if (e.EditValue != null)
                            FatcaDetailsContext.Taxresidence4Code = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        if (cbcTaxResi4 != null && e.EditValue != null)
                        {
                            var _items = (((DevExpress.Xpf.Editors.LookUpEditBase)(cbcTaxResi4)).ItemsSource as List<getKraCityStateLookupSC>);
                            var _temps = from j in _items where j.Ccountry == e.EditValue.ToString() select j;
                            if(_temps!=null)
                            cbcTaxResi4.Text = _temps.FirstOrDefault().Cdescription;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Stores the chosen tax exemption code in cTaxexemptcode and shows the CTaxDescription of
        /// the row whose CTaxCode matches.
        /// </summary>
        private void leTaxExmptCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null || e.EditValue != null)
                    {
                        if (e.EditValue != null)
                            FatcaDetailsContext.cTaxexemptcode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        if (leTaxExmptCode != null && e.EditValue != null)
                        {
                            var _items = (((DevExpress.Xpf.Editors.LookUpEditBase)(leTaxExmptCode)).ItemsSource as List<getTaxExemptionSC>);
                            var _temps = from j in _items where j.CTaxCode == e.EditValue.ToString() select j;
                            leTaxExmptCode.Text = _temps.FirstOrDefault().CTaxDescription;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Stores the chosen exchange value in cListedExchCode unchanged, then takes the display
        /// text from the static ExchangeName list, not from the control's ItemsSource.
        /// </summary>
        private void cbcListedExch_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null || e.EditValue != null)
                    {
                        if (e.EditValue != null)
                            FatcaDetailsContext.cListedExchCode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        // The static list is searched by CValueMember, the same key that
                        // cbcListedExch_SelectedIndexChanged stores and that the record loader
                        // matches against cListedExchCode.
                        ComboBoxSource listedexc = _static.ExchangeName;
                        var _TempListExch = from i in listedexc where i.CValueMember == e.EditValue.ToString() select i;
                        if (e.EditValue != null && _TempListExch != null)
                            cbcListedExch.Text = _TempListExch.FirstOrDefault().DisplayMember;
                    }
                }
            }
        }

        /// <summary>
        /// Unlike most popup handlers, this one requires both a record and a value. The EditValue
        /// word is turned into a one-digit code, for example "Four" becomes "4", and the text comes
        /// from the static AddressType entry with that CValueMember.
        /// </summary>
        private void cbcAddressType_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null && e.EditValue != null)
                    {
                        // ReturnAddressTypeCode returns an empty string for any word other than
                        // "One" to "Five", so an unknown value clears AddressTypeCode.
                        FatcaDetailsContext.AddressTypeCode = ReturnAddressTypeCode(e.EditValue.ToString());
                        ComboBoxSource _AddressType = _static.AddressType;
                        var obj = from i in _AddressType where i.CValueMember == e.EditValue.ToString() select i;
                        if (obj != null)
                            cbcAddressType.Text = obj.FirstOrDefault().DisplayMember;
                    }
                }
            }
        }

        /// <summary>
        /// Saves only the country of birth code, in CountryBirthCode. The description is saved
        /// separately by cbcCountryBirth_SelectedIndexChanged in cCountryofbirth.
        /// </summary>
        private void cbcCountryBirth_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null && e.EditValue != null)
                    {
                        FatcaDetailsContext.CountryBirthCode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                    }
                }
            }
        }

        /// <summary>
        /// Turns the EditValue word into a two-digit code, for example "Two" becomes "02", stores
        /// it in CorpServicesCode, and shows the DisplayMember of the static CorpServices entry
        /// that matches.
        /// </summary>
        private void cbcCorpService_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null || e.EditValue != null)
                    {
                        if (e.EditValue != null)
                            FatcaDetailsContext.CorpServicesCode = ReturnCorpServiceCode(e.EditValue.ToString());
                        ComboBoxSource _CorpServices = _static.CorpServices;
                        var obj = from i in _CorpServices where i.CValueMember == e.EditValue.ToString() select i;
                        if (e.EditValue != null && obj != null)
                            cbcCorpService.Text = obj.FirstOrDefault().DisplayMember;
                    }
                }
            }
        }

        /// <summary>
        /// Stores the FFI flag value in cFFIFEflag; cbcFIIFlag_SelectedIndexChanged and AddClick
        /// read that property to decide whether the GIIN box is editable.
        /// </summary>
        private void cbcFIIFlag_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null && e.EditValue != null)
                    {
                        FatcaDetailsContext.cFFIFEflag = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                    }
                }
            }
        }

        /// <summary>
        /// Stores the GIIN value in cGIINno when the popup closes with a value during insert or
        /// update.
        /// </summary>
        private void cbcGIINno_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null && e.EditValue != null)
                    {
                        FatcaDetailsContext.cGIINno = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                    }
                }
            }
        }
        /// <summary>
        /// Makes the GIIN box read-only only when cFFIFEflag is exactly "NA", compared
        /// case-sensitively. Any other value, including null or "na", leaves it editable.
        /// </summary>
        private void cbcFIIFlag_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null)
                    {
                        if (FatcaDetailsContext.cFFIFEflag == "NA")
                            txtGIINno.IsReadOnly = true;
                        else
                            txtGIINno.IsReadOnly = false;
                    }
                }
            }
        }

        #region InterfaceRegion

        /// <summary>
        /// Initialize will call when user click New or Edit or Delete - 
        /// Assign your lov in Child Form
        /// </summary>
        public void AddClick(string UserAction)
        {
            // Inside this method UserAction is the string parameter, not the UserAction.CrudState
            // holder used elsewhere. An empty ID proof ItemsSource is the sign that lookups are
            // not loaded yet, so they load once on the first insert or update.
            if (leIDProof1.ItemsSource == null && UserAction != null && (UserAction == "Inserted" || UserAction == "Updated"))
                FillDetails();
            // Uses only the first character: "Inserted" takes the insert branch, "Updated" the
            // update branch, and values such as "Deleted" change nothing here. The parameter must
            // be non-null and at least one character long for Substring to succeed.
            if (UserAction.Substring(0, 1) == "I")
            {
                // A new blank record is made only when the tab is inactive and no record exists;
                // otherwise the current context stays in place for the insert.
                if (!_TabContainer.TabActive)
                {
                    if (FatcaDetailsContext == null)
                        FatcaDetailsContext = new FatcaDetailsSC();
                }
                // Insert unlocks the form and the GIIN box without checking the FFI flag.
                FatcaDetailsContext.IsReadOnly = false;
                txtGIINno.IsReadOnly = false;
            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                // Update unlocks the form, and the GIIN box follows the same "NA" rule as
                // cbcFIIFlag_SelectedIndexChanged.
                FatcaDetailsContext.IsReadOnly = false;
                if (FatcaDetailsContext.cFFIFEflag == "NA")
                    txtGIINno.IsReadOnly = true;
                else
                    txtGIINno.IsReadOnly = false;
            }
        }


        /// <summary>
        /// First Event to Call for this User  Control.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
            // The busy indicator is shown only when the tab is inactive; the completion handler
            // clears it in every case.
            if (!_TabContainer.TabActive)
                IsLoading = true;
            // Starts the asynchronous fetch of one client's FATCA record, using the "FatcaTab"
            // marker and a null final argument; _MasterProxy_getFatcaDetailsCompleted handles the
            // reply.
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getFatcaDetailsAsync(RecordNo, Clientcode, "FatcaTab", null);
            _MasterProxy.getFatcaDetailsCompleted += new EventHandler<MasterProxy.getFatcaDetailsCompletedEventArgs>(_MasterProxy_getFatcaDetailsCompleted);
        }
        /// <summary>
        /// Puts the first FatcaDetailsSC of the first container in place as the bound record, then
        /// fills the display texts for address type, corporate service and listed exchange from the
        /// static lists. Last, it sets the record read-only unless the current state is "Updated".
        /// </summary>
        void _MasterProxy_getFatcaDetailsCompleted(object sender, MasterProxy.getFatcaDetailsCompletedEventArgs e)
        {
            List<ListContainer> _listcontainer = null;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, out _listcontainer, false, "", ""))
                {
                    // An empty container list leaves the previous record and its texts unchanged.
                    if (_listcontainer.Count > 0)
                    {
                        List<FatcaDetailsSC> _FatcaDetails = DeCompressor.Execute<List<FatcaDetailsSC>>(_listcontainer[0].ListItem, "");
                        // Replacing the DataContext rebinds every field to the loaded record;
                        // later steps change this same object.
                        FatcaDetailsContext = _FatcaDetails[0];

                        ComboBoxSource _AddressType = _static.AddressType;
                        ComboBoxSource _CorpServices = _static.CorpServices;
                        ComboBoxSource _ListedExch = _static.ExchangeName;
                        // Stored numeric codes are turned back into the word values the static
                        // lists use. For example, an AddressTypeCode of "3" or "03" becomes
                        // "Three", and the AddressType entry whose CValueMember is "Three" gives
                        // cAddresstype. Codes outside 1 to 5 become an empty string.
                        string _GetAddressCode = ReturnCodeDesc(_FatcaDetails[0].AddressTypeCode.ToString());
                        string _GetCorpServiceCode = ReturnCodeDesc(_FatcaDetails[0].CorpServicesCode.ToString());

                        var _TempAddress = _AddressType.Where(obj => obj.CValueMember == _GetAddressCode).ToList();
                        var _TempCorpServices = _CorpServices.Where(obj => obj.CValueMember == _GetCorpServiceCode).ToList();
                        // The exchange code is compared as stored, with no translation, because
                        // cbcListedExch_SelectedIndexChanged saves CValueMember directly.
                        var _TempList = _ListedExch.Where(obj => obj.CValueMember == _FatcaDetails[0].cListedExchCode.ToString()).ToList();

                        // Each display field is written only when a matching entry exists; if not,
                        // the field keeps whatever the loaded record held.
                        if (_TempAddress.Count > 0)
                            FatcaDetailsContext.cAddresstype = _TempAddress.FirstOrDefault().DisplayMember.ToString();
                        if (_TempCorpServices.Count > 0)
                            FatcaDetailsContext.cCorposervice = _TempCorpServices.FirstOrDefault().DisplayMember.ToString();
                        if (_TempList.Count > 0)
                            FatcaDetailsContext.cListedExch = _TempList.FirstOrDefault().DisplayMember.ToString();

                        // Only "Updated" leaves the loaded record editable; any other state,
                        // including null, locks it.
                        if (UserAction.CrudState == "Updated")
                            FatcaDetailsContext.IsReadOnly = false;
                        else
                        FatcaDetailsContext.IsReadOnly = true;

                    }
                }
            }


        }

        /// <summary>
        /// Saves the TaxStatusCode of the chosen ClientUccCategoryMasterSC in cFatcaCatCode during
        /// insert or update; an item of any other type is ignored.
        /// </summary>
        private void cbcFatcaCategory_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    ClientUccCategoryMasterSC _Fatcacat = cbcFatcaCategory.SelectedItem as ClientUccCategoryMasterSC;
                    if (_Fatcacat != null)
                        FatcaDetailsContext.cFatcaCatCode = _Fatcacat.TaxStatusCode;
                }
            }
        }
        /// <summary>
        /// Hands popup opening to the shared StaticCollection handler, so these combos behave like
        /// those on other tabs that use it.
        /// </summary>
        private void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            _static.PopupOpened(sender, e);
        }


        /// <summary>
        /// Locks the form by setting the record's IsReadOnly flag; it needs a non-null
        /// FatcaDetailsContext.
        /// </summary>
        public void IsReadOnly()
        {
            FatcaDetailsContext.IsReadOnly = true;
        }

        /// <summary>
        /// Fixed title of this tab.
        /// </summary>
        public string GetTitle()
        {
            return "FATCA Details";
        }

        /// <summary>
        /// Returns null, so the control names no field to focus by default.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return null; }
        }
        public void Dispose()
        {
        }
        public void IntializeCRUD()
        {

        }

        /// <summary>
        /// Turns the word values "One" to "Five" into the codes "01" to "05", for example "Five"
        /// becomes "05". Any other input returns an empty string. ReturnCodeDesc turns these codes
        /// back into words.
        /// </summary>
        public string ReturnCorpServiceCode(string Value)
        {
            string _type = string.Empty;
            switch (Value)
            {
                case "One":
                    _type = "01";
                    break;

                case "Two":
                    _type = "02";
                    break;

                case "Three":
                    _type = "03";
                    break;

                case "Four":
                    _type = "04";
                    break;

                case "Five":
                    _type = "05";
                    break;
            }
            return _type;
        }

        /// <summary>
        /// Turns the word values "One" to "Five" into the one-digit codes "1" to "5"; matching is
        /// exact and case-sensitive, and anything else returns an empty string.
        /// </summary>
        public string ReturnAddressTypeCode(string Value)
        {
            string _type = string.Empty;
            switch (Value)
            {
                case "One":
                    _type = "1";
                    break;

                case "Two":
                    _type = "2";
                    break;

                case "Three":
                    _type = "3";
                    break;

                case "Four":
                    _type = "4";
                    break;

                case "Five":
                    _type = "5";
                    break;
            }
            return _type;
        }
        /// <summary>
        /// Accepts both one-digit and two-digit forms, so codes from ReturnAddressTypeCode and
        /// ReturnCorpServiceCode both convert back. For example, "4" and "04" both give "Four", and
        /// "6" gives an empty string.
        /// </summary>
        public string ReturnCodeDesc(string Value)
        {
            string _type = string.Empty;
            switch (Value)
            {
                case "1":
                case "01":
                    _type = "One";
                    break;

                case "2":
                case "02":
                    _type = "Two";
                    break;

                case "3":
                case "03":
                    _type = "Three";
                    break;

                case "4":
                case "04":
                    _type = "Four";
                    break;

                case "5":
                case "05":
                    _type = "Five";
                    break;
            }
            return _type;
        }

        /// <summary>
        /// Checks the minimum mobile length only when the saved foreign country is "INDIA", ignoring case,
        /// and the box is not empty. Fewer than 10 characters shows a message, with the field
        /// passed to MessageHelper.Show. Longer input is already limited by the mask.
        /// </summary>
        private void nForeignmobile_LostFocus(object sender, RoutedEventArgs e)
        {
            // Runs only during insert or update, and the minimum-length check applies only under
            // the conditions in the summary.
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if(!string.IsNullOrWhiteSpace(nForeignmobile.Text) && string.Equals(FatcaDetailsContext.ForeignCountry, "INDIA", StringComparison.OrdinalIgnoreCase))
                    {
                        string StringMobileNo = Convert.ToString(nForeignmobile.Text);
                        // Length counts characters. With the digit mask in place, a five-digit
                        // entry gives 5, which is below 10 and shows the message.
                        int Length = StringMobileNo.Length;
                        if (Length < 10)
                        {
                            AppControls.MessageHelper.Show("Mobile Number has to be 10 digits in length", "Messagebox",nForeignmobile);
                            return;
                        }
                    }
                    
                }
            }

        }

        /// <summary>
        /// When the saved foreign country is "INDIA", ignoring case, and the box has text, at least
        /// 6 characters are required. An empty box that is not read-only shows its own message for
        /// any country. Neither message appears while _CheckCancel._CancelFlag is set.
        /// </summary>
        private void nForeignpincode_LostFocus(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (!string.IsNullOrWhiteSpace(nForeignpincode.Text) && string.Equals(FatcaDetailsContext.ForeignCountry, "INDIA", StringComparison.OrdinalIgnoreCase) && !_CheckCancel._CancelFlag)
                    {
                        string StringMobileNo = Convert.ToString(nForeignpincode.Text);
                        int Length = StringMobileNo.Length;
                        // For example, a four-digit pincode has length 4, which is below 6, so the
                        // message appears and focus information goes to MessageHelper.Show with
                        // the field.
                        if (Length < 6)
                        {
                            AppControls.MessageHelper.Show("Pincode should be 6 digit", "Messagebox", nForeignpincode);
                            return;
                        }
                    }
                    else if (string.IsNullOrWhiteSpace(nForeignpincode.Text) && !nForeignpincode.IsReadOnly && !_CheckCancel._CancelFlag)
                    {
                        AppControls.MessageHelper.Show("Pincode cannot be left empty", "Message Box", nForeignpincode);
                        return;
                    }
                }
            }
        }

        /// <summary>
        /// Saves the selected country's description, not its code, in cCountryofbirth;
        /// cbcCountryBirth_PopupClosed saves the code in CountryBirthCode.
        /// </summary>
        private void cbcCountryBirth_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null)
                    {
                        // The sender is cast with as to a LookUpEdit; the SelectedItem must be a
                        // getKraCityStateLookupSC for the description to be read.
                        var _temp = (sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit);
                        if (_temp.SelectedItem != null)
                        {
                            FatcaDetailsContext.cCountryofbirth = (_temp.SelectedItem as getKraCityStateLookupSC).Cdescription;
                        }

                    }
                }
            }
        }

        /// <summary>
        /// Reaches the same result as leIDProof1_PopupClosed but starts from the selected row
        /// instead of EditValue. It writes Cidproofcode to IDtype1Code and sets the text to the
        /// matching Cidproofdesc from the control's list.
        /// </summary>
        private void leIDProof1_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {

            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
                    {
                        var _temp = (sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit);
                        string IDProof1 = string.Empty;
                        if (leIDProof1 != null)
                        {
                            if (_temp.SelectedItem != null)
                            {
                                // The sender's SelectedItem is cast with as to getKraIDProofSC, so
                                // the selected row must be of the type FillDetails bound.
                                IDProof1 = (_temp.SelectedItem as getKraIDProofSC).Cidproofcode;
                                FatcaDetailsContext.IDtype1Code = IDProof1;
                                var _itemss = (((DevExpress.Xpf.Editors.LookUpEditBase)(leIDProof1)).ItemsSource as List<getKraIDProofSC>);
                                var _tempss = from j in _itemss where j.Cidproofcode == IDProof1 select j;
                                if (_tempss != null)
                                    leIDProof1.Text = _tempss.FirstOrDefault().Cidproofdesc;
                            }
                        }
                    }
                }
            }


        }

        /// <summary>
        /// Same result as cbcTaxResi1_PopupClosed, starting from the selected country row: Ccountry
        /// goes to Taxresidence1Code and the matching Cdescription becomes the text.
        /// </summary>
        private void cbcTaxResi1_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (FatcaDetailsContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
                {
                    var _temp = (sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit);
                    string TaxResi1 = string.Empty;
                    if (cbcTaxResi1 != null)
                    {
                        if (_temp.SelectedItem != null)
                        {
                            TaxResi1 = (_temp.SelectedItem as getKraCityStateLookupSC).Ccountry;
                            FatcaDetailsContext.Taxresidence1Code = TaxResi1;
                            var _itemss = (((DevExpress.Xpf.Editors.LookUpEditBase)(cbcTaxResi1)).ItemsSource as List<getKraCityStateLookupSC>);
                            var _tempss = from j in _itemss where j.Ccountry == TaxResi1 select j;
                            if (_tempss != null)
                                cbcTaxResi1.Text = _tempss.FirstOrDefault().Cdescription;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same steps as leIDProof1_SelectedIndexChanged, for the second slot, writing IDtype2Code.
        /// </summary>
        private void leIDProof2_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
                    {
                        var _temp = (sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit);
                        string IDProof2 = string.Empty;
                        if (leIDProof2 != null)
                        {
                            if (_temp.SelectedItem != null)
                            {
                                IDProof2 = (_temp.SelectedItem as getKraIDProofSC).Cidproofcode;
                                FatcaDetailsContext.IDtype2Code = IDProof2;
                                var _itemss = (((DevExpress.Xpf.Editors.LookUpEditBase)(leIDProof2)).ItemsSource as List<getKraIDProofSC>);
                                var _tempss = from j in _itemss where j.Cidproofcode == IDProof2 select j;
                                if (_tempss != null)
                                    leIDProof2.Text = _tempss.FirstOrDefault().Cidproofdesc;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same steps as cbcTaxResi1_SelectedIndexChanged, writing Taxresidence2Code.
        /// </summary>
        private void cbcTaxResi2_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (FatcaDetailsContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
                {
                    var _temp = (sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit);
                    string TaxResi2 = string.Empty;
                    if (cbcTaxResi2 != null)
                    {
                        if (_temp.SelectedItem != null)
                        {
                            TaxResi2 = (_temp.SelectedItem as getKraCityStateLookupSC).Ccountry;
                            FatcaDetailsContext.Taxresidence2Code = TaxResi2;
                            var _itemss = (((DevExpress.Xpf.Editors.LookUpEditBase)(cbcTaxResi2)).ItemsSource as List<getKraCityStateLookupSC>);
                            var _tempss = from j in _itemss where j.Ccountry == TaxResi2 select j;
                            if (_tempss != null)
                                cbcTaxResi2.Text = _tempss.FirstOrDefault().Cdescription;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same steps as leIDProof1_SelectedIndexChanged, for the third slot, writing IDtype3Code.
        /// </summary>
        private void leIDProof3_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
                    {
                        var _temp = (sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit);
                        string IDProof3 = string.Empty;
                        if (leIDProof3 != null)
                        {
                            if (_temp.SelectedItem != null)
                            {
                                IDProof3 = (_temp.SelectedItem as getKraIDProofSC).Cidproofcode;
                                FatcaDetailsContext.IDtype3Code = IDProof3;
                                var _itemss = (((DevExpress.Xpf.Editors.LookUpEditBase)(leIDProof3)).ItemsSource as List<getKraIDProofSC>);
                                var _tempss = from j in _itemss where j.Cidproofcode == IDProof3 select j;
                                if (_tempss != null)
                                    leIDProof3.Text = _tempss.FirstOrDefault().Cidproofdesc;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same steps as cbcTaxResi1_SelectedIndexChanged, writing Taxresidence3Code.
        /// </summary>
        private void cbcTaxResi3_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (FatcaDetailsContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
                {
                    var _temp = (sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit);
                    string TaxResi3 = string.Empty;
                    if (cbcTaxResi3 != null)
                    {
                        if (_temp.SelectedItem != null)
                        {
                            TaxResi3 = (_temp.SelectedItem as getKraCityStateLookupSC).Ccountry;
                            FatcaDetailsContext.Taxresidence3Code = TaxResi3;
                            var _itemss = (((DevExpress.Xpf.Editors.LookUpEditBase)(cbcTaxResi3)).ItemsSource as List<getKraCityStateLookupSC>);
                            var _tempss = from j in _itemss where j.Ccountry == TaxResi3 select j;
                            if (_tempss != null)
                                cbcTaxResi3.Text = _tempss.FirstOrDefault().Cdescription;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same steps as leIDProof1_SelectedIndexChanged, for the fourth slot, writing IDtype4Code.
        /// </summary>
        private void leIDProof4_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
                    {
                        var _temp = (sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit);
                        string IDProof4 = string.Empty;
                        if (leIDProof4 != null)
                        {
                            if (_temp.SelectedItem != null)
                            {
                                IDProof4 = (_temp.SelectedItem as getKraIDProofSC).Cidproofcode;
                                FatcaDetailsContext.IDtype4Code = IDProof4;
                                var _itemss = (((DevExpress.Xpf.Editors.LookUpEditBase)(leIDProof4)).ItemsSource as List<getKraIDProofSC>);
                                var _tempss = from j in _itemss where j.Cidproofcode == IDProof4 select j;
                                if (_tempss != null)
                                    leIDProof4.Text = _tempss.FirstOrDefault().Cidproofdesc;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same steps as cbcTaxResi1_SelectedIndexChanged, writing Taxresidence4Code.
        /// </summary>
        private void cbcTaxResi4_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (FatcaDetailsContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
                {
                    var _temp = (sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit);
                    string TaxResi4 = string.Empty;
                    if (cbcTaxResi4 != null)
                    {
                        if (_temp.SelectedItem != null)
                        {
                            TaxResi4 = (_temp.SelectedItem as getKraCityStateLookupSC).Ccountry;
                            FatcaDetailsContext.Taxresidence4Code = TaxResi4;
                            var _itemss = (((DevExpress.Xpf.Editors.LookUpEditBase)(cbcTaxResi4)).ItemsSource as List<getKraCityStateLookupSC>);
                            var _tempss = from j in _itemss where j.Ccountry == TaxResi4 select j;
                            if (_tempss != null)
                                cbcTaxResi4.Text = _tempss.FirstOrDefault().Cdescription;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Stores the selected row's CCode in SourceofwealthCode and shows its CSWealth, found
        /// again in the control's list by that code.
        /// </summary>
        private void leSourceWealth_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (FatcaDetailsContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
                {
                    var _temp = (sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit);
                    string lcSourceWealthCode = string.Empty;
                    if (leSourceWealth != null)
                    {
                        if (_temp.SelectedItem != null)
                        {
                            lcSourceWealthCode = (_temp.SelectedItem as getSourceWealthSC).CCode;
                            FatcaDetailsContext.SourceofwealthCode = lcSourceWealthCode;
                            var _itemss = (((DevExpress.Xpf.Editors.LookUpEditBase)(leSourceWealth)).ItemsSource as List<getSourceWealthSC>);
                            var _tempss = from j in _itemss where j.CCode == lcSourceWealthCode select j;
                            if (_tempss != null)
                                leSourceWealth.Text = _tempss.FirstOrDefault().CSWealth;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Stores the selected row's CTaxCode in cTaxexemptcode and shows the CTaxDescription of
        /// the row found by that code.
        /// </summary>
        private void leTaxExmptCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (FatcaDetailsContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
                {
                    var _temp = (sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit);
                    string lcTaxExmptCode = string.Empty;
                    if (leTaxExmptCode != null)
                    {
                        if (_temp.SelectedItem != null)
                        {
                            lcTaxExmptCode = (_temp.SelectedItem as getTaxExemptionSC).CTaxCode;
                            FatcaDetailsContext.cTaxexemptcode = lcTaxExmptCode;
                            var _itemss = (((DevExpress.Xpf.Editors.LookUpEditBase)(leTaxExmptCode)).ItemsSource as List<getTaxExemptionSC>);
                            var _tempss = from j in _itemss where j.CTaxCode == lcTaxExmptCode select j;

                            leTaxExmptCode.Text = _tempss.FirstOrDefault().CTaxDescription;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Turns the displayed address type text into its digit code, for example "Business"
        /// becomes "3". Text not in ReturnNumAddressCode gives an empty string, and that empty
        /// string is stored. This handler and cbcAddressType_PopupClosed both write
        /// AddressTypeCode, so whichever runs last decides the value.
        /// </summary>
        private void cbcAddressType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null)
                    {
                        FatcaDetailsContext.AddressTypeCode = ReturnNumAddressCode(cbcAddressType.Text);
                    }
                }
            }
        }
        /// <summary>
        /// Turns the displayed corporate service text into its two-digit code through
        /// ReturnNumCorpCode; text not in that table stores an empty string.
        /// </summary>
        private void cbcCorpService_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null)
                    {
                        FatcaDetailsContext.CorpServicesCode = ReturnNumCorpCode(cbcCorpService.Text);
                    }
                }
            }
        }

        /// <summary>
        /// Stores the selected entry's CValueMember directly, the same key the record loader
        /// matches against ExchangeName; the selected item must be a ComboBoxData for the cast to
        /// succeed.
        /// </summary>
        private void cbcListedExch_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null)
                    {
                        if (cbcListedExch.SelectedItem != null)
                        {
                            FatcaDetailsContext.cListedExchCode = ((ComboBoxData)cbcListedExch.SelectedItem).CValueMember;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Exact, case-sensitive table from address type display text to a digit, for example
        /// "Registered Office" becomes "4"; any other text returns an empty string.
        /// </summary>
        public string ReturnNumAddressCode(string Value)
        {
            string _type = string.Empty;
            switch (Value)
            {
                case "Residential or Business":
                    _type = "1";
                    break;

                case "Residential":
                    _type = "2";
                    break;

                case "Business":
                    _type = "3";
                    break;

                case "Registered Office":
                    _type = "4";
                    break;

                case "Unspecified":
                    _type = "5";
                    break;
            }
            return _type;
        }

        /// <summary>
        /// Exact table from corporate service display text to a two-digit code, for example "Money
        /// laundering / Pawning" becomes "03". A single space maps to "04", and any other text
        /// returns an empty string.
        /// </summary>
        public string ReturnNumCorpCode(string Value)
        {
            string _type = string.Empty;
            switch (Value)
            {
                case "Foreign Exchange / Money Changer Services":
                    _type = "01";
                    break;

                case "Gaming / Gambling / Lottery Services":
                    _type = "02";
                    break;

                case "Money laundering / Pawning":
                    _type = "03";
                    break;

                case " ":
                    _type = "04";
                    break;
            }
            return _type;
        }
        #endregion
    }
}
