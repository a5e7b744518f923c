/*
 * Backs an editing panel for a second holder's FATCA details, whose fields bind to one
 * SecondHolderFatcaDetailsSC held as LayoutRoot's DataContext. FillDetails requests lookup lists
 * from the master service, and its completion handler binds fixed entries of the reply to the
 * lookup editors. getRecord fetches a saved record, makes it the context and turns its stored
 * codes into display text. The PopupClosed and SelectedIndexChanged handlers do nothing unless
 * UserAction.CrudState reads "Inserted" or "Updated", and most of them copy the chosen code into
 * the context and the matching description into the editor.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using DevExpress.Xpf.Editors.Settings;
using System.Linq.Expressions;
using System.ServiceModel;
using System.Runtime.Serialization;
using Model;
using FenraTo.MasterProxy;
using FenraTo.ClientMaster.Helper;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using AppControls;

namespace FenraTo.ClientMasterInst
{
    /// <summary>
    /// Interaction logic for SecondHolderFatcaDetails.xaml
    /// </summary>
    [DataContract]
    public partial class SecondHolderFatcaDetails : BaseControl, IBaseControl
    {
        /// <summary>
        /// Typed view of LayoutRoot.DataContext. The setter rebinds every field in the layout to
        /// the new object. The getter's cast throws InvalidCastException if the DataContext holds
        /// some other type. A null DataContext comes back as null, which is why the handlers test
        /// this property before writing to it.
        /// </summary>
        public SecondHolderFatcaDetailsSC SHFatcaDetailsContext
        {
            get { return (SecondHolderFatcaDetailsSC)LayoutRoot.DataContext; }
            set { LayoutRoot.DataContext = value; }
        }

        private App app = (App)Application.Current;
        /// <summary>
        /// Proxy for the master service, replaced by FillDetails and getRecord each time they start
        /// a request.
        /// </summary>
        private MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// Source of the fixed combo lists (AddressType, CorpServices, ExchangeName,
        /// NatureBusiness, DataSource). The handlers search their CValueMember and DisplayMember
        /// pairs. It also supplies the shared popup-opened behaviour.
        /// </summary>
        private StaticCollection _static = new StaticCollection();

        private List<getCityStateLookupSC> _cityper = new List<getCityStateLookupSC>();
        private List<getCityStateLookupSC> _citystate = new List<getCityStateLookupSC>();

        /// <summary>
        /// Starts with an empty context so the bindings have an object before any record or lookup
        /// data arrives.
        /// </summary>
        public SecondHolderFatcaDetails()
        {
            InitializeComponent();
            SHFatcaDetailsContext = new SecondHolderFatcaDetailsSC();

            // Lookups load here only when no CRUD state is set yet. Otherwise AddClick loads them
            // on demand when it finds the ID proof editor still without items.
            if (UserAction.CrudState == null)
            { FillDetails(); }
        }

        /// <summary>
        /// Starts the asynchronous fetch of the lookup lists. The editors are filled later by
        /// _MasterProxy_getMasterDetailsCompleted, not by this method, so the lookups stay empty
        /// until that reply is processed.
        /// </summary>
        public void FillDetails()
        {
            // A fresh client is created on every call, so repeated calls each attach one handler
            // to their own proxy instead of stacking handlers on a shared one.
            _MasterProxy = ServiceFactory.CreateMasterClient();

            // The completion handler reads entries 24, 33, 34 and 35 of the reply, so it expects
            // this request to return at least 36 container entries.
            _MasterProxy.getMasterDetailsAsync(33, "");

            _MasterProxy.getMasterDetailsCompleted += new EventHandler<FenraTo.MasterProxy.getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
        }

        #region[Event]
        /// <summary>
        /// Deserializes the lookup reply and binds four lists. The entry at index 24 goes to all
        /// four ID proof editors and index 33 to all four tax residence editors. Index 34 feeds
        /// source of wealth and index 35 the tax exemption code. DisplayMember and ValueMember are
        /// given as property-name strings, so they must match the properties of the deserialized
        /// item types.
        /// </summary>
        private void _MasterProxy_getMasterDetailsCompleted(object sender, FenraTo.MasterProxy.getMasterDetailsCompletedEventArgs e)
        {
            List<ListContainer> _listcontainer = null;

            // Cleared before the error check, so the loading indicator stops even when the call
            // failed or the reply cannot be decoded.
            IsLoading = false;

            // Binding goes on only when ErrorHandle reports no error and Execute reports a
            // successful decode into _listcontainer. If either returns false, the editors keep
            // whatever ItemsSource they had.
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, out _listcontainer))
                {
                    // Execute is called once per editor for the same entry, so each ID proof
                    // editor receives the result of its own decode. Codes are held in Cidproofcode
                    // and shown through Cidproofdesc.
                    leIDProof1.ItemsSource = DeCompressor.Execute<List<getKraIDProofSC>>(_listcontainer[24].ListItem);
                    leIDProof1.DisplayMember = "Cidproofdesc"; leIDProof1.ValueMember = "Cidproofcode";
                    leIDProof2.ItemsSource = DeCompressor.Execute<List<getKraIDProofSC>>(_listcontainer[24].ListItem);
                    leIDProof2.DisplayMember = "Cidproofdesc"; leIDProof2.ValueMember = "Cidproofcode";
                    leIDProof3.ItemsSource = DeCompressor.Execute<List<getKraIDProofSC>>(_listcontainer[24].ListItem);
                    leIDProof3.DisplayMember = "Cidproofdesc"; leIDProof3.ValueMember = "Cidproofcode";
                    leIDProof4.ItemsSource = DeCompressor.Execute<List<getKraIDProofSC>>(_listcontainer[24].ListItem);
                    leIDProof4.DisplayMember = "Cidproofdesc"; leIDProof4.ValueMember = "Cidproofcode";

                    // The tax residence editors store the Ccountry value and display Cdescription.
                    // The PopupClosed and SelectedIndexChanged handlers below look codes up by
                    // Ccountry in these same ItemsSource lists.
                    cbcTaxResi1.ItemsSource = DeCompressor.Execute<List<getKraCityStateLookupSC>>(_listcontainer[33].ListItem);
                    cbcTaxResi1.ValueMember = "Ccountry"; cbcTaxResi1.DisplayMember = "Cdescription";
                    cbcTaxResi2.ItemsSource = DeCompressor.Execute<List<getKraCityStateLookupSC>>(_listcontainer[33].ListItem);
                    cbcTaxResi2.ValueMember = "Ccountry"; cbcTaxResi2.DisplayMember = "Cdescription";
                    cbcTaxResi3.ItemsSource = DeCompressor.Execute<List<getKraCityStateLookupSC>>(_listcontainer[33].ListItem);
                    cbcTaxResi3.ValueMember = "Ccountry"; cbcTaxResi3.DisplayMember = "Cdescription";
                    cbcTaxResi4.ItemsSource = DeCompressor.Execute<List<getKraCityStateLookupSC>>(_listcontainer[33].ListItem);
                    cbcTaxResi4.ValueMember = "Ccountry"; cbcTaxResi4.DisplayMember = "Cdescription";

                    // Source of wealth stores CCode and shows CSWealth; its handlers search this
                    // list by CCode.
                    leSourceWealth.ItemsSource = DeCompressor.Execute<List<getSourceWealthSC>>(_listcontainer[34].ListItem);
                    leSourceWealth.DisplayMember = "CSWealth"; leSourceWealth.ValueMember = "CCode";

                    // Tax exemption stores CTaxCode and shows CTaxDescription; its handlers search
                    // this list by CTaxCode.
                    leTaxExmptCode.ItemsSource = DeCompressor.Execute<List<getTaxExemptionSC>>(_listcontainer[35].ListItem);
                    leTaxExmptCode.DisplayMember = "CTaxDescription"; leTaxExmptCode.ValueMember = "CTaxCode";

                    // The GIIN box is locked once lookups load. AddClick and
                    // cbcFIIFlag_SelectedIndexChanged reopen it depending on the mode and on
                    // whether the FFI flag is "NA".
                    txtSHGIINno.IsReadOnly = true;
                }
            }
        }

        /// <summary>
        /// Copies the first ID proof code chosen in the popup into SHIDtype1Code, then shows that
        /// code's description in the editor. It is the only ID proof PopupClosed handler that
        /// checks for a missing or differently typed list before searching it.
        /// </summary>
        private void leIDProof1_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                // The single | evaluates both comparisons. The body runs when CrudState's text is
                // exactly "Inserted" or "Updated", so for any other text the popup choice is
                // ignored.
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    // The handler goes on only when both the context and the chosen value are
                    // present.
                    if (SHFatcaDetailsContext != null && e.EditValue != null)
                    {
                        // A value whose text is blank, e.g. "  ", is stored as string.Empty rather
                        // than as the whitespace itself; other text is stored unchanged.
                        SHFatcaDetailsContext.SHIDtype1Code = (!string.IsNullOrWhiteSpace(e.EditValue.ToString())) ? e.EditValue.ToString() : string.Empty;

                        if (leIDProof1 != null)
                        { var list = leIDProof1.ItemsSource as List<Model.getKraIDProofSC>;
                            // If no item has this code, FirstOrDefault yields null and Text is
                            // left as it was.
                            var IDProof1 = list != null ? list.FirstOrDefault(j => j.Cidproofcode == e.EditValue.ToString()) : null; if (IDProof1 != null) leIDProof1.Text = IDProof1.Cidproofdesc; }
                    }
                }
            }
        }

        /// <summary>
        /// Same flow as the first ID proof handler, writing SHIDtype2Code. The code is written only
        /// when EditValue is non-null. The description comes from the first item in leIDProof2's
        /// list whose Cidproofcode matches.
        /// </summary>
        private void leIDProof2_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null || e.EditValue != null)
                    {
                        if (e.EditValue != null)
                            SHFatcaDetailsContext.SHIDtype2Code = (!string.IsNullOrWhiteSpace(e.EditValue.ToString())) ? e.EditValue.ToString() : string.Empty;

                        if (leIDProof2 != null)
                        { var list = leIDProof2.ItemsSource as List<Model.getKraIDProofSC>;
                            var IDProof2 = list.Where(j => j.Cidproofcode == e.EditValue.ToString()); if (IDProof2 != null) leIDProof2.Text = IDProof2.FirstOrDefault().Cidproofdesc; }
                    }
                }
            }
        }

        /// <summary>
        /// Third ID proof: writes SHIDtype3Code from a non-null popup value and shows the matching
        /// description from leIDProof3's list.
        /// </summary>
        private void leIDProof3_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null || e.EditValue != null)
                    {
                        if (e.EditValue != null)
                            SHFatcaDetailsContext.SHIDtype3Code = (!string.IsNullOrWhiteSpace(e.EditValue.ToString())) ? e.EditValue.ToString() : string.Empty;

                        if (leIDProof3 != null)
                        { var list = leIDProof3.ItemsSource as List<Model.getKraIDProofSC>;
                            var IDProof3 = list.Where(j => j.Cidproofcode == e.EditValue.ToString()); if (IDProof3 != null) leIDProof3.Text = IDProof3.FirstOrDefault().Cidproofdesc; }
                    }
                }
            }
        }

        /// <summary>
        /// Fourth ID proof: same as the third, writing SHIDtype4Code and searching leIDProof4's
        /// list.
        /// </summary>
        private void leIDProof4_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null || e.EditValue != null)
                    {
                        if (e.EditValue != null)
                            SHFatcaDetailsContext.SHIDtype4Code = (!string.IsNullOrWhiteSpace(e.EditValue.ToString())) ? e.EditValue.ToString() : string.Empty;

                        if (leIDProof4 != null)
                        { var list = leIDProof4.ItemsSource as List<Model.getKraIDProofSC>;
                            var IDProof4 = list.Where(j => j.Cidproofcode == e.EditValue.ToString()); if (IDProof4 != null) leIDProof4.Text = IDProof4.FirstOrDefault().Cidproofdesc; }
                    }
                }
            }
        }

        /// <summary>
        /// Stores the chosen source-of-wealth code in SHSourceofwealthCode. When a list item with
        /// that CCode exists, its CSWealth text is shown; otherwise the text stays unchanged.
        /// </summary>
        private void leSourceWealth_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && e.EditValue != null)
                    {
                        SHFatcaDetailsContext.SHSourceofwealthCode = (!string.IsNullOrWhiteSpace(e.EditValue.ToString())) ? e.EditValue.ToString() : string.Empty;

                        if (leSourceWealth != null)
                        { var list = leSourceWealth.ItemsSource as List<Model.getSourceWealthSC>;
                            var sourceWealth = list.FirstOrDefault(j => j.CCode == e.EditValue.ToString()); if (sourceWealth != null) leSourceWealth.Text = sourceWealth.CSWealth; }
                    }
                }
            }
        }

        /// <summary>
        /// Stores the first tax residence country code in cSHTaxresidence1. It then shows the
        /// Cdescription of the first list item whose Ccountry equals it; with no match the text
        /// stays unchanged.
        /// </summary>
        private void cbcTaxResi1_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && e.EditValue != null)
                    {
                        SHFatcaDetailsContext.cSHTaxresidence1 = (!string.IsNullOrWhiteSpace(e.EditValue.ToString())) ? e.EditValue.ToString() : string.Empty;

                        if (cbcTaxResi1 != null)
                        { var list = cbcTaxResi1.ItemsSource as List<Model.getKraCityStateLookupSC>;
                            var TaxResi1 = list.FirstOrDefault(j => j.Ccountry == e.EditValue.ToString()); if (TaxResi1 != null) cbcTaxResi1.Text = TaxResi1.Cdescription; }
                    }
                }
            }
        }

        /// <summary>
        /// Second tax residence: same as the first, writing cSHTaxresidence2 and searching
        /// cbcTaxResi2's list.
        /// </summary>
        private void cbcTaxResi2_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && e.EditValue != null)
                    {
                        SHFatcaDetailsContext.cSHTaxresidence2 = (!string.IsNullOrWhiteSpace(e.EditValue.ToString())) ? e.EditValue.ToString() : string.Empty;

                        if (cbcTaxResi2 != null)
                        { var list = cbcTaxResi2.ItemsSource as List<Model.getKraCityStateLookupSC>;
                            var TaxResi2 = list.FirstOrDefault(j => j.Ccountry == e.EditValue.ToString()); if (TaxResi2 != null) cbcTaxResi2.Text = TaxResi2.Cdescription; }
                    }
                }
            }
        }

        /// <summary>
        /// Third tax residence: same as the first, writing cSHTaxresidence3 and searching
        /// cbcTaxResi3's list.
        /// </summary>
        private void cbcTaxResi3_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && e.EditValue != null)
                    {
                        SHFatcaDetailsContext.cSHTaxresidence3 = (!string.IsNullOrWhiteSpace(e.EditValue.ToString())) ? e.EditValue.ToString() : string.Empty;

                        if (cbcTaxResi3 != null)
                        { var list = cbcTaxResi3.ItemsSource as List<Model.getKraCityStateLookupSC>;
                            var TaxResi3 = list.FirstOrDefault(j => j.Ccountry == e.EditValue.ToString()); if (TaxResi3 != null) cbcTaxResi3.Text = TaxResi3.Cdescription; }
                    }
                }
            }
        }

        /// <summary>
        /// Fourth tax residence: same as the first, writing cSHTaxresidence4 and searching
        /// cbcTaxResi4's list.
        /// </summary>
        private void cbcTaxResi4_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && e.EditValue != null)
                    {
                        SHFatcaDetailsContext.cSHTaxresidence4 = (!string.IsNullOrWhiteSpace(e.EditValue.ToString())) ? e.EditValue.ToString() : string.Empty;

                        if (cbcTaxResi4 != null)
                        { var list = cbcTaxResi4.ItemsSource as List<Model.getKraCityStateLookupSC>;
                            var TaxResi4 = list.FirstOrDefault(j => j.Ccountry == e.EditValue.ToString()); if (TaxResi4 != null) cbcTaxResi4.Text = TaxResi4.Cdescription; }
                    }
                }
            }
        }

        /// <summary>
        /// Stores the chosen exemption code in cSHTaxexemptcode and looks up its description by
        /// CTaxCode in leTaxExmptCode's list.
        /// </summary>
        private void leTaxExmptCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && e.EditValue != null)
                    {
                        SHFatcaDetailsContext.cSHTaxexemptcode = (!string.IsNullOrWhiteSpace(e.EditValue.ToString())) ? e.EditValue.ToString() : string.Empty;

                        if (leTaxExmptCode != null)
                        { var list = leTaxExmptCode.ItemsSource as List<Model.getTaxExemptionSC>;
                            var TextTaxExmptCode = list.FirstOrDefault(j => j.CTaxCode == e.EditValue.ToString());
                            // Here the description is set only when a matching item is found.
                            if (TextTaxExmptCode != null) leTaxExmptCode.Text = TextTaxExmptCode.CTaxDescription; }
                    }
                }
            }
        }

        /// <summary>
        /// Listed exchange: the code goes into cSHListedExchCode. The display text comes from
        /// _static.ExchangeName rather than from the editor's ItemsSource, matched on CValueMember.
        /// </summary>
        private void cbcListedExch_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && e.EditValue != null)
                    {
                        SHFatcaDetailsContext.cSHListedExchCode = (!string.IsNullOrWhiteSpace(e.EditValue.ToString())) ? e.EditValue.ToString() : string.Empty;

                        var cbcombo = _static.ExchangeName;
                        var dt = cbcombo.Where(i => i.CValueMember == e.EditValue.ToString());
                        if (dt != null) cbcListedExch.Text = dt.FirstOrDefault().DisplayMember;
                    }
                }
            }
        }

        /// <summary>
        /// The address type popup yields a word value, e.g. "Two", which ReturnAddressTypeCode
        /// turns into the stored digit "2". A word outside "One" to "Five" stores an empty string.
        /// </summary>
        private void cbcAddressType_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && e.EditValue != null)
                    {
                        SHFatcaDetailsContext.SHAddressTypeCode = ReturnAddressTypeCode(e.EditValue.ToString());

                        // Display text comes from the _static.AddressType entry whose CValueMember
                        // equals the word value. The load handler also matches this list by word,
                        // after ReturnCodeDesc.
                        var cbcombo = _static.AddressType;
                        var dt = cbcombo.Where(i => i.CValueMember == e.EditValue.ToString());
                        if (dt != null) cbcAddressType.Text = dt.FirstOrDefault().DisplayMember;
                    }
                }
            }
        }

        /// <summary>
        /// Copies the country of birth code into SHCountryBirthCode; unlike most popup handlers
        /// here it sets no editor text.
        /// </summary>
        private void cbcCountryBirth_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && e.EditValue != null)
                    {
                        // The outer check already rules out a null value, so the country of birth
                        // is written directly.
                        SHFatcaDetailsContext.SHCountryBirthCode = (!string.IsNullOrWhiteSpace(e.EditValue.ToString())) ? e.EditValue.ToString() : string.Empty;
                    }
                }
            }
        }

        /// <summary>
        /// Corporate service works like address type but with two-digit codes: "Three" is stored as
        /// "03" via ReturnCorpServiceCode. The text comes from the _static.CorpServices entry
        /// matching the word value.
        /// </summary>
        private void cbcCorpService_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && e.EditValue != null)
                    {
                        SHFatcaDetailsContext.SHCorpServicesCode = ReturnCorpServiceCode(e.EditValue.ToString());

                        var cbcombo = _static.CorpServices;
                        var dt = cbcombo.Where(i => i.CValueMember == e.EditValue.ToString());
                        if (dt != null) cbcCorpService.Text = dt.FirstOrDefault().DisplayMember;
                    }
                }
            }
        }

        /// <summary>
        /// Stores the FFI flag value in cSHFFIFEflag. Whether the GIIN box is editable is decided
        /// separately, in cbcFIIFlag_SelectedIndexChanged, from this stored value.
        /// </summary>
        private void cbcFIIFlag_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && e.EditValue != null)
                    {
                        SHFatcaDetailsContext.cSHFFIFEflag = (!string.IsNullOrWhiteSpace(e.EditValue.ToString())) ? e.EditValue.ToString() : string.Empty;
                    }
                }
            }
        }

        /// <summary>
        /// Stores the popup value as the GIIN number in cSHGIINno, with blank text becoming
        /// string.Empty.
        /// </summary>
        private void cbcGIINno_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && e.EditValue != null)
                    {
                        SHFatcaDetailsContext.cSHGIINno = (!string.IsNullOrWhiteSpace(e.EditValue.ToString())) ? e.EditValue.ToString() : string.Empty;
                    }
                }
            }
        }

        /// <summary>
        /// Locks the GIIN box when the context's FFI flag is exactly "NA". Any other value,
        /// including null or empty, unlocks it.
        /// </summary>
        private void cbcFIIFlag_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null)
                    {
                        // Reads the flag from the context, not from the editor, so the result
                        // depends on the value already stored there when this event fires.
                        if (SHFatcaDetailsContext.cSHFFIFEflag == "NA")
                            txtSHGIINno.IsReadOnly = true;
                        else
                            txtSHGIINno.IsReadOnly = false;
                    }
                }
            }
        }

        /// <summary>
        /// Nature of business: the code is stored as chosen and the text is taken from
        /// _static.NatureBusiness by CValueMember.
        /// </summary>
        private void cbcNatureBusiness_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null && e.EditValue != null)
                    {
                        SHFatcaDetailsContext.SHNatureBusinessCode = (!string.IsNullOrWhiteSpace(e.EditValue.ToString())) ? e.EditValue.ToString() : string.Empty;

                        var cbcombo = _static.NatureBusiness;
                        var dt = cbcombo.Where(i => i.CValueMember == e.EditValue.ToString());
                        if (dt != null) cbcNatureBusiness.Text = dt.FirstOrDefault().DisplayMember;
                    }
                }
            }
        }
        #endregion

        /// <summary>
        /// Prepares the panel for a new or edited record. The string parameter hides the UserAction
        /// type inside this method, so every UserAction here is the passed string. Only its first
        /// character picks the branch: "Inserted" starts with "I" and "Updated" with "U". Other
        /// first characters change nothing beyond the lookup reload.
        /// </summary>
        public void AddClick(string UserAction)
        {
            // Lookups are requested again when the ID proof editor has no items, which happens
            // when the constructor skipped FillDetails because a CRUD state was already set.
            if (leIDProof1.ItemsSource == null && UserAction != null && (UserAction == "Inserted" || UserAction == "Updated"))
                FillDetails();

            if (UserAction.Substring(0, 1) == "I")
            {
                // A new context is created only when the tab is not active and none exists;
                // otherwise the current context object is reused for the insert.
                if (!_TabContainer.TabActive)
                { if (SHFatcaDetailsContext == null) SHFatcaDetailsContext = new SecondHolderFatcaDetailsSC(); }
                SHFatcaDetailsContext.IsReadOnly = false;
                // In insert mode the GIIN box opens regardless of the FFI flag;
                // cbcFIIFlag_SelectedIndexChanged may lock it again once a flag is chosen.
                txtSHGIINno.IsReadOnly = false;
            }

            else if (UserAction.Substring(0, 1) == "U")
            {
                // Update mode unlocks the context and applies the same "NA" rule for the GIIN box
                // as the FFI flag handler, using the loaded record's flag.
                SHFatcaDetailsContext.IsReadOnly = false;
                if (SHFatcaDetailsContext.cSHFFIFEflag == "NA")
                    txtSHGIINno.IsReadOnly = true;
                else
                    txtSHGIINno.IsReadOnly = false;
            }
        }

        /// <summary>
        /// Requests one saved record for the given record number and client code, tagged
        /// "SecondHolderFatcaTab". The result arrives in _MasterProxy_getFatcaDetailsCompleted,
        /// which replaces the context.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
            // The loading indicator is raised only when the tab is not active; the completion
            // handler clears it either way.
            if (!_TabContainer.TabActive)
                IsLoading = true;

            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getFatcaDetailsAsync(RecordNo, Clientcode, "SecondHolderFatcaTab");

            _MasterProxy.getFatcaDetailsCompleted += new EventHandler<FenraTo.MasterProxy.getFatcaDetailsCompletedEventArgs>(_MasterProxy_getFatcaDetailsCompleted);
        }

        /// <summary>
        /// Loads the fetched record and fills the display-text fields that the stored codes alone
        /// do not give. For example, a stored SHAddressTypeCode of "02" or "2" becomes "Two"
        /// through ReturnCodeDesc. That word is matched against CValueMember in
        /// _static.AddressType, and the matching DisplayMember goes into cSHAddresstype. Corporate
        /// services go the same way, while the listed exchange code is matched as stored, without
        /// conversion.
        /// </summary>
        private void _MasterProxy_getFatcaDetailsCompleted(object sender, FenraTo.MasterProxy.getFatcaDetailsCompletedEventArgs e)
        {
            List<ListContainer> _listcontainer = null;
            IsLoading = false;

            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, out _listcontainer))
                {
                    // An empty container list leaves the current context in place.
                    if (_listcontainer.Count > 0)
                    {
                        // The record sits at index 2 of the container list, and only the first
                        // deserialized item is used.
                        var _SHFatcaDetails = DeCompressor.Execute<List<SecondHolderFatcaDetailsSC>>(_listcontainer[2].ListItem);
                        // Assigning the context rebinds the whole layout to the loaded record, so
                        // the text fields set below are written onto the bound object.
                        SHFatcaDetailsContext = _SHFatcaDetails[0];
                        var _AddressType = _static.AddressType;
                        var _CorpServices = _static.CorpServices;
                        var _Exchangename = _static.ExchangeName;

                        // Both columns may hold one-digit or two-digit codes; ReturnCodeDesc
                        // accepts both widths and yields an empty string for anything else.
                        var _GetAddressCode = ReturnCodeDesc(_SHFatcaDetails[0].SHAddressTypeCode.ToString());
                        var _GetCorpServiceCode = ReturnCodeDesc(_SHFatcaDetails[0].SHCorpServicesCode.ToString());

                        var _CityStateforGID = _AddressType.Where(obj => obj.CValueMember == _GetAddressCode).ToList();
                        var _CityStateIdentityCode = _CorpServices.Where(obj => obj.CValueMember == _GetCorpServiceCode).ToList();
                        var _CityStateLicense = _Exchangename.Where(obj => obj.CValueMember == _SHFatcaDetails[0].cSHListedExchCode.ToString()).ToList();

                        // Each display field is set only when a matching entry exists; otherwise
                        // it keeps whatever value came with the loaded record.
                        if (_CityStateforGID.Count > 0) SHFatcaDetailsContext.cSHAddresstype = _CityStateforGID.FirstOrDefault().DisplayMember.ToString();
                        if (_CityStateIdentityCode.Count > 0) SHFatcaDetailsContext.cSHCorposervice = _CityStateIdentityCode.FirstOrDefault().DisplayMember.ToString();
                        if (_CityStateLicense.Count > 0) SHFatcaDetailsContext.cSHListedExch = _CityStateLicense.FirstOrDefault().DisplayMember.ToString();

                        // Only the "Updated" state leaves the loaded record editable. Every other
                        // state, including null, makes it read-only.
                        if (UserAction.CrudState == "Updated")
                            SHFatcaDetailsContext.IsReadOnly = false;
                        else
                            SHFatcaDetailsContext.IsReadOnly = true;
                    }
                }
            }
        }
        #region[Events]
        /// <summary>
        /// Stores the TaxStatusCode of the selected category in cSHFatcaCatCode. A selection that
        /// is not a ClientUccCategoryMasterSC gives null from the as-cast, so nothing is written.
        /// </summary>
        private void cbcFatcaCategory_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    var _fatcacate = cbcFatcaCategory.SelectedItem as ClientUccCategoryMasterSC;
                    if (_fatcacate != null)
                        SHFatcaDetailsContext.cSHFatcaCatCode = _fatcacate.TaxStatusCode;
                }
            }
        }

        /// <summary>
        /// Stores the first tax-payer reason chosen in the popup in TaxPayReasonSH1, writing only
        /// non-null values and turning blank text into string.Empty.
        /// </summary>
        private void leTaxPayReason1_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null || e.EditValue != null)
                    {
                        if (e.EditValue != null)
                            SHFatcaDetailsContext.TaxPayReasonSH1 = (!string.IsNullOrWhiteSpace(e.EditValue.ToString())) ? e.EditValue.ToString() : string.Empty;

                        // Only reason "B" opens the free-text box; "A", a blank or a null value
                        // all lock txtTaxPayReason1.
                        if (e.EditValue != null && e.EditValue.ToString() == "B")
                            txtTaxPayReason1.IsReadOnly = false;
                        else
                            txtTaxPayReason1.IsReadOnly = true;
                    }
                }
            }
        }

        /// <summary>
        /// Second reason: same rule as the first, writing TaxPayReasonSH2 and opening
        /// txtTaxPayReason2 only for "B".
        /// </summary>
        private void leTaxPayReason2_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.EditValue != null)
                        SHFatcaDetailsContext.TaxPayReasonSH2 = (!string.IsNullOrWhiteSpace(e.EditValue.ToString())) ? e.EditValue.ToString() : string.Empty;

                    if (e.EditValue != null && e.EditValue.ToString() == "B")
                        txtTaxPayReason2.IsReadOnly = false;
                    else
                        txtTaxPayReason2.IsReadOnly = true;
                }
            }
        }

        /// <summary>
        /// Third reason: same rule as the first, writing TaxPayReasonSH3 and opening
        /// txtTaxPayReason3 only for "B".
        /// </summary>
        private void leTaxPayReason3_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.EditValue != null)
                        SHFatcaDetailsContext.TaxPayReasonSH3 = (!string.IsNullOrWhiteSpace(e.EditValue.ToString())) ? e.EditValue.ToString() : string.Empty;

                    if (e.EditValue != null && e.EditValue.ToString() == "B")
                        txtTaxPayReason3.IsReadOnly = false;
                    else
                        txtTaxPayReason3.IsReadOnly = true;
                }
            }
        }

        /// <summary>
        /// Fourth reason: same rule as the first, writing TaxPayReasonSH4 and opening
        /// txtTaxPayReason4 only for "B".
        /// </summary>
        private void leTaxPayReason4_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.EditValue != null)
                        SHFatcaDetailsContext.TaxPayReasonSH4 = (!string.IsNullOrWhiteSpace(e.EditValue.ToString())) ? e.EditValue.ToString() : string.Empty;

                    if (e.EditValue != null && e.EditValue.ToString() == "B")
                        txtTaxPayReason4.IsReadOnly = false;
                    else
                        txtTaxPayReason4.IsReadOnly = true;
                }
            }
        }

        /// <summary>
        /// Hands each popup-opened event wired to this method to the shared StaticCollection logic.
        /// </summary>
        private void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            _static.PopupOpened(sender, e);
        }
        #endregion

        #region[others]
        /// <summary>
        /// Locks the record by setting the context's IsReadOnly flag; expects SHFatcaDetailsContext
        /// to be non-null.
        /// </summary>
        public void IsReadOnly()
        {
            SHFatcaDetailsContext.IsReadOnly = true;
        }

        /// <summary>
        /// Fixed caption for this panel.
        /// </summary>
        public string GetTitle()
        {
            return "Second Holder Fatca Details";
        }

        /// <summary>
        /// No control is named for initial focus, so null is returned.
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
        /// Maps the corporate service word to its two-digit stored code, "One" to "01" through
        /// "Five" to "05". Any other text, including differently cased words, returns an empty
        /// string. ReturnCodeDesc reverses this.
        /// </summary>
        public string ReturnCorpServiceCode(string Value)
        {
            string _ReturnCode = string.Empty;

            switch (Value)
            {
                case "One":
                    _ReturnCode = "01";
                    break;
                case "Two":
                    _ReturnCode = "02";
                    break;
                case "Three":
                    _ReturnCode = "03";
                    break;
                case "Four":
                    _ReturnCode = "04";
                    break;
                case "Five":
                    _ReturnCode = "05";
                    break;
            }

            return _ReturnCode;
        }

        /// <summary>
        /// Same word mapping as ReturnCorpServiceCode but to one-digit codes; e.g. "Four" gives
        /// "4", and unmatched text returns an empty string.
        /// </summary>
        public string ReturnAddressTypeCode(string Value)
        {
            string _ReturnCode = string.Empty;

            switch (Value)
            {
                case "One":
                    _ReturnCode = "1";
                    break;
                case "Two":
                    _ReturnCode = "2";
                    break;
                case "Three":
                    _ReturnCode = "3";
                    break;
                case "Four":
                    _ReturnCode = "4";
                    break;
                case "Five":
                    _ReturnCode = "5";
                    break;
            }

            return _ReturnCode;
        }

        /// <summary>
        /// Inverse of both mappings above: a one- or two-digit code gives its word, so "3" and "03"
        /// both give "Three". Unmatched input, such as "6", " 3" or null, returns an empty string.
        /// </summary>
        public string ReturnCodeDesc(string Value)
        {
            string _ReturnCode = string.Empty;

            switch (Value)
            {
                case "1":
                case "01":
                    _ReturnCode = "One";
                    break;
                case "2":
                case "02":
                    _ReturnCode = "Two";
                    break;
                case "3":
                case "03":
                    _ReturnCode = "Three";
                    break;
                case "4":
                case "04":
                    _ReturnCode = "Four";
                    break;
                case "5":
                case "05":
                    _ReturnCode = "Five";
                    break;
            }

            return _ReturnCode;
        }

        #endregion

        #region[For Screen]

        /// <summary>
        /// Recomputes the stored address type code from the editor's current display text via
        /// ReturnNumAddressCode rather than from the selected item. Text that matches none of its
        /// descriptions stores an empty string.
        /// </summary>
        private void cbcAddressType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null)
                    {
                        var _Address = _static.AddressType;
                        SHFatcaDetailsContext.SHAddressTypeCode = ReturnNumAddressCode(cbcAddressType.Text);
                    }
                }
            }
        }

        /// <summary>
        /// Copies the CValueMember of the selected ComboBoxData into cSHListedExchCode; with no
        /// selection the stored code is kept.
        /// </summary>
        private void cbcListedExch_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null)
                    {
                        var _Exchname = _static.ExchangeName;
                        if (cbcListedExch.SelectedItem != null)
                        {
                            var valueExch = ((ComboBoxData)cbcListedExch.SelectedItem).CValueMember; SHFatcaDetailsContext.cSHListedExchCode = valueExch;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same as the listed exchange handler, writing the selected data source value into
        /// cSHDatasource; with no selection the stored value is kept.
        /// </summary>
        private void cbcDataSource_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null)
                    {
                        var _Datasource = _static.DataSource;
                        if (cbcDataSource.SelectedItem != null)
                        {
                            var valueexch = ((ComboBoxData)cbcDataSource.SelectedItem).CValueMember; SHFatcaDetailsContext.cSHDatasource = valueexch;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Selection path for the first ID proof. It takes Cidproofcode from the sending
        /// LookUpEdit's selected getKraIDProofSC and stores it in SHIDtype1Code. It then sets the
        /// editor text to the description found in leIDProof1's list. The inner state test repeats
        /// the outer one.
        /// </summary>
        private void leIDProof1_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                    if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        if (SHFatcaDetailsContext != null)
                        {
                            if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                            {
                                LookUpEdit _lookup = (sender as LookUpEdit);
                                var _lcid1Code = string.Empty;
                                if (leIDProof1 != null)
                                {
                                    if (_lookup.SelectedItem != null)
                                    {
                                        _lcid1Code = (_lookup.SelectedItem as getKraIDProofSC).Cidproofcode; SHFatcaDetailsContext.SHIDtype1Code = _lcid1Code;
                                        
                                        var list = leIDProof1.ItemsSource as List<Model.getKraIDProofSC>;
                                        var lcid1code = list.Where(j => j.Cidproofcode == _lcid1Code); if (lcid1code != null) leIDProof1.Text = lcid1code.FirstOrDefault().Cidproofdesc;
                                    }
                                }
                            }
                        }
                    }
            }
        }

        /// <summary>
        /// Selection path for the first tax residence: the selected item's Ccountry is stored in
        /// cSHTaxresidence1. The first list entry with that country supplies the displayed
        /// Cdescription. The context check comes before the state check here, the reverse of the ID
        /// proof handlers.
        /// </summary>
        private void cbcTaxResi1_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (SHFatcaDetailsContext != null)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        LookUpEdit _lookup = (sender as LookUpEdit);
                        var _leTaxresi1 = string.Empty;
                        if (cbcTaxResi1 != null)
                        {
                            if (_lookup.SelectedItem != null)
                            {
                                _leTaxresi1 = (_lookup.SelectedItem as getKraCityStateLookupSC).Ccountry; SHFatcaDetailsContext.cSHTaxresidence1 = _leTaxresi1;

                                var list = cbcTaxResi1.ItemsSource as List<Model.getKraCityStateLookupSC>;
                                var lcme1CODE = list.Where(j => j.Ccountry == _leTaxresi1); if (lcme1CODE != null) cbcTaxResi1.Text = lcme1CODE.FirstOrDefault().Cdescription;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Selection path for the second ID proof: same steps as the first, writing SHIDtype2Code
        /// and setting leIDProof2's text.
        /// </summary>
        private void leIDProof2_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null)
                    {
                        if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                        {
                            LookUpEdit _lookup = (sender as LookUpEdit);
                            var _lcid2Code = string.Empty;
                            if (leIDProof2 != null)
                            {
                                if (_lookup.SelectedItem != null)
                                {
                                    _lcid2Code = (_lookup.SelectedItem as getKraIDProofSC).Cidproofcode; SHFatcaDetailsContext.SHIDtype2Code = _lcid2Code;

                                    var list = leIDProof2.ItemsSource as List<Model.getKraIDProofSC>;
                                    var lcid2code = list.Where(j => j.Cidproofcode == _lcid2Code); if (lcid2code != null) leIDProof2.Text = lcid2code.FirstOrDefault().Cidproofdesc;
                                }
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Selection path for the second tax residence: same steps as the first, writing
        /// cSHTaxresidence2 and setting cbcTaxResi2's text.
        /// </summary>
        private void cbcTaxResi2_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (SHFatcaDetailsContext != null)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        LookUpEdit _lookup = (sender as LookUpEdit);
                        var _leTaxresi2 = string.Empty;
                        if (cbcTaxResi2 != null)
                        {
                            if (_lookup.SelectedItem != null)
                            {
                                _leTaxresi2 = (_lookup.SelectedItem as getKraCityStateLookupSC).Ccountry; SHFatcaDetailsContext.cSHTaxresidence2 = _leTaxresi2;

                                var list = cbcTaxResi2.ItemsSource as List<Model.getKraCityStateLookupSC>;
                                var lcme2CODE = list.Where(j => j.Ccountry == _leTaxresi2); if (lcme2CODE != null) cbcTaxResi2.Text = lcme2CODE.FirstOrDefault().Cdescription;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Selection path for the third ID proof: same steps as the first, writing SHIDtype3Code
        /// and setting leIDProof3's text.
        /// </summary>
        private void leIDProof3_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                    if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        if (SHFatcaDetailsContext != null)
                        {
                            if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                            {
                                LookUpEdit _lookup = (sender as LookUpEdit);
                                var _lcid3Code = string.Empty;
                                if (leIDProof3 != null)
                                {
                                    if (_lookup.SelectedItem != null)
                                    {
                                        _lcid3Code = (_lookup.SelectedItem as getKraIDProofSC).Cidproofcode; SHFatcaDetailsContext.SHIDtype3Code = _lcid3Code;

                                        var list = leIDProof3.ItemsSource as List<Model.getKraIDProofSC>;
                                        var lcid3code = list.Where(j => j.Cidproofcode == _lcid3Code); if (lcid3code != null) leIDProof3.Text = lcid3code.FirstOrDefault().Cidproofdesc;
                                    }
                                }
                            }
                        }
                    }
            }
        }

        /// <summary>
        /// Selection path for the third tax residence: same steps as the first, writing
        /// cSHTaxresidence3 and setting cbcTaxResi3's text.
        /// </summary>
        private void cbcTaxResi3_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (SHFatcaDetailsContext != null)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        LookUpEdit _lookup = (sender as LookUpEdit);
                        var _leTaxresi3 = string.Empty;
                        if (cbcTaxResi3 != null)
                        {
                            if (_lookup.SelectedItem != null)
                            {
                                _leTaxresi3 = (_lookup.SelectedItem as getKraCityStateLookupSC).Ccountry; SHFatcaDetailsContext.cSHTaxresidence3 = _leTaxresi3;

                                var list = cbcTaxResi3.ItemsSource as List<Model.getKraCityStateLookupSC>;
                                var lcme3CODE = list.Where(j => j.Ccountry == _leTaxresi3); if (lcme3CODE != null) cbcTaxResi3.Text = lcme3CODE.FirstOrDefault().Cdescription;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Selection path for the fourth ID proof: same steps as the first, writing SHIDtype4Code
        /// and setting leIDProof4's text.
        /// </summary>
        private void leIDProof4_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null)
                    {
                        if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                        {
                            LookUpEdit _lookup = (sender as LookUpEdit);
                            var _lcid4Code = string.Empty;
                            if (leIDProof4 != null)
                            {
                                if (_lookup.SelectedItem != null)
                                {
                                    _lcid4Code = (_lookup.SelectedItem as getKraIDProofSC).Cidproofcode; SHFatcaDetailsContext.SHIDtype4Code = _lcid4Code;

                                    var list = leIDProof4.ItemsSource as List<Model.getKraIDProofSC>;
                                    var lcid4code = list.Where(j => j.Cidproofcode == _lcid4Code); if (lcid4code != null) leIDProof4.Text = lcid4code.FirstOrDefault().Cidproofdesc;
                                }
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Selection path for the fourth tax residence: same steps as the first, writing
        /// cSHTaxresidence4 and setting cbcTaxResi4's text.
        /// </summary>
        private void cbcTaxResi4_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (SHFatcaDetailsContext != null)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        LookUpEdit _lookup = (sender as LookUpEdit);
                        var _leTaxresi4 = string.Empty;
                        if (cbcTaxResi4 != null)
                        {
                            if (_lookup.SelectedItem != null)
                            {
                                _leTaxresi4 = (_lookup.SelectedItem as getKraCityStateLookupSC).Ccountry; SHFatcaDetailsContext.cSHTaxresidence4 = _leTaxresi4;

                                var list = cbcTaxResi4.ItemsSource as List<Model.getKraCityStateLookupSC>;
                                var lcme4CODE = list.Where(j => j.Ccountry == _leTaxresi4); if (lcme4CODE != null) cbcTaxResi4.Text = lcme4CODE.FirstOrDefault().Cdescription;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Stores the selected item's CCode in SHSourceofwealthCode and shows the CSWealth of the
        /// first list entry with that code.
        /// </summary>
        private void leSourceWealth_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (SHFatcaDetailsContext != null)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        LookUpEdit _lookup = (sender as LookUpEdit);
                        var _lcSourceWealthCode = string.Empty;
                        if (leSourceWealth != null)
                        {
                            if (_lookup.SelectedItem != null)
                            {
                                _lcSourceWealthCode = (_lookup.SelectedItem as getSourceWealthSC).CCode; SHFatcaDetailsContext.SHSourceofwealthCode = _lcSourceWealthCode;

                                var list = leSourceWealth.ItemsSource as List<Model.getSourceWealthSC>;
                                var lcSourceWealth = list.Where(j => j.CCode == _lcSourceWealthCode); if (lcSourceWealth != null) leSourceWealth.Text = lcSourceWealth.FirstOrDefault().CSWealth;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Recomputes the corporate service code from the editor's display text via
        /// ReturnNumCorpCode. For example, "Gaming / Gambling / Lottery Services" stores "02", and
        /// unmatched text stores an empty string.
        /// </summary>
        private void cbcCorpService_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (SHFatcaDetailsContext != null)
                    {
                        var _corpSserv = _static.CorpServices;
                        SHFatcaDetailsContext.SHCorpServicesCode = ReturnNumCorpCode(cbcCorpService.Text);
                    }
                }
            }
        }

        /// <summary>
        /// Selection path for the first tax-payer reason, read from the selected ComboBoxData's
        /// CValueMember. The value starts as string.Empty. With nothing selected, the stored reason
        /// is kept, but the text box is still locked because "" is not "B".
        /// </summary>
        private void leTaxPayReason1_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    var valleTax1 = string.Empty;
                    if (leTaxPayReason1 != null)
                        if ((ComboBoxData)leTaxPayReason1.SelectedItem != null)
                            valleTax1 = ((ComboBoxData)leTaxPayReason1.SelectedItem).CValueMember;

                    if (SHFatcaDetailsContext != null || valleTax1 != null)
                    {
                        // Blank values are not written, so clearing the selection does not erase a
                        // previously stored reason.
                        if (!string.IsNullOrWhiteSpace(valleTax1))
                            SHFatcaDetailsContext.TaxPayReasonSH1 = valleTax1;

                        if (valleTax1.ToString() == "B")
                            txtTaxPayReason1.IsReadOnly = false;
                        else
                            txtTaxPayReason1.IsReadOnly = true;
                    }
                }
            }
        }

        /// <summary>
        /// Third reason's selection path: same steps as the first, writing TaxPayReasonSH3 and
        /// toggling txtTaxPayReason3.
        /// </summary>
        private void leTaxPayReason3_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    var valleTax3 = string.Empty;
                    if (leTaxPayReason3 != null)
                        if ((ComboBoxData)leTaxPayReason3.SelectedItem != null)
                            valleTax3 = ((ComboBoxData)leTaxPayReason3.SelectedItem).CValueMember;

                    if (SHFatcaDetailsContext != null || valleTax3 != null)
                    {
                        if (!string.IsNullOrWhiteSpace(valleTax3))
                            SHFatcaDetailsContext.TaxPayReasonSH3 = valleTax3;

                        if (valleTax3.ToString() == "B")
                            txtTaxPayReason3.IsReadOnly = false;
                        else
                            txtTaxPayReason3.IsReadOnly = true;
                    }
                }
            }
        }

        /// <summary>
        /// Second reason's selection path: same steps as the first, writing TaxPayReasonSH2 and
        /// toggling txtTaxPayReason2.
        /// </summary>
        private void leTaxPayReason2_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    var valleTax2 = string.Empty;
                    if (leTaxPayReason2 != null)
                        if ((ComboBoxData)leTaxPayReason2.SelectedItem != null)
                            valleTax2 = ((ComboBoxData)leTaxPayReason2.SelectedItem).CValueMember;

                    if (SHFatcaDetailsContext != null || valleTax2 != null)
                    {
                        if (!string.IsNullOrWhiteSpace(valleTax2))
                            SHFatcaDetailsContext.TaxPayReasonSH2 = valleTax2;

                        if (valleTax2.ToString() == "B")
                            txtTaxPayReason2.IsReadOnly = false;
                        else
                            txtTaxPayReason2.IsReadOnly = true;
                    }
                }
            }
        }

        /// <summary>
        /// Fourth reason's selection path: same steps as the first, writing TaxPayReasonSH4 and
        /// toggling txtTaxPayReason4.
        /// </summary>
        private void leTaxPayReason4_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    var valleTax4 = string.Empty;
                    if (leTaxPayReason4 != null)
                        if ((ComboBoxData)leTaxPayReason4.SelectedItem != null)
                            valleTax4 = ((ComboBoxData)leTaxPayReason4.SelectedItem).CValueMember;

                    if (SHFatcaDetailsContext != null || valleTax4 != null)
                    {
                        if (!string.IsNullOrWhiteSpace(valleTax4))
                            SHFatcaDetailsContext.TaxPayReasonSH4 = valleTax4;

                        if (valleTax4.ToString() == "B")
                            txtTaxPayReason4.IsReadOnly = false;
                        else
                            txtTaxPayReason4.IsReadOnly = true;
                    }
                }
            }
        }

        /// <summary>
        /// Stores the selected CTaxCode in cSHTaxexemptcode and shows the CTaxDescription of the
        /// first list entry with that code.
        /// </summary>
        private void leTaxExmptCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (SHFatcaDetailsContext != null)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        LookUpEdit _lookup = (sender as LookUpEdit);
                        var _lcTaxExmptCode = string.Empty;
                        if (leTaxExmptCode != null)
                        {
                            if (_lookup.SelectedItem != null)
                            {
                                _lcTaxExmptCode = (_lookup.SelectedItem as getTaxExemptionSC).CTaxCode; SHFatcaDetailsContext.cSHTaxexemptcode = _lcTaxExmptCode;

                                var list = leTaxExmptCode.ItemsSource as List<Model.getTaxExemptionSC>;
                                var TextTaxExmptCode = list.Where(j => j.CTaxCode == _lcTaxExmptCode);
                                leTaxExmptCode.Text = TextTaxExmptCode.FirstOrDefault().CTaxDescription;
                            }
                        }
                    }
                }
            }
        }
        #endregion
        /// <summary>
        /// Maps the address type description shown in the editor to its one-digit code, from
        /// "Residential or Business" giving "1" up to "Unspecified" giving "5". The comparison is
        /// exact and case-sensitive, and any other text returns an empty string.
        /// </summary>
        public string ReturnNumAddressCode(string Value)
        {
            string _ReturnCode = string.Empty;

            switch (Value)
            {
                case "Residential or Business":
                    _ReturnCode = "1";
                    break;
                case "Residential":
                    _ReturnCode = "2";
                    break;
                case "Business":
                    _ReturnCode = "3";
                    break;
                case "Registered Office":
                    _ReturnCode = "4";
                    break;
                case "Unspecified":
                    _ReturnCode = "5";
                    break;
            }

            return _ReturnCode;
        }

        /// <summary>
        /// Maps the corporate service description to its two-digit code. Three descriptions give
        /// "01" to "03", and a text of a single space gives "04". Anything else, including an empty
        /// string, returns an empty string.
        /// </summary>
        public string ReturnNumCorpCode(string Value)
        {
            string _ReturnCode = string.Empty;

            switch (Value)
            {
                case "Foreign Exchange / Money Changer Services":
                    _ReturnCode = "01";
                    break;
                case "Gaming / Gambling / Lottery Services":
                    _ReturnCode = "02";
                    break;
                case "Money laundering / Pawning":
                    _ReturnCode = "03";
                    break;
                case " ":
                    _ReturnCode = "04";
                    break;
            }

            return _ReturnCode;
        }
    }
}
