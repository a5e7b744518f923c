/*
 * Keeps a second holder's FATCA record, held as a SecondHolderFatcaDetailsSC on LayoutRoot's
 * DataContext, in step with a set of DevExpress lookups, combo boxes and text boxes. FillDetails
 * asks the master service for dropdown data, and _MasterProxy_getMasterDetailsCompleted fills the
 * ID proof, tax residence, source of wealth and tax exemption lookups from fixed positions of the
 * reply. getRecord asks for a saved record, and _MasterProxy_getFatcaDetailsCompleted binds it,
 * turning stored numeric codes into display text through ReturnCodeDesc and the lists in _static.
 * PopupClosed and SelectedIndexChanged handlers copy the chosen code into the context and show its
 * description, but only while UserAction.CrudState is "Inserted" or "Updated". AddClick and
 * IsReadOnly switch the form between editable and locked, and Dispose unhooks handlers and clears
 * bindings, editor fields and LayoutRoot.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;
using System.Windows;
using FenraTo.ClientMaster.Helper;
using FenraTo.MasterProxy;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid.LookUp;
using System.Windows.Media.Animation;
using Model;
using AppControls;

namespace FenraTo.ClientMaster
{
[DataContract]
    public partial class SecondHolderFatcaDetails : BaseControl, IBaseControl
    {
        /// <summary>
        /// Cast of Application.Current to App, taken when the control is constructed; the explicit
        /// cast throws InvalidCastException if the running application object is not an App.
        /// </summary>
        App app = (App)Application.Current;
        /// <summary>
        /// Client for the latest service request. FillDetails and getRecord each replace it with a
        /// new client from ServiceFactory and attach their own completion handler, so only the most
        /// recent client can be reached later, for example by Dispose, which aborts it and sets it
        /// to null.
        /// </summary>
        private MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// Supplies the fixed choice lists (ExchangeName, AddressType, CorpServices,
        /// NatureBusiness, DataSource) whose CValueMember and DisplayMember pairs the handlers
        /// search, and the shared PopupOpened behaviour that PopupOpenedEvent forwards to.
        /// </summary>
        private StaticCollection _static = new StaticCollection();
        /// <summary>
        /// _cityper and _citystate start as empty lists and are both set to null in Dispose.
        /// </summary>
        List<getCityStateLookupSC> _cityper = new List<getCityStateLookupSC>();
        List<getCityStateLookupSC> _citystate = new List<getCityStateLookupSC>();

        #region DataContext
        /// <summary>
        /// Typed view of LayoutRoot.DataContext, which the form's bindings read. Assigning it
        /// rebinds the whole form to another object, and that is how getRecord clears the form and
        /// the fetch handler shows a loaded record. The getter's explicit cast gives null when the
        /// DataContext is null. Because Dispose sets LayoutRoot to null, neither accessor can be
        /// used once Dispose has run.
        /// </summary>
        public SecondHolderFatcaDetailsSC SHFatcaDetailsContext
        {
            get
            {
                return ((SecondHolderFatcaDetailsSC)LayoutRoot.DataContext);
            }
            set
            {
                LayoutRoot.DataContext = value;
            }
        }
        #endregion

        #region Constructor
        /// <summary>
        /// InitializeComponent must run first because it creates LayoutRoot, which the property
        /// setter writes into. An empty context is bound at once, so the bindings have a target
        /// before any data arrives. When no CRUD state is set yet, the dropdown data is requested
        /// immediately; otherwise loading waits until AddClick finds the lookups empty.
        /// </summary>
        public SecondHolderFatcaDetails()
        {


            this.InitializeComponent();
            SHFatcaDetailsContext = new SecondHolderFatcaDetailsSC();
            if (UserAction.CrudState == null) FillDetails();

        }
        #endregion

        #region Fill DropDown Data
        /// <summary>
        /// Starts an asynchronous master-data request and returns at once; the lookups stay without
        /// items until _MasterProxy_getMasterDetailsCompleted runs on the reply. Each call builds a
        /// new client and attaches the handler to it, so two calls in a row produce two replies,
        /// and each reply fills the lookups again.
        /// </summary>
        public void FillDetails()
        {
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getMasterDetailsCompleted += new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
            // The argument 33 is passed to the service unchanged; the positions that the
            // completion handler reads from the reply (24, 33, 34 and 35) depend on what the
            // service returns for this request.
            _MasterProxy.getMasterDetailsAsync(33);
        }
        #endregion

        #region LookUpEditBase

        #region LeIdProof1 IDProof1
        /// <summary>
        /// Runs when the first ID proof dropdown closes. It stores the picked code in SHIDtype1Code
        /// and replaces the editor text with that code's description. It does nothing outside the
        /// Inserted and Updated states, when no context is bound, or when the popup closed with a
        /// null EditValue.
        /// </summary>
        private void leIDProof1_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                // Both state tests use the non-short-circuit |, so both ToString calls always run;
                // for bool operands the result is the same as ||. The same state test opens every
                // handler below.
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && e.EditValue != null)
                    {
                        if (e.EditValue != null)
                        {
                            // A value that is empty or only whitespace is stored as string.Empty,
                            // and any other text is stored as given; for example an EditValue of "
                            // " becomes "".
                            SHFatcaDetailsContext.SHIDtype1Code = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                            if (leIDProof1 != null)
                            {
                                // ItemsSource holds the List<getKraIDProofSC> assigned in
                                // _MasterProxy_getMasterDetailsCompleted; until that reply arrives
                                // it is null, and the as-cast then gives null as well.
                                var data = ((LookUpEditBase)leIDProof1).ItemsSource as List<getKraIDProofSC>;
                                // Returns the first row whose Cidproofcode equals the closed
                                // value, or null when data is null or no row matches.
                                var _s = data != null ? data.FirstOrDefault(j => j.Cidproofcode == e.EditValue.ToString()) : null;
                                // The text is set only when the list is loaded and holds the code.
                                if (_s != null) ((TextEditBase)leIDProof1).Text = _s.Cidproofdesc;
                            }
                        }
                    }
                }
            }
        }
        #endregion

        #region LeIdProof2 IDProof2
        /// <summary>
        /// Same flow as the first ID proof handler, for the second slot: writes SHIDtype2Code and
        /// shows the Cidproofdesc of the row that matches the code.
        /// </summary>
        private void leIDProof2_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && e.EditValue != null)
                    {
                        if (e.EditValue != null)
                        {
                            // Whitespace-only input is stored as string.Empty, as in the other
                            // popup handlers.
                            SHFatcaDetailsContext.SHIDtype2Code = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                            if (leIDProof2 != null)
                            {
                                var data = ((LookUpEditBase)leIDProof2).ItemsSource as List<getKraIDProofSC>;
                                var _s = data.Where(j => j.Cidproofcode == e.EditValue.ToString());
                                if (_s != null) ((TextEditBase)leIDProof2).Text = _s.FirstOrDefault().Cidproofdesc;
                            }
                        }
                    }
                }
            }
        }
        #endregion

        #region LeIdProof3 IDProof3
        /// <summary>
        /// Third ID proof slot: stores the chosen code in SHIDtype3Code, then looks the code up in
        /// the editor's own List&lt;getKraIDProofSC&gt; to show its description.
        /// </summary>
        private void leIDProof3_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && e.EditValue != null)
                    {
                        if (e.EditValue != null)
                        {
                            SHFatcaDetailsContext.SHIDtype3Code = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                            if (leIDProof3 != null)
                            {
                                var data = ((LookUpEditBase)leIDProof3).ItemsSource as List<getKraIDProofSC>;
                                var _s = data.Where(j => j.Cidproofcode == e.EditValue.ToString());
                                if (_s != null) ((TextEditBase)leIDProof3).Text = _s.FirstOrDefault().Cidproofdesc;
                            }
                        }
                    }
                }
            }
        }
        #endregion

        #region LeIdProof4 IDProof4
        /// <summary>
        /// Fourth ID proof slot, handled the same way as the others: the code goes to SHIDtype4Code
        /// and the editor shows the description from its own items.
        /// </summary>
        private void leIDProof4_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && e.EditValue != null)
                    {
                        if (e.EditValue != null)
                        {
                            SHFatcaDetailsContext.SHIDtype4Code = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                            if (leIDProof4 != null)
                            {
                                var data = ((LookUpEditBase)leIDProof4).ItemsSource as List<getKraIDProofSC>;
                                var _s = data.Where(j => j.Cidproofcode == e.EditValue.ToString());
                                if (_s != null) ((TextEditBase)leIDProof4).Text = _s.FirstOrDefault().Cidproofdesc;
                            }
                        }
                    }
                }
            }
        }
        #endregion

        #region LeSourceWealth cSHSourceofwealth
        /// <summary>
        /// Source of wealth uses getSourceWealthSC rows, keyed by CCode and shown by CSWealth. The
        /// picked code is stored in SHSourceofwealthCode, and the text changes only when a row with
        /// that code is found.
        /// </summary>
        private void leSourceWealth_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && e.EditValue != null)
                    {
                        if (e.EditValue != null)
                        {
                            // An empty or whitespace EditValue is stored as string.Empty.
                            SHFatcaDetailsContext.SHSourceofwealthCode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                            if (leSourceWealth != null)
                            {
                                var data = ((LookUpEditBase)leSourceWealth).ItemsSource as List<getSourceWealthSC>;
                                var _s = data.FirstOrDefault(j => j.CCode == e.EditValue.ToString());
                                if (_s != null) ((TextEditBase)leSourceWealth).Text = _s.CSWealth;
                            }
                        }
                    }
                }
            }
        }
        #endregion

        #region CbcTaxResi1 cSHTaxresidence1
        /// <summary>
        /// Tax residence lookups hold getKraCityStateLookupSC rows keyed by Ccountry. The picked
        /// country code goes to cSHTaxresidence1, and the matching row's Cdescription becomes the
        /// editor text. If no row matches, the text is left as it is.
        /// </summary>
        private void cbcTaxResi1_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && e.EditValue != null)
                    {
                        if (e.EditValue != null)
                        {
                            SHFatcaDetailsContext.cSHTaxresidence1 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                            if (cbcTaxResi1 != null)
                            {
                                var data = ((LookUpEditBase)cbcTaxResi1).ItemsSource as List<getKraCityStateLookupSC>;
                                var _s = data.FirstOrDefault(j => j.Ccountry == e.EditValue.ToString());
                                if (_s != null) ((TextEditBase)cbcTaxResi1).Text = _s.Cdescription;
                            }
                        }
                    }
                }
            }
        }
        #endregion

        #region CbcTaxResi2 cSHTaxresidence2
        /// <summary>
        /// Second tax residence slot: same lookup rows and matching as the first slot, storing into
        /// cSHTaxresidence2.
        /// </summary>
        private void cbcTaxResi2_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && e.EditValue != null)
                    {
                        if (e.EditValue != null)
                        {
                            SHFatcaDetailsContext.cSHTaxresidence2 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                            if (cbcTaxResi2 != null)
                            {
                                var data = ((LookUpEditBase)cbcTaxResi2).ItemsSource as List<getKraCityStateLookupSC>;
                                var _s = data.FirstOrDefault(j => j.Ccountry == e.EditValue.ToString());
                                if (_s != null) ((TextEditBase)cbcTaxResi2).Text = _s.Cdescription;
                            }
                        }
                    }
                }
            }
        }
        #endregion

        #region CbcTaxResi3 cSHTaxresidence3
        /// <summary>
        /// Third tax residence slot, storing into cSHTaxresidence3; the text is replaced only when
        /// a row with the same Ccountry exists.
        /// </summary>
        private void cbcTaxResi3_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && e.EditValue != null)
                    {
                        if (e.EditValue != null)
                        {
                            SHFatcaDetailsContext.cSHTaxresidence3 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                            if (cbcTaxResi3 != null)
                            {
                                var data = ((LookUpEditBase)cbcTaxResi3).ItemsSource as List<getKraCityStateLookupSC>;
                                var _s = data.FirstOrDefault(j => j.Ccountry == e.EditValue.ToString());
                                if (_s != null) ((TextEditBase)cbcTaxResi3).Text = _s.Cdescription;
                            }
                        }
                    }
                }
            }
        }
        #endregion

        #region CbcTaxResi4 cSHTaxresidence4
        /// <summary>
        /// Fourth tax residence slot, storing into cSHTaxresidence4 and showing the matched
        /// Cdescription.
        /// </summary>
        private void cbcTaxResi4_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && e.EditValue != null)
                    {
                        if (e.EditValue != null)
                        {
                            SHFatcaDetailsContext.cSHTaxresidence4 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                            if (cbcTaxResi4 != null)
                            {
                                var data = ((LookUpEditBase)cbcTaxResi4).ItemsSource as List<getKraCityStateLookupSC>;
                                var _s = data.FirstOrDefault(j => j.Ccountry == e.EditValue.ToString());
                                if (_s != null) ((TextEditBase)cbcTaxResi4).Text = _s.Cdescription;
                            }
                        }
                    }
                }
            }
        }
        #endregion

        #region LeTaxExmptCode cSHTaxexemptcode
        /// <summary>
        /// Stores the picked exemption code in cSHTaxexemptcode, then shows its description.
        /// </summary>
        private void leTaxExmptCode_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && e.EditValue != null)
                    {
                        if (e.EditValue != null)
                        {
                            SHFatcaDetailsContext.cSHTaxexemptcode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                            if (leTaxExmptCode != null)
                            {
                                // Exemption codes are matched on CTaxCode; with no match the
                                // text is left as it is.
                                var data = ((LookUpEditBase)leTaxExmptCode).ItemsSource as List<getTaxExemptionSC>;
                                var _s = data.FirstOrDefault(j => j.CTaxCode == e.EditValue.ToString());
                                if (_s != null) ((TextEditBase)leTaxExmptCode).Text = _s.CTaxDescription;
                            }
                        }
                    }
                }
            }
        }
        #endregion

        #region CbcListedExch cSHListedExchCode
        /// <summary>
        /// Unlike the lookups above, the exchange choices come from _static.ExchangeName, not from
        /// the editor's ItemsSource. The closed value is matched against CValueMember, and the
        /// matching entry's DisplayMember becomes the text.
        /// </summary>
        private void cbcListedExch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && e.EditValue != null)
                    {
                        if (e.EditValue != null)
                        {
                            // The raw code is stored as is; the readable exchange name is placed
                            // in cSHListedExch only when a record is loaded in
                            // _MasterProxy_getFatcaDetailsCompleted.
                            SHFatcaDetailsContext.cSHListedExchCode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                            var _ls = _static.ExchangeName;
                            var _s = _ls.Where(i => i.CValueMember == e.EditValue.ToString());
                            if (_s != null) ((TextEditBase)cbcListedExch).Text = _s.FirstOrDefault().DisplayMember;
                        }
                    }
                }
            }
        }
        #endregion

        #region CbcAddressType
        /// <summary>
        /// The code expects EditValue to be a word key such as "Two", which ReturnAddressTypeCode
        /// turns into the stored code "2". A value outside "One" to "Five" stores an empty code.
        /// The same word is then matched against _static.AddressType to set the display text.
        /// </summary>
        private void cbcAddressType_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && e.EditValue != null)
                    {
                        if (e.EditValue != null)
                        {
                            SHFatcaDetailsContext.SHAddressTypeCode = ReturnAddressTypeCode(e.EditValue.ToString());
                            var _ls = _static.AddressType;
                            var _s = _ls.Where(i => i.CValueMember == e.EditValue.ToString());
                            if (_s != null) ((TextEditBase)cbcAddressType).Text = _s.FirstOrDefault().DisplayMember;
                        }
                    }
                }
            }
        }
        #endregion

        #region CbcCountryBirth cSHCountryBirthCode
        /// <summary>
        /// Only the country code is stored here; the editor text is not touched.
        /// </summary>
        private void cbcCountryBirth_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && e.EditValue != null)
                    {
                        SHFatcaDetailsContext.SHCountryBirthCode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                    }
                }
            }
        }
        #endregion

        #region CbcCorpService cSHCorposervice
        /// <summary>
        /// Corp service values are word keys as well, but they map to two-digit codes: EditValue
        /// "Three" becomes "03" through ReturnCorpServiceCode. The text comes from the matching
        /// _static.CorpServices entry.
        /// </summary>
        private void cbcCorpService_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && e.EditValue != null)
                    {
                        if (e.EditValue != null)
                        {
                            SHFatcaDetailsContext.SHCorpServicesCode = ReturnCorpServiceCode(e.EditValue.ToString());
                            var _ls = _static.CorpServices;
                            var _s = _ls.Where(i => i.CValueMember == e.EditValue.ToString());
                            if (_s != null) ((TextEditBase)cbcCorpService).Text = _s.FirstOrDefault().DisplayMember;
                        }
                    }
                }
            }
        }
        #endregion

        #region FFI Flag Region
        /// <summary>
        /// Stores the FFI flag; cbcFIIFlag_SelectedIndexChanged reads this property to decide
        /// whether the GIIN box can be edited.
        /// </summary>
        private void cbcFIIFlag_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && e.EditValue != null)
                    {
                        SHFatcaDetailsContext.cSHFFIFEflag = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                    }
                }
            }
        }

        /// <summary>
        /// Stores the GIIN number from the closed value into cSHGIINno, with whitespace-only input
        /// kept as string.Empty.
        /// </summary>
        private void cbcGIINno_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && e.EditValue != null)
                    {
                        SHFatcaDetailsContext.cSHGIINno = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                    }
                }
            }
        }
        #endregion

        #region FFI Flag Region
        /// <summary>
        /// Locks the GIIN box when the flag is exactly "NA" and unlocks it for any other value,
        /// including an empty one. The test reads the context's cSHFFIFEflag, not the editor's
        /// selection, so the result depends on what that property holds when the event fires.
        /// </summary>
        private void cbcFIIFlag_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null)
                    {
                        if (SHFatcaDetailsContext.cSHFFIFEflag == "NA") txtSHGIINno.IsReadOnly = true;
                        else txtSHGIINno.IsReadOnly = false;
                    }
                }
            }
        }
        #endregion

        #region CbcNatureBusiness cSHNatureBusiness
        /// <summary>
        /// Nature of business choices come from _static.NatureBusiness. The code is stored, and the
        /// matching DisplayMember becomes the editor text.
        /// </summary>
        private void cbcNatureBusiness_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && e.EditValue != null)
                    {
                        if (e.EditValue != null)
                        {
                            SHFatcaDetailsContext.SHNatureBusinessCode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                            var _ls = _static.NatureBusiness;
                            var _s = _ls.Where(i => i.CValueMember == e.EditValue.ToString());
                            if (_s != null) ((TextEditBase)cbcNatureBusiness).Text = _s.FirstOrDefault().DisplayMember;
                        }
                    }
                }
            }
        }
        #endregion

        #endregion

        #region AddClick
        /// <summary>
        /// The UserAction parameter hides the UserAction class, so inside this method it is the
        /// action string, for example "Inserted", and the branch is chosen by its first letter
        /// only. Other first letters leave the form unchanged.
        /// </summary>
        public void AddClick(string UserAction)
        {
            // An empty first ID proof list is taken as the sign that master data has not been
            // loaded yet. For example, when the control was constructed with a CRUD state already
            // set, the constructor skipped FillDetails, and AddClick("Inserted") starts the load
            // here instead.
            if (leIDProof1.ItemsSource == null && UserAction != null && (UserAction == "Inserted" || UserAction == "Updated")) FillDetails();

            // Insert: an existing context is kept. A new one is created only when none is bound
            // and this tab is not already active in the container.
            if (UserAction.Substring(0, 1) == "I")
            {
                if (!_TabContainer.TabActive) //Do not create new instance if this tab instance in the tabcontainer
                {
                    if (SHFatcaDetailsContext == null)
                        SHFatcaDetailsContext = new SecondHolderFatcaDetailsSC();
                }
                // Insert always makes the form and the GIIN box editable.
                SHFatcaDetailsContext.IsReadOnly = false;
                txtSHGIINno.IsReadOnly = false; ;

            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                // Update makes the form editable, but keeps the GIIN box locked when the stored
                // FFI flag is "NA", matching cbcFIIFlag_SelectedIndexChanged.
                SHFatcaDetailsContext.IsReadOnly = false;
                if (SHFatcaDetailsContext.cSHFFIFEflag == "NA") txtSHGIINno.IsReadOnly = true;
                else txtSHGIINno.IsReadOnly = false;
            }
        }
        #endregion

        #region GetRecord
        /// <summary>
        /// Loads one saved record for the given client. Nothing happens when Clientcode is null or
        /// empty. The reply is handled in _MasterProxy_getFatcaDetailsCompleted, which also clears
        /// IsLoading.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
            if (!string.IsNullOrEmpty(Clientcode))
            {
                if (!_TabContainer.TabActive)                           //to avoid busyindicator in tab docking
                    IsLoading = true;                         //For Loading While new Instance Loads

                // Binding an empty context before the request clears the previous record's values
                // from the form while the reply is pending; the reply replaces this object if it
                // holds a record.
                SHFatcaDetailsContext = new SecondHolderFatcaDetailsSC();

                _MasterProxy = ServiceFactory.CreateMasterClient();
                _MasterProxy.getFatcaDetailsCompleted += new EventHandler<getFatcaDetailsCompletedEventArgs>(_MasterProxy_getFatcaDetailsCompleted);
                // The record number, client code and tab name are passed to the service together,
                // and the completion handler attached just above receives the reply.
                _MasterProxy.getFatcaDetailsAsync(RecordNo, Clientcode, "SecondHolderFatcaTab");
            }
        }
        #endregion

        #region Crud Event region
        /// <summary>
        /// Stores the TaxStatusCode of the selected ClientUccCategoryMasterSC, not its display
        /// text. When the selection is empty or of another type, the as-cast gives null and the
        /// stored code stays unchanged.
        /// </summary>
        private void cbcFatcaCategory_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    ClientUccCategoryMasterSC _CatCode = cbcFatcaCategory.SelectedItem as ClientUccCategoryMasterSC;
                    if (_CatCode != null) SHFatcaDetailsContext.cSHFatcaCatCode = _CatCode.TaxStatusCode;
                }
            }
        }
        #endregion

        #region LeTaxPayReason region
        /// <summary>
        /// Stores the first tax-payer reason. Reason "B" is the only value that unlocks the
        /// free-text box txtTaxPayReason1; any other code, including an empty one, makes it
        /// read-only.
        /// </summary>
        private void leTaxPayReason1_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && e.EditValue != null)
                    {
                        if (e.EditValue != null)
                        {
                            SHFatcaDetailsContext.TaxPayReasonSH1 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                            // The value is compared exactly, so "b" or " B" keeps the box locked.
                            if (e.EditValue.ToString() == "B") txtTaxPayReason1.IsReadOnly = false;
                            else txtTaxPayReason1.IsReadOnly = true;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Second reason slot: writes TaxPayReasonSH2 and unlocks txtTaxPayReason2 only for "B".
        /// </summary>
        private void leTaxPayReason2_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.EditValue != null)
                    {
                        SHFatcaDetailsContext.TaxPayReasonSH2 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        if (e.EditValue.ToString() == "B") txtTaxPayReason2.IsReadOnly = false;
                        else txtTaxPayReason2.IsReadOnly = true;
                    }
                }
            }
        }

        /// <summary>
        /// Third reason slot: writes TaxPayReasonSH3 and makes txtTaxPayReason3 editable only for
        /// "B".
        /// </summary>
        private void leTaxPayReason3_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.EditValue != null)
                    {
                        SHFatcaDetailsContext.TaxPayReasonSH3 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        if (e.EditValue.ToString() == "B") txtTaxPayReason3.IsReadOnly = false;
                        else txtTaxPayReason3.IsReadOnly = true;
                    }
                }
            }
        }

        /// <summary>
        /// Fourth reason slot: writes TaxPayReasonSH4 and toggles txtTaxPayReason4 with the same
        /// "B" rule.
        /// </summary>
        private void leTaxPayReason4_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.EditValue != null)
                    {
                        SHFatcaDetailsContext.TaxPayReasonSH4 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        if (e.EditValue.ToString() == "B") txtTaxPayReason4.IsReadOnly = false;
                        else txtTaxPayReason4.IsReadOnly = true;
                    }
                }
            }
        }

        #endregion

        /// <summary>
        /// Shared PopupOpened handler for the lookups; StaticCollection.PopupOpened receives the
        /// original sender and arguments and does the work.
        /// </summary>
        private void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            _static.PopupOpened(sender, e);
        }

        #region Dispose

        /// <summary>
        /// Releases the control. The order is: stop the service client, remove the event handlers,
        /// clear editor bindings and items, drop the editor fields, and last clear LayoutRoot.
        /// Handlers are removed before the editors are nulled because the removal needs the editor
        /// references.
        /// </summary>
        public void Dispose()
        {
            if (_MasterProxy != null)
            {
                // Abort closes the client's channel at once, and removing the completion handlers
                // stops any reply that is still pending from reaching this control.
                _MasterProxy.Abort();
                _MasterProxy.getMasterDetailsCompleted -= new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                _MasterProxy.getFatcaDetailsCompleted -= new EventHandler<getFatcaDetailsCompletedEventArgs>(_MasterProxy_getFatcaDetailsCompleted);
                _MasterProxy = null;
            }

            // -= with a newly created delegate removes the attached one, because delegates for the
            // same method and target compare equal; removing a handler that was never attached
            // does nothing.
            cbcDataSource.SelectedIndexChanged -= cbcDataSource_SelectedIndexChanged;

            cbcListedExch.SelectedIndexChanged -= new RoutedEventHandler(cbcListedExch_SelectedIndexChanged);
            cbcListedExch.PopupClosed -= new ClosePopupEventHandler(cbcListedExch_PopupClosed);

            cbcFatcaCategory.SelectedIndexChanged -= new RoutedEventHandler(cbcFatcaCategory_SelectedIndexChanged);

            cbcAddressType.PopupClosed -= new ClosePopupEventHandler(cbcAddressType_PopupClosed);
            cbcAddressType.SelectedIndexChanged -= new RoutedEventHandler(cbcAddressType_SelectedIndexChanged);

            leIDProof1.PopupClosed -= new ClosePopupEventHandler(leIDProof1_PopupClosed);
            leIDProof1.SelectedIndexChanged -= new RoutedEventHandler(leIDProof1_SelectedIndexChanged);
            cbcTaxResi1.SelectedIndexChanged -= new RoutedEventHandler(cbcTaxResi1_SelectedIndexChanged);

            leIDProof2.PopupClosed -= new ClosePopupEventHandler(leIDProof2_PopupClosed);
            leIDProof2.SelectedIndexChanged -= new RoutedEventHandler(leIDProof2_SelectedIndexChanged);
            cbcTaxResi2.SelectedIndexChanged -= new RoutedEventHandler(cbcTaxResi2_SelectedIndexChanged);
            cbcTaxResi2.PopupClosed -= new ClosePopupEventHandler(cbcTaxResi2_PopupClosed);

            leIDProof3.PopupClosed -= new ClosePopupEventHandler(leIDProof3_PopupClosed);
            leIDProof3.SelectedIndexChanged -= new RoutedEventHandler(leIDProof3_SelectedIndexChanged);
            cbcTaxResi3.PopupClosed -= new ClosePopupEventHandler(cbcTaxResi3_PopupClosed);
            cbcTaxResi3.SelectedIndexChanged -= new RoutedEventHandler(cbcTaxResi3_SelectedIndexChanged);

            leIDProof4.SelectedIndexChanged -= new RoutedEventHandler(leIDProof4_SelectedIndexChanged);
            leIDProof4.PopupClosed -= new ClosePopupEventHandler(leIDProof4_PopupClosed);
            cbcTaxResi4.PopupClosed -= new ClosePopupEventHandler(cbcTaxResi4_PopupClosed);
            cbcTaxResi4.SelectedIndexChanged -= new RoutedEventHandler(cbcTaxResi4_SelectedIndexChanged);

            leSourceWealth.PopupClosed -= new ClosePopupEventHandler(leSourceWealth_PopupClosed);
            leSourceWealth.SelectedIndexChanged -= new RoutedEventHandler(leSourceWealth_SelectedIndexChanged);

            cbcCorpService.PopupClosed -= new ClosePopupEventHandler(cbcCorpService_PopupClosed);
            cbcCorpService.SelectedIndexChanged -= new RoutedEventHandler(cbcCorpService_SelectedIndexChanged);

            leTaxExmptCode.PopupClosed -= new ClosePopupEventHandler(leTaxExmptCode_PopupClosed);
            leTaxExmptCode.SelectedIndexChanged -= new RoutedEventHandler(leTaxExmptCode_SelectedIndexChanged);

            cbcFIIFlag.PopupClosed -= new ClosePopupEventHandler(cbcFIIFlag_PopupClosed);
            cbcFIIFlag.SelectedIndexChanged -= new RoutedEventHandler(cbcFIIFlag_SelectedIndexChanged);

            leTaxPayReason1.SelectedIndexChanged -= new RoutedEventHandler(leTaxPayReason1_SelectedIndexChanged);
            leTaxPayReason1.PopupClosed -= new ClosePopupEventHandler(leTaxPayReason1_PopupClosed);

            leTaxPayReason2.SelectedIndexChanged -= new RoutedEventHandler(leTaxPayReason2_SelectedIndexChanged);
            leTaxPayReason2.PopupClosed -= new ClosePopupEventHandler(leTaxPayReason2_PopupClosed);

            leTaxPayReason3.SelectedIndexChanged -= new RoutedEventHandler(leTaxPayReason3_SelectedIndexChanged);
            leTaxPayReason3.PopupClosed -= new ClosePopupEventHandler(leTaxPayReason3_PopupClosed);

            leTaxPayReason4.SelectedIndexChanged -= new RoutedEventHandler(leTaxPayReason4_SelectedIndexChanged);
            leTaxPayReason4.PopupClosed -= new ClosePopupEventHandler(leTaxPayReason4_PopupClosed);

            // The shared PopupOpenedEvent handler is removed from each lookup that listed it.
            leIDProof1.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            cbcTaxResi1.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            leIDProof2.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            cbcTaxResi2.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            leIDProof3.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            cbcTaxResi3.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            leIDProof4.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            cbcTaxResi4.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            leSourceWealth.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            leTaxExmptCode.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            leTaxPayReason1.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            leTaxPayReason2.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            leTaxPayReason3.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            leTaxPayReason4.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);

            // Chained assignments run from right to left, so every property named in the chain
            // ends up null.
            cbcDataSource.ToolTip = cbcListedExch.ToolTip = cbcFatcaCategory.ToolTip = cbcAddressType.ToolTip = txtPlaceofBirth.ToolTip = cbcNatureBusiness.ToolTip =
                cbcTaxResi1.ToolTip = txtTaxPayId1.ToolTip = cbcTaxResi2.ToolTip = txtTaxPayID2.ToolTip = cbcTaxResi3.ToolTip = txtTaxPayID3.ToolTip = cbcTaxResi4.ToolTip = txtTaxPayID4.ToolTip =
                cbcCorpService.ToolTip = leTaxExmptCode.ToolTip = cbcFIIFlag.ToolTip = leTaxPayReason1.ToolTip = leTaxPayReason2.ToolTip = leTaxPayReason3.ToolTip = leTaxPayReason4.ToolTip = null;

            // Display and value member names are cleared so the editors stop resolving properties
            // on their items.
            cbcDataSource.DisplayMember = cbcListedExch.DisplayMember = cbcFatcaCategory.DisplayMember = cbcAddressType.DisplayMember = leIDProof1.DisplayMember = cbcTaxResi1.DisplayMember =
                leIDProof2.DisplayMember = cbcTaxResi2.DisplayMember = cbcTaxResi3.DisplayMember = leIDProof4.DisplayMember = cbcTaxResi4.DisplayMember = cbcCorpService.DisplayMember =
                leTaxExmptCode.DisplayMember = cbcFIIFlag.DisplayMember = leTaxPayReason1.DisplayMember = leTaxPayReason2.DisplayMember = leTaxPayReason3.DisplayMember = leTaxPayReason4.DisplayMember = null;

            cbcDataSource.ValueMember = cbcListedExch.ValueMember = cbcFatcaCategory.ValueMember = cbcAddressType.ValueMember = leIDProof1.ValueMember = cbcTaxResi1.ValueMember =
                leIDProof2.ValueMember = cbcTaxResi2.ValueMember = cbcTaxResi3.ValueMember = leIDProof4.ValueMember = cbcTaxResi4.ValueMember = cbcCorpService.ValueMember =
                leTaxExmptCode.ValueMember = cbcFIIFlag.ValueMember = leTaxPayReason1.ValueMember = leTaxPayReason2.ValueMember = leTaxPayReason3.ValueMember = leTaxPayReason4.ValueMember = null;

            // Clearing DataContext and ItemsSource drops the editors' references to the context
            // and to the loaded lists.
            cbcDataSource.DataContext = cbcListedExch.DataContext = cbcFatcaCategory.DataContext = cbcAddressType.DataContext = leIDProof1.DataContext = cbcTaxResi1.DataContext =
                leIDProof2.DataContext = cbcTaxResi2.DataContext = cbcTaxResi3.DataContext = leIDProof4.DataContext = cbcTaxResi4.DataContext = cbcCorpService.DataContext =
                leTaxExmptCode.DataContext = cbcFIIFlag.DataContext = leTaxPayReason1.DataContext = leTaxPayReason2.DataContext = leTaxPayReason3.DataContext = leTaxPayReason4.DataContext = null;

            cbcDataSource.ItemsSource = cbcListedExch.ItemsSource = cbcFatcaCategory.ItemsSource = cbcAddressType.ItemsSource = leIDProof1.ItemsSource = cbcTaxResi1.ItemsSource =
                leIDProof2.ItemsSource = cbcTaxResi2.ItemsSource = cbcTaxResi3.ItemsSource = leIDProof4.ItemsSource = cbcTaxResi4.ItemsSource = cbcCorpService.ItemsSource =
                leTaxExmptCode.ItemsSource = cbcFIIFlag.ItemsSource = leTaxPayReason1.ItemsSource = leTaxPayReason2.ItemsSource = leTaxPayReason3.ItemsSource = leTaxPayReason4.ItemsSource = null;

            // Popup templates are cleared only on the lookup editors that have them.
            leIDProof1.PopupContentTemplate = cbcTaxResi1.PopupContentTemplate = leIDProof2.PopupContentTemplate = leIDProof3.PopupContentTemplate = leIDProof4.PopupContentTemplate =
                cbcTaxResi2.PopupContentTemplate = cbcTaxResi3.PopupContentTemplate = cbcTaxResi4.PopupContentTemplate = leSourceWealth.PopupContentTemplate = leTaxExmptCode.PopupContentTemplate =
                leTaxPayReason1.PopupContentTemplate = leTaxPayReason2.PopupContentTemplate = leTaxPayReason3.PopupContentTemplate = leTaxPayReason4.PopupContentTemplate = null;

            // Once these fields are null, any handler that still fires sees null editors; several
            // handlers test the editor field for null and return early in that case.
            cbcDataSource = cbcListedExch = cbcFatcaCategory = cbcAddressType = cbcCorpService = cbcFIIFlag = null;
            leIDProof1 = leIDProof2 = leIDProof3 = cbcTaxResi1 = cbcTaxResi2 = cbcTaxResi3 = leIDProof4 = leSourceWealth = cbcTaxResi4 = leTaxExmptCode = null;
            leTaxPayReason1 = leTaxPayReason2 = leTaxPayReason3 = leTaxPayReason4 = null;

            // Masks and text are cleared before the text box fields themselves are set to null,
            // because afterwards the boxes can no longer be reached.
            txtPlaceofBirth.Mask = txtTaxPayId1.Mask = txtTaxPayID2.Mask = txtTaxPayID3.Mask = txtTaxPayID4.Mask = cbcNatureBusiness.Mask = txtTaxPayID3.Mask = txtTaxPayID4.Mask = txtSHGIINno.Mask =
                txtTaxPayReason1.Mask = txtTaxPayReason2.Mask = txtTaxPayReason3.Mask = txtTaxPayReason4.Mask = null;

            txtPlaceofBirth.Text = txtTaxPayId1.Text = txtTaxPayID2.Text = txtTaxPayID3.Text = txtTaxPayID4.Text = cbcNatureBusiness.Text = txtTaxPayID3.Text = txtTaxPayID4.Text =
                txtTaxPayReason1.Text = txtTaxPayReason2.Text = txtTaxPayReason3.Text = txtTaxPayReason4.Text = null;

            txtPlaceofBirth = txtTaxPayId1 = txtTaxPayID2 = txtTaxPayID3 = txtTaxPayID4 = cbcNatureBusiness = txtTaxPayID3 = txtTaxPayID4 = txtSHGIINno =
                txtTaxPayReason1 = txtTaxPayReason2 = txtTaxPayReason3 = txtTaxPayReason4 = null;

            // Both city lists are dropped together.
            _cityper = _citystate = null;

            // Setting _contentLoaded to false lets a later InitializeComponent call load the XAML
            // again instead of returning early.
            this._contentLoaded = false;
            this._CurrActionControl = null;
            this._CurrActionControl1 = null;
            this._CurrCRUDControl = null;
            // The DataContext is cleared while LayoutRoot still exists; after LayoutRoot is null,
            // SHFatcaDetailsContext can no longer be read or written.
            this.LayoutRoot.DataContext = null;
            LayoutRoot = null;
        }
        #endregion

        #region IntializeCRUD
        public void IntializeCRUD()
        {
        }
        #endregion

        #region GetTitle
        /// <summary>
        /// Fixed caption for the container that hosts this control.
        /// </summary>
        public string GetTitle()
        {
            return "Second Holder Fatca Details";
        }
        #endregion

        #region DefaultFocusableControl
        /// <summary>
        /// Returns null, so no editor is named as the first to receive focus.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return null;
            }
        }
        #endregion

        #region IsReadOnly
        /// <summary>
        /// Locks the form through the context's IsReadOnly flag. Unlike AddClick, it leaves
        /// txtSHGIINno's own read-only state as it is.
        /// </summary>
        public void IsReadOnly()
        {
            SHFatcaDetailsContext.IsReadOnly = true;
        }
        #endregion

        #region ReturnCorpServiceCode
        /// <summary>
        /// Maps a corp-service word key to a two-digit code: "One" gives "01" and "Five" gives
        /// "05". Any other input, including null or a display text such as "Gaming / Gambling /
        /// Lottery Services", gives string.Empty. The popup handler uses it, while the selection
        /// handler uses ReturnNumCorpCode instead.
        /// </summary>
        public string ReturnCorpServiceCode(string _value)
        {
            string _cValueMember = string.Empty;
            switch (_value)
            {
                case "One":
                    _cValueMember = "01";
                    break;
                case "Two":
                    _cValueMember = "02";
                    break;
                case "Three":
                    _cValueMember = "03";
                    break;
                case "Four":
                    _cValueMember = "04";
                    break;
                case "Five":
                    _cValueMember = "05";
                    break;
            }

            return _cValueMember;
        }
        #endregion

        #region ReturnAddressTypeCode
        /// <summary>
        /// Maps an address-type word key to a single-digit code: "Three" gives "3". Anything other
        /// than "One" to "Five" gives string.Empty.
        /// </summary>
        public string ReturnAddressTypeCode(string _value)
        {
            string _cValueMember = string.Empty;
            switch (_value)
            {
                case "One":
                    _cValueMember = "1";
                    break;
                case "Two":
                    _cValueMember = "2";
                    break;
                case "Three":
                    _cValueMember = "3";
                    break;
                case "Four":
                    _cValueMember = "4";
                    break;
                case "Five":
                    _cValueMember = "5";
                    break;
            }

            return _cValueMember;
        }
        #endregion

         #region ReturnCodeDesc
        /// <summary>
        /// Reverses both maps above and accepts the one- and two-digit forms, so "4" and "04" both
        /// give "Four". The record loader uses it to turn stored codes back into the word keys of
        /// the _static lists. Input such as "6" or "" gives string.Empty.
        /// </summary>
        public string ReturnCodeDesc(string _value)
        {
            string _cValueMember = string.Empty;
            switch (_value)
            {
                case "1" : case "01":
                    _cValueMember = "One";
                    break;
                case "2"  : case "02":
                    _cValueMember = "Two";
                    break;
                case "3"  : case "03":
                    _cValueMember = "Three";
                    break;
                case "4"  : case "04":
                    _cValueMember = "Four";
                    break;
                case "5"  : case "05":
                    _cValueMember = "Five";
                    break;
            }

            return _cValueMember;
        }
        #endregion

        /// <summary>
        /// Works from the editor's display text rather than its selected item:
        /// ReturnNumAddressCode("Registered Office") gives "4". Text outside that table stores an
        /// empty code. The popup handler sets the same property from the word key, and both routes
        /// produce the same digits.
        /// </summary>
        private void cbcAddressType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null)
                    {
                        var _ls = _static.AddressType;
                        SHFatcaDetailsContext.SHAddressTypeCode = ReturnNumAddressCode(cbcAddressType.Text);
                    }
                }
            }
        }

        /// <summary>
        /// Stores the CValueMember of the selected exchange, and leaves the stored code unchanged
        /// when the selection is cleared. The direct cast expects the items to be ComboBoxData.
        /// </summary>
        private void cbcListedExch_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null)
                    {
                        var _ls_e = _static.ExchangeName;
                        if (cbcListedExch.SelectedItem != null)
                        {
                            var _ls = ((ComboBoxData)cbcListedExch.SelectedItem).CValueMember;
                            SHFatcaDetailsContext.cSHListedExchCode = _ls;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// The shown code writes cSHDatasource only in this handler: it takes the selected
        /// ComboBoxData's CValueMember, and ignores a cleared selection.
        /// </summary>
        private void cbcDataSource_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null)
                    {
                        var _ls_e = _static.DataSource;
                        if (cbcDataSource.SelectedItem != null)
                        {
                            var _ls = ((ComboBoxData)cbcDataSource.SelectedItem).CValueMember;
                            SHFatcaDetailsContext.cSHDatasource = _ls;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Selection-side counterpart of leIDProof1_PopupClosed. The code comes from the selected
        /// getKraIDProofSC instead of EditValue, is stored in SHIDtype1Code, and its description is
        /// looked up again in ItemsSource.
        /// </summary>
        private void leIDProof1_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    // | binds tighter than &&, so the condition reads as context != null &&
                    // (Inserted | Updated), and the null test covers both states.
                    if (SHFatcaDetailsContext != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        // sender is the lookup that raised the event, cast so its SelectedItem can
                        // be read.
                        var _id = sender as LookUpEdit;
                        var IDProof1 = string.Empty;
                        if (leIDProof1 != null)
                        {
                            if (_id.SelectedItem != null)
                            {
                                IDProof1 = (_id.SelectedItem as getKraIDProofSC).Cidproofcode;
                                SHFatcaDetailsContext.SHIDtype1Code = IDProof1;
                                var data = ((LookUpEditBase)leIDProof1).ItemsSource as List<getKraIDProofSC>;
                                var _s = data.Where(j => j.Cidproofcode == IDProof1);
                                if (_s != null) ((TextEditBase)leIDProof1).Text = _s.FirstOrDefault().Cidproofdesc;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Stores the selected row's Ccountry in cSHTaxresidence1 and shows that country's
        /// Cdescription. Through operator precedence, the context null test applies to both states.
        /// </summary>
        private void cbcTaxResi1_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (SHFatcaDetailsContext != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    var _id = sender as LookUpEdit;
                    var TaxResi1 = string.Empty;
                    if (cbcTaxResi1 != null)
                    {
                        if (_id.SelectedItem != null)
                        {
                            TaxResi1 = (_id.SelectedItem as getKraCityStateLookupSC).Ccountry;
                            SHFatcaDetailsContext.cSHTaxresidence1 = TaxResi1;
                            var data = ((LookUpEditBase)cbcTaxResi1).ItemsSource as List<getKraCityStateLookupSC>;
                            var _s = data.Where(j => j.Ccountry == TaxResi1);
                            if (_s != null) ((TextEditBase)cbcTaxResi1).Text = _s.FirstOrDefault().Cdescription;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Second ID proof slot, driven by selection: takes Cidproofcode from the selected row,
        /// stores it in SHIDtype2Code and refreshes the shown description.
        /// </summary>
        private void leIDProof2_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        var _id = sender as LookUpEdit;
                        var IDProof2 = string.Empty;
                        if (leIDProof2 != null)
                        {
                            if (_id.SelectedItem != null)
                            {
                                IDProof2 = (_id.SelectedItem as getKraIDProofSC).Cidproofcode;
                                SHFatcaDetailsContext.SHIDtype2Code = IDProof2;
                                var data = ((LookUpEditBase)leIDProof2).ItemsSource as List<getKraIDProofSC>;
                                var _s = data.Where(j => j.Cidproofcode == IDProof2);
                                if (_s != null) ((TextEditBase)leIDProof2).Text = _s.FirstOrDefault().Cidproofdesc;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Second tax residence slot, driven by selection; the country code goes to
        /// cSHTaxresidence2.
        /// </summary>
        private void cbcTaxResi2_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (SHFatcaDetailsContext != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    var _id = sender as LookUpEdit;
                    var TaxResi2 = string.Empty;
                    if (cbcTaxResi2 != null)
                    {
                        if (_id.SelectedItem != null)
                        {
                            TaxResi2 = (_id.SelectedItem as getKraCityStateLookupSC).Ccountry;
                            SHFatcaDetailsContext.cSHTaxresidence2 = TaxResi2;
                            var data = ((LookUpEditBase)cbcTaxResi2).ItemsSource as List<getKraCityStateLookupSC>;
                            var _s = data.Where(j => j.Ccountry == TaxResi2);
                            if (_s != null) ((TextEditBase)cbcTaxResi2).Text = _s.FirstOrDefault().Cdescription;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Third ID proof slot, driven by selection; the code goes to SHIDtype3Code.
        /// </summary>
        private void leIDProof3_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        var _id = sender as LookUpEdit;
                        var IDProof3 = string.Empty;
                        if (leIDProof3 != null)
                        {
                            if (_id.SelectedItem != null)
                            {
                                IDProof3 = (_id.SelectedItem as getKraIDProofSC).Cidproofcode;
                                SHFatcaDetailsContext.SHIDtype3Code = IDProof3;
                                var data = ((LookUpEditBase)leIDProof3).ItemsSource as List<getKraIDProofSC>;
                                var _s = data.Where(j => j.Cidproofcode == IDProof3);
                                if (_s != null) ((TextEditBase)leIDProof3).Text = _s.FirstOrDefault().Cidproofdesc;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Third tax residence slot, driven by selection; the country code goes to
        /// cSHTaxresidence3.
        /// </summary>
        private void cbcTaxResi3_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (SHFatcaDetailsContext != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    var _id = sender as LookUpEdit;
                    var TaxResi3 = string.Empty;
                    if (cbcTaxResi3 != null)
                    {
                        if (_id.SelectedItem != null)
                        {
                            TaxResi3 = (_id.SelectedItem as getKraCityStateLookupSC).Ccountry;
                            SHFatcaDetailsContext.cSHTaxresidence3 = TaxResi3;
                            var data = ((LookUpEditBase)cbcTaxResi3).ItemsSource as List<getKraCityStateLookupSC>;
                            var _s = data.Where(j => j.Ccountry == TaxResi3);
                            if (_s != null) ((TextEditBase)cbcTaxResi3).Text = _s.FirstOrDefault().Cdescription;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Fourth ID proof slot, driven by selection; the code goes to SHIDtype4Code.
        /// </summary>
        private void leIDProof4_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        var _id = sender as LookUpEdit;
                        var IDProof4 = string.Empty;
                        if (leIDProof4 != null)
                        {
                            if (_id.SelectedItem != null)
                            {
                                IDProof4 = (_id.SelectedItem as getKraIDProofSC).Cidproofcode;
                                SHFatcaDetailsContext.SHIDtype4Code = IDProof4;
                                var data = ((LookUpEditBase)leIDProof4).ItemsSource as List<getKraIDProofSC>;
                                var _s = data.Where(j => j.Cidproofcode == IDProof4);
                                if (_s != null) ((TextEditBase)leIDProof4).Text = _s.FirstOrDefault().Cidproofdesc;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Fourth tax residence slot, driven by selection; the country code goes to
        /// cSHTaxresidence4.
        /// </summary>
        private void cbcTaxResi4_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (SHFatcaDetailsContext != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    var _id = sender as LookUpEdit;
                    var TaxResi4 = string.Empty;
                    if (cbcTaxResi4 != null)
                    {
                        if (_id.SelectedItem != null)
                        {
                            TaxResi4 = (_id.SelectedItem as getKraCityStateLookupSC).Ccountry;
                            SHFatcaDetailsContext.cSHTaxresidence4 = TaxResi4;
                            var data = ((LookUpEditBase)cbcTaxResi4).ItemsSource as List<getKraCityStateLookupSC>;
                            var _s = data.Where(j => j.Ccountry == TaxResi4);
                            if (_s != null) ((TextEditBase)cbcTaxResi4).Text = _s.FirstOrDefault().Cdescription;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Reads the selected getSourceWealthSC from the sender, stores its CCode in
        /// SHSourceofwealthCode and shows CSWealth for that code. A cleared selection changes
        /// nothing.
        /// </summary>
        private void leSourceWealth_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (SHFatcaDetailsContext != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    var id = (sender as LookUpEdit).SelectedItem;
                    var lcSourceWealthCode = string.Empty;
                    if (leSourceWealth != null)
                    {
                        if (id != null)
                        {
                            lcSourceWealthCode = (id as getSourceWealthSC).CCode;
                            SHFatcaDetailsContext.SHSourceofwealthCode = lcSourceWealthCode;
                            var data = ((LookUpEditBase)leSourceWealth).ItemsSource as List<getSourceWealthSC>;
                            var _s = data.Where(j => j.CCode == lcSourceWealthCode);
                            if (_s != null) ((TextEditBase)leSourceWealth).Text = _s.FirstOrDefault().CSWealth;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Sets the corp-service code from the editor's display text through ReturnNumCorpCode, for
        /// example "Foreign Exchange / Money Changer Services" gives "01". Text outside that table
        /// stores an empty code.
        /// </summary>
        private void cbcCorpService_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null)
                    {
                        var _ls = _static.CorpServices;
                        SHFatcaDetailsContext.SHCorpServicesCode = ReturnNumCorpCode(cbcCorpService.Text);
                    }
                }
            }
        }

        /// <summary>
        /// The reason lists hold ComboBoxData, and the code is read from the selected item's
        /// CValueMember. When nothing is selected, value stays empty: the stored reason is left
        /// unchanged, and the box becomes read-only because "" is not "B".
        /// </summary>
        private void leTaxPayReason1_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    string value = string.Empty;
                    if (leTaxPayReason1 != null && (leTaxPayReason1.SelectedItem as ComboBoxData) != null) value = ((ComboBoxData)leTaxPayReason1.SelectedItem).CValueMember;
                    // value starts as string.Empty, so with || this block runs even when no
                    // context is bound.
                    if (SHFatcaDetailsContext != null || value != null)
                    {
                        if (!string.IsNullOrWhiteSpace(value)) SHFatcaDetailsContext.TaxPayReasonSH1 = value;
                        if (value.ToString() == "B") txtTaxPayReason1.IsReadOnly = false;
                        else txtTaxPayReason1.IsReadOnly = true;
                    }
                }
            }
        }

        /// <summary>
        /// Third reason slot, driven by selection: a non-blank code updates TaxPayReasonSH3, and
        /// only "B" unlocks txtTaxPayReason3.
        /// </summary>
        private void leTaxPayReason3_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    string value = string.Empty;
                    if (leTaxPayReason3 != null && (leTaxPayReason3.SelectedItem as ComboBoxData) != null) value = ((ComboBoxData)leTaxPayReason3.SelectedItem).CValueMember;
                    if (SHFatcaDetailsContext != null || value != null)
                    {
                        if (!string.IsNullOrWhiteSpace(value)) SHFatcaDetailsContext.TaxPayReasonSH3 = value;
                        if (value.ToString() == "B") txtTaxPayReason3.IsReadOnly = false;
                        else txtTaxPayReason3.IsReadOnly = true;
                    }
                }
            }
        }

        /// <summary>
        /// Second reason slot, driven by selection: a non-blank code updates TaxPayReasonSH2, and
        /// the box is editable only for "B".
        /// </summary>
        private void leTaxPayReason2_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    string value = string.Empty;
                    if (leTaxPayReason2 != null && (leTaxPayReason2.SelectedItem as ComboBoxData) != null) value = ((ComboBoxData)leTaxPayReason2.SelectedItem).CValueMember;
                    if (SHFatcaDetailsContext != null || value != null)
                    {
                        if (!string.IsNullOrWhiteSpace(value)) SHFatcaDetailsContext.TaxPayReasonSH2 = value;
                        if (value.ToString() == "B") txtTaxPayReason2.IsReadOnly = false;
                        else txtTaxPayReason2.IsReadOnly = true;
                    }
                }
            }
        }

        /// <summary>
        /// Fourth reason slot, driven by selection: a non-blank code updates TaxPayReasonSH4, and
        /// the "B" rule controls txtTaxPayReason4.
        /// </summary>
        private void leTaxPayReason4_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    string value = string.Empty;
                    if (leTaxPayReason4 != null && (leTaxPayReason4.SelectedItem as ComboBoxData) != null) value = ((ComboBoxData)leTaxPayReason4.SelectedItem).CValueMember;
                    if (SHFatcaDetailsContext != null || value != null)
                    {
                        if (!string.IsNullOrWhiteSpace(value)) SHFatcaDetailsContext.TaxPayReasonSH4 = value;
                        if (value.ToString() == "B") txtTaxPayReason4.IsReadOnly = false;
                        else txtTaxPayReason4.IsReadOnly = true;
                    }
                }
            }
        }

        /// <summary>
        /// Stores the selected exemption row's CTaxCode in cSHTaxexemptcode and shows its
        /// CTaxDescription, which the code looks up again in the editor's items.
        /// </summary>
        private void leTaxExmptCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (SHFatcaDetailsContext != null && UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    var id = sender as LookUpEdit;
                    var lcTaxExmptCode = string.Empty;
                    if (leTaxExmptCode != null)
                    {
                        if (id.SelectedItem != null)
                        {
                            lcTaxExmptCode = (id.SelectedItem as getTaxExemptionSC).CTaxCode;
                            SHFatcaDetailsContext.cSHTaxexemptcode = lcTaxExmptCode;
                            var data = ((LookUpEditBase)leTaxExmptCode).ItemsSource as List<getTaxExemptionSC>;
                            var _s = data.Where(j => j.CTaxCode == lcTaxExmptCode);
                            ((TextEditBase)leTaxExmptCode).Text = _s.FirstOrDefault().CTaxDescription;
                        }
                    }
                }
            }
        }

        #region ReturnNumAddressCode
        /// <summary>
        /// Maps address-type display text to the same digits that ReturnAddressTypeCode gives for
        /// word keys: "Residential" gives "2" and "Unspecified" gives "5". Matching is exact and
        /// case-sensitive, so any other text gives string.Empty.
        /// </summary>
        public string ReturnNumAddressCode(string _value)
        {
            string _cValueMember = string.Empty;
            switch (_value)
            {
                case "Residential or Business":
                    _cValueMember = "1";
                    break;
                case "Residential":
                    _cValueMember = "2";
                    break;
                case "Business":
                    _cValueMember = "3";
                    break;
                case "Registered Office":
                    _cValueMember = "4";
                    break;
                case "Unspecified":
                    _cValueMember = "5";
                    break;
            }

            return _cValueMember;
        }
        #endregion

        #region ReturnNumCorpCode
        /// <summary>
        /// Maps corp-service display text to two-digit codes: "Money laundering / Pawning" gives
        /// "03", and a single space gives "04". Matching is exact, so any other text, including "",
        /// gives string.Empty.
        /// </summary>
        public string ReturnNumCorpCode(string _value)
        {
            string _cValueMember = string.Empty;
            switch (_value)
            {
                case "Foreign Exchange / Money Changer Services": //1
                    _cValueMember = "01";
                    break;
                case "Gaming / Gambling / Lottery Services": //2
                    _cValueMember = "02";
                    break;
                case "Money laundering / Pawning": //3
                    _cValueMember = "03";
                    break;
                case " ":
                    _cValueMember = "04";
                    break;
            }

            return _cValueMember;
        }
        #endregion

        #region _MasterProxy_getMasterDetailsCompleted
        /// <summary>
        /// Fills the lookups from the master-data reply.
        /// </summary>
        private void _MasterProxy_getMasterDetailsCompleted(object sender, getMasterDetailsCompletedEventArgs e)
        {
            List<ListContainer> myListItemCollection = null;
            IsLoading = false;
            // IsLoading is cleared before the checks, so the busy state ends even when the call
            // failed. Decompression runs only when ErrorHandle returns true. The handler then
            // reads list positions 24 (ID proof rows, decoded separately for each of the four
            // lookups), 33 (tax residence rows), 34 (source of wealth rows) and 35 (exemption
            // rows).
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out myListItemCollection, false))
            {
                //leIDProof1
                leIDProof1.ItemsSource = DeCompressor.Execute<List<getKraIDProofSC>>(myListItemCollection[24].ListItem);
                // Display and value members name the getKraIDProofSC properties that the ID proof
                // handlers search and show.
                leIDProof1.DisplayMember = "Cidproofdesc";
                leIDProof1.ValueMember = "Cidproofcode";

                //leIDProof2
                leIDProof2.ItemsSource = DeCompressor.Execute<List<getKraIDProofSC>>(myListItemCollection[24].ListItem);
                leIDProof2.DisplayMember = "Cidproofdesc";
                leIDProof2.ValueMember = "Cidproofcode";

                //leIDProof3
                leIDProof3.ItemsSource = DeCompressor.Execute<List<getKraIDProofSC>>(myListItemCollection[24].ListItem);
                leIDProof3.DisplayMember = "Cidproofdesc";
                leIDProof3.ValueMember = "Cidproofcode";

                //leIDProof4
                leIDProof4.ItemsSource = DeCompressor.Execute<List<getKraIDProofSC>>(myListItemCollection[24].ListItem);
                leIDProof4.DisplayMember = "Cidproofdesc";
                leIDProof4.ValueMember = "Cidproofcode";

                //CbcTaxResi1
                cbcTaxResi1.ItemsSource = DeCompressor.Execute<List<getKraCityStateLookupSC>>(myListItemCollection[33].ListItem);
                // Tax residence lookups use Ccountry as the value and Cdescription as the text,
                // the same members their handlers match on.
                cbcTaxResi1.ValueMember = "Ccountry";
                cbcTaxResi1.DisplayMember = "Cdescription";

                //CbcTaxResi2
                cbcTaxResi2.ItemsSource = DeCompressor.Execute<List<getKraCityStateLookupSC>>(myListItemCollection[33].ListItem);
                cbcTaxResi2.ValueMember = "Ccountry";
                cbcTaxResi2.DisplayMember = "Cdescription";

                //CbcTaxResi3
                cbcTaxResi3.ItemsSource = DeCompressor.Execute<List<getKraCityStateLookupSC>>(myListItemCollection[33].ListItem);
                cbcTaxResi3.ValueMember = "Ccountry";
                cbcTaxResi3.DisplayMember = "Cdescription";

                //CbcTaxResi4
                cbcTaxResi4.ItemsSource = DeCompressor.Execute<List<getKraCityStateLookupSC>>(myListItemCollection[33].ListItem);
                cbcTaxResi4.ValueMember = "Ccountry";
                cbcTaxResi4.DisplayMember = "Cdescription";

                //leSourceWealth
                leSourceWealth.ItemsSource = DeCompressor.Execute<List<getSourceWealthSC>>(myListItemCollection[34].ListItem);
                // Source of wealth is keyed by CCode and shows CSWealth.
                leSourceWealth.DisplayMember = "CSWealth";
                leSourceWealth.ValueMember = "CCode";

                //leTaxExmptCode
                leTaxExmptCode.ItemsSource = DeCompressor.Execute<List<getTaxExemptionSC>>(myListItemCollection[35].ListItem);
                // Exemptions are keyed by CTaxCode and show CTaxDescription.
                leTaxExmptCode.DisplayMember = "CTaxDescription";
                leTaxExmptCode.ValueMember = "CTaxCode";

                // The GIIN box is locked once master data arrives; AddClick and
                // cbcFIIFlag_SelectedIndexChanged are the other places that set it.
                txtSHGIINno.IsReadOnly = true;
            }
        }
        #endregion

        #region _MasterProxy_getFatcaDetailsCompleted
        /// <summary>
        /// Binds the fetched record and fills its display-text fields.
        /// </summary>
        private void _MasterProxy_getFatcaDetailsCompleted(object sender, getFatcaDetailsCompletedEventArgs e)
        {
            // The busy state is cleared first, so it also ends when the reply is an error or
            // empty.
            IsLoading = false;
            List<ListContainer> myListItemCollection = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out myListItemCollection, false))
            {
                // An empty reply leaves the blank context that getRecord bound in place.
                if (myListItemCollection.Count > 0)
                {
                    // The record list is decoded from position 2 of the reply.
                    var _SHFatcaDetails = DeCompressor.Execute<List<SecondHolderFatcaDetailsSC>>(myListItemCollection[2].ListItem);
                    var _AddressType = _static.AddressType; //AddressType
                    var _CorpServices = _static.CorpServices;   //CorpServices
                    var _ExchangeName = _static.ExchangeName;   //ExhangeName

                    // Only the first record is used; with zero records the blank context stays
                    // bound.
                    if (_SHFatcaDetails != null && _SHFatcaDetails.Count > 0)
                    {
                        // Rebinds the form to the received record, so the display fields set below
                        // are written onto that object.
                        SHFatcaDetailsContext = _SHFatcaDetails[0];
                        // Stored codes are turned back into word keys, for example
                        // SHAddressTypeCode "2" or "02" gives "Two". The key is then matched
                        // against CValueMember in _static.AddressType or _static.CorpServices to
                        // find the display text.
                        string _GetAddressCode = ReturnCodeDesc(_SHFatcaDetails[0].SHAddressTypeCode.ToString());
                        string _GetCorpServiceCode = ReturnCodeDesc(_SHFatcaDetails[0].SHCorpServicesCode.ToString());
                        var _GetAddressType = _AddressType.Where(obj => obj.CValueMember == _GetAddressCode).ToList();
                        var _GetCorpService = _CorpServices.Where(obj => obj.CValueMember == _GetCorpServiceCode).ToList();
                        // The listed-exchange code needs no conversion and is matched directly
                        // against _static.ExchangeName.
                        var _ListedExch = _ExchangeName.Where(obj => obj.CValueMember == _SHFatcaDetails[0].cSHListedExchCode.ToString()).ToList();  //Listed exchange
                        // Each display field is set only when a match exists; otherwise it keeps
                        // the value that came with the record.
                        if (_GetAddressType != null && _GetAddressType.Count > 0) SHFatcaDetailsContext.cSHAddresstype = _GetAddressType.FirstOrDefault().DisplayMember.ToString();
                        if (_GetCorpService != null && _GetCorpService.Count > 0) SHFatcaDetailsContext.cSHCorposervice = _GetCorpService.FirstOrDefault().DisplayMember.ToString();
                        if (_ListedExch != null && _ListedExch.Count > 0) SHFatcaDetailsContext.cSHListedExch = _ListedExch.FirstOrDefault().DisplayMember.ToString();

                        // When the state is "Updated", the loaded record stays editable; any other
                        // state shows it read-only.
                        if (UserAction.CrudState == "Updated") SHFatcaDetailsContext.IsReadOnly = false;
                        else SHFatcaDetailsContext.IsReadOnly = true;
                    }
                }
            }
        }
        #endregion
   }
}
