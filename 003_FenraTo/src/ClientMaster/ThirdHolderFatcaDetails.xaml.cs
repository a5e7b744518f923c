/*
 * Code-behind for a DevExpress form that edits one third-holder Fatca record, held as a
 * ThirdHolderFatcaDetailsSC object in LayoutRoot's DataContext. FillDetails asks the master
 * service for lookup lists, and its completion handler unpacks fixed entries of the reply into the
 * ID proof, tax residence, source of wealth and tax exemption editors. getRecord asks for a saved
 * record, and its completion handler puts the first row in as the context, adding display texts
 * from the static combo lists. The popup-closed and selection-changed handlers copy codes into the
 * context, but only while the static UserAction.CrudState reads "Inserted" or "Updated". Dispose
 * tears all of this down: it aborts the service client and unhooks events, then clears and nulls
 * the controls, so the control must not be used after it.
 */
#region Assembly
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid.LookUp;
using FenraTo.ClientMaster.Helper;
using FenraTo.MasterProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.ComponentModel;
using System.Linq;
#endregion
namespace FenraTo.ClientMaster
{
    public partial class ThirdHolderFatcaDetails : BaseControl, IBaseControl
    {
        #region Private Members
        App app = (App)Application.Current; 
        /// <summary>
        /// Holds the most recent service client. FillDetails and getRecord each create a new
        /// client, store it here and attach their own completion handler, so Dispose aborts and
        /// detaches only the client stored last.
        /// </summary>
        MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// Supplies the fixed lists used here (AddressType, CorpServices, ExchangeName,
        /// NatureBusiness, DataSource) and the shared popup-opened behaviour. Dispose sets it to
        /// null, so the handlers that read it must not run after that.
        /// </summary>
        StaticCollection _static = new StaticCollection();
        List<getCityStateLookupSC> _cityper = new List<getCityStateLookupSC>();
        List<getCityStateLookupSC> _citystate = new List<getCityStateLookupSC>();
        #endregion
       
