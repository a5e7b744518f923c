/*
 * Code-behind for a client-master tab that edits one FatcaDetailsSC record, held as the
 * DataContext of LayoutRoot. The lookup lists for its editors come from a single asynchronous
 * getMasterDetails call. Its result is decompressed into a list of containers, and each editor
 * takes the container at a fixed index. The record itself arrives through getFatcaDetails, which
 * getRecord starts. Most editor handlers first check the shared UserAction.CrudState and write
 * only when it reads "Inserted" or "Updated". They copy the picked code into the record and put
 * the matching description back into the editor's text. The host calls AddClick to switch modes,
 * getRecord to load and Dispose to detach handlers and release controls and lists.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Data;
using AppControls;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Charts;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Filtering;
using DevExpress.Xpf.Editors.Popups;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors.Settings.Extension;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Editors.Validation.Native;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.LayoutControl;
using FenraTo.MasterProxy;
using FenraTo.ClientMaster.Helper;
using System.Runtime.Serialization;
using System.ServiceModel;
using TalteTra;
using Model;

namespace FenraTo.ClientMaster
{
    [DataContract]
    public partial class FatcaDetails : BaseControl, IBaseControl
    {
        #region Public Properties
        
        /// <summary>
        /// Reads and writes pass straight through LayoutRoot.DataContext, with no backing field, so
        /// assigning a new record rebinds every editor under LayoutRoot at once. The getter casts,
        /// so the DataContext must hold a FatcaDetailsSC or null. It also depends on LayoutRoot
        /// existing, which holds only between InitializeComponent and Dispose.
        /// </summary>
        public Model.FatcaDetailsSC FatcaDetailsContext
        {
            get { return (Model.FatcaDetailsSC)LayoutRoot.DataContext; }
            set { LayoutRoot.DataContext = value; }
        }
                   
        #endregion 

        #region Instantiate Objects
        
        private App app = (App)Application.Current;

        /// <summary>
        /// Client for the latest service request. FillDetails and getRecord each replace it with a
        /// newly created client. Dispose aborts only the client held here and detaches both
        /// completion handlers from it.
        /// </summary>
        private MasterServiceClient _MasterProxy = null;

        /// <summary>
        /// Source of the fixed lists AddressType, CorpServices and ExchangeName, whose items expose
        /// CValueMember and DisplayMember. It also handles the shared PopupOpened event. Dispose
        /// sets it to null.
        /// </summary>
        private StaticCollection _static = new StaticCollection();

        /// <summary>
        /// Full city list from container 27. The state handler and the India branch of the country
        /// handler filter it by state name to rebuild the city combo.
        /// </summary>
        List<Model.getCityStateLookupSC> _cityper = new List<Model.getCityStateLookupSC>();

        /// <summary>
        /// State list from container 36. The country handler filters it by Ccountry to rebuild the
        /// state combo when the foreign country is India.
        /// </summary>
        List<Model.getCityStateLookupSC> _citystate = new List<Model.getCityStateLookupSC>();

        #endregion 

        #region Constructor

        /// <summary>
        /// Builds the editors and starts with an empty record, so handlers that test the context
        /// find one that is not null. Lookups load here only when CrudState is null. In any other
        /// state, AddClick loads them later if leIDProof1 still has no items.
        /// </summary>
        public FatcaDetails()
        {
            // Must run before the record is assigned, because the FatcaDetailsContext setter goes
            // through LayoutRoot, which this call creates.
            InitializeComponent();

            FatcaDetailsContext = new Model.FatcaDetailsSC();
            if(UserAction.CrudState == null)
               FillDetails();
        }

        /// <summary>
        /// Creates a fresh client, subscribes the completion handler and starts the request without
        /// waiting. The lookups are bound only when the reply reaches
        /// _MasterProxy_getMasterDetailsCompleted. A second call builds another client and
        /// subscribes again on that new client.
        /// </summary>
        public void FillDetails()
        {
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getMasterDetailsCompleted += new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
            // The argument 38 goes to the service unchanged. The completion handler relies on the
            // reply having containers at indices 24, 27, 33, 34, 35 and 36.
            _MasterProxy.getMasterDetailsAsync(38);
        }

        /// <summary>
        /// Clears the loading flag first, so the busy state ends even when the reply fails. Binding
        /// happens only if ErrorHandle accepts e.Error and Execute decompresses e.Result into
        /// ListCon. Execute is then called separately for every editor that needs a list. On
        /// failure nothing is bound, every lookup keeps a null ItemsSource, and a later AddClick
        /// takes that as the signal to call FillDetails again.
        /// </summary>
        private void _MasterProxy_getMasterDetailsCompleted(object sender, getMasterDetailsCompletedEventArgs e)
        {
            // Filled through the out parameter of Execute. Because it sits behind && in the next
            // test, it is read only when decompression succeeded.
            List<ListContainer> ListCon = null;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out ListCon))
            {                                
                //ID Proof
                leIDProof1.ItemsSource = DeCompressor.Execute<List<Model.getKraIDProofSC>>(ListCon[24].ListItem);
                // The editor shows Cidproofdesc and stores Cidproofcode. The popup and selection
                // handlers later match against Cidproofcode to put the description back as text.
                leIDProof1.DisplayMember = "Cidproofdesc";
                leIDProof1.ValueMember = "Cidproofcode";

                //ID Proof 2
                leIDProof2.ItemsSource = DeCompressor.Execute<List<Model.getKraIDProofSC>>(ListCon[24].ListItem);
                leIDProof2.DisplayMember = "Cidproofdesc";
                leIDProof2.ValueMember = "Cidproofcode";

                //ID Proof 3
                leIDProof3.ItemsSource = DeCompressor.Execute<List<Model.getKraIDProofSC>>(ListCon[24].ListItem);
                leIDProof3.DisplayMember = "Cidproofdesc";
                leIDProof3.ValueMember = "Cidproofcode";

                //ID Proof 4
                leIDProof4.ItemsSource = DeCompressor.Execute<List<Model.getKraIDProofSC>>(ListCon[24].ListItem);
                leIDProof4.DisplayMember = "Cidproofdesc";
                leIDProof4.ValueMember = "Cidproofcode";

                //Country of Birth
                cbcCountryBirth.ItemsSource = DeCompressor.Execute<List<Model.getKraCityStateLookupSC>>(ListCon[33].ListItem);
                cbcCountryBirth.ValueMember = "Ccountry";
                cbcCountryBirth.DisplayMember = "Cdescription";

                //Tax Resident 1
                cbcTaxResi1.ItemsSource = DeCompressor.Execute<List<Model.getKraCityStateLookupSC>>(ListCon[33].ListItem);
                cbcTaxResi1.ValueMember = "Ccountry";
                cbcTaxResi1.DisplayMember = "Cdescription";
                
                //Tax Resident 2
                cbcTaxResi2.ItemsSource = DeCompressor.Execute<List<Model.getKraCityStateLookupSC>>(ListCon[33].ListItem);
                cbcTaxResi2.ValueMember = "Ccountry";
                cbcTaxResi2.DisplayMember = "Cdescription";

                //Tax Resident 3
                cbcTaxResi3.ItemsSource = DeCompressor.Execute<List<Model.getKraCityStateLookupSC>>(ListCon[33].ListItem);
                cbcTaxResi3.ValueMember = "Ccountry";
                cbcTaxResi3.DisplayMember = "Cdescription";
                
                //Tax Resident 4
                cbcTaxResi4.ItemsSource = DeCompressor.Execute<List<Model.getKraCityStateLookupSC>>(ListCon[33].ListItem);
                cbcTaxResi4.ValueMember = "Ccountry";
                cbcTaxResi4.DisplayMember = "Cdescription";

                //Source Of Wealth 
                leSourceWealth.ItemsSource = DeCompressor.Execute<List<Model.getSourceWealthSC>>(ListCon[34].ListItem);
                leSourceWealth.DisplayMember = "CSWealth";
                leSourceWealth.ValueMember = "CCode";

                //Tax Exempt Code
                leTaxExmptCode.ItemsSource = DeCompressor.Execute<List<Model.getTaxExemptionSC>>(ListCon[35].ListItem);
                leTaxExmptCode.DisplayMember = "CTaxDescription";
                leTaxExmptCode.ValueMember = "CTaxCode";

                //Country foreign address
                cbcForeignCountry.ItemsSource = DeCompressor.Execute<List<Model.getKraCityStateLookupSC>>(ListCon[33].ListItem);
                cbcForeignCountry.ValueMember = "Ccountry";
                cbcForeignCountry.DisplayMember = "Cdescription";

                // Presets the foreign country text before the state and city combos are bound. The
                // country handler compares the selected Ccountry with "India" to choose between
                // combos and free-text fields.
                cbcForeignCountry.Text = "India";

                // For states the shown and stored member are both Cstate. The country handler
                // later replaces this ItemsSource with a filtered list.
                cbcForeignState.ItemsSource = DeCompressor.Execute<List<Model.getCityStateLookupSC>>(ListCon[36].ListItem);
                cbcForeignState.ValueMember = "Cstate";
                cbcForeignState.DisplayMember = "Cstate";

                // A separate list kept for filtering. Changing the combo's ItemsSource later
                // leaves this field as it was.
                _citystate = DeCompressor.Execute<List<Model.getCityStateLookupSC>>(ListCon[36].ListItem);

                // Cities are shown and stored by Ccity. The state handler swaps in a filtered list
                // whenever the state changes.
                cbcForeignCity.ItemsSource = DeCompressor.Execute<List<Model.getCityStateLookupSC>>(ListCon[27].ListItem);
                cbcForeignCity.ValueMember = "Ccity";
                cbcForeignCity.DisplayMember = "Ccity";

                _cityper = DeCompressor.Execute<List<Model.getCityStateLookupSC>>(ListCon[27].ListItem);

                // AddClick and the flag selection handler can unlock this field again. This line
                // only sets its state once the lookups have arrived.
                txtGIINno.IsReadOnly = true; // auto generated on admin, hence field not editable.
            }
        }

        #endregion

        #region Control and Form Default Events

        /// <summary>
        /// Wired to the foreign country editor's EditValueChanged, and active only while inserting
        /// or updating. For India it narrows the states to that country and selects the first one,
        /// then narrows the cities to that state and selects the first city. It shows the combos
        /// and limits the mobile number to 10 digits. For any other country it shows free-text
        /// state and city fields, clears them and allows up to 12 digits. With no selected item
        /// nothing changes.
        /// </summary>
        private void cbcCountry_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                // Nearly every handler here uses this gate. Any CrudState other than "Inserted" or
                // "Updated", such as plain viewing, leaves the record and the editors untouched.
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    //Country - city, pincode, state logic

                    Model.getKraCityStateLookupSC _objCountry = cbcForeignCountry.SelectedItem as Model.getKraCityStateLookupSC;
                    
                    if (_objCountry != null)
                    {
                        // An exact, case-sensitive match on the country code. The mobile and
                        // pincode checks instead compare the record's ForeignCountry with "INDIA"
                        // ignoring case.
                        if (_objCountry.Ccountry == "India")
                        {
                            var _cityqry = _citystate.Where(i => i.Ccountry == _objCountry.Ccountry);

                            List<Model.getCityStateLookupSC> _data1 = new List<Model.getCityStateLookupSC>();
                            
                            // ToList already returns a List, so the as-cast yields the same list
                            // and AddRange receives the filtered rows.
                            _data1.AddRange(_cityqry.ToList() as List<Model.getCityStateLookupSC>);

                            cbcForeignState.ItemsSource = _data1;
                            // Selecting index 0 changes what the state combo's Text shows. The
                            // city filter below reads that Text, so these lines must stay in this
                            // order or the cities would be filtered by the previously shown state.
                            cbcForeignState.SelectedIndex = 0;
                            
                            // Compares the city rows' Cstate with the state text exactly. For
                            // example, if the first Indian state shown is "KERALA", only cities
                            // whose Cstate is "KERALA" remain.
                            var _qry = _cityper.Where(i => i.Cstate == cbcForeignState.Text);

                            List<Model.getCityStateLookupSC> _data2 = new List<Model.getCityStateLookupSC>();

                            _data2.AddRange(_qry.ToList() as List<Model.getCityStateLookupSC>);

                            cbcForeignCity.ItemsSource = _data2;
                            // Selects the first matching city, so the city never belongs to a
                            // state other than the one now shown.
                            cbcForeignCity.SelectedIndex = 0;

                            lytForeignCitycmb.Visibility = Visibility.Visible;
                            lytCitytxt.Visibility = Visibility.Collapsed;
                            lytForeignStatecmb.Visibility = Visibility.Visible;
                            lytForeignStatetxt.Visibility = Visibility.Collapsed;

                            // The 10-digit cap matches the mobile LostFocus check, which warns
                            // below 10 digits for India. The RegEx mask accepts only 0 to 10
                            // digits.
                            this.nForeignmobile.MaxLength = 10;
                            this.nForeignmobile.Mask = "\\d{0,10}";
                            this.nForeignmobile.MaskType = MaskType.RegEx;
                        }
                        else
                        {
                            // Combos give way to text boxes, because the lookup lists only come
                            // filtered for India in this handler.
                            lytForeignCitycmb.Visibility = Visibility.Collapsed;
                            lytCitytxt.Visibility = Visibility.Visible;
                            
                            // Clearing the free-text city and state drops values typed for a
                            // previous country.
                            txtForeignCity.Text = string.Empty;
                            
                            lytForeignStatecmb.Visibility = Visibility.Collapsed;
                            lytForeignStatetxt.Visibility = Visibility.Visible;

                            txtForeignState.Text = string.Empty;

                            // Outside India the mask allows up to 12 digits, and the mobile check
                            // does not apply.
                            this.nForeignmobile.MaxLength = 12;
                            this.nForeignmobile.Mask = "\\d{0,12}";
                            this.nForeignmobile.MaskType = MaskType.RegEx;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Wired to the foreign state editor, and active only while inserting or updating. It
        /// rebuilds the city list for the selected state and selects its first city.
        /// </summary>
        private void cbcState_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    //Country - city, pincode, state logic

                    Model.getCityStateLookupSC _objState = cbcForeignState.SelectedItem as Model.getCityStateLookupSC;

                    if (_objState != null)
                    {
                        // Only the selected state is upper-cased and trimmed; the city rows'
                        // Cstate is compared as stored. For example, a state "Kerala " becomes
                        // "KERALA" and matches only rows whose Cstate is exactly "KERALA".
                        // Distinct then uses the default equality of getCityStateLookupSC.
                        var _qry = _cityper.Where(i => i.Cstate == _objState.Cstate.ToString().ToUpper().Trim()).Distinct();
                        
                        List<Model.getCityStateLookupSC> _data2 = new List<Model.getCityStateLookupSC>();
                        
                        _data2.AddRange(_qry.ToList() as List<Model.getCityStateLookupSC>);

                        cbcForeignCity.ItemsSource = _data2;
                        // Selecting the first city keeps the city consistent with the newly chosen
                        // state.
                        cbcForeignCity.SelectedIndex = 0;
                    }
                }
            }
        }

        /// <summary>
        /// When the first ID-proof popup closes with a value while inserting or updating, the value
        /// goes into IDtype1Code, and a whitespace value becomes an empty string. The editor's Text
        /// is then set to the description of the item whose Cidproofcode equals that value. For
        /// example, an EditValue "X1" stores "X1" and shows the description of the row with code
        /// "X1".
        /// </summary>
        private void leIDProof1_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null && e.EditValue != null)
                    {
                        FatcaDetailsContext.IDtype1Code = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;

                        if (leIDProof1 != null)
                        {
                            // The as-cast depends on ItemsSource still being the
                            // List<getKraIDProofSC> set by the master-details handler.
                            var _data = leIDProof1.ItemsSource as List<Model.getKraIDProofSC>;
                            var _qry = (from j in _data
                                        where j.Cidproofcode == e.EditValue.ToString()
                                        select j);

                            if (_qry != null)
                                leIDProof1.Text = _qry.FirstOrDefault().Cidproofdesc;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same steps as the first ID-proof popup handler, but the value goes to IDtype2Code and
        /// the text of the second ID-proof editor.
        /// </summary>
        private void leIDProof2_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null && e.EditValue != null)
                    {
                        FatcaDetailsContext.IDtype2Code = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;

                        if (leIDProof2 != null)
                        {
                            var _data = leIDProof2.ItemsSource as List<Model.getKraIDProofSC>;
                            var _qry = (from j in _data
                                        where j.Cidproofcode == e.EditValue.ToString()
                                        select j);

                            if (_qry != null)
                                leIDProof2.Text = _qry.FirstOrDefault().Cidproofdesc;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same pattern for the third proof: the code goes to IDtype3Code and the description comes
        /// from leIDProof3's own list.
        /// </summary>
        private void leIDProof3_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null && e.EditValue != null)
                    {
                        FatcaDetailsContext.IDtype3Code = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        
                        if (leIDProof3 != null)
                        {
                            var _data = leIDProof3.ItemsSource as List<Model.getKraIDProofSC>;
                            var _qry = (from j in _data
                                        where j.Cidproofcode == e.EditValue.ToString()
                                        select j);

                            if (_qry != null)
                                leIDProof3.Text = _qry.FirstOrDefault().Cidproofdesc;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same pattern for the fourth proof, writing IDtype4Code.
        /// </summary>
        private void leIDProof4_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null && e.EditValue != null)
                    {
                        FatcaDetailsContext.IDtype4Code = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        
                        if (leIDProof4 != null)
                        {
                            var _data = leIDProof4.ItemsSource as List<Model.getKraIDProofSC>;
                            var _qry = (from j in _data
                                        where j.Cidproofcode == e.EditValue.ToString()
                                        select j);

                            if (_qry != null)
                                leIDProof4.Text = _qry.FirstOrDefault().Cidproofdesc;
                        }
                    }
                }
            }
        }
                        
        /// <summary>
        /// Stores the closed popup's value as SourceofwealthCode, with blanks becoming empty. It
        /// then shows the CSWealth of the row whose CCode matches.
        /// </summary>
        private void leSourceWealth_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null && e.EditValue != null)
                    {
                        FatcaDetailsContext.SourceofwealthCode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;

                        if (leSourceWealth != null)
                        {
                            var _data = leSourceWealth.ItemsSource as List<Model.getSourceWealthSC>;
                            var _qry = (from j in _data
                                        where j.CCode == e.EditValue.ToString()
                                        select j);

                            if (_qry != null)
                                leSourceWealth.Text = _qry.FirstOrDefault().CSWealth;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Stores the country code from the first tax-residence popup as Taxresidence1Code. It then
        /// writes that country's Cdescription back as the editor text.
        /// </summary>
        private void cbcTaxResi1_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null && e.EditValue != null)
                    {
                        FatcaDetailsContext.Taxresidence1Code = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;

                        if (cbcTaxResi1 != null)
                        {
                            var _data = cbcTaxResi1.ItemsSource as List<Model.getKraCityStateLookupSC>;
                            var _qry = (from j in _data
                                        where j.Ccountry == e.EditValue.ToString()
                                        select j);

                            if (_qry != null)
                                cbcTaxResi1.Text = _qry.FirstOrDefault().Cdescription;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same as the first tax residence, for Taxresidence2Code and cbcTaxResi2.
        /// </summary>
        private void cbcTaxResi2_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null && e.EditValue != null)
                    {
                        FatcaDetailsContext.Taxresidence2Code = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;

                        if (cbcTaxResi2 != null)
                        {
                            var _data = cbcTaxResi2.ItemsSource as List<Model.getKraCityStateLookupSC>;
                            var _qry = (from j in _data
                                        where j.Ccountry == e.EditValue.ToString()
                                        select j);

                            if (_qry != null)
                                cbcTaxResi2.Text = _qry.FirstOrDefault().Cdescription;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same as the first tax residence, for Taxresidence3Code and cbcTaxResi3.
        /// </summary>
        private void cbcTaxResi3_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null && e.EditValue != null)
                    {
                        FatcaDetailsContext.Taxresidence3Code = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;

                        if (cbcTaxResi3 != null)
                        {
                            var _data = cbcTaxResi3.ItemsSource as List<Model.getKraCityStateLookupSC>;
                            var _qry = (from j in _data
                                        where j.Ccountry == e.EditValue.ToString()
                                        select j);

                            if (_qry != null)
                                cbcTaxResi3.Text = _qry.FirstOrDefault().Cdescription;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same as the first tax residence, for Taxresidence4Code and cbcTaxResi4.
        /// </summary>
        private void cbcTaxResi4_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null && e.EditValue != null)
                    {
                        FatcaDetailsContext.Taxresidence4Code = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        
                        if (cbcTaxResi4 != null)
                        {
                            var _data = cbcTaxResi4.ItemsSource as List<Model.getKraCityStateLookupSC>;
                            var _qry = (from j in _data
                                        where j.Ccountry == e.EditValue.ToString()
                                        select j);

                            if (_qry != null)
                                cbcTaxResi4.Text = _qry.FirstOrDefault().Cdescription;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Stores the exemption code as cTaxexemptcode and shows the CTaxDescription of the row
        /// with the same CTaxCode.
        /// </summary>
        private void leTaxExmptCode_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null && e.EditValue != null)
                    {
                        FatcaDetailsContext.cTaxexemptcode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;

                        if (leTaxExmptCode != null)
                        {
                            var _data = leTaxExmptCode.ItemsSource as List<Model.getTaxExemptionSC>;
                            var _qry = (from j in _data
                                        where j.CTaxCode == e.EditValue.ToString()
                                        select j);

                            leTaxExmptCode.Text = _qry.FirstOrDefault().CTaxDescription;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Unlike the service lookups, the exchange list comes from _static.ExchangeName. The code
        /// is stored as it is, and the text becomes the DisplayMember of the entry whose
        /// CValueMember equals it.
        /// </summary>
        private void cbcListedExch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null && e.EditValue != null)
                    {
                        FatcaDetailsContext.cListedExchCode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;

                        var _data = _static.ExchangeName;
                        var _qry = (from i in _data
                                    where i.CValueMember == e.EditValue.ToString()
                                    select i);

                        if (_qry != null)
                            cbcListedExch.Text = _qry.FirstOrDefault().DisplayMember;
                    }
                }
            }
        }

        /// <summary>
        /// The same edit value is both translated by ReturnAddressTypeCode and matched against
        /// CValueMember. So the AddressType value members are expected in the word form "One" to
        /// "Five". For example, "Three" stores AddressTypeCode "3", and any other word stores an
        /// empty string.
        /// </summary>
        private void cbcAddressType_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null && e.EditValue != null)
                    {
                        FatcaDetailsContext.AddressTypeCode = ReturnAddressTypeCode(e.EditValue.ToString());

                        var _data = _static.AddressType;
                        var _qry = (from i in _data
                                    where i.CValueMember == e.EditValue.ToString()
                                    select i);

                        if (_qry != null)
                            cbcAddressType.Text = _qry.FirstOrDefault().DisplayMember;
                    }
                }
            }
        }

        /// <summary>
        /// Only the code is stored here. The country's description is written by
        /// cbcCountryBirth_SelectedIndexChanged into cCountryofbirth.
        /// </summary>
        private void cbcCountryBirth_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null && e.EditValue != null)
                    {
                        FatcaDetailsContext.CountryBirthCode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                    }
                }
            }
        }

        /// <summary>
        /// Corporate service words become two-digit codes, whereas address types become one digit.
        /// For example, "Two" stores CorpServicesCode "02".
        /// </summary>
        private void cbcCorpService_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null && e.EditValue != null)
                    {
                        FatcaDetailsContext.CorpServicesCode = ReturnCorpServiceCode(e.EditValue.ToString());

                        var _data = _static.CorpServices;
                        var _qry = (from i in _data
                                    where i.CValueMember == e.EditValue.ToString()
                                    select i);

                        if (_qry != null)
                            cbcCorpService.Text = _qry.FirstOrDefault().DisplayMember;
                    }
                }
            }
        }

        /// <summary>
        /// Only the flag value is stored here. Whether the GIIN field can be edited is decided in
        /// cbcFIIFlag_SelectedIndexChanged, AddClick and the master-details handler.
        /// </summary>
        private void cbcFIIFlag_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null && e.EditValue != null)
                    {
                        FatcaDetailsContext.cFFIFEflag = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                    }
                }
            }
        }
        
        /// <summary>
        /// Stores the popup's edit value as cGIINno, with a blank value becoming an empty string.
        /// </summary>
        private void cbcGIINno_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null && e.EditValue != null)
                    {
                        FatcaDetailsContext.cGIINno = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                    }
                }
            }
        }

        /// <summary>
        /// Locks the GIIN text field when the record's cFFIFEflag is exactly "NA" and unlocks it
        /// for any other value, including empty. It reads the flag from the record, not from the
        /// editor. The result therefore depends on the record already holding the new flag when
        /// this runs.
        /// </summary>
        private void cbcFIIFlag_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null)
                    {
                        if(FatcaDetailsContext.cFFIFEflag == "NA")
                           txtGIINno.IsReadOnly = true;
                        else
                           txtGIINno.IsReadOnly = false; 
                    }
                }
            }
        }

        #endregion

        #region Interface Methods

        /// <summary>
        /// Inside this method the string parameter hides the UserAction type, so every UserAction
        /// here refers to the argument. If no lookups have been bound yet and the action is
        /// "Inserted" or "Updated", the lookups are requested first. The first character then
        /// selects insert or update handling, and any other character changes nothing. The argument
        /// must be at least one character long, since Substring(0, 1) throws on an empty string.
        /// </summary>
        public void AddClick(string UserAction)
        {
            //To fill lookup incase if it's not done
            if(leIDProof1.ItemsSource == null && UserAction != null && (UserAction == "Inserted" || UserAction == "Updated"))
               FillDetails();

            // Only the first letter counts, so "I" alone behaves like "Inserted".
            if (UserAction.Substring(0, 1) == "I")
            {
                // A blank record is created only when the tab container is not active and there is
                // no record yet. With an active tab the current record is kept as it is.
                if(!_TabContainer.TabActive)
                 if (FatcaDetailsContext == null)
                    FatcaDetailsContext = new Model.FatcaDetailsSC();
                
                FatcaDetailsContext.IsReadOnly = false;
                
                // For a new record the GIIN field is editable whatever the flag says. Update mode,
                // below, decides by the flag instead.
                txtGIINno.IsReadOnly = false; 
            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                // Update mode unlocks the record. The GIIN field follows the same "NA" rule as the
                // flag selection handler.
                FatcaDetailsContext.IsReadOnly = false;
                
                if (FatcaDetailsContext.cFFIFEflag == "NA")
                    txtGIINno.IsReadOnly = true;
                else
                    txtGIINno.IsReadOnly = false; 
            }
        }

        /// <summary>
        /// A null or empty client code does nothing and keeps the current record. Otherwise the
        /// busy state is shown only when the tab container is not active. The form switches to a
        /// blank record and a new client requests the row; the constant "FatcaTab" is passed to the
        /// service unchanged.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
            if (!string.IsNullOrEmpty(Clientcode))
            {
                if (!_TabContainer.TabActive)
                    IsLoading = true;

                // The blank record stays on screen while the request runs, and it remains if the
                // reply has no rows.
                FatcaDetailsContext = new Model.FatcaDetailsSC();

                _MasterProxy = ServiceFactory.CreateMasterClient();

                _MasterProxy.getFatcaDetailsCompleted += new EventHandler<FenraTo.MasterProxy.getFatcaDetailsCompletedEventArgs>(_MasterProxy_getFatcaDetailsCompleted);

                _MasterProxy.getFatcaDetailsAsync(RecordNo, Clientcode, "FatcaTab");
            }
        }

        /// <summary>
        /// Clears the loading flag and then decompresses the reply. It reads only container 0 and
        /// only its first FatcaDetailsSC, which becomes the bound record. Stored codes are turned
        /// into display texts. For example, AddressTypeCode "03" goes through ReturnCodeDesc to
        /// "Three", which is matched to the AddressType entry with that CValueMember, and its
        /// DisplayMember fills cAddresstype. Finally the record is locked unless the state is
        /// "Updated".
        /// </summary>
        void _MasterProxy_getFatcaDetailsCompleted(object sender, FenraTo.MasterProxy.getFatcaDetailsCompletedEventArgs e)
        {
            List<ListContainer> ListCon = null;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out ListCon))
            {
                // An empty container list leaves the blank record that getRecord put in place.
                if(ListCon != null && ListCon.Count > 0)
                {
                    var _AddressType = _static.AddressType;
                    var _CorpServices = _static.CorpServices;
                    var _ListedExch   = _static.ExchangeName;
                    
                    var _FatcaDetails = DeCompressor.Execute<List<Model.FatcaDetailsSC>>(ListCon[0].ListItem);
                    
                    if (_FatcaDetails != null && _FatcaDetails.Count > 0)
                    {
                        FatcaDetailsContext = _FatcaDetails[0];

                        // Address and corporate codes go through ReturnCodeDesc because the static
                        // lists hold them in word form. The exchange code below is matched as
                        // stored, without translation.
                        string _GetAddressCode = ReturnCodeDesc(_FatcaDetails[0].AddressTypeCode.ToString());
                        string _GetCorpServiceCode = ReturnCodeDesc(_FatcaDetails[0].CorpServicesCode.ToString());

                        var _qryAddtype = _AddressType.Where(obj => obj.CValueMember == _GetAddressCode).ToList();
                        var _qryCorpService = _CorpServices.Where(obj => obj.CValueMember == _GetCorpServiceCode).ToList();
                        var _qryListExch = _ListedExch.Where(obj => obj.CValueMember == _FatcaDetails[0].cListedExchCode.ToString()).ToList();
                        
                        // Each display text is filled only when a match exists. Otherwise the
                        // value from the service stays in the record.
                        if (_qryAddtype.Count > 0)
                            FatcaDetailsContext.cAddresstype = _qryAddtype.FirstOrDefault().DisplayMember.ToString();

                        if (_qryCorpService.Count > 0)
                            FatcaDetailsContext.cCorposervice = _qryCorpService.FirstOrDefault().DisplayMember.ToString();

                        if (_qryListExch.Count > 0)
                            FatcaDetailsContext.cListedExch = _qryListExch.FirstOrDefault().DisplayMember.ToString();                        

                        // Only "Updated" leaves a loaded record editable. Every other state,
                        // "Inserted" included, locks it.
                        if (UserAction.CrudState == "Updated")
                            FatcaDetailsContext.IsReadOnly = false;
                        else
                        {
                            FatcaDetailsContext.IsReadOnly = true;
                        }
                    }                    
                }
            }
        }

        /// <summary>
        /// Copies the TaxStatusCode of the selected category item into cFatcaCatCode while
        /// inserting or updating. If the selection is not a ClientUccCategoryMasterSC, nothing is
        /// written.
        /// </summary>
        private void cbcFatcaCategory_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    Model.ClientUccCategoryMasterSC _obj = cbcFatcaCategory.SelectedItem as Model.ClientUccCategoryMasterSC;

                    if (_obj != null)
                        FatcaDetailsContext.cFatcaCatCode = _obj.TaxStatusCode;
                }
            }
        }

        /// <summary>
        /// One shared handler for many lookups' PopupOpened event, as the detach list in Dispose
        /// shows. It forwards to StaticCollection.PopupOpened.
        /// </summary>
        private void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            _static.PopupOpened(sender, e);
        }
        
        /// <summary>
        /// Lets the host lock the current record. It assumes a record is bound.
        /// </summary>
        public void IsReadOnly()
        {
            FatcaDetailsContext.IsReadOnly = true;
        }
       
        #endregion 

        /// <summary>
        /// Maps the words "One" to "Five" to "01" to "05". Any other text, and any difference in
        /// case, gives an empty string. ReturnCodeDesc reverses it, since it accepts the
        /// zero-padded forms.
        /// </summary>
        public string ReturnCorpServiceCode(string Value)
        {
            //Corporate services

            string _retval = string.Empty;

            switch (Value)
            {
                case "One":
                    _retval = "01";
                    break;
                case "Two":
                    _retval = "02";
                    break;
                case "Three":
                    _retval = "03";
                    break;
                case "Four":
                    _retval = "04";
                    break;
                case "Five":
                    _retval = "05";
                    break;
            }

            return _retval;
        }
                
        /// <summary>
        /// Maps the words "One" to "Five" to the single digits "1" to "5"; anything else gives an
        /// empty string.
        /// </summary>
        public string ReturnAddressTypeCode(string Value)
        {
            //Address Type

            string _retval = string.Empty;

            switch (Value)
            {
                case "One":
                    _retval = "1";
                    break;
                case "Two":
                    _retval = "2";
                    break;
                case "Three":
                    _retval = "3";
                    break;
                case "Four":
                    _retval = "4";
                    break;
                case "Five":
                    _retval = "5";
                    break;
            }

            return _retval;
        }

        /// <summary>
        /// Accepts both the one-digit and the zero-padded form, so it decodes values from either
        /// encoder. For example, "4" and "04" both give "Four". Any other value, such as "6" or an
        /// empty string, gives an empty string, and the caller's CValueMember match then usually
        /// finds nothing.
        /// </summary>
        public string ReturnCodeDesc(string Value)
        {
            string retval = string.Empty;

            switch (Value)
            {
                case "1":
                case "01":
                    retval = "One";
                    break;
                case "2":
                case "02":
                    retval = "Two";
                    break;
                case "3":
                case "03":
                    retval = "Three";
                    break;
                case "4":
                case "04":
                    retval = "Four";
                    break;
                case "5":
                case "05":
                    retval = "Five";
                    break;
            }
            return retval;
        }

        #region Validation on control

        
        /// <summary>
        /// Attached to the mobile editor's Validate event. It acts only when validation comes from
        /// losing focus. The handler shows a message but never changes e, so the typed value is
        /// kept either way.
        /// </summary>
        private void nForeignmobile_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == UpdateEditorSource.LostFocus)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        // The length rule applies only when the saved foreign country is "INDIA"
                        // (in any case) and something has been typed. A blank mobile number raises
                        // no message.
                        if (!string.IsNullOrWhiteSpace(this.nForeignmobile.Text) && string.Equals(this.FatcaDetailsContext.ForeignCountry, "INDIA", StringComparison.OrdinalIgnoreCase))
                        {
                            // Counts characters in the text. With the India mask only digits get
                            // in, so for example "98765" has length 5 and triggers the message,
                            // while exactly 10 digits pass.
                            string _strLength = Convert.ToString(this.nForeignmobile.Text);
                            int _len = _strLength.Length;
                            if (_len < 10) 
                                MessageHelper.Show("Mobile Number has to be 10 digits in length","Messagebox",nForeignmobile);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Attached to the pincode editor's Validate event. It runs only on loss of focus while
        /// inserting or updating. When _CheckCancel._CancelFlag is set, neither message appears. A
        /// blank pincode always skips the first branch because of the whitespace test and falls
        /// through to the empty check.
        /// </summary>
        private void nForeignpincode_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == UpdateEditorSource.LostFocus)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        // Applies only to a non-blank pincode whose record country is "INDIA" in
                        // any case. For example, "6820" has length 4, below 6, so the message
                        // shows. For other countries a non-blank pincode is not checked.
                        if (!string.IsNullOrWhiteSpace(this.nForeignpincode.Text) && string.Equals(this.FatcaDetailsContext.ForeignCountry, "INDIA", StringComparison.OrdinalIgnoreCase) && !_CheckCancel._CancelFlag)
                        {
                            string _strLength = Convert.ToString(this.nForeignpincode.Text);
                            int _len = _strLength.Length;
                            if (_len < 6)
                                MessageHelper.Show("Pincode should be 6 digit","Messagebox",nForeignpincode);
                        }
                        else if (string.IsNullOrWhiteSpace(this.nForeignpincode.Text) && !this.nForeignpincode.IsReadOnly && !_CheckCancel._CancelFlag)
                        {
                            // A blank pincode is reported for every country, but only while the
                            // editor is not read-only.
                            MessageHelper.Show("Pincode cannot be left empty","Message Box",nForeignpincode);
                        }
                    }
                }
            }
        }

        #endregion

        #region Foreign tax

        /// <summary>
        /// Writes the Cdescription of the chosen country into cCountryofbirth, whereas the popup
        /// handler stores the code in CountryBirthCode. Unlike most handlers, it tests for a record
        /// and the CrudState in one condition with short-circuit operators.
        /// </summary>
        private void cbcCountryBirth_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (FatcaDetailsContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
                {
                    LookUpEdit _obj = sender as LookUpEdit;

                    if (_obj.SelectedItem != null)
                    {
                        this.FatcaDetailsContext.cCountryofbirth = (_obj.SelectedItem as Model.getKraCityStateLookupSC).Cdescription;
                    }
                }
            }
        }

        /// <summary>
        /// Mirrors leIDProof1_PopupClosed, but takes the code from the sender's SelectedItem rather
        /// than the popup's EditValue. Either path leaves IDtype1Code and the shown description in
        /// step.
        /// </summary>
        private void leIDProof1_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        LookUpEdit _obj = sender as LookUpEdit;

                        string _IDProof1 = string.Empty;

                        if (leIDProof1 != null)
                        {
                            if (_obj.SelectedItem != null)
                            {
                                // The selected item must be a getKraIDProofSC, as bound by the
                                // master-details handler, for this property read to work.
                                _IDProof1 = (_obj.SelectedItem as Model.getKraIDProofSC).Cidproofcode;
                                FatcaDetailsContext.IDtype1Code = _IDProof1;

                                var _data = leIDProof1.ItemsSource as List<Model.getKraIDProofSC>;
                                var _qry = (from j in _data
                                            where j.Cidproofcode == _IDProof1
                                            select j);

                                if (_qry != null)
                                    leIDProof1.Text = _qry.FirstOrDefault().Cidproofdesc;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Selection counterpart of the first tax-residence popup handler. It takes Ccountry from
        /// the selected item, stores it as Taxresidence1Code and shows the matching Cdescription.
        /// </summary>
        private void cbcTaxResi1_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (FatcaDetailsContext != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit _obj = sender as LookUpEdit;

                    string _TaxResi1 = string.Empty;

                    if (cbcTaxResi1 != null)
                    {
                        if (_obj.SelectedItem != null)
                        {
                            _TaxResi1 = (_obj.SelectedItem as Model.getKraCityStateLookupSC).Ccountry;
                            FatcaDetailsContext.Taxresidence1Code = _TaxResi1;

                            var _data = cbcTaxResi1.ItemsSource as List<Model.getKraCityStateLookupSC>;
                            var _qry = (from j in _data
                                        where j.Ccountry == _TaxResi1
                                        select j);

                            if (_qry != null)
                                cbcTaxResi1.Text = _qry.FirstOrDefault().Cdescription;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Selection counterpart for the second ID proof, writing IDtype2Code and restoring its
        /// description.
        /// </summary>
        private void leIDProof2_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        LookUpEdit _obj = sender as LookUpEdit;

                        string _IDProof2 = string.Empty;

                        if (leIDProof2 != null)
                        {
                            if (_obj.SelectedItem != null)
                            {
                                _IDProof2 = (_obj.SelectedItem as Model.getKraIDProofSC).Cidproofcode;
                                FatcaDetailsContext.IDtype2Code = _IDProof2;

                                var _data = leIDProof2.ItemsSource as List<Model.getKraIDProofSC>;
                                var _qry = (from j in _data
                                            where j.Cidproofcode == _IDProof2
                                            select j);

                                if (_qry != null)
                                    leIDProof2.Text = _qry.FirstOrDefault().Cidproofdesc;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Selection counterpart for the second tax residence, writing Taxresidence2Code.
        /// </summary>
        private void cbcTaxResi2_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (FatcaDetailsContext != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit _obj = sender as LookUpEdit;

                    string _TaxResi2 = string.Empty;

                    if (cbcTaxResi2 != null)
                    {
                        if (_obj.SelectedItem != null)
                        {
                            _TaxResi2 = (_obj.SelectedItem as Model.getKraCityStateLookupSC).Ccountry;
                            FatcaDetailsContext.Taxresidence2Code = _TaxResi2;

                            var _data = cbcTaxResi2.ItemsSource as List<Model.getKraCityStateLookupSC>;
                            var _qry = (from j in _data
                                        where j.Ccountry == _TaxResi2
                                        select j);

                            if (_qry != null)
                                cbcTaxResi2.Text = _qry.FirstOrDefault().Cdescription;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Selection counterpart for the third ID proof, writing IDtype3Code.
        /// </summary>
        private void leIDProof3_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        LookUpEdit _obj = sender as LookUpEdit;

                        string _IDProof3 = string.Empty;

                        if (leIDProof3 != null)
                        {
                            if (_obj.SelectedItem != null)
                            {
                                _IDProof3 = (_obj.SelectedItem as Model.getKraIDProofSC).Cidproofcode;
                                FatcaDetailsContext.IDtype3Code = _IDProof3;

                                var _data = leIDProof3.ItemsSource as List<Model.getKraIDProofSC>;
                                var _qry = (from j in _data
                                            where j.Cidproofcode == _IDProof3
                                            select j);

                                if (_qry != null)
                                    leIDProof3.Text = _qry.FirstOrDefault().Cidproofdesc;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Selection counterpart for the third tax residence, writing Taxresidence3Code.
        /// </summary>
        private void cbcTaxResi3_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (FatcaDetailsContext != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit _obj = sender as LookUpEdit;

                    string _TaxResi3 = string.Empty;

                    if (cbcTaxResi3 != null)
                    {
                        if (_obj.SelectedItem != null)
                        {
                            _TaxResi3 = (_obj.SelectedItem as Model.getKraCityStateLookupSC).Ccountry;
                            FatcaDetailsContext.Taxresidence3Code = _TaxResi3;

                            var _data = cbcTaxResi3.ItemsSource as List<Model.getKraCityStateLookupSC>;
                            var _qry = (from j in _data
                                        where j.Ccountry == _TaxResi3
                                        select j);

                            if (_qry != null)
                                cbcTaxResi3.Text = _qry.FirstOrDefault().Cdescription;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Selection counterpart for the fourth ID proof, writing IDtype4Code.
        /// </summary>
        private void leIDProof4_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        LookUpEdit _obj = sender as LookUpEdit;

                        string _IDProof4 = string.Empty;

                        if (leIDProof4 != null)
                        {
                            if (_obj.SelectedItem != null)
                            {
                                _IDProof4 = (_obj.SelectedItem as Model.getKraIDProofSC).Cidproofcode;
                                FatcaDetailsContext.IDtype4Code = _IDProof4;

                                var _data = leIDProof4.ItemsSource as List<Model.getKraIDProofSC>;
                                var _qry = (from j in _data
                                            where j.Cidproofcode == _IDProof4
                                            select j);

                                if (_qry != null)
                                    leIDProof4.Text = _qry.FirstOrDefault().Cidproofdesc;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Selection counterpart for the fourth tax residence, writing Taxresidence4Code.
        /// </summary>
        private void cbcTaxResi4_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (FatcaDetailsContext != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit _obj = sender as LookUpEdit;

                    string _TaxResi4 = string.Empty;

                    if (cbcTaxResi4 != null)
                    {
                        if (_obj.SelectedItem != null)
                        {
                            _TaxResi4 = (_obj.SelectedItem as Model.getKraCityStateLookupSC).Ccountry;
                            FatcaDetailsContext.Taxresidence4Code = _TaxResi4;

                            var _data = cbcTaxResi4.ItemsSource as List<Model.getKraCityStateLookupSC>;
                            var _qry = (from j in _data
                                        where j.Ccountry == _TaxResi4
                                        select j);

                            if (_qry != null)
                                cbcTaxResi4.Text = _qry.FirstOrDefault().Cdescription;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Stores the CCode of the selected source-of-wealth item and shows its CSWealth.
        /// </summary>
        private void leSourceWealth_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (FatcaDetailsContext != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit _obj = sender as LookUpEdit;

                    string lcSourceWealthCode = string.Empty;

                    if (leSourceWealth != null)
                    {
                        if (_obj.SelectedItem != null)
                        {
                            lcSourceWealthCode = (_obj.SelectedItem as Model.getSourceWealthSC).CCode;
                            FatcaDetailsContext.SourceofwealthCode = lcSourceWealthCode;

                            var _data = leSourceWealth.ItemsSource as List<Model.getSourceWealthSC>;
                            var _qry = (from j in _data
                                        where j.CCode == lcSourceWealthCode
                                        select j);

                            if (_qry != null)
                                leSourceWealth.Text = _qry.FirstOrDefault().CSWealth;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Stores the CTaxCode of the selected exemption and shows its CTaxDescription.
        /// </summary>
        private void leTaxExmptCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (FatcaDetailsContext != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    LookUpEdit _obj = sender as LookUpEdit;

                    string lcTaxExmptCode = string.Empty;

                    if (leTaxExmptCode != null)
                    {
                        if (_obj.SelectedItem != null)
                        {
                            lcTaxExmptCode = (_obj.SelectedItem as Model.getTaxExemptionSC).CTaxCode;
                            FatcaDetailsContext.cTaxexemptcode = lcTaxExmptCode;

                            var _data = leTaxExmptCode.ItemsSource as List<Model.getTaxExemptionSC>;
                            var _qry = (from j in _data
                                        where j.CTaxCode == lcTaxExmptCode
                                        select j);

                            leTaxExmptCode.Text = _qry.FirstOrDefault().CTaxDescription;
                        }
                    }
                }
            }
        }

        #endregion

        /// <summary>
        /// Derives the code from the editor's display text, not its value. For example, "Business"
        /// stores AddressTypeCode "3", and text outside the five labels stores an empty string. The
        /// popup handler writes the same field from the value member, so whichever of the two runs
        /// last sets the record.
        /// </summary>
        private void cbcAddressType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null)
                    {
                        var _data = _static.AddressType;
                        FatcaDetailsContext.AddressTypeCode = ReturnNumAddressCode(cbcAddressType.Text);
                    }
                }
            }
        }

        /// <summary>
        /// Same text-based approach for corporate services. For example, "Gaming / Gambling /
        /// Lottery Services" stores "02", and unknown text stores an empty string.
        /// </summary>
        private void cbcCorpService_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null)
                    {
                        var _data = _static.CorpServices;
                        FatcaDetailsContext.CorpServicesCode = ReturnNumCorpCode(cbcCorpService.Text);
                    }
                }
            }
        }

        /// <summary>
        /// Stores the CValueMember of the selected ComboBoxData as cListedExchCode. The display
        /// text is left to the editor.
        /// </summary>
        private void cbcListedExch_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (FatcaDetailsContext != null)
                    {
                        var _data = _static.ExchangeName;

                        if (cbcListedExch.SelectedItem != null)
                        {
                            string _SelectMember = (cbcListedExch.SelectedItem as ComboBoxData).CValueMember;

                            FatcaDetailsContext.cListedExchCode = _SelectMember;
                        }
                    }
                }
            }
        }

        #region Text return methods
        
        /// <summary>
        /// Exact, case-sensitive match on the five address labels, giving "1" to "5" in the order
        /// listed. Any other text returns an empty string.
        /// </summary>
        public string ReturnNumAddressCode(string Value)
        {
            //Address Type

            string _retval = string.Empty;

            switch (Value)
            {
                case "Residential or Business":
                    _retval = "1";
                    break;
                case "Residential":
                    _retval = "2";
                    break;
                case "Business":
                    _retval = "3";
                    break;
                case "Registered Office":
                    _retval = "4";
                    break;
                case "Unspecified":
                    _retval = "5";
                    break;
            }

            return _retval;
        }

        /// <summary>
        /// Three labels map to "01" to "03", and a text of a single space maps to "04". Any other
        /// text returns an empty string.
        /// </summary>
        public string ReturnNumCorpCode(string Value)
        {
            //Corporate Type

            string _retval = string.Empty;

            switch (Value)
            {
                case "Foreign Exchange / Money Changer Services":
                    _retval = "01";
                    break;
                case "Gaming / Gambling / Lottery Services":
                    _retval = "02";
                    break;
                case "Money laundering / Pawning":
                    _retval = "03";
                    break;
                case " ":
                    _retval = "04";
                    break;
            }

            return _retval;
        }


        #endregion
        
        /// <summary>
        /// Title the host shows for this tab.
        /// </summary>
        public string GetTitle()
        {
            return "FATCA Details";
        }
        
        #region Default Events

        /// <summary>
        /// Returning null gives the host no control to focus first.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return null; }
        }

        /// <summary>
        /// Tears the tab down in a fixed order. First it aborts the client and unhooks both
        /// completion handlers, so a late reply no longer reaches code that touches controls nulled
        /// below. Next it detaches editor handlers and clears tooltips, bindings, members, item
        /// sources and templates. It then drops control references, empties and drops the city
        /// lists, resets base-class state and unbinds LayoutRoot. Nothing here is rebuilt, so any
        /// member that touches these controls or LayoutRoot needs a fresh instance afterwards.
        /// </summary>
        public void Dispose()
        {
            if (_MasterProxy != null)
            {
                _MasterProxy.Abort();
                _MasterProxy.getMasterDetailsCompleted -= new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                _MasterProxy.getFatcaDetailsCompleted -= new EventHandler<FenraTo.MasterProxy.getFatcaDetailsCompletedEventArgs>(_MasterProxy_getFatcaDetailsCompleted);
                _MasterProxy = null;
            }

            // Removing with a new delegate instance works because delegates compare by target and
            // method. This matches the handlers attached with the same methods.
            this.cbcListedExch.SelectedIndexChanged -= new RoutedEventHandler(this.cbcListedExch_SelectedIndexChanged);
            cbcListedExch.PopupClosed -= new ClosePopupEventHandler(cbcListedExch_PopupClosed);
            this.cbcFatcaCategory.SelectedIndexChanged -= new RoutedEventHandler(this.cbcFatcaCategory_SelectedIndexChanged);
            cbcAddressType.PopupClosed -= new ClosePopupEventHandler(cbcAddressType_PopupClosed);
            this.cbcAddressType.SelectedIndexChanged -= new RoutedEventHandler(this.cbcAddressType_SelectedIndexChanged);
            this.cbcCountryBirth.SelectedIndexChanged -= new RoutedEventHandler(this.cbcCountryBirth_SelectedIndexChanged);
            this.cbcCountryBirth.PopupClosed -= new ClosePopupEventHandler(cbcCountryBirth_PopupClosed);
            this.cbcCountryBirth.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            this.leIDProof1.PopupClosed -= new ClosePopupEventHandler(leIDProof1_PopupClosed);
            this.leIDProof1.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            this.leIDProof1.SelectedIndexChanged -= new RoutedEventHandler(this.leIDProof1_SelectedIndexChanged);
            this.cbcTaxResi1.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            this.cbcTaxResi1.SelectedIndexChanged -= new RoutedEventHandler(this.cbcTaxResi1_SelectedIndexChanged);
            this.leIDProof2.PopupClosed -= new ClosePopupEventHandler(leIDProof2_PopupClosed);
            this.leIDProof2.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            this.leIDProof2.SelectedIndexChanged -= new RoutedEventHandler(this.leIDProof2_SelectedIndexChanged);
            this.cbcTaxResi2.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            this.cbcTaxResi2.PopupClosed -= new ClosePopupEventHandler(cbcTaxResi2_PopupClosed);
            this.cbcTaxResi2.SelectedIndexChanged -= new RoutedEventHandler(this.cbcTaxResi2_SelectedIndexChanged);
            this.leIDProof3.PopupClosed -= new ClosePopupEventHandler(leIDProof3_PopupClosed);
            this.leIDProof3.SelectedIndexChanged -= new RoutedEventHandler(this.leIDProof3_SelectedIndexChanged);
            this.cbcTaxResi3.PopupClosed -= new ClosePopupEventHandler(cbcTaxResi3_PopupClosed);
            this.cbcTaxResi3.SelectedIndexChanged -= new RoutedEventHandler(this.cbcTaxResi3_SelectedIndexChanged);
            this.cbcTaxResi3.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            this.leIDProof4.PopupClosed -= new ClosePopupEventHandler(leIDProof4_PopupClosed);
            this.leIDProof4.SelectedIndexChanged -= new RoutedEventHandler(this.leIDProof4_SelectedIndexChanged);
            this.cbcTaxResi4.SelectedIndexChanged -= new RoutedEventHandler(this.cbcTaxResi4_SelectedIndexChanged);
            this.cbcTaxResi4.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            this.leSourceWealth.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            this.leSourceWealth.PopupClosed -= new ClosePopupEventHandler(leSourceWealth_PopupClosed);
            this.leSourceWealth.SelectedIndexChanged -= new RoutedEventHandler(this.leSourceWealth_SelectedIndexChanged);
            this.cbcCorpService.SelectedIndexChanged -= new RoutedEventHandler(this.cbcCorpService_SelectedIndexChanged);
            this.cbcCorpService.PopupClosed -= new ClosePopupEventHandler(cbcCorpService_PopupClosed);
            this.leTaxExmptCode.SelectedIndexChanged -= new RoutedEventHandler(this.leTaxExmptCode_SelectedIndexChanged);
            this.leTaxExmptCode.PopupClosed -= new ClosePopupEventHandler(leTaxExmptCode_PopupClosed);
            this.leTaxExmptCode.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            this.cbcFIIFlag.PopupClosed -= new ClosePopupEventHandler(cbcFIIFlag_PopupClosed);
            this.cbcFIIFlag.SelectedIndexChanged -= new RoutedEventHandler(this.cbcFIIFlag_SelectedIndexChanged);
            this.cbcForeignCountry.EditValueChanged -= new EditValueChangedEventHandler(cbcCountry_EditValueChanged);
            this.cbcForeignCountry.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            cbcForeignState.EditValueChanged -= new EditValueChangedEventHandler(cbcState_EditValueChanged);
            cbcForeignState.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            this.cbcForeignCity.PopupOpened -= new RoutedEventHandler(this.PopupOpenedEvent);
            this.nForeignpincode.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(this.nForeignpincode_LostFocus);            
            this.nForeignmobile.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(this.nForeignmobile_LostFocus);
            // Tooltips are cleared in one chained assignment, which sets each listed editor's
            // ToolTip to null.
            cbcDataSource.ToolTip = cbcListedExch.ToolTip = cbcFatcaCategory.ToolTip = cbcAddressType.ToolTip = cbcCountryBirth.ToolTip = leIDProof1.ToolTip = cbcTaxResi1.ToolTip = leIDProof2.ToolTip = cbcTaxResi2.ToolTip = leIDProof3.ToolTip = cbcTaxResi3.ToolTip = leIDProof4.ToolTip = cbcTaxResi4.ToolTip = leSourceWealth.ToolTip = cbcCorpService.ToolTip = leTaxExmptCode.ToolTip = cbcFIIFlag.ToolTip = cbcForeignCountry.ToolTip = cbcForeignState.ToolTip = cbcForeignCity.ToolTip = null;

            cbcDataSource.DataContext = cbcListedExch.DataContext = cbcFatcaCategory.DataContext = cbcAddressType.DataContext = cbcCountryBirth.DataContext = leIDProof1.DataContext = cbcTaxResi1.DataContext = leIDProof2.DataContext = cbcTaxResi2.DataContext = leIDProof3.DataContext = cbcTaxResi3.DataContext = leIDProof4.DataContext = cbcTaxResi4.DataContext = leSourceWealth.DataContext = cbcCorpService.DataContext = leTaxExmptCode.DataContext = cbcFIIFlag.DataContext = cbcForeignCountry.DataContext = cbcForeignState.DataContext = cbcForeignCity.DataContext = null;

            cbcDataSource.DisplayMember = cbcListedExch.DisplayMember = cbcFatcaCategory.DisplayMember = cbcAddressType.DisplayMember = cbcCountryBirth.DisplayMember = leIDProof1.DisplayMember = cbcTaxResi1.DisplayMember = leIDProof2.DisplayMember = cbcTaxResi2.DisplayMember = leIDProof3.DisplayMember = cbcTaxResi3.DisplayMember = leIDProof4.DisplayMember = cbcTaxResi4.DisplayMember = leSourceWealth.DisplayMember = cbcCorpService.DisplayMember = leTaxExmptCode.DisplayMember = cbcFIIFlag.DisplayMember = cbcForeignCountry.DisplayMember = cbcForeignState.DisplayMember = cbcForeignCity.DisplayMember = null;

            cbcDataSource.ValueMember = cbcListedExch.ValueMember =cbcFatcaCategory.ValueMember = cbcAddressType.ValueMember = cbcCountryBirth.ValueMember = leIDProof1.ValueMember = cbcTaxResi1.ValueMember = leIDProof2.ValueMember = cbcTaxResi2.ValueMember = leIDProof3.ValueMember = cbcTaxResi3.ValueMember = leIDProof4.ValueMember = cbcTaxResi4.ValueMember = leSourceWealth.ValueMember = cbcCorpService.ValueMember = leTaxExmptCode.ValueMember = cbcFIIFlag.ValueMember = cbcForeignCountry.ValueMember = cbcForeignState.ValueMember = cbcForeignCity.ValueMember = null;

            // Clearing ItemsSource after DisplayMember and ValueMember leaves each lookup with no
            // list bound.
            cbcDataSource.ItemsSource = cbcListedExch.ItemsSource = cbcFatcaCategory.ItemsSource = cbcAddressType.ItemsSource = cbcCountryBirth.ItemsSource = leIDProof1.ItemsSource = cbcTaxResi1.ItemsSource = leIDProof2.ItemsSource =cbcTaxResi2.ItemsSource =leIDProof3.ItemsSource = cbcTaxResi3.ItemsSource = leIDProof4.ItemsSource =  cbcTaxResi4.ItemsSource = leSourceWealth.ItemsSource = cbcCorpService.ItemsSource = leTaxExmptCode.ItemsSource = cbcFIIFlag.ItemsSource = cbcForeignCountry.ItemsSource = cbcForeignState.ItemsSource = cbcForeignCity.ItemsSource = null;

            cbcCountryBirth.PopupContentTemplate = leIDProof1.PopupContentTemplate = cbcTaxResi1.PopupContentTemplate = cbcTaxResi2.PopupContentTemplate = leIDProof3.PopupContentTemplate = cbcTaxResi3.PopupContentTemplate = leIDProof4.PopupContentTemplate =cbcTaxResi4.PopupContentTemplate =leSourceWealth.PopupContentTemplate= leTaxExmptCode.PopupContentTemplate = null;

            // After this the lookup fields are null, so any handler still firing would find no
            // editor to use.
            cbcDataSource = null;
            cbcListedExch = null;
            cbcFatcaCategory = null;
            cbcAddressType = null;
            cbcCountryBirth = null;
            leIDProof1 = null;
            leIDProof2 = null;
            cbcTaxResi2 = null;
            leIDProof3 = null;
            cbcTaxResi3 = null;
            leIDProof4 = null;
            cbcCorpService = null;
            leTaxExmptCode = null;
            cbcFIIFlag = null;
            cbcForeignCountry = null;
            cbcForeignState = null;
            cbcForeignCity = null;

            txtPlaceofBirth.ToolTip = txtTaxPayId1.ToolTip = txtTaxPayID2.ToolTip = txtTaxPayID3.ToolTip = txtTaxPayID4.ToolTip = txtGIINno.ToolTip = txtNatureBusiness.ToolTip = ctxtForeignadd1.ToolTip = ctxtForeignadd2.ToolTip = ctxtForeignadd3.ToolTip = txtForeignState.ToolTip = txtForeignCity.ToolTip = nForeignpincode.ToolTip = nForeigntel1.ToolTip = nForeignfaxno.ToolTip = nForeignmobile.ToolTip = null;

            txtPlaceofBirth.Mask = txtPlaceofBirth.Mask = txtTaxPayId1.Mask = txtTaxPayID2.Mask = txtTaxPayID3.Mask = txtTaxPayID4.Mask = txtGIINno.Mask = txtNatureBusiness.Mask = ctxtForeignadd1.Mask = ctxtForeignadd2.Mask = ctxtForeignadd3.Mask = txtForeignState.Mask = txtForeignCity.Mask = nForeignpincode.Mask = nForeigntel1.Mask = nForeignfaxno.Mask = nForeignmobile.Mask = null;

            // Text is cleared before the field references are dropped on the next statement, since
            // afterwards the editors can no longer be reached through these fields.
            txtPlaceofBirth.Text = txtPlaceofBirth.Text = txtTaxPayId1.Text = txtTaxPayID2.Text = txtTaxPayID3.Text = txtTaxPayID4.Text = txtGIINno.Text = ctxtForeignadd1.Text = ctxtForeignadd2.Text = ctxtForeignadd3.Text = txtForeignState.Text = txtForeignCity.Text = nForeignpincode.Text = nForeigntel1.Text = nForeignfaxno.Text = nForeignmobile.Text = null;

            txtPlaceofBirth = txtPlaceofBirth = txtTaxPayId1 = txtTaxPayID2 = txtTaxPayID3 = txtTaxPayID4 = txtGIINno = txtNatureBusiness = ctxtForeignadd1 = ctxtForeignadd2 = ctxtForeignadd3 = txtForeignState = txtForeignCity = nForeignpincode = nForeigntel1 = nForeignfaxno = nForeignmobile = null;

            laygrp1 = laygrp2 = laygrp3 = laygrp4 = laygrp5 = laygrp6 = laygrp7 = laygrp8 = laygrp9 =laygrp10 = laygrp11 = laygrp12 = laygrp13 = null;

            // The lists are emptied before their references are dropped.
            _cityper.Clear(); _citystate.Clear();
            _cityper = null; _citystate = null;

            // In WPF-generated code InitializeComponent returns early while _contentLoaded is
            // true. Resetting it allows the component to be loaded again.
            _contentLoaded = false;
            _CurrActionControl = null;
            _CurrActionControl1 = null;
            _CurrCRUDControl = null;
            _static = null;
            // The DataContext must be cleared before LayoutRoot is set to null, because afterwards
            // the root can no longer be reached, and FatcaDetailsContext depends on it.
            LayoutRoot.DataContext = null;
            this.Content = null;
            LayoutRoot = null;
        }

        public void IntializeCRUD()
        {
            
        }
        
        #endregion
    }
}