        /// <summary>
        /// The context lives in LayoutRoot.DataContext rather than in a field, so setting this
        /// property rebinds everything under LayoutRoot to the new object in one step. Reading it
        /// casts whatever DataContext holds.
        /// </summary>
        public ThirdHolderFatcaDetailsSC THFatcaDetailsContext
        {
            get { return (ThirdHolderFatcaDetailsSC)LayoutRoot.DataContext; }
            set { LayoutRoot.DataContext = value; }
        }
        /// <summary>
        /// Initializes a new instance of the ThirdHolderFatcaDetails class.
        /// </summary>
        public ThirdHolderFatcaDetails()
        {

            // Must run first, because LayoutRoot and every named editor used below are created
            // here.
            InitializeComponent();

            // Gives the bindings an empty record to point at before any lookup or saved record
            // arrives.
            THFatcaDetailsContext = new ThirdHolderFatcaDetailsSC();
            // With no CRUD state yet, the lookups load at construction. Otherwise the load waits
            // for AddClick, which calls FillDetails when leIDProof1 still has no items source.
            if(UserAction.CrudState==null)
            FillDetails();

        }
        /// <summary>
        /// Fills the details.
        /// </summary>
        public void FillDetails()
        {
            // Replaces _MasterProxy, so Dispose later works on this client. A client created
            // earlier by getRecord is no longer held by the field.
            _MasterProxy = ServiceFactory.CreateMasterClient();
            // The handler is attached before the asynchronous call starts, so the completion is
            // always delivered to _MasterProxy_getMasterDetailsCompleted. This method returns at
            // once, with the editors still empty.
            _MasterProxy.getMasterDetailsCompleted += new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
            // The argument 33 is passed to the service as is. Nothing in this class depends on the
            // call beyond the reply handled below.
            _MasterProxy.getMasterDetailsAsync(33);
        }
        /// <summary>
        /// Runs when the lookup request finishes. It unpacks the reply into a list of ListContainer
        /// and then unpacks chosen entries by position into typed lists for the editors. The
        /// positions used are 24, 33, 34 and 35, so the reply must hold at least 36 entries for
        /// this to succeed.
        /// </summary>
        private void _MasterProxy_getMasterDetailsCompleted(object sender, getMasterDetailsCompletedEventArgs e)
        {
            List<ListContainer> _temp = null;
            // The loading flag is cleared before the result is checked, so a failed call still
            // ends the loading state.
            IsLoading = false;
            // Both checks must pass before the editors are touched. The && means Execute is not
            // attempted when ErrorHandle rejects e.Error, and a failed unpack leaves every editor
            // as it was.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out _temp, false))
            {
                // Entry 24 is read as the ID proof list. Each of the four ID proof editors below
                // unpacks it with its own Execute call.
                leIDProof1.ItemsSource = DeCompressor.Execute<List<getKraIDProofSC>>(_temp[24].ListItem);
                // The description is what the user sees. The code given as ValueMember becomes the
                // editor's EditValue, which the popup-closed handlers write into the context.
                leIDProof1.DisplayMember = "Cidproofdesc";
                leIDProof1.ValueMember = "Cidproofcode";
                
                // The second ID proof editor is set up the same way as the first, from the same
                // entry 24.
                leIDProof2.ItemsSource = DeCompressor.Execute<List<getKraIDProofSC>>(_temp[24].ListItem);
                leIDProof2.DisplayMember = "Cidproofdesc";
                leIDProof2.ValueMember = "Cidproofcode";

                // The third ID proof editor is set up from entry 24 as well.
                leIDProof3.ItemsSource = DeCompressor.Execute<List<getKraIDProofSC>>(_temp[24].ListItem);
                leIDProof3.DisplayMember = "Cidproofdesc";
                leIDProof3.ValueMember = "Cidproofcode";

                // The fourth ID proof editor is set up from entry 24 too.
                leIDProof4.ItemsSource = DeCompressor.Execute<List<getKraIDProofSC>>(_temp[24].ListItem);
                leIDProof4.DisplayMember = "Cidproofdesc";
                leIDProof4.ValueMember = "Cidproofcode";

               
                // Entry 33 is read as getKraCityStateLookupSC rows. Ccountry is the stored value
                // and Cdescription the shown text, which the tax residence handlers use again to
                // turn a code back into text.
                cbcTaxResi1.ItemsSource = DeCompressor.Execute<List<getKraCityStateLookupSC>>(_temp[33].ListItem);
                cbcTaxResi1.ValueMember = "Ccountry";
                cbcTaxResi1.DisplayMember = "Cdescription";

                // The second tax residence editor is filled from the same entry 33 with the same
                // value and display members.
                cbcTaxResi2.ItemsSource = DeCompressor.Execute<List<getKraCityStateLookupSC>>(_temp[33].ListItem);
                cbcTaxResi2.ValueMember = "Ccountry";
                cbcTaxResi2.DisplayMember = "Cdescription";

                // The third tax residence editor is set up like the others from entry 33.
                cbcTaxResi3.ItemsSource = DeCompressor.Execute<List<getKraCityStateLookupSC>>(_temp[33].ListItem);
                cbcTaxResi3.ValueMember = "Ccountry";
                cbcTaxResi3.DisplayMember = "Cdescription";

                // The fourth tax residence editor is set up like the others from entry 33.
                cbcTaxResi4.ItemsSource = DeCompressor.Execute<List<getKraCityStateLookupSC>>(_temp[33].ListItem);
                cbcTaxResi4.ValueMember = "Ccountry";
                cbcTaxResi4.DisplayMember = "Cdescription";

                // Entry 34 is read as source of wealth rows. CCode is stored and CSWealth is
                // shown, matching what leSourceWealth_PopupClosed and
                // leSourceWealth_SelectedIndexChanged look up.
                leSourceWealth.ItemsSource = DeCompressor.Execute<List<getSourceWealthSC>>(_temp[34].ListItem);
                leSourceWealth.DisplayMember = "CSWealth";
                leSourceWealth.ValueMember = "CCode";

                // Entry 35 is read as tax exemption rows. CTaxCode is stored and CTaxDescription
                // is shown.
                leTaxExmptCode.ItemsSource = DeCompressor.Execute<List<getTaxExemptionSC>>(_temp[35].ListItem);
                leTaxExmptCode.DisplayMember = "CTaxDescription";
                leTaxExmptCode.ValueMember = "CTaxCode";
                // Locks the GIIN box once the lookups arrive. This runs whenever the reply comes
                // in, so it also locks the box again after AddClick has unlocked it for an insert
                // that started this load. cbcFIIFlag_SelectedIndexChanged decides the lock from
                // then on.
                txtTHGIINno.IsReadOnly = true;
            }
        }
        /// <summary>
        /// Writes the chosen ID proof code into THIDtype1Code and shows its description. Nothing is
        /// written outside insert or update mode, or when no value was chosen.
        /// </summary>
        private void leIDProof1_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                // CrudState is compared as text. Any state other than exactly "Inserted" or
                // "Updated", including view and delete, leaves the context untouched.
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null && e.EditValue != null)
                    {
                        if (e.EditValue != null)
                        {
                            // A blank or whitespace-only value is stored as an empty string. For
                            // example, "  " becomes "", while a code is stored unchanged.
                            THFatcaDetailsContext.THIDtype1Code = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                            if (leIDProof1 != null)
                            {
                                // The cast expects the List<getKraIDProofSC> assigned in
                                // _MasterProxy_getMasterDetailsCompleted, so this handler depends
                                // on the lookups having loaded first.
                                var _items = leIDProof1.ItemsSource as List<getKraIDProofSC>;
                                // FirstOrDefault with a predicate returns null when no row carries
                                // the chosen code, and the check below then leaves the text as it
                                // is.
                                var _iteminfo = _items.FirstOrDefault(j => j.Cidproofcode == e.EditValue.ToString());
                               

                                if(_iteminfo!=null)
                                    leIDProof1.Text = _iteminfo.Cidproofdesc;
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Same flow as leIDProof1_PopupClosed, but it writes THIDtype2Code and looks the
        /// description up in leIDProof2's own list.
        /// </summary>
        private void leIDProof2_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null && e.EditValue != null)
                    {
                        if (e.EditValue != null)
                        {
                            THFatcaDetailsContext.THIDtype2Code = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                            if (leIDProof2 != null)
                            {
                                var _items = leIDProof2.ItemsSource as List<getKraIDProofSC>;
                                // Where is lazy: the filter actually runs when FirstOrDefault is
                                // called on the next statement, and FirstOrDefault takes the first
                                // matching row.
                                var _iteminfo = _items.Where(j => j.Cidproofcode == e.EditValue.ToString());

                                if (_iteminfo != null)
                                    leIDProof2.Text = _iteminfo.FirstOrDefault().Cidproofdesc;
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Same flow as the other ID proof handlers, writing THIDtype3Code from leIDProof3's list.
        /// </summary>
        private void leIDProof3_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null && e.EditValue != null)
                    {
                        if (e.EditValue != null)
                        {
                            THFatcaDetailsContext.THIDtype3Code = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                            if (leIDProof3 != null)
                            {
                                var _items = leIDProof3.ItemsSource as List<getKraIDProofSC>;
                                var _iteminfo = _items.Where(j => j.Cidproofcode == e.EditValue.ToString());

                                if (_iteminfo != null)
                                    leIDProof3.Text = _iteminfo.FirstOrDefault().Cidproofdesc;
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Same flow as the other ID proof handlers, writing THIDtype4Code from leIDProof4's list.
        /// </summary>
        private void leIDProof4_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null && e.EditValue != null)
                    {
                        if (e.EditValue != null)
                        {
                            THFatcaDetailsContext.THIDtype4Code = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                            if (leIDProof4 != null)
                            {
                                var _items = leIDProof4.ItemsSource as List<getKraIDProofSC>;
                                var _iteminfo = _items.Where(j => j.Cidproofcode == e.EditValue.ToString());

                                if (_iteminfo != null)
                                    leIDProof4.Text = _iteminfo.FirstOrDefault().Cidproofdesc;
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Writes the chosen source of wealth code into THSourceofwealthCode. The shown text is
        /// taken from the CSWealth of the row whose CCode matches the value.
        /// </summary>
        private void leSourceWealth_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null && e.EditValue != null)
                    {
                        if (e.EditValue != null)
                        {
                            THFatcaDetailsContext.THSourceofwealthCode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                            if (leSourceWealth != null)
                            {
                                var _items = leSourceWealth.ItemsSource as List<getSourceWealthSC>;
                                var _iteminfo = _items.Where(j => j.CCode == e.EditValue.ToString());

                                if (_iteminfo != null)
                                    leSourceWealth.Text = _iteminfo.FirstOrDefault().CSWealth;
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Writes the chosen country code into cTHTaxresidence1. The shown text comes from the
        /// Cdescription of the first row with that Ccountry.
        /// </summary>
        private void cbcTaxResi1_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null && e.EditValue != null)
                    {
                        if (e.EditValue != null)
                        {
                            THFatcaDetailsContext.cTHTaxresidence1 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                            if (cbcTaxResi1 != null)
                            {
                                var _items = cbcTaxResi1.ItemsSource as List<getKraCityStateLookupSC>;
                                var _iteminfo = _items.Where(j => j.Ccountry == e.EditValue.ToString());

                                if (_iteminfo != null)
                                    cbcTaxResi1.Text = _iteminfo.FirstOrDefault().Cdescription;
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Same as cbcTaxResi1_PopupClosed, for cTHTaxresidence2 and cbcTaxResi2's list.
        /// </summary>
        private void cbcTaxResi2_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null && e.EditValue != null)
                    {
                        if (e.EditValue != null)
                        {
                            THFatcaDetailsContext.cTHTaxresidence2 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                            if (cbcTaxResi2 != null)
                            {
                                var _items = cbcTaxResi2.ItemsSource as List<getKraCityStateLookupSC>;
                                var _iteminfo = _items.Where(j => j.Ccountry == e.EditValue.ToString());

                                if (_iteminfo != null)
                                    cbcTaxResi2.Text = _iteminfo.FirstOrDefault().Cdescription;
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Same as cbcTaxResi1_PopupClosed, for cTHTaxresidence3 and cbcTaxResi3's list.
        /// </summary>
        private void cbcTaxResi3_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null && e.EditValue != null)
                    {
                        if (e.EditValue != null)
                        {
                            THFatcaDetailsContext.cTHTaxresidence3 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                            if (cbcTaxResi3 != null)
                            {
                                var _items = cbcTaxResi3.ItemsSource as List<getKraCityStateLookupSC>;
                                var _iteminfo = _items.Where(j => j.Ccountry == e.EditValue.ToString());

                                if (_iteminfo != null)
                                    cbcTaxResi3.Text = _iteminfo.FirstOrDefault().Cdescription;
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Same as cbcTaxResi1_PopupClosed, for cTHTaxresidence4 and cbcTaxResi4's list.
        /// </summary>
        private void cbcTaxResi4_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null && e.EditValue != null)
                    {
                        if (e.EditValue != null)
                        {
                            THFatcaDetailsContext.cTHTaxresidence4 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                            if (cbcTaxResi4 != null)
                            {
                                var _items = cbcTaxResi4.ItemsSource as List<getKraCityStateLookupSC>;
                                var _iteminfo = _items.Where(j => j.Ccountry == e.EditValue.ToString());

                                if (_iteminfo != null)
                                    cbcTaxResi4.Text = _iteminfo.FirstOrDefault().Cdescription;
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Writes the chosen exemption code into cTHTaxexemptcode. FirstOrDefault with a predicate
        /// yields null on no match, and the text is then left unchanged.
        /// </summary>
        private void leTaxExmptCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null && e.EditValue != null)
                    {
                        if (e.EditValue != null)
                        {

                            THFatcaDetailsContext.cTHTaxexemptcode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                            if (leTaxExmptCode != null)
                            {
                                var _items = leTaxExmptCode.ItemsSource as List<getTaxExemptionSC>;
                                var _iteminfo = _items.FirstOrDefault(j => j.CTaxCode == e.EditValue.ToString());

                                if (_iteminfo != null)
                                    leTaxExmptCode.Text = _iteminfo.CTaxDescription;
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        ///control events process
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void cbcListedExch_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            // Stores the chosen exchange code in cTHListedExchCode. It then finds the display text
            // by matching the code against CValueMember in the static ExchangeName list, not the
            // editor's own items.
            if (UserAction.CrudState != null)
            {

                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null && e.EditValue != null)
                    {
                        if (e.EditValue != null)
                        {
                            THFatcaDetailsContext.cTHListedExchCode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                            ComboBoxSource _ExchangeName = _static.ExchangeName;
                            var _iteminfo = _ExchangeName.Where(i => i.CValueMember == e.EditValue.ToString());
                            if (_iteminfo != null)
                                cbcListedExch.Text = _iteminfo.FirstOrDefault().DisplayMember;
                        }
                    }
                }
            }
        }
        private void cbcAddressType_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {

                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null && e.EditValue != null)
                    {
                        if (e.EditValue != null)
                        {
                            // The edit value here is a word form such as "Three", which
                            // ReturnAddressTypeCode turns into "3". A word outside "One" to "Five"
                            // is stored as an empty string. cbcAddressType_SelectedIndexChanged
                            // also writes this same field, from the display text instead.
                            THFatcaDetailsContext.THAddressTypeCode = ReturnAddressTypeCode(e.EditValue.ToString());
                            ComboBoxSource _AddressType = _static.AddressType;
                            // The unconverted word is matched against CValueMember, so the static
                            // AddressType list is keyed by these words and not by the numeric
                            // code.
                            var _iteminfo = _AddressType.Where(i => i.CValueMember == e.EditValue.ToString());
                            if (_iteminfo != null)
                                cbcAddressType.Text = _iteminfo.FirstOrDefault().DisplayMember;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Stores the country-of-birth value directly, after the blank-to-empty rule. No text is
        /// looked up for this editor.
        /// </summary>
        private void cbcCountryBirth_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {

                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null && e.EditValue != null)
                    {
                        THFatcaDetailsContext.THCountryBirthCode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                    }
                }
            }
        }
        private void cbcCorpService_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {

                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null && e.EditValue != null)
                    {
                        if (e.EditValue != null)
                        {
                            // Like the address type, the edit value is a word that
                            // ReturnCorpServiceCode turns into a two-digit code. For example,
                            // "Two" is stored as "02". cbcCorpService_SelectedIndexChanged writes
                            // this field too, from the display text.
                            THFatcaDetailsContext.THCorpServicesCode = ReturnCorpServiceCode(e.EditValue.ToString());
                            ComboBoxSource _CorpServices = _static.CorpServices;
                            var _iteminfo = _CorpServices.Where(i => i.CValueMember == e.EditValue.ToString());
                            if (_iteminfo != null)
                                cbcCorpService.Text = _iteminfo.FirstOrDefault().DisplayMember;

                        }
                    }
                }
            }
        }
        private void cbcFIIFlag_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {

                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null && e.EditValue != null)
                    {
                        // Only stores the flag. Whether the GIIN box is editable for this flag is
                        // set in cbcFIIFlag_SelectedIndexChanged and AddClick.
                        THFatcaDetailsContext.cTHFFIFEflag = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                    }

                }
            }
        }
        private void cbcGIINno_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {

                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null && e.EditValue != null)
                    {
                        // Stores the edited GIIN value in cTHGIINno under the same blank-to-empty
                        // rule as the other handlers.
                        THFatcaDetailsContext.cTHGIINno = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                    }
                }
            }
        }
        /// <summary>
        /// Adds the click.
        /// </summary>
        /// <param name="UserAction">The user action.</param>
        public void AddClick(string UserAction)
        {
            // Inside this method the parameter UserAction hides the UserAction class, so these
            // checks read the string passed in. The lookups are loaded here only on the first
            // insert or update after construction skipped FillDetails, which is when leIDProof1
            // still has no items source.
            if (leIDProof1.ItemsSource == null && UserAction != null && (UserAction == "Inserted" || UserAction == "Updated"))
            {FillDetails();}
            // The first character picks the mode: "I" for insert and "U" for update. Any other
            // start leaves the form as it is. The parameter must be at least one character long,
            // since Substring(0, 1) throws on an empty or null string.
            if (UserAction.Substring(0, 1) == "I")
            {
                // On Tab Container Insert not required to crate new context
                if (!_TabContainer.TabActive)
                {
                    if (THFatcaDetailsContext == null)
                        THFatcaDetailsContext = new ThirdHolderFatcaDetailsSC();
                }

                // An insert unlocks the record and the GIIN box whatever the FII flag says.
                THFatcaDetailsContext.IsReadOnly = false;
                txtTHGIINno.IsReadOnly = false;
            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                // An update unlocks the record but leaves the GIIN box locked while cTHFFIFEflag
                // is exactly "NA", the same rule as cbcFIIFlag_SelectedIndexChanged. For example,
                // a stored "NA" keeps the box read-only, while any other value, including null,
                // opens it.
                THFatcaDetailsContext.IsReadOnly = false;
                if (THFatcaDetailsContext.cTHFFIFEflag == "NA")
                    txtTHGIINno.IsReadOnly = true;
                else txtTHGIINno.IsReadOnly = false;
            }
        }
        /// <summary>
        /// Loads the saved record for Clientcode and RecordNo. A null or empty client code makes
        /// the call do nothing at all, leaving the current context in place.
        /// </summary>
        public void getRecord(int RecordNo,string Clientcode)
        {
            
            if (!string.IsNullOrEmpty(Clientcode))
            {
                // The loading indicator is raised only when the tab container is not active.
                // _MasterProxy_getFatcaDetailsCompleted clears it in both cases.
                if (!_TabContainer.TabActive)
                    IsLoading = true;

                // The context is swapped for a blank one before the request, so the previous
                // record's values are not shown while the reply is pending.
                THFatcaDetailsContext = new ThirdHolderFatcaDetailsSC();
                _MasterProxy = ServiceFactory.CreateMasterClient();
                _MasterProxy.getFatcaDetailsCompleted += new EventHandler<getFatcaDetailsCompletedEventArgs>(_MasterProxy_getFatcaDetailsCompleted);
                // "ThirdHolderFatcaTab" is passed to the service with the record number and client
                // code. The reply is handled in _MasterProxy_getFatcaDetailsCompleted, which
                // replaces the blank context.
                _MasterProxy.getFatcaDetailsAsync(RecordNo, Clientcode, "ThirdHolderFatcaTab");

            }
        }

        /// <summary>
        /// Handles the getFatcaDetails completed event.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="getFatcaDetailsCompletedEventArgs"/> instance containing the event data.</param>
        private void _MasterProxy_getFatcaDetailsCompleted(object sender, getFatcaDetailsCompletedEventArgs e)
        {
            // Puts the loaded record into the form. It unpacks the reply, takes entry 3 as the
            // record list and makes the first row the context. It then fills the context's text
            // fields for address type, corp service and listed exchange from the static lists.
            List<ListContainer> _temp = null;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out _temp,false))
            {

                // An empty reply list leaves the blank context that getRecord set up.
                if (_temp != null && _temp.Count > 0)
                {
                    // Entry 3 of the reply is read as the record rows. When it yields no rows, the
                    // blank context from getRecord stays in place.
                    List<Model.ThirdHolderFatcaDetailsSC> _THFatcaDetails = DeCompressor.Execute<List<ThirdHolderFatcaDetailsSC>>(_temp[3].ListItem);
                    ComboBoxSource _AddressType = _static.AddressType;
                    ComboBoxSource _CorpServices = _static.CorpServices;
                    ComboBoxSource _ExchangeName = _static.ExchangeName;

                    if (_THFatcaDetails != null && _THFatcaDetails.Count > 0)
                    {
                        // Only the first row is used, and it becomes the object every binding on
                        // the form now shows.
                        THFatcaDetailsContext = _THFatcaDetails[0];
                        // The stored codes are numeric ("2" or "02"), while the static lists are
                        // keyed by words, so ReturnCodeDesc translates them first. For example,
                        // THCorpServicesCode "03" becomes "Three" and is matched against the
                        // CorpServices entry whose CValueMember is "Three". These ToString calls
                        // require both codes to be non-null.
                        string _GetAddressCode = ReturnCodeDesc(_THFatcaDetails[0].THAddressTypeCode.ToString());
                        string _GetCorpServiceCode = ReturnCodeDesc(_THFatcaDetails[0].THCorpServicesCode.ToString());
                        List<ComboBoxData> _Address = _AddressType.Where(obj => obj.CValueMember == _GetAddressCode).ToList();
                        List<ComboBoxData> _CorpService = _CorpServices.Where(obj => obj.CValueMember == _GetCorpServiceCode).ToList();
                        // The exchange code is compared directly, with no word translation,
                        // because ExchangeName is keyed by the code itself.
                        List<ComboBoxData> _Exchange = _ExchangeName.Where(obj => obj.CValueMember == _THFatcaDetails[0].cTHListedExchCode.ToString()).ToList();
                        // Each display text is copied only when a match was found. When nothing
                        // matches, the text field keeps whatever the service delivered.
                        if (_Address != null && _Address.Count > 0)
                            THFatcaDetailsContext.cTHAddresstype = _Address.FirstOrDefault().DisplayMember.ToString();
                        if (_CorpService != null && _CorpService.Count > 0)
                            THFatcaDetailsContext.cTHCorposervice = _CorpService.FirstOrDefault().DisplayMember.ToString();
                        if (_Exchange != null && _Exchange.Count > 0)
                            THFatcaDetailsContext.cTHListedExch = _Exchange.FirstOrDefault().DisplayMember.ToString();
                        // Only the update state leaves the loaded record editable. Any other
                        // state, including insert, view and delete, makes it read-only.
                        if (UserAction.CrudState == "Updated")
                            THFatcaDetailsContext.IsReadOnly = false;
                        else
                            THFatcaDetailsContext.IsReadOnly = true;
                    }
                }
            }
        }
        /// <summary>
        /// Stores the TaxStatusCode of the chosen category. The sender must be a MyComboBoxEdit
        /// whose items are ClientUccCategoryMasterSC, and a cleared selection leaves the stored
        /// code unchanged.
        /// </summary>
        private void cbcFatcaCategory_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    var _itemsource = ((MyComboBoxEdit)sender).SelectedItem as ClientUccCategoryMasterSC;
                    if (_itemsource != null)
                        THFatcaDetailsContext.cTHFatcaCatCode = _itemsource.TaxStatusCode;
                }
            }
        }
        private void leTaxPayReason1_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null && e.EditValue != null)
                    {
                        if (e.EditValue != null)
                        {
                            // Stores the reason value. The free-text reason box is editable only
                            // when the value is exactly "B", and any other value locks it again.
                            THFatcaDetailsContext.TaxPayReasonTH1 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                            if (e.EditValue.ToString() == "B")
                                txtTaxPayReason1.IsReadOnly = false;
                            else
                                txtTaxPayReason1.IsReadOnly = true;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Same as leTaxPayReason1_PopupClosed for TaxPayReasonTH2 and txtTaxPayReason2. This
        /// version has no check that the context exists.
        /// </summary>
        private void leTaxPayReason2_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.EditValue != null)
                    {
                        THFatcaDetailsContext.TaxPayReasonTH2 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        if (e.EditValue.ToString() == "B")
                            txtTaxPayReason2.IsReadOnly = false;
                        else
                            txtTaxPayReason2.IsReadOnly = true;
                    }
                }
            }
        }
        /// <summary>
        /// Same as leTaxPayReason2_PopupClosed, for TaxPayReasonTH3 and txtTaxPayReason3.
        /// </summary>
        private void leTaxPayReason3_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.EditValue != null)
                    {
                        THFatcaDetailsContext.TaxPayReasonTH3 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        if (e.EditValue.ToString() == "B")
                            txtTaxPayReason3.IsReadOnly = false;
                        else
                            txtTaxPayReason3.IsReadOnly = true;
                    }
                }
            }
        }
        /// <summary>
        /// Same as leTaxPayReason2_PopupClosed, for TaxPayReasonTH4 and txtTaxPayReason4.
        /// </summary>
        private void leTaxPayReason4_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.EditValue != null)
                    {
                        THFatcaDetailsContext.TaxPayReasonTH4 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                        if (e.EditValue.ToString() == "B")
                            txtTaxPayReason4.IsReadOnly = false;
                        else
                            txtTaxPayReason4.IsReadOnly = true;
                    }
                }
            }
        }
        /// <summary>
        /// Popups the opened event.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="RoutedEventArgs"/> instance containing the event data.</param>
        private void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            // Hands every lookup's popup opening to the shared StaticCollection handler. Dispose
            // detaches this handler from the editors that use it.
            _static.PopupOpened(sender, e);
        }
        /// <summary>
        /// Sets the readonly in the deleted in view mode.
        /// </summary>
        public void IsReadOnly()
        {
            // Requires a context. Calling this before the constructor has run, or after Dispose
            // has nulled LayoutRoot, throws.
            THFatcaDetailsContext.IsReadOnly = true;
        }
        /// <summary>
        /// Returns the corp service code for the selected value.
        /// </summary>
        public string ReturnCorpServiceCode(string Value)
        {
            // Converts a word from the corp service editor into a two-digit code, for example
            // "Four" to "04". There is no default branch, so any other word, and also null,
            // returns an empty string. ReturnCodeDesc turns these two-digit forms back into words.
            string _UserId = string.Empty;

            switch (Value)
            {

                case "One":
                    _UserId = "01";
                    break;
                case "Two":
                    _UserId = "02";
                    break;
                case "Three":
                    _UserId = "03";
                    break;
                case "Four":
                    _UserId = "04";
                    break;
                case "Five":
                    _UserId = "05";
                    break;
                
            }
            return _UserId;
        }
        /// <summary>
        /// Returns the address type code for the selected value.
        /// </summary>
        public string ReturnAddressTypeCode(string Value)
        {
            // Converts a word from the address type editor into a one-digit code, for example
            // "Five" to "5". Any other input returns an empty string.
            string _UserId = string.Empty;

            switch (Value)
            {
                case "One":
                    _UserId = "1";
                    break;
                case "Two":
                    _UserId = "2";
                    break;
                case "Three":
                    _UserId = "3";
                    break;
                case "Four":
                    _UserId = "4";
                    break;
                case "Five":
                    _UserId = "5";
                    break;
                default:
                    break;

            }
            return _UserId;
        }
        /// <summary>
        /// Turns a numeric code back into the word used as CValueMember in the static lists. It
        /// accepts both the one-digit address form and the two-digit corp service form, so "4" and
        /// "04" both give "Four". Anything outside 1 to 5 gives an empty string, which then matches
        /// no list entry in _MasterProxy_getFatcaDetailsCompleted.
        /// </summary>
        public string ReturnCodeDesc(string Value)
        {
            string _UserId = string.Empty;

            switch (Value)
            {
                case "1": case "01":
                    _UserId = "One";
                    break;
                case "2": case "02":
                    _UserId = "Two";
                    break;
                case "3": case "03":
                    _UserId = "Three";
                    break;
                case "4": case "04":
                    _UserId = "Four";
                    break;
                case "5": case "05":
                    _UserId = "Five";
                    break;
                default:
                    break;
            }
            return _UserId;
        }
        #region BaseControl Members (Methods)
        /// <summary>
        /// Gets the title.
        /// </summary>
        /// <returns></returns>
        public string GetTitle()
        {
            // Returns the fixed caption shown for this control.
            return "Third Holder Fatca Details";
        }

        /// <summary>
        /// Gets the default focusable control.
        /// </summary>
        /// <value></value>
        public Control DefaultFocusableControl
        {
            // No control receives focus by default.
            get { return null; }
        }

        /// <summary>
        /// Disposes the object.
        /// </summary>
        public void Dispose()
        {
            // The client is aborted first, and then both completion handlers are removed, so a
            // reply arriving after this no longer calls into the control whose parts are nulled
            // below.
            if (_MasterProxy != null)
            {
                _MasterProxy.Abort();
                _MasterProxy.getMasterDetailsCompleted -= new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                _MasterProxy.getFatcaDetailsCompleted -= new EventHandler<getFatcaDetailsCompletedEventArgs>(_MasterProxy_getFatcaDetailsCompleted);
                _MasterProxy = null;
            }

            // Each removal builds a new delegate for the same method on this instance. Delegates
            // compare equal by target and method, so this detaches the handler attached earlier,
            // and a handler that was never attached is simply ignored.
            cbcDataSource.SelectedIndexChanged -= new RoutedEventHandler(cbcDataSource_SelectedIndexChanged);
            cbcListedExch.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbcListedExch_PopupClosed);
            cbcListedExch.SelectedIndexChanged -= new RoutedEventHandler(cbcListedExch_SelectedIndexChanged);
            cbcFatcaCategory.SelectedIndexChanged -= new RoutedEventHandler(cbcFatcaCategory_SelectedIndexChanged);
            cbcAddressType.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbcAddressType_PopupClosed);
            cbcAddressType.SelectedIndexChanged -= new RoutedEventHandler(cbcAddressType_SelectedIndexChanged);
            leIDProof1.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leIDProof1_PopupClosed);
            leIDProof1.SelectedIndexChanged -= new RoutedEventHandler(leIDProof1_SelectedIndexChanged);
            cbcTaxResi1.SelectedIndexChanged -= new RoutedEventHandler(cbcTaxResi1_SelectedIndexChanged);
            leIDProof2.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leIDProof2_PopupClosed);
            leIDProof2.SelectedIndexChanged -= new RoutedEventHandler(leIDProof2_SelectedIndexChanged);
            cbcTaxResi2.SelectedIndexChanged -= new RoutedEventHandler(cbcTaxResi2_SelectedIndexChanged);

            leIDProof3.SelectedIndexChanged -= new RoutedEventHandler(leIDProof3_SelectedIndexChanged);
            cbcTaxResi3.SelectedIndexChanged -= new RoutedEventHandler(cbcTaxResi3_SelectedIndexChanged);


            leIDProof3.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leIDProof3_PopupClosed);
            cbcTaxResi3.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbcTaxResi3_PopupClosed);
            leIDProof4.SelectedIndexChanged -= new RoutedEventHandler(leIDProof4_SelectedIndexChanged);
            cbcTaxResi4.SelectedIndexChanged -= new RoutedEventHandler(cbcTaxResi4_SelectedIndexChanged);
            leIDProof4.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leIDProof4_PopupClosed);
            cbcTaxResi4.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbcTaxResi4_PopupClosed);
            leSourceWealth.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leSourceWealth_PopupClosed);
            leSourceWealth.SelectedIndexChanged -= new RoutedEventHandler(leSourceWealth_SelectedIndexChanged);
            cbcCorpService.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbcCorpService_PopupClosed);
            cbcCorpService.SelectedIndexChanged -= new RoutedEventHandler(cbcCorpService_SelectedIndexChanged);
            leTaxExmptCode.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leTaxExmptCode_PopupClosed);
            leTaxExmptCode.SelectedIndexChanged -= new RoutedEventHandler(leTaxExmptCode_SelectedIndexChanged);
            cbcFIIFlag.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbcFIIFlag_PopupClosed);
            cbcFIIFlag.SelectedIndexChanged -= new RoutedEventHandler(cbcFIIFlag_SelectedIndexChanged);
            leTaxPayReason1.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leTaxPayReason1_PopupClosed);
            leTaxPayReason1.SelectedIndexChanged -= new RoutedEventHandler(leTaxPayReason1_SelectedIndexChanged);
            leTaxPayReason2.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leTaxPayReason1_PopupClosed);
            leTaxPayReason2.SelectedIndexChanged -= new RoutedEventHandler(leTaxPayReason2_SelectedIndexChanged);
            leTaxPayReason3.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leTaxPayReason3_PopupClosed);
            leTaxPayReason3.SelectedIndexChanged -= new RoutedEventHandler(leTaxPayReason3_SelectedIndexChanged);
            leTaxPayReason4.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leTaxPayReason4_PopupClosed);
            leTaxPayReason4.SelectedIndexChanged -= new RoutedEventHandler(leTaxPayReason4_SelectedIndexChanged);


            // Detaches the shared popup-opened handler from each lookup that uses it.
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
            // Clear control tooltips
            cbcDataSource.ToolTip = cbcListedExch.ToolTip = cbcFatcaCategory.ToolTip = cbcAddressType.ToolTip = txtPlaceofBirth.ToolTip = cbcNatureBusiness.ToolTip =
                leIDProof1.ToolTip = cbcTaxResi1.ToolTip = txtTaxPayId1.ToolTip = leIDProof2.ToolTip = cbcTaxResi2.ToolTip = txtTaxPayID2.ToolTip =
                leIDProof3.ToolTip = cbcTaxResi3.ToolTip = txtTaxPayID3.ToolTip = leIDProof4.ToolTip = cbcTaxResi4.ToolTip = txtTaxPayID4.ToolTip =
                leSourceWealth.ToolTip = cbcCorpService.ToolTip = cbcFIIFlag.ToolTip =
                leTaxPayReason1.ToolTip = leTaxPayReason2.ToolTip = leTaxPayReason3.ToolTip = leTaxPayReason4.ToolTip = null;
            // Clear lookup data contexts
            cbcDataSource.DataContext = cbcListedExch.DataContext = cbcFatcaCategory.DataContext = cbcAddressType.DataContext =
                leIDProof1.DataContext = cbcTaxResi1.DataContext = leIDProof2.DataContext = cbcTaxResi2.DataContext =
                leIDProof3.DataContext = cbcTaxResi3.DataContext = leIDProof4.DataContext = cbcTaxResi4.DataContext =
                leSourceWealth.DataContext = cbcCorpService.DataContext = cbcFIIFlag.DataContext =
                leTaxPayReason1.DataContext = leTaxPayReason2.DataContext = leTaxPayReason3.DataContext = leTaxPayReason4.DataContext = null;
            // Clear lookup display members
            cbcDataSource.DisplayMember = cbcListedExch.DisplayMember = cbcFatcaCategory.DisplayMember = cbcAddressType.DisplayMember =
                leIDProof1.DisplayMember = cbcTaxResi1.DisplayMember = leIDProof2.DisplayMember = cbcTaxResi2.DisplayMember =
                leIDProof3.DisplayMember = cbcTaxResi3.DisplayMember = leIDProof4.DisplayMember = cbcTaxResi4.DisplayMember =
                leSourceWealth.DisplayMember = cbcCorpService.DisplayMember = cbcFIIFlag.DisplayMember =
                leTaxPayReason1.DisplayMember = leTaxPayReason2.DisplayMember = leTaxPayReason3.DisplayMember = leTaxPayReason4.DisplayMember = null;
            // Clear lookup item sources
            cbcDataSource.ItemsSource = cbcListedExch.ItemsSource = cbcFatcaCategory.ItemsSource = cbcAddressType.ItemsSource =
                leIDProof1.ItemsSource = cbcTaxResi1.ItemsSource = leIDProof2.ItemsSource = cbcTaxResi2.ItemsSource =
                leIDProof3.ItemsSource = cbcTaxResi3.ItemsSource = leIDProof4.ItemsSource = cbcTaxResi4.ItemsSource =
                leSourceWealth.ItemsSource = cbcCorpService.ItemsSource = cbcFIIFlag.ItemsSource =
                leTaxPayReason1.ItemsSource = leTaxPayReason2.ItemsSource = leTaxPayReason3.ItemsSource = leTaxPayReason4.ItemsSource = null;
            // Clear popup templates
            leIDProof1.PopupContentTemplate = cbcTaxResi1.PopupContentTemplate = leIDProof2.PopupContentTemplate = cbcTaxResi2.PopupContentTemplate =
                leIDProof3.PopupContentTemplate = cbcTaxResi3.PopupContentTemplate = leIDProof4.PopupContentTemplate = cbcTaxResi4.PopupContentTemplate =
                leSourceWealth.PopupContentTemplate = leTaxExmptCode.PopupContentTemplate =
                leTaxPayReason1.PopupContentTemplate = leTaxPayReason2.PopupContentTemplate = leTaxPayReason3.PopupContentTemplate = leTaxPayReason4.PopupContentTemplate = null;
            // Set Null Form Controls
            cbcDataSource = cbcListedExch = cbcFatcaCategory = cbcAddressType = cbcCorpService = cbcFIIFlag = null;
            // These fields are nulled only after their handlers, data contexts, display members
            // and item sources have been cleared above, because that clearing goes through the
            // fields. Any handler or method that reaches these editors afterwards fails.
            cbcTaxResi1 = cbcTaxResi2 = cbcTaxResi3 = leSourceWealth = null;
            leTaxPayReason1 = leTaxPayReason2 = leTaxPayReason3 = leTaxPayReason4 = null;
            leIDProof1 = leIDProof2 = leIDProof3 = null;
            // Clear textbox masks and text
            txtPlaceofBirth.Mask = cbcNatureBusiness.Mask = txtTaxPayId1.Mask = txtTaxPayID2.Mask = txtTaxPayID3.Mask = txtTaxPayID4.Mask =
                txtTHGIINno.Mask = txtTaxPayReason1.Mask = txtTaxPayReason2.Mask = txtTaxPayReason3.Mask = txtTaxPayReason4.Mask = null;
            // The text and masks must be cleared before the next statement nulls the same fields.
            txtPlaceofBirth.Text = cbcNatureBusiness.Text = txtTaxPayId1.Text = txtTaxPayID2.Text = txtTaxPayID3.Text = txtTaxPayID4.Text =
                txtTHGIINno.Text = txtTaxPayReason1.Text = txtTaxPayReason2.Text = txtTaxPayReason3.Text = txtTaxPayReason4.Text = null;
            // Set to Null Form  Textbox
            txtPlaceofBirth = cbcNatureBusiness = txtTaxPayId1 = txtTaxPayID2 = txtTaxPayID3 = txtTaxPayID4 =
                txtTHGIINno = txtTaxPayReason1 = txtTaxPayReason2 = txtTaxPayReason3 = txtTaxPayReason4=null;
            //StaticLookup set to null
            //Private Lookup set to null
            _static = null; _cityper = null; _citystate = null;

            // UnLoad Controls
            _contentLoaded = false;
            // Action and CRUD control references are dropped together with the content-loaded
            // flag.
            _CurrActionControl = _CurrActionControl1 = null;
            _CurrCRUDControl = null;
            // DataContext is cleared before LayoutRoot is nulled. From here on the
            // THFatcaDetailsContext property cannot be read or set, which is why Dispose must be
            // the last call made on this control.
            LayoutRoot.DataContext = null;
            LayoutRoot = null;
        }

        /// <summary>
        /// Intializes the CRUD.
        /// </summary>
        public void IntializeCRUD()
        {
            // Present to satisfy the interface. It does nothing.
            return;
        }

        #endregion

        /// <summary>
        /// Locks the GIIN box when the context's cTHFFIFEflag is exactly "NA" and unlocks it for
        /// any other value, including null. The flag is read from the context, not from the sender,
        /// which is the same rule AddClick applies for updates.
        /// </summary>
        private void cbcFIIFlag_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {

                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null)
                    {
                        if (THFatcaDetailsContext.cTHFFIFEflag == "NA")
                            txtTHGIINno.IsReadOnly = true;
                        else
                            txtTHGIINno.IsReadOnly = false;
                    }
                }
            }
        }
        private void cbcNatureBusiness_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null && e.EditValue != null)
                    {
                        if (e.EditValue != null)
                        {
                            // Stores the nature-of-business code. The shown text comes from the
                            // first static NatureBusiness entry whose CValueMember equals the
                            // value.
                            THFatcaDetailsContext.THNatureBusinessCode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                            ComboBoxSource _NatureBusiness = _static.NatureBusiness;
                            var _iteminfo = _NatureBusiness.Where(i => i.CValueMember == e.EditValue.ToString());

                            if (_iteminfo != null)
                                cbcNatureBusiness.Text = _iteminfo.FirstOrDefault().DisplayMember;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Does on selection change what leIDProof1_PopupClosed does on popup close. Both write
        /// THIDtype1Code from the same code, so whichever runs second stores the same value.
        /// </summary>
        private void leIDProof1_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
                    {
                        var _sender = sender as LookUpEdit;
                        string IDProof1 = string.Empty;
                        if (leIDProof1 != null)
                        {
                            // A cleared selection leaves THIDtype1Code and the text unchanged. A
                            // selected item is expected to be a getKraIDProofSC from the list set
                            // in _MasterProxy_getMasterDetailsCompleted.
                            if (_sender.SelectedItem != null)
                            {
                                IDProof1 = (_sender.SelectedItem as getKraIDProofSC).Cidproofcode;
                                THFatcaDetailsContext.THIDtype1Code = IDProof1;
                                var _items = leIDProof1.ItemsSource as List<getKraIDProofSC>;
                                var _iteminfo = _items.Where(j => j.Cidproofcode == IDProof1);

                                if (_iteminfo != null)
                                    leIDProof1.Text = _iteminfo.FirstOrDefault().Cidproofdesc;
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Stores the CValueMember of the chosen static ComboBoxData entry in cTHDatasource. A
        /// cleared selection leaves the stored value as it was.
        /// </summary>
        private void cbcDataSource_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {

                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null)
                    {
                        var _sender = (DevExpress.Xpf.Editors.LookUpEditBase)sender;
                        ComboBoxSource _DataSource = _static.DataSource;
                        if (((DevExpress.Xpf.Editors.LookUpEditBase)sender).SelectedItem != null)
                        {
                            string _itemsource = (((DevExpress.Xpf.Editors.LookUpEditBase)sender).SelectedItem as Model.ComboBoxData).CValueMember;
                            THFatcaDetailsContext.cTHDatasource = _itemsource;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Stores the code of the chosen exchange. Unlike cbcListedExch_PopupClosed, it does not
        /// set the editor text.
        /// </summary>
        private void cbcListedExch_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {

                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null)
                    {
                        var _sender = (LookUpEditBase)sender;
                        ComboBoxSource _ExchangeName = _static.ExchangeName;
                        if (((LookUpEditBase)sender).SelectedItem != null)
                        {
                            string _itemsource = (((LookUpEditBase)sender).SelectedItem as Model.ComboBoxData).CValueMember;
                            THFatcaDetailsContext.cTHListedExchCode = _itemsource;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Maps the editor's current display text rather than its value, for example "Residential"
        /// to "2" through ReturnNumAddressCode. Text that matches no case stores an empty string.
        /// This overwrites whatever cbcAddressType_PopupClosed stored, or is overwritten by it,
        /// depending on which event fires last.
        /// </summary>
        private void cbcAddressType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null)
                    {
                        ComboBoxSource _AddressType = _static.AddressType;
                        THFatcaDetailsContext.THAddressTypeCode = ReturnNumAddressCode(cbcAddressType.Text);
                    }
                }
            }
        }
        /// <summary>
        /// Writes the selected row's Ccountry into cTHTaxresidence1 and shows its description. A
        /// cleared selection changes nothing.
        /// </summary>
        private void cbcTaxResi1_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (THFatcaDetailsContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
                {
                    var _sender = sender as LookUpEdit;
                    string TaxResi1 = string.Empty;
                    if (cbcTaxResi1 != null)
                    {
                        if (_sender.SelectedItem != null)
                        {
                            TaxResi1 = (_sender.SelectedItem as getKraCityStateLookupSC).Ccountry;
                            THFatcaDetailsContext.cTHTaxresidence1 = TaxResi1;
                            var _items = cbcTaxResi1.ItemsSource as List<getKraCityStateLookupSC>;
                            var _iteminfo = _items.Where(j => j.Ccountry == TaxResi1);

                            if (_iteminfo != null)
                                cbcTaxResi1.Text = _iteminfo.FirstOrDefault().Cdescription;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Same as leIDProof1_SelectedIndexChanged, for THIDtype2Code and leIDProof2.
        /// </summary>
        private void leIDProof2_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
                    {
                        var _sender = sender as LookUpEdit;
                        string IDProof2 = string.Empty;
                        if (leIDProof2 != null)
                        {
                            if (_sender.SelectedItem != null)
                            {
                                IDProof2 = (_sender.SelectedItem as getKraIDProofSC).Cidproofcode;
                                THFatcaDetailsContext.THIDtype2Code = IDProof2;
                                var _items = leIDProof2.ItemsSource as List<getKraIDProofSC>;
                                var _iteminfo = _items.Where(j => j.Cidproofcode == IDProof2);

                                if (_iteminfo != null)
                                    leIDProof2.Text = _iteminfo.FirstOrDefault().Cidproofdesc;
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Same as cbcTaxResi1_SelectedIndexChanged, for cTHTaxresidence2 and cbcTaxResi2.
        /// </summary>
        private void cbcTaxResi2_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (THFatcaDetailsContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
                {
                    var _sender = sender as LookUpEdit;
                    string TaxResi2 = string.Empty;
                    if (cbcTaxResi2 != null)
                    {
                        if (_sender.SelectedItem != null)
                        {
                            TaxResi2 = (_sender.SelectedItem as getKraCityStateLookupSC).Ccountry;
                            THFatcaDetailsContext.cTHTaxresidence2 = TaxResi2;
                            var _items = cbcTaxResi2.ItemsSource as List<getKraCityStateLookupSC>;
                            var _iteminfo = _items.Where(j => j.Ccountry == TaxResi2);

                            if (_iteminfo != null)
                                cbcTaxResi2.Text = _iteminfo.FirstOrDefault().Cdescription;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Same as leIDProof1_SelectedIndexChanged, for THIDtype3Code and leIDProof3.
        /// </summary>
        private void leIDProof3_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
                    {
                        var _sender = sender as LookUpEdit;
                        string IDProof3 = string.Empty;
                        if (leIDProof3 != null)
                        {
                            if (_sender.SelectedItem != null)
                            {
                                IDProof3 = (_sender.SelectedItem as getKraIDProofSC).Cidproofcode;
                                THFatcaDetailsContext.THIDtype3Code = IDProof3;
                                var _items = leIDProof3.ItemsSource as List<getKraIDProofSC>;
                                var _iteminfo = _items.Where(j => j.Cidproofcode == IDProof3);

                                if (_iteminfo != null)
                                    leIDProof3.Text = _iteminfo.FirstOrDefault().Cidproofdesc;
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Same as cbcTaxResi1_SelectedIndexChanged, for cTHTaxresidence3 and cbcTaxResi3.
        /// </summary>
        private void cbcTaxResi3_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (THFatcaDetailsContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
                {
                    var _sender = sender as LookUpEdit;
                    string TaxResi3 = string.Empty;
                    if (cbcTaxResi3 != null)
                    {
                        if (_sender.SelectedItem != null)
                        {
                            TaxResi3 = (_sender.SelectedItem as getKraCityStateLookupSC).Ccountry;
                            THFatcaDetailsContext.cTHTaxresidence3 = TaxResi3;
                            var _items = cbcTaxResi3.ItemsSource as List<getKraCityStateLookupSC>;
                            var _iteminfo = _items.Where(j => j.Ccountry == TaxResi3);

                            if (_iteminfo != null)
                                cbcTaxResi3.Text = _iteminfo.FirstOrDefault().Cdescription;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Same as leIDProof1_SelectedIndexChanged, for THIDtype4Code and leIDProof4.
        /// </summary>
        private void leIDProof4_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
                    {
                        var _sender = sender as LookUpEdit;
                        string IDProof4 = string.Empty;
                        if (leIDProof4 != null)
                        {
                            if (_sender.SelectedItem != null)
                            {
                                IDProof4 = (_sender.SelectedItem as getKraIDProofSC).Cidproofcode;
                                THFatcaDetailsContext.THIDtype4Code = IDProof4;
                                var _items = leIDProof4.ItemsSource as List<getKraIDProofSC>;
                                var _iteminfo = _items.Where(j => j.Cidproofcode == IDProof4);

                                if (_iteminfo != null)
                                    leIDProof4.Text = _iteminfo.FirstOrDefault().Cidproofdesc;
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Same as cbcTaxResi1_SelectedIndexChanged, for cTHTaxresidence4 and cbcTaxResi4.
        /// </summary>
        private void cbcTaxResi4_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (THFatcaDetailsContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
                {
                    var _sender = sender as LookUpEdit;
                    string TaxResi4 = string.Empty;
                    if (cbcTaxResi4 != null)
                    {
                        if (_sender.SelectedItem != null)
                        {
                            TaxResi4 = (_sender.SelectedItem as getKraCityStateLookupSC).Ccountry;
                            THFatcaDetailsContext.cTHTaxresidence4 = TaxResi4;
                            var _items = cbcTaxResi4.ItemsSource as List<getKraCityStateLookupSC>;
                            var _iteminfo = _items.Where(j => j.Ccountry == TaxResi4);

                            if (_iteminfo != null)
                                cbcTaxResi4.Text = _iteminfo.FirstOrDefault().Cdescription;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// SourceofWealth SelectedIndexChanged Combobox details.
        /// </summary>
        private void leSourceWealth_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (THFatcaDetailsContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
                {
                    var _sender = sender as LookUpEdit;
                    string lcSourceWealthCode = string.Empty;
                    if (leSourceWealth != null)
                    {
                        if (_sender.SelectedItem != null)
                        {
                            // The selected item is taken as a getSourceWealthSC, its CCode is
                            // stored, and the text is then set from the first list row with that
                            // code.
                            lcSourceWealthCode = (_sender.SelectedItem as getSourceWealthSC).CCode;
                            THFatcaDetailsContext.THSourceofwealthCode = lcSourceWealthCode;
                            var _items = leSourceWealth.ItemsSource as List<getSourceWealthSC>;
                            var _iteminfo = _items.Where(j => j.CCode == lcSourceWealthCode);

                            if (_iteminfo != null)
                                leSourceWealth.Text = _iteminfo.FirstOrDefault().CSWealth;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// converts to combo corp index.
        /// </summary>
        private void cbcCorpService_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Derives the code from the display text through ReturnNumCorpCode. For example,
            // "Gaming / Gambling / Lottery Services" stores "02", and text matching no case stores
            // "". This writes the same field as cbcCorpService_PopupClosed, which works from the
            // word value instead.
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (THFatcaDetailsContext != null)
                    {
                        ComboBoxSource _CorpServices = _static.CorpServices;
                        THFatcaDetailsContext.THCorpServicesCode = ReturnNumCorpCode(cbcCorpService.Text);
                    }
                }
            }
        }
        /// <summary>
        /// TaxExemption SelectedIndexChanged Combobox details
        /// </summary>
        private void leTaxExmptCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (THFatcaDetailsContext != null && (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
                {
                    var _sender = sender as LookUpEdit;
                    string lcTaxExmptCode = string.Empty;
                    if (leTaxExmptCode != null)
                    {
                        if (_sender.SelectedItem != null)
                        {
                            // Stores the selected row's CTaxCode and shows the CTaxDescription of
                            // the first list row with that code.
                            lcTaxExmptCode = (_sender.SelectedItem as getTaxExemptionSC).CTaxCode;
                            THFatcaDetailsContext.cTHTaxexemptcode = lcTaxExmptCode;
                            var _items = leTaxExmptCode.ItemsSource as List<getTaxExemptionSC>;
                            var _iteminfo = _items.Where(j => j.CTaxCode == lcTaxExmptCode);

                            leTaxExmptCode.Text = _iteminfo.FirstOrDefault().CTaxDescription;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Reads leTaxPayReason1's selected ComboBoxData directly rather than using the sender.
        /// _itemsource starts as an empty string and stays empty when nothing is selected.
        /// </summary>
        private void leTaxPayReason1_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    var _sender = sender as LookUpEdit;
                    string _itemsource = string.Empty;
                    if (leTaxPayReason1 != null && ((Model.ComboBoxData)((DevExpress.Xpf.Editors.LookUpEditBase)leTaxPayReason1).SelectedItem)!=null)
                        _itemsource = (((DevExpress.Xpf.Editors.LookUpEditBase)leTaxPayReason1).SelectedItem as Model.ComboBoxData).CValueMember;
                    if (THFatcaDetailsContext != null ||  _itemsource != null)
                    {
                        // An empty or blank selection leaves TaxPayReasonTH1 as it was. The reason
                        // box is still locked below, since "" is not "B".
                        if (!string.IsNullOrWhiteSpace(_itemsource))
                            THFatcaDetailsContext.TaxPayReasonTH1 = _itemsource;
                        // Only the value "B" opens the free-text reason box. For example,
                        // switching from "B" to any other value locks it again.
                        if (_itemsource.ToString() == "B")
                            txtTaxPayReason1.IsReadOnly = false;
                        else
                            txtTaxPayReason1.IsReadOnly = true;
                    }
                }
            }
        }
        /// <summary>
        /// Same as leTaxPayReason1_SelectedIndexChanged, for leTaxPayReason2, TaxPayReasonTH2 and
        /// txtTaxPayReason2.
        /// </summary>
        private void leTaxPayReason2_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    var _sender = sender as LookUpEdit;
                    string _itemsource = string.Empty;
                    if (leTaxPayReason2 != null && ((Model.ComboBoxData)((DevExpress.Xpf.Editors.LookUpEditBase)leTaxPayReason2).SelectedItem) != null)
                        _itemsource = (((DevExpress.Xpf.Editors.LookUpEditBase)leTaxPayReason2).SelectedItem as Model.ComboBoxData).CValueMember;
                    if (THFatcaDetailsContext != null || _itemsource != null)
                    {
                        if (!string.IsNullOrWhiteSpace(_itemsource))
                            THFatcaDetailsContext.TaxPayReasonTH2 = _itemsource;
                        if (_itemsource.ToString() == "B")
                            txtTaxPayReason2.IsReadOnly = false;
                        else
                            txtTaxPayReason2.IsReadOnly = true;
                    }
                }
            }
        }
        /// <summary>
        /// Same as leTaxPayReason1_SelectedIndexChanged, for leTaxPayReason3, TaxPayReasonTH3 and
        /// txtTaxPayReason3.
        /// </summary>
        private void leTaxPayReason3_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    var _sender = sender as LookUpEdit;
                    string _itemsource = string.Empty;
                    if (leTaxPayReason3 != null && ((Model.ComboBoxData)((DevExpress.Xpf.Editors.LookUpEditBase)leTaxPayReason3).SelectedItem) != null)
                        _itemsource = (((DevExpress.Xpf.Editors.LookUpEditBase)leTaxPayReason3).SelectedItem as Model.ComboBoxData).CValueMember;
                    if (THFatcaDetailsContext != null || _itemsource!= null)
                    {
                        if (!string.IsNullOrWhiteSpace(_itemsource))
                            THFatcaDetailsContext.TaxPayReasonTH3 = _itemsource;
                        if (_itemsource.ToString() == "B")
                            txtTaxPayReason3.IsReadOnly = false;
                        else
                            txtTaxPayReason3.IsReadOnly = true;
                    }
                }
            }
        }
        /// <summary>
        /// Same as leTaxPayReason1_SelectedIndexChanged, for leTaxPayReason4, TaxPayReasonTH4 and
        /// txtTaxPayReason4.
        /// </summary>
        private void leTaxPayReason4_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    var _sender = sender as LookUpEdit;
                    string _itemsource = string.Empty;
                    if (leTaxPayReason4 != null && ((Model.ComboBoxData)((DevExpress.Xpf.Editors.LookUpEditBase)leTaxPayReason4).SelectedItem) != null)
                        _itemsource = (((DevExpress.Xpf.Editors.LookUpEditBase)leTaxPayReason4).SelectedItem as Model.ComboBoxData).CValueMember;
                    if (THFatcaDetailsContext != null || _itemsource != null)
                    {
                        if (!string.IsNullOrWhiteSpace(_itemsource))
                            THFatcaDetailsContext.TaxPayReasonTH4 = _itemsource;
                        if (_itemsource.ToString() == "B")
                            txtTaxPayReason4.IsReadOnly = false;
                        else
                            txtTaxPayReason4.IsReadOnly = true;
                    }
                }
            }
        }
        /// <summary>
        /// Returns the address type code for the address type text.
        /// </summary>
        /// <param name="Value">The address type text.</param>
        public string ReturnNumAddressCode(string Value)
        {
            // Matching is exact and case-sensitive on the whole text. For example, "Registered
            // Office" gives "4", while "registered office" or any unlisted text gives an empty
            // string.
            string _lcvalue = string.Empty;

            switch (Value)
            {

                case "Residential or Business":
                    _lcvalue = "1";
                    break;

                case "Residential":
                    _lcvalue = "2";
                    break;
                case "Business":
                    _lcvalue = "3";
                    break;
                case "Registered Office":
                    _lcvalue = "4";
                    break;
                case "Unspecified":
                    _lcvalue = "5";
                    break;

                default:

                    break;
            }
            return _lcvalue;
        }
        /// <summary>
        /// Returns the corp service code for the corp service text.
        /// </summary>
        /// <param name="Value">The corp service text.</param>
        public string ReturnNumCorpCode(string Value)
        {
            // Matching is exact on the whole text. A text of one space gives "04". These cases
            // produce only "01" to "04", while ReturnCorpServiceCode can also produce "05".
            string _lcvalue = string.Empty;

            switch (Value)
            {

                case "Foreign Exchange / Money Changer Services":
                    _lcvalue = "01";
                    break;

                case "Gaming / Gambling / Lottery Services":
                    _lcvalue = "02";
                    break;
                case "Money laundering / Pawning":
                    _lcvalue = "03";
                    break;

                case " ":
                    _lcvalue = "04";
                    break;

                default:

                    break;
            }
            return _lcvalue;
        }
    }
}
